' Shared definitions and small helpers for the import code: a settings holder, progress and error
' delegate signatures, enums for approvals, deals, contacts and lookup tables, and functions that
' query or format single values. The lookup helpers all take the same eLogicalLookupTables value,
' so they can be combined. GetTableRealName gives the physical table,
' TableAddSpecificFieldValueInfo appends that table's fixed columns to comma-separated field and
' value lists, TableUsesIdentity flags the shared status table, and GetTableFieldCustomFormatValue
' sets the casing of each value. The other helpers escape quotes for SQL text, parse booleans
' leniently, read single values from the database, and add typed custom attributes to a collection
' without adding the same field twice.
Partial Public Class SRVB6DataImport

    ''' <summary>
    ''' Casing rules picked per table and column by GetTableFieldCustomFormatValue, which starts
    ''' from eProperCase unless a column needs upper case.
    ''' </summary>
    Private Enum eValueFormats
        eUCase = 0
        eLCase
        eProperCase
    End Enum

    ''' <summary>
    ''' Plain holder for the settings of one import run; it has no logic, and the two enum-typed
    ''' fields take their values from eDocImportType and eExtraFieldSetting below.
    ''' </summary>
    Public Class clsVB6ImportSpecifications
        Public UserLogin As String
        Public DBPath As String
        Public sourcefilebackuppath As String
        Public doctemplatepath As String
        Public docimporttype As eDocImportType
        Public docpath As String
        Public docimportfolder As String
        Public extrafieldsetting As eExtraFieldSetting
    End Class

    ''' <summary>
    ''' Progress events carry a running Count against a TotalCount plus a caption, so a listener can
    ''' show, for example, 25 of 100 with the caption of the current set.
    ''' </summary>
    Public Delegate Sub BeginningImportSetEventHandler(ByVal TotalCount As Integer, ByVal StatusCaption As String)
    Public Delegate Sub FinishedAllImportsEventHandler()
    Public Delegate Sub FinishedImportSetEventHandler()
    Public Delegate Sub ImportErrorEventHandler(ByVal errmsg As String)
    Public Delegate Sub InitializedImportEventHandler()
    Public Delegate Sub ProcessingImportSetEventHandler(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String)

#Region "Enums"
    ''' <summary>
    ''' The eApp and eRej members have the same numbers here and in eOldApprovalStatus (3 and 4),
    ''' while the other members differ in meaning at the same numbers.
    ''' </summary>
    Public Enum eApprovalStatus
        eSub = 1
        eSentBack
        eApp
        eRej
        eViewing
    End Enum
    Public Enum eOldApprovalStatus
        ePend = 1
        eMInfo
        eApp
        eRej
        eResub
    End Enum
    Public Enum eDocumentTypes
        eDocument = 1
        ePhoto
    End Enum
    Public Enum ePropertyTypes
        eGroup = 1
        eBuilding
        eUnit
    End Enum
    ''' <summary>
    ''' Numbering jumps: eUserSecurityGroupsTable is set to 9, so eQuoteTable is 10, eBidTable 11,
    ''' eLeaseTable 12 and eLogosTable 13.
    ''' </summary>
    Public Enum eTables
        eContactTable = 1
        ePropertyTable
        eDealTable
        eUserSecurityGroupsTable = 9
        eQuoteTable
        eBidTable
        eLeaseTable
        eLogosTable
    End Enum
    Private Enum eCommissionBreakdownTypes
        eCobroker = 1
        eBroker
    End Enum
    Private Enum eCommissionPercentTypes
        eOffTheTop = 1
        eAfterThirdParty
    End Enum
    Public Enum eDirectBrokerage
        eDirect = 1  'direct is ONLY buyer seller tenant or landlord
        eDirectAndOrBrokerage
        eOnBehalfOfTenant
        eOnBehalfOfLandlord
        eOnBehalfOfBuyer
        eOnBehalfOfSeller
    End Enum
    Public Enum eABookEntityTypes
        eIndividual = 1
        eCompany
        eEntity
    End Enum
    Private Enum eABookClassTypes
        eBuyer = 1
        eInvestor
        eLender
        eTenant
        eAppraiser
        eEngineer
        eInspector
        eBorrower
        eLandlord
        eSeller
        eSyndicator
        eUnderwriter
        eAttorney
        eClosingAgent
        eAccountant
        eProcessor
        eMiscellaneous
        eSalesperson
    End Enum
    Public Enum eExtraFieldSetting
        eDontAddExtraFields = 1
        eAddAsCustomFields
        eAddToNotes
    End Enum
    Public Enum eDocImportType
        eDoNotImport = 1
        eSystemHardLink
        eSystemCopy
        eSystemMove
        eUserCopy
    End Enum
    Public Enum eDealTypes
        eFinancingDeal = 1
        eBrokerageDeal
        eLeasingDeal
    End Enum
    Public Enum eDealCreators
        eLeasingDealBroker = 1
        eLeasingDealOwner
        eLeasingDealTenant
        eLeasingDealCoBroker
        eFinancingDealBorrower
        eFinancingDealBroker
        eFinancingDealCoBroker
        eFinancingDealLender
        eBrokerageDealBroker
        eBrokerageDealCoBroker
        eBrokerageDealBuyer
        eBrokerageDealSeller
    End Enum
    Public Enum eLeadAssignmentStatuses
        eAssigned = 1
        eUnassigned
        eReturned
    End Enum
    ''' <summary>
    ''' Starts at 0, unlike the other enums here, which start at 1; each member maps to a physical
    ''' table in GetTableRealName.
    ''' </summary>
    Private Enum eLogicalLookupTables
        etblAddIncome = 0
        etblAmort
        etblAppointmentCategories
        etblBorough
        etblBuildingCode
        etblCity
        etblABookEntryType
        etblABookLocationType
        etblDocTemplateCategories
        etblExpenseTypes
        etblHouseType
        etblIndexes
        etblLoanTypes
        etblNeighborhood
        etblOptions
        etblPrePaymentPenalty
        etblPriorities
        etblProcessSchedule
        etblLookupInvestmentType
        etblLookupLenderClosingCost
        etblLookupLenderDocs
        etblLookupLenderIndex
        etblLookupLenderLoanTerm
        etblLookupLenderType
        etblLookupTenantIndustry
        etblLookupTenantSpaceClassType
        etblMainContactDescriptions
        etblPropertyClassification
        etblPropertyFacade
        etblPropertyHeat
        etblPropertySpaceType
        etblPropertyWaste
        etblPropertyWater
        etblPropertyWaterHeat
        etblSalespeopleTypes
        etblState
        etblContactStatus
        etblFinancingDealStatus
        etblBrokerageDealStatus
        etblLeasingDealStatus
        etblQuoteStatus
        etblTerm
        etblZipList
        etblLeadStatus
        etblLeadResponseStatus
    End Enum
#End Region
    ''' <summary>
    ''' Trims the value, then picks a casing rule from the table and column, with proper case as the
    ''' default. Example: etblCity with "  new york " gives "New York", while etblBorough with
    ''' column "BoroughCode" and "bk" gives "BK".
    ''' </summary>
    Private Function GetTableFieldCustomFormatValue(ByVal tbl As eLogicalLookupTables, ByVal columnname As String, ByVal value As String) As String
        Dim ret As String
        value = Trim(value)
        Dim vf As eValueFormats = eValueFormats.eProperCase
        Select Case tbl
            Case eLogicalLookupTables.etblBorough
                Select Case columnname
                    Case "BoroughCode"
                        vf = eValueFormats.eUCase
                End Select
            Case eLogicalLookupTables.etblBuildingCode
                Select Case columnname
                    Case "BuildingCode"
                        vf = eValueFormats.eUCase
                End Select
            ' These six logical tables share one physical status table, so their code column gets
            ' the same upper-case rule.
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, _
                    eLogicalLookupTables.etblBrokerageDealStatus, _
                    eLogicalLookupTables.etblLeasingDealStatus, eLogicalLookupTables.etblQuoteStatus, _
                    eLogicalLookupTables.etblLeadStatus
                Select Case columnname
                    Case "StatusCode"
                        vf = eValueFormats.eUCase
                End Select
            Case eLogicalLookupTables.etblZipList
                Select Case columnname
                    Case "ZipListState"
                        vf = eValueFormats.eUCase
                End Select
        End Select

        ' Every path above sets vf to proper case or upper case, so ret is always assigned before
        ' it is returned.
        Select Case vf
            Case eValueFormats.eProperCase
                ret = StrConv(value, VbStrConv.ProperCase)
            Case eValueFormats.eUCase
                ret = UCase(value)
            Case eValueFormats.eLCase
                ret = LCase(value)
        End Select
        Return ret
    End Function
    ''' <summary>
    ''' Calls a stored procedure with the class type's numeric value appended, e.g. eTenant (4) runs
    ''' "usp_GetDefaultEntryTypeOnClassType 4", and returns EntryType from the first row.
    ''' </summary>
    Private Function GetDefaultEntryTypeUCOnClassType(ByVal ClassTypeUC As eABookClassTypes) As String
        Dim stSQL As String
        Dim ret As String
        Dim s As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        Dim dt As DataTable
        ' The enum is converted to Integer so the command text holds a number rather than the
        ' member name.
        stSQL = "usp_GetDefaultEntryTypeOnClassType " & CType(ClassTypeUC, Integer)
        s.SQL = stSQL
        s.InitializeCommand()
        dt = s.GetDataTable

        ' With no rows, ret is never assigned and the function returns Nothing, not an empty
        ' string.
        If dt.Rows.Count > 0 Then
            ' Concatenating "" turns a database null into an empty string.
            ret = dt.Rows(0)("EntryType") & ""
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Maps a logical lookup table to its physical table name; every member of eLogicalLookupTables
    ''' has a case. Several names differ from the enum, e.g. etblHouseType maps to tblPropHouseType
    ''' and etblAddIncome to tblIncomeTypes.
    ''' </summary>
    Private Function GetTableRealName(ByVal tbl As eLogicalLookupTables) As String
        Dim sln As String
        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType
                sln = "tblABookEntryType"
            Case eLogicalLookupTables.etblABookLocationType
                sln = "tblABookLocationType"
            Case eLogicalLookupTables.etblAppointmentCategories
                sln = "tblAppointmentCategories"
            Case eLogicalLookupTables.etblBorough
                sln = "tblBorough"
            Case eLogicalLookupTables.etblBuildingCode
                sln = "tblBuildingCode"
            Case eLogicalLookupTables.etblCity
                sln = "tblCity"
            Case eLogicalLookupTables.etblHouseType
                sln = "tblPropHouseType"
            Case eLogicalLookupTables.etblLoanTypes
                sln = "tblLoanTypes"
            Case eLogicalLookupTables.etblNeighborhood
                sln = "tblNeighborhood"
            Case eLogicalLookupTables.etblPriorities
                sln = "tblPriorities"
            Case eLogicalLookupTables.etblLookupInvestmentType
                sln = "tblLookupInvestmentType"
            Case eLogicalLookupTables.etblLookupLenderClosingCost
                sln = "tblLookupLenderClosingCost"
            Case eLogicalLookupTables.etblLookupLenderDocs
                sln = "tblLookupLenderDocs"
            Case eLogicalLookupTables.etblLookupLenderIndex
                sln = "tblLookupLenderIndex"
            Case eLogicalLookupTables.etblLookupLenderLoanTerm
                sln = "tblLookupLenderLoanTerm"
            Case eLogicalLookupTables.etblLookupLenderType
                sln = "tblLookupLenderType"
            Case eLogicalLookupTables.etblLookupTenantIndustry
                sln = "tblLookupTenantIndustry"
            Case eLogicalLookupTables.etblLookupTenantSpaceClassType
                sln = "tblLookupTenantSpaceClassType"
            Case eLogicalLookupTables.etblMainContactDescriptions
                sln = "tblMainContactDescriptions"
            Case eLogicalLookupTables.etblPropertyClassification
                sln = "tblPropertyClassification"
            Case eLogicalLookupTables.etblPropertyFacade
                sln = "tblPropFacade"
            Case eLogicalLookupTables.etblPropertySpaceType
                sln = "tblPropSpaceType"
            Case eLogicalLookupTables.etblPropertyHeat
                sln = "tblPropHeat"
            Case eLogicalLookupTables.etblPropertyWaste
                sln = "tblPropWaste"
            Case eLogicalLookupTables.etblPropertyWater
                sln = "tblPropWater"
            Case eLogicalLookupTables.etblPropertyWaterHeat
                sln = "tblPropWaterHeat"
            Case eLogicalLookupTables.etblState
                sln = "tblState"
            Case eLogicalLookupTables.etblSalespeopleTypes
                sln = "tblSalespeopleTypes"
            ' All six status lookups map to tblStatus; rows are told apart by the StatusType
            ' column added in TableAddSpecificFieldValueInfo.
            Case eLogicalLookupTables.etblContactStatus
                sln = "tblStatus"
            Case eLogicalLookupTables.etblFinancingDealStatus
                sln = "tblStatus"
            Case eLogicalLookupTables.etblBrokerageDealStatus
                sln = "tblStatus"
            Case eLogicalLookupTables.etblLeasingDealStatus
                sln = "tblStatus"
            Case eLogicalLookupTables.etblLeadStatus
                sln = "tblStatus"
            Case eLogicalLookupTables.etblQuoteStatus
                sln = "tblStatus"
            Case eLogicalLookupTables.etblLeadResponseStatus
                sln = "tblLeadResponseStatus"
            Case eLogicalLookupTables.etblZipList
                sln = "tblZipList"
            Case eLogicalLookupTables.etblDocTemplateCategories
                sln = "tblDocTemplateCategories"
            Case eLogicalLookupTables.etblExpenseTypes
                sln = "tblExpenseTypes"
            Case eLogicalLookupTables.etblAddIncome
                sln = "tblIncomeTypes"
            Case eLogicalLookupTables.etblProcessSchedule
                sln = "tblProcSchedTypes"
            Case eLogicalLookupTables.etblAmort
                sln = "tblAmort"
            Case eLogicalLookupTables.etblTerm
                sln = "tblTerm"
            Case eLogicalLookupTables.etblOptions
                sln = "tblOptions"
            Case eLogicalLookupTables.etblPrePaymentPenalty
                sln = "tblPrePaymentPenalty"
            Case eLogicalLookupTables.etblIndexes
                sln = "tblIndexes"
        End Select
        Return sln
    End Function
    ''' <summary>
    ''' Appends fixed columns and their literal values to comma-separated insert lists passed by
    ''' reference. Example: fieldlist "StatusCode" and valuelist "'AC'" for etblContactStatus become
    ''' "StatusCode,StatusType" and "'AC','Contact'". Returns True in every case.
    ''' </summary>
    Private Function TableAddSpecificFieldValueInfo(ByVal tbl As eLogicalLookupTables, ByRef fieldlist As String, ByRef valuelist As String) As Boolean
        Select Case tbl
            ' City and neighborhood have no extra columns; the lists are left as they are.
            Case eLogicalLookupTables.etblCity
                Exit Select
            Case eLogicalLookupTables.etblNeighborhood
                Exit Select
            Case eLogicalLookupTables.etblContactStatus
                ' The comma is added only when the list already has entries, so the field and
                ' value lists keep the same positions.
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
            Case eLogicalLookupTables.etblQuoteStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'Quote'"
            Case eLogicalLookupTables.etblLeadStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'Lead'"
            Case eLogicalLookupTables.etblLeadResponseStatus
                ' Two columns are added at once, so the value list gets two matching values,
                ' "0,0", to stay aligned.
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "LeadResponseStatusShowForFollowup,LeadResponseStatusShowForReturn"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "0,0"
            Case eLogicalLookupTables.etblZipList
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "ZipListPref"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'P'"

        End Select
        Return True
    End Function
    ''' <summary>
    ''' True only for the six logical tables stored in tblStatus; every other lookup returns False.
    ''' </summary>
    Private Function TableUsesIdentity(ByVal tbl As eLogicalLookupTables) As Boolean
        Select Case tbl
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, _
                    eLogicalLookupTables.etblBrokerageDealStatus, _
                    eLogicalLookupTables.etblLeasingDealStatus, eLogicalLookupTables.etblQuoteStatus, _
                    eLogicalLookupTables.etblLeadStatus
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a quoted SQL literal, e.g. O'Brien
    ''' becomes O''Brien.
    ''' </summary>
    Public Shared Function Apostrophe(ByVal str As String) As String
        Dim retstr As String
        retstr = Replace(str, "'", "''")
        Return retstr
    End Function
    ''' <summary>
    ''' Returns True only when CBool reads the text as true, such as "True" or a nonzero number like
    ''' "1". Empty text, "False", "0" and text CBool cannot convert all give False, because a
    ''' conversion error is caught and the default return value stays False.
    ''' </summary>
    Public Shared Function GetBooleanFromString(ByVal str As String) As Boolean

        Try
            If str <> "" Then
                If CBool(str) = True Then
                    GetBooleanFromString = True
                End If
            End If
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Returns True whenever value is non-empty, even when the value fails its type check or the
    ''' field is already in the collection and nothing is added; empty value returns False without
    ''' looking up the field.
    ''' </summary>
    Public Function FillCustomAttributeValue(ByVal customattributecol As ZallaLix.clsCustomAttributeCollection, ByVal fieldname As String, _
                ByVal value As String, Optional ByVal datatype As ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes = ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eText) As Boolean

        'this function will take the custom attribute collection, the custom attribute name, an the custom attribute value and
        'update (create/fill) the custom attribute save object for the collection.  It gets the custom attribute field id
        'from the custom attribute field name (creating new field if necessary)
        Dim ret As Boolean
        Dim casb As New SRBusinessLogic.SRBLCustomAttributeField
        Dim ca As New ZallaLix.clsCustomAttribute
        Dim caf As New ZallaLix.clsCustomAttributeField

        Dim i As Integer

        Dim lvalue As String
        Dim addinterruptedthisloop As Boolean
        If value <> "" Then
            'get the field id from the field name.  If the field doesn't exist,
            'create it

            caf = casb.GetCustomAttributeFieldByName(fieldname)
            ' A zero or non-numeric field key means no field with this name was found, so a new
            ' field is saved with the requested data type.
            If Val(caf.CustomAttributeFieldUC) = 0 Then 'not entered yet
                caf.CustomAttributeFieldName = fieldname
                caf.CustomAttributeFieldDataTypeUC_FK = CType(datatype, Integer)
                casb.SaveCustomAttributeField(caf)
            End If
            ca.CustomAttributeFieldUC_FK = caf.CustomAttributeFieldUC
            ca.MarkToSave = True
            ' The field's data type key is compared as text against the enum converted to String,
            ' which yields its number, not its name. An existing field keeps its stored type, so
            ' the datatype argument only matters for new fields.
            Select Case caf.CustomAttributeFieldDataTypeUC_FK
                Case CType(ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eBoolean, String)
                    ' Boolean text is lowercased first, so "Y", "YES" and "True" all match and are
                    ' stored as "True".
                    lvalue = LCase(value)
                    Select Case lvalue
                        Case "yes", "true", "y", "1"
                            ca.CustomAttributeFieldValue = "True"
                        Case "no", "false", "n", "0"
                            ca.CustomAttributeFieldValue = "False"
                        Case "na", "n/a", "null"
                            ca.CustomAttributeFieldValue = "NA"
                        Case Else
                            ' Text that is not a recognized boolean word is not stored; the flag
                            ' stops the add further down.
                            addinterruptedthisloop = True
                    End Select
                Case CType(ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eDate, String)
                    If IsDate(value) Then
                        ca.CustomAttributeFieldValue = value
                    Else
                        addinterruptedthisloop = True
                    End If
                Case CType(ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eDecimal, String), _
                        CType(ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.ePercent, String), _
                        CType(ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eInteger, String), _
                        CType(ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eCurrency, String)
                    If IsNumeric(value) Then
                        ca.CustomAttributeFieldValue = value
                    Else
                        addinterruptedthisloop = True
                    End If
                Case Else
                    ca.CustomAttributeFieldValue = value
            End Select

            ' If the collection already holds an attribute for this field key, the new one is
            ' dropped, so the first value for a field wins.
            For i = 0 To customattributecol.Count - 1
                If Val(customattributecol(i).CustomAttributeFieldUC_FK) = Val(ca.CustomAttributeFieldUC_FK) Then
                    addinterruptedthisloop = True
                    Exit For
                End If
            Next
            If addinterruptedthisloop = False Then
                customattributecol.Add(ca)
            End If
            ret = True
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Reads the unit flag for one classification key. A missing row or a null flag returns False,
    ''' the default for a Boolean function with no Return reached.
    ''' </summary>
    Private Function PropertyClassificationIsUnit(ByVal PropertyClassificationUC As Long) As Boolean
        Dim dt As DataTable
        ' The key is a Long, so it is appended to the SQL text as a number with no quotes.
        dt = GetDataTableNet("SELECT PropertyClassificationIsUnit FROM tblPropertyClassification WHERE PropertyClassificationUC=" & PropertyClassificationUC)

        If dt.Rows.Count > 0 Then
            If dt.Rows(0)("PropertyClassificationIsUnit") & "" <> "" Then
                Return CBool(dt.Rows(0)("PropertyClassificationIsUnit"))
            End If
        End If
    End Function
End Class
