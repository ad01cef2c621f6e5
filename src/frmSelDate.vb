''' <summary>
''' Picks the day whose transaction files are uploaded again. 確定 hands the day to MainForm and
''' runs the 手動即時上傳交易檔 menu item; 取消 (the CancelButton) only closes.
''' </summary>
Public Class frmSelDate
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        MainForm.TranDate = DateTimePicker1.Value.Date
        frmMainMDI.手動即時上傳交易檔ToolStripMenuItem.PerformClick()
        Me.Close()
    End Sub
End Class
