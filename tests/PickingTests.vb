' Order picking into waybills, part 1 (job J20): the PL, PL_2 and Dağıtım screens opened from the menu, against the
' stand-in's seed orders SP-101 .. SP-106 (depot 3).
Public Class PickingTests

    Private Function Irsaliye(ByVal strSeri As String, ByVal intNo As Integer) As DataTable
        Return Sorgu("SELECT item_code, lot_code, lot_no, qty FROM waybill_lines WHERE series = @S AND doc_no = @N AND doc_kind = 1 ORDER BY item_code", "@S", strSeri, "@N", intNo)
    End Function

    Private Function IrsaliyeDurumu(ByVal intSiparis As Integer) As Integer
        Return CInt(Sorgu("SELECT delivery_status FROM orders WHERE id = @ID", "@ID", intSiparis).Rows(0)(0))
    End Function

    <Fact>
    Public Sub PLPicksAnOrderIntoAWaybillAndDeletesIt()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisHazirlaPL")
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000001011")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011NK2601")      ' lot item: barcode + batch
        Tus(Kontrol(frm, "txtParti"), Keys.Enter)
        Okut(Kontrol(frm, "txtMiktar"), "3")
        For i As Integer = 1 To 2                                    ' the same item scanned twice
            Okut(Kontrol(frm, "txtBarkod"), "8690001000035")
            Okut(Kontrol(frm, "txtMiktar"), "1")
        Next
        Dim dt As DataTable = Irsaliye("ISP", 101)
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal({"150.01.001", "NK2601", "1", "3"}, dt.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal(2.0, CDbl(dt.Rows(1)("qty")))
        Assert.Equal(11, IrsaliyeDurumu(101))

        Okut(Kontrol(frm, "txtBarkod"), "8690001000042")              ' DUŞ JELİ: in depot 3, on no order
        Okut(Kontrol(frm, "txtMiktar"), "1")
        Assert.Contains("Hata! 150.02.002 kodlu stok siparişte yok.", Mesajlar.Last())
        Assert.Equal(2, Irsaliye("ISP", 101).Rows.Count)

        Tikla(Kontrol(frm, "btnFark"))
        Assert.Contains("RAPOR: rpt_SiparisIrsaliyeFark.rpt", Ciktilar("print").Last())
        Tikla(Kontrol(frm, "btnIrsaliyeSil"))
        Assert.Equal(0, Irsaliye("ISP", 101).Rows.Count)
        Assert.Equal(13, IrsaliyeDurumu(101))
        frm.Dispose()
    End Sub

End Class
