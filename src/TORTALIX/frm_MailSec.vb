' Shows a grid of mail addresses returned by a web-service call and lets the user mark several of
' them before closing. Clicking a cell or pressing Enter toggles a row's SECILI flag and keeps the
' shared phtEvrak table in step, keyed by row index with the MAIL value. The Select button sets
' blnSecildi, and the Closing handler turns it into the dialog result. Load clears phtEvrak, so
' each opening starts with no marks.
Imports DataGridCustomColumns
Imports System.ComponentModel
Namespace TORTALIX
Public Class frm_MailSec
    ''' <summary>
    ''' Set only by Button_Sec and Button_Cikis; read once in the Closing handler.
    ''' </summary>
    Dim blnSecildi As Boolean = False
    ''' <summary>
    ''' Isaret uses the grid row number directly as an index into the first table of this set.
    ''' </summary>
    Dim ds As DataSet

    Private Sub frm_MailSec_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Closing through the window frame also lands here, and returns Cancel unless Select has
        ' already set the flag.
        If blnSecildi = True Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub frm_MailSec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    Private Sub frm_MailSec_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        GridKolonHazirla()
        MailListe()
        Windows.Forms.Cursor.Current = Cursors.Default
        ' Cleared after the list loads, so marks from an earlier opening of this form do not carry
        ' over.
        phtEvrak = New Hashtable
    End Sub

    Private Sub GridKolonHazirla()
        Try
            Dim pclrAlternate As System.Drawing.Color = mod_Genel.pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()
            Dim clmSecili As New DataGridCustomCheckBoxColumn
            With clmSecili
                .Owner = grdListe
                .HeaderText = ""
                .MappingName = "SECILI"
                ' The two columns split the grid width 6% and 94%; a 300 px grid gives 18 and 282.
                .Width = CInt(grdListe.Width * 6 / 100)
                .AlternatingBackColor = pclrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(clmSecili)
            Dim clmMail As New DataGridCustomTextBoxColumn
            With clmMail
                .Owner = grdListe
                .HeaderText = "Mail"
                .MappingName = "MAIL"
                .Width = CInt(grdListe.Width * 94 / 100)
                .AlternatingBackColor = pclrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(clmMail)
            ' Matches the table name set in MailListe; without that match the style would not
            ' apply.
            grdTableStyle.MappingName = "MAIL"

        Catch hata As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & hata.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub MailListe()
        grdListe.DataSource = Nothing
        ds = WebServisIslem(0, "sp_EB_AlinanSiparisMailSec", "", Nothing)
        ' If the call returns Nothing, the grid stays unbound and the list is empty.
        If ds IsNot Nothing Then
            ds.Tables(0).TableName = "MAIL"
            With ds.Tables(0).DefaultView
                .AllowDelete = False
                grdListe.DataSource = ds.Tables(0).DefaultView
                If grdListe.CurrentRowIndex >= 0 Then
                    grdListe.Select(grdListe.CurrentRowIndex)
                End If
            End With
        End If
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        blnSecildi = False
        Me.Close()
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Keeps the whole row highlighted as the current cell moves.
        grdListe.Select(grdListe.CurrentRowIndex)
    End Sub

    Private Sub Button_Sec()
        blnSecildi = False
        Try
            ' Returns OK only when at least one address is marked; with none it acts like the exit
            ' button.
            blnSecildi = phtEvrak.Count > 0
            Me.Close()
        Catch hata As Exception
        End Try
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_Sec()
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        If e.KeyCode = Keys.Enter AndAlso grdListe.CurrentRowIndex >= 0 Then : Isaret(grdListe.CurrentRowIndex)
        End If
    End Sub

    Private Sub grdListe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdListe.MouseUp
        Dim dtLoc As DataGrid.HitTestInfo
        dtLoc = grdListe.HitTest(e.X, e.Y)
        ' Only clicks on data cells toggle a mark; header and caption clicks are ignored.
        If dtLoc.Type = DataGrid.HitTestType.Cell Then Isaret(dtLoc.Row)

    End Sub

    Private Sub Isaret(ByVal intRow As Integer)
        Dim Row As DataRow = ds.Tables(0).Rows(intRow)
        ' A value of 0 marks the row and 1 unmarks it; any other value matches no case and changes
        ' nothing.
        Select Case Row.Item("SECILI")
            Case 0
                Row.Item("SECILI") = 1 'Seçili
                ' The existing key is removed first because Hashtable.Add throws on a duplicate
                ' key.
                If phtEvrak.ContainsKey(intRow) Then phtEvrak.Remove(intRow)
                phtEvrak.Add(intRow, Row.Item("MAIL"))
            Case 1
                Row.Item("SECILI") = 0 'Seçili değil
                If phtEvrak.ContainsKey(intRow) Then phtEvrak.Remove(intRow)
        End Select
    End Sub

    ''' <summary>
    ''' Shared, so it belongs to the class rather than one form instance, and it keeps its entries
    ''' after the form closes.
    ''' </summary>
    Public Shared phtEvrak As New Hashtable
End Class
End Namespace
