Imports System.Xml
Imports RalneTo

''' <summary>
''' Static helpers that keep settings as "add" entries under appSettings in SRConfig.xml, in the
''' folder held by m_ConfigFilePath.
''' </summary>
Public Class SYSATRAConfigFunctions

    ''' <summary>
    ''' Must be set before any read or write, because every file path is built from it.
    ''' </summary>
    Public Shared m_ConfigFilePath As String


    ''' <summary>
    ''' A value written with an encrypted key or value can only be found and read back by passing
    ''' the same flags to SRConfigReadKey.
    ''' </summary>
    Shared Function SRConfigWriteKey(ByVal key As String, ByVal value As String, Optional ByVal keyEncrypted As Boolean = False, Optional ByVal valencrypted As Boolean = False) As Boolean

        Dim cry As New SRCCrypto
        If keyEncrypted = True Then key = cry.Encrypt(key)
        If valencrypted = True Then value = cry.Encrypt(value)
        Return WriteSRConfigSetting(key, value)

    End Function
    Shared Function SRConfigReadKey(ByVal key As String, Optional ByVal keyEncrypted As Boolean = False, Optional ByVal valencrypted As Boolean = False) As String

        'read an encrypted key
        Dim cry As New SRCCrypto
        ' The key is encrypted, not decrypted, because entries written with keyEncrypted store the
        ' encrypted form as their key attribute.
        If keyEncrypted = True Then key = cry.Encrypt(key)
        If valencrypted = True Then Return cry.Decrypt(ReadSRConfigSetting(key)) Else Return ReadSRConfigSetting(key)

    End Function
    ''' <summary>
    ''' Loads and saves the whole file on every call. An existing key is updated in place, otherwise
    ''' a new "add" element is appended. A missing appSettings section throws; other failures from
    ''' the lookup onward return False.
    ''' </summary>
    Public Shared Function WriteSRConfigSetting(ByVal key As String, ByVal value As String) As Boolean

        Dim cfgDoc As New XmlDocument

        'load config document for current assembly
        cfgDoc = loadConfigDocument()
        If cfgDoc Is Nothing Then Throw New InvalidOperationException("Config file could not be loaded.")

        '//retrieve appSettings node
        Dim node As XmlNode = cfgDoc.SelectSingleNode("//appSettings")

        If node Is Nothing Then
            Throw New InvalidOperationException("appSettings section not found in config file.")
        End If

        Try

            'select the 'add' element that contains the key
            Dim elem As XmlElement = node.SelectSingleNode(String.Format("//add[@key='{0}']", key))
            If Not (elem Is Nothing) Then

                'add value for key
                elem.SetAttribute("value", value)
            Else

                'key was not found so create the 'add' element 
                'set the key and value attributes. 
                'and append it to the appSettings section.
                elem = cfgDoc.CreateElement("add")
                elem.SetAttribute("key", key)
                elem.SetAttribute("value", value)

                node.AppendChild(elem)
            End If
            'save it to the config file.
            cfgDoc.Save(getConfigFilePath)
            Return True

        Catch e As System.Exception
            Return False

        End Try

    End Function
    ''' <summary>
    ''' A missing file ends the function with no Return, so it yields Nothing. Any other load error
    ''' is rethrown as a plain Exception carrying only the message.
    ''' </summary>
    Public Shared Function loadConfigDocument() As XmlDocument

        Try

            Dim doc As XmlDocument = Nothing

            doc = New XmlDocument
            doc.Load(getConfigFilePath())

            Return doc
            'catch file not found
        Catch e As System.IO.FileNotFoundException

            'catch other errors and throw, otherwise getconfig... could return null and cause an error in code using this function.
        Catch e As Exception

            Throw New System.Exception(e.Message)

        End Try

    End Function

    ''' <summary>
    ''' Returns "NOTFOUND" when the file, its appSettings section or the key is missing.
    ''' </summary>
    Public Shared Function ReadSRConfigSetting(ByVal key As String) As String

        Dim cfgDoc As XmlDocument

        'load config document for current assembly
        cfgDoc = loadConfigDocument()
        If cfgDoc Is Nothing Then Return "NOTFOUND"

        '//retrieve appSettings node
        Dim appSettingsNode As XmlNode = cfgDoc.SelectSingleNode("//appSettings")

        If appSettingsNode Is Nothing Then
            Return "NOTFOUND"
        End If
        'select the 'add' element that contains the key
        Dim elem As XmlElement = appSettingsNode.SelectSingleNode(String.Format("//add[@key='{0}']", key))
        If elem Is Nothing Then Return "NOTFOUND"

        Return elem.GetAttribute("value")

    End Function

    ''' <summary>
    ''' For example, "C:\App" gives "C:\App\SRConfig.xml". No separator check is made, so a trailing
    ''' backslash doubles it.
    ''' </summary>
    Private Shared Function getConfigFilePath() As String

        Return m_ConfigFilePath & "\SRConfig.xml"

    End Function

    ''' <summary>
    ''' Overwrites filePath with an empty configuration/appSettings skeleton, then adds four entries
    ''' with both key and value encrypted. The entries go to getConfigFilePath, so filePath must
    ''' name that same file for them to land in the new skeleton.
    ''' </summary>
    Function writeXMLFile(ByVal filePath As String, ByVal Database As String, ByVal Login As String, ByVal Password As String, ByVal serverPath As String)

        Dim objXmlTextWriter As New XmlTextWriter(filePath, Nothing)
        With objXmlTextWriter
            .WriteStartDocument()
            .WriteStartElement("configuration")
            .WriteStartElement("appSettings")

            .WriteEndElement()
            .WriteEndElement()
            .WriteEndDocument()
            .Flush()
            ' The writer must be closed before the keys are written, since each write reloads the
            ' file and needs the appSettings section to exist.
            .Close()
        End With

        SRConfigWriteKey("Database", Database, True, True)
        SRConfigWriteKey("Login", Login, True, True)
        SRConfigWriteKey("Password", Password, True, True)
        SRConfigWriteKey("Server", serverPath, True, True)

    End Function

End Class
