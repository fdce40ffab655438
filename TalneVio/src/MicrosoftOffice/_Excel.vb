' Builds an Excel workbook through late-bound COM automation, from either a Janus GridEX grid or a
' DataTable. The SQL entry point first loads its query into a DataTable. Each public shared entry
' point creates a fresh _Excel instance, and its rownum and colnum fields act as a write cursor.
' The AddExcel helpers write at that cursor, the export loops advance it, and GetExcelColNum turns
' the column number into letters for each range address. Both exports optionally save and show the
' workbook, then return True once they finish, whatever was written.
Namespace [Global].MicrosoftOffice
Public Class _Excel
    ''' <summary>
    ''' The row and column cursor shared by the AddExcel helpers; both are 1-based and reset at the
    ''' start of each export.
    ''' </summary>
    Private rownum As Integer
    Private colnum As Integer
    Private count As Integer
    Private MyExcel As Object

    Public Shared Function ExportSqlToExcel(sql As String, Optional filename As String = "", Optional showoncreation As Boolean = True) As Boolean
        Dim dt As DataTable = Functions.Data.GetDataTable(sql, False)
        Return ExportDataTableToExcel(dt, filename, showoncreation)
    End Function

    Public Shared Function ExportGridExToExcel(gx As Janus.Windows.GridEX.GridEX, Optional FileName As String = "", Optional ShowOnCreation As Boolean = True, Optional title As String = "", Optional totalsString As String = "", Optional PutInEmptyStringForEmptyColumnName As Boolean = False) As Boolean
        ' A new instance per call keeps the cursor fields from carrying over between exports.
        Dim _excel As New _Excel
        Return _excel.InternalExportGridExToExcel(gx, FileName, ShowOnCreation, title, totalsString, PutInEmptyStringForEmptyColumnName)
    End Function
    Private Function InternalExportGridExToExcel(gx As Janus.Windows.GridEX.GridEX, Optional filename As String = "", Optional showoncreation As Boolean = True, Optional title As String = "", Optional totalsString As String = "", Optional PutInEmptyStringForEmptyColumnName As Boolean = False) As Boolean

        MyExcel = SRBusinessLogic.[Global].Functions.Misc.CreateTheObject("Excel.Application", "localhost")
        MyExcel.Workbooks.Add()

        Dim i, j As Integer
        Dim txt As String
        rownum = 1
        colnum = 1

        ' The title goes in bold at row 1, column 6, so the header row then starts on row 2.
        If title <> "" Then
            colnum = 6
            AddExcelTotals(title)
            rownum += 1
            colnum = 1
        End If

        Dim s() As String
        With gx
            If .RowCount > 0 And .Tables(0).Columns.Count > 0 Then
                For i = 0 To .RootTable.Columns.Count - 1
                    ' Only visible columns with a non-empty caption get a header, and the data
                    ' loop below applies the same test so each value lands under its header.
                    If .RootTable.Columns.GetColumnInPosition(i).Visible Then
                        txt = .RootTable.Columns.GetColumnInPosition(i).Caption & ""
                        If txt <> "" Then
                            AddExcelTitle(txt)
                            colnum += 1
                        End If
                    End If
                Next
                rownum += 1
                For j = 0 To .RowCount - 1
                    colnum = 1
                    For i = 0 To .RootTable.Columns.Count - 1
                        If .RootTable.Columns.GetColumnInPosition(i).Visible Then
                            txt = .RootTable.Columns.GetColumnInPosition(i).Caption & ""
                            If txt <> "" Then
                                txt = .GetRow(j).Cells(.RootTable.Columns.GetColumnInPosition(i).Key).Text & ""
                                ' A caption of a single space passes the empty test, so the column
                                ' still takes a slot; with the flag set, its values are written
                                ' blank.
                                If PutInEmptyStringForEmptyColumnName And .RootTable.Columns.GetColumnInPosition(i).Caption & "" = " " Then txt = ""
                                ' Passing Nothing for the type means grid values are written as
                                ' their display text and never currency-formatted.
                                AddExcelSub(txt, Nothing)
                                colnum += 1
                            End If
                        End If
                    Next
                    rownum += 1
                Next

                ' Each comma-separated piece of totalsString goes, in bold, into consecutive
                ' columns from A on the row after the last data row; "Total,,5" fills A, leaves B
                ' blank and puts 5 in C.
                If totalsString <> "" Then
                    colnum = 1
                    s = Split(totalsString, ",")
                    Dim offset As Integer = colnum - 1
                    For j = LBound(s) To UBound(s)
                        While Not .RootTable.Columns(offset).Visible
                            offset += 1
                        End While
                        AddExcelTotals(s(j))
                        colnum += 1
                    Next
                End If
            End If
        End With

        ' colnum ends one past the last written column, so this autofits every written column plus
        ' the next one; it relies on the new workbook's first sheet being named Sheet1.
        For j = 1 To colnum
            txt = GetExcelColNum(j)
            MyExcel.Worksheets("Sheet1").Columns(txt & ":" & txt).AutoFit()
        Next

        ' Excel is not quit: CreateTheObject hands this one instance to every export, and a
        ' workbook not shown stays open in it.
        If filename <> "" Then MyExcel.ActiveWorkbook.SaveAs(filename)
        If showoncreation Then MyExcel.Visible = True
        MyExcel = Nothing
        Return True
    End Function


    Public Shared Function ExportDataTableToExcel(dt As DataTable, Optional filename As String = "", Optional showoncreation As Boolean = True) As Boolean
        Dim _excel As New _Excel
        Return _excel.InternalExportDataTableToExcel(dt, filename, showoncreation)
    End Function

    Private Function InternalExportDataTableToExcel(dt As DataTable, Optional filename As String = "", Optional showoncreation As Boolean = True) As Boolean

        MyExcel = SRBusinessLogic.[Global].Functions.Misc.CreateTheObject("Excel.Application", "localhost")
        MyExcel.Workbooks.Add()

        Dim i, j As Integer
        Dim txt As String
        rownum = 1
        colnum = 1

        ' With no rows or no columns nothing is written, yet the empty workbook is still saved or
        ' shown and True is returned.
        If dt.Rows.Count > 0 And dt.Columns.Count > 0 Then
            For i = 0 To dt.Columns.Count - 1
                ' A column is skipped when its lowercased caption, or its name when the caption is
                ' empty, starts with "hidden"; the header itself keeps the caption's original
                ' case.
                txt = LCase(dt.Columns(i).Caption & "")
                If txt = "" Then
                    txt = LCase(dt.Columns(i).ColumnName & "")
                End If
                If txt Like "hidden*" Then
                Else
                    AddExcelTitle(dt.Columns(i).Caption & "")
                    colnum += 1
                End If
            Next
            rownum += 1
            For j = 0 To dt.Rows.Count - 1
                colnum = 1
                For i = 0 To dt.Columns.Count - 1
                    txt = LCase(dt.Columns(i).Caption & "")
                    If txt = "" Then
                        txt = LCase(dt.Columns(i).ColumnName & "")
                    End If
                    If txt Like "hidden*" Then
                    Else
                        ' The column's DataType is passed so that Decimal columns get currency
                        ' formatting.
                        AddExcelSub(dt.Rows(j)(i) & "", dt.Columns(i).DataType)
                        colnum += 1
                    End If
                Next
                rownum += 1
            Next
        End If

        For j = 1 To colnum
            txt = GetExcelColNum(j)
            MyExcel.Worksheets("Sheet1").Columns(txt & ":" & txt).AutoFit()
        Next

        If filename <> "" Then MyExcel.ActiveWorkbook.SaveAs(filename)
        If showoncreation Then MyExcel.Visible = True
        MyExcel = Nothing
        Return True

    End Function

    Private Sub AddExcelTitle(ByVal str As String)
        With MyExcel.Range(GetExcelColNum(colnum) & rownum)
            .Font.Bold = True
            .Font.Underline = True
            .Font.Color = RGB(0, 0, 255)
            .Value = str
        End With
    End Sub

    Private Sub AddExcelTotals(ByVal str As String)
        With MyExcel.Range(GetExcelColNum(colnum) & rownum)
            .Font.Bold = True
            .Value = str
        End With
    End Sub

    Private Sub AddExcelSub(ByVal str As String, Optional thetype As Type = Nothing)
        With MyExcel.Range(GetExcelColNum(colnum) & rownum)
            ' Val reads the leading number of the text, so "1234.5" becomes "$1,234.50", while
            ' "0", an empty string or non-numeric text becomes a blank cell.
            If thetype Is Type.GetType("System.Decimal") Then
                .Value = IIf(Val(str) <> 0, Format(Val(str), "$#,##0.00"), "")
            Else
                .Value = str
            End If
        End With
    End Sub

    ''' <summary>
    ''' Maps a 1-based column number to letters: 1 gives "A", 26 gives "Z", 27 gives "AA" (q 1, r 0)
    ''' and 28 gives "AB"; q supplies at most one leading letter, so results have at most two
    ''' letters.
    ''' </summary>
    Private Function GetExcelColNum(ByVal columnNumber As Integer) As String
        Dim r As Integer
        If columnNumber Then
            columnNumber -= 1
            r = columnNumber Mod 26
            Dim q As Integer = columnNumber \ 26
            GetExcelColNum = IIf((q > 0), Chr(65 + q - 1), "") & Chr(65 + r)
        End If
    End Function

End Class
End Namespace
