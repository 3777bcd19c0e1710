Imports System.Net

Namespace BinaryArrayReadWrite
''' <summary>
''' The signed overloads delegate to IPAddress.HostToNetworkOrder, which reverses bytes only on a
''' little-endian host. The unsigned overloads reverse the bytes with shifts and masks on every
''' host.
''' </summary>
Public Class HostVsNetworkOrder
    Public Shared Function HostNetworkOrder(ByVal value As Short) As Short
        Return IPAddress.HostToNetworkOrder(value)
    End Function

    Public Shared Function HostNetworkOrder(ByVal value As UShort) As UShort
        ' Swaps the two bytes, so 0x1234 becomes 0x3412.
        Return CUShort(((value >> 8) + ((value And &HFF) << 8)))
    End Function

    Public Shared Function HostNetworkOrder(ByVal value As Integer) As Integer
        Return IPAddress.HostToNetworkOrder(value)
    End Function

    Public Shared Function HostNetworkOrder(ByVal value As UInteger) As UInteger

        ' Each byte moves to its mirror position, so 0x11223344 becomes 0x44332211.
        Return CUInt((CLng(value >> 24) + ((value And &HFF0000) >> 8) + ((value And &HFF00) << 8) + ((value And &HFF) << 24)))
    End Function

    Public Shared Function HostNetworkOrder(ByVal value As Long) As Long

        Return IPAddress.HostToNetworkOrder(value)
    End Function

    Public Shared Function HostNetworkOrder(ByVal value As ULong) As ULong

        ' The eight shifted pieces do not overlap, so their Decimal sum fits back into ULong. For
        ' example, 0x0102030405060708 becomes 0x0807060504030201.
        Return CULng(CDec(value >> 56) + ((value And &HFF000000000000UL) >> 40) + ((value And &HFF0000000000UL) >> 24) + ((value And &HFF00000000UL) >> 8) + ((value And &HFF000000UL) << 8) + ((value And &HFF0000UL) << 24) + ((value And &HFF00UL) << 40) + ((value And &HFFUL) << 56))
    End Function
End Class
End Namespace
