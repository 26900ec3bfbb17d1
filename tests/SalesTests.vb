' Sales orders and vehicle status (jobs J19, J23): frm_AlinanSiparis / frm_AlinanSiparis2 (customer order entry, pickers
' frm_CariListe, frm_SiparisListe2, frm_MailSec) and frm_AracDurum, opened from the menu. Seed: users SATIS (default
' customer 120.01.001 ANKA) and SATIS2 (default customer 120.09.999, no longer in the accounts), password 1234, no mail
' address of their own (the order mail goes to the addresses picked in frm_MailSec); orders SA-801
' (no vehicle yet), SA-802 (vehicle arrived and loaded), SA-803 (partly delivered).
Public Class SalesTests

    ' Raises a focus event (GotFocus / LostFocus) of the control, as moving the cursor does.
    Private Sub Odak(ByVal ctl As Control, ByVal strOlay As String)
        ' Reflection calls the protected OnGotFocus / OnLostFocus of Control, which raise the
        ' event without the form having to be shown or focused.
        GetType(Control).GetMethod(strOlay, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ' Opens the order screen as SATIS and takes the series' next number.
    Private Function SiparisAc(ByVal strMenu As String) As Form
        Dim frm As Form = MenudenAc(GirisYap("SATIS", "1234"), strMenu)
        ' Leaving the series box fires the handler that fills in the series' next free number.
        Odak(Kontrol(frm, "txtEvrakSeri"), "OnLostFocus")
        Return frm
    End Function

    Private Function SiparisSatirlari(ByVal strSeri As String) As DataTable
        ' order_type = 0 selects customer orders. Lines come back in line order, so row indexes
        ' match entry order.
        Return Sorgu("SELECT o.order_no, o.account_code, l.item_code, l.lot_code, l.lot_no, l.qty FROM order_lines l JOIN orders o ON o.id = l.order_id " &
                     "WHERE o.order_type = 0 AND o.series = @S ORDER BY l.line_no", "@S", strSeri)
    End Function

    <Fact>
    Public Sub J19SalesOrderWithALotIsSavedReopenedALineRemovedAndMailed()
        Dim frm As Form = SiparisAc("AlinanSiparisPL")
        Modal("frm_CariListe", Sub(f)
                                   CType(Kontrol(f, "grdCari"), DataGrid).CurrentRowIndex = 1     ' 120.01.002 BEYAZ ECZA
                                   Tikla(Kontrol(f, "btnSec"))
                               End Sub)
        Tikla(Kontrol(frm, "btnCari"))
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        MiktarElle(frm)
        Okut(Kontrol(frm, "txtBarkod"), "8690001000035")
        Okut(Kontrol(frm, "txtMiktar"), "12")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011NK2601")           ' lot item: barcode + batch
        Okut(Kontrol(frm, "txtMiktar"), "24")
        Dim dt As DataTable = SiparisSatirlari("SS")
        ' Row 1 is the lot line: order 1 for customer 120.01.002, item 150.01.001, lot NK2601,
        ' lot_no 1 and 24 units.
        Assert.Equal({"1", "120.01.002", "150.01.001", "NK2601", "1", "24"}, dt.Rows(1).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal(2, dt.Rows.Count)

        Tikla(Kontrol(frm, "btnYeni"))
        ' Row 0 of the order list, taken with Seç, reopens the order saved above with both of its
        ' lines.
        Modal("frm_SiparisListe2", Sub(f) Tikla(Kontrol(f, "btnSec")))
        Tikla(Kontrol(frm, "btnEvrakNo"))
        Assert.Equal(2, CType(CType(Kontrol(frm, "grdListe"), DataGrid).DataSource, DataView).Count)
        Okut(Kontrol(frm, "txtBarkod"), "8690001000035")
        ' The scan selects the 150.02.001 line and Sil deletes it, leaving only the 24-unit lot
        ' line.
        Tikla(Kontrol(frm, "btnSil"))
        Assert.Contains("150.02.001 silindi!", Mesajlar)
        Assert.Equal("150.01.001", SiparisSatirlari("SS").Rows.Cast(Of DataRow).Single()("item_code"))
        Assert.Equal("24,00", Kontrol(frm, "lblToplam").Text)

        Modal("frm_MailSec", Sub(f)
                                 Dim grd As DataGrid = CType(Kontrol(f, "grdListe"), DataGrid)
                                 grd.CurrentRowIndex = 3                       ' satinalma@beyazecza.example (addresses sorted)
                                 Tus(grd, Keys.Enter)
                                 Tikla(Kontrol(f, "btnSec"))
                             End Sub)
        Tikla(Kontrol(frm, "btnMail"))
        Dim strMail As String = Ciktilar("mail").Last()
        ' Carriage returns are stripped so the check holds for either line ending. The trailing
        ' line feed proves the TO line holds only the picked address.
        Assert.Contains("TO: satinalma@beyazecza.example" & vbLf, strMail.Replace(vbCr, ""))
        Assert.Contains("SUBJECT: SS - 1", strMail)
        Assert.Contains("NK2601", strMail)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J19OrderScreenTakesTheDefaultCustomerSavesALineAndDeletesTheOrder()
        Dim frm As Form = SiparisAc("AlinanSiparis")
        ' The user's default customer and the first currency are filled in when the screen opens.
        Assert.Equal("ANKA KOZMETİK LTD. ŞTİ.", Kontrol(frm, "txtCariAdi").Text)
        Assert.Equal(0, CType(Kontrol(frm, "cmbDoviz"), ComboBox).SelectedIndex)
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        MiktarElle(frm)
        Okut(Kontrol(frm, "txtBarkod"), "8690002000041")                 ' ŞAMPUAN PAKET (4 pieces)
        Okut(Kontrol(frm, "txtMiktar"), "3")
        ' One PAKET is 4 pieces, so 3 packs store 12.
        Assert.Equal(12.0, CDbl(SiparisSatirlari("SS").Rows(0)("qty")))
        CType(Kontrol(frm, "grdListe"), DataGrid).CurrentRowIndex = 0
        Tikla(Kontrol(frm, "btnSec"))                                    ' the line picked from the list, 1 more PAKET
        Okut(Kontrol(frm, "txtMiktar"), "1")
        ' One more pack on the line chosen with Seç adds 4: 12 + 4 = 16.
        Assert.Equal(16.0, CDbl(SiparisSatirlari("SS").Rows(0)("qty")))
        Tikla(Kontrol(frm, "btnEvrakSil"))
        Assert.Contains("Evrak silindi.", Mesajlar)
        Assert.Equal(0, SiparisSatirlari("SS").Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J19LineRemovedFromAReopenedOrderLeavesTheOtherLineInTheTotal()
        Dim frm As Form = SiparisAc("AlinanSiparis")
        Kontrol(frm, "txtEvrakSeri").Text = "SA"
        Modal("frm_SiparisListe2", Sub(f) Tikla(Kontrol(f, "btnSec")))    ' SA-1: 96 × 150.01.001, 48 × 150.02.001
        Tikla(Kontrol(frm, "btnEvrakNo"))
        MiktarElle(frm)
        Okut(Kontrol(frm, "txtBarkod"), "8690001000035")
        Tikla(Kontrol(frm, "btnSil"))
        Assert.Contains("150.02.001 silindi!", Mesajlar)
        ' Only the 96 units of 150.01.001 are left in the total after the deletion.
        Assert.Equal("96,00", Kontrol(frm, "lblToplam").Text)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J19UnknownCustomerIsRefusedAndADeliveredOrderIsReadOnly()
        Dim frm As Form = MenudenAc(GirisYap("SATIS2", "1234"), "AlinanSiparis")
        Assert.Contains("Cari bulunamadı!", Mesajlar)                       ' default customer 120.09.999
        ' The unknown default customer leaves the customer box empty.
        Assert.Equal("", Kontrol(frm, "txtCariKodu").Text)
        Odak(Kontrol(frm, "txtEvrakSeri"), "OnLostFocus")
        CType(Kontrol(frm, "cmbDoviz"), ComboBox).SelectedIndex = 0
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Okut(Kontrol(frm, "txtBarkod"), "8690001000035")
        ' With no customer the line is refused, and nothing is stored under series ST.
        Okut(Kontrol(frm, "txtMiktar"), "5")
        Assert.Contains("Cari seçiniz.", Mesajlar)
        Assert.Equal(0, SiparisSatirlari("ST").Rows.Count)

        Tikla(Kontrol(frm, "btnYeni"))
        Kontrol(frm, "txtEvrakSeri").Text = "SA"
        Modal("frm_SiparisListe2", Sub(f)
                                       CType(Kontrol(f, "grdListe"), DataGrid).CurrentRowIndex = 3     ' SA-1, 801, 802, 803
                                       Tikla(Kontrol(f, "btnSec"))
                                   End Sub)
        Tikla(Kontrol(frm, "btnEvrakNo"))
        Assert.Equal("803", Kontrol(frm, "txtEvrakNo").Text)
        Assert.Contains("Siparişe bağlı teslimat var. İşlem yapamazsınız!", Mesajlar)
        ' Order 803 has deliveries, so line entry is locked.
        Assert.False(Kontrol(frm, "pnlListeyeEkle").Enabled)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J23VehicleArrivesIsLoadedAndLeavesWithAMailEachTime()
        Dim frm As Form = MenudenAc(GirisYap("SATIS", "1234"), "AracDurum")
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000008011")               ' SA-801, no vehicle yet
        Assert.Equal("-", Kontrol(frm, "lblTarih").Text)
        For Each intDurum As Integer In {14, 15, 16}
            ' Each status goes through the same three steps: Değiştir, pick the status, Tamam.
            ' That runs 14, then 15, then 16 in order.
            Tikla(Kontrol(frm, "btnDegistir"))
            CType(Kontrol(frm, "cmbDurum"), ComboBox).SelectedValue = intDurum
            Tikla(Kontrol(frm, "btnTamam"))
        Next
        Assert.Equal(3, Mesajlar.Where(Function(m) m = "Durum güncellendi!").Count())
        Dim dt As DataTable = Sorgu("SELECT status, note, user_no FROM order_vehicle_log WHERE order_id = 801 ORDER BY id")
        ' Each change leaves its own log row with the status, its text and user number 3.
        Assert.Equal({"14 Araç geldi 3", "15 Araç yüklendi 3", "16 Araç ayrıldı 3"}, dt.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
        ' 16L is used because the column comes back as a Long, and a boxed Integer 16 would not be
        ' equal to it.
        Assert.Equal(16L, Sorgu("SELECT vehicle_status FROM orders WHERE id = 801").Rows(0)(0))
        ' Only the last mail, sent for the departure status, is inspected.
        Dim strMail As String = Ciktilar("mail").Last()
        Assert.Contains("TO: satis@fenbedor.example;lojistik@fenbedor.example;ahmet.yilmaz@fenbedor.example", strMail)
        Assert.Contains("SUBJECT: Sipariş araç durum SA - 801 ANKA KOZMETİK LTD. ŞTİ.", strMail)
        Assert.Contains("araç durumu :Araç ayrıldı", strMail)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J23StatusesFollowInOrderAndAnUnknownBarcodeIsRefused()
        Dim frm As Form = MenudenAc(GirisYap("SATIS", "1234"), "AracDurum")
        Dim cmb As ComboBox = CType(Kontrol(frm, "cmbDurum"), ComboBox)
        Okut(Kontrol(frm, "txtSipBarkod"), "2000000008028")               ' SA-802, vehicle loaded
        Assert.Equal("11.02.2026 09:15", Kontrol(frm, "lblTarih").Text)
        Tikla(Kontrol(frm, "btnDegistir"))
        cmb.SelectedValue = 14
        ' From status 15, going back to 14 is refused and the combo returns to 15.
        Assert.Contains("İşlemleri sırayla yapmalısınız!", Mesajlar)
        Assert.Equal(15, cmb.SelectedValue)
        cmb.SelectedValue = 16
        Tikla(Kontrol(frm, "btnTamam"))
        Tikla(Kontrol(frm, "btnDegistir"))
        cmb.SelectedValue = 15
        ' After 16, choosing 15 is refused until the status is reset, and the stored status stays
        ' 16.
        Assert.Contains("Önce sıfırlamalısınız!", Mesajlar)
        Assert.Equal(16L, Sorgu("SELECT vehicle_status FROM orders WHERE id = 802").Rows(0)(0))

        Okut(Kontrol(frm, "txtSipBarkod"), "2000000009995")
        ' An order barcode that matches no order gives the not-found message.
        Assert.Contains("Kayıt bulunamadı!", Mesajlar)
        frm.Dispose()
    End Sub
End Class
