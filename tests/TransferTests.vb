' Depot transfers (jobs J1-J4): frm_DepoSevkPLR as the transfer slip (type 0), the slip without receipt (type 1) and the
' depot approval form (type 2), and frm_DepoSevkKontrolGirisPLR / frm_DepoSevkKontrolPLR to reopen or receive a slip.
' Seed: slip DSV-1 (2900000000018) sent by ADMIN from depot 1 to depot 2, waiting for DEPO2 to receive it.
Public Class TransferTests

    ''' <summary>
    ''' Returns the slip's lines by document barcode, ordered by line_no, as four columns in the
    ''' order item, lot, shelf, qty. Callers compare ItemArray against four-element arrays in
    ''' exactly that order, so changing the SELECT list breaks those assertions.
    ''' </summary>
    Private Function Satirlar(ByVal strBelgeNo As String) As DataTable
        Return Sorgu("SELECT l.item_code, l.lot_code, l.shelf_code, l.qty FROM transfer_lines l JOIN transfer_slips s ON s.id = l.slip_id WHERE s.doc_barcode = @B ORDER BY l.line_no", "@B", strBelgeNo)
    End Function

    ''' <summary>
    ''' Rows(0) throws when no slip has this barcode, so call this only for slips that must exist.
    ''' The deletion check counts rows through Sorgu instead.
    ''' </summary>
    Private Function Fis(ByVal strBelgeNo As String) As DataRow
        Return Sorgu("SELECT * FROM transfer_slips WHERE doc_barcode = @B", "@B", strBelgeNo).Rows(0)
    End Function

    ''' <summary>
    ''' Stock on hand is qty_in minus qty_out summed over every movement of the item in the depot.
    ''' IFNULL turns a depot with no movements into 0 rather than DBNull, which CDbl could not
    ''' convert. The assertions treat depot 9 as holding the goods of the unreceived seed slip.
    ''' </summary>
    Private Function Miktar(ByVal strStok As String, ByVal intDepo As Integer) As Double
        Return CDbl(Sorgu("SELECT IFNULL(SUM(qty_in - qty_out), 0) FROM stock_movements WHERE item_code = @S AND depot_no = @D", "@S", strStok, "@D", intDepo).Rows(0)(0))
    End Function

    ' Chooses the depots on the first tab and goes to the lines tab.
    Private Sub DepolarSec(ByVal frm As Form, ByVal intKaynak As Integer, ByVal intHedef As Integer)
        ' The source is set before the target. Both are plain SelectedValue assignments, so any
        ' handler reacting to them runs in this order.
        CType(Kontrol(frm, "cmbKaynakDepo"), ComboBox).SelectedValue = intKaynak
        CType(Kontrol(frm, "cmbHedefDepo"), ComboBox).SelectedValue = intHedef
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        ' Lets pending window messages, including those from the tab switch, be handled before the
        ' caller starts scanning.
        Application.DoEvents()
    End Sub

    ' One line as the user enters it: barcode (with batch), shelf, quantity.
    Private Sub SatirEkle(ByVal frm As Form, ByVal strBarkod As String, ByVal strRaf As String, ByVal strMiktar As String)
        ' Entry happens field by field. A line is stored only once the quantity scan succeeds, or
        ' at the shelf scan when automatic quantity is ticked.
        Okut(Kontrol(frm, "txtBarkod"), strBarkod)
        Okut(Kontrol(frm, "txtRaf"), strRaf)
        Okut(Kontrol(frm, "txtMiktar"), strMiktar)
    End Sub

    <Fact>
    Public Sub J1TransferSlipIsSavedAndReopenedByItsNumber()
        Dim frmMain As frm_Main1 = GirisYap()
        Dim frm As Form = MenudenAc(frmMain, "DepoSevkPLR")
        Okut(Kontrol(frm, "txtTalepNo"), "2800000000011")                 ' request TLP-1: depot 2 asks depot 1
        ' The scanned request fills both depots, so only the tab is switched next instead of
        ' calling DepolarSec.
        Assert.Equal({1, 2}, {CType(Kontrol(frm, "cmbKaynakDepo"), ComboBox).SelectedValue, CType(Kontrol(frm, "cmbHedefDepo"), ComboBox).SelectedValue})
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        SatirEkle(frm, "8690001000011NK2601", "A-01-01", "12")
        SatirEkle(frm, "8690001000035", "B-01-01", "5")
        ' The slip number appears only once a first line has been stored; it stays empty when no
        ' line was accepted.
        Dim strBelgeNo As String = Kontrol(frm, "txtBelgeNo").Text
        Assert.Equal(13, strBelgeNo.Length)
        ' CStr would throw on DBNull, so a line scanned without a batch suffix must store an empty
        ' lot_code rather than NULL.
        Assert.Equal({"150.01.001", "NK2601", "A-01-01", "12"}, Satirlar(strBelgeNo).Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal({"150.02.001", "", "B-01-01", "5"}, Satirlar(strBelgeNo).Rows(1).ItemArray.Select(Function(v) CStr(v)))

        Tikla(Kontrol(frm, "btnSakla"))
        Assert.Contains(strBelgeNo & " no'lu fiş kaydedildi.", Mesajlar)
        ' Saving sets sent to 1 while flag stays 0. Elsewhere flag becomes 1 on receipt and
        ' returns to 0 when the slip is sent back.
        Assert.Equal({1L, 0L}, {CLng(Fis(strBelgeNo)("sent")), CLng(Fis(strBelgeNo)("flag"))})
        ' Stock leaves the source depot when the line is stored, not at save: 600 on the shelf
        ' minus 5 gives 595.
        Assert.Equal(595.0, Miktar("150.02.001", 1))
        frm.Dispose()

        Dim frmGiris As Form = MenudenAc(frmMain, "DepoSevkKontrolGirisPLR")
        Okut(Kontrol(frmGiris, "txtEvrakNo"), strBelgeNo)
        ' Single() fails unless exactly one slip form is open, so the earlier Dispose is needed.
        ' With the default login the number reopens the editable slip, while the target-depot user
        ' in J4 gets frm_DepoSevkKontrolPLR.
        Dim frmFis As frm_DepoSevkPLR = Application.OpenForms.OfType(Of frm_DepoSevkPLR)().Single()
        Assert.Equal(strBelgeNo, Kontrol(frmFis, "txtBelgeNo").Text)
        Assert.Equal("Kontrol için bekliyor", Kontrol(frmFis, "lblDurum").Text)
        Assert.Equal("2800000000011", Kontrol(frmFis, "txtTalepNo").Text)
        ' Rows are counted through the grid's binding manager, which shows the two stored lines
        ' are bound.
        Assert.Equal(2, CType(Kontrol(frmFis, "grdListe"), DataGrid).BindingContext(CType(Kontrol(frmFis, "grdListe"), DataGrid).DataSource).Count)
        frmFis.Dispose()
    End Sub

    <Fact>
    Public Sub J2SlipWithoutReceiptIsDeliveredAndMailed()
        Dim frm As Form = MenudenAc(GirisYap(), "TeslimAlmasizSevkFisiPLR")
        Assert.Equal("Teslim Almasız Sevk Fişi", frm.Text)
        CType(Kontrol(frm, "cmbHedefDepo"), ComboBox).SelectedValue = 2          ' the source list follows the target
        ' After the target is chosen, the source combo is refilled and holds two entries.
        Assert.Equal(2, CType(Kontrol(frm, "cmbKaynakDepo"), ComboBox).Items.Count)
        DepolarSec(frm, 1, 2)
        SatirEkle(frm, "8690001000035", "B-01-01", "10")
        Dim strBelgeNo As String = Kontrol(frm, "txtBelgeNo").Text
        Tikla(Kontrol(frm, "btnSakla"))
        ' A slip without receipt is saved already marked received (flag 1), unlike the type 0 slip
        ' in J1.
        Assert.Equal({1L, 1L, 1L}, {CLng(Fis(strBelgeNo)("transfer_type")), CLng(Fis(strBelgeNo)("sent")), CLng(Fis(strBelgeNo)("flag"))})
        Assert.Equal(10.0, Miktar("150.02.001", 2))                              ' in the target with no receipt step
        ' Last() takes the most recent mail output, so an earlier mail from the same run does not
        ' interfere.
        Dim strMail As String = Ciktilar("mail").Last()
        Assert.Contains("TO: uretim@fenbedor.example", strMail)
        Assert.Contains("SUBJECT: Teslim Almasız Sevk Fişi : " & strBelgeNo, strMail)
        Assert.Contains("<td valign='top' style='padding-left: 5px;'>150.02.001</td>", strMail)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J3DepotApprovalSlipIsSavedWithAReason()
        Dim frm As Form = MenudenAc(GirisYap(), "DepoSevkOnayPLR")
        Assert.Equal("Depo Onay Formu", frm.Text)
        DepolarSec(frm, 1, 4)                          ' 4 (quarantine) is an auto-transfer target and needs a reason
        ' The barcode carries the batch suffix. The missing reason is only reported when the
        ' quantity is entered.
        Okut(Kontrol(frm, "txtBarkod"), "8690001000059RJ2601")
        Okut(Kontrol(frm, "txtRaf"), "A-01-01")
        Okut(Kontrol(frm, "txtMiktar"), "3")
        Assert.Contains("Lütfen sevk nedenini seçiniz!", Mesajlar)
        CType(Kontrol(frm, "cmbNeden"), ComboBox).SelectedValue = "NUMUNE"
        ' The rejected quantity stored nothing, so it is scanned again once the reason is set.
        Okut(Kontrol(frm, "txtMiktar"), "3")
        Dim strBelgeNo As String = Kontrol(frm, "txtBelgeNo").Text
        Tikla(Kontrol(frm, "btnSakla"))
        Assert.Equal({2L, 1L}, {CLng(Fis(strBelgeNo)("transfer_type")), CLng(Fis(strBelgeNo)("flag"))})
        ' slip_id > 1 leaves out the seed slip's lines, so only the line made here is seen.
        Assert.Equal("NUMUNE", CStr(Sorgu("SELECT reason FROM transfer_lines WHERE slip_id > 1").Rows(0)(0)))
        Assert.Equal(3.0, Miktar("150.03.001", 4))
        Assert.Contains("SUBJECT: Onaylanan Stoklar : " & strBelgeNo, Ciktilar("mail").Last())
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J4TargetDepotUserReceivesASlip()
        ' Logging in as the target-depot user makes the slip number open the receiving form rather
        ' than the editable slip.
        Dim frmMain As frm_Main1 = GirisYap("DEPO2", "2222")
        Dim frmGiris As Form = MenudenAc(frmMain, "DepoSevkKontrolGirisPLR")
        Okut(Kontrol(frmGiris, "txtEvrakNo"), "2900000000018")
        Dim frm As frm_DepoSevkKontrolPLR = Application.OpenForms.OfType(Of frm_DepoSevkKontrolPLR)().Single()
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011NK2601")
        Okut(Kontrol(frm, "txtMiktar"), "24")
        Okut(Kontrol(frm, "txtBarkod"), "8690002000065")         ' 2 KOLI of DUŞ JELİ
        Okut(Kontrol(frm, "txtMiktar"), "2")
        ' Receipt depends on a passing check. After a failed check the receive button is disabled.
        Tikla(Kontrol(frm, "btnKontrolEt"))
        Tikla(Kontrol(frm, "btnTeslimAl"))
        Assert.Contains("Teslim alındı!", Mesajlar)
        Assert.Equal(1L, CLng(Fis("2900000000018")("flag")))
        ' 24 units of 150.01.001 arrive. Two scanned cases give 40 units, which is the seed slip's
        ' quantity of 150.02.002.
        Assert.Equal({24.0, 40.0}, {Miktar("150.01.001", 2), Miktar("150.02.002", 2)})
        ' Receipt empties depot 9 of the slip's goods.
        Assert.Equal(0.0, Miktar("150.02.002", 9))
        Assert.Contains("SUBJECT: Depolararası Sevk Fişi : DEPO - 2900000000018", Ciktilar("mail").Last())
        Application.OpenForms.OfType(Of frm_DepoSevkKontrolGirisPLR)().Single().Dispose()
    End Sub

    <Fact>
    Public Sub LineEntryRefusesWrongInput()
        Dim frm As Form = MenudenAc(GirisYap(), "DepoSevkPLR")
        CType(Kontrol(frm, "cmbKaynakDepo"), ComboBox).SelectedValue = 1
        CType(Kontrol(frm, "cmbHedefDepo"), ComboBox).SelectedValue = 1
        ' The equal-depot rule is checked when Enter is pressed on the target box, not when the
        ' value is set.
        Tus(Kontrol(frm, "cmbHedefDepo"), Keys.Enter)
        Assert.Contains("Kaynak depo ile hedef depo aynı olamaz!", Mesajlar)
        DepolarSec(frm, 1, 2)
        Okut(Kontrol(frm, "txtBarkod"), "8690009999994")
        Assert.Contains("Stok bulunamadı!", Mesajlar)
        ' A batch suffix that is not a lot of the scanned item is refused, and the item code is
        ' named in the message.
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011XX99")
        Assert.Contains("XX99 150.01.001 kodlu stoğa ait bir parti kodu değil. Kontrol ediniz!", Mesajlar)
        Okut(Kontrol(frm, "txtBarkod"), "8690001000035")
        Okut(Kontrol(frm, "txtRaf"), "Z-99")
        Assert.Contains("Raf sistemde tanımlı değil!", Mesajlar)
        SatirEkle(frm, "8690001000035", "B-01-01", "601")                    ' 600 on the shelf
        ' The message has the quantity in the middle, so only its start and end are checked.
        Assert.Contains(Mesajlar, Function(m) m.StartsWith("150.02.001 için") AndAlso m.EndsWith("depoda yeterli miktar bulunmuyor!"))
        ' None of the refused inputs stored a line, so no slip number was ever assigned.
        Assert.Equal(0, Sorgu("SELECT * FROM transfer_lines WHERE slip_id > 1").Rows.Count)
        Assert.Equal("", Kontrol(frm, "txtBelgeNo").Text)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub DIRLotMayGoOnlyToItsAllowedDepots()
        Dim frm As Form = MenudenAc(GirisYap("DEPO2", "2222"), "DepoSevkPLR")
        DepolarSec(frm, 2, 3)                                              ' depot 2 may ship DIR material to 1 only
        ' The lot code ends in -DIR, which brings in the per-depot transfer permission check.
        SatirEkle(frm, "8690001000073GL2603-DIR", "U-01-01", "5")
        Assert.Contains("DIRlı malzeme için seçili depolar arasında sevk yetkiniz yok!", Mesajlar)
        Assert.Equal(0, Sorgu("SELECT * FROM transfer_lines WHERE slip_id > 1").Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub RepeatedScanAddsUpThenLineAndSlipAreDeleted()
        Dim frm As Form = MenudenAc(GirisYap(), "DepoSevkPLR")
        DepolarSec(frm, 1, 3)
        SatirEkle(frm, "8690001000042", "B-01-01", "4")
        ' The same item on the same shelf merges into the existing line, giving 4 + 3 = 7 instead
        ' of a second row.
        SatirEkle(frm, "8690001000042", "B-01-01", "3")
        SatirEkle(frm, "8690001000035", "B-01-01", "2")
        Dim strBelgeNo As String = Kontrol(frm, "txtBelgeNo").Text
        Assert.Equal(7.0, CDbl(Satirlar(strBelgeNo).Rows(0)("qty")))
        Assert.Equal(353.0, Miktar("150.02.002", 1))        ' 400 opening, 40 on slip DSV-1, 7 here

        Dim grd As DataGrid = CType(Kontrol(frm, "grdListe"), DataGrid)
        ' Row 1 is the second line, the 2 units of 150.02.001. Deleting it returns them, so the
        ' shelf is back to 600.
        grd.CurrentRowIndex = 1
        Tikla(Kontrol(frm, "btnSatirSil"))
        Assert.Contains("150.02.001 silindi!", Mesajlar)
        Assert.Equal(1, Satirlar(strBelgeNo).Rows.Count)
        Assert.Equal(600.0, Miktar("150.02.001", 1))

        ' Deleting the whole slip returns its remaining 7 units: 353 + 7 = 360 in depot 1. The
        ' seed slip's 40 stay in depot 9.
        Tikla(Kontrol(frm, "btnEvrakSil"))
        Assert.Equal(0, Sorgu("SELECT * FROM transfer_slips WHERE doc_barcode = @B", "@B", strBelgeNo).Rows.Count)
        Assert.Equal({360.0, 40.0}, {Miktar("150.02.002", 1), Miktar("150.02.002", 9)})
        ' The form resets to a new slip after deletion.
        Assert.Equal("Yeni Fiş", Kontrol(frm, "lblDurum").Text)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub UnsavedSlipIsOfferedAgainAndPickersFillLotShelfAndSlipNumber()
        Dim frmMain As frm_Main1 = GirisYap()
        Dim frm As Form = MenudenAc(frmMain, "DepoSevkPLR")
        DepolarSec(frm, 1, 2)
        Okut(Kontrol(frm, "txtBarkod"), "8690001000028")
        ' The handler for the picker dialog is registered before the click that shows it. The
        ' first entry chosen gives lot GK2601.
        Modal("frm_PartiListe", Sub(f) Tikla(Kontrol(f, "btnSec")))
        Tikla(Kontrol(frm, "btnParti"))
        Assert.Equal("GK2601", Kontrol(frm, "txtParti").Text)
        ' The shelf picker is handled the same way; its first entry chosen gives A-01-02.
        Modal("frm_RafListe", Sub(f) Tikla(Kontrol(f, "btnSec")))
        Tikla(Kontrol(frm, "btnRaf"))
        Assert.Equal("A-01-02", Kontrol(frm, "txtRaf").Text)
        Okut(Kontrol(frm, "txtMiktar"), "6")
        Dim strBelgeNo As String = Kontrol(frm, "txtBelgeNo").Text
        Assert.Equal({"150.01.002", "GK2601", "A-01-02", "6"}, Satirlar(strBelgeNo).Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Cevaplar.Enqueue(DialogResult.No)                                 ' leave without saving
        ' F3 leaves the form, and the queued No answers its save question, so the slip stays
        ' unsent.
        Tus(frm, Keys.F3)
        frm.Dispose()

        frm = MenudenAc(frmMain, "DepoSevkPLR")
        ' Opening the form again finds the unsent slip and loads its number instead of starting a
        ' new one.
        Assert.Contains("Askıda kalan evrağınız var.", Mesajlar)
        Assert.Equal(strBelgeNo, Kontrol(frm, "txtBelgeNo").Text)
        Tikla(Kontrol(frm, "btnSakla"))
        Assert.Equal(1L, CLng(Fis(strBelgeNo)("sent")))
        frm.Dispose()

        Dim frmGiris As Form = MenudenAc(frmMain, "DepoSevkKontrolGirisPLR")
        Modal("frm_DepoSevkListe", Sub(f)
                                       ' Row 1 of the slip list is expected to be the slip just
                                       ' saved, with the seed slip in row 0.
                                       CType(Kontrol(f, "grdListe"), DataGrid).CurrentRowIndex = 1
                                       Tikla(Kontrol(f, "btnSec"))
                                   End Sub)
        Tikla(Kontrol(frmGiris, "btnEvrakNo"))
        Assert.Equal(strBelgeNo, Kontrol(Application.OpenForms.OfType(Of frm_DepoSevkPLR)().Single(), "txtBelgeNo").Text)
        Application.OpenForms.OfType(Of frm_DepoSevkPLR)().Single().Dispose()
    End Sub

    <Fact>
    Public Sub SavedSlipIsCorrectedAfterEvrakDuzelt()
        Dim frmMain As frm_Main1 = GirisYap()
        Okut(Kontrol(MenudenAc(frmMain, "DepoSevkKontrolGirisPLR"), "txtEvrakNo"), "2900000000018")
        Dim frm As frm_DepoSevkPLR = Application.OpenForms.OfType(Of frm_DepoSevkPLR)().Single()
        ' Printing is enabled for a sent slip, and the print output passes the slip number as a
        ' parameter.
        Assert.True(Kontrol(frm, "btnYazdir").Enabled)
        Tikla(Kontrol(frm, "btnYazdir"))
        Assert.Contains("PARAMETRE @EVRAKNO = 2900000000018", Ciktilar("print").Last())
        ' Correction sets sent back to 0, which allows new lines to be added to a saved slip.
        Tikla(Kontrol(frm, "btnEvrakDüzelt"))
        Assert.Contains("2900000000018 no'lu fiş durumu değiştirildi. Düzeltme yapılabilir.", Mesajlar)
        Assert.Equal(0L, CLng(Fis("2900000000018")("sent")))
        SatirEkle(frm, "8690001000035", "B-01-01", "6")
        Tikla(Kontrol(frm, "btnSakla"))
        ' The seed slip's two lines plus the one added here make three. Saving sets sent to 1
        ' again.
        Assert.Equal(3, Satirlar("2900000000018").Rows.Count)
        Assert.Equal(1L, CLng(Fis("2900000000018")("sent")))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub ShortageOrExcessIsReportedAndTheSlipSentBack()
        Dim frmMain As frm_Main1 = GirisYap("DEPO2", "2222")
        Okut(Kontrol(MenudenAc(frmMain, "DepoSevkKontrolGirisPLR"), "txtEvrakNo"), "2900000000018")
        Dim frm As frm_DepoSevkKontrolPLR = Application.OpenForms.OfType(Of frm_DepoSevkKontrolPLR)().Single()
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011NK2601")
        ' 10 of the 24 on the slip counts as a shortage.
        Okut(Kontrol(frm, "txtMiktar"), "10")
        Tikla(Kontrol(frm, "btnKontrolEt"))
        Assert.Equal("Eksik stok girişi var.", Mesajlar.Last())
        Tus(Kontrol(frm, "chkMiktar"), Keys.Enter)                          ' the keypad's toggle: each scan counts 1
        ' Each scan now counts 1 without a quantity entry, and an item absent from the slip is
        ' reported as excess.
        Okut(Kontrol(frm, "txtBarkod"), "8690001000035")                   ' not on the slip
        Tikla(Kontrol(frm, "btnKontrolEt"))
        Assert.Equal("Fazla stok girişi var.", Mesajlar.Last())
        Assert.False(Kontrol(frm, "btnTeslimAl").Enabled)

        ' Sending the slip back clears flag and sets returned. The 40 units leave depot 9 and
        ' depot 1 goes from 360 back to 400.
        Tikla(Kontrol(frm, "btnIadeEt"))
        Assert.Equal({0L, 1L}, {CLng(Fis("2900000000018")("flag")), CLng(Fis("2900000000018")("returned"))})
        Assert.Equal({0.0, 400.0}, {Miktar("150.02.002", 9), Miktar("150.02.002", 1)})
        Application.OpenForms.OfType(Of frm_DepoSevkKontrolGirisPLR)().Single().Dispose()
    End Sub

    ' "Miktar otomatik 1 eklensin" set by the code, not tapped: Enter on the box (the keypad's toggle) ticks it, and a
    ' shelf left empty unticks it again.
    <Fact>
    Public Sub AutomaticQuantitySetFromTheKeypadAddsOnePerScan()
        Dim frm As Form = MenudenAc(GirisYap(), "DepoSevkPLR")
        DepolarSec(frm, 1, 3)
        Dim chk As CheckBox = CType(Kontrol(frm, "chkMiktar"), CheckBox)
        Tus(chk, Keys.Enter)
        Assert.True(chk.Checked)
        ' Ticking the box hides the quantity panel, so the line is stored at the shelf scan with
        ' quantity 1.
        Assert.False(Kontrol(frm, "pnlMiktar").Visible)
        Okut(Kontrol(frm, "txtBarkod"), "8690001000042")
        Okut(Kontrol(frm, "txtRaf"), "B-01-01")
        Assert.Equal(1.0, CDbl(Satirlar(Kontrol(frm, "txtBelgeNo").Text).Rows(0)("qty")))

        Okut(Kontrol(frm, "txtBarkod"), "8690001000042")
        ' An empty shelf is refused, and it also unticks automatic quantity and shows the panel
        ' again, so the next line needs a typed quantity.
        Okut(Kontrol(frm, "txtRaf"), "")
        Assert.Equal("Lütfen raf giriniz!", Mesajlar.Last())
        Assert.False(chk.Checked)
        Assert.True(Kontrol(frm, "pnlMiktar").Visible)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub UnknownSlipNumberIsReported()
        Dim frmGiris As Form = MenudenAc(GirisYap(), "DepoSevkKontrolGirisPLR")
        Okut(Kontrol(frmGiris, "txtEvrakNo"), "2900000000995")
        Assert.Contains("2900000000995 no'lu evrak bulunamadı.", Mesajlar)
        ' An unknown number opens no slip form; only the message is shown.
        Assert.Empty(Application.OpenForms.OfType(Of frm_DepoSevkPLR)())
        frmGiris.Dispose()
    End Sub

End Class
