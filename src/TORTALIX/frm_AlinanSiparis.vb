' A handheld order-entry form that builds a received order line by line from scanned barcodes and
' keeps every change in step with a web service. The header tab takes series, number, account,
' currency, warehouse, date and note. The list tab accepts 13-character barcodes:
' BarkoddanStokGetir looks up the stock, and ListedeVarYok either finds the grid row for that
' barcode or prepares a new one in the shared field dr. ListeyeEkle and Button_Cikar work out the
' line's new total and hand it to Sakla, which posts header and line to the service; SaklaSonuc
' then updates the local table, document number and total. Scanning, row deletion and document
' deletion first call TeslimatKontrol, and a linked delivery locks the form, while EvrakGetir
' reloads an existing order that can then be printed, mailed or deleted.
#Region "Option-Import-Event desteði"
Option Explicit On
Option Strict Off
#End Region

#Region "Namespace"
Namespace TORTALIX
#End Region

#Region "Sýnýf frm_AlinanSiparis"
''' <summary>
''' Alýnan sipariþ giriþ formu
''' </summary>
''' <remarks></remarks>
Public Class frm_AlinanSiparis
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Builds the designer controls and then applies the shared intWindowsState, which the Load
    ''' handler also reads to decide where the total label goes.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.WindowState = intWindowsState

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region "Genel Deðiþken Tanýmlamalarý"
    ''' <summary>
    ''' Holds the one "SIPARIS" table shown in the grid. DatasetTabloHazirla creates it empty and
    ''' EvrakGetir replaces it with the service result, so the code always reaches the table through
    ''' Tables(0) and keeps no separate reference to it.
    ''' </summary>
    Dim dsListe As DataSet                                                          'Sipariþ bilgilerini tutan dataset
    Private strCariKodu As String = "120.MM.000"                                    'Alýcý kodu
    ''' <summary>
    ''' Passed to CariAdiGetir in Temizle; no other code in this form reads it.
    ''' </summary>
    Private intCariOpNo As Integer = 0                                              'Cari no
    ''' <summary>
    ''' Line number returned by the service in SaklaSonuc and written into SATIR NO of a newly added
    ''' row; Temizle sets it back to -1.
    ''' </summary>
    Private intSatirNo As Integer = -1                                              'Evrak satýr no
    ''' <summary>
    ''' Server sequence number of the open document. Zero means no document exists yet, so Sakla
    ''' sends 0 for the first line and SaklaSonuc stores the number the service returns. It returns
    ''' to 0 whenever the table becomes empty.
    ''' </summary>
    Private intEvrakSiraNo As Integer = 0                                           'Evrak sýra no
    Private intBirimPntr As Integer = 0
    Private strStokKodu As String = ""                                              'Stok kodu
    ''' <summary>
    ''' Set only after a successful lookup, from the trimmed barcode text; SaklaSonuc writes it as
    ''' the BARKOD key of a new row.
    ''' </summary>
    Private strBarkod As String = ""                                                'Stok barkodu
    Private strStokAdi As String = ""                                               'Stok açýklamasý
    ''' <summary>
    ''' Mirrors chkMiktar. When True, a scan is stored at once with the quantity already in
    ''' txtMiktar, and the quantity and action panels stay hidden.
    ''' </summary>
    Private blnMiktarOtomatik As Boolean = False                                    'Miktar otomatik eklensin
    ''' <summary>
    ''' True only after the latest TeslimatKontrol call found no delivery linked to the order.
    ''' SaklaSonuc locks the form when it is False, and the grid's select button is enabled from it.
    ''' </summary>
    Private blnTeslimatKontrol As Boolean = False                                   'Sipariþe baðlý hareket var mý
    ''' <summary>
    ''' The row the current scan works on: either the existing grid row found by barcode or a
    ''' detached NewRow for a new barcode. ListedeVarYok sets it; ListeyeEkle, Button_Cikar and
    ''' Button_SatirSil read SATIR NO and MIKTAR from it; SaklaSonuc writes into it or adds it;
    ''' BarkodTemizle clears it. A scan must therefore pass through ListedeVarYok before any of
    ''' those run.
    ''' </summary>
    Private dr As DataRow
#End Region

#Region "Form Load frm_AlinanSiparis"
    ''' <summary>
    ''' KeyDown frm_AlinanSiparis
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frm_AlinanSiparis_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Key code 114 is Keys.F3; no other key is handled at form level.
        Select Case e.KeyCode
            Case 114 'F3-Çýkýþ
                Call Button_Cikis()
        End Select
    End Sub

    ''' <summary>
    ''' Load frm_AlinanSiparis
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frm_Siparis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The value 2 is FormWindowState.Maximized. In that case the total label goes to the
        ' top-right corner of the tab control, otherwise to the bottom-right, 5 px in from the
        ' edge in both cases. For example, TabControl1.Right 240 and a label 80 wide give X = 155.
        If intWindowsState = 2 Then
            Me.lblToplam.Location = New Point((TabControl1.Right - Me.lblToplam.Width) - 5, TabControl1.Top + 5)
        Else
            Me.lblToplam.Location = New Point((TabControl1.Right - Me.lblToplam.Width) - 5, TabControl1.Bottom - Me.lblToplam.Height - 5)
        End If
        ' The column styles are built before any data is bound, so the style mapped to "SIPARIS"
        ' takes effect as soon as DatasetTabloHazirla binds the view.
        Call GridKolonHazirla()                                                     'Detayý tutan datagrid özellikleri

        'Form load olurken kullanýcý parametreleri tanýmlanýyor
        Call mod_Genel.KullaniciParametreAl()

        ' The currency list is required: if the service returns nothing or throws, the form closes
        ' before the warehouses and table are set up. ComboDepoDoldur must run before Temizle
        ' because Temizle selects the first warehouse item.
        If ComboDovizDoldur() = False Then
            Me.Close()
            Exit Sub
        End If
        Call ComboDepoDoldur()
        Call DatasetTabloHazirla()                                                  'Dataset ve datatable oluþturulup datagrid'e baðlanýyor
        Call Temizle()                                                              'Giriþ yapýlýrken formdaki alanlar temizleniyor ve default deðerler getiriliyor
        Me.txtEvrakSeri.Focus()
    End Sub
#End Region

#Region "Prosedür DatasetTabloHazirla"
    ''' <summary>
    ''' Dataset-Datatable hazýrlama
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DatasetTabloHazirla()
        ' The table is named "SIPARIS" to match grdTableStyle.MappingName. BARKOD is the primary
        ' key, so there is one row per barcode and Rows.Contains/Find work; adding a second row
        ' with the same barcode raises a constraint error, which is why ListeyeEkle adds to the
        ' existing row instead.
        Try
            dsListe = New DataSet
            dsListe.Tables.Add("SIPARIS")
            Dim dt As DataTable = dsListe.Tables("SIPARIS")
            dt.Columns.Add("SATIR NO", System.Type.GetType("System.Int32"))
            dt.Columns.Add("BARKOD", System.Type.GetType("System.String"))
            dt.Columns.Add("STOK KODU", System.Type.GetType("System.String"))
            dt.Columns.Add("STOK ADI", System.Type.GetType("System.String"))
            ' The default of 0 means a row from NewRow starts with a zero quantity.
            dt.Columns.Add("MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
            dt.PrimaryKey = New DataColumn() {dt.Columns("BARKOD")}
            ' Clears only the local variable; the table itself stays in dsListe.
            dt = Nothing

            ' The grid is bound to the default view rather than the table, so lines appear sorted
            ' by stock code. AllowDelete False stops the grid from deleting rows, which leaves
            ' Button_SatirSil, which also removes the server line, as the only way to delete one.
            Dim dv As DataView = dsListe.Tables(0).DefaultView
            dv.AllowDelete = False
            dv.Sort = "STOK KODU"

            grdListe.DataSource = dv
        Catch exp As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & _
                   "Mesaj:" & exp.Message, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "HATA")
        End Try
    End Sub
#End Region

#Region "Prosedür GridKolonHazirla"
    ''' <summary>
    ''' Grid kolon hazýrlama
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GridKolonHazirla()
        ' The order of the Add calls fixes the grid column indexes: 0 barcode, 1 stock code, 2
        ' name, 3 quantity. btnSec_Click reads grdListe(row, 0) and grdListe(row, 1) and relies on
        ' this order.
        Try
            Dim clrAlternate As Color = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()

            Dim txtCol_Barkod As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtCol_Barkod
                .Owner = Me.grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                ' Width 0 hides the barcode while keeping it as column 0 for btnSec_Click.
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtCol_Barkod)

            Dim txtCol_StkKodu As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtCol_StkKodu
                .Owner = Me.grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' Widths are percentages of the grid width: 40, 25 and 25. For a 240 px grid this
                ' gives 96, 60 and 60 px.
                .Width = CInt(Me.grdListe.Width * 40 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtCol_StkKodu)

            Dim txtCol_StkAdi As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtCol_StkAdi
                .Owner = Me.grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = CInt(Me.grdListe.Width * 25 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtCol_StkAdi)

            Dim txtCol_Miktar As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtCol_Miktar
                .Owner = Me.grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                ' Shows group separators and exactly two decimals using the current culture's
                ' separators.
                .Format = "#,##0.00"
                .Width = CInt(Me.grdListe.Width * 25 / 100)
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With

            grdTableStyle.GridColumnStyles.Add(txtCol_Miktar)
            ' Must equal the table name; EvrakGetir renames the service table to "SIPARIS" for the
            ' same reason.
            grdTableStyle.MappingName = "SIPARIS"
        Catch exp As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbNewLine & _
                   "Mesaj:" & exp.Message, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "HATA")
        End Try
    End Sub
#End Region

#Region "Prosedür EvrakNoGetir"
    ''' <summary>
    ''' Son evrak no getir
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EvrakNoGetir()
        ' Runs whenever the series field loses focus. It asks the service for the next number of
        ' that series with type 0 and the cins rule, shows the first cell of the first row, and
        ' clears the number when no dataset comes back.
        Dim strSQL As String
        Dim objPrm() As Object
        Dim dsEvrakNo As DataSet

        strSQL = ""
        ReDim objPrm(2)

        ' The parameter names are joined with "|" in the same order as the objPrm entries; here
        ' "@SERI|@TIP|@CINS" goes with three values. Every service call in this form uses this
        ' pattern.
        strSQL &= "@SERI"
        objPrm(0) = Me.txtEvrakSeri.Text

        strSQL &= "|@TIP"
        objPrm(1) = 0

        strSQL &= "|@CINS"
        ' Series EBI sends cins 3 and every other series sends 0. TeslimatKontrol,
        ' Button_SatirSil, Button_EvrakSil, SiparisMailHazirla, Sakla, EvrakGetir, Button_Yazdir
        ' and Button_EvrakNo repeat the same rule, so they must stay in step.
        If objPrm(0) = "EBI" Then
            objPrm(2) = 3
        Else
            objPrm(2) = 0
        End If

        ' Reads in this form pass 0 as the first argument of WebServisIslem; the two delete calls
        ' pass 1.
        dsEvrakNo = WebServisIslem(0, "sp_EB_SiparisMikroEvrakNoSec", strSQL, objPrm)
        If Not dsEvrakNo Is Nothing Then
            ' Assumes that any returned dataset has at least one row in its first table.
            Me.txtEvrakNo.Text = dsEvrakNo.Tables(0).Rows(0).Item(0)
        Else
            Me.txtEvrakNo.Text = ""
        End If
    End Sub
#End Region

#Region "Prosedür ComboDepoDoldur"
    ''' <summary>
    ''' Depo combosunu doldurma
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ComboDepoDoldur()
        ' The warehouse list is limited by pstrParamSipDepo. The data source is cleared first, so
        ' a failed call leaves an empty combo, and Temizle and KontrolEvrakAnaBaslik then see no
        ' selection.
        Dim strSQL As String
        Dim objPrm() As Object
        Dim dsDepo As DataSet

        strSQL = "@DEPOLAR"
        ReDim objPrm(0)
        objPrm(0) = pstrParamSipDepo

        Me.cmbDepo.DataSource = Nothing

        Try
            dsDepo = WebServisIslem(0, "sp_EB_DepoSecNodan", strSQL, objPrm)
            If Not dsDepo Is Nothing Then
                Me.cmbDepo.DataSource = dsDepo.Tables(0)
                Me.cmbDepo.DisplayMember = "DEPO ADI"
                Me.cmbDepo.ValueMember = "DEPO NO"
                ' Nothing is selected until Temizle picks item 0.
                cmbDepo.SelectedIndex = -1
            End If
        Catch exp As Exception
            MsgBox("Hata! Blok:ComboDepoDoldur" & vbNewLine & _
                   "Mesaj:" & exp.Message)
        End Try
    End Sub
#End Region

#Region "Prosedür ComboDovizDoldur"
    ''' <summary>
    ''' Cmb doviz doldurma
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ComboDovizDoldur() As Boolean
        ' Returns False when the service gives nothing or throws. Sakla stores the currency's list
        ' position (SelectedIndex) and EvrakGetir restores it by position, so the row order from
        ' sp_EB_DovizGetir_1 decides what a saved currency reads back as.
        Try
            Dim dsDoviz As DataSet

            dsDoviz = WebServisIslem(0, "sp_EB_DovizGetir_1", "", Nothing)
            If Not dsDoviz Is Nothing Then
                Me.cmbDoviz.DataSource = dsDoviz.Tables(0)
                Me.cmbDoviz.DisplayMember = "ADI"
                Me.cmbDoviz.ValueMember = "DOVIZNO"
                cmbDoviz.SelectedIndex = -1
            Else
                Return False
            End If
        Catch exp As Exception
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "Prosedür ToplamMiktar"
    ''' <summary>
    ''' Siparis içindeki toplam miktar
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ToplamMiktar() As String
        Dim dblToplam As Double = 0
        Dim strToplamMiktar As String
        Dim intCount As Integer

        Try
            For intCount = 0 To dsListe.Tables(0).Rows.Count - 1
                If dsListe.Tables(0).Rows(intCount).RowState <> DataRowState.Deleted Then dblToplam = dblToplam + dsListe.Tables(0).Rows(intCount).Item("MIKTAR")
            Next
            strToplamMiktar = FormatNumber(dblToplam, 2, , , -2)
        Catch exp As Exception
            strToplamMiktar = "0,00"
        End Try

        Return strToplamMiktar
    End Function
#End Region

#Region "Prosedür Temizle"
    ''' <summary>
    ''' Temizle
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Temizle()
        ' The whole reset is skipped when VersiyonKontrol fails or pblnGuncelle is set, and the
        ' form keeps its current contents.
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle = True Then Exit Sub

        Dim dteSistemTarihi As Date

        Me.dtpTarih.Enabled = pblnParamUrtTarihEnabled

        ' A Date compared with Nothing means the default date, so a failed server-date call closes
        ' the form. Otherwise the time part is dropped before the date goes into the picker.
        dteSistemTarihi = ServerTarihi()
        If dteSistemTarihi = Nothing Then
            Me.Close()
            Exit Sub
        Else
            dteSistemTarihi = dteSistemTarihi.Date
        End If

        Me.lblToplam.Text = "0,00"
        intSatirNo = -1                                                                 'Satýr numarasý
        intEvrakSiraNo = 0                                                              'Evrak sýra no
        Me.txtEvrakSeri.Text = pstrParamSipSeri                                         'Evrak Seri no
        Me.txtEvrakNo.Text = ""                                                         'Evrak No
        Me.dtpTarih.Value = dteSistemTarihi                                             'Tarih

        'Form load olurken kullanýcý parametreleri tanýmlanýyor
        strCariKodu = pstrParamSipCari
        Me.txtCariKodu.Text = pstrParamSipCari
        Me.btnCari.Visible = pblnParamSipCariPen
        Me.txtCariAdi.Text = ""
        Me.txtAciklama.Text = ""
        Me.txtCariAdi.Text = ""
        Me.cmbDoviz.SelectedIndex = -1

        'Eðer genel parametre dosyasýnda cari kodu varsa açýlýþta cari bilgileri otomatik geliyor
        If pstrParamSipCari <> "" Then
            ' The currency combo was just cleared, so CariAdiGetir gets an empty selection and
            ' hands the account's currency back through strDoviz. On success that value picks the
            ' currency; on failure the account and currency are both cleared so the list tab stays
            ' closed.
            Dim strDoviz As String = Me.cmbDoviz.SelectedValue
            If CariAdiGetir(Me.txtCariKodu.Text.Trim, 0, Me.txtCariAdi.Text, strDoviz, Me.intCariOpNo) = False Then
                strCariKodu = ""
                Me.txtCariAdi.Text = ""
                Me.txtCariKodu.Text = ""
                Me.cmbDoviz.SelectedIndex = -1
            Else
                Me.cmbDoviz.SelectedValue = CInt(strDoviz)
            End If
        End If

        ' Picks the first warehouse when the list loaded; otherwise there is no selection and
        ' KontrolEvrakAnaBaslik will ask for one.
        If Me.cmbDepo.Items.Count > 0 Then
            cmbDepo.SelectedIndex = 0
        Else
            cmbDepo.SelectedIndex = -1
        End If

        ' Resets the lock flag. The list panel stays disabled until KontrolEvrakAnaBaslik passes,
        ' the header panel is editable again, and delete and print stay off until a line is saved.
        blnTeslimatKontrol = False
        Me.pnlListeyeEkle.Enabled = False
        Me.pnlEvrak.Enabled = True
        Me.btnEvrakSil.Enabled = False
        Me.btnYazdir.Enabled = False
        Me.txtMiktar.Text = "1"
        Me.TabControl1.SelectedIndex = 0
        ' Rows are cleared in place so the grid keeps its binding to the view. The Nothing guard
        ' covers the case where DatasetTabloHazirla has not created the dataset yet.
        If Not dsListe Is Nothing Then dsListe.Tables(0).Rows.Clear()
        Call BarkodTemizle()

        Me.txtEvrakSeri.Focus()
    End Sub
#End Region

#Region "Prosedür BarkodTemizle"
    ''' <summary>
    ''' cmbBarkod
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BarkodTemizle()
        ' Resets all per-scan state. With strStokKodu empty, a later ListeyeEkle or Button_Cikar
        ' exits at once. The action buttons stay disabled until ListedeVarYok enables them for the
        ' next scan.
        dr = Nothing
        Me.lblOncekiMiktar.Text = ""
        intBirimPntr = 0
        strBarkod = ""                                                                  'Barkod numarasý
        strStokKodu = ""                                                                'Stok kodu
        strStokAdi = ""                                                                 'Stok açýklamasý
        Me.lblBirim.Text = ""

        Me.txtBarkod.Text = ""
        Me.pnlMiktar.Enabled = False
        Me.pnlBarkod.Visible = True
        ' The right-hand side is a comparison, not a second assignment: the panel is visible
        ' exactly when automatic quantity is off.
        Me.pnlMiktar.Visible = blnMiktarOtomatik = False
        Me.pnlIslemler.Visible = blnMiktarOtomatik = False
        Me.btnEkle.Enabled = False
        Me.btnCikar.Enabled = False
        Me.btnSil.Enabled = False
        Me.btnSec.Enabled = False
        Me.txtBarkod.Focus()
    End Sub
#End Region

#Region "Prosedür txtBarkod_KeyDown"
    ''' <summary>
    ''' Miktar panelini açma 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        ' Key code 13 is Enter; scanners that end with Enter start the lookup here.
        If e.KeyCode = 13 Then
            Call BarkodOkundu()                                                         'Barkod numarasý alanýnda enter tuþuna basýlýnca stok miktarý alma ekraný açýlýyor
        End If
    End Sub
#End Region

#Region "Prosedür BarkodOkundu"
    ''' <summary>
    ''' The text "0" acts as a clear command. Only a text of exactly 13 characters is looked up; any
    ''' other length is ignored and kept in the box. The path is lookup, then the delivery check,
    ''' then ListedeVarYok (which sets dr), then an immediate store when automatic quantity is on.
    ''' </summary>
    Private Sub BarkodOkundu()
        If Me.txtBarkod.Text = "0" Then
            Call BarkodTemizle()
            Exit Sub
        End If
        If Me.txtBarkod.TextLength = 13 Then
            'Girilen barkod ile stok kodu getiriliyor
            If BarkoddanStokGetir() = False Then
                Call BarkodTemizle()
            Else
                If strStokKodu = "" Then Exit Sub
                'Randevuya baðlý teslimat var mý kontrol et


                If TeslimatKontrol() = False Then Exit Sub
                Call ListedeVarYok()

                If blnMiktarOtomatik = True Then
                    Call ListeyeEkle()
                End If
            End If
        End If
    End Sub
#End Region

#Region "Prosedür txtMiktar_KeyPress"
    ''' <summary>
    ''' Miktar alanýnda virgülden sonraki deðerleri sýnýrlama
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' RestrictTxtDecimal returns True for keys that must be swallowed; setting Handled keeps
        ' them out of the box.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub
#End Region

#Region "Prosedür BarkoddanStokGetir"
    ''' <summary>
    ''' Barkoddan stok getir
    ''' </summary>
    ''' <remarks></remarks>
    Private Function BarkoddanStokGetir() As Boolean
        ' The stock fields are cleared first, so any failure leaves strStokKodu empty and the
        ' callers stop. Only the first returned row is used. The function returns False when no
        ' rows come back (with a warning), when no dataset comes back (silently) or when reading a
        ' column fails.
        Dim dsBarkod As DataSet
        Dim strSQL As String
        Dim objPrm() As Object

        Dim drStkHar As DataRow

        strStokKodu = ""
        strBarkod = ""

        'BARKOD
        strSQL = "@BARKOD"
        ReDim objPrm(0)
        objPrm(0) = Me.txtBarkod.Text

        dsBarkod = WebServisIslem(0, "sp_EB_BarkoddanStokSec", strSQL, objPrm)
        If Not dsBarkod Is Nothing Then
            If dsBarkod.Tables(0).Rows.Count > 0 Then
                Try
                    drStkHar = dsBarkod.Tables(0).Rows(0)
                    strBarkod = Me.txtBarkod.Text.Trim
                    strStokKodu = drStkHar.Item("STOK KODU")
                    strStokAdi = drStkHar.Item("STOK ADI")
                    lblBirim.Text = drStkHar.Item("BIRIM")
                    intBirimPntr = drStkHar.Item("BIRIM PNTR")
                    ' A zero unit pointer from the service is replaced by 2 before Sakla sends it.
                    If intBirimPntr = 0 Then intBirimPntr = 2
                    'Miktar otomatik eklensin seçeneðini kontrol ediyor
                    pnlMiktar.Enabled = blnMiktarOtomatik = False
                    drStkHar = Nothing
                    Return True
                Catch exp As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbNewLine & _
                           "Mesaj:" & exp.Message, 16, "HATA")
                End Try
            Else
                MsgBox("Stok bulunamadı!", 48, "UYARI")
            End If
        End If

        Return False
    End Function
#End Region

#Region "Prosedür txtMiktar_GotFocus"
    ''' <summary>
    ''' Miktar alanýna giriþ yapýnca girilecek olan deðeri seçili hale getirme
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        ' Selecting all the text lets the next keystroke replace the quantity. The input panel is
        ' enabled only when automatic quantity is unchecked.
        Me.txtMiktar.Select(0, Me.txtMiktar.TextLength)
        inputPanel1.Enabled = Not Me.chkMiktar.Checked
    End Sub
#End Region

#Region "Prosedür txtMiktar_TextChanged"
    ''' <summary>
    ''' Normalises the quantity as it is typed. Each change to .Text raises this event again, but
    ''' each rule ends in a text that the rules leave alone: "" or "," becomes "1", "05" becomes
    ''' "5", and "1,2," becomes "1,2". The handler then enables Add for a positive value, and Remove
    ''' only if the barcode is already in the list.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With Me.txtMiktar
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If

            ' Applies only to two-character texts without a comma, so "07" becomes "7" while "0,5"
            ' is left alone.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") = True Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If

            ' A second comma is dropped by removing the last character, since the comma just typed
            ' is the last one.
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            Dim dblMiktar As Double = 0

            Me.btnEkle.Enabled = False
            Me.btnCikar.Enabled = False
            If strStokKodu = "" Then Exit Sub

            Try
                dblMiktar = Convert.ToDouble(.Text)

                If dblMiktar > 0 Then
                    Me.btnEkle.Enabled = True

                    Dim blnListedeVar As Boolean = False
                    Dim idx(0) As Object

                    idx(0) = Me.txtBarkod.Text.Trim
                    ' Contains searches the BARKOD primary key with a one-element key array.
                    blnListedeVar = dsListe.Tables(0).Rows.Contains(idx)
                    If blnListedeVar = True Then
                        Me.btnCikar.Enabled = True
                    End If
                End If
            Catch exp As Exception
            End Try
        End With
    End Sub
#End Region

#Region "Prosedür btnCari_Click"
    ''' <summary>
    ''' Alýcý butonuna týklanýnca cari listeye çaðrý yapma
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnCari_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCari.Click
        Call Button_Cari()
    End Sub
#End Region

#Region "Prosedür Button_Cari"
    ''' <summary>
    ''' Button_Cari
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Button_Cari()
        ' Opens the account list as a modal dialog. On OK it copies the code, the title and the
        ' currency (by value, from pintDvzCinsi); Cancel leaves the header unchanged.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Using fCari As New TORTALIX.frm_CariListe
            fCari.pstrKodu = ""
            fCari.pstrUnvani = ""
            fCari.pintTip = 0
            fCari.Owner = Me
            If fCari.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.txtCariKodu.Text = fCari.pstrKodu
                Me.txtCariAdi.Text = fCari.pstrUnvani
                strCariKodu = fCari.pstrKodu
                Me.cmbDoviz.SelectedValue = fCari.pintDvzCinsi
                Me.txtCariAdi.Focus()
            End If
        End Using
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
#End Region

#Region "Prosedür btnCikis_Click"
    ''' <summary>
    ''' Çýkýþ 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnCikis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Call Button_Cikis()
    End Sub
#End Region

#Region "Prosedür Button_Cikis"
    ''' <summary>
    ''' Button_Cikis
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Button_Cikis()
        ' 36 is Yes/No buttons plus the question icon; the form closes only on Yes.
        If MsgBox("Çıkmak istediğinize emin misiniz?", 36, "Çıkış") = vbYes Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "Prosedür ListeyeEkle"
    ''' <summary>
    ''' Listeye Ekle
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ListeyeEkle()
        ' Quantity text that cannot be parsed counts as zero and is rejected, and the scan is
        ' cleared. For a barcode already in the list the new total is old plus entered, so a row
        ' holding 4 with 2.5 entered sends 6.5; a new barcode sends line number -1. The
        ' existing-row branch reads dr, so ListedeVarYok must have run for this barcode.
        Try
            If strStokKodu = "" Then Exit Sub
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim dblMiktar As Double
            Try
                dblMiktar = Convert.ToDouble(Me.txtMiktar.Text)
            Catch exp As Exception
                dblMiktar = 0
            End Try
            If dblMiktar = 0 Then
                Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "UYARI")
                Call BarkodTemizle()
                Exit Sub
            End If

            Dim blnListedeVar As Boolean = False
            Dim intSatNo As Integer = -1
            Dim idx(0) As Object

            idx(0) = Me.txtBarkod.Text.Trim
            blnListedeVar = dsListe.Tables(0).Rows.Contains(idx)
            If blnListedeVar = True Then
                ' dr is the row ListedeVarYok found for this same barcode.
                intSatNo = dr.Item("SATIR NO")
                dblMiktar = dblMiktar + dr.Item("MIKTAR")
            Else
                intSatNo = -1
            End If

            Call Sakla(blnListedeVar, intSatNo, dblMiktar)
        Catch exp As Exception
            Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbNewLine & _
                   "Mesaj:" & exp.Message, 16, "HATA")
        End Try
        ' Runs after success, a zero-quantity exit excepted, and after any error, so the next scan
        ' always starts clean.
        Call BarkodTemizle()
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
#End Region

#Region "Prosedür GotFocus txtEvrakSeri_GotFocus"
    ''' <summary>
    ''' Seri alanýna focus gelince içerisindeki metni seçili hale getir
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtEvrakSeri_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakSeri.GotFocus
        ' Select-all on focus so a new series replaces the old one.
        Me.txtEvrakSeri.Select(0, Me.txtEvrakSeri.TextLength)
    End Sub
#End Region

#Region "Prosedür LostFocus txtEvrakSeri_LostFocus"
    ''' <summary>
    ''' Seri alanýnda çýkýlýnca son evrak no'ya göre evrak no getir
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtEvrakSeri_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakSeri.LostFocus
        ' Overwrites txtEvrakNo with the next number every time focus leaves the series box,
        ' including a number typed in by hand.
        Call EvrakNoGetir()
    End Sub
#End Region

#Region "Prosedür chkMiktar_CheckChanged"
    ''' <summary>
    ''' Miktar otomatik eklensin seçilmiþse ekranda stok miktarý giriþi olmayacak
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        ' Turning automatic quantity on while a 13-character barcode is still in the box stores it
        ' at once with the current txtMiktar value. ListedeVarYok is not run again, so this relies
        ' on dr from the earlier scan.
        blnMiktarOtomatik = Me.chkMiktar.Checked
        Me.pnlIslemler.Visible = blnMiktarOtomatik = False
        Me.pnlMiktar.Visible = blnMiktarOtomatik = False
        Me.txtBarkod.Focus()

        If blnMiktarOtomatik = True And Me.txtBarkod.TextLength = 13 Then
            If TeslimatKontrol() = False Then Exit Sub
            Call ListeyeEkle()
        End If
    End Sub
#End Region

#Region "Prosedür chkMiktar_Keydown"
    ''' <summary>
    ''' Miktar otomatik eklensin')i entera basarak deðiþtrme
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        ' Enter toggles the box, which raises CheckedChanged and the handler above.
        If e.KeyCode = 13 Then
            Me.chkMiktar.Checked = Not Me.chkMiktar.Checked
        End If
    End Sub
#End Region

#Region "Prosedür btnYeni_Click"
    ''' <summary>
    ''' Yeni evrak iþlemine baþlamak için var olan formdaki deðerleri temizleyip / varsayýlan deðerleri tekrar set eder
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnYeni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Call Temizle()
        Me.txtEvrakSeri.Focus()
    End Sub
#End Region

#Region "Function TeslimatKontrol"
    ''' <summary>
    ''' Siparise baðlý teslimat kontrolü
    ''' </summary>
    ''' <remarks></remarks>
    Private Function TeslimatKontrol() As Boolean
        ' Asks the service for deliveries made from this order. An empty result returns True. Rows
        ' trigger a warning and lock the form's panels. No dataset returns False without a
        ' message. txtEvrakNo must hold an integer for the CInt conversion. The result also stays
        ' in blnTeslimatKontrol for Sakla, SaklaSonuc and the grid.
        Dim dsTeslimat As DataSet
        Dim strSQL As String
        Dim objPrm() As Object

        blnTeslimatKontrol = False

        strSQL = ""
        ReDim objPrm(3)

        strSQL &= "@SIPSERI"
        objPrm(0) = Me.txtEvrakSeri.Text.Trim

        strSQL &= "|@SIPNO"
        objPrm(1) = CInt(Me.txtEvrakNo.Text.Trim)

        strSQL &= "|@SIPTIP"
        objPrm(2) = 0

        strSQL &= "|@SIPCINS"
        If objPrm(0) = "EBI" Then
            objPrm(3) = 3
        Else
            objPrm(3) = 0
        End If

        dsTeslimat = WebServisIslem(0, "sp_EB_SiparistenIrsaliyeKontrol_2", strSQL, objPrm)
        If Not dsTeslimat Is Nothing Then
            If dsTeslimat.Tables(0).Rows.Count = 0 Then
                blnTeslimatKontrol = True
            Else
                MsgBox("Siparişe bağlı teslimat var. İşlem yapamazsınız!", 48, "UYARI")
                btnSec.Enabled = False
                btnEvrakSil.Enabled = False
                pnlIslemler.Visible = False
                pnlBarkod.Visible = False
                pnlMiktar.Visible = False
                pnlEvrak.Enabled = False
                blnTeslimatKontrol = False
            End If
        Else
            blnTeslimatKontrol = False
        End If

        Return blnTeslimatKontrol
    End Function
#End Region

#Region "Prosedür Sakla"
    ''' <summary>
    ''' Son bilgiyi saklama
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Sakla(ByVal blnListedeVar As Boolean, ByVal intSatNo As Integer, ByVal dblMiktar As Double)
        ' An empty table means no lines exist, so the sequence goes back to 0 and the service is
        ' asked to start a new document.
        If dsListe.Tables(0).Rows.Count = 0 Then
            intEvrakSiraNo = 0
        End If

        Dim strSQL As String
        Dim objPrm(12) As Object

        Dim objAsync As IAsyncResult
        Dim strSonuc As String

        strSQL = ""

        Try
            strSQL = ""
            ReDim Preserve objPrm(12)

            ' Thirteen named parameters, indexes 0 to 12, in the same order as the names in
            ' strSQL.
            strSQL &= "@FIRMANO"
            objPrm(0) = pintFirmaNo

            strSQL &= "|@EVRAKNOSERI"
            objPrm(1) = Me.txtEvrakSeri.Text

            strSQL &= "|@EVRAKNOSIRA"
            objPrm(2) = intEvrakSiraNo

            strSQL &= "|@HARTARIH"
            ' Only the date part is sent.
            objPrm(3) = Me.dtpTarih.Value.Date

            strSQL &= "|@MUSTERIKODU"
            objPrm(4) = strCariKodu

            strSQL &= "|@DVZCINS"
            ' The currency goes as its list position, which EvrakGetir puts back by position.
            objPrm(5) = Me.cmbDoviz.SelectedIndex

            strSQL &= "|@DEPO"
            objPrm(6) = Me.cmbDepo.SelectedValue

            strSQL &= "|@SATIRNO"
            ' -1 for a new line, or the existing SATIR NO when the barcode is already listed.
            objPrm(7) = intSatNo

            strSQL &= "|@STOKKODU"
            objPrm(8) = strStokKodu

            strSQL &= "|@MIKTAR"
            ' The line's full new quantity, not the change: ListeyeEkle and Button_Cikar have
            ' already combined it with the old amount.
            objPrm(9) = dblMiktar

            strSQL &= "|@USERNO"
            objPrm(10) = pintUserNo

            strSQL &= "|@BIRIMPNTR"
            objPrm(11) = intBirimPntr

            strSQL &= "|@ACIKLAMA"
            objPrm(12) = Me.txtAciklama.Text.Trim
        Catch exp As Exception
            Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Hata! İşlem iptal edildi." & vbNewLine & _
                   "Blok:SaklaAtama" & vbNewLine & _
                   "Mesaj:" & exp.Message, 16, "HATA")
            Exit Sub
        End Try

        'Mikro iþlem
        objAsync = FenbedorWebService.BeginSiparisEkleGuncelle(strStokKodu, intBirimPntr, dblMiktar, blnTeslimatKontrol, Me.txtEvrakSeri.Text, CInt(Me.txtEvrakNo.Text.Trim), 0, IIf(Me.txtEvrakSeri.Text.Trim = "EBI", 3, 0), strSQL, objPrm, Nothing, Nothing)

        ' Waiting on the handle blocks the UI thread until the call finishes, so the begin/end
        ' pair works like a synchronous call and SaklaSonuc runs on the UI thread.
        objAsync.AsyncWaitHandle.WaitOne()

        strSonuc = FenbedorWebService.EndSiparisEkleGuncelle(objAsync, blnTeslimatKontrol)

        Call SaklaSonuc(strSonuc, dblMiktar, blnListedeVar)
    End Sub
#End Region

#Region "Prosedür Sakla"
    ''' <summary>
    ''' Son bilgiyi saklama sonucu
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaklaSonuc(ByVal strSonuc As String, ByVal dblMiktar As Double, ByVal blnListedeVar As Boolean)
        ' A result that starts with "*" is a message and is shown as a warning. Otherwise it has
        ' the form "sequence|line"; for example "1045|3" sets the sequence and txtEvrakNo to 1045
        ' and the line number to 3. A sequence of zero or less counts as a failure. An existing
        ' line only gets its MIKTAR updated, while a new one is filled into dr, which must be the
        ' detached NewRow, and added.
        Cursor.Current = System.Windows.Forms.Cursors.Default

        If strSonuc.StartsWith("*") = False Then
            Dim arrSon() As String = strSonuc.Split("|")
            If CInt(arrSon(0)) > 0 Then
                intEvrakSiraNo = arrSon(0)
                intSatirNo = arrSon(1)
                Me.txtEvrakNo.Text = intEvrakSiraNo.ToString
                Me.btnEvrakSil.Enabled = True
                Me.btnYazdir.Enabled = True

                If blnListedeVar = True Then
                    dr.Item("MIKTAR") = dblMiktar
                Else
                    With dr
                        .Item("SATIR NO") = intSatirNo
                        .Item("BARKOD") = strBarkod
                        .Item("STOK KODU") = strStokKodu
                        .Item("STOK ADI") = strStokAdi
                        .Item("MIKTAR") = dblMiktar
                    End With
                    dsListe.Tables(0).Rows.Add(dr)
                End If

                Me.lblToplam.Text = ToplamMiktar()

                ' The log call runs once, after the first line of a new document is stored, since
                ' only then does the table hold exactly one row that was just added.
                If dsListe.Tables(0).Rows.Count = 1 And blnListedeVar = False Then
                    EvrakHareketleri(4, 0, "", intEvrakSiraNo, Me.txtEvrakSeri.Text.Trim, "")
                End If
            Else
                MsgBox("Hata! İşlem iptal edildi." & vbNewLine & _
                       "Blok:Sakla", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "HATA")
            End If
        Else
            MsgBox(strSonuc, 48, "UYARI")
        End If

        ' Runs whatever the result was, so a failed delivery check always leaves the panels
        ' locked.
        If blnTeslimatKontrol = False Then
            btnSec.Enabled = False
            btnEvrakSil.Enabled = False
            pnlIslemler.Visible = False
            pnlBarkod.Visible = False
            pnlMiktar.Visible = False
            pnlEvrak.Enabled = False
        End If
    End Sub
#End Region

#Region "Prosedür Button_SatirSil"
    ''' <summary>
    ''' Satýr sil
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Button_SatirSil()
        ' Checks for a linked delivery first. The line to delete is taken from dr's SATIR NO. A
        ' negative first result cell means failure; otherwise the local row is removed by barcode,
        ' the grid selection is cleared and the total is refreshed. Removing the last line logs
        ' with code 1 and resets the sequence to 0.
        If TeslimatKontrol() = False Then Exit Sub

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim dsSil As DataSet
        Dim strSQL As String
        Dim objPrm(4) As Object

        strSQL = ""

        Try
            strSQL = ""

            strSQL &= "@EVRAKNOSERI"
            objPrm(0) = Me.txtEvrakSeri.Text

            strSQL &= "|@EVRAKNOSIRA"
            objPrm(1) = CInt(Me.txtEvrakNo.Text)

            strSQL &= "|@TIP"
            objPrm(2) = 0

            strSQL &= "|@CINS"
            If objPrm(0) = "EBI" Then
                objPrm(3) = 3
            Else
                objPrm(3) = 0
            End If

            strSQL &= "|@SATIRNO"
            objPrm(4) = dr.Item("SATIR NO")
        Catch exp As Exception
            Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Hata! İşlem iptal edildi." & vbNewLine & _
                   "Blok:SilAtama" & vbNewLine & _
                   "Mesaj:" & exp.Message, 16, "HATA")
            Call BarkodTemizle()
            Exit Sub
        End Try

        'Mikro iþlem
        dsSil = WebServisIslem(1, "sp_EB_SiparisMikroSatirSil_1", strSQL, objPrm)
        If Not dsSil Is Nothing Then
            If dsSil.Tables(0).Rows(0).Item(0) < 0 Then
                Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Hata! İşlem iptal edildi." & vbNewLine & _
                       "Blok:Sil", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "HATA")
            Else
                ' Remove takes the row out of the table instead of marking it Deleted, so
                ' ToplamMiktar's Deleted check never sees it.
                dsListe.Tables(0).Rows.Remove(dsListe.Tables(0).Rows.Find(dr.Item("BARKOD")))
                dr = Nothing

                If grdListe.CurrentRowIndex >= 0 Then grdListe.UnSelect(grdListe.CurrentRowIndex)

                Me.lblToplam.Text = ToplamMiktar()

                If dsListe.Tables(0).Rows.Count = 0 Then
                    EvrakHareketleri(4, 1, "", CInt(Me.txtEvrakNo.Text), Me.txtEvrakSeri.Text.Trim, "")
                    intEvrakSiraNo = 0
                End If
                Cursor.Current = System.Windows.Forms.Cursors.Default
                ' strStokKodu is read here before BarkodTemizle clears it.
                MsgBox(strStokKodu & " silindi!", 64, "UYARI")
            End If
        End If
        Call BarkodTemizle()
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
#End Region

#Region "Prosedür TabControl1_SelectedIndexChanged"
    ''' <summary>
    ''' Tabpage deðiþimi 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Index 1 is the list tab. Entering it runs the header checks and swaps which panel is
        ' editable. A failed check sets the index back to 0, which raises this event again and
        ' matches no case.
        Dim intStatu As Integer

        intStatu = TabControl1.SelectedIndex
        Select Case intStatu
            Case 1
                Dim blnKontrol As Boolean = KontrolEvrakAnaBaslik()
                Me.pnlListeyeEkle.Enabled = blnKontrol
                Me.pnlEvrak.Enabled = Not blnKontrol
                Me.txtBarkod.Focus()
        End Select
    End Sub
#End Region

#Region "Prosedür KontrolEvrakAnaBaslik"
    ''' <summary>
    ''' Liste tabýnda evrak baþlýk bilgileri kontrolü
    ''' </summary>
    ''' <remarks></remarks>
    Private Function KontrolEvrakAnaBaslik() As Boolean
        ' The checks run in a fixed order (account, currency, warehouse, year, note), and the
        ' first failure returns to the header tab and focuses its field. A date in an earlier year
        ' than pstrYil is refused. The note is required only for series EBI and DGT.
        If strCariKodu = "" Then
            MsgBox("Cari seçiniz.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "UYARI")
            TabControl1.SelectedIndex = 0
            Me.txtCariKodu.Focus()
            Return False
        ElseIf Me.cmbDoviz.SelectedIndex = -1 Then
            MsgBox("Döviz cinsi seçiniz.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "UYARI")
            TabControl1.SelectedIndex = 0
            Me.cmbDoviz.Focus()
            Return False
        ElseIf Me.cmbDepo.SelectedIndex = -1 Then
            MsgBox("Depo seçiniz.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "UYARI")
            TabControl1.SelectedIndex = 0
            Me.cmbDepo.Focus()
            Return False
        ElseIf Me.dtpTarih.Value.Year < CInt(pstrYil) Then
            MsgBox("Geçmiş yıla veri girilemez.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "UYARI")
            TabControl1.SelectedIndex = 0
            Me.dtpTarih.Focus()
            Return False
        ElseIf (Me.txtEvrakSeri.Text = "EBI" Or Me.txtEvrakSeri.Text = "DGT") AndAlso Me.txtAciklama.Text = "" Then
            MsgBox("Açıklama giriniz!", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "UYARI")
            TabControl1.SelectedIndex = 0
            Me.txtAciklama.Focus()
            Return False
        Else
            Return True
        End If
    End Function
#End Region

#Region "Prosedür btnEkle_Click"
    ''' <summary>
    ''' Stok girilen miktarý satýra ekle
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnEkle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Call Button_Ekle()
    End Sub
#End Region

#Region "Prosedör grdListe_CurrentCellChanged"
    ''' <summary>
    ''' Hücre aktif olunca ilgili satýrý seçili yap
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Selects the whole row of the current cell. The select button is enabled only when the
        ' last check found no linked delivery.
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        Me.btnSec.Enabled = blnTeslimatKontrol 'Fiþe baðlý teslimat yoksa satýr seçme iþlemi yapýp ayný hareketi yaptýr
    End Sub
#End Region

#Region "Prosedör grdListe_KeyUp"
    Private Sub grdListe_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyUp
    End Sub
#End Region

#Region "Prosedür btnEvrakNo_Click"
    ''' <summary>
    ''' Evrak listesini çaðýr
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnEvrakNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEvrakNo.Click
        Call Button_EvrakNo()
    End Sub
#End Region

#Region "Prosedür Button_EvrakNo"
    ''' <summary>
    ''' Button_EvrakNo
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Button_EvrakNo()
        ' Opens the order list filtered by the current series, the cins rule and type 0. On OK it
        ' sets the series and number and loads the order. Setting the text in code does not move
        ' focus, so the LostFocus number lookup does not fire.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Using fEvrak As New TORTALIX.frm_SiparisListe2
            fEvrak.pstrEvrakSeri = Me.txtEvrakSeri.Text.Trim
            fEvrak.pstrCari = ""
            If Me.txtEvrakSeri.Text.Trim = "EBI" Then
                fEvrak.pintCins = 3
            Else
                fEvrak.pintCins = 0
            End If
            fEvrak.pintTip = 0
            fEvrak.Owner = Me
            If fEvrak.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.txtEvrakSeri.Text = fEvrak.pstrEvrakSeri
                Me.txtEvrakNo.Text = CStr(fEvrak.pintEvrakNo)
                Call EvrakGetir()
            End If
        End Using
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
#End Region

#Region "Prosedür txtEvrakNo_KeyPress"
    ''' <summary>
    ''' Evrak no alanýna sadece numerik deðer girilmesini saðla
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtEvrakNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEvrakNo.KeyPress
        ' RestrictTxtNumeric returns True for keys other than digits, so only digits reach the
        ' box.
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub
#End Region

#Region "Prosedür txtEvrakNo_KeyDown"
    ''' <summary>
    ''' Evrak no cal ekranýný açma
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtEvrakNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEvrakNo.KeyDown
        Select Case e.KeyCode
            Case 113            'F2
                Call Button_EvrakNo()
        End Select
    End Sub
#End Region

#Region "Prosedür EvrakGetir"
    ''' <summary>
    ''' Sipariþ getirme
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EvrakGetir()
        ' Builds a fresh empty table, then replaces dsListe with the service result. The result is
        ' renamed "SIPARIS" and keyed on BARKOD so the grid style applies and Contains/Find keep
        ' working. The header fields are read from the first row. Any failure shows a message and
        ' calls Temizle.
        dsListe = New DataSet
        Call DatasetTabloHazirla()

        Dim strSQL As String = ""
        Dim objPrm(3) As Object

        Try
            strSQL &= "@SERI"
            objPrm(0) = Me.txtEvrakSeri.Text
            strSQL &= "|@NO"
            objPrm(1) = CInt(Me.txtEvrakNo.Text)
            strSQL &= "|@TIP"
            objPrm(2) = 0
            strSQL &= "|@CINS"
            If objPrm(0) = "EBI" Then
                objPrm(3) = 3
            Else
                objPrm(3) = 0
            End If
        Catch exp As Exception
            Temizle()
        End Try

        Try
            dsListe = WebServisIslem(0, "sp_EB_SiparisSec_1", strSQL, objPrm)
        Catch exp As Exception
            Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Sunucuya ulaşılamadı!", 48, "UYARI")
            Temizle()
        End Try

        If Not dsListe Is Nothing Then
            Dim dt As DataTable = dsListe.Tables(0)
            dt.TableName = "SIPARIS"
            ' The grid style and the barcode lookups both depend on these two settings being
            ' applied to the service table.
            dt.PrimaryKey = New DataColumn() {dt.Columns("BARKOD")}
            dt = Nothing

            If dsListe.Tables(0).Rows.Count > 0 Then
                Try
                    Dim dtToplamFisi As DataTable = dsListe.Tables(0)
                    intEvrakSiraNo = dtToplamFisi.Rows(0).Item("SIRA NO")
                    Me.dtpTarih.Value = dtToplamFisi.Rows(0).Item("TARIH")
                    strCariKodu = dtToplamFisi.Rows(0).Item("MUSTERI KODU")
                    Me.txtCariKodu.Text = dtToplamFisi.Rows(0).Item("MUSTERI KODU")
                    Me.txtCariAdi.Text = dtToplamFisi.Rows(0).Item("MUSTERI ADI")
                    ' Currency is restored by list position, the counterpart of SelectedIndex in
                    ' Sakla.
                    Me.cmbDoviz.SelectedIndex = dtToplamFisi.Rows(0).Item("DOVIZ")
                    Me.cmbDepo.SelectedValue = dtToplamFisi.Rows(0).Item("DEPO")
                    Me.txtAciklama.Text = dtToplamFisi.Rows(0).Item("ACIKLAMA")

                    Dim dv As DataView = dsListe.Tables(0).DefaultView
                    dv.AllowDelete = False
                    dv.Sort = "STOK KODU"
                    grdListe.DataSource = dv

                    Me.pnlListeyeEkle.Enabled = True
                    Me.btnEvrakSil.Enabled = True
                    Me.btnYazdir.Enabled = True
                    Me.pnlEvrak.Enabled = False

                    ' Changing the tab raises SelectedIndexChanged, which runs
                    ' KontrolEvrakAnaBaslik on the loaded header and sets both panels again,
                    ' overriding the values just set. TeslimatKontrol below can then disable both.
                    Me.TabControl1.SelectedIndex = 1
                    Me.txtBarkod.Focus()

                    dtToplamFisi = Nothing

                    Me.lblToplam.Text = ToplamMiktar()

                    If TeslimatKontrol() = False Then
                        Me.pnlListeyeEkle.Enabled = False
                        Me.pnlEvrak.Enabled = False
                    End If
                    EvrakHareketleri(4, 2, "", CInt(Me.txtEvrakNo.Text), Me.txtEvrakSeri.Text.Trim, "")
                Catch exp As Exception
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    MsgBox("Hata! Blok:EvrakGetir" & vbNewLine & _
                           "Mesaj:" & exp.Message, 64, "BİLGİ")
                    Temizle()
                End Try
            Else
                Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Evrak bulunamadı!", 48, "UYARI")
                Temizle()
                Exit Sub
            End If
        Else
            Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Hata! Blok:EvrakGetir" & vbNewLine & _
                   "Mesaj:Sorgu hatası", 64, "BİLGİ")
            ' dsListe is Nothing here, so an empty table is rebuilt before the form is cleared.
            Call DatasetTabloHazirla()
            Temizle()
        End If
    End Sub
#End Region

#Region "Prosedür btnYazdir_Click"
    ''' <summary>
    ''' Yazdir
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnYazdir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Call Button_Yazdir()
    End Sub
#End Region

#Region "Prosedür Button_Yazdir"
    ''' <summary>
    ''' Button_Yazdir
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Button_Yazdir()
        ' Sends the user name, firm, series, number, type 0 and the cins rule to the grouped order
        ' report. The first two names have no "@" prefix. A False result from RaporCrystal_2 or an
        ' exception logs with code 7; success logs with code 6 and shows a notice.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
            Call mod_Genel.KullaniciParametreAl

            Dim strSQL As String = ""
            Dim objPrm(5) As Object

            strSQL = "KULLANICI"
            objPrm(0) = pstrUserName

            strSQL &= "|FIRMAADI"
            objPrm(1) = pstrFirma

            strSQL &= "|@SERI"
            objPrm(2) = Me.txtEvrakSeri.Text.Trim

            strSQL &= "|@NO"
            objPrm(3) = CInt(Me.txtEvrakNo.Text)

            strSQL &= "|@TIP"
            objPrm(4) = 0

            strSQL &= "|@CINS"
            objPrm(5) = IIf(Me.txtEvrakSeri.Text.Trim = "EBI", 3, 0)

            If RaporCrystal_2("rpt_AlinanSiparisGruplu.rpt", strSQL, pstrParamCurrentPrinter, 1, objPrm) = False Then
                EvrakHareketleri(4, 7, "", Me.txtEvrakNo.Text, Me.txtEvrakSeri.Text.Trim, "")
                Cursor.Current = System.Windows.Forms.Cursors.Default
                Exit Sub
            Else
                EvrakHareketleri(4, 6, "", Me.txtEvrakNo.Text, Me.txtEvrakSeri.Text.Trim, "")
                Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "BİLGİ")
            End If
        Catch exp As Exception
            EvrakHareketleri(4, 7, "", Me.txtEvrakNo.Text, Me.txtEvrakSeri.Text.Trim, "")
            Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbNewLine & _
                   "Mesaj:" & exp.Message, 16, "HATA")
        End Try
    End Sub
#End Region

#Region "Prosedür btnEvrakSil_Click"
    ''' <summary>
    ''' btnEvrakSil_Click
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnEvrakSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEvrakSil.Click
        Call Button_EvrakSil()
    End Sub
#End Region

#Region "Prosedür Button_EvrakSil"
    ''' <summary>
    ''' Button_EvrakSil
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Button_EvrakSil()
        ' Allowed only when no delivery is linked and after a Yes/No confirmation. A result of 0
        ' logs with code 1, reports the deletion and clears the form; any other result is ignored
        ' without a message.
        If TeslimatKontrol() = False Then Exit Sub

        If MsgBox("Evrağı silmek istediğinize emin misiniz?", 36, "EVRAK SİL") = vbYes Then
            Dim dsSil As DataSet
            Dim strSQL As String
            Dim objPrm(3) As Object

            strSQL = ""

            strSQL &= "@SERI"
            objPrm(0) = Me.txtEvrakSeri.Text.Trim

            strSQL &= "|@NO"
            objPrm(1) = CInt(Me.txtEvrakNo.Text.Trim)

            strSQL &= "|@TIP"
            objPrm(2) = 0

            strSQL &= "|@CINS"
            If objPrm(0) = "EBI" Then
                objPrm(3) = 3
            Else
                objPrm(3) = 0
            End If

            dsSil = WebServisIslem(1, "sp_EB_SiparisMikroSil_1", strSQL, objPrm)
            If Not dsSil Is Nothing Then
                If dsSil.Tables(0).Rows(0).Item(0) = 0 Then
                    EvrakHareketleri(4, 1, "", CInt(Me.txtEvrakNo.Text), Me.txtEvrakSeri.Text.Trim, "")
                    MsgBox("Evrak silindi.", 64, "BİLGİ")
                    Call Temizle()
                End If
            End If
        End If
    End Sub
#End Region

#Region "Prosedör LostFocus txtMiktar_LostFocus"
    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        ' Disables the input panel when the quantity box loses focus.
        inputPanel1.Enabled = False
    End Sub
#End Region

#Region "Prosedör txtMiktar_KeyDown"
    ''' <summary>
    ''' Enter adds, Escape toggles the input panel, F1 removes and F2 deletes the line. The last two
    ''' run only while their buttons are enabled, so the key path follows the same rules as the
    ''' buttons.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case 13
                Call Button_Ekle()
            Case 27
                inputPanel1.Enabled = Not inputPanel1.Enabled
            Case 112    'F1
                If btnCikar.Enabled = True Then Call Button_Cikar()
            Case 113    'F2
                If btnSil.Enabled = True Then Call Button_SatirSil()
        End Select
    End Sub
#End Region

#Region "Prosedür ListedeVarYok"
    ''' <summary>
    ''' Listede stok yok ise
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ListedeVarYok()
        ' For a barcode already listed, dr becomes the found row and the label shows its previous
        ' quantity with two decimals, so 4 shows as "Okt:" followed by 4 with two decimals. For a
        ' new barcode, dr is a detached NewRow that SaklaSonuc adds only after the server accepts
        ' the line, and the label shows zero.
        Me.pnlIslemler.Enabled = True

        Dim blnListedeVar As Boolean = False
        Dim idx(0) As Object

        idx(0) = Me.txtBarkod.Text.Trim
        blnListedeVar = dsListe.Tables(0).Rows.Contains(idx)
        If blnListedeVar = True Then
            dr = dsListe.Tables(0).Rows.Find(idx)
            Me.lblOncekiMiktar.Text = String.Format("Okt:{0}", FormatNumber(dr.Item("MIKTAR"), 2, , , -2))
            Me.btnEkle.Enabled = True
            Me.btnSil.Enabled = True
            Me.btnCikar.Enabled = True
        Else
            ' NewRow is not part of the table yet, so Rows.Count and ToplamMiktar ignore it until
            ' it is added.
            dr = dsListe.Tables(0).NewRow()
            Me.lblOncekiMiktar.Text = String.Format("Okt:{0}", FormatNumber(0, 2, , , -2))
            Me.btnEkle.Enabled = True
            Me.btnSil.Enabled = False
            Me.btnCikar.Enabled = False
        End If
        Me.pnlMiktar.Enabled = True
        Me.txtMiktar.Focus()
    End Sub
#End Region

#Region "Prosedör btnBarkodSil_Click"
    Private Sub btnBarkodSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        Call BarkodTemizle()
    End Sub
#End Region

#Region "Prosedör Button_Ekle"
    ''' <summary>
    ''' Adding by button or by Enter follows the same path as an automatic scan.
    ''' </summary>
    Private Sub Button_Ekle()
        Call ListeyeEkle()
    End Sub
#End Region

#Region "Prosedör btnCikar_Click"
    Private Sub btnCikar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Call Button_Cikar()
    End Sub
#End Region

#Region "Prosedör btnSil_Click"
    Private Sub btnSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Call Button_SatirSil()
    End Sub
#End Region

#Region "Prosedür Button_Cikar"
    ''' <summary>
    ''' Removes part of an existing line. The amount must be below the current quantity: with 10 on
    ''' the line, removing 3 sends 7, while removing 10 is refused, so a line can reach zero only
    ''' through deletion. Nothing is sent for a barcode that is not in the list.
    ''' </summary>
    Private Sub Button_Cikar()
        Try
            If strStokKodu = "" Then Exit Sub
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim dblMiktar As Double
            Try
                dblMiktar = Convert.ToDouble(Me.txtMiktar.Text)
            Catch exp As Exception
                dblMiktar = 0
            End Try
            If dblMiktar = 0 Then
                Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "UYARI")
                Exit Sub
            End If
            If dr.Item("MIKTAR") <= dblMiktar Then
                Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Çıkartılacak miktar mevcut miktardan küçük olmalıdır.", 64, "UYARI")
                Me.txtMiktar.Focus()
                Exit Sub
            End If

            Dim blnListedeVar As Boolean = False
            Dim intSatNo As Integer = -1
            Dim idx(0) As Object

            idx(0) = Me.txtBarkod.Text.Trim
            blnListedeVar = dsListe.Tables(0).Rows.Contains(idx)
            If blnListedeVar = True Then
                intSatNo = dr.Item("SATIR NO")
                dblMiktar = dr.Item("MIKTAR") - dblMiktar
                Call Sakla(blnListedeVar, intSatNo, dblMiktar)
            End If
        Catch exp As Exception
            Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbNewLine & _
                   "Mesaj:" & exp.Message, 16, "HATA")
        End Try
        Call BarkodTemizle()
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
#End Region

#Region "Prosedör btnSec_Click"
    ''' <summary>
    ''' Puts the selected row's barcode and stock code into the scan fields, forces manual-quantity
    ''' mode, and then runs the full BarkodOkundu path so the lookup, delivery check and dr are all
    ''' redone. Columns 0 and 1 follow the style order set in GridKolonHazirla.
    ''' </summary>
    Private Sub btnSec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'stok seç butonuna basýlan satýrdaki barkodu ekrana
        Dim intSatir As Int32 = grdListe.CurrentRowIndex
        blnMiktarOtomatik = False
        Me.txtBarkod.Text = grdListe(intSatir, 0)
        strStokKodu = grdListe(intSatir, 1)
        Me.pnlMiktar.Visible = True
        Me.pnlIslemler.Visible = True
        ' Unticking the box raises CheckedChanged with automatic quantity off, which keeps the
        ' quantity and action panels visible.
        Me.chkMiktar.Checked = False
        Call BarkodOkundu()
        Me.txtMiktar.Focus()
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
#End Region

#Region "Prosedör txtAciklama_GotFocus"
    ''' <summary>
    ''' Shared by the note and series boxes: the input panel is enabled while either has focus.
    ''' </summary>
    Private Sub txtAciklama_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAciklama.GotFocus, txtEvrakSeri.GotFocus
        inputPanel1.Enabled = True
    End Sub
#End Region

#Region "Prosedör txtAciklama_KeyDown"
    Private Sub txtAciklama_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAciklama.KeyDown, txtEvrakSeri.KeyDown
        Select Case e.KeyCode
            ' Reading Escape through the instance gives the shared Keys.Escape value; it toggles
            ' the input panel.
            Case e.KeyCode.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub
#End Region

#Region "Prosedör txtAciklama_LostFocus"
    ''' <summary>
    ''' Leaving either box disables the input panel again.
    ''' </summary>
    Private Sub txtAciklama_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAciklama.LostFocus, txtEvrakSeri.LostFocus
        inputPanel1.Enabled = False
    End Sub
#End Region

#Region "Prosedür Button_Mail"
    ''' <summary>
    ''' Button_Mail
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Button_Mail()

        ' The recipient is the user's parameter address when set. Otherwise it comes from the mail
        ' dialog, whose selections are joined with ";", so two picks become "first;second".
        ' phtEvrak is read through the form type. An empty recipient or an empty list stops here.
        ' The subject is "series - number".
        If btnMail.Enabled = False Then Exit Sub

        Dim strMail As String = ""
        If pstrParamKulMail <> "" Then
            strMail = pstrParamKulMail
        Else
            Using fMail As New TORTALIX.frm_MailSec
                fMail.Owner = Me
                If fMail.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim hshEvraklar As Hashtable = frm_MailSec.phtEvrak
                    Dim deEvraklar As IDictionaryEnumerator = hshEvraklar.GetEnumerator
                    Dim deEvrak As DictionaryEntry

                    'Seçilen mailler birleþtirilerek mail list'i hazýrlanýyor
                    While deEvraklar.MoveNext
                        deEvrak = CType(deEvraklar.Current, DictionaryEntry)
                        strMail += IIf(strMail = "", "", ";") & deEvrak.Value
                    End While
                End If
            End Using
        End If

        If strMail = "" Then
            MsgBox("Mail seçiniz!", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "UYARI")
            Exit Sub
        End If

        If dsListe.Tables(0).Rows.Count = 0 Then
            MsgBox("Liste boş!", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "UYARI")
            Exit Sub
        End If

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strBody As String = SiparisMailHazirla()

        If strBody <> "" Then
            If MailGonder_2(pstrGnParMailFromInfo, strMail, Me.txtEvrakSeri.Text.Trim & " - " & Me.txtEvrakNo.Text.Trim, strBody, Nothing) = True Then
                Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Mail gönderildi!", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "MAİL")
            Else
                Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Mail gönderilemedi!", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "UYARI")
            End If
        Else
            Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Mail oluşturulamadı!", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "UYARI")
        End If
    End Sub
#End Region

#Region "Prosedör btnMail_Click"
    Private Sub btnMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMail.Click
        Call Button_Mail()
    End Sub
#End Region

#Region "Function SiparisMailHazirla"
    ''' <summary>
    ''' Sipariþ isteri mail gönderiyi hazýrlama
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SiparisMailHazirla() As String
        ' Builds an HTML body from the report rows, taking the header from the first row. An empty
        ' or missing result returns an empty string, which Button_Mail reports as a failure.
        Dim dsHarRap As DataSet
        Dim strSQL As String
        Dim objPrm() As Object

        Dim strBody As String = ""

        strSQL = ""
        ReDim objPrm(3)

        strSQL &= "@SERI"
        objPrm(0) = Me.txtEvrakSeri.Text.Trim

        strSQL &= "|@NO"
        objPrm(1) = CInt(Me.txtEvrakNo.Text.Trim)

        strSQL &= "|@TIP"
        objPrm(2) = 0

        strSQL &= "|@CINS"
        If objPrm(0) = "EBI" Then
            objPrm(3) = 3
        Else
            objPrm(3) = 0
        End If

        dsHarRap = WebServisIslem(0, "sp_EB_SiparisRaporSec_3", strSQL, objPrm)
        If Not dsHarRap Is Nothing Then
            If dsHarRap.Tables(0).Rows.Count > 0 Then
                Dim dtbMailHazirla As DataTable
                Dim dtrMailHazirla As DataRow
                Dim i As Integer

                Dim dblGenelToplam As Double 'Harf ve grup toplamlarý
                Dim strGrupAdi1 As String = "" 'grup düzgün toplam almak için kullanýlýyor
                Dim strGrupAdi2 As String = "" 'grup düzgün toplam almak için kullanýlýyor

                dtbMailHazirla = dsHarRap.Tables(0)
                dtrMailHazirla = dtbMailHazirla.Rows(0)
                strBody &= "<body><table style='width: 600px; font-size: 8pt; font-family: Tahoma;' border='0' cellpadding='0' cellspacing='0'>"
                strBody &= "<tr style='font-weight: bold;text-align: center;'><td colspan='4' valign='top'>ALINAN SİPARİŞ</td></tr>"
                strBody &= "<tr style='font-weight: bold;'>" & _
                                "<td colspan='2'>" & dtrMailHazirla.Item("SERI") & " - " & dtrMailHazirla.Item("NO").ToString & "</td>" & _
                                "<td style='text-align: right;padding-right: 5px;'>TARİH</td>" & _
                                "<td style='text-align: right;'>" & Format(dtrMailHazirla.Item("TARIH"), "dd.MM.yyyy") & "</td>" & _
                                "</tr>"
                strBody &= "<tr style='font-weight: bold;'>" & _
                                "<td colspan='4' valign='top'>" & dtrMailHazirla.Item("MUSTERI") & "</td>" & _
                                "</tr>"
                strBody &= "<tr style='font-weight: bold;'>" & _
                                "<td colspan='4' valign='top'>" & dtrMailHazirla.Item("ACIKLAMA") & "</td>" & _
                                "</tr>"
                strBody &= "<tr style='height: 20px;'><td colspan='4'></td></tr>"
                strBody &= "<tr style='font-weight: bold;'><td style='width: 150px;'>KODU</td><td style='width: 250px;'>ADI</td><td style='width: 150px;text-align: right;'>MİKTAR</td><td style='width: 50px;;text-align: right;'>BİRİM</td></tr>"
                strBody &= "<tr style='height: 2px;'><td colspan='4'><hr/></td></tr>"
                dtrMailHazirla = Nothing

                'Ana grup ve alt grup kontrolü yaparak toplam harflerini yazdýrýyor
                For i = 0 To dsHarRap.Tables(0).Rows.Count - 1
                    dtrMailHazirla = dsHarRap.Tables(0).Rows(i)
                    If strGrupAdi1 = "" Or strGrupAdi1 <> dtrMailHazirla.Item("ALTGRUP") Then
                        If dblGenelToplam <> 0 Then
                            strBody = strBody & "<tr style='font-weight: bold;'><td style='width: 150px;'></td><td style='width: 250px;'></td><td style='width: 150px;text-align: right;'>" & Format(dblGenelToplam, "N0") & "</td><td style='width: 50px;'></td></tr>"
                            dblGenelToplam = 0
                        End If
                        strGrupAdi2 = ""
                        strGrupAdi1 = dtrMailHazirla.Item("ALTGRUP")
                        strBody &= "<tr style='font-weight: bold;'><td colspan='4'>" & dtrMailHazirla.Item("ALTGRUP") & "</td></tr>"
                    End If

                    If strGrupAdi2 = "" Or strGrupAdi2 <> dtrMailHazirla.Item("GRUPADI") Then
                        ' A subtotal that comes to zero is never written, so a group whose
                        ' quantities cancel out has no total row.
                        If dblGenelToplam <> 0 Then
                            strBody = strBody & "<tr style='font-weight: bold;'><td style='width: 150px;'></td><td style='width: 250px;'></td><td style='width: 150px;text-align: right;'>" & Format(dblGenelToplam, "N0") & "</td><td style='width: 50px;'></td></tr>"
                            dblGenelToplam = 0
                        End If
                        strGrupAdi2 = dtrMailHazirla.Item("GRUPADI")
                        strBody &= "<tr style='font-weight: bold;'><td colspan='4' style='padding-left: 5px;'>" & dtrMailHazirla.Item("GRUPADI") & "</td></tr>"
                    End If
                    strBody &= "<tr>" & _
                                    "<td style='width: 150px;padding-left: 10px;border-bottom: gray 1px solid;'>" & dtrMailHazirla.Item("STOKKODU") & "</td>" & _
                                    "<td style='width: 250px;border-bottom: gray 1px solid;'>" & dtrMailHazirla.Item("KISAADI") & "</td>" & _
                                    "<td style='width: 150px;text-align: right;border-bottom: gray 1px solid;'>" & Format(dtrMailHazirla.Item("MIKTAR"), "N0") & "</td>" & _
                                    "<td style='width: 50px;text-align: right;border-bottom: gray 1px solid;'>" & dtrMailHazirla.Item("BIRIM") & "</td>" & _
                                    "</tr>"
                    ' Quantities are added unrounded, while the "N0" format rounds each shown
                    ' value to a whole number.
                    dblGenelToplam = dblGenelToplam + dtrMailHazirla.Item("MIKTAR")
                    dtrMailHazirla = Nothing
                Next i
                'Döngüde alt grup sonu toplamý alamadýðý için dýþarýda alma yapýyor
                If dblGenelToplam <> 0 Then
                    strBody = strBody & "<tr style='font-weight: bold;'><td style='width: 150px;'></td><td style='width: 250px;'></td><td style='width: 150px;text-align: right;'>" & Format(dblGenelToplam, "N0") & "</td><td style='width: 50px;'></td></tr>"
                    dblGenelToplam = 0
                End If
                strBody &= "</table></body>"
            End If
        End If
        Return strBody
    End Function
#End Region

#Region " Windows Form Designer generated code "
#End Region

End Class
#End Region
#Region "Namespace Son: TORTALIX"
End Namespace
#End Region
