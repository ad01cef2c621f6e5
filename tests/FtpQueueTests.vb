Imports System.IO
Imports Xceed.ClientFtp

Public Class FtpQueueTests
    <Test>
    Public Sub ANewBlacklistVersionIsPushedToTheReaderOnce()
        ' Waiting for the queue to be idle keeps an earlier test's tasks out of this test's log
        ' counts.
        App.WaitQueueIdle()
        App.ClearFolder(App.ReaderFtpDir)
        ' The file name matches the BLCNAME line written in App's setup, so version 123456 counts
        ' as current.
        File.WriteAllText(App.Folder("BLC\Split\BLC_123456.BA2"), "blacklist part")
        Dim pushes As Integer = App.LogCount("同步黑名單指令")
        ' The reader reports 654321, which differs from 123456 and so triggers one push.
        App.RunReader("654321")
        App.WaitFor(Function() App.LogCount("同步黑名單 完成") > 0, 30, "the blacklist push")
        For Each f As String In Directory.GetFiles(App.Folder("BLC\Split"))
            Assert.That(File.ReadAllText(Path.Combine(App.ReaderFtpDir, Path.GetFileName(f))), [Is].EqualTo(File.ReadAllText(f)))
        Next
        App.RunReader("654321")
        ' Neither the repeated old version nor the matching one may add a push, so the count rises
        ' by exactly one.
        App.RunReader("123456")
        App.WaitQueueIdle()
        Assert.That(App.LogCount("同步黑名單指令"), [Is].EqualTo(pushes + 1))
    End Sub

    <Test>
    Public Sub AFinalPacketPullsTheReaderRecords()
        App.WaitQueueIdle()
        App.ClearFolder(App.ReaderFtpDir)
        App.ClearFolder(App.Folder("RDLogTemp"))
        ' These files sit on the reader's FTP server, which the final packet causes to be pulled
        ' into RDLogTemp.
        File.WriteAllText(Path.Combine(App.ReaderFtpDir, "R1.LOG"), "record 1")
        File.WriteAllText(Path.Combine(App.ReaderFtpDir, "R2.LOG"), "record 2")
        Dim syncs As Integer = App.LogCount("同步記錄 完成")
        App.RunReader("123456")
        App.WaitFor(Function() App.LogCount("同步記錄 完成") > syncs, 30, "the record sync")
        Assert.That(File.ReadAllText(App.Folder("RDLogTemp\R1.LOG")), [Is].EqualTo("record 1"))
        Assert.That(File.ReadAllText(App.Folder("RDLogTemp\R2.LOG")), [Is].EqualTo("record 2"))
    End Sub

    <Test>
    Public Sub QueuedTasksRunOneAtATimeAboutTenSecondsApart()
        App.WaitQueueIdle()
        Dim start As Integer = App.FtpLog.Length
        App.RunReader("123456")
        App.RunReader("123456")
        App.WaitQueueIdle()
        Dim log As String() = App.FtpLog.Skip(start).ToArray
        ' Each queued task logs this line when it is taken from the queue.
        Dim taken As Integer() = Enumerable.Range(0, log.Length).Where(Function(i) log(i).Contains("序列指令：同步記錄指令")).ToArray
        Dim done As Integer() = Enumerable.Range(0, log.Length).Where(Function(i) log(i).Contains("同步記錄 完成")).ToArray
        Assert.That(taken.Length, [Is].EqualTo(2))
        Assert.That(done.Length, [Is].EqualTo(2))
        Assert.That(done(0), [Is].LessThan(taken(1)), "the second task waits for the first")
        ' Both times are parsed from the 19-character timestamp that AddLog puts first on each
        ' line.
        Dim gap As Double = (Date.Parse(log(taken(1)).Substring(0, 19)) - Date.Parse(log(taken(0)).Substring(0, 19))).TotalSeconds
        Assert.That(gap, [Is].InRange(9, 14))
    End Sub

    <Test>
    Public Sub AFailedLoginIsLoggedAndTheNextTaskStillRuns()
        App.WaitQueueIdle()
        Dim password As String = gLogFTP_PW
        Dim failures As Integer = App.LogCount("同步記錄 失敗")
        Dim syncs As Integer = App.LogCount("同步記錄 完成")
        ' The reader's credentials are read each time a task starts. The password is restored in
        ' Finally, so later tests can log in even if this one fails.
        gLogFTP_PW = "wrong"
        Try
            App.RunReader("123456")
            App.WaitFor(Function() App.LogCount("同步記錄 失敗") > failures, 30, "the failed login")
        Finally
            gLogFTP_PW = password
        End Try
        ' A fresh, valid sync after the failure shows that the queue was not left stuck.
        App.RunReader("123456")
        App.WaitFor(Function() App.LogCount("同步記錄 完成") > syncs, 30, "the next task")
    End Sub
End Class
