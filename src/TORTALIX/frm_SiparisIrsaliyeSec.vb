' Shows the rows of the shared DataSet ds in a read-only grid so the user can pick one, and hands
' the pick back through the shared fields pstrEvrakSeri and pintEvrakNo. The caller must fill ds
' before the form loads. A double-click, the Enter key or the select button copies the current
' row's first two columns and closes the form. The Closing handler turns the blnSecildi flag into
' DialogResult OK or Cancel.
Namespace TORTALIX
Public Class frm_SiparisIrsaliyeSec
    ''' <summary>
    ''' Load reads only ds.Tables(0), so ds must hold at least one table before the form is shown.
    ''' </summary>
    Public Shared ds As DataSet
    Public Shared pstrEvrakSeri As String = ""
    Public Shared pintEvrakNo As Integer = 0
    ''' <summary>
    ''' Only Button_Sec sets this True. Closing reads it on every close path, including the window's
    ''' own close button, where it stays False.
    ''' </summary>
    Dim blnSecildi As Boolean = False

    Private Sub frm_SiparisListe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'formun kapandığı yer
        If blnSecildi Then
            ' Setting DialogResult here, rather than where the form is closed, gives the caller OK
            ' only after a successful selection.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub frm_SiparisIrsaliyeSec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    Private Sub frm_SiparisListe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridKolonHazirla()

        ' Binding the table's DefaultView with AllowDelete off stops rows being deleted from the
        ' grid.
        Dim dvw As DataView = ds.Tables(0).DefaultView
        dvw.AllowDelete = False
        Me.grdListe.DataSource = dvw
        ' CurrentRowIndex is -1 when the table is empty, so the row highlight is skipped then.
        If Me.grdListe.CurrentRowIndex >= 0 Then
            Me.grdListe.Select(Me.grdListe.CurrentRowIndex)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub GridKolonHazirla()
        Try
            Dim clrAlternate As System.Drawing.Color = pclrAlternate
            Dim grdTextColumn1 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim grdTextColumn2 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim grdTextColumn3 As DataGridCustomColumns.DataGridCustomTextBoxColumn

            Me.grdTableStyle.GridColumnStyles.Clear()

            grdTextColumn1 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With grdTextColumn1
                .Owner = Me.grdListe
                .HeaderText = "Seri"
                .MappingName = "EVRAKSERI"
                ' Each of the three columns takes 30% of the grid width, leaving 10% unused. For
                ' example, a 240-wide grid gives 240*30/100 = 72 per column.
                .Width = Me.grdListe.Width * 30 / 100
                .AlternatingBackColor = clrAlternate ' Alternatif Satır renklendirmesi için
                .ReadOnly = True
            End With
            Me.grdTableStyle.GridColumnStyles.Add(grdTextColumn1)


            grdTextColumn2 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With grdTextColumn2
                .Owner = Me.grdListe
                .HeaderText = "No"
                .MappingName = "EVRAKNO"
                .Width = Me.grdListe.Width * 30 / 100
                .AlternatingBackColor = clrAlternate ' Alternatif Satır renklendirmesi için
                .ReadOnly = True
            End With
            Me.grdTableStyle.GridColumnStyles.Add(grdTextColumn2)

            grdTextColumn3 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With grdTextColumn3
                .Owner = Me.grdListe
                .HeaderText = "Satır Sayısı"
                .MappingName = "SATIRSAYISI"
                .Width = Me.grdListe.Width * 30 / 100
                .AlternatingBackColor = clrAlternate ' Alternatif Satır renklendirmesi için
                .ReadOnly = True
            End With
            Me.grdTableStyle.GridColumnStyles.Add(grdTextColumn3)


            Me.grdTableStyle.MappingName = "IRSALIYE" 'grid ile datataplenin tabloname` in aynı olmasına dikkat edilmeli                                
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        ' Cleared so that Closing reports Cancel.
        blnSecildi = False
        Me.Close()
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Selects the whole current row whenever the current cell moves.
        Me.grdListe.Select(Me.grdListe.CurrentRowIndex)
    End Sub

    Private Sub grdListe_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.DoubleClick
        Button_Sec()
    End Sub

    Private Sub Button_Sec()
        ' Reset first so that a failed read leaves the flag False and the form open.
        blnSecildi = False
        Try
            ' Cell indexes 0 and 1 are the Seri and No columns, in the order GridKolonHazirla adds
            ' them. Changing that order changes what is returned.
            pstrEvrakSeri = grdListe.Item(Me.grdListe.CurrentRowIndex, 0).ToString
            ' The cell value is converted implicitly to Integer. A value that cannot convert
            ' throws and lands in the Catch block.
            pintEvrakNo = grdListe.Item(Me.grdListe.CurrentRowIndex, 1)
            blnSecildi = True
            Me.Close()
        Catch ex As Exception
            ' On failure both shared values are cleared and the form stays open, so the caller
            ' never reads a partial selection.
            pstrEvrakSeri = ""
            pintEvrakNo = 0
        End Try
    End Sub

    Private Sub btnSec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_Sec()
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button_Sec()
        End If
    End Sub
End Class
End Namespace
