' Stores settings as add elements with key and value attributes under appSettings in an XML file,
' and seeds that file with connection details. SRConfigWriteKey and SRConfigReadKey can pass key
' names and values through RalneTo.SRCCrypto, then hand plain strings to WriteSRConfigSetting and
' ReadSRConfigSetting. Those two reload the whole document through loadConfigDocument on every
' call, and writes save it back. The location comes from the shared m_ConfigFilePath via
' getConfigFilePath, so that field must be set before any read or write; writeXMLFile and
' updateXMLFile set it themselves.
#Region "Imports"

Imports System.Xml
Imports System.IO
Imports System.Security
Imports System.Security.Cryptography
Imports System.Text
Imports System.Reflection
#End Region

Public Class ConfigFunctions
       Public Shared m_ConfigFilePath As String
#Region "Registry Settings"
       ''' <summary>
       ''' Returns WriteSRConfigSetting's result, or False after a message box if encryption or the
       ''' write throws, including a missing file or appSettings section. With keyEncrypted the
       ''' stored key attribute is the encrypted text, so only a read with the same flag finds it
       ''' again.
       ''' </summary>
       Public Shared Function SRConfigWriteKey(ByVal key As String, ByVal value As String, Optional ByVal keyEncrypted As Boolean = False, Optional ByVal valencrypted As Boolean = False) As Boolean
           Try
               Dim objRalneTo As New RalneTo.SRCCrypto
               If keyEncrypted = True Then key = objRalneTo.Encrypt(key)
               If valencrypted = True Then value = objRalneTo.Encrypt(value)
               Return WriteSRConfigSetting(key, value)
           Catch ex As Exception
               MsgBox(ex.Message.ToString)
           End Try
       End Function

       ''' <summary>
       ''' An encrypted key is found only if Encrypt turns the same name into the same text each
       ''' time, because the lookup matches the key attribute exactly. Returns Nothing after showing
       ''' an error.
       ''' </summary>
       Public Shared Function SRConfigReadKey(ByVal key As String, Optional ByVal keyEncrypted As Boolean = False, Optional ByVal valencrypted As Boolean = False) As String
           Try
               Dim objRalneTo As New RalneTo.SRCCrypto
               If keyEncrypted = True Then key = objRalneTo.Encrypt(key)
               If valencrypted = True Then
                   SRConfigReadKey = objRalneTo.Decrypt(ReadSRConfigSetting(key))
               Else
                   SRConfigReadKey = ReadSRConfigSetting(key)
               End If
           Catch ex As Exception
               MsgBox(ex.Message.ToString)
           End Try
       End Function
#End Region

       ''' <summary>
       ''' Updates the first matching add element or appends a new one to appSettings, then saves
       ''' over the whole file. The two InvalidOperationExceptions are raised outside the Try, so
       ''' they reach the caller rather than a message box.
       ''' </summary>
       Public Shared Function WriteSRConfigSetting(ByVal key As String, ByVal value As String) As Boolean
           ' load config document for current assembly
           Dim xmlDoc As XmlDocument = New XmlDocument()
           xmlDoc = loadConfigDocument()
           If xmlDoc Is Nothing Then Throw New InvalidOperationException("Config file could not be loaded.")
           ' retrieve appSettings node
           Dim node As XmlNode = xmlDoc.SelectSingleNode("//appSettings")

           If node Is Nothing Then
               Throw New InvalidOperationException("appSettings section not found in config file.")
           End If

           Try
               ' select the 'add' element that contains the key
               Dim elem As XmlElement = CType(node.SelectSingleNode(String.Format("//add[@key='{0}']", key)), XmlElement)

               ' The pattern starts with //, so it searches the whole document and not just
               ' appSettings; the first add with this key anywhere is the one changed.
               If Not (elem Is Nothing) Then
                   ' add element was found, change the value attribute
                   elem.SetAttribute("value", value)
               Else
                   ' key was not found so create the 'add' element 
                   ' and set it's key/value attributes 
                   elem = xmlDoc.CreateElement("add")
                   elem.SetAttribute("key", key)
                   elem.SetAttribute("value", value)
                   node.AppendChild(elem)
               End If

               xmlDoc.Save(getConfigFilePath())

               Return True

           Catch e As Exception
               ' handle any exceptions here
               MsgBox(e.Message.ToString)

               Return False
           End Try
       End Function
       ''' <summary>
       ''' Returns Nothing when loading fails: silently for a missing file, after a message box for
       ''' any other error. Callers must test for Nothing.
       ''' </summary>
       Public Shared Function loadConfigDocument() As XmlDocument
           Try
               Dim xmlDoc As XmlDocument = Nothing
               xmlDoc = New XmlDocument()
               xmlDoc.Load(getConfigFilePath())

               Return xmlDoc
           Catch e As FileNotFoundException
               ' handle file not found error.
           Catch e As Exception
               ' handle any other errors that might occur.
               MsgBox(e.Message.ToString)
           End Try
       End Function
       ''' <summary>
       ''' Returns Nothing when the file cannot be loaded, has no appSettings node or has no add for
       ''' the key; an add without a value attribute gives an empty string.
       ''' </summary>
       Public Shared Function ReadSRConfigSetting(ByVal key As String) As String
           Try
               Dim xmlDoc As XmlDocument = loadConfigDocument()
               If xmlDoc Is Nothing Then Exit Function

               Dim node As XmlNode = xmlDoc.SelectSingleNode("//appSettings")

               If Not (node Is Nothing) Then
                   ' select the 'add' element that contains the key
                   Dim elem As XmlElement = CType(node.SelectSingleNode(String.Format("//add[@key='{0}']", key)), XmlElement)

                   ' get the value attribute
                   If Not (elem Is Nothing) Then ReadSRConfigSetting = elem.GetAttribute("value")
               End If
           Catch e As Exception
               ' handle any exceptions here
               MsgBox(e.Message.ToString)
           End Try
       End Function
       ''' <summary>
       ''' Appends the file name unless the path already contains it, compared case-insensitively:
       ''' C:\Cfg\ becomes C:\Cfg\SRConfig.xml, and C:\Cfg\srconfig.xml comes back unchanged. No
       ''' separator is inserted, so a folder path needs its trailing backslash.
       ''' </summary>
       Private Shared Function getConfigFilePath() As String
           Try
               If InStr(LCase(m_ConfigFilePath), "srconfig.xml") > 0 Then
                   Return m_ConfigFilePath
               Else
                   Return m_ConfigFilePath & "SRConfig.xml"
               End If
           Catch e As Exception
               ' handle any exceptions here
               MsgBox(e.Message.ToString)
           End Try
       End Function
       ''' <summary>
       ''' Creates or overwrites filePath with an empty configuration/appSettings skeleton, then
       ''' stores four settings with key names and values encrypted. The writer is closed first
       ''' because each SRConfigWriteKey call reloads the file from disk. filePath should contain
       ''' SRConfig.xml so the keys land in the file just written.
       ''' </summary>
       Public Function writeXMLFile(ByVal filePath As String, Optional ByVal Database As String = "RealEstate2002", Optional ByVal Login As String = "sa", Optional ByVal Password As String = "YOUR_PASSWORD", Optional ByVal serverPath As String = "(local)\TalneVio")
           Dim encoding As System.Text.Encoding
           Try
               Dim sw As New Xml.XmlTextWriter(filePath, encoding)

               sw.WriteStartDocument()

               sw.WriteStartElement("configuration")
               sw.WriteStartElement("appSettings")
               sw.WriteEndElement()

               sw.WriteEndElement()
               sw.WriteEndDocument()


               sw.Flush()
               sw.Close()

               m_ConfigFilePath = filePath
               SRConfigWriteKey("Database", Database, True, True)
               SRConfigWriteKey("Login", Login, True, True)
               SRConfigWriteKey("Password", Password, True, True)
               SRConfigWriteKey("Server", serverPath, True, True)
           Catch ex As Exception
               MessageBox.Show("error in writeXMLFile Catch here : " & ex.ToString)
           End Try
       End Function
       ''' <summary>
       ''' Writes only non-empty arguments; Len of an empty string or Nothing is 0, so those
       ''' settings keep their stored values. Resetting the shared path also affects every later
       ''' call.
       ''' </summary>
       Public Function updateXMLFile(ByVal filePath As String, ByVal Database As String, ByVal Login As String, ByVal Password As String, ByVal serverPath As String)
           Try

               m_ConfigFilePath = filePath
               If Len(Database) > 0 Then SRConfigWriteKey("Database", Database, True, True)
               If Len(Login) > 0 Then SRConfigWriteKey("Login", Login, True, True)
               If Len(Password) > 0 Then SRConfigWriteKey("Password", Password, True, True)
               If Len(serverPath) > 0 Then SRConfigWriteKey("Server", serverPath, True, True)
           Catch ex As Exception

           End Try
       End Function
   End Class
