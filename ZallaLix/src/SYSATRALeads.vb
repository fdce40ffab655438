Option Explicit On 
Imports FenriLio
''' <summary>
''' Manages all the leads records in tblLeads
''' </summary>
Public Class SYSATRALeads
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Adds a record if primary key is 0 or updates it
    ''' </summary>
    ''' <returns>The unique code of the lead</returns>
    Public Function SaveLead(ByVal myLead As clsLead) As Integer
        If myLead.LeadUC = 0 Then
            myLead.LeadUC = GetNextUniqueCode("tblLeads", "LeadUC")
            AddLead(myLead)
        Else
            UpdateLead(myLead)
        End If
        Return myLead.LeadUC
    End Function

    ''' <summary>
    ''' Adds a new lead in tblLeads
    ''' </summary>
    Private Function AddLead(ByVal myLead As clsLead)

        SQL = "usp_AddLead"
        InitializeCommand()
        AddParameter("@LeadUC", SqlDbType.Int, 4, myLead.LeadUC)
        AddParameter("@ABookUC_FK", SqlDbType.Int, 4, myLead.LeadABookUC_FK)
        AddParameter("@AssignmentStatusUC_FK", SqlDbType.Int, 4, myLead.LeadAssignmentStatusUC)
        ExecuteStoredProcedure()
    End Function

    ''' <summary>
    ''' updates a lead in tblLeads
    ''' </summary>
    Private Function UpdateLead(ByVal myLead As clsLead)
        SQL = "usp_UpdateLead"
        InitializeCommand()
        AddParameter("@LeadUC", SqlDbType.Int, 4, myLead.LeadUC)
        AddParameter("@ABookUC_FK", SqlDbType.Int, 4, myLead.LeadABookUC_FK)
        AddParameter("@AssignmentStatusUC_FK", SqlDbType.Int, 4, myLead.LeadAssignmentStatusUC)
        AddParameter("@LeadResponseStatusUC_FK", SqlDbType.Int, 4, myLead.LeadResponseStatusUC_FK)
        AddParameter("@FollowUpDate", SqlDbType.DateTime, 16, SqlFormatDateValue(myLead.LeadFollowUpDate))
        ExecuteStoredProcedure()
    End Function

    ''' <summary>
    ''' Gets the starting lead status
    ''' </summary>
    ''' <returns>The status id</returns>
    Public Function GetStartingLeadStatus() As Integer
        Dim ds As DataSet = New DataSet
        Dim dt As DataTable = New DataTable

        SQL = "usp_GetStartingLeadStatus"
        InitializeCommand()
        FillDataSet(ds, "LeadStatus")
        dt = ds.Tables("LeadStatus")
        If dt.Rows.Count > 0 Then
            Return dt.Rows(0).Item("StatusUC")
        End If
    End Function

    ''' <summary>
    ''' Gets the leads assigned to a user
    ''' </summary>
    ''' <returns>The leads assigned to a user</returns>
    Public Function GetLeadsForUser(ByVal UserID_FK As String) As DataSet
        Dim ds As DataSet = New DataSet

        SQL = "usp_GetLeadsPerUser"
        InitializeCommand()
        AddParameter("@UserID_FK", SqlDbType.VarChar, 20, UserID_FK)
        FillDataSet(ds, "LeadsList")
        Return ds
    End Function

    ''' <summary>
    ''' Gets a lead
    ''' </summary>
    ''' <returns>The lead object</returns>
    Public Function GetLead(ByVal LeadUC As Integer) As clsLead
        Dim ds As DataSet = New DataSet
        Dim dt As DataTable = New DataTable

        SQL = "usp_GetLead"
        InitializeCommand()
        AddParameter("@LeadUC", SqlDbType.Int, 4, LeadUC)
        FillDataSet(ds, "usp_GetLead")
        Dim myCaller As New clsLead
        dt = ds.Tables("usp_GetLead")
        If dt.Rows.Count > 0 Then
            myCaller.LeadABookUC_FK = dt.Rows(0).Item("LeadABookUC_FK") & ""
            myCaller.LeadFollowUpDate = dt.Rows(0).Item("ABookFollowUpDate") & ""
            myCaller.LeadUC = LeadUC
            myCaller.LeadResponseStatusUC_FK = Val(dt.Rows(0).Item("LeadResponseStatusUC_FK") & "")
            myCaller.LeadResponseStatus = dt.Rows(0).Item("LeadResponseStatus") & ""
            myCaller.LeadUserID_FK = dt.Rows(0).Item("LeadUserID_FK") & ""
            myCaller.LeadImportBatchName = dt.Rows(0).Item("ImportBatchName") & ""
            myCaller.LeadResponseStatus = dt.Rows(0).Item("LeadResponseStatus") & ""
        End If
        Return myCaller
    End Function

    ''' <summary>
    ''' Gets the leads to be assigned
    ''' </summary>
    ''' <param name="sqlStatement">The statement that selects the leads</param>
    ''' <returns>The leads to be assigned</returns>
    Public Function GetLeadsToBeAssigned(ByVal sqlStatement As String) As DataSet
        Dim ds As DataSet = New DataSet
        SQL = sqlStatement
        InitializeCommand()
        FillDataSet(ds, "Leads")
        Return ds
    End Function

    ''' <summary>
    ''' Assigns leads to users
    ''' </summary>
    ''' <returns>True if successful</returns>
    Public Function AssignLeads(ByVal myLead As clsLead) As Boolean
        SQL = "usp_AssignLead"
        InitializeCommand()
        AddParameter("@LeadUC", SqlDbType.Int, 4, myLead.LeadUC)
        AddParameter("@LeadUserID_FK", SqlDbType.VarChar, 20, myLead.LeadUserID_FK)
        AddParameter("@LeadAssignmentStatusUC_FK", SqlDbType.Int, 4, myLead.LeadAssignmentStatusUC)
        AddParameter("@LeadResponseStatusUC_FK", SqlDbType.Int, 4, myLead.LeadResponseStatusUC_FK)
        ExecuteStoredProcedure()
        Return True
    End Function
End Class
