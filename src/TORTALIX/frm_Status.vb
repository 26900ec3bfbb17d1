' Shows a status message window: Show(Message) sets the label text, displays the form and then
' calls Application.DoEvents, so the message is painted before the caller goes on with its own
' work.
Namespace TORTALIX
Public Class frm_Status

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Overloads Sub Show(ByVal Message As String)

        lblStatus.Text = Message
        Me.Show()
        Application.DoEvents()

    End Sub

    Private Sub frm_Status_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed


    End Sub

    Private Sub frm_Status_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing


    End Sub

    Private Sub frm_Status_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
End Namespace
