Imports ZalroNor.Module1
Public Class loginFrm
    Private sysIniT As Inifile
    ''' <summary>
    ''' Set only after a successful match; FormClosing reads it to tell a real login apart from any
    ''' other way of closing.
    ''' </summary>
    Private CheckStatus As Boolean = False
    Private Sub loginBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loginBtn.Click
        ' The INI file is reopened on every click, so each attempt reads the current stored
        ' credentials, and it is closed before the comparison.
        sysIniT = New Inifile(sysIniFile)
        Dim userName As String = sysIniT.ReadValue("SYSTEM", "UserName")
        Dim userPass As String
        If userName = vbNullString Then
            userName = "admin" ' 未設定,預設帳號:admin
        End If
        userPass = sysIniT.ReadValue("SYSTEM", "Password")
        If userPass = vbNullString Then
            userPass = "admin" ' 未設定,預設密碼:admin
        Else
            ' A stored password is kept DES-encrypted and is decrypted here so it can be compared
            ' with the typed plain text.
            userPass = DES.DesSecurity.Decrypt(userPass, "<lg-key>") ' 解密
        End If
        sysIniT.Close()
        ' 比對
        If userName = Me.loginUserTxt.Text And userPass = Me.loginPassTxt.Text Then
            CheckStatus = True
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        Else ' 帳密失敗
            MsgBox("帳號或密碼錯誤!!", MsgBoxStyle.Critical, "訊息")
            Me.loginUserTxt.Clear()
            Me.loginPassTxt.Clear()
            Me.loginUserTxt.Focus()
            ' The counter is tested before it is incremented, so starting from 0 the first two
            ' failures keep the form open and the third closes it with No.
            If Module1.Sys_LoginRetryCnt >= 2 Then
                Me.DialogResult = Windows.Forms.DialogResult.No
            End If
            Module1.Sys_LoginRetryCnt += 1
        End If
    End Sub
    Private Sub loginPassTxt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles loginPassTxt.KeyPress
        ' Asc of the Enter key character is 13, which equals Keys.Enter, so pressing Enter in the
        ' password box submits the form.
        If Asc(e.KeyChar) = Keys.Enter Then
            loginBtn.PerformClick()
        End If
    End Sub
    Private Sub loginFrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This gives the caller a No result when the form is closed by the exit button or the
        ' window close box.
        If CheckStatus = False Then
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
    End Sub
    Private Sub loginFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.loginUserTxt.Clear()
        Me.loginPassTxt.Clear()
        Me.loginUserTxt.Focus()
    End Sub
    Private Sub exitBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exitBtn.Click
        Me.Close()
    End Sub
End Class
