''' <summary>
''' Holds one address of an address book record with its type, audit stamps, a default flag and a
''' change flag, all as plain fields. The company and entity constructors pick the first location
''' whose LocationTypeUC_FK is "Business" and set its DefaultAddress. IsNotEmpty tells whether any
''' core address part is filled in.
''' </summary>
Public Class clsAddressBookLocation

    ' members
    Private m_ABUniqueCode_FK As Integer
    ''' <summary>
    ''' UniqueCode is a Long, while ABUniqueCode_FK, the owning record's code, is an Integer.
    ''' </summary>
    Private m_UniqueCode As Long
    ''' <summary>
    ''' Compared with "Business" by the company and entity copy constructors to choose the one
    ''' location they keep.
    ''' </summary>
    Private m_LocationTypeUC_FK As String
    Private m_Address1 As String
    Private m_Address2 As String
    Private m_City As String
    Private m_State As String
    Private m_ZipCode As String
    Private m_ZipCodeAreaCode As String
    Private m_ZipCodeCounty As String
    Private m_WhoEntered As String
    ''' <summary>
    ''' A DateTime field holds DateTime.MinValue until a value is set.
    ''' </summary>
    Private m_DateTimeEntered As DateTime
    Private m_WhoModified As String
    Private m_DateTimeModified As DateTime
    Private m_Description As String
    ''' <summary>
    ''' Backs DefaultAddress; the company and entity copy constructors set it True on the location
    ''' they keep.
    ''' </summary>
    Private m_Default As Boolean
    Private m_MenuLocation As Integer
    ''' <summary>
    ''' Only stored; nothing in this class sets or clears it when a property changes.
    ''' </summary>
    Private m_ChangedFlag As Boolean

    Public Sub Dispose()
        ' bypass
    End Sub

    ' properties
    Public Property ABUniqueCode_FK() As Integer
        Get
            Return m_ABUniqueCode_FK
        End Get
        Set(ByVal Value As Integer)
            m_ABUniqueCode_FK = Value
        End Set
    End Property

    Public Property UniqueCode() As Long
        Get
            Return m_UniqueCode
        End Get
        Set(ByVal Value As Long)
            m_UniqueCode = Value
        End Set
    End Property

    Public Property LocationTypeUC_FK() As String
        Get
            Return m_LocationTypeUC_FK
        End Get
        Set(ByVal Value As String)
            m_LocationTypeUC_FK = Value
        End Set
    End Property

    Public Property Address1() As String
        Get
            Return m_Address1
        End Get
        Set(ByVal Value As String)
            m_Address1 = Value
        End Set
    End Property

    Public Property Address2() As String
        Get
            Return m_Address2
        End Get
        Set(ByVal Value As String)
            m_Address2 = Value
        End Set
    End Property

    Public Property City() As String
        Get
            Return m_City
        End Get
        Set(ByVal Value As String)
            m_City = Value
        End Set
    End Property

    Public Property State() As String
        Get
            Return m_State
        End Get
        Set(ByVal Value As String)
            m_State = Value
        End Set
    End Property

    Public Property ZipCode() As String
        Get
            Return m_ZipCode
        End Get
        Set(ByVal Value As String)
            m_ZipCode = Value
        End Set
    End Property

    Public Property ZipCodeCounty() As String
        Get
            Return m_ZipCodeCounty
        End Get
        Set(ByVal Value As String)
            m_ZipCodeCounty = Value
        End Set
    End Property

    Public Property ZipCodeAreaCode() As String
        Get
            Return m_ZipCodeAreaCode
        End Get
        Set(ByVal Value As String)
            m_ZipCodeAreaCode = Value
        End Set
    End Property

    Public Property WhoEntered() As String
        Get
            Return m_WhoEntered
        End Get
        Set(ByVal Value As String)
            m_WhoEntered = Value
        End Set
    End Property

    Public Property DateTimeEntered() As DateTime
        Get
            Return m_DateTimeEntered
        End Get
        Set(ByVal Value As DateTime)
            m_DateTimeEntered = Value
        End Set
    End Property

    Public Property WhoModified() As String
        Get
            Return m_WhoModified
        End Get
        Set(ByVal Value As String)
            m_WhoModified = Value
        End Set
    End Property

    Public Property DateTimeModified() As DateTime
        Get
            Return m_DateTimeModified
        End Get
        Set(ByVal Value As DateTime)
            m_DateTimeModified = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal Value As String)
            m_Description = Value
        End Set
    End Property

    Public Property ChangedFlag() As Boolean
        Get
            Return m_ChangedFlag
        End Get
        Set(ByVal Value As Boolean)
            m_ChangedFlag = Value
        End Set
    End Property

    Public Property DefaultAddress() As Boolean
        Get
            Return m_Default
        End Get
        Set(ByVal Value As Boolean)
            m_Default = Value
        End Set
    End Property

    ''' <summary>
    ''' True when any of Address1, Address2, City, State or ZipCode is non-empty; Description,
    ''' county and area code are not looked at. Nothing counts as empty because VB's = treats it
    ''' like "". With only City set the result is True; with only Description set it is False.
    ''' </summary>
    Public ReadOnly Property IsNotEmpty() As Boolean
        Get
            If Not m_Address1 = "" Or Not m_Address2 = "" Or Not m_City = "" Or Not m_State = "" Or Not m_ZipCode = "" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
End Class
