' Test harness: starts the stand-in service (stubs/Service) with a fresh database, signs in through the
' program's own frm_Giris, opens screens from frm_Main1's menu, answers and records message boxes.
Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestOrtam
    Public VeriKlasoru As String
    Public ServisUrl As String
    ''' <summary>Texts of the message boxes the program showed, in order.</summary>
    Public ReadOnly Mesajlar As New List(Of String)
    ''' <summary>Answers for the next message boxes; when empty, Yes or OK.</summary>
    Public ReadOnly Cevaplar As New Queue(Of DialogResult)
    Private ReadOnly mobjModal As New Dictionary(Of String, Action(Of Form))
    Private mobjServis As Process
    ' The files under \BACKUP before the first test, path -> contents.
    Private mobjOnceki As Dictionary(Of String, Byte())
    Private WithEvents mobjZamanlayici As Timer

    ''' <summary>Starts a fresh stand-in service and points the program at it (as EBI.ini's URL1 does).</summary>
    Public Sub ServisBaslat()
        ServisDurdur()
        Dim kok As String = IO.Path.GetDirectoryName(GetType(TestOrtam).Assembly.Location)
        Do Until IO.Directory.Exists(IO.Path.Combine(kok, "stubs"))
            kok = IO.Path.GetDirectoryName(kok)
        Loop
        Dim dinleyici As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        dinleyici.Start()
        Dim intPort As Integer = CType(dinleyici.LocalEndpoint, Net.IPEndPoint).Port
        dinleyici.Stop()
        VeriKlasoru = IO.Path.Combine(IO.Path.GetTempPath(), "standin-" & intPort)
        If IO.Directory.Exists(VeriKlasoru) Then IO.Directory.Delete(VeriKlasoru, True)
        Dim psi As New ProcessStartInfo("mono", String.Format("""{0}/stubs/Service/bin/ServiceHost.exe"" {1} ""{2}""", kok, intPort, VeriKlasoru))
        psi.UseShellExecute = False : psi.RedirectStandardOutput = True : psi.RedirectStandardError = True
        psi.EnvironmentVariables("MONO_MANAGED_WATCHER") = "disabled"
        ' The program runs in the device's culture (LANG=tr_TR.UTF-8); the server keeps its own.
        psi.EnvironmentVariables.Remove("LANG")
        If mobjServis Is Nothing Then AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() ServisDurdur()
        If mobjOnceki Is Nothing Then OncekiniSakla() : AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() OncekiniGeriKoy()
        mobjServis = Process.Start(psi)
        Dim hazir As New Threading.ManualResetEvent(False)
        AddHandler mobjServis.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing AndAlso e.Data.StartsWith("listening") Then hazir.Set()
        AddHandler mobjServis.ErrorDataReceived, Sub(s, e) If e.Data IsNot Nothing Then Console.Error.WriteLine("service: " & e.Data)
        mobjServis.BeginOutputReadLine() : mobjServis.BeginErrorReadLine()
        If Not hazir.WaitOne(30000) Then Throw New Exception("stand-in service did not start")

        ServisUrl = String.Format("http://127.0.0.1:{0}/FENBEDOR_WS/Service.asmx", intPort)
        ' The program is installed as start.sh installs it: its build in \BACKUP\FENBEDOR, itself as FENBEDOR.EXE, the name
        ' it reads its version from.
        IO.Directory.CreateDirectory(GetCurrentDirectory())
        For Each strDosya As String In IO.Directory.GetFiles(IO.Path.Combine(kok, "src/bin/Debug/net48"))
            IO.File.Copy(strDosya, GetCurrentDirectory() & "\" & IO.Path.GetFileName(strDosya).Replace("FENBEDOR.exe", "FENBEDOR.EXE"), True)
        Next
        pstrIniFirma = "FENBEDOR" : pstrURL1 = ServisUrl : pstrURL2 = "" : pintEWS = 1
        FenbedorWebService.Url = ServisUrl
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not TypeOf frm Is frm_Status AndAlso Not TypeOf frm Is frm_Status2 Then frm.Dispose()
        Next
        ' A test that reached Application.Exit closed the program's status screens too.
        If frmStatusMessage.IsDisposed Then frmStatusMessage = New frm_Status
        If frmStatusMessage2.IsDisposed Then frmStatusMessage2 = New frm_Status2
        Application.DoEvents()
        Mesajlar.Clear() : Cevaplar.Clear() : mobjModal.Clear()
        mobjZamanlayici = New Timer With {.Interval = 50}
        mobjZamanlayici.Start()
    End Sub

    Public Sub ServisDurdur()
        If mobjServis Is Nothing Then Return
        If Not mobjServis.HasExited Then mobjServis.Kill() : mobjServis.WaitForExit()
        mobjServis = Nothing
        If mobjZamanlayici IsNot Nothing Then mobjZamanlayici.Dispose()
    End Sub

    ' The tests install the program in \BACKUP\FENBEDOR and write its EBI.ini, count databases and updater files there;
    ' when the run ends \BACKUP is put back as it was, so start.sh finds the machine as if the tests had not run.
    Private Function BackupDosyalari() As String()
        Dim strKlasor As String = GetBackUpDirectory().Replace("\", "/")
        If Not IO.Directory.Exists(strKlasor) Then Return New String() {}
        Return IO.Directory.GetFiles(strKlasor, "*", IO.SearchOption.AllDirectories)
    End Function

    Private Sub OncekiniSakla()
        mobjOnceki = BackupDosyalari().ToDictionary(Function(f) f, Function(f) IO.File.ReadAllBytes(f))
    End Sub

    Private Sub OncekiniGeriKoy()
        For Each strDosya As String In BackupDosyalari().Where(Function(f) Not mobjOnceki.ContainsKey(f))
            IO.File.Delete(strDosya)
        Next
        For Each kv As KeyValuePair(Of String, Byte()) In mobjOnceki
            IO.File.WriteAllBytes(kv.Key, kv.Value)
        Next
    End Sub

    ''' <summary>Starts the program's main screen; frm_Giris is answered with this user and password.</summary>
    Public Function GirisYap(Optional ByVal strKullanici As String = "ADMIN", Optional ByVal strSifre As String = "1234") As frm_Main1
        ServisBaslat()
        Modal("frm_Giris", Sub(f)
                               Kontrol(f, "txtKullanici").Text = strKullanici
                               Kontrol(f, "txtSifre").Text = strSifre
                               Tikla(Kontrol(f, "btnTamam"))
                           End Sub)
        Dim frm As New frm_Main1
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Clicks the menu button of this name (the ACIKLAMA of the menu row) and returns the screen it opened.</summary>
    Public Function MenudenAc(ByVal frmMain As frm_Main1, ByVal strMenu As String) As Form
        Dim onceki As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
        Tikla(Kontrol(frmMain, strMenu))
        Application.DoEvents()
        Return Application.OpenForms.Cast(Of Form).Last(Function(f) Not onceki.Contains(f))
    End Function

    ''' <summary>Runs the action on the next modal form of this type name when it appears.</summary>
    Public Sub Modal(ByVal strFormAdi As String, ByVal islem As Action(Of Form))
        mobjModal(strFormAdi) = islem
    End Sub

    ''' <summary>The control of this name anywhere on the form.</summary>
    Public Function Kontrol(ByVal ust As Control, ByVal strAd As String) As Control
        Dim bulunan As Control() = ust.Controls.Find(strAd, True)
        If bulunan.Length = 0 Then Throw New ArgumentException(strAd & " not on " & ust.Name)
        Return bulunan(0)
    End Function

    ''' <summary>Raises the control's Click as a tap does (also for hidden or disabled-looking menu panels).</summary>
    Public Sub Tikla(ByVal ctl As Control)
        Korunan(ctl, "OnClick", EventArgs.Empty)
        Application.DoEvents()
    End Sub

    ''' <summary>A key press on the control: KeyDown, and KeyPress for keys that type a character (Enter too).</summary>
    Public Sub Tus(ByVal ctl As Control, ByVal tus As Keys)
        Dim frm As Form = ctl.FindForm()
        Dim e As New KeyEventArgs(tus)
        If frm IsNot Nothing AndAlso frm IsNot ctl AndAlso frm.KeyPreview Then Korunan(frm, "OnKeyDown", e)
        If Not e.Handled Then Korunan(ctl, "OnKeyDown", e)
        If tus = Keys.Enter Then Korunan(ctl, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        Application.DoEvents()
    End Sub

    ' Quantities are to be typed: the order and receipt screens open with "Miktar otomatik eklensin" ticked and the
    ' quantity panel hidden; Enter on the box (the keypad's toggle) unticks it and shows the panel.
    Public Sub MiktarElle(ByVal frm As Form)
        Assert.False(Kontrol(frm, "pnlMiktar").Visible)
        Tus(Kontrol(frm, "chkMiktar"), Keys.Enter)
        Assert.True(Kontrol(frm, "pnlMiktar").Visible)
    End Sub

    ''' <summary>Types the text into the box and presses Enter, as the barcode scanner does.</summary>
    Public Sub Okut(ByVal ctl As Control, ByVal strMetin As String)
        ctl.Text = strMetin
        Tus(ctl, Keys.Enter)
    End Sub

    Private Sub Korunan(ByVal nesne As Object, ByVal strMetot As String, ByVal arg As Object)
        Dim m As MethodInfo = nesne.GetType().GetMethod(strMetot, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, New Type() {arg.GetType()}, Nothing)
        Try
            m.Invoke(nesne, New Object() {arg})
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    ''' <summary>Rows of a query on the stand-in's database.</summary>
    Public Function Sorgu(ByVal strSql As String, ByVal ParamArray degerler() As Object) As DataTable
        Using cn As New SqliteConnection("Data Source=" & IO.Path.Combine(VeriKlasoru, "stand-in.db"))
            cn.Open()
            Using cmd As New SqliteCommand(strSql, cn)
                For i As Integer = 0 To degerler.Length - 1 Step 2
                    cmd.Parameters.AddWithValue(CStr(degerler(i)), degerler(i + 1))
                Next
                Dim dt As New DataTable
                Using da As New SqliteDataAdapter(cmd)
                    da.Fill(dt)
                End Using
                Return dt
            End Using
        End Using
    End Function

    ''' <summary>Texts of the files the stand-in wrote under output/&lt;tur&gt; (print, mail, upload), in order.</summary>
    Public Function Ciktilar(ByVal strTur As String) As List(Of String)
        Dim klasor As String = IO.Path.Combine(VeriKlasoru, "output", strTur)
        If Not IO.Directory.Exists(klasor) Then Return New List(Of String)
        Return IO.Directory.GetFiles(klasor).OrderBy(Function(f) f).Select(Function(f) IO.File.ReadAllText(f)).ToList()
    End Function

    ' Message boxes and modal screens run their own loop; this timer ticks inside it.
    Private Sub mobjZamanlayici_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mobjZamanlayici.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not frm.Visible Then Continue For
            Dim strAd As String = frm.GetType().Name
            If strAd = "MessageBoxForm" Then
                MesajKutusuKapat(frm)
            ElseIf mobjModal.ContainsKey(strAd) AndAlso frm.Modal Then
                Dim islem As Action(Of Form) = mobjModal(strAd)
                mobjModal.Remove(strAd)
                ' Run after this tick: a timer does not tick again while its own Tick runs.
                frm.BeginInvoke(islem, frm)
            End If
        Next
    End Sub

    Private Sub MesajKutusuKapat(ByVal frm As Form)
        Dim alan As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Mesajlar.Add(CStr(alan.GetValue(frm)))
        Console.WriteLine("MsgBox: " & Mesajlar.Last())
        Dim cevap As DialogResult = If(Cevaplar.Count > 0, Cevaplar.Dequeue(), DialogResult.None)
        ' Mono's message box buttons carry no DialogResult: they are told apart by their text.
        Dim dugmeler As List(Of Button) = frm.Controls.OfType(Of Button)().ToList()
        Dim strMetin As String = If(cevap = DialogResult.No, "No", If(cevap = DialogResult.Cancel, "Cancel", ""))
        Dim secilen As Button = dugmeler.FirstOrDefault(Function(b) strMetin <> "" AndAlso b.Text = strMetin)
        If secilen Is Nothing Then secilen = dugmeler.First()
        secilen.PerformClick()
    End Sub
End Module
