-- The stored procedures of documents: document templates, the documents kept on a contact, property, deal or offer
-- (tblDocuments; one file linked to several records keeps one DocumentUC on several rows), the main and setup
-- document of a record, email templates, the list of action plan and deal schedule events that send an email or
-- create a document, notifications and notes. Each is written from its callers in 015 ZallaLix (SYSATRADocTemplate,
-- SYSATRADocuments, SYSATRAEmailTemplates, SYSATRAEmailDocProc, NotificationsDA), 012 SRBusinessLogic and 011
-- TalneVio: the parameters they pass, the columns they read. Keys are handed out by the program (GetNextUniqueCode)
-- and arrive as parameters. Table codes (FenriLio eTables): 1 contact, 2 property, 3 deal.

-- Document templates ---------------------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddDocTemplate
	@DocTemplateUC int,
	@DocTemplateCategoryUC_FK int,
	@DocTemplateTableUC_FK int,
	@DocTemplatePath varchar(500),
	@DocTemplateDescription varchar(300),
	@DocTemplateIsWebsite bit,
	@DocTemplateIsLinkToComputer bit,
	@DocTemplateIsMainCompanyDoc bit,
	@DocTemplateIsCreatable bit,
	@DocTemplateCreateDirectory varchar(300),
	@DocTemplateCreateFileName varchar(300),
	@DocTemplateCreateDescription varchar(300),
	@DocTemplateCreateAllowMoreThanOneCopy bit,
	@DocTemplateCreateWarnIfAlreadyOneCopy bit,
	@DocTemplateCreateUseCodes bit,
	@DocTemplateCreateNotesToUser varchar(500),
	@DocTemplateCreateMergedLabelDocument bit,
	@DocTemplateDeleted bit,
	@DocTemplateDateTimeEntered datetime,
	@DocTemplateWhoEnteredUserLogin_FK varchar(100),
	@DocTemplateDateTimeModified datetime,
	@DocTemplateWhoModifiedUserLogin_FK varchar(100),
	@DocTemplateSystemType_FK int
AS
SET NOCOUNT ON
INSERT INTO tblDocTemplates (DocTemplateUC, DocTemplateCategoryUC_FK, DocTemplateTableUC_FK, DocTemplatePath,
	DocTemplateDescription, DocTemplateIsWebsite, DocTemplateIsLinkToComputer, DocTemplateIsMainCompanyDoc,
	DocTemplateIsCreatable, DocTemplateCreateDirectory, DocTemplateCreateFileName, DocTemplateCreateDescription,
	DocTemplateCreateAllowMoreThanOneCopy, DocTemplateCreateWarnIfAlreadyOneCopy, DocTemplateCreateUseCodes,
	DocTemplateCreateNotesToUser, DocTemplateCreateMergedLabelDocument, DocTemplateDeleted, DocTemplateDateTimeEntered,
	DocTemplateWhoEnteredUserLogin_FK, DocTemplateDateTimeModified, DocTemplateWhoModifiedUserLogin_FK,
	DocTemplateSystemType_FK)
VALUES (@DocTemplateUC, @DocTemplateCategoryUC_FK, @DocTemplateTableUC_FK, @DocTemplatePath, @DocTemplateDescription,
	@DocTemplateIsWebsite, @DocTemplateIsLinkToComputer, @DocTemplateIsMainCompanyDoc, @DocTemplateIsCreatable,
	@DocTemplateCreateDirectory, @DocTemplateCreateFileName, @DocTemplateCreateDescription,
	@DocTemplateCreateAllowMoreThanOneCopy, @DocTemplateCreateWarnIfAlreadyOneCopy, @DocTemplateCreateUseCodes,
	@DocTemplateCreateNotesToUser, @DocTemplateCreateMergedLabelDocument, ISNULL(@DocTemplateDeleted, 0),
	ISNULL(@DocTemplateDateTimeEntered, GETDATE()), @DocTemplateWhoEnteredUserLogin_FK, @DocTemplateDateTimeModified,
	@DocTemplateWhoModifiedUserLogin_FK, @DocTemplateSystemType_FK)
INSERT INTO tblDocTemplateRelatedTeam (DocTemplateUC_FK, TeamUC_FK)
SELECT @DocTemplateUC, TempTeamUC FROM tblUserSecurity WHERE UserID = @DocTemplateWhoEnteredUserLogin_FK AND TempTeamUC > 0
GO

CREATE PROCEDURE usp_UpdateDocTemplate
	@DocTemplateUC int,
	@DocTemplateCategoryUC_FK int,
	@DocTemplateTableUC_FK int,
	@DocTemplatePath varchar(500),
	@DocTemplateDescription varchar(300),
	@DocTemplateIsWebsite bit,
	@DocTemplateIsLinkToComputer bit,
	@DocTemplateIsMainCompanyDoc bit,
	@DocTemplateIsCreatable bit,
	@DocTemplateCreateDirectory varchar(300),
	@DocTemplateCreateFileName varchar(300),
	@DocTemplateCreateDescription varchar(300),
	@DocTemplateCreateAllowMoreThanOneCopy bit,
	@DocTemplateCreateWarnIfAlreadyOneCopy bit,
	@DocTemplateCreateUseCodes bit,
	@DocTemplateCreateNotesToUser varchar(500),
	@DocTemplateCreateMergedLabelDocument bit,
	@DocTemplateDeleted bit,
	@DocTemplateDateTimeEntered datetime,
	@DocTemplateWhoEnteredUserLogin_FK varchar(100),
	@DocTemplateDateTimeModified datetime,
	@DocTemplateWhoModifiedUserLogin_FK varchar(100),
	@DocTemplateSystemType_FK int
AS
SET NOCOUNT ON
UPDATE tblDocTemplates SET
	DocTemplateCategoryUC_FK = @DocTemplateCategoryUC_FK,
	DocTemplateTableUC_FK = @DocTemplateTableUC_FK,
	DocTemplatePath = @DocTemplatePath,
	DocTemplateDescription = @DocTemplateDescription,
	DocTemplateIsWebsite = @DocTemplateIsWebsite,
	DocTemplateIsLinkToComputer = @DocTemplateIsLinkToComputer,
	DocTemplateIsMainCompanyDoc = @DocTemplateIsMainCompanyDoc,
	DocTemplateIsCreatable = @DocTemplateIsCreatable,
	DocTemplateCreateDirectory = @DocTemplateCreateDirectory,
	DocTemplateCreateFileName = @DocTemplateCreateFileName,
	DocTemplateCreateDescription = @DocTemplateCreateDescription,
	DocTemplateCreateAllowMoreThanOneCopy = @DocTemplateCreateAllowMoreThanOneCopy,
	DocTemplateCreateWarnIfAlreadyOneCopy = @DocTemplateCreateWarnIfAlreadyOneCopy,
	DocTemplateCreateUseCodes = @DocTemplateCreateUseCodes,
	DocTemplateCreateNotesToUser = @DocTemplateCreateNotesToUser,
	DocTemplateCreateMergedLabelDocument = @DocTemplateCreateMergedLabelDocument,
	DocTemplateDeleted = ISNULL(@DocTemplateDeleted, 0),
	DocTemplateDateTimeEntered = @DocTemplateDateTimeEntered,
	DocTemplateWhoEnteredUserLogin_FK = @DocTemplateWhoEnteredUserLogin_FK,
	DocTemplateDateTimeModified = ISNULL(@DocTemplateDateTimeModified, GETDATE()),
	DocTemplateWhoModifiedUserLogin_FK = @DocTemplateWhoModifiedUserLogin_FK,
	DocTemplateSystemType_FK = @DocTemplateSystemType_FK
WHERE DocTemplateUC = @DocTemplateUC
GO

CREATE PROCEDURE usp_GetDocTemplate
	@DocTemplateUC int
AS
SELECT * FROM tblDocTemplates WHERE DocTemplateUC = @DocTemplateUC
GO

-- Removes the template and its team links for good.
CREATE PROCEDURE usp_DeleteDocTemplate
	@DocTemplateUC int
AS
SET NOCOUNT ON
DELETE FROM tblDocTemplateRelatedTeam WHERE DocTemplateUC_FK = @DocTemplateUC
DELETE FROM tblDocTemplates WHERE DocTemplateUC = @DocTemplateUC
GO

-- Marks the template deleted; RecoverDocTemplate brings it back.
CREATE PROCEDURE usp_DeleteDocTemplateFake
	@DocTemplateUC int
AS
SET NOCOUNT ON
UPDATE tblDocTemplates SET DocTemplateDeleted = 1 WHERE DocTemplateUC = @DocTemplateUC
GO

CREATE PROCEDURE usp_RecoverDocTemplate
	@DocTemplateUC int
AS
SET NOCOUNT ON
UPDATE tblDocTemplates SET DocTemplateDeleted = 0 WHERE DocTemplateUC = @DocTemplateUC
GO

-- Documents ----------------------------------------------------------------------------------------------------

-- Adds a document row; with an existing DocumentUC it links the same file to one more record (once).
CREATE PROCEDURE usp_SaveDocument
	@DocumentUC int,
	@DocumentTableUC_FK int,
	@DocumentRecordUC_FK int,
	@DocumentType int,
	@DocumentPath nvarchar(500),
	@DocumentDescription nvarchar(300),
	@DocumentIsWebsite bit,
	@DocumentIsLinkToComputer bit,
	@DocumentLinkUC_FK int,
	@DocumentDeleted bit,
	@DocumentWhoEnteredUserLogin_FK nvarchar(100),
	@DocumentWhoModifiedUserLogin_FK nvarchar(100),
	@DocumentDocTemplateUC_FK int,
	@DocumentSystemType_FK int,
	@DocumentUseType_FK int,
	@DocumentLocationChosenByUser bit
AS
SET NOCOUNT ON
IF NOT EXISTS (SELECT * FROM tblDocuments WHERE DocumentUC = @DocumentUC AND DocumentTableUC_FK = @DocumentTableUC_FK
		AND DocumentRecordUC_FK = @DocumentRecordUC_FK)
INSERT INTO tblDocuments (DocumentUC, DocumentTableUC_FK, DocumentRecordUC_FK, DocumentType, DocumentPath,
	DocumentDescription, DocumentIsWebsite, DocumentIsLinkToComputer, DocumentLinkUC_FK, DocumentDeleted,
	DocumentWhoEnteredUserLogin_FK, DocumentDateTimeEntered, DocumentWhoModifiedUserLogin_FK, DocumentDocTemplateUC_FK,
	DocumentSystemType_FK, DocumentUseType_FK, DocumentLocationChosenByUser)
VALUES (@DocumentUC, @DocumentTableUC_FK, @DocumentRecordUC_FK, @DocumentType, @DocumentPath, @DocumentDescription,
	@DocumentIsWebsite, @DocumentIsLinkToComputer, @DocumentLinkUC_FK, ISNULL(@DocumentDeleted, 0),
	@DocumentWhoEnteredUserLogin_FK, CONVERT(varchar(30), GETDATE(), 120), @DocumentWhoModifiedUserLogin_FK,
	@DocumentDocTemplateUC_FK, @DocumentSystemType_FK, @DocumentUseType_FK, @DocumentLocationChosenByUser)
GO

-- The row of the document on that record; a document with no row on it is moved there.
CREATE PROCEDURE usp_UpdateDocument
	@DocumentUC int,
	@DocumentTableUC_FK int,
	@DocumentRecordUC_FK int,
	@DocumentType int,
	@DocumentPath nvarchar(500),
	@DocumentDescription nvarchar(300),
	@DocumentIsWebsite bit,
	@DocumentIsLinkToComputer bit,
	@DocumentLinkUC_FK int,
	@DocumentDeleted bit,
	@DocumentWhoModifiedUserLogin_FK nvarchar(100),
	@DocumentDocTemplateUC_FK int,
	@DocumentSystemType_FK int,
	@DocumentUseType_FK int,
	@DocumentLocationChosenByUser bit
AS
SET NOCOUNT ON
UPDATE tblDocuments SET
	DocumentTableUC_FK = @DocumentTableUC_FK,
	DocumentRecordUC_FK = @DocumentRecordUC_FK,
	DocumentType = @DocumentType,
	DocumentPath = @DocumentPath,
	DocumentDescription = @DocumentDescription,
	DocumentIsWebsite = @DocumentIsWebsite,
	DocumentIsLinkToComputer = @DocumentIsLinkToComputer,
	DocumentLinkUC_FK = @DocumentLinkUC_FK,
	DocumentDeleted = ISNULL(@DocumentDeleted, 0),
	DocumentWhoModifiedUserLogin_FK = @DocumentWhoModifiedUserLogin_FK,
	DocumentDateTimeModified = CONVERT(varchar(30), GETDATE(), 120),
	DocumentDocTemplateUC_FK = @DocumentDocTemplateUC_FK,
	DocumentSystemType_FK = @DocumentSystemType_FK,
	DocumentUseType_FK = @DocumentUseType_FK,
	DocumentLocationChosenByUser = @DocumentLocationChosenByUser
WHERE DocumentUC = @DocumentUC
	AND ((DocumentTableUC_FK = @DocumentTableUC_FK AND DocumentRecordUC_FK = @DocumentRecordUC_FK)
		OR NOT EXISTS (SELECT * FROM tblDocuments X WHERE X.DocumentUC = @DocumentUC
			AND X.DocumentTableUC_FK = @DocumentTableUC_FK AND X.DocumentRecordUC_FK = @DocumentRecordUC_FK))
GO

CREATE PROCEDURE usp_DeleteDocument
	@DocumentUC int
AS
SET NOCOUNT ON
DELETE FROM tblDocuments WHERE DocumentUC = @DocumentUC
GO

-- The documents list (TalneVioDataSet's usp_GetDocuments; by @DocumentUC one document, by @DocumentUCList, a comma
-- list of codes, the documents to attach to an email): the document with the name of what it is kept on
-- (DocumentRelatedItem) and its file extension (DocExt). Deleted documents never. Contact documents only with
-- @HasContactRight, property documents only with @HasPropertyRight; without @CanApprove a document on an unapproved
-- deal only when one of @ABookUCs is its salesperson. The name and description filters match parts of the
-- contact's name (contact documents), the property's name (property documents) and the description; blank
-- or NULL ones do not filter.
-- @TeamString: the teams of the contact, property or deal; 0 lets all through. @UserIDs is taken and does not filter.
CREATE PROCEDURE usp_GetDocuments
	@DocumentUC int = 0,
	@UserIDs nvarchar(1000) = '',
	@DocumentUCList nvarchar(255) = '',
	@ABookUCs nvarchar(1000) = '',
	@HasContactRight bit = 1,
	@HasPropertyRight bit = 1,
	@CanApprove bit = 1,
	@PropertyName nvarchar(255) = NULL,
	@ContactName nvarchar(255) = NULL,
	@DocumentDescription nvarchar(255) = NULL,
	@TeamString nvarchar(4000) = '0'
AS
SET NOCOUNT ON
SET @ABookUCs = ISNULL(@ABookUCs, '')
SET @TeamString = ISNULL(@TeamString, '0')
SET @DocumentUCList = ISNULL(@DocumentUCList, '')
SELECT D.*,
	dbo.udf_GetDocumentRelation(D.DocumentRecordUC_FK, D.DocumentTableUC_FK) AS DocumentRelatedItem,
	dbo.udf_GetFilePathExtension(D.DocumentPath) AS DocExt
FROM tblDocuments D
	LEFT JOIN tblAddressBook AB ON D.DocumentTableUC_FK = 1 AND AB.ABookUniqueCode = D.DocumentRecordUC_FK
	LEFT JOIN tblProperty P ON D.DocumentTableUC_FK = 2 AND P.PropertyUC = D.DocumentRecordUC_FK
	LEFT JOIN tblDeal DL ON D.DocumentTableUC_FK = 3 AND DL.DealUC = D.DocumentRecordUC_FK
WHERE ISNULL(D.DocumentDeleted, 0) = 0
	AND (ISNULL(@DocumentUC, 0) = 0 OR D.DocumentUC = @DocumentUC)
	AND (@DocumentUCList = '' OR CHARINDEX(',' + CAST(D.DocumentUC AS varchar(20)) + ',', ',' + @DocumentUCList + ',') > 0)
	AND (D.DocumentTableUC_FK <> 1 OR ISNULL(@HasContactRight, 0) = 1)
	AND (D.DocumentTableUC_FK <> 2 OR ISNULL(@HasPropertyRight, 0) = 1)
	AND (D.DocumentTableUC_FK <> 3 OR ISNULL(@CanApprove, 0) = 1 OR ISNULL(DL.ApprovalStatus, 3) = 3
		OR EXISTS (SELECT * FROM tblDealRelatedSalespeople DS WHERE DS.DealRelatedSalespeopleDealUC_FK = DL.DealUC
			AND CHARINDEX(',' + CAST(DS.DealRelatedSalespeopleABookUniqueCode_FK AS varchar(20)) + ',', ',' + @ABookUCs + ',') > 0))
	AND (ISNULL(@PropertyName, '') = '' OR (D.DocumentTableUC_FK = 2 AND P.PropertyFileAsName LIKE '%' + @PropertyName + '%'))
	AND (ISNULL(@ContactName, '') = '' OR (D.DocumentTableUC_FK = 1 AND AB.ABookFileAs LIKE '%' + @ContactName + '%'))
	AND (ISNULL(@DocumentDescription, '') = '' OR D.DocumentDescription LIKE '%' + @DocumentDescription + '%')
	AND (CHARINDEX(',0,', ',' + @TeamString + ',') > 0
		OR (D.DocumentTableUC_FK = 1 AND EXISTS (SELECT * FROM tblABookRelatedTeam T WHERE T.ABookUniqueCode_FK = D.DocumentRecordUC_FK
			AND CHARINDEX(',' + CAST(T.TeamUC_FK AS varchar(20)) + ',', ',' + @TeamString + ',') > 0))
		OR (D.DocumentTableUC_FK = 2 AND EXISTS (SELECT * FROM tblPropertyRelatedTeam T WHERE T.PropertyUC_FK = D.DocumentRecordUC_FK
			AND CHARINDEX(',' + CAST(T.TeamUC_FK AS varchar(20)) + ',', ',' + @TeamString + ',') > 0))
		OR (D.DocumentTableUC_FK = 3 AND EXISTS (SELECT * FROM tblDealRelatedTeam T WHERE T.DealUC_FK = D.DocumentRecordUC_FK
			AND CHARINDEX(',' + CAST(T.TeamUC_FK AS varchar(20)) + ',', ',' + @TeamString + ',') > 0)))
ORDER BY D.DocumentDescription, D.DocumentUC
GO

-- The documents kept on one record.
CREATE PROCEDURE usp_GetDocumentsOnTableAndRecord
	@TableUC int,
	@RecordUC int
AS
SELECT * FROM tblDocuments
WHERE DocumentTableUC_FK = @TableUC AND DocumentRecordUC_FK = @RecordUC AND ISNULL(DocumentDeleted, 0) = 0
ORDER BY DocumentDescription, DocumentUC
GO

-- A record has one main document: the others on the same record stop being main.
CREATE PROCEDURE usp_SetDocumentAsMain
	@DocumentUC int
AS
SET NOCOUNT ON
UPDATE tblDocuments SET DocumentIsMain = 0
WHERE EXISTS (SELECT * FROM tblDocuments M WHERE M.DocumentUC = @DocumentUC
	AND M.DocumentTableUC_FK = tblDocuments.DocumentTableUC_FK AND M.DocumentRecordUC_FK = tblDocuments.DocumentRecordUC_FK)
UPDATE tblDocuments SET DocumentIsMain = 1 WHERE DocumentUC = @DocumentUC
GO

CREATE PROCEDURE usp_SetDocumentAsNotMain
	@DocumentUC int
AS
SET NOCOUNT ON
UPDATE tblDocuments SET DocumentIsMain = 0 WHERE DocumentUC = @DocumentUC
GO

-- A deal or property has one setup document: the others on the same record stop being it.
CREATE PROCEDURE usp_SetDocumentAsSetup
	@DocumentUC int,
	@DocumentTableUC_FK int,
	@DocumentRecordUC_FK int
AS
SET NOCOUNT ON
UPDATE tblDocuments SET DocumentIsSetup = 0
WHERE DocumentTableUC_FK = @DocumentTableUC_FK AND DocumentRecordUC_FK = @DocumentRecordUC_FK
UPDATE tblDocuments SET DocumentIsSetup = 1
WHERE DocumentUC = @DocumentUC AND DocumentTableUC_FK = @DocumentTableUC_FK AND DocumentRecordUC_FK = @DocumentRecordUC_FK
GO

CREATE PROCEDURE usp_SetDocumentAsNotSetup
	@DocumentUC int
AS
SET NOCOUNT ON
UPDATE tblDocuments SET DocumentIsSetup = 0 WHERE DocumentUC = @DocumentUC
GO

-- The setup document of a deal, else of its property (the caller reads DocumentUC of the first row).
CREATE PROCEDURE usp_GetSetupDocsByDeal
	@dealuc int,
	@propuc int
AS
SELECT DocumentUC, DocumentTableUC_FK, DocumentRecordUC_FK, DocumentPath, DocumentDescription
FROM tblDocuments
WHERE DocumentIsSetup = 1 AND ISNULL(DocumentDeleted, 0) = 0
	AND ((DocumentTableUC_FK = 3 AND DocumentRecordUC_FK = @dealuc) OR (DocumentTableUC_FK = 2 AND DocumentRecordUC_FK = @propuc))
ORDER BY CASE WHEN DocumentTableUC_FK = 3 THEN 0 ELSE 1 END, DocumentUC
GO

-- The copy number a new file of this basic name gets: one more than the documents already named so.
CREATE PROCEDURE usp_GetNextCopyNum
	@DocumentName nvarchar(100)
AS
SELECT COUNT(*) + 1 AS CopyNum FROM tblDocuments
WHERE DocumentName = @DocumentName OR DocumentPath LIKE @DocumentName + '%'
GO

-- The action plan (contacts, type 0) and deal schedule (types 1 financing, 2 brokerage, 3 leasing) events of the
-- user that send an email or create a document. The caller reads the columns by position: 0 the tick box, 1 the
-- event's code, 2 its type, 3 the contact or specific deal, 5 the event, 8 the contact, 9 completed, 10 the
-- template. @DocType: Documents or Emails, anything else both; completed: done ones; current: open ones dated today
-- or later (or undated); overdue: open ones dated before today. Each part filters itself, so that the columns keep
-- the first part's types (the tick box a bit the caller compares with True).
CREATE PROCEDURE usp_GetEmailDocList
	@UserID varchar(100),
	@OnlyCompleted bit,
	@OnlyCurrent bit,
	@OnlyOverdue bit,
	@DocType varchar(50)
AS
SET NOCOUNT ON
DECLARE @Today datetime
SET @Today = CONVERT(datetime, CONVERT(varchar(10), GETDATE(), 101), 101)
SELECT CAST(0 AS bit) AS [Select], AP.ABookActionPlanUC AS Hidden_UC, 0 AS Hidden_Type,
	AP.ABookActionPlanABookUC_FK AS Hidden_RecordUC, AP.ABookActionPlanDate AS [Date], AP.ABookActionPlanEvent AS [Event],
	AP.ABookActionPlanEMailDocName AS [Document], A.ABookFileAs AS Contact, AP.ABookActionPlanABookUC_FK AS Hidden_ContactUC,
	CAST(ISNULL(AP.ABookActionPlanCompleted, 0) AS bit) AS Completed, AP.ABookActionPlanEMailDocUC_FK AS Hidden_TemplateUC,
	CAST(NULL AS varchar(100)) AS [Deal Name], AP.ABookActionPlanWhoEnteredUserLogin_FK AS WhoEntered
FROM tblABookActionPlan AP
	LEFT JOIN tblAddressBook A ON A.ABookUniqueCode = AP.ABookActionPlanABookUC_FK
WHERE AP.ABookActionPlanEvent IN ('Send Email', 'Create Document')
	AND (ISNULL(@UserID, '') = '' OR AP.ABookActionPlanWhoEnteredUserLogin_FK = @UserID)
	AND (ISNULL(@DocType, '') NOT IN ('Documents', 'Emails')
		OR (@DocType = 'Documents' AND AP.ABookActionPlanEvent = 'Create Document') OR (@DocType = 'Emails' AND AP.ABookActionPlanEvent = 'Send Email'))
	AND (@OnlyCompleted = 0 OR ISNULL(AP.ABookActionPlanCompleted, 0) = 1)
	AND (@OnlyCurrent = 0 OR (ISNULL(AP.ABookActionPlanCompleted, 0) = 0 AND (AP.ABookActionPlanDate IS NULL OR AP.ABookActionPlanDate >= @Today)))
	AND (@OnlyOverdue = 0 OR (ISNULL(AP.ABookActionPlanCompleted, 0) = 0 AND AP.ABookActionPlanDate < @Today))
UNION ALL
SELECT CAST(0 AS bit), PS.DealProcScheduleUC, PS.DealProcScheduleDealTypeUC_FK, PS.DealProcScheduleRecordUC_FK,
	PS.DealProcScheduleDate, PS.DealProcScheduleEvent, PS.DealProcScheduleEMailDocName, A.ABookFileAs,
	PS.DealProcScheduleContactUC_FK, CAST(ISNULL(PS.DealProcScheduleCompleted, 0) AS bit), PS.DealProcScheduleEMailDocUC_FK,
	D.DealName, PS.DealProcScheduleWhoEnteredUserLogin_FK
FROM tblDealProcSchedule PS
	LEFT JOIN tblAddressBook A ON A.ABookUniqueCode = PS.DealProcScheduleContactUC_FK
	LEFT JOIN tblDealFinancing DF ON PS.DealProcScheduleDealTypeUC_FK = 1 AND DF.DealFinancingUC = PS.DealProcScheduleRecordUC_FK
	LEFT JOIN tblDealBrokerage DB ON PS.DealProcScheduleDealTypeUC_FK = 2 AND DB.DealBrokerageUC = PS.DealProcScheduleRecordUC_FK
	LEFT JOIN tblDealLeasing DLS ON PS.DealProcScheduleDealTypeUC_FK = 3 AND DLS.DealLeasingUC = PS.DealProcScheduleRecordUC_FK
	LEFT JOIN tblDeal D ON D.DealUC = COALESCE(DF.DealFinancingDealUC_FK, DB.DealBrokerageDealUC_FK, DLS.DealLeasingDealUC_FK)
WHERE PS.DealProcScheduleEvent IN ('Send Email', 'Create Document')
	AND (ISNULL(@UserID, '') = '' OR PS.DealProcScheduleWhoEnteredUserLogin_FK = @UserID)
	AND (ISNULL(@DocType, '') NOT IN ('Documents', 'Emails')
		OR (@DocType = 'Documents' AND PS.DealProcScheduleEvent = 'Create Document') OR (@DocType = 'Emails' AND PS.DealProcScheduleEvent = 'Send Email'))
	AND (@OnlyCompleted = 0 OR ISNULL(PS.DealProcScheduleCompleted, 0) = 1)
	AND (@OnlyCurrent = 0 OR (ISNULL(PS.DealProcScheduleCompleted, 0) = 0 AND (PS.DealProcScheduleDate IS NULL OR PS.DealProcScheduleDate >= @Today)))
	AND (@OnlyOverdue = 0 OR (ISNULL(PS.DealProcScheduleCompleted, 0) = 0 AND PS.DealProcScheduleDate < @Today))
ORDER BY [Date], Hidden_UC
GO

-- Email templates -----------------------------------------------------------------------------------------------

CREATE PROCEDURE usp_AddEmailTemplate
	@EmailTemplateUC int,
	@EmailTemplateTableUC_FK int,
	@EmailTemplateDescription varchar(300),
	@EmailTemplateUseCodes bit,
	@EmailTemplateIsDeleted bit,
	@EmailTemplateWhoEntered varchar(100),
	@EmailTemplateSubject varchar(500),
	@EmailTemplateMessage ntext
AS
SET NOCOUNT ON
INSERT INTO tblEmailTemplates (EmailTemplateUC, EmailTemplateTableUC_FK, EmailTemplateDescription, EmailTemplateUseCodes,
	EmailTemplateIsDeleted, EmailTemplateWhoEntered, EmailTemplateWhoEnteredUserLoginID_FK, EmailTemplateDateTimeEntered,
	EmailTemplateSubject, EmailTemplateMessage)
VALUES (@EmailTemplateUC, @EmailTemplateTableUC_FK, @EmailTemplateDescription, ISNULL(@EmailTemplateUseCodes, 0),
	ISNULL(@EmailTemplateIsDeleted, 0), @EmailTemplateWhoEntered, @EmailTemplateWhoEntered,
	CONVERT(varchar(30), GETDATE(), 120), @EmailTemplateSubject, @EmailTemplateMessage)
INSERT INTO tblEmailTemplateRelatedTeam (EmailTemplateUC_FK, TeamUC_FK)
SELECT @EmailTemplateUC, TempTeamUC FROM tblUserSecurity WHERE UserID = @EmailTemplateWhoEntered AND TempTeamUC > 0
GO

CREATE PROCEDURE usp_UpdateEmailTemplate
	@EmailTemplateUC int,
	@EmailTemplateTableUC_FK int,
	@EmailTemplateDescription varchar(300),
	@EmailTemplateUseCodes bit,
	@EmailTemplateIsDeleted bit,
	@EmailTemplateWhoModified varchar(100),
	@EmailTemplateSubject varchar(500),
	@EmailTemplateMessage ntext
AS
SET NOCOUNT ON
UPDATE tblEmailTemplates SET
	EmailTemplateTableUC_FK = @EmailTemplateTableUC_FK,
	EmailTemplateDescription = @EmailTemplateDescription,
	EmailTemplateUseCodes = ISNULL(@EmailTemplateUseCodes, 0),
	EmailTemplateIsDeleted = ISNULL(@EmailTemplateIsDeleted, 0),
	EmailTemplateWhoModified = @EmailTemplateWhoModified,
	EmailTemplateWhoModifiedUserLoginID_FK = @EmailTemplateWhoModified,
	EmailTemplateDateTimeModified = CONVERT(varchar(30), GETDATE(), 120),
	EmailTemplateSubject = @EmailTemplateSubject,
	EmailTemplateMessage = @EmailTemplateMessage
WHERE EmailTemplateUC = @EmailTemplateUC
GO

-- Table, use-codes and deleted come back as 0 when unset (the caller reads them without a null check).
CREATE PROCEDURE usp_GetEmailTemplate
	@EmailTemplateUC int
AS
SELECT EmailTemplateUC, ISNULL(EmailTemplateTableUC_FK, 0) AS EmailTemplateTableUC_FK, EmailTemplateDescription,
	ISNULL(EmailTemplateUseCodes, 0) AS EmailTemplateUseCodes, ISNULL(EmailTemplateIsDeleted, 0) AS EmailTemplateIsDeleted,
	EmailTemplateDateTimeEntered, EmailTemplateDateTimeModified, EmailTemplateWhoEnteredUserLoginID_FK,
	EmailTemplateWhoModifiedUserLoginID_FK, EmailTemplateSubject, EmailTemplateMessage
FROM tblEmailTemplates
WHERE EmailTemplateUC = @EmailTemplateUC
GO

-- Notifications: a message to a contact (the receiver) about a record, shown from its due date on --------------

-- Writes a new notification, or the stored one with the same code.
CREATE PROCEDURE usp_AddNotification
	@NotificationUC int,
	@NotificationSenderABookUC_FK int,
	@NotificationReceiverABookUC_FK int,
	@NotificationTypeUC_FK int,
	@NotificationDueDate datetime,
	@NotificationTableUC_FK int,
	@NotificationRecordUC_FK int,
	@NotificationDateTimeEntered datetime,
	@NotificationNotes nvarchar(4000)
AS
SET NOCOUNT ON
IF EXISTS (SELECT * FROM tblNotifications WHERE NotificationUC = @NotificationUC)
	UPDATE tblNotifications SET
		NotificationSenderABookUC_FK = @NotificationSenderABookUC_FK,
		NotificationReceiverABookUC_FK = @NotificationReceiverABookUC_FK,
		NotificationTypeUC_FK = @NotificationTypeUC_FK,
		NotificationDueDate = @NotificationDueDate,
		NotificationTableUC_FK = @NotificationTableUC_FK,
		NotificationRecordUC_FK = @NotificationRecordUC_FK,
		NotificationDateTimeEntered = @NotificationDateTimeEntered,
		NotificationNotes = @NotificationNotes
	WHERE NotificationUC = @NotificationUC
ELSE
	INSERT INTO tblNotifications (NotificationUC, NotificationSenderABookUC_FK, NotificationReceiverABookUC_FK,
		NotificationTypeUC_FK, NotificationDueDate, NotificationTableUC_FK, NotificationRecordUC_FK,
		NotificationDateTimeEntered, NotificationNotes)
	VALUES (@NotificationUC, @NotificationSenderABookUC_FK, @NotificationReceiverABookUC_FK, @NotificationTypeUC_FK,
		@NotificationDueDate, @NotificationTableUC_FK, @NotificationRecordUC_FK,
		ISNULL(@NotificationDateTimeEntered, GETDATE()), @NotificationNotes)
GO

-- The receiver's notifications of one type that are due now.
CREATE PROCEDURE usp_GetDueNotificationsByReceiverAndType
	@NotificationReceiverABookUC_FK int,
	@NotificationTypeUC_FK int
AS
SELECT * FROM tblNotifications
WHERE NotificationReceiverABookUC_FK = @NotificationReceiverABookUC_FK AND NotificationTypeUC_FK = @NotificationTypeUC_FK
	AND (NotificationDueDate IS NULL OR NotificationDueDate <= GETDATE())
ORDER BY NotificationDueDate, NotificationUC
GO

-- A dismissed notification is done with and goes.
CREATE PROCEDURE usp_DismissNotification
	@NotificationUC int
AS
SET NOCOUNT ON
DELETE FROM tblNotifications WHERE NotificationUC = @NotificationUC
GO

CREATE PROCEDURE usp_SnoozeNotification
	@NotificationUC int,
	@newduedate datetime
AS
SET NOCOUNT ON
UPDATE tblNotifications SET NotificationDueDate = @newduedate WHERE NotificationUC = @NotificationUC
GO

-- Once a deal is approved, the notifications that it waits for approval (type 2) go, for every receiver.
CREATE PROCEDURE usp_DeleteNotificationsForDealsAlreadyApproved
	@RecordUC int
AS
SET NOCOUNT ON
DELETE FROM tblNotifications WHERE NotificationRecordUC_FK = @RecordUC AND NotificationTypeUC_FK = 2
GO

-- Notes: dated notes kept on a record (a deal, bid, quote or offer) ---------------------------------------------

CREATE PROCEDURE usp_AddNote
	@NoteUC int,
	@NoteTableUC_FK int,
	@NoteRecordUC_FK int,
	@Note nvarchar(4000),
	@NoteDateTimeEntered datetime,
	@NoteWhoEnteredUserLogin_FK nvarchar(100)
AS
SET NOCOUNT ON
INSERT INTO tblNotes (NoteUC, NoteTableUC_FK, NoteRecordUC_FK, Note, NoteDateTimeEntered, NoteWhoEnteredUserLogin_FK)
VALUES (@NoteUC, @NoteTableUC_FK, @NoteRecordUC_FK, @Note, ISNULL(@NoteDateTimeEntered, GETDATE()), @NoteWhoEnteredUserLogin_FK)
GO

CREATE PROCEDURE usp_UpdateNote
	@NoteUC int,
	@NoteTableUC_FK int,
	@NoteRecordUC_FK int,
	@Note nvarchar(4000),
	@NoteDateTimeEntered datetime,
	@NoteWhoEnteredUserLogin_FK nvarchar(100)
AS
SET NOCOUNT ON
UPDATE tblNotes SET
	NoteTableUC_FK = @NoteTableUC_FK,
	NoteRecordUC_FK = @NoteRecordUC_FK,
	Note = @Note,
	NoteDateTimeEntered = @NoteDateTimeEntered,
	NoteWhoEnteredUserLogin_FK = @NoteWhoEnteredUserLogin_FK
WHERE NoteUC = @NoteUC
GO

CREATE PROCEDURE usp_DeleteNote
	@NoteUC int
AS
SET NOCOUNT ON
DELETE FROM tblNotes WHERE NoteUC = @NoteUC
GO

CREATE PROCEDURE usp_GetNote
	@NoteUC int
AS
SELECT NoteUC, NoteTableUC_FK, NoteRecordUC_FK, Note, NoteDateTimeEntered, NoteWhoEnteredUserLogin_FK
FROM tblNotes
WHERE NoteUC = @NoteUC
GO

-- The newest note on a record of the given table.
CREATE PROCEDURE usp_GetLatestNote
	@UC int,
	@tabletype int
AS
SELECT TOP 1 NoteUC, NoteTableUC_FK, NoteRecordUC_FK, Note, NoteDateTimeEntered, NoteWhoEnteredUserLogin_FK
FROM tblNotes
WHERE NoteRecordUC_FK = @UC AND NoteTableUC_FK = @tabletype
ORDER BY NoteDateTimeEntered DESC, NoteUC DESC
GO
