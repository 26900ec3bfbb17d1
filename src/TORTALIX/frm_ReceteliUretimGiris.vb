Option Explicit On

Namespace TORTALIX
''' <summary>
''' Work-order entry screen of frm_ReceteliUretim (menu ReceteliUretim): the work order read by
''' sp_EB_UrunGirisSec fills the public fields the production form loads from, its recipe kind (CINS)
''' the form's recipe combo.
''' </summary>
Public Class frm_ReceteliUretimGiris

    ''' <summary>
    ''' F3 closes this entry screen without opening the production form.
    ''' </summary>
    Private Sub frm_ReceteliUretimGiris_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_ReceteliUretimGiris_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtIsEmriNo.Text = ""
        txtIsEmriNoBar.Text = ""
        ' Entry starts in the barcode box, and the manual box is the other way in.
        txtIsEmriNoBar.Focus()
    End Sub

    Private Sub txtIsEmriNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIsEmriNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A typed work-order number must be exactly 10 characters. Any other length clears
            ' both boxes and moves focus back to the barcode box.
            If txtIsEmriNo.TextLength = 10 Then
                EvrakGetir(txtIsEmriNo.Text)
            Else
                txtIsEmriNo.Text = ""
                txtIsEmriNoBar.Text = ""
                txtIsEmriNoBar.Focus()
            End If
        End If
    End Sub

    Private Sub txtIsEmriNoBar_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIsEmriNoBar.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A scan must be exactly 13 characters. The work-order number is the 10 characters
            ' after the first two, so the last character is dropped. A wrong length clears both
            ' boxes and moves focus to the manual box instead.
            If txtIsEmriNoBar.TextLength = 13 Then
                EvrakGetir(txtIsEmriNoBar.Text.Substring(2, 10))
            Else
                txtIsEmriNo.Text = ""
                txtIsEmriNoBar.Text = ""
                txtIsEmriNo.Focus()
            End If
        End If
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim frm As New frm_ReceteliUretim

        ' An empty work-order code opens the production form for a fresh slip with no order
        ' loaded.
        frm.pstrIsEmriKodu = ""
        frm.Show()
        Me.Close()

        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub EvrakGetir(ByVal strIsEmriNo As String)

        ' Both checks return without a message and leave the typed text in the boxes.
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle = True Then Exit Sub

        Dim ds As DataSet = Nothing
        Dim values As Object()
        Dim cmd As String

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        cmd = "@ISEMRI"
        ReDim values(0)
        values(0) = strIsEmriNo

        ' The single @ISEMRI parameter is paired with values(0). A Nothing result skips every
        ' message and only clears the boxes below.
        ds = WebServisIslem(0, "sp_EB_UrunGirisSec", cmd, values)

        If Not ds Is Nothing Then

            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    Dim frm As New frm_ReceteliUretim

                    frm.pstrIsEmriKodu = strIsEmriNo
                    ' Only the first row is read. A null or unconvertible column throws during
                    ' these conversions and goes to the Catch before the production form is shown.
                    With ds.Tables(0).Rows(0)
                        frm.pdtTarih = CDate(.Item("TARIH"))
                        frm.pintSevkDepo = CInt(.Item("SEVK DEPO"))
                        frm.pstrUrunBarkod = CStr(.Item("BARKOD"))
                        frm.pstrUrunParti = CStr(.Item("PARTI KODU"))
                        frm.pdblUrunMiktar = CDbl(.Item("MIKTAR"))
                        frm.pintEvrakNo = CInt(.Item("EVRAK NO"))
                        frm.pstrEvrakSeri = CStr(.Item("EVRAK SERI"))
                        frm.pstrUrunKodu = CStr(.Item("STOK KODU"))
                        frm.pstrUrunAdi = CStr(.Item("STOK ADI"))
                        frm.pstrAciklama = CStr(.Item("ACIKLAMA"))
                    End With
                    frm.Show()
                    ' The recipe kind goes to the form's combo after its Load (Temizle sets it to Normal).
                    frm.cmbRecete.SelectedIndex = CInt(ds.Tables(0).Rows(0).Item("CINS"))
                    ' The success path closes this screen and exits early, so the box reset at the
                    ' end does not run.
                    Me.Close()
                    Windows.Forms.Cursor.Current = Cursors.Default
                    Exit Sub

                Catch ex As Exception
                    Windows.Forms.Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:EvrakGetir" & vbNewLine & "Mesaj: " & ex.Message, MsgBoxStyle.Exclamation, "UYARI")
                End Try
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox(strIsEmriNo & " no'lu iş emri bulunamadı.", MsgBoxStyle.Exclamation, "UYARI")
            End If

        End If

        ' This is reached after a not-found message, a caught error or a Nothing result. The boxes
        ' are emptied for the next entry.
        Windows.Forms.Cursor.Current = Cursors.Default

        txtIsEmriNo.Text = ""
        txtIsEmriNoBar.Text = ""

    End Sub

    Public Sub New()
        InitializeComponent()
        ' The window state is taken from intWindowsState after the controls are built.
        WindowState = intWindowsState
    End Sub
End Class
End Namespace
