''' <summary>
''' Holds a company's identity and contact strings, plus strings for a logo, a watermark and a fax
''' logo. Each property is typed Object outwardly but backed by a String field. The setter converts
''' whatever it is given with CType, and the getter hands back the stored String boxed as Object.
''' The constructor makes every field an empty string, so a new instance never reads Nothing unless
''' Nothing is assigned later.
''' </summary>
Public Class clsCompanyInfo
    ''' <summary>
    ''' Every field is set to "" here, so a fresh object reads "" rather than Nothing for each
    ''' property.
    ''' </summary>
    Public Sub New()
        m_CompanyInitials = ""
        m_CompanyName = ""
        m_CompanyAddress = ""
        m_CompanyCity = ""
        m_CompanyState = ""
        m_CompanyZip = ""
        m_CompanyPhone = ""
        m_CompanyFax = ""
        m_CompanyEmail = ""
        m_CompanyLogo = ""
        m_CompanyWatermark = ""
        m_CompanyFaxLogo = ""
    End Sub

    Private m_CompanyInitials As String
    ''' <summary>
    ''' The getter returns a String typed as Object, so callers need a cast when Option Strict is
    ''' On.
    ''' </summary>
    Public Property CompanyInitials() As Object
        Get
            Return m_CompanyInitials
        End Get
        Set(ByVal Value As Object)
            ' CType turns other values into their string form, for example 12345 into "12345".
            ' Assigning Nothing stores Nothing and replaces the constructor's empty default. The
            ' same conversion applies to every setter below.
            m_CompanyInitials = CType(Value, String)
        End Set
    End Property

    Private m_CompanyName As String
    Public Property CompanyName() As Object
        Get
            Return m_CompanyName
        End Get
        Set(ByVal Value As Object)
            m_CompanyName = CType(Value, String)
        End Set
    End Property

    Private m_CompanyAddress As String
    Public Property CompanyAddress() As Object
        Get
            Return m_CompanyAddress
        End Get
        Set(ByVal Value As Object)
            m_CompanyAddress = CType(Value, String)
        End Set
    End Property

    Private m_CompanyCity As String
    Public Property CompanyCity() As Object
        Get
            Return m_CompanyCity
        End Get
        Set(ByVal Value As Object)
            m_CompanyCity = CType(Value, String)
        End Set
    End Property

    Private m_CompanyState As String
    Public Property CompanyState() As Object
        Get
            Return m_CompanyState
        End Get
        Set(ByVal Value As Object)
            m_CompanyState = CType(Value, String)
        End Set
    End Property

    ''' <summary>
    ''' Kept as a string even when it is assigned a number, so leading zeros survive only if the
    ''' value is passed in as text.
    ''' </summary>
    Private m_CompanyZip As String
    Public Property CompanyZip() As Object
        Get
            Return m_CompanyZip
        End Get
        Set(ByVal Value As Object)
            m_CompanyZip = CType(Value, String)
        End Set
    End Property

    Private m_CompanyPhone As String
    Public Property CompanyPhone() As Object
        Get
            Return m_CompanyPhone
        End Get
        Set(ByVal Value As Object)
            m_CompanyPhone = CType(Value, String)
        End Set
    End Property

    Private m_CompanyFax As String
    Public Property CompanyFax() As Object
        Get
            Return m_CompanyFax
        End Get
        Set(ByVal Value As Object)
            m_CompanyFax = CType(Value, String)
        End Set
    End Property

    Private m_CompanyEmail As String
    Public Property CompanyEmail() As Object
        Get
            Return m_CompanyEmail
        End Get
        Set(ByVal Value As Object)
            m_CompanyEmail = CType(Value, String)
        End Set
    End Property

    ''' <summary>
    ''' Stored as a string only; nothing here loads, opens or checks what it refers to. The same
    ''' holds for CompanyWatermark and CompanyFaxLogo.
    ''' </summary>
    Private m_CompanyLogo As String
    Public Property CompanyLogo() As Object
        Get
            Return m_CompanyLogo
        End Get
        Set(ByVal Value As Object)
            m_CompanyLogo = CType(Value, String)
        End Set
    End Property

    Private m_CompanyWatermark As String
    Public Property CompanyWatermark() As Object
        Get
            Return m_CompanyWatermark
        End Get
        Set(ByVal Value As Object)
            m_CompanyWatermark = CType(Value, String)
        End Set
    End Property

    Private m_CompanyFaxLogo As String
    Public Property CompanyFaxLogo() As Object
        Get
            Return m_CompanyFaxLogo
        End Get
        Set(ByVal Value As Object)
            m_CompanyFaxLogo = CType(Value, String)
        End Set
    End Property

End Class
