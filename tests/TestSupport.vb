Imports System.Reflection
Imports System.Data.SQLite

''' <summary>
''' Drives the program's forms as a user does: each step answers the next modal window that comes
''' up (a dialog of the program or a message box) while an action runs.
''' </summary>
Module Ui
    Public Messages As New List(Of String)
    Public Failures As New List(Of Exception)
    Private steps As New Queue(Of Action(Of Form))
    Private handled As New HashSet(Of Form)
    Private WithEvents poll As Timer

    Sub Reset()
        Messages.Clear()
        Failures.Clear()
        steps.Clear()
        handled.Clear()
    End Sub

    ''' <summary>Runs act; each step answers one modal window, in the order they come up.</summary>
    Sub Run(ByVal act As Action, ByVal ParamArray answers() As Action(Of Form))
        If poll Is Nothing Then
            poll = New Timer With {.Interval = 50}
            poll.Start()
        End If
        For Each a In answers
            steps.Enqueue(a)
        Next
        act()
        WaitFor(Function() steps.Count = 0, 20000)
        If Failures.Count > 0 Then Throw New Exception("in a dialog: " & Failures(0).Message, Failures(0))
        Assert.AreEqual(0, steps.Count, "windows that did not come up; messages: " & String.Join(" | ", Messages))
    End Sub

    Private Sub poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles poll.Tick
        Dim top As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.Modal AndAlso Not handled.Contains(f))
        If top Is Nothing Then Exit Sub
        handled.Add(top)
        AddHandler top.VisibleChanged, Sub() If Not top.Visible Then handled.Remove(top)
        If steps.Count = 0 Then
            ' Nothing was to come up: note it and close it so that the test goes on.
            Messages.Add("unexpected: " & Text(top))
            top.DialogResult = DialogResult.Cancel
            Exit Sub
        End If
        ' Run from the message loop, not inside the tick, so that the timer goes on ticking
        ' while a step brings up the next window.
        Dim stp As Action(Of Form) = steps.Dequeue()
        top.BeginInvoke(Sub()
                            Try
                                stp(top)
                            Catch ex As Exception
                                ' Close the window so that the action that brought it up returns.
                                Failures.Add(ex)
                                top.DialogResult = DialogResult.Cancel
                            End Try
                        End Sub)
    End Sub

    ''' <summary>Lets the next step answer a window that stays up.</summary>
    Sub Again(ByVal f As Form)
        handled.Remove(f)
    End Sub

    ''' <summary>The message of a message box, or the title of another window.</summary>
    Function Text(ByVal f As Form) As String
        Dim fld As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(fld Is Nothing, f.Text, CStr(fld.GetValue(f)))
    End Function

    ''' <summary>A click on a control with the mouse, as its MouseClick handlers get it.</summary>
    Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
    End Sub

    Sub KeyPress(ByVal c As Control, ByVal key As Char)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyPressEventArgs(key)})
    End Sub

    Sub ColumnClick(ByVal lv As ListView, ByVal column As Integer)
        GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lv, {New ColumnClickEventArgs(column)})
    End Sub

    ''' <summary>Answers a save dialog with a file's path.</summary>
    Function SaveAs(ByVal file As String) As Action(Of Form)
        Return Sub(f)
                   Dim dlg As Object = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                   Dim field = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg)
                   CType(field("fileNameComboBox"), ComboBox).Text = file
                   CType(field("openSaveButton"), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Answers a message box, noting its message.</summary>
    Function Answer(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f)
                   Messages.Add(Text(f))
                   f.DialogResult = result
               End Sub
    End Function

    ''' <summary>Fills the login window and presses its login button.</summary>
    Function Login(ByVal user As String, ByVal pass As String) As Action(Of Form)
        Return Sub(f)
                   Dim l As loginFrm = f
                   l.loginUserTxt.Text = user
                   l.loginPassTxt.Text = pass
                   l.loginBtn.PerformClick()
               End Sub
    End Function

    ''' <summary>Runs a shared Sub of the tests in a process of its own; gives what it printed and its exit code.</summary>
    Function Child(ByVal name As String) As String
        Dim psi As New ProcessStartInfo("mono", "ZalroNor.Tests.exe --child " & name) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Application.StartupPath}
        Using p As Process = Process.Start(psi)
            Dim output As String = p.StandardOutput.ReadToEnd()
            If Not p.WaitForExit(60000) Then p.Kill()
            Return output & "exit=" & p.ExitCode
        End Using
    End Function

    ''' <summary>Answers a message box and prints its message, for a child process.</summary>
    Function Say(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f)
                   Console.WriteLine("asked: " & Text(f))
                   f.DialogResult = result
               End Sub
    End Function

    Sub WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal ms As Integer = 10000)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do While Not cond() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Sub Pump(ByVal ms As Integer)
        WaitFor(Function() False, ms)
    End Sub
End Module

''' <summary>Starts and stops the program's main window on a settings file and a root folder of the test's own.</summary>
Module App
    Public Root As String
    Public Port As Integer = 15558

    Function Db() As SQLiteConnection
        Dim c As New SQLiteConnection("Data Source=" & Path.Combine(Application.StartupPath, "zalronor.db") & ";Version=3;")
        c.Open()
        Return c
    End Function

    Sub Sql(ByVal statement As String)
        Using c = Db(), cmd As New SQLiteCommand(statement, c)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Function Scalar(ByVal statement As String) As Object
        Using c = Db(), cmd As New SQLiteCommand(statement, c)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>An empty database and root folder, and a settings file that points at them.</summary>
    Sub Fresh(Optional ByVal withSettings As Boolean = True, Optional ByVal more As String = "")
        Sql("delete from mr_fenrira_equipment")
        Sql("delete from mr_channel_recorder")
        If Root IsNot Nothing AndAlso Directory.Exists(Root) Then Directory.Delete(Root, True)
        Root = Path.Combine(Path.GetTempPath(), "zalronor-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Root)
        File.Delete(sysIniFile.Replace("\", "/"))
        Sys_LoginRetryCnt = 0
        If withSettings Then
            File.WriteAllText(sysIniFile.Replace("\", "/"), "[System]" & vbCrLf & "LocalListenPort=" & Port & vbCrLf & "RootPath=" & Root & vbCrLf & more)
        End If
    End Sub

    ''' <summary>A finished recording: its row, its raw halves and, when wav, its WAV (of sound from ffmpeg when sound).</summary>
    Function Recording(ByVal mac As String, ByVal channel As Integer, ByVal start As Date, Optional ByVal number As String = "0912345678", Optional ByVal remote As String = "0223456789", Optional ByVal originator As Integer = 0, Optional ByVal wav As Boolean = True) As String
        Dim name As String = Format(start, "yyyyMMddHHmmss") & "-" & number
        Using c = Db(), cmd As New SQLiteCommand("insert into mr_channel_recorder values (@m, @c, 1, @n, @r, @s, @e, @f, @o, 0)", c)
            cmd.Parameters.AddWithValue("@m", mac)
            cmd.Parameters.AddWithValue("@c", channel)
            cmd.Parameters.AddWithValue("@n", number)
            cmd.Parameters.AddWithValue("@r", remote)
            cmd.Parameters.AddWithValue("@s", Format(start, "yyyy/MM/dd HH:mm:ss"))
            cmd.Parameters.AddWithValue("@e", Format(start.AddSeconds(3), "yyyy/MM/dd HH:mm:ss"))
            cmd.Parameters.AddWithValue("@f", name)
            cmd.Parameters.AddWithValue("@o", originator)
            cmd.ExecuteNonQuery()
        End Using
        ' The folders that the program made when the call came in, and its log's.
        Dim raw As String = Path.Combine(Root, "RawData", mac, CStr(channel))
        Directory.CreateDirectory(raw)
        Directory.CreateDirectory(Path.Combine(Root, "WavData", mac, CStr(channel)))
        Directory.CreateDirectory(Path.Combine(Root, "Log"))
        File.WriteAllBytes(Path.Combine(raw, name & "-TX.raw"), Enumerable.Repeat(CByte(&HFF), 8000).ToArray())
        File.WriteAllBytes(Path.Combine(raw, name & "-RX.raw"), Enumerable.Repeat(CByte(&H7F), 8000).ToArray())
        If wav Then
            File.WriteAllBytes(WavOf(mac, channel, name), New Byte(16043) {})
        End If
        Return name
    End Function

    Function WavOf(ByVal mac As String, ByVal channel As Integer, ByVal name As String) As String
        Return Path.Combine(Root, "WavData", mac, CStr(channel), name & ".wav")
    End Function

    Function RawOf(ByVal mac As String, ByVal channel As Integer, ByVal name As String, ByVal side As String) As String
        Return Path.Combine(Root, "RawData", mac, CStr(channel), name & "-" & side & ".raw")
    End Function

    Public Const Mac As String = "000362A1B2C3"
    Private soundFile As String

    Sub Register(Optional ByVal mac As String = App.Mac)
        Sql("insert into mr_fenrira_equipment values ('" & mac & "', '0912345678', 'Taipei')")
    End Sub

    ''' <summary>One second of 440 Hz as raw µ-law, made by ffmpeg.</summary>
    Function Sound() As String
        If soundFile Is Nothing Then
            soundFile = Path.Combine(Path.GetTempPath(), "zalronor-test-440.ul")
            Process.Start(New ProcessStartInfo("ffmpeg", "-nostdin -loglevel error -y -f lavfi -i sine=frequency=440:duration=1 -ar 8000 -ac 1 -f mulaw " & soundFile) With {.UseShellExecute = False}).WaitForExit()
        End If
        Return soundFile
    End Function

    Sub Send(ByVal packet() As Byte)
        Using udp As New Net.Sockets.UdpClient()
            udp.Send(packet, packet.Length, "127.0.0.1", Port)
        End Using
    End Sub

    ''' <summary>A device's start (1) or stop (0) command.</summary>
    Sub Command(ByVal channel As Integer, ByVal cmd As Byte, Optional ByVal number As String = "0912345678", Optional ByVal mac As String = App.Mac)
        Send(FenriraDevice.Device.CommandPacket(FenriraDevice.Device.MacValue(mac), CUShort(channel), cmd, 0, 7, number, "0223456789"))
        Ui.Pump(300)
    End Sub

    ''' <summary>Frames of the sound, on both directions, as µ-law.</summary>
    Sub Audio(ByVal channel As Integer, ByVal frames As Integer)
        Dim sound() As Byte = File.ReadAllBytes(App.Sound())
        For i As Integer = 0 To frames - 1
            For direction As Byte = 0 To 1
                Send(FenriraDevice.Device.AudioPacket(FenriraDevice.Device.MacValue(Mac), CUShort(channel), direction, 0, CUShort(i), 1, sound, i * 160))
            Next
            Threading.Thread.Sleep(2)
        Next
        Ui.Pump(300)
    End Sub

    ''' <summary>A whole call on a channel: start, frames of sound, stop.</summary>
    Sub [Call](ByVal channel As Integer, Optional ByVal frames As Integer = 50)
        Command(channel, 1)
        Audio(channel, frames)
        Command(channel, 0)
    End Sub

    ''' <summary>The folder that the Explorer stand-in was asked to open while act ran.</summary>
    Function Explorer(ByVal act As Action) As String
        Dim log As String = Path.Combine(Root, "explorer.log")
        Environment.SetEnvironmentVariable("ZALRONOR_EXPLORER_LOG", log)
        act()
        Ui.WaitFor(Function() File.Exists(log))
        Environment.SetEnvironmentVariable("ZALRONOR_EXPLORER_LOG", Nothing)
        For Each p In Process.GetProcessesByName("xmessage")
            p.Kill()
        Next
        Return File.ReadAllText(log).Trim()
    End Function

    Function Row(ByVal frm As mainFrm, ByVal channel As Integer) As ListViewItem
        Return frm.OnLineListView.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.Text = Mac & ":" & channel)
    End Function

    Sub Choose(ByVal lv As ListView, ByVal item As ListViewItem)
        item.Selected = True
        lv.FocusedItem = item
    End Sub

    ''' <summary>Whether a UDP port of this machine is listened on (Linux's /proc/net/udp).</summary>
    Function Bound(ByVal port As Integer) As Boolean
        Return File.ReadAllLines("/proc/net/udp").Skip(1).Any(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1).EndsWith(":" & port.ToString("X4")))
    End Function

    ''' <summary>Shows the main window as the program does at its start.</summary>
    Function Start(ByVal ParamArray answers() As Action(Of Form)) As mainFrm
        Dim frm As mainFrm = Global.ZalroNor.My.MyProject.Forms.mainFrm
        Ui.Run(Sub() frm.Show(), answers)
        Ui.WaitFor(Function() frm.Visible)
        Return frm
    End Function

    Function Unlocked(Optional ByVal registered As Boolean = False) As mainFrm
        Fresh()
        If registered Then Register()
        Dim frm As mainFrm = Start()
        Ui.Run(Sub() frm.LockBtn.PerformClick(), Ui.Login("admin", "admin"))
        Return frm
    End Function

    ''' <summary>Ends the listener and the converter and disposes of the main window.</summary>
    Sub [Stop]()
        If Global.ZalroNor.My.MyProject.Forms.m_mainFrm Is Nothing Then Exit Sub
        Dim frm As mainFrm = Global.ZalroNor.My.MyProject.Forms.mainFrm
        GetType(mainFrm).GetMethod("ZalroNorClose", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, Nothing)
        ' The next test gets new windows, as a new start of the program does.
        For Each fld In Global.ZalroNor.My.MyProject.Forms.GetType().GetFields().Where(Function(x) x.Name.StartsWith("m_"))
            If fld.GetValue(Global.ZalroNor.My.MyProject.Forms) IsNot Nothing Then CType(fld.GetValue(Global.ZalroNor.My.MyProject.Forms), Form).Dispose()
        Next
        Ui.Pump(200)
    End Sub
End Module

''' <summary>A test of the program: each one ends its main window.</summary>
Public MustInherit Class ProgramTest
    <TearDown>
    Public Sub Done()
        App.Stop()
    End Sub
End Class

''' <summary>A test that starts from the main window unlocked, with the device 000362A1B2C3 registered.</summary>
Public MustInherit Class UnlockedTest
    Inherits ProgramTest
    Protected frm As mainFrm

    <SetUp>
    Public Sub Unlocked()
        frm = App.Unlocked(registered:=True)
    End Sub
End Class
