' Order picking into waybills, part 1 (job J20): the PL, PL_2 and Dağıtım screens opened from the menu, against the
' stand-in's seed orders SP-101 .. SP-108 (depot 3).
Public Class PickingTests

    ''' <summary>
    ''' Only doc_kind 1 lines of one series and number, so each item appears once per row and row 0
    ''' is the lowest item code.
    ''' </summary>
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
        ' The lot suffix is read from the scan, so Enter in txtParti below accepts it without
        ' typing.
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011NK2601")      ' lot item: barcode + batch
        Tus(Kontrol(frm, "txtParti"), Keys.Enter)
        Okut(Kontrol(frm, "txtMiktar"), "3")
        ' Each scan of the same item adds to its existing line instead of opening a new one.
        For i As Integer = 1 To 2                                    ' the same item scanned twice
            Okut(Kontrol(frm, "txtBarkod"), "8690001000035")
            Okut(Kontrol(frm, "txtMiktar"), "1")
        Next
        ' This scan adds 1 × 4 = 4 pieces of the same ŞAMPUAN item, so its line totals 1 + 1 + 4 =
        ' 6 and the waybill still has two rows.
        Okut(Kontrol(frm, "txtBarkod"), "8690002000041")              ' ŞAMPUAN, PAKET of 4
        Okut(Kontrol(frm, "txtMiktar"), "1")
        Dim dt As DataTable = Irsaliye("ISP", 101)
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal({"150.01.001", "NK2601", "1", "3"}, dt.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal(6.0, CDbl(dt.Rows(1)("qty")))
        Assert.Equal(11, IrsaliyeDurumu(101))

        Okut(Kontrol(frm, "txtBarkod"), "8690001000042")              ' DUŞ JELİ: in depot 3, on no order
        Okut(Kontrol(frm, "txtMiktar"), "1")
        Assert.Contains("Hata! 150.02.002 kodlu stok siparişte yok.", Mesajlar.Last())
        Assert.Equal(2, Irsaliye("ISP", 101).Rows.Count)

        ' The lot typed with a trailing space must find the same NK2601 line: 3 + 1 = 4, and still
        ' two rows.
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011")              ' batch typed with a trailing space
        Okut(Kontrol(frm, "txtParti"), "NK2601 ")
        Okut(Kontrol(frm, "txtMiktar"), "1")
        Assert.Equal({"150.01.001", "NK2601", "1", "4"}, Irsaliye("ISP", 101).Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal(2, Irsaliye("ISP", 101).Rows.Count)

        Tikla(Kontrol(frm, "btnFark"))
        Assert.Contains("RAPOR: rpt_SiparisIrsaliyeFark.rpt", Ciktilar("print").Last())
        Tikla(Kontrol(frm, "btnIrsaliyeSil"))
        Assert.Equal(0, Irsaliye("ISP", 101).Rows.Count)
        Assert.Equal(13, IrsaliyeDurumu(101))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub PL2PicksAnOrderIntoAWaybillAndDeletesIt()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisHazirlaPL_2")
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000001028")
        ' On PL_2 the lot is typed into txtParti by scan rather than taken from the barcode
        ' suffix.
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011")
        Okut(Kontrol(frm, "txtParti"), "NK2601")
        Okut(Kontrol(frm, "txtMiktar"), "2")
        ' Two scans of 2 pieces plus one four-pack below give 2 + 2 + 4 = 8 for ŞAMPUAN.
        For i As Integer = 1 To 2
            Okut(Kontrol(frm, "txtBarkod"), "8690001000035")
            Okut(Kontrol(frm, "txtMiktar"), "2")
        Next
        Okut(Kontrol(frm, "txtBarkod"), "8690002000041")              ' ŞAMPUAN, PAKET of 4
        Okut(Kontrol(frm, "txtMiktar"), "1")
        Dim dt As DataTable = Irsaliye("ISP", 102)
        Assert.Equal({"150.01.001", "NK2601", "1", "2"}, dt.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal(8.0, CDbl(dt.Rows(1)("qty")))
        Assert.Equal(11, IrsaliyeDurumu(102))

        Okut(Kontrol(frm, "txtBarkod"), "8690001000042")
        Okut(Kontrol(frm, "txtMiktar"), "1")
        Assert.Contains("Hata! 150.02.002 kodlu stok siparişte yok.", Mesajlar.Last())

        ' The trimmed lot merges into the NK2601 line: 2 + 1 = 3.
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011")              ' batch typed with a trailing space
        Okut(Kontrol(frm, "txtParti"), "NK2601 ")
        Okut(Kontrol(frm, "txtMiktar"), "1")
        Assert.Equal({"150.01.001", "NK2601", "1", "3"}, Irsaliye("ISP", 102).Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal(2, Irsaliye("ISP", 102).Rows.Count)

        Tikla(Kontrol(frm, "btnFark"))
        ' The difference report gets the order number as its @SIPNO parameter.
        Assert.Contains("PARAMETRE @SIPNO = 102", Ciktilar("print").Last())
        Tikla(Kontrol(frm, "btnIrsaliyeSil"))
        Assert.Equal(0, Irsaliye("ISP", 102).Rows.Count)
        Assert.Equal(13, IrsaliyeDurumu(102))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub DagitimPicksAnOrderIntoAWaybillAndDeletesIt()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisHazirlaDagitim")
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000001035")
        ' Dağıtım writes series SP with no lot, so lot_code is empty and lot_no is 0 below.
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011")
        Okut(Kontrol(frm, "txtMiktar"), "2")
        For i As Integer = 1 To 2
            Okut(Kontrol(frm, "txtBarkod"), "8690001000035")
            Okut(Kontrol(frm, "txtMiktar"), "1")
        Next
        Dim dt As DataTable = Irsaliye("SP", 103)
        Assert.Equal({"150.01.001", "", "0", "2"}, dt.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal(2.0, CDbl(dt.Rows(1)("qty")))
        Assert.Equal(11, IrsaliyeDurumu(103))

        Okut(Kontrol(frm, "txtBarkod"), "8690001000042")
        Okut(Kontrol(frm, "txtMiktar"), "1")
        Assert.Contains("Hata! 150.02.002 kodlu stok siparişte yok.", Mesajlar.Last())

        ' A Modula match for this order is seeded directly so the merge below has exactly one box
        ' to take in.
        Sorgu("INSERT INTO modula_matches (station, box, order_barcode) VALUES ('M03', 'K05', '2000000001035')")
        Tikla(Kontrol(frm, "btnIrsaliyeBirlestir"))
        ' Merging removes the merged box's match row as well as reporting the count.
        Assert.Equal("1 Modula kutusu irsaliyeye birleştirildi.", Mesajlar.Last())
        Assert.Equal(0, Sorgu("SELECT * FROM modula_matches WHERE box = 'K05'").Rows.Count)
        ' The order is scanned again so the report and deletion below run on it.
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000001035")

        Tikla(Kontrol(frm, "btnFark"))
        Assert.Contains("PARAMETRE @SIPNO = 103", Ciktilar("print").Last())
        Tikla(Kontrol(frm, "btnIrsaliyeSil"))
        Assert.Equal(0, Irsaliye("SP", 103).Rows.Count)
        Assert.Equal(13, IrsaliyeDurumu(103))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub DeletedOrderIsRefusedAndClosedOrderOpensReadOnly()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisHazirlaPL")
        ' A deleted order is refused before any data is loaded, so txtSipNo stays empty.
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000001059")
        Assert.Equal("Sipariş silinmiştir. İşlem yapılamaz!", Mesajlar.Last())
        Assert.Equal("", Kontrol(frm, "txtSipNo").Text)
        ' A closed order still loads its number, 104, but both the adding and the waybill panels
        ' are disabled.
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000001042")
        Assert.Equal("Sipariş kapanmıştır. İşlem yapılamaz!", Mesajlar.Last())
        Assert.Equal("104", Kontrol(frm, "txtSipNo").Text)
        Assert.False(Kontrol(frm, "pnlListeyeEkle").Enabled)
        Assert.False(Kontrol(frm, "pnlIrsaliyeIslemler").Enabled)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub WaybillBegunOnAnEarlierDayIsMovedToToday()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisHazirlaPL")
        ' Opening an order whose waybill has an earlier date rewrites that date to today.
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000001066")
        Assert.Contains("İrsaliye tarihi güncellendi!", Mesajlar)
        ' Each waybill line is joined to its stock movement of doc_type 6 through line_no = the
        ' waybill line id, so both dates can be checked together.
        Dim dt As DataTable = Sorgu("SELECT w.doc_date, m.move_date FROM waybill_lines w JOIN stock_movements m ON m.line_no = w.id AND m.doc_type = 6 WHERE w.series = 'ISP' AND w.doc_no = 106")
        Assert.Equal(Today, CDate(dt.Rows(0)("doc_date")))
        Assert.Equal(Today, CDate(dt.Rows(0)("move_date")))
        Assert.Equal(Today, CType(Kontrol(frm, "dtpIrsTarih"), DateTimePicker).Value)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub TakingBackIsLimitedToWhatWasScanned()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisHazirlaDagitim")
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000001080")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000035")
        Okut(Kontrol(frm, "txtMiktar"), "3")
        ' The take-back of 5 is refused because only 3 were scanned; the take-back of 1 is
        ' accepted, leaving 3 − 1 = 2.
        For Each strMiktar As String In {"5", "1"}                   ' F1 (Çıkar) takes back from the same item
            Okut(Kontrol(frm, "txtBarkod"), "8690001000035")
            Kontrol(frm, "txtMiktar").Text = strMiktar
            Tus(Kontrol(frm, "txtMiktar"), Keys.F1)
        Next
        Assert.Contains("Okutulan miktardan fazla!", Mesajlar)
        Assert.Equal(2.0, CDbl(Irsaliye("SP", 108).Rows(0)("qty")))
        ' The net movement is −2: 3 out for the scan and 1 back in for the take-back.
        Assert.Equal(-2.0, CDbl(Sorgu("SELECT SUM(qty_in - qty_out) FROM stock_movements WHERE doc_series = 'SP' AND doc_no = 108").Rows(0)(0)))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub GroupDeleteTakesOnlyThatGroupOffTheWaybill()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisHazirlaPL_2")
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000001073")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011")
        Okut(Kontrol(frm, "txtParti"), "NK2601")
        Okut(Kontrol(frm, "txtMiktar"), "1")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000035")
        Okut(Kontrol(frm, "txtMiktar"), "1")
        ' ŞAMPUAN is scanned again while already on the list, so Grup Sil acts on its group.
        Okut(Kontrol(frm, "txtBarkod"), "8690001000035")              ' on the list: Grup Sil offers its group (MAM/SAC)
        Tikla(Kontrol(frm, "btnGrupSil"))
        Assert.Equal("Grup silindi.", Mesajlar.Last())
        ' Only ŞAMPUAN's group is removed; the lot line of 150.01.001 stays on the waybill.
        Assert.Equal({"150.01.001"}, Irsaliye("ISP", 107).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("item_code"))))
        frm.Dispose()
    End Sub

End Class
