' Runs a stock-count screen. The user picks a depot, picks or starts a numbered count, and scans
' barcodes with quantities into the local SQL CE table SAYIM; the count is then finished or
' printed. Everything keys on mintKulNo and mintSayimNo: SayimNoGetir lists the depot's counts,
' Isaret or Button_Yeni choose one, ListeGetir loads its rows into dsListe, and the scan handlers
' write rows and reload. Each scan runs BarkodValidate, ListedeVarYok and Button_Ekle in order,
' sharing mdr, mblnListedeVar and mblnLotTakip, which BarkodTemizle resets. Finishing resolves
' rows to stock codes through mod_Genel.WebServisIslem, passes two tables to SayimKaydet, then
' sets flag 1.
Imports System.Data.SqlServerCe
Imports System.Globalization
Imports System.Web.Services.Protocols
Namespace TORTALIX
''' <summary>
''' Form state is split between the depot combo and the count grid grdSayim on the first tab, and
''' the entry panels plus grdListe on the second; ListeGetir decides from the loaded rows which
''' entry panels are shown.
''' </summary>
Public Class frm_DepoSayimPLR
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The window state comes from intWindowsState and is applied after InitializeComponent, so it
    ''' replaces whatever the designer set.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.WindowState = intWindowsState

    End Sub

#End Region

#Region " Dimensions "
    ''' <summary>
    ''' Rows of the selected count read from local SAYIM, keyed on seven columns by ListeGetir; the
    ''' DataSet is replaced on every reload, so DataRow references taken from it belong to the old
    ''' copy after each reload.
    ''' </summary>
    Private dsListe As DataSet
    ''' <summary>
    ''' dsSayim and dsSayimMikro are the two parameter tables that Button_Sakla builds and passes to
    ''' SayimKaydet when a count is finished.
    ''' </summary>
    Private dsSayim As DataSet
    Private dsSayimMikro As DataSet
    ''' <summary>
    ''' One row per USERNO and SAYIMNO pair for the depot, with total quantity, line count, highest
    ''' flag and the SECILI mark; keyed on that pair so Find can update SATIRSAYISI in place.
    ''' </summary>
    Private dsSayimNo As DataSet
    Private dsRapor As DataSet
    ''' <summary>
    ''' mstrGrup, mstrStokKodu, mstrStokAdi, mstrBirim, mintBirimPntr and mdblMiktar are outputs of
    ''' BarkoddanStokGetir, read right after each call by SayimHazirlik or Button_Yazdir.
    ''' </summary>
    Private mstrGrup As String = ""
    Private mstrStokKodu As String = ""
    ''' <summary>
    ''' Stock code stored by LotTakibiVar for the barcode just scanned; Button_Parti passes it to
    ''' the parti list dialog.
    ''' </summary>
    Private mstrBarkodStok As String = ""
    Private mstrStokAdi As String = ""
    Private mstrBirim As String = ""
    Private mintLotNo As Integer = 0
    ''' <summary>
    ''' True when the scanned barcode passed LotTakibiVar; while set, add, subtract and delete
    ''' refuse to run with an empty parti box.
    ''' </summary>
    Private mblnLotTakip As Boolean = False
    Private mintBirimPntr As Integer = 0
    Private mdblMiktar As Double = 0
    ''' <summary>
    ''' mblnListedeVar and mdr are set together by ListedeVarYok: when true, mdr is the existing
    ''' list row for the scanned key; when false, mdr is a detached new row that is never added to
    ''' the table.
    ''' </summary>
    Private mblnListedeVar As Boolean = False
    Private mdr As DataRow
    ''' <summary>
    ''' mintSayimNo and mintKulNo together identify the active count as number and owning user; the
    ''' SELECT, UPDATE and DELETE builders filter on them, and a number of 0 means no count is
    ''' chosen.
    ''' </summary>
    Private mintSayimNo As Integer = 0
    Private mintKulNo As Integer = 0
    Private mdTarih As Date
    ''' <summary>
    ''' Creation timestamp written into every inserted row, formatted once in the Load handler.
    ''' </summary>
    Private mstrTarih As String
    ''' <summary>
    ''' When set, each scan is added with quantity 1 without pressing Enter, and the quantity panel
    ''' stays hidden.
    ''' </summary>
    Private mblnMiktarOtomatik As Boolean = False
    ''' <summary>
    ''' True under the tr-TR culture, where the decimal separator is a comma; Button_Ekle and
    ''' Button_Cikar then turn commas into dots before putting a quantity into SQL text.
    ''' </summary>
    Private mblnTurk As Boolean = CultureInfo.CurrentCulture.Name = "tr-TR"
#End Region

    ''' <summary>
    ''' F3 is the exit shortcut and goes through the same confirmation as the exit button.
    ''' </summary>
    Private Sub frm_DepoSayim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                Button_Cikis()
        End Select
    End Sub

    Private Sub frm_DepoSayim_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' These two checks return before the connection is created; every later step depends on
        ' ssceconn, so nothing else runs when either check stops the load.
        If Not VersiyonKontrol() Then Exit Sub
        If mod_Genel.pblnGuncelle Then Exit Sub
        ssceconn = New SqlCeConnection(mstrConnString)

        ' Column styles are built before any data source is bound, so the styles mapped to LISTE
        ' and SAYIM apply from the first bind.
        GridKolonHazirlaListe()
        GridKolonHazirlaSayimNo()

        ' Without a depot list or a server date the form cannot work, so it closes itself.
        If Not ComboDepoDoldur() Then Me.Close() : Exit Sub

        If mod_Genel.ServerTarihi = Nothing Then Me.Close() : Exit Sub

        Dim dTarih As Date = mod_Genel.ServerTarihi
        ' Month.day.year hour:minute:second without zero padding, built from the integer parts so
        ' the separators do not follow the device culture.
        Me.mstrTarih = dTarih.Month & "." & dTarih.Day & "." & dTarih.Year & " " & dTarih.Hour & ":" & dTarih.Minute & ":" & dTarih.Second
        ' Index 0 is the SEÇİNİZ placeholder; the change handler ignores it, so nothing is loaded
        ' until the user picks a real depot.
        Me.cmbDepo.SelectedIndex = 0

        Temizle()
    End Sub

    ''' <summary>
    ''' Loads depots through mod_Genel.WebServisIslem and inserts a placeholder row with DEPO NO 0
    ''' at position 0, so SelectedIndex 0 means no depot chosen. Returns False and unbinds the combo
    ''' when the call returns Nothing.
    ''' </summary>
    Private Function ComboDepoDoldur() As Boolean
        Dim ds As DataSet = mod_Genel.WebServisIslem(0, "sp_EB_DepoSecIsimden", "@DEPO", "")
        If Not ds Is Nothing Then
            Dim dr As DataRow = ds.Tables(0).NewRow
            dr("KAYIT NO") = 0
            dr("DEPO NO") = 0
            dr("DEPO ADI") = "SEÇİNİZ"
            ds.Tables(0).Rows.InsertAt(dr, 0)
            Me.cmbDepo.DataSource = ds.Tables(0)
            Me.cmbDepo.DisplayMember = "DEPO ADI"
            Me.cmbDepo.ValueMember = "DEPO NO"
            Me.cmbDepo.SelectedIndex = 0
            Return True
        Else
            Me.cmbDepo.DataSource = Nothing
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds the four read-only columns of the count-lines grid; widths are percentages of the
    ''' grid width, 35+25+20+20 = 100.
    ''' </summary>
    Private Sub GridKolonHazirlaListe()
        Try
            Dim clr As Color = pclrAlternate
            grdTableStyleListe.GridColumnStyles.Clear()

            Dim colBarkod As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colBarkod
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = grdListe.Width * 35 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleListe.GridColumnStyles.Add(colBarkod)

            Dim colMiktar As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colMiktar
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                ' Four decimals, matching the FormatNumber(…, 4) that ListedeVarYok uses for the
                ' previous-quantity label.
                .Format = "#,##0.0000"
                .Width = grdListe.Width * 25 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleListe.GridColumnStyles.Add(colMiktar)

            Dim colParti As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colParti
                .Owner = grdListe
                .HeaderText = "Parti"
                .MappingName = "PARTI"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleListe.GridColumnStyles.Add(colParti)

            Dim colRaf As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colRaf
                .Owner = grdListe
                .HeaderText = "Raf"
                .MappingName = "RAF"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleListe.GridColumnStyles.Add(colRaf)
            ' The style applies while the bound table is named LISTE, which ListeGetir sets after
            ' each fill.
            grdTableStyleListe.MappingName = "LISTE"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to its start state: no count chosen, first tab shown, list emptied and
    ''' action buttons disabled. The raf panel is shown for depots whose display name ends with '*',
    ''' the same rule ListeGetir applies.
    ''' </summary>
    Private Sub Temizle()
        mintSayimNo = 0
        Me.pnlEvrak.Enabled = True
        btnYazdir.Enabled = False
        btnYeni.Enabled = False
        btnSakla.Enabled = False
        btnSayimSil.Enabled = False
        pnlListeyeEkle.Enabled = False
        Me.TabControl1.SelectedIndex = 0
        ' dsListe has no tables after this until ListeGetir fills it again; code that reads
        ' dsListe.Tables(0) relies on a reload having happened first.
        dsListe = New DataSet
        grdListe.DataSource = Nothing
        grdSayim.DataSource = Nothing
        grdSayim.Visible = False
        pnlBarkod.Visible = True
        pnlMiktar.Visible = True
        pnlIslemler.Visible = True
        pnlPartiLot.Visible = True
        pnlPartiLot.Enabled = False
        ' Index 0 is the placeholder, so only a real depot can switch the raf panel on.
        If Me.cmbDepo.SelectedIndex > 0 Then
            If Me.cmbDepo.Text.EndsWith("*") Then
                pnlRaf.Visible = True
            Else
                pnlRaf.Visible = False
            End If
        Else
            pnlRaf.Visible = False
        End If
        lblSayim.Visible = False
        BarkodTemizle()
        Me.cmbDepo.Focus()
    End Sub

    ''' <summary>
    ''' Resets per-scan state after each add, subtract or delete, so the next scan starts with an
    ''' empty barcode, quantity 1 and no matched row.
    ''' </summary>
    Private Sub BarkodTemizle()
        mdr = Nothing
        mblnLotTakip = False
        mblnListedeVar = False
        lblOncekiMiktar.Text = ""
        ' In automatic mode the quantity panel stays hidden, since each scan is added with the
        ' default quantity.
        Me.pnlMiktar.Visible = Not mblnMiktarOtomatik
        pnlPartiLot.Enabled = False
        pnlMiktar.Enabled = False
        pnlIslemler.Enabled = False
        txtMiktar.Text = 1
        txtBarkod.Text = ""
        mstrBarkodStok = ""
        txtParti.Text = ""
        txtBarkod.Focus()
    End Sub

    ''' <summary>
    ''' Selecting the whole quantity makes typing replace it; the on-screen keyboard is offered in
    ''' manual quantity mode and not in automatic mode.
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        txtMiktar.Select(0, txtMiktar.TextLength)
        inputPanel1.Enabled = Not chkMiktar.Checked
    End Sub

    ''' <summary>
    ''' Enter adds and Escape toggles the soft keyboard. F1 and F2 act only when their buttons are
    ''' enabled, which ListedeVarYok does when the scan matched an existing row.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Ekle()
            Case Keys.Escape
                inputPanel1.Enabled = Not (inputPanel1.Enabled)
            Case Keys.F1
                If btnCikar.Enabled Then
                    Button_Cikar()
                End If
            Case Keys.F2   'Sil
                If btnSil.Enabled Then
                    Button_Sil()
                End If
        End Select
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' RestrictTxtDecimal decides from the character code whether the keystroke is swallowed.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Keeps the quantity text parseable while typing. Assigning .Text inside this handler raises
    ''' TextChanged again, so each correction is checked again on the new text.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With Me.txtMiktar
            ' An emptied box or a lone comma becomes 1, selected so the next key overwrites it.
            If .TextLength = 0 Or .Text = "," Then
                .Text = 1
                .Select(0, 1)
            End If
            ' Drops a leading zero from a two-character whole number, so '05' becomes '5'; '0,' is
            ' left alone because it contains a comma.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            ' A second comma is removed by cutting the last character, so '2,5,' becomes '2,5';
            ' this works when the extra comma was typed at the end.
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
            ' Add is enabled only for text that parses in the current culture to a value above
            ' zero; a parse failure leaves it disabled.
            Dim dblMik As Double = 0
            Me.btnEkle.Enabled = False
            Try
                dblMik = Convert.ToDouble(.Text)
                If dblMik > 0 Then
                    Me.btnEkle.Enabled = True
                End If
            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Sub txtBarkod_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.GotFocus
        inputPanel1.Enabled = True
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        ' Enter in the barcode box starts the split and lookup in BarkodValidate.
        If e.KeyCode = Keys.Enter Then
            BarkodValidate()
        End If
    End Sub

    ''' <summary>
    ''' Adds the typed quantity for the scanned key. An existing row gets an UPDATE with the old
    ''' plus the new quantity; otherwise a new row is inserted with the next line number. The list
    ''' is then reloaded; for the first line of a new count, the count list is refreshed and the new
    ''' count selected.
    ''' </summary>
    Private Sub Button_Ekle()
        ' MiktarKontrol returns 0 for unparseable or zero input, after showing its own warning.
        If MiktarKontrol() = 0 Then Exit Sub
        If mblnLotTakip = True And Me.txtParti.Text.Trim = "" Then
            MsgBox("Lot giriniz.", MsgBoxStyle.Exclamation, "UYARI")
            Me.txtParti.Focus()
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try
            ' Slots follow the column order of Cmd_InsertCumlesi: 0 user, 1 date, 2 database, 3
            ' depot, 4 line number, 5 barcode, 6 parti, 7 lot, 8 quantity, 9 flag (0 here, meaning
            ' open), 10 count number, 11 raf.
            Dim objParam(11)
            objParam(0) = mintKulNo
            objParam(1) = mstrTarih
            objParam(2) = pstrDb
            objParam(3) = Me.cmbDepo.SelectedValue
            objParam(5) = Me.txtBarkod.Text.Trim.Trim
            objParam(6) = Me.txtParti.Text.Trim
            objParam(7) = mintLotNo
            objParam(9) = 0
            objParam(10) = mintSayimNo
            objParam(11) = Me.txtRaf.Text.Trim
            Dim strSqlCmd As String
            strSqlCmd = ""
            If mblnListedeVar Then
                objParam(4) = mdr("SATIRNO")
                ' Summed quantity: an existing 3 plus a typed '2,5' gives 5.5. Under tr-TR the
                ' number converts to the text '5,5', and Replace makes it '5.5' for the SQL
                ' literal.
                If mblnTurk Then
                    objParam(8) = Replace(CDbl(mdr("MIKTAR")) + CDbl(Me.txtMiktar.Text), ",", ".")
                Else
                    objParam(8) = CDbl(mdr("MIKTAR")) + CDbl(Me.txtMiktar.Text)
                End If
                strSqlCmd = Cmd_UpdateCumlesi(objParam)
            Else
                ' SatirNoGetir gives MAX+1 within this depot, user and count, or 1 for an empty
                ' count; the 1 is tested below to detect that this insert created the count.
                objParam(4) = SatirNoGetir()
                ' Under tr-TR the typed text itself is used with its comma changed to a dot; in
                ' other cultures the parsed Double is concatenated into the SQL as text.
                If mblnTurk Then
                    objParam(8) = Replace(Me.txtMiktar.Text, ",", ".")
                Else
                    objParam(8) = CDbl(Me.txtMiktar.Text)
                End If
                strSqlCmd = Cmd_InsertCumlesi(objParam)
            End If
            Try
                If ssceconn.State = ConnectionState.Closed Then ssceconn.Open()
                Using ssceCmd As New SqlCeCommand(strSqlCmd, ssceconn)
                    ssceCmd.ExecuteNonQuery()
                End Using
                ' Reload first, so the list and its row count are current before the count grid is
                ' touched.
                ListeGetir()
                ' Line number 1 on an insert means this scan created the count. SayimNoGetir sets
                ' mintSayimNo to 0, so the number is restored from slot 10 before the matching
                ' count row is found and marked through Isaret, which also reloads the list.
                If (Not mblnListedeVar) And (objParam(4) = 1) Then
                    SayimNoGetir()
                    mintSayimNo = objParam(10)
                    Dim i As Integer
                    For i = 0 To dsSayimNo.Tables(0).Rows.Count - 1
                        If dsSayimNo.Tables(0).Rows(i)("SAYIMNO") = mintSayimNo Then
                            Isaret(i)
                            Exit For
                        End If
                    Next
                End If
                ' Keeps the line count shown in the count grid in step with the list without
                ' another query; Find uses the USERNO and SAYIMNO key set in SayimNoGetir and
                ' yields Nothing when the count is not in the grid.
                Dim objParamKey(1)
                objParamKey(0) = mintKulNo
                objParamKey(1) = mintSayimNo
                Dim dr As DataRow = dsSayimNo.Tables(0).Rows.Find(objParamKey)
                If Not dr Is Nothing Then
                    dr("SATIRSAYISI") = dsListe.Tables(0).Rows.Count
                End If
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Catch exCe As SqlCeException
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Hata1: " & exCe.Message, MsgBoxStyle.OkOnly)
            End Try
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata2: " & ex.Message, MsgBoxStyle.OkOnly)
        End Try
        ' Runs whether the add succeeded or failed, so after a failure the scan has to be entered
        ' again.
        BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Reloads the depot's counts into grdSayim. mintSayimNo is set to 0 first, so callers that
    ''' need the current number save and restore it. When the depot has no counts at all, count 1 is
    ''' started for the current user and its empty list is loaded.
    ''' </summary>
    Private Function SayimNoGetir() As Boolean
        Try
            mintSayimNo = 0
            If ssceconn.State = ConnectionState.Closed Then ssceconn.Open()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim strSqlCmd As String = Cmd_SayimNoSelectCumlesi(Me.cmbDepo.SelectedValue)
            dsSayimNo = New DataSet
            Using ssceCmd As New SqlCeCommand(strSqlCmd, ssceconn)
                Using AdapterLog As New SqlCeDataAdapter(ssceCmd)
                    AdapterLog.Fill(dsSayimNo)
                End Using
            End Using

            ' The table name SAYIM must match the style's MappingName for the column styles to
            ' apply.
            dsSayimNo.Tables(0).TableName = "SAYIM"
            With dsSayimNo.Tables(0)
                Dim pk(1) As DataColumn
                pk(0) = dsSayimNo.Tables(0).Columns("USERNO")
                pk(1) = dsSayimNo.Tables(0).Columns("SAYIMNO")
                ' The two-column key is what Find in Button_Ekle, Button_Cikar and Button_Sil
                ' relies on.
                .PrimaryKey = pk
                Dim dv As DataView = dsSayimNo.Tables(0).DefaultView
                dv.AllowDelete = False
                Me.grdSayim.DataSource = dv
                grdSayim.Visible = (dsSayimNo.Tables(0).Rows.Count > 0)
                ' Finish, delete and print stay off until a count is chosen; starting a new count
                ' stays possible.
                btnSayimSil.Enabled = False
                btnSakla.Enabled = False
                btnYazdir.Enabled = False
                btnYeni.Enabled = True
                If dsSayimNo.Tables(0).Rows.Count = 0 Then
                    mintSayimNo = 1
                    mintKulNo = pintUserNo
                    lblSayim.Visible = True
                    lblSayim.Text = String.Format("SAYIM NO : {0}", mintSayimNo)
                    ListeGetir()
                End If
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Return True
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the rows of the active count (depot, mintSayimNo, mintKulNo) into dsListe and decides
    ''' what the user may do with them. Entry panels are hidden first and shown again only when
    ''' editing is allowed; an empty result is treated as a new count and opens entry.
    ''' </summary>
    Private Function ListeGetir() As Boolean
        Try
            If ssceconn.State = ConnectionState.Closed Then ssceconn.Open()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            grdListe.DataSource = Nothing
            btnYazdir.Enabled = False
            btnSakla.Enabled = False
            btnSayimSil.Enabled = False
            pnlListeyeEkle.Enabled = True
            pnlMiktar.Visible = False
            pnlBarkod.Visible = False
            pnlIslemler.Visible = False
            pnlRaf.Visible = False
            pnlPartiLot.Visible = False
            ' Built with an empty barcode, so all rows of the count are returned in sym_RECno
            ' order.
            Dim strSqlCmd As String = Cmd_SelectCumlesi(Me.cmbDepo.SelectedValue, "", "", "", 0)
            Using ssceCmd As New SqlCeCommand(strSqlCmd, ssceconn)
                Dim Adapter As New SqlCeDataAdapter(ssceCmd)
                dsListe = New DataSet
                Adapter.Fill(dsListe)
            End Using
            With dsListe.Tables(0)
                .TableName = "LISTE"
                ' The seven key columns are in the same order as the key ListedeVarYok builds
                ' (user, depot, raf, barcode, parti, lot, count), because Contains and Find match
                ' key values by position.
                Dim pk(6) As DataColumn
                pk(0) = dsListe.Tables(0).Columns("USERNO")
                pk(1) = dsListe.Tables(0).Columns("DEPO")
                pk(2) = dsListe.Tables(0).Columns("RAF")
                pk(3) = dsListe.Tables(0).Columns("BARKOD")
                pk(4) = dsListe.Tables(0).Columns("PARTI")
                pk(5) = dsListe.Tables(0).Columns("LOT")
                pk(6) = dsListe.Tables(0).Columns("SAYIMNO")
                .PrimaryKey = pk
                Dim dv As DataView = dsListe.Tables(0).DefaultView
                dv.AllowDelete = False
                Me.grdListe.DataSource = dv
                Dim blnGiris As Boolean = False
                If dsListe.Tables(0).Rows.Count > 0 Then
                    ' The first row's flag stands for the whole count: inserts write 0 and
                    ' finishing sets 1 on every row of the count. With flag 0 the count is
                    ' editable by its owner and read-only for others; flag 1 means finished and
                    ' read-only for everyone.
                    If dsListe.Tables(0).Rows(0)("FLAG") = 0 Then
                        blnGiris = (dsListe.Tables(0).Rows(0)("USERNO") = pintUserNo)
                        btnSakla.Enabled = True
                        If Not blnGiris Then
                            MsgBox("Sadece size ait sayımlarda değişiklik yapabilirsiniz!", MsgBoxStyle.Information, "Sayım")
                        End If
                    Else
                        btnSakla.Enabled = False
                        blnGiris = False
                        MsgBox(String.Format("{0} no'lu sayım tamamlanmıştır.", mintSayimNo), MsgBoxStyle.Information, "Sayım")
                    End If
                    Me.pnlMiktar.Visible = blnGiris
                    Me.pnlBarkod.Visible = blnGiris
                    Me.pnlIslemler.Visible = blnGiris
                    If blnGiris Then
                        ' Same raf rule as Temizle: only depots whose name ends with '*' show the
                        ' raf box.
                        If Me.cmbDepo.SelectedIndex > 0 Then
                            If Me.cmbDepo.Text.EndsWith("*") Then
                                pnlRaf.Visible = True
                            Else
                                pnlRaf.Visible = False
                            End If
                        Else
                            pnlRaf.Visible = False
                        End If
                    Else
                        Me.pnlRaf.Visible = blnGiris
                    End If
                    Me.pnlPartiLot.Visible = blnGiris
                    ' Print and new count stay available for any non-empty count; deleting the
                    ' count follows edit rights.
                    btnYazdir.Enabled = True
                    btnYeni.Enabled = True
                    btnSayimSil.Enabled = blnGiris
                Else
                    ' An empty count has no owner to check against, so scanning is opened.
                    Me.pnlMiktar.Visible = True
                    Me.pnlBarkod.Visible = True
                    Me.pnlIslemler.Visible = True
                    If Me.cmbDepo.SelectedIndex > 0 Then
                        If Me.cmbDepo.Text.EndsWith("*") Then
                            pnlRaf.Visible = True
                        Else
                            pnlRaf.Visible = False
                        End If
                    Else
                        pnlRaf.Visible = False
                    End If
                    Me.pnlPartiLot.Visible = True
                    btnYeni.Enabled = True
                End If
                lblSayim.Visible = True
                lblSayim.Text = String.Format("SAYIM NO : {0}", mintSayimNo)
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Return True
            End With
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            Return False
        End Try
    End Function

    Private Function SatirNoGetir() As Integer
        Try
            If ssceconn.State = ConnectionState.Closed Then ssceconn.Open()
            Dim strSqlCmd As String = Cmd_SatirNoCumlesi(Me.cmbDepo.SelectedValue)
            Using ssceCmd As SqlCeCommand = ssceconn.CreateCommand()
                ssceCmd.CommandText = strSqlCmd
                Using dsEvrak As New DataSet
                    Using AdapterLog As New SqlCeDataAdapter(ssceCmd)
                        AdapterLog.Fill(dsEvrak)
                        Return dsEvrak.Tables(0).Rows(0)("SATIRNO")
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Next count number for the depot across all users: counts 1 and 2 by one user and 3 by
    ''' another give 4, an empty table gives 1, and a failure gives -1.
    ''' </summary>
    Private Function MaxSayimNoGetir() As Integer
        Try
            If ssceconn.State = ConnectionState.Closed Then ssceconn.Open()
            Dim strSqlCmd As String = Cmd_MaxSayimNoCumlesi(Me.cmbDepo.SelectedValue)
            Using ssceCmd As SqlCeCommand = ssceconn.CreateCommand()
                ssceCmd.CommandText = strSqlCmd
                Using dsEvrak As New DataSet
                    Using AdapterLog As New SqlCeDataAdapter(ssceCmd)
                        AdapterLog.Fill(dsEvrak)
                        Return dsEvrak.Tables(0).Rows(0)("SAYIMNO")
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the barcode exists in the local STOK table, storing its stock code in
    ''' mstrBarkodStok for the parti picker; a missing barcode or an error returns False. Depots 54
    ''' and 19 skip the lookup and always return False.
    ''' </summary>
    Private Function LotTakibiVar(ByVal strBarkod As String) As Boolean
        Try
            If Me.cmbDepo.SelectedValue = 54 Or Me.cmbDepo.SelectedValue = 19 Then 'YARI MAMUL-PİŞMİŞ ÜRÜN DEPOSU
                Return False
            Else
                If ssceconn.State = ConnectionState.Closed Then ssceconn.Open()
                Dim strSqlCmd As String = Cmd_StokSecCumlesi(strBarkod)
                Using ssceCmd As SqlCeCommand = ssceconn.CreateCommand()
                    ssceCmd.CommandText = strSqlCmd
                    Using ds As New DataSet
                        Using Adapter As New SqlCeDataAdapter(ssceCmd)
                            Adapter.Fill(ds)
                            If ds.Tables(0).Rows.Count > 0 Then
                                mstrBarkodStok = ds.Tables(0).Rows(0)("STOK")
                                Return True
                            Else
                                Return False
                            End If
                        End Using
                    End Using
                End Using
            End If
        Catch ex As Exception
            MsgBox("Hata! Blok:LotTakibiVarMi" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the INSERT as literal SQL from the twelve slots; text slots pass through SqlMetin,
    ''' and the quantity is written inside quotes as text, with a dot decimal under tr-TR.
    ''' </summary>
    Private Function Cmd_InsertCumlesi(ByVal ParamArray objParam() As Object) As String
        Cmd_InsertCumlesi = "INSERT INTO SAYIM( " & _
                    "sym_create_user, " & _
                    "sym_create_date, " & _
                    "sym_database, " & _
                    "sym_depo, " & _
                    "sym_satir_no, " & _
                    "sym_barkod, " & _
                    "sym_parti_kodu, " & _
                    "sym_lot_no, " & _
                    "sym_miktar, " & _
                    "sym_flag, " & _
                    "sym_sayimno, " & _
                    "sym_raf_kodu" & _
                ")VALUES(" & _
                    objParam(0) & ",'" & _
                    objParam(1) & "','" & _
                    SqlMetin(objParam(2)) & "'," & _
                    objParam(3) & "," & _
                    objParam(4) & ",'" & _
                    SqlMetin(objParam(5)) & "','" & _
                    SqlMetin(objParam(6)) & "'," & _
                    objParam(7) & ",'" & _
                    objParam(8) & "'," & _
                    objParam(9) & "," & _
                    objParam(10) & ",'" & _
                    SqlMetin(objParam(11)) & "')"

    End Function

    ''' <summary>
    ''' Rewrites quantity and flag for one row, located by user, database, depot, raf, barcode,
    ''' parti and lot. The count number in the WHERE comes from mintSayimNo, not slot 10, and slots
    ''' 1 and 4 are not read here.
    ''' </summary>
    Private Function Cmd_UpdateCumlesi(ByVal ParamArray objParam() As Object) As String
        Cmd_UpdateCumlesi = "UPDATE SAYIM " & _
                            "SET " & _
                                "sym_miktar='" & objParam(8) & "'," & _
                                " sym_flag=" & objParam(9) & _
                            " WHERE " & _
                                " sym_create_user =" & objParam(0) & _
                                " AND sym_database='" & SqlMetin(objParam(2)) & "'" & _
                                " AND sym_depo=" & objParam(3) & _
                                " AND sym_raf_kodu='" & SqlMetin(objParam(11)) & "'" & _
                                " AND sym_barkod='" & SqlMetin(objParam(5)) & "'" & _
                                " AND sym_parti_kodu='" & SqlMetin(objParam(6)) & "'" & _
                                " AND sym_lot_no=" & objParam(7) & _
                                " AND sym_sayimno=" & mintSayimNo
    End Function

    ''' <summary>
    ''' Marks every row of the active count as finished with flag 1; ListeGetir then treats the
    ''' count as read-only.
    ''' </summary>
    Private Function Cmd_UpdateFlagCumlesi() As String
        Cmd_UpdateFlagCumlesi = "UPDATE SAYIM " & _
                                "SET " & _
                                    "sym_flag=1" & _
                                " WHERE " & _
                                    " sym_database='" & SqlMetin(pstrDb) & "'" & _
                                    " AND sym_depo=" & Me.cmbDepo.SelectedValue & _
                                    " AND sym_sayimno=" & mintSayimNo & _
                                    " AND sym_create_user =" & mintKulNo
    End Function

    ''' <summary>
    ''' With an empty barcode the DELETE removes the whole active count of mintKulNo in this
    ''' database; with a barcode it removes the row that matches the full key, including raf, parti
    ''' and lot.
    ''' </summary>
    Private Function Cmd_DeleteCumlesi(ByVal intDepo As Integer, ByVal strRafKodu As String, ByVal strBarkod As String, ByVal strParti As String, ByVal intLot As Integer) As String
        Dim strCmd As String = "DELETE FROM SAYIM "
        If strBarkod = "" Then
            strCmd &= _
                "WHERE sym_depo=" & intDepo & _
                " AND sym_sayimno=" & mintSayimNo & _
                                    " AND sym_database='" & SqlMetin(pstrDb) & "'" & _
                                    " AND sym_create_user =" & mintKulNo
        Else
            strCmd &= _
                "WHERE sym_depo=" & intDepo & _
                " AND sym_sayimno=" & mintSayimNo & _
                " AND sym_barkod='" & SqlMetin(strBarkod) & "'" & _
                " AND sym_parti_kodu='" & SqlMetin(strParti) & "'" & _
                " AND sym_raf_kodu='" & SqlMetin(strRafKodu) & "'" & _
                " AND sym_database='" & SqlMetin(pstrDb) & "'" & _
                " AND sym_create_user =" & mintKulNo & _
                " AND sym_lot_no=" & intLot
        End If
        Return strCmd
    End Function

    ''' <summary>
    ''' Column aliases match the grid MappingNames and the key columns set in ListeGetir. The
    ''' barcode form narrows the result to one key; both forms return rows in sym_RECno order.
    ''' </summary>
    Private Function Cmd_SelectCumlesi(ByVal intDepo As Integer, ByVal strRafKodu As String, ByVal strBarkod As String, ByVal strParti As String, ByVal intLot As Integer) As String
        Dim strCmd As String = "SELECT " & _
                                    "sym_depo as DEPO, " & _
                                    "sym_raf_kodu as RAF, " & _
                                    "sym_sayimno as SAYIMNO, " & _
                                    "sym_barkod as BARKOD, " & _
                                    "sym_parti_kodu as PARTI, " & _
                                    "sym_lot_no as LOT, " & _
                                    "sym_miktar as MIKTAR, " & _
                                    "sym_satir_no as SATIRNO, " & _
                                    "sym_create_user as USERNO, " & _
                                    "sym_create_date as CRDATE, " & _
                                    "sym_flag as FLAG  " & _
                                "FROM SAYIM "
        If strBarkod = "" Then
            strCmd &= _
                    "WHERE sym_depo=" & intDepo & _
                    " AND sym_sayimno=" & mintSayimNo & _
                    " AND sym_create_user=" & mintKulNo & _
                " ORDER BY sym_RECno"
        Else
            strCmd &= _
                    "WHERE sym_depo=" & intDepo & _
                    " AND sym_sayimno=" & mintSayimNo & _
                    " AND sym_barkod='" & SqlMetin(strBarkod) & "'" & _
                    " AND sym_parti_kodu='" & SqlMetin(strParti) & "'" & _
                    "  AND sym_raf_kodu='" & SqlMetin(strRafKodu) & "'" & _
                    " AND sym_create_user=" & mintKulNo & _
                    " AND sym_lot_no=" & intLot & _
                " ORDER BY sym_RECno"
        End If
        Return strCmd
    End Function

    ''' <summary>
    ''' One row per user and count for the depot. SECILI is a constant 0 that Isaret toggles as the
    ''' checkbox column, and MAX(sym_flag) shows 1 once any row of the count is finished.
    ''' </summary>
    Private Function Cmd_SayimNoSelectCumlesi(ByVal intDepo As Integer) As String
        Dim strCmd As String = "SELECT 0 AS SECILI, " & _
                                        "sym_create_user as USERNO, " & _
                                        "sym_sayimno as SAYIMNO, " & _
                                        "SUM(sym_miktar) as MIKTAR, " & _
                                        "COUNT(sym_satir_no) as SATIRSAYISI, " & _
                                        "MAX(sym_flag) as FLAG " & _
                                "FROM SAYIM " & _
                               "WHERE sym_depo=" & intDepo & _
                               " GROUP BY sym_create_user,sym_sayimno ORDER BY sym_create_user,sym_sayimno"
        Return strCmd
    End Function

    Private Function Cmd_SatirNoCumlesi(ByVal intDepo As Integer) As String
        Return "SELECT  CASE WHEN MAX(sym_satir_no) is NULL THEN 1  ELSE MAX(sym_satir_no)+1 END AS SATIRNO" & _
                                " FROM SAYIM " & _
                                " WHERE sym_depo=" & intDepo & _
                                " AND sym_create_user=" & mintKulNo & _
                                " AND sym_sayimno=" & mintSayimNo
    End Function

    ''' <summary>
    ''' Unlike the line number, this is not filtered by user, so a new count gets a number above
    ''' every user's counts in this depot.
    ''' </summary>
    Private Function Cmd_MaxSayimNoCumlesi(ByVal intDepo As Integer) As String
        Return "SELECT  CASE WHEN MAX(sym_sayimno) is NULL THEN 1  ELSE MAX(sym_sayimno)+1 END AS SAYIMNO" & _
                                " FROM SAYIM " & _
                                " WHERE sym_depo=" & intDepo
    End Function
    ''' <summary>
    ''' Local STOK lookup used by LotTakibiVar; the barcode is quoted through SqlMetin.
    ''' </summary>
    Private Function Cmd_StokSecCumlesi(ByVal strBarkod As String) As String
        Cmd_StokSecCumlesi = "SELECT sto_barkod AS BARKOD,sto_stok AS STOK" & _
                                " FROM STOK " & _
                                " WHERE sto_barkod='" & SqlMetin(strBarkod) & "'"
    End Function

    ''' <summary>
    ''' Converts any value to text, with Nothing becoming an empty string, and doubles single quotes
    ''' so the value can sit inside a quoted SQL literal; AB'C becomes AB''C.
    ''' </summary>
    Private Function SqlMetin(ByVal objDeger As Object) As String
        Return Convert.ToString(objDeger).Replace("'", "''")
    End Function

    Private Sub btnCikis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub
    ''' <summary>
    ''' Closes the shared connection before closing the form; a failure while closing is ignored so
    ''' the exit still happens.
    ''' </summary>
    Private Sub Button_Cikis()
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then
            Try
                If ssceconn.State <> ConnectionState.Closed Then ssceconn.Close()
            Catch ex As Exception
            End Try
            Me.Close()
        End If
    End Sub

    Private Sub btnEkle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub

    ''' <summary>
    ''' Allows entry when a real depot is chosen and either the depot has no counts yet or one count
    ''' row is marked; otherwise it asks for a count and returns to the first tab.
    ''' </summary>
    Private Function KontrolEvrakAnaBaslik() As Boolean
        If cmbDepo.SelectedIndex <= 0 Then Return False
        If Me.dsSayimNo.Tables(0).Rows.Count = 0 Then Return True
        Dim i As Integer
        For i = 0 To dsSayimNo.Tables(0).Rows.Count - 1
            If dsSayimNo.Tables(0).Rows(i)("SECILI") = 1 Then
                Return True
            End If
        Next
        MsgBox("Lütfen sayım numarası seçiniz!", MsgBoxStyle.Exclamation, "SAYIM")
        TabControl1.SelectedIndex = 0
        Return False
    End Function

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case Me.TabControl1.SelectedIndex
            Case 0
                Me.cmbDepo.Focus()
            Case 1
                ' Opening the entry tab with no count chosen checks the selection again and
                ' enables the entry panel accordingly.
                If mintSayimNo = 0 Then
                    Dim blnOK As Boolean = KontrolEvrakAnaBaslik()
                    Me.pnlListeyeEkle.Enabled = blnOK
                End If
                Me.txtBarkod.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The placeholder index is set first and the change handler ignores index 0, so Temizle does
    ''' the actual reset; an exception while setting the index is ignored.
    ''' </summary>
    Private Sub btnTemizle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTemizle.Click
        Try
            Me.cmbDepo.SelectedIndex = 0
        Catch ex As Exception
        End Try
        Temizle()
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Highlights the whole row of the current cell.
        grdListe.Select(grdListe.CurrentCell.RowNumber)
    End Sub

    ''' <summary>
    ''' Deletes through Cmd_DeleteCumlesi, with the depot taken from the combo, and returns True
    ''' when at least one row was removed. Zero rows falls through to the function's default False;
    ''' SQL errors reach the caller's Try.
    ''' </summary>
    Private Function Sil(ByVal intDepo As Integer, ByVal strRafKodu As String, ByVal strBarkod As String, ByVal strParti As String, ByVal intLot As Integer) As Boolean
        If ssceconn.State = ConnectionState.Closed Then ssceconn.Open()
        Dim strSqlCmd As String = Cmd_DeleteCumlesi(Me.cmbDepo.SelectedValue, strRafKodu, strBarkod, strParti, intLot)
        Using ssceCmd As SqlCeCommand = ssceconn.CreateCommand()
            ssceCmd.CommandText = strSqlCmd
            Dim intRecordsAffected As Integer = ssceCmd.ExecuteNonQuery()
            If intRecordsAffected > 0 Then Return True
        End Using
    End Function

    Private Sub btnSayimSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSayimSil.Click
        Button_SayimSil()
    End Sub

    ''' <summary>
    ''' After confirmation, deletes every row of the active count through the empty-barcode form of
    ''' the DELETE, then reloads the count list, which clears mintSayimNo.
    ''' </summary>
    Private Sub Button_SayimSil()
        If MsgBox(String.Format("{0} no'lu sayım silinsin mi?", mintSayimNo), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "EVRAK SİL") = MsgBoxResult.Yes Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Try
                If Sil(Me.cmbDepo.SelectedValue, "", "", "", 0) Then
                    lblSayim.Visible = False
                    SayimNoGetir()
                Else
                    MsgBox(String.Format("{0} no'lu sayım silinemedi!", mintSayimNo), MsgBoxStyle.Exclamation, "UYARI")
                End If
            Catch ex As Exception
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Hata : " & ex.Message, MsgBoxStyle.OkOnly, "SAYIM SİL")
            End Try
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub cmbDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbDepo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the depot combo checks the selection and keeps focus there while it is
            ' incomplete.
            If Not KontrolEvrakAnaBaslik() Then
                Me.cmbDepo.Focus()
            End If
        End If
    End Sub

    Private Sub btnSakla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSakla.Click
        Button_Sakla()
    End Sub

    ''' <summary>
    ''' Finishes the active count. Each row is converted to stock units, both tables are sent
    ''' through SayimKaydet, and on success flag 1 is set locally and the count reloads read-only. A
    ''' result starting with 'Hata' cancels the finish and enables the button again.
    ''' </summary>
    Private Sub Button_Sakla()
        If dsListe.Tables(0).Rows.Count = 0 Then Exit Sub

        Dim nR As MsgBoxResult = MsgBox(String.Format("{0} no'lu sayım bitirilsin mi?", mintSayimNo), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Sayımı Bitir")
        If nR = MsgBoxResult.Yes Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Disabled before the send so a second tap cannot start another one; when
            ' SayimHazirlik returns False the button stays disabled.
            btnSakla.Enabled = False
            ' Both tables are recreated empty before SayimHazirlik fills them, so rows from an
            ' earlier attempt never carry over.
            DatasetTabloHazirlaSayim()
            DatasetTabloHazirlaSayimMikro()
            If SayimHazirlik() Then
                Dim strSonuc As String = SayimKaydet(dsSayim, dsSayimMikro)
                If Not strSonuc.StartsWith("Hata") Then
                    Try
                        ' Errors while setting the local flag are ignored; the success message is
                        ' shown either way.
                        If ssceconn.State = ConnectionState.Closed Then ssceconn.Open()
                        Dim strSqlCmd As String = Cmd_UpdateFlagCumlesi()
                        Using ssceCmd As New SqlCeCommand(strSqlCmd, ssceconn)
                            ssceCmd.ExecuteNonQuery()
                        End Using
                    Catch ex As Exception
                    End Try
                    MsgBox(String.Format("{0} no'lu sayım kaydedildi.", mintSayimNo), MsgBoxStyle.Information, "BİLGİ")
                    ' SayimNoGetir sets mintSayimNo to 0, so the finished number is kept and
                    ' restored before ListeGetir shows that count read-only.
                    Dim intBitenSayimNo As Integer = mintSayimNo
                    SayimNoGetir()
                    mintSayimNo = intBitenSayimNo
                    ListeGetir()
                Else
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    MsgBox("Hata oluştu. İşlem iptal edildi!" & vbCrLf & strSonuc, MsgBoxStyle.Critical, "HATA")
                    btnSakla.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the current rows through SayimYazdirKaydet and then prints. The finish button's
    ''' enabled state is saved and restored around the call, except that a 'Hata' result enables it.
    ''' </summary>
    Private Sub Button_YazdirSakla()
        If dsListe.Tables(0).Rows.Count = 0 Then Exit Sub
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim blnSakla As Boolean = btnSakla.Enabled
        btnSakla.Enabled = False
        Dim strSonuc As String = SayimYazdirKaydet(dsListe)
        If Not strSonuc.StartsWith("Hata") Then
            Try
                ' Print errors are ignored here; Button_Yazdir2 reports SOAP failures itself.
                Button_Yazdir2()
            Catch ex As Exception
            End Try
            btnSakla.Enabled = blnSakla
        Else
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata oluştu. İşlem iptal edildi!" & vbCrLf & strSonuc, MsgBoxStyle.Critical, "HATA")
            btnSakla.Enabled = True
        End If
    End Sub

    Private Sub DatasetTabloHazirlaSayimMikro()
        Try
            dsSayimMikro = New DataSet
            dsSayimMikro.Tables.Add("SAYIM")
            With dsSayimMikro.Tables("SAYIM")
                .Columns.Add("@DEPONO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@SATIRNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@RAFKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTIKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOTNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@SAYIMTARIHI", System.Type.GetType("System.DateTime"))
            End With
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:DatasetTabloHazirlaSayimMikro" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Column layout of the report table that Button_Yazdir fills and sorts by STOK KODU.
    ''' </summary>
    Private Sub DatasetTabloHazirlaRapor()
        Try
            dsRapor = New DataSet
            dsRapor.Tables.Add("RAPOR")
            With dsRapor.Tables("RAPOR")
                .Columns.Add("DEPO NO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("DEPO ADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("RAF", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("GRUP", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("PARTI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SAYIM MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("SATIR", System.Type.GetType("System.Int32")).DefaultValue = 0

            End With
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:DatasetTabloHazirlaSayim" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    Private Sub DatasetTabloHazirlaSayim()
        Try
            dsSayim = New DataSet
            dsSayim.Tables.Add("SAYIM")
            With dsSayim.Tables("SAYIM")
                .Columns.Add("@DEPO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@RAFKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@SATIRNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@BARKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTIKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOTNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@SAYIMBIRIM", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@SAYIMMIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@MIKTAR1", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@CRDATE", System.Type.GetType("System.DateTime"))
                .Columns.Add("@SAYIMNO", System.Type.GetType("System.Int32")).DefaultValue = 0

            End With
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:DatasetTabloHazirlaSayim" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Fills dsSayim and dsSayimMikro from dsListe in one pass per list row. Each row is resolved
    ''' with BarkoddanStokGetir, whose results come back in the module fields; the first row that
    ''' cannot be resolved stops the pass with False and leaves the tables partly filled. Both
    ''' tables must exist beforehand.
    ''' </summary>
    Private Function SayimHazirlik() As Boolean
        ' Step counter, increased at the start of each row and after each assigned column, and
        ' shown on failure as the number of steps completed before the exception.
        Dim intI As Integer = 0
        Try
            ' One server time is taken for the whole pass, and only its date part goes into
            ' @SAYIMTARIHI.
            Dim dtSimdi As Date = mod_Genel.ServerTarihi
            Dim i As Integer
            For i = 0 To dsListe.Tables(0).Rows.Count - 1
                intI += 1
                Dim dr As DataRow
                Dim drMikro As DataRow
                dr = dsListe.Tables(0).Rows(i)
                ' Converts the row's counted quantity into mdblMiktar and fills mstrStokKodu and
                ' mintBirimPntr for the columns below.
                If Not BarkoddanStokGetir(dr("BARKOD"), dr("MIKTAR")) Then
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    Return False
                Else
                    drMikro = dsSayim.Tables(0).NewRow
                    drMikro("@DEPO") = Me.cmbDepo.SelectedValue
                    intI += 1
                    drMikro("@RAFKODU") = dr("RAF").ToString.TrimEnd
                    intI += 1
                    drMikro("@SATIRNO") = -1
                    intI += 1
                    drMikro("@BARKOD") = dr("BARKOD").ToString.TrimEnd
                    intI += 1
                    drMikro("@STOKKODU") = mstrStokKodu.ToString.TrimEnd
                    intI += 1
                    drMikro("@PARTIKODU") = dr("PARTI").ToString.TrimEnd
                    intI += 1
                    drMikro("@LOTNO") = dr("LOT")
                    intI += 1
                    drMikro("@SAYIMBIRIM") = mintBirimPntr
                    intI += 1
                    drMikro("@SAYIMMIKTAR") = dr("MIKTAR")
                    intI += 1
                    drMikro("@MIKTAR1") = mdblMiktar
                    intI += 1
                    drMikro("@USERNO") = dr("USERNO")
                    intI += 1
                    drMikro("@CRDATE") = dr("CRDATE")
                    intI += 1
                    drMikro("@SAYIMNO") = dr("SAYIMNO")
                    intI += 1
                    dsSayim.Tables(0).Rows.Add(drMikro)
                    ' An unresolved barcode leaves mstrStokKodu equal to the barcode, so such rows
                    ' go only into dsSayim. A resolved stock code that differs from the barcode
                    ' also gets a dsSayimMikro row, with the converted quantity and document
                    ' number 0.
                    If mstrStokKodu <> dr("BARKOD") Then
                        drMikro = dsSayimMikro.Tables(0).NewRow
                        drMikro("@DEPONO") = Me.cmbDepo.SelectedValue
                        intI += 1
                        drMikro("@RAFKODU") = dr("RAF").ToString.TrimEnd
                        intI += 1
                        drMikro("@EVRAKNO") = 0
                        intI += 1
                        drMikro("@SATIRNO") = -1
                        intI += 1
                        drMikro("@STOKKODU") = mstrStokKodu.ToString.TrimEnd
                        intI += 1
                        drMikro("@PARTIKODU") = dr("PARTI").ToString.TrimEnd
                        intI += 1
                        drMikro("@LOTNO") = dr("LOT")
                        intI += 1
                        drMikro("@MIKTAR") = mdblMiktar
                        intI += 1
                        drMikro("@USERNO") = dr("USERNO")
                        intI += 1
                        drMikro("@SAYIMTARIHI") = dtSimdi.Date
                        intI += 1
                        dsSayimMikro.Tables(0).Rows.Add(drMikro)
                    End If
                End If
                dr = Nothing
                drMikro = Nothing
            Next
            Return True
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox(intI)
            MsgBox("Hata! Blok:SayimHazirlik" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Resolves a barcode to stock code, name, unit, unit pointer and group, then converts dblMik
    ''' with MiktarHesapla; results are returned through the module fields. The fields are cleared
    ''' first so an early return does not leave values from the previous barcode.
    ''' </summary>
    Private Function BarkoddanStokGetir(ByVal strBar As String, ByVal dblMik As Double) As Boolean
        mstrStokKodu = ""
        mstrStokAdi = ""
        mstrBirim = ""
        mstrGrup = ""
        mintBirimPntr = 0
        mdblMiktar = 0
        ' A Nothing result counts as a failed read; an empty table is not an error.
        Dim ds As DataSet = mod_Genel.WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", strBar)
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    mstrStokKodu = .Item("STOK KODU")
                    mstrStokAdi = .Item("STOK ADI")
                    mstrBirim = .Item("BIRIM")
                    mintBirimPntr = .Item("BIRIM PNTR")
                    mstrGrup = .Item("GRUP")
                    ' A unit pointer of 0 is treated as 1 before conversion.
                    If mintBirimPntr = 0 Then mintBirimPntr = 1
                End With
                mdblMiktar = mod_Genel.MiktarHesapla(mstrStokKodu, mintBirimPntr, dblMik)
                ' A zero result is treated as a failed conversion and stops the caller's loop.
                If mdblMiktar = 0 Then
                    MsgBox(strBar & "barkodlu stok için miktar hesaplanamadı!", MsgBoxStyle.Exclamation, "UYARI")
                    Return False
                End If
            Else
                ' No matching row: the barcode itself becomes the stock code and the quantity
                ' passes through unchanged.
                mstrStokKodu = strBar
                mdblMiktar = dblMik
            End If
            Return True
        Else
            MsgBox(strBar & "barkodlu stok okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Return False
        End If
    End Function

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_YazdirSakla()
    End Sub

    Private Sub Button_Yazdir2()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            Call KullaniciParametreAl()
            Dim prm1 As String = ""
            Dim objParam(5)
            Dim strReportName As String
            strReportName = "rpt_Sayim.rpt"
            prm1 = "KULLANICI"
            objParam(0) = pstrUserName
            prm1 &= ("|FIRMAADI")
            objParam(1) = pstrFirma
            prm1 &= ("|@DEPO")
            objParam(2) = Me.cmbDepo.SelectedValue
            prm1 &= ("|@USERNO")
            objParam(3) = dsListe.Tables(0).Rows(0)("USERNO")
            prm1 &= ("|@SAYIMNO")
            objParam(4) = mintSayimNo
            prm1 &= ("|@IP")
            objParam(5) = pstrIP

            If Not RaporCrystal_2(strReportName, prm1, pstrParamCurrentPrinter, 1, objParam) Then Exit Sub
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As SoapException
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub Button_Yazdir()
        If dsListe.Tables(0).Rows.Count = 0 Then
            MsgBox("Yazdırılacak liste yok!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            Call KullaniciParametreAl()
            Dim prm1 As String = ""
            Dim objParam(4)
            Dim strReportName As String
            strReportName = "rpt_Sayim.rpt"
            prm1 = "KULLANICI"
            objParam(0) = pstrUserName
            prm1 &= ("|FIRMAADI")
            objParam(1) = pstrFirma
            prm1 &= ("|@DEPO")
            objParam(2) = Me.cmbDepo.SelectedValue
            prm1 &= ("|@USERNO")
            objParam(3) = dsListe.Tables(0).Rows(0)("USERNO")
            prm1 &= ("|@SAYIMNO")
            objParam(4) = mintSayimNo

            DatasetTabloHazirlaRapor()
            Dim i As Integer
            For i = 0 To dsListe.Tables(0).Rows.Count - 1
                Dim dr As DataRow
                Dim drMikro As DataRow
                dr = dsListe.Tables(0).Rows(i)
                If Not BarkoddanStokGetir(dr("BARKOD"), dr("MIKTAR")) Then
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    Exit Sub
                Else
                    drMikro = dsRapor.Tables(0).NewRow
                    drMikro("DEPO NO") = Me.cmbDepo.SelectedValue
                    drMikro("DEPO ADI") = Me.cmbDepo.Text
                    drMikro("RAF") = dr("RAF")
                    drMikro("GRUP") = mstrGrup
                    drMikro("STOK KODU") = mstrStokKodu
                    drMikro("STOK ADI") = mstrStokAdi
                    drMikro("PARTI") = dr("PARTI")
                    drMikro("SAYIM MIKTAR") = dr("MIKTAR")
                    drMikro("BIRIM") = mstrBirim
                    drMikro("SATIR") = 1
                    dsRapor.Tables(0).Rows.Add(drMikro)

                End If
                dr = Nothing
                drMikro = Nothing
            Next
            Dim dv As DataView = dsRapor.Tables(0).DefaultView
            ' ToTable copies the rows in the view's sort order, so the report receives them sorted
            ' by stock code.
            dv.Sort = "STOK KODU"
            If Not RaporCrystal_1(dv.ToTable, strReportName, prm1, pstrParamCurrentPrinter, 1, objParam) Then Exit Sub
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As SoapException
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the scanned key in dsListe and prepares quantity entry. A match sets mdr to that
    ''' row, shows its quantity and enables subtract and delete; no match makes mdr a detached new
    ''' row and disables both.
    ''' </summary>
    Private Sub ListedeVarYok()
        pnlIslemler.Enabled = True
        ' The key array must keep the primary-key order set in ListeGetir: user, depot, raf,
        ' barcode, parti, lot, count.
        Dim objParamKey(6)
        objParamKey(0) = mintKulNo
        objParamKey(1) = Me.cmbDepo.SelectedValue
        objParamKey(2) = Me.txtRaf.Text.Trim
        objParamKey(3) = Me.txtBarkod.Text.Trim
        objParamKey(4) = Me.txtParti.Text.Trim
        objParamKey(5) = mintLotNo
        objParamKey(6) = mintSayimNo

        mblnListedeVar = dsListe.Tables(0).Rows.Contains(objParamKey)
        If mblnListedeVar Then
            Me.mdr = dsListe.Tables(0).Rows.Find(objParamKey)
            Me.lblOncekiMiktar.Text = String.Format("Miktar={0}", FormatNumber(mdr("MIKTAR"), 4))
            ' The table index equals the grid row index because the default view is unsorted and
            ' unfiltered.
            Dim i As Integer = dsListe.Tables(0).Rows.IndexOf(mdr)
            Me.grdListe.UnSelect(Me.grdListe.CurrentRowIndex)
            grdListe.Select(i)
            Me.grdListe.CurrentRowIndex = i
            Me.btnEkle.Enabled = True
            Me.btnSil.Enabled = True
            Me.btnCikar.Enabled = True
        Else
            mdr = dsListe.Tables(0).NewRow
            Me.lblOncekiMiktar.Text = String.Format("Miktar={0}", FormatNumber(0, 4))
            Me.btnEkle.Enabled = True
            Me.btnSil.Enabled = False
            Me.btnCikar.Enabled = False
        End If
        ' The quantity returns to 1, which automatic mode then adds unchanged.
        Me.txtMiktar.Text = "1"
        Me.pnlMiktar.Enabled = True
        txtMiktar.Focus()
    End Sub

    Private Sub btnCikar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Button_Cikar()
    End Sub

    Private Sub btnSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Button_Sil()
    End Sub
    ''' <summary>
    ''' Subtracts the typed quantity from an existing row. The result must stay above zero: 5 minus
    ''' 2 leaves 3, but 5 minus 5 is refused, so removing a row entirely goes through Button_Sil.
    ''' Key values come from mdr rather than the text boxes, and nothing is written when the scan
    ''' matched no row.
    ''' </summary>
    Private Sub Button_Cikar()
        If MiktarKontrol() = 0 Then Exit Sub
        Dim dblMiktar As Double = Convert.ToDouble(Me.txtMiktar.Text.Trim)

        If mblnLotTakip = True And Me.txtParti.Text.Trim = "" Then
            MsgBox("Lot giriniz.", MsgBoxStyle.Exclamation, "UYARI")
            Me.txtParti.Focus()
            Exit Sub
        End If

        Try
            If mdr("MIKTAR") <= dblMiktar Then
                MsgBox("Çıkartılacak miktar mevcut miktardan küçük olmalıdır.", MsgBoxStyle.Information, "UYARI")
                Me.txtMiktar.Focus()
                Exit Sub
            End If
            Dim strSqlCmd As String = ""
            If mblnListedeVar Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim objParam(11)
                objParam(0) = mintKulNo
                objParam(1) = mstrTarih
                objParam(2) = pstrDb
                objParam(3) = Me.cmbDepo.SelectedValue
                objParam(4) = mdr("SATIRNO")
                objParam(5) = mdr("BARKOD")
                objParam(6) = mdr("PARTI")
                objParam(7) = mintLotNo
                If mblnTurk Then
                    ' Difference in the same form as Button_Ekle's sum: 5 minus '2,5' gives '2,5'
                    ' under tr-TR, which becomes '2.5' for the SQL literal.
                    objParam(8) = Replace(CDbl(mdr("MIKTAR")) - CDbl(Me.txtMiktar.Text), ",", ".")
                Else
                    objParam(8) = CDbl(mdr("MIKTAR")) - CDbl(Me.txtMiktar.Text)
                End If
                objParam(9) = 0
                objParam(10) = mintSayimNo
                objParam(11) = mdr("RAF")
                strSqlCmd = Cmd_UpdateCumlesi(objParam)
                Try
                    If ssceconn.State = ConnectionState.Closed Then ssceconn.Open()
                    Using ssceCmd As New SqlCeCommand(strSqlCmd, ssceconn)
                        ssceCmd.ExecuteNonQuery()
                    End Using
                    ListeGetir()
                    ' If the reload finds the count empty, the count list is refreshed and a fresh
                    ' count number taken; otherwise the line count in the count grid is updated.
                    If dsListe.Tables(0).Rows.Count = 0 Then
                        SayimNoGetir()
                        mintSayimNo = MaxSayimNoGetir()
                    Else
                        Dim objParamKey(1)
                        objParamKey(0) = mintKulNo
                        objParamKey(1) = mintSayimNo
                        Dim dr As DataRow = dsSayimNo.Tables(0).Rows.Find(objParamKey)
                        If Not dr Is Nothing Then
                            dr("SATIRSAYISI") = dsListe.Tables(0).Rows.Count
                        End If
                    End If
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                Catch exCe As SqlCeException
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    MsgBox("Hata1: " & exCe.Message, MsgBoxStyle.OkOnly)
                End Try
            End If
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata2: " & ex.Message, MsgBoxStyle.OkOnly)
        End Try
        BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Deletes the matched row after confirmation. For an unmatched scan, mdr is a detached new row
    ''' whose BARKOD is DBNull, which ToString turns into an empty string, so the first check stops
    ''' there.
    ''' </summary>
    Private Sub Button_Sil()
        If mdr("BARKOD").ToString.Trim = "" Then
            MsgBox("Barkod boş.", MsgBoxStyle.Exclamation, "UYARI")
            BarkodTemizle()
            Exit Sub
        End If
        If mblnLotTakip = True And Me.txtParti.Text.Trim = "" Then
            MsgBox("Lot giriniz.", MsgBoxStyle.Exclamation, "UYARI")
            Me.txtParti.Focus()
            Exit Sub
        End If

        If MsgBox(mdr("RAF") & " " & mdr("BARKOD") & " " & mdr("PARTI") & " silinsin mi?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Barkod Sil") = MsgBoxResult.Yes Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Try
                ' Raf, barcode, parti and lot come from the matched row, so the DELETE hits
                ' exactly the row shown in the list.
                If Sil(Me.cmbDepo.SelectedValue, mdr("RAF"), mdr("BARKOD"), mdr("PARTI"), mdr("LOT")) Then
                    ListeGetir()
                    ' Deleting the last line removes the count itself, so after the count list is
                    ' refreshed a new number is taken from MaxSayimNoGetir.
                    If dsListe.Tables(0).Rows.Count = 0 Then
                        SayimNoGetir()
                        mintSayimNo = MaxSayimNoGetir()
                    Else
                        Dim objParamKey(1)
                        objParamKey(0) = mintKulNo
                        objParamKey(1) = mintSayimNo
                        Dim dr As DataRow = dsSayimNo.Tables(0).Rows.Find(objParamKey)
                        If Not dr Is Nothing Then
                            dr("SATIRSAYISI") = dsListe.Tables(0).Rows.Count
                        End If
                    End If
                Else
                    MsgBox(mdr("BARKOD") & " silinemedi!", MsgBoxStyle.Exclamation, "UYARI")
                End If
                BarkodTemizle()
                ' Clears the grid highlight left by ListedeVarYok; an empty list has no row to
                ' unselect.
                If dsListe.Tables(0).Rows.Count > 0 Then grdListe.UnSelect(Me.grdListe.CurrentRowIndex)
            Catch ex As Exception
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Hata : " & ex.Message, MsgBoxStyle.OkOnly)
            End Try
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
        txtBarkod.Focus()
    End Sub
    ''' <summary>
    ''' Returns -1 for a usable quantity and 0 for unparseable text or zero, showing a warning and
    ''' refocusing in both failure cases; the callers here test for 0. Any nonzero number, including
    ''' a negative one, passes.
    ''' </summary>
    Private Function MiktarKontrol() As Double
        Dim dblMiktar As Double = 0
        Try
            dblMiktar = Convert.ToDouble(Me.txtMiktar.Text)

        Catch ex As Exception
            MsgBox("Hatalı miktar girişi.", MsgBoxStyle.Exclamation, "UYARI")
            Me.txtMiktar.Focus()
            Return 0
        End Try
        If dblMiktar = 0 Then
            MsgBox("Miktar sıfır olamaz.", MsgBoxStyle.Exclamation, "UYARI")
            Me.txtMiktar.Focus()
            Return 0
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Builds the count grid columns: a checkbox bound to SECILI, then owner, number, line count,
    ''' total and flag. The widths add up to 77 percent of the grid, and the style applies to the
    ''' table SayimNoGetir names SAYIM.
    ''' </summary>
    Private Sub GridKolonHazirlaSayimNo()
        Try
            Dim clr As Color = pclrAlternate
            grdTableStyleSayim.GridColumnStyles.Clear()

            Dim colIsaret As New DataGridCustomColumns.DataGridCustomCheckBoxColumn
            With colIsaret
                .Owner = grdSayim
                .HeaderText = ""
                .MappingName = "SECILI"
                .Width = grdSayim.Width * 7 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleSayim.GridColumnStyles.Add(colIsaret)

            Dim colUser As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colUser
                .Owner = grdSayim
                .HeaderText = "Kul."
                .MappingName = "USERNO"
                .Width = grdSayim.Width * 15 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleSayim.GridColumnStyles.Add(colUser)

            Dim colSayimNo As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colSayimNo
                .Owner = grdSayim
                .HeaderText = "No"
                .MappingName = "SAYIMNO"
                .Width = grdSayim.Width * 10 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleSayim.GridColumnStyles.Add(colSayimNo)

            Dim colSatirSayisi As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colSatirSayisi
                .Owner = grdSayim
                .HeaderText = "Satır"
                .MappingName = "SATIRSAYISI"
                .Width = grdSayim.Width * 15 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleSayim.GridColumnStyles.Add(colSatirSayisi)


            Dim colMiktar As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colMiktar
                .Owner = grdSayim
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Format = "#,##0.00"
                .Width = grdSayim.Width * 20 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleSayim.GridColumnStyles.Add(colMiktar)

            Dim colFlag As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colFlag
                .Owner = grdSayim
                .HeaderText = ""
                .MappingName = "FLAG"
                .Width = grdSayim.Width * 10 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleSayim.GridColumnStyles.Add(colFlag)
            grdTableStyleSayim.MappingName = "SAYIM"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub grdSayim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSayim.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the count grid toggles the current row, the same as a tap.
            Isaret(grdSayim.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Single-selection toggle over the count grid. All other rows are unmarked; tapping the marked
    ''' row clears it and sets number and owner to 0, otherwise the row becomes the active count
    ''' with its number and owner. ListeGetir then loads the matching rows, or an empty list when
    ''' cleared.
    ''' </summary>
    Private Sub Isaret(ByVal intRow As Integer)
        Dim i As Integer
        For i = 0 To dsSayimNo.Tables(0).Rows.Count - 1
            If intRow <> i Then
                dsSayimNo.Tables(0).Rows(i)("SECILI") = 0
            End If
        Next

        If dsSayimNo.Tables(0).Rows(intRow)("SECILI") = 1 Then
            dsSayimNo.Tables(0).Rows(intRow)("SECILI") = 0
            grdSayim.UnSelect(intRow)
            mintSayimNo = 0
            mintKulNo = 0
            lblSayim.Visible = False
        Else
            dsSayimNo.Tables(0).Rows(intRow)("SECILI") = 1
            grdSayim.Select(intRow)
            mintSayimNo = dsSayimNo.Tables(0).Rows(intRow)("SAYIMNO")
            mintKulNo = dsSayimNo.Tables(0).Rows(intRow)("USERNO")
            lblSayim.Visible = True
            lblSayim.Text = String.Format("SAYIM NO : {0}", mintSayimNo)
        End If
        ListeGetir()
    End Sub

    Private Sub cmbDepo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDepo.SelectedIndexChanged
        ' Picking a real depot resets the form and loads its counts; the placeholder at index 0 is
        ' ignored.
        If Me.cmbDepo.SelectedIndex <= 0 Then Exit Sub
        Temizle()
        SayimNoGetir()
    End Sub

    Private Sub grdSayim_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdSayim.MouseUp
        Dim ht As System.Windows.Forms.DataGrid.HitTestInfo
        ht = grdSayim.HitTest(e.X, e.Y)
        ' Only taps on a cell toggle the selection; headers and empty grid area are ignored.
        If ht.Type = DataGrid.HitTestType.Cell Then
            Isaret(ht.Row)
        End If
    End Sub

    Private Sub btnYeni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub

    ''' <summary>
    ''' Starts a new count owned by the current user, with the next depot-wide number, loads its
    ''' empty list and switches to the entry tab. The number is set after SayimNoGetir because that
    ''' call clears it.
    ''' </summary>
    Private Sub Button_Yeni()
        Temizle()
        SayimNoGetir()
        mintSayimNo = MaxSayimNoGetir()
        lblSayim.Visible = True
        lblSayim.Text = String.Format("SAYIM NO : {0}", mintSayimNo)
        mintKulNo = pintUserNo
        ListeGetir()
        TabControl1.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Switching to automatic mode hides quantity and actions; if a 13-character barcode is already
    ''' in the box, it is looked up and added at once with quantity 1.
    ''' </summary>
    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        mblnMiktarOtomatik = chkMiktar.Checked
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        pnlIslemler.Visible = Not mblnMiktarOtomatik
        txtBarkod.Focus()
        If mblnMiktarOtomatik And txtBarkod.Text.Trim.Length = 13 Then
            If txtBarkod.Text.Trim = "" Then
                BarkodTemizle()
                Exit Sub
            End If
            ListedeVarYok()
            Button_Ekle()
        End If
    End Sub

    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        ' Enter on the checkbox toggles it, so the mode can be switched from the keypad.
        If e.KeyCode = Keys.Enter Then
            chkMiktar.Checked = Not chkMiktar.Checked
        End If
    End Sub

    Private Sub btnRafSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRafSil.Click
        ' Clears the raf code; later rows are then keyed on an empty raf.
        Me.txtRaf.Text = ""
    End Sub


    Private Sub txtRaf_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRaf.GotFocus
        inputPanel1.Enabled = True
    End Sub

    Private Sub txtParti_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.GotFocus
        inputPanel1.Enabled = True
    End Sub

    Private Sub txtParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtParti.KeyDown
        If e.KeyCode = Keys.Enter Then
            PartiValidate()
        End If
    End Sub

    Private Sub txtBarkod_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub txtParti_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub txtRaf_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRaf.LostFocus
        inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Splits scanner input: the first 13 characters are the barcode and anything after them is
    ''' taken as parti, so 13 digits followed by 'A7' gives those 13 digits as barcode and 'A7' as
    ''' parti. Shorter input is discarded.
    ''' </summary>
    Private Sub BarkodValidate()
        Dim strBarkod As String = ""
        Dim strParti As String = ""
        mstrBarkodStok = ""
        If txtBarkod.Text.Trim = "" Then
            BarkodTemizle()
            Exit Sub
        End If
        If Me.txtBarkod.Text.Trim.Length >= 13 Then
            strBarkod = Me.txtBarkod.Text.Trim.Substring(0, 13)
        Else
            BarkodTemizle()
            Exit Sub
        End If

        If Me.txtBarkod.Text.Trim.Length > 13 Then
            strParti = Me.txtBarkod.Text.Trim.Substring(13)
        End If
        ' The box keeps only the 13-character barcode, so later key lookups and SQL use it without
        ' the parti suffix.
        Me.txtBarkod.Text = strBarkod

        ' Barcodes found in local STOK need a parti: if the scan carried one, lookup proceeds;
        ' otherwise focus moves to the parti box and PartiValidate continues on Enter. Other
        ' barcodes go straight to lookup with the parti panel disabled.
        mblnLotTakip = LotTakibiVar(strBarkod)
        If mblnLotTakip Then
            Me.txtParti.Text = strParti
            pnlPartiLot.Enabled = True
            If Me.txtParti.Text.Trim <> "" Then
                ListedeVarYok()
                If mblnMiktarOtomatik Then
                    Button_Ekle()
                End If
            Else
                Me.txtParti.Focus()
            End If
        Else
            pnlPartiLot.Enabled = False
            ListedeVarYok()
            If mblnMiktarOtomatik Then
                Button_Ekle()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Continues after a parti has been typed or picked: the quantity resets to 1, the key is
    ''' looked up in the list, and automatic mode adds immediately. An empty barcode resets the scan
    ''' instead.
    ''' </summary>
    Private Sub PartiValidate()
        Me.txtMiktar.Text = "1"
        Me.pnlMiktar.Enabled = True
        Me.txtMiktar.Focus()
        If txtBarkod.Text.Trim = "" Then
            BarkodTemizle()
            Exit Sub
        End If
        ListedeVarYok()
        If mblnMiktarOtomatik Then
            Button_Ekle()
        End If
    End Sub

    Private Sub btnParti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParti.Click
        Button_Parti()
    End Sub

    ''' <summary>
    ''' Opens the parti list for the stock code LotTakibiVar stored, sharing this form's connection;
    ''' OK copies the chosen parti back and continues as if it had been typed. Using disposes the
    ''' dialog afterwards.
    ''' </summary>
    Private Sub Button_Parti()
        Cursor.Current = Cursors.WaitCursor

        Me.txtParti.Focus() '*** Enter basınca burayı dolduruyor ***

        Using frmPartiListe As New frm_PartiListe
            frmPartiListe.pstrStok = mstrBarkodStok
            frmPartiListe.pssceconn = ssceconn
            frmPartiListe.pblnSayimIcin = True
            frmPartiListe.Owner = Me
            If frmPartiListe.ShowDialog() = DialogResult.OK Then
                Me.txtParti.Text = frmPartiListe.pstrParti
                PartiValidate()
            End If
        End Using

        Cursor.Current = Cursors.Default
    End Sub
End Class
End Namespace
