-- The tables the program names by number (FenriLio.Enums.eTables), which its document-template and import lists
-- join to show a table's name.
INSERT INTO tblTables (TableUC, TableName, tabledisplayname) VALUES (1, 'tblAddressBook', 'Contact');
INSERT INTO tblTables (TableUC, TableName, tabledisplayname) VALUES (2, 'tblProperty', 'Property');
INSERT INTO tblTables (TableUC, TableName, tabledisplayname) VALUES (3, 'tblDeal', 'Deal');
INSERT INTO tblTables (TableUC, TableName, tabledisplayname) VALUES (10, 'tblDealFinancingQuote', 'Quote');
INSERT INTO tblTables (TableUC, TableName, tabledisplayname) VALUES (11, 'tblDealBrokerageBid', 'Bid');
INSERT INTO tblTables (TableUC, TableName, tabledisplayname) VALUES (12, 'tblDealLeasingOffer', 'Lease Offer');
GO
-- The kinds of contact (FenriLio.Enums.eABookEntityTypes: 1 individual, 2 company, 3 entity), in that order; the
-- contact form's type list is read from here, and a contact whose type is not in it is not saved.
INSERT INTO tblABookEntityType (ABookEntityTypeName) VALUES ('Individual');
INSERT INTO tblABookEntityType (ABookEntityTypeName) VALUES ('Company');
INSERT INTO tblABookEntityType (ABookEntityTypeName) VALUES ('Entity');
GO
-- The category and priority the program keeps as its own (its lookup-table window lets no one edit category 0 or
-- priority 0): a new to-do or appointment starts with them, and the to-do window saves what its lists show.
INSERT INTO tblAppointmentCategories (AppointmentCategoryUC, CategoryName) VALUES (0, 'None');
SET IDENTITY_INSERT tblPriorities ON;
INSERT INTO tblPriorities (PriorityUC, Priority, PriorityOrder) VALUES (0, 'None', '0');
SET IDENTITY_INSERT tblPriorities OFF;
-- Outlook's importance Low, Normal and High is taken in and given back as priority 1, 2 and 3 (OutlookToDos).
INSERT INTO tblPriorities (Priority, PriorityOrder) VALUES ('Low', '1');
INSERT INTO tblPriorities (Priority, PriorityOrder) VALUES ('Normal', '2');
INSERT INTO tblPriorities (Priority, PriorityOrder) VALUES ('High', '3');
GO
