Imports System.IO

''' <summary>
''' Closing the main window ends the whole process (FormClosed calls End), so this runs the built
''' program as its own process, on ReaderPort 6002, and closes its window as a window manager does:
''' an X11 WM_DELETE_WINDOW message.
''' </summary>
Public Class CloseTest
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XInternAtom Lib "libX11.so.6" (ByVal display As IntPtr, ByVal name As String, ByVal onlyIfExists As Integer) As IntPtr
    Private Declare Function XSendEvent Lib "libX11.so.6" (ByVal display As IntPtr, ByVal window As IntPtr, ByVal propagate As Integer, ByVal mask As IntPtr, ByVal xEvent() As Long) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal display As IntPtr) As Integer

    ''' <summary>
    ''' The program needs its own process because closing the window ends the whole process, which
    ''' here would also end the test run's program.
    ''' </summary>
    <Test>
    Public Sub ClosingTheMainWindowStopsListeningAndEndsTheProcess()
        Dim dir As String = Path.Combine(Path.GetTempPath, "xcf-close")
        Directory.CreateDirectory(dir)
        Dim bin As String = TestContext.CurrentContext.TestDirectory
        For Each f As String In Directory.GetFiles(bin, "*.dll").Concat({Path.Combine(bin, "XceedClientFtp.exe")})
            File.Copy(f, Path.Combine(dir, Path.GetFileName(f)), True)
        Next
        ' The test configuration is reused with ReaderPort 6002, so this copy does not clash with
        ' the test run's program listening on 6001.
        File.WriteAllText(Path.Combine(dir, "XceedClientFtp.exe.config"), File.ReadAllText(Path.Combine(bin, "Tests.dll.config")).Replace("""ReaderPort"" value=""6001""", """ReaderPort"" value=""6002"""))
        ' The windows that exist beforehand are recorded, so the window added afterwards is taken
        ' to be the new program's.
        Dim before As String() = MainWindows()
        Dim program As Process = Process.Start(New ProcessStartInfo("mono", "XceedClientFtp.exe") With {.WorkingDirectory = dir, .UseShellExecute = False})
        Try
            App.WaitFor(Function() Listening(6002) AndAlso MainWindows.Except(before).Any, 30, "the program to start")
            Assert.That(Directory.Exists(Path.Combine(dir, "RDLog")), "working folders beside the exe")
            Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
            ' 24 longs are enough to hold the Xlib XEvent union on a 64-bit system. The slots
            ' below follow the XClientMessageEvent layout: type, serial, send_event, display,
            ' window, message_type, format, then the data.
            Dim xEvent(23) As Long
            xEvent(0) = 33 'ClientMessage
            xEvent(2) = 1
            xEvent(3) = display.ToInt64
            xEvent(4) = CLng(MainWindows.Except(before).First)
            xEvent(5) = XInternAtom(display, "WM_PROTOCOLS", 0).ToInt64
            ' Format 32 means the data holds longs. The first one carries the WM_DELETE_WINDOW
            ' atom.
            xEvent(6) = 32
            xEvent(7) = XInternAtom(display, "WM_DELETE_WINDOW", 0).ToInt64
            ' With an event mask of 0 and no propagation, Xlib delivers the event to the client
            ' that created the window, as a window manager's close request would.
            XSendEvent(display, New IntPtr(xEvent(4)), 0, IntPtr.Zero, xEvent)
            XCloseDisplay(display)
            Assert.That(program.WaitForExit(15000), "the process did not end")
            ' After the process exits, nothing should still listen on 6002.
            Assert.That(Listening(6002), [Is].False)
        Finally
            ' The process is killed on any failure, so a hung program does not keep port 6002 for
            ' later runs.
            If Not program.HasExited Then program.Kill()
        End Try
    End Sub

    Private Shared Function Listening(ByVal port As Integer) As Boolean
        ' This matches a listener on any local address, as long as it uses that port.
        Return Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties.GetActiveTcpListeners.Any(Function(ep) ep.Port = port)
    End Function

    ''' <summary>The X windows whose title holds the main window's "~".</summary>
    Private Shared Function MainWindows() As String()
        ' xdotool prints one window ID per line.
        Dim search As Process = Process.Start(New ProcessStartInfo("xdotool", "search --name ~") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim ids As String = search.StandardOutput.ReadToEnd
        search.WaitForExit()
        Return ids.Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
    End Function
End Class
