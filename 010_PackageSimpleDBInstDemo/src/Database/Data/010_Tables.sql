-- The tables the program names by number (FenriLio.Enums.eTables), which its document-template and import lists
-- join to show a table's name.
INSERT INTO tblTables (TableUC, TableName, tabledisplayname) VALUES (1, 'tblAddressBook', 'Contact');
INSERT INTO tblTables (TableUC, TableName, tabledisplayname) VALUES (2, 'tblProperty', 'Property');
INSERT INTO tblTables (TableUC, TableName, tabledisplayname) VALUES (3, 'tblDeal', 'Deal');
INSERT INTO tblTables (TableUC, TableName, tabledisplayname) VALUES (10, 'tblDealFinancingQuote', 'Quote');
INSERT INTO tblTables (TableUC, TableName, tabledisplayname) VALUES (11, 'tblDealBrokerageBid', 'Bid');
INSERT INTO tblTables (TableUC, TableName, tabledisplayname) VALUES (12, 'tblDealLeasingOffer', 'Lease Offer');
GO
