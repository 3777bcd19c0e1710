' Stand-in for a FENRIRA recording device, which is not to be had here. It sends what a device
' sends for one call: a start command packet, the audio file as RTP packets (160 bytes each, one
' every 20 ms, on both directions TX and RX), then a stop command packet, laid out as the
' program's Module1 offsets and mainFrm.ListenerThreadRtpProcess read them (big-endian fields).
'
'   mono FenriraDevice.exe <host> <port> <MAC> <channel> <record-side number> <remote-side number> <audio file> [originator 0|1] [remote channel]
'
' MAC is the 12 characters stored in 設備管理 (e.g. 000362A1B2C3); the packet carries its last 8
' hex digits. The audio file is raw G.711: .ul / .ulaw / .mulaw is µ-law (payload type 0), .al /
' .alaw is A-law (8); ffmpeg makes one from any sound: ffmpeg -i in.wav -ar 8000 -ac 1 -f mulaw call.ul
Imports System.Net.Sockets
Imports FenriraDevice.BinaryArrayReadWrite

Public Module Device
    Public Const CMD_SIGNATURE As UShort = 21059
    Public Const RTP_SIGNATURE As UShort = 21074
    Public Const FRAME As Integer = 160

    Public Function CommandPacket(ByVal mac As UInteger, ByVal channel As UShort, ByVal command As Byte, ByVal originator As Byte, ByVal remoteChannel As UShort, ByVal recordNumber As String, ByVal remoteNumber As String) As Byte()
        Dim p(63) As Byte
        BinaryDataWriter.UShortValue(CMD_SIGNATURE, p, 0)
        BinaryDataWriter.UShortValue(channel, p, 2)
        BinaryDataWriter.UIntegerValue(mac, p, 4)
        BinaryDataWriter.ByteValue(command, p, 8)
        BinaryDataWriter.ByteValue(originator, p, 9)
        BinaryDataWriter.UShortValue(remoteChannel, p, 10)
        BinaryDataWriter.StringValue(recordNumber, p, 12, 20)
        BinaryDataWriter.StringValue(remoteNumber, p, 32, 12)
        Return p
    End Function

    Public Function AudioPacket(ByVal mac As UInteger, ByVal channel As UShort, ByVal direction As Byte, ByVal payloadType As Byte, ByVal seq As UShort, ByVal ssrc As UInteger, ByVal audio() As Byte, ByVal offset As Integer) As Byte()
        Dim p(24 + FRAME - 1) As Byte
        BinaryDataWriter.UShortValue(RTP_SIGNATURE, p, 0)
        BinaryDataWriter.UShortValue(channel, p, 2)
        BinaryDataWriter.UIntegerValue(mac, p, 4)
        BinaryDataWriter.ByteValue(direction, p, 8)
        BinaryDataWriter.ByteValue(payloadType, p, 9)
        BinaryDataWriter.ByteValue(128, p, 12)
        BinaryDataWriter.ByteValue(payloadType, p, 13)
        BinaryDataWriter.UShortValue(seq, p, 14)
        BinaryDataWriter.UIntegerValue(CUInt(seq) * FRAME, p, 16)
        BinaryDataWriter.UIntegerValue(ssrc, p, 20)
        ' The last frame is padded with silence.
        Dim silence As Byte = If(payloadType = 8, CByte(&HD5), CByte(&HFF))
        For i As Integer = 0 To FRAME - 1
            p(24 + i) = If(offset + i < audio.Length, audio(offset + i), silence)
        Next
        Return p
    End Function

    Public Function MacValue(ByVal mac As String) As UInteger
        Return Convert.ToUInt32(mac.Substring(mac.Length - 8), 16)
    End Function

    Public Function PayloadType(ByVal audioFile As String) As Byte
        Select Case IO.Path.GetExtension(audioFile).ToLower()
            Case ".ul", ".ulaw", ".mulaw", ".mu"
                Return 0
            Case ".al", ".alaw"
                Return 8
        End Select
        Throw New ArgumentException("not raw G.711 (.ul or .al): " & audioFile)
    End Function

    Function Main(ByVal args() As String) As Integer
        If args.Length < 7 Then
            Console.Error.WriteLine("usage: FenriraDevice <host> <port> <MAC> <channel> <record-side number> <remote-side number> <audio file> [originator 0|1] [remote channel]")
            Return 2
        End If
        Dim mac As UInteger = MacValue(args(2))
        Dim channel As UShort = CUShort(args(3))
        Dim originator As Byte = If(args.Length > 7, CByte(args(7)), CByte(0))
        Dim remoteChannel As UShort = If(args.Length > 8, CUShort(args(8)), CUShort(0))
        Dim pt As Byte = PayloadType(args(6))
        Dim audio() As Byte = IO.File.ReadAllBytes(args(6))
        Dim ssrc As UInteger = CUInt(New Random().Next())

        Using udp As New UdpClient()
            udp.Connect(args(0), CInt(args(1)))
            Dim start() As Byte = CommandPacket(mac, channel, 1, originator, remoteChannel, args(4), args(5))
            udp.Send(start, start.Length)
            Dim clock As Stopwatch = Stopwatch.StartNew()
            Dim seq As UShort = 0
            For offset As Integer = 0 To audio.Length - 1 Step FRAME
                For direction As Byte = 0 To 1
                    Dim p() As Byte = AudioPacket(mac, channel, direction, pt, seq, ssrc + direction, audio, offset)
                    udp.Send(p, p.Length)
                Next
                seq = CUShort((seq + 1) And &HFFFF)
                ' One frame is 20 ms of sound at 8000 samples a second.
                Dim due As Long = CLng(seq) * 20
                If due > clock.ElapsedMilliseconds Then Threading.Thread.Sleep(CInt(due - clock.ElapsedMilliseconds))
            Next
            Dim [stop]() As Byte = CommandPacket(mac, channel, 0, originator, remoteChannel, args(4), args(5))
            udp.Send([stop], [stop].Length)
            Console.WriteLine("sent " & seq & " frames of " & args(6) & " on channel " & channel & " to " & args(0) & ":" & args(1))
        End Using
        Return 0
    End Function
End Module
