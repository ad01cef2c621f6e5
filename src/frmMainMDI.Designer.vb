<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainMDI
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainMDI))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.工具ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.網路訊息監控ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.重新上傳交易檔案ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.手動產生交易檔ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.手動即時上傳交易檔ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.設定SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer_FtpQueue = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 559)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1092, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(31, 17)
        Me.ToolStripStatusLabel.Text = "狀態"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1092, 25)
        Me.ToolStrip1.TabIndex = 9
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.工具ToolStripMenuItem, Me.設定SToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1092, 24)
        Me.MenuStrip1.TabIndex = 11
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '工具ToolStripMenuItem
        '
        Me.工具ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.網路訊息監控ToolStripMenuItem, Me.重新上傳交易檔案ToolStripMenuItem, Me.手動產生交易檔ToolStripMenuItem, Me.ToolStripMenuItem1, Me.手動即時上傳交易檔ToolStripMenuItem})
        Me.工具ToolStripMenuItem.Name = "工具ToolStripMenuItem"
        Me.工具ToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.工具ToolStripMenuItem.Text = "工具(&T)"
        '
        '網路訊息監控ToolStripMenuItem
        '
        Me.網路訊息監控ToolStripMenuItem.Name = "網路訊息監控ToolStripMenuItem"
        Me.網路訊息監控ToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.網路訊息監控ToolStripMenuItem.Text = "網路訊息監控 "
        '
        '重新上傳交易檔案ToolStripMenuItem
        '
        Me.重新上傳交易檔案ToolStripMenuItem.Name = "重新上傳交易檔案ToolStripMenuItem"
        Me.重新上傳交易檔案ToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.重新上傳交易檔案ToolStripMenuItem.Text = "重新上傳交易檔案"
        '
        '手動產生交易檔ToolStripMenuItem
        '
        Me.手動產生交易檔ToolStripMenuItem.Name = "手動產生交易檔ToolStripMenuItem"
        Me.手動產生交易檔ToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.手動產生交易檔ToolStripMenuItem.Text = "手動產生交易檔"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(179, 6)
        '
        '手動即時上傳交易檔ToolStripMenuItem
        '
        Me.手動即時上傳交易檔ToolStripMenuItem.Name = "手動即時上傳交易檔ToolStripMenuItem"
        Me.手動即時上傳交易檔ToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.手動即時上傳交易檔ToolStripMenuItem.Text = "手動即時上傳交易檔"
        '
        '設定SToolStripMenuItem
        '
        Me.設定SToolStripMenuItem.Name = "設定SToolStripMenuItem"
        Me.設定SToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.設定SToolStripMenuItem.Text = "設定(&S)"
        '
        'Timer_FtpQueue
        '
        Me.Timer_FtpQueue.Interval = 10000
        '
        'Timer2
        '
        Me.Timer2.Interval = 30000
        '
        'frmMainMDI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1092, 581)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMainMDI"
        Me.Text = "停易適~交易資料彙整傳送服務"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 工具ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 網路訊息監控ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 重新上傳交易檔案ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer_FtpQueue As System.Windows.Forms.Timer
    Friend WithEvents 設定SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 手動產生交易檔ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 手動即時上傳交易檔ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
End Class
