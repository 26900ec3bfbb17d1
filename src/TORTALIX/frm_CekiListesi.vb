' Builds and edits a packing list for one sales order on a barcode-driven form, keeping a local
' DataTable in step with the server through WebServisIslem stored-procedure calls. Scanning a
' 13-character order barcode loads the order header and its existing list for the type chosen in
' cmbTip (0 all, 1 box, 2 package, 3 stand/tester, 4 Roxanne). Box and product barcodes then fill
' the editor fields, and ListeyeEkle sends each line to the server before either reloading the
' list (type 1) or patching the matching local row. Grid rows can be picked back into the editor
' for update or delete. Whole-list delete, merge, print, difference report and a
' ready-notification mail act on the whole order. The form's load sequence must build the table
' before Temizle clears it.
Namespace TORTALIX
''' <summary>
''' Most state lives in the form fields below, and the handlers share it: the order identity sits in
''' txtSipSeri/txtSipNo, and the row being edited is identified by txtSatir ("0" for a new row).
''' </summary>
Public Class frm_CekiListesi


    ''' <summary>
    ''' Holds the list shown in grdListe. Table 0 is always named CEKI and keyed on TIP+SATIRNO, so
    ''' Rows.Find and Rows.Contains can locate a line by list type and row number.
    ''' </summary>
    Private dsListe As DataSet
    ''' <summary>
    ''' Set from the order's DURUM when the order loads. A closed order still loads, but
    ''' EkranDuzenle disables every editing control.
    ''' </summary>
    Private blnSiparisKapandi As Boolean = False
    ''' <summary>
    ''' True when the loaded order's DURUM is the deleted status. In that case BarkoddanSiparisGetir
    ''' clears the form instead of loading the list.
    ''' </summary>
    Private blnSiparisSilindi As Boolean = False
    ''' <summary>
    ''' Working row that ListeyeEkle finds or creates. Every entry point resets it to Nothing first,
    ''' so a stale row is never written.
    ''' </summary>
    Private dr As DataRow
    Private dsStokHar As DataSet
    Private dsTarih As DataSet
    Private dsDepoFis As DataSet
    Private dsDepoFisSil As DataSet
    Private dsGrupSil As DataSet
    Private dsStokHarSil As DataSet
    Private dsSipDurum As DataSet
    Private blnIlkKontrol As Boolean = False
    Private dsBarkod As DataSet
    Private bytSatisTipi As Byte = 3
    Friend strSipBarkod As String = ""
    ''' <summary>
    ''' Last grid cell already handled by grdListe_CurrentCellChanged. The handler compares against
    ''' it so that a repeated event for the same cell does nothing.
    ''' </summary>
    Private dgcSeciliHucre As DataGridCell

#Region "Form Kontrolleri"

    ''' <summary>
    ''' F3 gives the same confirm-and-close path as the exit button.
    ''' </summary>
    Private Sub frm_CekiListesi_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F3 Then
            Call Button_Cikis()
        End If
    End Sub

    ''' <summary>
    ''' The order matters. The grid style must exist before the table is bound, and
    ''' DatasetTabloHazirla must create dsListe before Temizle clears its rows and Button_YeniKoli
    ''' computes from it.
    ''' </summary>
    Private Sub frm_CekiListesi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call GridKolonHazirla()
        Call GenelParametreler()
        Call DatasetTabloHazirla()
        Call Temizle()
        txtSipBarkod.Text = ""
    End Sub

#End Region

#Region "Temizle"

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Call Button_Cikis()
    End Sub

    ''' <summary>
    ''' Closes only after an explicit Yes in the confirmation box.
    ''' </summary>
    Private Sub Button_Cikis()
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Call Button_Yeni()
    End Sub

    ''' <summary>
    ''' Temizle leaves txtSipBarkod alone, so it is blanked here to make the next scan start from an
    ''' empty field.
    ''' </summary>
    Private Sub Button_Yeni()
        Call Temizle()
        txtSipBarkod.Text = ""
    End Sub

    ''' <summary>
    ''' Resets the form to the order-scan state: order fields cleared, list rows removed, action
    ''' buttons disabled, first tab shown.
    ''' </summary>
    Private Sub Temizle()

        ' Nothing is cleared when VersiyonKontrol fails or pblnGuncelle is set.
        If VersiyonKontrol() = False Then Exit Sub

        If pblnGuncelle Then Exit Sub

        ' Setting -1 before 1 makes SelectedIndexChanged fire even when the combo already shows 1,
        ' so cmbTip_SelectedIndexChanged always reapplies the panel visibility for the box type.
        cmbTip.SelectedIndex = -1
        cmbTip.SelectedIndex = 1

        lblStokAdi.Text = ""

        dsBarkod = Nothing

        blnSiparisKapandi = False
        blnSiparisSilindi = False

        txtSipCariKodu.Text = ""
        txtSipCariAdi.Text = ""

        txtSipSeri.Text = ""
        txtSipNo.Text = ""

        Dim dtServerTarihi As DateTime

        dtServerTarihi = ServerTarihi()
        ' A DateTime compared with Nothing tests against its default value, so a failed
        ' server-date read closes the form.
        If dtServerTarihi = Nothing Then
            Me.Close()
        Else
            dtServerTarihi = dtServerTarihi.Date
        End If

        pnlListeyeEkle.Enabled = False

        txtMiktar.Text = "1"

        pnlSipBarkod.Enabled = True
        btnCekiSil.Enabled = False
        btnHazir.Enabled = False
        btnCekiBirlestir.Enabled = False
        btnYazdir.Enabled = False
        btnFark.Enabled = False
        btnSec.Enabled = False

        lblDurum1.Visible = False
        lblDurum2.Visible = False

        ' Only the rows are removed. The table keeps its columns and key, so the grid binding
        ' stays valid for the next order.
        dsListe.Tables(0).Rows.Clear()
        TabControl1.SelectedIndex = 0

        Call BarkodTemizle()
        Call Button_YeniKoli()
        txtSipBarkod.Focus()

    End Sub

    ''' <summary>
    ''' Clears the product barcode as well as everything BarkodTemizle1 clears. Call BarkodTemizle1
    ''' alone when the scanned text must survive, as BarkodOkundu does.
    ''' </summary>
    Private Sub BarkodTemizle()
        txtBarkod.Text = ""
        Call BarkodTemizle1()
    End Sub

    ''' <summary>
    ''' Disables Add and Delete, so a line can be sent only after a stock or box lookup, or a grid
    ''' pick, has filled the editor again.
    ''' </summary>
    Private Sub BarkodTemizle1()
        dr = Nothing
        txtMiktar.Text = ""
        lblStokAdi.Text = ""
        txtKatsayi.Text = ""
        btnEkle.Enabled = False
        btnSil.Enabled = False
        txtBarkod.Focus()
    End Sub

    Private Sub KoliBarkodTemizle()
        txtEn.Text = ""
        txtBoy.Text = ""
        txtYukseklik.Text = ""
        txtNet.Text = ""
        txtBrut.Text = ""
    End Sub

#End Region

#Region "Yeni"

    Private Sub btnYeniKoli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeniKoli.Click
        Call Button_YeniKoli()
    End Sub

    ''' <summary>
    ''' Proposes the next box number as one past the highest KOLISON in the list. For example, rows
    ''' ending at boxes 3 and 7 give 8. txtSatir is set back to "0", so the next add creates a new
    ''' row instead of updating a picked one.
    ''' </summary>
    Private Sub Button_YeniKoli()
        Dim intEvrakSira As Integer

        ' If there is no list or no table, the box number is left blank, and ListeyeEkle then
        ' refuses to add.
        If Not dsListe Is Nothing Then

            If dsListe.Tables.Count > 0 Then
                intEvrakSira = DegerGetirInt(dsListe.Tables(0).Compute("MAX(KOLISON)", ""))
                intEvrakSira = intEvrakSira + 1
                txtKoliNo.Text = intEvrakSira
            Else
                txtKoliNo.Text = ""
            End If
        Else
            txtKoliNo.Text = ""
        End If
        txtKoliBarkod.Text = ""
        txtSatir.Text = "0"
        Call KoliBarkodTemizle()
        Call BarkodTemizle()
        txtKoliBarkod.Focus()
    End Sub

    Private Sub txtKoliBarkod_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKoliBarkod.KeyDown
        ' Key code 13 is Enter, which scanners send after the code. The same test is used in the
        ' other barcode handlers.
        If e.KeyCode = 13 Then
            Call KoliBarkoduOkundu()
        End If
    End Sub

#End Region

#Region "DatasetTabloHazirla"

    ''' <summary>
    ''' Builds the empty CEKI table used before any order is loaded. Its column names are the ones
    ''' that ListeyeEkle, Button_Sec and the grid style expect in any list the server returns.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Try
            dsListe = New System.Data.DataSet
            dsListe.Tables.Add("CEKI")

            With dsListe.Tables("CEKI")
                .Columns.Add("EVRAKSERI", Type.GetType("System.String")).DefaultValue = "" 'Seri
                .Columns.Add("EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 0 'Sıra No
                .Columns.Add("SATIRNO", Type.GetType("System.Int32")).DefaultValue = 0 'SatırNo
                .Columns.Add("KOLIBAS", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("KOLISON", Type.GetType("System.Int32")).DefaultValue = 0 'KOLINO
                .Columns.Add("KODU", Type.GetType("System.String")).DefaultValue = "" 'KODU
                .Columns.Add("ADI", Type.GetType("System.String")).DefaultValue = "" 'ADI
                .Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0 ' MIKTAR
                .Columns.Add("HERKOLI", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("KACKOLI", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("BRUT", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("NET", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("EN", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("BOY", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("YUKSEKLIK", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("TIP", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("AGIRLIKGIR", Type.GetType("System.Boolean")).DefaultValue = False
                ' TIP plus SATIRNO is unique per line. The same key is rebuilt on every list
                ' loaded from the server.
                .PrimaryKey = New DataColumn() {.Columns("TIP"), .Columns("SATIRNO")}
            End With

            Dim view1 As DataView

            view1 = dsListe.Tables(0).DefaultView
            ' Rows are never deleted through the grid. Deletion goes only through Button_Sil,
            ' which removes the server row first.
            view1.AllowDelete = False
            view1.Sort = "TIP,SATIRNO"

            'Gridin Source unu atıyoruz
            grdListe.DataSource = view1


        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" + ControlChars.CrLf + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")

        End Try
    End Sub

#End Region

#Region "GridKolonHazirla"

    ''' <summary>
    ''' Defines the visible grid columns in this order: SATIRNO, KOLIBAS, KOLISON, KODU, ADI,
    ''' KACKOLI, MIKTAR, HERKOLI. Button_Sec and grdListe_CurrentCellChanged read cells by these
    ''' positions (0 = row number, 1 = first box, 3/4 = code/name, 5 = box count, 6 = quantity, 7 =
    ''' per-box), so reordering or inserting a column changes what they read.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            'Renk ayarları
            Dim pclrGridBackC As Color = pclrAlternate
            DataGridTableStyle1.GridColumnStyles.Clear()

            Dim txtColumn9 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtColumn9
                .Owner = grdListe
                .HeaderText = "No"
                .MappingName = "SATIRNO"
                ' Widths are percentages of the grid width. The visible columns add up to 90
                ' percent.
                .Width = grdListe.Width * 10 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = pclrGridBackC 'Alternatif satır backcolor
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtColumn9)

            Dim txtColumn11 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtColumn11
                .Owner = grdListe
                .HeaderText = "İlk"
                .MappingName = "KOLIBAS"
                .Format = "#,##0"

                .Width = grdListe.Width * 10 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = pclrGridBackC 'Alternatif satır backcolor
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtColumn11)

            Dim txtColumn10 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtColumn10
                .Owner = grdListe
                .HeaderText = "Son"
                .MappingName = "KOLISON"
                .Format = "#,##0"

                .Width = grdListe.Width * 10 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = pclrGridBackC 'Alternatif satır backcolor
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtColumn10)

            Dim txtColumn7 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtColumn7
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "KODU"
                .Width = grdListe.Width * 25 / 100
                .AlternatingBackColor = pclrGridBackC 'Alternatif satır backcolor
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtColumn7)

            Dim txtColumn8 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtColumn8
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "ADI"
                ' Width 0 hides the name, but the column keeps its position 4, which Button_Sec
                ' reads.
                .Width = 0
                .AlternatingBackColor = pclrGridBackC 'Alternatif satır backcolor
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtColumn8)

            Dim txtColumn6 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtColumn6
                .Owner = grdListe
                .HeaderText = "Koli"
                .MappingName = "KACKOLI"
                .Format = "#,##0"
                .Width = grdListe.Width * 15 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = pclrGridBackC 'Alternatif satır backcolor
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtColumn6)

            Dim txtColumn3 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtColumn3
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Format = "#,##0"
                .Width = grdListe.Width * 20 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = pclrGridBackC 'Alternatif satır backcolor
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtColumn3)

            Dim txtColumn100 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtColumn100
                .Owner = grdListe
                .HeaderText = "Koli İçi"
                .MappingName = "HERKOLI"
                ' Also hidden at width 0. Button_Sec still reads its value as column 7 to restore
                ' the per-box count.
                .Width = 0
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = pclrGridBackC 'Alternatif satır backcolor
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(txtColumn100)

            ' The style applies only to a table named CEKI. This is why BarkoddanSiparisGetir
            ' renames every list it loads.
            DataGridTableStyle1.MappingName = "CEKI"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" + ControlChars.CrLf + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

#End Region

#Region "Sipariş Getir"

    ''' <summary>
    ''' Looks up the order by the scanned barcode, then loads its packing list for the current
    ''' cmbTip value. Add, delete and merge call it again to refresh the list from the server.
    ''' </summary>
    Private Sub BarkoddanSiparisGetir()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim strParamName As String = "@BARKOD"
        Dim Param(0) As Object
        Param(0) = txtSipBarkod.Text.Trim

        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", strParamName, Param)
        ' A Nothing result from WebServisIslem means the call failed. The method just restores the
        ' cursor and leaves the form as it was.
        If dsBarkod Is Nothing Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        If dsBarkod.Tables(0).Rows.Count > 0 Then

            With dsBarkod.Tables(0).Rows(0)
                ' Both flags come from the same DURUM value, so at most one of them is true.
                blnSiparisKapandi = .Item("DURUM") = SiparisDurum.Kapandi
                blnSiparisSilindi = .Item("DURUM") = SiparisDurum.Silindi
            End With

            If blnSiparisSilindi Then
                MsgBox("Sipariş silinmiştir. İşlem yapılamaz!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "BİLGİ")
                Temizle()
                Exit Sub
            End If

            ' A closed order only triggers a warning. Loading continues so that the list can still
            ' be viewed and printed.
            If blnSiparisKapandi Then
                MsgBox("Sipariş kapanmış. İşlem yapılamaz!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "BİLGİ")
            End If

            With dsBarkod.Tables(0).Rows(0)
                txtSipNo.Text = .Item("EVRAKNO")
                txtSipSeri.Text = .Item("EVRAKSERI")
                txtSipCariKodu.Text = .Item("ASILMUSKODU")
                txtSipCariAdi.Text = .Item("ASILMUSADI")
            End With

            'Koli içlerini getiriyoruz
            Dim ParamValue(2) As Object
            strParamName = "@EVRAKNOSERI|@EVRAKNOSIRA|@TIP"

            ParamValue(0) = txtSipSeri.Text
            ParamValue(1) = txtSipNo.Text
            ' The type index is sent as @TIP, so the server returns only the lines of that type.
            ParamValue(2) = cmbTip.SelectedIndex

            Dim dsYeniListe As DataSet = WebServisIslem(0, "sp_EB_GR_FaturaPrgSiparistenCekiListesi_Sec", strParamName, ParamValue)
            If dsYeniListe Is Nothing Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
            dsListe = dsYeniListe
            ' For the box type an empty list stops here with a warning. The other types go on and
            ' bind an empty grid, so lines can be added to it.
            If cmbTip.SelectedIndex = 1 AndAlso dsListe.Tables(0).Rows.Count = 0 Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Çeki Listesi bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                btnYazdir.Enabled = False
                btnFark.Enabled = False
                Exit Sub
            End If

            btnYazdir.Enabled = IIf(dsListe.Tables(0).Rows.Count = 0, False, True)
            btnFark.Enabled = IIf(dsListe.Tables(0).Rows.Count = 0, False, True)

            ' The server table gets the name and key that GridKolonHazirla and the Find/Contains
            ' lookups depend on.
            dsListe.Tables(0).TableName = "CEKI"

            dsListe.Tables(0).PrimaryKey = New DataColumn() {dsListe.Tables(0).Columns("TIP"), dsListe.Tables(0).Columns("SATIRNO")}

            Dim ViewSiparis As DataView
            ViewSiparis = dsListe.Tables(0).DefaultView
            ViewSiparis.AllowDelete = False
            ViewSiparis.Sort = "TIP,SATIRNO"

            ' Rebinding to the new view replaces whatever list was shown before.
            grdListe.DataSource = ViewSiparis

            EkranDuzenle()

        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Kayıt bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Call Temizle()
            Me.txtSipBarkod.Text = ""
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Switches the form from order scanning to list editing. Every editing action is disabled when
    ''' the order is closed.
    ''' </summary>
    Private Sub EkranDuzenle()
        TabControl1.SelectedIndex = 1
        If cmbTip.SelectedIndex = 0 Then
            pnlIslemler.Visible = False
        Else
            pnlListeyeEkle.Enabled = IIf(blnSiparisKapandi, False, True)
        End If

        pnlListeyeEkle.Enabled = IIf(blnSiparisKapandi, False, True)
        btnSec.Enabled = True
        pnlSipBarkod.Enabled = False

        ' Merge is allowed for types 0 to 2. Whole-list delete is allowed for every type except 0.
        btnCekiBirlestir.Enabled = ((cmbTip.SelectedIndex = 0) Or (cmbTip.SelectedIndex = 1) Or (cmbTip.SelectedIndex = 2)) And Not blnSiparisKapandi
        btnCekiSil.Enabled = Not (cmbTip.SelectedIndex = 0) And Not blnSiparisKapandi
        btnHazir.Enabled = Not blnSiparisKapandi

        lblDurum1.Text = ""
        lblDurum2.Text = ""
        Call BarkodTemizle()
        Call Button_YeniKoli()
    End Sub

#End Region

#Region "Barkoddan Getir"

    ''' <summary>
    ''' Clears the grid highlight when product scanning starts, so no picked row appears selected
    ''' while a new line is entered.
    ''' </summary>
    Private Sub txtBarkod_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.GotFocus
        If grdListe.CurrentRowIndex > -1 Then grdListe.UnSelect(grdListe.CurrentRowIndex)
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = 13 Then
            Call BarkodOkundu()
        End If
    End Sub

    ''' <summary>
    ''' Accepts only scans of at least 13 characters and keeps the first 13. For example, a
    ''' 15-character read is cut to its first 13 characters, and a 12-character read is discarded.
    ''' </summary>
    Private Sub BarkodOkundu()
        Call BarkodTemizle1()
        If txtBarkod.TextLength < 13 Then
            Call BarkodTemizle()
            Exit Sub
        Else
            ' BarkoddanStokGetir sends this trimmed text.
            txtBarkod.Text = txtBarkod.Text.Substring(0, 13)
        End If

        If BarkoddanStokGetir() = True Then
            pnlMiktar.Visible = True
            pnlMiktar.Enabled = True
            txtMiktar.Focus()
        End If
    End Sub

    Private Sub txtSipBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSipBarkod.KeyDown
        If e.KeyCode = 13 Then
            ' Only an exactly 13-character order barcode triggers the lookup. Any other length is
            ' ignored on Enter.
            If txtSipBarkod.TextLength = 13 Then Call BarkoddanSiparisGetir()
        End If
    End Sub

    ''' <summary>
    ''' Reads the box barcode and copies the box dimensions into the measurement fields. The local
    ''' dsBarkod hides the form field of the same name, so the order lookup result stays untouched.
    ''' </summary>
    Private Sub KoliBarkoduOkundu()
        Dim dsBarkod As DataSet

        Dim ParamValue(0) As Object
        ParamValue(0) = txtKoliBarkod.Text
        dsBarkod = WebServisIslem(0, "sp_EB_KoliSec", "@BARKOD", ParamValue)
        If dsBarkod Is Nothing Then Exit Sub

        If dsBarkod.Tables(0).Rows.Count > 0 Then
            With dsBarkod.Tables(0).Rows(0)
                txtEn.Text = .Item("EN")
                txtBoy.Text = .Item("BOY")
                txtYukseklik.Text = .Item("YUKSEKLIK")
                ' For the box type, a box barcode starting with "8" also carries a stock item. The
                ' stock code and per-box count are filled in, the unit is set to boxes and focus
                ' goes to quantity. Any other box barcode leaves only the dimensions filled and
                ' waits for a product scan.
                If txtKoliBarkod.Text.StartsWith("8") And cmbTip.SelectedIndex = 1 Then
                    lblStokAdi.Text = .Item("FATURAKODU") & "/" & .Item("GRUP")
                    txtKatsayi.Text = .Item("KOLIKATSAYI")
                    txtBrut.Text = 0
                    txtNet.Text = 0
                    pnlMiktar.Visible = True
                    pnlMiktar.Enabled = True
                    btnEkle.Enabled = True
                    btnSil.Enabled = True
                    cmbBirim.SelectedIndex = 1
                    txtMiktar.Focus()
                Else
                    txtBrut.Text = 0
                    txtNet.Text = 0
                    lblStokAdi.Text = ""
                    txtKatsayi.Text = ""
                    txtMiktar.Text = ""
                    cmbBirim.SelectedIndex = 0
                    txtBarkod.Focus()
                End If
            End With
        Else
            ' An unknown box barcode restarts box entry through Button_YeniKoli, which also clears
            ' the scanned text.
            MsgBox(txtKoliBarkod.Text & " barkodlu koli bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Call Button_YeniKoli()
        End If
    End Sub

    ''' <summary>
    ''' Fills the stock code/group label and the per-box count from a product barcode. It returns
    ''' True only when a row was found and copied.
    ''' </summary>
    Private Function BarkoddanStokGetir() As Boolean
        Dim dsStok As DataSet
        Dim Param(0) As Object
        Param(0) = txtBarkod.Text

        dsStok = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", Param)
        If Not dsStok Is Nothing Then

            If dsStok.Tables(0).Rows.Count > 0 Then
                Try
                    With dsStok.Tables(0).Rows(0)
                        ' The label holds "code/group". Other methods split it on "/" and use part
                        ' 0 as the stock code.
                        lblStokAdi.Text = .Item("FATURAKODU") & "/" & .Item("GRUP")
                        txtKatsayi.Text = .Item("KOLIKATSAYI")
                        ' Box-type lists count in boxes (unit 1). Every other type counts in
                        ' pieces (unit 0).
                        If cmbTip.SelectedIndex = 1 Then 'koli
                            cmbBirim.SelectedIndex = 1
                        Else
                            cmbBirim.SelectedIndex = 0
                        End If
                        txtBrut.Text = 0
                        txtNet.Text = 0
                    End With
                    Return True
                Catch ex As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" + ControlChars.CrLf + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")
                End Try
            Else
                MsgBox(txtBarkod.Text & " barkodlu stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
        ' Reached on a failed call, a missing stock or an exception. The barcode and editor fields
        ' are cleared before returning False.
        Call BarkodTemizle()

        Return False
    End Function

#End Region

#Region "Listeye Ekle"

    ''' <summary>
    ''' Validates the editor, sends one line to sp_EB_CekiListesiEkle and then updates the list.
    ''' When txtSatir holds an existing SATIRNO the same call updates that line, otherwise a new row
    ''' is created.
    ''' </summary>
    Private Sub ListeyeEkle()
        dr = Nothing

        Try
            If txtKoliNo.Text = "" Then
                MsgBox("Koli No giriniz!", MsgBoxStyle.Exclamation, "UYARI")
                Exit Sub
            End If

            If txtMiktar.Text = "" Or txtMiktar.Text = "0" Then
                MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                Exit Sub
            End If

            If cmbBirim.SelectedIndex = 1 And (txtKatsayi.Text = "" Or txtKatsayi.Text = "0") Then
                MsgBox("Koli içi miktarı giriniz!", MsgBoxStyle.Exclamation, "UYARI")
                Exit Sub
            End If

            ' An empty part before "/" means no stock code was resolved, so nothing is sent.
            If lblStokAdi.Text.Split("/").GetValue(0) = "" Then
                MsgBox("Kod tanımlı değil! Lütfen tanımlatınız!", MsgBoxStyle.Exclamation, "UYARI")
                Exit Sub
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim dNetToplam As Double = 0
            Dim dBrutToplam As Double = 0

            Dim dEnToplam As Double = 0
            Dim dBoyToplam As Double = 0
            Dim dYukseklikToplam As Double = 0

            Dim intKoliIciBasla As Integer
            Dim intKoliIciBitir As Integer

            ' Counts the other rows that start at this box number. The filter skips the row being
            ' edited, so an update is not compared with itself. For example, box 5 while editing
            ' row 12 gives "KOLIBAS=5 AND SATIRNO<>12".
            intKoliIciBasla = DegerGetirInt(dsListe.Tables(0).Compute("COUNT(KOLIBAS)", "KOLIBAS=" & txtKoliNo.Text & " AND SATIRNO<>" & IIf(txtSatir.Text = "", 0, txtSatir.Text)))
            ' The largest box count among those other rows. A nonzero value means another line
            ' already owns this box, so this line must not count boxes again.
            intKoliIciBitir = DegerGetirInt(dsListe.Tables(0).Compute("MAX(KACKOLI)", "KOLIBAS=" & txtKoliNo.Text & " AND SATIRNO<>" & IIf(txtSatir.Text = "", 0, txtSatir.Text)))

            Dim binBrut As Integer = 0

            ' binBrut is the number of boxes the entered weight is multiplied by. In box units it
            ' is the entered quantity unless another line on the box already counts boxes. In
            ' piece units it is 1 under the same rule. In both cases it is 0 when another line
            ' already counts boxes.
            If cmbBirim.SelectedIndex = 1 Then
                If intKoliIciBasla = 0 Then
                    binBrut = txtMiktar.Text
                Else
                    If intKoliIciBitir = 0 Then
                        binBrut = CInt(txtMiktar.Text)
                    Else
                        binBrut = 0
                    End If
                End If
            Else
                If intKoliIciBasla = 0 Then
                    binBrut = 1
                Else
                    If intKoliIciBitir = 0 Then
                        binBrut = 1
                    Else
                        binBrut = 0
                    End If
                End If

            End If

            Try


                ' A 0 multiplier is treated as 1. For example, a gross of 2.5 for 3 boxes gives
                ' 7.5, and a line sharing a counted box keeps 2.5.
                dBrutToplam = Convert.ToDouble(txtBrut.Text) * IIf(binBrut = 0, 1, binBrut)
                dNetToplam = Convert.ToDouble(txtNet.Text) * IIf(binBrut = 0, 1, binBrut)
                ' For type 3 with no net entered, the net is set to 90 percent of the gross,
                ' rounded to 2 places. For example, 7.5 gives 6.75.
                If cmbTip.SelectedIndex = 3 And dNetToplam = 0 Then
                    dNetToplam = Math.Round(dBrutToplam * 0.9, 2)
                End If
                dEnToplam = Convert.ToDouble(txtEn.Text)
                dBoyToplam = Convert.ToDouble(txtBoy.Text)
                dYukseklikToplam = Convert.ToDouble(txtYukseklik.Text)
            Catch ex As Exception
                ' Any empty or non-numeric weight or dimension field stops the add here with the
                ' conversion message.
                MsgBox(ex.Message)
                Exit Sub
            End Try

            Dim ParamValue(1) As Object
            ParamValue(0) = cmbTip.SelectedIndex
            ParamValue(1) = IIf(txtSatir.Text = "", 0, txtSatir.Text)
            ' Checks whether the edited SATIRNO already exists locally, before the server call, so
            ' that afterwards the row is updated in place instead of added again.
            Dim drExist As Boolean = dsListe.Tables(0).Rows.Contains(ParamValue)

            Dim strParamName As String
            strParamName = ""

            ' Names are joined with "|" and match the Param slots by position. The order of the
            ' two must stay in step.
            Dim Param(17) As Object

            strParamName = strParamName & "@EVRAKSERI"
            Param(0) = txtSipSeri.Text

            strParamName = strParamName & "|@EVRAKNO"
            Param(1) = CInt(txtSipNo.Text)

            strParamName = strParamName & "|@SATIRNO"
            Param(2) = CInt(txtSatir.Text)

            strParamName = strParamName & "|@KOLIBAS"
            Param(3) = CInt(txtKoliNo.Text)

            strParamName = strParamName & "|@KOLISON"
            ' The last box of a range. For example, box 5 with 3 boxes ends at 7, while piece
            ' units stay on a single box.
            Param(4) = IIf(cmbBirim.SelectedIndex = 1, CInt(txtKoliNo.Text) + CInt(txtMiktar.Text) - 1, CInt(txtKoliNo.Text))

            strParamName = strParamName & "|@STOKKODU"
            Param(5) = lblStokAdi.Text.Split("/").GetValue(0)

            strParamName = strParamName & "|@MIKTAR"
            ' In box units the quantity is boxes times the per-box count. For example, 3 boxes of
            ' 12 give 36 pieces.
            Param(6) = IIf(cmbBirim.SelectedIndex = 1, CInt(txtMiktar.Text) * CInt(txtKatsayi.Text), CInt(txtMiktar.Text))

            strParamName = strParamName & "|@HERKOLI"
            Param(7) = IIf(cmbBirim.SelectedIndex = 1, CInt(txtKatsayi.Text), CInt(txtMiktar.Text))

            strParamName = strParamName & "|@KACKOLI"
            ' Only the first line placed on a box records a box count. Later lines on the same box
            ' store 0, so the list does not count that box twice.
            Param(8) = IIf(cmbBirim.SelectedIndex = 1, IIf(intKoliIciBitir = 0, CInt(txtMiktar.Text), 0), IIf(intKoliIciBitir = 0, 1, 0))

            strParamName = strParamName & "|@BRUT"
            ' Weights are stored only when net/gross entry is ticked, otherwise they are sent as
            ' 0.
            Param(9) = IIf(chkNetBrutGir.Checked, dBrutToplam, 0.0)

            strParamName = strParamName & "|@NET"
            Param(10) = IIf(chkNetBrutGir.Checked, dNetToplam, 0.0)


            strParamName = strParamName & "|@EN"
            Param(11) = dEnToplam

            strParamName = strParamName & "|@BOY"
            Param(12) = dBoyToplam

            strParamName = strParamName & "|@YUKSEKLIK"
            Param(13) = dYukseklikToplam

            strParamName = strParamName & "|@KOLIKODU"
            Param(14) = txtKoliBarkod.Text

            strParamName = strParamName & "|@USERNO"
            Param(15) = pintUserNo

            strParamName = strParamName & "|@TIP"
            Param(16) = cmbTip.SelectedIndex

            strParamName = strParamName & "|@AGIRLIKGIR"
            Param(17) = chkNetBrutGir.Checked

            Dim dsKayit As DataSet
            Dim drKayit As DataRow
            dsKayit = WebServisIslem(1, "sp_EB_CekiListesiEkle", strParamName, Param)
            If Not dsKayit Is Nothing Then
                drKayit = dsKayit.Tables(0).Rows(0)
                ' The first cell of the reply is -1 on failure. Otherwise it is the SATIRNO the
                ' server assigned, which is used for a new local row.
                If drKayit(0) <> -1 Then

                    ' The box type reloads the whole list from the server. The other types patch
                    ' the local table with the same values that were sent.
                    If cmbTip.SelectedIndex = 1 Then
                        Call BarkoddanSiparisGetir()
                    Else
                        If drExist Then
                            dr = dsListe.Tables(0).Rows.Find(ParamValue)
                        Else
                            dr = dsListe.Tables(0).NewRow
                            dr.Item("SATIRNO") = drKayit(0)
                        End If
                        dr.Item("KOLIBAS") = CInt(txtKoliNo.Text)
                        dr.Item("KOLISON") = IIf(cmbBirim.SelectedIndex = 1, CInt(txtKoliNo.Text) + CInt(txtMiktar.Text) - 1, CInt(txtKoliNo.Text))
                        dr.Item("KODU") = lblStokAdi.Text.Split("/").GetValue(0)
                        ' Takes the part after "/", so the label must contain the separator.
                        ' Labels built in this form always do.
                        dr.Item("ADI") = lblStokAdi.Text.Split("/").GetValue(1)
                        dr.Item("KACKOLI") = IIf(cmbBirim.SelectedIndex = 1, IIf(intKoliIciBitir = 0, CInt(txtMiktar.Text), 0), IIf(intKoliIciBitir = 0, 1, 0))
                        dr.Item("MIKTAR") = IIf(cmbBirim.SelectedIndex = 1, CInt(txtMiktar.Text) * CInt(txtKatsayi.Text), CInt(txtMiktar.Text))
                        dr.Item("HERKOLI") = IIf(cmbBirim.SelectedIndex = 1, CInt(txtKatsayi.Text), CInt(txtMiktar.Text))
                        dr.Item("EN") = dEnToplam
                        dr.Item("BOY") = dBoyToplam
                        dr.Item("YUKSEKLIK") = dYukseklikToplam
                        dr.Item("NET") = IIf(chkNetBrutGir.Checked, dNetToplam, 0.0)
                        dr.Item("BRUT") = IIf(chkNetBrutGir.Checked, dBrutToplam, 0.0)
                        dr.Item("TIP") = cmbTip.SelectedIndex
                        dr.Item("AGIRLIKGIR") = chkNetBrutGir.Checked
                        If Not drExist Then
                            dsListe.Tables(0).Rows.Add(dr)
                            btnYazdir.Enabled = IIf(dsListe.Tables(0).Rows.Count = 0, False, True)
                            btnFark.Enabled = IIf(dsListe.Tables(0).Rows.Count = 0, False, True)
                        End If

                        ' Package and stand/tester lines stay on the current box for the next
                        ' scan. Other types move on to a new box number.
                        If cmbTip.SelectedIndex = 2 Or cmbTip.SelectedIndex = 3 Then
                            txtSatir.Text = "0"
                            Call BarkodTemizle()
                        Else
                            Call Button_YeniKoli()
                        End If
                    End If
                Else
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    MsgBox("Hata! Blok:ListeyeEkle" + ControlChars.CrLf + "Mesaj: İşlem iptal edildi.", MsgBoxStyle.Critical, "HATA")
                    Call BarkodTemizle()
                    Call Button_YeniKoli()
                End If
            End If

        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" + ControlChars.CrLf + "Stok:" & lblStokAdi.Text.Split("/").GetValue(0) & ControlChars.CrLf & ex.Message, MsgBoxStyle.Critical, "HATA")
            Call BarkodTemizle()
            Call Button_YeniKoli()
        End Try
    End Sub

#End Region

#Region "Ekle"

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Call Button_Ekle()
    End Sub

    Private Sub Button_Ekle()
        Call ListeyeEkle()
    End Sub

#End Region

#Region "Sil"

    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Call Button_Sil()
    End Sub

    ''' <summary>
    ''' Deletes the line picked from the grid on the server first, then locally, then reloads. The
    ''' Enabled check covers the path through txtMiktar's Enter-free route and any direct call.
    ''' </summary>
    Private Sub Button_Sil()
        If Not btnSil.Enabled Then
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        dr = Nothing

        Try
            Dim ParamValue(1) As Object
            ParamValue(0) = cmbTip.SelectedIndex
            ParamValue(1) = txtSatir.Text
            Dim drExist As Boolean = dsListe.Tables(0).Rows.Contains(ParamValue)
            ' A nonempty row number that is missing from the local table is refused before
            ' anything is sent.
            If Not drExist And txtSatir.Text <> "" Then
                MsgBox("Satır bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                Exit Sub
            End If

            If MsgBox(txtKoliNo.Text & " koli nolu " & lblStokAdi.Text.Split("/").GetValue(0) & " kodlu satırı silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "SİL") = MsgBoxResult.Yes Then
                Dim dsKayit As DataSet
                Dim strParamName As String
                strParamName = ""

                Dim Param(3) As Object

                strParamName = strParamName & "@EVRAKSERI"
                Param(0) = txtSipSeri.Text

                strParamName = strParamName & "|@EVRAKNO"
                Param(1) = txtSipNo.Text

                strParamName = strParamName & "|@SATIRNO"
                Param(2) = txtSatir.Text

                strParamName = strParamName & "|@TIP"
                Param(3) = cmbTip.SelectedIndex

                dsKayit = WebServisIslem(1, "sp_EB_CekiListesiSil", strParamName, Param)
                If Not dsKayit Is Nothing Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    ' A negative first cell means the server rejected the delete, and the local
                    ' row is left as it was.
                    If dsKayit.Tables(0).Rows(0)(0) < 0 Then
                        MsgBox("Hata! İşlem iptal edildi." + ControlChars.CrLf + "Blok:Sil", MsgBoxStyle.Critical, "HATA")
                        Exit Sub
                    Else

                        ' Delete only marks the row. The reload that follows replaces the whole
                        ' table anyway.
                        dsListe.Tables(0).Rows.Find(ParamValue).Delete()
                        btnYazdir.Enabled = IIf(dsListe.Tables(0).Rows.Count = 0, False, True)
                        btnFark.Enabled = IIf(dsListe.Tables(0).Rows.Count = 0, False, True)
                        MsgBox(txtKoliNo.Text & "nolu " & lblStokAdi.Text.Split("/").GetValue(0) & " silindi!", MsgBoxStyle.Information, "UYARI")


                        Call BarkoddanSiparisGetir()
                    End If

                End If

            End If
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox(ex.Message)
            Exit Sub
        End Try

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

#End Region

#Region "txtMiktar Fonksiyonları"


    ''' <summary>
    ''' Selects all of the quantity, so the next keystroke replaces it.
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        txtMiktar.Select(0, txtMiktar.TextLength)
    End Sub

    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case 13
                Call Button_Ekle()
            ' Key code 27 is Escape. It toggles inputPanel1, and leaving the field turns it off
            ' again.
            Case 27
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub


    ''' <summary>
    ''' One decimal-input filter is shared by the quantity, weight and dimension boxes.
    ''' RestrictTxtDecimal decides which keys are swallowed.
    ''' </summary>
    Private Sub txtMiktar_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress, txtBrut.KeyPress, txtNet.KeyPress, txtYukseklik.KeyPress, txtBoy.KeyPress, txtEn.KeyPress
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Normalises typed quantities, using a comma as the decimal separator. Add and Delete are
    ''' enabled only while the text parses to a number above zero.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            'sıfır ya da . girdiş
            If .TextLength = 0 Or .Text = "," Then
                ' An empty field or a lone comma becomes 1, with the digit selected so that the
                ' next key overwrites it.
                .Text = "1"
                .Select(0, 1)
            End If
            'ilk karakter 0 ise 0'ı sil
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And _
                    .Text.StartsWith("0") Then
                ' Drops a leading zero from a two-digit whole number. For example, "05" becomes
                ' "5".
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            'tekrar . girilirse önceki . u sil
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                ' A second comma is removed by cutting the last character, which is the one just
                ' typed when typing at the end.
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            Dim dSipMiktar As Double = 0
            btnEkle.Enabled = False
            btnSil.Enabled = False
            ' A parse failure leaves both buttons disabled.
            Try
                dSipMiktar = Convert.ToDouble(.Text)
                If dSipMiktar > 0 Then
                    btnEkle.Enabled = True
                    btnSil.Enabled = True
                End If
            Catch ex As Exception
            End Try

        End With
    End Sub

#End Region

#Region "txtBarkod Fonksiyonları"

    Private Sub btnBarkodSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        Call BarkodTemizle()
    End Sub

#End Region

#Region "grdListe Fonksiyonları"

    ''' <summary>
    ''' Shows the code and name of the row the user moves to and prepares a fresh box for entry. For
    ''' type 0, the combined view, nothing is loaded.
    ''' </summary>
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Mono raises this also when the first row is added and the current cell stays where it was.
        If grdListe.CurrentCell.Equals(dgcSeciliHucre) Then Exit Sub
        dgcSeciliHucre = grdListe.CurrentCell
        If cmbTip.SelectedIndex = 0 Then Exit Sub

        Call Button_YeniKoli()

        grdListe.Select(grdListe.CurrentCell.RowNumber)

        Dim drExist As DataRow

        Dim ParamValue(1) As Object
        ParamValue(0) = cmbTip.SelectedIndex
        ' Grid column 0 is SATIRNO. Together with the type it forms the table key.
        ParamValue(1) = grdListe.Item(grdListe.CurrentCell.RowNumber, 0)
        drExist = dsListe.Tables(0).Rows.Find(ParamValue)

        If Not drExist Is Nothing Then
            lblStokAdi.Text = drExist.Item("KODU") & "/" & drExist.Item("ADI")
        Else
            lblStokAdi.Text = ""
        End If
    End Sub

#End Region

#Region "TabPages"

    ''' <summary>
    ''' Puts focus in the field that starts the work on the chosen tab.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                txtSipBarkod.Focus()
            Case 2
                txtKoliNo.Focus()
            Case Else
        End Select
    End Sub

#End Region

#Region "Yazdır"

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Call Button_Yazdir()

    End Sub

    ''' <summary>
    ''' Prints the list of the current order and type through the rpt_CekiListesi report on the
    ''' current printer.
    ''' </summary>
    Private Sub Button_Yazdir()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' KullaniciParametreAl runs before the report so that pstrFirma, pstrUserName and the
        ' printer are refreshed.
        Call KullaniciParametreAl()

        Try
            Dim strFormulFisAdi As String = ""
            Dim Param(5) As Object

            strFormulFisAdi = strFormulFisAdi & "@EVRAKNOSERI"
            Param(0) = txtSipSeri.Text

            strFormulFisAdi = strFormulFisAdi & "|@EVRAKNOSIRA"
            Param(1) = CInt(txtSipNo.Text)

            strFormulFisAdi = strFormulFisAdi & "|@TIP"
            Param(2) = cmbTip.SelectedIndex

            strFormulFisAdi = strFormulFisAdi & "|FIRMAADI"
            Param(3) = pstrFirma

            strFormulFisAdi = strFormulFisAdi & "|KULLANICI"
            Param(4) = pstrUserName

            strFormulFisAdi = strFormulFisAdi & "|MUSTERI"
            Param(5) = txtSipCariKodu.Text


            ' When RaporCrystal_2 returns False the method only restores the cursor and shows no
            ' message.
            If Not RaporCrystal_2("rpt_CekiListesi.rpt", strFormulFisAdi, pstrParamCurrentPrinter, 1, Param) Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "BİLGİ")

        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " + ControlChars.CrLf + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Applies the window state held in intWindowsState after the designer has built the controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.WindowState = intWindowsState
    End Sub


    ''' <summary>
    ''' Box number, row number and per-box count accept only what RestrictTxtNumeric allows.
    ''' </summary>
    Private Sub txtKoliNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKoliNo.KeyPress, txtSatir.KeyPress, txtKatsayi.KeyPress
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Call Button_Sec()
    End Sub

    ''' <summary>
    ''' Copies the selected grid row into the editor, so that Add updates it and Delete removes it.
    ''' The cell reads depend on the column order set in GridKolonHazirla.
    ''' </summary>
    Private Sub Button_Sec()

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim drExist As DataRow
            Dim intSatirNo As Integer

            'textboxlar temizle
            Call BarkodTemizle()
            Call KoliBarkodTemizle()
            intSatirNo = grdListe.CurrentRowIndex
            txtBarkod.Text = ""
            txtKoliBarkod.Text = ""

            'grid seçili satırdaki kayıtları getir
            lblStokAdi.Text = grdListe.Item(intSatirNo, 3) & "/" & grdListe.Item(intSatirNo, 4)
            ' Setting txtSatir to the row's SATIRNO makes ListeyeEkle update this line instead of
            ' adding one.
            txtSatir.Text = grdListe.Item(intSatirNo, 0)
            txtKoliNo.Text = grdListe.Item(intSatirNo, 1)

            ' A zero box count (column 5) marks a line that shares a box counted elsewhere. It is
            ' reopened in pieces with its quantity from column 6. Otherwise the box count and
            ' per-box count (column 7) restore box units.
            If grdListe.Item(intSatirNo, 5) = 0 Then
                txtMiktar.Text = grdListe.Item(intSatirNo, 6)
                txtKatsayi.Text = grdListe.Item(intSatirNo, 6)
                cmbBirim.SelectedIndex = 0
            Else
                txtMiktar.Text = grdListe.Item(intSatirNo, 5)
                txtKatsayi.Text = grdListe.Item(intSatirNo, 7)
                cmbBirim.SelectedIndex = 1
            End If

            grdListe.Select(grdListe.CurrentCell.RowNumber)

            Dim ParamValue(1) As Object

            ParamValue(0) = cmbTip.SelectedIndex
            ParamValue(1) = grdListe.Item(grdListe.CurrentCell.RowNumber, 0)
            drExist = dsListe.Tables(0).Rows.Find(ParamValue)

            If Not drExist Is Nothing Then

                If chkNetBrutGir.Checked Then

                    ' This reverses the multiplication in ListeyeEkle. For example, a stored gross
                    ' of 7.5 over 3 boxes shows as 2.5, and a zero box count divides by 1.
                    txtBrut.Text = drExist.Item("BRUT") / IIf(grdListe.Item(intSatirNo, 5) = 0, 1, grdListe.Item(intSatirNo, 5))
                    txtNet.Text = drExist.Item("NET") / IIf(grdListe.Item(intSatirNo, 5) = 0, 1, grdListe.Item(intSatirNo, 5))


                Else
                    txtBrut.Text = 0
                    txtNet.Text = 0

                End If

                txtEn.Text = drExist.Item("EN")
                txtBoy.Text = drExist.Item("BOY")
                txtYukseklik.Text = drExist.Item("YUKSEKLIK")

            End If

            pnlMiktar.Visible = True
            pnlMiktar.Enabled = True
            btnEkle.Enabled = True
            btnSil.Enabled = True
            txtMiktar.Focus()

        Catch ex As Exception
            ' Any failure, such as an empty grid, just clears the barcode editor.
            Call BarkodTemizle()
        End Try
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub btnFark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFark.Click
        Call Button_Fark()
    End Sub

    ''' <summary>
    ''' Asks the server for the differences of the list and prints them with rpt_CekiListesiFark.
    ''' The local dsListe here hides the form field, so the shown list is not replaced.
    ''' </summary>
    Private Sub Button_Fark()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Call KullaniciParametreAl()

        Dim dsListe As DataSet
        Dim ParamValue(3) As Object
        ParamValue(0) = txtSipSeri.Text
        ParamValue(1) = CInt(txtSipNo.Text)
        ParamValue(2) = txtSipCariKodu.Text
        ParamValue(3) = cmbTip.SelectedIndex

        dsListe = WebServisIslem(0, "sp_EB_GR_CekiListesiBaglamaFark", "@EVRAKSERI|@EVRAKNO|@MUSTERI|@TIP", ParamValue)

        ' Only an empty result stops with "no difference". A Nothing result goes on to the print
        ' step.
        If Not dsListe Is Nothing AndAlso dsListe.Tables(0).Rows.Count = 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Fark yok!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "BİLGİ")
            Exit Sub
        End If

        Try
            Dim strFormulFisAdi As String = ""
            Dim Param(5) As Object

            strFormulFisAdi = strFormulFisAdi & "@EVRAKSERI"
            Param(0) = txtSipSeri.Text

            strFormulFisAdi = strFormulFisAdi & "|@EVRAKNO"
            Param(1) = CInt(txtSipNo.Text)

            strFormulFisAdi = strFormulFisAdi & "|@MUSTERI"
            Param(2) = txtSipCariKodu.Text

            strFormulFisAdi = strFormulFisAdi & "|@TIP"
            Param(3) = cmbTip.SelectedIndex

            strFormulFisAdi = strFormulFisAdi & "|FIRMAADI"
            Param(4) = pstrFirma


            strFormulFisAdi = strFormulFisAdi & "|KULLANICI"
            Param(5) = pstrUserName

            If Not RaporCrystal_2("rpt_CekiListesiFark.rpt", strFormulFisAdi, pstrParamCurrentPrinter, 1, Param) Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "BİLGİ")

        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " + ControlChars.CrLf + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' The net and gross fields appear only while net/gross entry is ticked. ListeyeEkle stores
    ''' weights only in that case.
    ''' </summary>
    Private Sub chkNetBrutGir_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNetBrutGir.CheckStateChanged
        lblNet.Visible = chkNetBrutGir.Checked
        txtNet.Visible = chkNetBrutGir.Checked
        lblBrut.Visible = chkNetBrutGir.Checked
        txtBrut.Visible = chkNetBrutGir.Checked
    End Sub

    ''' <summary>
    ''' Type 0 is a view-only combined list, so every panel and button for entering or picking lines
    ''' is hidden.
    ''' </summary>
    Private Sub cmbTip_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTip.SelectedIndexChanged
        pnlIslemler.Visible = IIf(cmbTip.SelectedIndex = 0, False, True)
        pnlOlcu.Visible = IIf(cmbTip.SelectedIndex = 0, False, True)
        pnlMiktar.Visible = IIf(cmbTip.SelectedIndex = 0, False, True)
        pnlKoliNo.Visible = IIf(cmbTip.SelectedIndex = 0, False, True)
        pnlBarkod.Visible = IIf(cmbTip.SelectedIndex = 0, False, True)
        btnSec.Visible = IIf(cmbTip.SelectedIndex = 0, False, True)
    End Sub

    Private Sub btnCekiBirlestir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCekiBirlestir.Click
        Call Button_Birlestir()
    End Sub

    ''' <summary>
    ''' Merges the order's lists on the server. Type 0 calls sp_EB_GR_CekiListesiDuzenle_1 and every
    ''' other type calls _2.
    ''' </summary>
    Private Sub Button_Birlestir()
        Dim blnOnay As Boolean = False
        If cmbTip.SelectedIndex = 0 Then
            blnOnay = MsgBox("Siparişe ait tüm çeki listelerini birleştirmek istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Birleştir") = MsgBoxResult.Yes
        Else
            blnOnay = MsgBox("Paket ve Koli listelerini birleştirmek istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Birleştir") = MsgBoxResult.Yes
        End If

        If blnOnay Then

            Dim dsListe1 As DataSet

            Try
                Dim strParamName As String
                strParamName = ""

                Dim Param(1) As Object

                strParamName = strParamName & "@EVRAKSERI"
                Param(0) = txtSipSeri.Text

                strParamName = strParamName & "|@EVRAKNO"
                Param(1) = txtSipNo.Text

                If cmbTip.SelectedIndex = 0 Then
                    dsListe1 = WebServisIslem(1, "sp_EB_GR_CekiListesiDuzenle_1", strParamName, Param)
                Else
                    dsListe1 = WebServisIslem(1, "sp_EB_GR_CekiListesiDuzenle_2", strParamName, Param)
                End If

                If Not dsListe1 Is Nothing Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    ' The reply code 0 means success, -1 means the merge failed and -2 means no
                    ' list has been saved yet.
                    Select Case dsListe1.Tables(0).Rows(0)(0)
                        Case 0
                            MsgBox("Düzenleme yapıldı!", MsgBoxStyle.Information)
                            ' The barcode and type are saved because Button_Yeni sets the type
                            ' back to 1 and clears the barcode. They are restored before the list
                            ' is reloaded.
                            Dim strSipBarkod As String = txtSipBarkod.Text
                            Dim intTip As Integer = cmbTip.SelectedIndex
                            Call Button_Yeni()
                            cmbTip.SelectedIndex = intTip
                            txtSipBarkod.Text = strSipBarkod
                            BarkoddanSiparisGetir()
                        Case -1
                            MsgBox("Düzenleme yapılamadı!", MsgBoxStyle.Critical)
                        Case -2
                            MsgBox("Henüz çeki listesi kaydedilmemiş!", MsgBoxStyle.Critical)
                    End Select
                    Exit Sub
                End If
            Catch ex As Exception
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox(ex.Message)
                Exit Sub
            End Try

        End If

    End Sub

    Private Sub btnCekiSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCekiSil.Click
        Call Button_CekiSil()
    End Sub

    ''' <summary>
    ''' Deletes every line of the current type for this order. SATIRNO -1 is sent to
    ''' sp_EB_CekiListesiSil to select the whole list.
    ''' </summary>
    Private Sub Button_CekiSil()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        dr = Nothing
        Try
            Dim ParamValue(1) As Object
            ParamValue(0) = cmbTip.SelectedIndex
            ParamValue(1) = txtSatir.Text


            If MsgBox("Tüm listeyi silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "SİL") = MsgBoxResult.Yes Then
                Dim dsKayit As DataSet
                Dim strParamName As String
                strParamName = ""

                Dim Param(3) As Object

                strParamName = strParamName & "@EVRAKSERI"
                Param(0) = txtSipSeri.Text

                strParamName = strParamName & "|@EVRAKNO"
                Param(1) = txtSipNo.Text

                strParamName = strParamName & "|@SATIRNO"
                Param(2) = -1

                strParamName = strParamName & "|@TIP"
                Param(3) = cmbTip.SelectedIndex

                dsKayit = WebServisIslem(1, "sp_EB_CekiListesiSil", strParamName, Param)
                If Not dsKayit Is Nothing Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    If dsKayit.Tables(0).Rows(0)(0) < 0 Then
                        MsgBox("Hata! İşlem iptal edildi." + ControlChars.CrLf + "Blok:Sil", MsgBoxStyle.Critical, "HATA")
                        Exit Sub
                    Else
                        MsgBox("Tüm liste silindi!", MsgBoxStyle.Information, "UYARI")

                        ' After a successful delete the form returns to the order-scan state.
                        Call Button_Yeni()
                    End If
                End If
            End If
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox(ex.Message)
            Exit Sub
        End Try
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub btnHazir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHazir.Click
        Call Button_CekiHazir()
    End Sub

    ''' <summary>
    ''' Sends a mail to pstrGnParFaturaMail saying the list is ready. The subject carries the order
    ''' series and number, the customer code and the type name.
    ''' </summary>
    Private Sub Button_CekiHazir()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strMail As String = String.Format("<BR>NOT:Otomatik maildir.Lütfen cevap yazmayınız.", _
                                              txtSipSeri.Text.Trim, _
                                              txtSipNo.Text.Trim)

        If strMail <> "" Then

            Dim cTip As String = ""
            ' Maps the type index to its display name. An index outside 0 to 4 leaves the name
            ' empty.
            Select Case cmbTip.SelectedIndex
                Case 0 : cTip = "Tümü"
                Case 1 : cTip = "Koli"
                Case 2 : cTip = "Paket"
                Case 3 : cTip = "Stand/Tester"
                Case 4 : cTip = "Roxanne"
            End Select

            ' MailGonder_2 returns whether sending worked. Only the message shown depends on it.
            If MailGonder_2(pstrGnParMailFromInfo, pstrGnParFaturaMail, String.Format("Çeki Listesi Hazır. {0}-{1} {2} / {3}", txtSipSeri.Text.Trim, txtSipNo.Text.Trim, txtSipCariKodu.Text.Trim, cTip), _
                          strMail, Nothing) Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                MsgBox("Mail gönderildi!", MsgBoxStyle.Information, "MAİL")
            Else
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Mail gönderilemedi!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Mail oluşturulamadı!", MsgBoxStyle.Exclamation, "UYARI")
        End If
    End Sub

End Class
End Namespace
