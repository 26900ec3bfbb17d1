Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Net

Namespace TORTALIX
Public Class frm_DepoSayimPLRUpdate
    Inherits System.Windows.Forms.Form

    Dim dBas As DateTime
    Dim dBit As DateTime
    Dim intStok As Integer
    Dim intLot As Integer
    Dim blnIndirHata As Boolean

    Private Sub frm_DepoSayimPLRUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starting the download from the timer tick rather than here lets the form appear before
        ' the blocking download work begins.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Fetches the stock barcode rows through WebServisIslem and inserts them into the local SQL CE
    ''' database one command per row, advancing the progress bar after each row; it has no declared
    ''' return type, so it returns Object, which SqldenIndir converts with CBool.
    ''' </summary>
    Private Function StokBarkodlariIndir()
        dBas = Now
        Try
            Dim ds As DataSet = WebServisIslem(0, "sp_EB_StokLotluBarkodSec", "", Nothing)
            If Not ds Is Nothing Then
                ' maxVal and pbVal are shared with the HTTP download path; they are set before
                ' each Invoke so that the UI-thread handler reads the new values.
                maxVal = ds.Tables(0).Rows.Count
                pbProgress.Invoke(New EventHandler(AddressOf SetProgressMax))
                pbVal = 0
                pbProgress.Invoke(New EventHandler(AddressOf UpdateProgressValue))
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Dim strCmd As String = Cmd_StokInsertCumlesi(ds.Tables(0).Rows(i)("BARKOD"), ds.Tables(0).Rows(i)("STOK"))
                    ' The connection is checked on every row and reopened if it is closed, so the
                    ' loop still runs when the shared ssceconn starts closed.
                    If ssceconn.State = ConnectionState.Closed Then ssceconn.Open()
                    Using cmd As New SqlCeCommand(strCmd, ssceconn)
                        cmd.ExecuteNonQuery()
                    End Using
                    pbVal += 1
                    pbProgress.Invoke(New EventHandler(AddressOf UpdateProgressValue))
                Next
            Else
                Return False
            End If
            dBit = Now
            ' The elapsed time is stored as whole minutes from DateDiff, and it is recorded on
            ' both the success and the failure path.
            intStok = DateDiff(DateInterval.Minute, dBas, dBit)
            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:StokBarkodlariIndir" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            dBit = Now
            intStok = DateDiff(DateInterval.Minute, dBas, dBit)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Follows the same pattern as StokBarkodlariIndir for the lot rows, building each insert from
    ''' STOK, PARTI and SIRA and recording the elapsed minutes in intLot.
    ''' </summary>
    Private Function LotlariIndir()
        dBas = Now
        Try
            Dim ds As DataSet = WebServisIslem(0, "sp_EB_StokLotSec", "", Nothing)
            If Not ds Is Nothing Then
                maxVal = ds.Tables(0).Rows.Count
                pbProgress.Invoke(New EventHandler(AddressOf SetProgressMax))
                pbVal = 0
                pbProgress.Invoke(New EventHandler(AddressOf UpdateProgressValue))
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Dim strCmd As String = Cmd_LotInsertCumlesi(ds.Tables(0).Rows(i)("STOK"), ds.Tables(0).Rows(i)("PARTI"), ds.Tables(0).Rows(i)("SIRA"))
                    If ssceconn.State = ConnectionState.Closed Then ssceconn.Open()
                    Using cmd As New SqlCeCommand(strCmd, ssceconn)
                        cmd.ExecuteNonQuery()
                    End Using
                    pbVal += 1
                    pbProgress.Invoke(New EventHandler(AddressOf UpdateProgressValue))
                Next
            Else
                Return False
            End If
            dBit = Now
            intLot = DateDiff(DateInterval.Minute, dBas, dBit)
            Return True
        Catch ex As Exception
            dBit = Now
            intLot = DateDiff(DateInterval.Minute, dBas, dBit)
            MsgBox("Hata! Blok:LotlariIndir" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try

    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling the timer first keeps this handler from running again while the long
        ' synchronous download is pumping messages through DoEvents.
        Timer1.Enabled = False
        SqldenIndir()
        ' After a failed download the form stays open so the error can be seen, and
        ' frm_DepoSayimPLR is not opened.
        If blnIndirHata Then Exit Sub
        Dim frm As New frm_DepoSayimPLR
        frm.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Downloads the stock table first and then the lot table, each only when its check reports
    ''' that the table is not already filled. The table is emptied before loading and emptied again
    ''' on failure, so a partial load is not left behind. A stock failure sets blnIndirHata and
    ''' skips the lot step.
    ''' </summary>
    Private Sub SqldenIndir()
        blnIndirHata = False
        ' A new connection is created on each call and placed in the shared ssceconn, which both
        ' insert loops use.
        ssceconn = New SqlCeConnection(mstrConnString)
        pblnStokIndir = Not StokTablosuDolu()
        If pblnStokIndir Then
            Label1.Text = "Stok barkodları alınıyor.Bekleyiniz..."
            Label2.Text = "0"
            ' DoEvents lets the new label text paint before the blocking loop starts.
            Application.DoEvents()
            StokTablosuSil()
            If Not CBool(StokBarkodlariIndir()) Then
                StokTablosuSil()
                blnIndirHata = True
                Exit Sub
            End If
        End If

        pblnLotIndir = Not LotTablosuDolu()
        If pblnLotIndir Then
            Label1.Text = "Parti kodları alınıyor.Bekleyiniz..."
            Label2.Text = "0"
            Application.DoEvents()
            LotTablosuSil()
            If Not CBool(LotlariIndir()) Then
                LotTablosuSil()
                blnIndirHata = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts an asynchronous request for the update file and returns at once. The work continues
    ''' in ResponseReceived on a callback thread, then in OnDataRead, then in AllDone.
    ''' </summary>
    Private Sub HttpdenIndir()
        Try
            m_req = WebRequest.Create(UpdateUrl & UpdateFileUrl)

            'Start the request
            m_req.BeginGetResponse(AddressOf ResponseReceived, Nothing)
            ' The wait cursor stays on until AllDone restores it.
            Cursor.Current = Cursors.WaitCursor
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Dim m_req As HttpWebRequest
    Dim m_resp As HttpWebResponse
    Dim m_fs As System.IO.FileStream
    Dim UpdateUrl As String = "http://203.0.113.8/FENBEDOR_WS/download/FENBEDOR/"
    Dim UpdateFileUrl As String = "FENBEDOR_GUNCELLEME.exe"
    Dim dataBuffer() As Byte
    ''' <summary>
    ''' Each asynchronous read asks for at most 64 KB.
    ''' </summary>
    Const DataBlockSize As Integer = 1024 * 64

    ''' <summary>
    ''' Completes the request, sizes the progress bar from ContentLength, creates the target file
    ''' under GetCurrentDirectory with the same file name, and starts the first read; OnDataRead
    ''' chains the later reads.
    ''' </summary>
    Public Sub ResponseReceived(ByVal res As System.IAsyncResult)
        Try

            Try
                m_resp = m_req.EndGetResponse(res)
            Catch ex As WebException
                MsgBox("ResponseReceived 1:" & ex.Message)
                ' If the response fails, no file is created and no read is started.
                Exit Sub
            End Try
            ReDim dataBuffer(DataBlockSize)

            maxVal = Fix(m_resp.ContentLength)
            pbProgress.Invoke(New EventHandler(AddressOf SetProgressMax))

            GetCurrentDirectory()

            m_fs = New FileStream(GetCurrentDirectory() & "\" & UpdateFileUrl, FileMode.Create)

            m_resp.GetResponseStream().BeginRead(dataBuffer, 0, DataBlockSize, AddressOf OnDataRead, Me)

        Catch ex As Exception
            MsgBox("ResponseReceived 2:" & ex.Message)
        End Try

    End Sub
    Dim pbVal As Integer = 0
    Dim maxVal As Integer = 0

    ''' <summary>
    ''' Writes each received chunk to the file and adds its byte count to pbVal, then starts the
    ''' next read while the read count is above zero. A zero-byte read marks the end of the stream:
    ''' the file and the response are closed, the progress bar is reset, and AllDone is marshalled
    ''' to the UI thread.
    ''' </summary>
    Public Sub OnDataRead(ByVal res As System.IAsyncResult)
        Try
            Dim read As Integer = m_resp.GetResponseStream().EndRead(res)

            m_fs.Write(dataBuffer, 0, read)
            pbVal += read
            pbProgress.Invoke(New EventHandler(AddressOf UpdateProgressValue))
            ' For example, after reads of 65536 bytes and then 1200 bytes, pbVal is 66736, and the
            ' following zero-byte read ends the chain.
            If read > 0 Then
                m_resp.GetResponseStream().BeginRead(dataBuffer, 0, DataBlockSize, AddressOf OnDataRead, Me)
            Else
                m_fs.Close()
                m_fs = Nothing
                m_resp.Close()

                pbVal = 0
                pbProgress.Invoke(New EventHandler(AddressOf UpdateProgressValue))
                'Só agora a exe está completamente descarregada 
                Me.Invoke(New EventHandler(AddressOf AllDone))
            End If
        Catch ex As Exception
            MsgBox("OnDataRead:" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Restores the cursor, recursively deletes a FENBEDOR_GUNCELLEME folder under the backup
    ''' directory if one exists, and closes the form; a failed delete shows a message, and the form
    ''' still closes.
    ''' </summary>
    Private Sub AllDone(ByVal sender As Object, ByVal e As System.EventArgs)
        Application.DoEvents()

        Cursor.Current = Cursors.Default
        Try
            If IO.Directory.Exists(GetBackUpDirectory() & "\FENBEDOR_GUNCELLEME") Then
                IO.Directory.Delete(GetBackUpDirectory() & "\FENBEDOR_GUNCELLEME", True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.Close()
    End Sub


    ''' <summary>
    ''' Runs on the UI thread through Invoke and shows the count as pbVal\maxVal, for example 3\10.
    ''' A value outside the progress bar's range throws, and the error is shown in a message box.
    ''' </summary>
    Private Sub UpdateProgressValue(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Me.pbProgress.Value = pbVal
            Label2.Text = String.Format("{0}\{1}", pbVal, maxVal)
        Catch ex As Exception
            MsgBox("UpdateProgressValue:" & ex.Message)
        End Try

        Application.DoEvents()
    End Sub


    ''' <summary>
    ''' The maximum comes from the row count of the SQL path or from ContentLength on the HTTP path.
    ''' </summary>
    Private Sub SetProgressMax(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Me.pbProgress.Maximum = maxVal
        Catch ex As Exception
            MsgBox("SetProgressMax:" & ex.Message)
        End Try

        Application.DoEvents()
    End Sub


    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' HttpdenIndir only starts the request, so the next form opens and this one closes before any
    ''' data has arrived.
    ''' </summary>
    Private Sub btnHttp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HttpdenIndir()
        Dim frm As New frm_DepoSayimPLR
        frm.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the same steps as Timer1_Tick.
    ''' </summary>
    Private Sub btnSql_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SqldenIndir()
        If blnIndirHata Then Exit Sub
        Dim frm As New frm_DepoSayimPLR
        frm.Show()
        Me.Close()
    End Sub



    ''' <summary>
    ''' Passes frm_Update a download directory and a file name, then shows that form modally.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New frm_Update
        frm.DownloadDir = GetCurrentDirectory()
        frm.UpdateFile = "FENBEDOR_GUNCELLEME.exe"
        frm.ShowDialog()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New frm_Update
        frm.DownloadDir = GetBackUpDirectory()
        frm.UpdateFile = "ERTE2017.sdf"
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs the same download-then-switch sequence as Timer1_Tick, opening frm_DepoSayimPLR only
    ''' when blnIndirHata is false.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SqldenIndir()
        If blnIndirHata Then Exit Sub
        Dim frm As New frm_DepoSayimPLR
        frm.Show()
        Me.Close()
    End Sub
End Class
End Namespace
