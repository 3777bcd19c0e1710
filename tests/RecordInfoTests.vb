''' <summary>
''' Exercises the device management window and the device registration dialog. The tests cover
''' registering, editing and deleting a device, paging through its recordings, and converting,
''' playing, saving, deleting and sorting those recordings. They also cover what happens when the
''' device table is missing. Most tests go through Manage, which opens the management window,
''' selects the first device, runs the test's body inside the window and then closes it. Handlers
''' passed after the body answer the message boxes and windows that open, and the texts shown are
''' checked afterwards in Ui.Messages. App.Recording creates recordings on disk and in the database
''' before the window opens.
''' </summary>
<TestFixture>
Public Class RecordInfoTests
    Inherits UnlockedTest

    ''' <summary>Opens 錄音管理 on the device; body works in it, answers answer what it brings up.</summary>
    Private Sub Manage(ByVal body As Action(Of FenriraRecordInfoFrm), ByVal ParamArray answers() As Action(Of Form))
        ' The body is wrapped as the first handler: a one-element array of a lambda is mapped to
        ' Action(Of Form) and joined with answers, so Ui.Run receives one flat array.
        Ui.Run(Sub() frm.錄音管理ToolStripMenuItem.PerformClick(),
               {Function(f As Form) As Boolean
                    Dim r As FenriraRecordInfoFrm = f
                    ' When a device is listed, it is selected and clicked so the window loads that
                    ' device's fields and recordings; with none listed, the body runs on the empty
                    ' window.
                    If r.EquipmentListView.Items.Count > 0 Then
                        App.Choose(r.EquipmentListView, r.EquipmentListView.Items(0))
                        Ui.Click(r.EquipmentListView)
                    End If
                    body(r)
                    ' Closing through the exit button ends the window, so Ui.Run can move on to
                    ' the remaining handlers.
                    r.ExitBtn.PerformClick()
                    Return True
                End Function}.Select(Function(b) CType(Sub(f) b(f), Action(Of Form))).Concat(answers).ToArray())
    End Sub

    Private Shared Function Item(ByVal r As FenriraRecordInfoFrm, ByVal name As String) As ListViewItem
        ' Matches the recording by file name in subitem 6 and selects it; First throws if no row
        ' matches.
        Dim it As ListViewItem = r.ChannelListView.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(6).Text = name)
        App.Choose(r.ChannelListView, it)
        Return it
    End Function

    <Test>
    Public Sub EquipmentRefusesAShortMacAnEmptyPhoneAndAStoredMac()
        Ui.Run(Sub() frm.設備管理ToolStripMenuItem.PerformClick(),
               Sub(f)
                   Dim e As fenriraEquipSetFrm = f
                   ' Three attempts are made: an 11-character MAC, an empty phone number, and the
                   ' MAC that is already stored. Each must be refused with its own message,
                   ' leaving the one device row.
                   For Each entry In {({"000362A1B2C", "02"}), ({"000362A1B2C4", ""}), ({App.Mac, "02"})}
                       e.MacTxt.Text = entry(0)
                       e.PhoneNumberTxt.Text = entry(1)
                       e.NewBtn.PerformClick()
                   Next
                   e.ExitBtn.PerformClick()
               End Sub, Ui.Answer(DialogResult.OK), Ui.Answer(DialogResult.OK), Ui.Answer(DialogResult.OK))
        Assert.AreEqual({"請輸入正確[Fenrira Mac]!", "請輸入[Phone Number(全碼)]!", "[Fenrira Mac]=000362A1B2C3 已存在!"}, Ui.Messages)
        Assert.AreEqual(1, App.Scalar("select count(*) from mr_fenrira_equipment"))
    End Sub

    <Test>
    Public Sub ARegisteredDeviceIsRecordedFromOnceTheDialogCloses()
        Ui.Run(Sub() frm.設備管理ToolStripMenuItem.PerformClick(),
               Sub(f)
                   Dim e As fenriraEquipSetFrm = f
                   ' The MAC box opens prefilled with 000362, so the full MAC is typed over it.
                   Assert.AreEqual("000362", e.MacTxt.Text)
                   e.MacTxt.Text = "000362D4E5F6"
                   e.PhoneNumberTxt.Text = "0287654321"
                   e.LocationNameTxt.Text = "Tainan"
                   e.NewBtn.PerformClick()
                   e.ExitBtn.PerformClick()
               End Sub, Ui.Answer(DialogResult.OK))
        Assert.AreEqual({"新增成功!"}, Ui.Messages)
        ' A start from the new MAC, sent after the dialog closes, must produce a recording row.
        App.Command(1, 1, mac:="000362D4E5F6")
        Assert.AreEqual("Recording...", frm.OnLineListView.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "000362D4E5F6:1").SubItems(6).Text)
    End Sub

    <Test>
    Public Sub ADeviceShowsItsFieldsAndItsRecordingsPageByPage()
        ' 105 recordings without wav files, one minute apart, so that the list needs more than one
        ' page.
        For i As Integer = 1 To 105
            App.Recording(App.Mac, 1, Now.AddMinutes(-i), wav:=False)
        Next
        Manage(Sub(r)
                   Assert.AreEqual({App.Mac, "0912345678", "Taipei"}, {r.MacTxt.Text, r.PhoneNumberTxt.Text, r.LocationNameTxt.Text})
                   ' With 105 recordings at 100 per page, the page list holds an entry for all
                   ' plus pages 1 and 2. Page 1 is chosen first and shows 100 rows, page 2 shows
                   ' the other 5, and the all entry shows 105, each with its own status text.
                   Assert.AreEqual({"全部", "1", "2"}, r.PageCbo.Items.Cast(Of Object).Select(Function(o) o.ToString()))
                   Assert.AreEqual({1, 100, "顯示範圍:1 ~ 100 總筆數:105"}, {r.PageCbo.SelectedIndex, r.ChannelListView.Items.Count, r.ToolStripStatusLabel1.Text})
                   r.PageCbo.SelectedIndex = 2
                   Assert.AreEqual({5, "顯示 5 筆錄音檔案"}, {r.ChannelListView.Items.Count, r.ToolStripStatusLabel1.Text})
                   r.PageCbo.SelectedIndex = 0
                   Assert.AreEqual({105, "共有 105 筆錄音檔案"}, {r.ChannelListView.Items.Count, r.ToolStripStatusLabel1.Text})
               End Sub)
    End Sub

    <Test>
    Public Sub ModifyAndDeleteTheDevice()
        Manage(Sub(r)
                   r.PhoneNumberTxt.Text = "0299999999"
                   r.LocationNameTxt.Text = "Keelung"
                   ' The answers cover, in turn, OK after the modify, Yes to the delete question
                   ' and OK after the delete.
                   r.ModifyBtn.PerformClick()
                   Assert.AreEqual({"0299999999", "Keelung"}, {r.EquipmentListView.Items(0).SubItems(1).Text, r.EquipmentListView.Items(0).SubItems(2).Text})
                   r.DeleteBtn.PerformClick()
                   Assert.AreEqual(0, r.EquipmentListView.Items.Count)
               End Sub, Ui.Answer(DialogResult.OK), Ui.Answer(DialogResult.Yes), Ui.Answer(DialogResult.OK))
        Assert.AreEqual({"修改完成!", "刪除會將錄音記錄全部刪除,確定刪除?", "刪除完成!"}, Ui.Messages)
        Assert.AreEqual(0, App.Scalar("select count(*) from mr_fenrira_equipment"))
    End Sub

    <Test>
    Public Sub ClickingARecordingConvertsItOrSaysItIsInvalid()
        Dim good As String = App.Recording(App.Mac, 1, Now.AddMinutes(-1), wav:=False)
        Dim bad As String = App.Recording(App.Mac, 2, Now.AddMinutes(-2), wav:=False)
        ' With both raw halves removed, the second recording cannot be converted.
        File.Delete(App.RawOf(App.Mac, 2, bad, "TX"))
        File.Delete(App.RawOf(App.Mac, 2, bad, "RX"))
        Manage(Sub(r)
                   Dim it As ListViewItem = Item(r, good)
                   Ui.Click(r.ChannelListView)
                   ' Clicking converts the good recording, and subitems 9 and 10 show the figures
                   ' the window computes for its wav; for the recording without raw data, they
                   ' show an invalid-file text and 0.
                   Assert.AreEqual({"0.015MB", "1.005"}, {it.SubItems(9).Text, it.SubItems(10).Text})
                   it = Item(r, bad)
                   Ui.Click(r.ChannelListView)
                   Assert.AreEqual({"檔案無效", "0"}, {it.SubItems(9).Text, it.SubItems(10).Text})
               End Sub)
        Assert.IsTrue(File.Exists(App.WavOf(App.Mac, 1, good)))
    End Sub

    <Test>
    Public Sub PlayAndStopARecording()
        Dim name As String = App.Recording(App.Mac, 1, Now.AddMinutes(-1))
        Dim url As String = Nothing
        Manage(Sub(r)
                   Item(r, name)
                   ' Play followed by stop must leave the progress bar hidden; the player window
                   ' goes to the second handler, which keeps its URL.
                   r.播放ToolStripMenuItem.PerformClick()
                   r.停止ToolStripMenuItem.PerformClick()
                   Assert.IsFalse(r.ToolStripProgressBar1.Visible)
               End Sub, Sub(f)
                            url = CType(f, PlayerCtrlFrm).AxWindowsMediaPlayer1.URL
                            f.Close()
                        End Sub)
        StringAssert.EndsWith(name & ".wav", url)
    End Sub

    <Test>
    Public Sub PlayWithTheLogFolderGoneKeepsTheRecording()
        Dim name As String = App.Recording(App.Mac, 1, Now.AddMinutes(-1))
        Manage(Sub(r)
                   Item(r, name)
                   ' The log folder is removed after the row is selected and before Play, so
                   ' playing must work without it and must leave the recording's wav in place.
                   Directory.Delete(Path.Combine(App.Root, "Log"), True)
                   r.播放ToolStripMenuItem.PerformClick()
               End Sub, Sub(f) f.Close())
        Assert.IsTrue(File.Exists(App.WavOf(App.Mac, 1, name)))
    End Sub

    <Test>
    Public Sub WithTheDeviceTableGoneBothWindowsOpenAndRegisterSaysItFailed()
        ' After the rename, every query on the device table fails; Finally renames it back so
        ' later tests find the table.
        App.Sql("alter table mr_fenrira_equipment rename to gone")
        Try
            ' The management window still opens, with an empty device list.
            Manage(Sub(r) Assert.AreEqual(0, r.EquipmentListView.Items.Count))
            Ui.Run(Sub() frm.設備管理ToolStripMenuItem.PerformClick(),
                   Sub(f)
                       Dim e As fenriraEquipSetFrm = f
                       e.MacTxt.Text = "000362D4E5F6"
                       e.PhoneNumberTxt.Text = "02"
                       e.NewBtn.PerformClick()
                       e.ExitBtn.PerformClick()
                   End Sub, Ui.Answer(DialogResult.OK))
            Assert.AreEqual({"新增失敗!"}, Ui.Messages)
        Finally
            App.Sql("alter table gone rename to mr_fenrira_equipment")
        End Try
    End Sub

    <Test>
    Public Sub DeleteARecordingRemovesItsRowWavAndRawHalves()
        Dim gone As String = App.Recording(App.Mac, 1, Now.AddMinutes(-1))
        Dim kept As String = App.Recording(App.Mac, 1, Now.AddMinutes(-2))
        Manage(Sub(r)
                   Item(r, gone)
                   r.刪除ToolStripMenuItem.PerformClick()
                   Assert.AreEqual({kept}, r.ChannelListView.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(6).Text))
               End Sub, Ui.Answer(DialogResult.Yes), Ui.Answer(DialogResult.OK))
        StringAssert.StartsWith("確定刪除?", Ui.Messages(0))
        ' The deleted recording loses its wav and both raw halves, while the other recording on
        ' the same channel keeps its wav and its table row.
        Assert.AreEqual({False, False, False}, {File.Exists(App.WavOf(App.Mac, 1, gone)), File.Exists(App.RawOf(App.Mac, 1, gone, "TX")), File.Exists(App.RawOf(App.Mac, 1, gone, "RX"))})
        Assert.IsTrue(File.Exists(App.WavOf(App.Mac, 1, kept)))
        Assert.AreEqual(kept, App.Scalar("select FileName from mr_channel_recorder"))
    End Sub

    <Test>
    Public Sub DeleteAllRemovesTheDevicesRowsAndFolders()
        App.Recording(App.Mac, 1, Now.AddMinutes(-1))
        App.Recording(App.Mac, 2, Now.AddMinutes(-2))
        ' A recording on a second device, which delete-all for the chosen device must leave
        ' untouched.
        App.Recording("000362000009", 1, Now.AddMinutes(-3))
        Manage(Sub(r)
                   r.刪除全部ToolStripMenuItem.PerformClick()
                   Assert.AreEqual(0, r.ChannelListView.Items.Count)
               End Sub, Ui.Answer(DialogResult.Yes), Ui.Answer(DialogResult.OK))
        Assert.AreEqual({"確定刪除?" & vbCrLf & "MAC=000362A1B2C3,所有錄音檔案", "已刪除全部紀錄!"}, Ui.Messages)
        ' The chosen device's WavData and RawData folders are gone, while the other device's
        ' WavData folder stays.
        Assert.AreEqual({False, False, True}, {Directory.Exists(Path.Combine(App.Root, "WavData", App.Mac)), Directory.Exists(Path.Combine(App.Root, "RawData", App.Mac)), Directory.Exists(Path.Combine(App.Root, "WavData", "000362000009"))})
        Assert.AreEqual("000362000009", App.Scalar("select Mac from mr_channel_recorder"))
    End Sub

    <Test>
    Public Sub SaveCopiesTheWavWhereTheDialogSaysOrSaysItIsMissing()
        Dim name As String = App.Recording(App.Mac, 1, Now.AddMinutes(-1))
        Dim missing As String = App.Recording(App.Mac, 2, Now.AddMinutes(-2), wav:=False)
        Dim target As String = Path.Combine(App.Root, "saved.wav")
        Manage(Sub(r)
                   Item(r, name)
                   r.另存檔案ToolStripMenuItem.PerformClick()
                   Item(r, missing)
                   r.另存檔案ToolStripMenuItem.PerformClick()
               End Sub, Ui.SaveAs(target), Ui.Answer(DialogResult.OK))
        Assert.AreEqual(File.ReadAllBytes(App.WavOf(App.Mac, 1, name)), File.ReadAllBytes(target))
        Assert.AreEqual({"檔案不存在..."}, Ui.Messages)
    End Sub

    <Test>
    Public Sub RecordingFolderOpensExplorerOnTheChannelsWavFolder()
        Dim name As String = App.Recording(App.Mac, 4, Now.AddMinutes(-1))
        ' App.Explorer runs the action and returns the folder the program asked Explorer to open.
        Dim opened As String = App.Explorer(Sub() Manage(Sub(r)
                                                             Item(r, name)
                                                             r.錄音檔路徑ToolStripMenuItem.PerformClick()
                                                         End Sub))
        Assert.AreEqual(Path.Combine(App.Root, "WavData", App.Mac, "4"), opened)
    End Sub

    <Test>
    Public Sub WithNoRecordingChosenEachAsksForOne()
        App.Recording(App.Mac, 1, Now.AddMinutes(-1))
        Manage(Sub(r)
                   ' With nothing selected, each of the four menu actions shows the same prompt,
                   ' answered four times.
                   r.ChannelListView.SelectedItems.Clear()
                   r.播放ToolStripMenuItem.PerformClick()
                   r.刪除ToolStripMenuItem.PerformClick()
                   r.另存檔案ToolStripMenuItem.PerformClick()
                   r.錄音檔路徑ToolStripMenuItem.PerformClick()
               End Sub, Enumerable.Repeat(Ui.Answer(DialogResult.OK), 4).ToArray())
        Assert.AreEqual(Enumerable.Repeat("請選擇一個項目...", 4), Ui.Messages)
    End Sub

    <Test>
    Public Sub AColumnHeaderSortsAndAgainReverses()
        For Each number In {"0922", "0911", "0933"}
            ' Each number also sets the recording's age in minutes (922, 911 and 933), so creation
            ' time and number do not line up.
            App.Recording(App.Mac, 1, Now.AddMinutes(-CInt(number)), number:=number)
        Next
        Manage(Sub(r)
                   Dim numbers = Function() r.ChannelListView.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).ToArray()
                   ' The first click on column 2 sorts ascending, and a second click on the same
                   ' column reverses the order.
                   Ui.ColumnClick(r.ChannelListView, 2)
                   Assert.AreEqual({"0911", "0922", "0933"}, numbers())
                   Ui.ColumnClick(r.ChannelListView, 2)
                   Assert.AreEqual({"0933", "0922", "0911"}, numbers())
               End Sub)
    End Sub
End Class
