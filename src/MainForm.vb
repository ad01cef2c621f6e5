Imports System.IO
Imports System.Net
Imports System.Threading

''' <summary>
''' The FTP console. Pushes BLC\Split to a reader's FTP server, pulls a reader's records into
''' RDLogTemp, and uploads a day's RDLog folder to the transaction server. Each transfer runs on
''' FtpThread and logs its steps in ListBox1.
''' </summary>
Public Class MainForm
    Private FtpServer As String
    Private FtpID As String
    Private FtpPW As String
    Private FtpThread As Thread
    Private FtpRequest As FtpWebRequest
    ''' <summary>
    ''' The day whose RDLog folder TimerLogFTP uploads next; Nothing means today.
    ''' </summary>
    Public TranDate As Date

    ''' <summary>
    ''' Runs only on the UI thread, since it touches ListBox1 directly; setting TopIndex to the last
    ''' item keeps the newest line in view.
    ''' </summary>
    Public Sub AddConnectionLogInformation(ByVal newText As String)
        ListBox1.Items.Add(newText)
        ListBox1.TopIndex = ListBox1.Items.Count - 1
    End Sub

    ''' <summary>
    ''' The log line starts with a 19-character timestamp and a tab, which FtpQueueTests parses to
    ''' measure the gap between tasks.
    ''' </summary>
    Private Sub AddLog(ByVal newText As String)
        newText = Now.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & newText
        If Me.InvokeRequired Then
            ' BeginInvoke queues the line on the UI thread without waiting, so an FTP thread keeps
            ' transferring while the window updates later.
            Me.BeginInvoke(New Action(Of String)(AddressOf AddConnectionLogInformation), newText)
        Else
            AddConnectionLogInformation(newText)
        End If
    End Sub

    Private Sub SetParam(ByVal sServer As String, ByVal sID As String, ByVal sPW As String)
        FtpServer = sServer
        FtpID = sID
        FtpPW = sPW
    End Sub

    '交易檔FTP
    Public Sub SetParamTranFTP()
        ' Only sets the server and credentials. Connect and TimerLogFTP_Tick then use them.
        SetParam(gTranFTP_IP, gTranFTP_ID, gTranFTP_PW)
    End Sub

    '同步黑名單：BLC\Split 全部上傳至讀卡機
    Public Sub SetParamBLFTP(ByVal sIP As String)
        ' The reader's IP is combined with the gLogFTP credentials, and the task starts at once.
        ' Unlike TimerLogFTP_Tick, this does not check IsFtpConnect first.
        SetParam(sIP, gLogFTP_ID, gLogFTP_PW)
        StartTask("同步黑名單", Sub() UploadFolder(Application.StartupPath & "\BLC\Split\"))
    End Sub

    '同步記錄：讀卡機檔案全部下載至 RDLogTemp
    Public Sub SetParamFinalMsg(ByVal sIP As String)
        SetParam(sIP, gLogFTP_ID, gLogFTP_PW)
        StartTask("同步記錄", AddressOf DownloadAll)
    End Sub

    Public Sub Connect()
        ' PrintWorkingDirectory is used as a cheap round trip that logs in. gConnSuccess is set
        ' only if it returns, because an exception skips that line and StartTask logs 失敗 instead.
        StartTask("交易檔FTP連線", Sub()
                                  NewRequest("", WebRequestMethods.Ftp.PrintWorkingDirectory).GetResponse.Close()
                                  gConnSuccess = True
                              End Sub)
    End Sub

    Public Sub DisconnectAction()
        CloseFtpConnect()
        gConnSuccess = False
        AddLog("FTP連線已中斷")
    End Sub

    Public Function IsFtpConnect() As Boolean
        ' True while a task thread is still running. It does not mean a connection is held open,
        ' because every request closes its connection after its response.
        Return FtpThread IsNot Nothing AndAlso FtpThread.IsAlive
    End Function

    Public Sub CloseFtpConnect()
        If IsFtpConnect() Then
            AddLog("停止FTP作業")
            ' The pending request is aborted before the thread, so that a transfer blocked in a
            ' network call can return.
            FtpRequest?.Abort()
            ' The abort surfaces as ThreadAbortException, which StartTask swallows, so an aborted
            ' task logs neither 完成 nor 失敗.
            FtpThread.Abort()
        End If
        FtpThread = Nothing
    End Sub

    Private Sub StartTask(ByVal sTask As String, ByVal task As Action)
        ' FtpServer is captured once, so the start, done and fail lines all name the server that
        ' was set when the task began.
        Dim sServer As String = FtpServer
        FtpThread = New Thread(Sub()
                                   Try
                                       AddLog(sTask & " 開始：" & sServer)
                                       task()
                                       AddLog(sTask & " 完成：" & sServer)
                                   Catch ex As ThreadAbortException
                                   Catch ex As Exception
                                       AddLog(sTask & " 失敗：" & sServer & " " & ex.Message)
                                   End Try
                               End Sub)
        ' A background thread does not keep the process alive when the window closes in the middle
        ' of a transfer.
        FtpThread.IsBackground = True
        FtpThread.Start()
    End Sub

    Private Function NewRequest(ByVal sFile As String, ByVal sMethod As String) As FtpWebRequest
        ' The request is stored in FtpRequest so CloseFtpConnect can abort the latest one. An
        ' empty sFile addresses the login directory itself.
        FtpRequest = CType(WebRequest.Create("ftp://" & FtpServer & "/" & sFile), FtpWebRequest)
        FtpRequest.Method = sMethod
        FtpRequest.Credentials = New NetworkCredential(FtpID, FtpPW)
        ' Each request logs in on its own connection, and that connection closes after the
        ' response, so nothing carries over from one task to the next.
        FtpRequest.KeepAlive = False
        Return FtpRequest
    End Function

    Private Sub UploadFolder(ByVal sFolder As String)
        Dim dInfo As New DirectoryInfo(sFolder)
        ' A missing folder only logs a line and returns normally, so StartTask still logs 完成.
        If Not dInfo.Exists Then
            AddLog("找不到資料夾 " & sFolder)
            Return
        End If
        ' Only the folder's top-level files are sent, each under its own name into the login
        ' directory. An exception on one file stops the rest, and the task is logged as 失敗.
        For Each fInfo As FileInfo In dInfo.GetFiles
            Dim data() As Byte = File.ReadAllBytes(fInfo.FullName)
            Dim request As FtpWebRequest = NewRequest(fInfo.Name, WebRequestMethods.Ftp.UploadFile)
            Using s As Stream = request.GetRequestStream
                s.Write(data, 0, data.Length)
            End Using
            ' The upload completes only when the response is read after the request stream has
            ' been closed.
            request.GetResponse.Close()
            AddLog("上傳 " & fInfo.Name)
        Next
    End Sub

    Private Sub DownloadAll()
        Dim sList As String
        Using response As WebResponse = NewRequest("", WebRequestMethods.Ftp.ListDirectory).GetResponse, sr As New StreamReader(response.GetResponseStream)
            sList = sr.ReadToEnd
        End Using
        ' Splitting on both CR and LF while dropping empties handles CRLF listings. For example,
        ' "R1.LOG", CRLF, "R2.LOG", CRLF gives exactly two names.
        For Each sName As String In sList.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' File.Create overwrites an existing copy, but it throws if RDLogTemp does not exist,
            ' which fails the whole task.
            Using response As WebResponse = NewRequest(sName, WebRequestMethods.Ftp.DownloadFile).GetResponse, fs As FileStream = File.Create(Application.StartupPath & "\RDLogTemp\" & sName)
                response.GetResponseStream.CopyTo(fs)
            End Using
            AddLog("下載 " & sName)
        Next
    End Sub

    Private Sub TimerLogFTP_Tick(sender As Object, e As EventArgs) Handles TimerLogFTP.Tick
        If Not gConnSuccess Then
            ' CInt of an unset Tag is 0, so the first unconnected tick records 1. The fifth one
            ' stops the timer.
            TimerLogFTP.Tag = CInt(TimerLogFTP.Tag) + 1
            AddLog("交易檔FTP未連線 " & TimerLogFTP.Tag & "次")
            If CInt(TimerLogFTP.Tag) >= 5 Then
                TimerLogFTP.Enabled = False
                TranDate = Nothing
            End If
        ElseIf IsFtpConnect() Then
            '上一個作業尚未結束
        ElseIf gCheckNeedTran Then
            ' gCheckNeedTran is set only after an upload has started, so the first idle tick after
            ' it stops the timer and closes the connection.
            TimerLogFTP.Enabled = False
            DisconnectAction()
        Else
            ' The folder is built before the thread starts, so later changes to TranDate do not
            ' affect this upload. An unset TranDate equals Nothing and selects today's folder.
            Dim sFolder As String = Application.StartupPath & "\RDLog\" & If(TranDate = Nothing, Now, TranDate).ToString("yyyyMMdd") & "\"
            TranDate = Nothing
            gCheckNeedTran = True
            StartTask("上傳交易檔", Sub() UploadFolder(sFolder))
        End If
    End Sub
End Class
