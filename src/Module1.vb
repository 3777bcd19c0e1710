' Holds the program's shared settings, the byte layout of FENRIRA command and RTP packets, a fixed
' table of equipment with per-channel recording state, and helper classes. ListViewItemComparer
' orders list view rows by the text of one column. GeneralService searches FenriraEquipToken by
' Mac or index, derives durations from file length, and turns a recording's raw TX and RX halves
' into one mixed wav by running ffmpeg commands in order. It also appends timestamped log lines
' and hashes strings. Inifile reads and writes values in an ini file through the kernel32
' profile-string calls, using a path fixed when it is constructed.
Imports System.Text

Module Module1
    ''' <summary>
    ''' Sorts ListViewItem objects by the text of one sub-item column. Both arguments must be
    ''' ListViewItem, or CType throws. Each must have at least col + 1 sub-items, or the SubItems
    ''' index throws.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        ''' <summary>
        ''' Index into SubItems. The parameterless constructor leaves it at 0 with ascending order,
        ''' so rows sort by the first column.
        ''' </summary>
        Private col As Integer = 0                              ' 選定リストの列番号
        Private AscOrder As Boolean = True                      ' 昇順の場合は True, 降順の場合は False

        ' コンストラクタ
        Public Sub New()
        End Sub

        ' コンストラクタ
        Public Sub New(ByVal column As Integer, ByVal Ascending As Boolean)
            col = column
            AscOrder = Ascending
        End Sub

        ' IComparer インターフェイスの実装
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

            ' Ascending passes x before y to String.Compare, which returns a negative value when
            ' x's text sorts first. The comparison is on text, so "10" sorts before "9".
            If AscOrder = True Then ' 昇順の場合
                Return System.String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
                ' 降順の場合
            Else
                ' Descending swaps the two arguments instead of negating the result, which
                ' reverses the order the same way.
                Return System.String.Compare(CType(y, ListViewItem).SubItems(col).Text, CType(x, ListViewItem).SubItems(col).Text)
            End If

        End Function

    End Class

    Public Sys_LoginRetryCnt As Integer = 0
    Public Sys_Login_UserName As String = "admin"
    Public Sys_Login_Password As String = "admin"

    Public Sys_Delete_Day As Integer = 360
    Public Sys_Delete_Chk1 As Boolean = True
    Public Sys_Delete_Chk2 As Boolean = True
    Public Sys_Delete_Chk3 As Boolean = True

    ''' <summary>
    ''' Built once when the module initializes, so the file name always sits in the executable's
    ''' folder.
    ''' </summary>
    Public sysIniFile As String = Application.StartupPath & "\setarg.dat"
    Public projectStr As String = "FENRIRA 錄音管理系統(SQLite) "
    Public versionStr As String = "v" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & _
                                    My.Application.Info.Version.Build.ToString & "." & My.Application.Info.Version.Revision.ToString
    ''' <summary>
    ''' Not created here, so it stays Nothing until some code assigns it.
    ''' </summary>
    Public DBHandle As DBClass

    Public Sys_ListenPort As Integer = 5558

    Public Sys_RALNOMEX_MAC As String = "0003"

    Public Sys_RootDir As String = "D:\ZalroNor"
    ''' <summary>
    ''' Field initializers run once, so these three folders are built from the default root.
    ''' Assigning Sys_RootDir later does not change them.
    ''' </summary>
    Public Sys_RawDataDir As String = Sys_RootDir & "\RawData"
    Public Sys_WavFileDir As String = Sys_RootDir & "\WavData"
    Public Sys_LogFileDir As String = Sys_RootDir & "\Log"

    Public Sys_DB_HostIP As String = "localhost"
    Public Sys_DB_UserName As String = "root"
    Public Sys_DB_Password As String = "ralnomex"
    Public Sys_DB_DbName As String = "fenrira_recorder"

    Public Sys_Status_Stop_Key As String = "Stop"
    Public Sys_Status_Recording_Key As String = "Recording..."
    Public Sys_Status_Timeout_Key As String = "Timeout"

    Public Sys_Direction_In_Key As String = "IN"
    Public Sys_Direction_Out_Key As String = "OUT"

    ''' <summary>
    ''' Constants are fixed at compile time, so using MAX_FENRIRA_CHANNEL before its declaration is
    ''' valid.
    ''' </summary>
    Public Sys_NumPerPage As Integer = MAX_FENRIRA_CHANNEL

#Region "Protocol define"
    ' Define each channel
    ' C programming, namely 0 ~ 19, 0 ~ 99, 0 ~ 199, 0 ~ 99

    ' The FENRIRA command token define
    Public Const FENRIRA_CMD_SIGNATURE As Integer = 21059          'The Signature token number
    ''' <summary>
    ''' Both values fit the 16-bit Signature field that both packet layouts place at offset 0.
    ''' </summary>
    Public Const FENRIRA_RTP_SIGNATURE As Integer = 21074          'The RTP form FENRIRA token number

    ''' <summary>
    ''' FenriraEquipToken is declared with this value as its upper bound, so loops running 0 To
    ''' MAX_FENRIRA_NUM cover every slot.
    ''' </summary>
    Public Const MAX_FENRIRA_NUM As Integer = 20
    Public Const MAX_FENRIRA_CHANNEL As Integer = 100

    ' The FENRIRA command struct FenriraMsgTagent define
    Public Const FENRIRA_CMD_SIGNATURE_OFFSET As Integer = 0
    ''' <summary>
    ''' Field widths follow from the gaps between offsets: channel 2 bytes, Mac 4, command 1,
    ''' originator 1, remote channel 2, record side number 20 (12 to 31), remote side number 12 (32
    ''' to 43). Reserved bytes start at 44.
    ''' </summary>
    Public Const FENRIRA_CMD_CHANNEL_OFFSET As Integer = 2
    Public Const FENRIRA_CMD_MAC_OFFSET As Integer = 4
    Public Const FENRIRA_CMD_COMMAND_OFFSET As Integer = 8
    Public Const FENRIRA_CMD_ORIGINATOR_OFFSET As Integer = 9
    Public Const FENRIRA_CMD_REMOTE_CHANNEL_OFFSET As Integer = 10          ' Two bins, because if w*4 --> t=10 
    Public Const FENRIRA_CMD_RECORDSIDENUMBER_OFFSET As Integer = 12
    Public Const FENRIRA_CMD_REMOTESIDENUMBER_OFFSET As Integer = 32
    Public Const FENRIRA_CMD_RESERVED_OFFSET As Integer = 44

    ' define the RTP formate from FENRIRA record lib
    Public Const FENRIRA_RTP_SIGNATURE_OFFSET As Integer = 0
    ''' <summary>
    ''' The first 8 bytes match the command layout. Direction and codec type take one byte each, and
    ''' two reserved bytes fill the prefix to 12.
    ''' </summary>
    Public Const FENRIRA_RTP_CHANNEL_OFFSET As Integer = 2
    Public Const FENRIRA_RTP_MAC_OFFSET As Integer = 4
    Public Const FENRIRA_RTP_DIRECTION_OFFSET As Integer = 8
    Public Const FENRIRA_RTP_CODECTYPE_OFFSET As Integer = 9

    Public Const FENRIRA_RTP_RESERVED2_OFFSET As Integer = 10
    Public Const FENRIRA_RTP_RESERVED3_OFFSET As Integer = 11
    ''' <summary>
    ''' The 12-byte FENRIRA prefix is followed by the 12-byte RTP header at 12 to 23, and the payload
    ''' starts at 24.
    ''' </summary>
    Public Const FENRIRA_RTP_HEADER_VERSION_OFFSET As Integer = 12
    ''' <summary>
    ''' Payload type is the single byte 13, sequence number is bytes 14 to 15, timestamp is 16 to 19
    ''' and SSRC is 20 to 23.
    ''' </summary>
    Public Const FENRIRA_RTP_HEADER_PAYLOADTYPE_OFFSET As Integer = 13
    Public Const FENRIRA_RTP_HEADER_SEQNO_OFFSET As Integer = 14
    Public Const FENRIRA_RTP_HEADER_TSAMP_OFFSET As Integer = 16
    Public Const FENRIRA_RTP_HEADER_SSRC_OFFSET As Integer = 20
    Public Const FENRIRA_RTP_HEADER_PAYLOAD_OFFSET As Integer = 24

    ' FENRIRA Command token define
    Public Structure FenriraCommandTag
        ' The signature field, must be FENRIRA_CMD_SIGNATURE
        Public Signature As UInt16
        ' whick channel
        Public Channel As UInt16
        ' which equipment number token
        Public Mac As UInt32
        ' command code
        Public Command As Byte
        ' The standard and others send command source, come from 1. Recorder sides. 2. Another sides.
        Public Originator As Byte
        ' The remote channel,for standard of the command with use. This filed it algined four byte boundary
        Public RemoteChannel As UInt16
        ' The record side number. The recorder side is make the string is end of "null"
        Public RecordSideNumber As String
        ' The remote side number, not DTMF number. The recorder side is make the string is end of "null"
        Public RemoteSideNumber As String
    End Structure
    ' FENRIRA RTP header form FENRIRA record lib token define
    Public Structure FenriraRtpHeaderTag
        ' The signature field, must be FENRIRA_CMD_SIGNATURE
        Public Signature As UInt16
        ' which channel
        Public Channel As UInt16
        ' Which equipment number token
        Public Mac As UInt32
        ' Which direction for RTP data from FENRIRA voice process lib. 0: TX(EL call line,USER phone line), 1: RX (EL call ling, user phone line)
        Public Direction As Byte
        ' Which record codec type from EL record line.  G.711, G.723, G.736?
        Public CodecType As Byte
        Public Reserved2 As Byte
        Public Reserved3 As Byte
        ''' <summary>
        ''' A nested structure, so copying a FenriraRtpHeaderTag copies these header fields with it.
        ''' </summary>
        Public RtpHeader As RtpHeaderTag            'The original RTP header form sorce voice
    End Structure
    'The RTP header as RFC 3550 token define
    Public Structure RtpHeaderTag
        ''' <summary>
        ''' Field widths match the offsets 12 to 23: two bytes, then 2, 4 and 4 bytes.
        ''' </summary>
        Public version As Byte
        Public payloadtype As Byte
        Public seqno As UInt16
        Public tstamp As UInt32
        Public ssrc As UInt32
    End Structure

    ''' <summary>
    ''' Values match the Direction byte of the RTP prefix, 0 for TX and 1 for RX.
    ''' </summary>
    Public Enum APP_RECORD_DIRECTION
        APP_RECORD_TX = 0
        APP_RECORD_RX = 1
    End Enum

    ''' <summary>
    ''' Three codes, in the same order as the Stop, Recording and Timeout status keys above.
    ''' </summary>
    Public Enum APP_RECORD_CTRL
        APP_RECORD_STOP = 0
        APP_RECORD_START = 1
        APP_RECORD_TIMEOUT = 2
    End Enum

#End Region
    ''' <summary>
    ''' The ChannelState array is not allocated by the structure and stays Nothing until code
    ''' assigns one.
    ''' </summary>
    Public Structure FenriraEquipmentTag           'Fw_Mac,(Telphone_number,Location ),Channel()
        '   Mac + Location
        Public MacStr As String                                    'for view
        '   Mac + key
        Public Mac As UInt32
        '   Phone Number
        Public PhoneNumber As String
        '   Location
        Public LocationName As String
        '   Channel
        Public ChannelState() As ChannelStateTag
    End Structure

    ''' <summary>
    ''' Declared with upper bound MAX_FENRIRA_NUM, so it holds 21 elements. Unfilled slots keep
    ''' defaults: Mac 0 and Nothing for the strings and the array.
    ''' </summary>
    Public FenriraEquipToken(MAX_FENRIRA_NUM) As FenriraEquipmentTag          'for 20
    ''' <summary>
    ''' A value type that holds FileStream and buffer references. A copy of it still points at the
    ''' same open streams and arrays.
    ''' </summary>
    Public Structure ChannelStateTag            'Start, Channel state,time stamp,IN/OUT-file path
        Public available As Boolean
        Public Channel As UInt16
        Public Originator As Byte
        Public RemoteChannel As UInt16
        Public RecordSideNumber As String
        Public RemoteSideNumber As String
        Public MacStr As String
        Public StartTime As String
        Public StopTime As String
        Public CodecType As Integer
        Public RecordFileName As String                               'The original record file name
        Public FileNameTx As String
        Public FileNameRx As String
        Public FsTx As System.IO.FileStream
        Public FsRx As System.IO.FileStream
        Public SaveTxBuff() As Byte
        Public SaveRxBuff() As Byte
        Public SaveTxCnt As UInt32
        Public SaveRxCnt As UInt32
        Public RecordStatus As UInt16
        Public RecordStatusKey As String
        Public PackageIdx As UInt32
        Public SavePath As String                                   'wav path
        Public AliveCheck As UInt32
    End Structure

    Public Class GeneralService

        ''' <summary>
        ''' Status codes, 0 for success and -1 for failure.
        ''' </summary>
        Public Const GS_SUCCESS As Integer = 0
        Public Const GS_FAIL As Integer = -1

        ''' <summary>
        ''' Linear search that returns the first slot whose Mac equals the argument, or -1 when none
        ''' matches.
        ''' </summary>
        Public Shared Function GetFenriraEquipmentIndexByMac(ByVal mac As UInt32) As Integer
            Dim idx As Integer

            ' The loop runs 0 To MAX_FENRIRA_NUM, covering all 21 slots. Unused slots hold Mac 0, so
            ' a mac of 0 matches the first slot never filled.
            For idx = 0 To MAX_FENRIRA_NUM
                If mac = FenriraEquipToken(idx).Mac Then
                    Return idx
                End If
            Next
            Return -1
        End Function

        Public Shared Function GetFenriraEquipmentTokenByMac(ByVal mac As UInt32) As FenriraEquipmentTag
            Dim idx As Integer

            For idx = 0 To MAX_FENRIRA_NUM
                If mac = FenriraEquipToken(idx).Mac Then
                    ' Returns a copy of the structure, so changing its scalar fields does not
                    ' change the table. Its ChannelState array is the same array object as in the
                    ' table.
                    Return FenriraEquipToken(idx)
                End If
            Next
            ' Nothing here yields a default structure with Mac 0, the same value an empty slot
            ' holds.
            Return Nothing
        End Function

        Public Shared Function GetFenriraEquipmentTokenByIndex(ByVal index As Integer) As FenriraEquipmentTag

            ' Only indexes 1 to MAX_FENRIRA_NUM are accepted, so slot 0 is never returned here.
            If index <= 0 Or index > MAX_FENRIRA_NUM Then
                ' Out-of-range indexes give a default structure rather than an exception.
                Return Nothing
            End If

            Return FenriraEquipToken(index)
        End Function

        ''' <summary>
        ''' Derives the duration from byte count alone at 16000 bytes per second, counting any
        ''' header bytes too. The file must exist, because FileMode.Open throws otherwise.
        ''' </summary>
        Public Shared Function MR_GetWavFileMilliSecondsTime(ByVal wavFile As String) As UInt32
            Dim msgFs As System.IO.FileStream
            Dim milliseconds As UInt64

            msgFs = New System.IO.FileStream(wavFile, System.IO.FileMode.Open)

            ' The division yields a Double that is rounded into UInt64. A 32000-byte file gives
            ' 2000 ms, and the return converts that to UInt32.
            milliseconds = msgFs.Length * 1000 / 16000
            msgFs.Close()
            Return milliseconds
        End Function

        Public Shared Function MR_GetWavFileTimeString(ByVal wavFile As String) As String
            Dim msgFs As System.IO.FileStream
            Dim milliseconds As UInt64

            msgFs = New System.IO.FileStream(wavFile, System.IO.FileMode.Open)

            milliseconds = msgFs.Length * 1000 / 16000
            Dim _time As TimeSpan = TimeSpan.FromMilliseconds(milliseconds)
            ' TimeSpan.Hours wraps at 24, so days are dropped. 90500 ms formats as
            ' "00h:01m:30s:500ms".
            Dim str As String = String.Format("{0:D2}h:{1:D2}m:{2:D2}s:{3:D3}ms", _time.Hours, _time.Minutes, _time.Seconds, _time.Milliseconds)
            msgFs.Close()

            Return str
        End Function

        ''' <summary>
        ''' rawFile is a base path: the inputs are rawFile plus "-TX.raw" and "-RX.raw". Returns
        ''' wavFile after a mix command ran, or Nothing for an unknown codec or when neither half
        ''' converted.
        ''' </summary>
        Public Shared Function MR_TranslateAndMixerToWav(ByVal rawFile As String, ByVal wavFile As String, ByVal codecType As Integer) As String
            Dim cmd As String
            Dim txFile As String
            Dim rxFile As String
            Dim txWavFile As String
            Dim rxWavFile As String

            txFile = rawFile & "-TX.raw"
            rxFile = rawFile & "-RX.raw"
            ' Each recording's temporary files lie beside its raw halves, so conversions of two
            ' recordings at the same time keep apart.
            txWavFile = rawFile & "-TX.wav"
            rxWavFile = rawFile & "-RX.wav"

            ' A negative codec, such as -1 from GetCodecTypeValue, returns before any file is
            ' deleted.
            If codecType < 0 Then
                Return Nothing
            End If

            ' delete the tmp file
            If My.Computer.FileSystem.FileExists(txWavFile) Then
                ' Old outputs are removed first so the later existence checks reflect only this
                ' run. ffmpeg is not given -y, so an existing output would otherwise stop it to
                ' ask about overwriting.
                My.Computer.FileSystem.DeleteFile(txWavFile)
            End If
            If My.Computer.FileSystem.FileExists(rxWavFile) Then
                My.Computer.FileSystem.DeleteFile(rxWavFile)
            End If
            If My.Computer.FileSystem.FileExists(wavFile) Then
                My.Computer.FileSystem.DeleteFile(wavFile)
            End If

            ' Codec values 18, 0 and 8 are the same ones GetCodecTypeString names G729, G711u and
            ' G711a. Passing True to Shell waits for each process, so each wav exists before the
            ' next step checks for it.
            If codecType = 18 Then
                cmd = "ffmpeg -f g729 -i """ & txFile & """ """ & txWavFile & """"
                Shell(cmd, AppWinStyle.Hide, True)
                cmd = "ffmpeg -f g729 -i """ & rxFile & """ """ & rxWavFile & """"
                Shell(cmd, AppWinStyle.Hide, True)
            ElseIf codecType = 0 Then
                ' mulaw and alaw inputs are headerless, so the sample rate and channel count are
                ' given explicitly: 8000 Hz, mono.
                cmd = "ffmpeg -f mulaw -ar 8000 -ac 1 -i """ & txFile & """ """ & txWavFile & """"
                Shell(cmd, AppWinStyle.Hide, True)
                cmd = "ffmpeg -f mulaw -ar 8000 -ac 1 -i """ & rxFile & """ """ & rxWavFile & """"
                Shell(cmd, AppWinStyle.Hide, True)
            ElseIf codecType = 8 Then
                cmd = "ffmpeg -f alaw -ar 8000 -ac 1 -i """ & txFile & """ """ & txWavFile & """"
                Shell(cmd, AppWinStyle.Hide, True)
                cmd = "ffmpeg -f alaw -ar 8000 -ac 1 -i """ & rxFile & """ """ & rxWavFile & """"
                Shell(cmd, AppWinStyle.Hide, True)
            Else
                Return Nothing
            End If

            ' If only RX converted, it is used alone. If only TX converted, it is used alone. If
            ' both converted, amix combines them. The same volume option applies in all three
            ' cases.
            If My.Computer.FileSystem.FileExists(txWavFile) = False And My.Computer.FileSystem.FileExists(rxWavFile) = True Then
                ' generator mixer file命令被接听方(rx)通讯为主
                cmd = "ffmpeg -i """ & rxWavFile & """ -vol 600 """ & wavFile & """"

            ElseIf My.Computer.FileSystem.FileExists(rxWavFile) = False And My.Computer.FileSystem.FileExists(txWavFile) = True Then
                ' generator mixer file命令被呼叫方(tx)通讯为主
                cmd = "ffmpeg -i """ & txWavFile & """ -vol 600 """ & wavFile & """"

            ElseIf My.Computer.FileSystem.FileExists(rxWavFile) = True And My.Computer.FileSystem.FileExists(txWavFile) = True Then
                cmd = "ffmpeg -i """ & txWavFile & """ -i """ & rxWavFile & """ -filter_complex amix -vol 600 """ & wavFile & """"
            Else
                ' Neither half produced a wav, so there is nothing to mix and no temporary file to
                ' remove.
                Return Nothing
            End If
            Shell(cmd, AppWinStyle.Hide, True)

            ' delete the tmp file
            If My.Computer.FileSystem.FileExists(txWavFile) Then
                ' Only the per-direction wavs are removed. The raw inputs and the mixed output
                ' stay.
                My.Computer.FileSystem.DeleteFile(txWavFile)
            End If
            If My.Computer.FileSystem.FileExists(rxWavFile) Then
                My.Computer.FileSystem.DeleteFile(rxWavFile)
            End If

            ' The existence of the mixed file is not checked here; the path is returned whenever a
            ' mix command ran.
            Return wavFile
        End Function

        ''' <summary>
        ''' Creates the log folder if needed and prefixes the message with the current time. Appends
        ''' it to one file per day, named Log plus yyyyMMdd plus .txt. The writer is opened and
        ''' closed on every call.
        ''' </summary>
        Public Shared Sub MR_WriteMessageTxt(ByVal msgbuff As String)
            Dim fs As System.IO.StreamWriter
            Dim fname As String

            If My.Computer.FileSystem.DirectoryExists(Sys_LogFileDir) = False Then
                My.Computer.FileSystem.CreateDirectory(Sys_LogFileDir)
            End If
            msgbuff = Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & msgbuff
            fname = Sys_LogFileDir & "\Log" & Format(Now, "yyyyMMdd") & ".txt"
            ' True opens in append mode, so messages from the same day accumulate in one file.
            fs = My.Computer.FileSystem.OpenTextFileWriter(fname, True)
            fs.Write(msgbuff & vbCrLf)
            fs.Close()
        End Sub

        ''' <summary>
        ''' Hashes the UTF-8 bytes of the string with MD5 and returns the 16-byte digest as 32
        ''' lowercase hex characters.
        ''' </summary>
        Public Shared Function MD5CalcString(ByVal strData As String) As String
            Dim md5Hsr As System.Security.Cryptography.MD5CryptoServiceProvider
            Dim byteSourceText() As Byte
            Dim byteHash() As Byte

            md5Hsr = New System.Security.Cryptography.MD5CryptoServiceProvider()
            byteSourceText = System.Text.Encoding.UTF8.GetBytes(strData)
            byteHash = md5Hsr.ComputeHash(byteSourceText)
            md5Hsr = Nothing

            Return ByteArrayToString(byteHash)
        End Function

        Public Shared Function ByteArrayToString(ByVal arrInput() As Byte) As String
            Dim sb As New System.Text.StringBuilder(arrInput.Length)
            Dim i As Integer
            For i = 0 To arrInput.Length - 1
                ' Each byte becomes two uppercase hex digits, and the whole string is lowered at
                ' the end. Byte 171 becomes "AB", then "ab".
                sb.Append(arrInput(i).ToString("X2"))
            Next
            Return sb.ToString().ToLower
        End Function

        ''' <summary>
        ''' Maps the three supported codec numbers to names. Any other value, including -1, gets a
        ''' fixed placeholder text.
        ''' </summary>
        Public Shared Function GetCodecTypeString(ByVal codecType As Integer) As String
            Select Case codecType
                Case 0
                    Return "G711u"
                Case 8
                    Return "G711a"
                Case 18
                    Return "G729"
                Case Else
                    Return " 無語音"
            End Select
        End Function

        ''' <summary>
        ''' Inverse of GetCodecTypeString, so GetCodecTypeValue("G711a") returns 8. The placeholder
        ''' text and any unknown name give -1, which MR_TranslateAndMixerToWav rejects.
        ''' </summary>
        Public Shared Function GetCodecTypeValue(ByVal codecTypeStr As String) As Integer
            Select Case codecTypeStr
                Case "G711u"
                    Return 0
                Case "G711a"
                    Return 8
                Case "G729"
                    Return 18
                Case Else
                    Return -1
            End Select
        End Function
    End Class

    Public Class Inifile

        ''' <summary>
        ''' The Ansi "A" variants convert strings through the system code page, so characters
        ''' outside it cannot round-trip.
        ''' </summary>
        Private Declare Ansi Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Private Declare Ansi Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

        Private _Path As String
        Public Path As String()

        Public Sub New(ByVal IniPath As String)
            ' Only the path is stored; the class holds no file handle. Close just clears this
            ' field.
            _Path = IniPath.ToString
        End Sub

        Public Sub Close()
            _Path = ""
        End Sub

        Public Function ReadValue(ByVal section As String, ByVal key As String) As String

            Dim _Length As Integer
            Dim _Return As New StringBuilder(255)

            ' The empty default makes a missing key return 0. An existing key with an empty value
            ' also returns 0, so both give Nothing. Values longer than the 255-character buffer
            ' come back truncated.
            _Length = GetPrivateProfileString(section, key, "", _Return, 255, _Path)

            If _Length = 0 Then Return Nothing

            Return _Return.ToString

        End Function

        Public Sub WriteValue(ByVal section As String, ByVal key As String, ByVal value As String)

            ' The API's return value is ignored. Per the Win32 contract, a missing section or key
            ' is created, and passing Nothing as value deletes the key.
            WritePrivateProfileString(section, key, value, _Path)

        End Sub

    End Class

End Module
