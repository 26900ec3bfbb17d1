' Stand-in of the FENBEDOR_WS server: product breakdown (UrunBozma) and the PLC operations (PLCVeriYaz, PLCENJVeriYaz).
' A breakdown slip is kept in breakdown_lines (line 0 the product out of its depot, lines 1.. the parts into it) and posted
' to the stock ledger (stock_movements doc_type 6, series/no of the slip, note 'URUN BOZMA'); its accounting lines go to
' breakdown_accounting. It answers the slip number, or "Hata..." for an error. The PLCs are written by the server, not the
' terminal: the stand-in looks the PLC up in plc_machines (its address comes from there), keeps what would be written in
' plc_writes and answers "*..." (done) or a warning text.
Imports System.Globalization
Imports System.Web.Services
Imports Mono.Data.Sqlite

Namespace StandIn

    Partial Public Class Service

        ' Saves breakdown slip strSeri-intEvrakNo (0 = a new one with the next number of the series); answers its number.
        <WebMethod()>
        Public Function UrunBozma(ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal dsStokHar As DataSet, ByVal dsMuhFis As DataSet) As String
            If dsStokHar Is Nothing OrElse dsStokHar.Tables.Count = 0 OrElse dsStokHar.Tables(0).Rows.Count = 0 Then Return "Hata: Bozulacak ürün satırı yok!"
            strSeri = If(strSeri, "").Trim()
            Dim intNo As Integer = intEvrakNo
            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                If intNo = 0 Then
                    intNo = CInt(SqlDeger(cn, "SELECT IFNULL(MAX(doc_no), 0) + 1 FROM breakdown_lines WHERE series = @SERI", "@SERI", strSeri))
                Else
                    If SqlOku(cn, "SELECT doc_no FROM breakdown_lines WHERE series = @SERI AND doc_no = @NO", "@SERI", strSeri, "@NO", intNo).Rows.Count = 0 Then
                        Return String.Format("Hata: {0}-{1} no'lu fiş bulunamadı!", strSeri, intNo)
                    End If
                    SqlCalistir(cn, "DELETE FROM stock_movements WHERE doc_type = 6 AND note = 'URUN BOZMA' AND doc_series = @SERI AND doc_no = @NO", "@SERI", strSeri, "@NO", intNo)
                    SqlCalistir(cn, "DELETE FROM breakdown_accounting WHERE series = @SERI AND doc_no = @NO", "@SERI", strSeri, "@NO", intNo)
                    SqlCalistir(cn, "DELETE FROM breakdown_lines WHERE series = @SERI AND doc_no = @NO", "@SERI", strSeri, "@NO", intNo)
                End If

                For Each row As DataRow In dsStokHar.Tables(0).Rows
                    Dim strStok As String = CStr(row("@STOKKODU"))
                    Dim intTip As Integer = CInt(row("@TIP"))
                    ' The product goes out of the source depot, a part comes into the target depot.
                    Dim intDepo As Integer = CInt(If(intTip = 1, row("@KAYNAKDEPO"), row("@HEDEFDEPO")))
                    Dim dblMiktar As Double = CDbl(row("@MIKTAR"))
                    Dim dblTutar As Double = CDbl(row("@TUTAR"))
                    If SqlOku(cn, "SELECT item_code FROM stock_items WHERE item_code = @STOK", "@STOK", strStok).Rows.Count = 0 Then Return "Hata: " & strStok & " kodlu stok bulunamadı!"
                    If SqlOku(cn, "SELECT depot_no FROM depots WHERE depot_no = @DEPO", "@DEPO", intDepo).Rows.Count = 0 Then Return "Hata: " & intDepo & " no'lu depo bulunamadı!"
                    If dblMiktar <= 0 Then Return "Hata: " & strStok & " için miktar sıfır olamaz!"
                    Dim pairs() As Object = {"@SERI", strSeri, "@NO", intNo, "@SATIR", BozmaDeger(row, "@SATIRNO", 0), "@TARIH", CDate(row("@HARTARIH")).Date.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture),
                                             "@TIP", intTip, "@DEPO", intDepo, "@STOK", strStok, "@PARTI", BozmaDeger(row, "@PARTI", ""), "@LOT", BozmaDeger(row, "@LOT", 0),
                                             "@MIKTAR", dblMiktar, "@TUTAR", dblTutar, "@FIYAT", dblTutar / dblMiktar, "@USERNO", BozmaDeger(row, "@USERNO", 0),
                                             "@GIRIS", If(intTip = 1, 0, dblMiktar), "@CIKIS", If(intTip = 1, dblMiktar, 0)}
                    SqlCalistir(cn, "INSERT INTO breakdown_lines (series, doc_no, line_no, doc_date, direction, depot_no, item_code, lot_code, lot_no, qty, amount, user_no) " &
                                    "VALUES (@SERI, @NO, @SATIR, @TARIH, @TIP, @DEPO, @STOK, @PARTI, @LOT, @MIKTAR, @TUTAR, @USERNO)", pairs)
                    SqlCalistir(cn, "INSERT INTO stock_movements (move_date, item_code, depot_no, lot_code, lot_no, qty_in, qty_out, unit_price, doc_type, doc_series, doc_no, line_no, user_no, note) " &
                                    "VALUES (@TARIH, @STOK, @DEPO, @PARTI, @LOT, @GIRIS, @CIKIS, @FIYAT, 6, @SERI, @NO, @SATIR, @USERNO, 'URUN BOZMA')", pairs)
                Next

                If dsMuhFis IsNot Nothing AndAlso dsMuhFis.Tables.Count > 0 Then
                    Dim intSatir As Integer = 0
                    For Each row As DataRow In dsMuhFis.Tables(0).Rows
                        intSatir += 1
                        SqlCalistir(cn, "INSERT INTO breakdown_accounting (series, doc_no, line_no, account, item_code, qty, amount) VALUES (@SERI, @NO, @SATIR, @HESAP, @STOK, @MIKTAR, @TUTAR)",
                                    "@SERI", strSeri, "@NO", intNo, "@SATIR", intSatir, "@HESAP", BozmaDeger(row, "@HESAP", ""), "@STOK", BozmaDeger(row, "@STOKKODU", ""),
                                    "@MIKTAR", BozmaDeger(row, "@MIKTAR", 0), "@TUTAR", BozmaDeger(row, "@TUTAR", 0))
                    Next
                End If
                tr.Commit()
            End Using
            Return CStr(intNo)
        End Function

        ' A column of a row the client sent, or the default when it is missing or empty (DBNull).
        Private Shared Function BozmaDeger(ByVal row As DataRow, ByVal strKolon As String, ByVal objVarsayilan As Object) As Object
            If Not row.Table.Columns.Contains(strKolon) OrElse IsDBNull(row(strKolon)) Then Return objVarsayilan
            Return row(strKolon)
        End Function

        ' Writes a planned job (work order, product and colour numbers, staff) to the filling-line PLC at strIP.
        <WebMethod()>
        Public Function PLCVeriYaz(ByVal strIP As String, ByVal strIsemri As String, ByVal intUrunKodu As Integer, ByVal intRenkKodu As Integer, ByVal intPer1 As Integer, ByVal intPer2 As Integer) As String
            Dim plc As DataTable = SqlOku("SELECT code, name FROM plc_machines WHERE kind = 'DOLUM' AND active = 1 AND ip = @IP", "@IP", If(strIP, ""))
            If plc.Rows.Count = 0 Then Return String.Format("{0} adresinde PLC bulunamadı!", strIP)
            SqlCalistir("INSERT INTO plc_writes (written_at, ip, machine_code, work_order, product_no, color_no, staff1, staff2) " &
                        "VALUES (datetime('now', 'localtime'), @IP, @MAKINE, @ISEMRI, @URUN, @RENK, @PER1, @PER2)",
                        "@IP", strIP, "@MAKINE", plc.Rows(0)("code"), "@ISEMRI", If(strIsemri, ""), "@URUN", intUrunKodu, "@RENK", intRenkKodu, "@PER1", intPer1, "@PER2", intPer2)
            Return String.Format("*{0} ({1}) PLC'ye yazıldı.", plc.Rows(0)("name"), strIP)
        End Function

        ' Writes a job (stock code, staff, total and working cavities) to injection machine intMakine's PLC at strIP.
        <WebMethod()>
        Public Function PLCENJVeriYaz(ByVal strIP As String, ByVal intMakine As Integer, ByVal intDurumAdres As Integer, ByVal strStokKodu As String, ByVal intPer1 As Integer, ByVal intPer2 As Integer, ByVal intTopGoz As Integer, ByVal intCalGoz As Integer) As String
            Dim plc As DataTable = SqlOku("SELECT name FROM plc_machines WHERE kind = 'ENJ' AND active = 1 AND code = @MAKINE AND ip = @IP", "@MAKINE", intMakine, "@IP", If(strIP, ""))
            If plc.Rows.Count = 0 Then Return String.Format("{0} adresinde {1} no'lu makinenin PLC'si bulunamadı!", strIP, intMakine)
            If SqlOku("SELECT item_code FROM stock_items WHERE item_code = @STOK", "@STOK", If(strStokKodu, "")).Rows.Count = 0 Then Return strStokKodu & " kodlu stok bulunamadı!"
            SqlCalistir("INSERT INTO plc_writes (written_at, ip, machine_code, item_code, status_address, staff1, staff2, total_cavities, working_cavities) " &
                        "VALUES (datetime('now', 'localtime'), @IP, @MAKINE, @STOK, @ADRES, @PER1, @PER2, @TOPGOZ, @CALGOZ)",
                        "@IP", strIP, "@MAKINE", intMakine, "@STOK", strStokKodu, "@ADRES", intDurumAdres, "@PER1", intPer1, "@PER2", intPer2,
                        "@TOPGOZ", intTopGoz, "@CALGOZ", intCalGoz)
            Return String.Format("*{0} ({1}) PLC'ye yazıldı.", plc.Rows(0)("name"), strIP)
        End Function

    End Class

End Namespace
