' Collects the choices a report screen makes into one object of public fields and numbered
' enumerations, which callers fill in for contact, property, deal or calculator reports. Fields
' start at their type defaults unless an initializer is shown. Nothing here validates or links the
' fields, so it is up to the code that reads them to decide which combinations make sense.
Option Strict On

Public Class clsReportCriteria
    ''' <summary>
    ''' Members take implicit values counting up from 0, so eFeaturedProperty is 4 and eUsualMode is
    ''' 9. Adding a member in the middle shifts every later value.
    ''' </summary>
    Public Enum eReportMode
        eContact ' 0
        eProperty '1
        eDeal  '2
        eCalculator '3
        eFeaturedProperty
        ePropertyWithPerformance
        eExecutiveSummary
        eInventory
        eCommissions
        eUsualMode
    End Enum

    ''' <summary>
    ''' Numbering starts at 1 and counts up, which makes eRentRoll 18. A new member must go at the
    ''' end to keep the existing values matched.
    ''' </summary>
    Public Enum eReportNames ' values from the table tblReports
        eGenericReport = 1
        eContactsLong
        eContactsShort
        eContactInfo
        eFullCalc
        eNOICalc
        eValueCalc
        eCashCalc
        ePropertyLong
        ePropertyShort
        eResidentialPropertyLong
        eResidentialPropertyShort
        eResidentialCalculator
        eSalespersonSummary
        eTransDealByDeal
        eAcquisitionPipeline
        eStatusSummary
        eRentRoll
    End Enum

    ''' <summary>
    ''' After eShort = 1 the remaining members follow in order, ending with eResidentialFactSheet at
    ''' 12.
    ''' </summary>
    Public Enum eReportType
        eNotSet = 0
        eShort = 1
        eLong
        eIndividual
        eIndividualWithPhotos
        eList
        eFeaturedProperty
        eCoverPresentation
        eTransactionReport
        eFullCommercialTransaction
        eFullResidentialTransaction
        eAvailReportNonIncome
        eResidentialFactSheet
    End Enum

    Public Enum eDealReportType
        eRegularReport = 1
        eSubReport
        eSeparateSheets
    End Enum

    Public Enum ePhotos
        withoutPhotos = 0
        withPhotos = 1
    End Enum

    Public Enum ePrintOptions
        eDisplay = 0
        ePrint = 1
        eSavetoComputer = 2
        eEmail = 3
        eSavetoSimple = 4
    End Enum

    ''' <summary>
    ''' There are no explicit values, so eReportCriteriaOpt is 0 and ePerformance is 17.
    ''' </summary>
    Public Enum eReportTabs
        eReportCriteriaOpt
        epropReportTypeComRes
        eTypeShortLong
        eCriteriaPropType
        eTransStatus
        eCityState
        eSalespeople
        eBanks
        eMainContact
        ePhotos
        eSorting
        eContactGrouping
        ePrint
        eBrochure
        ePresentations
        eExecutiveSummary
        eOptions
        ePerformance
    End Enum

    Public ReportCriteriaUC As Integer ' store the uc
    Public ReportCriteriaName As String
    ''' <summary>
    ''' A new instance holds 0 here, which matches no named eReportNames member because that enum
    ''' starts at 1. By the same rule, reportMode starts as eContact and reportType starts as
    ''' eNotSet.
    ''' </summary>
    Public ReportName As eReportNames
    Public TabSet As String
    Public reportMode As eReportMode  '  0 = Contact Report; 1 = Property Report; 2 = Transaction Report
    Public reportType As eReportType 'eShort = 1, eLong, eIndividual, eIndividualWithPhotos
    Public selectedStatus As String  ' Status UC
    Public selectedTypes As String
    Public ReportCriteriaStored As Boolean = False

    ' Transactions Only
    Public brokerageSelected As Boolean = False
    Public financingSelected As Boolean = False
    Public leasingSelected As Boolean = False
    Public separateSheets As Boolean = False
    Public selectedDealTypes As String
    ''' <summary>
    ''' Defaults to eDisplay, the 0 member. withPhotos likewise defaults to withoutPhotos.
    ''' </summary>
    Public printOption As ePrintOptions
    Public SortBy As String
    Public isResidential As Boolean
    Public selectedPhotos As String
    Public selectedStatusChangedTo As String
    Public StatusChangedFromDate As String
    Public StatusChangedToDate As String
    Public selectedSalespeople As String
    Public AllSalespeopleSelected As Boolean = False
    Public SalespeopleVsCommissionSplitters As Integer
    Public selectedMainContact As String
    Public selectedPropHouseTypes As String
    Public withCommissions As Boolean = False
    Public selectedBanks As String
    Public ExpectedClosingDateFrom As String
    Public ExpectedClosingDateTo As String
    Public ExpectedClosingDateSelected As Boolean = False
    Public selectedCities As String
    Public selectedStates As String
    Public DealTeam As Boolean
    Public Divisions As Boolean
    Public CurrentStatusChangedFromDate As String
    Public CurrentStatusChangedToDate As String
    Public SelectedUsers As String
    ''' <summary>
    ''' This field and IncludeRentRollUnits are typed Object, so under Option Strict On a reader
    ''' must cast them explicitly before use.
    ''' </summary>
    Public ContactGroupToPrint As Object
    Public IncludeRentRollUnits As Object

    Public IndividualReportUC As Integer

    Public withPhotos As ePhotos

    ' PROPERTY REPORT
    Public PropertyFinancialDS As DataSet = Nothing
    Public reportStyle As String = ""

    '' PropertyFinancialDS or TransactionDS is used to fill data for reports (Related Contacts report) that cannot filter data on a subreport
    Public TransactionDS As DataSet = Nothing

End Class
