''' <summary>
''' Holds one deal and the records attached to it. Notes, the related contacts, the related
''' salespeople and the custom attributes are created along with the deal, so they can be used at
''' once. PriceAnalysis and AdditionalSaleInfo start as Nothing. Two helpers find the first contact
''' flagged as main and replace it. Dispose sets most child references to Nothing, so getters called
''' after it can return Nothing.
''' </summary>
Public Class clsDeal

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Only drops references; it disposes no child. AdditionalSaleInfo is not cleared, and the
    ''' contact, salespeople and attribute collections read Nothing afterwards.
    ''' </summary>
    Public Sub Dispose()
        m_DealRelatedContactCollection = Nothing
        m_Notes = Nothing
        m_DealRelatedSalespeopleCollection = Nothing
        m_PriceAnalysis = Nothing
        m_CustomAttributeCollection = Nothing
    End Sub

    Private m_DealUC As String
    Public Property DealUC() As String
        Get
            Return m_DealUC
        End Get
        Set(ByVal Value As String)
            m_DealUC = Value
        End Set
    End Property

    Private m_PropertyUC_FK As String
    Public Property PropertyUC_FK() As String
        Get
            Return m_PropertyUC_FK
        End Get
        Set(ByVal Value As String)
            m_PropertyUC_FK = Value
        End Set
    End Property

    Private m_FileNumber As String
    Public Property FileNumber() As String
        Get
            Return m_FileNumber
        End Get
        Set(ByVal Value As String)
            m_FileNumber = Value
        End Set
    End Property

    Private m_DealName As String
    Public Property DealName() As String
        Get
            Return m_DealName
        End Get
        Set(ByVal Value As String)
            m_DealName = Value
        End Set
    End Property

    Private m_DealType_FK As String
    Public Property DealType_FK() As String
        Get
            Return m_DealType_FK
        End Get
        Set(ByVal Value As String)
            m_DealType_FK = Value
        End Set
    End Property

    Private m_Deleted As Boolean
    Public Property Deleted() As Boolean
        Get
            Return m_Deleted
        End Get
        Set(ByVal Value As Boolean)
            m_Deleted = Value
        End Set
    End Property

    Private m_IsPrivate As Boolean
    Public Property IsPrivate() As Boolean
        Get
            Return m_IsPrivate
        End Get
        Set(ByVal Value As Boolean)
            m_IsPrivate = Value
        End Set
    End Property

    ''' <summary>
    ''' Created with the deal, so it is not Nothing unless Nothing is assigned or Dispose runs.
    ''' </summary>
    Private m_Notes As New clsNotes
    Public Property Notes() As clsNotes
        Get
            Return m_Notes
        End Get
        Set(ByVal Value As clsNotes)
            m_Notes = Value
        End Set
    End Property

    Private m_DealRelatedContactCollection As New clsDealRelatedContactCollection
    Public Property DealRelatedContactCollection() As clsDealRelatedContactCollection
        Get
            Return m_DealRelatedContactCollection
        End Get
        Set(ByVal Value As clsDealRelatedContactCollection)
            m_DealRelatedContactCollection = Value
        End Set
    End Property

    Private m_DealRelatedSalespeopleCollection As New clsDealRelatedSalespeopleCollection
    Public Property DealRelatedSalespeopleCollection() As clsDealRelatedSalespeopleCollection
        Get
            Return m_DealRelatedSalespeopleCollection
        End Get
        Set(ByVal Value As clsDealRelatedSalespeopleCollection)
            m_DealRelatedSalespeopleCollection = Value
        End Set
    End Property

    ''' <summary>
    ''' Not created with the deal, so it is Nothing until assigned; the same holds for
    ''' AdditionalSaleInfo.
    ''' </summary>
    Private m_PriceAnalysis As clsPriceAnalysis
    Public Property PriceAnalysis() As clsPriceAnalysis
        Get
            Return m_PriceAnalysis
        End Get
        Set(ByVal Value As clsPriceAnalysis)
            m_PriceAnalysis = Value
        End Set
    End Property

    Private m_AdditionalSaleInfo As clsAdditionalSaleInfo
    Public Property AdditionalSaleInfo() As clsAdditionalSaleInfo
        Get
            Return m_AdditionalSaleInfo
        End Get
        Set(ByVal Value As clsAdditionalSaleInfo)
            m_AdditionalSaleInfo = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as text, with no link here to clsDealApproval records.
    ''' </summary>
    Private m_ApprovalStatus As String
    Public Property ApprovalStatus() As String
        Get
            Return m_ApprovalStatus
        End Get
        Set(ByVal Value As String)
            m_ApprovalStatus = Value
        End Set
    End Property

    Private m_CustomAttributeCollection As New clsCustomAttributeCollection
    Public Property CustomAttributeCollection() As clsCustomAttributeCollection
        Get
            Return m_CustomAttributeCollection
        End Get
        Set(ByVal Value As clsCustomAttributeCollection)
            m_CustomAttributeCollection = Value
        End Set
    End Property

    Private m_DealWhoEntered As String
    Public Property DealWhoEntered() As String
        Get
            Return m_DealWhoEntered
        End Get
        Set(ByVal Value As String)
            m_DealWhoEntered = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the first contact, in the collection's enumeration order, whose
    ''' DealRelatedContactsIsMain is True. If none is flagged, the loop ends and the function
    ''' returns Nothing.
    ''' </summary>
    Function GetMainContactFromCollection() As clsDealRelatedContact
        Dim contact As clsDealRelatedContact
        ' Stops at the first match, so if more than one contact is flagged, later ones are never
        ' returned.
        For Each contact In Me.DealRelatedContactCollection
            If contact.DealRelatedContactsIsMain Then
                Return contact
            End If
        Next
    End Function

    ''' <summary>
    ''' Removes the first contact flagged as main, then flags con and adds it at the end of the
    ''' collection. Passing Nothing only removes, which leaves the deal with no main contact.
    ''' </summary>
    Sub SetMainContactInCollection(ByVal con As clsDealRelatedContact)
        Dim contact As clsDealRelatedContact
        For Each contact In Me.DealRelatedContactCollection
            If contact.DealRelatedContactsIsMain Then
                Me.DealRelatedContactCollection.Remove(contact)
                ' Leaves the loop right after the removal, so enumeration does not continue over a
                ' collection that has just changed.
                Exit For
            End If
        Next

        If Not con Is Nothing Then
            ' Sets the flag on the object passed in, so the caller's reference sees the change as
            ' well.
            con.DealRelatedContactsIsMain = True
            Me.DealRelatedContactCollection.Add(con)
        End If
    End Sub

End Class
