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
