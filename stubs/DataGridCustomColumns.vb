' Stand-in for the DataGridCustomColumns library of the handheld program (grid columns that
' paint alternate rows in another colour). Hands on to the WinForms DataGrid column styles.
Namespace DataGridCustomColumns
    Public Class DataGridCustomTextBoxColumn
        Inherits DataGridTextBoxColumn

        Public Property Owner As DataGrid
        Public Property AlternatingBackColor As Color = SystemColors.Window

        Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
            If rowNum Mod 2 = 1 Then backBrush = New SolidBrush(AlternatingBackColor)
            MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
        End Sub
    End Class

    Public Class DataGridCustomCheckBoxColumn
        Inherits DataGridBoolColumn

        Public Property Owner As DataGrid
        Public Property AlternatingBackColor As Color = SystemColors.Window

        Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
            If rowNum Mod 2 = 1 Then backBrush = New SolidBrush(AlternatingBackColor)
            MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
        End Sub
    End Class
End Namespace
