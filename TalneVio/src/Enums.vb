' Defines numbered enumerations for address-book, deal, property, table and option choices,
' gathered in one Enums class, plus three shared functions that turn a choice into display text.
' GetTableNameFromEnum and GetABookClassTypeNameFromEnum map enum members to text through Select
' Case. GetProfileTypeDescription instead tests a profile object's runtime type against a chain of
' ZallaLix profile classes. None of the functions keeps state, so they can be called in any order.
' Each returns Nothing when its input matches none of its cases, so the caller gets no text rather
' than an error.
Imports System

Namespace [Global]
Public Class Enums

#Region "Enums"
    ''' <summary>
    ''' Values run 1 to 18 with no gaps, and the first four share their numbers with
    ''' eABookProfileTypes (Buyer 1, Investor 2, Lender 3, Tenant 4).
    ''' </summary>
    Public Enum eABookClassTypes
        eBuyer = 1
        eInvestor = 2
        eLender = 3
        eTenant = 4
        eAppraiser = 5
        eEngineer = 6
        eInspector = 7
        eBorrower = 8
        eLandlord = 9
        eSeller = 10
        eSyndicator = 11
        eUnderwriter = 12
        eAttorney = 13
        eClosingAgent = 14
        eAccountant = 15
        eProcessor = 16
        eMiscellaneous = 17
        eSalesperson = 18
    End Enum
    Public Enum eABookEntityTypes
        eIndividual = 1
        eCompany = 2
        eEntity = 3
    End Enum
    Public Enum eABookProfileDealViewTypes
        eCommercial = 1
        eResidential = 2
    End Enum
    Public Enum eABookProfileTypes
        eBuyer = 1
        eInvestor = 2
        eLender = 3
        eTenant = 4
    End Enum
    Public Enum eApprovalStatus
        eSub = 1
        eSentBack = 2
        eApp = 3
        eRej = 4
        eViewing = 5
    End Enum
    Public Enum eCommissionBreakdownTypes
        eCobroker = 1
        eInternalBroker = 2
    End Enum
    Public Enum eCommissionPercentTypes
        eOffTheTop = 1
        eAfterThirdParty = 2
    End Enum
    ''' <summary>
    ''' These numbers do not line up with eABookClassTypes: eLender is 1 here but 3 there, so a
    ''' value cannot be cast from one enum to the other and keep its meaning.
    ''' </summary>
    Public Enum eContactDescriptions
        eLender = 1
        eBroker = 2
        eBorrower = 3
        eCoBroker = 4
        eBuyer = 5
        eSeller = 6
        eLandlord = 7
        eTenant = 8
        eOwner = 9
    End Enum
    Public Enum eCustomFieldDataTypes
        eText = 1
        eDecimal = 2
        eInteger = 3
        eCurrency = 4
        ePercent = 5
        eBoolean = 6
        eLookupEditable = 7
        eLookupUneditable = 8
        eDate = 9
        eHyperlink = 10
    End Enum

    ''' <summary>
    ''' Members come in blocks of four per deal kind: leasing 1 to 4, financing 5 to 8 and brokerage
    ''' 9 to 12. This order differs from eDealTypes, where leasing is 3.
    ''' </summary>
    Public Enum eDealCreators
        eLeasingDealBroker = 1
        eLeasingDealOwner = 2
        eLeasingDealTenant = 3
        eLeasingDealCoBroker = 4
        eFinancingDealBorrower = 5
        eFinancingDealBroker = 6
        eFinancingDealCoBroker = 7
        eFinancingDealLender = 8
        eBrokerageDealBroker = 9
        eBrokerageDealCoBroker = 10
        eBrokerageDealBuyer = 11
        eBrokerageDealSeller = 12
    End Enum

    Public Enum eDealTypes
        eFinancingDeal = 1
        eBrokerageDeal = 2
        eLeasingDeal = 3
    End Enum
    Public Enum eDirectBrokerage
        eDirect = 1
        eDirectAndOrBrokerage = 2
        eOnBehalfOfTenant = 3
        eOnBehalfOfLandlord = 4
        eOnBehalfOfBuyer = 5
        eOnBehalfOfSeller = 6
        eThroughBroker = 7
    End Enum
    Public Enum eDocumentTypes
        eDocument = 1
        ePhoto = 2
    End Enum
    ''' <summary>
    ''' Only this enum starts at -1, so eNone sits below the zero-based folder members, and a
    ''' default zero value means eContacts rather than eNone.
    ''' </summary>
    Public Enum eFoldersWithViews
        eNone = -1
        eContacts = 0
        eProperties = 1
        eTransactions = 2
    End Enum
    Public Enum eLeadAssignmentStatuses
        eAssigned = 1
        eUnassigned = 2
        eReturned = 3
    End Enum
    Public Enum eNotificationTypes
        eApprovedDealOpentoAllBrokers = 1
        eDealWaitingApproval = 2
        eYourDealHasBeenApproved = 3
        eYourDealHasBeenRejected = 4
        eYourDealWasSentBack = 5
    End Enum
    ''' <summary>
    ''' Zero is eNo, so an unset value of this type reads as not open.
    ''' </summary>
    Public Enum eOutlookIsOpen
        eNo = 0
        eYes = 1
        eError = 2
    End Enum
    Public Enum eOwningEntityTypes
        eIndividual = 1
        ePartnership = 2
        eCorporation = 3
    End Enum
    Public Enum ePriceAnalysisTypeSelected
        eListingPrice = 1
        ePricePerSqFt = 2
        ePricePerUnit = 3
        eGRM = 4
        eCapRate = 5
    End Enum
    Public Enum ePropClassType
        eResidential = 1
        eMultiFamily = 2
        eCommercial = 3
        eRetail = 4
        eMixedUse = 5
        eLand = 6
        eMiscelaneous = 7
        ePackage = 8
    End Enum
    Public Enum ePropertyTypes
        eGroup = 1
        eBuilding = 2
        eUnit = 3
    End Enum
    Public Enum eReplacementReserveTypeSelected
        eWholeDollars = 1
        eDollarsPerSqFt = 2
        eDollarsPerUnit = 3
    End Enum
    ''' <summary>
    ''' eAll is 100, well apart from the 1 to 17 run of single tables, and GetTableNameFromEnum has
    ''' no case for it.
    ''' </summary>
    Public Enum eTables
        eContactTable = 1
        ePropertyTable = 2
        eDealTable = 3
        eABookLocationTable = 4
        eABookEntryTypeTable = 5
        eABookLocationTypeTable = 6
        ePropertyRelatedContactsTable = 7
        eCompanyInfoTable = 8
        eUserSecurityGroupsTable = 9
        eQuoteTable = 10
        eBidTable = 11
        eLeaseTable = 12
        eLogosTable = 13
        eDealFinancingTable = 14
        eDealBrokerageTable = 15
        eDealLeasingTable = 16
        eLeads = 17
        eAll = 100
    End Enum
    Public Enum eUserOptions
        eSyncOutlookCategories = 1
    End Enum
    ''' <summary>
    ''' Only ePalm has an explicit value; ePocketPC and eBlackBerry take 2 and 3 by counting on from
    ''' it.
    ''' </summary>
    Public Enum PDATypes
        ePalm = 1
        ePocketPC
        eBlackBerry
    End Enum
#End Region

#Region "Enum functions"
    ''' <summary>
    ''' Covers six of the eTables members; any other, such as eAll or eLeads, leaves the Select
    ''' without a Return and yields Nothing. The singular flag picks between the two literals; for
    ''' example, eLeaseTable with singular False gives "Lease Offers".
    ''' </summary>
    Public Shared Function GetTableNameFromEnum(ByVal tbluc As eTables, Optional ByVal singular As Boolean = True) As String
        Select Case tbluc
            Case eTables.eContactTable
                ' IIf returns Object, hence the CType back to String. Both branches are literals,
                ' so IIf evaluating both arguments has no side effect.
                Return CType(IIf(singular, "Contact", "Contacts"), String)
            Case eTables.eDealTable
                Return CType(IIf(singular, "Deal", "Deals"), String)
            Case eTables.ePropertyTable
                Return CType(IIf(singular, "Property", "Properties"), String)
            Case eTables.eBidTable
                Return CType(IIf(singular, "Bid", "Bids"), String)
            Case eTables.eLeaseTable
                Return CType(IIf(singular, "Lease Offer", "Lease Offers"), String)
            Case eTables.eQuoteTable
                Return CType(IIf(singular, "Quote", "Quotes"), String)
        End Select
    End Function
    ''' <summary>
    ''' Has a case for each of the 18 members, so only a value cast from an integer outside 1 to 18
    ''' returns Nothing. eClosingAgent is the one name whose text contains a space.
    ''' </summary>
    Public Shared Function GetABookClassTypeNameFromEnum(ByVal classtypeuc As eABookClassTypes) As String
        Select Case classtypeuc
            Case eABookClassTypes.eBuyer
                Return "Buyer"
            Case eABookClassTypes.eInvestor
                Return "Investor"
            Case eABookClassTypes.eLender
                Return "Lender"
            Case eABookClassTypes.eTenant
                Return "Tenant"
            Case eABookClassTypes.eAppraiser
                Return "Appraiser"
            Case eABookClassTypes.eEngineer
                Return "Engineer"
            Case eABookClassTypes.eInspector
                Return "Inspector"
            Case eABookClassTypes.eBorrower
                Return "Borrower"
            Case eABookClassTypes.eLandlord
                Return "Landlord"
            Case eABookClassTypes.eSeller
                Return "Seller"
            Case eABookClassTypes.eSyndicator
                Return "Syndicator"
            Case eABookClassTypes.eUnderwriter
                Return "Underwriter"
            Case eABookClassTypes.eAttorney
                Return "Attorney"
            Case eABookClassTypes.eClosingAgent
                Return "Closing Agent"
            Case eABookClassTypes.eAccountant
                Return "Accountant"
            Case eABookClassTypes.eProcessor
                Return "Processor"
            Case eABookClassTypes.eMiscellaneous
                Return "Miscellaneous"
            Case eABookClassTypes.eSalesperson
                Return "Salesperson"
        End Select
    End Function
    ''' <summary>
    ''' Each branch tests the runtime type with TypeOf and takes the first match, checking the
    ''' commercial classes before the residential ones. A Nothing profile fails every TypeOf test,
    ''' as does any profile class not listed, and the function then returns Nothing.
    ''' </summary>
    Public Shared Function GetProfileTypeDescription(ByVal profile As ZallaLix.clsAddressBookProfile) As String
        If (TypeOf profile Is ZallaLix.clsAddressBookProfileBuyerCommercial) Then
            Return "Buyer Commercial"
        ElseIf (TypeOf profile Is ZallaLix.clsAddressBookProfileInvestorCommercial) Then
            Return "Investor Commercial"
        ElseIf (TypeOf profile Is ZallaLix.clsAddressBookProfileLenderCommercial) Then
            Return "Lender Commercial"
        ElseIf (TypeOf profile Is ZallaLix.clsAddressBookProfileTenantCommercial) Then
            Return "Tenant Commercial"
        ElseIf (TypeOf profile Is ZallaLix.clsAddressBookProfileBuyerResidential) Then
            Return "Buyer Residential"
        ElseIf (TypeOf profile Is ZallaLix.clsAddressBookProfileInvestorResidential) Then
            Return "Investor Residential"
        ElseIf (TypeOf profile Is ZallaLix.clsAddressBookProfileLenderResidential) Then
            Return "Lender Residential"
        ElseIf (TypeOf profile Is ZallaLix.clsAddressBookProfileTenantResidential) Then
            Return "Tenant Residential"
        End If
    End Function
#End Region

End Class
End Namespace
