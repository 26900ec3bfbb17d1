' Lets the user open an existing document, either by scanning a 13-character barcode, by typing
' its number with the series, or by picking it from a list dialog, and then hands it to
' frm_UrunBozma_PL. All three routes meet in EvrakGetir. EvrakGetir queries
' sp_EB_UrunBozmaVirmanSec through WebServisIslem. When a row comes back, it records a movement,
' opens the editing form and closes this one. The New button opens the same form with document
' number 0 instead. btnTamam is visible only while a document-number control has focus, and it is
' enabled only while txtEvrakNo has non-blank text.
Namespace TORTALIX
Public Class frm_UrunBozmaGiris

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.WindowState = intWindowsState

    End Sub

    Private Sub frm_UrunBozmaGiris_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_UrunBozmaGiris_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Temizle()
    End Sub

    ''' <summary>
    ''' Runs on load and after a failed lookup. txtEvrakSeri is deliberately left as typed. Moving
    ''' focus to the barcode box also hides btnTamam through txtBarkod_GotFocus.
    ''' </summary>
    Private Sub Temizle()
        txtBarkod.Text = ""
        txtEvrakNo.Text = ""
        txtBarkod.Focus()
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Cursor.Current = Cursors.WaitCursor

        ' Number 0 with no series set opens the editing form for a new document rather than an
        ' existing one.
        Dim frm_UrunBozma As New frm_UrunBozma_PL
        frm_UrunBozma.pintEvrakNo = 0
        frm_UrunBozma.Show()
        Me.Close()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnEvrakNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakNo.Click
        Button_EvrakNo()
    End Sub

    Private Sub Button_EvrakNo()
        Cursor.Current = Cursors.WaitCursor
        txtEvrakNo.Focus()

        ' The list receives the current series. On OK, the series and number read back from the
        ' dialog are used, and they may differ from what was typed. The Using block disposes the
        ' dialog after those values are read.
        Using frmd As New frm_UrunBozmaListe
            frmd.pstrEvrakSeri = txtEvrakSeri.Text
            frmd.Owner = Me

            If frmd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                EvrakGetir(frmd.pstrEvrakSeri, frmd.pintEvrakNo)
                Exit Sub
            End If
        End Using

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub EvrakGetir(ByVal strEvrakSeri As String, ByVal intEvrakNo As Integer)
        ' Nothing is loaded if VersiyonKontrol fails or pblnGuncelle is set.
        If Not (VersiyonKontrol()) Then
            Exit Sub
        End If

        If pblnGuncelle = True Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        txtEvrakNo.Text = ""

        Dim ds As DataSet
        Dim values(1) As Object
        ' The pipe-separated parameter names pair by position with values(0) and values(1).
        Dim fields As String = "@EVRAKSERI|@EVRAKNO"

        values(0) = strEvrakSeri
        values(1) = intEvrakNo

        ds = WebServisIslem(0, "sp_EB_UrunBozmaVirmanSec", fields, values)

        ' A Nothing result just clears the inputs. A first table with no rows warns the user
        ' before clearing.
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then

                ' For number 123, Format gives "0000000123", so the string passed on is
                ' "260000000123", with 12 characters.
                Dim strEvrakBarkod As String = EanWithCheckSum("26" & Format(intEvrakNo, "000000000#"))
                EvrakHareketleri(6, 2, strEvrakBarkod, CStr(intEvrakNo), strEvrakSeri, "")

                Dim frmd As New frm_UrunBozma_PL
                frmd.pintEvrakNo = intEvrakNo
                frmd.pstrEvrakSeri = strEvrakSeri
                frmd.Show()
                Cursor.Current = Cursors.Default
                ' The new form is shown before this one closes, so it stays open on its own.
                Me.Close()
                Exit Sub

            Else
                Cursor.Current = Cursors.Default
                MsgBox(String.Format("{0} - {1} no'lu evrak bulunamadı.", strEvrakSeri, intEvrakNo), MsgBoxStyle.Exclamation, "UYARI")
                Temizle()

            End If
        Else
            Temizle()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtEvrakNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakNo.GotFocus, txtEvrakSeri.GotFocus, btnEvrakNo.GotFocus
        btnTamam.Visible = True
    End Sub

    Private Sub txtEvrakNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEvrakNo.KeyDown
        If txtEvrakNo.Text <> "" Then
            If e.KeyCode = Keys.Enter Then
                Dim intEvrakNo As Integer
                If Integer.TryParse(txtEvrakNo.Text, intEvrakNo) Then
                    EvrakGetir(txtEvrakSeri.Text, intEvrakNo)
                End If
            End If
        End If
    End Sub

    Private Sub txtBarkod_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.GotFocus
        btnTamam.Visible = False
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only exactly 13 characters are accepted. The ten characters after the first two are
            ' the number. For example, "2600000001237" yields 123. A value above 2147483647 fails
            ' TryParse, and the key is ignored.
            If txtBarkod.TextLength = 13 Then
                Dim intEvrakNo As Integer
                If Integer.TryParse(txtBarkod.Text.Substring(2, 10), intEvrakNo) Then
                    EvrakGetir(txtEvrakSeri.Text, intEvrakNo)
                End If
            End If
        End If
    End Sub

    Private Sub txtBarkod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBarkod.KeyPress, txtEvrakNo.KeyPress
        ' Setting Handled to True suppresses the typed character in both boxes.
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

    Private Sub txtBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.TextChanged
    End Sub

    Private Sub txtEvrakNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEvrakNo.TextChanged
        If txtEvrakNo.Text.Trim.Length > 0 Then
            btnTamam.Enabled = True
        Else
            btnTamam.Enabled = False
        End If
    End Sub

    Private Sub btnTamam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTamam.Click
        Dim intEvrakNo As Integer
        If Integer.TryParse(txtEvrakNo.Text, intEvrakNo) Then
            EvrakGetir(txtEvrakSeri.Text, intEvrakNo)
        End If
    End Sub
End Class
End Namespace
