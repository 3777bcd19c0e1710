Namespace BinaryArrayReadWrite
''' <summary>
''' Each plain method writes the most significant byte first, and each Reverse method writes the
''' least significant byte first. Each Append method calls its plain or Reverse counterpart, then
''' advances the ByRef offset by the number of bytes written. No method checks bounds, so the array
''' must hold offset plus the value's width, or an IndexOutOfRangeException is raised partway
''' through the write.
''' </summary>
Public Class BinaryDataWriter
    ''' <summary>
    ''' The offset moves by 4 only after the write has returned, so an exception during the write
    ''' leaves the caller's offset unchanged.
    ''' </summary>
    Public Shared Sub AppendIntegerValue(ByVal integerValue As Integer, ByVal data() As Byte, ByRef offset As Integer)
        BinaryDataWriter.IntegerValue(integerValue, data, offset)
        offset += 4
    End Sub
    Public Shared Sub IntegerValue(ByVal integerValue As Integer, ByVal data() As Byte, ByVal offset As Integer)
        ' Big-endian order, so 0x12345678 at offset 0 gives 12 34 56 78. Negative values also
        ' work, because the mask keeps only the low eight bits of each arithmetic shift; -1
        ' becomes FF FF FF FF.
        data(offset) = CByte((integerValue >> 24) And 255)
        data(offset + 1) = CByte((integerValue >> 16) And 255)
        data(offset + 2) = CByte((integerValue >> 8) And 255)
        data(offset + 3) = CByte(integerValue And 255)
    End Sub
    Public Shared Sub AppendReverseIntegerValue(ByVal integerValue As Integer, ByVal data() As Byte, ByRef offset As Integer)
        ReverseIntegerValue(integerValue, data, offset)
        offset += 4
    End Sub
    Public Shared Sub ReverseIntegerValue(ByVal integerValue As Integer, ByVal data() As Byte, ByVal offset As Integer)
        ' Little-endian order, so 0x12345678 gives 78 56 34 12.
        data(offset) = CByte(integerValue And 255)
        data(offset + 1) = CByte((integerValue >> 8) And 255)
        data(offset + 2) = CByte((integerValue >> 16) And 255)
        data(offset + 3) = CByte((integerValue >> 24) And 255)
    End Sub
    Public Shared Sub AppendUIntegerValue(ByVal uIntegerValue As UInteger, ByVal data() As Byte, ByRef offset As Integer)
        BinaryDataWriter.UIntegerValue(uIntegerValue, data, offset)
        offset += 4
    End Sub
    Public Shared Sub UIntegerValue(ByVal uIntegerValue As UInteger, ByVal data() As Byte, ByVal offset As Integer)
        ' Same byte order as IntegerValue. Shifts on UInteger bring in zeros, and the UInteger
        ' mask keeps each piece within Byte range.
        data(offset) = CByte((uIntegerValue >> 24) And &HFFUI)
        data(offset + 1) = CByte((uIntegerValue >> 16) And &HFFUI)
        data(offset + 2) = CByte((uIntegerValue >> 8) And &HFFUI)
        data(offset + 3) = CByte(uIntegerValue And &HFFUI)
    End Sub
    Public Shared Sub AppendReverseUIntegerValue(ByVal uIntegerValue As UInteger, ByVal data() As Byte, ByRef offset As Integer)
        ReverseUIntegerValue(uIntegerValue, data, offset)
        offset += 4
    End Sub
    Public Shared Sub ReverseUIntegerValue(ByVal uIntegerValue As UInteger, ByVal data() As Byte, ByVal offset As Integer)
        data(offset) = CByte(uIntegerValue And &HFFUI)
        data(offset + 1) = CByte((uIntegerValue >> 8) And &HFFUI)
        data(offset + 2) = CByte((uIntegerValue >> 16) And &HFFUI)
        data(offset + 3) = CByte((uIntegerValue >> 24) And &HFFUI)
    End Sub
    Public Shared Sub AppendShortValue(ByVal shortValue As Short, ByVal data() As Byte, ByRef offset As Integer)
        BinaryDataWriter.ShortValue(shortValue, data, offset)
        offset += 2
    End Sub
    Public Shared Sub ShortValue(ByVal shortValue As Short, ByVal data() As Byte, ByVal offset As Integer)
        ' Big-endian over two bytes: 0x1234 gives 12 34. For -2 (0xFFFE), the sign bits shifted in
        ' are masked off, giving FF FE.
        data(offset) = CByte((shortValue >> 8) And &HFF)
        data(offset + 1) = CByte(shortValue And &HFF)
    End Sub
    Public Shared Sub AppendReverseShortValue(ByVal shortValue As Short, ByVal data() As Byte, ByRef offset As Integer)
        ReverseShortValue(shortValue, data, offset)
        offset += 2
    End Sub
    Public Shared Sub ReverseShortValue(ByVal shortValue As Short, ByVal data() As Byte, ByVal offset As Integer)
        ' Low byte first, so 0x1234 gives 34 12.
        data(offset) = CByte(shortValue And &HFF)
        data(offset + 1) = CByte((shortValue >> 8) And &HFF)
    End Sub

    Public Shared Sub AppendUShortValue(ByVal uShortValue As UShort, ByVal data() As Byte, ByRef offset As Integer)
        BinaryDataWriter.UShortValue(uShortValue, data, offset)
        offset += 2
    End Sub
    Public Shared Sub UShortValue(ByVal uShortValue As UShort, ByVal data() As Byte, ByVal offset As Integer)
        data(offset) = CByte((uShortValue >> 8) And &HFF)
        data(offset + 1) = CByte(uShortValue And &HFF)
    End Sub
    Public Shared Sub AppendReverseUShortValue(ByVal uShortValue As UShort, ByVal data() As Byte, ByRef offset As Integer)
        ReverseUShortValue(uShortValue, data, offset)
        offset += 2
    End Sub
    Public Shared Sub ReverseUShortValue(ByVal uShortValue As UShort, ByVal data() As Byte, ByVal offset As Integer)
        data(offset) = CByte(uShortValue And &HFF)
        data(offset + 1) = CByte((uShortValue >> 8) And &HFF)
    End Sub
    Public Shared Sub AppendByteValue(ByVal byteValue As Byte, ByVal data() As Byte, ByRef offset As Integer)
        BinaryDataWriter.ByteValue(byteValue, data, offset)
        offset += 1
    End Sub
    Public Shared Sub ByteValue(ByVal byteValue As Byte, ByVal data() As Byte, ByVal offset As Integer)
        data(offset) = byteValue
    End Sub
    Public Shared Sub AppendStringValueNullEnding(ByVal stringValue As String, ByVal data() As Byte, ByRef offset As Integer)
        ' Passing Length + 1 as the copy length makes StringValue pad exactly one zero byte after
        ' the characters. For example, "AB" at offset 0 writes 41 42 00 and leaves offset at 3.
        AppendStringValue(stringValue, data, offset, stringValue.Length + 1)
    End Sub
    Public Shared Sub AppendStringValue(ByVal stringValue As String, ByVal data() As Byte, ByRef offset As Integer)
        BinaryDataWriter.StringValue(stringValue, data, offset) '移除enternull
        ' Advances by the character count, because one byte is written per character and no
        ' terminator is added.
        offset += stringValue.Length
    End Sub
    Public Shared Sub AppendStringValue(ByVal stringValue As String, ByVal data() As Byte, ByRef offset As Integer, ByVal copyLength As Integer)
        BinaryDataWriter.StringValue(stringValue, data, offset, copyLength)
        ' The offset moves by copyLength whether the string was padded or cut short, which gives a
        ' fixed-width field.
        offset += copyLength
    End Sub
    Public Shared Sub StringValueNullEnding(ByVal stringValue As String, ByVal data() As Byte, ByVal offset As Integer)
        ' Writes the same bytes as AppendStringValueNullEnding but leaves the caller's offset
        ' alone.
        BinaryDataWriter.StringValue(stringValue, data, offset, stringValue.Length + 1)
    End Sub
    ''' <summary>
    ''' Each Char goes through Convert.ToByte, which throws OverflowException for characters above
    ''' U+00FF. An empty string writes nothing.
    ''' </summary>
    Public Shared Sub StringValue(ByVal stringValue As String, ByVal data() As Byte, ByVal offset As Integer)
        For i As Integer = 0 To stringValue.Length - 1
            data(offset + i) = Convert.ToByte(stringValue(i))
        Next
    End Sub
    Public Shared Sub StringValue(ByVal stringValue As String, ByVal data() As Byte, ByVal offset As Integer, ByVal copyLength As Integer)
        Dim i As Integer
        ' A shorter string is copied and then zero-padded up to copyLength; "AB" with copyLength 4
        ' gives 41 42 00 00.
        If stringValue.Length < copyLength Then
            For i = 0 To stringValue.Length - 1
                data(offset + i) = Convert.ToByte(stringValue(i))
            Next
            For i = stringValue.Length To copyLength - 1
                data(offset + i) = CByte(0)
            Next
            Exit Sub
        End If
        ' This branch runs when the string is at least copyLength long. Only the first copyLength
        ' characters are written, with no terminator, so "ABCDE" with copyLength 3 gives 41 42 43.
        For i = 0 To copyLength - 1
            data(offset + i) = Convert.ToByte(stringValue(i))
        Next
    End Sub
    ''' <summary>
    ''' Unlike StringValue, ASCIIEncoding does not throw on characters above 0x7F; it substitutes
    ''' '?' for them.
    ''' </summary>
    Public Shared Function ConvertStringToByteArray(ByVal theString As String) As Byte()
        Dim encoding As New System.Text.ASCIIEncoding()
        Return encoding.GetBytes(theString)
    End Function
    ''' <summary>
    ''' Writes the characters in reverse order into a fixed-width field. The index offset + j - 1 -
    ''' i puts the last copied character in the first slot.
    ''' </summary>
    Public Shared Sub ReversedStringValue(ByVal stringValue As String, ByVal data() As Byte, ByVal offset As Integer, ByVal copyLength As Integer)
        Dim i, j As Integer
        j = stringValue.Length
        ' For example, "ABC" with copyLength 5 gives 43 42 41 followed by 00 00.
        If j < copyLength Then
            For i = j - 1 To 0 Step -1
                data(offset + j - 1 - i) = Convert.ToByte(stringValue(i))
            Next
            For i = stringValue.Length To copyLength - 1
                data(offset + i) = CByte(0)
            Next
            Exit Sub
        End If
        ' When the string is too long, its first copyLength characters are taken and reversed, so
        ' "ABCDE" with copyLength 2 gives 42 41.
        For i = copyLength - 1 To 0 Step -1
            data(offset + copyLength - 1 - i) = Convert.ToByte(stringValue(i))
        Next
    End Sub
End Class
End Namespace
