-- The program's tables: every tbl* table that 003 FenriLio, 011 TalneVio, 012 SRBusinessLogic, 015 ZallaLix and
-- 017 SRVB6DataImport read or write, with the columns their inline SQL, their typed DataSets, the columns they read and
-- the parameters they give the stored procedures use. Keys the program hands out itself (GetNextUniqueCode) are plain
-- primary keys; lookup tables the program only reads number their rows with IDENTITY. Bit flags default to 0.

CREATE TABLE [dbo].[tblABookActionPlan] (
	[ABookActionPlanUC] int NOT NULL PRIMARY KEY,
	[ABookActionPlanABookUC_FK] int NULL,
	[ABookActionPlanTemplate] varchar(50) NULL,
	[ABookActionPlanDate] datetime NULL,
	[ABookActionPlanCompleted] bit NULL DEFAULT 0,
	[ABookActionPlanEvent] varchar(50) NULL,
	[ABookActionPlanExportAppt] bit NULL DEFAULT 0,
	[ABookActionPlanExportToDo] bit NULL DEFAULT 0,
	[ABookActionPlanDateTimeEntered] datetime NULL,
	[ABookActionPlanWhoEnteredUserLogin_FK] varchar(50) NULL,
	[ABookActionPlanDateTimeModified] datetime NULL,
	[ABookActionPlanWhoModifiedUserLogin_FK] varchar(50) NULL,
	[ABookActionPlanApptUC_FK] int NULL,
	[ABookActionPlanToDoUC_FK] int NULL,
	[ABookActionPlanEMailDocUC_FK] int NULL,
	[ABookActionPlanEMailDocName] varchar(300) NULL,
	[ABookActionPlanABookUC] int NULL,
	[ABookActionPlanComments] text NULL
)
GO

CREATE TABLE [dbo].[tblABookActivity] (
	[ABActivityUC] int NOT NULL PRIMARY KEY,
	[ABActivityTypeUC_FK] int NULL,
	[ABActivityABookUC_FK] int NULL,
	[ABActivityNotes] varchar(8000) NULL,
	[ABActivityDateTimeEntered] datetime NULL,
	[ABActivityWhoEnteredUserLogin_FK] varchar(50) NULL,
	[ABActivityType] varchar(255) NULL,
	[ABActivityNote] text NULL
)
GO

CREATE TABLE [dbo].[tblABookClassType] (
	[ABookClassTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[ABookClassTypeName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblABookEntityType] (
	[ABookEntityTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[ABookEntityTypeName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblABookEntryType] (
	[ABookEntryTypeUC] varchar(50) NOT NULL PRIMARY KEY,
	[ABookClassTypeUC_FK] int NULL,
	[ABookClassDefault] bit NULL DEFAULT 0,
	[ABookEntryTypeDescription] varchar(255) NULL,
	[Category] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblABookEntryTypeDetail] (
	[ABookUniqueCode_FK] int NULL,
	[ABookEntryTypeUC_FK] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblABookLocation] (
	[ABookLocationUC] int NOT NULL PRIMARY KEY,
	[ABookLocationTypeUC_FK] varchar(50) NULL,
	[ABookLocationAddress1] varchar(255) NULL,
	[ABookLocationAddress2] varchar(255) NULL,
	[ABookLocationCity] varchar(100) NULL,
	[ABookLocationState] varchar(50) NULL,
	[ABookLocationZipCode] varchar(20) NULL,
	[ABookLocationDefault] bit NULL DEFAULT 0,
	[ABookLocationWho] varchar(100) NULL,
	[ABookLocationDTStamp] datetime NULL,
	[ABookUniqueCode_FK] int NULL,
	[ABookLocationWhoEntered] varchar(50) NULL,
	[ABookLocationEnterDTStamp] datetime NULL,
	[ABookLocationWhoEdit] varchar(50) NULL,
	[ABookLocationEditDTStamp] datetime NULL
)
GO

CREATE TABLE [dbo].[tblABookLocationType] (
	[ABookLocationTypeUC] varchar(50) NOT NULL PRIMARY KEY,
	[ABookLocationDefault] bit NULL DEFAULT 0,
	[ABookLocationTypeDescription] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblABookProfile] (
	[ABookProfileUC] int NOT NULL PRIMARY KEY,
	[ABookUC_FK] int NULL,
	[ABookProfileNum] int NULL,
	[ABookProfileClassTypeUC_FK] int NULL,
	[ABookProfileDealViewTypeUC_Fk] int NULL,
	[ABookProfileDealStatusIsActive] bit NULL DEFAULT 0,
	[ABookProfilePropertyTypes] varchar(4000) NULL,
	[ABookProfileStates] varchar(4000) NULL,
	[ABookProfileCities] varchar(4000) NULL,
	[ABookProfileNeighborhoods] varchar(4000) NULL,
	[ABookProfileNotes] varchar(4000) NULL,
	[ABookProfileDateTimeEntered] datetime NULL,
	[ABookProfileWhoEnteredUserLogin_FK] varchar(50) NULL,
	[ABookProfileDateTimeModified] datetime NULL,
	[ABookProfileWhoModifiedUserLogin_FK] varchar(50) NULL,
	[ABookProfileIncludeInactive] bit NULL DEFAULT 0,
	[ABookProfileIncludeProfileBlanks] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblABookProfileBuyerInvestor] (
	[ABookProfileUC_FK] int NULL,
	[Needs1031] bit NULL DEFAULT 0,
	[Needs1031ByDate] datetime NULL,
	[Needs1031Amount] money NULL,
	[PriceFrom] money NULL,
	[PriceTo] money NULL,
	[GRMFrom] money NULL,
	[GRMTo] money NULL,
	[PricePerSqFtFrom] money NULL,
	[PricePerSqFtTo] money NULL,
	[SqFtFrom] int NULL,
	[SqFtTo] int NULL
)
GO

CREATE TABLE [dbo].[tblABookProfileBuyerInvestorCalcCom] (
	[ABookProfileUC_FK] int NULL,
	[AvailableDownPayment] money NULL,
	[MaxLTV] decimal(18,4) NULL,
	[MaxPurchasePrice] money NULL
)
GO

CREATE TABLE [dbo].[tblABookProfileBuyerInvestorCalcRes] (
	[ABookProfileUC_FK] int NULL,
	[DownPayment] money NULL,
	[Income] money NULL,
	[TotalDebt] money NULL,
	[DebtRatio] decimal(18,4) NULL,
	[LTV] decimal(18,4) NULL,
	[Rate] decimal(18,4) NULL,
	[Amort] int NULL,
	[BasedOnMtgDown] money NULL,
	[BasedOnDownLTV] money NULL,
	[BasedOnMtgLTV] money NULL,
	[MonthlyIncome] money NULL,
	[MonthlyCarPayment] money NULL,
	[MonthlyCCPayment] money NULL,
	[MonthlyOtherPayment] money NULL
)
GO

CREATE TABLE [dbo].[tblABookProfileBuyerInvestorCommercial] (
	[ABookProfileUC_FK] int NULL,
	[UnitsFrom] int NULL,
	[UnitsTo] int NULL,
	[MinCapRate] decimal(18,4) NULL,
	[InvestmentTypeUC_FK] int NULL,
	[MinCashOnCash] decimal(18,4) NULL
)
GO

CREATE TABLE [dbo].[tblABookProfileBuyerInvestorResidential] (
	[ABookProfileUC_FK] int NULL,
	[BathroomsFrom] decimal(18,4) NULL,
	[BathroomsTo] decimal(18,4) NULL,
	[BedroomsFrom] decimal(18,4) NULL,
	[BedroomsTo] decimal(18,4) NULL,
	[NumFamiliesFrom] int NULL,
	[NumFamiliesTo] int NULL,
	[StylesOfHome] varchar(4000) NULL
)
GO

CREATE TABLE [dbo].[tblABookProfileInvestor] (
	[ABookProfileUC_FK] int NULL,
	[AmountToInvest] money NULL,
	[MinIRR] decimal(18,4) NULL
)
GO

CREATE TABLE [dbo].[tblABookProfileLenderCommercial] (
	[ABookProfileUC_FK] int NULL,
	[DoesShortTerm] bit NULL DEFAULT 0,
	[ShortTermLoanAmountFrom] money NULL,
	[ShortTermLoanAmountTo] money NULL,
	[ShortTermInterestRateFrom] decimal(18,4) NULL,
	[ShortTermInterestRateTo] decimal(18,4) NULL,
	[ShortTermSpreadRateFrom] decimal(18,4) NULL,
	[ShortTermSpreadRateTo] decimal(18,4) NULL,
	[ShortTermTermFrom] int NULL,
	[ShortTermTermTo] int NULL,
	[ShortTermMaxAmortization] int NULL,
	[ShortTermIndexes] varchar(4000) NULL,
	[DoesPermanent] bit NULL DEFAULT 0,
	[PermanentLoanAmountFrom] money NULL,
	[PermanentLoanAmountTo] money NULL,
	[PermanentInterestRateFrom] decimal(18,4) NULL,
	[PermanentInterestRateTo] decimal(18,4) NULL,
	[PermanentSpreadRateFrom] decimal(18,4) NULL,
	[PermanentSpreadRateTo] decimal(18,4) NULL,
	[PermanentTermFrom] int NULL,
	[PermanentTermTo] int NULL,
	[PermanentMaxAmortization] int NULL,
	[PermanentIndexes] varchar(4000) NULL
)
GO

CREATE TABLE [dbo].[tblABookProfileLenderMoreInfo] (
	[ABookProfileUC_FK] int NULL,
	[LenderTypeUC_FK] int NULL,
	[ItemsToRequestInModificationLetter] varchar(4000) NULL,
	[CautionaryPointers] varchar(4000) NULL,
	[SpecialRestrictions] varchar(4000) NULL
)
GO

CREATE TABLE [dbo].[tblABookProfileLenderMoreInfoClosingCost] (
	[ABookProfileLenderMoreInfoClosingCostUC] int NOT NULL PRIMARY KEY,
	[ABookProfileUC_FK] int NULL,
	[ClosingCostName] varchar(50) NULL,
	[ClosingCostAmount] money NULL,
	[ClosingCostComment] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblABookProfileLenderResidential] (
	[ABookProfileUC_FK] int NULL,
	[DoesConforming] bit NULL DEFAULT 0,
	[ConformingDocsUC_FK] int NULL,
	[ConformingMaxLTV] decimal(18,4) NULL,
	[ConformingMaxLTVCap] money NULL,
	[ConformingCombinedMaxLTV] decimal(18,4) NULL,
	[ConformingCombinedMaxLTVCap] money NULL,
	[ConformingMinCreditScore] int NULL,
	[ConformingMaxDebtToIncomeRatio] decimal(18,4) NULL,
	[ConformingLoanTerms] varchar(4000) NULL,
	[DoesNonConforming] bit NULL DEFAULT 0,
	[NonConformingDocsUC_FK] int NULL,
	[NonConformingMaxLTV] decimal(18,4) NULL,
	[NonConformingMaxLTVCap] money NULL,
	[NonConformingCombinedMaxLTV] decimal(18,4) NULL,
	[NonConformingCombinedMaxLTVCap] money NULL,
	[NonConformingMinCreditScore] int NULL,
	[NonConformingMaxDebtToIncomeRatio] decimal(18,4) NULL,
	[NonConformingLoanTerms] varchar(4000) NULL
)
GO

CREATE TABLE [dbo].[tblABookProfileTenant] (
	[ABookProfileUC_FK] int NULL,
	[SqFtFrom] int NULL,
	[SqFtTo] int NULL,
	[AvailabilityDateFrom] datetime NULL,
	[AvailabilityDateTo] datetime NULL,
	[Industries] varchar(4000) NULL
)
GO

CREATE TABLE [dbo].[tblABookProfileTenantCalcCom] (
	[ABookProfileUC_FK] int NULL,
	[Taxes] money NULL,
	[Insurance] money NULL,
	[CAM] money NULL,
	[Miscellaneous] money NULL,
	[TotalExtras] money NULL
)
GO

CREATE TABLE [dbo].[tblABookProfileTenantCommercial] (
	[ABookProfileUC_FK] int NULL,
	[NetRentPerSqFtFrom] money NULL,
	[NetRentPerSqFtTo] money NULL,
	[GrossRentPerSqFtFrom] money NULL,
	[GrossRentPerSqFtTo] money NULL,
	[FrontageFrom] int NULL,
	[FrontageTo] int NULL,
	[SpaceClassTypeUC_FK] int NULL,
	[MinCeilingHeight] int NULL,
	[Industries] varchar(4000) NULL
)
GO

CREATE TABLE [dbo].[tblABookProfileTenantResidential] (
	[ABookProfileUC_FK] int NULL,
	[MonthlyRentFrom] money NULL,
	[MonthlyRentTo] money NULL,
	[RoomsFrom] decimal(18,4) NULL,
	[RoomsTo] decimal(18,4) NULL,
	[BedroomsFrom] decimal(18,4) NULL,
	[BedroomsTo] decimal(18,4) NULL,
	[BathroomsFrom] decimal(18,4) NULL,
	[BathroomsTo] decimal(18,4) NULL
)
GO

CREATE TABLE [dbo].[tblABookRelatedTeam] (
	[ABookUniqueCode_FK] int NULL,
	[TeamUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblABookRelatedUsers] (
	[ABookUC_FK] int NULL,
	[UserID_FK] varchar(50) NULL,
	[UserIsOwner] bit NULL DEFAULT 0,
	[Deleted] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblActionPlanTemplateItems] (
	[ActionPlanTemplateItemUC] int NOT NULL PRIMARY KEY,
	[ActionPlanTemplateUC_FK] int NULL,
	[ActionPlanItemName] varchar(255) NULL,
	[ActionPlanItemOffset] varchar(255) NULL,
	[ActionPlanItemOffsetType] varchar(255) NULL,
	[ActionPlanItemExportAppt] varchar(255) NULL,
	[ActionPlanItemExportToDo] varchar(255) NULL,
	[ActionPlanEMailDocUC_FK] int NULL,
	[ActionPlanEMailDocName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblActionPlanTemplateRelatedTeam] (
	[ActionPlanTemplateUC_FK] int NULL,
	[TeamUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblActionPlanTemplates] (
	[ActionPlanTemplateUC] int NOT NULL PRIMARY KEY,
	[ActionPlanName] varchar(255) NULL,
	[ActionPlanTemplateType] varchar(255) NULL,
	[ActionPlanTemplateWhoEntered] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblActivityTypes] (
	[ActivityTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[ActivityTypeDescription] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblAdditionalSaleInfo] (
	[AdditionalSaleInfoUC] int NOT NULL PRIMARY KEY,
	[AdditionalSaleInfoDealUC_FK] int NULL,
	[AdditionalSaleInfoNumDaysOnMarket] int NULL,
	[AdditionalSaleInfoDateOnMarket] datetime NULL,
	[AdditionalSaleInfoControlLevelUC_FK] int NULL,
	[AdditionalSaleInfoCommissionAgreementSigned] bit NULL DEFAULT 0,
	[AdditionalSaleInfoPaidByBuyer] bit NULL DEFAULT 0,
	[AdditionalSaleInfoBuyerPercentPurchasePrice] smallmoney NULL,
	[AdditionalSaleInfoBuyerCommissionAmount] money NULL,
	[AdditionalSaleInfoPaidBySeller] bit NULL DEFAULT 0,
	[AdditionalSaleInfoSellerPercentSalePrice] smallmoney NULL,
	[AdditionalSaleInfoSellerCommissionAmount] money NULL,
	[AdditionalSaleInfoBidDueDate] datetime NULL
)
GO

CREATE TABLE [dbo].[tblAddressBook] (
	[ABookUniqueCode] int NOT NULL PRIMARY KEY,
	[ABookProfileUC_FK] int NULL,
	[ABookEntityTypeUC_FK] int NULL,
	[ABookFileAs] varchar(255) NULL,
	[ABookCompanyName] varchar(255) NULL,
	[ABookStatusUC_FK] int NULL,
	[ABookNotes] varchar(8000) NULL,
	[ABookMainPhoneField] varchar(50) NULL,
	[ABookImportBatchUC_FK] int NULL,
	[ABookIsPrivate] bit NULL DEFAULT 0,
	[ABookLastVerified] datetime NULL,
	[ABookWhoEntered] varchar(100) NULL,
	[ABookEnterDTStamp] datetime NULL,
	[ABookWhoEdit] varchar(100) NULL,
	[ABookEditDTStamp] datetime NULL,
	[ABookSalutation] varchar(50) NULL,
	[ABookFirstName] varchar(100) NULL,
	[ABookMiddleName] varchar(100) NULL,
	[ABookLastName] varchar(100) NULL,
	[ABookSuffix] varchar(50) NULL,
	[ABookCorpTitle] varchar(100) NULL,
	[ABookPhoneLayout] varchar(4000) NULL,
	[ABookCompanyEntityCode] varchar(50) NULL,
	[ABookCompanyEntityDescription] varchar(255) NULL,
	[ABookCompanyEntityTollFreeNumber] varchar(50) NULL,
	[ABookMainContactUC_FK] int NULL,
	[ABookAddressToContactUC_FK] int NULL,
	[ABookOwningEntityTypeUC_FK] int NULL,
	[ABookEntryTypeUC_FK] varchar(50) NULL,
	[ABookRelatedContacts] varchar(4000) NULL,
	[ABookDeleted] bit NULL DEFAULT 0,
	[ABookClassTypeUC_FK] int NULL,
	[ABookFollowUpDate] datetime NULL,
	[ABookClassDefault] bit NULL DEFAULT 0,
	[Email1] varchar(255) NULL,
	[Email2] varchar(255) NULL,
	[Email3] varchar(255) NULL,
	[PhoneBusinessFax] varchar(50) NULL,
	[PhoneHomeFax] varchar(50) NULL,
	[PhoneOtherFax] varchar(50) NULL,
	[URL] varchar(255) NULL,
	[PhoneAssistant] varchar(50) NULL,
	[PhoneBusiness1] varchar(50) NULL,
	[PhoneBusiness2] varchar(50) NULL,
	[PhoneCallback] varchar(50) NULL,
	[PhoneCar] varchar(50) NULL,
	[PhoneCompany] varchar(50) NULL,
	[PhoneHome] varchar(50) NULL,
	[PhoneHome2] varchar(50) NULL,
	[PhoneISDN] varchar(50) NULL,
	[PhoneMobile] varchar(50) NULL,
	[PhoneOther] varchar(50) NULL,
	[PhonePager] varchar(50) NULL,
	[PhonePrimary] varchar(50) NULL,
	[PhoneRadio] varchar(50) NULL,
	[PhoneTelex] varchar(50) NULL,
	[PhoneTTYTDD] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblAddressBookPhoneNames] (
	[AddressBookPhoneId] int NOT NULL PRIMARY KEY,
	[AddressBookPhoneName] varchar(255) NULL,
	[AddressBookDBPhoneName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblAdminCompanySettings] (
	[LogoOnReports] bit NULL DEFAULT 0,
	[PrivateContacts] bit NULL DEFAULT 0,
	[PrivateProperties] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblAdminDealSettings] (
	[FileNumberType] int NULL
)
GO

CREATE TABLE [dbo].[tblAdminDealStatusAndApprovalSettings] (
	[BrokerageAutoStatusBidIncome] int NULL,
	[BrokerageAutoStatusBidReceived] int NULL,
	[BrokerageAutoStatusBidSelected] int NULL,
	[FinancingAutoStatusQuoteIncome] int NULL,
	[FinancingAutoStatusQuoteReceived] int NULL,
	[FinancingAutoStatusQuoteSelected] int NULL,
	[LeasingAutoStatusOfferReceived] int NULL,
	[LeasingAutoStatusOfferSelected] int NULL,
	[EnableDealApproval] bit NULL DEFAULT 0,
	[HideUnapprovedDeals] bit NULL DEFAULT 0,
	[ShowSetup] bit NULL DEFAULT 0,
	[SendApprovalEmails] bit NULL DEFAULT 0,
	[FinancingFirstStatus] int NULL,
	[BrokerageFirstStatus] int NULL,
	[LeasingFirstStatus] int NULL,
	[EnableNewBidNotification] bit NULL DEFAULT 0,
	[EnableChangeBidNotification] bit NULL DEFAULT 0,
	[SendBidNotificationEmails] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblAdminDocumentSettings] (
	[PromptToChooseLocation] bit NULL DEFAULT 0,
	[LoadDocumentsGridBySearch] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblAdminEmailSettings] (
	[SystemNotifications] int NULL,
	[ExternalEmails] int NULL,
	[EmailServerHostName] varchar(100) NULL,
	[ServerPortNumber] int NULL,
	[DefaultEmailAddress] varchar(100) NULL,
	[RequiresAuthentication] bit NULL DEFAULT 0,
	[UserName] varchar(100) NULL,
	[UserPassword] varchar(100) NULL,
	[ExternalUserEmailLogin] int NULL,
	[SSL] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblAdminOptions] (
	[AdminOptionUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[AdminOptionName] varchar(255) NULL,
	[AdminOptionLevel] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblAdminPropertySettings] (
	[PropertyUnitsVisibleOnMainScreen] bit NULL DEFAULT 0,
	[AddRentRollTenantToAddressBook] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblAdminTeamSettings] (
	[EnableTeams] bit NULL DEFAULT 0,
	[FilterByTeams] bit NULL DEFAULT 0,
	[AllowManyTeams] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblAmort] (
	[AmortUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[Amort] int NULL
)
GO

CREATE TABLE [dbo].[tblAppointmentCategories] (
	[AppointmentCategoryUC] int NOT NULL PRIMARY KEY,
	[CategoryName] varchar(255) NULL,
	[Description] varchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblAppointmentRelatedContacts] (
	[AppointmentUC_FK] int NULL,
	[ABookUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblAppointmentRelatedProperties] (
	[AppointmentUC_FK] int NULL,
	[PropertyUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblAppointmentRelatedUsers] (
	[UserID_FK] varchar(50) NULL,
	[ReminderPopup] bit NULL DEFAULT 0,
	[ReminderEmail] bit NULL DEFAULT 0,
	[AppointmentLayout] text NULL,
	[AppointmentUC_FK] int NULL,
	[AppointmentLayoutModified] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblAppointments] (
	[AppointmentsUC] int NOT NULL PRIMARY KEY,
	[PriorityUC_FK] int NULL,
	[StartDateTime] datetime NULL,
	[EndDateTime] datetime NULL,
	[AllDayEvent] bit NULL DEFAULT 0,
	[Subject] varchar(255) NULL,
	[Completed] bit NULL DEFAULT 0,
	[ReminderPopup] bit NULL DEFAULT 0,
	[ReminderEmail] bit NULL DEFAULT 0,
	[WhoEntered] varchar(100) NULL,
	[Private] bit NULL DEFAULT 0,
	[AppointmentCategoryUC_FK] int NULL,
	[WhoModified] varchar(100) NULL,
	[Notes] text NULL,
	[DateTimeEntered] varchar(255) NULL,
	[DateTimeModified] varchar(255) NULL,
	[RecurrencePattern] text NULL,
	[Deleted] bit NULL DEFAULT 0,
	[AppointmentLayout] text NULL,
	[AlreadySynched] bit NULL DEFAULT 0,
	[SavedInOutlook] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblAssistants] (
	[BossID_FK] varchar(50) NULL,
	[AssistantID_FK] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblBidHistory] (
	[BidHistoryUC] int NOT NULL PRIMARY KEY,
	[BidHistoryDealFinancingUC_FK] int NULL,
	[BidHistoryFieldDisplayName] varchar(255) NULL,
	[BidHistoryFromValue] varchar(255) NULL,
	[BidHistoryToValue] varchar(255) NULL,
	[BidHistoryWhoModified] varchar(100) NULL,
	[BidHistoryDateTimeModified] datetime NULL,
	[BidHistoryDealFinancingBidUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblBorough] (
	[BoroughDescription] varchar(255) NULL,
	[Borough] varchar(255) NULL,
	[BoroughCode] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblBuildingCode] (
	[BuildingCodeDescription] varchar(255) NULL,
	[BuildingCode] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblCity] (
	[CityUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[StateUC_FK] int NULL,
	[City] varchar(255) NULL,
	[CityStateZip] varchar(255) NULL,
	[CityCode] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblClosingCosts] (
	[ClosingCostsUC] int NOT NULL PRIMARY KEY,
	[ClosingCostsPropertyUC_FK] int NULL,
	[ClosingCostsDescription] varchar(100) NULL,
	[ClosingCostsAmount] money NULL,
	[ClosingCostsComments] varchar(8000) NULL,
	[ClosingCostsDateTimeEntered] datetime NULL,
	[ClosingCostsWhoEnteredUserLogin_FK] varchar(50) NULL,
	[ClosingCostsDateTimeModified] datetime NULL,
	[ClosingCostsWhoModifiedUserLogin_FK] varchar(50) NULL,
	[ClosingCostsPercent] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblCommissionDetails] (
	[CommissionDetailsUC] int NOT NULL PRIMARY KEY,
	[CommissionDetailsCommissionUC_FK] int NULL,
	[CommissionDetailsCommissionBreakDownTypeUC_FK] int NULL,
	[CommissionDetailsContactUC_FK] int NULL,
	[CommissionDetailsFeeAmount] money NULL,
	[CommissionDetailsFeePercent] smallmoney NULL,
	[CommissionDetailsCommissionPercentTypeUC_FK] int NULL,
	[CommissionDetailsNotes] varchar(5000) NULL,
	[CommissionDetailsEnteredValue] int NULL
)
GO

CREATE TABLE [dbo].[tblCommissions] (
	[CommissionUC] int NOT NULL PRIMARY KEY,
	[CommissionTableUC_FK] int NULL,
	[CommissionRecordUC_FK] int NULL,
	[CommissionDealUC_FK] int NULL,
	[CommissionBusinessAmount] money NULL,
	[CommissionFeePercent] smallmoney NULL,
	[CommissionFeeDollar] money NULL,
	[CommissionFeeEnteredValue] int NULL,
	[CommissionWhoEnteredUserLogin_FK] varchar(50) NULL,
	[CommissionWhoModifiedUserLogin_FK] varchar(50) NULL,
	[CommissionContact] varchar(255) NULL,
	[CommissionDateTimeEntered] varchar(255) NULL,
	[CommissionDateTimeModified] varchar(255) NULL,
	[CommissionDeleted] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblCompanyContacts] (
	[ContactABookUC_FK] int NULL,
	[CompanyABookUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblCompanyInfo] (
	[CompanyInitials] varchar(4) NULL,
	[CompanyName] varchar(40) NULL,
	[CompanyAddress] varchar(100) NULL,
	[CompanyCity] varchar(100) NULL,
	[CompanyState] varchar(100) NULL,
	[CompanyZip] varchar(100) NULL,
	[CompanyPhone] varchar(20) NULL,
	[CompanyFax] varchar(20) NULL,
	[CompanyEmail] varchar(50) NULL,
	[CompanyLogo] varchar(50) NULL,
	[CompanyWatermark] varchar(50) NULL,
	[CompanyFaxLogo] varchar(255) NULL,
	[Company] varchar(255) NULL,
	[CompanyABookUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblContactProfile] (
	[ContactProfileUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[ContactProfileDealType] varchar(255) NULL,
	[ContactProfilePriceMin] varchar(255) NULL,
	[ContactProfilePriceMax] varchar(255) NULL,
	[ContactProfileSqFtMin] varchar(255) NULL,
	[ContactProfileSqFtMax] varchar(255) NULL,
	[ContactProfileCapRateMin] varchar(255) NULL,
	[ContactProfileTenantsMin] varchar(255) NULL,
	[ContactProfileTenantsMax] varchar(255) NULL,
	[ContactProfileBathMin] varchar(255) NULL,
	[ContactProfileBathMax] varchar(255) NULL,
	[ContactProfileBedsMin] varchar(255) NULL,
	[ContactProfileBedsMax] varchar(255) NULL,
	[ContactProfileHouseTypes] varchar(255) NULL,
	[ContactProfileResCalcsDownPayment] varchar(255) NULL,
	[ContactProfileResCalcsIncome] varchar(255) NULL,
	[ContactProfileResCalcsTotalDebt] varchar(255) NULL,
	[ContactProfileResCalcsDebtRatio] varchar(255) NULL,
	[ContactProfileResCalcsLTV] varchar(255) NULL,
	[ContactProfileResCalcsRate] varchar(255) NULL,
	[ContactProfileResCalcsAmort] varchar(255) NULL,
	[ContactProfileResCalcsBasedOnMtgDown] varchar(255) NULL,
	[ContactProfileResCalcsBasedOnDownLTV] varchar(255) NULL,
	[ContactProfileResCalcsBasedOnMtgLTV] varchar(255) NULL,
	[ContactProfileResCalcsMonthlyIncome] varchar(255) NULL,
	[ContactProfileResCalcsMonthlyCarPayment] varchar(255) NULL,
	[ContactProfileResCalcsMonthlyCCPayment] varchar(255) NULL,
	[ContactProfileResCalcsMonthlyOtherPayment] varchar(255) NULL,
	[ContactProfileNotes] text NULL,
	[ContactProfileIsActive] bit NULL DEFAULT 0,
	[ContactProfilePropTypes] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblContactProfileResCalcs] (
	[ContactProfileUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblCustomAttributeFieldDataTypes] (
	[CustomAttributeFieldDataTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[CustomAttributeFieldDataTypeName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblCustomAttributeFieldLookupListData] (
	[CustomAttributeFieldLookupListDataUC] int NOT NULL PRIMARY KEY,
	[CustomAttributeFieldLookupListUC_FK] int NULL,
	[CustomAttributeFieldLookupListDataOrder] varchar(255) NULL,
	[CustomAttributeFieldLookupListDataName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblCustomAttributeFieldLookupLists] (
	[CustomAttributeFieldLookupListUC] int NOT NULL PRIMARY KEY,
	[CustomAttributeFieldLookupListName] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblCustomAttributeFieldRelatedTeam] (
	[CustomAttributeFieldUC_FK] int NULL,
	[TeamUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblCustomAttributeFields] (
	[CustomAttributeFieldUC] int NOT NULL PRIMARY KEY,
	[CustomAttributeFieldValue] varchar(5000) NULL,
	[CustomAttributeFieldOrder] int NULL,
	[CustomAttributeFieldName] varchar(50) NULL,
	[CustomAttributeFieldDataTypeUC_FK] int NULL,
	[CustomAttributeFieldLookupListUC_FK] int NULL,
	[CustomAttributeFieldWhoEntered] varchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblCustomAttributeFieldsAndTablesAndCategories] (
	[CustomAttributeFieldUC_FK] int NULL,
	[CustomAttributeFieldOrder] int NULL,
	[CustomAttributeFieldTableuc_fk] int NULL,
	[CustomAttributeFieldClassificationUC_FK] int NULL,
	[CustomAttributeFieldDefault] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblCustomAttributes] (
	[CustomAttributeUC] int NOT NULL PRIMARY KEY,
	[CustomAttributeTableUC_FK] int NULL,
	[CustomAttributeRecordUC_FK] int NULL,
	[CustomAttributeFieldUC_FK] int NULL,
	[CustomAttributeFieldValue] varchar(5000) NULL,
	[CustomAttributeFieldOrder] int NULL,
	[CustomAttributeDateTimeEntered] datetime NULL,
	[CustomAttributeWhoEnteredUserLogin_FK] varchar(50) NULL,
	[CustomAttributeDateTimeModified] datetime NULL,
	[CustomAttributeWhoModifiedUserLogin_FK] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblCustomFeatures] (
	[CustomFeatureUC] int NOT NULL PRIMARY KEY,
	[CustomFeatureName] varchar(50) NULL,
	[CustomFeatureYesNo] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblDeal] (
	[DealUC] int NOT NULL PRIMARY KEY,
	[DealRelatedSalespersonABookUniqueCode_FK] int NULL,
	[DealName] varchar(100) NULL,
	[DealType_FK] int NULL,
	[DealWhoEntered] varchar(100) NULL,
	[dealID] int NULL,
	[DealTeam] bit NULL DEFAULT 0,
	[PropertyUC_FK] int NULL,
	[Deleted] bit NULL DEFAULT 0,
	[ApprovalStatus] int NULL,
	[DealNum] varchar(255) NULL,
	[FileNumber] varchar(50) NULL,
	[ApprovalStatusUC] int NULL,
	[IsPrivate] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblDealApproval] (
	[DealApprovalUC] int NOT NULL PRIMARY KEY,
	[DealApprovalDealUC_FK] int NULL,
	[DealApprovalStatusUC_FK] int NULL,
	[DealApprovalABookUC_FK] int NULL,
	[DealApprovalDateTime] datetime NULL,
	[DealApprovalNotes] nvarchar(4000) NULL
)
GO

CREATE TABLE [dbo].[tblDealBrokerage] (
	[DealBrokerageUC] int NOT NULL PRIMARY KEY,
	[DealBrokerageDealTypeUC_FK] int NULL,
	[DealBrokerageDealCreatorUC_FK] int NULL,
	[DealBrokeragePropertyUC_FK] int NULL,
	[DealBrokerageExclusiveBrokerUC_FK] int NULL,
	[DealBrokerageAskingPrice] money NULL,
	[DealBrokerage1031] bit NULL DEFAULT 0,
	[DealBrokerageNNN] bit NULL DEFAULT 0,
	[DealBrokerageForeclosure] bit NULL DEFAULT 0,
	[DealBrokerageSyndication] bit NULL DEFAULT 0,
	[DealBrokerageDirectOrBrokerage] int NULL,
	[DealBrokerageStatusUC_FK] int NULL,
	[DealBrokerageArchived] bit NULL DEFAULT 0,
	[DealBrokerageDateTimeEntered] datetime NULL,
	[DealBrokerageWhoEnteredUserLogin_FK] varchar(50) NULL,
	[DealBrokerageDateTimeModified] datetime NULL,
	[DealBrokerageWhoModifiedUserLogin_FK] varchar(50) NULL,
	[DealBrokerageDealUC_FK] int NULL,
	[DealBrokerageExpectedClosingDate] datetime NULL,
	[DealBrokerageExclusiveBroker] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblDealBrokerageBid] (
	[DealBrokerageBidUC] int NOT NULL PRIMARY KEY,
	[DealBrokerageBidDealBrokerageUC_FK] int NULL,
	[DealBrokerageBidStatusUC_FK] int NULL,
	[DealBrokerageBidBrokerUC_FK] int NULL,
	[DealBrokerageBidBidderUC_FK] int NULL,
	[DealBrokerageBidPrice] money NULL,
	[DealBrokerageBidDate] datetime NULL,
	[DealBrokerageBidFees] varchar(20) NULL,
	[DealBrokerageBidComments] varchar(8000) NULL,
	[DealBrokerageBidDepositRequired] varchar(20) NULL,
	[DealBrokerageBidDueDiligencePeriod] varchar(20) NULL,
	[DealBrokerageBidSellerLastPrice] money NULL,
	[DealBrokerageBidSellerLastPriceDate] datetime NULL,
	[DealBrokerageBidBuyerLastPrice] money NULL,
	[DealBrokerageBidBuyerLastPriceDate] datetime NULL,
	[DealBrokerageBidInitialDeposit] money NULL,
	[DealBrokerageBidSecondDeposit] money NULL,
	[DealBrokerageBidClosingDate] datetime NULL,
	[DealBrokerageBidClosingDays] varchar(20) NULL,
	[DealBrokerageBidMortgageContingency] money NULL,
	[DealBrokerageBidDateTimeEntered] datetime NULL,
	[DealBrokerageBidWhoEnteredUserLogin_FK] varchar(50) NULL,
	[DealBrokerageBidDateTimeModified] datetime NULL,
	[DealBrokerageBidWhoModifiedUserLogin_FK] varchar(50) NULL,
	[DealBrokerageBidDeleted] bit NULL DEFAULT 0,
	[DealBrokerageBidHasMortgageContingency] bit NULL DEFAULT 0,
	[DealBrokerageBidBidder] varchar(255) NULL,
	[DealBrokerageBidSelect] bit NULL DEFAULT 0,
	[DealBrokerageBidBroker] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblDealFinancing] (
	[DealFinancingUC] int NOT NULL PRIMARY KEY,
	[DealFinancingDealCreatorUC_FK] int NULL,
	[DealFinancingPropertyUC_FK] int NULL,
	[DealFinancingLoanTypeUC_FK] int NULL,
	[DealFinancingDirectOrBrokerage] int NULL,
	[DealFinancingStatusUC_FK] int NULL,
	[DealFinancingArchived] bit NULL DEFAULT 0,
	[DealFinancingDateTimeEntered] datetime NULL,
	[DealFinancingWhoEnteredUserLogin_FK] varchar(50) NULL,
	[DealFinancingDateTimeModified] datetime NULL,
	[DealFinancingWhoModifiedUserLogin_FK] varchar(50) NULL,
	[DealFinancingDealUC_FK] int NULL,
	[DealFinancingLoanAmount] money NULL,
	[DealFinancingExpectedClosingDate] datetime NULL
)
GO

CREATE TABLE [dbo].[tblDealFinancingQuote] (
	[DealFinancingQuoteUC] int NOT NULL PRIMARY KEY,
	[DealFinancingQuoteDealFinancingUC_FK] int NULL,
	[DealFinancingQuoteBrokerUC_FK] int NULL,
	[DealFinancingQuoteBankUC_FK] int NULL,
	[DealFinancingQuoteBankerUC_FK] int NULL,
	[DealFinancingQuoteAmountRequested] money NULL,
	[DealFinancingQuoteDateRequested] datetime NULL,
	[DealFinancingQuoteReceivedQuote] money NULL,
	[DealFinancingQuoteDateReceived] datetime NULL,
	[DealFinancingQuoteTermUC_FK] int NULL,
	[DealFinancingQuoteTerm] varchar(50) NULL,
	[DealFinancingQuoteAmortUC_FK] int NULL,
	[DealFinancingQuoteAmort] varchar(50) NULL,
	[DealFinancingQuotePPPUC_FK] int NULL,
	[DealFinancingQuotePPP] varchar(250) NULL,
	[DealFinancingQuoteFees] varchar(4000) NULL,
	[DealFinancingQuoteFeePct] money NULL,
	[DealFinancingQuoteInterestRate] money NULL,
	[DealFinancingQuoteStatusUC_FK] int NULL,
	[DealFinancingQuoteComments] varchar(8000) NULL,
	[DealFinancingQuoteDateTimeEntered] datetime NULL,
	[DealFinancingQuoteWhoEnteredUserLogin_FK] varchar(50) NULL,
	[DealFinancingQuoteDateTimeModified] datetime NULL,
	[DealFinancingQuoteWhoModifiedUserLogin_FK] varchar(50) NULL,
	[DealFinancingQuoteIndexRate] smallmoney NULL,
	[DealFinancingQuoteSpreadRate] smallmoney NULL,
	[DealFinancingQuoteOptionsUC_FK] int NULL,
	[DealFinancingQuotePrepaymentAllowedPercent] smallmoney NULL,
	[DealFinancingQuoteLoanToValue] smallmoney NULL,
	[DealFinancingQuoteFloorRate] smallmoney NULL,
	[DealFinancingQuoteCapRate] smallmoney NULL,
	[DealFinancingQuoteIndexUC_FK] int NULL,
	[DealFinancingQuoteIndexed] bit NULL DEFAULT 0,
	[DealFinancingQuoteIndexRateDate] datetime NULL,
	[DealFinancingQuoteDeleted] bit NULL DEFAULT 0,
	[DealFinancingQuotePrePaymentAllowedDollar] money NULL,
	[DealFinancingQuoteOptions] varchar(50) NULL,
	[DealFinancingQuotePrepaymentLockout] smallmoney NULL,
	[DealFinancingQuoteOptionUC_FK] int NULL,
	[DealFinancingQuoteBankName] varchar(255) NULL,
	[DealFinancingQuoteSelected] bit NULL DEFAULT 0,
	[DealFinancingQuoteBroker] varchar(255) NULL,
	[DealFinancingQuoteBankerName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblDealLeasing] (
	[DealLeasingUC] int NOT NULL PRIMARY KEY,
	[DealLeasingDealCreatorUC_FK] int NULL,
	[DealLeasingPropertyUC_FK] int NULL,
	[DealLeasingAvailability] datetime NULL,
	[DealLeasingUnitNumber] varchar(50) NULL,
	[DealLeasingPriceMonthly] money NULL,
	[DealLeasingPriceAnnual] money NULL,
	[DealLeasingPricePSF] money NULL,
	[DealLeasingSQFeet] int NULL,
	[DealLeasingStatusUC_FK] int NULL,
	[DealLeasingDirectOrBrokerage] int NULL,
	[DealLeasingArchived] bit NULL DEFAULT 0,
	[DealLeasingDateTimeEntered] datetime NULL,
	[DealLeasingWhoEnteredUserLogin_FK] varchar(50) NULL,
	[DealLeasingDateTimeModified] datetime NULL,
	[DealLeasingWhoModifiedUserLogin_FK] varchar(50) NULL,
	[DealLeasingDealUC_FK] int NULL,
	[DealLeasingPriceMonthly1] money NULL
)
GO

CREATE TABLE [dbo].[tblDealLeasingOffer] (
	[DealLeasingOfferUC] int NOT NULL PRIMARY KEY,
	[DealLeasingOfferStatusUC_FK] int NULL,
	[DealLeasingOfferDealLeasingUC_FK] int NULL,
	[DealLeasingOfferStartDate] datetime NULL,
	[DealLeasingOfferEndDate] datetime NULL,
	[DealLeasingOfferSqFeet] int NULL,
	[DealLeasingOfferPriceMonthly] money NULL,
	[DealLeasingOfferAnnual] money NULL,
	[DealLeasingOfferAnnualPSF] money NULL,
	[DealLeasingOfferDate] datetime NULL,
	[DealLeasingOfferAnnualEscalation] money NULL,
	[DealLeasingOfferAnnualEscalationPct] money NULL,
	[DealLeasingOfferBrokerUC_FK] int NULL,
	[DealLeasingOfferOnBehalfOfUC_FK] int NULL,
	[DealLeasingOfferOwnerUC_FK] int NULL,
	[DealLeasingOfferCoBrokerUC_FK] int NULL,
	[DealLeasingOfferComments] varchar(8000) NULL,
	[DealLeasingOfferDepositRequired] varchar(20) NULL,
	[DealLeasingOfferLandlordLastPrice] money NULL,
	[DealLeasingOfferLandlordLastPriceDate] datetime NULL,
	[DealLeasingOfferTenantLastPrice] money NULL,
	[DealLeasingOfferTenantLastPriceDate] datetime NULL,
	[DealLeasingOfferDateTimeEntered] datetime NULL,
	[DealLeasingOfferWhoEnteredUserLogin_FK] varchar(50) NULL,
	[DealLeasingOfferDateTimeModified] datetime NULL,
	[DealLeasingOfferWhoModifiedUserLogin_FK] varchar(50) NULL,
	[DealLeasingOfferDeleted] bit NULL DEFAULT 0,
	[DealLeasingOfferOnBehalfOf] varchar(255) NULL,
	[DealLeasingOfferBroker] varchar(255) NULL,
	[DealLeasingOfferOwner] varchar(255) NULL,
	[DealLeasingOfferCoBroker] varchar(255) NULL,
	[DealLeasingOfferSelected] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblDealProcSchedule] (
	[DealProcScheduleUC] int NOT NULL PRIMARY KEY,
	[DealProcScheduleDealTypeUC_FK] int NULL,
	[DealProcScheduleRecordUC_FK] int NULL,
	[DealProcScheduleDate] datetime NULL,
	[DealProcScheduleCompleted] bit NULL DEFAULT 0,
	[DealProcScheduleEvent] varchar(50) NULL,
	[DealProcScheduleExportAppt] bit NULL DEFAULT 0,
	[DealProcScheduleExportToDo] bit NULL DEFAULT 0,
	[DealProcScheduleDateTimeEntered] datetime NULL,
	[DealProcScheduleWhoEnteredUserLogin_FK] varchar(50) NULL,
	[DealProcScheduleDateTimeModified] datetime NULL,
	[DealProcScheduleWhoModifiedUserLogin_FK] varchar(50) NULL,
	[DealProcScheduleApptUC_FK] int NULL,
	[DealProcScheduleContactUC_FK] int NULL,
	[DealProcScheduleToDoUC_FK] int NULL,
	[DealProcScheduleTemplate] varchar(50) NULL,
	[DealProcScheduleEMailDocUC_FK] int NULL,
	[DealProcScheduleEMailDocName] varchar(300) NULL,
	[DealProcScheduleDealUC] int NULL,
	[DealProcScheduleDealTypeUC] int NULL,
	[DealProcScheduleComments] text NULL,
	[DealProcScheduleClosingDate] datetime NULL,
	[DealProcScheduleDueDiligence] varchar(255) NULL,
	[DealProcScheduleAppraisalDate] datetime NULL,
	[DealProcScheduleAppraiserName] varchar(255) NULL,
	[DealProcScheduleAppraisalDateApptUC_FK] int NULL,
	[DealProcScheduleAppraisalDone] varchar(255) NULL,
	[DealProcScheduleEnviroCheckDate] datetime NULL,
	[DealProcScheduleEnviroCheckRequired] varchar(255) NULL,
	[DealProcScheduleEnviroCheckDateApptUC_FK] int NULL,
	[DealProcScheduleEnviroCheckDone] varchar(255) NULL,
	[DealProcScheduleEnviroInspectorName] varchar(255) NULL,
	[DealProcScheduleEngineeringCheckRequired] varchar(255) NULL,
	[DealProcScheduleEngineeringCheckDate] datetime NULL,
	[DealProcScheduleEngineeringCheckDone] varchar(255) NULL,
	[DealProcScheduleEngineerName] varchar(255) NULL,
	[DealProcScheduleEngineeringCheckDateApptUC_FK] int NULL,
	[DealProcScheduleCommitmentExpDate] datetime NULL,
	[DealProcScheduleCommitmentNumber] varchar(255) NULL,
	[DealProcScheduleCommitmentExpDateApptUC_FK] int NULL,
	[DealProcScheduleClosingDateApptUC_FK] int NULL,
	[DealProcScheduleContractHardDate] datetime NULL,
	[DealProcScheduleContractHardDateApptUC_FK] int NULL,
	[DealProcScheduleRateLockExpDate] datetime NULL,
	[DealProcScheduleRateLockExpDateApptUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblDealRelatedContacts] (
	[DealRelatedContactsDealUC_FK] int NULL,
	[DealRelatedContactsABookUC_FK] int NULL,
	[DealRelatedContactsDescription] varchar(100) NULL,
	[DealRelatedContactsDescription_FK] int NULL,
	[DealRelatedContactsIsMain] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblDealRelatedSalespeople] (
	[DealRelatedSalespeopleDealUC_FK] int NULL,
	[DealRelatedSalespeopleABookUniqueCode_FK] int NULL,
	[DealRelatedSalespeopleSalespeopleTypeUC_FK] int NULL,
	[DealRelatedSalespeopleUserIsOnlyWatcher] bit NULL DEFAULT 0,
	[DealRelatedSalespeopleABookUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblDealRelatedTeam] (
	[DealUC_FK] int NULL,
	[TeamUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblDealTypes] (
	[DealTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[DealType] int NULL,
	[DealTypeString] varchar(4000) NULL,
	[DealTypeDescription] varchar(255) NULL,
	[DealTypeUC1] int NULL
)
GO

CREATE TABLE [dbo].[tblDivision] (
	[DivisionUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[Divisions] bit NULL DEFAULT 0,
	[DivisionType] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblDocTemplateCategories] (
	[DocTemplateCategoryUC] int NOT NULL PRIMARY KEY,
	[doctemplatecategoryname] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblDocTemplateRelatedTeam] (
	[DocTemplateUC_FK] int NULL,
	[TeamUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblDocTemplates] (
	[DocTemplateUC] int NOT NULL PRIMARY KEY,
	[DocTemplateCategoryUC_FK] int NULL,
	[DocTemplateTableUC_FK] int NULL,
	[DocTemplatePath] varchar(500) NULL,
	[DocTemplateDescription] varchar(300) NULL,
	[DocTemplateIsWebsite] bit NULL DEFAULT 0,
	[DocTemplateIsLinkToComputer] bit NULL DEFAULT 0,
	[DocTemplateIsMainCompanyDoc] bit NULL DEFAULT 0,
	[DocTemplateIsCreatable] bit NULL DEFAULT 0,
	[DocTemplateCreateDirectory] varchar(300) NULL,
	[DocTemplateCreateFileName] varchar(300) NULL,
	[DocTemplateCreateDescription] varchar(300) NULL,
	[DocTemplateCreateAllowMoreThanOneCopy] bit NULL DEFAULT 0,
	[DocTemplateCreateWarnIfAlreadyOneCopy] bit NULL DEFAULT 0,
	[DocTemplateCreateUseCodes] bit NULL DEFAULT 0,
	[DocTemplateCreateNotesToUser] varchar(500) NULL,
	[DocTemplateCreateMergedLabelDocument] bit NULL DEFAULT 0,
	[DocTemplateDeleted] bit NULL DEFAULT 0,
	[DocTemplateDateTimeEntered] datetime NULL,
	[DocTemplateWhoEnteredUserLogin_FK] varchar(50) NULL,
	[DocTemplateDateTimeModified] datetime NULL,
	[DocTemplateWhoModifiedUserLogin_FK] varchar(50) NULL,
	[DocTemplateSystemType_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblDocuments] (
	[DocumentUC] int NOT NULL,
	[DocumentDescription] nvarchar(300) NULL,
	[DocumentTableUC_FK] int NULL,
	[DocumentRecordUC_FK] int NULL,
	[DocumentType] int NULL,
	[DocumentPath] nvarchar(500) NULL,
	[DocumentIsWebsite] bit NULL DEFAULT 0,
	[DocumentIsLinkToComputer] bit NULL DEFAULT 0,
	[DocumentLinkUC_FK] int NULL,
	[DocumentDeleted] bit NULL DEFAULT 0,
	[DocumentWhoEnteredUserLogin_FK] varchar(50) NULL,
	[DocumentWhoModifiedUserLogin_FK] varchar(50) NULL,
	[DocumentDocTemplateUC_FK] int NULL,
	[DocumentSystemType_FK] int NULL,
	[DocumentUseType_FK] int NULL,
	[DocumentLocationChosenByUser] bit NULL DEFAULT 0,
	[DocumentName] nvarchar(100) NULL,
	[DocumentDateTimeEntered] varchar(255) NULL,
	[DocumentDateTimeModified] varchar(255) NULL,
	[Description] varchar(100) NULL,
	[DocumentIsMain] bit NULL DEFAULT 0,
	[DocumentIsSetup] bit NULL DEFAULT 0,
	[DocumentSensitivityUC] int NULL,
	[DocumentCopyNumber] int NULL
)
GO

CREATE TABLE [dbo].[tblDocumentSystemTypes] (
	[DocumentSystemTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[DocumentSystemTypeDescription] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblDocumentUseType] (
	[DocumentUseTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[tblEmailTemplateRelatedTeam] (
	[EmailTemplateUC_FK] int NULL,
	[TeamUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblEmailTemplates] (
	[EmailTemplateUC] int NOT NULL PRIMARY KEY,
	[EmailTemplateTableUC_FK] int NULL,
	[EmailTemplateDescription] varchar(300) NULL,
	[EmailTemplateUseCodes] bit NULL DEFAULT 0,
	[EmailTemplateIsDeleted] bit NULL DEFAULT 0,
	[EmailTemplateWhoEntered] varchar(100) NULL,
	[EmailTemplateSubject] varchar(500) NULL,
	[EmailTemplateWhoModified] varchar(100) NULL,
	[EmailTemplateDateTimeEntered] varchar(255) NULL,
	[EmailTemplateDateTimeModified] varchar(255) NULL,
	[EmailTemplateWhoEnteredUserLoginID_FK] varchar(50) NULL,
	[EmailTemplateWhoModifiedUserLoginID_FK] varchar(50) NULL,
	[EmailTemplateMessage] ntext NULL
)
GO

CREATE TABLE [dbo].[tblEntityMembers] (
	[EntityABookUC_FK] int NULL,
	[MemberABookUC_FK] int NULL,
	[PercentOwnership] varchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblExcelImportMapEntries] (
	[ExcelImportMapEntryUC] int NOT NULL PRIMARY KEY,
	[ExcelImportMapExcelColumnName] varchar(4000) NULL,
	[ExcelImportMapExcelSRFieldName] varchar(4000) NULL,
	[ExcelImportMapUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblExcelImportMapRelatedTeam] (
	[ExcelImportMapUC_FK] int NULL,
	[TeamUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblExcelImportMaps] (
	[ExcelImportMapUC] int NOT NULL PRIMARY KEY,
	[ExcelImportMapTableUC_FK] int NULL,
	[ExcelImportMapName] varchar(50) NULL,
	[ExcelImportMapDateTime] datetime NULL,
	[ExcelImportMapUserLogin_FK] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblExpenseTypes] (
	[ExpenseTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[ExpenseTypeName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblFieldQualifiers] (
	[FieldQualifierUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[FieldQualifierCode] varchar(255) NULL,
	[FieldQualifierUniversalAccess] varchar(255) NULL,
	[FieldQualifierQualifyingTableUC_FK] int NULL,
	[FieldQualifierQualifiedTableUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblFields] (
	[FieldUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[FieldName] varchar(50) NULL,
	[FieldCode] varchar(255) NULL,
	[FieldTableUC_FK] int NULL,
	[FieldValue] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblImportBatch] (
	[ImportBatchUC] int NOT NULL PRIMARY KEY,
	[ImportBatchTableUC_FK] int NULL,
	[ImportBatchName] varchar(100) NULL,
	[ImportBatchDuplicateSetting] int NULL,
	[ImportBatchQuickAddSetting] int NULL,
	[ImportBatchNumRecordsImported] int NULL,
	[ImportBatchNumRecordsRejected] int NULL,
	[ImportBatchSourceFileName] varchar(100) NULL,
	[ImportBatchCompletionStatus] int NULL,
	[ImportBatchImportDateTime] datetime NULL,
	[ImportBatchImportUserLogin_FK] varchar(50) NULL,
	[ImportBatchExcelImportMapUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblImportBatchRelatedTeam] (
	[ImportBatchUC_FK] int NULL,
	[TeamUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblIncomeTypes] (
	[IncomeTypeUC] int NOT NULL PRIMARY KEY,
	[IncomeTypeName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblIndexes] (
	[IndexUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[IndexName] varchar(255) NULL,
	[IndexNameUC] int NULL,
	[IndexRate] varchar(255) NULL,
	[IndexRateDate] datetime NULL
)
GO

CREATE TABLE [dbo].[tblLeadAssignmentLog] (
	[LeadAssignmentLogUC] int NOT NULL PRIMARY KEY,
	[LeadUC_FK] int NULL,
	[AssignmentDescriptionUC_FK] int NULL,
	[ActionByUser] varchar(20) NULL,
	[CurrentUser] varchar(20) NULL,
	[PreviousUser] varchar(20) NULL
)
GO

CREATE TABLE [dbo].[tblLeadResponseStatus] (
	[LeadResponseStatusUC] int NOT NULL PRIMARY KEY,
	[LeadResponseStatus] varchar(255) NULL,
	[LeadResponseStatusShowForFollowUp] varchar(255) NULL,
	[LeadResponseStatusShowForReturn] varchar(255) NULL,
	[ReturnOnResponse] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblLeads] (
	[LeadUC] int NOT NULL PRIMARY KEY,
	[LeadResponseStatusUC_FK] int NULL,
	[LeadUserID_FK] varchar(50) NULL,
	[LeadAssignmentStatusUC_FK] int NULL,
	[LeadABookUC_FK] int NULL,
	[LeadStatus] varchar(255) NULL,
	[LeadStatusUC] int NULL,
	[LeadIsDeleted] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblLicense] (
	[licenseKey] char(100) NULL,
	[LicenseValidThru] datetime NULL,
	[LicenseSchema] int NULL,
	[Active] bit NULL DEFAULT 0,
	[SoftwareLevel] varchar(10) NULL,
	[NumberOfLicenses] int NULL,
	[Sales] bit NULL DEFAULT 0,
	[Financing] bit NULL DEFAULT 0,
	[Leasing] bit NULL DEFAULT 0,
	[Management] bit NULL DEFAULT 0,
	[SystemInstallDate] datetime NULL,
	[LastOnlineActivateAttempt] datetime NULL,
	[Demo] char(50) NULL,
	[LocalKey] varchar(100) NULL,
	[ActivationLastName] varchar(50) NULL,
	[ActivationFirstName] varchar(50) NULL,
	[ActivationCompany] varchar(100) NULL,
	[PaidInFull] bit NULL DEFAULT 0,
	[DemoDays] int NULL,
	[DemoFirstUsed] datetime NULL,
	[DemoLastUsed] datetime NULL,
	[DemoExpirationDate] datetime NULL,
	[CustomerID] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblLoanTypes] (
	[LoanTypeUC] int NOT NULL PRIMARY KEY,
	[LoanTypeDescription] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblLookupDateOffsetType] (
	[LookupDateOffsetTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[LookupDateOffsetTypeName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblLookupInvestmentType] (
	[LookupInvestmentTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[LookupInvestmentTypeName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblLookupLenderClosingCost] (
	[LookupLenderClosingCostUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[LookupLenderClosingCostName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblLookupLenderDocs] (
	[LookupLenderDocsUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[LookupLenderDocsName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblLookupLenderIndex] (
	[LookupLenderIndexUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[LookupLenderIndexName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblLookupLenderLoanTerm] (
	[LookupLenderLoanTermUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[LookupLenderLoanTermName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblLookupLenderType] (
	[LookupLenderTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[LookupLenderTypeName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblLookupTenantIndustry] (
	[LookupTenantIndustryUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[LookupTenantIndustryName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblLookupTenantSpaceClassType] (
	[LookupTenantSpaceClassTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[LookupTenantSpaceClassTypeName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblMainContactDescriptions] (
	[MainContactDescriptionUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[MainContactDescription] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblNeighborhood] (
	[NeighborhoodUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[CityUC_FK] int NULL,
	[Neighborhood] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblNextUniqueCodes] (
	[TableName] varchar(100) NOT NULL,
	[ColumnName] varchar(100) NOT NULL,
	[NextUC] int NULL
)
GO

CREATE TABLE [dbo].[tblNotes] (
	[NoteUC] int NOT NULL PRIMARY KEY,
	[NoteTableUC_FK] int NULL,
	[NoteRecordUC_FK] int NULL,
	[Note] nvarchar(4000) NULL,
	[NoteDateTimeEntered] datetime NULL,
	[NoteWhoEnteredUserLogin_FK] varchar(50) NULL,
	[Notes] text NULL,
	[NotesToUser] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblNotifications] (
	[NotificationUC] int NOT NULL PRIMARY KEY,
	[NotificationSenderABookUC_FK] int NULL,
	[NotificationReceiverABookUC_FK] int NULL,
	[NotificationTypeUC_FK] int NULL,
	[NotificationDueDate] datetime NULL,
	[NotificationTableUC_FK] int NULL,
	[NotificationRecordUC_FK] int NULL,
	[NotificationDateTimeEntered] datetime NULL,
	[NotificationNotes] nvarchar(4000) NULL
)
GO

CREATE TABLE [dbo].[tblOfferHistory] (
	[OfferHistoryUC] int NOT NULL PRIMARY KEY,
	[OfferHistoryDealLeasingUC_FK] int NULL,
	[OfferHistoryFieldDisplayName] varchar(255) NULL,
	[OfferHistoryFromValue] varchar(255) NULL,
	[OfferHistoryToValue] varchar(255) NULL,
	[OfferHistoryWhoModified] varchar(100) NULL,
	[OfferHistoryDateTimeModified] datetime NULL,
	[OfferHistoryDealLeasingOfferUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblOptions] (
	[OptionUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[OptionName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblOutlookCategoriesMap] (
	[OutlookCategoriesMapABookEntryTypeUC_FK] varchar(50) NULL,
	[OutlookCategoriesMapOutlookCategory] varchar(255) NULL,
	[OutlookCategoriesMapUserID_FK] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblPDACustomMap] (
	[PDAUserUC_FK] int NULL,
	[PDAFieldUC_FK] int NULL,
	[SRFieldUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblPDAPriority] (
	[PDAUserUC_FK] int NULL,
	[Process] varchar(50) NULL,
	[Priority] int NULL,
	[FieldUC_FK] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblPDAUsers] (
	[PDAUserUC] int NOT NULL PRIMARY KEY,
	[UserID_FK] varchar(50) NULL,
	[PDATypeUC_FK] int NULL,
	[FileAs] int NULL,
	[SyncPrivate] bit NULL DEFAULT 0,
	[SyncContacts] bit NULL DEFAULT 0,
	[SyncToDos] bit NULL DEFAULT 0,
	[SyncAppointments] bit NULL DEFAULT 0,
	[DuplicateAppointments] int NULL,
	[DuplicateToDos] int NULL,
	[DuplicateContacts] int NULL,
	[OtherSyncTodos] bit NULL DEFAULT 0,
	[OtherSyncContacts] bit NULL DEFAULT 0,
	[OtherSyncAppointments] bit NULL DEFAULT 0,
	[PDAUserName] varchar(255) NULL,
	[UserRanInstall] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblPrePaymentPenalty] (
	[PrePaymentPenaltyUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[PrePaymentPenalty] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblPriceAnalysis] (
	[PriceAnalysisUC] int NOT NULL PRIMARY KEY,
	[PriceAnalysisDealUC_FK] int NULL,
	[PriceAnalysisListingPrice] money NULL,
	[PriceAnalysisSqFt] decimal(18,4) NULL,
	[PriceAnalysisPricePerSqFt] money NULL,
	[PriceAnalysisUnits] int NULL,
	[PriceAnalysisPricePerUnit] money NULL,
	[PriceAnalysisTotalAnnualRent] money NULL,
	[PriceAnalysisGRM] smallmoney NULL,
	[PriceAnalysisNOIBeforeRR] money NULL,
	[PriceAnalysisCapRate] smallmoney NULL,
	[PriceAnalysisTypeSelected] int NULL,
	[PriceAnalysisDealUC] int NULL
)
GO

CREATE TABLE [dbo].[tblPriorities] (
	[PriorityUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[Priority] varchar(50) NULL,
	[PriorityOrder] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblProcSchedTypes] (
	[ProcSchedUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[ProcSchedTypeEvent] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblProgramSettings] (
	[VersionNumber] varchar(50) NULL,
	[SoftwareLevel] varchar(10) NULL
)
GO

CREATE TABLE [dbo].[tblProperty] (
	[PropertyUC] int NOT NULL PRIMARY KEY,
	[PropertyUnitsVisibleOnMainScreen] bit NULL DEFAULT 0,
	[PropertyTypeUC_FK] int NULL,
	[PropertyFileAsName] varchar(100) NULL,
	[PropertyChildCount] int NULL,
	[PropertyParentCount] int NULL,
	[PropertyDescription] varchar(3000) NULL,
	[PropertyStreetNumber] varchar(100) NULL,
	[PropertyStreetName] varchar(50) NULL,
	[PropertyCity] varchar(50) NULL,
	[PropertyState] varchar(50) NULL,
	[PropertyZip] varchar(50) NULL,
	[PropertyCounty] varchar(50) NULL,
	[PropertyLocation] varchar(500) NULL,
	[PropertyNeighborhoodUC_FK] int NULL,
	[PropertyBoroughCode_FK] varchar(50) NULL,
	[PropertyBlock] varchar(50) NULL,
	[PropertyLot] varchar(50) NULL,
	[PropertySqFeet] int NULL,
	[PropertyNumberFloors] int NULL,
	[PropertyNumberBeds] int NULL,
	[PropertyNumberBaths] decimal(18,4) NULL,
	[PropertyNumberRooms] decimal(18,4) NULL,
	[PropertyRoomLayout] varchar(50) NULL,
	[PropertyLotSize] varchar(50) NULL,
	[PropertyBuildingSize] varchar(50) NULL,
	[PropertyNumberBuildings] int NULL,
	[PropertyNumberTotalUnits] int NULL,
	[PropertyNumberCommercialUnits] int NULL,
	[PropertyNumberResidentialUnits] int NULL,
	[PropertyNumberRetailUnits] int NULL,
	[PropertyBuildingCode_FK] varchar(2) NULL,
	[PropertyUnitNumber] varchar(50) NULL,
	[PropertyUnitLine] varchar(50) NULL,
	[PropertyClassificationUC_FK] int NULL,
	[PropertyOwningEntityABookUC_FK] int NULL,
	[PropertyMainContactABookUC_FK] int NULL,
	[PropertyMyOwn] bit NULL DEFAULT 0,
	[PropertyEnviroIssues] text NULL,
	[PropertyPrivate] bit NULL DEFAULT 0,
	[PropertyComments] text NULL,
	[PropertyDeleted] bit NULL DEFAULT 0,
	[PropertyDefaultExpensesLoaded] bit NULL DEFAULT 0,
	[PropertyDateTimeEntered] datetime NULL,
	[PropertyWhoEnteredUserLogin_FK] varchar(50) NULL,
	[PropertyDateTimeModified] datetime NULL,
	[PropertyWhoModifiedUserLogin_FK] varchar(50) NULL,
	[PropertyImportBatchUC_FK] int NULL,
	[PropertyHouseType] int NULL,
	[PropertyFacade] int NULL,
	[PropertyHeat] int NULL,
	[PropertyWater] int NULL,
	[PropertyWaste] int NULL,
	[PropertyWaterHeat] int NULL,
	[PropertyPool] bit NULL DEFAULT 0,
	[PropertyGarage] bit NULL DEFAULT 0,
	[PropertyNumberIndustrialUnits] int NULL,
	[PropertySqFtResidential] int NULL,
	[PropertySqFtCommercial] int NULL,
	[PropertySqFtRetail] int NULL,
	[PropertySqFtIndustrial] int NULL,
	[PropertyAutoEntryFromRentRoll] bit NULL DEFAULT 0,
	[PropertyDivisionUC_FK] int NULL,
	[PropertyNumAcres] varchar(50) NULL,
	[PropertySqFtBuildable] int NULL,
	[PropertyName] nvarchar(255) NULL,
	[PropertyRelatedSalespersonABookUC_FK] int NULL,
	[propertyID] int NULL,
	[PropertyClassTypeUC_FK] int NULL,
	[PropertyNotes] text NULL,
	[PropertyResidentialDownPayment] float NULL,
	[PropertyResidentialTaxes] float NULL,
	[PropertyResidentialInsurance] float NULL,
	[PropertyAPN] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblPropertyAddIncome] (
	[PropAddIncomeUC] int NOT NULL PRIMARY KEY,
	[PropAddIncomePropertyUC_FK] int NULL,
	[PropAddIncomeName] varchar(100) NULL,
	[PropAddIncomeAmount] money NULL,
	[PropAddIncomeComments] varchar(8000) NULL,
	[PropAddIncomeDateTimeEntered] datetime NULL,
	[PropAddIncomeWhoEnteredUserLogin_FK] varchar(50) NULL,
	[PropAddIncomeDateTimeModified] datetime NULL,
	[PropAddIncomeWhoModifiedUserLogin_FK] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblPropertyClassification] (
	[PropertyClassificationUC] int NOT NULL PRIMARY KEY,
	[PropertyClassificationType] varchar(255) NULL,
	[PropertyClassTypeUC_FK] int NULL,
	[PropertyClassificationIsUnit] bit NULL DEFAULT 0,
	[PropertyClassificationIsSingleFamily] bit NULL DEFAULT 0,
	[PropertyClassificationIsResidential] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblPropertyClassType] (
	[PropClassTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[PropClassTypeName] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblPropertyExpenses] (
	[PropExpenseUC] int NOT NULL PRIMARY KEY,
	[PropExpensePropertyUC_FK] int NULL,
	[PropExpenseName] varchar(100) NULL,
	[PropExpenseAmountCurr] money NULL,
	[PropExpenseAmountColA] money NULL,
	[PropExpenseAmountColB] money NULL,
	[PropExpenseComments] varchar(8000) NULL,
	[PropExpenseDateTimeEntered] datetime NULL,
	[PropExpenseWhoEnteredUserLogin_FK] varchar(50) NULL,
	[PropExpenseDateTimeModified] datetime NULL,
	[PropExpenseWhoModifiedUserLogin_FK] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblPropertyFinancials] (
	[PropertyFinancialsUC] int NOT NULL PRIMARY KEY,
	[PropertyFinancialsPropertyUC_FK] int NULL,
	[PropertyFinancialsCalculatorType] int NULL,
	[PropertyFinancialsEffectiveGrossIncome] varchar(20) NULL,
	[PropertyFinancialsVacancyPercent] varchar(20) NULL,
	[PropertyFinancialsVacancyDollars] varchar(20) NULL,
	[PropertyFinancialsReserveExpenses] varchar(20) NULL,
	[PropertyFinancialsLoanType] varchar(20) NULL,
	[PropertyFinancialsCapRate] varchar(20) NULL,
	[PropertyFinancialsInterestRate] varchar(20) NULL,
	[PropertyFinancialsLTV] varchar(20) NULL,
	[PropertyFinancialsPurchasePrice] varchar(20) NULL,
	[PropertyFinancialsLoanAmount] varchar(20) NULL,
	[PropertyFinancialsTerm] int NULL,
	[PropertyFinancialsAmort] int NULL,
	[PropertyFinancialsOtherIncome] varchar(20) NULL,
	[PropertyFinancialsRentalIncome] varchar(20) NULL,
	[PropertyFinancialsAdditionalRentalIncome] varchar(20) NULL,
	[PropertyFinancialsManagementExpensePercent] varchar(20) NULL,
	[PropertyFinancialsManagementExpenseDollars] varchar(20) NULL,
	[PropertyFinancialsOtherExpenses] varchar(20) NULL,
	[PropertyFinancialsTotalExpenses] varchar(20) NULL,
	[PropertyFinancialsExpensesYrMin] varchar(4) NULL,
	[PropertyFinancialsExpensesYrMax] varchar(4) NULL,
	[PropertyFinancialsNOIBeforeRR] varchar(20) NULL,
	[PropertyFinancialsNOIAfterRR] varchar(20) NULL,
	[PropertyFinancialsROI_PurchasePrice] varchar(20) NULL,
	[PropertyFinancialsROI_ClosingCostPercent] varchar(20) NULL,
	[PropertyFinancialsROI_ClosingCostDollars] varchar(20) NULL,
	[PropertyFinancialsROI_LoanAmount] varchar(20) NULL,
	[PropertyFinancialsROI_NOI] varchar(20) NULL,
	[PropertyFinancialsROI_MonthlyPI] varchar(20) NULL,
	[PropertyFinancialsTIDollars] varchar(20) NULL,
	[PropertyFinancialsTIDollarsPerSqFt] varchar(20) NULL,
	[PropertyFinancialsTISqFt] varchar(20) NULL,
	[PropertyFinancialsTIDollarsPerUnit] varchar(20) NULL,
	[PropertyFinancialsTIUnits] varchar(20) NULL,
	[PropertyFinancialsLCDollars] varchar(20) NULL,
	[PropertyFinancialsLCDollarsPerSqFt] varchar(20) NULL,
	[PropertyFinancialsLCSqFt] varchar(20) NULL,
	[PropertyFinancialsLCDollarsPerUnit] varchar(20) NULL,
	[PropertyFinancialsLCUnits] varchar(20) NULL,
	[PropertyFinancialsTITypeSelected] int NULL,
	[PropertyFinancialsLCTypeSelected] int NULL,
	[PropertyFinancialsDownPayment] varchar(20) NULL,
	[PropertyFinancialsResTaxes] varchar(20) NULL,
	[PropertyFinancialsResInsurance] varchar(20) NULL,
	[PropertyFinancialsDateTimeEntered] datetime NULL,
	[PropertyFinancialsWhoEnteredUserLogin_FK] varchar(50) NULL,
	[PropertyFinancialsDateTimeModified] datetime NULL,
	[PropertyFinancialsWhoModifiedUserLogin_FK] varchar(50) NULL,
	[PropertyFinancialsComments] text NULL,
	[PropertyFinancialsMontlyPI] float NULL,
	[PropertyFinancialsAnnualPI] float NULL,
	[PropertyFinancialsDSCRBeforeRR] float NULL,
	[PropertyFinancialsDSCRAfterRR] float NULL,
	[Rate] decimal(18,4) NULL
)
GO

CREATE TABLE [dbo].[tblPropertyHierarchy] (
	[ParentProperty] varchar(255) NULL,
	[ChildProperty] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblPropertyRelatedContacts] (
	[PropertyUC_FK] int NULL,
	[ABookUC_FK] int NULL,
	[Description] varchar(100) NULL,
	[SavedToContact] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblPropertyRelatedSalespeople] (
	[PropertyRelatedSalespeoplePropertyUC_FK] int NULL,
	[PropertyRelatedSalespeopleABookUC_FK] int NULL,
	[PropertyRelatedSalespeopleSalespeopleTypeUC_FK] int NULL,
	[PropertyRelatedSalespeopleUserIsOnlyWatcher] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblPropertyRelatedTeam] (
	[PropertyUC_FK] int NULL,
	[TeamUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblPropExpenseDetail] (
	[PropExpenseDetailUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[PropExpenseDetailYear1] varchar(4) NULL,
	[PropExpenseDetailAmount1] money NULL,
	[PropExpenseDetailYear2] varchar(4) NULL,
	[PropExpenseDetailAmount2] money NULL,
	[PropExpenseDetailYear3] varchar(4) NULL,
	[PropExpenseDetailAmount3] money NULL,
	[PropExpenseDetailPropertyUC_FK] int NULL,
	[PropExpenseDetailYear] varchar(255) NULL,
	[PropExpenseDetailPropExpenseUC_FK] int NULL,
	[PropExpenseDetailAmount] money NULL
)
GO

CREATE TABLE [dbo].[tblPropFacade] (
	[PropFacadeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[PropFacadeType] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblPropHeat] (
	[PropHeatUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[PropHeatDescription] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblPropHouseType] (
	[PropHouseTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[PropHouseType] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblPropSpaceType] (
	[PropSpaceTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[PropSpaceType] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblPropWaste] (
	[PropWasteUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[PropWasteDescription] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblPropWater] (
	[PropWaterUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[PropWaterDescription] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblPropWaterHeat] (
	[PropWaterHeatUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[PropWaterHeatDescription] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblQuoteHistory] (
	[QuoteHistoryUC] int NOT NULL PRIMARY KEY,
	[QuoteHistoryDealFinancingUC_FK] int NULL,
	[QuoteHistoryFieldDisplayName] varchar(255) NULL,
	[QuoteHistoryFromValue] varchar(255) NULL,
	[QuoteHistoryToValue] varchar(255) NULL,
	[QuoteHistoryWhoModified] varchar(100) NULL,
	[QuoteHistoryDateTimeModified] datetime NULL,
	[QuoteHistoryDealFinancingQuoteUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblRealEstateMDBImports] (
	[RealEstateMDBImportUC] int NOT NULL PRIMARY KEY,
	[RealEstateMDBImportSourceFileName] varchar(100) NULL,
	[RealEstateMDBImportDateTime] datetime NULL,
	[RealEstateMDBImportUserLogin_FK] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblRentRoll] (
	[RentRollUC] int NOT NULL PRIMARY KEY,
	[RentRollPropertyUC_FK] int NULL,
	[RentRollTenantNameUC_FK] char(100) NULL,
	[RentRollUnitNumber] char(50) NULL,
	[RentRollStartDate] datetime NULL,
	[RentRollEndDate] datetime NULL,
	[RentRollMonthlyRent] money NULL,
	[RentRollAnnualRent] money NULL,
	[RentRollAnnualRentPSF] money NULL,
	[RentRollSqFeet] int NULL,
	[RentRollSecurityDeposit] char(20) NULL,
	[RentRollComments] char(8000) NULL,
	[RentRollDateTimeEntered] datetime NULL,
	[RentRollWhoEnteredUserLogin_FK] char(100) NULL,
	[RentRollDateTimeModified] datetime NULL,
	[RentRollWhoModifiedUserLogin_FK] char(100) NULL,
	[RentRollCAM] money NULL,
	[RentRollTaxes] money NULL,
	[RentRollInsurance] money NULL,
	[RentRollBedrooms] int NULL,
	[RentRollBathrooms] smallint NULL,
	[RentRollRooms] smallint NULL,
	[RentRollPropSpaceTypeUC_FK] int NULL,
	[RentRollPercentOfSqFt] decimal(18,4) NULL,
	[RentRollTenantName] char(100) NULL
)
GO

CREATE TABLE [dbo].[tblReportCriteria] (
	[ReportCriteriaUC] int NOT NULL PRIMARY KEY,
	[ReportCriteriaName] varchar(50) NULL,
	[ReportUserId_FK] varchar(50) NULL,
	[ReportId] int NULL,
	[ReportTabSet] varchar(100) NULL,
	[ReportType] int NULL,
	[ReportSelectStatus] varchar(200) NULL,
	[ReportSelectTypes] varchar(200) NULL,
	[ReportBrokerageSelected] bit NULL DEFAULT 0,
	[ReportFinancingSelected] bit NULL DEFAULT 0,
	[ReportLeasingSelected] bit NULL DEFAULT 0,
	[ReportSelectedDealTypes] varchar(50) NULL,
	[ReportPrintOption] int NULL,
	[ReportSortBy] varchar(300) NULL,
	[ReportIsResidential] bit NULL DEFAULT 0,
	[ReportSelectedPhotos] varchar(500) NULL,
	[ReportSelectedStatusChangeTo] varchar(300) NULL,
	[ReportStatusChangedFromDate] datetime NULL,
	[ReportStatusChangeToDate] datetime NULL,
	[ReportSelectedSalespeople] varchar(500) NULL,
	[ReportAllSalespeopleSelected] bit NULL DEFAULT 0,
	[ReportSalesVsComm] int NULL,
	[ReportSelectedMainContact] varchar(500) NULL,
	[ReportSelectedPropHouseTypes] varchar(200) NULL,
	[ReportWithComm] bit NULL DEFAULT 0,
	[ReportSelectedBanks] varchar(500) NULL,
	[ReportExpectedClosingDateFrom] datetime NULL,
	[ReportExpectedClosingDateTo] datetime NULL,
	[ReportExpectedClosingDateSelected] bit NULL DEFAULT 0,
	[ReportSelectedCities] varchar(200) NULL,
	[ReportSelectedStates] varchar(200) NULL,
	[ReportDealTeam] bit NULL DEFAULT 0,
	[ReportDivisions] bit NULL DEFAULT 0,
	[ReportCurrentStatusChangedFromDate] datetime NULL,
	[ReportCurrentStatusChangedToDate] datetime NULL,
	[ReportSelectedUsers] varchar(500) NULL,
	[ReportContactGroupToPrint] int NULL,
	[ReportSeparateSheets] bit NULL DEFAULT 0,
	[ReportMode] int NULL
)
GO

CREATE TABLE [dbo].[tblSalespeopleTypes] (
	[SalespeopleTypeUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[tblSecurityRights] (
	[SecurityRightsUniqueCode] int NOT NULL PRIMARY KEY,
	[SecurityRightsDescription] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblSRImports] (
	[SRImportUC] int NOT NULL PRIMARY KEY,
	[SRImportDateTime] datetime NULL,
	[SRImportFromComputerName] varchar(100) NULL,
	[SRImportUserName] varchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblSRImportUCMaps] (
	[SRImportUC_FK] int NULL,
	[TableUC_FK] int NULL,
	[OldRecordUC_FK] int NULL,
	[NewRecordUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblSessions] (
	[SessionID] datetime NULL,
	[ComputerName] varchar(100) NULL,
	[UserID] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblState] (
	[StateUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[State] varchar(255) NULL,
	[StateCode] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblStatus] (
	[StatusUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[StatusCodeString] varchar(200) NULL,
	[StatusCodeChangedToString] varchar(200) NULL,
	[StatusChangedFromDate] smalldatetime NULL,
	[StatusChangedToDate] smalldatetime NULL,
	[StatusFromDate] smalldatetime NULL,
	[StatusToDate] smalldatetime NULL,
	[StatusType] varchar(255) NULL,
	[StatusDescription] varchar(255) NULL,
	[StatusCode] varchar(255) NULL,
	[StatusOrder] int NULL,
	[StatusDesc] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblStatusHistory] (
	[StatusHistoryUC] int NOT NULL PRIMARY KEY,
	[StatusHistoryStatusUC_FK] int NULL,
	[StatusHistoryDealUC_FK] int NULL,
	[StatusHistoryDateTimeEntered] datetime NULL,
	[StatusHistoryWhoEnteredLogin_FK] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblSupervisors] (
	[SupervisorID_FK] varchar(50) NULL,
	[UnderlingID_FK] varchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblTables] (
	[TableUC] int NOT NULL PRIMARY KEY,
	[TableContextUC] int NULL,
	[tabletype] int NULL,
	[TableName] varchar(100) NULL,
	[tabledisplayname] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblTeamMembers] (
	[UserID_FK] varchar(50) NULL,
	[TeamUC_FK] int NULL,
	[isadmin] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblTeams] (
	[TeamUC] int NOT NULL PRIMARY KEY,
	[TeamString] varchar(4000) NULL,
	[TeamDescription] varchar(100) NULL,
	[TeamsEnabledAndStrictFilter] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblTerm] (
	[TermUC] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[Term] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblToDoItemRelatedContacts] (
	[ToDoItemUC_FK] int NULL,
	[ABookUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblToDoItemRelatedProperties] (
	[ToDoItemUC_FK] int NULL,
	[PropertyUC_FK] int NULL
)
GO

CREATE TABLE [dbo].[tblToDoItemRelatedUsers] (
	[ToDoItemReminderDateTime] datetime NULL,
	[ToDoItemReminderPopUp] varchar(255) NULL,
	[ToDoItemReminderEmail] varchar(255) NULL,
	[ToDoLayout] text NULL,
	[ToDoItemUC_FK] int NULL,
	[UserID_FK] varchar(50) NULL,
	[ToDoLayoutModified] varchar(255) NULL,
	[OutlookAlreadySynched] bit NULL DEFAULT 0,
	[SavedInOutlook] bit NULL DEFAULT 0
)
GO

CREATE TABLE [dbo].[tblToDoItems] (
	[ToDoItemUC] int NOT NULL PRIMARY KEY,
	[DueDateTime] smalldatetime NULL,
	[Subject] varchar(255) NULL,
	[Completed] bit NULL DEFAULT 0,
	[CompletedDate] smalldatetime NULL,
	[WhoEntered] varchar(100) NULL,
	[AppointmentCategoryUC_FK] int NULL,
	[Private] bit NULL DEFAULT 0,
	[ReminderPopup] bit NULL DEFAULT 0,
	[ReminderEmail] bit NULL DEFAULT 0,
	[ReminderDateTime] smalldatetime NULL,
	[WhoModified] varchar(100) NULL,
	[PriorityUC_FK] int NULL,
	[Notes] text NULL,
	[DateTimeEntered] varchar(255) NULL,
	[DateTimeModified] varchar(255) NULL,
	[Deleted] bit NULL DEFAULT 0,
	[ToDoLayout] text NULL,
	[TableName] varchar(100) NULL,
	[FieldName] varchar(50) NULL,
	[FieldValue] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblUserOptions] (
	[UserID_FK] varchar(50) NULL,
	[UserOptionsUC_FK] int NULL,
	[UserOptionsValue] varchar(2000) NULL
)
GO

CREATE TABLE [dbo].[tblUserSecurity] (
	[UserID] varchar(50) NOT NULL PRIMARY KEY,
	[Password] varchar(8000) NULL,
	[UserSecurityGroupID] varchar(50) NULL,
	[IsLoggedOn] bit NULL DEFAULT 0,
	[LastLoginDate] datetime NULL,
	[LastPasswordChange] datetime NULL,
	[ABookUniqueCode_FK] int NULL,
	[Active] bit NULL DEFAULT 0,
	[EmailUserName] varchar(100) NULL,
	[EmailPassword] varchar(100) NULL,
	[Description] varchar(100) NULL,
	[Deleted] bit NULL DEFAULT 0,
	[IndividualLicenseKey] varchar(255) NULL,
	[TempTeamUC] int NULL
)
GO

CREATE TABLE [dbo].[tblUserSecurityGroups] (
	[UserSecurityGroupID] varchar(50) NOT NULL PRIMARY KEY,
	[UserSecurityGroupDescription] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblUserSecurityRights] (
	[UserSecurityRightsUniqueCode] int NOT NULL PRIMARY KEY,
	[UserID] varchar(50) NULL,
	[SecurityRightsUniqueCode] int NULL,
	[UserSecurityRightsHasPermission] varchar(255) NULL,
	[UserSecurityGroupID] varchar(50) NULL,
	[UserSecurityRights] varchar(255) NULL
)
GO

CREATE TABLE [dbo].[tblZipList] (
	[ZipListUC] int NOT NULL PRIMARY KEY,
	[ZipListCity] varchar(28) NULL,
	[ZipListState] varchar(2) NULL,
	[ZipListZip] varchar(10) NULL,
	[ZipListAreaCode] varchar(3) NULL,
	[ZipListCountyFIPS] varchar(5) NULL,
	[ZipListCounty] varchar(25) NULL,
	[ZipListPref] varchar(1) NULL,
	[ZipListType] varchar(1) NULL
)
GO
