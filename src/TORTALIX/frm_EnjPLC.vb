' Collects a machine, a product, one or two personnel and two counts by barcode scanning, and
' sends them to a web service for the PLC. Each barcode box starts a lookup through WebServisIslem
' once its text reaches 13 characters. A hit stores a display text in a label's Text and the key
' to send in that label's Tag. The label Tags are the form's shared state: an empty string or 0
' means nothing is selected. Button_Gonder checks those Tags and the counts, then starts
' BeginPLCENJVeriYaz asynchronously. PLCCallback ends the call and hands the result to
' IslemTamamlandi on the UI thread.
Imports System.Net
Imports TORTALIX.mod_Genel

Namespace TORTALIX
Public Class frm_EnjPLC

    ''' <summary>
    ''' Signature used by PLCCallback to pass the result string to IslemTamamlandi through
    ''' Me.Invoke.
    ''' </summary>
    Private Delegate Sub MyDelegate(ByVal strSonuc As String)

    ''' <summary>
    ''' F3 closes the form, and F4 runs the same send path as btnGonder.
    ''' </summary>
    Private Sub frm_PLC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                Me.Close()
            Case Keys.F4
                Button_Gonder()
        End Select
    End Sub

    Private Sub frm_PLC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Temizle()
    End Sub

    ''' <summary>
    ''' Restores the "nothing selected" state that Button_Gonder tests: the machine and product Tags
    ''' become "" and both personnel Tags become 0. Focus returns to the machine box for the next
    ''' scan.
    ''' </summary>
    Private Sub Temizle()
        txtMakine.Text = ""
        lbltxtMakine.Tag = ""
        lbltxtMakine.Text = ""
        txtUrunBarkod.Text = ""
        lblTxtUrun.Text = ""
        lblTxtUrun.Tag = ""
        txtPer1.Text = ""
        lblTxtPer1Adi.Text = ""
        lblTxtPer1Adi.Tag = 0
        txtPer2.Text = ""
        lblTxtPer2Adi.Text = ""
        lblTxtPer2Adi.Tag = 0
        txtTopGoz.Text = ""
        txtCalGoz.Text = ""
        txtMakine.Focus()
    End Sub

    Private Sub btnUrunSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUrunSil.Click
        txtUrunBarkod.Text = ""
        lblTxtUrun.Text = ""
        lblTxtUrun.Tag = ""
    End Sub

    Private Sub btnPer1Sil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPer1Sil.Click
        txtPer1.Text = ""
        lblTxtPer1Adi.Text = ""
        lblTxtPer1Adi.Tag = 0
    End Sub

    Private Sub btnPer2Sil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPer2Sil.Click
        txtPer2.Text = ""
        lblTxtPer2Adi.Text = ""
        lblTxtPer2Adi.Tag = 0
    End Sub

    ''' <summary>
    ''' Shared lookup for both personnel boxes. On a hit, the label shows ADI and its Tag holds
    ''' KODU, which is later sent with CInt. A Nothing dataset clears the pair silently, and an
    ''' empty table clears it after a message. Either way the Tag is reset to 0 and focus goes back
    ''' to the same box. Clearing the box raises TextChanged with length 0, which does not start
    ''' another lookup.
    ''' </summary>
    Private Sub PersonelGetir(ByVal txtPer As TextBox, ByVal lbltxtPer As Label)
        Dim ds As DataSet
        Dim param(0) As Object
        param(0) = txtPer.Text
        ds = WebServisIslem(0, "sp_EB_FenbedorPlcBarkoddanPersonelSec", "@BARKOD", param)
        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                lbltxtPer.Text = CStr(ds.Tables(0).Rows(0)("ADI"))
                lbltxtPer.Tag = ds.Tables(0).Rows(0)("KODU")
                ' Focus moves to txtPer2 whichever box was looked up.
                txtPer2.Focus()
                Exit Sub
            End If
            MsgBox("Personel bulunamadı!", MsgBoxStyle.Exclamation, "PLC")
        End If
        txtPer.Text = ""
        lbltxtPer.Text = ""
        lbltxtPer.Tag = 0
        txtPer.Focus()
    End Sub

    ''' <summary>
    ''' Enter moves focus through a fixed cycle: machine, product, person 1, person 2, total count,
    ''' working count, then back to machine.
    ''' </summary>
    Private Sub txtMakine_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMakine.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtUrunBarkod.Focus()
        End If
    End Sub

    Private Sub txtUrunBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUrunBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtPer1.Focus()
        End If
    End Sub

    Private Sub txtPer1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPer1.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtPer2.Focus()
        End If
    End Sub

    Private Sub txtPer2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPer2.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtTopGoz.Focus()
        End If
    End Sub

    Private Sub txtTopGoz_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTopGoz.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtCalGoz.Focus()
        End If
    End Sub

    Private Sub txtCalGoz_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCalGoz.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtMakine.Focus()
        End If
    End Sub

    ''' <summary>
    ''' One handler for all six input boxes. When RestrictTxtNumeric returns True, setting Handled
    ''' drops the keystroke.
    ''' </summary>
    Private Sub txtUrunBarkod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUrunBarkod.KeyPress, txtCalGoz.KeyPress, txtTopGoz.KeyPress, txtPer2.KeyPress, txtPer1.KeyPress, txtMakine.KeyPress
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

    Private Sub txtUrunBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrunBarkod.TextChanged
        ' The lookup runs only when the length is exactly 13. Shorter input does nothing, and a
        ' 14th character does not query again.
        If txtUrunBarkod.Text.Length = 13 Then
            UrunGetir()
        End If
    End Sub

    Private Sub txtMakine_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMakine.TextChanged
        If txtMakine.Text.Length = 13 Then
            MakineGetir()
        End If
    End Sub

    Private Sub txtPer1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPer1.TextChanged
        If txtPer1.Text.Length = 13 Then
            PersonelGetir(txtPer1, lblTxtPer1Adi)
        End If
    End Sub

    Private Sub txtPer2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPer2.TextChanged
        If txtPer2.Text.Length = 13 Then
            PersonelGetir(txtPer2, lblTxtPer2Adi)
        End If
    End Sub

    Private Sub btnCikis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validation runs in a fixed order, and the first failure shows a message, focuses the
    ''' relevant box and stops. The last check is a Yes/No confirmation before anything is sent.
    ''' </summary>
    Private Sub Button_Gonder()
        If lbltxtMakine.Tag.ToString = "" Then
            MsgBox("Lütfen makine giriniz!", MsgBoxStyle.Exclamation, "PLC")
            txtMakine.Focus()
            Exit Sub
        End If
        If lblTxtUrun.Tag.ToString = "" Then
            MsgBox("Lütfen ürün giriniz!", MsgBoxStyle.Exclamation, "PLC")
            txtUrunBarkod.Focus()
            Exit Sub
        End If
        ' Fails only when both personnel Tags are 0, so one person is enough. Focus goes to the
        ' product box.
        If lblTxtPer1Adi.Tag = 0 And lblTxtPer2Adi.Tag = 0 Then
            MsgBox("Lütfen en az 1 personel giriniz!", MsgBoxStyle.Exclamation, "PLC")
            txtUrunBarkod.Focus()
            Exit Sub
        End If
        ' Only an empty value or the literal "0" is rejected here, so "00" passes this check.
        If txtTopGoz.Text.Trim = "" Or txtTopGoz.Text.Trim = "0" Then
            MsgBox("Lütfen toplam göz sayısını giriniz!", MsgBoxStyle.Exclamation, "PLC")
            txtTopGoz.Focus()
            Exit Sub
        End If
        If txtCalGoz.Text.Trim = "" Or txtCalGoz.Text.Trim = "0" Then
            MsgBox("Lütfen çalışan göz sayısını giriniz!", MsgBoxStyle.Exclamation, "PLC")
            txtCalGoz.Focus()
            Exit Sub
        End If
        ' For example, a total of 8 with 10 working is rejected, while 10 total with 8 working
        ' passes.
        If CInt(txtTopGoz.Text) < CInt(txtCalGoz.Text) Then
            MsgBox("Toplam göz sayısı çalışan göz sayısından küçük olamaz!", MsgBoxStyle.Exclamation, "PLC")
            txtTopGoz.Focus()
            Exit Sub
        End If
        If MsgBox("Bilgileri göndermek istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "PLC") = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim ar As IAsyncResult
        Dim cb As New AsyncCallback(AddressOf PLCCallback)
        Dim iAdrDurum, iMakineKodu As Integer
        Dim strIp As String

        ' MakineGetir stores the Tag as code|IP|status, so split index 0 is the machine code,
        ' index 1 is the IP text and index 2 is the status.
        iMakineKodu = CInt(lbltxtMakine.Tag.ToString.Split("|"c).GetValue(0))
        strIp = CStr(lbltxtMakine.Tag.ToString.Split("|"c).GetValue(1))
        iAdrDurum = CInt(lbltxtMakine.Tag.ToString.Split("|"c).GetValue(2))

        ' FenbedorWebService is passed as the async state so PLCCallback can call End on the same
        ' proxy. The call returns at once, and the wait cursor stays until IslemTamamlandi resets
        ' it.
        ar = FenbedorWebService.BeginPLCENJVeriYaz(strIp, iMakineKodu, iAdrDurum, lblTxtUrun.Tag.ToString, CInt(lblTxtPer1Adi.Tag), CInt(lblTxtPer2Adi.Tag), CInt(txtTopGoz.Text), CInt(txtCalGoz.Text), cb, FenbedorWebService)
        Cursor.Current = Cursors.WaitCursor
    End Sub

    ''' <summary>
    ''' Runs when the asynchronous call completes. If EndPLCENJVeriYaz throws, its message is shown
    ''' and strSonuc stays "", which IslemTamamlandi then shows as a warning.
    ''' </summary>
    Private Sub PLCCallback(ByVal ar As IAsyncResult)
        Dim ws As EWS.Service
        Dim strSonuc As String = ""
        ws = New EWS.Service
        Try
            ws = CType(ar.AsyncState, EWS.Service)
        Catch ex As WebException
            Cursor.Current = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End Try

        Try
            strSonuc = ws.EndPLCENJVeriYaz(ar)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "UYARI")
        End Try

        ' The result is marshalled to the form's thread because IslemTamamlandi updates controls
        ' and calls Temizle.
        If Me.InvokeRequired Then
            Me.Invoke(New MyDelegate(AddressOf IslemTamamlandi), strSonuc)
        Else
            IslemTamamlandi(strSonuc)
        End If
    End Sub

    ''' <summary>
    ''' A result starting with "*" counts as success: it is shown as information and the form is
    ''' cleared. Any other text is shown as a warning, and the entries are kept for another try.
    ''' </summary>
    Private Sub IslemTamamlandi(ByVal strSonuc As String)
        Cursor.Current = Cursors.Default
        If strSonuc.StartsWith("*") Then
            MsgBox(strSonuc, MsgBoxStyle.Information, "BİLGİ")
            Temizle()
        Else
            MsgBox(strSonuc, MsgBoxStyle.Exclamation, "UYARI")
        End If
    End Sub

    Private Sub btnGonder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGonder.Click
        Button_Gonder()
    End Sub

    Private Sub btnTemizle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTemizle.Click
        Temizle()
    End Sub

    ''' <summary>
    ''' Looks up the product barcode. The label shows "STOK KODU / STOK ADI", and the Tag keeps only
    ''' STOK KODU, which is the value sent. On failure the product is cleared and focus still moves
    ''' on to person 1.
    ''' </summary>
    Private Sub UrunGetir()
        Dim ds As DataSet
        Dim param(0) As Object
        param(0) = txtUrunBarkod.Text.Trim
        ds = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", param)
        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                lblTxtUrun.Text = ds.Tables(0).Rows(0)("STOK KODU") & " / " & ds.Tables(0).Rows(0)("STOK ADI")
                lblTxtUrun.Tag = ds.Tables(0).Rows(0)("STOK KODU")
                txtPer1.Focus()
                Exit Sub
            End If
            MsgBox("Barkoda ait ürün bulunmadı!", MsgBoxStyle.Exclamation, "PLC")
        End If
        txtUrunBarkod.Text = ""
        lblTxtUrun.Text = ""
        lblTxtUrun.Tag = ""
        txtPer1.Focus()
    End Sub

    Private Sub MakineGetir()
        Dim ds As DataSet
        Dim param(0) As Object
        param(0) = txtMakine.Text.Trim
        ds = WebServisIslem(0, "sp_EB_FenbedorPlcEnjMakineSecBarkoddan", "@BARKOD", param)
        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                lbltxtMakine.Text = ds.Tables(0).Rows(0)("KODU") & " / " & ds.Tables(0).Rows(0)("ADI")
                ' Packs code, IP and status into one Tag so that Button_Gonder can split them by
                ' "|" in that order.
                lbltxtMakine.Tag = ds.Tables(0).Rows(0)("KODU") & "|" & ds.Tables(0).Rows(0)("IP") & "|" & ds.Tables(0).Rows(0)("ADRDURUM")
                txtUrunBarkod.Focus()
                Exit Sub
            End If
            MsgBox("Barkoda ait makine bulunmadı!", MsgBoxStyle.Exclamation, "PLC")
        End If
        txtMakine.Text = ""
        lbltxtMakine.Text = ""
        lbltxtMakine.Tag = ""
        txtUrunBarkod.Focus()
    End Sub

    ''' <summary>
    ''' Resetting the Tag to "" makes Button_Gonder reject the send until a machine is scanned
    ''' again.
    ''' </summary>
    Private Sub btnMakineSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMakineSil.Click
        txtMakine.Text = ""
        lbltxtMakine.Text = ""
        lbltxtMakine.Tag = ""
    End Sub

End Class
End Namespace
