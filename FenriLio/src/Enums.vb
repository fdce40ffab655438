''' <summary>
''' Collects the application's enumerations and two shared lookups that turn an enum value into
''' display text. Each lookup is a Select Case over listed members. A value with no matching Case
''' leaves the local string unassigned, so the function returns Nothing. Most enums set their first
''' member to 1 and let the rest count up by one, so a member's value depends on its position.
''' </summary>
Public Class Enums

	''' <summary>
	''' Names only six tables. Singular defaults to True, so ePropertyTable gives "Property", and
	''' with singular False it gives "Properties"; any other member, such as eLogosTable, returns
	''' Nothing.
	''' </summary>
	Public Shared Function GetTableNameFromEnum(ByVal tbluc As eTables, Optional ByVal singular As Boolean = True) As String
		Dim s As String

		Select Case tbluc
			Case eTables.eContactTable
				s = IIf(singular, "Contact", "Contacts")
			Case eTables.eDealTable
				s = IIf(singular, "Deal", "Deals")
			Case eTables.ePropertyTable
				s = IIf(singular, "Property", "Properties")
			Case eTables.eBidTable
				s = IIf(singular, "Bid", "Bids")
			Case eTables.eLeaseTable
				' eLeaseTable reads as Lease Offer or Lease Offers, not as its member name.
				s = IIf(singular, "Lease Offer", "Lease Offers")
			Case eTables.eQuoteTable
				s = IIf(singular, "Quote", "Quotes")
		End Select

		Return s
	End Function

	''' <summary>
	''' Every member from eBuyer to eSalesperson has a Case, so only eNone or a number outside the
	''' enum returns Nothing; eClosingAgent is the one name with a space.
	''' </summary>
	Public Shared Function GetABookClassTypeNameFromEnum(ByVal classtypeuc As eABookClassTypes) As String
		Dim s As String

		Select Case classtypeuc
			Case eABookClassTypes.eBuyer
				s = "Buyer"
			Case eABookClassTypes.eInvestor
				s = "Investor"
			Case eABookClassTypes.eLender
				s = "Lender"
			Case eABookClassTypes.eTenant
				s = "Tenant"
			Case eABookClassTypes.eAppraiser
				s = "Appraiser"
			Case eABookClassTypes.eEngineer
				s = "Engineer"
			Case eABookClassTypes.eInspector
				s = "Inspector"
			Case eABookClassTypes.eBorrower
				s = "Borrower"
			Case eABookClassTypes.eLandlord
				s = "Landlord"
			Case eABookClassTypes.eSeller
				s = "Seller"
			Case eABookClassTypes.eSyndicator
				s = "Syndicator"
			Case eABookClassTypes.eUnderwriter
				s = "Underwriter"
			Case eABookClassTypes.eAttorney
				s = "Attorney"
			Case eABookClassTypes.eClosingAgent
				s = "Closing Agent"
			Case eABookClassTypes.eAccountant
				s = "Accountant"
			Case eABookClassTypes.eProcessor
				s = "Processor"
			Case eABookClassTypes.eMiscellaneous
				s = "Miscellaneous"
			Case eABookClassTypes.eSalesperson
				s = "Salesperson"
		End Select

		Return s
	End Function

	''' <summary>
	''' ePalm is 1, ePocketPC 2 and eBlackBerry 3.
	''' </summary>
	Public Enum PDATypes
		ePalm = 1
		ePocketPC
		eBlackBerry
	End Enum

	''' <summary>
	''' eNone is 0 and eBuyer 1, and counting up from there puts eSalesperson at 18.
	''' </summary>
	Public Enum eABookClassTypes
		eNone = 0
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

	Public Enum eABookStatus
		eActive = 1
	End Enum

	Public Enum eABookEntityTypes
		eIndividual = 1
		eCompany
		eEntity
	End Enum

	Public Enum eABookProfileDealViewTypes
		eCommercial = 1
		eResidential
	End Enum

	''' <summary>
	''' Its five members carry the same numbers as the like-named members of eABookClassTypes: eNone
	''' 0, eBuyer 1, eInvestor 2, eLender 3, eTenant 4.
	''' </summary>
	Public Enum eABookProfileTypes
		eNone = 0
		eBuyer = 1
		eInvestor
		eLender
		eTenant
	End Enum

	''' <summary>
	''' eSub is 1, so eSentBack is 2, eApp 3, eRej 4 and eViewing 5.
	''' </summary>
	Public Enum eApprovalStatus
		eSub = 1
		eSentBack
		eApp
		eRej
		eViewing
	End Enum

	Public Enum eCommissionBreakdownTypes
		eCobroker = 1
		eInternalBroker
	End Enum

	Public Enum eCommissionPercentTypes
		eOffTheTop = 1
		eAfterThirdParty
	End Enum

	Public Enum eContactDescriptions
		eLender = 1
		eBroker
		eBorrower
		eCoBroker
		eBuyer
		eSeller
		eLandlord
		eTenant
		eOwner
	End Enum

	Public Enum eContactEntityTypes
		eIndividual = 1
		eCompany
		eEntity
	End Enum

	Public Enum eCustomFeatures
		eDivisions = 1
		eDealTeams
		eLeads
	End Enum

	''' <summary>
	''' Counts up from eText at 1, so eLookupEditable is 7, eDate 9 and eHyperlink 10.
	''' </summary>
	Public Enum eCustomFieldDataTypes
		eText = 1
		eDecimal
		eInteger
		eCurrency
		ePercent
		eBoolean
		eLookupEditable
		eLookupUneditable
		eDate
		eHyperlink
	End Enum

	''' <summary>
	''' Twelve roles numbered 1 to 12, four per deal kind: leasing 1 to 4, financing 5 to 8,
	''' brokerage 9 to 12.
	''' </summary>
	Public Enum eDealCreators
		' Creation Roles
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

	''' <summary>
	''' eAllDeals is 0, which leaves the three deal kinds at 1, 2 and 3.
	''' </summary>
	Public Enum eDealTypes
		eAllDeals = 0
		eFinancingDeal = 1
		eBrokerageDeal
		eLeasingDeal
	End Enum

	Public Enum eDirectBrokerage
		eDirect = 1
		eDirectAndOrBrokerage
		eOnBehalfOfTenant
		eOnBehalfOfLandlord
		eOnBehalfOfBuyer
		eOnBehalfOfSeller
		eThroughBroker
	End Enum

	''' <summary>
	''' No member has a set value, so numbering starts at 0 and each UseEmailN comes out equal to N.
	''' </summary>
	Public Enum eEmailAddressToUse
		UseFirstEmailThatExists
		UseEmail1
		UseEmail2
		UseEmail3
	End Enum

	Public Enum eDocumentTypes
		eDocument = 1
		ePhoto
		eEmail
		eReport
	End Enum

	Public Enum eDocumentUseType
		eReport = 1
		eFax
		eTemplate
	End Enum

	''' <summary>
	''' eNone is -1, which puts eContacts at 0, eProperties at 1 and eTransactions at 2.
	''' </summary>
	Public Enum eFoldersWithViews
		eNone = -1
		eContacts
		eProperties
		eTransactions
	End Enum

	Public Enum eLeadAssignmentStatuses
		eAssigned = 1
		eUnassigned
		eReturned
	End Enum

	Public Enum eLicenseSchema
		eConcurrent = 1
		eNamed
		eMixedmode
		ePerSeat
	End Enum

	Public Enum eNotificationTypes
		eApprovedDealOpentoAllBrokers = 1
		eDealWaitingApproval
		eYourDealHasBeenApproved
		eYourDealHasBeenRejected
		eYourDealWasSentBack
		eNewBidAmountWasEntered
		eBidAmountWasChanged
	End Enum

	''' <summary>
	''' Starts at 0: eNo is 0, eYes 1 and eError 2.
	''' </summary>
	Public Enum eOutlookIsOpen
		eNo
		eYes
		eError
	End Enum

	Public Enum eOwningEntityTypes
		eIndividual = 1
		ePartnership
		eCorporation
	End Enum

	Public Enum ePriceAnalysisTypeSelected
		eListingPrice = 1
		ePricePerSqFt
		ePricePerUnit
		eGRM
		eCapRate
	End Enum

	Public Enum ePropClassType
		eResidential = 1
		eMultiFamily
		eCommercial
		eRetail
		eMixedUse
		eLand
		eMiscelaneous
		ePackage
		eUnit
	End Enum

	Public Enum ePropertyTypes
		eGroup = 1
		eBuilding
		eUnit
	End Enum

	Public Enum eReplacementReserveTypeSelected
		eWholeDollars = 1
		eDollarsPerSqFt
		eDollarsPerUnit
	End Enum

	Public Enum eScaleModeConstants
		vbInches = 1
		vbPixels
		vbCentimeters
		vbPoints
	End Enum

       ''' <summary>
       ''' Values run 1 to 19 by position, so a member inserted mid-list would shift the number of
       ''' every later right.
       ''' </summary>
       Public Enum eSecurityRight
           eAccessAdministratorPage = 1
           eDeleteContacts
           eDeleteProperties
           eViewContactsOfOthers
           eViewPropertiesofOthers
           eEditContactOwnership                   'Permission to edit the folderID of a contact record
           eApproveTransactions
           eEditTransactionStatusChangedHistory
           eViewCommissionsOfOthers                'Permission to view commissions of others
           eViewCommissionsOnMyDeals               'Permission to view commissions on your own deals
           eExportToExcel                          'Permission to export data to excel from grids
           eImportFromExcel                        'Permission to import contacts from excel
           eViewDuplicateContactList               'Permission to view the duplicate contact list
           eEditDealsOfOthers                      'Permission to edit deals of others
           eEditCompanyContacts                    'permission to edit company name, code, and company contacts
           eEditContactsOfOthers                   'permission to edit contacts of others
           eAssignLeads                            'permission to assign leads to users
           eEditFileNumber                         'permission to change file numbers in contact functions
           ePrintContactsOfOthers                  'permission to print contacts that are not yours
       End Enum

	Public Enum eSoftwareLevel
		eBasic = 1
		ePro
		ePremier
	End Enum

	''' <summary>
	''' eContactTable through eDocumentTable run 1 to 31. eAll and eNotSpecified break the run, so
	''' eListingsTable is set to 101 explicitly; without that it would follow eNotSpecified as 1 and
	''' share eContactTable's number. The rest count on from 101, ending with ePropertyCompSaleTable
	''' at 111.
	''' </summary>
	Public Enum eTables
		eContactTable = 1
		ePropertyTable
		eDealTable
		eABookLocationTable
		eABookEntryTypeTable
		eABookLocationTypeTable
		ePropertyRelatedContactsTable
		eCompanyInfoTable
		eUserSecurityGroupsTable
		eQuoteTable
		eBidTable
		eLeaseTable
		eLogosTable
		eDealFinancingTable
		eDealBrokerageTable
		eDealLeasingTable
		eLeadsTable
		eEmailTemplatesTable
		eCommissionsTable
		eAbookRelatedTeam
		ePropertyRelatedTeamTable
		eDealRelatedTeamTable
		eDocTemplateRelatedTeamTable
		eEmailTemplateRelatedTeamTable
		eCustomAttributeFieldRelatedTeamTable
		eActionPlanTemplateRelatedTeamTable
		eExcelImportMapRelatedTeamTable
		eImportBatchRelatedTeamTable
		eAppointmentTable
		eTodoTable
		eDocumentTable
		eAll = 100
		eNotSpecified = 0
		eListingsTable = 101
		eDevelopmentTable
		eCommercialTable
		eBuyerLinkTable
		eListingLeadsTable
		eContractTable
		eClosingTable
		eABookRelatedCriteriaTable
		eDocTemplatesTable
		ePropertyCompRentalTable
		ePropertyCompSaleTable
	End Enum

	''' <summary>
	''' No set values, so eNotRelated is 0, eWatcher 1 and eOwner 2.
	''' </summary>
	Public Enum eUserDealPropertyRelationships
		eNotRelated
		eWatcher
		eOwner
	End Enum

	Public Enum eUserOptions
		eSyncOutlookCategories = 1
		eOutlookUnmappedCategoriesAction
	End Enum

End Class
