' Gives the business layer access to document templates by passing save, fetch, delete,
' soft-delete and recover calls to one SYSATRADocTemplate instance per object. It also lists
' templates: GetDocTemplatesForUser asks GetDocTemplatesForUserSQL for a query, then runs it
' through the same instance's GetDataTable. Each pass-through call catches any exception and
' throws a new one built from the original's message and inner exception.
Imports ZallaLix
Public Class SRBLDocTemplate
    Dim objDocTemplate As New ZallaLix.SYSATRADocTemplate("Example Partners Inc", "ExamplePartners")
    'update functions
    Public Function SaveDocTemplate(ByVal doctemplate As clsDocTemplate) As Boolean
        Try
            Return objDocTemplate.SaveDocTemplate(doctemplate)
        Catch ex As Exception
            ' The new exception keeps the message and the original's inner exception, but not the
            ' caught exception itself.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    'retrieve functions
    Public Function GetDocTemplate(ByVal UniqueCode As Long) As clsDocTemplate
        Try
            Return objDocTemplate.GetDocTemplate(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    'delete function
    Public Function DeleteDocTemplate(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDocTemplate.DeleteDocTemplate(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function DeleteDocTemplateFake(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDocTemplate.DeleteDocTemplateFake(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function RecoverDocTemplate(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDocTemplate.RecoverDocTemplate(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    'functions for searching
    Public Function GetDocTemplatesForUser(Optional ByVal Fields As String = "DT.DocTemplateUC AS Value, DT.DocTemplateDescription AS Display", Optional ByVal OrderBy As String = "DT.DocTemplateDescription", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "", Optional ByVal IncludeDeleted As Boolean = False, Optional ByVal myteams As String = "") As DataTable
        'gets a datatable of doc templates given a where filter
        Dim sql As String = GetDocTemplatesForUserSQL(Fields, OrderBy, extrajoin, wherefilter, IncludeDeleted, myteams)
        ' The SQL text comes straight from GetDocTemplatesForUserSQL, so the optional arguments
        ' shape the query exactly as that method describes.
        Return objDocTemplate.GetDataTable(sql)
    End Function
    Public Function GetDocTemplatesForUserSQL(Optional ByVal Fields As String = "DT.DocTemplateUC AS Value, DT.DocTemplateDescription AS Display", Optional ByVal OrderBy As String = "DT.DocTemplateDescription", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "", Optional ByVal IncludeDeleted As Boolean = False, Optional ByVal myteams As String = "") As String
        'tailors a sql to filters and returns it 
        Dim sql, selectstr, wherestr, teamstr As String
        ' An empty myteams falls back to the shared MyTeams value, so callers get the current
        ' user's teams by default.
        If myteams = "" Then
            teamstr = FenriLio.PublicVariables.MyTeams
        Else
            teamstr = myteams
        End If
        ' DISTINCT collapses the duplicate rows the team LEFT JOIN produces when one template is
        ' linked to several teams.
        selectstr = "SELECT DISTINCT " & Fields & " FROM tblDocTemplates DT"
        If Not IncludeDeleted Then
            ' wherestr starts as Nothing, which VB treats as equal to "", so the first condition
            ' added gets WHERE and later ones get AND.
            wherestr &= IIf(wherestr = "", "WHERE", " AND") & " " & "DT.DocTemplateDeleted = 0"
        End If
        'for teams
        If FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) And FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
            selectstr &= " LEFT JOIN tblDocTemplateRelatedTeam DTT ON DT.DocTemplateUC=DTT.DocTemplateUC_FK"
            ' teamstr goes inside IN(...) as given, so it must be a comma-separated list; if it is
            ' empty, the join is still added but no team filter applies.
            If teamstr <> "" Then wherestr &= IIf(wherestr = "", "WHERE", " AND") & " (DTT.TeamUC_FK IN(" & teamstr & ") OR DT.DocTemplateIsMainCompanyDoc=1)"
        End If
        ' Extra joins are added after the team join and before the WHERE text is joined on, since
        ' joins must come before WHERE in the SQL.
        If extrajoin <> "" Then selectstr &= " " & extrajoin                      'add extra join if exists
        'complete sql
        If wherefilter <> "" Then wherestr &= IIf(wherestr = "", "WHERE", " AND") & " (" & wherefilter & ")"

        ' With the defaults and teams off, this gives: SELECT DISTINCT DT.DocTemplateUC AS Value,
        ' DT.DocTemplateDescription AS Display FROM tblDocTemplates DT WHERE DT.DocTemplateDeleted
        ' = 0, and ORDER BY DT.DocTemplateDescription is then added.
        sql = selectstr & " " & wherestr
        'order by filter
        If OrderBy <> "" Then sql &= " ORDER BY " & OrderBy

        GetDocTemplatesForUserSQL = sql
    End Function
    ' end of functions
End Class
