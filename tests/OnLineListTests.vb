''' <summary>
''' Drives the main window's on-line list. Calls arrive either as device commands sent by App
''' helpers or from device program processes. Rows are then selected and buttons or menu items are
''' clicked. Windows and message boxes that open are handled by the callbacks given to Ui.Run, and
''' their texts are collected in Ui.Messages for the asserts. frm, the main window, comes from the
''' base class.
''' </summary>
<TestFixture>
Public Class OnLineListTests
    Inherits UnlockedTest

    ''' <summary>
    ''' A recording counts as converted once today's log file under the app root holds its "Convert
    ''' file &lt;name&gt;.wav - OK" line.
    ''' </summary>
    Private Function Converted(ByVal name As String) As Boolean
        Return File.ReadAllText(Path.Combine(App.Root, "Log", "Log" & Format(Now, "yyyyMMdd") & ".txt")).Contains("Convert file " & name & ".wav - OK")
    End Function

    <Test>
    Public Sub PlayConvertsAFinishedCallWhenItHasNoWavAndShowsItInThePlayer()
        App.Call(1)
        ' Subitem 5 of a row holds the recording's file name, which locates its wav and its log
        ' line.
        Dim name As String = App.Row(frm, 1).SubItems(5).Text
        Ui.WaitFor(Function() Converted(name), 20000)
        ' With the wav deleted, Play has to convert the recording again before the player opens.
        File.Delete(App.WavOf(App.Mac, 1, name))
        App.Choose(frm.OnLineListView, App.Row(frm, 1))
        Dim url As String = Nothing, state As WMPLib.WMPPlayState
        ' Ui.Run clicks Play and hands the player window that opens to the callback, which reads
        ' URL and playState before closing it.
        Ui.Run(Sub() frm.PlayBtn.PerformClick(),
               Sub(f)
                   Dim p As PlayerCtrlFrm = f
                   url = p.AxWindowsMediaPlayer1.URL
                   state = p.AxWindowsMediaPlayer1.playState
                   p.Close()
               End Sub)
        StringAssert.EndsWith(name & ".wav", url)
        Assert.AreEqual(WMPLib.WMPPlayState.wmppsPlaying, state)
        Assert.IsTrue(File.Exists(App.WavOf(App.Mac, 1, name)))
        ' Together with the assert above, this shows that the player was given a separate file,
        ' which is gone once the player closes, while the recording's own wav remains.
        Assert.IsFalse(File.Exists(url), "the player's copy is deleted")
        frm.StopBtn.PerformClick()
        Assert.IsFalse(frm.ToolStripProgressBar1.Visible)
    End Sub

    <Test>
    Public Sub PlayAndRemoveAskForARowWhenNoneIsChosen()
        Ui.Run(Sub() frm.PlayBtn.PerformClick(), Ui.Answer(DialogResult.OK))
        Ui.Run(Sub() frm.移除ToolStripMenuItem.PerformClick(), Ui.Answer(DialogResult.OK))
        Assert.AreEqual({"請選擇一個項目...", "請選擇一個項目..."}, Ui.Messages)
    End Sub

    <Test>
    Public Sub ARowStillRecordingIsNeitherPlayedNorRemoved()
        ' A start command with no stop leaves the channel's row in the recording state.
        App.Command(1, 1)
        App.Choose(frm.OnLineListView, App.Row(frm, 1))
        Ui.Run(Sub() frm.播放ToolStripMenuItem1.PerformClick(), Ui.Answer(DialogResult.OK))
        Ui.Run(Sub() frm.移除ToolStripMenuItem.PerformClick(), Ui.Answer(DialogResult.OK))
        Assert.AreEqual({"錄音中無法播放!", "錄音中無法移除!"}, Ui.Messages)
        Assert.AreEqual(1, frm.OnLineListView.Items.Count)
    End Sub

    <Test>
    Public Sub RemoveTakesAFinishedRowOffTheList()
        App.Call(1, 10)
        App.Call(2, 10)
        App.Choose(frm.OnLineListView, App.Row(frm, 1))
        frm.移除ToolStripMenuItem.PerformClick()
        ' Row text is the MAC and channel joined by a colon, so only channel 2's row should
        ' remain.
        Assert.AreEqual({App.Mac & ":2"}, frm.OnLineListView.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Sub

    <Test>
    Public Sub AChannelWhoseNumberBeginsAnotherKeepsItsOwnRow()
        ' Channel 10's row exists before channel 1 starts, and "Mac:1" is a prefix of "Mac:10";
        ' channel 1 must still get a separate row with its own number.
        App.Command(10, 1, "0910")
        App.Command(1, 1, "0901")
        Assert.AreEqual({App.Mac & ":10 10 0910", App.Mac & ":1 1 0901"}, frm.OnLineListView.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text & " " & i.SubItems(4).Text))
    End Sub

    <Test>
    Public Sub TheMessagePanelShowsTheListenerAndConverterMessagesAndClears()
        ' The display button toggles both the message box and its clear button; the second press
        ' at the end hides them again.
        frm.DisplayMsgBtn.PerformClick()
        Assert.IsTrue(frm.ShowMessageTxt.Visible And frm.ClearMsgBtn.Visible)
        App.Call(1, 10)
        Dim name As String = App.Row(frm, 1).SubItems(5).Text
        Ui.WaitFor(Function() frm.ShowMessageTxt.Text.Contains("Convert file " & name & ".wav - OK"), 20000)
        StringAssert.Contains("Convert file " & name & ".wav - OK", frm.ShowMessageTxt.Text)
        frm.ClearMsgBtn.PerformClick()
        Assert.AreEqual("", frm.ShowMessageTxt.Text)
        frm.DisplayMsgBtn.PerformClick()
        Assert.IsFalse(frm.ShowMessageTxt.Visible)
    End Sub

    <Test>
    Public Sub CallsAtOnceWithTheMessagesShownEndAsStopAndTheWindowGoesOnAnswering()
        frm.DisplayMsgBtn.PerformClick()
        Dim n As Integer = 20
        ' Twenty device processes on channels 11 to 30 send the same sound at once while the
        ' message panel is shown.
        Dim devices = Enumerable.Range(11, n).Select(Function(ch) Process.Start(New ProcessStartInfo("mono", "FenriraDevice.exe 127.0.0.1 " & App.Port & " " & App.Mac & " " & ch & " 09 02 " & App.Sound()) With {.UseShellExecute = False})).ToList()
        ' A frozen window never answers again: a thread of the test's own ends the run then.
        Dim beat As Date = Now
        ' A watchdog thread kills the whole test process if the loop below stops refreshing beat
        ' for 10 seconds.
        Dim watch As New Threading.Thread(Sub()
                                              Do While (Now - beat).TotalSeconds < 10
                                                  Threading.Thread.Sleep(500)
                                              Loop
                                              Console.WriteLine("FAIL OnLineListTests.CallsAtOnceWithTheMessagesShownEndAsStopAndTheWindowGoesOnAnswering: the main window froze")
                                              Process.GetCurrentProcess().Kill()
                                          End Sub) With {.IsBackground = True}
        watch.Start()
        ' The UI thread waits in the message loop all the time, as the program's does.
        Dim until As Date = Now.AddMinutes(2)
        ' AndAlso binds tighter than OrElse, so the wait ends either when all devices have exited
        ' and the panel holds more than n success lines, or after two minutes. Splitting on the
        ' marker gives one more piece than there are matches; e.g. 20 matches give 21 pieces.
        Do Until devices.All(Function(d) d.HasExited) AndAlso frm.ShowMessageTxt.Text.Split({".wav - OK"}, StringSplitOptions.None).Length > n OrElse Now > until
            Application.DoEvents()
            beat = Now
        Loop
        ' The latest possible date keeps the watchdog from ever firing once the wait is over.
        beat = Date.MaxValue
        Assert.AreEqual(n, frm.OnLineListView.Items.Cast(Of ListViewItem).Count(Function(i) i.SubItems(6).Text = "Stop"))
        Assert.AreEqual(n, App.Scalar("select count(*) from mr_channel_recorder where StopTime > StartTime"))
    End Sub
End Class
