<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mainFrm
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
    '請勿使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mainFrm))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.設備管理ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.錄音管理ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.查詢ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.參數設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.關於ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.結束ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnLineListView = New System.Windows.Forms.ListView()
        Me.Mac = New System.Windows.Forms.ColumnHeader()
        Me.Channel = New System.Windows.Forms.ColumnHeader()
        Me.StartTime = New System.Windows.Forms.ColumnHeader()
        Me.StopTime = New System.Windows.Forms.ColumnHeader()
        Me.PhoneNumber = New System.Windows.Forms.ColumnHeader()
        Me.FileName = New System.Windows.Forms.ColumnHeader()
        Me.Status = New System.Windows.Forms.ColumnHeader()
        Me.RChannel = New System.Windows.Forms.ColumnHeader()
        Me.RPhoneNumber = New System.Windows.Forms.ColumnHeader()
        Me.Originator = New System.Windows.Forms.ColumnHeader()
        Me.CodecType = New System.Windows.Forms.ColumnHeader()
        Me.RtpAliveTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SystemTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.播放ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.停止ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.移除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlayBarTimer = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ShowMessageTxt = New System.Windows.Forms.TextBox()
        Me.ClearMsgBtn = New System.Windows.Forms.Button()
        Me.StopBtn = New System.Windows.Forms.Button()
        Me.PlayBtn = New System.Windows.Forms.Button()
        Me.LockBtn = New System.Windows.Forms.Button()
        Me.ThreadMonitorTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MysqlMonitorTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DisplayMsgBtn = New System.Windows.Forms.Button()
        Me.DeleteTimer = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 570)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1014, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(132, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(132, 17)
        Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel2"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.設備管理ToolStripMenuItem, Me.錄音管理ToolStripMenuItem, Me.查詢ToolStripMenuItem, Me.參數設定ToolStripMenuItem, Me.關於ToolStripMenuItem, Me.結束ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1014, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '設備管理ToolStripMenuItem
        '
        Me.設備管理ToolStripMenuItem.Name = "設備管理ToolStripMenuItem"
        Me.設備管理ToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.設備管理ToolStripMenuItem.Text = "設備管理"
        '
        '錄音管理ToolStripMenuItem
        '
        Me.錄音管理ToolStripMenuItem.Name = "錄音管理ToolStripMenuItem"
        Me.錄音管理ToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.錄音管理ToolStripMenuItem.Text = "錄音管理"
        '
        '查詢ToolStripMenuItem
        '
        Me.查詢ToolStripMenuItem.Name = "查詢ToolStripMenuItem"
        Me.查詢ToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.查詢ToolStripMenuItem.Text = "查詢"
        '
        '參數設定ToolStripMenuItem
        '
        Me.參數設定ToolStripMenuItem.Name = "參數設定ToolStripMenuItem"
        Me.參數設定ToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.參數設定ToolStripMenuItem.Text = "參數設定"
        '
        '關於ToolStripMenuItem
        '
        Me.關於ToolStripMenuItem.Name = "關於ToolStripMenuItem"
        Me.關於ToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.關於ToolStripMenuItem.Text = "關於"
        '
        '結束ToolStripMenuItem
        '
        Me.結束ToolStripMenuItem.Name = "結束ToolStripMenuItem"
        Me.結束ToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.結束ToolStripMenuItem.Text = "結束"
        '
        'OnLineListView
        '
        Me.OnLineListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Mac, Me.Channel, Me.StartTime, Me.StopTime, Me.PhoneNumber, Me.FileName, Me.Status, Me.RChannel, Me.RPhoneNumber, Me.Originator, Me.CodecType})
        Me.OnLineListView.FullRowSelect = True
        Me.OnLineListView.GridLines = True
        Me.OnLineListView.Location = New System.Drawing.Point(12, 27)
        Me.OnLineListView.Name = "OnLineListView"
        Me.OnLineListView.Size = New System.Drawing.Size(990, 501)
        Me.OnLineListView.TabIndex = 4
        Me.OnLineListView.UseCompatibleStateImageBehavior = False
        Me.OnLineListView.View = System.Windows.Forms.View.Details
        '
        'Mac
        '
        Me.Mac.Text = "設備MAC"
        Me.Mac.Width = 100
        '
        'Channel
        '
        Me.Channel.Text = "錄音端口"
        '
        'StartTime
        '
        Me.StartTime.Text = "錄音開始時間"
        Me.StartTime.Width = 120
        '
        'StopTime
        '
        Me.StopTime.Text = "錄音結束時間"
        Me.StopTime.Width = 120
        '
        'PhoneNumber
        '
        Me.PhoneNumber.Text = "錄音端號碼"
        Me.PhoneNumber.Width = 90
        '
        'FileName
        '
        Me.FileName.Text = "錄音檔案名稱"
        Me.FileName.Width = 130
        '
        'Status
        '
        Me.Status.Text = "目前狀態"
        Me.Status.Width = 100
        '
        'RChannel
        '
        Me.RChannel.Text = "對方端口"
        '
        'RPhoneNumber
        '
        Me.RPhoneNumber.Text = "對方號碼"
        Me.RPhoneNumber.Width = 121
        '
        'Originator
        '
        Me.Originator.Text = "方向"
        Me.Originator.Width = 50
        '
        'CodecType
        '
        Me.CodecType.Text = "編碼"
        '
        'RtpAliveTimer
        '
        Me.RtpAliveTimer.Enabled = True
        Me.RtpAliveTimer.Interval = 10000
        '
        'SystemTimer
        '
        Me.SystemTimer.Enabled = True
        Me.SystemTimer.Interval = 1000
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.播放ToolStripMenuItem1, Me.停止ToolStripMenuItem1, Me.移除ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(101, 70)
        '
        '播放ToolStripMenuItem1
        '
        Me.播放ToolStripMenuItem1.Image = CType(resources.GetObject("播放ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.播放ToolStripMenuItem1.Name = "播放ToolStripMenuItem1"
        Me.播放ToolStripMenuItem1.Size = New System.Drawing.Size(100, 22)
        Me.播放ToolStripMenuItem1.Text = "播放"
        '
        '停止ToolStripMenuItem1
        '
        Me.停止ToolStripMenuItem1.Image = CType(resources.GetObject("停止ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.停止ToolStripMenuItem1.Name = "停止ToolStripMenuItem1"
        Me.停止ToolStripMenuItem1.Size = New System.Drawing.Size(100, 22)
        Me.停止ToolStripMenuItem1.Text = "停止"
        '
        '移除ToolStripMenuItem
        '
        Me.移除ToolStripMenuItem.Image = My.Resources.Resources.icon_delete
        Me.移除ToolStripMenuItem.Name = "移除ToolStripMenuItem"
        Me.移除ToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.移除ToolStripMenuItem.Text = "移除"
        '
        'PlayBarTimer
        '
        Me.PlayBarTimer.Interval = 1000
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Fenrira Recorder"
        Me.NotifyIcon1.Visible = True
        '
        'ShowMessageTxt
        '
        Me.ShowMessageTxt.Location = New System.Drawing.Point(12, 347)
        Me.ShowMessageTxt.Multiline = True
        Me.ShowMessageTxt.Name = "ShowMessageTxt"
        Me.ShowMessageTxt.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ShowMessageTxt.Size = New System.Drawing.Size(671, 181)
        Me.ShowMessageTxt.TabIndex = 5
        '
        'ClearMsgBtn
        '
        Me.ClearMsgBtn.Location = New System.Drawing.Point(93, 534)
        Me.ClearMsgBtn.Name = "ClearMsgBtn"
        Me.ClearMsgBtn.Size = New System.Drawing.Size(75, 33)
        Me.ClearMsgBtn.TabIndex = 6
        Me.ClearMsgBtn.Text = "Clear"
        Me.ClearMsgBtn.UseVisualStyleBackColor = True
        '
        'StopBtn
        '
        Me.StopBtn.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.StopBtn.Image = My.Resources.Resources.icon_stop
        Me.StopBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StopBtn.Location = New System.Drawing.Point(746, 534)
        Me.StopBtn.Name = "StopBtn"
        Me.StopBtn.Size = New System.Drawing.Size(75, 33)
        Me.StopBtn.TabIndex = 1
        Me.StopBtn.Text = "停止"
        Me.StopBtn.UseVisualStyleBackColor = True
        '
        'PlayBtn
        '
        Me.PlayBtn.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.PlayBtn.Image = My.Resources.Resources.icon_play
        Me.PlayBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlayBtn.Location = New System.Drawing.Point(665, 534)
        Me.PlayBtn.Name = "PlayBtn"
        Me.PlayBtn.Size = New System.Drawing.Size(75, 33)
        Me.PlayBtn.TabIndex = 0
        Me.PlayBtn.Text = "播放"
        Me.PlayBtn.UseVisualStyleBackColor = True
        '
        'LockBtn
        '
        Me.LockBtn.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.LockBtn.Location = New System.Drawing.Point(870, 534)
        Me.LockBtn.Name = "LockBtn"
        Me.LockBtn.Size = New System.Drawing.Size(115, 33)
        Me.LockBtn.TabIndex = 7
        Me.LockBtn.Text = "Lock"
        Me.LockBtn.UseVisualStyleBackColor = True
        '
        'ThreadMonitorTimer
        '
        Me.ThreadMonitorTimer.Interval = 2000
        '
        'MysqlMonitorTimer
        '
        Me.MysqlMonitorTimer.Interval = 10000
        '
        'DisplayMsgBtn
        '
        Me.DisplayMsgBtn.Location = New System.Drawing.Point(12, 534)
        Me.DisplayMsgBtn.Name = "DisplayMsgBtn"
        Me.DisplayMsgBtn.Size = New System.Drawing.Size(75, 33)
        Me.DisplayMsgBtn.TabIndex = 8
        Me.DisplayMsgBtn.Text = "顯示訊息"
        Me.DisplayMsgBtn.UseVisualStyleBackColor = True
        '
        'DeleteTimer
        '
        Me.DeleteTimer.Interval = 60000
        '
        'mainFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 592)
        Me.Controls.Add(Me.DisplayMsgBtn)
        Me.Controls.Add(Me.LockBtn)
        Me.Controls.Add(Me.ClearMsgBtn)
        Me.Controls.Add(Me.ShowMessageTxt)
        Me.Controls.Add(Me.OnLineListView)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StopBtn)
        Me.Controls.Add(Me.PlayBtn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "mainFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENRIRA 錄音系統"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PlayBtn As System.Windows.Forms.Button
    Friend WithEvents StopBtn As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents OnLineListView As System.Windows.Forms.ListView
    Friend WithEvents Channel As System.Windows.Forms.ColumnHeader
    Friend WithEvents StartTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents PhoneNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents FileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents Status As System.Windows.Forms.ColumnHeader
    Friend WithEvents Mac As System.Windows.Forms.ColumnHeader
    Friend WithEvents StopTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents RtpAliveTimer As System.Windows.Forms.Timer
    Friend WithEvents SystemTimer As System.Windows.Forms.Timer
    Friend WithEvents RChannel As System.Windows.Forms.ColumnHeader
    Friend WithEvents RPhoneNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 播放ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 停止ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 設備管理ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 錄音管理ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查詢ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 參數設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 關於ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 結束ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Originator As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents PlayBarTimer As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents CodecType As System.Windows.Forms.ColumnHeader
    Friend WithEvents 移除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowMessageTxt As System.Windows.Forms.TextBox
    Friend WithEvents ClearMsgBtn As System.Windows.Forms.Button
    Friend WithEvents LockBtn As System.Windows.Forms.Button
    Friend WithEvents ThreadMonitorTimer As System.Windows.Forms.Timer
    Friend WithEvents MysqlMonitorTimer As System.Windows.Forms.Timer
    Friend WithEvents DisplayMsgBtn As System.Windows.Forms.Button
    Friend WithEvents DeleteTimer As System.Windows.Forms.Timer

End Class
