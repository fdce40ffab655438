''' <summary>
''' Carries license and activation details as a set of values: customer and key, company, validity
''' date, level and seat count, per-module flags, activity and demo dates, a local key, a schema,
''' the activator's name and company, and the payment status. Every field is a String and every
''' property is untyped, so whatever is assigned is converted to text: True becomes "True", 5
''' becomes "5", and Nothing stays Nothing. The class decides nothing about whether a license is
''' valid, expired or a demo; it only holds the values.
''' </summary>
Public Class clsLicense

#Region "LICENSE VARIABLE DECLARATIONS"
    Private m_CustomerID As String
    Private m_LicenseKey As String
    Private m_CompanyName As String
    Private m_LicenseValidThru As String
    Private m_SoftwareLevel As String
    ''' <summary>
    ''' The seat count is text; compare it as a number only after parsing it, since "10" sorts
    ''' before "9" as a string.
    ''' </summary>
    Private m_NumberOfLicenses As String
    ''' <summary>
    ''' The module flags from here to Management are strings, not Booleans, so a test such as If
    ''' lic.Sales Then relies on late-bound conversion: "True" and "1" pass, while "Yes" throws
    ''' InvalidCastException.
    ''' </summary>
    Private m_Sales As String
    Private m_Financing As String
    Private m_Leasing As String
    Private m_Management As String
    Private m_Active As String
    Private m_LastOnlineActivateAttempt As String
    Private m_SystemInstallDate As String
    Private m_Demo As String
    Private m_Demodays As String
    Private m_FirstUsed As String
    Private m_LastUsed As String
    Private m_ExpirationDate As String
    Private m_LocalKey As String
    Private m_LicenseSchema As String
    Private m_ActivationLastName As String
    Private m_ActivationFirstName As String
    Private m_ActivationCompany As String
    Private m_PaidInFull As String

#End Region

#Region "LICENSE PROPERTIES"
    ''' <summary>
    ''' This property name starts in lower case while its field does not; Visual Basic ignores case,
    ''' so CustomerID and customerID reach the same member.
    ''' </summary>
    Public Property customerID()
        Get
            customerID = m_CustomerID
        End Get
        Set(ByVal value)
            m_CustomerID = value
        End Set
    End Property
    Public Property LicenseKey()
        Get
            LicenseKey = m_LicenseKey
        End Get
        Set(ByVal value)
            m_LicenseKey = value
        End Set
    End Property
    Public Property CompanyName()
        Get
            CompanyName = m_CompanyName
        End Get
        Set(ByVal value)
            m_CompanyName = value
        End Set
    End Property
    Public Property LicenseValidThru()
        Get
            LicenseValidThru = m_LicenseValidThru
        End Get
        Set(ByVal value)
            m_LicenseValidThru = value
        End Set
    End Property
    Public Property SoftwareLevel()
        Get
            SoftwareLevel = m_SoftwareLevel
        End Get
        Set(ByVal value)
            m_SoftwareLevel = value
        End Set
    End Property
    Public Property NumberOfLicenses()
        Get
            NumberOfLicenses = m_NumberOfLicenses
        End Get
        Set(ByVal value)
            m_NumberOfLicenses = value
        End Set
    End Property
    Public Property Sales()
        Get
            Sales = m_Sales
        End Get
        Set(ByVal value)
            m_Sales = value
        End Set
    End Property
    Public Property Financing()
        Get
            Financing = m_Financing
        End Get
        Set(ByVal value)
            m_Financing = value
        End Set
    End Property
    Public Property Leasing()
        Get
            Leasing = m_Leasing
        End Get
        Set(ByVal value)
            m_Leasing = value
        End Set
    End Property
    Public Property Management()
        Get
            Management = m_Management
        End Get
        Set(ByVal value)
            m_Management = value
        End Set
    End Property
    Public Property Active()
        Get
            Active = m_Active
        End Get
        Set(ByVal value)
            m_Active = value
        End Set
    End Property
    Public Property LastOnlineActivateAttempt()
        Get
            LastOnlineActivateAttempt = m_LastOnlineActivateAttempt
        End Get
        Set(ByVal value)
            m_LastOnlineActivateAttempt = value
        End Set
    End Property
    Public Property SystemInstallDate()
        Get
            SystemInstallDate = m_SystemInstallDate
        End Get
        Set(ByVal value)
            m_SystemInstallDate = value
        End Set
    End Property
    Public Property Demo()
        Get
            Demo = m_Demo
        End Get
        Set(ByVal value)
            m_Demo = value
        End Set
    End Property
    ''' <summary>
    ''' Demodays is text, so adding it to a date needs CInt or Integer.Parse first: "30" converts to
    ''' 30, and non-numeric text throws InvalidCastException.
    ''' </summary>
    Public Property Demodays()
        Get
            Demodays = m_Demodays
        End Get
        Set(ByVal value)
            m_Demodays = value
        End Set
    End Property
    ''' <summary>
    ''' The three Demo date properties wrap fields without the Demo prefix: DemoFirstUsed,
    ''' DemoLastUsed and DemoExpirationDate read m_FirstUsed, m_LastUsed and m_ExpirationDate.
    ''' </summary>
    Public Property DemoFirstUsed()
        Get
            DemoFirstUsed = m_FirstUsed
        End Get
        Set(ByVal value)
            m_FirstUsed = value
        End Set
    End Property
    Public Property DemoLastUsed()
        Get
            DemoLastUsed = m_LastUsed
        End Get
        Set(ByVal value)
            m_LastUsed = value
        End Set
    End Property
    Public Property DemoExpirationDate()
        Get
            DemoExpirationDate = m_ExpirationDate
        End Get
        Set(ByVal value)
            m_ExpirationDate = value
        End Set
    End Property
    ''' <summary>
    ''' The local key is held exactly as given; this class does no hashing and does not compare it
    ''' with LicenseKey.
    ''' </summary>
    Public Property LocalKey()
        Get
            LocalKey = m_LocalKey
        End Get
        Set(ByVal value)
            m_LocalKey = value
        End Set
    End Property
    Public Property LicenseSchema()
        Get
            LicenseSchema = m_LicenseSchema
        End Get
        Set(ByVal value)
            m_LicenseSchema = value
        End Set
    End Property
    Public Property ActivationLastName()
        Get
            ActivationLastName = m_ActivationLastName
        End Get
        Set(ByVal value)
            m_ActivationLastName = value
        End Set
    End Property
    Public Property ActivationFirstName()
        Get
            ActivationFirstName = m_ActivationFirstName
        End Get
        Set(ByVal value)
            m_ActivationFirstName = value
        End Set
    End Property
    Public Property ActivationCompany()
        Get
            ActivationCompany = m_ActivationCompany
        End Get
        Set(ByVal value)
            m_ActivationCompany = value
        End Set
    End Property
    Public Property PaidInFull()
        Get
            PaidInFull = m_PaidInFull
        End Get
        Set(ByVal value)
            m_PaidInFull = value
        End Set
    End Property
#End Region

End Class
