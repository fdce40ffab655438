' Builds SQL WHERE-clause text from typed user search input. AddToW is the main entry point. It
' trims the input, doubles apostrophes, and turns a single value into an = or LIKE test. A comma
' list becomes an IN list or a chain of LIKE tests joined by OR. The result is appended through
' AddToWhere or AddToWhereOR, which wrap each new clause in parentheses. Input that fails the date
' or number checks produces no clause, so the caller's where string comes back unchanged.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Namespace [Global].Functions
Public Class SQLFormat

    Public Enum eConjuctionOperator
        AndOP
        OrOP
    End Enum

    Public Enum eDataType
        eText
        eDate
        eDateTime
        eTime
        eNumber
        eYesNo
    End Enum

    Public Enum eTextMatchType
        Exact
        Front
        Back
        Middle
    End Enum

    ''' <summary>
    ''' Groups one search field's label, entered value, column name, data type, match mode and
    ''' width.
    ''' </summary>
    Public Structure SRChooseSearch
        Public FieldDisplayName As String
        Public FieldValue As String
        Public FieldRealName As String
        Public FieldDataType As eDataType
        Public FieldTextMatchType As eTextMatchType
        Public FieldWidth As Long
    End Structure

    ''' <summary>
    ''' A blank clause returns where untouched, and the first clause is only parenthesized. Later
    ''' clauses are joined without re-wrapping the existing text. So "(A=1)" plus "B=2" with OrOP
    ''' gives "(A=1) OR (B=2)", and mixed AND/OR chains depend on SQL precedence.
    ''' </summary>
    Public Shared Function AddToWhere(ByVal where As String, ByVal newclause As String, Optional ByVal op As eConjuctionOperator = eConjuctionOperator.AndOP) As String

        newclause = Trim(newclause)
        If newclause = "" Then
            Return where
        End If

        If where = "" Then
            Return "(" & newclause & ")"
        End If

        Return where & IIf(op = eConjuctionOperator.AndOP, " AND ", " OR ") & "(" & newclause & ")"

    End Function

    ''' <summary>
    ''' Behaves like AddToWhere with OrOP.
    ''' </summary>
    Public Shared Function AddToWhereOR(ByVal where As String, ByVal newclause As String) As String

        newclause = Trim(newclause)
        If newclause = "" Then
            Return where
        End If

        If where = "" Then
            Return "(" & newclause & ")"
        End If

        Return where & " OR " & "(" & newclause & ")"

    End Function

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal: O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Public Shared Function Apostrophe(ByVal str As String) As String

        Return Replace(str, "'", "''")

    End Function

    ''' <summary>
    ''' For example, " a ,  b " trims to "a ,  b", collapses to "a , b", then becomes "a, b" and
    ''' finally "a,b".
    ''' </summary>
    Public Shared Function CommaSeparateCorrect(ByVal str As String)

        str = Trim(str)
        ' A single Replace of double spaces can leave a double space behind (four spaces become
        ' two), so the loop repeats until none remain.
        While InStr(1, str, "  ") <> 0
            str = Replace(str, "  ", " ")
        End While
        str = Replace(str, " ,", ",")
        Return Replace(str, ", ", ",")

    End Function

    Public Shared Function AddToW(ByVal where As String, ByVal fieldname As String, ByVal expression As String, ByVal datatype As eDataType, Optional ByVal textmatchtype As eTextMatchType = eTextMatchType.Exact, Optional ByVal conjtype As eConjuctionOperator = eConjuctionOperator.AndOP) As String

        Dim parms() As String
        Dim x As Integer

        ' Apostrophes are doubled before any quotes are added, so the quotes this function adds
        ' are never doubled.
        expression = Trim(expression)
        expression = Apostrophe(expression)
        If expression = "" Then
            Return where
        End If

        ' InStr returns a position, and any nonzero position counts as True.
        If InStr(1, expression, ",") Then

            expression = CommaSeparateCorrect(expression)

            ' Exact text matching skips this branch and becomes an IN list. For example, "ab, cd"
            ' with Front gives "F LIKE 'ab%' OR F LIKE 'cd%'", and AddToWhere later parenthesizes
            ' it as one clause.
            If datatype = eDataType.eText And textmatchtype <> eTextMatchType.Exact Then

                parms = Split(expression, ",")
                expression = ""
                For x = 0 To UBound(parms)
                    Select Case textmatchtype
                        Case eTextMatchType.Back
                            expression = expression & fieldname & " LIKE '%" & parms(x) & "'"
                        Case eTextMatchType.Front
                            expression = expression & fieldname & " LIKE '" & parms(x) & "%'"
                        Case eTextMatchType.Middle
                            expression = expression & fieldname & " LIKE '%" & parms(x) & "%'"
                    End Select
                    If x <> UBound(parms) Then
                        expression = expression & " OR "
                    End If
                Next

            Else

                Select Case datatype

                    Case eDataType.eText

                        ' "a,b" becomes "'a','b'".
                        expression = "'" & Replace(expression, ",", "','") & "'"

                    ' eDateTime, eTime and eYesNo have no case in this Select, so their corrected
                    ' list is placed in IN unquoted.
                    Case eDataType.eDate

                        parms = Split(expression, ",")
                        expression = ""
                        For x = LBound(parms) To UBound(parms)
                            ' Entries that are not dates are dropped. If none survive, expression
                            ' is "" and no clause is added.
                            If IsDate(parms(x)) Then
                                expression = expression & IIf(expression = "", "", ",") & parms(x)
                            End If
                        Next
                        If expression <> "" Then expression = "'" & Replace(expression, ",", "','") & "'"

                    Case eDataType.eNumber

                        parms = Split(expression, ",")
                        expression = ""
                        For x = LBound(parms) To UBound(parms)
                            If IsNumeric(parms(x)) Then
                                ' Val normalizes each entry. For example, "01,x,3" keeps "1,3" and
                                ' becomes "F IN ('1','3')", with the numbers quoted.
                                expression = expression & IIf(expression = "", "", ",") & Val(parms(x))
                            End If
                        Next
                        If expression <> "" Then expression = "'" & Replace(expression, ",", "','") & "'"

                End Select

                If expression <> "" Then
                    expression = fieldname & " IN (" & expression & ")"
                End If

            End If

        Else

            If datatype = eDataType.eDate Then
                If IsDate(expression) Then
                    expression = fieldname & "='" & expression & "'"
                Else
                    expression = ""
                End If
            ElseIf datatype = eDataType.eNumber Then
                ' The Val test also admits text with a numeric prefix: "12abc" fails IsNumeric but
                ' gives F=12. "abc" fails both tests and is dropped.
                If IsNumeric(expression) Or Val(expression) <> 0 Then
                    expression = fieldname & "=" & Val(expression)
                Else
                    expression = ""
                End If
            ElseIf datatype = eDataType.eText Then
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
                ' A single value of any other data type adds nothing.
                expression = ""
            End If
        End If

        If expression = "" Then

            Return where

        Else

            ' Both branches give the same result as AddToWhere with the matching operator.
            Select Case conjtype
                Case SQLFormat.eConjuctionOperator.AndOP
                    Return AddToWhere(where, expression, SQLFormat.eConjuctionOperator.AndOP)
                Case SQLFormat.eConjuctionOperator.OrOP
                    Return AddToWhereOR(where, expression)
            End Select
        End If

    End Function

End Class
End Namespace
