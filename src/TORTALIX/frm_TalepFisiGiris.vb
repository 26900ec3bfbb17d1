' Lets the user either start a new request slip or open an existing one by document number, typed
' or picked from a list dialog. A typed or picked number is looked up by calling the stored
' procedure sp_EB_DepoTalepEvrakDetaySec through WebServisIslem. If the lookup returns rows, or a
' new slip is requested, frm_TalepFisi opens with pstrEvrakNo set and this form closes. F3 and the
' exit button just close the form.
Imports System.Data.SqlServerCe
Imports Microsoft.WindowsCE.Forms


Namespace TORTALIX
Public Class frm_TalepFisiGiris

    Private Sub frm_TalepFisiGiris_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = System.Windows.Forms.Keys.F3 Then
            Me.Close()

        End If

    End Sub

    Private Sub frm_DepoSevkKontrolGiris_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.txtEvrakNo.Focus()

    End Sub
    Private Sub txtEvrakNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEvrakNo.KeyDown

        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Enter only triggers a lookup when exactly 13 characters are typed; any other length
            ' is ignored silently.
            If Me.txtEvrakNo.TextLength = 13 Then   'Evrak No Yazıldıysa
                EvrakGetir(Me.txtEvrakNo.Text)
            End If
        End If

    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click

        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frm_TalepFisi
        ' An empty pstrEvrakNo tells the detail form to start a new slip.
        frm.pstrEvrakNo = ""
        frm.Show()
        Me.Close()
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click

        Me.Close()

    End Sub

    Private Sub Button_EvrakNo()

        Cursor.Current = Cursors.WaitCursor
        Me.txtEvrakNo.Focus()

        Using frm As New frm_TalepListe
            frm.Owner = Me
            If frm.ShowDialog = DialogResult.OK Then
                Dim strEvrakno As String = frm.pstrEvrakNo
                If strEvrakno <> "" Then
                    EvrakGetir(strEvrakno)
                    ' EvrakGetir restores the cursor on every path it takes, so returning here
                    ' skips the reset below.
                    Exit Sub
                End If
            End If
        End Using
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub btnEvrakNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEvrakNo.Click

        Button_EvrakNo()

    End Sub
    Private Sub EvrakGetir(ByVal strEvrakNo As String)

        ' Either check aborts the lookup before any UI change, leaving the typed text in place.
        If VersiyonKontrol() = False Then Exit Sub

        If pblnGuncelle = True Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        Me.txtEvrakNo.Text = ""

        Dim ds As DataSet
        Dim strWhere As String = ""

        ' Parameter names and values are matched by position, so "@EVRAKNO" pairs with element 0.
        Dim strBelgeNo(0) As Object
        strWhere += "@EVRAKNO"
        strBelgeNo(0) = strEvrakNo

        ds = WebServisIslem(0, "sp_EB_DepoTalepEvrakDetaySec", strWhere, strBelgeNo)
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                ' A document event is recorded before the detail form opens.
                EvrakHareketleri(3, 2, strEvrakNo, CStr(0), "", "")

                Dim frm As New frm_TalepFisi
                frm.pstrEvrakNo = strEvrakNo
                frm.Show()
                Cursor.Current = Cursors.Default
                Me.Close()
                Exit Sub
            Else
                Cursor.Current = Cursors.Default
                MsgBox(strEvrakNo & " no'lu evrak bulunamadı.", MsgBoxStyle.Exclamation, "UYARI")

            End If
        Else
            ' A Nothing result only clears the field, with no message, unlike the empty-result
            ' case.
            Me.txtEvrakNo.Text = ""
        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' The window state is applied after InitializeComponent so the designer's setting is
    ''' overridden by the shared intWindowsState.
    ''' </summary>
    Public Sub New()

        ' Bu çağrı Windows Form Tasarımcısı tarafından gereklidir.
        InitializeComponent()

        ' InitializeComponent() çağrısından sonra herhangi bir başlatma kodu ekleyin.
        Me.WindowState = intWindowsState

    End Sub
End Class
End Namespace
