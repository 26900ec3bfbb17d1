' Lets an operator link an order number to a station and a box, list the existing links and delete
' them, all through stored procedures passed to WebServisIslem as a procedure name, a
' pipe-separated list of parameter names and a matching value array. The station, box and order
' text boxes serve as both the list filter and the input for a new link. Selecting a grid row
' copies its first three columns into those boxes and enables Delete. After a successful add or
' delete, the list is fetched again and the fields are cleared. The on-screen input panel is
' switched on while one of the three boxes has focus.
Imports System.Data
Imports System.Data.SqlServerCe
Imports TORTALIX.mod_Genel
Namespace TORTALIX
Public Class frm_ModulaSiparisEsleme

    ''' <summary>
    ''' Pressing F3 while the form handles the key closes it.
    ''' </summary>
    Private Sub frm_ModulaSiparisEsleme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' At load the three boxes are still empty, so the first fetch sends empty filter strings to
    ''' the selection procedure.
    ''' </summary>
    Private Sub frm_ModulaSiparisEsleme_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Button_ListeGetir()
        txtIstasyon.Focus()
    End Sub

    ''' <summary>
    ''' Closes the form and brings frm_Main1 forward again.
    ''' </summary>
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
        frm_Main1.Activate()
    End Sub

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub

    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Button_Sil()
    End Sub

    Private Sub btnTemizle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemizle.Click
        Button_Temizle()
    End Sub

    ''' <summary>
    ''' Checks station, box and order in that order, then stops at the first empty one and focuses
    ''' it. A value of only spaces counts as empty because of Trim.
    ''' </summary>
    Private Sub Button_Ekle()
        If txtIstasyon.Text.Trim = "" Then
            MsgBox("İstasyon no giriniz!", MsgBoxStyle.Exclamation, "UYARI")
            txtIstasyon.Focus()
            Exit Sub
        End If
        If txtKutu.Text.Trim = "" Then
            MsgBox("Kutu no giriniz!", MsgBoxStyle.Exclamation, "UYARI")
            txtKutu.Focus()
            Exit Sub
        End If
        If txtSiparis.Text.Trim = "" Then
            MsgBox("Sipariş no giriniz!", MsgBoxStyle.Exclamation, "UYARI")
            txtSiparis.Focus()
            Exit Sub
        End If
        Dim dsMaster As DataSet
        Cursor.Current = Cursors.WaitCursor

        ' Degerler(3) has four slots, 0 to 3. They match the four names in strParam by position,
        ' so the values must keep the order of the names.
        Dim Degerler(3) As Object
        Dim strParam As String = "@SIPARIS|@ISTASYON|@KUTU|@USERNO"

        Degerler(0) = txtSiparis.Text.Trim
        Degerler(1) = txtIstasyon.Text.Trim
        Degerler(2) = txtKutu.Text.Trim
        Degerler(3) = pintUserNo

        dsMaster = WebServisIslem(1, "sp_EB_ModulaEkle", strParam, Degerler)
        Cursor.Current = Cursors.Default
        ' When Nothing comes back, no message is shown and the fields keep their text.
        If Not dsMaster Is Nothing Then
            Dim drMaster As DataRow = dsMaster.Tables(0).Rows(0)
            ' The first column of the first returned row is a status. For example, 0 reloads the
            ' list and clears the fields, while any other value shows the second column as the
            ' error text.
            If drMaster(0) = 0 Then
                Button_ListeGetir()
                Button_Temizle()
            Else
                MsgBox(drMaster(1), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HATA")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes its values from the selected grid row, not from the text boxes, so edits typed after
    ''' selecting a row do not change what is deleted.
    ''' </summary>
    Private Sub Button_Sil()

        If grdListe.CurrentRowIndex < 0 Then
            MsgBox("Silinecek satırı seçiniz!", MsgBoxStyle.Exclamation, "UYARI")
            txtSiparis.Focus()
            Exit Sub
        End If

        Dim dsMaster As DataSet
        Cursor.Current = Cursors.WaitCursor

        Dim Degerler(3) As Object
        Dim strParam As String = "@SIPARIS|@ISTASYON|@KUTU|@USERNO"

        ' The grid's column order is station, box, order, which is the same order the cell-change
        ' handler reads. Columns 2, 0 and 1 therefore supply the order, station and box values.
        Degerler(0) = grdListe.Item(grdListe.CurrentRowIndex, 2)
        Degerler(1) = grdListe.Item(grdListe.CurrentRowIndex, 0)
        Degerler(2) = grdListe.Item(grdListe.CurrentRowIndex, 1)
        Degerler(3) = pintUserNo

        dsMaster = WebServisIslem(1, "sp_EB_ModulaSil", strParam, Degerler)
        Cursor.Current = Cursors.Default
        If Not dsMaster Is Nothing Then
            Dim drMaster As DataRow = dsMaster.Tables(0).Rows(0)
            If drMaster(0) = 0 Then
                Button_ListeGetir()
                Button_Temizle()
            Else
                Cursor.Current = Cursors.Default
                MsgBox(drMaster(1), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HATA")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the boxes fires TextChanged, which leaves Add disabled because all three boxes are
    ''' now empty. Delete is enabled again only by a cell change in the grid.
    ''' </summary>
    Private Sub Button_Temizle()
        txtSiparis.Text = ""
        txtIstasyon.Text = ""
        txtKutu.Text = ""
        btnEkle.Enabled = False
        btnSil.Enabled = False
        If grdListe.CurrentRowIndex >= 0 Then
            grdListe.UnSelect(grdListe.CurrentRowIndex)
        End If
    End Sub
    ''' <summary>
    ''' Unbinding the grid leaves it empty until the next fetch.
    ''' </summary>
    Private Sub Button_Yeni()
        grdListe.DataSource = Nothing
        Button_Temizle()
    End Sub
    Private Sub Button_ListeGetir()

        Dim dsMaster As DataSet
        Cursor.Current = Cursors.WaitCursor

        ' Three filter values are sent, without the user number. The first argument to
        ' WebServisIslem is 0 here, while add and delete pass 1.
        Dim Degerler(2) As Object
        Dim strParam As String = "@SIPARIS|@ISTASYON|@KUTU"

        Degerler(0) = txtSiparis.Text.Trim
        Degerler(1) = txtIstasyon.Text.Trim
        Degerler(2) = txtKutu.Text.Trim

        dsMaster = WebServisIslem(0, "sp_EB_ModulaSec", strParam, Degerler)
        Cursor.Current = Cursors.Default
        If Not dsMaster Is Nothing Then
            dsMaster.Tables(0).TableName = "MODULA"
            Dim dtmaster As DataView = dsMaster.Tables(0).DefaultView
            ' Blocking deletes on the view means rows are removed only through the delete
            ' procedure.
            dtmaster.AllowDelete = False
            grdListe.DataSource = dtmaster
        End If

    End Sub
    ''' <summary>
    ''' Add is disabled before the boxes are filled. Setting their text then fires TextChanged, so
    ''' Add ends enabled whenever the selected row's three values are non-empty.
    ''' </summary>
    Private Sub grdModula_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        btnSil.Enabled = True
        btnEkle.Enabled = False
        txtIstasyon.Text = grdListe(grdListe.CurrentRowIndex, 0)
        txtKutu.Text = grdListe(grdListe.CurrentRowIndex, 1)
        txtSiparis.Text = grdListe(grdListe.CurrentRowIndex, 2)
    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
        txtIstasyon.Focus()
    End Sub

    Private Sub btnGetir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetir.Click
        Button_ListeGetir()
    End Sub


    ''' <summary>
    ''' One handler serves all three boxes, so the input panel appears for any of them.
    ''' </summary>
    Private Sub txtIstasyon_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIstasyon.GotFocus, txtKutu.GotFocus, txtSiparis.GotFocus
        inputPanel1.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter refreshes the list with the current filters and then moves focus to the box field.
    ''' Focus cycles from station to box to order and back to station.
    ''' </summary>
    Private Sub txtIstasyon_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIstasyon.KeyDown
        Dim tuslar As Keys
        tuslar = e.KeyCode
        Select Case tuslar
            Case Keys.Enter
                Button_ListeGetir()
                txtKutu.Focus()
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub
    Private Sub txtKutu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKutu.KeyDown
        Dim tuslar As Keys
        tuslar = e.KeyCode
        Select Case tuslar
            Case Keys.Enter
                Button_ListeGetir()
                txtSiparis.Focus()
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled

        End Select
    End Sub
    Private Sub txtSiparis_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSiparis.KeyDown
        Dim tuslar As Keys
        tuslar = e.KeyCode
        Select Case tuslar
            Case Keys.Enter
                Button_ListeGetir()
                txtIstasyon.Focus()
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub
    ''' <summary>
    ''' When focus moves from one box to another, this runs before the next box's GotFocus switches
    ''' the panel back on.
    ''' </summary>
    Private Sub txtIstasyon_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIstasyon.LostFocus, txtKutu.LostFocus, txtSiparis.LostFocus
        inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' The three trims use And, not AndAlso, so all three are always evaluated. For example,
    ''' station "5", box "" and order "A1" keeps Add disabled.
    ''' </summary>
    Private Sub txtIstasyon_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIstasyon.TextChanged, txtKutu.TextChanged, txtSiparis.TextChanged
        btnEkle.Enabled = Not (txtIstasyon.Text.Trim = "") And Not (txtKutu.Text.Trim = "") And Not (txtSiparis.Text.Trim = "")
    End Sub
End Class
End Namespace
