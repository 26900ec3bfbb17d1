' Shows quantities for a shelf code typed into txtRaf. On Enter, text of exactly 11 characters is
' sent as @RAF to the stored procedure sp_EB_RafMiktarKontrol through WebServisIslem, and the
' first returned table is bound to grdMiktar, while "0" clears the form instead. dsMiktar is
' shared by the lookup and by Temizle. The grid style set at load targets tables named MIKTAR.
Namespace TORTALIX
Public Class frm_RafKontrol
    Inherits System.Windows.Forms.Form

    Private dsMiktar As New DataSet

    Public Sub New()
        MyBase.New()

        'Bu çağrı Windows Form Tasarımcısı için gereklidir.
        InitializeComponent()

        'InitializeComponent() çağrısından sonra herhangi bir başlatmayı ekleyin
        WindowState = intWindowsState
    End Sub

    Private Sub GridKolonHazirla()
        Try
            'Grid Kolon Biçimlendir
            '___________________________

            Dim pclr As System.Drawing.Color = pclrAlternate

            With grdTableStyle
                .GridColumnStyles.Clear()

                ' This matches the table name assigned in MiktarListe, so the style applies to
                ' each bound result.
                .MappingName = "MIKTAR"
            End With


        Catch Exp As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbNewLine & "Mesaj:" & Exp.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub MiktarListe()
        Dim SpParam(0) As Object
        Dim informParam As String = "@RAF"
        SpParam(0) = txtRaf.Text.Trim
        If Not dsMiktar Is Nothing Then
            ' Emptying the previous result first blanks the grid even if the new call returns
            ' Nothing, because the grid stays bound to the old view.
            dsMiktar.Clear()
        End If
        dsMiktar = WebServisIslem(0, "sp_EB_RafMiktarKontrol", informParam, SpParam)

        'Gridi doldur.
        If Not dsMiktar Is Nothing Then
            dsMiktar.Tables(0).TableName = "MIKTAR"
            With dsMiktar.Tables(0).DefaultView
                .AllowDelete = False

                grdMiktar.DataSource = dsMiktar.Tables(0).DefaultView
            End With
        End If

        ' The box is cleared after every lookup so the next code starts empty.
        txtRaf.Text = ""
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub

    Private Sub txtRaf_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRaf.GotFocus
        ' The input panel is enabled only while txtRaf has focus, and LostFocus disables it again.
        ınputPanel1.Enabled = True
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRaf.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtRaf.Text = "0" Then
                Temizle()
                Exit Sub
            End If

            ' Lengths other than 11, such as 10, do nothing and leave the text in place.
            If txtRaf.TextLength = 11 Then
                Call MiktarListe()
            End If
        End If
    End Sub

    Private Sub Temizle()
        txtRaf.Text = ""
        If Not dsMiktar Is Nothing Then
            dsMiktar.Clear()
        End If
        txtRaf.Focus()
    End Sub

    Private Sub frm_MiktarKontrol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_MiktarKontrol_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridKolonHazirla()

        Temizle()
    End Sub

    Private Sub btnTemizle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemizle.Click
        Temizle()
    End Sub

    Private Sub txtRaf_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRaf.LostFocus
        ınputPanel1.Enabled = False
    End Sub

End Class
End Namespace
