' Turns text values into SQL literals that are pasted into statements, giving NULL for blank or
' invalid input, and looks up a status description by its code.
Imports FenriLio
Imports SRBusinessLogic.GlobalConstants


Public Module GlobalFunctions

    Public Function SqlFormatCharValue(ByVal str As String) As String
        Dim strTemp As String
        Dim strReturn As String

        strTemp = Trim(str)

        If strTemp = "" Then
            strReturn = "NULL"
        Else
            ' Apostrophes are doubled so the value stays one literal; for example O'Brien becomes
            ' 'O''Brien'.
            strReturn = "'" & Replace(strTemp, "'", "''") & "'"
        End If

        Return strReturn

    End Function

    Public Function SqlFormatNumberValue(ByVal str As String, Optional ByVal allowzero As Boolean = True) As String
        Dim strTemp As String
        Dim strReturn As String

        If IsNumeric(str) Then
            ' IsNumeric accepts currency text such as "$1,200", so the commas and dollar signs are
            ' removed only after that check, giving 1200.
            strTemp = Replace(str, ",", "")
            strTemp = Replace(strTemp, "$", "")
            ' Only text that is exactly "0" counts as zero, so "0.00" passes through even when
            ' allowzero is False.
            strReturn = IIf(strTemp = "" Or (strTemp = "0" And allowzero = False), "NULL", strTemp)
        Else
            strReturn = "NULL"
        End If


        Return strReturn

    End Function

    Public Function SqlFormatDateValue(ByVal str As String) As String
        Dim strReturn As String

        If IsDate(str) Then
            ' Dates outside the SQL Server datetime range become NULL here instead of failing in
            ' the database.
            If CDate(str) < CDate("1/1/1753 12:00:00 AM") Or CDate(str) > CDate("12/31/9999 11:59:59 PM") Then
                strReturn = "NULL"
            Else
                ' The date is quoted exactly as written, not reformatted.
                strReturn = IIf(str = "", "NULL", "'" & str & "'")
            End If
        Else
            strReturn = "NULL"
        End If

        Return strReturn

    End Function

    Public Function SqlFormatBooleanValue(ByVal str As String, Optional ByVal setblanktonull As Boolean = False) As String
        ' A blank value becomes NULL or False; any other text passes through unquoted.
        Return IIf(str = "", IIf(setblanktonull, "NULL", "False"), str)

    End Function



    Public Function GetStatusCodeFromStatusUC(ByVal uc As String) As String
        Dim dacBase As New ZallaLix.SYSATRABase("DrataBex", "TalneVio")
        Dim SQL As String
        Dim dt As DataTable
        Dim retstr As String

        ' Returns Nothing for a blank or non-numeric code, or when no status row matches.
        If uc <> "" And IsNumeric(uc) Then

            SQL = "SELECT StatusDescription AS Description FROM tblStatus " & _
            "WHERE StatusUC=" & uc

            dacBase.SQL = SQL
            dacBase.InitializeCommand()
            dt = dacBase.GetDataTable()

            If dt.Rows.Count <> 0 Then

                retstr = dt.Rows(0).Item("Description")

            End If

        End If

        Return retstr

    End Function

End Module
