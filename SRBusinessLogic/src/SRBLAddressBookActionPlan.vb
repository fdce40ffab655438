' Business-layer wrapper that forwards address-book action plan work (saving plans, linking
' appointment and to-do keys, completing, deleting and reading plans and template items) to one
' shared data object created in the constructor. Any exception from that object is rethrown as a
' new exception carrying the original message and inner exception. The template query is assembled
' as SQL text by one method and run through the data object by another, with optional team
' filtering driven by global admin settings.
Imports FenriLio
Imports ZallaLix
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

Public Class SRBLAddressBookActionPlan
    ''' <summary>
    ''' Created once per instance in New and used by every method, so no call needs any setup beyond
    ''' construction.
    ''' </summary>
    Private objABookActionPlan As ZallaLix.SYSATRAAddressBookActionPlan

    Public Sub New()
        objABookActionPlan = New ZallaLix.SYSATRAAddressBookActionPlan("TalneVio LLC", "TalneVio")
    End Sub
    Public Function SaveABookActionPlan(ByVal ActionPlan As ZallaLix.clsAddressBookActionPlan) As Boolean
        Try
            Return objABookActionPlan.SaveABookActionPlan(ActionPlan)
        Catch ex As Exception
            ' The new exception copies only the message and the caught exception's inner
            ' exception, so callers never receive the caught exception object itself.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function SaveABookActionPlanAppointmentKeys(ByVal ActionPlanUC As Integer, ByVal SchedApptUC As Integer) As Boolean
        Try
            Return objABookActionPlan.SaveABookActionPlanAppointmentKeys(ActionPlanUC, SchedApptUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function MarkABookActionPlanComplete(ByVal ActionPlanUC As Integer) As Boolean
        Try
            Return objABookActionPlan.MarkABookActionPlanComplete(ActionPlanUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function SaveABookActionPlanToDoKeys(ByVal ActionPlanUC As Integer, ByVal SchedToDoUC As Integer) As Boolean
        Try
            Return objABookActionPlan.SaveABookActionPlanToDoKeys(ActionPlanUC, SchedToDoUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function GetABookActionPlanCollection(ByVal ABookUC As Long) As ZallaLix.clsAddressBookActionPlanCollection
        Try
            ' CInt narrows the Long key, so a value outside the Integer range raises an overflow
            ' that the Catch rewraps like any other failure.
            Return objABookActionPlan.GetABookActionPlanCollection(CInt(ABookUC))
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function GetABookActionPlan(ByVal ActionPlanUC As Long) As ZallaLix.clsAddressBookActionPlan
        Try
            Return objABookActionPlan.GetABookActionPlan(ActionPlanUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function DeleteABookActionPlan(ByVal ABookUC As Long) As Boolean
        Try

            Return objABookActionPlan.DeleteABookActionPlan(ABookUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function GetABookActionPlanList() As TalneVioDataSet
        Try
            Dim ds As DataSet, ds1 As TalneVioDataSet
            ds = objABookActionPlan.GetABookActionPlanList

            ' Merge matches tables by name, so the first table is renamed to fit the typed
            ' dataset's table; a result with no tables fails here.
            ds.Tables(0).TableName = "usp_GetABookActionPlans"
            ds1 = New TalneVioDataSet
            ds1.Merge(ds)
            Return ds1
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetActionPlanTemplateItems(ByVal TemplateUC As Integer) As DataTable
        Try
            Return objABookActionPlan.GetActionPlanTemplateItems(TemplateUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetActionPlanTemplatesForUser(Optional ByVal Fields As String = "APT.ActionPlanTemplateUC AS Value, APT.ActionPlanName AS Display", Optional ByVal OrderBy As String = "APT.ActionPlanName", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "", Optional ByVal myteams As String = "") As DataTable
        ' The SQL text comes from the companion builder so callers can also obtain the same query
        ' without running it.
        Dim s As String = GetActionPlanTemplatesForUserSQL(Fields, OrderBy, extrajoin, wherefilter, myteams)
        Return objABookActionPlan.GetDataTable(s)
    End Function

    Public Function GetActionPlanTemplatesForUserSQL(Optional ByVal Fields As String = "APT.ActionPlanTemplateUC AS Value, APT.ActionPlanName AS Display", Optional ByVal OrderBy As String = "APT.ActionPlanName", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "", Optional ByVal myteams As String = "") As String
        Dim sCount As String = ""
        Dim sWhere As String = ""
        Dim sSql As String = ""
        Dim teams As String
        ' An empty argument falls back to the global team list, so passing no teams does not by
        ' itself remove team filtering.
        If myteams = "" Then
            teams = FenriLio.PublicVariables.MyTeams
        Else
            teams = myteams
        End If
        sCount = "SELECT DISTINCT " & Fields & " FROM tblActionPlanTemplates APT"
        ' The team join is added only when both settings parse as true; otherwise templates are
        ' listed regardless of team.
        If FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams) And FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
            sCount &= " LEFT JOIN tblActionPlanTemplateRelatedTeam APTT ON APT.ActionPlanTemplateUC=APTT.ActionPlanTemplateUC_FK"
            If Not teams = "" Then
                ' With teams "3,7" this yields "WHERE APTT.TeamUC_FK IN(3,7)"; the list is
                ' inserted as written, so it must already be comma-separated SQL values.
                sWhere &= IIf(sWhere = "", "WHERE", " AND") & " APTT.TeamUC_FK IN(" & teams & ")"
            End If
        End If

        If Not extrajoin = "" Then
            ' Joins are kept in sCount and conditions in sWhere, so an extra join always lands
            ' before the WHERE clause even though team conditions were built first.
            sCount &= " " & extrajoin
        End If
        If Not wherefilter = "" Then
            ' With teams "3" and filter "x=1" the clause becomes "WHERE APTT.TeamUC_FK IN(3) AND
            ' (x=1)"; the brackets keep an OR inside the filter from escaping.
            sWhere &= IIf(sWhere = "", "WHERE", " AND") & " (" & wherefilter & ")"
        End If
        sSql = sCount & " " & sWhere
        If Not OrderBy = "" Then
            ' An empty OrderBy leaves the rows unsorted; DISTINCT above removes duplicates that
            ' the team join produces when a template belongs to several listed teams.
            sSql &= " ORDER BY " & OrderBy
        End If
        Return sSql
    End Function

End Class
