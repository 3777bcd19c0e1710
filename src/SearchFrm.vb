''' <summary>
''' Searches the recording table mr_channel_recorder, fills ChannelListView with one row per
''' matching recording, and lets the user play, save, delete, locate and print those recordings. A
''' search runs in two steps: SearchBtn_Click counts the matching rows into RecordNum and rebuilds
''' PageCbo, and setting PageCbo's selection raises PageCbo_SelectedIndexChanged, which calls
''' SearchMySqlData to load the chosen page using the same filters. Row actions use the focused
''' row's Mac, Channel and FileName columns (subitems 0, 1 and 7) to build paths of the form
''' directory\Mac\Channel\FileName under Sys_WavFileDir and Sys_RawDataDir. When a wav file is
''' missing, GeneralService builds it from the raw data using the codec shown in column 9.
''' </summary>
Public Class SearchFrm
    ''' <summary>
    ''' Holds the SQL text most recently built; the count query, the page query and the delete all
    ''' overwrite it before use.
    ''' </summary>
    Dim comStr As String
    ''' <summary>
    ''' Direction passed to the comparer on the next column-header click; it starts ascending and
    ''' flips after every click.
    ''' </summary>
    Dim blnAscending As Boolean = True ' for column sorting
    ''' <summary>
    ''' Total of matching rows, set by SearchBtn_Click and read by SearchMySqlData for the paging
    ''' status text; it keeps its old value until the next search.
    ''' </summary>
    Dim RecordNum As Integer

    ''' <summary>
    ''' Index 0 ("全部") of MacCbo and DirectionCbo means no filter, and both query builders test
    ''' SelectedIndex &lt;&gt; 0 for this. PageCbo is left empty, so nothing is listed until the
    ''' first search.
    ''' </summary>
    Private Sub SearchFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ChannelListView.Items.Clear()

        ChannelListView.ContextMenuStrip = ContextMenuStrip1

        ' The picker's Text is placed into the SQL as a string and compared against StartTime, so
        ' this format decides how that comparison works.
        RecStartTime.CustomFormat = "yyyy/MM/dd HH:mm"
        RecStartTime.Format = DateTimePickerFormat.Custom
        RecStartTime.ShowUpDown = True

        RecStopTime.CustomFormat = "yyyy/MM/dd HH:mm"
        RecStopTime.Format = DateTimePickerFormat.Custom
        RecStopTime.ShowUpDown = True

        MacCbo.Items.Clear()
        MacCbo.Items.Add("全部")

        Dim queryCmd As String
        Dim rdr As SQLite.SQLiteDataReader = Nothing

        ' Fills the MAC filter from the equipment table; if the query returns Nothing, only "全部"
        ' is offered.
        queryCmd = "select Mac from mr_fenrira_equipment"
        rdr = DBHandle.SQLQueryCommand(queryCmd)
        If IsNothing(rdr) = False Then
            While rdr.Read()
                MacCbo.Items.Add(rdr("Mac").ToString)
            End While
            rdr.Close()
        End If

        MacCbo.SelectedIndex = 0

        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ' The playback time label and progress bar stay hidden until PlayProgressBarShow shows
        ' them.
        ToolStripStatusLabel2.Visible = False
        ToolStripProgressBar1.Visible = False

        NumberTxt.Clear()

        DirectionCbo.Items.Clear()
        DirectionCbo.Items.Add("全部")
        ' The order of these items is relied on by both query builders: index 1 filters Originator
        ' = 0 and index 2 filters Originator = 1.
        DirectionCbo.Items.Add(Sys_Direction_In_Key)
        DirectionCbo.Items.Add(Sys_Direction_Out_Key)
        DirectionCbo.SelectedIndex = 0

        ' SearchBtn_Click refills this list, and a selection made there triggers the first page
        ' query.
        PageCbo.Items.Clear()

    End Sub

    ''' <summary>
    ''' Loads the page selected in PageCbo. Its filter clauses must stay the same as those in
    ''' SearchBtn_Click, or the page count will not match the rows returned. Nothing happens when
    ''' the database is not connected.
    ''' </summary>
    Private Sub SearchMySqlData()
        Dim rdr As SQLite.SQLiteDataReader = Nothing
        Dim item As ListViewItem
        Dim pcmMixerWavRoot As String
        Dim startNumber As Integer = 0

        If DBHandle.getSqlConnectState = False Then
            Exit Sub
        End If

        'SQL query data   

        ChannelListView.Items.Clear()
        ToolStripStatusLabel1.Text = "共有 0 筆錄音檔案"

        Try
            ' The base filter drops rows with an empty Mac and rows whose StartTime equals
            ' StopTime.
            comStr = "select * from mr_channel_recorder where Mac!='' and StartTime != StopTime"

            If MacCbo.SelectedIndex <> 0 Then
                ' The MAC filter is a substring LIKE on the text chosen in MacCbo.
                comStr = comStr & " and Mac like '%" & MacCbo.SelectedItem & "%'"
            End If

            If NumberTxt.TextLength <> 0 Then
                ' One text box matches either RecordSideNumber or Channel as a substring. Single
                ' quotes are doubled so they stay inside the SQL literal.
                comStr = comStr & " and (RecordSideNumber like '%" & Replace(NumberTxt.Text, "'", "''") & "%' or Channel like " & "'%" & Replace(NumberTxt.Text, "'", "''") & "%')"
            End If

            If RNumberTxt.TextLength <> 0 Then
                comStr = comStr & " and RemoteSideNumber like '%" & Replace(RNumberTxt.Text, "'", "''") & "%'"
            End If

            If DirectionCbo.SelectedIndex = 1 Then
                comStr = comStr & " and Originator = 0"
            ElseIf DirectionCbo.SelectedIndex = 2 Then
                comStr = comStr & " and Originator = 1"
            End If

            If RecTimeChk.Checked = True Then
                ' BETWEEN includes both ends of the range, and the two picker texts are compared
                ' as strings.
                comStr = comStr & " and StartTime between '" & RecStartTime.Text & "' and '" & RecStopTime.Text & "'"
            End If

            ' The LIMIT below is applied after this ordering, so page 1 holds the newest
            ' recordings.
            comStr = comStr & " ORDER BY StartTime DESC"


            '<!分頁
            '判斷開始筆數
            If PageCbo.SelectedIndex <> 0 Then
                ' Index 0 ("全部") adds no LIMIT and loads every match. For other pages, with 50 per
                ' page, page 3 gives startNumber 100 and "LIMIT 100 , 50", which is rows 101 to
                ' 150.
                startNumber = (PageCbo.SelectedItem - 1) * Sys_NumPerPage
                comStr = comStr & " LIMIT " & startNumber & " , " & Sys_NumPerPage
                ' On the last page this upper bound can go past RecordNum; the block after the
                ' query replaces it for that case.
                ToolStripStatusLabel1.Text = "顯示範圍:" & startNumber + 1 & " ~ " & startNumber + Sys_NumPerPage & " 總筆數:" & RecordNum
            End If

            rdr = DBHandle.SQLQueryCommand(comStr)

            If IsNothing(rdr) = False Then

                If rdr.HasRows Then
                    Do While rdr.Read()
                        ' The subitem order here fixes the indexes the other handlers read: 0 Mac,
                        ' 1 Channel, 7 FileName, 8 direction, 9 codec text, 10 size, 11 duration.
                        item = New ListViewItem

                        item.Text = rdr("Mac").ToString
                        item.SubItems.Add(rdr("Channel").ToString)
                        item.SubItems.Add(rdr("RemoteChannel").ToString)
                        item.SubItems.Add(rdr("RecordSideNumber").ToString)
                        item.SubItems.Add(rdr("RemoteSideNumber").ToString)
                        item.SubItems.Add(rdr("StartTime").ToString)
                        item.SubItems.Add(rdr("StopTime").ToString)
                        item.SubItems.Add(rdr("FileName").ToString)
                        ' Originator 1 is shown as the outgoing key; any other value is shown as
                        ' incoming.
                        If rdr("Originator") = 1 Then
                            item.SubItems.Add(Sys_Direction_Out_Key)
                        Else
                            item.SubItems.Add(Sys_Direction_In_Key)
                        End If

                        ' The numeric codec is stored as display text. PlayBtn_Click and the
                        ' mouse-click handler turn it back into a value with GetCodecTypeValue.
                        item.SubItems.Add(GeneralService.GetCodecTypeString(Val(rdr("CodecType").ToString)))

                        ' The same Sys_WavFileDir\Mac\Channel\FileName.wav layout is rebuilt by
                        ' the play, save, delete and folder handlers.
                        pcmMixerWavRoot = Sys_WavFileDir & "\" & rdr("Mac").ToString & "\" & rdr("Channel").ToString & "\" & rdr("FileName").ToString & ".wav"

                        If My.Computer.FileSystem.FileExists(pcmMixerWavRoot) Then
                            ' Size is shown in megabytes, so 3,145,728 bytes becomes 3.000MB.
                            ' Duration is the millisecond length divided by 1000, so 12,500 ms
                            ' shows as 12.500.
                            item.SubItems.Add(FormatNumber(My.Computer.FileSystem.GetFileInfo(pcmMixerWavRoot).Length / 1024 / 1024, 3) & "MB")
                            item.SubItems.Add(FormatNumber(GeneralService.MR_GetWavFileMilliSecondsTime(pcmMixerWavRoot) / 1000, 3))
                        Else
                            ' Empty cells keep subitems 10 and 11 present on every row, so
                            ' ChannelListView_MouseClick can write to them later.
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If


                        ' The count is taken before the add, so the 2nd, 4th and later rows are
                        ' shaded gray.
                        If ChannelListView.Items.Count Mod 2 = 1 Then
                            item.BackColor = Color.FromArgb(242, 242, 242)
                        End If

                        ChannelListView.Items.Add(item)
                    Loop
                End If

                rdr.Close()
            End If

            '<!顯示筆數
            If PageCbo.SelectedIndex = 0 Then
                ToolStripStatusLabel1.Text = "共有 " & ChannelListView.Items.Count & " 筆錄音檔案"
            ElseIf PageCbo.SelectedIndex = PageCbo.Items.Count - 1 Then
                ToolStripStatusLabel1.Text = "顯示範圍:" & startNumber + 1 & " ~ " & RecordNum & " 總筆數:" & RecordNum
            End If

        Catch ex As Exception
            ' Query errors are written to the message log instead of being shown to the user.
            GeneralService.MR_WriteMessageTxt(ex.Message)
            rdr.Close()
        End Try
    End Sub

    Private Sub NumberTxt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumberTxt.KeyPress
        ' Enter starts a search only when the number box has text.
        If Not NumberTxt.TextLength = 0 And e.KeyChar = vbCr Then
            SearchBtn.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The context menu items reuse the button handlers, so the behavior stays in one place.
    ''' </summary>
    Private Sub 播放ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 播放ToolStripMenuItem.Click
        PlayBtn.PerformClick()

    End Sub

    Private Sub 停止ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 停止ToolStripMenuItem.Click
        StopBtn.PerformClick()
    End Sub

    ''' <summary>
    ''' Stops playback, asks for confirmation, deletes the database row matching Mac, Channel and
    ''' FileName, then deletes the wav and both raw files if they exist, logs the action and reloads
    ''' the current page.
    ''' </summary>
    Private Sub 刪除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 刪除ToolStripMenuItem.Click
        Dim Channel, macAddr, delFileName, SearchName, delWaveFileName, delRawFileName As String
        Dim res As MsgBoxResult

        StopBtn.PerformClick()


        If ChannelListView.Items.Count = 0 Or ChannelListView.SelectedItems.Count <= 0 Then
            MsgBox("請選擇一個項目...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        ' The values come from the focused row, while the guard above only checks that some row is
        ' selected.
        macAddr = ChannelListView.FocusedItem.SubItems(0).Text
        Channel = ChannelListView.FocusedItem.SubItems(1).Text
        delFileName = ChannelListView.FocusedItem.SubItems(7).Text

        SearchName = "MAC=" & macAddr & ", Channel=" & Channel & ", File Name=" & delFileName & ".wav"
        res = MsgBox("確定刪除?" & vbCrLf & SearchName, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "訊息")
        If res = MsgBoxResult.Yes Then

            If DBHandle.getSqlConnectState = False Then
                Exit Sub
            End If

            '<!step 0: delete mr_history_record data from DB
            comStr = "delete from mr_channel_recorder "
            comStr = comStr & "where Mac='" & Replace(macAddr, "'", "''") & "' "
            comStr = comStr & "and Channel='" & Replace(Channel, "'", "''") & "' "
            comStr = comStr & "and FileName='" & Replace(delFileName, "'", "''") & "'"

            ' The row is deleted before the files. A file that is already missing is skipped
            ' rather than treated as an error.
            DBHandle.SQLNonQueryCommand(comStr)

            delWaveFileName = Sys_WavFileDir & "\" & macAddr & "\" & Channel & "\" & delFileName & ".wav"
            ' Raw base path without an extension; the two raw files add -RX.raw and -TX.raw to it.
            delRawFileName = Sys_RawDataDir & "\" & macAddr & "\" & Channel & "\" & delFileName

            If My.Computer.FileSystem.FileExists(delWaveFileName) Then
                My.Computer.FileSystem.DeleteFile(delWaveFileName)
            End If

            If My.Computer.FileSystem.FileExists(delRawFileName & "-RX.raw") Then
                My.Computer.FileSystem.DeleteFile(delRawFileName & "-RX.raw")
            End If

            If My.Computer.FileSystem.FileExists(delRawFileName & "-TX.raw") Then
                My.Computer.FileSystem.DeleteFile(delRawFileName & "-TX.raw")
            End If

            GeneralService.MR_WriteMessageTxt("已刪除-" + SearchName)
            MsgBox("已刪除-" + SearchName, MsgBoxStyle.Information, "訊息")

            ' Only the current page is reloaded. RecordNum and the page list change on the next
            ' search.
            SearchMySqlData()

        End If
    End Sub

    ''' <summary>
    ''' Opens Explorer at the focused row's channel folder under the wav directory; the quotes keep
    ''' a path with spaces together.
    ''' </summary>
    Private Sub 錄音檔路徑ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 錄音檔路徑ToolStripMenuItem.Click
        Dim Channel, macAddr As String

        If ChannelListView.Items.Count = 0 Or ChannelListView.SelectedItems.Count <= 0 Then
            MsgBox("請選擇一個項目...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        macAddr = ChannelListView.FocusedItem.SubItems(0).Text
        Channel = ChannelListView.FocusedItem.SubItems(1).Text

        Dim command As String
        command = "C:\WINDOWS\EXPLORER.EXE /n,/e,"
        command = command & """" & Sys_WavFileDir & "\" & macAddr & "\" & Channel & """"
        ' With Wait set to False, the handler returns without waiting for Explorer.
        Shell(command, AppWinStyle.NormalFocus, False)

    End Sub

    ''' <summary>
    ''' Copies an existing wav to a location the user picks. No conversion happens here, so a row
    ''' whose wav has not been built yet reports that the file does not exist.
    ''' </summary>
    Private Sub 另存檔案ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 另存檔案ToolStripMenuItem.Click
        If ChannelListView.Items.Count = 0 Or ChannelListView.SelectedItems.Count <= 0 Then
            MsgBox("請選擇一個項目...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        ' Declared with three elements, but only the first two (Mac and Channel) are used.
        Dim DataSplit(2) As String

        DataSplit(0) = ChannelListView.FocusedItem.SubItems(0).Text
        DataSplit(1) = ChannelListView.FocusedItem.SubItems(1).Text

        Dim pcmMixerWavRoot As String

        pcmMixerWavRoot = Sys_WavFileDir & "\" & DataSplit(0) & "\" & DataSplit(1) & "\" & ChannelListView.FocusedItem.SubItems(7).Text & ".wav"

        If Not My.Computer.FileSystem.FileExists(pcmMixerWavRoot) Then
            MsgBox("檔案不存在...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        Dim saveDlg As New SaveFileDialog()

        saveDlg.Filter = "wav files (*.wav)|*.wav|All files (*.*)|*.*"
        saveDlg.FilterIndex = 1
        saveDlg.RestoreDirectory = True

        ' Suggests the recording's own file name as the default name.
        saveDlg.FileName = ChannelListView.FocusedItem.SubItems(7).Text & ".wav"

        If (saveDlg.ShowDialog() = DialogResult.OK) Then
            Dim savePath As String = saveDlg.FileName
            ' The length is converted to Boolean, so any non-zero length counts as True.
            If (savePath.Length) Then
                ' The True argument lets the copy replace an existing file at the chosen path.
                My.Computer.FileSystem.CopyFile(pcmMixerWavRoot, savePath, True)
            End If
        End If

        saveDlg.Dispose()
    End Sub

    ''' <summary>
    ''' Counts the matches for the current filters and builds the page list. Setting
    ''' PageCbo.SelectedIndex at the end raises SelectedIndexChanged, which runs SearchMySqlData;
    ''' that is how the list gets filled.
    ''' </summary>
    Private Sub SearchBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchBtn.Click
        Dim rdr As SQLite.SQLiteDataReader = Nothing
        Dim pageNum As Integer
        Dim setPageInt As Integer

        If DBHandle.getSqlConnectState = False Then
            Exit Sub
        End If
        'SQL query data   

        ChannelListView.Items.Clear()
        ToolStripStatusLabel1.Text = "共有 0 筆錄音檔案"
        PageCbo.Items.Clear()

        Try
            ' COUNT returns a single row, so RNum is read once from the first row.
            comStr = "select COUNT(Mac) as RNum from mr_channel_recorder where Mac!='' and StartTime != StopTime"
            If MacCbo.SelectedIndex <> 0 Then
                comStr = comStr & " and Mac like '%" & MacCbo.SelectedItem & "%'"
            End If

            If NumberTxt.TextLength <> 0 Then
                comStr = comStr & " and (RecordSideNumber like '%" & Replace(NumberTxt.Text, "'", "''") & "%' or Channel like " & "'%" & Replace(NumberTxt.Text, "'", "''") & "%')"
            End If

            If RNumberTxt.TextLength <> 0 Then
                comStr = comStr & " and RemoteSideNumber like '%" & Replace(RNumberTxt.Text, "'", "''") & "%'"
            End If

            If DirectionCbo.SelectedIndex = 1 Then
                comStr = comStr & " and Originator = 0"
            ElseIf DirectionCbo.SelectedIndex = 2 Then
                comStr = comStr & " and Originator = 1"
            End If

            If RecTimeChk.Checked = True Then
                comStr = comStr & " and StartTime between '" & RecStartTime.Text & "' and '" & RecStopTime.Text & "'"
            End If

            comStr = comStr & " ORDER BY StartTime DESC"

            rdr = DBHandle.SQLQueryCommand(comStr)

            If IsNothing(rdr) = False Then

                If rdr.HasRows Then
                    rdr.Read()
                    RecordNum = rdr("RNum")
                Else
                    RecordNum = 0
                End If

                '<!顯示筆數
                rdr.Close()
            End If

            '<!分頁數運算
            pageNum = RecordNum \ Sys_NumPerPage
            ' Rounds up to whole pages: 120 rows at 50 per page gives 120 \ 50 = 2, and the
            ' remainder 20 adds a third page.
            If RecordNum Mod Sys_NumPerPage <> 0 Then
                pageNum = pageNum + 1
            End If

            '<!設定分頁下拉表
            PageCbo.Items.Add("全部")
            ' With no matches, only "全部" is added and index 0 is selected, which loads an empty
            ' list.
            If pageNum <> 0 Then

                For setPageInt = 1 To pageNum
                    PageCbo.Items.Add(setPageInt)
                Next

                ' After a search, page 1 is shown by default rather than every row.
                PageCbo.SelectedIndex = 1
            Else
                PageCbo.SelectedIndex = 0
            End If

        Catch ex As Exception
            GeneralService.MR_WriteMessageTxt(ex.Message)
            rdr.Close()
        End Try
    End Sub

    Private Sub PageCbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageCbo.SelectedIndexChanged
        SearchMySqlData()
    End Sub

    Private Sub ExitBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitBtn.Click
        ' Stops any audio still playing before the form closes.
        My.Computer.Audio.Stop()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Plays the focused recording in PlayerCtrlFrm as a modal dialog. If its wav is missing, it
    ''' first builds one from the raw files using the codec from column 9, and reports failure if no
    ''' file results.
    ''' </summary>
    Private Sub PlayBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayBtn.Click
        Dim pcmMixerWavRoot, pcmRawRoot, DataSplit() As String
        Dim codecTypeVal As Integer
        Dim wavName As String

        ' Stops current audio and resets the progress display before anything new plays.
        StopBtn.PerformClick()

        If ChannelListView.Items.Count = 0 Or ChannelListView.SelectedItems.Count <= 0 Then
            MsgBox("請選擇一個項目...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        ReDim DataSplit(2)

        DataSplit(0) = ChannelListView.FocusedItem.SubItems(0).Text
        DataSplit(1) = ChannelListView.FocusedItem.SubItems(1).Text

        pcmRawRoot = Sys_RawDataDir & "\" & DataSplit(0) & "\" & DataSplit(1) & "\" & ChannelListView.FocusedItem.SubItems(7).Text

        pcmMixerWavRoot = Sys_WavFileDir & "\" & DataSplit(0) & "\" & DataSplit(1) & "\" & ChannelListView.FocusedItem.SubItems(7).Text & ".wav"

        If My.Computer.FileSystem.FileExists(pcmMixerWavRoot) Then
            PlayerCtrlFrm.PlayWavFile.Text = pcmMixerWavRoot
            ' ShowDialog blocks this handler until the player form is closed.
            PlayerCtrlFrm.ShowDialog()
        Else
            codecTypeVal = GeneralService.GetCodecTypeValue(ChannelListView.FocusedItem.SubItems(9).Text)
            wavName = GeneralService.MR_TranslateAndMixerToWav(pcmRawRoot, pcmMixerWavRoot, codecTypeVal)


            ' In VB, comparing a string with Nothing also treats an empty string as Nothing, so
            ' both an empty and a missing result fail here.
            If wavName <> Nothing And My.Computer.FileSystem.FileExists(wavName) Then
                PlayerCtrlFrm.PlayWavFile.Text = wavName
                PlayerCtrlFrm.ShowDialog()
            Else
                ' The message starts with wavName, which can be empty on failure.
                MsgBox(wavName & " 檔案無效或不存在!", MsgBoxStyle.Critical, "訊息")
            End If
        End If
    End Sub

    Private Sub StopBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopBtn.Click
        StopProgressBarShow()
        My.Computer.Audio.Stop()
    End Sub

    ''' <summary>
    ''' Shows the wav's time text and sets up the bar with one step per second plus one. For
    ''' example, 12,500 ms gives 12.5 + 1 = 13.5, which VB rounds to 14 when it stores the value as
    ''' Integer. The timer then moves the bar forward one step per tick.
    ''' </summary>
    Private Sub PlayProgressBarShow(ByVal wavRoot As String)
        Dim timeTxt As String

        timeTxt = GeneralService.MR_GetWavFileTimeString(wavRoot)

        ToolStripStatusLabel2.Visible = True
        ToolStripStatusLabel2.Text = timeTxt

        ToolStripProgressBar1.Visible = True
        ToolStripProgressBar1.Maximum = (GeneralService.MR_GetWavFileMilliSecondsTime(wavRoot) / 1000 + 1)
        ToolStripProgressBar1.Value = 1

        PlayBarTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Hides the time label and bar and stops the timer, so stale progress does not carry over to
    ''' the next playback.
    ''' </summary>
    Private Sub StopProgressBarShow()
        ToolStripStatusLabel2.Visible = False
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = False
        PlayBarTimer.Enabled = False
    End Sub

    Private Sub PlayBarTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayBarTimer.Tick
        ' Stops at Maximum, because assigning a Value above Maximum to a progress bar throws.
        If ToolStripProgressBar1.Value >= ToolStripProgressBar1.Maximum Then
            PlayBarTimer.Enabled = False
            Exit Sub
        End If
        ToolStripProgressBar1.Value += 1

    End Sub

    ''' <summary>
    ''' Assigning a new ListViewItemSorter makes the list view sort right away, using the clicked
    ''' column.
    ''' </summary>
    Private Sub ChannelListView_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ChannelListView.ColumnClick
        ' Specify the column number by which you want to sort now.
        ChannelListView.ListViewItemSorter = New ListViewItemComparer(e.Column, blnAscending)

        ' invert ascending flag so each click will reverse
        blnAscending = Not blnAscending
    End Sub

    ''' <summary>
    ''' Clicking a row builds its wav from the raw data ahead of time if it is missing, then fills
    ''' in the size and duration columns. If the build fails, the row shows "檔案無效" and 0. A row that
    ''' already has a wav is left unchanged.
    ''' </summary>
    Private Sub ChannelListView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChannelListView.MouseClick
        Dim codecTypeVal As Integer

        Dim DataSplit(2) As String
        DataSplit(0) = ChannelListView.FocusedItem.SubItems(0).Text
        DataSplit(1) = ChannelListView.FocusedItem.SubItems(1).Text

        Dim pcmMixerWavRoot, pcmRawRoot As String

        pcmRawRoot = Sys_RawDataDir & "\" & DataSplit(0) & "\" & DataSplit(1) & "\" & ChannelListView.FocusedItem.SubItems(7).Text
        pcmMixerWavRoot = Sys_WavFileDir & "\" & DataSplit(0) & "\" & DataSplit(1) & "\" & ChannelListView.FocusedItem.SubItems(7).Text & ".wav"

        If My.Computer.FileSystem.FileExists(pcmMixerWavRoot) = True Then
            '' If the file already has successfully converted
            Exit Sub
        End If

        ' Column 9 holds the codec text written by SearchMySqlData; it is turned back into the
        ' numeric value that the conversion needs.
        codecTypeVal = GeneralService.GetCodecTypeValue(ChannelListView.FocusedItem.SubItems(9).Text)

        Dim wavName As String

        wavName = GeneralService.MR_TranslateAndMixerToWav(pcmRawRoot, pcmMixerWavRoot, codecTypeVal)

        If wavName <> Nothing And My.Computer.FileSystem.FileExists(wavName) = True Then
            ' Size and duration use the same formulas as SearchMySqlData, so a built row looks
            ' like one that was loaded with its wav already present.
            ChannelListView.FocusedItem.SubItems(10).Text = FormatNumber(My.Computer.FileSystem.GetFileInfo(pcmMixerWavRoot).Length / 1024 / 1024, 3) & "MB"
            ChannelListView.FocusedItem.SubItems(11).Text = FormatNumber(GeneralService.MR_GetWavFileMilliSecondsTime(pcmMixerWavRoot) / 1000, 3)
        Else
            ChannelListView.FocusedItem.SubItems(10).Text = "檔案無效"
            ChannelListView.FocusedItem.SubItems(11).Text = 0
        End If
    End Sub

    Private Sub ChannelListView_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChannelListView.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Prints the list through listViewPrinter. The fourth argument is True only when the list view
    ''' has groups.
    ''' </summary>
    Private Sub PrintBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintBtn.Click
        If (ChannelListView.Items.Count = 0) Then
            MsgBox("請輸入資料!", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        Dim lp As New listViewPrinter(ChannelListView, New Point(20, 20), True, ChannelListView.Groups.Count > 0, True, False, "Report")
        lp.print()
    End Sub

    ''' <summary>
    ''' Draws each cell in a fixed grid: columns 100 units apart starting at x = 100, rows 15 apart
    ''' starting at y = 115. For example, row 1, column 2 is drawn at (200, 115), and row 2, column
    ''' 1 at (100, 130).
    ''' </summary>
    Private Sub PrintPageHandler(ByVal sender As System.Object, ByVal args As System.Drawing.Printing.PrintPageEventArgs)
        Dim yPos As Integer = 0
        Dim xPos As Integer = 0
        Dim rowNo As Integer = 1

        For Each item As ListViewItem In ChannelListView.Items
            xPos = 0
            For Each subitem As ListViewItem.ListViewSubItem In item.SubItems
                xPos = xPos + 100
                yPos = 100 + (rowNo * 15)
                args.Graphics.DrawString(subitem.Text, New Font("Arial", 10, FontStyle.Bold), System.Drawing.Brushes.Black, xPos, yPos)
            Next
            rowNo = rowNo + 1
        Next

    End Sub

End Class
