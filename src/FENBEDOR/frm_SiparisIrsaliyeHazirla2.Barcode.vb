' Drives barcode scanning on this form, in two steps. A 13-character order barcode loads the order
' header rows into dsBarkod and fills the order and dispatch fields, then EkranDuzenle sets up the
' item list. A 13-character item barcode is looked up, checked against the scanning mode
' pbytParamSipOkutma, and its units are loaded into dsBirim; ListedeVarYok then points the shared
' row dr at an existing or new list row, and ListeyeEkle or ListedenCikar change its quantities
' after stock checks and Sakla. The fields strStokKodu, strStokAdi, intBirimPntr and dr carry
' state between these calls, so lookup must precede ListedeVarYok, which must precede adding or
' removing.
Imports System.Data.SqlServerCe

Namespace FENBEDOR
Partial Public Class frm_SiparisIrsaliyeHazirla2
    Inherits System.Windows.Forms.Form


#Region "Barkoddan Siparis Getir"

    ''' <summary>
    ''' Loads the order for the barcode in txtSipBarkod and copies the first returned row into the
    ''' order and dispatch controls. A Nothing result exits quietly, and an empty result warns and
    ''' clears the form. A FarkKontrol result of 1 clears the form, 3 only exits, and any other
    ''' value continues.
    ''' </summary>
    Private Sub BarkoddanSiparisGetir()

        Cursor.Current = Cursors.WaitCursor

        Dim strParametreler As String = "@BARKOD"
        Dim par_Degerler(0) As Object

        par_Degerler(0) = txtSipBarkod.Text.Trim

        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", strParametreler, par_Degerler)

        If dsBarkod Is Nothing Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        If Not dsBarkod.Tables(0).Rows.Count > 0 Then

            Cursor.Current = Cursors.Default
            MsgBox("Kayıt bulunamadı!", 48, "UYARI")
            Temizle()
            txtSipBarkod.Text = ""

            Exit Sub
        End If

        Select Case FarkKontrol()
            Case 0
                'devam
            Case 1
                Cursor.Current = Cursors.Default
                Temizle()
                txtSipBarkod.Text = ""
                Exit Sub

            Case 3
                Cursor.Current = Cursors.Default
                Exit Sub
        End Select

        With dsBarkod.Tables(0).Rows(0)

            ' Only the first row fills the header fields; EkranDuzenle later scans every row for
            ' status.
            strEximKodu = .Item("EXIMKODU")
            bytSatisTipi = .Item("SATISTIPI")

            'Sipariş Bilgileri--------------------------------------
            dtpSipTarih.Value = .Item("TARIH")
            dtpTeslimTarihi.Value = .Item("TESLIMTARIHI")
            txtSipCariKodu.Text = .Item("ASILMUSKODU")
            txtSipCariAdi.Text = .Item("ASILMUSADI")
            txtSipNo.Text = .Item("EVRAKNO")
            txtSipSeri.Text = .Item("EVRAKSERI")

            cmbSipDoviz.SelectedValue = .Item("DOVIZCINSI")
            cmbSipDepo.SelectedValue = .Item("DEPO")


            'İrsaliye Bilgileri--------------------------------------
            txtIrsCariKodu.Text = .Item("FATMUSKODU")
            txtIrsCariAdi.Text = .Item("FATMUSADI")
            ' The dispatch series comes from the global parameter, not the row, while the dispatch
            ' number reuses the order's EVRAKNO.
            txtIrsSeri.Text = pstrParamSipIrsSeri
            txtIrsNo.Text = .Item("EVRAKNO")

            ' The dispatch depot also comes from a global parameter rather than from the order
            ' row.
            cmbIrsDepo.SelectedValue = pintGnParSipKarsilamaDepo
            cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")

            dtpIrsTarih.Value = .Item("TESLIMTARIHI")

        End With


        ' If IrsaliyeSec reports failure, the header just filled is wiped so a half-loaded order
        ' never stays on screen.
        If Not IrsaliyeSec() Then

            Cursor.Current = Cursors.Default
            Temizle()
            txtSipBarkod.Text = ""
            Exit Sub
        End If

        EkranDuzenle()
        SiparisDurumHazirlik(11)

        Cursor.Current = Cursors.Default

    End Sub

#End Region


#Region "Ekran Düzenle"

    ''' <summary>
    ''' Sets the two status flags from the order rows, binds dsListe to the grid and locks order
    ''' scanning. The flags are reset first because they are form fields that would otherwise carry
    ''' over from the previous order.
    ''' </summary>
    Private Sub EkranDuzenle()
        Dim intIndex As Integer

        blnIrsHazir = False
        blnSiparisKapandi = False

        ' A single matching row is enough: if any row is Hazirlandi, blnIrsHazir is set, and if
        ' any row is Kapandi, blnSiparisKapandi is set.
        For intIndex = 0 To dsBarkod.Tables(0).Rows.Count - 1
            With dsBarkod.Tables(0).Rows(intIndex)

                If Not blnIrsHazir And .Item("IRSALIYEDURUM") = IrsaliyeDurum.Hazirlandi Then blnIrsHazir = True
                If Not blnSiparisKapandi And .Item("DURUM") = SiparisDurum.Kapandi Then blnSiparisKapandi = True

            End With
        Next


        ' The grid shows the view sorted by stock code, with AllowDelete off so rows cannot be
        ' deleted through the view.
        Dim dv As DataView = dsListe.Tables(0).DefaultView

        dv.AllowDelete = False
        dv.Sort = "STOK KODU"

        grdListe.DataSource = dv

        ' Both branches apply the same panel setup; only a non-empty list also shows the status
        ' labels and messages.
        If dsListe.Tables(0).Rows.Count > 0 Then
            TabControl1.SelectedIndex = 2
            BarkodTemizle()
            pnlListeyeEkle.Enabled = Not blnSiparisKapandi
            pnlIslemler.Visible = Not blnSiparisKapandi
            pnlMiktar.Visible = Not blnSiparisKapandi
            pnlBarkod.Visible = Not blnSiparisKapandi
            btnYazdir.Enabled = True
            pnlSipBarkod.Enabled = False

            lblDurum1.Text = ""
            lblDurum2.Text = ""

            lblDurum1.Visible = blnIrsHazir
            lblDurum2.Visible = blnIrsHazir

            ' A closed order takes precedence: when both flags are true, only the closed message
            ' and label text appear.
            If blnIrsHazir And Not blnSiparisKapandi Then
                lblDurum2.Text = "İrsaliye tamamlandı."
                MsgBox("İrsaliye tamamlandı olarak işaretlenmiştir!", 64, "BİLGİ")

            End If

            If blnSiparisKapandi Then
                pnlIrsaliyeIslemler.Enabled = False
                lblDurum2.Text = "Sipariş kapanmıştır."
                MsgBox("Sipariş kapanmıştır. İşlem yapılamaz!", 64, "BİLGİ")
            End If


        Else
            TabControl1.SelectedIndex = 2
            BarkodTemizle()
            pnlListeyeEkle.Enabled = Not blnSiparisKapandi
            pnlIslemler.Visible = Not blnSiparisKapandi
            pnlMiktar.Visible = Not blnSiparisKapandi
            pnlBarkod.Visible = Not blnSiparisKapandi
            btnYazdir.Enabled = True
            pnlSipBarkod.Enabled = False
        End If


    End Sub

#End Region


#Region "txtSipBarkod_KeyPress"

    ''' <summary>
    ''' Shared by both barcode boxes; setting Handled to True drops the keystroke.
    ''' </summary>
    Private Sub txtSipBarkod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSipBarkod.KeyPress, txtBarkod.KeyPress
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

#End Region


#Region "txtSipBarkod_TextChanged"

    Private Sub txtSipBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSipBarkod.TextChanged
        ' Scanning fires when the text reaches exactly 13 characters. IrsaliyeTarihGuncelle runs
        ' whether or not the order load succeeded.
        If txtSipBarkod.TextLength = 13 Then

            BarkoddanSiparisGetir()

            If Not IrsaliyeTarihGuncelle() Then

                Temizle()
                txtSipBarkod.Text = ""

            End If

        End If
    End Sub

#End Region


#Region "chkMiktar_CheckStateChanged"

    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        ' In automatic mode the quantity panels are hidden, and a valid scan is added at once by
        ' txtBarkod_TextChanged.
        blnMiktarOtomatik = chkMiktar.Checked
        pnlIslemler.Visible = Not blnMiktarOtomatik
        pnlMiktar.Visible = Not blnMiktarOtomatik
        txtBarkod.Focus()
    End Sub

#End Region


#Region "btnYeni_Click"

    Private Sub btnYeni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYeni.Click

        Button_Yeni()

    End Sub
#End Region


#Region "Barkoddan Stok Getir"

    ''' <summary>
    ''' Looks up the stock for txtBarkod and validates it against the scanning mode, logging each
    ''' rejection through RaporEkle. strStokKodu is cleared first so that a lookup returning nothing
    ''' leaves it empty for the caller's check. On success it fills dsBirim with the stock's named
    ''' units and selects the scanned unit.
    ''' </summary>
    Private Sub BarkoddanStokGetir()

        strStokKodu = ""
        strBarkod = ""
        dsBirim.Tables(0).Rows.Clear()

        Dim dsReturn As DataSet
        Dim par_Degerler(0) As Object

        par_Degerler(0) = txtBarkod.Text

        dsReturn = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", par_Degerler)

        If dsReturn Is Nothing Then
            BarkodTemizle()
            Exit Sub
        End If


        If Not dsReturn.Tables(0).Rows.Count > 0 Then
            RaporEkle("", 0, txtBarkod.Text, "Stok bulunamadı!", "Oku")
            BarkodTemizle()
            Exit Sub
        End If

        Try

            With dsReturn.Tables(0).Rows(0)

                strBarkod = txtBarkod.Text.Trim
                Dim strAltGrupKodu As String = .Item("ALTGRUPKODU")
                strStokKodu = .Item("STOK KODU")
                strStokAdi = .Item("STOK ADI")
                intBirimPntr = .Item("BIRIM PNTR")

                ' A unit pointer of 0 is treated as 1, so mode 1 accepts such a barcode.
                If intBirimPntr = 0 Then intBirimPntr = 1

                ' Mode 1 accepts only alt-group codes starting with T, ST or PRO and unit 1. Mode
                ' 2 rejects those prefixes and unit 2. Mode 3 also rejects X and requires unit 2.
                ' Any other mode skips validation; for example, alt group "TX1" in mode 2 gives
                ' "Tester barkodu!".
                Select Case pbytParamSipOkutma

                    Case 1

                        If Not strAltGrupKodu.StartsWith("T") And Not strAltGrupKodu.StartsWith("ST") And Not strAltGrupKodu.StartsWith("PRO") Then

                            RaporEkle(strStokKodu, 0, txtBarkod.Text, "Tester,stand ya da promosyon barkodu değil!", "Oku")
                            BarkodTemizle()
                            Exit Sub
                        End If

                        If Not intBirimPntr = 1 Then

                            RaporEkle(strStokKodu, 0, txtBarkod.Text, "Adet barkodu değil!", "Oku")
                            BarkodTemizle()
                            Exit Sub
                        End If


                    Case 2

                        If strAltGrupKodu.StartsWith("T") Then
                            RaporEkle(strStokKodu, 0, txtBarkod.Text, "Tester barkodu!", "Oku")
                            BarkodTemizle()
                            Exit Sub
                        End If

                        If strAltGrupKodu.StartsWith("ST") Then
                            RaporEkle(strStokKodu, 0, txtBarkod.Text, "Stand barkodu!", "Oku")
                            BarkodTemizle()
                            Exit Sub
                        End If

                        If strAltGrupKodu.StartsWith("PRO") Then
                            RaporEkle(strStokKodu, 0, txtBarkod.Text, "Promosyon barkodu!", "Oku")
                            BarkodTemizle()
                            Exit Sub
                        End If

                        If intBirimPntr = 2 Then
                            RaporEkle("", 0, txtBarkod.Text, "Adet veya paket barkodu değil!", "Oku")
                            BarkodTemizle()
                            Exit Sub
                        End If

                    Case 3

                        If strAltGrupKodu.StartsWith("T") Then
                            RaporEkle(strStokKodu, 0, txtBarkod.Text, "Tester barkodu!", "Oku")
                            BarkodTemizle()
                            Exit Sub
                        End If

                        If strAltGrupKodu.StartsWith("ST") Then
                            RaporEkle(strStokKodu, 0, txtBarkod.Text, "Stand barkodu!", "Oku")
                            BarkodTemizle()
                            Exit Sub
                        End If

                        If strAltGrupKodu.StartsWith("PRO") Then
                            RaporEkle(strStokKodu, 0, txtBarkod.Text, "Promosyon barkodu!", "Oku")
                            BarkodTemizle()
                            Exit Sub
                        End If

                        If strAltGrupKodu.StartsWith("X") Then
                            RaporEkle(strStokKodu, 0, txtBarkod.Text, "Roxanne barkodu!", "Oku")
                            BarkodTemizle()
                            Exit Sub
                        End If


                        If Not intBirimPntr = 2 Then
                            RaporEkle("", 0, txtBarkod.Text, "Koli barkodu değil!", "Oku")
                            BarkodTemizle()
                            Exit Sub
                        End If

                End Select

                Dim intCnt As Integer

                ' Columns BIRIM1 to BIRIM4 become unit rows keyed by their index, so if only
                ' BIRIM1 and BIRIM2 hold text, dsBirim gets pointers 1 and 2.
                For intCnt = 1 To 4

                    If Not .Item("BIRIM" + intCnt.ToString).ToString.Trim = "" Then

                        Dim dr As DataRow
                        dr = dsBirim.Tables(0).NewRow()

                        dr("BIRIMPNTR") = intCnt
                        dr("BIRIM") = .Item("BIRIM" + intCnt.ToString)

                        dsBirim.Tables(0).Rows.Add(dr)

                    End If

                Next

                cmbBirim.SelectedValue = intBirimPntr
                ' Quantity entry is enabled only in manual mode.
                pnlMiktar.Enabled = Not blnMiktarOtomatik

            End With

        Catch ex As Exception
            'devam
            BarkodTemizle()

        End Try

    End Sub

#End Region


#Region "Rapor Ekle"

    ''' <summary>
    ''' Logs a scan or quantity event to the server. Parameter names in the pipe-separated string
    ''' match par_Degerler by position, so both must change together. Any exception is swallowed,
    ''' and a Nothing result only shows a warning naming the stock code, or the barcode when the
    ''' code is empty.
    ''' </summary>
    Private Sub RaporEkle(ByVal strStokKodu As String, ByVal dblMiktar As Double, ByVal strStokBarkodu As String, ByVal strAciklama As String, ByVal strEkleCikar As String)

        Try


            Dim dsReturn As DataSet
            Dim strParametreler As String = "@BARKOD|@EVRAKSERI|@EVRAKNO|@STOKKODU|@MIKTAR|@STOKBARKOD|@ACIKLAMA|@EKLECIKAR|@USERNO|@SIPOKUTMA"
            Dim par_Degerler(9) As Object

            par_Degerler(0) = txtSipBarkod.Text
            par_Degerler(1) = txtSipSeri.Text
            ' CInt throws on a non-numeric order number; the Catch below then drops the log entry
            ' silently.
            par_Degerler(2) = CInt(txtSipNo.Text)
            par_Degerler(3) = strStokKodu
            par_Degerler(4) = dblMiktar
            par_Degerler(5) = strStokBarkodu
            par_Degerler(6) = strAciklama
            par_Degerler(7) = strEkleCikar
            par_Degerler(8) = pintUserNo
            par_Degerler(9) = pbytParamSipOkutma


            dsReturn = WebServisIslem(1, "sp_EB_FenbedorSiparisRaporEkle", strParametreler, par_Degerler)

            If dsReturn Is Nothing Then

                MsgBox("Son işlem gören stok " & IIf(strStokKodu = "", strStokBarkodu, strStokKodu), 48, "UYARI")
                Exit Sub

            End If

        Catch ex As Exception
            'devam

        End Try

    End Sub


#End Region


#Region "txtBarkod_TextChanged"

    Private Sub txtBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.TextChanged
        Dim blnListeyeEkle As Boolean

        ' A lone "0" is discarded at once.
        If txtBarkod.Text = "0" Then
            BarkodTemizle()
            Exit Sub
        End If

        If txtBarkod.TextLength = 13 Then

            BarkoddanStokGetir()

            ' An empty stock code after the lookup means it was not found, so nothing is listed.
            If strStokKodu = "" Then Exit Sub

            blnListeyeEkle = ListedeVarYok()


            ' In automatic mode the scan goes straight through Button_Ekle, which repeats the
            ' date, difference and list checks; in manual mode the user enters a quantity and
            ' presses btnEkle.
            If blnMiktarOtomatik And blnListeyeEkle Then
                Button_Ekle()
            Else
                Exit Sub
            End If

        End If
    End Sub

#End Region


#Region "Listede Var Yok"

    ''' <summary>
    ''' Points dr at the list row for strStokKodu, or at a new detached row that ListeyeEkle adds
    ''' later. Contains and Find need a primary key on the list table; an exception here clears the
    ''' barcode and returns False. Remove buttons are disabled for a new row because it holds
    ''' nothing to remove.
    ''' </summary>
    Private Function ListedeVarYok() As Boolean


        pnlIslemler.Enabled = True
        dr = Nothing

        Try
            btnSil.Enabled = True
            btnCikar.Enabled = True

            If dsListe.Tables(0).Rows.Contains(strStokKodu) Then
                dr = dsListe.Tables(0).Rows.Find(strStokKodu)

            Else
                dr = dsListe.Tables(0).NewRow
                dr("STOK KODU") = strStokKodu
                dr("STOK ADI") = strStokAdi
                btnSil.Enabled = False
                btnCikar.Enabled = False
            End If

            btnEkle.Enabled = True
            pnlMiktar.Enabled = True
            txtMiktar.Focus()


            Return True

        Catch ex As Exception
            'devam
            BarkodTemizle()

            Return False
        End Try

    End Function

#End Region


#Region "Listeye Ekle"

    ''' <summary>
    ''' Adds the entered quantity for the current stock. The raw quantity is converted by
    ''' MiktarHesapla2, checked against the order depot, and saved through Sakla. Only then is it
    ''' added to the ADET, KOLI or PAKET column of dr. Exit Try skips to the cleanup after End Try,
    ''' so BarkodTemizle still runs.
    ''' </summary>
    Private Sub ListeyeEkle()

        Cursor.Current = Cursors.WaitCursor

        Dim dblMiktar As Double
        Dim dblKarsilamaMiktar As Double
        Dim strIrsNo As String

        ' The dispatch number is captured before saving; if it was "0", IrsaliyeSec runs
        ' afterwards.
        strIrsNo = txtIrsNo.Text

        Try

            If strStokKodu = "" Then Exit Try

            Cursor.Current = Cursors.WaitCursor

            ' Unparseable quantity text becomes 0, which is then rejected and logged.
            Try
                dblMiktar = Convert.ToDouble(txtMiktar.Text)

            Catch ex As Exception
                dblMiktar = 0
            End Try

            If dblMiktar = 0 Then
                RaporEkle(strStokKodu, dblMiktar, txtBarkod.Text, "Miktar sıfır hesaplandı!", "Ekle")

                Cursor.Current = Cursors.Default

                BarkodTemizle()
                Exit Sub
            End If


            ' The converted quantity drives the stock check and the save, while the list columns
            ' keep the raw count in the selected unit.
            dblKarsilamaMiktar = MiktarHesapla2(strStokKodu, cmbBirim.SelectedValue, dblMiktar, 1)


            If dblKarsilamaMiktar = 0 Then
                RaporEkle(strStokKodu, Convert.ToDouble(txtMiktar.Text), txtBarkod.Text, "Miktar sıfır hesaplandı!", "Ekle")
                Cursor.Current = Cursors.Default
                BarkodTemizle()
                Exit Sub
            End If


            If Not DepodakiMiktarKontrol(False, False, strStokKodu, strStokAdi, cmbSipDepo.SelectedValue, dtpIrsTarih.Value, dtpIrsTarih.Value, dblKarsilamaMiktar, 0) Then
                RaporEkle(strStokKodu, dblKarsilamaMiktar, txtBarkod.Text, "Depoda yeterli miktar yok!", "Ekle")
                Exit Try
            End If


            If Not Sakla(dblKarsilamaMiktar, True) Then Exit Try

            ' Unit pointer 1 maps to ADET, 2 to KOLI and 3 to PAKET; pointer 4 updates no column.
            ' For example, ADET 5 plus 2 scanned in unit 1 gives 7.
            Select Case cmbBirim.SelectedValue

                Case 1
                    dr("ADET") += dblMiktar

                Case 2
                    dr("KOLI") += dblMiktar

                Case 3
                    dr("PAKET") += dblMiktar

            End Select

            ' An existing row was edited in place; a new detached row has to be added to the
            ' table.
            If dsListe.Tables(0).Rows.Contains(strStokKodu) Then
                Exit Try

            Else

                dsListe.Tables(0).Rows.Add(dr)

            End If


        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" + vbNewLine + "Stok:" + strStokKodu + vbNewLine + ex.Message, 16, "HATA")

        End Try

        If strIrsNo = "0" Then IrsaliyeSec()

        BarkodTemizle()

        Cursor.Current = Cursors.Default

    End Sub


#End Region


#Region "btnEkle_Click"


    Private Sub btnEkle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEkle.Click

        Button_Ekle()

    End Sub
    ''' <summary>
    ''' Checks, in order, the date limit, the dispatch date update and FarkKontrol, where 3 also
    ''' clears the barcode, then prepares dr and adds.
    ''' </summary>
    Private Sub Button_Ekle()


        'tarih kontrol
        If CDate(dtpIrsTarih.Value.Date) < pdGnParTarihLimit Then

            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") + " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub

        End If



        If Not IrsaliyeTarihGuncelle() Then Exit Sub


        Select Case FarkKontrol()
            Case 0
                'devam
            Case 1
                Exit Sub

            Case 3
                BarkodTemizle()
                Exit Sub
        End Select


        If ListedeVarYok() Then
            ListeyeEkle()
        Else
            Exit Sub
        End If


    End Sub

#End Region


#Region "btnCikar_Click"

    Private Sub btnCikar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Button_Cikar()

    End Sub

    ''' <summary>
    ''' Same checks as Button_Ekle, but the dispatch date update comes before the date limit, and a
    ''' non-zero quantity is required before removing.
    ''' </summary>
    Private Sub Button_Cikar()
        Dim dblMiktar As Double

        If Not IrsaliyeTarihGuncelle() Then Exit Sub

        If CDate(dtpIrsTarih.Value.Date) < pdGnParTarihLimit Then

            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") + " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub

        End If


        Select Case FarkKontrol()
            Case 0
                'devam
            Case 1
                Exit Sub

            Case 3
                BarkodTemizle()
                Exit Sub
        End Select


        Try
            dblMiktar = Convert.ToDouble(txtMiktar.Text)

        Catch ex As Exception
            dblMiktar = 0
        End Try

        If dblMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", 48, "UYARI")
            Exit Sub
        End If


        If ListedeVarYok() Then
            ListedenCikar(dblMiktar)
        Else
            Exit Sub
        End If

    End Sub

#End Region


#Region "Listedenn Cikar"

    ''' <summary>
    ''' Removes a quantity from the current stock's row in the selected unit. It cannot exceed what
    ''' that unit column holds: KOLI 3 with 4 requested gives "Okutulan miktardan fazla!". Unit 4
    ''' always fails this test because blnMiktarVar stays False.
    ''' </summary>
    Private Sub ListedenCikar(ByVal dblMiktar As Double)

        Dim dblKarsilamaMiktar As Double

        Try

            If strStokKodu = "" Then Exit Try

            Cursor.Current = Cursors.WaitCursor

            Dim blnMiktarVar As Boolean = False

            Select Case cmbBirim.SelectedValue

                Case 1
                    blnMiktarVar = (dblMiktar <= dr("ADET"))

                Case 2
                    blnMiktarVar = (dblMiktar <= dr("KOLI"))

                Case 3
                    blnMiktarVar = (dblMiktar <= dr("PAKET"))

            End Select


            If Not blnMiktarVar Then
                Cursor.Current = Cursors.Default
                MsgBox("Okutulan miktardan fazla!", 48, "UYARI")
                BarkodTemizle()
                Exit Sub
            End If

            dblKarsilamaMiktar = MiktarHesapla2(strStokKodu, cmbBirim.SelectedValue, dblMiktar, 1)

            If dblKarsilamaMiktar = 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır hesaplandı!", 48, "UYARI")
                BarkodTemizle()
                Exit Sub
            End If



            ' This check uses the dispatch depot and passes True as its first argument. The row is
            ' decremented only when the check and Sakla both succeed.
            If DepodakiMiktarKontrol(True, False, strStokKodu, strStokAdi, cmbIrsDepo.SelectedValue, dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblKarsilamaMiktar, dblKarsilamaMiktar) Then

                If Not Sakla(dblKarsilamaMiktar, False) Then Exit Try


                Select Case cmbBirim.SelectedValue

                    Case 1
                        dr("ADET") -= dblMiktar

                    Case 2
                        dr("KOLI") -= dblMiktar

                    Case 3
                        dr("PAKET") -= dblMiktar

                End Select


                ' A row with all three quantities at zero is deleted. A row still in the Added
                ' state is removed outright; an existing row is marked Deleted.
                If dr("ADET") = 0 And dr("PAKET") = 0 And dr("KOLI") = 0 Then
                    dr.Delete()
                End If


            End If

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListedenCikar" + vbNewLine + "Stok:" + strStokKodu, 16, "HATA")

        End Try

        ' Runs after normal completion, Exit Try and caught errors, so the barcode entry is always
        ' reset.
        BarkodTemizle()
        Cursor.Current = Cursors.Default

    End Sub


#End Region


End Class
End Namespace
