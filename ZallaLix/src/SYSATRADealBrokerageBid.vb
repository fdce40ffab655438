' Saves, loads, deletes and tracks changes to brokerage bids on a deal, using stored procedures
' and raw SQL run through the command helpers inherited from SYSATRABase, and keeps each bid's
' latest note and custom attributes in step with the bid row. SaveDealBrokerageBid inserts when
' the bid's unique code is zero and updates otherwise. It then saves or deletes the note and saves
' the custom attributes. When SoftwareLevel exceeds 1, it reloads the bid and writes one history
' row for each field that differs from a snapshot taken before the save. Every read goes through
' ConvertDealBrokerageBidDataRowToClass, which also pulls the note and attributes for each row.
' Each database call follows the same order: set SQL, call InitializeCommand, add parameters, then
' execute or fill a DataSet, because SQL and the command are base-class state shared by all
' methods.
Imports FenriLio.Enums

Public Class SYSATRADealBrokerageBid
    Inherits SYSATRABase

#Region "Private Vars"
    ''' <summary>
    ''' Custom attribute helper built with the same Company and Application as this object; bid
    ''' attributes are saved, loaded and deleted under eTables.eBidTable and the bid's unique code.
    ''' </summary>
    Private objCustomAttribute As SYSATRACustomAttribute
    ''' <summary>
    ''' Notes helper used to load, save and delete the latest note attached to each bid.
    ''' </summary>
    Private objNote As SYSATRANotes
#End Region

#Region "Constructor / Destructor"
    ''' <summary>
    ''' Passes the same Company and Application to the base class and to both helpers.
    ''' </summary>
    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
        Me.objCustomAttribute = New SYSATRACustomAttribute(Company, Application)
        objNote = New SYSATRANotes(Company, Application)
    End Sub
    ''' <summary>
    ''' Disposes the base first and then both helpers created in the constructor.
    ''' </summary>
    Overloads Sub Dispose()
        MyBase.Dispose()
        objCustomAttribute.Dispose()
        objNote.Dispose()
    End Sub
#End Region

#Region "Save"

    ''' <summary>
    ''' Returns the result of the add or update; both return True whenever ExecuteStoredProcedure
    ''' returns, so the value does not reflect rows affected. The note, custom attributes and
    ''' history are written after the bid row, so they can refer to its code, including a newly
    ''' assigned one.
    ''' </summary>
    Public Function SaveDealBrokerageBid(ByVal brokbid As clsDealBrokerageBid) As Boolean
        ' Starts as a blank bid, so when no snapshot is taken the history comparison below runs
        ' against empty fields.
        Dim backup As New clsDealBrokerageBid
        Dim ret As Boolean
        ' The snapshot is read from the database only when history is tracked (SoftwareLevel above
        ' 1) and the bid already has a code; Val of an empty or non-numeric code gives 0, so such
        ' a bid counts as new.
        If SoftwareLevel > 1 Then
            If Val(brokbid.DealBrokerageBidUC) <> 0 Then
                backup = GetDealBrokerageBid(CLng(brokbid.DealBrokerageBidUC))
            End If
        End If

        ' Example: a UC of "" gives Val 0, so the next code for tblDealBrokerageBid is assigned to
        ' the bid before the insert, and that code is then used for the note link and the custom
        ' attributes.
        If Val(brokbid.DealBrokerageBidUC) = 0 Then
            brokbid.DealBrokerageBidUC = GetNextUniqueCode("tblDealBrokerageBid", "DealBrokerageBidUC")
            ret = AddDealBrokerageBid(brokbid)
        Else
            ret = UpdateDealBrokerageBid(brokbid)
        End If

        ' Note rules: an existing note code with empty text deletes the note, any non-empty text
        ' saves the note linked to this bid, and when both are empty nothing happens. Both sides
        ' of And are always evaluated.
        If brokbid.DealBrokerageBidLatestNote.NoteUC <> "" And brokbid.DealBrokerageBidLatestNote.Note = "" Then
            objNote.DeleteNote(brokbid.DealBrokerageBidLatestNote.NoteUC)
        ElseIf brokbid.DealBrokerageBidLatestNote.Note <> "" Then
            brokbid.DealBrokerageBidLatestNote.NoteRecordUC_FK = brokbid.DealBrokerageBidUC
            ' Appending "" turns Nothing into an empty string, so a bid with no modifier login
            ' saves the note under the login that entered it.
            If (brokbid.DealBrokerageBidWhoModifiedUserLogin_FK & "") = "" Then
                objNote.SaveNote(brokbid.DealBrokerageBidLatestNote, brokbid.DealBrokerageBidWhoEnteredUserLogin_FK)
            Else
                objNote.SaveNote(brokbid.DealBrokerageBidLatestNote, brokbid.DealBrokerageBidWhoModifiedUserLogin_FK)
            End If
        End If

        ' Custom attributes are saved on every call, for new and existing bids alike.
        objCustomAttribute.SaveCustomAttributeCollection(eTables.eBidTable, CLng(brokbid.DealBrokerageBidUC), brokbid.CustomAttributeCollection)

        ' Reloads the bid so the history compares stored values with the snapshot. The
        ' reassignment only changes the local reference; the caller's object is not replaced.
        If SoftwareLevel > 1 Then
            brokbid = GetDealBrokerageBid(CLng(brokbid.DealBrokerageBidUC))
            BidHistoryField(backup, brokbid)
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Inserts the bid through usp_AddDealBrokerageBid with every field of the object. The unique
    ''' code must already be set by SaveDealBrokerageBid.
    ''' </summary>
    Private Function AddDealBrokerageBid(ByVal brokbid As clsDealBrokerageBid) As Boolean

        SQL = "usp_AddDealBrokerageBid"
        InitializeCommand()
        AddParameter("@DealBrokerageBidUC", SqlDbType.Int, 4, SqlFormatNumberValue(brokbid.DealBrokerageBidUC, True))
        AddParameter("@DealBrokerageBidDealBrokerageUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokbid.DealBrokerageBidDealBrokerageUC_FK, True))
        AddParameter("@DealBrokerageBidStatusUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokbid.DealBrokerageBidStatusUC_FK, True))
        AddParameter("@DealBrokerageBidBrokerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokbid.DealBrokerageBidBrokerUC_FK, True))
        AddParameter("@DealBrokerageBidBidderUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokbid.DealBrokerageBidBidderUC_FK, True))
        AddParameter("@DealBrokerageBidPrice", SqlDbType.Money, 8, SqlFormatNumberValue(brokbid.DealBrokerageBidPrice, True))
        AddParameter("@DealBrokerageBidDate", SqlDbType.DateTime, 16, SqlFormatDateValue(brokbid.DealBrokerageBidDate))
        AddParameter("@DealBrokerageBidFees", SqlDbType.VarChar, 20, SqlFormatCharValue(brokbid.DealBrokerageBidFees))
        AddParameter("@DealBrokerageBidComments", SqlDbType.VarChar, 8000, SqlFormatCharValue(brokbid.DealBrokerageBidComments))
        AddParameter("@DealBrokerageBidDepositRequired", SqlDbType.VarChar, 20, SqlFormatCharValue(brokbid.DealBrokerageBidDepositRequired))
        AddParameter("@DealBrokerageBidDueDiligencePeriod", SqlDbType.VarChar, 20, SqlFormatCharValue(brokbid.DealBrokerageBidDueDiligencePeriod))
        AddParameter("@DealBrokerageBidSellerLastPrice", SqlDbType.Money, 8, SqlFormatNumberValue(brokbid.DealBrokerageBidSellerLastPrice, True))
        AddParameter("@DealBrokerageBidSellerLastPriceDate", SqlDbType.DateTime, 16, SqlFormatDateValue(brokbid.DealBrokerageBidSellerLastPriceDate))
        AddParameter("@DealBrokerageBidBuyerLastPrice", SqlDbType.Money, 8, SqlFormatNumberValue(brokbid.DealBrokerageBidBuyerLastPrice, True))
        AddParameter("@DealBrokerageBidBuyerLastPriceDate", SqlDbType.DateTime, 16, SqlFormatDateValue(brokbid.DealBrokerageBidBuyerLastPriceDate))
        AddParameter("@DealBrokerageBidInitialDeposit", SqlDbType.Money, 8, SqlFormatNumberValue(brokbid.DealBrokerageBidInitialDeposit, True))
        AddParameter("@DealBrokerageBidSecondDeposit", SqlDbType.Money, 8, SqlFormatNumberValue(brokbid.DealBrokerageBidSecondDeposit, True))
        AddParameter("@DealBrokerageBidClosingDate", SqlDbType.DateTime, 16, SqlFormatDateValue(brokbid.DealBrokerageBidClosingDate))
        AddParameter("@DealBrokerageBidClosingDays", SqlDbType.VarChar, 20, SqlFormatNumberValue(brokbid.DealBrokerageBidClosingDays, True))
        AddParameter("@DealBrokerageBidMortgageContingency", SqlDbType.Money, 8, SqlFormatNumberValue(brokbid.DealBrokerageBidMortgageContingency, True))
        AddParameter("@DealBrokerageBidDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(brokbid.DealBrokerageBidDateTimeEntered))
        AddParameter("@DealBrokerageBidWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(brokbid.DealBrokerageBidWhoEnteredUserLogin_FK))
        AddParameter("@DealBrokerageBidDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(brokbid.DealBrokerageBidDateTimeModified))
        AddParameter("@DealBrokerageBidWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(brokbid.DealBrokerageBidWhoModifiedUserLogin_FK))
        ' A new row is always stored as not deleted, whatever the object's Deleted flag holds.
        AddParameter("@DealBrokerageBidDeleted", SqlDbType.Bit, 1, False)
        AddParameter("@DealBrokerageBidHasMortgageContingency", SqlDbType.Bit, 1, SqlFormatBooleanValue(brokbid.DealBrokerageBidHasMortgageContingency, False))
        ExecuteStoredProcedure()

        Return True

    End Function

    ''' <summary>
    ''' Passes the same parameters as AddDealBrokerageBid, except that Deleted is taken from the
    ''' object, so an update can set or clear the soft-delete flag.
    ''' </summary>
    Private Function UpdateDealBrokerageBid(ByVal brokbid As clsDealBrokerageBid) As Boolean

        SQL = "usp_UpdateDealBrokerageBid"
        InitializeCommand()
        AddParameter("@DealBrokerageBidUC", SqlDbType.Int, 4, SqlFormatNumberValue(brokbid.DealBrokerageBidUC, True))
        AddParameter("@DealBrokerageBidDealBrokerageUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokbid.DealBrokerageBidDealBrokerageUC_FK, True))
        AddParameter("@DealBrokerageBidStatusUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokbid.DealBrokerageBidStatusUC_FK, True))
        AddParameter("@DealBrokerageBidBrokerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokbid.DealBrokerageBidBrokerUC_FK, True))
        AddParameter("@DealBrokerageBidBidderUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokbid.DealBrokerageBidBidderUC_FK, True))
        AddParameter("@DealBrokerageBidPrice", SqlDbType.Money, 8, SqlFormatNumberValue(brokbid.DealBrokerageBidPrice, True))
        AddParameter("@DealBrokerageBidDate", SqlDbType.DateTime, 16, SqlFormatDateValue(brokbid.DealBrokerageBidDate))
        AddParameter("@DealBrokerageBidFees", SqlDbType.VarChar, 20, SqlFormatCharValue(brokbid.DealBrokerageBidFees))
        AddParameter("@DealBrokerageBidComments", SqlDbType.VarChar, 8000, SqlFormatCharValue(brokbid.DealBrokerageBidComments))
        AddParameter("@DealBrokerageBidDepositRequired", SqlDbType.VarChar, 20, SqlFormatCharValue(brokbid.DealBrokerageBidDepositRequired))
        AddParameter("@DealBrokerageBidDueDiligencePeriod", SqlDbType.VarChar, 20, SqlFormatCharValue(brokbid.DealBrokerageBidDueDiligencePeriod))
        AddParameter("@DealBrokerageBidSellerLastPrice", SqlDbType.Money, 8, SqlFormatNumberValue(brokbid.DealBrokerageBidSellerLastPrice, True))
        AddParameter("@DealBrokerageBidSellerLastPriceDate", SqlDbType.DateTime, 16, SqlFormatDateValue(brokbid.DealBrokerageBidSellerLastPriceDate))
        AddParameter("@DealBrokerageBidBuyerLastPrice", SqlDbType.Money, 8, SqlFormatNumberValue(brokbid.DealBrokerageBidBuyerLastPrice, True))
        AddParameter("@DealBrokerageBidBuyerLastPriceDate", SqlDbType.DateTime, 16, SqlFormatDateValue(brokbid.DealBrokerageBidBuyerLastPriceDate))
        AddParameter("@DealBrokerageBidInitialDeposit", SqlDbType.Money, 8, SqlFormatNumberValue(brokbid.DealBrokerageBidInitialDeposit, True))
        AddParameter("@DealBrokerageBidSecondDeposit", SqlDbType.Money, 8, SqlFormatNumberValue(brokbid.DealBrokerageBidSecondDeposit, True))
        AddParameter("@DealBrokerageBidClosingDate", SqlDbType.DateTime, 16, SqlFormatDateValue(brokbid.DealBrokerageBidClosingDate))
        AddParameter("@DealBrokerageBidClosingDays", SqlDbType.VarChar, 20, SqlFormatNumberValue(brokbid.DealBrokerageBidClosingDays, True))
        AddParameter("@DealBrokerageBidMortgageContingency", SqlDbType.Money, 8, SqlFormatNumberValue(brokbid.DealBrokerageBidMortgageContingency, True))
        AddParameter("@DealBrokerageBidDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(brokbid.DealBrokerageBidDateTimeEntered))
        AddParameter("@DealBrokerageBidWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(brokbid.DealBrokerageBidWhoEnteredUserLogin_FK))
        AddParameter("@DealBrokerageBidDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(brokbid.DealBrokerageBidDateTimeModified))
        AddParameter("@DealBrokerageBidWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(brokbid.DealBrokerageBidWhoModifiedUserLogin_FK))
        AddParameter("@DealBrokerageBidDeleted", SqlDbType.Bit, 1, SqlFormatBooleanValue(brokbid.DealBrokerageBidDeleted, False))
        AddParameter("@DealBrokerageBidHasMortgageContingency", SqlDbType.Bit, 1, SqlFormatBooleanValue(brokbid.DealBrokerageBidHasMortgageContingency, False))
        ExecuteStoredProcedure()

        Return True

    End Function

#End Region

#Region "Get"
    ''' <summary>
    ''' Returns a blank clsDealBrokerageBid instead of Nothing when no row matches. If several rows
    ''' come back, only the first is used.
    ''' </summary>
    Public Function GetDealBrokerageBid(ByVal UniqueCode As Long) As clsDealBrokerageBid

        Dim ds As New DataSet
        Dim dt As DataTable
        Dim brokbid As clsDealBrokerageBid

        SQL = "usp_GetDealBrokerageBid"
        InitializeCommand()
        AddParameter("@DealBrokerageBidUC", SqlDbType.Int, 4, UniqueCode)
        FillDataSet(ds, "usp_GetDealBrokerageBid")
        ' The table is found by the name passed to FillDataSet just above; the two strings must
        ' match.
        dt = ds.Tables("usp_GetDealBrokerageBid")

        If dt.Rows.Count > 0 Then
            brokbid = ConvertDealBrokerageBidDataRowToClass(dt.Rows(0))
        Else
            brokbid = New clsDealBrokerageBid
        End If

        Return brokbid

    End Function

#End Region

#Region "Delete"
    ''' <summary>
    ''' Removes the bid's custom attributes before calling the delete procedure.
    ''' </summary>
    Public Function DeleteDealBrokerageBid(ByVal UniqueCode As Long) As Boolean

        objCustomAttribute.DeleteCustomAttributesOnRecord(eTables.eBidTable, UniqueCode)

        SQL = "usp_DeleteDealBrokerageBid"
        InitializeCommand()
        AddParameter("@DealBrokerageBidUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        Return True

    End Function
    ''' <summary>
    ''' Calls only usp_DeleteDealBrokerageBidFake and leaves the custom attributes in place, unlike
    ''' DeleteDealBrokerageBid.
    ''' </summary>
    Public Function DeleteDealBrokerageBidFake(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_DeleteDealBrokerageBidFake"
        InitializeCommand()
        AddParameter("@DealBrokerageBidUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        Return True

    End Function
#End Region

#Region "Select / Unselect"

    ''' <summary>
    ''' Runs usp_SelectDealBrokerageBid for one bid; the stored select state is read back into
    ''' DealBrokerageBidSelect when the bid is loaded.
    ''' </summary>
    Public Function SelectDealBrokerageBid(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_SelectDealBrokerageBid"
        InitializeCommand()
        AddParameter("@DealBrokerageBidUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        Return True

    End Function

    ''' <summary>
    ''' Counterpart of SelectDealBrokerageBid, using usp_UnSelectDealBrokerageBid.
    ''' </summary>
    Public Function UnSelectDealBrokerageBid(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_UnSelectDealBrokerageBid"
        InitializeCommand()
        AddParameter("@DealBrokerageBidUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()
        Return True

    End Function

    Public Function AddBidHistory(ByVal Biduc As Long, ByVal Title As String, ByVal oldfield As String, ByVal newfield As String, _
                                  ByVal whomodified As String)
        Dim result
        Dim lngNextUC As Long
        lngNextUC = GetNextUniqueCode("tblBidHistory", "BidHistoryUC")

        SQL = "usp_AddBidHistory"
        InitializeCommand()
        AddParameter("@BidHistoryUC", SqlDbType.Int, 4, SqlFormatNumberValue(lngNextUC, True))
        AddParameter("@BidHistoryDealFinancingUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(Biduc, True))
        AddParameter("@BidHistoryFieldDisplayName", SqlDbType.VarChar, 255, SqlFormatCharValue(Title))
        AddParameter("@BidHistoryFromValue", SqlDbType.VarChar, 255, SqlFormatCharValue(oldfield))
        AddParameter("@BidHistoryToValue", SqlDbType.VarChar, 255, SqlFormatCharValue(newfield))
        AddParameter("@BidHistoryWhoModified", SqlDbType.VarChar, 100, SqlFormatCharValue(whomodified))
        ' Now is the local clock of the machine running this code, not the database server's time.
        AddParameter("@BidHistoryDateTimeModified", SqlDbType.DateTime, 8, Now)
        ExecuteStoredProcedure()
        result = True
        Return result
    End Function

#End Region

#Region "Deal"

    ''' <summary>
    ''' Removes every bid row for the brokerage with a plain DELETE sent through
    ''' ExecuteStoredProcedure. Because the key is a Long, the concatenated text is always a number.
    ''' </summary>
    Public Function DeleteDealBrokerageBidsOnDealBrokerage(ByVal DealBrokerageuc As Long) As Boolean

        SQL = "DELETE FROM tblDealBrokerageBid WHERE [DealBrokerageBidDealBrokerageUC_FK] = " & DealBrokerageuc
        InitializeCommand()
        ExecuteStoredProcedure()

        Return True

    End Function

#End Region
    
    ''' <summary>
    ''' Marks as deleted every bid of the brokerage whose code is not in the collection. Example:
    ''' codes "12", "" and "15" build the list "12,15", giving NOT IN ( 12,15). An empty list flags
    ''' all bids of the brokerage.
    ''' </summary>
    Public Function DeleteDealBrokerageBidsOnDealBrokerageNotInCollection(ByVal DealBrokerageuc As Long, ByVal DealBrokerageBidcol As clsDealBrokerageBidCollection) As Boolean

        Dim brokbid As clsDealBrokerageBid
        Dim uclist As String

        ' uclist starts as Nothing, which VB compares equal to "", so the first code gets no
        ' leading comma.
        For Each brokbid In DealBrokerageBidcol
            ' Unsaved bids with a blank code are skipped; they only get codes later, in
            ' SaveDealBrokerageBid.
            If IsNumeric(brokbid.DealBrokerageBidUC) Then
                uclist = uclist & IIf(uclist = "", "", ",") & brokbid.DealBrokerageBidUC
            End If
        Next

        If uclist = "" Then
            SQL = "UPDATE tblDealBrokerageBid SET DealBrokerageBidDeleted=1 WHERE DealBrokerageBidDealBrokerageUC_FK=" & DealBrokerageuc
        Else
            SQL = "UPDATE tblDealBrokerageBid SET DealBrokerageBidDeleted=1 WHERE DealBrokerageBidDealBrokerageUC_FK=" & DealBrokerageuc & " AND DealBrokerageBidUC NOT IN ( " & uclist & ")"
        End If
        InitializeCommand()
        ExecuteStoredProcedure()

        Return True

    End Function

    ''' <summary>
    ''' The flagging runs before the saves, so new bids, which receive codes only while being saved,
    ''' cannot be caught by the NOT IN update. The foreign key is set on every bid, but only bids
    ''' with MarkToSave are written. The result is True regardless of each save's outcome.
    ''' </summary>
    Public Function SaveDealBrokerageBidCollection(ByVal DealBrokerageUC As Long, ByVal DealBrokerageBidcol As clsDealBrokerageBidCollection) As Boolean

        Dim brokbid As clsDealBrokerageBid
        DeleteDealBrokerageBidsOnDealBrokerageNotInCollection(DealBrokerageUC, DealBrokerageBidcol)
        For Each brokbid In DealBrokerageBidcol
            brokbid.DealBrokerageBidDealBrokerageUC_FK = DealBrokerageUC
            If brokbid.MarkToSave Then
                SaveDealBrokerageBid(brokbid)
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Each row goes through ConvertDealBrokerageBidDataRowToClass, so N rows cost N extra note
    ''' lookups and N custom attribute lookups. With no rows, an empty collection is returned.
    ''' </summary>
    Public Function GetDealBrokerageBidCollection(ByVal DealBrokerageUC As Long) As clsDealBrokerageBidCollection

        Dim ds As New DataSet
        Dim dt As DataTable
        Dim coll As New clsDealBrokerageBidCollection

        SQL = "usp_GetDealBrokerageBidsOnDealBrokerage"
        InitializeCommand()
        AddParameter("@DealBrokerageUC", SqlDbType.Int, 4, DealBrokerageUC)
        FillDataSet(ds, "usp_GetDealBrokerageBidsOnDealBrokerage")
        dt = ds.Tables("usp_GetDealBrokerageBidsOnDealBrokerage")

        If dt.Rows.Count > 0 Then
            For i As Int32 = 0 To dt.Rows.Count - 1
                Me.AddDealBrokerageBidRowToCollection(dt.Rows(i), coll)
            Next
        End If

        Return coll

    End Function

#Region "Private"

    ''' <summary>
    ''' Compares the snapshot with the reloaded bid and writes one history row per changed field.
    ''' Bidder and broker are compared by their address book names rather than by codes. All rows
    ''' carry the snapshot's code and the new bid's modifier login. result is never assigned, so the
    ''' function returns Nothing.
    ''' </summary>
    Private Function BidHistoryField(ByVal oldBid As clsDealBrokerageBid, ByVal newBid As clsDealBrokerageBid)
        Dim result
        Try

            ' The address book helper is created for this call only and disposed after the last
            ' comparison.
            Dim oab As New SYSATRAAddressBook("TalneVio LLC", "TalneVio")

            Dim Bid_uc As Long
            Dim old, new1
            Bid_uc = CLng(oldBid.DealBrokerageBidUC)

            ' Val turns a blank or non-numeric foreign key into 0 before the name lookup.
            old = oab.GetABookFileAsName(Val(oldBid.DealBrokerageBidBidderUC_FK))
            new1 = oab.GetABookFileAsName(Val(newBid.DealBrokerageBidBidderUC_FK))
            Me.BidCompareFields(Bid_uc, "Bidder", old, new1, newBid.DealBrokerageBidWhoModifiedUserLogin_FK)

            old = oab.GetABookFileAsName(Val(oldBid.DealBrokerageBidBrokerUC_FK))
            new1 = oab.GetABookFileAsName(Val(newBid.DealBrokerageBidBrokerUC_FK))
            Me.BidCompareFields(Bid_uc, "Broker", old, new1, newBid.DealBrokerageBidWhoModifiedUserLogin_FK)

            ' The last argument chooses how BidCompareFields formats both values before writing
            ' them; when it is omitted, the raw text is written.
            Me.BidCompareFields(Bid_uc, "Original Bid", oldBid.DealBrokerageBidPrice, newBid.DealBrokerageBidPrice, newBid.DealBrokerageBidWhoModifiedUserLogin_FK, "currency")
            Me.BidCompareFields(Bid_uc, "Date Received", oldBid.DealBrokerageBidDate, newBid.DealBrokerageBidDate, newBid.DealBrokerageBidWhoModifiedUserLogin_FK)
            Me.BidCompareFields(Bid_uc, "Seller Last Offer", oldBid.DealBrokerageBidSellerLastPrice, newBid.DealBrokerageBidSellerLastPrice, newBid.DealBrokerageBidWhoModifiedUserLogin_FK, "currency")
            Me.BidCompareFields(Bid_uc, "Last Offer Date", oldBid.DealBrokerageBidSellerLastPriceDate, newBid.DealBrokerageBidSellerLastPriceDate, newBid.DealBrokerageBidWhoModifiedUserLogin_FK)
            Me.BidCompareFields(Bid_uc, "Buyer Last Bid", oldBid.DealBrokerageBidBuyerLastPrice, newBid.DealBrokerageBidBuyerLastPrice, newBid.DealBrokerageBidWhoModifiedUserLogin_FK, "currency")
            Me.BidCompareFields(Bid_uc, "Last Bid Date", oldBid.DealBrokerageBidBuyerLastPriceDate, newBid.DealBrokerageBidBuyerLastPriceDate, newBid.DealBrokerageBidWhoModifiedUserLogin_FK)
            Me.BidCompareFields(Bid_uc, "Status", oldBid.DealBrokerageBidStatusUC_FK, newBid.DealBrokerageBidStatusUC_FK, newBid.DealBrokerageBidWhoModifiedUserLogin_FK, "status")
            Me.BidCompareFields(Bid_uc, "Initial Deposit", oldBid.DealBrokerageBidInitialDeposit, newBid.DealBrokerageBidInitialDeposit, newBid.DealBrokerageBidWhoModifiedUserLogin_FK, "currency")
            Me.BidCompareFields(Bid_uc, "Second Deposit", oldBid.DealBrokerageBidSecondDeposit, newBid.DealBrokerageBidSecondDeposit, newBid.DealBrokerageBidWhoModifiedUserLogin_FK, "currency")
            Me.BidCompareFields(Bid_uc, "Due Diligence Period", oldBid.DealBrokerageBidDueDiligencePeriod, newBid.DealBrokerageBidDueDiligencePeriod, newBid.DealBrokerageBidWhoModifiedUserLogin_FK)
            Me.BidCompareFields(Bid_uc, "Closing Date", oldBid.DealBrokerageBidClosingDate, newBid.DealBrokerageBidClosingDate, newBid.DealBrokerageBidWhoModifiedUserLogin_FK)
            Me.BidCompareFields(Bid_uc, "Closing Days", oldBid.DealBrokerageBidClosingDays, newBid.DealBrokerageBidClosingDays, newBid.DealBrokerageBidWhoModifiedUserLogin_FK)
            Me.BidCompareFields(Bid_uc, "Bid Fees", oldBid.DealBrokerageBidFees, newBid.DealBrokerageBidFees, newBid.DealBrokerageBidWhoModifiedUserLogin_FK, "currency")
            Me.BidCompareFields(Bid_uc, "Mortgage Contingency", oldBid.DealBrokerageBidHasMortgageContingency, newBid.DealBrokerageBidHasMortgageContingency, newBid.DealBrokerageBidWhoModifiedUserLogin_FK, "boolean")
            Me.BidCompareFields(Bid_uc, "Mortgage Contingency Amount", oldBid.DealBrokerageBidMortgageContingency, newBid.DealBrokerageBidMortgageContingency, newBid.DealBrokerageBidWhoModifiedUserLogin_FK)
            oab.Dispose()

        Catch ex As Exception
            ' The new exception keeps the caught exception's message and its inner exception, but
            ' not the caught exception itself or its stack trace.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Every value arrives as a String, so numbers, dates and booleans from the bid are compared by
    ''' their text. At most one history row is written per call. result is never assigned, so
    ''' callers get Nothing.
    ''' </summary>
    Private Function BidCompareFields(ByVal uc As Long, ByVal Title As String, ByVal oldfield As String, _
                              ByVal newfield As String, ByVal whomodified As String, Optional ByVal format As String = "") As Object
        Dim result
        Dim x, y

        Try

            ' Comparing a String to Nothing in VB is true for an empty string too. So when the old
            ' value is empty no row is written, and a field filled in for the first time leaves no
            ' history. Equal text also writes nothing.
            If (oldfield = Nothing) Or (oldfield = newfield) Then

            ElseIf format = "currency" Then
                ' Example: "1500" becomes a currency string such as "$1,500.00" under the current
                ' culture. Text that is not numeric, such as "TBD", is written unchanged.
                If IsNumeric(oldfield) Then
                    x = FormatCurrency(oldfield)
                Else
                    x = oldfield
                End If
                If IsNumeric(newfield) Then
                    y = FormatCurrency(newfield)
                Else
                    y = newfield
                End If
                Me.AddBidHistory(uc, Title, x, y, whomodified)
            ElseIf format = "decimal" Then
                ' Rounds to three decimals, so "2.5" becomes "2.500". No call in this class passes
                ' "decimal".
                If IsNumeric(oldfield) Then
                    x = FormatNumber(oldfield, 3)
                Else
                    x = oldfield
                End If
                If IsNumeric(newfield) Then
                    y = FormatNumber(newfield, 3)
                Else
                    y = newfield
                End If
                Me.AddBidHistory(uc, Title, x, y, whomodified)
            ElseIf format = "status" Then
                ' Numeric status codes are mapped to their status code text. A value that is not
                ' numeric leaves x or y unset, so Nothing is written for that side.
                If IsNumeric(oldfield) Then
                    x = ZallaLix.GlobalFunctions.GetStatusCodeFromStatusUC(oldfield)
                End If
                If IsNumeric(newfield) Then
                    y = ZallaLix.GlobalFunctions.GetStatusCodeFromStatusUC(newfield)
                End If
                Me.AddBidHistory(uc, Title, x, y, whomodified)
            ElseIf format = "boolean" Then
                ' Only "true" in any letter case gives Yes; any other text, including "False" or
                ' "", gives No.
                If UCase(oldfield) = "TRUE" Then
                    x = "Yes"
                Else
                    x = "No"
                End If
                If UCase(newfield) = "TRUE" Then
                    y = "Yes"
                Else
                    y = "No"
                End If
                Me.AddBidHistory(uc, Title, x, y, whomodified)
            Else
                ' Any other format, including the default "", writes both values unchanged.
                Me.AddBidHistory(uc, Title, oldfield, newfield, whomodified)
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Appending "" to each column turns DBNull into an empty string, so every property of the bid
    ''' is text and a null column never raises an error.
    ''' </summary>
    Private Function ConvertDealBrokerageBidDataRowToClass(ByVal row As DataRow) As clsDealBrokerageBid

        Dim brokbid As New clsDealBrokerageBid

        brokbid.DealBrokerageBidUC = row("DealBrokerageBidUC") & ""
        brokbid.DealBrokerageBidDealBrokerageUC_FK = row("DealBrokerageBidDealBrokerageUC_FK") & ""
        brokbid.DealBrokerageBidStatusUC_FK = row("DealBrokerageBidStatusUC_FK") & ""
        brokbid.DealBrokerageBidBrokerUC_FK = row("DealBrokerageBidBrokerUC_FK") & ""
        brokbid.DealBrokerageBidBidderUC_FK = row("DealBrokerageBidBidderUC_FK") & ""
        brokbid.DealBrokerageBidPrice = row("DealBrokerageBidPrice") & ""
        brokbid.DealBrokerageBidDate = row("DealBrokerageBidDate") & ""
        brokbid.DealBrokerageBidFees = row("DealBrokerageBidFees") & ""
        brokbid.DealBrokerageBidComments = row("DealBrokerageBidComments") & ""
        brokbid.DealBrokerageBidDepositRequired = row("DealBrokerageBidDepositRequired") & ""
        brokbid.DealBrokerageBidDueDiligencePeriod = row("DealBrokerageBidDueDiligencePeriod") & ""
        brokbid.DealBrokerageBidSellerLastPrice = row("DealBrokerageBidSellerLastPrice") & ""
        brokbid.DealBrokerageBidSellerLastPriceDate = row("DealBrokerageBidSellerLastPriceDate") & ""
        brokbid.DealBrokerageBidBuyerLastPrice = row("DealBrokerageBidBuyerLastPrice") & ""
        brokbid.DealBrokerageBidBuyerLastPriceDate = row("DealBrokerageBidBuyerLastPriceDate") & ""
        brokbid.DealBrokerageBidInitialDeposit = row("DealBrokerageBidInitialDeposit") & ""
        brokbid.DealBrokerageBidSecondDeposit = row("DealBrokerageBidSecondDeposit") & ""
        brokbid.DealBrokerageBidClosingDate = row("DealBrokerageBidClosingDate") & ""
        brokbid.DealBrokerageBidClosingDays = row("DealBrokerageBidClosingDays") & ""
        brokbid.DealBrokerageBidMortgageContingency = row("DealBrokerageBidMortgageContingency") & ""
        brokbid.DealBrokerageBidDeleted = row("DealBrokerageBidDeleted") & ""
        brokbid.DealBrokerageBidSelect = row("DealBrokerageBidSelect") & ""
        brokbid.DealBrokerageBidDateTimeEntered = row("DealBrokerageBidDateTimeEntered") & ""
        brokbid.DealBrokerageBidWhoEnteredUserLogin_FK = row("DealBrokerageBidWhoEnteredUserLogin_FK") & ""
        brokbid.DealBrokerageBidDateTimeModified = row("DealBrokerageBidDateTimeModified") & ""
        brokbid.DealBrokerageBidWhoModifiedUserLogin_FK = row("DealBrokerageBidWhoModifiedUserLogin_FK") & ""
        ' The latest note is looked up only after the unique code has been copied from the row,
        ' because the lookup is keyed on it.
        brokbid.DealBrokerageBidLatestNote = objNote.GetLatestNote(brokbid.DealBrokerageBidUC, eTables.eBidTable)

        brokbid.DealBrokerageBidHasMortgageContingency = row("DealBrokerageBidHasMortgageContingency") & ""

        ' Rows come from the bid table, so the code is numeric here and CLng succeeds.
        brokbid.CustomAttributeCollection = objCustomAttribute.GetCustomAttributeCollection(eTables.eBidTable, CLng(brokbid.DealBrokerageBidUC))

        Return brokbid

    End Function

    ''' <summary>
    ''' Converts one row, with its note and custom attributes, and appends it to the collection the
    ''' caller passes in.
    ''' </summary>
    Private Sub AddDealBrokerageBidRowToCollection(ByVal row As DataRow, ByVal coll As clsDealBrokerageBidCollection)

        Dim brokbid As clsDealBrokerageBid

        brokbid = ConvertDealBrokerageBidDataRowToClass(row)
        coll.Add(brokbid)

    End Sub

#End Region

End Class
