' Three thin wrapper classes hand note, lead and lead-assignment-log operations to matching
' ZallaLix objects, each built in its constructor with the same two fixed strings. Only the note
' methods catch and rethrow errors, and the log method returns the key read back from the object
' it was given.
Imports ZallaLix
Public Class SRBLNotes
    Private objNote As ZallaLix.SYSATRANotes
    Public Sub New()
        objNote = New SYSATRANotes("TalneVio LLC", "TalneVio")
    End Sub
    Public Function SaveNote(ByVal note As ZallaLix.clsNotes, ByVal userID As String) As Boolean
        Try
            Return objNote.SaveNote(note, userID)
        Catch ex As Exception
            ' Only the message and the inner exception are kept, so callers see a plain Exception
            ' without the caught exception's type or stack trace.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function GetNote(ByVal UniqueCode As Long) As ZallaLix.clsNotes
        Try
            Return objNote.GetNote(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function DeleteNote(ByVal UniqueCode As Long) As Boolean
        Try
            ' CStr turns the Long key into its decimal text, e.g. 42 becomes "42", before it is
            ' passed on.
            Return objNote.DeleteNote(CStr(UniqueCode))
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
End Class
Public Class SRBLLeads
    Private objLeads As SYSATRALeads
    Public Sub New()
        objLeads = New SYSATRALeads("TalneVio LLC", "TalneVio")
    End Sub
    Public Function SaveLead(ByVal myLead As clsLead) As Integer
        ' With no Try here, exceptions from the lead calls reach the caller unchanged.
        Return objLeads.SaveLead(myLead)
    End Function
    Public Function GetStartingLeadStatus() As Integer
        Return objLeads.GetStartingLeadStatus()
    End Function
    Public Function GetLeadsForUser(ByVal UserID_FK As String) As DataSet
        Return objLeads.GetLeadsForUser(UserID_FK)
    End Function
    Public Function GetLead(ByVal LeadUC As Integer) As ZallaLix.clsLead
        Return objLeads.GetLead(LeadUC)
    End Function

    Public Function GetLeadsToBeAssigned(ByVal sql As String) As DataSet
        Return objLeads.GetLeadsToBeAssigned(sql)
    End Function

    Public Function AssignLeads(ByVal myLead As clsLead) As Boolean
        Return objLeads.AssignLeads(myLead)
    End Function
End Class

Public Class SRBLLeadAssignmentLog
    Private objLeads As SYSATRALeadAssignmentLog
    Public Sub New()
        objLeads = New SYSATRALeadAssignmentLog("TalneVio LLC", "TalneVio")
    End Sub
    Public Function AddLogEntry(ByVal myLeadAssignmentLog As clsLeadAssignmentLog) As Integer
        objLeads.AddLeadAssignmentLogEntry(myLeadAssignmentLog)
        ' The key is read from the same object after the add, and any result of the call itself is
        ' not used.
        Return myLeadAssignmentLog.LeadAssignmentLogUC
    End Function
End Class
