Option Explicit On

Imports SRBusinessLogic.[Global].Functions
Imports ZallaLix
Imports FenriLio
Imports FenriLio.Functions
Imports System.Data.SqlClient
Imports System.Windows.Forms.Application
Imports System.Windows.Forms
Imports System.Drawing

Namespace [Global].Functions
Public Class Misc
    ''' <summary>
    ''' One cached automation instance per Office program, shared by every caller in the process, so
    ''' repeated calls reuse the same running program instead of starting another.
    ''' </summary>
    Private Shared ObjOutlook, ObjExcel, ObjWord As Object

    '***************************************************************************************
    'FUNCTION:      GetBooleanFromString(ByVal str As String) As Boolean
    '
    'PURPOSE:       convert this string to a Boolean value and return it
    '
    'PARAMETERS:    ByVal str as string
    '
    'RETURNS:       boolean value of this string
    '***************************************************************************************
    Public Shared Function GetBooleanFromString(ByVal str As String) As Boolean
        ' Defaults to False: an empty string, or any text CBool rejects, returns False rather than
        ' throwing. "True", "False" and numeric text such as "0" or "1" are converted.
        Dim tmp As Boolean
        Try
            If str <> "" Then
                If CBool(str) Then tmp = True
            End If
        Catch ex As Exception
            'str couldn't be parsed into a boolean value
        End Try
        GetBooleanFromString = tmp
    End Function

    '***************************************************************************************
    'FUNCTION:      GetTrailingNumber(ByVal str As String) As Long
    '
    'PURPOSE:       return the trailing number of this string
    '
    'RETURNS:       long value of the trailing number of this string
    '***************************************************************************************
    Public Shared Function GetTrailingNumber(ByVal str As String) As Long
        Dim curr As String
        Dim result As Long
        Dim num, saved_num As String
        Dim done As Boolean

        Try

            ' Walks from the right and stops at the first character that is not a digit, e.g.
            ' "Item42" gives 42. An empty string makes Left throw on a negative length, and the
            ' Catch leaves 0.
            Do
                curr = Right(str, 1)
                str = Left(str, Len(str) - 1)
                If IsNumeric(curr) Then
                    saved_num = curr & saved_num
                Else
                    done = True
                End If
            Loop Until done Or str = ""
            result = Val(saved_num)

        Catch ex As Exception
            'return 0
        End Try

        Return result

    End Function

    '***************************************************************************************
    'FUNCTION:      CreateTheObject(application As String, server As String) As Object
    '
    ' PURPOSE:      create an object based on the application name
    '
    ' PARAMETERS:   application as string - name of the application for which to create the
    '                                       object
    '               server - the server to use; this can be another comp on the network
    '                        where the Application is running
    '---------------------------------------------------------------------------------------
    Public Shared Function CreateTheObject(ByVal application As String, ByVal server As String) As Object
        Dim obj As Object
        Try
            'the next if statement is to avoid instantiating several instances of the app
            Select Case LCase(application)
                Case "excel.application"
                    If ObjExcel Is Nothing Then
                        obj = CreateObject(application, server)
                        ObjExcel = obj
                    Else
                        obj = ObjExcel
                    End If

                Case "word.application"
                    If ObjWord Is Nothing Then
                        obj = CreateObject(application, server)
                        ObjWord = obj
                    Else
                        obj = ObjWord
                    End If
                Case "outlook.application"
                    If ObjOutlook Is Nothing Then
                        obj = CreateObject(application, server)
                        ObjOutlook = obj
                    Else
                        obj = ObjOutlook
                    End If
            End Select
            ' Late-bound probe of the cached instance: if the cached program has since been closed
            ' or its reference has gone stale, this throws and the Catch below creates a fresh
            ' instance. For an unrecognised program name obj is still Nothing, this throws, no
            ' Case below matches, and Nothing is returned.
            If obj.name <> "" Then GoTo Labl1
        Catch ex As Exception
            ' Recreate and re-cache the instance; the Select must list the same three names as the
            ' one above it, or the cache for a new name will never be refreshed.
            Try
                Select Case LCase(application)
                    Case "excel.application"
                        obj = CreateObject(application, server)
                        ObjExcel = obj
                    Case "word.application"
                        obj = CreateObject(application, server)
                        ObjWord = obj
                    Case "outlook.application"
                        obj = CreateObject(application, server)
                        ObjOutlook = obj
                End Select
            Catch exc As Exception
                Select Case LCase(application)
                    Case "excel.application"
                        Throw New ApplicationException("Excel create object error")

                    Case "word.application"
                        Throw New ApplicationException("Word create object error")
                    Case "outlook.application"
                        Throw New ApplicationException("Outlook create object error")
                End Select
            End Try
        End Try

Labl1:
        CreateTheObject = obj
    End Function

    'Purpose: return the numbers in this string
    Public Shared Function GetOnlyNumbersAndDecimal(ByVal str As String) As String
        Dim i As Integer
        Dim chr, num As String
        Dim decimal_not_found, negative_not_found As Boolean

        str = Trim(str)
        ' Keeps digits, the first "." only, and a "-" or "(" only as the first kept character,
        ' which both become a minus sign: "(22.5)" gives "-22.5" and "1.2.3" gives "1.23".
        For i = 1 To Len(str)
            chr = Mid(str, i, 1)
            ' accounting: (22) returns -22
            If chr <> "" AndAlso (Left(chr, 1) = "(" And Right(chr, 1) = ")") Then chr = Left(chr, Len(chr) - 1) : chr = Right(chr, Len(chr) - 1) : chr = "-" & chr

            If IsNumeric(chr) Then
                num &= chr
            ElseIf chr = "." Then
                If Not decimal_not_found Then num &= chr
                decimal_not_found = True
            ElseIf chr = "-" And num = "" Then
                num &= chr
            ElseIf chr = "(" And num = "" Then
                ' accounting: (22) returns -22
                If Not negative_not_found Then num &= "-"
                negative_not_found = True
            End If
        Next

        Return num
    End Function

    'Purpose: contract this array into one string with hyphens in between elements
    Public Shared Function ContractArr(ByVal arr As String(), ByVal lbound As Integer, ByVal ubound As Integer) As String
        Dim tmp As String
        Dim i As Integer

        ' Both bounds are inclusive. A separator is added only once tmp holds text, so blank
        ' elements at the start add no leading " - ". For example {"a ", " b"} gives "a - b".
        For i = lbound To ubound
            tmp = tmp & IIf(tmp = "", "", " - ") & Trim(arr(i))
        Next

        ContractArr = tmp
    End Function

    'Purpose: trim white spaces from both ends of the string
    Public Shared Function TrimWhiteSpace(ByVal str As String) As String
        Dim two_chars, one_char As String

        one_char = Left(str, 1)
        two_chars = Left(str, 2)
        ' Only spaces and CR+LF pairs are stripped; tabs and a lone LF stop the trim. For an empty
        ' string Left returns "", so neither loop runs.
        While two_chars = vbCrLf Or one_char = " "
            If one_char = " " Then
                str = Right(str, Len(str) - 1)
            ElseIf two_chars = vbCrLf Then
                str = Right(str, Len(str) - 2)
            End If
            one_char = Left(str, 1)
            two_chars = Left(str, 2)
        End While


        one_char = Right(str, 1)
        two_chars = Right(str, 2)
        While two_chars = vbCrLf Or one_char = " "
            If one_char = " " Then
                str = Left(str, Len(str) - 1)
            ElseIf two_chars = vbCrLf Then
                str = Left(str, Len(str) - 2)
            End If
            one_char = Right(str, 1)
            two_chars = Right(str, 2)
        End While

        Return str
    End Function

    Public Shared Function GetDataTable(ByVal sql As String) As DataTable
        Dim sradb As New SYSATRABase("TalneVio LLC", "TalneVio")
        Dim dt As DataTable

        sradb.SQL = sql
        sradb.InitializeCommand()
        dt = sradb.GetDataTable()

        sradb = Nothing
        Return dt
    End Function

    '***************************************************************************************
    'FUNCTION:      GetDataFromSql(ByVal sql As String) As String
    '
    'PURPOSE:       Execute this sql command and return the proper value
    '
    'RETURNS:       string value
    '***************************************************************************************
    Public Shared Function GetDataFromSql(ByVal sql As String) As String
        Dim dt As DataTable
        Dim result As String

        dt = GetDataTable(sql)

        ' Returns Nothing when there are no rows; only the first column of the first row is read,
        ' and a NULL in that cell cannot be cast to String.
        If dt.Rows.Count > 0 Then
            result = CType(dt.Rows(0).Item(0), String)
        End If

        Return result

    End Function

    '***************************************************************************************
    'FUNCTION:      ScaleX(number As double,unitfrom As ScaleMode,
    '               unitto As ScaleMode) As double
    '
    ' PURPOSE:      return a number given the from unit scale and the to unit scale
    '               this handles only pixels, inches, and cm
    'PARAMETERS:    number - the number to scale
    '               unitfrom - the unit from which to scale
    '               unitto - the unit to which to scale
    '
    '---------------------------------------------------------------------------------------
    Public Shared Function ScaleX(ByVal number As Double, ByVal unitfrom As FenriLio.Enums.eScaleModeConstants, ByVal unitto As FenriLio.Enums.eScaleModeConstants) As Double
        Dim result As Double
        ' The control exists only to obtain a Graphics for the screen resolution; X conversions
        ' use the horizontal DPI.
        Dim ctl As New Control
        Dim g As Graphics

        g = ctl.CreateGraphics

        ' The same unit, or any pair not listed, returns the number unchanged.
        result = number

        Select Case unitfrom
            Case FenriLio.Enums.eScaleModeConstants.vbInches
                Select Case unitto
                    Case FenriLio.Enums.eScaleModeConstants.vbPixels
                        result = number * g.DpiX
                    Case FenriLio.Enums.eScaleModeConstants.vbCentimeters
                        result = number * 2.54
                End Select
            Case FenriLio.Enums.eScaleModeConstants.vbPixels
                Select Case unitto
                    Case FenriLio.Enums.eScaleModeConstants.vbInches
                        result = number / g.DpiX
                    Case FenriLio.Enums.eScaleModeConstants.vbCentimeters
                        ' Pixels to centimetres goes through inches: at 96 DPI, 192 px becomes 2
                        ' in and then 5.08 cm.
                        result = number / g.DpiX
                        result = ScaleX(result, FenriLio.Enums.eScaleModeConstants.vbInches, FenriLio.Enums.eScaleModeConstants.vbCentimeters)
                End Select
            Case FenriLio.Enums.eScaleModeConstants.vbCentimeters
                Select Case unitto
                    Case FenriLio.Enums.eScaleModeConstants.vbInches
                        result = number / 2.54
                    Case FenriLio.Enums.eScaleModeConstants.vbPixels
                        result = number / 2.54
                        result = ScaleX(result, FenriLio.Enums.eScaleModeConstants.vbInches, FenriLio.Enums.eScaleModeConstants.vbPixels)
                End Select
        End Select

        g.Dispose()
        ctl.Dispose()
        Return result
    End Function

    '***************************************************************************************
    'FUNCTION:      ScaleY(number As double,unitfrom As ScaleMode,
    '               unitto As ScaleMode) As double
    '
    ' PURPOSE:      return a number given the from unit scale and the to unit scale
    '               this handles only pixels, inches, and cm
    'PARAMETERS:    number - the number to scale
    '               unitfrom - the unit from which to scale
    '               unitto - the unit to which to scale
    '
    '---------------------------------------------------------------------------------------
    Public Shared Function ScaleY(ByVal number As Double, ByVal unitfrom As FenriLio.Enums.eScaleModeConstants, ByVal unitto As FenriLio.Enums.eScaleModeConstants) As Double
        Dim result As Double
        ' Same as ScaleX but uses the vertical DPI, which can differ from the horizontal one.
        Dim ctl As New Control
        Dim g As Graphics

        g = ctl.CreateGraphics

        result = number

        Select Case unitfrom
            Case FenriLio.Enums.eScaleModeConstants.vbInches
                Select Case unitto
                    Case FenriLio.Enums.eScaleModeConstants.vbPixels
                        result = number * g.DpiY
                    Case FenriLio.Enums.eScaleModeConstants.vbCentimeters
                        result = number * 2.54
                End Select
            Case FenriLio.Enums.eScaleModeConstants.vbPixels
                Select Case unitto
                    Case FenriLio.Enums.eScaleModeConstants.vbInches
                        result = number / g.DpiY
                    Case FenriLio.Enums.eScaleModeConstants.vbCentimeters
                        result = number / g.DpiY
                        result = ScaleY(result, FenriLio.Enums.eScaleModeConstants.vbInches, FenriLio.Enums.eScaleModeConstants.vbCentimeters)
                End Select
            Case FenriLio.Enums.eScaleModeConstants.vbCentimeters
                Select Case unitto
                    Case FenriLio.Enums.eScaleModeConstants.vbInches
                        result = number / 2.54
                    Case FenriLio.Enums.eScaleModeConstants.vbPixels
                        result = number / 2.54
                        ' Centimetres to pixels goes through inches: 5.08 cm becomes 2 in, which
                        ' is 192 px at 96 DPI.
                        result = ScaleY(result, FenriLio.Enums.eScaleModeConstants.vbInches, FenriLio.Enums.eScaleModeConstants.vbPixels)
                End Select
        End Select

        g.Dispose()
        ctl.Dispose()
        Return result
    End Function

    '***************************************************************************************
    'FUNCTION   -   MakeIntoDataTable(ByVal ValueArr() As String, ByVal DisplayArr() As String) as DataTable
    '
    'PURPOSE    -   Create a datatable given a table of values and display strings
    '
    'RETURNS    -   datatable
    '***************************************************************************************
    Public Shared Function MakeIntoDataTable(ByVal ValueArr() As String, ByVal DisplayArr() As String) As DataTable
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim i As Integer

        ' Columns added by name alone are String columns, so the values are stored as text.
        dt.Columns.Add("Value")
        dt.Columns.Add("Display")

        ' DisplayArr must have at least the indices of ValueArr, or the lookup below throws.
        For i = LBound(ValueArr) To UBound(ValueArr)
            dr = dt.NewRow
            dr("Value") = ValueArr(i)
            dr("Display") = DisplayArr(i)
            dt.Rows.Add(dr)
        Next i

        Return dt
    End Function
    Public Shared Function GetMeasureFromStringX(ByVal str As String, ByVal unit As FenriLio.Enums.eScaleModeConstants) As Double
        Dim result As Double
        Dim number As Double
        Dim unitfrom As String

        ' Val reads only the leading number, e.g. "2.5in" gives 2.5 and a unit of "in".
        number = Val(str)

        ' The unit is what remains after removing the number as Double prints it, so "1.50in"
        ' leaves "0in". A space, as in "2 in", leaves " in". Anything other than exactly px, in or
        ' cm returns 0.
        unitfrom = LCase(Replace(str, number, ""))

        Select Case unitfrom
            Case "px"
                result = ScaleX(number, FenriLio.Enums.eScaleModeConstants.vbPixels, unit)
            Case "in"
                result = ScaleX(number, FenriLio.Enums.eScaleModeConstants.vbInches, unit)
            Case "cm"
                result = ScaleX(number, FenriLio.Enums.eScaleModeConstants.vbCentimeters, unit)
        End Select

        Return result
    End Function
    Public Shared Function GetMeasureFromStringY(ByVal str As String, ByVal unit As FenriLio.Enums.eScaleModeConstants) As Double
        Dim result As Double
        Dim number As Double
        Dim unitfrom As String

        ' Same parsing rules as GetMeasureFromStringX, converting with the vertical DPI.
        number = Val(str)

        unitfrom = LCase(Replace(str, number, ""))

        Select Case unitfrom
            Case "px"
                result = ScaleY(number, FenriLio.Enums.eScaleModeConstants.vbPixels, unit)
            Case "in"
                result = ScaleY(number, FenriLio.Enums.eScaleModeConstants.vbInches, unit)
            Case "cm"
                result = ScaleY(number, FenriLio.Enums.eScaleModeConstants.vbCentimeters, unit)
        End Select

        Return result
    End Function

    '***************************************************************************************
    'FUNCTION:      TrimSpacesInString(ByVal temp as string) as string
    '
    'PURPOSE:       remove spaces in this string
    '
    'PARAMETERS:    ByVal temp As String - string to trim spaces from
    '
    'RETURNS:       String - result which is a trimmed temp
    Public Shared Function TrimSpacesInString(ByVal temp As String) As String
        ' Repeats until none is left, so any run of spaces after a comma collapses: "a,   b" gives
        ' "a,b". Spaces elsewhere are kept.
        While InStr(temp, ", ") > 0 'trim extra spaces 
            temp = Replace(temp, ", ", ",")
        End While

        Return temp
    End Function

    '***************************************************************************************
    'FUNCTION:      GetCommaSeparatedStringFromDataTable
    '               (ByVal dt as DataTable, ByVal columnName as String, ByVal onlychecked as Boolean,
    '                ByVal checkedcolumnname as String, ByVal removeduplicates as Boolean,
    '                ByVal delimiter as String) as string
    '
    'PURPOSE:       gets all the fields from the column header specified passed in as arg
    '               and returns the result comma separated
    'PARAMETERS:    ByVal dt As DataTable - datatable from which to extract info
    '               ByVal columnName As String - string of the column name
    '               ByVal onlychecked as boolean - need to check a flag so default is false
    '               ByVal checkedcolumnname as string - column to check for checked
    '                       only onlychecked is true
    '               ByVal removeduplicates as boolean - if true, remove records whose
    '                       'columnname' field have already been counted
    '               ByVal delimiter as string - separator between the fields
    'RETURNS:       comma separated string of the 'columnname' fields
    '***************************************************************************************
    Public Shared Function GetCommaSeparatedStringFromDataTable(ByVal dt As DataTable, ByVal columnName As String, _
                                                                Optional ByVal onlychecked As Boolean = False, _
                                                                Optional ByVal checkedcolumnname As String = "", _
                                                                Optional ByVal removeduplicates As Boolean = False, _
                                                                Optional ByVal delimiter As String = ",") As String
        Dim i As Integer
        Dim commadelim_str As String = ""

        ' A Nothing table returns "". The checked column must hold a value that converts to
        ' Boolean.
        If Not dt Is Nothing Then
            If removeduplicates Then
                For i = 0 To dt.Rows.Count - 1
                    If onlychecked Then
                        If dt.Rows(i).Item(checkedcolumnname) Then
                            'removeduplicates is true and onlychecked is true 
                            If InStr(delimiter & commadelim_str & delimiter, delimiter & Trim(dt.Rows(i).Item(columnName)) & delimiter) = 0 Then
                                commadelim_str = commadelim_str & IIf(commadelim_str = "", "", delimiter) & Trim(dt.Rows(i).Item(columnName))
                            End If
                        End If
                    Else
                        'only removeduplicates is true and not onlychecked 
                        If InStr(delimiter & commadelim_str & delimiter, delimiter & Trim(dt.Rows(i).Item(columnName)) & delimiter) = 0 Then
                            commadelim_str = commadelim_str & IIf(commadelim_str = "", "", delimiter) & Trim(dt.Rows(i).Item(columnName))
                        End If
                    End If
                Next i
            Else
                For i = 0 To dt.Rows.Count - 1
                    If onlychecked Then
                        If dt.Rows(i).Item(checkedcolumnname) Then
                            'removeduplicates is false but onlychecked is true 
                            commadelim_str = commadelim_str & IIf(commadelim_str = "", "", delimiter) & Trim(dt.Rows(i).Item(columnName))
                        End If
                    Else
                        'no condition is true
                        commadelim_str = commadelim_str & IIf(commadelim_str = "", "", delimiter) & Trim(dt.Rows(i).Item(columnName))
                    End If
                Next i
            End If
        End If

        Return commadelim_str
    End Function

    '***************************************************************************************
    'FUNCTION:      ExecuteSql(ByVal sql as String) As Integer
    '
    'PURPOSE:       Execute a SQL command
    '
    'PARAMETERS:    ByVal sql As String - sql command
    '
    'RETURNS:       number of rows affected
    '***************************************************************************************
    Public Shared Function ExecuteSql(ByVal sql As String) As Integer
        Dim rows_affected As Integer
        Dim sradb As New SYSATRABase("TalneVio LLC", "TalneVio")

        sradb.SQL = sql
        sradb.InitializeCommand()
        sradb.ExecuteStoredProcedure()

        sradb = Nothing
    End Function

    '***************************************************************************************
    'FUNCTION   -   QuickAddContact(ByVal loginname as String, ByVal usercontactuc As Long, 
    '                               ByVal IDsForAllContactsLists As String, 
    '                               ByVal ts As clsAdmin.clsTeamSettings, ByVal teamucs As String, 
    '                               ByVal ContactName As String, Optional ByVal classtype as 
    '                               FenriLio.Enums.eABookClassTypes = Nothing, 
    '                               Optional ByVal entitytype as FenriLio.Enums.eABookEntityTypes = newIndividual) As Integer
    '
    'PURPOSE    -   quickly add a contact to the address book; parse the contactname; only parse the
    '                contactname when the entity type is individual.
    '
    'PARAMETERS -   ByVal loginname as String - name of the person saving this contact
    '               ByVal usercontactuc as long unique code of this user's contact
    '               ByVal IDsForAllContactsLists as String - comma separated string of all 
    '                                                   contact lists to search
    '               ByVal ts as clsAdmin.clsTeamSettings - object that contains team settings
    '               ByVal teamucs as string - comma separated string of team unique codes
    '               ByVal ContactName as string - name of the contact to add
    '               Optional ByVal classtype as FenriLio.Enums.eABookClassTypes = Nothing - class type
    '                                                   by which to filter searches
    '               Optional ByVal entitytype as FenriLio.Enums.eABookEntityTypes=newIndividual - 
    '                                                   type of contact to add
    '
    'RETURNS    -   integer of the contact's uniquecode
    '***************************************************************************************
    Public Shared Function QuickAddContact(ByVal loginname As String, _
                                           ByVal usercontactuc As Long, _
                                           ByVal IDsForAllContactsLists As String, _
                                           ByVal ts As clsAdmin.clsTeamSettings, _
                                           ByVal teamucs As String, _
                                           ByVal ContactName As String, _
                                           Optional ByVal classtype As FenriLio.Enums.eABookClassTypes = Nothing, _
                                           Optional ByVal entitytype As FenriLio.Enums.eABookEntityTypes = Enums.eABookEntityTypes.eIndividual) As Integer
        Dim dt As DataTable
        Dim abook_contact As clsAddressBook
        Dim individual As clsAddressBookIndividual
        Dim fileas As String
        Dim fullname As Contact.clsFullName
        Dim addressbk As SRBLAddressBook
        Dim ucode As Integer

        ' Proper-casing before the lookup makes "JOHN smith" and "john SMITH" both search and save
        ' as "John Smith". A name that is empty after trimming returns Nothing, which is 0 for
        ' this Integer result.
        ContactName = Trim(StrConv(ContactName, VbStrConv.ProperCase))
        If ContactName = "" Then Return Nothing

        If entitytype = Enums.eABookEntityTypes.eIndividual Then
            ' Only individuals are split into name parts; companies and entities use the whole
            ' name as FileAs.
            fullname = Contact.ParseName(ContactName)

            dt = Contact.GetContactIndividualFileAsChoices(fullname, "")
            If dt.Rows.Count > 0 Then
                ' The first FileAs choice is the one used for both the lookup and the saved
                ' record.
                fileas = dt.Rows(0).Item("Name")
            End If
        Else
            fileas = ContactName
        End If
        'try getting the uniquecode to see if the contact already exists
        addressbk = New SRBLAddressBook
        ' Existing contacts are matched on exact FileAs text among the given contact lists; the
        ' apostrophes are doubled so names such as O'Brien stay inside the quoted literal.
        dt = addressbk.GetContactsForUser(IDsForAllContactsLists, usercontactuc, ts, teamucs, _
                                        "Value", "tblAddressBook.ABookFileAs", "Display", _
                                        "", "", "tblAddressBook.ABookFileAs",
                                        False, False, entitytype, 0, "", "ABookFileAs='" & SQLFormat.Apostrophe(fileas) & "'")

        If dt.Rows.Count > 0 Then ' contact exists
            ' When several contacts share the FileAs, only the first row returned is reused.
            abook_contact = addressbk.GetContactInfo(Val(dt.Rows(0).Item("Value")))

            If Not abook_contact Is Nothing Then
                'if class type is specified...
                If classtype <> Nothing Then
                    'check if this class type exists in the related entry types column of the record
                    Dim tmp As String
                    ' Looking up the default can insert or update entry type rows when the class
                    ' has no default yet.
                    tmp = GetDefaultEntryTypeUCOnClassType(classtype)
                    If InStr("," & abook_contact.RelatedEntryTypes & ",", ",'" & tmp & "',") <= 0 Then
                        'add this class type and its default related entry type to its related entry types column
                        abook_contact.RelatedEntryTypes = abook_contact.RelatedEntryTypes & IIf(abook_contact.RelatedEntryTypes = "", "", ",") & tmp
                        ' The related entry type is appended only when it is not already listed,
                        ' so a repeated quick add does not update the record again.
                        addressbk.UpdateContactInfo(PublicVariables.CurrentUserID, abook_contact)
                    End If
                End If

                ucode = abook_contact.UniqueCode
            End If

        Else 'create the contact then
            ' Only these three entity types are handled; the lines after the Select need
            ' abook_contact to be set by one of them.
            Select Case entitytype
                Case Enums.eABookEntityTypes.eIndividual
                    individual = New clsAddressBookIndividual

                    abook_contact = individual
                    ' fullname is set only on the individual path above, so it is read only here.
                    individual.FirstName = fullname.FirstName
                    individual.LastName = fullname.LastName
                    individual.MiddleName = fullname.MiddleName
                    individual.Salutation = fullname.Salutation
                    individual.Suffix = fullname.Suffix

                Case Enums.eABookEntityTypes.eCompany
                    abook_contact = New clsAddressBookCompany
                    abook_contact.CompanyName = fileas

                Case Enums.eABookEntityTypes.eEntity
                    abook_contact = New clsAddressBookEntity
                    abook_contact.CompanyName = fileas

            End Select

            abook_contact.FileAs = fileas
            abook_contact.DateTimeEntered = Dates.GetNow()
            abook_contact.WhoEntered = loginname
            abook_contact.StatusUC_FK = 22
            ' A quick-added contact starts private and owned by the user who entered it.
            abook_contact.IsPrivate = True
            abook_contact.OwnerID = loginname

            'if class type is specified...
            If classtype <> Nothing Then
                abook_contact.RelatedEntryTypes = GetDefaultEntryTypeUCOnClassType(classtype)
            End If

            ucode = addressbk.SaveContactInfo(loginname, abook_contact)

            individual = Nothing
            abook_contact = Nothing
            addressbk = Nothing
        End If

        Return ucode
    End Function

    '***************************************************************************************
    'PROCEDURE   -   GetDefaultEntryTypeUCOnClassType(ByVal ClassTypeUC As eABookClassTypes) as String
    '
    'PURPOSE    -   return the default entry type uc associated with this classtype
    '
    'RETURNS    -   string = default entry type uc or "" if no default
    '***************************************************************************************
    Public Shared Function GetDefaultEntryTypeUCOnClassType(ByVal ClassTypeUC As FenriLio.Enums.eABookClassTypes) As String
        Dim dt As DataTable
        Dim sql As String
        Dim result As String
        Dim i As Integer
        Dim entry_type As String

        ' ClassTypeUC is appended as its numeric enum value.
        sql = "usp_GetDefaultEntryTypeOnClassType " & ClassTypeUC
        dt = Misc.GetDataTable(sql)

        If dt.Rows.Count > 0 Then
            ' Appending "" turns a DBNull EntryType into "", so a NULL default falls through to
            ' the fallback below.
            result = dt.Rows(0).Item("EntryType") & ""
        End If

        ' Three-step fallback: the stored procedure's default, then any existing entry type of
        ' this class promoted to default, then a newly inserted entry type marked as default.
        If result = "" Then
            'add default entry type if one has not been added to the eabookentrytype table yet.
            'this most likely only occurs at the first time the program starts and no
            'default entry types have been created.
            sql = "SELECT * FROM tblABookEntryType WHERE ABookClassTypeUC_FK=" & ClassTypeUC
            dt = Misc.GetDataTable(sql)
            If dt.Rows.Count > 0 Then
                ' Promotes the first existing entry type of this class so the stored procedure
                ' finds it as the default on later calls.
                Misc.ExecuteSql("UPDATE tblABookEntryType SET ABookClassDefault=1 WHERE ABookEntryTypeUC='" & SQLFormat.Apostrophe(dt.Rows(0).Item("ABookEntryTypeUC")) & "'")
                result = dt.Rows(0).Item("ABookEntryTypeUC") & ""
            Else
                'add entry types to this uc  until the entry_type is unique   
                entry_type = Enums.GetABookClassTypeNameFromEnum(ClassTypeUC)
                Dim et As String = entry_type
                i = 1
                ' Probe until a code is free. The base name is cut to 14 characters before the
                ' counter is added, e.g. a 20-character name that is taken becomes its first 14
                ' characters followed by "2", then "3", and so on.
                Do
                    sql = "SELECT * FROM tblABookEntryType WHERE ABookEntryTypeUC='" & SQLFormat.Apostrophe(et) & "'"
                    dt = Misc.GetDataTable(sql)
                    If dt.Rows.Count = 0 Then Exit Do
                    i = i + 1
                    et = Left(entry_type, 14) & i
                Loop
                ' The description keeps the full class type name; only the code carries the
                ' counter.
                Misc.ExecuteSql("INSERT INTO tblABookEntryType(ABookEntryTypeUC, ABookEntryTypeDescription, ABookClassTypeUC_FK, ABookClassDefault) VALUES('" & SQLFormat.Apostrophe(et) & "', '" & SQLFormat.Apostrophe(entry_type) & "', " & ClassTypeUC & ", 1)")

                result = et
            End If
        End If

        Return result
    End Function

End Class
End Namespace
