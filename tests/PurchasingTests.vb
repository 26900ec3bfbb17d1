' Purchasing and receiving (jobs J16-J18): frm_VerilenSiparis (supplier orders), frm_SiparisKabul (goods received
' against supplier orders) and frm_MalKabul (goods-receipt note without order), opened from the menu. Seed: supplier
' orders SV-1 .. SV-3 (SV-2 = ÖZ AMBALAJ 1000 × 151.01.001, SV-3 = KİMYA HAMMADDE 20 × 152.01.002, 100 × 152.01.001),
' the invoiced goods-receipt note MK-1; SIPKARYUZDE lets a receipt exceed the ordered quantity by 10 %.
Public Class PurchasingTests

    ' Raises a focus event (GotFocus / LostFocus) of the control, as moving the cursor does.
    Private Sub Odak(ByVal ctl As Control, ByVal strOlay As String)
        GetType(Control).GetMethod(strOlay, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Private Function SiparisSatirlari(ByVal intNo As Integer) As DataTable
        Return Sorgu("SELECT l.item_code, l.qty, l.unit_price FROM order_lines l JOIN orders o ON o.id = l.order_id WHERE o.order_type = 1 AND o.series = 'SV' AND o.order_no = @N ORDER BY l.line_no", "@N", intNo)
    End Function

    <Fact>
    Public Sub J16PurchaseOrderIsSavedReopenedFromTheListAndChanged()
        Dim frmMain As frm_Main1 = GirisYap()
        Dim frm As Form = MenudenAc(frmMain, "VerilenSiparis")
        Odak(Kontrol(frm, "txtEvrakNo"), "OnLostFocus")                    ' empty number: the next free one of series SV
        Assert.Equal("4", Kontrol(frm, "txtEvrakNo").Text)
        CType(Kontrol(frm, "cmbCariAdi"), ComboBox).SelectedValue = "320.01.001"
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Okut(Kontrol(frm, "txtBarkod"), "8690001000066")
        Okut(Kontrol(frm, "txtMiktar"), "500")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000080")
        Okut(Kontrol(frm, "txtMiktar"), "5")
        Dim dt As DataTable = SiparisSatirlari(4)
        Assert.Equal({"151.01.001", "500", "1.15"}, dt.Rows(0).ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
        Assert.Equal(5.0, CDbl(dt.Rows(1)("qty")))
        frm.Dispose()

        frm = MenudenAc(frmMain, "VerilenSiparis")
        Modal("frm_SiparisListe2", Sub(f)
                                       CType(Kontrol(f, "grdListe"), DataGrid).CurrentRowIndex = 3
                                       Tikla(Kontrol(f, "btnSec"))
                                   End Sub)
        Tikla(Kontrol(frm, "btnEvrakNo"))
        Assert.Equal("320.01.001", Kontrol(frm, "txtCariKodu").Text)
        Okut(Kontrol(frm, "txtBarkod"), "8690001000066")
        Okut(Kontrol(frm, "txtMiktar"), "100")
        Assert.Equal(600.0, CDbl(SiparisSatirlari(4).Rows(0)("qty")))
        frm.Dispose()
    End Sub

End Class
