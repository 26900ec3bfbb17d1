' Stand-in of the FENBEDOR_WS server: its customer (sales) order operations: adding or changing one order line as the
' order screens save it (SiparisEkleGuncelle, SiparisEkleGuncelle_PL with batch/lot) and recording an order's vehicle
' status (SiparisAracDurumGuncelle), on the stand-in database (orders, order_lines, order_vehicle_log).
Imports System.Globalization
Imports System.Web.Services
Imports Mono.Data.Sqlite

Namespace StandIn

    Partial Public Class Service

        ' Adds (@SATIRNO <= 0) or changes (to the line's new total) one line of customer order strSeri (type intTip, kind
        ' intCins); @EVRAKNOSIRA 0 starts a new order with the header parameters, numbered intEvrakNo or, when that number
        ' is taken, the next free one. dblMiktar is in unit intBirimPntr of the item and kept in the base unit. Answers
        ' "<order no>|<line no>" with blnTeslimatYok True, or "*message" when nothing was saved (blnTeslimatYok False when
        ' goods were already delivered on the order).
        <WebMethod()>
        Public Function SiparisEkleGuncelle(ByVal strStokKodu As String, ByVal intBirimPntr As Integer, ByVal dblMiktar As Double, ByRef blnTeslimatYok As Boolean, ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal intTip As Integer, ByVal intCins As Integer, ByVal strParamList As String, ByVal objParamVal() As Object) As String
            Return SatisSiparisSatiriYaz(strStokKodu, intBirimPntr, dblMiktar, blnTeslimatYok, strSeri, intEvrakNo, intTip, intCins, strParamList, objParamVal)
        End Function

        ' The same with the line's batch and lot (@PARTIKODU, @LOTNO); a given batch must be one of the item's lots.
        <WebMethod()>
        Public Function SiparisEkleGuncelle_PL(ByVal strStokKodu As String, ByVal intBirimPntr As Integer, ByVal dblMiktar As Double, ByRef blnTeslimatYok As Boolean, ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal intTip As Integer, ByVal intCins As Integer, ByVal strParamList As String, ByVal objParamVal() As Object) As String
            Return SatisSiparisSatiriYaz(strStokKodu, intBirimPntr, dblMiktar, blnTeslimatYok, strSeri, intEvrakNo, intTip, intCins, strParamList, objParamVal)
        End Function

        ' Records the vehicle status @DURUM (0 reset, 14 arrived, 15 loaded, 16 left) of the order of each dsDurum row
        ' (@RECNO, @EVRAKSERI, @EVRAKNO) by user @KULLANICI with note @ACIKLAMA. Answers the time of the change
        ' ("dd.MM.yyyy HH:mm"), or "Hata! ..." (no such order, unknown status) with nothing saved.
        <WebMethod()>
        Public Function SiparisAracDurumGuncelle(ByVal dsDurum As DataSet) As String
            If dsDurum Is Nothing OrElse dsDurum.Tables.Count = 0 OrElse dsDurum.Tables(0).Rows.Count = 0 Then Return "Hata! Güncellenecek sipariş yok."
            Dim zaman As Date = Now
            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                For Each row As DataRow In dsDurum.Tables(0).Rows
                    Dim intDurum As Integer = CInt(row("@DURUM"))
                    If Array.IndexOf(New Integer() {0, 14, 15, 16}, intDurum) < 0 Then Return "Hata! Geçersiz araç durumu: " & intDurum
                    Dim siparisId As Object = SqlDeger(cn, "SELECT id FROM orders WHERE id = @RECNO AND order_type = 0 AND series = @SERI AND order_no = @NO",
                                                      "@RECNO", row("@RECNO"), "@SERI", CStr(row("@EVRAKSERI")), "@NO", row("@EVRAKNO"))
                    If siparisId Is Nothing Then Return String.Format("Hata! {0} - {1} no'lu sipariş bulunamadı.", row("@EVRAKSERI"), row("@EVRAKNO"))
                    SqlCalistir(cn, "UPDATE orders SET vehicle_status = @DURUM WHERE id = @ID", "@DURUM", intDurum, "@ID", siparisId)
                    SqlCalistir(cn, "INSERT INTO order_vehicle_log (order_id, status, note, user_no, logged_at) VALUES (@ID, @DURUM, @ACIKLAMA, @KULLANICI, @ZAMAN)",
                                "@ID", siparisId, "@DURUM", intDurum, "@ACIKLAMA", If(IsDBNull(row("@ACIKLAMA")), "", row("@ACIKLAMA")),
                                "@KULLANICI", row("@KULLANICI"), "@ZAMAN", zaman.ToString("yyyy-MM-dd HH:mm:ss"))
                Next
                tr.Commit()
            End Using
            Return zaman.ToString("dd.MM.yyyy HH:mm", CultureInfo.InvariantCulture)
        End Function

        Private Function SatisSiparisSatiriYaz(ByVal strStokKodu As String, ByVal intBirimPntr As Integer, ByVal dblMiktar As Double, ByRef blnTeslimatYok As Boolean, ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal intTip As Integer, ByVal intCins As Integer, ByVal strParamList As String, ByVal objParamVal() As Object) As String
            Dim prm As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            Dim names() As String = If(strParamList, "").Split("|"c)
            For i As Integer = 0 To names.Length - 1
                prm(names(i).Trim()) = If(objParamVal IsNot Nothing AndAlso i < objParamVal.Length, objParamVal(i), Nothing)
            Next
            Dim strCari As String = CStr(SatisDeger(prm, "@MUSTERIKODU", ""))
            Dim intSira As Integer = CInt(SatisDeger(prm, "@EVRAKNOSIRA", 0))
            Dim intSatir As Integer = CInt(SatisDeger(prm, "@SATIRNO", -1))
            Dim strParti As String = CStr(SatisDeger(prm, "@PARTIKODU", ""))
            Dim intLot As Integer = CInt(SatisDeger(prm, "@LOTNO", 0))
            Dim objDepo As Object = SatisDeger(prm, "@DEPO", 0)
            Dim objUser As Object = SatisDeger(prm, "@USERNO", 0)
            Dim intNo As Integer = intSira
            If dblMiktar <= 0 Then Return "*Miktar sıfırdan büyük olmalıdır!"

            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                Dim katsayi As Object = SqlDeger(cn, "SELECT CASE @BIRIM WHEN 2 THEN unit2_factor WHEN 3 THEN unit3_factor WHEN 4 THEN unit4_factor ELSE 1.0 END FROM stock_items WHERE item_code = @STOK",
                                                 "@BIRIM", intBirimPntr, "@STOK", strStokKodu)
                If katsayi Is Nothing OrElse CDbl(katsayi) <= 0 Then Return "*" & strStokKodu & " stok kartı bulunamadı!"
                If strParti <> "" AndAlso SqlDeger(cn, "SELECT lot_no FROM lots WHERE item_code = @STOK AND lot_code = @PARTI AND lot_no = @LOT",
                                                   "@STOK", strStokKodu, "@PARTI", strParti, "@LOT", intLot) Is Nothing Then
                    Return String.Format("*{0} partisi {1} stoğunda tanımlı değil!", strParti, strStokKodu)
                End If
                Dim hesap As DataTable = SqlOku(cn, "SELECT payment_plan, salesman_code FROM accounts WHERE code = @CARI AND kind = @TIP", "@CARI", strCari, "@TIP", intTip)
                If hesap.Rows.Count = 0 Then Return "*" & strCari & " kodlu cari bulunamadı!"

                Dim siparisId As Object
                If intSira > 0 Then
                    siparisId = SqlDeger(cn, "SELECT id FROM orders WHERE order_type = @TIP AND kind = @CINS AND series = @SERI AND order_no = @NO",
                                         "@TIP", intTip, "@CINS", intCins, "@SERI", strSeri, "@NO", intSira)
                    If siparisId Is Nothing Then Return String.Format("*{0} - {1} no'lu sipariş bulunamadı!", strSeri, intSira)
                    If CInt(SqlDeger(cn, "SELECT (SELECT COUNT(*) FROM order_lines WHERE order_id = @ID AND delivered_qty > 0) + (SELECT COUNT(*) FROM waybill_lines WHERE order_id = @ID)",
                                     "@ID", siparisId)) > 0 Then
                        blnTeslimatYok = False
                        Return "*Siparişe bağlı teslimat var. İşlem yapamazsınız!"
                    End If
                    SqlCalistir(cn, "UPDATE orders SET update_count = update_count + 1, user_no = @USERNO WHERE id = @ID", "@USERNO", objUser, "@ID", siparisId)
                Else
                    ' The number the screen showed, unless another order took it meanwhile.
                    If intNo <= 0 OrElse SqlDeger(cn, "SELECT id FROM orders WHERE order_type = @TIP AND series = @SERI AND order_no = @NO",
                                                  "@TIP", intTip, "@SERI", strSeri, "@NO", intNo) IsNot Nothing Then
                        intNo = CInt(SqlDeger(cn, "SELECT IFNULL(MAX(order_no), 0) + 1 FROM orders WHERE order_type = @TIP AND series = @SERI", "@TIP", intTip, "@SERI", strSeri))
                    End If
                    Dim tarih As Object = SatisDeger(prm, "@HARTARIH", Today)
                    SqlCalistir(cn, "INSERT INTO orders (order_type, kind, series, order_no, order_date, delivery_date, account_code, real_account_code, depot_no, currency_no, payment_plan, salesman_code, status, note, user_no) " &
                                    "VALUES (@TIP, @CINS, @SERI, @NO, @TARIH, @TARIH, @CARI, @CARI, @DEPO, @DOVIZ, @ODEME, @SATICI, 1, @ACIKLAMA, @USERNO)",
                                "@TIP", intTip, "@CINS", intCins, "@SERI", strSeri, "@NO", intNo, "@TARIH", tarih, "@CARI", strCari, "@DEPO", objDepo,
                                "@DOVIZ", SatisDeger(prm, "@DVZCINS", 0), "@ODEME", hesap.Rows(0)("payment_plan"), "@SATICI", hesap.Rows(0)("salesman_code"),
                                "@ACIKLAMA", SatisDeger(prm, "@ACIKLAMA", ""), "@USERNO", objUser)
                    siparisId = SqlDeger(cn, "SELECT last_insert_rowid()")
                    SqlCalistir(cn, "UPDATE orders SET barcode = @BARKOD WHERE id = @ID", "@BARKOD", SatisSiparisBarkodu(CLng(siparisId)), "@ID", siparisId)
                End If

                If intSatir <= 0 Then
                    intSatir = CInt(SqlDeger(cn, "SELECT IFNULL(MAX(line_no), 0) + 1 FROM order_lines WHERE order_id = @ID", "@ID", siparisId))
                    SqlCalistir(cn, "INSERT INTO order_lines (order_id, line_no, item_code, barcode, lot_code, lot_no, unit_index, qty, vat_rate, depot_no) " &
                                    "SELECT @ID, @SATIR, item_code, IFNULL((SELECT barcode FROM barcodes WHERE item_code = @STOK AND unit_index = @BIRIM ORDER BY barcode LIMIT 1), ''), " &
                                    "@PARTI, @LOT, @BIRIM, @MIKTAR, vat_rate, @DEPO FROM stock_items WHERE item_code = @STOK",
                                "@ID", siparisId, "@SATIR", intSatir, "@STOK", strStokKodu, "@BIRIM", intBirimPntr, "@PARTI", strParti, "@LOT", intLot,
                                "@MIKTAR", dblMiktar * CDbl(katsayi), "@DEPO", objDepo)
                ElseIf SqlCalistir(cn, "UPDATE order_lines SET qty = @MIKTAR WHERE order_id = @ID AND line_no = @SATIR",
                                   "@MIKTAR", dblMiktar * CDbl(katsayi), "@ID", siparisId, "@SATIR", intSatir) = 0 Then
                    Return "*Sipariş satırı bulunamadı!"
                End If
                tr.Commit()
            End Using
            blnTeslimatYok = True
            Return intNo & "|" & intSatir
        End Function

        Private Shared Function SatisDeger(ByVal prm As Dictionary(Of String, Object), ByVal name As String, ByVal bos As Object) As Object
            If Not prm.ContainsKey(name) OrElse prm(name) Is Nothing OrElse IsDBNull(prm(name)) Then Return bos
            Return prm(name)
        End Function

        ' The order's barcode: EAN-13 of "2" and the record number in 11 digits (record 1 = 2000000000015).
        Private Shared Function SatisSiparisBarkodu(ByVal id As Long) As String
            Dim strKod As String = "2" & id.ToString("00000000000")
            Dim toplam As Integer = 0
            For i As Integer = 0 To 11
                toplam += CInt(strKod.Substring(i, 1)) * If(i Mod 2 = 0, 1, 3)
            Next
            Return strKod & ((10 - toplam Mod 10) Mod 10).ToString()
        End Function
    End Class
End Namespace
