''' <summary>
''' With no settings file, the first start brings up the settings window. Saving a root folder and
''' port then opens the main window locked, with the menu disabled and a title reporting the
''' database connected. The RawData, WavData and Log folders are made under the root, and both
''' values are written to the settings file.
''' </summary>
<TestFixture>
Public Class StartTests
    Inherits ProgramTest

    <Test>
    Public Sub FirstStartAsksForSettingsThenOpensLockedAndConnected()
        App.Fresh(withSettings:=False)
        Dim frm As mainFrm = App.Start(Sub(f)
                                           Dim s As SystemSetFrm = f
                                           s.RootPathTxt.Text = App.Root
                                           s.ListenPortTxt.Text = CStr(App.Port)
                                           s.SaveBtn.PerformClick()
                                       End Sub)
        StringAssert.EndsWith("(資料庫已連線)", frm.Text)
        Assert.AreEqual("解除鎖定", frm.LockBtn.Text)
        Assert.IsFalse(frm.MenuStrip1.Enabled)
        Assert.IsTrue({"RawData", "WavData", "Log"}.All(Function(d) Directory.Exists(Path.Combine(App.Root, d))))
        Dim ini As New Inifile(sysIniFile)
        Assert.AreEqual(App.Root, ini.ReadValue("SYSTEM", "rootpath"))
        Assert.AreEqual(CStr(App.Port), ini.ReadValue("System", "LocalListenPort"))
    End Sub
End Class
