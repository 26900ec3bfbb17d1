' Lets a user build and edit an order document by scanning barcodes, keeping its lines in a local
' DataSet that mirrors what the web service stores. On load it fills the currency, depot and
' customer lists from stored procedures, then clears the form. The header sits on the first tab:
' series, number, date, customer, currency, depot and note. Moving to the second tab validates
' that header before barcode entry is allowed. Each scan runs a fixed chain: BarkoddanStokGetir →
' TeslimatKontrol → ListedeVarYok → ListeyeEkle, Button_Cikar or Button_SatirSil → Sakla →
' SaklaSonuc → BarkodTemizle. The steps hand results to each other through the form fields (dr,
' strStokKodu, strBarkod, intBirimPntr, blnTeslimatKontrol), so that order must be kept.
Option Strict Off
Option Explicit On
Imports System.Data.SqlServerCe
Namespace TORTALIX
Public Class frm_VerilenSiparis
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the order lines in a table named SIPARIS, keyed by BARKOD. DatasetTabloHazirla creates
    ''' it empty, and EvrakGetir replaces it with the stored procedure result when a document is
    ''' loaded.
    ''' </summary>
    Dim dsListe As DataSet
    Dim strCariKodu As String = ""
    Dim intCariOpNo As Integer = 0
    ''' <summary>
    ''' Line number of the last line the service saved, taken from SaklaSonuc; -1 means none.
    ''' </summary>
    Dim intSatirNo As Integer = -1
    ''' <summary>
    ''' Document sequence number. KayitKontrol sets it from the typed number for a new document, and
    ''' SaklaSonuc and EvrakGetir set it from the service.
    ''' </summary>
    Dim intEvrakSiraNo As Integer = 0
    ''' <summary>
    ''' Unit pointer of the scanned stock. BarkoddanStokGetir replaces a 0 with 2, and Sakla passes
    ''' it to the service.
    ''' </summary>
    Dim intBirimPntr As Integer = 0
    Dim strStokKodu As String = ""
    Dim strBarkod As String = ""
    Dim strStokAdi As String = ""
    ''' <summary>
    ''' When True, a valid scan is added at once with the quantity in txtMiktar, which ListedeVarYok
    ''' has just reset to "1", and the quantity and action panels stay hidden.
    ''' </summary>
    Dim blnMiktarOtomatik As Boolean = False
    ''' <summary>
    ''' True only when the last TeslimatKontrol call found no delivery rows for this order. Sakla
    ''' sends it to the service, and SaklaSonuc locks the form when it is False.
    ''' </summary>
    Dim blnTeslimatKontrol As Boolean = False
    ''' <summary>
    ''' Stays False until ComboCariDoldur has bound the customer list, so selection events raised
    ''' during binding are ignored.
    ''' </summary>
    Dim blnCariOk As Boolean = False
    ''' <summary>
    ''' The line being worked on. It is either the existing table row for the scanned barcode or a
    ''' detached NewRow that SaklaSonuc adds only after the service accepts it. ListeyeEkle,
    ''' Button_Cikar, Button_SatirSil and SaklaSonuc all read it.
    ''' </summary>
    Dim dr As DataRow

    Public Sub New()
        InitializeComponent()
        ' The window state comes from the shared intWindowsState value.
        WindowState = intWindowsState
    End Sub

    Private Sub frm_VerilenSiparis_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Fonksiyon tuşları
        Select Case e.KeyCode
            ' F3 anywhere on the form goes through the same confirmed exit as the exit button.
            Case Keys.F3
                Button_Cikis()
        End Select
    End Sub

    Private Sub frm_VerilenSiparis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pins the total label 5 pixels inside the top-right corner of the tab control.
        lblToplam.Location = New Point(TabControl1.Right - lblToplam.Width - 5, TabControl1.Top + 5)
        ' The grid style is built before the table exists; its MappingName "SIPARIS" must match
        ' the table name that DatasetTabloHazirla and EvrakGetir use.
        GridKolonHazirla()
        KullaniciParametreAl()
        ' Without a currency list the header can never pass validation, so the form closes.
        If Not ComboDovizDoldur() Then
            Close()
            Exit Sub
        End If
        ' Temizle runs after the combos are filled, because it sets cmbDoviz.SelectedIndex to 0
        ' and selects a depot by value.
        ComboDepoDoldur()
        ComboCariDoldur()
        DatasetTabloHazirla()
        Temizle()
        txtEvrakSeri.Focus()
    End Sub

    Private Sub DatasetTabloHazirla()
        Try
            ' Builds a new empty DataSet each time, so any earlier list and its binding are
            ' dropped.
            dsListe = New DataSet
            dsListe.Tables.Add("SIPARIS")
            With dsListe.Tables("SIPARIS")
                .Columns.Add("SATIR NO", Type.GetType("System.Int32"))
                .Columns.Add("BARKOD", Type.GetType("System.String"))
                .Columns.Add("STOK KODU", Type.GetType("System.String"))
                .Columns.Add("STOK ADI", Type.GetType("System.String"))
                ' A new row's quantity defaults to 0. Button_Cikar relies on this: a barcode not
                ' yet in the list fails its "existing quantity must be larger" test.
                .Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                ' With BARKOD as the key, each barcode has at most one line, and Rows.Contains and
                ' Rows.Find look lines up by the scanned text.
                .PrimaryKey = New DataColumn() {.Columns("BARKOD")}
            End With
            With dsListe.Tables(0).DefaultView
                .AllowDelete = False
                ' The grid shows the view sorted by stock code, so grid row indices are positions
                ' in that sorted view, not in the table.
                .Sort = "STOK KODU"
            End With
            ' Binds the view rather than the table, so the sort and the AllowDelete setting apply
            ' to what the user sees.
            grdListe.DataSource = dsListe.Tables(0).DefaultView
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub GridKolonHazirla()
        Try
            Dim colBarkod As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim colKodu As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim colAdı As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim colMiktar As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim clrAlternate As Color = pclrAlternate

            ' Clears the column styles first so the method can run more than once without
            ' duplicating columns.
            grdTableStyle.GridColumnStyles.Clear()

            colBarkod = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colBarkod
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                ' A width of 0 hides the barcode column, but it stays column 0; btnSec_Click reads
                ' the barcode from it.
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(colBarkod)

            colKodu = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colKodu
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' Widths are fractions of the current grid width. A 240-pixel grid gives 96, 60
                ' and 60 pixels for code, name and quantity.
                .Width = Me.grdListe.Width * 40 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(colKodu)

            colAdı = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colAdı
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = Me.grdListe.Width * 25 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(colAdı)

            colMiktar = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colMiktar
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                ' Quantities display with thousands grouping and two decimals, using the current
                ' culture's separators.
                .Format = "#,##0.00"
                .Width = Me.grdListe.Width * 25 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True

            End With
            grdTableStyle.GridColumnStyles.Add(colMiktar)

            ' The style applies only to a table named SIPARIS, which is why EvrakGetir renames the
            ' loaded table.
            grdTableStyle.MappingName = "SIPARIS"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub EvrakNoGetir()
        Dim strParams As String = ""
        Dim objParams() As Object
        Dim dsResult As DataSet
        ' ReDim with upper bound 2 gives three slots, one per name in strParams.
        ReDim objParams(2)
        ' Every call in this form passes names as one pipe-joined string and values in an array at
        ' the same positions. Here "@SERI|@TIP|@CINS" pairs with the series, 1 and 0.
        strParams = strParams & "@SERI"
        objParams(0) = txtEvrakSeri.Text
        strParams = strParams & "|@TIP"
        objParams(1) = 1
        strParams = strParams & "|@CINS"
        objParams(2) = 0

        dsResult = WebServisIslem(0, "sp_EB_SiparisMikroEvrakNoSec", strParams, objParams)
        If Not dsResult Is Nothing Then
            ' The next document number is the first cell of the first returned row.
            txtEvrakNo.Text = dsResult.Tables(0).Rows(0).Item(0)
        Else
            ' With no result the number stays blank, and EvrakGetir then sees an unconvertible
            ' number.
            txtEvrakNo.Text = ""
        End If
    End Sub

    Private Sub ComboDepoDoldur()
        Dim dsResult As DataSet
        Dim strParams As String = "@DEPOLAR"
        Dim objParams() As Object
        ReDim objParams(0)
        ' Asks for depots with an empty @DEPOLAR value.
        objParams(0) = ""

        cmbDepo.DataSource = Nothing

        Try
            dsResult = WebServisIslem(0, "sp_EB_DepoSecNodan", strParams, objParams)
            If Not dsResult Is Nothing Then
                cmbDepo.DataSource = dsResult.Tables(0)
                cmbDepo.DisplayMember = "DEPO ADI"
                cmbDepo.ValueMember = "DEPO NO"
                ' pstrParamVerSipDepo is a comma-separated list whose first entry becomes the
                ' default depot. For example, "3,5,7" selects depot 3.
                If pstrParamVerSipDepo <> "" Then
                    Try
                        Dim splitDepo() As Integer = {CInt(pstrParamVerSipDepo.Split(",").GetValue(0))}
                        cmbDepo.SelectedValue = splitDepo(0)
                    Catch ex As Exception
                        ' If the first entry does not convert to an integer, depot 4 is selected
                        ' instead.
                        cmbDepo.SelectedValue = 4
                    End Try
                End If
            End If
        Catch ex As Exception
            MsgBox("Hata! Blok:ComboDepoDoldur" & vbNewLine & "Mesaj:" & ex.Message)
        End Try
    End Sub

    Private Function ComboDovizDoldur() As Boolean
        Dim dsResult As DataSet
        Dim strParams As String = ""
        Dim objParams() As Object = Nothing

        Try
            ' Takes no parameters, so both the names string and the value array are empty or
            ' Nothing.
            dsResult = WebServisIslem(0, "sp_EB_DovizGetir_1", strParams, objParams)
            If dsResult IsNot Nothing Then
                cmbDoviz.DataSource = dsResult.Tables(0)
                cmbDoviz.DisplayMember = "ADI"
                cmbDoviz.ValueMember = "DOVIZNO"
                ' Preselects the first currency. Sakla sends the selected index, not DOVIZNO, so
                ' the list order decides the stored code.
                cmbDoviz.SelectedIndex = 0
            Else
                ' A missing result or any exception returns False, and the Load handler then
                ' closes the form.
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    Private Function ComboCariDoldur() As Boolean
        Dim dsResult As DataSet
        Dim strParams As String = "@KOD|@TIP"
        Dim objParams(1) As Object

        ' The customer list is filtered by the user parameter pstrParamVerSipCari with type 1.
        objParams(0) = pstrParamVerSipCari
        objParams(1) = 1

        Try
            dsResult = WebServisIslem(0, "sp_EB_CariSec_1", strParams, objParams)
            If Not dsResult Is Nothing Then
                cmbCariAdi.DataSource = dsResult.Tables(0)
                cmbCariAdi.DisplayMember = "ISMI"
                cmbCariAdi.ValueMember = "ID"
                ' This second assignment is the one that takes effect, so SelectedValue yields
                ' KODU, which is used as the customer code.
                cmbCariAdi.ValueMember = "KODU"
                ' No customer is preselected; the user must choose one before the header
                ' validates.
                cmbCariAdi.SelectedIndex = -1
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        ' Set only on success, so cmbCariAdi_SelectedIndexChanged reacts to user choices but not
        ' to the binding above.
        blnCariOk = True
        Return True

    End Function

    Private Function ToplamMiktar() As String
        Dim dblToplam As Double = 0.0

        Try
            For i As Integer = 0 To dsListe.Tables(0).Rows.Count - 1
                ' Sums MIKTAR over every row not marked Deleted. Rows removed with Rows.Remove are
                ' gone entirely and never reach this check.
                If dsListe.Tables(0).Rows(i).RowState <> DataRowState.Deleted Then dblToplam += dsListe.Tables(0).Rows(i).Item("MIKTAR")
            Next
            ' Formats with two decimals in the current culture. Lines of 2 and 3.5 give 5.50,
            ' shown with the culture's separators.
            ToplamMiktar = FormatNumber(dblToplam, 2, , , )
        Catch ex As Exception
            ' Any error, such as a null quantity, shows zero instead of a partial sum.
            Return "0,00"
        End Try
    End Function

    Private Sub Temizle()
        ' If the version check fails, nothing is reset.
        If Not VersiyonKontrol() Then Exit Sub
        ' While pblnGuncelle is set, the form keeps its current state.
        If pblnGuncelle Then Exit Sub

        dtpTarih.Enabled = True
        Dim strServerTarihi As Date = ServerTarihi()
        ' A Date compared with Nothing is its default value, so a server date that could not be
        ' read closes the form.
        If strServerTarihi = Nothing Then
            Close()
            Exit Sub
        Else
            ' Drops the time so the header date is midnight of the server day.
            strServerTarihi = strServerTarihi.Date
        End If
        lblToplam.Text = "0,00"
        intSatirNo = -1
        intEvrakSiraNo = 0
        ' Each new document starts with the user's default series, pstrParamVerSipSeri.
        txtEvrakSeri.Text = pstrParamVerSipSeri
        ' The number is left blank. dtpTarih_GotFocus forces focus back here, and
        ' txtEvrakNo_LostFocus fetches or loads a number.
        txtEvrakNo.Text = ""
        dtpTarih.Value = strServerTarihi
        intCariOpNo = 0
        strCariKodu = ""
        txtCariKodu.Text = ""
        cmbCariAdi.SelectedIndex = -1
        cmbDoviz.SelectedIndex = 0
        txtAciklama.Text = ""

        ' Reapplies the default depot with the same first-entry rule and fallback to 4 as
        ' ComboDepoDoldur.
        If pstrParamVerSipDepo <> "" Then
            Try
                Dim splitDepo() As Integer = {CInt(pstrParamVerSipDepo.Split(",").GetValue(0))}
                cmbDepo.SelectedValue = splitDepo(0)
            Catch ex As Exception
                cmbDepo.SelectedValue = 4
            End Try
        End If

        ' Header fields are editable again, line entry stays disabled until tab 1 validates the
        ' header, and the delivery flag resets.
        pnlEvrak.Enabled = True
        blnTeslimatKontrol = False
        pnlListeyeEkle.Enabled = False
        btnEvrakSil.Enabled = False
        btnYazdir.Enabled = False
        TabControl1.SelectedIndex = 0

        ' Clears the rows but keeps the table and its binding. The null check covers an EvrakGetir
        ' that left dsListe empty.
        If Not dsListe Is Nothing Then
            dsListe.Tables(0).Rows.Clear()
        End If

        ' Per-scan state is cleared last, and focus then goes back to the series field.
        BarkodTemizle()
        txtEvrakSeri.Focus()
    End Sub

    Private Sub BarkodTemizle()
        ' Forgets the current line so no later add, subtract or delete acts on a previous scan.
        dr = Nothing
        lblOncekiMiktar.Text = ""
        intBirimPntr = 0
        strBarkod = ""
        strStokKodu = ""
        strStokAdi = ""
        lblBirim.Text = ""
        ' Setting the quantity to "1" raises TextChanged. Because strStokKodu is already empty,
        ' that handler leaves the add and subtract buttons disabled.
        txtMiktar.Text = "1"
        txtBarkod.Text = ""
        pnlMiktar.Enabled = False
        pnlBarkod.Visible = True
        ' In automatic mode only the barcode box is shown, because the quantity is not asked for.
        pnlMiktar.Visible = Not blnMiktarOtomatik
        pnlIslemler.Visible = Not blnMiktarOtomatik
        btnEkle.Enabled = False
        btnCikar.Enabled = False
        btnSil.Enabled = False
        btnSec.Enabled = False
        txtBarkod.Focus()
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Entering a single "0" abandons the current scan.
            If txtBarkod.Text = "0" Then
                BarkodTemizle()
                Exit Sub
            End If
            ' Only input exactly 13 characters long starts a lookup; shorter or longer input is
            ' ignored.
            If txtBarkod.TextLength = 13 Then
                BarkoddanStokGetir()
                ' BarkoddanStokGetir clears strStokKodu before looking up, so an empty code here
                ' means the lookup failed and the form was already reset.
                If strStokKodu = "" Then Exit Sub
                'Teslimat var mı?
                If Not TeslimatKontrol() Then Exit Sub
                ' Decides whether this barcode is already a line and sets dr to match.
                ListedeVarYok()
                ' In automatic mode the line is saved at once, with the quantity of 1 that
                ' ListedeVarYok just set.
                If blnMiktarOtomatik Then
                    ListeyeEkle()
                End If
            End If
        End If
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' RestrictTxtDecimal's result goes into Handled, so a True return drops the key.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub txtBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.TextChanged
    End Sub

    Private Sub BarkoddanStokGetir()
        Dim strParams As String = ""
        Dim objParams(0) As Object
        Dim dsResult As DataSet
        ' This local dr hides the form's dr field, so the lookup row never becomes the current
        ' line.
        Dim dr As DataRow

        ' Both values are cleared before the call, so every failure path leaves them empty for the
        ' caller to test.
        strStokKodu = ""
        strBarkod = ""

        strParams = strParams & "@BARKOD"
        objParams(0) = txtBarkod.Text

        dsResult = WebServisIslem(0, "sp_EB_BarkoddanStokSec", strParams, objParams)

        If Not dsResult Is Nothing Then
            If dsResult.Tables(0).Rows.Count > 0 Then
                Try
                    dr = dsResult.Tables(0).Rows(0)
                    ' The trimmed barcode is what later becomes the BARKOD key.
                    strBarkod = txtBarkod.Text.Trim
                    strStokKodu = CStr(dr.Item("STOK KODU"))
                    strStokAdi = CStr(dr.Item("STOK ADI"))
                    lblBirim.Text = CStr(dr.Item("BIRIM"))
                    intBirimPntr = CInt(dr.Item("BIRIM PNTR"))
                    ' A unit pointer of 0 from the service is replaced with 2.
                    If intBirimPntr = 0 Then intBirimPntr = 2
                    ' The quantity panel is enabled only when quantities are typed by hand.
                    pnlMiktar.Enabled = Not blnMiktarOtomatik
                    ' Success leaves here, so the reset below runs only for an empty result, a
                    ' missing row or a conversion error.
                    Exit Sub
                Catch ex As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                End Try
            Else
                ' A barcode with no matching stock shows a warning and then falls through to the
                ' reset.
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
        ' Every failed lookup clears the scan so the next barcode starts fresh.
        BarkodTemizle()

    End Sub

    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        ' Selects the whole quantity so the next digit typed replaces it.
        Me.txtMiktar.Select(0, Me.txtMiktar.TextLength)
        ' The on-screen input panel opens for manual quantity entry but not in automatic mode.
        inputPanel1.Enabled = Not chkMiktar.Checked
    End Sub

    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        Dim dblMiktar As Double
        With txtMiktar
            ' An emptied box or a lone comma becomes "1". The assignment raises TextChanged again,
            ' and that nested call runs the remaining checks.
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If
            ' Drops a leading zero from a two-character whole number, so "05" becomes "5" and the
            ' caret moves after it.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            ' A second comma is removed by dropping the last character, so "1,5," becomes "1,5".
            ' The rules treat the comma as the decimal separator.
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            dblMiktar = 0
            btnEkle.Enabled = False
            btnCikar.Enabled = False
            ' With no stock scanned, both buttons stay disabled, whatever the text.
            If strStokKodu = "" Then Exit Sub
            Try
                ' Conversion uses the current culture. Text that does not parse leaves both
                ' buttons disabled.
                dblMiktar = Convert.ToDouble(.Text)
                If dblMiktar > 0 Then
                    btnEkle.Enabled = True
                    Dim blnListedeVar As Boolean = False
                    ' Subtraction is offered only when the barcode already has a line, because
                    ' there is nothing to reduce otherwise.
                    blnListedeVar = dsListe.Tables(0).Rows.Contains(New Object() {txtBarkod.Text.Trim})
                    If blnListedeVar Then
                        btnCikar.Enabled = True
                    End If

                End If
            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        ' Closes only when the user confirms.
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub

    Private Sub ListeyeEkle()
        Try
            Dim dblMiktar As Double = 0
            Dim blnListedeVar As Boolean

            ' A blank stock code means there is no valid scan to add.
            If strStokKodu = "" Then Exit Sub

            Cursor.Current = Cursors.WaitCursor

            Try
                ' Text that does not parse counts as 0, which the next check rejects.
                dblMiktar = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblMiktar = 0
            End Try

            ' A zero quantity returns before the reset at the end, so the scanned item stays on
            ' screen to be corrected.
            If dblMiktar = 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                Exit Sub
            End If

            Dim intSatNo As Integer = -1

            blnListedeVar = False
            ' Looks up the trimmed barcode text, which matches the BARKOD key that SaklaSonuc
            ' stores.
            blnListedeVar = dsListe.Tables(0).Rows.Contains(New Object() {txtBarkod.Text.Trim})
            If blnListedeVar Then
                ' For an existing line, dr is the row ListedeVarYok found. The new total is its
                ' quantity plus the entered amount, so 3 on the list plus 2 entered sends 5 with
                ' the same line number.
                intSatNo = dr.Item("SATIR NO")
                dblMiktar = dblMiktar + dr.Item("MIKTAR")
            Else
                ' -1 tells the service this is a new line.
                intSatNo = -1
            End If

            ' Sends the absolute new quantity for the line, not the increment.
            Sakla(blnListedeVar, intSatNo, dblMiktar)

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        ' The scan is cleared after a save or an exception, but not after the early exits above.
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtEvrakSeri_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakSeri.GotFocus
        txtEvrakSeri.Select(0, txtEvrakSeri.TextLength)
    End Sub

    Private Sub txtEvrakSeri_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakSeri.LostFocus
        ' Changing the series with a number already entered reloads the document for that series
        ' and number.
        If txtEvrakNo.Text.Trim <> "" Then
            EvrakGetir()
        End If
    End Sub

    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        ' Auto mode hides the quantity and action panels and sends focus back to the barcode box.
        blnMiktarOtomatik = chkMiktar.Checked
        pnlIslemler.Visible = Not blnMiktarOtomatik
        pnlMiktar.Visible = Not blnMiktarOtomatik
        txtBarkod.Focus()
        ' Switching to automatic mode while a full barcode is pending saves it immediately with
        ' the current quantity.
        If blnMiktarOtomatik And txtBarkod.TextLength = 13 Then
            ListeyeEkle()
        End If
    End Sub

    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Toggling here fires CheckedChanged, as a tap would.
            chkMiktar.Checked = Not chkMiktar.Checked
        End If
    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        ' Starts a new document; Temizle does nothing while pblnGuncelle is set or the version
        ' check fails.
        Temizle()
        txtEvrakSeri.Focus()
    End Sub

    Private Function KayitKontrol() As Boolean
        Dim dsKontrol As DataSet
        Dim strParams As String = ""
        Dim objParams(3) As Object
        Try
            strParams = strParams & "@SERI"
            objParams(0) = txtEvrakSeri.Text.Trim
            strParams = strParams & "|@NO"
            ' A number that cannot convert goes to the Catch, which cancels the save with a
            ' warning.
            objParams(1) = CInt(txtEvrakNo.Text.Trim)
            strParams = strParams & "|@TIP"
            objParams(2) = 1
            strParams = strParams & "|@CINS"
            objParams(3) = 0
        Catch ex As Exception
            MsgBox("Oluşan hata sonucu işlem iptal edildi!", MsgBoxStyle.Exclamation, "UYARI")
            Return False
        End Try


        ' Queries the same procedure EvrakGetir uses; any returned row means the number is taken.
        dsKontrol = WebServisIslem(0, "sp_EB_SiparisSec_1", strParams, objParams)
        If Not dsKontrol Is Nothing Then
            ' If any row comes back, this series and number already exist, so the first line is
            ' refused.
            If dsKontrol.Tables(0).Rows.Count > 0 Then
                MsgBox("Bu evrak numarası daha önce kaydedilmiş. Kontrol ediniz!", MsgBoxStyle.Exclamation, "UYARI")
                Return False
            Else
                ' The free number becomes the document sequence sent with the first line.
                intEvrakSiraNo = CInt(txtEvrakNo.Text.Trim)
                Return True
            End If
        Else
            MsgBox("Oluşan hata sonucu işlem iptal edildi!", MsgBoxStyle.Exclamation, "UYARI")
            Return False
        End If

    End Function

    Private Sub Sakla(ByVal blnListedeVar As Boolean, ByVal intSatNo As Integer, ByVal dblMiktar As Double)
        Dim RES As IAsyncResult
        Dim strParams As String = ""
        Dim objParams(30) As Object
        ' Only the first line of a document, when the local list is still empty, checks that the
        ' number is unused.
        If dsListe.Tables(0).Rows.Count = 0 Then
            If Not KayitKontrol() Then Exit Sub
        End If
        Try
            ' Builds the 31 named values the service receives with each line, names and values in
            ' matching positions, so adding or moving a parameter means changing both sides and
            ' the array size.
            strParams = strParams & "@FIRMANO"
            objParams(0) = pintFirmaNo
            strParams = strParams & "|@HARTARIH"
            objParams(1) = dtpTarih.Value.Date
            strParams = strParams & "|@TESLIMTARIHI"
            ' The delivery date is set to the document date.
            objParams(2) = dtpTarih.Value.Date
            strParams = strParams & "|@TIP"
            objParams(3) = 1
            strParams = strParams & "|@CINS"
            objParams(4) = 0
            strParams = strParams & "|@EVRAKNOSERI"
            objParams(5) = txtEvrakSeri.Text
            strParams = strParams & "|@EVRAKNOSIRA"
            objParams(6) = intEvrakSiraNo
            strParams = strParams & "|@SATIRNO"
            objParams(7) = intSatNo
            strParams = strParams & "|@SATICIKODU"
            objParams(8) = ""
            strParams = strParams & "|@MUSTERIKODU"
            objParams(9) = strCariKodu
            strParams = strParams & "|@STOKKODU"
            objParams(10) = strStokKodu
            strParams = strParams & "|@BIRIMFIYAT"
            objParams(11) = 0
            strParams = strParams & "|@MIKTAR"
            ' The @MIKTAR parameter is sent as 0; the line quantity travels in the separate
            ' dblMiktar argument of the service call.
            objParams(12) = 0
            strParams = strParams & "|@TESLIMMIKTAR"
            objParams(13) = 0
            strParams = strParams & "|@TUTAR"
            objParams(14) = 0
            strParams = strParams & "|@ISKONTO1"
            objParams(15) = 0
            strParams = strParams & "|@ISKONTO2"
            objParams(16) = 0
            strParams = strParams & "|@ISKONTO3"
            objParams(17) = 0
            strParams = strParams & "|@DEPO"
            objParams(18) = cmbDepo.SelectedValue
            strParams = strParams & "|@ONAYLAYAN"
            objParams(19) = 0
            strParams = strParams & "|@DVZCINS"
            ' The currency is sent as the combo's index, and EvrakGetir reads it back as an index.
            objParams(20) = cmbDoviz.SelectedIndex
            strParams = strParams & "|@IHRACATKODU"
            objParams(21) = ""
            strParams = strParams & "|@PARTI"
            objParams(22) = ""
            strParams = strParams & "|@LOT"
            objParams(23) = 0
            strParams = strParams & "|@ODEMEPLANINO"
            ' Payment plan number, taken from the customer selection or from a loaded document.
            objParams(24) = intCariOpNo
            strParams = strParams & "|@TESLIMTURU"
            objParams(25) = ""
            strParams = strParams & "|@FIYATLISTENO"
            objParams(26) = 0
            strParams = strParams & "|@USERNO"
            objParams(27) = pintUserNo
            strParams = strParams & "|@KILITLI"
            objParams(28) = 0
            strParams = strParams & "|@BIRIMPNTR"
            objParams(29) = intBirimPntr
            strParams = strParams & "|@ACIKLAMA"
            objParams(30) = txtAciklama.Text.Trim
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! İşlem iptal edildi." & vbNewLine & "Blok:SaklaAtama" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Exit Sub
        End Try
        ' Starts the asynchronous service call with the line's key values, the new absolute
        ' quantity, the delivery flag and the named parameter set.
        RES = FenbedorWebService.BeginVerilenSiparisEkleGuncelle(strCariKodu, strStokKodu, CInt(cmbDepo.SelectedValue), dtpTarih.Value.Date, intBirimPntr, dblMiktar, _
        blnTeslimatKontrol, txtEvrakSeri.Text, CInt(txtEvrakNo.Text.Trim), 1, 0, strParams, objParams, Nothing, Nothing)

        ' Blocks until the call finishes, so the save behaves synchronously and the UI waits.
        RES.AsyncWaitHandle.WaitOne()
        ' The End call also receives blnTeslimatKontrol, and SaklaSonuc reads the flag afterwards.
        Dim strSonuc As String = FenbedorWebService.EndVerilenSiparisEkleGuncelle(RES, blnTeslimatKontrol)
        SaklaSonuc(strSonuc, dblMiktar, blnListedeVar)
    End Sub

    Private Sub SaklaSonuc(ByVal strSonuc As String, ByVal dblMiktar As Double, ByVal blnListedeVar As Boolean)
        Cursor.Current = Cursors.Default
        ' A result starting with "*" is a message from the service, shown as is.
        If Not strSonuc.StartsWith("*") Then
            ' Otherwise the result is "sequence|line". For "125|3", the document number becomes
            ' 125 and the line number 3.
            Dim result() As String = strSonuc.Split("|")
            If CInt(result(0)) > 0 Then
                intEvrakSiraNo = CInt(result(0))
                intSatirNo = CInt(result(1))
                txtEvrakNo.Text = intEvrakSiraNo.ToString
                btnEvrakSil.Enabled = True
                btnYazdir.Enabled = True
                ' An existing line is already in the table, so only its quantity changes.
                If blnListedeVar Then
                    dr.Item("MIKTAR") = dblMiktar
                Else
                    ' A new line fills the detached row from ListedeVarYok and adds it. The key is
                    ' strBarkod, the trimmed scanned barcode.
                    With dr
                        .Item("SATIR NO") = intSatirNo
                        .Item("BARKOD") = strBarkod
                        .Item("STOK KODU") = strStokKodu
                        .Item("STOK ADI") = strStokAdi
                        .Item("MIKTAR") = dblMiktar
                    End With
                    ' Adding only after the service succeeded keeps the local list in step with
                    ' the stored document.
                    dsListe.Tables(0).Rows.Add(dr)
                End If
                lblToplam.Text = ToplamMiktar()
                ' One row after adding a new line means this was the document's first line, so the
                ' document event is logged.
                If dsListe.Tables(0).Rows.Count = 1 And blnListedeVar = False Then
                    EvrakHareketleri(4, 0, "", CStr(intEvrakSiraNo), txtEvrakSeri.Text.Trim, "")
                End If
            Else
                MsgBox("Hata! İşlem iptal edildi." & vbNewLine & "Blok:Sakla", MsgBoxStyle.Critical, "HATA")
            End If
        Else
            MsgBox(strSonuc, MsgBoxStyle.Exclamation, "UYARI")
        End If

        ' When the delivery flag is False after the call, every editing control is locked, whether
        ' or not the save succeeded.
        If Not blnTeslimatKontrol Then
            btnSec.Enabled = False
            btnEvrakSil.Enabled = False
            pnlIslemler.Visible = False
            pnlBarkod.Visible = False
            pnlMiktar.Visible = False
            pnlEvrak.Enabled = False
        End If

    End Sub

    Private Sub Button_SatirSil()
        ' Deleting is refused when the order already has a linked delivery.
        If Not TeslimatKontrol() Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        Dim dsSIL As DataSet
        Dim strParams As String = ""
        Dim objParams(4) As Object
        Try
            strParams = ""
            strParams = strParams & "@EVRAKNOSERI"
            objParams(0) = txtEvrakSeri.Text
            strParams = strParams & "|@EVRAKNOSIRA"
            objParams(1) = CInt(txtEvrakNo.Text)
            strParams = strParams & "|@TIP"
            objParams(2) = 1
            strParams = strParams & "|@CINS"
            objParams(3) = 0
            strParams = strParams & "|@SATIRNO"
            ' dr must be the listed row that ListedeVarYok found; btnSil is enabled only in that
            ' case.
            objParams(4) = dr.Item("SATIR NO")

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! İşlem iptal edildi." & vbNewLine & "Blok:SilAtama" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            BarkodTemizle()
            Exit Sub
        End Try

        ' A negative first cell in the result signals failure; zero or above counts as success.
        dsSIL = WebServisIslem(1, "sp_EB_SiparisMikroSatirSil_1", strParams, objParams)

        If Not dsSIL Is Nothing Then
            If dsSIL.Tables(0).Rows(0).Item(0) < 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Hata! İşlem iptal edildi." & vbNewLine & "Blok:Sil", MsgBoxStyle.Critical, "HATA")
            Else
                ' Removes the local row found by its barcode key, so the table keeps no
                ' Deleted-state row.
                dsListe.Tables(0).Rows.Remove(dsListe.Tables(0).Rows.Find(dr.Item("BARKOD")))
                dr = Nothing
                ' Clears the grid highlight left on the removed row's position.
                If grdListe.CurrentRowIndex >= 0 Then
                    grdListe.UnSelect(grdListe.CurrentRowIndex)
                End If

                lblToplam.Text = ToplamMiktar()
                If dsListe.Tables(0).Rows.Count = 0 Then
                    ' Removing the last line logs an event for the document.
                    EvrakHareketleri(7, 1, "", CStr(CInt(txtEvrakNo.Text)), txtEvrakSeri.Text.Trim, "")
                End If
                Cursor.Current = Cursors.Default
                ' strStokKodu still holds the deleted stock here; BarkodTemizle clears it
                ' afterwards.
                MsgBox(strStokKodu & " silindi!", MsgBoxStyle.Information, "UYARI")

            End If
        End If

        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim blnSectirildi As Boolean
        Select Case TabControl1.SelectedIndex
            ' Only moving to the list tab is checked; returning to the header needs no validation.
            Case 1
                ' The header is editable only while line entry is locked, and the other way round.
                blnSectirildi = KontrolEvrakAnaBaslik()
                pnlListeyeEkle.Enabled = blnSectirildi
                pnlEvrak.Enabled = Not blnSectirildi
                txtBarkod.Focus()
        End Select

    End Sub

    Private Function KontrolEvrakAnaBaslik() As Boolean
        If strCariKodu = "" Then
            MsgBox("Cari seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            ' Each failed check switches back to the header tab, which raises this handler again
            ' with index 0, and focuses the field at fault.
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

        ' Dates in a year earlier than the working year pstrYil are rejected.
        If dtpTarih.Value.Year < CInt(pstrYil) Then
            MsgBox("Geçmiş yıla veri girilemez.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            dtpTarih.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Highlights the whole row of the clicked cell.
        Me.grdListe.Select(Me.grdListe.CurrentCell.RowNumber)
        ' Selecting a line for editing is allowed only while the order has no linked delivery.
        btnSec.Enabled = blnTeslimatKontrol
    End Sub

    Private Sub grdListe_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyUp
    End Sub

    Private Sub btnEvrakNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakNo.Click
        Button_EvrakNo()
    End Sub

    Private Sub Button_EvrakNo()
        Cursor.Current = Cursors.WaitCursor
        ' Opens a picker limited to this series with type 1 and kind 0; Using disposes the dialog
        ' afterwards.
        Using frmSiparisListe As New frm_SiparisListe2
            With frmSiparisListe
                .pstrEvrakSeri = txtEvrakSeri.Text.Trim
                .pstrCari = ""
                .pintCins = 0
                .pintTip = 1
                .Owner = Me
                ' Only an OK result copies the chosen series and number back and loads that
                ' document.
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    txtEvrakSeri.Text = .pstrEvrakSeri
                    txtEvrakNo.Text = CStr(.pintEvrakNo)
                    EvrakGetir()
                End If
            End With
        End Using
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtEvrakNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEvrakNo.KeyPress
        ' RestrictTxtNumeric's result goes into Handled, so a True return drops the key.
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

    Private Sub txtEvrakNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEvrakNo.KeyDown
        If e.KeyCode = Keys.F2 Then
            Button_EvrakNo()
        End If
    End Sub

    Private Sub EvrakGetir()
        Cursor.Current = Cursors.WaitCursor
        ' Rebuilds an empty list first, so a failed load leaves an empty table behind.
        DatasetTabloHazirla()
        Dim strParams As String = ""
        Dim objParams(3) As Object
        Dim dv As DataView
        Try
            strParams = strParams & "@SERI"
            objParams(0) = txtEvrakSeri.Text.Trim
            strParams = strParams & "|@NO"
            objParams(1) = CInt(txtEvrakNo.Text.Trim)
            strParams = strParams & "|@TIP"
            objParams(2) = 1
            strParams = strParams & "|@CINS"
            objParams(3) = 0

        Catch ex As Exception
            Me.Temizle()
        End Try
        Try
            ' Replaces the list with the stored rows; each row carries the header columns as well
            ' as the line columns.
            dsListe = WebServisIslem(0, "sp_EB_SiparisSec_1", strParams, objParams)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Sunucuya ulaşılamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Me.Temizle()
        End Try

        If Not dsListe Is Nothing Then
            With dsListe.Tables(0)
                ' Renaming to SIPARIS makes the grid's table style apply to the loaded table.
                .TableName = "SIPARIS"
                ' Restores the barcode key so scans find loaded lines the same way as new ones.
                .PrimaryKey = New DataColumn() {.Columns("BARKOD")}
            End With

            dv = dsListe.Tables(0).DefaultView
            dv.AllowDelete = False
            dv.Sort = "STOK KODU"
            grdListe.DataSource = dv

            ' An empty result leaves the header as typed and the list empty, so the number is
            ' treated as a new document.
            If dsListe.Tables(0).Rows.Count > 0 Then
                Try
                    With dsListe.Tables(0)
                        ' Header values come from the first line.
                        intEvrakSiraNo = .Rows(0).Item("SIRA NO")
                        dtpTarih.Value = .Rows(0).Item("TARIH")
                        strCariKodu = .Rows(0).Item("MUSTERI KODU")
                        intCariOpNo = .Rows(0).Item("ODEME PLANI")
                        ' Selecting the customer raises cmbCariAdi_SelectedIndexChanged. The
                        ' stored currency is set after this, so it overrides any change that
                        ' handler makes.
                        cmbCariAdi.SelectedValue = .Rows(0).Item("MUSTERI KODU")
                        txtCariKodu.Text = .Rows(0).Item("MUSTERI KODU")
                        ' The stored currency is applied as a list index, the same way Sakla sends
                        ' it.
                        cmbDoviz.SelectedIndex = .Rows(0).Item("DOVIZ")
                        cmbDepo.SelectedValue = .Rows(0).Item("DEPO")
                        txtAciklama.Text = .Rows(0).Item("ACIKLAMA")
                        pnlListeyeEkle.Enabled = True
                        btnEvrakSil.Enabled = True
                        btnYazdir.Enabled = True
                        pnlEvrak.Enabled = False
                        ' Moving to the list tab runs the header validation, which enables line
                        ' entry when it passes.
                        TabControl1.SelectedIndex = 1
                        txtBarkod.Focus()
                    End With

                    lblToplam.Text = ToplamMiktar()
                    ' A loaded order that already has a delivery is shown read-only.
                    If Not TeslimatKontrol() Then
                        pnlListeyeEkle.Enabled = False
                        pnlEvrak.Enabled = False
                    End If
                    ' Logs that the document was opened.
                    EvrakHareketleri(7, 2, "", CStr(CInt(txtEvrakNo.Text)), txtEvrakSeri.Text.Trim, "")
                    Cursor.Current = Cursors.Default

                Catch ex As Exception
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:EvrakGetir" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Exclamation, "UYARI")
                    Temizle()
                End Try
            Else
                ' No rows: nothing to load, so the form is left ready for new lines.
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
        Else
            Cursor.Current = Cursors.Default
            ' A missing result counts as a query failure and clears the form.
            MsgBox("Hata! Blok:EvrakGetir" & vbNewLine & "Mesaj:Sorgu hatası", MsgBoxStyle.Information, "BİLGİ")
            Temizle()
        End If

    End Sub

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            ' Refreshes user parameters before printing, so the current printer setting is used.
            KullaniciParametreAl()
            Dim strParams As String = ""
            Dim objParams(5) As Object
            ' The first two names carry no "@" prefix, unlike the four document keys that follow.
            strParams = "KULLANICI"
            objParams(0) = pstrUserName
            strParams = strParams & "|FIRMAADI"
            objParams(1) = pstrFirma
            strParams = strParams & "|@SERI"
            objParams(2) = txtEvrakSeri.Text.Trim
            strParams = strParams & "|@NO"
            objParams(3) = CInt(txtEvrakNo.Text)
            strParams = strParams & "|@TIP"
            objParams(4) = 1
            strParams = strParams & "|@CINS"
            objParams(5) = 0

            ' Failure from the report call or an exception logs code 7,7; success logs 7,6.
            If Not RaporCrystal_2("rpt_AlinanSiparisGruplu.rpt", strParams, pstrParamCurrentPrinter, 1, objParams) Then
                EvrakHareketleri(7, 7, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            EvrakHareketleri(7, 6, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
            Cursor.Current = Cursors.Default
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            EvrakHareketleri(7, 7, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub btnEvrakSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakSil.Click
        Button_EvrakSil()
    End Sub

    Private Sub Button_EvrakSil()
        ' An order with a linked delivery cannot be deleted.
        If Not TeslimatKontrol() Then Exit Sub
        If MsgBox("Evrağı silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "EVRAK SİL") = MsgBoxResult.Yes Then
            Dim dsSil As DataSet
            Dim strParams As String = ""
            Dim objParams(3) As Object
            strParams = strParams & "@SERI"
            objParams(0) = txtEvrakSeri.Text.Trim
            strParams = strParams & "|@NO"
            objParams(1) = CInt(txtEvrakNo.Text.Trim)
            strParams = strParams & "|@TIP"
            objParams(2) = 1
            strParams = strParams & "|@CINS"
            objParams(3) = 0


            ' Deletes the whole document by series, number, type and kind.
            dsSil = WebServisIslem(1, "sp_EB_SiparisMikroSil_1", strParams, objParams)

            If Not dsSil Is Nothing Then
                ' A first cell of 0 means success. Any other result, or no result, leaves the form
                ' unchanged with no message.
                If dsSil.Tables(0).Rows(0).Item(0) = 0 Then
                    EvrakHareketleri(7, 1, "", CStr(CInt(txtEvrakNo.Text)), txtEvrakSeri.Text.Trim, "")
                    MsgBox("Evrak silindi.", MsgBoxStyle.Information, "BİLGİ")
                    Temizle()
                End If
            End If
        End If
    End Sub

    Private Function TeslimatKontrol() As Boolean
        ' Reset first, so a failed query leaves the flag False rather than holding an earlier
        ' True.
        blnTeslimatKontrol = False
        Dim strParams As String = ""
        Dim objParams(3) As Object

        strParams = strParams & "@SIPSERI"
        objParams(0) = txtEvrakSeri.Text.Trim
        strParams = strParams & "|@SIPNO"
        objParams(1) = CInt(txtEvrakNo.Text.Trim)
        strParams = strParams & "|@SIPTIP"
        objParams(2) = 1
        strParams = strParams & "|@SIPCINS"
        objParams(3) = 0

        Dim dsSil As DataSet
        ' Looks for delivery rows linked to this series and number.
        dsSil = WebServisIslem(0, "sp_EB_SiparistenIrsaliyeKontrol_2", strParams, objParams)
        If Not dsSil Is Nothing Then
            ' An empty result means no delivery yet, so editing is allowed.
            If dsSil.Tables(0).Rows.Count = 0 Then
                blnTeslimatKontrol = True
            Else
                ' Any linked row locks all editing controls, the same set that SaklaSonuc locks.
                MsgBox("Siparişe bağlı teslimat var. İşlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
                btnSec.Enabled = False
                btnEvrakSil.Enabled = False
                pnlIslemler.Visible = False
                pnlBarkod.Visible = False
                pnlMiktar.Visible = False
                pnlEvrak.Enabled = False
                blnTeslimatKontrol = False
            End If
        Else
            ' A failed query also blocks editing, without a message.
            blnTeslimatKontrol = False
        End If
        Return blnTeslimatKontrol
    End Function

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter adds the typed quantity, the same as the add button.
                Button_Ekle()
            Case Keys.Escape
                ' Escape shows or hides the on-screen input panel.
                inputPanel1.Enabled = Not inputPanel1.Enabled
            Case Keys.F1
                ' The function keys act only when the matching button is enabled, so they follow
                ' the same rules as the buttons.
                If btnCikar.Enabled Then
                    Button_Cikar()
                End If
            Case Keys.F2
                If btnSil.Enabled Then
                    Button_SatirSil()
                End If
        End Select
    End Sub

    Private Sub ListedeVarYok()
        ' Enables the action buttons panel for this scan.
        pnlIslemler.Enabled = True
        Dim blnListedeVar As Boolean = False
        ' Key values for Contains and Find on the BARKOD primary key.
        Dim strParams() As Object = {txtBarkod.Text.Trim}
        blnListedeVar = dsListe.Tables(0).Rows.Contains(strParams)
        If blnListedeVar Then
            ' An existing line becomes dr, so later add, subtract and delete steps act on that
            ' row.
            dr = dsListe.Tables(0).Rows.Find(strParams)
            ' Shows the quantity already on the list. A line holding 3 shows "Okt:" followed by 3
            ' with two decimals.
            lblOncekiMiktar.Text = String.Format("Okt:{0}", FormatNumber(dr("MIKTAR"), 2, , ,))
            btnEkle.Enabled = True
            btnSil.Enabled = True
            btnCikar.Enabled = True
        Else
            ' A new barcode gets a detached row with MIKTAR 0. It joins the table only when
            ' SaklaSonuc succeeds.
            dr = dsListe.Tables(0).NewRow()
            lblOncekiMiktar.Text = String.Format("Okt:{0}", FormatNumber(0, 2, , ,))
            btnEkle.Enabled = True
            btnSil.Enabled = False
            btnCikar.Enabled = False
        End If
        ' Each scan starts from a quantity of 1.
        txtMiktar.Text = "1"
        pnlMiktar.Enabled = True
        txtMiktar.Focus()
    End Sub

    Private Sub btnBarkodSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        Me.BarkodTemizle()
    End Sub

    Private Sub Button_Ekle()
        ListeyeEkle()
    End Sub

    Private Sub btnCikar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Button_Cikar()
    End Sub

    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Button_SatirSil()
    End Sub

    Private Sub Button_Cikar()
        Try
            ' A blank stock code means there is no valid scan to subtract from.
            If strStokKodu = "" Then Exit Sub

            Cursor.Current = Cursors.WaitCursor
            Dim dblMiktar As Double = 0
            Dim blnListedeVar As Boolean

            Try
                dblMiktar = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblMiktar = 0
            End Try

            If dblMiktar = 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                Exit Sub
            End If

            ' The existing quantity must be larger than the amount removed. From 5, removing 2 is
            ' allowed, but removing 5 is refused; the delete action is for that.
            If dr.Item("MIKTAR") <= dblMiktar Then
                Cursor.Current = Cursors.Default
                MsgBox("Çıkartılacak miktar mevcut miktardan küçük olmalıdır.", MsgBoxStyle.Information, "UYARI")
                txtMiktar.Focus()
                Exit Sub
            End If

            Dim intSatNo As Integer = -1

            blnListedeVar = False
            ' Nothing is sent when the barcode has no line.
            blnListedeVar = dsListe.Tables(0).Rows.Contains(New Object() {txtBarkod.Text.Trim})
            If blnListedeVar Then
                intSatNo = dr.Item("SATIR NO")
                ' Sends the remaining amount, so 5 minus 2 sends 3.
                dblMiktar = dr.Item("MIKTAR") - dblMiktar
                Sakla(blnListedeVar, intSatNo, dblMiktar)
            End If

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Cursor.Current = Cursors.WaitCursor
        ' The grid's current row is a position in the sorted view; Item reads that displayed row.
        Dim intRowIndex As Integer = Me.grdListe.CurrentRowIndex
        ' Editing a chosen line always uses a typed quantity.
        blnMiktarOtomatik = False

        ' Column 0 is the hidden barcode and column 1 the stock code, in the order
        ' GridKolonHazirla adds them.
        txtBarkod.Text = grdListe.Item(intRowIndex, 0)
        strStokKodu = grdListe.Item(intRowIndex, 1)
        pnlMiktar.Visible = True
        pnlIslemler.Visible = True
        ' Unchecking the box fires CheckedChanged, which moves focus to txtBarkod. The next
        ' line then moves focus back to the quantity field.
        chkMiktar.Checked = False
        txtMiktar.Focus()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtAciklama_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAciklama.GotFocus, txtEvrakSeri.GotFocus
        ' Shared by the note and series boxes: the on-screen input panel opens while either has
        ' focus.
        inputPanel1.Enabled = True
    End Sub

    Private Sub txtAciklama_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAciklama.KeyDown, txtEvrakSeri.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Escape toggles the input panel for typing text.
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub

    Private Sub txtAciklama_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAciklama.LostFocus, txtEvrakSeri.LostFocus
        ' The panel closes when either box loses focus.
        inputPanel1.Enabled = False
    End Sub

    Private Sub cmbCariAdi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCariAdi.SelectedIndexChanged

        ' Cleared first, so removing the selection leaves no customer and blocks the header check.
        strCariKodu = ""

        ' Ignored until ComboCariDoldur has finished binding.
        If cmbCariAdi.SelectedIndex > -1 And blnCariOk Then
            strCariKodu = cmbCariAdi.SelectedValue.ToString

            txtCariKodu.Text = strCariKodu
            Dim strIsmi As String = ""
            ' CariAdiGetir gets the code, 1, a name buffer, the currency value and intCariOpNo.
            ' When it returns False, the customer, currency and payment plan are all cleared.
            If Not CariAdiGetir(strCariKodu, 1, strIsmi, cmbDoviz.SelectedValue, intCariOpNo) Then
                txtCariKodu.Text = ""
                strCariKodu = ""
                ' With no currency selected, the header check fails until a valid customer is
                ' chosen.
                cmbDoviz.SelectedIndex = -1
                intCariOpNo = 0
            End If
        End If

    End Sub

    Private Sub txtEvrakNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakNo.LostFocus
        ' A blank number is filled with the next number for the series.
        If txtEvrakNo.Text.Trim = "" Then
            EvrakNoGetir()
        End If
        ' Always loads. For a fresh number the result is empty and the form stays ready for a new
        ' document.
        EvrakGetir()
    End Sub

    Private Sub dtpTarih_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpTarih.GotFocus, cmbCariAdi.GotFocus, txtCariKodu.GotFocus, cmbDoviz.GotFocus, cmbDepo.GotFocus, btnEvrakNo.GotFocus, btnEvrakSil.GotFocus, tbPgListe.GotFocus, txtAciklama.GotFocus
        ' Header fields can't be used until a document number exists; focus returns to the number
        ' box.
        If txtEvrakNo.Text = "" Then txtEvrakNo.Focus()
    End Sub

    Private Sub btnMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMail.Click
        Button_Mail()
    End Sub

    Private Sub Button_Mail()
        ' Returns early when the button is disabled, so calling this directly follows the same
        ' state as a click.
        If Not btnMail.Enabled Then Exit Sub

        ' The user's mail address is the recipient, so it must be defined.
        If pstrParamKulMail = "" Then
            MsgBox("Kullanıcı maili tanımlı değil!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        ' An empty list has nothing to mail.
        If dsListe.Tables(0).Rows.Count = 0 Then
            MsgBox("Liste boş!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        Dim strMailHTML As String = SiparisMailHazirla()
        ' An empty string from SiparisMailHazirla means the body could not be built.
        If strMailHTML <> "" Then
            ' The subject is "series - number", sent from pstrGnParMailFromInfo to the user's own
            ' address.
            If MailGonder_2(pstrGnParMailFromInfo, pstrParamKulMail, txtEvrakSeri.Text.Trim & " - " & txtEvrakNo.Text.Trim, strMailHTML, Nothing) Then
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

    Private Function SiparisMailHazirla() As String
        Dim dsSiparis As DataSet
        Dim strMailHTML As String = ""
        Dim strParams As String = ""
        Dim objParams(3) As Object

        strParams = strParams & "@SERI"
        objParams(0) = txtEvrakSeri.Text.Trim
        strParams = strParams & "|@NO"
        objParams(1) = CInt(txtEvrakNo.Text.Trim)
        strParams = strParams & "|@TIP"
        objParams(2) = 1
        strParams = strParams & "|@CINS"
        objParams(3) = 0

        ' Reads the report rows, which carry header fields and group names with each line.
        dsSiparis = WebServisIslem(0, "sp_EB_SiparisRaporSec_3", strParams, objParams)
        If Not dsSiparis Is Nothing Then
            If dsSiparis.Tables(0).Rows.Count > 0 Then
                ' The series, number, date, customer and note come from the first row.
                Dim dr As DataRow = dsSiparis.Tables(0).Rows(0)
                strMailHTML = strMailHTML & "<body><table style='width: 600px; font-size: 8pt; font-family: Tahoma;' border='0' cellpadding='0' cellspacing='0'>"
                strMailHTML = strMailHTML & "<tr style='font-weight: bold;text-align: center;'><td colspan='4' valign='top'>ALINAN SİPARİŞ</td></tr>"
                ' The date appears in day.month.year form.
                strMailHTML = strMailHTML & "<tr style='font-weight: bold;'><td colspan='2'>" & dr.Item("SERI") & " - " & dr.Item("NO").ToString & "</td>" & _
                    "<td style='text-align: right;padding-right: 5px;'>TARİH</td>" & _
                    "<td style='text-align: right;'>" & Format(dr.Item("TARIH"), "dd.MM.yyyy") & "</td>" & _
                    "</tr>"
                strMailHTML = strMailHTML & "<tr style='font-weight: bold;'>" & _
                    "<td colspan='4' valign='top'>" & dr.Item("MUSTERI") & "</td>" & _
                    "</tr>"
                strMailHTML = strMailHTML & "<tr style='font-weight: bold;'>" & _
                    "<td colspan='4' valign='top'>" & dr.Item("ACIKLAMA") & "</td>" & _
                    "</tr>"

                strMailHTML = strMailHTML & "<tr style='height: 20px;'><td colspan='4'></td></tr>"
                strMailHTML = strMailHTML & "<tr style='font-weight: bold;'><td style='width: 150px;'>KODU</td><td style='width: 250px;'>ADI</td><td style='width: 150px;text-align: right;'>MİKTAR</td><td style='width: 50px;;text-align: right;'>BİRİM</td></tr>"
                strMailHTML = strMailHTML & "<tr style='height: 2px;'><td colspan='4'><hr/></td></tr>"

                ' Tracks the current subgroup, group and running quantity. Rows must arrive
                ' ordered by ALTGRUP and then GRUPADI, or a group's header and subtotal appear
                ' more than once.
                Dim strAltGrup As String = ""
                Dim strGrupAdi As String = ""
                Dim intMiktar As Double = 0

                For r As Integer = 0 To dsSiparis.Tables(0).Rows.Count - 1
                    Dim dr2 As DataRow = dsSiparis.Tables(0).Rows(r)
                    ' The first row always opens a subgroup. When ALTGRUP changes, any nonzero
                    ' subtotal is written first, and the group name is reset so the group header
                    ' prints again under the new subgroup.
                    If strAltGrup = "" Or strAltGrup <> dr2.Item("ALTGRUP") Then
                        If intMiktar <> 0 Then
                            strMailHTML = strMailHTML & "<tr style='font-weight: bold;'><td style='width: 150px;'></td><td style='width: 250px;'></td><td style='width: 150px;text-align: right;'>" & Format(intMiktar, "N0") & "</td><td style='width: 50px;'></td></tr>"
                            intMiktar = 0
                        End If
                        strGrupAdi = ""
                        strAltGrup = dr2.Item("ALTGRUP")
                        strMailHTML = strMailHTML & "<tr style='font-weight: bold;'><td colspan='4'>" & dr2.Item("ALTGRUP") & "</td></tr>"
                    End If
                    ' When GRUPADI changes, the previous group's nonzero subtotal is written
                    ' before the new group header.
                    If strGrupAdi = "" Or strGrupAdi <> dr2.Item("GRUPADI") Then
                        If intMiktar <> 0 Then
                            strMailHTML = strMailHTML & "<tr style='font-weight: bold;'><td style='width: 150px;'></td><td style='width: 250px;'></td><td style='width: 150px;text-align: right;'>" & Format(intMiktar, "N0") & "</td><td style='width: 50px;'></td></tr>"
                            intMiktar = 0
                        End If
                        strGrupAdi = dr2.Item("GRUPADI")
                        strMailHTML = strMailHTML & "<tr style='font-weight: bold;'><td colspan='4' style='padding-left: 5px;'>" & dr2.Item("GRUPADI") & "</td></tr>"
                    End If

                    ' One line per row: stock code, short name, quantity rounded to a whole number
                    ' with grouping, and unit.
                    strMailHTML = strMailHTML & _
                        "<tr>" & _
                        "<td style='width: 150px;padding-left: 10px;border-bottom: gray 1px solid;'>" & dr2.Item("STOKKODU") & "</td>" & _
                        "<td style='width: 250px;border-bottom: gray 1px solid;'>" & dr2.Item("KISAADI") & "</td>" & _
                        "<td style='width: 150px;text-align: right;border-bottom: gray 1px solid;'>" & Format(dr2.Item("MIKTAR"), "N0") & "</td>" & _
                        "<td style='width: 50px;text-align: right;border-bottom: gray 1px solid;'>" & dr2.Item("BIRIM") & "</td>" & _
                        "</tr>"
                    intMiktar = intMiktar + dr2.Item("MIKTAR")
                Next
                ' Writes the last group's subtotal after the loop.
                If intMiktar <> 0 Then
                    strMailHTML = strMailHTML & "<tr style='font-weight: bold;'><td style='width: 150px;'></td><td style='width: 250px;'></td><td style='width: 150px;text-align: right;'>" & Format(intMiktar, "N0") & "</td><td style='width: 50px;'></td></tr>"
                    intMiktar = 0
                End If
                strMailHTML = strMailHTML & "</table></body>"
            End If
        End If
        ' With no result or no rows, the empty string goes back, and Button_Mail reports that the
        ' mail could not be built.
        Return strMailHTML

    End Function

End Class
End Namespace
