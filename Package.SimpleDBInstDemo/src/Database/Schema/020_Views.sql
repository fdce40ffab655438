-- Property sheet of the reports (011 dsPropertyFinancials): the property with its financials, classification,
-- neighborhood, borough, building code and owning entity. Figures the report works out itself are NULL here.
CREATE VIEW [dbo].[vw_Crystal_PropertyData] AS
SELECT
	P.PropertyFileAsName AS [PropertyFileAsName],
	P.PropertyTypeUC_FK AS [PropertyTypeUC_FK],
	P.PropertyDescription AS [PropertyDescription],
	ISNULL(P.PropertyStreetNumber, '') + ' ' + ISNULL(P.PropertyStreetName, '') AS [PropertyAddress],
	ISNULL(P.PropertyCity, '') + ', ' + ISNULL(P.PropertyState, '') + ' ' + ISNULL(P.PropertyZip, '') AS [PropertyCityStateZip],
	P.PropertyCounty AS [PropertyCounty],
	P.PropertyLocation AS [PropertyLocation],
	P.PropertyBlock AS [PropertyBlock],
	P.PropertyLot AS [PropertyLot],
	P.PropertySqFeet AS [PropertySqFeet],
	P.PropertyNumberFloors AS [PropertyNumberFloors],
	P.PropertyNumberBeds AS [PropertyNumberBeds],
	P.PropertyNumberBaths AS [PropertyNumberBaths],
	P.PropertyWhoModifiedUserLogin_FK AS [PropertyWhoModifiedUserLogin_FK],
	P.PropertyNumberRooms AS [PropertyNumberRooms],
	P.PropertyRoomLayout AS [PropertyRoomLayout],
	P.PropertyLotSize AS [PropertyLotSize],
	P.PropertyBuildingSize AS [PropertyBuildingSize],
	P.PropertyNumberBuildings AS [PropertyNumberBuildings],
	P.PropertyNumberTotalUnits AS [PropertyNumberTotalUnits],
	P.PropertyNumberCommercialUnits AS [PropertyNumberCommercialUnits],
	P.PropertyNumberResidentialUnits AS [PropertyNumberResidentialUnits],
	P.PropertyNumberRetailUnits AS [PropertyNumberRetailUnits],
	P.PropertyUnitNumber AS [PropertyUnitNumber],
	P.PropertyUnitLine AS [PropertyUnitLine],
	P.PropertyClassificationUC_FK AS [PropertyClassificationUC_FK],
	OE.ABookFileAs AS [PropertyOwningEntityName],
	P.PropertyMainContactABookUC_FK AS [PropertyMainContactABookUC_FK],
	P.PropertyMyOwn AS [PropertyMyOwn],
	P.PropertyEnviroIssues AS [PropertyEnviroIssues],
	P.PropertyPrivate AS [PropertyPrivate],
	P.PropertyComments AS [PropertyComments],
	P.PropertyDeleted AS [PropertyDeleted],
	P.PropertyDateTimeEntered AS [PropertyDateTimeEntered],
	P.PropertyWhoEnteredUserLogin_FK AS [PropertyWhoEnteredUserLogin_FK],
	P.PropertyDateTimeModified AS [PropertyDateTimeModified],
	PC.PropertyClassificationType AS [PropertyClassificationType],
	PC.PropertyClassificationIsUnit AS [PropertyClassificationIsUnit],
	PC.PropertyClassificationIsSingleFamily AS [PropertyClassificationIsSingleFamily],
	PC.PropertyClassificationIsResidential AS [PropertyClassificationIsResidential],
	PF.PropertyFinancialsEffectiveGrossIncome AS [PropertyFinancialsEffectiveGrossIncome],
	PF.PropertyFinancialsVacancyPercent AS [PropertyFinancialsVacancyPercent],
	PF.PropertyFinancialsVacancyDollars AS [PropertyFinancialsVacancyDollars],
	PF.PropertyFinancialsReserveExpenses AS [PropertyFinancialsReserveExpenses],
	PF.PropertyFinancialsLoanType AS [PropertyFinancialsLoanType],
	PF.PropertyFinancialsCapRate AS [PropertyFinancialsCapRate],
	PF.PropertyFinancialsInterestRate AS [PropertyFinancialsInterestRate],
	PF.PropertyFinancialsLTV AS [PropertyFinancialsLTV],
	PF.PropertyFinancialsPurchasePrice AS [PropertyFinancialsPurchasePrice],
	PF.PropertyFinancialsLoanAmount AS [PropertyFinancialsLoanAmount],
	PF.PropertyFinancialsTerm AS [PropertyFinancialsTerm],
	PF.PropertyFinancialsAmort AS [PropertyFinancialsAmort],
	PF.PropertyFinancialsOtherIncome AS [PropertyFinancialsOtherIncome],
	PF.PropertyFinancialsRentalIncome AS [PropertyFinancialsRentalIncome],
	PF.PropertyFinancialsManagementExpensePercent AS [PropertyFinancialsManagementExpensePercent],
	PF.PropertyFinancialsManagementExpenseDollars AS [PropertyFinancialsManagementExpenseDollars],
	PF.PropertyFinancialsOtherExpenses AS [PropertyFinancialsOtherExpenses],
	PF.PropertyFinancialsTotalExpenses AS [PropertyFinancialsTotalExpenses],
	PF.PropertyFinancialsNOIBeforeRR AS [PropertyFinancialsNOIBeforeRR],
	PF.PropertyFinancialsNOIAfterRR AS [PropertyFinancialsNOIAfterRR],
	PF.PropertyFinancialsROI_PurchasePrice AS [PropertyFinancialsROI_PurchasePrice],
	PF.PropertyFinancialsROI_ClosingCostPercent AS [PropertyFinancialsROI_ClosingCostPercent],
	PF.PropertyFinancialsROI_ClosingCostDollars AS [PropertyFinancialsROI_ClosingCostDollars],
	PF.PropertyFinancialsROI_LoanAmount AS [PropertyFinancialsROI_LoanAmount],
	PF.PropertyFinancialsROI_NOI AS [PropertyFinancialsROI_NOI],
	PF.PropertyFinancialsROI_MonthlyPI AS [PropertyFinancialsROI_MonthlyPI],
	PF.PropertyFinancialsTIDollars AS [PropertyFinancialsTIDollars],
	PF.PropertyFinancialsTIDollarsPerSqFt AS [PropertyFinancialsTIDollarsPerSqFt],
	PF.PropertyFinancialsTISqFt AS [PropertyFinancialsTISqFt],
	PF.PropertyFinancialsTIDollarsPerUnit AS [PropertyFinancialsTIDollarsPerUnit],
	PF.PropertyFinancialsTIUnits AS [PropertyFinancialsTIUnits],
	PF.PropertyFinancialsLCDollars AS [PropertyFinancialsLCDollars],
	PF.PropertyFinancialsLCDollarsPerSqFt AS [PropertyFinancialsLCDollarsPerSqFt],
	PF.PropertyFinancialsLCSqFt AS [PropertyFinancialsLCSqFt],
	PF.PropertyFinancialsLCDollarsPerUnit AS [PropertyFinancialsLCDollarsPerUnit],
	PF.PropertyFinancialsLCUnits AS [PropertyFinancialsLCUnits],
	PF.PropertyFinancialsComments AS [PropertyFinancialsComments],
	PF.PropertyFinancialsDateTimeEntered AS [PropertyFinancialsDateTimeEntered],
	PF.PropertyFinancialsWhoEnteredUserLogin_FK AS [PropertyFinancialsWhoEnteredUserLogin_FK],
	PF.PropertyFinancialsDateTimeModified AS [PropertyFinancialsDateTimeModified],
	PF.PropertyFinancialsWhoModifiedUserLogin_FK AS [PropertyFinancialsWhoModifiedUserLogin_FK],
	PF.PropertyFinancialsCalculatorType AS [PropertyFinancialsCalculatorType],
	PF.PropertyFinancialsAdditionalRentalIncome AS [PropertyFinancialsAdditionalRentalIncome],
	BC.BuildingCodeDescription AS [BuildingCodeDescription],
	P.PropertyUC AS [PropertyUC],
	N.Neighborhood AS [Neighborhood],
	B.BoroughDescription AS [BoroughDescription],
	CAST(NULL AS varchar(255)) AS [PropInfoSum],
	PF.PropertyFinancialsMontlyPI AS [PropertyFinancialsMontlyPI],
	PF.PropertyFinancialsAnnualPI AS [PropertyFinancialsAnnualPI],
	PF.PropertyFinancialsDSCRBeforeRR AS [PropertyFinancialsDSCRBeforeRR],
	PF.PropertyFinancialsDSCRAfterRR AS [PropertyFinancialsDSCRAfterRR],
	CAST(NULL AS float) AS [TotalCost],
	CAST(NULL AS float) AS [TotalCashInvestment],
	CAST(NULL AS float) AS [NetCashReturn],
	CAST(NULL AS float) AS [PrincipalReduction],
	CAST(NULL AS float) AS [TotalCashReturn],
	CAST(NULL AS float) AS [CashOnCash],
	CAST(NULL AS float) AS [ROI],
	P.PropertyNumberIndustrialUnits AS [PropertyNumberIndustrialUnits],
	CAST(NULL AS varchar(255)) AS [Image1],
	CAST(NULL AS image) AS [Photo1],
	CAST(NULL AS varchar(255)) AS [Image2],
	CAST(NULL AS image) AS [Photo2],
	CAST(NULL AS varchar(255)) AS [Image3],
	CAST(NULL AS image) AS [Photo3],
	CAST(NULL AS varchar(255)) AS [Image4],
	CAST(NULL AS image) AS [Photo4],
	P.PropertySqFtResidential AS [PropertySqFtResidential],
	P.PropertySqFtCommercial AS [PropertySqFtCommercial],
	P.PropertySqFtRetail AS [PropertySqFtRetail],
	P.PropertySqFtIndustrial AS [PropertySqFtIndustrial],
	P.PropertyOwningEntityABookUC_FK AS [PropertyOwningEntityABookUC_FK],
	P.PropertyNotes AS [PropertyNotes],
	P.PropertyResidentialDownPayment AS [PropertyResidentialDownPayment],
	P.PropertyResidentialTaxes AS [PropertyResidentialTaxes],
	P.PropertyResidentialInsurance AS [PropertyResidentialInsurance],
	CAST(NULL AS image) AS [Logo1]
FROM tblProperty P
LEFT JOIN tblPropertyFinancials PF ON PF.PropertyFinancialsPropertyUC_FK = P.PropertyUC
LEFT JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = P.PropertyClassificationUC_FK
LEFT JOIN tblNeighborhood N ON N.NeighborhoodUC = P.PropertyNeighborhoodUC_FK
LEFT JOIN tblBorough B ON B.BoroughCode = P.PropertyBoroughCode_FK
LEFT JOIN tblBuildingCode BC ON BC.BuildingCode = P.PropertyBuildingCode_FK
LEFT JOIN tblAddressBook OE ON OE.ABookUniqueCode = P.PropertyOwningEntityABookUC_FK
GO

-- Each contact's phone numbers as digits only (no brackets, dashes, spaces, dots or slashes), for finding
-- duplicate contacts (011 DuplicateContactList).
CREATE VIEW [dbo].[vw_UnformatedPhoneNumber] AS
SELECT
	ABookUniqueCode,
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneBusinessFax, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneBusinessFax],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneHomeFax, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneHomeFax],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneOtherFax, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneOtherFax],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneAssistant, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneAssistant],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneBusiness1, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneBusiness1],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneBusiness2, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneBusiness2],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneCallback, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneCallback],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneCar, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneCar],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneCompany, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneCompany],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneHome, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneHome],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneHome2, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneHome2],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneISDN, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneISDN],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneMobile, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneMobile],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneOther, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneOther],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhonePager, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhonePager],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhonePrimary, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhonePrimary],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneRadio, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneRadio],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneTelex, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneTelex],
	REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ISNULL(PhoneTTYTDD, ''), '(', ''), ')', ''), '-', ''), ' ', ''), '.', ''), '/', '') AS [uPhoneTTYTDD]
FROM tblAddressBook
GO

-- The contact entry types (TalneVioDataSet.VWEntryType).
CREATE VIEW [dbo].[VWEntryType] AS
SELECT ABookEntryTypeUC, ABookEntryTypeDescription, ABookClassTypeUC_FK
FROM tblABookEntryType
GO

-- The entry types given to each contact (TalneVioDataSet.VWDetails).
CREATE VIEW [dbo].[VWDetails] AS
SELECT D.ABookUniqueCode_FK, D.ABookEntryTypeUC_FK, E.ABookEntryTypeDescription
FROM tblABookEntryTypeDetail D
INNER JOIN tblABookEntryType E ON E.ABookEntryTypeUC = D.ABookEntryTypeUC_FK
GO

-- The contacts of each appointment (TalneVioDataSet.VWAppointmentContacts).
CREATE VIEW [dbo].[VWAppointmentContacts] AS
SELECT ARC.AppointmentUC_FK, ARC.ABookUC_FK, AB.ABookFileAs
FROM tblAppointmentRelatedContacts ARC
INNER JOIN tblAddressBook AB ON AB.ABookUniqueCode = ARC.ABookUC_FK
GO

-- A contact with its default address (TalneVioDataSet.vwContactDetailDisplay).
CREATE VIEW [dbo].[vwContactDetailDisplay] AS
SELECT AB.ABookUniqueCode, AB.ABookFileAs, AB.ABookFirstName, AB.ABookLastName, AB.ABookCompanyName, AB.ABookCorpTitle,
	AB.Email1, AB.PhoneBusiness1, AB.PhoneHome, AB.PhoneMobile,
	L.ABookLocationAddress1, L.ABookLocationAddress2, L.ABookLocationCity, L.ABookLocationState, L.ABookLocationZipCode
FROM tblAddressBook AB
LEFT JOIN tblABookLocation L ON L.ABookUniqueCode_FK = AB.ABookUniqueCode AND L.ABookLocationDefault = 1
GO

-- Each quote (table 10), bid (11) and lease offer (12) with its financing, brokerage or leasing, its own amount
-- (OfferAmount: a quote's received quote, else the amount requested; a bid's buyer last price; a lease offer's tenant
-- last price, else the landlord's last price) and the amount a commission is figured on, as the deal summary figures
-- it (BusinessAmount: the own amount, else the financing's loan amount or the brokerage's asking price).
-- usp_GetBusinessAmount and udf_GetHighestQuoteBidOffer read it.
CREATE VIEW [dbo].[vw_QuoteBidOfferBusinessAmount] AS
SELECT 10 AS TableUC_FK, Q.DealFinancingQuoteUC AS RecordUC_FK, Q.DealFinancingQuoteDealFinancingUC_FK AS DealSpecificUC_FK,
	Q.DealFinancingQuoteDeleted AS Deleted,
	COALESCE(NULLIF(Q.DealFinancingQuoteReceivedQuote, 0), NULLIF(Q.DealFinancingQuoteAmountRequested, 0), 0) AS OfferAmount,
	COALESCE(NULLIF(Q.DealFinancingQuoteReceivedQuote, 0), NULLIF(Q.DealFinancingQuoteAmountRequested, 0), F.DealFinancingLoanAmount, 0) AS BusinessAmount
FROM tblDealFinancingQuote Q LEFT JOIN tblDealFinancing F ON F.DealFinancingUC = Q.DealFinancingQuoteDealFinancingUC_FK
UNION ALL
SELECT 11, B.DealBrokerageBidUC, B.DealBrokerageBidDealBrokerageUC_FK, B.DealBrokerageBidDeleted,
	ISNULL(B.DealBrokerageBidBuyerLastPrice, 0),
	COALESCE(NULLIF(B.DealBrokerageBidBuyerLastPrice, 0), DB.DealBrokerageAskingPrice, 0)
FROM tblDealBrokerageBid B LEFT JOIN tblDealBrokerage DB ON DB.DealBrokerageUC = B.DealBrokerageBidDealBrokerageUC_FK
UNION ALL
SELECT 12, O.DealLeasingOfferUC, O.DealLeasingOfferDealLeasingUC_FK, O.DealLeasingOfferDeleted,
	COALESCE(NULLIF(O.DealLeasingOfferTenantLastPrice, 0), O.DealLeasingOfferLandlordLastPrice, 0),
	COALESCE(NULLIF(O.DealLeasingOfferTenantLastPrice, 0), O.DealLeasingOfferLandlordLastPrice, 0)
FROM tblDealLeasingOffer O
GO
