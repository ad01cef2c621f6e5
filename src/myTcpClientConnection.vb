' Wraps one connected client socket: the constructor records the remote endpoint, starts the first
' asynchronous receive with a callback chosen by the receive mode, and starts a watcher thread.
' Each receive callback decodes the bytes, raises LineReceived, then starts the next receive into
' the same buffer, so reads form a chain that stops on a zero-byte read or an error. SendData
' encodes text by send mode and starts an asynchronous send. On hang-up or failure the code raises
' DisConn, removes the peer's IP from ClientList and calls UnLoadSocket, which closes the socket
' and ends the watcher loop. The other properties hold per-connection values such as card number,
' prices and points, which this class only stores and returns.
Imports System.Net.Sockets

Public Class MyTcpClientConnection
    Implements IDisposable

#Region "IDisposable Implementation"

    ''' <summary>
    ''' Read only by Dispose(Boolean), which sets it True on every call, including repeat calls.
    ''' </summary>
    Protected disposed As Boolean = False

    ''' <summary>
    ''' Only records the disposed flag because the disposing branch is empty; the socket is closed
    ''' through UnLoadSocket.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not (disposed) Then
            If disposing Then

            End If
        End If
        disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

#Region "Declarations"
    ''' <summary>
    ''' A VB array bound is the upper index, so a bound of 1023 gives 1024 bytes (0 to 1023). Each
    ''' BeginReceive asks for READ_BUFFER_SIZE, so at most 1023 bytes arrive per read.
    ''' </summary>
    Private Const READ_BUFFER_SIZE As Integer = 1023
    Private Const SEND_BUFFER_SIZE As Integer = 1023
    ''' <summary>
    ''' Every read on this connection uses this buffer, so each callback decodes it before it starts
    ''' the next read into it.
    ''' </summary>
    Private readBuffer(READ_BUFFER_SIZE) As Byte
    Private sendBuffer(SEND_BUFFER_SIZE) As Byte
    Private strName As String
    Private strReqState As String = ""

    Private intCode As Byte
    Private bLogState As Boolean
    Private MustClose As Boolean

    Private TimeDisConn As Integer  '計算逾時斷線的時間
    ''' <summary>
    ''' Set only for receive modes 0 to 2. For any other mode it stays Nothing, and SendData's calls
    ''' on it fail into its outer Catch, which ignores them.
    ''' </summary>
    Private mobjSocket As Socket

    Private A3ColorP As String = ""
    Private NonA3ColorP As String = ""
    Private A3P As String = ""
    Private NonA3P As String = ""

    Private sPassWord As String = ""
    Private sCardSN As String = ""
    Private sPTbl As String = ""
    Private sPTbyte As String
    Private ConnTime As String = ""
    ' The remote endpoint as read when the connection is made, so State and ConnectIP still answer
    ' once a hang-up has closed the socket.
    Private sRemoteEP As String

    Private sPrintParam1 As String = ""
    Private sPrintParam2 As String = ""

    Private sMatterID As String = ""

    Private iMatterPointTemp As Integer  ' 計算出來的事務點數暫存

    Private bPrint As Boolean = False  ' 是否要印的資訊

    Private iUserPoint As Single = 0  ' 點數
    Private iUserUsePoint As Single = 0  ' 點數
    Private bLimit As Boolean = True  ' 印表機是否設限
    Private iMatterFailMode As Integer = 0

    ''' <summary>
    ''' Loop condition of CheckState: set True when the thread starts and cleared by UnLoadSocket.
    ''' </summary>
    Private CheckStateService As Boolean  '確定是否連線通過正常..
    ''' <summary>
    ''' Counts 10-second ticks of CheckState and cycles 1, 2, 3, 4, 0. SendData and each receive
    ''' callback reset it to 0, so a value of 3 means roughly 30 seconds without traffic, and the
    ''' fifth idle tick wraps it back to 0.
    ''' </summary>
    Private iCheckFlag As Integer = 0
    Private sJobIDSN As String
    Private iJobIDSN2 As Integer
    ' One decoder per connection for receive modes 0 and 2, so multibyte characters survive a split.
    Private utf8Decoder As System.Text.Decoder = System.Text.Encoding.UTF8.GetDecoder
    Private defaultDecoder As System.Text.Decoder = System.Text.Encoding.Default.GetDecoder

    ''' <summary>
    ''' Created with each instance and started at the end of the constructor whatever the receive
    ''' mode. A new Thread is foreground by default, so it keeps the process running until its loop
    ''' ends.
    ''' </summary>
    Private CheckThread As New System.Threading.Thread(AddressOf CheckState)


#End Region

    ''' <summary>
    ''' Wakes every 10 seconds to advance iCheckFlag. The loop tests CheckStateService only after
    ''' sleeping, so it ends up to 10 seconds after UnLoadSocket clears the flag. The Finally then
    ''' calls UnLoadSocket again, which closes the socket a second time inside its own Try.
    ''' </summary>
    Private Sub CheckState()
        Try

            CheckStateService = True
            Do

                iCheckFlag = iCheckFlag + 1
                If iCheckFlag > 4 Then
                    iCheckFlag = 0
                End If


                System.Threading.Thread.Sleep(10000)
            Loop While CheckStateService
        Catch oException As Exception
        Finally
            Call UnLoadSocket()
        End Try

    End Sub

#Region "Property Code"
    '印表機是否设限
    Public Property Limit As Boolean
        Get
            Return bLimit
        End Get
        Set(ByVal value As Boolean)
            bLimit = value
        End Set
    End Property
    '印表機扣点失败设定
    Public Property MatterFailMode As Integer
        Get
            Return iMatterFailMode
        End Get
        Set(ByVal value As Integer)
            iMatterFailMode = value
        End Set
    End Property
    Public Property MatterPointTemp As Integer
        Get
            Return iMatterPointTemp
        End Get
        Set(ByVal value As Integer)
            iMatterPointTemp = value
        End Set
    End Property
    '用戶點數
    Public Property UserPoint As Single
        Get
            Return iUserPoint
        End Get
        Set(ByVal value As Single)
            iUserPoint = value
        End Set
    End Property
    '用戶點數
    Public Property UserUsePoint As Single
        Get
            Return iUserUsePoint
        End Get
        Set(ByVal value As Single)
            iUserUsePoint = value
        End Set
    End Property
    '用戶IC卡卡片號碼
    Public Property CardSN As String
        Get
            Return sCardSN
        End Get
        Set(ByVal value As String)
            sCardSN = value
        End Set
    End Property
    '是否列印及計價
    Public Property NeedPrint As Boolean
        Get
            Return bPrint
        End Get
        Set(ByVal value As Boolean)
            bPrint = value
        End Set
    End Property
    '登入識別
    Public Property MatterID As String
        Get
            Return sMatterID
        End Get
        Set(ByVal value As String)
            sMatterID = value
        End Set
    End Property
    Public Property PrintParam1 As String
        Get
            Return sPrintParam1
        End Get
        Set(ByVal value As String)
            sPrintParam1 = value
        End Set
    End Property
    Public Property JobIDSN As String
        Get
            Return sJobIDSN
        End Get
        Set(ByVal value As String)
            sJobIDSN = value
        End Set
    End Property
    Public Property JobIDSN2 As Integer
        Get
            Return iJobIDSN2
        End Get
        Set(ByVal value As Integer)
            iJobIDSN2 = value
        End Set
    End Property
    Public Property PrintParam2 As String
        Get
            Return sPrintParam2
        End Get
        Set(ByVal value As String)
            sPrintParam2 = value
        End Set
    End Property
    '登入識別
    Public Property PassWord As String
        Get
            Return sPassWord
        End Get
        Set(ByVal value As String)
            sPassWord = value
        End Set
    End Property
    '印表機型號
    Public Property PTbl As String
        Get
            Return sPTbl
        End Get
        Set(ByVal value As String)
            sPTbl = value
        End Set
    End Property
    '印表機類型byte
    Public Property PTbyte As String
        Get
            Return sPTbyte
        End Get
        Set(ByVal value As String)
            sPTbyte = value
        End Set
    End Property
    '要求的名稱
    Public Property Name As String
        Get
            Return strName
        End Get
        Set(ByVal Value As String)
            strName = Value
        End Set
    End Property
    ' 最新要求狀態
    '    1 (等待連線)
    '    2 (連線登入)
    '    3 (連線更新)
    '    4 (發布連線)
    '    5 (窗體彈出)
    '    6 (列印更新)
    Public Property ReqState As String
        Get
            Return strReqState
        End Get
        Set(ByVal Value As String)
            ' Accepts any string; nothing here checks it against the listed codes.
            strReqState = Value
        End Set
    End Property
    ' 是否登入
    Public Property LogState As Boolean
        Get
            Return bLogState
        End Get
        Set(ByVal Value As Boolean)
            bLogState = Value
        End Set
    End Property
    ' 是否在使用
    Public ReadOnly Property State As String
        Get

            ' Same value as ConnectIP: the endpoint text captured in the constructor, or Nothing
            ' if reading it failed there.
            Return sRemoteEP
        End Get
    End Property
    '   傳回來源位置
    Public ReadOnly Property ConnectIP As String
        Get
            Return sRemoteEP
        End Get
    End Property
    '   断线状态标示
    Public WriteOnly Property DisConnCode() As Byte
        Set(ByVal Value As Byte)
            ' Only stored. The constructor resets it to 0 for receive modes 0 to 2.
            intCode = Value
        End Set
    End Property


    '黑白A3
    Public Property A3ColorPrice() As String
        Get
            Return A3ColorP
        End Get
        Set(ByVal Value As String)
            A3ColorP = Value
        End Set
    End Property

    '黑白非A3
    Public Property NonA3ColorPrice() As String
        Get
            Return NonA3ColorP
        End Get
        Set(ByVal Value As String)
            NonA3ColorP = Value
        End Set
    End Property

    '彩色A3
    Public Property A3Price() As String
        Get
            Return A3P
        End Get
        Set(ByVal Value As String)
            A3P = Value
        End Set
    End Property

    '彩色非A3
    Public Property NonA3Price() As String
        Get
            Return NonA3P
        End Get
        Set(ByVal Value As String)
            NonA3P = Value
        End Set
    End Property
    '使用時段
    Public Property ConnectTime() As String
        Get
            Return ConnTime
        End Get
        Set(ByVal Value As String)
            ConnTime = Value
        End Set
    End Property
#End Region


#Region "Events"
    '   1.接收用戶端傳來的數據
    Public Event LineReceived(ByVal sender As MyTcpClientConnection, ByVal Data As String)
    '   2.傳送數據至用戶
    Public Event LineSend(ByVal sender As MyTcpClientConnection, ByVal Data As String)
    '   3.连线中断
    Public Event DisConn(ByVal Data As String)
#End Region

    ''' <summary>
    ''' RecMode picks the receive callback and decoding: 0 is UTF-8 through StreamReceiver, 1 is
    ''' ASCII through StreamReceiver2, and 2 is Encoding.Default through StreamReceiver3. Any other
    ''' value stores no socket and starts no receive, but the watcher thread still starts.
    ''' </summary>
    Sub New(ByVal client As Socket, ByVal RecMode As Integer)
        MyBase.New()
        disposed = False
        Try
            ' If this read fails, sRemoteEP stays Nothing, and State and ConnectIP return Nothing.
            sRemoteEP = client.RemoteEndPoint.ToString
        Catch ex As Exception
        End Try

        Select Case RecMode
            Case 0
                Try
                    MustClose = False
                    intCode = 0
                    mobjSocket = client
                    '   開始異步接收Socket的請求
                    mobjSocket.BeginReceive(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, AddressOf StreamReceiver, Nothing)
                Catch ex As Exception
                    ' Raised while New is still running, before any caller can have attached a
                    ' handler. The object is still returned and its watcher thread still starts.
                    RaiseEvent DisConn("MyTcpClientConnection 產生錯誤")
                End Try

            Case 1
                Try
                    MustClose = False
                    intCode = 0
                    mobjSocket = client
                    '   開始異步接收Socket的請求
                    mobjSocket.BeginReceive(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, AddressOf StreamReceiver2, Nothing)
                Catch ex As Exception
                    RaiseEvent DisConn("MyTcpClientConnection 產生錯誤")
                End Try

            Case 2
                Try
                    MustClose = False
                    intCode = 0
                    mobjSocket = client
                    '   開始異步接收Socket的請求
                    mobjSocket.BeginReceive(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, AddressOf StreamReceiver3, Nothing)
                Catch ex As Exception
                    RaiseEvent DisConn("MyTcpClientConnection 產生錯誤")
                End Try

        End Select
        CheckThread.Start()
    End Sub

    ''' <summary>
    ''' SendMode picks the encoding: 0 is UTF-8, 1 is Encoding.Default and 2 is ASCII; any other
    ''' value sends nothing. BeginSend gets no completion callback, so only errors thrown while
    ''' starting the send reach these Catch blocks.
    ''' </summary>
    Public Sub SendData(ByVal Data As String, ByVal SendMode As Integer)
        Try
            ' A send counts as activity for CheckState's idle counter.
            iCheckFlag = 0
            Select Case SendMode

                Case 0
                    '   将数据转换为标准UTF8格式
                    Try
                        ' Replaces sendBuffer with a new array exactly the size of the encoded
                        ' text, so a message longer than 1024 bytes still goes out in one
                        ' BeginSend.
                        sendBuffer = System.Text.Encoding.UTF8.GetBytes(Data)

                        '   开始异步传送
                        mobjSocket.BeginSend(sendBuffer, 0, sendBuffer.Length, SocketFlags.None, Nothing, Nothing)
                    Catch oException As Exception
                        ' If the socket is already closed, reading RemoteEndPoint here throws out
                        ' of this Catch. That skips the removal and close below, and the outer Try
                        ' swallows the exception.
                        RaiseEvent DisConn(Now & " SendData  來自 " & mobjSocket.RemoteEndPoint.ToString & " 的連線已中斷 " & oException.Message)
                        Try
                            ' Split(":")(0) drops the port: endpoint text a.b.c.d:port gives
                            ' a.b.c.d, the key that ClientList.Remove takes.
                            ClientList.Remove(mobjSocket.RemoteEndPoint.ToString.Split(":")(0))
                            Call UnLoadSocket()
                        Catch oex As Exception
                        End Try
                    End Try

                Case 1
                    '   将数据转换为系统预设编码格式
                    Try
                        sendBuffer = System.Text.Encoding.Default.GetBytes(Data)

                        '   开始异步传送
                        mobjSocket.BeginSend(sendBuffer, 0, sendBuffer.Length, SocketFlags.None, Nothing, Nothing)
                    Catch oException As Exception
                        RaiseEvent DisConn(Now & " SendData  來自 " & mobjSocket.RemoteEndPoint.ToString & " 的連線已中斷 " & oException.Message)
                        Try
                            ' The entry is keyed by the reader's IP, taken from the remote
                            ' endpoint, which can only be read while the socket is open, so Remove
                            ' must come before UnLoadSocket.
                            ClientList.Remove(mobjSocket.RemoteEndPoint.ToString.Split(":")(0))
                            Call UnLoadSocket()
                        Catch oex As Exception
                            '   在管理員介面有刪除過此socket時會跑這邊
                        End Try

                    End Try

                Case 2
                    Try
                        ' ASCIIEncoding writes one byte per character and turns each character
                        ' outside 0 to 127 into a question mark.
                        sendBuffer = System.Text.Encoding.ASCII.GetBytes(Data)
                        '   开始异步传送
                        mobjSocket.BeginSend(sendBuffer, 0, sendBuffer.Length, SocketFlags.None, Nothing, Nothing)
                    Catch oException As Exception
                        RaiseEvent DisConn(Now & " SendData  來自 " & mobjSocket.RemoteEndPoint.ToString & " 的連線已中斷 " & oException.Message)
                        Try
                            ClientList.Remove(mobjSocket.RemoteEndPoint.ToString.Split(":")(0))
                            Call UnLoadSocket()
                        Catch oex As Exception
                            '   在管理員介面有刪除過此socket時會跑這邊
                        End Try
                    End Try

            End Select

        Catch ex As Exception
        End Try

    End Sub
    '   接收用戶端傳來的數據
    Private Sub StreamReceiver(ByVal ar As IAsyncResult)
        ' Runs on a thread-pool thread when a read completes. Activity is marked first, so even a
        ' zero-byte read resets the idle counter.
        iCheckFlag = 0
        Dim iRecv As Integer
        Dim sRecv As String
        Try

            ' EndReceive returns the byte count of this read. It throws if the connection failed
            ' or UnLoadSocket closed the socket, which sends control to the Catch below.
            iRecv = mobjSocket.EndReceive(ar)
            ' Zero bytes means the client shut down its side. No new BeginReceive is posted, so
            ' reading stops; the entry leaves ClientList and the socket is closed.
            If iRecv < 1 Then
                ' 用戶端告訴 Server 他要關閉連線.
                ' 所以這時 Server 應該關閉他的這一邊.
                ' 如果用戶端是不正常關閉的話.
                ' 這邊會收到以下的例外：
                '「由於用戶端主機的硬體或軟體偵測到連線中斷, 所以終止此連線」
                RaiseEvent DisConn(Now & " Client" & " 來自 " & mobjSocket.RemoteEndPoint.ToString & " 的連線已中斷")
                Try
                    ClientList.Remove(mobjSocket.RemoteEndPoint.ToString.Split(":")(0))
                    Call UnLoadSocket()
                Catch oex As Exception
                End Try

            Else
                '   無論用戶端傳來的是什麼資料.
                '   現在一定會是一個字串.
                ' The decoder keeps a character split across two receives until its last byte comes.
                Dim chars(utf8Decoder.GetCharCount(readBuffer, 0, iRecv)) As Char
                ' The chars array is bounded at the count, so it holds one spare slot.
                ' GetCharCount does not change decoder state, and GetChars returns the number
                ' actually written, which sets the string length. Example: a read ending with the
                ' first 2 bytes of a 3-byte character yields only the earlier characters, and
                ' those 2 bytes join the first byte of the next read.
                sRecv = New String(chars, 0, utf8Decoder.GetChars(readBuffer, 0, iRecv, chars, 0))
                ' Handlers run on this callback thread, and the next read starts only after they
                ' return, so a slow handler delays further reads.
                RaiseEvent LineReceived(Me, sRecv)

                ' 繼續展延這個非同步接收的動作
                TimeDisConn = 0
                ' Starts only after decoding because the next read reuses readBuffer. This keeps
                ' one read outstanding at a time per connection.
                mobjSocket.BeginReceive(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, AddressOf StreamReceiver, Nothing)
            End If

        Catch oException As Exception
            Try
                ' Wrapped on its own because RemoteEndPoint throws once the socket is closed,
                ' which would otherwise skip the cleanup below.
                RaiseEvent DisConn(Now & " StreamReceiver  來自 " & mobjSocket.RemoteEndPoint.ToString & " 的連線已中斷 " & oException.Message)
            Catch ex2 As Exception
            End Try
            Try
                ClientList.Remove(mobjSocket.RemoteEndPoint.ToString.Split(":")(0))
                Call UnLoadSocket()
            Catch oex As Exception
                '   在管理員介面有刪除過此socket時會跑這邊
            End Try
        End Try
    End Sub
    '接收用戶端傳來的數據
    Private Sub StreamReceiver2(ByVal ar As IAsyncResult)
        iCheckFlag = 0
        Dim iRecv As Integer
        Dim sRecv As String
        Try

            iRecv = mobjSocket.EndReceive(ar)
            ' Zero bytes: reading stops, the entry leaves ClientList and the socket is closed.
            If iRecv < 1 Then
                ' 用戶端告訴 Server 他要關閉連線.
                ' 所以這時 Server 應該關閉他的這一邊.
                ' 如果用戶端是不正常關閉的話.
                ' 這邊會收到以下的例外：
                '「由於用戶端主機的硬體或軟體偵測到連線中斷, 所以終止此連線」
                RaiseEvent DisConn(Now & " Client" & " 來自 " & mobjSocket.RemoteEndPoint.ToString & " 的連線已中斷")
                Try
                    ClientList.Remove(mobjSocket.RemoteEndPoint.ToString.Split(":")(0))
                    Call UnLoadSocket()
                Catch oex As Exception
                End Try

            Else
                '   無論用戶端傳來的是什麼資料.
                '   現在一定會是一個字串.
                sRecv = System.Text.Encoding.ASCII.GetString(readBuffer, 0, iRecv)
                ' The ASCII text just built maps each byte to one character, and bytes above 127
                ' become question marks. No state carries between reads, so no decoder is needed.
                RaiseEvent LineReceived(Me, sRecv)

                ' 繼續展延這個非同步接收的動作
                TimeDisConn = 0
                ' Starts the next read with StreamReceiver2, so every later read on this
                ' connection is also decoded as ASCII.
                mobjSocket.BeginReceive(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, AddressOf StreamReceiver2, Nothing)
            End If


        Catch oException As Exception
            Try
                RaiseEvent DisConn(Now & " StreamReceiver2  來自 " & mobjSocket.RemoteEndPoint.ToString & " 的連線已中斷 " & oException.Message)
            Catch ex2 As Exception
            End Try

            Try
                ClientList.Remove(mobjSocket.RemoteEndPoint.ToString.Split(":")(0))
                Call UnLoadSocket()
            Catch oex As Exception
                '   在管理員介面有刪除過此socket時會跑這邊
            End Try

        End Try
    End Sub

    '接收用戶端傳來的數據
    Private Sub StreamReceiver3(ByVal ar As IAsyncResult)
        iCheckFlag = 0
        Dim iRecv As Integer
        Dim sRecv As String
        Try

            iRecv = mobjSocket.EndReceive(ar)
            ' Zero bytes: reading stops, the entry leaves ClientList and the socket is closed.
            If iRecv < 1 Then
                ' 用戶端告訴 Server 他要關閉連線.
                ' 所以這時 Server 應該關閉他的這一邊.
                ' 如果用戶端是不正常關閉的話.
                ' 這邊會收到以下的例外：
                '「由於用戶端主機的硬體或軟體偵測到連線中斷, 所以終止此連線」
                RaiseEvent DisConn(Now & " Client" & " 來自 " & mobjSocket.RemoteEndPoint.ToString & " 的連線已中斷")
                Try
                    ClientList.Remove(mobjSocket.RemoteEndPoint.ToString.Split(":")(0))
                    Call UnLoadSocket()
                Catch oex As Exception
                End Try
            Else
                '   無論用戶端傳來的是什麼資料.
                '   現在一定會是一個字串.
                Dim chars(defaultDecoder.GetCharCount(readBuffer, 0, iRecv)) As Char
                ' Counts characters the same way as mode 0, but with Encoding.Default's decoder,
                ' which also holds an incomplete multibyte sequence until the next read.
                sRecv = New String(chars, 0, defaultDecoder.GetChars(readBuffer, 0, iRecv, chars, 0))
                RaiseEvent LineReceived(Me, sRecv)

                ' 繼續展延這個非同步接收的動作
                TimeDisConn = 0
                mobjSocket.BeginReceive(readBuffer, 0, READ_BUFFER_SIZE, SocketFlags.None, AddressOf StreamReceiver3, Nothing)
            End If


        Catch oException As Exception
            ' A single Try covers all three steps, so an exception from the DisConn line skips the
            ' removal and the close.
            Try
                RaiseEvent DisConn(Now & " StreamReceiver3  來自 " & mobjSocket.RemoteEndPoint.ToString & " 的連線已中斷 " & oException.Message)
                ClientList.Remove(mobjSocket.RemoteEndPoint.ToString.Split(":")(0))
                Call UnLoadSocket()
            Catch oex As Exception
                '   在管理員介面有刪除過此socket時會跑這邊
            End Try
        End Try
    End Sub


    ''' <summary>
    ''' Clears CheckStateService first so the watcher exits when it next wakes, then closes the
    ''' socket. A pending receive then completes with an error and runs its callback's Catch, where
    ''' the RemoteEndPoint reads throw and are swallowed, so that path raises no DisConn. mobjSocket
    ''' is kept, so repeat calls reach Close again and any failure is swallowed.
    ''' </summary>
    Public Sub UnLoadSocket()
        CheckStateService = False
        If Not (mobjSocket Is Nothing) Then
            Try
                mobjSocket.Close()
            Catch ex As Exception

            End Try
        End If

    End Sub
End Class
