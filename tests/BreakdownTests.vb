' Product breakdown and PLC data (jobs J27, J29, J30): frm_UrunBozmaGiris → frm_UrunBozma_PL (picker
' frm_UrunBozmaListe), frm_PLC and frm_EnjPLC, opened from the menu. Seed: production slip 0302-1 (48 × 150.01.001 lot
' NK2610 in depot 1), breakdown slip VRM-1 (6 of it), filling-line PLCs 127.0.0.1 / 127.0.0.2, injection machine
' 2970000000011 (127.0.0.1, status address 200), staff badges 2980000000010 (101) / 2980000000027 (102), planned work
' order 2601000021 (barcode 2626010000212, 150.02.001 = PLC product 12, colour 3).
Public Class BreakdownTests

    ' Pumps the screen's messages until the condition holds (the PLC screens answer through an asynchronous callback).
    Private Shared Sub Bekle(ByVal kosul As Func(Of Boolean))
        ' The deadline is thirty seconds from now. The loop tests the condition first, so a
        ' condition that already holds returns at once without pumping.
        Dim bitis As Date = Now.AddSeconds(30)
        Do Until kosul()
            ' A timeout fails the test with this message instead of leaving it hung on a callback
            ' that never arrives.
            If Now > bitis Then Throw New TimeoutException("the screen did not finish")
            ' The loop runs on the screen's own thread, so without DoEvents the queued messages
            ' carrying the PLC answer would never be handled. The 20 ms sleep keeps the poll from
            ' spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ' A new breakdown in depot 1 of the product with this barcode, quantity and lot ("Yeni Giriş" on the entry screen).
    Private Shared Function YeniBozma(ByVal strBarkod As String, ByVal strMiktar As String, ByVal strParti As String) As frm_UrunBozma_PL
        Tikla(Kontrol(MenudenAc(GirisYap(), "UrunBozma"), "btnYeni"))
        ' Last takes the newest entry screen, the one btnYeni has just opened, in case an earlier
        ' instance is still open.
        Dim frm As frm_UrunBozma_PL = Application.OpenForms.OfType(Of frm_UrunBozma_PL)().Last()
        ' Depot 1 is where the seed's production slip put lot NK2610, so the checks against what
        ' is left of that production find it.
        CType(Kontrol(frm, "cmbDepo"), ComboBox).SelectedValue = 1
        Okut(Kontrol(frm, "txtUrunBarkod"), strBarkod)
        Kontrol(frm, "txtUrunMiktar").Text = strMiktar
        Kontrol(frm, "txtUrunParti").Text = strParti
        Return frm
    End Function

    <Fact>
    Public Sub J27ProductIsBrokenDownIntoItsPartsSavedAndPrinted()
        ' 12 of lot NK2610 fits within what is left of the production: 48 made less 6 on VRM-1
        ' leaves 42.
        Dim frm As frm_UrunBozma_PL = YeniBozma("8690001000011", "12", "NK2610")
        Tikla(Kontrol(frm, "btnRecete"))                                   ' "Üretimi Getir": the parts of its production
        Tikla(Kontrol(frm, "btnSakla"))
        Assert.Contains("İşlem tamamlandı!", Mesajlar)
        ' The seed already holds VRM-1, so this save takes number 2, which the stock_movements
        ' query below filters on.
        Assert.Equal("2", Kontrol(frm, "lblTxtEvrakNo").Text)
        Dim dt As DataTable = Sorgu("SELECT item_code, depot_no, lot_code, qty_in, qty_out FROM stock_movements " &
                                    "WHERE doc_type = 6 AND doc_series = 'VRM' AND doc_no = 2 ORDER BY line_no")
        ' The product goes out on the first line, and its three parts come in on the following
        ' lines, in line order.
        Assert.Equal({"150.01.001", "152.01.001", "152.01.002", "151.01.001"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("item_code"))))
        Assert.Equal(12.0, CDbl(dt.Rows(0)("qty_out")))
        ' 0.24 of 152.01.001 for 12 units broken down is 0.02 per unit, compared to 6 decimal
        ' places to allow for floating-point rounding.
        Assert.Equal(0.24, CDbl(dt.Rows(1)("qty_in")), 6)
        Assert.Equal("GL2601", dt.Rows(1)("lot_code"))
        ' 151.01.001 comes in one for one: 12 units broken down give 12.
        Assert.Equal(12.0, CDbl(dt.Rows(3)("qty_in")))
        ' Saving also mails the slip, and Single requires exactly one mail so far in this test.
        Assert.Contains("SUBJECT: Virman Fişi : VRM - 2", Ciktilar("mail").Single())

        Tikla(Kontrol(frm, "btnYazdir"))
        Assert.Contains("PARAMETRE @EVRAKNO = 2", Ciktilar("print").Single())
        ' The same single print output carries both the report name and the slip number passed as
        ' @EVRAKNO.
        Assert.StartsWith("RAPOR: rpt_UrunBozma.rpt", Ciktilar("print").Single())
    End Sub

    <Fact>
    Public Sub J27SlipIsListedReopenedAndTakenBack()
        Dim frmGiris As Form = MenudenAc(GirisYap(), "UrunBozma")
        ' The picker's answer is registered before the click that opens it, so btnSec is pressed
        ' on VRM-1 once the list comes up.
        Modal("frm_UrunBozmaListe", Sub(f) Tikla(Kontrol(f, "btnSec")))     ' the list holds VRM-1
        Tikla(Kontrol(frmGiris, "btnEvrakNo"))
        Dim frm As frm_UrunBozma_PL = Application.OpenForms.OfType(Of frm_UrunBozma_PL)().Last()
        Assert.Equal("1", Kontrol(frm, "lblTxtEvrakNo").Text)
        Assert.Equal("150.01.001", Kontrol(frm, "txtUrunKodu").Text)
        Assert.Equal(3, CType(CType(Kontrol(frm, "grdListe"), DataGrid).DataSource, DataView).Count)

        ' Taking the slip back removes every VRM stock movement and every breakdown line. VRM-1 is
        ' the seed's only breakdown, so both queries end empty.
        Tikla(Kontrol(frm, "btnIptal"))
        Assert.Contains("VRM-1 no'lu fiş iptal edildi.", Mesajlar)
        Assert.Equal(0, Sorgu("SELECT id FROM stock_movements WHERE doc_series = 'VRM'").Rows.Count)
        Assert.Equal(0, Sorgu("SELECT doc_no FROM breakdown_lines").Rows.Count)
    End Sub

    <Fact>
    Public Sub ProductBarcodeTheBreakdownDoesNotKnowIsRefused()
        ' The screen reports the unknown barcode and clears both the barcode and the item code.
        Dim frm As frm_UrunBozma_PL = YeniBozma("8690009999994", "1", "")
        Assert.Equal("Ürün bulunamadı!", Mesajlar.Last())
        Assert.Equal("", Kontrol(frm, "txtUrunKodu").Text)
        Assert.Equal("", Kontrol(frm, "txtUrunBarkod").Text)
    End Sub

    <Fact>
    Public Sub MoreThanWhatIsLeftOfTheProductionIsNotBrokenDown()
        ' 43 is more than the 42 left, so fetching the parts is refused with the message checked
        ' below.
        Dim frm As frm_UrunBozma_PL = YeniBozma("8690001000011", "43", "NK2610")  ' 48 produced, 6 already broken down
        Tikla(Kontrol(frm, "btnRecete"))
        Assert.StartsWith("Bozmak istediğiniz miktar 150.01.001 kodlu NK2610 lotlu", Mesajlar.Last())
        ' The refusal leaves the parts grid empty.
        Assert.Equal(0, CType(CType(Kontrol(frm, "grdListe"), DataGrid).DataSource, DataView).Count)
    End Sub

    <Fact>
    Public Sub J29JobDataIsSentToTheFillingLinePlc()
        Dim frm As Form = MenudenAc(GirisYap(), "Plc")
        ' The machine is picked by its IP, which is the combo's value.
        CType(Kontrol(frm, "cmbMakine"), ComboBox).SelectedValue = "127.0.0.2"
        Okut(Kontrol(frm, "txtIsemri"), "2626010000212")
        Assert.StartsWith("150.02.001", Kontrol(frm, "lblTxtUrun").Text)
        Okut(Kontrol(frm, "txtPer1"), "2980000000010")
        Tus(Kontrol(frm, "txtPer2"), Keys.F4)                               ' F4 = Gönder
        ' The asterisk opens the message that the asynchronous PLC answer leaves, so Bekle waits
        ' for that message rather than for any message.
        Bekle(Function() Mesajlar.Any(Function(m) m.StartsWith("*")))
        Assert.Equal("*DOLUM HATTI 2 (127.0.0.2) PLC'ye yazıldı.", Mesajlar.Last())
        Dim dt As DataTable = Sorgu("SELECT ip, machine_code, work_order, product_no, color_no, staff1, staff2 FROM plc_writes")
        ' Machine code 2 belongs to DOLUM HATTI 2, and product 12 and colour 3 are the seed's PLC
        ' values for 150.02.001. staff1 is badge 2980000000010's number 101, and staff2 is 0
        ' because no second badge was scanned.
        Assert.Equal({"127.0.0.2", "2", "260100021", "12", "3", "101", "0"}, dt.Rows.Cast(Of DataRow).Single().ItemArray.Select(Function(v) CStr(v)))
        ' A successful send clears the work order, so the next job must scan it again.
        Assert.Equal("", Kontrol(frm, "txtIsemri").Text)
        Okut(Kontrol(frm, "txtIsemri"), "2626010000212")                   ' the next job, no machine chosen
        Okut(Kontrol(frm, "txtPer1"), "2980000000010")
        Tus(Kontrol(frm, "txtPer2"), Keys.F4)
        ' Without a chosen machine the send is refused before anything is written.
        Assert.Equal("Göndermeden önce makine seçiniz!", Mesajlar.Last())
        CType(Kontrol(frm, "cmbMakine"), ComboBox).SelectedValue = "127.0.0.2"
        Okut(Kontrol(frm, "txtIsemri"), "2626010000991")                   ' an order that is not planned
        Assert.Equal("İşemrine ait ürün bulunmadı!", Mesajlar.Last())
        Tus(Kontrol(frm, "txtPer2"), Keys.F4)
        ' The unplanned order found no product and left no work order behind, so the same F4 now
        ' asks for one.
        Assert.Equal("Lütfen işemri giriniz!", Mesajlar.Last())
    End Sub

    <Fact>
    Public Sub J30JobDataIsSentToTheInjectionPlc()
        Dim frm As Form = MenudenAc(GirisYap(), "PlcEnj")
        Kontrol(frm, "txtMakine").Text = "2970000000011"
        Kontrol(frm, "txtUrunBarkod").Text = "8690001000035"
        Kontrol(frm, "txtPer1").Text = "2980000000010"
        Kontrol(frm, "txtPer2").Text = "2980000000027"
        Kontrol(frm, "txtTopGoz").Text = "8"
        Kontrol(frm, "txtCalGoz").Text = "6"
        Tikla(Kontrol(frm, "btnGonder"))                                    ' "Bilgileri göndermek istediğinize emin misiniz?" Yes
        Bekle(Function() Mesajlar.Any(Function(m) m.StartsWith("*")))
        Assert.Equal("*ENJEKSİYON 1 (127.0.0.1) PLC'ye yazıldı.", Mesajlar.Last())
        Dim dt As DataTable = Sorgu("SELECT ip, machine_code, item_code, status_address, staff1, staff2, total_cavities, working_cavities FROM plc_writes")
        ' The row holds the seed's values: 150.02.001 for barcode 8690001000035, status address
        ' 200, staff numbers 101 and 102 from the two badges, and the 8 total and 6 working
        ' cavities typed in.
        Assert.Equal({"127.0.0.1", "11", "150.02.001", "200", "101", "102", "8", "6"}, dt.Rows.Cast(Of DataRow).Single().ItemArray.Select(Function(v) CStr(v)))
        Kontrol(frm, "txtMakine").Text = "2970000000011"                   ' the next job: its product looked up, then cleared
        Kontrol(frm, "txtUrunBarkod").Text = "8690001000035"
        Kontrol(frm, "txtPer1").Text = "2980000000010"
        Kontrol(frm, "txtTopGoz").Text = "8"
        Kontrol(frm, "txtCalGoz").Text = "6"
        ' btnUrunSil clears the looked-up product, so the send that follows is refused for lack of
        ' one.
        Tikla(Kontrol(frm, "btnUrunSil"))
        Tikla(Kontrol(frm, "btnGonder"))
        Assert.Equal("Lütfen ürün giriniz!", Mesajlar.Last())
        ' There is still one row, because the refused second send wrote nothing to plc_writes.
        Assert.Equal(1, Sorgu("SELECT id FROM plc_writes").Rows.Count)
    End Sub

    <Fact>
    Public Sub InjectionJobWithMoreWorkingThanTotalCavitiesIsNotSent()
        Dim frm As Form = MenudenAc(GirisYap(), "PlcEnj")
        Kontrol(frm, "txtMakine").Text = "2970000000011"
        Kontrol(frm, "txtUrunBarkod").Text = "8690001000035"
        Kontrol(frm, "txtPer1").Text = "2980000000010"
        Kontrol(frm, "txtTopGoz").Text = "4"
        Kontrol(frm, "txtCalGoz").Text = "6"
        Tikla(Kontrol(frm, "btnGonder"))
        ' 4 total cavities against 6 working is refused, since the total may not be smaller than
        ' the working count.
        Assert.Equal("Toplam göz sayısı çalışan göz sayısından küçük olamaz!", Mesajlar.Last())
        Assert.Equal(0, Sorgu("SELECT id FROM plc_writes").Rows.Count)
    End Sub

End Class
