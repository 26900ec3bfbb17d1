' Stand-in of the FENBEDOR_WS server's web host (IIS): serves Service.asmx through ASP.NET on 127.0.0.1.
' Start: mono bin/ServiceHost.exe <port> [<dataDir>]   (dataDir default: <root>/data, root = the folder of Service.asmx)
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Web
Imports System.Web.Hosting
Imports Mono.Data.Sqlite
Imports Mono.Unix
Imports Mono.Unix.Native

Namespace StandIn

    Public Module Host

        Public Sub Main(ByVal args() As String)
            If args.Length < 1 Then
                Console.Error.WriteLine("usage: ServiceHost.exe <port> [<dataDir>]")
                Environment.Exit(2)
            End If
            Dim root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ".."))
            Dim dataDir As String = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(root, "data")))
            VeritabaniKur(root, dataDir)

            Dim gateway As Gateway = CType(ApplicationHost.CreateApplicationHost(GetType(Gateway), "/", root), Gateway)
            Dim url As String = gateway.Baslat(CInt(args(0)), root, dataDir)
            Console.WriteLine("listening on " & url)
            Console.Out.Flush()

            UnixSignal.WaitAny(New UnixSignal() {New UnixSignal(Signum.SIGINT), New UnixSignal(Signum.SIGTERM)})
            gateway.Durdur()
            Environment.Exit(0)
        End Sub

        ' Makes <dataDir>/stand-in.db fresh from schema.sql and seed.sql, and the output folders.
        Private Sub VeritabaniKur(ByVal root As String, ByVal dataDir As String)
            For Each kind As String In New String() {"print", "mail", "upload"}
                Directory.CreateDirectory(Path.Combine(dataDir, "output", kind))
            Next
            Dim db As String = Path.Combine(dataDir, "stand-in.db")
            For Each f As String In New String() {db, db & "-journal", db & "-wal", db & "-shm"}
                If File.Exists(f) Then File.Delete(f)
            Next
            Using cn As New SqliteConnection("Data Source=" & db & ";Version=3")
                cn.Open()
                For Each script As String In New String() {"schema.sql", "seed.sql"}
                    Dim scriptFile As String = Path.Combine(root, script)
                    If Not File.Exists(scriptFile) Then Continue For
                    Using tr As SqliteTransaction = cn.BeginTransaction(), cmd As New SqliteCommand(File.ReadAllText(scriptFile), cn)
                        cmd.ExecuteNonQuery()
                        tr.Commit()
                    End Using
                Next
                Using cmd As New SqliteCommand("PRAGMA journal_mode=WAL", cn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

    End Module

    ' Lives in the ASP.NET application domain: listens on 127.0.0.1 and hands each request to HttpRuntime.
    Public Class Gateway
        Inherits MarshalByRefObject

        Private listener As HttpListener
        Private root As String

        Public Overrides Function InitializeLifetimeService() As Object
            Return Nothing
        End Function

        Public Function Baslat(ByVal port As Integer, ByVal root As String, ByVal dataDir As String) As String
            Me.root = root
            AppDomain.CurrentDomain.SetData("StandIn.DataDir", dataDir)
            Dim url As String = String.Format("http://127.0.0.1:{0}/", port)
            listener = New HttpListener()
            listener.Prefixes.Add(url)
            listener.Start()
            Dim t As New Thread(AddressOf Dinle)
            t.IsBackground = True
            t.Start()
            Return url
        End Function

        Public Sub Durdur()
            listener.Close()
        End Sub

        Private Sub Dinle()
            Do
                Dim context As HttpListenerContext
                Try
                    context = listener.GetContext()
                Catch ex As Exception
                    Exit Do
                End Try
                ThreadPool.QueueUserWorkItem(AddressOf Isle, context)
            Loop
        End Sub

        Private Sub Isle(ByVal state As Object)
            Dim context As HttpListenerContext = CType(state, HttpListenerContext)
            Try
                If context.Request.Url.AbsolutePath.StartsWith("/update/", StringComparison.OrdinalIgnoreCase) Then
                    DosyaGonder(context)
                Else
                    HttpRuntime.ProcessRequest(New ListenerWorkerRequest(context, root))
                End If
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString())
                Try
                    context.Response.StatusCode = 500
                    context.Response.Close()
                Catch
                End Try
            End Try
        End Sub

        ' GET /update/<file>: a plain file from <root>/update (the address GetUpdateUrl gives).
        Private Sub DosyaGonder(ByVal context As HttpListenerContext)
            Dim folder As String = Path.Combine(root, "update") & Path.DirectorySeparatorChar
            Dim target As String = Path.GetFullPath(Path.Combine(folder, Uri.UnescapeDataString(context.Request.Url.AbsolutePath.Substring(8))))
            If target.StartsWith(folder) AndAlso File.Exists(target) Then
                Dim bytes() As Byte = File.ReadAllBytes(target)
                context.Response.ContentType = "application/octet-stream"
                context.Response.ContentLength64 = bytes.Length
                context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        End Sub

    End Class

    ' One request for ASP.NET over an HttpListenerContext; /<FIRM>_WS/Service.asmx is served as /Service.asmx.
    Friend Class ListenerWorkerRequest
        Inherits HttpWorkerRequest

        Private ReadOnly context As HttpListenerContext
        Private ReadOnly root As String
        Private ReadOnly filePath As String
        Private ReadOnly pathInfo As String
        Private ReadOnly body() As Byte
        Private ReadOnly output As New MemoryStream()
        Private ReadOnly headers As New List(Of KeyValuePair(Of String, String))
        Private status As Integer = 200
        Private statusText As String = "OK"

        Public Sub New(ByVal context As HttpListenerContext, ByVal root As String)
            Me.context = context
            Me.root = root
            ' A leading /<name>_WS segment before /Service.asmx is cut off, so the service runs as
            ' the root application (see GetAppPath) rather than in an IIS virtual directory of
            ' that name; for example, /X_WS/Service.asmx/Op becomes file path /Service.asmx with
            ' path info /Op.
            Dim uriPath As String = Regex.Replace(Uri.UnescapeDataString(context.Request.Url.AbsolutePath), "^/[^/]+_WS(?=/Service\.asmx)", "", RegexOptions.IgnoreCase)
            Dim i As Integer = uriPath.IndexOf(".asmx/", StringComparison.OrdinalIgnoreCase)
            filePath = If(i < 0, uriPath, uriPath.Substring(0, i + 5))
            pathInfo = If(i < 0, "", uriPath.Substring(i + 5))
            Using ms As New MemoryStream()
                context.Request.InputStream.CopyTo(ms)
                body = ms.ToArray()
            End Using
        End Sub

        Public Overrides Function GetUriPath() As String
            Return filePath & pathInfo
        End Function
        Public Overrides Function GetQueryString() As String
            Return context.Request.Url.Query.TrimStart("?"c)
        End Function
        Public Overrides Function GetRawUrl() As String
            Return GetUriPath() & context.Request.Url.Query
        End Function
        Public Overrides Function GetHttpVerbName() As String
            Return context.Request.HttpMethod
        End Function
        Public Overrides Function GetHttpVersion() As String
            Return "HTTP/" & context.Request.ProtocolVersion.ToString(2)
        End Function
        Public Overrides Function GetRemoteAddress() As String
            Return context.Request.RemoteEndPoint.Address.ToString()
        End Function
        Public Overrides Function GetRemotePort() As Integer
            Return context.Request.RemoteEndPoint.Port
        End Function
        Public Overrides Function GetLocalAddress() As String
            Return context.Request.LocalEndPoint.Address.ToString()
        End Function
        Public Overrides Function GetLocalPort() As Integer
            Return context.Request.LocalEndPoint.Port
        End Function
        Public Overrides Function GetServerName() As String
            Return context.Request.Url.Host
        End Function
        Public Overrides Function GetAppPath() As String
            Return "/"
        End Function
        Public Overrides Function GetAppPathTranslated() As String
            Return root & Path.DirectorySeparatorChar
        End Function
        Public Overrides Function GetFilePath() As String
            Return filePath
        End Function
        Public Overrides Function GetFilePathTranslated() As String
            Return MapPath(filePath)
        End Function
        Public Overrides Function GetPathInfo() As String
            Return pathInfo
        End Function
        Public Overrides Function MapPath(ByVal virtualPath As String) As String
            Return Path.Combine(root, virtualPath.TrimStart("/"c).Replace("/"c, Path.DirectorySeparatorChar))
        End Function
        Public Overrides Function GetKnownRequestHeader(ByVal index As Integer) As String
            Return context.Request.Headers(GetKnownRequestHeaderName(index))
        End Function
        Public Overrides Function GetUnknownRequestHeader(ByVal name As String) As String
            Return context.Request.Headers(name)
        End Function
        Public Overrides Function GetUnknownRequestHeaders() As String()()
            Dim list As New List(Of String())
            For Each name As String In context.Request.Headers.AllKeys
                If GetKnownRequestHeaderIndex(name) < 0 Then list.Add(New String() {name, context.Request.Headers(name)})
            Next
            Return list.ToArray()
        End Function
        Public Overrides Function GetPreloadedEntityBody() As Byte()
            Return body
        End Function
        Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
            Return True
        End Function
        Public Overrides Function GetTotalEntityBodyLength() As Integer
            Return body.Length
        End Function
        ''' <summary>
        ''' This always returns 0 because the whole body was read in the constructor and handed over
        ''' as preloaded, whereas the IIS worker request can read further body chunks here.
        ''' </summary>
        Public Overrides Function ReadEntityBody(ByVal buffer() As Byte, ByVal size As Integer) As Integer
            Return 0
        End Function

        Public Overrides Sub SendStatus(ByVal statusCode As Integer, ByVal statusDescription As String)
            status = statusCode
            statusText = statusDescription
        End Sub
        Public Overrides Sub SendKnownResponseHeader(ByVal index As Integer, ByVal value As String)
            headers.Add(New KeyValuePair(Of String, String)(GetKnownResponseHeaderName(index), value))
        End Sub
        Public Overrides Sub SendUnknownResponseHeader(ByVal name As String, ByVal value As String)
            headers.Add(New KeyValuePair(Of String, String)(name, value))
        End Sub
        Public Overrides Sub SendResponseFromMemory(ByVal data() As Byte, ByVal length As Integer)
            output.Write(data, 0, length)
        End Sub
        Public Overrides Sub SendResponseFromFile(ByVal filename As String, ByVal offset As Long, ByVal length As Long)
            Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read)
                fs.Position = offset
                Dim data(CInt(If(length < 0, fs.Length - offset, length)) - 1) As Byte
                fs.Read(data, 0, data.Length)
                output.Write(data, 0, data.Length)
            End Using
        End Sub
        Public Overrides Sub SendResponseFromFile(ByVal handle As IntPtr, ByVal offset As Long, ByVal length As Long)
            ' Sending a file by OS handle is not supported here, unlike the IIS worker request;
            ' only the file-name overload above works, and it reads the whole range into memory
            ' first.
            Throw New NotSupportedException()
        End Sub
        ''' <summary>
        ''' The body is empty, so nothing reaches the client until EndOfRequest, whereas under IIS a
        ''' flush sends the buffered output at once; a long answer arrives here in one piece.
        ''' </summary>
        Public Overrides Sub FlushResponse(ByVal finalFlush As Boolean)
        End Sub

        ' The whole answer goes out at the end, with its length.
        Public Overrides Sub EndOfRequest()
            Dim response As HttpListenerResponse = context.Response
            Try
                response.StatusCode = status
                response.StatusDescription = statusText
                For Each header As KeyValuePair(Of String, String) In headers
                    Select Case header.Key.ToLowerInvariant()
                        Case "content-type"
                            response.ContentType = header.Value
                        ' ASP.NET's length, encoding and connection headers are dropped because
                        ' the answer always goes out with a Content-Length taken from the buffered
                        ' output, never chunked as IIS may send it.
                        Case "content-length", "transfer-encoding", "connection", "keep-alive", "date", "server"
                        Case Else
                            response.AppendHeader(header.Key, header.Value)
                    End Select
                Next
                response.ContentLength64 = output.Length
                output.WriteTo(response.OutputStream)
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString())
            Finally
                response.Close()
            End Try
        End Sub

    End Class

End Namespace
