' A barcode lookup form: pressing Enter with a 13-character entry queries the stock procedure
' through WebServisIslem and shows the first row's unit, stock code and name. Entering "0" instead
' resets the form. Temizle clears the entry and result labels and runs on load, before showing
' results and after any failed lookup.
Namespace TORTALIX
Public Class frm_BarkodKontrol
#Region "Declarations"

#End Region

#Region "Click Events"

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()

    End Sub
    Private Sub txtBarkod_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' "0" works as a reset command; any other length than 13 is ignored without a message.
            If txtBarkod.Text = "0" Then
                Temizle()
                lblBarkod.Text = ""
            ElseIf txtBarkod.TextLength = 13 Then
                BarkoddanStokGetir()
            End If
        End If
    End Sub
    Private Sub BarkoddanStokGetir()
        Dim ds As DataSet
        ds = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", txtBarkod.Text)

        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then

                Try
                    ' Copy the barcode before Temizle empties the text box.
                    lblBarkod.Text = txtBarkod.Text
                    Temizle()
                    txtBarkod.Focus()
                    With ds.Tables(0).Rows(0)
                        lblBirim.Text = .Item("BIRIM")
                        lblStokKodu.Text = .Item("STOK KODU")
                        lblStokAdi.Text = .Item("STOK ADI")
                    End With
                    ' Only a fully displayed row exits here; if reading a column throws, control
                    ' falls through to the clearing below.
                    Exit Sub

                Catch ex As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                End Try
            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
        ' Reached when the call returns Nothing (silently), no rows match, or display failed.
        Temizle()
        lblBarkod.Text = ""

    End Sub

#End Region

    Private Sub Temizle()
        txtBarkod.Text = ""
        lblBirim.Text = ""
        lblStokAdi.Text = ""
        lblStokKodu.Text = ""
        txtBarkod.Focus()
    End Sub

    Private Sub frm_BarkodKontrol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_BarkodKontrol_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Temizle()
        lblBarkod.Text = ""
    End Sub

    Public Sub New()

        ' Bu çağrı Windows Form Tasarımcısı için gereklidir.
        InitializeComponent()
        WindowState = intWindowsState

    End Sub

End Class
End Namespace
