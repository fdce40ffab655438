-- The stored procedures of administration: users, logins and sessions, security groups and rights, teams, the admin
-- settings (deal status and approval, email, deal, company, property, document, team), company information, user
-- options, program settings and version, licensing (stored and returned as the program writes it: nothing here makes
-- the program licensed), next unique codes, imports and their maps, PDA sync settings, saved report criteria and the
-- report data (usp_Crystal_*), backups and clean-up. Each is written from its callers in 015 ZallaLix (SYSATRA*,
-- SRDA*), 012 SRBusinessLogic and the report DataSets of 011 TalneVio: the parameters they pass, the columns they read.
-- Lists of keys arrive as comma-separated text and are matched with CHARINDEX on ',' + list + ','; an empty list
-- filters nothing, and a team list holding 0 lets every record through.

-- Users, logins and sessions -------------------------------------------------------------------------------------

CREATE PROCEDURE usp_GetUsers
AS
SELECT * FROM tblUserSecurity WHERE ISNULL(Deleted, 0) = 0 ORDER BY UserID
GO

CREATE PROCEDURE usp_GetUser
	@UserID varchar(100)
AS
SELECT * FROM tblUserSecurity WHERE UserID = @UserID
GO

-- A user deleted before (the row is kept, marked Deleted) is taken up again under the same login.
CREATE PROCEDURE usp_AddUser
	@UserID varchar(100),
	@Password varchar(200),
	@UserSecurityGroupID varchar(100),
	@IsLoggedOn bit = 0,
	@LastLoginDate datetime = NULL,
	@LastPasswordChange datetime = NULL,
	@ABookUniqueCode_FK int = NULL,
	@Active bit = 0,
	@EmailUserName varchar(100) = NULL,
	@EmailPassword varchar(100) = NULL
AS
SET NOCOUNT ON
IF EXISTS (SELECT * FROM tblUserSecurity WHERE UserID = @UserID)
	UPDATE tblUserSecurity SET Password = @Password, UserSecurityGroupID = @UserSecurityGroupID, IsLoggedOn = @IsLoggedOn,
		LastLoginDate = @LastLoginDate, LastPasswordChange = @LastPasswordChange, ABookUniqueCode_FK = @ABookUniqueCode_FK,
		Active = @Active, EmailUserName = @EmailUserName, EmailPassword = @EmailPassword, Deleted = 0
	WHERE UserID = @UserID
ELSE
	INSERT INTO tblUserSecurity (UserID, Password, UserSecurityGroupID, IsLoggedOn, LastLoginDate, LastPasswordChange,
		ABookUniqueCode_FK, Active, EmailUserName, EmailPassword, Deleted)
	VALUES (@UserID, @Password, @UserSecurityGroupID, @IsLoggedOn, @LastLoginDate, @LastPasswordChange,
		@ABookUniqueCode_FK, @Active, @EmailUserName, @EmailPassword, 0)
GO

-- Called with the whole user (the user form) or with the login state only (log on, log off): what is not passed stays.
CREATE PROCEDURE usp_UpdateUser
	@UserID varchar(100),
	@Password varchar(200) = NULL,
	@UserSecurityGroupID varchar(100) = NULL,
	@LastPasswordChange datetime = NULL,
	@Active bit = NULL,
	@EmailUserName varchar(100) = NULL,
	@EmailPassword varchar(100) = NULL,
	@LastLoginDate datetime = NULL,
	@IsLoggedOn bit = NULL
AS
SET NOCOUNT ON
UPDATE tblUserSecurity SET
	Password = ISNULL(@Password, Password),
	UserSecurityGroupID = ISNULL(@UserSecurityGroupID, UserSecurityGroupID),
	LastPasswordChange = ISNULL(@LastPasswordChange, LastPasswordChange),
	Active = ISNULL(@Active, Active),
	EmailUserName = ISNULL(@EmailUserName, EmailUserName),
	EmailPassword = ISNULL(@EmailPassword, EmailPassword),
	LastLoginDate = ISNULL(@LastLoginDate, LastLoginDate),
	IsLoggedOn = ISNULL(@IsLoggedOn, IsLoggedOn)
WHERE UserID = @UserID
GO

CREATE PROCEDURE usp_UpdateUserPassword
	@UserID varchar(100),
	@Password varchar(200),
	@LastPasswordChange datetime
AS
SET NOCOUNT ON
UPDATE tblUserSecurity SET Password = @Password, LastPasswordChange = @LastPasswordChange WHERE UserID = @UserID
GO

-- The user is marked deleted (appointments and to-dos still name the login) and leaves teams, sessions and own rights.
CREATE PROCEDURE usp_DeleteUser
	@UserID varchar(100)
AS
SET NOCOUNT ON
UPDATE tblUserSecurity SET Deleted = 1, Active = 0, IsLoggedOn = 0 WHERE UserID = @UserID
DELETE FROM tblTeamMembers WHERE UserID_FK = @UserID
DELETE FROM tblSessions WHERE UserID = @UserID
DELETE FROM tblUserSecurityRights WHERE UserID = @UserID
DELETE FROM tblAssistants WHERE BossID_FK = @UserID OR AssistantID_FK = @UserID
DELETE FROM tblSupervisors WHERE SupervisorID_FK = @UserID OR UnderlingID_FK = @UserID
GO

-- The password arrives encrypted, as the table holds it; a row back means some user has it.
CREATE PROCEDURE usp_CheckPassword
	@Password varchar(200)
AS
SELECT UserID FROM tblUserSecurity WHERE Password = @Password AND ISNULL(Deleted, 0) = 0
GO

CREATE PROCEDURE usp_GetActiveUsers
AS
SELECT UserID FROM tblUserSecurity WHERE Active = 1 AND ISNULL(Deleted, 0) = 0
GO

CREATE PROCEDURE usp_GetNumberLoggedOn
AS
SELECT SessionID, ComputerName, UserID FROM tblSessions
GO

CREATE PROCEDURE usp_GetNumberLicenses
AS
SELECT NumberOfLicenses AS NumberofLicenses FROM tblLicense
GO

CREATE PROCEDURE usp_AddSession
	@sessionID datetime,
	@computerName varchar(100),
	@UserID varchar(100)
AS
SET NOCOUNT ON
INSERT INTO tblSessions (SessionID, ComputerName, UserID) VALUES (@sessionID, @computerName, @UserID)
GO

CREATE PROCEDURE usp_DeleteSession
	@sessionID datetime
AS
SET NOCOUNT ON
DELETE FROM tblSessions WHERE SessionID = @sessionID
GO

CREATE PROCEDURE usp_GetSessionComputerName
	@sessionID datetime
AS
SELECT ComputerName FROM tblSessions WHERE SessionID = @sessionID
GO

-- Each filter is passed only when the caller has it.
CREATE PROCEDURE usp_CheckSession
	@sessionID datetime = NULL,
	@computerName varchar(100) = NULL,
	@UserID varchar(100) = NULL
AS
SELECT SessionID, ComputerName, UserID FROM tblSessions
WHERE (@sessionID IS NULL OR SessionID = @sessionID)
	AND (@computerName IS NULL OR ComputerName = @computerName)
	AND (@UserID IS NULL OR UserID = @UserID)
ORDER BY SessionID DESC
GO

-- Security groups and rights ------------------------------------------------------------------------------------

CREATE PROCEDURE usp_GetUserSecurityRights
	@UserID varchar(100),
	@GroupID varchar(100)
AS
SELECT R.*, S.SecurityRightsDescription
FROM tblUserSecurityRights R
LEFT JOIN tblSecurityRights S ON S.SecurityRightsUniqueCode = R.SecurityRightsUniqueCode
WHERE R.UserID = @UserID OR R.UserSecurityGroupID = @GroupID
ORDER BY R.SecurityRightsUniqueCode
GO

CREATE PROCEDURE usp_UpdateGroupDescription
	@GroupID varchar(100),
	@Description varchar(50)
AS
SET NOCOUNT ON
UPDATE tblUserSecurityGroups SET UserSecurityGroupDescription = @Description WHERE UserSecurityGroupID = @GroupID
GO

CREATE PROCEDURE usp_UpdateGroupofUser
	@GroupID varchar(100),
	@UserID varchar(100)
AS
SET NOCOUNT ON
UPDATE tblUserSecurity SET UserSecurityGroupID = @GroupID WHERE UserID = @UserID
GO

-- The group's rights go through usp_DeleteSecurityGroupRights, which the caller runs on its own.
CREATE PROCEDURE usp_DeleteSecurityGroup
	@GroupID varchar(100)
AS
SET NOCOUNT ON
DELETE FROM tblUserSecurityGroups WHERE UserSecurityGroupID = @GroupID
GO

CREATE PROCEDURE usp_DeleteSecurityGroupRights
	@GroupID varchar(100)
AS
SET NOCOUNT ON
DELETE FROM tblUserSecurityRights WHERE UserSecurityGroupID = @GroupID
GO

-- The user's bosses and assistants (either side of tblAssistants), with the address book codes of both users.
CREATE PROCEDURE usp_GetBossesAndAssistants
	@UserID varchar(100)
AS
SELECT A.BossID_FK AS BossID, A.AssistantID_FK AS AssistantID, B.ABookUniqueCode_FK AS BossUC, S.ABookUniqueCode_FK AS AssistantUC
FROM tblAssistants A
LEFT JOIN tblUserSecurity B ON B.UserID = A.BossID_FK
LEFT JOIN tblUserSecurity S ON S.UserID = A.AssistantID_FK
WHERE A.BossID_FK = @UserID OR A.AssistantID_FK = @UserID
GO

CREATE PROCEDURE usp_GetUnderlings
	@UserID varchar(100)
AS
SELECT S.SupervisorID_FK AS SupervisorID, S.UnderlingID_FK AS UnderlingID, U.ABookUniqueCode_FK AS UnderlingUC
FROM tblSupervisors S
LEFT JOIN tblUserSecurity U ON U.UserID = S.UnderlingID_FK
WHERE S.SupervisorID_FK = @UserID
GO

-- Teams ---------------------------------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddTeam
	@TeamUC int,
	@TeamDescription varchar(100)
AS
SET NOCOUNT ON
INSERT INTO tblTeams (TeamUC, TeamDescription) VALUES (@TeamUC, @TeamDescription)
GO

CREATE PROCEDURE usp_UpdateTeam
	@TeamUC int,
	@TeamDescription varchar(100)
AS
SET NOCOUNT ON
UPDATE tblTeams SET TeamDescription = @TeamDescription WHERE TeamUC = @TeamUC
GO

CREATE PROCEDURE usp_GetTeam
	@TeamUC int
AS
SELECT * FROM tblTeams WHERE TeamUC = @TeamUC
GO

CREATE PROCEDURE usp_DeleteTeam
	@teamuc int
AS
SET NOCOUNT ON
DELETE FROM tblTeamMembers WHERE TeamUC_FK = @teamuc
DELETE FROM tblTeams WHERE TeamUC = @teamuc
GO

CREATE PROCEDURE usp_AddTeamMemberToTeam
	@teamuc int,
	@userid varchar(100),
	@isadmin bit
AS
SET NOCOUNT ON
INSERT INTO tblTeamMembers (UserID_FK, TeamUC_FK, isadmin) VALUES (@userid, @teamuc, @isadmin)
GO

CREATE PROCEDURE usp_RemoveTeamMembersFromTeam
	@teamuc int
AS
SET NOCOUNT ON
DELETE FROM tblTeamMembers WHERE TeamUC_FK = @teamuc
GO

CREATE PROCEDURE usp_RemoveUserFromAllTeams
	@userid varchar(100)
AS
SET NOCOUNT ON
DELETE FROM tblTeamMembers WHERE UserID_FK = @userid
GO

CREATE PROCEDURE usp_GetTeamMembers
	@teamuc int
AS
SELECT M.UserID_FK AS UserID, M.UserID_FK, M.TeamUC_FK, M.isadmin, U.ABookUniqueCode_FK
FROM tblTeamMembers M
LEFT JOIN tblUserSecurity U ON U.UserID = M.UserID_FK
WHERE M.TeamUC_FK = @teamuc
ORDER BY M.UserID_FK
GO

CREATE PROCEDURE usp_GetMyTeams
	@userID varchar(100)
AS
SELECT T.TeamUC, T.TeamDescription, M.isadmin
FROM tblTeamMembers M
INNER JOIN tblTeams T ON T.TeamUC = M.TeamUC_FK
WHERE M.UserID_FK = @userID
ORDER BY T.TeamDescription
GO

CREATE PROCEDURE usp_GetTeamsThatIAmAdminOver
	@userID varchar(100)
AS
SELECT T.TeamUC, T.TeamDescription
FROM tblTeamMembers M
INNER JOIN tblTeams T ON T.TeamUC = M.TeamUC_FK
WHERE M.UserID_FK = @userID AND M.isadmin = 1
ORDER BY T.TeamDescription
GO

CREATE PROCEDURE usp_GetMembersofTeamsThatIAmAdminOver
	@userID varchar(100)
AS
SELECT DISTINCT M.UserID_FK AS UserID
FROM tblTeamMembers M
WHERE M.TeamUC_FK IN (SELECT TeamUC_FK FROM tblTeamMembers WHERE UserID_FK = @userID AND isadmin = 1)
GO

-- Team 1 is the IS Admin team.
CREATE PROCEDURE usp_IAmISAdmin
	@userID varchar(100)
AS
SELECT UserID_FK FROM tblTeamMembers WHERE TeamUC_FK = 1 AND UserID_FK = @userID
GO

-- The team the user chose to work in for this session (0: none).
CREATE PROCEDURE usp_SaveTempTeamUC
	@teamuc int,
	@userid varchar(100)
AS
SET NOCOUNT ON
UPDATE tblUserSecurity SET TempTeamUC = @teamuc WHERE UserID = @userid
GO

-- Admin settings: one row each; an update writes the row or makes it -------------------------------------------

CREATE PROCEDURE usp_GetAdminDealStatusAndApprovalSettings
AS
SELECT TOP 1 * FROM tblAdminDealStatusAndApprovalSettings
GO

CREATE PROCEDURE usp_UpdateAdminDealStatusAndApprovalSettings
	@BrokerageAutoStatusBidIncome int,
	@BrokerageAutoStatusBidReceived int,
	@BrokerageAutoStatusBidSelected int,
	@FinancingAutoStatusQuoteIncome int,
	@FinancingAutoStatusQuoteReceived int,
	@FinancingAutoStatusQuoteSelected int,
	@LeasingAutoStatusOfferReceived int,
	@LeasingAutoStatusOfferSelected int,
	@EnableDealApproval bit,
	@HideUnapprovedDeals bit,
	@ShowSetup bit,
	@SendApprovalEmails bit,
	@FinancingFirstStatus int,
	@BrokerageFirstStatus int,
	@LeasingFirstStatus int,
	@EnableNewBidNotification bit,
	@EnableChangeBidNotification bit,
	@SendBidNotificationEmails bit
AS
SET NOCOUNT ON
IF NOT EXISTS (SELECT * FROM tblAdminDealStatusAndApprovalSettings)
	INSERT INTO tblAdminDealStatusAndApprovalSettings DEFAULT VALUES
UPDATE tblAdminDealStatusAndApprovalSettings SET
	BrokerageAutoStatusBidIncome = @BrokerageAutoStatusBidIncome,
	BrokerageAutoStatusBidReceived = @BrokerageAutoStatusBidReceived,
	BrokerageAutoStatusBidSelected = @BrokerageAutoStatusBidSelected,
	FinancingAutoStatusQuoteIncome = @FinancingAutoStatusQuoteIncome,
	FinancingAutoStatusQuoteReceived = @FinancingAutoStatusQuoteReceived,
	FinancingAutoStatusQuoteSelected = @FinancingAutoStatusQuoteSelected,
	LeasingAutoStatusOfferReceived = @LeasingAutoStatusOfferReceived,
	LeasingAutoStatusOfferSelected = @LeasingAutoStatusOfferSelected,
	EnableDealApproval = @EnableDealApproval,
	HideUnapprovedDeals = @HideUnapprovedDeals,
	ShowSetup = @ShowSetup,
	SendApprovalEmails = @SendApprovalEmails,
	FinancingFirstStatus = @FinancingFirstStatus,
	BrokerageFirstStatus = @BrokerageFirstStatus,
	LeasingFirstStatus = @LeasingFirstStatus,
	EnableNewBidNotification = @EnableNewBidNotification,
	EnableChangeBidNotification = @EnableChangeBidNotification,
	SendBidNotificationEmails = @SendBidNotificationEmails
GO

CREATE PROCEDURE usp_GetAdminEmailSettings
AS
SELECT TOP 1 * FROM tblAdminEmailSettings
GO

CREATE PROCEDURE usp_UpdateAdminEmailSettings
	@SystemNotifications int,
	@ExternalEmails int,
	@EmailServerHostName varchar(100),
	@ServerPortNumber int,
	@DefaultEmailAddress varchar(100),
	@RequiresAuthentication bit,
	@SSL bit,
	@UserName varchar(100),
	@UserPassword varchar(100),
	@ExternalUserEmailLogin int
AS
SET NOCOUNT ON
IF NOT EXISTS (SELECT * FROM tblAdminEmailSettings)
	INSERT INTO tblAdminEmailSettings DEFAULT VALUES
UPDATE tblAdminEmailSettings SET SystemNotifications = @SystemNotifications, ExternalEmails = @ExternalEmails,
	EmailServerHostName = @EmailServerHostName, ServerPortNumber = @ServerPortNumber, DefaultEmailAddress = @DefaultEmailAddress,
	RequiresAuthentication = @RequiresAuthentication, SSL = @SSL, UserName = @UserName, UserPassword = @UserPassword,
	ExternalUserEmailLogin = @ExternalUserEmailLogin
GO

CREATE PROCEDURE usp_GetAdminDealSettings
AS
SELECT TOP 1 * FROM tblAdminDealSettings
GO

CREATE PROCEDURE usp_UpdateAdminDealSettings
	@FileNumberType int
AS
SET NOCOUNT ON
IF NOT EXISTS (SELECT * FROM tblAdminDealSettings)
	INSERT INTO tblAdminDealSettings DEFAULT VALUES
UPDATE tblAdminDealSettings SET FileNumberType = @FileNumberType
GO

CREATE PROCEDURE usp_GetAdminCompanySettings
AS
SELECT TOP 1 * FROM tblAdminCompanySettings
GO

CREATE PROCEDURE usp_UpdateAdminCompanySettings
	@LogoOnReports bit,
	@PrivateContacts bit,
	@PrivateProperties bit
AS
SET NOCOUNT ON
IF NOT EXISTS (SELECT * FROM tblAdminCompanySettings)
	INSERT INTO tblAdminCompanySettings DEFAULT VALUES
UPDATE tblAdminCompanySettings SET LogoOnReports = @LogoOnReports, PrivateContacts = @PrivateContacts, PrivateProperties = @PrivateProperties
GO

CREATE PROCEDURE usp_GetAdminPropertySettings
AS
SELECT TOP 1 * FROM tblAdminPropertySettings
GO

CREATE PROCEDURE usp_UpdateAdminPropertySettings
	@PropertyUnitsVisibleOnMainScreen bit,
	@AddRentRollTenantToAddressBook bit
AS
SET NOCOUNT ON
IF NOT EXISTS (SELECT * FROM tblAdminPropertySettings)
	INSERT INTO tblAdminPropertySettings DEFAULT VALUES
UPDATE tblAdminPropertySettings SET PropertyUnitsVisibleOnMainScreen = @PropertyUnitsVisibleOnMainScreen,
	AddRentRollTenantToAddressBook = @AddRentRollTenantToAddressBook
GO

CREATE PROCEDURE usp_GetAdminDocumentSettings
AS
SELECT TOP 1 * FROM tblAdminDocumentSettings
GO

CREATE PROCEDURE usp_UpdateAdminDocumentSettings
	@PromptToChooseLocation bit,
	@LoadDocsBySearch bit
AS
SET NOCOUNT ON
IF NOT EXISTS (SELECT * FROM tblAdminDocumentSettings)
	INSERT INTO tblAdminDocumentSettings DEFAULT VALUES
UPDATE tblAdminDocumentSettings SET PromptToChooseLocation = @PromptToChooseLocation, LoadDocumentsGridBySearch = @LoadDocsBySearch
GO

CREATE PROCEDURE usp_GetAdminTeamSettings
AS
SELECT TOP 1 * FROM tblAdminTeamSettings
GO

CREATE PROCEDURE usp_UpdateAdminTeamSettings
	@EnableTeams bit,
	@FilterByTeams bit,
	@AllowManyTeams bit
AS
SET NOCOUNT ON
IF NOT EXISTS (SELECT * FROM tblAdminTeamSettings)
	INSERT INTO tblAdminTeamSettings DEFAULT VALUES
UPDATE tblAdminTeamSettings SET EnableTeams = @EnableTeams, FilterByTeams = @FilterByTeams, AllowManyTeams = @AllowManyTeams
GO

CREATE PROCEDURE usp_GetPriorityName
	@PriorityUC int
AS
SELECT Priority FROM tblPriorities WHERE PriorityUC = @PriorityUC
GO

CREATE PROCEDURE usp_GetCategoryName
	@AppointmentCategoryUC int
AS
SELECT CategoryName FROM tblAppointmentCategories WHERE AppointmentCategoryUC = @AppointmentCategoryUC
GO

-- Company information, user options, program settings and version ----------------------------------------------

CREATE PROCEDURE usp_GetCompanyInfo
AS
SELECT TOP 1 * FROM tblCompanyInfo
GO

CREATE PROCEDURE usp_InsertElseUpdateCompanyInfo
	@CompanyInitials varchar(4),
	@CompanyName varchar(40),
	@CompanyAddress varchar(100),
	@CompanyCity varchar(100),
	@CompanyState varchar(100),
	@CompanyZip varchar(100),
	@CompanyPhone varchar(20),
	@CompanyFax varchar(20),
	@CompanyEmail varchar(50),
	@CompanyLogo varchar(50),
	@CompanyWatermark varchar(50),
	@CompanyFaxLogo varchar(255)
AS
SET NOCOUNT ON
IF NOT EXISTS (SELECT * FROM tblCompanyInfo)
	INSERT INTO tblCompanyInfo DEFAULT VALUES
UPDATE tblCompanyInfo SET CompanyInitials = @CompanyInitials, CompanyName = @CompanyName, CompanyAddress = @CompanyAddress,
	CompanyCity = @CompanyCity, CompanyState = @CompanyState, CompanyZip = @CompanyZip, CompanyPhone = @CompanyPhone,
	CompanyFax = @CompanyFax, CompanyEmail = @CompanyEmail, CompanyLogo = @CompanyLogo, CompanyWatermark = @CompanyWatermark,
	CompanyFaxLogo = @CompanyFaxLogo
GO

CREATE PROCEDURE usp_GetUserOptions
	@UserID_FK varchar(20),
	@UserOptionsUC_FK int
AS
SELECT UserOptionsValue FROM tblUserOptions WHERE UserID_FK = @UserID_FK AND UserOptionsUC_FK = @UserOptionsUC_FK
GO

CREATE PROCEDURE usp_InsertElseUpdateUserOptions
	@UserID_FK varchar(20),
	@UserOptionsUC_FK int,
	@UserOptionsValue varchar(2000)
AS
SET NOCOUNT ON
IF EXISTS (SELECT * FROM tblUserOptions WHERE UserID_FK = @UserID_FK AND UserOptionsUC_FK = @UserOptionsUC_FK)
	UPDATE tblUserOptions SET UserOptionsValue = @UserOptionsValue WHERE UserID_FK = @UserID_FK AND UserOptionsUC_FK = @UserOptionsUC_FK
ELSE
	INSERT INTO tblUserOptions (UserID_FK, UserOptionsUC_FK, UserOptionsValue) VALUES (@UserID_FK, @UserOptionsUC_FK, @UserOptionsValue)
GO

CREATE PROCEDURE usp_InsertElseUpdateProgramSettings
	@VersionNumber varchar(50),
	@SoftwareLevel int
AS
SET NOCOUNT ON
IF EXISTS (SELECT * FROM tblProgramSettings)
	UPDATE tblProgramSettings SET VersionNumber = @VersionNumber, SoftwareLevel = @SoftwareLevel
ELSE
	INSERT INTO tblProgramSettings (VersionNumber, SoftwareLevel) VALUES (@VersionNumber, @SoftwareLevel)
GO

CREATE PROCEDURE usp_GetVersionNumber
AS
SELECT TOP 1 VersionNumber FROM tblProgramSettings
GO

CREATE PROCEDURE usp_InsertElseUpdateVersionNumber
	@VersionNumber varchar(50)
AS
SET NOCOUNT ON
IF EXISTS (SELECT * FROM tblProgramSettings)
	UPDATE tblProgramSettings SET VersionNumber = @VersionNumber
ELSE
	INSERT INTO tblProgramSettings (VersionNumber) VALUES (@VersionNumber)
GO

-- The priorities numbered 1, 2, 3 ... in their present order, as the status order update does for statuses.
CREATE PROCEDURE usp_UpdatePriorityOrder
AS
SET NOCOUNT ON
DECLARE @uc int, @n int
SET @n = 0
DECLARE c CURSOR FOR SELECT PriorityUC FROM tblPriorities ORDER BY CAST(PriorityOrder AS int), PriorityUC
OPEN c
FETCH NEXT FROM c INTO @uc
WHILE @@FETCH_STATUS = 0
BEGIN
	SET @n = @n + 1
	UPDATE tblPriorities SET PriorityOrder = @n WHERE PriorityUC = @uc
	FETCH NEXT FROM c INTO @uc
END
CLOSE c
DEALLOCATE c
GO

-- Licensing: the licence row as the program writes it -----------------------------------------------------------

CREATE PROCEDURE usp_GetLicense
AS
SELECT * FROM tblLicense
GO

CREATE PROCEDURE usp_GetLicense_by_LicenseKey
	@licenseKey varchar(100)
AS
SELECT * FROM tblLicense WHERE RTRIM(licenseKey) = RTRIM(@licenseKey)
GO

CREATE PROCEDURE usp_GetLicenseComplete
AS
SELECT TOP 1 licenseKey AS LicenseKey, LicenseValidThru, LicenseSchema, Active, SoftwareLevel, NumberOfLicenses AS NumberofLicenses,
	Sales, Financing, Leasing, Management, SystemInstallDate, LastOnlineActivateAttempt, Demo, LocalKey, ActivationLastName,
	ActivationFirstName, ActivationCompany, PaidInFull, CustomerID, DemoDays, DemoFirstUsed AS FirstUsed,
	DemoLastUsed AS LastUsed, DemoExpirationDate AS ExpirationDate
FROM tblLicense
GO

CREATE PROCEDURE usp_GetSoftwareLevel
AS
SELECT TOP 1 SoftwareLevel FROM tblLicense
GO

CREATE PROCEDURE usp_GetDemoInfo
AS
SELECT TOP 1 Demo, DemoDays, DemoFirstUsed, DemoLastUsed, DemoExpirationDate FROM tblLicense
GO

CREATE PROCEDURE usp_ActivateDatabase
	@active bit
AS
SET NOCOUNT ON
UPDATE tblLicense SET Active = @active
GO

-- Called with every column (insertLicensing) or only those the licence object holds (updateLicensing).
CREATE PROCEDURE usp_InsertElseUpdateLicense
	@licenseKey char(50) = NULL,
	@Active bit = NULL,
	@LicenseValidThru datetime = NULL,
	@SoftwareLevel varchar(10) = NULL,
	@NumberOfLicenses int = NULL,
	@Sales bit = NULL,
	@Financing bit = NULL,
	@Leasing bit = NULL,
	@Management bit = NULL,
	@SystemInstallDate datetime = NULL,
	@LastOnlineActivateAttempt datetime = NULL,
	@Demo char(50) = NULL,
	@LocalKey varchar(100) = NULL,
	@ActivationLastName varchar(50) = NULL,
	@ActivationFirstName varchar(50) = NULL,
	@ActivationCompany varchar(100) = NULL,
	@LicenseSchema int = NULL,
	@PaidInFull bit = NULL
AS
SET NOCOUNT ON
IF NOT EXISTS (SELECT * FROM tblLicense)
	INSERT INTO tblLicense DEFAULT VALUES
UPDATE tblLicense SET
	licenseKey = ISNULL(@licenseKey, licenseKey),
	Active = ISNULL(@Active, Active),
	LicenseValidThru = ISNULL(@LicenseValidThru, LicenseValidThru),
	SoftwareLevel = ISNULL(@SoftwareLevel, SoftwareLevel),
	NumberOfLicenses = ISNULL(@NumberOfLicenses, NumberOfLicenses),
	Sales = ISNULL(@Sales, Sales),
	Financing = ISNULL(@Financing, Financing),
	Leasing = ISNULL(@Leasing, Leasing),
	Management = ISNULL(@Management, Management),
	SystemInstallDate = ISNULL(@SystemInstallDate, SystemInstallDate),
	LastOnlineActivateAttempt = ISNULL(@LastOnlineActivateAttempt, LastOnlineActivateAttempt),
	Demo = ISNULL(@Demo, Demo),
	LocalKey = ISNULL(@LocalKey, LocalKey),
	ActivationLastName = ISNULL(@ActivationLastName, ActivationLastName),
	ActivationFirstName = ISNULL(@ActivationFirstName, ActivationFirstName),
	ActivationCompany = ISNULL(@ActivationCompany, ActivationCompany),
	LicenseSchema = ISNULL(@LicenseSchema, LicenseSchema),
	PaidInFull = ISNULL(@PaidInFull, PaidInFull)
GO

CREATE PROCEDURE usp_updateOnlineActivateAttempt
	@LastOnlineActivateAttempt datetime
AS
SET NOCOUNT ON
UPDATE tblLicense SET LastOnlineActivateAttempt = @LastOnlineActivateAttempt
GO

CREATE PROCEDURE usp_updateDemo
	@Demo char(50) = NULL,
	@DemoDays int = NULL,
	@DemoFirstUsed datetime = NULL,
	@DemoLastUsed datetime = NULL,
	@DemoExpirationDate datetime = NULL
AS
SET NOCOUNT ON
IF NOT EXISTS (SELECT * FROM tblLicense)
	INSERT INTO tblLicense DEFAULT VALUES
UPDATE tblLicense SET Demo = ISNULL(@Demo, Demo), DemoDays = ISNULL(@DemoDays, DemoDays),
	DemoFirstUsed = ISNULL(@DemoFirstUsed, DemoFirstUsed), DemoLastUsed = ISNULL(@DemoLastUsed, DemoLastUsed),
	DemoExpirationDate = ISNULL(@DemoExpirationDate, DemoExpirationDate)
GO

-- Next unique codes ---------------------------------------------------------------------------------------------
-- The next key of a table's key column: one more than the highest in the table and than any handed out before
-- (kept in tblNextUniqueCodes), at least @MinNextUC. Table and column names are quoted into the statement.

CREATE PROCEDURE usp_NextUniqueCode_ReserveFromTable
	@TableName varchar(100),
	@ColumnName varchar(100),
	@MinNextUC int = 0,
	@DoNotReserve bit = 0
AS
SET NOCOUNT ON
DECLARE @next int, @kept int
CREATE TABLE #m (m int)
INSERT INTO #m EXEC ('SELECT MAX(' + QUOTENAME(@ColumnName) + ') FROM ' + QUOTENAME(@TableName))
SET @next = ISNULL((SELECT MAX(m) FROM #m), 0) + 1
SET @kept = (SELECT NextUC FROM tblNextUniqueCodes WHERE TableName = @TableName AND ColumnName = @ColumnName)
IF ISNULL(@kept, 0) > @next SET @next = @kept
IF ISNULL(@MinNextUC, 0) > @next SET @next = @MinNextUC
IF ISNULL(@DoNotReserve, 0) = 0
BEGIN
	IF @kept IS NULL
		INSERT INTO tblNextUniqueCodes (TableName, ColumnName, NextUC) VALUES (@TableName, @ColumnName, @next + 1)
	ELSE
		UPDATE tblNextUniqueCodes SET NextUC = @next + 1 WHERE TableName = @TableName AND ColumnName = @ColumnName
END
SELECT @next AS NextUC
GO

CREATE PROCEDURE usp_NextUniqueCode_PreviewFromTable
	@TableName varchar(100),
	@ColumnName varchar(100)
AS
EXEC usp_NextUniqueCode_ReserveFromTable @TableName, @ColumnName, 0, 1
GO

-- @Criteria is the program's own condition on the table (GetNextUniqueCode's criteria).
CREATE PROCEDURE usp_NextUniqueCode_PreviewReg
	@TableName varchar(100),
	@ColumnName varchar(100),
	@Criteria varchar(4000) = ''
AS
SET NOCOUNT ON
CREATE TABLE #m (m int)
INSERT INTO #m EXEC ('SELECT MAX(' + QUOTENAME(@ColumnName) + ') FROM ' + QUOTENAME(@TableName)
	+ CASE WHEN ISNULL(@Criteria, '') = '' THEN '' ELSE ' WHERE ' + @Criteria END)
SELECT ISNULL((SELECT MAX(m) FROM #m), 0) + 1 AS NextUC
GO

-- Imports, import maps and exports ------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddImportBatch
	@ImportBatchUC int,
	@ImportBatchTableUC_FK int,
	@ImportBatchName varchar(100),
	@ImportBatchDuplicateSetting int,
	@ImportBatchQuickAddSetting int,
	@ImportBatchNumRecordsImported int,
	@ImportBatchNumRecordsRejected int,
	@ImportBatchSourceFileName varchar(100),
	@ImportBatchCompletionStatus int,
	@ImportBatchImportDateTime datetime,
	@ImportBatchImportUserLogin_FK varchar(100),
	@ImportBatchExcelImportMapUC_FK int
AS
SET NOCOUNT ON
INSERT INTO tblImportBatch (ImportBatchUC, ImportBatchTableUC_FK, ImportBatchName, ImportBatchDuplicateSetting, ImportBatchQuickAddSetting,
	ImportBatchNumRecordsImported, ImportBatchNumRecordsRejected, ImportBatchSourceFileName, ImportBatchCompletionStatus,
	ImportBatchImportDateTime, ImportBatchImportUserLogin_FK, ImportBatchExcelImportMapUC_FK)
VALUES (@ImportBatchUC, @ImportBatchTableUC_FK, @ImportBatchName, @ImportBatchDuplicateSetting, @ImportBatchQuickAddSetting,
	@ImportBatchNumRecordsImported, @ImportBatchNumRecordsRejected, @ImportBatchSourceFileName, @ImportBatchCompletionStatus,
	@ImportBatchImportDateTime, @ImportBatchImportUserLogin_FK, @ImportBatchExcelImportMapUC_FK)
GO

CREATE PROCEDURE usp_UpdateImportBatch
	@ImportBatchUC int,
	@ImportBatchTableUC_FK int,
	@ImportBatchName varchar(100),
	@ImportBatchDuplicateSetting int,
	@ImportBatchQuickAddSetting int,
	@ImportBatchNumRecordsImported int,
	@ImportBatchNumRecordsRejected int,
	@ImportBatchSourceFileName varchar(100),
	@ImportBatchCompletionStatus int,
	@ImportBatchImportDateTime datetime,
	@ImportBatchImportUserLogin_FK varchar(100),
	@ImportBatchExcelImportMapUC_FK int
AS
SET NOCOUNT ON
UPDATE tblImportBatch SET ImportBatchTableUC_FK = @ImportBatchTableUC_FK, ImportBatchName = @ImportBatchName,
	ImportBatchDuplicateSetting = @ImportBatchDuplicateSetting, ImportBatchQuickAddSetting = @ImportBatchQuickAddSetting,
	ImportBatchNumRecordsImported = @ImportBatchNumRecordsImported, ImportBatchNumRecordsRejected = @ImportBatchNumRecordsRejected,
	ImportBatchSourceFileName = @ImportBatchSourceFileName, ImportBatchCompletionStatus = @ImportBatchCompletionStatus,
	ImportBatchImportDateTime = @ImportBatchImportDateTime, ImportBatchImportUserLogin_FK = @ImportBatchImportUserLogin_FK,
	ImportBatchExcelImportMapUC_FK = @ImportBatchExcelImportMapUC_FK
WHERE ImportBatchUC = @ImportBatchUC
GO

CREATE PROCEDURE usp_GetImportBatch
	@ImportBatchUC int
AS
SELECT * FROM tblImportBatch WHERE ImportBatchUC = @ImportBatchUC
GO

-- The rollback of an import: the batch goes with the records it brought in.
CREATE PROCEDURE usp_DeleteImportBatch
	@ImportBatchUC int
AS
SET NOCOUNT ON
DELETE FROM tblABookLocation WHERE ABookUniqueCode_FK IN (SELECT ABookUniqueCode FROM tblAddressBook WHERE ABookImportBatchUC_FK = @ImportBatchUC)
DELETE FROM tblAddressBook WHERE ABookImportBatchUC_FK = @ImportBatchUC
DELETE FROM tblProperty WHERE PropertyImportBatchUC_FK = @ImportBatchUC
DELETE FROM tblImportBatchRelatedTeam WHERE ImportBatchUC_FK = @ImportBatchUC
DELETE FROM tblImportBatch WHERE ImportBatchUC = @ImportBatchUC
GO

CREATE PROCEDURE usp_AddExcelImportMap
	@ExcelImportMapUC int,
	@ExcelImportMapTableUC_FK int,
	@ExcelImportMapName varchar(50),
	@ExcelImportMapDateTime datetime,
	@ExcelImportMapUserLogin_FK varchar(100)
AS
SET NOCOUNT ON
INSERT INTO tblExcelImportMaps (ExcelImportMapUC, ExcelImportMapTableUC_FK, ExcelImportMapName, ExcelImportMapDateTime, ExcelImportMapUserLogin_FK)
VALUES (@ExcelImportMapUC, @ExcelImportMapTableUC_FK, @ExcelImportMapName, @ExcelImportMapDateTime, @ExcelImportMapUserLogin_FK)
GO

CREATE PROCEDURE usp_UpdateExcelImportMap
	@ExcelImportMapUC int,
	@ExcelImportMapTableUC_FK int,
	@ExcelImportMapName varchar(50),
	@ExcelImportMapDateTime datetime,
	@ExcelImportMapUserLogin_FK varchar(100)
AS
SET NOCOUNT ON
UPDATE tblExcelImportMaps SET ExcelImportMapTableUC_FK = @ExcelImportMapTableUC_FK, ExcelImportMapName = @ExcelImportMapName,
	ExcelImportMapDateTime = @ExcelImportMapDateTime, ExcelImportMapUserLogin_FK = @ExcelImportMapUserLogin_FK
WHERE ExcelImportMapUC = @ExcelImportMapUC
GO

CREATE PROCEDURE usp_GetExcelImportMap
	@ExcelImportMapUC int
AS
SELECT * FROM tblExcelImportMaps WHERE ExcelImportMapUC = @ExcelImportMapUC
GO

CREATE PROCEDURE usp_DeleteExcelImportMap
	@ExcelImportMapUC int
AS
SET NOCOUNT ON
DELETE FROM tblExcelImportMapEntries WHERE ExcelImportMapUC_FK = @ExcelImportMapUC
DELETE FROM tblExcelImportMapRelatedTeam WHERE ExcelImportMapUC_FK = @ExcelImportMapUC
DELETE FROM tblExcelImportMaps WHERE ExcelImportMapUC = @ExcelImportMapUC
GO

CREATE PROCEDURE usp_AddExcelImportMapEntry
	@ExcelImportMapEntryUC int,
	@ExcelImportMapUC_FK int,
	@ExcelImportMapExcelColumnName varchar(4000),
	@ExcelImportMapExcelSRFieldName varchar(4000)
AS
SET NOCOUNT ON
INSERT INTO tblExcelImportMapEntries (ExcelImportMapEntryUC, ExcelImportMapUC_FK, ExcelImportMapExcelColumnName, ExcelImportMapExcelSRFieldName)
VALUES (@ExcelImportMapEntryUC, @ExcelImportMapUC_FK, @ExcelImportMapExcelColumnName, @ExcelImportMapExcelSRFieldName)
GO

CREATE PROCEDURE usp_UpdateExcelImportMapEntry
	@ExcelImportMapEntryUC int,
	@ExcelImportMapUC_FK int,
	@ExcelImportMapExcelColumnName varchar(4000),
	@ExcelImportMapExcelSRFieldName varchar(4000)
AS
SET NOCOUNT ON
UPDATE tblExcelImportMapEntries SET ExcelImportMapUC_FK = @ExcelImportMapUC_FK, ExcelImportMapExcelColumnName = @ExcelImportMapExcelColumnName,
	ExcelImportMapExcelSRFieldName = @ExcelImportMapExcelSRFieldName
WHERE ExcelImportMapEntryUC = @ExcelImportMapEntryUC
GO

CREATE PROCEDURE usp_GetExcelImportMapEntry
	@ExcelImportMapEntryUC int
AS
SELECT * FROM tblExcelImportMapEntries WHERE ExcelImportMapEntryUC = @ExcelImportMapEntryUC
GO

CREATE PROCEDURE usp_GetExcelImportMapEntrysOnMap
	@ExcelImportMapUC int
AS
SELECT * FROM tblExcelImportMapEntries WHERE ExcelImportMapUC_FK = @ExcelImportMapUC ORDER BY ExcelImportMapEntryUC
GO

CREATE PROCEDURE usp_AddRealEstateMDBImport
	@RealEstateMDBImportUC int,
	@RealEstateMDBImportSourceFileName varchar(100),
	@RealEstateMDBImportDateTime datetime,
	@RealEstateMDBImportUserLogin_FK varchar(100)
AS
SET NOCOUNT ON
INSERT INTO tblRealEstateMDBImports (RealEstateMDBImportUC, RealEstateMDBImportSourceFileName, RealEstateMDBImportDateTime, RealEstateMDBImportUserLogin_FK)
VALUES (@RealEstateMDBImportUC, @RealEstateMDBImportSourceFileName, @RealEstateMDBImportDateTime, @RealEstateMDBImportUserLogin_FK)
GO

CREATE PROCEDURE usp_UpdateRealEstateMDBImport
	@RealEstateMDBImportUC int,
	@RealEstateMDBImportSourceFileName varchar(100),
	@RealEstateMDBImportDateTime datetime,
	@RealEstateMDBImportUserLogin_FK varchar(100)
AS
SET NOCOUNT ON
UPDATE tblRealEstateMDBImports SET RealEstateMDBImportSourceFileName = @RealEstateMDBImportSourceFileName,
	RealEstateMDBImportDateTime = @RealEstateMDBImportDateTime, RealEstateMDBImportUserLogin_FK = @RealEstateMDBImportUserLogin_FK
WHERE RealEstateMDBImportUC = @RealEstateMDBImportUC
GO

CREATE PROCEDURE usp_GetRealEstateMDBImport
	@RealEstateMDBImportUC int
AS
SELECT * FROM tblRealEstateMDBImports WHERE RealEstateMDBImportUC = @RealEstateMDBImportUC
GO

CREATE PROCEDURE usp_DeleteRealEstateMDBImport
	@RealEstateMDBImportUC int
AS
SET NOCOUNT ON
DELETE FROM tblRealEstateMDBImports WHERE RealEstateMDBImportUC = @RealEstateMDBImportUC
GO

CREATE PROCEDURE usp_AddSRImport
	@SRImportUC int,
	@SRImportDateTime datetime,
	@SRImportFromComputerName varchar(100),
	@SRImportUserName varchar(100)
AS
SET NOCOUNT ON
INSERT INTO tblSRImports (SRImportUC, SRImportDateTime, SRImportFromComputerName, SRImportUserName)
VALUES (@SRImportUC, @SRImportDateTime, @SRImportFromComputerName, @SRImportUserName)
GO

CREATE PROCEDURE usp_UpdateSRImport
	@SRImportUC int,
	@SRImportDateTime datetime,
	@SRImportFromComputerName varchar(100),
	@SRImportUserName varchar(100)
AS
SET NOCOUNT ON
UPDATE tblSRImports SET SRImportDateTime = @SRImportDateTime, SRImportFromComputerName = @SRImportFromComputerName,
	SRImportUserName = @SRImportUserName
WHERE SRImportUC = @SRImportUC
GO

CREATE PROCEDURE usp_GetSRImport
	@SRImportUC int
AS
SELECT * FROM tblSRImports WHERE SRImportUC = @SRImportUC
GO

-- The key maps of the import go by the caller's own statement after this.
CREATE PROCEDURE usp_DeleteSRImport
	@SRImportUC int
AS
SET NOCOUNT ON
DELETE FROM tblSRImports WHERE SRImportUC = @SRImportUC
GO

-- The field codes of a table context (Contacts, Property, Deal): the fields of its tables and of those it qualifies.
CREATE PROCEDURE usp_GetImportFieldCodeList
	@TableContextUC int
AS
SELECT F.FieldCode AS Code, F.FieldName AS Name, F.FieldUC, F.FieldTableUC_FK
FROM tblFields F
WHERE F.FieldTableUC_FK IN (SELECT TableUC FROM tblTables WHERE TableContextUC = @TableContextUC)
	OR F.FieldTableUC_FK IN (SELECT FieldQualifierQualifiedTableUC_FK FROM tblFieldQualifiers WHERE FieldQualifierQualifyingTableUC_FK = @TableContextUC)
ORDER BY F.FieldName
GO

CREATE PROCEDURE usp_GetExportFieldCodeList
	@TableContextUC int
AS
EXEC usp_GetImportFieldCodeList @TableContextUC
GO

-- Entity members and additional sale information -----------------------------------------------------------------

CREATE PROCEDURE usp_AddEntityMember
	@EntityABookUC_FK int,
	@MemberABookUC_FK int,
	@PercentOwnership varchar(100)
AS
SET NOCOUNT ON
INSERT INTO tblEntityMembers (EntityABookUC_FK, MemberABookUC_FK, PercentOwnership) VALUES (@EntityABookUC_FK, @MemberABookUC_FK, @PercentOwnership)
GO

CREATE PROCEDURE usp_GetEntityMembersOnEntity
	@EntityContactUC int
AS
SELECT M.*, AB.ABookFileAs
FROM tblEntityMembers M
LEFT JOIN tblAddressBook AB ON AB.ABookUniqueCode = M.MemberABookUC_FK
WHERE M.EntityABookUC_FK = @EntityContactUC
GO

CREATE PROCEDURE usp_AddAdditionalSaleInfo
	@AdditionalSaleInfoUC int,
	@AdditionalSaleInfoDealUC_FK int,
	@AdditionalSaleInfoNumDaysOnMarket int,
	@AdditionalSaleInfoDateOnMarket datetime,
	@AdditionalSaleInfoControlLevelUC_FK int,
	@AdditionalSaleInfoCommissionAgreementSigned bit,
	@AdditionalSaleInfoPaidByBuyer bit,
	@AdditionalSaleInfoBuyerPercentPurchasePrice smallmoney,
	@AdditionalSaleInfoBuyerCommissionAmount money,
	@AdditionalSaleInfoPaidBySeller bit,
	@AdditionalSaleInfoSellerPercentSalePrice smallmoney,
	@AdditionalSaleInfoSellerCommissionAmount money,
	@AdditionalSaleInfoBidDueDate datetime
AS
SET NOCOUNT ON
INSERT INTO tblAdditionalSaleInfo (AdditionalSaleInfoUC, AdditionalSaleInfoDealUC_FK, AdditionalSaleInfoNumDaysOnMarket, AdditionalSaleInfoDateOnMarket,
	AdditionalSaleInfoControlLevelUC_FK, AdditionalSaleInfoCommissionAgreementSigned, AdditionalSaleInfoPaidByBuyer,
	AdditionalSaleInfoBuyerPercentPurchasePrice, AdditionalSaleInfoBuyerCommissionAmount, AdditionalSaleInfoPaidBySeller,
	AdditionalSaleInfoSellerPercentSalePrice, AdditionalSaleInfoSellerCommissionAmount, AdditionalSaleInfoBidDueDate)
VALUES (@AdditionalSaleInfoUC, @AdditionalSaleInfoDealUC_FK, @AdditionalSaleInfoNumDaysOnMarket, @AdditionalSaleInfoDateOnMarket,
	@AdditionalSaleInfoControlLevelUC_FK, @AdditionalSaleInfoCommissionAgreementSigned, @AdditionalSaleInfoPaidByBuyer,
	@AdditionalSaleInfoBuyerPercentPurchasePrice, @AdditionalSaleInfoBuyerCommissionAmount, @AdditionalSaleInfoPaidBySeller,
	@AdditionalSaleInfoSellerPercentSalePrice, @AdditionalSaleInfoSellerCommissionAmount, @AdditionalSaleInfoBidDueDate)
GO

CREATE PROCEDURE usp_UpdateAdditionalSaleInfo
	@AdditionalSaleInfoUC int,
	@AdditionalSaleInfoDealUC_FK int,
	@AdditionalSaleInfoNumDaysOnMarket int,
	@AdditionalSaleInfoDateOnMarket datetime,
	@AdditionalSaleInfoControlLevelUC_FK int,
	@AdditionalSaleInfoCommissionAgreementSigned bit,
	@AdditionalSaleInfoPaidByBuyer bit,
	@AdditionalSaleInfoBuyerPercentPurchasePrice smallmoney,
	@AdditionalSaleInfoBuyerCommissionAmount money,
	@AdditionalSaleInfoPaidBySeller bit,
	@AdditionalSaleInfoSellerPercentSalePrice smallmoney,
	@AdditionalSaleInfoSellerCommissionAmount money,
	@AdditionalSaleInfoBidDueDate datetime
AS
SET NOCOUNT ON
UPDATE tblAdditionalSaleInfo SET AdditionalSaleInfoDealUC_FK = @AdditionalSaleInfoDealUC_FK,
	AdditionalSaleInfoNumDaysOnMarket = @AdditionalSaleInfoNumDaysOnMarket, AdditionalSaleInfoDateOnMarket = @AdditionalSaleInfoDateOnMarket,
	AdditionalSaleInfoControlLevelUC_FK = @AdditionalSaleInfoControlLevelUC_FK,
	AdditionalSaleInfoCommissionAgreementSigned = @AdditionalSaleInfoCommissionAgreementSigned,
	AdditionalSaleInfoPaidByBuyer = @AdditionalSaleInfoPaidByBuyer,
	AdditionalSaleInfoBuyerPercentPurchasePrice = @AdditionalSaleInfoBuyerPercentPurchasePrice,
	AdditionalSaleInfoBuyerCommissionAmount = @AdditionalSaleInfoBuyerCommissionAmount,
	AdditionalSaleInfoPaidBySeller = @AdditionalSaleInfoPaidBySeller,
	AdditionalSaleInfoSellerPercentSalePrice = @AdditionalSaleInfoSellerPercentSalePrice,
	AdditionalSaleInfoSellerCommissionAmount = @AdditionalSaleInfoSellerCommissionAmount,
	AdditionalSaleInfoBidDueDate = @AdditionalSaleInfoBidDueDate
WHERE AdditionalSaleInfoUC = @AdditionalSaleInfoUC
GO

CREATE PROCEDURE usp_GetAdditionalSaleInfo
	@AdditionalSaleInfoDealUC_FK int
AS
SELECT * FROM tblAdditionalSaleInfo WHERE AdditionalSaleInfoDealUC_FK = @AdditionalSaleInfoDealUC_FK
GO

-- PDA sync settings ---------------------------------------------------------------------------------------------

CREATE PROCEDURE usp_SavePDAUserOptions
	@PDAUserUC int,
	@UserID_FK varchar(100),
	@PDATypeUC_FK int,
	@FileAs int,
	@SyncPrivate bit,
	@SyncContacts bit,
	@SyncToDos bit,
	@SyncAppointments bit,
	@DuplicateAppointments int,
	@DuplicateToDos int,
	@DuplicateContacts int,
	@OtherSyncTodos bit,
	@OtherSyncContacts bit,
	@OtherSyncAppointments bit
AS
SET NOCOUNT ON
INSERT INTO tblPDAUsers (PDAUserUC, UserID_FK, PDATypeUC_FK, FileAs, SyncPrivate, SyncContacts, SyncToDos, SyncAppointments,
	DuplicateAppointments, DuplicateToDos, DuplicateContacts, OtherSyncTodos, OtherSyncContacts, OtherSyncAppointments, UserRanInstall)
VALUES (@PDAUserUC, @UserID_FK, @PDATypeUC_FK, @FileAs, @SyncPrivate, @SyncContacts, @SyncToDos, @SyncAppointments,
	@DuplicateAppointments, @DuplicateToDos, @DuplicateContacts, @OtherSyncTodos, @OtherSyncContacts, @OtherSyncAppointments, 0)
GO

CREATE PROCEDURE usp_UpdatePDAUserOptions
	@PDAUserUC int,
	@FileAs int,
	@SyncPrivate bit,
	@SyncContacts bit,
	@SyncToDos bit,
	@SyncAppointments bit,
	@DuplicateAppointments int,
	@DuplicateToDos int,
	@DuplicateContacts int,
	@OtherSyncTodos bit,
	@OtherSyncContacts bit,
	@OtherSyncAppointments bit
AS
SET NOCOUNT ON
UPDATE tblPDAUsers SET FileAs = @FileAs, SyncPrivate = @SyncPrivate, SyncContacts = @SyncContacts, SyncToDos = @SyncToDos,
	SyncAppointments = @SyncAppointments, DuplicateAppointments = @DuplicateAppointments, DuplicateToDos = @DuplicateToDos,
	DuplicateContacts = @DuplicateContacts, OtherSyncTodos = @OtherSyncTodos, OtherSyncContacts = @OtherSyncContacts,
	OtherSyncAppointments = @OtherSyncAppointments
WHERE PDAUserUC = @PDAUserUC
GO

CREATE PROCEDURE usp_SavePDAPriority
	@PDAUserUC_FK varchar(100),
	@Process varchar(50),
	@Priority int,
	@FieldUC_FK varchar(50)
AS
SET NOCOUNT ON
INSERT INTO tblPDAPriority (PDAUserUC_FK, Process, Priority, FieldUC_FK) VALUES (@PDAUserUC_FK, @Process, @Priority, @FieldUC_FK)
GO

CREATE PROCEDURE usp_SavePDACustomMap
	@PDAUserUC_FK int,
	@PDAFieldUC_FK int,
	@SRFieldUC_FK int
AS
SET NOCOUNT ON
INSERT INTO tblPDACustomMap (PDAUserUC_FK, PDAFieldUC_FK, SRFieldUC_FK) VALUES (@PDAUserUC_FK, @PDAFieldUC_FK, @SRFieldUC_FK)
GO

-- The priorities and custom map of the PDA user go; with @ResetType the PDA user itself goes too.
CREATE PROCEDURE usp_DeletePDAMap
	@PDAUserUC int,
	@ResetType bit = 0
AS
SET NOCOUNT ON
DELETE FROM tblPDAPriority WHERE PDAUserUC_FK = @PDAUserUC
DELETE FROM tblPDACustomMap WHERE PDAUserUC_FK = @PDAUserUC
IF @ResetType = 1
	DELETE FROM tblPDAUsers WHERE PDAUserUC = @PDAUserUC
GO

CREATE PROCEDURE usp_GetPDAUserUC
	@UserID_FK varchar(100) = NULL,
	@PdaType int
AS
SELECT PDAUserUC FROM tblPDAUsers
WHERE PDATypeUC_FK = @PdaType AND (@UserID_FK IS NULL OR UserID_FK = @UserID_FK)
GO

CREATE PROCEDURE usp_GetPDAUserMap
	@PDAUserUC int
AS
SELECT P.*, P.SyncPrivate AS SyncPrivateItems FROM tblPDAUsers P WHERE P.PDAUserUC = @PDAUserUC
GO

CREATE PROCEDURE usp_GetPDAUserCount
AS
SELECT COUNT(*) AS NumUsers FROM tblPDAUsers
GO

CREATE PROCEDURE usp_GetPDAUserLoginID
AS
SELECT TOP 1 UserID_FK FROM tblPDAUsers
GO

CREATE PROCEDURE usp_UserRanInstall
	@PDAUserUC int
AS
SET NOCOUNT ON
UPDATE tblPDAUsers SET UserRanInstall = 1 WHERE PDAUserUC = @PDAUserUC
GO

-- Lists of the typed DataSets -----------------------------------------------------------------------------------

-- The contacts not marked private, each with its default location (TalneVioDataSet.usp_GetPublicContacts).
CREATE PROCEDURE usp_GetPublicContacts
AS
SELECT AB.ABookUniqueCode, L.ABookLocationUC, AB.ABookSalutation, AB.ABookFirstName, AB.ABookLastName, AB.ABookSuffix, AB.ABookFileAs,
	AB.ABookCompanyName, ET.ABookEntryTypeDescription, LT.ABookLocationTypeDescription, L.ABookLocationAddress1, L.ABookLocationAddress2,
	L.ABookLocationCity, L.ABookLocationState, L.ABookLocationZipCode, AB.ABookCorpTitle, AB.Email1, AB.Email2, AB.Email3, AB.URL,
	AB.PhoneAssistant, AB.PhoneBusiness1, AB.PhoneBusiness2, AB.PhoneBusinessFax, AB.PhoneCallback, AB.PhoneCar, AB.PhoneCompany,
	AB.PhoneHome, AB.PhoneHome2, AB.PhoneHomeFax, AB.PhoneISDN, AB.PhoneMobile, AB.PhoneOther, AB.PhoneOtherFax, AB.PhonePager,
	AB.PhonePrimary, AB.PhoneRadio, AB.PhoneTelex, AB.PhoneTTYTDD
FROM tblAddressBook AB
LEFT JOIN tblABookLocation L ON L.ABookUniqueCode_FK = AB.ABookUniqueCode AND L.ABookLocationDefault = 1
LEFT JOIN tblABookEntryType ET ON ET.ABookEntryTypeUC = AB.ABookEntryTypeUC_FK
LEFT JOIN tblABookLocationType LT ON LT.ABookLocationTypeUC = L.ABookLocationTypeUC_FK
WHERE ISNULL(AB.ABookIsPrivate, 0) = 0 AND ISNULL(AB.ABookDeleted, 0) = 0
ORDER BY AB.ABookFileAs
GO

-- The users with their address book entries, for the appointment views (TalneVioDataSet.usp_UseridAppointmentView).
CREATE PROCEDURE usp_UseridAppointmentView
AS
SELECT U.UserID, U.ABookUniqueCode_FK, AB.ABookFileAs
FROM tblUserSecurity U
LEFT JOIN tblAddressBook AB ON AB.ABookUniqueCode = U.ABookUniqueCode_FK
WHERE ISNULL(U.Deleted, 0) = 0 AND U.Active = 1
ORDER BY U.UserID
GO

-- Saved report criteria -----------------------------------------------------------------------------------------

CREATE PROCEDURE usp_GetReportCriteria
	@ReportCriteriaUC int
AS
SELECT * FROM tblReportCriteria WHERE ReportCriteriaUC = @ReportCriteriaUC
GO

CREATE PROCEDURE usp_SaveReportCriteria
	@ReportCriteriaUC int,
	@ReportCriteriaName varchar(50),
	@ReportUserId_FK varchar(100),
	@ReportId int,
	@ReportTabSet varchar(100),
	@ReportMode int,
	@ReportType int,
	@ReportSelectStatus varchar(200),
	@ReportSelectTypes varchar(200),
	@ReportBrokerageSelected bit,
	@ReportFinancingSelected bit,
	@ReportLeasingSelected bit,
	@ReportSelectedDealTypes varchar(50),
	@ReportPrintOption int,
	@ReportSortBy varchar(300),
	@ReportIsResidential bit,
	@ReportSelectedPhotos varchar(500),
	@ReportSelectedStatusChangeTo varchar(300),
	@ReportStatusChangedFromDate datetime,
	@ReportStatusChangeToDate datetime,
	@ReportSelectedSalespeople varchar(500),
	@ReportAllSalespeopleSelected bit,
	@ReportSalesVsComm int,
	@ReportSelectedMainContact varchar(500),
	@ReportSelectedPropHouseTypes varchar(200),
	@ReportWithComm bit,
	@ReportSelectedBanks varchar(500),
	@ReportExpectedClosingDateFrom datetime,
	@ReportExpectedClosingDateTo datetime,
	@ReportExpectedClosingDateSelected bit,
	@ReportSelectedCities varchar(200),
	@ReportSelectedStates varchar(200),
	@ReportDealTeam bit,
	@ReportDivisions bit,
	@ReportCurrentStatusChangedFromDate datetime,
	@ReportCurrentStatusChangedToDate datetime,
	@ReportSelectedUsers varchar(500),
	@ReportContactGroupToPrint int,
	@ReportSeparateSheets bit
AS
SET NOCOUNT ON
INSERT INTO tblReportCriteria (ReportCriteriaUC, ReportCriteriaName, ReportUserId_FK, ReportId, ReportTabSet, ReportMode, ReportType,
	ReportSelectStatus, ReportSelectTypes, ReportBrokerageSelected, ReportFinancingSelected, ReportLeasingSelected, ReportSelectedDealTypes,
	ReportPrintOption, ReportSortBy, ReportIsResidential, ReportSelectedPhotos, ReportSelectedStatusChangeTo, ReportStatusChangedFromDate,
	ReportStatusChangeToDate, ReportSelectedSalespeople, ReportAllSalespeopleSelected, ReportSalesVsComm, ReportSelectedMainContact,
	ReportSelectedPropHouseTypes, ReportWithComm, ReportSelectedBanks, ReportExpectedClosingDateFrom, ReportExpectedClosingDateTo,
	ReportExpectedClosingDateSelected, ReportSelectedCities, ReportSelectedStates, ReportDealTeam, ReportDivisions,
	ReportCurrentStatusChangedFromDate, ReportCurrentStatusChangedToDate, ReportSelectedUsers, ReportContactGroupToPrint, ReportSeparateSheets)
VALUES (@ReportCriteriaUC, @ReportCriteriaName, @ReportUserId_FK, @ReportId, @ReportTabSet, @ReportMode, @ReportType,
	@ReportSelectStatus, @ReportSelectTypes, @ReportBrokerageSelected, @ReportFinancingSelected, @ReportLeasingSelected, @ReportSelectedDealTypes,
	@ReportPrintOption, @ReportSortBy, @ReportIsResidential, @ReportSelectedPhotos, @ReportSelectedStatusChangeTo, @ReportStatusChangedFromDate,
	@ReportStatusChangeToDate, @ReportSelectedSalespeople, @ReportAllSalespeopleSelected, @ReportSalesVsComm, @ReportSelectedMainContact,
	@ReportSelectedPropHouseTypes, @ReportWithComm, @ReportSelectedBanks, @ReportExpectedClosingDateFrom, @ReportExpectedClosingDateTo,
	@ReportExpectedClosingDateSelected, @ReportSelectedCities, @ReportSelectedStates, @ReportDealTeam, @ReportDivisions,
	@ReportCurrentStatusChangedFromDate, @ReportCurrentStatusChangedToDate, @ReportSelectedUsers, @ReportContactGroupToPrint, @ReportSeparateSheets)
GO

CREATE PROCEDURE usp_UpdateReportCriteria
	@ReportCriteriaUC int,
	@ReportCriteriaName varchar(50),
	@ReportUserId_FK varchar(100),
	@ReportId int,
	@ReportTabSet varchar(100),
	@ReportMode int,
	@ReportType int,
	@ReportSelectStatus varchar(200),
	@ReportSelectTypes varchar(200),
	@ReportBrokerageSelected bit,
	@ReportFinancingSelected bit,
	@ReportLeasingSelected bit,
	@ReportSelectedDealTypes varchar(50),
	@ReportPrintOption int,
	@ReportSortBy varchar(300),
	@ReportIsResidential bit,
	@ReportSelectedPhotos varchar(500),
	@ReportSelectedStatusChangeTo varchar(300),
	@ReportStatusChangedFromDate datetime,
	@ReportStatusChangeToDate datetime,
	@ReportSelectedSalespeople varchar(500),
	@ReportAllSalespeopleSelected bit,
	@ReportSalesVsComm int,
	@ReportSelectedMainContact varchar(500),
	@ReportSelectedPropHouseTypes varchar(200),
	@ReportWithComm bit,
	@ReportSelectedBanks varchar(500),
	@ReportExpectedClosingDateFrom datetime,
	@ReportExpectedClosingDateTo datetime,
	@ReportExpectedClosingDateSelected bit,
	@ReportSelectedCities varchar(200),
	@ReportSelectedStates varchar(200),
	@ReportDealTeam bit,
	@ReportDivisions bit,
	@ReportCurrentStatusChangedFromDate datetime,
	@ReportCurrentStatusChangedToDate datetime,
	@ReportSelectedUsers varchar(500),
	@ReportContactGroupToPrint int,
	@ReportSeparateSheets bit
AS
SET NOCOUNT ON
UPDATE tblReportCriteria SET ReportCriteriaName = @ReportCriteriaName, ReportUserId_FK = @ReportUserId_FK, ReportId = @ReportId,
	ReportTabSet = @ReportTabSet, ReportMode = @ReportMode, ReportType = @ReportType, ReportSelectStatus = @ReportSelectStatus,
	ReportSelectTypes = @ReportSelectTypes, ReportBrokerageSelected = @ReportBrokerageSelected, ReportFinancingSelected = @ReportFinancingSelected,
	ReportLeasingSelected = @ReportLeasingSelected, ReportSelectedDealTypes = @ReportSelectedDealTypes, ReportPrintOption = @ReportPrintOption,
	ReportSortBy = @ReportSortBy, ReportIsResidential = @ReportIsResidential, ReportSelectedPhotos = @ReportSelectedPhotos,
	ReportSelectedStatusChangeTo = @ReportSelectedStatusChangeTo, ReportStatusChangedFromDate = @ReportStatusChangedFromDate,
	ReportStatusChangeToDate = @ReportStatusChangeToDate, ReportSelectedSalespeople = @ReportSelectedSalespeople,
	ReportAllSalespeopleSelected = @ReportAllSalespeopleSelected, ReportSalesVsComm = @ReportSalesVsComm,
	ReportSelectedMainContact = @ReportSelectedMainContact, ReportSelectedPropHouseTypes = @ReportSelectedPropHouseTypes,
	ReportWithComm = @ReportWithComm, ReportSelectedBanks = @ReportSelectedBanks, ReportExpectedClosingDateFrom = @ReportExpectedClosingDateFrom,
	ReportExpectedClosingDateTo = @ReportExpectedClosingDateTo, ReportExpectedClosingDateSelected = @ReportExpectedClosingDateSelected,
	ReportSelectedCities = @ReportSelectedCities, ReportSelectedStates = @ReportSelectedStates, ReportDealTeam = @ReportDealTeam,
	ReportDivisions = @ReportDivisions, ReportCurrentStatusChangedFromDate = @ReportCurrentStatusChangedFromDate,
	ReportCurrentStatusChangedToDate = @ReportCurrentStatusChangedToDate, ReportSelectedUsers = @ReportSelectedUsers,
	ReportContactGroupToPrint = @ReportContactGroupToPrint, ReportSeparateSheets = @ReportSeparateSheets
WHERE ReportCriteriaUC = @ReportCriteriaUC
GO

CREATE PROCEDURE usp_DeleteReportCriteria
	@ReportCriteriaUC int
AS
SET NOCOUNT ON
DELETE FROM tblReportCriteria WHERE ReportCriteriaUC = @ReportCriteriaUC
GO

-- Backup and clean-up -------------------------------------------------------------------------------------------

-- @Password is the login's password the caller holds; the backup itself needs none.
CREATE PROCEDURE usp_DatabaseBackup
	@DBName varchar(256),
	@DBPath varchar(256),
	@Password varchar(50) = NULL
AS
SET NOCOUNT ON
EXEC ('BACKUP DATABASE ' + QUOTENAME(@DBName) + ' TO DISK = ''' + REPLACE(@DBPath, '''', '''''') + '''')
GO

-- "Delete all your data": contacts, properties, deals and what hangs on them, calendar, to-dos, documents, leads,
-- imports and saved reports go; users and their own address book entries, settings, lookup lists and the licence stay.
CREATE PROCEDURE usp_CleanUp
	@AreYouSure bit
AS
SET NOCOUNT ON
IF ISNULL(@AreYouSure, 0) = 0 RETURN
DELETE FROM tblABookActionPlan
DELETE FROM tblABookActivity
DELETE FROM tblABookRelatedTeam
DELETE FROM tblABookRelatedUsers
DELETE FROM tblABookProfile
DELETE FROM tblEntityMembers
DELETE FROM tblNotes
DELETE FROM tblLeads
DELETE FROM tblLeadAssignmentLog
DELETE FROM tblAppointmentRelatedContacts
DELETE FROM tblAppointmentRelatedProperties
DELETE FROM tblAppointmentRelatedUsers
DELETE FROM tblAppointments
DELETE FROM tblToDoItemRelatedContacts
DELETE FROM tblToDoItemRelatedProperties
DELETE FROM tblToDoItemRelatedUsers
DELETE FROM tblToDoItems
DELETE FROM tblDocuments
DELETE FROM tblAdditionalSaleInfo
DELETE FROM tblBidHistory
DELETE FROM tblQuoteHistory
DELETE FROM tblOfferHistory
DELETE FROM tblClosingCosts
DELETE FROM tblCommissionDetails
DELETE FROM tblCommissions
DELETE FROM tblDealApproval
DELETE FROM tblDealBrokerageBid
DELETE FROM tblDealBrokerage
DELETE FROM tblDealFinancingQuote
DELETE FROM tblDealFinancing
DELETE FROM tblDealLeasingOffer
DELETE FROM tblDealLeasing
DELETE FROM tblDealProcSchedule
DELETE FROM tblDealRelatedContacts
DELETE FROM tblDealRelatedSalespeople
DELETE FROM tblDealRelatedTeam
DELETE FROM tblStatusHistory
DELETE FROM tblDeal
DELETE FROM tblPriceAnalysis
DELETE FROM tblPropertyAddIncome
DELETE FROM tblPropExpenseDetail
DELETE FROM tblPropertyExpenses
DELETE FROM tblPropertyFinancials
DELETE FROM tblPropertyHierarchy
DELETE FROM tblPropertyRelatedContacts
DELETE FROM tblPropertyRelatedSalespeople
DELETE FROM tblPropertyRelatedTeam
DELETE FROM tblRentRoll
DELETE FROM tblProperty
DELETE FROM tblCustomAttributes
DELETE FROM tblImportBatchRelatedTeam
DELETE FROM tblImportBatch
DELETE FROM tblSRImportUCMaps
DELETE FROM tblSRImports
DELETE FROM tblRealEstateMDBImports
DELETE FROM tblReportCriteria
DELETE FROM tblABookLocation WHERE ABookUniqueCode_FK NOT IN (SELECT ABookUniqueCode_FK FROM tblUserSecurity WHERE ABookUniqueCode_FK IS NOT NULL)
DELETE FROM tblAddressBook WHERE ABookUniqueCode NOT IN (SELECT ABookUniqueCode_FK FROM tblUserSecurity WHERE ABookUniqueCode_FK IS NOT NULL)
GO
