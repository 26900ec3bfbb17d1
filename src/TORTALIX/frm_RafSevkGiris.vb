' Entry screen for a shelf shipment document: the user types a number, picks one from a list
' dialog, or starts a new document, and the screen then opens frm_RafSevk and closes itself. Typed
' or picked numbers are first checked through WebServisIslem with sp_EB_RafSayimEvrakSec. A new
' document is opened with number 0 instead.
Namespace TORTALIX
Public Class frm_RafSevkGiris

    Private Sub frm_DepoSevkKontrolGiris_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Çıkış
        If e.KeyCode = Keys.F3 Then Me.Close()
    End Sub

    Private Sub frm_DepoSevkKontrolGiris_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtEvrakNo.Focus()
    End Sub

    Private Sub txtEvrakNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEvrakNo.KeyDown
        ' Enter on a blank box does nothing.
        If e.KeyCode = Keys.Enter AndAlso txtEvrakNo.Text.Trim <> "" Then
            EvrakGetir(CInt(txtEvrakNo.Text))
        End If
    End Sub

    Private Sub txtEvrakNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEvrakNo.KeyPress
        ' The key is dropped whenever RestrictTxtNumeric returns True.
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

    Private Sub EvrakGetir(ByVal intEvrakNo As Integer)
        ' The lookup stops quietly when the version check fails or pblnGuncelle is set, leaving
        ' the box and cursor untouched.
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle = True Then Exit Sub
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        txtEvrakNo.Text = ""

        Dim ds As DataSet

        ' Names are pipe-separated and matched by position to strDegerler. Only the document
        ' number varies, so number 125 sends @EVRAKNO=125, @DEPO=0, @RAF="" and @SAYIM=0.
        Dim strParametreler As String = "@EVRAKNO|@DEPO|@RAF|@SAYIM"
        Dim strDegerler(3) As Object

        strDegerler(0) = intEvrakNo
        strDegerler(1) = 0
        strDegerler(2) = ""
        strDegerler(3) = 0

        ds = WebServisIslem(0, "sp_EB_RafSayimEvrakSec", strParametreler, strDegerler)
        If Not ds Is Nothing Then
            'Kayıt var ise
            If ds.Tables(0).Rows.Count > 0 Then
                ' frm_RafSevk is shown before this form closes. Exit Sub skips the final cursor
                ' reset, which has already been done.
                Try
                    Dim frm_Sevk As New frm_RafSevk
                    frm_Sevk.pintEvrakNo = intEvrakNo
                    frm_Sevk.Show()
                    Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                    Me.Close()
                    Exit Sub

                Catch ex As Exception
                    Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                    MsgBox("Hata! Blok:EvrakListeGetir" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                End Try
            Else
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                MsgBox(intEvrakNo.ToString & " no'lu evrak bulunamadı.", MsgBoxStyle.Exclamation, "UYARI")
            End If
        Else
            ' A Nothing result shows no message.
            txtEvrakNo.Text = ""
        End If

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Dim frm_Sevk As New frm_RafSevk
        ' Unlike EvrakGetir, no lookup is made, and 0 is passed.
        frm_Sevk.pintEvrakNo = 0
        frm_Sevk.Show()

        Me.Close()

    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
        ' After closing, focus goes back to frm_Main1.
        frm_Main1.Activate()

    End Sub

    ''' <summary>
    ''' Opens the list dialog seeded with the typed number (0 if blank). A nonzero pick confirmed
    ''' with OK goes through EvrakGetir, and Exit Sub still disposes the dialog because it leaves
    ''' the Using block.
    ''' </summary>
    Private Sub Button_EvrakNo()

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        txtEvrakNo.Focus()
        Using frm_DepoPLRSayimListe As New frm_DepoPLRSayimListe
            frm_DepoPLRSayimListe.pintDepo = 0
            frm_DepoPLRSayimListe.pstrRaf = ""
            frm_DepoPLRSayimListe.pintEvrakNo = If(txtEvrakNo.Text.Trim = "", 0, CInt(txtEvrakNo.Text))
            frm_DepoPLRSayimListe.pblnSayim = False

            frm_DepoPLRSayimListe.Owner = Me
            If frm_DepoPLRSayimListe.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If CInt(frm_DepoPLRSayimListe.pintEvrakNo) <> 0 Then
                    EvrakGetir(CInt(frm_DepoPLRSayimListe.pintEvrakNo))
                    Exit Sub
                End If
            End If
        End Using

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

    End Sub

    Private Sub btnEvrakNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakNo.Click
        Button_EvrakNo()
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        WindowState = intWindowsState

    End Sub

End Class
End Namespace
