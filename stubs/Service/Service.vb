' Stand-in of the FENBEDOR_WS server: the core of its Service.asmx web service (procedures, clock, ini, update,
' print and mail) and the database helpers the areas' Service.<Area>.vb files use. Data: SQLite <dataDir>/stand-in.db.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Web
Imports System.Web.Services
Imports System.Xml.Serialization
Imports Mono.Data.Sqlite

Namespace StandIn

    <WebService(Namespace:="http://tempuri.org/"), XmlInclude(GetType(Object()))>
    Partial Public Class Service
        Inherits WebService

        Private Shared ciktiSira As Integer

        <WebMethod()>
        Public Function Kayit_Oku(ByVal strSp As String, ByVal strParamList As String, ByVal objParamVal() As Object) As DataSet
            Return ProsedurCalistir(strSp, strParamList, objParamVal)
        End Function

        <WebMethod()>
        Public Function Kayit_EkleGuncelleSil(ByVal strSp As String, ByVal strParamList As String, ByVal objParamVal() As Object) As DataSet
            Return ProsedurCalistir(strSp, strParamList, objParamVal)
        End Function

        ' The first value of the procedure's first row, as text ("" when it gives no row).
        <WebMethod()>
        Public Function Kayit_EkleGuncelleSil1(ByVal strSp As String, ByVal strParamList As String, ByVal objParamVal() As Object) As String
            Dim ds As DataSet = ProsedurCalistir(strSp, strParamList, objParamVal)
            If ds Is Nothing Then Return Nothing
            If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Return ""
            Return DegerYazi(ds.Tables(0).Rows(0)(0))
        End Function

        <WebMethod()>
        Public Function ServerSaati() As Date
            Return Now
        End Function

        ' The count date: today on the server.
        <WebMethod()>
        Public Function SayimTarihi() As Date
            Return Today
        End Function

        ' "<db>|<firm no>|<year>" of the database the server is set up for (erp_databases, is_default = 1).
        <WebMethod()>
        Public Function IniFileOku() As String
            Dim dt As DataTable = SqlOku("SELECT db_name, firm_no, year FROM erp_databases WHERE is_default = 1 LIMIT 1")
            If dt.Rows.Count = 0 Then Return ""
            Return String.Format("{0}|{1}|{2}", dt.Rows(0)("db_name"), dt.Rows(0)("firm_no"), dt.Rows(0)("year"))
        End Function

        ' A newer version of the app for that platform/processor in app_versions makes IsAvailable true.
        <WebMethod()>
        Public Function GetUpdateInfo(ByVal name As String, ByVal platform As String, ByVal arch As String, ByVal maj As Integer, ByVal min As Integer, ByVal bld As Integer) As UpdateInfo
            Dim info As New UpdateInfo()
            Dim dt As DataTable = SqlOku("SELECT major, minor, build, url FROM app_versions WHERE app = @NAME AND platform = @PLATFORM AND processor = @ARCH ORDER BY major DESC, minor DESC, build DESC LIMIT 1",
                                         "@NAME", name, "@PLATFORM", platform, "@ARCH", arch)
            If dt.Rows.Count = 0 Then Return info
            Dim row As DataRow = dt.Rows(0)
            Dim newest As New Version(CInt(row("major")), CInt(row("minor")), CInt(row("build")))
            info.newVersion = newest.ToString()
            info.Url = If(CStr(row("url")).StartsWith("http"), CStr(row("url")), GetUpdateUrl() & CStr(row("url")))
            info.IsAvailable = newest > New Version(maj, min, bld)
            Return info
        End Function

        ' Address of the folder the host serves from <root>/update/.
        <WebMethod()>
        Public Function GetUpdateUrl() As String
            Return String.Format("http://{0}/update/", Context.Request.Headers("Host"))
        End Function

        ' Prints (writes to output/print) the report with the client's rows.
        <WebMethod()>
        Public Function RaporCrystal1(ByVal dt As DataTable, ByVal strReportName As String, ByVal strParamList As String, ByVal CURRENT_PRINTER As String, ByVal intCopy As Integer, ByVal objParam() As Object) As String
            Dim text As New StringBuilder(RaporYazi(strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam))
            text.AppendLine("SATIRLAR:")
            If dt IsNot Nothing Then
                Dim names As New List(Of String)
                For Each column As DataColumn In dt.Columns
                    names.Add(column.ColumnName)
                Next
                text.AppendLine(String.Join(vbTab, names))
                For Each row As DataRow In dt.Rows
                    Dim values As New List(Of String)
                    For Each value As Object In row.ItemArray
                        values.Add(DegerYazi(value))
                    Next
                    text.AppendLine(String.Join(vbTab, values))
                Next
            End If
            CiktiYaz("print", strReportName, text.ToString())
            Return ""
        End Function

        ' Prints (writes to output/print) the report; "" = printed.
        <WebMethod()>
        Public Function RaporCrystal_2(ByVal strReportName As String, ByVal strParamList As String, ByVal CURRENT_PRINTER As String, ByVal intCopy As Integer, ByVal objParam() As Object) As String
            CiktiYaz("print", strReportName, RaporYazi(strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam))
            Return ""
        End Function

        <WebMethod()>
        Public Function MailGonder(ByVal strFrom As String, ByVal strTo() As String, ByVal strSubject As String, ByVal strMessage As String, ByVal fileList() As String) As Boolean
            Return MailYaz(strFrom, If(strTo Is Nothing, "", String.Join(";", strTo)), strSubject, strMessage, fileList)
        End Function

        <WebMethod()>
        Public Function MailGonder_2(ByVal strFrom As String, ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String, ByVal fileList() As String) As Boolean
            Return MailYaz(strFrom, strTo, strSubject, strMessage, fileList)
        End Function

        Private Function MailYaz(ByVal strFrom As String, ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String, ByVal fileList() As String) As Boolean
            Dim text As New StringBuilder()
            text.AppendLine("FROM: " & strFrom)
            text.AppendLine("TO: " & strTo)
            text.AppendLine("SUBJECT: " & strSubject)
            text.AppendLine("FILES: " & If(fileList Is Nothing, "", String.Join(";", fileList)))
            text.AppendLine()
            text.Append(strMessage)
            CiktiYaz("mail", strSubject, text.ToString())
            Return True
        End Function

        Private Function RaporYazi(ByVal strReportName As String, ByVal strParamList As String, ByVal CURRENT_PRINTER As String, ByVal intCopy As Integer, ByVal objParam() As Object) As String
            Dim text As New StringBuilder()
            text.AppendLine("RAPOR: " & strReportName)
            text.AppendLine("YAZICI: " & CURRENT_PRINTER)
            text.AppendLine("KOPYA: " & intCopy)
            Dim names() As String = If(strParamList, "").Split("|"c)
            Dim count As Integer = Math.Max(names.Length, If(objParam Is Nothing, 0, objParam.Length))
            For i As Integer = 0 To count - 1
                Dim value As Object = If(objParam IsNot Nothing AndAlso i < objParam.Length, objParam(i), Nothing)
                text.AppendLine(String.Format("PARAMETRE {0} = {1}", If(i < names.Length, names(i), "?"), DegerYazi(value)))
            Next
            Return text.ToString()
        End Function

        ' ---- Shared helpers for every area's Service.<Area>.vb ----

        ' Data folder of this run (the host's <dataDir>): stand-in.db and output/.
        Friend Shared Function VeriKlasoru() As String
            Dim dir As Object = AppDomain.CurrentDomain.GetData("StandIn.DataDir")
            Return If(dir Is Nothing, Path.Combine(HttpRuntime.AppDomainAppPath, "data"), CStr(dir))
        End Function

        ' An open connection to the stand-in database (caller disposes; use it for a transaction of several statements).
        Friend Shared Function Baglan() As SqliteConnection
            Dim cn As New SqliteConnection("Data Source=" & Path.Combine(VeriKlasoru(), "stand-in.db") & ";Version=3")
            cn.Open()
            Using cmd As New SqliteCommand("PRAGMA busy_timeout = 30000", cn)
                cmd.ExecuteNonQuery()
            End Using
            Return cn
        End Function

        ' Runs procedures/<strSp>.sql with the "|"-split names bound to objParamVal by position; Nothing if there is no such file.
        Friend Function ProsedurCalistir(ByVal strSp As String, ByVal strParamList As String, ByVal objParamVal() As Object) As DataSet
            If String.IsNullOrEmpty(strSp) OrElse strSp.IndexOfAny(New Char() {"/"c, "\"c}) >= 0 OrElse strSp.StartsWith(".") Then Return Nothing
            Dim file As String = Path.Combine(HttpRuntime.AppDomainAppPath, "procedures", strSp & ".sql")
            If Not IO.File.Exists(file) Then Return Nothing
            Dim pairs As New List(Of Object)
            Dim names() As String = If(strParamList, "").Split("|"c)
            For i As Integer = 0 To names.Length - 1
                If names(i).Trim() = "" Then Continue For
                pairs.Add(names(i).Trim())
                pairs.Add(If(objParamVal IsNot Nothing AndAlso i < objParamVal.Length, objParamVal(i), Nothing))
            Next
            Try
                Dim ds As DataSet = SqlDataSet(IO.File.ReadAllText(file), pairs.ToArray())
                Return If(strSp = "sp_EB_KullaniciDepoMiktar2", DepoKolonlari(ds), ds)
            Catch ex As Exception
                Console.Error.WriteLine(strSp & ": " & ex.Message)
                Throw
            End Try
        End Function

        ' Runs a script (several statements) in one transaction; every statement that yields columns becomes the next table.
        Friend Shared Function SqlDataSet(ByVal sql As String, ByVal ParamArray pairs() As Object) As DataSet
            Using cn As SqliteConnection = Baglan(), tr As SqliteTransaction = cn.BeginTransaction()
                Dim ds As DataSet = SqlDataSet(cn, sql, pairs)
                tr.Commit()
                Return ds
            End Using
        End Function

        ' The same on an open connection (joins its transaction).
        Friend Shared Function SqlDataSet(ByVal cn As SqliteConnection, ByVal sql As String, ByVal ParamArray pairs() As Object) As DataSet
            Dim ds As New DataSet()
            Using cmd As SqliteCommand = Komut(cn, sql, pairs), reader As SqliteDataReader = cmd.ExecuteReader()
                Do
                    If reader.FieldCount > 0 Then ds.Tables.Add(TabloOku(reader, If(ds.Tables.Count = 0, "Table", "Table" & ds.Tables.Count)))
                Loop While reader.NextResult()
            End Using
            ds.AcceptChanges()
            Return ds
        End Function

        ' The first result of a query as a table (empty table if the SQL gives none); pairs = name, value, name, value...
        Friend Shared Function SqlOku(ByVal sql As String, ByVal ParamArray pairs() As Object) As DataTable
            Dim ds As DataSet = SqlDataSet(sql, pairs)
            Return If(ds.Tables.Count = 0, New DataTable("Table"), ds.Tables(0))
        End Function

        ' The same on an open connection (joins its transaction).
        Friend Shared Function SqlOku(ByVal cn As SqliteConnection, ByVal sql As String, ByVal ParamArray pairs() As Object) As DataTable
            Dim ds As DataSet = SqlDataSet(cn, sql, pairs)
            Return If(ds.Tables.Count = 0, New DataTable("Table"), ds.Tables(0))
        End Function

        ' Runs SQL that changes rows; returns the number of rows changed.
        Friend Shared Function SqlCalistir(ByVal sql As String, ByVal ParamArray pairs() As Object) As Integer
            Using cn As SqliteConnection = Baglan()
                Return SqlCalistir(cn, sql, pairs)
            End Using
        End Function

        ' The same on an open connection (joins its transaction).
        Friend Shared Function SqlCalistir(ByVal cn As SqliteConnection, ByVal sql As String, ByVal ParamArray pairs() As Object) As Integer
            Using cmd As SqliteCommand = Komut(cn, sql, pairs)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ' The first value of the first row (Nothing if no row), e.g. a new number: SELECT IFNULL(MAX(NO), 0) + 1 FROM ...
        Friend Shared Function SqlDeger(ByVal sql As String, ByVal ParamArray pairs() As Object) As Object
            Using cn As SqliteConnection = Baglan()
                Return SqlDeger(cn, sql, pairs)
            End Using
        End Function

        ' The same on an open connection (joins its transaction).
        Friend Shared Function SqlDeger(ByVal cn As SqliteConnection, ByVal sql As String, ByVal ParamArray pairs() As Object) As Object
            Dim dt As DataTable = SqlOku(cn, sql, pairs)
            Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0))
        End Function

        ' Writes one output file <dataDir>/output/<kind>/<time>_<seq>_<name>.txt; returns its full path.
        Friend Shared Function CiktiYaz(ByVal kind As String, ByVal name As String, ByVal text As String) As String
            Dim folder As String = Path.Combine(VeriKlasoru(), "output", kind)
            Directory.CreateDirectory(folder)
            Dim safe As String = Regex.Replace(If(name, ""), "[^\w.-]+", "_")
            If safe.Length > 60 Then safe = safe.Substring(0, 60)
            Dim file As String = Path.Combine(folder, String.Format("{0:yyyyMMdd-HHmmss-fff}_{1:0000}_{2}.txt", Now, Interlocked.Increment(ciktiSira), safe))
            IO.File.WriteAllText(file, text, New UTF8Encoding(False))
            Return file
        End Function

        ' A value as the output files show it (dates as yyyy-MM-dd HH:mm:ss, numbers invariant).
        Friend Shared Function DegerYazi(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End Function

        ' A command with the pairs bound (name without "@" gets one; Nothing binds NULL); any other @NAME in the SQL binds NULL.
        Private Shared Function Komut(ByVal cn As SqliteConnection, ByVal sql As String, ByVal pairs() As Object) As SqliteCommand
            Dim cmd As New SqliteCommand(sql, cn)
            Dim bound As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To pairs.Length - 2 Step 2
                Dim name As String = CStr(pairs(i))
                If Not name.StartsWith("@") Then name = "@" & name
                If bound.Add(name) Then cmd.Parameters.Add(New SqliteParameter(name, If(pairs(i + 1), DBNull.Value)))
            Next
            For Each m As Match In Regex.Matches(sql, "@[\p{L}\p{N}_]+")
                If bound.Add(m.Value) Then cmd.Parameters.Add(New SqliteParameter(m.Value, DBNull.Value))
            Next
            Return cmd
        End Function

        ' Reads one result set: integers come as Int32 when they fit (as SQL Server's int), REAL as Double, date text of
        ' an expression (no declared type, e.g. datetime('now','localtime')) as DateTime.
        Private Shared Function TabloOku(ByVal reader As SqliteDataReader, ByVal tableName As String) As DataTable
            Dim dt As New DataTable(tableName)
            Dim count As Integer = reader.FieldCount
            Dim types(count - 1) As Type
            Dim declared(count - 1) As Boolean
            For i As Integer = 0 To count - 1
                Try
                    types(i) = reader.GetFieldType(i)
                    declared(i) = reader.GetDataTypeName(i) <> ""
                Catch ex As Exception
                    types(i) = GetType(Object)
                End Try
            Next
            Dim rows As New List(Of Object())
            While reader.Read()
                Dim values(count - 1) As Object
                reader.GetValues(values)
                rows.Add(values)
            End While
            For i As Integer = 0 To count - 1
                Dim seen As Type = Nothing
                Dim fits As Boolean = True
                Dim dates As Boolean = Not declared(i)
                For Each values As Object() In rows
                    Dim value As Object = values(i)
                    If value Is Nothing OrElse IsDBNull(value) Then Continue For
                    If TypeOf value Is Long AndAlso (CLng(value) > Integer.MaxValue OrElse CLng(value) < Integer.MinValue) Then fits = False
                    If Not (TypeOf value Is String AndAlso Regex.IsMatch(CStr(value), "^\d{4}-\d\d-\d\d( \d\d:\d\d(:\d\d(\.\d+)?)?)?$")) Then dates = False
                    If seen Is Nothing Then
                        seen = value.GetType()
                    ElseIf seen IsNot value.GetType() Then
                        seen = If(IsNumber(seen) AndAlso IsNumber(value.GetType()), GetType(Double), GetType(String))
                    End If
                Next
                Dim t As Type = types(i)
                If t Is Nothing OrElse t Is GetType(Object) OrElse (seen IsNot Nothing AndAlso seen IsNot t AndAlso Not (IsNumber(seen) AndAlso IsNumber(t))) Then t = If(seen, GetType(String))
                If seen Is GetType(Double) AndAlso IsNumber(t) Then t = GetType(Double)
                If t Is GetType(String) AndAlso dates AndAlso seen IsNot Nothing Then t = GetType(Date)
                If t Is GetType(Long) AndAlso fits Then t = GetType(Integer)
                If t Is GetType(Single) Then t = GetType(Double)
                Dim columnName As String = reader.GetName(i)
                Dim n As Integer = 1
                While dt.Columns.Contains(columnName)
                    columnName = reader.GetName(i) & n
                    n += 1
                End While
                dt.Columns.Add(columnName, t)
            Next
            For Each values As Object() In rows
                For i As Integer = 0 To count - 1
                    If values(i) Is Nothing OrElse IsDBNull(values(i)) Then
                        values(i) = DBNull.Value
                    ElseIf values(i).GetType() IsNot dt.Columns(i).DataType Then
                        values(i) = Convert.ChangeType(values(i), dt.Columns(i).DataType, CultureInfo.InvariantCulture)
                    End If
                Next
                dt.Rows.Add(values)
            Next
            Return dt
        End Function

        Private Shared Function IsNumber(ByVal t As Type) As Boolean
            Return t Is GetType(Long) OrElse t Is GetType(Integer) OrElse t Is GetType(Short) OrElse t Is GetType(Byte) OrElse t Is GetType(Double) OrElse t Is GetType(Single) OrElse t Is GetType(Decimal)
        End Function

    End Class

    ' The answer of GetUpdateInfo (same shape as the client's EWS.UpdateInfo).
    <XmlType([Namespace]:="http://tempuri.org/")>
    Public Class UpdateInfo
        Public Url As String
        Public IsAvailable As Boolean
        Public newVersion As String
    End Class

End Namespace
