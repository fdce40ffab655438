''' <summary>
''' Links a member record to an entity record through their unique codes, with an ownership share,
''' all kept as strings; clsAddressBookEntity fills it from a company's contact list with
''' PercentOwnership set to "0".
''' </summary>
Public Class clsAddressBookEntityMember

    Private m_EntityABookUC_FK As String
    Private m_MemberABookUC_FK As String
    Private m_PercentOwnership As String

    Public Sub Dispose()
        ' bypass
    End Sub

    Public Property EntityABookUC_FK() As String
        Get
            Return m_EntityABookUC_FK
        End Get
        Set(ByVal Value As String)
            m_EntityABookUC_FK = Value
        End Set
    End Property

    Public Property MemberABookUC_FK() As String
        Get
            Return m_MemberABookUC_FK
        End Get
        Set(ByVal Value As String)
            m_MemberABookUC_FK = Value
        End Set
    End Property

    Public Property PercentOwnership() As String
        Get
            Return m_PercentOwnership
        End Get
        Set(ByVal Value As String)
            m_PercentOwnership = Value
        End Set
    End Property

End Class
