' Browses recording devices and their call recordings kept in a SQLite database, and plays,
' converts, exports and deletes the recordings on disk. Load fills the device list from
' mr_fenrira_equipment. Clicking a device copies it into the edit boxes, counts its recordings and
' builds the page combo. Picking a page runs the paged query on mr_channel_recorder. Each
' recording lives under Sys_RawDataDir and Sys_WavFileDir at "mac\channel\filename", with raw
' halves "-RX.raw"/"-TX.raw" and a derived ".wav". A WAV is made from the raw data only on demand,
' when a row is clicked or played. The handlers share the comStr buffer, RecordNum and
' blnAscending, so each one rebuilds comStr before use.
Imports System.Data.SQLite

Public Class FenriraRecordInfoFrm
    Private SQLAdapter As SQLiteDataAdapter
    Private dSet As DataSet
    ''' <summary>
    ''' Shared SQL text buffer; every handler overwrites it completely before running a command, so
    ''' no value carries over between calls.
    ''' </summary>
    Private comStr As String = ""
    ''' <summary>
    ''' Sort direction for the next header click; one flag serves both list views, so a click on
    ''' either list flips it for both.
    ''' </summary>
    Private blnAscending As Boolean = True
    ''' <summary>
    ''' Number of recordings for the selected device that have StartTime &lt;&gt; StopTime. Set by
    ''' EquipmentListView_MouseClick and read by PageCbo_SelectedIndexChanged for its range label.
    ''' </summary>
    Private RecordNum As Integer


    Private Sub ExitBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitBtn.Click
        ' Stops any sound started from this form before the window goes away.
        My.Computer.Audio.Stop()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reloads the device list from every row of mr_fenrira_equipment, with columns Mac,
    ''' PhoneNumber and LocationName in that order. The MAC is always column 0, which
    ''' EquipmentListView_MouseClick reads back by index.
    ''' </summary>
    Private Sub ParseFenriraEquipmentInit()
        Dim equipmentReader As SQLiteDataReader = Nothing


        ' Without a connection it returns before Clear, so the list keeps its old contents.
        If DBHandle.getSqlConnectState = False Then
            Exit Sub
        End If
        EquipmentListView.Items.Clear()
        Try
            comStr = "select * from mr_fenrira_equipment"
            equipmentReader = DBHandle.SQLQueryCommand(comStr)

            If IsNothing(equipmentReader) = False AndAlso equipmentReader.HasRows = True Then
                While equipmentReader.Read()
                    Dim itemx As New ListViewItem

                    itemx.Text = equipmentReader("Mac").ToString
                    itemx.SubItems.Add(equipmentReader("PhoneNumber").ToString)
                    itemx.SubItems.Add(equipmentReader("LocationName").ToString)


                    EquipmentListView.Items.Add(itemx)

                End While
            End If
            ' The reader is closed on both the normal path and the error path. An exception is
            ' only logged, and the list keeps whatever rows were added before the failure.
            If IsNothing(equipmentReader) = False Then equipmentReader.Close()
        Catch ex As Exception
            GeneralService.MR_WriteMessageTxt(ex.Message)
            If IsNothing(equipmentReader) = False Then equipmentReader.Close()
        End Try
    End Sub

    Private Sub FenriraRecordInfoFrm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stops audio whenever the form closes, including with the window's close box, which
        ' bypasses ExitBtn.
        My.Computer.Audio.Stop()
    End Sub

    Private Sub FenriraRecordInfoFrm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Starts with an empty status bar; the time label and progress bar stay hidden until
        ' playback progress is shown.
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel2.Visible = False
        ToolStripProgressBar1.Visible = False

        ParseFenriraEquipmentInit()

        ChannelListView.Items.Clear()

        ' Attaches the context menu to the channel list so its play, stop, delete, path and save
        ' items act on the focused recording.
        ChannelListView.ContextMenuStrip = ContextMenuStrip1


    End Sub

    ''' <summary>
    ''' Saves the edited phone number and location for the device whose MAC is in MacTxt. The MAC is
    ''' the key and cannot be changed here. Nothing happens until a device has been picked and
    ''' MacTxt is non-empty.
    ''' </summary>
    Private Sub ModifyBtn_Click(sender As Object, e As System.EventArgs) Handles ModifyBtn.Click
        If DBHandle.getSqlConnectState = False Then
            Exit Sub
        End If

        If MacTxt.TextLength > 0 Then
            comStr = "update mr_fenrira_equipment set "
            ' Each single quote in user text is doubled so the value stays inside its SQL string
            ' literal; the same pattern is used for every value put into SQL in this form.
            comStr = comStr & "PhoneNumber='" & Replace(PhoneNumberTxt.Text, "'", "''") & "', "
            comStr = comStr & "LocationName='" & Replace(LocationNameTxt.Text, "'", "''") & "' "
            comStr = comStr & "where Mac='" & Replace(MacTxt.Text, "'", "''") & "'"
            DBHandle.SQLNonQueryCommand(comStr)

            GeneralService.MR_WriteMessageTxt("設備MAC=" & MacTxt.Text & " 修改完成!")
            MsgBox("修改完成!", MsgBoxStyle.OkOnly, "訊息")

            ' Reloads the device list so the edited values show up in it.
            ParseFenriraEquipmentInit()
        End If

    End Sub

    ''' <summary>
    ''' Confirms with the user first, then checks the connection and the MAC. It removes only the
    ''' mr_fenrira_equipment row for that MAC and then reloads the device list.
    ''' </summary>
    Private Sub DeleteBtn_Click(sender As Object, e As System.EventArgs) Handles DeleteBtn.Click
        Dim msgAns As MsgBoxResult

        msgAns = MsgBox("刪除會將錄音記錄全部刪除,確定刪除?", MsgBoxStyle.YesNo, "訊息")
        If msgAns = MsgBoxResult.No Then
            Exit Sub
        End If

        If DBHandle.getSqlConnectState = False Then
            Exit Sub
        End If

        If MacTxt.TextLength > 0 Then

            comStr = "delete from mr_fenrira_equipment "
            comStr = comStr & "where Mac='" & Replace(MacTxt.Text, "'", "''") & "'"
            DBHandle.SQLNonQueryCommand(comStr)

            GeneralService.MR_WriteMessageTxt("設備MAC=" & MacTxt.Text & " 刪除完成!")
            MsgBox("刪除完成!", MsgBoxStyle.OkOnly, "訊息")

            ParseFenriraEquipmentInit()
        End If

    End Sub

    Private Sub StopBtn_Click(sender As Object, e As System.EventArgs) Handles StopBtn.Click
        ' Resets the progress display as well as stopping audio. Other handlers call this through
        ' PerformClick before they touch recording files.
        StopProgressBarShow()
        My.Computer.Audio.Stop()
    End Sub


    ''' <summary>
    ''' Plays the focused recording in the modal PlayerCtrlFrm. An existing WAV is played directly;
    ''' otherwise the raw data is first converted with the codec shown in column 8.
    ''' </summary>
    Private Sub PlayBtn_Click(sender As Object, e As System.EventArgs) Handles PlayBtn.Click
        Dim codecType As Integer
        Dim wavRoot As String
        Dim allRawRoot As String
        Dim convertedWavRoot As String
        Dim recordSelectArray(2) As String

        ' Stops current playback first so the player and the converter do not work on a file that
        ' is still playing.
        StopBtn.PerformClick()

        If MacTxt.TextLength <= 0 Then
            Exit Sub
        End If

        If ChannelListView.Items.Count = 0 Or ChannelListView.SelectedItems.Count <= 0 Then
            MsgBox("請選擇一個項目...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        recordSelectArray(0) = MacTxt.Text
        ' Column 0 holds the channel and column 6 the file name, following the column order that
        ' PageCbo_SelectedIndexChanged builds.
        recordSelectArray(1) = ChannelListView.FocusedItem.SubItems.Item(0).Text

        ' Raw root without an extension. The converter receives this root, and the
        ' "-RX.raw"/"-TX.raw" names used on delete share it.
        allRawRoot = Sys_RawDataDir & "\" & recordSelectArray(0) & "\" & recordSelectArray(1) & "\" & ChannelListView.FocusedItem.SubItems.Item(6).Text
        wavRoot = Sys_WavFileDir & "\" & recordSelectArray(0) & "\" & recordSelectArray(1) & "\" & ChannelListView.FocusedItem.SubItems.Item(6).Text & ".wav"

        If My.Computer.FileSystem.FileExists(wavRoot) Then

            PlayerCtrlFrm.PlayWavFile.Text = wavRoot
            PlayerCtrlFrm.ShowDialog()
            Return
        End If

        ' Turns the codec text back into the value GetCodecTypeString produced when the row was
        ' built.
        codecType = GeneralService.GetCodecTypeValue(ChannelListView.FocusedItem.SubItems.Item(8).Text)

        convertedWavRoot = GeneralService.MR_TranslateAndMixerToWav(allRawRoot, wavRoot, codecType)
        ' Playback happens only if the converter returned a path and that file now exists;
        ' otherwise the returned path is shown in the error box.
        If convertedWavRoot <> Nothing And My.Computer.FileSystem.FileExists(convertedWavRoot) Then
            PlayerCtrlFrm.PlayWavFile.Text = convertedWavRoot
            PlayerCtrlFrm.ShowDialog()
            Return
        Else
            MsgBox(convertedWavRoot & " 檔案無效或不存在!", MsgBoxStyle.Critical, "訊息")
            Return
        End If

    End Sub

    ''' <summary>
    ''' Each context menu item forwards to its button through PerformClick, so one handler serves
    ''' both the menu and the button.
    ''' </summary>
    Private Sub 播放ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 播放ToolStripMenuItem.Click
        PlayBtn.PerformClick()
    End Sub

    Private Sub 停止ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 停止ToolStripMenuItem.Click
        StopBtn.PerformClick()
    End Sub

    ''' <summary>
    ''' Deletes one recording after confirmation: its database row, matched on Mac, Channel and
    ''' FileName, then its WAV and both raw halves, each only if it exists.
    ''' </summary>
    Private Sub 刪除ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 刪除ToolStripMenuItem.Click
        Dim strErrMsg As String

        Dim msgAns As MsgBoxResult

        Dim recordFileName As String

        Dim mac As String
        Dim recordChannel As String

        Dim wavFilePath As String
        Dim allRawRoot As String


        StopBtn.PerformClick()

        If MacTxt.TextLength <= 0 Then
            Exit Sub
        End If

        If ChannelListView.Items.Count = 0 Or ChannelListView.SelectedItems.Count <= 0 Then
            MsgBox("請選擇一個項目...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        mac = MacTxt.Text
        recordChannel = ChannelListView.FocusedItem.SubItems.Item(0).Text
        recordFileName = ChannelListView.FocusedItem.SubItems.Item(6).Text

        strErrMsg = "MAC=" & mac & ", Channel=" & recordChannel & ", File Name=" & recordFileName & ".wav"
        ' The confirmation text also serves as the log and result message, so all three show the
        ' same MAC, channel and file.
        msgAns = MsgBox("確定刪除?" & vbCrLf & strErrMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "訊息")

        If msgAns = MsgBoxResult.Yes Then

            If DBHandle.getSqlConnectState = False Then
                Exit Sub
            End If
            comStr = "delete from mr_channel_recorder "
            comStr = comStr & "where Mac='" & Replace(mac, "'", "''") & "' "
            comStr = comStr & "and Channel='" & Replace(recordChannel, "'", "''") & "' "
            comStr = comStr & "and FileName='" & Replace(recordFileName, "'", "''") & "'"

            DBHandle.SQLNonQueryCommand(comStr)

            wavFilePath = Sys_WavFileDir & "\" & mac & "\" & recordChannel & "\" & recordFileName & ".wav"
            allRawRoot = Sys_RawDataDir & "\" & mac & "\" & recordChannel & "\" & recordFileName

            If (My.Computer.FileSystem.FileExists(wavFilePath)) Then
                My.Computer.FileSystem.DeleteFile(wavFilePath)
            End If

            If (My.Computer.FileSystem.FileExists(allRawRoot & "-RX.raw")) Then
                My.Computer.FileSystem.DeleteFile(allRawRoot & "-RX.raw")
            End If

            If (My.Computer.FileSystem.FileExists(allRawRoot & "-TX.raw")) Then
                My.Computer.FileSystem.DeleteFile(allRawRoot & "-TX.raw")
            End If


            GeneralService.MR_WriteMessageTxt("已刪除-" & strErrMsg)
            MsgBox("已刪除-" & strErrMsg, MsgBoxStyle.Information, "訊息")

            ' Only the focused row is removed from the view; the list is not queried again, so the
            ' page layout and RecordNum stay as they were.
            ChannelListView.FocusedItem.Remove()
        Else
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Deletes every recording of the current device: all its mr_channel_recorder rows, plus the
    ''' whole MAC folder under both the WAV and the raw roots with everything inside them.
    ''' </summary>
    Private Sub 刪除全部ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 刪除全部ToolStripMenuItem.Click
        Dim mac As String
        Dim strErrMsg As String
        Dim msgAns As MsgBoxResult
        Dim wavPath As String
        Dim allRawRoot As String

        StopBtn.PerformClick()

        If MacTxt.TextLength <= 0 Then
            Exit Sub
        End If

        ' Unlike the single delete, no selection is needed; the list only has to contain rows.
        If ChannelListView.Items.Count = 0 Then
            MsgBox("無資料可刪除...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        mac = MacTxt.Text

        strErrMsg = "MAC=" & mac & ",所有錄音檔案"
        msgAns = MsgBox("確定刪除?" & vbCrLf & strErrMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "訊息")

        If msgAns = MsgBoxResult.Yes Then

            If DBHandle.getSqlConnectState = False Then
                Exit Sub
            End If
            comStr = "delete from mr_channel_recorder "
            comStr = comStr & "where Mac='" & Replace(mac, "'", "''") & "'"
            DBHandle.SQLNonQueryCommand(comStr)

            wavPath = Sys_WavFileDir & "\" & mac
            allRawRoot = Sys_RawDataDir & "\" & mac

            If (My.Computer.FileSystem.DirectoryExists(wavPath)) Then
                My.Computer.FileSystem.DeleteDirectory(wavPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If

            If (My.Computer.FileSystem.DirectoryExists(allRawRoot)) Then
                My.Computer.FileSystem.DeleteDirectory(allRawRoot, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If

            GeneralService.MR_WriteMessageTxt("設備MAC=" & MacTxt.Text & " 已刪除全部紀錄!")
            MsgBox("已刪除全部紀錄!", MsgBoxStyle.Information, "訊息")
            ' Only the rows are cleared here; the page combo keeps its old entries.
            ChannelListView.Items.Clear()
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Opens Explorer on the WAV folder of the focused recording's channel. Shell does not wait for
    ''' it to finish.
    ''' </summary>
    Private Sub 錄音檔路徑ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 錄音檔路徑ToolStripMenuItem.Click
        Dim mac As String
        Dim recordChannel As String

        If MacTxt.TextLength <= 0 Then
            Exit Sub
        End If

        If ChannelListView.Items.Count = 0 Or ChannelListView.SelectedItems.Count <= 0 Then
            MsgBox("請選擇一個項目...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        mac = MacTxt.Text
        recordChannel = ChannelListView.FocusedItem.SubItems.Item(0).Text

        Dim processCmd As String = "C:\WINDOWS\EXPLORER.EXE /n,/e,"
        processCmd = processCmd & Sys_WavFileDir & "\" & mac & "\" & recordChannel
        Shell(processCmd, AppWinStyle.NormalFocus, False, -1)
    End Sub

    ''' <summary>
    ''' Copies an existing WAV to a place the user picks. It does not convert raw data, so a
    ''' recording that has never been played or clicked reports that the file does not exist.
    ''' </summary>
    Private Sub 另存檔案ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 另存檔案ToolStripMenuItem.Click
        Dim recordSelectArray(2) As String
        Dim wavRoot As String

        Dim mySaveFileDialog As SaveFileDialog

        If MacTxt.TextLength <= 0 Then
            Exit Sub
        End If

        If ChannelListView.Items.Count = 0 Or ChannelListView.SelectedItems.Count <= 0 Then
            MsgBox("請選擇一個項目...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        recordSelectArray(0) = MacTxt.Text
        recordSelectArray(1) = ChannelListView.FocusedItem.SubItems.Item(0).Text

        wavRoot = Sys_WavFileDir & "\" & recordSelectArray(0) & "\" & recordSelectArray(1) & "\" & ChannelListView.FocusedItem.SubItems.Item(6).Text & ".wav"

        If My.Computer.FileSystem.FileExists(wavRoot) = False Then
            MsgBox("檔案不存在...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        mySaveFileDialog = New SaveFileDialog

        mySaveFileDialog.Filter = "wav files (*.wav)|*.wav|All files (*.*)|*.*"
        mySaveFileDialog.FilterIndex = 1
        mySaveFileDialog.RestoreDirectory = True

        ' The suggested name is the recording's file name plus ".wav".
        mySaveFileDialog.FileName = ChannelListView.FocusedItem.SubItems.Item(6).Text & ".wav"

        If mySaveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim myFilePath As String = mySaveFileDialog.FileName
            If myFilePath.Length <> 0 Then
                ' The last argument True lets the copy overwrite a file of the same name at the
                ' target.
                My.Computer.FileSystem.CopyFile(wavRoot, myFilePath, True)

            End If
        End If

        ' The dialog is disposed on both the OK and the cancel path.
        mySaveFileDialog.Dispose()

    End Sub

    ''' <summary>
    ''' Fills the channel list for the page picked in PageCbo. Index 0 is "全部" (all) and runs
    ''' without LIMIT; every other entry holds its page number. Setting SelectedIndex in
    ''' EquipmentListView_MouseClick raises this event, so that is how the first load happens.
    ''' </summary>
    Private Sub PageCbo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles PageCbo.SelectedIndexChanged
        Dim selectIndex As Integer
        Dim channelRecordReader As SQLiteDataReader = Nothing
        Dim offsetIndex As Integer = 0


        Dim rawFilePath As String
        Dim wavFilePath As String

        selectIndex = (PageCbo.SelectedValue - 1) * Sys_NumPerPage

        If DBHandle.getSqlConnectState = False Then
            Exit Sub
        End If

        ChannelListView.Items.Clear()

        Try

            ' Rows whose StartTime equals StopTime are left out, the same filter as the count
            ' query, so page numbers match RecordNum. The newest recordings come first.
            comStr = "select * from mr_channel_recorder where Mac='" & Replace(MacTxt.Text, "'", "''") & "' and StartTime <> StopTime"
            comStr = comStr & " ORDER BY StartTime DESC"

            If PageCbo.SelectedIndex <> 0 Then

                ' Page offset from the item value: with Sys_NumPerPage = 20, page 3 gives offset
                ' 40, the SQL "LIMIT 40 , 20", and the label "41 ~ 60".
                offsetIndex = (PageCbo.SelectedItem - 1) * Sys_NumPerPage

                comStr = comStr & " LIMIT " & offsetIndex & " , " & Sys_NumPerPage
                ToolStripStatusLabel1.Text = "顯示範圍:" & offsetIndex + 1 & " ~ " & offsetIndex + Sys_NumPerPage & " 總筆數:" & RecordNum
            End If


            channelRecordReader = DBHandle.SQLQueryCommand(comStr)
            If IsNothing(channelRecordReader) = False Then
                If channelRecordReader.HasRows = True Then
                    While channelRecordReader.Read()
                        ' Columns are added in a fixed order: 0 channel, 1 remote channel, 2 and 3
                        ' side numbers, 4 and 5 start and stop, 6 file name, 7 direction, 8 codec,
                        ' 9 size, 10 seconds. Other handlers read them by these indices.
                        Dim itemx As New ListViewItem
                        itemx.Text = channelRecordReader("Channel").ToString
                        itemx.SubItems.Add(channelRecordReader("RemoteChannel").ToString)
                        itemx.SubItems.Add(channelRecordReader("RecordSideNumber").ToString)
                        itemx.SubItems.Add(channelRecordReader("RemoteSideNumber").ToString)
                        itemx.SubItems.Add(channelRecordReader("StartTime").ToString)
                        itemx.SubItems.Add(channelRecordReader("StopTime").ToString)

                        itemx.SubItems.Add(channelRecordReader("FileName").ToString)

                        ' An Originator of 1 marks an outgoing call; any other value is shown as
                        ' incoming.
                        If channelRecordReader("Originator") = 1 Then
                            itemx.SubItems.Add(Sys_Direction_Out_Key)
                        Else
                            itemx.SubItems.Add(Sys_Direction_In_Key)
                        End If

                        itemx.SubItems.Add(GeneralService.GetCodecTypeString(CInt(Val(channelRecordReader("CodecType").ToString))))


                        rawFilePath = Sys_RawDataDir & "\" & MacTxt.Text & "\" & channelRecordReader("Channel").ToString & "\" & channelRecordReader("FileName").ToString
                        wavFilePath = Sys_WavFileDir & "\" & MacTxt.Text & "\" & channelRecordReader("Channel").ToString & "\" & channelRecordReader("FileName").ToString & ".wav"

                        If My.Computer.FileSystem.FileExists(wavFilePath) Then
                            ' Size in megabytes to three decimals: 1,572,864 bytes gives 1.5 and
                            ' shows "1.500MB". Duration is milliseconds divided by 1000. Both stay
                            ' blank until a WAV exists.
                            itemx.SubItems.Add(FormatNumber(My.Computer.FileSystem.GetFileInfo(wavFilePath).Length / 1024 / 1024, 3) & "MB")
                            itemx.SubItems.Add(FormatNumber(GeneralService.MR_GetWavFileMilliSecondsTime(wavFilePath) / 1000, 3))
                        Else
                            itemx.SubItems.Add("")
                            itemx.SubItems.Add("")
                        End If

                        ' The count is read before the add, so the 2nd, 4th and later even rows
                        ' get the light grey background.
                        If (ChannelListView.Items.Count Mod 2) = 1 Then
                            itemx.BackColor = System.Drawing.Color.FromArgb(242, 242, 242)
                        End If
                        ChannelListView.Items.Add(itemx)


                    End While
                End If
                channelRecordReader.Close()
            End If

            ' Status text for "all" and for the last page uses the real row count. On the last
            ' page this replaces the "offsetIndex+1 ~ offsetIndex+Sys_NumPerPage" range set
            ' earlier, which may be larger than what is shown.
            If PageCbo.SelectedIndex = 0 Then
                ToolStripStatusLabel1.Text = "共有 " & ChannelListView.Items.Count & " 筆錄音檔案"
            ElseIf PageCbo.SelectedIndex = PageCbo.Items.Count - 1 Then
                ToolStripStatusLabel1.Text = "顯示 " & ChannelListView.Items.Count & " 筆錄音檔案"
            End If

        Catch ex As Exception
            GeneralService.MR_WriteMessageTxt(ex.Message)
            channelRecordReader.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Selecting a device copies its fields into the edit boxes, counts its recordings, and
    ''' rebuilds the page combo with "全部" followed by the pages 1..n.
    ''' </summary>
    Private Sub EquipmentListView_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles EquipmentListView.MouseClick
        Dim channelRecordReader As SQLiteDataReader = Nothing

        If EquipmentListView.Items.Count = 0 Then
            MsgBox("請選擇一個項目...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        MacTxt.Text = EquipmentListView.FocusedItem.SubItems.Item(0).Text
        PhoneNumberTxt.Text = EquipmentListView.FocusedItem.SubItems.Item(1).Text
        LocationNameTxt.Text = EquipmentListView.FocusedItem.SubItems.Item(2).Text

        If DBHandle.getSqlConnectState = False Then
            Exit Sub
        End If

        ChannelListView.Items.Clear()
        PageCbo.Items.Clear()

        Try
            ' Counts with the same StartTime <> StopTime filter as the paged query.
            comStr = "select COUNT(StartTime) as RNum from mr_channel_recorder where Mac='" & Replace(MacTxt.Text, "'", "''") & "'"
            comStr = comStr & " and StartTime <> StopTime"
            channelRecordReader = DBHandle.SQLQueryCommand(comStr)
            If IsNothing(channelRecordReader) = False Then
                If channelRecordReader.HasRows = True Then
                    channelRecordReader.Read()
                    RecordNum = channelRecordReader("RNum")
                Else
                    RecordNum = 0
                End If
                channelRecordReader.Close()
            End If

            ToolStripStatusLabel1.Text = "共有 " & RecordNum & " 筆錄音檔案"

            PageCbo.Items.Add("全部")
            ' Page count is rounded up: 45 records at 20 per page gives 45 \ 20 = 2, and the
            ' remainder 5 adds a page, so 3.
            Dim pageNum As Integer = RecordNum \ Sys_NumPerPage
            If ((RecordNum Mod Sys_NumPerPage) <> 0) Then
                pageNum = pageNum + 1
            End If
            If pageNum <> 0 Then
                For q As Integer = 1 To pageNum
                    PageCbo.Items.Add(q)
                Next
                ' Page 1 is preselected, which triggers the query. When there are no recordings
                ' only "全部" exists, and index 0 is chosen instead.
                PageCbo.SelectedIndex = 1
            Else
                PageCbo.SelectedIndex = 0
            End If


        Catch ex As Exception
            GeneralService.MR_WriteMessageTxt(ex.Message)
            channelRecordReader.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Shows the WAV's time text and sets up a progress bar with one step per second of audio, then
    ''' starts the tick timer that advances it.
    ''' </summary>
    Private Sub PlayProgressBarShow(wavRoot As String)
        Dim showTimeStr As String
        Dim wavTotalTime As Double
        showTimeStr = GeneralService.MR_GetWavFileTimeString(wavRoot)
        ToolStripStatusLabel2.Visible = True
        ToolStripStatusLabel2.Text = showTimeStr

        ToolStripProgressBar1.Visible = True
        wavTotalTime = GeneralService.MR_GetWavFileMilliSecondsTime(wavRoot)
        ' One extra step is added to the seconds: 12,400 ms gives CInt(12.4 + 1) = 13.
        ToolStripProgressBar1.Maximum = CInt((wavTotalTime / 1000) + 1)
        ToolStripProgressBar1.Value = 1

        PlayBarTimer.Enabled = True


    End Sub
    ''' <summary>
    ''' Hides the progress display and stops the timer so no more ticks advance the bar.
    ''' </summary>
    Private Sub StopProgressBarShow()
        ToolStripStatusLabel2.Visible = False
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = False
        PlayBarTimer.Enabled = False

    End Sub

    Private Sub PlayBarTimer_Tick(sender As System.Object, e As System.EventArgs) Handles PlayBarTimer.Tick
        ' The bar moves one step per tick and the timer disables itself once the bar reaches
        ' Maximum.
        If ToolStripProgressBar1.Value >= ToolStripProgressBar1.Maximum Then
            PlayBarTimer.Enabled = False
        Else
            ToolStripProgressBar1.Value += 1
        End If
    End Sub


    Private Sub ChannelListView_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles ChannelListView.ColumnClick
        ' Assigning a new sorter sorts the list at once, by the clicked column in the current
        ' direction; the flag is then flipped so the next click reverses the order.
        ChannelListView.ListViewItemSorter = New ListViewItemComparer(e.Column, blnAscending)
        blnAscending = Not (blnAscending)
    End Sub

    Private Sub EquipmentListView_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles EquipmentListView.ColumnClick
        EquipmentListView.ListViewItemSorter = New ListViewItemComparer(e.Column, blnAscending)
        blnAscending = Not (blnAscending)
    End Sub


    ''' <summary>
    ''' Clicking a recording converts its raw data to a WAV if none exists yet, then fills in the
    ''' size (column 9) and seconds (column 10). On failure it shows "檔案無效" and 0.
    ''' </summary>
    Private Sub ChannelListView_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ChannelListView.MouseClick
        Dim recordSelectArray(2) As String
        Dim wavRoot As String
        Dim allRawRoot As String
        Dim convertedWavRoot As String
        Dim codecType As Integer


        recordSelectArray(0) = MacTxt.Text
        recordSelectArray(1) = ChannelListView.FocusedItem.SubItems.Item(0).Text

        allRawRoot = Sys_RawDataDir & "\" & recordSelectArray(0) & "\" & recordSelectArray(1) & "\" & ChannelListView.FocusedItem.SubItems.Item(6).Text
        wavRoot = Sys_WavFileDir & "\" & recordSelectArray(0) & "\" & recordSelectArray(1) & "\" & ChannelListView.FocusedItem.SubItems.Item(6).Text & ".wav"

        ' An existing WAV is left as it is, so each recording is converted at most once by this
        ' path.
        If My.Computer.FileSystem.FileExists(wavRoot) Then
            Exit Sub
        End If

        codecType = GeneralService.GetCodecTypeValue(ChannelListView.FocusedItem.SubItems.Item(8).Text)

        convertedWavRoot = GeneralService.MR_TranslateAndMixerToWav(allRawRoot, wavRoot, codecType)
        If convertedWavRoot <> Nothing And My.Computer.FileSystem.FileExists(convertedWavRoot) Then
            ChannelListView.FocusedItem.SubItems.Item(9).Text = FormatNumber(My.Computer.FileSystem.GetFileInfo(wavRoot).Length / 1024 / 1024, 3) & "MB"
            ChannelListView.FocusedItem.SubItems.Item(10).Text = FormatNumber(GeneralService.MR_GetWavFileMilliSecondsTime(wavRoot) / 1000, 3)
        Else
            ChannelListView.FocusedItem.SubItems.Item(9).Text = "檔案無效"
            ChannelListView.FocusedItem.SubItems.Item(10).Text = CStr(0)
        End If

    End Sub

    ''' <summary>
    ''' Does the same on-demand conversion and column update as ChannelListView_MouseClick, for the
    ''' focused item.
    ''' </summary>
    Private Sub ChannelListView_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Dim recordSelectArray(2) As String
        Dim wavRoot As String
        Dim allRawRoot As String
        Dim convertedWavRoot As String
        Dim codecType As Integer

        recordSelectArray(0) = MacTxt.Text
        recordSelectArray(1) = ChannelListView.FocusedItem.SubItems.Item(0).Text

        allRawRoot = Sys_RawDataDir & "\" & recordSelectArray(0) & "\" & recordSelectArray(1) & "\" & ChannelListView.FocusedItem.SubItems.Item(6).Text
        wavRoot = Sys_WavFileDir & "\" & recordSelectArray(0) & "\" & recordSelectArray(1) & "\" & ChannelListView.FocusedItem.SubItems.Item(6).Text & ".wav"

        If My.Computer.FileSystem.FileExists(wavRoot) Then
            Exit Sub

        End If

        codecType = GeneralService.GetCodecTypeValue(ChannelListView.FocusedItem.SubItems.Item(8).Text)

        convertedWavRoot = GeneralService.MR_TranslateAndMixerToWav(allRawRoot, wavRoot, codecType)
        If convertedWavRoot <> Nothing And My.Computer.FileSystem.FileExists(convertedWavRoot) Then
            ChannelListView.FocusedItem.SubItems.Item(9).Text = FormatNumber(My.Computer.FileSystem.GetFileInfo(wavRoot).Length / 1024 / 1024, 3) & "MB"
            ChannelListView.FocusedItem.SubItems.Item(10).Text = FormatNumber(GeneralService.MR_GetWavFileMilliSecondsTime(wavRoot) / 1000, 3)
        Else
            ChannelListView.FocusedItem.SubItems.Item(9).Text = "檔案無效"
            ChannelListView.FocusedItem.SubItems.Item(10).Text = CStr(0)
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub Label4_Click(sender As System.Object, e As System.EventArgs) Handles Label4.Click

    End Sub


End Class
