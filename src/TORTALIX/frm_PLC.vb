' Lets an operator pick a machine, scan a 13-character work-order barcode and up to two personnel
' barcodes, then send them to that machine through an asynchronous web-service call. Each lookup
' goes through WebServisIslem with a stored-procedure name and one parameter. Results are shown in
' label Text and kept for sending in label Tag. Button_Gonder checks those Tags, starts
' BeginPLCVeriYaz and shows a wait cursor, and PLCCallback ends the call and passes the reply to
' IslemTamamlandi on the UI thread. Temizle resets every field to the empty values that
' Button_Gonder's checks reject.
Imports TORTALIX.EWS

Namespace TORTALIX
Public Class frm_PLC
    ''' <summary>
    ''' Matches IslemTamamlandi's signature so the callback can hand the reply string to the UI
    ''' thread through Invoke.
    ''' </summary>
    Private Delegate Sub MyDelegate(ByVal strSonuc As String)

    ''' <summary>
    ''' Keyboard shortcuts that do the same as the buttons: F3 closes the form and F4 runs the same
    ''' send path as btnGonder.
    ''' </summary>
    Private Sub frm_PLC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                Me.Close()
            Case Keys.F4
                Button_Gonder()
        End Select

    End Sub

    ''' <summary>
    ''' The machine list is loaded before Temizle, so Temizle's deselect and focus act on the bound
    ''' combo.
    ''' </summary>
    Private Sub frm_PLC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call MakineGetir()
        Call Temizle()
    End Sub
    Private Sub Temizle()
        ' Set twice: a data-bound combo keeps its item after the first -1 and is cleared by the second.
        Me.cmbMakine.SelectedIndex = -1
        Me.cmbMakine.SelectedIndex = -1
        Me.txtIsemri.Text = ""
        Me.lblTxtUrun.Text = ""
        ' An empty Tag marks "no work order", which Button_Gonder tests before sending.
        Me.lblTxtUrun.Tag = ""
        Me.txtPer1.Text = ""
        Me.lblTxtPer1Adi.Text = ""
        ' A Tag of 0 marks "no person"; Button_Gonder needs at least one of the two person Tags to
        ' be non-zero.
        Me.lblTxtPer1Adi.Tag = 0
        Me.txtPer2.Text = ""
        Me.lblTxtPer2Adi.Text = ""
        Me.lblTxtPer2Adi.Tag = 0
        Me.cmbMakine.Focus()
    End Sub

    Private Sub btnIsemriSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIsemriSil.Click
        Me.txtIsemri.Text = ""
        Me.lblTxtUrun.Text = ""
        Me.lblTxtUrun.Tag = ""
    End Sub

    Private Sub btnPer1Sil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPer1Sil.Click
        Me.txtPer1.Text = ""
        Me.lblTxtPer1Adi.Text = ""
        Me.lblTxtPer1Adi.Tag = 0
    End Sub

    Private Sub btnPer2Sil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPer2Sil.Click
        Me.txtPer2.Text = ""
        Me.lblTxtPer2Adi.Text = ""
        Me.lblTxtPer2Adi.Tag = 0
    End Sub

    Private Sub MakineGetir()
        ' When WebServisIslem returns Nothing, the combo is unbound and stays empty, so sending is
        ' blocked by the machine check.
        Dim ds As DataSet = WebServisIslem(0, "sp_EB_FenbedorPlcAktifMakineSec", "@KODU", -1)
        If Not ds Is Nothing Then
            cmbMakine.DataSource = ds.Tables(0)
            cmbMakine.DisplayMember = "ADI"
            ' SelectedValue is the row's IP column, and Button_Gonder sends it as a string as the
            ' first argument of BeginPLCVeriYaz.
            cmbMakine.ValueMember = "IP"
            cmbMakine.SelectedIndex = -1
        Else
            cmbMakine.DataSource = Nothing
        End If
    End Sub

    Private Sub IsemrindenUrunGetir()
        ' The lookup key is the 10 characters after the first two. For example, "0012345678901" is
        ' looked up as "1234567890".
        Dim ds As DataSet = WebServisIslem(0, "sp_EB_PlanliIsemrindenUrunSec", "@ISEMRIKODU", Me.txtIsemri.Text.Substring(2, 10))
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                lblTxtUrun.Text = ds.Tables(0).Rows(0)("STOKKODU") & vbNewLine & ds.Tables(0).Rows(0)("STOKADI")
                ' The product and colour codes are packed as "URUNKODU|RENKKODU" and split again
                ' on '|' in Button_Gonder, which converts each part to Integer.
                lblTxtUrun.Tag = ds.Tables(0).Rows(0)("URUNKODU") & "|" & ds.Tables(0).Rows(0)("RENKKODU")
                txtPer1.Focus()
                Exit Sub
            Else
                MsgBox("İşemrine ait ürün bulunmadı!", MsgBoxStyle.Exclamation, "PLC")
            End If
        End If
        ' Reached when there is no DataSet or no row, so a failed lookup always leaves the work
        ' order cleared and refocused.
        txtIsemri.Text = ""
        lblTxtUrun.Text = ""
        lblTxtUrun.Tag = ""
        txtIsemri.Focus()
    End Sub

    Private Sub PersonelGetir(ByVal txtPer As TextBox, ByVal lbltxtPer As Label)
        Dim ds As DataSet = WebServisIslem(0, "sp_EB_FenbedorPlcBarkoddanPersonelSec", "@BARKOD", txtPer.Text)
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                lbltxtPer.Text = ds.Tables(0).Rows(0)("ADI")
                lbltxtPer.Tag = ds.Tables(0).Rows(0)("KODU")
                ' Focus moves to txtPer2 after either box succeeds, including when txtPer2 itself
                ' was looked up.
                txtPer2.Focus()
                Exit Sub
            Else
                MsgBox("Personel bulunamadı!", MsgBoxStyle.Exclamation, "PLC")
            End If
        End If
        txtPer.Text = ""
        lbltxtPer.Text = ""
        lbltxtPer.Tag = 0
        txtPer.Focus()
    End Sub

    Private Sub txtIsemri_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIsemri.KeyDown
        ' The lookup runs only on Enter with exactly 13 characters. Any other length leaves the
        ' text as typed.
        If e.KeyCode = Keys.Enter AndAlso txtIsemri.Text.Length = 13 Then
            Call IsemrindenUrunGetir()
        End If
    End Sub

    Private Sub txtPer1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPer1.KeyDown
        If e.KeyCode = Keys.Enter AndAlso txtPer1.Text.Length = 13 Then
            Call PersonelGetir(txtPer1, lblTxtPer1Adi)
        End If

    End Sub

    Private Sub txtPer2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPer2.KeyDown
        If e.KeyCode = Keys.Enter AndAlso txtPer2.Text.Length = 13 Then
            Call PersonelGetir(txtPer2, lblTxtPer2Adi)
        End If
    End Sub

    Private Sub txtIsemri_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIsemri.KeyPress, txtPer1.KeyPress, txtPer2.KeyPress
        ' Shared by all three barcode boxes. When RestrictTxtNumeric returns True, the keystroke
        ' is marked handled and not entered.
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub

    Private Sub Button_Gonder()
        If cmbMakine.SelectedIndex = -1 Then
            MsgBox("Göndermeden önce makine seçiniz!", MsgBoxStyle.Exclamation, "PLC")
            cmbMakine.Focus()
            Exit Sub
        End If
        If lblTxtUrun.Tag.ToString = "" Then
            MsgBox("Lütfen işemri giriniz!", MsgBoxStyle.Exclamation, "PLC")
            txtIsemri.Focus()
            Exit Sub
        End If
        ' Tags are Objects compared late-bound to 0. With And, both sides are always evaluated.
        If lblTxtPer1Adi.Tag = 0 And lblTxtPer2Adi.Tag = 0 Then
            MsgBox("Lütfen en az 1 personel giriniz!", MsgBoxStyle.Exclamation, "PLC")
            txtIsemri.Focus()
            Exit Sub
        End If

        Dim delegateToCall As New System.AsyncCallback(AddressOf PLCCallback)
        ' The work order is rebuilt from characters 2–5 and 7–11, so "0012345678901" is sent as
        ' "123467890". The service object is passed as AsyncState so that PLCCallback can end the
        ' call on the same instance.
        Dim asynchResult As IAsyncResult = FenbedorWebService.BeginPLCVeriYaz(CStr(cmbMakine.SelectedValue), _
                    txtIsemri.Text.Substring(2, 4) & txtIsemri.Text.Substring(7, 5), CType(lblTxtUrun.Tag.ToString.Split("|"c).GetValue(0), Integer), _
                    CType(lblTxtUrun.Tag.ToString.Split("|"c).GetValue(1), Integer), lblTxtPer1Adi.Tag, _
                    lblTxtPer2Adi.Tag, delegateToCall, FenbedorWebService)
        ' The wait cursor is set after the call has started. IslemTamamlandi sets the default
        ' cursor again, and both catch blocks in PLCCallback also do so.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
    End Sub
    ''' <summary>
    ''' Runs as the completion callback of BeginPLCVeriYaz, possibly on a worker thread. For that
    ''' reason the UI work goes through Invoke.
    ''' </summary>
    Private Sub PLCCallback(ByVal ar As IAsyncResult)

        Dim strSonuc As String = ""
        Dim ws As New TORTALIX.EWS.Service
        Try
            ' The placeholder Service is replaced by the instance passed as state at Begin time.
            ws = CType(ar.AsyncState, EWS.Service)
        Catch webex As System.Net.WebException
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox(webex.Message, MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End Try

        Try
            ' On any exception strSonuc stays empty, so IslemTamamlandi shows a warning and the
            ' form is not cleared.
            strSonuc = ws.EndPLCVeriYaz(ar)
        Catch webex As System.Exception
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox(webex.Message, MsgBoxStyle.Exclamation, "UYARI")
        End Try

        ' Invoke blocks until IslemTamamlandi has run on the UI thread, so the message box and
        ' Temizle touch controls only from that thread.
        If InvokeRequired Then
            Invoke(New MyDelegate(AddressOf IslemTamamlandi), New Object() {strSonuc})
        Else
            IslemTamamlandi(strSonuc)
        End If

    End Sub
    
    Private Sub IslemTamamlandi(ByVal strSonuc As String)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' A reply starting with "*" counts as success: it is shown as information and the form is
        ' cleared. Any other reply, including the empty string left after an exception, is shown
        ' as a warning and the entries are kept for a retry.
        If strSonuc.StartsWith("*") Then
            MsgBox(strSonuc, MsgBoxStyle.Information, "BİLGİ")
            Call Temizle()
        Else
            MsgBox(strSonuc, MsgBoxStyle.Exclamation, "UYARI")
        End If
    End Sub

    Private Sub btnGonder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGonder.Click
        Call Button_Gonder()
    End Sub

    Private Sub btnTemizle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemizle.Click
        Call Temizle()
    End Sub
End Class
End Namespace
