' Stand-in of the FENBEDOR_WS server: the production operations (OnayliUretim, OnayliUretim_3, Uretim_4,
' UretimBilgileriKaydet). A save keeps one slip per work order in production_slips (its materials in production_materials),
' posts it to the stock ledger (stock_movements doc_type 5, series/no of the slip: line 0 the product into the ship depot,
' lines 1.. the materials out of their exit depots) and answers the work-order code; an empty code opens a new work order
' with the next 10-digit code. Errors answer "*message", or "*message|row" for a material line (its index in dsListe).
Imports System.Globalization
Imports System.Web.Services
Imports Mono.Data.Sqlite

Namespace StandIn

    Partial Public Class Service

        ' Approved production slip (frm_UretimOnayli): stored as sent for approval; answers the work-order code.
        <WebMethod()>
        Public Function OnayliUretim(ByVal dsListe As DataSet, ByVal dsPlanlama As DataSet, ByVal dsIsEmri As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strYeniUrunBarkod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal strYeniUrunParti As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date) As String
            Dim strSonuc As String = UretimKaydet(dsListe, Nothing, 1, 0, strIsEmriKodu, strYeniUrunBarkod, strYeniUrunKodu, strYeniUrunParti, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, "", intUserNo)
            Return If(strSonuc.StartsWith("*"), strSonuc, strSonuc.Split("|"c)(0))
        End Function

        ' Approved recipe production (frm_ReceteliUretimOnayli_MINEVAN), with its time/machine/staff rows (dsUrt);
        ' answers "<work order>|<slip no>".
        <WebMethod()>
        Public Function OnayliUretim_3(ByVal dsListe As DataSet, ByVal dsPlanlama As DataSet, ByVal dsIsEmri As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal intReceteCinsi As Integer, ByVal strIsEmriKodu As String, ByVal strYeniUrunBarkod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal strYeniUrunParti As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal dsUrt As DataSet) As String
            Return UretimKaydet(dsListe, dsUrt, 1, intReceteCinsi, strIsEmriKodu, strYeniUrunBarkod, strYeniUrunKodu, strYeniUrunParti, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, "", intUserNo)
        End Function

        ' Recipe production (frm_ReceteliUretim); answers "<work order>|<slip no>".
        <WebMethod()>
        Public Function Uretim_4(ByVal dsListe As DataSet, ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet, ByVal dsPlanlama As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal intReceteCinsi As Integer, ByVal strIsEmriKodu As String, ByVal strUrunMuhGrpKod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal strYeniUrunParti As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal strUrunMuhKod As String, ByVal strUrunBarkod As String, ByVal strAciklama As String) As String
            Return UretimKaydet(dsListe, Nothing, 0, intReceteCinsi, strIsEmriKodu, strUrunBarkod, strYeniUrunKodu, strYeniUrunParti, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strAciklama, intUserNo)
        End Function

        ' Replaces the time/machine/staff records of work order strIsEmriKod with the rows of dsUrt; "OK" or "*message".
        <WebMethod()>
        Public Function UretimBilgileriKaydet(ByVal dsUrt As DataSet, ByVal strIsEmriKod As String, ByVal intUserNo As Integer) As String
            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                If SqlOku(cn, "SELECT code FROM work_orders WHERE code = @KOD", "@KOD", strIsEmriKod).Rows.Count = 0 Then Return "*" & strIsEmriKod & " no'lu iş emri bulunamadı!"
                UretimBilgiYaz(cn, strIsEmriKod, UretimSatirlari(dsUrt), intUserNo)
                tr.Commit()
                Return "OK"
            End Using
        End Function

        Private Function UretimKaydet(ByVal dsListe As DataSet, ByVal dsUrt As DataSet, ByVal intOnayli As Integer, ByVal intCins As Integer, ByVal strIsEmri As String, ByVal strBarkod As String, ByVal strUrun As String, ByVal strParti As String, ByVal dblMiktar As Double, ByVal intDepo As Integer, ByVal dTarih As Date, ByVal strAciklama As String, ByVal intUserNo As Integer) As String
            Dim satirlar As List(Of DataRow) = UretimSatirlari(dsListe)
            If satirlar.Count = 0 Then Return "*Tüketilen malzeme listesi boş!"
            If dblMiktar <= 0 Then Return "*Ürün miktarı sıfır olamaz!"
            Dim strTarih As String = dTarih.Date.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            strParti = If(strParti, "").Trim()
            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                Dim urun As DataTable = SqlOku(cn, "SELECT detail_tracking FROM stock_items WHERE item_code = @URUN", "@URUN", strUrun)
                If urun.Rows.Count = 0 Then Return "*" & strUrun & " kodlu ürün bulunamadı!"
                If SqlOku(cn, "SELECT depot_no FROM depots WHERE depot_no = @DEPO", "@DEPO", intDepo).Rows.Count = 0 Then Return "*Sevk deposu bulunamadı!"

                Dim strKod As String = If(strIsEmri, "").Trim()
                If strKod = "" Then
                    strKod = CStr(SqlDeger(cn, "SELECT printf('%010d', IFNULL(MAX(CAST(code AS INTEGER)), 2600000000) + 1) FROM work_orders WHERE length(code) = 10 AND code NOT GLOB '*[^0-9]*'"))
                    SqlCalistir(cn, "INSERT INTO work_orders (code, item_code, qty, order_date, depot_no, exit_depot_no, lot_code, kind, acc_group_code, note) " &
                                    "SELECT @KOD, item_code, @MIKTAR, @TARIH, @DEPO, @CIKIS, @PARTI, @CINS, acc_group_code, @ACIKLAMA FROM stock_items WHERE item_code = @URUN",
                                "@KOD", strKod, "@MIKTAR", dblMiktar, "@TARIH", strTarih, "@DEPO", intDepo, "@CIKIS", UretimDeger(satirlar(0), "CIKIS DEPO", 0),
                                "@PARTI", strParti, "@CINS", intCins, "@ACIKLAMA", If(strAciklama, ""), "@URUN", strUrun)
                ElseIf SqlOku(cn, "SELECT code FROM work_orders WHERE code = @KOD", "@KOD", strKod).Rows.Count = 0 Then
                    Return "*" & strKod & " no'lu iş emri bulunamadı!"
                End If

                ' The product lot: found by its code, or a new lot number for a new code.
                Dim intLot As Integer = 0
                If CInt(urun.Rows(0)("detail_tracking")) = 2 AndAlso strParti <> "" Then
                    Dim lot As Object = SqlDeger(cn, "SELECT lot_no FROM lots WHERE item_code = @URUN AND lot_code = @PARTI", "@URUN", strUrun, "@PARTI", strParti)
                    If lot Is Nothing Then
                        intLot = CInt(SqlDeger(cn, "SELECT IFNULL(MAX(lot_no), 0) + 1 FROM lots WHERE item_code = @URUN", "@URUN", strUrun))
                        SqlCalistir(cn, "INSERT INTO lots (item_code, lot_code, lot_no) VALUES (@URUN, @PARTI, @LOT)", "@URUN", strUrun, "@PARTI", strParti, "@LOT", intLot)
                    Else
                        intLot = CInt(lot)
                    End If
                End If

                Dim fis As DataTable = SqlOku(cn, "SELECT id, series, slip_no, approval, status FROM production_slips WHERE work_order_code = @KOD", "@KOD", strKod)
                Dim lngFis As Long, strSeri As String, intNo As Integer
                Dim degerler As New List(Of Object)(New Object() {"@TARIH", strTarih, "@DEPO", intDepo, "@URUN", strUrun, "@BARKOD", If(strBarkod, ""),
                    "@PARTI", strParti, "@LOT", intLot, "@MIKTAR", dblMiktar, "@CINS", intCins, "@ACIKLAMA", If(strAciklama, ""), "@USERNO", intUserNo})
                If fis.Rows.Count > 0 Then
                    If CInt(fis.Rows(0)("approval")) <> intOnayli Then Return "*" & strKod & " no'lu iş emrinin üretimi başka bir ekrandan girilmiş!"
                    If intOnayli = 1 AndAlso CInt(fis.Rows(0)("status")) = 1 Then Return "*Onaylanmış üretim değiştirilemez!"
                    lngFis = CLng(fis.Rows(0)("id")) : strSeri = CStr(fis.Rows(0)("series")) : intNo = CInt(fis.Rows(0)("slip_no"))
                    SqlCalistir(cn, "DELETE FROM stock_movements WHERE doc_type = 5 AND doc_series = @SERI AND doc_no = @NO", "@SERI", strSeri, "@NO", intNo)
                    SqlCalistir(cn, "DELETE FROM production_materials WHERE slip_id = @ID", "@ID", lngFis)
                    degerler.AddRange(New Object() {"@ID", lngFis})
                    SqlCalistir(cn, "UPDATE production_slips SET slip_date = @TARIH, depot_no = @DEPO, item_code = @URUN, barcode = @BARKOD, lot_code = @PARTI, lot_no = @LOT, " &
                                    "qty = @MIKTAR, recipe_kind = @CINS, status = 0, note = @ACIKLAMA, user_no = @USERNO WHERE id = @ID", degerler.ToArray())
                Else
                    strSeri = dTarih.ToString("ddMM", CultureInfo.InvariantCulture)
                    intNo = CInt(SqlDeger(cn, "SELECT IFNULL(MAX(slip_no), 0) + 1 FROM production_slips WHERE series = @SERI", "@SERI", strSeri))
                    degerler.AddRange(New Object() {"@KOD", strKod, "@SERI", strSeri, "@NO", intNo, "@ONAYLI", intOnayli})
                    SqlCalistir(cn, "INSERT INTO production_slips (work_order_code, series, slip_no, slip_date, depot_no, item_code, barcode, lot_code, lot_no, qty, recipe_kind, approval, status, note, user_no) " &
                                    "VALUES (@KOD, @SERI, @NO, @TARIH, @DEPO, @URUN, @BARKOD, @PARTI, @LOT, @MIKTAR, @CINS, @ONAYLI, 0, @ACIKLAMA, @USERNO)", degerler.ToArray())
                    lngFis = CLng(SqlDeger(cn, "SELECT last_insert_rowid()"))
                End If

                Const Defter As String = "INSERT INTO stock_movements (move_date, item_code, depot_no, lot_code, lot_no, qty_in, qty_out, unit_price, doc_type, doc_series, doc_no, line_no, user_no, note) " &
                                         "SELECT @TARIH, item_code, @DEPO, @PARTI, @LOT, @GIRIS, @CIKIS, unit_cost, 5, @SERI, @NO, @SATIR, @USERNO, @KOD FROM stock_items WHERE item_code = @STOK"
                SqlCalistir(cn, Defter, "@TARIH", strTarih, "@DEPO", intDepo, "@PARTI", If(intLot = 0, "", strParti), "@LOT", intLot, "@GIRIS", dblMiktar, "@CIKIS", 0,
                            "@SERI", strSeri, "@NO", intNo, "@SATIR", 0, "@USERNO", intUserNo, "@KOD", strKod, "@STOK", strUrun)
                For i As Integer = 0 To satirlar.Count - 1
                    Dim row As DataRow = satirlar(i)
                    Dim strStok As String = CStr(UretimDeger(row, "STOK KODU", ""))
                    Dim dblStok As Double = CDbl(UretimDeger(row, "MIKTAR", 0))
                    Dim intCikis As Integer = CInt(UretimDeger(row, "CIKIS DEPO", 0))
                    Dim strLot As String = CStr(UretimDeger(row, "PARTI KODU", ""))
                    Dim intLotNo As Integer = CInt(UretimDeger(row, "LOT NO", 0))
                    If dblStok <= 0 Then Return "*" & strStok & " için miktar sıfır olamaz!|" & i
                    If SqlOku(cn, "SELECT depot_no FROM depots WHERE depot_no = @DEPO", "@DEPO", intCikis).Rows.Count = 0 Then Return "*" & strStok & " için çıkış deposu seçiniz!|" & i
                    If SqlCalistir(cn, Defter, "@TARIH", strTarih, "@DEPO", intCikis, "@PARTI", strLot, "@LOT", intLotNo, "@GIRIS", 0, "@CIKIS", dblStok,
                                   "@SERI", strSeri, "@NO", intNo, "@SATIR", i + 1, "@USERNO", intUserNo, "@KOD", strKod, "@STOK", strStok) = 0 Then Return "*" & strStok & " kodlu stok bulunamadı!|" & i
                    SqlCalistir(cn, "INSERT INTO production_materials (slip_id, line_no, barcode, item_code, lot_code, lot_no, qty, exit_depot_no) VALUES (@ID, @SATIR, @BARKOD, @STOK, @PARTI, @LOT, @MIKTAR, @DEPO)",
                                "@ID", lngFis, "@SATIR", i + 1, "@BARKOD", CStr(UretimDeger(row, "BARKOD", "")), "@STOK", strStok, "@PARTI", strLot, "@LOT", intLotNo, "@MIKTAR", dblStok, "@DEPO", intCikis)
                Next
                ' With every line posted, no material may be short in its depot (and lot) any more.
                For i As Integer = 0 To satirlar.Count - 1
                    Dim row As DataRow = satirlar(i)
                    Dim bakiye As Object = SqlDeger(cn, "SELECT SUM(qty_in - qty_out) FROM stock_movements WHERE item_code = @STOK AND depot_no = @DEPO AND (@PARTI = '' OR (lot_code = @PARTI AND lot_no = @LOT))",
                                                    "@STOK", UretimDeger(row, "STOK KODU", ""), "@DEPO", UretimDeger(row, "CIKIS DEPO", 0), "@PARTI", UretimDeger(row, "PARTI KODU", ""), "@LOT", UretimDeger(row, "LOT NO", 0))
                    If CDbl(If(bakiye, 0.0)) < -0.000001 Then Return "*" & CStr(UretimDeger(row, "STOK ADI", "")) & " için depoda yeterli miktar bulunmuyor!|" & i
                Next

                Dim urt As List(Of DataRow) = UretimSatirlari(dsUrt)
                If urt.Count > 0 Then UretimBilgiYaz(cn, strKod, urt, intUserNo)
                tr.Commit()
                Return strKod & "|" & intNo
            End Using
        End Function

        Private Sub UretimBilgiYaz(ByVal cn As SqliteConnection, ByVal strKod As String, ByVal satirlar As List(Of DataRow), ByVal intUserNo As Integer)
            SqlCalistir(cn, "DELETE FROM production_info WHERE work_order_code = @KOD", "@KOD", strKod)
            For Each row As DataRow In satirlar
                SqlCalistir(cn, "INSERT INTO production_info (work_order_code, start_time, end_time, machine_code, staff_code, user_no) VALUES (@KOD, @BAS, @BIT, @MAKINE, @PERSONEL, @USERNO)",
                            "@KOD", strKod, "@BAS", CDate(UretimDeger(row, "@BASTARIH", Today)).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture),
                            "@BIT", CDate(UretimDeger(row, "@BITTARIH", Today)).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture),
                            "@MAKINE", CStr(UretimDeger(row, "@MAKINE", "")), "@PERSONEL", CStr(UretimDeger(row, "@PERSONEL", "")), "@USERNO", intUserNo)
            Next
        End Sub

        ' The rows of the first table of a client DataSet (none for Nothing; deleted rows left out).
        Private Shared Function UretimSatirlari(ByVal ds As DataSet) As List(Of DataRow)
            Dim satirlar As New List(Of DataRow)
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return satirlar
            For Each row As DataRow In ds.Tables(0).Rows
                If row.RowState <> DataRowState.Deleted Then satirlar.Add(row)
            Next
            Return satirlar
        End Function

        ' A column's value, or the default when the column is missing or null.
        Private Shared Function UretimDeger(ByVal row As DataRow, ByVal strKolon As String, ByVal varsayilan As Object) As Object
            If Not row.Table.Columns.Contains(strKolon) OrElse IsDBNull(row(strKolon)) Then Return varsayilan
            Return row(strKolon)
        End Function

    End Class

End Namespace
