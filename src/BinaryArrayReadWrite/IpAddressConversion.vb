Imports System.Net

Namespace BinaryArrayReadWrite
Public Class IpAddressConversion
    Public Shared Function IpAddressToUInteger(ByVal ip As IPAddress) As UInteger
        Dim bytes As Byte() = ip.GetAddressBytes()
        Dim value As UInteger = CUInt(bytes(0)) << 24
        value += CUInt(bytes(1)) << 16
        value += CUInt(bytes(2)) << 8
        value += CUInt(bytes(3))

        Return value
    End Function

    Public Shared Function UIntegerToIpAddress(ByVal value As UInteger) As IPAddress
        Return IPAddress.Parse(CStr(value))
    End Function
End Class
End Namespace
