' Purchasing and receiving (jobs J16-J18): frm_VerilenSiparis (supplier orders), frm_SiparisKabul (goods received
' against supplier orders) and frm_MalKabul (goods-receipt note without order), opened from the menu. Seed: supplier
' orders SV-1 .. SV-3 (SV-2 = ÖZ AMBALAJ 1000 × 151.01.001; SV-3 = KİMYA HAMMADDE 20 × 152.01.002 and 100 × 152.01.001,
' 40 of it received on note MK-2), the invoiced note MK-1; SIPKARYUZDE lets a receipt exceed the order by 10 %.
Public Class PurchasingTests

    Private Function SiparisSatirlari(ByVal intNo As Integer) As DataTable
        ' order_type = 1 selects supplier orders, while SalesTests reads customer orders with
        ' order_type = 0. Lines come back in line order.
        Return Sorgu("SELECT l.item_code, l.qty, l.unit_price FROM order_lines l JOIN orders o ON o.id = l.order_id WHERE o.order_type = 1 AND o.series = 'SV' AND o.order_no = @N ORDER BY l.line_no", "@N", intNo)
    End Function

    Private Function Teslim(ByVal intSatir As Integer) As Double
        ' Delivered quantity of one order line, by its id. Rows(0) throws when the id does not
        ' exist.
        Return CDbl(Sorgu("SELECT delivered_qty FROM order_lines WHERE id = @ID", "@ID", intSatir).Rows(0)(0))
    End Function

    Private Function Miktar(ByVal strStok As String, ByVal intDepo As Integer) As Double
        ' Stock on hand is the sum of qty_in minus qty_out for the item and depot. IFNULL turns
        ' "no movements" into 0, so CDbl never meets DBNull.
        Return CDbl(Sorgu("SELECT IFNULL(SUM(qty_in - qty_out), 0) FROM stock_movements WHERE item_code = @S AND depot_no = @D", "@S", strStok, "@D", intDepo).Rows(0)(0))
    End Function

    Private Function IrsaliyeSatirlari(ByVal intNo As Integer) As DataTable
        ' order_line_id links a note line to the order line it received. A note without an order
        ' stores 0 there.
        Return Sorgu("SELECT l.item_code, l.qty, l.order_line_id FROM goods_receipt_lines l JOIN goods_receipts g ON g.id = l.receipt_id WHERE g.series = 'MK' AND g.doc_no = @N ORDER BY l.line_no", "@N", intNo)
    End Function

    ' A new supplier order: leaving the empty number box takes the next free number of the user's series SV.
    Private Function YeniSiparis(ByVal frmMain As frm_Main1, ByVal strCari As String) As Form
        Dim frm As Form = MenudenAc(frmMain, "VerilenSiparis")
        ' Focus moves into the number box while it is empty and then out to the description box.
        ' Leaving the empty box takes the next free number, and DoEvents lets those focus events
        ' run.
        Kontrol(frm, "txtEvrakNo").Focus()
        Kontrol(frm, "txtAciklama").Focus()
        Application.DoEvents()
        CType(Kontrol(frm, "cmbCariAdi"), ComboBox).SelectedValue = strCari
        ' Index 1 is the lines tab, where the add-to-list panel is enabled.
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Return frm
    End Function

    ' Supplier by its code through the Cari picker, then one of the supplier's open orders (row intSiparis) into the list.
    Private Sub SiparisleriGetir(ByVal frm As Form, ByVal strCari As String, ByVal intSiparis As Integer)
        Kontrol(frm, "txtCariKodu").Text = strCari
        ' The picker's handling is set up with Modal before the click that opens it, because a
        ' modal dialog holds the click until it closes.
        Modal("frm_CariListe", Sub(f) Tikla(Kontrol(f, "btnSec")))
        Tikla(Kontrol(frm, "btnCari"))
        Modal("frm_SiparisListe", Sub(f)
                                      ' The order row is set current and marked with Enter before
                                      ' Seç takes it into the screen.
                                      CType(Kontrol(f, "grdListe"), DataGrid).CurrentRowIndex = intSiparis
                                      Tus(Kontrol(f, "grdListe"), Keys.Enter)
                                      Tikla(Kontrol(f, "btnSec"))
                                  End Sub)
        Tikla(Kontrol(frm, "btnSiparis"))
    End Sub

    ' Chooses list row intSatir with Seç and enters the received quantity.
    Private Sub MiktarGir(ByVal frm As Form, ByVal intSatir As Integer, ByVal strMiktar As String)
        ' Seç loads the list line into the entry boxes, so the quantity then entered applies to
        ' that line.
        CType(Kontrol(frm, "grdListe"), DataGrid).CurrentRowIndex = intSatir
        Tikla(Kontrol(frm, "btnSec"))
        Okut(Kontrol(frm, "txtMiktar"), strMiktar)
    End Sub

    ' A new goods-receipt note MK-<no> without order for the supplier, on the lines tab.
    Private Function YeniMalKabul(ByVal strNo As String, ByVal strCari As String) As Form
        ' The test logs in through its own GirisYap call. The main form is not kept, so it is not
        ' disposed here.
        Dim frm As Form = MenudenAc(GirisYap(), "MalKabul")
        Kontrol(frm, "txtEvrakSeri").Text = "MK"
        Kontrol(frm, "txtEvrakNo").Text = strNo
        Kontrol(frm, "txtEvrakNo").Focus()
        ' Moving focus from the number box to the customer box makes the screen look up MK-strNo.
        ' For number 1 this is the invoiced note, which the last test relies on.
        Kontrol(frm, "txtCariKodu").Focus()
        Kontrol(frm, "txtCariKodu").Text = strCari
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Return frm
    End Function

    <Fact>
    Public Sub J16PurchaseOrderIsSavedReopenedFromTheListAndChanged()
        Dim frmMain As frm_Main1 = GirisYap()
        Dim frm As Form = YeniSiparis(frmMain, "320.01.001")
        ' SV-1 to SV-3 exist, so the next free number is 4.
        Assert.Equal("4", Kontrol(frm, "txtEvrakNo").Text)
        Assert.True(Kontrol(frm, "pnlListeyeEkle").Enabled)
        MiktarElle(frm)
        ' Each barcode-and-quantity entry writes its order line at once, as the query right after
        ' reads them with no save.
        Okut(Kontrol(frm, "txtBarkod"), "8690001000066")
        Okut(Kontrol(frm, "txtMiktar"), "500")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000080")
        Okut(Kontrol(frm, "txtMiktar"), "5")
        Dim dt As DataTable = SiparisSatirlari(4)
        ' The unit price is compared as invariant text, "1.15", so the check does not depend on
        ' the device culture.
        Assert.Equal({"151.01.001", "500", "1.15"}, dt.Rows(0).ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
        Assert.Equal(5.0, CDbl(dt.Rows(1)("qty")))
        Assert.Equal(1, CInt(Sorgu("SELECT depot_no FROM orders WHERE order_type = 1 AND series = 'SV' AND order_no = 4").Rows(0)(0)))
        frm.Dispose()

        frm = MenudenAc(frmMain, "VerilenSiparis")
        Modal("frm_SiparisListe2", Sub(f)
                                       ' Row 3 of the order list is the SV-4 saved above; the
                                       ' customer box then shows its supplier.
                                       CType(Kontrol(f, "grdListe"), DataGrid).CurrentRowIndex = 3
                                       Tikla(Kontrol(f, "btnSec"))
                                   End Sub)
        Tikla(Kontrol(frm, "btnEvrakNo"))
        Assert.Equal("320.01.001", Kontrol(frm, "txtCariKodu").Text)
        MiktarElle(frm)
        Okut(Kontrol(frm, "txtBarkod"), "8690001000066")
        ' Scanning an item already on the order adds to its line: 500 + 100 = 600.
        Okut(Kontrol(frm, "txtMiktar"), "100")
        Assert.Equal(600.0, CDbl(SiparisSatirlari(4).Rows(0)("qty")))
        Okut(Kontrol(frm, "txtBarkod"), "8690001000080")
        ' F2 in the quantity box deletes the line of the scanned barcode. That leaves 600 of
        ' 151.01.001, shown as "600,00" in the comma-decimal culture.
        Tus(Kontrol(frm, "txtMiktar"), Keys.F2)
        Assert.Equal("600,00", Kontrol(frm, "lblToplam").Text)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J16OrderLineAndOrderAreDeletedAndTheOrderIsMailedToTheUser()
        Dim frm As Form = YeniSiparis(GirisYap(), "320.01.002")
        MiktarElle(frm)
        Okut(Kontrol(frm, "txtBarkod"), "8690001000073")
        Okut(Kontrol(frm, "txtMiktar"), "50")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000080")
        Okut(Kontrol(frm, "txtMiktar"), "2")
        ' The order mail goes to the user's own address, with a subject made of series and number.
        Tikla(Kontrol(frm, "btnMail"))
        Assert.Equal("Mail gönderildi!", Mesajlar.Last())
        Dim strMail As String = Ciktilar("mail").Last()
        Assert.Contains("TO: admin@fenbedor.example", strMail)
        Assert.Contains("SUBJECT: SV - 4", strMail)
        Assert.Contains("152.01.001", strMail)
        Tikla(Kontrol(frm, "btnYazdir"))
        Assert.Contains("RAPOR: rpt_AlinanSiparisGruplu.rpt", Ciktilar("print").Last())
        Assert.Contains("PARAMETRE @NO = 4", Ciktilar("print").Last())

        Okut(Kontrol(frm, "txtBarkod"), "8690001000080")
        ' F2 removes the scanned item's line at once; one order line is left.
        Tus(Kontrol(frm, "txtMiktar"), Keys.F2)
        Assert.Equal("152.01.002 silindi!", Mesajlar.Last())
        Assert.Equal(1, SiparisSatirlari(4).Rows.Count)
        ' Deleting the document removes the order row itself, not only its lines.
        Tikla(Kontrol(frm, "btnEvrakSil"))
        Assert.Equal("Evrak silindi.", Mesajlar.Last())
        Assert.Equal(0, Sorgu("SELECT * FROM orders WHERE order_type = 1 AND series = 'SV' AND order_no = 4").Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J16AnOrderWithGoodsReceivedCannotBeChanged()
        Dim frm As Form = MenudenAc(GirisYap(), "VerilenSiparis")
        ' Number 3 is typed, then focus leaves the box so the screen loads SV-3. Goods have
        ' already been received against it, so editing and deleting are locked.
        Kontrol(frm, "txtEvrakNo").Focus()
        Kontrol(frm, "txtEvrakNo").Text = "3"
        Kontrol(frm, "txtAciklama").Focus()
        Application.DoEvents()
        Assert.Contains("Siparişe bağlı teslimat var. İşlem yapamazsınız!", Mesajlar)
        Assert.False(Kontrol(frm, "pnlListeyeEkle").Enabled)
        Assert.False(Kontrol(frm, "btnEvrakSil").Enabled)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J17GoodsReceivedAgainstAnOrderLowerItsOpenQuantity()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisKabul")
        ' Stock is read before the receipt so the check can compare by difference, whatever the
        ' seed holds.
        Dim dblStok As Double = Miktar("151.01.001", 1)
        ' Open-order row 0 of supplier 320.01.001 is SV-2, 1000 × 151.01.001.
        SiparisleriGetir(frm, "320.01.001", 0)
        Assert.Equal("ÖZ AMBALAJ SAN. TİC. LTD.", Kontrol(frm, "txtCariAdi").Text)
        MiktarGir(frm, 0, "400")
        Kontrol(frm, "txtEvrakSeri").Text = "MK"
        Kontrol(frm, "txtEvrakNo").Text = "10"
        Tikla(Kontrol(frm, "btnSakla"))
        Assert.Contains("MK - 10 no'lu fiş kaydedildi.", Mesajlar)
        Assert.Equal(400.0, Teslim(711))
        Assert.Equal(dblStok + 400, Miktar("151.01.001", 1))
        Assert.Equal({"151.01.001", "400", "711"}, IrsaliyeSatirlari(10).Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Tikla(Kontrol(frm, "btnYazdir"))
        Assert.Contains("RAPOR: rpt_Irsaliye.rpt", Ciktilar("print").Last())
        Assert.Contains("PARAMETRE @EVRAKNO = 10", Ciktilar("print").Last())
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J17QuantityOverTheOrdersLimitIsRefused()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisKabul")
        SiparisleriGetir(frm, "320.01.002", 1)                              ' SV-3: row 0 = 20 × 152.01.002
        ' The limit is 20 + 10 % = 22, so 23 is refused and 22 is accepted.
        MiktarGir(frm, 0, "23")
        Assert.Equal("Girilen miktar sipariş miktarından büyük olamaz!", Mesajlar.Last())
        MiktarGir(frm, 0, "22")
        Kontrol(frm, "txtEvrakSeri").Text = "MK"
        Kontrol(frm, "txtEvrakNo").Text = "11"
        Tikla(Kontrol(frm, "btnSakla"))
        Assert.Equal(22.0, Teslim(721))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J17NoteReopenedFromTheListIsChangedAndDeletedGivingTheOrderItsQuantityBack()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisKabul")
        Kontrol(frm, "txtCariKodu").Text = "320.01.002"
        Modal("frm_CariListe", Sub(f) Tikla(Kontrol(f, "btnSec")))
        Tikla(Kontrol(frm, "btnCari"))
        Modal("frm_MalKabulListe", Sub(f) Tikla(Kontrol(f, "btnSec")))   ' the supplier's only note: MK-2
        Tikla(Kontrol(frm, "btnIrsaliye"))
        ' Seç in the note list reopens MK-2 into the screen.
        Assert.Equal("2", Kontrol(frm, "txtEvrakNo").Text)
        MiktarGir(frm, 0, "30")
        Tikla(Kontrol(frm, "btnSakla"))
        Assert.Equal(30.0, Teslim(722))
        Assert.Equal(30.0, CDbl(IrsaliyeSatirlari(2).Rows(0)("qty")))

        ' Deleting the note gives the order its quantity back: delivered falls from 30 to 0.
        Tikla(Kontrol(frm, "btnEvrakSil"))
        Assert.Equal("Evrak silindi.", Mesajlar.Last())
        Assert.Equal(0.0, Teslim(722))
        Assert.Equal(0, IrsaliyeSatirlari(2).Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J17LineChosenInTheListOfAReopenedNoteIsTheLineChanged()
        Dim frm As Form = MenudenAc(GirisYap(), "SiparisKabul")
        SiparisleriGetir(frm, "320.01.002", 1)                              ' SV-3: 152.01.002, 152.01.001
        MiktarGir(frm, 0, "10")
        MiktarGir(frm, 1, "5")
        Kontrol(frm, "txtEvrakSeri").Text = "MK"
        Kontrol(frm, "txtEvrakNo").Text = "12"
        Tikla(Kontrol(frm, "btnSakla"))
        Modal("frm_MalKabulListe", Sub(f) Tikla(Kontrol(f, "btnSec")))   ' newest first: MK-12
        Tikla(Kontrol(frm, "btnIrsaliye"))
        MiktarGir(frm, 0, "15")                                             ' the list is sorted by stock code: 152.01.001 first
        Tikla(Kontrol(frm, "btnSakla"))
        ' The 152.01.001 line goes from 5 to 15, so the typed quantity replaces the old one. Rows
        ' are read by line_no, so the line saved first stays first even though the screen lists by
        ' stock code.
        Assert.Equal({"152.01.002 10", "152.01.001 15"}, IrsaliyeSatirlari(12).Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & CStr(r(1))))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J18GoodsReceiptWithoutOrderIsSavedAndDeleted()
        Dim frm As Form = MenudenAc(GirisYap(), "MalKabul")
        Dim dblStok As Double = Miktar("150.02.002", 1)
        ' With the lines table renamed, the note lookup fails and the screen shows its read-error
        ' message. The name is restored right after.
        Sorgu("ALTER TABLE goods_receipt_lines RENAME TO goods_receipt_lines_x")  ' the note can't be read
        Kontrol(frm, "txtEvrakSeri").Text = "MK"
        Kontrol(frm, "txtEvrakNo").Text = "3"
        Kontrol(frm, "txtEvrakNo").Focus()
        Kontrol(frm, "txtCariKodu").Focus()
        Assert.Equal("Evrak okunamadı!", Mesajlar.Last())
        Sorgu("ALTER TABLE goods_receipt_lines_x RENAME TO goods_receipt_lines")
        Kontrol(frm, "txtEvrakSeri").Text = "MK"
        Kontrol(frm, "txtEvrakNo").Text = "3"
        Modal("frm_CariListe", Sub(f)
                                   ' Row 4 of the customer picker is 320.01.002, as the next
                                   ' assertion checks.
                                   CType(Kontrol(f, "grdCari"), DataGrid).CurrentRowIndex = 4
                                   Tikla(Kontrol(f, "btnSec"))
                               End Sub)
        Tikla(Kontrol(frm, "btnCari"))
        Assert.Equal("320.01.002", Kontrol(frm, "txtCariKodu").Text)
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Assert.True(Kontrol(frm, "pnlListeyeEkle").Enabled)
        MiktarElle(frm)
        Okut(Kontrol(frm, "txtBarkod"), "8690001000042")
        Okut(Kontrol(frm, "txtMiktar"), "24")
        ' 24 single units plus 2 cartons of 20 give 24 + 40 = 64, which is the stock gain checked
        ' after saving.
        Okut(Kontrol(frm, "txtBarkod"), "8690002000065")                    ' the same item by its KOLI (20) barcode
        Okut(Kontrol(frm, "txtMiktar"), "2")
        Tikla(Kontrol(frm, "btnSakla"))
        Assert.Contains("MK-3 no'lu fiş kaydedildi.", Mesajlar)
        Assert.Equal(dblStok + 64, Miktar("150.02.002", 1))

        ' Deleting the note takes back all 64, returning stock to its earlier value.
        Tikla(Kontrol(frm, "btnEvrakSil"))
        Assert.Equal("Evrak silindi.", Mesajlar.Last())
        Assert.Equal(dblStok, Miktar("150.02.002", 1))
        Assert.Equal(0, IrsaliyeSatirlari(3).Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J18LinesAreReducedWithF1AndDeletedWithF2AndAnUnknownBarcodeIsRefused()
        Dim frm As Form = YeniMalKabul("4", "320.01.001")
        MiktarElle(frm)
        Okut(Kontrol(frm, "txtBarkod"), "8690009999999")
        Assert.Equal("Stok bulunamadı!", Mesajlar.Last())
        Okut(Kontrol(frm, "txtBarkod"), "8690001000066")
        Okut(Kontrol(frm, "txtMiktar"), "10")
        ' Scanning the same item again and pressing F1 with 3 lowers its line: 10 − 3 = 7.
        Okut(Kontrol(frm, "txtBarkod"), "8690001000066")
        Kontrol(frm, "txtMiktar").Text = "3"
        Tus(Kontrol(frm, "txtMiktar"), Keys.F1)
        Okut(Kontrol(frm, "txtBarkod"), "8690001000042")
        Okut(Kontrol(frm, "txtMiktar"), "5")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000042")
        Tus(Kontrol(frm, "txtMiktar"), Keys.F2)
        Assert.Equal("150.02.002 silindi!", Mesajlar.Last())
        ' The remaining 151.01.001 line becomes 7 + 2 = 9. Its order_line_id is 0 because this
        ' note has no order.
        MiktarGir(frm, 0, "2")                                              ' the line chosen with Seç gets 2 more
        Tikla(Kontrol(frm, "btnSakla"))
        Assert.Equal({"151.01.001", "9", "0"}, IrsaliyeSatirlari(4).Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal(1, IrsaliyeSatirlari(4).Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J18ExistingNumberIsRefusedAndAnInvoicedNoteIsReadOnly()
        ' Number 1 belongs to the invoiced note MK-1, so the screen opens it read-only with both
        ' buttons disabled.
        Dim frm As Form = YeniMalKabul("1", "320.01.001")
        Assert.Equal("Faturalaşmış irsaliye üzerinde değişiklik yapılamaz.", Mesajlar.Last())
        Assert.False(Kontrol(frm, "btnSakla").Enabled)
        Assert.False(Kontrol(frm, "btnEvrakSil").Enabled)
        frm.Dispose()

        frm = YeniMalKabul("5", "320.01.001")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000066")
        Okut(Kontrol(frm, "txtMiktar"), "10")
        ' The number is changed to the existing 2 just before saving. The save is refused and
        ' nothing is stored under 5 either.
        Kontrol(frm, "txtEvrakNo").Text = "2"
        Tikla(Kontrol(frm, "btnSakla"))
        Assert.Equal("MK - 2 no'lu irsaliye mevcut.Evrak numarasını kontrol edip yeniden deneyiniz.", Mesajlar.Last())
        Assert.Equal(0, IrsaliyeSatirlari(5).Rows.Count)
        frm.Dispose()
    End Sub

End Class
