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

-- The rights the user holds (HasSecurityRight looks for the right's code in the first column): the user's own
-- rights that grant, and the rights of the group (@GroupID, else the user's group) that grant where the user has
-- no row of their own for that right (a user row that denies wins over the group).
CREATE PROCEDURE usp_GetUserSecurityRights
	@UserID varchar(100),
	@GroupID varchar(100) = ''
AS
SET NOCOUNT ON
IF ISNULL(@GroupID, '') = '' SET @GroupID = (SELECT UserSecurityGroupID FROM tblUserSecurity WHERE UserID = @UserID)
SELECT DISTINCT R.SecurityRightsUniqueCode, S.SecurityRightsDescription
FROM tblUserSecurityRights R
LEFT JOIN tblSecurityRights S ON S.SecurityRightsUniqueCode = R.SecurityRightsUniqueCode
WHERE R.UserSecurityRightsHasPermission IN ('1', 'True')
	AND ((R.UserID = @UserID AND ISNULL(@UserID, '') <> '')
		OR (R.UserSecurityGroupID = @GroupID AND NOT EXISTS (SELECT * FROM tblUserSecurityRights U
			WHERE U.UserID = @UserID AND U.SecurityRightsUniqueCode = R.SecurityRightsUniqueCode)))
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
DECLARE c CURSOR LOCAL FOR SELECT PriorityUC FROM tblPriorities
	ORDER BY CASE WHEN ISNUMERIC(PriorityOrder) = 1 THEN CAST(PriorityOrder AS int) END, PriorityUC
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

-- ActivateDatabase runs this again with @active alone when no row has the key; it then finds nothing.
CREATE PROCEDURE usp_GetLicense_by_LicenseKey
	@licenseKey varchar(100) = NULL,
	@active bit = NULL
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
DECLARE @next int, @kept int, @sql nvarchar(4000)
SET @sql = N'SELECT MAX(' + QUOTENAME(@ColumnName) + N') FROM ' + QUOTENAME(@TableName)
CREATE TABLE #m (m int)
INSERT INTO #m EXEC (@sql)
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
DECLARE @sql nvarchar(4000)
SET @sql = N'SELECT MAX(' + QUOTENAME(@ColumnName) + N') FROM ' + QUOTENAME(@TableName)
	+ CASE WHEN ISNULL(@Criteria, '') = '' THEN N'' ELSE N' WHERE ' + @Criteria END
CREATE TABLE #m (m int)
INSERT INTO #m EXEC (@sql)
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

-- The batch record and its teams; undoing an import deletes the batch's properties and contacts first, one by one
-- through their own procedures (SRBLExcel).
CREATE PROCEDURE usp_DeleteImportBatch
	@ImportBatchUC int
AS
SET NOCOUNT ON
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
SELECT F.FieldCode AS Code, F.FieldName AS Name, F.FieldUC, F.FieldTableUC_FK, F.FieldCode AS Value, F.FieldCode AS Display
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
DECLARE @sql nvarchar(1000)
SET @sql = N'BACKUP DATABASE ' + QUOTENAME(@DBName) + N' TO DISK = ''' + REPLACE(@DBPath, '''', '''''') + N''''
EXEC (@sql)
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

-- Report data (usp_Crystal_*): the tables of the report DataSets in 011 TalneVio (dsGeneralReports, dsTransactions,
-- dsTransactionsList, dsReportImage), column for column where the tables hold the value. The report wizard sends an
-- empty list or 'ALLSELECTED' for "no choice"; either filters nothing. Each plain report runs its _Teams form with
-- the team list 0. Deal types: 1 financing, 2 brokerage, 3 leasing.

-- The deals a deal report covers, by the wizard's choices (used by the deal reports below, which fill #d with it):
-- the user's own deals (@MyTransactions, by address book codes @ABookUCs), private properties (@CanView),
-- unapproved brokerage deals (@CanApprove), deal types, current status, a status reached within dates, the date of
-- the current status, property classification, house type, city and state, main contact, salespeople (or those
-- who share the commission, @SalespeopleVsCommissionSplitters 2), banks quoting, expected closing date and teams.
CREATE PROCEDURE usp_Crystal_ReportDeals
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@CanView bit = 1,
	@CanApprove bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate datetime = NULL,
	@StatusToDate datetime = NULL,
	@CurrentStatusFromDate datetime = NULL,
	@CurrentStatusToDate datetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@Banks varchar(4000) = '',
	@ExpectedClosingDateFrom datetime = NULL,
	@ExpectedClosingDateTo datetime = NULL,
	@ExpectedClosingDateSelected bit = 0,
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@TeamString varchar(4000) = '0'
AS
SET NOCOUNT ON
SET @ABookUCs = ISNULL(@ABookUCs, '')
SET @TeamString = ISNULL(@TeamString, '0')
IF ISNULL(@DealTypeString, '') = 'ALLSELECTED' SET @DealTypeString = ''
IF ISNULL(@StatusCodeString, '') = 'ALLSELECTED' SET @StatusCodeString = ''
IF ISNULL(@StatusCodeChangedToString, '') = 'ALLSELECTED' SET @StatusCodeChangedToString = ''
IF ISNULL(@ClassificationString, '') = 'ALLSELECTED' SET @ClassificationString = ''
IF ISNULL(@SelectedMainContact, '') = 'ALLSELECTED' SET @SelectedMainContact = ''
IF ISNULL(@SelectedSalespeople, '') = 'ALLSELECTED' SET @SelectedSalespeople = ''
IF ISNULL(@PropHouseTypes, '') = 'ALLSELECTED' SET @PropHouseTypes = ''
IF ISNULL(@Banks, '') = 'ALLSELECTED' SET @Banks = ''
IF ISNULL(@Cities, '') = 'ALLSELECTED' SET @Cities = ''
IF ISNULL(@States, '') = 'ALLSELECTED' SET @States = ''
SET @Cities = REPLACE(ISNULL(@Cities, ''), ', ', ',')
SET @States = REPLACE(ISNULL(@States, ''), ', ', ',')
SELECT D.DealUC
FROM tblDeal D
INNER JOIN tblProperty P ON P.PropertyUC = D.PropertyUC_FK
LEFT JOIN tblDealFinancing DF ON DF.DealFinancingDealUC_FK = D.DealUC AND D.DealType_FK = 1
LEFT JOIN tblDealBrokerage DB ON DB.DealBrokerageDealUC_FK = D.DealUC AND D.DealType_FK = 2
LEFT JOIN tblDealLeasing DL ON DL.DealLeasingDealUC_FK = D.DealUC AND D.DealType_FK = 3
WHERE ISNULL(D.Deleted, 0) = 0 AND ISNULL(P.PropertyDeleted, 0) = 0
	AND COALESCE(DF.DealFinancingArchived, DB.DealBrokerageArchived, DL.DealLeasingArchived, 0) = 0
	AND (ISNULL(@MyTransactions, 0) = 0 OR EXISTS (SELECT * FROM tblDealRelatedSalespeople DS WHERE DS.DealRelatedSalespeopleDealUC_FK = D.DealUC
		AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0))
	AND (ISNULL(@CanView, 0) = 1 OR ISNULL(P.PropertyPrivate, 0) = 0
		OR EXISTS (SELECT * FROM tblDealRelatedSalespeople DS WHERE DS.DealRelatedSalespeopleDealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0))
	AND (ISNULL(@CanApprove, 0) = 1 OR D.ApprovalStatus = 3 OR D.DealType_FK IN (1, 3)
		OR EXISTS (SELECT * FROM tblDealRelatedSalespeople DS WHERE DS.DealRelatedSalespeopleDealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0))
	AND (ISNULL(@DealTypeString, '') = '' OR CHARINDEX(',' + CAST(D.DealType_FK AS varchar(20)) + ',', ',' + @DealTypeString + ',') > 0)
	AND (ISNULL(@StatusCodeString, '') = '' OR CHARINDEX(',' + CAST(COALESCE(DF.DealFinancingStatusUC_FK, DB.DealBrokerageStatusUC_FK,
		DL.DealLeasingStatusUC_FK) AS varchar(20)) + ',', ',' + @StatusCodeString + ',') > 0)
	AND ((ISNULL(@StatusCodeChangedToString, '') = '' AND @StatusFromDate IS NULL AND @StatusToDate IS NULL)
		OR EXISTS (SELECT * FROM tblStatusHistory H WHERE H.StatusHistoryDealUC_FK = D.DealUC
			AND (ISNULL(@StatusCodeChangedToString, '') = ''
				OR CHARINDEX(',' + CAST(H.StatusHistoryStatusUC_FK AS varchar(20)) + ',', ',' + @StatusCodeChangedToString + ',') > 0)
			AND (@StatusFromDate IS NULL OR H.StatusHistoryDateTimeEntered >= @StatusFromDate)
			AND (@StatusToDate IS NULL OR H.StatusHistoryDateTimeEntered < DATEADD(day, 1, @StatusToDate))))
	AND (@CurrentStatusFromDate IS NULL
		OR (SELECT MAX(H.StatusHistoryDateTimeEntered) FROM tblStatusHistory H WHERE H.StatusHistoryDealUC_FK = D.DealUC) >= @CurrentStatusFromDate)
	AND (@CurrentStatusToDate IS NULL
		OR (SELECT MAX(H.StatusHistoryDateTimeEntered) FROM tblStatusHistory H WHERE H.StatusHistoryDealUC_FK = D.DealUC) < DATEADD(day, 1, @CurrentStatusToDate))
	AND (ISNULL(@ClassificationString, '') = ''
		OR CHARINDEX(',' + CAST(P.PropertyClassificationUC_FK AS varchar(20)) + ',', ',' + @ClassificationString + ',') > 0)
	AND (ISNULL(@PropHouseTypes, '') = '' OR CHARINDEX(',' + CAST(P.PropertyHouseType AS varchar(20)) + ',', ',' + @PropHouseTypes + ',') > 0)
	AND (@Cities = '' OR CHARINDEX(',' + ISNULL(P.PropertyCity, '') + ',', ',' + @Cities + ',') > 0)
	AND (@States = '' OR CHARINDEX(',' + ISNULL(P.PropertyState, '') + ',', ',' + @States + ',') > 0)
	AND (ISNULL(@SelectedMainContact, '') = '' OR EXISTS (SELECT * FROM tblDealRelatedContacts C WHERE C.DealRelatedContactsDealUC_FK = D.DealUC
		AND C.DealRelatedContactsIsMain = 1
		AND CHARINDEX(',' + CAST(C.DealRelatedContactsABookUC_FK AS varchar(20)) + ',', ',' + @SelectedMainContact + ',') > 0))
	AND (ISNULL(@AllSalespeopleSelected, 0) = 1 OR ISNULL(@SelectedSalespeople, '') = ''
		OR (ISNULL(@SalespeopleVsCommissionSplitters, 1) <> 2 AND EXISTS (SELECT * FROM tblDealRelatedSalespeople DS
			WHERE DS.DealRelatedSalespeopleDealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @SelectedSalespeople + ',') > 0))
		OR (@SalespeopleVsCommissionSplitters = 2 AND EXISTS (SELECT * FROM tblCommissions CM
			INNER JOIN tblCommissionDetails CD ON CD.CommissionDetailsCommissionUC_FK = CM.CommissionUC
			WHERE CM.CommissionDealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(CD.CommissionDetailsContactUC_FK AS varchar(20)) + ',', ',' + @SelectedSalespeople + ',') > 0)))
	AND (ISNULL(@Banks, '') = '' OR EXISTS (SELECT * FROM tblDealFinancingQuote Q WHERE Q.DealFinancingQuoteDealFinancingUC_FK = DF.DealFinancingUC
		AND CHARINDEX(',' + CAST(Q.DealFinancingQuoteBankUC_FK AS varchar(20)) + ',', ',' + @Banks + ',') > 0))
	AND (ISNULL(@ExpectedClosingDateSelected, 0) = 0
		OR (COALESCE(DF.DealFinancingExpectedClosingDate, DB.DealBrokerageExpectedClosingDate) >= ISNULL(@ExpectedClosingDateFrom, '1900-01-01')
			AND COALESCE(DF.DealFinancingExpectedClosingDate, DB.DealBrokerageExpectedClosingDate) < DATEADD(day, 1, ISNULL(@ExpectedClosingDateTo, '9000-01-01'))))
	AND (CHARINDEX(',0,', ',' + @TeamString + ',') > 0
		OR EXISTS (SELECT * FROM tblDealRelatedTeam RT WHERE RT.DealUC_FK = D.DealUC
			AND CHARINDEX(',' + CAST(RT.TeamUC_FK AS varchar(20)) + ',', ',' + @TeamString + ',') > 0))
GO

-- The properties a property report covers: private ones (@CanView) only when the user is among their salespeople,
-- the user's own (@MyTransactions), classification, house type, city, state, main contact, salespeople, the current
-- status of a deal on them, rent roll units (@IncludeRentRollUnits) and teams.
CREATE PROCEDURE usp_Crystal_ReportProperties
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@CanView bit = 1,
	@StatusCodeString varchar(200) = '',
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@IncludeRentRollUnits bit = 1,
	@TeamString varchar(4000) = '0'
AS
SET NOCOUNT ON
SET @ABookUCs = ISNULL(@ABookUCs, '')
SET @TeamString = ISNULL(@TeamString, '0')
IF ISNULL(@StatusCodeString, '') = 'ALLSELECTED' SET @StatusCodeString = ''
IF ISNULL(@ClassificationString, '') = 'ALLSELECTED' SET @ClassificationString = ''
IF ISNULL(@SelectedMainContact, '') = 'ALLSELECTED' SET @SelectedMainContact = ''
IF ISNULL(@SelectedSalespeople, '') = 'ALLSELECTED' SET @SelectedSalespeople = ''
IF ISNULL(@PropHouseTypes, '') = 'ALLSELECTED' SET @PropHouseTypes = ''
IF ISNULL(@Cities, '') = 'ALLSELECTED' SET @Cities = ''
IF ISNULL(@States, '') = 'ALLSELECTED' SET @States = ''
SET @Cities = REPLACE(ISNULL(@Cities, ''), ', ', ',')
SET @States = REPLACE(ISNULL(@States, ''), ', ', ',')
SELECT P.PropertyUC
FROM tblProperty P
WHERE ISNULL(P.PropertyDeleted, 0) = 0
	AND (ISNULL(@IncludeRentRollUnits, 0) = 1 OR ISNULL(P.PropertyAutoEntryFromRentRoll, 0) = 0)
	AND ((ISNULL(@CanView, 0) = 1 AND ISNULL(@MyTransactions, 0) = 0) OR (ISNULL(P.PropertyPrivate, 0) = 0 AND ISNULL(@MyTransactions, 0) = 0)
		OR EXISTS (SELECT * FROM tblPropertyRelatedSalespeople PS WHERE PS.PropertyRelatedSalespeoplePropertyUC_FK = P.PropertyUC
			AND CHARINDEX(',' + CAST(PS.PropertyRelatedSalespeopleABookUC_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0))
	AND (ISNULL(@StatusCodeString, '') = '' OR EXISTS (SELECT * FROM tblDeal D
		LEFT JOIN tblDealFinancing DF ON DF.DealFinancingDealUC_FK = D.DealUC AND D.DealType_FK = 1
		LEFT JOIN tblDealBrokerage DB ON DB.DealBrokerageDealUC_FK = D.DealUC AND D.DealType_FK = 2
		LEFT JOIN tblDealLeasing DL ON DL.DealLeasingDealUC_FK = D.DealUC AND D.DealType_FK = 3
		WHERE D.PropertyUC_FK = P.PropertyUC AND ISNULL(D.Deleted, 0) = 0
		AND CHARINDEX(',' + CAST(COALESCE(DF.DealFinancingStatusUC_FK, DB.DealBrokerageStatusUC_FK, DL.DealLeasingStatusUC_FK) AS varchar(20)) + ',',
			',' + @StatusCodeString + ',') > 0))
	AND (ISNULL(@ClassificationString, '') = ''
		OR CHARINDEX(',' + CAST(P.PropertyClassificationUC_FK AS varchar(20)) + ',', ',' + @ClassificationString + ',') > 0)
	AND (ISNULL(@PropHouseTypes, '') = '' OR CHARINDEX(',' + CAST(P.PropertyHouseType AS varchar(20)) + ',', ',' + @PropHouseTypes + ',') > 0)
	AND (@Cities = '' OR CHARINDEX(',' + ISNULL(P.PropertyCity, '') + ',', ',' + @Cities + ',') > 0)
	AND (@States = '' OR CHARINDEX(',' + ISNULL(P.PropertyState, '') + ',', ',' + @States + ',') > 0)
	AND (ISNULL(@SelectedMainContact, '') = ''
		OR CHARINDEX(',' + CAST(P.PropertyMainContactABookUC_FK AS varchar(20)) + ',', ',' + @SelectedMainContact + ',') > 0)
	AND (ISNULL(@AllSalespeopleSelected, 0) = 1 OR ISNULL(@SelectedSalespeople, '') = ''
		OR EXISTS (SELECT * FROM tblPropertyRelatedSalespeople PS WHERE PS.PropertyRelatedSalespeoplePropertyUC_FK = P.PropertyUC
			AND CHARINDEX(',' + CAST(PS.PropertyRelatedSalespeopleABookUC_FK AS varchar(20)) + ',', ',' + @SelectedSalespeople + ',') > 0))
	AND (CHARINDEX(',0,', ',' + @TeamString + ',') > 0
		OR EXISTS (SELECT * FROM tblPropertyRelatedTeam RT WHERE RT.PropertyUC_FK = P.PropertyUC
			AND CHARINDEX(',' + CAST(RT.TeamUC_FK AS varchar(20)) + ',', ',' + @TeamString + ',') > 0))
GO

-- Deal by deal (dsTransactionsList.Crystal_DealByDeal): each deal with its property, status, figures, selected
-- quote, bid or offer, main contact, its salespeople's initials and (with @WithCommissions, where the user may see
-- them) its commission.
CREATE PROCEDURE usp_Crystal_DealByDeal_Teams
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@CanViewMyCommissions bit = 1,
	@CanViewOthersCommissions bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusChangedFromDate smalldatetime = NULL,
	@StatusChangedToDate smalldatetime = NULL,
	@CurrentStatusChangedFromDate smalldatetime = NULL,
	@CurrentStatusChangedToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@WithCommissions bit = 0,
	@AllSalespeopleSelected bit = 1,
	@Banks varchar(4000) = '',
	@ExpectedClosingDateFrom smalldatetime = NULL,
	@ExpectedClosingDateTo smalldatetime = NULL,
	@ExpectedClosingDateSelected bit = 0,
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@TeamString varchar(4000) = '0'
AS
SET NOCOUNT ON
CREATE TABLE #d (DealUC int)
INSERT INTO #d EXEC usp_Crystal_ReportDeals @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions, @CanView = @CanView,
	@CanApprove = @CanApprove, @DealTypeString = @DealTypeString, @StatusCodeString = @StatusCodeString,
	@StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusChangedFromDate, @StatusToDate = @StatusChangedToDate,
	@CurrentStatusFromDate = @CurrentStatusChangedFromDate, @CurrentStatusToDate = @CurrentStatusChangedToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters,
	@PropHouseTypes = @PropHouseTypes, @Banks = @Banks, @ExpectedClosingDateFrom = @ExpectedClosingDateFrom,
	@ExpectedClosingDateTo = @ExpectedClosingDateTo, @ExpectedClosingDateSelected = @ExpectedClosingDateSelected,
	@Cities = @Cities, @States = @States, @TeamString = @TeamString
CREATE TABLE #sp (DealUC int, Initials varchar(500), Names varchar(2000))
INSERT INTO #sp (DealUC) SELECT DealUC FROM #d
DECLARE @spdeal int, @spinitials varchar(10), @spname varchar(255)
DECLARE sp CURSOR LOCAL FOR SELECT SP.DealRelatedSalespeopleDealUC_FK, UPPER(LEFT(ISNULL(A.ABookFirstName, ''), 1) + LEFT(ISNULL(A.ABookLastName, ''), 1)),
		A.ABookFileAs
	FROM tblDealRelatedSalespeople SP
	INNER JOIN #d X ON X.DealUC = SP.DealRelatedSalespeopleDealUC_FK
	INNER JOIN tblAddressBook A ON A.ABookUniqueCode = SP.DealRelatedSalespeopleABookUniqueCode_FK
	WHERE ISNULL(SP.DealRelatedSalespeopleUserIsOnlyWatcher, 0) = 0
	ORDER BY A.ABookFileAs
OPEN sp
FETCH NEXT FROM sp INTO @spdeal, @spinitials, @spname
WHILE @@FETCH_STATUS = 0
BEGIN
	UPDATE #sp SET Initials = ISNULL(Initials + ', ', '') + @spinitials, Names = ISNULL(Names + ', ', '') + ISNULL(@spname, '')
	WHERE DealUC = @spdeal
	FETCH NEXT FROM sp INTO @spdeal, @spinitials, @spname
END
CLOSE sp
DEALLOCATE sp
SELECT D.DealUC, D.PropertyUC_FK, D.FileNumber,
	CAST(CASE WHEN ISNUMERIC(D.FileNumber) = 1 THEN CAST(D.FileNumber AS int) ELSE 0 END AS int) AS OnlyNumericFileNum,
	D.DealType_FK, D.DealName, @WithCommissions AS WithCommissions, SI.Initials AS SalespersonsInitials, CAST(D.DealType_FK AS varchar(10)) AS DealTypeUC,
	D.DealUC AS DealUC_FK,
	CAST(COALESCE(DF.DealFinancingUC, DB.DealBrokerageUC, DL.DealLeasingUC) AS int) AS SpecificDealUC, DB.DealBrokerageAskingPrice,
	S.StatusCode, S.StatusUC, S.StatusOrder,
	CAST((SELECT MAX(H.StatusHistoryDateTimeEntered) FROM tblStatusHistory H WHERE H.StatusHistoryDealUC_FK = D.DealUC) AS datetime) AS StatusHistoryDateTimeEntered,
	DF.DealFinancingLoanAmount, Q.DealFinancingQuoteBankName, Q.DealFinancingQuoteAmountRequested, DL.DealLeasingPriceMonthly,
	DL.DealLeasingPricePSF, LO.DealLeasingOfferOnBehalfOf, BB.DealBrokerageBidBidder, DT.DealTypeDescription,
	CAST(LTRIM(ISNULL(P.PropertyStreetNumber, '') + ' ' + ISNULL(P.PropertyStreetName, '')) AS varchar(255)) AS PropertyAddress,
	PC.PropertyClassificationIsResidential,
	CAST((SELECT TOP 1 A.ABookFileAs FROM tblDealRelatedContacts C INNER JOIN tblAddressBook A ON A.ABookUniqueCode = C.DealRelatedContactsABookUC_FK
		WHERE C.DealRelatedContactsDealUC_FK = D.DealUC AND C.DealRelatedContactsIsMain = 1) AS varchar(255)) AS MainContact,
	CAST(CASE WHEN V.Visible = 1 THEN CM.CommissionBusinessAmount END AS money) AS CommissionBusinessAmount,
	CAST(CASE WHEN V.Visible = 1 THEN CM.CommissionFeePercent END AS money) AS CommissionFeePercent,
	CAST(CASE WHEN V.Visible = 1 THEN CM.CommissionFeeDollar END AS money) AS CommissionFeeDollar,
	CAST(CASE WHEN V.Visible = 1 THEN (SELECT SUM(CD.CommissionDetailsFeeAmount) FROM tblCommissionDetails CD
		WHERE CD.CommissionDetailsCommissionUC_FK = CM.CommissionUC) END AS money) AS TotalThirdPartySplits,
	CAST(1 AS int) AS Token, CAST(COALESCE(DF.DealFinancingExpectedClosingDate, DB.DealBrokerageExpectedClosingDate) AS datetime) AS ExpectedClosing,
	CAST(CASE WHEN COALESCE(Q.DealFinancingQuoteUC, BB.DealBrokerageBidUC, LO.DealLeasingOfferUC) IS NULL THEN 0 ELSE 1 END AS bit) AS Selected,
	CAST(CASE WHEN V.Visible = 1 THEN CM.CommissionBusinessAmount END AS money) AS BusinessAmount, P.PropertyFileAsName AS PropertyFileASName
FROM #d X
INNER JOIN tblDeal D ON D.DealUC = X.DealUC
LEFT JOIN #sp SI ON SI.DealUC = D.DealUC
INNER JOIN tblProperty P ON P.PropertyUC = D.PropertyUC_FK
LEFT JOIN tblDealTypes DT ON DT.DealTypeUC = D.DealType_FK
LEFT JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = P.PropertyClassificationUC_FK
LEFT JOIN tblDealFinancing DF ON DF.DealFinancingDealUC_FK = D.DealUC AND D.DealType_FK = 1
LEFT JOIN tblDealBrokerage DB ON DB.DealBrokerageDealUC_FK = D.DealUC AND D.DealType_FK = 2
LEFT JOIN tblDealLeasing DL ON DL.DealLeasingDealUC_FK = D.DealUC AND D.DealType_FK = 3
LEFT JOIN tblStatus S ON S.StatusUC = COALESCE(DF.DealFinancingStatusUC_FK, DB.DealBrokerageStatusUC_FK, DL.DealLeasingStatusUC_FK)
LEFT JOIN tblDealFinancingQuote Q ON Q.DealFinancingQuoteDealFinancingUC_FK = DF.DealFinancingUC AND Q.DealFinancingQuoteSelected = 1
	AND ISNULL(Q.DealFinancingQuoteDeleted, 0) = 0
LEFT JOIN tblDealBrokerageBid BB ON BB.DealBrokerageBidDealBrokerageUC_FK = DB.DealBrokerageUC AND BB.DealBrokerageBidSelect = 1
	AND ISNULL(BB.DealBrokerageBidDeleted, 0) = 0
LEFT JOIN tblDealLeasingOffer LO ON LO.DealLeasingOfferDealLeasingUC_FK = DL.DealLeasingUC AND LO.DealLeasingOfferSelected = 1
	AND ISNULL(LO.DealLeasingOfferDeleted, 0) = 0
LEFT JOIN tblCommissions CM ON CM.CommissionDealUC_FK = D.DealUC AND ISNULL(CM.CommissionDeleted, 0) = 0
LEFT JOIN (SELECT D2.DealUC, CASE WHEN ISNULL(@WithCommissions, 0) = 1 AND (ISNULL(@CanViewOthersCommissions, 0) = 1
		OR (ISNULL(@CanViewMyCommissions, 0) = 1 AND EXISTS (SELECT * FROM tblDealRelatedSalespeople DS
			WHERE DS.DealRelatedSalespeopleDealUC_FK = D2.DealUC
			AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + ISNULL(@ABookUCs, '') + ',') > 0)))
		THEN 1 ELSE 0 END AS Visible
	FROM tblDeal D2) V ON V.DealUC = D.DealUC
ORDER BY D.DealName
GO

CREATE PROCEDURE usp_Crystal_DealByDeal
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@CanViewMyCommissions bit = 1,
	@CanViewOthersCommissions bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusChangedFromDate smalldatetime = NULL,
	@StatusChangedToDate smalldatetime = NULL,
	@CurrentStatusChangedFromDate smalldatetime = NULL,
	@CurrentStatusChangedToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@WithCommissions bit = 0,
	@AllSalespeopleSelected bit = 1,
	@Banks varchar(4000) = '',
	@ExpectedClosingDateFrom smalldatetime = NULL,
	@ExpectedClosingDateTo smalldatetime = NULL,
	@ExpectedClosingDateSelected bit = 0,
	@Cities varchar(4000) = '',
	@States varchar(2000) = ''
AS
EXEC usp_Crystal_DealByDeal_Teams @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions, @UserIDs = @UserIDs, @CanView = @CanView,
	@CanApprove = @CanApprove, @CanViewMyCommissions = @CanViewMyCommissions, @CanViewOthersCommissions = @CanViewOthersCommissions,
	@DealTypeString = @DealTypeString, @StatusCodeString = @StatusCodeString, @StatusCodeChangedToString = @StatusCodeChangedToString,
	@StatusChangedFromDate = @StatusChangedFromDate, @StatusChangedToDate = @StatusChangedToDate,
	@CurrentStatusChangedFromDate = @CurrentStatusChangedFromDate, @CurrentStatusChangedToDate = @CurrentStatusChangedToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters, @PropHouseTypes = @PropHouseTypes,
	@WithCommissions = @WithCommissions, @AllSalespeopleSelected = @AllSalespeopleSelected, @Banks = @Banks,
	@ExpectedClosingDateFrom = @ExpectedClosingDateFrom, @ExpectedClosingDateTo = @ExpectedClosingDateTo,
	@ExpectedClosingDateSelected = @ExpectedClosingDateSelected, @Cities = @Cities, @States = @States, @TeamString = '0'
GO

-- The commission splits of the same deals (dsTransactionsList.Crystal_DealByDealSubReport): one row a split, those
-- of other people only with @CanViewOthersCommissions, the user's own (@ABookUCs) only with @CanViewMyCommissions.
CREATE PROCEDURE usp_Crystal_DealByDealSubReport_Teams
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@CanViewMyCommissions bit = 1,
	@CanViewOthersCommissions bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusChangedFromDate smalldatetime = NULL,
	@StatusChangedToDate smalldatetime = NULL,
	@CurrentStatusChangedFromDate smalldatetime = NULL,
	@CurrentStatusChangedToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@WithCommissions bit = 0,
	@AllSalespeopleSelected bit = 1,
	@Banks varchar(4000) = '',
	@ExpectedClosingDateFrom smalldatetime = NULL,
	@ExpectedClosingDateTo smalldatetime = NULL,
	@ExpectedClosingDateSelected bit = 0,
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@TeamString varchar(4000) = '0'
AS
SET NOCOUNT ON
CREATE TABLE #d (DealUC int)
INSERT INTO #d EXEC usp_Crystal_ReportDeals @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions, @CanView = @CanView,
	@CanApprove = @CanApprove, @DealTypeString = @DealTypeString, @StatusCodeString = @StatusCodeString,
	@StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusChangedFromDate, @StatusToDate = @StatusChangedToDate,
	@CurrentStatusFromDate = @CurrentStatusChangedFromDate, @CurrentStatusToDate = @CurrentStatusChangedToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters,
	@PropHouseTypes = @PropHouseTypes, @Banks = @Banks, @ExpectedClosingDateFrom = @ExpectedClosingDateFrom,
	@ExpectedClosingDateTo = @ExpectedClosingDateTo, @ExpectedClosingDateSelected = @ExpectedClosingDateSelected,
	@Cities = @Cities, @States = @States, @TeamString = @TeamString
SELECT X.DealUC, @WithCommissions AS WithCommissions, @CanViewOthersCommissions AS OtherCommissions, @ABookUCs AS UserUCs,
	CD.CommissionDetailsFeeAmount, CD.CommissionDetailsFeePercent, A.ABookFileAs AS CommissionContact, CAST(1 AS int) AS Token
FROM #d X
INNER JOIN tblCommissions CM ON CM.CommissionDealUC_FK = X.DealUC AND ISNULL(CM.CommissionDeleted, 0) = 0
INNER JOIN tblCommissionDetails CD ON CD.CommissionDetailsCommissionUC_FK = CM.CommissionUC
LEFT JOIN tblAddressBook A ON A.ABookUniqueCode = CD.CommissionDetailsContactUC_FK
WHERE ISNULL(@WithCommissions, 0) = 1
	AND ((ISNULL(@CanViewOthersCommissions, 0) = 1
			AND CHARINDEX(',' + CAST(CD.CommissionDetailsContactUC_FK AS varchar(20)) + ',', ',' + ISNULL(@ABookUCs, '') + ',') = 0)
		OR (ISNULL(@CanViewMyCommissions, 0) = 1
			AND CHARINDEX(',' + CAST(CD.CommissionDetailsContactUC_FK AS varchar(20)) + ',', ',' + ISNULL(@ABookUCs, '') + ',') > 0))
ORDER BY X.DealUC, A.ABookFileAs
GO

CREATE PROCEDURE usp_Crystal_DealByDealSubReport
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@CanViewMyCommissions bit = 1,
	@CanViewOthersCommissions bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusChangedFromDate smalldatetime = NULL,
	@StatusChangedToDate smalldatetime = NULL,
	@CurrentStatusChangedFromDate smalldatetime = NULL,
	@CurrentStatusChangedToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@WithCommissions bit = 0,
	@AllSalespeopleSelected bit = 1,
	@Banks varchar(4000) = '',
	@ExpectedClosingDateFrom smalldatetime = NULL,
	@ExpectedClosingDateTo smalldatetime = NULL,
	@ExpectedClosingDateSelected bit = 0,
	@Cities varchar(4000) = '',
	@States varchar(2000) = ''
AS
EXEC usp_Crystal_DealByDealSubReport_Teams @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions, @UserIDs = @UserIDs,
	@CanView = @CanView, @CanApprove = @CanApprove, @CanViewMyCommissions = @CanViewMyCommissions,
	@CanViewOthersCommissions = @CanViewOthersCommissions, @DealTypeString = @DealTypeString, @StatusCodeString = @StatusCodeString,
	@StatusCodeChangedToString = @StatusCodeChangedToString, @StatusChangedFromDate = @StatusChangedFromDate,
	@StatusChangedToDate = @StatusChangedToDate, @CurrentStatusChangedFromDate = @CurrentStatusChangedFromDate,
	@CurrentStatusChangedToDate = @CurrentStatusChangedToDate, @ClassificationString = @ClassificationString,
	@SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters, @PropHouseTypes = @PropHouseTypes,
	@WithCommissions = @WithCommissions, @AllSalespeopleSelected = @AllSalespeopleSelected, @Banks = @Banks,
	@ExpectedClosingDateFrom = @ExpectedClosingDateFrom, @ExpectedClosingDateTo = @ExpectedClosingDateTo,
	@ExpectedClosingDateSelected = @ExpectedClosingDateSelected, @Cities = @Cities, @States = @States, @TeamString = '0'
GO

-- Deal by deal on separate sheets (dsTransactionsList.Crystal_DealByDeal_SeparateSheets): one row a deal and
-- salesperson; SortBy holds the value of the first key of @GroupByValue (the report's sort string) that each sheet
-- is for.
CREATE PROCEDURE usp_Crystal_DealByDeal_SeparateSheets_Teams
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@CanViewMyCommissions bit = 1,
	@CanViewOthersCommissions bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusChangedFromDate smalldatetime = NULL,
	@StatusChangedToDate smalldatetime = NULL,
	@CurrentStatusChangedFromDate smalldatetime = NULL,
	@CurrentStatusChangedToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@WithCommissions bit = 0,
	@AllSalespeopleSelected bit = 1,
	@Banks varchar(4000) = '',
	@ExpectedClosingDateFrom smalldatetime = NULL,
	@ExpectedClosingDateTo smalldatetime = NULL,
	@ExpectedClosingDateSelected bit = 0,
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@TeamString varchar(4000) = '0',
	@GroupByValue varchar(200) = ''
AS
SET NOCOUNT ON
DECLARE @key varchar(200)
SET @key = ISNULL(@GroupByValue, '')
IF CHARINDEX(',', @key) > 0 SET @key = LEFT(@key, CHARINDEX(',', @key) - 1)
SET @key = LTRIM(RTRIM(REPLACE(REPLACE(REPLACE(REPLACE(@key, '[', ''), ']', ''), ' ASC', ''), ' DESC', '')))
CREATE TABLE #d (DealUC int)
INSERT INTO #d EXEC usp_Crystal_ReportDeals @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions, @CanView = @CanView,
	@CanApprove = @CanApprove, @DealTypeString = @DealTypeString, @StatusCodeString = @StatusCodeString,
	@StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusChangedFromDate, @StatusToDate = @StatusChangedToDate,
	@CurrentStatusFromDate = @CurrentStatusChangedFromDate, @CurrentStatusToDate = @CurrentStatusChangedToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters,
	@PropHouseTypes = @PropHouseTypes, @Banks = @Banks, @ExpectedClosingDateFrom = @ExpectedClosingDateFrom,
	@ExpectedClosingDateTo = @ExpectedClosingDateTo, @ExpectedClosingDateSelected = @ExpectedClosingDateSelected,
	@Cities = @Cities, @States = @States, @TeamString = @TeamString
CREATE TABLE #sp (DealUC int, Initials varchar(500), Names varchar(2000))
INSERT INTO #sp (DealUC) SELECT DealUC FROM #d
DECLARE @spdeal int, @spinitials varchar(10), @spname varchar(255)
DECLARE sp CURSOR LOCAL FOR SELECT SP.DealRelatedSalespeopleDealUC_FK, UPPER(LEFT(ISNULL(A.ABookFirstName, ''), 1) + LEFT(ISNULL(A.ABookLastName, ''), 1)),
		A.ABookFileAs
	FROM tblDealRelatedSalespeople SP
	INNER JOIN #d X ON X.DealUC = SP.DealRelatedSalespeopleDealUC_FK
	INNER JOIN tblAddressBook A ON A.ABookUniqueCode = SP.DealRelatedSalespeopleABookUniqueCode_FK
	WHERE ISNULL(SP.DealRelatedSalespeopleUserIsOnlyWatcher, 0) = 0
	ORDER BY A.ABookFileAs
OPEN sp
FETCH NEXT FROM sp INTO @spdeal, @spinitials, @spname
WHILE @@FETCH_STATUS = 0
BEGIN
	UPDATE #sp SET Initials = ISNULL(Initials + ', ', '') + @spinitials, Names = ISNULL(Names + ', ', '') + ISNULL(@spname, '')
	WHERE DealUC = @spdeal
	FETCH NEXT FROM sp INTO @spdeal, @spinitials, @spname
END
CLOSE sp
DEALLOCATE sp
SELECT D.DealUC, D.PropertyUC_FK, D.FileNumber,
	CAST(CASE WHEN ISNUMERIC(D.FileNumber) = 1 THEN CAST(D.FileNumber AS int) ELSE 0 END AS int) AS OnlyNumericFileNum,
	D.DealType_FK, D.Deleted, D.DealName, @WithCommissions AS WithCommissions, SI.Initials AS SalespersonsInitials,
	CAST(D.DealType_FK AS varchar(10)) AS DealTypeUC,
	D.DealUC AS DealUC_FK, CAST(COALESCE(DF.DealFinancingUC, DB.DealBrokerageUC, DL.DealLeasingUC) AS int) AS SpecificDealUC, DB.DealBrokerageAskingPrice,
	S.StatusCode, S.StatusUC, S.StatusDescription, S.StatusOrder,
	CAST((SELECT MAX(H.StatusHistoryDateTimeEntered) FROM tblStatusHistory H WHERE H.StatusHistoryDealUC_FK = D.DealUC) AS datetime) AS StatusHistoryDateTimeEntered,
	DF.DealFinancingLoanAmount, Q.DealFinancingQuoteBankName, DL.DealLeasingPriceMonthly, DL.DealLeasingPricePSF,
	LO.DealLeasingOfferOnBehalfOf, BB.DealBrokerageBidBidder, DT.DealTypeDescription, P.PropertyFileAsName AS PropertyFileASName,
	P.PropertyDescription, CAST(LTRIM(ISNULL(P.PropertyStreetNumber, '') + ' ' + ISNULL(P.PropertyStreetName, '')) AS varchar(255)) AS PropertyAddress,
	PC.PropertyClassificationIsResidential,
	MCA.ABookFileAs AS MainContact,
	CAST(CASE WHEN V.Visible = 1 THEN CM.CommissionBusinessAmount END AS money) AS CommissionBusinessAmount,
	CAST(CASE WHEN V.Visible = 1 THEN CM.CommissionFeePercent END AS money) AS CommissionFeePercent,
	CAST(CASE WHEN V.Visible = 1 THEN CM.CommissionFeeDollar END AS money) AS CommissionFeeDollar,
	CAST(CASE WHEN V.Visible = 1 THEN (SELECT SUM(CD.CommissionDetailsFeeAmount) FROM tblCommissionDetails CD
		WHERE CD.CommissionDetailsCommissionUC_FK = CM.CommissionUC AND CD.CommissionDetailsContactUC_FK = SP.DealRelatedSalespeopleABookUniqueCode_FK) END AS money)
		AS CommissionDetailsFeeAmount,
	CAST(CASE WHEN V.Visible = 1 THEN (SELECT SUM(CD.CommissionDetailsFeePercent) FROM tblCommissionDetails CD
		WHERE CD.CommissionDetailsCommissionUC_FK = CM.CommissionUC AND CD.CommissionDetailsContactUC_FK = SP.DealRelatedSalespeopleABookUniqueCode_FK) END AS money)
		AS CommissionDetailsFeePercent,
	SA.ABookFileAs AS CommissionContact,
	CAST(CASE WHEN V.Visible = 1 THEN (SELECT SUM(CD.CommissionDetailsFeeAmount) FROM tblCommissionDetails CD
		WHERE CD.CommissionDetailsCommissionUC_FK = CM.CommissionUC) END AS money) AS TotalThirdPartySplits,
	CAST(1 AS int) AS Token, CAST(COALESCE(DF.DealFinancingExpectedClosingDate, DB.DealBrokerageExpectedClosingDate) AS datetime) AS ExpectedClosing,
	CAST(CASE WHEN COALESCE(Q.DealFinancingQuoteUC, BB.DealBrokerageBidUC, LO.DealLeasingOfferUC) IS NULL THEN 0 ELSE 1 END AS bit) AS Selected,
	CAST(CASE WHEN V.Visible = 1 THEN CM.CommissionBusinessAmount END AS money) AS BusinessAmount,
	CAST(SP.DealRelatedSalespeopleABookUniqueCode_FK AS int) AS SalespersonUC, SA.ABookFileAs AS SalespersonName,
	CAST(CASE @key WHEN 'SalespersonName' THEN SA.ABookFileAs WHEN 'StatusDescription' THEN S.StatusDescription
		WHEN 'StatusCode' THEN S.StatusCode WHEN 'DealTypeDescription' THEN DT.DealTypeDescription WHEN 'MainContact' THEN MCA.ABookFileAs
		WHEN 'PropertyFileASName' THEN P.PropertyFileAsName
		WHEN 'PropertyAddress' THEN LTRIM(ISNULL(P.PropertyStreetNumber, '') + ' ' + ISNULL(P.PropertyStreetName, ''))
		WHEN 'DealName' THEN D.DealName WHEN 'FileNumber' THEN D.FileNumber END AS varchar(255)) AS SortBy
FROM #d X
INNER JOIN tblDeal D ON D.DealUC = X.DealUC
LEFT JOIN #sp SI ON SI.DealUC = D.DealUC
INNER JOIN tblProperty P ON P.PropertyUC = D.PropertyUC_FK
LEFT JOIN tblDealTypes DT ON DT.DealTypeUC = D.DealType_FK
LEFT JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = P.PropertyClassificationUC_FK
LEFT JOIN tblDealFinancing DF ON DF.DealFinancingDealUC_FK = D.DealUC AND D.DealType_FK = 1
LEFT JOIN tblDealBrokerage DB ON DB.DealBrokerageDealUC_FK = D.DealUC AND D.DealType_FK = 2
LEFT JOIN tblDealLeasing DL ON DL.DealLeasingDealUC_FK = D.DealUC AND D.DealType_FK = 3
LEFT JOIN tblStatus S ON S.StatusUC = COALESCE(DF.DealFinancingStatusUC_FK, DB.DealBrokerageStatusUC_FK, DL.DealLeasingStatusUC_FK)
LEFT JOIN tblDealFinancingQuote Q ON Q.DealFinancingQuoteDealFinancingUC_FK = DF.DealFinancingUC AND Q.DealFinancingQuoteSelected = 1
	AND ISNULL(Q.DealFinancingQuoteDeleted, 0) = 0
LEFT JOIN tblDealBrokerageBid BB ON BB.DealBrokerageBidDealBrokerageUC_FK = DB.DealBrokerageUC AND BB.DealBrokerageBidSelect = 1
	AND ISNULL(BB.DealBrokerageBidDeleted, 0) = 0
LEFT JOIN tblDealLeasingOffer LO ON LO.DealLeasingOfferDealLeasingUC_FK = DL.DealLeasingUC AND LO.DealLeasingOfferSelected = 1
	AND ISNULL(LO.DealLeasingOfferDeleted, 0) = 0
LEFT JOIN tblDealRelatedContacts MC ON MC.DealRelatedContactsDealUC_FK = D.DealUC AND MC.DealRelatedContactsIsMain = 1
LEFT JOIN tblAddressBook MCA ON MCA.ABookUniqueCode = MC.DealRelatedContactsABookUC_FK
LEFT JOIN tblCommissions CM ON CM.CommissionDealUC_FK = D.DealUC AND ISNULL(CM.CommissionDeleted, 0) = 0
LEFT JOIN tblDealRelatedSalespeople SP ON SP.DealRelatedSalespeopleDealUC_FK = D.DealUC AND ISNULL(SP.DealRelatedSalespeopleUserIsOnlyWatcher, 0) = 0
LEFT JOIN tblAddressBook SA ON SA.ABookUniqueCode = SP.DealRelatedSalespeopleABookUniqueCode_FK
LEFT JOIN (SELECT D2.DealUC, CASE WHEN ISNULL(@WithCommissions, 0) = 1 AND (ISNULL(@CanViewOthersCommissions, 0) = 1
		OR (ISNULL(@CanViewMyCommissions, 0) = 1 AND EXISTS (SELECT * FROM tblDealRelatedSalespeople DS
			WHERE DS.DealRelatedSalespeopleDealUC_FK = D2.DealUC
			AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + ISNULL(@ABookUCs, '') + ',') > 0)))
		THEN 1 ELSE 0 END AS Visible
	FROM tblDeal D2) V ON V.DealUC = D.DealUC
ORDER BY D.DealName
GO

CREATE PROCEDURE usp_Crystal_DealByDeal_SeparateSheets
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@CanViewMyCommissions bit = 1,
	@CanViewOthersCommissions bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusChangedFromDate smalldatetime = NULL,
	@StatusChangedToDate smalldatetime = NULL,
	@CurrentStatusChangedFromDate smalldatetime = NULL,
	@CurrentStatusChangedToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@WithCommissions bit = 0,
	@AllSalespeopleSelected bit = 1,
	@Banks varchar(4000) = '',
	@ExpectedClosingDateFrom smalldatetime = NULL,
	@ExpectedClosingDateTo smalldatetime = NULL,
	@ExpectedClosingDateSelected bit = 0,
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@GroupByValue varchar(200) = ''
AS
EXEC usp_Crystal_DealByDeal_SeparateSheets_Teams @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions, @UserIDs = @UserIDs,
	@CanView = @CanView, @CanApprove = @CanApprove, @CanViewMyCommissions = @CanViewMyCommissions,
	@CanViewOthersCommissions = @CanViewOthersCommissions, @DealTypeString = @DealTypeString, @StatusCodeString = @StatusCodeString,
	@StatusCodeChangedToString = @StatusCodeChangedToString, @StatusChangedFromDate = @StatusChangedFromDate,
	@StatusChangedToDate = @StatusChangedToDate, @CurrentStatusChangedFromDate = @CurrentStatusChangedFromDate,
	@CurrentStatusChangedToDate = @CurrentStatusChangedToDate, @ClassificationString = @ClassificationString,
	@SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters, @PropHouseTypes = @PropHouseTypes,
	@WithCommissions = @WithCommissions, @AllSalespeopleSelected = @AllSalespeopleSelected, @Banks = @Banks,
	@ExpectedClosingDateFrom = @ExpectedClosingDateFrom, @ExpectedClosingDateTo = @ExpectedClosingDateTo,
	@ExpectedClosingDateSelected = @ExpectedClosingDateSelected, @Cities = @Cities, @States = @States, @TeamString = '0',
	@GroupByValue = @GroupByValue
GO

-- Property lists with their deals (dsGeneralReports.Crystal_Property_TransactionData and ..._TransactionDataLong):
-- one row a property and deal of the report (a property without such a deal once), with the deal's figures, the
-- selected quote, bid or offer, the property's financials and main contact. The short list reads fewer of the
-- columns and is the same rows.
CREATE PROCEDURE usp_Crystal_Property_TransactionDataLong_Teams
	@TeamString varchar(4000) = '0',
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@IncludeRentRollUnits bit = 1
AS
SET NOCOUNT ON
CREATE TABLE #p (PropertyUC int)
INSERT INTO #p EXEC usp_Crystal_ReportProperties @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions, @CanView = @CanView,
	@StatusCodeString = @StatusCodeString, @ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact,
	@SelectedSalespeople = @SelectedSalespeople, @AllSalespeopleSelected = @AllSalespeopleSelected, @PropHouseTypes = @PropHouseTypes,
	@Cities = @Cities, @States = @States, @IncludeRentRollUnits = @IncludeRentRollUnits, @TeamString = @TeamString
CREATE TABLE #d (DealUC int)
INSERT INTO #d EXEC usp_Crystal_ReportDeals @ABookUCs = @ABookUCs, @CanView = 1, @CanApprove = @CanApprove,
	@DealTypeString = @DealTypeString, @StatusCodeString = @StatusCodeString, @StatusCodeChangedToString = @StatusCodeChangedToString,
	@StatusFromDate = @StatusFromDate, @StatusToDate = @StatusToDate, @CurrentStatusFromDate = @CurrentStatusFromDate,
	@CurrentStatusToDate = @CurrentStatusToDate, @TeamString = '0'
SELECT P.PropertyUC, CAST(DT.DealTypeDescription AS varchar(255)) AS DealTypeUC, DB.DealBrokerageAskingPrice, S.StatusCode,
	S.StatusUC, Q.DealFinancingQuoteAmountRequested, Q.DealFinancingQuoteReceivedQuote, LO.DealLeasingOfferStartDate,
	DL.DealLeasingAvailability, DL.DealLeasingUnitNumber, DL.DealLeasingPriceMonthly, DL.DealLeasingPriceAnnual, LO.DealLeasingOfferBroker,
	BB.DealBrokerageBidPrice, P.PropertyFileAsName AS PropertyFileASName, P.PropertyDescription, P.PropertyStreetNumber,
	P.PropertyStreetName, P.PropertyCity, P.PropertyState, P.PropertyZip, N.Neighborhood, P.PropertyBlock, P.PropertyLot,
	P.PropertyLocation, P.PropertyNumberTotalUnits, P.PropertyNumberFloors, P.PropertyBuildingSize, P.PropertyLotSize,
	PC.PropertyClassificationType, PC.PropertyClassificationUC, PF.PropertyFinancialsROI_PurchasePrice,
	PF.PropertyFinancialsROI_ClosingCostDollars AS PropertyFinancialsROI_closingCostDollars, PF.PropertyFinancialsROI_LoanAmount,
	PF.PropertyFinancialsROI_NOI, PF.PropertyFinancialsROI_MonthlyPI,
	CAST((SELECT TOP 1 A.ABookFileAs FROM tblAddressBook A WHERE A.ABookUniqueCode = P.PropertyMainContactABookUC_FK) AS varchar(255)) AS MainContact,
	CAST((SELECT TOP 1 A.PhoneBusiness1 FROM tblAddressBook A WHERE A.ABookUniqueCode = P.PropertyMainContactABookUC_FK) AS varchar(50)) AS MainContactPhone,
	BB.DealBrokerageBidBuyerLastPrice, Q.DealFinancingQuoteBankName AS DFQBankName, Q.DealFinancingQuoteBroker AS DFQBrokerName,
	LO.DealLeasingOfferOwner AS Landlord, LO.DealLeasingOfferOnBehalfOf AS Tenant, BB.DealBrokerageBidBidder AS Bidder,
	BB.DealBrokerageBidBroker AS DBBBroker
FROM #p X
INNER JOIN tblProperty P ON P.PropertyUC = X.PropertyUC
LEFT JOIN tblDeal D ON D.PropertyUC_FK = P.PropertyUC AND D.DealUC IN (SELECT DealUC FROM #d)
LEFT JOIN tblDealTypes DT ON DT.DealTypeUC = D.DealType_FK
LEFT JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = P.PropertyClassificationUC_FK
LEFT JOIN tblNeighborhood N ON N.NeighborhoodUC = P.PropertyNeighborhoodUC_FK
LEFT JOIN tblPropertyFinancials PF ON PF.PropertyFinancialsPropertyUC_FK = P.PropertyUC
LEFT JOIN tblDealFinancing DF ON DF.DealFinancingDealUC_FK = D.DealUC AND D.DealType_FK = 1
LEFT JOIN tblDealBrokerage DB ON DB.DealBrokerageDealUC_FK = D.DealUC AND D.DealType_FK = 2
LEFT JOIN tblDealLeasing DL ON DL.DealLeasingDealUC_FK = D.DealUC AND D.DealType_FK = 3
LEFT JOIN tblStatus S ON S.StatusUC = COALESCE(DF.DealFinancingStatusUC_FK, DB.DealBrokerageStatusUC_FK, DL.DealLeasingStatusUC_FK)
LEFT JOIN tblDealFinancingQuote Q ON Q.DealFinancingQuoteDealFinancingUC_FK = DF.DealFinancingUC AND Q.DealFinancingQuoteSelected = 1
	AND ISNULL(Q.DealFinancingQuoteDeleted, 0) = 0
LEFT JOIN tblDealBrokerageBid BB ON BB.DealBrokerageBidDealBrokerageUC_FK = DB.DealBrokerageUC AND BB.DealBrokerageBidSelect = 1
	AND ISNULL(BB.DealBrokerageBidDeleted, 0) = 0
LEFT JOIN tblDealLeasingOffer LO ON LO.DealLeasingOfferDealLeasingUC_FK = DL.DealLeasingUC AND LO.DealLeasingOfferSelected = 1
	AND ISNULL(LO.DealLeasingOfferDeleted, 0) = 0
WHERE D.DealUC IS NOT NULL OR NOT EXISTS (SELECT * FROM tblDeal D2 WHERE D2.PropertyUC_FK = P.PropertyUC AND D2.DealUC IN (SELECT DealUC FROM #d))
ORDER BY P.PropertyFileAsName
GO

CREATE PROCEDURE usp_Crystal_Property_TransactionDataLong
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@IncludeRentRollUnits bit = 1
AS
EXEC usp_Crystal_Property_TransactionDataLong_Teams @TeamString = '0', @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions,
	@UserIDs = @UserIDs, @CanView = @CanView, @CanApprove = @CanApprove, @DealTypeString = @DealTypeString,
	@StatusCodeString = @StatusCodeString, @StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusFromDate,
	@StatusToDate = @StatusToDate, @CurrentStatusFromDate = @CurrentStatusFromDate, @CurrentStatusToDate = @CurrentStatusToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters,
	@PropHouseTypes = @PropHouseTypes, @Cities = @Cities, @States = @States, @IncludeRentRollUnits = @IncludeRentRollUnits
GO

CREATE PROCEDURE usp_Crystal_Property_TransactionData_Teams
	@TeamString varchar(4000) = '0',
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@IncludeRentRollUnits bit = 1
AS
EXEC usp_Crystal_Property_TransactionDataLong_Teams @TeamString = @TeamString, @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions,
	@UserIDs = @UserIDs, @CanView = @CanView, @CanApprove = @CanApprove, @DealTypeString = @DealTypeString,
	@StatusCodeString = @StatusCodeString, @StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusFromDate,
	@StatusToDate = @StatusToDate, @CurrentStatusFromDate = @CurrentStatusFromDate, @CurrentStatusToDate = @CurrentStatusToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters,
	@PropHouseTypes = @PropHouseTypes, @Cities = @Cities, @States = @States, @IncludeRentRollUnits = @IncludeRentRollUnits
GO

CREATE PROCEDURE usp_Crystal_Property_TransactionData
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@IncludeRentRollUnits bit = 1
AS
EXEC usp_Crystal_Property_TransactionDataLong_Teams @TeamString = '0', @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions,
	@UserIDs = @UserIDs, @CanView = @CanView, @CanApprove = @CanApprove, @DealTypeString = @DealTypeString,
	@StatusCodeString = @StatusCodeString, @StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusFromDate,
	@StatusToDate = @StatusToDate, @CurrentStatusFromDate = @CurrentStatusFromDate, @CurrentStatusToDate = @CurrentStatusToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters,
	@PropHouseTypes = @PropHouseTypes, @Cities = @Cities, @States = @States, @IncludeRentRollUnits = @IncludeRentRollUnits
GO

-- The acquisition pipeline (dsGeneralReports.Crystal_AcquisitionPipeline): the brokerage deals of the report with
-- their property, status and main contact; DealTeam and Divisions carry the report's choices to group by the deal's
-- team flag and the property's division.
CREATE PROCEDURE usp_Crystal_AcquisitionPipeline_Teams
	@TeamString varchar(4000) = '0',
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@DealTeam bit = 0,
	@Divisions bit = 0,
	@CanViewMyCommissions bit = 1,
	@CanViewOthersCommissions bit = 1,
	@Banks varchar(4000) = '',
	@ExpectedClosingDateFrom smalldatetime = NULL,
	@ExpectedClosingDateTo smalldatetime = NULL,
	@ExpectedClosingDateSelected bit = 0
AS
SET NOCOUNT ON
CREATE TABLE #d (DealUC int)
INSERT INTO #d EXEC usp_Crystal_ReportDeals @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions, @CanView = @CanView,
	@CanApprove = @CanApprove, @DealTypeString = @DealTypeString, @StatusCodeString = @StatusCodeString,
	@StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusFromDate, @StatusToDate = @StatusToDate,
	@CurrentStatusFromDate = @CurrentStatusFromDate, @CurrentStatusToDate = @CurrentStatusToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters,
	@PropHouseTypes = @PropHouseTypes, @Banks = @Banks, @ExpectedClosingDateFrom = @ExpectedClosingDateFrom,
	@ExpectedClosingDateTo = @ExpectedClosingDateTo, @ExpectedClosingDateSelected = @ExpectedClosingDateSelected,
	@Cities = @Cities, @States = @States, @TeamString = @TeamString
CREATE TABLE #sp (DealUC int, Initials varchar(500), Names varchar(2000))
INSERT INTO #sp (DealUC) SELECT DealUC FROM #d
DECLARE @spdeal int, @spinitials varchar(10), @spname varchar(255)
DECLARE sp CURSOR LOCAL FOR SELECT SP.DealRelatedSalespeopleDealUC_FK, UPPER(LEFT(ISNULL(A.ABookFirstName, ''), 1) + LEFT(ISNULL(A.ABookLastName, ''), 1)),
		A.ABookFileAs
	FROM tblDealRelatedSalespeople SP
	INNER JOIN #d X ON X.DealUC = SP.DealRelatedSalespeopleDealUC_FK
	INNER JOIN tblAddressBook A ON A.ABookUniqueCode = SP.DealRelatedSalespeopleABookUniqueCode_FK
	WHERE ISNULL(SP.DealRelatedSalespeopleUserIsOnlyWatcher, 0) = 0
	ORDER BY A.ABookFileAs
OPEN sp
FETCH NEXT FROM sp INTO @spdeal, @spinitials, @spname
WHILE @@FETCH_STATUS = 0
BEGIN
	UPDATE #sp SET Initials = ISNULL(Initials + ', ', '') + @spinitials, Names = ISNULL(Names + ', ', '') + ISNULL(@spname, '')
	WHERE DealUC = @spdeal
	FETCH NEXT FROM sp INTO @spdeal, @spinitials, @spname
END
CLOSE sp
DEALLOCATE sp
SELECT D.DealUC, D.DealName, P.PropertyFileAsName AS PropertyFileASName,
	CAST(LTRIM(ISNULL(P.PropertyStreetNumber, '') + ' ' + ISNULL(P.PropertyStreetName, '')) AS varchar(255)) AS PropertyAddress,
	PF.PropertyFinancialsCapRate, P.PropertyNumberTotalUnits, P.PropertySqFeet, DB.DealBrokerageAskingPrice, S.StatusCode, S.StatusUC,
	S.StatusDescription, S.StatusOrder,
	CAST((SELECT MAX(H.StatusHistoryDateTimeEntered) FROM tblStatusHistory H WHERE H.StatusHistoryDealUC_FK = D.DealUC) AS datetime) AS StatusHistoryDateTimeEntered,
	P.PropertyDescription,
	CAST((SELECT TOP 1 A.ABookFileAs FROM tblDealRelatedContacts C INNER JOIN tblAddressBook A ON A.ABookUniqueCode = C.DealRelatedContactsABookUC_FK
		WHERE C.DealRelatedContactsDealUC_FK = D.DealUC AND C.DealRelatedContactsIsMain = 1) AS varchar(255)) AS MainContact,
	SI.Names AS Salespersons,
	CI.CompanyInitials, CI.CompanyName, PC.PropertyClassificationType, CAST(ISNULL(D.DealTeam, 0) AS bit) AS DealTeam, DV.DivisionType,
	CAST(ISNULL(@Divisions, 0) AS bit) AS Divisions
FROM #d X
INNER JOIN tblDeal D ON D.DealUC = X.DealUC
LEFT JOIN #sp SI ON SI.DealUC = D.DealUC
INNER JOIN tblProperty P ON P.PropertyUC = D.PropertyUC_FK
INNER JOIN tblDealBrokerage DB ON DB.DealBrokerageDealUC_FK = D.DealUC AND D.DealType_FK = 2
LEFT JOIN tblStatus S ON S.StatusUC = DB.DealBrokerageStatusUC_FK
LEFT JOIN tblPropertyFinancials PF ON PF.PropertyFinancialsPropertyUC_FK = P.PropertyUC
LEFT JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = P.PropertyClassificationUC_FK
LEFT JOIN tblDivision DV ON DV.DivisionUC = P.PropertyDivisionUC_FK
LEFT JOIN (SELECT TOP 1 CompanyInitials, CompanyName FROM tblCompanyInfo) CI ON 1 = 1
WHERE ISNULL(@DealTeam, 0) = 0 OR D.DealTeam = 1
ORDER BY S.StatusOrder, D.DealName
GO

CREATE PROCEDURE usp_Crystal_AcquisitionPipeline
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@DealTeam bit = 0,
	@Divisions bit = 0,
	@CanViewMyCommissions bit = 1,
	@CanViewOthersCommissions bit = 1,
	@Banks varchar(4000) = '',
	@ExpectedClosingDateFrom smalldatetime = NULL,
	@ExpectedClosingDateTo smalldatetime = NULL,
	@ExpectedClosingDateSelected bit = 0
AS
EXEC usp_Crystal_AcquisitionPipeline_Teams @TeamString = '0', @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions,
	@UserIDs = @UserIDs, @CanView = @CanView, @CanApprove = @CanApprove, @DealTypeString = @DealTypeString,
	@StatusCodeString = @StatusCodeString, @StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusFromDate,
	@StatusToDate = @StatusToDate, @CurrentStatusFromDate = @CurrentStatusFromDate, @CurrentStatusToDate = @CurrentStatusToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters,
	@PropHouseTypes = @PropHouseTypes, @Cities = @Cities, @States = @States, @DealTeam = @DealTeam, @Divisions = @Divisions,
	@CanViewMyCommissions = @CanViewMyCommissions, @CanViewOthersCommissions = @CanViewOthersCommissions, @Banks = @Banks,
	@ExpectedClosingDateFrom = @ExpectedClosingDateFrom, @ExpectedClosingDateTo = @ExpectedClosingDateTo,
	@ExpectedClosingDateSelected = @ExpectedClosingDateSelected
GO

-- The salesperson summary (dsGeneralReports.Crystal_SalespersonSummary, all text): each salesperson of the report's
-- deals with the number of deals and, where the user may see them, the business amount and fees of their
-- commissions.
CREATE PROCEDURE usp_Crystal_SalespersonSummary_Teams
	@TeamString varchar(4000) = '0',
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@CanViewMyCommissions bit = 1,
	@CanViewOthersCommissions bit = 1,
	@Banks varchar(4000) = '',
	@ExpectedClosingDateFrom smalldatetime = NULL,
	@ExpectedClosingDateTo smalldatetime = NULL,
	@ExpectedClosingDateSelected bit = 0
AS
SET NOCOUNT ON
CREATE TABLE #d (DealUC int)
INSERT INTO #d EXEC usp_Crystal_ReportDeals @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions, @CanView = @CanView,
	@CanApprove = @CanApprove, @DealTypeString = @DealTypeString, @StatusCodeString = @StatusCodeString,
	@StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusFromDate, @StatusToDate = @StatusToDate,
	@CurrentStatusFromDate = @CurrentStatusFromDate, @CurrentStatusToDate = @CurrentStatusToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters,
	@PropHouseTypes = @PropHouseTypes, @Banks = @Banks, @ExpectedClosingDateFrom = @ExpectedClosingDateFrom,
	@ExpectedClosingDateTo = @ExpectedClosingDateTo, @ExpectedClosingDateSelected = @ExpectedClosingDateSelected,
	@Cities = @Cities, @States = @States, @TeamString = @TeamString
SELECT CAST(COUNT(DISTINCT X.DealUC) AS varchar(20)) AS NumberOfDeals, A.ABookFileAs, CAST(A.ABookUniqueCode AS varchar(20)) AS ABookUniqueCode,
	CAST(SUM(CASE WHEN ISNULL(@CanViewOthersCommissions, 0) = 1 OR (ISNULL(@CanViewMyCommissions, 0) = 1
		AND CHARINDEX(',' + CAST(A.ABookUniqueCode AS varchar(20)) + ',', ',' + ISNULL(@ABookUCs, '') + ',') > 0)
		THEN CM.CommissionBusinessAmount END) AS varchar(30)) AS BusinessAmount,
	CAST(SUM(CASE WHEN ISNULL(@CanViewOthersCommissions, 0) = 1 OR (ISNULL(@CanViewMyCommissions, 0) = 1
		AND CHARINDEX(',' + CAST(A.ABookUniqueCode AS varchar(20)) + ',', ',' + ISNULL(@ABookUCs, '') + ',') > 0)
		THEN CM.CommissionFeeDollar END) AS varchar(30)) AS Fees
FROM #d X
INNER JOIN tblDealRelatedSalespeople SP ON SP.DealRelatedSalespeopleDealUC_FK = X.DealUC AND ISNULL(SP.DealRelatedSalespeopleUserIsOnlyWatcher, 0) = 0
INNER JOIN tblAddressBook A ON A.ABookUniqueCode = SP.DealRelatedSalespeopleABookUniqueCode_FK
LEFT JOIN tblCommissions CM ON CM.CommissionDealUC_FK = X.DealUC AND ISNULL(CM.CommissionDeleted, 0) = 0
GROUP BY A.ABookUniqueCode, A.ABookFileAs
ORDER BY A.ABookFileAs
GO

CREATE PROCEDURE usp_Crystal_SalespersonSummary
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@CanViewMyCommissions bit = 1,
	@CanViewOthersCommissions bit = 1,
	@Banks varchar(4000) = '',
	@ExpectedClosingDateFrom smalldatetime = NULL,
	@ExpectedClosingDateTo smalldatetime = NULL,
	@ExpectedClosingDateSelected bit = 0
AS
EXEC usp_Crystal_SalespersonSummary_Teams @TeamString = '0', @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions,
	@UserIDs = @UserIDs, @CanView = @CanView, @CanApprove = @CanApprove, @DealTypeString = @DealTypeString,
	@StatusCodeString = @StatusCodeString, @StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusFromDate,
	@StatusToDate = @StatusToDate, @CurrentStatusFromDate = @CurrentStatusFromDate, @CurrentStatusToDate = @CurrentStatusToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters,
	@PropHouseTypes = @PropHouseTypes, @Cities = @Cities, @States = @States,
	@CanViewMyCommissions = @CanViewMyCommissions, @CanViewOthersCommissions = @CanViewOthersCommissions, @Banks = @Banks,
	@ExpectedClosingDateFrom = @ExpectedClosingDateFrom, @ExpectedClosingDateTo = @ExpectedClosingDateTo,
	@ExpectedClosingDateSelected = @ExpectedClosingDateSelected
GO

-- The status summary (dsGeneralReports.Crystal_StatusSummary, a table the DataSet leaves without columns): each deal
-- type and current status of the report's deals with the number of deals and, where the user may see them, the
-- business amount and fees of their commissions.
CREATE PROCEDURE usp_Crystal_StatusSummary_Teams
	@TeamString varchar(4000) = '0',
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@CanViewMyCommissions bit = 1,
	@CanViewOthersCommissions bit = 1,
	@Banks varchar(4000) = '',
	@ExpectedClosingDateFrom smalldatetime = NULL,
	@ExpectedClosingDateTo smalldatetime = NULL,
	@ExpectedClosingDateSelected bit = 0
AS
SET NOCOUNT ON
CREATE TABLE #d (DealUC int)
INSERT INTO #d EXEC usp_Crystal_ReportDeals @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions, @CanView = @CanView,
	@CanApprove = @CanApprove, @DealTypeString = @DealTypeString, @StatusCodeString = @StatusCodeString,
	@StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusFromDate, @StatusToDate = @StatusToDate,
	@CurrentStatusFromDate = @CurrentStatusFromDate, @CurrentStatusToDate = @CurrentStatusToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters,
	@PropHouseTypes = @PropHouseTypes, @Banks = @Banks, @ExpectedClosingDateFrom = @ExpectedClosingDateFrom,
	@ExpectedClosingDateTo = @ExpectedClosingDateTo, @ExpectedClosingDateSelected = @ExpectedClosingDateSelected,
	@Cities = @Cities, @States = @States, @TeamString = @TeamString
SELECT D.DealType_FK, DT.DealTypeDescription, S.StatusUC, S.StatusCode, S.StatusDescription, S.StatusOrder,
	CAST(COUNT(*) AS int) AS NumberOfDeals,
	CAST(SUM(CASE WHEN ISNULL(@CanViewOthersCommissions, 0) = 1 OR (ISNULL(@CanViewMyCommissions, 0) = 1 AND EXISTS (SELECT *
		FROM tblDealRelatedSalespeople SP WHERE SP.DealRelatedSalespeopleDealUC_FK = D.DealUC
		AND CHARINDEX(',' + CAST(SP.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + ISNULL(@ABookUCs, '') + ',') > 0))
		THEN CM.CommissionBusinessAmount END) AS money) AS BusinessAmount,
	CAST(SUM(CASE WHEN ISNULL(@CanViewOthersCommissions, 0) = 1 OR (ISNULL(@CanViewMyCommissions, 0) = 1 AND EXISTS (SELECT *
		FROM tblDealRelatedSalespeople SP WHERE SP.DealRelatedSalespeopleDealUC_FK = D.DealUC
		AND CHARINDEX(',' + CAST(SP.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + ISNULL(@ABookUCs, '') + ',') > 0))
		THEN CM.CommissionFeeDollar END) AS money) AS Fees
FROM #d X
INNER JOIN tblDeal D ON D.DealUC = X.DealUC
LEFT JOIN tblDealTypes DT ON DT.DealTypeUC = D.DealType_FK
LEFT JOIN tblDealFinancing DF ON DF.DealFinancingDealUC_FK = D.DealUC AND D.DealType_FK = 1
LEFT JOIN tblDealBrokerage DB ON DB.DealBrokerageDealUC_FK = D.DealUC AND D.DealType_FK = 2
LEFT JOIN tblDealLeasing DL ON DL.DealLeasingDealUC_FK = D.DealUC AND D.DealType_FK = 3
LEFT JOIN tblStatus S ON S.StatusUC = COALESCE(DF.DealFinancingStatusUC_FK, DB.DealBrokerageStatusUC_FK, DL.DealLeasingStatusUC_FK)
LEFT JOIN tblCommissions CM ON CM.CommissionDealUC_FK = D.DealUC AND ISNULL(CM.CommissionDeleted, 0) = 0
GROUP BY D.DealType_FK, DT.DealTypeDescription, S.StatusUC, S.StatusCode, S.StatusDescription, S.StatusOrder
ORDER BY D.DealType_FK, S.StatusOrder
GO

CREATE PROCEDURE usp_Crystal_StatusSummary
	@ABookUCs varchar(1000) = '',
	@MyTransactions bit = 0,
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@DealTypeString varchar(4000) = '',
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@SalespeopleVsCommissionSplitters int = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@CanViewMyCommissions bit = 1,
	@CanViewOthersCommissions bit = 1,
	@Banks varchar(4000) = '',
	@ExpectedClosingDateFrom smalldatetime = NULL,
	@ExpectedClosingDateTo smalldatetime = NULL,
	@ExpectedClosingDateSelected bit = 0
AS
EXEC usp_Crystal_StatusSummary_Teams @TeamString = '0', @ABookUCs = @ABookUCs, @MyTransactions = @MyTransactions,
	@UserIDs = @UserIDs, @CanView = @CanView, @CanApprove = @CanApprove, @DealTypeString = @DealTypeString,
	@StatusCodeString = @StatusCodeString, @StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusFromDate,
	@StatusToDate = @StatusToDate, @CurrentStatusFromDate = @CurrentStatusFromDate, @CurrentStatusToDate = @CurrentStatusToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @SalespeopleVsCommissionSplitters = @SalespeopleVsCommissionSplitters,
	@PropHouseTypes = @PropHouseTypes, @Cities = @Cities, @States = @States,
	@CanViewMyCommissions = @CanViewMyCommissions, @CanViewOthersCommissions = @CanViewOthersCommissions, @Banks = @Banks,
	@ExpectedClosingDateFrom = @ExpectedClosingDateFrom, @ExpectedClosingDateTo = @ExpectedClosingDateTo,
	@ExpectedClosingDateSelected = @ExpectedClosingDateSelected
GO

-- Residential property lists (dsGeneralReports.Crystal_PropertyData_ResidentialList and ...ListShort): the residential
-- properties of the report with their features named, listing price, status of the brokerage deal and main contact.
-- The short list reads fewer of the columns and is the same rows.
CREATE PROCEDURE usp_Crystal_PropertyData_ResidentialList_Teams
	@TeamString varchar(4000) = '0',
	@ABookUCs varchar(1000) = '',
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@IncludeRentRollUnits bit = 1
AS
SET NOCOUNT ON
CREATE TABLE #p (PropertyUC int)
INSERT INTO #p EXEC usp_Crystal_ReportProperties @ABookUCs = @ABookUCs, @CanView = @CanView, @StatusCodeString = @StatusCodeString,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @PropHouseTypes = @PropHouseTypes, @Cities = @Cities, @States = @States,
	@IncludeRentRollUnits = @IncludeRentRollUnits, @TeamString = @TeamString
CREATE TABLE #d (DealUC int)
INSERT INTO #d EXEC usp_Crystal_ReportDeals @ABookUCs = @ABookUCs, @CanView = 1, @CanApprove = @CanApprove, @DealTypeString = '2',
	@StatusCodeString = @StatusCodeString, @StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusFromDate,
	@StatusToDate = @StatusToDate, @CurrentStatusFromDate = @CurrentStatusFromDate, @CurrentStatusToDate = @CurrentStatusToDate,
	@TeamString = '0'
SELECT V.PropertyFileAsName, V.PropertyTypeUC_FK, V.PropertyDescription, V.PropertyAddress, V.PropertyCityStateZip, V.PropertyCounty,
	V.PropertyLocation, V.PropertyBlock, V.PropertyLot, V.PropertySqFeet, V.PropertyNumberFloors, V.PropertyNumberBeds, V.PropertyNumberBaths,
	V.PropertyWhoModifiedUserLogin_FK, V.PropertyNumberRooms, V.PropertyRoomLayout, V.PropertyLotSize, V.PropertyBuildingSize,
	V.PropertyNumberBuildings, V.PropertyNumberTotalUnits, V.PropertyNumberCommercialUnits, V.PropertyNumberResidentialUnits,
	V.PropertyNumberRetailUnits, V.PropertyUnitNumber, V.PropertyUnitLine, V.PropertyClassificationUC_FK, V.PropertyOwningEntityName,
	V.PropertyMainContactABookUC_FK, V.PropertyMyOwn, V.PropertyEnviroIssues, V.PropertyPrivate, V.PropertyComments, V.PropertyDeleted,
	V.PropertyDateTimeEntered, V.PropertyWhoEnteredUserLogin_FK, V.PropertyDateTimeModified, HT.PropHouseType AS PropertyHouseType,
	FA.PropFacadeType AS PropertyFacade, HE.PropHeatDescription AS PropertyHeat, WA.PropWaterDescription AS PropertyWater,
	WS.PropWasteDescription AS PropertyWaste, WH.PropWaterHeatDescription AS PropertyWaterHeat, P.PropertyPool, P.PropertyGarage,
	V.PropertyClassificationType, V.PropertyClassificationIsUnit, V.PropertyClassificationIsSingleFamily,
	V.PropertyClassificationIsResidential, V.BuildingCodeDescription, V.PropertyUC, V.Neighborhood, V.BoroughDescription,
	DB.DealBrokerageAskingPrice, S.StatusCode,
	CAST(MC.ABookFileAs AS varchar(255)) AS MainContact, CAST(MC.PhoneBusiness1 AS varchar(50)) AS MainContactPhone
FROM #p X
INNER JOIN vw_Crystal_PropertyData V ON V.PropertyUC = X.PropertyUC
INNER JOIN tblProperty P ON P.PropertyUC = X.PropertyUC
LEFT JOIN tblPropHouseType HT ON HT.PropHouseTypeUC = P.PropertyHouseType
LEFT JOIN tblPropFacade FA ON FA.PropFacadeUC = P.PropertyFacade
LEFT JOIN tblPropHeat HE ON HE.PropHeatUC = P.PropertyHeat
LEFT JOIN tblPropWater WA ON WA.PropWaterUC = P.PropertyWater
LEFT JOIN tblPropWaste WS ON WS.PropWasteUC = P.PropertyWaste
LEFT JOIN tblPropWaterHeat WH ON WH.PropWaterHeatUC = P.PropertyWaterHeat
LEFT JOIN tblAddressBook MC ON MC.ABookUniqueCode = P.PropertyMainContactABookUC_FK
LEFT JOIN tblDeal D ON D.PropertyUC_FK = P.PropertyUC AND D.DealUC IN (SELECT DealUC FROM #d)
LEFT JOIN tblDealBrokerage DB ON DB.DealBrokerageDealUC_FK = D.DealUC
LEFT JOIN tblStatus S ON S.StatusUC = DB.DealBrokerageStatusUC_FK
WHERE V.PropertyClassificationIsResidential = 1
	AND (D.DealUC IS NOT NULL OR NOT EXISTS (SELECT * FROM tblDeal D2 WHERE D2.PropertyUC_FK = P.PropertyUC AND D2.DealUC IN (SELECT DealUC FROM #d)))
ORDER BY V.PropertyFileAsName
GO

CREATE PROCEDURE usp_Crystal_PropertyData_ResidentialList
	@ABookUCs varchar(1000) = '',
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@IncludeRentRollUnits bit = 1
AS
EXEC usp_Crystal_PropertyData_ResidentialList_Teams @TeamString = '0', @ABookUCs = @ABookUCs, @UserIDs = @UserIDs, @CanView = @CanView,
	@CanApprove = @CanApprove, @StatusCodeString = @StatusCodeString, @StatusCodeChangedToString = @StatusCodeChangedToString,
	@StatusFromDate = @StatusFromDate, @StatusToDate = @StatusToDate, @CurrentStatusFromDate = @CurrentStatusFromDate,
	@CurrentStatusToDate = @CurrentStatusToDate, @ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact,
	@SelectedSalespeople = @SelectedSalespeople, @AllSalespeopleSelected = @AllSalespeopleSelected, @PropHouseTypes = @PropHouseTypes,
	@Cities = @Cities, @States = @States, @IncludeRentRollUnits = @IncludeRentRollUnits
GO

CREATE PROCEDURE usp_Crystal_PropertyData_ResidentialListShort_Teams
	@TeamString varchar(4000) = '0',
	@ABookUCs varchar(1000) = '',
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@IncludeRentRollUnits bit = 1
AS
EXEC usp_Crystal_PropertyData_ResidentialList_Teams @TeamString = @TeamString, @ABookUCs = @ABookUCs, @UserIDs = @UserIDs,
	@CanView = @CanView, @CanApprove = @CanApprove, @StatusCodeString = @StatusCodeString,
	@StatusCodeChangedToString = @StatusCodeChangedToString, @StatusFromDate = @StatusFromDate, @StatusToDate = @StatusToDate,
	@CurrentStatusFromDate = @CurrentStatusFromDate, @CurrentStatusToDate = @CurrentStatusToDate,
	@ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact, @SelectedSalespeople = @SelectedSalespeople,
	@AllSalespeopleSelected = @AllSalespeopleSelected, @PropHouseTypes = @PropHouseTypes, @Cities = @Cities, @States = @States,
	@IncludeRentRollUnits = @IncludeRentRollUnits
GO

CREATE PROCEDURE usp_Crystal_PropertyData_ResidentialListShort
	@ABookUCs varchar(1000) = '',
	@UserIDs varchar(4000) = '',
	@CanView bit = 1,
	@CanApprove bit = 1,
	@StatusCodeString varchar(200) = '',
	@StatusCodeChangedToString varchar(200) = '',
	@StatusFromDate smalldatetime = NULL,
	@StatusToDate smalldatetime = NULL,
	@CurrentStatusFromDate smalldatetime = NULL,
	@CurrentStatusToDate smalldatetime = NULL,
	@ClassificationString varchar(4000) = '',
	@SelectedMainContact varchar(4000) = '',
	@SelectedSalespeople varchar(4000) = '',
	@AllSalespeopleSelected bit = 1,
	@PropHouseTypes varchar(4000) = '',
	@Cities varchar(4000) = '',
	@States varchar(2000) = '',
	@IncludeRentRollUnits bit = 1
AS
EXEC usp_Crystal_PropertyData_ResidentialList_Teams @TeamString = '0', @ABookUCs = @ABookUCs, @UserIDs = @UserIDs, @CanView = @CanView,
	@CanApprove = @CanApprove, @StatusCodeString = @StatusCodeString, @StatusCodeChangedToString = @StatusCodeChangedToString,
	@StatusFromDate = @StatusFromDate, @StatusToDate = @StatusToDate, @CurrentStatusFromDate = @CurrentStatusFromDate,
	@CurrentStatusToDate = @CurrentStatusToDate, @ClassificationString = @ClassificationString, @SelectedMainContact = @SelectedMainContact,
	@SelectedSalespeople = @SelectedSalespeople, @AllSalespeopleSelected = @AllSalespeopleSelected, @PropHouseTypes = @PropHouseTypes,
	@Cities = @Cities, @States = @States, @IncludeRentRollUnits = @IncludeRentRollUnits
GO

-- The property snapshot (renamed Crystal_PropertyData_Residential by its caller): the property's row of
-- vw_Crystal_PropertyData; LogoUC is set by the caller.
CREATE PROCEDURE usp_Crystal_PropertyData_Residential
	@propID int
AS
SELECT V.*, CAST(NULL AS int) AS LogoUC FROM vw_Crystal_PropertyData V WHERE V.PropertyUC = @propID
GO

-- The photos chosen for the snapshot, in the order chosen: the documents of the property with those codes; the
-- caller reads the path (first column) and where it lies.
CREATE PROCEDURE usp_Crystal_PropertyData_Photos
	@photo1 int = 0,
	@photo2 int = 0,
	@photo3 int = 0,
	@photo4 int = 0,
	@propertyUC int
AS
SELECT DocumentPath, DocumentIsLinkToComputer, DocumentLocationChosenByUser, DocumentUC, DocumentDescription, DocumentRecordUC_FK AS PropertyUC
FROM tblDocuments
WHERE DocumentRecordUC_FK = @propertyUC AND ISNULL(DocumentDeleted, 0) = 0 AND DocumentUC IN (@photo1, @photo2, @photo3, @photo4)
ORDER BY CASE DocumentUC WHEN @photo1 THEN 1 WHEN @photo2 THEN 2 WHEN @photo3 THEN 3 ELSE 4 END
GO

-- The rent roll of a property (renamed Crystal_RentRoll by its caller; dsGeneralReports.Crystal_RentRoll, its
-- figures as text). @userIDs and @UserIsSalesperson are taken and do not filter.
CREATE PROCEDURE usp_Crystal_RentRoll
	@propertyID int,
	@userIDs char(4) = NULL,
	@UserIsSalesperson bit = 0
AS
SELECT R.RentRollPercentOfSqFt, P.PropertyNumberResidentialUnits AS NumApt, P.PropertyNumberCommercialUnits AS NumCom,
	P.PropertyFileAsName AS PropertyFileASName, P.PropertyFileAsName AS ParentProperty, CAST(NULL AS varchar(100)) AS ChildProperty,
	RTRIM(R.RentRollTenantName) AS RentRollTenantName, RTRIM(R.RentRollUnitNumber) AS RentRollUnitNumber,
	CONVERT(varchar(10), R.RentRollStartDate, 101) AS RentRollStartDate, CONVERT(varchar(10), R.RentRollEndDate, 101) AS RentRollEndDate,
	CAST(R.RentRollMonthlyRent AS varchar(30)) AS RentRollMonthlyRent, CAST(R.RentRollAnnualRent AS varchar(30)) AS RentRollAnnualRent,
	CAST(R.RentRollAnnualRentPSF AS varchar(30)) AS RentRollAnnualRentPSF, CAST(R.RentRollSqFeet AS varchar(20)) AS RentRollSqFeet,
	CAST(R.RentRollBedrooms AS varchar(20)) AS RentRollBedrooms, CAST(R.RentRollBathrooms AS varchar(20)) AS RentRollBathrooms,
	CAST(R.RentRollRooms AS varchar(20)) AS RentRollRooms, PC.PropertyClassificationType AS ParentPropertyClassification,
	CAST(NULL AS varchar(255)) AS ChildPropertyClassification, CT.PropClassTypeName,
	CAST(LTRIM(ISNULL(P.PropertyStreetNumber, '') + ' ' + ISNULL(P.PropertyStreetName, '')) AS varchar(255)) AS PropertyAddress,
	CAST(ISNULL(P.PropertyCity, '') + ', ' + ISNULL(P.PropertyState, '') + ' ' + ISNULL(P.PropertyZip, '') AS varchar(255)) AS PropertyCityStateZip,
	CAST(P.PropertyClassificationUC_FK AS varchar(20)) AS PropertyClassificationUC_FK
FROM tblRentRoll R
INNER JOIN tblProperty P ON P.PropertyUC = R.RentRollPropertyUC_FK
LEFT JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = P.PropertyClassificationUC_FK
LEFT JOIN tblPropertyClassType CT ON CT.PropClassTypeUC = PC.PropertyClassTypeUC_FK
WHERE R.RentRollPropertyUC_FK = @propertyID
ORDER BY R.RentRollUnitNumber
GO

-- The transaction snapshot of one deal (renamed Crystal_TransactionData by its caller; dsTransactions): the deal, its
-- brokerage, financing or leasing row with the selected bid, quote or offer, its property, contacts and salespeople.
-- @userIDs and @UserIsSalesperson are taken and do not filter.
CREATE PROCEDURE usp_Crystal_TransactionData
	@dealID int,
	@userIDs char(4) = NULL,
	@UserIsSalesperson bit = 0
AS
SET NOCOUNT ON
DECLARE @names varchar(2000), @others varchar(2000), @name varchar(255)
DECLARE sp CURSOR LOCAL FOR SELECT A.ABookFileAs FROM tblDealRelatedSalespeople SP
	INNER JOIN tblAddressBook A ON A.ABookUniqueCode = SP.DealRelatedSalespeopleABookUniqueCode_FK
	WHERE SP.DealRelatedSalespeopleDealUC_FK = @dealID AND ISNULL(SP.DealRelatedSalespeopleUserIsOnlyWatcher, 0) = 0 ORDER BY A.ABookFileAs
OPEN sp
FETCH NEXT FROM sp INTO @name
WHILE @@FETCH_STATUS = 0
BEGIN
	SET @names = ISNULL(@names + ', ', '') + ISNULL(@name, '')
	FETCH NEXT FROM sp INTO @name
END
CLOSE sp
DEALLOCATE sp
DECLARE rc CURSOR LOCAL FOR SELECT A.ABookFileAs FROM tblDealRelatedContacts C
	INNER JOIN tblAddressBook A ON A.ABookUniqueCode = C.DealRelatedContactsABookUC_FK
	WHERE C.DealRelatedContactsDealUC_FK = @dealID AND ISNULL(C.DealRelatedContactsIsMain, 0) = 0 ORDER BY A.ABookFileAs
OPEN rc
FETCH NEXT FROM rc INTO @name
WHILE @@FETCH_STATUS = 0
BEGIN
	SET @others = ISNULL(@others + ', ', '') + ISNULL(@name, '')
	FETCH NEXT FROM rc INTO @name
END
CLOSE rc
DEALLOCATE rc
SELECT D.DealUC, D.PropertyUC_FK, D.FileNumber, D.DealType_FK, D.Deleted, D.DealName, D.IsPrivate,
	CAST(D.DealType_FK AS varchar(10)) AS DealTypeUC, D.DealUC AS DealUC_FK,
	CAST(COALESCE(DF.DealFinancingUC, DB.DealBrokerageUC, DL.DealLeasingUC) AS int) AS SpecificDealUC,
	CAST(COALESCE(Q.DealFinancingQuoteUC, BB.DealBrokerageBidUC, LO.DealLeasingOfferUC) AS int) AS QuoteBidOfferUC,
	DB.DealBrokerageExclusiveBroker, DB.DealBrokerageAskingPrice, S.StatusCode, S.StatusUC, S.StatusDescription, DF.DealFinancingLoanAmount,
	Q.DealFinancingQuoteAmountRequested, Q.DealFinancingQuoteReceivedQuote, DL.DealLeasingAvailability, DL.DealLeasingUnitNumber,
	DL.DealLeasingPriceMonthly, DL.DealLeasingPriceAnnual, DL.DealLeasingPricePSF, DL.DealLeasingSQFeet, DL.DealLeasingDirectOrBrokerage,
	LO.DealLeasingOfferStartDate, LO.DealLeasingOfferEndDate, LO.DealLeasingOfferSqFeet, LO.DealLeasingOfferPriceMonthly,
	LO.DealLeasingOfferAnnual, LO.DealLeasingOfferAnnualPSF, LO.DealLeasingOfferDate, LO.DealLeasingOfferAnnualEscalation,
	LO.DealLeasingOfferAnnualEscalationPct, LO.DealLeasingOfferComments, LO.DealLeasingOfferDepositRequired,
	LO.DealLeasingOfferLandlordLastPrice, LO.DealLeasingOfferLandlordLastPriceDate, LO.DealLeasingOfferTenantLastPrice,
	LO.DealLeasingOfferTenantLastPriceDate, LO.DealLeasingOfferOwner, LO.DealLeasingOfferBroker, BB.DealBrokerageBidPrice,
	BB.DealBrokerageBidStatusUC_FK, BB.DealBrokerageBidDate, BB.DealBrokerageBidFees, BB.DealBrokerageBidComments,
	BB.DealBrokerageBidDepositRequired, BB.DealBrokerageBidDueDiligencePeriod, BB.DealBrokerageBidSellerLastPrice,
	BB.DealBrokerageBidSellerLastPriceDate, BB.DealBrokerageBidBuyerLastPrice, BB.DealBrokerageBidBuyerLastPriceDate,
	BB.DealBrokerageBidDeleted, BB.DealBrokerageBidInitialDeposit, BB.DealBrokerageBidSecondDeposit, BB.DealBrokerageBidClosingDate,
	BB.DealBrokerageBidMortgageContingency, BB.DealBrokerageBidClosingDays, ASI.AdditionalSaleInfoDateOnMarket,
	Q.DealFinancingQuoteDealFinancingUC_FK, Q.DealFinancingQuoteDateRequested, Q.DealFinancingQuoteDateReceived, Q.DealFinancingQuoteTerm,
	Q.DealFinancingQuoteAmort, Q.DealFinancingQuotePPP, Q.DealFinancingQuoteFees, Q.DealFinancingQuoteComments,
	Q.DealFinancingQuoteDateTimeEntered, Q.DealFinancingQuoteWhoEnteredUserLogin_FK, Q.DealFinancingQuoteFeePct,
	Q.DealFinancingQuoteInterestRate, Q.DealFinancingQuotePrepaymentAllowedPercent AS DealFinancingQuotePrePaymentAllowedPercent,
	Q.DealFinancingQuoteIndexed, Q.DealFinancingQuoteIndexRate, Q.DealFinancingQuoteSpreadRate, Q.DealFinancingQuoteIndexRateDate,
	Q.DealFinancingQuoteDeleted, Q.DealFinancingQuoteFloorRate, Q.DealFinancingQuoteCapRate, Q.DealFinancingQuoteLoanToValue,
	Q.DealFinancingQuotePrePaymentAllowedDollar,
	CAST(CASE WHEN COALESCE(Q.DealFinancingQuoteUC, BB.DealBrokerageBidUC, LO.DealLeasingOfferUC) IS NULL THEN 0 ELSE 1 END AS bit) AS Selected,
	LT.LoanTypeDescription, Q.DealFinancingQuoteTerm AS Term, DT.DealTypeUC AS DealTypeUC1, DT.DealTypeDescription,
	P.PropertyFileAsName AS PropertyFileASName, P.PropertyDescription,
	CAST(LTRIM(ISNULL(P.PropertyStreetNumber, '') + ' ' + ISNULL(P.PropertyStreetName, '')) AS varchar(255)) AS PropertyAddress,
	CAST(ISNULL(P.PropertyCity, '') + ', ' + ISNULL(P.PropertyState, '') + ' ' + ISNULL(P.PropertyZip, '') AS varchar(255)) AS PropertyCityStateZip,
	N.Neighborhood, P.PropertyBlock, P.PropertyLot, P.PropertyLocation, P.PropertyNumberTotalUnits, P.PropertyNumberFloors,
	P.PropertyBuildingSize, P.PropertyLotSize, PC.PropertyClassificationType, PC.PropertyClassTypeUC_FK, PC.PropertyClassificationIsResidential,
	PF.PropertyFinancialsROI_PurchasePrice, PF.PropertyFinancialsROI_ClosingCostDollars AS PropertyFinancialsROI_closingCostDollars,
	PF.PropertyFinancialsROI_LoanAmount, PF.PropertyFinancialsROI_NOI, PF.PropertyFinancialsROI_MonthlyPI, B.BoroughDescription,
	P.PropertyCounty, QS.StatusDescription AS quoteStatus, BS.StatusDescription AS bidStatus, MCA.ABookFileAs AS MainContact,
	@others AS OtherContacts, @names AS Salespersons,
	MC.DealRelatedContactsDescription AS MainContactDescription, S.StatusOrder,
	CAST(BK.PhoneBusiness1 AS varchar(50)) AS BankerPhone, Q.DealFinancingQuoteBankerName AS BankerName, Q.DealFinancingQuoteBankName AS BankName,
	BB.DealBrokerageBidBidder AS Bidder, BB.DealBrokerageBidBroker AS Broker, LO.DealLeasingOfferOnBehalfOf AS Tenant
FROM tblDeal D
INNER JOIN tblProperty P ON P.PropertyUC = D.PropertyUC_FK
LEFT JOIN tblDealTypes DT ON DT.DealTypeUC = D.DealType_FK
LEFT JOIN tblPropertyClassification PC ON PC.PropertyClassificationUC = P.PropertyClassificationUC_FK
LEFT JOIN tblNeighborhood N ON N.NeighborhoodUC = P.PropertyNeighborhoodUC_FK
LEFT JOIN tblBorough B ON B.BoroughCode = P.PropertyBoroughCode_FK
LEFT JOIN tblPropertyFinancials PF ON PF.PropertyFinancialsPropertyUC_FK = P.PropertyUC
LEFT JOIN tblDealFinancing DF ON DF.DealFinancingDealUC_FK = D.DealUC AND D.DealType_FK = 1
LEFT JOIN tblDealBrokerage DB ON DB.DealBrokerageDealUC_FK = D.DealUC AND D.DealType_FK = 2
LEFT JOIN tblDealLeasing DL ON DL.DealLeasingDealUC_FK = D.DealUC AND D.DealType_FK = 3
LEFT JOIN tblStatus S ON S.StatusUC = COALESCE(DF.DealFinancingStatusUC_FK, DB.DealBrokerageStatusUC_FK, DL.DealLeasingStatusUC_FK)
LEFT JOIN tblLoanTypes LT ON LT.LoanTypeUC = DF.DealFinancingLoanTypeUC_FK
LEFT JOIN tblDealFinancingQuote Q ON Q.DealFinancingQuoteDealFinancingUC_FK = DF.DealFinancingUC AND Q.DealFinancingQuoteSelected = 1
	AND ISNULL(Q.DealFinancingQuoteDeleted, 0) = 0
LEFT JOIN tblDealBrokerageBid BB ON BB.DealBrokerageBidDealBrokerageUC_FK = DB.DealBrokerageUC AND BB.DealBrokerageBidSelect = 1
	AND ISNULL(BB.DealBrokerageBidDeleted, 0) = 0
LEFT JOIN tblDealLeasingOffer LO ON LO.DealLeasingOfferDealLeasingUC_FK = DL.DealLeasingUC AND LO.DealLeasingOfferSelected = 1
	AND ISNULL(LO.DealLeasingOfferDeleted, 0) = 0
LEFT JOIN tblStatus QS ON QS.StatusUC = Q.DealFinancingQuoteStatusUC_FK
LEFT JOIN tblStatus BS ON BS.StatusUC = BB.DealBrokerageBidStatusUC_FK
LEFT JOIN tblAddressBook BK ON BK.ABookUniqueCode = Q.DealFinancingQuoteBankerUC_FK
LEFT JOIN tblAdditionalSaleInfo ASI ON ASI.AdditionalSaleInfoDealUC_FK = D.DealUC
LEFT JOIN tblDealRelatedContacts MC ON MC.DealRelatedContactsDealUC_FK = D.DealUC AND MC.DealRelatedContactsIsMain = 1
LEFT JOIN tblAddressBook MCA ON MCA.ABookUniqueCode = MC.DealRelatedContactsABookUC_FK
WHERE D.DealUC = @dealID
GO

-- Contact lists (dsGeneralReports.Crystal_GetContactsLong; the short list reads fewer of the columns and is the same
-- rows): the contacts of the chosen entry types (their own or one of tblABookEntryTypeDetail) and statuses, one row a
-- location. @ContactGroupToPrint 1: all contacts (the private ones of others only with @CanPrintOthersContacts), 2: those
-- the users @UserID own, 3: those the users @SelectedUsers own.
CREATE PROCEDURE usp_Crystal_GetContactsLong_Teams
	@TeamString varchar(4000) = '0',
	@ABookEntryTypeUC varchar(200) = '',
	@ABookStatusUC_FK varchar(200) = '',
	@SelectedUsers varchar(4000) = '',
	@ContactGroupToPrint int = 1,
	@CanPrintOthersContacts bit = 1,
	@UserID varchar(4000) = ''
AS
SET NOCOUNT ON
SET @TeamString = ISNULL(@TeamString, '0')
IF ISNULL(@ABookEntryTypeUC, '') = 'ALLSELECTED' SET @ABookEntryTypeUC = ''
IF ISNULL(@ABookStatusUC_FK, '') = 'ALLSELECTED' SET @ABookStatusUC_FK = ''
SET @UserID = ISNULL(@UserID, '')
SET @SelectedUsers = ISNULL(@SelectedUsers, '')
SELECT AB.ABookUniqueCode, AB.ABookSalutation, AB.ABookFirstName, AB.ABookMiddleName, AB.ABookLastName, AB.ABookSuffix, AB.ABookFileAs,
	AB.ABookCompanyName, AB.URL, AB.ABookCorpTitle, AB.Email1, AB.Email2, AB.Email3, AB.URL AS URL1, AB.PhoneBusiness1, AB.PhoneBusinessFax,
	AB.PhoneHome, AB.PhoneHome2, AB.PhoneHomeFax, AB.PhoneMobile, AB.PhoneOther, AB.PhonePrimary, AB.Email1 AS Email,
	CAST(COALESCE(AB.PhonePrimary, AB.PhoneBusiness1, AB.PhoneHome, AB.PhoneMobile) AS varchar(50)) AS FullPhoneNumber,
	CAST(ET.ABookEntryTypeDescription AS varchar(255)) AS ContactTypes, AB.ABookDeleted, AB.ABookStatusUC_FK, AB.ABookNotes,
	CAST(L.ABookLocationUC AS bigint) AS ABookLocationUC, L.ABookUniqueCode_FK, L.ABookLocationTypeUC_FK,
	CAST(LTRIM(ISNULL(L.ABookLocationAddress1, '') + ' ' + ISNULL(L.ABookLocationAddress2, '')) AS varchar(600)) AS FullAddress,
	L.ABookLocationCity, L.ABookLocationState, L.ABookLocationZipCode, L.ABookLocationDefault, S.StatusCode, S.StatusDescription,
	S.StatusType, AB.ABookCompanyEntityTollFreeNumber, MC.ABookFileAs AS MainContact, CAST(MC.PhoneBusiness1 AS varchar(50)) AS MainContactPhone,
	AB.ABookEntityTypeUC_FK
FROM tblAddressBook AB
LEFT JOIN tblABookLocation L ON L.ABookUniqueCode_FK = AB.ABookUniqueCode
LEFT JOIN tblABookEntryType ET ON ET.ABookEntryTypeUC = AB.ABookEntryTypeUC_FK
LEFT JOIN tblStatus S ON S.StatusUC = AB.ABookStatusUC_FK
LEFT JOIN tblAddressBook MC ON MC.ABookUniqueCode = AB.ABookMainContactUC_FK
WHERE ISNULL(AB.ABookDeleted, 0) = 0
	AND (ISNULL(@ABookEntryTypeUC, '') = '' OR CHARINDEX(',' + ISNULL(AB.ABookEntryTypeUC_FK, '') + ',', ',' + @ABookEntryTypeUC + ',') > 0
		OR EXISTS (SELECT * FROM tblABookEntryTypeDetail ED WHERE ED.ABookUniqueCode_FK = AB.ABookUniqueCode
			AND CHARINDEX(',' + ED.ABookEntryTypeUC_FK + ',', ',' + @ABookEntryTypeUC + ',') > 0))
	AND (ISNULL(@ABookStatusUC_FK, '') = '' OR CHARINDEX(',' + CAST(AB.ABookStatusUC_FK AS varchar(20)) + ',', ',' + @ABookStatusUC_FK + ',') > 0)
	AND ((ISNULL(@ContactGroupToPrint, 1) NOT IN (2, 3) AND (ISNULL(AB.ABookIsPrivate, 0) = 0 OR ISNULL(@CanPrintOthersContacts, 0) = 1
			OR EXISTS (SELECT * FROM tblABookRelatedUsers RU WHERE RU.ABookUC_FK = AB.ABookUniqueCode AND ISNULL(RU.Deleted, 0) = 0
				AND CHARINDEX(',' + RU.UserID_FK + ',', ',' + @UserID + ',') > 0)))
		OR (@ContactGroupToPrint = 2 AND EXISTS (SELECT * FROM tblABookRelatedUsers RU WHERE RU.ABookUC_FK = AB.ABookUniqueCode
			AND ISNULL(RU.Deleted, 0) = 0 AND CHARINDEX(',' + RU.UserID_FK + ',', ',' + @UserID + ',') > 0))
		OR (@ContactGroupToPrint = 3 AND EXISTS (SELECT * FROM tblABookRelatedUsers RU WHERE RU.ABookUC_FK = AB.ABookUniqueCode
			AND ISNULL(RU.Deleted, 0) = 0 AND CHARINDEX(',' + RU.UserID_FK + ',', ',' + @SelectedUsers + ',') > 0)
			AND (ISNULL(AB.ABookIsPrivate, 0) = 0 OR ISNULL(@CanPrintOthersContacts, 0) = 1)))
	AND (CHARINDEX(',0,', ',' + @TeamString + ',') > 0
		OR EXISTS (SELECT * FROM tblABookRelatedTeam RT WHERE RT.ABookUniqueCode_FK = AB.ABookUniqueCode
			AND CHARINDEX(',' + CAST(RT.TeamUC_FK AS varchar(20)) + ',', ',' + @TeamString + ',') > 0))
ORDER BY AB.ABookFileAs
GO

CREATE PROCEDURE usp_Crystal_GetContactsLong
	@ABookEntryTypeUC varchar(200) = '',
	@ABookStatusUC_FK varchar(200) = '',
	@SelectedUsers varchar(4000) = '',
	@ContactGroupToPrint int = 1,
	@CanPrintOthersContacts bit = 1,
	@UserID varchar(4000) = ''
AS
EXEC usp_Crystal_GetContactsLong_Teams @TeamString = '0', @ABookEntryTypeUC = @ABookEntryTypeUC, @ABookStatusUC_FK = @ABookStatusUC_FK,
	@SelectedUsers = @SelectedUsers, @ContactGroupToPrint = @ContactGroupToPrint, @CanPrintOthersContacts = @CanPrintOthersContacts,
	@UserID = @UserID
GO

CREATE PROCEDURE usp_Crystal_GetContactShort_Teams
	@TeamString varchar(4000) = '0',
	@ABookEntryTypeUC varchar(200) = '',
	@ABookStatusUC_FK varchar(200) = '',
	@SelectedUsers varchar(4000) = '',
	@ContactGroupToPrint int = 1,
	@CanPrintOthersContacts bit = 1,
	@UserID varchar(4000) = ''
AS
EXEC usp_Crystal_GetContactsLong_Teams @TeamString = @TeamString, @ABookEntryTypeUC = @ABookEntryTypeUC, @ABookStatusUC_FK = @ABookStatusUC_FK,
	@SelectedUsers = @SelectedUsers, @ContactGroupToPrint = @ContactGroupToPrint, @CanPrintOthersContacts = @CanPrintOthersContacts,
	@UserID = @UserID
GO

CREATE PROCEDURE usp_Crystal_GetContactShort
	@ABookEntryTypeUC varchar(200) = '',
	@ABookStatusUC_FK varchar(200) = '',
	@SelectedUsers varchar(4000) = '',
	@ContactGroupToPrint int = 1,
	@CanPrintOthersContacts bit = 1,
	@UserID varchar(4000) = ''
AS
EXEC usp_Crystal_GetContactsLong_Teams @TeamString = '0', @ABookEntryTypeUC = @ABookEntryTypeUC, @ABookStatusUC_FK = @ABookStatusUC_FK,
	@SelectedUsers = @SelectedUsers, @ContactGroupToPrint = @ContactGroupToPrint, @CanPrintOthersContacts = @CanPrintOthersContacts,
	@UserID = @UserID
GO

-- One contact's sheet (dsGeneralReports.Crystal_GetContactInfo): the contact with its default location, or any
-- location where none is the default.
CREATE PROCEDURE usp_Crystal_GetContactInfo
	@ABookUniqueCode int
AS
SELECT TOP 1 AB.ABookUniqueCode, CAST(L.ABookLocationUC AS bigint) AS ABookLocationUC, AB.ABookSalutation, AB.ABookFirstName,
	AB.ABookLastName, AB.ABookSuffix, AB.ABookFileAs, AB.ABookCompanyName, LT.ABookLocationTypeDescription, L.ABookLocationAddress1,
	L.ABookLocationAddress2, L.ABookLocationCity, L.ABookLocationState, L.ABookLocationZipCode, AB.ABookCorpTitle, AB.Email1, AB.Email2,
	AB.Email3, AB.URL, AB.PhoneAssistant, AB.PhoneBusiness1, AB.PhoneBusiness2, AB.PhoneBusinessFax, AB.PhoneCallback, AB.PhoneCar,
	AB.PhoneCompany, AB.PhoneHome, AB.PhoneHome2, AB.PhoneHomeFax, AB.PhoneISDN, AB.PhoneMobile, AB.PhoneOther, AB.PhoneOtherFax,
	AB.PhonePager, AB.PhonePrimary, AB.PhoneRadio, AB.PhoneTelex, AB.PhoneTTYTDD, AB.ABookNotes,
	CAST(LTRIM(ISNULL(L.ABookLocationAddress1, '') + ' ' + ISNULL(L.ABookLocationAddress2, '')) AS varchar(600)) AS FullAddress,
	CAST(ISNULL(L.ABookLocationCity, '') + ', ' + ISNULL(L.ABookLocationState, '') + ' ' + ISNULL(L.ABookLocationZipCode, '') AS varchar(200)) AS CityStateZip,
	AB.Email1 AS Email, CAST(ET.ABookEntryTypeDescription AS varchar(255)) AS ContactTypes
FROM tblAddressBook AB
LEFT JOIN tblABookLocation L ON L.ABookUniqueCode_FK = AB.ABookUniqueCode
LEFT JOIN tblABookLocationType LT ON LT.ABookLocationTypeUC = L.ABookLocationTypeUC_FK
LEFT JOIN tblABookEntryType ET ON ET.ABookEntryTypeUC = AB.ABookEntryTypeUC_FK
WHERE AB.ABookUniqueCode = @ABookUniqueCode
ORDER BY CASE WHEN L.ABookLocationDefault = 1 THEN 0 ELSE 1 END
GO
