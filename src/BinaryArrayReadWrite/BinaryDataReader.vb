' Decodes numbers and text from a byte array at a given offset. Each numeric width has a
' big-endian form (most significant byte first) and a "Reverse" little-endian form. The plain
' functions take the offset by value. Each Extract function takes it ByRef, moves it past the
' field, then calls its plain partner at the old offset, so repeated Extract calls walk
' consecutive fields. Numeric reads do no bounds checks, so a short array raises
' IndexOutOfRangeException, while the fixed-length string readers clip to the array end.
Option Strict On
Option Explicit On

Namespace BinaryArrayReadWrite
Public Class BinaryDataReader

    '-----------------------------------------------------------------

    Public Shared Function ExtractIntegerValue( _
    ByVal data() As Byte, _
    ByRef index As Integer _
    ) As Integer
        ' The index moves before the read, so it is already 4 further on even if the read throws.
        ' The read uses the saved start, index - 4.
        index += 4
        Return IntegerValue(data, index - 4)
    End Function
    '-----------------------------------------------------------------

    Public Shared Function IntegerValue( _
    ByVal data() As Byte, _
    ByVal index As Integer _
    ) As Integer

        '[ Reading is conducted Most Significant first ]

        Dim int32 As Integer

        '-- big endian conversion

        int32 = CType(data(index), Integer) << 24
        ' Bytes 12 34 56 78 (hex) build &H12345678. A first byte of &H80 or more lands in the sign
        ' bit and gives a negative result, since VB shifts drop bits rather than overflow.
        int32 = int32 Or CType(data(index + 1), Integer) << 16
        int32 = int32 Or CType(data(index + 2), Integer) << 8
        ' The Byte widens to Integer with no sign extension, so only the low 8 bits are set.
        int32 = int32 Or data(index + 3)

        Return int32

    End Function
    '-----------------------------------------------------------------

    Public Shared Function ExtractReverseIntegerValue( _
    ByVal data() As Byte, _
    ByRef index As Integer _
    ) As Integer
        ' Same advance-then-read order as ExtractIntegerValue.
        index += 4
        Return ReverseIntegerValue(data, index - 4)
    End Function
    '-----------------------------------------------------------------

    Public Shared Function ReverseIntegerValue( _
    ByVal data() As Byte, _
    ByVal index As Integer _
    ) As Integer

        '- little endian conversion

        Dim int32 As Integer

        ' Bytes 12 34 56 78 (hex) give &H78563412 here, because the first byte is least
        ' significant.
        int32 = data(index)
        int32 = int32 Or CType(data(index + 1), Integer) << 8
        int32 = int32 Or CType(data(index + 2), Integer) << 16
        ' The last byte fills the top 8 bits and so decides the sign.
        int32 = int32 Or CType(data(index + 3), Integer) << 24

        Return int32

    End Function
    '-----------------------------------------------------------------


    Public Shared Function ExtractUIntegerValue( _
    ByVal data() As Byte, _
    ByRef index As Integer _
    ) As UInt32
        ' Moves 4 bytes ahead, then reads the field at the old offset.
        index += 4
        Return UIntegerValue(data, index - 4)
    End Function
    '-----------------------------------------------------------------

    Public Shared Function UIntegerValue( _
    ByVal data() As Byte, _
    ByVal index As Integer _
    ) As UInt32

        '[ Reading is conducted Most Significant first ]

        Dim int32 As UInt32

        '-- big endian conversion

        int32 = CType(data(index), UInt32) << 24
        ' Same layout as IntegerValue, but UInt32 keeps a high first byte as a large positive
        ' value: FF 00 00 01 gives 4278190081.
        int32 = int32 Or CType(data(index + 1), UInt32) << 16
        int32 = int32 Or CType(data(index + 2), UInt32) << 8
        int32 = int32 Or data(index + 3)

        Return int32

    End Function
    '-----------------------------------------------------------------

    Public Shared Function ExtractReverseUIntegerValue( _
    ByVal data() As Byte, _
    ByRef index As Integer _
    ) As UInt32
        index += 4
        Return ReverseUIntegerValue(data, index - 4)
    End Function
    '-----------------------------------------------------------------

    Public Shared Function ReverseUIntegerValue( _
    ByVal data() As Byte, _
    ByVal index As Integer _
    ) As UInt32

        '- little endian conversion

        Dim int32 As UInt32

        ' The byte at index is least significant.
        int32 = data(index)
        int32 = int32 Or CType(data(index + 1), UInt32) << 8
        int32 = int32 Or CType(data(index + 2), UInt32) << 16
        int32 = int32 Or CType(data(index + 3), UInt32) << 24

        Return int32

    End Function
    '-----------------------------------------------------------------


    Public Shared Function ExtractShortValue( _
    ByVal data() As Byte, _
    ByRef index As Integer _
    ) As Short
        ' Moves 2 bytes ahead, then reads the field at the old offset.
        index += 2
        Return ShortValue(data, index - 2)
    End Function
    '-----------------------------------------------------------------

    Public Shared Function ShortValue( _
    ByVal data() As Byte, _
    ByVal index As Integer _
    ) As Short

        '[ Reading is conducted Most Significant first ]

        Dim int16 As Short

        '-- big endian conversion

        int16 = CType(data(index), Short) << 8
        ' The Or with a Byte widens it to Short and fills the low 8 bits. Bytes 80 01 give -32767.
        int16 = CType(int16 Or data(index + 1), Short)

        Return int16

    End Function
    '-----------------------------------------------------------------

    Public Shared Function ExtractReverseShortValue( _
    ByVal data() As Byte, _
    ByRef index As Integer _
    ) As Short
        index += 2
        Return ReverseShortValue(data, index - 2)
    End Function
    '-----------------------------------------------------------------

    Public Shared Function ReverseShortValue( _
    ByVal data() As Byte, _
    ByVal index As Integer _
    ) As Short

        '- little endian conversion

        Dim int16 As Short

        ' The first byte is the low half, so bytes 01 80 give -32767.
        int16 = data(index)
        int16 = CType(int16 Or CType(data(index + 1), Short) << 8, Short)

        Return int16

    End Function
    '-----------------------------------------------------------------

    Public Shared Function ExtractUShortValue( _
    ByVal data() As Byte, _
    ByRef index As Integer _
    ) As UInt16
        index += 2
        Return UShortValue(data, index - 2)
    End Function
    '-----------------------------------------------------------------

    Public Shared Function UShortValue( _
    ByVal data() As Byte, _
    ByVal index As Integer _
    ) As UInt16

        '[ Reading is conducted Most Significant first ]

        Dim int16 As UInt16

        '-- big endian conversion

        int16 = CType(data(index), UInt16) << 8
        ' Bytes 80 01 give 32769 here, as UInt16 has no sign.
        int16 = CType(int16 Or data(index + 1), UInt16)

        Return int16

    End Function
    '-----------------------------------------------------------------

    Public Shared Function ExtractReverseUShortValue( _
    ByVal data() As Byte, _
    ByRef index As Integer _
    ) As UInt16
        index += 2
        Return ReverseUShortValue(data, index - 2)
    End Function
    '-----------------------------------------------------------------

    Public Shared Function ReverseUShortValue( _
    ByVal data() As Byte, _
    ByVal index As Integer _
    ) As UInt16

        '- little endian conversion

        Dim int16 As UInt16

        int16 = data(index)
        int16 = CType(int16 Or CType(data(index + 1), UInt16) << 8, UInt16)

        Return int16

    End Function
    '-----------------------------------------------------------------

    Public Shared Function ExtractByteValue( _
    ByVal data() As Byte, _
    ByRef index As Integer _
    ) As Byte
        index += 1
        Return ByteValue(data, index - 1)
    End Function
    '-----------------------------------------------------------------

    Public Shared Function ByteValue( _
    ByVal data() As Byte, _
    ByVal index As Integer _
    ) As Byte

        ' Raises IndexOutOfRangeException when index is outside the array.
        Return data(index)

    End Function
    '-----------------------------------------------------------------


    Public Shared Function ExtractNullEndingStringValue( _
    ByVal data() As Byte, _
    ByRef index As Integer _
    ) As String

        ' 128 is only the starting capacity, and longer strings grow the builder.
        Dim valueSb As New System.Text.StringBuilder(128)

        ' Reads up to the first zero byte with no end check, so data with no zero after index
        ' raises IndexOutOfRangeException.
        While data(index) <> &H0S
            ' ToChar maps each byte to the Char with the same code (0 to 255), so multi-byte
            ' encodings are not decoded.
            valueSb.Append(System.Convert.ToChar(data(index)))
            index += 1
        End While

        ' Steps over the zero terminator so index points at the next field. Bytes 41 42 00 read
        ' from index 0 give "AB" and leave index at 3.
        index += 1

        Return valueSb.ToString()

    End Function
    '-----------------------------------------------------------------

    Public Shared Function ExtractStringValue( _
    ByVal data() As Byte, _
    ByRef index As Integer, _
    ByVal length As Integer _
    ) As String

        Dim valueSb As New System.Text.StringBuilder(128)

        ' Clips a field that runs past the array end to the bytes that remain.
        If data.Length < index + length Then
            length = data.Length - index
        End If

        For idx As Integer = index To index + length - 1
            ' A zero byte ends the text, and any bytes after it in the field are ignored.
            If data(idx) = &H0S Then Exit For
            valueSb.Append(System.Convert.ToChar(data(idx)))
        Next

        ' Index moves over the whole field, zero padding included, to the next field.
        index += length

        ' Trim also strips space padding at either end.
        Return valueSb.ToString().Trim()

    End Function
    '-----------------------------------------------------------------

    Public Shared Function StringValue( _
    ByVal data() As Byte, _
    ByVal index As Integer, _
    ByVal length As Integer _
    ) As String

        Dim valueSb As New System.Text.StringBuilder(128)

        ' Same clipping and zero-stop rules as ExtractStringValue, but index is passed by value
        ' and is not advanced.
        If data.Length < index + length Then
            length = data.Length - index
        End If

        For idx As Integer = index To index + length - 1
            If data(idx) = &H0S Then Exit For
            valueSb.Append(System.Convert.ToChar(data(idx)))
        Next

        Return valueSb.ToString().Trim()

    End Function
    '-----------------------------------------------------------------

    Public Shared Function ReversedStringValue( _
    ByVal data() As Byte, _
    ByVal index As Integer, _
    ByVal length As Integer _
    ) As String

        Dim valueSb As New System.Text.StringBuilder(128)

        If data.Length < index + length Then
            length = data.Length - index
        End If

        Dim idx As Integer

        ' Finds the end of the text: idx stops on the first zero byte, or on index + length when
        ' there is none.
        For idx = index To index + length - 1
            If data(idx) = &H0S Then Exit For
        Next

        ' Steps back to the last text byte. For bytes 41 42 43 00 with length 4, idx ends at 2.
        idx -= 1

        ' Appends from the last text byte back to index, so that example gives "CBA".
        While idx >= index
            valueSb.Append(System.Convert.ToChar(data(idx)))
            idx -= 1
        End While

        Return valueSb.ToString().Trim()

    End Function
    '-----------------------------------------------------------------

End Class
End Namespace
