-- The licence row of an unregistered demo. The program writes this row only through the licence service, which
-- does not answer here (stubs/SRLicensing refuses), and its login (frmLogin.CanLogIn) lets no one in while the row
-- has no licence schema. It grants nothing: inactive, no key, one named user, not paid, demo state unset, and software
-- level 1 (Basic, FenriLio.Enums.eSoftwareLevel), the level the program takes when it can't read one (TalneVioApp).
INSERT INTO tblLicense (LicenseSchema, Active, SoftwareLevel, NumberOfLicenses, PaidInFull) VALUES (2, 0, '1', 1, 0);
GO
