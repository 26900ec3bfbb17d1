' Request slips and shelves (jobs J5-J8): frm_TalepFisiGiris / frm_TalepFisi / frm_TalepListe (request slip),
' frm_RafSevkGiris / frm_RafSevk (shelf put-away and removal), frm_DepoPLRSayimGiris / frm_DepoPLRSayim (shelf count) and
' frm_RafKontrol (shelf check). Seed: EL KREMİ 150.04.001 (8690001000097, PAKET 8690002000096 = 12) with 240 not on a shelf
' in MERKEZ DEPO (1) and 36 on its shelf RAF-A01-002; empty shelf RAF-A01-001; request TLP-1 (2800000000011) by DEPO2.
Public Class ShelfTests

    ''' <summary>
    ''' Flattening the result row by row gives item, quantity, item, quantity, in the order the
    ''' slip's lines were added.
    ''' </summary>
    Private Function TalepSatirlari(ByVal strEvrakNo As String) As DataTable
        Return Sorgu("SELECT l.item_code, l.qty FROM request_lines l JOIN request_slips s ON s.id = l.slip_id WHERE s.doc_barcode = @B ORDER BY l.line_no", "@B", strEvrakNo)
    End Function

    ' Quantity of EL KREMİ in MERKEZ DEPO on this shelf ("" = not on a shelf yet).
    Private Function RafMiktari(ByVal strRaf As String) As Double
        ' Nets inbound against outbound moves for one shelf code. IFNULL turns "no moves" into 0,
        ' so an empty shelf reads 0 and not DBNull. From the seed, RafMiktari("") gives 240 and
        ' RafMiktari("RAF-A01-002") gives 36.
        Return CDbl(Sorgu("SELECT IFNULL(SUM(qty_in - qty_out), 0) FROM stock_movements WHERE item_code = '150.04.001' AND depot_no = 1 AND shelf_code = @R", "@R", strRaf).Rows(0)(0))
    End Function

    ''' <summary>
    ''' Counts the rows the grid actually shows, through the currency manager of its data source, so
    ''' it works whatever list type the screen binds.
    ''' </summary>
    Private Function GridSatirSayisi(ByVal frm As Form, ByVal strGrid As String) As Integer
        Dim grd As DataGrid = CType(Kontrol(frm, strGrid), DataGrid)
        Return grd.BindingContext(grd.DataSource).Count
    End Function

    ' Talep eden (cmbHedefDepo) and talep edilen (cmbKaynakDepo) depots, then the lines tab.
    Private Function YeniTalep(ByVal frmMain As frm_Main1, ByVal intTalepEden As Integer, ByVal intTalepEdilen As Integer) As frm_TalepFisi
        ' The new slip screen is found by type, not returned by MenudenAc, because btnYeni opens
        ' it from the list screen. Single() fails the test if a slip screen from an earlier step
        ' is still open.
        Tikla(Kontrol(MenudenAc(frmMain, "Talep"), "btnYeni"))
        Dim frm As frm_TalepFisi = Application.OpenForms.OfType(Of frm_TalepFisi)().Single()
        ' Both depots are set before the lines tab is selected. The equal-depot check and the
        ' enabling of pnlListeyeEkle happen on the tab change, as
        ' J5RequestNeedsTwoDepotsAndAKnownBarcode shows.
        CType(Kontrol(frm, "cmbHedefDepo"), ComboBox).SelectedValue = intTalepEden
        CType(Kontrol(frm, "cmbKaynakDepo"), ComboBox).SelectedValue = intTalepEdilen
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Return frm
    End Function

    ''' <summary>
    ''' One Enter on the barcode box and one on the quantity box make one line.
    ''' </summary>
    Private Sub Satir(ByVal frm As Form, ByVal strBarkod As String, ByVal strMiktar As String)
        Okut(Kontrol(frm, "txtBarkod"), strBarkod)
        Okut(Kontrol(frm, "txtMiktar"), strMiktar)
    End Sub

    ''' <summary>
    ''' The put-away screen is always opened on depot 1, the MERKEZ DEPO of the seed.
    ''' </summary>
    Private Function YeniRafFisi(ByVal frmMain As frm_Main1) As frm_RafSevk
        Tikla(Kontrol(MenudenAc(frmMain, "RafYerlestirme"), "btnYeni"))
        Dim frm As frm_RafSevk = Application.OpenForms.OfType(Of frm_RafSevk)().Single()
        CType(Kontrol(frm, "cmbDepo"), ComboBox).SelectedValue = 1
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Return frm
    End Function

    ' Barcode, then the 11-character shelf (looked up as it is complete), then the quantity.
    Private Sub RafSatiri(ByVal frm As Form, ByVal strRaf As String, ByVal strMiktar As String)
        Okut(Kontrol(frm, "txtBarkod"), "8690001000097")
        Okut(Kontrol(frm, "txtRaf"), strRaf)
        Okut(Kontrol(frm, "txtMiktar"), strMiktar)
    End Sub

    <Fact>
    Public Sub J5RequestSlipIsSentPrintedListedAndReopened()
        Dim frmMain As frm_Main1 = GirisYap()
        Dim frm As frm_TalepFisi = YeniTalep(frmMain, 1, 2)
        Satir(frm, "8690001000066", "100")
        Satir(frm, "8690001000080", "2")
        Dim strEvrakNo As String = Kontrol(frm, "txtEvrakNo").Text
        Assert.Equal(13, strEvrakNo.Length)
        ' The item codes come from the scanned barcodes; quantities are compared as text.
        Assert.Equal({"151.01.001", "100", "152.01.002", "2"}, TalepSatirlari(strEvrakNo).Rows.Cast(Of DataRow).SelectMany(Function(r) r.ItemArray.Select(Function(v) CStr(v))))

        Tikla(Kontrol(frm, "btnGonder"))
        ' Contains, not Last, because other message boxes may follow the send confirmation.
        Assert.Contains(strEvrakNo & " no'lu fiş gönderildi.", Mesajlar)
        Tikla(Kontrol(frm, "btnYazdir"))
        ' Single() also proves exactly one print job was written.
        Dim strBaski As String = Ciktilar("print").Single()
        Assert.Contains("RAPOR: rpt_Talep.rpt", strBaski)
        Assert.Contains("YAZICI: \\FENBEDOR-SRV\URETIM_YAZICI", strBaski)
        Assert.Contains("PARAMETRE @EVRAKNO = " & strEvrakNo, strBaski)
        frm.Dispose()

        ' Modal must be registered before the click. The list opens as a modal screen, and the
        ' harness timer runs this action inside that screen's own loop.
        Dim strSecilen As String = ""
        Modal("frm_TalepListe", Sub(f)
                                    ' Column 0 of the first list row holds the document number;
                                    ' btnSec then opens that slip.
                                    strSecilen = CType(Kontrol(f, "grdListe"), DataGrid).Item(0, 0).ToString()
                                    Tikla(Kontrol(f, "btnSec"))
                                End Sub)
        Tikla(Kontrol(MenudenAc(frmMain, "Talep"), "btnEvrakNo"))
        Assert.Equal(strEvrakNo, strSecilen)
        Dim frmFis As frm_TalepFisi = Application.OpenForms.OfType(Of frm_TalepFisi)().Single()
        Assert.Equal("Gönderildi", Kontrol(frmFis, "lblDurum").Text)
        ' Reopening shows both lines that were entered before sending.
        Assert.Equal(2, GridSatirSayisi(frmFis, "grdListe"))
        frmFis.Dispose()
    End Sub

    <Fact>
    Public Sub J5RequestNeedsTwoDepotsAndAKnownBarcode()
        ' Equal depots (1 and 1) bring the refusal as soon as the lines tab is selected.
        Dim frm As frm_TalepFisi = YeniTalep(GirisYap(), 1, 1)
        Assert.Contains("Talep eden depo ile talep edilen depo aynı olamaz!", Mesajlar)
        Assert.False(Kontrol(frm, "pnlListeyeEkle").Enabled)

        CType(Kontrol(frm, "cmbKaynakDepo"), ComboBox).SelectedValue = 2
        ' Selecting tab 0 and then tab 1 again repeats the depot check now that the depots differ.
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 0
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Okut(Kontrol(frm, "txtBarkod"), "8690009999999")
        Assert.Equal("Stok bulunamadı!", Mesajlar.Last())
        ' Only the seeded TLP-1 exists, so the unknown barcode wrote no slip.
        Assert.Equal(1, Sorgu("SELECT * FROM request_slips").Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J5UnsentRequestIsOfferedAgainAndItsLineDeleted()
        Dim frmMain As frm_Main1 = GirisYap()
        Dim frm As frm_TalepFisi = YeniTalep(frmMain, 1, 2)
        Satir(frm, "8690001000066", "50")
        Dim strEvrakNo As String = Kontrol(frm, "txtEvrakNo").Text
        ' No answers the "send?" question on exit, so the slip stays unsent.
        Cevaplar.Enqueue(DialogResult.No)
        Tikla(Kontrol(frm, "btnCikis"))
        Assert.Equal("Evrak gönderilsin mi?", Mesajlar.Last())

        ' A new slip for the same depots brings back the unsent one, with its number and its
        ' single line.
        frm = YeniTalep(frmMain, 1, 2)
        Assert.Contains("Gönderilmeyen evrağınız var.", Mesajlar)
        Assert.Equal(strEvrakNo, Kontrol(frm, "txtEvrakNo").Text)
        Assert.Equal(1, GridSatirSayisi(frm, "grdListe"))

        CType(Kontrol(frm, "grdListe"), DataGrid).CurrentRowIndex = 0
        Tikla(Kontrol(frm, "btnSatirSil"))
        Assert.Equal("151.01.001 silindi!", Mesajlar.Last())
        ' Deleting the only line removes the line and also the slip header itself.
        Assert.Equal(0, TalepSatirlari(strEvrakNo).Rows.Count)
        Assert.Equal(0, Sorgu("SELECT * FROM request_slips WHERE doc_barcode = @B", "@B", strEvrakNo).Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J5NewSlipAfterASentOneLetsALineBeDeleted()
        Dim frm As frm_TalepFisi = YeniTalep(GirisYap(), 1, 2)
        Satir(frm, "8690001000066", "10")
        Tikla(Kontrol(frm, "btnGonder"))
        ' btnYeni on the same screen starts a second slip after a sent one. The depots and the tab
        ' have to be set again.
        Tikla(Kontrol(frm, "btnYeni"))
        CType(Kontrol(frm, "cmbHedefDepo"), ComboBox).SelectedValue = 1
        CType(Kontrol(frm, "cmbKaynakDepo"), ComboBox).SelectedValue = 2
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Satir(frm, "8690001000066", "5")
        Satir(frm, "8690001000080", "1")
        ' Row 1 is the second line of the new slip; its delete button must stay enabled.
        CType(Kontrol(frm, "grdListe"), DataGrid).CurrentRowIndex = 1
        Assert.True(Kontrol(frm, "btnSatirSil").Enabled)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J5RequestIsNotPrintedWithoutTheDepotsPrinter()
        ' Depot 3 has no printer defined, so the send succeeds but printing is refused and no
        ' print file appears.
        Dim frm As frm_TalepFisi = YeniTalep(GirisYap(), 1, 3)
        Satir(frm, "8690001000035", "12")
        Tikla(Kontrol(frm, "btnGonder"))
        Tikla(Kontrol(frm, "btnYazdir"))
        Assert.Equal("Karşı depo yazıcısı tanımlı değil!", Mesajlar.Last())
        Assert.Empty(Ciktilar("print"))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J6ItemsArePutOnAShelfAndTakenOffAgain()
        Dim frmMain As frm_Main1 = GirisYap()
        Dim frm As frm_RafSevk = YeniRafFisi(frmMain)
        ' Putting away 10 moves them from off-shelf onto RAF-A01-001: 240 - 10 = 230 off-shelf, 10
        ' on the shelf.
        RafSatiri(frm, "RAF-A01-001", "10")
        ' optCikis turns the next line into a removal from a shelf.
        CType(Kontrol(frm, "optCikis"), RadioButton).Checked = True
        Okut(Kontrol(frm, "txtBarkod"), "8690001000097")
        Modal("frm_RafListe", Sub(f) Tikla(Kontrol(f, "btnSec")))    ' first shelf holding the item
        Tikla(Kontrol(frm, "btnRaf"))
        Assert.Equal("RAF-A01-001", Kontrol(frm, "txtRaf").Text)
        ' Taking 4 off gives 10 - 4 = 6 on the shelf, and 230 + 4 = 234 back off-shelf.
        Okut(Kontrol(frm, "txtMiktar"), "4")
        Assert.Equal(6.0, RafMiktari("RAF-A01-001"))
        Assert.Equal(234.0, RafMiktari(""))
        Dim strEvrakNo As String = Kontrol(frm, "lblTxtEvrakNo").Text
        Tikla(Kontrol(frm, "btnBitti"))
        frm.Dispose()

        ' Scanning a document number into the put-away screen reopens that document, which holds
        ' two lines: the put-away and the removal.
        Okut(Kontrol(MenudenAc(frmMain, "RafYerlestirme"), "txtEvrakNo"), strEvrakNo)
        Dim frmFis As frm_RafSevk = Application.OpenForms.OfType(Of frm_RafSevk)().Single()
        Assert.Equal(2, GridSatirSayisi(frmFis, "grdListe"))
        frmFis.Dispose()

        Dim frmKontrol As Form = MenudenAc(frmMain, "RafKontrol")
        Okut(Kontrol(frmKontrol, "txtRaf"), "RAF-A01-001")
        ' The check grid is bound to a DataView, so its Table holds the rows.
        Dim dt As DataTable = CType(CType(Kontrol(frmKontrol, "grdMiktar"), DataGrid).DataSource, DataView).Table
        Assert.Equal({"150.04.001", "6"}, {CStr(dt.Rows(0)("STOK KODU")), CStr(dt.Rows(0)("MIKTAR"))})
        frmKontrol.Dispose()
    End Sub

    <Fact>
    Public Sub J6ShelfMovesTheDepotCannotCoverAreRefused()
        Dim frm As frm_RafSevk = YeniRafFisi(GirisYap())
        Okut(Kontrol(frm, "txtBarkod"), "8690001000097")
        ' A shelf of another depot is treated as unknown for depot 1, and the shelf box is
        ' cleared.
        Okut(Kontrol(frm, "txtRaf"), "RAF-U01-001")                  ' a shelf of ÜRETİM DEPO
        Assert.Equal("Raf sistemde tanımlı değil!", Mesajlar.Last())
        Assert.Equal("", Kontrol(frm, "txtRaf").Text)

        ' 300 is more than the 240 off-shelf plus 36 shelved, which makes 276.
        RafSatiri(frm, "RAF-A01-001", "300")                         ' the depot holds 276
        Assert.Equal("Depoda yeterli miktar yok!", Mesajlar.Last())
        CType(Kontrol(frm, "optCikis"), RadioButton).Checked = True
        ' RAF-A01-001 is still empty, so removing even 1 is refused.
        RafSatiri(frm, "RAF-A01-001", "1")                           ' the shelf is empty
        Assert.Contains("depoda yeterli miktar bulunmuyor!", Mesajlar.Last())
        ' None of the refused attempts wrote a line.
        Assert.Equal(0, Sorgu("SELECT * FROM shelf_doc_lines").Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J6DeletedLineGivesTheStockBack()
        Dim frm As frm_RafSevk = YeniRafFisi(GirisYap())
        RafSatiri(frm, "RAF-A01-001", "10")
        ' The line books its move at once, before the document is finished.
        Assert.Equal(10.0, RafMiktari("RAF-A01-001"))
        CType(Kontrol(frm, "grdListe"), DataGrid).CurrentRowIndex = 0
        ' Deleting the line reverses its move, giving 0 on the shelf and 240 off-shelf. The now
        ' empty document header is removed as well.
        Tikla(Kontrol(frm, "btnSatirSil"))
        Assert.Equal("150.04.001 silindi!", Mesajlar.Last())
        Assert.Equal({0.0, 240.0}, {RafMiktari("RAF-A01-001"), RafMiktari("")})
        Assert.Equal(0, Sorgu("SELECT * FROM shelf_docs").Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J7ShelfCountIsSavedAndReopened()
        Dim frmMain As frm_Main1 = GirisYap()
        Tikla(Kontrol(MenudenAc(frmMain, "RafSayim"), "btnYeni"))
        Dim frm As frm_DepoPLRSayim = Application.OpenForms.OfType(Of frm_DepoPLRSayim)().Single()
        CType(Kontrol(frm, "cmbKaynakDepo"), ComboBox).SelectedValue = 1
        Okut(Kontrol(frm, "txtRaf"), "RAF-U01-001")                  ' not a shelf of MERKEZ DEPO
        Assert.Equal("Raf sistemde tanımlı değil!", Mesajlar.Last())
        Okut(Kontrol(frm, "txtRaf"), "RAF-A01-002")
        ' 1000 exceeds the 276 the depot holds, so no line is added.
        Satir(frm, "8690001000097", "1000")                          ' more than the 276 the depot holds
        Assert.Equal("Depoda yeterli miktar yok!", Mesajlar.Last())
        ' The package barcode counts 2 × 12 = 24 pieces; with the 6 singles the count is 30.
        Satir(frm, "8690002000096", "2")                             ' 2 PAKET = 24
        Satir(frm, "8690001000097", "6")
        Assert.Equal(36.0, RafMiktari("RAF-A01-002"))               ' counted lines wait for Bitir
        Dim strEvrakNo As String = Kontrol(frm, "lblTxtEvrakNo").Text
        Tikla(Kontrol(frm, "btnBitir"))
        Assert.Contains(strEvrakNo & " no'lu raf sayımı kaydedildi.", Mesajlar)
        ' Finishing sets the shelf to the counted 30, down from 36, while the off-shelf 240 is
        ' left unchanged.
        Assert.Equal({30.0, 240.0}, {RafMiktari("RAF-A01-002"), RafMiktari("")})
        frm.Dispose()

        Dim strSecilen As String = ""
        Modal("frm_DepoPLRSayimListe", Sub(f)
                                           ' In the count list the document number is in column 2
                                           ' of the first row.
                                           strSecilen = CType(Kontrol(f, "grdListe"), DataGrid).Item(0, 2).ToString()
                                           Tikla(Kontrol(f, "btnSec"))
                                       End Sub)
        Tikla(Kontrol(MenudenAc(frmMain, "RafSayim"), "btnEvrakNo"))
        Assert.Equal(strEvrakNo, strSecilen)
        Dim frmFis As frm_DepoPLRSayim = Application.OpenForms.OfType(Of frm_DepoPLRSayim)().Single()
        Assert.Equal(2, GridSatirSayisi(frmFis, "grdListe"))
        Assert.Equal("RAF-A01-002", Kontrol(frmFis, "txtRaf").Text)
        ' A finished count reopens read-only, with btnBitir disabled.
        Assert.False(Kontrol(frmFis, "btnBitir").Enabled)
        frmFis.Dispose()
    End Sub

    <Fact>
    Public Sub J7ShelfCountAddsABatchScanOnceWithAutomaticQuantity()
        Dim frmMain As frm_Main1 = GirisYap()
        Tikla(Kontrol(MenudenAc(frmMain, "RafSayim"), "btnYeni"))
        Dim frm As frm_DepoPLRSayim = Application.OpenForms.OfType(Of frm_DepoPLRSayim)().Single()
        CType(Kontrol(frm, "cmbKaynakDepo"), ComboBox).SelectedValue = 1
        Okut(Kontrol(frm, "txtRaf"), "RAF-A01-002")
        Tus(Kontrol(frm, "chkMiktar"), Keys.Enter)                   ' automatic quantity: each scan counts 1
        ' One scan carries both barcode and batch. The line stores the item code, the batch part
        ' and quantity 1.
        Okut(Kontrol(frm, "txtBarkod"), "8690001000028GK2601")       ' lot item: barcode + batch
        Assert.Equal(1, GridSatirSayisi(frm, "grdListe"))
        Assert.Equal({"150.01.002", "GK2601", "1"}, Sorgu("SELECT item_code, lot_code, qty FROM shelf_doc_lines").Rows.Cast(Of DataRow).Single().ItemArray.Select(Function(v) CStr(v)))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub J8ShelfCheckListsWhatTheShelfHolds()
        Dim frm As Form = MenudenAc(GirisYap(), "RafKontrol")
        Dim grd As DataGrid = CType(Kontrol(frm, "grdMiktar"), DataGrid)
        Okut(Kontrol(frm, "txtRaf"), "RAF-A01-002")
        Dim dt As DataTable = CType(grd.DataSource, DataView).Table
        ' The seed's 36 on RAF-A01-002 are listed together with the depot name.
        Assert.Equal({"MERKEZ DEPO", "150.04.001", "36"}, {CStr(dt.Rows(0)("DEPO")), CStr(dt.Rows(0)("STOK KODU")), CStr(dt.Rows(0)("MIKTAR"))})
        Okut(Kontrol(frm, "txtRaf"), "0")                            ' "0" clears the screen
        ' The view is emptied rather than replaced, so the grid's source stays a DataView.
        Assert.Equal(0, CType(grd.DataSource, DataView).Count)
        frm.Dispose()
    End Sub

End Class
