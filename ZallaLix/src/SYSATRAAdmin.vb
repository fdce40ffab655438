' Reads and writes the application's administrator settings and runs database maintenance through
' the command helpers inherited from SYSATRABase. Each data method uses the same inherited state
' in the same order: assign a procedure name or statement to SQL, call InitializeCommand, add
' parameters, then either FillDataSet into a local DataSet or ExecuteStoredProcedure.
' GetAdminSettings and UpdateAdminSettings fan out to seven section pairs, and each pair maps one
' section object of clsAdmin to its own get and update procedure. Reads use only the first
' returned row, and a section object stays as constructed when no row comes back.
' GetAdminEmailSettings also decrypts the stored mail password and, when decryption fails, writes
' an encrypted copy back to the table.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports ZallaLix.SYSATRABase
Imports FenriLio

Imports RalneTo

Public Class SYSATRAAdmin
    Inherits SYSATRABase

    ''' <summary>
    ''' Company and Application go unchanged to the base constructor, which is where the connection
    ''' context used by every method here is set up.
    ''' </summary>
    Sub New(ByVal Company As String, _
            ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    ''' <summary>
    ''' Overloads hides the base Dispose with the same signature, and this one only forwards to it,
    ''' so any release logic lives in SYSATRABase.
    ''' </summary>
    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    Public Function CleanUpDB() As Boolean
        SQL = "usp_CleanUp"
        InitializeCommand()
        AddParameter("@AreYouSure", SqlDbType.Bit, 1, True)
        ExecuteStoredProcedure()
        CleanUpDB = True
    End Function

    ''' <summary>
    ''' Priority is only assigned when a row comes back, so an unknown PriorityUC returns Nothing,
    ''' whereas GetCategoryName returns an empty string in the same case.
    ''' </summary>
    Public Function GetPriorityName(ByVal PriorityUC As Integer) As String
        Dim ds As New DataSet
        Dim Priority As String

        SQL = "usp_GetPriorityName"
        InitializeCommand()
        AddParameter("@PriorityUC", SqlDbType.Int, 4, PriorityUC)
        ' The table name given to FillDataSet must match the name looked up below, because
        ' DataSet.Tables returns Nothing for an unknown name and the Rows access would then throw.
        FillDataSet(ds, "usp_GetPriorityName")

        If ds.Tables("usp_GetPriorityName").Rows.Count > 0 Then
            ' Concatenating with "" turns a DBNull column into an empty string instead of failing
            ' on the conversion.
            Priority = ds.Tables("usp_GetPriorityName").Rows(0).Item("Priority") & ""
        End If
        Return Priority
    End Function

    Public Function GetCategoryName(ByVal CategoryUC As Integer) As String
        Dim ds As New DataSet
        Dim CategoryName As String

        SQL = "usp_GetCategoryName"
        InitializeCommand()
        ' The parameter is named for the procedure (@AppointmentCategoryUC), not for the argument,
        ' so renaming it here would break the call.
        AddParameter("@AppointmentCategoryUC", SqlDbType.Int, 4, CategoryUC)
        FillDataSet(ds, "usp_GetCategoryName")

        If ds.Tables("usp_GetCategoryName").Rows.Count > 0 Then
            CategoryName = ds.Tables("usp_GetCategoryName").Rows(0).Item("CategoryName") & ""
        Else
            CategoryName = ""
        End If

        Return CategoryName
    End Function

    ''' <summary>
    ''' The password travels as a VarChar(50) parameter, so a longer value would not fit that
    ''' declared size. True is returned once the procedure call returns; errors arrive as
    ''' exceptions.
    ''' </summary>
    Public Function BackupDatabase(ByVal DBName As String, ByVal DBPath As String, ByVal Password As String) As Boolean
        SQL = "usp_DatabaseBackup"
        InitializeCommand()
        AddParameter("@DBName", SqlDbType.VarChar, 256, DBName)
        AddParameter("@DBPath", SqlDbType.VarChar, 256, DBPath)
        AddParameter("@Password", SqlDbType.VarChar, 50, Password)
        ExecuteStoredProcedure()
        BackupDatabase = True
    End Function

    Public Function RestoreDatabase(ByVal DBName As String, ByVal DBPath As String, ByVal password As String) As Boolean
        ' Unlike the other methods this does not set SQL or build parameters; the whole restore is
        ' delegated to the base class helper.
        ExecuteDatabaseRestore(DBName, DBPath, password)
        RestoreDatabase = True
    End Function

    ''' <summary>
    ''' Loads all seven sections, one database round trip each, in the order shown; loading the
    ''' email section may also write to the database when the stored password does not decrypt.
    ''' </summary>
    Public Function GetAdminSettings() As clsAdmin
        Dim NewAdmin As New clsAdmin

        NewAdmin.DealStatusAndApprovalSettings = GetAdminDealStatusAndApprovalSettings()
        NewAdmin.EmailSettings = GetAdminEmailSettings()
        NewAdmin.DealSettings = GetAdminDealSettings()
        NewAdmin.CompanySettings = GetAdminCompanySettings()
        NewAdmin.PropertySettings = GetAdminPropertySettings()
        NewAdmin.DocumentSettings = GetAdminDocumentSettings()
        NewAdmin.TeamSettings = GetAdminTeamSettings()
        GetAdminSettings = NewAdmin
    End Function

    ''' <summary>
    ''' Every section update is attempted even after one returns False, and success only records
    ''' that some section failed. An exception in any update stops the sequence, so sections earlier
    ''' in the list stay written while later ones are skipped.
    ''' </summary>
    Public Function UpdateAdminSettings(ByVal Admin As clsAdmin) As Boolean
        Dim success As Boolean = True
        If Not UpdateAdminDealStatusAndApprovalSettings(Admin.DealStatusAndApprovalSettings) Then success = False
        If Not UpdateAdminEmailSettings(Admin.EmailSettings) Then success = False
        If Not UpdateAdminDealSettings(Admin.DealSettings) Then success = False
        If Not UpdateAdminCompanySettings(Admin.CompanySettings) Then success = False
        If Not UpdateAdminPropertySettings(Admin.PropertySettings) Then success = False
        If Not UpdateAdminDocumentSettings(Admin.DocumentSettings) Then success = False
        If Not UpdateAdminTeamSettings(Admin.TeamSettings) Then success = False
        UpdateAdminSettings = success
    End Function

    Public Function GetAdminDealStatusAndApprovalSettings() As clsAdmin.clsDealStatusAndApprovalSettings

        Dim ds As New DataSet
        Dim NewAdmin As New clsAdmin.clsDealStatusAndApprovalSettings
        Dim AdminTable As DataTable

        'Get the Settings.
        SQL = "usp_GetAdminDealStatusAndApprovalSettings"
        InitializeCommand()
        FillDataSet(ds, "usp_GetAdminDealStatusAndApprovalSettings")

        ' The named table exists after FillDataSet, but it may be empty; only row 0 is read, and
        ' any further rows are ignored.
        AdminTable = ds.Tables("usp_GetAdminDealStatusAndApprovalSettings")

        'Populate the object from the data table
        If AdminTable.Rows.Count > 0 Then
            ' Each column passes through & "" so that NULL becomes an empty string; the object's
            ' property types then receive whatever conversion VB applies to that string.
            NewAdmin.BrokerageAutoStatusBidIncome = AdminTable.Rows(0).Item("BrokerageAutoStatusBidIncome") & ""
            NewAdmin.BrokerageAutoStatusBidReceived = AdminTable.Rows(0).Item("BrokerageAutoStatusBidReceived") & ""
            NewAdmin.BrokerageAutoStatusBidSelected = AdminTable.Rows(0).Item("BrokerageAutoStatusBidSelected") & ""
            NewAdmin.FinancingAutoStatusQuoteIncome = AdminTable.Rows(0).Item("FinancingAutoStatusQuoteIncome") & ""
            NewAdmin.FinancingAutoStatusQuoteReceived = AdminTable.Rows(0).Item("FinancingAutoStatusQuoteReceived") & ""
            NewAdmin.FinancingAutoStatusQuoteSelected = AdminTable.Rows(0).Item("FinancingAutoStatusQuoteSelected") & ""
            NewAdmin.LeasingAutoStatusOfferReceived = AdminTable.Rows(0).Item("LeasingAutoStatusOfferReceived") & ""
            NewAdmin.LeasingAutoStatusOfferSelected = AdminTable.Rows(0).Item("LeasingAutoStatusOfferSelected") & ""
            NewAdmin.EnableDealApproval = AdminTable.Rows(0).Item("EnableDealApproval") & ""
            NewAdmin.HideUnapprovedDeals = AdminTable.Rows(0).Item("HideUnapprovedDeals") & ""
            NewAdmin.ShowSetup = AdminTable.Rows(0).Item("ShowSetup") & ""
            NewAdmin.SendApprovalEmails = AdminTable.Rows(0).Item("SendApprovalEmails") & ""
            NewAdmin.FinancingFirstStatus = AdminTable.Rows(0).Item("FinancingFirstStatus") & ""
            NewAdmin.BrokerageFirstStatus = AdminTable.Rows(0).Item("BrokerageFirstStatus") & ""
            NewAdmin.LeasingFirstStatus = AdminTable.Rows(0).Item("LeasingFirstStatus") & ""
            NewAdmin.EnableNewBidNotification = AdminTable.Rows(0).Item("EnableNewBidNotification") & ""
            NewAdmin.EnableChangeBidNotification = AdminTable.Rows(0).Item("EnableChangeBidNotification") & ""
            NewAdmin.SendBidNotificationEmails = AdminTable.Rows(0).Item("SendBidNotificationEmails") & ""
        End If

        GetAdminDealStatusAndApprovalSettings = NewAdmin
    End Function

    Public Function UpdateAdminDealStatusAndApprovalSettings(ByVal Admin As clsAdmin.clsDealStatusAndApprovalSettings) As Boolean

        SQL = "usp_UpdateAdminDealStatusAndApprovalSettings"
        InitializeCommand()
        ' The eight auto-status values are sent as Int parameters but go through
        ' SqlFormatCharValue, while the three FirstStatus values below use SqlFormatNumberValue
        ' with True and -1; keep each field on the formatter it uses now, since the two paths may
        ' treat empty input differently.
        AddParameter("@BrokerageAutoStatusBidIncome", SqlDbType.Int, 4, SqlFormatCharValue(Admin.BrokerageAutoStatusBidIncome))
        AddParameter("@BrokerageAutoStatusBidReceived", SqlDbType.Int, 4, SqlFormatCharValue(Admin.BrokerageAutoStatusBidReceived))
        AddParameter("@BrokerageAutoStatusBidSelected", SqlDbType.Int, 4, SqlFormatCharValue(Admin.BrokerageAutoStatusBidSelected))
        AddParameter("@FinancingAutoStatusQuoteIncome", SqlDbType.Int, 4, SqlFormatCharValue(Admin.FinancingAutoStatusQuoteIncome))
        AddParameter("@FinancingAutoStatusQuoteReceived", SqlDbType.Int, 4, SqlFormatCharValue(Admin.FinancingAutoStatusQuoteReceived))
        AddParameter("@FinancingAutoStatusQuoteSelected", SqlDbType.Int, 4, SqlFormatCharValue(Admin.FinancingAutoStatusQuoteSelected))
        AddParameter("@LeasingAutoStatusOfferReceived", SqlDbType.Int, 4, SqlFormatCharValue(Admin.LeasingAutoStatusOfferReceived))
        AddParameter("@LeasingAutoStatusOfferSelected", SqlDbType.Int, 4, SqlFormatCharValue(Admin.LeasingAutoStatusOfferSelected))
        ' Every bit flag uses SqlFormatBooleanValue with False as its second argument, matching
        ' how the other section updates format their flags.
        AddParameter("@EnableDealApproval", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.EnableDealApproval, False))
        AddParameter("@HideUnapprovedDeals", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.HideUnapprovedDeals, False))
        AddParameter("@ShowSetup", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.ShowSetup, False))
        AddParameter("@SendApprovalEmails", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.SendApprovalEmails, False))
        AddParameter("@FinancingFirstStatus", SqlDbType.Int, 4, SqlFormatNumberValue(Admin.FinancingFirstStatus, True, -1))
        AddParameter("@BrokerageFirstStatus", SqlDbType.Int, 4, SqlFormatNumberValue(Admin.BrokerageFirstStatus, True, -1))
        AddParameter("@LeasingFirstStatus", SqlDbType.Int, 4, SqlFormatNumberValue(Admin.LeasingFirstStatus, True, -1))
        AddParameter("@EnableNewBidNotification", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.EnableNewBidNotification, False))
        AddParameter("@EnableChangeBidNotification", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.EnableChangeBidNotification, False))
        AddParameter("@SendBidNotificationEmails", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.SendBidNotificationEmails, False))
        ' All eighteen parameters must be added before this call, in one InitializeCommand cycle;
        ' adding one after the call would not reach this execution.
        ExecuteStoredProcedure()

        UpdateAdminDealStatusAndApprovalSettings = True

    End Function

    Public Function GetAdminEmailSettings() As clsAdmin.clsEmailSettings

        ' The crypto object is created even when no row comes back, but it is only used for the
        ' password column.
        Dim crypto As New RalneTo.SRCCrypto

        Dim ds As New DataSet
        Dim NewEmail As New clsAdmin.clsEmailSettings
        Dim EmailTable As DataTable

        'Get the Settings.
        SQL = "usp_GetAdminEmailSettings"
        InitializeCommand()
        FillDataSet(ds, "usp_GetAdminEmailSettings")

        EmailTable = ds.Tables("usp_GetAdminEmailSettings")
        'Populate the object from the data table
        If EmailTable.Rows.Count > 0 Then
            ' These columns go through CInt, CLng and CBool directly rather than & "", so a NULL
            ' in any of them throws an InvalidCastException instead of defaulting.
            NewEmail.SystemNotifications = CInt(EmailTable.Rows(0).Item("SystemNotifications"))
            NewEmail.ExternalEmails = CInt(EmailTable.Rows(0).Item("ExternalEmails"))
            NewEmail.EmailServerHostName = EmailTable.Rows(0).Item("EmailServerHostName") & ""
            NewEmail.ServerPortNumber = CLng(EmailTable.Rows(0).Item("ServerPortNumber"))
            NewEmail.DefaultEmailAddress = EmailTable.Rows(0).Item("DefaultEmailAddress") & ""
            NewEmail.RequiresAuthentication = CBool(EmailTable.Rows(0).Item("RequiresAuthentication"))
            NewEmail.SSL = CBool(EmailTable.Rows(0).Item("SSL"))
            NewEmail.UserName = EmailTable.Rows(0).Item("UserName") & ""
            ' Decrypt is tried on the stored value first; a CryptographicException is taken to
            ' mean the column holds plain text.
            Try
                NewEmail.UserPassword = crypto.Decrypt(EmailTable.Rows(0).Item("UserPassword") & "") & ""
            Catch xx As System.Security.Cryptography.CryptographicException
                ' Example: if the column holds abc and Decrypt throws, the caller still gets abc,
                ' and the column is rewritten with Encrypt("abc"), so the next read passes the
                ' encrypted form to Decrypt instead of the plain text.
                Dim PlainTextPassword As String
                PlainTextPassword = EmailTable.Rows(0).Item("UserPassword") & ""
                NewEmail.UserPassword = PlainTextPassword
                ' This overwrites the SQL field with a plain UPDATE statement that has no WHERE
                ' clause, so every row of tblAdminEmailSettings gets the new value. The DataSet is
                ' already filled, so the reads after this block are not affected.
                SQL = "UPDATE tblAdminEmailSettings SET UserPassword = @UserPassword"
                InitializeCommand()
                AddParameter("@UserPassword", SqlDbType.VarChar, 100, crypto.Encrypt(PlainTextPassword & ""))
                ExecuteStoredProcedure()
            End Try
            ' ExternalUserEmailLogin is read after the Try block, so it is set whether or not the
            ' password had to be re-encrypted.
            NewEmail.ExternalUserEmailLogin = CInt(EmailTable.Rows(0).Item("ExternalUserEmailLogin"))
        End If

        GetAdminEmailSettings = NewEmail
    End Function

    Public Function UpdateAdminEmailSettings(ByVal Email As clsAdmin.clsEmailSettings) As Boolean

        SQL = "usp_UpdateAdminEmailSettings"
        InitializeCommand()
        ' CStr(CInt(...)) turns the value into its integer text, for example 2 becomes "2", before
        ' SqlFormatCharValue sees it.
        AddParameter("@SystemNotifications", SqlDbType.Int, 4, SqlFormatCharValue(CStr(CInt(Email.SystemNotifications))))
        AddParameter("@ExternalEmails", SqlDbType.Int, 4, SqlFormatCharValue(CStr(CInt(Email.ExternalEmails))))
        AddParameter("@EmailServerHostName", SqlDbType.VarChar, 100, SqlFormatCharValue(Email.EmailServerHostName))
        AddParameter("@ServerPortNumber", SqlDbType.Int, 4, SqlFormatCharValue(CStr(Email.ServerPortNumber)))
        AddParameter("@DefaultEmailAddress", SqlDbType.VarChar, 100, SqlFormatCharValue(Email.DefaultEmailAddress))
        ' CStr of a Boolean gives "True" or "False", and that text is what reaches
        ' SqlFormatCharValue for these two Bit parameters.
        AddParameter("@RequiresAuthentication", SqlDbType.Bit, 1, SqlFormatCharValue(CStr(Email.RequiresAuthentication)))
        AddParameter("@SSL", SqlDbType.Bit, 1, SqlFormatCharValue(CStr(Email.SSL)))
        AddParameter("@UserName", SqlDbType.VarChar, 100, SqlFormatCharValue(Email.UserName))
        ' The password goes through SqlFormatCharValue only; GetAdminEmailSettings is the only
        ' method in this class that calls Encrypt or Decrypt.
        AddParameter("@UserPassword", SqlDbType.VarChar, 100, SqlFormatCharValue(Email.UserPassword))
        AddParameter("@ExternalUserEmailLogin", SqlDbType.Int, 4, SqlFormatCharValue(CStr(CInt(Email.ExternalUserEmailLogin))))
        ExecuteStoredProcedure()

        UpdateAdminEmailSettings = True

    End Function

    Public Function GetAdminDealSettings() As clsAdmin.clsDealSettings

        Dim ds As New DataSet
        Dim NewAdmin As New clsAdmin.clsDealSettings
        Dim AdminTable As DataTable

        'Get the Settings.
        SQL = "usp_GetAdminDealSettings"
        InitializeCommand()
        FillDataSet(ds, "usp_GetAdminDealSettings")

        AdminTable = ds.Tables("usp_GetAdminDealSettings")
        'Populate the object from the data table
        If AdminTable.Rows.Count > 0 Then
            ' Only FileNumberType is read, and an empty result leaves it at the value the new
            ' clsDealSettings starts with.
            NewAdmin.FileNumberType = AdminTable.Rows(0).Item("FileNumberType") & ""
        End If

        GetAdminDealSettings = NewAdmin
    End Function

    Public Function UpdateAdminDealSettings(ByVal Admin As clsAdmin.clsDealSettings) As Boolean

        SQL = "usp_UpdateAdminDealSettings"
        InitializeCommand()
        ' FileNumberType is declared Int but formatted as character data, like the auto-status
        ' fields of the deal status section.
        AddParameter("@FileNumberType", SqlDbType.Int, 4, SqlFormatCharValue(Admin.FileNumberType))
        ExecuteStoredProcedure()

        UpdateAdminDealSettings = True

    End Function

    Public Function GetAdminCompanySettings() As clsAdmin.clsCompanySettings

        Dim ds As New DataSet
        Dim NewAdmin As New clsAdmin.clsCompanySettings
        Dim AdminTable As DataTable

        'Get the Settings.
        SQL = "usp_GetAdminCompanySettings"
        InitializeCommand()
        FillDataSet(ds, "usp_GetAdminCompanySettings")

        AdminTable = ds.Tables("usp_GetAdminCompanySettings")
        'Populate the object from the data table
        If AdminTable.Rows.Count > 0 Then
            ' All three flags come from the first row only; NULL columns become empty strings.
            NewAdmin.LogoOnReports = AdminTable.Rows(0).Item("LogoOnReports") & ""
            NewAdmin.PrivateContacts = AdminTable.Rows(0).Item("PrivateContacts") & ""
            NewAdmin.PrivateProperties = AdminTable.Rows(0).Item("PrivateProperties") & ""
        End If

        GetAdminCompanySettings = NewAdmin

    End Function

    Public Function UpdateAdminCompanySettings(ByVal Admin As clsAdmin.clsCompanySettings) As Boolean
        SQL = "usp_UpdateAdminCompanySettings"
        InitializeCommand()
        ' Each flag is formatted with SqlFormatBooleanValue and a False second argument before it
        ' goes out as a one-bit parameter.
        AddParameter("@LogoOnReports", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.LogoOnReports, False))
        AddParameter("@PrivateContacts", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.PrivateContacts, False))
        AddParameter("@PrivateProperties", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.PrivateProperties, False))
        ExecuteStoredProcedure()

        UpdateAdminCompanySettings = True
    End Function


    Public Function GetAdminPropertySettings() As clsAdmin.clsPropertySettings

        Dim ds As New DataSet
        Dim NewAdmin As New clsAdmin.clsPropertySettings
        Dim AdminTable As DataTable

        'Get the Settings.
        SQL = "usp_GetAdminPropertySettings"
        InitializeCommand()
        FillDataSet(ds, "usp_GetAdminPropertySettings")

        AdminTable = ds.Tables("usp_GetAdminPropertySettings")
        'Populate the object from the data table
        If AdminTable.Rows.Count > 0 Then
            ' Both property flags are read from row 0; with no row both keep the defaults of the
            ' new object.
            NewAdmin.PropertyUnitsVisibleOnMainScreen = AdminTable.Rows(0).Item("PropertyUnitsVisibleOnMainScreen") & ""
            NewAdmin.AddRentRollTenantToAddressBook = AdminTable.Rows(0).Item("AddRentRollTenantToAddressBook") & ""
        End If

        GetAdminPropertySettings = NewAdmin

    End Function

    Public Function UpdateAdminPropertySettings(ByVal Admin As clsAdmin.clsPropertySettings) As Boolean
        SQL = "usp_UpdateAdminPropertySettings"
        InitializeCommand()
        ' Only two parameters are added, so the procedure receives nothing for any other property
        ' setting.
        AddParameter("@PropertyUnitsVisibleOnMainScreen", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.PropertyUnitsVisibleOnMainScreen, False))
        AddParameter("@AddRentRollTenantToAddressBook", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.AddRentRollTenantToAddressBook, False))
        ExecuteStoredProcedure()
        UpdateAdminPropertySettings = True
    End Function

    Public Function GetAdminDocumentSettings() As clsAdmin.clsDocumentSettings

        Dim ds As New DataSet
        Dim NewAdmin As New clsAdmin.clsDocumentSettings
        Dim AdminTable As DataTable

        SQL = "usp_GetAdminDocumentSettings"
        InitializeCommand()
        FillDataSet(ds, "usp_GetAdminDocumentSettings")

        AdminTable = ds.Tables("usp_GetAdminDocumentSettings")
        'Populate the object from the data table
        If AdminTable.Rows.Count > 0 Then
            ' LoadDocumentsGridBySearch is read from a column of that same name, while the update
            ' below sends it under a shorter parameter name.
            NewAdmin.PromptToChooseLocation = AdminTable.Rows(0).Item("PromptToChooseLocation") & ""
            NewAdmin.LoadDocumentsGridBySearch = AdminTable.Rows(0).Item("LoadDocumentsGridBySearch") & ""
        End If

        GetAdminDocumentSettings = NewAdmin
    End Function

    Public Function UpdateAdminDocumentSettings(ByVal Admin As clsAdmin.clsDocumentSettings) As Boolean

        SQL = "usp_UpdateAdminDocumentSettings"
        InitializeCommand()
        AddParameter("@PromptToChooseLocation", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.PromptToChooseLocation, False))
        ' The parameter name must match the procedure's @LoadDocsBySearch, not the property or
        ' column name, or the call will fail.
        AddParameter("@LoadDocsBySearch", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.LoadDocumentsGridBySearch, False))
        ExecuteStoredProcedure()

        UpdateAdminDocumentSettings = True
    End Function

    Public Function GetAdminTeamSettings() As clsAdmin.clsTeamSettings

        Dim ds As New DataSet
        Dim NewAdmin As New clsAdmin.clsTeamSettings
        Dim AdminTable As DataTable

        'Get the Settings.
        SQL = "usp_GetAdminTeamSettings"
        InitializeCommand()
        FillDataSet(ds, "usp_GetAdminTeamSettings")

        AdminTable = ds.Tables("usp_GetAdminTeamSettings")
        'Populate the object from the data table
        If AdminTable.Rows.Count > 0 Then
            ' Team flags follow the same first-row, NULL-to-empty pattern as the other sections.
            NewAdmin.EnableTeams = AdminTable.Rows(0).Item("EnableTeams") & ""
            NewAdmin.FilterByTeams = AdminTable.Rows(0).Item("FilterByTeams") & ""
            NewAdmin.AllowManyTeams = AdminTable.Rows(0).Item("AllowManyTeams") & ""
        End If

        GetAdminTeamSettings = NewAdmin

    End Function

    Public Function UpdateAdminTeamSettings(ByVal Admin As clsAdmin.clsTeamSettings) As Boolean

        SQL = "usp_UpdateAdminTeamSettings"
        InitializeCommand()
        ' The three team flags are sent together in a single call, so a caller that changes one
        ' flag must supply the other two as well, or they are sent in whatever state the object
        ' holds.
        AddParameter("@EnableTeams", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.EnableTeams, False))
        AddParameter("@FilterByTeams", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.FilterByTeams, False))
        AddParameter("@AllowManyTeams", SqlDbType.Bit, 1, SqlFormatBooleanValue(Admin.AllowManyTeams, False))
        ExecuteStoredProcedure()

        ' Like every section update, this reports True once ExecuteStoredProcedure returns, which
        ' is why UpdateAdminSettings only sees failures as exceptions.
        UpdateAdminTeamSettings = True

    End Function

End Class
