-- The kinds of property (FenriLio.Enums.ePropClassType, 1 to 9, in that order). A classification of kind 1 is
-- residential (Functions.Properties, SRBLProperty), any other kind commercial; 8 is a package.
INSERT INTO tblPropertyClassType (PropClassTypeName) VALUES ('Residential');
INSERT INTO tblPropertyClassType (PropClassTypeName) VALUES ('Multi-Family');
INSERT INTO tblPropertyClassType (PropClassTypeName) VALUES ('Commercial');
INSERT INTO tblPropertyClassType (PropClassTypeName) VALUES ('Retail');
INSERT INTO tblPropertyClassType (PropClassTypeName) VALUES ('Mixed-Use');
INSERT INTO tblPropertyClassType (PropClassTypeName) VALUES ('Land');
INSERT INTO tblPropertyClassType (PropClassTypeName) VALUES ('Miscellaneous');
INSERT INTO tblPropertyClassType (PropClassTypeName) VALUES ('Package');
INSERT INTO tblPropertyClassType (PropClassTypeName) VALUES ('Unit');
GO
-- The property types the New Property wizard and the property window list, with the kind the program's database
-- update (SYSATRADatabaseUpdates: InsertRecordsInTables1009, UpdatePropertyClassificationClassTypes) gives each, and
-- the unit types its rent roll update makes (dealWithClassification), which the rent roll's Unit Type lists.
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (1, '1-Family House', 1, 0, 1, 1);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (2, '2-Family House', 1, 0, 0, 1);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (3, '3-Family House', 1, 0, 0, 1);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (4, '4-Family House', 1, 0, 0, 1);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (5, 'House', 1, 0, 0, 1);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (6, 'Residential Condo', 1, 0, 0, 1);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (7, 'Loft', 1, 0, 0, 1);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (8, 'Mult-Family', 2, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (9, 'Commercial', 3, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (10, 'Commercial Condo', 3, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (11, 'Office Building', 3, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (12, 'Lodging & Hospitality', 3, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (13, 'Senior Housing', 3, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (14, 'Health Care', 3, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (15, 'Retail', 4, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (16, 'Shopping Center', 4, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (17, 'Mixed-Use', 5, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (18, 'Land', 6, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (19, 'Industrial', 7, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (20, 'Special Purpose', 7, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (21, 'Sports & Entertainment', 7, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (22, 'Agricultural', 7, 0, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (23, 'Apartment', 7, 1, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (24, 'Office Space', 7, 1, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (25, 'Retail Space', 7, 1, 0, 0);
INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential) VALUES (26, 'Industrial Space', 7, 1, 0, 0);
GO
-- The statuses of contacts and deals (StatusType 'Contact', 'FinancingDeal', 'BrokerageDeal', 'LeasingDeal'), with the
-- codes and orders the program's database update names (UpdateStatusOrder, InsertRecordsInTables1009). A contact saved
-- without a status, the first user's and a quick-added one get StatusUC 22, another quick-added one
-- FenriLio.Enums.eABookStatus.eActive (1); every contact list joins tblStatus on StatusType 'Contact'.
SET IDENTITY_INSERT tblStatus ON;
INSERT INTO tblStatus (StatusUC, StatusCode, StatusDescription, StatusType, StatusOrder) VALUES (1, 'AC', 'Active', 'Contact', 2);
INSERT INTO tblStatus (StatusUC, StatusCode, StatusDescription, StatusType, StatusOrder) VALUES (22, 'NEW', 'New', 'Contact', 1);
SET IDENTITY_INSERT tblStatus OFF;
INSERT INTO tblStatus (StatusCode, StatusDescription, StatusType, StatusOrder) VALUES ('HOT', 'Hot', 'Contact', 3);
INSERT INTO tblStatus (StatusCode, StatusDescription, StatusType, StatusOrder) VALUES ('IA', 'Inactive', 'Contact', 4);
INSERT INTO tblStatus (StatusCode, StatusDescription, StatusType, StatusOrder) VALUES ('OP', 'Open', 'FinancingDeal', 1);
INSERT INTO tblStatus (StatusCode, StatusDescription, StatusType, StatusOrder) VALUES ('CL', 'Closed', 'FinancingDeal', 2);
INSERT INTO tblStatus (StatusCode, StatusDescription, StatusType, StatusOrder) VALUES ('IA', 'Inactive', 'FinancingDeal', 3);
INSERT INTO tblStatus (StatusCode, StatusDescription, StatusType, StatusOrder) VALUES ('OP', 'Open', 'BrokerageDeal', 1);
INSERT INTO tblStatus (StatusCode, StatusDescription, StatusType, StatusOrder) VALUES ('CL', 'Closed', 'BrokerageDeal', 2);
INSERT INTO tblStatus (StatusCode, StatusDescription, StatusType, StatusOrder) VALUES ('IA', 'Inactive', 'BrokerageDeal', 3);
INSERT INTO tblStatus (StatusCode, StatusDescription, StatusType, StatusOrder) VALUES ('OP', 'Open', 'LeasingDeal', 1);
INSERT INTO tblStatus (StatusCode, StatusDescription, StatusType, StatusOrder) VALUES ('CL', 'Closed', 'LeasingDeal', 2);
INSERT INTO tblStatus (StatusCode, StatusDescription, StatusType, StatusOrder) VALUES ('IA', 'Inactive', 'LeasingDeal', 3);
GO
-- The kinds of deal (FenriLio.Enums.eDealTypes: 1 financing, 2 brokerage, 3 leasing), named as the export names them
-- (SRBLImportExportBase.GetDealTypeStringFromID); the deal lists show DealTypeDescription.
INSERT INTO tblDealTypes (DealType, DealTypeDescription) VALUES (1, 'Financing');
INSERT INTO tblDealTypes (DealType, DealTypeDescription) VALUES (2, 'Brokerage');
INSERT INTO tblDealTypes (DealType, DealTypeDescription) VALUES (3, 'Leasing');
GO
-- The expense and other income types a property's expense and income windows offer: the taxes and insurance the rent
-- roll and the income and expense window name, the management expense the calculators name, and the income type the
-- program's database update adds (InsertRecordsInTables1010).
INSERT INTO tblExpenseTypes (ExpenseTypeName) VALUES ('Real Estate Taxes');
INSERT INTO tblExpenseTypes (ExpenseTypeName) VALUES ('Insurance');
INSERT INTO tblExpenseTypes (ExpenseTypeName) VALUES ('Management');
INSERT INTO tblIncomeTypes (IncomeTypeUC, IncomeTypeName) VALUES (1, 'Insurance');
INSERT INTO tblIncomeTypes (IncomeTypeUC, IncomeTypeName) VALUES (2, 'Other');
GO
