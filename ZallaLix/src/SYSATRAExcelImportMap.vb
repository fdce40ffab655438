''' <summary>
''' Saves, loads and deletes Excel import maps, each a header row plus a collection of entries. The
''' class owns a SYSATRAExcelImportMapEntry object, built with the same company and application, and
''' hands all entry work to it. Saving writes the header first and then the entries under the
''' header's key. Loading reads the header and then its entries. Deleting removes the map only when
''' no import batch still points at it.
''' </summary>
Public Class SYSATRAExcelImportMap
    Inherits SYSATRABase

    ''' <summary>
    ''' Created in the constructor and disposed together with this object.
    ''' </summary>
    Private objMapEntry As SYSATRAExcelImportMapEntry

#Region " Constructor / Destruct "

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
        objMapEntry = New SYSATRAExcelImportMapEntry(Company, Application)
    End Sub

    ''' <summary>
    ''' Also disposes the owned entry object. Because this is Shadows, it runs only through this
    ''' type, not through an SYSATRABase reference.
    ''' </summary>
    Public Shadows Sub Dispose()
        MyBase.Dispose()
        objMapEntry.Dispose()
    End Sub

#End Region


#Region " Add and Update "

    Public Function SaveExcelImportMap(ByVal map As clsExcelImportMap) As Boolean
        Dim retval As Boolean

        ' A key of 0 marks a new map. The key is assigned here, before the insert, so the entry
        ' save below files the entries under the new key.
        If map.ExcelImportMapUC = 0 Then
            map.ExcelImportMapUC = GetNextUniqueCode("tblExcelImportMaps", "ExcelImportMapUC", "", 0, False)
            retval = AddExcelImportMap(map)
        Else
            retval = UpdateExcelImportMap(map)
        End If
        ' Runs on both paths, after the header. Its result is not part of the returned value,
        ' which is always True from the add or update.
        objMapEntry.SaveExcelImportMapEntryCollection(map.ExcelImportMapUC, map.MapEntryCollection)
        Return retval
    End Function

    Private Function AddExcelImportMap(ByVal map As clsExcelImportMap) As Boolean
        SQL = "usp_AddExcelImportMap"
        InitializeCommand()
        AddParameter("@ExcelImportMapUC", SqlDbType.Int, 4, SqlFormatNumberValue(map.ExcelImportMapUC, True, -1))
        AddParameter("@ExcelImportMapTableUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(map.ExcelImportMapTableUC_FK, True, -1))
        AddParameter("@ExcelImportMapName", SqlDbType.VarChar, 50, SqlFormatCharValue(map.ExcelImportMapName))
        AddParameter("@ExcelImportMapDateTime", SqlDbType.DateTime, 16, SqlFormatDateValue(map.ExcelImportMapDateTime))
        AddParameter("@ExcelImportMapUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(map.ExcelImportMapUserLogin_FK))
        ExecuteStoredProcedure()
        Return True
    End Function

    Private Function UpdateExcelImportMap(ByVal map As clsExcelImportMap) As Boolean
        SQL = "usp_UpdateExcelImportMap"
        InitializeCommand()
        AddParameter("@ExcelImportMapUC", SqlDbType.Int, 4, SqlFormatNumberValue(map.ExcelImportMapUC, True, -1))
        AddParameter("@ExcelImportMapTableUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(map.ExcelImportMapTableUC_FK, True, -1))
        AddParameter("@ExcelImportMapName", SqlDbType.VarChar, 50, SqlFormatCharValue(map.ExcelImportMapName))
        AddParameter("@ExcelImportMapDateTime", SqlDbType.DateTime, 16, SqlFormatDateValue(map.ExcelImportMapDateTime))
        AddParameter("@ExcelImportMapUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(map.ExcelImportMapUserLogin_FK))
        ExecuteStoredProcedure()
        Return True
    End Function

#End Region

    Public Function GetExcelImportMap(ByVal UniqueCode As Long) As clsExcelImportMap

        Dim ds As New DataSet
        Dim table As DataTable
        Dim map As clsExcelImportMap

        SQL = "usp_GetExcelImportMap"
        InitializeCommand()
        AddParameter("@ExcelImportMapUC", SqlDbType.Int, 4, UniqueCode)
        FillDataSet(ds, "usp_GetExcelImportMap")
        map = New clsExcelImportMap
        table = ds.Tables("usp_GetExcelImportMap")
        ' When no row matches, the caller gets a fresh empty map object rather than Nothing.
        If table.Rows.Count > 0 Then
            With map
                .ExcelImportMapUC = table.Rows(0).Item("ExcelImportMapUC") & ""
                .ExcelImportMapTableUC_FK = table.Rows(0).Item("ExcelImportMapTableUC_FK") & ""
                .ExcelImportMapName = table.Rows(0).Item("ExcelImportMapName") & ""
                .ExcelImportMapDateTime = table.Rows(0).Item("ExcelImportMapDateTime") & ""
                .ExcelImportMapUserLogin_FK = table.Rows(0).Item("ExcelImportMapUserLogin_FK") & ""
                ' The entries are loaded using the key just read into the map.
                .MapEntryCollection = objMapEntry.GetExcelImportMapEntryCollection(.ExcelImportMapUC)
            End With
        End If
        Return map
    End Function

    Public Function DeleteExcelImportMap(ByVal UniqueCode As Long, ByVal DontDeleteIfNamed As Boolean) As Boolean

        Dim table As DataTable

        ' With this flag set, a map that still has a non-empty name is left alone and the function
        ' returns False.
        If DontDeleteIfNamed Then
            SQL = "SELECT ExcelImportMapName FROM tblExcelImportMaps WHERE ExcelImportMapUC=" & UniqueCode
            InitializeCommand()
            table = GetDataTable()
            If table.Rows.Count > 0 Then
                If table.Rows(0).Item(0) & "" <> "" Then Exit Function
            End If
        End If
        ' A map referenced by any import batch is kept: its name is set to NULL instead, so it
        ' stays for the batch but no longer counts as named, and the function returns False. Only
        ' an unreferenced map is deleted, together with its entries, and then True is returned.
        ' For example, map 12 used by one batch keeps its row and loses its name.
        SQL = "SELECT ImportBatchExcelImportMapUC_FK FROM tblImportBatch WHERE ImportBatchExcelImportMapUC_FK=" & UniqueCode
        InitializeCommand()
        table = GetDataTable()
        If table.Rows.Count = 0 Then
            SQL = "usp_DeleteExcelImportMap"
            InitializeCommand()
            AddParameter("@ExcelImportMapUC", SqlDbType.Int, 4, UniqueCode)
            ExecuteStoredProcedure()
            objMapEntry.DeleteExcelImportMapEntrysOnMap(UniqueCode)
            Return True
        Else
            SQL = "UPDATE tblExcelImportMaps SET ExcelImportMapName=NULL WHERE ExcelImportMapUC=" & UniqueCode
            InitializeCommand()
            ExecuteStoredProcedure()
        End If
    End Function


End Class
