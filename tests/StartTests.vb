' The start path: mod_Genel's own rules, sign-in, version check, printing and mail through the stand-in.
Public Class StartTests
    <Fact>
    Public Sub SignInBuildsTheUsersMenu()
        Dim frm As frm_Main1 = GirisYap("ADMIN", "1234")
        Assert.Equal(1, pintUserNo)
        Assert.Equal("1234", SifreCoz(Sifrele("1234")))
        Kontrol(frm, "DepoSevkPLR")
        Kontrol(frm, "UretimRapor")
        frm.Dispose()
    End Sub
End Class
