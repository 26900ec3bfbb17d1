' Shows a pick list of rack count documents and returns the number of the one the user chooses.
' The caller sets the four public fields first; Load builds three read-only grid columns, then
' passes those fields to a web service call and binds its first table. If that call returns
' Nothing, the form closes at once. Double-click, Enter or the select button copy the current
' row's third column into pintEvrakNo and close. Closing then sets DialogResult to OK or Cancel
' from blnSecildi.
Imports DataGridCustomColumns
Namespace TORTALIX
Public Class frm_DepoPLRSayimListe

    ''' <summary>
    ''' Input filter, and the output after OK: set to the chosen row's NO value, or reset to 0 if
    ''' reading that cell fails.
    ''' </summary>
    Public pintEvrakNo As Integer = 0
    Public pintDepo As Integer = 0
    Public pstrRaf As String = ""
    Public pblnSayim As Boolean = False
    ''' <summary>
    ''' Set to True only after a row value was read; Closing turns it into the DialogResult.
    ''' </summary>
    Dim blnSecildi As Boolean = False

    ''' <summary>
    ''' Runs on every close path, so exit, F3, a failed load or the window's close box all give
    ''' Cancel unless a selection succeeded.
    ''' </summary>
    Private Sub frm_DepoPLRSayimListe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If blnSecildi Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Sub New()
        MyBase.New()
        InitializeComponent()
        Me.WindowState = intWindowsState
    End Sub

    Private Sub frm_DepoPLRSayimListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            Call Button_Cikis()
        End If
    End Sub

    Private Sub frm_DepoPLRSayimListe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Columns are built before binding so the style mapped to "RAF" is ready when the renamed
        ' table is bound.
        Call GridKolonHazirla()
        If Not DepoRafSayimListesi() Then
            Me.Close()
        End If
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub GridKolonHazirla()
        Try
            Dim kolorderno As DataGridCustomTextBoxColumn
            Dim kolikinciAlt As DataGridCustomTextBoxColumn
            Dim kolbarkod As DataGridCustomTextBoxColumn
            Dim clr As System.Drawing.Color = pclrAlternate
            Me.grdTableStyle.GridColumnStyles.Clear()
            kolbarkod = New DataGridCustomTextBoxColumn()
            With kolbarkod
                .Owner = Me.grdListe
                .HeaderText = "Depo"
                .MappingName = "DEPO"
                ' Widths are percentages of the grid width at build time and add up to 85%; a
                ' 240-pixel grid gives 72, 84 and 48 pixels.
                .Width = (30 * Me.grdListe.Width) / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            Me.grdTableStyle.GridColumnStyles.Add(kolbarkod)

            kolorderno = New DataGridCustomTextBoxColumn()
            With kolorderno
                .Owner = Me.grdListe
                .HeaderText = "Raf"
                .MappingName = "RAF"
                .Width = (35 * Me.grdListe.Width) / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            Me.grdTableStyle.GridColumnStyles.Add(kolorderno)

            kolikinciAlt = New DataGridCustomTextBoxColumn()
            With kolikinciAlt
                .Owner = Me.grdListe
                .HeaderText = "No"
                .MappingName = "NO"
                .Width = (20 * Me.grdListe.Width) / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            Me.grdTableStyle.GridColumnStyles.Add(kolikinciAlt)

            ' The style applies only to a bound table named "RAF", which DepoRafSayimListesi sets
            ' by renaming the result table.
            Me.grdTableStyle.MappingName = "RAF"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" + vbCrLf + "Mesaj:" + ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

 
    Private Function DepoRafSayimListesi() As Boolean
        Dim dsListe As DataSet
        ' Values are positional and must follow the order of the pipe-separated names in
        ' strDegisken.
        Dim ArrDegisken(3) As Object
        Dim strDegisken As String = "@EVRAKNO|@DEPO|@RAF|@SAYIM"

        ArrDegisken(0) = pintEvrakNo
        ArrDegisken(1) = pintDepo
        ArrDegisken(2) = pstrRaf
        ArrDegisken(3) = pblnSayim


        ' Unbinding first leaves the grid empty when the call returns Nothing.
        Me.grdListe.DataSource = Nothing
        dsListe = WebServisIslem(0, "sp_EB_RafSayimEvrakSec", strDegisken, ArrDegisken)
        If Not dsListe Is Nothing Then
            dsListe.Tables(0).TableName = "RAF"
            Dim dvList As DataView = dsListe.Tables(0).DefaultView
            dvList.AllowDelete = False
            Me.grdListe.DataSource = dvList
            ' CurrentRowIndex is -1 when the list has no rows, so nothing is selected then.
            If Me.grdListe.CurrentRowIndex >= 0 Then Me.grdListe.Select(Me.grdListe.CurrentRowIndex)
            Return True
        End If
        Return False
    End Function

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Call Button_Cikis()
    End Sub
    Private Sub Button_Cikis()
        ' Clearing the flag makes Closing report Cancel.
        blnSecildi = False
        Me.Close()
    End Sub
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Keeps the whole current row highlighted as the cell moves, so the row that Enter or
        ' double-click picks is visible.
        Me.grdListe.Select(Me.grdListe.CurrentRowIndex)
    End Sub

    Private Sub grdListe_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.DoubleClick
        Call Button_Sec()
    End Sub

    Private Sub Button_Sec()
        blnSecildi = False
        Try
            ' Index 2 is the NO column. If there is no current row or the value can't convert to
            ' Integer, this throws, blnSecildi stays False and the form stays open.
            pintEvrakNo = Me.grdListe(Me.grdListe.CurrentRowIndex, 2)
            blnSecildi = True
            Me.Close()
        Catch ex As Exception
            pintEvrakNo = 0
        End Try
    End Sub
    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Call Button_Sec()
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Button_Sec()
        End If
    End Sub

End Class
End Namespace
