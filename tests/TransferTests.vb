' Depot transfers (jobs J1-J4): frm_DepoSevkPLR as the transfer slip (type 0), the slip without receipt (type 1) and the
' depot approval form (type 2), and frm_DepoSevkKontrolGirisPLR / frm_DepoSevkKontrolPLR to reopen or receive a slip.
' Seed: slip DSV-1 (2900000000018) sent by ADMIN from depot 1 to depot 2, waiting for DEPO2 to receive it.
Public Class TransferTests

    Private Function Satirlar(ByVal strBelgeNo As String) As DataTable
        Return Sorgu("SELECT l.item_code, l.lot_code, l.shelf_code, l.qty FROM transfer_lines l JOIN transfer_slips s ON s.id = l.slip_id WHERE s.doc_barcode = @B ORDER BY l.line_no", "@B", strBelgeNo)
    End Function

    Private Function Fis(ByVal strBelgeNo As String) As DataRow
        Return Sorgu("SELECT * FROM transfer_slips WHERE doc_barcode = @B", "@B", strBelgeNo).Rows(0)
    End Function

    Private Function Miktar(ByVal strStok As String, ByVal intDepo As Integer) As Double
        Return CDbl(Sorgu("SELECT IFNULL(SUM(qty_in - qty_out), 0) FROM stock_movements WHERE item_code = @S AND depot_no = @D", "@S", strStok, "@D", intDepo).Rows(0)(0))
    End Function

    ' Chooses the depots on the first tab and goes to the lines tab.
    Private Sub DepolarSec(ByVal frm As Form, ByVal intKaynak As Integer, ByVal intHedef As Integer)
        CType(Kontrol(frm, "cmbKaynakDepo"), ComboBox).SelectedValue = intKaynak
        CType(Kontrol(frm, "cmbHedefDepo"), ComboBox).SelectedValue = intHedef
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Application.DoEvents()
    End Sub

    ' One line as the user enters it: barcode (with batch), shelf, quantity.
    Private Sub SatirEkle(ByVal frm As Form, ByVal strBarkod As String, ByVal strRaf As String, ByVal strMiktar As String)
        Okut(Kontrol(frm, "txtBarkod"), strBarkod)
        Okut(Kontrol(frm, "txtRaf"), strRaf)
        Okut(Kontrol(frm, "txtMiktar"), strMiktar)
    End Sub

    <Fact>
    Public Sub J1TransferSlipIsSavedAndReopenedByItsNumber()
        Dim frmMain As frm_Main1 = GirisYap()
        Dim frm As Form = MenudenAc(frmMain, "DepoSevkPLR")
        DepolarSec(frm, 1, 2)
        SatirEkle(frm, "8690001000011NK2601", "A-01-01", "12")
        SatirEkle(frm, "8690001000035", "B-01-01", "5")
        Dim strBelgeNo As String = Kontrol(frm, "txtBelgeNo").Text
        Assert.Equal(13, strBelgeNo.Length)
        Assert.Equal({"150.01.001", "NK2601", "A-01-01", "12"}, Satirlar(strBelgeNo).Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal({"150.02.001", "", "B-01-01", "5"}, Satirlar(strBelgeNo).Rows(1).ItemArray.Select(Function(v) CStr(v)))

        Tikla(Kontrol(frm, "btnSakla"))
        Assert.Contains(strBelgeNo & " no'lu fiş kaydedildi.", Mesajlar)
        Assert.Equal({1L, 0L}, {CLng(Fis(strBelgeNo)("sent")), CLng(Fis(strBelgeNo)("flag"))})
        Assert.Equal(595.0, Miktar("150.02.001", 1))
        frm.Dispose()

        Dim frmGiris As Form = MenudenAc(frmMain, "DepoSevkKontrolGirisPLR")
        Okut(Kontrol(frmGiris, "txtEvrakNo"), strBelgeNo)
        Dim frmFis As frm_DepoSevkPLR = Application.OpenForms.OfType(Of frm_DepoSevkPLR)().Single()
        Assert.Equal(strBelgeNo, Kontrol(frmFis, "txtBelgeNo").Text)
        Assert.Equal("Kontrol için bekliyor", Kontrol(frmFis, "lblDurum").Text)
        Assert.Equal(2, CType(Kontrol(frmFis, "grdListe"), DataGrid).BindingContext(CType(Kontrol(frmFis, "grdListe"), DataGrid).DataSource).Count)
        frmFis.Dispose()
    End Sub

End Class
