Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

Public Class SRCCrypto
    Implements IDisposable

    Private bytKey() As Byte
    Private bytIV() As Byte

    Public Sub New()
        Me.bytKey = System.Text.Encoding.UTF8.GetBytes("REPLACE_WITH_24_CHAR_KEY")
        Me.bytIV = System.Text.Encoding.UTF8.GetBytes("REPLACE_WITH_24_CHAR_IV_")
    End Sub

    Public Sub New(ByVal Key() As Byte, ByVal IV() As Byte)
        Me.bytKey = Key
        Me.bytIV = IV
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose

    End Sub


    Public Function Encrypt(ByVal strToEncrypt As String) As String
        Try
            Dim bytOriginal As Byte()
            Dim msEncrypt As MemoryStream
            Using desEnc As New TripleDESCryptoServiceProvider

            bytOriginal = System.Text.Encoding.UTF8.GetBytes(strToEncrypt)
            msEncrypt = New MemoryStream() ' We just need somewhere to stream the secret message to
            Using encTransform As ICryptoTransform = desEnc.CreateEncryptor(bytKey, bytIV), crsEncrypt As New CryptoStream(msEncrypt, encTransform, CryptoStreamMode.Write) 'write the bytes....
            crsEncrypt.Write(bytOriginal, 0, bytOriginal.Length)
            crsEncrypt.FlushFinalBlock()

            Return Convert.ToBase64String(msEncrypt.ToArray)
            End Using
            End Using
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function

    ' Decrypt a string of chars using Triple DES
    Public Function Decrypt(ByVal strToDecrypt As String) As String
        Try
            Dim bytOriginal As Byte()
            Dim msEncrypt As MemoryStream
            Using desDec As New TripleDESCryptoServiceProvider

            Try
                bytOriginal = Convert.FromBase64String(strToDecrypt) ' throw format exception if we can't convert the secret message from base 64
            Catch ex As Exception
                Throw New System.Security.Cryptography.CryptographicException()
            End Try

            msEncrypt = New MemoryStream() ' Don't need a message to stream, just a place to write the original plain text...
            Using decTransform As ICryptoTransform = desDec.CreateDecryptor(bytKey, bytIV), crsEncrypt As New CryptoStream(msEncrypt, decTransform, CryptoStreamMode.Write)
            crsEncrypt.Write(bytOriginal, 0, bytOriginal.Length)
            crsEncrypt.FlushFinalBlock()
            ' Return the stream as a UTF-8 string.
            Return System.Text.Encoding.UTF8.GetString(msEncrypt.ToArray)
            End Using
            End Using
        Catch ex As System.Security.Cryptography.CryptographicException
            ' encryption exceptions.
            Throw New System.Security.Cryptography.CryptographicException(ex.Message, ex.InnerException)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function
End Class
