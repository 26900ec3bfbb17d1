' This is the barcode and entry side of a production form that records a finished product and the
' component stock lines used for it. Pressing Enter in the product barcode box runs UrunGetir,
' which looks up the product through WebServisIslem and hands the result to UrunBulundu.
' UrunBulundu then either fills the colour and size combos or resets the component entry through
' BarkodTemizle. Component barcodes are split by BarkodOkundu into a 13-character barcode and a
' parti suffix, which StokPartiGetir resolves to a lot number. Temizle resets the whole form and
' ends in BarkodTemizle. All of these share the form's m-prefixed fields and the p-prefixed
' globals.
Imports System.Data.SqlServerCe
Imports System.Web.Services
Imports TORTALIX.mod_Genel

Namespace TORTALIX
Partial Public Class frm_ReceteliUretimOnayli_MINEVAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the column styles for grdMakine from scratch; clearing first keeps repeated calls
    ''' from stacking duplicate columns. The four visible columns each take 30% of the grid width,
    ''' 120% together. The two code columns stay mapped but are hidden.
    ''' </summary>
    Private Sub GridKolonHazirlaUretim()
        Try
            Dim clrAlternate As Color = pclrAlternate
            DataGridTableStyle1.GridColumnStyles.Clear()
            'Baş. Tarih
            Dim txtBasTar As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtBasTar
                .Owner = grdMakine
                .HeaderText = "Baş.Tar."
                .MappingName = "@BASTARIH"
                .Format = "dd.MM.yy HH:mm"
                ' VB "/" divides in floating point and the result is converted on assignment, so a
                ' grid 240 wide gives 240 * 30 / 100 = 72 for this column.
                .Width = grdMakine.Width * 30 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtBasTar)
            'Bit.Tar.
            Dim txtBitTar As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtBitTar
                .Owner = grdMakine
                .HeaderText = "Bit.Tar."
                .MappingName = "@BITTARIH"
                .Format = "dd.MM.yy HH:mm"
                .Width = grdMakine.Width * 30 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtBitTar)
            'Makine Adı
            Dim txtMakine As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtMakine
                .Owner = grdMakine
                .HeaderText = "Makine"
                .MappingName = "MAKINEADI"
                .Width = grdMakine.Width * 30 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtMakine)
            'Personel Adı
            Dim txtPersonel As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtPersonel
                .Owner = grdMakine
                .HeaderText = "Personel"
                .MappingName = "PERSONELADI"
                .Width = grdMakine.Width * 30 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtPersonel)
            'Makine Kod
            Dim txtMakNo As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtMakNo
                .Owner = grdMakine
                .HeaderText = "Mak.Kodu"
                .MappingName = "@MAKINE"
                ' Width 0 keeps the machine code bound to the row without showing it; the
                ' personnel code column below does the same.
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtMakNo)
            'Personel Kod
            Dim txtPerNo As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtPerNo
                .Owner = grdMakine
                .HeaderText = "Pers.Kodu"
                .MappingName = "@PERSONEL"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtPerNo)
            ' The style only applies to a bound DataTable whose TableName is "URETIM".
            DataGridTableStyle1.MappingName = "URETIM"
        Catch ex As Exception
            ' The error is shown and swallowed, so the grid keeps whatever columns were added
            ' before the failure.
            MsgBox("Hata! Blok:GridKolonHazirlaUretim" & ControlChars.CrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the product with the text of txtUrunBarkod and uses only the first returned row.
    ''' Every path ends in UrunBulundu, with True only when the row was read and both accounting
    ''' codes are non-empty.
    ''' </summary>
    Private Sub UrunGetir()
        Dim objDs As DataSet
        objDs = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", New Object() _
                    {txtUrunBarkod.Text})

        If Not objDs Is Nothing Then
            If objDs.Tables(0).Rows.Count > 0 Then
                Dim drTmp As DataRow = objDs.Tables(0).Rows(0)
                Try
                    mstrUrunKodu = drTmp.Item("STOK KODU")
                    txtUrunKodu.Text = mstrUrunKodu
                    mstrUrunAdi = drTmp.Item("STOK ADI")
                    txtUrunAdi.Text = mstrUrunAdi
                    lblUrunBirim.Text = drTmp.Item("BIRIMILK")
                    ' Unit pointer 1 matches the label, which shows BIRIMILK.
                    mintUrunBirimPntr = 1
                    mstrUrunMuhGrpKod = DegerGetir(drTmp.Item("MUHGRPKOD"))
                    mstrUrunMuhKod = DegerGetir(drTmp.Item("MUHHESAP"))
                    mstrRenkKodu = DegerGetir(drTmp.Item("RENKKODU"))
                    mstrBedenKodu = DegerGetir(drTmp.Item("BEDENKODU"))
                Catch ex As Exception
                    MsgBox("Hata : UrunGetirAtama!" & vbCrLf & "Mesaj : " & ex.Message, MsgBoxStyle.Exclamation, "UYARI")
                    UrunBulundu(False)
                    Exit Sub
                End Try
                drTmp = Nothing

                ' An empty group code is rejected here because IsEmriHazirlik copies
                ' mstrUrunMuhGrpKod into the work-order row's @MUHGRPKOD.
                If mstrUrunMuhGrpKod = "" Then
                    MsgBox("Ürünün iş emri muhasebe grup kodu boş olamaz!", _
                           MsgBoxStyle.Exclamation, "UYARI")
                    UrunBulundu(False)
                    Exit Sub
                End If

                If mstrUrunMuhKod = "" Then
                    MsgBox("Ürünün muhasebe kodu boş olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                    UrunBulundu(False)
                    Exit Sub
                End If

                UrunBulundu(True)
            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                UrunBulundu(False)
            End If
        Else
            ' When the service returns Nothing, no message is shown here; the form is only reset.
            UrunBulundu(False)
        End If
    End Sub
    ''' <summary>
    ''' Appends one work-order row to the first table of mdsIsEmri and returns True. It must run
    ''' after a successful UrunGetir, since it reads mstrUrunAdi and mstrUrunMuhGrpKod. On error it
    ''' restores the cursor, hides the status form, reports and returns False.
    ''' </summary>
    Private Function IsEmriHazirlik() As Boolean
        Dim objDr As DataRow
        Dim strGunAy As String
        Try
            ' "0#" pads to two digits, so 5 March gives "05" & "03" = "0503".
            strGunAy = Format(dtpTarih.Value.Day, "0#") & Format(dtpTarih.Value.Month, "0#")

            With mdsIsEmri.Tables(0)
                objDr = .NewRow
                objDr.Item("@FIRMANO") = pintFirmaNo
                objDr.Item("@GUNAY") = strGunAy
                objDr.Item("@ISEMRIKOD") = pstrIsEmriKodu
                objDr.Item("@ISEMRIADI") = mstrUrunAdi
                objDr.Item("@MUHGRPKOD") = mstrUrunMuhGrpKod
                objDr.Item("@USERNO") = pintUserNo
                .Rows.Add(objDr)
            End With

            Return True
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:IsEmriHazirlik" + vbCrLf + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Resets the form for a new document. It does nothing when VersiyonKontrol fails or
    ''' pblnGuncelle is set, so an update session keeps its data.
    ''' </summary>
    Private Sub Temizle()
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle Then Exit Sub

        pnlFire.Enabled = False
        lblDurum.Text = ""
        dtpTarih.Enabled = pblnParamUrtTarihEnabled
        Dim dtSistem As Date = ServerTarihi()
        ' A result equal to VB's default Date is treated as no server date, and the form closes
        ' instead of running on an unknown date.
        If dtSistem = #12:00:00 AM# Then
            Me.Close()
            Exit Sub
        End If
        ' The time is dropped so the date pickers start at midnight of the server day.
        dtSistem = dtSistem.Date
        dtpTarih.Value = dtSistem
        dtpBasTarih.Value = dtpTarih.Value.Date
        dtpBitTarih.Value = dtpTarih.Value.Date
        dtpBasSaat.Value = dtpTarih.Value
        dtpBasSaat.Value = dtpTarih.Value
        lblToplam.Text = "0,00000"

        mblnKontrolEvrakAnaBaslik = False

        TabControl1.SelectedIndex = 0
        mblnKaydedildi = False

        btnRecete.Enabled = False
        pnlListeyeEkle.Enabled = False
        pnlEvrak.Enabled = True  'btn Ekle nin altında bulunan( gelen kodların üstünde mersim numarasının olduğu kısmın enable özelliğini true yapıyorum)
        pnlEvrakNo.Visible = False
        lblTxtEvrakNo.Text = ""
        ' Same day-month format as @GUNAY in IsEmriHazirlik, so the series label and the
        ' work-order row agree for the same date.
        lblTxtEvrakSeri.Text = Format(dtpTarih.Value.Day, "0#") & Format(dtpTarih.Value.Month, "0#")


        Try
            ' If assigning this value throws, the depot selection is left empty instead.
            cmbSevkDepo.SelectedValue = 6
        Catch ex As Exception
            cmbSevkDepo.SelectedIndex = -1
            cmbSevkDepo.SelectedIndex = -1
        End Try

        mdblKayitliMiktar = 0
        mdblOncekiMiktar = 0
        mintUrunBirimPntr = 0
        lblUrunBirim.Text = ""
        mdblUrunMiktar = 0
        txtUrunBarkod.Text = ""
        txtUrunParti.Text = ""
        txtUrunParti.Tag = 0
        mstrUrunKodu = ""
        mstrBedenKodu = ""
        mstrRenkKodu = ""
        'comboların visible kaldırıyorum.
        cmbBeden.Visible = (mstrBedenKodu <> "")
        cmbRenk.Visible = (mstrRenkKodu <> "")
        txtUrunKodu.Text = ""
        txtUrunAdi.Text = ""
        lblTxtIsEmri.Text = ""
        txtUrunMiktar.Text = "1"
        txtUrunBarkod.Visible = True
        btnSakla.Enabled = True
        btnYazdir.Enabled = False
        mintStokHarRecNo = 0
        mintEvrakNo = 0

        mdsStokHar.Clear()
        mdsIsEmri.Clear()
        mdsUretimBilgi.Clear()

        'Fire Temizle
        grdFire.DataSource = Nothing

        'combobox seçilenindeksi değiştir
        cmbRecete.SelectedIndex = 0

        '*************************************
        'Ürün Kayıt tablomuzu gizleyen bir Yapı
        btnUrtKaydet.Visible = False
        TabControl1.TabPages.Remove(tbPgMakine)
        TabControl1.Invalidate()
        '*********************************************

        If mdsListe IsNot Nothing Then
            mdsListe.Tables(0).Rows.Clear()
        End If

        Button_FireYeni()


        ' Runs last so the component-entry state is reset and focus ends in the component barcode
        ' box.
        BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Resets one component line: stock, unit, parti/lot, quantity, depot and edit mode. It also
    ''' restores the add button caption from "Gncll". It reads mdsListe.Tables(0) without a check,
    ''' so mdsListe must already be loaded.
    ''' </summary>
    Private Sub BarkodTemizle()
        mblnDuzelt = False
        mblnStokPartiLotTakip = False
        pnlBarkod.Visible = True
        pnlMiktar.Visible = True
        pnlPartiLot.Visible = True
        pnlPartiLot.Enabled = False
        txtBarkod.Enabled = True
        mintBirimPntr = 0
        mdblOncekiMiktar = 0
        mdblStokMiktar1 = 0
        mdblStokMiktar = 0
        mstrStokKodu = ""
        mstrStokAdi = ""
        mstrBirim1 = ""
        mstrStokMuhHesap = ""
        mstrStokMuhArtikel = ""
        mstrPartiKodu = ""
        mintLotNo = 0
        mstrBirim = ""
        mdsBirim.Clear()
        txtMiktar.Text = 1
        txtBarkod.Text = ""
        txtParti.Text = ""
        txtParti.Tag = 0
        mstrPartiKodu = ""
        mintLotNo = 0
        mstrKayitliPartiKodu = ""
        mintKayitliLotNo = 0
        cmbCikisDepo.SelectedIndex = -1
        cmbCikisDepo.SelectedIndex = -1
        pnlMiktar.Enabled = False
        btnDuzelt.Enabled = False
        btnSatirSil.Enabled = False
        If btnEkle.Text = "Gncll" Then btnEkle.Text = "Ekle"
        ' CurrentRowIndex is -1 when there is no current row, so the unselect only runs for a real
        ' row.
        If grdListe.CurrentRowIndex >= 0 Then
            grdListe.UnSelect(grdListe.CurrentRowIndex)
        End If
        ' Saving is offered only while the component list holds at least one row.
        If mdsListe.Tables(0).Rows.Count = 0 Then 'dscliste gridin içerisisindeki kayıt sayısıdır.
            btnSakla.Enabled = False      '0 ve null değerlerk için kayıt ekranını gizleme
        Else
            btnSakla.Enabled = True
        End If
        txtBarkod.Focus()
    End Sub

    ''' <summary>
    ''' Binds the colours of mstrUrunKodu with SIRA as value. SelectedIndex -1 leaves nothing chosen
    ''' until the user picks; if the service returns Nothing, the combo is unbound.
    ''' </summary>
    Private Sub ComboRenkDoldur()
        Dim objDs As DataSet
        objDs = WebServisIslem(0, "sp_EB_StokRenkleriGetir", "@STOKKODU", New Object() {mstrUrunKodu})

        If Not objDs Is Nothing Then
            cmbRenk.DataSource = objDs.Tables(0)
            cmbRenk.DisplayMember = "RENK"
            cmbRenk.ValueMember = "SIRA"
            cmbRenk.SelectedIndex = -1
        Else
            cmbRenk.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the colour combo, for sizes of mstrUrunKodu.
    ''' </summary>
    Private Sub ComboBedenDoldur()
        Dim objDs As DataSet
        objDs = WebServisIslem(0, "sp_EB_StokBedenleriGetir", "@STOKKODU", New Object() {mstrUrunKodu})

        If Not objDs Is Nothing Then
            cmbBeden.DataSource = objDs.Tables(0)
            cmbBeden.DisplayMember = "BEDEN"
            cmbBeden.ValueMember = "SIRA"
            cmbBeden.SelectedIndex = -1
        Else
            cmbBeden.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Clears mdsListe in both branches, so components entered for a previous product are dropped
    ''' whenever a product barcode is read. On failure it empties the product fields and also resets
    ''' the component line.
    ''' </summary>
    Private Sub UrunBulundu(ByVal blnBulundu As Boolean)
        mdsListe.Clear()

        If blnBulundu Then
            txtUrunMiktar.Focus()
            ' Boolean assignment: the recipe button is enabled only while no work-order code is
            ' shown.
            btnRecete.Enabled = lblTxtIsEmri.Text = ""
            btnUrunBarSil.Enabled = True

            'reçete ürün seçilmişse comboları doldur
            cmbBeden.Visible = (mstrBedenKodu <> "")
            cmbRenk.Visible = (mstrRenkKodu <> "")

            'renk cinsinden kayıt varsa renkleri doldur
            If mstrRenkKodu <> "" Then
                ComboRenkDoldur()
            End If

            'beden varsa bedenleri doldur
            If mstrBedenKodu <> "" Then
                ComboBedenDoldur()
            End If
        Else
            txtUrunBarkod.Text = ""
            txtUrunKodu.Text = ""
            txtUrunParti.Text = ""
            txtUrunParti.Tag = 0
            txtUrunAdi.Text = ""
            lblUrunBirim.Text = ""
            txtUrunBarkod.Focus()

            btnRecete.Enabled = False
            btnUrunBarSil.Enabled = False
            BarkodTemizle()
        End If
    End Sub
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub
    Private Sub Button_Cikis()
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Çıkış") = vbYes Then
            Me.Close()
        End If
    End Sub
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub
    ''' <summary>
    ''' After confirmation, Temizle runs and then the shared p-prefixed globals are reset. This
    ''' happens even when Temizle returned early, and pdtTarih takes whatever date the picker then
    ''' holds.
    ''' </summary>
    Private Sub Button_Yeni()
        If MsgBox("Yeni fiş açmak istediğinize emin misiniz? Varsa yapılan değişiklikler kaybolacaktır!", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Çıkış") = vbNo Then
            Exit Sub
        End If
        Temizle()
        pstrIsEmriKodu = ""
        pstrUrunParti = ""
        pintUrunLot = 0
        pdtTarih = dtpTarih.Value
        pdblUrunMiktar = 0
        pstrUrunKodu = ""
        pstrUrunAdi = ""
        pintSevkDepo = -1

    End Sub
    Private Sub txtBarkod_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            BarkodOkundu()
        End If
    End Sub
    ''' <summary>
    ''' The first 13 characters are the barcode and anything after them is the parti code. For
    ''' example, "1234567890123P01" gives barcode "1234567890123" and parti "P01". Input shorter
    ''' than 13 characters just resets the component line.
    ''' </summary>
    Private Sub BarkodOkundu()
        Dim strBarkod As String = ""
        Dim strParti As String = ""
        If txtBarkod.TextLength >= 13 Then
            strBarkod = txtBarkod.Text.Substring(0, 13)
        Else
            BarkodTemizle()
            Exit Sub
        End If
        If txtBarkod.TextLength > 13 Then
            strParti = txtBarkod.Text.Substring(13)
        End If
        ' The box is trimmed to the bare barcode before the stock lookup, dropping the parti
        ' suffix from the visible text.
        txtBarkod.Text = strBarkod
        BarkoddanStokGetir()
        ' The tracking flag is read after BarkoddanStokGetir, so its state after that call decides
        ' whether the parti is applied; an empty suffix leaves the parti box empty without a
        ' lookup.
        If mblnStokPartiLotTakip Then
            txtParti.Text = strParti
            'parti girilmişse varsa lot nosunu getir
            If strParti <> "" Then
                StokPartiGetir()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears mstrPartiKodu and mintLotNo first, so any failure leaves no parti or lot set. It
    ''' resolves the typed parti for mstrStokKodu and takes LOT from the first returned row. It
    ''' returns True only when a row is found; a Nothing result returns False with no message.
    ''' </summary>
    Private Function StokPartiGetir() As Boolean
        mstrPartiKodu = ""
        mintLotNo = 0

        If txtParti.Text.Trim = "" Then
            txtParti.Tag = 0
            Cursor.Current = Cursors.Default
            MsgBox("Lütfen parti giriniz!", MsgBoxStyle.Exclamation, "UYARI")
            txtParti.Focus()
            Return False
        End If

        Dim objDs As DataSet
        objDs = WebServisIslem(0, "sp_EB_StokPartiLotGetir", "@STOKKODU|@PARTIKODU", _
                               New Object() {mstrStokKodu, txtParti.Text})

        If Not objDs Is Nothing Then
            If objDs.Tables(0).Rows.Count > 0 Then
                mstrPartiKodu = txtParti.Text
                ' The lot is kept both in the text box Tag and in mintLotNo; other resets clear
                ' both together.
                txtParti.Tag = objDs.Tables(0).Rows(0).Item("LOT")
                mintLotNo = objDs.Tables(0).Rows(0).Item("LOT")
                txtMiktar.Focus()
                Return True
            Else
                MsgBox(String.Format("{0} {1} kodlu stoğa ait bir parti kodu değil. Kontrol ediniz!", txtParti.Text, mstrStokKodu), MsgBoxStyle.Exclamation, "UYARI")
                mstrPartiKodu = ""
                mintLotNo = 0
                txtParti.Text = ""
                txtParti.Tag = 0
                txtParti.Focus()
            End If
            Return False
        End If
        Return False
    End Function
    ''' <summary>
    ''' Only an exact 13-character product barcode triggers the lookup; any other length is ignored
    ''' silently, unlike the component box, which accepts a parti suffix.
    ''' </summary>
    Private Sub txtUrunBarkod_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUrunBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtUrunBarkod.TextLength = 13 Then
                UrunGetir()
            End If
        End If
    End Sub
End Class
End Namespace
