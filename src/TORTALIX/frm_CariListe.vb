' Shows a read-only grid of records returned by the "sp_EB_CariSec_1" web service call and lets
' the user pick one by double-click, Enter or the select button. The caller sets pstrKodu and
' pintTip before showing the form. On load, the grid columns are built first and then the data is
' fetched and bound. A successful pick copies four columns of the current row into the public
' fields and closes the form. The Closing handler turns the shared blnSecildi flag into OK or
' Cancel.
Imports DataGridCustomColumns

Namespace TORTALIX
Partial Public Class frm_CariListe

    Public pstrKodu As String = "" 'Cari Kodu
    Public pstrUnvani As String = "" 'Cari İsmi
    Public pintDvzCinsi As Integer = 0 'Dövz cinsi
    Public pintOdemePlani As Integer = 0 'Ödeme Planı 
    Public pintTip As Integer = -1

    ''' <summary>
    ''' Set to True only after all four output fields have been read. Closing relies on it to choose
    ''' the DialogResult.
    ''' </summary>
    Private blnSecildi As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs for every way of closing: F3, the exit button, the select path and the window box.
    ''' DialogResult therefore depends only on whether a pick succeeded.
    ''' </summary>
    Private Sub frm_CariListe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If blnSecildi = True Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub frm_CariListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    Private Sub frm_CariListe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GridKolonHazirla()
        CariListe()

        'Mouse cursorunu normale çevir.
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub GridKolonHazirla()
        Try
            Dim dtg As DataGridCustomTextBoxColumn
            Dim dtg2 As DataGridCustomTextBoxColumn
            Dim dtg3 As DataGridCustomTextBoxColumn
            Dim dtg4 As DataGridCustomTextBoxColumn

            Dim pclrAlternate As Color = mod_Genel.pclrAlternate

            ' Clearing first keeps the columns from being added twice if this runs again.
            grdTableStyle.GridColumnStyles.Clear()

            'Kodu
            dtg2 = New DataGridCustomTextBoxColumn
            With dtg2
                .Owner = grdCari
                .HeaderText = "Cari Kodu"
                .MappingName = "KODU"
                ' The width is a share of the grid's width at load time. For example, a 200-wide
                ' grid gives 60 here and 120 for the name column.
                .Width = CInt(grdCari.Width * 30 / 100)
                .AlternatingBackColor = pclrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dtg2)

            'Ünvanı
            dtg4 = New DataGridCustomTextBoxColumn
            With dtg4
                .Owner = grdCari
                .HeaderText = "Ünvanı"
                .MappingName = "ISMI"
                .Width = CInt(grdCari.Width * 60 / 100)
                .AlternatingBackColor = pclrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dtg4)

            'Dvz
            dtg = New DataGridCustomTextBoxColumn
            With dtg
                .Owner = grdCari
                .HeaderText = "Dvz"
                .MappingName = "DOVIZ"
                ' A zero width hides the column but keeps its position, so Button_Sec can still
                ' read it as column 2.
                .Width = 0
                .AlternatingBackColor = pclrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dtg)

            'Ödeme Planı
            dtg3 = New DataGridCustomTextBoxColumn
            With dtg3
                .Owner = grdCari
                .HeaderText = "Ödeme Pl."
                .MappingName = "ODEME PLANI"
                .Width = 0
                .AlternatingBackColor = pclrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dtg3)

            ' Must match the table name set in CariListe, or this style is not applied to the
            ' bound view.
            grdTableStyle.MappingName = "CARI"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "HATA")
        End Try
    End Sub

    Private Sub CariListe()
        ' Declares two elements, 0 and 1, which pair in order with the two '|'-separated names in
        ' vParams.
        Dim myParam(1) As Object
        Dim ds As DataSet
        Dim vParams As String = "@KOD|@TIP"

        myParam(0) = pstrKodu
        myParam(1) = pintTip

        ' Cleared before the call, so a Nothing result leaves an empty grid instead of stale rows.
        grdCari.DataSource = Nothing
        ds = WebServisIslem(0, "sp_EB_CariSec_1", vParams, myParam)
        If Not ds Is Nothing Then
            ds.Tables(0).TableName = "CARI"
            Dim DtView As DataView = ds.Tables(0).DefaultView
            DtView.AllowDelete = False
            grdCari.DataSource = DtView

            ' Highlights the starting row, matching the whole-row selection kept by
            ' CurrentCellChanged.
            If grdCari.CurrentRowIndex >= 0 Then grdCari.Select(grdCari.CurrentRowIndex)
        End If

    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        blnSecildi = False
        Me.Close()
    End Sub

    Private Sub grdCari_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCari.CurrentCellChanged
        grdCari.Select(grdCari.CurrentRowIndex)
    End Sub

    Private Sub grdCari_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCari.DoubleClick
        Button_Sec()
    End Sub

    Private Sub Button_Sec()
        blnSecildi = False

        Try
            ' Column indexes follow the order of addition in GridKolonHazirla: 0 KODU, 1 ISMI, 2
            ' DOVIZ, 3 ODEME PLANI.
            pstrKodu = grdCari.Item(grdCari.CurrentRowIndex, 0).ToString
            pstrUnvani = grdCari.Item(grdCari.CurrentRowIndex, 1).ToString
            pintDvzCinsi = CInt(grdCari.Item(grdCari.CurrentRowIndex, 2))
            pintOdemePlani = CInt(grdCari.Item(grdCari.CurrentRowIndex, 3))
            blnSecildi = True
            Me.Close()
        Catch ex As Exception
            ' The form stays open and blnSecildi stays False. pintDvzCinsi and pintOdemePlani keep
            ' whatever values they already held.
            pstrKodu = ""
            pstrUnvani = ""
        End Try
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_Sec()
    End Sub

    Private Sub grdCari_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdCari.KeyDown
        If e.KeyCode = Keys.Enter Then Button_Sec()
    End Sub
End Class
End Namespace
