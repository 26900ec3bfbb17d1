' Shows a selectable list of payment plans and hands the chosen code back to the caller. On load,
' grid column styles are built first, then rows are fetched through WebServisIslem and bound to
' the grid. Choosing a row, by double-click, Enter or btnSec, stores its code in pstrKodu, raises
' blnSecildi and closes the form. F3 or btnCikis close it with the flag cleared. The Closing
' handler turns that flag into DialogResult OK or Cancel, so the caller should read pstrKodu only
' after OK.
Imports System.Data.SqlServerCe

Imports DataGridCustomColumns

Namespace TORTALIX
Public Class frm_OdemeListe
    Public pstrKodu As String = "" 'CKEB_KODU
    Public pstrAdi As String = "" 'CKEB_ADI

    ''' <summary>
    ''' Set only by a successful choice. Any other way of closing, including the window's own close
    ''' box, leaves it False, which yields Cancel.
    ''' </summary>
    Private blnSecildi As Boolean = False

    Private Sub frm_OdemeListe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If blnSecildi = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub frm_OdemeListe_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    Private Sub frm_OdemeListe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridKolonHazirla()
        OdemePlaniListe()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub GridKolonHazirla()
        Dim clrAlternate As System.Drawing.Color
        Try
            'renklendirme için alttaki alanı değiştiriyoruz
            clrAlternate = pclrAlternate

            With grdTableStyle

                'tablostyle kolon temizleniyor
                .GridColumnStyles.Clear()

                '0 ODEME NO----------------------------------------
                Dim dcNO As New DataGridCustomTextBoxColumn
                With dcNO
                    .Owner = grdListe
                    .HeaderText = "No"                       'Kolon adı
                    .MappingName = "NO"                      'kolo seçim adı/kolon map edeceği field
                    ' Width is an Integer, so the fractional result is rounded: a 240-pixel grid
                    ' gives columns of 48, 96 and 96.
                    .Width = grdListe.Width * 20 / 100 'kolon genişliği
                    .AlternatingBackColor = clrAlternate 'renklendirme için eklendi
                    .ReadOnly = True
                End With
                .GridColumnStyles.Add(dcNO)

                '1 ODEME KODU----------------------------------------
                Dim dcKODU As New DataGridCustomTextBoxColumn
                With dcKODU
                    .Owner = grdListe
                    .HeaderText = "Kodu"                       'Kolon adı
                    .MappingName = "KODU"                      'kolo seçim adı/kolon map edeceği field
                    .Width = grdListe.Width * 40 / 100 'kolon genişliği
                    .AlternatingBackColor = clrAlternate 'renklendirme için eklendi
                    .ReadOnly = True
                End With
                .GridColumnStyles.Add(dcKODU)

                '2 ODEME ADI----------------------------------------
                Dim dcADI As New DataGridCustomTextBoxColumn
                With dcADI
                    .Owner = grdListe
                    .HeaderText = "Adı"                       'Kolon adı
                    .MappingName = "ADI"                      'kolo seçim adı/kolon map edeceği field
                    .Width = grdListe.Width * 40 / 100 'kolon genişliği
                    .AlternatingBackColor = clrAlternate 'renklendirme için eklendi
                    .ReadOnly = True
                End With
                .GridColumnStyles.Add(dcADI)

                ' Must equal the table name set in OdemePlaniListe, or the grid ignores this style
                ' and shows default columns.
                .MappingName = "ODEME"
            End With

        Catch Exp As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbNewLine & "Mesaj:" & Exp.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub OdemePlaniListe()
        Dim ds As DataSet
        Dim vrKriter As String = ""
        Dim outVar() As Object = Nothing
        ' Cleared before the fetch, so if the call returns Nothing the grid stays empty instead of
        ' showing old rows.
        grdListe.DataSource = Nothing

        'WebServis ile kayıtlar aranır
        ds = WebServisIslem(0, "sp_EB_OdemePlaniSec", vrKriter, outVar)

        If ds Is Nothing = False Then
            ds.Tables(0).TableName = "ODEME" 'grid kolon map için adlandırılıyor

            Dim dtable As DataView = ds.Tables(0).DefaultView
            ' Binding a view with AllowDelete off keeps rows from being deleted through the grid.
            dtable.AllowDelete = False

            grdListe.DataSource = dtable

            ' CurrentRowIndex is -1 when no row is current, so the whole-row highlight is applied
            ' only when rows exist.
            If grdListe.CurrentRowIndex >= 0 Then
                grdListe.Select(grdListe.CurrentRowIndex)
            End If
        End If
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        blnSecildi = False
        Close()
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Re-selects the full row on every cell move, so the highlight follows the current record.
        grdListe.Select(grdListe.CurrentRowIndex)
    End Sub

    Private Sub grdListe_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.DoubleClick
        Button_Sec()
    End Sub

    Private Sub Button_Sec()
        ' Reset first so a failed read below cannot leave an earlier True in place.
        blnSecildi = False
        Try
            ' Column 1 is KODU because of the order in which GridKolonHazirla adds the styles;
            ' changing that order changes what is returned here.
            pstrKodu = grdListe.Item(grdListe.CurrentRowIndex, 1).ToString 'KODU
            blnSecildi = True
            Close()
        Catch ex As Exception
            ' With an empty list the read throws; the code is cleared and the form stays open.
            pstrKodu = ""
        End Try
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_Sec()
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Button_Sec()
        End If
    End Sub
End Class
End Namespace
