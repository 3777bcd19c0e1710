<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SystemSetFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SystemSetFrm))
        Me.SaveBtn = New System.Windows.Forms.Button()
        Me.ListenPortTxt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RootPathTxt = New System.Windows.Forms.TextBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.SelectFolderBtn = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DbPasswordTxt = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DbUserNameTxt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MyIPListBox = New System.Windows.Forms.ListBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LoginPasswordTxt = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LoginUserNameTxt = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DelDayTxt = New System.Windows.Forms.TextBox()
        Me.DelDataChk3 = New System.Windows.Forms.CheckBox()
        Me.DelDataChk2 = New System.Windows.Forms.CheckBox()
        Me.DelDataChk1 = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'SaveBtn
        '
        Me.SaveBtn.Location = New System.Drawing.Point(123, 306)
        Me.SaveBtn.Name = "SaveBtn"
        Me.SaveBtn.Size = New System.Drawing.Size(75, 27)
        Me.SaveBtn.TabIndex = 6
        Me.SaveBtn.Text = "確定"
        Me.SaveBtn.UseVisualStyleBackColor = True
        '
        'ListenPortTxt
        '
        Me.ListenPortTxt.Location = New System.Drawing.Point(15, 159)
        Me.ListenPortTxt.Name = "ListenPortTxt"
        Me.ListenPortTxt.Size = New System.Drawing.Size(280, 27)
        Me.ListenPortTxt.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 140)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "接收埠："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(226, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "錄音檔儲存路徑(不可有空白)："
        '
        'RootPathTxt
        '
        Me.RootPathTxt.Location = New System.Drawing.Point(15, 31)
        Me.RootPathTxt.Name = "RootPathTxt"
        Me.RootPathTxt.ReadOnly = True
        Me.RootPathTxt.Size = New System.Drawing.Size(246, 27)
        Me.RootPathTxt.TabIndex = 0
        '
        'SelectFolderBtn
        '
        Me.SelectFolderBtn.Location = New System.Drawing.Point(267, 31)
        Me.SelectFolderBtn.Name = "SelectFolderBtn"
        Me.SelectFolderBtn.Size = New System.Drawing.Size(28, 25)
        Me.SelectFolderBtn.TabIndex = 1
        Me.SelectFolderBtn.Text = "..."
        Me.SelectFolderBtn.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.DbPasswordTxt)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.DbUserNameTxt)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(343, 281)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(280, 107)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "資訊庫連結"
        '
        'DbPasswordTxt
        '
        Me.DbPasswordTxt.Location = New System.Drawing.Point(56, 68)
        Me.DbPasswordTxt.Name = "DbPasswordTxt"
        Me.DbPasswordTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.DbPasswordTxt.Size = New System.Drawing.Size(208, 27)
        Me.DbPasswordTxt.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "密碼："
        '
        'DbUserNameTxt
        '
        Me.DbUserNameTxt.Location = New System.Drawing.Point(56, 30)
        Me.DbUserNameTxt.Name = "DbUserNameTxt"
        Me.DbUserNameTxt.Size = New System.Drawing.Size(208, 27)
        Me.DbUserNameTxt.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "帳號："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "本機IP："
        '
        'MyIPListBox
        '
        Me.MyIPListBox.BackColor = System.Drawing.SystemColors.Control
        Me.MyIPListBox.FormattingEnabled = True
        Me.MyIPListBox.ItemHeight = 16
        Me.MyIPListBox.Location = New System.Drawing.Point(15, 83)
        Me.MyIPListBox.Name = "MyIPListBox"
        Me.MyIPListBox.Size = New System.Drawing.Size(280, 52)
        Me.MyIPListBox.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(647, 352)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(106, 31)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.LoginPasswordTxt)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.LoginUserNameTxt)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 193)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(280, 107)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "登入資訊"
        '
        'LoginPasswordTxt
        '
        Me.LoginPasswordTxt.Location = New System.Drawing.Point(56, 68)
        Me.LoginPasswordTxt.Name = "LoginPasswordTxt"
        Me.LoginPasswordTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.LoginPasswordTxt.Size = New System.Drawing.Size(208, 27)
        Me.LoginPasswordTxt.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "密碼："
        '
        'LoginUserNameTxt
        '
        Me.LoginUserNameTxt.Location = New System.Drawing.Point(56, 30)
        Me.LoginUserNameTxt.Name = "LoginUserNameTxt"
        Me.LoginUserNameTxt.Size = New System.Drawing.Size(208, 27)
        Me.LoginUserNameTxt.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 33)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "帳號："
        '
        'CancelBtn
        '
        Me.CancelBtn.Location = New System.Drawing.Point(204, 306)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 27)
        Me.CancelBtn.TabIndex = 12
        Me.CancelBtn.Text = "取消"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DelDayTxt)
        Me.GroupBox3.Controls.Add(Me.DelDataChk3)
        Me.GroupBox3.Controls.Add(Me.DelDataChk2)
        Me.GroupBox3.Controls.Add(Me.DelDataChk1)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Location = New System.Drawing.Point(381, 159)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(280, 103)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "資料維護"
        '
        'DelDayTxt
        '
        Me.DelDayTxt.Location = New System.Drawing.Point(52, 30)
        Me.DelDayTxt.Name = "DelDayTxt"
        Me.DelDayTxt.Size = New System.Drawing.Size(78, 27)
        Me.DelDayTxt.TabIndex = 15
        '
        'DelDataChk3
        '
        Me.DelDataChk3.AutoSize = True
        Me.DelDataChk3.Location = New System.Drawing.Point(184, 72)
        Me.DelDataChk3.Name = "DelDataChk3"
        Me.DelDataChk3.Size = New System.Drawing.Size(75, 20)
        Me.DelDataChk3.TabIndex = 14
        Me.DelDataChk3.Text = "語音檔"
        Me.DelDataChk3.UseVisualStyleBackColor = True
        '
        'DelDataChk2
        '
        Me.DelDataChk2.AutoSize = True
        Me.DelDataChk2.Location = New System.Drawing.Point(90, 72)
        Me.DelDataChk2.Name = "DelDataChk2"
        Me.DelDataChk2.Size = New System.Drawing.Size(88, 20)
        Me.DelDataChk2.TabIndex = 13
        Me.DelDataChk2.Text = "Raw Data"
        Me.DelDataChk2.UseVisualStyleBackColor = True
        '
        'DelDataChk1
        '
        Me.DelDataChk1.AutoSize = True
        Me.DelDataChk1.Location = New System.Drawing.Point(9, 72)
        Me.DelDataChk1.Name = "DelDataChk1"
        Me.DelDataChk1.Size = New System.Drawing.Size(75, 20)
        Me.DelDataChk1.TabIndex = 12
        Me.DelDataChk1.Text = "資料庫"
        Me.DelDataChk1.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(136, 36)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 16)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "天後的資料"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "刪除"
        '
        'SystemSetFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(311, 346)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.MyIPListBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.SelectFolderBtn)
        Me.Controls.Add(Me.RootPathTxt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListenPortTxt)
        Me.Controls.Add(Me.SaveBtn)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "SystemSetFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "系統設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SaveBtn As System.Windows.Forms.Button
    Friend WithEvents ListenPortTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RootPathTxt As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents SelectFolderBtn As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DbPasswordTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DbUserNameTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MyIPListBox As System.Windows.Forms.ListBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LoginPasswordTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LoginUserNameTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents DelDataChk3 As System.Windows.Forms.CheckBox
    Friend WithEvents DelDataChk2 As System.Windows.Forms.CheckBox
    Friend WithEvents DelDataChk1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DelDayTxt As System.Windows.Forms.TextBox
End Class
