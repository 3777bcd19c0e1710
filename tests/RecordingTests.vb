''' <summary>
''' Runs the program's listener against real UDP traffic. Calls come from device program processes,
''' or as single packets sent with App.Command, App.Audio and App.Send. The tests then check the
''' main window's list, the recorder table, the raw halves and the converted wav. Every test starts
''' from a fresh app folder with the test device registered. The fixture also covers parallel
''' conversion, the binary field reader and writer, a second start on a busy channel and the alive
''' timeout.
''' </summary>
<TestFixture>
Public Class RecordingTests
    Inherits ProgramTest

    <SetUp>
    Public Sub Registered()
        App.Fresh()
        App.Register()
    End Sub

    ''' <summary>The 16-bit samples of a WAV file's data chunk.</summary>
    Private Shared Function Samples(ByVal wav As String) As Short()
        Dim b() As Byte = File.ReadAllBytes(wav)
        Dim i As Integer = 12
        ' Chunks are walked from offset 12, after the RIFF header and WAVE tag. Each chunk has a
        ' 4-byte id and a 4-byte little-endian size, so the next chunk starts 8 + size bytes
        ' further on.
        Do Until System.Text.Encoding.ASCII.GetString(b, i, 4) = "data"
            i += 8 + BitConverter.ToInt32(b, i + 4)
        Loop
        ' The data size halved gives the count of 16-bit samples; e.g. 16000 bytes gives 8000
        ' samples.
        Return Enumerable.Range(0, BitConverter.ToInt32(b, i + 4) \ 2).Select(Function(k) BitConverter.ToInt16(b, i + 8 + 2 * k)).ToArray()
    End Function

    <Test>
    Public Sub CallFromTheDeviceIsRecordedListedAndConvertedToWav()
        Dim frm As mainFrm = App.Start()
        ' The call is on channel 3, with record-side 0912345678, remote-side 0223456789,
        ' originator 1 and remote channel 7. The asserts below expect these in the row and in the
        ' table, with originator 1 shown as OUT.
        Dim device As Process = Process.Start(New ProcessStartInfo("mono", "FenriraDevice.exe 127.0.0.1 " & App.Port & " " & App.Mac & " 3 0912345678 0223456789 " & App.Sound() & " 1 7") With {.UseShellExecute = False})
        Ui.WaitFor(Function() App.Row(frm, 3) IsNot Nothing)
        Dim cells = Function(it As ListViewItem) {1, 4, 6, 7, 8, 9}.Select(Function(c) it.SubItems(c).Text).ToArray()
        Assert.AreEqual({"3", "0912345678", "Recording...", "7", "0223456789", "OUT"}, cells(App.Row(frm, 3)))
        Ui.WaitFor(Function() device.HasExited)
        Ui.WaitFor(Function() App.Row(frm, 3).SubItems(6).Text = "Stop")
        Dim name As String = App.Row(frm, 3).SubItems(5).Text
        Assert.AreEqual({"Stop", "G711u"}, {App.Row(frm, 3).SubItems(6).Text, App.Row(frm, 3).SubItems(10).Text})
        Assert.AreEqual(1, App.Scalar("select count(*) from mr_channel_recorder where Mac='" & App.Mac & "' and Channel=3 and Originator=1 and RemoteChannel=7 and CodecType=0 and StopTime > StartTime and FileName='" & name & "'"))
        ' Each raw half holds 8000 bytes, one byte per G.711 sample, matching one second at 8000
        ' samples a second.
        Assert.AreEqual({8000, 8000}, {New FileInfo(App.RawOf(App.Mac, 3, name, "TX")).Length, New FileInfo(App.RawOf(App.Mac, 3, name, "RX")).Length})
        Ui.WaitFor(Function() File.ReadAllText(Path.Combine(App.Root, "Log", "Log" & Format(Now, "yyyyMMdd") & ".txt")).Contains("Convert file " & name & ".wav - OK"), 20000)
        ' The mix of the two halves: one second of the 440 Hz sound, about 880 zero crossings.
        Dim pcm() As Short = Samples(App.WavOf(App.Mac, 3, name))
        Assert.AreEqual(8000, pcm.Length, 80)
        ' A crossing is counted wherever two neighbouring samples differ in sign; a 440 Hz tone
        ' crosses twice per cycle, giving 880 in one second, with 30 allowed either way.
        Dim crossings As Integer = Enumerable.Range(1, pcm.Length - 1).Count(Function(k) (pcm(k - 1) < 0) <> (pcm(k) < 0))
        Assert.AreEqual(880, crossings, 30)
        Assert.Greater(pcm.Max(), 3000)
    End Sub

    <Test>
    Public Sub SeveralCallsOnSeveralChannelsAtOnce()
        Dim frm As mainFrm = App.Start()
        ' Four devices on channels 1, 2, 4 and 5 at once, each with record-side number 09 followed
        ' by its channel.
        Dim devices = {1, 2, 4, 5}.Select(Function(ch) Process.Start(New ProcessStartInfo("mono", "FenriraDevice.exe 127.0.0.1 " & App.Port & " " & App.Mac & " " & ch & " 09" & ch & " 02 " & App.Sound()) With {.UseShellExecute = False})).ToList()
        Ui.WaitFor(Function() devices.All(Function(d) d.HasExited))
        Ui.WaitFor(Function() frm.OnLineListView.Items.Count = 4 AndAlso frm.OnLineListView.Items.Cast(Of ListViewItem).All(Function(i) i.SubItems(6).Text = "Stop"))
        Assert.AreEqual({"1", "2", "4", "5"}, frm.OnLineListView.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).OrderBy(Function(t) t))
        ' Conversion can lag behind the stop, so the test waits up to 30 s for four wav files.
        Ui.WaitFor(Function() Directory.GetFiles(Path.Combine(App.Root, "WavData"), "*.wav", SearchOption.AllDirectories).Length = 4, 30000)
        Assert.AreEqual(4, Directory.GetFiles(Path.Combine(App.Root, "WavData"), "*.wav", SearchOption.AllDirectories).Length)
        Assert.AreEqual(4, App.Scalar("select count(*) from mr_channel_recorder where StopTime > StartTime"))
    End Sub

    <Test>
    Public Sub PacketsOfAnUnregisteredDeviceOrChannel0AStopWithoutStartAndAShortDatagramAreIgnored()
        Dim frm As mainFrm = App.Start()
        ' A start from an unregistered MAC, a start on channel 0 and a stop on channel 2 with no
        ' prior start; none may add a row, a table record or a raw folder.
        App.Command(1, 1, mac:="000362000001")
        App.Command(0, 1)
        App.Command(2, 0)
        Assert.AreEqual(0, frm.OnLineListView.Items.Count)
        Assert.AreEqual(0, App.Scalar("select count(*) from mr_channel_recorder"))
        Assert.IsFalse(Directory.Exists(Path.Combine(App.Root, "RawData", "000362000001")))
        ' The listener goes on recording after a datagram too short to hold a header.
        App.Send({&H52, &H43, 0})
        App.Command(1, 1)
        Assert.AreEqual("Recording...", App.Row(frm, 1).SubItems(6).Text)
    End Sub

    <Test>
    Public Sub TwoRecordingsConvertedAtOnceEachGetTheirOwnSound()
        App.Start()
        Dim silent As String = App.Recording(App.Mac, 1, Now.AddMinutes(-1), wav:=False)
        Dim sound As String = App.Recording(App.Mac, 2, Now.AddMinutes(-2), wav:=False)
        ' Only the second recording's TX half becomes the sound; the first keeps the halves
        ' App.Recording made, so a peak below 100 in one wav and above 1000 in the other shows
        ' each thread wrote its own result.
        File.Copy(App.Sound(), App.RawOf(App.Mac, 2, sound, "TX"), True)
        ' Each conversion calls the converter directly on its own thread, given the raw base path
        ' and the target wav path built from Sys_RawDataDir and Sys_WavFileDir.
        Dim convert = Function(ch As Integer, name As String) New Threading.Thread(Sub() GeneralService.MR_TranslateAndMixerToWav(Sys_RawDataDir & "\" & App.Mac & "\" & ch & "\" & name, Sys_WavFileDir & "\" & App.Mac & "\" & ch & "\" & name & ".wav", 0))
        Dim threads = {convert(1, silent), convert(2, sound)}
        Array.ForEach(threads, Sub(t) t.Start())
        Ui.WaitFor(Function() threads.All(Function(t) Not t.IsAlive), 20000)
        Assert.AreEqual({True, True}, {Samples(App.WavOf(App.Mac, 1, silent)).Max() < 100, Samples(App.WavOf(App.Mac, 2, sound)).Max() > 1000})
    End Sub

    <Test>
    Public Sub AFixedWidthStringFieldIsReadOverItsWholeWidth()
        ' 22 bytes hold a 20-byte string field followed by a 2-byte unsigned field. offset and
        ' index advance with each append and extract, so the ushort reads back as 7 only if the
        ' string read consumes all 20 bytes.
        Dim data(21) As Byte, offset As Integer = 0, index As Integer = 0
        BinaryArrayReadWrite.BinaryDataWriter.AppendStringValue("0912", data, offset, 20)
        BinaryArrayReadWrite.BinaryDataWriter.AppendUShortValue(7, data, offset)
        Assert.AreEqual("0912", BinaryArrayReadWrite.BinaryDataReader.ExtractStringValue(data, index, 20))
        Assert.AreEqual(7, BinaryArrayReadWrite.BinaryDataReader.ExtractUShortValue(data, index))
    End Sub

    <Test>
    Public Sub ASecondStartOnABusyChannelEndsTheFirstCall()
        Dim frm As mainFrm = App.Start()
        ' Start 111 and some audio, then start 222 on the same channel. The first call's record
        ' gets a stop time, and the single row now belongs to the new call, whose record still has
        ' StopTime equal to StartTime.
        App.Command(1, 1, "111")
        App.Audio(1, 10)
        Ui.Pump(1000)
        App.Command(1, 1, "222")
        Assert.AreEqual(1, frm.OnLineListView.Items.Count)
        ' Subitem 5, the file name, ends with the new record-side number.
        StringAssert.EndsWith("-222", App.Row(frm, 1).SubItems(5).Text)
        Assert.AreEqual("Recording...", App.Row(frm, 1).SubItems(6).Text)
        Assert.AreEqual(1, App.Scalar("select count(*) from mr_channel_recorder where RecordSideNumber='111' and StopTime > StartTime"))
        Assert.AreEqual(1, App.Scalar("select count(*) from mr_channel_recorder where RecordSideNumber='222' and StopTime = StartTime"))
    End Sub

    <Test>
    Public Sub AChannelThatFallsSilentTimesOut()
        Dim frm As mainFrm = App.Start()
        App.Command(1, 1)
        Assert.AreEqual("Recording...", App.Row(frm, 1).SubItems(6).Text)
        ' The alive check runs every 10 s and gives up after six: here every 50 ms, a second on.
        Ui.Pump(1100)
        frm.RtpAliveTimer.Interval = 50
        Ui.WaitFor(Function() App.Row(frm, 1).SubItems(6).Text = "Timeout")
        Assert.AreEqual("Timeout", App.Row(frm, 1).SubItems(6).Text)
        ' On timeout, subitem 3 gets a value and the table record gets a stop time later than its
        ' start.
        Assert.AreNotEqual("", App.Row(frm, 1).SubItems(3).Text)
        Assert.AreEqual(1, App.Scalar("select count(*) from mr_channel_recorder where StopTime > StartTime"))
    End Sub
End Class
