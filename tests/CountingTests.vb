' Counting and stock look-ups (jobs J9-J15, N6): counts kept in the terminal's SQL CE databases (\BACKUP\ERTE2017.sdf and
' \BACKUP\<Firm>2024.sdf, here SQLite files through the SqlServerCe stand-in), sent to the stand-in (count_lines,
' count_results, count_print_lists, output/upload), and the barcode and stock look-ups against the seed.
Imports System.Reflection
Imports Mono.Data.Sqlite

''' <summary>
''' The tests share the terminal's count databases and the program's global file settings. Each test
''' goes through Giris first, so it starts from missing databases rather than from an earlier test's
''' rows.
''' </summary>
Public Class CountingTests

    ' Signs in; the count databases start missing, as on a new device (and the firm's file name as IniDosyaOku sets it).
    Private Function Giris() As frm_Main1
        Dim frm As frm_Main1 = GirisYap()
        ' mstrSayimFile and mstrConnString are the program's own globals, set here by hand. With
        ' the firm FENBEDOR this gives the FENBEDOR2024.sdf that the SayimPLR tests read.
        mstrSayimFile = GetBackUpDirectory() & "\" & pstrIniFirma & "2024.sdf"
        ' The space after "Data Source=" does no harm, because DosyaYolu in the SqlServerCe
        ' classes skips whitespace around the equals sign and trims the path.
        mstrConnString = String.Format("Data Source= {0}", mstrSayimFile)
        ' File.Delete does not throw for a file that is not there, so these lines work whether or
        ' not an earlier test made the databases.
        IO.File.Delete(mstrSayimFile)
        IO.File.Delete(GetBackUpDirectory() & "\ERTE2017.sdf")
        Return frm
    End Function

    ' Rows of a query on a count database of the terminal.
    Private Function Yerel(ByVal strDosya As String, ByVal strSql As String) As DataTable
        ' Backslashes become slashes just as DosyaYolu turns them, so this opens the same file the
        ' screens write. For example, a backup folder of \BACKUP gives /BACKUP/ERTE2017.sdf.
        Using cn As New SqliteConnection("Data Source=" & GetBackUpDirectory().Replace("\", "/") & "/" & strDosya)
            cn.Open()
            Dim dt As New DataTable
            ' Each call opens and closes its own connection, so a query sees what the screen has
            ' written up to that moment and leaves no connection open.
            Using da As New SqliteDataAdapter(strSql, cn)
                da.Fill(dt)
            End Using
            Return dt
        End Using
    End Function

    ''' <summary>
    ''' The barcode is scanned before the quantity, the order in which a count line is entered.
    ''' After Satir the line is already in the local SAYIM table, as the checks below rely on.
    ''' </summary>
    Private Sub Satir(ByVal frm As Form, ByVal strBarkod As String, ByVal strMiktar As String)
        Okut(Kontrol(frm, "txtBarkod"), strBarkod)
        Okut(Kontrol(frm, "txtMiktar"), strMiktar)
    End Sub

    ' The rows a look-up screen's grid shows.
    Private Function Tablo(ByVal frm As Form) As DataView
        ' CType gives Nothing for a grid with no data source, which the look-up test handles with
        ' ?. when a refused barcode leaves the grid unbound.
        Return CType(CType(Kontrol(frm, "grdMiktar"), DataGrid).DataSource, DataView)
    End Function

    ' Answers this file dialog, when it opens next, with this path, as the user picks or types a file name
    ' (the name comes back as typed: Mono's dialog would add the filter's extension, which the program adds itself).
    Private Sub DosyaSec(ByVal dlg As FileDialog, ByVal strYol As String)
        dlg.AddExtension = False
        Modal("DialogForm", Sub(f)
                                ' The file name box and the open/save button are private fields of
                                ' Mono's FileDialog, reached by reflection. Typing the path and
                                ' clicking the button accepts it as a user would, so these field
                                ' names must match the Mono in use.
                                CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg), ComboBox).Text = strYol
                                CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg), Button).PerformClick()
                            End Sub)
    End Sub

    ' SayimPLR from the menu: frm_DepoSayimPLRUpdate (when the local master is short) downloads, then opens frm_DepoSayimPLR.
    Private Function SayimPLRAc() As frm_DepoSayimPLR
        MenudenAc(Giris(), "SayimPLR")
        Dim dSon As Date = Now.AddSeconds(30)
        ' The wait covers a download that may run first. The loop ends after 30 seconds either
        ' way, and First then throws if the count screen never opened.
        Do Until Application.OpenForms.OfType(Of frm_DepoSayimPLR).Any() OrElse Now > dSon
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return Application.OpenForms.OfType(Of frm_DepoSayimPLR).First()
    End Function

    <Fact>
    Public Sub SayimKeepsACountOnTheTerminalThenSendsAndPrintsIt()
        Dim frm As Form = MenudenAc(Giris(), "Sayim")
        ' Depot 1 is chosen and the second tab, the one with the scan fields, is brought up before
        ' any scan.
        CType(Kontrol(frm, "cmbDepo"), ComboBox).SelectedValue = 1
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Satir(frm, "8690001000011", "5")
        Satir(frm, "8690002000010", "2")        ' PAKET of the same item
        Satir(frm, "8690001000035", "3")
        Satir(frm, "8690001000011", "1")        ' scanned again: added to its line
        Satir(frm, "8690009999999", "2")        ' unknown: counted under its barcode
        ' The lines are in ERTE2017.sdf before any save, in the order each barcode was first
        ' scanned.
        Dim dtYerel As DataTable = Yerel("ERTE2017.sdf", "SELECT sym_barkod, sym_miktar, sym_flag FROM SAYIM ORDER BY sym_RECno")
        ' Five scans give four lines, because the repeat of 8690001000011 was merged into its
        ' first line.
        Assert.Equal({"8690001000011", "8690002000010", "8690001000035", "8690009999999"}, dtYerel.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        ' 5 + 1 = 6 on the merged line.
        Assert.Equal(6.0, CDbl(dtYerel.Rows(0)(1)))

        Tikla(Kontrol(frm, "btnSakla"))
        Assert.Equal({"1 no'lu sayım kaydedildi.", "1 no'lu sayım tamamlanmıştır."}, Mesajlar.Skip(Mesajlar.Count - 2))   ' the finished count stays shown
        ' count_results holds item codes, not barcodes, so the PAKET line appears as a second
        ' 150.01.001 and the unknown barcode has no result row.
        Dim dt As DataTable = Sorgu("SELECT item_code, qty, depot_no FROM count_results WHERE doc_no = 1 ORDER BY line_no")
        Assert.Equal({"150.01.001", "150.01.001", "150.02.001"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        ' 2 PAKET become 12, so in the seed one PAKET of 150.01.001 is 6 units. The plain scans
        ' keep their 6 and 3.
        Assert.Equal({6.0, 12.0, 3.0}, dt.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(1))))
        ' All four scanned lines, the unknown one included, are sent as count lines from source
        ' EKL.
        Assert.Equal(4, Sorgu("SELECT * FROM count_lines WHERE doc_no = 1 AND source = 'EKL'").Rows.Count)
        ' A minimum of 1 means every local line carries the sent flag.
        Assert.Equal(1, CInt(Yerel("ERTE2017.sdf", "SELECT MIN(sym_flag) FROM SAYIM").Rows(0)(0)))     ' lines flagged as sent

        Tus(Kontrol(frm, "grdSayim"), Keys.Enter)             ' the finished count, chosen again: read-only
        Assert.Equal("1 no'lu sayım tamamlanmıştır.", Mesajlar.Last())
        Tikla(Kontrol(frm, "btnYazdir"))
        Assert.Contains("RAPOR: rpt_Sayim.rpt", Ciktilar("print").Last())
        Assert.Contains("150.02.001", Ciktilar("print").Last())
        ' The unknown barcode's line has no name or unit of its own, not those of the item read before it.
        Dim strSatir As String = Ciktilar("print").Last().Split({vbCrLf, vbLf}, StringSplitOptions.None).Single(Function(l) l.Contains("8690009999999"))
        ' The columns are tab-separated, and skipping the first two leaves barcode, name, unit and
        ' quantity.
        Assert.Equal({"8690009999999", "", "", "2"}, strSatir.Split(vbTab(0)).Skip(2).Take(4))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub SayimPLRCreatesTheLocalDatabaseAndDownloadsTheStockAndLotMaster()
        Dim frm As frm_DepoSayimPLR = SayimPLRAc()
        ' The update screen is gone once the count screen is open.
        Assert.False(Application.OpenForms.OfType(Of frm_DepoSayimPLRUpdate).Any())
        ' The database was made as an SQLite file, so its tables are listed in sqlite_master.
        Dim dtTablo As DataTable = Yerel("FENBEDOR2024.sdf", "SELECT name FROM sqlite_master WHERE type = 'table' AND name IN ('SAYIM', 'STOK', 'PARTI') ORDER BY name")
        Assert.Equal({"PARTI", "SAYIM", "STOK"}, dtTablo.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        Dim dtStok As DataTable = Yerel("FENBEDOR2024.sdf", "SELECT sto_barkod, sto_stok FROM STOK ORDER BY sto_barkod")
        ' The local STOK table holds exactly one row per barcode of the items whose
        ' detail_tracking is 2.
        Assert.Equal(CInt(Sorgu("SELECT COUNT(*) FROM barcodes b JOIN stock_items i USING (item_code) WHERE i.detail_tracking = 2").Rows(0)(0)), dtStok.Rows.Count)
        ' Ordered by barcode, the first row pairs 8690001000011 with item 150.01.001.
        Assert.Equal({"8690001000011", "150.01.001"}, dtStok.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Dim dtParti As DataTable = Yerel("FENBEDOR2024.sdf", "SELECT pl_partikodu FROM PARTI WHERE pl_stokkodu = '150.01.001' ORDER BY pl_sira")
        ' Only the first four lots by pl_sira are compared.
        Assert.Equal({"NK2601", "NK2602", "NK2603", "NK2604"}, dtParti.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).Take(4))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub SayimPLRCountsLotsOnAShelfThenSendsAndPrintsIt()
        Dim frm As frm_DepoSayimPLR = SayimPLRAc()
        CType(Kontrol(frm, "cmbDepo"), ComboBox).SelectedValue = 6     ' RAFLI DEPO *: counted by shelf
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Kontrol(frm, "txtRaf").Text = "R-01-01"
        Satir(frm, "8690001000011NK2601", "4")   ' lot item: barcode + batch
        Satir(frm, "8690001000035", "6")
        Satir(frm, "8690002000065", "2")         ' KOLI of DUŞ JELİ
        Dim dtYerel As DataTable = Yerel("FENBEDOR2024.sdf", "SELECT sym_raf_kodu, sym_barkod, sym_parti_kodu, sym_miktar FROM SAYIM ORDER BY sym_RECno")
        ' The combined scan was split into barcode and lot columns, beside the shelf typed before
        ' it.
        Assert.Equal({"R-01-01", "8690001000011", "NK2601", "4"}, dtYerel.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal(3, dtYerel.Rows.Count)

        Tikla(Kontrol(frm, "btnSakla"))
        Assert.Equal({"1 no'lu sayım kaydedildi.", "1 no'lu sayım tamamlanmıştır."}, Mesajlar.Skip(Mesajlar.Count - 2))   ' the finished count stays shown
        ' The join to count_lines on barcode 8690001000011 and source PLR picks the document this
        ' count was sent as.
        Dim dt As DataTable = Sorgu("SELECT r.item_code, r.lot_code, r.shelf_code, r.qty FROM count_results r JOIN count_lines l ON l.doc_no = r.doc_no AND l.source = 'PLR' AND l.barcode = '8690001000011' ORDER BY r.line_no")
        Assert.Equal({"150.01.001", "NK2601", "R-01-01", "4"}, dt.Rows(0).ItemArray.Select(Function(v) CStr(v)))
        ' The KOLI line comes out as 40 from 2 scanned, so in the seed one KOLI of that item is 20
        ' units. The other two lines keep their 4 and 6.
        Assert.Equal({4.0, 6.0, 40.0}, dt.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("qty"))))

        Tus(Kontrol(frm, "grdSayim"), Keys.Enter)                    ' the finished count, chosen again to print it
        Tikla(Kontrol(frm, "btnYazdir"))
        ' The print list is kept per terminal IP and shelf, and the report gets the same IP as its
        ' parameter.
        Assert.Equal(3, Sorgu("SELECT * FROM count_print_lists WHERE ip = @IP AND shelf_code = 'R-01-01'", "@IP", pstrIP).Rows.Count)
        Assert.Contains("PARAMETRE @IP = " & pstrIP, Ciktilar("print").Last())
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub SayimTextDosyayaWritesTheCountToATextFileAndUploadsIt()
        ' The cast reaches savefd and openfd, the screen's file dialogs, which DosyaSec answers.
        Dim frm As frm_Sayim = CType(MenudenAc(Giris(), "SayimTextDosyaya"), frm_Sayim)
        Satir(frm, "8690001000011", "5")
        Satir(frm, "8690009999999", "2")         ' barcodes are not looked up here
        Satir(frm, "8690001000011", "1")
        ' Removing the file first means the lines read below can only come from this save.
        IO.File.Delete("/BACKUP/sayim-test.txt")
        ' The path is given without an extension, and the check below reads it with the .txt the
        ' program adds.
        DosyaSec(frm.savefd, "/BACKUP/sayim-test")
        Tikla(Kontrol(frm, "btnSakla"))
        ' Each barcode gets one line as barcode;quantity, with the two scans of 8690001000011
        ' summed to 6.
        Assert.Equal({"8690001000011;6", "8690009999999;2"}, IO.File.ReadAllLines("/BACKUP/sayim-test.txt"))

        Tikla(Kontrol(frm, "btnYeni"))
        ' Each dialog answer covers only the dialog's next opening, so the open dialog is answered
        ' again before each button that shows it.
        DosyaSec(frm.openfd, "/BACKUP/sayim-test.txt")
        Tikla(Kontrol(frm, "btnAc"))
        ' Two lines are read back from the file, 6 + 2 = 8 in all.
        Assert.Equal("Satır:2 - Miktar:8 ", Kontrol(frm, "lblToplamMiktar").Text)
        DosyaSec(frm.openfd, "/BACKUP/sayim-test.txt")
        Tikla(Kontrol(frm, "btnGonder"))
        Assert.Equal("/BACKUP/sayim-test.txt başarıyla yüklendi.", Mesajlar.Last())
        ' The uploaded copy under output/upload must have the same text as the saved file.
        Assert.Equal(IO.File.ReadAllText("/BACKUP/sayim-test.txt"), IO.File.ReadAllText(IO.Path.Combine(VeriKlasoru, "output", "upload", "sayim-test.txt")))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub BarkodKontrolShowsTheItemAndUnitOfABarcode()
        Dim frm As Form = MenudenAc(Giris(), "BarkodKontrol")
        Okut(Kontrol(frm, "txtBarkod"), "8690002000010")
        ' The PAKET barcode resolves to its item 150.01.001 and shows PAKET as the unit.
        Assert.Equal({"8690002000010", "150.01.001", "NEMLENDİRİCİ KREM 50 ML", "PAKET"},
                     {"lblBarkod", "lblStokKodu", "lblStokAdi", "lblBirim"}.Select(Function(s) Kontrol(frm, s).Text))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub MiktarKontrolListsTheItemsStockInTheUsersDepots()
        Dim frm As Form = MenudenAc(Giris(), "MiktarKontrol")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000028")
        Assert.Equal("GÜNEŞ KREMİ SPF50 75 ML", Kontrol(frm, "lblStokAdi").Text)
        Assert.Equal(1, Tablo(frm).Count)
        ' The one row gives depot number, depot name, lot, shelf and quantity.
        Assert.Equal({"1", "MERKEZ DEPO", "GK2601", "A-01-02", "360"}, Tablo(frm)(0).Row.ItemArray.Select(Function(v) CStr(v)))
        Okut(Kontrol(frm, "txtBarkod"), "8690001000035")                    ' ŞAMPUAN: waybill ISP-106 took 2 off its shelf
        Assert.Equal({"1 B-01-01 600", "3 S-01-02 118"}, Tablo(frm).Cast(Of DataRowView).Select(Function(r) r("DEPONO") & " " & r("RAF") & " " & r("MIKTAR")))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub StokDepoDurumlariShowsTheGroupPerDepotAndPrintsIt()
        Dim frmMain As frm_Main1 = Giris()
        ' The user's seen depots are set before the screen opens: the five depots give the five
        ' depot columns after Kodu and Adı.
        Sorgu("UPDATE user_params SET seen_depots = '1,2,3,4,19' WHERE user_no = 1")
        Dim frm As Form = MenudenAc(frmMain, "StokDepoDurumlari")
        Dim grd As DataGrid = CType(Kontrol(frm, "grdMiktar"), DataGrid)
        Assert.Equal({"Kodu", "Adı", "MERKEZ DEPO", "ÜRETİM DEPO", "SEVKİYAT DEPO", "KARANTİNA DEPO", "PAKET DEPO"},
                     grd.TableStyles("MIKTAR").GridColumnStyles.Cast(Of DataGridColumnStyle).Select(Function(c) c.HeaderText))
        Okut(Kontrol(frm, "txtBarkod"), "8690001000028")
        Assert.Equal({"150.01.002", "KREMLER"}, {Kontrol(frm, "lblStokKodu").Text, Kontrol(frm, "lblStokAdi").Text})
        ' The row is picked from the underlying table by item code, not by its place in the view.
        Dim dr As DataRow = Tablo(frm).Table.Select("KODU = '150.01.002'")(0)
        Assert.Equal({360.0, 0.0, 0.0, 0.0}, {"MERKEZ DEPO", "ÜRETİM DEPO", "SEVKİYAT DEPO", "KARANTİNA DEPO"}.Select(Function(s) CDbl(dr(s))))
        ' 150.01.001, the other item of the group, is listed too, with its 144 in PAKET DEPO.
        Assert.Equal(1, Tablo(frm).Table.Select("KODU = '150.01.001'").Length)
        Assert.Equal(144.0, CDbl(Tablo(frm).Table.Select("KODU = '150.01.001'")(0)("PAKET DEPO")))

        Tikla(Kontrol(frm, "btnYazdir"))
        Assert.Contains("RAPOR: rpt_StokDepoDurum.rpt", Ciktilar("print").Last())
        ' The report is filtered by the subgroup of the scanned item, KRM for KREMLER.
        Assert.Contains("PARAMETRE @ALTGRUPKODU = KRM", Ciktilar("print").Last())
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub BarkodDenemeTalliesTheScansWithoutSaving()
        Dim frm As Form = MenudenAc(Giris(), "BarkodDeneme")
        For Each strBarkod As String In {"8690001000011", "8690001000035", "8690001000011"}
            Okut(Kontrol(frm, "txtBarkod"), strBarkod)
        Next
        ' The third scan raises 8690001000011 to 2 rather than adding a row.
        Assert.Equal({"8690001000011=2", "8690001000035=1"}, Tablo(frm).Cast(Of DataRowView).Select(Function(r) r("BARKOD") & "=" & r("MIKTAR")))
        Tikla(Kontrol(frm, "btnSil"))
        ' btnSil empties the tally grid.
        Assert.Equal(0, Tablo(frm).Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub LookUpScreensRefuseAnUnknownBarcode()
        Dim frmMain As frm_Main1 = Giris()
        For Each strMenu As String In {"BarkodKontrol", "MiktarKontrol", "StokDepoDurumlari", "BarkodDeneme"}
            Dim frm As Form = MenudenAc(frmMain, strMenu)
            ' Counting the messages before the scan lets the check see only what this scan
            ' produced, which must be exactly one message.
            Dim intMesaj As Integer = Mesajlar.Count
            Okut(Kontrol(frm, "txtBarkod"), "8690009999999")
            Assert.Equal({"Stok bulunamadı!"}, Mesajlar.Skip(intMesaj))
            Assert.Equal("", Kontrol(frm, "lblStokKodu").Text)
            ' BarkodKontrol has no quantity grid. For the other screens, an unbound grid counts as
            ' empty through ?. and If.
            If strMenu <> "BarkodKontrol" Then Assert.Equal(0, If(Tablo(frm)?.Count, 0))
            frm.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub SayimLinesAreReducedOnlyBelowTheirQuantityAndDeleted()
        Dim frm As Form = MenudenAc(Giris(), "Sayim")
        CType(Kontrol(frm, "cmbDepo"), ComboBox).SelectedValue = 1
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Satir(frm, "8690001000011", "5")
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011")
        Kontrol(frm, "txtMiktar").Text = "5"
        ' A quantity equal to the line's 5 is refused, because only a smaller quantity can be
        ' taken off.
        Tus(Kontrol(frm, "txtMiktar"), Keys.F1)                     ' Çıkar the whole quantity: refused
        Assert.Equal("Çıkartılacak miktar mevcut miktardan küçük olmalıdır.", Mesajlar.Last())
        Kontrol(frm, "txtMiktar").Text = "2"
        Tus(Kontrol(frm, "txtMiktar"), Keys.F1)
        ' 5 - 2 = 3 is left on the line.
        Assert.Equal(3.0, CDbl(Yerel("ERTE2017.sdf", "SELECT sym_miktar FROM SAYIM").Rows(0)(0)))
        Okut(Kontrol(frm, "txtBarkod"), "8690001000011")
        Tus(Kontrol(frm, "txtMiktar"), Keys.F2)                     ' Sil
        Assert.Equal("8690001000011 silinsin mi?", Mesajlar.Last())
        ' After the confirmation the line is removed from SAYIM.
        Assert.Equal(0, Yerel("ERTE2017.sdf", "SELECT * FROM SAYIM").Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub SayimKeepsScansWithoutTheNetworkAndStaysOpenWhenItCannotBeSent()
        Dim frm As Form = MenudenAc(Giris(), "Sayim")
        CType(Kontrol(frm, "cmbDepo"), ComboBox).SelectedValue = 1
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        FenbedorWebService.Url = "http://127.0.0.1:9/FENBEDOR_WS/Service.asmx"      ' out of the network's reach
        Satir(frm, "8690001000011", "5")
        Satir(frm, "8690001000035", "3")
        ' Scanning needs no service: the lines go into the local table without any message.
        Assert.Empty(Mesajlar)
        Tikla(Kontrol(frm, "btnSakla"))
        ' Saving needs the service, so the look-up of the first line fails with this message.
        Assert.Contains("8690001000011barkodlu stok okunamadı!", Mesajlar)
        ' Both lines are still there, and none is flagged as sent (MAX flag 0).
        Assert.Equal({"0", "2"}, Yerel("ERTE2017.sdf", "SELECT MAX(sym_flag), COUNT(*) FROM SAYIM").Rows(0).ItemArray.Select(Function(v) CStr(v)))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub SayimPLRSkipsTheDownloadWhenTheLocalMasterIsComplete()
        Dim frmMain As frm_Main1 = Giris()
        ' The local database is made up front so that STOK and PARTI exist for the inserts below.
        Cmd_MobilVeritabaniOlustur()
        Using cn As New SqliteConnection("Data Source=/BACKUP/FENBEDOR2024.sdf")
            cn.Open()
            ' Two recursive queries fill STOK with 76772 generated rows and PARTI with 48220,
            ' enough for the screen to take the local master as complete. None of the generated
            ' values match the seed's codes.
            Using cmd As New SqliteCommand("WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 76772) " &
                                           "INSERT INTO STOK SELECT 'B' || i, 'S' || i FROM n; " &
                                           "WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 48220) " &
                                           "INSERT INTO PARTI SELECT 'S' || i, 'P' || i, 1 FROM n", cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim frm As Form = MenudenAc(frmMain, "SayimPLR")
        Assert.IsType(Of frm_DepoSayimPLR)(frm)
        ' The seed's barcode is missing from STOK, which shows that no download ran over the
        ' generated rows.
        Assert.Equal(0, Yerel("FENBEDOR2024.sdf", "SELECT * FROM STOK WHERE sto_barkod = '8690001000011'").Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub SayimPLRTakesTheBatchOfALotItemFromTheLocalLotList()
        Dim frm As frm_DepoSayimPLR = SayimPLRAc()
        CType(Kontrol(frm, "cmbDepo"), ComboBox).SelectedValue = 1
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Okut(Kontrol(frm, "txtBarkod"), "8690001000028")            ' lot item scanned without its batch
        Assert.True(Kontrol(frm, "pnlPartiLot").Enabled)             ' the quantity waits for the batch
        Assert.False(Kontrol(frm, "pnlMiktar").Enabled)
        Dim strListe As String = ""
        ' The lot list's answer is registered before btnParti opens it. The answer records the
        ' lots shown and presses btnSec.
        Modal("frm_PartiListe", Sub(f)
                                    strListe = String.Join(",", CType(CType(Kontrol(f, "grdListe"), DataGrid).DataSource, DataView).Cast(Of DataRowView).Select(Function(r) CStr(r(0))))
                                    Tikla(Kontrol(f, "btnSec"))
                                End Sub)
        Tikla(Kontrol(frm, "btnParti"))
        ' Only GK2601 was offered for this item.
        Assert.Equal("GK2601", strListe)
        Okut(Kontrol(frm, "txtMiktar"), "3")
        ' The line takes the picked lot together with the quantity scanned after it.
        Assert.Equal({"GK2601", "3"}, Yerel("FENBEDOR2024.sdf", "SELECT sym_parti_kodu, sym_miktar FROM SAYIM").Rows(0).ItemArray.Select(Function(v) CStr(v)))
        frm.Dispose()
    End Sub

End Class
