' Maps each value of the logical lookup-table enumeration to a physical table name, a key column,
' a column list and an optional status filter, and adjusts the casing of text values written to
' those tables. The mapping functions are parallel Select Case blocks keyed by the same enum, so a
' table added to one must be added to the others with matching names. In every column list the
' first entry is the key column returned for the same table. All eight status enum values share
' tblStatus, and only the StatusType filter tells them apart. Casing of a single value is chosen
' per table and column by the formatting function, which defaults to proper case.
Option Strict Off
Option Explicit On

Imports FenriLio.enumns
Imports FenriLio.Shared
Imports FenriLio.Structures

Partial Public Class SRToSRDataExport


    ''' <summary>
    ''' Returns the key column name for a logical table. Most names end in "UC", but Borough and
    ''' BuildingCode use their code column as the key. An enum value with no Case here leaves s
    ''' unassigned, so Nothing is returned.
    ''' </summary>
    Private Function GetTableUCName(ByVal tbl As eLogicalLookupTables) As String

        Dim s As String
        Select Case tbl

            Case eLogicalLookupTables.etblBorough
                s = "BoroughCode"
            Case eLogicalLookupTables.etblLoanTypes
                s = "LoanTypeUC"
            Case eLogicalLookupTables.etblSalespeopleTypes
                s = "SalespeopleTypeUC"
            Case eLogicalLookupTables.etblABookLocationType
                s = "ABookLocationTypeUC"
            Case eLogicalLookupTables.etblABookEntryType
                s = "ABookEntryTypeUC"
            Case eLogicalLookupTables.etblAppointmentCategories
                s = "AppointmentCategoryUC"
            Case eLogicalLookupTables.etblAddIncome
                s = "IncomeTypeUC"
            Case eLogicalLookupTables.etblPropertyWaterHeat
                s = "PropWaterHeatUC"
            Case eLogicalLookupTables.etblPropertySpaceType
                s = "PropSpaceTypeUC"
            Case eLogicalLookupTables.etblPropertyFacade
                s = "PropFacadeUC"
            Case eLogicalLookupTables.etblPropertyClassification
                s = "PropertyClassificationUC"
            Case eLogicalLookupTables.etblPropertyHeat
                s = "PropHeatUC"
            Case eLogicalLookupTables.etblPropertyWater
                s = "PropWaterUC"
            Case eLogicalLookupTables.etblPropertyWaste
                s = "PropWasteUC"
            Case eLogicalLookupTables.etblHouseType
                s = "PropHouseTypeUC"
            Case eLogicalLookupTables.etblPriorities
                s = "PriorityUC"
            Case eLogicalLookupTables.etblMainContactDescriptions
                s = "MainContactDescriptionUC"
            Case eLogicalLookupTables.etblNeighborhood
                s = "NeighborhoodUC"
            Case eLogicalLookupTables.etblDocTemplateCategories
                s = "DocTemplateCategoryUC"
            Case eLogicalLookupTables.etblProcessSchedule
                s = "ProcSchedUC"
            Case eLogicalLookupTables.etblCity
                s = "CityUC"
            Case eLogicalLookupTables.etblState
                s = "StateUC"
            Case eLogicalLookupTables.etblDivisions
                s = "DivisionUC"
            Case eLogicalLookupTables.etblZipList
                s = "ZipListUC"
            Case eLogicalLookupTables.etblIndexes
                s = "IndexUC"
            Case eLogicalLookupTables.etblOptions
                s = "OptionUC"
            Case eLogicalLookupTables.etblPrePaymentPenalty
                s = "PrePaymentPenaltyUC"
            Case eLogicalLookupTables.etblTerm
                s = "TermUC"
            Case eLogicalLookupTables.etblLeadResponseStatus
                s = "LeadResponseStatusUC"
            Case eLogicalLookupTables.etblContactInteractionTypes
                s = "ActivityTypeUC"
            Case eLogicalLookupTables.etblAmort
                s = "AmortUC"
            Case eLogicalLookupTables.etblBuildingCode
                s = "BuildingCode"


            ' All eight status kinds share one key column because they map to the same physical
            ' table in GetTableRealName. GetTableWhereClause is what picks the rows for each kind.
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus, eLogicalLookupTables.etblLeadStatus, eLogicalLookupTables.etblQuoteStatus, eLogicalLookupTables.etblBidStatus, _
            eLogicalLookupTables.etblOfferStatus
                s = "StatusUC"

            Case eLogicalLookupTables.etblLookupLenderClosingCost
                s = "LookupLenderClosingCostUC"
            Case eLogicalLookupTables.etblLookupLenderDocs
                s = "LookupLenderDocsUC"
            Case eLogicalLookupTables.etblLookupLenderIndex
                s = "LookupLenderIndexUC"
            Case eLogicalLookupTables.etblLookupLenderLoanTerm
                s = "LookupLenderLoanTermUC"
            Case eLogicalLookupTables.etblLookupLenderType
                s = "LookupLenderTypeUC"
            Case eLogicalLookupTables.etblLookupInvestmentType
                s = "LookupInvestmentTypeUC"

            Case eLogicalLookupTables.etblLookupTenantIndustry
                s = "LookupTenantIndustryUC"
            Case eLogicalLookupTables.etblLookupTenantSpaceClassType
                s = "LookupTenantSpaceClassTypeUC"

            Case eLogicalLookupTables.etblExpenseTypes
                s = "ExpenseTypeUC"


        End Select

        ' This name must stay equal to the first entry that GetTableFieldNames returns for the
        ' same table.
        Return s

    End Function

    ''' <summary>
    ''' Returns the comma-separated column list for a table, with the key column first and no
    ''' spaces. For example, etblState gives "StateUC,StateCode,State". Lists range from two columns
    ''' up to seven for the zip list, so callers can't assume a fixed count.
    ''' </summary>
    Private Function GetTableFieldNames(ByVal tbl As eLogicalLookupTables) As String

        Dim s As String
        Select Case tbl

            Case eLogicalLookupTables.etblBorough
                s = "BoroughCode,BoroughDescription"
            Case eLogicalLookupTables.etblLoanTypes
                s = "LoanTypeUC,LoanTypeDescription"
            Case eLogicalLookupTables.etblSalespeopleTypes
                s = "SalespeopleTypeUC,SalespeopleTypeDescription"
            Case eLogicalLookupTables.etblABookLocationType
                s = "ABookLocationTypeUC,ABookLocationTypeDescription,ABookLocationDefault"
            Case eLogicalLookupTables.etblABookEntryType
                s = "ABookEntryTypeUC,ABookEntryTypeDescription"
            Case eLogicalLookupTables.etblAppointmentCategories
                ' Unlike most lists, these value columns carry no table-name prefix, so they must
                ' be spelled exactly as written here.
                s = "AppointmentCategoryUC,CategoryName,Description"
            Case eLogicalLookupTables.etblAddIncome
                s = "IncomeTypeUC,IncomeTypeName"
            Case eLogicalLookupTables.etblPropertyWaterHeat
                s = "PropWaterHeatUC,PropWaterHeatDescription"
            Case eLogicalLookupTables.etblPropertySpaceType
                s = "PropSpaceTypeUC,PropSpaceType"
            Case eLogicalLookupTables.etblPropertyFacade
                s = "PropFacadeUC,PropFacadeType"
            Case eLogicalLookupTables.etblPropertyClassification
                s = "PropertyClassificationUC,PropertyClassificationType,PropertyClassificationIsUnit,PropertyClassTypeUC_FK"
            Case eLogicalLookupTables.etblPropertyHeat
                s = "PropHeatUC,PropHeatDescription"
            Case eLogicalLookupTables.etblPropertyWater
                s = "PropWaterUC,PropWaterDescription"
            Case eLogicalLookupTables.etblPropertyWaste
                s = "PropWasteUC,PropWasteDescription"
            Case eLogicalLookupTables.etblHouseType
                s = "PropHouseTypeUC,PropHouseType"
            Case eLogicalLookupTables.etblPriorities
                s = "PriorityUC,Priority,PriorityOrder"
            Case eLogicalLookupTables.etblMainContactDescriptions
                s = "MainContactDescriptionUC,MainContactDescription"
            Case eLogicalLookupTables.etblNeighborhood
                s = "NeighborhoodUC,Neighborhood"
            Case eLogicalLookupTables.etblDocTemplateCategories
                s = "DocTemplateCategoryUC,DocTemplateCategoryName"
            Case eLogicalLookupTables.etblProcessSchedule
                s = "ProcSchedUC,ProcSchedTypeEvent"
            Case eLogicalLookupTables.etblCity
                s = "CityUC,City"
            Case eLogicalLookupTables.etblState
                s = "StateUC,StateCode,State"
            Case eLogicalLookupTables.etblDivisions
                s = "DivisionUC,DivisionType"
            Case eLogicalLookupTables.etblZipList
                ' This is the widest list, with seven columns. Of these,
                ' GetTableFieldCustomFormatValue upper-cases only ZipListState and proper-cases
                ' the rest.
                s = "ZipListUC,ZipListZip,ZipListCity,ZipListState,ZipListAreaCode,ZipListCountyFIPS,ZipListCounty"
            Case eLogicalLookupTables.etblIndexes
                s = "IndexUC,IndexName"
            Case eLogicalLookupTables.etblOptions
                s = "OptionUC,OptionName"
            Case eLogicalLookupTables.etblPrePaymentPenalty
                s = "PrePaymentPenaltyUC,PrePaymentPenalty"
            Case eLogicalLookupTables.etblTerm
                s = "TermUC,Term"
            Case eLogicalLookupTables.etblLeadResponseStatus
                s = "LeadResponseStatusUC,LeadResponseStatus"
            Case eLogicalLookupTables.etblContactInteractionTypes
                s = "ActivityTypeUC,ActivityTypeDescription"
            Case eLogicalLookupTables.etblAmort
                s = "AmortUC,Amort"
            Case eLogicalLookupTables.etblBuildingCode
                s = "BuildingCode,BuildingCodeDescription"
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus, eLogicalLookupTables.etblLeadStatus, eLogicalLookupTables.etblQuoteStatus, eLogicalLookupTables.etblBidStatus, _
            eLogicalLookupTables.etblOfferStatus
                ' Every status kind uses the same three columns. The formatter upper-cases
                ' StatusCode and proper-cases StatusDescription.
                s = "StatusUC,StatusCode,StatusDescription"


            ' The lender, investment, tenant and expense lookups all follow the same two-column
            ' pattern: a UC key followed by a Name column.
            Case eLogicalLookupTables.etblLookupLenderClosingCost
                s = "LookupLenderClosingCostUC,LookupLenderClosingCostName"
            Case eLogicalLookupTables.etblLookupLenderDocs
                s = "LookupLenderDocsUC,LookupLenderDocsName"
            Case eLogicalLookupTables.etblLookupLenderIndex
                s = "LookupLenderIndexUC,LookupLenderIndexName"
            Case eLogicalLookupTables.etblLookupLenderLoanTerm
                s = "LookupLenderLoanTermUC,LookupLenderLoanTermName"
            Case eLogicalLookupTables.etblLookupLenderType
                s = "LookupLenderTypeUC,LookupLenderTypeName"
            Case eLogicalLookupTables.etblLookupInvestmentType
                s = "LookupInvestmentTypeUC,LookupInvestmentTypeName"

            Case eLogicalLookupTables.etblLookupTenantIndustry
                s = "LookupTenantIndustryUC,LookupTenantIndustryName"
            Case eLogicalLookupTables.etblLookupTenantSpaceClassType
                s = "LookupTenantSpaceClassTypeUC,LookupTenantSpaceClassTypeName"

            Case eLogicalLookupTables.etblExpenseTypes
                s = "ExpenseTypeUC,ExpenseTypeName"
        End Select
        Return s

    End Function

    ''' <summary>
    ''' Returns a row filter only for the eight status tables, written as a bare condition without
    ''' the WHERE keyword. Worked case: etblLeadStatus yields StatusType='Lead'. Combined with table
    ''' tblStatus and columns StatusUC,StatusCode,StatusDescription, it narrows the shared table to
    ''' lead statuses.
    ''' </summary>
    Private Function GetTableWhereClause(ByVal tbl As eLogicalLookupTables) As String

        Dim s As String
        Select Case tbl
            Case eLogicalLookupTables.etblContactStatus
                s = "StatusType='Contact'"
            Case eLogicalLookupTables.etblFinancingDealStatus
                s = "StatusType='FinancingDeal'"
            Case eLogicalLookupTables.etblBrokerageDealStatus
                s = "StatusType='BrokerageDeal'"
            Case eLogicalLookupTables.etblLeasingDealStatus
                s = "StatusType='LeasingDeal'"
            Case eLogicalLookupTables.etblLeadStatus
                s = "StatusType='Lead'"
            Case eLogicalLookupTables.etblQuoteStatus
                s = "StatusType='Quote'"
            Case eLogicalLookupTables.etblBidStatus
                s = "StatusType='Bid'"
            Case eLogicalLookupTables.etblOfferStatus
                s = "StatusType='Offer'"
        End Select


        ' For any other table no Case matches and s is returned unassigned (Nothing), which means
        ' that table has no filter.
        Return s


    End Function

    ''' <summary>
    ''' Returns True only for Borough, BuildingCode, ABookEntryType and ABookLocationType; every
    ''' other table, including all status tables, falls through to False. Of the four, only the
    ''' Borough and BuildingCode key columns are upper-cased by GetTableFieldCustomFormatValue. The
    ''' two ABook keys get the default proper case if passed through it.
    ''' </summary>
    Private Function TableIsUCString(ByVal tbl As eLogicalLookupTables) As Boolean
        Select Case tbl
            Case eLogicalLookupTables.etblBorough
                Return True
            Case eLogicalLookupTables.etblBuildingCode
                Return True
            Case eLogicalLookupTables.etblABookEntryType
                Return True
            Case eLogicalLookupTables.etblABookLocationType
                Return True
        End Select
        Return False
    End Function


    ''' <summary>
    ''' Normalises one column value before export by trimming it, then upper-casing a few code
    ''' columns and proper-casing everything else. The choice has two levels: the table decides
    ''' which column names are special, and any column not listed keeps the default.
    ''' </summary>
    Private Function GetTableFieldCustomFormatValue(ByVal tbl As eLogicalLookupTables, ByVal columnname As String, ByVal value As String) As String

        ' Trim strips only leading and trailing spaces, so "  ny " becomes "ny" before casing is
        ' applied.
        value = Trim(value)

        Dim frmt As eValueFormats
        ' Proper case is the starting value, so every table or column not named below, such as
        ' Neighborhood or City, ends up in proper case.
        frmt = eValueFormats.eProperCase

        ' The column name passed in must be spelled as in GetTableFieldNames. Otherwise it won't
        ' match the inner Case and the value is proper-cased.
        Select Case tbl
            Case eLogicalLookupTables.etblBorough

                Select Case columnname
                    Case "BoroughCode"
                        frmt = eValueFormats.eUCase
                End Select
            Case eLogicalLookupTables.etblBuildingCode

                Select Case columnname
                    Case "BuildingCode"
                        frmt = eValueFormats.eUCase
                End Select
            ' For every status kind only StatusCode is upper-cased; StatusDescription keeps proper
            ' case.
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus, eLogicalLookupTables.etblLeadStatus, eLogicalLookupTables.etblQuoteStatus, eLogicalLookupTables.etblBidStatus, _
            eLogicalLookupTables.etblOfferStatus


                Select Case columnname
                    Case "StatusCode"
                        frmt = eValueFormats.eUCase
                End Select

            Case eLogicalLookupTables.etblZipList

                Select Case columnname
                    Case "ZipListState"
                        frmt = eValueFormats.eUCase
                End Select
        End Select

        Dim s As String
        ' Worked values: ZipListState "ny" becomes "NY", and ZipListCity "NEW YORK" becomes "New
        ' York". ProperCase lower-cases every letter except the first of each word, so "McDonald"
        ' likewise becomes "Mcdonald".
        Select Case frmt
            Case eValueFormats.eProperCase
                s = StrConv(value, VbStrConv.ProperCase)
            Case eValueFormats.eUCase
                s = UCase(value)
            Case eValueFormats.eLCase
                s = LCase(value)
        End Select

        Return s

    End Function

    ''' <summary>
    ''' Returns the physical table name. Most names are "tbl" plus the enum name without its "etbl"
    ''' prefix, but several differ. For instance, etblAddIncome maps to tblIncomeTypes,
    ''' etblProcessSchedule to tblProcSchedTypes, etblDivisions to tblDivision and etblHouseType to
    ''' tblPropHouseType. The name therefore can't be derived from the enum name.
    ''' </summary>
    Private Function GetTableRealName(ByVal tbl As eLogicalLookupTables) As String

        Dim s As String
        Select Case tbl
            Case eLogicalLookupTables.etblBorough
                s = "tblBorough"
            Case eLogicalLookupTables.etblLoanTypes
                s = "tblLoanTypes"
            Case eLogicalLookupTables.etblSalespeopleTypes
                s = "tblSalespeopleTypes"
            Case eLogicalLookupTables.etblABookLocationType
                s = "tblABookLocationType"
            Case eLogicalLookupTables.etblABookEntryType
                s = "tblABookEntryType"
            Case eLogicalLookupTables.etblAppointmentCategories
                s = "tblAppointmentCategories"
            Case eLogicalLookupTables.etblAddIncome
                ' The key column for this table is IncomeTypeUC, which follows the physical table
                ' name rather than the enum name.
                s = "tblIncomeTypes"
            Case eLogicalLookupTables.etblPropertyWaterHeat
                s = "tblPropWaterHeat"
            Case eLogicalLookupTables.etblPropertySpaceType
                s = "tblPropSpaceType"
            Case eLogicalLookupTables.etblPropertyFacade
                s = "tblPropFacade"
            Case eLogicalLookupTables.etblPropertyClassification
                s = "tblPropertyClassification"
            Case eLogicalLookupTables.etblPropertyHeat
                s = "tblPropHeat"
            Case eLogicalLookupTables.etblPropertyWater
                s = "tblPropWater"
            Case eLogicalLookupTables.etblPropertyWaste
                s = "tblPropWaste"
            Case eLogicalLookupTables.etblHouseType
                s = "tblPropHouseType"
            Case eLogicalLookupTables.etblPriorities
                s = "tblPriorities"
            Case eLogicalLookupTables.etblMainContactDescriptions
                s = "tblMainContactDescriptions"
            Case eLogicalLookupTables.etblNeighborhood
                s = "tblNeighborhood"
            Case eLogicalLookupTables.etblDocTemplateCategories
                s = "tblDocTemplateCategories"
            Case eLogicalLookupTables.etblProcessSchedule
                s = "tblProcSchedTypes"
            Case eLogicalLookupTables.etblCity
                s = "tblCity"
            Case eLogicalLookupTables.etblState
                s = "tblState"
            Case eLogicalLookupTables.etblDivisions
                s = "tblDivision"
            Case eLogicalLookupTables.etblZipList
                s = "tblZipList"
            Case eLogicalLookupTables.etblIndexes
                s = "tblIndexes"
            Case eLogicalLookupTables.etblOptions
                s = "tblOptions"
            Case eLogicalLookupTables.etblPrePaymentPenalty
                s = "tblPrePaymentPenalty"
            Case eLogicalLookupTables.etblTerm
                s = "tblTerm"
            Case eLogicalLookupTables.etblLeadResponseStatus
                s = "tblLeadResponseStatus"
            Case eLogicalLookupTables.etblContactInteractionTypes
                ' The key and columns for this table also use the ActivityType naming rather than
                ' ContactInteraction.
                s = "tblActivityTypes"
            Case eLogicalLookupTables.etblAmort
                s = "tblAmort"
            Case eLogicalLookupTables.etblBuildingCode
                s = "tblBuildingCode"


            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus, eLogicalLookupTables.etblLeadStatus, eLogicalLookupTables.etblQuoteStatus, eLogicalLookupTables.etblBidStatus, _
            eLogicalLookupTables.etblOfferStatus
                ' Eight enum values resolve to this one table. Reading it without the
                ' GetTableWhereClause filter returns the status rows of every kind together.
                s = "tblStatus"
            Case eLogicalLookupTables.etblLookupLenderClosingCost
                s = "tblLookupLenderClosingCost"
            Case eLogicalLookupTables.etblLookupLenderDocs
                s = "tblLookupLenderDocs"
            Case eLogicalLookupTables.etblLookupLenderIndex
                s = "tblLookupLenderIndex"
            Case eLogicalLookupTables.etblLookupLenderLoanTerm
                s = "tblLookupLenderLoanTerm"
            Case eLogicalLookupTables.etblLookupLenderType
                s = "tblLookupLenderType"
            Case eLogicalLookupTables.etblLookupInvestmentType
                s = "tblLookupInvestmentType"

            Case eLogicalLookupTables.etblLookupTenantIndustry
                s = "tblLookupTenantIndustry"
            Case eLogicalLookupTables.etblLookupTenantSpaceClassType
                s = "tblLookupTenantSpaceClassType"

            Case eLogicalLookupTables.etblExpenseTypes
                s = "tblExpenseTypes"
        End Select


        ' An enum value with no Case returns Nothing, as in the other mapping functions, so the
        ' lists for a table must be kept complete across all of them.
        Return s


    End Function


End Class
