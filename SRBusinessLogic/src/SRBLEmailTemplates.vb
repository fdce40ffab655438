' Gives access to email templates by handing save and load to a ZallaLix.SYSATRAEmailTemplates
' created in the constructor. It also builds a SQL query that lists templates.
' GetEmailTemplatesForUser gets its SQL text from GetEmailTemplatesForUserSQL and runs it through
' that same object's GetDataTable. The query builder reads the global team settings and the
' current team list.
Imports FenriLio.Functions.DataFormat
Imports ZallaLix
Imports FenriLio

Public Class SRBLEmailTemplates

    Private objEmailTemplates As ZallaLix.SYSATRAEmailTemplates

    Public Sub New()
        objEmailTemplates = New ZallaLix.SYSATRAEmailTemplates("Northwind Tools Inc", "NorthwindTools")
    End Sub

    Public Function SaveEmailTemplate(ByVal myEmailTemplate As ZallaLix.clsEmailTemplate) As Integer

        Return objEmailTemplates.SaveEmailTemplate(myEmailTemplate)

    End Function

    Public Function GetEmailTemplate(ByVal EmailTemplateUC As Integer) As ZallaLix.clsEmailTemplate
        Return objEmailTemplates.GetEmailTemplate(EmailTemplateUC)

    End Function

    Public Function GetEmailTemplatesForUser(Optional ByVal Fields As String = "ET.EmailTemplateUC AS Value, ET.EmailTemplateDescription AS Display", Optional ByVal OrderBy As String = "ET.EmailTemplateDescription", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "", Optional ByVal IncludeDeleted As Boolean = False, Optional ByVal myteams As String = "") As DataTable

        Dim strSQL As String

        strSQL = GetEmailTemplatesForUserSQL(Fields, OrderBy, extrajoin, wherefilter, IncludeDeleted, myteams)

        Return objEmailTemplates.GetDataTable(strSQL)

    End Function

    Public Function GetEmailTemplatesForUserSQL(Optional ByVal Fields As String = "ET.EmailTemplateUC AS Value, ET.EmailTemplateDescription AS Display", Optional ByVal OrderBy As String = "ET.EmailTemplateDescription", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "", Optional ByVal IncludeDeleted As Boolean = False, Optional ByVal myteams As String = "") As String

        Dim strSQL As String
        Dim strWhere As String
        Dim mySQL As String

        Dim strMyTeams As String

        ' An empty myteams falls back to FenriLio.PublicVariables.MyTeams, so callers pass a team
        ' list only to override it.
        If myteams = "" Then
            strMyTeams = FenriLio.PublicVariables.MyTeams
        Else
            strMyTeams = myteams
        End If

        ' DISTINCT stops a template related to several teams from appearing once per matching team
        ' row after the LEFT JOIN below.
        strSQL = "SELECT DISTINCT " & Fields & " FROM tblEmailTemplates ET"
        If Not IncludeDeleted Then
            ' Each condition starts with WHERE while strWhere is still empty, and with AND after
            ' that.
            strWhere = strWhere & IIf(strWhere = "", "WHERE", " AND") & " ET.EmailTemplateIsDeleted = 0"
        End If
        ' Team filtering applies only when EnableTeams and FilterByTeams both parse as true. If
        ' the team list is empty, the join is still added but no team condition limits the rows.
        If GetBooleanFromString(ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams) = True And GetBooleanFromString(ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams) = True Then
            strSQL = strSQL & " LEFT JOIN tblEmailTemplateRelatedTeam ETT ON ET.EmailTemplateUC=ETT.EmailTemplateUC_FK"
            If Not strMyTeams = "" Then
                ' strMyTeams goes into IN(...) unchanged, so "3,7" gives ETT.TeamUC_FK IN(3,7).
                strWhere = strWhere & IIf(strWhere = "", "WHERE", " AND") & " ETT.TeamUC_FK IN(" & strMyTeams & ")"
            End If
        End If
        If extrajoin <> "" Then
            strSQL = strSQL & " " & extrajoin
        End If
        If wherefilter <> "" Then
            ' The caller's filter is wrapped in parentheses so that an OR inside it cannot escape
            ' the AND conditions before it.
            strWhere = strWhere & IIf(strWhere = "", "WHERE", " AND") & " (" & wherefilter & ")"
        End If

        mySQL = strSQL & " " & strWhere

        ' An empty OrderBy leaves the rows unordered.
        If OrderBy <> "" Then
            mySQL = mySQL & " ORDER BY " & OrderBy
        End If

        GetEmailTemplatesForUserSQL = mySQL

    End Function


End Class
