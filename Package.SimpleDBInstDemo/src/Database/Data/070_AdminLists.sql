-- The rights a user or security group may hold (FenriLio.Enums.eSecurityRight, 1 to 19, in that order), described as
-- the enum's names and comments describe them; the security window lists them.
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (1, 'Access the administrator page');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (2, 'Delete contacts');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (3, 'Delete properties');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (4, 'View contacts of others');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (5, 'View properties of others');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (6, 'Edit the ownership of a contact');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (7, 'Approve transactions');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (8, 'Edit the status history of a transaction');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (9, 'View commissions of others');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (10, 'View commissions on your own deals');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (11, 'Export data to Excel from grids');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (12, 'Import contacts from Excel');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (13, 'View the duplicate contact list');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (14, 'Edit deals of others');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (15, 'Edit company name, code and company contacts');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (16, 'Edit contacts of others');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (17, 'Assign leads to users');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (18, 'Change file numbers');
INSERT INTO tblSecurityRights (SecurityRightsUniqueCode, SecurityRightsDescription) VALUES (19, 'Print contacts of others');
GO
-- The security group 'Admin' the first start makes the first user a member of (frmStartup), which the security window
-- calls system-defined and holds unrestricted: it holds every right (usp_GetUserSecurityRights reads a user's rights
-- through the group).
INSERT INTO tblUserSecurityGroups (UserSecurityGroupID, UserSecurityGroupDescription) VALUES ('Admin', 'Admin');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (1, 'Admin', 1, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (2, 'Admin', 2, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (3, 'Admin', 3, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (4, 'Admin', 4, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (5, 'Admin', 5, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (6, 'Admin', 6, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (7, 'Admin', 7, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (8, 'Admin', 8, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (9, 'Admin', 9, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (10, 'Admin', 10, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (11, 'Admin', 11, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (12, 'Admin', 12, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (13, 'Admin', 13, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (14, 'Admin', 14, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (15, 'Admin', 15, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (16, 'Admin', 16, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (17, 'Admin', 17, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (18, 'Admin', 18, '1');
INSERT INTO tblUserSecurityRights (UserSecurityRightsUniqueCode, UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission) VALUES (19, 'Admin', 19, '1');
GO
-- The admin window's option list (frmAdmin's eAdminOptions, 1 to 10, in that order, each bringing its panel to the
-- front), offered from software level 1 (Basic) up.
INSERT INTO tblAdminOptions (AdminOptionName, AdminOptionLevel) VALUES ('Database', '1');
INSERT INTO tblAdminOptions (AdminOptionName, AdminOptionLevel) VALUES ('Custom Features', '1');
INSERT INTO tblAdminOptions (AdminOptionName, AdminOptionLevel) VALUES ('Company Information', '1');
INSERT INTO tblAdminOptions (AdminOptionName, AdminOptionLevel) VALUES ('Workflow Automation', '1');
INSERT INTO tblAdminOptions (AdminOptionName, AdminOptionLevel) VALUES ('Deal Approval', '1');
INSERT INTO tblAdminOptions (AdminOptionName, AdminOptionLevel) VALUES ('Email Settings', '1');
INSERT INTO tblAdminOptions (AdminOptionName, AdminOptionLevel) VALUES ('Deal Settings', '1');
INSERT INTO tblAdminOptions (AdminOptionName, AdminOptionLevel) VALUES ('Property Settings', '1');
INSERT INTO tblAdminOptions (AdminOptionName, AdminOptionLevel) VALUES ('Document Settings', '1');
INSERT INTO tblAdminOptions (AdminOptionName, AdminOptionLevel) VALUES ('Security Settings', '1');
GO
-- The data types of a custom field (FenriLio.Enums.eCustomFieldDataTypes, 1 to 10, in that order).
INSERT INTO tblCustomAttributeFieldDataTypes (CustomAttributeFieldDataTypeName) VALUES ('Text');
INSERT INTO tblCustomAttributeFieldDataTypes (CustomAttributeFieldDataTypeName) VALUES ('Decimal');
INSERT INTO tblCustomAttributeFieldDataTypes (CustomAttributeFieldDataTypeName) VALUES ('Integer');
INSERT INTO tblCustomAttributeFieldDataTypes (CustomAttributeFieldDataTypeName) VALUES ('Currency');
INSERT INTO tblCustomAttributeFieldDataTypes (CustomAttributeFieldDataTypeName) VALUES ('Percent');
INSERT INTO tblCustomAttributeFieldDataTypes (CustomAttributeFieldDataTypeName) VALUES ('Boolean');
INSERT INTO tblCustomAttributeFieldDataTypes (CustomAttributeFieldDataTypeName) VALUES ('Lookup (Editable)');
INSERT INTO tblCustomAttributeFieldDataTypes (CustomAttributeFieldDataTypeName) VALUES ('Lookup (Uneditable)');
INSERT INTO tblCustomAttributeFieldDataTypes (CustomAttributeFieldDataTypeName) VALUES ('Date');
INSERT INTO tblCustomAttributeFieldDataTypes (CustomAttributeFieldDataTypeName) VALUES ('Hyperlink');
-- The document templates' system type 'Setup', which the template window names (it sets its three options).
INSERT INTO tblDocumentSystemTypes (DocumentSystemTypeDescription) VALUES ('Setup');
GO
-- The loan types and the appointment category the program's database update adds (InsertRecordsInTables1009).
INSERT INTO tblLoanTypes (LoanTypeUC, LoanTypeDescription) VALUES (1, 'Construction Loan');
INSERT INTO tblLoanTypes (LoanTypeUC, LoanTypeDescription) VALUES (2, 'Second Mortgage');
INSERT INTO tblLoanTypes (LoanTypeUC, LoanTypeDescription) VALUES (3, 'Third Mortgage');
INSERT INTO tblAppointmentCategories (AppointmentCategoryUC, CategoryName, Description) VALUES (1, 'Vacation', 'Vacation');
GO
-- The custom features (FenriLio.Enums.eCustomFeatures: 1 divisions, 2 deal teams, 3 leads), off, which the program
-- reads as the text 'False' (a feature with no row read as Nothing).
INSERT INTO tblCustomFeatures (CustomFeatureUC, CustomFeatureName, CustomFeatureYesNo) VALUES (1, 'Divisions', 0);
INSERT INTO tblCustomFeatures (CustomFeatureUC, CustomFeatureName, CustomFeatureYesNo) VALUES (2, 'Deal Teams', 0);
INSERT INTO tblCustomFeatures (CustomFeatureUC, CustomFeatureName, CustomFeatureYesNo) VALUES (3, 'Leads', 0);
-- The amortizations in months the deal's financing window lists, those the calculators offer (FullCalculatorView).
INSERT INTO tblAmort (Amort) VALUES (12);
INSERT INTO tblAmort (Amort) VALUES (60);
INSERT INTO tblAmort (Amort) VALUES (120);
INSERT INTO tblAmort (Amort) VALUES (240);
INSERT INTO tblAmort (Amort) VALUES (300);
GO
