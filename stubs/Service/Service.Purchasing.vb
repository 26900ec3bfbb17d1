' Stand-in of the FENBEDOR_WS server: its purchasing operations (supplier order lines, goods-receipt notes against
' supplier orders and without an order, and their deletion), on the stand-in database (orders, order_lines,
' goods_receipts, goods_receipt_lines, stock_movements).
Imports System.Web
Imports System.Web.Services
Imports Mono.Data.Sqlite

Namespace StandIn

    Partial Public Class Service

        ' Adds (@SATIRNO < 0) or updates one line of supplier order strSeri/intEvrakNo (type intTip, kind intCins) with
        ' dblMiktar in unit intBirimPntr of the item; a new order takes its header from the parameters. Answers
        ' "<order no>|<line no>", or "*message" (blnTeslimatYok False when goods were already received on the order).
        <WebMethod()>
        Public Function VerilenSiparisEkleGuncelle(ByVal strCariKodu As String, ByVal strStokKodu As String, ByVal intDepo As Integer, ByVal dTarih As Date, ByVal intBirimPntr As Integer, ByVal dblMiktar As Double, ByRef blnTeslimatYok As Boolean, ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal intTip As Integer, ByVal intCins As Integer, ByVal strParamList As String, ByVal objParamVal() As Object) As String
            Dim prm As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            Dim names() As String = If(strParamList, "").Split("|"c)
            For i As Integer = 0 To names.Length - 1
                prm(names(i).Trim()) = If(objParamVal IsNot Nothing AndAlso i < objParamVal.Length, objParamVal(i), Nothing)
            Next
            Dim satirNo As Integer = If(prm.ContainsKey("@SATIRNO") AndAlso prm("@SATIRNO") IsNot Nothing, CInt(prm("@SATIRNO")), -1)

            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                Dim katsayi As Object = SqlDeger(cn, "SELECT CASE @BIRIM WHEN 2 THEN unit2_factor WHEN 3 THEN unit3_factor WHEN 4 THEN unit4_factor ELSE 1.0 END FROM stock_items WHERE item_code = @STOK",
                                                 "@BIRIM", intBirimPntr, "@STOK", strStokKodu)
                If katsayi Is Nothing OrElse CDbl(katsayi) <= 0 Then Return "*" & strStokKodu & " stok kartı bulunamadı!"
                If dblMiktar <= 0 Then Return "*Miktar sıfırdan büyük olmalıdır!"
                If SqlDeger(cn, "SELECT code FROM accounts WHERE code = @CARI", "@CARI", strCariKodu) Is Nothing Then Return "*" & strCariKodu & " cari bulunamadı!"

                Dim anahtar() As Object = {"@TIP", intTip, "@CINS", intCins, "@SERI", strSeri, "@NO", intEvrakNo}
                Dim siparisId As Object = SqlDeger(cn, "SELECT id FROM orders WHERE order_type = @TIP AND kind = @CINS AND series = @SERI AND order_no = @NO", anahtar)
                Dim baslik() As Object = {"@TARIH", dTarih, "@TESLIM", If(Deger(prm, "@TESLIMTARIHI"), dTarih), "@CARI", strCariKodu, "@DEPO", intDepo,
                                          "@DOVIZ", If(Deger(prm, "@DVZCINS"), 0), "@ODEME", If(Deger(prm, "@ODEMEPLANINO"), 0),
                                          "@ACIKLAMA", If(Deger(prm, "@ACIKLAMA"), ""), "@USERNO", If(Deger(prm, "@USERNO"), 0)}
                If siparisId Is Nothing Then
                    SqlCalistir(cn, "INSERT INTO orders (order_type, kind, series, order_no, order_date, delivery_date, account_code, real_account_code, depot_no, currency_no, payment_plan, status, note, user_no) " &
                                    "VALUES (@TIP, @CINS, @SERI, @NO, @TARIH, @TESLIM, @CARI, @CARI, @DEPO, @DOVIZ, @ODEME, 1, @ACIKLAMA, @USERNO)", anahtar.Concat(baslik).ToArray())
                    siparisId = SqlDeger(cn, "SELECT last_insert_rowid()")
                Else
                    If CInt(SqlDeger(cn, "SELECT COUNT(*) FROM order_lines WHERE order_id = @ID AND delivered_qty > 0", "@ID", siparisId)) > 0 Then
                        blnTeslimatYok = False
                        Return "*Siparişe bağlı teslimat var. İşlem yapamazsınız!"
                    End If
                    SqlCalistir(cn, "UPDATE orders SET order_date = @TARIH, delivery_date = @TESLIM, account_code = @CARI, real_account_code = @CARI, depot_no = @DEPO, currency_no = @DOVIZ, " &
                                    "payment_plan = @ODEME, note = @ACIKLAMA, update_count = update_count + 1 WHERE id = @ID", baslik.Concat(New Object() {"@ID", siparisId}).ToArray())
                End If

                If satirNo < 0 Then
                    satirNo = CInt(SqlDeger(cn, "SELECT IFNULL(MAX(line_no), 0) + 1 FROM order_lines WHERE order_id = @ID", "@ID", siparisId))
                    ' The price the order gets: the client's, else the supplier's agreed purchase price, else the item's cost.
                    Dim fiyat As Object = Deger(prm, "@BIRIMFIYAT")
                    If fiyat Is Nothing OrElse CDbl(fiyat) = 0 Then
                        Dim sart As DataTable = SqlOku(cn, IO.File.ReadAllText(Path.Combine(HttpRuntime.AppDomainAppPath, "procedures", "sp_EB_SatinalmaSartiFiyat.sql")),
                                                       "@CARIKODU", strCariKodu, "@STOKKODU", strStokKodu, "@DEPO", intDepo, "@TARIH", dTarih)
                        fiyat = If(sart.Rows.Count > 0, sart.Rows(0)("FIYAT"), SqlDeger(cn, "SELECT unit_cost FROM stock_items WHERE item_code = @STOK", "@STOK", strStokKodu))
                    End If
                    SqlCalistir(cn, "INSERT INTO order_lines (order_id, line_no, item_code, barcode, unit_index, qty, unit_price, vat_rate, depot_no) " &
                                    "SELECT @ID, @SATIR, item_code, IFNULL((SELECT barcode FROM barcodes WHERE item_code = @STOK AND unit_index = @BIRIM ORDER BY barcode LIMIT 1), ''), " &
                                    "@BIRIM, @MIKTAR, @FIYAT, vat_rate, @DEPO FROM stock_items WHERE item_code = @STOK",
                                "@ID", siparisId, "@SATIR", satirNo, "@STOK", strStokKodu, "@BIRIM", intBirimPntr, "@MIKTAR", dblMiktar * CDbl(katsayi),
                                "@FIYAT", fiyat, "@DEPO", intDepo)
                ElseIf SqlCalistir(cn, "UPDATE order_lines SET qty = @MIKTAR, depot_no = @DEPO WHERE order_id = @ID AND line_no = @SATIR",
                                   "@MIKTAR", dblMiktar * CDbl(katsayi), "@DEPO", intDepo, "@ID", siparisId, "@SATIR", satirNo) = 0 Then
                    Return "*Sipariş satırı bulunamadı!"
                End If
                tr.Commit()
            End Using
            blnTeslimatYok = True
            Return intEvrakNo & "|" & satirNo
        End Function

        ' Saves a goods-receipt note against supplier orders: each dsHar row (STOKHAR, one per line) through procedure strSp,
        ' replacing the note's earlier lines, then the orders' delivered totals of dsSipRec (@RECNO, @MIKTAR). Answers the
        ' note number, or "Hata..." (invoiced note, unknown item or procedure).
        <WebMethod()>
        Public Function SiparisIrsaliyeKaydet(ByVal strSp As String, ByVal dsHar As DataSet, ByVal dsSipRec As DataSet) As String
            Return IrsaliyeYaz(strSp, dsHar, dsSipRec, True)
        End Function

        ' Saves a goods-receipt note without order (lines of dsHar, orders' delivered totals of dsSip); blnSil = the note is
        ' saved again, its earlier lines are replaced. A new note whose number exists is refused. Answers the note number.
        <WebMethod()>
        Public Function IrsaliyeKaydet(ByVal dsHar As DataSet, ByVal dsSip As DataSet, ByVal blnSil As Boolean) As String
            Return IrsaliyeYaz("sp_EB_StokHarMikroEkle_1", dsHar, dsSip, blnSil)
        End Function

        ' Deletes the goods-receipt note named by dsHar's row (@SERI, @EVRAKNO and kind) with its stock movements, and sets
        ' the orders' delivered totals of dsSip back. Answers the note number, or "Hata..." (no such note, or invoiced).
        <WebMethod()>
        Public Function SiparisIrsaliyeSil(ByVal dsHar As DataSet, ByVal dsSip As DataSet) As String
            If dsHar Is Nothing OrElse dsHar.Tables.Count = 0 OrElse dsHar.Tables(0).Rows.Count = 0 Then Return "Hata! Silinecek evrak yok."
            Dim row As DataRow = dsHar.Tables(0).Rows(0)
            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                Dim fatura As Object = SqlDeger(cn, "SELECT invoice_no FROM goods_receipts WHERE " & IrsaliyeAnahtari, IrsaliyeParametreleri(row))
                If fatura Is Nothing Then Return String.Format("Hata! {0} - {1} no'lu irsaliye bulunamadı.", row("@SERI"), row("@EVRAKNO"))
                If CInt(fatura) > 0 Then Return String.Format("Hata! {0} - {1} no'lu irsaliye faturalaşmış.", row("@SERI"), row("@EVRAKNO"))
                IrsaliyeSatirlariSil(cn, row)
                SqlCalistir(cn, "DELETE FROM goods_receipts WHERE " & IrsaliyeAnahtari, IrsaliyeParametreleri(row))
                SiparisTeslimYaz(cn, dsSip)
                tr.Commit()
            End Using
            Return CStr(row("@EVRAKNO"))
        End Function

        ' After customer order strSipSeri/intSipNo changed: rewrites each waybill line of dsIrsMiktar (IRSALIYE: IRS REC NO =
        ' waybill line, MIKTAR = its quantity now) and its stock movement, posts the depot difference transfer of dsDepo
        ' (STOKHAR: @MIKTAR of @STOKKODU from @KAYNAKDEPO into @HEDEFDEPO), and sets the order's delivered quantities of the
        ' items on its waybills to what they hold. Both DataSets may be Nothing. Answers "OK", or "Hata..." (no such order).
        <WebMethod()>
        Public Function IrsaliyeSiparisGuncelle(ByVal dsIrsMiktar As DataSet, ByVal dsDepo As DataSet, ByVal strSipSeri As String, ByVal intSipNo As Integer, ByVal intUserNo As Integer) As String
            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                Dim siparisId As Object = SqlDeger(cn, "SELECT id FROM orders WHERE order_type = 0 AND series = @SERI AND order_no = @NO", "@SERI", strSipSeri, "@NO", intSipNo)
                If siparisId Is Nothing Then Return String.Format("Hata! {0} - {1} no'lu sipariş bulunamadı.", strSipSeri, intSipNo)
                If dsIrsMiktar IsNot Nothing AndAlso dsIrsMiktar.Tables.Count > 0 Then
                    For Each row As DataRow In dsIrsMiktar.Tables(0).Rows
                        SqlCalistir(cn, "UPDATE waybill_lines SET qty = @MIKTAR WHERE id = @ID", "@MIKTAR", row("MIKTAR"), "@ID", row("IRS REC NO"))
                        SqlCalistir(cn, "UPDATE stock_movements SET qty_out = @MIKTAR WHERE doc_type = 6 AND qty_out > 0 AND note = 'SİPARİŞ İRSALİYESİ' AND line_no = @ID",
                                    "@MIKTAR", row("MIKTAR"), "@ID", row("IRS REC NO"))
                    Next
                End If
                If dsDepo IsNot Nothing AndAlso dsDepo.Tables.Count > 0 Then
                    For Each row As DataRow In dsDepo.Tables(0).Rows
                        Dim miktar As Double = CDbl(row("@MIKTAR"))
                        Dim cikis As Object = If(miktar >= 0, row("@KAYNAKDEPO"), row("@HEDEFDEPO"))
                        Dim giris As Object = If(miktar >= 0, row("@HEDEFDEPO"), row("@KAYNAKDEPO"))
                        If miktar = 0 Then Continue For
                        SqlCalistir(cn, "INSERT INTO stock_movements (move_date, item_code, depot_no, qty_in, qty_out, doc_type, doc_series, doc_no, line_no, user_no, note) " &
                                        "VALUES (@TARIH, @STOK, @CIKIS, 0, @MIKTAR, 1, @SERI, @NO, @SATIR, @USERNO, 'SİPARİŞ FARK TRANSFERİ'), " &
                                        "(@TARIH, @STOK, @GIRIS, @MIKTAR, 0, 1, @SERI, @NO, @SATIR, @USERNO, 'SİPARİŞ FARK TRANSFERİ')",
                                    "@TARIH", row("@HARTARIH"), "@STOK", row("@STOKKODU"), "@CIKIS", cikis, "@GIRIS", giris, "@MIKTAR", Math.Abs(miktar),
                                    "@SERI", row("@SERI"), "@NO", row("@EVRAKNO"), "@SATIR", row("@SATIRNO"), "@USERNO", intUserNo)
                    Next
                End If
                SqlCalistir(cn, "UPDATE order_lines SET delivered_qty = (SELECT IFNULL(SUM(w.qty), 0) FROM waybill_lines w WHERE w.order_id = order_lines.order_id " &
                                "AND w.item_code = order_lines.item_code AND w.doc_kind = 1) WHERE order_id = @ID AND EXISTS (SELECT 1 FROM waybill_lines w " &
                                "WHERE w.order_id = order_lines.order_id AND w.item_code = order_lines.item_code AND w.doc_kind = 1)", "@ID", siparisId)
                tr.Commit()
            End Using
            Return "OK"
        End Function

        Private Const IrsaliyeAnahtari As String = "doc_kind = @TIP AND kind = @CINS AND normal_return = @NORMALIADE AND doc_type = @EVRAKTIP AND series = @SERI AND doc_no = @EVRAKNO"

        Private Shared Function IrsaliyeParametreleri(ByVal row As DataRow) As Object()
            Return New Object() {"@TIP", row("@TIP"), "@CINS", row("@CINS"), "@NORMALIADE", row("@NORMALIADE"), "@EVRAKTIP", row("@EVRAKTIP"),
                                 "@SERI", CStr(row("@SERI")), "@EVRAKNO", row("@EVRAKNO")}
        End Function

        Private Function IrsaliyeYaz(ByVal strSp As String, ByVal dsHar As DataSet, ByVal dsSip As DataSet, ByVal blnSil As Boolean) As String
            If dsHar Is Nothing OrElse dsHar.Tables.Count = 0 OrElse dsHar.Tables(0).Rows.Count = 0 Then Return "Hata! Kaydedilecek satır yok."
            If String.IsNullOrEmpty(strSp) OrElse strSp.IndexOfAny(New Char() {"/"c, "\"c}) >= 0 OrElse strSp.StartsWith(".") Then Return "Hata! Prosedür adı geçersiz."
            Dim file As String = Path.Combine(HttpRuntime.AppDomainAppPath, "procedures", strSp & ".sql")
            If Not IO.File.Exists(file) Then Return "Hata! " & strSp & " bulunamadı."
            Dim sql As String = IO.File.ReadAllText(file)
            Dim first As DataRow = dsHar.Tables(0).Rows(0)
            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                Dim fatura As Object = SqlDeger(cn, "SELECT invoice_no FROM goods_receipts WHERE " & IrsaliyeAnahtari, IrsaliyeParametreleri(first))
                If fatura IsNot Nothing Then
                    If Not blnSil Then Return String.Format("Hata! {0} - {1} no'lu irsaliye mevcut.", first("@SERI"), first("@EVRAKNO"))
                    If CInt(fatura) > 0 Then Return String.Format("Hata! {0} - {1} no'lu irsaliye faturalaşmış.", first("@SERI"), first("@EVRAKNO"))
                    IrsaliyeSatirlariSil(cn, first)
                End If
                For Each row As DataRow In dsHar.Tables(0).Rows
                    If SqlDeger(cn, "SELECT item_code FROM stock_items WHERE item_code = @STOK", "@STOK", row("@STOKKODU")) Is Nothing Then
                        Return String.Format("Hata! {0} stok kartı bulunamadı.", row("@STOKKODU"))
                    End If
                    Dim pairs As New List(Of Object)
                    For Each column As DataColumn In dsHar.Tables(0).Columns
                        pairs.Add(column.ColumnName)
                        pairs.Add(row(column))
                    Next
                    SqlDataSet(cn, sql, pairs.ToArray())
                Next
                SiparisTeslimYaz(cn, dsSip)
                tr.Commit()
            End Using
            Return CStr(first("@EVRAKNO"))
        End Function

        ' Removes the lines of the note named by row and their stock movements (the header stays).
        Private Shared Sub IrsaliyeSatirlariSil(ByVal cn As SqliteConnection, ByVal row As DataRow)
            SqlCalistir(cn, "DELETE FROM stock_movements WHERE doc_type = 6 AND note = 'MAL KABUL' AND doc_series = @SERI AND doc_no = @EVRAKNO", "@SERI", CStr(row("@SERI")), "@EVRAKNO", row("@EVRAKNO"))
            SqlCalistir(cn, "DELETE FROM goods_receipt_lines WHERE receipt_id = (SELECT id FROM goods_receipts WHERE " & IrsaliyeAnahtari & ")", IrsaliyeParametreleri(row))
        End Sub

        ' Sets each order line's delivered total (@RECNO = order line, @MIKTAR = its new delivered quantity).
        Private Shared Sub SiparisTeslimYaz(ByVal cn As SqliteConnection, ByVal dsSip As DataSet)
            If dsSip Is Nothing OrElse dsSip.Tables.Count = 0 Then Return
            For Each row As DataRow In dsSip.Tables(0).Rows
                SqlCalistir(cn, "UPDATE order_lines SET delivered_qty = @MIKTAR WHERE id = @RECNO", "@MIKTAR", row("@MIKTAR"), "@RECNO", row("@RECNO"))
            Next
        End Sub

        Private Shared Function Deger(ByVal prm As Dictionary(Of String, Object), ByVal name As String) As Object
            Return If(prm.ContainsKey(name), prm(name), Nothing)
        End Function

    End Class

End Namespace
