' Triple DES in ECB mode encrypts ASCII text to Base64, keyed by the MD5 hash of a password;
' Decrypt reverses this and returns an empty string on any failure.
Imports System
Imports System.Security.Cryptography
Imports System.Text
Public Class Crypto
    ''' <summary>
    ''' These provider instances are shared, so each call sets Key and Mode before using them.
    ''' </summary>
    Private Shared DES As New TripleDESCryptoServiceProvider
    Private Shared MD5 As New MD5CryptoServiceProvider


    Public Shared Function MD5Hash(ByVal value As String) As Byte()
        Return MD5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(value))
    End Function

    ' Encrypt a string into a string using a password 
    Public Shared Function Encrypt(ByVal stringToEncrypt As String, ByVal key As String) As String
        ' MD5 gives 16 bytes, a valid two-key Triple DES length.
        DES.Key = MD5Hash(key)
        DES.Mode = CipherMode.ECB
        ' Characters outside ASCII become question marks.
        Dim buffer As Byte() = ASCIIEncoding.ASCII.GetBytes(stringToEncrypt)
        Return Convert.ToBase64String(DES.CreateEncryptor().TransformFinalBlock(buffer, 0, buffer.Length))
    End Function


    Public Shared Function Decrypt(ByVal encryptedString As String, ByVal key As String) As String
        Try
            DES.Key = MD5Hash(key)
            DES.Mode = CipherMode.ECB
            Dim buffer As Byte() = Convert.FromBase64String(encryptedString)
            Return ASCIIEncoding.ASCII.GetString(DES.CreateDecryptor().TransformFinalBlock(buffer, 0, buffer.Length))
        Catch ex As Exception
            ' Bad Base64, a wrong key or a padding error all end up here.
            Return ""
        End Try

    End Function

End Class
