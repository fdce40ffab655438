''' <summary>
''' Loads, saves and deletes one import batch row through stored procedures, using the command
''' helpers of SYSATRABase.
''' </summary>
Public Class SYSATRAImportBatch
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Chooses insert or update from ImportBatchUC: a value of "0" means the batch is not yet
    ''' stored. For example, "0" leads to a new code and AddImportBatch, while "42" leads to
    ''' UpdateImportBatch for row 42. An empty or non-numeric code makes CDbl throw before either
    ''' path runs.
    ''' </summary>
    Public Function SaveImportBatch(ByVal impbat As clsImportBatch) As Boolean
        If CDbl(impbat.ImportBatchUC) = 0 Then
            ' The new code is written into impbat before the insert, so the add procedure receives
            ' it as @ImportBatchUC.
            impbat.ImportBatchUC = CStr(GetNextUniqueCode("tblImportBatch", "ImportBatchUC", "", 0, False))
            Return AddImportBatch(impbat)
        Else
            Return UpdateImportBatch(impbat)
        End If
    End Function

    ''' <summary>
    ''' Sends every batch field to usp_AddImportBatch. It returns True once the call comes back
    ''' without an exception.
    ''' </summary>
    Private Function AddImportBatch(ByVal impbat As clsImportBatch) As Boolean
        ' Every call in this class follows the same order: set SQL, call InitializeCommand, then
        ' add parameters, then execute.
        SQL = "usp_AddImportBatch"
        InitializeCommand()
        ' Parameter names must match those declared by the stored procedure. Int parameters use
        ' size 4 and VarChar parameters use size 100.
        AddParameter("@ImportBatchUC", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchUC, True, -1))
        AddParameter("@ImportBatchTableUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchTableUC_FK, True, -1))
        AddParameter("@ImportBatchName", SqlDbType.VarChar, 100, SqlFormatCharValue(impbat.ImportBatchName))
        AddParameter("@ImportBatchDuplicateSetting", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchDuplicateSetting, True, -1))
        AddParameter("@ImportBatchQuickAddSetting", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchQuickAddSetting, True, -1))
        AddParameter("@ImportBatchNumRecordsImported", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchNumRecordsImported, True, -1))
        AddParameter("@ImportBatchNumRecordsRejected", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchNumRecordsRejected, True, -1))
        AddParameter("@ImportBatchSourceFileName", SqlDbType.VarChar, 100, SqlFormatCharValue(impbat.ImportBatchSourceFileName))
        AddParameter("@ImportBatchCompletionStatus", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchCompletionStatus, True, -1))
        ' The date goes through SqlFormatDateValue, unlike the numeric and text fields.
        AddParameter("@ImportBatchImportDateTime", SqlDbType.DateTime, 16, SqlFormatDateValue(impbat.ImportBatchImportDateTime))
        AddParameter("@ImportBatchImportUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(impbat.ImportBatchImportUserLogin_FK))
        AddParameter("@ImportBatchExcelImportMapUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchExcelImportMapUC_FK, True, -1))
        ExecuteStoredProcedure()
        Return True
    End Function
    
    ''' <summary>
    ''' Sends the same twelve parameters, in the same order, as AddImportBatch. ImportBatchUC
    ''' selects the row to change.
    ''' </summary>
    Private Function UpdateImportBatch(ByVal impbat As clsImportBatch) As Boolean
        SQL = "usp_UpdateImportBatch"
        InitializeCommand()
        AddParameter("@ImportBatchUC", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchUC, True, -1))
        AddParameter("@ImportBatchTableUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchTableUC_FK, True, -1))
        AddParameter("@ImportBatchName", SqlDbType.VarChar, 100, SqlFormatCharValue(impbat.ImportBatchName))
        AddParameter("@ImportBatchDuplicateSetting", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchDuplicateSetting, True, -1))
        AddParameter("@ImportBatchQuickAddSetting", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchQuickAddSetting, True, -1))
        AddParameter("@ImportBatchNumRecordsImported", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchNumRecordsImported, True, -1))
        AddParameter("@ImportBatchNumRecordsRejected", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchNumRecordsRejected, True, -1))
        AddParameter("@ImportBatchSourceFileName", SqlDbType.VarChar, 100, SqlFormatCharValue(impbat.ImportBatchSourceFileName))
        AddParameter("@ImportBatchCompletionStatus", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchCompletionStatus, True, -1))
        AddParameter("@ImportBatchImportDateTime", SqlDbType.DateTime, 16, SqlFormatDateValue(impbat.ImportBatchImportDateTime))
        AddParameter("@ImportBatchImportUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(impbat.ImportBatchImportUserLogin_FK))
        AddParameter("@ImportBatchExcelImportMapUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(impbat.ImportBatchExcelImportMapUC_FK, True, -1))
        ExecuteStoredProcedure()
        Return True
    End Function
    
    ''' <summary>
    ''' Reads one batch by its code. If no row is found, an empty clsImportBatch is returned rather
    ''' than Nothing, so callers cannot tell "missing" from "blank" by the result alone.
    ''' </summary>
    Public Function GetImportBatch(ByVal UniqueCode As Long) As clsImportBatch
        Dim dsImportBatch As New DataSet

        SQL = "usp_GetImportBatch"
        InitializeCommand()
        AddParameter("@ImportBatchUC", SqlDbType.Int, 4, UniqueCode)
        ' The table name given here must match the name read back below, or Tables returns
        ' Nothing.
        FillDataSet(dsImportBatch, "usp_GetImportBatch")

        Dim dtImportBatch As DataTable
        Dim impbat As New clsImportBatch

        dtImportBatch = dsImportBatch.Tables("usp_GetImportBatch")
        ' Only the first row is used. Any further rows are ignored.
        If dtImportBatch.Rows.Count > 0 Then
            ' Appending "" makes VB treat a DBNull column as an empty string, so null columns load
            ' as "" instead of throwing. Every field is stored as text, numbers included.
            impbat.ImportBatchUC = CStr(dtImportBatch.Rows(0)("ImportBatchUC") & "")
            impbat.ImportBatchTableUC_FK = CStr(dtImportBatch.Rows(0)("ImportBatchTableUC_FK") & "")
            impbat.ImportBatchName = CStr(dtImportBatch.Rows(0)("ImportBatchName") & "")
            impbat.ImportBatchDuplicateSetting = CStr(dtImportBatch.Rows(0)("ImportBatchDuplicateSetting") & "")
            impbat.ImportBatchQuickAddSetting = CStr(dtImportBatch.Rows(0)("ImportBatchQuickAddSetting") & "")
            impbat.ImportBatchNumRecordsImported = CStr(dtImportBatch.Rows(0)("ImportBatchNumRecordsImported") & "")
            impbat.ImportBatchNumRecordsRejected = CStr(dtImportBatch.Rows(0)("ImportBatchNumRecordsRejected") & "")
            impbat.ImportBatchSourceFileName = CStr(dtImportBatch.Rows(0)("ImportBatchSourceFileName") & "")
            impbat.ImportBatchCompletionStatus = CStr(dtImportBatch.Rows(0)("ImportBatchCompletionStatus") & "")
            ' The DateTime is turned into text by VB's default conversion, which follows the
            ' current culture.
            impbat.ImportBatchImportDateTime = CStr(dtImportBatch.Rows(0)("ImportBatchImportDateTime") & "")
            impbat.ImportBatchImportUserLogin_FK = CStr(dtImportBatch.Rows(0)("ImportBatchImportUserLogin_FK") & "")
            impbat.ImportBatchExcelImportMapUC_FK = CStr(dtImportBatch.Rows(0)("ImportBatchExcelImportMapUC_FK") & "")
        End If

        Return impbat
    End Function
    
    ''' <summary>
    ''' Removes the row by code through usp_DeleteImportBatch. It returns True once the call comes
    ''' back without an exception.
    ''' </summary>
    Public Function DeleteImportBatch(ByVal UniqueCode As Long, Optional ByVal deletemap As Boolean = False) As Boolean

        SQL = "usp_DeleteImportBatch"
        InitializeCommand()
        AddParameter("@ImportBatchUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        Return True
    End Function

    ''' <summary>
    ''' Returns the map code linked to a batch. If no row matches, nothing is assigned, so the Long
    ''' result keeps its default of 0.
    ''' </summary>
    Public Function GetMapUCOnImportBatch(ByVal UniqueCode As Long) As Long
        Dim dtImportBatch As DataTable

        ' This is inline SQL text rather than a procedure, but InitializeCommand is still needed
        ' to build the command from SQL.
        SQL = "SELECT ImportBatchExcelImportMapUC_FK FROM tblImportBatch WHERE ImportBatchUC=" & CStr(UniqueCode)
        InitializeCommand()
        dtImportBatch = GetDataTable()

        If dtImportBatch.Rows.Count > 0 Then
            ' CLng throws if the column is DBNull, so a batch row without a map raises an error
            ' rather than returning 0.
            GetMapUCOnImportBatch = CLng(dtImportBatch.Rows(0)("ImportBatchExcelImportMapUC_FK"))
        End If

        ' The table is disposed once its single value has been read.
        dtImportBatch.Dispose()
    End Function

End Class
