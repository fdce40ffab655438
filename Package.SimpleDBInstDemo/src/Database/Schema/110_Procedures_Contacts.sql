-- The stored procedures of contacts: profiles (buyer, investor, lender, tenant) and their searches, action plans,
-- leads, related contacts on a property and the contact lists, each written from its callers in 015 ZallaLix
-- (SRDAABookProfile, SYSATRAAddressBookActionPlan, SYSATRALeads, SYSATRALeadAssignmentLog, SYSATRARelatedContact,
-- SYSATRAAddressBook), 012 SRBusinessLogic and 011 TalneVio: the parameters they pass, the columns they read.
-- Lists of keys arrive as comma-separated text ('12,15') and are matched with CHARINDEX on ',' + list + ','.
-- A team list holding 0 lets every record through (the callers send '0' when teams are off or not filtered).

-- Profiles -----------------------------------------------------------------------------------------------------

CREATE PROCEDURE usp_SaveABookProfile
	@ABookProfileUC int,
	@ABookUC_FK int,
	@ABookProfileNum int,
	@ABookProfileClassTypeUC_FK int,
	@ABookProfileDealViewTypeUC_Fk int,
	@ABookProfileDealStatusIsActive bit,
	@ABookProfilePropertyTypes varchar(4000),
	@ABookProfileStates varchar(4000),
	@ABookProfileCities varchar(4000),
	@ABookProfileNeighborhoods varchar(4000),
	@ABookProfileNotes varchar(4000),
	@ABookProfileDateTimeEntered datetime,
	@ABookProfileWhoEnteredUserLogin_FK varchar(100),
	@ABookProfileDateTimeModified datetime,
	@ABookProfileWhoModifiedUserLogin_FK varchar(100)
AS
SET NOCOUNT ON
IF EXISTS (SELECT * FROM tblABookProfile WHERE ABookProfileUC = @ABookProfileUC)
	UPDATE tblABookProfile SET
		ABookUC_FK = @ABookUC_FK,
		ABookProfileNum = @ABookProfileNum,
		ABookProfileClassTypeUC_FK = @ABookProfileClassTypeUC_FK,
		ABookProfileDealViewTypeUC_Fk = @ABookProfileDealViewTypeUC_Fk,
		ABookProfileDealStatusIsActive = @ABookProfileDealStatusIsActive,
		ABookProfilePropertyTypes = @ABookProfilePropertyTypes,
		ABookProfileStates = @ABookProfileStates,
		ABookProfileCities = @ABookProfileCities,
		ABookProfileNeighborhoods = @ABookProfileNeighborhoods,
		ABookProfileNotes = @ABookProfileNotes,
		ABookProfileDateTimeEntered = @ABookProfileDateTimeEntered,
		ABookProfileWhoEnteredUserLogin_FK = @ABookProfileWhoEnteredUserLogin_FK,
		ABookProfileDateTimeModified = @ABookProfileDateTimeModified,
		ABookProfileWhoModifiedUserLogin_FK = @ABookProfileWhoModifiedUserLogin_FK
	WHERE ABookProfileUC = @ABookProfileUC
ELSE
	INSERT INTO tblABookProfile (ABookProfileUC, ABookUC_FK, ABookProfileNum, ABookProfileClassTypeUC_FK,
		ABookProfileDealViewTypeUC_Fk, ABookProfileDealStatusIsActive, ABookProfilePropertyTypes, ABookProfileStates,
		ABookProfileCities, ABookProfileNeighborhoods, ABookProfileNotes, ABookProfileDateTimeEntered,
		ABookProfileWhoEnteredUserLogin_FK, ABookProfileDateTimeModified, ABookProfileWhoModifiedUserLogin_FK)
	VALUES (@ABookProfileUC, @ABookUC_FK, @ABookProfileNum, @ABookProfileClassTypeUC_FK,
		@ABookProfileDealViewTypeUC_Fk, @ABookProfileDealStatusIsActive, @ABookProfilePropertyTypes, @ABookProfileStates,
		@ABookProfileCities, @ABookProfileNeighborhoods, @ABookProfileNotes, @ABookProfileDateTimeEntered,
		@ABookProfileWhoEnteredUserLogin_FK, @ABookProfileDateTimeModified, @ABookProfileWhoModifiedUserLogin_FK)
GO

CREATE PROCEDURE usp_GetABookProfile
	@ABookProfileUC int
AS
SELECT * FROM tblABookProfile WHERE ABookProfileUC = @ABookProfileUC
GO

CREATE PROCEDURE usp_GetABookProfilesOnContact
	@ABookUC_FK int
AS
SELECT * FROM tblABookProfile WHERE ABookUC_FK = @ABookUC_FK ORDER BY ABookProfileNum, ABookProfileUC
GO

-- The rows of the type-specific tables that do not belong to the kept class type (1 buyer, 2 investor, 3 lender,
-- 4 tenant) and deal view (1 commercial, 2 residential).
CREATE PROCEDURE usp_DeleteABookProfileExtraneousInfo
	@ABookProfileUC int,
	@KeepProfileTypeClassUC_FK int,
	@KeepProfileDealViewTypeUC_FK int
AS
SET NOCOUNT ON
DECLARE @t int, @v int
SET @t = ISNULL(@KeepProfileTypeClassUC_FK, 0)
SET @v = ISNULL(@KeepProfileDealViewTypeUC_FK, 0)
IF @t NOT IN (1, 2)
	DELETE FROM tblABookProfileBuyerInvestor WHERE ABookProfileUC_FK = @ABookProfileUC
IF NOT (@t IN (1, 2) AND @v = 1)
BEGIN
	DELETE FROM tblABookProfileBuyerInvestorCommercial WHERE ABookProfileUC_FK = @ABookProfileUC
	DELETE FROM tblABookProfileBuyerInvestorCalcCom WHERE ABookProfileUC_FK = @ABookProfileUC
END
IF NOT (@t IN (1, 2) AND @v = 2)
BEGIN
	DELETE FROM tblABookProfileBuyerInvestorResidential WHERE ABookProfileUC_FK = @ABookProfileUC
	DELETE FROM tblABookProfileBuyerInvestorCalcRes WHERE ABookProfileUC_FK = @ABookProfileUC
END
IF @t <> 2
	DELETE FROM tblABookProfileInvestor WHERE ABookProfileUC_FK = @ABookProfileUC
IF @t <> 3
BEGIN
	DELETE FROM tblABookProfileLenderMoreInfo WHERE ABookProfileUC_FK = @ABookProfileUC
	DELETE FROM tblABookProfileLenderMoreInfoClosingCost WHERE ABookProfileUC_FK = @ABookProfileUC
END
IF NOT (@t = 3 AND @v = 1)
	DELETE FROM tblABookProfileLenderCommercial WHERE ABookProfileUC_FK = @ABookProfileUC
IF NOT (@t = 3 AND @v = 2)
	DELETE FROM tblABookProfileLenderResidential WHERE ABookProfileUC_FK = @ABookProfileUC
IF @t <> 4
	DELETE FROM tblABookProfileTenant WHERE ABookProfileUC_FK = @ABookProfileUC
IF NOT (@t = 4 AND @v = 1)
BEGIN
	DELETE FROM tblABookProfileTenantCommercial WHERE ABookProfileUC_FK = @ABookProfileUC
	DELETE FROM tblABookProfileTenantCalcCom WHERE ABookProfileUC_FK = @ABookProfileUC
END
IF NOT (@t = 4 AND @v = 2)
	DELETE FROM tblABookProfileTenantResidential WHERE ABookProfileUC_FK = @ABookProfileUC
GO

CREATE PROCEDURE usp_DeleteABookProfile
	@ABookProfileUC int
AS
SET NOCOUNT ON
EXEC usp_DeleteABookProfileExtraneousInfo @ABookProfileUC, 0, 0
DELETE FROM tblABookProfile WHERE ABookProfileUC = @ABookProfileUC
GO

-- Every profile of the contact, or, with a keep list, every profile of the contact not in it, with its rows.
CREATE PROCEDURE usp_DeleteABookProfilesOnContact
	@ABookUC_FK int,
	@KeepProfileUCString varchar(1000) = NULL
AS
SET NOCOUNT ON
DECLARE @uc int
SELECT TOP 1 @uc = ABookProfileUC FROM tblABookProfile
	WHERE ABookUC_FK = @ABookUC_FK
	AND CHARINDEX(',' + CAST(ABookProfileUC AS varchar(20)) + ',', ',' + ISNULL(@KeepProfileUCString, '') + ',') = 0
WHILE @uc IS NOT NULL
BEGIN
	EXEC usp_DeleteABookProfile @uc
	SET @uc = NULL
	SELECT TOP 1 @uc = ABookProfileUC FROM tblABookProfile
		WHERE ABookUC_FK = @ABookUC_FK
		AND CHARINDEX(',' + CAST(ABookProfileUC AS varchar(20)) + ',', ',' + ISNULL(@KeepProfileUCString, '') + ',') = 0
END
GO

CREATE PROCEDURE usp_SaveABookProfileBuyerInvestor
	@ABookProfileUC_FK int,
	@Needs1031 bit,
	@Needs1031ByDate datetime,
	@Needs1031Amount money,
	@PriceFrom money,
	@PriceTo money,
	@GRMFrom money,
	@GRMTo money,
	@PricePerSqFtFrom money,
	@PricePerSqFtTo money,
	@SqFtFrom int,
	@SqFtTo int
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileBuyerInvestor WHERE ABookProfileUC_FK = @ABookProfileUC_FK
INSERT INTO tblABookProfileBuyerInvestor (ABookProfileUC_FK, Needs1031, Needs1031ByDate, Needs1031Amount, PriceFrom, PriceTo,
	GRMFrom, GRMTo, PricePerSqFtFrom, PricePerSqFtTo, SqFtFrom, SqFtTo)
VALUES (@ABookProfileUC_FK, @Needs1031, @Needs1031ByDate, @Needs1031Amount, @PriceFrom, @PriceTo,
	@GRMFrom, @GRMTo, @PricePerSqFtFrom, @PricePerSqFtTo, @SqFtFrom, @SqFtTo)
GO

CREATE PROCEDURE usp_GetABookProfileBuyerInvestor
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileBuyerInvestor WHERE ABookProfileUC_FK = @ABookProfileUC_FK
GO

CREATE PROCEDURE usp_SaveABookProfileBuyerInvestorCommercial
	@ABookProfileUC_FK int,
	@UnitsFrom int,
	@UnitsTo int,
	@MinCapRate decimal(18,4),
	@InvestmentTypeUC_FK int,
	@MinCashOnCash decimal(18,4)
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileBuyerInvestorCommercial WHERE ABookProfileUC_FK = @ABookProfileUC_FK
INSERT INTO tblABookProfileBuyerInvestorCommercial (ABookProfileUC_FK, UnitsFrom, UnitsTo, MinCapRate, InvestmentTypeUC_FK, MinCashOnCash)
VALUES (@ABookProfileUC_FK, @UnitsFrom, @UnitsTo, @MinCapRate, @InvestmentTypeUC_FK, @MinCashOnCash)
GO

CREATE PROCEDURE usp_GetABookProfileBuyerInvestorCommercial
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileBuyerInvestorCommercial WHERE ABookProfileUC_FK = @ABookProfileUC_FK
GO

CREATE PROCEDURE usp_SaveABookProfileBuyerInvestorResidential
	@ABookProfileUC_FK int,
	@BathroomsFrom decimal(18,4),
	@BathroomsTo decimal(18,4),
	@BedroomsFrom decimal(18,4),
	@BedroomsTo decimal(18,4),
	@NumFamiliesFrom int,
	@NumFamiliesTo int,
	@StylesOfHome varchar(4000)
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileBuyerInvestorResidential WHERE ABookProfileUC_FK = @ABookProfileUC_FK
INSERT INTO tblABookProfileBuyerInvestorResidential (ABookProfileUC_FK, BathroomsFrom, BathroomsTo, BedroomsFrom, BedroomsTo,
	NumFamiliesFrom, NumFamiliesTo, StylesOfHome)
VALUES (@ABookProfileUC_FK, @BathroomsFrom, @BathroomsTo, @BedroomsFrom, @BedroomsTo, @NumFamiliesFrom, @NumFamiliesTo, @StylesOfHome)
GO

CREATE PROCEDURE usp_GetABookProfileBuyerInvestorResidential
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileBuyerInvestorResidential WHERE ABookProfileUC_FK = @ABookProfileUC_FK
GO

CREATE PROCEDURE usp_SaveABookProfileBuyerInvestorCalcCom
	@ABookProfileUC_FK int,
	@AvailableDownPayment money,
	@MaxLTV decimal(18,4),
	@MaxPurchasePrice money
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileBuyerInvestorCalcCom WHERE ABookProfileUC_FK = @ABookProfileUC_FK
INSERT INTO tblABookProfileBuyerInvestorCalcCom (ABookProfileUC_FK, AvailableDownPayment, MaxLTV, MaxPurchasePrice)
VALUES (@ABookProfileUC_FK, @AvailableDownPayment, @MaxLTV, @MaxPurchasePrice)
GO

CREATE PROCEDURE usp_GetABookProfileBuyerInvestorCalcCom
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileBuyerInvestorCalcCom WHERE ABookProfileUC_FK = @ABookProfileUC_FK
GO

CREATE PROCEDURE usp_SaveABookProfileBuyerInvestorCalcRes
	@ABookProfileUC_FK int,
	@DownPayment money,
	@Income money,
	@TotalDebt money,
	@DebtRatio decimal(18,4),
	@LTV decimal(18,4),
	@Rate decimal(18,4),
	@Amort int,
	@BasedOnMtgDown money,
	@BasedOnDownLTV money,
	@BasedOnMtgLTV money,
	@MonthlyIncome money,
	@MonthlyCarPayment money,
	@MonthlyCCPayment money,
	@MonthlyOtherPayment money
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileBuyerInvestorCalcRes WHERE ABookProfileUC_FK = @ABookProfileUC_FK
INSERT INTO tblABookProfileBuyerInvestorCalcRes (ABookProfileUC_FK, DownPayment, Income, TotalDebt, DebtRatio, LTV, Rate, Amort,
	BasedOnMtgDown, BasedOnDownLTV, BasedOnMtgLTV, MonthlyIncome, MonthlyCarPayment, MonthlyCCPayment, MonthlyOtherPayment)
VALUES (@ABookProfileUC_FK, @DownPayment, @Income, @TotalDebt, @DebtRatio, @LTV, @Rate, @Amort,
	@BasedOnMtgDown, @BasedOnDownLTV, @BasedOnMtgLTV, @MonthlyIncome, @MonthlyCarPayment, @MonthlyCCPayment, @MonthlyOtherPayment)
GO

CREATE PROCEDURE usp_GetABookProfileBuyerInvestorCalcRes
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileBuyerInvestorCalcRes WHERE ABookProfileUC_FK = @ABookProfileUC_FK
GO

CREATE PROCEDURE usp_SaveABookProfileInvestor
	@ABookProfileUC_FK int,
	@AmountToInvest money,
	@MinIRR decimal(18,4)
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileInvestor WHERE ABookProfileUC_FK = @ABookProfileUC_FK
INSERT INTO tblABookProfileInvestor (ABookProfileUC_FK, AmountToInvest, MinIRR) VALUES (@ABookProfileUC_FK, @AmountToInvest, @MinIRR)
GO

CREATE PROCEDURE usp_GetABookProfileInvestor
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileInvestor WHERE ABookProfileUC_FK = @ABookProfileUC_FK
GO

CREATE PROCEDURE usp_SaveABookProfileLenderMoreInfo
	@ABookProfileUC_FK int,
	@LenderTypeUC_FK int,
	@ItemsToRequestInModificationLetter varchar(4000),
	@CautionaryPointers varchar(4000),
	@SpecialRestrictions varchar(4000)
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileLenderMoreInfo WHERE ABookProfileUC_FK = @ABookProfileUC_FK
INSERT INTO tblABookProfileLenderMoreInfo (ABookProfileUC_FK, LenderTypeUC_FK, ItemsToRequestInModificationLetter, CautionaryPointers, SpecialRestrictions)
VALUES (@ABookProfileUC_FK, @LenderTypeUC_FK, @ItemsToRequestInModificationLetter, @CautionaryPointers, @SpecialRestrictions)
GO

CREATE PROCEDURE usp_GetABookProfileLenderMoreInfo
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileLenderMoreInfo WHERE ABookProfileUC_FK = @ABookProfileUC_FK
GO

-- The closing costs of the profile whose codes are not in the keep list (all of them when it is empty).
CREATE PROCEDURE usp_DeleteLenderMoreInfoClosingCostsOnABookProfile
	@ABookProfileUC_FK int,
	@KeepClosingCostUCString varchar(1000) = NULL
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileLenderMoreInfoClosingCost
WHERE ABookProfileUC_FK = @ABookProfileUC_FK
	AND CHARINDEX(',' + CAST(ABookProfileLenderMoreInfoClosingCostUC AS varchar(20)) + ',', ',' + ISNULL(@KeepClosingCostUCString, '') + ',') = 0
GO

CREATE PROCEDURE usp_SaveABookProfileLenderMoreInfoClosingCost
	@ABookProfileLenderMoreInfoClosingCostUC int,
	@ABookProfileUC_FK int,
	@ClosingCostName varchar(50),
	@ClosingCostAmount money,
	@ClosingCostComment varchar(50)
AS
SET NOCOUNT ON
IF EXISTS (SELECT * FROM tblABookProfileLenderMoreInfoClosingCost WHERE ABookProfileLenderMoreInfoClosingCostUC = @ABookProfileLenderMoreInfoClosingCostUC)
	UPDATE tblABookProfileLenderMoreInfoClosingCost SET
		ABookProfileUC_FK = @ABookProfileUC_FK,
		ClosingCostName = @ClosingCostName,
		ClosingCostAmount = @ClosingCostAmount,
		ClosingCostComment = @ClosingCostComment
	WHERE ABookProfileLenderMoreInfoClosingCostUC = @ABookProfileLenderMoreInfoClosingCostUC
ELSE
	INSERT INTO tblABookProfileLenderMoreInfoClosingCost (ABookProfileLenderMoreInfoClosingCostUC, ABookProfileUC_FK, ClosingCostName, ClosingCostAmount, ClosingCostComment)
	VALUES (@ABookProfileLenderMoreInfoClosingCostUC, @ABookProfileUC_FK, @ClosingCostName, @ClosingCostAmount, @ClosingCostComment)
GO

CREATE PROCEDURE usp_GetLenderMoreInfoClosingCostsOnABookProfile
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileLenderMoreInfoClosingCost WHERE ABookProfileUC_FK = @ABookProfileUC_FK
ORDER BY ABookProfileLenderMoreInfoClosingCostUC
GO

CREATE PROCEDURE usp_SaveABookProfileLenderCommercial
	@ABookProfileUC_FK int,
	@DoesShortTerm bit,
	@ShortTermLoanAmountFrom money,
	@ShortTermLoanAmountTo money,
	@ShortTermInterestRateFrom decimal(18,4),
	@ShortTermInterestRateTo decimal(18,4),
	@ShortTermSpreadRateFrom decimal(18,4),
	@ShortTermSpreadRateTo decimal(18,4),
	@ShortTermTermFrom int,
	@ShortTermTermTo int,
	@ShortTermMaxAmortization int,
	@ShortTermIndexes varchar(4000),
	@DoesPermanent bit,
	@PermanentLoanAmountFrom money,
	@PermanentLoanAmountTo money,
	@PermanentInterestRateFrom decimal(18,4),
	@PermanentInterestRateTo decimal(18,4),
	@PermanentSpreadRateFrom decimal(18,4),
	@PermanentSpreadRateTo decimal(18,4),
	@PermanentTermFrom int,
	@PermanentTermTo int,
	@PermanentMaxAmortization int,
	@PermanentIndexes varchar(4000)
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileLenderCommercial WHERE ABookProfileUC_FK = @ABookProfileUC_FK
INSERT INTO tblABookProfileLenderCommercial (ABookProfileUC_FK, DoesShortTerm, ShortTermLoanAmountFrom, ShortTermLoanAmountTo,
	ShortTermInterestRateFrom, ShortTermInterestRateTo, ShortTermSpreadRateFrom, ShortTermSpreadRateTo, ShortTermTermFrom,
	ShortTermTermTo, ShortTermMaxAmortization, ShortTermIndexes, DoesPermanent, PermanentLoanAmountFrom, PermanentLoanAmountTo,
	PermanentInterestRateFrom, PermanentInterestRateTo, PermanentSpreadRateFrom, PermanentSpreadRateTo, PermanentTermFrom,
	PermanentTermTo, PermanentMaxAmortization, PermanentIndexes)
VALUES (@ABookProfileUC_FK, @DoesShortTerm, @ShortTermLoanAmountFrom, @ShortTermLoanAmountTo,
	@ShortTermInterestRateFrom, @ShortTermInterestRateTo, @ShortTermSpreadRateFrom, @ShortTermSpreadRateTo, @ShortTermTermFrom,
	@ShortTermTermTo, @ShortTermMaxAmortization, @ShortTermIndexes, @DoesPermanent, @PermanentLoanAmountFrom, @PermanentLoanAmountTo,
	@PermanentInterestRateFrom, @PermanentInterestRateTo, @PermanentSpreadRateFrom, @PermanentSpreadRateTo, @PermanentTermFrom,
	@PermanentTermTo, @PermanentMaxAmortization, @PermanentIndexes)
GO

CREATE PROCEDURE usp_GetABookProfileLenderCommercial
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileLenderCommercial WHERE ABookProfileUC_FK = @ABookProfileUC_FK
GO

CREATE PROCEDURE usp_SaveABookProfileLenderResidential
	@ABookProfileUC_FK int,
	@DoesConforming bit,
	@ConformingDocsUC_FK int,
	@ConformingMaxLTV decimal(18,4),
	@ConformingMaxLTVCap money,
	@ConformingCombinedMaxLTV decimal(18,4),
	@ConformingCombinedMaxLTVCap money,
	@ConformingMinCreditScore int,
	@ConformingMaxDebtToIncomeRatio decimal(18,4),
	@ConformingLoanTerms varchar(4000),
	@DoesNonConforming bit,
	@NonConformingDocsUC_FK int,
	@NonConformingMaxLTV decimal(18,4),
	@NonConformingMaxLTVCap money,
	@NonConformingCombinedMaxLTV decimal(18,4),
	@NonConformingCombinedMaxLTVCap money,
	@NonConformingMinCreditScore int,
	@NonConformingMaxDebtToIncomeRatio decimal(18,4),
	@NonConformingLoanTerms varchar(4000)
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileLenderResidential WHERE ABookProfileUC_FK = @ABookProfileUC_FK
INSERT INTO tblABookProfileLenderResidential (ABookProfileUC_FK, DoesConforming, ConformingDocsUC_FK, ConformingMaxLTV,
	ConformingMaxLTVCap, ConformingCombinedMaxLTV, ConformingCombinedMaxLTVCap, ConformingMinCreditScore,
	ConformingMaxDebtToIncomeRatio, ConformingLoanTerms, DoesNonConforming, NonConformingDocsUC_FK, NonConformingMaxLTV,
	NonConformingMaxLTVCap, NonConformingCombinedMaxLTV, NonConformingCombinedMaxLTVCap, NonConformingMinCreditScore,
	NonConformingMaxDebtToIncomeRatio, NonConformingLoanTerms)
VALUES (@ABookProfileUC_FK, @DoesConforming, @ConformingDocsUC_FK, @ConformingMaxLTV,
	@ConformingMaxLTVCap, @ConformingCombinedMaxLTV, @ConformingCombinedMaxLTVCap, @ConformingMinCreditScore,
	@ConformingMaxDebtToIncomeRatio, @ConformingLoanTerms, @DoesNonConforming, @NonConformingDocsUC_FK, @NonConformingMaxLTV,
	@NonConformingMaxLTVCap, @NonConformingCombinedMaxLTV, @NonConformingCombinedMaxLTVCap, @NonConformingMinCreditScore,
	@NonConformingMaxDebtToIncomeRatio, @NonConformingLoanTerms)
GO

CREATE PROCEDURE usp_GetABookProfileLenderResidential
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileLenderResidential WHERE ABookProfileUC_FK = @ABookProfileUC_FK
GO

CREATE PROCEDURE usp_SaveABookProfileTenant
	@ABookProfileUC_FK int,
	@SqFtFrom int,
	@SqFtTo int,
	@AvailabilityDateFrom datetime,
	@AvailabilityDateTo datetime
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileTenant WHERE ABookProfileUC_FK = @ABookProfileUC_FK
INSERT INTO tblABookProfileTenant (ABookProfileUC_FK, SqFtFrom, SqFtTo, AvailabilityDateFrom, AvailabilityDateTo)
VALUES (@ABookProfileUC_FK, @SqFtFrom, @SqFtTo, @AvailabilityDateFrom, @AvailabilityDateTo)
GO

CREATE PROCEDURE usp_GetABookProfileTenant
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileTenant WHERE ABookProfileUC_FK = @ABookProfileUC_FK
GO

CREATE PROCEDURE usp_SaveABookProfileTenantCommercial
	@ABookProfileUC_FK int,
	@NetRentPerSqFtFrom money,
	@NetRentPerSqFtTo money,
	@GrossRentPerSqFtFrom money,
	@GrossRentPerSqFtTo money,
	@FrontageFrom int,
	@FrontageTo int,
	@SpaceClassTypeUC_FK int,
	@MinCeilingHeight int,
	@Industries varchar(4000)
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileTenantCommercial WHERE ABookProfileUC_FK = @ABookProfileUC_FK
INSERT INTO tblABookProfileTenantCommercial (ABookProfileUC_FK, NetRentPerSqFtFrom, NetRentPerSqFtTo, GrossRentPerSqFtFrom,
	GrossRentPerSqFtTo, FrontageFrom, FrontageTo, SpaceClassTypeUC_FK, MinCeilingHeight, Industries)
VALUES (@ABookProfileUC_FK, @NetRentPerSqFtFrom, @NetRentPerSqFtTo, @GrossRentPerSqFtFrom,
	@GrossRentPerSqFtTo, @FrontageFrom, @FrontageTo, @SpaceClassTypeUC_FK, @MinCeilingHeight, @Industries)
GO

CREATE PROCEDURE usp_GetABookProfileTenantCommercial
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileTenantCommercial WHERE ABookProfileUC_FK = @ABookProfileUC_FK
GO

CREATE PROCEDURE usp_SaveABookProfileTenantCalcCom
	@ABookProfileUC_FK int,
	@Taxes money,
	@Insurance money,
	@CAM money,
	@Miscellaneous money,
	@TotalExtras money
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileTenantCalcCom WHERE ABookProfileUC_FK = @ABookProfileUC_FK
INSERT INTO tblABookProfileTenantCalcCom (ABookProfileUC_FK, Taxes, Insurance, CAM, Miscellaneous, TotalExtras)
VALUES (@ABookProfileUC_FK, @Taxes, @Insurance, @CAM, @Miscellaneous, @TotalExtras)
GO

CREATE PROCEDURE usp_GetABookProfileTenantCalcCom
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileTenantCalcCom WHERE ABookProfileUC_FK = @ABookProfileUC_FK
GO

CREATE PROCEDURE usp_SaveABookProfileTenantResidential
	@ABookProfileUC_FK int,
	@MonthlyRentFrom money,
	@MonthlyRentTo money,
	@RoomsFrom decimal(18,4),
	@RoomsTo decimal(18,4),
	@BedroomsFrom decimal(18,4),
	@BedroomsTo decimal(18,4),
	@BathroomsFrom decimal(18,4),
	@BathroomsTo decimal(18,4)
AS
SET NOCOUNT ON
DELETE FROM tblABookProfileTenantResidential WHERE ABookProfileUC_FK = @ABookProfileUC_FK
INSERT INTO tblABookProfileTenantResidential (ABookProfileUC_FK, MonthlyRentFrom, MonthlyRentTo, RoomsFrom, RoomsTo,
	BedroomsFrom, BedroomsTo, BathroomsFrom, BathroomsTo)
VALUES (@ABookProfileUC_FK, @MonthlyRentFrom, @MonthlyRentTo, @RoomsFrom, @RoomsTo, @BedroomsFrom, @BedroomsTo, @BathroomsFrom, @BathroomsTo)
GO

CREATE PROCEDURE usp_GetABookProfileTenantResidential
	@ABookProfileUC_FK int
AS
SELECT * FROM tblABookProfileTenantResidential WHERE ABookProfileUC_FK = @ABookProfileUC_FK
GO

-- Profile searches -------------------------------------------------------------------------------------------

-- The properties that fit the profile: its property types (classification keys), states, cities and neighborhoods
-- (keys of tblState, tblCity, tblNeighborhood; an empty list does not filter) and, for buyers and investors, its
-- price and square-foot ranges (a property without a price or size is not held to them). The columns are the ones PropertyList shows; Hidden_Exported is 1 where a deal on
-- the property already names the profile's contact. @UserUCs '' or '0': every property; else private properties
-- only of those salespeople.
CREATE PROCEDURE usp_SearchProfile
	@ABookProfileUC int,
	@UserUCs varchar(1000) = '',
	@UserIDs varchar(4000) = '',
	@TeamString varchar(4000) = '0'
AS
SET NOCOUNT ON
DECLARE @ContactUC int, @Types varchar(4000), @States varchar(4000), @Cities varchar(4000), @Hoods varchar(4000)
DECLARE @PriceFrom money, @PriceTo money, @SqFtFrom int, @SqFtTo int
SELECT @ContactUC = ABookUC_FK, @Types = ISNULL(ABookProfilePropertyTypes, ''), @States = ISNULL(ABookProfileStates, ''),
	@Cities = ISNULL(ABookProfileCities, ''), @Hoods = ISNULL(ABookProfileNeighborhoods, '')
FROM tblABookProfile WHERE ABookProfileUC = @ABookProfileUC
SELECT @PriceFrom = PriceFrom, @PriceTo = PriceTo, @SqFtFrom = SqFtFrom, @SqFtTo = SqFtTo
FROM tblABookProfileBuyerInvestor WHERE ABookProfileUC_FK = @ABookProfileUC
SET @UserUCs = ISNULL(@UserUCs, '')
SET @TeamString = ISNULL(@TeamString, '0')

SELECT P.PropertyUC,
	P.PropertyFileAsName AS [Property Name],
	LTRIM(ISNULL(P.PropertyStreetNumber, '') + ' ' + ISNULL(P.PropertyStreetName, '')) AS [Address],
	P.PropertyCity AS [City],
	P.PropertyZip AS [Zip],
	PC.PropertyClassificationType AS [Property Type],
	P.PropertyDescription AS [Description],
	P.PropertyUnitNumber AS [Unit Number],
	P.PropertyCounty AS [County],
	P.PropertyLocation AS [Location],
	P.PropertyNumberFloors AS [Floors],
	P.PropertyNumberBeds AS [Bedrooms],
	P.PropertyNumberBaths AS [Baths],
	P.PropertyNumberRooms AS [Rooms],
	P.PropertyRoomLayout AS [Layout],
	P.PropertyLotSize AS [Lot Size],
	P.PropertyBuildingSize AS [Building Size],
	P.PropertyNumberBuildings AS [Number Buildings],
	P.PropertyNumberCommercialUnits AS [Comm. Units],
	P.PropertyNumberResidentialUnits AS [Res. Units],
	P.PropertyNumberRetailUnits AS [Ret. Units],
	OE.ABookFileAs AS [Entity Name],
	P.PropertyBoroughCode_FK AS [Borough],
	P.PropertyBuildingCode_FK AS [Bldg. Code],
	P.PropertyHouseType AS [HouseType],
	CASE WHEN EXISTS (SELECT * FROM tblDeal D INNER JOIN tblDealRelatedContacts DRC ON DRC.DealRelatedContactsDealUC_FK = D.DealUC
		WHERE D.PropertyUC_FK = P.PropertyUC AND DRC.DealRelatedContactsABookUC_FK = @ContactUC) THEN 1 ELSE 0 END AS Hidden_Exported,
	(SELECT TOP 1 D.FileNumber FROM tblDeal D WHERE D.PropertyUC_FK = P.PropertyUC) AS [File Number]
FROM tblProperty P
LEFT JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = P.PropertyClassificationUC_FK
LEFT JOIN tblAddressBook OE ON OE.ABookUniqueCode = P.PropertyOwningEntityABookUC_FK
LEFT JOIN tblPropertyFinancials PF ON PF.PropertyFinancialsPropertyUC_FK = P.PropertyUC
WHERE @ContactUC IS NOT NULL
	AND ISNULL(P.PropertyDeleted, 0) = 0
	AND (@Types = '' OR CHARINDEX(',' + CAST(P.PropertyClassificationUC_FK AS varchar(20)) + ',', ',' + @Types + ',') > 0)
	AND (@States = '' OR EXISTS (SELECT * FROM tblState S WHERE CHARINDEX(',' + CAST(S.StateUC AS varchar(20)) + ',', ',' + @States + ',') > 0
		AND (S.StateCode = P.PropertyState OR S.State = P.PropertyState)))
	AND (@Cities = '' OR EXISTS (SELECT * FROM tblCity C WHERE CHARINDEX(',' + CAST(C.CityUC AS varchar(20)) + ',', ',' + @Cities + ',') > 0
		AND C.City = P.PropertyCity))
	AND (@Hoods = '' OR CHARINDEX(',' + CAST(P.PropertyNeighborhoodUC_FK AS varchar(20)) + ',', ',' + @Hoods + ',') > 0)
	AND (@PriceFrom IS NULL OR ISNULL(PF.PropertyFinancialsPurchasePrice, '') = '' OR CAST(PF.PropertyFinancialsPurchasePrice AS money) >= @PriceFrom)
	AND (@PriceTo IS NULL OR ISNULL(PF.PropertyFinancialsPurchasePrice, '') = '' OR CAST(PF.PropertyFinancialsPurchasePrice AS money) <= @PriceTo)
	AND (@SqFtFrom IS NULL OR P.PropertySqFeet IS NULL OR P.PropertySqFeet >= @SqFtFrom)
	AND (@SqFtTo IS NULL OR P.PropertySqFeet IS NULL OR P.PropertySqFeet <= @SqFtTo)
	AND (@UserUCs IN ('', '0') OR ISNULL(P.PropertyPrivate, 0) = 0
		OR EXISTS (SELECT * FROM tblPropertyRelatedSalespeople RS WHERE RS.PropertyRelatedSalespeoplePropertyUC_FK = P.PropertyUC
			AND CHARINDEX(',' + CAST(RS.PropertyRelatedSalespeopleABookUC_FK AS varchar(20)) + ',', ',' + @UserUCs + ',') > 0))
	AND (CHARINDEX(',0,', ',' + @TeamString + ',') > 0
		OR EXISTS (SELECT * FROM tblPropertyRelatedTeam PT WHERE PT.PropertyUC_FK = P.PropertyUC
			AND CHARINDEX(',' + CAST(PT.TeamUC_FK AS varchar(20)) + ',', ',' + @TeamString + ',') > 0))
ORDER BY P.PropertyFileAsName
GO

-- The profiles (with their contacts) that a property with the given values would fit: each given list key (a
-- classification, state, city or neighborhood key) must stand in the profile's list, each given value inside the
-- profile's From-To range; a profile that leaves a list or a range blank fits only with
-- @ABookProfileIncludeProfileBlanks. Inactive profiles only with @ABookProfileIncludeInactive. @ClassTypeUC and
-- @DealViewTypeUC narrow to one kind of profile (the typed searches below pass them); the other parameters are the
-- ones the callers send here when no typed search fits, and do not filter.
CREATE PROCEDURE usp_SearchProfileReverse
	@ABookProfileIncludeInactive bit = 0,
	@ABookProfileIncludeProfileBlanks bit = 0,
	@ABookProfilePropertyTypes varchar(4000) = NULL,
	@ABookProfileStates varchar(4000) = NULL,
	@ABookProfileCities varchar(4000) = NULL,
	@ABookProfileNeighborhoods varchar(4000) = NULL,
	@ABookProfileNotes varchar(4000) = NULL,
	@UserIDs varchar(4000) = '',
	@TeamString varchar(4000) = '0',
	@Needs1031 bit = NULL,
	@Needs1031ByDate datetime = NULL,
	@Needs1031Amount money = NULL,
	@Price money = NULL,
	@GRM money = NULL,
	@PricePerSqFt money = NULL,
	@SqFt int = NULL,
	@AvailabilityDate datetime = NULL,
	@ClassTypeUC int = NULL,
	@DealViewTypeUC int = NULL
AS
SET NOCOUNT ON
DECLARE @Blanks bit, @Types varchar(4000), @States varchar(4000), @Cities varchar(4000), @Hoods varchar(4000)
SET @Blanks = ISNULL(@ABookProfileIncludeProfileBlanks, 0)
SET @Types = ISNULL(@ABookProfilePropertyTypes, '')
SET @States = ISNULL(@ABookProfileStates, '')
SET @Cities = ISNULL(@ABookProfileCities, '')
SET @Hoods = ISNULL(@ABookProfileNeighborhoods, '')
SET @UserIDs = ISNULL(@UserIDs, '')
SET @TeamString = ISNULL(@TeamString, '0')

-- the searched keys, one a row
CREATE TABLE #Keys (KeyList varchar(20), KeyValue varchar(50))
DECLARE @list varchar(4000), @name varchar(20), @i int, @pos int
SET @i = 1
WHILE @i <= 4
BEGIN
	SET @name = CASE @i WHEN 1 THEN 'Types' WHEN 2 THEN 'States' WHEN 3 THEN 'Cities' ELSE 'Hoods' END
	SET @list = CASE @i WHEN 1 THEN @Types WHEN 2 THEN @States WHEN 3 THEN @Cities ELSE @Hoods END
	WHILE LEN(@list) > 0
	BEGIN
		SET @pos = CHARINDEX(',', @list)
		IF @pos = 0 SET @pos = LEN(@list) + 1
		IF LEN(LTRIM(RTRIM(LEFT(@list, @pos - 1)))) > 0
			INSERT INTO #Keys (KeyList, KeyValue) VALUES (@name, LTRIM(RTRIM(LEFT(@list, @pos - 1))))
		SET @list = SUBSTRING(@list, @pos + 1, 4000)
	END
	SET @i = @i + 1
END

SELECT AB.ABookUniqueCode AS Hidden_ContactUC,
	PR.ABookProfileUC AS Hidden_ProfileUC,
	0 AS Hidden_Exported,
	AB.ABookFileAs AS [Contact],
	AB.ABookCompanyName AS [Company],
	AB.PhoneBusiness1 AS [Business Phone],
	AB.Email1 AS [Email],
	CT.ABookClassTypeName AS [Profile Type],
	PR.ABookProfileDealStatusIsActive AS [Active],
	PR.ABookProfileNotes AS [Notes]
FROM tblABookProfile PR
INNER JOIN tblAddressBook AB ON AB.ABookUniqueCode = PR.ABookUC_FK
LEFT JOIN tblABookClassType CT ON CT.ABookClassTypeUC = PR.ABookProfileClassTypeUC_FK
LEFT JOIN tblABookProfileBuyerInvestor BI ON BI.ABookProfileUC_FK = PR.ABookProfileUC
LEFT JOIN tblABookProfileTenant T ON T.ABookProfileUC_FK = PR.ABookProfileUC
WHERE ISNULL(AB.ABookDeleted, 0) = 0
	AND (@ClassTypeUC IS NULL OR PR.ABookProfileClassTypeUC_FK = @ClassTypeUC)
	AND (@DealViewTypeUC IS NULL OR PR.ABookProfileDealViewTypeUC_Fk = @DealViewTypeUC)
	AND (ISNULL(@ABookProfileIncludeInactive, 0) = 1 OR PR.ABookProfileDealStatusIsActive = 1)
	AND (@Types = '' OR (@Blanks = 1 AND ISNULL(PR.ABookProfilePropertyTypes, '') = '')
		OR EXISTS (SELECT * FROM #Keys K WHERE K.KeyList = 'Types' AND CHARINDEX(',' + K.KeyValue + ',', ',' + ISNULL(PR.ABookProfilePropertyTypes, '') + ',') > 0))
	AND (@States = '' OR (@Blanks = 1 AND ISNULL(PR.ABookProfileStates, '') = '')
		OR EXISTS (SELECT * FROM #Keys K WHERE K.KeyList = 'States' AND CHARINDEX(',' + K.KeyValue + ',', ',' + ISNULL(PR.ABookProfileStates, '') + ',') > 0))
	AND (@Cities = '' OR (@Blanks = 1 AND ISNULL(PR.ABookProfileCities, '') = '')
		OR EXISTS (SELECT * FROM #Keys K WHERE K.KeyList = 'Cities' AND CHARINDEX(',' + K.KeyValue + ',', ',' + ISNULL(PR.ABookProfileCities, '') + ',') > 0))
	AND (@Hoods = '' OR (@Blanks = 1 AND ISNULL(PR.ABookProfileNeighborhoods, '') = '')
		OR EXISTS (SELECT * FROM #Keys K WHERE K.KeyList = 'Hoods' AND CHARINDEX(',' + K.KeyValue + ',', ',' + ISNULL(PR.ABookProfileNeighborhoods, '') + ',') > 0))
	AND (@UserIDs = '' OR ISNULL(AB.ABookIsPrivate, 0) = 0
		OR EXISTS (SELECT * FROM tblABookRelatedUsers RU WHERE RU.ABookUC_FK = AB.ABookUniqueCode AND ISNULL(RU.Deleted, 0) = 0
			AND CHARINDEX(',' + RU.UserID_FK + ',', ',' + @UserIDs + ',') > 0))
	AND (CHARINDEX(',0,', ',' + @TeamString + ',') > 0
		OR EXISTS (SELECT * FROM tblABookRelatedTeam RT WHERE RT.ABookUniqueCode_FK = AB.ABookUniqueCode
			AND CHARINDEX(',' + CAST(RT.TeamUC_FK AS varchar(20)) + ',', ',' + @TeamString + ',') > 0))
	AND (@ClassTypeUC IS NULL OR @ClassTypeUC NOT IN (1, 2) OR (
		(@Price IS NULL OR ((BI.PriceFrom IS NOT NULL OR BI.PriceTo IS NOT NULL OR @Blanks = 1) AND ISNULL(BI.PriceFrom, @Price) <= @Price AND ISNULL(BI.PriceTo, @Price) >= @Price))
		AND (@GRM IS NULL OR ((BI.GRMFrom IS NOT NULL OR BI.GRMTo IS NOT NULL OR @Blanks = 1) AND ISNULL(BI.GRMFrom, @GRM) <= @GRM AND ISNULL(BI.GRMTo, @GRM) >= @GRM))
		AND (@PricePerSqFt IS NULL OR ((BI.PricePerSqFtFrom IS NOT NULL OR BI.PricePerSqFtTo IS NOT NULL OR @Blanks = 1) AND ISNULL(BI.PricePerSqFtFrom, @PricePerSqFt) <= @PricePerSqFt AND ISNULL(BI.PricePerSqFtTo, @PricePerSqFt) >= @PricePerSqFt))
		AND (@SqFt IS NULL OR ((BI.SqFtFrom IS NOT NULL OR BI.SqFtTo IS NOT NULL OR @Blanks = 1) AND ISNULL(BI.SqFtFrom, @SqFt) <= @SqFt AND ISNULL(BI.SqFtTo, @SqFt) >= @SqFt))
		AND (ISNULL(@Needs1031, 0) = 0 OR BI.Needs1031 = 1)))
	AND (@ClassTypeUC IS NULL OR @ClassTypeUC <> 4 OR (
		(@SqFt IS NULL OR ((T.SqFtFrom IS NOT NULL OR T.SqFtTo IS NOT NULL OR @Blanks = 1) AND ISNULL(T.SqFtFrom, @SqFt) <= @SqFt AND ISNULL(T.SqFtTo, @SqFt) >= @SqFt))
		AND (@AvailabilityDate IS NULL OR ((T.AvailabilityDateFrom IS NOT NULL OR T.AvailabilityDateTo IS NOT NULL OR @Blanks = 1)
			AND ISNULL(T.AvailabilityDateFrom, @AvailabilityDate) <= @AvailabilityDate AND ISNULL(T.AvailabilityDateTo, @AvailabilityDate) >= @AvailabilityDate))))
ORDER BY AB.ABookFileAs
GO
-- The typed reverse searches: the rows usp_SearchProfileReverse gives for one kind of profile, less those whose
-- type-specific row does not fit the given values (a minimum, maximum or single value of the profile must admit the
-- value; a blank fits only with @ABookProfileIncludeProfileBlanks).

-- commercial buyers
CREATE PROCEDURE usp_SearchProfileReverseBuyerCommercial
	@ABookProfileIncludeInactive bit = NULL,
	@ABookProfileIncludeProfileBlanks bit = NULL,
	@ABookProfilePropertyTypes varchar(4000) = NULL,
	@ABookProfileStates varchar(4000) = NULL,
	@ABookProfileCities varchar(4000) = NULL,
	@ABookProfileNeighborhoods varchar(4000) = NULL,
	@ABookProfileNotes varchar(4000) = NULL,
	@UserIDs varchar(4000) = NULL,
	@TeamString varchar(4000) = NULL,
	@Needs1031 bit = NULL,
	@Needs1031ByDate datetime = NULL,
	@Needs1031Amount money = NULL,
	@Price money = NULL,
	@GRM money = NULL,
	@PricePerSqFt money = NULL,
	@SqFt int = NULL,
	@Units int = NULL,
	@CapRate decimal(18,4) = NULL,
	@InvestmentTypeUC_FK int = NULL,
	@CashOnCash decimal(18,4) = NULL
AS
SET NOCOUNT ON
DECLARE @Blanks bit
SET @Blanks = ISNULL(@ABookProfileIncludeProfileBlanks, 0)
CREATE TABLE #R (Hidden_ContactUC int, Hidden_ProfileUC int, Hidden_Exported int, [Contact] varchar(255), [Company] varchar(255),
	[Business Phone] varchar(50), [Email] varchar(255), [Profile Type] varchar(255), [Active] bit, [Notes] varchar(4000))
INSERT INTO #R EXEC usp_SearchProfileReverse @ABookProfileIncludeInactive = @ABookProfileIncludeInactive, @ABookProfileIncludeProfileBlanks = @ABookProfileIncludeProfileBlanks, @ABookProfilePropertyTypes = @ABookProfilePropertyTypes, @ABookProfileStates = @ABookProfileStates, @ABookProfileCities = @ABookProfileCities, @ABookProfileNeighborhoods = @ABookProfileNeighborhoods, @ABookProfileNotes = @ABookProfileNotes, @UserIDs = @UserIDs, @TeamString = @TeamString, @Needs1031 = @Needs1031, @Needs1031ByDate = @Needs1031ByDate, @Needs1031Amount = @Needs1031Amount, @Price = @Price, @GRM = @GRM, @PricePerSqFt = @PricePerSqFt, @SqFt = @SqFt,
	@ClassTypeUC = 1, @DealViewTypeUC = 1
DELETE FROM #R WHERE EXISTS (SELECT * FROM tblABookProfileBuyerInvestorCommercial X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC)
	AND NOT EXISTS (SELECT * FROM tblABookProfileBuyerInvestorCommercial X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC
		AND (@Units IS NULL OR ((X.UnitsFrom IS NOT NULL OR X.UnitsTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.UnitsFrom, @Units) <= @Units AND ISNULL(X.UnitsTo, @Units) >= @Units))
		AND (@CapRate IS NULL OR (X.MinCapRate IS NULL AND @Blanks = 1) OR @CapRate >= X.MinCapRate)
		AND (@InvestmentTypeUC_FK IS NULL OR (X.InvestmentTypeUC_FK IS NULL AND @Blanks = 1) OR X.InvestmentTypeUC_FK = @InvestmentTypeUC_FK)
		AND (@CashOnCash IS NULL OR (X.MinCashOnCash IS NULL AND @Blanks = 1) OR @CashOnCash >= X.MinCashOnCash))
SELECT * FROM #R ORDER BY [Contact]
GO

-- commercial investors
CREATE PROCEDURE usp_SearchProfileReverseInvestorCommercial
	@ABookProfileIncludeInactive bit = NULL,
	@ABookProfileIncludeProfileBlanks bit = NULL,
	@ABookProfilePropertyTypes varchar(4000) = NULL,
	@ABookProfileStates varchar(4000) = NULL,
	@ABookProfileCities varchar(4000) = NULL,
	@ABookProfileNeighborhoods varchar(4000) = NULL,
	@ABookProfileNotes varchar(4000) = NULL,
	@UserIDs varchar(4000) = NULL,
	@TeamString varchar(4000) = NULL,
	@Needs1031 bit = NULL,
	@Needs1031ByDate datetime = NULL,
	@Needs1031Amount money = NULL,
	@Price money = NULL,
	@GRM money = NULL,
	@PricePerSqFt money = NULL,
	@SqFt int = NULL,
	@Units int = NULL,
	@CapRate decimal(18,4) = NULL,
	@InvestmentTypeUC_FK int = NULL,
	@CashOnCash decimal(18,4) = NULL,
	@AmountToInvest money = NULL,
	@IRR decimal(18,4) = NULL
AS
SET NOCOUNT ON
DECLARE @Blanks bit
SET @Blanks = ISNULL(@ABookProfileIncludeProfileBlanks, 0)
CREATE TABLE #R (Hidden_ContactUC int, Hidden_ProfileUC int, Hidden_Exported int, [Contact] varchar(255), [Company] varchar(255),
	[Business Phone] varchar(50), [Email] varchar(255), [Profile Type] varchar(255), [Active] bit, [Notes] varchar(4000))
INSERT INTO #R EXEC usp_SearchProfileReverse @ABookProfileIncludeInactive = @ABookProfileIncludeInactive, @ABookProfileIncludeProfileBlanks = @ABookProfileIncludeProfileBlanks, @ABookProfilePropertyTypes = @ABookProfilePropertyTypes, @ABookProfileStates = @ABookProfileStates, @ABookProfileCities = @ABookProfileCities, @ABookProfileNeighborhoods = @ABookProfileNeighborhoods, @ABookProfileNotes = @ABookProfileNotes, @UserIDs = @UserIDs, @TeamString = @TeamString, @Needs1031 = @Needs1031, @Needs1031ByDate = @Needs1031ByDate, @Needs1031Amount = @Needs1031Amount, @Price = @Price, @GRM = @GRM, @PricePerSqFt = @PricePerSqFt, @SqFt = @SqFt,
	@ClassTypeUC = 2, @DealViewTypeUC = 1
DELETE FROM #R WHERE EXISTS (SELECT * FROM tblABookProfileBuyerInvestorCommercial X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC)
	AND NOT EXISTS (SELECT * FROM tblABookProfileBuyerInvestorCommercial X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC
		AND (@Units IS NULL OR ((X.UnitsFrom IS NOT NULL OR X.UnitsTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.UnitsFrom, @Units) <= @Units AND ISNULL(X.UnitsTo, @Units) >= @Units))
		AND (@CapRate IS NULL OR (X.MinCapRate IS NULL AND @Blanks = 1) OR @CapRate >= X.MinCapRate)
		AND (@InvestmentTypeUC_FK IS NULL OR (X.InvestmentTypeUC_FK IS NULL AND @Blanks = 1) OR X.InvestmentTypeUC_FK = @InvestmentTypeUC_FK)
		AND (@CashOnCash IS NULL OR (X.MinCashOnCash IS NULL AND @Blanks = 1) OR @CashOnCash >= X.MinCashOnCash))
DELETE FROM #R WHERE EXISTS (SELECT * FROM tblABookProfileInvestor X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC)
	AND NOT EXISTS (SELECT * FROM tblABookProfileInvestor X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC
		AND (@AmountToInvest IS NULL OR (X.AmountToInvest IS NULL AND @Blanks = 1) OR @AmountToInvest <= X.AmountToInvest)
		AND (@IRR IS NULL OR (X.MinIRR IS NULL AND @Blanks = 1) OR @IRR >= X.MinIRR))
SELECT * FROM #R ORDER BY [Contact]
GO

-- residential buyers
CREATE PROCEDURE usp_SearchProfileReverseBuyerResidential
	@ABookProfileIncludeInactive bit = NULL,
	@ABookProfileIncludeProfileBlanks bit = NULL,
	@ABookProfilePropertyTypes varchar(4000) = NULL,
	@ABookProfileStates varchar(4000) = NULL,
	@ABookProfileCities varchar(4000) = NULL,
	@ABookProfileNeighborhoods varchar(4000) = NULL,
	@ABookProfileNotes varchar(4000) = NULL,
	@UserIDs varchar(4000) = NULL,
	@TeamString varchar(4000) = NULL,
	@Needs1031 bit = NULL,
	@Needs1031ByDate datetime = NULL,
	@Needs1031Amount money = NULL,
	@Price money = NULL,
	@GRM money = NULL,
	@PricePerSqFt money = NULL,
	@SqFt int = NULL,
	@Bathrooms decimal(18,4) = NULL,
	@Bedrooms decimal(18,4) = NULL,
	@NumFamilies int = NULL,
	@StylesOfHome varchar(4000) = NULL
AS
SET NOCOUNT ON
DECLARE @Blanks bit
SET @Blanks = ISNULL(@ABookProfileIncludeProfileBlanks, 0)
CREATE TABLE #R (Hidden_ContactUC int, Hidden_ProfileUC int, Hidden_Exported int, [Contact] varchar(255), [Company] varchar(255),
	[Business Phone] varchar(50), [Email] varchar(255), [Profile Type] varchar(255), [Active] bit, [Notes] varchar(4000))
INSERT INTO #R EXEC usp_SearchProfileReverse @ABookProfileIncludeInactive = @ABookProfileIncludeInactive, @ABookProfileIncludeProfileBlanks = @ABookProfileIncludeProfileBlanks, @ABookProfilePropertyTypes = @ABookProfilePropertyTypes, @ABookProfileStates = @ABookProfileStates, @ABookProfileCities = @ABookProfileCities, @ABookProfileNeighborhoods = @ABookProfileNeighborhoods, @ABookProfileNotes = @ABookProfileNotes, @UserIDs = @UserIDs, @TeamString = @TeamString, @Needs1031 = @Needs1031, @Needs1031ByDate = @Needs1031ByDate, @Needs1031Amount = @Needs1031Amount, @Price = @Price, @GRM = @GRM, @PricePerSqFt = @PricePerSqFt, @SqFt = @SqFt,
	@ClassTypeUC = 1, @DealViewTypeUC = 2
DELETE FROM #R WHERE EXISTS (SELECT * FROM tblABookProfileBuyerInvestorResidential X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC)
	AND NOT EXISTS (SELECT * FROM tblABookProfileBuyerInvestorResidential X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC
		AND (@Bathrooms IS NULL OR ((X.BathroomsFrom IS NOT NULL OR X.BathroomsTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.BathroomsFrom, @Bathrooms) <= @Bathrooms AND ISNULL(X.BathroomsTo, @Bathrooms) >= @Bathrooms))
		AND (@Bedrooms IS NULL OR ((X.BedroomsFrom IS NOT NULL OR X.BedroomsTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.BedroomsFrom, @Bedrooms) <= @Bedrooms AND ISNULL(X.BedroomsTo, @Bedrooms) >= @Bedrooms))
		AND (@NumFamilies IS NULL OR ((X.NumFamiliesFrom IS NOT NULL OR X.NumFamiliesTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.NumFamiliesFrom, @NumFamilies) <= @NumFamilies AND ISNULL(X.NumFamiliesTo, @NumFamilies) >= @NumFamilies))
		AND (ISNULL(@StylesOfHome, '') = '' OR (ISNULL(X.StylesOfHome, '') = '' AND @Blanks = 1) OR CHARINDEX(',' + @StylesOfHome + ',', ',' + ISNULL(X.StylesOfHome, '') + ',') > 0))
SELECT * FROM #R ORDER BY [Contact]
GO

-- residential investors
CREATE PROCEDURE usp_SearchProfileReverseInvestorResidential
	@ABookProfileIncludeInactive bit = NULL,
	@ABookProfileIncludeProfileBlanks bit = NULL,
	@ABookProfilePropertyTypes varchar(4000) = NULL,
	@ABookProfileStates varchar(4000) = NULL,
	@ABookProfileCities varchar(4000) = NULL,
	@ABookProfileNeighborhoods varchar(4000) = NULL,
	@ABookProfileNotes varchar(4000) = NULL,
	@UserIDs varchar(4000) = NULL,
	@TeamString varchar(4000) = NULL,
	@Needs1031 bit = NULL,
	@Needs1031ByDate datetime = NULL,
	@Needs1031Amount money = NULL,
	@Price money = NULL,
	@GRM money = NULL,
	@PricePerSqFt money = NULL,
	@SqFt int = NULL,
	@Bathrooms decimal(18,4) = NULL,
	@Bedrooms decimal(18,4) = NULL,
	@NumFamilies int = NULL,
	@StylesOfHome varchar(4000) = NULL,
	@AmountToInvest money = NULL,
	@IRR decimal(18,4) = NULL
AS
SET NOCOUNT ON
DECLARE @Blanks bit
SET @Blanks = ISNULL(@ABookProfileIncludeProfileBlanks, 0)
CREATE TABLE #R (Hidden_ContactUC int, Hidden_ProfileUC int, Hidden_Exported int, [Contact] varchar(255), [Company] varchar(255),
	[Business Phone] varchar(50), [Email] varchar(255), [Profile Type] varchar(255), [Active] bit, [Notes] varchar(4000))
INSERT INTO #R EXEC usp_SearchProfileReverse @ABookProfileIncludeInactive = @ABookProfileIncludeInactive, @ABookProfileIncludeProfileBlanks = @ABookProfileIncludeProfileBlanks, @ABookProfilePropertyTypes = @ABookProfilePropertyTypes, @ABookProfileStates = @ABookProfileStates, @ABookProfileCities = @ABookProfileCities, @ABookProfileNeighborhoods = @ABookProfileNeighborhoods, @ABookProfileNotes = @ABookProfileNotes, @UserIDs = @UserIDs, @TeamString = @TeamString, @Needs1031 = @Needs1031, @Needs1031ByDate = @Needs1031ByDate, @Needs1031Amount = @Needs1031Amount, @Price = @Price, @GRM = @GRM, @PricePerSqFt = @PricePerSqFt, @SqFt = @SqFt,
	@ClassTypeUC = 2, @DealViewTypeUC = 2
DELETE FROM #R WHERE EXISTS (SELECT * FROM tblABookProfileBuyerInvestorResidential X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC)
	AND NOT EXISTS (SELECT * FROM tblABookProfileBuyerInvestorResidential X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC
		AND (@Bathrooms IS NULL OR ((X.BathroomsFrom IS NOT NULL OR X.BathroomsTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.BathroomsFrom, @Bathrooms) <= @Bathrooms AND ISNULL(X.BathroomsTo, @Bathrooms) >= @Bathrooms))
		AND (@Bedrooms IS NULL OR ((X.BedroomsFrom IS NOT NULL OR X.BedroomsTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.BedroomsFrom, @Bedrooms) <= @Bedrooms AND ISNULL(X.BedroomsTo, @Bedrooms) >= @Bedrooms))
		AND (@NumFamilies IS NULL OR ((X.NumFamiliesFrom IS NOT NULL OR X.NumFamiliesTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.NumFamiliesFrom, @NumFamilies) <= @NumFamilies AND ISNULL(X.NumFamiliesTo, @NumFamilies) >= @NumFamilies))
		AND (ISNULL(@StylesOfHome, '') = '' OR (ISNULL(X.StylesOfHome, '') = '' AND @Blanks = 1) OR CHARINDEX(',' + @StylesOfHome + ',', ',' + ISNULL(X.StylesOfHome, '') + ',') > 0))
DELETE FROM #R WHERE EXISTS (SELECT * FROM tblABookProfileInvestor X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC)
	AND NOT EXISTS (SELECT * FROM tblABookProfileInvestor X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC
		AND (@AmountToInvest IS NULL OR (X.AmountToInvest IS NULL AND @Blanks = 1) OR @AmountToInvest <= X.AmountToInvest)
		AND (@IRR IS NULL OR (X.MinIRR IS NULL AND @Blanks = 1) OR @IRR >= X.MinIRR))
SELECT * FROM #R ORDER BY [Contact]
GO

-- commercial lenders: short-term and permanent terms, each only when asked for
CREATE PROCEDURE usp_SearchProfileReverseLenderCommercial
	@ABookProfileIncludeInactive bit = NULL,
	@ABookProfileIncludeProfileBlanks bit = NULL,
	@ABookProfilePropertyTypes varchar(4000) = NULL,
	@ABookProfileStates varchar(4000) = NULL,
	@ABookProfileCities varchar(4000) = NULL,
	@ABookProfileNeighborhoods varchar(4000) = NULL,
	@ABookProfileNotes varchar(4000) = NULL,
	@UserIDs varchar(4000) = NULL,
	@TeamString varchar(4000) = NULL,
	@DoesShortTerm bit = NULL,
	@ShortTermLoanAmount money = NULL,
	@ShortTermInterestRate decimal(18,4) = NULL,
	@ShortTermSpreadRate decimal(18,4) = NULL,
	@ShortTermTerm int = NULL,
	@ShortTermAmortization int = NULL,
	@ShortTermIndexes varchar(4000) = NULL,
	@DoesPermanent bit = NULL,
	@PermanentLoanAmount money = NULL,
	@PermanentInterestRate decimal(18,4) = NULL,
	@PermanentSpreadRate decimal(18,4) = NULL,
	@PermanentTerm int = NULL,
	@PermanentAmortization int = NULL,
	@PermanentIndexes varchar(4000) = NULL
AS
SET NOCOUNT ON
DECLARE @Blanks bit
SET @Blanks = ISNULL(@ABookProfileIncludeProfileBlanks, 0)
CREATE TABLE #R (Hidden_ContactUC int, Hidden_ProfileUC int, Hidden_Exported int, [Contact] varchar(255), [Company] varchar(255),
	[Business Phone] varchar(50), [Email] varchar(255), [Profile Type] varchar(255), [Active] bit, [Notes] varchar(4000))
INSERT INTO #R EXEC usp_SearchProfileReverse @ABookProfileIncludeInactive = @ABookProfileIncludeInactive, @ABookProfileIncludeProfileBlanks = @ABookProfileIncludeProfileBlanks, @ABookProfilePropertyTypes = @ABookProfilePropertyTypes, @ABookProfileStates = @ABookProfileStates, @ABookProfileCities = @ABookProfileCities, @ABookProfileNeighborhoods = @ABookProfileNeighborhoods, @ABookProfileNotes = @ABookProfileNotes, @UserIDs = @UserIDs, @TeamString = @TeamString,
	@ClassTypeUC = 3, @DealViewTypeUC = 1
DELETE FROM #R WHERE EXISTS (SELECT * FROM tblABookProfileLenderCommercial X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC)
	AND NOT EXISTS (SELECT * FROM tblABookProfileLenderCommercial X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC
		AND (ISNULL(@DoesShortTerm, 0) = 0 OR (X.DoesShortTerm = 1
			AND (@ShortTermLoanAmount IS NULL OR ((X.ShortTermLoanAmountFrom IS NOT NULL OR X.ShortTermLoanAmountTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.ShortTermLoanAmountFrom, @ShortTermLoanAmount) <= @ShortTermLoanAmount AND ISNULL(X.ShortTermLoanAmountTo, @ShortTermLoanAmount) >= @ShortTermLoanAmount))
			AND (@ShortTermInterestRate IS NULL OR ((X.ShortTermInterestRateFrom IS NOT NULL OR X.ShortTermInterestRateTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.ShortTermInterestRateFrom, @ShortTermInterestRate) <= @ShortTermInterestRate AND ISNULL(X.ShortTermInterestRateTo, @ShortTermInterestRate) >= @ShortTermInterestRate))
			AND (@ShortTermSpreadRate IS NULL OR ((X.ShortTermSpreadRateFrom IS NOT NULL OR X.ShortTermSpreadRateTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.ShortTermSpreadRateFrom, @ShortTermSpreadRate) <= @ShortTermSpreadRate AND ISNULL(X.ShortTermSpreadRateTo, @ShortTermSpreadRate) >= @ShortTermSpreadRate))
			AND (@ShortTermTerm IS NULL OR ((X.ShortTermTermFrom IS NOT NULL OR X.ShortTermTermTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.ShortTermTermFrom, @ShortTermTerm) <= @ShortTermTerm AND ISNULL(X.ShortTermTermTo, @ShortTermTerm) >= @ShortTermTerm))
			AND (@ShortTermAmortization IS NULL OR (X.ShortTermMaxAmortization IS NULL AND @Blanks = 1) OR @ShortTermAmortization <= X.ShortTermMaxAmortization)
			AND (ISNULL(@ShortTermIndexes, '') = '' OR (ISNULL(X.ShortTermIndexes, '') = '' AND @Blanks = 1) OR CHARINDEX(',' + @ShortTermIndexes + ',', ',' + ISNULL(X.ShortTermIndexes, '') + ',') > 0)))
		AND (ISNULL(@DoesPermanent, 0) = 0 OR (X.DoesPermanent = 1
			AND (@PermanentLoanAmount IS NULL OR ((X.PermanentLoanAmountFrom IS NOT NULL OR X.PermanentLoanAmountTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.PermanentLoanAmountFrom, @PermanentLoanAmount) <= @PermanentLoanAmount AND ISNULL(X.PermanentLoanAmountTo, @PermanentLoanAmount) >= @PermanentLoanAmount))
			AND (@PermanentInterestRate IS NULL OR ((X.PermanentInterestRateFrom IS NOT NULL OR X.PermanentInterestRateTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.PermanentInterestRateFrom, @PermanentInterestRate) <= @PermanentInterestRate AND ISNULL(X.PermanentInterestRateTo, @PermanentInterestRate) >= @PermanentInterestRate))
			AND (@PermanentSpreadRate IS NULL OR ((X.PermanentSpreadRateFrom IS NOT NULL OR X.PermanentSpreadRateTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.PermanentSpreadRateFrom, @PermanentSpreadRate) <= @PermanentSpreadRate AND ISNULL(X.PermanentSpreadRateTo, @PermanentSpreadRate) >= @PermanentSpreadRate))
			AND (@PermanentTerm IS NULL OR ((X.PermanentTermFrom IS NOT NULL OR X.PermanentTermTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.PermanentTermFrom, @PermanentTerm) <= @PermanentTerm AND ISNULL(X.PermanentTermTo, @PermanentTerm) >= @PermanentTerm))
			AND (@PermanentAmortization IS NULL OR (X.PermanentMaxAmortization IS NULL AND @Blanks = 1) OR @PermanentAmortization <= X.PermanentMaxAmortization)
			AND (ISNULL(@PermanentIndexes, '') = '' OR (ISNULL(X.PermanentIndexes, '') = '' AND @Blanks = 1) OR CHARINDEX(',' + @PermanentIndexes + ',', ',' + ISNULL(X.PermanentIndexes, '') + ',') > 0))))
SELECT * FROM #R ORDER BY [Contact]
GO

-- residential lenders: conforming and non-conforming terms, each only when asked for
CREATE PROCEDURE usp_SearchProfileReverseLenderResidential
	@ABookProfileIncludeInactive bit = NULL,
	@ABookProfileIncludeProfileBlanks bit = NULL,
	@ABookProfilePropertyTypes varchar(4000) = NULL,
	@ABookProfileStates varchar(4000) = NULL,
	@ABookProfileCities varchar(4000) = NULL,
	@ABookProfileNeighborhoods varchar(4000) = NULL,
	@ABookProfileNotes varchar(4000) = NULL,
	@UserIDs varchar(4000) = NULL,
	@TeamString varchar(4000) = NULL,
	@DoesConforming bit = NULL,
	@ConformingDocsUC_FK int = NULL,
	@ConformingLTV decimal(18,4) = NULL,
	@ConformingLTVCap money = NULL,
	@ConformingCombinedLTV decimal(18,4) = NULL,
	@ConformingCombinedLTVCap money = NULL,
	@ConformingCreditScore int = NULL,
	@ConformingDebtToIncomeRatio decimal(18,4) = NULL,
	@ConformingLoanTerms varchar(4000) = NULL,
	@DoesNonConforming bit = NULL,
	@NonConformingDocsUC_FK int = NULL,
	@NonConformingLTV decimal(18,4) = NULL,
	@NonConformingLTVCap money = NULL,
	@NonConformingCombinedLTV decimal(18,4) = NULL,
	@NonConformingCombinedLTVCap money = NULL,
	@NonConformingCreditScore int = NULL,
	@NonConformingDebtToIncomeRatio decimal(18,4) = NULL,
	@NonConformingLoanTerms varchar(4000) = NULL
AS
SET NOCOUNT ON
DECLARE @Blanks bit
SET @Blanks = ISNULL(@ABookProfileIncludeProfileBlanks, 0)
CREATE TABLE #R (Hidden_ContactUC int, Hidden_ProfileUC int, Hidden_Exported int, [Contact] varchar(255), [Company] varchar(255),
	[Business Phone] varchar(50), [Email] varchar(255), [Profile Type] varchar(255), [Active] bit, [Notes] varchar(4000))
INSERT INTO #R EXEC usp_SearchProfileReverse @ABookProfileIncludeInactive = @ABookProfileIncludeInactive, @ABookProfileIncludeProfileBlanks = @ABookProfileIncludeProfileBlanks, @ABookProfilePropertyTypes = @ABookProfilePropertyTypes, @ABookProfileStates = @ABookProfileStates, @ABookProfileCities = @ABookProfileCities, @ABookProfileNeighborhoods = @ABookProfileNeighborhoods, @ABookProfileNotes = @ABookProfileNotes, @UserIDs = @UserIDs, @TeamString = @TeamString,
	@ClassTypeUC = 3, @DealViewTypeUC = 2
DELETE FROM #R WHERE EXISTS (SELECT * FROM tblABookProfileLenderResidential X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC)
	AND NOT EXISTS (SELECT * FROM tblABookProfileLenderResidential X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC
		AND (ISNULL(@DoesConforming, 0) = 0 OR (X.DoesConforming = 1
			AND (@ConformingDocsUC_FK IS NULL OR (X.ConformingDocsUC_FK IS NULL AND @Blanks = 1) OR X.ConformingDocsUC_FK = @ConformingDocsUC_FK)
			AND (@ConformingLTV IS NULL OR (X.ConformingMaxLTV IS NULL AND @Blanks = 1) OR @ConformingLTV <= X.ConformingMaxLTV)
			AND (@ConformingLTVCap IS NULL OR (X.ConformingMaxLTVCap IS NULL AND @Blanks = 1) OR @ConformingLTVCap <= X.ConformingMaxLTVCap)
			AND (@ConformingCombinedLTV IS NULL OR (X.ConformingCombinedMaxLTV IS NULL AND @Blanks = 1) OR @ConformingCombinedLTV <= X.ConformingCombinedMaxLTV)
			AND (@ConformingCombinedLTVCap IS NULL OR (X.ConformingCombinedMaxLTVCap IS NULL AND @Blanks = 1) OR @ConformingCombinedLTVCap <= X.ConformingCombinedMaxLTVCap)
			AND (@ConformingCreditScore IS NULL OR (X.ConformingMinCreditScore IS NULL AND @Blanks = 1) OR @ConformingCreditScore >= X.ConformingMinCreditScore)
			AND (@ConformingDebtToIncomeRatio IS NULL OR (X.ConformingMaxDebtToIncomeRatio IS NULL AND @Blanks = 1) OR @ConformingDebtToIncomeRatio <= X.ConformingMaxDebtToIncomeRatio)
			AND (ISNULL(@ConformingLoanTerms, '') = '' OR (ISNULL(X.ConformingLoanTerms, '') = '' AND @Blanks = 1) OR CHARINDEX(',' + @ConformingLoanTerms + ',', ',' + ISNULL(X.ConformingLoanTerms, '') + ',') > 0)))
		AND (ISNULL(@DoesNonConforming, 0) = 0 OR (X.DoesNonConforming = 1
			AND (@NonConformingDocsUC_FK IS NULL OR (X.NonConformingDocsUC_FK IS NULL AND @Blanks = 1) OR X.NonConformingDocsUC_FK = @NonConformingDocsUC_FK)
			AND (@NonConformingLTV IS NULL OR (X.NonConformingMaxLTV IS NULL AND @Blanks = 1) OR @NonConformingLTV <= X.NonConformingMaxLTV)
			AND (@NonConformingLTVCap IS NULL OR (X.NonConformingMaxLTVCap IS NULL AND @Blanks = 1) OR @NonConformingLTVCap <= X.NonConformingMaxLTVCap)
			AND (@NonConformingCombinedLTV IS NULL OR (X.NonConformingCombinedMaxLTV IS NULL AND @Blanks = 1) OR @NonConformingCombinedLTV <= X.NonConformingCombinedMaxLTV)
			AND (@NonConformingCombinedLTVCap IS NULL OR (X.NonConformingCombinedMaxLTVCap IS NULL AND @Blanks = 1) OR @NonConformingCombinedLTVCap <= X.NonConformingCombinedMaxLTVCap)
			AND (@NonConformingCreditScore IS NULL OR (X.NonConformingMinCreditScore IS NULL AND @Blanks = 1) OR @NonConformingCreditScore >= X.NonConformingMinCreditScore)
			AND (@NonConformingDebtToIncomeRatio IS NULL OR (X.NonConformingMaxDebtToIncomeRatio IS NULL AND @Blanks = 1) OR @NonConformingDebtToIncomeRatio <= X.NonConformingMaxDebtToIncomeRatio)
			AND (ISNULL(@NonConformingLoanTerms, '') = '' OR (ISNULL(X.NonConformingLoanTerms, '') = '' AND @Blanks = 1) OR CHARINDEX(',' + @NonConformingLoanTerms + ',', ',' + ISNULL(X.NonConformingLoanTerms, '') + ',') > 0))))
SELECT * FROM #R ORDER BY [Contact]
GO

-- commercial tenants
CREATE PROCEDURE usp_SearchProfileReverseTenantCommercial
	@ABookProfileIncludeInactive bit = NULL,
	@ABookProfileIncludeProfileBlanks bit = NULL,
	@ABookProfilePropertyTypes varchar(4000) = NULL,
	@ABookProfileStates varchar(4000) = NULL,
	@ABookProfileCities varchar(4000) = NULL,
	@ABookProfileNeighborhoods varchar(4000) = NULL,
	@ABookProfileNotes varchar(4000) = NULL,
	@UserIDs varchar(4000) = NULL,
	@TeamString varchar(4000) = NULL,
	@SqFt int = NULL,
	@AvailabilityDate datetime = NULL,
	@NetRentPerSqFt money = NULL,
	@GrossRentPerSqFt money = NULL,
	@Frontage int = NULL,
	@SpaceClassTypeUC_FK int = NULL,
	@CeilingHeight int = NULL,
	@Industries varchar(4000) = NULL
AS
SET NOCOUNT ON
DECLARE @Blanks bit
SET @Blanks = ISNULL(@ABookProfileIncludeProfileBlanks, 0)
CREATE TABLE #R (Hidden_ContactUC int, Hidden_ProfileUC int, Hidden_Exported int, [Contact] varchar(255), [Company] varchar(255),
	[Business Phone] varchar(50), [Email] varchar(255), [Profile Type] varchar(255), [Active] bit, [Notes] varchar(4000))
INSERT INTO #R EXEC usp_SearchProfileReverse @ABookProfileIncludeInactive = @ABookProfileIncludeInactive, @ABookProfileIncludeProfileBlanks = @ABookProfileIncludeProfileBlanks, @ABookProfilePropertyTypes = @ABookProfilePropertyTypes, @ABookProfileStates = @ABookProfileStates, @ABookProfileCities = @ABookProfileCities, @ABookProfileNeighborhoods = @ABookProfileNeighborhoods, @ABookProfileNotes = @ABookProfileNotes, @UserIDs = @UserIDs, @TeamString = @TeamString, @SqFt = @SqFt, @AvailabilityDate = @AvailabilityDate,
	@ClassTypeUC = 4, @DealViewTypeUC = 1
DELETE FROM #R WHERE EXISTS (SELECT * FROM tblABookProfileTenantCommercial X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC)
	AND NOT EXISTS (SELECT * FROM tblABookProfileTenantCommercial X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC
		AND (@NetRentPerSqFt IS NULL OR ((X.NetRentPerSqFtFrom IS NOT NULL OR X.NetRentPerSqFtTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.NetRentPerSqFtFrom, @NetRentPerSqFt) <= @NetRentPerSqFt AND ISNULL(X.NetRentPerSqFtTo, @NetRentPerSqFt) >= @NetRentPerSqFt))
		AND (@GrossRentPerSqFt IS NULL OR ((X.GrossRentPerSqFtFrom IS NOT NULL OR X.GrossRentPerSqFtTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.GrossRentPerSqFtFrom, @GrossRentPerSqFt) <= @GrossRentPerSqFt AND ISNULL(X.GrossRentPerSqFtTo, @GrossRentPerSqFt) >= @GrossRentPerSqFt))
		AND (@Frontage IS NULL OR ((X.FrontageFrom IS NOT NULL OR X.FrontageTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.FrontageFrom, @Frontage) <= @Frontage AND ISNULL(X.FrontageTo, @Frontage) >= @Frontage))
		AND (@SpaceClassTypeUC_FK IS NULL OR (X.SpaceClassTypeUC_FK IS NULL AND @Blanks = 1) OR X.SpaceClassTypeUC_FK = @SpaceClassTypeUC_FK)
		AND (@CeilingHeight IS NULL OR (X.MinCeilingHeight IS NULL AND @Blanks = 1) OR @CeilingHeight >= X.MinCeilingHeight)
		AND (ISNULL(@Industries, '') = '' OR (ISNULL(X.Industries, '') = '' AND @Blanks = 1) OR CHARINDEX(',' + @Industries + ',', ',' + ISNULL(X.Industries, '') + ',') > 0))
SELECT * FROM #R ORDER BY [Contact]
GO

-- residential tenants
CREATE PROCEDURE usp_SearchProfileReverseTenantResidential
	@ABookProfileIncludeInactive bit = NULL,
	@ABookProfileIncludeProfileBlanks bit = NULL,
	@ABookProfilePropertyTypes varchar(4000) = NULL,
	@ABookProfileStates varchar(4000) = NULL,
	@ABookProfileCities varchar(4000) = NULL,
	@ABookProfileNeighborhoods varchar(4000) = NULL,
	@ABookProfileNotes varchar(4000) = NULL,
	@UserIDs varchar(4000) = NULL,
	@TeamString varchar(4000) = NULL,
	@SqFt int = NULL,
	@AvailabilityDate datetime = NULL,
	@MonthlyRent money = NULL,
	@Rooms decimal(18,4) = NULL,
	@Bedrooms decimal(18,4) = NULL,
	@Bathrooms decimal(18,4) = NULL
AS
SET NOCOUNT ON
DECLARE @Blanks bit
SET @Blanks = ISNULL(@ABookProfileIncludeProfileBlanks, 0)
CREATE TABLE #R (Hidden_ContactUC int, Hidden_ProfileUC int, Hidden_Exported int, [Contact] varchar(255), [Company] varchar(255),
	[Business Phone] varchar(50), [Email] varchar(255), [Profile Type] varchar(255), [Active] bit, [Notes] varchar(4000))
INSERT INTO #R EXEC usp_SearchProfileReverse @ABookProfileIncludeInactive = @ABookProfileIncludeInactive, @ABookProfileIncludeProfileBlanks = @ABookProfileIncludeProfileBlanks, @ABookProfilePropertyTypes = @ABookProfilePropertyTypes, @ABookProfileStates = @ABookProfileStates, @ABookProfileCities = @ABookProfileCities, @ABookProfileNeighborhoods = @ABookProfileNeighborhoods, @ABookProfileNotes = @ABookProfileNotes, @UserIDs = @UserIDs, @TeamString = @TeamString, @SqFt = @SqFt, @AvailabilityDate = @AvailabilityDate,
	@ClassTypeUC = 4, @DealViewTypeUC = 2
DELETE FROM #R WHERE EXISTS (SELECT * FROM tblABookProfileTenantResidential X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC)
	AND NOT EXISTS (SELECT * FROM tblABookProfileTenantResidential X WHERE X.ABookProfileUC_FK = #R.Hidden_ProfileUC
		AND (@MonthlyRent IS NULL OR ((X.MonthlyRentFrom IS NOT NULL OR X.MonthlyRentTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.MonthlyRentFrom, @MonthlyRent) <= @MonthlyRent AND ISNULL(X.MonthlyRentTo, @MonthlyRent) >= @MonthlyRent))
		AND (@Rooms IS NULL OR ((X.RoomsFrom IS NOT NULL OR X.RoomsTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.RoomsFrom, @Rooms) <= @Rooms AND ISNULL(X.RoomsTo, @Rooms) >= @Rooms))
		AND (@Bedrooms IS NULL OR ((X.BedroomsFrom IS NOT NULL OR X.BedroomsTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.BedroomsFrom, @Bedrooms) <= @Bedrooms AND ISNULL(X.BedroomsTo, @Bedrooms) >= @Bedrooms))
		AND (@Bathrooms IS NULL OR ((X.BathroomsFrom IS NOT NULL OR X.BathroomsTo IS NOT NULL OR @Blanks = 1) AND ISNULL(X.BathroomsFrom, @Bathrooms) <= @Bathrooms AND ISNULL(X.BathroomsTo, @Bathrooms) >= @Bathrooms)))
SELECT * FROM #R ORDER BY [Contact]
GO

-- Action plans ----------------------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddABookActionPlan
	@ABookActionPlanUC int,
	@ABookActionPlanABookUC_FK int,
	@ABookActionPlanTemplate varchar(50),
	@ABookActionPlanDate datetime,
	@ABookActionPlanCompleted bit,
	@ABookActionPlanEvent varchar(50),
	@ABookActionPlanExportAppt bit,
	@ABookActionPlanExportToDo bit,
	@ABookActionPlanComments text,
	@ABookActionPlanDateTimeEntered datetime,
	@ABookActionPlanWhoEnteredUserLogin_FK varchar(100),
	@ABookActionPlanDateTimeModified datetime,
	@ABookActionPlanWhoModifiedUserLogin_FK varchar(100),
	@ABookActionPlanApptUC_FK int,
	@ABookActionPlanToDoUC_FK int,
	@ABookActionPlanEMailDocUC_FK int,
	@ABookActionPlanEMailDocName varchar(300)
AS
SET NOCOUNT ON
INSERT INTO tblABookActionPlan (ABookActionPlanUC, ABookActionPlanABookUC_FK, ABookActionPlanTemplate, ABookActionPlanDate,
	ABookActionPlanCompleted, ABookActionPlanEvent, ABookActionPlanExportAppt, ABookActionPlanExportToDo, ABookActionPlanComments,
	ABookActionPlanDateTimeEntered, ABookActionPlanWhoEnteredUserLogin_FK, ABookActionPlanDateTimeModified,
	ABookActionPlanWhoModifiedUserLogin_FK, ABookActionPlanApptUC_FK, ABookActionPlanToDoUC_FK, ABookActionPlanEMailDocUC_FK,
	ABookActionPlanEMailDocName)
VALUES (@ABookActionPlanUC, @ABookActionPlanABookUC_FK, @ABookActionPlanTemplate, @ABookActionPlanDate,
	@ABookActionPlanCompleted, @ABookActionPlanEvent, @ABookActionPlanExportAppt, @ABookActionPlanExportToDo, @ABookActionPlanComments,
	@ABookActionPlanDateTimeEntered, @ABookActionPlanWhoEnteredUserLogin_FK, @ABookActionPlanDateTimeModified,
	@ABookActionPlanWhoModifiedUserLogin_FK, @ABookActionPlanApptUC_FK, @ABookActionPlanToDoUC_FK, @ABookActionPlanEMailDocUC_FK,
	@ABookActionPlanEMailDocName)
GO

CREATE PROCEDURE usp_UpdateABookActionPlan
	@ABookActionPlanUC int,
	@ABookActionPlanABookUC_FK int,
	@ABookActionPlanTemplate varchar(50),
	@ABookActionPlanDate datetime,
	@ABookActionPlanCompleted bit,
	@ABookActionPlanEvent varchar(50),
	@ABookActionPlanExportAppt bit,
	@ABookActionPlanExportToDo bit,
	@ABookActionPlanComments text,
	@ABookActionPlanDateTimeEntered datetime,
	@ABookActionPlanWhoEnteredUserLogin_FK varchar(100),
	@ABookActionPlanDateTimeModified datetime,
	@ABookActionPlanWhoModifiedUserLogin_FK varchar(100),
	@ABookActionPlanApptUC_FK int,
	@ABookActionPlanToDoUC_FK int,
	@ABookActionPlanEMailDocUC_FK int,
	@ABookActionPlanEMailDocName varchar(300)
AS
SET NOCOUNT ON
UPDATE tblABookActionPlan SET
	ABookActionPlanABookUC_FK = @ABookActionPlanABookUC_FK,
	ABookActionPlanTemplate = @ABookActionPlanTemplate,
	ABookActionPlanDate = @ABookActionPlanDate,
	ABookActionPlanCompleted = @ABookActionPlanCompleted,
	ABookActionPlanEvent = @ABookActionPlanEvent,
	ABookActionPlanExportAppt = @ABookActionPlanExportAppt,
	ABookActionPlanExportToDo = @ABookActionPlanExportToDo,
	ABookActionPlanComments = @ABookActionPlanComments,
	ABookActionPlanDateTimeEntered = @ABookActionPlanDateTimeEntered,
	ABookActionPlanWhoEnteredUserLogin_FK = @ABookActionPlanWhoEnteredUserLogin_FK,
	ABookActionPlanDateTimeModified = @ABookActionPlanDateTimeModified,
	ABookActionPlanWhoModifiedUserLogin_FK = @ABookActionPlanWhoModifiedUserLogin_FK,
	ABookActionPlanApptUC_FK = @ABookActionPlanApptUC_FK,
	ABookActionPlanToDoUC_FK = @ABookActionPlanToDoUC_FK,
	ABookActionPlanEMailDocUC_FK = @ABookActionPlanEMailDocUC_FK,
	ABookActionPlanEMailDocName = @ABookActionPlanEMailDocName
WHERE ABookActionPlanUC = @ABookActionPlanUC
GO

CREATE PROCEDURE usp_GetABookActionPlan
	@ABookActionPlanABookUC int
AS
SELECT * FROM tblABookActionPlan WHERE ABookActionPlanABookUC_FK = @ABookActionPlanABookUC
ORDER BY ABookActionPlanDate, ABookActionPlanUC
GO

CREATE PROCEDURE usp_GetABookActionPlanByUC
	@ABookActionPlanUC int
AS
SELECT * FROM tblABookActionPlan WHERE ABookActionPlanUC = @ABookActionPlanUC
GO

CREATE PROCEDURE usp_GetABookActionPlans
AS
SELECT * FROM tblABookActionPlan ORDER BY ABookActionPlanABookUC_FK, ABookActionPlanDate, ABookActionPlanUC
GO

CREATE PROCEDURE usp_DeleteABookActionPlan
	@ABookActionPlanABookUC int
AS
SET NOCOUNT ON
DELETE FROM tblABookActionPlan WHERE ABookActionPlanABookUC_FK = @ABookActionPlanABookUC
GO

CREATE PROCEDURE usp_SaveABookActionPlanAppointmentKeys
	@ABookActionPlanUC int,
	@ABookActionPlanApptUC_FK int
AS
SET NOCOUNT ON
UPDATE tblABookActionPlan SET ABookActionPlanApptUC_FK = @ABookActionPlanApptUC_FK WHERE ABookActionPlanUC = @ABookActionPlanUC
GO

CREATE PROCEDURE usp_SaveABookActionPlanToDoKeys
	@ABookActionPlanUC int,
	@ABookActionPlanToDoUC_FK int
AS
SET NOCOUNT ON
UPDATE tblABookActionPlan SET ABookActionPlanToDoUC_FK = @ABookActionPlanToDoUC_FK WHERE ABookActionPlanUC = @ABookActionPlanUC
GO

CREATE PROCEDURE usp_MarkABookActionPlanComplete
	@ABookActionPlanUC int
AS
SET NOCOUNT ON
UPDATE tblABookActionPlan SET ABookActionPlanCompleted = 1 WHERE ABookActionPlanUC = @ABookActionPlanUC
GO

-- The items of a template as the action plan grids take them: the date is today moved by the item's offset in its
-- offset type (day, week, month or year; none without a type).
CREATE PROCEDURE usp_GetActionPlanTemplate
	@ActionPlanTemplateUC int
AS
SELECT I.ActionPlanItemName AS [Event],
	CASE WHEN ISNUMERIC(I.ActionPlanItemOffset) = 0 THEN NULL
		WHEN I.ActionPlanItemOffsetType LIKE 'Day%' THEN DATEADD(day, CAST(I.ActionPlanItemOffset AS int), CONVERT(datetime, CONVERT(varchar(10), GETDATE(), 101)))
		WHEN I.ActionPlanItemOffsetType LIKE 'Week%' THEN DATEADD(week, CAST(I.ActionPlanItemOffset AS int), CONVERT(datetime, CONVERT(varchar(10), GETDATE(), 101)))
		WHEN I.ActionPlanItemOffsetType LIKE 'Month%' THEN DATEADD(month, CAST(I.ActionPlanItemOffset AS int), CONVERT(datetime, CONVERT(varchar(10), GETDATE(), 101)))
		WHEN I.ActionPlanItemOffsetType LIKE 'Year%' THEN DATEADD(year, CAST(I.ActionPlanItemOffset AS int), CONVERT(datetime, CONVERT(varchar(10), GETDATE(), 101)))
		ELSE NULL END AS [Date],
	CAST(CASE WHEN I.ActionPlanItemExportAppt IN ('1', 'True') THEN 1 ELSE 0 END AS bit) AS [Export Appt],
	CAST(CASE WHEN I.ActionPlanItemExportToDo IN ('1', 'True') THEN 1 ELSE 0 END AS bit) AS [Export To Do],
	T.ActionPlanName AS [Template],
	I.ActionPlanEMailDocName AS [Docs or Emails],
	I.ActionPlanEMailDocUC_FK AS Hidden_ActionPlanEMailDocUC_FK,
	I.ActionPlanEMailDocName AS Hidden_ActionPlanEMailDocName
FROM tblActionPlanTemplateItems I
INNER JOIN tblActionPlanTemplates T ON T.ActionPlanTemplateUC = I.ActionPlanTemplateUC_FK
WHERE I.ActionPlanTemplateUC_FK = @ActionPlanTemplateUC
ORDER BY I.ActionPlanTemplateItemUC
GO

-- Leads -------------------------------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddLead
	@LeadUC int,
	@ABookUC_FK int,
	@AssignmentStatusUC_FK int
AS
SET NOCOUNT ON
INSERT INTO tblLeads (LeadUC, LeadABookUC_FK, LeadAssignmentStatusUC_FK) VALUES (@LeadUC, @ABookUC_FK, @AssignmentStatusUC_FK)
GO

-- The follow-up date is the contact's (GetLead reads it back as ABookFollowUpDate).
CREATE PROCEDURE usp_UpdateLead
	@LeadUC int,
	@ABookUC_FK int,
	@AssignmentStatusUC_FK int,
	@LeadResponseStatusUC_FK int,
	@FollowUpDate datetime
AS
SET NOCOUNT ON
UPDATE tblLeads SET
	LeadABookUC_FK = @ABookUC_FK,
	LeadAssignmentStatusUC_FK = @AssignmentStatusUC_FK,
	LeadResponseStatusUC_FK = @LeadResponseStatusUC_FK
WHERE LeadUC = @LeadUC
UPDATE tblAddressBook SET ABookFollowUpDate = @FollowUpDate WHERE ABookUniqueCode = @ABookUC_FK
GO

CREATE PROCEDURE usp_AssignLead
	@LeadUC int,
	@LeadUserID_FK varchar(20),
	@LeadAssignmentStatusUC_FK int,
	@LeadResponseStatusUC_FK int
AS
SET NOCOUNT ON
UPDATE tblLeads SET LeadUserID_FK = @LeadUserID_FK, LeadAssignmentStatusUC_FK = @LeadAssignmentStatusUC_FK,
	LeadResponseStatusUC_FK = @LeadResponseStatusUC_FK WHERE LeadUC = @LeadUC
GO

CREATE PROCEDURE usp_GetLead
	@LeadUC int
AS
SELECT L.LeadUC, L.LeadABookUC_FK, L.LeadUserID_FK, L.LeadAssignmentStatusUC_FK, L.LeadResponseStatusUC_FK,
	R.LeadResponseStatus, AB.ABookFollowUpDate, IB.ImportBatchName
FROM tblLeads L
LEFT JOIN tblLeadResponseStatus R ON R.LeadResponseStatusUC = L.LeadResponseStatusUC_FK
LEFT JOIN tblAddressBook AB ON AB.ABookUniqueCode = L.LeadABookUC_FK
LEFT JOIN tblImportBatch IB ON IB.ImportBatchUC = AB.ABookImportBatchUC_FK
WHERE L.LeadUC = @LeadUC
GO

CREATE PROCEDURE usp_GetLeadsPerUser
	@UserID_FK varchar(20)
AS
SELECT L.LeadUC, L.LeadABookUC_FK, AB.ABookFileAs, AB.ABookCompanyName, L.LeadAssignmentStatusUC_FK, L.LeadResponseStatusUC_FK,
	R.LeadResponseStatus, AB.ABookFollowUpDate, IB.ImportBatchName
FROM tblLeads L
LEFT JOIN tblLeadResponseStatus R ON R.LeadResponseStatusUC = L.LeadResponseStatusUC_FK
LEFT JOIN tblAddressBook AB ON AB.ABookUniqueCode = L.LeadABookUC_FK
LEFT JOIN tblImportBatch IB ON IB.ImportBatchUC = AB.ABookImportBatchUC_FK
WHERE L.LeadUserID_FK = @UserID_FK
ORDER BY AB.ABookFollowUpDate, AB.ABookFileAs
GO

-- The first lead status (tblStatus rows of type 'Lead', lowest StatusOrder): what a new lead starts with.
CREATE PROCEDURE usp_GetStartingLeadStatus
AS
SELECT TOP 1 StatusUC FROM tblStatus WHERE StatusType = 'Lead' ORDER BY StatusOrder, StatusUC
GO

CREATE PROCEDURE usp_AddLeadAssignmentLogEntry
	@LeadAssignmentLogUC int,
	@LeadUC_FK int,
	@AssignmentDescriptionUC_FK int,
	@ActionByUser varchar(20),
	@CurrentUser varchar(20),
	@PreviousUser varchar(20)
AS
SET NOCOUNT ON
INSERT INTO tblLeadAssignmentLog (LeadAssignmentLogUC, LeadUC_FK, AssignmentDescriptionUC_FK, ActionByUser, [CurrentUser], PreviousUser)
VALUES (@LeadAssignmentLogUC, @LeadUC_FK, @AssignmentDescriptionUC_FK, @ActionByUser, @CurrentUser, @PreviousUser)
GO

-- Related contacts of a property --------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddPropertyRelatedContact
	@PropertyUC_FK int,
	@ABookUC_FK int,
	@Description varchar(100),
	@SavedToContact bit
AS
SET NOCOUNT ON
INSERT INTO tblPropertyRelatedContacts (PropertyUC_FK, ABookUC_FK, Description, SavedToContact)
VALUES (@PropertyUC_FK, @ABookUC_FK, @Description, @SavedToContact)
GO

CREATE PROCEDURE usp_GetRelatedContactsOnProperty
	@PropertyUC int
AS
SELECT RC.PropertyUC_FK, RC.ABookUC_FK, RC.Description, RC.SavedToContact, AB.ABookFileAs
FROM tblPropertyRelatedContacts RC
LEFT JOIN tblAddressBook AB ON AB.ABookUniqueCode = RC.ABookUC_FK
WHERE RC.PropertyUC_FK = @PropertyUC
ORDER BY AB.ABookFileAs
GO

-- Contact lists -------------------------------------------------------------------------------------------------

-- The contacts of an entry type ('' for all; the contact's own entry type or one of its tblABookEntryTypeDetail
-- rows) with their default location, entry type, status and main contact, as TalneVioDataSet's
-- usp_GetABookAllInfo_ByEntryType holds them. @UserID is a comma list of user IDs: with @OnlyMyContacts the contacts
-- related to them, else every public contact and the private ones related to them ('' for all). Leads (status type
-- 'Lead') only with @IncludeLeads; deleted contacts never.
CREATE PROCEDURE usp_GetABookAllInfo_ByEntryType
	@EntryType varchar(100) = '',
	@UserID varchar(4000) = '',
	@OnlyMyContacts bit = 0,
	@IncludeLeads bit = 0,
	@TeamString varchar(4000) = '0'
AS
SET NOCOUNT ON
SET @EntryType = ISNULL(@EntryType, '')
SET @UserID = ISNULL(@UserID, '')
SET @TeamString = ISNULL(@TeamString, '0')
SELECT AB.ABookUniqueCode, AB.ABookSalutation, AB.ABookFirstName, AB.ABookMiddleName, AB.ABookLastName, AB.ABookSuffix,
	AB.ABookFileAs, AB.ABookCompanyName, AB.ABookWhoEntered, AB.ABookEnterDTStamp, AB.ABookWhoEdit, AB.ABookEditDTStamp,
	AB.ABookCorpTitle, AB.ABookPhoneLayout, AB.Email1, AB.Email2, AB.Email3, AB.URL, AB.PhoneAssistant, AB.PhoneBusiness1, AB.PhoneBusiness2,
	AB.PhoneBusinessFax, AB.PhoneCallback, AB.PhoneCar, AB.PhoneCompany, AB.PhoneHome, AB.PhoneHome2, AB.PhoneHomeFax,
	AB.PhoneISDN, AB.PhoneMobile, AB.PhoneOther, AB.PhoneOtherFax, AB.PhonePager, AB.PhonePrimary, AB.PhoneRadio,
	AB.PhoneTelex, AB.PhoneTTYTDD, AB.ABookMainPhoneField, AB.ABookDeleted, AB.ABookStatusUC_FK, AB.ABookNotes,
	AB.ABookImportBatchUC_FK, AB.ABookEntityTypeUC_FK, AB.ABookCompanyEntityCode, AB.ABookCompanyEntityDescription,
	AB.ABookCompanyEntityTollFreeNumber, AB.ABookMainContactUC_FK, AB.ABookAddressToContactUC_FK, AB.ABookOwningEntityTypeUC_FK,
	CAST(L.ABookLocationUC AS bigint) AS ABookLocationUC, L.ABookUniqueCode_FK, L.ABookLocationTypeUC_FK, L.ABookLocationAddress1, L.ABookLocationAddress2,
	L.ABookLocationCity, L.ABookLocationState, L.ABookLocationZipCode, L.ABookLocationWhoEntered, L.ABookLocationEnterDTStamp,
	L.ABookLocationWhoEdit, L.ABookLocationEditDTStamp, L.ABookLocationDefault, LT.ABookLocationTypeUC,
	LT.ABookLocationTypeDescription, ET.ABookEntryTypeDescription, S.StatusCode, S.StatusDescription, S.StatusType,
	MC.ABookFileAs AS MainContactFileAsName,
	dbo.udf_GetMainPhone(MC.ABookUniqueCode) AS MainContactMainPhone,
	MC.Email1 AS MainContactMainEmail,
	MC.PhoneBusinessFax AS MainContactMainFax
FROM tblAddressBook AB
LEFT JOIN tblABookLocation L ON L.ABookUniqueCode_FK = AB.ABookUniqueCode AND L.ABookLocationDefault = 1
LEFT JOIN tblABookLocationType LT ON LT.ABookLocationTypeUC = L.ABookLocationTypeUC_FK
LEFT JOIN tblABookEntryType ET ON ET.ABookEntryTypeUC = AB.ABookEntryTypeUC_FK
LEFT JOIN tblStatus S ON S.StatusUC = AB.ABookStatusUC_FK
LEFT JOIN tblAddressBook MC ON MC.ABookUniqueCode = AB.ABookMainContactUC_FK
WHERE ISNULL(AB.ABookDeleted, 0) = 0
	AND (@EntryType = '' OR AB.ABookEntryTypeUC_FK = @EntryType
		OR EXISTS (SELECT * FROM tblABookEntryTypeDetail D WHERE D.ABookUniqueCode_FK = AB.ABookUniqueCode AND D.ABookEntryTypeUC_FK = @EntryType))
	AND (ISNULL(@IncludeLeads, 0) = 1 OR ISNULL(S.StatusType, '') <> 'Lead')
	AND ((ISNULL(@OnlyMyContacts, 0) = 0 AND (@UserID = '' OR ISNULL(AB.ABookIsPrivate, 0) = 0))
		OR EXISTS (SELECT * FROM tblABookRelatedUsers RU WHERE RU.ABookUC_FK = AB.ABookUniqueCode AND ISNULL(RU.Deleted, 0) = 0
			AND CHARINDEX(',' + RU.UserID_FK + ',', ',' + @UserID + ',') > 0))
	AND (CHARINDEX(',0,', ',' + @TeamString + ',') > 0
		OR EXISTS (SELECT * FROM tblABookRelatedTeam RT WHERE RT.ABookUniqueCode_FK = AB.ABookUniqueCode
			AND CHARINDEX(',' + CAST(RT.TeamUC_FK AS varchar(20)) + ',', ',' + @TeamString + ',') > 0))
ORDER BY AB.ABookFileAs
GO

-- The default entry type of a class type (no row when none is marked default).
CREATE PROCEDURE usp_GetDefaultEntryTypeOnClassType
	@ClassTypeUC int
AS
SELECT TOP 1 ABookEntryTypeUC AS EntryType FROM tblABookEntryType
WHERE ABookClassTypeUC_FK = @ClassTypeUC AND ABookClassDefault = 1
ORDER BY ABookEntryTypeUC
GO

-- Address book entries (SYSATRAAddressBook): contacts, companies and entities, their locations, entry types, owners
-- and watchers (tblABookRelatedUsers), activities -------------------------------------------------------------

CREATE PROCEDURE usp_SaveContactInfo
	@ABookUniqueCode int,
	@ABookEntityTypeUC_FK int,
	@ABookFileAs varchar(255),
	@ABookCompanyName varchar(255),
	@ABookStatusUC_FK int,
	@ABookNotes varchar(8000),
	@ABookMainPhoneField varchar(50),
	@ABookImportBatchUC_FK int,
	@ABookIsPrivate bit,
	@ABookLastVerified datetime,
	@ABookWhoEntered varchar(100),
	@ABookEnterDTStamp datetime,
	@ABookWhoEdit varchar(100),
	@ABookEditDTStamp datetime,
	@Email1 varchar(255),
	@Email2 varchar(255),
	@Email3 varchar(255),
	@URL varchar(255),
	@PhoneBusiness1 varchar(50),
	@PhoneBusinessFax varchar(50),
	@ABookSalutation varchar(50),
	@ABookFirstName varchar(100),
	@ABookMiddleName varchar(100),
	@ABookLastName varchar(100),
	@ABookSuffix varchar(50),
	@ABookCorpTitle varchar(100),
	@ABookPhoneLayout varchar(4000),
	@PhoneAssistant varchar(50),
	@PhoneBusiness2 varchar(50),
	@PhoneCallback varchar(50),
	@PhoneCar varchar(50),
	@PhoneCompany varchar(50),
	@PhoneHome varchar(50),
	@PhoneHome2 varchar(50),
	@PhoneHomeFax varchar(50),
	@PhoneISDN varchar(50),
	@PhoneMobile varchar(50),
	@PhoneOther varchar(50),
	@PhoneOtherFax varchar(50),
	@PhonePager varchar(50),
	@PhonePrimary varchar(50),
	@PhoneRadio varchar(50),
	@PhoneTelex varchar(50),
	@PhoneTTYTDD varchar(50),
	@ABookCompanyEntityCode varchar(50),
	@ABookCompanyEntityDescription varchar(255),
	@ABookCompanyEntityTollFreeNumber varchar(50),
	@ABookMainContactUC_FK int,
	@ABookAddressToContactUC_FK int,
	@ABookOwningEntityTypeUC_FK int
AS
SET NOCOUNT ON
IF NOT EXISTS (SELECT * FROM tblAddressBook WHERE ABookUniqueCode = @ABookUniqueCode)
	INSERT INTO tblAddressBook (ABookUniqueCode, ABookDeleted) VALUES (@ABookUniqueCode, 0)
EXEC usp_UpdateContactInfo @ABookUniqueCode, @ABookEntityTypeUC_FK, @ABookFileAs, @ABookCompanyName, @ABookStatusUC_FK, @ABookNotes,
	@ABookMainPhoneField, @ABookImportBatchUC_FK, @ABookIsPrivate, @ABookLastVerified, @ABookWhoEntered, @ABookEnterDTStamp,
	@ABookWhoEdit, @ABookEditDTStamp, @Email1, @Email2, @Email3, @URL, @PhoneBusiness1, @PhoneBusinessFax, @ABookSalutation,
	@ABookFirstName, @ABookMiddleName, @ABookLastName, @ABookSuffix, @ABookCorpTitle, @ABookPhoneLayout, @PhoneAssistant,
	@PhoneBusiness2, @PhoneCallback, @PhoneCar, @PhoneCompany, @PhoneHome, @PhoneHome2, @PhoneHomeFax, @PhoneISDN, @PhoneMobile,
	@PhoneOther, @PhoneOtherFax, @PhonePager, @PhonePrimary, @PhoneRadio, @PhoneTelex, @PhoneTTYTDD, @ABookCompanyEntityCode,
	@ABookCompanyEntityDescription, @ABookCompanyEntityTollFreeNumber, @ABookMainContactUC_FK, @ABookAddressToContactUC_FK,
	@ABookOwningEntityTypeUC_FK
GO

CREATE PROCEDURE usp_UpdateContactInfo
	@ABookUniqueCode int,
	@ABookEntityTypeUC_FK int,
	@ABookFileAs varchar(255),
	@ABookCompanyName varchar(255),
	@ABookStatusUC_FK int,
	@ABookNotes varchar(8000),
	@ABookMainPhoneField varchar(50),
	@ABookImportBatchUC_FK int,
	@ABookIsPrivate bit,
	@ABookLastVerified datetime,
	@ABookWhoEntered varchar(100),
	@ABookEnterDTStamp datetime,
	@ABookWhoEdit varchar(100),
	@ABookEditDTStamp datetime,
	@Email1 varchar(255),
	@Email2 varchar(255),
	@Email3 varchar(255),
	@URL varchar(255),
	@PhoneBusiness1 varchar(50),
	@PhoneBusinessFax varchar(50),
	@ABookSalutation varchar(50),
	@ABookFirstName varchar(100),
	@ABookMiddleName varchar(100),
	@ABookLastName varchar(100),
	@ABookSuffix varchar(50),
	@ABookCorpTitle varchar(100),
	@ABookPhoneLayout varchar(4000),
	@PhoneAssistant varchar(50),
	@PhoneBusiness2 varchar(50),
	@PhoneCallback varchar(50),
	@PhoneCar varchar(50),
	@PhoneCompany varchar(50),
	@PhoneHome varchar(50),
	@PhoneHome2 varchar(50),
	@PhoneHomeFax varchar(50),
	@PhoneISDN varchar(50),
	@PhoneMobile varchar(50),
	@PhoneOther varchar(50),
	@PhoneOtherFax varchar(50),
	@PhonePager varchar(50),
	@PhonePrimary varchar(50),
	@PhoneRadio varchar(50),
	@PhoneTelex varchar(50),
	@PhoneTTYTDD varchar(50),
	@ABookCompanyEntityCode varchar(50),
	@ABookCompanyEntityDescription varchar(255),
	@ABookCompanyEntityTollFreeNumber varchar(50),
	@ABookMainContactUC_FK int,
	@ABookAddressToContactUC_FK int,
	@ABookOwningEntityTypeUC_FK int
AS
SET NOCOUNT ON
UPDATE tblAddressBook SET
	ABookEntityTypeUC_FK = @ABookEntityTypeUC_FK,
	ABookFileAs = @ABookFileAs,
	ABookCompanyName = @ABookCompanyName,
	ABookStatusUC_FK = @ABookStatusUC_FK,
	ABookNotes = @ABookNotes,
	ABookMainPhoneField = @ABookMainPhoneField,
	ABookImportBatchUC_FK = @ABookImportBatchUC_FK,
	ABookIsPrivate = @ABookIsPrivate,
	ABookLastVerified = @ABookLastVerified,
	ABookWhoEntered = @ABookWhoEntered,
	ABookEnterDTStamp = @ABookEnterDTStamp,
	ABookWhoEdit = @ABookWhoEdit,
	ABookEditDTStamp = @ABookEditDTStamp,
	Email1 = @Email1,
	Email2 = @Email2,
	Email3 = @Email3,
	URL = @URL,
	PhoneBusiness1 = @PhoneBusiness1,
	PhoneBusinessFax = @PhoneBusinessFax,
	ABookSalutation = @ABookSalutation,
	ABookFirstName = @ABookFirstName,
	ABookMiddleName = @ABookMiddleName,
	ABookLastName = @ABookLastName,
	ABookSuffix = @ABookSuffix,
	ABookCorpTitle = @ABookCorpTitle,
	ABookPhoneLayout = @ABookPhoneLayout,
	PhoneAssistant = @PhoneAssistant,
	PhoneBusiness2 = @PhoneBusiness2,
	PhoneCallback = @PhoneCallback,
	PhoneCar = @PhoneCar,
	PhoneCompany = @PhoneCompany,
	PhoneHome = @PhoneHome,
	PhoneHome2 = @PhoneHome2,
	PhoneHomeFax = @PhoneHomeFax,
	PhoneISDN = @PhoneISDN,
	PhoneMobile = @PhoneMobile,
	PhoneOther = @PhoneOther,
	PhoneOtherFax = @PhoneOtherFax,
	PhonePager = @PhonePager,
	PhonePrimary = @PhonePrimary,
	PhoneRadio = @PhoneRadio,
	PhoneTelex = @PhoneTelex,
	PhoneTTYTDD = @PhoneTTYTDD,
	ABookCompanyEntityCode = @ABookCompanyEntityCode,
	ABookCompanyEntityDescription = @ABookCompanyEntityDescription,
	ABookCompanyEntityTollFreeNumber = @ABookCompanyEntityTollFreeNumber,
	ABookMainContactUC_FK = @ABookMainContactUC_FK,
	ABookAddressToContactUC_FK = @ABookAddressToContactUC_FK,
	ABookOwningEntityTypeUC_FK = @ABookOwningEntityTypeUC_FK
WHERE ABookUniqueCode = @ABookUniqueCode
GO

CREATE PROCEDURE usp_GetContactInfo
	@ABookUniqueCode int
AS
SELECT AB.*, S.StatusCode, S.StatusDescription, S.StatusType
FROM tblAddressBook AB
LEFT JOIN tblStatus S ON S.StatusUC = AB.ABookStatusUC_FK
WHERE AB.ABookUniqueCode = @ABookUniqueCode
GO

-- Deleting a contact marks it deleted (the lists leave it out) and ends its owners' and watchers' ties.
CREATE PROCEDURE usp_DeleteContact
	@ABookUniqueCode int,
	@UserID varchar(100)
AS
SET NOCOUNT ON
UPDATE tblAddressBook SET ABookDeleted = 1, ABookWhoEdit = @UserID, ABookEditDTStamp = GETDATE() WHERE ABookUniqueCode = @ABookUniqueCode
DELETE FROM tblABookRelatedUsers WHERE ABookUC_FK = @ABookUniqueCode
GO

CREATE PROCEDURE usp_GetABookFileAsName
	@ABookUniqueCode int
AS
SELECT ABookFileAs FROM tblAddressBook WHERE ABookUniqueCode = @ABookUniqueCode
GO

CREATE PROCEDURE usp_GetABookNotes
	@ABookUniqueCode int
AS
SELECT ABookNotes FROM tblAddressBook WHERE ABookUniqueCode = @ABookUniqueCode
GO

-- The phone the contact's ABookMainPhoneField names (udf_GetMainPhone).
CREATE PROCEDURE usp_GetABookMainPhoneNumber
	@ABookUniqueCode int
AS
SELECT dbo.udf_GetMainPhone(ABookUniqueCode) AS MainPhone
FROM tblAddressBook WHERE ABookUniqueCode = @ABookUniqueCode
GO

CREATE PROCEDURE usp_GetContactRelatedContacts
	@ABookUniqueCode int
AS
SELECT ABookRelatedContacts FROM tblAddressBook WHERE ABookUniqueCode = @ABookUniqueCode
GO

CREATE PROCEDURE usp_SaveContactRelatedContacts
	@ABookUniqueCode int,
	@ABookRelatedContacts varchar(4000)
AS
SET NOCOUNT ON
UPDATE tblAddressBook SET ABookRelatedContacts = @ABookRelatedContacts WHERE ABookUniqueCode = @ABookUniqueCode
GO

-- A row for each property the contact is the main contact of.
CREATE PROCEDURE usp_IsContactMainContact
	@ABookUniqueCode int
AS
SELECT PropertyUC FROM tblProperty WHERE PropertyMainContactABookUC_FK = @ABookUniqueCode AND ISNULL(PropertyDeleted, 0) = 0
GO

-- A row when the contact is a user's own entry.
CREATE PROCEDURE usp_IsContactUser
	@ABookUniqueCode int
AS
SELECT UserID FROM tblUserSecurity WHERE ABookUniqueCode_FK = @ABookUniqueCode AND ISNULL(Deleted, 0) = 0
GO

-- A company's or entity's details with its main contact's name, main phone, e-mail and fax.
CREATE PROCEDURE usp_GetABookCompanyEntityInfo
	@ABookUniqueCode int
AS
SELECT AB.ABookUniqueCode, AB.ABookEntityTypeUC_FK, AB.ABookCompanyEntityCode, AB.ABookCompanyEntityDescription,
	AB.ABookCompanyEntityTollFreeNumber, AB.ABookMainContactUC_FK, AB.ABookAddressToContactUC_FK, AB.ABookOwningEntityTypeUC_FK,
	MC.ABookFileAs AS MainContactFileAsName,
	dbo.udf_GetMainPhone(MC.ABookUniqueCode) AS MainContactMainPhone,
	MC.Email1 AS MainContactMainEmail,
	MC.PhoneBusinessFax AS MainContactMainFax
FROM tblAddressBook AB
LEFT JOIN tblAddressBook MC ON MC.ABookUniqueCode = AB.ABookMainContactUC_FK
WHERE AB.ABookUniqueCode = @ABookUniqueCode
GO

CREATE PROCEDURE usp_UpdateABookLastVerified
	@ABookUniqueCode int,
	@ABookLastVerified datetime
AS
SET NOCOUNT ON
UPDATE tblAddressBook SET ABookLastVerified = @ABookLastVerified WHERE ABookUniqueCode = @ABookUniqueCode
GO

-- Merging a duplicate into the main contact: whatever points at the duplicate points at the main contact, and the
-- duplicate is marked deleted.
CREATE PROCEDURE usp_ReplaceContactInformation
	@MainABookUniqueCode int,
	@ABookUniqueCode int
AS
SET NOCOUNT ON
IF @MainABookUniqueCode = @ABookUniqueCode RETURN
UPDATE tblPropertyRelatedContacts SET ABookUC_FK = @MainABookUniqueCode WHERE ABookUC_FK = @ABookUniqueCode
UPDATE tblProperty SET PropertyMainContactABookUC_FK = @MainABookUniqueCode WHERE PropertyMainContactABookUC_FK = @ABookUniqueCode
UPDATE tblProperty SET PropertyOwningEntityABookUC_FK = @MainABookUniqueCode WHERE PropertyOwningEntityABookUC_FK = @ABookUniqueCode
UPDATE tblDealRelatedContacts SET DealRelatedContactsABookUC_FK = @MainABookUniqueCode WHERE DealRelatedContactsABookUC_FK = @ABookUniqueCode
UPDATE tblAppointmentRelatedContacts SET ABookUC_FK = @MainABookUniqueCode WHERE ABookUC_FK = @ABookUniqueCode
UPDATE tblToDoItemRelatedContacts SET ABookUC_FK = @MainABookUniqueCode WHERE ABookUC_FK = @ABookUniqueCode
UPDATE tblEntityMembers SET MemberABookUC_FK = @MainABookUniqueCode WHERE MemberABookUC_FK = @ABookUniqueCode
UPDATE tblCompanyContacts SET ContactABookUC_FK = @MainABookUniqueCode WHERE ContactABookUC_FK = @ABookUniqueCode
UPDATE tblAddressBook SET ABookMainContactUC_FK = @MainABookUniqueCode WHERE ABookMainContactUC_FK = @ABookUniqueCode
UPDATE tblABookActivity SET ABActivityABookUC_FK = @MainABookUniqueCode WHERE ABActivityABookUC_FK = @ABookUniqueCode
UPDATE tblABookActionPlan SET ABookActionPlanABookUC_FK = @MainABookUniqueCode WHERE ABookActionPlanABookUC_FK = @ABookUniqueCode
UPDATE tblABookProfile SET ABookUC_FK = @MainABookUniqueCode WHERE ABookUC_FK = @ABookUniqueCode
UPDATE tblLeads SET LeadABookUC_FK = @MainABookUniqueCode WHERE LeadABookUC_FK = @ABookUniqueCode
UPDATE tblAddressBook SET ABookDeleted = 1 WHERE ABookUniqueCode = @ABookUniqueCode
DELETE FROM tblABookRelatedUsers WHERE ABookUC_FK = @ABookUniqueCode
GO

-- The contacts that share their file-as name, their first and last name or their e-mail with another contact, in the
-- columns of the duplicate list's searches: Duplicate and Main are for the user to tick, Owner is the contact's owning
-- user, Hidden_UserUC marks a contact that is a user's own entry; those that share a file-as name follow each other.
CREATE PROCEDURE usp_DuplicateContactScan
AS
SELECT AB.ABookUniqueCode AS Hidden_ABookUniqueCode,
	CAST(0 AS bit) AS [Duplicate],
	CAST(0 AS bit) AS [Main],
	ET.ABookEntityTypeName AS [Type],
	AB.ABookFirstName AS [First Name],
	AB.ABookLastName AS [Last Name],
	AB.ABookCompanyName AS [Company Name],
	AB.ABookEnterDTStamp AS [Date Entered],
	(SELECT TOP 1 RU.UserID_FK FROM tblABookRelatedUsers RU WHERE RU.ABookUC_FK = AB.ABookUniqueCode AND RU.UserIsOwner = 1) AS [Owner],
	(SELECT TOP 1 US.ABookUniqueCode_FK FROM tblUserSecurity US WHERE US.ABookUniqueCode_FK = AB.ABookUniqueCode) AS Hidden_UserUC
FROM tblAddressBook AB
LEFT JOIN tblABookEntityType ET ON ET.ABookEntityTypeUC = AB.ABookEntityTypeUC_FK
WHERE ISNULL(AB.ABookDeleted, 0) = 0
	AND EXISTS (SELECT * FROM tblAddressBook D WHERE ISNULL(D.ABookDeleted, 0) = 0 AND D.ABookUniqueCode <> AB.ABookUniqueCode
		AND ((ISNULL(AB.ABookFileAs, '') <> '' AND D.ABookFileAs = AB.ABookFileAs)
			OR (ISNULL(AB.ABookFirstName, '') <> '' AND ISNULL(AB.ABookLastName, '') <> '' AND D.ABookFirstName = AB.ABookFirstName AND D.ABookLastName = AB.ABookLastName)
			OR (ISNULL(AB.Email1, '') <> '' AND D.Email1 = AB.Email1)))
ORDER BY AB.ABookFileAs, AB.ABookEnterDTStamp
GO

CREATE PROCEDURE usp_GetContactLocations
	@ABookUniqueCode int
AS
SELECT L.*, LT.ABookLocationTypeDescription
FROM tblABookLocation L
LEFT JOIN tblABookLocationType LT ON LT.ABookLocationTypeUC = L.ABookLocationTypeUC_FK
WHERE L.ABookUniqueCode_FK = @ABookUniqueCode
ORDER BY L.ABookLocationDefault DESC, L.ABookLocationUC
GO

CREATE PROCEDURE usp_AddContactLocation
	@ABookLocationUC int,
	@ABookUniqueCode_FK int,
	@ABookLocationTypeUC_FK varchar(50),
	@ABookLocationAddress1 varchar(255),
	@ABookLocationAddress2 varchar(255),
	@ABookLocationCity varchar(100),
	@ABookLocationState varchar(50),
	@ABookLocationZipCode varchar(20),
	@ABookLocationDefault bit,
	@ABookLocationWho varchar(100),
	@ABookLocationDTStamp datetime
AS
SET NOCOUNT ON
IF @ABookLocationDefault = 1
	UPDATE tblABookLocation SET ABookLocationDefault = 0 WHERE ABookUniqueCode_FK = @ABookUniqueCode_FK
INSERT INTO tblABookLocation (ABookLocationUC, ABookUniqueCode_FK, ABookLocationTypeUC_FK, ABookLocationAddress1, ABookLocationAddress2,
	ABookLocationCity, ABookLocationState, ABookLocationZipCode, ABookLocationDefault, ABookLocationWho, ABookLocationDTStamp,
	ABookLocationWhoEntered, ABookLocationEnterDTStamp)
VALUES (@ABookLocationUC, @ABookUniqueCode_FK, @ABookLocationTypeUC_FK, @ABookLocationAddress1, @ABookLocationAddress2,
	@ABookLocationCity, @ABookLocationState, @ABookLocationZipCode, @ABookLocationDefault, @ABookLocationWho, @ABookLocationDTStamp,
	@ABookLocationWho, @ABookLocationDTStamp)
GO

CREATE PROCEDURE usp_UpdateContactLocation
	@ABookLocationUC int,
	@ABookUniqueCode_FK int,
	@ABookLocationTypeUC_FK varchar(50),
	@ABookLocationAddress1 varchar(255),
	@ABookLocationAddress2 varchar(255),
	@ABookLocationCity varchar(100),
	@ABookLocationState varchar(50),
	@ABookLocationZipCode varchar(20),
	@ABookLocationDefault bit,
	@ABookLocationWho varchar(100),
	@ABookLocationDTStamp datetime
AS
SET NOCOUNT ON
IF @ABookLocationDefault = 1
	UPDATE tblABookLocation SET ABookLocationDefault = 0 WHERE ABookUniqueCode_FK = @ABookUniqueCode_FK AND ABookLocationUC <> @ABookLocationUC
UPDATE tblABookLocation SET
	ABookUniqueCode_FK = @ABookUniqueCode_FK,
	ABookLocationTypeUC_FK = @ABookLocationTypeUC_FK,
	ABookLocationAddress1 = @ABookLocationAddress1,
	ABookLocationAddress2 = @ABookLocationAddress2,
	ABookLocationCity = @ABookLocationCity,
	ABookLocationState = @ABookLocationState,
	ABookLocationZipCode = @ABookLocationZipCode,
	ABookLocationDefault = @ABookLocationDefault,
	ABookLocationWho = @ABookLocationWho,
	ABookLocationDTStamp = @ABookLocationDTStamp,
	ABookLocationWhoEdit = @ABookLocationWho,
	ABookLocationEditDTStamp = @ABookLocationDTStamp
WHERE ABookLocationUC = @ABookLocationUC
GO

CREATE PROCEDURE usp_GetABookEntryTypes
AS
SELECT * FROM tblABookEntryType ORDER BY ABookEntryTypeDescription
GO

CREATE PROCEDURE usp_GetABookEntryTypesOnContact
	@ABookUniqueCode int
AS
SELECT ET.* FROM tblABookEntryTypeDetail D
INNER JOIN tblABookEntryType ET ON ET.ABookEntryTypeUC = D.ABookEntryTypeUC_FK
WHERE D.ABookUniqueCode_FK = @ABookUniqueCode
ORDER BY ET.ABookEntryTypeDescription
GO

CREATE PROCEDURE usp_DeleteABookEntryTypeDetail
	@ABookUniqueCode_FK int
AS
SET NOCOUNT ON
DELETE FROM tblABookEntryTypeDetail WHERE ABookUniqueCode_FK = @ABookUniqueCode_FK
GO

CREATE PROCEDURE usp_AddABookEntryTypeDetail
	@ABookUniqueCode_FK int,
	@ABookEntryTypeUC_FK varchar(50)
AS
SET NOCOUNT ON
INSERT INTO tblABookEntryTypeDetail (ABookUniqueCode_FK, ABookEntryTypeUC_FK) VALUES (@ABookUniqueCode_FK, @ABookEntryTypeUC_FK)
GO

-- A person's companies and a company's contacts (tblCompanyContacts): the pairs either side names, a side's pairs
-- cleared (the other side given as NULL), one pair added.
CREATE PROCEDURE usp_GetCompanyContacts
	@ABookUniqueCode int
AS
SELECT ContactABookUC_FK, CompanyABookUC_FK FROM tblCompanyContacts WHERE ContactABookUC_FK = @ABookUniqueCode OR CompanyABookUC_FK = @ABookUniqueCode
GO

CREATE PROCEDURE usp_DeleteCompanyContacts
	@ContactABookUC_FK int = NULL,
	@CompanyABookUC_FK int = NULL
AS
SET NOCOUNT ON
DELETE FROM tblCompanyContacts WHERE ContactABookUC_FK = @ContactABookUC_FK OR CompanyABookUC_FK = @CompanyABookUC_FK
GO

CREATE PROCEDURE usp_AddCompanyContact
	@ContactABookUC_FK int,
	@CompanyABookUC_FK int
AS
SET NOCOUNT ON
INSERT INTO tblCompanyContacts (ContactABookUC_FK, CompanyABookUC_FK) VALUES (@ContactABookUC_FK, @CompanyABookUC_FK)
GO

-- Every location type (the contact's code is taken and does not filter).
CREATE PROCEDURE usp_GetABookLocationTypes
	@ABookUniqueCode int = NULL
AS
SELECT * FROM tblABookLocationType ORDER BY ABookLocationTypeDescription
GO

-- A user becomes an owner or a watcher of the contact; an owner stays an owner.
CREATE PROCEDURE usp_AddToMyContacts
	@ABookUC_FK int,
	@UserID_FK varchar(100),
	@UserIsOwner bit = 0
AS
SET NOCOUNT ON
IF EXISTS (SELECT * FROM tblABookRelatedUsers WHERE ABookUC_FK = @ABookUC_FK AND UserID_FK = @UserID_FK)
	UPDATE tblABookRelatedUsers SET Deleted = 0, UserIsOwner = CASE WHEN UserIsOwner = 1 OR @UserIsOwner = 1 THEN 1 ELSE 0 END
	WHERE ABookUC_FK = @ABookUC_FK AND UserID_FK = @UserID_FK
ELSE
	INSERT INTO tblABookRelatedUsers (ABookUC_FK, UserID_FK, UserIsOwner, Deleted) VALUES (@ABookUC_FK, @UserID_FK, ISNULL(@UserIsOwner, 0), 0)
GO

CREATE PROCEDURE usp_RemoveFromMyContacts
	@ABookUC_FK int,
	@UserID_FK varchar(100)
AS
SET NOCOUNT ON
DELETE FROM tblABookRelatedUsers WHERE ABookUC_FK = @ABookUC_FK AND UserID_FK = @UserID_FK
GO

CREATE PROCEDURE usp_RemoveFromMyContactsForAllUsers
	@ABookUC_FK int,
	@UserID_FK varchar(100) = NULL
AS
SET NOCOUNT ON
DELETE FROM tblABookRelatedUsers WHERE ABookUC_FK = @ABookUC_FK
GO

CREATE PROCEDURE usp_RemoveAllWatchers
	@ABookUC_FK int,
	@UserID_FK varchar(100) = NULL
AS
SET NOCOUNT ON
DELETE FROM tblABookRelatedUsers WHERE ABookUC_FK = @ABookUC_FK AND ISNULL(UserIsOwner, 0) = 0
GO

CREATE PROCEDURE usp_DeleteFromABookRelatedUsers
	@ABookUC_FK int,
	@UserID_FK varchar(100)
AS
SET NOCOUNT ON
DELETE FROM tblABookRelatedUsers WHERE ABookUC_FK = @ABookUC_FK AND UserID_FK = @UserID_FK
GO

CREATE PROCEDURE usp_MakeContactPrivate
	@ABookUC_FK int,
	@UserID_FK varchar(100) = NULL
AS
SET NOCOUNT ON
UPDATE tblAddressBook SET ABookIsPrivate = 1 WHERE ABookUniqueCode = @ABookUC_FK
GO

CREATE PROCEDURE usp_MakeContactPublic
	@ABookUC_FK int,
	@UserID_FK varchar(100) = NULL
AS
SET NOCOUNT ON
UPDATE tblAddressBook SET ABookIsPrivate = 0 WHERE ABookUniqueCode = @ABookUC_FK
GO

-- The user's (comma list of user IDs) tie to the contact, an owner's row first.
CREATE PROCEDURE usp_GetUserContactRelationship
	@ABookUC_FK int,
	@UserIDs varchar(4000) = ''
AS
SELECT ABookUC_FK, UserID_FK, UserIsOwner FROM tblABookRelatedUsers
WHERE ABookUC_FK = @ABookUC_FK AND ISNULL(Deleted, 0) = 0 AND CHARINDEX(',' + UserID_FK + ',', ',' + ISNULL(@UserIDs, '') + ',') > 0
ORDER BY UserIsOwner DESC
GO

-- A row when one of the users may open the contact: it is not private, or they own or watch it.
CREATE PROCEDURE usp_CanUserViewContact
	@ABookUC_FK int,
	@UserIDs varchar(4000) = ''
AS
SELECT AB.ABookUniqueCode FROM tblAddressBook AB
WHERE AB.ABookUniqueCode = @ABookUC_FK
	AND (ISNULL(AB.ABookIsPrivate, 0) = 0
		OR EXISTS (SELECT * FROM tblABookRelatedUsers RU WHERE RU.ABookUC_FK = AB.ABookUniqueCode AND ISNULL(RU.Deleted, 0) = 0
			AND CHARINDEX(',' + RU.UserID_FK + ',', ',' + ISNULL(@UserIDs, '') + ',') > 0))
GO

CREATE PROCEDURE usp_GetContactOwnerAndWatchers
	@ABookUC_FK int,
	@UserIDs varchar(4000) = NULL
AS
SELECT UserID_FK, UserIsOwner FROM tblABookRelatedUsers
WHERE ABookUC_FK = @ABookUC_FK AND ISNULL(Deleted, 0) = 0
ORDER BY UserIsOwner DESC, UserID_FK
GO

CREATE PROCEDURE usp_AddABookActivity
	@ABActivityUC int,
	@ABActivityTypeUC_FK int,
	@ABActivityABookUC_FK int,
	@ABActivityNotes varchar(8000),
	@ABActivityDateTimeEntered datetime,
	@ABActivityWhoEnteredUserLogin_FK varchar(100)
AS
SET NOCOUNT ON
INSERT INTO tblABookActivity (ABActivityUC, ABActivityTypeUC_FK, ABActivityABookUC_FK, ABActivityNotes, ABActivityDateTimeEntered, ABActivityWhoEnteredUserLogin_FK)
VALUES (@ABActivityUC, @ABActivityTypeUC_FK, @ABActivityABookUC_FK, @ABActivityNotes, @ABActivityDateTimeEntered, @ABActivityWhoEnteredUserLogin_FK)
GO

CREATE PROCEDURE usp_UpdateABookActivity
	@ABActivityUC int,
	@ABActivityTypeUC_FK int,
	@ABActivityABookUC_FK int,
	@ABActivityNotes varchar(8000),
	@ABActivityDateTimeEntered datetime,
	@ABActivityWhoEnteredUserLogin_FK varchar(100)
AS
SET NOCOUNT ON
UPDATE tblABookActivity SET
	ABActivityTypeUC_FK = @ABActivityTypeUC_FK,
	ABActivityABookUC_FK = @ABActivityABookUC_FK,
	ABActivityNotes = @ABActivityNotes,
	ABActivityDateTimeEntered = @ABActivityDateTimeEntered,
	ABActivityWhoEnteredUserLogin_FK = @ABActivityWhoEnteredUserLogin_FK
WHERE ABActivityUC = @ABActivityUC
GO

CREATE PROCEDURE usp_GetABookActivity
	@ABActivityUC int
AS
SELECT A.ABActivityUC, A.ABActivityTypeUC_FK, A.ABActivityABookUC_FK, A.ABActivityNotes, A.ABActivityDateTimeEntered,
	A.ABActivityWhoEnteredUserLogin_FK, T.ActivityTypeDescription AS ABActivityType
FROM tblABookActivity A
LEFT JOIN tblActivityTypes T ON T.ActivityTypeUC = A.ABActivityTypeUC_FK
WHERE A.ABActivityUC = @ABActivityUC
GO

-- The contact's activities, the latest first, with the grid's User and Comments columns.
CREATE PROCEDURE usp_GetABookActivityList
	@ABookUniqueCode int
AS
SELECT A.ABActivityUC AS Hidden_UC,
	T.ActivityTypeDescription AS ABActivityType,
	A.ABActivityDateTimeEntered,
	A.ABActivityWhoEnteredUserLogin_FK AS [User],
	A.ABActivityNotes AS [Comments],
	A.ABActivityNotes
FROM tblABookActivity A
LEFT JOIN tblActivityTypes T ON T.ActivityTypeUC = A.ABActivityTypeUC_FK
WHERE A.ABActivityABookUC_FK = @ABookUniqueCode
ORDER BY A.ABActivityDateTimeEntered DESC, A.ABActivityUC DESC
GO

CREATE PROCEDURE usp_GetZipCodes
AS
SELECT * FROM tblZipList ORDER BY ZipListZip, ZipListCity
GO
