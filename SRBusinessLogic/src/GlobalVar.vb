' Two thin business-layer wrappers, SRBLExpenses and SRBLExcelImportMap, each hold one ZallaLix
' data-access object built with fixed constructor strings and forward calls to it. Most methods
' catch any exception and throw a new Exception with the caught message and the caught exception's
' InnerException. The import-map class also builds a SELECT over tblExcelImportMaps, narrowed to
' the current user's teams when team settings allow, and runs it through its data object.
Imports FenriLio.Functions.DataFormat

Public Class SRBLExpenses
    ''' <summary>
    ''' Created once per SRBLExpenses instance and shared by all of its methods.
    ''' </summary>
    Dim objExpenses As New ZallaLix.SYSATRAExpenses("TalneVio LLC", "TalneVio")

#Region "Admin Side Functions"


#Region "Main Functions"
    Public Function SaveExpenses(ByVal Expenses As ZallaLix.clsExpenses) As Boolean
        Try
            Return objExpenses.SaveExpenses(Expenses)
        Catch ex As Exception
            ' The new exception wraps the caught exception's inner exception, not the caught
            ' exception itself.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function GetExpenses(ByVal UniqueCode As Long) As ZallaLix.clsExpenses
        Try
            Return objExpenses.GetExpenses(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function DeleteExpenses(ByVal UniqueCode As Long) As Boolean
        Try
            Return objExpenses.DeleteExpenses(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
#End Region

#Region "Secondary Functions"
    ''' <summary>
    ''' No Try block here, so errors from the data layer reach the caller unwrapped.
    ''' </summary>
    Public Function FillDefaultExpensesOnProperty(ByVal Propertyuc As Long, ByVal UserLogin As String, ByVal MinYear As String, ByVal MaxYear As String) As Boolean
        Return objExpenses.FillDefaultExpensesOnProperty(Propertyuc, UserLogin, MinYear, MaxYear)
    End Function
    Public Function GetExpensesCollection(ByVal PropertyUC As Long, ByVal MinYear As String, ByVal MaxYear As String) As ZallaLix.clsExpensesCollection
        Try
            Return objExpenses.GetExpensesCollection(PropertyUC, MinYear, MaxYear)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function GetExpensesStartupCollection(ByVal PropertyUC As Long) As ZallaLix.clsExpensesCollection
        Try
            Return objExpenses.GetExpensesStartupCollection(PropertyUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function SaveExpensesCollection(ByVal PropertyUC As Long, ByVal Expensescol As ZallaLix.clsExpensesCollection) As Boolean
        Try
            Return objExpenses.SaveExpensesCollection(PropertyUC, Expensescol)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

#End Region

#End Region

End Class

Public Class SRBLExcelImportMap
    Dim objExcelImportMap As New ZallaLix.SYSATRAExcelImportMap("TalneVio LLC", "TalneVio")

#Region "Admin Side Functions"


#Region "Main Functions"
    Public Function SaveExcelImportMap(ByVal ExcelImportMap As ZallaLix.clsExcelImportMap) As Boolean
        Try
            Return objExcelImportMap.SaveExcelImportMap(ExcelImportMap)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function GetExcelImportMap(ByVal UniqueCode As Long) As ZallaLix.clsExcelImportMap
        Try
            Return objExcelImportMap.GetExcelImportMap(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other methods, errors are not rewrapped here.
    ''' </summary>
    Public Function DeleteExcelImportMap(ByVal UniqueCode As Long, ByVal DontDeleteIfNamed As Boolean) As Boolean
        Return objExcelImportMap.DeleteExcelImportMap(UniqueCode, DontDeleteIfNamed)
    End Function
#End Region

#Region "Secondary Functions"
    ''' <summary>
    ''' The default Fields alias the key and name as Value and Display.
    ''' </summary>
    Public Function GetExcelImportMapsForUser(Optional ByVal Fields As String = "EIM.ExcelImportMapUC AS Value, EIM.ExcelImportMapName AS Display", Optional ByVal OrderBy As String = "EIM.ExcelImportMapName", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "") As DataTable
        Dim sql As String
        sql = GetExcelImportMapsForUserSQL(Fields, OrderBy, extrajoin, wherefilter)
        Return objExcelImportMap.GetDataTable(sql)
    End Function
    Public Function GetExcelImportMapsForUserSQL(Optional ByVal Fields As String = "EIM.ExcelImportMapUC AS Value, EIM.ExcelImportMapName AS Display", Optional ByVal OrderBy As String = "EIM.ExcelImportMapName", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "") As String
        Dim baseSQL As String
        Dim sql As String
        ' Inserted verbatim into IN(...), so it must already be a comma-separated list of team
        ' keys.
        Dim filterteams As String = FenriLio.PublicVariables.MyTeams
        baseSQL = "SELECT DISTINCT " & Fields & " FROM tblExcelImportMaps EIM"
        Dim wherefilters As String
        ' Team filtering needs both settings to read as true; if either is off, every map is
        ' eligible.
        If (GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) And _
                GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams)) Then
            ' A map linked to several teams yields one joined row per team, which the DISTINCT
            ' above collapses.
            baseSQL = baseSQL & " LEFT JOIN tblExcelImportMapRelatedTeam EIMT ON EIM.ExcelImportMapUC=EIMT.ExcelImportMapUC_FK"
            ' With no teams listed, the join is still added but no team condition is applied.
            If filterteams <> "" Then
                ' wherefilters starts as Nothing, which VB compares equal to "", so the first
                ' condition gets WHERE and later ones get AND.
                wherefilters = wherefilters & IIf(wherefilters = "", "WHERE", " AND") & " EIMT.TeamUC_FK IN(" & filterteams & ")"
            End If
        End If
        ' Caller joins come after the team join, so they may reference EIMT when it is present.
        If extrajoin <> "" Then baseSQL = baseSQL & " " & extrajoin
        If wherefilter <> "" Then
            ' Parentheses keep any OR inside the caller's filter from escaping the AND with the
            ' team condition.
            wherefilters = wherefilters & IIf(wherefilters = "", "WHERE", " AND") & " (" & wherefilter & ")"
        End If
        ' Example: teams enabled, MyTeams "3,7", wherefilter "X=1" gives "... LEFT JOIN ... WHERE
        ' EIMT.TeamUC_FK IN(3,7) AND (X=1) ORDER BY EIM.ExcelImportMapName".
        sql = baseSQL & " " & wherefilters
        ' Passing an empty OrderBy drops the ORDER BY clause entirely.
        If OrderBy <> "" Then
            sql = sql & " ORDER BY " & OrderBy
        End If
        GetExcelImportMapsForUserSQL = sql
    End Function


#End Region

#End Region

End Class
