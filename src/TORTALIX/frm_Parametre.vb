' Lets the user enter up to two server addresses and a firm, checks each address by calling the
' web service, and saves the outcome to a settings file before ending the application. Load fills
' the address boxes from the stored URLs and picks the firm option. Button_Test builds a URL from
' the typed address and the firm, stores it in pstrURL1 or pstrURL2 and points FenbedorWebService
' at it. Saving is only possible after a successful test, and both saving and cancelling end the
' application.
Namespace TORTALIX
Public Class frm_Parametre

    Private Sub btnTest1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTest1.Click
        Button_Test(1)
    End Sub

    Private Sub Button_Test(ByVal intIp As Integer)
        Cursor.Current = Cursors.WaitCursor

        ' strFirma stays empty if no option is checked, and the kimya option uses a fixed name
        ' rather than its caption.
        Dim strFirma As String = ""
        If optGolden.Checked = True Then
            strFirma = optGolden.Text
        End If
        If optMinerex.Checked = True Then
            strFirma = optMinerex.Text
        End If
        If optKimya.Checked = True Then
            strFirma = "ERKULKIMYA"
        End If

        Select Case intIp
            Case 1
                pstrURL1 = String.Format("http://{0}/{1}_WS/Service.asmx", txtIP1.Text.Trim, strFirma)
                FenbedorWebService.Url = pstrURL1
            Case 2
                ' A blank second address clears pstrURL2 without changing the service Url, so the
                ' call below goes to whichever URL was set before.
                If txtIP2.Text.Trim = "" Then
                    pstrURL2 = ""
                Else
                    pstrURL2 = String.Format("http://{0}/{1}_WS/Service.asmx", txtIP2.Text.Trim, strFirma)
                    FenbedorWebService.Url = pstrURL2
                End If
        End Select
        Try
            ' ServerSaati is used only as a reachability check and its result is discarded. Any
            ' exception it raises lands in the Catch.
            FenbedorWebService.ServerSaati()
            Cursor.Current = Cursors.Default
            MsgBox("Bağlantı başarılı.", MsgBoxStyle.Information, "BİLGİ")
            ' This is the only place that enables btnTamam, so settings can be saved only after a
            ' test succeeds.
            btnTamam.Enabled = True
            btnTamam.Focus()
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Bağlantı başarısız." & ex.Message, MsgBoxStyle.Exclamation, "UYARI")
        End Try
    End Sub

    Private Sub frm_Parametre_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Iptal()
        End If
    End Sub

    Private Sub frm_Parametre_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If pstrURL1 = "" Then
            txtIP1.Text = ""
        Else
            Try
                txtIP1.Text = pstrURL1.Split("/")(2)
            Catch ex As Exception
                txtIP1.Text = ""
            End Try
        End If
        If pstrURL2 = "" Then
            txtIP2.Text = ""
        Else
            Try
                txtIP2.Text = pstrURL2.Split("/")(2)
            Catch ex As Exception
                txtIP2.Text = ""
            End Try
        End If

        ' An empty stored firm defaults to FENBEDOR, which then selects optGolden below.
        If pstrIniFirma = "" Then
            pstrIniFirma = "FENBEDOR"
        End If
        ' The saved Firm text maps back to an option here. Anything besides FENBEDOR or MINEREX,
        ' including "FENBEDOR KIMYA", selects optKimya.
        If pstrIniFirma = "FENBEDOR" Then
            optGolden.Checked = True
        ElseIf pstrIniFirma = "MINEREX" Then
            optMinerex.Checked = True
        Else
            optKimya.Checked = True
        End If


        ' Saving stays off until Button_Test succeeds.
        btnTamam.Enabled = False
        Call CihazBilgileriAl()
        lblIP.Text = String.Format("IP : {0}", pstrIP)
    End Sub

    Private Sub txtIP1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP1.GotFocus
        ' Selecting all the text lets new typing replace the old address.
        txtIP1.Select(0, txtIP1.TextLength)
        inputPanel1.Enabled = True
    End Sub

    Private Sub txtIP1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIP1.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                ' F1 toggles the input panel. Enter on blank text does nothing; otherwise it hides
                ' the panel and tests address 1.
                inputPanel1.Enabled = Not inputPanel1.Enabled
            Case Keys.Enter
                If txtIP1.Text.Trim.Length = 0 Then Exit Sub
                inputPanel1.Enabled = False
                Call Button_Test(1)
        End Select
    End Sub

    Private Sub txtIP1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP1.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub txtIP1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP1.TextChanged
        ' The check uses the raw length, so text made only of spaces enables the button, and the
        ' test then builds a URL with an empty host.
        btnTest1.Enabled = (txtIP1.TextLength > 0)
    End Sub

    Private Sub btnTamam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTamam.Click
        IniDosyaKaydet()
        Me.Close()
        Application.Exit()
    End Sub

    Private Sub btnIptal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIptal.Click
        Button_Iptal()
    End Sub

    Private Sub Button_Iptal()
        Me.Close()
        Application.Exit()
    End Sub

    Private Sub IniDosyaKaydet()
        ' CreateText replaces any existing file. Each line has the form "key = value", and Firm
        ' holds the option caption, so at load only the texts FENBEDOR or MINEREX select those two
        ' options.
        Dim sW As System.IO.StreamWriter = System.IO.File.CreateText(strIniPath)

        sW.WriteLine("URL1 = " & pstrURL1)
        sW.WriteLine("URL2 = " & pstrURL2)
        If optGolden.Checked = True Then
            sW.WriteLine("Firm = " & optGolden.Text)
        ElseIf optMinerex.Checked = True Then
            sW.WriteLine("Firm = " & optMinerex.Text)
        Else
            sW.WriteLine("Firm = " & optKimya.Text)
        End If

        sW.Close()
    End Sub

    Private Sub txtIP2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP2.GotFocus
        txtIP2.Select(0, txtIP2.TextLength)
        inputPanel1.Enabled = True
    End Sub

    Private Sub txtIP2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIP2.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                inputPanel1.Enabled = Not inputPanel1.Enabled
            Case Keys.Enter
                If txtIP2.Text.Trim.Length = 0 Then Exit Sub
                inputPanel1.Enabled = False
                Call Button_Test(2)
        End Select
    End Sub

    Private Sub txtIP2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP2.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub txtIP2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP2.TextChanged
        btnTest2.Enabled = (txtIP2.TextLength > 0)
    End Sub

    Private Sub btnTest2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest2.Click
        Call Button_Test(2)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.WindowState = intWindowsState


    End Sub
End Class
End Namespace
