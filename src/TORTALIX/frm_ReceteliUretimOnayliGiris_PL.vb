' Looks up an approved recipe-production work order and hands it to the production entry form. The
' number comes either from a 10-character manual box or a 13-character barcode box. Enter in
' either box leads to EvrakGetir, which checks that the order exists through a stored procedure
' run by WebServisIslem. On success EvrakGetir opens frm_ReceteliUretimOnayli_MINEVAN with the
' code and closes this form. The new-record button opens that form with an empty code instead.
Option Explicit On

Namespace TORTALIX
Public Class frm_ReceteliUretimOnayliGiris_PL

    Private Sub frm_ReceteliUretimGiris_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_UretimGiris_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtIsEmriNo.Text = ""
        txtIsEmriNoBar.Text = ""
        txtIsEmriNoBar.Focus()

    End Sub

    Private Sub txtIsEmriNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIsEmriNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only an exact 10-character entry is looked up; any other length clears both boxes
            ' and moves focus to the barcode box.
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
            If txtIsEmriNoBar.TextLength = 13 Then
                ' Skips the first two characters and the last one of the scan, so "XY0123456789Z"
                ' becomes "0123456789", the same 10-character form as manual entry.
                EvrakGetir(txtIsEmriNoBar.Text.Substring(2, 10))
            Else
                txtIsEmriNo.Text = ""
                txtIsEmriNoBar.Text = ""
                ' Here a bad scan sends focus to the manual box, the reverse of the manual box's
                ' fallback.
                txtIsEmriNo.Focus()
            End If
        End If
    End Sub

    Private Sub txtIsEmriNoBar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIsEmriNoBar.TextChanged

    End Sub

    Private Sub txtIsEmriNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIsEmriNo.TextChanged

    End Sub
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The target form receives an empty work order code; the lookup is bypassed.
        Dim frm As New frm_ReceteliUretimOnayli_MINEVAN

        frm.pstrIsEmriKodu = ""
        frm.Show()
        Me.Close()

        Windows.Forms.Cursor.Current = Cursors.Default

    End Sub
    Private Sub EvrakGetir(ByVal strIsEmriNo As String)

        ' The lookup is abandoned silently when VersiyonKontrol returns False or pblnGuncelle is
        ' True.
        If VersiyonKontrol() = False Then Exit Sub

        If pblnGuncelle = True Then
            Exit Sub
        End If


        Dim ds As DataSet = Nothing

        Dim values As Object()
        Dim cmd As String

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        cmd = ""
        ' cmd and values are parallel: one parameter name, one value at index 0.
        ReDim values(0)
        cmd = cmd & "@ISEMRI"
        values(0) = strIsEmriNo

        ds = WebServisIslem(0, "sp_EB_UrunGirisSecOnayli", cmd, values)

        ' A Nothing result gives no message and falls through to clearing the boxes.
        If Not ds Is Nothing Then

            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    Dim frm As New frm_ReceteliUretimOnayli_MINEVAN

                    frm.pstrIsEmriKodu = strIsEmriNo
                    frm.Show()
                    ' Exit Sub skips the clearing below; the failure paths continue to it.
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

        Windows.Forms.Cursor.Current = Cursors.Default

        txtIsEmriNo.Text = ""
        txtIsEmriNoBar.Text = ""

    End Sub


    Public Sub New()
        InitializeComponent()
        ' The window state from intWindowsState is applied after the designer controls exist.
        WindowState = intWindowsState
    End Sub
End Class
End Namespace
