-- The kinds of contact a contact type belongs to (FenriLio.Enums.eABookClassTypes, 1 to 18, in that order, named as
-- Enums.GetABookClassTypeNameFromEnum names them); the first start gives the first user the contact type of class
-- 'Salesperson', a quick-added contact the default type of its class (usp_GetDefaultEntryTypeOnClassType), and the
-- contact lists of a deal's parties filter by class.
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Buyer');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Investor');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Lender');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Tenant');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Appraiser');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Engineer');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Inspector');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Borrower');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Landlord');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Seller');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Syndicator');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Underwriter');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Attorney');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Closing Agent');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Accountant');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Processor');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Miscellaneous');
INSERT INTO tblABookClassType (ABookClassTypeName) VALUES ('Salesperson');
GO
-- The contact types (the contact window's list): one a class, its default, keyed by its name as the program's database
-- update keys the types it adds (InsertRecordsInTables1009, which also adds Other and Owner with no class).
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Buyer', 1, 1, 'Buyer');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Investor', 2, 1, 'Investor');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Lender', 3, 1, 'Lender');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Tenant', 4, 1, 'Tenant');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Appraiser', 5, 1, 'Appraiser');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Engineer', 6, 1, 'Engineer');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Inspector', 7, 1, 'Inspector');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Borrower', 8, 1, 'Borrower');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Landlord', 9, 1, 'Landlord');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Seller', 10, 1, 'Seller');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Syndicator', 11, 1, 'Syndicator');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Underwriter', 12, 1, 'Underwriter');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Attorney', 13, 1, 'Attorney');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Closing Agent', 14, 1, 'Closing Agent');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Accountant', 15, 1, 'Accountant');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Processor', 16, 1, 'Processor');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Miscellaneous', 17, 1, 'Miscellaneous');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookClassTypeUC_FK, ABookClassDefault, ABookEntryTypeDescription) VALUES ('Salesperson', 18, 1, 'Salesperson');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookEntryTypeDescription) VALUES ('Other', 'Other');
INSERT INTO tblABookEntryType (ABookEntryTypeUC, ABookEntryTypeDescription) VALUES ('Owner', 'Owner');
GO
-- The kinds of a contact's address, as the code names them (the first user's and a company's Business address, the
-- document field codes' Mailing, Other, Business and Home addresses); Business is the contact window's default.
INSERT INTO tblABookLocationType (ABookLocationTypeUC, ABookLocationDefault, ABookLocationTypeDescription) VALUES ('Business', 1, 'Business');
INSERT INTO tblABookLocationType (ABookLocationTypeUC, ABookLocationDefault, ABookLocationTypeDescription) VALUES ('Home', 0, 'Home');
INSERT INTO tblABookLocationType (ABookLocationTypeUC, ABookLocationDefault, ABookLocationTypeDescription) VALUES ('Mailing', 0, 'Mailing');
INSERT INTO tblABookLocationType (ABookLocationTypeUC, ABookLocationDefault, ABookLocationTypeDescription) VALUES ('Other', 0, 'Other');
GO
-- The interaction types of a contact's activity; the activity window starts on type 1.
INSERT INTO tblActivityTypes (ActivityTypeDescription) VALUES ('Phone Call');
INSERT INTO tblActivityTypes (ActivityTypeDescription) VALUES ('Meeting');
INSERT INTO tblActivityTypes (ActivityTypeDescription) VALUES ('E-mail');
INSERT INTO tblActivityTypes (ActivityTypeDescription) VALUES ('Letter');
GO
-- A lead's response statuses: the My Leads response window offers those shown for its Follow Up, or for its Return.
INSERT INTO tblLeadResponseStatus (LeadResponseStatusUC, LeadResponseStatus, LeadResponseStatusShowForFollowUp, LeadResponseStatusShowForReturn, ReturnOnResponse) VALUES (1, 'Follow Up', '1', '0', '0');
INSERT INTO tblLeadResponseStatus (LeadResponseStatusUC, LeadResponseStatus, LeadResponseStatusShowForFollowUp, LeadResponseStatusShowForReturn, ReturnOnResponse) VALUES (2, 'Return', '0', '1', '1');
GO
-- The events of a deal's processing schedule and of an action plan, as the program's database update names them when
-- it turns the old schedule's dates into events (SYSATRADatabaseUpdates), and the two whose step sends an e-mail or
-- makes a document from a template, as the action plan window and Email and Document Processing name them.
INSERT INTO tblProcSchedTypes (ProcSchedTypeEvent) VALUES ('Due Diligence');
INSERT INTO tblProcSchedTypes (ProcSchedTypeEvent) VALUES ('Appraisal Date');
INSERT INTO tblProcSchedTypes (ProcSchedTypeEvent) VALUES ('Enviromental Check Date');
INSERT INTO tblProcSchedTypes (ProcSchedTypeEvent) VALUES ('Engineering Check Date');
INSERT INTO tblProcSchedTypes (ProcSchedTypeEvent) VALUES ('Commitment Expiration Date');
INSERT INTO tblProcSchedTypes (ProcSchedTypeEvent) VALUES ('Scheduled Closing Date');
INSERT INTO tblProcSchedTypes (ProcSchedTypeEvent) VALUES ('Send Email');
INSERT INTO tblProcSchedTypes (ProcSchedTypeEvent) VALUES ('Create Document');
-- The offsets of an action plan's items, which usp_GetActionPlanTemplate reads as days, weeks or months.
INSERT INTO tblLookupDateOffsetType (LookupDateOffsetTypeName) VALUES ('Days');
INSERT INTO tblLookupDateOffsetType (LookupDateOffsetTypeName) VALUES ('Weeks');
INSERT INTO tblLookupDateOffsetType (LookupDateOffsetTypeName) VALUES ('Months');
GO
