Imports System.IO
Imports System.Threading
Imports Xceed.ClientFtp

''' <summary>
''' Runs the program once for the whole test run, as My.Application does: its default frmMainMDI on
''' an STA thread, with the reader's FTP server (127.0.0.1:21) and the transaction FTP server
''' (127.0.0.1:2121) of App.config served by pyftpdlib.
''' </summary>
<SetUpFixture>
Public Class App
    Public Shared Main As frmMainMDI
    Public Shared ReaderFtpDir As String = Path.Combine(Path.GetTempPath, "xcf-reader-ftp")
    Public Shared TranFtpDir As String = Path.Combine(Path.GetTempPath, "xcf-tran-ftp")
    Private Shared Servers As New List(Of Process)

    <OneTimeSetUp>
    Public Sub StartProgram()
        Servers.Add(StartFtp(21, ReaderFtpDir, "reader"))
        Servers.Add(StartFtp(2121, TranFtpDir, "tran"))
        WriteBLCName("BLC_123456.BA2")
        Dim shown As New ManualResetEvent(False)
        Dim ui As New Thread(Sub()
                                 Main = Xceed.ClientFtp.My.MyProject.Forms.frmMainMDI
                                 AddHandler Main.Shown, Sub() shown.Set()
                                 Application.Run(Main)
                             End Sub)
        ui.IsBackground = True
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Assert.That(shown.WaitOne(30000), "the main window did not open")
        WaitFor(Function() OnUI(Function() Forms.MainForm.Visible), 10)
    End Sub

    <OneTimeTearDown>
    Public Sub StopServers()
        For Each server As Process In Servers
            server.Kill()
        Next
    End Sub

    Private Shared Function StartFtp(ByVal port As Integer, ByVal dir As String, ByVal user As String) As Process
        Directory.CreateDirectory(dir)
        Dim server As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", String.Format("-m pyftpdlib -i 127.0.0.1 -p {0} -w -d {1} -u {2} -P {2}", port, dir, user)) With {.UseShellExecute = False, .RedirectStandardError = True})
        server.BeginErrorReadLine()
        WaitFor(Function()
                    Try
                        Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                        End Using
                        Return True
                    Catch ex As Exception
                        Return False
                    End Try
                End Function, 20)
        Return server
    End Function

    Public Shared Sub WriteBLCName(ByVal line As String)
        Directory.CreateDirectory(Folder("BLC\Split"))
        File.WriteAllText(Folder("BLC\Split\BLCNAME"), line & vbCrLf)
    End Sub

    ''' <summary>A path beside the program's exe.</summary>
    Public Shared Function Folder(ByVal name As String) As String
        Return Path.Combine(Application.StartupPath, name.Replace("\", "/"))
    End Function

    ''' <summary>The forms as the UI thread's code sees them (My.Forms gives each thread its own).</summary>
    Friend Shared ReadOnly Property Forms As Xceed.ClientFtp.My.MyProject.MyForms
        Get
            Return OnUI(Function() Xceed.ClientFtp.My.MyProject.Forms)
        End Get
    End Property

    ''' <summary>Runs f on the UI thread; fails, rather than waiting for ever, when that thread hangs.</summary>
    Public Shared Function OnUI(Of T)(ByVal f As Func(Of T)) As T
        If Not Main.InvokeRequired Then Return f()
        Dim result As IAsyncResult = Main.BeginInvoke(f)
        Assert.That(result.AsyncWaitHandle.WaitOne(60000), "the UI thread did not answer for a minute")
        Return CType(Main.EndInvoke(result), T)
    End Function

    Public Shared Sub OnUI(ByVal a As Action)
        OnUI(Function()
                 a()
                 Return True
             End Function)
    End Sub

    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Integer, Optional ByVal what As String = "condition")
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Assert.Fail("timed out waiting for " & what)
            Thread.Sleep(200)
        Loop
    End Sub

    ''' <summary>MainForm's log lines, oldest first.</summary>
    Public Shared Function FtpLog() As String()
        Return OnUI(Function() Forms.MainForm.ListBox1.Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray)
    End Function

    Public Shared Function LogCount(ByVal text As String) As Integer
        Return FtpLog.Count(Function(l) l.Contains(text))
    End Function

    ''' <summary>Waits until the FTP queue has nothing queued, running or waiting on Timer_FtpQueue.</summary>
    Public Shared Sub WaitQueueIdle()
        WaitFor(Function() Ftp_Queue.Count = 0 AndAlso Not NeedSkipFtp AndAlso Not OnUI(Function() Forms.MainForm.IsFtpConnect), 90, "the FTP queue")
    End Sub

    ''' <summary>Runs the card reader stand-in against ReaderPort until it hangs up; returns what it printed.</summary>
    Public Shared Function RunReader(ByVal version As String) As String
        Dim reader As Process = Process.Start(New ProcessStartInfo("mono", Path.Combine(TestContext.CurrentContext.TestDirectory, "Reader.exe") & " 127.0.0.1 " & gReaderPort & " " & version) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        If Not reader.WaitForExit(60000) Then reader.Kill()
        Dim output As String = reader.StandardOutput.ReadToEnd
        Return output
    End Function

    Public Shared Sub ClearFolder(ByVal dir As String)
        Directory.CreateDirectory(dir)
        For Each f As String In Directory.GetFiles(dir)
            File.Delete(f)
        Next
    End Sub
End Class
