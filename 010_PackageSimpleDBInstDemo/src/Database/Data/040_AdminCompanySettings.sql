-- The company settings row (no logo on reports, nothing private), as the admin window saves it: the program reads
-- it at login and the reports pass its LogoOnReports on as a Boolean, but only that window writes it.
INSERT INTO tblAdminCompanySettings (LogoOnReports, PrivateContacts, PrivateProperties) VALUES (0, 0, 0);
GO
