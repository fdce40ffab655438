-- The stored procedures of the calendar and to-dos: appointments with their related contacts and properties and
-- the per-user rows (layout, reminders) of their related users, appointment categories, to-do items with their
-- related contacts, properties and users, the Outlook flags and category map, and the deal processing schedules.
-- Each is written from its callers in 015 ZallaLix (SYSATRAAppointment, SYSATRAToDo, SYSATRAOutlookCategories,
-- SYSATRADealProcSchedule) and 012 SRBusinessLogic: the parameters they pass, the columns they read. Keys are
-- handed out by the program (GetNextUniqueCode) and arrive as parameters. @IsPro is 0 at the basic level, where an
-- item's layout and reminders live on the item row; at the other levels they live on the user's related row.
-- Deleting an appointment or a to-do marks it deleted (the program asks IsAppointmentDeleted/IsToDoDeleted).

-- The list splitter the callers' own SQL uses (SELECT Token FROM dbo.uft_GLB_Str2Tbl('a,b', ',')).
CREATE FUNCTION uft_GLB_Str2Tbl (@List varchar(8000), @Delimiter varchar(10))
RETURNS @Tokens TABLE (Token varchar(255))
AS
BEGIN
	DECLARE @pos int
	SET @List = ISNULL(@List, '')
	WHILE LEN(@List) > 0
	BEGIN
		SET @pos = CHARINDEX(@Delimiter, @List)
		IF @pos = 0
		BEGIN
			INSERT INTO @Tokens (Token) VALUES (LTRIM(RTRIM(@List)))
			SET @List = ''
		END
		ELSE
		BEGIN
			IF @pos > 1 INSERT INTO @Tokens (Token) VALUES (LTRIM(RTRIM(LEFT(@List, @pos - 1))))
			SET @List = SUBSTRING(@List, @pos + LEN(@Delimiter), 8000)
		END
	END
	RETURN
END
GO

-- Appointments -------------------------------------------------------------------------------------------------

CREATE PROCEDURE usp_GetAppointments
AS
SELECT * FROM tblAppointments WHERE ISNULL(Deleted, 0) = 0 ORDER BY StartDateTime, AppointmentsUC
GO

CREATE PROCEDURE usp_GetAppointmentCategories
AS
SELECT AppointmentCategoryUC, CategoryName, Description FROM tblAppointmentCategories ORDER BY CategoryName
GO

CREATE PROCEDURE usp_SaveAppointment
	@AppointmentsUC int,
	@PriorityUC_FK int,
	@StartDateTime datetime,
	@EndDateTime datetime,
	@AllDayEvent bit,
	@Subject nvarchar(255),
	@Notes ntext,
	@Completed bit,
	@ReminderPopup bit,
	@ReminderEmail bit,
	@WhoEntered varchar(100),
	@Private bit,
	@RecurrencePattern ntext,
	@AppointmentLayout ntext,
	@AppointmentCategoryUC_FK int,
	@IsDeleted bit
AS
SET NOCOUNT ON
INSERT INTO tblAppointments (AppointmentsUC, PriorityUC_FK, StartDateTime, EndDateTime, AllDayEvent, Subject, Notes,
	Completed, ReminderPopup, ReminderEmail, WhoEntered, DateTimeEntered, Private, RecurrencePattern, AppointmentLayout,
	AppointmentCategoryUC_FK, Deleted)
VALUES (@AppointmentsUC, @PriorityUC_FK, @StartDateTime, @EndDateTime, @AllDayEvent, @Subject, @Notes, @Completed,
	@ReminderPopup, @ReminderEmail, @WhoEntered, CONVERT(varchar(30), GETDATE(), 120), @Private, @RecurrencePattern,
	@AppointmentLayout, @AppointmentCategoryUC_FK, ISNULL(@IsDeleted, 0))
GO

CREATE PROCEDURE usp_UpdateAppointment
	@AppointmentsUC int,
	@PriorityUC_FK int,
	@StartDateTime datetime,
	@EndDateTime datetime,
	@AllDayEvent bit,
	@Subject nvarchar(255),
	@Notes ntext,
	@Completed bit,
	@ReminderPopup bit,
	@ReminderEmail bit,
	@WhoModified varchar(100),
	@Private bit,
	@RecurrencePattern ntext,
	@AppointmentLayout ntext,
	@AppointmentCategoryUC_FK int,
	@AppointmentDeleted bit
AS
SET NOCOUNT ON
UPDATE tblAppointments SET
	PriorityUC_FK = @PriorityUC_FK,
	StartDateTime = @StartDateTime,
	EndDateTime = @EndDateTime,
	AllDayEvent = @AllDayEvent,
	Subject = @Subject,
	Notes = @Notes,
	Completed = @Completed,
	ReminderPopup = @ReminderPopup,
	ReminderEmail = @ReminderEmail,
	WhoModified = @WhoModified,
	DateTimeModified = CONVERT(varchar(30), GETDATE(), 120),
	Private = @Private,
	RecurrencePattern = @RecurrencePattern,
	AppointmentLayout = @AppointmentLayout,
	AppointmentCategoryUC_FK = @AppointmentCategoryUC_FK,
	Deleted = ISNULL(@AppointmentDeleted, 0)
WHERE AppointmentsUC = @AppointmentsUC
GO

CREATE PROCEDURE usp_DeleteAppointment
	@AppointmentsUC int,
	@WhoModified varchar(100)
AS
SET NOCOUNT ON
UPDATE tblAppointments SET Deleted = 1, WhoModified = @WhoModified, DateTimeModified = CONVERT(varchar(30), GETDATE(), 120)
WHERE AppointmentsUC = @AppointmentsUC
GO

-- One row for the appointment; at the pro levels the layout and reminders are the user's own where the user has a
-- related row. Priority, all-day and category come back as 0 when unset (the caller reads them without a null check).
CREATE PROCEDURE usp_GetAppointment
	@AppointmentsUC int,
	@IsPro bit,
	@UserID_FK varchar(20)
AS
SELECT A.AppointmentsUC, ISNULL(A.PriorityUC_FK, 0) AS PriorityUC_FK, A.StartDateTime, A.EndDateTime,
	ISNULL(A.AllDayEvent, 0) AS AllDayEvent, A.Subject, A.Notes, A.Completed,
	CASE WHEN @IsPro = 1 AND U.UserID_FK IS NOT NULL THEN U.ReminderPopup ELSE A.ReminderPopup END AS ReminderPopup,
	CASE WHEN @IsPro = 1 AND U.UserID_FK IS NOT NULL THEN U.ReminderEmail ELSE A.ReminderEmail END AS ReminderEmail,
	A.WhoEntered, A.WhoModified, A.DateTimeEntered, A.DateTimeModified, A.Private, A.RecurrencePattern,
	CASE WHEN @IsPro = 1 AND U.UserID_FK IS NOT NULL THEN U.AppointmentLayout ELSE A.AppointmentLayout END AS AppointmentLayout,
	ISNULL(A.AppointmentCategoryUC_FK, 0) AS AppointmentCategoryUC_FK, A.Deleted
FROM tblAppointments A
	LEFT JOIN tblAppointmentRelatedUsers U ON U.AppointmentUC_FK = A.AppointmentsUC AND U.UserID_FK = @UserID_FK
WHERE A.AppointmentsUC = @AppointmentsUC
GO

CREATE PROCEDURE usp_GetAppointmentOwner
	@AppointmentsUC int
AS
SELECT WhoEntered FROM tblAppointments WHERE AppointmentsUC = @AppointmentsUC
GO

-- Layout only: the item row at the basic level, the user's row (marked as the user's own layout) otherwise.
CREATE PROCEDURE usp_UpdateAppointmentLayout
	@AppointmentsUC int,
	@AppointmentLayout ntext,
	@IsPro bit,
	@UserID_FK varchar(20)
AS
SET NOCOUNT ON
IF @IsPro = 1
	UPDATE tblAppointmentRelatedUsers SET AppointmentLayout = @AppointmentLayout, AppointmentLayoutModified = '1'
	WHERE AppointmentUC_FK = @AppointmentsUC AND UserID_FK = @UserID_FK
ELSE
	UPDATE tblAppointments SET AppointmentLayout = @AppointmentLayout WHERE AppointmentsUC = @AppointmentsUC
GO

-- The layout with both reminders switched off (the reminder was dismissed).
CREATE PROCEDURE usp_UpdateAppointmentLayoutDismissReminder
	@AppointmentUC int,
	@AppointmentLayout ntext,
	@IsPro bit,
	@UserID_FK varchar(20)
AS
SET NOCOUNT ON
IF @IsPro = 1
	UPDATE tblAppointmentRelatedUsers SET AppointmentLayout = @AppointmentLayout, AppointmentLayoutModified = '1',
		ReminderPopup = 0, ReminderEmail = 0
	WHERE AppointmentUC_FK = @AppointmentUC AND UserID_FK = @UserID_FK
ELSE
	UPDATE tblAppointments SET AppointmentLayout = @AppointmentLayout, ReminderPopup = 0, ReminderEmail = 0
	WHERE AppointmentsUC = @AppointmentUC
GO

-- The popup flag only (no email is sent any more).
CREATE PROCEDURE usp_UpdateAppointmentEmailReminder
	@AppointmentsUC int,
	@ReminderPopup bit,
	@IsPro bit,
	@UserID_FK varchar(20)
AS
SET NOCOUNT ON
IF @IsPro = 1
	UPDATE tblAppointmentRelatedUsers SET ReminderPopup = @ReminderPopup
	WHERE AppointmentUC_FK = @AppointmentsUC AND UserID_FK = @UserID_FK
ELSE
	UPDATE tblAppointments SET ReminderPopup = @ReminderPopup WHERE AppointmentsUC = @AppointmentsUC
GO

CREATE PROCEDURE usp_GetAppointmentRelatedContacts
	@AppointmentUC_FK int
AS
SELECT AppointmentUC_FK, ABookUC_FK FROM tblAppointmentRelatedContacts WHERE AppointmentUC_FK = @AppointmentUC_FK
GO

CREATE PROCEDURE usp_SaveAppointmentRelatedContacts
	@AppointmentUC_FK int,
	@ABookUC_FK int
AS
SET NOCOUNT ON
INSERT INTO tblAppointmentRelatedContacts (AppointmentUC_FK, ABookUC_FK) VALUES (@AppointmentUC_FK, @ABookUC_FK)
GO

CREATE PROCEDURE usp_DeleteAppointmentRelatedContacts
	@AppointmentUC_FK int
AS
SET NOCOUNT ON
DELETE FROM tblAppointmentRelatedContacts WHERE AppointmentUC_FK = @AppointmentUC_FK
GO

CREATE PROCEDURE usp_GetAppointmentRelatedProperties
	@AppointmentUC_FK int
AS
SELECT AppointmentUC_FK, PropertyUC_FK FROM tblAppointmentRelatedProperties WHERE AppointmentUC_FK = @AppointmentUC_FK
GO

CREATE PROCEDURE usp_SaveAppointmentRelatedProperties
	@AppointmentUC_FK int,
	@PropertyUC_FK int
AS
SET NOCOUNT ON
INSERT INTO tblAppointmentRelatedProperties (AppointmentUC_FK, PropertyUC_FK) VALUES (@AppointmentUC_FK, @PropertyUC_FK)
GO

CREATE PROCEDURE usp_DeleteAppointmentRelatedProperties
	@AppointmentUC_FK int
AS
SET NOCOUNT ON
DELETE FROM tblAppointmentRelatedProperties WHERE AppointmentUC_FK = @AppointmentUC_FK
GO

-- Outlook flags of an appointment: synched in this run, saved in Outlook.
CREATE PROCEDURE usp_UpdateAppointmentAlreadySynched
	@AppointmentsUC int
AS
SET NOCOUNT ON
UPDATE tblAppointments SET AlreadySynched = 1 WHERE AppointmentsUC = @AppointmentsUC
GO

CREATE PROCEDURE usp_UpdateAppointmentsResetSynchedFlag
AS
SET NOCOUNT ON
UPDATE tblAppointments SET AlreadySynched = 0
GO

CREATE PROCEDURE usp_IsAppointmentSynched
	@AppointmentsUC int
AS
SELECT AlreadySynched FROM tblAppointments WHERE AppointmentsUC = @AppointmentsUC
GO

CREATE PROCEDURE usp_UpdateAppointmentSavedInOutlook
	@AppointmentsUC int
AS
SET NOCOUNT ON
UPDATE tblAppointments SET SavedInOutlook = 1 WHERE AppointmentsUC = @AppointmentsUC
GO

CREATE PROCEDURE usp_IsAppointmentSavedInOutlook
	@AppointmentsUC int
AS
SELECT SavedInOutlook FROM tblAppointments WHERE AppointmentsUC = @AppointmentsUC
GO

-- To-do items ------------------------------------------------------------------------------------------------

CREATE PROCEDURE usp_SaveToDoItem
	@ToDoItemUC int,
	@PriorityUC_FK int,
	@DueDateTime smalldatetime,
	@Subject varchar(255),
	@Notes text,
	@Completed bit,
	@CompletedDate smalldatetime,
	@WhoEntered nvarchar(100),
	@AppointmentCategoryUC_FK int,
	@Private bit,
	@ToDoLayout text,
	@ReminderPopup bit,
	@ReminderEmail bit,
	@ReminderDateTime smalldatetime
AS
SET NOCOUNT ON
INSERT INTO tblToDoItems (ToDoItemUC, PriorityUC_FK, DueDateTime, Subject, Notes, Completed, CompletedDate, WhoEntered,
	DateTimeEntered, AppointmentCategoryUC_FK, Private, ToDoLayout, ReminderPopup, ReminderEmail, ReminderDateTime, Deleted)
VALUES (@ToDoItemUC, @PriorityUC_FK, @DueDateTime, @Subject, @Notes, @Completed, @CompletedDate, @WhoEntered,
	CONVERT(varchar(30), GETDATE(), 120), @AppointmentCategoryUC_FK, @Private, @ToDoLayout, @ReminderPopup, @ReminderEmail,
	@ReminderDateTime, 0)
GO

CREATE PROCEDURE usp_UpdateToDoItem
	@ToDoItemUC int,
	@PriorityUC_FK int,
	@DueDateTime smalldatetime,
	@Subject varchar(255),
	@Notes text,
	@Completed bit,
	@CompletedDate smalldatetime,
	@WhoModified nvarchar(100),
	@Private bit,
	@AppointmentCategoryUC_FK int,
	@ToDoLayout text,
	@ReminderPopup bit,
	@ReminderEmail bit,
	@ReminderDateTime smalldatetime
AS
SET NOCOUNT ON
UPDATE tblToDoItems SET
	PriorityUC_FK = @PriorityUC_FK,
	DueDateTime = @DueDateTime,
	Subject = @Subject,
	Notes = @Notes,
	Completed = @Completed,
	CompletedDate = @CompletedDate,
	WhoModified = @WhoModified,
	DateTimeModified = CONVERT(varchar(30), GETDATE(), 120),
	Private = @Private,
	AppointmentCategoryUC_FK = @AppointmentCategoryUC_FK,
	ToDoLayout = @ToDoLayout,
	ReminderPopup = @ReminderPopup,
	ReminderEmail = @ReminderEmail,
	ReminderDateTime = @ReminderDateTime
WHERE ToDoItemUC = @ToDoItemUC
GO

CREATE PROCEDURE usp_DeleteToDoItem
	@ToDoItemUC int,
	@WhoModified nvarchar(100)
AS
SET NOCOUNT ON
UPDATE tblToDoItems SET Deleted = 1, WhoModified = @WhoModified, DateTimeModified = CONVERT(varchar(30), GETDATE(), 120)
WHERE ToDoItemUC = @ToDoItemUC
GO

-- The item row; priority and category come back as 0 when unset (read without a null check).
CREATE PROCEDURE usp_GetToDoItem
	@ToDoItemUC int,
	@IsPro bit
AS
SELECT ToDoItemUC, ISNULL(PriorityUC_FK, 0) AS PriorityUC_FK, DueDateTime, Subject, Notes, Completed, CompletedDate,
	Deleted, WhoEntered, WhoModified, DateTimeEntered, DateTimeModified, Private, ReminderDateTime, ReminderEmail,
	ReminderPopup, ToDoLayout, ISNULL(AppointmentCategoryUC_FK, 0) AS AppointmentCategoryUC_FK
FROM tblToDoItems
WHERE ToDoItemUC = @ToDoItemUC
GO

-- The to-do list of a user (every to-do the user is related to; all of them for an empty user, the basic level),
-- with its category and priority names. Completed: done ones; current: open ones not yet due; overdue: open ones
-- due before today; none: all. Deleted ones only when asked for.
CREATE PROCEDURE usp_GetToDoList_ByUser
	@UserID nvarchar(100) = '',
	@OnlyCompleted bit,
	@OnlyCurrent bit,
	@OnlyOverdue bit,
	@IncludeDeleted bit
AS
DECLARE @Today datetime
SET @Today = CONVERT(datetime, CONVERT(varchar(10), GETDATE(), 101), 101)
SELECT T.ToDoItemUC, T.Completed, T.DueDateTime, T.Subject, T.Notes, T.WhoEntered, T.WhoModified, T.DateTimeEntered,
	T.DateTimeModified, C.CategoryName AS AppointmentCategory, P.Priority, T.PriorityUC_FK, T.AppointmentCategoryUC_FK,
	T.ReminderPopup, T.ReminderEmail, T.ReminderDateTime, T.CompletedDate, T.Private, T.Deleted
FROM tblToDoItems T
	LEFT JOIN tblAppointmentCategories C ON C.AppointmentCategoryUC = T.AppointmentCategoryUC_FK
	LEFT JOIN tblPriorities P ON P.PriorityUC = T.PriorityUC_FK
WHERE (ISNULL(@UserID, '') = ''
		OR EXISTS (SELECT * FROM tblToDoItemRelatedUsers U WHERE U.ToDoItemUC_FK = T.ToDoItemUC AND U.UserID_FK = @UserID))
	AND (@IncludeDeleted = 1 OR ISNULL(T.Deleted, 0) = 0)
	AND (@OnlyCompleted = 0 OR T.Completed = 1)
	AND (@OnlyCurrent = 0 OR (ISNULL(T.Completed, 0) = 0 AND (T.DueDateTime IS NULL OR T.DueDateTime >= @Today)))
	AND (@OnlyOverdue = 0 OR (ISNULL(T.Completed, 0) = 0 AND T.DueDateTime < @Today))
ORDER BY T.DueDateTime, T.ToDoItemUC
GO

CREATE PROCEDURE usp_GetToDoItemRelatedContacts
	@ToDoItemUC_FK int
AS
SELECT ToDoItemUC_FK, ABookUC_FK FROM tblToDoItemRelatedContacts WHERE ToDoItemUC_FK = @ToDoItemUC_FK
GO

CREATE PROCEDURE usp_SaveToDoItemRelatedContacts
	@ToDoItemUC_FK int,
	@ABookUC_FK int
AS
SET NOCOUNT ON
INSERT INTO tblToDoItemRelatedContacts (ToDoItemUC_FK, ABookUC_FK) VALUES (@ToDoItemUC_FK, @ABookUC_FK)
GO

CREATE PROCEDURE usp_DeleteToDoItemRelatedContacts
	@ToDoItemUC_FK int
AS
SET NOCOUNT ON
DELETE FROM tblToDoItemRelatedContacts WHERE ToDoItemUC_FK = @ToDoItemUC_FK
GO

CREATE PROCEDURE usp_GetToDoItemRelatedProperties
	@ToDoItemUC_FK int
AS
SELECT ToDoItemUC_FK, PropertyUC_FK FROM tblToDoItemRelatedProperties WHERE ToDoItemUC_FK = @ToDoItemUC_FK
GO

CREATE PROCEDURE usp_SaveToDoItemRelatedProperties
	@ToDoItemUC_FK int,
	@PropertyUC_FK int
AS
SET NOCOUNT ON
INSERT INTO tblToDoItemRelatedProperties (ToDoItemUC_FK, PropertyUC_FK) VALUES (@ToDoItemUC_FK, @PropertyUC_FK)
GO

CREATE PROCEDURE usp_DeleteToDoItemRelatedProperties
	@ToDoItemUC_FK int
AS
SET NOCOUNT ON
DELETE FROM tblToDoItemRelatedProperties WHERE ToDoItemUC_FK = @ToDoItemUC_FK
GO

-- A related user gets the item's layout and reminders: a new row, or the user's row brought up to date.
CREATE PROCEDURE usp_InsertElseUpdateToDoItemRelatedUsersEntry
	@ToDoItemUC int,
	@UserID nvarchar(20),
	@ToDoLayout text,
	@ReminderPopup bit,
	@ReminderEmail bit,
	@ReminderDateTime smalldatetime
AS
SET NOCOUNT ON
IF EXISTS (SELECT * FROM tblToDoItemRelatedUsers WHERE ToDoItemUC_FK = @ToDoItemUC AND UserID_FK = @UserID)
	UPDATE tblToDoItemRelatedUsers SET ToDoLayout = @ToDoLayout, ToDoItemReminderPopUp = @ReminderPopup,
		ToDoItemReminderEmail = @ReminderEmail, ToDoItemReminderDateTime = @ReminderDateTime
	WHERE ToDoItemUC_FK = @ToDoItemUC AND UserID_FK = @UserID
ELSE
	INSERT INTO tblToDoItemRelatedUsers (ToDoItemUC_FK, UserID_FK, ToDoLayout, ToDoItemReminderPopUp, ToDoItemReminderEmail,
		ToDoItemReminderDateTime, ToDoLayoutModified)
	VALUES (@ToDoItemUC, @UserID, @ToDoLayout, @ReminderPopup, @ReminderEmail, @ReminderDateTime, '0')
GO

CREATE PROCEDURE usp_UpdateToDoLayout
	@ToDoUC int,
	@ToDoLayout text,
	@IsPro bit,
	@UserID nvarchar(20)
AS
SET NOCOUNT ON
IF @IsPro = 1
	UPDATE tblToDoItemRelatedUsers SET ToDoLayout = @ToDoLayout, ToDoLayoutModified = '1'
	WHERE ToDoItemUC_FK = @ToDoUC AND UserID_FK = @UserID
ELSE
	UPDATE tblToDoItems SET ToDoLayout = @ToDoLayout WHERE ToDoItemUC = @ToDoUC
GO

CREATE PROCEDURE usp_UpdateToDoEmailReminder
	@ToDoItemUC int,
	@ReminderPopup bit,
	@IsPro bit,
	@UserID_FK nvarchar(20)
AS
SET NOCOUNT ON
IF @IsPro = 1
	UPDATE tblToDoItemRelatedUsers SET ToDoItemReminderPopUp = @ReminderPopup
	WHERE ToDoItemUC_FK = @ToDoItemUC AND UserID_FK = @UserID_FK
ELSE
	UPDATE tblToDoItems SET ReminderPopup = @ReminderPopup WHERE ToDoItemUC = @ToDoItemUC
GO

-- The reminder flags of the item (basic level) or of the user's row.
CREATE PROCEDURE usp_GetToDoReminderEnabled
	@ToDoItemUC int,
	@IsPro bit,
	@UserID_FK nvarchar(20)
AS
IF @IsPro = 1
	SELECT CAST(ISNULL(ToDoItemReminderEmail, 0) AS bit) AS ReminderEmail,
		CAST(ISNULL(ToDoItemReminderPopUp, 0) AS bit) AS ReminderPopup
	FROM tblToDoItemRelatedUsers WHERE ToDoItemUC_FK = @ToDoItemUC AND UserID_FK = @UserID_FK
ELSE
	SELECT CAST(ISNULL(ReminderEmail, 0) AS bit) AS ReminderEmail, CAST(ISNULL(ReminderPopup, 0) AS bit) AS ReminderPopup
	FROM tblToDoItems WHERE ToDoItemUC = @ToDoItemUC
GO

-- Outlook flags of a to-do, kept per user on the user's related row.
CREATE PROCEDURE usp_UpdateToDoAlreadySynched
	@ToDoItemUC int,
	@UserID nvarchar(100)
AS
SET NOCOUNT ON
UPDATE tblToDoItemRelatedUsers SET OutlookAlreadySynched = 1 WHERE ToDoItemUC_FK = @ToDoItemUC AND UserID_FK = @UserID
GO

CREATE PROCEDURE usp_UpdateToDosResetSynchedFlag
	@UserID nvarchar(100)
AS
SET NOCOUNT ON
UPDATE tblToDoItemRelatedUsers SET OutlookAlreadySynched = 0 WHERE UserID_FK = @UserID
GO

CREATE PROCEDURE usp_IsToDoSynched
	@ToDoItemUC int,
	@UserID nvarchar(100)
AS
SELECT OutlookAlreadySynched FROM tblToDoItemRelatedUsers WHERE ToDoItemUC_FK = @ToDoItemUC AND UserID_FK = @UserID
GO

CREATE PROCEDURE usp_UpdateToDoSavedInOutlook
	@ToDoItemUC int,
	@UserID nvarchar(100)
AS
SET NOCOUNT ON
UPDATE tblToDoItemRelatedUsers SET SavedInOutlook = 1 WHERE ToDoItemUC_FK = @ToDoItemUC AND UserID_FK = @UserID
GO

CREATE PROCEDURE usp_IsToDoSavedInOutlook
	@ToDoItemUC int,
	@UserID nvarchar(100)
AS
SELECT SavedInOutlook FROM tblToDoItemRelatedUsers WHERE ToDoItemUC_FK = @ToDoItemUC AND UserID_FK = @UserID
GO

-- Outlook category map: a user's contact entry types and the Outlook categories they go to --------------------

CREATE PROCEDURE usp_GetOutlookCategoriesMap
	@UserID varchar(20)
AS
SELECT OutlookCategoriesMapABookEntryTypeUC_FK, OutlookCategoriesMapOutlookCategory, OutlookCategoriesMapUserID_FK
FROM tblOutlookCategoriesMap
WHERE OutlookCategoriesMapUserID_FK = @UserID
GO

CREATE PROCEDURE usp_InsertOutlookCategoryMap
	@UserID varchar(20),
	@TalneVioCategory varchar(100),
	@OutlookCategory varchar(100)
AS
SET NOCOUNT ON
INSERT INTO tblOutlookCategoriesMap (OutlookCategoriesMapABookEntryTypeUC_FK, OutlookCategoriesMapOutlookCategory,
	OutlookCategoriesMapUserID_FK)
VALUES (@TalneVioCategory, @OutlookCategory, @UserID)
GO

CREATE PROCEDURE usp_DeleteOutlookCategoriesMap
	@UserID varchar(20)
AS
SET NOCOUNT ON
DELETE FROM tblOutlookCategoriesMap WHERE OutlookCategoriesMapUserID_FK = @UserID
GO

-- The Outlook category the user's map gives one of the contact's entry types (the caller reads the first row).
CREATE PROCEDURE usp_GetOutlookCategoryFromSimpleCategoryForSingleContacts
	@ABookUC_FK int,
	@UserID_FK varchar(20)
AS
SELECT M.OutlookCategoriesMapOutlookCategory AS OutlookCategory
FROM tblABookEntryTypeDetail D
	INNER JOIN tblOutlookCategoriesMap M ON M.OutlookCategoriesMapABookEntryTypeUC_FK = D.ABookEntryTypeUC_FK
WHERE D.ABookUniqueCode_FK = @ABookUC_FK AND M.OutlookCategoriesMapUserID_FK = @UserID_FK
ORDER BY M.OutlookCategoriesMapOutlookCategory
GO

-- Deal processing schedules: the dated events of a brokerage, financing or leasing deal, keyed by the specific
-- deal's code (DealProcScheduleRecordUC_FK) and its type (1 financing, 2 brokerage, 3 leasing) -----------------

CREATE PROCEDURE usp_AddDealProcSchedule
	@DealProcScheduleUC int,
	@DealProcScheduleDealTypeUC_FK int,
	@DealProcScheduleRecordUC_FK int,
	@DealProcScheduleDate datetime,
	@DealProcScheduleCompleted bit,
	@DealProcScheduleEvent varchar(50),
	@DealProcScheduleExportAppt bit,
	@DealProcScheduleExportToDo bit,
	@DealProcScheduleComments text,
	@DealProcScheduleDateTimeEntered datetime,
	@DealProcScheduleWhoEnteredUserLogin_FK varchar(100),
	@DealProcScheduleDateTimeModified datetime,
	@DealProcScheduleWhoModifiedUserLogin_FK varchar(100),
	@DealProcScheduleApptUC_FK int,
	@DealProcScheduleContactUC_FK int,
	@DealProcScheduleToDoUC_FK int,
	@DealProcScheduleTemplate varchar(50),
	@DealProcScheduleEMailDocUC_FK int,
	@DealProcScheduleEMailDocName varchar(300)
AS
SET NOCOUNT ON
INSERT INTO tblDealProcSchedule (DealProcScheduleUC, DealProcScheduleDealTypeUC_FK, DealProcScheduleRecordUC_FK,
	DealProcScheduleDate, DealProcScheduleCompleted, DealProcScheduleEvent, DealProcScheduleExportAppt,
	DealProcScheduleExportToDo, DealProcScheduleComments, DealProcScheduleDateTimeEntered,
	DealProcScheduleWhoEnteredUserLogin_FK, DealProcScheduleDateTimeModified, DealProcScheduleWhoModifiedUserLogin_FK,
	DealProcScheduleApptUC_FK, DealProcScheduleContactUC_FK, DealProcScheduleToDoUC_FK, DealProcScheduleTemplate,
	DealProcScheduleEMailDocUC_FK, DealProcScheduleEMailDocName)
VALUES (@DealProcScheduleUC, @DealProcScheduleDealTypeUC_FK, @DealProcScheduleRecordUC_FK, @DealProcScheduleDate,
	@DealProcScheduleCompleted, @DealProcScheduleEvent, @DealProcScheduleExportAppt, @DealProcScheduleExportToDo,
	@DealProcScheduleComments, @DealProcScheduleDateTimeEntered, @DealProcScheduleWhoEnteredUserLogin_FK,
	@DealProcScheduleDateTimeModified, @DealProcScheduleWhoModifiedUserLogin_FK, @DealProcScheduleApptUC_FK,
	@DealProcScheduleContactUC_FK, @DealProcScheduleToDoUC_FK, @DealProcScheduleTemplate, @DealProcScheduleEMailDocUC_FK,
	@DealProcScheduleEMailDocName)
GO

CREATE PROCEDURE usp_UpdateDealProcSchedule
	@DealProcScheduleUC int,
	@DealProcScheduleDealTypeUC_FK int,
	@DealProcScheduleRecordUC_FK int,
	@DealProcScheduleDate datetime,
	@DealProcScheduleCompleted bit,
	@DealProcScheduleEvent varchar(50),
	@DealProcScheduleExportAppt bit,
	@DealProcScheduleExportToDo bit,
	@DealProcScheduleComments text,
	@DealProcScheduleDateTimeEntered datetime,
	@DealProcScheduleWhoEnteredUserLogin_FK varchar(100),
	@DealProcScheduleDateTimeModified datetime,
	@DealProcScheduleWhoModifiedUserLogin_FK varchar(100),
	@DealProcScheduleApptUC_FK int,
	@DealProcScheduleContactUC_FK int,
	@DealProcScheduleToDoUC_FK int,
	@DealProcScheduleTemplate varchar(50),
	@DealProcScheduleEMailDocUC_FK int,
	@DealProcScheduleEMailDocName varchar(300)
AS
SET NOCOUNT ON
UPDATE tblDealProcSchedule SET
	DealProcScheduleDealTypeUC_FK = @DealProcScheduleDealTypeUC_FK,
	DealProcScheduleRecordUC_FK = @DealProcScheduleRecordUC_FK,
	DealProcScheduleDate = @DealProcScheduleDate,
	DealProcScheduleCompleted = @DealProcScheduleCompleted,
	DealProcScheduleEvent = @DealProcScheduleEvent,
	DealProcScheduleExportAppt = @DealProcScheduleExportAppt,
	DealProcScheduleExportToDo = @DealProcScheduleExportToDo,
	DealProcScheduleComments = @DealProcScheduleComments,
	DealProcScheduleDateTimeEntered = @DealProcScheduleDateTimeEntered,
	DealProcScheduleWhoEnteredUserLogin_FK = @DealProcScheduleWhoEnteredUserLogin_FK,
	DealProcScheduleDateTimeModified = @DealProcScheduleDateTimeModified,
	DealProcScheduleWhoModifiedUserLogin_FK = @DealProcScheduleWhoModifiedUserLogin_FK,
	DealProcScheduleApptUC_FK = @DealProcScheduleApptUC_FK,
	DealProcScheduleContactUC_FK = @DealProcScheduleContactUC_FK,
	DealProcScheduleToDoUC_FK = @DealProcScheduleToDoUC_FK,
	DealProcScheduleTemplate = @DealProcScheduleTemplate,
	DealProcScheduleEMailDocUC_FK = @DealProcScheduleEMailDocUC_FK,
	DealProcScheduleEMailDocName = @DealProcScheduleEMailDocName
WHERE DealProcScheduleUC = @DealProcScheduleUC
GO

CREATE PROCEDURE usp_GetDealProcSchedules
AS
SELECT * FROM tblDealProcSchedule ORDER BY DealProcScheduleDate, DealProcScheduleUC
GO

-- The schedule of one deal: its entries in date order.
CREATE PROCEDURE usp_GetDealProcSchedule
	@DealProcScheduleDealUC int,
	@DealProcScheduleDealTypeUC int
AS
SELECT * FROM tblDealProcSchedule
WHERE DealProcScheduleRecordUC_FK = @DealProcScheduleDealUC AND DealProcScheduleDealTypeUC_FK = @DealProcScheduleDealTypeUC
ORDER BY DealProcScheduleDate, DealProcScheduleUC
GO

CREATE PROCEDURE usp_GetDealProcScheduleByUC
	@DealProcScheduleUC int
AS
SELECT * FROM tblDealProcSchedule WHERE DealProcScheduleUC = @DealProcScheduleUC
GO

CREATE PROCEDURE usp_DeleteDealProcSchedule
	@DealProcScheduleDealUC int,
	@DealProcScheduleDealTypeUC int
AS
SET NOCOUNT ON
DELETE FROM tblDealProcSchedule
WHERE DealProcScheduleRecordUC_FK = @DealProcScheduleDealUC AND DealProcScheduleDealTypeUC_FK = @DealProcScheduleDealTypeUC
GO

CREATE PROCEDURE usp_MarkDealProcScheduleComplete
	@DealProcScheduleUC int
AS
SET NOCOUNT ON
UPDATE tblDealProcSchedule SET DealProcScheduleCompleted = 1 WHERE DealProcScheduleUC = @DealProcScheduleUC
GO

CREATE PROCEDURE usp_SaveDealProcScheduleAppointmentKeys
	@DealProcScheduleUC int,
	@DealProcScheduleApptUC_FK int
AS
SET NOCOUNT ON
UPDATE tblDealProcSchedule SET DealProcScheduleApptUC_FK = @DealProcScheduleApptUC_FK
WHERE DealProcScheduleUC = @DealProcScheduleUC
GO

CREATE PROCEDURE usp_SaveDealProcScheduleToDoKeys
	@DealProcScheduleUC int,
	@DealProcScheduleToDoUC_FK int
AS
SET NOCOUNT ON
UPDATE tblDealProcSchedule SET DealProcScheduleToDoUC_FK = @DealProcScheduleToDoUC_FK
WHERE DealProcScheduleUC = @DealProcScheduleUC
GO
