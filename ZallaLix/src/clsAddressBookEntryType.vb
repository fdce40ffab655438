''' <summary>
''' Holds one entry type attached to an address book record: the record's Integer key, the type's
''' String code, a description and a change flag. Each is a plain field with no checks.
''' </summary>
Public Class clsAddressBookEntryType

    Private m_ABUniqueCode_FK As Integer
    Private m_UniqueCode As String
    Private m_Description As String
    Private m_ChangedFlag As Boolean

    Public Sub Dispose()
        ' bypass
    End Sub

    Public Property ABUniqueCode_FK() As Integer
        Get
            Return m_ABUniqueCode_FK
        End Get
        Set(ByVal Value As Integer)
            m_ABUniqueCode_FK = Value
        End Set
    End Property

    Public Property UniqueCode() As String
        Get
            Return m_UniqueCode
        End Get
        Set(ByVal Value As String)
            m_UniqueCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Only stored; nothing in this class sets it when another property changes.
    ''' </summary>
    Public Property ChangedFlag() As Boolean
        Get
            Return m_ChangedFlag
        End Get
        Set(ByVal Value As Boolean)
            m_ChangedFlag = Value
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


End Class
