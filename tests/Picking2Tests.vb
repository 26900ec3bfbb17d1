' Order picking, part 2 (jobs J20–J22): picking from the package store (19), from packages with lots and from the stand
' store (54), Modula station/box matching and the packing list, through the menu, against seed orders SP-901 .. SP-904.
Public Class Picking2Tests

    ''' <summary>
    ''' Reads every waybill line of one order number across all series and document kinds, ordered
    ''' by doc_kind then item_code, so the depot 3 line and the store line of the same item can be
    ''' checked side by side by row position.
    ''' </summary>
    Private Function Irsaliye(ByVal intNo As Integer) As DataTable
        Return Sorgu("SELECT series, item_code, lot_code, lot_no, qty, source_depot FROM waybill_lines WHERE doc_no = @N ORDER BY doc_kind, item_code", "@N", intNo)
    End Function

    ''' <summary>
    ''' Net stock of an item in one depot, summed over all its movements as qty_in minus qty_out; a
    ''' depot with no movements gives no row value and the CDbl conversion would fail, so it is only
    ''' called for seeded item/depot pairs.
    ''' </summary>
    Private Function Stok(ByVal strStok As String, ByVal intDepo As Integer) As Double
        Return CDbl(Sorgu("SELECT SUM(qty_in - qty_out) FROM stock_movements WHERE item_code = @S AND depot_no = @D", "@S", strStok, "@D", intDepo).Rows(0)(0))
    End Function

    ''' <summary>
    ''' The order's delivery_status; these tests expect 11 while a waybill is being picked and 13
    ''' once it has been deleted.
    ''' </summary>
    Private Function IrsaliyeDurumu(ByVal intSiparis As Integer) As Integer
        Return CInt(Sorgu("SELECT delivery_status FROM orders WHERE id = @ID", "@ID", intSiparis).Rows(0)(0))
    End Function

    <Fact>
    Public Sub PakettenPicksAnOrderFromThePackageStoreAndDeletesTheWaybill()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisHazirlaPaketten")
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000009018")
        Okut(Kontrol(frm, "txtBarkod"), "8690002000041")              ' ŞAMPUAN, PAKET of 4
        Okut(Kontrol(frm, "txtMiktar"), "2")
        ' Two of the four-pack gives 2 × 4 = 8 pieces, written twice: an ISP line for depot 3 and
        ' a PSP line for package store 19.
        Dim dt As DataTable = Irsaliye(901)
        Assert.Equal({"ISP", "150.02.001", "", "0", "8", "3"}, dt.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal({"PSP", "150.02.001", "", "0", "8", "19"}, dt.Rows(1).ItemArray.Select(Function(v) CStr(v)))
        ' Store 19 drops from 240 to 232, which is 240 − 8; depot 3 is not checked here.
        Assert.Equal(232.0, Stok("150.02.001", 19))
        Assert.Equal(11, IrsaliyeDurumu(901))

        Okut(Kontrol(frm, "txtBarkod"), "8690002000065")              ' DUŞ JELİ: in the package store, on no order
        Okut(Kontrol(frm, "txtMiktar"), "1")
        ' A refused scan must add no line, so the waybill still has only its two rows.
        Assert.Contains("Hata! 150.02.002 kodlu stok siparişte yok.", Mesajlar.Last())
        Assert.Equal(2, Irsaliye(901).Rows.Count)

        Tikla(Kontrol(frm, "btnYazdir"))
        Assert.Contains("RAPOR: rpt_SiparisIrsaliyesi.rpt", Ciktilar("print").Last())
        ' Deleting the waybill removes both series' lines and returns the 8 pieces to store 19,
        ' giving 240 again.
        Tikla(Kontrol(frm, "btnIrsaliyeSil"))
        Assert.Equal(0, Irsaliye(901).Rows.Count)
        Assert.Equal(240.0, Stok("150.02.001", 19))
        Assert.Equal(13, IrsaliyeDurumu(901))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub PakettenPartiliPicksLotsFromThePackageStoreAndDeletesTheWaybill()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisHazirlaPakettenPartili")
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000009025")
        ' The lot is read from the same scan as the barcode, so the quantity step below runs
        ' against lot NK2602 without typing it.
        Okut(Kontrol(frm, "txtBarkod"), "8690002000010NK2602")        ' NEM KREM, PAKET of 6, lot NK2602
        ' Enter in txtParti confirms the lot already filled from the scan and moves on to the
        ' quantity.
        Tus(Kontrol(frm, "txtParti"), Keys.Enter)
        Okut(Kontrol(frm, "txtMiktar"), "2")
        ' Two packs of 6 give 12 pieces, and both lines keep series ISP with lot NK2602, unlike
        ' the plain package screen, which writes PSP for the store line; the depot column tells
        ' them apart (3 and 19).
        Dim dt As DataTable = Irsaliye(902)
        Assert.Equal({"ISP", "150.01.001", "NK2602", "2", "12", "3"}, dt.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal({"ISP", "150.01.001", "NK2602", "2", "12", "19"}, dt.Rows(1).ItemArray.Select(Function(v) CStr(v)))
        ' The plain barcode is followed by the lot typed separately with a trailing space, and it
        ' must still match the existing NK2602 line.
        Okut(Kontrol(frm, "txtBarkod"), "8690002000010")               ' the same lot again, typed with a trailing space
        Okut(Kontrol(frm, "txtParti"), "NK2602 ")
        Okut(Kontrol(frm, "txtMiktar"), "1")
        ' The trimmed lot merges into the first row instead of opening a new one: 12 + 1 × 6 = 18.
        Assert.Equal({"ISP", "150.01.001", "NK2602", "2", "18", "3"}, Irsaliye(902).Rows(0).ItemArray.Select(Function(v) CStr(v)))

        Okut(Kontrol(frm, "txtBarkod"), "8690001000042")              ' DUŞ JELİ: not on the order
        Okut(Kontrol(frm, "txtMiktar"), "1")
        Assert.Contains("Hata! 150.02.002 kodlu stok siparişte yok.", Mesajlar.Last())

        Tikla(Kontrol(frm, "btnYazdir"))
        ' This screen prints the _PL variant of the waybill report, not the one the plain package
        ' screen uses.
        Assert.Contains("RAPOR: rpt_SiparisIrsaliyesi_PL.rpt", Ciktilar("print").Last())
        Tikla(Kontrol(frm, "btnIrsaliyeSil"))
        Assert.Equal(0, Irsaliye(902).Rows.Count)
        Assert.Equal(13, IrsaliyeDurumu(902))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub StanddanPicksAnOrderFromTheStandAndDeletesTheWaybill()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisHazirlaStanddan")
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000009032")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000035")              ' ŞAMPUAN, pieces
        Okut(Kontrol(frm, "txtMiktar"), "5")
        ' Five single pieces give an ISP line for depot 3 and an SSP line for stand store 54, both
        ' of quantity 5.
        Dim dt As DataTable = Irsaliye(903)
        Assert.Equal({"ISP", "150.02.001", "", "0", "5", "3"}, dt.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal({"SSP", "150.02.001", "", "0", "5", "54"}, dt.Rows(1).ItemArray.Select(Function(v) CStr(v)))
        ' Stand stock is 120 before picking, so 120 − 5 = 115.
        Assert.Equal(115.0, Stok("150.02.001", 54))

        Okut(Kontrol(frm, "txtBarkod"), "8690001000042")              ' DUŞ JELİ: on the stand, not on the order
        Okut(Kontrol(frm, "txtMiktar"), "1")
        Assert.Contains("Hata! 150.02.002 kodlu stok siparişte yok.", Mesajlar.Last())

        ' Deleting the waybill puts the 5 pieces back on the stand (115 + 5 = 120) and sets the
        ' order to status 13.
        Tikla(Kontrol(frm, "btnIrsaliyeSil"))
        Assert.Equal(0, Irsaliye(903).Rows.Count)
        Assert.Equal(120.0, Stok("150.02.001", 54))
        Assert.Equal(13, IrsaliyeDurumu(903))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub PakettenChecksTheStockOfThePackageStore()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisHazirlaPaketten")
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000009018")
        ' A box of 48 taken 4 times needs 192 pieces, more than the 144 in store 19, so the line
        ' is refused.
        Okut(Kontrol(frm, "txtBarkod"), "8690002000027")              ' NEM KREM, KOLI of 48: 4 × 48 > 144 in store 19
        Okut(Kontrol(frm, "txtMiktar"), "4")
        ' The message is checked by its start and end only, because a date sits between them.
        Assert.StartsWith("150.01.001 için ", Mesajlar.Last())
        Assert.EndsWith("tarihinde depoda yeterli miktar bulunmuyor!", Mesajlar.Last())
        ' The stock refusal must leave the waybill empty, not partly written.
        Assert.Equal(0, Irsaliye(901).Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub ModulaMatchesAnOrderToAStationBoxAndUnmatchesIt()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisModulaEsleme")
        Dim grd As DataGrid = CType(Kontrol(frm, "grdListe"), DataGrid)
        ' Only the seeded M01 / K01 match is listed before anything is added.
        Assert.Equal(1, CType(grd.DataSource, DataView).Count)          ' the seeded match M01 / K01
        Okut(Kontrol(frm, "txtIstasyon"), "M02")
        Okut(Kontrol(frm, "txtKutu"), "K01")
        Okut(Kontrol(frm, "txtSiparis"), "2000000009049")
        ' Box K01 is already used at station M01, but here it is paired with station M02, so the
        ' add is accepted.
        Tikla(Kontrol(frm, "btnEkle"))
        Assert.Equal(1, Sorgu("SELECT * FROM modula_matches WHERE station = 'M02' AND box = 'K01' AND order_barcode = '2000000009049'").Rows.Count)
        ' The new match appears in the first grid row, station column.
        Assert.Equal("M02", grd(0, 0))

        grd.CurrentCell = New DataGridCell(0, 1)                       ' the user taps the listed row
        ' Deleting the selected row removes the M02 match from the table, and the grid view then
        ' lists no rows.
        Tikla(Kontrol(frm, "btnSil"))
        Assert.Equal(0, Sorgu("SELECT * FROM modula_matches WHERE station = 'M02'").Rows.Count)
        Assert.Equal(0, CType(grd.DataSource, DataView).Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub ModulaRefusesAnUnknownOrderAndAFullBox()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisModulaEsleme")
        ' The first barcode belongs to no order; the second is a real order, but M01 / K01 already
        ' holds order 2000000000015.
        For Each strSiparis As String In {"2999999999999", "2000000009018"}
            Kontrol(frm, "txtIstasyon").Text = "M01"
            Kontrol(frm, "txtKutu").Text = "K01"
            Kontrol(frm, "txtSiparis").Text = strSiparis
            Tikla(Kontrol(frm, "btnEkle"))
        Next
        ' Exactly these two messages are expected, in this order, one for each refused add.
        Assert.Equal({"2999999999999 barkodlu sipariş bulunamadı!", "M01 istasyonu K01 kutusunda 2000000000015 siparişi var!"}, Mesajlar)
        ' Neither refusal writes a row, so only the seeded match remains.
        Assert.Equal(1, Sorgu("SELECT * FROM modula_matches").Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub CekiListesiMakesAPackageListPrintsMailsAndDeletesIt()
        Dim frm As Form = MenudenAc(GirisYap(), "CekiListesi")
        ' Index 2 selects the Paket list, stored as list_type 2 in the queries below.
        CType(Kontrol(frm, "cmbTip"), ComboBox).SelectedIndex = 2      ' Paket
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000009049")
        ' The carton's 60 width is copied onto each line scanned into it.
        Okut(Kontrol(frm, "txtKoliBarkod"), "2100000000015")           ' carton 60x40x40
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011")               ' NEM KREM → 3304.99 / KREM
        Okut(Kontrol(frm, "txtMiktar"), "24")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000035")               ' ŞAMPUAN → 3305.10 / SAC, same box
        Okut(Kontrol(frm, "txtMiktar"), "48")
        ' Both items go into carton 1, so both lines have first_box = last_box = 1; the second
        ' line has box_count 0 because the first line already counted the shared box.
        Dim dt As DataTable = Sorgu("SELECT line_no, first_box, last_box, invoice_code, qty, box_count, width FROM packing_list_lines WHERE order_no = 904 AND list_type = 2 ORDER BY line_no")
        Assert.Equal({"1", "1", "1", "3304.99", "24", "1", "60"}, dt.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal({"2", "1", "1", "3305.10", "48", "0", "60"}, dt.Rows(1).ItemArray.Select(Function(v) CStr(v)))
        CType(Kontrol(frm, "grdListe"), DataGrid).CurrentCell = New DataGridCell(0, 0)   ' the crème's line, saved again
        Tikla(Kontrol(frm, "btnSec"))
        Tus(Kontrol(frm, "txtMiktar"), Keys.Enter)
        Assert.Equal("1", CStr(Sorgu("SELECT box_count FROM packing_list_lines WHERE order_no = 904 AND list_type = 2 AND line_no = 1").Rows(0)(0)))

        Tikla(Kontrol(frm, "btnYazdir"))
        Assert.Contains("RAPOR: rpt_CekiListesi.rpt", Ciktilar("print").Last())
        Tikla(Kontrol(frm, "btnFark"))                                 ' 24 of the 96 creams are packed
        Assert.Contains("RAPOR: rpt_CekiListesiFark.rpt", Ciktilar("print").Last())
        ' Marking the list ready sends a mail whose subject names the order, an item code and the
        ' list type.
        Tikla(Kontrol(frm, "btnHazir"))
        Assert.Contains("SUBJECT: Çeki Listesi Hazır. SP-904 120.01.001 / Paket", Ciktilar("mail").Last())
        Assert.Contains("TO: fatura@fenbedor.example", Ciktilar("mail").Last())

        ' Deleting the list empties packing_list_lines completely, not just order 904's Paket
        ' rows.
        Tikla(Kontrol(frm, "btnCekiSil"))
        Assert.Equal("Tüm liste silindi!", Mesajlar.Last())
        Assert.Equal(0, Sorgu("SELECT * FROM packing_list_lines").Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub CekiListesiJoinsThePackageListToTheBoxListAndAddsWholeBoxes()
        Dim frm As Form = MenudenAc(GirisYap(), "CekiListesi")
        CType(Kontrol(frm, "cmbTip"), ComboBox).SelectedIndex = 2
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000009049")
        Okut(Kontrol(frm, "txtKoliBarkod"), "2100000000015")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011")
        Okut(Kontrol(frm, "txtMiktar"), "24")
        ' Joining moves the Paket list's single crème line onto the order's Koli list.
        Tikla(Kontrol(frm, "btnCekiBirlestir"))                        ' Paket list → Koli list
        Assert.Equal("Düzenleme yapıldı!", Mesajlar.Last())

        ' A new list starts on the Koli type, list_type 1 in the query below.
        Tikla(Kontrol(frm, "btnYeni"))                                 ' back to Koli
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000009049")
        ' ŞAMPUAN's own box barcode counts whole boxes of 24, so a quantity of 2 means 2 boxes, 48
        ' pieces.
        Okut(Kontrol(frm, "txtKoliBarkod"), "8690002000058")           ' ŞAMPUAN's own box of 24
        Okut(Kontrol(frm, "txtMiktar"), "2")
        Dim dt As DataTable = Sorgu("SELECT line_no, first_box, last_box, invoice_code, qty, per_box, box_count FROM packing_list_lines WHERE order_no = 904 AND list_type = 1 ORDER BY line_no")
        ' The joined crème line keeps box 1, so the whole boxes continue from there as boxes 2 to
        ' 3: 2 boxes × 24 per box = 48.
        Assert.Equal({"1", "1", "1", "3304.99", "24", "24", "1"}, dt.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal({"2", "2", "3", "3305.10", "48", "24", "2"}, dt.Rows(1).ItemArray.Select(Function(v) CStr(v)))
        ' The grid shows both Koli lines, the joined one and the added one.
        Assert.Equal(2, CType(CType(Kontrol(frm, "grdListe"), DataGrid).DataSource, DataView).Count)
        frm.Dispose()
    End Sub

End Class
