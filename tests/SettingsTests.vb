''' <summary>
''' Tests the settings window, lock and login, exiting, the listener's port and the about box;
''' ProgramTest's teardown ends the main window after each test. A test that ends the program itself
''' calls Ui.Child, which reruns one of the two shared Subs here in its own process. If that Sub
''' returns, Runner prints "still running" and exits with 3, so the parent checks the output for the
''' printed lines, for the absence of that text and for exit=0.
''' </summary>
<TestFixture>
Public Class SettingsTests
    Inherits ProgramTest

    ''' <summary>
    ''' With no settings file, the start shows the settings window first. This Sub prints the listed
    ''' addresses and the defaults, then cancels.
    ''' </summary>
    Public Shared Sub FirstStartCancelled()
        App.Fresh(withSettings:=False)
        App.Start(Sub(f)
                      Dim s As SystemSetFrm = f
                      Console.WriteLine("ip: " & String.Join(",", s.MyIPListBox.Items.Cast(Of Object)))
                      Console.WriteLine("port: " & s.ListenPortTxt.Text & " user: " & s.LoginUserNameTxt.Text & " days: " & s.DelDayTxt.Text)
                      s.CancelBtn.PerformClick()
                  End Sub)
    End Sub

    <Test>
    Public Sub FirstStartShowsAddressesAndDefaultsAndCancelEndsTheProgram()
        Dim out As String = Ui.Child("FirstStartCancelled")
        ' Only this host's IPv4 addresses are expected, in the same order. Carriage returns are
        ' dropped so that the line ends in vbLf.
        Dim ips = Net.Dns.GetHostAddresses(Net.Dns.GetHostName()).Where(Function(a) a.AddressFamily = Net.Sockets.AddressFamily.InterNetwork)
        StringAssert.Contains("ip: " & String.Join(",", ips) & vbLf, out.Replace(vbCr, ""))
        StringAssert.Contains("port: 5558 user: admin days: 360", out)
        StringAssert.DoesNotContain("still running", out)
        StringAssert.EndsWith("exit=0", out)
    End Sub

    <Test>
    Public Sub DeleteDaysOutside10To1200AndAPortThatIsNoNumberAreRefused()
        ' A port containing a letter keeps the window open with one message. Then 9 and 1201 are
        ' refused and 10 closes the window, which makes three message boxes and a stored DeleteDay
        ' of 10.
        App.Fresh(withSettings:=False)
        Dim frm As mainFrm = App.Start(Sub(f)
                                           Dim s As SystemSetFrm = f
                                           s.RootPathTxt.Text = App.Root
                                           s.ListenPortTxt.Text = "55a8"
                                           s.SaveBtn.PerformClick()
                                           Assert.IsTrue(s.Visible)
                                           s.ListenPortTxt.Text = CStr(App.Port)
                                           For Each days In {"9", "1201", "10"}
                                               s.DelDayTxt.Text = days
                                               s.SaveBtn.PerformClick()
                                               Assert.AreEqual(days = "10", Not s.Visible, days)
                                           Next
                                       End Sub, Ui.Answer(DialogResult.OK), Ui.Answer(DialogResult.OK), Ui.Answer(DialogResult.OK))
        Assert.AreEqual({"接收埠須為 1 ~ 65535 的數字", "刪除天數須大於10天, 小於1200天", "刪除天數須大於10天, 小於1200天"}, Ui.Messages)
        Assert.AreEqual("10", New Inifile(sysIniFile).ReadValue("System", "DeleteDay"))
    End Sub

    <Test>
    Public Sub SavedSettingsShowAgainDecodedAndTheSavedLoginUnlocks()
        Dim frm As mainFrm = App.Unlocked()
        Ui.Run(Sub() frm.參數設定ToolStripMenuItem.PerformClick(),
               Sub(f)
                   Dim s As SystemSetFrm = f
                   s.LoginUserNameTxt.Text = "boss"
                   s.LoginPasswordTxt.Text = "secret"
                   s.DbPasswordTxt.Text = "dbpw"
                   s.SaveBtn.PerformClick()
               End Sub)
        ' The path is read with forward slashes, as App.Fresh writes it. The password must not
        ' appear in the file as typed, yet reopening the window shows all four values as entered.
        StringAssert.DoesNotContain("secret", File.ReadAllText(sysIniFile.Replace("\", "/")))
        Ui.Run(Sub() frm.參數設定ToolStripMenuItem.PerformClick(),
               Sub(f)
                   Dim s As SystemSetFrm = f
                   Assert.AreEqual({App.Root, "boss", "secret", "dbpw"}, {s.RootPathTxt.Text, s.LoginUserNameTxt.Text, s.LoginPasswordTxt.Text, s.DbPasswordTxt.Text})
                   s.CancelBtn.PerformClick()
               End Sub)
        ' The first click locks without any window, and the second brings up the login, which the
        ' saved user and password must pass.
        frm.LockBtn.PerformClick()
        Ui.Run(Sub() frm.LockBtn.PerformClick(), Ui.Login("boss", "secret"))
        Assert.AreEqual("鎖定", frm.LockBtn.Text)
    End Sub

    <Test>
    Public Sub UnlockAndLockAgain()
        Dim frm As mainFrm = App.Unlocked()
        Assert.IsTrue(frm.MenuStrip1.Enabled And frm.PlayBtn.Enabled And frm.StopBtn.Enabled And frm.DisplayMsgBtn.Enabled And frm.ClearMsgBtn.Enabled)
        Assert.AreEqual("鎖定", frm.LockBtn.Text)
        frm.LockBtn.PerformClick()
        Assert.IsFalse(frm.MenuStrip1.Enabled Or frm.PlayBtn.Enabled Or frm.StopBtn.Enabled)
        Assert.AreEqual("解除鎖定", frm.LockBtn.Text)
    End Sub

    <Test>
    Public Sub WrongLoginIsRefusedAndTheThirdTryClosesTheLogin()
        Dim frm As mainFrm = App.Start()
        Dim l As loginFrm = Nothing
        ' Each wrong login must empty both boxes and bring up a message box. After the first two
        ' the login window stays up, so Ui.Again lets the poll hand it to the next step; the third
        ' try closes it and leaves the program locked.
        Dim wrong = Function(last As Boolean) As Action(Of Form)
                        Return Sub(f)
                                   l = f
                                   l.loginUserTxt.Text = "admin"
                                   l.loginPassTxt.Text = "wrong"
                                   l.loginBtn.PerformClick()
                                   Assert.AreEqual("", l.loginUserTxt.Text & l.loginPassTxt.Text)
                                   If Not last Then Ui.Again(f)
                               End Sub
                    End Function
        Ui.Run(Sub() frm.LockBtn.PerformClick(), wrong(False), Ui.Answer(DialogResult.OK), wrong(False), Ui.Answer(DialogResult.OK), wrong(True), Ui.Answer(DialogResult.OK))
        Assert.AreEqual(Enumerable.Repeat("帳號或密碼錯誤!!", 3), Ui.Messages)
        Assert.IsFalse(l.Visible)
        Assert.AreEqual("解除鎖定", frm.LockBtn.Text)
    End Sub

    <Test>
    Public Sub ExitAsksLoginThenConfirmationAndNoKeepsRunning()
        Dim frm As mainFrm = App.Unlocked()
        ' Exit asks for a login and then for confirmation. Answering No leaves the main window
        ' shown and not disposed.
        Ui.Run(Sub() frm.結束ToolStripMenuItem.PerformClick(), Ui.Login("admin", "admin"), Ui.Answer(DialogResult.No))
        Assert.AreEqual({"確定結束錄音軟體?"}, Ui.Messages)
        Assert.IsTrue(frm.Visible And Not frm.IsDisposed)
    End Sub

    Public Shared Sub CloseAnsweredYes()
        App.Fresh()
        Dim frm As mainFrm = App.Start()
        ' Ui.Say prints the confirmation text, which the parent process looks for, and answers
        ' Yes.
        Ui.Run(Sub() frm.Close(), Ui.Login("admin", "admin"), Ui.Say(DialogResult.Yes))
    End Sub

    <Test>
    Public Sub ClosingTheWindowAnsweredYesEndsTheProgram()
        Dim out As String = Ui.Child("CloseAnsweredYes")
        StringAssert.Contains("asked: 確定結束錄音軟體?", out)
        StringAssert.DoesNotContain("still running", out)
        StringAssert.EndsWith("exit=0", out)
    End Sub

    <Test>
    Public Sub NewSettingsRestartTheListenerOnTheNewPort()
        Dim frm As mainFrm = App.Unlocked()
        ' The check polls /proc/net/udp until the port shows or ten seconds pass. After port+1 is
        ' saved, the old port must be free and the new one bound.
        Ui.WaitFor(Function() App.Bound(App.Port))
        Assert.IsTrue(App.Bound(App.Port))
        Ui.Run(Sub() frm.參數設定ToolStripMenuItem.PerformClick(),
               Sub(f)
                   CType(f, SystemSetFrm).ListenPortTxt.Text = CStr(App.Port + 1)
                   CType(f, SystemSetFrm).SaveBtn.PerformClick()
               End Sub)
        Ui.WaitFor(Function() App.Bound(App.Port + 1))
        Assert.AreEqual({False, True}, {App.Bound(App.Port), App.Bound(App.Port + 1)})
    End Sub

    <Test>
    Public Sub AboutShowsNameAndVersion()
        Dim frm As mainFrm = App.Unlocked()
        Ui.Run(Sub() frm.關於ToolStripMenuItem.PerformClick(),
               Sub(f)
                   Dim a As aboutFrm = f
                   Assert.AreEqual("軟體名稱： FENRIRA 錄音管理系統(SQLite) ", a.Label1.Text)
                   Assert.AreEqual("軟體版本： v1.0.0.0", a.Label2.Text)
                   a.Close()
               End Sub)
    End Sub
End Class
