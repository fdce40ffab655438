''' <summary>
''' Defines a typed list of closing-cost records and the record type that goes in it. The list
''' builds on CollectionBase, whose inner list does the storing, so Add, Remove and Contains only
''' narrow the item type to clsClosingCosts. Each record keeps its amount and audit fields as
''' strings and carries a MarkToSave flag that the record never reads itself.
''' </summary>
Public Class clsClosingCostsCollection
    Inherits CollectionBase

    ''' <summary>
    ''' Index runs from 0 to Count - 1. An index outside that range throws
    ''' ArgumentOutOfRangeException from the inner list.
    ''' </summary>
    Default Public Property Item(ByVal Index As Integer) As clsClosingCosts
        Get
            Return CType(List.Item(Index), clsClosingCosts)
        End Get
        Set(ByVal Value As clsClosingCosts)
            List.Item(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the zero-based position of the new item. CollectionBase rejects Nothing with
    ''' ArgumentNullException.
    ''' </summary>
    Public Function Add(ByVal Item As clsClosingCosts) As Integer
        Return (List.Add(Item))
    End Function

    ''' <summary>
    ''' Matches with Equals, which clsClosingCosts does not override, so only the same instance is
    ''' removed. An item that is not in the list makes CollectionBase throw ArgumentException.
    ''' </summary>
    Public Sub Remove(ByVal Item As clsClosingCosts)
        List.Remove(Item)
    End Sub

    ''' <summary>
    ''' List.Contains gives a Boolean, and the Integer return turns True into -1 and False into 0,
    ''' so compare the result with 0 rather than 1.
    ''' </summary>
    Public Function Contains(ByVal Item As clsClosingCosts) As Integer
        Return (List.Contains(Item))
    End Function

End Class

''' <summary>
''' One closing-cost line. Its key and links to a property and to users are strings, and nothing
''' checks them.
''' </summary>
Public Class clsClosingCosts

    Public Sub New()

    End Sub

    Public Sub Dispose()


    End Sub

    ''' <summary>
    ''' Starts as the string "0" rather than Nothing, so a record whose key was never assigned reads
    ''' "0".
    ''' </summary>
    Private m_ClosingCostsUC As String = "0"
    Public Property ClosingCostsUC() As String
        Get
            Return m_ClosingCostsUC
        End Get
        Set(ByVal Value As String)
            m_ClosingCostsUC = Value
        End Set
    End Property

    Private m_ClosingCostsPropertyUC_FK As String
    Public Property ClosingCostsPropertyUC_FK() As String
        Get
            Return m_ClosingCostsPropertyUC_FK
        End Get
        Set(ByVal Value As String)
            m_ClosingCostsPropertyUC_FK = Value
        End Set
    End Property

    Private m_ClosingCostsDescription As String
    Public Property ClosingCostsDescription() As String
        Get
            Return m_ClosingCostsDescription
        End Get
        Set(ByVal Value As String)
            m_ClosingCostsDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept as text with no parsing, unlike clsCommissions.CommissionBusinessAmount, so a
    ''' non-numeric value is stored exactly as given.
    ''' </summary>
    Private m_ClosingCostsAmount As String
    Public Property ClosingCostsAmount() As String
        Get
            Return m_ClosingCostsAmount
        End Get
        Set(ByVal Value As String)
            m_ClosingCostsAmount = Value
        End Set
    End Property

    Private m_ClosingCostsComments As String
    Public Property ClosingCostsComments() As String
        Get
            Return m_ClosingCostsComments
        End Get
        Set(ByVal Value As String)
            m_ClosingCostsComments = Value
        End Set
    End Property

    ''' <summary>
    ''' The entered and modified date and login pairs are set by callers; the class stamps none of
    ''' them.
    ''' </summary>
    Private m_ClosingCostsDateTimeEntered As String
    Public Property ClosingCostsDateTimeEntered() As String
        Get
            Return m_ClosingCostsDateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_ClosingCostsDateTimeEntered = Value
        End Set
    End Property

    Private m_ClosingCostsWhoEnteredUserLogin_FK As String
    Public Property ClosingCostsWhoEnteredUserLogin_FK() As String
        Get
            Return m_ClosingCostsWhoEnteredUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_ClosingCostsWhoEnteredUserLogin_FK = Value
        End Set
    End Property

    Private m_ClosingCostsDateTimeModified As String
    Public Property ClosingCostsDateTimeModified() As String
        Get
            Return m_ClosingCostsDateTimeModified
        End Get
        Set(ByVal Value As String)
            m_ClosingCostsDateTimeModified = Value
        End Set
    End Property

    Private m_ClosingCostsWhoModifiedUserLogin_FK As String
    Public Property ClosingCostsWhoModifiedUserLogin_FK() As String
        Get
            Return m_ClosingCostsWhoModifiedUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_ClosingCostsWhoModifiedUserLogin_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' False on construction. The class only stores it, and whatever persists the records decides
    ''' what it means.
    ''' </summary>
    Private m_MarkToSave As Boolean
    Public Property MarkToSave() As Boolean
        Get
            Return m_MarkToSave
        End Get
        Set(ByVal Value As Boolean)
            m_MarkToSave = Value
        End Set
    End Property

End Class
