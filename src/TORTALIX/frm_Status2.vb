' Shows a progress window with a message, a "Value/Max" counter and a matching bar, then repaints
' it immediately.
Namespace TORTALIX
Public Class frm_Status2

    Public Overloads Sub Show(ByVal Message As String, ByVal Value As Integer, ByVal Max As Integer)
        Me.lblStatus.Text = Message
        Me.lblSayi.Text = String.Format("{0}/{1}", Value, Max)
        Me.prgBar.Maximum = Max
        Me.prgBar.Minimum = 0
        ' Value must lie between 0 and Max.
        Me.prgBar.Value = Value
        MyBase.Show()
        ' Lets the form repaint while the caller's work keeps the UI thread busy.
        Application.DoEvents()
    End Sub

End Class
End Namespace
