<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class loginFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(loginFrm))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.exitBtn = New System.Windows.Forms.Button()
        Me.loginBtn = New System.Windows.Forms.Button()
        Me.loginPassTxt = New System.Windows.Forms.TextBox()
        Me.loginUserTxt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("標楷體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(38, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(197, 21)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "FENRIRA 錄音管理系統"
        '
        'exitBtn
        '
        Me.exitBtn.Location = New System.Drawing.Point(173, 114)
        Me.exitBtn.Name = "exitBtn"
        Me.exitBtn.Size = New System.Drawing.Size(74, 30)
        Me.exitBtn.TabIndex = 4
        Me.exitBtn.Text = "離開"
        Me.exitBtn.UseVisualStyleBackColor = True
        '
        'loginBtn
        '
        Me.loginBtn.Location = New System.Drawing.Point(72, 114)
        Me.loginBtn.Name = "loginBtn"
        Me.loginBtn.Size = New System.Drawing.Size(95, 30)
        Me.loginBtn.TabIndex = 3
        Me.loginBtn.Text = "確定"
        Me.loginBtn.UseVisualStyleBackColor = True
        '
        'loginPassTxt
        '
        Me.loginPassTxt.Location = New System.Drawing.Point(72, 81)
        Me.loginPassTxt.Name = "loginPassTxt"
        Me.loginPassTxt.Size = New System.Drawing.Size(175, 27)
        Me.loginPassTxt.TabIndex = 2
        Me.loginPassTxt.UseSystemPasswordChar = True
        '
        'loginUserTxt
        '
        Me.loginUserTxt.Location = New System.Drawing.Point(72, 48)
        Me.loginUserTxt.Name = "loginUserTxt"
        Me.loginUserTxt.Size = New System.Drawing.Size(175, 27)
        Me.loginUserTxt.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "密碼:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "帳號:"
        '
        'loginFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(271, 156)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.exitBtn)
        Me.Controls.Add(Me.loginBtn)
        Me.Controls.Add(Me.loginPassTxt)
        Me.Controls.Add(Me.loginUserTxt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "loginFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "登入"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents exitBtn As System.Windows.Forms.Button
    Friend WithEvents loginBtn As System.Windows.Forms.Button
    Friend WithEvents loginPassTxt As System.Windows.Forms.TextBox
    Friend WithEvents loginUserTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
