' Builds SQL WHERE text from search input and also holds a few general helpers. AddToW is the
' entry point for search input: it trims the input, doubles its apostrophes, then branches on
' whether it is a comma list or a single value and on its data type. The clause it builds goes to
' AddToWhere or AddToWhereOR, which wrap each new clause in parentheses before joining it to the
' text so far. Misc is separate: it merges delimited lists, finds the filled area of an Excel
' sheet, wraps a ping check and reads the host name.
Option Explicit On 

Imports System.Data.SqlClient
Imports Microsoft
Imports System.Security.Cryptography
Imports System.Net
Imports System.Management

Namespace Functions
Public Class SQLFormat
    ''' <summary>
    ''' Groups what describes one search field (display name, value, SQL column name, type, match
    ''' mode, width), matching the arguments AddToW takes.
    ''' </summary>
    Structure SRChooseSearch
        Public FieldDisplayName As String
        Public FieldValue As String
        Public FieldRealName As String
        Public FieldDataType As eDataType
        Public FieldTextMatchType As eTextMatchType
        Public FieldWidth As Long
    End Structure
    Enum eTextMatchType
        Exact
        Front
        Back
        Middle
    End Enum
    Enum eDataType
        eText
        eDate
        eDateTime
        eTime
        eNumber
        eYesNo
    End Enum
    Enum eConjuctionOperator
        AndOP
        OrOP
    End Enum
    ''' <summary>
    ''' Empty or blank newclause returns where unchanged, and an empty where gets just
    ''' "(newclause)". Example: AddToWhere("(x=1)", "y=2", OrOP) gives "(x=1) OR (y=2)". The earlier
    ''' text is not wrapped again, so a mix of AND and OR is grouped by SQL precedence.
    ''' </summary>
    Shared Function AddToWhere(ByVal where As String, ByVal newclause As String, Optional ByVal op As eConjuctionOperator = eConjuctionOperator.AndOP) As String
        newclause = Trim(newclause)
        If newclause = "" Then
            AddToWhere = where
        ElseIf where = "" Then
            AddToWhere = "(" & newclause & ")"
        Else
            AddToWhere = where & IIf(op = eConjuctionOperator.AndOP, " AND ", " OR ") & "(" & newclause & ")"
        End If
    End Function
    ''' <summary>
    ''' Same result as AddToWhere called with OrOP.
    ''' </summary>
    Shared Function AddToWhereOR(ByVal where As String, ByVal newclause As String) As String
        newclause = Trim(newclause)
        If newclause = "" Then
            AddToWhereOR = where
        ElseIf where = "" Then
            AddToWhereOR = "(" & newclause & ")"
        Else
            AddToWhereOR = where & " OR " & "(" & newclause & ")"
        End If
    End Function
    ''' <summary>
    ''' Doubling single quotes lets the value sit inside a quoted SQL literal, so it's becomes
    ''' it''s.
    ''' </summary>
    Shared Function Apostrophe(ByVal str As String) As String
        Apostrophe = Replace(str, "'", "''")
    End Function
    ''' <summary>
    ''' Spaces are collapsed before the comma replaces, so at most one space is left on each side of
    ''' a comma. Example: " a ,  b " trims to "a ,  b", collapses to "a , b", and ends as "a,b".
    ''' </summary>
    Shared Function CommaSeparateCorrect(ByVal str As String)
        str = Trim(str)
        Do While InStr(1, str, "  ") <> 0
            str = Replace(str, "  ", " ")
        Loop
        str = Replace(str, " ,", ",")
        CommaSeparateCorrect = Replace(str, ", ", ",")
    End Function
    ''' <summary>
    ''' Apostrophes are doubled before the comma check, so every later branch works on escaped text.
    ''' Input that is empty after trimming returns where unchanged.
    ''' </summary>
    Shared Function AddToW(ByVal where As String, ByVal fieldname As String, ByVal expression As String, ByVal datatype As eDataType, Optional ByVal textmatchtype As eTextMatchType = eTextMatchType.Exact, Optional ByVal conjtype As eConjuctionOperator = eConjuctionOperator.AndOP) As String
        Dim astr() As String
        Dim ctr As Integer
        expression = Trim(expression)
        expression = Apostrophe(expression)
        If expression = "" Then
            AddToW = where
            Exit Function
        Else
            ' A comma marks the input as a list of values rather than one value.
            If InStr(1, expression, ",") <> 0 Then
                expression = CommaSeparateCorrect(expression)
                ' Lists become "field IN (...)", except text with a non-exact match type, which
                ' becomes LIKE tests joined by OR.
                If Not ((datatype = eDataType.eText) And (textmatchtype <> eTextMatchType.Exact)) Then
                    Select Case datatype
                        Case eDataType.eText
                            ' Example: "a,b" becomes 'a','b'.
                            expression = "'" & Replace(expression, ",", "','") & "'"
                        Case eDataType.eDate
                            astr = Split(expression, ",")
                            expression = ""
                            ' Items that fail IsDate are dropped. If none are left, no clause is
                            ' added.
                            For ctr = LBound(astr) To UBound(astr)
                                If IsDate(astr(ctr)) Then
                                    expression = expression & IIf(expression = "", "", ",") & astr(ctr)
                                End If
                            Next
                            If expression <> "" Then expression = "'" & Replace(expression, ",", "','") & "'"
                        Case eDataType.eNumber
                            astr = Split(expression, ",")
                            expression = ""
                            For ctr = LBound(astr) To UBound(astr)
                                If IsNumeric(astr(ctr)) Then
                                    ' Val normalizes each number. For example, "1,x,3" keeps 1 and
                                    ' 3 and ends as '1','3'.
                                    expression = expression & IIf(expression = "", "", ",") & Val(astr(ctr))
                                End If
                            Next
                            If expression <> "" Then expression = "'" & Replace(expression, ",", "','") & "'"
                    End Select
                    ' eDateTime, eTime and eYesNo match no Case, so their list goes into IN (...)
                    ' as typed, without quotes.
                    If expression <> "" Then
                        expression = fieldname & " IN (" & expression & ")"
                    End If
                Else
                    ' Example: Front with "ab,cd" gives "f LIKE 'ab%' OR f LIKE 'cd%'". AddToWhere
                    ' then wraps the whole set in parentheses, so these ORs stay grouped.
                    astr = Split(expression, ",")
                    expression = ""
                    For ctr = 0 To UBound(astr)
                        Select Case textmatchtype
                            Case eTextMatchType.Back
                                expression = expression & fieldname & " LIKE '%" & astr(ctr) & "'"
                            Case eTextMatchType.Front
                                expression = expression & fieldname & " LIKE '" & astr(ctr) & "%'"
                            Case eTextMatchType.Middle
                                expression = expression & fieldname & " LIKE '%" & astr(ctr) & "%'"
                        End Select
                        If ctr <> UBound(astr) Then expression = expression & " OR "
                    Next
                End If
            Else
                ' Single value: only eDate, eNumber and eText produce a clause here.
                If datatype = eDataType.eDate Then
                    If IsDate(expression) Then
                        ' A date that fails IsDate adds no clause.
                        expression = fieldname & "='" & expression & "'"
                    Else
                        expression = ""
                    End If
                ElseIf datatype = eDataType.eNumber Then
                    ' Val reads only leading digits, so "12abc" gives field=12. Text with no
                    ' number in front adds no clause.
                    If IsNumeric(expression) Or Val(expression) <> 0 Then
                        expression = fieldname & "=" & Val(expression)
                    Else
                        expression = ""
                    End If
                ElseIf datatype = eDataType.eText Then
                    ' The match type decides which side or sides of the quoted value get a %
                    ' wildcard.
                    Select Case textmatchtype
                        Case eTextMatchType.Exact
                            expression = "'" & expression & "'"
                        Case eTextMatchType.Back
                            expression = "'%" & expression & "'"
                        Case eTextMatchType.Front
                            expression = "'" & expression & "%'"
                        Case eTextMatchType.Middle
                            expression = "'%" & expression & "%'"
                    End Select
                    If textmatchtype = eTextMatchType.Exact Then
                        expression = fieldname & "=" & expression
                    Else
                        expression = fieldname & " LIKE " & expression
                    End If
                Else
                    ' Unlike the list branch, single values of other types add nothing.
                    expression = ""
                End If
            End If
            ' An empty expression means the input was rejected, so where comes back unchanged.
            If expression = "" Then
                AddToW = where
            Else
                Select Case conjtype
                    Case eConjuctionOperator.AndOP
                        AddToW = AddToWhere(where, expression)
                    Case eConjuctionOperator.OrOP
                        AddToW = AddToWhereOR(where, expression)
                End Select
            End If
        End If
    End Function

End Class

Public Class Misc
    ''' <summary>
    ''' Both the list and the item are wrapped in delimiters before the InStr test, so "ab" is not
    ''' found inside "abc". The list grows as it goes, so repeats within newitems are added once.
    ''' Example: list "a,b" with newitems "b,c" gives "a,b,c".
    ''' </summary>
    Public Shared Function AddItemsToList(ByVal list As String, ByVal newitems As String, Optional ByVal delimiter As String = ",") As Object
        Dim astr() As String
        Dim ctr As Integer
        AddItemsToList = list
        If newitems <> "" Then
            astr = Split(newitems, delimiter)
            For ctr = LBound(astr) To UBound(astr)
                If (InStr((delimiter & AddItemsToList & delimiter), (delimiter & astr(ctr) & delimiter)) = 0) Then
                    AddItemsToList = AddItemsToList & IIf(AddItemsToList = "", "", delimiter) & astr(ctr)
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Searching forward from the far corner cell wraps to the top, giving the first filled row and
    ''' column. Searching backward from A1 wraps to the bottom, giving the last ones. If any Find
    ''' fails, for example on an empty sheet where .Row is read from Nothing, the sheet's UsedRange
    ''' is returned instead.
    ''' </summary>
    Public Shared Function GetExcelRealUsedRange(ByVal xl As Object) As Object
        Dim x As Long
        Dim y As Long
        Dim x1 As Long
        Dim y1 As Long
        Try
            y = xl.Cells.Find(What:="*", After:=xl.Range("IV65536"), LookIn:=-4163, LookAt:=2, SearchOrder:=1, SearchDirection:=1).Row
            x = xl.Cells.Find(What:="*", After:=xl.Range("IV65536"), LookIn:=-4163, LookAt:=2, SearchOrder:=2, SearchDirection:=1).Column
            y1 = xl.Cells.Find(What:="*", After:=xl.Range("A1"), LookIn:=-4163, LookAt:=2, SearchOrder:=1, SearchDirection:=2).Row
            x1 = xl.Cells.Find(What:="*", After:=xl.Range("A1"), LookIn:=-4163, LookAt:=2, SearchOrder:=2, SearchDirection:=2).Column
            GetExcelRealUsedRange = xl.Range(xl.Cells(y, x), xl.Cells(y1, x1))
        Catch
            GetExcelRealUsedRange = xl.UsedRange
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when pingHostName returns empty text. Any other returned text counts as
    ''' unreachable.
    ''' </summary>
    Public Shared Function Ping(ByVal host As String) As Boolean
        Dim p As New Classes.Ping
        If p.pingHostName(host) = "" Then
            Ping = True
        Else
            Ping = False
        End If
    End Function
    ''' <summary>
    ''' Resolves "localhost" through DNS and returns the host name that the resolver reports.
    ''' </summary>
    Public Shared Function GetMyComputerName() As String
        GetMyComputerName = System.Net.Dns.GetHostByName("localhost").HostName
    End Function

End Class
End Namespace
