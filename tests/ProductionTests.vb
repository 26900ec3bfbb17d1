' Production: approved production, approved recipe production, recipe production, the production list and
' the production report, through the program's own menu and screens against the stand-in service.
Public Class ProductionTests

    ' Pumps the screens' messages until the condition holds (the saves answer through an asynchronous callback).
    Private Shared Sub Bekle(ByVal kosul As Func(Of Boolean))
        Dim bitis As Date = Now.AddSeconds(30)
        Do Until kosul()
            ' On timeout the exception text carries the collected messages and the data folder, so
            ' a failed wait shows what the screens said and not only that time ran out.
            If Now > bitis Then Throw New TimeoutException("the screen did not finish: " & String.Join(" / ", Mesajlar) & " " & VeriKlasoru)
            ' DoEvents runs the forms' queued messages on this thread, and with them the save
            ' callbacks the condition waits for. The 20 ms sleep keeps the loop from spinning
            ' between rounds.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Application.OpenForms lists forms in the order they were opened, so Last gives the newest
    ''' form of type T. Last throws when none is open, so a test that expects a screen fails at this
    ''' call.
    ''' </summary>
    Private Shared Function Ekran(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    <Fact>
    Public Sub ApprovedProductionSlipIsSentForTheWorkOrder()
        Dim frmMain As frm_Main1 = GirisYap()
        ' The work-order entry screen opens first. Scanning the number into it opens the
        ' production screen, which Ekran then picks up.
        Dim frmGiris As Form = MenudenAc(frmMain, "UretimOnayli")
        Okut(Kontrol(frmGiris, "txtIsEmriNo"), "2602000011")
        Dim frm As frm_UretimOnayli = Ekran(Of frm_UretimOnayli)()
        Assert.Equal("NEMLENDİRİCİ KREM 50 ML", Kontrol(frm, "txtUrunAdi").Text)
        Assert.Equal(4, frm.grdListe.VisibleRowCount) ' the three recipe lines and the new-line row are drawn
        Assert.Equal("", frm.lblDurum.Text) ' nothing sent yet, so no approval status
        Okut(Kontrol(frm, "txtBarkod"), "8690001000073GL2601")            ' 398 KG more of the listed lot: 400 > 399,04 in stock
        CType(Kontrol(frm, "cmbCikisDepo"), ComboBox).SelectedValue = 2
        Okut(frm.txtMiktar, "398")
        ' The 398 KG entry is refused with the stock-shortage message, and the grid keeps the
        ' line's 2 KG, as the next assertion checks.
        Assert.Contains("depoda yeterli miktar bulunmuyor", Mesajlar.Last())
        Assert.Equal(2.0, CDbl(frm.grdListe(0, 5)))
        Tikla(Kontrol(frm, "btnDuzelt"))                                  ' the listed line is edited as it is
        Okut(frm.txtMiktar, "0,05")
        ' "0,05" is read with a comma decimal separator, so the cell holds 0.05. The comparison
        ' uses 6 decimal places because the value is a floating-point Double.
        Assert.Equal(0.05, CDbl(frm.grdListe(0, 5)), 6)
        Tikla(Kontrol(frm, "btnDuzelt"))                                  ' GLİSERİN 2 KG → 0,05 KG, in the device's culture
        ' Scanning the barcode already in the box again, then the lot and the quantity, runs the
        ' normal line-entry path once more with the edited amount.
        Okut(Kontrol(frm, "txtBarkod"), Kontrol(frm, "txtBarkod").Text)
        Okut(Kontrol(frm, "txtParti"), "GL2601")
        Okut(Kontrol(frm, "txtMiktar"), "0,05")
        Tikla(Kontrol(frm, "btnSakla"))
        ' The send answers through a callback, so the status label is checked only after the
        ' message has arrived; checking it at once would race the callback.
        Bekle(Function() Mesajlar.Contains("Üretim onaya gönderildi!"))
        Assert.Equal("Onay bekliyor.", frm.lblDurum.Text)

        ' Exactly one slip must exist for the work order. Its qty of 100 is the product quantity,
        ' not a material line.
        Dim fis As DataTable = Sorgu("SELECT series, slip_no, approval, status, qty, lot_code FROM production_slips WHERE work_order_code = '2602000011'")
        Assert.Equal(1, fis.Rows.Count)
        Assert.Equal(100.0, CDbl(fis.Rows(0)("qty")))
        ' The slip's ledger rows are found by doc type 5 and the slip's own series and number, in
        ' line order, so each row index below points to a fixed line.
        Dim defter As DataTable = Sorgu("SELECT item_code, depot_no, qty_in, qty_out FROM stock_movements WHERE doc_type = 5 AND doc_series = @S AND doc_no = @N ORDER BY line_no",
                                        "@S", fis.Rows(0)("series"), "@N", fis.Rows(0)("slip_no"))
        ' Four movements: row 0 brings in the 100 produced. Row 1 takes out the edited 0,05 line.
        ' Row 3 takes out 100.
        Assert.Equal(4, defter.Rows.Count)
        Assert.Equal(100.0, CDbl(defter.Rows(0)("qty_in")))
        Assert.Equal(0.05, CDbl(defter.Rows(1)("qty_out")), 6)
        Assert.Equal(100.0, CDbl(defter.Rows(3)("qty_out")))
        frmMain.Dispose()
    End Sub

    <Fact>
    Public Sub ApprovedRecipeProductionIsSentWithMachineStaffAndScrap()
        Dim frmMain As frm_Main1 = GirisYap()
        ' MenudenAc returns the entry screen and its number box is filled in the same statement.
        ' The screen that the scan opens is then fetched with Ekran.
        Okut(Kontrol(MenudenAc(frmMain, "ReceteliUretimOnayliPL"), "txtIsEmriNo"), "2602000012")
        Dim frm As frm_ReceteliUretimOnayli_MINEVAN = Ekran(Of frm_ReceteliUretimOnayli_MINEVAN)()
        Assert.Equal(4, frm.grdListe.VisibleRowCount)                       ' every recipe line and the new-line row
        Assert.DoesNotContain("Reçete boş!", Mesajlar)                      ' the lines tab opens on the merged lines
        Assert.True(frm.pnlListeyeEkle.Enabled)
        Assert.True(frm.pnlUretimBilgileri.Enabled)
        frm.cmbMakine.SelectedValue = "M02"
        frm.cmbPersonel.SelectedValue = "P001"
        ' The machine and staff pair is added to the list, then saved. The save also answers
        ' through a callback, so the test waits for its message.
        Tikla(frm.btnUrtEkle)
        Tikla(frm.btnUrtKaydet)
        Bekle(Function() Mesajlar.Contains("Üretim bilgileri kaydedildi!"))
        ' Sending starts only after the production-info save has been confirmed, so both callbacks
        ' run in a known order.
        Tikla(frm.btnSakla)
        Bekle(Function() Mesajlar.Contains("Üretim onaya gönderildi!"))

        frm.TabControl1.SelectedTab = frm.tbPgFire
        ' Pumping messages after switching tabs lets the scrap tab load its grid before a row in
        ' it is selected.
        Application.DoEvents()
        ' Row 2 of the scrap stock grid, 3 units and reason F02. The row read at the end must be
        ' item 151.01.001, qty 3, depot 2, reason F02.
        frm.grdFireStok.CurrentRowIndex = 2
        frm.txtFireMiktar.Text = "3"
        frm.cmbNeden.SelectedValue = "F02"
        Tikla(frm.btnFireEkle)

        ' SQL's || joins the two codes, so a single value compares against "M02 P001".
        Assert.Equal("M02 P001", Sorgu("SELECT machine_code || ' ' || staff_code AS x FROM production_info WHERE work_order_code = '2602000012'").Rows(0)(0))
        Assert.Equal(28, CInt(Sorgu("SELECT depot_no FROM production_slips WHERE work_order_code = '2602000012' AND approval = 1").Rows(0)(0)))
        Dim fire As DataTable = Sorgu("SELECT item_code, qty, depot_no, reason_code FROM production_scrap WHERE work_order_code = '2602000012'")
        ' Values are turned into text with the invariant culture, so the quantity 3 prints the
        ' same under any device culture before the space-joined compare.
        Assert.Equal("151.01.001 3 2 F02", String.Join(" ", fire.Rows(0).ItemArray.Select(Function(o) Convert.ToString(o, Globalization.CultureInfo.InvariantCulture))))
        frmMain.Dispose()
    End Sub

    <Fact>
    Public Sub ApprovedRecipeProductionIntoTheProductionDepotIsSentWithoutMachineAndStaff()
        Dim frmMain As frm_Main1 = GirisYap()
        Okut(Kontrol(MenudenAc(frmMain, "ReceteliUretimOnayliPL"), "txtIsEmriNo"), "2602000012")
        Dim frm As frm_ReceteliUretimOnayli_MINEVAN = Ekran(Of frm_ReceteliUretimOnayli_MINEVAN)()
        Sorgu("UPDATE general_params SET production_follow_depot = '12,28'") ' depot 12's time is tracked too
        frm.cmbSevkDepo.SelectedValue = 2                                   ' ÜRETİM DEPO: its time/machine/staff is not tracked
        Assert.False(frm.TabControl1.TabPages.Contains(frm.tbPgMakine))     ' so its tab is gone
        Tikla(frm.btnSakla)
        Bekle(Function() Mesajlar.Contains("Üretim onaya gönderildi!"))
        ' The approval slip carries depot 2, the one chosen on the screen. The same route without
        ' a depot choice stored 28 in the test before.
        Assert.Equal(2, CInt(Sorgu("SELECT depot_no FROM production_slips WHERE work_order_code = '2602000012' AND approval = 1").Rows(0)(0)))
        frmMain.Dispose()
    End Sub

    <Fact>
    Public Sub RecipeProductionIsSavedAndCancelled()
        Dim frmMain As frm_Main1 = GirisYap()
        Okut(Kontrol(MenudenAc(frmMain, "ReceteliUretim"), "txtIsEmriNo"), "2602000013")
        Dim frm As frm_ReceteliUretim = Ekran(Of frm_ReceteliUretim)()
        ' The recipe combo opens on recipe EU for this work order.
        Assert.Equal("EU", frm.cmbRecete.Text)
        Assert.Equal(4, frm.grdListe.VisibleRowCount)                       ' the three EU lines and the new-line row
        Assert.DoesNotContain("Reçete boş!", Mesajlar)
        Assert.True(frm.pnlListeyeEkle.Enabled)
        Tikla(frm.btnSakla)
        ' This screen prints the delivery report when saving, so the test waits for the printer
        ' message instead of an approval message.
        Bekle(Function() Mesajlar.Contains("Yazıcıya gönderildi."))
        Assert.Contains("RAPOR: rpt_UrunTeslim.rpt", Ciktilar("print").Last())
        ' approval = 0 picks the unapproved slip. It holds qty 60 and recipe_kind 1.
        Dim fis As DataTable = Sorgu("SELECT series, slip_no, qty, recipe_kind FROM production_slips WHERE work_order_code = '2602000013' AND approval = 0")
        Assert.Equal(60.0, CDbl(fis.Rows(0)("qty")))
        Assert.Equal(1, CInt(fis.Rows(0)("recipe_kind")))
        Assert.Equal(4, Sorgu("SELECT id FROM stock_movements WHERE doc_type = 5 AND doc_series = @S AND doc_no = @N", "@S", fis.Rows(0)("series"), "@N", fis.Rows(0)("slip_no")).Rows.Count)

        ' The slip's series and number were read into fis before cancelling. The checks below
        ' reuse them, because the slip row no longer exists after the cancel.
        Tikla(frm.btnIptal)
        Assert.Contains("2602000013 no'lu iş emrine bağlı üretim iptal edildi.", Mesajlar)
        Assert.Equal(0, Sorgu("SELECT id FROM production_slips WHERE work_order_code = '2602000013'").Rows.Count)
        Assert.Equal(0, Sorgu("SELECT id FROM stock_movements WHERE doc_type = 5 AND doc_series = @S AND doc_no = @N", "@S", fis.Rows(0)("series"), "@N", fis.Rows(0)("slip_no")).Rows.Count)
        frmMain.Dispose()
    End Sub

    <Fact>
    Public Sub ProductionListShowsTheSlipsAndF3ClosesIt()
        Dim frmMain As frm_Main1 = GirisYap()
        ' The list screen is what MenudenAc returns itself, so it is cast directly rather than
        ' found with Ekran.
        Dim frm As frm_UretimListe = CType(MenudenAc(frmMain, "UretimListe"), frm_UretimListe)
        ' The grid is bound to a DataView. A count of 1 means exactly one slip is listed.
        Dim liste As DataView = CType(frm.grdListe.DataSource, DataView)
        Assert.Equal(1, liste.Count)
        Assert.Equal("2601000009", liste(0)("ISEMRI"))
        Assert.Equal("0302", frm.grdListe(0, 0))
        ' F3 closes the list screen, and the form is disposed rather than only hidden.
        Tus(frm, Keys.F3)
        Assert.True(frm.IsDisposed)
        frmMain.Dispose()
    End Sub

    <Fact>
    Public Sub ProductionReportPrintsForTheChosenDepot()
        Dim frmMain As frm_Main1 = GirisYap()
        Dim frm As frm_UretimRapor = CType(MenudenAc(frmMain, "UretimRapor"), frm_UretimRapor)
        ' Without a chosen depot the report is refused and nothing reaches the printer.
        Tikla(frm.btnRapor)
        Assert.Equal("Depo seçiniz!", Mesajlar.Last())
        Assert.Empty(Ciktilar("print"))
        frm.cmbDepo.SelectedValue = 2
        Tikla(frm.btnRapor)
        ' Single also proves that the refused first attempt printed nothing, since exactly one
        ' print output exists.
        Dim rapor As String = Ciktilar("print").Single()
        Assert.Contains("RAPOR: rpt_Uretim_1.rpt", rapor)
        Assert.Contains("PARAMETRE @DEPO = 2", rapor)
        frmMain.Dispose()
    End Sub

    <Fact>
    Public Sub UnknownWorkOrderBarcodeIsRefused()
        Dim frmMain As frm_Main1 = GirisYap()
        Dim frmGiris As frm_UretimOnayliGiris = CType(MenudenAc(frmMain, "UretimOnayli"), frm_UretimOnayliGiris)
        ' The barcode box is used, not the number box. The message names a ten-digit number rather
        ' than the 13-digit barcode, and no production screen is left open.
        Okut(frmGiris.txtIsEmriNoBar, "2699999999994")
        Assert.Equal("9999999999 no'lu iş emri bulunamadı.", Mesajlar.Last())
        Assert.Empty(Application.OpenForms.OfType(Of frm_UretimOnayli)())
        frmMain.Dispose()
    End Sub

    <Fact>
    Public Sub SendIsRefusedWhenAMaterialIsShortAndNothingIsStored()
        Dim frmMain As frm_Main1 = GirisYap()
        ' The work order's quantity is raised before the screen opens, so the recipe needs are
        ' computed from 100000 and the send meets the stock check.
        Sorgu("UPDATE work_orders SET qty = 100000 WHERE code = '2602000011'")
        Okut(Kontrol(MenudenAc(frmMain, "UretimOnayli"), "txtIsEmriNo"), "2602000011")
        Dim frm As frm_UretimOnayli = Ekran(Of frm_UretimOnayli)()
        Tikla(frm.btnSakla)
        Bekle(Function() Mesajlar.Contains("*GLİSERİN için depoda yeterli miktar bulunmuyor!"))
        ' After the refusal the grid's current row is set to 0.
        Assert.Equal(0, frm.grdListe.CurrentRowIndex)
        Assert.Equal(0, Sorgu("SELECT id FROM production_slips WHERE work_order_code = '2602000011'").Rows.Count)
        ' Neither a slip nor any movement noted with the work-order number may exist, so the
        ' refused send stored nothing at all.
        Assert.Equal(0, Sorgu("SELECT id FROM stock_movements WHERE note = '2602000011'").Rows.Count)
        frmMain.Dispose()
    End Sub

    <Fact>
    Public Sub ApprovedSlipCannotBeChanged()
        Dim frmMain As frm_Main1 = GirisYap()
        ' Work order 2601000009 already has an approved slip, so the screen opens in the approved
        ' state.
        Okut(Kontrol(MenudenAc(frmMain, "UretimOnayli"), "txtIsEmriNo"), "2601000009")
        Dim frm As frm_UretimOnayli = Ekran(Of frm_UretimOnayli)()
        Assert.Equal("Üretim onaylanmıştır.", frm.lblDurum.Text)
        Tikla(frm.btnSakla)
        Bekle(Function() Mesajlar.Contains("*Onaylanmış üretim değiştirilemez!"))
        ' The ledger total for series 0302 is still 48 after the refused save, so no movement was
        ' added or removed.
        Assert.Equal(48.0, CDbl(Sorgu("SELECT SUM(qty_in) FROM stock_movements WHERE doc_type = 5 AND doc_series = '0302'").Rows(0)(0)))
        frmMain.Dispose()
    End Sub

End Class
