''' <summary>
''' Checks timed deletion of old recordings. Each run writes settings with DeleteDay=30, makes one
''' recording 31 days old on channel 1 and one 29 days old on channel 2, then starts the main window
''' and lets its delete timer fire. Each recording's outcome is read as three flags: its database
''' row, both raw halves, and its wav file.
''' </summary>
<TestFixture>
Public Class DeleteTests
    Inherits ProgramTest

    Private Function Tick(ByVal settings As String) As String()
        App.Fresh(more:="DeleteDay=30" & vbCrLf & settings)
        Dim names() As String = {App.Recording("000362A1B2C3", 1, Now.AddDays(-31)), App.Recording("000362A1B2C3", 2, Now.AddDays(-29))}
        Dim frm As mainFrm = App.Start()
        Assert.IsTrue(frm.DeleteTimer.Enabled)
        ' A 100 ms interval pumped for 500 ms gives the timer several chances to fire before the
        ' checks run.
        frm.DeleteTimer.Interval = 100
        Ui.Pump(500)
        Return names
    End Function

    Private Function Left(ByVal channel As Integer, ByVal name As String) As Boolean()
        Return {CInt(App.Scalar("select count(*) from mr_channel_recorder where Channel=" & channel)) = 1,
                File.Exists(App.RawOf("000362A1B2C3", channel, name, "TX")) And File.Exists(App.RawOf("000362A1B2C3", channel, name, "RX")),
                File.Exists(App.WavOf("000362A1B2C3", channel, name))}
    End Function

    <Test>
    Public Sub RecordingsOlderThanTheDeleteDaysAreDeletedAndNewerOnesKept()
        Dim names() As String = Tick("")
        Assert.AreEqual({False, False, False}, Left(1, names(0)))
        Assert.AreEqual({True, True, True}, Left(2, names(1)))
    End Sub

    <Test>
    Public Sub EachTickBoxDeletesJustWhatItNames()
        For Each chk As Integer In {1, 2, 3}
            ' Each pass turns on exactly one of the three DeleteDataChk settings. Only the flag at
            ' that setting's position must turn false; e.g. with chk 2, the expected flags are
            ' True, False, True.
            Dim names() As String = Tick(String.Join(vbCrLf, {1, 2, 3}.Select(Function(i) "DeleteDataChk" & i & "=" & If(i = chk, 1, 0))))
            Assert.AreEqual({1, 2, 3}.Select(Function(i) i <> chk), Left(1, names(0)), "only " & chk)
            Assert.AreEqual({True, True, True}, Left(2, names(1)))
            App.Stop()
        Next
    End Sub
End Class
