Imports System.Data.SqlClient

Namespace Functions
Public Class DataTableHelper
    ''' <summary>
    ''' Rows are added in array order, not sorted. DisplayArr must have at least as many elements as
    ''' ValueArr. Both columns are typed String.
    ''' </summary>
    Public Shared Function MakeIntoDataTable(ByVal ValueArr() As String, ByVal DisplayArr() As String) As DataTable
        'Make parallel arrays into Value/Display data table sorted in order of the value array.
        Dim DT As New DataTable
        Dim RW As DataRow
        Dim i As Integer

        DT.Columns.Add("Value")
        DT.Columns.Add("Display")
        For i = LBound(ValueArr) To UBound(ValueArr)
            RW = DT.NewRow
            RW("Value") = ValueArr(i)
            RW("Display") = DisplayArr(i)
            DT.Rows.Add(RW)
        Next
        Return DT
    End Function
    Public Shared Function GetDataTableColumnTotal(ByVal dt As DataTable, ByVal columnkey As String) As Double
        'This will return a total from a column of numbers in a datatable.
        Dim j As Integer
        Dim total As Double

        If dt.Rows.Count > 0 Then
            For j = 0 To dt.Rows.Count - 1
                ' Appending "" turns DBNull into an empty string. Cells with no usable number add
                ' 0 to the total.
                total += Val(FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(dt.Rows(j).Item(columnkey) & ""))
            Next
        End If
        Return total
    End Function
    ''' <summary>
    ''' The match is exact and case-insensitive. Row index excluderownum is skipped, which lets an
    ''' edited row be checked against the others. Returns False when nothing matches or the table is
    ''' empty.
    ''' </summary>
    Public Shared Function IsInDataTable(ByVal dt As DataTable, ByVal columnkey As String, ByVal value As String, Optional ByVal excluderownum As Long = -1) As Boolean
        'Check datatable for the existence of a specific item in a given column.
        Dim j As Integer

        If dt.Rows.Count > 0 Then
            For j = 0 To dt.Rows.Count - 1
                If j <> excluderownum Then
                    If LCase(dt.Rows(j).Item(columnkey) & "") = LCase(value) Then
                        Return True
                    End If
                End If
            Next
        End If

    End Function
    Public Shared Function GetCommaSeparatedStringFromDataTable(ByVal dt As DataTable, ByVal columnName As String, Optional ByVal onlychecked As Boolean = False, Optional ByVal checkedcolumnname As String = "", Optional ByVal removeduplicates As Boolean = False, Optional ByVal delimiter As String = ",") As String
        'Return a comma separated string from a specific column in a datatable.
        'If checked column true, then we only include 
        Dim outstring As String = ""
        Dim i As Integer

        If Not (dt Is Nothing) Then
            If removeduplicates Then
                For i = 0 To dt.Rows.Count - 1
                    If onlychecked Then
                        If CBool(dt.Rows(i).Item(checkedcolumnname)) Then
                            ' Both sides are wrapped in delimiters so that a whole item is
                            ' matched. With outstring "10,2", searching ",10,2," for ",1," finds
                            ' nothing, so "1" is still added.
                            If InStr(delimiter & outstring & delimiter, delimiter & Trim(dt.Rows(i).Item(columnName)) & delimiter) = 0 Then
                                outstring = outstring & IIf(outstring = "", "", delimiter) & Trim(dt.Rows(i).Item(columnName))
                            End If
                        End If
                    Else
                        If InStr(delimiter & outstring & delimiter, delimiter & Trim(dt.Rows(i).Item(columnName)) & delimiter) = 0 Then
                            outstring = outstring & IIf(outstring = "", "", delimiter) & Trim(dt.Rows(i).Item(columnName))
                        End If
                    End If
                Next
            Else
                For i = 0 To dt.Rows.Count - 1
                    If onlychecked Then
                        If CBool(dt.Rows(i).Item(checkedcolumnname)) Then
                            outstring = outstring & IIf(outstring = "", "", delimiter) & Trim(dt.Rows(i).Item(columnName))
                        End If
                    Else
                        outstring = outstring & IIf(outstring = "", "", delimiter) & Trim(dt.Rows(i).Item(columnName))
                    End If
                Next
            End If
        End If
        Return outstring
    End Function
    ''' <summary>
    ''' Each piece fills both columns and is not trimmed: "a, b" gives "a" and " b". An empty string
    ''' still yields one row holding "".
    ''' </summary>
    Public Shared Function GetDataTableFromCommaSeparatedString(ByVal str As String, Optional ByVal delimiter As String = ",", Optional ByVal valuecolumnname As String = "Value", Optional ByVal displaycolumnname As String = "Display") As DataTable
        'Creates and returns data table from a comma separated string.
        Dim i As Integer
        Dim arr() As String
        Dim dt As New DataTable
        Dim dr As DataRow

        dt.Columns.Add(displaycolumnname)
        dt.Columns.Add(valuecolumnname)
        arr = Split(str, delimiter)
        For i = LBound(arr) To UBound(arr)
            dr = dt.NewRow
            dr.Item(displaycolumnname) = arr(i)
            dr.Item(valuecolumnname) = arr(i)
            dt.Rows.Add(dr)
        Next
        Return dt

    End Function
    ''' <summary>
    ''' Returns True only when Open succeeds. Any exception gives False. The Finally block disposes
    ''' the connection on both paths, including after Return True.
    ''' </summary>
    Public Shared Function TestConnection(ByVal connectionstring As String) As Boolean
        'Test database connection.
        Dim Connection As SqlConnection = New SqlConnection
        Try
            Connection.ConnectionString = connectionstring
            Connection.Open()
            Return True
        Catch ex As Exception
            Return False
        Finally
            Connection.Dispose()
            Connection = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds a SQL Server login string, e.g. servername "srv", dbname "db", loginname "u",
    ''' password "p" gives "Data Source=srv;Database=db;User ID=u;Password=p;".
    ''' </summary>
    Public Shared Function CompileConnectionString(ByVal servername As String, ByVal dbname As String, ByVal loginname As String, ByVal password As String) As String
        Return "Data Source=" & servername & _
               ";Database=" & dbname & ";User ID=" & loginname & ";Password=" & password & ";"
    End Function
    Public Shared Sub CheckAllInDataTable(ByRef dt As DataTable, ByVal columnname As String)
        'Check all column values as true for a boolean column.
        Dim i As Integer
        If dt.Rows.Count = 0 Then Exit Sub
        For i = 0 To dt.Rows.Count - 1
            dt.Rows(i).Item(columnname) = True
        Next
    End Sub
    Public Shared Function RecheckInDataTable(ByVal dt As DataTable, ByVal CheckedColumn As String, ByVal CheckedItemString As String, ByVal CheckedItemStringColumn As String)
        'Use this to recheck items in a datagrid
        Dim i As Integer
        ' Commas are added at both ends so that each item matches whole: in ",3,12," the value 12
        ' finds ",12," while 1 finds nothing. Items are not trimmed, so "3, 12" does not match 12.
        ' Every row not listed is set to False.
        CheckedItemString = "," & CheckedItemString & ","
        If dt.Rows.Count = 0 Then Exit Function
        For i = 0 To dt.Rows.Count - 1
            If InStr(CheckedItemString, "," & dt.Rows(i).Item(CheckedItemStringColumn) & ",") > 0 Then
                dt.Rows(i).Item(CheckedColumn) = True
            Else
                dt.Rows(i).Item(CheckedColumn) = False
            End If
        Next
    End Function
    Public Shared Sub UnCheckAllInDataTable(ByRef dt As DataTable, ByVal columnname As String)
        'UnCheck all column values as false for a boolean column.
        Dim i As Integer
        If dt.Rows.Count = 0 Then Exit Sub
        For i = 0 To dt.Rows.Count - 1
            dt.Rows(i).Item(columnname) = False
        Next
    End Sub

    Public Shared Sub CheckItemInDataTable(ByVal dt As DataTable, ByVal rownumber As Integer, ByVal columnname As String)
        'Check item in data table.
        dt.Rows(rownumber).Item(columnname) = True
    End Sub
    Public Shared Function GetDataTableCheckedRows(ByRef dt As DataTable, ByVal ischeckedcolumnname As String) As DataTable
        'Return datatable which contains only rows that are checked based upon a boolean column.
        Dim j As Integer
        Dim dtclone As DataTable

        ' Works on a copy, so the caller's table is left unchanged.
        dtclone = dt.Copy
        If dtclone.Rows.Count <> 0 Then
            For j = 0 To dtclone.Rows.Count - 1
                If Not dtclone.Rows(j).Item(ischeckedcolumnname) Then
                    dtclone.Rows.RemoveAt(j)
                    ' Stepping j back makes the next pass revisit the same index, which now holds
                    ' the row that followed the removed one.
                    j = j - 1
                End If
                ' The For bound was fixed from the starting row count. This exit stops the loop
                ' once rows have been removed and the index reaches the new end.
                If j >= dtclone.Rows.Count - 1 Then Exit For
            Next
        End If
        GetDataTableCheckedRows = dtclone
    End Function
    Public Shared Function GetColumnNameFromCaption(ByVal dt As DataTable, ByVal columncaption As String) As String
        'Given an a column's caption, return its name.
        Dim j As Integer

        ' The loop does not stop at the first hit, so when captions repeat, the last matching
        ' column wins. Returns Nothing when no caption matches, compared case-insensitively.
        If dt.Columns.Count > 0 Then
            For j = 0 To dt.Columns.Count - 1
                If LCase(dt.Columns(j).Caption) = LCase(columncaption) Then
                    GetColumnNameFromCaption = dt.Columns(j).ColumnName
                End If
            Next
        End If

    End Function
    Public Shared Function FindInDataTableGetIndex(ByVal dt As DataTable, ByVal columnkey As String, ByVal value As String, Optional ByVal excluderownum As Long = -1) As Long
        'Check datatable for the existence of a specific item in a given column. Including an excluderownum is usefule when changing.
        Dim i As Long
        Dim j As Integer
        i = -1
        If dt.Rows.Count > 0 Then
            For j = 0 To dt.Rows.Count - 1
                If j <> excluderownum Then
                    ' Both sides are trimmed and lower-cased. The first match is returned, or -1
                    ' when there is none.
                    If LCase(Trim(dt.Rows(j).Item(columnkey) & "")) = LCase(Trim(value)) Then
                        i = j
                        Exit For
                    End If
                End If
            Next
        End If
        FindInDataTableGetIndex = i
    End Function
    Public Shared Function AddMaskedEntriesToDataTable( _
                    ByVal UCs As String, ByRef dt As DataTable, _
                    Optional ByVal Mask As String = "<<Restricted Information>>", _
                    Optional ByVal ValueColumnKey As String = "Value", _
                    Optional ByVal DisplayColumnKey As String = "Display" _
                    ) As Boolean
        'This will make sure that there is an entry in the data table for each value.  If there isn't it adds its.  This is good for making sure that a datatable has all selected entries represented. Note: This function is currentley set up for an integer valuecolumn datatype.
        Dim vals() As String
        Dim ok As Boolean
        Dim RW As DataRow
        Dim i, j, k As Integer

        If UCs <> "" Then
            vals = Split(UCs, ",")
            ' Every value is checked against the table, whatever the row count, and added when
            ' absent. Values go through CInt, so a non-integer entry
            ' throws. Returns True only if at least one masked row was added.
            If UBound(vals) >= 0 Then
                For i = 0 To UBound(vals)
                    ok = False
                    For j = 0 To dt.Rows.Count - 1
                        If CInt(vals(i)) = dt.Rows(j).Item(ValueColumnKey) Then
                            ok = True
                            Exit For
                        End If
                    Next
                    If Not ok Then
                        RW = dt.NewRow
                        RW(ValueColumnKey) = CInt(vals(i))
                        RW(DisplayColumnKey) = Mask
                        dt.Rows.Add(RW)
                        AddMaskedEntriesToDataTable = True
                    End If
                Next
            End If
        End If

    End Function
    Public Shared Sub RemoveFromDataTable(ByRef dt As DataTable, ByVal columnname As String, ByVal value As String)
        Dim i As Integer
        For i = 0 To dt.Rows.Count - 1
            If dt.Rows(i).Item(columnname) = value Then
                ' Stepping i back makes the next pass look at the row that moved into the removed
                ' row's place. The check below ends the loop once the shrinking table is
                ' exhausted.
                dt.Rows.RemoveAt(i)
                i = i - 1
            End If
            If i >= dt.Rows.Count - 1 Then Exit For
        Next
    End Sub


End Class
End Namespace
