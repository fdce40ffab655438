' Holds one address book profile record as a set of text fields plus a save flag, with a property
' pair over each field and no logic of its own. Every value is kept as a String, including the
' entry and modification times and the active status, so nothing here parses, range-checks or
' null-checks it. Whatever a caller stores, Nothing included, is handed back unchanged. The
' converting constructors of the derived profile classes accept any instance of this class and
' read these properties to seed a new profile of their own kind.
Option Explicit On 

Public Class clsAddressBookProfile

#Region " Data Members "
    '*******************************************************
    '   Data Members
    '******************************************************* 

    'SQL Address Book Profile UC
    Dim m_ABookProfileUC As String
    'SQL Address Book UC FK
    Dim m_ABookUC_FK As String
    'SQL Address Book Profile Num
    Dim m_ABookProfileNum As String
    ' SQL Address Book Profile Class Type UC_FK
    Dim m_ABookProfileClassTypeUC_FK As String
    ' SQL Address Book Profile Deal View Type UC_FK
    Dim m_ABookProfileDealViewTypeUC_Fk As String
    'SQL Address Book Profile Deal Status Is Active
    Dim m_ABookProfileDealStatusIsActive As String
    'SQL Address Book Profile Property Types
    Dim m_ABookProfilePropertyTypes As String
    'SQL Address Book Profile States
    Dim m_ABookProfileStates As String
    'SQL Address Book Profile Cities
    Dim m_ABookProfileCities As String
    'SQL Address Book Profile Neighborhoods
    Dim m_ABookProfileNeighborhoods As String
    'SQL Address Book Profile Notes
    Dim m_ABookProfileNotes As String
    'SQL Address Book Profile DateTime Entered
    Dim m_ABookProfileDateTimeEntered As String
    'SQL Address Book Profile Who Entered
    Dim m_ABookProfileWhoEnteredUserLogin_FK As String
    'SQL Address Book Profile DateTime Modified
    Dim m_ABookProfileDateTimeModified As String
    'SQL Address Book Profile Who Modified
    Dim m_ABookProfileWhoModifiedUserLogin_FK As String
    'Used to mark this item to be saved
    Dim m_MarkToSave As Boolean
#End Region

#Region " Constructors "

    ''' <summary>
    ''' A new profile starts with every String field Nothing and MarkToSave False; nothing is filled
    ''' in until the properties are set.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Destructor "

    ''' <summary>
    ''' Has no effect; the class holds only strings and a Boolean and does not implement
    ''' IDisposable.
    ''' </summary>
    Public Sub Dispose()

    End Sub

#End Region

#Region " Properties "
    '********************************************************
    '   Properties
    '******************************************************** 

    Public Property ABookProfileUC() As String
        Get
            ' Assigning to the property name sets the getter's return value, the older Visual
            ' Basic form of Return; each String property below uses the same form.
            ABookProfileUC = m_ABookProfileUC
        End Get
        Set(ByVal Value As String)
            m_ABookProfileUC = Value
        End Set
    End Property

    ''' <summary>
    ''' Every converting constructor in the derived profile classes copies this value, together with
    ''' ABookProfileUC, so a converted profile keeps both of these values from its source.
    ''' </summary>
    Public Property ABookUC_FK() As String
        Get
            ABookUC_FK = m_ABookUC_FK
        End Get
        Set(ByVal Value As String)
            m_ABookUC_FK = Value
        End Set
    End Property

    Public Property ABookProfileNum() As String
        Get
            ABookProfileNum = m_ABookProfileNum
        End Get
        Set(ByVal Value As String)
            m_ABookProfileNum = Value
        End Set
    End Property

    ''' <summary>
    ''' The converting constructors in the derived classes do not copy this property or
    ''' DealViewTypeUC_FK, so a converted profile leaves both Nothing until they are set again.
    ''' </summary>
    Public Property ABookProfileClassTypeUC_FK() As String
        Get
            ABookProfileClassTypeUC_FK = m_ABookProfileClassTypeUC_FK
        End Get
        Set(ByVal Value As String)
            m_ABookProfileClassTypeUC_FK = Value
        End Set
    End Property

    Public Property ABookProfileDealViewTypeUC_FK() As String
        Get
            ABookProfileDealViewTypeUC_FK = m_ABookProfileDealViewTypeUC_Fk
        End Get
        Set(ByVal Value As String)
            m_ABookProfileDealViewTypeUC_Fk = Value
        End Set
    End Property

    ''' <summary>
    ''' Although named like a flag, this is a String; any text is accepted and no Boolean conversion
    ''' happens here.
    ''' </summary>
    Public Property ABookProfileDealStatusIsActive() As String
        Get
            ABookProfileDealStatusIsActive = m_ABookProfileDealStatusIsActive
        End Get
        Set(ByVal Value As String)
            m_ABookProfileDealStatusIsActive = Value
        End Set
    End Property

    Public Property ABookProfilePropertyTypes() As String
        Get
            ABookProfilePropertyTypes = m_ABookProfilePropertyTypes
        End Get
        Set(ByVal Value As String)
            m_ABookProfilePropertyTypes = Value
        End Set
    End Property

    Public Property ABookProfileStates() As String
        Get
            ABookProfileStates = m_ABookProfileStates
        End Get
        Set(ByVal Value As String)
            m_ABookProfileStates = Value
        End Set
    End Property

    Public Property ABookProfileCities() As String
        Get
            ABookProfileCities = m_ABookProfileCities
        End Get
        Set(ByVal Value As String)
            m_ABookProfileCities = Value
        End Set
    End Property

    Public Property ABookProfileNeighborhoods() As String
        Get
            ABookProfileNeighborhoods = m_ABookProfileNeighborhoods
        End Get
        Set(ByVal Value As String)
            m_ABookProfileNeighborhoods = Value
        End Set
    End Property

    Public Property ABookProfileNotes() As String
        Get
            ABookProfileNotes = m_ABookProfileNotes
        End Get
        Set(ByVal Value As String)
            m_ABookProfileNotes = Value
        End Set
    End Property

    ''' <summary>
    ''' Entry and modification times are held as text, so their format is whatever the caller
    ''' supplies, and no date arithmetic or comparison is done here.
    ''' </summary>
    Public Property ABookProfileDateTimeEntered() As String
        Get
            ABookProfileDateTimeEntered = m_ABookProfileDateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_ABookProfileDateTimeEntered = Value
        End Set
    End Property

    Public Property ABookProfileWhoEnteredUserLogin_FK() As String
        Get
            ABookProfileWhoEnteredUserLogin_FK = m_ABookProfileWhoEnteredUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_ABookProfileWhoEnteredUserLogin_FK = Value
        End Set
    End Property

    Public Property ABookProfileDateTimeModified() As String
        Get
            ABookProfileDateTimeModified = m_ABookProfileDateTimeModified
        End Get
        Set(ByVal Value As String)
            m_ABookProfileDateTimeModified = Value
        End Set
    End Property

    Public Property ABookProfileWhoModifiedUserLogin_FK() As String
        Get
            ABookProfileWhoModifiedUserLogin_FK = m_ABookProfileWhoModifiedUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_ABookProfileWhoModifiedUserLogin_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' The only non-String property. The converting constructors in the derived classes do not copy
    ''' it, so a profile built from another starts with False.
    ''' </summary>
    Public Property MarkToSave() As Boolean
        Get
            Return m_MarkToSave
        End Get
        Set(ByVal Value As Boolean)
            m_MarkToSave = Value
        End Set
    End Property
#End Region

End Class
