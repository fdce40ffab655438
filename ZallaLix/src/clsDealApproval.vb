''' <summary>
''' Holds one approval entry for a deal: its key, the deal and status keys, a key whose name
''' suggests an address-book entry, a date and time string and notes. All of these are strings that
''' are stored and returned unchanged. Nothing here checks the status or updates
''' clsDeal.ApprovalStatus.
''' </summary>
Public Class clsDealApproval

    Public Sub New()

    End Sub

    Public Sub Dispose()

    End Sub

    Private m_DealApprovalUC As String
    Public Property DealApprovalUC() As String
        Get
            Return m_DealApprovalUC
        End Get
        Set(ByVal Value As String)
            m_DealApprovalUC = Value
        End Set
    End Property

    ''' <summary>
    ''' String key to the deal, the same type as clsDeal.DealUC.
    ''' </summary>
    Private m_DealApprovalDealUC_FK As String
    Public Property DealApprovalDealUC_FK() As String
        Get
            Return m_DealApprovalDealUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealApprovalDealUC_FK = Value
        End Set
    End Property

    Private m_DealApprovalStatusUC_FK As String
    Public Property DealApprovalStatusUC_FK() As String
        Get
            Return m_DealApprovalStatusUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealApprovalStatusUC_FK = Value
        End Set
    End Property

    Private m_DealApprovalABookUC_FK As String
    Public Property DealApprovalABookUC_FK() As String
        Get
            Return m_DealApprovalABookUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealApprovalABookUC_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' Text with no parsing, so its format is set by the code that fills it.
    ''' </summary>
    Private m_DealApprovalDateTime As String
    Public Property DealApprovalDateTime() As String
        Get
            Return m_DealApprovalDateTime
        End Get
        Set(ByVal Value As String)
            m_DealApprovalDateTime = Value
        End Set
    End Property

    Private m_DealApprovalNotes As String
    Public Property DealApprovalNotes() As String
        Get
            Return m_DealApprovalNotes
        End Get
        Set(ByVal Value As String)
            m_DealApprovalNotes = Value
        End Set
    End Property

End Class
