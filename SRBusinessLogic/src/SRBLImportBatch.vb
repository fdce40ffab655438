' Forwards saving, fetching and deleting of import batches to one SYSATRAImportBatch instance
' created in the constructor. It also builds a SELECT listing import batches and runs it through
' that same instance to return a DataTable; when both team settings are on, the list is limited to
' the current user's teams.
Imports ZallaLix
Imports FenriLio
Public Class SRBLImportBatch

    Private objImportBatch As SYSATRAImportBatch

    Sub New()
        ' Id stuff
        objImportBatch = New SYSATRAImportBatch("Contoso Software LLC", "ContosoApp")
    End Sub

    Public Function SaveImportBatch(ByVal impbat As clsImportBatch) As Boolean
        Return objImportBatch.SaveImportBatch(impbat)
    End Function

    Public Function GetImportBatch(ByVal UniqueCode As Long) As clsImportBatch
        Return objImportBatch.GetImportBatch(UniqueCode)
    End Function

    Public Function DeleteImportBatch(ByVal UniqueCode As Long) As Boolean
        ' The second argument is fixed at False, so callers have no way to set it.
        Return objImportBatch.DeleteImportBatch(UniqueCode, False)
    End Function

    Public Function GetMapUCOnImportBatch(ByVal UniqueCode As Long) As Long
        Return objImportBatch.GetMapUCOnImportBatch(UniqueCode)
    End Function

    Public Function GetImportBatchesForUser(Optional ByVal Fields As String = "IB.ImportBatchUC AS Value, IB.ImportBatchName AS Display", Optional ByVal OrderBy As String = "IB.ImportBatchName", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "") As DataTable
        Dim sSQL As String
        sSQL = GetImportBatchesForUserSQL(Fields, OrderBy, extrajoin, wherefilter)
        Return objImportBatch.GetDataTable(sSQL)
    End Function

    Public Function GetImportBatchesForUserSQL(Optional ByVal Fields As String = "IB.ImportBatchUC AS Value, IB.ImportBatchName AS Display", Optional ByVal OrderBy As String = "IB.ImportBatchName", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "") As String
        Dim mysql As String
        ' mywhere starts as Nothing, which VB treats as "" in both the comparison and the
        ' concatenation, so the first condition added gets WHERE and any later one gets AND.
        Dim mywhere As String

        Dim myTeams As String
        myTeams = PublicVariables.MyTeams 'Note - this only contains teams that you are a member of - not ALL teams
        mysql = "SELECT DISTINCT " & Fields & " FROM tblImportBatch IB"

        ' The join is added whenever both settings parse as true, but with an empty team list no
        ' team condition follows, so every batch is listed; DISTINCT removes rows duplicated by
        ' the join.
        If Functions.DataFormat.GetBooleanFromString(ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams) And Functions.DataFormat.GetBooleanFromString(ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
            mysql &= " LEFT JOIN tblImportBatchRelatedTeam IBT ON IB.ImportBatchUC=IBT.ImportBatchUC_FK"
            If myTeams <> "" Then
                mywhere &= IIf(mywhere = "", "WHERE", " AND") & " IBT.TeamUC_FK IN(" & myTeams & ")"
            End If
        End If

        If extrajoin <> "" Then mysql &= " " & extrajoin
        ' The parentheses keep any OR inside the caller's filter from escaping the AND with the
        ' team condition.
        If wherefilter <> "" Then mywhere &= IIf(mywhere = "", "WHERE", " AND") & " (" & wherefilter & ")"

        ' For example, with the default arguments and teams off, this gives "SELECT DISTINCT
        ' IB.ImportBatchUC AS Value, IB.ImportBatchName AS Display FROM tblImportBatch IB ORDER BY
        ' IB.ImportBatchName", with an extra space before ORDER BY.
        GetImportBatchesForUserSQL = mysql & " " & mywhere
        If OrderBy <> "" Then GetImportBatchesForUserSQL &= " ORDER BY " & OrderBy
    End Function

End Class
