Imports System.IO
Imports System.Threading
Imports System.Data.OleDb
Imports System.Configuration
Imports System.Net.Sockets
Public Class frmMainMDI
    ''' <summary>
    ''' Created and started only inside StartListen, which runs on myThread; stopped and set to
    ''' Nothing when that loop ends.
    ''' </summary>
    Private myTcpListener As TcpListener
    Private myThread As Thread
    Private ServiceThread As Thread
    Private UpdateThread As Thread
    Private FtpThread As Thread
    Private MyfrmSockMsg As frmSockMsg

    ''' <summary>
    ''' Child windows are numbered from m_ChildFormNumber, which is raised before the title is
    ''' built, so the first window gets number 1 and numbers keep rising even after windows close.
    ''' </summary>
    Private Sub ShowNewForm(ByVal sender As Object, ByVal e As EventArgs)
        ' Create a new instance of the form to be created.
        Dim ChildForm As New Form

        ' Set the Parent Form of the Child window.
        ChildForm.MdiParent = Me

        ' Display the new form.
        m_ChildFormNumber += 1
        ChildForm.Text = "視窗" & m_ChildFormNumber

        ChildForm.Show()
    End Sub

    Private Sub OpenFile(ByVal sender As Object, ByVal e As EventArgs)
        Dim OpenFileDialog As New OpenFileDialog
        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OpenFileDialog.Filter = "文字檔 (*.txt)|*.txt|所有檔案 (*.*)|*.*"
        If (OpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            Dim FileName As String = OpenFileDialog.FileName
        End If
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim SaveFileDialog As New SaveFileDialog
        SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        SaveFileDialog.Filter = "文字檔 (*.txt)|*.txt|所有檔案 (*.*)|*.*"

        If (SaveFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            Dim FileName As String = SaveFileDialog.FileName
        End If
    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticleToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    ''' <summary>
    ''' A copy of MdiChildren is iterated, so closing each child while looping does not disturb the
    ''' loop.
    ''' </summary>
    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' 關閉所有子視窗。
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    ''' <summary>
    ''' Clearing ListenerService only takes effect when StartListen next tests its loop condition,
    ''' which happens after AcceptSocket returns with a new connection; the two Abort calls end the
    ''' threads sooner, and their exceptions (for example when a thread was never created) are
    ''' swallowed. FtpThread is not aborted here; the End statement terminates the whole process,
    ''' which stops it along with everything else.
    ''' </summary>
    Private Sub frmMainMDI_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ListenerService = False
        Catch ex As Exception
            EvLog.WriteEntry(ex.Message)
        Finally
            Try
                myThread.Abort()
                ServiceThread.Abort()
            Catch ex As Exception
            End Try
            End
        End Try
    End Sub

    Private m_ChildFormNumber As Integer


    ''' <summary>
    ''' Timer1 is enabled first so the child forms are shown on its first tick, after Load has
    ''' finished. InitStart must run before the listener thread starts, because StartListen reads
    ''' gReaderPort.
    ''' </summary>
    Private Sub frmMainMDI_Load(sender As Object, e As EventArgs) Handles Me.Load
        Timer1.Enabled = True
        Try
            gUpdateBlTime = "#2000/01/01 12:00:00#"
            Me.InitStart()
            ' The event source is registered only when the log does not exist yet and the source
            ' is not already registered; a source bound to another log is left as is.
            If Not EventLog.Exists("TIS") Then
                If Not EventLog.SourceExists("CDSFOT") Then
                    EventLog.CreateEventSource("CDSFOT", "TIS")
                End If
            End If
            EvLog.Log = "TIS"
            EvLog.Source = "CDSFOT"
            ' 102400 KB caps the log at 100 MB; when full, entries older than 7 days are
            ' overwritten.
            EvLog.MaximumKilobytes = 102400
            EvLog.ModifyOverflowPolicy(OverflowAction.OverwriteOlder, 7)
        Catch ex As Exception
            EvLog.WriteEntry(ex.Message)
        End Try


        Try
            ListenerService = True
            ' The listener runs on its own thread because AcceptSocket blocks until a reader
            ' connects.
            myThread = New Thread(AddressOf StartListen)
            myThread.Start()
        Catch ex As Exception
            EvLog.WriteEntry(ex.Message)
        End Try
        Try
            FtpThread = New Thread(AddressOf StartFtp)
            FtpThread.Start()
        Catch ex As Exception
        End Try
        Try
            ' Loads gBL_Version before any reader can report a version, so the "0900" comparison
            ' in UpdateUIListBox has a value to compare with.
            Call GetBLVersion()
        Catch ex As Exception
        End Try

        Try
            ' All folders are created in one Try, so a failure on one folder skips every folder
            ' after it.
            Dim dInfoRDLogTemp As New DirectoryInfo(Application.StartupPath & "\RDLogTemp\")
            If Not dInfoRDLogTemp.Exists Then
                dInfoRDLogTemp.Create()
            End If
            Dim dInfoBLC As New DirectoryInfo(Application.StartupPath & "\BLC\")
            If Not dInfoBLC.Exists Then
                dInfoBLC.Create()
            End If
            Dim dInfoBLCBak As New DirectoryInfo(Application.StartupPath & "\BLC\BAK\")
            If Not dInfoBLCBak.Exists Then
                dInfoBLCBak.Create()
            End If
            Dim dInfoBLCSplit As New DirectoryInfo(Application.StartupPath & "\BLC\Split\")
            If Not dInfoBLCSplit.Exists Then
                dInfoBLCSplit.Create()
            End If
            '---------------------------------------------------------
            Dim dInfoBlackList As New DirectoryInfo(Application.StartupPath & "\BlackList\")
            If Not dInfoBlackList.Exists Then
                dInfoBlackList.Create()
            End If
            Dim dInfoBlackListTxt As New DirectoryInfo(Application.StartupPath & "\BlackList_txt\")
            If Not dInfoBlackListTxt.Exists Then
                dInfoBlackListTxt.Create()
            End If
            '---------------------------------------------------------
            Dim dInfoRDLog As New DirectoryInfo(Application.StartupPath & "\RDLog\")
            If Not dInfoRDLog.Exists Then
                dInfoRDLog.Create()
            End If
            Dim dInfoFtplog As New DirectoryInfo(Application.StartupPath & "\Ftplog\")
            If Not dInfoFtplog.Exists Then
                dInfoFtplog.Create()
            End If

            Dim dInfoTaskLog As New DirectoryInfo(Application.StartupPath & "\TaskLog\")
            If Not dInfoTaskLog.Exists Then
                dInfoTaskLog.Create()
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The timer disables itself first, so this body runs once. frmSockMsg is opened minimized and
    ''' MainForm gets focus last.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        MainForm.MdiParent = Me
        MainForm.Show()

        If frmSockMsg.Visible = False Then
            frmSockMsg.MdiParent = Me
            frmSockMsg.Show()
            frmSockMsg.WindowState = FormWindowState.Minimized
        End If

        MainForm.Focus()
    End Sub

    Private Sub StartListen()
        ' Listens on every local interface at the configured reader port.
        myTcpListener = New TcpListener(System.Net.IPAddress.Any, gReaderPort)
        Dim strKey As String
        Dim oldConnection As MyTcpClientConnection
        Try
            myTcpListener.Start()
            Do
                ' Blocks here until a reader connects; handlers are attached before the client is
                ' stored so no line is missed.
                Dim tmpClient As New MyTcpClientConnection(myTcpListener.AcceptSocket, 0)
                AddHandler tmpClient.LineReceived, AddressOf OnLineReceived
                AddHandler tmpClient.DisConn, AddressOf ClientDisConn
                Try
                    strKey = tmpClient.State

                    If Not ClientList.Contains(strKey.Split(":")(0)) Then
                        ClientList.Add(strKey.Split(":")(0), tmpClient)
                        UpdateUIListBox("NewConn?", tmpClient)
                    Else
                        oldConnection = ClientList(strKey.Split(":")(0))
                        oldConnection.Dispose()
                        ClientList.Remove(strKey.Split(":")(0))
                        ClientList.Add(strKey.Split(":")(0), tmpClient)
                        UpdateUIListBox("NewConn?", tmpClient)
                    End If

                Catch ex As Exception
                    ' An error with one client is shown and the loop goes on accepting; errors
                    ' outside this block end the loop, and Finally stops the listener.
                    MsgBox("StartListen error = " & ex.Message)
                    Continue Do
                End Try

            Loop While ListenerService
        Catch ex As Exception
            MsgBox("StartListen error = " & ex.Message)
        Finally
            Try
                myTcpListener.Stop()
                myTcpListener = Nothing
            Catch ex As Exception
                MsgBox("StartListen error = " & ex.Message)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the connection's thread. Every line is first shown in the message list, then split
    ''' on "?"; only lines whose last field is "OK" have their first field examined.
    ''' </summary>
    Private Sub OnLineReceived(ByVal sender As MyTcpClientConnection, ByVal data As String)
        Try
            UpdateUIListBox(data, sender)
        Catch ex As Exception
        End Try

        Try
            Dim strArr() As String = data.Split("?")
            If strArr(strArr.Length - 1) = "OK" Then
                Select Case strArr(0)
                    Case "AddIPassLogComm"
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ClientDisConn(ByVal DATA As String)

    End Sub

    ''' <summary>
    ''' Called from socket threads; Invoke re-enters this method on the UI thread and blocks the
    ''' caller until it returns, so lines from one connection are shown in order.
    ''' </summary>
    Private Sub UpdateUIListBox(ByVal newText As String, ByRef sender As MyTcpClientConnection)
        If Me.InvokeRequired Then
            Dim d As New UpdateUIListBoxCallBack(AddressOf UpdateUIListBox)
            Me.Invoke(d, New Object() {newText, sender})
        Else

            If frmSockMsg.Visible = False Then
                frmSockMsg.MdiParent = Me
                frmSockMsg.Show()
            End If
            ' Polls in 100 ms steps until the monitor form reports visible; this runs on the UI
            ' thread.
            Do
                Threading.Thread.Sleep(100)
            Loop Until frmSockMsg.Visible = True

            ' Caps the monitor list: once it holds more than 2000 rows it is emptied completely
            ' rather than trimmed.
            If frmSockMsg.ListView1.Items.Count > 2000 Then
                frmSockMsg.ListView1.Items.Clear()
            End If
            ' Columns are address, receive time, reader name (looked up by address in
            ' ReaderIpList, or a placeholder label), message type, and payload.
            Dim LVI As New ListViewItem(sender.ConnectIP.Split(":")(0))
            LVI.SubItems.Add(Now.ToString("yyyy/MM/dd HH:mm:ss"))
            If ReaderIpList.Contains(sender.ConnectIP.Split(":")(0)) Then
                LVI.SubItems.Add(ReaderIpList(sender.ConnectIP.Split(":")(0)).ToString)
            Else
                LVI.SubItems.Add("未知名稱")
            End If
            Dim bType As String
            Select Case newText.Split("?")(0)
                Case "NewConn"
                    bType = "建立連線"

                    ' On each new connection a framed command is sent back: a fixed prefix, the
                    ' current time as yyMMddHHmmss, and the weekday with Monday = 1. Str(3) gives
                    ' " 3", which FillZero trims and pads to "03". The frame is Chr(2) + data +
                    ' the two-digit LRC of the data + Chr(3).
                    Dim SendData As String = "010802" & Now.ToString("yyMMddHHmmss") & FillZero(Str(Weekday(Now, FirstDayOfWeek.Monday)), 2)
                    Dim SendCmd As String = Chr(2) & SendData & LRC_STR(SendData) & Chr(3)
                    sender.SendData(SendCmd, 1)
                Case "AddIPassLogComm"
                    bType = "金流資料同步"
                Case Else
                    ' Characters 4 to 7 of the line select the reply kind.
                    Select Case Mid(newText, 4, 4)
                        Case "0900"
                            bType = "校時指令執行成功"
                            Try
                                ' Builds a six-character version from the characters at positions
                                ' 13, 15, 17, 19, 21 and 23, skipping the one after each.
                                Dim sReaderBLVersion As String = Mid(newText, 13, 1) & Mid(newText, 15, 1) & Mid(newText, 17, 1) & Mid(newText, 19, 1) & Mid(newText, 21, 1) & Mid(newText, 23, 1)
                                ' A reader is queued for an update only when its reported version
                                ' differs from the local one, a local version was loaded, and the
                                ' reader has not already been queued for that same local version.
                                ' Recording gBL_Version in ReaderBLList stops repeated queueing on
                                ' later "0900" replies until the local version changes. Any
                                ' parsing error here is swallowed.
                                If sReaderBLVersion <> gBL_Version And gBL_Version <> "" Then
                                    If Not ReaderBLList.Contains(sender.ConnectIP.Split(":")(0)) Or ReaderBLList(sender.ConnectIP.Split(":")(0)) <> gBL_Version Then
                                        Ftp_Queue.Enqueue("UpdateBL?" & sender.ConnectIP.Split(":")(0))
                                        If Not ReaderBLList.Contains(sender.ConnectIP.Split(":")(0)) Then
                                            ReaderBLList.Add(sender.ConnectIP.Split(":")(0), gBL_Version)
                                        Else
                                            ReaderBLList(sender.ConnectIP.Split(":")(0)) = gBL_Version
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        Case "2303" '最終封包
                            bType = "交易完成封包"
                            ' Queues an upload task in the form "FinalMsg?address" for StartFtp.
                            Ftp_Queue.Enqueue("FinalMsg?" & sender.ConnectIP.Split(":")(0))
                            AddTranLog(newText)
                        Case Else
                            bType = newText.Split("?")(0)
                    End Select
            End Select
            LVI.SubItems.Add(bType)
            ' Keeps the text after the first "?"; for "NewConn?" this is empty. If there is no
            ' "?", InStr returns 0 and the whole line is kept.
            LVI.SubItems.Add(Microsoft.VisualBasic.Right(newText, newText.Length - InStr(newText, "?")))
            frmSockMsg.ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {LVI})
            ' Scrolls the list so the newest row is visible.
            frmSockMsg.ListView1.TopItem = frmSockMsg.ListView1.Items(frmSockMsg.ListView1.Items.Count - 1)

            ' gLastConnInfo keeps only the latest message per address, stored as "type?yyyy/MM/dd
            ' HH:mm:ss".
            If gLastConnInfo.Contains(sender.ConnectIP.Split(":")(0)) Then
                gLastConnInfo(sender.ConnectIP.Split(":")(0)) = bType & "?" & Now.ToString("yyyy/MM/dd HH:mm:ss")
            Else
                gLastConnInfo.Add(sender.ConnectIP.Split(":")(0), bType & "?" & Now.ToString("yyyy/MM/dd HH:mm:ss"))

            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads all settings into shared globals; the FTP and connection passwords are passed through
    ''' ConnStrDeEncryption before being stored. A missing connection string throws out of this
    ''' method into the caller's Catch.
    ''' </summary>
    Public Sub InitStart()
        strEMCS = System.Configuration.ConfigurationManager.ConnectionStrings("Xceed.ClientFtp.My.MySettings.EMCS").ConnectionString
        strIPassCS = System.Configuration.ConfigurationManager.ConnectionStrings("Xceed.ClientFtp.My.MySettings.IPassCS").ConnectionString
        gTranFTP_IP = ConfigurationManager.AppSettings("TranFTP_IP") '上傳交易檔資料 FTP 位置
        gTranFTP_ID = ConfigurationManager.AppSettings("TranFTP_ID") '上傳交易檔資料FTP 帳號---------------------------------------
        gTranFTP_PW = ConnStrDeEncryption(ConfigurationManager.AppSettings("TranFTP_PW")) '上傳交易檔資料FTP 密碼------------------------------------
        gTranTime = ConfigurationManager.AppSettings("TranTime") '交易檔跑檔FTP時間

        gBackupPath = ConfigurationManager.AppSettings("BackupPath")

        gBLFTP_IP = ConfigurationManager.AppSettings("BLFTP_IP") '下載黑名單資料FTP 位置
        gBLFTP_ID = ConfigurationManager.AppSettings("BLFTP_ID") '下載黑名單資料FTP 帳號---------------------------------------
        gBLFTP_PW = ConnStrDeEncryption(ConfigurationManager.AppSettings("BLFTP_PW")) '--下載黑名單資料FTP 密碼----------------------------------------
        gBLTime = ConfigurationManager.AppSettings("BLTime") '黑名單檔跑檔FTP時間

        gConnectServer = ConfigurationManager.AppSettings("ConnectServer")
        gConnectMode = ConfigurationManager.AppSettings("ConnectMode")
        gConnectID = ConfigurationManager.AppSettings("ConnectID")
        gConnectPS = ConnStrDeEncryption(ConfigurationManager.AppSettings("ConnectPS"))
        gIPass = ConfigurationManager.AppSettings("IPass")
        gEasyCard = ConfigurationManager.AppSettings("EasyCard")

        gReaderPort = ConfigurationManager.AppSettings("ReaderPort")

        gLogSaveDay = ConfigurationManager.AppSettings("LogSaveDay")

        gLogFTP_IP = ConfigurationManager.AppSettings("LogFTP_IP")
        gLogFTP_ID = ConfigurationManager.AppSettings("LogFTP_ID")
        gLogFTP_PW = ConnStrDeEncryption(ConfigurationManager.AppSettings("LogFTP_PW"))

        gStationID = ConfigurationManager.AppSettings("StationID")

        Try
            ' Combines today's date with the configured time; a TranTime of "02:30" becomes
            ' today's date followed by " 02:30:00".
            gTranFTPTime = DateValue(Now).ToString("yyyy/MM/dd") & " " & gTranTime & ":00"
            gTranBLTime = DateValue(Now).ToString("yyyy/MM/dd") & " " & gBLTime & ":00"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' XORs the input one byte at a time, reading two hex digits per step. For example, "0108"
    ''' gives &amp;H01 Xor &amp;H08 = 9.
    ''' </summary>
    Public Function LRC_STR(ByVal sHex As String) As String
        Dim pp As Double, LRCvalue As Short
        LRCvalue = 0
        For pp = 1 To Len(sHex) Step 2
            LRCvalue = LRCvalue Xor Val("&H" & Mid$(sHex, pp, 2))
        Next pp
        ' Adding 256 forces Hex$ to return three digits, so Mid keeps the last two with a leading
        ' zero: 9 becomes "109", then "09".
        LRC_STR = Mid$(Hex$(LRCvalue + 256), 2, 2)
    End Function

    Public Function FillZero(ByRef sValue As String, ByRef Qty As Short) As String
        ' Left-pads the trimmed value with zeros to Qty characters. A longer value keeps only its
        ' rightmost Qty characters, so "123",2 gives "23".
        FillZero = Microsoft.VisualBasic.Right(New String("0", Qty) & Trim(sValue), Qty)
    End Function

    Private Sub 網路訊息監控ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 網路訊息監控ToolStripMenuItem.Click
        If frmSockMsg.Visible = False Then
            frmSockMsg.MdiParent = Me
            frmSockMsg.Show()
        End If
    End Sub
    Private Sub AddTranLog(sData As String)


    End Sub

    Private Sub 重新上傳交易檔案ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 重新上傳交易檔案ToolStripMenuItem.Click
        '選日期進行補傳
        frmSelDate.ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs forever on FtpThread, polling the shared Ftp_Queue every 10 ms. Each task has the form
    ''' "Kind?address". A task is taken only when NeedSkipFtp is False and MainForm reports no open
    ''' FTP connection.
    ''' </summary>
    Private Sub StartFtp()
        Dim WaitCount As Integer

        Try
            Do
                Try
                    If Ftp_Queue.Count <> 0 And NeedSkipFtp = False Then
                        Call UpdateUIFTPConnected()
                        ' While a connection is open, the first four checks each wait 5 s. From
                        ' the fifth check on, each pass asks MainForm to close the connection, and
                        ' after the eleventh the counter resets to 0 and the cycle starts again.
                        If gIsFtpConnected Then
                            UpdateUIMsg(Now.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & "等待FTP完成 " & WaitCount & "次")
                            WaitCount = WaitCount + 1
                            If WaitCount <= 4 Then
                                Thread.Sleep(5000)
                            Else
                                Call UpdateUIFTPClose()
                                If WaitCount > 10 Then
                                    WaitCount = 0
                                End If
                            End If
                        Else
                            WaitCount = 0
                            Dim sTask As String
                            Try
                                ' Once dequeued, a task that throws before or during dispatch is
                                ' dropped by the empty Catch, not requeued.
                                sTask = Ftp_Queue.Dequeue.ToString
                                UpdateUIMsg(Now.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & "序列指令：" & TaskType(sTask.Split("?")(0)) & vbTab & "目標：" & Trim(ReaderIpList(sTask.Split("?")(1))) & vbTab & "已取出，準備開始執行" & vbTab & "序列待執行數：" & Ftp_Queue.Count)

                                Select Case sTask.Split("?")(0)
                                    Case "FinalMsg"
                                        '最終封包，開始上傳
                                        NeedSkipFtp = True
                                        Me.Invoke(New MethodInvoker(Sub() Timer_FtpQueue.Enabled = True))

                                        UpdateUIFTP(sTask.Split("?")(1)) '啟動上傳

                                    Case "UpdateBL"
                                        '傳送黑名單
                                        NeedSkipFtp = True
                                        Me.Invoke(New MethodInvoker(Sub() Timer_FtpQueue.Enabled = True))

                                        ' Gives MainForm up to three one-second waits to become
                                        ' visible before the blacklist transfer is started on it.
                                        If MainForm.Visible = False Then
                                            Thread.Sleep(1000)
                                        End If
                                        If MainForm.Visible = False Then
                                            Thread.Sleep(1000)
                                        End If
                                        If MainForm.Visible = False Then
                                            Thread.Sleep(1000)
                                        End If
                                        UpdateUIBLFTP(sTask.Split("?")(1)) '啟動上傳
                                End Select
                            Catch ex As Exception

                            End Try

                        End If

                    End If
                    System.Threading.Thread.Sleep(10)
                Catch ex As Exception
                End Try
            Loop
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Maps a task kind to the label shown in MainForm's connection log; unknown kinds get a
    ''' generic label.
    ''' </summary>
    Private Function TaskType(sMsg As String) As String
        Select Case sMsg
            Case "FinalMsg"
                Return "同步記錄指令"
            Case "UpdateBL"
                Return "同步黑名單指令"
            Case Else
                Return "未知指令"
        End Select
    End Function

    ''' <summary>
    ''' Each of these helpers re-invokes itself on the UI thread through its delegate, then calls
    ''' into MainForm and swallows any error.
    ''' </summary>
    Private Sub UpdateUIFTPClose()
        Try
            If Me.InvokeRequired Then
                Dim d As New UpdateUIFTPCloseCallBack(AddressOf UpdateUIFTPClose)
                Me.Invoke(d)
            Else
                Try
                    MainForm.CloseFtpConnect()
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Invoke is synchronous, so gIsFtpConnected is already updated when StartFtp reads it right
    ''' after this call.
    ''' </summary>
    Private Sub UpdateUIFTPConnected()
        Try
            If Me.InvokeRequired Then
                Dim d As New UpdateUIFTPConnectedCallBack(AddressOf UpdateUIFTPConnected)
                Me.Invoke(d)
            Else
                Try
                    gIsFtpConnected = MainForm.IsFtpConnect()

                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub UpdateUIMsg(ByVal newText As String)
        Try
            If Me.InvokeRequired Then
                Dim d As New UpdateUIMsgCallBack(AddressOf UpdateUIMsg)
                Me.Invoke(d, New Object() {newText})
            Else
                Try
                    MainForm.AddConnectionLogInformation(newText)
                Catch ex As Exception
                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub UpdateUIFTP(ByVal newText As String)

        Try
            If Me.InvokeRequired Then
                Dim d As New UpdateUIFTPCallBack(AddressOf UpdateUIFTP)
                Me.Invoke(d, New Object() {newText})
            Else
                Try
                    MainForm.SetParamFinalMsg(newText)
                Catch ex As Exception

                End Try


            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub UpdateUIBLFTP(ByVal newText As String)
        Try
            If Me.InvokeRequired Then
                Dim d As New UpdateUIBLFTPCallBack(AddressOf UpdateUIBLFTP)
                Me.Invoke(d, New Object() {newText})
            Else
                Try
                    MainForm.SetParamBLFTP(newText)
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Acts as a one-shot release for StartFtp: it turns itself off and lets the next queued task
    ''' run.
    ''' </summary>
    Private Sub Timer_FtpQueue_Tick(sender As Object, e As EventArgs) Handles Timer_FtpQueue.Tick
        Try
            Timer_FtpQueue.Enabled = False
            NeedSkipFtp = False
        Catch ex As Exception
        End Try
    End Sub

    Private Delegate Sub UpdateUIFTPCallBack(ByVal newText As String)
    Private Delegate Sub UpdateUIBLFTPCallBack(ByVal newText As String)
    Private Delegate Sub UpdateUIFTPCloseCallBack()
    Private Delegate Sub UpdateUIFTPConnectedCallBack()
    ''' <summary>
    ''' The ByRef parameter matches UpdateUIListBox so the method can be passed to this delegate.
    ''' </summary>
    Private Delegate Sub UpdateUIListBoxCallBack(ByVal newText As String, ByRef sender As MyTcpClientConnection)
    Private Delegate Sub UpdateUIMsgCallBack(ByVal newText As String)

    ''' <summary>
    ''' Reads only the first line of BLC\Split\BLCNAME. If it contains ".BA2", the version is the
    ''' text between the first "_" and the next "." ("BL_123456.BA2" gives "123456"). If the file is
    ''' missing or empty, gBL_Version is left unchanged.
    ''' </summary>
    Public Sub GetBLVersion()
        Dim FI As New FileInfo(Application.StartupPath & "\BLC\Split\BLCNAME")
        If FI.Exists Then
            Dim fs As FileStream = File.Open(FI.FullName, FileMode.Open, FileAccess.Read)
            Dim sr As StreamReader = New StreamReader(fs)
            If sr.Peek >= 0 Then
                Dim a As String = sr.ReadLine
                If InStr(a, ".BA2") <> 0 Then
                    gBL_Version = a.Split("_")(1).Split(".")(0)
                End If
            End If
            sr.Close()
            fs.Close()
        End If
    End Sub

    Private Sub 卡座設定CToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub 價格表設定IToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub SQL連線設定SToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Exceptions from CreateAllTranLog reach this handler and are shown to the user.
    ''' </summary>
    Private Sub 手動產生交易檔ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 手動產生交易檔ToolStripMenuItem.Click
        '手動產生交易檔
        Try
            CreateAllTranLog()
            MsgBox("手動產生交易檔完成!", vbInformation, "成功")
        Catch ex As Exception
            MsgBox("CreateAllTranLog error = " & ex.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Exports every row with CheckDone = 0 from the EMLog and IPassLog tables into two append-mode
    ''' files named from the station ID and the current time, in a per-day folder under RDLog. It
    ''' flags each exported row as done, then queues both files for StartCopyLogFile. gIsCreateLog
    ''' is True for the whole run. Errors propagate to the caller after Finally closes everything.
    ''' </summary>
    Public Sub CreateAllTranLog()
        gIsCreateLog = True

        Dim newTranFileName As String = Now.ToString("yyyyMMddHHmmss")
        Dim newDir As New DirectoryInfo(Application.StartupPath & "\RDLog\" & Now.ToString("yyyyMMdd"))
        If newDir.Exists = False Then
            newDir.Create()
        End If
        '全部都要轉入
        Dim objWriter As New System.IO.StreamWriter(newDir.FullName & "\" & gStationID & "_EM_" & newTranFileName & ".LOG", True)
        Dim objWriter2 As New System.IO.StreamWriter(newDir.FullName & "\" & gStationID & "_IPass_" & newTranFileName & ".LOG", True)

        Dim sql As String = "select * from EMLog Where CheckDone = 0"
        Dim sql2 As String = "select * from IPassLog Where CheckDone = 0"
        Dim emConn As New OleDbConnection(strEMCS)
        ' A second connection per database carries the UPDATE commands, because the first one is
        ' busy with the open data reader.
        Dim emConn2 As New OleDbConnection(strEMCS)
        Dim iPassConn As New OleDbConnection(strIPassCS)
        Dim iPassConn2 As New OleDbConnection(strIPassCS)
        Try
            emConn.Open()
            emConn2.Open()
            iPassConn.Open()
            iPassConn2.Open()

            Dim cmd As New OleDbCommand(sql, emConn)
            Dim cmd2 As New OleDbCommand(sql2, iPassConn)

            Dim drEMLog As OleDbDataReader = cmd.ExecuteReader
            While drEMLog.Read()
                ' Fields are joined with "_". The EM line uses columns 0 to 8 and then 10; columns
                ' 0 and 2 are formatted as dates.
                objWriter.WriteLine(CDate(drEMLog(0)).ToString("yyyy/MM/dd HH:mm:ss") & "_" & drEMLog(1) & "_" & CDate(drEMLog(2)).ToString("yyyy/MM/dd HH:mm:ss") & "_" & drEMLog(3) & "_" & drEMLog(4) & "_" & drEMLog(5) & "_" & drEMLog(6) & "_" & drEMLog(7) & "_" & drEMLog(8) & "_" & drEMLog(10))

                ' Rows are matched by LogTime alone, so every row sharing that timestamp is
                ' flagged together.
                Dim cmd3 As OleDbCommand = New OleDbCommand("Update EMLog set CheckDone = 1 Where LogTime = ?", emConn2)
                cmd3.Parameters.Add("@LogTime", OleDbType.Date).Value = CDate(drEMLog(0))
                cmd3.ExecuteNonQuery()
                cmd3.Dispose()
            End While
            drEMLog.Close()
            cmd.Dispose()
            emConn.Close()
            emConn2.Close()
            ''''''''''''''''''''''''
            objWriter.Flush()
            objWriter.Close()
            objWriter.Dispose()

            Dim drIPassLog As OleDbDataReader = cmd2.ExecuteReader
            While drIPassLog.Read()
                objWriter2.WriteLine(CDate(drIPassLog(0)).ToString("yyyy/MM/dd HH:mm:ss") & "_" & drIPassLog(1) & "_" & CDate(drIPassLog(2)).ToString("yyyy/MM/dd HH:mm:ss") & "_" & drIPassLog(3) & "_" & drIPassLog(4) & "_" & drIPassLog(5) & "_" & drIPassLog(6) & "_" & drIPassLog(7) & "_" & drIPassLog(8))

                Dim cmd3 As OleDbCommand = New OleDbCommand("Update IPassLog set CheckDone = 1 Where LogTime = ?", iPassConn2)
                cmd3.Parameters.Add("@LogTime", OleDbType.Date).Value = CDate(drIPassLog(0))
                cmd3.ExecuteNonQuery()
                cmd3.Dispose()
            End While
            drIPassLog.Close()
            cmd2.Dispose()
            iPassConn.Close()
            iPassConn2.Close()
            ''''''''''''''''''''''''
            objWriter2.Flush()
            objWriter2.Close()
            objWriter2.Dispose()
            ' Both files are queued only after they are closed, so the copy step sees complete
            ' files.
            Copy_File_Queue.Enqueue(newDir.FullName & "\" & gStationID & "_EM_" & newTranFileName & ".LOG")

            Copy_File_Queue.Enqueue(newDir.FullName & "\" & gStationID & "_IPass_" & newTranFileName & ".LOG")

            StartCopyLogFile()

        Finally
            ' Closing again here is harmless after a successful run and releases the files and
            ' connections when an earlier step throws.
            gIsCreateLog = False
            objWriter.Close()
            objWriter2.Close()
            emConn.Close()
            emConn2.Close()
            iPassConn.Close()
            iPassConn2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Drops any current connection, then clears gConnSuccess and gCheckNeedTran so the next
    ''' connect transfers the transaction files at once. TimerLogFTP is restarted with Tag "0" and a
    ''' 2 s interval.
    ''' </summary>
    Private Sub 手動即時上傳交易檔ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 手動即時上傳交易檔ToolStripMenuItem.Click
        '開始Connect
        Try
            MainForm.DisconnectAction()  '關閉之前連線
        Catch ex As Exception
        End Try
        gConnSuccess = False '強制連線
        gCheckNeedTran = False '強制立即傳輸交易檔

        Call MainForm.SetParamTranFTP()
        MainForm.Connect()
        MainForm.TimerLogFTP.Tag = "0"
        MainForm.TimerLogFTP.Interval = 2000
        MainForm.TimerLogFTP.Enabled = True

    End Sub

    ''' <summary>
    ''' On each tick the main window gives up TopMost and minimizes.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        TopMost = False
        WindowState = FormWindowState.Minimized
    End Sub
End Class
