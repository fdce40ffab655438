-- The company settings row (no logo on reports, nothing private), as the admin window saves it: the program reads
-- it at login and the reports pass its LogoOnReports on as a Boolean, but only that window writes it.
INSERT INTO tblAdminCompanySettings (LogoOnReports, PrivateContacts, PrivateProperties) VALUES (0, 0, 0);
GO

-- The team settings row, teams off, as the Team Settings window saves it (usp_UpdateAdminTeamSettings): the login, the
-- admin window and the export's check of the network user (SRToSRDataExport.CheckUserCredentials) read its first row.
INSERT INTO tblAdminTeamSettings (EnableTeams, FilterByTeams, AllowManyTeams) VALUES (0, 0, 0);
GO
