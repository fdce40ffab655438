Option Strict On

Imports System.Text.RegularExpressions
Imports FenriLio

Public Module GlobalFunctions
#Region "Used by DataAccess to format text for SQL insertions"

    ''' <summary>Note this only Trims and sets "" to NULL.  The Single Quote around the string is added when the SQL string is created in the data layer</summary>
    ''' <remarks>
    ''' This function may be called directly from the UI
    ''' </remarks>
	Public Function SqlFormatCharValue(ByVal str As String) As String
		' Trim of Nothing gives "", so Nothing and whitespace-only input both return "NULL".
		str = Trim(str)
		If str = vbNullString Then
			Return "NULL"
		End If

		Return str
	End Function

	''' <summary>Removes leading/trailing spaces and returns NULL if "" and [allowzero = false] or it is not numeric</summary>
    ''' <param name="str">value to be formatted</param>
    ''' <param name="allowzero">Set false to turn "0" and "" to NULL</param>
    ''' <param name="DecimalPlaces">Number value will be rounded to. Use -1 to disable rounding</param>
    ''' <returns>Empty String or Valid Number or "NULL"</returns>
    ''' <remarks>Removes ',' and '$' from number prior to being formatted. Returns "NULL" if not a valid non-blank number</remarks>
    Public Function SqlFormatNumberValue(ByVal str As String, Optional allowzero As Boolean = True, Optional DecimalPlaces As Integer = -1) As String
        Dim numValue As String

        ' Group separators and the currency sign are taken off before the check, so "$1,234"
        ' passes (Mono's IsNumeric refuses them), while "", Nothing and "abc" return "NULL".
        str = Replace(str, ",", "")
        str = Replace(str, "$", "")  '' Might occur when doing numeric compares
        If IsNumeric(str) Then
            ' Only the exact text "0" is nulled when allowzero is False, so "0.00" passes through.
            numValue = CStr(IIf(str = vbNullString Or (str = "0" And Not allowzero), "NULL", str))
        Else
            Return "NULL"
        End If

        ' Zero values skip rounding. For example, "$1,234.567" with 2 places gives "1234.57".
        ' Math.Round rounds halves to even, so 2.5 with 0 places gives 2.
        If DecimalPlaces > -1 AndAlso Val(numValue) <> 0 Then
            numValue = CStr(Math.Round(Val(numValue), DecimalPlaces))
        End If

        Return numValue
    End Function

    ''' <summary>Checks that the date is valid and returns transaction-valid date or NULL</summary>
    ''' <remarks>
    ''' Returns "NULL" if date is empty or date value is not between 1/1/1753 and 1/1/9999
    ''' The Single Quotes are applied in the data layer
    ''' </remarks>
	Public Function SqlFormatDateValue(ByVal str As String) As String
		'' Dates cannot be before 1753 or after 9999 in SQL Server.

		If Not IsDate(str) OrElse CDate(str) < CDate("1/1/1753 12:00:00 AM") OrElse CDate(str) > CDate("1/1/9999 11:59:59 PM") Then
			' OrElse stops at IsDate, so CDate never receives text that is not a date and cannot
			' throw here.
			Return "NULL"
		End If

		' Returns the original text without reformatting it; the data layer hands it to a DateTime
		' parameter, which takes no quotes.
		Return CStr(IIf(str = vbNullString, "NULL", str))
	End Function

    ''' <summary>Cleans up field to value that will be recognized by SQL. Note false is an inserted value even if field is empty</summary>
    ''' <param name="str">The value to be stored</param>
    ''' <param name="setblanktonull">Set to "NULL" if a blank value will be converted to Null instead of a false value</param>
    ''' <remarks>Accepts "1" or "true" (no case sensitive) as True value. Everything else us False whether inserted as "0" or "false"
    ''' The quotes that flag SQL that a string is being inserted are applied in the data layer
    ''' This "False" or "NULL" is returned when blank or not what would normally be entered by the user. You don't need to default with "False"  )
    ''' </remarks>
    Public Function SqlFormatBooleanValue(ByVal str As String, Optional setblanktonull As Boolean = False) As String
        str = Trim(str)
        ' For example, " TRUE " gives "True" and "yes" gives "False". An empty value gives
        ' "False", or "NULL" when setblanktonull is True.
        Return CStr(IIf(str = vbNullString, IIf(setblanktonull, "NULL", "False"), IIf(str = "1" OrElse LCase(str) = "true", "True", "False")))
    End Function
#End Region

#Region "Gets the date, time, or then or now date"

    ''' <summary>
    ''' Gets the current date
    ''' (If no format (fmt) parameter is passed, it returns something like 1/30/1999)
    ''' (M/d/yyyy a.g. 1/30/1999)
    ''' </summary>
	Public Function GetDate(Optional ByVal fmt As String = "M/d/yyyy") As String
		' Format applies the current culture, so "/" becomes that culture's date separator.
		Return Format(Today, fmt)
	End Function

    ''' <summary>
    ''' Gets the current date and time good for datetime fields stamping
    ''' (If no format (fmt) parameter is passed, it returns something like 1/30/1999 3:05PM)
    ''' (M/d/yyyy h:mm:ss tt a.g. 1/30/1999 1:05PM)
    ''' </summary>
	Public Function GetNow(Optional ByVal fmt As String = "M/d/yyyy h:mm:ss tt") As String
		Return Format(Now, fmt)
	End Function

    ''' <summary>Gets the current time</summary>
	Public Function GetTime(Optional ByVal fmt As String = "h:mm tt") As String
		Return Format(Now, fmt)
	End Function

#End Region

#Region "Gets only the numbers present in a string - used for file naming"

    ''' <summary>Gets Only the numbers present in the string</summary>
    ''' <param name="str">Any string</param>
    ''' <returns>New string with only the numbers present in the original string</returns>
    ''' <remarks>Notes: IsNumeric() is too general to be practical</remarks>
	Public Function GetOnlyDigits(ByVal str As String) As String
		str = Trim(str)
		Dim strDigits As String
		Dim strTemp As String
		Dim i As Integer

		' For example, "A12 b3" gives "123". When there are no digits the result is Nothing, not
		' "".
		For i = 1 To Len(str)
			strTemp = Mid(str, i, 1)
			If IsNumeric(strTemp) Then
				strDigits = strDigits + strTemp
			End If
		Next

		Return strDigits
	End Function
#End Region

#Region "Mew Stuff"

    ''' <summary>Gets the description of the status that corresponds to the uc</summary>
    ''' <param name="uc">Status unique code</param>
    ''' <returns>Description of status that corresponds to the uc</returns>
    Public Function GetStatusCodeFromStatusUC(ByVal uc As String) As String
        Dim QueryDataTable As DataTable
        Dim status As String

        ' A new data-access object is created on every call.
        Dim daStatus As ZallaLix.SYSATRABase = New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")

        ' Only optional spaces, an optional minus sign and digits pass. " 12 " is queried, while
        ' "12a" or "1.5" return Nothing.
        If uc <> "" AndAlso Regex.IsMatch(uc, "^\s*-?\d+\s*$") Then
            daStatus.SQL = "SELECT StatusDescription AS Description FROM tblStatus WHERE StatusUC=" & uc.Trim()
            daStatus.InitializeCommand()
            QueryDataTable = daStatus.GetDataTable()

            If QueryDataTable.Rows.Count <> 0 Then
                status = CStr(QueryDataTable.Rows(0).Item("Description"))
            End If
        End If

        ' Returns Nothing when uc is rejected or when no status row matches.
        Return status

    End Function

    ' Independent of Any Dealtype
    Public Enum ePropertyTypeMode
        ePackage = 1
        eProperty
        ePartOfPackage

    End Enum

    ''' <summary>
    ''' Values run from 1 to 18 in declaration order, so inserting a member shifts the number of
    ''' every later right.
    ''' </summary>
    Public Enum eSecurityRight
        eAccessAdministratorPage = 1
        eDeleteContacts
        eDeleteProperties
        eViewContactsOfOthers
        eViewPropertiesofOthers
        eEditContactOwnership
        eApproveTransactions
        eEditTransactionStatusChangedHistory
        eViewCommissionsOfOthers
        eViewCommissionsOnMyDeals
        eExportToExcel
        eImportFromExcel
        eViewDuplicateContactList
        eEditDealsOfOthers
        eEditCompanyContacts
        eEditContactsOfOthers
        eAssignLeads
        eEditFileNumber

    End Enum

    Public Enum eSoftwareLevel
        eBasic = 1
        ePro
        ePremier
    End Enum

#End Region

End Module
