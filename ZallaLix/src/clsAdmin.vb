' Groups seven sets of administrator settings under one object, and each set is a nested class
' with its own load and save methods. Every load or save builds a new SYSATRAAdmin data-access
' object with the same two fixed constructor arguments and passes or receives a whole settings
' object, so no connection or cache is shared between calls. GetAllAdminSettingsFromDb replaces
' each group with the object the data layer returns, while each group's GetSettingsFromDb copies
' fetched values into the existing instance instead. Several groups store Boolean or enum values
' but expose them as strings and convert them on every get and set. The email group encrypts its
' password only for the length of a save.
Imports RalneTo

Public Class clsAdmin

    ''' <summary>
    ''' All seven references start as Nothing. They are filled by GetAllAdminSettingsFromDb or by
    ''' assigning the properties, and SaveAllAdminSettingsToDb needs every one of them set.
    ''' </summary>
    Private m_DealStatusAndApprovalSettings As clsDealStatusAndApprovalSettings
    Private m_EmailSettings As clsEmailSettings
    Private m_DealSettings As clsDealSettings
    Private m_CompanySettings As clsCompanySettings
    Private m_PropertySettings As clsPropertySettings
    Private m_DocumentSettings As clsDocumentSettings
    Private m_TeamSettings As clsTeamSettings

    Public Sub New()
    End Sub

    Public Sub Dispose()
    End Sub

    Public Property DealStatusAndApprovalSettings() As clsDealStatusAndApprovalSettings
        Get
            Return m_DealStatusAndApprovalSettings
        End Get
        Set(ByVal Value As clsDealStatusAndApprovalSettings)
            m_DealStatusAndApprovalSettings = Value
        End Set
    End Property

    Public Property EmailSettings() As clsEmailSettings
        Get
            Return m_EmailSettings
        End Get
        Set(ByVal Value As clsEmailSettings)
            m_EmailSettings = Value
        End Set
    End Property

    Public Property DealSettings() As clsDealSettings
        Get
            Return m_DealSettings
        End Get
        Set(ByVal Value As clsDealSettings)
            m_DealSettings = Value
        End Set
    End Property

    Public Property CompanySettings() As clsCompanySettings
        Get
            Return m_CompanySettings
        End Get
        Set(ByVal Value As clsCompanySettings)
            m_CompanySettings = Value
        End Set
    End Property

    Public Property PropertySettings() As clsPropertySettings
        Get
            Return m_PropertySettings
        End Get
        Set(ByVal Value As clsPropertySettings)
            m_PropertySettings = Value
        End Set
    End Property

    Public Property DocumentSettings() As clsDocumentSettings
        Get
            Return m_DocumentSettings
        End Get
        Set(ByVal Value As clsDocumentSettings)
            m_DocumentSettings = Value
        End Set
    End Property

    Public Property TeamSettings() As clsTeamSettings
        Get
            Return m_TeamSettings
        End Get
        Set(ByVal Value As clsTeamSettings)
            m_TeamSettings = Value
        End Set
    End Property

    ''' <summary>
    ''' Saves every group in a fixed order and keeps going after a failure, so one failed save does
    ''' not stop the rest. Example: if only the email save returns False, the other six still run
    ''' and the result is False. A group left Nothing raises a NullReferenceException at its call,
    ''' and the groups after it are then not saved.
    ''' </summary>
    Public Function SaveAllAdminSettingsToDb() As Boolean
        Dim blnSuccessful As Boolean

        blnSuccessful = True

        ' Each result is tested in its own If rather than chained with AndAlso, which would skip
        ' every later save once one had failed.
        If Me.DealStatusAndApprovalSettings.SaveSettingsToDb = False Then
            blnSuccessful = False
        End If

        If Me.EmailSettings.SaveSettingsToDb = False Then
            blnSuccessful = False
        End If

        If Me.DealSettings.SaveSettingsToDb = False Then
            blnSuccessful = False
        End If

        If Me.CompanySettings.SaveSettingsToDb = False Then
            blnSuccessful = False
        End If

        If Me.PropertySettings.SaveSettingsToDb = False Then
            blnSuccessful = False
        End If

        If Me.DocumentSettings.SaveSettingsToDb = False Then
            blnSuccessful = False
        End If

        If Me.TeamSettings.SaveSettingsToDb = False Then
            blnSuccessful = False
        End If

        Return blnSuccessful
    End Function

    ''' <summary>
    ''' One data-access object serves all seven fetches. Each group is cleared before its fetch, so
    ''' if a fetch throws, that group is left Nothing instead of keeping its previous object, and
    ''' the groups after it keep their old values. The method returns True whenever it finishes; a
    ''' failure shows only as an exception or as whatever a fetch itself returns.
    ''' </summary>
    Public Function GetAllAdminSettingsFromDb() As Boolean
        Dim da As SYSATRAAdmin

        da = New SYSATRAAdmin("TalneVio LLC", "TalneVio")
        Me.DealStatusAndApprovalSettings = Nothing
        Me.DealStatusAndApprovalSettings = da.GetAdminDealStatusAndApprovalSettings()

        Me.EmailSettings = Nothing
        Me.EmailSettings = da.GetAdminEmailSettings()

        Me.DealSettings = Nothing
        Me.DealSettings = da.GetAdminDealSettings()

        Me.CompanySettings = Nothing
        Me.CompanySettings = da.GetAdminCompanySettings()

        Me.PropertySettings = Nothing
        Me.PropertySettings = da.GetAdminPropertySettings()

        Me.DocumentSettings = Nothing
        Me.DocumentSettings = da.GetAdminDocumentSettings()



        Me.TeamSettings = Nothing
        Me.TeamSettings = da.GetAdminTeamSettings()

        GetAllAdminSettingsFromDb = True

    End Function

    ''' <summary>
    ''' Every setting here, including the Enable, Hide, Show and Send flags, is held as an unparsed
    ''' string, unlike the later groups, which convert their flags to Boolean.
    ''' </summary>
    Public Class clsDealStatusAndApprovalSettings
        Private m_FinancingAutoStatusQuoteReceived As String
        Private m_FinancingAutoStatusQuoteSelected As String
        Private m_FinancingAutoStatusQuoteIncome As String
        Private m_BrokerageAutoStatusBidReceived As String
        Private m_BrokerageAutoStatusBidSelected As String
        Private m_BrokerageAutoStatusBidIncome As String
        Private m_LeasingAutoStatusOfferReceived As String
        Private m_LeasingAutoStatusOfferSelected As String
        Private m_EnableDealApproval As String
        Private m_HideUnapprovedDeals As String
        Private m_ShowSetup As String
        Private m_SendApprovalEmails As String
        Private m_FinancingFirstStatus As String
        Private m_BrokerageFirstStatus As String
        Private m_LeasingFirstStatus As String

        Private m_EnableNewBidNotification As String
        Private m_EnableChangeBidNotification As String
        Private m_SendBidNotificationEmails As String

        Public Sub New()
        End Sub

        Public Property FinancingAutoStatusQuoteReceived() As String
            Get
                Return m_FinancingAutoStatusQuoteReceived
            End Get
            Set(ByVal Value As String)
                m_FinancingAutoStatusQuoteReceived = Value
            End Set
        End Property

        Public Property FinancingAutoStatusQuoteSelected() As String
            Get
                Return m_FinancingAutoStatusQuoteSelected
            End Get
            Set(ByVal Value As String)
                m_FinancingAutoStatusQuoteSelected = Value
            End Set
        End Property

        Public Property FinancingAutoStatusQuoteIncome() As String
            Get
                Return m_FinancingAutoStatusQuoteIncome
            End Get
            Set(ByVal Value As String)
                m_FinancingAutoStatusQuoteIncome = Value
            End Set
        End Property

        Public Property BrokerageAutoStatusBidReceived() As String
            Get
                Return m_BrokerageAutoStatusBidReceived
            End Get
            Set(ByVal Value As String)
                m_BrokerageAutoStatusBidReceived = Value
            End Set
        End Property

        Public Property BrokerageAutoStatusBidSelected() As String
            Get
                Return m_BrokerageAutoStatusBidSelected
            End Get
            Set(ByVal Value As String)
                m_BrokerageAutoStatusBidSelected = Value
            End Set
        End Property

        Public Property BrokerageAutoStatusBidIncome() As String
            Get
                Return m_BrokerageAutoStatusBidIncome
            End Get
            Set(ByVal Value As String)
                m_BrokerageAutoStatusBidIncome = Value
            End Set
        End Property

        Public Property LeasingAutoStatusOfferReceived() As String
            Get
                Return m_LeasingAutoStatusOfferReceived
            End Get
            Set(ByVal Value As String)
                m_LeasingAutoStatusOfferReceived = Value
            End Set
        End Property

        Public Property LeasingAutoStatusOfferSelected() As String
            Get
                Return m_LeasingAutoStatusOfferSelected
            End Get
            Set(ByVal Value As String)
                m_LeasingAutoStatusOfferSelected = Value
            End Set
        End Property

        Public Property EnableDealApproval() As String
            Get
                Return m_EnableDealApproval
            End Get
            Set(ByVal Value As String)
                m_EnableDealApproval = Value
            End Set
        End Property

        Public Property HideUnapprovedDeals() As String
            Get
                Return m_HideUnapprovedDeals
            End Get
            Set(ByVal Value As String)
                m_HideUnapprovedDeals = Value
            End Set
        End Property

        Public Property ShowSetup() As String
            Get
                Return m_ShowSetup
            End Get
            Set(ByVal Value As String)
                m_ShowSetup = Value
            End Set
        End Property

        Public Property SendApprovalEmails() As String
            Get
                Return m_SendApprovalEmails
            End Get
            Set(ByVal Value As String)
                m_SendApprovalEmails = Value
            End Set
        End Property

        Public Property FinancingFirstStatus() As String
            Get
                Return m_FinancingFirstStatus
            End Get
            Set(ByVal Value As String)
                m_FinancingFirstStatus = Value
            End Set
        End Property

        Public Property BrokerageFirstStatus() As String
            Get
                Return m_BrokerageFirstStatus
            End Get
            Set(ByVal Value As String)
                m_BrokerageFirstStatus = Value
            End Set
        End Property

        Public Property LeasingFirstStatus() As String
            Get
                Return m_LeasingFirstStatus
            End Get
            Set(ByVal Value As String)
                m_LeasingFirstStatus = Value
            End Set
        End Property

        Public Property EnableNewBidNotification() As String
            Get
                Return m_EnableNewBidNotification
            End Get
            Set(ByVal Value As String)
                m_EnableNewBidNotification = Value
            End Set
        End Property


        Public Property EnableChangeBidNotification() As String
            Get
                Return m_EnableChangeBidNotification
            End Get
            Set(ByVal Value As String)
                m_EnableChangeBidNotification = Value
            End Set
        End Property


        Public Property SendBidNotificationEmails() As String
            Get
                Return m_SendBidNotificationEmails
            End Get
            Set(ByVal Value As String)
                m_SendBidNotificationEmails = Value
            End Set
        End Property

        ''' <summary>
        ''' Hands the whole object to the data layer and returns its success flag unchanged.
        ''' </summary>
        Public Function SaveSettingsToDb() As Boolean
            Dim da As SYSATRAAdmin

            da = New SYSATRAAdmin("TalneVio LLC", "TalneVio")

            Return da.UpdateAdminDealStatusAndApprovalSettings(Me)
        End Function

        ''' <summary>
        ''' Copies the fetched values into this instance field by field instead of replacing it, so
        ''' any other code holding a reference to this object sees the new values. If the fetch
        ''' returned Nothing, the first copy would raise a NullReferenceException.
        ''' </summary>
        Public Function GetSettingsFromDb() As Boolean
            Dim oAdmin As clsAdmin.clsDealStatusAndApprovalSettings
            Dim da As New SYSATRAAdmin("TalneVio LLC", "TalneVio")

            oAdmin = da.GetAdminDealStatusAndApprovalSettings

            BrokerageAutoStatusBidIncome = oAdmin.BrokerageAutoStatusBidIncome
            BrokerageAutoStatusBidReceived = oAdmin.BrokerageAutoStatusBidReceived
            BrokerageAutoStatusBidSelected = oAdmin.BrokerageAutoStatusBidSelected

            EnableDealApproval = oAdmin.EnableDealApproval

            FinancingAutoStatusQuoteIncome = oAdmin.FinancingAutoStatusQuoteIncome
            FinancingAutoStatusQuoteReceived = oAdmin.FinancingAutoStatusQuoteReceived
            FinancingAutoStatusQuoteSelected = oAdmin.FinancingAutoStatusQuoteSelected

            HideUnapprovedDeals = oAdmin.HideUnapprovedDeals

            LeasingAutoStatusOfferReceived = oAdmin.LeasingAutoStatusOfferReceived
            LeasingAutoStatusOfferSelected = oAdmin.LeasingAutoStatusOfferSelected

            ShowSetup = oAdmin.ShowSetup
            SendApprovalEmails = oAdmin.SendApprovalEmails

            ' Appending an empty string turns Nothing into a zero-length string, so these six
            ' settings are never Nothing after a load. The fields copied above are assigned as
            ' fetched and may still be Nothing.
            FinancingFirstStatus = oAdmin.FinancingFirstStatus & ""
            BrokerageFirstStatus = oAdmin.BrokerageFirstStatus & ""
            LeasingFirstStatus = oAdmin.LeasingFirstStatus & ""

            EnableNewBidNotification = oAdmin.EnableNewBidNotification & ""
            EnableChangeBidNotification = oAdmin.EnableChangeBidNotification & ""
            SendBidNotificationEmails = oAdmin.SendBidNotificationEmails & ""

            oAdmin = Nothing
            da = Nothing
        End Function

    End Class

    ''' <summary>
    ''' Holds the mail server details and the choices among the three option enums. UserPassword
    ''' holds the readable value in memory; only the stored copy is encrypted, through the save and
    ''' load methods below.
    ''' </summary>
    Public Class clsEmailSettings
        Private m_SystemNotifications As eSysNotificationOptions
        Private m_ExternalEmails As eExternalEmailOptions

        Private m_EmailServerHostName As String
        Private m_ServerPortNumber As Long
        Private m_DefaultEmailAddress As String
        Private m_RequiresAuthentication As Boolean
        Private m_SSL As Boolean
        Private m_UserName As String
        Private m_UserPassword As String
        Private m_ExternalUserEmailLogin As eExternalUserEmailLogin

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Members of these enums take the values 0, 1 and so on in declaration order, so
        ''' reordering or inserting members changes the meaning of any stored number.
        ''' </summary>
        Public Enum eSysNotificationOptions
            eTalneVio
            eMyCompany
        End Enum

        Public Enum eExternalEmailOptions
            eTalneVio
            eCompany
            eOutlook
        End Enum

        Public Enum eExternalUserEmailLogin
            eAdminLoginInfo
            eUserLoginInfo
        End Enum

        Public Property SystemNotifications() As eSysNotificationOptions
            Get
                Return m_SystemNotifications
            End Get
            Set(ByVal Value As eSysNotificationOptions)
                m_SystemNotifications = Value
            End Set
        End Property

        Public Property ExternalEmails() As eExternalEmailOptions
            Get
                Return m_ExternalEmails
            End Get
            Set(ByVal Value As eExternalEmailOptions)
                m_ExternalEmails = Value
            End Set
        End Property

        Public Property EmailServerHostName() As String
            Get
                Return m_EmailServerHostName
            End Get
            Set(ByVal Value As String)
                m_EmailServerHostName = Value
            End Set
        End Property

        Public Property ServerPortNumber() As Long
            Get
                Return m_ServerPortNumber
            End Get
            Set(ByVal Value As Long)
                m_ServerPortNumber = Value
            End Set
        End Property

        Public Property DefaultEmailAddress() As String
            Get
                Return m_DefaultEmailAddress
            End Get
            Set(ByVal Value As String)
                m_DefaultEmailAddress = Value
            End Set
        End Property


        Public Property RequiresAuthentication() As Boolean
            Get
                Return m_RequiresAuthentication
            End Get
            Set(ByVal Value As Boolean)
                m_RequiresAuthentication = Value
            End Set
        End Property

        Public Property SSL() As Boolean
            Get
                Return m_SSL
            End Get
            Set(ByVal Value As Boolean)
                m_SSL = Value
            End Set
        End Property

        Public Property UserName() As String
            Get
                Return m_UserName
            End Get
            Set(ByVal Value As String)
                m_UserName = Value
            End Set
        End Property

        Public Property UserPassword() As String
            Get
                Return m_UserPassword
            End Get
            Set(ByVal Value As String)
                m_UserPassword = Value
            End Set
        End Property

        Public Property ExternalUserEmailLogin() As eExternalUserEmailLogin
            Get
                Return m_ExternalUserEmailLogin
            End Get
            Set(ByVal Value As eExternalUserEmailLogin)
                m_ExternalUserEmailLogin = Value
            End Set
        End Property

        ''' <summary>
        ''' Replaces UserPassword with its encrypted form only long enough for the data layer to
        ''' read it, because the update receives this object itself rather than separate values.
        ''' </summary>
        Public Function SaveSettingsToDb() As Boolean
            Dim da As SYSATRAAdmin
            Dim blnReturn As Boolean
            Dim strPassword As String
            Dim oCrypto As New SRCCrypto

            da = New SYSATRAAdmin("TalneVio LLC", "TalneVio")

            strPassword = UserPassword
            Try
                UserPassword = oCrypto.Encrypt(UserPassword)
                blnReturn = da.UpdateAdminEmailSettings(Me)
            Finally
                ' Runs even if encryption or the update throws, so the in-memory password always
                ' returns to its readable form, and a second save does not encrypt an already
                ' encrypted value.
                UserPassword = strPassword
            End Try

            Return blnReturn
        End Function

        ''' <summary>
        ''' Reverses the save: the stored password arrives encrypted and is decrypted here, so
        ''' UserPassword again holds the text that was saved. The other fields are copied as
        ''' fetched.
        ''' </summary>
        Public Function GetSettingsFromDb() As Boolean
            Dim oAdmin As clsAdmin.clsEmailSettings
            Dim da As New SYSATRAAdmin("TalneVio LLC", "TalneVio")
            Dim oCrypto As New SRCCrypto

            oAdmin = da.GetAdminEmailSettings

            DefaultEmailAddress = oAdmin.DefaultEmailAddress
            EmailServerHostName = oAdmin.EmailServerHostName
            ExternalEmails = oAdmin.ExternalEmails
            RequiresAuthentication = oAdmin.RequiresAuthentication
            SSL = oAdmin.SSL
            ServerPortNumber = oAdmin.ServerPortNumber
            SystemNotifications = oAdmin.SystemNotifications
            UserName = oAdmin.UserName
            UserPassword = oCrypto.Decrypt(oAdmin.UserPassword)
            ExternalUserEmailLogin = oAdmin.ExternalUserEmailLogin

            oAdmin = Nothing
            da = Nothing
        End Function

    End Class

    Public Class clsDealSettings
        Private m_FileNumberType As eFileNumberType

        ''' <summary>
        ''' eRegularIncrement, ePropClassification and eAny take the values 0, 1 and 2, and those
        ''' numbers are what the string property exchanges.
        ''' </summary>
        Public Enum eFileNumberType
            eRegularIncrement
            ePropClassification
            eAny
        End Enum

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Exposes the enum as its number in string form, because converting an enum to String
        ''' yields its underlying value, so eAny reads back as "2". The setter parses the string as
        ''' an Integer and casts it, so "1" becomes ePropClassification. A non-numeric string throws
        ''' InvalidCastException, and an out-of-range number such as "7" is stored without error
        ''' because enum casts are not checked.
        ''' </summary>
        Public Property FileNumberType() As String
            Get
                Return CType(m_FileNumberType, String)
            End Get
            Set(ByVal Value As String)
                m_FileNumberType = CType(CType(Value, Integer), eFileNumberType)
            End Set
        End Property

        Public Function SaveSettingsToDb() As Boolean
            Dim da As SYSATRAAdmin

            da = New SYSATRAAdmin("TalneVio LLC", "TalneVio")

            Return da.UpdateAdminDealSettings(Me)
        End Function

        ''' <summary>
        ''' Loads the single file-number setting into this instance rather than replacing it.
        ''' </summary>
        Public Function GetSettingsFromDb() As Boolean
            Dim oAdmin As clsAdmin.clsDealSettings
            Dim da As New SYSATRAAdmin("TalneVio LLC", "TalneVio")

            oAdmin = da.GetAdminDealSettings

            ' Both sides are the string property, so the value goes from number to string and back
            ' to number unchanged.
            Me.FileNumberType = oAdmin.FileNumberType

            oAdmin = Nothing
            da = Nothing
        End Function

    End Class

    ''' <summary>
    ''' All three settings are plain strings with no conversion, so whatever the data layer returns
    ''' is passed straight through.
    ''' </summary>
    Public Class clsCompanySettings
        Private m_LogoOnReports As String
        Private m_PrivateContacts As String
        Private m_PrivateProperties As String

        Public Sub New()
        End Sub

        Public Property LogoOnReports() As String
            Get
                Return m_LogoOnReports
            End Get
            Set(ByVal Value As String)
                m_LogoOnReports = Value
            End Set
        End Property

        Public Property PrivateContacts() As String
            Get
                Return m_PrivateContacts
            End Get
            Set(ByVal Value As String)
                m_PrivateContacts = Value
            End Set
        End Property

        Public Property PrivateProperties() As String
            Get
                Return m_PrivateProperties
            End Get
            Set(ByVal Value As String)
                m_PrivateProperties = Value
            End Set
        End Property

        Public Function SaveSettingsToDb() As Boolean
            Dim da As SYSATRAAdmin

            da = New SYSATRAAdmin("TalneVio LLC", "TalneVio")

            Return da.UpdateAdminCompanySettings(Me)
        End Function

        Public Function GetSettingsFromDb() As Boolean
            Dim oAdmin As clsAdmin.clsCompanySettings
            Dim da As New SYSATRAAdmin("TalneVio LLC", "TalneVio")

            oAdmin = da.GetAdminCompanySettings

            LogoOnReports = oAdmin.LogoOnReports
            PrivateContacts = oAdmin.PrivateContacts
            PrivateProperties = oAdmin.PrivateProperties

            oAdmin = Nothing
            da = Nothing
        End Function

    End Class

    ''' <summary>
    ''' Keeps real Booleans internally but trades them as strings with callers and the data layer.
    ''' </summary>
    Public Class clsPropertySettings
        Private m_PropertyUnitsVisibleOnMainScreen As Boolean
        Private m_AddRentRollTenantToAddressBook As Boolean

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The getter returns "True" or "False". The setter accepts those words in any letter case
        ''' or a numeric string, where "0" gives False and any other number gives True; any other
        ''' text throws InvalidCastException during the assignment.
        ''' </summary>
        Public Property PropertyUnitsVisibleOnMainScreen() As String
            Get
                Return CType(m_PropertyUnitsVisibleOnMainScreen, String)
            End Get
            Set(ByVal Value As String)
                m_PropertyUnitsVisibleOnMainScreen = CType(Value, Boolean)
            End Set
        End Property

        Public Property AddRentRollTenantToAddressBook() As String
            Get
                Return CType(m_AddRentRollTenantToAddressBook, String)
            End Get
            Set(ByVal Value As String)
                m_AddRentRollTenantToAddressBook = CType(Value, Boolean)
            End Set
        End Property

        Public Function SaveSettingsToDb() As Boolean
            Dim da As SYSATRAAdmin

            da = New SYSATRAAdmin("TalneVio LLC", "TalneVio")

            Return da.UpdateAdminPropertySettings(Me)
        End Function

        Public Function GetSettingsFromDb() As Boolean
            Dim oAdmin As clsAdmin.clsPropertySettings
            Dim da As New SYSATRAAdmin("TalneVio LLC", "TalneVio")

            oAdmin = da.GetAdminPropertySettings

            ' Both sides are string properties, so each flag goes from Boolean to "True" or
            ' "False" and back without change.
            PropertyUnitsVisibleOnMainScreen = oAdmin.PropertyUnitsVisibleOnMainScreen
            AddRentRollTenantToAddressBook = oAdmin.AddRentRollTenantToAddressBook

            oAdmin = Nothing
            da = Nothing
        End Function

    End Class

    Public Class clsDocumentSettings
        Private m_PromptToChooseLocation As Boolean
        Private m_LoadDocumentsGridBySearch As Boolean

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Uses the same Boolean-to-string conversion as the property settings, so unparseable text
        ''' throws when it is set, not when it is saved.
        ''' </summary>
        Public Property PromptToChooseLocation() As String
            Get
                Return CType(m_PromptToChooseLocation, String)
            End Get
            Set(ByVal Value As String)
                m_PromptToChooseLocation = CType(Value, Boolean)
            End Set
        End Property

        Public Property LoadDocumentsGridBySearch() As String
            Get
                Return CType(m_LoadDocumentsGridBySearch, String)
            End Get
            Set(ByVal Value As String)
                m_LoadDocumentsGridBySearch = CType(Value, Boolean)
            End Set
        End Property

        Public Function SaveSettingsToDb() As Boolean
            Dim da As SYSATRAAdmin

            da = New SYSATRAAdmin("TalneVio LLC", "TalneVio")

            Return da.UpdateAdminDocumentSettings(Me)
        End Function

        Public Function GetSettingsFromDb() As Boolean
            Dim oAdmin As clsAdmin.clsDocumentSettings
            Dim da As New SYSATRAAdmin("TalneVio LLC", "TalneVio")

            oAdmin = da.GetAdminDocumentSettings

            ' The values pass through their string forms here, so a stored value the setter cannot
            ' parse would throw at this line.
            PromptToChooseLocation = oAdmin.PromptToChooseLocation
            LoadDocumentsGridBySearch = oAdmin.LoadDocumentsGridBySearch

            oAdmin = Nothing
            da = Nothing
        End Function

    End Class

    ''' <summary>
    ''' The three team flags follow the same pattern: Booleans held internally and exposed as "True"
    ''' or "False" strings.
    ''' </summary>
    Public Class clsTeamSettings
        Private m_EnableTeams As Boolean
        Private m_FilterByTeams As Boolean
        Private m_AllowManyTeams As Boolean

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigning text that is neither a Boolean word nor a number throws InvalidCastException,
        ''' and the field keeps its previous value.
        ''' </summary>
        Public Property EnableTeams() As String
            Get
                Return CType(m_EnableTeams, String)
            End Get
            Set(ByVal Value As String)
                m_EnableTeams = CType(Value, Boolean)
            End Set
        End Property

        Public Property FilterByTeams() As String
            Get
                Return CType(m_FilterByTeams, String)
            End Get
            Set(ByVal Value As String)
                m_FilterByTeams = CType(Value, Boolean)
            End Set
        End Property

        Public Property AllowManyTeams() As String
            Get
                Return CType(m_AllowManyTeams, String)
            End Get
            Set(ByVal Value As String)
                m_AllowManyTeams = CType(Value, Boolean)
            End Set
        End Property

        ''' <summary>
        ''' Like the other groups, it creates a fresh data-access object for this one save and
        ''' returns the update's result as is.
        ''' </summary>
        Public Function SaveSettingsToDb() As Boolean
            Dim da As SYSATRAAdmin


            da = New SYSATRAAdmin("TalneVio LLC", "TalneVio")

            Return da.UpdateAdminTeamSettings(Me)
        End Function

        Public Function GetSettingsFromDb() As Boolean
            Dim oAdmin As clsAdmin.clsTeamSettings
            Dim da As New SYSATRAAdmin("TalneVio LLC", "TalneVio")

            oAdmin = da.GetAdminTeamSettings

            ' Copies each flag through its string property, so the loaded values replace this
            ' instance's values without creating a new object.
            EnableTeams = oAdmin.EnableTeams
            FilterByTeams = oAdmin.FilterByTeams
            AllowManyTeams = oAdmin.AllowManyTeams

            oAdmin = Nothing
            da = Nothing
        End Function

    End Class

End Class
