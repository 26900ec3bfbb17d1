' Password prompt whose correct entry leads to an exit-confirmation dialog that can end the
' application. Typing enables the OK button, and Enter or OK runs Button_Tamam. It passes the text
' through mod_Genel.Sifrele and fetches a stored user record through mod_Genel.WebServisIslem. It
' then compares the two values. The on-screen input panel is enabled while the text box has focus
' and disabled when it loses focus.
Namespace TORTALIX
Public Class frm_Password

    Public Sub New()
        InitializeComponent()
        ' The shared integer in mod_Genel is cast straight to FormWindowState, so it must hold one
        ' of that enum's values.
        Me.WindowState = CType(mod_Genel.intWindowsState, System.Windows.Forms.FormWindowState)
    End Sub

    Private Sub frm_Password_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                Me.Close()
        End Select
    End Sub

    Private Sub frm_Password_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtPassword.Text = ""
        Me.txtPassword.Focus()
    End Sub

    Private Sub btnTamam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTamam.Click
        Button_Tamam()
    End Sub

    Private Sub txtPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.GotFocus
        Me.inputPanel1.Enabled = True
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        ' Whitespace-only text still enables the button; Button_Tamam rejects it through its Trim
        ' check.
        If txtPassword.TextLength > 0 Then
            Me.btnTamam.Enabled = True
        Else
            Me.btnTamam.Enabled = False
        End If
    End Sub

    Private Sub btnVazgec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVazgec.Click
        Me.Close()
    End Sub

    Private Sub txtPassword_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Tamam()
            Case Keys.Escape
                ' Escape toggles the input panel, so the on-screen keyboard can be hidden without
                ' leaving the text box.
                Me.inputPanel1.Enabled = Not Me.inputPanel1.Enabled
        End Select
    End Sub


    Private Sub Button_Tamam()
        ' Input that is empty after trimming does nothing, so no web service call is made.
        If Me.txtPassword.Text.Trim.Length = 0 Then Exit Sub

        Me.btnTamam.Focus()
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim dtK As DataSet
        Dim Parametre_ As Object()
        Dim parametre As String
        Dim Sifre As String
        Sifre = mod_Genel.Sifrele(txtPassword.Text)
        ' The parameter names are joined with "|" into "@NO|@ADI", and their values sit at
        ' matching indexes of Parametre_: index 0 holds 1 and index 1 holds "SRV". Names and
        ' values must keep the same count and order.
        parametre = "" : ReDim Parametre_(1)
        parametre = parametre & "@NO" : Parametre_(0) = 1
        parametre = parametre & "|@ADI" : Parametre_(1) = "SRV"
        dtK = mod_Genel.WebServisIslem(0, "sp_EB_KullaniciSec", parametre, Parametre_)

        If IsNothing(dtK) = False Then
            If dtK.Tables(0).Rows.Count > 0 Then
                ' Only the first returned row is checked, comparing the transformed input against
                ' its SIFRE column.
                If Sifre = dtK.Tables(0).Rows(0)("SIFRE") Then
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    ' Only a Yes answer exits; No falls through to the reset at the end.
                    If MsgBox("Programdan çıkılsın mı?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, Microsoft.VisualBasic.MsgBoxStyle), "Çıkış") = MsgBoxResult.Yes Then
                        Me.inputPanel1.Enabled = False
                        Application.Exit()
                        Exit Sub
                    End If
                Else
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    MsgBox("Yanlış şifre!", CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Microsoft.VisualBasic.MsgBoxStyle), "UYARI")
                End If
            Else
                Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Kullanıcı bulunamadı!", CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Microsoft.VisualBasic.MsgBoxStyle), "UYARI")
            End If
        Else
            ' A Nothing result from the web service exits the application at once, with no
            ' message.
            Me.inputPanel1.Enabled = False
            Application.Exit()
            Exit Sub
        End If
        ' Runs after a wrong password, an unknown user or a declined exit, leaving the box empty
        ' for another attempt.
        Me.txtPassword.Text = ""
        Me.txtPassword.Focus()
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub


    Private Sub txtPassword_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.LostFocus
        Me.inputPanel1.Enabled = False
    End Sub

End Class
End Namespace
