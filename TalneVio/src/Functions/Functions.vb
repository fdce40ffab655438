' Shared helpers for a Windows Forms and ADO.NET program: they position controls and forms, look
' up deal records, turn text into SQL literals, strip unwanted characters, and build, search and
' edit DataTables. Every data-access method creates its own ZallaLix.SYSATRABase, sets SQL, calls
' InitializeCommand and then fetches or executes, so calls share no connection state. The Deals
' lookups and GetDataFromSql go through Data.GetDataTable, and GetDataTableColumnTotal cleans each
' cell with DataFormat.GetOnlyNumbersAndDecimal. The Sql* formatters produce literal text for
' statements such as QuickAdd's INSERT. CheckAll, UnCheckAll and Recheck set a Boolean column that
' GetDataTableCheckedRows and the onlychecked option of GetCommaSeparatedStringFromDataTable then
' filter on.
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Namespace [Global].Functions
Public Class Display

    Public Shared Sub CenterControl(ByRef ctl As Control, ByRef f As Form)
        ' Integer division keeps Left whole; a 200-wide control on an 800-wide form gets Left =
        ' (800 - 200) \ 2 = 300. Only the horizontal position changes.
        Dim left As Integer = (f.Width - ctl.Width) \ 2
        ctl.Left = left
    End Sub

    ''' <summary>
    ''' Same calculation as CenterControl, but on heights, so only Top moves.
    ''' </summary>
    Public Shared Sub VerticalCenterControl(ByRef ctl As Control, ByRef f As Form)
        Dim top As Integer = (f.Height - ctl.Height) \ 2
        ctl.Top = top
    End Sub

    ''' <summary>
    ''' Returns False and leaves the form where it is when it is maximized or minimized. Otherwise
    ''' it centers on the bounds of the screen that holds the form. For a 1920x1080 screen and an
    ''' 800x600 form, Top = 240 and Left = 560.
    ''' </summary>
    Public Shared Function CenterForm(ByRef f As Form) As Boolean

        If f.WindowState = FormWindowState.Normal Then
            Dim screenbounds As Rectangle = Screen.GetBounds(f)
            Dim topofform As Integer = (screenbounds.Height - f.Height) \ 2
            f.Top = topofform
            Dim leftofform As Integer = (screenbounds.Width - f.Width) \ 2
            f.Left = leftofform
            Return True
        Else
            Return False
        End If

    End Function


End Class
Public Class Deals

    ''' <summary>
    ''' Returns Nothing when UniqueCode is 0 or no deal row matches. Appending "" turns a DBNull
    ''' DealName into an empty string.
    ''' </summary>
    Public Shared Function GetDealName(ByVal UniqueCode As Long) As String

        If Not UniqueCode = 0 Then
            Dim sql As String = "SELECT DealName " & _
                                "FROM dbo.tblDeal " & _
                                 "WHERE DealUC = " & UniqueCode
            Dim dt As DataTable = TalneVio.[Global].Functions.Data.GetDataTable(sql)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0)("DealName") & ""
            End If

        End If

    End Function

    ' returns specific deal (i.e. investor funding, refinance, brokerage)from general deal.
    Public Shared Function GetSpecificDealFromGeneralDeal(ByVal dealuc As Long) As Long

        ' A zero code skips the query and returns the Long default of 0. The UNION gathers
        ' matching keys from the financing, brokerage and leasing tables under one column name,
        ' UC. There is no ORDER BY, so if more than one table matches, the server decides which
        ' row comes first.
        If Not dealuc = 0 Then
            Dim sql As String = "SELECT  DealFinancingUC AS UC " & _
                                 "FROM tblDealFinancing " & _
                                 "WHERE DealFinancingDealUC_FK=" & dealuc & _
                                 " UNION" & _
                                   " SELECT DealBrokerageUC AS UC FROM tblDealBrokerage WHERE DealBrokerageDealUC_FK=" & dealuc & _
                                   " UNION" & _
                                    " SELECT DealLeasingUC AS UC FROM tblDealLeasing WHERE DealLeasingDealUC_FK=" & dealuc

            Dim dt As DataTable = Data.GetDataTable(sql)
            If dt.Rows.Count > 0 Then
                ' The string built here is converted back to Long on return. If no row matches,
                ' the result is 0.
                Return dt.Rows(0)("UC") & ""
            End If
        End If

    End Function

    ' returns general deal from  specific deal (i.e. investor funding, refinance, brokerage).
    Public Shared Function GetGeneralDealFromSpecificDeal(ByVal dealuc As Long, ByVal dealtype As Long) As Long

        If Not dealuc = 0 Then
            Dim sql As String
            ' dealtype picks which of the three child tables is searched by its own key to read
            ' the parent deal key.
            If dealtype = FenriLio.Enums.eDealTypes.eFinancingDeal Then
                sql = "SELECT  DealFinancingDealUC_FK AS UC " & _
                               "FROM tblDealFinancing " & _
                               "WHERE DealFinancingUC=" & dealuc
            End If
            If dealtype = FenriLio.Enums.eDealTypes.eBrokerageDeal Then
                sql = "SELECT DealBrokerageDealUC_FK AS UC FROM tblDealBrokerage WHERE DealBrokerageUC=" & dealuc
            End If
            If dealtype = FenriLio.Enums.eDealTypes.eLeasingDeal Then
                sql = "SELECT DealLeasingDealUC_FK AS UC FROM tblDealLeasing WHERE DealLeasingUC=" & dealuc
            End If
            Dim dt As DataTable = Data.GetDataTable(sql)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0)("UC") & ""
            End If
        End If

    End Function
End Class
Public Class DataFormat

    ' function only used when putting data into database
    Public Shared Function SqlFormatCharValue(ByVal str As String) As String

        ' Doubles embedded single quotes and wraps the text in quotes, so O'Neil becomes
        ' 'O''Neil'. An empty input gives '' before the check, so it is stored as NULL instead of
        ' an empty string.
        Dim v As String = "'" & Replace(str, "'", "''") & "'"
        If v = "''" Then
            v = "NULL"
        End If
        Return v

    End Function

    ' function only used when putting data into database
    Public Shared Function SqlFormatNumberValue(ByVal str As String, Optional ByVal allowzero As Boolean = False) As String
        If IsNumeric(str) Then
            ' A value of "0" becomes NULL unless allowzero is set. Other numbers are written with
            ' the "R" format in the invariant culture, so the decimal point is always "." and
            ' "12.50" is written as 12.5. IIf evaluates both arms, so CDbl runs even when NULL is
            ' returned; the IsNumeric check above keeps that conversion from failing.
            Return (IIf(str = "" Or (str = "0" And Not allowzero), "NULL", CDbl(str).ToString("R", System.Globalization.CultureInfo.InvariantCulture)))
        Else
            Return ("NULL")
        End If
    End Function

    ' function only used when putting data into database
    Public Shared Function SqlFormatDateValue(ByVal str As String) As String
        If IsDate(str) Then
            ' The date text is only quoted, with quotes doubled, and never reformatted. The server
            ' therefore parses it exactly as the user typed it. Text that IsDate rejects becomes
            ' NULL.
            Return (IIf(str = "", "NULL", "'" & Replace(str, "'", "''") & "'"))
        Else
            Return ("NULL")
        End If
    End Function

    ' function only used when putting data into database
    Public Shared Function SqlFormatBooleanValue(ByVal str As String) As String
        ' An empty string becomes 0. Any other text is passed through unchanged, so callers must
        ' supply a value the column accepts.
        Return IIf(str = "", "0", str)
    End Function

    ''' <summary>
    ''' Keeps digits and the first "." only. A leading "-" or "(" marks the result negative. For
    ''' example, "($1,234.50)" becomes "-1234.50": "(" adds "-", "$" and "," are dropped, and a
    ''' later "." would be ignored. If nothing is kept, it returns Nothing.
    ''' </summary>
    Public Shared Function GetOnlyNumbersAndDecimal(ByVal str As String) As String
        str = Trim(str)
        Dim newstr As String
        Dim i As Integer
        Dim c As String
        Dim decimaladded As Boolean
        Dim openparend As Boolean
        For i = 1 To Len(str)
            c = Mid(str, i, 1)
            If IsNumeric(c) Then
                newstr = newstr & c
            ElseIf c = "." Then
                If Not decimaladded Then
                    newstr = newstr & c
                End If
                decimaladded = True
            ElseIf c = "-" And newstr = "" Then
                newstr = newstr & c
            ElseIf c = "(" And newstr = "" Then
                If Not openparend Then
                    newstr = newstr & "-"
                End If
                openparend = True
            End If
        Next
        Return newstr
    End Function

    ''' <summary>
    ''' Keeps only characters that IsNumeric accepts on their own, so "(555) 123-4567" becomes
    ''' "5551234567". If no digits are found, it returns Nothing.
    ''' </summary>
    Public Shared Function GetOnlyDigits(ByVal str As String) As String
        str = Trim(str)
        Dim newstr As String
        Dim i As Integer
        Dim c As String
        For i = 1 To Len(str)
            c = Mid(str, i, 1)
            If IsNumeric(c) Then
                newstr = newstr & c
            End If
        Next
        Return newstr
    End Function

    Public Shared Function GetOnlyAlphaNumeric(ByVal str As String) As String
        str = Trim(str)
        Dim newstr As String
        Dim i As Integer
        Dim c As Char
        For i = 1 To Len(str)
            ' Mid returns a one-character string, which is narrowed to Char so
            ' Char.IsLetterOrDigit can test it. That test also accepts non-Latin letters and
            ' digits.
            c = Mid(str, i, 1)
            If Char.IsLetterOrDigit(c) Then
                newstr = newstr & c
            End If
        Next
        Return newstr
    End Function

End Class
Public Class Data
    ''' <summary>
    ''' Pairs the arrays by index. DisplayArr must have at least as many elements as ValueArr, or
    ''' indexing fails. Both columns are untyped, so the values are stored as strings.
    ''' </summary>
    Public Shared Function MakeIntoDataTable(ByVal ValueArr As String(), ByVal DisplayArr As String()) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("Value")
        dt.Columns.Add("Display")
        Dim i As Integer
        For i = LBound(ValueArr) To UBound(ValueArr)
            Dim dr As DataRow = dt.NewRow
            dr("Value") = ValueArr(i)
            dr("Display") = DisplayArr(i)
            dt.Rows.Add(dr)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' A new data object is built for each call. FillSchema is set before the table is fetched, so
    ''' it applies to this query.
    ''' </summary>
    Public Shared Function GetDataTable(ByVal sql As String, Optional ByVal fillschema As Boolean = False) As DataTable
        Dim D As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        D.SQL = sql
        D.FillSchema = fillschema
        D.InitializeCommand()
        Dim dt As DataTable = D.GetDataTable
        D = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as a string. DBNull becomes "". If there are no
    ''' rows, it returns Nothing.
    ''' </summary>
    Public Shared Function GetDataFromSql(ByVal sql As String) As String
        Dim dt As DataTable = GetDataTable(sql)
        If dt.Rows.Count > 0 Then
            Return dt.Rows(0).Item(0) & ""
        End If
    End Function

    ''' <summary>
    ''' Each cell is cleaned before Val. A value like "(100)" counts as -100, and an empty or
    ''' non-numeric cell adds 0. An empty table returns 0.
    ''' </summary>
    Public Shared Function GetDataTableColumnTotal(ByVal dt As DataTable, ByVal columnkey As String) As Double

        If dt.Rows.Count > 0 Then
            Dim i As Integer
            Dim total As Double
            For i = 0 To dt.Rows.Count - 1
                total = total + Val(DataFormat.GetOnlyNumbersAndDecimal(dt.Rows(i).Item(columnkey) & ""))
            Next
            Return total
        End If

    End Function

    ' returns true if value is in datattable
    Public Shared Function IsInDataTable(ByVal dt As DataTable, ByVal columnkey As String, ByVal value As String, Optional ByVal excluderownum As Long = -1) As Boolean
        ' The comparison ignores case, and DBNull compares as "". excluderownum lets a caller skip
        ' one row, such as the row being edited; the default of -1 skips none.
        If dt.Rows.Count > 0 Then
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                If Not i = excluderownum Then
                    If LCase(dt.Rows(i).Item(columnkey) & "") = LCase(value) Then
                        Return True
                    End If
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' The result is filled under tablename inside a new DataSet.
    ''' </summary>
    Public Shared Function GetDataSet(ByVal sql As String, ByVal tablename As String, Optional ByVal fillschema As Boolean = False) As DataSet
        Dim D As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        D.SQL = sql
        D.InitializeCommand()
        D.FillSchema = fillschema
        Dim ds As DataSet = D.GetDataSet(tablename)
        D = Nothing
        Return ds
    End Function

    ''' <summary>
    ''' Fills into the caller's existing DataSet, so several queries can share one set under
    ''' different table names. The method returns True whenever no exception is raised.
    ''' </summary>
    Public Shared Function AddToDataSet(ByVal ds As DataSet, ByVal sql As String, ByVal tablename As String, Optional ByVal fillschema As Boolean = False) As Boolean
        Dim D As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        D.SQL = sql
        D.InitializeCommand()
        D.FillSchema = fillschema
        D.FillDataSet(ds, tablename)
        D = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Runs the statement through ExecuteStoredProcedure. The Integer result is never assigned, so
    ''' callers always receive 0.
    ''' </summary>
    Public Shared Function ExecuteSql(ByVal sql As String) As Integer
        Dim D As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        D.SQL = sql
        D.InitializeCommand()
        D.ExecuteStoredProcedure()
        D = Nothing
    End Function

    ''' <summary>
    ''' With onlychecked, the checkedcolumnname cell is read as a Boolean to choose rows. With
    ''' EachItemIsString, each item is quoted for an SQL IN list; otherwise items are trimmed.
    ''' </summary>
    Public Shared Function GetCommaSeparatedStringFromDataTable(ByVal dt As DataTable, ByVal columnName As String, Optional ByVal onlychecked As Boolean = False, Optional ByVal checkedcolumnname As String = "", Optional ByVal removeduplicates As Boolean = False, Optional ByVal delimiter As String = ",", Optional ByVal EachItemIsString As Boolean = False) As String
        Dim str As String = ""
        Dim i As Integer

        If Not dt Is Nothing Then
            If removeduplicates Then
                For i = 0 To dt.Rows.Count - 1
                    If onlychecked Then
                        If dt.Rows(i).Item(checkedcolumnname) Then
                            ' Duplicate test: both sides are padded with the delimiter so whole
                            ' items are compared. With str = "1,2", item "2" finds ",2," inside
                            ' ",1,2,", but item "1" does not match the inside of "12".
                            If InStr(delimiter & str & delimiter, delimiter & FormatListItem(dt.Rows(i).Item(columnName), EachItemIsString) & delimiter) = 0 Then
                                str = str & IIf(str = "", "", delimiter) & FormatListItem(dt.Rows(i).Item(columnName), EachItemIsString)
                            End If
                        End If
                    Else
                        If InStr(delimiter & str & delimiter, delimiter & FormatListItem(dt.Rows(i).Item(columnName), EachItemIsString) & delimiter) = 0 Then
                            str = str & IIf(str = "", "", delimiter) & FormatListItem(dt.Rows(i).Item(columnName), EachItemIsString)
                        End If
                    End If
                Next
            Else
                For i = 0 To dt.Rows.Count - 1
                    If onlychecked Then
                        If dt.Rows(i).Item(checkedcolumnname) Then
                            ' The delimiter is added only after the first item, so the string
                            ' never starts with one.
                            str = str & IIf(str = "", "", delimiter) & FormatListItem(dt.Rows(i).Item(columnName), EachItemIsString)
                        End If
                    Else
                        str = str & IIf(str = "", "", delimiter) & FormatListItem(dt.Rows(i).Item(columnName), EachItemIsString)
                    End If
                Next
            End If
        End If

        Return str
    End Function

    ''' <summary>
    ''' Quoting doubles embedded single quotes, and DBNull becomes ''. The unquoted branch trims the
    ''' value.
    ''' </summary>
    Private Shared Function FormatListItem(ByVal value As Object, ByVal EachItemIsString As Boolean) As String
        If EachItemIsString Then Return "'" & Replace(value & "", "'", "''") & "'"
        Return Trim(value)
    End Function

    ''' <summary>
    ''' The Display column is added before the Value column, and both get the same text for each
    ''' item. An empty input still gives one row holding "".
    ''' </summary>
    Public Shared Function GetDataTableFromCommaSeparatedString(ByVal str As String, Optional ByVal delimiter As String = ",", Optional ByVal valuecolumnname As String = "Value", Optional ByVal displaycolumnname As String = "Display") As DataTable
        Dim arr() As String
        Dim dt As New DataTable
        dt.Columns.Add(displaycolumnname)
        dt.Columns.Add(valuecolumnname)

        arr = Split(str, delimiter)
        Dim i As Integer
        For i = LBound(arr) To UBound(arr)
            Dim dr As DataRow = dt.NewRow
            dr.Item(displaycolumnname) = arr(i)
            dr.Item(valuecolumnname) = arr(i)
            dt.Rows.Add(dr)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Any exception, from a malformed string or a failed Open, returns False. Finally closes the
    ''' connection on both paths, including after Return True.
    ''' </summary>
    Public Shared Function TestConnection(ByVal connectionstring As String) As Boolean
        Dim sqlconnection As New SqlClient.SqlConnection
        Try
            sqlconnection.ConnectionString = connectionstring
            sqlconnection.Open()
            Return True
        Catch ex As Exception
            Return False
        Finally
            sqlconnection.Close()
            sqlconnection = Nothing
        End Try
    End Function
    Public Shared Function CompileConnectionString(ByVal servername As String, ByVal dbname As String, ByVal loginname As String, ByVal password As String) As String
        ' Builds a SQL Server login string from the four parts exactly as given, with no escaping
        ' or validation.
        Return "Data Source=" & servername & ";" & "Database=" & dbname & ";" & "User ID=" & loginname & ";" & "Password=" & password & ";"
    End Function

    ''' <summary>
    ''' Sets the check column to True on every row. RecheckInDataTable does the same only for listed
    ''' keys.
    ''' </summary>
    Public Shared Sub CheckAllInDataTable(ByRef dt As DataTable, ByVal columnname As String)
        If dt.Rows.Count = 0 Then Exit Sub
        Dim i As Integer
        For i = 0 To dt.Rows.Count - 1
            dt.Rows(i).Item(columnname) = True
        Next
    End Sub
    Public Shared Function RecheckInDataTable(ByVal dt As DataTable, ByVal CheckedColumn As String, ByVal CheckedItemString As String, ByVal CheckedItemStringColumn As String)
        ' Commas are wrapped around the list so whole keys match. For "3,7", a row keyed 7 finds
        ' ",7," and is checked, while a row keyed 17 looks for ",17," and is unchecked. No value
        ' is returned.
        CheckedItemString = "," & CheckedItemString & ","
        If dt.Rows.Count = 0 Then Exit Function
        Dim i As Integer
        For i = 0 To dt.Rows.Count - 1
            If InStr(CheckedItemString, "," & dt.Rows(i).Item(CheckedItemStringColumn) & ",") > 0 Then
                dt.Rows(i).Item(CheckedColumn) = True
            Else
                dt.Rows(i).Item(CheckedColumn) = False
            End If
        Next
    End Function
    ''' <summary>
    ''' Clears the check column on every row, the reverse of CheckAllInDataTable.
    ''' </summary>
    Public Shared Sub UnCheckAllInDataTable(ByRef dt As DataTable, ByVal columnname As String)
        If dt.Rows.Count = 0 Then Exit Sub
        Dim i As Integer
        For i = 0 To dt.Rows.Count - 1
            dt.Rows(i).Item(columnname) = False
        Next
    End Sub
    ''' <summary>
    ''' Rownumber is a zero-based index into Rows and must be within range.
    ''' </summary>
    Public Shared Sub CheckItemInDataTable(ByVal dt As DataTable, ByVal rownumber As Integer, ByVal columnname As String)
        dt.Rows(rownumber).Item(columnname) = True
    End Sub
    Public Shared Function GetDataTableCheckedRows(ByRef dt As DataTable, ByVal ischeckedcolumnname As String) As DataTable
        ' Works on a copy, so the caller's table keeps all its rows.
        Dim checkedrowdt As DataTable = dt.Copy
        If checkedrowdt.Rows.Count = 0 Then Return checkedrowdt
        Dim i As Integer
        ' A VB For reads its upper bound once, so maxloop is kept by hand and Exit For stops the
        ' loop as rows are removed. After a removal, i is stepped back so the row that moved into
        ' slot i is checked. For rows [F,T]: row 0 is removed, i becomes -1 and maxloop 0; the
        ' next pass checks the T row at index 0, keeps it, and exits.
        Dim maxloop As Integer = checkedrowdt.Rows.Count - 1
        For i = 0 To maxloop
            If Not checkedrowdt.Rows(i).Item(ischeckedcolumnname) Then
                checkedrowdt.Rows.RemoveAt(i)
                i = i - 1
                maxloop = maxloop - 1
            End If
            If i >= maxloop Then Exit For
        Next
        Return checkedrowdt
    End Function

    ''' <summary>
    ''' Delegates to the data object's own method, passing criteria through unchanged.
    ''' </summary>
    Public Shared Function GetNextUniqueCode(ByVal tablename As String, ByVal columname As String, Optional ByVal criteria As String = "") As Long
        Dim D As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        GetNextUniqueCode = D.GetNextUniqueCode(tablename, columname, criteria, 0, False)
        D = Nothing
    End Function


    ''' <summary>
    ''' The match ignores case. The loop does not stop early, so the last matching column wins; no
    ''' match returns Nothing.
    ''' </summary>
    Public Shared Function GetColumnNameFromCaption(ByVal dt As DataTable, ByVal columncaption As String) As String
        If dt.Columns.Count = 0 Then Exit Function
        Dim i As Integer
        For i = 0 To dt.Columns.Count - 1
            If LCase(dt.Columns(i).Caption) = LCase(columncaption) Then
                GetColumnNameFromCaption = dt.Columns(i).ColumnName
            End If
        Next
    End Function

    ''' <summary>
    ''' fieldnames and fieldcaptions are paired by position, and fieldcaptions needs at least as
    ''' many entries. "FirstName,DealName" with "First Name,DealName" gives SELECT FirstName AS
    ''' [First Name],DealName followed by fromwhere.
    ''' </summary>
    Public Shared Function GetDataTableSpecial(ByVal fieldnames As String, ByVal fieldcaptions As String, ByVal fromwhere As String, Optional ByVal fillschema As Boolean = False) As DataTable
        Dim D As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        Dim fnames() As String
        Dim fcaptions() As String
        fnames = Split(fieldnames, ",")
        fcaptions = Split(fieldcaptions, ",")
        Dim sql As String = "SELECT "
        Dim i As Integer
        Dim tempstr As String
        For i = LBound(fnames) To UBound(fnames)
            If LCase(fnames(i)) = LCase(fcaptions(i)) Then
                tempstr = fcaptions(i)
            Else
                tempstr = fnames(i) & " AS [" & fcaptions(i) & "]"
            End If

            sql = sql & IIf(sql = "SELECT ", "", ",") & tempstr
        Next
        sql = sql & " " & fromwhere

        D.SQL = sql
        D.InitializeCommand()
        D.FillSchema = fillschema
        Dim dt As DataTable = D.GetDataTable
        ' Each result column is named after its caption. Its Caption is then set back to the
        ' source field, so GetColumnNameFromCaption(dt, "FirstName") returns "First Name".
        For i = LBound(fnames) To UBound(fnames)
            dt.Columns(fcaptions(i)).Caption = fnames(i)
        Next
        D = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Matches the same way as IsInDataTable, but returns the first matching index, or -1 when
    ''' there is none.
    ''' </summary>
    Public Shared Function FindInDataTableGetIndex(ByVal dt As DataTable, ByVal columnkey As String, ByVal value As String, Optional ByVal excluderownum As Long = -1) As Long
        Dim i As Integer
        FindInDataTableGetIndex = -1
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                If Not i = excluderownum Then
                    If LCase(dt.Rows(i).Item(columnkey) & "") = LCase(value) Then
                        Return i
                    End If
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Both arrays are joined with commas. The values must already be SQL literals, such as those
    ''' from the DataFormat Sql* helpers, and must be in the same order as the names.
    ''' </summary>
    Public Overloads Shared Function QuickAdd(ByVal tablename As String, ByVal fldNames As String(), ByVal fldvalues As String()) As Boolean
        Dim name As String = Join(fldNames, ",")
        Dim value As String = Join(fldvalues, ",")
        QuickAdd = QuickAdd(tablename, name, value)
    End Function
    Public Overloads Shared Function QuickAdd(ByVal tablename As String, ByVal fieldNamelist As String, ByVal fieldvaluelist As String) As Boolean
        ' Returns False without running anything when either list is empty. Otherwise it returns
        ' True without checking what the insert did.
        If Not (fieldNamelist = "" Or fieldvaluelist = "") Then
            Dim SQL As String = "INSERT INTO " & tablename & " (" & fieldNamelist & ") VALUES (" & fieldvaluelist & ")"
            ExecuteSql(SQL)
            QuickAdd = True
        End If
    End Function

    ''' <summary>
    ''' Each code in UCs that is missing from ValueColumnKey gets a new row showing Mask. With UCs
    ''' "4,9" and a table holding 4, one row (9, Mask) is added. The method returns True only if a
    ''' row was added.
    ''' </summary>
    Public Shared Function AddMaskedEntriesToDataTable(ByVal UCs As String, ByRef dt As DataTable, Optional ByVal Mask As String = "<<Restricted Information>>", Optional ByVal ValueColumnKey As String = "Value", Optional ByVal DisplayColumnKey As String = "Display") As Boolean
        If UCs = "" Then Exit Function
        Dim ucArr() As String
        Dim i, j As Integer
        Dim dr As DataRow
        Dim b As Boolean

        ucArr = Split(UCs, ",")
        ' If the number of codes equals the row count, the method returns without looking at the
        ' values.
        If UBound(ucArr) = dt.Rows.Count - 1 Then Exit Function

        For i = 0 To UBound(ucArr)
            b = False
            For j = 0 To dt.Rows.Count - 1
                ' Each code must convert with CInt. A blank or non-numeric entry raises an error.
                If CInt(ucArr(i)) = dt.Rows(j).Item(ValueColumnKey) Then
                    b = True
                    Exit For
                End If
            Next
            If b Then
                'do nothing
            Else
                dr = dt.NewRow
                dr.Item(ValueColumnKey) = CInt(ucArr(i))
                dr.Item(DisplayColumnKey) = Mask
                dt.Rows.Add(dr)
                AddMaskedEntriesToDataTable = True
            End If
        Next

    End Function

    ''' <summary>
    ''' Edits the table in place, using the same step-back loop as GetDataTableCheckedRows. An empty
    ''' table gives maxloop = -1, so the loop body never runs.
    ''' </summary>
    Public Shared Sub RemoveFromDataTable(ByRef dt As DataTable, ByVal columnname As String, ByVal value As String)
        Dim i As Integer
        Dim maxloop As Integer = dt.Rows.Count - 1
        For i = 0 To maxloop
            If dt.Rows(i).Item(columnname) = value Then
                dt.Rows.RemoveAt(i)
                i = i - 1
                maxloop = maxloop - 1
            End If
            If i >= maxloop Then Exit For
        Next

    End Sub
End Class
End Namespace
