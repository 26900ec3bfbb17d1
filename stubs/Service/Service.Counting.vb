' Stand-in of the FENBEDOR_WS server: its counting operations. A finished terminal count (SayimEKLKaydet from frm_DepoSayim,
' SayimKaydet from frm_DepoSayimPLR) becomes a count document: count_lines (the lines as scanned) and count_results (the ERP
' count rows, base unit). SayimYazdirKaydet keeps a terminal's count list for rpt_Sayim (count_print_lists, by IP), and
' UploadFile stores an uploaded count text file under <dataDir>/output/upload. DepoKolonlari gives the stock look-up
' sp_EB_KullaniciDepoMiktar2 its one column per depot.
Imports System.Web.Services
Imports Mono.Data.Sqlite

Namespace StandIn

    Partial Public Class Service

        ' A finished count of frm_DepoSayim: dsSayim = its lines (one per barcode), dsSayimMikro = one row per line whose
        ' barcode is a known item. Answers the new count document number, or "Hata..." (no lines, unknown depot).
        <WebMethod()>
        Public Function SayimEKLKaydet(ByVal dsSayim As DataSet, ByVal dsSayimMikro As DataSet) As String
            Return SayimYaz("EKL", dsSayim, dsSayimMikro)
        End Function

        ' The same for the shelf count of frm_DepoSayimPLR (its rows also carry @RAFKODU, and the result rows @PARTIKODU, @LOTNO).
        <WebMethod()>
        Public Function SayimKaydet(ByVal dsSayim As DataSet, ByVal dsSayimMikro As DataSet) As String
            Return SayimYaz("PLR", dsSayim, dsSayimMikro)
        End Function

        ' Keeps the count list the terminal at strIp prints next (rpt_Sayim reads it by @IP), replacing its previous list.
        <WebMethod()>
        Public Function SayimYazdirKaydet(ByVal strIp As String, ByVal dsListe As DataSet) As String
            Dim satirlar As List(Of DataRow) = SayimSatirlari(dsListe)
            If satirlar.Count = 0 Then Return "Hata! Yazdırılacak sayım satırı yok."
            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                SqlCalistir(cn, "DELETE FROM count_print_lists WHERE ip = @IP", "@IP", If(strIp, ""))
                For i As Integer = 0 To satirlar.Count - 1
                    SqlCalistir(cn, "INSERT INTO count_print_lists (ip, line_no, depot_no, shelf_code, count_no, barcode, lot_code, lot_no, qty, user_no, created, flag) " &
                                    "VALUES (@IP, @SIRA, @DEPO, IFNULL(@RAF, ''), @SAYIMNO, @BARKOD, IFNULL(@PARTI, ''), IFNULL(@LOT, 0), @MIKTAR, @USERNO, @CRDATE, IFNULL(@FLAG, 0))",
                                SayimParametreleri(satirlar(i), "@IP", If(strIp, ""), "@SIRA", i + 1))
                Next
                tr.Commit()
            End Using
            Return satirlar.Count & " satır yazdırılmak üzere kaydedildi."
        End Function

        ' Stores an uploaded file (the terminal's count text file; Name = its path on the device) as output/upload/<file name>.
        ' Answers the stored file's name, or "Hata..." when no name or no content came.
        <WebMethod()>
        Public Function UploadFile(ByVal VirtualPath As String, ByVal Name As String, ByVal Content() As Byte) As String
            Dim strAd As String = Path.GetFileName(If(Name, "").Replace("\"c, "/"c))
            If strAd = "" Then Return "Hata! Dosya adı yok."
            If Content Is Nothing Then Return "Hata! " & strAd & " dosyasının içeriği gelmedi."
            Dim klasor As String = Path.Combine(VeriKlasoru(), "output", "upload")
            Directory.CreateDirectory(klasor)
            File.WriteAllBytes(Path.Combine(klasor, strAd), Content)
            Return strAd
        End Function

        ' Writes one count document: every dsSayim line into count_lines, every dsSayimMikro row into count_results.
        Private Shared Function SayimYaz(ByVal strKaynak As String, ByVal dsSayim As DataSet, ByVal dsSayimMikro As DataSet) As String
            Dim satirlar As List(Of DataRow) = SayimSatirlari(dsSayim)
            If satirlar.Count = 0 Then Return "Hata! Sayım satırı yok."
            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                Dim evrakNo As Integer = CInt(SqlDeger(cn, "SELECT IFNULL(MAX(doc_no), 0) + 1 FROM count_lines"))
                For Each row As DataRow In satirlar
                    If SqlDeger(cn, "SELECT name FROM depots WHERE depot_no = @DEPO", SayimParametreleri(row)) Is Nothing Then
                        Return "Hata! " & Convert.ToString(row("@DEPO")) & " no'lu depo bulunamadı."
                    End If
                    SqlCalistir(cn, "INSERT INTO count_lines (doc_no, source, depot_no, shelf_code, count_no, barcode, item_code, lot_code, lot_no, unit_index, counted_qty, base_qty, user_no, created) " &
                                    "VALUES (@BELGENO, @KAYNAK, @DEPO, IFNULL(@RAFKODU, ''), @SAYIMNO, @BARKOD, @STOKKODU, IFNULL(@PARTIKODU, ''), IFNULL(@LOTNO, 0), " &
                                    "@SAYIMBIRIM, @SAYIMMIKTAR, @MIKTAR1, @USERNO, IFNULL(@CRDATE, datetime('now', 'localtime')))",
                                SayimParametreleri(row, "@BELGENO", evrakNo, "@KAYNAK", strKaynak))
                Next
                Dim sonuclar As List(Of DataRow) = SayimSatirlari(dsSayimMikro)
                For i As Integer = 0 To sonuclar.Count - 1
                    SqlCalistir(cn, "INSERT INTO count_results (doc_no, line_no, count_date, depot_no, shelf_code, item_code, lot_code, lot_no, qty, user_no) " &
                                    "VALUES (@BELGENO, @SIRA, IFNULL(@SAYIMTARIHI, date('now', 'localtime')), @DEPONO, IFNULL(@RAFKODU, ''), @STOKKODU, IFNULL(@PARTIKODU, ''), " &
                                    "IFNULL(@LOTNO, 0), @MIKTAR, @USERNO)",
                                SayimParametreleri(sonuclar(i), "@BELGENO", evrakNo, "@SIRA", i + 1))
                Next
                tr.Commit()
                Return evrakNo.ToString()
            End Using
        End Function

        ' sp_EB_KullaniciDepoMiktar2 as the client reads it: its rows (KODU, ADI, DEPO, MIKTAR; by item, then depot) become one
        ' row per item with one column per depot, named by the depot (SQLite has no dynamic pivot).
        Friend Shared Function DepoKolonlari(ByVal ds As DataSet) As DataSet
            Dim dt As New DataTable("Table")
            dt.Columns.Add("KODU", GetType(String))
            dt.Columns.Add("ADI", GetType(String))
            For Each row As DataRow In ds.Tables(0).Rows
                If Not dt.Columns.Contains(CStr(row("DEPO"))) Then dt.Columns.Add(CStr(row("DEPO")), GetType(Double))
                If dt.Rows.Count = 0 OrElse Not row("KODU").Equals(dt.Rows(dt.Rows.Count - 1)("KODU")) Then dt.Rows.Add(row("KODU"), row("ADI"))
                dt.Rows(dt.Rows.Count - 1)(CStr(row("DEPO"))) = row("MIKTAR")
            Next
            ds.Tables.Clear()
            ds.Tables.Add(dt)
            ds.AcceptChanges()
            Return ds
        End Function

        ' The rows of the first table (none when the DataSet is missing or empty).
        Private Shared Function SayimSatirlari(ByVal ds As DataSet) As List(Of DataRow)
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return New List(Of DataRow)
            Return ds.Tables(0).Rows.Cast(Of DataRow)().Where(Function(r) r.RowState <> DataRowState.Deleted).ToList()
        End Function

        ' The extra pairs, then the row's values as name, value pairs under their column names ("@DEPO", or "DEPO" bound as
        ' @DEPO); a name given twice binds its first value.
        Private Shared Function SayimParametreleri(ByVal row As DataRow, ByVal ParamArray ekler() As Object) As Object()
            Dim pairs As New List(Of Object)(ekler)
            For Each column As DataColumn In row.Table.Columns
                pairs.Add(column.ColumnName)
                pairs.Add(If(IsDBNull(row(column)), Nothing, row(column)))
            Next
            Return pairs.ToArray()
        End Function

    End Class

End Namespace
