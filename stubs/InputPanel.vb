' Stand-in for Microsoft.WindowsCE.Forms.InputPanel, the Windows Mobile soft keyboard.
' A desktop has its own keyboard: the panel only remembers whether the program asked for it.
Namespace Microsoft.WindowsCE.Forms
    Public Class InputPanel
        Public Property Enabled As Boolean
    End Class
End Namespace
