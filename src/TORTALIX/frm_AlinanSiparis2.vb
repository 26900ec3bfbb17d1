' Implements a scanner-driven order entry screen. The user fills a document header on the first
' tab, then scans barcodes on the second tab to add, reduce or delete order lines, and can reopen,
' print, mail or delete a whole document. Each line change goes to the server first through Sakla,
' and SaklaSonuc copies the accepted change into the local SIPARIS table behind the grid. A scan
' passes through BarkodOkundu, BarkoddanStokGetir, an optional StokPartiGetir and then
' ListedeVarYok, which points the shared field dr at a row before ListeyeEkle, Button_Cikar or
' Button_SatirSil may run. BarkodTemizle ends each scan cycle, and Temizle resets everything for a
' new document.
Imports System.Data
Imports System.Drawing
Imports DataGridCustomColumns
Imports TORTALIX.mod_Genel

Namespace TORTALIX
Public Class frm_AlinanSiparis2


#Region " Variables "
    ''' <summary>
    ''' Local line table named SIPARIS, keyed on BARKOD plus PARTI KODU. DatasetTabloHazirla
    ''' replaces it, and EvrakGetir replaces it again with the server's copy.
    ''' </summary>
    Private dsListe As DataSet
    Private mstrCariKodu As String = "120.MM.000"
    ''' <summary>
    ''' Only passed to CariAdiGetir in Temizle; nothing else in this form reads it.
    ''' </summary>
    Private mintCariOpNo As Integer = 0
    ''' <summary>
    ''' Line number returned by the service for the last saved line. Temizle resets it to -1.
    ''' </summary>
    Private mintSatirNo As Integer = -1
    ''' <summary>
    ''' Server sequence number of the open document; 0 means none exists yet. Sakla forces it back
    ''' to 0 whenever the local list is empty, so the next save starts a fresh document. It is set
    ''' from the save reply or from SIRA NO when a document is loaded.
    ''' </summary>
    Private mintEvrakSiraNo As Integer = 0
    Private mintBirimPntr As Integer = 0

    ''' <summary>
    ''' Stock of the current scan. An empty stock code means there is no valid scan, and the add,
    ''' reduce and quantity handlers then return without doing anything.
    ''' </summary>
    Private mstrStokKodu As String = ""
    Private mstrBarkod As String = ""
    Private mstrStokAdi As String = ""
    ''' <summary>
    ''' Mirrors chkMiktar. When True, each valid scan is added at once with whatever txtMiktar
    ''' holds, and the quantity and action panels stay hidden.
    ''' </summary>
    Private mblnMiktarOtomatik As Boolean = False
    ''' <summary>
    ''' Temizle resets it to False, and Sakla passes it to the save call. SaklaSonuc checks it after
    ''' every save, and while it is False the header is locked and the entry panels are hidden. It
    ''' also enables btnSec in the grid.
    ''' </summary>
    Private mblnTeslimatKontrol As Boolean = False
    ''' <summary>
    ''' True when the looked-up stock has DETAY TAKIP equal to 2. A parti must then be resolved
    ''' before the line is matched against the list.
    ''' </summary>
    Private mblnStokPartiLotTakip As Boolean = False
    ''' <summary>
    ''' Parti code of the current scan and the second half of the table key. Stocks without lot
    ''' tracking keep it empty, and that empty value is itself a valid key part.
    ''' </summary>
    Private mstrPartiKodu As String = ""
    Private mintLotNo As Integer = 0
    Private mstrBirim As String = ""
    ''' <summary>
    ''' Row the current scan works on: the existing row, or a detached row made by NewRow in
    ''' ListedeVarYok. SaklaSonuc writes into it and Button_SatirSil reads its key. BarkodTemizle
    ''' sets it to Nothing, so those callers need ListedeVarYok to have run since the last clear.
    ''' </summary>
    Private dr As System.Data.DataRow
#End Region

    Public Sub New()
        InitializeComponent()
        ' The window state comes from the shared setting intWindowsState.
        WindowState = CType(intWindowsState, FormWindowState)
    End Sub

#Region " Functions And Subs "

    ''' <summary>
    ''' F3 leads to the same confirmed exit as btnCikis.
    ''' </summary>
    Private Sub frm_AlinanSiparis_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
            Exit Sub
        End If
    End Sub

    Private Sub frm_Siparis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When intWindowsState is 2, the total label sits at the top right of the tab control;
        ' otherwise it sits at the bottom right. It is inset 5 pixels either way.
        If intWindowsState = 2 Then
            lblToplam.Location = New Point(TabControl1.Right - lblToplam.Width - 5, TabControl1.Top + 5)
        Else
            lblToplam.Location = New Point(TabControl1.Right - lblToplam.Width - 5, TabControl1.Bottom - lblToplam.Height - 5)
        End If

        ' Order matters here. The grid style is prepared before any table is bound, and the
        ' warehouse combo is filled before Temizle, which selects its first item.
        GridKolonHazirla()
        mod_Genel.KullaniciParametreAl()

        ' Without a currency list no header can be completed, so the form closes at once.
        If Not ComboDovizDoldur() Then
            Me.Close()
            Exit Sub
        End If
        ComboDepoDoldur()
        ' The table must exist before Temizle clears its rows and the user starts scanning.
        DatasetTabloHazirla()
        Temizle()
        txtEvrakSeri.Focus()
    End Sub

    ''' <summary>
    ''' Builds an empty SIPARIS table and binds the grid to its default view. The composite key
    ''' keeps one row per barcode and parti pair, so a repeat scan updates that row instead of
    ''' adding another.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Try

            dsListe = New DataSet
            dsListe.Tables.Add("SIPARIS")
            With dsListe.Tables("SIPARIS")
                .Columns.Add("SATIR NO", Type.GetType("System.Int32"))
                .Columns.Add("BARKOD", Type.GetType("System.String"))
                .Columns.Add("PARTI KODU", Type.GetType("System.String"))
                .Columns.Add("LOT NO", Type.GetType("System.String"))
                .Columns.Add("STOK KODU", Type.GetType("System.String"))
                .Columns.Add("STOK ADI", Type.GetType("System.String"))
                ' A default of 0 keeps new rows numeric for the sum in ToplamMiktar.
                .Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0

                ' Rows.Contains and Rows.Find elsewhere in this form rely on this key, with
                ' barcode first and parti second.
                .PrimaryKey = New DataColumn() {.Columns("BARKOD"), .Columns("PARTI KODU")}
            End With

            Dim dv As DataView = dsListe.Tables(0).DefaultView
            ' The view cannot delete rows, so rows leave the grid only through Button_SatirSil
            ' after the server confirms. Sorting by SATIR NO shows lines in the order the server
            ' numbered them.
            dv.AllowDelete = False
            ' Sort key for a new document; EvrakGetir sorts a loaded one by STOK KODU instead.
            dv.Sort = "SATIR NO"

            grdListe.DataSource = dv
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & ControlChars.NewLine _
                & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Defines the grid columns in this order: Barkod, Kodu, Adı, Parti, Lot, Miktar. The visible
    ''' widths are 35, 20, 20 and 25 percent of the grid width; a 240-pixel grid gives 84, 48, 48
    ''' and 60 pixels. Barkod and Lot have width 0 and are hidden, but they stay in the style, so
    ''' Button_Sec can still read column 0 and column 3.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Dim clrAlternating As System.Drawing.Color
        Try
            clrAlternating = mod_Genel.pclrAlternate

            grdTableStyle.GridColumnStyles.Clear()

            Dim TextCol As New DataGridCustomTextBoxColumn With _
            {.Owner = grdListe, .HeaderText = "Barkod", .MappingName = "BARKOD", .Width = 0, .AlternatingBackColor = clrAlternating, .ReadOnly = True}
            grdTableStyle.GridColumnStyles.Add(TextCol)

            Dim TextCol2 As New DataGridCustomTextBoxColumn With _
            {.Owner = grdListe, .HeaderText = "Kodu", .MappingName = "STOK KODU", .Width = (grdListe.Width * 35 / 100), .AlternatingBackColor = clrAlternating, .ReadOnly = True}
            grdTableStyle.GridColumnStyles.Add(TextCol2)

            Dim TextCol1 As New DataGridCustomTextBoxColumn With _
            {.Owner = grdListe, .HeaderText = "Adı", .MappingName = "STOK ADI", .Width = (grdListe.Width * 20 / 100), .AlternatingBackColor = clrAlternating, .ReadOnly = True}
            grdTableStyle.GridColumnStyles.Add(TextCol1)

            Dim TextCol4 As New DataGridCustomTextBoxColumn With _
            {.Owner = grdListe, .HeaderText = "Parti", .MappingName = "PARTI KODU", .Width = (grdListe.Width * 20 / 100), .AlternatingBackColor = clrAlternating, .ReadOnly = True}
            grdTableStyle.GridColumnStyles.Add(TextCol4)

            Dim TextCol3 As New DataGridCustomTextBoxColumn With _
            {.Owner = grdListe, .HeaderText = "Lot", .MappingName = "LOT NO", .Width = 0, .AlternatingBackColor = clrAlternating, .ReadOnly = True}
            grdTableStyle.GridColumnStyles.Add(TextCol3)

            Dim TextCol5 As New DataGridCustomTextBoxColumn With _
            {.Owner = grdListe, .HeaderText = "Miktar", .MappingName = "MIKTAR", .Format = "#,##0.00", .Width = (grdListe.Width * 25 / 100), .Alignment = HorizontalAlignment.Right, .AlternatingBackColor = clrAlternating, .ReadOnly = True}
            grdTableStyle.GridColumnStyles.Add(TextCol5)

            ' The style applies only to a table named SIPARIS, which is why EvrakGetir renames the
            ' table it loads.
            grdTableStyle.MappingName = "SIPARIS"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & ControlChars.NewLine _
                & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Asks the server for the next document number of the typed series whenever the series box
    ''' loses focus. A Nothing result empties the number box.
    ''' </summary>
    Private Sub EvrakNoGetir()
        Dim strParam As String = ""
        Dim objDegerler(2) As Object
        ' Parameter names build up as a pipe-separated list whose positions match the objDegerler
        ' indexes; every service call in this form follows this pattern.
        strParam = strParam & "@SERI"
        objDegerler(0) = txtEvrakSeri.Text
        strParam = strParam & "|@TIP"
        objDegerler(1) = 0
        strParam = strParam & "|@CINS"
        ' Series EBI uses CINS 3 and every other series uses 0. Every document-level call in this
        ' form applies the same rule.
        If objDegerler(0) = "EBI" Then
            objDegerler(2) = 3
        Else
            objDegerler(2) = 0
        End If

        Dim ds As DataSet = WebServisIslem(0, "sp_EB_SiparisMikroEvrakNoSec", strParam, objDegerler)
        If Not ds Is Nothing Then txtEvrakNo.Text = CStr(ds.Tables(0).Rows(0).Item(0)) Else txtEvrakNo.Text = ""
    End Sub

    Private Sub ComboDepoDoldur()
        Dim strParam As String = "@DEPOLAR"
        Dim objDegerler(0) As Object
        ' The warehouse list is limited to the pstrParamSipDepo setting.
        objDegerler(0) = mod_Genel.pstrParamSipDepo

        cmbDepo.DataSource = Nothing
        Try
            Dim ds As DataSet = WebServisIslem(0, "sp_EB_DepoSecNodan", strParam, objDegerler)
            If Not ds Is Nothing Then
                cmbDepo.DataSource = ds.Tables(0)
                cmbDepo.DisplayMember = "DEPO ADI"
                cmbDepo.ValueMember = "DEPO NO"
                ' Nothing is selected here; Temizle later picks the first warehouse.
                cmbDepo.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox("Hata! Blok:ComboDepoDoldur" & ControlChars.NewLine & "Mesaj:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False on a Nothing result or any exception, and Load then closes the form.
    ''' </summary>
    Private Function ComboDovizDoldur() As Boolean
        Try
            Dim ds As DataSet = WebServisIslem(0, "sp_EB_DovizGetir_1", "", Nothing)
            If Not ds Is Nothing Then
                cmbDoviz.DataSource = ds.Tables(0)
                cmbDoviz.DisplayMember = "ADI"
                cmbDoviz.ValueMember = "DOVIZNO"
                cmbDoviz.SelectedIndex = -1
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Adds MIKTAR over every row not marked Deleted and formats the sum with two decimals. For
    ''' example, rows of 2.5 and 3 give 5.5. Any exception returns "0,00", the same text Temizle
    ''' puts in the label.
    ''' </summary>
    Private Function ToplamMiktar() As String
        Dim dblToplam As Double = 0
        Try
            Dim iMP As Integer
            For iMP = 0 To dsListe.Tables(0).Rows.Count - 1
                If dsListe.Tables(0).Rows(iMP).RowState <> DataRowState.Deleted Then dblToplam += dsListe.Tables(0).Rows(iMP)("MIKTAR")
            Next

            Return FormatNumber(dblToplam, 2)
        Catch ex As Exception
            Return "0,00"
        End Try
    End Function

    ''' <summary>
    ''' Resets the form for a new document. It exits early, changing nothing, when VersiyonKontrol
    ''' fails or pblnGuncelle is set.
    ''' </summary>
    Private Sub Temizle()
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle Then Exit Sub

        dtpTarih.Enabled = pblnParamUrtTarihEnabled
        Dim dteEvrakTarihi As Date = ServerTarihi()
        ' An unset server date closes the form instead of allowing entry without a document date;
        ' otherwise the time part is dropped.
        If dteEvrakTarihi = Nothing Then
            Me.Close()
            Exit Sub
        Else
            dteEvrakTarihi = dteEvrakTarihi.Date
        End If
        lblToplam.Text = "0,00"
        mintSatirNo = -1
        mintEvrakSiraNo = 0
        ' The series, customer and customer-picker visibility come from the order defaults in
        ' mod_Genel.
        txtEvrakSeri.Text = mod_Genel.pstrParamSipSeri

        txtEvrakNo.Text = ""
        dtpTarih.Value = dteEvrakTarihi

        mstrCariKodu = mod_Genel.pstrParamSipCari
        txtCariKodu.Text = mod_Genel.pstrParamSipCari
        btnCari.Visible = mod_Genel.pblnParamSipCariPen

        txtCariAdi.Text = ""
        txtAciklama.Text = ""
        txtCariAdi.Text = ""

        cmbDoviz.SelectedIndex = -1
        ' A default customer is checked through CariAdiGetir, which supplies its name and
        ' currency. On failure the customer is cleared, so KontrolEvrakAnaBaslik will ask for one.
        If mod_Genel.pstrParamSipCari <> "" Then
            Dim strCariKod As String = txtCariKodu.Text.Trim
            Dim strCariAdi As String = txtCariAdi.Text
            Dim strDoviz As String = cmbDoviz.SelectedValue
            Dim blnResult As Boolean = CariAdiGetir(strCariKod, 0, strCariAdi, strDoviz, mintCariOpNo)
            ' The currency comes back as a string and is converted to match the integer DOVIZNO
            ' value member.
            If blnResult Then cmbDoviz.SelectedValue = CInt(strDoviz)
            txtCariAdi.Text = strCariAdi
            If Not blnResult Then
                mstrCariKodu = ""
                txtCariAdi.Text = ""
                txtCariKodu.Text = ""
                cmbDoviz.SelectedIndex = -1
            End If
        End If
        If cmbDepo.Items.Count > 0 Then cmbDepo.SelectedIndex = 0 Else cmbDepo.SelectedIndex = -1

        mblnTeslimatKontrol = False

        ' Line entry stays disabled until the header passes KontrolEvrakAnaBaslik when the user
        ' switches to tab 1.
        pnlListeyeEkle.Enabled = False
        pnlEvrak.Enabled = True

        btnEvrakSil.Enabled = False
        btnYazdir.Enabled = False
        txtMiktar.Text = "1"

        TabControl1.SelectedIndex = 0

        ' The Nothing check lets Temizle run even when no table has been built.
        If Not dsListe Is Nothing Then dsListe.Tables(0).Rows.Clear()
        BarkodTemizle()
        txtEvrakSeri.Focus()
    End Sub

    ''' <summary>
    ''' Ends one scan cycle by clearing the stock, parti and dr state and resetting buttons and
    ''' panels. It leaves txtMiktar alone, so automatic mode adds the same quantity on every scan.
    ''' </summary>
    Private Sub BarkodTemizle()
        dr = Nothing

        lblOncekiMiktar.Text = ""
        mintBirimPntr = 0
        mstrBarkod = ""
        mstrStokKodu = ""
        mstrStokAdi = ""
        mstrPartiKodu = ""
        mintLotNo = 0
        txtBarkod.Text = ""
        txtParti.Text = ""
        txtParti.Tag = 0
        pnlMiktar.Enabled = False
        pnlBarkod.Visible = True
        ' In automatic mode the quantity and action panels stay hidden.
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        pnlIslemler.Visible = Not mblnMiktarOtomatik
        btnEkle.Enabled = False
        btnCikar.Enabled = False
        btnSil.Enabled = False
        btnSec.Enabled = False
        txtBarkod.Focus()
    End Sub

#End Region


    Private Sub txtBarkod_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.GotFocus
        inputPanel1.Enabled = True
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        ' Key code 13 is Enter.
        If e.KeyCode = 13 Then
            BarkodOkundu()
        End If
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' The keystroke is swallowed whenever RestrictTxtDecimal returns True.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Looks up the stock for a barcode. The stock state is cleared first so a failed lookup leaves
    ''' nothing stale. It returns True only when a row comes back. The not-found branch shows a
    ''' message and ends with the function's default False, and a Nothing result returns False
    ''' explicitly.
    ''' </summary>
    Private Function BarkoddanStokGetir(ByVal strBar As String) As Boolean
        mstrStokKodu = ""
        mstrStokAdi = ""
        mstrBarkod = ""
        mstrPartiKodu = ""
        mintLotNo = 0
        mintBirimPntr = 0

        Dim strParam As String = "@BARKOD"
        Dim objDegerler(0) As Object
        objDegerler(0) = strBar

        Dim ds As DataSet = WebServisIslem(0, "sp_EB_BarkoddanStokSec", strParam, objDegerler)

        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    mstrBarkod = strBar
                    mstrStokKodu = .Item("STOK KODU")
                    mstrStokAdi = .Item("STOK ADI")
                    mstrBirim = .Item("BIRIM")
                    mintBirimPntr = .Item("BIRIM PNTR")
                    ' A unit pointer of 0 is stored as 1, so @BIRIMPNTR is never 0 for a found
                    ' stock.
                    If mintBirimPntr = 0 Then mintBirimPntr = 1
                    pnlMiktar.Enabled = True
                    mblnStokPartiLotTakip = (.Item("DETAY TAKIP") = 2)
                End With
                Return True
            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        Else
            MsgBox(strBar & "barkodlu stok okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Return False
        End If
    End Function

    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        ' Selecting all the text lets a new quantity replace the old one. The input panel opens
        ' only in manual mode.
        txtMiktar.Select(0, txtMiktar.TextLength)
        inputPanel1.Enabled = Not chkMiktar.Checked
    End Sub

    ''' <summary>
    ''' Normalises the typed quantity before judging it. Each rewrite of Text raises this event
    ''' again, and the corrected text then passes through the same checks.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            ' An empty box or a lone comma becomes "1".
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If

            ' A two-character value with a leading zero and no comma loses the zero, so "05"
            ' becomes "5".
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If

            ' A second comma is removed by cutting the last character, so "1,2," becomes "1,2".
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
            Dim dblMiktar As Double = 0
            btnEkle.Enabled = False
            btnCikar.Enabled = False
            ' Add is enabled only for a positive quantity with a current stock, and reduce only
            ' when the barcode and parti pair is already listed. A parse failure is swallowed and
            ' leaves both buttons disabled.
            If mstrStokKodu = "" Then Exit Sub
            Try
                dblMiktar = Convert.ToDouble(.Text)
                If dblMiktar > 0 Then
                    btnEkle.Enabled = True
                    Dim blnFind As Boolean = False
                    Dim objDegerler(1) As Object
                    objDegerler(0) = txtBarkod.Text.Trim
                    objDegerler(1) = txtParti.Text.Trim
                    blnFind = dsListe.Tables(0).Rows.Contains(objDegerler)
                    If blnFind Then
                        btnCikar.Enabled = True
                    End If
                End If
            Catch ex As Exception

            End Try
        End With
    End Sub

    Private Sub btnCari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCari.Click
        Button_Cari()
    End Sub

    ''' <summary>
    ''' Opens the customer list with empty filters. On OK it copies the code, the title and the
    ''' customer's currency into the header.
    ''' </summary>
    Private Sub Button_Cari()
        Cursor.Current = Cursors.WaitCursor
        Using frm As New frm_CariListe
            frm.pstrKodu = ""
            frm.pstrUnvani = ""
            frm.pintTip = 0
            frm.Owner = Me
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtCariKodu.Text = frm.pstrKodu
                txtCariAdi.Text = frm.pstrUnvani
                mstrCariKodu = frm.pstrKodu
                cmbDoviz.SelectedValue = frm.pintDvzCinsi
                txtCariAdi.Focus()
            End If
        End Using
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        ' Closing always asks for confirmation first.
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Adds the typed quantity to the current scan. If the pair is already listed, the new total is
    ''' sent under that row's SATIR NO: a row of 5 with 2 typed sends 7. A new line sends -1. The
    ''' scan is cleared afterwards in every case.
    ''' </summary>
    Private Sub ListeyeEkle()
        Try


            Dim dblMiktar As Double = 0
            If mstrStokKodu = "" Then Exit Sub
            Cursor.Current = Cursors.WaitCursor

            Try
                dblMiktar = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblMiktar = 0
            End Try

            ' A zero or unreadable quantity is refused, and the scan is dropped.
            If dblMiktar = 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                BarkodTemizle()
                Exit Sub
            End If

            Dim intSatNo As Integer = -1

            Dim blnFind As Boolean = False

            Dim objDegerler(1) As Object
            objDegerler(0) = mstrBarkod
            objDegerler(1) = mstrPartiKodu
            blnFind = dsListe.Tables(0).Rows.Contains(objDegerler)

            If blnFind Then
                ' dr is the found row here, because ListedeVarYok ran for this scan.
                intSatNo = dr("SATIR NO")
                dblMiktar += dr("MIKTAR")
            Else
                intSatNo = -1
            End If

            Sakla(blnFind, intSatNo, dblMiktar)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & ControlChars.NewLine _
            & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtEvrakSeri_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakSeri.GotFocus
        txtEvrakSeri.Select(0, txtEvrakSeri.TextLength)
    End Sub

    Private Sub txtEvrakSeri_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakSeri.LostFocus
        ' Leaving the series box fetches the next number, which replaces any number already in the
        ' box.
        EvrakNoGetir()
    End Sub

    Private Sub chkMiktar_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        ' Switching mode re-syncs the panels and drops the scan in progress.
        mblnMiktarOtomatik = chkMiktar.Checked
        pnlIslemler.Visible = Not mblnMiktarOtomatik
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        BarkodTemizle()
    End Sub

    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter toggles the box, so the mode can be switched from the keyboard.
            chkMiktar.Checked = Not chkMiktar.Checked
        End If
    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        ' Starts a new document with a full reset.
        Temizle()
        txtEvrakSeri.Focus()
    End Sub

    ''' <summary>
    ''' Sends one line change to the server and waits for the reply. It then passes the reply, the
    ''' quantity and whether the row already existed to SaklaSonuc, which updates the local table.
    ''' </summary>
    Private Sub Sakla(ByVal blnListedeVar As Boolean, ByVal intSatNo As Integer, ByVal dblMiktar As Double)

        ' An empty list means a new document, so sequence 0 is sent.
        If dsListe.Tables(0).Rows.Count = 0 Then mintEvrakSiraNo = 0

        ' The array holds 15 values, indexes 0 to 14, matching the 15 names in strParam.
        Dim objDegerler(14) As Object
        Dim ar As IAsyncResult
        Dim strParam As String = ""
        Dim strSonuc As String
        Try
            strParam = ""
            ReDim Preserve objDegerler(14)
            strParam = strParam & "@FIRMANO"
            objDegerler(0) = pintFirmaNo
            strParam = strParam & "|@EVRAKNOSERI"
            objDegerler(1) = txtEvrakSeri.Text
            strParam = strParam & "|@EVRAKNOSIRA"
            objDegerler(2) = mintEvrakSiraNo
            strParam = strParam & "|@HARTARIH"
            objDegerler(3) = dtpTarih.Value.Date
            strParam = strParam & "|@MUSTERIKODU"
            objDegerler(4) = mstrCariKodu
            strParam = strParam & "|@DVZCINS"
            ' The currency is sent as the combo index. EvrakGetir restores it the same way from
            ' DOVIZ, so the order of the currency list must stay fixed.
            objDegerler(5) = cmbDoviz.SelectedIndex
            strParam = strParam & "|@DEPO"
            objDegerler(6) = cmbDepo.SelectedValue
            strParam = strParam & "|@SATIRNO"
            ' New lines send -1; existing lines send their own SATIR NO.
            objDegerler(7) = intSatNo
            strParam = strParam & "|@STOKKODU"
            objDegerler(8) = mstrStokKodu
            strParam = strParam & "|@PARTIKODU"
            objDegerler(9) = mstrPartiKodu
            strParam = strParam & "|@LOTNO"
            objDegerler(10) = mintLotNo
            strParam = strParam & "|@MIKTAR"
            objDegerler(11) = dblMiktar
            strParam = strParam & "|@USERNO"
            objDegerler(12) = pintUserNo
            strParam = strParam & "|@BIRIMPNTR"
            objDegerler(13) = mintBirimPntr
            strParam = strParam & "|@ACIKLAMA"
            objDegerler(14) = txtAciklama.Text.Trim

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! İşlem iptal edildi." & ControlChars.NewLine _
            & "Blok:SaklaAtama" & ControlChars.NewLine _
            & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Exit Sub
        End Try

        ' CInt on the document number needs a numeric value. Otherwise the exception reaches the
        ' Try block of ListeyeEkle or Button_Cikar, which shows it.
        ar = FenbedorWebService.BeginSiparisEkleGuncelle_PL(mstrStokKodu, mintBirimPntr, dblMiktar, mblnTeslimatKontrol, _
                           txtEvrakSeri.Text, CInt(txtEvrakNo.Text.Trim), 0, CInt(IIf(txtEvrakSeri.Text.Trim = "EBI", 3, 0)), _
                           strParam, objDegerler, Nothing, Nothing)
        ' Waiting on the handle blocks this thread until the call ends, so the Begin/End pair
        ' behaves like a synchronous call.
        ar.AsyncWaitHandle.WaitOne()
        strSonuc = FenbedorWebService.EndSiparisEkleGuncelle_PL(ar, mblnTeslimatKontrol)
        SaklaSonuc(strSonuc, dblMiktar, blnListedeVar)
    End Sub

    Private Sub SaklaSonuc(ByVal strSonuc As String, ByVal dblMiktar As Double, ByVal blnListedeVar As Boolean)
        Cursor.Current = Cursors.Default
        If Not strSonuc.StartsWith("*") Then
            Dim vSonuc() As String = strSonuc.Split("|")
            If CInt(vSonuc(0)) > 0 Then
                mintEvrakSiraNo = CInt(vSonuc(0))
                mintSatirNo = CInt(vSonuc(1))
                txtEvrakNo.Text = mintEvrakSiraNo.ToString
                btnEvrakSil.Enabled = True
                btnYazdir.Enabled = True

                ' An existing row only gets its new total. A new row is filled and added, and the
                ' key must be unused or Rows.Add throws.
                If blnListedeVar Then
                    dr("MIKTAR") = dblMiktar
                Else
                    With dr
                        .Item("SATIR NO") = mintSatirNo
                        .Item("BARKOD") = mstrBarkod
                        .Item("STOK KODU") = mstrStokKodu
                        .Item("STOK ADI") = mstrStokAdi
                        .Item("PARTI KODU") = mstrPartiKodu
                        .Item("LOT NO") = mintLotNo
                        .Item("MIKTAR") = dblMiktar
                    End With
                    dsListe.Tables(0).Rows.Add(dr)
                End If
                lblToplam.Text = ToplamMiktar()

                ' The first line of a new document triggers EvrakHareketleri with code 0 and the
                ' new sequence number.
                If Not blnListedeVar AndAlso dsListe.Tables(0).Rows.Count = 1 Then EvrakHareketleri(4, 0, "", CStr(mintEvrakSiraNo), txtEvrakSeri.Text.Trim, "")

            Else
                MsgBox("Hata! İşlem iptal edildi." & ControlChars.NewLine _
                & "Blok:Sakla", MsgBoxStyle.Critical, "HATA")
            End If
        Else
            MsgBox(strSonuc, MsgBoxStyle.Exclamation, "UYARI")
        End If
        ' This runs whatever the outcome: while mblnTeslimatKontrol is False, the header and all
        ' entry panels are shut after a save.
        If mblnTeslimatKontrol = False Then
            btnSec.Enabled = False
            btnEvrakSil.Enabled = False
            pnlIslemler.Visible = False
            pnlBarkod.Visible = False
            pnlMiktar.Visible = False
            pnlEvrak.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes the scanned line on the server by its SATIR NO, which is read from dr, so
    ''' ListedeVarYok must have found the row.
    ''' </summary>
    Private Sub Button_SatirSil()
        Cursor.Current = Cursors.WaitCursor

        Dim strParam As String
        Dim objDegerler(4) As Object
        Dim ds As DataSet
        strParam = ""

        Try
            strParam = "@EVRAKNOSERI"
            objDegerler(0) = txtEvrakSeri.Text
            strParam = strParam & "|@EVRAKNOSIRA"
            objDegerler(1) = CInt(txtEvrakNo.Text)
            strParam = strParam & "|@TIP"
            objDegerler(2) = 0
            strParam = strParam & "|@CINS"
            If objDegerler(0) = "EBI" Then
                objDegerler(3) = 3
            Else
                objDegerler(3) = 0
            End If
            strParam = strParam & "|@SATIRNO"
            objDegerler(4) = dr("SATIR NO")

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! İşlem iptal edildi." & ControlChars.NewLine _
            & "Blok:SilAtama" & ControlChars.NewLine _
            & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            BarkodTemizle()
            Exit Sub
        End Try

        ds = WebServisIslem(1, "sp_EB_SiparisMikroSatirSil_1", strParam, objDegerler)

        If Not ds Is Nothing Then
            ' A negative result means failure; anything else removes the local row by its key and
            ' recalculates the total.
            If ds.Tables(0).Rows(0).Item(0) < 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Hata! İşlem iptal edildi." & ControlChars.NewLine _
                          & "Blok:Sil", MsgBoxStyle.Critical, "HATA")
            Else
                Dim objKey(1) As Object
                objKey(0) = dr("BARKOD")
                objKey(1) = dr("PARTI KODU")

                dsListe.Tables(0).Rows.Remove(dsListe.Tables(0).Rows.Find(objKey))
                dr = Nothing
                If grdListe.CurrentRowIndex >= 0 Then
                    grdListe.UnSelect(grdListe.CurrentRowIndex)
                End If
                lblToplam.Text = ToplamMiktar()
                ' Once the last line is gone, code 1 is logged and the sequence returns to 0, so
                ' the next save opens a new document.
                If dsListe.Tables(0).Rows.Count = 0 Then
                    EvrakHareketleri(4, 1, "", CStr(CInt(txtEvrakNo.Text)), txtEvrakSeri.Text.Trim, "")
                    mintEvrakSiraNo = 0
                End If
                Cursor.Current = Cursors.Default
                ' mstrStokKodu is still set at this point, because BarkodTemizle clears it only
                ' afterwards.
                MsgBox(mstrStokKodu & " silindi!", MsgBoxStyle.Information, "UYARI")
            End If
        End If
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Entering tab 1 validates the header; success unlocks line entry and freezes the header.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim blnResult As Boolean
        Select Case TabControl1.SelectedIndex
            Case 0

            Case 1
                blnResult = KontrolEvrakAnaBaslik()
                pnlListeyeEkle.Enabled = blnResult
                pnlEvrak.Enabled = Not blnResult
                txtBarkod.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the header fields one at a time. The first failure returns to tab 0, focuses the
    ''' faulty field and returns False.
    ''' </summary>
    Private Function KontrolEvrakAnaBaslik() As Boolean
        If mstrCariKodu = "" Then
            MsgBox("Cari seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            txtCariKodu.Focus()
            Return False
        End If

        If cmbDoviz.SelectedIndex = -1 Then
            MsgBox("Döviz cinsi seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            cmbDoviz.Focus()
            Return False
        End If


        If cmbDepo.SelectedIndex = -1 Then
            MsgBox("Depo seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            cmbDepo.Focus()
            Return False
        End If

        ' pstrYil is converted with CInt, and a document date in an earlier year is refused.
        If dtpTarih.Value.Year < CInt(pstrYil) Then
            MsgBox("Geçmiş yıla veri girilemez.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            dtpTarih.Focus()
            Return False
        End If

        ' Series EBI and DGT require a note.
        If txtEvrakSeri.Text = "EBI" Or txtEvrakSeri.Text = "DGT" Then
            If txtAciklama.Text = "" Then
                MsgBox("Açıklama giriniz!", MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                txtAciklama.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        ListeyeEkle()
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Selecting a cell highlights its whole row. Sec is enabled only while mblnTeslimatKontrol
        ' is True.
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        btnSec.Enabled = mblnTeslimatKontrol
    End Sub

    Private Sub grdListe_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyUp
    End Sub

    Private Sub btnEvrakNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakNo.Click
        Button_EvrakNo()
    End Sub

    ''' <summary>
    ''' Opens the document list filtered by series and CINS. On OK it copies the series and number
    ''' and loads that document.
    ''' </summary>
    Private Sub Button_EvrakNo()
        Cursor.Current = Cursors.WaitCursor
        Using frm As New frm_SiparisListe2
            frm.pstrEvrakSeri = txtEvrakSeri.Text.Trim
            frm.pstrCari = ""
            If txtEvrakSeri.Text.Trim = "EBI" Then
                frm.pintCins = 3
            Else
                frm.pintCins = 0
            End If
            frm.pintTip = 0
            frm.Owner = Me
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtEvrakSeri.Text = frm.pstrEvrakSeri
                txtEvrakNo.Text = frm.pintEvrakNo
                EvrakGetir()
            End If
        End Using
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtEvrakNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEvrakNo.KeyPress
        ' Only digits can be typed into the document number.
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

    Private Sub txtEvrakNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEvrakNo.KeyDown
        ' F2 opens the same document list as the button.
        If e.KeyCode = Keys.F2 Then
            Button_EvrakNo()
        End If
    End Sub

    ''' <summary>
    ''' Loads an existing document. dsListe is replaced by the server result, which is renamed
    ''' SIPARIS so the grid style applies and given the same barcode and parti key.
    ''' </summary>
    Private Sub EvrakGetir()
        dsListe = New DataSet
        DatasetTabloHazirla()
        Dim objDegerler(3) As Object
        Dim strParam As String = ""
        Try
            strParam = strParam & "@SERI"
            objDegerler(0) = txtEvrakSeri.Text
            strParam = strParam & "|@NO"
            objDegerler(1) = CInt(txtEvrakNo.Text)
            strParam = strParam & "|@TIP"
            objDegerler(2) = 0
            strParam = strParam & "|@CINS"
            objDegerler(3) = CInt(IIf(txtEvrakSeri.Text.Trim = "EBI", 3, 0))
        Catch ex As Exception
            ' An unreadable number resets the form.
            Temizle()
        End Try

        Try
            dsListe = WebServisIslem(0, "sp_EB_SiparisSec_1", strParam, objDegerler)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Sunucuya ulaşılamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Temizle()
        End Try

        If Not dsListe Is Nothing Then
            Dim dtListe As DataTable
            With dsListe.Tables(0)
                .TableName = "SIPARIS"
                .PrimaryKey = New DataColumn() {.Columns("BARKOD"), .Columns("PARTI KODU")}
            End With
            If dsListe.Tables(0).Rows.Count > 0 Then
                Try
                    dtListe = dsListe.Tables(0)
                    ' The header comes from the first row; every row carries the same header
                    ' columns.
                    mintEvrakSiraNo = dtListe.Rows(0).Item("SIRA NO")
                    dtpTarih.Value = dtListe.Rows(0).Item("TARIH")
                    mstrCariKodu = dtListe.Rows(0).Item("MUSTERI KODU")
                    txtCariKodu.Text = dtListe.Rows(0).Item("MUSTERI KODU")
                    txtCariAdi.Text = dtListe.Rows(0).Item("MUSTERI ADI")
                    ' The currency index is restored exactly as Sakla sends it.
                    cmbDoviz.SelectedIndex = dtListe.Rows(0).Item("DOVIZ")
                    cmbDepo.SelectedValue = dtListe.Rows(0).Item("DEPO")
                    txtAciklama.Text = dtListe.Rows(0).Item("ACIKLAMA")
                    Dim dv As DataView = dsListe.Tables(0).DefaultView
                    dv.AllowDelete = False
                    ' A loaded document is sorted by STOK KODU.
                    dv.Sort = "STOK KODU"

                    grdListe.DataSource = dv
                    pnlListeyeEkle.Enabled = True
                    btnEvrakSil.Enabled = True
                    btnYazdir.Enabled = True

                    pnlEvrak.Enabled = False
                    ' The view jumps straight to line entry, and the locked header stops further
                    ' edits.
                    TabControl1.SelectedIndex = 1
                    txtBarkod.Focus()

                    dtListe = Nothing
                    lblToplam.Text = ToplamMiktar()

                    ' Code 2 is logged when a document opens.
                    EvrakHareketleri(4, 2, "", CStr(CInt(txtEvrakNo.Text)), txtEvrakSeri.Text.Trim, "")
                Catch ex As Exception
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:EvrakGetir" & ControlChars.NewLine _
                    & "Mesaj:" & ex.Message, MsgBoxStyle.Information, "BİLGİ")
                    Temizle()
                End Try
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Evrak bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                Temizle()
                Exit Sub
            End If
        Else
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:EvrakGetir" & ControlChars.NewLine _
                   & "Mesaj:Sorgu hatası", MsgBoxStyle.Information, "BİLGİ")
            ' When the query fails, an empty table is rebuilt so the grid and key lookups still
            ' work.
            DatasetTabloHazirla()
            Temizle()
            Exit Sub
        End If
    End Sub

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_Yazdir()
    End Sub

    ''' <summary>
    ''' Prints the grouped order report to the current printer. The user and company values come
    ''' first, followed by the same document parameters used elsewhere. A True result logs code 6
    ''' and confirms; False or an exception logs code 7.
    ''' </summary>
    Private Sub Button_Yazdir()

        Cursor.Current = Cursors.WaitCursor
        Try
            KullaniciParametreAl()
            Dim objParamDegerler(5) As Object
            Dim strParameter As String = ""
            strParameter = "KULLANICI"
            objParamDegerler(0) = pstrUserName
            strParameter = strParameter & "|FIRMAADI"
            objParamDegerler(1) = pstrFirma
            strParameter = strParameter & "|@SERI"
            objParamDegerler(2) = txtEvrakSeri.Text.Trim
            strParameter = strParameter & "|@NO"
            objParamDegerler(3) = CInt(txtEvrakNo.Text)
            strParameter = strParameter & "|@TIP"
            objParamDegerler(4) = 0
            strParameter = strParameter & "|@CINS"
            objParamDegerler(5) = CInt(IIf(txtEvrakSeri.Text.Trim = "EBI", 3, 0))
            Dim blnSonuc As Boolean = RaporCrystal_2("rpt_AlinanSiparisGrupluPL.rpt", strParameter, pstrParamCurrentPrinter, 1, objParamDegerler)
            If blnSonuc = False Then
                EvrakHareketleri(4, 7, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
                Cursor.Current = Cursors.Default
            Else
                EvrakHareketleri(4, 6, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
                Cursor.Current = Cursors.Default
                MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
            End If
        Catch ex As Exception
            EvrakHareketleri(4, 7, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & ControlChars.NewLine _
            & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    Private Sub btnEvrakSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakSil.Click
        Button_EvrakSil()
    End Sub

    ''' <summary>
    ''' Deletes the whole document after confirmation. Only a returned 0 counts as success, and it
    ''' logs code 1 and resets the form. Any other result, or Nothing, leaves the screen unchanged.
    ''' </summary>
    Private Sub Button_EvrakSil()
        If MsgBox("Evrağı silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "EVRAK SİL") = MsgBoxResult.Yes Then
            Dim objDegerler(3) As Object
            Dim strParam As String = ""
            strParam = strParam & "@SERI"
            objDegerler(0) = txtEvrakSeri.Text.Trim
            strParam = strParam & "|@NO"
            objDegerler(1) = CInt(txtEvrakNo.Text.Trim)
            strParam = strParam & "|@TIP"
            objDegerler(2) = 0
            strParam = strParam & "|@CINS"
            If objDegerler(0) = "EBI" Then
                objDegerler(3) = 3
            Else
                objDegerler(3) = 0
            End If
            Dim ds As DataSet = WebServisIslem(1, "sp_EB_SiparisMikroSil_1", strParam, objDegerler)
            If Not ds Is Nothing Then
                If ds.Tables(0).Rows(0).Item(0) = 0 Then
                    EvrakHareketleri(4, 1, "", CStr(CInt(txtEvrakNo.Text)), txtEvrakSeri.Text.Trim, "")
                    MsgBox("Evrak silindi.", MsgBoxStyle.Information, "BİLGİ")
                    Temizle()
                End If
            End If
        End If
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts in the quantity box. F1 and F2 run only when their buttons are enabled,
    ''' so the button state also acts as the permission.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ListeyeEkle()
            Case Keys.Escape
                ' Escape toggles the on-screen input panel.
                inputPanel1.Enabled = Not inputPanel1.Enabled
            Case Keys.F1
                If btnCikar.Enabled Then Button_Cikar()
            Case Keys.F2
                If btnSil.Enabled Then Button_SatirSil()
        End Select
    End Sub

    ''' <summary>
    ''' Matches the scanned pair against the list and prepares dr. A listed pair shows its current
    ''' quantity after "Okt:" and enables add, delete and reduce. A new pair gets a detached row
    ''' with "Okt:" showing zero, and only add is enabled.
    ''' </summary>
    Private Sub ListedeVarYok()
        pnlIslemler.Enabled = True
        Dim blnFind As Boolean = False
        Dim objDegerler(1) As Object

        objDegerler(0) = mstrBarkod
        objDegerler(1) = mstrPartiKodu
        blnFind = dsListe.Tables(0).Rows.Contains(objDegerler)

        If blnFind Then
            dr = dsListe.Tables(0).Rows.Find(objDegerler)

            lblOncekiMiktar.Text = String.Format("Okt:{0}", FormatNumber(dr("MIKTAR"), 2))

            btnEkle.Enabled = True
            btnSil.Enabled = True
            btnCikar.Enabled = True
        Else
            ' The detached row enters the table only when SaklaSonuc adds it after the server
            ' accepts the line.
            dr = dsListe.Tables(0).NewRow
            lblOncekiMiktar.Text = String.Format("Okt:{0}", FormatNumber(0, 2))
            btnEkle.Enabled = True
            btnSil.Enabled = False
            btnCikar.Enabled = False
        End If

        pnlMiktar.Enabled = True
        txtMiktar.Focus()
    End Sub

    Private Sub btnBarkodSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        BarkodTemizle()
    End Sub

    Private Sub btnCikar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Button_Cikar()
    End Sub

    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Button_SatirSil()
    End Sub

    ''' <summary>
    ''' Lowers an existing line by the typed quantity and must leave a positive amount. A row of 10
    ''' with 3 typed sends 7; typing 10 or more is refused. A pair that is not listed sends nothing.
    ''' </summary>
    Private Sub Button_Cikar()
        Try
            If mstrStokKodu = "" Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            Dim dblMiktar As Double

            Try
                dblMiktar = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblMiktar = 0
            End Try

            If dblMiktar = 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                ' Unlike ListeyeEkle, a zero quantity keeps the scan so it can be corrected.
                Exit Sub
            End If

            Dim intSatNo As Integer = -1

            Dim blnFind As Boolean = False

            Dim objDegerler(1) As Object
            objDegerler(0) = txtBarkod.Text.Trim
            objDegerler(1) = txtParti.Text.Trim
            blnFind = dsListe.Tables(0).Rows.Contains(objDegerler)

            If blnFind Then
                ' A refusal also returns before the final clear, so the scan stays active.
                If dr("MIKTAR") <= dblMiktar Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Çıkartılacak miktar mevcut miktardan küçük olmalıdır.", MsgBoxStyle.Information, "UYARI")
                    txtMiktar.Focus()
                    Exit Sub
                End If
                intSatNo = dr("SATIR NO")
                dblMiktar = dr("MIKTAR") - dblMiktar

                Sakla(blnFind, intSatNo, dblMiktar)
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Button_Cikar" & ControlChars.NewLine _
            & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_Sec()
    End Sub

    ''' <summary>
    ''' Reopens a grid row as if it had been scanned. Manual mode is forced first so the row is not
    ''' added automatically.
    ''' </summary>
    Private Sub Button_Sec()
        Cursor.Current = Cursors.WaitCursor
        Dim intRow As Integer = grdListe.CurrentRowIndex
        chkMiktar.Checked = False
        mblnMiktarOtomatik = False
        ' Style columns 0 and 3 hold Barkod and Parti. Joined together they rebuild the scan text,
        ' which BarkodOkundu splits again after 13 characters.
        txtBarkod.Text = grdListe(intRow, 0) & grdListe(intRow, 3)
        BarkodOkundu()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' These handlers serve both the note box and the series box.
    ''' </summary>
    Private Sub txtAciklama_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAciklama.GotFocus, txtEvrakSeri.GotFocus
        inputPanel1.Enabled = True
    End Sub

    Private Sub txtAciklama_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAciklama.KeyDown, txtEvrakSeri.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub

    Private Sub txtAciklama_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAciklama.LostFocus, txtEvrakSeri.LostFocus
        inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Mails the order to pstrParamKulMail or, when that is empty, to the addresses picked in
    ''' frm_MailSec. The picked entries are joined with ";", so values A and B give "A;B". It needs
    ''' a recipient and a non-empty list before the body is built.
    ''' </summary>
    Private Sub Button_Mail()
        If btnMail.Enabled = False Then Exit Sub
        Dim strMailAdresi As String = ""


        If pstrParamKulMail <> "" Then
            strMailAdresi = pstrParamKulMail
        Else
            Using frm As New frm_MailSec
                frm.Owner = Me
                If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim ht As Hashtable
                    Dim de As DictionaryEntry
                    ' phtEvrak is read through the form class, not through the frm instance.
                    ht = frm_MailSec.phtEvrak
                    For Each de In ht
                        strMailAdresi = strMailAdresi + (IIf(strMailAdresi = "", "", ";") & de.Value)
                    Next

                End If
            End Using
        End If

        If strMailAdresi = "" Then
            MsgBox("Mail seçiniz!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        If dsListe.Tables(0).Rows.Count = 0 Then
            MsgBox("Liste boş!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor

        Dim strMailBody As String
        strMailBody = SiparisMailHazirla()
        ' An empty body means the report query returned nothing.
        If strMailBody <> "" Then
            If MailGonder_2(pstrGnParMailFromInfo, strMailAdresi, txtEvrakSeri.Text.Trim & " - " & txtEvrakNo.Text.Trim, strMailBody, Nothing) Then
                Cursor.Current = Cursors.Default
                MsgBox("Mail gönderildi!", MsgBoxStyle.Information, "MAİL")
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Mail gönderilemedi!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        Else
            Cursor.Current = Cursors.Default
            MsgBox("Mail oluşturulamadı!", MsgBoxStyle.Exclamation, "UYARI")
        End If
    End Sub

    Private Sub btnMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMail.Click
        Button_Mail()
    End Sub

    ''' <summary>
    ''' Builds the HTML mail body from sp_EB_SiparisRaporSec_3. The header comes from the first row,
    ''' and the lines are grouped by ALTGRUP and then by GRUPADI. A Nothing or empty result returns
    ''' an empty string. The local dr here hides the form field, so the current scan is untouched.
    ''' </summary>
    Private Function SiparisMailHazirla() As String
        Dim strParam As String
        Dim objDegerler(3) As Object
        Dim strBody As String = ""

        strParam = ""
        strParam = strParam & "@SERI"
        objDegerler(0) = txtEvrakSeri.Text.Trim
        strParam = strParam & "|@NO"
        objDegerler(1) = CInt(txtEvrakNo.Text.Trim)
        strParam = strParam & "|@TIP"
        objDegerler(2) = 0
        strParam = strParam & "|@CINS"
        If objDegerler(0) = "EBI" Then
            objDegerler(3) = 3
        Else
            objDegerler(3) = 0
        End If
        Dim ds As DataSet = WebServisIslem(0, "sp_EB_SiparisRaporSec_3", strParam, objDegerler)
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)

                strBody = strBody & "<body><table style='width: 600px; font-size: 8pt; font-family: Tahoma;' border='0' cellpadding='0' cellspacing='0'>"
                strBody = strBody & "<tr style='font-weight: bold;text-align: center;'><td colspan='5' valign='top'>ALINAN SİPARİŞ</td></tr>"
                strBody = strBody & "<tr style='font-weight: bold;'><td colspan='3'>" & dr!SERI & " - " & dr!NO.ToString & "</td>" & _
                    "<td style='text-align: right;padding-right: 5px;'>TARİH</td>" & _
                    "<td style='text-align: right;'>" & Format(dr!TARIH, "dd.MM.yyyy") & "</td>" & _
                    "</tr>"
                strBody = strBody & "<tr style='font-weight: bold;'><td colspan='5' valign='top'>" & dr!MUSTERI & "</td></tr>"
                strBody = strBody & "<tr style='font-weight: bold;'><td colspan='5' valign='top'>" & dr!ACIKLAMA & "</td></tr>"
                strBody = strBody & "<tr style='height: 20px;'><td colspan='5'></td></tr>"
                strBody = strBody & "<tr style='font-weight: bold;'><td style='width: 150px;'>KODU</td><td style='width: 200px;'>ADI</td><td style='width: 100px;text-align: right;'>PARTİ</td><td style='width: 100px;text-align: right;'>MİKTAR</td><td style='width: 50px;;text-align: right;'>BİRİM</td></tr>"
                strBody = strBody & "<tr style='height: 2px;'><td colspan='5'><hr/></td></tr>"

                Dim strILETATURU As String = ""
                Dim strGRUPADI As String = ""

                Dim MiktarToplam As Double = 0
                Dim iMP As Integer
                For iMP = 0 To ds.Tables(0).Rows.Count - 1
                    dr = ds.Tables(0).Rows(iMP)

                    ' A subtotal row is written before each new group header while the running
                    ' total is non-zero, and it resets at either group level. Take rows (X, G1,
                    ' 5), (X, G1, 3), (X, G2, 4): header X, header G1, two lines, subtotal 8,
                    ' header G2, one line, then the final subtotal 4.
                    If strILETATURU = "" Or strILETATURU <> dr("ALTGRUP") Then
                        If MiktarToplam <> 0 Then
                            strBody = strBody & "<tr style='font-weight: bold;'><td style='width: 150px;'></td><td style='width: 200px;'></td><td style='width: 100px;'></td><td style='width: 100px;text-align: right;'>" & Format(MiktarToplam, "N0") & "</td><td style='width: 50px;'></td></tr>"
                            MiktarToplam = 0
                        End If
                        ' Clearing the name forces a GRUPADI header under every new ALTGRUP, even
                        ' when the name repeats.
                        strGRUPADI = ""
                        strILETATURU = dr!ALTGRUP
                        strBody = strBody & "<tr style='font-weight: bold;'><td colspan='5'>" & dr!ALTGRUP & "</td></tr>"
                    End If

                    If strGRUPADI = "" Or strGRUPADI <> dr("GRUPADI") Then
                        If MiktarToplam <> 0 Then
                            strBody = strBody & "<tr style='font-weight: bold;'><td style='width: 150px;'></td><td style='width: 200px;'></td><td style='width: 100px;'></td><td style='width: 100px;text-align: right;'>" & Format(MiktarToplam, "N0") & "</td><td style='width: 50px;'></td></tr>"
                            MiktarToplam = 0
                        End If
                        strGRUPADI = dr!GRUPADI
                        strBody = strBody & "<tr style='font-weight: bold;'><td colspan='5' style='padding-left: 5px;'>" & dr!GRUPADI & "</td></tr>"
                    End If

                    strBody = strBody & "<tr><td style='width: 150px;padding-left: 10px;border-bottom: gray 1px solid;'>" & dr!STOKKODU & "</td>" & _
                    "<td style='width: 200px;border-bottom: gray 1px solid;'>" & dr!KISAADI & "</td>" & _
                    "<td style='width: 100px;text-align: right;border-bottom: gray 1px solid;'>" & dr("PARTI KODU") & "</td>" & _
                    "<td style='width: 100px;text-align: right;border-bottom: gray 1px solid;'>" & Format(dr!MIKTAR, "N0") & "</td>" & _
                    "<td style='width: 50px;text-align: right;border-bottom: gray 1px solid;'>" & dr!BIRIM & "</td>" & _
                    "</tr>"

                    MiktarToplam += dr!MIKTAR
                Next
                ' The last group's subtotal is written after the loop.
                If MiktarToplam <> 0 Then
                    strBody = strBody & "<tr style='font-weight: bold;'><td style='width: 150px;'></td><td style='width: 200px;'></td><td style='width: 100px;'></td><td style='width: 100px;text-align: right;'>" & Format(MiktarToplam, "N0") & "</td><td style='width: 50px;'></td></tr>"
                    MiktarToplam = 0
                End If
                strBody = strBody & "</table></body>"
            End If
        End If
        Return strBody
    End Function

    Private Sub txtParti_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub txtParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtParti.KeyDown
        ' Enter checks the typed parti. On success it matches the line and, in automatic mode,
        ' adds it; on failure it drops the scan.
        If e.KeyCode = Keys.Enter Then
            If StokPartiGetir(txtParti.Text.Trim) Then
                ListedeVarYok()
                If mblnMiktarOtomatik Then ListeyeEkle()
            Else
                BarkodTemizle()
            End If
        End If
    End Sub

    Private Sub txtParti_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.GotFocus
        inputPanel1.Enabled = True
    End Sub

    Private Sub btnParti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParti.Click
        Button_Parti()
    End Sub

    ''' <summary>
    ''' Opens the parti list filtered by stock, warehouse and document date. The chosen parti and
    ''' lot are taken as they are, without StokPartiGetir.
    ''' </summary>
    Private Sub Button_Parti()
        Cursor.Current = Cursors.WaitCursor
        txtParti.Focus()
        Using frm As New frm_PartiListe
            frm.pstrStok = mstrStokKodu
            frm.pintDepo = cmbDepo.SelectedValue
            frm.pblnSayimIcin = False
            frm.pdTarih = dtpTarih.Value.Date

            frm.Owner = Me
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtParti.Text = frm.pstrParti
                txtParti.Tag = frm.pintLot
                mstrPartiKodu = frm.pstrParti
                mintLotNo = frm.pintLot
                ' With the quantity panel visible the line is matched at once; otherwise focus
                ' goes back to the parti box.
                If pnlMiktar.Visible Then
                    ListedeVarYok()
                    If mblnMiktarOtomatik Then ListeyeEkle()
                    txtMiktar.Focus()
                Else
                    txtParti.Focus()
                End If

            End If
        End Using
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmbDepo_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDepo.SelectedValueChanged
    End Sub

    ''' <summary>
    ''' Splits the scanned text into a 13-character barcode and an optional parti suffix. For
    ''' example, "1234567890123ABC" gives the barcode "1234567890123" and the parti "ABC". Text
    ''' shorter than 13 characters clears the scan.
    ''' </summary>
    Private Sub BarkodOkundu()
        Dim strBarkod As String = ""
        Dim strParti As String = ""


        If txtBarkod.Text.Trim = "" Then
            BarkodTemizle()
            Exit Sub
        End If

        If txtBarkod.Text.Trim.Length >= 13 Then
            strBarkod = txtBarkod.Text.Trim.Substring(0, 13)
        Else
            BarkodTemizle()
            Exit Sub
        End If

        If txtBarkod.Text.Trim.Length > 13 Then
            strParti = txtBarkod.Text.Trim.Substring(13)
        End If

        ' Only the barcode part stays in the box.
        txtBarkod.Text = strBarkod

        If BarkoddanStokGetir(strBarkod) Then
            ' Lot-tracked stocks need a parti; without a scanned suffix, the method waits in the
            ' parti box for Enter or the picker.
            If mblnStokPartiLotTakip Then
                pnlPartiLot.Enabled = True

                txtParti.Focus()
                txtParti.Text = strParti

                If strParti = "" Then Exit Sub
                If Not StokPartiGetir(strParti) Then
                    BarkodTemizle()
                End If
            Else
                ' For stocks without lot tracking the parti stays empty, and that empty value
                ' forms the key.
                pnlPartiLot.Enabled = False
            End If
            ListedeVarYok()
            If mblnMiktarOtomatik Then ListeyeEkle()
        Else
            BarkodTemizle()
        End If
    End Sub

    ''' <summary>
    ''' Checks a parti against the current stock and loads its lot. An empty parti asks for input.
    ''' An unknown parti warns, keeps the typed code with lot 0 and returns False. A Nothing result
    ''' returns False with the parti cleared.
    ''' </summary>
    Private Function StokPartiGetir(ByVal strParti As String) As Boolean
        If strParti = "" Then
            txtParti.Tag = 0
            Cursor.Current = Cursors.Default
            MsgBox("Lütfen parti giriniz!", MsgBoxStyle.Exclamation, "UYARI")
            txtParti.Focus()
            Return False
        End If

        ' The parti and lot are cleared before the lookup, so only a successful lookup sets both
        ' together.
        mstrPartiKodu = ""
        mintLotNo = 0
        Dim strParam As String = "@STOKKODU|@PARTIKODU"
        Dim objDegerler(1) As Object
        objDegerler(0) = mstrStokKodu
        objDegerler(1) = strParti
        Dim ds As DataSet = WebServisIslem(0, "sp_EB_StokPartiLotGetir", strParam, objDegerler)

        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                mstrPartiKodu = strParti
                mintLotNo = ds.Tables(0).Rows(0)("LOT")
                txtParti.Tag = ds.Tables(0).Rows(0)("LOT")
                Return True

            Else
                MsgBox(String.Format("{0} {1} kodlu stoğa ait bir parti kodu değil. Kontrol ediniz!", txtParti.Text, mstrStokKodu), MsgBoxStyle.Exclamation, "UYARI")
                mstrPartiKodu = txtParti.Text.Trim
                mintLotNo = 0
                txtParti.Tag = 0
            End If
        End If
        Return False
    End Function

    Private Sub txtBarkod_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.LostFocus
        inputPanel1.Enabled = False
    End Sub


End Class
End Namespace
