' Reads and writes key/value settings kept as add elements under appSettings in an XML file whose
' location comes from the shared m_ConfigFilePath. SRConfigWriteKey and SRConfigReadKey can pass
' keys and values through RalneTo.SRCCrypto, then call WriteSRConfigSetting or
' ReadSRConfigSetting. Both of those load the whole file through loadConfigDocument, and a write
' saves the full document back for every key. m_ConfigFilePath must be set before any call, and
' writeXMLFile creates a fresh file and points that field at it.
Namespace [Global].Functions
Public Class Config
    ''' <summary>
    ''' Holds either a full path containing srconfig.xml or a folder, and getConfigFilePath rewrites
    ''' it in place when it is a folder without a bin segment.
    ''' </summary>
    Public Shared m_ConfigFilePath As String

    ''' <summary>
    ''' When keyEncrypted is True the stored key attribute is the encrypted text. A later read then
    ''' finds it only through SRConfigReadKey with the same flag, and only if Encrypt gives the same
    ''' output for the same input.
    ''' </summary>
    Public Shared Function SRConfigWriteKey(ByVal key As String, ByVal value As String, Optional ByVal keyEncrypted As Boolean = False, Optional ByVal valencrypted As Boolean = False) As Boolean
        Dim crypto As New RalneTo.SRCCrypto()

        'DO WE NEED TO CONVERTS THE KEY HERE?
        If keyEncrypted = True Then
            key = crypto.Encrypt(key)
        End If

        'DO WE NEED TO CONVERT THE VALUE HERE?
        If valencrypted = True Then
            value = crypto.Encrypt(value)
        End If

        'RETURN ANSWER
        Return WriteSRConfigSetting(key, value)
    End Function

    Public Shared Function SRConfigReadKey(ByVal key As String, Optional ByVal keyEncrypted As Boolean = False, Optional ByVal valencrypted As Boolean = False) As String
        Dim crypto As New RalneTo.SRCCrypto()

        'DO WE NEED TO CONVERTS THE KEY HERE?
        If keyEncrypted = True Then
            ' The key is encrypted rather than decrypted because the lookup compares against the
            ' encrypted key text stored by SRConfigWriteKey.
            key = crypto.Encrypt(key)
        End If

        'DO WE NEED TO CONVERT THE VALUE HERE?
        If valencrypted = True Then

            ' Decryption happens after the lookup, so a missing key sends the NOTFOUND marker
            ' through Decrypt instead of returning it directly.
            Return crypto.Decrypt(ReadSRConfigSetting(key))
        Else

            Return ReadSRConfigSetting(key)
        End If


    End Function

    Shared Function WriteSRConfigSetting(ByVal key As String, ByVal value As String) As Boolean

        Dim doc As New System.Xml.XmlDocument
        Dim saved As Boolean = False

        'LOAD THE XML DOC
        doc = loadConfigDocument()
        ' loadConfigDocument reports its own errors and returns Nothing, so a write stops here
        ' with an exception instead of creating a new file.
        If doc Is Nothing Then
            Throw New InvalidOperationException("Config file could not be loaded.")
        End If

        'FIND THE APP SETTINGS SECTION
        Dim NodeAppSettings As System.Xml.XmlNode
        NodeAppSettings = doc.SelectSingleNode("//appSettings")

        'IF WE DONT HAVE AN APP SETTINGS SECTION THEN RAISE EXCEPTION
        If NodeAppSettings Is Nothing Then
            Throw New InvalidOperationException("appSettings section not found in config file.")
        End If

        Dim elem As System.Xml.XmlElement

        ' The search path starts with //, so it matches the first add element with this key
        ' anywhere in the document, not only among the children of appSettings.
        elem = Nothing
        'try and find the node at the same time
        elem = NodeAppSettings.SelectSingleNode(String.Format("//add[@key='{0}']", key))

        ' An existing entry is updated in place; otherwise a new add element is appended at the
        ' end of appSettings, so a key written only through here appears once.
        If Not elem Is Nothing Then
            elem.SetAttribute("value", value)
        Else
            elem = doc.CreateElement("add")
            elem.SetAttribute("key", key)
            elem.SetAttribute("value", value)
            NodeAppSettings.AppendChild(elem)
        End If
        ' The whole document is saved on every call, and True is returned whenever no exception
        ' escapes.
        doc.Save(getConfigFilePath())
        Return True

    End Function

    ''' <summary>
    ''' Only FileNotFoundException opens the database properties form in tech-support mode, and
    ''' every other failure goes to ErrorHandling.HandleError. The catch paths have no Return, so
    ''' the function gives Nothing and callers must check for it.
    ''' </summary>
    Public Shared Function loadConfigDocument() As System.Xml.XmlDocument

        Try
            Dim doc As System.Xml.XmlDocument = Nothing
            'load the Xml doc
            doc = New System.Xml.XmlDocument()
            ' Setting XmlResolver to Nothing stops the load from fetching external resources
            ' referenced by the file.
            doc.XmlResolver = Nothing
            doc.Load(getConfigFilePath())

            Return doc
        Catch ex1 As System.IO.DirectoryNotFoundException
            ErrorHandling.HandleError(ex1, "", False, False)
        Catch ex As System.IO.FileNotFoundException
            'Inform the user that we couldnt find the filepath:
            frmChangeDBProperties.OpenForm(frmChangeDBProperties.Mode1.eTechSupport, "We were unable to locate your TalneVio Config file. Please get technical help to locate the SRConfig.xml file and set it up in the correct location.")

        Catch ex3 As System.IO.IOException
            ErrorHandling.HandleError(ex3, "", False, False)
        Catch ex2 As Exception
            'HANDLE OTHER EXCEPTIONS HERE
            ErrorHandling.HandleError(ex2, "", False, False)

        End Try
    End Function

    ''' <summary>
    ''' Returns True for any exception raised while loading, including malformed XML, not just a
    ''' missing file, and shows no message.
    ''' </summary>
    Shared Function testConfigFileNotFound() As Boolean
        Try
            Dim doc As System.Xml.XmlDocument = Nothing
            'load the Xml doc
            doc = New System.Xml.XmlDocument()
            doc.XmlResolver = Nothing
            doc.Load(getConfigFilePath())
            Return False
        Catch ex1 As System.IO.DirectoryNotFoundException
            Return True
        Catch ex As System.IO.FileNotFoundException
            Return True
        Catch ex3 As System.IO.IOException
                Return True
        Catch ex2 As Exception
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Returns the literal NOTFOUND when the file cannot be loaded, has no appSettings section, or
    ''' lacks the key. Callers cannot tell these cases apart, nor tell them from a stored value of
    ''' NOTFOUND.
    ''' </summary>
    Shared Function ReadSRConfigSetting(ByVal key As String) As String

        Dim doc As System.Xml.XmlDocument = loadConfigDocument()
        If doc Is Nothing Then
            Return "NOTFOUND"
        End If

        'FIND THE APP SETTINGS SECTION
        Dim NodeAppSettings As System.Xml.XmlNode = doc.SelectSingleNode("//appSettings")
        If NodeAppSettings Is Nothing Then
            Return "NOTFOUND"
        End If


        Dim elem As System.Xml.XmlElement

        elem = NodeAppSettings.SelectSingleNode(String.Format("//add[@key='{0}']", key))
        If elem Is Nothing Then
            Return "NOTFOUND"
        End If
        Return elem.GetAttribute("value")

    End Function

    Private Shared Function getConfigFilePath() As String
        ' A value already naming the file, in any letter case, is returned unchanged.
        If InStr(LCase(m_ConfigFilePath), "srconfig.xml") <> 0 Then Return m_ConfigFilePath
        'MAKE SURE WE ARENT IN A BIN DIR:
        If InStr(Replace(m_ConfigFilePath, "/", "\") & "\", "\bin\") = 0 Then
            ' The field itself is changed, so a later call finds \bin\ and appends nothing more.
            ' For example, C:\App\bin gets a trailing backslash for the test, contains \bin\, and
            ' yields C:\App\bin\SRConfig.xml. By contrast, C:\App is stored as C:\App\bin\ and,
            ' with the added separator, returns C:\App\bin\\SRConfig.xml.
            If StrComp(Right(m_ConfigFilePath, 1), "\") = 0 Or StrComp(Right(m_ConfigFilePath, 1), "/") = 0 Then
                m_ConfigFilePath = m_ConfigFilePath & "bin\"
            Else
                m_ConfigFilePath = m_ConfigFilePath & "\bin\"
            End If
        End If
        Return m_ConfigFilePath & "\SRConfig.xml"

    End Function

    ''' <summary>
    ''' enc is never assigned, so the writer is created with a Nothing encoding and writes only an
    ''' empty configuration/appSettings skeleton.
    ''' </summary>
    Public Shared Function writeXMLFile(ByVal filePath As String, ByVal Database As String, ByVal Login As String, ByVal Password As String, ByVal serverPath As String)
        Dim enc As System.Text.Encoding
        Dim writer As New System.Xml.XmlTextWriter(filePath, enc)
        writer.WriteStartDocument()

        'WRITE APP SETTINGS SECTION:
        writer.WriteStartElement("configuration")
        writer.WriteStartElement("appSettings")
        writer.WriteEndElement()
        writer.WriteEndElement()
        writer.WriteEndDocument()
        writer.Flush()
        writer.Close()
        ' Pointing m_ConfigFilePath at filePath makes the following writes target the new file,
        ' but only when its name contains srconfig.xml; getConfigFilePath treats any other path as
        ' a folder. All four settings encrypt both key and value, so reading them needs
        ' SRConfigReadKey with both flags True, and each write reloads and saves the file.
        m_ConfigFilePath = filePath

        'Write Settings here:
        SRConfigWriteKey("Database", Database, True, True)
        SRConfigWriteKey("Login", Login, True, True)
        SRConfigWriteKey("Password", Password, True, True)
        SRConfigWriteKey("Server", serverPath, True, True)

    End Function
End Class
End Namespace
