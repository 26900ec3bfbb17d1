' Shows a pick list of rows returned by the sp_EB_IrsaliyeSec_2 stored procedure and hands the
' chosen row back to the caller. The caller sets the public filter fields before showing the form.
' Load builds the grid columns, then fetches and binds the rows. Double-click, Enter or the select
' button copies series, number and account code into the public fields and closes the form.
' Closing turns the selection flag into OK or Cancel, so the caller should read the fields only
' after OK.
Namespace TORTALIX
Partial Public Class frm_MalKabulListe
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' These fields serve both ways: pstrEvrakSeri and pstrCariKodu filter the query and are then
    ''' overwritten with the chosen row. pintEvrakNo is only an output, and pstrBarkod is only an
    ''' input.
    ''' </summary>
    Public pstrEvrakSeri As String = ""
    Public pintEvrakNo As Integer = 0
    Public pstrCariKodu As String = ""
    Public pstrBarkod As String = ""
    ''' <summary>
    ''' Set True only after Button_Sec has read every value without error. Any other close leaves it
    ''' False.
    ''' </summary>
    Private blnSecildi As Boolean = False

    ''' <summary>
    ''' Runs on every way the form can close, including the title-bar close, so an unselected close
    ''' always ends as Cancel.
    ''' </summary>
    Private Sub frm_MalKabulListe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If blnSecildi = True Then
            'Fatura Seçilmiş
            DialogResult = DialogResult.OK
        Else
            DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub frm_MalKabulListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F3 does the same as the exit button.
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    Private Sub frm_MalKabulListe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The column styles are built first. Their table style only takes effect once
        ' IrsaliyeListe names the bound table "STOKHAR".
        GridKolonHazirla()
        IrsaliyeListe()
        'Normal Cursor
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub GridKolonHazirla()
        Dim pclrAlternate As Color
        Dim lTextSeri As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim lTextAdi As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim lTextTutar As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim lTextTarih As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim lTextSiraNo As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim lTextCariKodu As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Try
            pclrAlternate = mod_Genel.pclrAlternate

            grdTableStyle.GridColumnStyles.Clear()

            '********************************************************************
            lTextSeri = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With lTextSeri
                .Owner = grdListe
                .HeaderText = "Seri"
                .MappingName = "SERI"
                ' Widths are percentages of the grid width and add up to 150%, so the grid scrolls
                ' sideways. For a 200-pixel grid the widths are 30, 40, 50, 60, 80 and 40.
                .Width = grdListe.Width * 15 / 100
                .AlternatingBackColor = pclrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(lTextSeri)

            '********************************************************************
            lTextSiraNo = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With lTextSiraNo
                .Owner = grdListe
                .HeaderText = "No"
                .MappingName = "SIRA NO"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = pclrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(lTextSiraNo)

            '********************************************************************
            lTextTarih = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With lTextTarih
                .Owner = grdListe
                .HeaderText = "Tarih"
                .MappingName = "TARIH"
                .Format = "dd.MM.yyyy"
                .Width = grdListe.Width * 25 / 100
                .AlternatingBackColor = pclrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(lTextTarih)

            '********************************************************************
            lTextCariKodu = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With lTextCariKodu
                .Owner = grdListe
                .HeaderText = "Cari"
                .MappingName = "CARI KODU"
                .Width = grdListe.Width * 30 / 100
                .AlternatingBackColor = pclrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(lTextCariKodu)

            '********************************************************************
            lTextAdi = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With lTextAdi
                .Owner = grdListe
                .HeaderText = "Cari Adı"
                .MappingName = "CARI ADI"
                .Width = grdListe.Width * 40 / 100
                .AlternatingBackColor = pclrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(lTextAdi)

            lTextTutar = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With lTextTutar
                .Owner = grdListe
                .HeaderText = "Tutar"
                .MappingName = "TUTAR"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = pclrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(lTextTutar)

            ' This must match the table name set in IrsaliyeListe, or the grid falls back to
            ' default columns.
            grdTableStyle.MappingName = "STOKHAR"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub IrsaliyeListe()
        Dim pkepStokHarSelect As DataSet
        Dim objparameters() As Object
        Dim sparameters As String
        ' ReDim(7) gives eight slots. They are filled by position, so each index must line up with
        ' the matching name in the pipe-separated list.
        ReDim objparameters(7)
        sparameters = "@TIP|@CINS|@NORMALIADE|@EVRAKTIP|@SERI|@CARICINS|@CARIKODU|@BARKOD"
        objparameters(0) = 0
        objparameters(1) = 0
        objparameters(2) = 0
        ' The document type filter is fixed at 13. Only the series, account code and barcode come
        ' from the caller.
        objparameters(3) = 13
        objparameters(4) = pstrEvrakSeri
        objparameters(5) = 0
        objparameters(6) = pstrCariKodu
        objparameters(7) = pstrBarkod
        ' The old binding is cleared first, so if the call returns Nothing the grid stays empty
        ' instead of showing stale rows.
        grdListe.DataSource = Nothing
        pkepStokHarSelect = WebServisIslem(0, "sp_EB_IrsaliyeSec_2", sparameters, objparameters)
        If Not pkepStokHarSelect Is Nothing Then

            pkepStokHarSelect.Tables(0).TableName = "STOKHAR"

            Dim City As DataView
            City = pkepStokHarSelect.Tables(0).DefaultView()
            ' Stops the user from removing rows from the list with the Delete key.
            City.AllowDelete = False
            grdListe.DataSource = City
            'Yeni Eklenen
            If grdListe.CurrentRowIndex >= 0 Then
                grdListe.Select(grdListe.CurrentRowIndex)
            End If
            'Bitti
        End If
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        blnSecildi = False
        Me.Close()
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Highlights the whole row whenever the current cell moves.
        grdListe.Select(grdListe.CurrentRowIndex)
    End Sub


    Private Sub grdListe_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.DoubleClick
        Button_Sec()
    End Sub
    Private Sub Button_Sec()
        blnSecildi = False

        Try
            ' Cells are read by column position in the style order built in GridKolonHazirla: 0 is
            ' Seri, 1 is No, 3 is Cari. Reordering those columns changes what is returned.
            pstrEvrakSeri = grdListe.Item(grdListe.CurrentRowIndex, 0).ToString
            ' A DBNull or non-numeric value, or a missing current row, throws here. The catch
            ' resets series and number, and the form stays open.
            pintEvrakNo = CType(grdListe.Item(grdListe.CurrentRowIndex, 1), Integer)
            pstrCariKodu = grdListe.Item(grdListe.CurrentRowIndex, 3).ToString
            blnSecildi = True
            Me.Close()
        Catch ex As Exception
            pstrEvrakSeri = ""
            pintEvrakNo = 0
        End Try
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_Sec()
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        ' Enter in the grid confirms the current row, the same as double-click.
        If e.KeyCode = Keys.Enter Then
            Button_Sec()
        End If
    End Sub
End Class
End Namespace
