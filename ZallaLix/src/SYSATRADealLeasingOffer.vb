' Stores leasing-deal offers through stored procedures and rebuilds them as clsDealLeasingOffer
' objects, bringing each offer's latest note and its custom attributes along. Every database call
' follows the sequence inherited from SYSATRABase: assign SQL, call InitializeCommand, add
' parameters, then run ExecuteStoredProcedure or FillDataSet. The SQL text and command are shared
' state that each method resets before use. Saving sends one offer to an insert or an update based
' on its UC, then writes its note and attributes through two helper objects. Collection saves
' first flag dropped offers as deleted and then save the marked ones, while reads pass every
' returned row through one converter.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.data.sqltypes
Imports System.Convert
Imports System
Imports FenriLio.GlobalFunctions
Imports VB = Microsoft.VisualBasic
Imports FenriLio


Public Class SYSATRADealLeasingOffer
    Inherits SYSATRABase

    ''' <summary>
    ''' Helper that reads and writes the custom attributes of an offer, always filed under
    ''' eLeaseTable with the offer's UC as the record key.
    ''' </summary>
    Private objCustomAttribute As SYSATRACustomAttribute
    ''' <summary>
    ''' Helper that loads, saves and deletes the latest note attached to an offer.
    ''' </summary>
    Private objnote As SYSATRANotes


    ''' <summary>
    ''' Both helpers receive the same Company and Application as the base, so notes and attributes
    ''' work in the same context as the offer rows.
    ''' </summary>
    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
        objCustomAttribute = New SYSATRACustomAttribute(Company, Application)
        objnote = New SYSATRANotes(Company, Application)
    End Sub

    ''' <summary>
    ''' Releases the base resources first, then the two helpers made in the constructor; nothing
    ''' else in the class releases them.
    ''' </summary>
    Public Sub Dispose()
        MyBase.Dispose()
        objCustomAttribute.Dispose()
        objnote.Dispose()
    End Sub


    ''' <summary>
    ''' Runs the list procedure with no parameters; the result table in the DataSet is named after
    ''' the procedure.
    ''' </summary>
    Public Function GetDealLeasingOfferList() As DataSet

        Dim dstDealLeasingOffer As DataSet = New DataSet

        SQL = "usp_GetDealLeasingOffers"
        InitializeCommand()

        FillDataSet(dstDealLeasingOffer, "usp_GetDealLeasingOffers")

        GetDealLeasingOfferList = dstDealLeasingOffer
    End Function

    ''' <summary>
    ''' Returns the Add or Update result, which is True whenever the call does not throw; any
    ''' database error surfaces as an exception instead of False.
    ''' </summary>
    Public Function SaveDealLeasingOffer(ByVal dealleasingoffer As clsDealLeasingOffer) As Boolean
        ' Val returns 0 for an empty, zero or non-numeric UC, so each of those counts as a new
        ' offer; for example a UC of "" takes the insert path and a UC of "42" takes the update
        ' path.
        If Val(dealleasingoffer.DealLeasingOfferUC) = 0 Then
            ' The UC is written back onto the caller's object before the insert, so the note and
            ' attribute steps below, and the caller, all see the new key.
            dealleasingoffer.DealLeasingOfferUC = CStr(GetNextUniqueCode("tblDealLeasingOffer", "DealLeasingOfferUC", "", 0L, False))
            SaveDealLeasingOffer = AddDealLeasingOffer(dealleasingoffer)
        Else
            SaveDealLeasingOffer = UpdateDealLeasingOffer(dealleasingoffer)
        End If
        ' An existing note whose text has been cleared is deleted. A note with text is saved. When
        ' there is no NoteUC and no text, nothing happens.
        If dealleasingoffer.DealLeasingOfferLatestNote.NoteUC <> "" And dealleasingoffer.DealLeasingOfferLatestNote.Note = "" Then
            objnote.DeleteNote(dealleasingoffer.DealLeasingOfferLatestNote.NoteUC)
        ElseIf dealleasingoffer.DealLeasingOfferLatestNote.Note <> "" Then
            ' Linking the note must happen after the UC is assigned above, or a new offer's note
            ' would point at an empty key.
            dealleasingoffer.DealLeasingOfferLatestNote.NoteRecordUC_FK = dealleasingoffer.DealLeasingOfferUC
            ' Appending "" turns Nothing into an empty string, so an offer with no modifier yet
            ' (typically a fresh insert) credits the note to whoever entered it.
            If dealleasingoffer.DealLeasingOfferWhoModifiedUserLogin_FK & "" = "" Then
                objnote.SaveNote(dealleasingoffer.DealLeasingOfferLatestNote, dealleasingoffer.DealLeasingOfferWhoEnteredUserLogin_FK)
            Else
                objnote.SaveNote(dealleasingoffer.DealLeasingOfferLatestNote, dealleasingoffer.DealLeasingOfferWhoModifiedUserLogin_FK)
            End If
        End If
        ' Runs on every save, new or existing. CLng needs the UC to be numeric, which holds for a
        ' freshly assigned code.
        objCustomAttribute.SaveCustomAttributeCollection(FenriLio.Enums.eTables.eLeaseTable, CLng(dealleasingoffer.DealLeasingOfferUC), dealleasingoffer.CustomAttributeCollection)

    End Function

    ''' <summary>
    ''' Inserts a row using the UC that SaveDealLeasingOffer assigned; its parameter list matches
    ''' UpdateDealLeasingOffer name for name, so a new column has to be added to both.
    ''' </summary>
    Private Function AddDealLeasingOffer(ByVal dealleasingoffer As clsDealLeasingOffer) As Boolean

        SQL = "usp_AddDealLeasingOffer"
        InitializeCommand()

        ' Every numeric field goes through SqlFormatNumberValue with the same arguments, every
        ' date through SqlFormatDateValue and every text field through SqlFormatCharValue, so the
        ' string-typed properties are turned into SQL values in one consistent way.
        AddParameter("@DealLeasingOfferUC", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferUC, True, -1))
        AddParameter("@DealLeasingOfferStatusUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferStatusUC_FK, True, -1))
        AddParameter("@DealLeasingOfferDealLeasingUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferDealLeasingUC_FK, True, -1))
        AddParameter("@DealLeasingOfferStartDate", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferStartDate))
        AddParameter("@DealLeasingOfferEndDate", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferEndDate))
        AddParameter("@DealLeasingOfferSqFeet", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferSqFeet, True, -1))
        AddParameter("@DealLeasingOfferPriceMonthly", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferPriceMonthly, True, -1))
        AddParameter("@DealLeasingOfferAnnual", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferAnnual, True, -1))
        AddParameter("@DealLeasingOfferAnnualPSF", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferAnnualPSF, True, -1))
        AddParameter("@DealLeasingOfferDate", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferDate))
        AddParameter("@DealLeasingOfferAnnualEscalation", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferAnnualEscalation, True, -1))
        AddParameter("@DealLeasingOfferAnnualEscalationPct", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferAnnualEscalationPct, True, -1))
        AddParameter("@DealLeasingOfferBrokerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferBrokerUC_FK, True, -1))
        AddParameter("@DealLeasingOfferOnBehalfOfUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferOnBehalfOfUC_FK, True, -1))
        AddParameter("@DealLeasingOfferOwnerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferOwnerUC_FK, True, -1))
        AddParameter("@DealLeasingOfferCoBrokerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferCoBrokerUC_FK, True, -1))
        AddParameter("@DealLeasingOfferComments", SqlDbType.VarChar, 8000, SqlFormatCharValue(dealleasingoffer.DealLeasingOfferComments))
        AddParameter("@DealLeasingOfferDepositRequired", SqlDbType.VarChar, 20, SqlFormatCharValue(dealleasingoffer.DealLeasingOfferDepositRequired))
        AddParameter("@DealLeasingOfferLandlordLastPrice", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferLandlordLastPrice, True, -1))
        AddParameter("@DealLeasingOfferLandlordLastPriceDate", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferLandlordLastPriceDate))
        AddParameter("@DealLeasingOfferTenantLastPrice", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferTenantLastPrice, True, -1))
        AddParameter("@DealLeasingOfferTenantLastPriceDate", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferTenantLastPriceDate))
        AddParameter("@DealLeasingOfferDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferDateTimeEntered))
        AddParameter("@DealLeasingOfferWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(dealleasingoffer.DealLeasingOfferWhoEnteredUserLogin_FK))
        AddParameter("@DealLeasingOfferDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferDateTimeModified))
        AddParameter("@DealLeasingOfferWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(dealleasingoffer.DealLeasingOfferWhoModifiedUserLogin_FK))
        AddParameter("@DealLeasingOfferDeleted", SqlDbType.Bit, 1, SqlFormatBooleanValue(dealleasingoffer.DealLeasingOfferDeleted, False))

        ' Returns True unconditionally after the call; there is no row-count check.
        ExecuteStoredProcedure()

        AddDealLeasingOffer = True
    End Function


    ''' <summary>
    ''' Sends the full set of columns to the update procedure, so every field is rewritten from the
    ''' object, including entry stamps and the deleted flag.
    ''' </summary>
    Private Function UpdateDealLeasingOffer(ByVal dealleasingoffer As clsDealLeasingOffer) As Boolean
        SQL = "usp_UpdateDealLeasingOffer"
        InitializeCommand()

        AddParameter("@DealLeasingOfferUC", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferUC, True, -1))
        AddParameter("@DealLeasingOfferStatusUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferStatusUC_FK, True, -1))
        AddParameter("@DealLeasingOfferDealLeasingUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferDealLeasingUC_FK, True, -1))
        AddParameter("@DealLeasingOfferStartDate", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferStartDate))
        AddParameter("@DealLeasingOfferEndDate", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferEndDate))
        AddParameter("@DealLeasingOfferSqFeet", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferSqFeet, True, -1))
        AddParameter("@DealLeasingOfferPriceMonthly", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferPriceMonthly, True, -1))
        AddParameter("@DealLeasingOfferAnnual", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferAnnual, True, -1))
        AddParameter("@DealLeasingOfferAnnualPSF", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferAnnualPSF, True, -1))
        AddParameter("@DealLeasingOfferDate", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferDate))
        AddParameter("@DealLeasingOfferAnnualEscalation", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferAnnualEscalation, True, -1))
        AddParameter("@DealLeasingOfferAnnualEscalationPct", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferAnnualEscalationPct, True, -1))
        AddParameter("@DealLeasingOfferBrokerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferBrokerUC_FK, True, -1))
        AddParameter("@DealLeasingOfferOnBehalfOfUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferOnBehalfOfUC_FK, True, -1))
        AddParameter("@DealLeasingOfferOwnerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferOwnerUC_FK, True, -1))
        AddParameter("@DealLeasingOfferCoBrokerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferCoBrokerUC_FK, True, -1))
        AddParameter("@DealLeasingOfferComments", SqlDbType.VarChar, 8000, SqlFormatCharValue(dealleasingoffer.DealLeasingOfferComments))
        AddParameter("@DealLeasingOfferDepositRequired", SqlDbType.VarChar, 20, SqlFormatCharValue(dealleasingoffer.DealLeasingOfferDepositRequired))
        AddParameter("@DealLeasingOfferLandlordLastPrice", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferLandlordLastPrice, True, -1))
        AddParameter("@DealLeasingOfferLandlordLastPriceDate", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferLandlordLastPriceDate))
        AddParameter("@DealLeasingOfferTenantLastPrice", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasingoffer.DealLeasingOfferTenantLastPrice, True, -1))
        AddParameter("@DealLeasingOfferTenantLastPriceDate", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferTenantLastPriceDate))
        AddParameter("@DealLeasingOfferDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferDateTimeEntered))
        AddParameter("@DealLeasingOfferWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(dealleasingoffer.DealLeasingOfferWhoEnteredUserLogin_FK))
        AddParameter("@DealLeasingOfferDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasingoffer.DealLeasingOfferDateTimeModified))
        AddParameter("@DealLeasingOfferWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(dealleasingoffer.DealLeasingOfferWhoModifiedUserLogin_FK))
        AddParameter("@DealLeasingOfferDeleted", SqlDbType.Bit, 1, SqlFormatBooleanValue(dealleasingoffer.DealLeasingOfferDeleted, False))


        ExecuteStoredProcedure()

        UpdateDealLeasingOffer = True
    End Function

    ''' <summary>
    ''' Loads one offer by UC and converts only the first row returned.
    ''' </summary>
    Public Function GetDealLeasingOffer(ByVal UniqueCode As Long) As clsDealLeasingOffer
        Dim dstDealLeasingOffer As DataSet = New DataSet

        SQL = "usp_GetDealLeasingOffer"
        InitializeCommand()

        AddParameter("@DealLeasingOfferUC", SqlDbType.Int, 4, UniqueCode)

        FillDataSet(dstDealLeasingOffer, "usp_GetDealLeasingOffer")

        With dstDealLeasingOffer.Tables("usp_GetDealLeasingOffer")
            If .Rows.Count > 0 Then
                GetDealLeasingOffer = ConvertDealLeasingOfferDataRowToClass(.Rows(0))
            Else
                GetDealLeasingOffer = New clsDealLeasingOffer
            End If
        End With

    End Function

    ''' <summary>
    ''' Attributes are removed before the offer procedure runs, so by the time the row is deleted
    ''' its attributes are already gone. Notes are not touched here.
    ''' </summary>
    Public Function DeleteDealLeasingOffer(ByVal UniqueCode As Long) As Boolean

        ' Delete any custom attributes
        objCustomAttribute.DeleteCustomAttributesOnRecord(FenriLio.Enums.eTables.eLeaseTable, UniqueCode)

        SQL = "usp_DeleteDealLeasingOffer"
        InitializeCommand()

        AddParameter("@DealLeasingOfferUC", SqlDbType.Int, 4, UniqueCode)

        ExecuteStoredProcedure()

        DeleteDealLeasingOffer = True
    End Function

    ''' <summary>
    ''' Passes the UC to the select procedure and returns True when no exception is raised; the
    ''' procedure determines the effect.
    ''' </summary>
    Public Function SelectDealLeasingOffer(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_SelectDealLeasingOffer"
        InitializeCommand()

        AddParameter("@DealLeasingOfferUC", SqlDbType.Int, 4, UniqueCode)


        ExecuteStoredProcedure()

        SelectDealLeasingOffer = True

    End Function

    ''' <summary>
    ''' Counterpart of SelectDealLeasingOffer, calling the unselect procedure with the same single
    ''' UC parameter.
    ''' </summary>
    Public Function UnSelectDealLeasingOffer(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_UnSelectDealLeasingOffer"
        InitializeCommand()

        AddParameter("@DealLeasingOfferUC", SqlDbType.Int, 4, UniqueCode)

        ExecuteStoredProcedure()

        UnSelectDealLeasingOffer = True

    End Function

    ''' <summary>
    ''' Calls a separate procedure from DeleteDealLeasingOffer and does not remove custom attributes
    ''' first.
    ''' </summary>
    Public Function DeleteDealLeasingOfferFake(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_DeleteDealLeasingOfferFake"
        InitializeCommand()

        AddParameter("@DealLeasingOfferUC", SqlDbType.Int, 4, UniqueCode)

        ExecuteStoredProcedure()

        DeleteDealLeasingOfferFake = True


    End Function

    ''' <summary>
    ''' No return type is declared, so the function returns an Object holding True; Option Strict
    ''' Off allows this.
    ''' </summary>
    Public Function AddOfferHistory(ByVal offeruc As Long, ByVal Title As String, ByVal oldfield As String, ByVal newfield As String, ByVal whomodified As String)
        Dim uc As Long
        ' Draws a fresh key for the history table before the insert, in the same way
        ' SaveDealLeasingOffer keys new offers.
        uc = GetNextUniqueCode("tblofferHistory", "offerHistoryUC", "", 0L, False)


        SQL = "usp_AddofferHistory"
        InitializeCommand()

        AddParameter("@offerHistoryUC", SqlDbType.Int, 4, SqlFormatNumberValue(uc, True, -1))
        ' The offeruc argument is bound to the DealLeasing foreign-key parameter of the history
        ' row.
        AddParameter("@OfferHistoryDealLeasingUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(offeruc, True, -1))
        AddParameter("@OfferHistoryFieldDisplayName", SqlDbType.VarChar, 255, SqlFormatCharValue(Title))
        AddParameter("@OfferHistoryFromValue", SqlDbType.VarChar, 255, SqlFormatCharValue(oldfield))
        AddParameter("@OfferHistoryToValue", SqlDbType.VarChar, 255, SqlFormatCharValue(newfield))
        AddParameter("@OfferHistoryWhoModified", SqlDbType.VarChar, 100, SqlFormatCharValue(whomodified))
        ' The timestamp comes from the local clock of the machine running this code, not from the
        ' caller.
        AddParameter("@OfferHistoryDateTimeModified", SqlDbType.DateTime, 8, Now)

        ExecuteStoredProcedure()

        AddOfferHistory = True


    End Function


    ''' <summary>
    ''' Existence test: True when the procedure returns at least one row for the property and ABook
    ''' pair, False when it returns none.
    ''' </summary>
    Public Function GetOneRelatedContactOnProperty(ByVal PropertyUC As Long, ByVal ABookUC As Long) As Boolean
        Dim dstRelatedContact As DataSet = New DataSet

        SQL = "usp_GetOneRelatedContactOnProperty"
        InitializeCommand()

        AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
        AddParameter("@ABookUC", SqlDbType.Int, 4, ABookUC)

        FillDataSet(dstRelatedContact, "usp_GetOneRelatedContactOnProperty")

        With dstRelatedContact.Tables("usp_GetOneRelatedContactOnProperty")
            If .Rows.Count > 0 Then
                GetOneRelatedContactOnProperty = True
            Else
                GetOneRelatedContactOnProperty = False
            End If
        End With
    End Function
    ''' <summary>
    ''' Removes the rows outright with ad hoc SQL sent through ExecuteStoredProcedure, unlike the
    ''' collection path below, which only sets the deleted flag. The Long parameter keeps the text
    ''' to digits.
    ''' </summary>
    Public Function DeleteDealLeasingOffersOnDealLeasing(ByVal DealLeasinguc As Long) As Boolean
        SQL = "DELETE FROM tblDealLeasingOffer WHERE [DealLeasingOfferDealLeasingUC_FK] = " & DealLeasinguc
        InitializeCommand()

        ExecuteStoredProcedure()
        DeleteDealLeasingOffersOnDealLeasing = True

    End Function

    ''' <summary>
    ''' Flags as deleted every offer of the deal whose UC is not present in the supplied collection.
    ''' </summary>
    Public Function DeleteDealLeasingOffersOnDealLeasingNotInCollection(ByVal DealLeasinguc As Long, ByVal DealLeasingOffercol As clsDealLeasingOfferCollection) As Boolean
        Dim DealLeasingOffers As clsDealLeasingOffer
        Dim uccollection As String
        For Each DealLeasingOffers In DealLeasingOffercol
            ' Offers without a numeric UC (new ones not yet saved) are left out of the list. For
            ' UCs "5", "" and "9" the list becomes "5,9".
            If IsNumeric(DealLeasingOffers.DealLeasingOfferUC) Then
                uccollection = uccollection & IIf(uccollection = "", "", ",") & DealLeasingOffers.DealLeasingOfferUC
            End If

        Next
        ' uccollection begins as Nothing, which compares equal to "", so an empty collection, or
        ' one with only unsaved offers, flags every offer on the deal.
        If uccollection = "" Then
            SQL = "UPDATE tblDealLeasingOffer SET DealLeasingOfferDeleted=1 WHERE DealLeasingOfferDealLeasingUC_FK=" & DealLeasinguc
        Else
            ' With the list "5,9" the statement flags every offer of the deal except UCs 5 and 9.
            SQL = "UPDATE tblDealLeasingOffer SET DealLeasingOfferDeleted=1 WHERE DealLeasingOfferDealLeasingUC_FK=" & DealLeasinguc & " AND DealLeasingOfferUC NOT IN ( " & uccollection & ")"
        End If
        InitializeCommand()
        ExecuteStoredProcedure()
        DeleteDealLeasingOffersOnDealLeasingNotInCollection = True

    End Function
    ''' <summary>
    ''' Flags dropped offers first, then saves each marked item under this deal; returns True unless
    ''' a call throws.
    ''' </summary>
    Public Function SaveDealLeasingOfferCollection(ByVal DealLeasingUC As Long, ByVal DealLeasingOffercol As clsDealLeasingOfferCollection) As Boolean
        ' This runs before the loop, so the exclusion list holds only UCs the items already
        ' carried; offers inserted by the loop are never flagged.
        DeleteDealLeasingOffersOnDealLeasingNotInCollection(DealLeasingUC, DealLeasingOffercol)
        Dim DealLeasingOffers As clsDealLeasingOffer
        For Each DealLeasingOffers In DealLeasingOffercol
            ' Each item is reattached to this deal even if it is not saved, because the class
            ' stores the key as a string.
            DealLeasingOffers.DealLeasingOfferDealLeasingUC_FK = CStr(DealLeasingUC)
            ' Unmarked items keep their database rows untouched; because their UCs are in the
            ' exclusion list, they also escape the deleted flag.
            If DealLeasingOffers.MarkToSave Then SaveDealLeasingOffer(DealLeasingOffers)
        Next
        SaveDealLeasingOfferCollection = True
    End Function
    ''' <summary>
    ''' Returns a collection that is empty, not Nothing, when the deal has no offers.
    ''' </summary>
    Public Function GetDealLeasingOfferCollection(ByVal DealLeasingUC As Long) As clsDealLeasingOfferCollection
        Dim dstDealLeasingOffer As DataSet = New DataSet

        SQL = "usp_GetDealLeasingOffersOnDealLeasing"
        InitializeCommand()
        AddParameter("@DealLeasingUC", SqlDbType.Int, 4, DealLeasingUC)
        FillDataSet(dstDealLeasingOffer, "usp_GetDealLeasingOffersOnDealLeasing")
        ' The function result is created before the loop so each row can be appended to it
        ' directly.
        GetDealLeasingOfferCollection = New clsDealLeasingOfferCollection
        With dstDealLeasingOffer.Tables("usp_GetDealLeasingOffersOnDealLeasing")
            If .Rows.Count > 0 Then
                Dim x As Integer
                For x = 0 To .Rows.Count - 1
                    AddDealLeasingOfferRowToCollection(.Rows(x), GetDealLeasingOfferCollection)
                Next
            End If
        End With


    End Function
    ''' <summary>
    ''' Copies each column into the string-typed properties, then fills the note and attributes
    ''' through the helpers, so each converted row costs two further helper calls.
    ''' </summary>
    Private Function ConvertDealLeasingOfferDataRowToClass(ByVal row As DataRow) As clsDealLeasingOffer
        ConvertDealLeasingOfferDataRowToClass = New clsDealLeasingOffer

        With ConvertDealLeasingOfferDataRowToClass
            ' Appending "" makes a DBNull column an empty string; dates and money arrive in their
            ' default string form.
            .DealLeasingOfferUC = row("DealLeasingOfferUC") & ""
            .DealLeasingOfferStatusUC_FK = row("DealLeasingOfferStatusUC_FK") & ""
            .DealLeasingOfferDealLeasingUC_FK = row("DealLeasingOfferDealLeasingUC_FK") & ""
            .DealLeasingOfferStartDate = row("DealLeasingOfferStartDate") & ""
            .DealLeasingOfferEndDate = row("DealLeasingOfferEndDate") & ""
            .DealLeasingOfferSqFeet = row("DealLeasingOfferSqFeet") & ""
            .DealLeasingOfferPriceMonthly = row("DealLeasingOfferPriceMonthly") & ""
            .DealLeasingOfferAnnual = row("DealLeasingOfferAnnual") & ""
            .DealLeasingOfferAnnualPSF = row("DealLeasingOfferAnnualPSF") & ""
            .DealLeasingOfferDate = row("DealLeasingOfferDate") & ""
            .DealLeasingOfferAnnualEscalation = row("DealLeasingOfferAnnualEscalation") & ""
            .DealLeasingOfferAnnualEscalationPct = row("DealLeasingOfferAnnualEscalationPct") & ""
            .DealLeasingOfferBrokerUC_FK = row("DealLeasingOfferBrokerUC_FK") & ""
            .DealLeasingOfferOnBehalfOfUC_FK = row("DealLeasingOfferOnBehalfOfUC_FK") & ""
            .DealLeasingOfferOwnerUC_FK = row("DealLeasingOfferOwnerUC_FK") & ""
            .DealLeasingOfferCoBrokerUC_FK = row("DealLeasingOfferCoBrokerUC_FK") & ""
            .DealLeasingOfferComments = row("DealLeasingOfferComments") & ""
            .DealLeasingOfferDepositRequired = row("DealLeasingOfferDepositRequired") & ""
            .DealLeasingOfferLandlordLastPrice = row("DealLeasingOfferLandlordLastPrice") & ""
            .DealLeasingOfferLandlordLastPriceDate = row("DealLeasingOfferLandlordLastPriceDate") & ""
            .DealLeasingOfferTenantLastPrice = row("DealLeasingOfferTenantLastPrice") & ""
            .DealLeasingOfferTenantLastPriceDate = row("DealLeasingOfferTenantLastPriceDate") & ""
            .DealLeasingOfferDateTimeEntered = row("DealLeasingOfferDateTimeEntered") & ""
            .DealLeasingOfferWhoEnteredUserLogin_FK = row("DealLeasingOfferWhoEnteredUserLogin_FK") & ""
            .DealLeasingOfferDateTimeModified = row("DealLeasingOfferDateTimeModified") & ""
            .DealLeasingOfferWhoModifiedUserLogin_FK = row("DealLeasingOfferWhoModifiedUserLogin_FK") & ""
            ' Uses the UC just copied from the row, so this must come after the column
            ' assignments.
            .DealLeasingOfferLatestNote = objnote.GetLatestNote(.DealLeasingOfferUC, FenriLio.Enums.eTables.eLeaseTable)
            ' CLng needs the row's UC to be numeric; the attributes are fetched under eLeaseTable,
            ' matching how SaveDealLeasingOffer stores them.
            .CustomAttributeCollection = objCustomAttribute.GetCustomAttributeCollection(FenriLio.Enums.eTables.eLeaseTable, CLng(.DealLeasingOfferUC))
        End With

    End Function
    ''' <summary>
    ''' Converts one row, with its note and attributes, and appends it to the collection the caller
    ''' passed in.
    ''' </summary>
    Private Sub AddDealLeasingOfferRowToCollection(ByVal row As DataRow, ByVal coll As clsDealLeasingOfferCollection)
        Dim dealleasingoffer As clsDealLeasingOffer
        dealleasingoffer = ConvertDealLeasingOfferDataRowToClass(row)
        coll.Add(dealleasingoffer)
    End Sub

End Class
