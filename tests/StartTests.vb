Imports System.IO
Imports System.Text.RegularExpressions
Imports Xceed.ClientFtp

''' <summary>
''' Each test drives the running program through its live forms, globals and reader socket, and
''' reads form state through App.OnUI so that controls are touched only on the UI thread.
''' </summary>
Public Class StartTests
    <Test>
    Public Sub StartOpensTheWindowsReadsSettingsAndListens()
        Assert.That(App.OnUI(Function() App.Main.Visible AndAlso App.Main.IsMdiContainer AndAlso App.Main.StatusStrip.Visible))
        ' The menu strip must hold exactly these two top-level items, in this order.
        Assert.That(App.OnUI(Function() App.Main.MenuStrip1.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray), [Is].EqualTo({"工具(&T)", "設定(&S)"}))
        Assert.That(gReaderPort, [Is].EqualTo(6001))
        Assert.That(gStationID, [Is].EqualTo("0001"))
        For Each name As String In {"RDLogTemp", "BLC", "BLC\BAK", "BLC\Split", "BlackList", "BlackList_txt", "RDLog", "Ftplog", "TaskLog"}
            Assert.That(Directory.Exists(App.Folder(name)), name)
        Next
        Assert.That(gBL_Version, [Is].EqualTo("123456"))
        ' The operating system's active TCP listeners are checked, which proves the program is
        ' listening on port 6001 and has not only read that port from its settings.
        Assert.That(Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties.GetActiveTcpListeners.Any(Function(ep) ep.Port = 6001))
        Assert.That(App.OnUI(Function() App.Forms.MainForm.Visible AndAlso App.Forms.MainForm.MdiParent Is App.Main))
        ' The socket message monitor stays open as a minimized MDI child, because MonitorRows
        ' reads its ListView in the other tests.
        Assert.That(App.OnUI(Function() App.Forms.frmSockMsg.MdiParent Is App.Main AndAlso App.Forms.frmSockMsg.WindowState = FormWindowState.Minimized))
    End Sub

    <Test>
    Public Sub AReaderIsRegisteredAndTimeSynced()
        ' The current row count is saved so that only the rows added by this reader run are
        ' examined.
        Dim rows As Integer = MonitorRows.Length
        Dim output As String = App.RunReader("123456")
        ' The groups capture a 12-digit yyMMddHHmmss timestamp, a two-digit weekday and two hex
        ' LRC characters from the time-sync command the reader received.
        Dim m As Match = Regex.Match(output, "received 010802(\d{12})(\d\d)([0-9A-F]{2}) LRC OK")
        Assert.That(m.Success, output)
        Dim sent As Date = Date.ParseExact(m.Groups(1).Value, "yyMMddHHmmss", Nothing)
        Assert.That(Math.Abs((Now - sent).TotalSeconds), [Is].LessThan(60))
        ' Weekday with Monday as the first day gives 1 for Monday through 7 for Sunday, so a
        ' Sunday timestamp must carry 07.
        Assert.That(CInt(m.Groups(2).Value), [Is].EqualTo(Weekday(sent, FirstDayOfWeek.Monday)))
        Assert.That(MonitorRows.Skip(rows).First, Does.StartWith("127.0.0.1|").And.Contains("|建立連線|"))
    End Sub

    <Test>
    Public Sub AReaderThatHangsUpIsClosedAndUnregistered()
        ' A reader from an earlier test may still be registered, and then the ClientList check
        ' below would pass without proving anything.
        App.WaitFor(Function() Not ClientList.Contains("127.0.0.1"), 15, "earlier readers to leave ClientList")
        Using client As New Net.Sockets.TcpClient("127.0.0.1", gReaderPort)
            Dim stream As Net.Sockets.NetworkStream = client.GetStream
            stream.ReadTimeout = 15000
            Dim buffer(1023) As Byte
            ' The program sends STX followed by 010802 to a new connection without waiting for any
            ' input from it.
            Assert.That(Text.Encoding.ASCII.GetString(buffer, 0, stream.Read(buffer, 0, buffer.Length)), Does.StartWith(ChrW(2) & "010802"))
            Assert.That(ClientList.Contains("127.0.0.1"))
            ' Shutting down only the sending side gives the program end-of-stream, and the
            ' following Read returns 0 only after the program has closed its own side.
            client.Client.Shutdown(Net.Sockets.SocketShutdown.Send)
            Assert.That(stream.Read(buffer, 0, buffer.Length), [Is].EqualTo(0), "the program closes its side")
        End Using
        App.WaitFor(Function() Not ClientList.Contains("127.0.0.1"), 15, "the entry to leave ClientList")
        ' Port 0 gives a free port, so that MyTcpClientConnection is tested directly instead of
        ' through the program's listener.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        For Each mode As Integer In {1, 2}
            Using client As New Net.Sockets.TcpClient("127.0.0.1", CType(listener.LocalEndpoint, Net.IPEndPoint).Port)
                Dim connection As New MyTcpClientConnection(listener.AcceptSocket, mode)
                client.Client.Shutdown(Net.Sockets.SocketShutdown.Send)
                client.Client.ReceiveTimeout = 15000
                ' A Receive result of 0 means the connection object closed the socket in an
                ' orderly way, and the 15000 ms timeout makes a hang fail the test instead of
                ' blocking it.
                Assert.That(client.Client.Receive(New Byte(0) {}), [Is].EqualTo(0), "receive mode " & mode & " closes its side")
            End Using
        Next
        listener.Stop()
    End Sub

    <Test>
    Public Sub TheMonitorShowsEveryReaderMessage()
        Dim rows As Integer = MonitorRows.Length
        App.RunReader("123456")
        Dim added As String() = MonitorRows.Skip(rows).ToArray
        ' One reader run adds exactly three rows: the connection row, the time-sync result and the
        ' transaction packet.
        Assert.That(added.Length, [Is].EqualTo(3))
        ' The cells are IP, yyyy/MM/dd HH:mm:ss time, reader name, message and raw packet with STX
        ' and ETX. A reader that is not registered shows as 未知名稱.
        Assert.That(added(1), Does.Match("^127\.0\.0\.1\|\d{4}/\d\d/\d\d \d\d:\d\d:\d\d\|未知名稱\|校時指令執行成功\|\x02010900000631323334353609\x03$"))
        Assert.That(added(2), Does.Contain("|未知名稱|交易完成封包|" & ChrW(2) & "012303"))
        ' The monitor is closed and then reopened from its menu item to show that the menu
        ' rebuilds it as an MDI child. It is minimized again afterwards so that the other tests
        ' find the same state.
        App.OnUI(Sub() App.Forms.frmSockMsg.Close())
        App.OnUI(Sub() App.Main.網路訊息監控ToolStripMenuItem.PerformClick())
        Assert.That(App.OnUI(Function() App.Forms.frmSockMsg.Visible AndAlso App.Forms.frmSockMsg.MdiParent Is App.Main))
        App.OnUI(Sub() App.Forms.frmSockMsg.WindowState = FormWindowState.Minimized)
    End Sub

    <Test>
    Public Sub LrcAndFillZero()
        Assert.That(App.Main.LRC_STR("010802"), [Is].EqualTo("0B"))
        ' The expected 09 is the same checksum that ends the raw packet in the monitor row checked
        ' above.
        Assert.That(App.Main.LRC_STR("0109000006313233343536"), [Is].EqualTo("09"))
        ' FillZero turns spaces into zeros and keeps only the rightmost characters, so "12345"
        ' with length 3 gives "345".
        Assert.That(App.Main.FillZero(" 3", 2), [Is].EqualTo("03"))
        Assert.That(App.Main.FillZero("12345", 3), [Is].EqualTo("345"))
    End Sub

    <Test>
    Public Sub GetBLVersionReadsBLCName()
        ' Finally restores BLC_123456.BA2 and reloads the version, because
        ' StartOpensTheWindowsReadsSettingsAndListens expects 123456.
        Try
            File.Delete(App.Folder("BLC\Split\BLCNAME"))
            App.Main.GetBLVersion()
            Assert.That(gBL_Version, [Is].EqualTo("123456"), "without BLCNAME the version stays")
            ' The version is the part between BLC_ and the extension, so BLC_777777.BA2 gives
            ' 777777.
            App.WriteBLCName("BLC_777777.BA2")
            App.Main.GetBLVersion()
            Assert.That(gBL_Version, [Is].EqualTo("777777"))
        Finally
            App.WriteBLCName("BLC_123456.BA2")
            App.Main.GetBLVersion()
        End Try
    End Sub

    <Test>
    Public Sub OFileSplitsAtTheLastDot()
        ' The split is made at the last dot, so my.file.txt gives the name my.file and the
        ' extension txt. A name with no dot, as below, gets an empty Exten, and FullFileName then
        ' has no trailing dot.
        Dim f As New oFile("C:\RDLog\my.file.txt")
        Assert.That({f.Path, f.FileName, f.Exten}, [Is].EqualTo({"C:\RDLog", "my.file", "txt"}))
        Assert.That(f.FullFileName, [Is].EqualTo("C:\RDLog\my.file.txt"))
        f = New oFile("C:\RDLog\BLCNAME")
        Assert.That({f.Path, f.FileName, f.Exten, f.FullFileName}, [Is].EqualTo({"C:\RDLog", "BLCNAME", "", "C:\RDLog\BLCNAME"}))
    End Sub

    ''' <summary>The monitor's rows, each as its five cells joined by |.</summary>
    Public Shared Function MonitorRows() As String()
        ' The texts of every subitem are joined with |, which gives the format that the tests
        ' match with StartsWith and Contains.
        Return App.OnUI(Function() App.Forms.frmSockMsg.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray)
    End Function
End Class
