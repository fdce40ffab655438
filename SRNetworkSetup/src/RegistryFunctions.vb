' Reads and writes string values under a fixed SOFTWARE subkey of HKEY_LOCAL_MACHINE, optionally
' through RalneTo.SRCCrypto, and reads the Windows product name. Each method opens its own
' RegistryKey and closes it in Finally, so no handle outlives a call. The class after #If False is
' never compiled.
Imports Microsoft.Win32
Imports Microsoft.visualbasic
Imports System.Security.Cryptography

Public Class RegistryFunctions

#Region "Registry Settings"

       ''' <summary>
       ''' Opens the subfolder for writing and creates it when missing, so a first write builds the
       ''' path. Errors are rethrown as a plain Exception with the original message.
       ''' </summary>
       Public Function RegistryWriteKey(ByVal folder As String, ByVal key As String, ByVal value As String, Optional ByVal encrypted As Boolean = False) As Boolean
           Dim objRalneTo As New RalneTo.SRCCrypto
           Dim objFolderKey As RegistryKey
           Try
               objFolderKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\TalneVio LLC\TalneVio\" & folder, True)
               If objFolderKey Is Nothing Then
                   objFolderKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\TalneVio LLC\TalneVio\" & folder)
               End If
               objFolderKey.SetValue(key, value)
               If encrypted Then
                   objFolderKey.SetValue(key, objRalneTo.Encrypt(value))
               Else
                   objFolderKey.SetValue(key, value)
               End If
               objFolderKey.Close()
               Return True
           Catch ex As Exception
               Throw New Exception(ex.Message, ex.InnerException)
           Finally
               objRalneTo.Dispose()
               objRalneTo = Nothing
               If Not objFolderKey Is Nothing Then objFolderKey.Close()
               objFolderKey = Nothing
           End Try
       End Function
       ''' <summary>
       ''' Opens the subfolder read-only; if it is absent the key stays Nothing and GetValue throws,
       ''' reaching the caller as a wrapped Exception. A missing value name gives Nothing.
       ''' </summary>
       Public Function RegistryReadKey(ByVal folder As String, ByVal key As String, Optional ByVal encrypted As Boolean = False) As String
           Dim objRalneTo As New RalneTo.SRCCrypto
           Dim objFolderKey As RegistryKey
           Try
               objFolderKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\TalneVio LLC\TalneVio\" & folder, False)
               If encrypted Then
                   RegistryReadKey = objRalneTo.Decrypt(objFolderKey.GetValue(key))
               Else
                   RegistryReadKey = objFolderKey.GetValue(key)
               End If
           Catch ex As Security.SecurityException
               ' A SecurityException passes through unchanged so callers can tell a permission
               ' failure from other errors, which are rewrapped below.
               Throw
           Catch ex As Exception
               Throw New Exception(ex.Message, ex.InnerException)
           Finally
               objRalneTo.Dispose()
               objRalneTo = Nothing
               If Not objFolderKey Is Nothing Then objFolderKey.Close()
               objFolderKey = Nothing
           End Try
       End Function

       ''' <summary>
       ''' Returns ProductName from the Windows NT CurrentVersion key, or Nothing when it cannot be
       ''' read, because the Catch swallows every error.
       ''' </summary>
       Public Function RegistryReadOSKey() As String
           Dim objFolderKey As RegistryKey
           Try
               objFolderKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion")
               RegistryReadOSKey = objFolderKey.GetValue("ProductName")
           Catch ex As Exception

           Finally
               If Not objFolderKey Is Nothing Then objFolderKey.Close()
               objFolderKey = Nothing
           End Try
       End Function

#End Region
   End Class

#If False Then ' A repeat of RalneTo.SRCCrypto with another key; the callers use SRCCrypto, whose key TalneVio reads SRConfig.xml with.
   Public Class RalneTo
       Implements IDisposable

       Private bytKey() As Byte = System.Text.Encoding.UTF8.GetBytes("REPLACE-WITH-24CHAR-KEY!")
       Private bytIV() As Byte = System.Text.Encoding.UTF8.GetBytes("REPLACE-WITH-24CHAR-IV!!")

       Sub New()
       End Sub
       ''' <summary>
       ''' Replaces the default key and IV held in the fields above.
       ''' </summary>
       Sub New(ByVal Key() As Byte, ByVal IV() As Byte)
           bytKey = Key
           bytIV = IV
       End Sub
       ''' <summary>
       ''' Dispose does nothing; the class holds no resources.
       ''' </summary>
       Sub Dispose() Implements IDisposable.Dispose
       End Sub

       ''' <summary>
       ''' UTF-8 bytes go through a TripleDES encryptor with the stored key and IV and come back as
       ''' Base64 text fit for XML or the registry. A fixed key and IV make the same input always
       ''' give the same output.
       ''' </summary>
       Public Function Encrypt(ByVal strToEncrypt As String) As String
           Try
               Dim objDESprovider As New TripleDESCryptoServiceProvider
               Dim bytInput() As Byte = System.Text.Encoding.UTF8.GetBytes(strToEncrypt)
               Dim objMemoryStream As New System.IO.MemoryStream
               Dim objCryptoStream As New CryptoStream(objMemoryStream, objDESprovider.CreateEncryptor(bytKey, bytIV), CryptoStreamMode.Write)
               objCryptoStream.Write(bytInput, 0, bytInput.Length)
               ' Writes the padded last block; without it the result would be incomplete.
               objCryptoStream.FlushFinalBlock()
               Return Convert.ToBase64String(objMemoryStream.ToArray)
           Catch ex As Exception
               Throw New Exception(ex.Message, ex.InnerException)
           End Try
       End Function
       ''' <summary>
       ''' Reverses Encrypt: Base64 to bytes, TripleDES decryption with the same key and IV, then
       ''' UTF-8 decoding. Input that is not valid Base64 throws and is rethrown as a plain
       ''' Exception.
       ''' </summary>
       Public Function Decrypt(ByVal strToDecrypt As String) As String
           Try
               Dim objDESprovider As New TripleDESCryptoServiceProvider
               Dim bytInput() As Byte = Convert.FromBase64String(strToDecrypt)
               Dim objMemoryStream As New System.IO.MemoryStream
               Dim objCryptoStream As New CryptoStream(objMemoryStream, objDESprovider.CreateDecryptor(bytKey, bytIV), CryptoStreamMode.Write)
               objCryptoStream.Write(bytInput, 0, bytInput.Length)
               objCryptoStream.FlushFinalBlock()
               Return System.Text.Encoding.UTF8.GetString(objMemoryStream.ToArray)
           Catch ex As Exception
               Throw New Exception(ex.Message, ex.InnerException)
           End Try
       End Function
   End Class
#End If
