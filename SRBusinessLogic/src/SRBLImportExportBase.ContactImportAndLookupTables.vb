' Takes one spreadsheet column header and its cell value and writes the value onto an address-book
' contact. Headers of the form "<location> - <field>" go to one of the contact's locations, which
' is created when missing, or to its related entry types. Headers starting with "**" fill a custom
' attribute, and other headers set a contact property directly. Descriptions typed in the sheet
' are turned into codes through GetUC, and the quick-add setting decides whether a missing code is
' an error. Cell values are also checked against a data type and length, and each logical lookup
' table is mapped to its real table name, key column, column list and whether its key is an
' identity.
#Region "Imports"

Imports ZallaLix
Imports FenriLio.Enums
Imports FenriLio.clsGeneralDllDeclarations
Imports System.Data.SqlClient
Imports System.IO
Imports FenriLio.CryptoCodes
Imports System.Windows.Forms

#End Region

Partial Public Class SRBLImportExportBase

#Region "Public Functions"

#Region "ReadLineInSpreadSheet"

    ''' <summary>
    ''' Returns True when the value was applied and False with errmsg set otherwise; errmsg is only
    ''' written on failure, so callers should clear it first. The header is parsed into an optional
    ''' location part and a field part, and the field part is either handled here or passed on to
    ''' FillLocationField for the chosen location.
    ''' </summary>
    Public Function FillContactField(ByVal contact As ZallaLix.clsAddressBookIndividual, ByVal srfieldname As String, ByVal value As String, ByVal userloginname As String, ByVal quickaddsetting As SRBLExcel.eQuickAddSetting, ByRef errmsg As String) As Boolean

        Dim aryRelatedContactEntryType As String()
        Dim i As Integer
        Dim srlocationname As String
        Dim retval As Boolean = True
        Dim strdoublestars As String
        Dim doublestarsindex As Integer
        Dim aryTheKey As String()
        Dim LocationCollectionIndex As Integer
        Dim SR_UC As String
        Dim thelocation As clsAddressBookLocation
        Dim LocationTypeUC As String

        ' Every Case label below is lower case, so this makes header matching case-insensitive.
        srfieldname = LCase(srfieldname)

        ' The "**" tail is cut off before splitting on "-" so that hyphens inside a custom
        ' attribute name are not read as location separators. A "**" at position 1 is not cut off
        ' here, because the index must be greater than 1.
        doublestarsindex = InStr(srfieldname, "**")
        If doublestarsindex > 1 Then
            strdoublestars = Mid(srfieldname, doublestarsindex, Len(srfieldname) - doublestarsindex + 1)
            srfieldname = Mid(srfieldname, 1, doublestarsindex - 1)
        End If

        ' Example: "home address - **my-attr" gives strdoublestars "**my-attr" and the parts "home
        ' address " and " ". The tail is then re-attached to the last part, giving " **my-attr",
        ' which trims to "**my-attr".
        aryTheKey = Split(srfieldname, "-")
        If doublestarsindex > 1 Then
            aryTheKey(UBound(aryTheKey)) = aryTheKey(UBound(aryTheKey)) & strdoublestars
        End If

        ' Two or more parts mean the first part names a location or an entry-type column; a single
        ' part is a plain contact field.
        If (UBound(aryTheKey) - LBound(aryTheKey)) > 0 Then

            'This block of code finds the correct location collection element index to send on to the AddLocation element
            'In the case where it does not exists (Example an 'Other' address is added and it does not already exist,
            'then a new location element is added to the location collection and it's index is sent to the AddLocation element
            srlocationname = Trim(aryTheKey(LBound(aryTheKey)))

            ' Rejoins every part after the first with " - ", so "home address - a - b" passes the
            ' field name "a - b" on.
            srfieldname = ""
            For i = LBound(aryTheKey) + 1 To UBound(aryTheKey)
                srfieldname = srfieldname & IIf(srfieldname = "", "", " - ") & Trim(aryTheKey(i))
            Next i
            ' Each address case sets the location type code used both to search and to create a
            ' location; FindLocationInArrayList returns -1 when the contact has no location of
            ' that type.
            Select Case srlocationname
                Case "mailing address"
                    LocationTypeUC = "Mailing"
                    LocationCollectionIndex = FindLocationInArrayList(contact, LocationTypeUC)
                Case "other address"
                    LocationTypeUC = "Other"
                    LocationCollectionIndex = FindLocationInArrayList(contact, LocationTypeUC)
                Case "business address"
                    LocationTypeUC = "Business"
                    LocationCollectionIndex = FindLocationInArrayList(contact, LocationTypeUC)
                Case "home address"
                    LocationTypeUC = "Home"
                    LocationCollectionIndex = FindLocationInArrayList(contact, LocationTypeUC)
                ' The text after the hyphen is ignored here; the cell is read as a comma-separated
                ' list of entry type descriptions.
                Case "entry type 1", "entry type 2"
                    'If "entry type 1" or "entry type 2" are the location names then simply add the entrytypes
                    'to the related entry types property and return.
                    aryRelatedContactEntryType = Split(value, ",")
                    ' Blank items, for example from "a,,b" or a trailing comma, are skipped. Each
                    ' code that is found is appended to RelatedEntryTypes with a comma separator,
                    ' so repeated imports can add the same code twice.
                    For i = LBound(aryRelatedContactEntryType) To UBound(aryRelatedContactEntryType)
                        aryRelatedContactEntryType(i) = Trim(aryRelatedContactEntryType(i))
                        If Not aryRelatedContactEntryType(i) = "" Then
                            'What is sent from excel will be the description not the uc
                            'we need to find the uc based on the description given 
                            'so we reverse lookup here instead of within the property itself.
                            SR_UC = GetUC(eLogicalLookupTables.etblABookEntryType, aryRelatedContactEntryType(i), quickaddsetting)
                            If Not SR_UC = "" Then
                                contact.RelatedEntryTypes = contact.RelatedEntryTypes & IIf(contact.RelatedEntryTypes = "", "", ",") & SR_UC
                            End If
                            ' A missing code only fails the import under eDoNotImport; under other
                            ' settings the unmatched item is just left out. Processing continues,
                            ' so later items are still added even after a failure.
                            If SR_UC = "" And quickaddsetting = SRBLExcel.eQuickAddSetting.eDoNotImport Then
                                errmsg = "no entry on list - quick add not importable"
                                retval = False
                            End If
                        End If
                    Next i
                    ' Jumps straight to the return, because entry types need no location.
                    GoTo blngetout
                ' Here srfieldname already holds only the rejoined field part, so the message does
                ' not show the location word.
                Case Else
                    errmsg = srfieldname & "-invalid field name"
                    retval = False
                    GoTo blngetout
            End Select

            ' Creates the location on first use, so a sheet's "Other address" columns work even
            ' when the contact has none yet. The first location a contact gets becomes its default
            ' address.
            If LocationCollectionIndex = -1 Then
                thelocation = New clsAddressBookLocation
                If contact.GetLocationCount = 0 Then
                    thelocation.DefaultAddress = True
                End If
                thelocation.ChangedFlag = True
                thelocation.LocationTypeUC_FK = LocationTypeUC
                ' Formatting and then parsing back drops the fractional seconds from the entry
                ' timestamp.
                thelocation.DateTimeEntered = CDate(Format(Date.Now, "M/d/yyyy h:mm:ss tt"))
                thelocation.WhoEntered = userloginname
                contact.AddLocation(thelocation)
                ' The new location is appended, so its index is the last one in the collection.
                LocationCollectionIndex = contact.GetLocationCount - 1
            End If
            ' The result of FillLocationField becomes the result of this method, including its
            ' errmsg.
            retval = FillLocationField(contact.GetLocationData(LocationCollectionIndex), srfieldname, value, userloginname, quickaddsetting, errmsg)

        Else
            ' Puts back the "**" tail that was cut off before the split, because this branch uses
            ' srfieldname rather than the split parts.
            If doublestarsindex > 1 Then srfieldname = srfieldname & strdoublestars
            ' Only a header that begins with "**" reaches here, for example "**my-attr", and the
            ' two stars are removed before the attribute name is looked up.
            If Left(srfieldname, 2) = "**" Then
                srfieldname = Right(srfieldname, Len(srfieldname) - 2)
                FillCustomAttributeValue(eTables.eContactTable, contact.CustomAttributeCollection, srfieldname, value)
            Else
                Select Case srfieldname
                    Case "company name"
                        contact.CompanyName = value
                    Case "corp title"
                        contact.CorpTitle = value
                    Case "email 1"
                        contact.EMail1 = value
                    Case "email 2"
                        contact.EMail2 = value
                    Case "email 3"
                        contact.EMail3 = value
                    Case "file as name"
                        contact.FileAs = value
                    Case "first name"
                        contact.FirstName = value
                    Case "last name"
                        contact.LastName = value
                    Case "middle name"
                        contact.MiddleName = value
                    Case "notes"
                        contact.Notes = value
                    Case "phone assistant"
                        contact.PhoneAssistant = value
                        ' MainPhoneField keeps the property name of the first phone column
                        ' processed for this contact; later phone columns never replace it. The
                        ' same rule repeats for each phone case below.
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneAssistant"
                    Case "phone work 1"
                        contact.PhoneBusiness1 = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneBusiness1"
                    Case "phone work 2"
                        contact.PhoneBusiness2 = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneBusiness2"
                    Case "phone business fax"
                        contact.PhoneBusinessFax = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneBusinessFax"
                    Case "phone callback"
                        contact.PhoneCallback = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneCallback"
                    Case "phone car"
                        contact.PhoneCar = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneCar"
                    Case "phone company"
                        contact.PhoneCompany = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneCompany"
                    Case "phone home"
                        contact.PhoneHome = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneHome"
                    Case "phone home 2"
                        contact.PhoneHome2 = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneHome2"
                    Case "phone home fax"
                        contact.PhoneHomeFax = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneHomeFax"
                    Case "phone isdn"
                        contact.PhoneISDN = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneISDN"
                    Case "phone mobile"
                        contact.PhoneMobile = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneMobile"
                    Case "phone other"
                        contact.PhoneOther = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneOther"
                    Case "phone other fax"
                        contact.PhoneOtherFax = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneOtherFax"
                    Case "phone pager"
                        contact.PhonePager = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhonePager"
                    Case "phone primary"
                        contact.PhonePrimary = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhonePrimary"
                    Case "phone radio"
                        contact.PhoneRadio = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneRadio"
                    Case "phone telex"
                        contact.PhoneTelex = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneTelex"
                    Case "phone tty/tdd"
                        contact.PhoneTTYTDD = value
                        If contact.MainPhoneField = "" Then contact.MainPhoneField = "PhoneTTYTDD"
                    Case "salutation"
                        contact.Salutation = value
                    Case "status"
                        'NOTE WE ARE USING A UC HERE - NOT A USER DEFINED ENTRY
                        contact.StatusUC_FK = CInt(Val(GetUC(eLogicalLookupTables.etblContactStatus, value, quickaddsetting)))
                        ' Under other settings a missing status is still stored as 0. Val turns an
                        ' unmatched, empty code into 0, which is what this test relies on.
                        If Val(contact.StatusUC_FK) = 0 And quickaddsetting = SRBLExcel.eQuickAddSetting.eDoNotImport Then
                            errmsg = "no entry on list - quick add not importable"
                            retval = False
                        End If
                    Case "suffix"
                        contact.Suffix = value
                    Case "url"
                        contact.URL = value
                    Case "role description"
                        contact.PropRole = value
                    ' Unknown headers fail the row instead of being silently ignored.
                    Case Else
                        errmsg = srfieldname & "-invalid field name"
                        retval = False
                        GoTo blngetout
                End Select
            End If
        End If
' Shared exit point for the early GoTo jumps; retval and errmsg have already been set.
blngetout:

        Return retval
    End Function

    ''' <summary>
    ''' Returns the value to store, or Nothing when it cannot be used. Text longer than length is
    ''' cut to that many characters; length must parse as an integer. Each change or rejection is
    ''' appended to logmsg on a new line, together with the cell reference and field name. Example:
    ''' "Brooklyn" with length "5" returns "Brook" and logs the trim.
    ''' </summary>
    Private Function ConfirmFieldValueAccuracy(ByVal value As String, ByVal datatype As eDataType, ByVal length As String, ByVal cellref As String, ByVal fieldname As String, ByRef logmsg As String) As String
        Dim retval As String
        Select Case datatype
            Case eDataType.eText
                retval = Left(value, CInt(length))
                If Not retval = value Then logmsg = logmsg & vbCrLf & "Trimmed " & fieldname & " in cell " & cellref & " from '" & value & "' to '" & retval & "'"
            ' Decimal, integer and boolean values pass through unchecked here, so a bad number is
            ' not caught by this method.
            Case eDataType.eDecimal
                retval = value
            Case eDataType.eInteger
                retval = value
            Case eDataType.eBoolean
                retval = value
            Case eDataType.eDate
                ' An invalid date leaves retval as Nothing, so the caller gets no value but the
                ' row is not stopped.
                If IsDate(value) Then
                    retval = value
                Else : logmsg = logmsg & vbCrLf & fieldname & " in cell " & cellref & " not a valid date"
                End If
            ' Any other data type returns Nothing without a log entry.
            Case Else
                'No other datatypes supported as of yet.
        End Select
        Return retval
    End Function


#End Region

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Returns the physical table behind a logical lookup table. Values not listed return Nothing.
    ''' This method, GetTableUCName, TableUsesIdentity and GetTableFieldNames must all be updated
    ''' together when a table is added.
    ''' </summary>
    Private Function GetTableRealName(ByVal tbl As eLogicalLookupTables) As String
        Dim TableRealName As String
        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType
                TableRealName = "tblABookEntryType"
            Case eLogicalLookupTables.etblABookLocationType
                TableRealName = "tblABookLocationType"
            Case eLogicalLookupTables.etblAppointmentCategories
                TableRealName = "tblAppointmentCategories"
            Case eLogicalLookupTables.etblBorough
                TableRealName = "tblBorough"
            Case eLogicalLookupTables.etblBuildingCode
                TableRealName = "tblBuildingCode"
            Case eLogicalLookupTables.etblLoanTypes
                TableRealName = "tblLoanTypes"
            Case eLogicalLookupTables.etblNeighborhood
                TableRealName = "tblNeighborhood"
            Case eLogicalLookupTables.etblPriorities
                TableRealName = "tblPriorities"
            Case eLogicalLookupTables.etblPropertyClassification
                TableRealName = "tblPropertyClassification"
            ' The four status lookups share one table, so they differ only by the rows selected,
            ' not by the table name.
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus
                TableRealName = "tblStatus"
            Case eLogicalLookupTables.etblZipList
                TableRealName = "tblZipList"
            Case eLogicalLookupTables.etblExpenseTypes
                TableRealName = "tblExpenseTypes"
        End Select
        Return TableRealName
    End Function
    ''' <summary>
    ''' Returns the key column, the code that GetUC-style lookups produce, for each logical table;
    ''' unlisted values return Nothing.
    ''' </summary>
    Private Function GetTableUCName(ByVal tbl As eLogicalLookupTables) As String
        Dim TableUCName As String
        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType
                TableUCName = "ABookEntryTypeUC"
            Case eLogicalLookupTables.etblABookLocationType
                TableUCName = "ABookLocationTypeUC"
            Case eLogicalLookupTables.etblAppointmentCategories
                TableUCName = "AppointmentCategoryUC"
            Case eLogicalLookupTables.etblBorough
                ' Borough and building code tables use a code column as their key rather than a
                ' column ending in "UC".
                TableUCName = "BoroughCode"
            Case eLogicalLookupTables.etblBuildingCode
                TableUCName = "BuildingCode"
            Case eLogicalLookupTables.etblLoanTypes
                TableUCName = "LoanTypeUC"
            Case eLogicalLookupTables.etblNeighborhood
                TableUCName = "NeighborhoodUC"
            Case eLogicalLookupTables.etblPriorities
                TableUCName = "PriorityUC"
            Case eLogicalLookupTables.etblPropertyClassification
                TableUCName = "PropertyClassificationUC"
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus
                TableUCName = "StatusUC"
            Case eLogicalLookupTables.etblZipList
                TableUCName = "ZipListUC"
            Case eLogicalLookupTables.etblExpenseTypes
                TableUCName = "ExpenseTypeUC"
        End Select
        Return TableUCName
    End Function
    ''' <summary>
    ''' Only the status tables are flagged, so only their key is treated as database-generated;
    ''' every other lookup table returns False.
    ''' </summary>
    Private Function TableUsesIdentity(ByVal tbl As eLogicalLookupTables) As Boolean
        Dim retval As Boolean
        Select Case tbl
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus
                retval = True
            Case Else
                retval = False
        End Select
        Return retval
    End Function
    ''' <summary>
    ''' Returns a comma-separated column list whose first entry is the key column for every table
    ''' except the zip list. Unlisted values return Nothing.
    ''' </summary>
    Private Function GetTableFieldNames(ByVal tbl As eLogicalLookupTables) As String
        Dim TableFieldNames As String
        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType
                TableFieldNames = "ABookEntryTypeUC,ABookEntryTypeDescription"
            Case eLogicalLookupTables.etblABookLocationType
                TableFieldNames = "ABookLocationTypeUC,ABookLocationTypeDescription"
            Case eLogicalLookupTables.etblAppointmentCategories
                TableFieldNames = "AppointmentCategoryUC,CategoryName,Description"
            Case eLogicalLookupTables.etblBorough
                TableFieldNames = "BoroughCode,BoroughDescription"
            Case eLogicalLookupTables.etblBuildingCode
                TableFieldNames = "BuildingCode,BuildingCodeDescription"
            Case eLogicalLookupTables.etblLoanTypes
                TableFieldNames = "LoanTypeUC,LoanTypeDescription"
            Case eLogicalLookupTables.etblNeighborhood
                TableFieldNames = "NeighborhoodUC,Neighborhood"
            Case eLogicalLookupTables.etblPriorities
                TableFieldNames = "PriorityUC,Priority"
            Case eLogicalLookupTables.etblPropertyClassification
                TableFieldNames = "PropertyClassificationUC,PropertyClassificationType"
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus
                TableFieldNames = "StatusUC,StatusCode,StatusDescription"
            Case eLogicalLookupTables.etblZipList
                ' The zip list has a single column, and it is not the ZipListUC name returned by
                ' GetTableUCName, so the two must not be assumed equal.
                TableFieldNames = "ZipListZip"
            Case eLogicalLookupTables.etblExpenseTypes
                TableFieldNames = "ExpenseTypeUC,ExpenseTypeName"
        End Select
        Return TableFieldNames
    End Function

#End Region

End Class
