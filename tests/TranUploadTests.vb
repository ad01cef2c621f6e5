Imports System.IO
Imports Xceed.ClientFtp

''' <summary>
''' Uploads are started from the main form's menus, and their results are checked in App.TranFtpDir,
''' the folder the FTP server writes to.
''' </summary>
Public Class TranUploadTests
    <Test>
    Public Sub UploadNowSendsTodaysFiles()
        Dim today As String = Prepare(Now)
        File.WriteAllText(Path.Combine(today, "0001_EM_1.LOG"), "em")
        File.WriteAllText(Path.Combine(today, "0001_IPass_1.LOG"), "ipass")
        App.OnUI(Sub() App.Main.手動即時上傳交易檔ToolStripMenuItem.PerformClick())
        WaitUploadDone()
        ' EquivalentTo ignores the order of the files.
        Assert.That(Uploaded, [Is].EquivalentTo({"0001_EM_1.LOG", "0001_IPass_1.LOG"}))
        Assert.That(File.ReadAllText(Path.Combine(App.TranFtpDir, "0001_IPass_1.LOG")), [Is].EqualTo("ipass"))
    End Sub

    <Test>
    Public Sub ReuploadSendsTheChosenDaysFilesOnly()
        ' Both days have a file, so the test only passes if the upload is limited to the chosen
        ' day.
        File.WriteAllText(Path.Combine(Prepare(Now), "TODAY.LOG"), "today")
        File.WriteAllText(Path.Combine(Prepare(Now.AddDays(-1)), "EARLIER.LOG"), "earlier")
        ChooseDate(Now.AddDays(-1))
        WaitUploadDone()
        Assert.That(Uploaded, [Is].EquivalentTo({"EARLIER.LOG"}))
    End Sub

    <Test>
    Public Sub ADateWithoutFilesUploadsNothing()
        Prepare(Now)
        ' Prepare creates the day's folder and it is then deleted, so choosing that day takes the
        ' 找不到資料夾 path.
        Directory.Delete(Prepare(#1/1/2000#))
        Dim missing As Integer = App.LogCount("找不到資料夾")
        ChooseDate(#1/1/2000#)
        WaitUploadDone()
        Assert.That(App.LogCount("找不到資料夾"), [Is].EqualTo(missing + 1))
        Assert.That(Uploaded, [Is].Empty)
    End Sub

    <Test>
    Public Sub AWrongPasswordIsLoggedAndTheProgramGoesOn()
        Prepare(Now)
        Dim password As String = gTranFTP_PW
        Dim failures As Integer = App.LogCount("交易檔FTP連線 失敗")
        ' Finally puts the shared password back even if the wait fails, so that later tests can
        ' still connect.
        gTranFTP_PW = "wrong"
        Try
            App.OnUI(Sub() App.Main.手動即時上傳交易檔ToolStripMenuItem.PerformClick())
            WaitUploadDone()
        Finally
            gTranFTP_PW = password
        End Try
        Assert.That(App.LogCount("交易檔FTP連線 失敗"), [Is].EqualTo(failures + 1))
        Assert.That(App.FtpLog.Last, Does.Contain("交易檔FTP未連線 5次"))
    End Sub

    ''' <summary>Waits for the FTP queue, empties the server and the day's RDLog folder; returns that folder.</summary>
    Private Shared Function Prepare(ByVal day As Date) As String
        ' The FTP queue is drained before clearing, so that a pending upload from an earlier test
        ' cannot land on the server afterwards.
        App.WaitQueueIdle()
        App.ClearFolder(App.TranFtpDir)
        Dim dir As String = App.Folder("RDLog\" & day.ToString("yyyyMMdd"))
        App.ClearFolder(dir)
        Return dir
    End Function

    ''' <summary>重新上傳交易檔案: picks the day in frmSelDate and presses 確定.</summary>
    Private Shared Sub ChooseDate(ByVal day As Date)
        ' BeginInvoke posts the click without waiting for it, so the test thread is not held by
        ' the click handler while frmSelDate is open.
        App.Main.BeginInvoke(New Action(Sub() App.Main.重新上傳交易檔案ToolStripMenuItem.PerformClick()))
        App.WaitFor(Function() App.OnUI(Function() App.Forms.frmSelDate.Visible), 10, "frmSelDate")
        App.OnUI(Sub()
                     App.Forms.frmSelDate.DateTimePicker1.Value = day
                     App.Forms.frmSelDate.Button1.PerformClick()
                 End Sub)
    End Sub

    Private Shared Sub WaitUploadDone()
        ' The pause gives the upload time to enable TimerLogFTP. Without it, the wait below could
        ' see the timer still off and return early.
        Threading.Thread.Sleep(500)
        App.WaitFor(Function() App.OnUI(Function() Not App.Forms.MainForm.TimerLogFTP.Enabled), 30, "TimerLogFTP to stop")
    End Sub

    Private Shared Function Uploaded() As String()
        ' Only file names are returned, so they can be compared with the expected names.
        Return Directory.GetFiles(App.TranFtpDir).Select(Function(f) Path.GetFileName(f)).ToArray
    End Function
End Class
