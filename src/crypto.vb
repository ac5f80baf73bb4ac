Imports System.Text

''' <summary>
''' A passphrase is hashed into a TripleDES key, ASCII strings are encrypted to Base64 text, and
''' that text decrypts back to a string. Both providers are shared, so each call sets Key and Mode
''' again before use.
''' </summary>
Public Class Crypto

    'used for simple encryption instead of using AES or something else
    Private Shared DES As New System.Security.Cryptography.TripleDESCryptoServiceProvider
    Private Shared MD5 As New System.Security.Cryptography.MD5CryptoServiceProvider

    Public Shared Function MD5Hash(value As String) As Byte()
        Return MD5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(value))
    End Function

    Public Shared Function Encrypt(stringToEncrypt As String, key As String) As String
        ' MD5 yields 16 bytes, a valid two-key TripleDES length; ECB uses no IV, so the same text
        ' and key always give the same output.
        DES.Key = MD5Hash(key)
        DES.Mode = Security.Cryptography.CipherMode.ECB
        ' ASCII turns non-ASCII characters into '?', so they do not round-trip.
        Dim Buffer As Byte() = ASCIIEncoding.ASCII.GetBytes(stringToEncrypt)
        Return Convert.ToBase64String(DES.CreateEncryptor().TransformFinalBlock(Buffer, 0, Buffer.Length))
    End Function

    Public Shared Function Decrypt(encryptedString As String, key As String) As String
        Dim di As Byte()
        Try
            DES.Key = MD5Hash(key)
            DES.Mode = Security.Cryptography.CipherMode.ECB
            di = Convert.FromBase64String(encryptedString)

            Return ASCIIEncoding.ASCII.GetString(DES.CreateDecryptor().TransformFinalBlock(di, 0, di.Length))
        Catch ex As Exception
            ' Malformed Base64, a padding error or any other failure yields an empty string rather
            ' than an exception.
            Return ""
        End Try
    End Function

End Class
