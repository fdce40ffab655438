' Prepares imported expense and income records for saving under a new user login, and translates
' lookup codes from an old configuration to a new one using the configurations and login held in
' spec. The nested Config class reads and writes the four database connection settings kept in the
' appSettings section of an SRConfig.xml file. Each key and value passes through RalneTo.SRCCrypto
' on the way in and out. Every setting read or write loads the XML file from disk, and every write
' saves it again, so callers always see the file's contents rather than cached values.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic


Imports FenriLio
Imports ZallaLix
Imports System.IO
Imports System.Text
Imports FenriLio.FileNameFolderFunctions
Imports FenriLio.Validation

Partial Public Class SRToSRDataExport

    ''' <summary>
    ''' Walks every item, clearing ExpensesUC, stamping the entering login with spec.NewUserLogin
    ''' and setting MarkToSave; for an empty collection, 0 To -1 has no steps, so nothing runs.
    ''' </summary>
    Private Sub FixExpenseCollection(ByVal c As clsExpensesCollection)

        Dim i As Integer
        For i = 0 To c.Count - 1

            c(i).ExpensesUC = 0          'NO UC imported in SR
            c(i).ExpensesWhoEnteredUserLogin_FK = spec.NewUserLogin
            ' The modified login is replaced only when one is already present, so records that
            ' were never modified keep an empty value.
            If c(i).ExpensesWhoModifiedUserLogin_FK <> "" Then
                c(i).ExpensesWhoModifiedUserLogin_FK = spec.NewUserLogin
            End If
            c(i).MarkToSave = True
        Next


    End Sub
    ''' <summary>
    ''' Applies to income records the same four changes that FixExpenseCollection applies to
    ''' expenses.
    ''' </summary>
    Private Sub FixIncomeCollection(ByVal c As clsAddIncomeCollection)

        Dim i As Integer
        For i = 0 To c.Count - 1

            c(i).AddIncomeUC = 0          'NO UC imported in SR
            c(i).AddIncomeWhoEnteredUserLogin_FK = spec.NewUserLogin
            If c(i).AddIncomeWhoModifiedUserLogin_FK <> "" Then
                c(i).AddIncomeWhoModifiedUserLogin_FK = spec.NewUserLogin
            End If
            c(i).MarkToSave = True
        Next

    End Sub
    ''' <summary>
    ''' Maps one code by looking up its value under the old configuration and fetching the matching
    ''' code from the new one; for an empty uc the function is never assigned and returns Nothing,
    ''' which VB compares equal to an empty string.
    ''' </summary>
    Private Function GetLookupReplacementUC(ByVal uc As String, ByVal table As eLogicalLookupTables) As String
        If uc <> "" Then
            GetLookupReplacementUC = GetUC(spec.newconfiginfo, table, GetLookupValue(spec.oldconfiginfo, table, uc))
        End If
    End Function
    ''' <summary>
    ''' Translates a comma-separated list code by code and drops codes that map to empty, so if A
    ''' maps to X, B to nothing and C to Z, the input A,B,C yields X,Z.
    ''' </summary>
    Private Function GetLookupReplacementUCString(ByVal ucs As String, ByVal table As eLogicalLookupTables) As String
        If ucs <> "" Then
            Dim arr() As String = Split(ucs, ",")
            Dim i As Integer
            Dim curUC As String
            For i = LBound(arr) To UBound(arr)
                curUC = GetLookupReplacementUC(arr(i), table)
                If curUC <> "" Then
                    ' IIf puts a comma only before the second and later kept codes, so the result
                    ' has no leading or doubled commas.
                    GetLookupReplacementUCString = GetLookupReplacementUCString & IIf(GetLookupReplacementUCString = "", "", ",") & curUC
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Carries the two configurations and the login that the fix and lookup methods read through
    ''' spec.
    ''' </summary>
    Public Class clsSRExportSpecifications
        Public oldconfiginfo As [Global].Functions.Config.clsConfigInfo
        Public newconfiginfo As [Global].Functions.Config.clsConfigInfo
        Public NewUserLogin As String
    End Class

    ''' <summary>
    ''' Callback signatures for export progress; the ones that take counts pair a running Count, a
    ''' TotalCount or both with a caption text.
    ''' </summary>
    Public Delegate Sub BeginningExportSetEventHandler(ByVal TotalCount As Integer, ByVal StatusCaption As String)
    Public Delegate Sub ExportErrorEventHandler(ByVal errmsg As String)
    Public Delegate Sub FinishedAllExportsEventHandler()
    Public Delegate Sub FinishedExportSetEventHandler()
    Public Delegate Sub InitializedExportEventHandler()
    Public Delegate Sub ProcessingExportSetEventHandler(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String)

    ''' <summary>
    ''' Selects which lookup table GetUC and GetLookupValue work on; the values run from 0 through
    ''' 48 without gaps.
    ''' </summary>
    Private Enum eLogicalLookupTables As Integer
        etblAddIncome = 0
        etblAmort = 1
        etblAppointmentCategories = 2
        etblBorough = 3
        etblBuildingCode = 4
        etblCity = 5
        etblContactInteractionTypes = 6
        etblABookEntryType = 7
        etblABookLocationType = 8
        etblDocTemplateCategories = 9
        etblExpenseTypes = 10
        etblHouseType = 11
        etblIndexes = 12
        etblLoanTypes = 13
        etblNeighborhood = 14
        etblOptions = 15
        etblPrePaymentPenalty = 16
        etblPriorities = 17
        etblProcessSchedule = 18
        etblLookupInvestmentType = 19
        etblLookupLenderClosingCost = 20
        etblLookupLenderDocs = 21
        etblLookupLenderIndex = 22
        etblLookupLenderLoanTerm = 23
        etblLookupLenderType = 24
        etblLookupTenantIndustry = 25
        etblLookupTenantSpaceClassType = 26
        etblMainContactDescriptions = 27
        etblPropertyClassification = 28
        etblPropertyFacade = 29
        etblPropertyHeat = 30
        etblPropertySpaceType = 31
        etblPropertyWaste = 32
        etblPropertyWater = 33
        etblPropertyWaterHeat = 34
        etblSalespeopleTypes = 35
        etblState = 36
        etblContactStatus = 37
        etblFinancingDealStatus = 38
        etblBrokerageDealStatus = 39
        etblLeasingDealStatus = 40
        etblQuoteStatus = 41
        etblTerm = 42
        etblZipList = 43
        etblLeadStatus = 44
        etblLeadResponseStatus = 45
        etblDivisions = 46
        etblBidStatus = 47
        etblOfferStatus = 48
    End Enum

    Private Enum eValueFormats As Integer
        eUCase = 0
        eLCase = 1
        eProperCase = 2
    End Enum
End Class

Namespace [Global].Functions
Public Class Config

    ''' <summary>
    ''' Reads the four connection settings with both key and value encrypted; for a missing key, the
    ''' NOTFOUND marker from ReadSRConfigSetting is handed to Decrypt rather than returned as is.
    ''' </summary>
    Public Shared Function GetConfigInfo(ByVal filepath As String) As clsConfigInfo
        Dim configinfo As New clsConfigInfo
        configinfo.ConfigPath = filepath
        configinfo.DBDecryptLogin = SRConfigReadKey(filepath, "Login", True, True)
        configinfo.DBServer = SRConfigReadKey(filepath, "Server", True, True)
        configinfo.DBDecrytPassword = SRConfigReadKey(filepath, "Password", True, True)
        configinfo.DBDatabase = SRConfigReadKey(filepath, "Database", True, True)
        GetConfigInfo = configinfo
    End Function
    ''' <summary>
    ''' Writes back the same four keys that GetConfigInfo reads, each in its own load-and-save
    ''' cycle, so a failure partway through leaves the earlier keys already saved.
    ''' </summary>
    Public Shared Sub SaveConfigInfo(ByVal configinfo As clsConfigInfo)
        SRConfigWriteKey(configinfo.ConfigPath, "Login", configinfo.DBDecryptLogin, True, True)
        SRConfigWriteKey(configinfo.ConfigPath, "Server", configinfo.DBServer, True, True)
        SRConfigWriteKey(configinfo.ConfigPath, "Password", configinfo.DBDecrytPassword, True, True)
        SRConfigWriteKey(configinfo.ConfigPath, "Database", configinfo.DBDatabase, True, True)
    End Sub
    Private Shared Function SRConfigWriteKey(ByVal filepath As String, ByVal key As String, ByVal value As String, Optional ByVal keyEncrypted As Boolean = False, Optional ByVal valencrypted As Boolean = False) As Boolean
        Dim ralneto As New RalneTo.SRCCrypto
        ' The key is encrypted before lookup, so a stored entry is found again only if Encrypt
        ' gives the same text for the same key on every call.
        If keyEncrypted Then key = ralneto.Encrypt(key)
        If valencrypted Then value = ralneto.Encrypt(value)
        SRConfigWriteKey = WriteSRConfigSetting(filepath, key, value)
    End Function
    Private Shared Function SRConfigReadKey(ByVal filepath As String, ByVal key As String, Optional ByVal keyEncrypted As Boolean = False, Optional ByVal valencrypted As Boolean = False) As String
        Dim ralneto As New RalneTo.SRCCrypto
        If keyEncrypted Then key = ralneto.Encrypt(key)
        ' Only the value is decrypted; the key stays encrypted because it is matched against the
        ' encrypted key attribute stored in the file.
        If valencrypted Then
            SRConfigReadKey = ralneto.Decrypt(ReadSRConfigSetting(filepath, key))
        Else
            SRConfigReadKey = ReadSRConfigSetting(filepath, key)
        End If
    End Function
    ''' <summary>
    ''' Updates the value of an existing add element or appends a new one, then saves; any exception
    ''' is rethrown, so the call either returns True or throws.
    ''' </summary>
    Private Shared Function WriteSRConfigSetting(ByVal filepath As String, ByVal key As String, ByVal value As String) As Boolean
        Dim doc As New Xml.XmlDocument
        Dim settingNode As Xml.XmlElement
        Dim appSettingsNode As Xml.XmlNode
        Dim retval As Boolean = False
        doc = loadConfigDocument(filepath)

        ' retrieve appSettings node
        appSettingsNode = doc.SelectSingleNode("//appSettings")

        ' A file without an appSettings element is rejected rather than given one.
        If appSettingsNode Is Nothing Then
            Throw New InvalidOperationException( _
                "appSettings section not found in config file.")
        End If

        Try
            ' select the 'add' element that contains the key
            settingNode = appSettingsNode.SelectSingleNode(String.Format("//add[@key='{0}']", key))

            If Not settingNode Is Nothing Then
                ' add value for key
                settingNode.SetAttribute("value", value)
            Else
                ' key was not found so create the 'add' element 
                ' and set it's key/value attributes 
                settingNode = doc.CreateElement("add")
                settingNode.SetAttribute("key", key)
                settingNode.SetAttribute("value", value)

                appSettingsNode.AppendChild(settingNode)
            End If

            doc.Save(getfilepath(filepath))
            retval = True
        Catch
            Throw
        End Try
        WriteSRConfigSetting = retval
    End Function
    Private Shared Function loadConfigDocument(ByVal filepath As String) As Xml.XmlDocument
        Dim doc As Xml.XmlDocument = Nothing
        Try
            doc = New Xml.XmlDocument
            ' Clearing XmlResolver stops Load from fetching external DTDs or entities named in the
            ' file.
            doc.XmlResolver = Nothing
            doc.Load(getfilepath(filepath))
            Return doc
        Catch
            Throw
        End Try
    End Function
    Private Shared Function ReadSRConfigSetting(ByVal filepath As String, ByVal key As String) As String
        Dim ret As String
        Dim doc As Xml.XmlDocument = loadConfigDocument(filepath)
        Dim nodes As Xml.XmlNode = doc.SelectSingleNode("//appSettings")

        ' Returns the marker without searching when the section is absent, so a missing section
        ' and a missing key give the same result.
        If nodes Is Nothing Then Return "NOTFOUND"
        Try
            ' When no add element has the key, "NOTFOUND" is returned, as for a missing section.
            Dim node As Xml.XmlElement = CType(nodes.SelectSingleNode(String.Format("//add[@key='{0}']", key)), Xml.XmlElement)
            If node Is Nothing Then Return "NOTFOUND"
            ' GetAttribute returns an empty string when the add element has no value attribute.
            ret = node.GetAttribute("value")
            Return ret
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Accepts either a full SRConfig.xml path, matched case-insensitively and returned unchanged,
    ''' or a folder, which gets a bin folder appended unless its path already contains one; for
    ''' example, C:\App becomes C:\App\bin\ before the file name is added, while C:\App\bin is left
    ''' as it is.
    ''' </summary>
    Private Shared Function getfilepath(ByVal filepath As String) As String
        If InStr(LCase(filepath), "srconfig.xml") <> 0 Then
            getfilepath = filepath
        Else
            ' Forward slashes are turned into backslashes and a trailing backslash is added only
            ' for this check, so a path ending in bin without a slash still counts.
            If InStr(Replace(filepath, "/", "\") & "\", "\bin\") = 0 Then
                If Right(filepath, 1) = "\" Or Right(filepath, 1) = "/" Then
                    filepath = filepath & "bin\"
                Else
                    filepath = filepath & "\bin\"
                End If
            End If
            getfilepath = filepath & "\SRConfig.xml"
        End If
    End Function
    ''' <summary>
    ''' Creates a configuration file with an empty appSettings section, then fills in the four
    ''' encrypted settings.
    ''' </summary>
    Private Shared Function writeXMLFile(ByVal filepath As String, ByVal Database As String, ByVal Login As String, ByVal Password As String, ByVal serverPath As String)
        Dim textEncoding As Encoding
        Dim writer As New Xml.XmlTextWriter(filepath, textEncoding)

        writer.WriteStartDocument()
        writer.WriteStartElement("configuration")
        writer.WriteStartElement("appSettings")
        writer.WriteEndElement()
        writer.WriteEndElement()
        writer.WriteEndDocument()
        writer.Flush()
        ' The writer must be closed before the key writes, since each of them reloads the file
        ' from disk and needs the appSettings element to be present.
        writer.Close()

        'now create the elements
        SRConfigWriteKey(filepath, "Database", Database, True, True)
        SRConfigWriteKey(filepath, "Login", Login, True, True)
        SRConfigWriteKey(filepath, "Password", Password, True, True)
        SRConfigWriteKey(filepath, "Server", serverPath, True, True)

        Return Nothing
    End Function

    ''' <summary>
    ''' Holds the decrypted setting values together with the path they came from, which is where
    ''' SaveConfigInfo writes them back.
    ''' </summary>
    Public Class clsConfigInfo
        Public ConfigPath As String
        Public DBDecryptLogin As String
        Public DBServer As String
        Public DBDecrytPassword As String
        Public DBDatabase As String
    End Class
End Class
End Namespace
