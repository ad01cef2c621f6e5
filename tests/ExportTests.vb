Imports System.IO
Imports Xceed.ClientFtp

Public Class ExportTests
    <Test>
    Public Sub ExportWritesTheUnsentRowsMarksThemSentAndBacksThemUp()
        Dim dir As String = Path.Combine(Path.GetTempPath, "xcf-export")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        Dim schema As String = File.ReadAllText(Path.Combine(TestContext.CurrentContext.TestDirectory, "schema.sql"))
        ' The tenth column is CheckDone. U3 already has CheckDone 1, so only U1 and U2 are
        ' expected in the export, yet all three read 1 afterwards.
        Sqlite(Path.Combine(dir, "EM.db"), schema & "INSERT INTO EMLog VALUES ('2026-12-01 10:00:00','U1','2026-12-01 09:00:00',100,20,80,'CARD1','REQ1','RES1',0,'D1')," &
               "('2026-12-01 11:00:00','U2','2026-12-01 09:30:00',200,50,150,'CARD2','REQ2','RES2',0,'D2'),('2026-12-01 12:00:00','U3','2026-12-01 09:45:00',1,1,0,'CARD3','REQ3','RES3',1,'D3');")
        Sqlite(Path.Combine(dir, "IPass.db"), schema & "INSERT INTO IPassLog VALUES ('2026-12-02 10:00:00','P1','2026-12-02 08:00:00',300,30,270,'IC1','IREQ1','IRES1',0)," &
               "('2026-12-02 10:00:01','P2','2026-12-02 08:00:00',400,40,360,'IC2','IREQ2','IRES2',0);")
        ' The connection strings point at the temporary databases. Only their Data Source is used.
        strEMCS = "Data Source=" & Path.Combine(dir, "EM.db")
        strIPassCS = "Data Source=" & Path.Combine(dir, "IPass.db")
        gBackupPath = Path.Combine(dir, "Backup")

        Dim files As String() = Export()
        ' Fields are joined by underscores, with times written as yyyy/MM/dd HH:mm:ss. CheckDone
        ' is left out, and the IPass rows have no last column.
        Assert.That(File.ReadAllLines(files(0)), [Is].EqualTo({
            "2026/12/01 10:00:00_U1_2026/12/01 09:00:00_100_20_80_CARD1_REQ1_RES1_D1",
            "2026/12/01 11:00:00_U2_2026/12/01 09:30:00_200_50_150_CARD2_REQ2_RES2_D2"}))
        Assert.That(File.ReadAllLines(files(1)), [Is].EqualTo({
            "2026/12/02 10:00:00_P1_2026/12/02 08:00:00_300_30_270_IC1_IREQ1_IRES1",
            "2026/12/02 10:00:01_P2_2026/12/02 08:00:00_400_40_360_IC2_IREQ2_IRES2"}))
        Assert.That(Sqlite(Path.Combine(dir, "EM.db"), "SELECT UserID, CheckDone FROM EMLog ORDER BY LogTime;"), [Is].EqualTo("U1|1" & vbLf & "U2|1" & vbLf & "U3|1" & vbLf))
        Assert.That(Sqlite(Path.Combine(dir, "IPass.db"), "SELECT count(*) FROM IPassLog WHERE CheckDone = 1;"), [Is].EqualTo("2" & vbLf))
        For Each f As String In files
            ' Each exported file must also be in gBackupPath under the same name with identical
            ' content.
            Assert.That(File.ReadAllText(Path.Combine(gBackupPath, Path.GetFileName(f))), [Is].EqualTo(File.ReadAllText(f)))
        Next

        ' Waiting more than a second gives the next export's files a different name from the first
        ' one's.
        Threading.Thread.Sleep(1100)
        For Each f As String In Export()
            ' No rows are still unsent, so both new files are empty.
            Assert.That(File.ReadAllText(f), [Is].Empty)
        Next
    End Sub

    <Test>
    Public Sub ExportReportsADatabaseError()
        ' The empty database has no EMLog table, so the export fails, and the message names that
        ' table.
        strEMCS = "Data Source=" & Path.Combine(Path.GetTempPath, "xcf-empty.db")
        strIPassCS = strEMCS
        ' BeginInvoke is used because the click shows a modal message box that blocks the UI
        ' thread. The test then polls for that box.
        App.Main.BeginInvoke(New Action(Sub() App.Main.手動產生交易檔ToolStripMenuItem.PerformClick()))
        Assert.That(MessageBoxText, Does.Contain("|CreateAllTranLog error = ").And.Contains("EMLog"))
        ' The next export's log files are named for a later second.
        Threading.Thread.Sleep(1100)
    End Sub

    ''' <summary>Runs 手動產生交易檔, checks and closes its message box; returns the new EM and IPass files.</summary>
    Private Shared Function Export() As String()
        Dim day As String = App.Folder("RDLog\" & Now.ToString("yyyyMMdd"))
        ' The new files are found by comparing this day's folder before and after the export.
        Dim before As String() = If(Directory.Exists(day), Directory.GetFiles(day), {})
        App.Main.BeginInvoke(New Action(Sub() App.Main.手動產生交易檔ToolStripMenuItem.PerformClick()))
        Assert.That(MessageBoxText, [Is].EqualTo("成功|手動產生交易檔完成!"))
        Dim added As String() = Directory.GetFiles(day).Except(before).ToArray
        ' Single fails unless exactly one new EM file and exactly one new IPass file appeared.
        Return {added.Single(Function(f) f.Contains("_EM_")), added.Single(Function(f) f.Contains("_IPass_"))}
    End Function

    ''' <summary>Waits for a message box, closes it and returns its title and text, joined by |.</summary>
    Private Shared Function MessageBoxText() As String
        Dim box As Form = Nothing
        App.WaitFor(Function()
                        ' The box is recognised by its form type name, so the poll ignores other
                        ' open forms.
                        box = App.OnUI(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm"))
                        Return box IsNot Nothing
                    End Function, 20, "the message box")
        ' The message text comes from the form's non-public field msgbox_text, read by reflection.
        Dim text As String = box.Text & "|" & box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box).ToString
        App.OnUI(Sub() box.Close())
        Return text
    End Function

    Private Shared Function Sqlite(ByVal db As String, ByVal sql As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("sqlite3", db) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
        p.StandardInput.Write(sql)
        p.StandardInput.Close()
        Dim output As String = p.StandardOutput.ReadToEnd
        p.WaitForExit()
        Return output
    End Function
End Class
