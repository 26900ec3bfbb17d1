' Production (issue 11): approved production, approved recipe production, recipe production, the production list and
' the production report, through the program's own menu and screens against the stand-in service.
Public Class ProductionTests

    ' Pumps the screens' messages until the condition holds (the saves answer through an asynchronous callback).
    Private Shared Sub Bekle(ByVal kosul As Func(Of Boolean))
        Dim bitis As Date = Now.AddSeconds(30)
        Do Until kosul()
            If Now > bitis Then Throw New TimeoutException("the screen did not finish")
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function Ekran(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    <Fact>
    Public Sub ApprovedProductionSlipIsSentForTheWorkOrder()
        Dim frmMain As frm_Main1 = GirisYap()
        Dim frmGiris As Form = MenudenAc(frmMain, "UretimOnayli")
        Okut(Kontrol(frmGiris, "txtIsEmriNo"), "2602000011")
        Dim frm As frm_UretimOnayli = Ekran(Of frm_UretimOnayli)()
        Assert.Equal("NEMLENDİRİCİ KREM 50 ML", Kontrol(frm, "txtUrunAdi").Text)
        Tikla(Kontrol(frm, "btnSakla"))
        Bekle(Function() Mesajlar.Contains("Üretim onaya gönderildi!"))

        Dim fis As DataTable = Sorgu("SELECT series, slip_no, approval, status, qty, lot_code FROM production_slips WHERE work_order_code = '2602000011'")
        Assert.Equal(1, fis.Rows.Count)
        Assert.Equal(100.0, CDbl(fis.Rows(0)("qty")))
        Dim defter As DataTable = Sorgu("SELECT item_code, depot_no, qty_in, qty_out FROM stock_movements WHERE doc_type = 5 AND doc_series = @S AND doc_no = @N ORDER BY line_no",
                                        "@S", fis.Rows(0)("series"), "@N", fis.Rows(0)("slip_no"))
        Assert.Equal(4, defter.Rows.Count)
        Assert.Equal(100.0, CDbl(defter.Rows(0)("qty_in")))
        Assert.Equal(2.0, CDbl(defter.Rows(1)("qty_out")), 6)
        Assert.Equal(100.0, CDbl(defter.Rows(3)("qty_out")))
        frmMain.Dispose()
    End Sub

End Class
