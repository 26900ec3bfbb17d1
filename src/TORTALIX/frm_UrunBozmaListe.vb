' Shows a pick list of document rows for the series in pstrEvrakSeri and returns the chosen
' document number to the caller. On Load, GridKolonHazirla builds the column styles, then
' UrunBozmaVirmanListesi fills the grid from the web service; if no DataSet comes back, the form
' closes at once. The select button, Enter and double-click all go through Button_Sec, which
' copies grid column 1 into pintEvrakNo and sets blnSecildi. Closing turns that flag into
' DialogResult OK or Cancel, so the caller checks the dialog result before reading pintEvrakNo.
#Region "Imports"

Imports System.Drawing
Imports System.Windows.Forms

#End Region

Namespace TORTALIX
Public Class frm_UrunBozmaListe
#Region "Tanımlamalar"

    ''' <summary>
    ''' Result for the caller; set to 0 when reading the current row fails.
    ''' </summary>
    Friend pintEvrakNo As Integer = 0
    Friend pstrEvrakSeri As String = ""
    ''' <summary>
    ''' The only input to the Closing handler; every close path except a successful selection leaves
    ''' it False.
    ''' </summary>
    Private blnSecildi As Boolean = False

#End Region

#Region "Form"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.WindowState = intWindowsState
        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Runs on every close, including F3, the exit button, the window's close box and the close in
    ''' Load, so the dialog result is decided here once.
    ''' </summary>
    Private Sub frm_UrunBozmaListe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If blnSecildi = True Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

#End Region

#Region "Form Event"  ' KeyDown,Load ve Resize eventleri...

    Private Sub frm_UrunBozmaListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Form Keydown Function Kısmı
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    Private Sub frm_UrunBozmaListe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Form Load Kısmı
        GridKolonHazirla()
        ' A missing DataSet closes the form during Load; Closing then reports Cancel because
        ' blnSecildi is still False.
        If Not UrunBozmaVirmanListesi() Then
            Me.Close()
        End If
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Button Event"

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_Sec()
    End Sub

#End Region

#Region "Buttons - Fonksiyonlar"

    Private Sub Button_Cikis()
        blnSecildi = False
        Me.Close()
    End Sub

    Private Sub Button_Sec()
        ' Cleared first so a failed read below cannot leave True from an earlier attempt.
        blnSecildi = False
        Try
            ' Index 1 is the second column style added in GridKolonHazirla ("EVRAK NO"), so the
            ' column order there must not change; with an empty grid CurrentRowIndex is -1, the
            ' read throws, and the form stays open.
            pintEvrakNo = grdListe.Item(grdListe.CurrentRowIndex, 1) 'DataGrid'te EvrakNo'nun olduğu kolon 2. kolon
            blnSecildi = True
            Me.Close()
        Catch ex As Exception
            pintEvrakNo = 0
        End Try
    End Sub

#End Region

#Region "Grid Event"

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button_Sec()
        End If
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Highlights the whole current row whenever the current cell moves, so the grid behaves as
        ' a row picker.
        grdListe.Select(grdListe.CurrentRowIndex)
    End Sub

    Private Sub grdListe_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.DoubleClick
        Button_Sec()
    End Sub

#End Region

#Region "Grid Format - Ayarlamalar"

    ''' <summary>
    ''' MappingName values must match the column names returned by the stored procedure, or those
    ''' columns show empty.
    ''' </summary>
    Private Sub GridKolonHazirla()
        'DataGrid Ayarlamaları
        Try
            'Alternate Color
            Dim clrAlternate As Color = pclrAlternate

            '***************** Stok Kodları -- Başlangıç
            grdTableStyle.GridColumnStyles.Clear()


            ' The order of Add calls fixes the column indexes that Button_Sec relies on.
            Dim boolEvrakSeriStyle As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With boolEvrakSeriStyle
                .Owner = grdListe
                .HeaderText = "Seri"
                .MappingName = "EVRAK SERI"
                ' Widths are percentages of the grid width, converted to Integer; for a 245 px
                ' grid, 245*10/100 = 24.5 gives 24. The visible columns total 10+10+25+20+25+15 =
                ' 105 percent.
                .Width = grdListe.Width * 10 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(boolEvrakSeriStyle)

            Dim intEvrakNoStyle As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With intEvrakNoStyle
                .Owner = grdListe
                .HeaderText = "No"
                .MappingName = "EVRAK NO"
                .Alignment = HorizontalAlignment.Right
                .Width = grdListe.Width * 10 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(intEvrakNoStyle)

            Dim dtTarihStyle As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With dtTarihStyle
                .Owner = grdListe
                .HeaderText = "Tarih"
                .MappingName = "TARIH"
                .Format = "dd.MM.yyyy"
                .Width = grdListe.Width * 25 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dtTarihStyle)

            Dim strDepoStyle As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With strDepoStyle
                .Owner = grdListe
                .HeaderText = "Depo"
                .MappingName = "DEPO"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(strDepoStyle)

            Dim strStokKoduStyle As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With strStokKoduStyle
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                .Width = grdListe.Width * 25 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(strStokKoduStyle)

            Dim strStokAdiStyle As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With strStokAdiStyle
                .Owner = grdListe
                .HeaderText = "Stok"
                .MappingName = "STOK ADI"
                ' Width 0 keeps STOK ADI in the style set but not visible.
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(strStokAdiStyle)

            Dim intStokMiktarStyle As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With intStokMiktarStyle
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Alignment = HorizontalAlignment.Right
                .Width = grdListe.Width * 15 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(intStokMiktarStyle)


            '***************** Stok Kodları -- Bitiş

            'Tablolar
            grdTableStyle.MappingName = "STOKHAR"

        Catch ex As Exception
            ' The error is only shown; Load still goes on to call the service.
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & _
                   "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")

        End Try
    End Sub

#End Region

#Region "Servis haberleşmesi"
    Private Function UrunBozmaVirmanListesi() As Boolean

        Dim objParameter(1) As Object
        ' Names are pipe-separated and must be in the same order as objParameter.
        Dim strParameterName As String = "@EVRAKSERI|@EVRAKNO"

        objParameter(0) = pstrEvrakSeri
        ' @EVRAKNO is always sent as 0, so only the series changes between calls.
        objParameter(1) = 0

        ' Unbinds the old data before the new request, so a failed call leaves the grid empty.
        grdListe.DataSource = Nothing

        Dim ds As DataSet = WebServisIslem(0, "sp_EB_UrunBozmaVirmanSec", strParameterName, objParameter)

        If ds IsNot Nothing Then
            ' Renamed to match grdTableStyle.MappingName; without this the custom column styles
            ' are not applied to the table.
            ds.Tables(0).TableName = "STOKHAR"

            Dim dtView As DataView = ds.Tables(0).DefaultView
            ' Stops rows from being deleted through the grid.
            dtView.AllowDelete = False

            grdListe.DataSource = dtView

            ' An empty result still returns True, so the dialog stays open with an empty grid.
            If grdListe.CurrentRowIndex >= 0 Then
                grdListe.Select(grdListe.CurrentRowIndex)
            End If
            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Class
End Namespace
