' Shows rows returned by WebServisIslem for the filter values in the public fields, and lets the
' user tick rows with Enter or a click on a cell. Each ticked row is kept in phtEvrak, keyed by
' its row index, with the value "SERI|SIRA NO". The form closes with OK only when at least one row
' is ticked; otherwise it closes with Cancel. Callers set the filter fields before showing the
' form and read phtEvrak after it returns OK. Load builds the columns, fetches the rows, and then
' empties phtEvrak.
Imports DataGridCustomColumns

Namespace TORTALIX
Public Class frm_SiparisListe

    Public pstrCari As String = ""

    ''' <summary>
    ''' Holds one entry per ticked row; the caller reads it after the form returns OK.
    ''' </summary>
    Public phtEvrak As New Hashtable

    Public pstrEvrakSeri As String = ""
    Public pintEvrakNo As Integer = 0

    Public pintTip As Integer = 0
    Public pintCins As Integer = 0

    Public pstrBarkod As String = ""

    ''' <summary>
    ''' Closing turns this flag into the DialogResult, so every way of closing the form goes through
    ''' it.
    ''' </summary>
    Private blnSecildi As Boolean = False

    Private ds As DataSet

    Private Sub frm_SiparisListe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Me.blnSecildi Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub frm_SiparisListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F3 does the same as btnCikis, closing the form with Cancel.
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    Private Sub frm_SiparisListe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call GridKolonHazirla()
        Call SiparisListe()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Entries put here by the caller before showing the form are discarded, so every session
        ' starts with no rows ticked.
        phtEvrak = New Hashtable
    End Sub

    ''' <summary>
    ''' Widths are percentages of the grid width that add up to 126%, so the grid scrolls sideways.
    ''' For a 240-pixel grid, the columns come to 14, 36, 48, 60, 96 and 48 pixels.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            Dim clr = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()

            Dim cSecili As New DataGridCustomColumns.DataGridCustomCheckBoxColumn
            With cSecili
                .Owner = grdListe
                .HeaderText = ""
                .MappingName = "SECILI"
                .Width = grdListe.Width * 6 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            Me.grdTableStyle.GridColumnStyles.Add(cSecili)

            Dim cSeri As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With cSeri
                .Owner = grdListe
                .HeaderText = "Seri"
                .MappingName = "SERI"
                .Width = grdListe.Width * 15 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            Me.grdTableStyle.GridColumnStyles.Add(cSeri)

            Dim cSira As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With cSira
                .Owner = grdListe
                .HeaderText = "No"
                .MappingName = "SIRA NO"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            Me.grdTableStyle.GridColumnStyles.Add(cSira)

            Dim cTarih As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With cTarih
                .Owner = Me.grdListe
                .HeaderText = "Tarih"
                .MappingName = "SIPARIS TARIHI"
                .Format = "dd.MM.yyyy"
                .Width = grdListe.Width * 25 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            Me.grdTableStyle.GridColumnStyles.Add(cTarih)

            Dim cCariadi As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With cCariadi
                .Owner = Me.grdListe
                .HeaderText = "Cari Adı"
                .MappingName = "CARI ADI"
                .Width = grdListe.Width * 40 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            Me.grdTableStyle.GridColumnStyles.Add(cCariadi)

            Dim cMiktar As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With cMiktar
                .Owner = Me.grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Alignment = HorizontalAlignment.Right
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            Me.grdTableStyle.GridColumnStyles.Add(cMiktar)

            ' This must match the TableName that SiparisListe gives the fetched table, or the grid
            ' ignores these column styles.
            grdTableStyle.MappingName = "SIPARIS"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub SiparisListe()
        Dim strParam As String = ""
        ' New Object(4) makes five slots, one for each name added to strParam below, in the same
        ' order.
        Dim objVal() As Object = New Object(4) {}

        strParam &= "@CARI"
        objVal(0) = pstrCari

        strParam &= "|@SERI"
        objVal(1) = pstrEvrakSeri

        strParam &= "|@TIP"
        objVal(2) = pintTip

        strParam &= "|@CINS"
        objVal(3) = pintCins

        ' strParam is now "@CARI|@SERI|@TIP|@CINS|@BARKOD", and its names line up with objVal(0)
        ' to objVal(4).
        strParam &= "|@BARKOD"
        objVal(4) = pstrBarkod

        ' The grid is unbound before the fetch, so it stays empty when no DataSet comes back.
        grdListe.DataSource = Nothing

        ds = WebServisIslem(0, "sp_EB_SiparisSec_6", strParam, objVal)
        If Not ds Is Nothing Then
            ds.Tables(0).TableName = "SIPARIS"
            Dim dv As DataView = ds.Tables(0).DefaultView
            ' Users cannot remove rows from the bound view through the grid.
            dv.AllowDelete = False
            grdListe.DataSource = dv
            If Me.grdListe.CurrentRowIndex >= 0 Then
                Me.grdListe.Select(grdListe.CurrentRowIndex)
            End If
        End If
    End Sub

#Region " Çıkış "

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Call Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        Me.blnSecildi = False
        Me.Close()
    End Sub

#End Region

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdListe.CurrentCellChanged
        ' Selects the whole row, so the highlight follows the current cell.
        Me.grdListe.Select(Me.grdListe.CurrentRowIndex)
    End Sub

    Private Sub Button_Sec()
        ' A failure before Close leaves the flag False, so the form then reports Cancel.
        Me.blnSecildi = False
        Try
            ' Returns OK only when at least one row is ticked; an empty selection closes as
            ' Cancel.
            Me.blnSecildi = phtEvrak.Count > 0
            Me.Close()
        Catch ex As Exception
            ' On an exception, the series and number fields are reset to their empty defaults.
            pstrEvrakSeri = ""
            pintEvrakNo = 0
        End Try
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Call Button_Sec()
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Isaret(grdListe.CurrentRowIndex)
        End If
    End Sub

    Private Sub grdListe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdListe.MouseUp
        Dim ht As DataGrid.HitTestInfo = Me.grdListe.HitTest(e.X, e.Y)
        ' Only clicks on data cells change a tick; clicks on headers and borders are ignored.
        If ht.Type = DataGrid.HitTestType.Cell Then
            Call Isaret(ht.Row)
        End If
    End Sub

    Private Sub Isaret(ByVal intRow As Integer)
        ' Ignores row indexes outside the fetched table, such as -1 when the grid has no current
        ' row.
        If ds Is Nothing OrElse intRow < 0 OrElse intRow >= ds.Tables(0).Rows.Count Then Exit Sub
        Dim row As DataRow = ds.Tables(0).Rows(intRow)
        Dim cel As Object = row("SECILI")
        ' Values other than 0 or 1 leave both the row and phtEvrak unchanged.
        If cel = 0 Then
            row("SECILI") = 1
            ' Hashtable.Add throws on a duplicate key, so any old entry is removed first. For
            ' example, ticking row 3 with SERI "A" and SIRA NO 12 stores key 3 with the value
            ' "A|12".
            If Me.phtEvrak.ContainsKey(intRow) Then Me.phtEvrak.Remove(intRow)
            Me.phtEvrak.Add(intRow, row("SERI") & "|" & row("SIRA NO"))
        ElseIf cel = 1 Then
            row("SECILI") = 0
            ' Unticking drops the row's entry, so phtEvrak.Count goes back down and Button_Sec can
            ' report Cancel again.
            If Me.phtEvrak.ContainsKey(intRow) Then Me.phtEvrak.Remove(intRow)
        End If
    End Sub
End Class
End Namespace
