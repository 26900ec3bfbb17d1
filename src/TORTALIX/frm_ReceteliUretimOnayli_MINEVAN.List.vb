' Handles production against a recipe. A product and quantity fetch a recipe from the web service
' into the stock line list, and each line can then be edited, deleted or re-added after a
' warehouse stock check. Machine and personnel time entries are also collected, and the job order
' document is printed. Methods pass state through form fields: Button_Duzelt sets mblnDuzelt and
' the batch and lot fields, and the next Button_Ekle reads them. ReceteyiGetir replaces the whole
' contents of mdsListe, and the grid handlers enable the edit and delete buttons for the selected
' row.
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Runtime.InteropServices
Imports FENBEDOR_WEB_SERVICE.Islemler
Imports System.Drawing.Printing
Imports OpenNETCF.Drawing.Imaging

Namespace TORTALIX
Partial Public Class frm_ReceteliUretimOnayli_MINEVAN
    Inherits System.Windows.Forms.Form

#Region "Tanımlamalar"

#End Region

#Region "Formlar Arası"

#End Region

#Region "Functionlar"
    ''' <summary>
    ''' Validates the exit warehouse and the quantity, and checks warehouse stock before adding the
    ''' line. The quantity passes through MiktarHesapla2 with the chosen unit and then through
    ''' MiktarHesapla, and the add stops if either result is zero. A failed stock check clears the
    ''' input instead of adding.
    ''' </summary>
    Private Sub Button_Ekle()
        Cursor.Current = Cursors.WaitCursor

        ' A warehouse value of zero or below counts as no selection, the same as SelectedIndex -1.
        If cmbCikisDepo.SelectedIndex = -1 Or cmbCikisDepo.SelectedValue <= 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Çıkış Depo seçiniz.", 48, "UYARI")
            cmbCikisDepo.Focus()
            Exit Sub
        End If

        Try
            mdblStokMiktar = Convert.ToDouble(txtMiktar.Text)
            mdblStokMiktar = MiktarHesapla2(mstrStokKodu, cmbBirim.SelectedValue, mdblStokMiktar, mintBirimPntr)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hatalı miktar girişi.", 48, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        End Try

        mdblStokMiktar1 = MiktarHesapla(mstrStokKodu, mintBirimPntr, mdblStokMiktar)

        If mdblStokMiktar1 = 0 Or mdblStokMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", 48, "UYARI")
            Exit Sub
        End If

        ' For batch/lot-tracked stock, StokPartiGetir must return True first. A False result ends
        ' the add with no further message here.
        If mblnStokPartiLotTakip Then
            If StokPartiGetir() = False Then
                Exit Sub
            End If
            ' In add mode, a list row with the same barcode, batch and lot is looked up by the
            ' table key. Its quantity and saved quantity are carried into the stock check.
            If mblnDuzelt = False Then
                Dim drListe As DataRow = mdsListe.Tables(0).Rows.Find(New Object() {txtBarkod.Text, mstrPartiKodu, mintLotNo})
                If drListe Is Nothing Then
                    mdblOncekiMiktar = 0
                    mdblKayitliMiktar = 0
                Else
                    mdblOncekiMiktar = drListe.Item("MIKTAR")
                    mdblKayitliMiktar = drListe.Item("KAYITLIMIKTAR")
                End If
            End If
        End If

        Dim dbloplamMiktar As Double = 0
        ' In edit mode the entered quantity replaces the row's quantity, so only it is checked. In
        ' add mode it is summed with the existing row, for example 5 already listed plus 3 entered
        ' checks 8.
        If mblnDuzelt Then
            dbloplamMiktar = mdblStokMiktar1
        Else
            dbloplamMiktar = mdblStokMiktar1 + mdblOncekiMiktar
        End If

        ' Batch-tracked stock is checked per batch and lot, other stock per warehouse. Both checks
        ' pass the document date as both start and end date, together with the saved quantity.
        If mblnStokPartiLotTakip Then
            If DepodakiPartiliMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, cmbCikisDepo.SelectedValue, mstrPartiKodu, _
            mintLotNo, dtpTarih.Value.Date, dtpTarih.Value.Date, dbloplamMiktar, mdblKayitliMiktar) Then
                ListeyeEkle()
            Else
                BarkodTemizle()
            End If
        Else
            If DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, cmbCikisDepo.SelectedValue, _
            dtpTarih.Value.Date, dtpTarih.Value.Date, dbloplamMiktar, mdblKayitliMiktar) Then
                ListeyeEkle()
            Else
                BarkodTemizle()
            End If
        End If

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Builds an empty stock-movement table whose column names are the @-prefixed parameter names.
    ''' With the defaults, a new row only needs the fields that differ: unit and recipe flag default
    ''' to 1, numbers to 0 and strings to empty. A failure is only reported in a message box and can
    ''' leave mdsStokHar partly built.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHar()
        Try
            mdsStokHar = New DataSet
            mdsStokHar.Tables.Add("STOKHAR")
            With mdsStokHar.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@TALEPNO", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EVRAKNO", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@MIKROSERI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@SATIRNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TARIH", Type.GetType("System.DateTime"))
                .Columns.Add("@BELGENO", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@BELGETARIHI", Type.GetType("System.DateTime"))
                .Columns.Add("@KAYNAKDEPO", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@HEDEFDEPO", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@BARKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@STOKKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTIKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOTNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@BIRIM", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@TUTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@FLAG", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@NEDEN", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@ISEMRIKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@ONAYLAYANNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@RECETELI", Type.GetType("System.Byte")).DefaultValue = 1
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" + vbNewLine + "Mesaj:" + ex.Message, 16, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the job order table the same way: columns named after @ parameters, with zero or
    ''' empty defaults.
    ''' </summary>
    Private Sub DatasetTabloHazirlaIsEmri()
        Try
            mdsIsEmri = New DataSet
            mdsIsEmri.Tables.Add("ISEMRI")
            With mdsIsEmri.Tables("ISEMRI")
                .Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@GUNAY", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@ISEMRIKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@ISEMRIADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@MUHGRPKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaIsEmri" + vbNewLine + "Mesaj:" + ex.Message, 16, "HATA")
        End Try
    End Sub
#End Region

#Region "Eventlar"
    ''' <summary>
    ''' Entering tab 1 or 2 re-runs the header check. The add panel is enabled only when the check
    ''' passes, and its result is stored for later use.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 1, 2
                mblnKontrolEvrakAnaBaslik = KontrolEvrakAnaBaslik()
                pnlListeyeEkle.Enabled = mblnKontrolEvrakAnaBaslik
                txtBarkod.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Selecting any cell highlights its row and enables edit and delete, which both read the
    ''' current row.
    ''' </summary>
    Private Sub grdListe_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        btnDuzelt.Enabled = True
        btnSatirSil.Enabled = True
    End Sub
    Private Sub btnSatirSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSatirSil.Click
        Button_SatirSil()
    End Sub
    ''' <summary>
    ''' Reads stock code, name, batch and lot from grid columns 1, 2, 7 and 8 of the current row,
    ''' then deletes the matching list row. BarkodTemizle runs whether or not the delete succeeded.
    ''' </summary>
    Private Sub Button_SatirSil()
        Cursor.Current = Cursors.Default
        Dim intSatirNo As Integer
        Dim strStokAdi, strStokKodu As String
        Try
            Cursor.Current = Cursors.WaitCursor
            intSatirNo = grdListe.CurrentRowIndex
            strStokKodu = grdListe.Item(intSatirNo, 1)
            strStokAdi = grdListe.Item(intSatirNo, 2)
            mstrPartiKodu = grdListe.Item(intSatirNo, 7)
            mintLotNo = grdListe.Item(intSatirNo, 8)

            Dim key() As Object = {strStokKodu, mstrPartiKodu, mintLotNo}
            ' The list table's key must be these three columns in this order. If no row matches,
            ' an error message is shown and the barcode input is reset.
            mdsListe.Tables(0).Rows.Find(key).Delete()

            ' Committing removes the deleted row outright instead of leaving it in Deleted state,
            ' before ToplamMiktar recomputes the total.
            mdsListe.AcceptChanges()
            lblToplam.Text = ToplamMiktar()
            MsgBox(strStokAdi & " silindi!", 64, "BİLGİ")
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Button_SatirSil" + vbNewLine + "Mesaj:" + ex.Message, 16, "HATA")
        End Try
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnDuzelt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDuzelt.Click
        Button_Duzelt()
    End Sub
    ''' <summary>
    ''' Loads the selected grid row into the inputs for editing. It sets mblnDuzelt so the next
    ''' Button_Ekle treats the quantity as a replacement. Grid columns used: 0 warehouse, 1 barcode,
    ''' 5 quantity, 7 batch, 8 lot. Any error resets the input through BarkodTemizle.
    ''' </summary>
    Private Sub Button_Duzelt()
        Dim intSatirNo As Integer
        Try
            Cursor.Current = Cursors.WaitCursor
            mblnDuzelt = True

            intSatirNo = grdListe.CurrentRowIndex
            cmbCikisDepo.SelectedValue = grdListe.Item(intSatirNo, 0)
            txtBarkod.Text = grdListe.Item(intSatirNo, 1)
            mstrPartiKodu = grdListe.Item(intSatirNo, 7)
            mintLotNo = grdListe.Item(intSatirNo, 8)
            ' Called after the barcode, batch and lot are set and before the quantity is written
            ' into its box.
            BarkoddanStokGetir()

            txtMiktar.Text = grdListe.Item(intSatirNo, 5)

            ' The row's original batch and lot are kept apart from the editable ones, so the saved
            ' values stay known if the user picks another batch.
            mstrKayitliPartiKodu = grdListe.Item(intSatirNo, 7)

            mintKayitliLotNo = grdListe.Item(intSatirNo, 8)

            txtParti.Text = grdListe.Item(intSatirNo, 7)
            ' The lot number rides in the Tag of the batch box, the same way Button_Parti stores
            ' it.
            txtParti.Tag = grdListe.Item(intSatirNo, 8)

            pnlMiktar.Visible = True
            btnEkle.Text = "Gncll"
            txtParti.Focus()
        Catch ex As Exception
            BarkodTemizle()
        End Try
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnBarkodTemizle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodTemizle.Click
        BarkodTemizle()
    End Sub
    ''' <summary>
    ''' Keeps the typed product quantity well formed. Empty text or a lone comma becomes 1, selected
    ''' so the next key replaces it. A two-character value starting with 0 and no comma drops the 0,
    ''' so "07" becomes "7". A second comma is removed by cutting the last character, so "1,5,"
    ''' becomes "1,5". Each text change fires this handler again, and the result then passes every
    ''' rule unchanged.
    ''' </summary>
    Private Sub txtUrunMiktar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUrunMiktar.TextChanged
        With txtUrunMiktar
            If .TextLength = 0 Or (.Text = ",") Then
                .Text = 1
                .Select(0, 1)
            End If
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
        End With
    End Sub
#Region "YAZDIR TUŞU"
    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_Yazdir(False)
    End Sub
    ''' <summary>
    ''' Prints the job order delivery report. In automatic mode with the immediate-print parameter
    ''' off, it returns True without printing. Every outcome records a document movement: code 6 on
    ''' success and code 7 on a failed print or an exception, both against the job order, document
    ''' number and series.
    ''' </summary>
    Private Function Button_Yazdir(ByVal blnOtomatik As Boolean) As Boolean
        Cursor.Current = Cursors.WaitCursor
        KullaniciParametreAl()
        If blnOtomatik = True And pblnParamHemenYazdir = False Then
            Cursor.Current = Cursors.Default
            Return True
        End If

        If blnOtomatik = True Then frmStatusMessage.Show("İşlem tamamlandı." & vbNewLine & "Yazıcıya gönderiliyor...")

        Try
            Dim strReportFormula As String = ""
            ' Formula names are joined with "|" and paired by position with aParams: user,
            ' company, job order barcode, job order.
            Dim aParams(3) As Object
            strReportFormula = ""
            strReportFormula = strReportFormula + "KULLANICI"
            aParams(0) = pstrUserName
            strReportFormula = strReportFormula + "|FIRMAADI"
            aParams(1) = pstrFirma
            strReportFormula = strReportFormula + "|EANISEMRI"
            ' The barcode value is built from "26" followed by the job order text.
            aParams(2) = EAN13("26" + lblTxtIsEmri.Text)
            strReportFormula = strReportFormula + "|@ISEMRI"
            aParams(3) = lblTxtIsEmri.Text

            If RaporCrystal_2("rpt_UrunTeslim_PL.rpt", strReportFormula, pstrParamCurrentPrinter, 1, aParams) = False Then
                EvrakHareketleri(5, 7, lblTxtIsEmri.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
                Cursor.Current = Cursors.Default
                frmStatusMessage.Hide()

                Return False
            End If

            EvrakHareketleri(5, 6, lblTxtIsEmri.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()

            MsgBox("Yazıcıya gönderildi.", 64, "BİLGİ")

            Return True
        Catch ex As Exception
            EvrakHareketleri(5, 7, lblTxtIsEmri.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()

            ' In automatic mode the error box is suppressed and only the False result reports the
            ' failure.
            If blnOtomatik = False Then MsgBox("Hata! Blok:Button_Yazdir " + vbNewLine + "Mesaj:" + ex.Message, 16, "HATA")
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Enter (key code 13) moves focus along the entry chain: date, then dispatch warehouse, then
    ''' product barcode.
    ''' </summary>
    Private Sub dtpTarih_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpTarih.KeyDown
        If e.KeyCode = 13 Then
            cmbSevkDepo.Focus()
        End If
    End Sub
    Private Sub cmbSevkDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbSevkDepo.KeyDown
        If e.KeyCode = 13 Then
            txtUrunBarkod.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter on the unit box runs the add directly.
    ''' </summary>
    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        If e.KeyCode = 13 Then
            Button_Ekle()
        End If
    End Sub
    ''' <summary>
    ''' Ignored until the form has loaded. The machine tab is shown at position 2 only for
    ''' warehouses in the comma-separated pstrGnParUrtSureTkpDepo list.
    ''' </summary>
    Private Sub cmbSevkDepo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSevkDepo.SelectedIndexChanged
        If blnFormLoaded = False Then Exit Sub

        If cmbSevkDepo.SelectedIndex <> -1 Then
            ' Searching ",value," inside ","+list matches whole entries only. For list "3,12,", 12
            ' matches but 2 does not. An entry matches only when a comma follows it in the list.
            If ("," + pstrGnParUrtSureTkpDepo).IndexOf("," + cmbSevkDepo.SelectedValue.ToString + ",") <> -1 Then
                If Not TabControl1.TabPages.Contains(tbPgMakine) Then TabControl1.TabPages.Insert(2, tbPgMakine)
            Else
                TabControl1.TabPages.Remove(tbPgMakine)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the product selection through UrunBulundu with False.
    ''' </summary>
    Private Sub btnUrunBarSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUrunBarSil.Click
        UrunBulundu(False)
    End Sub

    Private Sub btnRecete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecete.Click
        ReceteyiGetir()

    End Sub
    ''' <summary>
    ''' Fetches the recipe lines for the chosen product, quantity, recipe type, colour and size.
    ''' Colour and size are required only when the product has a colour or size code. The quantity
    ''' is converted with MiktarHesapla and must not be zero.
    ''' </summary>
    Private Sub ReceteyiGetir()
        If cmbRecete.SelectedIndex = -1 Then
            MsgBox("Reçete türü seçiniz.", 48, "UYARI")
            cmbRecete.Focus()
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor

        If txtUrunMiktar.Text = "" Then
            Cursor.Current = Cursors.Default
            MsgBox("Ürün miktarını giriniz.", 48, "UYARI")
            txtUrunMiktar.Focus()
            Exit Sub
        End If

        If mstrRenkKodu <> "" AndAlso cmbRenk.SelectedIndex = -1 Then
            Cursor.Current = Cursors.Default
            MsgBox("Renk seçiniz.", 48, "UYARI")
            cmbRenk.Focus()
            Exit Sub
        End If
        If mstrBedenKodu <> "" AndAlso cmbBeden.SelectedIndex = -1 Then
            Cursor.Current = Cursors.Default
            MsgBox("Beden seçiniz.", 48, "UYARI")
            cmbBeden.Focus()
            Exit Sub
        End If

        Try
            mdblUrunMiktar = Convert.ToDouble(txtUrunMiktar.Text)
            mdblUrunMiktar = MiktarHesapla(mstrUrunKodu, mintUrunBirimPntr, mdblUrunMiktar)
            If mdblUrunMiktar = 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Ürün miktarı sıfır olamaz.", 48, "UYARI")
                txtUrunMiktar.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Ürün miktarı hatalı.", 48, "UYARI")
            txtUrunMiktar.Focus()
            Exit Sub
        End Try

        ' The list is cleared before the web service call, so a lookup that returns nothing or no
        ' rows leaves the list empty.
        mdsListe.Clear()

        Dim dstRecete As DataSet
        Dim strParamName As String
        Dim aParamValue(4) As Object
        strParamName = "@URUN|@MIKTAR|@CINS|@RENK|@BEDEN"
        aParamValue(0) = mstrUrunKodu
        aParamValue(1) = mdblUrunMiktar
        ' The recipe type goes in as the combo's index, not its value. Colour and size go in as 0
        ' when the product has none.
        aParamValue(2) = cmbRecete.SelectedIndex
        aParamValue(3) = IIf(mstrRenkKodu <> "", cmbRenk.SelectedValue, 0)
        aParamValue(4) = IIf(mstrBedenKodu <> "", cmbBeden.SelectedValue, 0)
        dstRecete = WebServisIslem(0, "sp_EB_UrunReceteGetirRenkBedenCinseGore", strParamName, aParamValue)
        If dstRecete Is Nothing Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        If dstRecete.Tables(0).Rows.Count = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox(mstrUrunKodu + " kodlu ürüne ait " + cmbRecete.GetItemText(cmbRecete.SelectedItem) + " reçete bulunamadı!", 48, "UYARI")
            Exit Sub
        End If

        ' Renaming the result table to STOKHAR lets Merge put the rows into the list dataset's
        ' table of that name.
        dstRecete.Tables(0).TableName = "STOKHAR"
        mdsListe.Merge(dstRecete)

        ' Switching to tab 1 raises SelectedIndexChanged, which re-runs the header check and sets
        ' the add panel.
        TabControl1.SelectedIndex = 1
        If mdsListe.Tables(0).Rows.Count > 0 Then btnSakla.Enabled = True

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnParti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParti.Click
        Button_Parti()
    End Sub
    ''' <summary>
    ''' Opens the batch list filtered by stock, exit warehouse and document date. On OK the batch
    ''' code goes into the text and the lot into the Tag. The Using block disposes the dialog.
    ''' </summary>
    Private Sub Button_Parti()
        Cursor.Current = Cursors.WaitCursor
        txtParti.Focus()
        Using frm As New frm_PartiListe
            frm.pstrStok = mstrStokKodu
            frm.pintDepo = cmbCikisDepo.SelectedValue
            frm.pblnSayimIcin = False
            frm.pdTarih = dtpTarih.Value.Date
            frm.Owner = Me
            If frm.ShowDialog = DialogResult.OK Then
                txtParti.Text = frm.pstrParti
                txtParti.Tag = frm.pintLot
                txtMiktar.Focus()
            End If
        End Using
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Shared handler that shows the soft input panel whenever any of the listed text boxes gets
    ''' focus.
    ''' </summary>
    Private Sub txtParti_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrunBarkod.GotFocus, txtUrunMiktar.GotFocus, txtParti.GotFocus, txtBarkod.GotFocus, txtUrunParti.GotFocus
        inputPanel1.Enabled = True
    End Sub
    Private Sub txtParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtParti.KeyDown
        If e.KeyCode = 13 Then
            StokPartiGetir()
        End If
    End Sub
    Private Sub txtParti_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrunBarkod.LostFocus, txtUrunMiktar.LostFocus, txtMiktar.LostFocus, txtParti.LostFocus, txtBarkod.LostFocus, txtUrunParti.LostFocus
    End Sub
    Private Sub btnUrtEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUrtEkle.Click
        Button_UretimBilgisiEkle()
    End Sub
    ''' <summary>
    ''' Adds one machine/personnel time entry. Start and end combine each date picker's date with
    ''' its time picker's time of day. The @ columns carry parameters, while MAKINEADI and
    ''' PERSONELADI hold display names.
    ''' </summary>
    Private Sub Button_UretimBilgisiEkle()

        If cmbMakine.SelectedIndex = -1 Then
            MsgBox("Makine seçiniz.", 48, "UYARI")
            cmbMakine.Focus()
            Exit Sub
        End If
        If cmbPersonel.SelectedIndex = -1 Then
            MsgBox("Personel seçiniz.", 48, "UYARI")
            cmbPersonel.Focus()
            Exit Sub
        End If

        Dim row As Data.DataRow = mdsUretimBilgi.Tables(0).NewRow()

        row("@ISEMRI") = lblTxtIsEmri.Text.Trim
        row("@BASTARIH") = dtpBasTarih.Value.Date.Add(dtpBasSaat.Value.TimeOfDay)
        row("@BITTARIH") = dtpBitTarih.Value.Date.Add(dtpBitSaat.Value.TimeOfDay)
        row("@MAKINE") = cmbMakine.SelectedValue
        row("MAKINEADI") = cmbMakine.GetItemText(cmbMakine.SelectedItem)
        row("@PERSONEL") = cmbPersonel.SelectedValue
        row("PERSONELADI") = cmbPersonel.GetItemText(cmbPersonel.SelectedItem)
        row("@USERNO") = pintUserNo

        mdsUretimBilgi.Tables(0).Rows.Add(row)

        Button_UretimBilgisiYeni()

        ' Saving is offered only when at least one entry exists and a job order number is present.
        btnUrtKaydet.Visible = (mdsUretimBilgi.Tables(0).Rows.Count <> 0 And lblTxtIsEmri.Text.Trim <> "")
    End Sub
    Private Sub btnUrtTemizle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUrtTemizle.Click
        Button_UretimBilgisiYeni()
    End Sub
    ''' <summary>
    ''' Resets both start and end to the document date and time, clears machine and personnel, and
    ''' disables the add and delete buttons.
    ''' </summary>
    Private Sub Button_UretimBilgisiYeni()
        dtpBasTarih.Value = dtpTarih.Value.Date
        dtpBitTarih.Value = dtpTarih.Value.Date
        dtpBasSaat.Value = dtpTarih.Value
        dtpBitSaat.Value = dtpTarih.Value
        'Makine
        cmbMakine.SelectedIndex = -1
        cmbMakine.SelectedIndex = -1
        'Personel
        cmbPersonel.SelectedIndex = -1
        cmbPersonel.SelectedIndex = -1

        btnUrtSil.Enabled = False
        btnUrtEkle.Enabled = False

        dtpBasTarih.Focus()
    End Sub
    ''' <summary>
    ''' Selecting a machine entry highlights its row and enables deleting it.
    ''' </summary>
    Private Sub grdMakine_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdMakine.CurrentCellChanged
        grdMakine.Select(grdMakine.CurrentCell.RowNumber)
        btnUrtSil.Enabled = True
    End Sub

#End Region

End Class
End Namespace
