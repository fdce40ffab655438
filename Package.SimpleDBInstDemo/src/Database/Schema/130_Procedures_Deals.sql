-- The stored procedures of deals: the pooled deal row (tblDeal) with its related contacts, salespeople, approvals and
-- status history; brokerage deals and their bids, financing deals and their quotes, leasing deals and their offers
-- (each with its change history); commissions and their splits; and the property's closing costs, additional income,
-- expenses (by year), rent roll and financials. Each is written from its callers in 015 ZallaLix (SYSATRADeal*,
-- Commissions, SYSATRAClosingCosts, SYSATRAAddIncome, SYSATRAExpenses, SYSATRARentRoll, SYSATRAStatusHistory,
-- SYSATRAPropertyFinancial), 012 SRBusinessLogic and 011 TalneVio: the parameters they pass, the columns they read.
-- Keys are handed out by the program (GetNextUniqueCode) and arrive as parameters. Lists of keys arrive as
-- comma-separated text and are matched with CHARINDEX on ',' + list + ','; a team list holding 0 lets every deal
-- through. Deal types: 1 financing, 2 brokerage, 3 leasing; approval status 3 is approved.

-- Deals ---------------------------------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddDeal
	@DealUC int,
	@PropertyUC_FK int,
	@FileNumber varchar(50),
	@DealName varchar(100),
	@DealType_FK int,
	@Deleted bit,
	@IsPrivate bit,
	@ApprovalStatus int,
	@DealWhoEntered varchar(100)
AS
SET NOCOUNT ON
INSERT INTO tblDeal (DealUC, PropertyUC_FK, FileNumber, DealName, DealType_FK, Deleted, IsPrivate, ApprovalStatus, DealWhoEntered)
VALUES (@DealUC, @PropertyUC_FK, @FileNumber, @DealName, @DealType_FK, @Deleted, @IsPrivate, @ApprovalStatus,
	@DealWhoEntered)
GO

CREATE PROCEDURE usp_UpdateDeal
	@DealUC int,
	@PropertyUC_FK int,
	@FileNumber varchar(50),
	@DealName varchar(100),
	@DealType_FK int,
	@Deleted bit,
	@IsPrivate bit,
	@ApprovalStatus int
AS
SET NOCOUNT ON
UPDATE tblDeal SET
	PropertyUC_FK = @PropertyUC_FK,
	FileNumber = @FileNumber,
	DealName = @DealName,
	DealType_FK = @DealType_FK,
	Deleted = @Deleted,
	IsPrivate = @IsPrivate,
	ApprovalStatus = @ApprovalStatus
WHERE DealUC = @DealUC
GO

CREATE PROCEDURE usp_GetDeal
	@DealUC int
AS
SELECT * FROM tblDeal WHERE DealUC = @DealUC
GO

-- The deal and the rows that belong to it alone (its contacts, salespeople, teams, approvals, status history); the
-- brokerage, financing or leasing row is removed by its own procedure, custom attributes by the caller.
CREATE PROCEDURE usp_DeleteDeal
	@DealUC int
AS
SET NOCOUNT ON
DELETE FROM tblDealRelatedContacts WHERE DealRelatedContactsDealUC_FK = @DealUC
DELETE FROM tblDealRelatedSalespeople WHERE DealRelatedSalespeopleDealUC_FK = @DealUC
DELETE FROM tblDealRelatedTeam WHERE DealUC_FK = @DealUC
DELETE FROM tblDealApproval WHERE DealApprovalDealUC_FK = @DealUC
DELETE FROM tblStatusHistory WHERE StatusHistoryDealUC_FK = @DealUC
DELETE FROM tblDeal WHERE DealUC = @DealUC
GO

-- Marks the deal deleted; the lists leave it out.
CREATE PROCEDURE usp_DeleteDealFake
	@DealUC int
AS
SET NOCOUNT ON
UPDATE tblDeal SET Deleted = 1 WHERE DealUC = @DealUC
GO

-- Archiving sets the archived flag of the deal's financing (1), brokerage (2) or leasing (3) row.
CREATE PROCEDURE usp_ArchiveDeal
	@DealType int,
	@DealUC int
AS
SET NOCOUNT ON
IF @DealType = 1 UPDATE tblDealFinancing SET DealFinancingArchived = 1 WHERE DealFinancingDealUC_FK = @DealUC
IF @DealType = 2 UPDATE tblDealBrokerage SET DealBrokerageArchived = 1 WHERE DealBrokerageDealUC_FK = @DealUC
IF @DealType = 3 UPDATE tblDealLeasing SET DealLeasingArchived = 1 WHERE DealLeasingDealUC_FK = @DealUC
GO

CREATE PROCEDURE usp_UnArchiveDeal
	@DealType int,
	@DealUC int
AS
SET NOCOUNT ON
IF @DealType = 1 UPDATE tblDealFinancing SET DealFinancingArchived = 0 WHERE DealFinancingDealUC_FK = @DealUC
IF @DealType = 2 UPDATE tblDealBrokerage SET DealBrokerageArchived = 0 WHERE DealBrokerageDealUC_FK = @DealUC
IF @DealType = 3 UPDATE tblDealLeasing SET DealLeasingArchived = 0 WHERE DealLeasingDealUC_FK = @DealUC
GO

-- A row when one of the users (address book codes) is a salesperson of the deal and not only a watcher; the caller
-- lets the user edit when any row comes back.
CREATE PROCEDURE usp_CanUserEditDeal
	@UserUCs varchar(1000),
	@DealUC int
AS
SELECT DealRelatedSalespeopleDealUC_FK, DealRelatedSalespeopleABookUniqueCode_FK
FROM tblDealRelatedSalespeople
WHERE DealRelatedSalespeopleDealUC_FK = @DealUC
	AND ISNULL(DealRelatedSalespeopleUserIsOnlyWatcher, 0) = 0
	AND CHARINDEX(',' + CAST(DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + ISNULL(@UserUCs, '') + ',') > 0
GO

-- The deal codes on a property (the caller reads DealUC only).
CREATE PROCEDURE usp_GetDealsOnProperty
	@PropertyUC int
AS
SELECT DealUC FROM tblDeal WHERE PropertyUC_FK = @PropertyUC AND ISNULL(Deleted, 0) = 0 ORDER BY DealUC
GO

-- The deals lists (TalneVioDataSet's usp_GetDealsByType, the transactions grid and its data panel): the deal with
-- its property's name and address, type, main contact, status, date entered, listing price and loan amount.
-- Deleted deals and deals on deleted properties never; archived deals only in the archive lists. @DealType 0 or
-- none: every type; @DealUC: that deal only. @ABookUCs are the user's address book codes: with @MyTransactions only
-- the deals they are salespeople of; without @CanView a private property's deals only when they are salespeople of
-- the deal or the property; without @CanApprove an unapproved brokerage deal on a public property only when they
-- are its salespeople. @UserIDs is taken and does not filter. @TeamString: the deal's teams; 0 lets all through.
CREATE PROCEDURE usp_GetDealsByType_Teams
	@DealType int = 0,
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@TeamString varchar(4000) = '0',
	@DealUC int = 0
AS
SET NOCOUNT ON
SET @ABookUCs = ISNULL(@ABookUCs, '')
SET @TeamString = ISNULL(@TeamString, '0')
SELECT D.DealUC, D.FileNumber, D.DealName, P.PropertyFileAsName AS PropertyName, DT.DealTypeDescription AS DealType,
	COALESCE(DF.DealFinancingDateTimeEntered, DB.DealBrokerageDateTimeEntered, DL.DealLeasingDateTimeEntered) AS [Date Entered],
	(SELECT TOP 1 A.ABookFileAs FROM tblDealRelatedContacts C INNER JOIN tblAddressBook A ON A.ABookUniqueCode = C.DealRelatedContactsABookUC_FK
		WHERE C.DealRelatedContactsDealUC_FK = D.DealUC AND C.DealRelatedContactsIsMain = 1) AS MainContact,
	S.StatusDescription AS Status, D.DealType_FK, D.ApprovalStatus, P.PropertyUC, P.PropertyFileAsName,
	LTRIM(ISNULL(P.PropertyStreetNumber, '') + ' ' + ISNULL(P.PropertyStreetName, '')) AS Address,
	P.PropertyCity, P.PropertyState, P.PropertyZip, P.PropertyLocation, N.Neighborhood, PC.PropertyClassificationType,
	COALESCE(DB.DealBrokerageAskingPrice, DL.DealLeasingPriceMonthly) AS [Listing Price], DF.DealFinancingLoanAmount
FROM tblDeal D
INNER JOIN tblProperty P ON P.PropertyUC = D.PropertyUC_FK
LEFT JOIN tblDealTypes DT ON DT.DealTypeUC = D.DealType_FK
LEFT JOIN tblDealFinancing DF ON DF.DealFinancingDealUC_FK = D.DealUC AND D.DealType_FK = 1
LEFT JOIN tblDealBrokerage DB ON DB.DealBrokerageDealUC_FK = D.DealUC AND D.DealType_FK = 2
LEFT JOIN tblDealLeasing DL ON DL.DealLeasingDealUC_FK = D.DealUC AND D.DealType_FK = 3
LEFT JOIN tblStatus S ON S.StatusUC = COALESCE(DF.DealFinancingStatusUC_FK, DB.DealBrokerageStatusUC_FK, DL.DealLeasingStatusUC_FK)
LEFT JOIN tblNeighborhood N ON N.NeighborhoodUC = P.PropertyNeighborhoodUC_FK
LEFT JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = P.PropertyClassificationUC_FK
WHERE ISNULL(D.Deleted, 0) = 0 AND ISNULL(P.PropertyDeleted, 0) = 0
	AND COALESCE(DF.DealFinancingArchived, DB.DealBrokerageArchived, DL.DealLeasingArchived, 0) = 0
	AND (ISNULL(@DealType, 0) = 0 OR D.DealType_FK = @DealType)
	AND (ISNULL(@DealUC, 0) = 0 OR D.DealUC = @DealUC)
	AND (ISNULL(@MyTransactions, 0) = 0 OR EXISTS (SELECT * FROM tblDealRelatedSalespeople DS WHERE DS.DealRelatedSalespeopleDealUC_FK = D.DealUC
		AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0))
	AND (ISNULL(@CanView, 0) = 1 OR ISNULL(P.PropertyPrivate, 0) = 0
		OR EXISTS (SELECT * FROM tblDealRelatedSalespeople DS WHERE DS.DealRelatedSalespeopleDealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0)
		OR EXISTS (SELECT * FROM tblPropertyRelatedSalespeople PS WHERE PS.PropertyRelatedSalespeoplePropertyUC_FK = P.PropertyUC
			AND CHARINDEX(',' + CAST(PS.PropertyRelatedSalespeopleABookUC_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0))
	AND (ISNULL(@CanApprove, 0) = 1 OR D.ApprovalStatus = 3 OR ISNULL(P.PropertyPrivate, 0) = 1 OR D.DealType_FK IN (1, 3)
		OR EXISTS (SELECT * FROM tblDealRelatedSalespeople DS WHERE DS.DealRelatedSalespeopleDealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0))
	AND (CHARINDEX(',0,', ',' + @TeamString + ',') > 0
		OR EXISTS (SELECT * FROM tblDealRelatedTeam RT WHERE RT.DealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(RT.TeamUC_FK AS varchar(20)) + ',', ',' + @TeamString + ',') > 0))
ORDER BY D.DealName
GO

-- The same list without teams.
CREATE PROCEDURE usp_GetDealsByType
	@DealType int = 0,
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@DealUC int = 0
AS
EXEC usp_GetDealsByType_Teams @DealType = @DealType, @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions, @UserIDs = @UserIDs,
	@CanView = @CanView, @CanApprove = @CanApprove, @TeamString = '0', @DealUC = @DealUC
GO

-- The archived deals, with the columns and filters of the deals list.
CREATE PROCEDURE usp_GetDealArchiveListByType_Teams
	@DealType int = 0,
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@TeamString varchar(4000) = '0'
AS
SET NOCOUNT ON
SET @ABookUCs = ISNULL(@ABookUCs, '')
SET @TeamString = ISNULL(@TeamString, '0')
SELECT D.DealUC, D.FileNumber, D.DealName, P.PropertyFileAsName AS PropertyName, DT.DealTypeDescription AS DealType,
	COALESCE(DF.DealFinancingDateTimeEntered, DB.DealBrokerageDateTimeEntered, DL.DealLeasingDateTimeEntered) AS [Date Entered],
	(SELECT TOP 1 A.ABookFileAs FROM tblDealRelatedContacts C INNER JOIN tblAddressBook A ON A.ABookUniqueCode = C.DealRelatedContactsABookUC_FK
		WHERE C.DealRelatedContactsDealUC_FK = D.DealUC AND C.DealRelatedContactsIsMain = 1) AS MainContact,
	S.StatusDescription AS Status, D.DealType_FK, D.ApprovalStatus, P.PropertyUC, P.PropertyFileAsName,
	LTRIM(ISNULL(P.PropertyStreetNumber, '') + ' ' + ISNULL(P.PropertyStreetName, '')) AS Address,
	P.PropertyCity, P.PropertyState, P.PropertyZip, P.PropertyLocation, N.Neighborhood, PC.PropertyClassificationType,
	COALESCE(DB.DealBrokerageAskingPrice, DL.DealLeasingPriceMonthly) AS [Listing Price], DF.DealFinancingLoanAmount
FROM tblDeal D
INNER JOIN tblProperty P ON P.PropertyUC = D.PropertyUC_FK
LEFT JOIN tblDealTypes DT ON DT.DealTypeUC = D.DealType_FK
LEFT JOIN tblDealFinancing DF ON DF.DealFinancingDealUC_FK = D.DealUC AND D.DealType_FK = 1
LEFT JOIN tblDealBrokerage DB ON DB.DealBrokerageDealUC_FK = D.DealUC AND D.DealType_FK = 2
LEFT JOIN tblDealLeasing DL ON DL.DealLeasingDealUC_FK = D.DealUC AND D.DealType_FK = 3
LEFT JOIN tblStatus S ON S.StatusUC = COALESCE(DF.DealFinancingStatusUC_FK, DB.DealBrokerageStatusUC_FK, DL.DealLeasingStatusUC_FK)
LEFT JOIN tblNeighborhood N ON N.NeighborhoodUC = P.PropertyNeighborhoodUC_FK
LEFT JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = P.PropertyClassificationUC_FK
WHERE ISNULL(D.Deleted, 0) = 0 AND ISNULL(P.PropertyDeleted, 0) = 0
	AND COALESCE(DF.DealFinancingArchived, DB.DealBrokerageArchived, DL.DealLeasingArchived, 0) = 1
	AND (ISNULL(@DealType, 0) = 0 OR D.DealType_FK = @DealType)
	AND (ISNULL(@MyTransactions, 0) = 0 OR EXISTS (SELECT * FROM tblDealRelatedSalespeople DS WHERE DS.DealRelatedSalespeopleDealUC_FK = D.DealUC
		AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0))
	AND (ISNULL(@CanView, 0) = 1 OR ISNULL(P.PropertyPrivate, 0) = 0
		OR EXISTS (SELECT * FROM tblDealRelatedSalespeople DS WHERE DS.DealRelatedSalespeopleDealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0)
		OR EXISTS (SELECT * FROM tblPropertyRelatedSalespeople PS WHERE PS.PropertyRelatedSalespeoplePropertyUC_FK = P.PropertyUC
			AND CHARINDEX(',' + CAST(PS.PropertyRelatedSalespeopleABookUC_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0))
	AND (ISNULL(@CanApprove, 0) = 1 OR D.ApprovalStatus = 3 OR ISNULL(P.PropertyPrivate, 0) = 1 OR D.DealType_FK IN (1, 3)
		OR EXISTS (SELECT * FROM tblDealRelatedSalespeople DS WHERE DS.DealRelatedSalespeopleDealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0))
	AND (CHARINDEX(',0,', ',' + @TeamString + ',') > 0
		OR EXISTS (SELECT * FROM tblDealRelatedTeam RT WHERE RT.DealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(RT.TeamUC_FK AS varchar(20)) + ',', ',' + @TeamString + ',') > 0))
ORDER BY D.DealName
GO

CREATE PROCEDURE usp_GetDealArchiveListByType
	@DealType int = 0,
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1
AS
EXEC usp_GetDealArchiveListByType_Teams @DealType = @DealType, @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions,
	@UserIDs = @UserIDs, @CanView = @CanView, @CanApprove = @CanApprove, @TeamString = '0'
GO

-- The deals on one property (none given: every property), in the deals list's shape (the caller renames the table
-- to usp_GetDealsByType). @UserIDs '' : all; else (the user's address book codes) a private property's deals only
-- where they are salespeople of the deal or the property.
CREATE PROCEDURE usp_GetDealsByProperty
	@PropertyUC int = NULL,
	@UserIDs varchar(4000) = ''
AS
SET NOCOUNT ON
SET @UserIDs = ISNULL(@UserIDs, '')
SELECT D.DealUC, D.FileNumber, D.DealName, P.PropertyFileAsName AS PropertyName, DT.DealTypeDescription AS DealType,
	COALESCE(DF.DealFinancingDateTimeEntered, DB.DealBrokerageDateTimeEntered, DL.DealLeasingDateTimeEntered) AS [Date Entered],
	(SELECT TOP 1 A.ABookFileAs FROM tblDealRelatedContacts C INNER JOIN tblAddressBook A ON A.ABookUniqueCode = C.DealRelatedContactsABookUC_FK
		WHERE C.DealRelatedContactsDealUC_FK = D.DealUC AND C.DealRelatedContactsIsMain = 1) AS MainContact,
	S.StatusDescription AS Status, D.DealType_FK, D.ApprovalStatus, P.PropertyUC, P.PropertyFileAsName,
	LTRIM(ISNULL(P.PropertyStreetNumber, '') + ' ' + ISNULL(P.PropertyStreetName, '')) AS Address,
	P.PropertyCity, P.PropertyState, P.PropertyZip, P.PropertyLocation, N.Neighborhood, PC.PropertyClassificationType,
	COALESCE(DB.DealBrokerageAskingPrice, DL.DealLeasingPriceMonthly) AS [Listing Price], DF.DealFinancingLoanAmount
FROM tblDeal D
INNER JOIN tblProperty P ON P.PropertyUC = D.PropertyUC_FK
LEFT JOIN tblDealTypes DT ON DT.DealTypeUC = D.DealType_FK
LEFT JOIN tblDealFinancing DF ON DF.DealFinancingDealUC_FK = D.DealUC AND D.DealType_FK = 1
LEFT JOIN tblDealBrokerage DB ON DB.DealBrokerageDealUC_FK = D.DealUC AND D.DealType_FK = 2
LEFT JOIN tblDealLeasing DL ON DL.DealLeasingDealUC_FK = D.DealUC AND D.DealType_FK = 3
LEFT JOIN tblStatus S ON S.StatusUC = COALESCE(DF.DealFinancingStatusUC_FK, DB.DealBrokerageStatusUC_FK, DL.DealLeasingStatusUC_FK)
LEFT JOIN tblNeighborhood N ON N.NeighborhoodUC = P.PropertyNeighborhoodUC_FK
LEFT JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = P.PropertyClassificationUC_FK
WHERE ISNULL(D.Deleted, 0) = 0
	AND (@PropertyUC IS NULL OR D.PropertyUC_FK = @PropertyUC)
	AND (@UserIDs = '' OR ISNULL(P.PropertyPrivate, 0) = 0
		OR EXISTS (SELECT * FROM tblDealRelatedSalespeople DS WHERE DS.DealRelatedSalespeopleDealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @UserIDs + ',') > 0)
		OR EXISTS (SELECT * FROM tblPropertyRelatedSalespeople PS WHERE PS.PropertyRelatedSalespeoplePropertyUC_FK = P.PropertyUC
			AND CHARINDEX(',' + CAST(PS.PropertyRelatedSalespeopleABookUC_FK AS varchar(20)) + ',', ',' + @UserIDs + ',') > 0))
ORDER BY D.DealName
GO

-- The property list without teams: the teams list (property procedures) with every team let through.
CREATE PROCEDURE usp_GetPropertyList_ByClassification
	@PropertyClassificationUC int = NULL,
	@ABookUCs varchar(1000) = NULL,
	@MyProperties bit = 0,
	@UserIDs varchar(4000) = NULL,
	@CanView bit = 0,
	@CanApprove bit = 0,
	@ShowUnits bit = 0,
	@PropertyUC int = NULL
AS
EXEC usp_GetPropertyList_ByClassification_Teams @PropertyClassificationUC = @PropertyClassificationUC, @ABookUCs = @ABookUCs,
	@MyProperties = @MyProperties, @UserIDs = @UserIDs, @CanView = @CanView, @CanApprove = @CanApprove, @ShowUnits = @ShowUnits,
	@TeamString = '0', @PropertyUC = @PropertyUC
GO

-- Brokerage deals waiting for approval (approval status other than 3) on public properties, or on private ones with
-- @CanView or where the users (@ABookUCs) are salespeople; the teams form takes the deal's teams (0: all).
CREATE PROCEDURE usp_GetUnapprovedDeals_Team
	@ABookUCs nvarchar(4000) = '',
	@CanView bit = 0,
	@TeamString nvarchar(4000) = '0'
AS
SET NOCOUNT ON
SET @ABookUCs = ISNULL(@ABookUCs, '')
SET @TeamString = ISNULL(@TeamString, '0')
SELECT D.DealUC, D.FileNumber, D.DealName, D.ApprovalStatus, DB.DealBrokerageUC, DB.DealBrokerageAskingPrice,
	DB.DealBrokerageDateTimeEntered, DB.DealBrokerageWhoEnteredUserLogin_FK, P.PropertyUC, P.PropertyFileAsName
FROM tblDeal D
INNER JOIN tblDealBrokerage DB ON DB.DealBrokerageDealUC_FK = D.DealUC
INNER JOIN tblProperty P ON P.PropertyUC = D.PropertyUC_FK
WHERE D.DealType_FK = 2 AND ISNULL(D.Deleted, 0) = 0 AND ISNULL(P.PropertyDeleted, 0) = 0
	AND ISNULL(DB.DealBrokerageArchived, 0) = 0 AND ISNULL(D.ApprovalStatus, 0) <> 3
	AND (ISNULL(P.PropertyPrivate, 0) = 0 OR ISNULL(@CanView, 0) = 1
		OR EXISTS (SELECT * FROM tblDealRelatedSalespeople DS WHERE DS.DealRelatedSalespeopleDealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0))
	AND (CHARINDEX(',0,', ',' + @TeamString + ',') > 0
		OR EXISTS (SELECT * FROM tblDealRelatedTeam RT WHERE RT.DealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(RT.TeamUC_FK AS varchar(20)) + ',', ',' + @TeamString + ',') > 0))
ORDER BY D.DealName
GO

CREATE PROCEDURE usp_GetUnapprovedDeals
	@ABookUCs nvarchar(4000) = '',
	@CanView bit = 0
AS
EXEC usp_GetUnapprovedDeals_Team @ABookUCs = @ABookUCs, @CanView = @CanView, @TeamString = '0'
GO

-- Approvals and status history --------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddDealApproval
	@DealApprovalUC int,
	@DealApprovalDealUC_FK int,
	@DealApprovalStatusUC_FK int,
	@DealApprovalABookUC_FK int,
	@DealApprovalDateTime datetime,
	@DealApprovalNotes nvarchar(4000)
AS
SET NOCOUNT ON
INSERT INTO tblDealApproval (DealApprovalUC, DealApprovalDealUC_FK, DealApprovalStatusUC_FK, DealApprovalABookUC_FK, DealApprovalDateTime,
	DealApprovalNotes)
VALUES (@DealApprovalUC, @DealApprovalDealUC_FK, @DealApprovalStatusUC_FK, @DealApprovalABookUC_FK,
	@DealApprovalDateTime, @DealApprovalNotes)
GO

-- The status of the deal's latest approval entry (first column).
CREATE PROCEDURE usp_GetLatestDealApprovalStatus
	@dealuc int
AS
SELECT TOP 1 DealApprovalStatusUC_FK FROM tblDealApproval WHERE DealApprovalDealUC_FK = @dealuc
ORDER BY DealApprovalDateTime DESC, DealApprovalUC DESC
GO

CREATE PROCEDURE usp_AddStatusHistoryEntry
	@StatusHistoryUC int,
	@StatusHistoryStatusUC_FK int,
	@StatusHistoryDealUC_FK int,
	@StatusHistoryDateTimeEntered datetime,
	@StatusHistoryWhoEnteredLogin_FK varchar(50)
AS
SET NOCOUNT ON
INSERT INTO tblStatusHistory (StatusHistoryUC, StatusHistoryStatusUC_FK, StatusHistoryDealUC_FK, StatusHistoryDateTimeEntered,
	StatusHistoryWhoEnteredLogin_FK)
VALUES (@StatusHistoryUC, @StatusHistoryStatusUC_FK, @StatusHistoryDealUC_FK, @StatusHistoryDateTimeEntered,
	@StatusHistoryWhoEnteredLogin_FK)
GO

CREATE PROCEDURE usp_DeleteStatusHistoryEntry
	@StatusHistoryUC int
AS
SET NOCOUNT ON
DELETE FROM tblStatusHistory WHERE StatusHistoryUC = @StatusHistoryUC
GO

CREATE PROCEDURE usp_DeleteStatusHistoryEntries
	@DealUC int
AS
SET NOCOUNT ON
DELETE FROM tblStatusHistory WHERE StatusHistoryDealUC_FK = @DealUC
GO

CREATE PROCEDURE usp_GetStatusHistoryByDeal
	@DealUC int
AS
SELECT * FROM tblStatusHistory WHERE StatusHistoryDealUC_FK = @DealUC ORDER BY StatusHistoryDateTimeEntered, StatusHistoryUC
GO

CREATE PROCEDURE usp_GetStatusHistoryEntry
	@StatusHistoryUC int
AS
SELECT * FROM tblStatusHistory WHERE StatusHistoryUC = @StatusHistoryUC
GO

-- Related contacts and salespeople of a deal ----------------------------------------------------------------

CREATE PROCEDURE usp_AddDealRelatedContact
	@DealRelatedContactsDealUC_FK int,
	@DealRelatedContactsABookUC_FK int,
	@DealRelatedContactsDescription varchar(100),
	@DealRelatedContactsDescription_FK int,
	@DealRelatedContactsIsMain bit
AS
SET NOCOUNT ON
INSERT INTO tblDealRelatedContacts (DealRelatedContactsDealUC_FK, DealRelatedContactsABookUC_FK, DealRelatedContactsDescription,
	DealRelatedContactsDescription_FK, DealRelatedContactsIsMain)
VALUES (@DealRelatedContactsDealUC_FK, @DealRelatedContactsABookUC_FK, @DealRelatedContactsDescription,
	@DealRelatedContactsDescription_FK, @DealRelatedContactsIsMain)
GO

CREATE PROCEDURE usp_DeleteDealRelatedContacts
	@DealRelatedContactsDealUC_FK int
AS
SET NOCOUNT ON
DELETE FROM tblDealRelatedContacts WHERE DealRelatedContactsDealUC_FK = @DealRelatedContactsDealUC_FK
GO

CREATE PROCEDURE usp_GetRelatedContactsOnDeal
	@DealUC int
AS
SELECT * FROM tblDealRelatedContacts WHERE DealRelatedContactsDealUC_FK = @DealUC
GO

-- The deal's main contact (address book code) as MainContact.
CREATE PROCEDURE usp_GetDealMainContact
	@DealUC int
AS
SELECT TOP 1 DealRelatedContactsABookUC_FK AS MainContact FROM tblDealRelatedContacts
WHERE DealRelatedContactsDealUC_FK = @DealUC AND DealRelatedContactsIsMain = 1
GO

-- The salesperson's code is kept under both names the program reads it by (ABookUniqueCode_FK, ABookUC_FK).
CREATE PROCEDURE usp_AddDealRelatedSalespeople
	@DealRelatedSalespeopleDealUC_FK int,
	@DealRelatedSalespeopleABookUniqueCode_FK int,
	@DealRelatedSalespeopleSalespeopleTypeUC_FK int,
	@DealRelatedSalespeopleUserIsOnlyWatcher bit
AS
SET NOCOUNT ON
INSERT INTO tblDealRelatedSalespeople (DealRelatedSalespeopleDealUC_FK, DealRelatedSalespeopleABookUniqueCode_FK,
	DealRelatedSalespeopleSalespeopleTypeUC_FK, DealRelatedSalespeopleUserIsOnlyWatcher,
	DealRelatedSalespeopleABookUC_FK)
VALUES (@DealRelatedSalespeopleDealUC_FK, @DealRelatedSalespeopleABookUniqueCode_FK,
	@DealRelatedSalespeopleSalespeopleTypeUC_FK, @DealRelatedSalespeopleUserIsOnlyWatcher,
	@DealRelatedSalespeopleABookUniqueCode_FK)
GO

CREATE PROCEDURE usp_SaveDealRelatedSalespeople
	@DealRelatedSalespeopleDealUC_FK int,
	@DealRelatedSalespeopleABookUniqueCode_FK int,
	@DealRelatedSalespeopleSalespeopleTypeUC_FK int
AS
SET NOCOUNT ON
INSERT INTO tblDealRelatedSalespeople (DealRelatedSalespeopleDealUC_FK, DealRelatedSalespeopleABookUniqueCode_FK,
	DealRelatedSalespeopleABookUC_FK, DealRelatedSalespeopleSalespeopleTypeUC_FK, DealRelatedSalespeopleUserIsOnlyWatcher)
VALUES (@DealRelatedSalespeopleDealUC_FK, @DealRelatedSalespeopleABookUniqueCode_FK, @DealRelatedSalespeopleABookUniqueCode_FK,
	@DealRelatedSalespeopleSalespeopleTypeUC_FK, 0)
GO

-- The deal's salespeople; with @DeleteWatchers 0 the watchers stay.
CREATE PROCEDURE usp_DeleteDealRelatedSalespeople
	@DealRelatedSalespeopleDealUC_FK int,
	@DeleteWatchers bit = 1
AS
SET NOCOUNT ON
DELETE FROM tblDealRelatedSalespeople WHERE DealRelatedSalespeopleDealUC_FK = @DealRelatedSalespeopleDealUC_FK
	AND (ISNULL(@DeleteWatchers, 1) = 1 OR ISNULL(DealRelatedSalespeopleUserIsOnlyWatcher, 0) = 0)
GO

CREATE PROCEDURE usp_DeleteDealRelatedSalespersonIndividual
	@DealRelatedSalespeopleDealUC_FK int,
	@DealRelatedSalespersonABookUniqueCode_FK int
AS
SET NOCOUNT ON
DELETE FROM tblDealRelatedSalespeople WHERE DealRelatedSalespeopleDealUC_FK = @DealRelatedSalespeopleDealUC_FK
	AND DealRelatedSalespeopleABookUniqueCode_FK = @DealRelatedSalespersonABookUniqueCode_FK
GO

CREATE PROCEDURE usp_GetRelatedSalespeopleOnDeal
	@DealUC int
AS
SELECT * FROM tblDealRelatedSalespeople WHERE DealRelatedSalespeopleDealUC_FK = @DealUC
GO

-- The user's row on the deal, if any (the caller reads the watcher flag: owner or watcher).
CREATE PROCEDURE usp_GetUserDealRelationship
	@DealRelatedSalespeopleDealUC_FK int,
	@DealRelatedSalespersonABookUniqueCode_FK int
AS
SELECT * FROM tblDealRelatedSalespeople WHERE DealRelatedSalespeopleDealUC_FK = @DealRelatedSalespeopleDealUC_FK
	AND DealRelatedSalespeopleABookUniqueCode_FK = @DealRelatedSalespersonABookUniqueCode_FK
ORDER BY DealRelatedSalespeopleUserIsOnlyWatcher
GO

-- Brokerage deals and their bids ------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddDealBrokerage
	@DealBrokerageUC int,
	@DealBrokerageDealTypeUC_FK int,
	@DealBrokerageDealCreatorUC_FK int,
	@DealBrokeragePropertyUC_FK int,
	@DealBrokerageExclusiveBrokerUC_FK int,
	@DealBrokerageAskingPrice money,
	@DealBrokerage1031 bit,
	@DealBrokerageNNN bit,
	@DealBrokerageForeclosure bit,
	@DealBrokerageSyndication bit,
	@DealBrokerageDirectOrBrokerage int,
	@DealBrokerageStatusUC_FK int,
	@DealBrokerageArchived bit,
	@DealBrokerageDateTimeEntered datetime,
	@DealBrokerageWhoEnteredUserLogin_FK varchar(50),
	@DealBrokerageDateTimeModified datetime,
	@DealBrokerageWhoModifiedUserLogin_FK varchar(50),
	@DealBrokerageDealUC_FK int,
	@DealBrokerageExpectedClosingDate datetime
AS
SET NOCOUNT ON
INSERT INTO tblDealBrokerage (DealBrokerageUC, DealBrokerageDealTypeUC_FK, DealBrokerageDealCreatorUC_FK, DealBrokeragePropertyUC_FK,
	DealBrokerageExclusiveBrokerUC_FK, DealBrokerageAskingPrice, DealBrokerage1031, DealBrokerageNNN,
	DealBrokerageForeclosure, DealBrokerageSyndication, DealBrokerageDirectOrBrokerage, DealBrokerageStatusUC_FK,
	DealBrokerageArchived, DealBrokerageDateTimeEntered, DealBrokerageWhoEnteredUserLogin_FK,
	DealBrokerageDateTimeModified, DealBrokerageWhoModifiedUserLogin_FK, DealBrokerageDealUC_FK,
	DealBrokerageExpectedClosingDate)
VALUES (@DealBrokerageUC, @DealBrokerageDealTypeUC_FK, @DealBrokerageDealCreatorUC_FK, @DealBrokeragePropertyUC_FK,
	@DealBrokerageExclusiveBrokerUC_FK, @DealBrokerageAskingPrice, @DealBrokerage1031, @DealBrokerageNNN,
	@DealBrokerageForeclosure, @DealBrokerageSyndication, @DealBrokerageDirectOrBrokerage,
	@DealBrokerageStatusUC_FK, @DealBrokerageArchived, @DealBrokerageDateTimeEntered,
	@DealBrokerageWhoEnteredUserLogin_FK, @DealBrokerageDateTimeModified, @DealBrokerageWhoModifiedUserLogin_FK,
	@DealBrokerageDealUC_FK, @DealBrokerageExpectedClosingDate)
GO

CREATE PROCEDURE usp_UpdateDealBrokerage
	@DealBrokerageUC int,
	@DealBrokerageDealTypeUC_FK int,
	@DealBrokerageDealCreatorUC_FK int,
	@DealBrokeragePropertyUC_FK int,
	@DealBrokerageExclusiveBrokerUC_FK int,
	@DealBrokerageAskingPrice money,
	@DealBrokerage1031 bit,
	@DealBrokerageNNN bit,
	@DealBrokerageForeclosure bit,
	@DealBrokerageSyndication bit,
	@DealBrokerageDirectOrBrokerage int,
	@DealBrokerageStatusUC_FK int,
	@DealBrokerageArchived bit,
	@DealBrokerageDateTimeEntered datetime,
	@DealBrokerageWhoEnteredUserLogin_FK varchar(50),
	@DealBrokerageDateTimeModified datetime,
	@DealBrokerageWhoModifiedUserLogin_FK varchar(50),
	@DealBrokerageDealUC_FK int,
	@DealBrokerageExpectedClosingDate datetime
AS
SET NOCOUNT ON
UPDATE tblDealBrokerage SET
	DealBrokerageDealTypeUC_FK = @DealBrokerageDealTypeUC_FK,
	DealBrokerageDealCreatorUC_FK = @DealBrokerageDealCreatorUC_FK,
	DealBrokeragePropertyUC_FK = @DealBrokeragePropertyUC_FK,
	DealBrokerageExclusiveBrokerUC_FK = @DealBrokerageExclusiveBrokerUC_FK,
	DealBrokerageAskingPrice = @DealBrokerageAskingPrice,
	DealBrokerage1031 = @DealBrokerage1031,
	DealBrokerageNNN = @DealBrokerageNNN,
	DealBrokerageForeclosure = @DealBrokerageForeclosure,
	DealBrokerageSyndication = @DealBrokerageSyndication,
	DealBrokerageDirectOrBrokerage = @DealBrokerageDirectOrBrokerage,
	DealBrokerageStatusUC_FK = @DealBrokerageStatusUC_FK,
	DealBrokerageArchived = @DealBrokerageArchived,
	DealBrokerageDateTimeEntered = @DealBrokerageDateTimeEntered,
	DealBrokerageWhoEnteredUserLogin_FK = @DealBrokerageWhoEnteredUserLogin_FK,
	DealBrokerageDateTimeModified = @DealBrokerageDateTimeModified,
	DealBrokerageWhoModifiedUserLogin_FK = @DealBrokerageWhoModifiedUserLogin_FK,
	DealBrokerageDealUC_FK = @DealBrokerageDealUC_FK,
	DealBrokerageExpectedClosingDate = @DealBrokerageExpectedClosingDate
WHERE DealBrokerageUC = @DealBrokerageUC
GO

CREATE PROCEDURE usp_GetDealBrokerage
	@DealBrokerageUC int
AS
SELECT * FROM tblDealBrokerage WHERE DealBrokerageUC = @DealBrokerageUC
GO

CREATE PROCEDURE usp_DeleteDealBrokerage
	@DealBrokerageUC int
AS
SET NOCOUNT ON
DELETE FROM tblDealBrokerage WHERE DealBrokerageUC = @DealBrokerageUC
GO

-- The property's brokerage deals whose pooled deal is not marked deleted.
CREATE PROCEDURE usp_GetDealBrokeragesOnProperty
	@PropertyUC int
AS
SELECT B.* FROM tblDealBrokerage B INNER JOIN tblDeal D ON D.DealUC = B.DealBrokerageDealUC_FK
WHERE B.DealBrokeragePropertyUC_FK = @PropertyUC AND ISNULL(D.Deleted, 0) = 0
ORDER BY B.DealBrokerageUC
GO

CREATE PROCEDURE usp_AddDealBrokerageBid
	@DealBrokerageBidUC int,
	@DealBrokerageBidDealBrokerageUC_FK int,
	@DealBrokerageBidStatusUC_FK int,
	@DealBrokerageBidBrokerUC_FK int,
	@DealBrokerageBidBidderUC_FK int,
	@DealBrokerageBidPrice money,
	@DealBrokerageBidDate datetime,
	@DealBrokerageBidFees varchar(20),
	@DealBrokerageBidComments varchar(8000),
	@DealBrokerageBidDepositRequired varchar(20),
	@DealBrokerageBidDueDiligencePeriod varchar(20),
	@DealBrokerageBidSellerLastPrice money,
	@DealBrokerageBidSellerLastPriceDate datetime,
	@DealBrokerageBidBuyerLastPrice money,
	@DealBrokerageBidBuyerLastPriceDate datetime,
	@DealBrokerageBidInitialDeposit money,
	@DealBrokerageBidSecondDeposit money,
	@DealBrokerageBidClosingDate datetime,
	@DealBrokerageBidClosingDays varchar(20),
	@DealBrokerageBidMortgageContingency money,
	@DealBrokerageBidDateTimeEntered datetime,
	@DealBrokerageBidWhoEnteredUserLogin_FK varchar(50),
	@DealBrokerageBidDateTimeModified datetime,
	@DealBrokerageBidWhoModifiedUserLogin_FK varchar(50),
	@DealBrokerageBidDeleted bit,
	@DealBrokerageBidHasMortgageContingency bit
AS
SET NOCOUNT ON
INSERT INTO tblDealBrokerageBid (DealBrokerageBidUC, DealBrokerageBidDealBrokerageUC_FK, DealBrokerageBidStatusUC_FK,
	DealBrokerageBidBrokerUC_FK, DealBrokerageBidBidderUC_FK, DealBrokerageBidPrice, DealBrokerageBidDate,
	DealBrokerageBidFees, DealBrokerageBidComments, DealBrokerageBidDepositRequired,
	DealBrokerageBidDueDiligencePeriod, DealBrokerageBidSellerLastPrice, DealBrokerageBidSellerLastPriceDate,
	DealBrokerageBidBuyerLastPrice, DealBrokerageBidBuyerLastPriceDate, DealBrokerageBidInitialDeposit,
	DealBrokerageBidSecondDeposit, DealBrokerageBidClosingDate, DealBrokerageBidClosingDays,
	DealBrokerageBidMortgageContingency, DealBrokerageBidDateTimeEntered, DealBrokerageBidWhoEnteredUserLogin_FK,
	DealBrokerageBidDateTimeModified, DealBrokerageBidWhoModifiedUserLogin_FK, DealBrokerageBidDeleted,
	DealBrokerageBidHasMortgageContingency)
VALUES (@DealBrokerageBidUC, @DealBrokerageBidDealBrokerageUC_FK, @DealBrokerageBidStatusUC_FK,
	@DealBrokerageBidBrokerUC_FK, @DealBrokerageBidBidderUC_FK, @DealBrokerageBidPrice, @DealBrokerageBidDate,
	@DealBrokerageBidFees, @DealBrokerageBidComments, @DealBrokerageBidDepositRequired,
	@DealBrokerageBidDueDiligencePeriod, @DealBrokerageBidSellerLastPrice, @DealBrokerageBidSellerLastPriceDate,
	@DealBrokerageBidBuyerLastPrice, @DealBrokerageBidBuyerLastPriceDate, @DealBrokerageBidInitialDeposit,
	@DealBrokerageBidSecondDeposit, @DealBrokerageBidClosingDate, @DealBrokerageBidClosingDays,
	@DealBrokerageBidMortgageContingency, @DealBrokerageBidDateTimeEntered,
	@DealBrokerageBidWhoEnteredUserLogin_FK, @DealBrokerageBidDateTimeModified,
	@DealBrokerageBidWhoModifiedUserLogin_FK, @DealBrokerageBidDeleted, @DealBrokerageBidHasMortgageContingency)
GO

CREATE PROCEDURE usp_UpdateDealBrokerageBid
	@DealBrokerageBidUC int,
	@DealBrokerageBidDealBrokerageUC_FK int,
	@DealBrokerageBidStatusUC_FK int,
	@DealBrokerageBidBrokerUC_FK int,
	@DealBrokerageBidBidderUC_FK int,
	@DealBrokerageBidPrice money,
	@DealBrokerageBidDate datetime,
	@DealBrokerageBidFees varchar(20),
	@DealBrokerageBidComments varchar(8000),
	@DealBrokerageBidDepositRequired varchar(20),
	@DealBrokerageBidDueDiligencePeriod varchar(20),
	@DealBrokerageBidSellerLastPrice money,
	@DealBrokerageBidSellerLastPriceDate datetime,
	@DealBrokerageBidBuyerLastPrice money,
	@DealBrokerageBidBuyerLastPriceDate datetime,
	@DealBrokerageBidInitialDeposit money,
	@DealBrokerageBidSecondDeposit money,
	@DealBrokerageBidClosingDate datetime,
	@DealBrokerageBidClosingDays varchar(20),
	@DealBrokerageBidMortgageContingency money,
	@DealBrokerageBidDateTimeEntered datetime,
	@DealBrokerageBidWhoEnteredUserLogin_FK varchar(50),
	@DealBrokerageBidDateTimeModified datetime,
	@DealBrokerageBidWhoModifiedUserLogin_FK varchar(50),
	@DealBrokerageBidDeleted bit,
	@DealBrokerageBidHasMortgageContingency bit
AS
SET NOCOUNT ON
UPDATE tblDealBrokerageBid SET
	DealBrokerageBidDealBrokerageUC_FK = @DealBrokerageBidDealBrokerageUC_FK,
	DealBrokerageBidStatusUC_FK = @DealBrokerageBidStatusUC_FK,
	DealBrokerageBidBrokerUC_FK = @DealBrokerageBidBrokerUC_FK,
	DealBrokerageBidBidderUC_FK = @DealBrokerageBidBidderUC_FK,
	DealBrokerageBidPrice = @DealBrokerageBidPrice,
	DealBrokerageBidDate = @DealBrokerageBidDate,
	DealBrokerageBidFees = @DealBrokerageBidFees,
	DealBrokerageBidComments = @DealBrokerageBidComments,
	DealBrokerageBidDepositRequired = @DealBrokerageBidDepositRequired,
	DealBrokerageBidDueDiligencePeriod = @DealBrokerageBidDueDiligencePeriod,
	DealBrokerageBidSellerLastPrice = @DealBrokerageBidSellerLastPrice,
	DealBrokerageBidSellerLastPriceDate = @DealBrokerageBidSellerLastPriceDate,
	DealBrokerageBidBuyerLastPrice = @DealBrokerageBidBuyerLastPrice,
	DealBrokerageBidBuyerLastPriceDate = @DealBrokerageBidBuyerLastPriceDate,
	DealBrokerageBidInitialDeposit = @DealBrokerageBidInitialDeposit,
	DealBrokerageBidSecondDeposit = @DealBrokerageBidSecondDeposit,
	DealBrokerageBidClosingDate = @DealBrokerageBidClosingDate,
	DealBrokerageBidClosingDays = @DealBrokerageBidClosingDays,
	DealBrokerageBidMortgageContingency = @DealBrokerageBidMortgageContingency,
	DealBrokerageBidDateTimeEntered = @DealBrokerageBidDateTimeEntered,
	DealBrokerageBidWhoEnteredUserLogin_FK = @DealBrokerageBidWhoEnteredUserLogin_FK,
	DealBrokerageBidDateTimeModified = @DealBrokerageBidDateTimeModified,
	DealBrokerageBidWhoModifiedUserLogin_FK = @DealBrokerageBidWhoModifiedUserLogin_FK,
	DealBrokerageBidDeleted = @DealBrokerageBidDeleted,
	DealBrokerageBidHasMortgageContingency = @DealBrokerageBidHasMortgageContingency
WHERE DealBrokerageBidUC = @DealBrokerageBidUC
GO

CREATE PROCEDURE usp_GetDealBrokerageBid
	@DealBrokerageBidUC int
AS
SELECT * FROM tblDealBrokerageBid WHERE DealBrokerageBidUC = @DealBrokerageBidUC
GO

-- The bids of a brokerage deal that are not marked deleted.
CREATE PROCEDURE usp_GetDealBrokerageBidsOnDealBrokerage
	@DealBrokerageUC int
AS
SELECT * FROM tblDealBrokerageBid WHERE DealBrokerageBidDealBrokerageUC_FK = @DealBrokerageUC AND ISNULL(DealBrokerageBidDeleted, 0) = 0
ORDER BY DealBrokerageBidUC
GO

CREATE PROCEDURE usp_DeleteDealBrokerageBid
	@DealBrokerageBidUC int
AS
SET NOCOUNT ON
DELETE FROM tblBidHistory WHERE BidHistoryDealFinancingBidUC_FK = @DealBrokerageBidUC
DELETE FROM tblDealBrokerageBid WHERE DealBrokerageBidUC = @DealBrokerageBidUC
GO

CREATE PROCEDURE usp_DeleteDealBrokerageBidFake
	@DealBrokerageBidUC int
AS
SET NOCOUNT ON
UPDATE tblDealBrokerageBid SET DealBrokerageBidDeleted = 1 WHERE DealBrokerageBidUC = @DealBrokerageBidUC
GO

CREATE PROCEDURE usp_SelectDealBrokerageBid
	@DealBrokerageBidUC int
AS
SET NOCOUNT ON
UPDATE tblDealBrokerageBid SET DealBrokerageBidSelect = 1 WHERE DealBrokerageBidUC = @DealBrokerageBidUC
GO

CREATE PROCEDURE usp_UnSelectDealBrokerageBid
	@DealBrokerageBidUC int
AS
SET NOCOUNT ON
UPDATE tblDealBrokerageBid SET DealBrokerageBidSelect = 0 WHERE DealBrokerageBidUC = @DealBrokerageBidUC
GO

-- A changed field of a bid; the caller gives the bid's code, which the bid history list reads back.
CREATE PROCEDURE usp_AddBidHistory
	@BidHistoryUC int,
	@BidHistoryDealFinancingUC_FK int,
	@BidHistoryFieldDisplayName varchar(255),
	@BidHistoryFromValue varchar(255),
	@BidHistoryToValue varchar(255),
	@BidHistoryWhoModified varchar(100),
	@BidHistoryDateTimeModified datetime
AS
SET NOCOUNT ON
INSERT INTO tblBidHistory (BidHistoryUC, BidHistoryDealFinancingUC_FK, BidHistoryFieldDisplayName, BidHistoryFromValue,
	BidHistoryToValue, BidHistoryWhoModified, BidHistoryDateTimeModified, BidHistoryDealFinancingBidUC_FK)
VALUES (@BidHistoryUC, @BidHistoryDealFinancingUC_FK, @BidHistoryFieldDisplayName, @BidHistoryFromValue,
	@BidHistoryToValue, @BidHistoryWhoModified, @BidHistoryDateTimeModified, @BidHistoryDealFinancingUC_FK)
GO

-- Financing deals and their quotes ----------------------------------------------------------------------------

CREATE PROCEDURE usp_AddDealFinancing
	@DealFinancingUC int,
	@DealFinancingDealCreatorUC_FK int,
	@DealFinancingPropertyUC_FK int,
	@DealFinancingLoanTypeUC_FK int,
	@DealFinancingDirectOrBrokerage int,
	@DealFinancingStatusUC_FK int,
	@DealFinancingArchived bit,
	@DealFinancingDateTimeEntered datetime,
	@DealFinancingWhoEnteredUserLogin_FK varchar(50),
	@DealFinancingDateTimeModified datetime,
	@DealFinancingWhoModifiedUserLogin_FK varchar(50),
	@DealFinancingDealUC_FK int,
	@DealFinancingLoanAmount money,
	@DealFinancingExpectedClosingDate datetime
AS
SET NOCOUNT ON
INSERT INTO tblDealFinancing (DealFinancingUC, DealFinancingDealCreatorUC_FK, DealFinancingPropertyUC_FK, DealFinancingLoanTypeUC_FK,
	DealFinancingDirectOrBrokerage, DealFinancingStatusUC_FK, DealFinancingArchived, DealFinancingDateTimeEntered,
	DealFinancingWhoEnteredUserLogin_FK, DealFinancingDateTimeModified, DealFinancingWhoModifiedUserLogin_FK,
	DealFinancingDealUC_FK, DealFinancingLoanAmount, DealFinancingExpectedClosingDate)
VALUES (@DealFinancingUC, @DealFinancingDealCreatorUC_FK, @DealFinancingPropertyUC_FK, @DealFinancingLoanTypeUC_FK,
	@DealFinancingDirectOrBrokerage, @DealFinancingStatusUC_FK, @DealFinancingArchived,
	@DealFinancingDateTimeEntered, @DealFinancingWhoEnteredUserLogin_FK, @DealFinancingDateTimeModified,
	@DealFinancingWhoModifiedUserLogin_FK, @DealFinancingDealUC_FK, @DealFinancingLoanAmount,
	@DealFinancingExpectedClosingDate)
GO

CREATE PROCEDURE usp_UpdateDealFinancing
	@DealFinancingUC int,
	@DealFinancingDealCreatorUC_FK int,
	@DealFinancingPropertyUC_FK int,
	@DealFinancingLoanTypeUC_FK int,
	@DealFinancingDirectOrBrokerage int,
	@DealFinancingStatusUC_FK int,
	@DealFinancingArchived bit,
	@DealFinancingDateTimeEntered datetime,
	@DealFinancingWhoEnteredUserLogin_FK varchar(50),
	@DealFinancingDateTimeModified datetime,
	@DealFinancingWhoModifiedUserLogin_FK varchar(50),
	@DealFinancingDealUC_FK int,
	@DealFinancingLoanAmount money,
	@DealFinancingExpectedClosingDate datetime
AS
SET NOCOUNT ON
UPDATE tblDealFinancing SET
	DealFinancingDealCreatorUC_FK = @DealFinancingDealCreatorUC_FK,
	DealFinancingPropertyUC_FK = @DealFinancingPropertyUC_FK,
	DealFinancingLoanTypeUC_FK = @DealFinancingLoanTypeUC_FK,
	DealFinancingDirectOrBrokerage = @DealFinancingDirectOrBrokerage,
	DealFinancingStatusUC_FK = @DealFinancingStatusUC_FK,
	DealFinancingArchived = @DealFinancingArchived,
	DealFinancingDateTimeEntered = @DealFinancingDateTimeEntered,
	DealFinancingWhoEnteredUserLogin_FK = @DealFinancingWhoEnteredUserLogin_FK,
	DealFinancingDateTimeModified = @DealFinancingDateTimeModified,
	DealFinancingWhoModifiedUserLogin_FK = @DealFinancingWhoModifiedUserLogin_FK,
	DealFinancingDealUC_FK = @DealFinancingDealUC_FK,
	DealFinancingLoanAmount = @DealFinancingLoanAmount,
	DealFinancingExpectedClosingDate = @DealFinancingExpectedClosingDate
WHERE DealFinancingUC = @DealFinancingUC
GO

CREATE PROCEDURE usp_GetDealFinancing
	@DealFinancingUC int
AS
SELECT * FROM tblDealFinancing WHERE DealFinancingUC = @DealFinancingUC
GO

CREATE PROCEDURE usp_DeleteDealFinancing
	@DealFinancingUC int
AS
SET NOCOUNT ON
DELETE FROM tblDealFinancing WHERE DealFinancingUC = @DealFinancingUC
GO

CREATE PROCEDURE usp_GetDealFinancingsOnProperty
	@PropertyUC int
AS
SELECT F.* FROM tblDealFinancing F INNER JOIN tblDeal D ON D.DealUC = F.DealFinancingDealUC_FK
WHERE F.DealFinancingPropertyUC_FK = @PropertyUC AND ISNULL(D.Deleted, 0) = 0
ORDER BY F.DealFinancingUC
GO

CREATE PROCEDURE usp_AddDealFinancingQuote
	@DealFinancingQuoteUC int,
	@DealFinancingQuoteDealFinancingUC_FK int,
	@DealFinancingQuoteBrokerUC_FK int,
	@DealFinancingQuoteBankUC_FK int,
	@DealFinancingQuoteBankerUC_FK int,
	@DealFinancingQuoteAmountRequested money,
	@DealFinancingQuoteDateRequested datetime,
	@DealFinancingQuoteReceivedQuote money,
	@DealFinancingQuoteDateReceived datetime,
	@DealFinancingQuoteTermUC_FK int,
	@DealFinancingQuoteTerm varchar(50),
	@DealFinancingQuoteAmortUC_FK int,
	@DealFinancingQuoteAmort varchar(50),
	@DealFinancingQuotePPPUC_FK int,
	@DealFinancingQuotePPP varchar(250),
	@DealFinancingQuoteFees varchar(4000),
	@DealFinancingQuoteFeePct money,
	@DealFinancingQuoteInterestRate money,
	@DealFinancingQuoteStatusUC_FK int,
	@DealFinancingQuoteComments varchar(8000),
	@DealFinancingQuoteDateTimeEntered datetime,
	@DealFinancingQuoteWhoEnteredUserLogin_FK varchar(50),
	@DealFinancingQuoteDateTimeModified datetime,
	@DealFinancingQuoteWhoModifiedUserLogin_FK varchar(50),
	@DealFinancingQuoteIndexRate smallmoney,
	@DealFinancingQuoteSpreadRate smallmoney,
	@DealFinancingQuoteOptionsUC_FK int,
	@DealFinancingQuotePrepaymentAllowedPercent smallmoney,
	@DealFinancingQuoteLoanToValue smallmoney,
	@DealFinancingQuoteFloorRate smallmoney,
	@DealFinancingQuoteCapRate smallmoney,
	@DealFinancingQuoteIndexUC_FK int,
	@DealFinancingQuoteIndexed bit,
	@DealFinancingQuoteIndexRateDate datetime,
	@DealFinancingQuoteDeleted bit,
	@DealFinancingQuotePrePaymentAllowedDollar money,
	@DealFinancingQuoteOptions varchar(50),
	@DealFinancingQuotePrepaymentLockout smallmoney
AS
SET NOCOUNT ON
INSERT INTO tblDealFinancingQuote (DealFinancingQuoteUC, DealFinancingQuoteDealFinancingUC_FK, DealFinancingQuoteBrokerUC_FK,
	DealFinancingQuoteBankUC_FK, DealFinancingQuoteBankerUC_FK, DealFinancingQuoteAmountRequested,
	DealFinancingQuoteDateRequested, DealFinancingQuoteReceivedQuote, DealFinancingQuoteDateReceived,
	DealFinancingQuoteTermUC_FK, DealFinancingQuoteTerm, DealFinancingQuoteAmortUC_FK, DealFinancingQuoteAmort,
	DealFinancingQuotePPPUC_FK, DealFinancingQuotePPP, DealFinancingQuoteFees, DealFinancingQuoteFeePct,
	DealFinancingQuoteInterestRate, DealFinancingQuoteStatusUC_FK, DealFinancingQuoteComments,
	DealFinancingQuoteDateTimeEntered, DealFinancingQuoteWhoEnteredUserLogin_FK,
	DealFinancingQuoteDateTimeModified, DealFinancingQuoteWhoModifiedUserLogin_FK, DealFinancingQuoteIndexRate,
	DealFinancingQuoteSpreadRate, DealFinancingQuoteOptionsUC_FK, DealFinancingQuotePrepaymentAllowedPercent,
	DealFinancingQuoteLoanToValue, DealFinancingQuoteFloorRate, DealFinancingQuoteCapRate,
	DealFinancingQuoteIndexUC_FK, DealFinancingQuoteIndexed, DealFinancingQuoteIndexRateDate,
	DealFinancingQuoteDeleted, DealFinancingQuotePrePaymentAllowedDollar, DealFinancingQuoteOptions,
	DealFinancingQuotePrepaymentLockout)
VALUES (@DealFinancingQuoteUC, @DealFinancingQuoteDealFinancingUC_FK, @DealFinancingQuoteBrokerUC_FK,
	@DealFinancingQuoteBankUC_FK, @DealFinancingQuoteBankerUC_FK, @DealFinancingQuoteAmountRequested,
	@DealFinancingQuoteDateRequested, @DealFinancingQuoteReceivedQuote, @DealFinancingQuoteDateReceived,
	@DealFinancingQuoteTermUC_FK, @DealFinancingQuoteTerm, @DealFinancingQuoteAmortUC_FK,
	@DealFinancingQuoteAmort, @DealFinancingQuotePPPUC_FK, @DealFinancingQuotePPP, @DealFinancingQuoteFees,
	@DealFinancingQuoteFeePct, @DealFinancingQuoteInterestRate, @DealFinancingQuoteStatusUC_FK,
	@DealFinancingQuoteComments, @DealFinancingQuoteDateTimeEntered, @DealFinancingQuoteWhoEnteredUserLogin_FK,
	@DealFinancingQuoteDateTimeModified, @DealFinancingQuoteWhoModifiedUserLogin_FK, @DealFinancingQuoteIndexRate,
	@DealFinancingQuoteSpreadRate, @DealFinancingQuoteOptionsUC_FK, @DealFinancingQuotePrepaymentAllowedPercent,
	@DealFinancingQuoteLoanToValue, @DealFinancingQuoteFloorRate, @DealFinancingQuoteCapRate,
	@DealFinancingQuoteIndexUC_FK, @DealFinancingQuoteIndexed, @DealFinancingQuoteIndexRateDate,
	@DealFinancingQuoteDeleted, @DealFinancingQuotePrePaymentAllowedDollar, @DealFinancingQuoteOptions,
	@DealFinancingQuotePrepaymentLockout)
GO

CREATE PROCEDURE usp_UpdateDealFinancingQuote
	@DealFinancingQuoteUC int,
	@DealFinancingQuoteDealFinancingUC_FK int,
	@DealFinancingQuoteBrokerUC_FK int,
	@DealFinancingQuoteBankUC_FK int,
	@DealFinancingQuoteBankerUC_FK int,
	@DealFinancingQuoteAmountRequested money,
	@DealFinancingQuoteDateRequested datetime,
	@DealFinancingQuoteReceivedQuote money,
	@DealFinancingQuoteDateReceived datetime,
	@DealFinancingQuoteTermUC_FK int,
	@DealFinancingQuoteTerm varchar(50),
	@DealFinancingQuoteAmortUC_FK int,
	@DealFinancingQuoteAmort varchar(50),
	@DealFinancingQuotePPPUC_FK int,
	@DealFinancingQuotePPP varchar(250),
	@DealFinancingQuoteFees varchar(4000),
	@DealFinancingQuoteFeePct money,
	@DealFinancingQuoteInterestRate money,
	@DealFinancingQuoteStatusUC_FK int,
	@DealFinancingQuoteComments varchar(8000),
	@DealFinancingQuoteDateTimeEntered datetime,
	@DealFinancingQuoteWhoEnteredUserLogin_FK varchar(50),
	@DealFinancingQuoteDateTimeModified datetime,
	@DealFinancingQuoteWhoModifiedUserLogin_FK varchar(50),
	@DealFinancingQuoteIndexRate smallmoney,
	@DealFinancingQuoteSpreadRate smallmoney,
	@DealFinancingQuoteOptionsUC_FK int,
	@DealFinancingQuotePrepaymentAllowedPercent smallmoney,
	@DealFinancingQuoteLoanToValue smallmoney,
	@DealFinancingQuoteFloorRate smallmoney,
	@DealFinancingQuoteCapRate smallmoney,
	@DealFinancingQuoteIndexUC_FK int,
	@DealFinancingQuoteIndexed bit,
	@DealFinancingQuoteIndexRateDate datetime,
	@DealFinancingQuoteDeleted bit,
	@DealFinancingQuotePrePaymentAllowedDollar money,
	@DealFinancingQuoteOptions varchar(50),
	@DealFinancingQuotePrepaymentLockout smallmoney
AS
SET NOCOUNT ON
UPDATE tblDealFinancingQuote SET
	DealFinancingQuoteDealFinancingUC_FK = @DealFinancingQuoteDealFinancingUC_FK,
	DealFinancingQuoteBrokerUC_FK = @DealFinancingQuoteBrokerUC_FK,
	DealFinancingQuoteBankUC_FK = @DealFinancingQuoteBankUC_FK,
	DealFinancingQuoteBankerUC_FK = @DealFinancingQuoteBankerUC_FK,
	DealFinancingQuoteAmountRequested = @DealFinancingQuoteAmountRequested,
	DealFinancingQuoteDateRequested = @DealFinancingQuoteDateRequested,
	DealFinancingQuoteReceivedQuote = @DealFinancingQuoteReceivedQuote,
	DealFinancingQuoteDateReceived = @DealFinancingQuoteDateReceived,
	DealFinancingQuoteTermUC_FK = @DealFinancingQuoteTermUC_FK,
	DealFinancingQuoteTerm = @DealFinancingQuoteTerm,
	DealFinancingQuoteAmortUC_FK = @DealFinancingQuoteAmortUC_FK,
	DealFinancingQuoteAmort = @DealFinancingQuoteAmort,
	DealFinancingQuotePPPUC_FK = @DealFinancingQuotePPPUC_FK,
	DealFinancingQuotePPP = @DealFinancingQuotePPP,
	DealFinancingQuoteFees = @DealFinancingQuoteFees,
	DealFinancingQuoteFeePct = @DealFinancingQuoteFeePct,
	DealFinancingQuoteInterestRate = @DealFinancingQuoteInterestRate,
	DealFinancingQuoteStatusUC_FK = @DealFinancingQuoteStatusUC_FK,
	DealFinancingQuoteComments = @DealFinancingQuoteComments,
	DealFinancingQuoteDateTimeEntered = @DealFinancingQuoteDateTimeEntered,
	DealFinancingQuoteWhoEnteredUserLogin_FK = @DealFinancingQuoteWhoEnteredUserLogin_FK,
	DealFinancingQuoteDateTimeModified = @DealFinancingQuoteDateTimeModified,
	DealFinancingQuoteWhoModifiedUserLogin_FK = @DealFinancingQuoteWhoModifiedUserLogin_FK,
	DealFinancingQuoteIndexRate = @DealFinancingQuoteIndexRate,
	DealFinancingQuoteSpreadRate = @DealFinancingQuoteSpreadRate,
	DealFinancingQuoteOptionsUC_FK = @DealFinancingQuoteOptionsUC_FK,
	DealFinancingQuotePrepaymentAllowedPercent = @DealFinancingQuotePrepaymentAllowedPercent,
	DealFinancingQuoteLoanToValue = @DealFinancingQuoteLoanToValue,
	DealFinancingQuoteFloorRate = @DealFinancingQuoteFloorRate,
	DealFinancingQuoteCapRate = @DealFinancingQuoteCapRate,
	DealFinancingQuoteIndexUC_FK = @DealFinancingQuoteIndexUC_FK,
	DealFinancingQuoteIndexed = @DealFinancingQuoteIndexed,
	DealFinancingQuoteIndexRateDate = @DealFinancingQuoteIndexRateDate,
	DealFinancingQuoteDeleted = @DealFinancingQuoteDeleted,
	DealFinancingQuotePrePaymentAllowedDollar = @DealFinancingQuotePrePaymentAllowedDollar,
	DealFinancingQuoteOptions = @DealFinancingQuoteOptions,
	DealFinancingQuotePrepaymentLockout = @DealFinancingQuotePrepaymentLockout
WHERE DealFinancingQuoteUC = @DealFinancingQuoteUC
GO

CREATE PROCEDURE usp_GetDealFinancingQuote
	@DealFinancingQuoteUC int
AS
SELECT * FROM tblDealFinancingQuote WHERE DealFinancingQuoteUC = @DealFinancingQuoteUC
GO

CREATE PROCEDURE usp_GetDealFinancingQuotesOnDealFinancing
	@DealFinancingUC int
AS
SELECT * FROM tblDealFinancingQuote WHERE DealFinancingQuoteDealFinancingUC_FK = @DealFinancingUC AND ISNULL(DealFinancingQuoteDeleted, 0) = 0
ORDER BY DealFinancingQuoteUC
GO

CREATE PROCEDURE usp_DeleteDealFinancingQuote
	@DealFinancingQuoteUC int
AS
SET NOCOUNT ON
DELETE FROM tblQuoteHistory WHERE QuoteHistoryDealFinancingQuoteUC_FK = @DealFinancingQuoteUC
DELETE FROM tblDealFinancingQuote WHERE DealFinancingQuoteUC = @DealFinancingQuoteUC
GO

CREATE PROCEDURE usp_DeleteDealFinancingQuoteFake
	@DealFinancingQuoteUC int
AS
SET NOCOUNT ON
UPDATE tblDealFinancingQuote SET DealFinancingQuoteDeleted = 1 WHERE DealFinancingQuoteUC = @DealFinancingQuoteUC
GO

CREATE PROCEDURE usp_SelectDealFinancingQuote
	@DealFinancingQuoteUC int
AS
SET NOCOUNT ON
UPDATE tblDealFinancingQuote SET DealFinancingQuoteSelected = 1 WHERE DealFinancingQuoteUC = @DealFinancingQuoteUC
GO

CREATE PROCEDURE usp_UnSelectDealFinancingQuote
	@DealFinancingQuoteUC int
AS
SET NOCOUNT ON
UPDATE tblDealFinancingQuote SET DealFinancingQuoteSelected = 0 WHERE DealFinancingQuoteUC = @DealFinancingQuoteUC
GO

-- A changed field of a quote; the caller gives the quote's code, which the quote history list reads back.
CREATE PROCEDURE usp_AddQuoteHistory
	@QuoteHistoryUC int,
	@QuoteHistoryDealFinancingUC_FK int,
	@QuoteHistoryFieldDisplayName varchar(255),
	@QuoteHistoryFromValue varchar(255),
	@QuoteHistoryToValue varchar(255),
	@QuoteHistoryWhoModified varchar(100),
	@QuoteHistoryDateTimeModified datetime
AS
SET NOCOUNT ON
INSERT INTO tblQuoteHistory (QuoteHistoryUC, QuoteHistoryDealFinancingUC_FK, QuoteHistoryFieldDisplayName, QuoteHistoryFromValue,
	QuoteHistoryToValue, QuoteHistoryWhoModified, QuoteHistoryDateTimeModified,
	QuoteHistoryDealFinancingQuoteUC_FK)
VALUES (@QuoteHistoryUC, @QuoteHistoryDealFinancingUC_FK, @QuoteHistoryFieldDisplayName, @QuoteHistoryFromValue,
	@QuoteHistoryToValue, @QuoteHistoryWhoModified, @QuoteHistoryDateTimeModified, @QuoteHistoryDealFinancingUC_FK)
GO

-- Leasing deals and their offers ------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddDealLeasing
	@DealLeasingUC int,
	@DealLeasingDealCreatorUC_FK int,
	@DealLeasingPropertyUC_FK int,
	@DealLeasingAvailability datetime,
	@DealLeasingUnitNumber varchar(50),
	@DealLeasingPriceMonthly money,
	@DealLeasingPriceAnnual money,
	@DealLeasingPricePSF money,
	@DealLeasingSQFeet int,
	@DealLeasingStatusUC_FK int,
	@DealLeasingDirectOrBrokerage int,
	@DealLeasingArchived bit,
	@DealLeasingDateTimeEntered datetime,
	@DealLeasingWhoEnteredUserLogin_FK varchar(50),
	@DealLeasingDateTimeModified datetime,
	@DealLeasingWhoModifiedUserLogin_FK varchar(50),
	@DealLeasingDealUC_FK int
AS
SET NOCOUNT ON
INSERT INTO tblDealLeasing (DealLeasingUC, DealLeasingDealCreatorUC_FK, DealLeasingPropertyUC_FK, DealLeasingAvailability,
	DealLeasingUnitNumber, DealLeasingPriceMonthly, DealLeasingPriceAnnual, DealLeasingPricePSF,
	DealLeasingSQFeet, DealLeasingStatusUC_FK, DealLeasingDirectOrBrokerage, DealLeasingArchived,
	DealLeasingDateTimeEntered, DealLeasingWhoEnteredUserLogin_FK, DealLeasingDateTimeModified,
	DealLeasingWhoModifiedUserLogin_FK, DealLeasingDealUC_FK)
VALUES (@DealLeasingUC, @DealLeasingDealCreatorUC_FK, @DealLeasingPropertyUC_FK, @DealLeasingAvailability,
	@DealLeasingUnitNumber, @DealLeasingPriceMonthly, @DealLeasingPriceAnnual, @DealLeasingPricePSF,
	@DealLeasingSQFeet, @DealLeasingStatusUC_FK, @DealLeasingDirectOrBrokerage, @DealLeasingArchived,
	@DealLeasingDateTimeEntered, @DealLeasingWhoEnteredUserLogin_FK, @DealLeasingDateTimeModified,
	@DealLeasingWhoModifiedUserLogin_FK, @DealLeasingDealUC_FK)
GO

CREATE PROCEDURE usp_UpdateDealLeasing
	@DealLeasingUC int,
	@DealLeasingDealCreatorUC_FK int,
	@DealLeasingPropertyUC_FK int,
	@DealLeasingAvailability datetime,
	@DealLeasingUnitNumber varchar(50),
	@DealLeasingPriceMonthly money,
	@DealLeasingPriceAnnual money,
	@DealLeasingPricePSF money,
	@DealLeasingSQFeet int,
	@DealLeasingStatusUC_FK int,
	@DealLeasingDirectOrBrokerage int,
	@DealLeasingArchived bit,
	@DealLeasingDateTimeEntered datetime,
	@DealLeasingWhoEnteredUserLogin_FK varchar(50),
	@DealLeasingDateTimeModified datetime,
	@DealLeasingWhoModifiedUserLogin_FK varchar(50),
	@DealLeasingDealUC_FK int
AS
SET NOCOUNT ON
UPDATE tblDealLeasing SET
	DealLeasingDealCreatorUC_FK = @DealLeasingDealCreatorUC_FK,
	DealLeasingPropertyUC_FK = @DealLeasingPropertyUC_FK,
	DealLeasingAvailability = @DealLeasingAvailability,
	DealLeasingUnitNumber = @DealLeasingUnitNumber,
	DealLeasingPriceMonthly = @DealLeasingPriceMonthly,
	DealLeasingPriceAnnual = @DealLeasingPriceAnnual,
	DealLeasingPricePSF = @DealLeasingPricePSF,
	DealLeasingSQFeet = @DealLeasingSQFeet,
	DealLeasingStatusUC_FK = @DealLeasingStatusUC_FK,
	DealLeasingDirectOrBrokerage = @DealLeasingDirectOrBrokerage,
	DealLeasingArchived = @DealLeasingArchived,
	DealLeasingDateTimeEntered = @DealLeasingDateTimeEntered,
	DealLeasingWhoEnteredUserLogin_FK = @DealLeasingWhoEnteredUserLogin_FK,
	DealLeasingDateTimeModified = @DealLeasingDateTimeModified,
	DealLeasingWhoModifiedUserLogin_FK = @DealLeasingWhoModifiedUserLogin_FK,
	DealLeasingDealUC_FK = @DealLeasingDealUC_FK
WHERE DealLeasingUC = @DealLeasingUC
GO

CREATE PROCEDURE usp_GetDealLeasing
	@DealLeasingUC int
AS
SELECT * FROM tblDealLeasing WHERE DealLeasingUC = @DealLeasingUC
GO

CREATE PROCEDURE usp_DeleteDealLeasing
	@DealLeasingUC int
AS
SET NOCOUNT ON
DELETE FROM tblDealLeasing WHERE DealLeasingUC = @DealLeasingUC
GO

CREATE PROCEDURE usp_GetDealLeasingsOnProperty
	@PropertyUC int
AS
SELECT L.* FROM tblDealLeasing L INNER JOIN tblDeal D ON D.DealUC = L.DealLeasingDealUC_FK
WHERE L.DealLeasingPropertyUC_FK = @PropertyUC AND ISNULL(D.Deleted, 0) = 0
ORDER BY L.DealLeasingUC
GO

CREATE PROCEDURE usp_AddDealLeasingOffer
	@DealLeasingOfferUC int,
	@DealLeasingOfferStatusUC_FK int,
	@DealLeasingOfferDealLeasingUC_FK int,
	@DealLeasingOfferStartDate datetime,
	@DealLeasingOfferEndDate datetime,
	@DealLeasingOfferSqFeet int,
	@DealLeasingOfferPriceMonthly money,
	@DealLeasingOfferAnnual money,
	@DealLeasingOfferAnnualPSF money,
	@DealLeasingOfferDate datetime,
	@DealLeasingOfferAnnualEscalation money,
	@DealLeasingOfferAnnualEscalationPct money,
	@DealLeasingOfferBrokerUC_FK int,
	@DealLeasingOfferOnBehalfOfUC_FK int,
	@DealLeasingOfferOwnerUC_FK int,
	@DealLeasingOfferCoBrokerUC_FK int,
	@DealLeasingOfferComments varchar(8000),
	@DealLeasingOfferDepositRequired varchar(20),
	@DealLeasingOfferLandlordLastPrice money,
	@DealLeasingOfferLandlordLastPriceDate datetime,
	@DealLeasingOfferTenantLastPrice money,
	@DealLeasingOfferTenantLastPriceDate datetime,
	@DealLeasingOfferDateTimeEntered datetime,
	@DealLeasingOfferWhoEnteredUserLogin_FK varchar(50),
	@DealLeasingOfferDateTimeModified datetime,
	@DealLeasingOfferWhoModifiedUserLogin_FK varchar(50),
	@DealLeasingOfferDeleted bit
AS
SET NOCOUNT ON
INSERT INTO tblDealLeasingOffer (DealLeasingOfferUC, DealLeasingOfferStatusUC_FK, DealLeasingOfferDealLeasingUC_FK, DealLeasingOfferStartDate,
	DealLeasingOfferEndDate, DealLeasingOfferSqFeet, DealLeasingOfferPriceMonthly, DealLeasingOfferAnnual,
	DealLeasingOfferAnnualPSF, DealLeasingOfferDate, DealLeasingOfferAnnualEscalation,
	DealLeasingOfferAnnualEscalationPct, DealLeasingOfferBrokerUC_FK, DealLeasingOfferOnBehalfOfUC_FK,
	DealLeasingOfferOwnerUC_FK, DealLeasingOfferCoBrokerUC_FK, DealLeasingOfferComments,
	DealLeasingOfferDepositRequired, DealLeasingOfferLandlordLastPrice, DealLeasingOfferLandlordLastPriceDate,
	DealLeasingOfferTenantLastPrice, DealLeasingOfferTenantLastPriceDate, DealLeasingOfferDateTimeEntered,
	DealLeasingOfferWhoEnteredUserLogin_FK, DealLeasingOfferDateTimeModified,
	DealLeasingOfferWhoModifiedUserLogin_FK, DealLeasingOfferDeleted)
VALUES (@DealLeasingOfferUC, @DealLeasingOfferStatusUC_FK, @DealLeasingOfferDealLeasingUC_FK,
	@DealLeasingOfferStartDate, @DealLeasingOfferEndDate, @DealLeasingOfferSqFeet, @DealLeasingOfferPriceMonthly,
	@DealLeasingOfferAnnual, @DealLeasingOfferAnnualPSF, @DealLeasingOfferDate, @DealLeasingOfferAnnualEscalation,
	@DealLeasingOfferAnnualEscalationPct, @DealLeasingOfferBrokerUC_FK, @DealLeasingOfferOnBehalfOfUC_FK,
	@DealLeasingOfferOwnerUC_FK, @DealLeasingOfferCoBrokerUC_FK, @DealLeasingOfferComments,
	@DealLeasingOfferDepositRequired, @DealLeasingOfferLandlordLastPrice, @DealLeasingOfferLandlordLastPriceDate,
	@DealLeasingOfferTenantLastPrice, @DealLeasingOfferTenantLastPriceDate, @DealLeasingOfferDateTimeEntered,
	@DealLeasingOfferWhoEnteredUserLogin_FK, @DealLeasingOfferDateTimeModified,
	@DealLeasingOfferWhoModifiedUserLogin_FK, @DealLeasingOfferDeleted)
GO

CREATE PROCEDURE usp_UpdateDealLeasingOffer
	@DealLeasingOfferUC int,
	@DealLeasingOfferStatusUC_FK int,
	@DealLeasingOfferDealLeasingUC_FK int,
	@DealLeasingOfferStartDate datetime,
	@DealLeasingOfferEndDate datetime,
	@DealLeasingOfferSqFeet int,
	@DealLeasingOfferPriceMonthly money,
	@DealLeasingOfferAnnual money,
	@DealLeasingOfferAnnualPSF money,
	@DealLeasingOfferDate datetime,
	@DealLeasingOfferAnnualEscalation money,
	@DealLeasingOfferAnnualEscalationPct money,
	@DealLeasingOfferBrokerUC_FK int,
	@DealLeasingOfferOnBehalfOfUC_FK int,
	@DealLeasingOfferOwnerUC_FK int,
	@DealLeasingOfferCoBrokerUC_FK int,
	@DealLeasingOfferComments varchar(8000),
	@DealLeasingOfferDepositRequired varchar(20),
	@DealLeasingOfferLandlordLastPrice money,
	@DealLeasingOfferLandlordLastPriceDate datetime,
	@DealLeasingOfferTenantLastPrice money,
	@DealLeasingOfferTenantLastPriceDate datetime,
	@DealLeasingOfferDateTimeEntered datetime,
	@DealLeasingOfferWhoEnteredUserLogin_FK varchar(50),
	@DealLeasingOfferDateTimeModified datetime,
	@DealLeasingOfferWhoModifiedUserLogin_FK varchar(50),
	@DealLeasingOfferDeleted bit
AS
SET NOCOUNT ON
UPDATE tblDealLeasingOffer SET
	DealLeasingOfferStatusUC_FK = @DealLeasingOfferStatusUC_FK,
	DealLeasingOfferDealLeasingUC_FK = @DealLeasingOfferDealLeasingUC_FK,
	DealLeasingOfferStartDate = @DealLeasingOfferStartDate,
	DealLeasingOfferEndDate = @DealLeasingOfferEndDate,
	DealLeasingOfferSqFeet = @DealLeasingOfferSqFeet,
	DealLeasingOfferPriceMonthly = @DealLeasingOfferPriceMonthly,
	DealLeasingOfferAnnual = @DealLeasingOfferAnnual,
	DealLeasingOfferAnnualPSF = @DealLeasingOfferAnnualPSF,
	DealLeasingOfferDate = @DealLeasingOfferDate,
	DealLeasingOfferAnnualEscalation = @DealLeasingOfferAnnualEscalation,
	DealLeasingOfferAnnualEscalationPct = @DealLeasingOfferAnnualEscalationPct,
	DealLeasingOfferBrokerUC_FK = @DealLeasingOfferBrokerUC_FK,
	DealLeasingOfferOnBehalfOfUC_FK = @DealLeasingOfferOnBehalfOfUC_FK,
	DealLeasingOfferOwnerUC_FK = @DealLeasingOfferOwnerUC_FK,
	DealLeasingOfferCoBrokerUC_FK = @DealLeasingOfferCoBrokerUC_FK,
	DealLeasingOfferComments = @DealLeasingOfferComments,
	DealLeasingOfferDepositRequired = @DealLeasingOfferDepositRequired,
	DealLeasingOfferLandlordLastPrice = @DealLeasingOfferLandlordLastPrice,
	DealLeasingOfferLandlordLastPriceDate = @DealLeasingOfferLandlordLastPriceDate,
	DealLeasingOfferTenantLastPrice = @DealLeasingOfferTenantLastPrice,
	DealLeasingOfferTenantLastPriceDate = @DealLeasingOfferTenantLastPriceDate,
	DealLeasingOfferDateTimeEntered = @DealLeasingOfferDateTimeEntered,
	DealLeasingOfferWhoEnteredUserLogin_FK = @DealLeasingOfferWhoEnteredUserLogin_FK,
	DealLeasingOfferDateTimeModified = @DealLeasingOfferDateTimeModified,
	DealLeasingOfferWhoModifiedUserLogin_FK = @DealLeasingOfferWhoModifiedUserLogin_FK,
	DealLeasingOfferDeleted = @DealLeasingOfferDeleted
WHERE DealLeasingOfferUC = @DealLeasingOfferUC
GO

CREATE PROCEDURE usp_GetDealLeasingOffer
	@DealLeasingOfferUC int
AS
SELECT * FROM tblDealLeasingOffer WHERE DealLeasingOfferUC = @DealLeasingOfferUC
GO

-- Every offer not marked deleted (TalneVioDataSet's usp_GetDealLeasingOffers).
CREATE PROCEDURE usp_GetDealLeasingOffers
AS
SELECT * FROM tblDealLeasingOffer WHERE ISNULL(DealLeasingOfferDeleted, 0) = 0 ORDER BY DealLeasingOfferUC
GO

CREATE PROCEDURE usp_GetDealLeasingOffersOnDealLeasing
	@DealLeasingUC int
AS
SELECT * FROM tblDealLeasingOffer WHERE DealLeasingOfferDealLeasingUC_FK = @DealLeasingUC AND ISNULL(DealLeasingOfferDeleted, 0) = 0
ORDER BY DealLeasingOfferUC
GO

CREATE PROCEDURE usp_DeleteDealLeasingOffer
	@DealLeasingOfferUC int
AS
SET NOCOUNT ON
DELETE FROM tblOfferHistory WHERE OfferHistoryDealLeasingOfferUC_FK = @DealLeasingOfferUC
DELETE FROM tblDealLeasingOffer WHERE DealLeasingOfferUC = @DealLeasingOfferUC
GO

CREATE PROCEDURE usp_DeleteDealLeasingOfferFake
	@DealLeasingOfferUC int
AS
SET NOCOUNT ON
UPDATE tblDealLeasingOffer SET DealLeasingOfferDeleted = 1 WHERE DealLeasingOfferUC = @DealLeasingOfferUC
GO

CREATE PROCEDURE usp_SelectDealLeasingOffer
	@DealLeasingOfferUC int
AS
SET NOCOUNT ON
UPDATE tblDealLeasingOffer SET DealLeasingOfferSelected = 1 WHERE DealLeasingOfferUC = @DealLeasingOfferUC
GO

CREATE PROCEDURE usp_UnSelectDealLeasingOffer
	@DealLeasingOfferUC int
AS
SET NOCOUNT ON
UPDATE tblDealLeasingOffer SET DealLeasingOfferSelected = 0 WHERE DealLeasingOfferUC = @DealLeasingOfferUC
GO

-- A changed field of an offer; the caller gives the offer's code, which the offer history list reads back.
CREATE PROCEDURE usp_AddofferHistory
	@offerHistoryUC int,
	@OfferHistoryDealLeasingUC_FK int,
	@OfferHistoryFieldDisplayName varchar(255),
	@OfferHistoryFromValue varchar(255),
	@OfferHistoryToValue varchar(255),
	@OfferHistoryWhoModified varchar(100),
	@OfferHistoryDateTimeModified datetime
AS
SET NOCOUNT ON
INSERT INTO tblOfferHistory (OfferHistoryUC, OfferHistoryDealLeasingUC_FK, OfferHistoryFieldDisplayName, OfferHistoryFromValue,
	OfferHistoryToValue, OfferHistoryWhoModified, OfferHistoryDateTimeModified, OfferHistoryDealLeasingOfferUC_FK)
VALUES (@offerHistoryUC, @OfferHistoryDealLeasingUC_FK, @OfferHistoryFieldDisplayName, @OfferHistoryFromValue,
	@OfferHistoryToValue, @OfferHistoryWhoModified, @OfferHistoryDateTimeModified, @OfferHistoryDealLeasingUC_FK)
GO

-- The property's related-contact row for the contact, if there is one.
CREATE PROCEDURE usp_GetOneRelatedContactOnProperty
	@PropertyUC int,
	@ABookUC int
AS
SELECT * FROM tblPropertyRelatedContacts WHERE PropertyUC_FK = @PropertyUC AND ABookUC_FK = @ABookUC
GO

-- Commissions -------------------------------------------------------------------------------------------------
-- A commission belongs to a quote (table 10), bid (11) or lease offer (12) and its record; its details are the
-- splits: breakdown type 1 third party (co-broker), 2 internal.

CREATE PROCEDURE usp_AddCommission
	@CommissionUC int,
	@CommissionDealUC_FK int,
	@CommissionTableUC_FK int,
	@CommissionRecordUC_FK int,
	@CommissionBusinessAmount money,
	@CommissionFeePercent smallmoney,
	@CommissionFeeDollar money,
	@CommissionFeeEnteredValue int,
	@CommissionWhoEnteredUserLogin_FK varchar(50)
AS
SET NOCOUNT ON
INSERT INTO tblCommissions (CommissionUC, CommissionDealUC_FK, CommissionTableUC_FK, CommissionRecordUC_FK, CommissionBusinessAmount,
	CommissionFeePercent, CommissionFeeDollar, CommissionFeeEnteredValue, CommissionWhoEnteredUserLogin_FK,
	CommissionDateTimeEntered)
VALUES (@CommissionUC, @CommissionDealUC_FK, @CommissionTableUC_FK, @CommissionRecordUC_FK, @CommissionBusinessAmount,
	@CommissionFeePercent, @CommissionFeeDollar, @CommissionFeeEnteredValue, @CommissionWhoEnteredUserLogin_FK,
	CONVERT(varchar(30), GETDATE(), 120))
GO

CREATE PROCEDURE usp_UpdateCommission
	@CommissionUC int,
	@CommissionBusinessamount money,
	@CommissionFeePercent smallmoney,
	@CommissionFeeDollar money,
	@CommissionFeeEnteredValue int,
	@CommissionWhoModifiedUserLogin_FK varchar(50)
AS
SET NOCOUNT ON
UPDATE tblCommissions SET
	CommissionBusinessAmount = @CommissionBusinessamount,
	CommissionFeePercent = @CommissionFeePercent,
	CommissionFeeDollar = @CommissionFeeDollar,
	CommissionFeeEnteredValue = @CommissionFeeEnteredValue,
	CommissionWhoModifiedUserLogin_FK = @CommissionWhoModifiedUserLogin_FK,
	CommissionDateTimeModified = CONVERT(varchar(30), GETDATE(), 120)
WHERE CommissionUC = @CommissionUC
GO

-- The record's commission with the sums of its third-party and internal splits.
CREATE PROCEDURE usp_GetCommission
	@CommissionTableUC_FK int,
	@CommissionRecordUC_FK int
AS
SELECT TOP 1 C.*,
	ISNULL((SELECT SUM(CommissionDetailsFeeAmount) FROM tblCommissionDetails WHERE CommissionDetailsCommissionUC_FK = C.CommissionUC
		AND CommissionDetailsCommissionBreakDownTypeUC_FK = 1), 0) AS TotalThirdPartySplits,
	ISNULL((SELECT SUM(CommissionDetailsFeeAmount) FROM tblCommissionDetails WHERE CommissionDetailsCommissionUC_FK = C.CommissionUC
		AND CommissionDetailsCommissionBreakDownTypeUC_FK = 2), 0) AS TotalInternalSplits
FROM tblCommissions C
WHERE C.CommissionTableUC_FK = @CommissionTableUC_FK AND C.CommissionRecordUC_FK = @CommissionRecordUC_FK
	AND ISNULL(C.CommissionDeleted, 0) = 0
ORDER BY C.CommissionUC DESC
GO

CREATE PROCEDURE usp_DeleteCommission
	@CommissionUC int
AS
SET NOCOUNT ON
DELETE FROM tblCommissionDetails WHERE CommissionDetailsCommissionUC_FK = @CommissionUC
DELETE FROM tblCommissions WHERE CommissionUC = @CommissionUC
GO

CREATE PROCEDURE usp_AddCommissionDetails
	@CommissionDetailsUC int,
	@CommissionDetailsCommissionUC_FK int,
	@CommissionDetailsCommissionBreakDownTypeUC_FK int,
	@CommissionDetailsContactUC_FK int,
	@CommissionDetailsFeeAmount money,
	@CommissionDetailsFeePercent smallmoney,
	@CommissionDetailsCommissionPercentTypeUC_FK int,
	@CommissionDetailsNotes varchar(5000),
	@CommissionDetailsEnteredValue int
AS
SET NOCOUNT ON
INSERT INTO tblCommissionDetails (CommissionDetailsUC, CommissionDetailsCommissionUC_FK, CommissionDetailsCommissionBreakDownTypeUC_FK,
	CommissionDetailsContactUC_FK, CommissionDetailsFeeAmount, CommissionDetailsFeePercent,
	CommissionDetailsCommissionPercentTypeUC_FK, CommissionDetailsNotes, CommissionDetailsEnteredValue)
VALUES (@CommissionDetailsUC, @CommissionDetailsCommissionUC_FK, @CommissionDetailsCommissionBreakDownTypeUC_FK,
	@CommissionDetailsContactUC_FK, @CommissionDetailsFeeAmount, @CommissionDetailsFeePercent,
	@CommissionDetailsCommissionPercentTypeUC_FK, @CommissionDetailsNotes, @CommissionDetailsEnteredValue)
GO

CREATE PROCEDURE usp_UpdateCommissionDetails
	@CommissionDetailsUC int,
	@CommissionDetailsCommissionUC_FK int,
	@CommissionDetailsCommissionBreakDownTypeUC_FK int,
	@CommissionDetailsContactUC_FK int,
	@CommissionDetailsFeeAmount money,
	@CommissionDetailsFeePercent smallmoney,
	@CommissionDetailsCommissionPercentTypeUC_FK int,
	@CommissionDetailsNotes varchar(5000),
	@CommissionDetailsEnteredValue int
AS
SET NOCOUNT ON
UPDATE tblCommissionDetails SET
	CommissionDetailsCommissionUC_FK = @CommissionDetailsCommissionUC_FK,
	CommissionDetailsCommissionBreakDownTypeUC_FK = @CommissionDetailsCommissionBreakDownTypeUC_FK,
	CommissionDetailsContactUC_FK = @CommissionDetailsContactUC_FK,
	CommissionDetailsFeeAmount = @CommissionDetailsFeeAmount,
	CommissionDetailsFeePercent = @CommissionDetailsFeePercent,
	CommissionDetailsCommissionPercentTypeUC_FK = @CommissionDetailsCommissionPercentTypeUC_FK,
	CommissionDetailsNotes = @CommissionDetailsNotes,
	CommissionDetailsEnteredValue = @CommissionDetailsEnteredValue
WHERE CommissionDetailsUC = @CommissionDetailsUC
GO

CREATE PROCEDURE usp_DeleteCommissionDetails
	@CommissionDetailsUC int
AS
SET NOCOUNT ON
DELETE FROM tblCommissionDetails WHERE CommissionDetailsUC = @CommissionDetailsUC
GO

CREATE PROCEDURE usp_GetCommissionDetails
	@CommissionUC_FK int
AS
SELECT * FROM tblCommissionDetails WHERE CommissionDetailsCommissionUC_FK = @CommissionUC_FK ORDER BY CommissionDetailsUC
GO

-- The amount a commission is figured on, as the deal summary figures it (vw_QuoteBidOfferBusinessAmount).
CREATE PROCEDURE usp_GetBusinessAmount
	@TableUC_FK int,
	@RecordUC_FK int
AS
SELECT BusinessAmount FROM vw_QuoteBidOfferBusinessAmount WHERE TableUC_FK = @TableUC_FK AND RecordUC_FK = @RecordUC_FK
GO

-- The pooled deal (DealUC) that the quote, bid or lease offer belongs to.
CREATE PROCEDURE usp_GetDealUCFromTableUCAndRecordUC
	@TableUC_FK int,
	@RecordUC_FK int
AS
IF @TableUC_FK = 11
	SELECT DB.DealBrokerageDealUC_FK AS DealUC FROM tblDealBrokerageBid B
	INNER JOIN tblDealBrokerage DB ON DB.DealBrokerageUC = B.DealBrokerageBidDealBrokerageUC_FK WHERE B.DealBrokerageBidUC = @RecordUC_FK
ELSE IF @TableUC_FK = 10
	SELECT F.DealFinancingDealUC_FK AS DealUC FROM tblDealFinancingQuote Q
	INNER JOIN tblDealFinancing F ON F.DealFinancingUC = Q.DealFinancingQuoteDealFinancingUC_FK WHERE Q.DealFinancingQuoteUC = @RecordUC_FK
ELSE IF @TableUC_FK = 12
	SELECT L.DealLeasingDealUC_FK AS DealUC FROM tblDealLeasingOffer O
	INNER JOIN tblDealLeasing L ON L.DealLeasingUC = O.DealLeasingOfferDealLeasingUC_FK WHERE O.DealLeasingOfferUC = @RecordUC_FK
ELSE
	SELECT CAST(NULL AS int) AS DealUC WHERE 1 = 0
GO

-- The user's (address book code) splits on the record's commission.
CREATE PROCEDURE usp_IsUserSplitOnCommission
	@CurrentUserContactUC int,
	@TableUC_FK int,
	@RecordUC_FK int
AS
SELECT CD.* FROM tblCommissionDetails CD INNER JOIN tblCommissions C ON C.CommissionUC = CD.CommissionDetailsCommissionUC_FK
WHERE C.CommissionTableUC_FK = @TableUC_FK AND C.CommissionRecordUC_FK = @RecordUC_FK AND CD.CommissionDetailsContactUC_FK = @CurrentUserContactUC
GO

-- CanViewCommission 1 when one of the users (@ABookUCs) is a salesperson of the deal or has a split on the record's
-- commission.
CREATE PROCEDURE usp_CanViewCommissionOnThisDeal
	@DealUC int,
	@ABookUCs varchar(4000),
	@TableUC int,
	@RecordUC int
AS
SET @ABookUCs = ISNULL(@ABookUCs, '')
SELECT CAST(CASE WHEN EXISTS (SELECT * FROM tblDealRelatedSalespeople DS WHERE DS.DealRelatedSalespeopleDealUC_FK = @DealUC
		AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0)
	OR EXISTS (SELECT * FROM tblCommissionDetails CD INNER JOIN tblCommissions C ON C.CommissionUC = CD.CommissionDetailsCommissionUC_FK
		WHERE C.CommissionTableUC_FK = @TableUC AND C.CommissionRecordUC_FK = @RecordUC
		AND CHARINDEX(',' + CAST(CD.CommissionDetailsContactUC_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0)
	THEN 1 ELSE 0 END AS bit) AS CanViewCommission
GO

-- Closing costs of a property ---------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddClosingCosts
	@ClosingCostsUC int,
	@ClosingCostsPropertyUC_FK int,
	@ClosingCostsDescription varchar(100),
	@ClosingCostsAmount money,
	@ClosingCostsComments varchar(8000),
	@ClosingCostsDateTimeEntered datetime,
	@ClosingCostsWhoEnteredUserLogin_FK varchar(50),
	@ClosingCostsDateTimeModified datetime,
	@ClosingCostsWhoModifiedUserLogin_FK varchar(50)
AS
SET NOCOUNT ON
INSERT INTO tblClosingCosts (ClosingCostsUC, ClosingCostsPropertyUC_FK, ClosingCostsDescription, ClosingCostsAmount, ClosingCostsComments,
	ClosingCostsDateTimeEntered, ClosingCostsWhoEnteredUserLogin_FK, ClosingCostsDateTimeModified,
	ClosingCostsWhoModifiedUserLogin_FK)
VALUES (@ClosingCostsUC, @ClosingCostsPropertyUC_FK, @ClosingCostsDescription, @ClosingCostsAmount,
	@ClosingCostsComments, @ClosingCostsDateTimeEntered, @ClosingCostsWhoEnteredUserLogin_FK,
	@ClosingCostsDateTimeModified, @ClosingCostsWhoModifiedUserLogin_FK)
GO

CREATE PROCEDURE usp_UpdateClosingCosts
	@ClosingCostsUC int,
	@ClosingCostsPropertyUC_FK int,
	@ClosingCostsDescription varchar(100),
	@ClosingCostsAmount money,
	@ClosingCostsComments varchar(8000),
	@ClosingCostsDateTimeEntered datetime,
	@ClosingCostsWhoEnteredUserLogin_FK varchar(50),
	@ClosingCostsDateTimeModified datetime,
	@ClosingCostsWhoModifiedUserLogin_FK varchar(50)
AS
SET NOCOUNT ON
UPDATE tblClosingCosts SET
	ClosingCostsPropertyUC_FK = @ClosingCostsPropertyUC_FK,
	ClosingCostsDescription = @ClosingCostsDescription,
	ClosingCostsAmount = @ClosingCostsAmount,
	ClosingCostsComments = @ClosingCostsComments,
	ClosingCostsDateTimeEntered = @ClosingCostsDateTimeEntered,
	ClosingCostsWhoEnteredUserLogin_FK = @ClosingCostsWhoEnteredUserLogin_FK,
	ClosingCostsDateTimeModified = @ClosingCostsDateTimeModified,
	ClosingCostsWhoModifiedUserLogin_FK = @ClosingCostsWhoModifiedUserLogin_FK
WHERE ClosingCostsUC = @ClosingCostsUC
GO

CREATE PROCEDURE usp_GetClosingCost
	@ClosingCostsUC int
AS
SELECT * FROM tblClosingCosts WHERE ClosingCostsUC = @ClosingCostsUC
GO

-- Every closing cost (the closing costs list).
CREATE PROCEDURE usp_GetClosingCosts
AS
SELECT * FROM tblClosingCosts ORDER BY ClosingCostsPropertyUC_FK, ClosingCostsUC
GO

CREATE PROCEDURE usp_GetClosingCostsOnProperty
	@PropertyUC int
AS
SELECT * FROM tblClosingCosts WHERE ClosingCostsPropertyUC_FK = @PropertyUC ORDER BY ClosingCostsUC
GO

CREATE PROCEDURE usp_DeleteClosingCosts
	@ClosingCostsUC int
AS
SET NOCOUNT ON
DELETE FROM tblClosingCosts WHERE ClosingCostsUC = @ClosingCostsUC
GO

-- Additional income of a property -----------------------------------------------------------------------------

CREATE PROCEDURE usp_AddIncome
	@PropAddIncomeUC int,
	@PropAddIncomePropertyUC_FK int,
	@PropAddIncomeName varchar(100),
	@PropAddIncomeAmount money,
	@PropAddIncomeComments varchar(8000),
	@PropAddIncomeDateTimeEntered datetime,
	@PropAddIncomeWhoEnteredUserLogin_FK varchar(50),
	@PropAddIncomeDateTimeModified datetime,
	@PropAddIncomeWhoModifiedUserLogin_FK varchar(50)
AS
SET NOCOUNT ON
INSERT INTO tblPropertyAddIncome (PropAddIncomeUC, PropAddIncomePropertyUC_FK, PropAddIncomeName, PropAddIncomeAmount, PropAddIncomeComments,
	PropAddIncomeDateTimeEntered, PropAddIncomeWhoEnteredUserLogin_FK, PropAddIncomeDateTimeModified,
	PropAddIncomeWhoModifiedUserLogin_FK)
VALUES (@PropAddIncomeUC, @PropAddIncomePropertyUC_FK, @PropAddIncomeName, @PropAddIncomeAmount,
	@PropAddIncomeComments, @PropAddIncomeDateTimeEntered, @PropAddIncomeWhoEnteredUserLogin_FK,
	@PropAddIncomeDateTimeModified, @PropAddIncomeWhoModifiedUserLogin_FK)
GO

CREATE PROCEDURE usp_UpdateIncome
	@PropAddIncomeUC int,
	@PropAddIncomePropertyUC_FK int,
	@PropAddIncomeName varchar(100),
	@PropAddIncomeAmount money,
	@PropAddIncomeComments varchar(8000),
	@PropAddIncomeDateTimeEntered datetime,
	@PropAddIncomeWhoEnteredUserLogin_FK varchar(50),
	@PropAddIncomeDateTimeModified datetime,
	@PropAddIncomeWhoModifiedUserLogin_FK varchar(50)
AS
SET NOCOUNT ON
UPDATE tblPropertyAddIncome SET
	PropAddIncomePropertyUC_FK = @PropAddIncomePropertyUC_FK,
	PropAddIncomeName = @PropAddIncomeName,
	PropAddIncomeAmount = @PropAddIncomeAmount,
	PropAddIncomeComments = @PropAddIncomeComments,
	PropAddIncomeDateTimeEntered = @PropAddIncomeDateTimeEntered,
	PropAddIncomeWhoEnteredUserLogin_FK = @PropAddIncomeWhoEnteredUserLogin_FK,
	PropAddIncomeDateTimeModified = @PropAddIncomeDateTimeModified,
	PropAddIncomeWhoModifiedUserLogin_FK = @PropAddIncomeWhoModifiedUserLogin_FK
WHERE PropAddIncomeUC = @PropAddIncomeUC
GO

-- One income row; called without a code (the income list) every row.
CREATE PROCEDURE usp_GetIncome
	@PropAddIncomeUC int = NULL
AS
SELECT * FROM tblPropertyAddIncome WHERE @PropAddIncomeUC IS NULL OR PropAddIncomeUC = @PropAddIncomeUC
ORDER BY PropAddIncomeUC
GO

CREATE PROCEDURE usp_GetIncomeOnProperty
	@PropertyUC int
AS
SELECT * FROM tblPropertyAddIncome WHERE PropAddIncomePropertyUC_FK = @PropertyUC ORDER BY PropAddIncomeUC
GO

CREATE PROCEDURE usp_DeleteIncome
	@PropAddIncomeUC int
AS
SET NOCOUNT ON
DELETE FROM tblPropertyAddIncome WHERE PropAddIncomeUC = @PropAddIncomeUC
GO

-- Expenses of a property --------------------------------------------------------------------------------------
-- An expense row holds the name and the amounts of the three years shown; each year's amount is also kept as a
-- detail row (tblPropExpenseDetail: expense, property, year, amount) that the crosstab reads.

CREATE PROCEDURE usp_InsertElseUpdateExpenses
	@AddFlag bit,
	@PropExpenseUC int,
	@PropExpensePropertyUC_FK int,
	@PropExpenseName varchar(100),
	@PropExpenseAmountCurr money,
	@PropExpenseAmountColA money,
	@PropExpenseAmountColB money,
	@PropExpenseComments varchar(8000),
	@PropExpenseDateTimeEntered datetime,
	@PropExpenseWhoEnteredUserLogin_FK varchar(50),
	@PropExpenseDateTimeModified datetime,
	@PropExpenseWhoModifiedUserLogin_FK varchar(50),
	@PropExpenseDetailYear1 varchar(4),
	@PropExpenseDetailAmount1 money,
	@PropExpenseDetailYear2 varchar(4),
	@PropExpenseDetailAmount2 money,
	@PropExpenseDetailYear3 varchar(4),
	@PropExpenseDetailAmount3 money
AS
SET NOCOUNT ON
IF @AddFlag = 1
	INSERT INTO tblPropertyExpenses (PropExpenseUC, PropExpensePropertyUC_FK, PropExpenseName, PropExpenseAmountCurr, PropExpenseAmountColA,
		PropExpenseAmountColB, PropExpenseComments, PropExpenseDateTimeEntered, PropExpenseWhoEnteredUserLogin_FK,
		PropExpenseDateTimeModified, PropExpenseWhoModifiedUserLogin_FK)
	VALUES (@PropExpenseUC, @PropExpensePropertyUC_FK, @PropExpenseName, @PropExpenseAmountCurr, @PropExpenseAmountColA,
		@PropExpenseAmountColB, @PropExpenseComments, @PropExpenseDateTimeEntered, @PropExpenseWhoEnteredUserLogin_FK,
		@PropExpenseDateTimeModified, @PropExpenseWhoModifiedUserLogin_FK)
ELSE
	UPDATE tblPropertyExpenses SET PropExpensePropertyUC_FK = @PropExpensePropertyUC_FK, PropExpenseName = @PropExpenseName,
		PropExpenseAmountCurr = @PropExpenseAmountCurr, PropExpenseAmountColA = @PropExpenseAmountColA,
		PropExpenseAmountColB = @PropExpenseAmountColB, PropExpenseComments = @PropExpenseComments,
		PropExpenseDateTimeEntered = @PropExpenseDateTimeEntered, PropExpenseWhoEnteredUserLogin_FK = @PropExpenseWhoEnteredUserLogin_FK,
		PropExpenseDateTimeModified = @PropExpenseDateTimeModified, PropExpenseWhoModifiedUserLogin_FK = @PropExpenseWhoModifiedUserLogin_FK
	WHERE PropExpenseUC = @PropExpenseUC
DELETE FROM tblPropExpenseDetail WHERE PropExpenseDetailPropExpenseUC_FK = @PropExpenseUC
	AND PropExpenseDetailYear IN (ISNULL(@PropExpenseDetailYear1, ''), ISNULL(@PropExpenseDetailYear2, ''), ISNULL(@PropExpenseDetailYear3, ''))
IF ISNULL(@PropExpenseDetailYear1, '') <> ''
	INSERT INTO tblPropExpenseDetail (PropExpenseDetailPropExpenseUC_FK, PropExpenseDetailPropertyUC_FK, PropExpenseDetailYear, PropExpenseDetailAmount)
	VALUES (@PropExpenseUC, @PropExpensePropertyUC_FK, @PropExpenseDetailYear1, @PropExpenseDetailAmount1)
IF ISNULL(@PropExpenseDetailYear2, '') <> '' AND ISNULL(@PropExpenseDetailYear2, '') <> ISNULL(@PropExpenseDetailYear1, '')
	INSERT INTO tblPropExpenseDetail (PropExpenseDetailPropExpenseUC_FK, PropExpenseDetailPropertyUC_FK, PropExpenseDetailYear, PropExpenseDetailAmount)
	VALUES (@PropExpenseUC, @PropExpensePropertyUC_FK, @PropExpenseDetailYear2, @PropExpenseDetailAmount2)
IF ISNULL(@PropExpenseDetailYear3, '') <> '' AND ISNULL(@PropExpenseDetailYear3, '') NOT IN (ISNULL(@PropExpenseDetailYear1, ''), ISNULL(@PropExpenseDetailYear2, ''))
	INSERT INTO tblPropExpenseDetail (PropExpenseDetailPropExpenseUC_FK, PropExpenseDetailPropertyUC_FK, PropExpenseDetailYear, PropExpenseDetailAmount)
	VALUES (@PropExpenseUC, @PropExpensePropertyUC_FK, @PropExpenseDetailYear3, @PropExpenseDetailAmount3)
GO

CREATE PROCEDURE usp_GetExpense
	@PropExpenseUC int
AS
SELECT * FROM tblPropertyExpenses WHERE PropExpenseUC = @PropExpenseUC
GO

CREATE PROCEDURE usp_GetExpensesOnProperty
	@PropertyUC int
AS
SELECT * FROM tblPropertyExpenses WHERE PropExpensePropertyUC_FK = @PropertyUC ORDER BY PropExpenseName
GO

-- The property's expenses with one column per year from @MinYear to @MaxYear that has detail rows on the property,
-- named by the year and holding that year's amount.
CREATE PROCEDURE usp_GetExpenseDetail_Crosstab
	@PropertyUC int,
	@MinYear varchar(4),
	@MaxYear varchar(4)
AS
SET NOCOUNT ON
DECLARE @sql nvarchar(max), @year int, @y varchar(4)
SET @sql = 'SELECT E.*'
SET @year = CAST(@MinYear AS int)
WHILE @year <= CAST(@MaxYear AS int)
BEGIN
	SET @y = CAST(@year AS varchar(4))
	IF EXISTS (SELECT * FROM tblPropExpenseDetail WHERE PropExpenseDetailPropertyUC_FK = @PropertyUC AND PropExpenseDetailYear = @y)
		SET @sql = @sql + ', (SELECT SUM(X.PropExpenseDetailAmount) FROM tblPropExpenseDetail X WHERE X.PropExpenseDetailPropExpenseUC_FK = E.PropExpenseUC'
			+ ' AND X.PropExpenseDetailYear = ''' + @y + ''') AS [' + @y + ']'
	SET @year = @year + 1
END
SET @sql = @sql + ' FROM tblPropertyExpenses E WHERE E.PropExpensePropertyUC_FK = @PropertyUC ORDER BY E.PropExpenseName'
EXEC sp_executesql @sql, N'@PropertyUC int', @PropertyUC = @PropertyUC
GO

CREATE PROCEDURE usp_DeleteExpenses
	@PropExpenseUC int
AS
SET NOCOUNT ON
DELETE FROM tblPropExpenseDetail WHERE PropExpenseDetailPropExpenseUC_FK = @PropExpenseUC
DELETE FROM tblPropertyExpenses WHERE PropExpenseUC = @PropExpenseUC
GO

-- Rent roll of a property -------------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddRentRoll
	@RentRollUC int,
	@RentRollPropertyUC_FK int,
	@RentRollTenantNameUC_FK varchar(100),
	@RentRollUnitNumber varchar(50),
	@RentRollStartDate datetime,
	@RentRollEndDate datetime,
	@RentRollMonthlyRent money,
	@RentRollAnnualRent money,
	@RentRollAnnualRentPSF money,
	@RentRollSqFeet int,
	@RentRollSecurityDeposit varchar(20),
	@RentRollComments varchar(8000),
	@RentRollDateTimeEntered datetime,
	@RentRollWhoEnteredUserLogin_FK varchar(100),
	@RentRollDateTimeModified datetime,
	@RentRollWhoModifiedUserLogin_FK varchar(100),
	@RentRollCAM money,
	@RentRollTaxes money,
	@RentRollInsurance money,
	@RentRollBedrooms int,
	@RentRollBathrooms smallint,
	@RentRollRooms smallint,
	@RentRollPropSpaceTypeUC_FK int,
	@RentRollPercentOfSqFt decimal(18,4),
	@RentRollTenantName varchar(100)
AS
SET NOCOUNT ON
INSERT INTO tblRentRoll (RentRollUC, RentRollPropertyUC_FK, RentRollTenantNameUC_FK, RentRollUnitNumber, RentRollStartDate,
	RentRollEndDate, RentRollMonthlyRent, RentRollAnnualRent, RentRollAnnualRentPSF, RentRollSqFeet,
	RentRollSecurityDeposit, RentRollComments, RentRollDateTimeEntered, RentRollWhoEnteredUserLogin_FK,
	RentRollDateTimeModified, RentRollWhoModifiedUserLogin_FK, RentRollCAM, RentRollTaxes, RentRollInsurance,
	RentRollBedrooms, RentRollBathrooms, RentRollRooms, RentRollPropSpaceTypeUC_FK, RentRollPercentOfSqFt,
	RentRollTenantName)
VALUES (@RentRollUC, @RentRollPropertyUC_FK, @RentRollTenantNameUC_FK, @RentRollUnitNumber, @RentRollStartDate,
	@RentRollEndDate, @RentRollMonthlyRent, @RentRollAnnualRent, @RentRollAnnualRentPSF, @RentRollSqFeet,
	@RentRollSecurityDeposit, @RentRollComments, @RentRollDateTimeEntered, @RentRollWhoEnteredUserLogin_FK,
	@RentRollDateTimeModified, @RentRollWhoModifiedUserLogin_FK, @RentRollCAM, @RentRollTaxes, @RentRollInsurance,
	@RentRollBedrooms, @RentRollBathrooms, @RentRollRooms, @RentRollPropSpaceTypeUC_FK, @RentRollPercentOfSqFt,
	@RentRollTenantName)
GO

CREATE PROCEDURE usp_UpdateRentRoll
	@RentRollUC int,
	@RentRollPropertyUC_FK int,
	@RentRollTenantNameUC_FK varchar(100),
	@RentRollUnitNumber varchar(50),
	@RentRollStartDate datetime,
	@RentRollEndDate datetime,
	@RentRollMonthlyRent money,
	@RentRollAnnualRent money,
	@RentRollAnnualRentPSF money,
	@RentRollSqFeet int,
	@RentRollSecurityDeposit varchar(20),
	@RentRollComments varchar(8000),
	@RentRollDateTimeEntered datetime,
	@RentRollWhoEnteredUserLogin_FK varchar(100),
	@RentRollDateTimeModified datetime,
	@RentRollWhoModifiedUserLogin_FK varchar(100),
	@RentRollCAM money,
	@RentRollTaxes money,
	@RentRollInsurance money,
	@RentRollBedrooms int,
	@RentRollBathrooms smallint,
	@RentRollRooms smallint,
	@RentRollPropSpaceTypeUC_FK int,
	@RentRollPercentOfSqFt decimal(18,4),
	@RentRollTenantName varchar(100)
AS
SET NOCOUNT ON
UPDATE tblRentRoll SET
	RentRollPropertyUC_FK = @RentRollPropertyUC_FK,
	RentRollTenantNameUC_FK = @RentRollTenantNameUC_FK,
	RentRollUnitNumber = @RentRollUnitNumber,
	RentRollStartDate = @RentRollStartDate,
	RentRollEndDate = @RentRollEndDate,
	RentRollMonthlyRent = @RentRollMonthlyRent,
	RentRollAnnualRent = @RentRollAnnualRent,
	RentRollAnnualRentPSF = @RentRollAnnualRentPSF,
	RentRollSqFeet = @RentRollSqFeet,
	RentRollSecurityDeposit = @RentRollSecurityDeposit,
	RentRollComments = @RentRollComments,
	RentRollDateTimeEntered = @RentRollDateTimeEntered,
	RentRollWhoEnteredUserLogin_FK = @RentRollWhoEnteredUserLogin_FK,
	RentRollDateTimeModified = @RentRollDateTimeModified,
	RentRollWhoModifiedUserLogin_FK = @RentRollWhoModifiedUserLogin_FK,
	RentRollCAM = @RentRollCAM,
	RentRollTaxes = @RentRollTaxes,
	RentRollInsurance = @RentRollInsurance,
	RentRollBedrooms = @RentRollBedrooms,
	RentRollBathrooms = @RentRollBathrooms,
	RentRollRooms = @RentRollRooms,
	RentRollPropSpaceTypeUC_FK = @RentRollPropSpaceTypeUC_FK,
	RentRollPercentOfSqFt = @RentRollPercentOfSqFt,
	RentRollTenantName = @RentRollTenantName
WHERE RentRollUC = @RentRollUC
GO

-- The rent roll row with its property's classification.
CREATE PROCEDURE usp_GetRentRoll
	@RentRollUC int
AS
SELECT R.*, P.PropertyClassificationUC_FK FROM tblRentRoll R LEFT JOIN tblProperty P ON P.PropertyUC = R.RentRollPropertyUC_FK
WHERE R.RentRollUC = @RentRollUC
GO

CREATE PROCEDURE usp_GetRentRollsOnProperty
	@PropertyUC int
AS
SELECT R.*, P.PropertyClassificationUC_FK FROM tblRentRoll R LEFT JOIN tblProperty P ON P.PropertyUC = R.RentRollPropertyUC_FK
WHERE R.RentRollPropertyUC_FK = @PropertyUC
	OR R.RentRollPropertyUC_FK IN (SELECT CAST(H.ChildProperty AS int) FROM tblPropertyHierarchy H WHERE H.ParentProperty = CAST(@PropertyUC AS varchar(20)))
ORDER BY R.RentRollUnitNumber, R.RentRollUC
GO

CREATE PROCEDURE usp_DeleteRentRoll
	@RentRollUC int
AS
SET NOCOUNT ON
DELETE FROM tblRentRoll WHERE RentRollUC = @RentRollUC
GO

-- Financials of a property and the calculators ----------------------------------------------------------------

CREATE PROCEDURE usp_AddPropertyFinancial
	@PropertyFinancialsUC int,
	@PropertyFinancialsPropertyUC_FK int,
	@PropertyFinancialsCalculatorType int,
	@PropertyFinancialsEffectiveGrossIncome varchar(20),
	@PropertyFinancialsVacancyPercent varchar(20),
	@PropertyFinancialsVacancyDollars varchar(20),
	@PropertyFinancialsReserveExpenses varchar(20),
	@PropertyFinancialsLoanType varchar(20),
	@PropertyFinancialsCapRate varchar(20),
	@PropertyFinancialsInterestRate varchar(20),
	@PropertyFinancialsLTV varchar(20),
	@PropertyFinancialsPurchasePrice varchar(20),
	@PropertyFinancialsLoanAmount varchar(20),
	@PropertyFinancialsTerm int,
	@PropertyFinancialsAmort int,
	@PropertyFinancialsOtherIncome varchar(20),
	@PropertyFinancialsRentalIncome varchar(20),
	@PropertyFinancialsAdditionalRentalIncome varchar(20),
	@PropertyFinancialsManagementExpensePercent varchar(20),
	@PropertyFinancialsManagementExpenseDollars varchar(20),
	@PropertyFinancialsOtherExpenses varchar(20),
	@PropertyFinancialsTotalExpenses varchar(20),
	@PropertyFinancialsExpensesYrMin varchar(4),
	@PropertyFinancialsExpensesYrMax varchar(4),
	@PropertyFinancialsNOIBeforeRR varchar(20),
	@PropertyFinancialsNOIAfterRR varchar(20),
	@PropertyFinancialsROI_PurchasePrice varchar(20),
	@PropertyFinancialsROI_ClosingCostPercent varchar(20),
	@PropertyFinancialsROI_ClosingCostDollars varchar(20),
	@PropertyFinancialsROI_LoanAmount varchar(20),
	@PropertyFinancialsROI_NOI varchar(20),
	@PropertyFinancialsROI_MonthlyPI varchar(20),
	@PropertyFinancialsTIDollars varchar(20),
	@PropertyFinancialsTIDollarsPerSqFt varchar(20),
	@PropertyFinancialsTISqFt varchar(20),
	@PropertyFinancialsTIDollarsPerUnit varchar(20),
	@PropertyFinancialsTIUnits varchar(20),
	@PropertyFinancialsLCDollars varchar(20),
	@PropertyFinancialsLCDollarsPerSqFt varchar(20),
	@PropertyFinancialsLCSqFt varchar(20),
	@PropertyFinancialsLCDollarsPerUnit varchar(20),
	@PropertyFinancialsLCUnits varchar(20),
	@PropertyFinancialsComments varchar(8000),
	@PropertyFinancialsTITypeSelected int,
	@PropertyFinancialsLCTypeSelected int,
	@PropertyFinancialsDownPayment varchar(20),
	@PropertyFinancialsResTaxes varchar(20),
	@PropertyFinancialsResInsurance varchar(20),
	@PropertyFinancialsDateTimeEntered datetime,
	@PropertyFinancialsWhoEnteredUserLogin_FK varchar(50),
	@PropertyFinancialsDateTimeModified datetime,
	@PropertyFinancialsWhoModifiedUserLogin_FK varchar(50)
AS
SET NOCOUNT ON
INSERT INTO tblPropertyFinancials (PropertyFinancialsUC, PropertyFinancialsPropertyUC_FK, PropertyFinancialsCalculatorType,
	PropertyFinancialsEffectiveGrossIncome, PropertyFinancialsVacancyPercent, PropertyFinancialsVacancyDollars,
	PropertyFinancialsReserveExpenses, PropertyFinancialsLoanType, PropertyFinancialsCapRate,
	PropertyFinancialsInterestRate, PropertyFinancialsLTV, PropertyFinancialsPurchasePrice,
	PropertyFinancialsLoanAmount, PropertyFinancialsTerm, PropertyFinancialsAmort, PropertyFinancialsOtherIncome,
	PropertyFinancialsRentalIncome, PropertyFinancialsAdditionalRentalIncome,
	PropertyFinancialsManagementExpensePercent, PropertyFinancialsManagementExpenseDollars,
	PropertyFinancialsOtherExpenses, PropertyFinancialsTotalExpenses, PropertyFinancialsExpensesYrMin,
	PropertyFinancialsExpensesYrMax, PropertyFinancialsNOIBeforeRR, PropertyFinancialsNOIAfterRR,
	PropertyFinancialsROI_PurchasePrice, PropertyFinancialsROI_ClosingCostPercent,
	PropertyFinancialsROI_ClosingCostDollars, PropertyFinancialsROI_LoanAmount, PropertyFinancialsROI_NOI,
	PropertyFinancialsROI_MonthlyPI, PropertyFinancialsTIDollars, PropertyFinancialsTIDollarsPerSqFt,
	PropertyFinancialsTISqFt, PropertyFinancialsTIDollarsPerUnit, PropertyFinancialsTIUnits,
	PropertyFinancialsLCDollars, PropertyFinancialsLCDollarsPerSqFt, PropertyFinancialsLCSqFt,
	PropertyFinancialsLCDollarsPerUnit, PropertyFinancialsLCUnits, PropertyFinancialsComments,
	PropertyFinancialsTITypeSelected, PropertyFinancialsLCTypeSelected, PropertyFinancialsDownPayment,
	PropertyFinancialsResTaxes, PropertyFinancialsResInsurance, PropertyFinancialsDateTimeEntered,
	PropertyFinancialsWhoEnteredUserLogin_FK, PropertyFinancialsDateTimeModified,
	PropertyFinancialsWhoModifiedUserLogin_FK)
VALUES (@PropertyFinancialsUC, @PropertyFinancialsPropertyUC_FK, @PropertyFinancialsCalculatorType,
	@PropertyFinancialsEffectiveGrossIncome, @PropertyFinancialsVacancyPercent, @PropertyFinancialsVacancyDollars,
	@PropertyFinancialsReserveExpenses, @PropertyFinancialsLoanType, @PropertyFinancialsCapRate,
	@PropertyFinancialsInterestRate, @PropertyFinancialsLTV, @PropertyFinancialsPurchasePrice,
	@PropertyFinancialsLoanAmount, @PropertyFinancialsTerm, @PropertyFinancialsAmort,
	@PropertyFinancialsOtherIncome, @PropertyFinancialsRentalIncome, @PropertyFinancialsAdditionalRentalIncome,
	@PropertyFinancialsManagementExpensePercent, @PropertyFinancialsManagementExpenseDollars,
	@PropertyFinancialsOtherExpenses, @PropertyFinancialsTotalExpenses, @PropertyFinancialsExpensesYrMin,
	@PropertyFinancialsExpensesYrMax, @PropertyFinancialsNOIBeforeRR, @PropertyFinancialsNOIAfterRR,
	@PropertyFinancialsROI_PurchasePrice, @PropertyFinancialsROI_ClosingCostPercent,
	@PropertyFinancialsROI_ClosingCostDollars, @PropertyFinancialsROI_LoanAmount, @PropertyFinancialsROI_NOI,
	@PropertyFinancialsROI_MonthlyPI, @PropertyFinancialsTIDollars, @PropertyFinancialsTIDollarsPerSqFt,
	@PropertyFinancialsTISqFt, @PropertyFinancialsTIDollarsPerUnit, @PropertyFinancialsTIUnits,
	@PropertyFinancialsLCDollars, @PropertyFinancialsLCDollarsPerSqFt, @PropertyFinancialsLCSqFt,
	@PropertyFinancialsLCDollarsPerUnit, @PropertyFinancialsLCUnits, @PropertyFinancialsComments,
	@PropertyFinancialsTITypeSelected, @PropertyFinancialsLCTypeSelected, @PropertyFinancialsDownPayment,
	@PropertyFinancialsResTaxes, @PropertyFinancialsResInsurance, @PropertyFinancialsDateTimeEntered,
	@PropertyFinancialsWhoEnteredUserLogin_FK, @PropertyFinancialsDateTimeModified,
	@PropertyFinancialsWhoModifiedUserLogin_FK)
GO

CREATE PROCEDURE usp_UpdatePropertyFinancial
	@PropertyFinancialsUC int,
	@PropertyFinancialsPropertyUC_FK int,
	@PropertyFinancialsCalculatorType int,
	@PropertyFinancialsEffectiveGrossIncome varchar(20),
	@PropertyFinancialsVacancyPercent varchar(20),
	@PropertyFinancialsVacancyDollars varchar(20),
	@PropertyFinancialsReserveExpenses varchar(20),
	@PropertyFinancialsLoanType varchar(20),
	@PropertyFinancialsCapRate varchar(20),
	@PropertyFinancialsInterestRate varchar(20),
	@PropertyFinancialsLTV varchar(20),
	@PropertyFinancialsPurchasePrice varchar(20),
	@PropertyFinancialsLoanAmount varchar(20),
	@PropertyFinancialsTerm int,
	@PropertyFinancialsAmort int,
	@PropertyFinancialsOtherIncome varchar(20),
	@PropertyFinancialsRentalIncome varchar(20),
	@PropertyFinancialsAdditionalRentalIncome varchar(20),
	@PropertyFinancialsManagementExpensePercent varchar(20),
	@PropertyFinancialsManagementExpenseDollars varchar(20),
	@PropertyFinancialsOtherExpenses varchar(20),
	@PropertyFinancialsTotalExpenses varchar(20),
	@PropertyFinancialsExpensesYrMin varchar(4),
	@PropertyFinancialsExpensesYrMax varchar(4),
	@PropertyFinancialsNOIBeforeRR varchar(20),
	@PropertyFinancialsNOIAfterRR varchar(20),
	@PropertyFinancialsROI_PurchasePrice varchar(20),
	@PropertyFinancialsROI_ClosingCostPercent varchar(20),
	@PropertyFinancialsROI_ClosingCostDollars varchar(20),
	@PropertyFinancialsROI_LoanAmount varchar(20),
	@PropertyFinancialsROI_NOI varchar(20),
	@PropertyFinancialsROI_MonthlyPI varchar(20),
	@PropertyFinancialsTIDollars varchar(20),
	@PropertyFinancialsTIDollarsPerSqFt varchar(20),
	@PropertyFinancialsTISqFt varchar(20),
	@PropertyFinancialsTIDollarsPerUnit varchar(20),
	@PropertyFinancialsTIUnits varchar(20),
	@PropertyFinancialsLCDollars varchar(20),
	@PropertyFinancialsLCDollarsPerSqFt varchar(20),
	@PropertyFinancialsLCSqFt varchar(20),
	@PropertyFinancialsLCDollarsPerUnit varchar(20),
	@PropertyFinancialsLCUnits varchar(20),
	@PropertyFinancialsComments varchar(8000),
	@PropertyFinancialsTITypeSelected int,
	@PropertyFinancialsLCTypeSelected int,
	@PropertyFinancialsDownPayment varchar(20),
	@PropertyFinancialsResTaxes varchar(20),
	@PropertyFinancialsResInsurance varchar(20),
	@PropertyFinancialsDateTimeEntered datetime,
	@PropertyFinancialsWhoEnteredUserLogin_FK varchar(50),
	@PropertyFinancialsDateTimeModified datetime,
	@PropertyFinancialsWhoModifiedUserLogin_FK varchar(50)
AS
SET NOCOUNT ON
UPDATE tblPropertyFinancials SET
	PropertyFinancialsPropertyUC_FK = @PropertyFinancialsPropertyUC_FK,
	PropertyFinancialsCalculatorType = @PropertyFinancialsCalculatorType,
	PropertyFinancialsEffectiveGrossIncome = @PropertyFinancialsEffectiveGrossIncome,
	PropertyFinancialsVacancyPercent = @PropertyFinancialsVacancyPercent,
	PropertyFinancialsVacancyDollars = @PropertyFinancialsVacancyDollars,
	PropertyFinancialsReserveExpenses = @PropertyFinancialsReserveExpenses,
	PropertyFinancialsLoanType = @PropertyFinancialsLoanType,
	PropertyFinancialsCapRate = @PropertyFinancialsCapRate,
	PropertyFinancialsInterestRate = @PropertyFinancialsInterestRate,
	PropertyFinancialsLTV = @PropertyFinancialsLTV,
	PropertyFinancialsPurchasePrice = @PropertyFinancialsPurchasePrice,
	PropertyFinancialsLoanAmount = @PropertyFinancialsLoanAmount,
	PropertyFinancialsTerm = @PropertyFinancialsTerm,
	PropertyFinancialsAmort = @PropertyFinancialsAmort,
	PropertyFinancialsOtherIncome = @PropertyFinancialsOtherIncome,
	PropertyFinancialsRentalIncome = @PropertyFinancialsRentalIncome,
	PropertyFinancialsAdditionalRentalIncome = @PropertyFinancialsAdditionalRentalIncome,
	PropertyFinancialsManagementExpensePercent = @PropertyFinancialsManagementExpensePercent,
	PropertyFinancialsManagementExpenseDollars = @PropertyFinancialsManagementExpenseDollars,
	PropertyFinancialsOtherExpenses = @PropertyFinancialsOtherExpenses,
	PropertyFinancialsTotalExpenses = @PropertyFinancialsTotalExpenses,
	PropertyFinancialsExpensesYrMin = @PropertyFinancialsExpensesYrMin,
	PropertyFinancialsExpensesYrMax = @PropertyFinancialsExpensesYrMax,
	PropertyFinancialsNOIBeforeRR = @PropertyFinancialsNOIBeforeRR,
	PropertyFinancialsNOIAfterRR = @PropertyFinancialsNOIAfterRR,
	PropertyFinancialsROI_PurchasePrice = @PropertyFinancialsROI_PurchasePrice,
	PropertyFinancialsROI_ClosingCostPercent = @PropertyFinancialsROI_ClosingCostPercent,
	PropertyFinancialsROI_ClosingCostDollars = @PropertyFinancialsROI_ClosingCostDollars,
	PropertyFinancialsROI_LoanAmount = @PropertyFinancialsROI_LoanAmount,
	PropertyFinancialsROI_NOI = @PropertyFinancialsROI_NOI,
	PropertyFinancialsROI_MonthlyPI = @PropertyFinancialsROI_MonthlyPI,
	PropertyFinancialsTIDollars = @PropertyFinancialsTIDollars,
	PropertyFinancialsTIDollarsPerSqFt = @PropertyFinancialsTIDollarsPerSqFt,
	PropertyFinancialsTISqFt = @PropertyFinancialsTISqFt,
	PropertyFinancialsTIDollarsPerUnit = @PropertyFinancialsTIDollarsPerUnit,
	PropertyFinancialsTIUnits = @PropertyFinancialsTIUnits,
	PropertyFinancialsLCDollars = @PropertyFinancialsLCDollars,
	PropertyFinancialsLCDollarsPerSqFt = @PropertyFinancialsLCDollarsPerSqFt,
	PropertyFinancialsLCSqFt = @PropertyFinancialsLCSqFt,
	PropertyFinancialsLCDollarsPerUnit = @PropertyFinancialsLCDollarsPerUnit,
	PropertyFinancialsLCUnits = @PropertyFinancialsLCUnits,
	PropertyFinancialsComments = @PropertyFinancialsComments,
	PropertyFinancialsTITypeSelected = @PropertyFinancialsTITypeSelected,
	PropertyFinancialsLCTypeSelected = @PropertyFinancialsLCTypeSelected,
	PropertyFinancialsDownPayment = @PropertyFinancialsDownPayment,
	PropertyFinancialsResTaxes = @PropertyFinancialsResTaxes,
	PropertyFinancialsResInsurance = @PropertyFinancialsResInsurance,
	PropertyFinancialsDateTimeEntered = @PropertyFinancialsDateTimeEntered,
	PropertyFinancialsWhoEnteredUserLogin_FK = @PropertyFinancialsWhoEnteredUserLogin_FK,
	PropertyFinancialsDateTimeModified = @PropertyFinancialsDateTimeModified,
	PropertyFinancialsWhoModifiedUserLogin_FK = @PropertyFinancialsWhoModifiedUserLogin_FK
WHERE PropertyFinancialsUC = @PropertyFinancialsUC
GO

CREATE PROCEDURE usp_GetPropertyFinancial
	@PropertyUC int
AS
SELECT TOP 1 * FROM tblPropertyFinancials WHERE PropertyFinancialsPropertyUC_FK = @PropertyUC ORDER BY PropertyFinancialsUC
GO

-- Every property's financials (TalneVioDataSet's usp_GetPropertyFinancials).
CREATE PROCEDURE usp_GetPropertyFinancials
AS
SELECT * FROM tblPropertyFinancials ORDER BY PropertyFinancialsUC
GO

-- The figures a user last saved in a calculator (by calculator type).
CREATE PROCEDURE usp_GetPropertyFinancialForCalculator
	@CalculatorType int,
	@UserLogin varchar(100)
AS
SELECT TOP 1 * FROM tblPropertyFinancials WHERE PropertyFinancialsCalculatorType = @CalculatorType
	AND (PropertyFinancialsWhoModifiedUserLogin_FK = @UserLogin
		OR (PropertyFinancialsWhoModifiedUserLogin_FK IS NULL AND PropertyFinancialsWhoEnteredUserLogin_FK = @UserLogin))
ORDER BY PropertyFinancialsUC DESC
GO

CREATE PROCEDURE usp_DeletePropertyFinancial
	@PropertyUC int
AS
SET NOCOUNT ON
DELETE FROM tblPropertyFinancials WHERE PropertyFinancialsPropertyUC_FK = @PropertyUC
GO
