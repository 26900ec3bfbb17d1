' The start path: first start's settings, sign-in and menu, exit password, version check, printing and mail.
Public Class StartTests
    <Fact>
    Public Sub FirstStartWritesTheServiceAddressFromTheParameterScreen()
        ServisBaslat()
        ' Deleting the ini file makes the program behave as on its first start.
        IO.File.Delete(strIniPath)
        Dim frm As New frm_Parametre
        frm.Show()
        Kontrol(frm, "txtIP1").Text = ServisUrl.Split("/"c)(2)
        Tikla(Kontrol(frm, "btnTest1"))
        Assert.Equal("Bağlantı başarılı.", Mesajlar.Last())
        Tikla(Kontrol(frm, "btnTamam"))
        Dim ini As String = IO.File.ReadAllText(strIniPath)
        ' The saved ini holds the full service URL built from the host typed in.
        Assert.Contains("URL1 = " & ServisUrl, ini)
        Assert.Contains("Firm = FENBEDOR", ini)
    End Sub

    <Fact>
    Public Sub SignInBuildsTheUsersMenu()
        Dim frm As frm_Main1 = GirisYap("depo2", "2222")
        Assert.Equal("1.0.0.0", pAsName.Version.ToString())
        Assert.Equal(2, pintUserNo)
        ' Kontrol throws when a control is missing, so this call alone asserts that the menu holds
        ' RafKontrol.
        Kontrol(frm, "RafKontrol")
        Assert.Throws(Of ArgumentException)(Function() Kontrol(frm, "UretimRapor"))
        ' The sign-in is logged once for user 2.
        Assert.Equal(1, Sorgu("SELECT * FROM user_log WHERE user_no = 2").Rows.Count)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        ServisBaslat()
        ' The sign-in screen is closed after the refusal, so showing frm_Main1 can return.
        Modal("frm_Giris", Sub(f)
                               Kontrol(f, "txtKullanici").Text = "ADMIN"
                               Kontrol(f, "txtSifre").Text = "9999"
                               Tikla(Kontrol(f, "btnTamam"))
                               f.Close()
                           End Sub)
        Dim frm As New frm_Main1
        frm.Show()
        Assert.Equal("Hatalı şifre!", Mesajlar.Single())
        ' With the sign-in refused, no user is set and no menu is built.
        Assert.Equal(0, pintUserNo)
        Assert.Throws(Of ArgumentException)(Function() Kontrol(frm, "DepoSevkPLR"))
    End Sub
    <Fact>
    Public Sub ExitAsksForTheServicePassword()
        Dim frm As frm_Main1 = GirisYap()
        Dim sifre As New frm_Password
        sifre.Show()
        ' Each Enter submits the typed password; a wrong one only shows a message.
        Okut(Kontrol(sifre, "txtPassword"), "0000")
        ' No answers the exit question, so the test process itself keeps running.
        Cevaplar.Enqueue(DialogResult.No)
        Okut(Kontrol(sifre, "txtPassword"), "1234")
        Assert.Equal({"Yanlış şifre!", "Programdan çıkılsın mı?"}, Mesajlar.ToArray())
    End Sub

    <Fact>
    Public Sub MissingUpdaterIsDownloadedAtStart()
        ServisBaslat()
        ' The updater is expected next to the installed program.
        Dim strGuncelleme As String = GetCurrentDirectory() & "\FENBEDOR_GUNCELLEME.exe"
        IO.File.Delete(strGuncelleme)
        GirisYap()
        Assert.True(IO.File.Exists(strGuncelleme))
    End Sub

    ' The program as start.sh starts it, in a process of its own from \BACKUP\FENBEDOR\FENBEDOR.EXE, its EBI.ini pointing at
    ' the stand-in. Keys reach the window under the pointer (xdotool).
    Private Function ProgramiBaslat() As Process
        ' The ini is written before start so the separate process finds the service URL.
        IO.File.WriteAllText(strIniPath, "URL1 = " & ServisUrl & vbCrLf & "Firm = FENBEDOR" & vbCrLf)
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", "/BACKUP/FENBEDOR/FENBEDOR.EXE") With {.UseShellExecute = False})
        ' The search waits for a visible window whose title starts with "Versiyon". The pointer is
        ' then moved there so later keys reach it.
        Xdotool("search --sync --onlyvisible --name ^Versiyon mousemove --window %1 0 0 sleep 1")
        Return p
    End Function

    Private Sub Xdotool(ByVal strKomut As String)
        Dim p As Process = Process.Start(New ProcessStartInfo("xdotool", strKomut) With {.UseShellExecute = False})
        ' A hung xdotool call is ended after 30 seconds rather than blocking the test.
        If Not p.WaitForExit(30000) Then p.Kill()
    End Sub

    ' Whether the program ended by itself, without an error, within 30 seconds (else it is ended here).
    Private Function Bitti(ByVal p As Process) As Boolean
        ' Exit code 0 counts as a clean end; any other code fails.
        If p.WaitForExit(30000) Then Return p.ExitCode = 0
        p.Kill()
        Return False
    End Function

    <Fact>
    Public Sub ExitPasswordAtSignInEndsTheProgram()
        ServisBaslat()
        Dim p As Process = ProgramiBaslat()
        ' F3 brings up the password window, found by a title pattern, and 1234 is typed into it.
        Xdotool("key F3 search --sync --onlyvisible --name fresi.giriniz mousemove --window %1 0 0 type 1234")
        ' Return submits the password, and the confirmation's Yes button is clicked.
        Xdotool("key Return search --sync --onlyvisible --name ^Yes$ mousemove --window %1 5 5 click 1")
        Assert.True(Bitti(p))
    End Sub

    <Fact>
    Public Sub NewerVersionAtSignInStartsTheUpdaterAndEndsTheProgram()
        ServisBaslat()
        Sorgu("UPDATE app_versions SET major = 9")
        Dim strLog As String = GetCurrentDirectory() & "\FENBEDOR_GUNCELLEME.log"
        ' The log is deleted first, so its appearance proves the updater ran.
        IO.File.Delete(strLog)
        Dim p As Process = ProgramiBaslat()
        Xdotool("type DEPO2")
        Xdotool("key Return")
        Xdotool("type 2222")
        ' The version check's message box ("VERSİYON KONTROL"), answered with OK.
        Xdotool("key Return search --sync --onlyvisible --name KONTROL$ search --sync --onlyvisible --name ^OK$ mousemove --window %1 5 5 click 1")
        Assert.True(Bitti(p))
        ' The updater may write its log after the program has ended, so the test waits up to 10
        ' seconds.
        Threading.SpinWait.SpinUntil(Function() IO.File.Exists(strLog), 10000)
        Assert.True(IO.File.Exists(strLog))
    End Sub
End Class
