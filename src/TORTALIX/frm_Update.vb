Imports System.Runtime.InteropServices
Imports System.Net
Imports System.IO
Imports TORTALIX.mod_Genel

Namespace TORTALIX
Public Class frm_Update
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The request, response and file stream below are shared by StartUpdate, ResponseReceived and
    ''' OnDataRead, which run on different threads, so each callback picks up where the previous one
    ''' left off.
    ''' </summary>
    Private intEWS As Integer
    Private realSize As Size
    Private m_req As HttpWebRequest
    Private m_resp As HttpWebResponse
    Private m_fs As FileStream
    ''' <summary>
    ''' Reused for every block read, so each block must be written to the file before the next
    ''' BeginRead is issued.
    ''' </summary>
    Private dataBuffer() As Byte
    Private Const DataBlockSize As Integer = 65536
    Private m_Status As String
    Private UpdateUrl As String
    ''' <summary>
    ''' Must be set before the form loads, since Form_Load and StartUpdate read these values
    ''' immediately.
    ''' </summary>
    Friend DownloadDir As String
    Friend UpdateFile As String
    Private pbVal As Integer
    Private maxVal As Integer
    Private strIniPath As String
    Private blnAllDone As Boolean
    Private blnYeni As Boolean
    ''' <summary>
    ''' Member order follows the native SHELLEXECUTEINFO layout; the text members are IntPtr, so any
    ''' string must be placed in native memory before the call.
    ''' </summary>
    Public Class SHELLEXECUTEEX
        Public hwnd As IntPtr
        Public lpVerb As IntPtr
        Public lpFile As IntPtr
        Public lpParameters As IntPtr
        Public lpDirectory As IntPtr
        Public nShow As Integer
        Public hInstApp As IntPtr
        Public lpIDList As IntPtr
        Public lpClass As IntPtr
        Public hkeyClass As IntPtr
        Public hIcon As IntPtr
        Public hProcess As IntPtr
    End Class


    <DllImport("coredll", EntryPoint:="ShellExecuteEx")> _
    Public Shared Function ShellExecute(ByVal ex As SHELLEXECUTEEX) As Integer

    End Function
    <DllImport("coredll", EntryPoint:="LocalAlloc")> _
    Public Shared Function LocalAlloc(ByVal flags As Integer, ByVal _
    size As Integer) As IntPtr

    End Function
    <DllImport("coredll", EntryPoint:="LocalFree")> _
    Public Shared Sub LocalFree(ByVal ptr As IntPtr)

    End Sub
    <DllImport("coredll", EntryPoint:="GetCapture")> _
    Public Shared Function GetCapture() As IntPtr

    End Function
    <DllImport("coredll", EntryPoint:="MoveWindow")> _
    Public Shared Function MoveWindow(ByVal hWnd As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal Repaint As Boolean) As IntPtr

    End Function
    <DllImport("coredll", EntryPoint:="GetWindowLong")> _
    Public Shared Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nItem As Integer) As Integer

    End Function
    <DllImport("coredll", EntryPoint:="SetWindowLong")> _
    Public Shared Sub SetWindowLong(ByVal hWnd As IntPtr, ByVal nItem As Integer, ByVal nValue As Integer)

    End Sub


    Public Const GWL_STYLE As Integer = (-16)
    Public Const GWL_EXSTYLE As Integer = (-20)
    Public Const GWL_USERDATA As Integer = (-21)
    Public Const GWL_ID As Integer = (-12)
    Public Const WS_BORDER As Integer = &H800000
    Public Const WS_CAPTION As Integer = &HC00000

    ''' <summary>
    ''' Runs on the UI thread through Invoke; the label shows bytes received against total, for
    ''' example "65536\200000".
    ''' </summary>
    Public Sub UpdateProgressValue(ByVal sender As Object, ByVal e As EventArgs)
        pbProgress.Value = pbVal
        Me.Label2.Text = String.Format("{0}\{1}", pbVal, maxVal)
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Public Sub SetProgressMax(ByVal sender As Object, ByVal e As EventArgs)
        pbProgress.Maximum = maxVal
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sizes the form first, then fetches the download base from the web service; if that fails the
    ''' form closes before any download starts.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResizeForm()
        Me.Label1.Text = UpdateFile
        Try
            UpdateUrl = FenbedorWebService.GetUpdateUrl
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "URL:" & FenbedorWebService.Url)
            Me.Close()
            Exit Sub
        End Try
        StartUpdate()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Function ShowMessageBox(ByVal msg As String) As System.Windows.Forms.DialogResult
        Return ShowMessageBox(msg, "", 0)
    End Function


    Private Function ShowMessageBox(ByVal msg As String, ByVal caption As String) As System.Windows.Forms.DialogResult
        Return ShowMessageBox(msg, caption, 0)
    End Function


    ''' <summary>
    ''' Passing 0 for buttons means MessageBoxButtons.OK; the form is re-centred once the dialog has
    ''' closed.
    ''' </summary>
    Private Function ShowMessageBox(ByVal msg As String, ByVal caption As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons) As System.Windows.Forms.DialogResult
        Dim returnVal As System.Windows.Forms.DialogResult

        returnVal = MessageBox.Show(msg, caption, buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)

        ResizeForm()

        Return returnVal

    End Function
    ''' <summary>
    ''' Centres the form in the primary working area, at double size when blnYeni is set; for
    ''' example a width of 480 and realSize.Width 200 gives a left edge of (480 - 400) / 2 = 40, and
    ''' the top is offset by the working area's Top.
    ''' </summary>
    Private Sub ResizeForm()
        Dim intLeft, intTop As Integer
        Dim intHWND As IntPtr
        If blnYeni Then

            intLeft = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - realSize.Width * 2) / 2
            intTop = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - realSize.Height * 2) / 2 + System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Top

            ' The device's window calls (coredll) are not on a desktop: the form moves itself.
            Me.Bounds = New Rectangle(intLeft, intTop, realSize.Width * 2, realSize.Height * 2)
        Else
            intLeft = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - realSize.Width) / 2
            intTop = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - realSize.Height) / 2 + System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Top

            ' The device's window calls (coredll) are not on a desktop: the form moves itself.
            Me.Bounds = New Rectangle(intLeft, intTop, realSize.Width, realSize.Height)

        End If

    End Sub

    ''' <summary>
    ''' Reapplies the bounds every time the form regains focus.
    ''' </summary>
    Private Sub frmUpdate_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ResizeForm()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after a complete download; errors while removing the folder are shown,
    ''' but the form still closes.
    ''' </summary>
    Private Sub AllDone(ByVal sender As Object, ByVal e As EventArgs)
        System.Windows.Forms.Application.DoEvents()
        Try
            ' Only for this one update file, the backup subfolder of the same name is deleted
            ' recursively.
            If UpdateFile = "FENBEDOR_GUNCELLEME.exe" Then
                If Directory.Exists(GetBackUpDirectory() & "\FENBEDOR_GUNCELLEME") Then
                    Directory.Delete(GetBackUpDirectory() & "\FENBEDOR_GUNCELLEME", True)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Cursor.Current = Cursors.Default
        Me.Close()
    End Sub


    ' Closes the form after a failed download, releasing the response and the partial file.
    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If m_resp IsNot Nothing Then m_resp.Close()
            ' The colon keeps File.Delete inside the single-line If, so the partial file is
            ' deleted only when a stream was open.
            If m_fs IsNot Nothing Then m_fs.Close() : File.Delete(DownloadDir & "\" & UpdateFile)
        Catch
        End Try
        m_fs = Nothing
        Cursor.Current = Cursors.Default
        Me.Close()
    End Sub

    Private Sub StartUpdate()
        Try
            ' The address is a plain concatenation, so UpdateUrl must end with a path separator
            ' for the file name to form a valid path.
            m_req = CType(HttpWebRequest.Create(UpdateUrl & UpdateFile), HttpWebRequest)
            ' The response arrives on a worker thread in ResponseReceived; this method returns at
            ' once, leaving the wait cursor shown.
            m_req.BeginGetResponse(New AsyncCallback(AddressOf ResponseReceived), Nothing)
            Cursor.Current = Cursors.WaitCursor
        Catch df As Exception
            Cursor.Current = Cursors.Default
            MsgBox(df.Message)
            Me.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Worker-thread callback, which is why every form action goes through Invoke; any failure
    ''' shows the message and routes to CloseForm.
    ''' </summary>
    Public Sub ResponseReceived(ByVal res As IAsyncResult)
        Try
            Try
                m_resp = CType(m_req.EndGetResponse(res), HttpWebResponse)
            Catch webex As WebException
                MsgBox(webex.Message)
                Me.Invoke(New EventHandler(AddressOf CloseForm))
                Exit Sub
            End Try

            ' ReDim gives DataBlockSize + 1 elements, so the buffer always has room for a full
            ' block of DataBlockSize bytes.
            ReDim dataBuffer(DataBlockSize)
            ' Fix truncates the Long length before it is stored as the progress bar maximum.
            maxVal = Fix(m_resp.ContentLength)
            Me.pbProgress.Invoke(New EventHandler(AddressOf SetProgressMax))
            ' FileMode.Create overwrites any earlier copy of the file in DownloadDir.
            m_fs = New FileStream(DownloadDir & "\" & UpdateFile, FileMode.Create)
            m_resp.GetResponseStream().BeginRead(dataBuffer, 0, DataBlockSize, New AsyncCallback(AddressOf OnDataRead), Me)
        Catch er As Exception
            MsgBox(er.Message)
            Me.Invoke(New EventHandler(AddressOf CloseForm))
        End Try
    End Sub


    ''' <summary>
    ''' Each call finishes one read and, if data came back, starts the next, so the download
    ''' proceeds as a chain of callbacks; for 200000 bytes the reads might return 65536, 65536,
    ''' 65536, 3392 and then 0, though a read may return fewer bytes than requested.
    ''' </summary>
    Public Sub OnDataRead(ByVal res As IAsyncResult)
        Dim bytesread As Integer
        Try
            bytesread = m_resp.GetResponseStream.EndRead(res)
            m_fs.Write(dataBuffer, 0, bytesread)
            ' The running total feeds the progress bar; a zero-byte read adds nothing but still
            ' refreshes it.
            pbVal += bytesread
            Me.pbProgress.Invoke(New EventHandler(AddressOf UpdateProgressValue))
            ' A read of zero bytes marks the end of the response stream.
            If (bytesread > 0) Then
                m_resp.GetResponseStream.BeginRead(dataBuffer, 0, DataBlockSize, New AsyncCallback(AddressOf OnDataRead), Me)
            Else
                ' The file and response are closed and the progress reset before AllDone closes
                ' the form on the UI thread.
                m_fs.Close()
                m_fs = Nothing
                m_resp.Close()
                pbVal = 0
                Me.pbProgress.Invoke(New EventHandler(AddressOf UpdateProgressValue))

                Me.Invoke(New EventHandler(AddressOf AllDone))
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Invoke(New EventHandler(AddressOf CloseForm))
        End Try
    End Sub
End Class
End Namespace
