' Turns text into SQL literal fragments, and strips strings down to number characters, digits or
' letters. The Sql functions return text to be placed in a statement, with NULL standing in for
' empty or invalid input. The Get functions walk the trimmed string one character at a time and
' keep only the characters they accept.
Namespace Functions
    Public Class DataFormat
        Public Shared Function SqlFormatCharValue(ByVal str As String) As String
            ' Each apostrophe is doubled so it stays inside the quoted literal: it's becomes
            ' 'it''s'.
            SqlFormatCharValue = "'" & Replace(str, "'", "''") & "'"
            'treat empty value as null
            If SqlFormatCharValue = "''" Then
                SqlFormatCharValue = "NULL"
            End If
        End Function

        Public Shared Function SqlFormatNumberValue(ByVal str As String, Optional ByVal allowzero As Boolean = False) As String
            If IsNumeric(str) Then
                'treat empty value as null
                SqlFormatNumberValue = IIf((str = "") Or (str = "0" And (Not allowzero)), "NULL", str)
            Else
                SqlFormatNumberValue = "NULL"
            End If
        End Function

        Public Shared Function SqlFormatDateValue(ByVal str As String) As String
            If IsDate(str) Then
                ' A valid date is quoted as typed, not reformatted.
                SqlFormatDateValue = IIf(str = "", "NULL", "'" & str & "'")
            Else
                SqlFormatDateValue = "NULL"
            End If
        End Function

        Public Shared Function SqlFormatBooleanValue(ByVal str As String) As String
            ' Empty text becomes 0; anything else is returned as given.
            SqlFormatBooleanValue = IIf(str = "", "0", str)
        End Function

        ''' <summary>
        ''' Keeps digits, the first decimal point and a leading sign; a ( before any kept character
        ''' becomes a minus. Example: ($1,234.5.6) gives -1234.56, and input with nothing kept
        ''' returns Nothing.
        ''' </summary>
        Public Shared Function GetOnlyNumbersAndDecimal(ByVal str As String) As String
            Dim i As Integer
            Dim c As String
            Dim decimalpresent As Boolean
            Dim hyphenpresent As Boolean

            str = Trim$(str)

            For i = 1 To Len(str)
                c = Mid$(str, i, 1)
                If IsNumeric(c) Then
                    GetOnlyNumbersAndDecimal = GetOnlyNumbersAndDecimal & c
                ElseIf c = "." Then
                    If Not decimalpresent Then
                        GetOnlyNumbersAndDecimal = GetOnlyNumbersAndDecimal & c
                    End If
                    decimalpresent = True
                ElseIf c = "-" And GetOnlyNumbersAndDecimal = "" Then
                    GetOnlyNumbersAndDecimal = GetOnlyNumbersAndDecimal & c
                ElseIf c = "(" And GetOnlyNumbersAndDecimal = "" Then
                    'replace unintuitive open parenthesis with hyphen
                    If Not hyphenpresent Then
                        GetOnlyNumbersAndDecimal = GetOnlyNumbersAndDecimal & "-"
                    End If
                    hyphenpresent = True
                End If
            Next i
        End Function

        ''' <summary>
        ''' Keeps each character that IsNumeric accepts, so 12-34 gives 1234.
        ''' </summary>
        Public Shared Function GetOnlyDigits(ByVal str As String) As String
            Dim i As Integer
            Dim c As String

            str = Trim$(str)

            For i = 1 To Len(str)
                c = Mid$(str, i, 1)
                If IsNumeric(c) Then
                    GetOnlyDigits = GetOnlyDigits & c
                End If
            Next i
        End Function

        ''' <summary>
        ''' Char.IsLetterOrDigit also keeps non-Latin letters and digits; A-1 b gives A1b.
        ''' </summary>
        Public Shared Function GetOnlyAlphaNumeric(ByVal str As String) As String
            Dim i As Integer
            Dim c As Char
            Dim result As String

            str = Trim$(str)

            For i = 1 To Len(str)
                c = CChar(Mid$(str, i, 1))
                If Char.IsLetterOrDigit(c) Then
                    result = result & CStr(c)
                End If
            Next i

            Return result

        End Function

        ''' <summary>
        ''' CBool accepts True or False text and numbers, nonzero being True; text it can't convert,
        ''' such as yes, throws and is caught, leaving False.
        ''' </summary>
        Public Shared Function GetBooleanFromString(ByVal str As String) As Boolean
            Try
                If str <> "" Then
                    If CBool(str) Then
                        GetBooleanFromString = True
                    End If
                End If
            Catch ex As Exception

            End Try
        End Function

    End Class
End Namespace
