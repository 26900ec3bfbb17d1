' Finds a shelf-count document and opens it in frm_DepoPLRSayim, then closes itself. On load,
' cmbDepo is filled with the current user's shelved depots. The chosen depot and shelf code then
' act as filters, both for a typed document number in EvrakGetir and for the list dialog opened by
' Button_EvrakNo, whose OK result goes back through EvrakGetir. A Nothing dataset from
' WebServisIslem is treated as a failed lookup everywhere. btnYeni skips the lookup and opens the
' count form for a new document.
Option Explicit On
Imports System.Data.SqlServerCe

Namespace TORTALIX
Public Class frm_DepoPLRSayimGiris

    ''' <summary>
    ''' F3 is a keyboard shortcut for closing the form; unlike btnCikis, it does not re-activate the
    ''' main form.
    ''' </summary>
    Private Sub frm_DepoSevkKontrolGiris_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' WindowState is set after InitializeComponent, so the shared intWindowsState overrides
    ''' whatever the designer assigned.
    ''' </summary>
    Public Sub New()

        ' Bu çağrı tasarımcı için gereklidir.
        InitializeComponent()

        ' InitializeComponent() çağrısından sonra başlangıç işlemlerini ekleyin.
        Me.WindowState = intWindowsState
    End Sub

    Private Sub frm_DepoSevkKontrolGiris_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboDepoDoldur()
    End Sub

    ''' <summary>
    ''' Binds the first returned table, showing depot names and keeping depot numbers as values.
    ''' SelectedIndex -1 leaves no depot chosen, which EvrakGetir and Button_EvrakNo turn into depot
    ''' 0.
    ''' </summary>
    Private Function ComboDepoDoldur() As Boolean
        Dim objDs As DataSet
        objDs = WebServisIslem(0, "sp_EB_KullaniciRafliDepoSec", "@KULNO", pintUserNo)
        If Not objDs Is Nothing Then
            cmbDepo.DataSource = objDs.Tables(0)
            cmbDepo.DisplayMember = "DEPO ADI"
            cmbDepo.ValueMember = "DEPO NO"
            cmbDepo.SelectedIndex = -1
            Return True
        Else
            ' With no data the combo is emptied, so its SelectedIndex stays -1 and no depot filter
            ' is sent.
            cmbDepo.DataSource = Nothing
            Return False
        End If
    End Function

    Private Sub txtEvrakNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEvrakNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only non-blank text is looked up; KeyPress has already filtered typed characters
            ' through RestrictTxtNumeric.
            If txtEvrakNo.Text.Trim <> "" Then
                EvrakGetir(CType(txtEvrakNo.Text, Integer))
            End If
        End If
    End Sub

    Private Sub txtEvrakNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEvrakNo.KeyPress
        ' The character code goes to RestrictTxtNumeric, and a True result marks the key handled,
        ' which discards it.
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

    Private Sub EvrakGetir(ByVal intEvrakNo As Integer)
        ' The lookup runs only if VersiyonKontrol passes and pblnGuncelle is not set; otherwise
        ' the method returns without querying.
        If VersiyonKontrol() Then
            If pblnGuncelle Then Exit Sub

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' The box is cleared before the query, so every outcome leaves it empty for the next
            ' number.
            txtEvrakNo.Text = ""
            Dim objDs As DataSet
            Dim intDepo As Object
            Dim strRaf As String
            Dim intSayimDurum As Integer

            intSayimDurum = 1 'Sadece sayım yapılabilen evraklara girilebilmesi için kullanılıyor

            ' With no depot chosen, 0 is sent. For example, document 15 with no depot and a blank
            ' shelf queries with 15, 0, an empty string and 1.
            If Me.cmbDepo.SelectedIndex <> -1 Then
                intDepo = Me.cmbDepo.SelectedValue
            Else
                intDepo = 0
            End If
            strRaf = Me.txtRafKodu.Text.Trim

            ' The pipe-separated parameter names pair in order with the four values after them.
            objDs = WebServisIslem(0, "sp_EB_RafSayimEvrakSec", "@EVRAKNO|@DEPO|@RAF|@SAYIM", intEvrakNo, intDepo, strRaf, intSayimDurum)

            If Not objDs Is Nothing Then
                ' Any returned row counts as a match; the count form receives only the number, not
                ' the row data.
                If objDs.Tables(0).Rows.Count > 0 Then
                    Try
                        Dim frm As New frm_DepoPLRSayim()
                        frm.pintEvrakNo = intEvrakNo
                        frm.Show()
                        Cursor.Current = Cursors.Default
                        ' Closing right after Show hands control to the count form. Exit Sub skips
                        ' the trailing cursor reset, which was already done just above.
                        Me.Close()
                        Exit Sub
                    Catch ex As Exception
                        Cursor.Current = Cursors.Default
                        MsgBox("Hata! Blok:EvrakListeGetir" & Chr(13) & Chr(10) & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    End Try
                Else
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    MsgBox(intEvrakNo.ToString & " no'lu evrak bulunamadı.", 48, "UYARI")
                End If
            Else
                txtEvrakNo.Text = ""
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' A number of 0 opens the count form for a new document without any lookup.
    ''' </summary>
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Dim frm As New frm_DepoPLRSayim()
        frm.pintEvrakNo = 0
        frm.Show()
        Me.Close()
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
        ' The main form is activated after closing so that focus returns to it.
        frm_Main1.Activate()
    End Sub

    ''' <summary>
    ''' The list dialog is pre-filled with the current depot, shelf, and typed number (0 when
    ''' blank), with pblnSayim True. A nonzero number chosen with OK goes through EvrakGetir, so the
    ''' same version, filter and existence checks apply.
    ''' </summary>
    Private Sub Button_EvrakNo()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        txtEvrakNo.Focus()

        Using frm As New frm_DepoPLRSayimListe
            If Me.cmbDepo.SelectedIndex <> -1 Then
                frm.pintDepo = Me.cmbDepo.SelectedValue
            Else
                frm.pintDepo = 0
            End If
            frm.pstrRaf = Me.txtRafKodu.Text.Trim
            If txtEvrakNo.Text.Trim = "" Then
                frm.pintEvrakNo = 0
            Else
                frm.pintEvrakNo = CType(txtEvrakNo.Text, Integer)
            End If
            frm.pblnSayim = True

            frm.Owner = Me
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim intEvraklarNo As Integer = frm.pintEvrakNo
                If intEvraklarNo <> 0 Then
                    EvrakGetir(intEvraklarNo)
                    ' Exit Sub still disposes the list form, and the cursor is reset here because
                    ' EvrakGetir can return without touching it.
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    Exit Sub
                End If
            End If
        End Using
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub btnEvrakNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakNo.Click
        Button_EvrakNo()
    End Sub

    Private Sub btnRaf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRaf.Click
        Button_Raf()
    End Sub

    Private Sub Button_Raf()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        txtRafKodu.Focus()

        Using frm As New frm_RafListe
            frm.pintDepo = cmbDepo.SelectedValue
            frm.pstrStok = ""
            frm.pstrParti = ""
            frm.Owner = Me
            ' The picked shelf replaces the typed code only on OK; cancelling keeps what was
            ' typed.
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtRafKodu.Text = frm.pstrRaf
            End If
        End Using
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub txtRafKodu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRafKodu.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A depot is required because RafGetir checks the code within that depot; without one,
            ' a non-blank code is rejected and cleared.
            If cmbDepo.SelectedIndex <> -1 Then
                If txtRafKodu.Text.Trim <> "" Then
                    RafGetir()
                End If
            Else
                If txtRafKodu.Text.Trim <> "" Then
                    MsgBox("Depo seçiniz!", 48, "UYARI")
                    txtRafKodu.Text = ""
                    txtRafKodu.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the selected depot has a row for the code. On a miss or a Nothing
    ''' dataset, the code is cleared and focused for re-entry. The untrimmed text is what gets sent.
    ''' </summary>
    Private Function RafGetir() As Boolean
        Dim objDs As DataSet
        objDs = WebServisIslem(0, "sp_EB_DepoRafSec", "@DEPO|@RAFKODU", cmbDepo.SelectedValue, txtRafKodu.Text)
        If Not objDs Is Nothing Then
            If objDs.Tables(0).Rows.Count > 0 Then
                Return True
            Else
                MsgBox("Raf sistemde tanımlı değil!", 48, "UYARI")
                txtRafKodu.Text = ""
                txtRafKodu.Focus()
            End If
        Else
            txtRafKodu.Text = ""
            txtRafKodu.Focus()
        End If

        Return False
    End Function

End Class
End Namespace
