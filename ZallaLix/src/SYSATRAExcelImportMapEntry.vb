''' <summary>
''' Stores the entries of an Excel import map, each pairing an Excel column name with a field name
''' under a map key. Single entries are inserted or updated depending on whether their key is 0.
''' Reads turn result rows into entry objects through one converter. Saving a whole collection first
''' deletes the map's stored entries whose keys are not in the collection, then saves each item, so
''' the stored set ends up matching the collection.
''' </summary>
Public Class SYSATRAExcelImportMapEntry
    Inherits SYSATRABase

#Region " Constructor / Destruct "

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Shadows Sub Dispose()
        MyBase.Dispose()
    End Sub

#End Region

#Region " Add and Update "

    Public Function SaveExcelImportMapEntry(ByVal mapentry As clsExcelImportMapEntry) As Boolean
        ' A key of 0 marks a new entry. It gets the next free code before the insert, so the
        ' object keeps its new key.
        If mapentry.ExcelImportMapEntryUC = 0 Then
            mapentry.ExcelImportMapEntryUC = GetNextUniqueCode("tblExcelImportMapEntries", "ExcelImportMapEntryUC", "", 0, False)
            Return AddExcelImportMapEntry(mapentry)
        Else
            Return UpdateExcelImportMapEntry(mapentry)
        End If
    End Function

    Private Function AddExcelImportMapEntry(ByVal mapentry As clsExcelImportMapEntry) As Boolean
        SQL = "usp_AddExcelImportMapEntry"
        InitializeCommand()
        AddParameter("@ExcelImportMapEntryUC", SqlDbType.Int, 4, SqlFormatNumberValue(mapentry.ExcelImportMapEntryUC, True, -1))
        AddParameter("@ExcelImportMapUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(mapentry.ExcelImportMapUC_FK, True, -1))
        ' Both names go in as text of up to 4000 characters.
        AddParameter("@ExcelImportMapExcelColumnName", SqlDbType.VarChar, 4000, SqlFormatCharValue(mapentry.ExcelImportMapExcelColumnName))
        AddParameter("@ExcelImportMapExcelSRFieldName", SqlDbType.VarChar, 4000, SqlFormatCharValue(mapentry.ExcelImportMapExcelSRFieldName))
        ExecuteStoredProcedure()
        Return True
    End Function

    Private Function UpdateExcelImportMapEntry(ByVal mapentry As clsExcelImportMapEntry) As Boolean
        SQL = "usp_UpdateExcelImportMapEntry"
        InitializeCommand()
        AddParameter("@ExcelImportMapEntryUC", SqlDbType.Int, 4, SqlFormatNumberValue(mapentry.ExcelImportMapEntryUC, True, -1))
        AddParameter("@ExcelImportMapUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(mapentry.ExcelImportMapUC_FK, True, -1))
        AddParameter("@ExcelImportMapExcelColumnName", SqlDbType.VarChar, 4000, SqlFormatCharValue(mapentry.ExcelImportMapExcelColumnName))
        AddParameter("@ExcelImportMapExcelSRFieldName", SqlDbType.VarChar, 4000, SqlFormatCharValue(mapentry.ExcelImportMapExcelSRFieldName))
        ExecuteStoredProcedure()
        Return True
    End Function

#End Region

#Region " Gets "

    Public Function GetExcelImportMapEntry(ByVal UniqueCode As Long) As clsExcelImportMapEntry
        Dim ds As New DataSet
        Dim table As DataTable

        SQL = "usp_GetExcelImportMapEntry"
        InitializeCommand()
        AddParameter("@ExcelImportMapEntryUC", SqlDbType.Int, 4, UniqueCode)
        FillDataSet(ds, "usp_GetExcelImportMapEntry")
        table = ds.Tables("usp_GetExcelImportMapEntry")
        ' A missing entry yields a new empty entry object, not Nothing.
        If table.Rows.Count > 0 Then
            Return ConvertExcelImportMapEntryDataRowToClass(table.Rows(0))
        Else
            Return New clsExcelImportMapEntry
        End If
    End Function

    ''' <summary>
    ''' The map key is written into the statement text, and every entry of that map is removed.
    ''' </summary>
    Public Function DeleteExcelImportMapEntrysOnMap(ByVal Mapuc As Long) As Boolean
        SQL = "DELETE FROM tblExcelImportMapEntries WHERE [ExcelImportMapUC_FK] = " & CStr(Mapuc)
        InitializeCommand()
        ExecuteStoredProcedure()
        Return True
    End Function

    Public Function DeleteExcelImportMapEntrysOnMapNotInCollection(ByVal Mapuc As Long, ByVal ExcelImportMapEntrycol As clsExcelImportMapEntryCollection) As Boolean
        Dim myExcelImportMapEntry As clsExcelImportMapEntry
        Dim strlist As String

        ' Builds a comma-separated list of the numeric keys in the collection. The unset strlist
        ' compares equal to "" in VB, so the first key gets no leading comma. For example, keys 5,
        ' 8 and 0 give "5,8,0".
        For Each myExcelImportMapEntry In ExcelImportMapEntrycol
            If IsNumeric(myExcelImportMapEntry.ExcelImportMapEntryUC) Then
                strlist = CStr(strlist & IIf(strlist = "", "", ",") & myExcelImportMapEntry.ExcelImportMapEntryUC)
            End If
        Next
        ' With no numeric keys, such as for an empty collection, every entry of the map is
        ' deleted. Otherwise only the map's rows whose keys are missing from the list are deleted.
        If strlist = "" Then
            SQL = "DELETE FROM tblExcelImportMapEntries WHERE [ExcelImportMapUC_FK] = " & CStr(Mapuc)
        Else
            SQL = "DELETE FROM tblExcelImportMapEntries WHERE [ExcelImportMapUC_FK] = " & CStr(Mapuc) & " AND [ExcelImportMapEntryUC] NOT IN (" & strlist & ")"
        End If
        InitializeCommand()
        ExecuteStoredProcedure()
        Return True
    End Function

    Public Function SaveExcelImportMapEntryCollection(ByVal MapUC As Long, ByVal ExcelImportMapEntrycol As clsExcelImportMapEntryCollection) As Boolean
        Dim myExcelImportMapEntry As clsExcelImportMapEntry
        Dim retval As Boolean = True

        ' Deleting runs before the saves, while new items still have key 0. Rows for items dropped
        ' from the collection are removed, and the rows inserted below are not touched.
        DeleteExcelImportMapEntrysOnMapNotInCollection(MapUC, ExcelImportMapEntrycol)

        For Each myExcelImportMapEntry In ExcelImportMapEntrycol
            ' Each item is tied to the given map key before saving, whatever foreign key it
            ' carried.
            myExcelImportMapEntry.ExcelImportMapUC_FK = CStr(MapUC)
            SaveExcelImportMapEntry(myExcelImportMapEntry)
        Next
        ' Returns True regardless of the individual saves.
        Return retval
    End Function

    Public Function GetExcelImportMapEntryCollection(ByVal MapUC As Long) As clsExcelImportMapEntryCollection
        Dim ds As New DataSet
        Dim table As DataTable
        Dim coll As clsExcelImportMapEntryCollection
        Dim count As Integer

        SQL = "usp_GetExcelImportMapEntrysOnMap"
        InitializeCommand()
        AddParameter("@ExcelImportMapUC", SqlDbType.Int, 4, MapUC)
        FillDataSet(ds, "usp_GetExcelImportMapEntrysOnMap")
        coll = New clsExcelImportMapEntryCollection
        table = ds.Tables("usp_GetExcelImportMapEntrysOnMap")
        ' With no rows, the collection comes back empty.
        If table.Rows.Count > 0 Then
            For count = 0 To table.Rows.Count - 1
                AddExcelImportMapEntryRowToCollection(table.Rows(count), coll)
            Next
        End If
        Return coll
    End Function

#End Region

#Region " Convert Row/Class "

    Private Function ConvertExcelImportMapEntryDataRowToClass(ByVal row As DataRow) As clsExcelImportMapEntry
        Dim myExcelImportMapEntry As New clsExcelImportMapEntry
        ' The & "" turns DBNull into an empty string, so a null column becomes "" in the object.
        myExcelImportMapEntry.ExcelImportMapEntryUC = CStr(row("ExcelImportMapEntryUC") & "")
        myExcelImportMapEntry.ExcelImportMapUC_FK = CStr(row("ExcelImportMapUC_FK") & "")
        myExcelImportMapEntry.ExcelImportMapExcelColumnName = CStr(row("ExcelImportMapExcelColumnName") & "")
        myExcelImportMapEntry.ExcelImportMapExcelSRFieldName = CStr(row("ExcelImportMapExcelSRFieldName") & "")
        Return myExcelImportMapEntry
    End Function

    Private Sub AddExcelImportMapEntryRowToCollection(ByVal row As DataRow, ByVal coll As clsExcelImportMapEntryCollection)
        Dim myExcelImportMapEntry As clsExcelImportMapEntry

        ' Shares the converter with GetExcelImportMapEntry, so single reads and collection reads
        ' fill entries the same way.
        myExcelImportMapEntry = ConvertExcelImportMapEntryDataRowToClass(row)
        coll.Add(myExcelImportMapEntry)
    End Sub

#End Region

End Class
