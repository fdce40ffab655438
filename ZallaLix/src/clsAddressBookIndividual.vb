''' <summary>
''' Turns any address book record into an individual record and adds personal names, a title, many
''' phone fields, a phone layout string and a company list. The copy constructor runs New() and
''' copies the shared base fields, including MainLocation. It then adds every location of the source
''' in order. Only when the source is itself an individual are the personal fields copied. A company
''' or entity source brings just the base fields and locations, so its company fields and members
''' are dropped and PhoneLayout keeps its default.
''' </summary>
Public Class clsAddressBookIndividual
    Inherits clsAddressBook

    ' Use this class when UniqueCode <> 0 AndAlso StatusType = Individual
    '
    Public Sub New()
        ' Unlike the company and entity constructors, this sets no MainPhoneField of its own, so
        ' the value left by clsAddressBook's constructor stays until copied.
        MyBase.New()
    End Sub
    Public Sub New(ByVal base As clsAddressBook)
        ' Runs first so the PhoneLayout default is in place; a Nothing source yields that plain
        ' new individual.
        Me.New()
        ' Copy base class to class derived
        If Not base Is Nothing Then
            Me.ABookImportBatchUC_FK = base.ABookImportBatchUC_FK
            Me.CompanyName = base.CompanyName
            Me.CustomAttributeCollection = base.CustomAttributeCollection
            Me.DateTimeEntered = base.DateTimeEntered
            Me.DateTimeModified = base.DateTimeModified
            Me.Deleted = base.Deleted
            Me.EMail1 = base.EMail1
            Me.EMail2 = base.EMail2
            Me.EMail3 = base.EMail3
            Me.EntryTypes = base.EntryTypes
            Me.FileAs = base.FileAs
            ' Taken as is from the source whatever its type, since New() here gives no phone field
            ' default to keep.
            Me.MainPhoneField = base.MainPhoneField
            Me.Notes = base.Notes
            Me.PhoneBusiness1 = base.PhoneBusiness1
            Me.PhoneBusinessFax = base.PhoneBusinessFax
            Me.ProfileCollection = base.ProfileCollection
            Me.RelatedContacts = base.RelatedContacts
            Me.RelatedEntryTypes = base.RelatedEntryTypes
            Me.RelatedProperties = base.RelatedProperties

            Me.StatusCode = base.StatusCode
            Me.StatusDescription = base.StatusDescription
            Me.StatusType = base.StatusType
            Me.StatusUC_FK = base.StatusUC_FK
            Me.UniqueCode = base.UniqueCode
            Me.URL = base.URL
            Me.WhoEntered = base.WhoEntered
            Me.WhoModified = base.WhoModified
            Me.OwnerID = base.OwnerID
            Me.ActionPlanCollection = base.ActionPlanCollection
            Me.PropRole = base.PropRole
            Me.LastVerified = base.LastVerified
            Me.IsPrivate = base.IsPrivate
            Me.LastActivityInfo = base.LastActivityInfo
            ' MainLocation is taken straight from the source, rather than chosen by location type
            ' as the company and entity constructors do.
            Me.MainLocation = base.MainLocation

            ' add locations
            '
            Dim i As Integer, a As clsAddressBookLocation
            Dim org As clsAddressBookCompany, ent As clsAddressBookEntity, c As clsAddressBookIndividual
            With base
                ' Every location is added in source order whatever its type, and none is flagged
                ' default here.
                For i = 0 To .GetLocationCount - 1
                    a = .GetLocationData(i)
                    Me.AddLocation(a)
                Next
            End With

            ' add members depending on type
            If TypeOf base Is clsAddressBookIndividual Then
                ' Only an individual source has these fields, so only in this branch are names,
                ' phones, PhoneLayout and ContactCompanyUCList copied.
                c = CType(base, clsAddressBookIndividual)
                Me.Salutation = c.Salutation
                Me.FirstName = c.FirstName
                Me.MiddleName = c.MiddleName
                Me.LastName = c.LastName
                Me.Suffix = c.Suffix
                Me.CorpTitle = c.CorpTitle
                Me.PhoneAssistant = c.PhoneAssistant
                Me.PhoneBusiness2 = c.PhoneBusiness2
                Me.PhoneCallback = c.PhoneCallback
                Me.PhoneCar = c.PhoneCar
                Me.PhoneCompany = c.PhoneCompany
                Me.PhoneHome = c.PhoneHome
                Me.PhoneHome2 = c.PhoneHome2
                Me.PhoneHomeFax = c.PhoneHomeFax
                Me.PhoneISDN = c.PhoneISDN
                Me.PhoneMobile = c.PhoneMobile
                Me.PhoneOther = c.PhoneOther
                Me.PhoneOtherFax = c.PhoneOtherFax
                Me.PhonePager = c.PhonePager
                Me.PhonePrimary = c.PhonePrimary
                Me.PhoneRadio = c.PhoneRadio
                Me.PhoneTelex = c.PhoneTelex
                Me.PhoneTTYTDD = c.PhoneTTYTDD
                Me.PhoneLayout = c.PhoneLayout

                ' Copied as the raw string; nothing here parses it or builds it from a company's
                ' CompanyContactUCList.
                Me.ContactCompanyUCList = c.ContactCompanyUCList
            ElseIf TypeOf base Is clsAddressBookCompany Then
                ' Company and entity sources are cast, but nothing more is read from them.
                org = CType(base, clsAddressBookCompany)
            ElseIf TypeOf base Is clsAddressBookEntity Then
                ent = CType(base, clsAddressBookEntity)
            End If
        End If
    End Sub
    Public Overloads Sub Dispose()

    End Sub

    ' members for this derived class
    Private m_Salutation As String
    Private m_FirstName As String
    Private m_MiddleName As String
    Private m_LastName As String
    Private m_Suffix As String
    Private m_CorpTitle As String
    Private m_PhoneAssistant As String
    Private m_PhoneBusiness2 As String
    Private m_PhoneCallback As String
    Private m_PhoneCar As String
    Private m_PhoneCompany As String
    Private m_PhoneHome As String
    Private m_PhoneHome2 As String
    Private m_PhoneHomeFax As String
    Private m_PhoneISDN As String
    Private m_PhoneMobile As String
    Private m_PhoneOther As String
    Private m_PhoneOtherFax As String
    Private m_PhonePager As String
    Private m_PhonePrimary As String
    Private m_PhoneRadio As String
    Private m_PhoneTelex As String
    Private m_PhoneTTYTDD As String
    ''' <summary>
    ''' Every new individual starts with this layout string; the copy constructor replaces it only
    ''' when copying from another individual.
    ''' </summary>
    Private m_PhoneLayout As String = "4,17,10,5,6" ' default
    Private m_MainPhoneField As String
    ''' <summary>
    ''' Stored as given and never parsed in this class.
    ''' </summary>
    Private m_ContactCompanyUCList As String

    ''' <summary>
    ''' These properties are plain pass-throughs: no validation, trimming or change tracking, and
    ''' Nothing is stored as is.
    ''' </summary>
    Public Property Salutation() As String
        Get
            Return m_Salutation
        End Get
        Set(ByVal Value As String)
            m_Salutation = Value
        End Set
    End Property
    Public Property FirstName() As String
        Get
            Return m_FirstName
        End Get
        Set(ByVal Value As String)
            m_FirstName = Value
        End Set
    End Property
    Public Property MiddleName() As String
        Get
            Return m_MiddleName
        End Get
        Set(ByVal Value As String)
            m_MiddleName = Value
        End Set
    End Property
    Public Property LastName() As String
        Get
            Return m_LastName
        End Get
        Set(ByVal Value As String)
            m_LastName = Value
        End Set
    End Property
    Public Property Suffix() As String
        Get
            Return m_Suffix
        End Get
        Set(ByVal Value As String)
            m_Suffix = Value
        End Set
    End Property
    Public Property CorpTitle() As String
        Get
            Return m_CorpTitle
        End Get
        Set(ByVal Value As String)
            m_CorpTitle = Value
        End Set
    End Property
    Public Property PhoneAssistant() As String
        Get
            Return m_PhoneAssistant
        End Get
        Set(ByVal Value As String)
            m_PhoneAssistant = Value
        End Set
    End Property
    Public Property PhoneBusiness2() As String
        Get
            Return m_PhoneBusiness2
        End Get
        Set(ByVal Value As String)
            m_PhoneBusiness2 = Value
        End Set
    End Property
    Public Property PhoneCallback() As String
        Get
            Return m_PhoneCallback
        End Get
        Set(ByVal Value As String)
            m_PhoneCallback = Value
        End Set
    End Property
    Public Property PhoneCar() As String
        Get
            Return m_PhoneCar
        End Get
        Set(ByVal Value As String)
            m_PhoneCar = Value
        End Set
    End Property
    Public Property PhoneCompany() As String
        Get
            Return m_PhoneCompany
        End Get
        Set(ByVal Value As String)
            m_PhoneCompany = Value
        End Set
    End Property
    Public Property PhoneHome() As String
        Get
            Return m_PhoneHome
        End Get
        Set(ByVal Value As String)
            m_PhoneHome = Value
        End Set
    End Property
    Public Property PhoneHome2() As String
        Get
            Return m_PhoneHome2
        End Get
        Set(ByVal Value As String)
            m_PhoneHome2 = Value
        End Set
    End Property
    Public Property PhoneHomeFax() As String
        Get
            Return m_PhoneHomeFax
        End Get
        Set(ByVal Value As String)
            m_PhoneHomeFax = Value
        End Set
    End Property
    Public Property PhoneISDN() As String
        Get
            Return m_PhoneISDN
        End Get
        Set(ByVal Value As String)
            m_PhoneISDN = Value
        End Set
    End Property
    Public Property PhoneMobile() As String
        Get
            Return m_PhoneMobile
        End Get
        Set(ByVal Value As String)
            m_PhoneMobile = Value
        End Set
    End Property
    Public Property PhoneOther() As String
        Get
            Return m_PhoneOther
        End Get
        Set(ByVal Value As String)
            m_PhoneOther = Value
        End Set
    End Property
    Public Property PhoneOtherFax() As String
        Get
            Return m_PhoneOtherFax
        End Get
        Set(ByVal Value As String)
            m_PhoneOtherFax = Value
        End Set
    End Property
    Public Property PhonePager() As String
        Get
            Return m_PhonePager
        End Get
        Set(ByVal Value As String)
            m_PhonePager = Value
        End Set
    End Property
    Public Property PhonePrimary() As String
        Get
            Return m_PhonePrimary
        End Get
        Set(ByVal Value As String)
            m_PhonePrimary = Value
        End Set
    End Property
    Public Property PhoneRadio() As String
        Get
            Return m_PhoneRadio
        End Get
        Set(ByVal Value As String)
            m_PhoneRadio = Value
        End Set
    End Property
    Public Property PhoneTelex() As String
        Get
            Return m_PhoneTelex
        End Get
        Set(ByVal Value As String)
            m_PhoneTelex = Value
        End Set
    End Property
    Public Property PhoneTTYTDD() As String
        Get
            Return m_PhoneTTYTDD
        End Get
        Set(ByVal Value As String)
            m_PhoneTTYTDD = Value
        End Set
    End Property
    ''' <summary>
    ''' Accepts any string, including Nothing, which replaces the default for this record.
    ''' </summary>
    Public Property PhoneLayout() As String
        Get
            Return m_PhoneLayout
        End Get
        Set(ByVal Value As String)
            m_PhoneLayout = Value
        End Set
    End Property
    Public Property ContactCompanyUCList() As String
        Get
            Return m_ContactCompanyUCList
        End Get
        Set(ByVal Value As String)
            m_ContactCompanyUCList = Value
        End Set
    End Property

End Class
