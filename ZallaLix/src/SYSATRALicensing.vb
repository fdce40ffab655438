' Reads and writes the license record through the inherited SYSATRABase data helpers. It covers
' activation by key, the active flag, the full license row, demo usage fields, the local key and
' the software level. Each method puts a procedure name or SQL text into the inherited SQL field.
' It then usually calls InitializeCommand and adds typed parameters, and ends with
' ExecuteStoredProcedure for writes or FillDataSet for reads. Because SQL is state shared on the
' base object, each method sets it afresh before use. Reads return either the raw DataSet or a
' clsLicense filled from the first row.
Option Explicit On
Imports FenriLio
Imports FenriLio.Enums
''' <summary>
''' Manages all access to the database as it concerns the tblLicensing.
''' </summary>
Public Class SYSATRALicensing
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Sets the Activate Field in tblLicensing to true, if the Key matches any field.
    ''' </summary>
    Public Function ActivateDatabase(ByVal licenseKey As String) As Boolean

        ' Two commands run in sequence on the same object: first a lookup of rows matching
        ' licenseKey, then a write that carries only @active set to True.
        Dim ds As New DataSet
        'Check if the licensekey exists in the database
        SQL = "usp_GetLicense_by_LicenseKey"
        InitializeCommand()
        AddParameter("@licenseKey", SqlDbType.VarChar, 100, licenseKey)
        FillDataSet(ds, "usp_GetLicense")
        ' One matching row is enough; SQL then switches to the activation procedure before the
        ' command is built again below.
        If ds.Tables("usp_GetLicense").Rows.Count >= 1 Then
            'Set activate Field to true
            SQL = "usp_ActivateDatabase"
        End If
        ' InitializeCommand is called a second time after the lookup, so the write is built from
        ' whatever SQL value the check above left in place.
        InitializeCommand()
        AddParameter("@active", SqlDbType.Bit, 1, True)
        ExecuteStoredProcedure()

    End Function

    ''' <summary>
    ''' Checks in the database if tblLicensing has a Field called activate and whats its value
    ''' </summary>
    Public Function checkIfActive() As Boolean

        Dim ds As New DataSet
        SQL = "usp_GetLicense"
        FillDataSet(ds, "License")
        ' An empty result is treated as an error: Err.Raise throws error 10008 instead of
        ' returning False.
        If ds.Tables("License").Rows.Count < 1 Then
            Err.Raise(10008, "ActivateLicense", "No Record in Database.")
        Else
            ' Trim turns the Active value into text and the If converts it back to Boolean, so a
            ' stored bit of 1 reads as "True" and the method returns True.
            If Trim(ds.Tables("License").Rows(0).Item("Active")) Then
                Return True
            Else
                Return False
            End If
        End If

    End Function
    ''' <summary>
    ''' gets the whole License row so that you can look if its active
    ''' </summary>
    ''' <returns>the first rows if the license for the</returns>
    Public Function getIfActive() As DataSet

        ' Returns the same usp_GetLicense result as checkIfActive, left uninterpreted, so callers
        ' can read Active or any other column themselves and handle an empty table without an
        ' error being raised.
        Dim ds As New DataSet
        SQL = "usp_GetLicense"
        FillDataSet(ds, "License")
        Return ds

    End Function

    ''' <summary>
    '''inserts the license. this is normally done during installation
    ''' </summary>
    Public Function insertLicensing(ByVal License As clsLicense) As Boolean
        Dim c As RalneTo.SRCCrypto = New RalneTo.SRCCrypto()

        ' Every license field is sent, each through the matching SqlFormat helper except
        ' SoftwareLevel, which goes as it is; updateLicensing calls this same procedure.
        SQL = "usp_InsertElseUpdateLicense"

        InitializeCommand()
        AddParameter("@licenseKey", SqlDbType.Char, 50, SqlFormatCharValue(License.LicenseKey))
        AddParameter("@Active", SqlDbType.Bit, 1, SqlFormatBooleanValue(License.Active))
        AddParameter("@LicenseValidThru", SqlDbType.DateTime, 8, SqlFormatDateValue(License.LicenseValidThru))
        AddParameter("@SoftwareLevel", SqlDbType.VarChar, 10, License.SoftwareLevel)
        AddParameter("@NumberOfLicenses", SqlDbType.Int, 4, SqlFormatNumberValue(License.NumberOfLicenses))
        AddParameter("@Sales", SqlDbType.Bit, 1, SqlFormatBooleanValue(License.Sales))
        AddParameter("@Financing", SqlDbType.Bit, 1, SqlFormatBooleanValue(License.Financing))
        AddParameter("@Leasing", SqlDbType.Bit, 1, SqlFormatBooleanValue(License.Leasing))
        AddParameter("@Management", SqlDbType.Bit, 1, SqlFormatBooleanValue(License.Management))
        AddParameter("@SystemInstallDate", SqlDbType.DateTime, 8, SqlFormatDateValue(License.SystemInstallDate))
        AddParameter("@LastOnlineActivateAttempt", SqlDbType.DateTime, 8, SqlFormatDateValue(License.LastOnlineActivateAttempt))
        AddParameter("@Demo", SqlDbType.Char, 50, SqlFormatCharValue(License.Demo))
        AddParameter("@LocalKey", SqlDbType.VarChar, 100, SqlFormatCharValue(License.LocalKey))
        AddParameter("@ActivationLastName", SqlDbType.VarChar, 50, SqlFormatCharValue(License.ActivationLastName))
        AddParameter("@ActivationFirstName", SqlDbType.VarChar, 50, SqlFormatCharValue(License.ActivationFirstName))
        AddParameter("@ActivationCompany", SqlDbType.VarChar, 100, SqlFormatCharValue(License.ActivationCompany))
        AddParameter("@LicenseSchema", SqlDbType.Int, 4, SqlFormatNumberValue(License.LicenseSchema))
        AddParameter("@PaidInFull", SqlDbType.Bit, 1, SqlFormatBooleanValue(License.PaidInFull))
        ExecuteStoredProcedure()
        ' The returned True does not depend on anything the procedure reports; it only means
        ' ExecuteStoredProcedure came back without throwing.
        Return True
    End Function
    ''' <summary>
    '''updates the license. this is normally done during installation
    ''' </summary>
    Public Function updateLicensing(ByVal License As clsLicense) As Boolean
        Dim c As RalneTo.SRCCrypto = New RalneTo.SRCCrypto()
        SQL = "usp_InsertElseUpdateLicense"

        InitializeCommand()
        ' Unlike insertLicensing, a parameter is added only when its field is neither DBNull nor
        ' Nothing. For example, a clsLicense with only Active and LocalKey set sends just those
        ' two parameters and leaves the other fields out of the call.
        If Not IsDBNull(License.LicenseKey) And License.LicenseKey IsNot Nothing Then
            AddParameter("@licenseKey", SqlDbType.Char, 50, SqlFormatCharValue(License.LicenseKey))
        End If
        If Not IsDBNull(License.Active) And License.Active IsNot Nothing Then
            AddParameter("@Active", SqlDbType.Bit, 1, SqlFormatBooleanValue(License.Active))
        End If
        If Not IsDBNull(License.LicenseValidThru) And License.LicenseValidThru IsNot Nothing Then
            AddParameter("@LicenseValidThru", SqlDbType.DateTime, 8, SqlFormatDateValue(License.LicenseValidThru))
        End If
        If Not IsDBNull(License.SoftwareLevel) And License.SoftwareLevel IsNot Nothing Then
            AddParameter("@SoftwareLevel", SqlDbType.VarChar, 10, License.SoftwareLevel)
        End If
        If Not IsDBNull(License.NumberOfLicenses) And License.NumberOfLicenses IsNot Nothing Then
            AddParameter("@NumberOfLicenses", SqlDbType.Int, 4, SqlFormatNumberValue(License.NumberOfLicenses))
        End If
        If Not IsDBNull(License.Sales) And License.Sales IsNot Nothing Then
            AddParameter("@Sales", SqlDbType.Bit, 1, SqlFormatBooleanValue(License.Sales))
        End If
        If Not IsDBNull(License.Financing) And License.Financing IsNot Nothing Then
            AddParameter("@Financing", SqlDbType.Bit, 1, SqlFormatBooleanValue(License.Financing))
        End If
        If Not IsDBNull(License.Leasing) And License.Leasing IsNot Nothing Then
            AddParameter("@Leasing", SqlDbType.Bit, 1, SqlFormatBooleanValue(License.Leasing))
        End If
        If Not IsDBNull(License.Management) And License.Management IsNot Nothing Then
            AddParameter("@Management", SqlDbType.Bit, 1, SqlFormatBooleanValue(License.Management))
        End If
        If Not IsDBNull(License.SystemInstallDate) And License.SystemInstallDate IsNot Nothing Then
            AddParameter("@SystemInstallDate", SqlDbType.DateTime, 8, SqlFormatDateValue(License.SystemInstallDate))
        End If
        If Not IsDBNull(License.LastOnlineActivateAttempt) And License.LastOnlineActivateAttempt IsNot Nothing Then
            AddParameter("@LastOnlineActivateAttempt", SqlDbType.DateTime, 8, SqlFormatDateValue(License.LastOnlineActivateAttempt))
        End If
        If Not IsDBNull(License.Demo) And License.Demo IsNot Nothing Then
            AddParameter("@Demo", SqlDbType.Char, 50, SqlFormatCharValue(License.Demo))
        End If
        If Not IsDBNull(License.LocalKey) And License.LocalKey IsNot Nothing Then
            AddParameter("@LocalKey", SqlDbType.VarChar, 100, SqlFormatCharValue(License.LocalKey))
        End If
        If Not IsDBNull(License.ActivationLastName) And License.ActivationLastName IsNot Nothing Then
            AddParameter("@ActivationLastName", SqlDbType.VarChar, 50, SqlFormatCharValue(License.ActivationLastName))
        End If
        If Not IsDBNull(License.ActivationFirstName) And License.ActivationFirstName IsNot Nothing Then
            AddParameter("@ActivationFirstName", SqlDbType.VarChar, 50, SqlFormatCharValue(License.ActivationFirstName))
        End If
        If Not IsDBNull(License.ActivationCompany) And License.ActivationCompany IsNot Nothing Then
            AddParameter("@ActivationCompany", SqlDbType.VarChar, 100, SqlFormatCharValue(License.ActivationCompany))
        End If
        If Not IsDBNull(License.LicenseSchema) And License.LicenseSchema IsNot Nothing Then
            AddParameter("@LicenseSchema", SqlDbType.Int, 4, SqlFormatNumberValue(License.LicenseSchema))
        End If

        If Not IsDBNull(License.PaidInFull) And License.PaidInFull IsNot Nothing Then
            AddParameter("@PaidInFull", SqlDbType.Bit, 1, SqlFormatBooleanValue(License.PaidInFull))
        End If
        ' An object whose fields are all Nothing or DBNull still runs the procedure, with no
        ' parameters at all.
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    '''updates the OnlineActivateAttempt. 
    ''' </summary>
    Public Function updateOnlineActivateAttempt(ByVal License As clsLicense) As Boolean

        SQL = "usp_updateOnlineActivateAttempt"

        InitializeCommand()
        ' IsDate accepts a Date or text that parses as one. Anything else, such as an empty string
        ' from GetLicenseComplete, is replaced with the current local time, and that value is
        ' written onto License before being sent.
        If Not IsDate(License.LastOnlineActivateAttempt) Then
            License.LastOnlineActivateAttempt = DateTime.Now
        End If
        AddParameter("@LastOnlineActivateAttempt", SqlDbType.DateTime, 8, License.LastOnlineActivateAttempt)
        ExecuteStoredProcedure()

    End Function
    ''' <summary>
    '''gets the demoinformation to check for further usage of the software
    ''' </summary>
    ''' <returns> the record of the license table</returns>
    Public Function GetDemoInfo() As DataSet
        Dim ds As New DataSet

        ' No parameters are sent; the demo row comes back in a table named Demo.
        SQL = "usp_GetDemoInfo"
        FillDataSet(ds, "Demo")
        Return ds

    End Function
    ''' <summary>
    '''updates. the demoinformation to check for further usage of the software
    ''' </summary>
    Public Function updateDemoInfo(ByVal license As clsLicense)


        SQL = "usp_updateDemo"

        InitializeCommand()
        ' Only DBNull is filtered here, not Nothing, so a field left as Nothing is still added as
        ' a parameter.
        If Not IsDBNull(license.Demo) Then
            AddParameter("@Demo", SqlDbType.Char, 50, license.Demo)
        End If
        If Not IsDBNull(license.Demodays) Then
            AddParameter("@DemoDays", SqlDbType.Int, 8, license.Demodays)
        End If
        If Not IsDBNull(license.DemoFirstUsed) Then
            AddParameter("@DemoFirstUsed", SqlDbType.DateTime, 8, license.DemoFirstUsed)
        End If
        If Not IsDBNull(license.DemoLastUsed) Then
            AddParameter("@DemoLastUsed", SqlDbType.DateTime, 8, license.DemoLastUsed)
        End If
        If Not IsDBNull(license.DemoExpirationDate) Then
            AddParameter("@DemoExpirationDate", SqlDbType.DateTime, 8, license.DemoExpirationDate)
        End If
        ExecuteStoredProcedure()
    End Function

    ''' <summary>
    ''' Retrieves the local key from the database
    ''' </summary>
    ''' <returns>dataset</returns>
    Public Function getLocalKeyFromDB() As DataSet
        Dim ds As New DataSet
        ' This is SQL text rather than a procedure name, and it reads the LocalKey column of every
        ' row in tblLicense.
        SQL = "Select LocalKey from tblLicense"
        FillDataSet(ds, "License")
        Return ds
    End Function

    ''' <summary>
    ''' Gets the license record complete
    ''' </summary>
    ''' <returns>License object</returns>
    Public Function GetLicenseComplete() As clsLicense
        Dim c As RalneTo.SRCCrypto = New RalneTo.SRCCrypto
        Dim ds As DataSet = New DataSet
        Dim dt As DataTable = New DataTable
        Dim License As clsLicense
        SQL = "usp_GetLicenseComplete"
        InitializeCommand()
        ' The object is created before the fill, so an empty result still returns a clsLicense
        ' with every field at its default.
        License = New clsLicense
        FillDataSet(ds, "usp_GetLicenseComplete")
        dt = ds.Tables("usp_GetLicenseComplete")

        ' Only the first row is read. Each column is joined with "" so that DBNull becomes an
        ' empty string and a bit becomes "True" or "False". The typed properties then receive
        ' these strings through implicit conversion.
        If dt.Rows.Count > 0 Then
            License.Active = dt.Rows(0).Item("Active") & ""
            License.customerID = dt.Rows(0).Item("CustomerID") & ""
            License.Demo = dt.Rows(0).Item("Demo") & ""
            License.Demodays = dt.Rows(0).Item("DemoDays") & ""
            ' The demo dates come from columns named FirstUsed, LastUsed and ExpirationDate, whose
            ' names differ from the properties they fill.
            License.DemoFirstUsed = dt.Rows(0).Item("FirstUsed") & ""
            License.DemoLastUsed = dt.Rows(0).Item("LastUsed") & ""
            License.DemoExpirationDate = dt.Rows(0).Item("ExpirationDate") & ""
            License.Financing = dt.Rows(0).Item("Financing") & ""
            License.LastOnlineActivateAttempt = dt.Rows(0).Item("LastOnlineActivateAttempt") & ""
            License.Leasing = dt.Rows(0).Item("Leasing") & ""
            License.LicenseKey = dt.Rows(0).Item("LicenseKey") & ""
            License.LicenseValidThru = dt.Rows(0).Item("LicenseValidThru") & ""
            License.LocalKey = dt.Rows(0).Item("LocalKey") & ""
            License.Management = dt.Rows(0).Item("Management") & ""
            License.NumberOfLicenses = dt.Rows(0).Item("NumberofLicenses") & ""
            License.Sales = dt.Rows(0).Item("Sales") & ""
            License.SoftwareLevel = dt.Rows(0).Item("SoftwareLevel") & ""
            License.SystemInstallDate = dt.Rows(0).Item("SystemInstallDate") & ""
            License.LicenseSchema = dt.Rows(0).Item("LicenseSchema") & ""
            License.PaidInFull = dt.Rows(0).Item("PaidInFull") & ""

        End If


        Return License

    End Function

    ''' <summary>
    ''' Gets the software level
    ''' </summary>
    ''' <returns> FenriLio.Enums.eSoftwareLevel</returns>
    Public Function GetSoftwareLevel() As FenriLio.Enums.eSoftwareLevel
        Dim ds As DataSet = New DataSet
        Dim dt As DataTable = New DataTable


        SQL = "usp_GetSoftwareLevel"
        InitializeCommand()
        FillDataSet(ds, "usp_GetSoftwareLevel")
        dt = ds.Tables("usp_GetSoftwareLevel")

        ' The first row's SoftwareLevel text is converted implicitly to eSoftwareLevel, so it must
        ' be numeric text; for example "2" yields the member whose value is 2. With no rows the
        ' function ends without a Return and yields the enum's zero value.
        If dt.Rows.Count > 0 Then
            Return dt.Rows(0).Item("SoftwareLevel") & ""
        End If

    End Function
    
End Class
