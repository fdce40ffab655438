''' <summary>
''' Stores and loads deal financing quotes through stored procedures and a few inline SQL
''' statements, along with the latest note and custom attributes attached to each quote. Each
''' database call follows the same sequence on the inherited members: set SQL, call
''' InitializeCommand, add parameters, then run ExecuteStoredProcedure or FillDataSet. Because SQL
''' and the command live on the instance, these steps must stay in that order.
''' SaveDealFinancingQuote chooses insert or update from the quote's unique code and then syncs its
''' note and attributes; reads go through ConvertDealFinancingQuoteDataRowToClass, which loads them
''' back. SaveDealFinancingQuoteCollection first soft-deletes the stored quotes missing from the
''' collection, then saves the ones marked for saving.
''' </summary>
Public Class SYSATRADealFinancingQuote
    Inherits SYSATRABase

    ''' <summary>
    ''' Custom attribute helper, keyed by eQuoteTable and the quote's unique code; it saves, loads
    ''' and deletes the attributes that belong to each quote.
    ''' </summary>
    Private objCustomAttribute As SYSATRACustomAttribute
    ''' <summary>
    ''' Notes helper; only the latest note of a quote is read or written, and it is linked to the
    ''' quote by setting NoteRecordUC_FK to the quote's unique code.
    ''' </summary>
    Private objNote As SYSATRANotes

    ''' <summary>
    ''' Both helpers are built with the same Company and Application as the base, so they work in
    ''' the same context; this instance owns them and releases them in Dispose.
    ''' </summary>
    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
        objCustomAttribute = New SYSATRACustomAttribute(Company, Application)
        objNote = New SYSATRANotes(Company, Application)
    End Sub

    ''' <summary>
    ''' Shadows rather than Overrides: calling Dispose through an SYSATRABase reference runs only the
    ''' base Dispose, leaving the note and custom attribute helpers undisposed.
    ''' </summary>
    Public Shadows Sub Dispose()
        MyBase.Dispose()
        objCustomAttribute.Dispose()
        objNote.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the result of the add or update, which is True whenever the procedure call returns.
    ''' The note and custom attribute steps that follow never change the return value. The latest
    ''' note property is read unconditionally, so it must not be Nothing.
    ''' </summary>
    Function SaveDealFinancingQuote(ByVal financingquote As clsDealFinancingQuote) As Boolean

        ' Val returns 0 for "", for "0" and for text that does not start with a digit, so all of
        ' those count as new. For example, "" becomes 0, a new code such as 57 is fetched, and the
        ' quote is inserted as "57". "12abc" gives 12, so the quote is updated.
        If Val(financingquote.DealFinancingQuoteUC) = 0 Then
            ' The new code is written back onto the caller's object before the insert. The insert
            ' sends it as the key, and the note link and custom attribute save below read it from
            ' the same property.
            financingquote.DealFinancingQuoteUC = CStr(GetNextUniqueCode("tblDealFinancingQuote", "DealFinancingQuoteUC", "", 0, False))
            SaveDealFinancingQuote = AddDealFinancingQuote(financingquote)
        Else
            SaveDealFinancingQuote = UpdateDealFinancingQuote(financingquote)
        End If

        ' There are three cases. An existing note code with empty text deletes that note. Any
        ' non-empty text saves the note. If both are empty, nothing happens. And is not
        ' short-circuiting, so both sides are always evaluated.
        If financingquote.DealFinancingQuoteLatestNote.NoteUC <> "" And financingquote.DealFinancingQuoteLatestNote.Note = "" Then
            objNote.DeleteNote(financingquote.DealFinancingQuoteLatestNote.NoteUC)
        ElseIf financingquote.DealFinancingQuoteLatestNote.Note <> "" Then
            ' For a new quote this key exists only after the code assignment above, so the link
            ' has to be set here rather than earlier.
            financingquote.DealFinancingQuoteLatestNote.NoteRecordUC_FK = financingquote.DealFinancingQuoteUC
            ' Appending "" turns Nothing into "", so a quote with no modifying user credits the
            ' note to the entering user's login; otherwise the modifier's login is used.
            If financingquote.DealFinancingQuoteWhoModifiedUserLogin_FK & "" = "" Then
                objNote.SaveNote(financingquote.DealFinancingQuoteLatestNote, financingquote.DealFinancingQuoteWhoEnteredUserLogin_FK)
            Else
                objNote.SaveNote(financingquote.DealFinancingQuoteLatestNote, financingquote.DealFinancingQuoteWhoModifiedUserLogin_FK)
            End If
        End If

        'save any custom attributes
        objCustomAttribute.SaveCustomAttributeCollection(FenriLio.Enums.eTables.eQuoteTable, CLng(financingquote.DealFinancingQuoteUC), financingquote.CustomAttributeCollection)

    End Function

    ''' <summary>
    ''' Sends every persisted property of the quote to usp_AddDealFinancingQuote. All properties are
    ''' strings, and the base SqlFormat helpers convert each to the value passed for its SQL type.
    ''' There is no path that returns False; the method returns True once ExecuteStoredProcedure
    ''' comes back.
    ''' </summary>
    Private Function AddDealFinancingQuote(ByVal financingquote As clsDealFinancingQuote) As Boolean
        SQL = "usp_AddDealFinancingQuote"
        InitializeCommand()
        ' The key comes from the caller, set in SaveDealFinancingQuote from GetNextUniqueCode. It
        ' is not read back from the procedure.
        AddParameter("@DealFinancingQuoteUC", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteUC, True, -1))
        AddParameter("@DealFinancingQuoteDealFinancingUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteDealFinancingUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteBrokerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteBrokerUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteBankUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteBankUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteBankerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteBankerUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteAmountRequested", SqlDbType.Money, 8, SqlFormatNumberValue(financingquote.DealFinancingQuoteAmountRequested, True, -1))
        AddParameter("@DealFinancingQuoteDateRequested", SqlDbType.DateTime, 16, SqlFormatDateValue(financingquote.DealFinancingQuoteDateRequested))
        AddParameter("@DealFinancingQuoteReceivedQuote", SqlDbType.Money, 8, SqlFormatNumberValue(financingquote.DealFinancingQuoteReceivedQuote, True, -1))
        AddParameter("@DealFinancingQuoteDateReceived", SqlDbType.DateTime, 16, SqlFormatDateValue(financingquote.DealFinancingQuoteDateReceived))
        AddParameter("@DealFinancingQuoteTermUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteTermUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteTerm", SqlDbType.VarChar, 50, SqlFormatCharValue(financingquote.DealFinancingQuoteTerm))
        AddParameter("@DealFinancingQuoteAmortUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteAmortUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteAmort", SqlDbType.VarChar, 50, SqlFormatCharValue(financingquote.DealFinancingQuoteAmort))
        AddParameter("@DealFinancingQuotePPPUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuotePPPUC_FK, True, -1))
        AddParameter("@DealFinancingQuotePPP", SqlDbType.VarChar, 250, SqlFormatCharValue(financingquote.DealFinancingQuotePPP))
        AddParameter("@DealFinancingQuoteFees", SqlDbType.VarChar, 4000, SqlFormatCharValue(financingquote.DealFinancingQuoteFees))
        AddParameter("@DealFinancingQuoteFeePct", SqlDbType.Money, 8, SqlFormatNumberValue(financingquote.DealFinancingQuoteFeePct, True, -1))
        AddParameter("@DealFinancingQuoteInterestRate", SqlDbType.Money, 8, SqlFormatNumberValue(financingquote.DealFinancingQuoteInterestRate, True, -1))
        AddParameter("@DealFinancingQuoteStatusUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteStatusUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteComments", SqlDbType.VarChar, 8000, SqlFormatCharValue(financingquote.DealFinancingQuoteComments))
        AddParameter("@DealFinancingQuoteDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(financingquote.DealFinancingQuoteDateTimeEntered))
        ' These two logins are the same fields SaveDealFinancingQuote uses to choose whose name
        ' goes on the latest note.
        AddParameter("@DealFinancingQuoteWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(financingquote.DealFinancingQuoteWhoEnteredUserLogin_FK))
        AddParameter("@DealFinancingQuoteDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(financingquote.DealFinancingQuoteDateTimeModified))
        AddParameter("@DealFinancingQuoteWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(financingquote.DealFinancingQuoteWhoModifiedUserLogin_FK))
        AddParameter("@DealFinancingQuoteIndexRate", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteIndexRate, True, -1))
        AddParameter("@DealFinancingQuoteSpreadRate", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteSpreadRate, True, -1))
        AddParameter("@DealFinancingQuoteOptionsUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteOptionsUC_FK, True, -1))
        AddParameter("@DealFinancingQuotePrepaymentAllowedPercent", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuotePrepaymentAllowedPercent, True, -1))
        AddParameter("@DealFinancingQuoteLoanToValue", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteLoanToValue, True, -1))
        AddParameter("@DealFinancingQuoteFloorRate", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteFloorRate, True, -1))
        AddParameter("@DealFinancingQuoteCapRate", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteCapRate, True, -1))
        AddParameter("@DealFinancingQuoteIndexUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteIndexUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteIndexed", SqlDbType.Bit, 1, SqlFormatBooleanValue(financingquote.DealFinancingQuoteIndexed, False))
        AddParameter("@DealFinancingQuoteIndexRateDate", SqlDbType.DateTime, 8, SqlFormatDateValue(financingquote.DealFinancingQuoteIndexRateDate))
        ' The soft-delete flag is sent with every insert. It is the same column the bulk update in
        ' DeleteDealFinancingQuotesOnDealFinancingNotInCollection sets to 1.
        AddParameter("@DealFinancingQuoteDeleted", SqlDbType.Bit, 1, SqlFormatBooleanValue(financingquote.DealFinancingQuoteDeleted, False))
        AddParameter("@DealFinancingQuotePrePaymentAllowedDollar", SqlDbType.Money, 8, SqlFormatNumberValue(financingquote.DealFinancingQuotePrePaymentAllowedDollar, True, -1))
        AddParameter("@DealFinancingQuoteOptions", SqlDbType.VarChar, 50, SqlFormatCharValue(financingquote.DealFinancingQuoteOptions))
        AddParameter("@DealFinancingQuotePrepaymentLockout", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuotePrepaymentLockout, True, -1))

        ExecuteStoredProcedure()
        AddDealFinancingQuote = True
    End Function

    ''' <summary>
    ''' Sends the same set of quote properties as the add, in the same order, to
    ''' usp_UpdateDealFinancingQuote. The unique code identifies the row, and True is returned once
    ''' the call completes.
    ''' </summary>
    Private Function UpdateDealFinancingQuote(ByVal financingquote As clsDealFinancingQuote) As Boolean
        SQL = "usp_UpdateDealFinancingQuote"
        InitializeCommand()
        ' The unique code is the key for the update. SaveDealFinancingQuote only comes here when
        ' Val of this code is non-zero.
        AddParameter("@DealFinancingQuoteUC", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteUC, True, -1))
        AddParameter("@DealFinancingQuoteDealFinancingUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteDealFinancingUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteBrokerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteBrokerUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteBankUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteBankUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteBankerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteBankerUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteAmountRequested", SqlDbType.Money, 8, SqlFormatNumberValue(financingquote.DealFinancingQuoteAmountRequested, True, -1))
        AddParameter("@DealFinancingQuoteDateRequested", SqlDbType.DateTime, 16, SqlFormatDateValue(financingquote.DealFinancingQuoteDateRequested))
        AddParameter("@DealFinancingQuoteReceivedQuote", SqlDbType.Money, 8, SqlFormatNumberValue(financingquote.DealFinancingQuoteReceivedQuote, True, -1))
        AddParameter("@DealFinancingQuoteDateReceived", SqlDbType.DateTime, 16, SqlFormatDateValue(financingquote.DealFinancingQuoteDateReceived))
        AddParameter("@DealFinancingQuoteTermUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteTermUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteTerm", SqlDbType.VarChar, 50, SqlFormatCharValue(financingquote.DealFinancingQuoteTerm))
        AddParameter("@DealFinancingQuoteAmortUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteAmortUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteAmort", SqlDbType.VarChar, 50, SqlFormatCharValue(financingquote.DealFinancingQuoteAmort))
        AddParameter("@DealFinancingQuotePPPUC_FK", SqlDbType.VarChar, 250, SqlFormatCharValue(financingquote.DealFinancingQuotePPPUC_FK))
        AddParameter("@DealFinancingQuotePPP", SqlDbType.VarChar, 250, SqlFormatCharValue(financingquote.DealFinancingQuotePPP))
        AddParameter("@DealFinancingQuoteFees", SqlDbType.VarChar, 4000, SqlFormatCharValue(financingquote.DealFinancingQuoteFees))
        AddParameter("@DealFinancingQuoteFeePct", SqlDbType.Money, 8, SqlFormatNumberValue(financingquote.DealFinancingQuoteFeePct, True, -1))
        AddParameter("@DealFinancingQuoteInterestRate", SqlDbType.Money, 8, SqlFormatNumberValue(financingquote.DealFinancingQuoteInterestRate, True, -1))
        AddParameter("@DealFinancingQuoteStatusUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteStatusUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteComments", SqlDbType.VarChar, 8000, SqlFormatCharValue(financingquote.DealFinancingQuoteComments))
        AddParameter("@DealFinancingQuoteDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(financingquote.DealFinancingQuoteDateTimeEntered))
        AddParameter("@DealFinancingQuoteWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(financingquote.DealFinancingQuoteWhoEnteredUserLogin_FK))
        AddParameter("@DealFinancingQuoteDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(financingquote.DealFinancingQuoteDateTimeModified))
        AddParameter("@DealFinancingQuoteWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(financingquote.DealFinancingQuoteWhoModifiedUserLogin_FK))
        AddParameter("@DealFinancingQuoteIndexRate", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteIndexRate, True, -1))
        AddParameter("@DealFinancingQuoteSpreadRate", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteSpreadRate, True, -1))
        AddParameter("@DealFinancingQuoteOptionsUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteOptionsUC_FK, True, -1))
        AddParameter("@DealFinancingQuotePrepaymentAllowedPercent", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuotePrepaymentAllowedPercent, True, -1))
        AddParameter("@DealFinancingQuoteLoanToValue", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteLoanToValue, True, -1))
        AddParameter("@DealFinancingQuoteFloorRate", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteFloorRate, True, -1))
        AddParameter("@DealFinancingQuoteCapRate", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteCapRate, True, -1))
        AddParameter("@DealFinancingQuoteIndexUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(financingquote.DealFinancingQuoteIndexUC_FK, True, -1))
        AddParameter("@DealFinancingQuoteIndexed", SqlDbType.Bit, 1, SqlFormatBooleanValue(financingquote.DealFinancingQuoteIndexed, False))
        AddParameter("@DealFinancingQuoteIndexRateDate", SqlDbType.DateTime, 8, SqlFormatDateValue(financingquote.DealFinancingQuoteIndexRateDate))
        ' The deleted flag is sent on update too, so saving a quote writes whatever flag value the
        ' object currently holds.
        AddParameter("@DealFinancingQuoteDeleted", SqlDbType.Bit, 1, SqlFormatBooleanValue(financingquote.DealFinancingQuoteDeleted, False))
        AddParameter("@DealFinancingQuotePrePaymentAllowedDollar", SqlDbType.Money, 8, SqlFormatNumberValue(financingquote.DealFinancingQuotePrePaymentAllowedDollar, True, -1))
        AddParameter("@DealFinancingQuoteOptions", SqlDbType.VarChar, 50, SqlFormatCharValue(financingquote.DealFinancingQuoteOptions))
        AddParameter("@DealFinancingQuotePrepaymentLockout", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(financingquote.DealFinancingQuotePrepaymentLockout, True, -1))
        ExecuteStoredProcedure()
        UpdateDealFinancingQuote = True
    End Function

    ''' <summary>
    ''' Loads a single quote by unique code. Only the first row is used if the procedure returns
    ''' several. When no row matches, a new empty clsDealFinancingQuote is returned instead of
    ''' Nothing, so callers must check its fields to detect a missing quote.
    ''' </summary>
    Function GetDealFinancingQuote(ByVal UniqueCode As Long) As clsDealFinancingQuote
        Dim ds As New DataSet
        Dim dt As DataTable
        SQL = "usp_GetDealFinancingQuote"
        InitializeCommand()
        AddParameter("@DealFinancingQuoteUC", SqlDbType.Int, 4, UniqueCode)
        ' The table name passed to FillDataSet must match the one read on the next line; ds.Tables
        ' returns Nothing for a name it does not hold.
        FillDataSet(ds, "usp_GetDealFinancingQuote")
        dt = ds.Tables("usp_GetDealFinancingQuote")
        If dt.Rows.Count > 0 Then
            GetDealFinancingQuote = ConvertDealFinancingQuoteDataRowToClass(dt.Rows(0))
        Else
            GetDealFinancingQuote = New clsDealFinancingQuote
        End If
    End Function
    ''' <summary>
    ''' Calls a separate procedure for this quote and leaves its custom attributes alone, unlike
    ''' DeleteDealFinancingQuote. It returns True once the procedure call returns.
    ''' </summary>
    Function DeleteDealFinancingQuoteFake(ByVal UniqueCode As Long) As Boolean
        SQL = "usp_DeleteDealFinancingQuoteFake"
        InitializeCommand()
        AddParameter("@DealFinancingQuoteUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()
        Return True
    End Function
    ''' <summary>
    ''' The quote's custom attributes are removed before the quote row itself. If the row delete
    ''' then throws, the attributes are already gone.
    ''' </summary>
    Function DeleteDealFinancingQuote(ByVal UniqueCode As Long) As Boolean

        'deletedependencies
        Call objCustomAttribute.DeleteCustomAttributesOnRecord(FenriLio.Enums.eTables.eQuoteTable, UniqueCode)

        'delete the record
        SQL = "usp_DeleteDealFinancingQuote"
        ' InitializeCommand picks up the procedure name assigned to SQL just above, so the
        ' assignment has to come first.
        InitializeCommand()
        AddParameter("@DealFinancingQuoteUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()
        DeleteDealFinancingQuote = True
    End Function
    ''' <summary>
    ''' Selection is changed only through this procedure and its UnSelect counterpart.
    ''' DealFinancingQuoteSelected is read when a row is converted, but the add and update never
    ''' send it.
    ''' </summary>
    Function SelectDealFinancingQuote(ByVal UniqueCode As Long) As Boolean
        SQL = "usp_SelectDealFinancingQuote"
        InitializeCommand()
        AddParameter("@DealFinancingQuoteUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()
        SelectDealFinancingQuote = True
    End Function
    ''' <summary>
    ''' The counterpart of SelectDealFinancingQuote, with the same single key parameter. It returns
    ''' True once the procedure call returns.
    ''' </summary>
    Function UnSelectDealFinancingQuote(ByVal UniqueCode As Long) As Boolean
        SQL = "usp_UnSelectDealFinancingQuote"
        InitializeCommand()
        AddParameter("@DealFinancingQuoteUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()
        UnSelectDealFinancingQuote = True
    End Function

    ''' <summary>
    ''' No return type is declared, so the result is an Object holding True. Each call writes one
    ''' row recording a field's display name with its old and new text, and who made the change.
    ''' </summary>
    Function AddQuoteHistory(ByVal quoteuc As Long, ByVal Title As String, ByVal oldfield As String, ByVal newfield As String, ByVal whomodified As String)
        ' The history key is generated the same way a quote key is in SaveDealFinancingQuote, from
        ' tblQuoteHistory and its QuoteHistoryUC column.
        Dim uc As Long = GetNextUniqueCode("tblQuoteHistory", "QuoteHistoryUC", "", 0, False)
        SQL = "usp_AddQuoteHistory"
        InitializeCommand()
        ' The Long values are turned into strings because SqlFormatNumberValue is given string
        ' input everywhere in this class.
        AddParameter("@QuoteHistoryUC", SqlDbType.Int, 4, SqlFormatNumberValue(CStr(uc), True, -1))
        AddParameter("@QuoteHistoryDealFinancingUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(CStr(quoteuc), True, -1))
        AddParameter("@QuoteHistoryFieldDisplayName", SqlDbType.VarChar, 255, SqlFormatCharValue(Title))
        AddParameter("@QuoteHistoryFromValue", SqlDbType.VarChar, 255, SqlFormatCharValue(oldfield))
        AddParameter("@QuoteHistoryToValue", SqlDbType.VarChar, 255, SqlFormatCharValue(newfield))
        AddParameter("@QuoteHistoryWhoModified", SqlDbType.VarChar, 100, SqlFormatCharValue(whomodified))
        ' The timestamp is the application machine's local clock at the time of the call, not a
        ' value supplied by the caller.
        AddParameter("@QuoteHistoryDateTimeModified", SqlDbType.DateTime, 8, Now)
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Physically deletes every quote row whose financing key matches, using an inline statement
    ''' rather than the soft-delete flag. Because the key is a Long, CStr yields only digits; for
    ''' example, 42 produces "... = 42".
    ''' </summary>
    Function DeleteDealFinancingQuotesOnDealFinancing(ByVal DealFinancinguc As Long) As Boolean
        SQL = "DELETE FROM tblDealFinancingQuote WHERE [DealFinancingQuoteDealFinancingUC_FK] = " & CStr(DealFinancinguc)
        InitializeCommand()
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Builds a comma-separated list of the collection's numeric unique codes and flags every other
    ''' quote of the financing as deleted. For example, codes "5", "" and "9" give "5,9". New quotes
    ''' with empty codes are skipped, and a code of "0" is numeric, so it is kept in the list.
    ''' </summary>
    Function DeleteDealFinancingQuotesOnDealFinancingNotInCollection(ByVal DealFinancinguc As Long, ByVal DealFinancingQuotecol As clsDealFinancingQuoteCollection) As Boolean
        Dim financingquote As clsDealFinancingQuote
        Dim unique As String
        For Each financingquote In DealFinancingQuotecol
            If IsNumeric(financingquote.DealFinancingQuoteUC) Then
                ' unique starts as Nothing, which compares equal to "" in VB and concatenates as
                ' empty text, so the separator appears only before the second and later codes.
                unique = unique & IIf(unique = "", "", ",") & financingquote.DealFinancingQuoteUC
            End If
        Next
        ' An empty list would make "NOT IN ( )" invalid SQL. So when no code qualifies, the
        ' statement without that clause is used, which flags every quote of the financing.
        If unique = "" Then
            SQL = "UPDATE tblDealFinancingQuote SET DealFinancingQuoteDeleted=1 WHERE DealFinancingQuoteDealFinancingUC_FK=" & CStr(DealFinancinguc)
        Else
            SQL = "UPDATE tblDealFinancingQuote SET DealFinancingQuoteDeleted=1 WHERE DealFinancingQuoteDealFinancingUC_FK=" & CStr(DealFinancinguc) & " AND DealFinancingQuoteUC NOT IN ( " & unique & ")"
        End If
        InitializeCommand()
        ExecuteStoredProcedure()
        Return True
    End Function
    ''' <summary>
    ''' The soft delete runs first, while new quotes still have no numeric code. The inserts that
    ''' follow are not covered by that update. Quotes that are not marked for saving are left
    ''' untouched but protected, because their codes are in the keep list.
    ''' </summary>
    Function SaveDealFinancingQuoteCollection(ByVal DealFinancingUC As Long, ByVal DealFinancingQuotecol As clsDealFinancingQuoteCollection) As Boolean
        DeleteDealFinancingQuotesOnDealFinancingNotInCollection(DealFinancingUC, DealFinancingQuotecol)
        Dim financingquote As clsDealFinancingQuote
        For Each financingquote In DealFinancingQuotecol
            ' Every item is attached to this financing in memory, including items that are not
            ' marked to save. Only the marked ones are written.
            financingquote.DealFinancingQuoteDealFinancingUC_FK = CStr(DealFinancingUC)
            If financingquote.MarkToSave Then SaveDealFinancingQuote(financingquote)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Returns one converted quote per row, or an empty collection when the financing has no
    ''' quotes. Each conversion also loads that quote's latest note and custom attributes, so every
    ''' row triggers two more helper calls.
    ''' </summary>
    Function GetDealFinancingQuoteCollection(ByVal DealFinancingUC As Long) As clsDealFinancingQuoteCollection
        Dim ds As New DataSet
        Dim dt As DataTable
        Dim counter As Integer
        Dim coll As New clsDealFinancingQuoteCollection
        SQL = "usp_GetDealFinancingQuotesOnDealFinancing"
        InitializeCommand()
        AddParameter("@DealFinancingUC", SqlDbType.Int, 4, DealFinancingUC)
        FillDataSet(ds, "usp_GetDealFinancingQuotesOnDealFinancing")
        dt = ds.Tables("usp_GetDealFinancingQuotesOnDealFinancing")
        If dt.Rows.Count > 0 Then
            For counter = 0 To dt.Rows.Count - 1
                AddDealFinancingQuoteRowToCollection(dt.Rows(counter), coll)
            Next
        End If
        GetDealFinancingQuoteCollection = coll
    End Function
    ''' <summary>
    ''' Appending "" to each column turns DBNull into "", so a null FeePct arrives as "". Numbers
    ''' and dates become text through CStr using the current culture. After the columns, the latest
    ''' note and custom attributes are loaded using the unique code just read.
    ''' </summary>
    Private Function ConvertDealFinancingQuoteDataRowToClass(ByVal row As DataRow) As clsDealFinancingQuote
        Dim obj As New clsDealFinancingQuote
        obj.DealFinancingQuoteUC = CStr(row("DealFinancingQuoteUC") & "")
        obj.DealFinancingQuoteDealFinancingUC_FK = CStr(row("DealFinancingQuoteDealFinancingUC_FK") & "")
        obj.DealFinancingQuoteBrokerUC_FK = CStr(row("DealFinancingQuoteBrokerUC_FK") & "")
        obj.DealFinancingQuoteBankUC_FK = CStr(row("DealFinancingQuoteBankUC_FK") & "")
        obj.DealFinancingQuoteBankerUC_FK = CStr(row("DealFinancingQuoteBankerUC_FK") & "")
        obj.DealFinancingQuoteAmountRequested = CStr(row("DealFinancingQuoteAmountRequested") & "")
        obj.DealFinancingQuoteDateRequested = CStr(row("DealFinancingQuoteDateRequested") & "")
        obj.DealFinancingQuoteReceivedQuote = CStr(row("DealFinancingQuoteReceivedQuote") & "")
        obj.DealFinancingQuoteDateReceived = CStr(row("DealFinancingQuoteDateReceived") & "")
        obj.DealFinancingQuoteTermUC_FK = CStr(row("DealFinancingQuoteTermUC_FK") & "")
        obj.DealFinancingQuoteTerm = CStr(row("DealFinancingQuoteTerm") & "")
        obj.DealFinancingQuoteAmortUC_FK = CStr(row("DealFinancingQuoteAmortUC_FK") & "")
        obj.DealFinancingQuoteAmort = CStr(row("DealFinancingQuoteAmort") & "")
        obj.DealFinancingQuotePPPUC_FK = CStr(row("DealFinancingQuotePPPUC_FK") & "")
        obj.DealFinancingQuotePPP = CStr(row("DealFinancingQuotePPP") & "")
        obj.DealFinancingQuoteFees = CStr(row("DealFinancingQuoteFees") & "")
        obj.DealFinancingQuoteFeePct = CStr(row("DealFinancingQuoteFeePct") & "")
        obj.DealFinancingQuoteInterestRate = CStr(row("DealFinancingQuoteInterestRate") & "")
        obj.DealFinancingQuoteStatusUC_FK = CStr(row("DealFinancingQuoteStatusUC_FK") & "")
        obj.DealFinancingQuoteComments = CStr(row("DealFinancingQuoteComments") & "")
        obj.DealFinancingQuoteDateTimeEntered = CStr(row("DealFinancingQuoteDateTimeEntered") & "")
        obj.DealFinancingQuoteWhoEnteredUserLogin_FK = CStr(row("DealFinancingQuoteWhoEnteredUserLogin_FK") & "")
        obj.DealFinancingQuoteDateTimeModified = CStr(row("DealFinancingQuoteDateTimeModified") & "")
        obj.DealFinancingQuoteWhoModifiedUserLogin_FK = CStr(row("DealFinancingQuoteWhoModifiedUserLogin_FK") & "")
        obj.DealFinancingQuoteLoanToValue = CStr(row("DealFinancingQuoteLoanToValue") & "")
        obj.DealFinancingQuoteOptionsUC_FK = CStr(row("DealFinancingQuoteOptionsUC_FK") & "")
        obj.DealFinancingQuotePrepaymentAllowedPercent = CStr(row("DealFinancingQuotePrepaymentAllowedPercent") & "")
        obj.DealFinancingQuoteIndexUC_FK = CStr(row("DealFinancingQuoteIndexUC_FK") & "")
        obj.DealFinancingQuoteIndexRate = CStr(row("DealFinancingQuoteIndexRate") & "")
        obj.DealFinancingQuoteIndexRateDate = CStr(row("DealFinancingQuoteIndexRateDate") & "")
        obj.DealFinancingQuoteSpreadRate = CStr(row("DealFinancingQuoteSpreadRate") & "")
        obj.DealFinancingQuoteFloorRate = CStr(row("DealFinancingQuoteFloorRate") & "")
        obj.DealFinancingQuoteCapRate = CStr(row("DealFinancingQuoteCapRate") & "")
        ' Selected is read here even though the add and update never write it; only the Select and
        ' UnSelect procedures change it.
        obj.DealFinancingQuoteSelected = CStr(row("DealFinancingQuoteSelected") & "")
        obj.DealFinancingQuoteDeleted = CStr(row("DealFinancingQuoteDeleted") & "")
        obj.DealFinancingQuotePrePaymentAllowedDollar = CStr(row("DealFinancingQuotePrePaymentAllowedDollar") & "")
        obj.DealFinancingQuoteIndexed = CStr(row("DealFinancingQuoteIndexed") & "")
        obj.DealFinancingQuoteOptions = CStr(row("DealFinancingQuoteOptions") & "")
        obj.DealFinancingQuotePrepaymentLockout = CStr(row("DealFinancingQuotePrepaymentLockout") & "")

        ' This lookup depends on DealFinancingQuoteUC already being set from the row above, so it
        ' has to stay after the column copies.
        obj.DealFinancingQuoteLatestNote = objNote.GetLatestNote(obj.DealFinancingQuoteUC, FenriLio.Enums.eTables.eQuoteTable)

        ' CLng converts the code text read from the row. It throws if that text is not numeric.
        obj.CustomAttributeCollection = objCustomAttribute.GetCustomAttributeCollection(FenriLio.Enums.eTables.eQuoteTable, CLng(obj.DealFinancingQuoteUC))

        Return obj
    End Function
    ''' <summary>
    ''' Converts one row, including its note and attribute lookups, and appends it to the caller's
    ''' collection, which is modified in place.
    ''' </summary>
    Private Sub AddDealFinancingQuoteRowToCollection(ByVal row As DataRow, ByVal coll As clsDealFinancingQuoteCollection)
        Dim obj As clsDealFinancingQuote
        obj = ConvertDealFinancingQuoteDataRowToClass(row)
        coll.Add(obj)
    End Sub

End Class
