' The start path: first start's settings, sign-in and menu, exit password, version check, printing and mail.
Public Class StartTests
    <Fact>
    Public Sub FirstStartWritesTheServiceAddressFromTheParameterScreen()
        ServisBaslat()
        IO.File.Delete(strIniPath)
        Dim frm As New frm_Parametre
        frm.Show()
        Kontrol(frm, "txtIP1").Text = ServisUrl.Split("/"c)(2)
        Tikla(Kontrol(frm, "btnTest1"))
        Assert.Equal("Bağlantı başarılı.", Mesajlar.Last())
        Tikla(Kontrol(frm, "btnTamam"))
        Dim ini As String = IO.File.ReadAllText(strIniPath)
        Assert.Contains("URL1 = " & ServisUrl, ini)
        Assert.Contains("Firm = FENBEDOR", ini)
    End Sub

    <Fact>
    Public Sub SignInBuildsTheUsersMenu()
        Dim frm As frm_Main1 = GirisYap("depo2", "2222")
        Assert.Equal(2, pintUserNo)
        Kontrol(frm, "RafKontrol")
        Assert.Throws(Of ArgumentException)(Function() Kontrol(frm, "UretimRapor"))
        Assert.Equal(1, Sorgu("SELECT * FROM user_log WHERE user_no = 2").Rows.Count)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        ServisBaslat()
        Modal("frm_Giris", Sub(f)
                               Kontrol(f, "txtKullanici").Text = "ADMIN"
                               Kontrol(f, "txtSifre").Text = "9999"
                               Tikla(Kontrol(f, "btnTamam"))
                               f.Close()
                           End Sub)
        Dim frm As New frm_Main1
        frm.Show()
        Assert.Equal("Hatalı şifre!", Mesajlar.Single())
        Assert.Equal(0, pintUserNo)
        Assert.Throws(Of ArgumentException)(Function() Kontrol(frm, "DepoSevkPLR"))
    End Sub
    <Fact>
    Public Sub ExitAsksForTheServicePassword()
        Dim frm As frm_Main1 = GirisYap()
        Dim sifre As New frm_Password
        sifre.Show()
        Okut(Kontrol(sifre, "txtPassword"), "0000")
        Cevaplar.Enqueue(DialogResult.No)
        Okut(Kontrol(sifre, "txtPassword"), "1234")
        Assert.Equal({"Yanlış şifre!", "Programdan çıkılsın mı?"}, Mesajlar.ToArray())
    End Sub

    <Fact>
    Public Sub MissingUpdaterIsDownloadedAtStart()
        ServisBaslat()
        Dim strGuncelleme As String = GetCurrentDirectory() & "\FENBEDOR_GUNCELLEME.exe"
        IO.File.Delete(strGuncelleme)
        GirisYap()
        Assert.True(IO.File.Exists(strGuncelleme))
    End Sub

    <Fact>
    Public Sub NewerVersionOnTheServerStopsTheSignIn()
        ServisBaslat()
        Sorgu("UPDATE app_versions SET major = 9")
        Dim strLog As String = GetCurrentDirectory() & "\FENBEDOR_GUNCELLEME.log"
        IO.File.Delete(strLog)
        AssemblyOku()
        Assert.False(VersiyonKontrol())
        Assert.Equal("Güncelleme yapılacaktır.", Mesajlar.Single())
        Assert.True(pblnGuncelle)
        Threading.SpinWait.SpinUntil(Function() IO.File.Exists(strLog), 10000)
        Assert.True(IO.File.Exists(strLog))
    End Sub
End Class
