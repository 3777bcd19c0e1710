<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchFrm))
        Me.ChannelListView = New System.Windows.Forms.ListView()
        Me.MAC = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Channel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RChannel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Number = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RNumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StartTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StopTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Originator = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CodecType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FileSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RecordSec = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.MacCbo = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.RNumberTxt = New System.Windows.Forms.TextBox()
        Me.DirectionCbo = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.RecTimeChk = New System.Windows.Forms.CheckBox()
        Me.RecStopTime = New System.Windows.Forms.DateTimePicker()
        Me.RecStartTime = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SearchBtn = New System.Windows.Forms.Button()
        Me.NumberTxt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.播放ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.停止ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.刪除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.另存檔案ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.錄音檔路徑ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ExitBtn = New System.Windows.Forms.Button()
        Me.PlayBarTimer = New System.Windows.Forms.Timer(Me.components)
        Me.StopBtn = New System.Windows.Forms.Button()
        Me.PlayBtn = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PageCbo = New System.Windows.Forms.ComboBox()
        Me.PrintBtn = New System.Windows.Forms.Button()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChannelListView
        '
        Me.ChannelListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.MAC, Me.Channel, Me.RChannel, Me.Number, Me.RNumber, Me.StartTime, Me.StopTime, Me.FileName, Me.Originator, Me.CodecType, Me.FileSize, Me.RecordSec})
        Me.ChannelListView.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ChannelListView.FullRowSelect = True
        Me.ChannelListView.GridLines = True
        Me.ChannelListView.LabelWrap = False
        Me.ChannelListView.Location = New System.Drawing.Point(12, 106)
        Me.ChannelListView.Name = "ChannelListView"
        Me.ChannelListView.Size = New System.Drawing.Size(1006, 422)
        Me.ChannelListView.TabIndex = 7
        Me.ChannelListView.UseCompatibleStateImageBehavior = False
        Me.ChannelListView.View = System.Windows.Forms.View.Details
        '
        'MAC
        '
        Me.MAC.Text = "設備MAC"
        Me.MAC.Width = 80
        '
        'Channel
        '
        Me.Channel.Text = "錄音端口"
        '
        'RChannel
        '
        Me.RChannel.Text = "對方端口"
        Me.RChannel.Width = 68
        '
        'Number
        '
        Me.Number.Text = "錄音端號碼"
        Me.Number.Width = 100
        '
        'RNumber
        '
        Me.RNumber.Text = "對方號碼"
        Me.RNumber.Width = 100
        '
        'StartTime
        '
        Me.StartTime.Text = "錄音開始時間"
        Me.StartTime.Width = 120
        '
        'StopTime
        '
        Me.StopTime.Text = "錄音結束時間"
        Me.StopTime.Width = 130
        '
        'FileName
        '
        Me.FileName.Text = "錄音檔案名稱"
        Me.FileName.Width = 120
        '
        'Originator
        '
        Me.Originator.Text = "方向"
        '
        'CodecType
        '
        Me.CodecType.Text = "編碼"
        '
        'FileSize
        '
        Me.FileSize.Text = "檔案大小"
        Me.FileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RecordSec
        '
        Me.RecordSec.Text = "秒數(Sec)"
        Me.RecordSec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.MacCbo)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.RNumberTxt)
        Me.GroupBox1.Controls.Add(Me.DirectionCbo)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.RecTimeChk)
        Me.GroupBox1.Controls.Add(Me.RecStopTime)
        Me.GroupBox1.Controls.Add(Me.RecStartTime)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.SearchBtn)
        Me.GroupBox1.Controls.Add(Me.NumberTxt)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1006, 88)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "查詢關鍵字"
        '
        'MacCbo
        '
        Me.MacCbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MacCbo.FormattingEnabled = True
        Me.MacCbo.Location = New System.Drawing.Point(6, 54)
        Me.MacCbo.Name = "MacCbo"
        Me.MacCbo.Size = New System.Drawing.Size(130, 24)
        Me.MacCbo.TabIndex = 39
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(275, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 16)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "對方號碼："
        '
        'RNumberTxt
        '
        Me.RNumberTxt.Location = New System.Drawing.Point(278, 53)
        Me.RNumberTxt.Name = "RNumberTxt"
        Me.RNumberTxt.Size = New System.Drawing.Size(130, 27)
        Me.RNumberTxt.TabIndex = 37
        '
        'DirectionCbo
        '
        Me.DirectionCbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DirectionCbo.FormattingEnabled = True
        Me.DirectionCbo.Location = New System.Drawing.Point(414, 54)
        Me.DirectionCbo.Name = "DirectionCbo"
        Me.DirectionCbo.Size = New System.Drawing.Size(74, 24)
        Me.DirectionCbo.TabIndex = 36
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(411, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "方向："
        '
        'RecTimeChk
        '
        Me.RecTimeChk.AutoSize = True
        Me.RecTimeChk.Location = New System.Drawing.Point(504, 34)
        Me.RecTimeChk.Name = "RecTimeChk"
        Me.RecTimeChk.Size = New System.Drawing.Size(15, 14)
        Me.RecTimeChk.TabIndex = 34
        Me.RecTimeChk.UseVisualStyleBackColor = True
        '
        'RecStopTime
        '
        Me.RecStopTime.Location = New System.Drawing.Point(699, 53)
        Me.RecStopTime.Name = "RecStopTime"
        Me.RecStopTime.Size = New System.Drawing.Size(159, 27)
        Me.RecStopTime.TabIndex = 5
        '
        'RecStartTime
        '
        Me.RecStartTime.Location = New System.Drawing.Point(504, 53)
        Me.RecStartTime.Name = "RecStartTime"
        Me.RecStartTime.Size = New System.Drawing.Size(159, 27)
        Me.RecStartTime.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(669, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 16)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "～"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(525, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "開始區間："
        '
        'SearchBtn
        '
        Me.SearchBtn.Location = New System.Drawing.Point(881, 50)
        Me.SearchBtn.Margin = New System.Windows.Forms.Padding(4)
        Me.SearchBtn.Name = "SearchBtn"
        Me.SearchBtn.Size = New System.Drawing.Size(103, 31)
        Me.SearchBtn.TabIndex = 6
        Me.SearchBtn.Text = "查詢"
        Me.SearchBtn.UseVisualStyleBackColor = True
        '
        'NumberTxt
        '
        Me.NumberTxt.Location = New System.Drawing.Point(142, 53)
        Me.NumberTxt.Name = "NumberTxt"
        Me.NumberTxt.Size = New System.Drawing.Size(130, 27)
        Me.NumberTxt.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(139, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 16)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "錄音端口/號碼："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 16)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "設備MAC："
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.播放ToolStripMenuItem, Me.停止ToolStripMenuItem, Me.刪除ToolStripMenuItem, Me.另存檔案ToolStripMenuItem, Me.錄音檔路徑ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(137, 114)
        '
        '播放ToolStripMenuItem
        '
        Me.播放ToolStripMenuItem.Image = My.Resources.Resources.icon_play
        Me.播放ToolStripMenuItem.Name = "播放ToolStripMenuItem"
        Me.播放ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.播放ToolStripMenuItem.Text = "播放"
        '
        '停止ToolStripMenuItem
        '
        Me.停止ToolStripMenuItem.Image = My.Resources.Resources.icon_stop
        Me.停止ToolStripMenuItem.Name = "停止ToolStripMenuItem"
        Me.停止ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.停止ToolStripMenuItem.Text = "停止"
        '
        '刪除ToolStripMenuItem
        '
        Me.刪除ToolStripMenuItem.Image = My.Resources.Resources.icon_delete
        Me.刪除ToolStripMenuItem.Name = "刪除ToolStripMenuItem"
        Me.刪除ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.刪除ToolStripMenuItem.Text = "刪除"
        '
        '另存檔案ToolStripMenuItem
        '
        Me.另存檔案ToolStripMenuItem.Image = My.Resources.Resources.Download_Folder_icon
        Me.另存檔案ToolStripMenuItem.Name = "另存檔案ToolStripMenuItem"
        Me.另存檔案ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.另存檔案ToolStripMenuItem.Text = "另存檔案"
        '
        '錄音檔路徑ToolStripMenuItem
        '
        Me.錄音檔路徑ToolStripMenuItem.Image = My.Resources.Resources.Opened_Folder_icon
        Me.錄音檔路徑ToolStripMenuItem.Name = "錄音檔路徑ToolStripMenuItem"
        Me.錄音檔路徑ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.錄音檔路徑ToolStripMenuItem.Text = "錄音檔路徑"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 566)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1030, 22)
        Me.StatusStrip1.TabIndex = 25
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
        'ExitBtn
        '
        Me.ExitBtn.Location = New System.Drawing.Point(201, 535)
        Me.ExitBtn.Margin = New System.Windows.Forms.Padding(4)
        Me.ExitBtn.Name = "ExitBtn"
        Me.ExitBtn.Size = New System.Drawing.Size(75, 27)
        Me.ExitBtn.TabIndex = 10
        Me.ExitBtn.Text = "離開"
        Me.ExitBtn.UseVisualStyleBackColor = True
        '
        'PlayBarTimer
        '
        Me.PlayBarTimer.Interval = 1000
        '
        'StopBtn
        '
        Me.StopBtn.Image = My.Resources.Resources.icon_stop
        Me.StopBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StopBtn.Location = New System.Drawing.Point(112, 535)
        Me.StopBtn.Name = "StopBtn"
        Me.StopBtn.Size = New System.Drawing.Size(82, 27)
        Me.StopBtn.TabIndex = 9
        Me.StopBtn.Text = "停止"
        Me.StopBtn.UseVisualStyleBackColor = True
        '
        'PlayBtn
        '
        Me.PlayBtn.Image = My.Resources.Resources.icon_play
        Me.PlayBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlayBtn.Location = New System.Drawing.Point(24, 534)
        Me.PlayBtn.Name = "PlayBtn"
        Me.PlayBtn.Size = New System.Drawing.Size(82, 27)
        Me.PlayBtn.TabIndex = 8
        Me.PlayBtn.Text = "播放"
        Me.PlayBtn.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(781, 540)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 16)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Page："
        '
        'PageCbo
        '
        Me.PageCbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PageCbo.FormattingEnabled = True
        Me.PageCbo.Location = New System.Drawing.Point(837, 534)
        Me.PageCbo.Name = "PageCbo"
        Me.PageCbo.Size = New System.Drawing.Size(75, 24)
        Me.PageCbo.TabIndex = 28
        '
        'PrintBtn
        '
        Me.PrintBtn.Location = New System.Drawing.Point(576, 535)
        Me.PrintBtn.Margin = New System.Windows.Forms.Padding(4)
        Me.PrintBtn.Name = "PrintBtn"
        Me.PrintBtn.Size = New System.Drawing.Size(142, 27)
        Me.PrintBtn.TabIndex = 30
        Me.PrintBtn.Text = "列印查詢報表"
        Me.PrintBtn.UseVisualStyleBackColor = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'SearchFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1030, 588)
        Me.Controls.Add(Me.PrintBtn)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.PageCbo)
        Me.Controls.Add(Me.ExitBtn)
        Me.Controls.Add(Me.StopBtn)
        Me.Controls.Add(Me.PlayBtn)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ChannelListView)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "SearchFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "查詢"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChannelListView As System.Windows.Forms.ListView
    Friend WithEvents Channel As System.Windows.Forms.ColumnHeader
    Friend WithEvents RChannel As System.Windows.Forms.ColumnHeader
    Friend WithEvents Number As System.Windows.Forms.ColumnHeader
    Friend WithEvents RNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents StartTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents StopTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents FileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SearchBtn As System.Windows.Forms.Button
    Friend WithEvents NumberTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 播放ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 停止ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 刪除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MAC As System.Windows.Forms.ColumnHeader
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ExitBtn As System.Windows.Forms.Button
    Friend WithEvents StopBtn As System.Windows.Forms.Button
    Friend WithEvents PlayBtn As System.Windows.Forms.Button
    Friend WithEvents Originator As System.Windows.Forms.ColumnHeader
    Friend WithEvents RecStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RecStopTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents RecTimeChk As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents PlayBarTimer As System.Windows.Forms.Timer
    Friend WithEvents 錄音檔路徑ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CodecType As System.Windows.Forms.ColumnHeader
    Friend WithEvents DirectionCbo As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents FileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents RecordSec As System.Windows.Forms.ColumnHeader
    Friend WithEvents 另存檔案ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PageCbo As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents RNumberTxt As System.Windows.Forms.TextBox
    Friend WithEvents MacCbo As System.Windows.Forms.ComboBox
    Friend WithEvents PrintBtn As System.Windows.Forms.Button
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
End Class
