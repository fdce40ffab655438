Imports System.io
Imports ZallaLix.SQLHelper

Partial Public Class SRBLImportExportBase

#Region "Protected Table Routines"
    ''' <summary>
    ''' Appends the extra columns a new row needs, besides the searched fields, to both lists. Each
    ''' column is added together with its value so that column n still pairs with value n. Tables
    ''' not listed leave both lists unchanged, and the result is always True.
    ''' </summary>
    Private Function TableAddSpecificFieldValueInfo(ByVal tbl As eLogicalLookupTables, ByRef fieldlist As String, ByRef valuelist As String) As Boolean
        Dim da As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        Dim id As String
        Dim StatusType As String
        Select Case tbl
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus
                Select Case tbl
                    Case eLogicalLookupTables.etblContactStatus : StatusType = "Contact"
                    Case eLogicalLookupTables.etblFinancingDealStatus : StatusType = "FinancingDeal"
                    Case eLogicalLookupTables.etblBrokerageDealStatus : StatusType = "BrokerageDeal"
                    Case eLogicalLookupTables.etblLeasingDealStatus : StatusType = "LeasingDeal"
                End Select
                'To insert new records into a table with RI, we must insert any other fields that are fields
                'to the uc table...unfortunately.
                id = CStr(da.GetNextUniqueCode("tblStatus", "StatusOrder", "StatusType='" & StatusType & "'", 0))
                ' A comma is added only when the list already holds an entry, so an empty list
                ' never starts with one.
                fieldlist += IIf(fieldlist = "", "", ",") & "StatusType,StatusOrder"
                valuelist += IIf(valuelist = "", "", ",") & "'" & StatusType & "'," & id
            Case eLogicalLookupTables.etblPropertyClassification
                fieldlist += IIf(fieldlist = "", "", ",") & "PropertyClassificationIsUnit,PropertyClassTypeUC_FK"
                valuelist += IIf(valuelist = "", "", ",") & "0,7"
            Case eLogicalLookupTables.etblABookLocationType
                fieldlist += IIf(fieldlist = "", "", ",") & "ABookLocationDefault"
                valuelist += IIf(valuelist = "", "", ",") & "0"
            Case eLogicalLookupTables.etblZipList
                fieldlist += IIf(fieldlist = "", "", ",") & "ZipListPref"
                valuelist += IIf(valuelist = "", "", ",") & "'P'"
            Case eLogicalLookupTables.etblABookEntryType
                fieldlist += IIf(fieldlist = "", "", ",") & "ABookClassTypeUC_FK"
                valuelist += IIf(valuelist = "", "", ",") & FenriLio.Enums.eABookClassTypes.eMiscellaneous
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Only the four status tables get a filter, so lookups and inserts stay within their own
    ''' StatusType. Any other table returns Nothing, which equals "" in VB, so no AND is appended.
    ''' </summary>
    Private Function GetTableWhereClause(ByVal tbl As eLogicalLookupTables) As String
        Select Case tbl
            Case eLogicalLookupTables.etblContactStatus : Return "StatusType='Contact'"
            Case eLogicalLookupTables.etblFinancingDealStatus : Return "StatusType='FinancingDeal'"
            Case eLogicalLookupTables.etblBrokerageDealStatus : Return "StatusType='BrokerageDeal'"
            Case eLogicalLookupTables.etblLeasingDealStatus : Return "StatusType='LeasingDeal'"
        End Select
    End Function
    ''' <summary>
    ''' True when the key column itself holds the text. Other tables fall through and return False.
    ''' </summary>
    Private Function TableIsUCString(ByVal tbl As eLogicalLookupTables) As Boolean
        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType, eLogicalLookupTables.etblABookLocationType, eLogicalLookupTables.etblBorough, eLogicalLookupTables.etblBuildingCode
                Return True
        End Select
    End Function
    Private Function GetUC(ByVal tbl As eLogicalLookupTables, ByVal value As String, ByVal quickaddsetting As SRBLExcel.eQuickAddSetting) As String
        'Looks up the text Description value passed in.  Returns the corresponding UC_PK ID
        'If value not found, and quickaddsetting = eImportWithQuickAdd, then value is added
        'to database
        'If value not found, and quickaddsetting = eImportWithoutQuickAdd, then empty string
        'is returned.
        'If different table formats in the future, may need different where/order by/pk replacement
        '/add new values code.  The intent is to make it universally usable for all possible 
        '"D/UC_PK" tables.
        Dim da As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        Dim tildeFields As String
        Dim idField As String
        Dim dt As DataTable
        Dim fields() As String 'number of "search fields in a table" upon which we do the search
        Dim values() As String 'number of "values to search" for a field
        Dim fieldval As String
        Dim retval As String
        Dim tablename As String
        Dim sql As String
        Dim fieldlist As String
        Dim valuelist As String
        Dim tmpvalue As String
        Dim ucname As String
        Dim i As Integer
        Dim singlefield As Boolean
        Dim pkIsIdentity As Boolean
        Dim additionalwhere As String

        'Get uc_* name for the table
        tablename = GetTableRealName(tbl)
        'Get list of "field names that need to be searched on" for the table.
        tildeFields = GetTableFieldNames(tbl)
        ' The order of these names sets the search order; the first field that matches wins. The
        ' MaxLength list below is built in the same order, so index i refers to one column in both
        ' arrays.
        fields = Split(tildeFields, ",")

        'figure out the "PK field for the table" so we don't add a string value to an int field (for example)
        idField = GetTableUCName(tbl)
        'figure out which field is going to take the string that we're 'searching for' (user passed in) - we don't want to search for that string and we don't
        'want to add it to the database twice (once as a string and then again as the PK value)
        singlefield = TableIsUCString(tbl)
        additionalwhere = GetTableWhereClause(tbl)

        'get the fields string for sql statement
        da.FillSchema = True
        ' The rows are not used; the schema fill gives each column its MaxLength for the
        ' truncation below.
        da.SQL = "SELECT * FROM " & tablename
        da.InitializeCommand()
        dt = da.GetDataTable
        ' tmpvalue starts as Nothing, which equals "", so the first length gets no leading comma.
        ' For example, lengths 50 and 3 give "50,3".
        For i = LBound(fields) To UBound(fields)
            'Get max length of each passed in field, in case passed in value is >
            'MaxLength for corresponding field
            'assuming same order of passed in values and values array.
            'Note: this code assumes that column order is the same of both the
            'passed in values and the values array. 
            tmpvalue += IIf(tmpvalue = "", "", ",") & dt.Columns.Item(fields(i)).MaxLength
        Next i
        da.FillSchema = False
        ' tmpvalue is reused below to hold each field's search value.
        values = Split(tmpvalue, ",")

        'Do the lookup
        For i = LBound(fields) To UBound(fields)

            'Need to handle searching for valuename (i.e., 'New') differently as described above.
            If fields(i) = idField And singlefield = False Then
                'We really don't want to validate that 'New' (or whatever string the user passed in for NEW ENTRY)
                'exists in the table - because it wouldn't!  We actually are searching for the fact that 'New' is NOT
                'in the table - so we therefore need to add it.
                'Unless the user has already added 'New' as a valid existing entry . . . then it shouldn't be added again.
                If IsNumeric(value) Then
                    ' A non-numeric value becomes -1, so the key column is never compared with
                    ' quoted text.
                    tmpvalue = Val(value)
                Else
                    tmpvalue = -1
                End If
            Else
                'Make sure passed in value is <= MaxLength of corresponding column
                tmpvalue = Left(value, Val(values(i)))
                'apostrophe it so any apostrophes are handled for the text value
                tmpvalue = "'" & da.Apostrophe(tmpvalue) & "'"
            End If

            ' For example: SELECT key AS UC FROM table WHERE field='Bro' AND StatusType='Contact'.
            sql = "SELECT " & idField & " AS UC FROM " & tablename & " WHERE " & fields(i) & "=" & tmpvalue & IIf(additionalwhere = "", "", " AND " & additionalwhere)
            da.SQL = sql
            da.InitializeCommand()
            dt = da.GetDataTable
            ' Any nonzero row count counts as found, and only the first row is used.
            If dt.Rows.Count Then
                ucname = dt.Rows(0).Item("UC")
                Return ucname
            End If
        Next

        'If not found, add
        If quickaddsetting = SRBLExcel.eQuickAddSetting.eImportWithQuickAdd Then

            pkIsIdentity = TableUsesIdentity(tbl)

            For i = LBound(fields) To UBound(fields)
                'If field was identity, then we don't have to specify it
                'in the insert statement.  The value that we pass in will be used
                'for a nonidentity field.  
                'However, for a nonidentity field, RI only allows us to insert into
                'tables if the NOT NULL fields that are part of other table's FK fields
                'are specified in the insert statement -  likewise with their corresponding
                'values.
                'E.g., C_FinanceType, FinanceTypeName
                If fields(i) = idField And pkIsIdentity = True = True Then Continue For
                ' Identity key columns are left out so the database assigns them.
                fieldlist += IIf(fieldlist = "", "", ",") & fields(i)

                'Make sure passed in value is <= MaxLength of corresponding column
                'assuming same order of values and values array!
                If Val(values(i)) > 0 Then
                    fieldval = Left(value, values(i))
                End If

                'Custom format field value as default (if necessary).
                fieldval = GetTableFieldCustomFormatValue(tbl, fields(i), fieldval)

                If fields(i) = idField Then
                    'In this case the field is the PK (set to 'New')
                    If singlefield Then
                        ' For text-key tables the returned UC is the formatted text itself, not
                        ' the raw input.
                        ucname = fieldval
                        'Enclose it in '
                        valuelist += IIf(valuelist = "", "", ",") & "'" & da.Apostrophe(fieldval) & "'"
                    Else
                        'Make ucname be INSERTED as the default name.
                        ucname = CStr(da.GetNextUniqueCode(tablename, idField))
                        valuelist += IIf(valuelist = "", "", ",") & ucname
                    End If
                Else
                    'In this case the field is a 'DefaultDisplay' column so in this
                    'case the code passed in should be inserted (per SR UI logic).
                    'Make sure passed in value is <= MaxLength of corresponding column - add in ' for the field
                    'In this case each fields should have a single value, index should be 0.
                    valuelist += IIf(valuelist = "", "", ",") & "'" & da.Apostrophe(fieldval) & "'"
                End If
            Next i
            ' Runs after the loop so the extra columns are appended after all searched fields. Its
            ' return value is not checked.
            TableAddSpecificFieldValueInfo(tbl, fieldlist, valuelist)
            If pkIsIdentity Then
                'Insert row and retrieve the new identity
                sql = "INSERT INTO " & tablename & "(" & fieldlist & ") VALUES(" & valuelist & ");SELECT @@Identity"
                da.SQL = sql
                da.InitializeCommand()
                dt = da.GetDataTable
                If dt.Rows.Count > 0 Then
                    'Concatenating "" makes sure we are actually
                    'returning a string here.
                    ucname = dt.Rows(0).Item(0) & ""
                End If
            Else
                'Insert row with the supplied PK
                sql = "INSERT INTO " & tablename & "(" & fieldlist & ") VALUES(" & valuelist & ")"
                da.SQL = sql
                da.InitializeCommand()
                ' No result is read here, so the UC returned is the one set in the loop.
                da.ExecuteStoredProcedure()
            End If
        Else
            ' An empty string tells the caller the value was neither found nor added.
            ucname = ""
        End If

        Return ucname
    End Function
    ''' <summary>
    ''' Trims first, then defaults to proper case; for example, "upper east side" becomes "Upper
    ''' East Side". Only the code columns listed below are uppercased; for example, "ny" becomes
    ''' "NY".
    ''' </summary>
    Private Function GetTableFieldCustomFormatValue(ByVal tbl As eLogicalLookupTables, ByVal columnname As String, ByVal value As String) As String
        value = Trim(value)
        Dim valueformat As eValueFormats = eValueFormats.eProperCase
        Select Case tbl
            Case eLogicalLookupTables.etblBorough
                Select Case columnname
                    Case "BoroughCode"
                        valueformat = eValueFormats.eUCase
                End Select
            Case eLogicalLookupTables.etblBuildingCode
                Select Case columnname
                    Case "BuildingCode"
                        valueformat = eValueFormats.eUCase
                End Select
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus
                Select Case columnname
                    Case "StatusCode"
                        valueformat = eValueFormats.eUCase
                End Select
            Case eLogicalLookupTables.etblZipList
                Select Case columnname
                    Case "ZipListState"
                        valueformat = eValueFormats.eUCase
                End Select
        End Select

        Select Case valueformat
            Case eValueFormats.eProperCase
                Return StrConv(value, VbStrConv.ProperCase)
            Case eValueFormats.eUCase
                Return UCase(value)
            Case eValueFormats.eLCase
                Return LCase(value)
        End Select
    End Function
#End Region

    ''' <summary>
    ''' Strips both delimiter styles; for example, "&lt;&lt;/Now/&gt;&gt;" and "{{/Now/}}" both
    ''' become "Now".
    ''' </summary>
    Public Function TrimFieldCodeDelimiters(ByVal fieldcode As String) As String
        fieldcode = Replace(fieldcode, "<</", "")
        Dim tmpFieldCode As String = Replace(fieldcode, "/>>", "")
        tmpFieldCode = Replace(tmpFieldCode, "{{/", "")
        tmpFieldCode = Replace(tmpFieldCode, "/}}", "")
        Return tmpFieldCode
    End Function

    Public Function GetFieldValue(ByVal fieldcode As String, ByVal matchcol As clsQualifierMatchCollection, Optional ByVal ReturnErrorMsgs As Boolean = True, Optional ByVal refreshobjects As Boolean = False) As String
        Dim field As String
        Dim errmsg As String
        ' Lowercasing makes code matching case-insensitive. GetField also receives the lowercased
        ' code.
        fieldcode = LCase(TrimFieldCodeDelimiters(fieldcode))
        Select Case fieldcode
            ' The date codes are built here from the current clock and never set errmsg.
            Case "now" : field = Format(Date.Now, "M/d/yyyy h:mm:ss tt")
            Case "time" : field = Format(Date.Now, "h:mm:ss tt")
            Case "long date" : field = Format(Date.Now, "MMMM d, yyyy")
            Case "short date" : field = Format(Date.Now, "M/d/yyyy")
            Case Else
                field = GetField(fieldcode, matchcol, errmsg)
        End Select
        ' errmsg starts as Nothing, which equals "". When it is set, the field text is replaced by
        ' "**message**" unless the caller turned error messages off.
        If errmsg <> "" And ReturnErrorMsgs Then field = "**" & errmsg & "**"
        Return field
    End Function

    ''' <summary>
    ''' Expects lowercase names, as GetFieldValue produces. An unknown name returns Nothing and sets
    ''' errmsg; for example, "fax2" gives "fax2-invalid code".
    ''' </summary>
    Private Function GetCompanyField(ByVal company As ZallaLix.clsCompanyInfo, ByVal srfieldname As String, ByRef errmsg As String) As String
        Select Case srfieldname
            Case "address" : Return company.CompanyAddress
            Case "city" : Return company.CompanyCity
            Case "email" : Return company.CompanyEmail
            Case "fax" : Return company.CompanyFax
            Case "initials" : Return company.CompanyInitials
            Case "name" : Return company.CompanyName
            Case "phone" : Return company.CompanyPhone
            Case "state" : Return company.CompanyState
            Case "zip" : Return company.CompanyZip
            Case Else : errmsg = srfieldname & "-invalid code"
        End Select
    End Function

    ''' <summary>
    ''' Only "type" is known. Any other name returns Nothing and sets errmsg the same way.
    ''' </summary>
    Private Function GetEntryTypeField(ByVal et As ZallaLix.clsAddressBookEntryType, ByVal srfieldname As String, ByRef errmsg As String) As String
        Select Case srfieldname
            Case "type" : Return et.Description
            Case Else : errmsg = srfieldname & "-invalid code"
        End Select
    End Function

End Class
