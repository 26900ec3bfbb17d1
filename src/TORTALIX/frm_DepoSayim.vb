' Runs a warehouse stock count on a handheld form. Scanned barcodes and quantities are kept in a
' local SQL Server CE table, keyed by warehouse, user and count number, and a finished count is
' resolved to stock codes through a web service and saved onward. Load creates the local database
' if needed, fills the warehouse list and reads the server time. Picking a warehouse lists its
' counts through SayimNoGetir, and Isaret picks one by setting intSayimNo and intKulNo, which
' every SQL builder reads. Each scan goes through ListedeVarYok, which sets dr and blnListedeVar
' for Button_Ekle, Button_Cikar and Button_Sil; BarkodTemizle then resets the scan. Button_Sakla
' sends the count and sets its flag to 1, after which ListeGetir shows it read-only.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.Web.Services.Protocols
Imports System.Data
Imports System.Data.SqlServerCe
Imports DataGridCustomColumns
Imports System.Drawing

Namespace TORTALIX
Public Class frm_DepoSayim
    ''' <summary>
    ''' Lines of the selected count as loaded by ListeGetir into table "LISTE", with a six-column
    ''' primary key that ListedeVarYok searches; Button_Sakla and Button_Yazdir walk its rows.
    ''' </summary>
    Dim dsListe As DataSet
    ''' <summary>
    ''' Parameter tables filled by SayimHazirlik and passed together to SayimEKLKaydet; both are
    ''' rebuilt empty before every finish attempt.
    ''' </summary>
    Dim dsSayim As DataSet
    Dim dsSayimMikro As DataSet
    ''' <summary>
    ''' One row per user and count number in the selected warehouse, keyed on USERNO+SAYIMNO so
    ''' Rows.Find can update a single count; its SECILI column records which count is picked.
    ''' </summary>
    Dim dsSayimNo As DataSet
    Dim dsRapor As DataSet

    ''' <summary>
    ''' Outputs of BarkoddanStokGetir, reset at the start of each call, so callers must read them
    ''' before the next lookup.
    ''' </summary>
    Dim strStokKodu As String = ""
    Dim strStokAdi As String = ""
    Dim strBirim As String = ""
    ''' <summary>
    ''' Key of the line being changed or deleted; Sil builds its DELETE from these, so a blank
    ''' strBarkod widens the delete to the whole count.
    ''' </summary>
    Dim strBarkod As String = ""
    Dim strPartiKodu As String = ""
    Dim intLotNo As Integer = 0
    Dim intBirimPntr As Integer = 0
    Dim dblMiktar As Double = 0

    Dim ssceconn As SqlCeConnection
    ''' <summary>
    ''' Set by ListedeVarYok: when True, dr is the stored line for the scanned barcode; when False,
    ''' dr is a detached NewRow, and Button_Ekle then inserts instead of updating.
    ''' </summary>
    Dim blnListedeVar As Boolean = False
    Dim dr As DataRow

    ''' <summary>
    ''' The count in focus and its owner; 0 means no count is picked. Every query, update and delete
    ''' embeds these two values, so they must be set before calling ListeGetir, SatirNoGetir or Sil.
    ''' </summary>
    Dim intSayimNo As Integer = 0
    Dim intKulNo As Integer = 0
    Dim dTarih As Date
    ''' <summary>
    ''' Server time as month.day.year hour:minute:second without padding, e.g. 5 March, 14:07:09
    ''' gives "3.5.2021 14:7:9"; it is taken once at load, so every line inserted in this session
    ''' gets the same create date.
    ''' </summary>
    Dim strTarih As String

    ''' <summary>
    ''' When True the quantity panel is hidden and each complete scan is added at once with quantity
    ''' 1.
    ''' </summary>
    Dim mblnMiktarOtomatik As Boolean = False
    Dim strSayimFile As String = mod_Genel.GetBackUpDirectory() & "\ERTE2017.sdf"
    Dim strConnString As String = String.Format("Data Source= {0}", strSayimFile)
    ''' <summary>
    ''' Under tr-TR the decimal separator is a comma, so quantities are turned into text with the
    ''' comma replaced by a dot before they go into SQL; other cultures pass the Double itself.
    ''' </summary>
    Dim blnTurk As Boolean = (Globalization.CultureInfo.CurrentCulture.Name = "tr-TR")

    ''' <summary>
    ''' F3 goes through the same confirmation as the exit button.
    ''' </summary>
    Private Sub frm_DepoSayim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the connection and table come first, grid styles are set before any data is
    ''' bound, and the form closes if the warehouse list or server time can't be read.
    ''' </summary>
    Private Sub frm_DepoSayim_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle Then Exit Sub

        ssceconn = New SqlCeConnection(strConnString)
        Cmd_MobilVeritabaniOlustur()

        GridKolonHazirlaListe()
        GridKolonHazirlaSayimNo()

        If ComboDepoDoldur() = False Then Me.Close() : Exit Sub

        Dim dt As Date = ServerTarihi()
        ' Comparing a Date with Nothing tests for the default date value, which is taken as a
        ' failed server time read.
        If dt = Nothing Then
            Me.Close()
            Exit Sub
        Else
            dt = dt
        End If
        strTarih = dt.Month & "." & dt.Day & "." & dt.Year & " " & dt.Hour & ":" & dt.Minute & ":" & dt.Second

        ' Index 0 is the "SEÇİNİZ" placeholder row; cmbDepo_SelectedIndexChanged ignores it, so no
        ' counts are loaded yet.
        cmbDepo.SelectedIndex = 0
        Temizle()
    End Sub
    ''' <summary>
    ''' Creates the database file and the SAYIM table only when the file does not exist; an existing
    ''' file is opened as it is, so changes to this schema affect only newly created files.
    ''' sym_RECno gives insertion order for the ORDER BY clauses, and sym_flag is 0 while a count is
    ''' open and 1 once it is finished.
    ''' </summary>
    Private Sub Cmd_MobilVeritabaniOlustur()
        If Not IO.File.Exists(strSayimFile) Then
            Try
                Dim en As New SqlCeEngine(strConnString)
                en.CreateDatabase()
                ' Replaces the connection made in Load; it is opened here and left open, and later
                ' methods reopen it only when they find it closed.
                ssceconn = New SqlCeConnection(strConnString)
                Try
                    Dim cmd As SqlCeCommand = _
                    ssceconn.CreateCommand()
                    cmd.CommandText = _
                     "CREATE TABLE SAYIM (" & _
                     "sym_RECno int IDENTITY (1, 1) NOT NULL PRIMARY KEY, " & _
                     "sym_create_user smallint NOT NULL," & _
                     "sym_create_date datetime NOT NULL," & _
                     "sym_database nvarchar (25) NOT NULL," & _
                     "sym_depo tinyint NOT NULL," & _
                     "sym_sayimno smallint NOT NULL," & _
                     "sym_satir_no int NOT NULL," & _
                     "sym_barkod nvarchar (25) NOT NULL," & _
                     "sym_parti_kodu nvarchar (25)NOT NULL," & _
                     "sym_lot_no int NOT NULL," & _
                     "sym_miktar float NOT NULL," & _
                     "sym_flag tinyint NOT NULL" & _
                     ")"

                    ssceconn.Open()
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    ' A failure while creating the table only hides the status window and shows no
                    ' message, while a failure creating the database file is reported.
                    frmStatusMessage.Hide()
                End Try
            Catch ex2 As Exception
                frmStatusMessage.Hide()
                MsgBox("Hata! Blok:MobilVeritabaniOlustur" & vbCrLf & _
                    "Mesaj:" & ex2.Message, MsgBoxStyle.Critical, "HATA")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' The first row inserted has DEPO NO 0 and the placeholder text, so no real warehouse sits at
    ''' index 0; returns False when the web service gave no DataSet, which makes Load close the
    ''' form.
    ''' </summary>
    Private Function ComboDepoDoldur() As Boolean
        Dim dsResult As DataSet
        Dim dr As DataRow
        dsResult = WebServisIslem(0, "sp_EB_DepoSecIsimden", "@DEPO", "")
        If dsResult Is Nothing = False Then
            dr = dsResult.Tables(0).NewRow
            dr("KAYIT NO") = 0
            dr("DEPO NO") = 0
            dr("DEPO ADI") = "SEÇİNİZ"
            dsResult.Tables(0).Rows.InsertAt(dr, 0)
            cmbDepo.DataSource = dsResult.Tables(0)
            cmbDepo.DisplayMember = "DEPO ADI"
            cmbDepo.ValueMember = "DEPO NO"

            cmbDepo.SelectedIndex = 0

            Return True
        Else
            cmbDepo.DataSource = Nothing
            Return False
        End If
    End Function
    ''' <summary>
    ''' Column widths are percentages of the grid width, e.g. a 240 px grid gives a 120 px barcode
    ''' column and a 96 px quantity column; the Parti and Lot columns are added only when
    ''' pblnPartiLotTakip is set.
    ''' </summary>
    Private Sub GridKolonHazirlaListe()
        Try
            Dim Renk_Birinci As Color = pclrAlternate

            ' Four decimals with a thousands separator.
            Dim var_numerik As String = "#,##0.0000"

            grdTableStyleListe.GridColumnStyles.Clear()

            Dim column As DataGridCustomTextBoxColumn
            column = New DataGridCustomTextBoxColumn
            With column
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = grdListe.Width * 50 / 100
                .AlternatingBackColor = Renk_Birinci
                .ReadOnly = True
            End With
            grdTableStyleListe.GridColumnStyles.Add(column)

            Dim columnMiktar As DataGridCustomTextBoxColumn
            columnMiktar = New DataGridCustomTextBoxColumn
            With columnMiktar
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Format = var_numerik
                .Width = grdListe.Width * 40 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = Renk_Birinci
                .ReadOnly = True
            End With
            grdTableStyleListe.GridColumnStyles.Add(columnMiktar)

            If pblnPartiLotTakip Then
                Dim columnLot As DataGridCustomTextBoxColumn
                columnLot = New DataGridCustomTextBoxColumn
                With columnLot
                    .Owner = grdListe
                    .HeaderText = "Parti"
                    .MappingName = "PARTI"
                    .Width = grdListe.Width * 20 / 100
                    .AlternatingBackColor = Renk_Birinci
                    .ReadOnly = True
                End With
                grdTableStyleListe.GridColumnStyles.Add(columnLot)

                Dim columnCode As DataGridCustomTextBoxColumn
                columnCode = New DataGridCustomTextBoxColumn
                With columnCode
                    .Owner = grdListe
                    .HeaderText = "Lot"
                    .MappingName = "LOT"
                    .Width = grdListe.Width * 15 / 100
                    .AlternatingBackColor = Renk_Birinci
                    .ReadOnly = True
                End With
                grdTableStyleListe.GridColumnStyles.Add(columnCode)
            End If

            ' Must equal the table name ListeGetir assigns ("LISTE"), or the grid ignores this
            ' style.
            grdTableStyleListe.MappingName = "LISTE"
        Catch ex2 As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & _
                "Mesaj:" & ex2.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the form to warehouse selection: no count is picked, the action buttons are off,
    ''' both grids are unbound, and the first tab is shown. intKulNo is not reset here.
    ''' </summary>
    Private Sub Temizle()
        intSayimNo = 0
        pnlEvrak.Enabled = True
        btnYazdir.Enabled = False
        btnYeni.Enabled = False
        btnSakla.Enabled = False
        btnSayimSil.Enabled = False
        pnlListeyeEkle.Enabled = False

        TabControl1.SelectedIndex = 0

        ' A new DataSet has no tables, so dsListe.Tables(0) is not available again until
        ' ListeGetir refills it.
        dsListe = New DataSet
        grdListe.DataSource = Nothing

        grdSayim.DataSource = Nothing
        grdSayim.Visible = False

        pnlBarkod.Visible = True
        pnlMiktar.Visible = True
        pnlIslemler.Visible = True
        pnlPartiLot.Visible = False

        lblSayim.Visible = False

        BarkodTemizle()

        cmbDepo.Focus()
    End Sub
    ''' <summary>
    ''' Clears the state of the last scan so the next Enter starts with no matching row; the
    ''' quantity and action panels stay disabled until ListedeVarYok enables them.
    ''' </summary>
    Private Sub BarkodTemizle()
        dr = Nothing

        blnListedeVar = False
        lblOncekiMiktar.Text = ""

        pnlMiktar.Visible = Not mblnMiktarOtomatik
        pnlMiktar.Enabled = False
        pnlIslemler.Enabled = False

        strBarkod = ""
        strPartiKodu = ""
        intLotNo = 0

        ' Assigning the integer 1 is turned into "1" under Option Strict Off, and it raises
        ' txtMiktar_TextChanged.
        txtMiktar.Text = 1
        txtBarkod.Text = ""
        txtParti.Text = ""
        txtLot.Text = ""

        txtBarkod.Focus()
    End Sub
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        ' Selecting all the text lets the first key typed replace the default quantity; the soft
        ' keyboard opens only in manual quantity mode.
        txtMiktar.Select(0, txtMiktar.TextLength)
        inputPanel1.Enabled = Not (chkMiktar.Checked)
    End Sub
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        ' F1 and F2 respect the same enabled state as the buttons, which ListedeVarYok sets from
        ' whether the barcode is already listed.
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Ekle()
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
            Case Keys.F1
                If btnCikar.Enabled Then Button_Cikar()
            Case Keys.F2
                If btnSil.Enabled Then Button_Sil()
        End Select
    End Sub
    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' A True result from RestrictTxtDecimal marks the key as handled, so the character is
        ' dropped.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub
    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub
    ''' <summary>
    ''' Each assignment to .Text fires this handler again; the rules settle because corrected text
    ''' no longer matches them, e.g. "" becomes "1", and the second pass leaves "1" unchanged.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            ' An empty box or a lone comma becomes 1, and it is selected so the next key
            ' overwrites it.
            If .TextLength = 0 Or .Text = "," Then
                .Text = 1
                .Select(0, 1)
            End If

            ' Drops a leading zero from a two-character whole number, e.g. "05" becomes "5"; "0,"
            ' is kept because it contains a comma.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 Then
                If .Text.StartsWith("0") Then
                    .Text = .Text.Substring(1)
                    .Select(1, 0)
                End If
            End If

            ' Differing first and last comma positions mean a second comma was typed, and it is
            ' removed, e.g. "1,2," becomes "1,2".
            If Not (.Text.IndexOf(",") = .Text.LastIndexOf(",")) Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            ' This local variable hides the field of the same name; the add button is enabled only
            ' for text that parses in the current culture to a value above zero.
            Dim dblMiktar As Double = 0
            btnEkle.Enabled = False
            Try
                dblMiktar = Convert.ToDouble(.Text)
                If dblMiktar > 0 Then btnEkle.Enabled = True
            Catch exp As Exception
            End Try
        End With
    End Sub
    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' "0" acts as a clear command. Only a 13-character entry is looked up, and any other
            ' length is ignored.
            If txtBarkod.Text = "0" Then
                BarkodTemizle()
            ElseIf txtBarkod.TextLength = 13 Then
                ListedeVarYok()

                If mblnMiktarOtomatik Then
                    Button_Ekle()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds the entered quantity to the scanned barcode: if the line exists, it is updated to
    ''' stored plus entered, e.g. 2.5 + 1 = 3.5, sent as "3.5" under tr-TR; otherwise a new line is
    ''' inserted with the next line number.
    ''' </summary>
    Private Sub Button_Ekle()
        ' MiktarKontrol returns 0 for an entry that won't parse or is zero, and has already shown
        ' a message.
        If MiktarKontrol() = 0 Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        strBarkod = txtBarkod.Text
        strPartiKodu = ""
        intLotNo = 0

        Try
            ' Slot order is what Cmd_InsertCumlesi and Cmd_UpdateCumlesi read: 0 user, 1 date
            ' text, 2 database, 3 warehouse, 4 line number, 5 barcode, 6 parti, 7 lot, 8 quantity,
            ' 9 flag, 10 count number.
            Dim dizi(10) As Object
            dizi(0) = intKulNo
            dizi(1) = strTarih
            dizi(2) = pstrDb
            dizi(3) = cmbDepo.SelectedValue
            dizi(5) = strBarkod
            dizi(6) = strPartiKodu
            dizi(7) = intLotNo
            dizi(9) = 0 'yeni kayıtlar flag 0 ile gönderilir.
            dizi(10) = intSayimNo

            Dim strCmd As String = ""

            If blnListedeVar Then
                dizi(4) = dr.Item("SATIRNO")
                If blnTurk Then
                    dizi(8) = Replace(CStr(CDbl(dr.Item("MIKTAR")) + CDbl(txtMiktar.Text)), ",", ".")
                Else
                    dizi(8) = CDbl(dr.Item("MIKTAR")) + CDbl(txtMiktar.Text)
                End If
                strCmd = Cmd_UpdateCumlesi(dizi)
            Else
                ' SatirNoGetir gives the highest line number of this user's count plus one, or 1
                ' for an empty count.
                dizi(4) = SatirNoGetir()
                If blnTurk Then
                    dizi(8) = Replace(txtMiktar.Text, ",", ".")
                Else
                    dizi(8) = CDbl(txtMiktar.Text)
                End If
                strCmd = Cmd_InsertCumlesi(dizi)
            End If

            Try
                If (ssceconn.State = ConnectionState.Closed) Then
                    ssceconn.Open()
                End If

                Dim cmd As SqlCeCommand = New SqlCeCommand(strCmd, ssceconn)
                cmd.ExecuteNonQuery()
                ' Reloads the lines so the new or changed row is in dsListe before the count grid
                ' is refreshed.
                ListeGetir()

                ' Line number 1 on an insert means this count had no row in dsSayimNo yet, so the
                ' count list is reloaded and the new count is picked through Isaret. SayimNoGetir
                ' sets intSayimNo to 0, which is why it is restored from slot 10 before the
                ' search.
                If blnListedeVar = False And dizi(4) = 1 Then
                    SayimNoGetir()
                    intSayimNo = CInt(dizi(10))
                    For i = 0 To dsSayimNo.Tables(0).Rows.Count - 1
                        If dsSayimNo.Tables(0).Rows(i)("SAYIMNO") = intSayimNo Then
                            Isaret(i)
                            Exit For
                        End If
                    Next
                End If

                ' Refreshes the SATIRSAYISI shown for this user's count from the loaded line
                ' count, without querying again; this local dr hides the field.
                Dim arrProducts(1) As Object
                arrProducts(0) = intKulNo
                arrProducts(1) = intSayimNo
                Dim dr As DataRow = dsSayimNo.Tables(0).Rows.Find(arrProducts)
                If Not dr Is Nothing Then
                    dr.Item("SATIRSAYISI") = dsListe.Tables(0).Rows.Count
                End If

                Cursor.Current = Cursors.Default
            Catch exp As SqlCeException
                Cursor.Current = Cursors.Default
                MsgBox("Hata1: " & exp.Message)
            End Try
        Catch exp2 As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata2: " & exp2.Message)
        End Try

        ' Runs after errors too, so a failed add still clears the barcode.
        BarkodTemizle()
    End Sub
    ''' <summary>
    ''' Reloads the counts of the selected warehouse and leaves none picked: intSayimNo becomes 0,
    ''' and SECILI comes back 0 on every row. If the warehouse has no counts at all, count 1 is
    ''' started for the current user and its empty list is loaded. Any exception returns False with
    ''' no message.
    ''' </summary>
    Private Function SayimNoGetir() As Boolean
        Try
            intSayimNo = 0
            If (ssceconn.State = ConnectionState.Closed) Then
                ssceconn.Open()
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim strCmd As String = Cmd_SayimNoSelectCumlesi(cmbDepo.SelectedValue)
            Dim cmd As SqlCeCommand = New SqlCeCommand(strCmd, ssceconn)
            Dim sqlDa As SqlCeDataAdapter = New SqlCeDataAdapter(cmd)
            dsSayimNo = New DataSet
            sqlDa.Fill(dsSayimNo)
            dsSayimNo.Tables(0).TableName = "SAYIM"
            ' The USERNO+SAYIMNO key is what Rows.Find uses in Button_Ekle, Button_Cikar and
            ' Button_Sil.
            dsSayimNo.Tables(0).PrimaryKey = New DataColumn() {dsSayimNo.Tables(0).Columns("USERNO"), dsSayimNo.Tables(0).Columns("SAYIMNO")}

            Dim dv As DataView = dsSayimNo.Tables(0).DefaultView
            dv.AllowDelete = False

            grdSayim.DataSource = dv
            ' The count grid is hidden while the warehouse has no counts.
            grdSayim.Visible = (dsSayimNo.Tables(0).Rows.Count > 0)
            btnSayimSil.Enabled = False
            btnSakla.Enabled = False
            btnYazdir.Enabled = False
            btnYeni.Enabled = True

            If dsSayimNo.Tables(0).Rows.Count = 0 Then
                intSayimNo = 1
                intKulNo = pintUserNo
                lblSayim.Visible = True
                lblSayim.Text = String.Format("SAYIM NO : {0}", intSayimNo)
                ListeGetir()
            End If

            Cursor.Current = Cursors.Default
            Return True
        Catch exp2 As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes every row returned by Cmd_SelectHepsiCumlesi to BARKOD&lt;user&gt;.txt in the backup
    ''' directory, one line each as an apostrophe followed by barcode;quantity;count;create date.
    ''' The parameter hides the field and is used only in the file name.
    ''' </summary>
    Private Sub Liste(ByVal intKulNo As Integer)
        If (ssceconn.State = ConnectionState.Closed) Then
            ssceconn.Open()
        End If

        Cursor.Current = Cursors.WaitCursor
        Dim strCmd As String

        strCmd = Cmd_SelectHepsiCumlesi(cmbDepo.SelectedValue, "", "", 0)
        Dim cmd As SqlCeCommand = New SqlCeCommand(strCmd, ssceconn)
        Dim sqlDa As SqlCeDataAdapter = New SqlCeDataAdapter(cmd)
        dsListe = New DataSet
        sqlDa.Fill(dsListe)

        ' File.CreateText replaces any existing file of that name.
        Dim sw As StreamWriter = File.CreateText(GetBackUpDirectory() & "\BARKOD" & intKulNo.ToString & ".txt")

        For i = 0 To dsListe.Tables(0).Rows.Count - 1
            Dim dr As DataRow = dsListe.Tables(0).Rows(i)
            sw.WriteLine("'" & dr.Item("BARKOD") & _
                ";" & dr.Item("MIKTAR").ToString & _
                ";" & dr.Item("SAYIMNO").ToString & _
                ";" & dr.Item("CRDATE").ToString)
        Next
        sw.Close()
    End Sub
    ''' <summary>
    ''' Loads the lines of the current warehouse, count and user, then decides whether they may be
    ''' edited. An open count (flag 0) is editable only by its owner, and a finished count is
    ''' read-only for everyone. Only the first row is checked: the query filters on a single user,
    ''' and Cmd_UpdateFlagCumlesi sets the flag for a whole count at once. An empty list leaves the
    ''' panels as they were.
    ''' </summary>
    Private Function ListeGetir() As Boolean
        Try
            If (ssceconn.State = ConnectionState.Closed) Then
                ssceconn.Open()
            End If

            Cursor.Current = Cursors.WaitCursor
            Dim strCmd As String

            strCmd = Cmd_SelectCumlesi(cmbDepo.SelectedValue, "", "", 0)

            Dim cmd As SqlCeCommand = New SqlCeCommand(strCmd, ssceconn)
            Dim sqlDa As SqlCeDataAdapter = New SqlCeDataAdapter(cmd)
            ' The grid is unbound before the DataSet it shows is replaced.
            grdListe.DataSource = Nothing
            dsListe = New DataSet
            sqlDa.Fill(dsListe)

            With dsListe.Tables(0)
                .TableName = "LISTE"
                ' The key order here must match the array ListedeVarYok builds for Rows.Contains
                ' and Rows.Find.
                .PrimaryKey = New DataColumn() {.Columns("USERNO"), .Columns("DEPO"), .Columns("BARKOD"), _
                    .Columns("PARTI"), .Columns("LOT"), .Columns("SAYIMNO")}
            End With

            Dim dv As DataView = dsListe.Tables(0).DefaultView
            dv.AllowDelete = False

            btnYazdir.Enabled = False
            btnSakla.Enabled = False
            btnSayimSil.Enabled = False
            pnlListeyeEkle.Enabled = True
            grdListe.DataSource = dv

            Dim result As Boolean = False
            If dsListe.Tables(0).Rows.Count > 0 Then
                If dsListe.Tables(0).Rows(0)("FLAG") = 0 Then
                    result = (dsListe.Tables(0).Rows(0)("USERNO") = pintUserNo)

                    ' The finish button is enabled for any open count; the ownership result only
                    ' affects the entry panels and the delete-count button.
                    btnSakla.Enabled = True
                    If result = False Then
                        MsgBox("Sadece size ait sayımlarda değişiklik yapabilirsiniz!", _
                            MsgBoxStyle.Information, "Sayım")
                    End If
                Else
                    btnSakla.Enabled = False
                    result = False

                    MsgBox(String.Format("{0} no'lu sayım tamamlanmıştır.", intSayimNo), _
                        MsgBoxStyle.Information, "Sayım")
                End If

                pnlMiktar.Visible = result
                pnlBarkod.Visible = result
                pnlIslemler.Visible = result

                btnYazdir.Enabled = True
                btnYeni.Enabled = True
                btnSayimSil.Enabled = result
            End If

            lblSayim.Visible = True
            lblSayim.Text = String.Format("SAYIM NO : {0}", intSayimNo)

            Cursor.Current = Cursors.Default
            Return True
        Catch exp2 As Exception
            Cursor.Current = Cursors.Default
            MsgBox(exp2.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the next free line number, or -1 if the query or connection fails.
    ''' </summary>
    Private Function SatirNoGetir() As Integer
        Dim strCmd As String

        Try
            If (ssceconn.State = ConnectionState.Closed) Then
                ssceconn.Open()
            End If

            strCmd = Cmd_SatirNoCumlesi(cmbDepo.SelectedValue)
            Dim cmd As SqlCeCommand = ssceconn.CreateCommand()
            cmd.CommandText = strCmd
            Dim ds As DataSet
            ds = New DataSet
            Dim da As New SqlCeDataAdapter(cmd)
            da.Fill(ds)
            Return ds.Tables(0).Rows(0)("SATIRNO")
        Catch exp2 As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Returns the next free count number in the warehouse, or -1 on failure.
    ''' </summary>
    Private Function MaxSayimNoGetir() As Integer
        Dim strCmd As String

        Try
            If (ssceconn.State = ConnectionState.Closed) Then
                ssceconn.Open()
            End If

            strCmd = Cmd_MaxSayimNoCumlesi(cmbDepo.SelectedValue)
            Dim cmd As SqlCeCommand = ssceconn.CreateCommand()
            cmd.CommandText = strCmd
            Dim ds As DataSet
            ds = New DataSet
            Dim da As New SqlCeDataAdapter(cmd)
            da.Fill(ds)
            Return ds.Tables(0).Rows(0)("SAYIMNO")
        Catch exp2 As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal, e.g. O'K becomes
    ''' O''K.
    ''' </summary>
    Private Function SqlMetni(ByVal objDeger As Object) As String
        Return Replace(CStr(objDeger), "'", "''")
    End Function
    ''' <summary>
    ''' The array from Button_Ekle arrives as objParam itself, because a single Object() passed to a
    ''' ParamArray is used directly. The quantity is quoted as text and left to the engine to
    ''' convert into the float column, which is why the tr-TR path uses a dot.
    ''' </summary>
    Private Function Cmd_InsertCumlesi(ByVal ParamArray objParam() As Object) As String
        Dim strCmd As String = "INSERT INTO SAYIM( sym_create_user, sym_create_date, sym_database, sym_depo, sym_satir_no, " & _
            "sym_barkod, sym_parti_kodu, sym_lot_no, " & _
            "sym_miktar, sym_flag, sym_sayimno)" & _
            "VALUES(" & _
            objParam(0) & ",'" & objParam(1) & "','" & objParam(2) & "'," & objParam(3) & "," & objParam(4) & "," & _
            "'" & SqlMetni(objParam(5)) & "','" & SqlMetni(objParam(6)) & "'," & objParam(7) & "," & _
            "'" & SqlMetni(objParam(8)) & "'," & objParam(9) & "," & objParam(10) & ")"

        Return strCmd
    End Function
    ''' <summary>
    ''' Changes only quantity and flag, on the one line matched by user, database, warehouse,
    ''' barcode, parti, lot and the intSayimNo field; the slots for line number, date and count
    ''' number are not read, so the original create date and line number stay as they were.
    ''' </summary>
    Private Function Cmd_UpdateCumlesi(ByVal ParamArray objParam() As Object) As String
        Dim strCmd As String = "UPDATE SAYIM SET sym_miktar='" & SqlMetni(objParam(8)) & "'," & _
            " sym_flag=" & objParam(9) & _
            " WHERE " & _
            " sym_create_user =" & objParam(0) & _
            " AND sym_database='" & objParam(2) & "'" & _
            " AND sym_depo=" & objParam(3) & _
            " AND sym_barkod='" & SqlMetni(objParam(5)) & "'" & _
            " AND sym_parti_kodu='" & SqlMetni(objParam(6)) & "'" & _
            " AND sym_lot_no=" & objParam(7) & _
            " AND sym_sayimno=" & intSayimNo

        Return strCmd
    End Function
    ''' <summary>
    ''' Marks every line of the current user's count in this database and warehouse as finished;
    ''' after this, ListeGetir treats the count as read-only.
    ''' </summary>
    Private Function Cmd_UpdateFlagCumlesi() As String
        Dim strCmd As String = "UPDATE SAYIM SET sym_flag=1" & _
            " WHERE " & _
            " sym_database='" & pstrDb & "'" & _
            " AND sym_depo=" & cmbDepo.SelectedValue & _
            " AND sym_sayimno=" & intSayimNo & _
            " AND sym_create_user =" & intKulNo

        Return strCmd
    End Function
    Private Function Cmd_DeleteCumlesi(ByVal intDepo As Integer, ByVal strBarkod As String, ByVal strParti As String, ByVal intLot As Integer) As String
        Dim strCmd As String
        strCmd = "DELETE FROM SAYIM "

        ' A blank barcode deletes the user's whole count, which is how Button_SayimSil uses it;
        ' otherwise only the one line with that barcode, parti and lot is deleted.
        If strBarkod = "" Then
            strCmd = strCmd & "WHERE sym_depo=" & intDepo & _
                " AND sym_sayimno=" & intSayimNo & _
                " AND sym_database='" & pstrDb & "'" & _
                " AND sym_create_user =" & intKulNo

        Else
            strCmd = strCmd & "WHERE sym_depo=" & intDepo & _
                " AND sym_sayimno=" & intSayimNo & _
                " AND sym_barkod='" & SqlMetni(strBarkod) & "'" & _
                " AND sym_parti_kodu='" & SqlMetni(strParti) & "'" & _
                " AND sym_database='" & pstrDb & "'" & _
                " AND sym_create_user =" & intKulNo & _
                " AND sym_lot_no=" & intLot

        End If

        Return strCmd
    End Function
    ''' <summary>
    ''' Uses the same column aliases as Cmd_SelectCumlesi, so Liste can read rows by the same names,
    ''' ordered by insertion.
    ''' </summary>
    Private Function Cmd_SelectHepsiCumlesi(ByVal intDepo As Integer, ByVal strBarkod As String, ByVal strParti As String, ByVal intLot As Integer) As String
        Dim strCmd As String
        strCmd = "SELECT sym_depo as DEPO, sym_sayimno as SAYIMNO, sym_barkod as BARKOD, sym_parti_kodu as PARTI, " & _
           "sym_lot_no as LOT, sym_miktar as MIKTAR, sym_satir_no as SATIRNO, sym_create_user as USERNO, sym_create_date as CRDATE, sym_flag as FLAG" & _
           "  FROM SAYIM "

        strCmd = strCmd & "WHERE sym_depo=" & 4 & _
            " ORDER BY sym_RECno"

        Return strCmd
    End Function
    ''' <summary>
    ''' The aliases here (BARKOD, MIKTAR, SATIRNO, USERNO, FLAG and others) are the names the grid
    ''' styles, the primary key and every row lookup use; renaming one breaks them. A blank barcode
    ''' returns the whole count of the user, and a barcode narrows it to one barcode, parti and lot.
    ''' </summary>
    Private Function Cmd_SelectCumlesi(ByVal intDepo As Integer, ByVal strBarkod As String, ByVal strParti As String, ByVal intLot As Integer) As String
        Dim strCmd As String
        strCmd = "SELECT sym_depo as DEPO, sym_sayimno as SAYIMNO, sym_barkod as BARKOD, sym_parti_kodu as PARTI, " & _
           "sym_lot_no as LOT, sym_miktar as MIKTAR, sym_satir_no as SATIRNO, sym_create_user as USERNO, sym_create_date as CRDATE, sym_flag as FLAG" & _
           "  FROM SAYIM "

        If strBarkod = "" Then
            strCmd = strCmd & "WHERE sym_depo=" & intDepo & _
                " AND sym_sayimno=" & intSayimNo & _
                " AND sym_create_user=" & intKulNo & _
                " ORDER BY sym_RECno"
        Else
            strCmd = strCmd & "WHERE sym_depo=" & intDepo & _
                " AND sym_sayimno=" & intSayimNo & _
                " AND sym_barkod='" & SqlMetni(strBarkod) & "'" & _
                " AND sym_parti_kodu='" & SqlMetni(strParti) & "'" & _
                "  AND sym_create_user=" & intKulNo & _
                " AND sym_lot_no=" & intLot & _
                " ORDER BY sym_RECno"
        End If

        Return strCmd
    End Function
    ''' <summary>
    ''' Gives one row per user and count in the warehouse. SECILI is a constant 0 that serves as the
    ''' checkbox column, and MAX(sym_flag) shows a count as finished once any of its lines is. E.g.
    ''' two lines of 2 and 3.5 give MIKTAR 5.5 and SATIRSAYISI 2.
    ''' </summary>
    Private Function Cmd_SayimNoSelectCumlesi(ByVal intDepo As Integer) As String
        Dim strCmd As String = "SELECT 0 AS SECILI, sym_create_user as USERNO, sym_sayimno as SAYIMNO, " & _
           "SUM(sym_miktar) as MIKTAR, COUNT(sym_satir_no) as SATIRSAYISI, MAX(sym_flag) as FLAG" & _
           " FROM SAYIM" & _
           " WHERE sym_depo=" & intDepo & _
           " GROUP BY sym_create_user,sym_sayimno" & _
           " ORDER BY sym_create_user,sym_sayimno"
        Return strCmd
    End Function
    Private Function Cmd_SatirNoCumlesi(ByVal intDepo As Integer) As String
        Dim strCmd As String
        strCmd = "SELECT " & _
            " CASE WHEN MAX(sym_satir_no) is NULL" & _
            " THEN 1 " & _
            " ELSE MAX(sym_satir_no)+1" & _
            " END AS SATIRNO" & _
            " FROM SAYIM " & _
            " WHERE sym_depo=" & intDepo & _
            " AND sym_create_user=" & intKulNo & _
            " AND sym_sayimno=" & intSayimNo

        Return strCmd
    End Function
    Private Function Cmd_MaxSayimNoCumlesi(ByVal intDepo As Integer) As String
        Dim strCmd As String
        ' Not limited to a user, so numbers stay unique across users of the warehouse, e.g. counts
        ' 1 and 2 of one user and 3 of another give 4.
        strCmd = "SELECT " & _
            " CASE WHEN MAX(sym_sayimno) is NULL" & _
            " THEN 1 " & _
            " ELSE MAX(sym_sayimno)+1" & _
            " END AS SAYIMNO" & _
            " FROM SAYIM " & _
            " WHERE sym_depo=" & intDepo

        Return strCmd
    End Function
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub
    ''' <summary>
    ''' Closes the local connection only when it is not already closed, and only after the user
    ''' confirms.
    ''' </summary>
    Private Sub Button_Cikis()
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then
            If (ssceconn.State <> ConnectionState.Closed) Then
                ssceconn.Close()
            End If
            Me.Close()
        End If
    End Sub
    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub
    ''' <summary>
    ''' Returns False without a message while the placeholder warehouse is selected. It returns True
    ''' when the warehouse has no counts yet or one count is marked in SECILI; otherwise it warns
    ''' and returns to the first tab. dsSayimNo must already be loaded, which happens when a
    ''' warehouse is chosen.
    ''' </summary>
    Private Function KontrolEvrakAnaBaslik() As Boolean
        If cmbDepo.SelectedIndex <= 0 Then
            Return False
        End If

        If dsSayimNo.Tables(0).Rows.Count = 0 Then
            Return True
        End If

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
        Select Case TabControl1.SelectedIndex
            Case 0
                cmbDepo.Focus()
            Case 1
                ' The selection check runs only when no count is in focus; otherwise the entry
                ' panel keeps the state ListeGetir gave it.
                If intSayimNo = 0 Then
                    Dim result As Boolean = KontrolEvrakAnaBaslik()
                    pnlListeyeEkle.Enabled = result
                End If
                txtBarkod.Focus()
        End Select
    End Sub
    Private Sub btnTemizle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemizle.Click
        ' Going back to the placeholder triggers no reload, because cmbDepo_SelectedIndexChanged
        ' ignores index 0.
        cmbDepo.SelectedIndex = 0
        Temizle()
    End Sub
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Highlights the whole row of the clicked cell.
        grdListe.Select(grdListe.CurrentCell.RowNumber)
    End Sub
    ''' <summary>
    ''' Deletes using the strBarkod, strPartiKodu and intLotNo fields, so callers set them first.
    ''' Returns True when at least one row was removed, and exceptions reach the caller.
    ''' </summary>
    Private Function Sil() As Boolean
        If (ssceconn.State = ConnectionState.Closed) Then
            ssceconn.Open()
        End If

        Dim strCmd As String = ""
        strCmd = Cmd_DeleteCumlesi(cmbDepo.SelectedValue, strBarkod, strPartiKodu, intLotNo)
        Dim cmd As SqlCeCommand = ssceconn.CreateCommand()
        cmd.CommandText = strCmd
        Dim intResult As Integer
        intResult = cmd.ExecuteNonQuery()

        If intResult > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub btnSayimSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSayimSil.Click
        Button_SayimSil()
    End Sub
    Private Sub Button_SayimSil()
        If MsgBox(String.Format("{0} no'lu sayım silinsin mi?", intSayimNo), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "EVRAK SİL") = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor
            Try
                ' Blanking the barcode makes Cmd_DeleteCumlesi delete every line of this user's
                ' count.
                strBarkod = ""
                strPartiKodu = ""
                intLotNo = 0

                If Sil() Then
                    lblSayim.Visible = False
                    ' Reloading the counts also clears intSayimNo, so the deleted count is no
                    ' longer in focus.
                    SayimNoGetir()
                Else
                    MsgBox(String.Format("{0} no'lu sayım silinemedi!", intSayimNo), MsgBoxStyle.Exclamation, "UYARI")
                End If
            Catch exp2 As Exception
                Cursor.Current = Cursors.Default
                MsgBox("Hata : " & exp2.Message, vbOKOnly, "SAYIM SİL")
            End Try

            Cursor.Current = Cursors.Default
        End If
    End Sub
    Private Sub cmbDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbDepo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If KontrolEvrakAnaBaslik() = False Then cmbDepo.Focus()
        End If
    End Sub
    Private Sub btnSakla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakla.Click
        Button_Sakla()
    End Sub
    ''' <summary>
    ''' Finishes the count. Each line is resolved to a stock code, both tables are sent with
    ''' SayimEKLKaydet, and the local lines are flagged as finished. A reply starting with "Hata"
    ''' counts as failure: nothing is flagged, and the button is enabled again.
    ''' </summary>
    Private Sub Button_Sakla()
        If dsListe.Tables(0).Rows.Count = 0 Then Exit Sub

        Dim result As MsgBoxResult = MsgBox(String.Format("{0} no'lu sayım bitirilsin mi?", intSayimNo), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Sayımı Bitir")
        If result = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor
            btnSakla.Enabled = False

            DatasetTabloHazirlaSayim()
            DatasetTabloHazirlaSayimMikro()

            If SayimHazirlik() Then
                Dim strData As String = SayimEKLKaydet(dsSayim, dsSayimMikro)
                If strData.StartsWith("Hata") = False Then

                    Try
                        If (ssceconn.State = ConnectionState.Closed) Then
                            ssceconn.Open()
                        End If

                        Dim strCmd As String = Cmd_UpdateFlagCumlesi()
                        ' A failure of this local flag update is ignored, so the send still counts
                        ' as saved while the local lines stay open.
                        Using cmd As SqlCeCommand = New SqlCeCommand(strCmd, ssceconn)
                            cmd.ExecuteNonQuery()
                        End Using
                    Catch exp2 As Exception
                    End Try

                    MsgBox(String.Format("{0} no'lu sayım kaydedildi.", intSayimNo), MsgBoxStyle.Information, "BİLGİ")

                    ' SayimNoGetir zeroes intSayimNo, so the finished number is restored;
                    ' ListeGetir then shows that count read-only. intKulNo is unchanged.
                    Dim intBitenSayimNo As Integer = intSayimNo
                    SayimNoGetir()
                    intSayimNo = intBitenSayimNo
                    ListeGetir()
                Else
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata oluştu. İşlem iptal edildi!", MsgBoxStyle.Critical, "HATA")
                    btnSakla.Enabled = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shape of the second table given to SayimEKLKaydet; SayimHazirlik adds a row here only for
    ''' lines whose barcode resolved to a stock code.
    ''' </summary>
    Private Sub DatasetTabloHazirlaSayimMikro()
        Try
            dsSayimMikro = New DataSet
            dsSayimMikro.Tables.Add("SAYIM")
            With dsSayimMikro.Tables("SAYIM")
                .Columns.Add("@DEPONO", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@SATIRNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@STOKKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@SAYIMTARIHI", Type.GetType("System.DateTime"))
            End With
        Catch ex2 As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:DatasetTabloHazirlaSayimMikro" & vbCrLf & _
                "Mesaj:" & ex2.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Shape of the rows Button_Yazdir gives the report: one row per counted line, before sorting
    ''' by stock code.
    ''' </summary>
    Private Sub DatasetTabloHazirlaRapor()
        Try
            dsRapor = New DataSet
            dsRapor.Tables.Add("RAPOR")
            With dsRapor.Tables("RAPOR")
                .Columns.Add("DEPO NO", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("DEPO ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SAYIM MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("SATIR", Type.GetType("System.Int32")).DefaultValue = 0
            End With
        Catch ex2 As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:DatasetTabloHazirlaSayim" & vbCrLf & _
                "Mesaj:" & ex2.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Shape of the first table given to SayimEKLKaydet; SayimHazirlik adds one row here for every
    ''' counted line.
    ''' </summary>
    Private Sub DatasetTabloHazirlaSayim()
        Try
            dsSayim = New DataSet
            dsSayim.Tables.Add("SAYIM")
            With dsSayim.Tables("SAYIM")
                .Columns.Add("@DEPO", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@SATIRNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@BARKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@STOKKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTIKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOTNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@SAYIMBIRIM", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@SAYIMMIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@MIKTAR1", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@CRDATE", Type.GetType("System.DateTime"))
                .Columns.Add("@SAYIMNO", Type.GetType("System.Int32")).DefaultValue = 0
            End With
        Catch ex2 As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:DatasetTabloHazirlaSayim" & vbCrLf & _
                "Mesaj:" & ex2.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Walks every line once, resolving its barcode through BarkoddanStokGetir, and stops at the
    ''' first failure, leaving the tables partly filled (they are rebuilt on the next attempt). The
    ''' server time is read once, and its date part is used for every row of the second table.
    ''' </summary>
    Private Function SayimHazirlik() As Boolean
        Try
            Dim dt As Date = ServerTarihi()

            For i = 0 To dsListe.Tables(0).Rows.Count - 1
                Dim dr As DataRow = dsListe.Tables(0).Rows(i)

                If BarkoddanStokGetir(dr.Item("BARKOD"), dr.Item("MIKTAR")) = False Then
                    Cursor.Current = Cursors.Default
                    Return False
                End If

                Dim drSayim As DataRow = dsSayim.Tables(0).NewRow
                drSayim.Item("@DEPO") = cmbDepo.SelectedValue
                drSayim.Item("@SATIRNO") = -1
                drSayim.Item("@BARKOD") = dr.Item("BARKOD")
                drSayim.Item("@STOKKODU") = strStokKodu
                drSayim.Item("@PARTIKODU") = dr.Item("PARTI")
                drSayim.Item("@LOTNO") = dr.Item("LOT")
                drSayim.Item("@SAYIMBIRIM") = intBirimPntr
                drSayim.Item("@SAYIMMIKTAR") = dr.Item("MIKTAR")
                ' dblMiktar is the quantity after MiktarHesapla, while @SAYIMMIKTAR keeps the
                ' quantity as counted.
                drSayim.Item("@MIKTAR1") = dblMiktar
                drSayim.Item("@USERNO") = dr.Item("USERNO")
                drSayim.Item("@CRDATE") = dr.Item("CRDATE")
                drSayim.Item("@SAYIMNO") = dr.Item("SAYIMNO")
                dsSayim.Tables(0).Rows.Add(drSayim)

                ' An unknown barcode comes back as its own stock code, so this test keeps it out
                ' of the second table; only barcodes the service resolved are added there.
                If strStokKodu <> dr.Item("BARKOD") Then
                    Dim drSayimMikro As DataRow = dsSayimMikro.Tables(0).NewRow
                    drSayimMikro.Item("@DEPONO") = cmbDepo.SelectedValue
                    drSayimMikro.Item("@EVRAKNO") = 0
                    drSayimMikro.Item("@SATIRNO") = -1
                    drSayimMikro.Item("@STOKKODU") = strStokKodu
                    drSayimMikro.Item("@MIKTAR") = dblMiktar
                    drSayimMikro.Item("@USERNO") = dr.Item("USERNO")
                    drSayimMikro.Item("@SAYIMTARIHI") = dt.Date
                    dsSayimMikro.Tables(0).Rows.Add(drSayimMikro)
                End If
            Next

            Return True
        Catch ex2 As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:SayimHazirlik" & vbCrLf & _
                "Mesaj:" & ex2.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' There are three outcomes. If the service returns no DataSet, a message is shown and it
    ''' returns False. If no row is found, the barcode is used as the stock code with the quantity
    ''' unchanged, and it returns True. If a stock is found, a unit pointer of 0 is treated as 1,
    ''' the quantity is converted with MiktarHesapla, and a result of 0 fails.
    ''' </summary>
    Private Function BarkoddanStokGetir(ByVal strBar As String, ByVal dblMik As Double) As Boolean
        strStokKodu = ""
        strStokAdi = ""
        strBirim = ""
        intBirimPntr = 0
        dblMiktar = 0

        Dim dsResult As DataSet
        dsResult = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", strBar)
        If dsResult Is Nothing = False Then
            If dsResult.Tables(0).Rows.Count > 0 Then
                With dsResult.Tables(0).Rows(0)
                    strStokKodu = .Item("STOK KODU")
                    strStokAdi = .Item("STOK ADI")
                    strBirim = .Item("BIRIM")
                    intBirimPntr = .Item("BIRIM PNTR")
                End With
                If intBirimPntr = 0 Then intBirimPntr = 1

                dblMiktar = MiktarHesapla(strStokKodu, intBirimPntr, dblMik)

                If dblMiktar = 0 Then
                    MsgBox(strBar & "barkodlu stok için miktar hesaplanamadı!", MsgBoxStyle.Exclamation, "UYARI")
                    Return False
                Else
                    Return True
                End If
            Else
                strStokKodu = strBar
                dblMiktar = dblMik

                Return True
            End If
        Else
            MsgBox(strBar & "barkodlu stok okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Return False
        End If
    End Function
    Private Sub btnYazdir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_Yazdir()
    End Sub
    ''' <summary>
    ''' Prints the count: one report row per line, each with SATIR 1, sorted by stock code. A
    ''' barcode that can't be resolved stops the print without a message of its own here, and only
    ''' SoapException is caught in this method.
    ''' </summary>
    Private Sub Button_Yazdir()
        If dsListe.Tables(0).Rows.Count = 0 Then
            MsgBox("Yazdırılacak liste yok!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        Try
            KullaniciParametreAl()

            ' Parameter names are joined with "|" and matched by position to dizi: KULLANICI to
            ' slot 0, FIRMAADI to 1, @DEPO to 2, @USERNO to 3, @SAYIMNO to 4.
            Dim strParam = ""
            Dim dizi(4) As Object

            strParam = "KULLANICI"
            dizi(0) = pstrUserName
            strParam = strParam & "|FIRMAADI"
            dizi(1) = pstrFirma
            strParam = strParam & "|@DEPO"
            dizi(2) = cmbDepo.SelectedValue
            strParam = strParam & "|@USERNO"
            ' The owner is taken from the first line, because all loaded lines belong to intKulNo.
            dizi(3) = dsListe.Tables(0).Rows(0)("USERNO")
            strParam = strParam & "|@SAYIMNO"
            dizi(4) = intSayimNo

            DatasetTabloHazirlaRapor()

            For i = 0 To dsListe.Tables(0).Rows.Count - 1
                Dim dr As DataRow = dsListe.Tables(0).Rows(i)

                If BarkoddanStokGetir(dr.Item("BARKOD"), dr.Item("MIKTAR")) = False Then
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                Dim drRapor As DataRow = dsRapor.Tables(0).NewRow
                drRapor.Item("DEPO NO") = cmbDepo.SelectedValue
                drRapor.Item("DEPO ADI") = cmbDepo.Text
                drRapor.Item("STOK KODU") = strStokKodu
                drRapor.Item("STOK ADI") = strStokAdi
                drRapor.Item("SAYIM MIKTAR") = dr.Item("MIKTAR")
                drRapor.Item("BIRIM") = strBirim
                drRapor.Item("SATIR") = 1
                dsRapor.Tables(0).Rows.Add(drRapor)
            Next

            Dim myView As DataView = dsRapor.Tables(0).DefaultView
            myView.Sort = "STOK KODU"
            If RaporCrystal_1(myView.ToTable, "rpt_Sayim.rpt", strParam, pstrParamCurrentPrinter, 1, dizi) = False Then
                Exit Sub
            End If
            Cursor.Current = Cursors.Default
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex2 As SoapException
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbCrLf & _
                "Mesaj:" & ex2.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Looks the scanned barcode up in the loaded lines with a key array in the same order as the
    ''' primary key set by ListeGetir. Parti and lot come from the fields, which BarkodTemizle left
    ''' as "" and 0. A match selects that row in the grid and enables add, subtract and delete; no
    ''' match leaves only add enabled.
    ''' </summary>
    Private Sub ListedeVarYok()
        pnlIslemler.Enabled = True
        Dim sutun(5) As Object
        sutun(0) = intKulNo
        sutun(1) = cmbDepo.SelectedValue
        sutun(2) = txtBarkod.Text.Trim
        sutun(3) = strPartiKodu
        sutun(4) = intLotNo
        sutun(5) = intSayimNo
        blnListedeVar = dsListe.Tables(0).Rows.Contains(sutun)

        If blnListedeVar Then
            dr = dsListe.Tables(0).Rows.Find(sutun)
            ' Shows the stored quantity with four decimals, e.g. 3 appears as 3,0000 under tr-TR.
            lblOncekiMiktar.Text = String.Format("Miktar={0}", FormatNumber(dr.Item("MIKTAR"), 4, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))

            Dim i As Integer = dsListe.Tables(0).Rows.IndexOf(dr)
            grdListe.UnSelect(grdListe.CurrentRowIndex)
            grdListe.Select(i)
            grdListe.CurrentRowIndex = i

            btnEkle.Enabled = True
            btnSil.Enabled = True
            btnCikar.Enabled = True
        Else
            ' A detached row: it is never added to the table and only carries the state that this
            ' barcode is new.
            dr = dsListe.Tables(0).NewRow
            lblOncekiMiktar.Text = String.Format("Miktar={0}", FormatNumber(0, 4, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            btnEkle.Enabled = True
            btnSil.Enabled = False
            btnCikar.Enabled = False
        End If

        ' Every scan starts from quantity 1, which is also the amount auto-quantity mode adds.
        txtMiktar.Text = "1"
        pnlMiktar.Enabled = True
        txtMiktar.Focus()
    End Sub
    Private Sub btnCikar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Button_Cikar()
    End Sub
    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Button_Sil()
    End Sub
    ''' <summary>
    ''' Lowers an existing line by the entered amount. The amount must be strictly less than the
    ''' stored quantity, e.g. stored 5 accepts 2 (leaving 3) but refuses 5, so emptying a line goes
    ''' through delete. Nothing is written for a barcode that is not listed.
    ''' </summary>
    Private Sub Button_Cikar()
        If MiktarKontrol() = 0 Then Exit Sub

        Dim dblMiktar As Double = Convert.ToDouble(txtMiktar.Text.Trim)
        strBarkod = txtBarkod.Text
        strPartiKodu = ""
        intLotNo = 0

        Try
            If dr.Item("MIKTAR") <= dblMiktar Then
                MsgBox("Çıkartılacak miktar mevcut miktardan küçük olmalıdır.", _
                    MsgBoxStyle.Information, "UYARI")
                txtMiktar.Focus()
                Exit Sub
            End If

            Dim strCmd As String = ""
            If blnListedeVar = True Then
                Cursor.Current = Cursors.WaitCursor

                Dim dizi(10) As Object
                dizi(0) = intKulNo
                dizi(1) = strTarih
                dizi(2) = pstrDb
                dizi(3) = cmbDepo.SelectedValue
                dizi(4) = dr.Item("SATIRNO")
                dizi(5) = strBarkod
                dizi(6) = strPartiKodu
                dizi(7) = intLotNo
                If blnTurk Then
                    dizi(8) = Replace(CStr(CDbl(dr.Item("MIKTAR")) - CDbl(txtMiktar.Text)), ",", ".")
                Else
                    dizi(8) = CDbl(dr.Item("MIKTAR")) - CDbl(txtMiktar.Text)
                End If
                dizi(9) = 0 'yeni kayıtlar flag 0 ile gönderilir.
                dizi(10) = intSayimNo
                strCmd = Cmd_UpdateCumlesi(dizi)

                Try
                    If (ssceconn.State = ConnectionState.Closed) Then
                        ssceconn.Open()
                    End If

                    Dim cmd As SqlCeCommand = New SqlCeCommand(strCmd, ssceconn)
                    cmd.ExecuteNonQuery()
                    ListeGetir()

                    ' An empty count after reloading makes the count list reload and the next free
                    ' count number taken, as in Button_Sil.
                    If dsListe.Tables(0).Rows.Count = 0 Then
                        SayimNoGetir()
                        intSayimNo = MaxSayimNoGetir()
                    Else
                        Dim arrProducts(1) As Object
                        arrProducts(0) = intKulNo
                        arrProducts(1) = intSayimNo
                        Dim dr As DataRow = dsSayimNo.Tables(0).Rows.Find(arrProducts)
                        If Not dr Is Nothing Then
                            dr.Item("SATIRSAYISI") = dsListe.Tables(0).Rows.Count
                        End If
                    End If
                    Cursor.Current = Cursors.Default
                Catch exp As SqlCeException
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata1: " & exp.Message)
                End Try
            End If
        Catch exp2 As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata2: " & exp2.Message)
        End Try

        BarkodTemizle()
    End Sub
    ''' <summary>
    ''' Reads the key from dr, which is a stored line only after ListedeVarYok found a match; btnSil
    ''' and F2 are enabled only in that case.
    ''' </summary>
    Private Sub Button_Sil()
        strBarkod = dr.Item("BARKOD")
        strPartiKodu = dr.Item("PARTI")
        intLotNo = dr.Item("LOT")

        If MsgBox(strBarkod & " silinsin mi?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Barkod Sil") = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor
            Try
                If Sil() Then
                    ListeGetir()

                    ' Deleting the last line leaves the count with no rows, so the count list is
                    ' reloaded and intSayimNo moves to the next free number; the next add then
                    ' starts a new count.
                    If dsListe.Tables(0).Rows.Count = 0 Then
                        SayimNoGetir()
                        intSayimNo = MaxSayimNoGetir()
                    Else
                        Dim arrProducts(1) As Object
                        arrProducts(0) = intKulNo
                        arrProducts(1) = intSayimNo
                        Dim dr As DataRow = dsSayimNo.Tables(0).Rows.Find(arrProducts)
                        If Not dr Is Nothing Then
                            dr.Item("SATIRSAYISI") = dsListe.Tables(0).Rows.Count
                        End If
                    End If
                Else
                    MsgBox(strBarkod & " silinemedi!", MsgBoxStyle.Exclamation, "UYARI")
                End If

                BarkodTemizle()

                ' Clears the grid highlight left on the row that was current.
                If dsListe.Tables(0).Rows.Count > 0 Then grdListe.UnSelect(grdListe.CurrentRowIndex)
            Catch exp2 As Exception
                Cursor.Current = Cursors.Default
                MsgBox("Hata : " & exp2.Message, vbOKOnly)
            End Try

            Cursor.Current = Cursors.Default
        End If
        txtBarkod.Focus()
    End Sub
    ''' <summary>
    ''' Returns 0 when the text won't parse in the current culture or is zero, and -1 otherwise;
    ''' callers only test for 0.
    ''' </summary>
    Private Function MiktarKontrol() As Double
        Dim dblMiktar As Double = 0.0
        Try
            dblMiktar = Convert.ToDouble(txtMiktar.Text)
        Catch exp2 As Exception
            MsgBox("Hatalı miktar girişi.", MsgBoxStyle.Exclamation, "UYARI")
            txtMiktar.Focus()
            Return 0
        End Try

        If dblMiktar = 0.0 Then
            MsgBox("Miktar sıfır olamaz.", MsgBoxStyle.Exclamation, "UYARI")
            txtMiktar.Focus()
            Return 0
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Widths are percentages of the grid width and add up to 77%. The FLAG column shows 1 for a
    ''' finished count, and the mapping name must match the "SAYIM" table name SayimNoGetir assigns.
    ''' </summary>
    Private Sub GridKolonHazirlaSayimNo()
        Try
            Dim Renk_Birinci As Color = pclrAlternate

            grdTableStyleSayim.GridColumnStyles.Clear()

            Dim columnCheck2 As DataGridCustomCheckBoxColumn
            columnCheck2 = New DataGridCustomCheckBoxColumn
            With columnCheck2
                .Owner = grdSayim
                .HeaderText = ""
                .MappingName = "SECILI"
                .Width = grdSayim.Width * 7 / 100
                .AlternatingBackColor = Renk_Birinci
                .ReadOnly = True
            End With
            grdTableStyleSayim.GridColumnStyles.Add(columnCheck2)

            Dim KolonSexim As DataGridCustomTextBoxColumn
            KolonSexim = New DataGridCustomTextBoxColumn
            With KolonSexim
                .Owner = grdSayim
                .HeaderText = "Kul."
                .MappingName = "USERNO"
                .Width = grdSayim.Width * 15 / 100
                .AlternatingBackColor = Renk_Birinci
                .ReadOnly = True
            End With
            grdTableStyleSayim.GridColumnStyles.Add(KolonSexim)


            Dim KolonIrsaliyeNo As DataGridCustomTextBoxColumn
            KolonIrsaliyeNo = New DataGridCustomTextBoxColumn
            With KolonIrsaliyeNo
                .Owner = grdSayim
                .HeaderText = "No"
                .MappingName = "SAYIMNO"
                .Width = grdSayim.Width * 10 / 100
                .AlternatingBackColor = Renk_Birinci
                .ReadOnly = True
            End With
            grdTableStyleSayim.GridColumnStyles.Add(KolonIrsaliyeNo)

            Dim KolonFirma As DataGridCustomTextBoxColumn
            KolonFirma = New DataGridCustomTextBoxColumn
            With KolonFirma
                .Owner = grdSayim
                .HeaderText = "Satır"
                .MappingName = "SATIRSAYISI"
                .Width = grdSayim.Width * 15 / 100
                .AlternatingBackColor = Renk_Birinci
                .ReadOnly = True
            End With
            grdTableStyleSayim.GridColumnStyles.Add(KolonFirma)

            Dim var_numerik As String = "#,##0.00"
            Dim KolonFaturaTutar As DataGridCustomTextBoxColumn
            KolonFaturaTutar = New DataGridCustomTextBoxColumn
            With KolonFaturaTutar
                .Owner = grdSayim
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Format = var_numerik
                .Width = grdSayim.Width * 20 / 100
                .AlternatingBackColor = Renk_Birinci
                .ReadOnly = True
            End With
            grdTableStyleSayim.GridColumnStyles.Add(KolonFaturaTutar)

            Dim KolonFlag As DataGridCustomTextBoxColumn
            KolonFlag = New DataGridCustomTextBoxColumn
            With KolonFlag
                .Owner = grdSayim
                .HeaderText = ""
                .MappingName = "FLAG"
                .Width = grdSayim.Width * 10 / 100
                .AlternatingBackColor = Renk_Birinci
                .ReadOnly = True
            End With
            grdTableStyleSayim.GridColumnStyles.Add(KolonFlag)

            grdTableStyleSayim.MappingName = "SAYIM"
        Catch ex2 As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & _
                  "Mesaj:" & ex2.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    Private Sub grdSayim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSayim.KeyDown
        ' Enter toggles the current row as the picked count.
        If e.KeyCode = Keys.Enter Then Isaret(grdSayim.CurrentRowIndex)
    End Sub
    ''' <summary>
    ''' Allows at most one picked count. SECILI is cleared on every other row, then the chosen row
    ''' is toggled: picking it copies its count number and user into intSayimNo and intKulNo, and
    ''' picking it again zeroes both. The lines are reloaded either way.
    ''' </summary>
    Private Sub Isaret(ByVal intRow As Integer)
        For Satir = 0 To dsSayimNo.Tables(0).Rows.Count - 1
            If Not intRow = Satir Then dsSayimNo.Tables(0).Rows(Satir)("SECILI") = 0
        Next

        If dsSayimNo.Tables(0).Rows(intRow)("SECILI") = 1 Then
            dsSayimNo.Tables(0).Rows(intRow)("SECILI") = 0
            grdSayim.UnSelect(intRow)

            intSayimNo = 0
            intKulNo = 0
            lblSayim.Visible = False
        Else
            dsSayimNo.Tables(0).Rows(intRow)("SECILI") = 1
            grdSayim.Select(intRow)

            intSayimNo = dsSayimNo.Tables(0).Rows(intRow)("SAYIMNO")
            intKulNo = dsSayimNo.Tables(0).Rows(intRow)("USERNO")
            lblSayim.Visible = True
            lblSayim.Text = String.Format("SAYIM NO : {0}", intSayimNo)
        End If

        ListeGetir()
    End Sub
    Private Sub cmbDepo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDepo.SelectedIndexChanged
        ' The placeholder is ignored; a real warehouse resets the form and lists its counts.
        If cmbDepo.SelectedIndex <= 0 Then Exit Sub
        Temizle()
        SayimNoGetir()
    End Sub
    Private Sub grdSayim_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdSayim.MouseUp
        Dim hti As DataGrid.HitTestInfo = grdSayim.HitTest(e.X, e.Y)
        ' Only clicks on a cell toggle the selection; clicks on headers or empty space are
        ' ignored.
        If hti.Type = DataGrid.HitTestType.Cell Then Isaret(hti.Row)
    End Sub
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub
    Private Sub Button_Yeni()
        pnlEvrak.Enabled = True
        pnlListeyeEkle.Enabled = False
        TabControl1.SelectedIndex = 0

        pnlBarkod.Visible = True
        pnlMiktar.Visible = True
        pnlIslemler.Visible = True
        pnlPartiLot.Visible = False
        lblSayim.Visible = False

        SayimNoGetir()
        intSayimNo = MaxSayimNoGetir()
        lblSayim.Visible = True
        lblSayim.Text = String.Format("SAYIM NO : {0}", intSayimNo)

        intKulNo = pintUserNo
        ListeGetir()

        TabControl1.SelectedIndex = 1
    End Sub
    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        mblnMiktarOtomatik = chkMiktar.Checked
        pnlMiktar.Visible = Not mblnMiktarOtomatik

        txtBarkod.Focus()
        ' Switching to auto mode with a complete 13-character barcode already typed adds it at
        ' once with quantity 1.
        If mblnMiktarOtomatik And txtBarkod.TextLength = 13 Then
            ListedeVarYok()
            Button_Ekle()
        End If
    End Sub
    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        ' Enter flips the checkbox, which raises chkMiktar_CheckStateChanged.
        If e.KeyCode = Keys.Enter Then chkMiktar.Checked = Not chkMiktar.Checked
    End Sub
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The window state comes from a shared setting and is applied after the designer controls
        ' exist.
        Me.WindowState = intWindowsState
    End Sub
End Class
End Namespace
