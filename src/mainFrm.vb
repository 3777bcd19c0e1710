Imports System.Data.SQLite
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.IO

''' <summary>
''' Main window of a call recorder. A background thread receives UDP command and RTP datagrams from
''' known devices and keeps per-channel recording state in FenriraEquipToken. It appends voice
''' payloads to raw files and hands finished sessions to a second thread that converts them to WAV.
''' Timers on the UI thread detect silent channels, retry the database connection, restart the
''' converter thread and purge old recordings, while the list view mirrors each channel's state and
''' lets the user play a recording.
''' </summary>
Public Class mainFrm

    ''' <summary>
    ''' Bound to Sys_ListenPort inside ListenerThreadRtpProcess. ZalroNorClose closes it so that the
    ''' blocking Receive in that thread fails and the receive loop ends.
    ''' </summary>
    Dim ListenerRtp As UdpClient
    Dim ListenerRtpThread As System.Threading.Thread

    ''' <summary>
    ''' Byte count at which a channel's TX or RX buffer is appended to its raw file. With 160-byte
    ''' payloads, the first packet leaves 160 bytes buffered, and the second brings the count to
    ''' 320, which triggers the write and a reset to 0.
    ''' </summary>
    Dim SaveBoundCnt As Integer = 320

    Dim ConvertThread As System.Threading.Thread

    ''' <summary>
    ''' Finished sessions waiting for WAV conversion. The synchronized wrapper is used because the
    ''' listener thread and RtpAliveTimer on the UI thread enqueue while ConvertThreadProcess
    ''' dequeues. The 64 is only the starting capacity.
    ''' </summary>
    Dim ConvertQueue As Queue = Queue.Synchronized(New Queue(64))

    Dim ServerString As String

    Dim SQLConnection As New SQLiteConnection
    Dim SQLAdapter As SQLiteDataAdapter = Nothing
    Dim dSet As DataSet
    ''' <summary>
    ''' Scratch SQL text shared by ZalroNorParseMySqlInit and SaveZalroNorToMySql. The latter runs
    ''' both on the listener thread and from RtpAliveTimer, so both threads write this field.
    ''' </summary>
    Dim comStr As String = ""


    Dim ShowMessageLine As UInteger = 0
    ''' <summary>
    ''' True while the message box and its clear button are shown. It starts False to match the Hide
    ''' calls at the end of mainFrm_Load.
    ''' </summary>
    Dim DisplayMsgBtnToggle As Boolean = False


    ''' <summary>
    ''' Shared teardown used when closing and when reloading settings. The socket is closed before
    ''' the threads are aborted. An exception in any step skips the steps after it and is ignored.
    ''' </summary>
    Private Sub ZalroNorClose()
        Try
            If IsNothing(ListenerRtp) = False Then
                ListenerRtp.Close()
            End If
            If IsNothing(ListenerRtpThread) = False Then
                ListenerRtpThread.Abort()
            End If
            If IsNothing(ConvertThread) = False Then
                ConvertThread.Abort()
            End If

            NotifyIcon1.Visible = False
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mainFrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ZalroNorClose()
    End Sub


    ''' <summary>
    ''' Closing needs two confirmations: the login dialog must return Yes, then the user must
    ''' confirm the exit. A successful login unlocks the controls even if the exit is then declined.
    ''' On confirmation, End terminates the process at once, so the final Cancel line only runs when
    ''' the user declines.
    ''' </summary>
    Private Sub mainFrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        loginFrm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        If loginFrm.ShowDialog() = DialogResult.Yes Then
            UnlockItem()
        Else
            e.Cancel = True
            Exit Sub
        End If

        Dim myResult As MsgBoxResult = MsgBox("確定結束錄音軟體?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "訊息")
        If myResult = MsgBoxResult.Yes Then
            My.Computer.Audio.Stop()
            ZalroNorClose()
            End
        End If
        ' 不關閉視窗
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' The tray icon is the way back from the minimized state, through NotifyIcon1_DoubleClick.
    ''' </summary>
    Private Sub mainFrm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If (WindowState = FormWindowState.Minimized) Then
            NotifyIcon1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Fills FenriraEquipToken from the equipment table starting at slot 1, so slot 0 is never
    ''' filled from the database. It runs only while connected. Each call rewrites slots from 1
    ''' upward in row order, which is why the equipment and record dialogs call it again after they
    ''' close.
    ''' </summary>
    Private Sub ZalroNorParseMySqlInit()
        Dim sqlRead As SQLiteDataReader = Nothing
        Dim i As Integer
        If DBHandle.getSqlConnectState = False Then
            Exit Sub
        End If
        i = 1
        comStr = "select * from mr_fenrira_equipment"
        sqlRead = DBHandle.SQLQueryCommand(comStr)
        If IsNothing(sqlRead) Then
            Exit Sub
        End If
        If sqlRead.HasRows Then
            While sqlRead.Read
                FenriraEquipToken(i).MacStr = sqlRead.Item("Mac")
                ' The numeric key compared with incoming datagrams is the 8 hex digits after the
                ' first 4 characters of the stored text. For example, a stored value
                ' "001122AABBCC" gives Substring(4, 8) = "22AABBCC", parsed in base 16 to
                ' 0x22AABBCC. A text shorter than 12 characters throws here.
                FenriraEquipToken(i).Mac = Convert.ToUInt32(sqlRead.Item("Mac").ToString().Substring(4, 8), 16)
                FenriraEquipToken(i).PhoneNumber = sqlRead.Item("PhoneNumber").ToString()
                FenriraEquipToken(i).LocationName = sqlRead.Item("LocationName").ToString()
                i = i + 1
            End While
        End If
        sqlRead.Close()
    End Sub

    ''' <summary>
    ''' Replaces the global DBHandle with a new connection and reports the result in the title bar
    ''' and a balloon tip. Success also reloads the equipment table and returns True. Failure or an
    ''' exception falls through to closing the new handle and returning False, which the load
    ''' handler and MysqlMonitorTimer use to keep retrying.
    ''' </summary>
    Private Function ZalroNorMySqlDatabase(ByVal UserName As String, ByVal Password As String) As Boolean
        Try
            If Not IsNothing(DBHandle) Then DBHandle.Close()
            DBHandle = New DBClass
            DBHandle.SQLConnect(Sys_DB_HostIP, UserName, Password, Sys_DB_DbName)
            If (DBHandle.getSqlConnectState) Then
                Me.Text = projectStr + " " + versionStr + " - (資料庫已連線)"
                ZalroNorParseMySqlInit()
                NotifyIconDisplay("資料庫已連線", 3)
                Return True
            Else
                Me.Text = projectStr + " " + versionStr + " - (資料庫未連線)"
                NotifyIconDisplay("資料庫未連線", 3)
            End If
        Catch ex As Exception
            GeneralService.MR_WriteMessageTxt(ex.Message)
        End Try

        DBHandle.Close()
        Return False
    End Function

    ''' <summary>
    ''' Loads settings from the INI file, falling back to defaults for absent keys, and prepares the
    ''' storage folders. The ReDim loop gives each equipment slot MAX_FENRIRA_CHANNEL + 1 fresh
    ''' channel states. Calling this again, as the settings dialog does, therefore discards every
    ''' channel's recording state.
    ''' </summary>
    Private Sub ZalroNorInit()

        Dim ini As Inifile = New Inifile(sysIniFile)
        Dim CntIdx As Integer

        For CntIdx = 0 To MAX_FENRIRA_NUM
            ReDim FenriraEquipToken(CntIdx).ChannelState(MAX_FENRIRA_CHANNEL)
        Next

        Sys_ListenPort = ini.ReadValue("System", "LocalListenPort")
        If Sys_ListenPort = Nothing Then
            Sys_ListenPort = 5558
        End If

        Sys_RootDir = ini.ReadValue("System", "RootPath")
        If Sys_RootDir = Nothing Then
            Sys_RootDir = "C:\ZalroNor"
        End If

        Sys_DB_UserName = ini.ReadValue("System", "DBAccount")
        If Sys_DB_UserName = Nothing Then
            Sys_DB_UserName = "root"
        End If

        Sys_DB_Password = ini.ReadValue("System", "DBPassword")
        If Sys_DB_Password = Nothing Then
            Sys_DB_Password = ""
        Else
            ' Stored passwords are kept DES-encrypted in the INI file and are decrypted here. An
            ' absent entry means an empty database password.
            Sys_DB_Password = DES.DesSecurity.Decrypt(Sys_DB_Password, "<db-key>")
        End If

        Sys_Login_UserName = ini.ReadValue("System", "UserName")
        If Sys_Login_UserName = Nothing Then
            Sys_Login_UserName = "admin"
        End If

        Sys_Login_Password = ini.ReadValue("System", "Password")
        If Sys_Login_Password = Nothing Then
            Sys_Login_Password = "admin"
        Else
            Sys_Login_Password = DES.DesSecurity.Decrypt(Sys_Login_Password, "<lg-key>")
        End If

        ' Val returns 0 for an absent or non-numeric entry, and a numeric 0 equals Nothing. Those
        ' cases, and an explicit 0, therefore fall back to keeping 360 days.
        Sys_Delete_Day = Val(ini.ReadValue("System", "DeleteDay"))
        If Sys_Delete_Day = Nothing Then
            Sys_Delete_Day = 360
        End If
        ' Each purge switch is on when its key is absent or its value reads as 1. For example, "1"
        ' enables it, while "0" or "2" disables it. Chk1 governs database rows, Chk2 raw files and
        ' Chk3 WAV files in DeleteTimer_Tick.
        Sys_Delete_Chk1 = ini.ReadValue("System", "DeleteDataChk1") = Nothing Or Val(ini.ReadValue("System", "DeleteDataChk1")) = 1
        Sys_Delete_Chk2 = ini.ReadValue("System", "DeleteDataChk2") = Nothing Or Val(ini.ReadValue("System", "DeleteDataChk2")) = 1
        Sys_Delete_Chk3 = ini.ReadValue("System", "DeleteDataChk3") = Nothing Or Val(ini.ReadValue("System", "DeleteDataChk3")) = 1

        ' Raw and WAV files live under per-device, per-channel subfolders of these roots, for
        ' example RawData\<MacStr>\<channel>. The listener creates those subfolders when a
        ' recording starts.
        Sys_RawDataDir = Sys_RootDir + "\RawData"
        Sys_WavFileDir = Sys_RootDir + "\WavData"
        Sys_LogFileDir = Sys_RootDir + "\Log"

        If My.Computer.FileSystem.DirectoryExists(Sys_RawDataDir) = False Then
            My.Computer.FileSystem.CreateDirectory(Sys_RawDataDir)
        End If
        If My.Computer.FileSystem.DirectoryExists(Sys_WavFileDir) = False Then
            My.Computer.FileSystem.CreateDirectory(Sys_WavFileDir)
        End If
        If My.Computer.FileSystem.DirectoryExists(Sys_LogFileDir) = False Then
            My.Computer.FileSystem.CreateDirectory(Sys_LogFileDir)
        End If

        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel2.Visible = False
        ToolStripProgressBar1.Visible = False
        NotifyIcon1.Visible = True
        NotifyIcon1.Text = Me.Text
    End Sub

    ''' <summary>
    ''' Startup order matters. Settings must exist and be loaded before the database connection and
    ''' the threads use the port, folders and credentials. RtpAliveTimer stays off until both
    ''' threads are running.
    ''' </summary>
    Private Sub mainFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = projectStr + " " + versionStr


        ' Lets the worker threads touch controls without an exception. ShowListViewOnLine and
        ' DisplayShowMessage still marshal to the UI thread themselves.
        Control.CheckForIllegalCrossThreadCalls = False
        RtpAliveTimer.Enabled = False
        ' Without an INI file, the settings dialog must be confirmed with OK, otherwise the
        ' process ends.
        If (My.Computer.FileSystem.FileExists(sysIniFile) = False) Then
            If (SystemSetFrm.ShowDialog(Me) <> DialogResult.OK) Then
                End
            End If
        End If

        ZalroNorInit()

        ' A failed first connection starts MysqlMonitorTimer, which keeps retrying. Recording
        ' proceeds meanwhile, and SaveZalroNorToMySql and DeleteTimer_Tick skip their work while
        ' getSqlConnectState is False.
        If ZalroNorMySqlDatabase(Sys_DB_UserName, Sys_DB_Password) = False Then
            MysqlMonitorTimer.Enabled = True
        End If

        ToolStripStatusLabel2.Text = ""
        Me.OnLineListView.ContextMenuStrip = ContextMenuStrip1

        ListenerRtpThread = New System.Threading.Thread(AddressOf ListenerThreadRtpProcess)
        ListenerRtpThread.Start()

        ConvertThread = New System.Threading.Thread(AddressOf ConvertThreadProcess)
        ConvertThread.Start()
        RtpAliveTimer.Enabled = True
        ThreadMonitorTimer.Enabled = True
        DeleteTimer.Enabled = True

        ShowMessageTxt.Hide()
        ClearMsgBtn.Hide()
        ' Goes through LockBtn_Click, which locks the controls unless the button already shows the
        ' unlock caption. The window thus normally starts locked until someone logs in.
        LockBtn.PerformClick()

    End Sub

    ''' <summary>
    ''' Consumer side of ConvertQueue, polling it in an endless loop. Each session is converted from
    ''' its raw base path, the shared prefix of the -TX.raw and -RX.raw pair, into a .wav of the
    ''' same name in the WAV tree; the converter returns Nothing on failure. The loop pauses 800 ms
    ''' after each file and 2 s when idle. Any exception ends the thread, and
    ''' ThreadMonitorTimer_Tick then starts a new one.
    ''' </summary>
    Private Sub ConvertThreadProcess()
        Try
            While (True)
                If ConvertQueue.Count > 0 Then
                    Dim rtnStr As String
                    Dim sourcePath As String
                    Dim destPath As String
                    Dim token As ChannelStateTag
                    Dim CodecType As Integer
                    Dim rawFileName As String

                    token = ConvertQueue.Dequeue
                    rawFileName = token.RecordFileName

                    ' These backslash paths name the same folders the listener created with
                    ' forward slashes, since Windows accepts both separators.
                    sourcePath = Sys_RawDataDir + "\" + token.MacStr + "\" + CStr(token.Channel) + "\" + rawFileName
                    destPath = Sys_WavFileDir + "\" + token.MacStr + "\" + CStr(token.Channel) + "\" + rawFileName + ".wav"
                    CodecType = token.CodecType

                    ' Serializes conversions with any other code that locks the form instance.
                    SyncLock Me
                        rtnStr = GeneralService.MR_TranslateAndMixerToWav(sourcePath, destPath, CodecType)
                    End SyncLock

                    If (rtnStr = Nothing) Then
                        DisplayShowMessage("Convert file " + rawFileName + ".wav - Fail")
                        GeneralService.MR_WriteMessageTxt("Convert file " + rawFileName + ".wav - Fail")
                    Else
                        DisplayShowMessage("Convert file " + rawFileName + ".wav - OK")
                        GeneralService.MR_WriteMessageTxt("Convert file " + rawFileName + ".wav - OK")
                    End If
                    System.Threading.Thread.Sleep(800)

                Else
                    System.Threading.Thread.Sleep(2000)
                End If
            End While
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Single receive loop for every device. Each datagram is matched to a device slot by its MAC
    ''' field and to a channel state by its channel field. Command datagrams start or stop a
    ''' session, and RTP datagrams append voice payloads. The channel state is read into token,
    ''' changed, and stored back into FenriraEquipToken before the next datagram is read.
    ''' </summary>
    Private Sub ListenerThreadRtpProcess()
        Dim ep As IPEndPoint
        Dim rev() As Byte
        Dim cmd_token As FenriraCommandTag
        Dim rtp_token As FenriraRtpHeaderTag
        Dim token As ChannelStateTag
        Dim idx As Integer

        Try
            ' If the port cannot be bound, the outer Catch ends the thread. ThreadMonitorTimer
            ' watches only ConvertThread, so the listener is not restarted.
            ListenerRtp = New UdpClient(Sys_ListenPort)
            ep = New IPEndPoint(IPAddress.Any, Sys_ListenPort)
            While (True)
                rev = ListenerRtp.Receive(ep)
                Try
                    cmd_token.Signature = BinaryArrayReadWrite.BinaryDataReader.UShortValue(rev, FENRIRA_CMD_SIGNATURE_OFFSET)
                    cmd_token.Channel = BinaryArrayReadWrite.BinaryDataReader.UShortValue(rev, FENRIRA_CMD_CHANNEL_OFFSET)
                    cmd_token.Mac = BinaryArrayReadWrite.BinaryDataReader.UIntegerValue(rev, FENRIRA_CMD_MAC_OFFSET)
                    ' For numeric fields, = Nothing is a test for zero, so datagrams with channel
                    ' 0 or MAC 0 are dropped before any lookup.
                    If (cmd_token.Channel = Nothing Or cmd_token.Mac = Nothing) Then
                        Continue While
                    End If
                    ' An index of -1 is treated as an unknown device, and the datagram is dropped.
                    idx = GeneralService.GetFenriraEquipmentIndexByMac(cmd_token.Mac)
                    If (idx = -1) Then
                        Continue While
                    End If
                    ' Keeps the channel inside the array that ZalroNorInit sized to
                    ' MAX_FENRIRA_CHANNEL + 1 entries.
                    If (cmd_token.Channel > MAX_FENRIRA_CHANNEL) Then
                        Continue While
                    End If
                    token = FenriraEquipToken(idx).ChannelState(cmd_token.Channel)
                    ' Command datagrams are handled whether or not the channel is recording. Every
                    ' other signature is considered only while token.available is True.
                    If (cmd_token.Signature = FENRIRA_CMD_SIGNATURE) Then
                        cmd_token.Command = BinaryArrayReadWrite.BinaryDataReader.ByteValue(rev, FENRIRA_CMD_COMMAND_OFFSET)
                        cmd_token.Originator = BinaryArrayReadWrite.BinaryDataReader.ByteValue(rev, FENRIRA_CMD_ORIGINATOR_OFFSET)
                        cmd_token.RemoteChannel = BinaryArrayReadWrite.BinaryDataReader.UShortValue(rev, FENRIRA_CMD_REMOTE_CHANNEL_OFFSET)
                        cmd_token.RecordSideNumber = BinaryArrayReadWrite.BinaryDataReader.StringValue(rev, FENRIRA_CMD_RECORDSIDENUMBER_OFFSET, 20)
                        cmd_token.RemoteSideNumber = BinaryArrayReadWrite.BinaryDataReader.StringValue(rev, FENRIRA_CMD_REMOTESIDENUMBER_OFFSET, 20)

                        If (cmd_token.Command = APP_RECORD_CTRL.APP_RECORD_START) Then
                            ' A new start on a channel that is still recording first closes the
                            ' running session the same way a stop command does. The old session is
                            ' thus still registered in the database and queued for conversion.
                            If (token.available) Then
                                token.available = False
                                token.StopTime = Format(Now, "yyyy/MM/dd HH:mm:ss")
                                token.RecordStatus = APP_RECORD_CTRL.APP_RECORD_STOP
                                token.RecordStatusKey = Sys_Status_Stop_Key
                                ShowListViewOnLine(token)
                                SaveZalroNorToMySql(APP_RECORD_CTRL.APP_RECORD_STOP, token)

                                ConvertQueue.Enqueue(token)

                            End If
                            ' MacStr is a fixed prefix plus the hex value of the 32-bit MAC
                            ' without leading zeros. It names the folders and, with the channel,
                            ' forms the list view key "MacStr:Channel".
                            token.MacStr = Sys_RALNOMEX_MAC & Hex(cmd_token.Mac)
                            token.Channel = cmd_token.Channel
                            token.Originator = cmd_token.Originator

                            ' Both folders are created now. SavePath is left pointing at the raw
                            ' folder, where the RTP branch appends its files.
                            token.SavePath = Sys_WavFileDir + "/" + token.MacStr + "/" + CStr(token.Channel)
                            If My.Computer.FileSystem.DirectoryExists(token.SavePath) = False Then
                                My.Computer.FileSystem.CreateDirectory(token.SavePath)
                            End If

                            token.SavePath = Sys_RawDataDir + "/" + token.MacStr + "/" + CStr(token.Channel)
                            If My.Computer.FileSystem.DirectoryExists(token.SavePath) = False Then
                                My.Computer.FileSystem.CreateDirectory(token.SavePath)
                            End If

                            token.RemoteChannel = cmd_token.RemoteChannel
                            token.RecordSideNumber = cmd_token.RecordSideNumber
                            token.RemoteSideNumber = cmd_token.RemoteSideNumber
                            token.StartTime = Format(Now, "yyyy/MM/dd HH:mm:ss")
                            token.StopTime = ""
                            ' The base name is the start time as yyyyMMddHHmmss, a dash, and the
                            ' recording side number with invalid file-name characters removed. For
                            ' example, a side number "12/34" contributes "1234".
                            token.RecordFileName = Format(Now, "yyyyMMddHHmmss") + "-" + FileNamePart(token.RecordSideNumber)
                            token.PackageIdx = 0
                            ' -1 marks the codec as unknown until the first accepted RTP packet
                            ' sets it.
                            token.CodecType = -1
                            token.AliveCheck = 0
                            token.SaveTxCnt = 0
                            token.SaveRxCnt = 0
                            ' ReDim with upper bound 1024 gives 1025-byte buffers, which start
                            ' empty because the counters above were reset to 0.
                            ReDim token.SaveTxBuff(1024)
                            ReDim token.SaveRxBuff(1024)
                            token.RecordStatus = APP_RECORD_CTRL.APP_RECORD_START
                            token.RecordStatusKey = Sys_Status_Recording_Key
                            ShowListViewOnLine(token)
                            SaveZalroNorToMySql(APP_RECORD_CTRL.APP_RECORD_START, token)
                            ' available is set only after the list and the database have been
                            ' updated, and the whole token is stored back just below.
                            token.available = True
                        ElseIf (cmd_token.Command = APP_RECORD_CTRL.APP_RECORD_STOP) Then
                            If (token.available) Then
                                token.available = False
                                token.StopTime = Format(Now, "yyyy/MM/dd HH:mm:ss")
                                token.RecordStatus = APP_RECORD_CTRL.APP_RECORD_STOP
                                token.RecordStatusKey = Sys_Status_Stop_Key
                                ShowListViewOnLine(token)
                                SaveZalroNorToMySql(APP_RECORD_CTRL.APP_RECORD_STOP, token)
                                ConvertQueue.Enqueue(token)
                            End If
                        End If
                        ' Stores the changed state back. Without this, the start or stop would
                        ' never reach FenriraEquipToken or RtpAliveTimer.
                        FenriraEquipToken(idx).ChannelState(cmd_token.Channel) = token
                    Else
                        ' Voice for a channel that is not recording is dropped.
                        If (token.available = False) Then
                            Continue While
                        End If
                        If (cmd_token.Signature = FENRIRA_RTP_SIGNATURE) Then
                            rtp_token.Direction = BinaryArrayReadWrite.BinaryDataReader.ByteValue(rev, FENRIRA_RTP_DIRECTION_OFFSET)
                            rtp_token.CodecType = BinaryArrayReadWrite.BinaryDataReader.ByteValue(rev, FENRIRA_RTP_CODECTYPE_OFFSET)
                            rtp_token.RtpHeader.version = BinaryArrayReadWrite.BinaryDataReader.ByteValue(rev, FENRIRA_RTP_HEADER_VERSION_OFFSET)
                            rtp_token.RtpHeader.payloadtype = BinaryArrayReadWrite.BinaryDataReader.ByteValue(rev, FENRIRA_RTP_HEADER_PAYLOADTYPE_OFFSET)
                            rtp_token.RtpHeader.seqno = BinaryArrayReadWrite.BinaryDataReader.UShortValue(rev, FENRIRA_RTP_HEADER_SEQNO_OFFSET)
                            rtp_token.RtpHeader.tstamp = BinaryArrayReadWrite.BinaryDataReader.UIntegerValue(rev, FENRIRA_RTP_HEADER_TSAMP_OFFSET)
                            rtp_token.RtpHeader.ssrc = BinaryArrayReadWrite.BinaryDataReader.UIntegerValue(rev, FENRIRA_RTP_HEADER_SSRC_OFFSET)

                            ' Counts every RTP datagram, including the ones the check below
                            ' rejects.
                            token.PackageIdx = token.PackageIdx + 1

                            ' 128 is the first RTP header byte 0x80: version 2 with no padding,
                            ' extension or CSRC entries. Payload types 0, 8, 18 and 4 are the
                            ' static RTP types for PCMU, PCMA, G.729 and G.723. Other packets are
                            ' counted but not stored.
                            If (rtp_token.RtpHeader.version = 128 And (rtp_token.RtpHeader.payloadtype = 0 Or rtp_token.RtpHeader.payloadtype = 8 Or rtp_token.RtpHeader.payloadtype = 18 Or rtp_token.RtpHeader.payloadtype = 4)) Then
                                If (token.CodecType = -1) Then
                                    ' The first accepted payload type fixes the session's codec;
                                    ' later packets with another accepted type do not change it.
                                    token.CodecType = rtp_token.RtpHeader.payloadtype
                                    ShowListViewOnLine(token)
                                End If
                                ' Resets the silence counter that RtpAliveTimer_Tick raises on
                                ' every tick.
                                token.AliveCheck = 0
                                token.FileNameTx = token.RecordFileName + "-TX.raw"
                                token.FileNameRx = token.RecordFileName + "-RX.raw"
                                If (rtp_token.Direction = APP_RECORD_DIRECTION.APP_RECORD_TX) Then
                                    ' The payload is everything after the fixed header offset,
                                    ' appended at the current fill level. The counter then grows
                                    ' by that same length.
                                    Array.Copy(rev, FENRIRA_RTP_HEADER_PAYLOAD_OFFSET, token.SaveTxBuff, token.SaveTxCnt, rev.Length - FENRIRA_RTP_HEADER_PAYLOAD_OFFSET)

                                    token.SaveTxCnt = token.SaveTxCnt + (rev.Length - FENRIRA_RTP_HEADER_PAYLOAD_OFFSET)
                                    If (token.SaveTxCnt >= SaveBoundCnt) Then
                                        ' Each flush opens the file in Append mode, writes the
                                        ' buffered bytes and closes it again, so no stream stays
                                        ' open between datagrams.
                                        token.FsTx = New System.IO.FileStream(token.SavePath + "/" + token.FileNameTx, System.IO.FileMode.Append)
                                        token.FsTx.Write(token.SaveTxBuff, 0, token.SaveTxCnt)
                                        token.FsTx.Flush()
                                        token.FsTx.Close()
                                        token.SaveTxCnt = 0
                                    End If
                                ElseIf (rtp_token.Direction = APP_RECORD_DIRECTION.APP_RECORD_RX) Then
                                    Array.Copy(rev, FENRIRA_RTP_HEADER_PAYLOAD_OFFSET, token.SaveRxBuff, token.SaveRxCnt, rev.Length - FENRIRA_RTP_HEADER_PAYLOAD_OFFSET)
                                    token.SaveRxCnt = token.SaveRxCnt + (rev.Length - FENRIRA_RTP_HEADER_PAYLOAD_OFFSET)
                                    If (token.SaveRxCnt >= SaveBoundCnt) Then
                                        token.FsRx = New System.IO.FileStream(token.SavePath + "/" + token.FileNameRx, System.IO.FileMode.Append)
                                        token.FsRx.Write(token.SaveRxBuff, 0, token.SaveRxCnt)
                                        token.FsRx.Flush()
                                        token.FsRx.Close()
                                        token.SaveRxCnt = 0
                                    End If
                                End If
                            End If
                            ' Stores back the new counters, the codec and the buffers.
                            FenriraEquipToken(idx).ChannelState(cmd_token.Channel) = token
                        End If
                    End If
                Catch ex As Exception
                    ' A datagram that can't be handled is dropped; the listener goes on.
                End Try
            End While
        Catch ex As Exception

        End Try
        ' The loop only ends through an exception, for example when ZalroNorClose closes the
        ' socket. The client is then closed here as well.
        If ListenerRtp IsNot Nothing Then
            ListenerRtp.Close()
        End If
    End Sub

    ''' <summary>
    ''' Plays the focused list row. If its WAV exists, it is opened in the player dialog; otherwise
    ''' it is first converted on demand from the raw pair. Any current playback is stopped before
    ''' the checks.
    ''' </summary>
    Private Sub PlayBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayBtn.Click
        Dim rtnWavPath As String
        Dim sourcePath As String
        Dim strArray() As String
        Dim sideKey As String
        Dim CodecType As Integer

        Dim wavPath As String

        StopBtn.PerformClick()

        If OnLineListView.Items.Count = 0 Or OnLineListView.SelectedItems.Count <= 0 Then
            MsgBox("請選擇一個項目...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If

        ' Column 6 holds the status key, and a row that is still recording has no finished files
        ' to play.
        If (OnLineListView.FocusedItem.SubItems(6).Text = Sys_Status_Recording_Key) Then
            MsgBox("錄音中無法播放!", MsgBoxStyle.Information, "訊息")
            Exit Sub
        End If

        sideKey = OnLineListView.FocusedItem.SubItems(0).Text
        ' The key column is "MacStr:Channel", so for "ABC:3" the parts give folder ABC and channel
        ' 3. Any other part count, for example a MacStr containing ':', ends the handler without a
        ' message.
        strArray = sideKey.Split(":"c)
        If strArray.Length <> 2 Then
            Exit Sub
        End If

        sourcePath = Sys_RawDataDir + "\" + strArray(0) + "\" + strArray(1) + "\" + OnLineListView.FocusedItem.SubItems(5).Text
        wavPath = Sys_WavFileDir + "\" + strArray(0) + "\" + strArray(1) + "\" + OnLineListView.FocusedItem.SubItems(5).Text + ".wav"
        If My.Computer.FileSystem.FileExists(wavPath) = True Then
            PlayerCtrlFrm.PlayWavFile.Text = wavPath
            PlayerCtrlFrm.ShowDialog()
        Else
            ' Column 10 holds the codec as text, which is turned back into its numeric value for
            ' the converter.
            CodecType = GeneralService.GetCodecTypeValue(OnLineListView.FocusedItem.SubItems(10).Text)
            rtnWavPath = GeneralService.MR_TranslateAndMixerToWav(sourcePath, wavPath, CodecType)
            If (rtnWavPath <> Nothing And My.Computer.FileSystem.FileExists(rtnWavPath) = True) Then
                PlayerCtrlFrm.PlayWavFile.Text = rtnWavPath
                PlayerCtrlFrm.ShowDialog()
            Else
                MsgBox(rtnWavPath + " 檔案無效或不存在!", MsgBoxStyle.Critical, "訊息")
            End If
        End If

    End Sub

    Private Sub StopBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopBtn.Click
        StopProgressBarShow()
        My.Computer.Audio.Stop()
    End Sub

    ''' <summary>
    ''' Shows a channel state in the list view, adding a row or updating the one whose key matches
    ''' "MacStr:Channel". It is called from the listener thread and from UI timers, so an off-thread
    ''' call re-posts itself with BeginInvoke and returns at once. Columns: 0 key, 1 channel, 2
    ''' start, 3 stop, 4 recording side, 5 base file name, 6 status, 7 remote channel, 8 remote
    ''' side, 9 direction, 10 codec.
    ''' </summary>
    Sub ShowListViewOnLine(ByVal token As Object)
        Dim lvItem As ListViewItem
        Dim newItem As ListViewItem
        Dim ChannelToken As ChannelStateTag

        If InvokeRequired Then
            BeginInvoke(New Action(Of Object)(AddressOf ShowListViewOnLine), token)
            Exit Sub
        End If
        ChannelToken = token
        lvItem = Me.OnLineListView.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.Text = ChannelToken.MacStr + ":" + CStr(ChannelToken.Channel))
        If Not IsNothing(lvItem) Then
            ' Per-subitem colors only apply once the item's own style is turned off.
            lvItem.UseItemStyleForSubItems = False
            lvItem.SubItems(0).Text = ChannelToken.MacStr + ":" + CStr(ChannelToken.Channel)
            lvItem.SubItems(1).Text = ChannelToken.Channel
            lvItem.SubItems(2).Text = ChannelToken.StartTime
            lvItem.SubItems(3).Text = ChannelToken.StopTime
            lvItem.SubItems(4).Text = ChannelToken.RecordSideNumber
            lvItem.SubItems(5).Text = ChannelToken.RecordFileName
            lvItem.SubItems(6).Text = ChannelToken.RecordStatusKey
            ' Status colors: timeout is yellow-green, recording is dark red, and anything else is
            ' light green.
            If (ChannelToken.RecordStatus = APP_RECORD_CTRL.APP_RECORD_TIMEOUT) Then
                lvItem.SubItems(6).BackColor = Color.YellowGreen
                lvItem.SubItems(6).ForeColor = Color.Black
            ElseIf (ChannelToken.RecordStatus = APP_RECORD_CTRL.APP_RECORD_START) Then
                lvItem.SubItems(6).BackColor = Color.DarkRed
                lvItem.SubItems(6).ForeColor = Color.White
            Else
                lvItem.SubItems(6).BackColor = Color.LightGreen
                lvItem.SubItems(6).ForeColor = Color.Black
            End If

            lvItem.SubItems(7).Text = ChannelToken.RemoteChannel
            lvItem.SubItems(8).Text = ChannelToken.RemoteSideNumber

            ' Originator 1 is shown as outgoing, and any other value as incoming.
            If (ChannelToken.Originator = 1) Then
                lvItem.SubItems(9).Text = Sys_Direction_Out_Key
            Else
                lvItem.SubItems(9).Text = Sys_Direction_In_Key
            End If
            lvItem.SubItems(10).Text = GeneralService.GetCodecTypeString(ChannelToken.CodecType)
        Else
            newItem = New ListViewItem
            newItem.UseItemStyleForSubItems = False
            newItem.Text = ChannelToken.MacStr + ":" + CStr(ChannelToken.Channel)
            newItem.SubItems.Add(ChannelToken.Channel)
            newItem.SubItems.Add(ChannelToken.StartTime)
            newItem.SubItems.Add(ChannelToken.StopTime)
            newItem.SubItems.Add(ChannelToken.RecordSideNumber)
            newItem.SubItems.Add(ChannelToken.RecordFileName)
            newItem.SubItems.Add(ChannelToken.RecordStatusKey)
            newItem.SubItems.Add(ChannelToken.RemoteChannel)
            newItem.SubItems.Add(ChannelToken.RemoteSideNumber)
            If (ChannelToken.Originator = 1) Then
                newItem.SubItems.Add(Sys_Direction_Out_Key)
            Else
                newItem.SubItems.Add(Sys_Direction_In_Key)
            End If
            ' A new row starts with an empty codec column. The codec appears on a later update,
            ' normally after the first accepted RTP packet.
            newItem.SubItems.Add("")
            OnLineListView.Items.Add(newItem)
            ' A new row only distinguishes recording from other states, so a timeout state appears
            ' light green until an update recolors it.
            If (ChannelToken.RecordStatus = APP_RECORD_CTRL.APP_RECORD_START) Then
                newItem.SubItems(6).BackColor = Color.DarkRed
                newItem.SubItems(6).ForeColor = Color.White
            Else
                newItem.SubItems(6).BackColor = Color.LightGreen
                newItem.SubItems(6).ForeColor = Color.Black
            End If
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a single-quoted SQL literal; for
    ''' example, a'b becomes a''b. Nothing is returned unchanged.
    ''' </summary>
    Private Shared Function SqlQuote(ByVal value As String) As String
        If value Is Nothing Then
            Return value
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Drops every character listed by Path.GetInvalidFileNameChars. Nothing is returned unchanged,
    ''' and an input made only of invalid characters gives an empty string.
    ''' </summary>
    Private Shared Function FileNamePart(ByVal value As String) As String
        If value Is Nothing Then
            Return value
        End If
        Dim invalidChars() As Char = System.IO.Path.GetInvalidFileNameChars()
        Dim sb As New System.Text.StringBuilder(value.Length)
        For Each c As Char In value
            If Array.IndexOf(invalidChars, c) < 0 Then
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Writes a session to mr_channel_recorder. A start inserts a row; a stop updates StopTime and
    ''' CodecType on the row matched by Mac, Channel and FileName, which together identify one
    ''' session. The method is skipped while disconnected, and both outcomes and any exception go to
    ''' the message log. RtpAliveTimer also uses the stop path for timeouts.
    ''' </summary>
    Sub SaveZalroNorToMySql(ByVal Command As Integer, ByVal token As Object)
        Dim ChannelToken As ChannelStateTag

        ChannelToken = token
        If DBHandle.getSqlConnectState = False Then
            Exit Sub
        End If
        Try
            If Command = APP_RECORD_CTRL.APP_RECORD_START Then
                comStr = ""
                comStr = "INSERT INTO mr_channel_recorder"
                comStr = comStr + " (Mac, Channel, RemoteChannel,RecordSideNumber,RemoteSideNumber,StartTime,StopTime,FileName,Originator,CodecType) VALUES"
                comStr = comStr + " ('" + SqlQuote(ChannelToken.MacStr) + "','" + CStr(ChannelToken.Channel) + "','" + CStr(ChannelToken.RemoteChannel) + "',"
                comStr = comStr + " '" + SqlQuote(ChannelToken.RecordSideNumber) + "','" + SqlQuote(ChannelToken.RemoteSideNumber) + "','" + SqlQuote(ChannelToken.StartTime) + "',"
                ' At insert, the StopTime column also receives StartTime, and the stop path later
                ' replaces it with the real stop time. CodecType is normally still -1 at this
                ' point.
                comStr = comStr + " '" + SqlQuote(ChannelToken.StartTime) + "','" + SqlQuote(ChannelToken.RecordFileName) + "','" + CStr(ChannelToken.Originator) + "',"
                comStr = comStr + " '" + CStr(ChannelToken.CodecType) + "')"

                If DBHandle.SQLNonQueryCommand(comStr) Then
                    GeneralService.MR_WriteMessageTxt("MAC=" + ChannelToken.MacStr + ",Channel=" + CStr(ChannelToken.Channel) + ",StartTime=" + ChannelToken.StartTime + ",StopTime=" + ChannelToken.StartTime + ",RecordFileName=" + ChannelToken.RecordFileName + "," + ChannelToken.RecordStatusKey + ",INSERT OK!")
                Else
                    GeneralService.MR_WriteMessageTxt("MAC=" + ChannelToken.MacStr + ",Channel=" + CStr(ChannelToken.Channel) + ",StartTime=" + ChannelToken.StartTime + ",StopTime=" + ChannelToken.StartTime + ",RecordFileName=" + ChannelToken.RecordFileName + "," + ChannelToken.RecordStatusKey + ",INSERT Fail!")
                End If
            ElseIf Command = APP_RECORD_CTRL.APP_RECORD_STOP Then
                comStr = ""
                comStr = comStr + "Update mr_channel_recorder Set "
                comStr = comStr + "StopTime='" + SqlQuote(ChannelToken.StopTime) + "', "
                comStr = comStr + "CodecType='" + CStr(ChannelToken.CodecType) + "' "
                comStr = comStr + "where ((Mac='" + SqlQuote(ChannelToken.MacStr) + "') "
                ' Channel is compared as a number, so it is not quoted.
                comStr = comStr + "and (Channel=" + CStr(ChannelToken.Channel) + ") "
                comStr = comStr + "and (FileName='" + SqlQuote(ChannelToken.RecordFileName) + "'))"

                If DBHandle.SQLNonQueryCommand(comStr) Then
                    GeneralService.MR_WriteMessageTxt("MAC=" + ChannelToken.MacStr + ",Channel=" + CStr(ChannelToken.Channel) + ",StartTime=" + ChannelToken.StartTime + ",StopTime=" + ChannelToken.StopTime + ",RecordFileName=" + ChannelToken.RecordFileName + "," + ChannelToken.RecordStatusKey + ",Update OK!")
                Else
                    GeneralService.MR_WriteMessageTxt("MAC=" + ChannelToken.MacStr + ",Channel=" + CStr(ChannelToken.Channel) + ",StartTime=" + ChannelToken.StartTime + ",StopTime=" + ChannelToken.StopTime + ",RecordFileName=" + ChannelToken.RecordFileName + "," + ChannelToken.RecordStatusKey + ",Update Fail!")
                End If
            End If
        Catch ex As Exception
            GeneralService.MR_WriteMessageTxt(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Status-bar clock, refreshed on each tick.
    ''' </summary>
    Private Sub SystemTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SystemTimer.Tick
        ToolStripStatusLabel1.Text = DateTime.Now
    End Sub

    ''' <summary>
    ''' Silence watchdog over every device and channel. Each tick raises AliveCheck for recording
    ''' channels, and the listener resets it on every accepted RTP packet. After six silent ticks
    ''' the count is 6, and the next tick ends the session as a timeout, records the stop in the
    ''' database and queues conversion. The array slots are changed in place here.
    ''' </summary>
    Private Sub RtpAliveTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RtpAliveTimer.Tick
        Dim EquipmentIdx As Integer
        Dim ChannelIdx As Integer

        For EquipmentIdx = 0 To MAX_FENRIRA_NUM
            For ChannelIdx = 0 To MAX_FENRIRA_CHANNEL
                If (FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx).available) Then
                    If (FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx).AliveCheck >= 6) Then
                        FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx).available = False
                        FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx).StopTime = Format(Now, "yyyy/MM/dd HH:mm:ss")
                        FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx).AliveCheck = 0
                        FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx).RecordStatus = APP_RECORD_CTRL.APP_RECORD_TIMEOUT
                        FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx).RecordStatusKey = Sys_Status_Timeout_Key
                        ShowListViewOnLine(FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx))
                        SaveZalroNorToMySql(APP_RECORD_CTRL.APP_RECORD_STOP, FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx))
                        ConvertQueue.Enqueue(FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx))
                    Else
                        FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx).AliveCheck = FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx).AliveCheck + 1
                        DisplayShowMessage(FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx).MacStr + " " + CStr(FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx).Channel) + " Check Alive Count = " + CStr(FenriraEquipToken(EquipmentIdx).ChannelState(ChannelIdx).AliveCheck))
                    End If
                End If
            Next
        Next
    End Sub

    Private Sub 播放ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 播放ToolStripMenuItem1.Click
        PlayBtn.PerformClick()
    End Sub

    Private Sub 停止ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 停止ToolStripMenuItem1.Click
        StopBtn.PerformClick()
    End Sub

    ''' <summary>
    ''' Removes only the list row; files and database rows stay. A recording row cannot be removed,
    ''' and any removed key reappears on its channel's next update, because ShowListViewOnLine adds
    ''' a row when none matches.
    ''' </summary>
    Private Sub 移除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 移除ToolStripMenuItem.Click
        If (OnLineListView.Items.Count = 0 Or OnLineListView.SelectedItems.Count <= 0) Then
            MsgBox("請選擇一個項目...", MsgBoxStyle.Critical, "訊息")
            Exit Sub
        End If
        If (OnLineListView.FocusedItem.SubItems(6).Text = Sys_Status_Recording_Key) Then
            MsgBox("錄音中無法移除!", MsgBoxStyle.Information, "訊息")
            Exit Sub
        End If
        OnLineListView.FocusedItem.Remove()
    End Sub

    ''' <summary>
    ''' Reloads the equipment slots once the dialog closes, so MAC lookups use the table's current
    ''' rows.
    ''' </summary>
    Private Sub 設備管理ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 設備管理ToolStripMenuItem.Click
        fenriraEquipSetFrm.ShowDialog()
        ZalroNorParseMySqlInit()
    End Sub

    Private Sub 錄音管理ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 錄音管理ToolStripMenuItem.Click
        FenriraRecordInfoFrm.ShowDialog()
        ZalroNorParseMySqlInit()
    End Sub

    ''' <summary>
    ''' Confirmed settings restart everything: teardown, a reload of settings that resets every
    ''' channel state, a reconnect, and fresh listener and converter threads. The timers keep
    ''' running throughout.
    ''' </summary>
    Private Sub 參數設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 參數設定ToolStripMenuItem.Click
        If SystemSetFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ZalroNorClose()
            ZalroNorInit()
            ZalroNorMySqlDatabase(Sys_DB_UserName, Sys_DB_Password)
            ListenerRtpThread = New System.Threading.Thread(AddressOf ListenerThreadRtpProcess)
            ListenerRtpThread.Start()

            ConvertThread = New System.Threading.Thread(AddressOf ConvertThreadProcess)
            ConvertThread.Start()
        End If

    End Sub

    Private Sub 關於ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 關於ToolStripMenuItem.Click
        aboutFrm.ShowDialog()
    End Sub

    Private Sub 結束ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 結束ToolStripMenuItem.Click
        Close()
    End Sub

    Private Sub 查詢ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查詢ToolStripMenuItem.Click
        SearchFrm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Sizes the progress bar to one step per second plus one. CInt rounds half to even, so 3500 ms
    ''' gives 3.5 + 1 = 4.5 and a maximum of 4, while 4500 ms gives 5.5 and a maximum of 6. Value
    ''' starts at 1, and PlayBarTimer_Tick advances it.
    ''' </summary>
    Private Sub PlayProgressBarShow(ByVal wavRoot As String)
        Dim timeStr As String = GeneralService.MR_GetWavFileTimeString(wavRoot)


        ToolStripStatusLabel2.Visible = True
        ToolStripStatusLabel2.Text = timeStr

        ToolStripProgressBar1.Visible = True
        ToolStripProgressBar1.Maximum = CInt(GeneralService.MR_GetWavFileMilliSecondsTime(wavRoot) / 1000 + 1)
        ToolStripProgressBar1.Value = 1
        PlayBarTimer.Enabled = True

    End Sub

    Private Sub StopProgressBarShow()
        ToolStripStatusLabel2.Visible = False
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = False
        PlayBarTimer.Enabled = False

    End Sub
    ''' <summary>
    ''' Stops itself once the bar reaches its maximum, since setting Value above Maximum would
    ''' throw.
    ''' </summary>
    Private Sub PlayBarTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayBarTimer.Tick
        If ToolStripProgressBar1.Value >= ToolStripProgressBar1.Maximum Then
            PlayBarTimer.Enabled = False
            Exit Sub
        End If
        ToolStripProgressBar1.Value = ToolStripProgressBar1.Value + 1
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        ' A maximized window is left as it is.
        If (WindowState = FormWindowState.Minimized Or WindowState = FormWindowState.Normal) Then
            WindowState = FormWindowState.Normal
            Me.Activate()
        End If

    End Sub
    ''' <summary>
    ''' sec is given in seconds and passed to ShowBalloonTip in milliseconds; for example, 3 becomes
    ''' 3000.
    ''' </summary>
    Private Sub NotifyIconDisplay(ByVal message As String, Optional ByVal sec As Integer = 3)
        NotifyIcon1.BalloonTipTitle = "FENRIRA Recorder"
        NotifyIcon1.BalloonTipIcon = ToolTipIcon.Info
        NotifyIcon1.BalloonTipText = message
        NotifyIcon1.ShowBalloonTip(sec * 1000)
    End Sub

    ''' <summary>
    ''' Appends a timestamped line to the message box. Worker threads call it, so an off-thread call
    ''' is re-posted to the UI thread with BeginInvoke.
    ''' </summary>
    Sub DisplayShowMessage(ByVal message As String)

        If InvokeRequired Then
            BeginInvoke(New Action(Of String)(AddressOf DisplayShowMessage), message)
            Exit Sub
        End If
        ShowMessageTxt.AppendText(Format(Now, "yyyy/MM/dd HH:mm:ss") + " -> " + message + vbNewLine)

    End Sub

    Private Sub ClearMsgBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearMsgBtn.Click
        ShowMessageTxt.Clear()
    End Sub

    ''' <summary>
    ''' The caption reflects the current state. With the unlock caption, a login returning Yes
    ''' unlocks the controls; otherwise the click locks them at once without a login.
    ''' </summary>
    Private Sub LockBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LockBtn.Click
        If LockBtn.Text = "解除鎖定" Then
            loginFrm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            If loginFrm.ShowDialog() = DialogResult.Yes Then
                UnlockItem()
            End If
        Else
            LockItem()
        End If

    End Sub

    ''' <summary>
    ''' Restarts the converter whenever its state is neither running nor sleeping, for example
    ''' Stopped after an exception ended its loop. The one-second sleep runs on the UI thread, and
    ''' exceptions are ignored.
    ''' </summary>
    Private Sub ThreadMonitorTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThreadMonitorTimer.Tick
        Try

            If ConvertThread.ThreadState <> ThreadState.Running And ConvertThread.ThreadState <> ThreadState.WaitSleepJoin Then
                GeneralService.MR_WriteMessageTxt(ConvertThread.ThreadState.ToString() + "==>Restart Thread")
                ConvertThread.Abort()
                ConvertThread = Nothing
                System.Threading.Thread.Sleep(1000)
                ConvertThread = New System.Threading.Thread(AddressOf ConvertThreadProcess)
                ConvertThread.Start()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Locking disables the menu and the buttons; the list view and its context menu stay enabled.
    ''' </summary>
    Private Sub LockItem()
        MenuStrip1.Enabled = False
        PlayBtn.Enabled = False
        StopBtn.Enabled = False
        ClearMsgBtn.Enabled = False
        DisplayMsgBtn.Enabled = False
        LockBtn.Text = "解除鎖定"
    End Sub

    Private Sub UnlockItem()
        MenuStrip1.Enabled = True
        PlayBtn.Enabled = True
        StopBtn.Enabled = True
        ClearMsgBtn.Enabled = True
        DisplayMsgBtn.Enabled = True
        LockBtn.Text = "鎖定"
    End Sub

    ''' <summary>
    ''' Keeps retrying while enabled and turns itself off after the first successful connection,
    ''' which also reloads the equipment table.
    ''' </summary>
    Private Sub MysqlMonitorTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MysqlMonitorTimer.Tick
        ' 10 Second
        If ZalroNorMySqlDatabase(Sys_DB_UserName, Sys_DB_Password) Then
            MysqlMonitorTimer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Toggles the message box and its clear button together, with the flag recording which state
    ''' is shown.
    ''' </summary>
    Private Sub DisplayMsgBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayMsgBtn.Click
        If (DisplayMsgBtnToggle) Then
            DisplayMsgBtnToggle = False
            ShowMessageTxt.Hide()
            ClearMsgBtn.Hide()
        Else
            DisplayMsgBtnToggle = True
            ShowMessageTxt.Show()
            ClearMsgBtn.Show()
        End If
    End Sub

    ''' <summary>
    ''' Purges recordings older than Sys_Delete_Day days, driven by the three switches read in
    ''' ZalroNorInit. With 360 days, every row whose StartTime is earlier than now minus 360 days is
    ''' selected.
    ''' </summary>
    Private Sub DeleteTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteTimer.Tick
        Dim sqlCmd As SQLiteCommand
        Dim sqlRead As SQLiteDataReader
        Dim deleteTime As String
        Dim wavFilePath As String
        Dim allRawRoot As String
        Dim strErrMsg As String

        If DBHandle.getSqlConnectState = False Then
            Exit Sub
        End If
        ' StartTime is stored as yyyy/MM/dd HH:mm:ss, so the texts compare in time order.
        deleteTime = Format(Now.AddDays(-Sys_Delete_Day), "yyyy/MM/dd HH:mm:ss")
        Try
            sqlCmd = New SQLiteCommand("select Mac, Channel, FileName from mr_channel_recorder where StartTime < @DeleteTime", DBHandle.getSqlConnectionHandle)
            sqlCmd.Parameters.AddWithValue("@DeleteTime", deleteTime)
            sqlRead = sqlCmd.ExecuteReader()
            While sqlRead.Read
                ' File paths are rebuilt from each row the same way the converter and the listener
                ' build them.
                wavFilePath = Sys_WavFileDir + "\" + sqlRead.Item("Mac").ToString() + "\" + sqlRead.Item("Channel").ToString() + "\" + sqlRead.Item("FileName").ToString() + ".wav"
                allRawRoot = Sys_RawDataDir + "\" + sqlRead.Item("Mac").ToString() + "\" + sqlRead.Item("Channel").ToString() + "\" + sqlRead.Item("FileName").ToString()
                strErrMsg = "MAC=" + sqlRead.Item("Mac").ToString() + ", Channel=" + sqlRead.Item("Channel").ToString() + ", File Name=" + sqlRead.Item("FileName").ToString()

                If Sys_Delete_Chk3 And My.Computer.FileSystem.FileExists(wavFilePath) Then
                    My.Computer.FileSystem.DeleteFile(wavFilePath)
                End If
                If Sys_Delete_Chk2 And My.Computer.FileSystem.FileExists(allRawRoot + "-RX.raw") Then
                    My.Computer.FileSystem.DeleteFile(allRawRoot + "-RX.raw")
                End If
                If Sys_Delete_Chk2 And My.Computer.FileSystem.FileExists(allRawRoot + "-TX.raw") Then
                    My.Computer.FileSystem.DeleteFile(allRawRoot + "-TX.raw")
                End If
                ' The log line is written whenever either file switch is on, even if no file
                ' existed.
                If Sys_Delete_Chk2 Or Sys_Delete_Chk3 Then
                    GeneralService.MR_WriteMessageTxt("已刪除-" + strErrMsg)
                End If
            End While
            ' The reader is closed before the delete command runs on the same connection.
            sqlRead.Close()

            ' With Chk1 off, the rows stay, so later ticks select them again. The FileExists
            ' checks turn repeat deletions into no-ops, but the log line is written again.
            If Sys_Delete_Chk1 Then
                sqlCmd = New SQLiteCommand("delete from mr_channel_recorder where StartTime < @DeleteTime", DBHandle.getSqlConnectionHandle)
                sqlCmd.Parameters.AddWithValue("@DeleteTime", deleteTime)
                If sqlCmd.ExecuteNonQuery() > 0 Then
                    GeneralService.MR_WriteMessageTxt("已刪除-" + deleteTime + " 以前的錄音記錄")
                End If
            End If
        Catch ex As Exception
            GeneralService.MR_WriteMessageTxt(ex.Message)
        End Try
    End Sub
End Class
