' Writes one lead assignment log entry through the inherited SYSATRABase helpers: it first draws a
' new unique code for the row, then passes that code with the lead, assignment description and
' user fields to a stored procedure.
Option Explicit On 
Imports FenriLio
''' <summary>
''' Handles the lead assignment creation
''' </summary>
Public Class SYSATRALeadAssignmentLog
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Adds a record to tblLeadAssignmentLog
    ''' </summary>
    Public Function AddLeadAssignmentLogEntry(ByVal myLeadAssignmentLog As clsLeadAssignmentLog)

        ' The key is always generated here and written back onto the passed object, replacing any
        ' value the caller set, so the caller can read the new code afterwards.
        myLeadAssignmentLog.LeadAssignmentLogUC = GetNextUniqueCode("tblLeadAssignmentLog", "LeadAssignmentLogUC")

        SQL = "usp_AddLeadAssignmentLogEntry"
        InitializeCommand()
        AddParameter("@LeadAssignmentLogUC", SqlDbType.Int, 4, myLeadAssignmentLog.LeadAssignmentLogUC)
        AddParameter("@LeadUC_FK", SqlDbType.Int, 4, myLeadAssignmentLog.LeadUC_FK)
        AddParameter("@AssignmentDescriptionUC_FK", SqlDbType.Int, 4, myLeadAssignmentLog.AssignmentDescriptionUC_FK)
        AddParameter("@ActionByUser", SqlDbType.VarChar, 20, myLeadAssignmentLog.ActionByUser)
        AddParameter("@CurrentUser", SqlDbType.VarChar, 20, myLeadAssignmentLog.CurrentUser)
        AddParameter("@PreviousUser", SqlDbType.VarChar, 20, myLeadAssignmentLog.PreviousUser)
        ExecuteStoredProcedure()
    End Function
End Class
