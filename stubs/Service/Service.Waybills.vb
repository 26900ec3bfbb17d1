' Stand-in of the FENBEDOR_WS server: the waybill (irsaliye) operations of the order-picking screens. They keep the
' delivery notes prepared from customer orders, and the depot transfers that feed them, in waybill_lines (one line per
' document, item, lot and user, quantity in the base unit), mirror every line into the stock ledger (stock_movements) and
' write the order status rows the screens send (orders.delivery_status / status, order_status_log).
' A document is the client's @SERI, @EVRAKNO, @TIP, @CINS, @NORMALIADE, @EVRAKTIP (waybill TIP 1, transfer TIP 2 CINS 6).
Imports System.Globalization
Imports System.Linq
Imports System.Web.Services
Imports Mono.Data.Sqlite

Namespace StandIn

    Partial Public Class Service

        Private Const BelgeKosulu As String = "series = @SERI AND doc_no = @EVRAKNO AND doc_kind = @TIP AND kind = @CINS AND normal_return = @NORMALIADE AND doc_type = @EVRAKTIP"
        Private Const DefterNotu As String = "note IN ('SİPARİŞ İRSALİYESİ', 'SİPARİŞ TRANSFERİ')"

        ' A picking scan: dsHar = waybill row(s) (@EKLE True adds, False takes back), dsDepo = transfer row(s) from the order
        ' depot to the waybill depot (may be empty), dsDurum = one status row per order. Answers the waybill "series-no", or
        ' "Hata! ..." when an added item is on none of the orders or more is taken back than the document holds.
        <WebMethod()>
        Public Function SiparisIrsaliyeKaydet_4(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsDurum As DataSet) As String
            Return IrsaliyeKaydet(dsDepo, dsHar, dsDurum)
        End Function

        ' The same for the lot-tracked screens (rows carry @PARTI and @LOT).
        <WebMethod()>
        Public Function SiparisIrsaliyeKaydet_PL(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsDurum As DataSet) As String
            Return IrsaliyeKaydet(dsDepo, dsHar, dsDurum)
        End Function

        ' Deletes the documents of the dsSil rows: every line when @SIPOKUTMA is 0, else only user @USERNO's; then the status rows.
        <WebMethod()>
        Public Function SiparisIrsaliyeSil_1(ByVal dsSil As DataSet, ByVal dsDurum As DataSet) As String
            Return IrsaliyeSil(dsSil, dsDurum, False)
        End Function

        ' The same for the items of stock group @ANAGRUP / @ALTGRUP only.
        <WebMethod()>
        Public Function SiparisIrsaliyeGrupSil(ByVal dsSil As DataSet, ByVal dsDurum As DataSet) As String
            Return IrsaliyeSil(dsSil, dsDurum, True)
        End Function

        ' Modula (the automated store) is a device the server talks to; the stand-in keeps only its order/station/box matches.
        ' Merging takes the boxes matched to the waybill's orders over to the waybill: their matches are released.
        <WebMethod()>
        Public Function SiparisModulaIrsaliyeBirlestir(ByVal strEvrakSeri As String, ByVal intEvrakNo As Integer) As String
            Dim pairs() As Object = {"@SERI", strEvrakSeri, "@EVRAKNO", intEvrakNo}
            If CInt(SqlDeger("SELECT COUNT(*) FROM waybill_lines WHERE series = @SERI AND doc_no = @EVRAKNO", pairs)) = 0 Then Return "Hata! İrsaliye bulunamadı."
            Dim count As Integer = SqlCalistir("DELETE FROM modula_matches WHERE order_barcode IN (SELECT o.barcode FROM orders o JOIN waybill_lines w ON w.order_id = o.id WHERE w.series = @SERI AND w.doc_no = @EVRAKNO)", pairs)
            If count = 0 Then Return "Hata! İrsaliyenin siparişleri Modula'da eşlenmemiş."
            Return count & " Modula kutusu irsaliyeye birleştirildi."
        End Function

        ' Moves the documents of the dsTarih rows, and their stock movements, to @TARIH.
        <WebMethod()>
        Public Function SiparisIrsaliyeTarihGuncelle(ByVal dsTarih As DataSet) As String
            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                Dim count As Integer = 0
                For Each row As DataRow In Satirlar(dsTarih)
                    Dim pairs As New List(Of Object)(BelgeAnahtari(row))
                    pairs.AddRange(New Object() {"@TARIH", TarihYazi(Al(row, "@TARIH", Today))})
                    SqlCalistir(cn, "UPDATE stock_movements SET move_date = @TARIH WHERE " & DefterNotu & " AND line_no IN (SELECT id FROM waybill_lines WHERE " & BelgeKosulu & ")", pairs.ToArray())
                    count += SqlCalistir(cn, "UPDATE waybill_lines SET doc_date = @TARIH WHERE " & BelgeKosulu, pairs.ToArray())
                Next
                If count = 0 Then Return "Hata! İrsaliye bulunamadı."
                tr.Commit()
                Return count & " satırın tarihi güncellendi."
            End Using
        End Function

        Private Function IrsaliyeKaydet(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsDurum As DataSet) As String
            Dim siparisler As New List(Of Object)
            For Each row As DataRow In Satirlar(dsDurum)
                siparisler.AddRange(New Object() {"@S" & siparisler.Count \ 2, CInt(Al(row, "@RECNO", 0))})
            Next
            Dim siparisListesi As String = String.Join(", ", Enumerable.Range(0, siparisler.Count \ 2).Select(Function(i) "@S" & i))
            Dim belge As String = ""
            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                For Each row As DataRow In Satirlar(dsHar).Concat(Satirlar(dsDepo))
                    Dim siparis As Object = 0
                    If siparisler.Count > 0 Then
                        Dim pairs As New List(Of Object)(siparisler)
                        pairs.AddRange(New Object() {"@STOKKODU", CStr(Al(row, "@STOKKODU", ""))})
                        siparis = SqlDeger(cn, "SELECT order_id FROM order_lines WHERE item_code = @STOKKODU AND order_id IN (" & siparisListesi & ") ORDER BY order_id LIMIT 1", pairs.ToArray())
                        If siparis Is Nothing AndAlso CBool(Al(row, "@EKLE", True)) Then Return String.Format("Hata! {0} kodlu stok siparişte yok.", Al(row, "@STOKKODU", ""))
                    End If
                    Dim hata As String = SatirYaz(cn, row, If(siparis, 0))
                    If hata <> "" Then Return hata
                    If belge = "" Then belge = String.Format("{0}-{1}", CStr(Al(row, "@SERI", "")).Trim(), Al(row, "@EVRAKNO", 0))
                Next
                DurumYaz(cn, dsDurum)
                tr.Commit()
            End Using
            Return belge
        End Function

        ' Adds to (or takes back from) the document line of the row's item, lot and user, and rewrites its ledger rows.
        Private Shared Function SatirYaz(ByVal cn As SqliteConnection, ByVal row As DataRow, ByVal siparis As Object) As String
            Dim miktar As Double = CDbl(Al(row, "@MIKTAR", 0))
            If miktar <= 0 Then Return "Hata! Miktar sıfır."
            Dim pairs As New List(Of Object)(BelgeAnahtari(row))
            pairs.AddRange(New Object() {"@STOKKODU", CStr(Al(row, "@STOKKODU", "")), "@PARTI", CStr(Al(row, "@PARTI", "")), "@LOT", CInt(Al(row, "@LOT", 0)),
                                         "@USERNO", CInt(Al(row, "@USERNO", 0)), "@MIKTAR", miktar})
            Dim satirKosulu As String = BelgeKosulu & " AND item_code = @STOKKODU AND lot_code = @PARTI AND lot_no = @LOT"
            If CBool(Al(row, "@EKLE", True)) Then
                Dim id As Object = SqlDeger(cn, "SELECT id FROM waybill_lines WHERE " & satirKosulu & " AND user_no = @USERNO", pairs.ToArray())
                If id Is Nothing Then
                    pairs.AddRange(New Object() {"@TARIH", TarihYazi(Al(row, "@HARTARIH", Today)), "@KAYNAKDEPO", CInt(Al(row, "@KAYNAKDEPO", 0)),
                                                 "@HEDEFDEPO", CInt(Al(row, "@HEDEFDEPO", 0)), "@CARIKODU", CStr(Al(row, "@CARIKODU", "")),
                                                 "@DVZCINSI", CInt(Al(row, "@DVZCINSI", 0)), "@FIYATLISTENO", CInt(Al(row, "@FIYATLISTENO", 0)),
                                                 "@PLASIYERKODU", CStr(Al(row, "@PLASIYERKODU", "")), "@EXIMKODU", CStr(Al(row, "@EXIMKODU", "")), "@SIPARIS", siparis})
                    id = SqlDeger(cn, "INSERT INTO waybill_lines (series, doc_no, doc_kind, kind, normal_return, doc_type, doc_date, source_depot, target_depot, " &
                                      "item_code, lot_code, lot_no, qty, account_code, currency_no, price_list_no, salesman_code, export_code, order_id, user_no) " &
                                      "VALUES (@SERI, @EVRAKNO, @TIP, @CINS, @NORMALIADE, @EVRAKTIP, @TARIH, @KAYNAKDEPO, @HEDEFDEPO, @STOKKODU, @PARTI, @LOT, " &
                                      "@MIKTAR, @CARIKODU, @DVZCINSI, @FIYATLISTENO, @PLASIYERKODU, @EXIMKODU, @SIPARIS, @USERNO); SELECT last_insert_rowid()", pairs.ToArray())
                Else
                    SqlCalistir(cn, "UPDATE waybill_lines SET qty = qty + @MIKTAR WHERE id = @ID", "@ID", id, "@MIKTAR", miktar)
                End If
                DefterYaz(cn, id)
                Return ""
            End If
            ' Taking back: from this user's line first, then from the others' lines of the same item and lot.
            Dim lines As DataTable = SqlOku(cn, "SELECT id, qty FROM waybill_lines WHERE " & satirKosulu & " ORDER BY user_no = @USERNO DESC, id", pairs.ToArray())
            Dim kalan As Double = miktar
            For Each line As DataRow In lines.Rows
                If kalan <= 0.000001 Then Exit For
                Dim al As Double = Math.Min(CDbl(line("qty")), kalan)
                SqlCalistir(cn, "UPDATE waybill_lines SET qty = qty - @AL WHERE id = @ID", "@ID", line("id"), "@AL", al)
                SqlCalistir(cn, "DELETE FROM waybill_lines WHERE id = @ID AND qty <= 0.000001", "@ID", line("id"))
                DefterYaz(cn, line("id"))
                kalan -= al
            Next
            If kalan > 0.000001 Then Return String.Format("Hata! İrsaliyede {0} kodlu stoktan {1} yok.", Al(row, "@STOKKODU", ""), miktar.ToString(CultureInfo.InvariantCulture))
            Return ""
        End Function

        ' The ledger rows of one document line: a waybill line goes out of its depot (doc_type 6), a transfer line goes out of
        ' the source and into the target depot (doc_type 1). A deleted line leaves none.
        Private Shared Sub DefterYaz(ByVal cn As SqliteConnection, ByVal id As Object)
            SqlCalistir(cn, "DELETE FROM stock_movements WHERE " & DefterNotu & " AND line_no = @ID", "@ID", id)
            SqlCalistir(cn, "INSERT INTO stock_movements (move_date, item_code, depot_no, lot_code, lot_no, qty_in, qty_out, doc_type, doc_series, doc_no, line_no, account_code, user_no, note) " &
                            "SELECT doc_date, item_code, source_depot, lot_code, lot_no, 0, qty, CASE doc_kind WHEN 2 THEN 1 ELSE 6 END, series, doc_no, id, account_code, user_no, " &
                            "CASE doc_kind WHEN 2 THEN 'SİPARİŞ TRANSFERİ' ELSE 'SİPARİŞ İRSALİYESİ' END FROM waybill_lines WHERE id = @ID " &
                            "UNION ALL SELECT doc_date, item_code, target_depot, lot_code, lot_no, qty, 0, 1, series, doc_no, id, account_code, user_no, 'SİPARİŞ TRANSFERİ' " &
                            "FROM waybill_lines WHERE id = @ID AND doc_kind = 2", "@ID", id)
        End Sub

        Private Function IrsaliyeSil(ByVal dsSil As DataSet, ByVal dsDurum As DataSet, ByVal grup As Boolean) As String
            Dim kosul As String = BelgeKosulu & " AND (@SIPOKUTMA = 0 OR user_no = @USERNO)" &
                                  If(grup, " AND item_code IN (SELECT item_code FROM stock_items WHERE main_group = @ANAGRUP AND sub_group = @ALTGRUP)", "")
            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                Dim count As Integer = 0
                For Each row As DataRow In Satirlar(dsSil)
                    Dim pairs As New List(Of Object)(BelgeAnahtari(row))
                    pairs.AddRange(New Object() {"@SIPOKUTMA", CInt(Al(row, "@SIPOKUTMA", 0)), "@USERNO", CInt(Al(row, "@USERNO", 0)),
                                                 "@ANAGRUP", CStr(Al(row, "@ANAGRUP", "")), "@ALTGRUP", CStr(Al(row, "@ALTGRUP", ""))})
                    SqlCalistir(cn, "DELETE FROM stock_movements WHERE " & DefterNotu & " AND line_no IN (SELECT id FROM waybill_lines WHERE " & kosul & ")", pairs.ToArray())
                    count += SqlCalistir(cn, "DELETE FROM waybill_lines WHERE " & kosul, pairs.ToArray())
                Next
                If count = 0 Then Return "Hata! Silinecek irsaliye satırı bulunamadı."
                DurumYaz(cn, dsDurum)
                tr.Commit()
                Return count & " satır silindi."
            End Using
        End Function

        ' Status rows: 11/12/13 are the waybill status of order @RECNO, other values its order status; each change is logged.
        Private Shared Sub DurumYaz(ByVal cn As SqliteConnection, ByVal dsDurum As DataSet)
            For Each row As DataRow In Satirlar(dsDurum)
                Dim durum As Integer = CInt(Al(row, "@DURUM", 0))
                Dim pairs() As Object = {"@RECNO", CInt(Al(row, "@RECNO", 0)), "@DURUM", durum, "@ACIKLAMA", CStr(Al(row, "@ACIKLAMA", "")), "@KULLANICI", CInt(Al(row, "@KULLANICI", 0))}
                Dim kolon As String = If(durum >= 11, "delivery_status", "status")
                If SqlCalistir(cn, "UPDATE orders SET " & kolon & " = @DURUM WHERE id = @RECNO AND " & kolon & " <> @DURUM", pairs) > 0 Then
                    SqlCalistir(cn, "INSERT INTO order_status_log (order_id, status, note, user_no) VALUES (@RECNO, @DURUM, @ACIKLAMA, @KULLANICI)", pairs)
                End If
            Next
        End Sub

        Private Shared Function BelgeAnahtari(ByVal row As DataRow) As Object()
            Return New Object() {"@SERI", CStr(Al(row, "@SERI", "")).Trim(), "@EVRAKNO", CInt(Al(row, "@EVRAKNO", 0)), "@TIP", CInt(Al(row, "@TIP", 0)),
                                 "@CINS", CInt(Al(row, "@CINS", 0)), "@NORMALIADE", CInt(Al(row, "@NORMALIADE", 0)), "@EVRAKTIP", CInt(Al(row, "@EVRAKTIP", 0))}
        End Function

        ' The rows of a DataSet's first table (none for a missing DataSet or table).
        Private Shared Function Satirlar(ByVal ds As DataSet) As IEnumerable(Of DataRow)
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return New DataRow() {}
            Return ds.Tables(0).Rows.Cast(Of DataRow)().ToArray()
        End Function

        ' A column's value, or the given one when the client's table has no such column or left it empty.
        Private Shared Function Al(ByVal row As DataRow, ByVal name As String, ByVal bos As Object) As Object
            If Not row.Table.Columns.Contains(name) OrElse IsDBNull(row(name)) Then Return bos
            Return row(name)
        End Function

        Private Shared Function TarihYazi(ByVal value As Object) As String
            Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

    End Class

End Namespace
