Imports System.Drawing.Printing

''' <summary>
''' Tests the search window opened from the main window's 查詢 item, starting unlocked with two
''' devices registered. Each test seeds rows and their files through App.Recording. Search then
''' opens the window modally, runs the test's body in it, presses ExitBtn, and hands each later
''' modal window to the next answer, in the order the windows come up. Item chooses a row by the
''' file name in its column 7, and Found searches and returns the row count.
''' </summary>
<TestFixture>
Public Class SearchTests
    Inherits UnlockedTest

    ''' <summary>
    ''' Runner invokes the base class's SetUp first, since it orders by whether a method is declared
    ''' on the fixture itself. That keeps this registration after App.Unlocked, whose App.Fresh
    ''' empties the equipment table.
    ''' </summary>
    <SetUp>
    Public Sub SecondDevice()
        App.Register("000362000009")
    End Sub

    ''' <summary>Opens 查詢; body works in it, answers answer what it brings up; 離開 closes it.</summary>
    Private Sub Search(ByVal body As Action(Of SearchFrm), ByVal ParamArray answers() As Action(Of Form))
        ' This is set only when the first answer runs. That answer is handed the search window
        ' itself, and the answers passed in queue after it. If the window never shows, Ui.Run's
        ' check on leftover steps fails before the assertion below.
        Dim s As SearchFrm = Nothing
        Ui.Run(Sub() frm.查詢ToolStripMenuItem.PerformClick(),
               {CType(Sub(f)
                          s = f
                          body(s)
                          s.ExitBtn.PerformClick()
                      End Sub, Action(Of Form))}.Concat(answers).ToArray())
        Assert.IsFalse(s.Visible)
    End Sub

    Private Shared Function Item(ByVal s As SearchFrm, ByVal name As String) As ListViewItem
        ' Throws if no row carries the name. Otherwise App.Choose selects the row and makes it the
        ' list's focused item.
        Dim it As ListViewItem = s.ChannelListView.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(7).Text = name)
        App.Choose(s.ChannelListView, it)
        Return it
    End Function

    Private Shared Function Found(ByVal s As SearchFrm) As Integer
        s.SearchBtn.PerformClick()
        Return s.ChannelListView.Items.Count
    End Function

    <Test>
    Public Sub OpensWithEveryDeviceAndDirection()
        Search(Sub(s)
                   ' Index 0 is 全部, followed by the two registered devices in any order. The page
                   ' list stays empty until a search.
                   Assert.AreEqual("全部", s.MacCbo.Items(0))
                   CollectionAssert.AreEquivalent({App.Mac, "000362000009"}, s.MacCbo.Items.Cast(Of Object).Skip(1))
                   Assert.AreEqual({"全部", "IN", "OUT"}, s.DirectionCbo.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray())
                   Assert.AreEqual(0, s.PageCbo.Items.Count)
               End Sub)
    End Sub

    <Test>
    Public Sub EachFilterAloneAndAllTogether()
        ' This is today at 10:00, so the four rows start on distinct days, from three days back to
        ' today.
        Dim t As Date = Now.Date.AddHours(10)
        App.Recording(App.Mac, 1, t.AddDays(-3), "0911", "0221", 0)
        App.Recording(App.Mac, 2, t.AddDays(-2), "0922", "0222", 1)
        App.Recording("000362000009", 3, t.AddDays(-1), "0933", "0223", 0)
        App.Recording("000362000009", 11, t, "0944", "0221", 1)
        Search(Sub(s)
                   Assert.AreEqual(4, Found(s))
                   s.MacCbo.SelectedItem = "000362000009"
                   ' The second device holds the rows numbered 0933 and 0944.
                   Assert.AreEqual(2, Found(s))
                   s.MacCbo.SelectedIndex = 0
                   s.NumberTxt.Text = "0922"
                   Assert.AreEqual(1, Found(s), "number")
                   ' With "1", the expected rows are the one on channel 11 and the one numbered
                   ' 0911. Enter in the box runs the search, and the later start comes first.
                   s.NumberTxt.Text = "1"
                   Ui.KeyPress(s.NumberTxt, ChrW(13))
                   Assert.AreEqual({"0944", "0911"}, s.ChannelListView.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text))
                   s.NumberTxt.Text = ""
                   s.RNumberTxt.Text = "0221"
                   Assert.AreEqual(2, Found(s))
                   s.RNumberTxt.Text = ""
                   ' Index 2, OUT, is expected to give the two rows saved with originator 1 (0922
                   ' and 0944); index 1, IN, gives the two saved with 0.
                   s.DirectionCbo.SelectedIndex = 2
                   Found(s)
                   Assert.AreEqual({"0944", "0922"}, s.ChannelListView.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text))
                   s.DirectionCbo.SelectedIndex = 1
                   Assert.AreEqual(2, Found(s))
                   s.DirectionCbo.SelectedIndex = 0
                   ' The range runs from a minute before two days back to a minute after one day
                   ' back, so only 0922 and 0933 fall inside.
                   s.RecTimeChk.Checked = True
                   s.RecStartTime.Value = t.AddDays(-2).AddMinutes(-1)
                   s.RecStopTime.Value = t.AddDays(-1).AddMinutes(1)
                   Assert.AreEqual(2, Found(s))
                   ' With every filter set, second device, "3", remote 0223 and IN leave only
                   ' 0933, and the status line reports 1 ~ 1 of 1.
                   s.MacCbo.SelectedItem = "000362000009"
                   s.NumberTxt.Text = "3"
                   s.RNumberTxt.Text = "0223"
                   s.DirectionCbo.SelectedIndex = 1
                   Assert.AreEqual(1, Found(s), "all")
                   Assert.AreEqual({"0933", "顯示範圍:1 ~ 1 總筆數:1"}, {s.ChannelListView.Items(0).SubItems(3).Text, s.ToolStripStatusLabel1.Text})
               End Sub)
    End Sub

    <Test>
    Public Sub MoreRowsThanAPageArePagedAndCounted()
        ' These are 105 rows a minute apart without WAV files, enough for a page of 100 and a page
        ' of 5.
        For i As Integer = 1 To 105
            App.Recording(App.Mac, 1, Now.AddMinutes(-i), wav:=False)
        Next
        Search(Sub(s)
                   s.SearchBtn.PerformClick()
                   Assert.AreEqual({"全部", "1", "2"}, s.PageCbo.Items.Cast(Of Object).Select(Function(o) o.ToString()))
                   Assert.AreEqual({1, 100, "顯示範圍:1 ~ 100 總筆數:105"}, {s.PageCbo.SelectedIndex, s.ChannelListView.Items.Count, s.ToolStripStatusLabel1.Text})
                   ' Choosing a page entry reloads the list without another search. 全部 shows every
                   ' row, with a different status text.
                   s.PageCbo.SelectedIndex = 2
                   Assert.AreEqual({5, "顯示範圍:101 ~ 105 總筆數:105"}, {s.ChannelListView.Items.Count, s.ToolStripStatusLabel1.Text})
                   s.PageCbo.SelectedIndex = 0
                   Assert.AreEqual({105, "共有 105 筆錄音檔案"}, {s.ChannelListView.Items.Count, s.ToolStripStatusLabel1.Text})
               End Sub)
    End Sub

    <Test>
    Public Sub ClickingARowConvertsItOrSaysItIsInvalid()
        ' Neither row has a WAV. The good row keeps its two 8000-byte raw files, while both raw
        ' files of the bad row are deleted.
        Dim good As String = App.Recording(App.Mac, 1, Now.AddMinutes(-1), wav:=False)
        Dim bad As String = App.Recording(App.Mac, 2, Now.AddMinutes(-2), wav:=False)
        File.Delete(App.RawOf(App.Mac, 2, bad, "TX"))
        File.Delete(App.RawOf(App.Mac, 2, bad, "RX"))
        Search(Sub(s)
                   s.SearchBtn.PerformClick()
                   Dim it As ListViewItem = Item(s, good)
                   ' A ListView has no PerformClick, so Ui.Click raises its MouseClick handlers
                   ' directly; the click fills columns 10 and 11 of the chosen row.
                   Ui.Click(s.ChannelListView)
                   Assert.AreEqual({"0.015MB", "1.005"}, {it.SubItems(10).Text, it.SubItems(11).Text})
                   it = Item(s, bad)
                   Ui.Click(s.ChannelListView)
                   Assert.AreEqual({"檔案無效", "0"}, {it.SubItems(10).Text, it.SubItems(11).Text})
               End Sub)
    End Sub

    <Test>
    Public Sub PlayAndStopARow()
        ' This row has a WAV, so Play is expected to bring up the player modally. The second
        ' answer reads its URL and closes it.
        Dim name As String = App.Recording(App.Mac, 1, Now.AddMinutes(-1))
        Dim url As String = Nothing
        Search(Sub(s)
                   s.SearchBtn.PerformClick()
                   Item(s, name)
                   s.PlayBtn.PerformClick()
                   s.StopBtn.PerformClick()
                   Assert.IsFalse(s.ToolStripProgressBar1.Visible)
               End Sub, Sub(f)
                            url = CType(f, PlayerCtrlFrm).AxWindowsMediaPlayer1.URL
                            f.Close()
                        End Sub)
        StringAssert.EndsWith(name & ".wav", url)
    End Sub

    <Test>
    Public Sub DeleteRemovesTheRowAndItsFilesAndReloadsThePage()
        Dim gone As String = App.Recording(App.Mac, 1, Now.AddMinutes(-1))
        Dim kept As String = App.Recording(App.Mac, 1, Now.AddMinutes(-2))
        ' The confirmation is answered Yes and the message box after it OK. The reloaded list, the
        ' files and the table must then keep only the other row.
        Search(Sub(s)
                   s.SearchBtn.PerformClick()
                   Item(s, gone)
                   s.刪除ToolStripMenuItem.PerformClick()
                   Assert.AreEqual({kept}, s.ChannelListView.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(7).Text))
               End Sub, Ui.Answer(DialogResult.Yes), Ui.Answer(DialogResult.OK))
        Assert.AreEqual({False, False, False}, {File.Exists(App.WavOf(App.Mac, 1, gone)), File.Exists(App.RawOf(App.Mac, 1, gone, "TX")), File.Exists(App.RawOf(App.Mac, 1, gone, "RX"))})
        Assert.AreEqual(kept, App.Scalar("select FileName from mr_channel_recorder"))
    End Sub

    <Test>
    Public Sub SaveCopiesTheWavOrSaysItIsMissing()
        Dim name As String = App.Recording(App.Mac, 1, Now.AddMinutes(-1))
        Dim missing As String = App.Recording(App.Mac, 2, Now.AddMinutes(-2), wav:=False)
        Dim target As String = Path.Combine(App.Root, "saved.wav")
        ' The first save brings up the save dialog, which Ui.SaveAs fills with target; the row
        ' without a WAV brings up only a message box. SaveAs notes no message, so the single
        ' recorded text comes from that box.
        Search(Sub(s)
                   s.SearchBtn.PerformClick()
                   Item(s, name)
                   s.另存檔案ToolStripMenuItem.PerformClick()
                   Item(s, missing)
                   s.另存檔案ToolStripMenuItem.PerformClick()
               End Sub, Ui.SaveAs(target), Ui.Answer(DialogResult.OK))
        Assert.AreEqual(File.ReadAllBytes(App.WavOf(App.Mac, 1, name)), File.ReadAllBytes(target))
        Assert.AreEqual({"檔案不存在..."}, Ui.Messages)
    End Sub

    <Test>
    Public Sub RecordingFolderOpensExplorerOnTheChannelsWavFolder()
        Dim name As String = App.Recording(App.Mac, 4, Now.AddMinutes(-1))
        ' App.Explorer returns the folder that was asked to be opened while the search ran, read
        ' from a log file that it waits for.
        Dim opened As String = App.Explorer(Sub() Search(Sub(s)
                                                             s.SearchBtn.PerformClick()
                                                             Item(s, name)
                                                             s.錄音檔路徑ToolStripMenuItem.PerformClick()
                                                         End Sub))
        Assert.AreEqual(Path.Combine(App.Root, "WavData", App.Mac, "4"), opened)
    End Sub

    <Test>
    Public Sub WithNoRowChosenEachAsksForOne()
        App.Recording(App.Mac, 1, Now.AddMinutes(-1))
        ' A row is listed but none is chosen, so each of the four actions brings up one message
        ' box, answered OK in turn.
        Search(Sub(s)
                   s.SearchBtn.PerformClick()
                   s.PlayBtn.PerformClick()
                   s.刪除ToolStripMenuItem.PerformClick()
                   s.另存檔案ToolStripMenuItem.PerformClick()
                   s.錄音檔路徑ToolStripMenuItem.PerformClick()
               End Sub, Enumerable.Repeat(Ui.Answer(DialogResult.OK), 4).ToArray())
        Assert.AreEqual(Enumerable.Repeat("請選擇一個項目...", 4), Ui.Messages)
    End Sub

    <Test>
    Public Sub AColumnHeaderSortsAndAgainReverses()
        For Each number In {"0922", "0911", "0933"}
            ' Each number also sets how many minutes back its start lies, so the three rows get
            ' distinct starts.
            App.Recording(App.Mac, 1, Now.AddMinutes(-CInt(number)), number:=number)
        Next
        Search(Sub(s)
                   s.SearchBtn.PerformClick()
                   Dim numbers = Function() s.ChannelListView.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text).ToArray()
                   ' The first click on column 3 is expected to sort ascending, and the second to
                   ' reverse it.
                   Ui.ColumnClick(s.ChannelListView, 3)
                   Assert.AreEqual({"0911", "0922", "0933"}, numbers())
                   Ui.ColumnClick(s.ChannelListView, 3)
                   Assert.AreEqual({"0933", "0922", "0911"}, numbers())
               End Sub)
    End Sub

    ''' <summary>The pages that a print preview shows.</summary>
    Private Shared Function Pages(ByVal f As Form) As Integer
        ' A PreviewPrintController makes Print render the document's pages as preview pages
        ' instead of sending them to a printer, so their count is what the preview shows.
        Dim doc As PrintDocument = CType(f, PrintPreviewDialog).Document
        Dim preview As New PreviewPrintController
        doc.PrintController = preview
        doc.Print()
        Return preview.GetPreviewPageInfo().Length
    End Function

    <Test>
    Public Sub PrintSaysEnterDataForAnEmptyListAndPreviewsEveryRowOnAsManyPagesAsItTakes()
        Dim one As Integer, many As Integer
        ' The table holds one row on channel 2 numbered 0977 and 199 rows on channel 1, 200 in
        ' all. The print before any search meets an empty list and brings up the single message
        ' box.
        App.Recording(App.Mac, 2, Now.AddDays(-1), number:="0977")
        For i As Integer = 1 To 199
            App.Recording(App.Mac, 1, Now.AddMinutes(-i), wav:=False)
        Next
        Search(Sub(s)
                   s.PrintBtn.PerformClick()
                   ' Filtering to 0977 leaves one row, which is expected to preview on one page.
                   s.MacCbo.SelectedItem = App.Mac
                   s.NumberTxt.Text = "0977"
                   s.SearchBtn.PerformClick()
                   s.PrintBtn.PerformClick()
                   s.NumberTxt.Text = ""
                   s.SearchBtn.PerformClick()
                   ' 全部 lists all 200 rows instead of the first page of 100, and their preview
                   ' must take more than two pages.
                   s.PageCbo.SelectedIndex = 0
                   s.PrintBtn.PerformClick()
               End Sub, Ui.Answer(DialogResult.OK),
               Sub(f)
                   one = Pages(f)
                   f.Close()
               End Sub,
               Sub(f)
                   many = Pages(f)
                   f.Close()
               End Sub)
        Assert.AreEqual({"請輸入資料!"}, Ui.Messages)
        Assert.AreEqual(1, one)
        Assert.Greater(many, 2)
    End Sub
End Class
