-- The stored procedures of property: property records, packages, related salespeople, zip codes, price analysis,
-- custom attributes (fields, lookup lists, values) and custom features, each written from its callers in 015 ZallaLix
-- (SYSATRAProperty, SYSATRAPropertyRelatedSalespeople, SYSATRAZipCode, SYSATRAPriceAnalysis, SYSATRACustomAttribute*,
-- SYSATRACustomFeatures), 012 SRBusinessLogic and 011 TalneVio: the parameters they pass, the columns they read.
-- Lists of keys arrive as comma-separated text and are matched with CHARINDEX on ',' + list + ','; a team list holding
-- 0 lets every record through.

-- Properties ----------------------------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddProperty
	@PropertyUC int,
	@PropertyTypeUC_FK int,
	@PropertyFileAsName varchar(100),
	@PropertyChildCount int,
	@PropertyParentCount int,
	@PropertyDescription varchar(3000),
	@PropertyStreetNumber varchar(100),
	@PropertyStreetName varchar(50),
	@PropertyCity varchar(50),
	@PropertyState varchar(50),
	@PropertyZip varchar(50),
	@PropertyCounty varchar(50),
	@PropertyLocation varchar(500),
	@PropertyNeighborhoodUC_FK int,
	@PropertyBoroughCode_FK varchar(50),
	@PropertyBlock varchar(50),
	@PropertyLot varchar(50),
	@PropertySqFeet int,
	@PropertyNumberFloors int,
	@PropertyNumberBeds int,
	@PropertyNumberBaths decimal(18,4),
	@PropertyNumberRooms decimal(18,4),
	@PropertyRoomLayout varchar(50),
	@PropertyLotSize varchar(50),
	@PropertyBuildingSize varchar(50),
	@PropertyNumberBuildings int,
	@PropertyNumberTotalUnits int,
	@PropertyNumberCommercialUnits int,
	@PropertyNumberResidentialUnits int,
	@PropertyNumberRetailUnits int,
	@PropertyBuildingCode_FK varchar(2),
	@PropertyUnitNumber varchar(50),
	@PropertyUnitLine varchar(50),
	@PropertyClassificationUC_FK int,
	@PropertyOwningEntityABookUC_FK int,
	@PropertyMainContactABookUC_FK int,
	@PropertyMyOwn bit,
	@PropertyEnviroIssues text,
	@PropertyPrivate bit,
	@PropertyComments text,
	@PropertyDeleted bit,
	@PropertyDefaultExpensesLoaded bit,
	@PropertyDateTimeEntered datetime,
	@PropertyWhoEnteredUserLogin_FK varchar(100),
	@PropertyDateTimeModified datetime,
	@PropertyWhoModifiedUserLogin_FK varchar(100),
	@PropertyImportBatchUC_FK int,
	@PropertyHouseType int,
	@PropertyFacade int,
	@PropertyHeat int,
	@PropertyWater int,
	@PropertyWaste int,
	@PropertyWaterHeat int,
	@PropertyPool bit,
	@PropertyGarage bit,
	@PropertyNumberIndustrialUnits int,
	@PropertySqFtResidential int,
	@PropertySqFtCommercial int,
	@PropertySqFtRetail int,
	@PropertySqFtIndustrial int,
	@PropertyAutoEntryFromRentRoll bit,
	@PropertyDivisionUC_FK int,
	@PropertyNumAcres varchar(50),
	@PropertySqFtBuildable int,
	@APN varchar(30)
AS
SET NOCOUNT ON
INSERT INTO tblProperty (PropertyUC, PropertyTypeUC_FK, PropertyFileAsName, PropertyChildCount, PropertyParentCount, PropertyDescription,
	PropertyStreetNumber, PropertyStreetName, PropertyCity, PropertyState, PropertyZip, PropertyCounty,
	PropertyLocation, PropertyNeighborhoodUC_FK, PropertyBoroughCode_FK, PropertyBlock, PropertyLot, PropertySqFeet,
	PropertyNumberFloors, PropertyNumberBeds, PropertyNumberBaths, PropertyNumberRooms, PropertyRoomLayout,
	PropertyLotSize, PropertyBuildingSize, PropertyNumberBuildings, PropertyNumberTotalUnits,
	PropertyNumberCommercialUnits, PropertyNumberResidentialUnits, PropertyNumberRetailUnits, PropertyBuildingCode_FK,
	PropertyUnitNumber, PropertyUnitLine, PropertyClassificationUC_FK, PropertyOwningEntityABookUC_FK,
	PropertyMainContactABookUC_FK, PropertyMyOwn, PropertyEnviroIssues, PropertyPrivate, PropertyComments,
	PropertyDeleted, PropertyDefaultExpensesLoaded, PropertyDateTimeEntered, PropertyWhoEnteredUserLogin_FK,
	PropertyDateTimeModified, PropertyWhoModifiedUserLogin_FK, PropertyImportBatchUC_FK, PropertyHouseType,
	PropertyFacade, PropertyHeat, PropertyWater, PropertyWaste, PropertyWaterHeat, PropertyPool, PropertyGarage,
	PropertyNumberIndustrialUnits, PropertySqFtResidential, PropertySqFtCommercial, PropertySqFtRetail,
	PropertySqFtIndustrial, PropertyAutoEntryFromRentRoll, PropertyDivisionUC_FK, PropertyNumAcres,
	PropertySqFtBuildable, PropertyAPN)
VALUES (@PropertyUC, @PropertyTypeUC_FK, @PropertyFileAsName, @PropertyChildCount, @PropertyParentCount,
	@PropertyDescription, @PropertyStreetNumber, @PropertyStreetName, @PropertyCity, @PropertyState, @PropertyZip,
	@PropertyCounty, @PropertyLocation, @PropertyNeighborhoodUC_FK, @PropertyBoroughCode_FK, @PropertyBlock,
	@PropertyLot, @PropertySqFeet, @PropertyNumberFloors, @PropertyNumberBeds, @PropertyNumberBaths,
	@PropertyNumberRooms, @PropertyRoomLayout, @PropertyLotSize, @PropertyBuildingSize, @PropertyNumberBuildings,
	@PropertyNumberTotalUnits, @PropertyNumberCommercialUnits, @PropertyNumberResidentialUnits,
	@PropertyNumberRetailUnits, @PropertyBuildingCode_FK, @PropertyUnitNumber, @PropertyUnitLine,
	@PropertyClassificationUC_FK, @PropertyOwningEntityABookUC_FK, @PropertyMainContactABookUC_FK, @PropertyMyOwn,
	@PropertyEnviroIssues, @PropertyPrivate, @PropertyComments, @PropertyDeleted, @PropertyDefaultExpensesLoaded,
	@PropertyDateTimeEntered, @PropertyWhoEnteredUserLogin_FK, @PropertyDateTimeModified,
	@PropertyWhoModifiedUserLogin_FK, @PropertyImportBatchUC_FK, @PropertyHouseType, @PropertyFacade, @PropertyHeat,
	@PropertyWater, @PropertyWaste, @PropertyWaterHeat, @PropertyPool, @PropertyGarage, @PropertyNumberIndustrialUnits,
	@PropertySqFtResidential, @PropertySqFtCommercial, @PropertySqFtRetail, @PropertySqFtIndustrial,
	@PropertyAutoEntryFromRentRoll, @PropertyDivisionUC_FK, @PropertyNumAcres, @PropertySqFtBuildable, @APN)
GO

CREATE PROCEDURE usp_UpdateProperty
	@PropertyUC int,
	@PropertyTypeUC_FK int,
	@PropertyFileAsName varchar(100),
	@PropertyChildCount int,
	@PropertyParentCount int,
	@PropertyDescription varchar(3000),
	@PropertyStreetNumber varchar(100),
	@PropertyStreetName varchar(50),
	@PropertyCity varchar(50),
	@PropertyState varchar(50),
	@PropertyZip varchar(50),
	@PropertyCounty varchar(50),
	@PropertyLocation varchar(500),
	@PropertyNeighborhoodUC_FK int,
	@PropertyBoroughCode_FK varchar(50),
	@PropertyBlock varchar(50),
	@PropertyLot varchar(50),
	@PropertySqFeet int,
	@PropertyNumberFloors int,
	@PropertyNumberBeds int,
	@PropertyNumberBaths decimal(18,4),
	@PropertyNumberRooms decimal(18,4),
	@PropertyRoomLayout varchar(50),
	@PropertyLotSize varchar(50),
	@PropertyBuildingSize varchar(50),
	@PropertyNumberBuildings int,
	@PropertyNumberTotalUnits int,
	@PropertyNumberCommercialUnits int,
	@PropertyNumberResidentialUnits int,
	@PropertyNumberRetailUnits int,
	@PropertyBuildingCode_FK varchar(2),
	@PropertyUnitNumber varchar(50),
	@PropertyUnitLine varchar(50),
	@PropertyClassificationUC_FK int,
	@PropertyOwningEntityABookUC_FK int,
	@PropertyMainContactABookUC_FK int,
	@PropertyMyOwn bit,
	@PropertyEnviroIssues text,
	@PropertyPrivate bit,
	@PropertyComments text,
	@PropertyDeleted bit,
	@PropertyDefaultExpensesLoaded bit,
	@PropertyDateTimeEntered datetime,
	@PropertyWhoEnteredUserLogin_FK varchar(100),
	@PropertyDateTimeModified datetime,
	@PropertyWhoModifiedUserLogin_FK varchar(100),
	@PropertyImportBatchUC_FK int,
	@PropertyHouseType int,
	@PropertyFacade int,
	@PropertyHeat int,
	@PropertyWater int,
	@PropertyWaste int,
	@PropertyWaterHeat int,
	@PropertyPool bit,
	@PropertyGarage bit,
	@PropertyNumberIndustrialUnits int,
	@PropertySqFtResidential int,
	@PropertySqFtCommercial int,
	@PropertySqFtRetail int,
	@PropertySqFtIndustrial int,
	@PropertyAutoEntryFromRentRoll bit,
	@PropertyDivisionUC_FK int,
	@PropertyNumAcres varchar(50),
	@PropertySqFtBuildable int,
	@APN varchar(30)
AS
SET NOCOUNT ON
UPDATE tblProperty SET
	PropertyTypeUC_FK = @PropertyTypeUC_FK,
	PropertyFileAsName = @PropertyFileAsName,
	PropertyChildCount = @PropertyChildCount,
	PropertyParentCount = @PropertyParentCount,
	PropertyDescription = @PropertyDescription,
	PropertyStreetNumber = @PropertyStreetNumber,
	PropertyStreetName = @PropertyStreetName,
	PropertyCity = @PropertyCity,
	PropertyState = @PropertyState,
	PropertyZip = @PropertyZip,
	PropertyCounty = @PropertyCounty,
	PropertyLocation = @PropertyLocation,
	PropertyNeighborhoodUC_FK = @PropertyNeighborhoodUC_FK,
	PropertyBoroughCode_FK = @PropertyBoroughCode_FK,
	PropertyBlock = @PropertyBlock,
	PropertyLot = @PropertyLot,
	PropertySqFeet = @PropertySqFeet,
	PropertyNumberFloors = @PropertyNumberFloors,
	PropertyNumberBeds = @PropertyNumberBeds,
	PropertyNumberBaths = @PropertyNumberBaths,
	PropertyNumberRooms = @PropertyNumberRooms,
	PropertyRoomLayout = @PropertyRoomLayout,
	PropertyLotSize = @PropertyLotSize,
	PropertyBuildingSize = @PropertyBuildingSize,
	PropertyNumberBuildings = @PropertyNumberBuildings,
	PropertyNumberTotalUnits = @PropertyNumberTotalUnits,
	PropertyNumberCommercialUnits = @PropertyNumberCommercialUnits,
	PropertyNumberResidentialUnits = @PropertyNumberResidentialUnits,
	PropertyNumberRetailUnits = @PropertyNumberRetailUnits,
	PropertyBuildingCode_FK = @PropertyBuildingCode_FK,
	PropertyUnitNumber = @PropertyUnitNumber,
	PropertyUnitLine = @PropertyUnitLine,
	PropertyClassificationUC_FK = @PropertyClassificationUC_FK,
	PropertyOwningEntityABookUC_FK = @PropertyOwningEntityABookUC_FK,
	PropertyMainContactABookUC_FK = @PropertyMainContactABookUC_FK,
	PropertyMyOwn = @PropertyMyOwn,
	PropertyEnviroIssues = @PropertyEnviroIssues,
	PropertyPrivate = @PropertyPrivate,
	PropertyComments = @PropertyComments,
	PropertyDeleted = @PropertyDeleted,
	PropertyDefaultExpensesLoaded = @PropertyDefaultExpensesLoaded,
	PropertyDateTimeEntered = @PropertyDateTimeEntered,
	PropertyWhoEnteredUserLogin_FK = @PropertyWhoEnteredUserLogin_FK,
	PropertyDateTimeModified = @PropertyDateTimeModified,
	PropertyWhoModifiedUserLogin_FK = @PropertyWhoModifiedUserLogin_FK,
	PropertyImportBatchUC_FK = @PropertyImportBatchUC_FK,
	PropertyHouseType = @PropertyHouseType,
	PropertyFacade = @PropertyFacade,
	PropertyHeat = @PropertyHeat,
	PropertyWater = @PropertyWater,
	PropertyWaste = @PropertyWaste,
	PropertyWaterHeat = @PropertyWaterHeat,
	PropertyPool = @PropertyPool,
	PropertyGarage = @PropertyGarage,
	PropertyNumberIndustrialUnits = @PropertyNumberIndustrialUnits,
	PropertySqFtResidential = @PropertySqFtResidential,
	PropertySqFtCommercial = @PropertySqFtCommercial,
	PropertySqFtRetail = @PropertySqFtRetail,
	PropertySqFtIndustrial = @PropertySqFtIndustrial,
	PropertyAutoEntryFromRentRoll = @PropertyAutoEntryFromRentRoll,
	PropertyDivisionUC_FK = @PropertyDivisionUC_FK,
	PropertyNumAcres = @PropertyNumAcres,
	PropertySqFtBuildable = @PropertySqFtBuildable,
	PropertyAPN = @APN
WHERE PropertyUC = @PropertyUC
GO

CREATE PROCEDURE usp_GetProperty
	@PropertyUC int
AS
SELECT * FROM tblProperty WHERE PropertyUC = @PropertyUC
GO

-- What the property preview shows of one property.
CREATE PROCEDURE usp_GetPropertyDataControlInfo
	@PropertyUC int
AS
SELECT * FROM tblProperty WHERE PropertyUC = @PropertyUC
GO

-- Deleting from the lists marks the property deleted; recovering clears the mark; usp_DeleteProperty removes it
-- (SYSATRAProperty.DeleteProperty has removed its other rows first).
CREATE PROCEDURE usp_DeletePropertyFake
	@PropertyUC int
AS
SET NOCOUNT ON
UPDATE tblProperty SET PropertyDeleted = 1 WHERE PropertyUC = @PropertyUC
GO

CREATE PROCEDURE usp_RecoverProperty
	@PropertyUC int
AS
SET NOCOUNT ON
UPDATE tblProperty SET PropertyDeleted = 0 WHERE PropertyUC = @PropertyUC
GO

CREATE PROCEDURE usp_DeleteProperty
	@PropertyUC int
AS
SET NOCOUNT ON
DELETE FROM tblPropertyHierarchy WHERE ParentProperty = CAST(@PropertyUC AS varchar(20)) OR ChildProperty = CAST(@PropertyUC AS varchar(20))
DELETE FROM tblPropertyRelatedTeam WHERE PropertyUC_FK = @PropertyUC
DELETE FROM tblProperty WHERE PropertyUC = @PropertyUC
GO

-- A row when one of the users (address book codes, comma list) may open the property: it is not private, or the
-- user is among its salespeople.
CREATE PROCEDURE usp_CanUserViewProperty
	@UserUCs varchar(1000),
	@PropertyUC int
AS
SELECT P.PropertyUC FROM tblProperty P
WHERE P.PropertyUC = @PropertyUC
	AND (ISNULL(P.PropertyPrivate, 0) = 0
		OR EXISTS (SELECT * FROM tblPropertyRelatedSalespeople RS WHERE RS.PropertyRelatedSalespeoplePropertyUC_FK = P.PropertyUC
			AND CHARINDEX(',' + CAST(RS.PropertyRelatedSalespeopleABookUC_FK AS varchar(20)) + ',', ',' + ISNULL(@UserUCs, '') + ',') > 0))
GO

-- A row when one of the users is a salesperson of the property (not only a watcher).
CREATE PROCEDURE usp_CanUserEditProperty
	@UserUCs varchar(1000),
	@PropertyUC int
AS
SELECT RS.PropertyRelatedSalespeoplePropertyUC_FK AS PropertyUC, RS.PropertyRelatedSalespeopleABookUC_FK
FROM tblPropertyRelatedSalespeople RS
WHERE RS.PropertyRelatedSalespeoplePropertyUC_FK = @PropertyUC
	AND ISNULL(RS.PropertyRelatedSalespeopleUserIsOnlyWatcher, 0) = 0
	AND CHARINDEX(',' + CAST(RS.PropertyRelatedSalespeopleABookUC_FK AS varchar(20)) + ',', ',' + ISNULL(@UserUCs, '') + ',') > 0
GO

CREATE PROCEDURE usp_GetStatusOrder
	@StatusUC int
AS
SELECT StatusOrder FROM tblStatus WHERE StatusUC = @StatusUC
GO

-- The property list of the properties folders (TalneVioDataSet's usp_GetPropertyList_ByClassification): every
-- property column with the names of its owning entity, neighborhood, borough, building code, main contact and
-- classification. Deleted properties and, without @ShowUnits, units never. @ABookUCs (the users' address book codes)
-- '' for all; else with @MyProperties the properties they are salespeople of, and without @CanView only those and
-- the ones not private. @CanApprove is taken and does not filter here.
CREATE PROCEDURE usp_GetPropertyList_ByClassification_Teams
	@PropertyClassificationUC int = NULL,
	@ABookUCs varchar(1000) = NULL,
	@MyProperties bit = 0,
	@UserIDs varchar(4000) = NULL,
	@CanView bit = 0,
	@CanApprove bit = 0,
	@ShowUnits bit = 0,
	@TeamString varchar(4000) = '0',
	@PropertyUC int = NULL
AS
SET NOCOUNT ON
SET @ABookUCs = ISNULL(@ABookUCs, '')
SET @TeamString = ISNULL(@TeamString, '0')
SELECT P.*,
	OE.ABookFileAs AS PropertyOwningEntityName,
	N.Neighborhood,
	B.BoroughDescription,
	BC.BuildingCodeDescription,
	MC.ABookFileAs AS MainContact,
	PC.PropertyClassificationType
FROM tblProperty P
LEFT JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = P.PropertyClassificationUC_FK
LEFT JOIN tblAddressBook OE ON OE.ABookUniqueCode = P.PropertyOwningEntityABookUC_FK
LEFT JOIN tblAddressBook MC ON MC.ABookUniqueCode = P.PropertyMainContactABookUC_FK
LEFT JOIN tblNeighborhood N ON N.NeighborhoodUC = P.PropertyNeighborhoodUC_FK
LEFT JOIN tblBorough B ON B.BoroughCode = P.PropertyBoroughCode_FK
LEFT JOIN tblBuildingCode BC ON BC.BuildingCode = P.PropertyBuildingCode_FK
WHERE ISNULL(P.PropertyDeleted, 0) = 0
	AND (@PropertyClassificationUC IS NULL OR P.PropertyClassificationUC_FK = @PropertyClassificationUC)
	AND (@PropertyUC IS NULL OR P.PropertyUC = @PropertyUC)
	AND (ISNULL(@ShowUnits, 0) = 1 OR ISNULL(PC.PropertyClassificationIsUnit, 0) = 0)
	AND (@ABookUCs = ''
		OR (ISNULL(@MyProperties, 0) = 0 AND (ISNULL(@CanView, 0) = 1 OR ISNULL(P.PropertyPrivate, 0) = 0))
		OR EXISTS (SELECT * FROM tblPropertyRelatedSalespeople RS WHERE RS.PropertyRelatedSalespeoplePropertyUC_FK = P.PropertyUC
			AND CHARINDEX(',' + CAST(RS.PropertyRelatedSalespeopleABookUC_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0))
	AND (CHARINDEX(',0,', ',' + @TeamString + ',') > 0
		OR EXISTS (SELECT * FROM tblPropertyRelatedTeam PT WHERE PT.PropertyUC_FK = P.PropertyUC
			AND CHARINDEX(',' + CAST(PT.TeamUC_FK AS varchar(20)) + ',', ',' + @TeamString + ',') > 0))
ORDER BY P.PropertyFileAsName
GO

-- Packages: a package is a property of a classification whose class type is 8 (package); the properties in it are
-- its children in tblPropertyHierarchy. PropertyTypeMode: 1 package, 2 property, 3 part of a package.
CREATE PROCEDURE usp_GetPropertyTypeMode
	@PropertyUC int
AS
SELECT CASE
	WHEN EXISTS (SELECT * FROM tblPropertyClassification PC WHERE PC.PropertyClassificationUC = P.PropertyClassificationUC_FK AND PC.PropertyClassTypeUC_FK = 8) THEN 1
	WHEN EXISTS (SELECT * FROM tblPropertyHierarchy H INNER JOIN tblProperty PK ON CAST(PK.PropertyUC AS varchar(20)) = H.ParentProperty
		INNER JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = PK.PropertyClassificationUC_FK
		WHERE H.ChildProperty = CAST(P.PropertyUC AS varchar(20)) AND PC.PropertyClassTypeUC_FK = 8) THEN 3
	ELSE 2 END AS PropertyTypeMode
FROM tblProperty P
WHERE P.PropertyUC = @PropertyUC
GO

-- The properties of a package with the columns PropertyList shows (column 0 the property's code).
CREATE PROCEDURE usp_GetPropertiesInPackage
	@packageuc int
AS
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
	0 AS Hidden_Exported,
	(SELECT TOP 1 D.FileNumber FROM tblDeal D WHERE D.PropertyUC_FK = P.PropertyUC) AS [File Number]
FROM tblPropertyHierarchy H
INNER JOIN tblProperty P ON CAST(P.PropertyUC AS varchar(20)) = H.ChildProperty
LEFT JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = P.PropertyClassificationUC_FK
LEFT JOIN tblAddressBook OE ON OE.ABookUniqueCode = P.PropertyOwningEntityABookUC_FK
WHERE H.ParentProperty = CAST(@packageuc AS varchar(20)) AND ISNULL(P.PropertyDeleted, 0) = 0
ORDER BY P.PropertyFileAsName
GO

-- Takes the property out of the packages it is in and brings the parent and child counts up to date.
CREATE PROCEDURE usp_RemovePropertyFromPackage
	@propuc int
AS
SET NOCOUNT ON
CREATE TABLE #Packages (PackageUC varchar(20))
INSERT INTO #Packages (PackageUC)
SELECT H.ParentProperty FROM tblPropertyHierarchy H
INNER JOIN tblProperty PK ON CAST(PK.PropertyUC AS varchar(20)) = H.ParentProperty
INNER JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = PK.PropertyClassificationUC_FK
WHERE H.ChildProperty = CAST(@propuc AS varchar(20)) AND PC.PropertyClassTypeUC_FK = 8
DELETE FROM tblPropertyHierarchy WHERE ChildProperty = CAST(@propuc AS varchar(20)) AND ParentProperty IN (SELECT PackageUC FROM #Packages)
UPDATE tblProperty SET PropertyParentCount = (SELECT COUNT(*) FROM tblPropertyHierarchy WHERE ChildProperty = CAST(@propuc AS varchar(20)))
WHERE PropertyUC = @propuc
UPDATE tblProperty SET PropertyChildCount = (SELECT COUNT(*) FROM tblPropertyHierarchy H WHERE H.ParentProperty = CAST(tblProperty.PropertyUC AS varchar(20)))
WHERE CAST(PropertyUC AS varchar(20)) IN (SELECT PackageUC FROM #Packages)
GO

-- The sizes of a package: its properties, their square feet, units and purchase prices added up.
CREATE PROCEDURE usp_GetPackageTotals
	@packagepropuc int
AS
SELECT COUNT(*) AS NumberOfProperties,
	SUM(P.PropertySqFeet) AS TotalSqFeet,
	SUM(P.PropertyNumberTotalUnits) AS TotalUnits,
	SUM(P.PropertyNumberCommercialUnits) AS TotalCommercialUnits,
	SUM(P.PropertyNumberResidentialUnits) AS TotalResidentialUnits,
	SUM(P.PropertyNumberRetailUnits) AS TotalRetailUnits,
	SUM(P.PropertyNumberIndustrialUnits) AS TotalIndustrialUnits,
	SUM(CAST(NULLIF(PF.PropertyFinancialsPurchasePrice, '') AS money)) AS TotalPurchasePrice
FROM tblPropertyHierarchy H
INNER JOIN tblProperty P ON CAST(P.PropertyUC AS varchar(20)) = H.ChildProperty
LEFT JOIN tblPropertyFinancials PF ON PF.PropertyFinancialsPropertyUC_FK = P.PropertyUC
WHERE H.ParentProperty = CAST(@packagepropuc AS varchar(20)) AND ISNULL(P.PropertyDeleted, 0) = 0
GO

-- The income and expenses of a package: its properties' financials added up.
CREATE PROCEDURE usp_GetPackageIETotals
	@packageuc int
AS
SELECT SUM(CAST(NULLIF(PF.PropertyFinancialsRentalIncome, '') AS money)) AS TotalRentalIncome,
	SUM(CAST(NULLIF(PF.PropertyFinancialsOtherIncome, '') AS money)) AS TotalOtherIncome,
	SUM(CAST(NULLIF(PF.PropertyFinancialsEffectiveGrossIncome, '') AS money)) AS TotalEffectiveGrossIncome,
	SUM(CAST(NULLIF(PF.PropertyFinancialsTotalExpenses, '') AS money)) AS TotalExpenses,
	SUM(CAST(NULLIF(PF.PropertyFinancialsNOIBeforeRR, '') AS money)) AS TotalNOIBeforeRR,
	SUM(CAST(NULLIF(PF.PropertyFinancialsNOIAfterRR, '') AS money)) AS TotalNOIAfterRR
FROM tblPropertyHierarchy H
INNER JOIN tblProperty P ON CAST(P.PropertyUC AS varchar(20)) = H.ChildProperty
INNER JOIN tblPropertyFinancials PF ON PF.PropertyFinancialsPropertyUC_FK = P.PropertyUC
WHERE H.ParentProperty = CAST(@packageuc AS varchar(20)) AND ISNULL(P.PropertyDeleted, 0) = 0
GO

-- Related salespeople ---------------------------------------------------------------------------------------

-- The salespeople of the property (@DeleteWatchers = 0) or its watchers (1).
CREATE PROCEDURE usp_DeletePropertyRelatedSalespeople
	@PropertyRelatedSalespeoplePropertyUC_FK int,
	@DeleteWatchers bit
AS
SET NOCOUNT ON
DELETE FROM tblPropertyRelatedSalespeople
WHERE PropertyRelatedSalespeoplePropertyUC_FK = @PropertyRelatedSalespeoplePropertyUC_FK
	AND ISNULL(PropertyRelatedSalespeopleUserIsOnlyWatcher, 0) = ISNULL(@DeleteWatchers, 0)
GO

CREATE PROCEDURE usp_AddPropertyRelatedSalespeople
	@PropertyRelatedSalespeoplePropertyUC_FK int,
	@PropertyRelatedSalespeopleABookUC_FK int,
	@PropertyRelatedSalespeopleSalespeopleTypeUC_FK int,
	@PropertyRelatedSalespeopleUserIsOnlyWatcher bit
AS
SET NOCOUNT ON
INSERT INTO tblPropertyRelatedSalespeople (PropertyRelatedSalespeoplePropertyUC_FK, PropertyRelatedSalespeopleABookUC_FK,
	PropertyRelatedSalespeopleSalespeopleTypeUC_FK, PropertyRelatedSalespeopleUserIsOnlyWatcher)
VALUES (@PropertyRelatedSalespeoplePropertyUC_FK, @PropertyRelatedSalespeopleABookUC_FK,
	@PropertyRelatedSalespeopleSalespeopleTypeUC_FK, ISNULL(@PropertyRelatedSalespeopleUserIsOnlyWatcher, 0))
GO

-- The salespeople of the property, not its watchers: the collection the property form saves back after
-- usp_DeletePropertyRelatedSalespeople has cleared the salespeople only.
CREATE PROCEDURE usp_GetRelatedSalespeopleOnProperty
	@PropertyUC int
AS
SELECT RS.*, AB.ABookFileAs
FROM tblPropertyRelatedSalespeople RS
LEFT JOIN tblAddressBook AB ON AB.ABookUniqueCode = RS.PropertyRelatedSalespeopleABookUC_FK
WHERE RS.PropertyRelatedSalespeoplePropertyUC_FK = @PropertyUC AND ISNULL(RS.PropertyRelatedSalespeopleUserIsOnlyWatcher, 0) = 0
ORDER BY AB.ABookFileAs
GO

CREATE PROCEDURE usp_DeletePropertyRelatedSalespersonIndividual
	@PropertyRelatedSalespeoplePropertyUC_FK int,
	@PropertyRelatedSalespersonABookUC_FK int
AS
SET NOCOUNT ON
DELETE FROM tblPropertyRelatedSalespeople
WHERE PropertyRelatedSalespeoplePropertyUC_FK = @PropertyRelatedSalespeoplePropertyUC_FK
	AND PropertyRelatedSalespeopleABookUC_FK = @PropertyRelatedSalespersonABookUC_FK
GO

-- The person's row on the property, a salesperson row before a watcher row.
CREATE PROCEDURE usp_GetUserPropertyRelationship
	@PropertyRelatedSalespeoplePropertyUC_FK int,
	@PropertyRelatedSalespersonABookUC_FK int
AS
SELECT TOP 1 PropertyRelatedSalespeoplePropertyUC_FK, PropertyRelatedSalespeopleABookUC_FK,
	ISNULL(PropertyRelatedSalespeopleUserIsOnlyWatcher, 0) AS PropertyRelatedSalespeopleUserIsOnlyWatcher
FROM tblPropertyRelatedSalespeople
WHERE PropertyRelatedSalespeoplePropertyUC_FK = @PropertyRelatedSalespeoplePropertyUC_FK
	AND PropertyRelatedSalespeopleABookUC_FK = @PropertyRelatedSalespersonABookUC_FK
ORDER BY ISNULL(PropertyRelatedSalespeopleUserIsOnlyWatcher, 0)
GO
-- Price analysis ------------------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddPriceAnalysis
	@PriceAnalysisUC int,
	@PriceAnalysisDealUC_FK int,
	@PriceAnalysisListingPrice money,
	@PriceAnalysisSqFt decimal(18,4),
	@PriceAnalysisPricePerSqFt money,
	@PriceAnalysisUnits int,
	@PriceAnalysisPricePerUnit money,
	@PriceAnalysisTotalAnnualRent money,
	@PriceAnalysisGRM smallmoney,
	@PriceAnalysisNOIBeforeRR money,
	@PriceAnalysisCapRate smallmoney,
	@PriceAnalysisTypeSelected int
AS
SET NOCOUNT ON
INSERT INTO tblPriceAnalysis (PriceAnalysisUC, PriceAnalysisDealUC_FK, PriceAnalysisListingPrice, PriceAnalysisSqFt,
	PriceAnalysisPricePerSqFt, PriceAnalysisUnits, PriceAnalysisPricePerUnit, PriceAnalysisTotalAnnualRent, PriceAnalysisGRM,
	PriceAnalysisNOIBeforeRR, PriceAnalysisCapRate, PriceAnalysisTypeSelected)
VALUES (@PriceAnalysisUC, @PriceAnalysisDealUC_FK, @PriceAnalysisListingPrice, @PriceAnalysisSqFt,
	@PriceAnalysisPricePerSqFt, @PriceAnalysisUnits, @PriceAnalysisPricePerUnit, @PriceAnalysisTotalAnnualRent, @PriceAnalysisGRM,
	@PriceAnalysisNOIBeforeRR, @PriceAnalysisCapRate, @PriceAnalysisTypeSelected)
GO

CREATE PROCEDURE usp_UpdatePriceAnalysis
	@PriceAnalysisUC int,
	@PriceAnalysisDealUC_FK int,
	@PriceAnalysisListingPrice money,
	@PriceAnalysisSqFt decimal(18,4),
	@PriceAnalysisPricePerSqFt money,
	@PriceAnalysisUnits int,
	@PriceAnalysisPricePerUnit money,
	@PriceAnalysisTotalAnnualRent money,
	@PriceAnalysisGRM smallmoney,
	@PriceAnalysisNOIBeforeRR money,
	@PriceAnalysisCapRate smallmoney,
	@PriceAnalysisTypeSelected int
AS
SET NOCOUNT ON
UPDATE tblPriceAnalysis SET
	PriceAnalysisDealUC_FK = @PriceAnalysisDealUC_FK,
	PriceAnalysisListingPrice = @PriceAnalysisListingPrice,
	PriceAnalysisSqFt = @PriceAnalysisSqFt,
	PriceAnalysisPricePerSqFt = @PriceAnalysisPricePerSqFt,
	PriceAnalysisUnits = @PriceAnalysisUnits,
	PriceAnalysisPricePerUnit = @PriceAnalysisPricePerUnit,
	PriceAnalysisTotalAnnualRent = @PriceAnalysisTotalAnnualRent,
	PriceAnalysisGRM = @PriceAnalysisGRM,
	PriceAnalysisNOIBeforeRR = @PriceAnalysisNOIBeforeRR,
	PriceAnalysisCapRate = @PriceAnalysisCapRate,
	PriceAnalysisTypeSelected = @PriceAnalysisTypeSelected
WHERE PriceAnalysisUC = @PriceAnalysisUC
GO

-- The price analysis of a deal.
CREATE PROCEDURE usp_GetPriceAnalysis
	@PriceAnalysisDealUC int
AS
SELECT TOP 1 * FROM tblPriceAnalysis WHERE PriceAnalysisDealUC_FK = @PriceAnalysisDealUC ORDER BY PriceAnalysisUC
GO

-- Zip codes -------------------------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddZipCode
	@ZipListUC int,
	@ZipListCity varchar(28),
	@ZipListState varchar(2),
	@ZipListZip varchar(10),
	@ZipListAreaCode varchar(3),
	@ZipListCountyFIPS varchar(5),
	@ZipListCounty varchar(25),
	@ZipListPref varchar(1),
	@ZipListType varchar(1)
AS
SET NOCOUNT ON
INSERT INTO tblZipList (ZipListUC, ZipListCity, ZipListState, ZipListZip, ZipListAreaCode, ZipListCountyFIPS, ZipListCounty, ZipListPref, ZipListType)
VALUES (@ZipListUC, @ZipListCity, @ZipListState, @ZipListZip, @ZipListAreaCode, @ZipListCountyFIPS, @ZipListCounty, @ZipListPref, @ZipListType)
GO

CREATE PROCEDURE usp_UpdateZipCode
	@ZipListUC int,
	@ZipListCity varchar(28),
	@ZipListState varchar(2),
	@ZipListZip varchar(10),
	@ZipListAreaCode varchar(3),
	@ZipListCountyFIPS varchar(5),
	@ZipListCounty varchar(25),
	@ZipListPref varchar(1),
	@ZipListType varchar(1)
AS
SET NOCOUNT ON
UPDATE tblZipList SET
	ZipListCity = @ZipListCity,
	ZipListState = @ZipListState,
	ZipListZip = @ZipListZip,
	ZipListAreaCode = @ZipListAreaCode,
	ZipListCountyFIPS = @ZipListCountyFIPS,
	ZipListCounty = @ZipListCounty,
	ZipListPref = @ZipListPref,
	ZipListType = @ZipListType
WHERE ZipListUC = @ZipListUC
GO

CREATE PROCEDURE usp_GetZipCodeFromUC
	@ZipListUC int
AS
SELECT * FROM tblZipList WHERE ZipListUC = @ZipListUC
GO

CREATE PROCEDURE usp_GetZipCodeFromZip
	@ZipListZip varchar(10)
AS
SELECT * FROM tblZipList WHERE ZipListZip = @ZipListZip ORDER BY ZipListPref DESC, ZipListCity
GO

CREATE PROCEDURE usp_DeleteZipCode
	@ZipListUC int
AS
SET NOCOUNT ON
DELETE FROM tblZipList WHERE ZipListUC = @ZipListUC
GO

-- Custom attributes: a value (tblCustomAttributes) of a field (tblCustomAttributeFields) on a record of a table
-- (FenriLio eTables: 1 contact, 2 property, 3 deal, ...); lookup fields hold the code of an item of their list. -----

CREATE PROCEDURE usp_AddCustomAttribute
	@CustomAttributeUC int,
	@CustomAttributeTableUC_FK int,
	@CustomAttributeRecordUC_FK int,
	@CustomAttributeFieldUC_FK int,
	@CustomAttributeFieldValue varchar(5000),
	@CustomAttributeFieldOrder int,
	@CustomAttributeDateTimeEntered datetime,
	@CustomAttributeWhoEnteredUserLogin_FK varchar(100),
	@CustomAttributeDateTimeModified datetime,
	@CustomAttributeWhoModifiedUserLogin_FK varchar(100)
AS
SET NOCOUNT ON
INSERT INTO tblCustomAttributes (CustomAttributeUC, CustomAttributeTableUC_FK, CustomAttributeRecordUC_FK, CustomAttributeFieldUC_FK,
	CustomAttributeFieldValue, CustomAttributeFieldOrder, CustomAttributeDateTimeEntered, CustomAttributeWhoEnteredUserLogin_FK,
	CustomAttributeDateTimeModified, CustomAttributeWhoModifiedUserLogin_FK)
VALUES (@CustomAttributeUC, @CustomAttributeTableUC_FK, @CustomAttributeRecordUC_FK, @CustomAttributeFieldUC_FK,
	@CustomAttributeFieldValue, @CustomAttributeFieldOrder, @CustomAttributeDateTimeEntered, @CustomAttributeWhoEnteredUserLogin_FK,
	@CustomAttributeDateTimeModified, @CustomAttributeWhoModifiedUserLogin_FK)
GO

CREATE PROCEDURE usp_UpdateCustomAttribute
	@CustomAttributeUC int,
	@CustomAttributeTableUC_FK int,
	@CustomAttributeRecordUC_FK int,
	@CustomAttributeFieldUC_FK int,
	@CustomAttributeFieldValue varchar(5000),
	@CustomAttributeFieldOrder int,
	@CustomAttributeDateTimeEntered datetime,
	@CustomAttributeWhoEnteredUserLogin_FK varchar(100),
	@CustomAttributeDateTimeModified datetime,
	@CustomAttributeWhoModifiedUserLogin_FK varchar(100)
AS
SET NOCOUNT ON
UPDATE tblCustomAttributes SET
	CustomAttributeTableUC_FK = @CustomAttributeTableUC_FK,
	CustomAttributeRecordUC_FK = @CustomAttributeRecordUC_FK,
	CustomAttributeFieldUC_FK = @CustomAttributeFieldUC_FK,
	CustomAttributeFieldValue = @CustomAttributeFieldValue,
	CustomAttributeFieldOrder = @CustomAttributeFieldOrder,
	CustomAttributeDateTimeEntered = @CustomAttributeDateTimeEntered,
	CustomAttributeWhoEnteredUserLogin_FK = @CustomAttributeWhoEnteredUserLogin_FK,
	CustomAttributeDateTimeModified = @CustomAttributeDateTimeModified,
	CustomAttributeWhoModifiedUserLogin_FK = @CustomAttributeWhoModifiedUserLogin_FK
WHERE CustomAttributeUC = @CustomAttributeUC
GO

CREATE PROCEDURE usp_GetCustomAttribute
	@CustomAttributeUC int
AS
SELECT * FROM tblCustomAttributes WHERE CustomAttributeUC = @CustomAttributeUC
GO

CREATE PROCEDURE usp_DeleteCustomAttribute
	@CustomAttributeUC int
AS
SET NOCOUNT ON
DELETE FROM tblCustomAttributes WHERE CustomAttributeUC = @CustomAttributeUC
GO

CREATE PROCEDURE usp_GetCustomAttributes
AS
SELECT CA.*, F.CustomAttributeFieldName
FROM tblCustomAttributes CA
LEFT JOIN tblCustomAttributeFields F ON F.CustomAttributeFieldUC = CA.CustomAttributeFieldUC_FK
ORDER BY CA.CustomAttributeTableUC_FK, CA.CustomAttributeRecordUC_FK, CA.CustomAttributeFieldOrder
GO

CREATE PROCEDURE usp_GetCustomAttributesOnRecord
	@TableUC int,
	@RecordUC int
AS
SELECT CA.*, F.CustomAttributeFieldName, F.CustomAttributeFieldDataTypeUC_FK, F.CustomAttributeFieldLookupListUC_FK
FROM tblCustomAttributes CA
LEFT JOIN tblCustomAttributeFields F ON F.CustomAttributeFieldUC = CA.CustomAttributeFieldUC_FK
WHERE CA.CustomAttributeTableUC_FK = @TableUC AND CA.CustomAttributeRecordUC_FK = @RecordUC
ORDER BY CA.CustomAttributeFieldOrder, CA.CustomAttributeUC
GO

CREATE PROCEDURE usp_GetCustomAttributeForRecordByName
	@TableUC int,
	@RecordUC int,
	@FieldName varchar(50)
AS
SELECT TOP 1 CA.*
FROM tblCustomAttributes CA
INNER JOIN tblCustomAttributeFields F ON F.CustomAttributeFieldUC = CA.CustomAttributeFieldUC_FK
WHERE CA.CustomAttributeTableUC_FK = @TableUC AND CA.CustomAttributeRecordUC_FK = @RecordUC AND F.CustomAttributeFieldName = @FieldName
ORDER BY CA.CustomAttributeFieldOrder
GO

-- The values of a record as text, by the field's data type (udf_GetCustomFieldFormattedValue).
CREATE PROCEDURE usp_GetCustomAttributeFieldValuesOnRecord
	@TableUC int,
	@RecordUC int,
	@FieldName varchar(50) = NULL
AS
SELECT F.CustomAttributeFieldName AS Field,
	dbo.udf_GetCustomFieldFormattedValue(CA.CustomAttributeFieldValue, F.CustomAttributeFieldDataTypeUC_FK) AS FormattedValue
FROM tblCustomAttributes CA
INNER JOIN tblCustomAttributeFields F ON F.CustomAttributeFieldUC = CA.CustomAttributeFieldUC_FK
WHERE CA.CustomAttributeTableUC_FK = @TableUC AND CA.CustomAttributeRecordUC_FK = @RecordUC
	AND (@FieldName IS NULL OR F.CustomAttributeFieldName = @FieldName)
ORDER BY CA.CustomAttributeFieldOrder, CA.CustomAttributeUC
GO

CREATE PROCEDURE usp_GetCustomAttributeFormattedValueForRecordByName
	@TableUC int,
	@RecordUC int,
	@FieldName varchar(50)
AS
EXEC usp_GetCustomAttributeFieldValuesOnRecord @TableUC, @RecordUC, @FieldName
GO

CREATE PROCEDURE usp_AddCustomAttributeField
	@CustomAttributeFieldUC int,
	@CustomAttributeFieldName varchar(50),
	@CustomAttributeFieldDataTypeUC_FK int,
	@CustomAttributeFieldLookupListUC_FK int,
	@CustomAttributeFieldWhoEntered varchar(100)
AS
SET NOCOUNT ON
INSERT INTO tblCustomAttributeFields (CustomAttributeFieldUC, CustomAttributeFieldName, CustomAttributeFieldDataTypeUC_FK,
	CustomAttributeFieldLookupListUC_FK, CustomAttributeFieldWhoEntered)
VALUES (@CustomAttributeFieldUC, @CustomAttributeFieldName, @CustomAttributeFieldDataTypeUC_FK,
	@CustomAttributeFieldLookupListUC_FK, @CustomAttributeFieldWhoEntered)
INSERT INTO tblCustomAttributeFieldRelatedTeam (CustomAttributeFieldUC_FK, TeamUC_FK)
SELECT @CustomAttributeFieldUC, TempTeamUC FROM tblUserSecurity WHERE UserID = @CustomAttributeFieldWhoEntered AND TempTeamUC > 0
GO

CREATE PROCEDURE usp_UpdateCustomAttributeField
	@CustomAttributeFieldUC int,
	@CustomAttributeFieldName varchar(50),
	@CustomAttributeFieldDataTypeUC_FK int,
	@CustomAttributeFieldLookupListUC_FK int
AS
SET NOCOUNT ON
UPDATE tblCustomAttributeFields SET
	CustomAttributeFieldName = @CustomAttributeFieldName,
	CustomAttributeFieldDataTypeUC_FK = @CustomAttributeFieldDataTypeUC_FK,
	CustomAttributeFieldLookupListUC_FK = @CustomAttributeFieldLookupListUC_FK
WHERE CustomAttributeFieldUC = @CustomAttributeFieldUC
GO

CREATE PROCEDURE usp_GetCustomAttributeField
	@CustomAttributeFieldUC int
AS
SELECT * FROM tblCustomAttributeFields WHERE CustomAttributeFieldUC = @CustomAttributeFieldUC
GO

-- With @TeamsEnabledAndStrictFilter only a field of one of the teams in @TeamString.
CREATE PROCEDURE usp_GetCustomAttributeFieldByName
	@CustomAttributeFieldName varchar(50),
	@TeamsEnabledAndStrictFilter bit = 0,
	@TeamString varchar(4000) = NULL
AS
SELECT TOP 1 F.* FROM tblCustomAttributeFields F
WHERE F.CustomAttributeFieldName = @CustomAttributeFieldName
	AND (ISNULL(@TeamsEnabledAndStrictFilter, 0) = 0
		OR EXISTS (SELECT * FROM tblCustomAttributeFieldRelatedTeam T WHERE T.CustomAttributeFieldUC_FK = F.CustomAttributeFieldUC
			AND CHARINDEX(',' + CAST(T.TeamUC_FK AS varchar(20)) + ',', ',' + ISNULL(@TeamString, '') + ',') > 0))
ORDER BY F.CustomAttributeFieldUC
GO

-- The field with its team and table rows (the setup form asks CustomAttributeFieldInUse before it deletes).
CREATE PROCEDURE usp_DeleteCustomAttributeField
	@CustomAttributeFieldUC int
AS
SET NOCOUNT ON
DELETE FROM tblCustomAttributeFieldRelatedTeam WHERE CustomAttributeFieldUC_FK = @CustomAttributeFieldUC
DELETE FROM tblCustomAttributeFieldsAndTablesAndCategories WHERE CustomAttributeFieldUC_FK = @CustomAttributeFieldUC
DELETE FROM tblCustomAttributeFields WHERE CustomAttributeFieldUC = @CustomAttributeFieldUC
GO

CREATE PROCEDURE usp_GetCustomAttributeFields
AS
SELECT F.*, DT.CustomAttributeFieldDataTypeName, L.CustomAttributeFieldLookupListName
FROM tblCustomAttributeFields F
LEFT JOIN tblCustomAttributeFieldDataTypes DT ON DT.CustomAttributeFieldDataTypeUC = F.CustomAttributeFieldDataTypeUC_FK
LEFT JOIN tblCustomAttributeFieldLookupLists L ON L.CustomAttributeFieldLookupListUC = F.CustomAttributeFieldLookupListUC_FK
ORDER BY F.CustomAttributeFieldName
GO

CREATE PROCEDURE usp_AddCustomAttributeFieldLookupList
	@CustomAttributeFieldLookupListUC int,
	@CustomAttributeFieldLookupListName varchar(50)
AS
SET NOCOUNT ON
INSERT INTO tblCustomAttributeFieldLookupLists (CustomAttributeFieldLookupListUC, CustomAttributeFieldLookupListName)
VALUES (@CustomAttributeFieldLookupListUC, @CustomAttributeFieldLookupListName)
GO

CREATE PROCEDURE usp_UpdateCustomAttributeFieldLookupList
	@CustomAttributeFieldLookupListUC int,
	@CustomAttributeFieldLookupListName varchar(50)
AS
SET NOCOUNT ON
UPDATE tblCustomAttributeFieldLookupLists SET CustomAttributeFieldLookupListName = @CustomAttributeFieldLookupListName
WHERE CustomAttributeFieldLookupListUC = @CustomAttributeFieldLookupListUC
GO

CREATE PROCEDURE usp_GetCustomAttributeFieldLookupList
	@CustomAttributeFieldLookupListUC int
AS
SELECT * FROM tblCustomAttributeFieldLookupLists WHERE CustomAttributeFieldLookupListUC = @CustomAttributeFieldLookupListUC
GO

-- The list with its items.
CREATE PROCEDURE usp_DeleteCustomAttributeFieldLookupList
	@CustomAttributeFieldLookupListUC int
AS
SET NOCOUNT ON
DELETE FROM tblCustomAttributeFieldLookupListData WHERE CustomAttributeFieldLookupListUC_FK = @CustomAttributeFieldLookupListUC
DELETE FROM tblCustomAttributeFieldLookupLists WHERE CustomAttributeFieldLookupListUC = @CustomAttributeFieldLookupListUC
GO

CREATE PROCEDURE usp_GetCustomAttributeFieldLookupLists
AS
SELECT L.*, (SELECT COUNT(*) FROM tblCustomAttributeFieldLookupListData D WHERE D.CustomAttributeFieldLookupListUC_FK = L.CustomAttributeFieldLookupListUC) AS ItemCount
FROM tblCustomAttributeFieldLookupLists L
ORDER BY L.CustomAttributeFieldLookupListName
GO

-- Custom features (FenriLio eCustomFeatures: 1 divisions, 2 deal teams, 3 leads) and whether each is on.
CREATE PROCEDURE usp_GetCustomFeatures
AS
SELECT CustomFeatureUC, CustomFeatureName, CustomFeatureYesNo FROM tblCustomFeatures ORDER BY CustomFeatureUC
GO
