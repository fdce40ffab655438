''' <summary>
''' Gathers one user's PDA sync settings. Scalar options are plain properties, while phone
''' priorities, address priorities and custom field maps live in three private ArrayLists that only
''' their Add methods fill. A caller builds the object by setting properties and calling the Add
''' methods in the order the entries should be read back. It then reads each list with its count
''' function and indexed getter, from 0 to count minus 1. Nothing here sorts, removes duplicates
''' from or validates the entries.
''' </summary>
Public Class clsPDAMap

#Region "Variable Declaration"
    ''' <summary>
    ''' An Integer, so it reads 0 until set.
    ''' </summary>
    Private m_PDAUserUC As Integer
    Private m_UserID As String
    Private m_PDAType As Integer
    ''' <summary>
    ''' FileAs, PDAType and the three Duplicate values are plain Integers whose meaning is not
    ''' defined in this class; any integer, including a negative one, is stored unchanged.
    ''' </summary>
    Private m_FileAs As Integer
    Private m_PDAUserName As String

    ''' <summary>
    ''' Every Boolean option starts False and changes only through its property setter.
    ''' </summary>
    Private m_SyncPrivateItems As Boolean
    Private m_SyncContacts As Boolean
    Private m_SyncToDos As Boolean
    Private m_SyncAppointments As Boolean

    Private m_DuplicateContacts As Integer
    Private m_DuplicateToDos As Integer
    Private m_DuplicateAppointments As Integer

    Private m_OutsideSyncTodos As Boolean
    Private m_OutsideSyncContacts As Boolean
    Private m_OutsideSyncAppointments As Boolean

    Private m_UserRanInstall As Boolean

    'array lists to hold priorities and custom field maps
    Private arr_PhonePriorities As New ArrayList
    ''' <summary>
    ''' Each list is created with the object, so the count functions return 0, rather than failing,
    ''' before anything is added.
    ''' </summary>
    Private arr_CustomMap As New ArrayList
    Private arr_AddressPriorities As New ArrayList
#End Region

#Region "Class Controls"
    Public Sub New()

    End Sub

    Public Sub Dispose()

    End Sub
#End Region

#Region "Properties"
    Public Property PDAUserUC() As Integer
        Get
            PDAUserUC = m_PDAUserUC
        End Get
        Set(ByVal Value As Integer)
            m_PDAUserUC = Value
        End Set
    End Property

    Public Property UserRanInstall() As Boolean
        Get
            UserRanInstall = m_UserRanInstall
        End Get
        Set(ByVal Value As Boolean)
            m_UserRanInstall = Value
        End Set
    End Property

    Public Property UserID() As String
        Get
            UserID = m_UserID
        End Get
        Set(ByVal Value As String)
            m_UserID = Value
        End Set
    End Property

    Public Property PDAUserName() As String
        Get
            PDAUserName = m_PDAUserName
        End Get
        Set(ByVal Value As String)
            m_PDAUserName = Value
        End Set
    End Property

    Public Property PDAType() As Integer
        Get
            PDAType = m_PDAType
        End Get
        Set(ByVal Value As Integer)
            m_PDAType = Value
        End Set
    End Property

    Public Property FileAs() As Integer
        Get
            FileAs = m_FileAs
        End Get
        Set(ByVal Value As Integer)
            m_FileAs = Value
        End Set
    End Property

    Public Property SyncPrivateItems() As Boolean
        Get
            SyncPrivateItems = m_SyncPrivateItems
        End Get
        Set(ByVal Value As Boolean)
            m_SyncPrivateItems = Value
        End Set
    End Property

    Public Property SyncContacts() As Boolean
        Get
            SyncContacts = m_SyncContacts
        End Get
        Set(ByVal Value As Boolean)
            m_SyncContacts = Value
        End Set
    End Property

    Public Property SyncToDos() As Boolean
        Get
            SyncToDos = m_SyncToDos
        End Get
        Set(ByVal Value As Boolean)
            m_SyncToDos = Value
        End Set
    End Property

    Public Property SyncAppointments() As Boolean
        Get
            SyncAppointments = m_SyncAppointments
        End Get
        Set(ByVal Value As Boolean)
            m_SyncAppointments = Value
        End Set
    End Property

    Public Property DuplicateContacts() As Integer
        Get
            DuplicateContacts = m_DuplicateContacts
        End Get
        Set(ByVal Value As Integer)
            m_DuplicateContacts = Value
        End Set
    End Property

    Public Property DuplicateToDos() As Integer
        Get
            DuplicateToDos = m_DuplicateToDos
        End Get
        Set(ByVal Value As Integer)
            m_DuplicateToDos = Value
        End Set
    End Property

    Public Property DuplicateAppointments() As Integer
        Get
            DuplicateAppointments = m_DuplicateAppointments
        End Get
        Set(ByVal Value As Integer)
            m_DuplicateAppointments = Value
        End Set
    End Property

    Public Property OutsideSyncTodos() As Boolean
        Get
            OutsideSyncTodos = m_OutsideSyncTodos
        End Get
        Set(ByVal Value As Boolean)
            m_OutsideSyncTodos = Value
        End Set
    End Property

    Public Property OutsideSyncContacts() As Boolean
        Get
            OutsideSyncContacts = m_OutsideSyncContacts
        End Get
        Set(ByVal Value As Boolean)
            m_OutsideSyncContacts = Value
        End Set
    End Property

    Public Property OutsideSyncAppointments() As Boolean
        Get
            OutsideSyncAppointments = m_OutsideSyncAppointments
        End Get
        Set(ByVal Value As Boolean)
            m_OutsideSyncAppointments = Value
        End Set
    End Property

#End Region

#Region "Priority Array Functions"
    ''' <summary>
    ''' A Sub with no access modifier is Public in a class. The entry is appended by reference with
    ''' no check for Nothing or a repeat, so adding the same object twice counts it twice.
    ''' </summary>
    Sub AddPhonePriorities(ByVal pPhonePriority As clsPDAPriorities)
        arr_PhonePriorities.Add(pPhonePriority)
    End Sub
    ''' <summary>
    ''' Address priorities go to their own list, so the phone and address counts are independent;
    ''' for example, two phone adds and one address add give counts of 2 and 1.
    ''' </summary>
    Sub AddAddressPriorities(ByVal pAddressPriority As clsPDAPriorities)
        arr_AddressPriorities.Add(pAddressPriority)
    End Sub
    Sub AddCustomMap(ByVal pCustomMap As clsPDAFieldMap)
        arr_CustomMap.Add(pCustomMap)
    End Sub
    Function GetPhoneCount() As Integer
        GetPhoneCount = arr_PhonePriorities.Count
    End Function
    Function GetAddressCount() As Integer
        GetAddressCount = arr_AddressPriorities.Count
    End Function
    Function GetCustomFieldCount() As Integer
        GetCustomFieldCount = arr_CustomMap.Count
    End Function

    ''' <summary>
    ''' The list keeps insertion order, not Priority order: if entries with Priority 2 and then
    ''' Priority 1 are added, index 0 returns the one with Priority 2. An index below 0, or at or
    ''' above GetPhoneCount, makes ArrayList throw ArgumentOutOfRangeException.
    ''' </summary>
    Function GetPhonePriorityData(ByVal index As Integer) As clsPDAPriorities
        GetPhonePriorityData = arr_PhonePriorities.Item(index)
    End Function

    ''' <summary>
    ''' Only AddAddressPriorities fills this list, so the implicit conversion from Object to
    ''' clsPDAPriorities never meets another type.
    ''' </summary>
    Function GetAddressPriorityData(ByVal index As Integer) As clsPDAPriorities
        GetAddressPriorityData = arr_AddressPriorities.Item(index)
    End Function
    ''' <summary>
    ''' Follows the same indexing rule as the priority getters; valid indexes run from 0 to
    ''' GetCustomFieldCount minus 1.
    ''' </summary>
    Function GetCustomMapData(ByVal index As Integer) As clsPDAFieldMap
        GetCustomMapData = arr_CustomMap.Item(index)
    End Function
#End Region

End Class
