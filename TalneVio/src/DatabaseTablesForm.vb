' Lets the user edit the application's lookup tables through a single grid. The user picks a
' logical table in cmbTables, and LoadTable builds the query pieces for it and fills
' gexSelectedTable. The grid's events then write each add, edit, checkbox toggle, delete and
' reorder straight to the database with hand-built SQL. The eLogicalLookupTables value held in
' selectedtable drives every per-table decision through parallel Select Case helpers: real table
' name, display name, in-use query, extra insert fields, duplicate rules and ordering column. The
' DataTable kept in datatable is the shared state: its column names are the grid headers, each
' column's Caption is the real SQL column, its Hidden_UC column holds each row's key, and rows
' flagged in Hidden_MarkToSave are locked against edit and delete.
Imports FenriLio.Enums
Imports TalneVio.Global.Functions
Imports TalneVio.Global.MsgBoxes

''' <summary>
''' Form that edits the lookup tables. OpenForm builds and shows it; after that, every action starts
''' from a selection in cmbTables or an event raised by gexSelectedTable.
''' </summary>
Public Class DatabaseTablesForm
	Inherits SRCustomControls.SRForm

    ''' <summary>
    ''' Backing table for cmbTables: one row per listed logical table, with the enum's number in
    ''' Value and the GetTableDisplayName text in Display.
    ''' </summary>
    Private tablelist As DataTable
    ''' <summary>
    ''' Result of the latest LoadTable fill. Its column names are the grid headers (Hidden_UC, Code,
    ''' Description and so on), and each column's Caption is the SQL column behind it. Handlers look
    ''' up a grid key here to get the name they write into UPDATE, INSERT and DELETE statements, and
    ''' they read DataType to choose between quoting, 1/0 and plain numbers. It stays Nothing until
    ''' the first table is loaded.
    ''' </summary>
    Private datatable As DataTable
    ''' <summary>
    ''' Logical table now shown; set from cmbTables and read by every handler to pick the per-table
    ''' rules.
    ''' </summary>
    Private selectedtable As eLogicalLookupTables
    ''' <summary>
    ''' Set once entry types or property classifications have been opened. The exit button and the
    ''' Closing handler test it (when the user is not IAmISAdmin) to close the dialog and call
    ''' RefreshFolders on TalneVioApp.ab.
    ''' </summary>
    Private refreshFolders As Boolean

    ''' <summary>
    ''' Casing applied to a typed text value by CustomFormatColumnValue.
    ''' </summary>
    Private Enum eValueFormats
        eUCase = 0
        eLCase = 1
        eProperCase = 2
    End Enum

    ''' <summary>
    ''' Logical lookup tables the form can edit. tablelist stores each member's number in its Value
    ''' column, and cmbTables_SelectedIndexChanged turns that number back into selectedtable with
    ''' Val. So the number, not the name, identifies the table in the combo.
    ''' </summary>
    Private Enum eLogicalLookupTables
        'Note:  Do not renumber (unless totally disabling the logical table AND conducting tests to insure that doing so won't screw something up
        etblAddIncome = 0
        etblAmort = 1
        etblAppointmentCategories = 2
        etblBorough = 3
        etblBuildingCode = 4
        etblCity = 5
        etblABookEntryType = 6
        etblContactInteractionTypes = 7
        etblABookLocationType = 8
        etblDivision = 9
        etblExpenseTypes = 10
        etblHouseType = 11
        etblIndexes = 12
        etblLeadResponseStatus = 13
        etblLoanTypes = 14
        etblNeighborhood = 15
        etblOptions = 16
        etblPrePaymentPenalty = 17
        etblPriorities = 18
        etblProcessSchedule = 19

        etblLookupInvestmentType = 20
        etblLookupLenderClosingCost = 21
        etblLookupLenderDocs = 22
        etblLookupLenderIndex = 23
        etblLookupLenderLoanTerm = 24
        etblLookupLenderType = 25
        etblLookupTenantIndustry = 26
        etblLookupTenantSpaceClassType = 27

        etblPropertyClassification = 28
        etblPropertyFacade = 29
        etblPropertyHeat = 30
        etblPropertySpaceType = 31
        etblPropertyWaste = 32
        etblPropertyWater = 33
        etblPropertyWaterHeat = 34
        etblSalespeopleTypes = 35

        etblState = 36
        etblContactStatus = 37 'typically this is just followup status
        etblLeadStatus = 38
        etblFinancingDealStatus = 39
        etblBrokerageDealStatus = 40
        etblLeasingDealStatus = 41

        etblTerm = 42
        ''' <summary>
        ''' LoadTableList uses this member as the upper bound of its loop, so a member numbered
        ''' above it would not appear in cmbTables.
        ''' </summary>
        etblZipList = 43
    End Enum

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Creates the form and fills the table list before showing it, so the combo opens with no
    ''' selection. Delete stays hidden until gexSelectedTable_SelectionChanged finds an existing,
    ''' unlocked row.
    ''' </summary>
    Public Shared Sub OpenForm()
        Dim formref As New DatabaseTablesForm
        formref.LoadTableList()
        formref.cmdDelete.Visible = False
        TalneVioApp.MainForm.DisplayDialogForm(formref)
    End Sub

    ''' <summary>
    ''' When a folder refresh is pending and the user is not IAmISAdmin, closes the dialog and
    ''' refreshes folders. It then clears the flag so DatabaseTablesForm_Closing, which tests the
    ''' same condition, does not refresh again. The form is disposed in every case.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        If refreshFolders And Not FenriLio.PublicVariables.IAmISAdmin Then
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            TalneVioApp.ab.RefreshFolders()
            refreshFolders = False
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Normalizes a typed text value before it is saved. The value is trimmed; code columns
    ''' (borough, building, state and status codes and the zip list state) are upper-cased, and
    ''' every other column is proper-cased. columnname is the SQL column name (the datatable
    ''' caption), not the grid header. Example: ' bk ' in BoroughCode becomes 'BK', while 'park
    ''' slope' in a description becomes 'Park Slope'.
    ''' </summary>
    Private Function CustomFormatColumnValue(ByVal tbl As eLogicalLookupTables, ByVal columnname As String, ByVal oldvalue As String, ByVal value As String) As String
        Dim formattedvalue As String
        Dim valueformat As eValueFormats = eValueFormats.eProperCase
        value = Trim(value)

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
            Case eLogicalLookupTables.etblState
                Select Case columnname
                    Case "StateCode"
                        valueformat = eValueFormats.eUCase
                End Select
            ' The five status tables share tblStatus, so they share the StatusCode rule.
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblLeadStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus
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

        ' valueformat starts as eProperCase, so any table or column not matched above is
        ' proper-cased. StrConv also lowers the rest of each word, so 'ABC corp' becomes 'Abc
        ' Corp'.
        Select Case valueformat
            Case eValueFormats.eProperCase
                formattedvalue = StrConv(value, VbStrConv.ProperCase)
            Case eValueFormats.eUCase
                formattedvalue = UCase(value)
            Case eValueFormats.eLCase
                formattedvalue = LCase(value)
        End Select

        Return formattedvalue

    End Function

    ''' <summary>
    ''' Returns the text shown in cmbTables for a logical table. Every member of
    ''' eLogicalLookupTables has a case here, grouped under prefixes such as 'Profile - ' and
    ''' 'Status - '.
    ''' </summary>
    Private Function GetTableDisplayName(ByVal tbl As eLogicalLookupTables) As String
        Dim tablename As String

        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType
                tablename = "Contact - Entry Types"
            Case eLogicalLookupTables.etblABookLocationType
                tablename = "Contact - Location Types"

            Case eLogicalLookupTables.etblAppointmentCategories
                tablename = "Appointment Categories"
            Case eLogicalLookupTables.etblBorough
                tablename = "Boroughs"
            Case eLogicalLookupTables.etblBuildingCode
                tablename = "Building Code"
            Case eLogicalLookupTables.etblCity
                tablename = "Cities"
            Case eLogicalLookupTables.etblContactInteractionTypes
                tablename = "Contact Interaction Types"
            Case eLogicalLookupTables.etblHouseType
                tablename = "House Types"
            Case eLogicalLookupTables.etblLoanTypes
                tablename = "Loan Types"
            Case eLogicalLookupTables.etblNeighborhood
                tablename = "Neighborhood"
            Case eLogicalLookupTables.etblPriorities
                tablename = "Priorities"

            Case eLogicalLookupTables.etblLookupInvestmentType
                tablename = "Profile - Investment Type"
            Case eLogicalLookupTables.etblLookupLenderClosingCost
                tablename = "Profile - Lender Closing Cost"
            Case eLogicalLookupTables.etblLookupLenderDocs
                tablename = "Profile - Lender Docs"
            Case eLogicalLookupTables.etblLookupLenderIndex
                tablename = "Profile - Lender Indexes"
            Case eLogicalLookupTables.etblLookupLenderLoanTerm
                tablename = "Profile - Lender Loan Terms"
            Case eLogicalLookupTables.etblLookupLenderType
                tablename = "Profile - Lender Type"
            Case eLogicalLookupTables.etblLookupTenantIndustry
                tablename = "Profile - Tenant Industry"
            Case eLogicalLookupTables.etblLookupTenantSpaceClassType
                tablename = "Profile - Tenant Space Class Type"

            Case eLogicalLookupTables.etblPropertyClassification
                tablename = "Property Classification"
            Case eLogicalLookupTables.etblPropertyFacade
                tablename = "Property Facade"
            Case eLogicalLookupTables.etblPropertySpaceType
                tablename = "Property Space Type"
            Case eLogicalLookupTables.etblPropertyHeat
                tablename = "Property Heat"
            Case eLogicalLookupTables.etblPropertyWaste
                tablename = "Property Waste"
            Case eLogicalLookupTables.etblPropertyWater
                tablename = "Property Water"
            Case eLogicalLookupTables.etblPropertyWaterHeat
                tablename = "Property Water Heat"

            Case eLogicalLookupTables.etblState
                tablename = "States"
            Case eLogicalLookupTables.etblContactStatus
                tablename = "Status - Contacts"
            Case eLogicalLookupTables.etblFinancingDealStatus
                tablename = "Status - Financing Transactions"
            Case eLogicalLookupTables.etblBrokerageDealStatus
                tablename = "Status - Brokerage Transactions"
            Case eLogicalLookupTables.etblLeasingDealStatus
                tablename = "Status - Leasing Transactions"
            Case eLogicalLookupTables.etblZipList
                tablename = "Zip Codes"

            Case eLogicalLookupTables.etblExpenseTypes
                tablename = "Expense Types"
            Case eLogicalLookupTables.etblAddIncome
                tablename = "Additional Income"

            Case eLogicalLookupTables.etblProcessSchedule
                tablename = "Processing Schedule Events"

            Case eLogicalLookupTables.etblAmort
                tablename = "Amortization"

            Case eLogicalLookupTables.etblTerm
                tablename = "Term"

            Case eLogicalLookupTables.etblOptions
                tablename = "Options"

            Case eLogicalLookupTables.etblPrePaymentPenalty
                tablename = "Pre-payment Penalty"
            Case eLogicalLookupTables.etblIndexes
                tablename = "Indexes"
            Case eLogicalLookupTables.etblSalespeopleTypes
                tablename = "Salespeople Types"

            Case eLogicalLookupTables.etblLeadStatus
                tablename = "Status - Leads"

            Case eLogicalLookupTables.etblLeadResponseStatus
                tablename = "Lead Response Status"
            Case eLogicalLookupTables.etblDivision
                tablename = "Divisions"
        End Select

        Return tablename

    End Function

    ''' <summary>
    ''' Locks the rows that must not be edited or deleted by setting their hidden Hidden_MarkToSave
    ''' column to True. For each table, captions and values are parallel comma lists: the i-th
    ''' caption (a SQL column name) is resolved to its grid column, and the i-th value is searched
    ''' for in that column. Example: for location types the four pairs lock the rows keyed Mailing,
    ''' Other, Business and Home. This must run after datatable is filled; EditingCell,
    ''' SelectionChanged and the gray format condition then act on the flag.
    ''' </summary>
    Private Sub SetNonEditableRecords(ByVal tbl As eLogicalLookupTables)
        Dim column As String
        Dim values, captions As String
        Dim capts(), vals() As String
        Dim i, row As Integer

        Select Case tbl
            Case eLogicalLookupTables.etblABookLocationType
                'ok to make edits for anything but the following
                captions = "ABookLocationTypeUC,ABookLocationTypeUC,ABookLocationTypeUC,ABookLocationTypeUC"
                values = "Mailing,Other,Business,Home"
            Case eLogicalLookupTables.etblAppointmentCategories
                'ok to make edits for anything but the following
                captions = "AppointmentCategoryUC"
                values = "0"
            Case eLogicalLookupTables.etblPriorities
                'ok to make edits for anything but the following
                captions = "PriorityUC"
                values = "0"
            Case eLogicalLookupTables.etblContactStatus
                captions = "StatusUC"
                values = "22"
            Case eLogicalLookupTables.etblFinancingDealStatus
                captions = "StatusCode"
                values = "OP"
            Case eLogicalLookupTables.etblBrokerageDealStatus
                captions = "StatusCode"
                values = "OP"
            Case eLogicalLookupTables.etblLeasingDealStatus
                captions = "StatusCode"
                values = "OP"
            Case eLogicalLookupTables.etblProcessSchedule
                captions = "ProcSchedUC,ProcSchedUC"
                values = "9,10"
        End Select

        ' Tables with no case above leave captions unset and skip the loop. Values are split on
        ' commas, so a locked value cannot itself contain a comma.
        If captions <> "" Then
            capts = Split(captions, ",")
            vals = Split(values, ",")

            For i = LBound(capts) To UBound(capts)
                column = GetColumnNameFromCaption(datatable, capts(i))
                ' A value with no matching row returns -1 and is skipped, so a missing protected
                ' row raises no error.
                row = FindInDataTableGetIndex(datatable, column, vals(i), -1)
                If row <> -1 Then
                    datatable.Rows(row).Item("Hidden_MarkToSave") = True
                End If
            Next
            ' Refetch makes the grid pick up the flags just written into datatable.
            gexSelectedTable.Refetch()
        End If

    End Sub

    ''' <summary>
    ''' Maps a logical table to the database table used in INSERT, UPDATE and DELETE statements.
    ''' Some names differ from the enum: contact interaction types live in tblActivityTypes and
    ''' additional income in tblIncomeTypes. The five status tables all map to tblStatus, kept apart
    ''' by the StatusType column that LoadTable filters on and TableAddSpecificFieldValueInfo fills.
    ''' </summary>
    Private Function GetTableRealName(ByVal tbl As eLogicalLookupTables) As String
        Dim tablename As String

        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType
                tablename = "tblABookEntryType"
            Case eLogicalLookupTables.etblABookLocationType
                tablename = "tblABookLocationType"

            Case eLogicalLookupTables.etblAppointmentCategories
                tablename = "tblAppointmentCategories"
            Case eLogicalLookupTables.etblBorough
                tablename = "tblBorough"
            Case eLogicalLookupTables.etblBuildingCode
                tablename = "tblBuildingCode"
            Case eLogicalLookupTables.etblCity
                tablename = "tblCity"
            Case eLogicalLookupTables.etblContactInteractionTypes
                tablename = "tblActivityTypes"
            Case eLogicalLookupTables.etblHouseType
                tablename = "tblPropHouseType"
            Case eLogicalLookupTables.etblLoanTypes
                tablename = "tblLoanTypes"
            Case eLogicalLookupTables.etblNeighborhood
                tablename = "tblNeighborhood"
            Case eLogicalLookupTables.etblPriorities
                tablename = "tblPriorities"

            Case eLogicalLookupTables.etblLookupInvestmentType
                tablename = "tblLookupInvestmentType"
            Case eLogicalLookupTables.etblLookupLenderClosingCost
                tablename = "tblLookupLenderClosingCost"
            Case eLogicalLookupTables.etblLookupLenderDocs
                tablename = "tblLookupLenderDocs"
            Case eLogicalLookupTables.etblLookupLenderIndex
                tablename = "tblLookupLenderIndex"
            Case eLogicalLookupTables.etblLookupLenderLoanTerm
                tablename = "tblLookupLenderLoanTerm"
            Case eLogicalLookupTables.etblLookupLenderType
                tablename = "tblLookupLenderType"
            Case eLogicalLookupTables.etblLookupTenantIndustry
                tablename = "tblLookupTenantIndustry"
            Case eLogicalLookupTables.etblLookupTenantSpaceClassType
                tablename = "tblLookupTenantSpaceClassType"

            Case eLogicalLookupTables.etblPropertyClassification
                tablename = "tblPropertyClassification"
            Case eLogicalLookupTables.etblPropertyFacade
                tablename = "tblPropFacade"
            Case eLogicalLookupTables.etblPropertySpaceType
                tablename = "tblPropSpaceType"
            Case eLogicalLookupTables.etblPropertyHeat
                tablename = "tblPropHeat"
            Case eLogicalLookupTables.etblPropertyWaste
                tablename = "tblPropWaste"
            Case eLogicalLookupTables.etblPropertyWater
                tablename = "tblPropWater"
            Case eLogicalLookupTables.etblPropertyWaterHeat
                tablename = "tblPropWaterHeat"

            Case eLogicalLookupTables.etblState
                tablename = "tblState"
            Case eLogicalLookupTables.etblContactStatus
                tablename = "tblStatus"
            Case eLogicalLookupTables.etblFinancingDealStatus
                tablename = "tblStatus"
            Case eLogicalLookupTables.etblBrokerageDealStatus
                tablename = "tblStatus"
            Case eLogicalLookupTables.etblLeasingDealStatus
                tablename = "tblStatus"
            Case eLogicalLookupTables.etblZipList
                tablename = "tblZipList"

            Case eLogicalLookupTables.etblExpenseTypes
                tablename = "tblExpenseTypes"
            Case eLogicalLookupTables.etblAddIncome
                tablename = "tblIncomeTypes"
            Case eLogicalLookupTables.etblProcessSchedule
                tablename = "tblProcSchedTypes"

            Case eLogicalLookupTables.etblAmort
                tablename = "tblAmort"

            Case eLogicalLookupTables.etblTerm
                tablename = "tblTerm"

            Case eLogicalLookupTables.etblOptions
                tablename = "tblOptions"

            Case eLogicalLookupTables.etblPrePaymentPenalty
                tablename = "tblPrePaymentPenalty"
            Case eLogicalLookupTables.etblIndexes
                tablename = "tblIndexes"

            Case eLogicalLookupTables.etblSalespeopleTypes
                tablename = "tblSalespeopleTypes"

            Case eLogicalLookupTables.etblLeadStatus
                tablename = "tblStatus"

            Case eLogicalLookupTables.etblLeadResponseStatus
                tablename = "tblLeadResponseStatus"
            Case eLogicalLookupTables.etblDivision
                tablename = "tblDivision"
        End Select

        Return tablename

    End Function

    ''' <summary>
    ''' Reports whether any record elsewhere refers to entry. It runs a per-table query over the
    ''' referencing tables and treats one or more returned rows as in use. Tables keyed by text
    ''' (entry types, location types, boroughs, building codes) quote entry with
    ''' SQLFormat.Apostrophe; the rest splice it in as a number. Used by the delete, cell-edit and
    ''' checkbox handlers.
    ''' </summary>
    Private Function CheckIfInUse(ByVal tbl As eLogicalLookupTables, ByVal entry As String) As Boolean
        Dim memo As DataTable, check As String

        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType
                ' Entry types can be referenced from two tables, and UNION merges both lookups so
                ' a hit in either counts.
                check = "SELECT ABookEntryTypeUC_FK FROM tblABookEntryTypeDetail WHERE ABookEntryTypeUC_FK='" & SQLFormat.Apostrophe(entry) & "' " & _
                    "UNION  SELECT OutlookCategoriesMapABookEntryTypeUC_FK FROM tblOutlookCategoriesMap WHERE OutlookCategoriesMapABookEntryTypeUC_FK ='" & SQLFormat.Apostrophe(entry) & "'"
            Case eLogicalLookupTables.etblABookLocationType
                check = "SELECT ABookLocationTypeUC_FK FROM tblABookLocation WHERE ABookLocationTypeUC_FK='" & SQLFormat.Apostrophe(entry) & "'"

            Case eLogicalLookupTables.etblAppointmentCategories
                check = "SELECT AppointmentCategoryUC_FK FROM tblAppointments WHERE AppointmentCategoryUC_FK=" & entry
            Case eLogicalLookupTables.etblBorough
                check = "SELECT PropertyBoroughCode_FK FROM tblProperty WHERE PropertyBoroughCode_FK='" & SQLFormat.Apostrophe(entry) & "'"
            Case eLogicalLookupTables.etblBuildingCode
                check = "SELECT PropertyBuildingCode_FK FROM tblProperty WHERE PropertyBuildingCode_FK='" & SQLFormat.Apostrophe(entry) & "'"
            Case eLogicalLookupTables.etblCity
                check = "SELECT CityUC_FK FROM tblNeighborhood WHERE CityUC_FK=" & entry
            Case eLogicalLookupTables.etblContactInteractionTypes
                check = "SELECT ABActivityTypeUC_FK FROM tblABookActivity WHERE ABActivityTypeUC_FK=" & entry
            Case eLogicalLookupTables.etblLoanTypes
                check = "SELECT DealFinancingLoanTypeUC_FK FROM tblDealFinancing WHERE DealFinancingLoanTypeUC_FK=" & entry
            Case eLogicalLookupTables.etblHouseType
                check = "SELECT PropertyHouseType FROM tblProperty WHERE PropertyHouseType=" & entry
            Case eLogicalLookupTables.etblNeighborhood
                check = "SELECT PropertyNeighborhoodUC_FK FROM tblProperty WHERE PropertyNeighborhoodUC_FK=" & entry
            Case eLogicalLookupTables.etblPriorities
                check = "SELECT PriorityUC_FK FROM tblAppointments WHERE PriorityUC_FK=" & entry

            Case eLogicalLookupTables.etblLookupInvestmentType
                check = "SELECT InvestmentTypeUC_FK FROM tblABookProfileBuyerInvestorCommercial WHERE InvestmentTypeUC_FK=" & entry
            Case eLogicalLookupTables.etblLookupLenderDocs
                ' Conforming and non-conforming docs are separate columns of the same table, so
                ' both are searched.
                check = "SELECT ConformingDocsUC_FK FROM tblABookProfileLenderResidential WHERE ConformingDocsUC_FK=" & entry & " " & _
                    "UNION  SELECT NonConformingDocsUC_FK FROM tblABookProfileLenderResidential WHERE NonConformingDocsUC_FK=" & entry
            Case eLogicalLookupTables.etblLookupLenderIndex
                ' These columns hold comma-separated lists of keys. Wrapping both the key and the
                ' stored list in commas makes CharIndex match whole items only: key 5 is found in
                ' ',3,5,7,' but not in ',15,', because ',5,' does not occur there.
                check = "SELECT ShortTermIndexes FROM tblABookProfileLenderCommercial WHERE CharIndex('," & entry & ",', ',' + ShortTermIndexes + ',')>0 " & _
                    "UNION  SELECT PermanentIndexes FROM tblABookProfileLenderCommercial WHERE CharIndex('," & entry & ",', ',' + PermanentIndexes + ',')>0"
            Case eLogicalLookupTables.etblLookupLenderLoanTerm
                check = "SELECT ConformingLoanTerms FROM tblABookProfileLenderResidential WHERE CharIndex('," & entry & ",', ',' + ConformingLoanTerms + ',')>0 " & _
                    "UNION  SELECT NonConformingLoanTerms FROM tblABookProfileLenderResidential WHERE CharIndex('," & entry & ",', ',' + NonConformingLoanTerms + ',')>0"
            Case eLogicalLookupTables.etblLookupLenderType
                check = "SELECT LenderTypeUC_FK FROM tblABookProfileLenderMoreInfo WHERE LenderTypeUC_FK=" & entry
            Case eLogicalLookupTables.etblLookupTenantIndustry
                check = "SELECT Industries FROM tblABookProfileTenant WHERE CharIndex('," & entry & ",', ',' + Industries + ',')>0"
            Case eLogicalLookupTables.etblLookupTenantSpaceClassType
                check = "SELECT SpaceClassTypeUC_FK FROM tblABookProfileTenantCommercial WHERE SpaceClassTypeUC_FK=" & entry

            Case eLogicalLookupTables.etblPropertyClassification
                check = "SELECT PropertyClassificationUC_FK FROM tblProperty WHERE PropertyClassificationUC_FK=" & entry
            Case eLogicalLookupTables.etblPropertyFacade
                check = "SELECT PropertyFacade FROM tblProperty WHERE PropertyFacade=" & entry
            Case eLogicalLookupTables.etblPropertyHeat
                check = "SELECT PropertyHeat FROM tblProperty WHERE PropertyHeat=" & entry
            Case eLogicalLookupTables.etblPropertySpaceType
                ' Space types are referenced from rent roll rows rather than from tblProperty.
                check = "SELECT RentRollPropSpaceTypeUC_FK from tblRentRoll WHERE RentRollPropSpaceTypeUC_FK=" & entry
            Case eLogicalLookupTables.etblPropertyWater
                check = "SELECT PropertyWater FROM tblProperty WHERE PropertyWater=" & entry
            Case eLogicalLookupTables.etblPropertyWaste
                check = "SELECT PropertyWaste FROM tblProperty WHERE PropertyWaste=" & entry
            Case eLogicalLookupTables.etblPropertyWaterHeat
                check = "SELECT PropertyWaterHeat FROM tblProperty WHERE PropertyWaterHeat=" & entry
            Case eLogicalLookupTables.etblState
                ' A state is in use when any city points at it.
                check = "SELECT StateUC_FK FROM tblCity WHERE StateUC_FK=" & entry

            Case eLogicalLookupTables.etblContactStatus
                check = "SELECT ABookStatusUC_FK FROM tblAddressBook WHERE ABookStatusUC_FK=" & entry
            Case eLogicalLookupTables.etblFinancingDealStatus
                check = "SELECT DealFinancingQuoteStatusUC_FK FROM tblDealFinancingQuote WHERE DealFinancingQuoteStatusUC_FK=" & entry & " " & _
                    "UNION SELECT DealFinancingStatusUC_FK FROM tblDealFinancing WHERE DealFinancingStatusUC_FK=" & entry
            Case eLogicalLookupTables.etblBrokerageDealStatus
                check = "SELECT DealBrokerageBidStatusUC_FK FROM tblDealBrokerageBid WHERE DealBrokerageBidStatusUC_FK=" & entry & _
                    " UNION SELECT DealBrokerageStatusUC_FK FROM tblDealBrokerage WHERE DealBrokerageStatusUC_FK=" & entry
            Case eLogicalLookupTables.etblLeasingDealStatus
                check = "SELECT DealLeasingOfferStatusUC_FK FROM tblDealLeasingOffer WHERE DealLeasingOfferStatusUC_FK=" & entry & _
                    " UNION SELECT DealLeasingStatusUC_FK FROM tblDealLeasing WHERE DealLeasingStatusUC_FK=" & entry

            Case eLogicalLookupTables.etblAmort
                check = "SELECT DealFinancingQuoteAmortUC_FK FROM tblDealFinancingQuote WHERE DealFinancingQuoteAmortUC_FK=" & entry

            Case eLogicalLookupTables.etblTerm
                check = "SELECT DealFinancingQuoteTermUC_FK FROM tblDealFinancingQuote WHERE DealFinancingQuoteTermUC_FK=" & entry

            Case eLogicalLookupTables.etblOptions
                check = "SELECT DealFinancingQuoteOptionsUC_FK FROM tblDealFinancingQuote WHERE DealFinancingQuoteOptionsUC_FK=" & entry

            Case eLogicalLookupTables.etblPrePaymentPenalty
                check = "SELECT DealFinancingQuotePPPUC_FK FROM tblDealFinancingQuote WHERE DealFinancingQuotePPPUC_FK=" & entry
            Case eLogicalLookupTables.etblIndexes
                check = "SELECT DealFinancingQuoteIndexUC_FK FROM tblDealFinancingQuote WHERE DealFinancingQuoteIndexUC_FK=" & entry
            Case eLogicalLookupTables.etblSalespeopleTypes
                check = "SELECT DealRelatedSalespeopleSalespeopleTypeUC_FK FROM tblDealRelatedSalespeople WHERE DealRelatedSalespeopleSalespeopleTypeUC_FK=" & entry & _
                    " UNION SELECT PropertyRelatedSalespeopleSalespeopleTypeUC_FK FROM tblPropertyRelatedSalespeople WHERE PropertyRelatedSalespeopleSalespeopleTypeUC_FK=" & entry

            Case eLogicalLookupTables.etblLeadStatus
                ' Lead statuses share tblStatus and the ABookStatusUC_FK reference with contact
                ' statuses, so the query is the same as for contacts.
                check = "SELECT ABookStatusUC_FK FROM tblAddressBook WHERE ABookStatusUC_FK=" & entry

            Case eLogicalLookupTables.etblLeadResponseStatus
                check = "SELECT LeadResponseStatusUC_FK FROM tblLeads WHERE LeadResponseStatusUC_FK = " & entry

            ' Zip list rows build no query, and neither do the three cases further down; check
            ' stays unset for them.
            Case eLogicalLookupTables.etblZipList
            Case eLogicalLookupTables.etblDivision
                check = "SELECT PropertyDivisionUC_FK FROM tblProperty WHERE PropertyDivisionUC_FK=" & entry

            Case eLogicalLookupTables.etblExpenseTypes
            Case eLogicalLookupTables.etblProcessSchedule
            Case eLogicalLookupTables.etblLookupLenderClosingCost
        End Select

        ' With no query the If is skipped and the function returns its default False, so entries
        ' of those tables count as not in use.
        If check <> "" Then
            memo = GetDataTable(check, False)
            If memo.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Adds the columns an INSERT needs that are not grid columns, appending to the comma lists
    ''' built by gexSelectedTable_AddingRecord. Cities get the state picked in cmbState, and
    ''' neighborhoods get the city picked in cmbCity when viewed by location. Status rows get their
    ''' StatusType, and zip rows get ZipListPref 'P'. Example: for a lead status, fieldlist
    ''' 'StatusCode,StatusDescription,StatusOrder' gains ',StatusType' and valuelist gains the
    ''' quoted text 'Lead'. Always returns True.
    ''' </summary>
    Private Function TableAddSpecificFieldValueInfo(ByVal tbl As eLogicalLookupTables, ByRef fieldlist As String, ByRef valuelist As String) As Boolean
        Select Case tbl
            Case eLogicalLookupTables.etblCity
                ' The IIf adds a comma only when the list already has an item, so the lists stay
                ' well formed even when nothing came before.
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StateUC_FK"
                ' The combo value is spliced in without quotes, as the numeric state key.
                valuelist = valuelist & IIf(valuelist = "", "", ",") & TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbState)
            Case eLogicalLookupTables.etblNeighborhood
                ' In the 'all neighborhoods' view no city column is added, so the new row gets no
                ' CityUC_FK from here.
                If optNeighborhoodsByLocation.Checked Then
                    fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "CityUC_FK"
                    valuelist = valuelist & IIf(valuelist = "", "", ",") & TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbCity)
                End If
            Case eLogicalLookupTables.etblContactStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'Contact'"
            Case eLogicalLookupTables.etblFinancingDealStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'FinancingDeal'"
            Case eLogicalLookupTables.etblBrokerageDealStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'BrokerageDeal'"
            Case eLogicalLookupTables.etblLeasingDealStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'LeasingDeal'"
            Case eLogicalLookupTables.etblZipList
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "ZipListPref"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'P'"

            Case eLogicalLookupTables.etblLeadStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'Lead'"
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Tells whether a column may hold the same value in several rows; columnname is the SQL column
    ''' (the datatable caption). These columns may repeat: zip list city, state, area code and
    ''' county; the property classification class type and condo flag; and the entry type class
    ''' type. Any other column, or any other table, falls through to the default False and must be
    ''' unique within the grid.
    ''' </summary>
    Private Function ColumnIsDuplicateAllowed(ByVal tbl As eLogicalLookupTables, ByVal columnname As String) As Boolean
        Select Case tbl
            Case eLogicalLookupTables.etblZipList
                Select Case columnname
                    Case "ZipListCity", "ZipListState", "ZipListAreaCode", "ZipListCountyFIPS", "ZipListCounty"
                        Return True
                End Select
            Case eLogicalLookupTables.etblPropertyClassification
                Select Case columnname
                    Case "PropertyClassTypeUC_FK"
                        Return True
                    Case "PropertyClassificationIsUnit"
                        Return True
                End Select
            Case eLogicalLookupTables.etblABookEntryType
                Select Case columnname
                    Case "ABookClassTypeUC_FK"
                        Return True
                End Select
        End Select

    End Function

    Private Function TableUsesIdentity(ByVal tbl As eLogicalLookupTables) As Boolean

        Select Case tbl
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblLeadStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus
                Return True

        End Select

    End Function

    ''' <summary>
    ''' Names the key column of tables whose key is a code the user types rather than a generated
    ''' number. For these tables LoadTable maps the same SQL column to both Hidden_UC and a visible
    ''' Code column. AddingRecord copies the typed code into Hidden_UC, and UpdatingCell mirrors a
    ''' changed code into it. Other tables return an unset string.
    ''' </summary>
    Private Function GetTableStringCode(ByVal tbl As eLogicalLookupTables) As String
        Dim stringcode As String

        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType
                stringcode = "ABookEntryTypeUC"
            Case eLogicalLookupTables.etblABookLocationType
                stringcode = "ABookLocationTypeUC"
            Case eLogicalLookupTables.etblBorough
                stringcode = "BoroughCode"
            Case eLogicalLookupTables.etblBuildingCode
                stringcode = "BuildingCode"
        End Select

        Return stringcode

    End Function

    ''' <summary>
    ''' Builds tablelist and binds it to cmbTables. The loop runs from 1 through etblZipList in enum
    ''' order.
    ''' </summary>
    Private Sub LoadTableList()
        tablelist = New DataTable
        tablelist.Columns.Add("Value")
        tablelist.Columns.Add("Display")
        For x = 1 To eLogicalLookupTables.etblZipList
            ' The feature flag is compared as text, so divisions are listed only when it holds
            ' exactly 'True'.
            If ZallaLix.Global.PublicVariables.CustomFeatures.Divisions = "True" Or x <> eLogicalLookupTables.etblDivision Then
                Dim row As DataRow = tablelist.NewRow
                row("Value") = x
                row("Display") = GetTableDisplayName(x)
                tablelist.Rows.Add(row)
            End If
        Next
        ' Binding a data source selects its first item, so the index is reset to -1 afterwards.
        ' The change handler then clears the grid, and nothing loads until the user picks a table.
        cmbTables.SelectedValue = Nothing
        cmbTables.DataSource = tablelist
        cmbTables.ValueMember = "Value"
        cmbTables.DisplayMember = "Display"
        cmbTables.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Shows the row count, or clears it when no table is bound. With no rows there is nothing to
    ''' move, so both move buttons are disabled.
    ''' </summary>
    Private Sub gexSelectedTable_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexSelectedTable.RowCountChanged
        If gexSelectedTable.DataSource Is Nothing Then
            lblCount.Text = ""
        Else
            lblCount.Text = gexSelectedTable.RowCount & " Item(s)"
            If gexSelectedTable.RowCount = 0 Then
                cmdMoveUp.Enabled = False
                cmdMoveDown.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adjusts Delete, the move buttons and the status label to the selected row. Row type 0 is an
    ''' existing record: a row locked by SetNonEditableRecords hides Delete and shows a 'cannot
    ''' edit' message. For those rows Move Up is disabled on the first row and Move Down on the
    ''' last. Any other row type hides Delete and disables both moves.
    ''' </summary>
    Private Sub gexSelectedTable_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexSelectedTable.SelectionChanged
        Dim markedtodelete As String
        lblStatus.Visible = False

        If gexSelectedTable.RootTable Is Nothing Then
            'do nothing
        ElseIf gexSelectedTable.RowCount = 0 Or gexSelectedTable.RootTable.Columns.Count = 0 Then
            'do nothing
        Else
            Select Case GetSelectedRowType(gexSelectedTable)
                Case 0
                    markedtodelete = GetSelectedCellValue(gexSelectedTable, "Hidden_MarkToSave", True, True)
                    If LCase(markedtodelete) = "true" Then
                        cmdDelete.Visible = False
                        lblStatus.Visible = True
                        lblStatus.Text = "Can not edit this record."
                    Else
                        cmdDelete.Visible = True
                    End If
                    ' Row is zero-based, so with 5 rows Move Up is off at row 0 and Move Down at
                    ' row 4.
                    cmdMoveUp.Enabled = IIf(gexSelectedTable.Row = 0, False, True)
                    cmdMoveDown.Enabled = IIf(gexSelectedTable.Row = gexSelectedTable.RowCount - 1, False, True)
                Case Else
                    cmdDelete.Visible = False
                    cmdMoveUp.Enabled = False
                    cmdMoveDown.Enabled = False
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Clearing the selection unbinds the grid and disables Delete. Otherwise Val turns the combo
    ''' value back into the enum, and SetupCombos runs first because LoadTable reads the cmbState,
    ''' cmbCity and neighborhood option it prepares. Only then is the table loaded.
    ''' </summary>
    Private Sub cmbTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTables.SelectedIndexChanged

        If cmbTables.SelectedIndex = -1 Then
            gexSelectedTable.DataSource = Nothing
            gexSelectedTable.RootTable.Columns.Clear()
            cmdDelete.Enabled = False
        Else
            selectedtable = Val(GetComboSelectionValue(Me.cmbTables))
            SetupCombos(selectedtable)
            LoadTable(selectedtable)
            cmdDelete.Enabled = True

            'refreshes the folders in outlook as well for task pane for Class Type or Entry Type
            If selectedtable = eLogicalLookupTables.etblABookEntryType Or selectedtable = eLogicalLookupTables.etblPropertyClassification Then
                ' The flag is not cleared when another table is chosen, so one visit to either
                ' table is enough for the refresh on exit.
                refreshFolders = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Loads a logical table into gexSelectedTable. Each case supplies three pieces: the
    ''' FROM/WHERE/ORDER BY tail of the query, a comma list of SQL columns, and a parallel comma
    ''' list of grid headers. The first pair is always the key, shown under Hidden_UC, and a SQL
    ''' column may appear twice so it can be both key and editable Code. Example: Borough maps
    ''' BoroughCode to Hidden_UC and to Code, and BoroughDescription to Description. Returns True
    ''' when a table was loaded.
    ''' </summary>
    Private Function LoadTable(ByVal tbl As eLogicalLookupTables, Optional ByVal keepselected As Boolean = False) As Boolean
        Dim gexheaders, sqlcolumns, selectedid, sqltext, selecteduc As String
        Dim condition As Janus.Windows.GridEX.ConditionOperator

        'hide display labels
        lblUnit.Visible = False
        lblPriorities.Visible = False
        lblEntryTypes.Visible = False

        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType
                lblEntryTypes.Visible = True
                sqltext = "FROM tblABookEntryType " & _
                "LEFT JOIN tblABookClassType ON tblABookEntryType.ABookClassTypeUC_FK=tblABookClassType.ABookClassTypeUC " & _
                "ORDER BY ABookClassDefault DESC, ABookClassTypeName, ABookEntryTypeDescription"
                ' ABookEntryTypeUC is listed twice: as the hidden key and as the editable Code
                ' that GetTableStringCode names.
                sqlcolumns = "ABookEntryTypeUC,ABookEntryTypeDescription,ABookEntryTypeUC,ABookClassTypeUC_FK,ABookClassDefault"
                gexheaders = "Hidden_UC,Description,Code,Class Type,Default"

            Case eLogicalLookupTables.etblABookLocationType
                sqltext = "FROM tblABookLocationType ORDER BY ABookLocationTypeDescription"
                sqlcolumns = "ABookLocationTypeUC,ABookLocationTypeUC,ABookLocationTypeDescription,ABookLocationDefault"
                gexheaders = "Hidden_UC,Code,Description,Default"

            Case eLogicalLookupTables.etblAppointmentCategories
                sqltext = "FROM tblAppointmentCategories ORDER BY CategoryName"
                sqlcolumns = "AppointmentCategoryUC,CategoryName,Description"
                gexheaders = "Hidden_UC,Name,Description"
            Case eLogicalLookupTables.etblBorough
                sqltext = "FROM tblBorough ORDER BY BoroughCode"
                sqlcolumns = "BoroughCode,BoroughCode,BoroughDescription"
                gexheaders = "Hidden_UC,Code,Description"
            Case eLogicalLookupTables.etblBuildingCode
                sqltext = "FROM tblBuildingCode ORDER BY BuildingCode"
                sqlcolumns = "BuildingCode,BuildingCode,BuildingCodeDescription"
                gexheaders = "Hidden_UC,Code,Description"
            Case eLogicalLookupTables.etblCity
                ' Cities depend on the chosen state. With none chosen, the grid is reset and the
                ' function exits before datatable is replaced, returning the default False.
                selectedid = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(Me.cmbState)
                If selectedid = "" Then
                    gexSelectedTable.Reset()
                    Exit Function
                End If
                sqltext = "FROM tblCity WHERE StateUC_FK=" & selectedid & " ORDER BY City"
                sqlcolumns = "CityUC,City"
                gexheaders = "Hidden_UC,Name"
            Case eLogicalLookupTables.etblContactInteractionTypes
                sqltext = "FROM tblActivityTypes ORDER by ActivityTypeDescription"
                sqlcolumns = "ActivityTypeUC,ActivityTypeDescription"
                gexheaders = "Hidden_UC,Interaction Type"

            Case eLogicalLookupTables.etblHouseType
                sqltext = "FROM tblPropHouseType ORDER BY PropHouseType"
                sqlcolumns = "PropHouseTypeUC,PropHouseType"
                gexheaders = "Hidden_UC,Description"

            Case eLogicalLookupTables.etblLoanTypes
                sqltext = "FROM tblLoanTypes ORDER BY LoanTypeDescription"
                sqlcolumns = "LoanTypeUC,LoanTypeDescription"
                gexheaders = "Hidden_UC,Description"

            Case eLogicalLookupTables.etblNeighborhood
                ' The option buttons choose between every neighborhood, with a computed Location
                ' column, and only the neighborhoods of the city chosen in cmbCity.
                If optAllNeighborhoods.Checked Then
                    'shows all neighborhoods, including special purpose options like PO Box, Zip Code, etc
                    sqltext = "FROM tblNeighborhood N LEFT JOIN tblCity C ON N.CityUC_FK=C.CityUC LEFT JOIN tblState S ON C.StateUC_FK=S.StateUC ORDER BY Neighborhood"
                    ' Location is an expression, not a stored column, which is why AddingRecord
                    ' leaves it out of the INSERT.
                    sqlcolumns = "NeighborhoodUC,Neighborhood,S.State + ' - ' + C.City"
                    gexheaders = "Hidden_UC,Description,Location"
                Else
                    selectedid = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(Me.cmbCity)
                    If selectedid = "" Then
                        gexSelectedTable.Reset()
                        Exit Function
                    End If
                    sqltext = "FROM tblNeighborhood WHERE CityUC_FK=" & selectedid & " ORDER BY Neighborhood"
                    sqlcolumns = "NeighborhoodUC,Neighborhood"
                    gexheaders = "Hidden_UC,Description"
                End If
            Case eLogicalLookupTables.etblPriorities
                lblPriorities.Visible = True
                sqltext = "FROM tblPriorities ORDER BY PriorityOrder"
                sqlcolumns = "PriorityUC,Priority,PriorityOrder"
                ' Hidden_Order carries the order column that ConfirmOrder renumbers and that
                ' AddingRecord sets on new rows.
                gexheaders = "Hidden_UC,Description,Hidden_Order"

            Case eLogicalLookupTables.etblLookupInvestmentType
                sqltext = "FROM tblLookupInvestmentType ORDER BY LookupInvestmentTypeName"
                sqlcolumns = "LookupInvestmentTypeUC,LookupInvestmentTypeName"
                gexheaders = "Hidden_UC,Description"
            Case eLogicalLookupTables.etblLookupLenderClosingCost
                sqltext = "FROM tblLookupLenderClosingCost ORDER BY LookupLenderClosingCostName"
                sqlcolumns = "LookupLenderClosingCostUC,LookupLenderClosingCostName"
                gexheaders = "Hidden_UC,Description"
            Case eLogicalLookupTables.etblLookupLenderDocs
                sqltext = "FROM tblLookupLenderDocs ORDER BY LookupLenderDocsName"
                sqlcolumns = "LookupLenderDocsUC,LookupLenderDocsName"
                gexheaders = "Hidden_UC,Description"
            Case eLogicalLookupTables.etblLookupLenderIndex
                sqltext = "FROM tblLookupLenderIndex ORDER BY LookupLenderIndexName"
                sqlcolumns = "LookupLenderIndexUC,LookupLenderIndexName"
                gexheaders = "Hidden_UC,Description"
            Case eLogicalLookupTables.etblLookupLenderLoanTerm
                sqltext = "FROM tblLookupLenderLoanTerm ORDER BY LookupLenderLoanTermName"
                sqlcolumns = "LookupLenderLoanTermUC,LookupLenderLoanTermName"
                gexheaders = "Hidden_UC,Description"
            Case eLogicalLookupTables.etblLookupLenderType
                sqltext = "FROM tblLookupLenderType ORDER BY LookupLenderTypeName"
                sqlcolumns = "LookupLenderTypeUC,LookupLenderTypeName"
                gexheaders = "Hidden_UC,Description"
            Case eLogicalLookupTables.etblLookupTenantIndustry
                sqltext = "FROM tblLookupTenantIndustry ORDER BY LookupTenantIndustryName"
                sqlcolumns = "LookupTenantIndustryUC,LookupTenantIndustryName"
                gexheaders = "Hidden_UC,Description"
            Case eLogicalLookupTables.etblLookupTenantSpaceClassType
                sqltext = "FROM tblLookupTenantSpaceClassType ORDER BY LookupTenantSpaceClassTypeName"
                sqlcolumns = "LookupTenantSpaceClassTypeUC,LookupTenantSpaceClassTypeName"
                gexheaders = "Hidden_UC,Description"

            Case eLogicalLookupTables.etblPropertyClassification
                sqltext = "FROM tblPropertyClassification " & _
                "ORDER BY PropertyClassificationType"
                sqlcolumns = "PropertyClassificationUC,PropertyClassificationType,PropertyClassificationIsUnit,PropertyClassTypeUC_FK"
                gexheaders = "Hidden_UC,Description,Condo,Class Type"
            Case eLogicalLookupTables.etblPropertyFacade
                sqltext = "FROM tblPropFacade ORDER BY PropFacadeType"
                sqlcolumns = "PropFacadeUC,PropFacadeType"
                gexheaders = "Hidden_UC,Description"
            Case eLogicalLookupTables.etblPropertyHeat
                sqltext = "FROM tblPropHeat ORDER BY PropHeatDescription"
                sqlcolumns = "PropHeatUC,PropHeatDescription"
                gexheaders = "Hidden_UC,Description"
            Case eLogicalLookupTables.etblPropertySpaceType
                sqltext = "FROM tblPropSpaceType ORDER BY PropSpaceType"
                sqlcolumns = "PropSpaceTypeUC,PropSpaceType"
                gexheaders = "Hidden_UC,Description"
            Case eLogicalLookupTables.etblPropertyWaste
                sqltext = "FROM tblPropWaste ORDER BY PropWasteDescription"
                sqlcolumns = "PropWasteUC,PropWasteDescription"
                gexheaders = "Hidden_UC,Description"
            Case eLogicalLookupTables.etblPropertyWater
                sqltext = "FROM tblPropWater ORDER BY PropWaterDescription"
                sqlcolumns = "PropWaterUC,PropWaterDescription"
                gexheaders = "Hidden_UC,Description"
            Case eLogicalLookupTables.etblPropertyWaterHeat
                sqltext = "FROM tblPropWaterHeat ORDER BY PropWaterHeatDescription"
                sqlcolumns = "PropWaterHeatUC,PropWaterHeatDescription"
                gexheaders = "Hidden_UC,Description"

            Case eLogicalLookupTables.etblState
                ' tblState has no ORDER BY, so rows come in whatever order the database returns.
                sqltext = "FROM tblState"
                sqlcolumns = "StateUC,StateCode,State"
                gexheaders = "Hidden_UC,Initials,Name"
            Case eLogicalLookupTables.etblContactStatus
                ' Each status list filters tblStatus by its StatusType and sorts by StatusOrder,
                ' the column the move buttons edit.
                sqltext = "FROM tblStatus WHERE StatusType='Contact' ORDER BY StatusOrder"
                sqlcolumns = "StatusUC,StatusCode,StatusDescription,StatusOrder"
                gexheaders = "Hidden_UC,Code,Description,Hidden_Order"
            Case eLogicalLookupTables.etblFinancingDealStatus
                sqltext = "FROM tblStatus WHERE StatusType='FinancingDeal' ORDER BY StatusOrder"
                sqlcolumns = "StatusUC,StatusCode,StatusDescription,StatusOrder"
                gexheaders = "Hidden_UC,Code,Description,Hidden_Order"
            Case eLogicalLookupTables.etblBrokerageDealStatus
                sqltext = "FROM tblStatus WHERE StatusType='BrokerageDeal' ORDER BY StatusOrder"
                sqlcolumns = "StatusUC,StatusCode,StatusDescription,StatusOrder"
                gexheaders = "Hidden_UC,Code,Description,Hidden_Order"
            Case eLogicalLookupTables.etblLeasingDealStatus
                sqltext = "FROM tblStatus WHERE StatusType='LeasingDeal' ORDER BY StatusOrder"
                sqlcolumns = "StatusUC,StatusCode,StatusDescription,StatusOrder"
                gexheaders = "Hidden_UC,Code,Description,Hidden_Order"

            Case eLogicalLookupTables.etblZipList
                sqltext = "FROM tblZipList ORDER BY ZipListState, ZipListCity, ZipListZip"
                sqlcolumns = "ZipListUC,ZipListZip,ZipListCity,ZipListState,ZipListAreaCode,ZipListCountyFIPS,ZipListCounty"
                gexheaders = "Hidden_UC,Zip,City,State,Area Code,County FIPS,County"

            Case eLogicalLookupTables.etblExpenseTypes
                sqltext = "FROM tblExpenseTypes ORDER BY ExpenseTypeName"
                sqlcolumns = "ExpenseTypeUC,ExpenseTypeName"
                gexheaders = "Hidden_UC,Expense Type Name"

            Case eLogicalLookupTables.etblAddIncome
                sqltext = "FROM tblIncomeTypes ORDER BY IncomeTypeName"
                sqlcolumns = "IncomeTypeUC,IncomeTypeName"
                gexheaders = "Hidden_UC,Income Type Name"

            Case eLogicalLookupTables.etblProcessSchedule

                sqltext = "FROM tblProcSchedTypes"
                sqlcolumns = "ProcSchedUC,ProcSchedTypeEvent"
                gexheaders = "Hidden_UC,Proc. Schedule Event"

            Case eLogicalLookupTables.etblAmort

                sqltext = "FROM tblAmort"
                sqlcolumns = "AmortUC, Amort"
                gexheaders = "Hidden_UC, Amorts"

            Case eLogicalLookupTables.etblTerm
                sqltext = "FROM tblTerm"
                sqlcolumns = "TermUC, Term"
                gexheaders = "Hidden_UC, Terms"

            Case eLogicalLookupTables.etblOptions

                sqltext = "FROM tblOptions"
                sqlcolumns = "OptionUC, OptionName"
                gexheaders = "Hidden_UC, Option"

            Case eLogicalLookupTables.etblPrePaymentPenalty
                sqltext = "FROM tblPrePaymentPenalty"
                sqlcolumns = "PrePaymentPenaltyUC, PrePaymentPenalty"
                gexheaders = "Hidden_UC,PrePaymentPenalty"
            Case eLogicalLookupTables.etblIndexes
                sqltext = "FROM tblIndexes"
                sqlcolumns = "IndexUC, IndexName"
                gexheaders = "Hidden_UC, Index"

            Case eLogicalLookupTables.etblSalespeopleTypes
                sqltext = "FROM tblSalespeopleTypes"
                sqlcolumns = "SalespeopleTypeUC, SalespeopleTypeDescription"
                gexheaders = "Hidden_UC, Description"

            Case eLogicalLookupTables.etblLeadStatus
                sqltext = "FROM tblStatus WHERE StatusType='Lead' ORDER BY StatusOrder"
                sqlcolumns = "StatusUC,StatusCode,StatusDescription,StatusOrder"
                gexheaders = "Hidden_UC,Code,Description,Hidden_Order"

            Case eLogicalLookupTables.etblLeadResponseStatus
                sqltext = "FROM tblLeadResponseStatus"
                sqlcolumns = "LeadResponseStatusUC, LeadResponseStatus, LeadResponseStatusShowForFollowUp, LeadResponseStatusShowForReturn"
                gexheaders = "Hidden_UC,Description, Follow Up Status, Return Status"

            Case eLogicalLookupTables.etblDivision
                sqltext = "FROM tblDivision ORDER  BY DivisionType"
                sqlcolumns = "DivisionUC, DivisionType"
                gexheaders = "Hidden_UC,Division"

        End Select

        ' Remembers the selected key before the refill. This is only possible once a table has
        ' been loaded, since datatable is Nothing before that.
        If keepselected = True And Not datatable Is Nothing Then
            selecteduc = GetSelectedCellValue(gexSelectedTable, "Hidden_UC", True, True)
        End If


        ' datatable is replaced here. Every handler afterwards reads captions, data types and the
        ' Hidden_MarkToSave column from this new table.
        datatable = FillGridExWithSqlSpecial(gexSelectedTable, sqlcolumns, gexheaders, sqltext, True, True, True, False, True, True, True, True, True)

        ' Reselects the remembered row, so reloads after an edit, a default change or a move leave
        ' the same record selected.
        If keepselected = True And selecteduc <> "" Then SetGridExSelection(gexSelectedTable, "Hidden_UC", selecteduc)

        ' Editing and adding are allowed for the whole grid. Per-row and per-column limits are
        ' enforced in EditingCell, UpdatingCell and AddingRecord.
        gexSelectedTable.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        gexSelectedTable.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True

        ' Locking must follow the fill because it writes into the new datatable.
        SetNonEditableRecords(tbl)

        'shade the non-editable entries
        Dim gexe As New Janus.Windows.GridEX.GridEXFormatCondition(gexSelectedTable.RootTable.Columns("Hidden_MarkToSave"), Janus.Windows.GridEX.ConditionOperator.Equal, True)
        gexe.FormatStyle.ForeColor = Color.Gray
        gexSelectedTable.RootTable.FormatConditions.Add(gexe)

        ' Class Type shows names for stored keys through a value list. For property
        ' classifications the Condo bit gets a Yes/No list and is shown as a checkbox, so toggling
        ' it goes through CellValueChanged.
        Select Case tbl
            Case eLogicalLookupTables.etblPropertyClassification
                sqltext = "SELECT PropClassTypeUC AS Value, PropClassTypeName AS Display FROM tblPropertyClassType ORDER BY PropClassTypeName"
                TalneVio.Global.Functions.GridEx.FillGridExValueList(gexSelectedTable, sqltext, "Class Type", False)
                sqltext = "SELECT Cast(1 AS BIT) AS Value, 'Yes' AS Display UNION SELECT Cast(0 AS BIT) AS Value, 'No' AS Display ORDER BY 1 DESC"
                TalneVio.Global.Functions.GridEx.FillGridExValueList(gexSelectedTable, sqltext, "Condo", False)
                gexSelectedTable.RootTable.Columns("Condo").ColumnType = Janus.Windows.GridEX.ColumnType.Text
                gexSelectedTable.RootTable.Columns("Condo").EditType = Janus.Windows.GridEX.EditType.CheckBox
                gexSelectedTable.Refresh()
            Case eLogicalLookupTables.etblABookEntryType
                sqltext = "SELECT ABookClassTypeUC AS Value, ABookClassTypeName AS Display FROM tblABookClassType ORDER BY ABookClassTypeName"
                TalneVio.Global.Functions.GridEx.FillGridExValueList(gexSelectedTable, sqltext, "Class Type", False)
                gexSelectedTable.Refresh()
        End Select

        ' Only tables with an order column show the move controls. Without them the grid is
        ' widened from 392 to 420 to take the space.
        If GetTableOrderField(tbl) = "" Then
            lblMove.Visible = False
            cmdMoveUp.Visible = False
            cmdMoveDown.Visible = False
            gexSelectedTable.Width = 420
        Else
            ' Renumbers the order column to 1..n before the buttons are used, since the move
            ' handlers compute new order values from row positions.
            ConfirmOrder()
            lblMove.Visible = True
            cmdMoveUp.Visible = True
            cmdMoveDown.Visible = True
            gexSelectedTable.Width = 392
        End If

        Return True

    End Function

    ''' <summary>
    ''' Deletes the selected record from the real table unless one of several refusals applies. The
    ''' last property classification or entry type cannot be removed, and neither can an entry type
    ''' flagged as class default or the default location type. An entry that CheckIfInUse finds
    ''' referenced, or the last lead status, is also kept.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim tablename, idcolumn, idvalue, sqlDelete As String

        tablename = GetTableRealName(selectedtable)
        ' The caption of Hidden_UC is the SQL key column, for example BoroughCode for boroughs.
        idcolumn = datatable.Columns("Hidden_UC").Caption
        idvalue = GetSelectedCellValue(gexSelectedTable, "Hidden_UC", True, True)

        Select Case selectedtable
            Case eLogicalLookupTables.etblPropertyClassification
                ' With one row left in either of these tables, the delete stops here.
                If gexSelectedTable.RowCount = 1 Then
                    StandardError("The item selected is the last entry on the list and can not be deleted.", "Can Not Delete")
                    Exit Sub
                End If
            Case eLogicalLookupTables.etblABookEntryType
                If gexSelectedTable.RowCount = 1 Then
                    StandardError("The item selected is the last entry on the list and can not be deleted.", "Can Not Delete")
                    Exit Sub
                End If
                ' For entry types the Default column is the ABookClassDefault flag; the class
                ' default must be moved to another entry before this one can go.
                If LCase(GetSelectedCellValue(gexSelectedTable, "Default", True, True)) = "true" Then
                    StandardError("The item selected is the 'Class Default' and can not be deleted." & vbCrLf & "To delete, you must first select a different entry type as the 'Class Default'.", "Can Not Delete")
                    Exit Sub
                End If
            Case eLogicalLookupTables.etblABookLocationType
                If LCase(GetSelectedCellValue(gexSelectedTable, "Default", True, True)) = "true" Then
                    StandardError("The item selected is the 'Default' Location Type and can not be deleted." & vbCrLf & "To delete, you must first select a different location type as the 'Default'.", "Can Not Delete")
                    Exit Sub
                End If
        End Select

        ' In-use is tested before the last-entry rule, so an in-use entry reports that reason
        ' first.
        If CheckIfInUse(selectedtable, idvalue) Then
            StandardError("The item selected is in use and can not be deleted.", "Can Not Delete")
        ElseIf CheckIfAllDeleted(selectedtable, idvalue) Then
            StandardError("You cannot delete all entries in this category.", "Can Not Delete")
        Else
            ' The DELETE uses the real table name and the key column caption.
            sqlDelete = "DELETE FROM " & tablename & " WHERE " & idcolumn & "="
            ' Text keys are quoted with apostrophes doubled by SQLFormat.Apostrophe; numeric keys
            ' are written as they are.
            If datatable.Columns("Hidden_UC").DataType Is System.Type.GetType("System.String") Then
                sqlDelete = sqlDelete & "'" & SQLFormat.Apostrophe(idvalue) & "'"
            Else
                sqlDelete = sqlDelete & idvalue
            End If
            ExecuteSql(sqlDelete)
            ' After the database delete, the grid row is removed locally instead of reloading the
            ' table.
            GetSelectedRow(gexSelectedTable, False).DataRow.delete()
            gexSelectedTable.Refetch()

        End If

    End Sub

    ''' <summary>
    ''' Validates a new grid row and inserts it. Each grid column is checked in turn: coluc is the
    ''' grid key and colorig the SQL column from the datatable caption. Columns that pass add
    ''' colorig to fieldlist and a formatted value to valuelist. Hidden markers and the computed
    ''' Location are skipped; non-boolean values must be filled and, unless allowed, unique, and a
    ''' failing column cancels the add with focus on that cell. The extras from
    ''' TableAddSpecificFieldValueInfo are then appended and the INSERT runs.
    ''' </summary>
    Private Sub gexSelectedTable_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gexSelectedTable.AddingRecord

        Dim fieldlist, valuelist, hiddeninfo As String
        Dim continuerecord, isidentity As Boolean
        Dim colorig, coluc, sqltext, tablename, idcolnameorig, stringcode As String
        Dim dt As DataTable

        tablename = GetTableRealName(selectedtable)
        idcolnameorig = datatable.Columns("Hidden_UC").Caption

        For c = 0 To gexSelectedTable.RootTable.Columns.Count - 1
            continuerecord = True

            colorig = datatable.Columns(gexSelectedTable.RootTable.Columns(c).Key).Caption
            coluc = gexSelectedTable.RootTable.Columns(c).Key
            stringcode = GetTableStringCode(selectedtable)

            ' The key column is handled one of three ways. Identity tables leave it to the
            ' database, and code-keyed tables take it from the Code column later in the loop. The
            ' rest get a new code from GetNextUniqueCode, written into the grid so later updates
            ' and deletes of the new row can find it.
            If coluc = "Hidden_UC" Then
                'This is for newly added codes which use unique codes, such as City, Zip, Account Number
                isidentity = TableUsesIdentity(selectedtable)
                If isidentity = True Then   'this table generates the UC for you
                    continuerecord = False
                ElseIf stringcode <> "" Then
                    continuerecord = False
                Else
                    hiddeninfo = GetNextUniqueCode(tablename, idcolnameorig, "")
                    TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSelectedTable, coluc, hiddeninfo, True, False)
                End If
            ElseIf coluc = "Location" And selectedtable = eLogicalLookupTables.etblNeighborhood Then
                'don't add a location to city, that's controlled in the combo
                continuerecord = False
            ElseIf coluc = "Hidden_MarkToSave" Then
                'don't add hidden markers for record delete for new record
                continuerecord = False
            ElseIf coluc = "Hidden_Order" Then
                'add order value
                hiddeninfo = gexSelectedTable.RowCount + 1
                ' The new row's order is one past the current row count: with 3 rows it stores 4.
                ' ConfirmOrder renumbers on the next load if this leaves a gap.
                TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSelectedTable, coluc, hiddeninfo, True, False)
            Else
                'If the row is not a nullable field and is not an identity field then the user must fill it in
                hiddeninfo = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexSelectedTable, coluc, True, False)

                'Cancel adding a record from being empty, if the user doesn't want to enter the value, don't add the record
                If gexSelectedTable.RootTable.Columns(c).Type IsNot System.Type.GetType("System.Boolean") Then
                    If hiddeninfo = "" Then
                        StandardMissingInfo("You must enter a value for '" & coluc & "'!")
                        e.Cancel = True
                        gexSelectedTable.Focus()
                        gexSelectedTable.Col = gexSelectedTable.RootTable.Columns(coluc).Position
                        gexSelectedTable.SelectCurrentCellText()
                        Exit Sub
                    End If

                    If Not ColumnIsDuplicateAllowed(selectedtable, colorig) Then
                        ' Searches the grid's same column for the value, passing the current row
                        ' number, and cancels on a match.
                        If FindInGridex(gexSelectedTable, coluc, hiddeninfo, GetSelectedCellRowNum(gexSelectedTable), False, False) = True Then
                            DuplicateInfo("The " & coluc & " '" & hiddeninfo & "' already exists in the table.  Please correct.")
                            gexSelectedTable.Col = gexSelectedTable.RootTable.Columns(coluc).Position
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End If

                ' For code-keyed tables the typed code is also copied into Hidden_UC, which has no
                ' value of its own.
                If datatable.Columns(coluc).Caption = stringcode Then
                    TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSelectedTable, "Hidden_UC", hiddeninfo, True, False)
                End If

            End If

            ' Only columns still marked to continue reach the INSERT lists.
            If continuerecord = True Then
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & colorig
                valuelist = valuelist & IIf(valuelist = "", "", ",")
                ' Values are formatted by the datatable column type: text is quoted with
                ' apostrophes doubled, booleans become 1 or 0, and other types go through
                ' FormatSqlNumber.
                If datatable.Columns(coluc).DataType Is System.Type.GetType("System.String") Then
                    valuelist = valuelist & "'" & SQLFormat.Apostrophe(hiddeninfo) & "'"
                ElseIf datatable.Columns(coluc).DataType Is System.Type.GetType("System.Boolean") Then
                    valuelist = valuelist & IIf(LCase(hiddeninfo) = "true", "1", "0")
                    ' A blank checkbox is saved as 0 and set to false in the grid, so the row
                    ' shows what was stored.
                    If hiddeninfo = "" Then
                        TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSelectedTable, coluc, "false", True, False)
                    End If
                Else
                    valuelist = valuelist & FormatSqlNumber(hiddeninfo, datatable.Columns(coluc).DataType)
                End If
            End If
        Next

        ' The extras are appended after the grid columns, so they come last in both lists.
        Call TableAddSpecificFieldValueInfo(selectedtable, fieldlist, valuelist)

        If isidentity = True Then
            'add a new record and retrieve the unique code
            sqltext = "INSERT INTO " & tablename & "(" & fieldlist & ") VALUES(" & valuelist & ");SELECT @@Identity"
            ' The batch inserts and then selects @@Identity, so the first cell of the first
            ' returned row is the key the database assigned. It is written into Hidden_UC.
            dt = GetDataTable(sqltext, False)
            If dt.Rows.Count > 0 Then
                TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSelectedTable, "Hidden_UC", dt.Rows(0).Item(0), True, False)
            End If
        Else
            'add a new record without getting any unique id back
            sqltext = "INSERT INTO " & tablename & "(" & fieldlist & ") VALUES(" & valuelist & ")"
            ExecuteSql(sqltext)

            ' A new entry or location type checked as Default becomes the only default: per class
            ' for entry types, across the table for location types. The table is then reloaded
            ' with the row kept selected, so the other rows show their cleared flags.
            Select Case selectedtable
                Case eLogicalLookupTables.etblABookEntryType
                    'Updates the entry types on more than just a entrytype table value default
                    '-if a class type is flagged as default then a sync of outlook categories is required which is brought in upon updating of class type
                    If LCase(GetSelectedCellValue(gexSelectedTable, "Default", True, True)) = "true" Then
                        SaveClassDefault(Val(GetSelectedCellValue(gexSelectedTable, "Class Type", True, False)), GetSelectedCellValue(gexSelectedTable, "Hidden_UC", True, True))
                        LoadTable(selectedtable, True)
                    End If
                    '-if an entrytype is already a classdefault then a sync of outlook categories is required which is brought in upon the updating update to the ClassTypeUC
                Case eLogicalLookupTables.etblABookLocationType
                    'Updates the Location Type in more than just the locationtypes table
                    If LCase(GetSelectedCellValue(gexSelectedTable, "Default", True, True)) = "true" Then
                        SaveDefaultLocationType(GetSelectedCellValue(gexSelectedTable, "Hidden_UC", True, True))
                        LoadTable(selectedtable, True)
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Validates and saves a typed cell change before it is committed; checkbox clicks on boolean
    ''' columns are left to CellValueChanged. An unchanged value is accepted without a write, a
    ''' blank one is refused, and duplicates are refused unless allowed. Text is reformatted by
    ''' CustomFormatColumnValue, and an existing row is updated at once with an UPDATE on the
    ''' column's SQL name. On the new-record row nothing is written here; AddingRecord inserts it.
    ''' </summary>
    Private Sub gexSelectedTable_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles gexSelectedTable.UpdatingCell
        Dim sqlupdate, tablename, idcolname, idvalue, newcolname As String
        Dim markedtodelete As String
        Dim answer As MsgBoxResult

        If gexSelectedTable.RootTable.Columns(gexSelectedTable.Col).Type Is System.Type.GetType("System.Boolean") And e.Column.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox Then
            'do nothing because the checkbox is clicked
        Else
            ' Appending an empty string turns a Nothing or DBNull value into empty text, so an
            ' empty cell and an empty string compare as equal.
            If e.Value & "" = e.InitialValue & "" Then
                e.Value = e.InitialValue
                Exit Sub
            ElseIf e.Value & "" = "" Then
                MissingInfo("a value")
                e.Value = e.InitialValue
                e.Cancel = True
                Exit Sub
            End If

            ' newcolname is the SQL column behind the grid key; it feeds the duplicate rule, the
            ' formatting rule and the UPDATE.
            newcolname = datatable.Columns(e.Column.Key).Caption
            If Not ColumnIsDuplicateAllowed(selectedtable, newcolname) Then
                If FindInGridex(gexSelectedTable, e.Column.Key, e.Value & "", GetSelectedCellRowNum(gexSelectedTable), False, False) = True Then
                    DuplicateInfo("The " & e.Column.Key & " '" & e.Value & "' already exists in the table.  Please correct.")
                    e.Value = e.InitialValue
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' The class type of the entry type flagged as class default is fixed, since each class
            ' must keep a default. Another default must be chosen first.
            If selectedtable = eLogicalLookupTables.etblABookEntryType Then
                If LCase(e.Column.Key) = "class type" Then
                    '  Do not allow change of entry type for class default entry type
                    markedtodelete = GetSelectedCellValue(gexSelectedTable, "Default", True, True)
                    If LCase(markedtodelete) = "true" Then
                        StandardError("You can not change the class type of the class default - please selected another class default first.", "Can Not Edit")
                        e.Value = e.InitialValue
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If

            ' Only text values are reformatted, judged by the type of the new value, so 'ny' typed
            ' as a state code is saved as 'NY'.
            If e.Value.GetType() Is System.Type.GetType("System.String") Then

                e.Value = CustomFormatColumnValue(selectedtable, newcolname, e.InitialValue & "", e.Value & "")
            End If

            ' Row type 0 is an existing record and 1 is the new-record row.
            Select Case GetSelectedRowType(gexSelectedTable)

                Case 0
                    'do an update to existing record
                    tablename = GetTableRealName(selectedtable)
                    idcolname = datatable.Columns("Hidden_UC").Caption
                    idvalue = GetSelectedCellValue(gexSelectedTable, "Hidden_UC", True, True)
                    ' If the record is referenced elsewhere, changing its key column is refused
                    ' outright, and changing any other column needs a Yes from Edit; otherwise the
                    ' value reverts.
                    If CheckIfInUse(selectedtable, idvalue) Then
                        ' Captions are compared, not grid keys, so editing the Code column of a
                        ' code-keyed table counts as editing the key. For boroughs, both Hidden_UC
                        ' and Code have the caption BoroughCode.
                        If LCase(datatable.Columns("Hidden_UC").Caption) = LCase(datatable.Columns(e.Column.Key).Caption) Then
                            ' Column 1 of datatable is the first column after the key, used to
                            ' name the record in the message.
                            StandardError("'" & GetSelectedCellValue(gexSelectedTable, datatable.Columns(1).ColumnName, True, True) & "' selected is in use and can not be edited.", "Can Not Edit")
                            e.Value = e.InitialValue
                            Exit Sub
                        Else
                            answer = Edit("'" & GetSelectedCellValue(gexSelectedTable, datatable.Columns(1).ColumnName, True, True) & "' is in use.")
                            If answer <> vbYes Then
                                e.Value = e.InitialValue
                                Exit Sub
                            End If
                        End If
                    End If

                    ' The UPDATE targets only the selected record, keyed by its Hidden_UC value,
                    ' which is quoted when the key is text.
                    sqlupdate = "UPDATE " & tablename & " SET " & newcolname & "="
                    If datatable.Columns(e.Column.Key).DataType Is System.Type.GetType("System.String") Then
                        sqlupdate = sqlupdate & "'" & SQLFormat.Apostrophe(e.Value) & "'"
                    ElseIf datatable.Columns(e.Column.Key).DataType Is System.Type.GetType("System.Boolean") Then
                        ' Booleans are written as 1 or 0; a blank is treated as false and the grid
                        ' cell is set to match.
                        sqlupdate = sqlupdate & IIf(LCase(e.Value & "") = "true", "1", "0")
                        If e.Value & "" = "" Then
                            TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSelectedTable, e.Column.Key, "false", True, False)
                        End If
                    Else
                        sqlupdate = sqlupdate & FormatSqlNumber(e.Value, datatable.Columns(e.Column.Key).DataType)
                    End If
                    sqlupdate = sqlupdate & " WHERE " & idcolname & "="
                    If datatable.Columns("Hidden_UC").DataType Is System.Type.GetType("System.String") Then
                        sqlupdate = sqlupdate & "'" & SQLFormat.Apostrophe(idvalue) & "'"
                    Else
                        sqlupdate = sqlupdate & idvalue
                    End If

                    ExecuteSql(sqlupdate)
                    ' When the edited column is the table's code key, Hidden_UC follows the new
                    ' value so later updates and deletes use the new key.
                    If newcolname = GetTableStringCode(selectedtable) Then
                        TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSelectedTable, "Hidden_UC", e.Value, True, False)
                    End If

                Case 1
                    'add a new record
                    If e.Value & "" <> "" And selectedtable = eLogicalLookupTables.etblABookEntryType And e.Column.Key = "Description" Then
                        ' Entering a description on a new entry type fills a blank Code with a
                        ' code derived from it, which the user may still change.
                        If GetSelectedCellValue(gexSelectedTable, "Code", True, True) = "" Then
                            'will auto generate the code based on the desc but will allow user to change to any Unique Code
                            TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSelectedTable, "Code", GetUniqueEntryTypeCodeFromDescription(e.Value), True, False)
                        End If
                    End If

            End Select

            ' Choosing the unit class type for a property classification clears its condo flag.
            ' For a new row idvalue is unset, so Val gives 0 and only the grid cell is cleared.
            ' For an existing row the database is updated too.
            If selectedtable = eLogicalLookupTables.etblPropertyClassification And e.Column.Key = "Class Type" AndAlso e.Value = FenriLio.Enums.ePropClassType.eUnit Then
                'clear the condo flag for the unit class type
                If Val(idvalue) <> 0 Then
                    sqlupdate = "UPDATE tblPropertyClassification SET PropertyClassificationIsUnit=0 WHERE " & idcolname & "=" & idvalue
                    ExecuteSql(sqlupdate)
                End If
                TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSelectedTable, "Condo", "false", True, False)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Turns a value into SQL number text for its column type. Convert.ChangeType parses it with
    ''' the current culture and the result is written with the invariant culture. So a comma-decimal
    ''' locale's '2,5' for a Decimal column becomes '2.5'. Text that does not convert throws from
    ''' ChangeType.
    ''' </summary>
    Private Function FormatSqlNumber(ByVal value As Object, ByVal columntype As System.Type) As String
        Return Convert.ToString(Convert.ChangeType(value, columntype), System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Builds a Code for a new entry type from its description, one that no other grid row has in
    ''' the Code column. The description is cut to 15 characters. While the candidate is taken, a
    ''' counter starting at 2 is appended as '-n', after dropping the last two characters when the
    ''' cut text is longer than 13. Example: 'Residential Buyers' becomes 'Residential Buy', then
    ''' 'Residential B-2', then 'Residential B-3'; a short 'Home' becomes 'Home-2', then 'Home-3'.
    ''' </summary>
    Private Function GetUniqueEntryTypeCodeFromDescription(ByVal desc As String) As String
        Dim entrycounter As Integer = 1
        desc = Microsoft.VisualBasic.Left(desc, 15)
        Dim desclen = Len(desc)
        While TalneVio.Global.Functions.GridEx.FindInGridex(gexSelectedTable, "Code", desc, GetSelectedCellRowNum(gexSelectedTable), False, False) = True
            entrycounter = entrycounter + 1
            desc = Microsoft.VisualBasic.Left(desc, IIf(desclen > 13, desclen - 2, desclen)) & "-" & entrycounter
        End While

        Return desc
    End Function

    ''' <summary>
    ''' Lists columns that stay editable on rows locked by SetNonEditableRecords. Only the location
    ''' type Default column does, so a protected location type can still be made the default; all
    ''' others return False.
    ''' </summary>
    Private Function ColumnIsEditableOverride(ByVal tbl As eLogicalLookupTables, ByVal columnname As String) As Boolean

        Select Case tbl
            Case eLogicalLookupTables.etblABookLocationType
                Select Case columnname
                    Case "ABookLocationDefault"
                        Return True
                End Select
        End Select

    End Function

    ''' <summary>
    ''' Cancels an edit before it starts in three cases. Locked rows are refused unless
    ''' ColumnIsEditableOverride allows the column. A column captioned Location is refused while the
    ''' by-location option is checked. Condo is refused when the property classification's class
    ''' type is the unit type, whose condo flag UpdatingCell clears.
    ''' </summary>
    Private Sub gexSelectedTable_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexSelectedTable.EditingCell
        Dim colselectedtable As String

        colselectedtable = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexSelectedTable, "Hidden_MarkToSave", True, True)
        If LCase(colselectedtable) = "true" And Not ColumnIsEditableOverride(selectedtable, datatable.Columns(e.Column.Key).Caption) Then
            e.Cancel = True
        ElseIf frameNeighborhoodChoice.Visible = True And optNeighborhoodsByLocation.Checked = True And e.Column.Caption = "Location" Then
            e.Cancel = True
        ElseIf selectedtable = eLogicalLookupTables.etblPropertyClassification Then
            If e.Column.Key = "Condo" And Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexSelectedTable, "Class Type", True, False)) = FenriLio.Enums.ePropClassType.eUnit Then
                e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves checkbox changes on existing rows as soon as they are clicked, since UpdatingCell
    ''' skips them. The location type Default can only be turned on, which makes it the sole
    ''' default. The entry type class Default needs a class type, can only be turned off while
    ''' another row of that class stays default, and when turned on becomes the class's sole
    ''' default. Other checkboxes ask for confirmation on in-use rows, then write 1 or 0 and reload.
    ''' </summary>
    Private Sub gexSelectedTable_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexSelectedTable.CellValueChanged
        ' Static, so it survives between calls. It is set while this handler resets a checkbox
        ' itself, because that reset raises this event again and must be ignored.
        Static updatingbooleancheckbox As Boolean
        Dim sqlupdate, tablename, oldcolname, idcolname, idvalue, classtypeuc, selectedtablecolumncheck As String
        Dim answer As MsgBoxResult


        ' Only boolean columns are handled, and nothing while a reset is in progress.
        If updatingbooleancheckbox Or gexSelectedTable.RootTable.Columns(gexSelectedTable.Col).Type IsNot System.Type.GetType("System.Boolean") Then Exit Sub

        oldcolname = datatable.Columns(e.Column.Key).Caption

        Select Case GetSelectedRowType(gexSelectedTable)
            Case 0
                'do an update to existing record
                tablename = GetTableRealName(selectedtable)
                idcolname = datatable.Columns("Hidden_UC").Caption
                idvalue = GetSelectedCellValue(gexSelectedTable, "Hidden_UC", True, True)

                ' UpdateData commits the click, so reading the cell afterwards returns its new
                ' value.
                gexSelectedTable.UpdateData()
                selectedtablecolumncheck = GetSelectedCellValue(gexSelectedTable, gexSelectedTable.RootTable.Columns(gexSelectedTable.Col).Key, True, True)

                'Checks boolean options:
                'Location Default
                'Class Type Default - auto-sets all other defaults of the same class type as 'false'
                If selectedtable = eLogicalLookupTables.etblABookLocationType And LCase(oldcolname) = "abooklocationdefault" Then
                    ' Unchecking the current default is refused and the box is checked again, so
                    ' one location type stays default.
                    If LCase(selectedtablecolumncheck) = "false" Then
                        StandardError("One location type must be selected as the default.  To change the default, please select another one!", "Invalid")
                        updatingbooleancheckbox = True
                        TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSelectedTable, "Default", "true", True, False)
                        gexSelectedTable.UpdateData()
                        updatingbooleancheckbox = False
                    Else
                        SaveDefaultLocationType(idvalue)
                        LoadTable(selectedtable, True)
                    End If
                ElseIf selectedtable = eLogicalLookupTables.etblABookEntryType And LCase(oldcolname) = "abookclassdefault" Then
                    classtypeuc = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexSelectedTable, "Class Type", True, False)
                    ' A class default needs a class type. Without one, a newly checked box is
                    ' unchecked and focus moves to Class Type.
                    If Val(classtypeuc) = 0 Then
                        If LCase(selectedtablecolumncheck) = "true" Then
                            StandardError("Before selecting 'Default', please enter the 'Class Type.'", "TalneVio")
                            updatingbooleancheckbox = True
                            TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSelectedTable, "Default", "false", True, False)
                            gexSelectedTable.UpdateData()
                            updatingbooleancheckbox = False
                            gexSelectedTable.Col = gexSelectedTable.RootTable.Columns("Class Type").Position
                        End If
                    Else
                        If LCase(selectedtablecolumncheck) = "false" Then
                            ' Scans the grid, where this row is now unchecked, for another default
                            ' of the same class; with none, the box is checked again.
                            If Not IsClassDefaultInTable(Val(classtypeuc)) Then
                                StandardError("One entry type must be selected as the default for each class type.  To change the default, please select another one!", "Invalid")
                                updatingbooleancheckbox = True
                                TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSelectedTable, "Default", "true", True, False)
                                gexSelectedTable.UpdateData()
                                updatingbooleancheckbox = False
                            End If
                        Else
                            ' Checking makes this entry the default of its class and clears the
                            ' others, then reloads so they show unchecked.
                            SaveClassDefault(Val(classtypeuc), idvalue)
                            LoadTable(selectedtable, True)
                        End If
                    End If
                ElseIf e.Column.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox Then
                    'all other checkboxes
                    If CheckIfInUse(selectedtable, idvalue) Then
                        answer = Edit("'" & GetSelectedCellValue(gexSelectedTable, datatable.Columns(1).ColumnName, True, True) & "' is in use.")
                        If answer <> vbYes Then
                            updatingbooleancheckbox = True
                            ' Answering anything but Yes flips the box back to its previous state.
                            TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSelectedTable, gexSelectedTable.RootTable.Columns(gexSelectedTable.Col).Key, Not CBool(selectedtablecolumncheck), True, False)
                            gexSelectedTable.UpdateData()
                            updatingbooleancheckbox = False
                            Exit Sub
                        End If
                    End If

                    sqlupdate = "UPDATE " & tablename & " SET " & oldcolname & "="
                    ' The cell text 'true' is written as 1 and anything else as 0.
                    sqlupdate = sqlupdate & IIf(LCase(selectedtablecolumncheck) = "true", "1", "0")
                    sqlupdate = sqlupdate & " WHERE " & idcolname & "="
                    If datatable.Columns("Hidden_UC").DataType Is System.Type.GetType("System.String") Then
                        sqlupdate = sqlupdate & "'" & SQLFormat.Apostrophe(idvalue) & "'"
                    Else
                        sqlupdate = sqlupdate & idvalue
                    End If

                    ExecuteSql(sqlupdate)
                    LoadTable(selectedtable, True)

                End If

        End Select

    End Sub

    ''' <summary>
    ''' True when any grid row has Default checked and a Class Type equal to classtypeuc. An empty
    ''' grid returns False at once.
    ''' </summary>
    Private Function IsClassDefaultInTable(ByVal classtypeuc As Long) As Boolean

        If gexSelectedTable.RowCount = 0 Then Exit Function

        For c = 0 To gexSelectedTable.RowCount - 1
            If LCase(gexSelectedTable.GetRow(c).Cells("default").Value & "") = "true" And Val(gexSelectedTable.GetRow(c).Cells("class type").Value & "") = classtypeuc Then
                'notice hidden code for class is called default (not hidden_default)
                IsClassDefaultInTable = True
            End If
        Next
    End Function

    ''' <summary>
    ''' Names the column that holds display order: status tables use StatusOrder and priorities use
    ''' PriorityOrder. Any other table returns an unset string, which LoadTable takes as no ordering
    ''' and hides the move controls.
    ''' </summary>
    Private Function GetTableOrderField(ByVal tbl As eLogicalLookupTables) As String
        Select Case tbl
            Case eLogicalLookupTables.etblBrokerageDealStatus
                Return "StatusOrder"
            Case eLogicalLookupTables.etblContactStatus
                Return "StatusOrder"
            Case eLogicalLookupTables.etblFinancingDealStatus
                Return "StatusOrder"
            Case eLogicalLookupTables.etblLeasingDealStatus
                Return "StatusOrder"
            Case eLogicalLookupTables.etblPriorities
                Return "PriorityOrder"
            Case eLogicalLookupTables.etblLeadStatus
                Return "StatusOrder"
        End Select
    End Function

    ''' <summary>
    ''' Swaps the selected row with the one above it in the order column. Rows are zero-based while
    ''' order values start at 1, and ConfirmOrder has set order = row + 1. So the row above gets the
    ''' selected row's value and the selected row gets the one above's. Example: selecting row 2
    ''' (order 3) sets the row above to 3 and the selected row to 2. The table is reloaded with the
    ''' row kept selected.
    ''' </summary>
    Private Sub cmdMoveUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdMoveUp.Click
        Dim tablename As String
        Dim idvalue As String
        Dim idcolname As String
        Dim ordcolname As String
        Dim oldnextvalue As String
        Dim ordvalue As String
        Dim ordnextvalue As String
        Dim sqlcover As String = ""

        idvalue = GetSelectedCellValue(gexSelectedTable, "Hidden_UC", True, True)
        ' ordvalue and ordnextvalue are strings; VB's + converts them to numbers, so '2' + 1
        ' stores '3'.
        ordvalue = gexSelectedTable.Row
        tablename = GetTableRealName(selectedtable)
        idcolname = datatable.Columns("Hidden_UC").Caption
        ordcolname = GetTableOrderField(selectedtable)
        ' The neighbor's key is read from its Hidden_UC cell text.
        oldnextvalue = gexSelectedTable.GetRow(gexSelectedTable.Row - 1).Cells("Hidden_UC").Text
        ordnextvalue = gexSelectedTable.Row - 1

        ordvalue = ordvalue + 1
        ordnextvalue = ordnextvalue + 1

        sqlcover = "UPDATE " & tablename & " SET " & ordcolname & "=" & ordvalue
        sqlcover = sqlcover & " WHERE " & idcolname & "="
        If datatable.Columns("Hidden_UC").DataType Is System.Type.GetType("System.String") Then
            sqlcover = sqlcover & "'" & SQLFormat.Apostrophe(oldnextvalue) & "'"
        Else
            sqlcover = sqlcover & oldnextvalue
        End If
        ExecuteSql(sqlcover)

        sqlcover = "UPDATE " & tablename & " SET " & ordcolname & "=" & ordnextvalue
        sqlcover = sqlcover & " WHERE " & idcolname & "="
        If datatable.Columns("Hidden_UC").DataType Is System.Type.GetType("System.String") Then
            sqlcover = sqlcover & "'" & SQLFormat.Apostrophe(idvalue) & "'"
        Else
            sqlcover = sqlcover & idvalue
        End If
        ExecuteSql(sqlcover)

        LoadTable(selectedtable, True)

    End Sub

    ''' <summary>
    ''' Mirror of cmdMoveUp_Click for the row below. Selecting row 0 (order 1) sets the row below to
    ''' 1 and the selected row to 2, then reloads keeping the selection. SelectionChanged disables
    ''' the button on the last row.
    ''' </summary>
    Private Sub cmdMoveDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdMoveDown.Click
        Dim tablename As String
        Dim idvalue As String
        Dim idcolname As String
        Dim ordcolname As String
        Dim oldnextvalue As String
        Dim ordvalue As String
        Dim ordnextvalue As String
        Dim sqlcover As String = ""

        idvalue = GetSelectedCellValue(gexSelectedTable, "Hidden_UC", True, True)
        ordvalue = gexSelectedTable.Row
        tablename = GetTableRealName(selectedtable)
        idcolname = datatable.Columns("Hidden_UC").Caption
        ordcolname = GetTableOrderField(selectedtable)
        oldnextvalue = gexSelectedTable.GetRow(gexSelectedTable.Row + 1).Cells("Hidden_UC").Text
        ordnextvalue = gexSelectedTable.Row + 1

        ordvalue = ordvalue + 1
        ordnextvalue = ordnextvalue + 1

        sqlcover = "UPDATE " & tablename & " SET " & ordcolname & "=" & ordvalue
        sqlcover = sqlcover & " WHERE " & idcolname & "="
        If datatable.Columns("Hidden_UC").DataType Is System.Type.GetType("System.String") Then
            sqlcover = sqlcover & "'" & SQLFormat.Apostrophe(oldnextvalue) & "'"
        Else
            sqlcover = sqlcover & oldnextvalue
        End If
        ExecuteSql(sqlcover)

        sqlcover = "UPDATE " & tablename & " SET " & ordcolname & "=" & ordnextvalue
        sqlcover = sqlcover & " WHERE " & idcolname & "="
        If datatable.Columns("Hidden_UC").DataType Is System.Type.GetType("System.String") Then
            sqlcover = sqlcover & "'" & SQLFormat.Apostrophe(idvalue) & "'"
        Else
            sqlcover = sqlcover & idvalue
        End If
        ExecuteSql(sqlcover)

        LoadTable(selectedtable, True)

    End Sub

    ''' <summary>
    ''' Makes the stored order match the grid position. Walking the rows in displayed order, any row
    ''' whose Hidden_Order is not its position + 1 is updated in the database and in the grid.
    ''' Example: orders 1, 3, 4 become 1, 2, 3; duplicates 2, 2, 5 become 1, 2, 3 with only the
    ''' first and last rows written. LoadTable runs this for tables that have an order column, so
    ''' the move buttons can rely on order = row + 1.
    ''' </summary>
    Private Sub ConfirmOrder()
        Dim tablename As String
        Dim idvalue As String
        Dim idcolname As String
        Dim ordcolname As String
        Dim sqlcover As String = ""

        ' With no rows there is nothing to renumber.
        If gexSelectedTable.RowCount <= 0 Then Exit Sub

        For x = 0 To gexSelectedTable.RowCount - 1
            If Val(gexSelectedTable.GetRow(x).Cells("Hidden_Order").Text) <> x + 1 Then
                tablename = GetTableRealName(selectedtable)
                ordcolname = GetTableOrderField(selectedtable)
                idcolname = datatable.Columns("Hidden_UC").Caption
                idvalue = gexSelectedTable.GetRow(x).Cells("Hidden_UC").Text
                sqlcover = "UPDATE " & tablename & " SET " & ordcolname & "=" & x + 1
                sqlcover = sqlcover & " WHERE " & idcolname & "="
                If datatable.Columns("Hidden_UC").DataType Is System.Type.GetType("System.String") Then
                    sqlcover = sqlcover & "'" & SQLFormat.Apostrophe(idvalue) & "'"
                Else
                    sqlcover = sqlcover & idvalue
                End If
                ExecuteSql(sqlcover)
                gexSelectedTable.GetRow(x).Cells("Hidden_Order").Text = x + 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Lays out the filter controls for the chosen table. Cities show the state combo and keep the
    ''' grid disabled until a state is picked. Neighborhoods show the option frame in a taller area
    ''' and start on 'all neighborhoods'. Every other table hides the combos, enables the grid and
    ''' gives it the full height. City and neighborhood then get a freshly filled state list.
    ''' </summary>
    Private Sub SetupCombos(ByVal tbl As eLogicalLookupTables)

        Select Case tbl
            Case eLogicalLookupTables.etblCity
                Me.frameCombos.Height = 26
                gexSelectedTable.Top = 104
                gexSelectedTable.Height = 164
                Me.frameNeighborhoodChoice.Visible = False
            Case eLogicalLookupTables.etblNeighborhood
                Me.frameCombos.Height = 52
                gexSelectedTable.Top = 120
                gexSelectedTable.Height = 148
                Me.frameNeighborhoodChoice.Visible = True
                ' Checking the option raises its CheckedChanged handler when it was not already
                ' checked, which hides the combos and loads the table.
                optAllNeighborhoods.Checked = True
            Case Else
                frameCombos.Visible = False
                gexSelectedTable.Enabled = True
                gexSelectedTable.Top = 76
                gexSelectedTable.Height = 192
                Me.frameNeighborhoodChoice.Visible = False
        End Select

        Select Case tbl
            Case eLogicalLookupTables.etblCity, eLogicalLookupTables.etblNeighborhood
                ' Each state shows as its code and name joined by a hyphen; Coalesce keeps a null
                ' part from blanking the whole text.
                TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbState, "SELECT StateUC AS Value, Coalesce(StateCode, '') + '-' + Coalesce(State, '') AS Display FROM tblState ORDER BY StateCode", False, False)
                If tbl = eLogicalLookupTables.etblNeighborhood Then
                    frameCombos.Visible = False
                    gexSelectedTable.Enabled = True
                Else
                    frameCombos.Visible = True
                    gexSelectedTable.Enabled = False
                End If

        End Select

    End Sub

    ''' <summary>
    ''' For cities, picking a state enables and loads the grid, and clearing it disables the grid.
    ''' For neighborhoods, picking a state fills cmbCity with that state's cities and shows it;
    ''' clearing the state hides the city picker.
    ''' </summary>
    Private Sub cmbState_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbState.SelectedIndexChanged

        Select Case selectedtable
            Case eLogicalLookupTables.etblCity
                If cmbState.SelectedIndex = -1 Then
                    gexSelectedTable.Enabled = False
                Else
                    gexSelectedTable.Enabled = True
                    LoadTable(selectedtable)
                End If
            Case eLogicalLookupTables.etblNeighborhood
                If cmbState.SelectedIndex = -1 Then
                    lblChooseCity.Visible = False
                    cmbCity.Visible = False
                Else
                    TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbCity, "SELECT CityUC AS Value, City AS Display FROM tblCity WHERE StateUC_FK=" & _
                    TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(Me.cmbState) & " ORDER BY City", False, False)
                    lblChooseCity.Visible = True
                    cmbCity.Visible = True
                End If
        End Select

    End Sub

    ''' <summary>
    ''' For neighborhoods shown by city, picking a city enables and loads the grid; clearing it
    ''' disables the grid.
    ''' </summary>
    Private Sub cmbCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCity.SelectedIndexChanged

        Select Case selectedtable
            Case eLogicalLookupTables.etblNeighborhood
                If cmbCity.SelectedIndex = -1 Then
                    gexSelectedTable.Enabled = False
                Else
                    gexSelectedTable.Enabled = True
                    LoadTable(selectedtable)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Makes entrytypeuc the class default within classtypeuc. The first UPDATE sets its flag and
    ''' the second clears every other entry of that class, leaving other classes untouched. Setting
    ''' before clearing means the class is never briefly without its new default.
    ''' </summary>
    Private Sub SaveClassDefault(ByVal classtypeuc As Long, ByVal entrytypeuc As String)
        Dim sqlupdate As String

        ' if a class type is flagged as default then a sync of the entry type categories is required which is brought in upon updating of class type
        sqlupdate = "UPDATE tblABookEntryType SET ABookClassDefault=1 WHERE ABookClassTypeUC_FK=" & classtypeuc & " AND ABookEntryTypeUC='" & SQLFormat.Apostrophe(entrytypeuc) & "'"
        ExecuteSql(sqlupdate)
        sqlupdate = "UPDATE tblABookEntryType SET ABookClassDefault=0 WHERE ABookClassTypeUC_FK=" & classtypeuc & " AND NOT ABookEntryTypeUC='" & SQLFormat.Apostrophe(entrytypeuc) & "'"
        ExecuteSql(sqlupdate)

    End Sub

    ''' <summary>
    ''' Same pattern across the whole table: the chosen location type is flagged as default, then
    ''' the flag is cleared on every other row.
    ''' </summary>
    Private Sub SaveDefaultLocationType(ByVal abooklocuc As String)
        Dim sqlupdate As String

        ' updates the Location Type in more than just the locationtypes table
        sqlupdate = "UPDATE tblABookLocationType SET ABookLocationDefault=1 WHERE ABookLocationTypeUC='" & SQLFormat.Apostrophe(abooklocuc) & "'"
        ExecuteSql(sqlupdate)
        sqlupdate = "UPDATE tblABookLocationType SET ABookLocationDefault=0 WHERE NOT ABookLocationTypeUC='" & SQLFormat.Apostrophe(abooklocuc) & "'"
        ExecuteSql(sqlupdate)

    End Sub

    ''' <summary>
    ''' Performs the pending folder refresh when the form closes by another route; unlike
    ''' cmdExit_Click, it leaves the flag set.
    ''' </summary>
    Private Sub DatabaseTablesForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If refreshFolders And Not FenriLio.PublicVariables.IAmISAdmin Then
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            TalneVioApp.ab.RefreshFolders()
        End If

    End Sub

    ''' <summary>
    ''' Guards against removing the last entry of a category; only lead statuses are checked. The
    ''' query lists the other lead statuses, and when none remain it returns True, so the delete is
    ''' refused. Every other table returns False.
    ''' </summary>
    Private Function CheckIfAllDeleted(ByVal tbl As eLogicalLookupTables, ByVal entryUC As String) As Boolean

        Dim dt As DataTable
        Dim sqlQuery As String = ""

        Select Case tbl

            Case eLogicalLookupTables.etblLeadStatus
                sqlQuery = "SELECT StatusUC FROM tblStatus WHERE StatusType = 'Lead' AND StatusUC<>" & CInt(entryUC)

        End Select

        If sqlQuery <> "" Then
            dt = GetDataTable(sqlQuery, False)
            If dt.Rows.Count > 0 Then
                Return False
            Else
                Return True
            End If
        Else
            Return False ' default is ok
        End If

    End Function

    ''' <summary>
    ''' Switches neighborhoods between the all and by-city views. 'All' hides the state and city
    ''' pickers, the other option shows them, and the table reloads either way. In the by-city view
    ''' LoadTable resets the grid until a city is picked.
    ''' </summary>
    Private Sub optAllNeighborhoods_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllNeighborhoods.CheckedChanged
        If optAllNeighborhoods.Checked = True Then
            frameCombos.Visible = False
        Else
            frameCombos.Visible = True
        End If
        LoadTable(selectedtable)
    End Sub
End Class
