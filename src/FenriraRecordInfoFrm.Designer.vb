<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FenriraRecordInfoFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FenriraRecordInfoFrm))
        Me.ExitBtn = New System.Windows.Forms.Button()
        Me.ChannelListView = New System.Windows.Forms.ListView()
        Me.Channel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RChannel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PhoneNumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RPhoneNumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StartTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StopTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Originator = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CodecType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FileSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RecordSec = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.MacTxt = New System.Windows.Forms.TextBox()
        Me.ModifyBtn = New System.Windows.Forms.Button()
        Me.DeleteBtn = New System.Windows.Forms.Button()
        Me.LocationNameTxt = New System.Windows.Forms.TextBox()
        Me.PhoneNumberTxt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.播放ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.停止ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.刪除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.另存檔案ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.錄音檔路徑ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.刪除全部ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EquipmentListView = New System.Windows.Forms.ListView()
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.PlayBarTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PageCbo = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StopBtn = New System.Windows.Forms.Button()
        Me.PlayBtn = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ExitBtn
        '
        Me.ExitBtn.Location = New System.Drawing.Point(485, 539)
        Me.ExitBtn.Margin = New System.Windows.Forms.Padding(4)
        Me.ExitBtn.Name = "ExitBtn"
        Me.ExitBtn.Size = New System.Drawing.Size(82, 27)
        Me.ExitBtn.TabIndex = 7
        Me.ExitBtn.Text = "離開"
        Me.ExitBtn.UseVisualStyleBackColor = True
        '
        'ChannelListView
        '
        Me.ChannelListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Channel, Me.RChannel, Me.PhoneNumber, Me.RPhoneNumber, Me.StartTime, Me.StopTime, Me.FileName, Me.Originator, Me.CodecType, Me.FileSize, Me.RecordSec})
        Me.ChannelListView.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ChannelListView.FullRowSelect = True
        Me.ChannelListView.GridLines = True
        Me.ChannelListView.LabelWrap = False
        Me.ChannelListView.Location = New System.Drawing.Point(308, 12)
        Me.ChannelListView.Name = "ChannelListView"
        Me.ChannelListView.Size = New System.Drawing.Size(776, 521)
        Me.ChannelListView.TabIndex = 7
        Me.ChannelListView.UseCompatibleStateImageBehavior = False
        Me.ChannelListView.View = System.Windows.Forms.View.Details
        '
        'Channel
        '
        Me.Channel.Tag = ""
        Me.Channel.Text = "錄音端口"
        '
        'RChannel
        '
        Me.RChannel.Text = "對方端口"
        Me.RChannel.Width = 68
        '
        'PhoneNumber
        '
        Me.PhoneNumber.Text = "錄音端號碼"
        Me.PhoneNumber.Width = 80
        '
        'RPhoneNumber
        '
        Me.RPhoneNumber.Text = "對方號碼"
        Me.RPhoneNumber.Width = 80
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
        Me.GroupBox1.Controls.Add(Me.MacTxt)
        Me.GroupBox1.Controls.Add(Me.ModifyBtn)
        Me.GroupBox1.Controls.Add(Me.DeleteBtn)
        Me.GroupBox1.Controls.Add(Me.LocationNameTxt)
        Me.GroupBox1.Controls.Add(Me.PhoneNumberTxt)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 408)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(297, 157)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        '
        'MacTxt
        '
        Me.MacTxt.Location = New System.Drawing.Point(94, 23)
        Me.MacTxt.Name = "MacTxt"
        Me.MacTxt.ReadOnly = True
        Me.MacTxt.Size = New System.Drawing.Size(197, 27)
        Me.MacTxt.TabIndex = 0
        '
        'ModifyBtn
        '
        Me.ModifyBtn.Location = New System.Drawing.Point(135, 122)
        Me.ModifyBtn.Name = "ModifyBtn"
        Me.ModifyBtn.Size = New System.Drawing.Size(75, 27)
        Me.ModifyBtn.TabIndex = 3
        Me.ModifyBtn.Text = "修改"
        Me.ModifyBtn.UseVisualStyleBackColor = True
        '
        'DeleteBtn
        '
        Me.DeleteBtn.Location = New System.Drawing.Point(216, 122)
        Me.DeleteBtn.Name = "DeleteBtn"
        Me.DeleteBtn.Size = New System.Drawing.Size(75, 27)
        Me.DeleteBtn.TabIndex = 4
        Me.DeleteBtn.Text = "刪除"
        Me.DeleteBtn.UseVisualStyleBackColor = True
        '
        'LocationNameTxt
        '
        Me.LocationNameTxt.Location = New System.Drawing.Point(94, 89)
        Me.LocationNameTxt.Name = "LocationNameTxt"
        Me.LocationNameTxt.Size = New System.Drawing.Size(197, 27)
        Me.LocationNameTxt.TabIndex = 2
        '
        'PhoneNumberTxt
        '
        Me.PhoneNumberTxt.Location = New System.Drawing.Point(94, 56)
        Me.PhoneNumberTxt.Name = "PhoneNumberTxt"
        Me.PhoneNumberTxt.Size = New System.Drawing.Size(197, 27)
        Me.PhoneNumberTxt.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "設備名稱："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "電話號碼："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 26)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 16)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "設備MAC："
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.播放ToolStripMenuItem, Me.停止ToolStripMenuItem, Me.刪除ToolStripMenuItem, Me.另存檔案ToolStripMenuItem, Me.錄音檔路徑ToolStripMenuItem, Me.刪除全部ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(137, 136)
        '
        '播放ToolStripMenuItem
        '
        Me.播放ToolStripMenuItem.Image = CType(resources.GetObject("播放ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.播放ToolStripMenuItem.Name = "播放ToolStripMenuItem"
        Me.播放ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.播放ToolStripMenuItem.Text = "播放"
        '
        '停止ToolStripMenuItem
        '
        Me.停止ToolStripMenuItem.Image = CType(resources.GetObject("停止ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.停止ToolStripMenuItem.Name = "停止ToolStripMenuItem"
        Me.停止ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.停止ToolStripMenuItem.Text = "停止"
        '
        '刪除ToolStripMenuItem
        '
        Me.刪除ToolStripMenuItem.Image = CType(resources.GetObject("刪除ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.刪除ToolStripMenuItem.Name = "刪除ToolStripMenuItem"
        Me.刪除ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.刪除ToolStripMenuItem.Text = "刪除"
        '
        '另存檔案ToolStripMenuItem
        '
        Me.另存檔案ToolStripMenuItem.Image = CType(resources.GetObject("另存檔案ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.另存檔案ToolStripMenuItem.Name = "另存檔案ToolStripMenuItem"
        Me.另存檔案ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.另存檔案ToolStripMenuItem.Text = "另存檔案"
        '
        '錄音檔路徑ToolStripMenuItem
        '
        Me.錄音檔路徑ToolStripMenuItem.Image = CType(resources.GetObject("錄音檔路徑ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.錄音檔路徑ToolStripMenuItem.Name = "錄音檔路徑ToolStripMenuItem"
        Me.錄音檔路徑ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.錄音檔路徑ToolStripMenuItem.Text = "錄音檔路徑"
        '
        '刪除全部ToolStripMenuItem
        '
        Me.刪除全部ToolStripMenuItem.Image = Global.ZalroNor.My.Resources.Resources.icon_delete
        Me.刪除全部ToolStripMenuItem.Name = "刪除全部ToolStripMenuItem"
        Me.刪除全部ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.刪除全部ToolStripMenuItem.Text = "刪除全部"
        '
        'EquipmentListView
        '
        Me.EquipmentListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.EquipmentListView.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EquipmentListView.FullRowSelect = True
        Me.EquipmentListView.GridLines = True
        Me.EquipmentListView.Location = New System.Drawing.Point(5, 12)
        Me.EquipmentListView.MultiSelect = False
        Me.EquipmentListView.Name = "EquipmentListView"
        Me.EquipmentListView.Size = New System.Drawing.Size(297, 397)
        Me.EquipmentListView.TabIndex = 24
        Me.EquipmentListView.UseCompatibleStateImageBehavior = False
        Me.EquipmentListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "設備MAC"
        Me.ColumnHeader8.Width = 100
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "電話號碼"
        Me.ColumnHeader9.Width = 100
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "設備名稱"
        Me.ColumnHeader10.Width = 120
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 575)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1096, 22)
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
        'PlayBarTimer
        '
        Me.PlayBarTimer.Interval = 1000
        '
        'PageCbo
        '
        Me.PageCbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PageCbo.FormattingEnabled = True
        Me.PageCbo.Location = New System.Drawing.Point(993, 539)
        Me.PageCbo.Name = "PageCbo"
        Me.PageCbo.Size = New System.Drawing.Size(75, 24)
        Me.PageCbo.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(937, 545)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 16)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Page："
        '
        'StopBtn
        '
        Me.StopBtn.Image = Global.ZalroNor.My.Resources.Resources.icon_stop
        Me.StopBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StopBtn.Location = New System.Drawing.Point(396, 539)
        Me.StopBtn.Name = "StopBtn"
        Me.StopBtn.Size = New System.Drawing.Size(82, 27)
        Me.StopBtn.TabIndex = 6
        Me.StopBtn.Text = "停止"
        Me.StopBtn.UseVisualStyleBackColor = True
        '
        'PlayBtn
        '
        Me.PlayBtn.Image = Global.ZalroNor.My.Resources.Resources.icon_play
        Me.PlayBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PlayBtn.Location = New System.Drawing.Point(308, 539)
        Me.PlayBtn.Name = "PlayBtn"
        Me.PlayBtn.Size = New System.Drawing.Size(82, 27)
        Me.PlayBtn.TabIndex = 5
        Me.PlayBtn.Text = "播放"
        Me.PlayBtn.UseVisualStyleBackColor = True
        '
        'FenriraRecordInfoFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1096, 597)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PageCbo)
        Me.Controls.Add(Me.ExitBtn)
        Me.Controls.Add(Me.StopBtn)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.PlayBtn)
        Me.Controls.Add(Me.EquipmentListView)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ChannelListView)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "FenriraRecordInfoFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FENRIRA 設備錄音資訊"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ExitBtn As System.Windows.Forms.Button
    Friend WithEvents ChannelListView As System.Windows.Forms.ListView
    Friend WithEvents Channel As System.Windows.Forms.ColumnHeader
    Friend WithEvents RChannel As System.Windows.Forms.ColumnHeader
    Friend WithEvents PhoneNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents RPhoneNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents StartTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents StopTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents FileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ModifyBtn As System.Windows.Forms.Button
    Friend WithEvents DeleteBtn As System.Windows.Forms.Button
    Friend WithEvents LocationNameTxt As System.Windows.Forms.TextBox
    Friend WithEvents PhoneNumberTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StopBtn As System.Windows.Forms.Button
    Friend WithEvents PlayBtn As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 播放ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 停止ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 刪除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EquipmentListView As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MacTxt As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Originator As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents PlayBarTimer As System.Windows.Forms.Timer
    Friend WithEvents 錄音檔路徑ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CodecType As System.Windows.Forms.ColumnHeader
    Friend WithEvents FileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents RecordSec As System.Windows.Forms.ColumnHeader
    Friend WithEvents 刪除全部ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageCbo As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents 另存檔案ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
