''' <summary>
''' One entry in a lead's assignment history: its own key, the lead it belongs to, an assignment
''' description key, who acted and when, and the previous and current user. The three keys are
''' Integers and the rest are Strings, all reached through untyped Object properties that convert on
''' assignment, so setting LeadUC_FK to "15" stores 15 and setting it to Nothing stores 0.
''' </summary>
Public Class clsLeadAssignmentLog

#Region "LEAD ASSIGNMENT LOG VARIABLE DECLARATIONS"
    Private m_LeadAssignmentLogUC As Integer                'PRIMARY KEY
    Private m_LeadUC_FK As Integer                          'FOREIGN KEY
    Private m_AssignmentDescriptionUC_FK As Integer         'FOREIGN KEY
    Private m_ActionByUser As String
    Private m_ActionDate As String
    ''' <summary>
    ''' The previous and current user are separate strings, and nothing checks that they differ, so
    ''' an entry can record a reassignment to the same user.
    ''' </summary>
    Private m_PreviousUser As String
    Private m_CurrentUser As String

#End Region

#Region "LEAD ASSIGNMENT LOG PROPERTIES"
    Public Property LeadAssignmentLogUC()
        Get
            LeadAssignmentLogUC = m_LeadAssignmentLogUC
        End Get
        Set(ByVal value)
            m_LeadAssignmentLogUC = value
        End Set
    End Property
    Public Property LeadUC_FK()
        Get
            LeadUC_FK = m_LeadUC_FK
        End Get
        Set(ByVal value)
            m_LeadUC_FK = value
        End Set
    End Property
    Public Property AssignmentDescriptionUC_FK()
        Get
            AssignmentDescriptionUC_FK = m_AssignmentDescriptionUC_FK
        End Get
        Set(ByVal value)
            m_AssignmentDescriptionUC_FK = value
        End Set
    End Property
    Public Property ActionByUser()
        Get
            ActionByUser = m_ActionByUser
        End Get
        Set(ByVal value)
            m_ActionByUser = value
        End Set
    End Property
    Public Property ActionDate()
        Get
            ActionDate = m_ActionDate
        End Get
        Set(ByVal value)
            m_ActionDate = value
        End Set
    End Property
    Public Property PreviousUser()
        Get
            PreviousUser = m_PreviousUser
        End Get
        Set(ByVal value)
            m_PreviousUser = value
        End Set
    End Property
    Public Property CurrentUser()
        Get
            CurrentUser = m_CurrentUser
        End Get
        Set(ByVal value)
            m_CurrentUser = value
        End Set
    End Property
#End Region

End Class
