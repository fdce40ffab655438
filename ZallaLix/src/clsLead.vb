''' <summary>
''' Holds one lead: its own key, the ABook entry and user it is tied to, response and assignment
''' status keys, a follow-up date, a note, an import batch name and a response status text. The
''' properties are declared without types, so each takes and returns Object and converts the value
''' into the field's type on assignment. The Integer fields throw InvalidCastException for text such
''' as "n/a" and for DBNull.Value.
''' </summary>
Public Class clsLead


#Region "LEAD VARIABLE DECLARATIONS"
    Private m_LeadUC As Integer                'PRIMARY KEY
    Private m_ABookUC_FK As Integer                          'FOREIGN KEY
    Private m_UserID_FK As String         'FOREIGN KEY
    Private m_LeadResponseStatusUC_FK As Integer
    Private m_LeadFollowUpDate As String
    Private m_LeadAssignmentStatusUC As Integer
    Private m_LeadNote As String
    Private m_ImportBatchName As String
    Private m_LeadResponseStatus As String

#End Region

#Region "LEAD PROPERTIES"
    Public Property LeadUC()
        Get
            LeadUC = m_LeadUC
        End Get
        Set(ByVal value)
            m_LeadUC = value
        End Set
    End Property
    ''' <summary>
    ''' Some property names differ from their fields: LeadABookUC_FK writes m_ABookUC_FK and
    ''' LeadImportBatchName writes m_ImportBatchName, so search for both names when tracing a value.
    ''' </summary>
    Public Property LeadABookUC_FK()
        Get
            LeadABookUC_FK = m_ABookUC_FK
        End Get
        Set(ByVal value)
            m_ABookUC_FK = value
        End Set
    End Property
    Public Property LeadUserID_FK()
        Get
            LeadUserID_FK = m_UserID_FK
        End Get
        Set(ByVal value)
            m_UserID_FK = value
        End Set
    End Property
    Public Property LeadResponseStatusUC_FK()
        Get
            LeadResponseStatusUC_FK = m_LeadResponseStatusUC_FK
        End Get
        Set(ByVal value)
            m_LeadResponseStatusUC_FK = value
        End Set
    End Property
    ''' <summary>
    ''' The follow-up date is a String; assigning a Date converts it using the current culture's
    ''' format, so the stored text can differ from one machine to another.
    ''' </summary>
    Public Property LeadFollowUpDate()
        Get
            LeadFollowUpDate = m_LeadFollowUpDate
        End Get
        Set(ByVal value)
            m_LeadFollowUpDate = value
        End Set
    End Property
    Public Property LeadAssignmentStatusUC()
        Get
            LeadAssignmentStatusUC = m_LeadAssignmentStatusUC
        End Get
        Set(ByVal value)
            m_LeadAssignmentStatusUC = value
        End Set
    End Property
    Public Property LeadNote()
        Get
            LeadNote = m_LeadNote
        End Get
        Set(ByVal value)
            m_LeadNote = value
        End Set
    End Property
    Public Property LeadImportBatchName()
        Get
            LeadImportBatchName = m_ImportBatchName
        End Get
        Set(ByVal value)
            m_ImportBatchName = value
        End Set
    End Property
    Public Property LeadResponseStatus()
        Get
            LeadResponseStatus = m_LeadResponseStatus
        End Get
        Set(ByVal value)
            m_LeadResponseStatus = value
        End Set
    End Property

#End Region


End Class
