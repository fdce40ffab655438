-- The functions the program's own SQL calls (dbo.udf_... in the inline SQL of 011 TalneVio and 012 SRBusinessLogic),
-- each written from its calls: the arguments they pass and how the result is read. Procedures that give the same
-- answer read it from here (main phone, custom field values, the documents list).

-- The phone the contact's ABookMainPhoneField names (the first business phone when it names none): the [Main Phone]
-- and MainPhone columns of the contact lists, the duplicate list and the report wizard; NULL when that phone is empty.
CREATE FUNCTION udf_GetMainPhone (@ABookUniqueCode int)
RETURNS varchar(50)
AS
BEGIN
	DECLARE @Phone varchar(50)
	SELECT @Phone = CASE ABookMainPhoneField
		WHEN 'PhoneAssistant' THEN PhoneAssistant WHEN 'PhoneBusiness1' THEN PhoneBusiness1
		WHEN 'PhoneBusiness2' THEN PhoneBusiness2 WHEN 'PhoneBusinessFax' THEN PhoneBusinessFax WHEN 'PhoneCallback' THEN PhoneCallback
		WHEN 'PhoneCar' THEN PhoneCar WHEN 'PhoneCompany' THEN PhoneCompany WHEN 'PhoneHome' THEN PhoneHome
		WHEN 'PhoneHome2' THEN PhoneHome2 WHEN 'PhoneHomeFax' THEN PhoneHomeFax WHEN 'PhoneISDN' THEN PhoneISDN
		WHEN 'PhoneMobile' THEN PhoneMobile WHEN 'PhoneOther' THEN PhoneOther WHEN 'PhoneOtherFax' THEN PhoneOtherFax
		WHEN 'PhonePager' THEN PhonePager WHEN 'PhonePrimary' THEN PhonePrimary WHEN 'PhoneRadio' THEN PhoneRadio
		WHEN 'PhoneTelex' THEN PhoneTelex WHEN 'PhoneTTYTDD' THEN PhoneTTYTDD
		ELSE PhoneBusiness1 END
	FROM tblAddressBook WHERE ABookUniqueCode = @ABookUniqueCode
	RETURN @Phone
END
GO

-- The digits of a phone number, as FenriLio's GetOnlyDigits gives them: the duplicate search (SRBLAddressBook
-- GetABookDuplicate) compares each stored phone this way with the digits of the new contact's phones.
CREATE FUNCTION udf_GetOnlyNumbers (@Value varchar(255))
RETURNS varchar(255)
AS
BEGIN
	DECLARE @Digits varchar(255), @i int
	SET @Digits = ''
	SET @i = 1
	WHILE @i <= LEN(@Value)
	BEGIN
		IF SUBSTRING(@Value, @i, 1) LIKE '[0-9]' SET @Digits = @Digits + SUBSTRING(@Value, @i, 1)
		SET @i = @i + 1
	END
	RETURN @Digits
END
GO

-- A file path's extension without its dot ('' when it has none): the documents list's DocExt and the picture
-- list's HiddenDocExt.
CREATE FUNCTION udf_GetFilePathExtension (@Path nvarchar(500))
RETURNS nvarchar(500)
AS
BEGIN
	RETURN CASE WHEN CHARINDEX('.', REVERSE(ISNULL(@Path, ''))) > 0
		THEN RIGHT(@Path, CHARINDEX('.', REVERSE(@Path)) - 1) ELSE '' END
END
GO

-- A file path's name with its extension (what follows the last backslash; the whole path when it has none): the
-- [Source File] of the imported batches list.
CREATE FUNCTION udf_GetFilePathFileName (@Path nvarchar(500))
RETURNS nvarchar(500)
AS
BEGIN
	RETURN CASE WHEN CHARINDEX('\', REVERSE(ISNULL(@Path, ''))) > 0
		THEN RIGHT(@Path, CHARINDEX('\', REVERSE(@Path)) - 1) ELSE @Path END
END
GO

-- The name of what a document is kept on (FenriLio eTables: 1 contact, 2 property, 3 deal; a quote, bid or lease
-- offer, 10, 11, 12, by its deal's name); NULL for a document kept on nothing. The [Related To] and
-- DocumentRelatedItem columns of the document lists.
CREATE FUNCTION udf_GetDocumentRelation (@RecordUC int, @TableUC int)
RETURNS varchar(255)
AS
BEGIN
	DECLARE @Name varchar(255)
	IF @TableUC = 1
		SELECT @Name = ABookFileAs FROM tblAddressBook WHERE ABookUniqueCode = @RecordUC
	ELSE IF @TableUC = 2
		SELECT @Name = PropertyFileAsName FROM tblProperty WHERE PropertyUC = @RecordUC
	ELSE IF @TableUC = 3
		SELECT @Name = DealName FROM tblDeal WHERE DealUC = @RecordUC
	ELSE IF @TableUC = 10
		SELECT @Name = D.DealName FROM tblDealFinancingQuote Q
		INNER JOIN tblDealFinancing F ON F.DealFinancingUC = Q.DealFinancingQuoteDealFinancingUC_FK
		INNER JOIN tblDeal D ON D.DealUC = F.DealFinancingDealUC_FK WHERE Q.DealFinancingQuoteUC = @RecordUC
	ELSE IF @TableUC = 11
		SELECT @Name = D.DealName FROM tblDealBrokerageBid B
		INNER JOIN tblDealBrokerage DB ON DB.DealBrokerageUC = B.DealBrokerageBidDealBrokerageUC_FK
		INNER JOIN tblDeal D ON D.DealUC = DB.DealBrokerageDealUC_FK WHERE B.DealBrokerageBidUC = @RecordUC
	ELSE IF @TableUC = 12
		SELECT @Name = D.DealName FROM tblDealLeasingOffer O
		INNER JOIN tblDealLeasing L ON L.DealLeasingUC = O.DealLeasingOfferDealLeasingUC_FK
		INNER JOIN tblDeal D ON D.DealUC = L.DealLeasingDealUC_FK WHERE O.DealLeasingOfferUC = @RecordUC
	RETURN @Name
END
GO

-- A custom field's value as text by the field's data type (FenriLio eCustomFieldDataTypes): currency as $1,234.50,
-- percent with %, yes/no as Yes or No, a lookup as its item's name, a date as mm/dd/yyyy, others as stored. The
-- search's custom field columns (FieldValueSearchControl) and usp_GetCustomAttributeFieldValuesOnRecord.
CREATE FUNCTION udf_GetCustomFieldFormattedValue (@Value varchar(5000), @DataType int)
RETURNS varchar(5000)
AS
BEGIN
	RETURN CASE
		WHEN ISNULL(@Value, '') = '' THEN ''
		WHEN @DataType = 4 AND ISNUMERIC(@Value) = 1 THEN '$' + CONVERT(varchar(50), CAST(@Value AS money), 1)
		WHEN @DataType = 5 THEN @Value + '%'
		WHEN @DataType = 6 THEN CASE WHEN @Value IN ('1', 'True', 'Yes') THEN 'Yes' ELSE 'No' END
		WHEN @DataType IN (7, 8) THEN ISNULL((SELECT TOP 1 D.CustomAttributeFieldLookupListDataName
			FROM tblCustomAttributeFieldLookupListData D
			WHERE CAST(D.CustomAttributeFieldLookupListDataUC AS varchar(20)) = @Value), @Value)
		WHEN @DataType = 9 AND ISDATE(@Value) = 1 THEN CONVERT(varchar(10), CAST(@Value AS datetime), 101)
		ELSE @Value END
END
GO

-- The quote, bid or lease offer (its code; 0 when there is none) with the highest amount of its own
-- (vw_QuoteBidOfferBusinessAmount; the first entered of equal ones) among those not deleted of a financing
-- (@DealType 1), brokerage (2) or leasing (3): the one SRBLCommissions.GetSummaryCommissionsForDeal takes the deal's
-- commission from.
CREATE FUNCTION udf_GetHighestQuoteBidOffer (@DealSpecificUC int, @DealType int)
RETURNS int
AS
BEGIN
	DECLARE @RecordUC int
	SELECT TOP 1 @RecordUC = RecordUC_FK FROM vw_QuoteBidOfferBusinessAmount
	WHERE TableUC_FK = CASE @DealType WHEN 1 THEN 10 WHEN 2 THEN 11 WHEN 3 THEN 12 END
		AND DealSpecificUC_FK = @DealSpecificUC AND ISNULL(Deleted, 0) = 0
	ORDER BY OfferAmount DESC, RecordUC_FK
	RETURN ISNULL(@RecordUC, 0)
END
GO

-- The latest activity the user (by the user's own contact code) recorded on the contact, as one line: its type, date
-- and notes; '' when there is none. The contacts folder's preview shows it (ContactsSubFolder, lblActivity).
CREATE FUNCTION udf_GetLatestABookActivity (@ABookUniqueCode int, @UserABookUC int)
RETURNS varchar(8000)
AS
BEGIN
	DECLARE @Activity varchar(8000)
	SELECT TOP 1 @Activity = LTRIM(RTRIM(ISNULL(T.ActivityTypeDescription, ISNULL(A.ABActivityType, '')) + ' '
		+ ISNULL(CONVERT(varchar(10), A.ABActivityDateTimeEntered, 101), '') + ' ' + ISNULL(A.ABActivityNotes, '')))
	FROM tblABookActivity A
	INNER JOIN tblUserSecurity U ON U.UserID = A.ABActivityWhoEnteredUserLogin_FK
	LEFT JOIN tblActivityTypes T ON T.ActivityTypeUC = A.ABActivityTypeUC_FK
	WHERE A.ABActivityABookUC_FK = @ABookUniqueCode AND U.ABookUniqueCode_FK = @UserABookUC
	ORDER BY A.ABActivityDateTimeEntered DESC, A.ABActivityUC DESC
	RETURN ISNULL(@Activity, '')
END
GO

-- The Outlook categories the user maps the contact's entry types to (its own entry type and those of
-- tblABookEntryTypeDetail; tblOutlookCategoriesMap), comma separated; '' when none is mapped. The export to Outlook
-- (SRBLOutlook.ExportToOutlook) adds them to the contact item's categories.
CREATE FUNCTION udf_GetABookEntryTypeForSync (@ABookUniqueCode int, @UserID varchar(50))
RETURNS varchar(4000)
AS
BEGIN
	DECLARE @Categories varchar(4000), @Category varchar(255)
	SET @Categories = ''
	SET @Category = ''
	WHILE @Category IS NOT NULL
	BEGIN
		SET @Category = (SELECT MIN(M.OutlookCategoriesMapOutlookCategory) FROM tblOutlookCategoriesMap M
			WHERE M.OutlookCategoriesMapUserID_FK = @UserID AND M.OutlookCategoriesMapOutlookCategory > @Category
				AND (M.OutlookCategoriesMapABookEntryTypeUC_FK IN (SELECT ABookEntryTypeUC_FK FROM tblAddressBook WHERE ABookUniqueCode = @ABookUniqueCode)
					OR M.OutlookCategoriesMapABookEntryTypeUC_FK IN (SELECT ABookEntryTypeUC_FK FROM tblABookEntryTypeDetail WHERE ABookUniqueCode_FK = @ABookUniqueCode)))
		IF @Category IS NOT NULL SET @Categories = @Categories + CASE WHEN @Categories = '' THEN '' ELSE ',' END + @Category
	END
	RETURN @Categories
END
GO
