''' <summary>
''' Defines a typed list of commission detail rows and the row type itself. The list leaves storage
''' to CollectionBase and only narrows the item type. Each row points to a commission, a breakdown
''' type and a contact through Integer keys, while the fee amount and percent stay strings that are
''' never parsed here. clsCommissions holds these rows through its CommissionDetailsCollection
''' property.
''' </summary>
Public Class clsCommissionDetailsCollection
    Inherits CollectionBase

    ''' <summary>
    ''' Valid indexes are 0 to Count - 1; others throw ArgumentOutOfRangeException.
    ''' </summary>
    Default Public Property Item(ByVal Index As Integer) As clsCommissionDetails
        Get
            Return CType(List.Item(Index), clsCommissionDetails)
        End Get
        Set(ByVal Value As clsCommissionDetails)
            List.Item(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the new item's zero-based index, and CollectionBase throws ArgumentNullException for
    ''' Nothing.
    ''' </summary>
    Public Function Add(ByVal Item As clsCommissionDetails) As Integer
        Return (List.Add(Item))
    End Function

    ''' <summary>
    ''' Removes by reference, since the row type does not override Equals. A row that is absent
    ''' makes CollectionBase throw ArgumentException.
    ''' </summary>
    Public Sub Remove(ByVal Item As clsCommissionDetails)
        List.Remove(Item)
    End Sub

    ''' <summary>
    ''' The Boolean from List.Contains becomes -1 when found and 0 when not.
    ''' </summary>
    Public Function Contains(ByVal Item As clsCommissionDetails) As Integer
        Return (List.Contains(Item))
    End Function

End Class


''' <summary>
''' One share of a commission. The amount and percent sit side by side and nothing here derives one
''' from the other.
''' </summary>
Public Class clsCommissionDetails

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub Dispose()


    End Sub

    ''' <summary>
    ''' Set to 0 explicitly, which is also the Integer default.
    ''' </summary>
    Private m_CommissionDetailsUC As Integer = 0
    Public Property CommissionDetailsUC() As Integer
        Get
            Return m_CommissionDetailsUC
        End Get
        Set(ByVal Value As Integer)
            m_CommissionDetailsUC = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer key to the parent commission, of the same type as clsCommissions.CommissionUC.
    ''' </summary>
    Private m_CommissionUC_FK As Integer
    Public Property CommissionUC_FK() As Integer
        Get
            Return m_CommissionUC_FK
        End Get
        Set(ByVal Value As Integer)
            m_CommissionUC_FK = Value
        End Set
    End Property

    Private m_CommissionDetailsCommissionBreakDownTypeUC_FK As Integer
    Public Property CommissionDetailsCommissionBreakDownTypeUC_FK() As Integer
        Get
            Return m_CommissionDetailsCommissionBreakDownTypeUC_FK
        End Get
        Set(ByVal Value As Integer)
            m_CommissionDetailsCommissionBreakDownTypeUC_FK = Value
        End Set
    End Property

    Private m_CommissionDetailsContactUC_FK As Integer
    Public Property CommissionDetailsContactUC_FK() As Integer
        Get
            Return m_CommissionDetailsContactUC_FK
        End Get
        Set(ByVal Value As Integer)
            m_CommissionDetailsContactUC_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as entered text; no arithmetic is done on it in this class.
    ''' </summary>
    Private m_CommissionDetailsFeeAmount As String
    Public Property CommissionDetailsFeeAmount() As String
        Get
            Return m_CommissionDetailsFeeAmount
        End Get
        Set(ByVal Value As String)
            m_CommissionDetailsFeeAmount = Value
        End Set
    End Property

    Private m_CommissionDetailsFeePercent As String
    Public Property CommissionDetailsFeePercent() As String
        Get
            Return m_CommissionDetailsFeePercent
        End Get
        Set(ByVal Value As String)
            m_CommissionDetailsFeePercent = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other _FK keys in this class, this one is a String, so comparing it with an
    ''' Integer key needs a conversion.
    ''' </summary>
    Private m_CommissionDetailsCommissionPercentTypeUC_FK As String
    Public Property CommissionDetailsCommissionPercentTypeUC_FK() As String
        Get
            Return m_CommissionDetailsCommissionPercentTypeUC_FK
        End Get
        Set(ByVal Value As String)
            m_CommissionDetailsCommissionPercentTypeUC_FK = Value
        End Set
    End Property

    Private m_CommissionDetailsNotes As String
    Public Property CommissionDetailsNotes() As String
        Get
            Return m_CommissionDetailsNotes
        End Get
        Set(ByVal Value As String)
            m_CommissionDetailsNotes = Value
        End Set
    End Property

    ''' <summary>
    ''' An Integer, so any fraction has to be dropped or rounded by the caller before it is
    ''' assigned.
    ''' </summary>
    Private m_CommissionDetailsEnteredValue As Integer
    Public Property CommissionDetailsEnteredValue() As Integer
        Get
            Return m_CommissionDetailsEnteredValue
        End Get
        Set(ByVal Value As Integer)
            m_CommissionDetailsEnteredValue = Value
        End Set
    End Property

End Class
