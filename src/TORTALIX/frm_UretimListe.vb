Namespace TORTALIX
''' <summary>
''' Read-only list of the production slips (sp_EB_UretimListeSec); F3 or Çıkış closes it.
''' </summary>
Public Class frm_UretimListe

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.WindowState = intWindowsState

    End Sub

    Private Sub frm_UretimListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_UretimListe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Columns are built before binding because the table style applies only when its mapping
        ' name "URETIM" matches the bound table's name, which UretimListesi sets.
        GridKolonHazirla()
        ' A failed service call closes the form while it is still loading.
        If Not UretimListesi() Then
            Me.Close()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Selecting the current row on every cell move highlights the whole row instead of a
        ' single cell.
        grdListe.Select(grdListe.CurrentRowIndex)
    End Sub

    Private Sub KolonEkle(ByVal strBaslik As String, ByVal strKolon As String, ByVal intYuzde As Integer, ByVal blnSaga As Boolean, ByVal strFormat As String)
        Dim kolon As New DataGridCustomColumns.DataGridCustomTextBoxColumn
        With kolon
            .Owner = grdListe
            .HeaderText = strBaslik
            .MappingName = strKolon
            If blnSaga Then .Alignment = HorizontalAlignment.Right
            If strFormat <> "" Then .Format = strFormat
            ' Widths are percentages of the grid width, so a 240-pixel grid gives a 25% column 60
            ' pixels. The six percentages add up to 112, so the columns together are wider than
            ' the grid.
            .Width = grdListe.Width * intYuzde / 100
            .AlternatingBackColor = pclrAlternate
            .ReadOnly = True
        End With
        grdTableStyle.GridColumnStyles.Add(kolon)
    End Sub

    Private Sub GridKolonHazirla()
        Try
            grdTableStyle.GridColumnStyles.Clear()
            KolonEkle("Seri", "EVRAK SERI", 10, False, "")
            KolonEkle("No", "EVRAK NO", 12, True, "")
            KolonEkle("Tarih", "TARIH", 25, False, "dd.MM.yyyy")
            KolonEkle("İş Emri", "ISEMRI", 25, False, "")
            KolonEkle("Kodu", "STOK KODU", 25, False, "")
            KolonEkle("Miktar", "MIKTAR", 15, True, "")
            grdTableStyle.MappingName = "URETIM"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & _
                   "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Function UretimListesi() As Boolean
        ' Unbinding first means a failed call leaves the grid empty rather than showing the
        ' previous list.
        grdListe.DataSource = Nothing

        Dim ds As DataSet = WebServisIslem(0, "sp_EB_UretimListeSec", "", Nothing)

        If ds IsNot Nothing Then
            ' This name must equal grdTableStyle.MappingName, or the custom columns are not used.
            ds.Tables(0).TableName = "URETIM"

            Dim dtView As DataView = ds.Tables(0).DefaultView
            ' Blocking deletes on the view, together with the read-only columns, keeps the grid
            ' view-only.
            dtView.AllowDelete = False

            grdListe.DataSource = dtView

            ' CurrentRowIndex is -1 when the result has no rows, so selection is skipped but the
            ' method still returns True.
            If grdListe.CurrentRowIndex >= 0 Then
                grdListe.Select(grdListe.CurrentRowIndex)
            End If
            Return True
        Else
            Return False
        End If
    End Function

End Class
End Namespace
