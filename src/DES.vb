Imports System
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text

Module DES
    ''' <summary>
    ''' Encrypt turns text into an uppercase hex string of DES ciphertext and Decrypt turns such a
    ''' string back into text. Both use sKey as the key and also as the IV, so both sides must pass
    ''' the same sKey.
    ''' </summary>
    Public Class DesSecurity

        Public Shared Function Encrypt(ByVal pToEncrypt As String, ByVal sKey As String) As String
            Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()
            '把字符串放入byte數組
            Dim inputByteArray() As Byte
            ' Encoding.Default is the system's ANSI code page, so Decrypt restores the text only
            ' under the same default encoding.
            inputByteArray = System.Text.Encoding.Default.GetBytes(pToEncrypt)
            '建立密鑰及初始向量
            des.Key = System.Text.ASCIIEncoding.ASCII.GetBytes(sKey)
            ' The ASCII bytes of sKey serve as both key and IV. DES takes exactly eight bytes, so
            ' any other length makes these setters throw, and Encrypt does not catch that
            ' exception.
            des.IV = System.Text.ASCIIEncoding.ASCII.GetBytes(sKey)
            Dim ms As New System.IO.MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateEncryptor, CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            '建立輸出的字符串 
            Dim ret As New StringBuilder()
            Dim b As Byte
            For Each b In ms.ToArray
                ' Each ciphertext byte becomes two uppercase hex digits. Because the output is
                ' padded to whole eight-byte blocks, plaintext of up to seven bytes yields 16
                ' characters.
                ret.AppendFormat("{0:X2}", b)
            Next

            Return ret.ToString()

        End Function

        Public Shared Function Decrypt(ByVal pToDecrypt As String, ByVal sKey As String) As String
            Try
                '把字符串放入byte數組 
                Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()
                Dim i As Integer
                Dim cnt As Integer
                ' There are two hex digits per byte, so a 16-character input gives cnt 7 and an
                ' eight-byte array.
                cnt = CInt(pToDecrypt.Length / 2 - 1)
                Dim inputByteArray(cnt) As Byte
                Dim j As Integer
                For j = 0 To cnt
                    ' Base-16 parsing accepts upper- and lowercase digits and throws on any other
                    ' character, which ends in the Catch.
                    i = Convert.ToInt32(pToDecrypt.Substring(j * 2, 2), 16)
                    inputByteArray(j) = CByte(i)
                Next
                '建立密鑰及初始向量
                des.Key = System.Text.ASCIIEncoding.ASCII.GetBytes(sKey)
                des.IV = System.Text.ASCIIEncoding.ASCII.GetBytes(sKey)
                Dim ms As New System.IO.MemoryStream()
                Dim cs As New CryptoStream(ms, des.CreateDecryptor, CryptoStreamMode.Write)
                cs.Write(inputByteArray, 0, inputByteArray.Length)
                cs.FlushFinalBlock()
                Decrypt = System.Text.Encoding.Default.GetString(ms.ToArray)
            Catch e As Exception
                ' Any failure, such as bad hex, a wrong key length or padding that fails to check
                ' after decryption, yields an empty string instead of an exception.
                Decrypt = ""
            End Try
        End Function
    End Class
End Module
