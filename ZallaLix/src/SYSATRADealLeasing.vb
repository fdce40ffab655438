' Persists leasing deals, each made of a leasing row plus a general deal record, offer and
' processing-schedule collections, and a status history. SaveDealLeasing is the main write path:
' it names the deal if needed, saves the general deal first, inserts or updates the leasing row,
' then logs any status change and saves both child collections under the leasing code. Reads run
' the other way: a leasing row is loaded, then the deal data and both collections are filled in
' from the three helper objects. All SQL goes through the base class's shared SQL text and
' command, so each query is built and run before the next one starts.
Option Explicit On 
Imports FenriLio.Enums
Imports FenriLio.ModuleConstants

Public Class SYSATRADealLeasing
    Inherits SYSATRABase

    ''' <summary>
    ''' Helper for the offer rows keyed by the leasing code; it is made with the same company and
    ''' application as this object and disposed with it.
    ''' </summary>
    Private objDealLeasingOffer As SYSATRADealLeasingOffer
    ''' <summary>
    ''' Helper for the processing-schedule rows, always addressed with the leasing code plus
    ''' eDealTypes.eLeasingDeal.
    ''' </summary>
    Private objDealProcSchedule As SYSATRADealProcSchedule
    ''' <summary>
    ''' Helper for the general deal record that each leasing row points to through
    ''' DealLeasingDealUC_FK.
    ''' </summary>
    Private objdeal As SYSATRADeal
    Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
        objDealLeasingOffer = New SYSATRADealLeasingOffer(Company, Application)
        objDealProcSchedule = New SYSATRADealProcSchedule(Company, Application)
        objdeal = New SYSATRADeal(Company, Application)
    End Sub
#Region " Dispose "

    ''' <summary>
    ''' Releases the base resources first, then each helper made in the constructor, so nothing from
    ''' this instance should be used afterwards.
    ''' </summary>
    Public Overloads Sub Dispose()
        MyBase.Dispose()
        objDealLeasingOffer.Dispose()
        objDealProcSchedule.Dispose()
        objdeal.Dispose()
    End Sub

#End Region
    ''' <summary>
    ''' Always returns True when it finishes, because both AddDealLeasing and UpdateDealLeasing
    ''' return True. The shared deal record must be saved before the leasing row so that
    ''' DealLeasingDealUC_FK is filled in when the leasing parameters are built.
    ''' </summary>
    Public Function SaveDealLeasing(ByVal dealleasing As clsDealLeasing) As Boolean
        Dim myAccess As New SYSATRAProperty(gCompany, gApplication)
        Dim mystatusAccess As New SYSATRAStatusHistory(gCompany, gApplication)
        Dim MyDataSet As DataSet
        Dim MyDataTable As DataTable
        Dim DealCount As Integer
        Dim PropertyName As String
        Dim oldstatus As Integer

        MyDataSet = New DataSet
        MyDataTable = New DataTable

        ' Copies the leasing-specific login and property into the shared deal fields that SaveDeal
        ' reads.
        dealleasing.DealWhoEntered = dealleasing.DealLeasingWhoEnteredUserLogin_FK
        dealleasing.PropertyUC_FK = dealleasing.DealLeasingPropertyUC_FK
        ' Only a blank name is generated. The base is the property's file-as name, or its code if
        ' that is blank. Example: base "Oak Plaza" with 2 existing type-3 deals gives "Oak
        ' Plaza-Leasing 3", and with none gives "Oak Plaza-Leasing".
        If dealleasing.DealName = "" Then
            If myAccess.GetProperty(CLng(dealleasing.PropertyUC_FK)).PropertyFileAsName = "" Then
                PropertyName = myAccess.GetProperty(CLng(dealleasing.PropertyUC_FK)).PropertyUC
            Else
                PropertyName = myAccess.GetProperty(CLng(dealleasing.PropertyUC_FK)).PropertyFileAsName
            End If
            SQL = "SELECT Count(*) AS Num FROM tblDeal WHERE PropertyUC_FK=@PropertyUC AND DealType_FK=3"
            InitializeCommand()
            AddParameter("@PropertyUC", SqlDbType.Int, 4, CLng(dealleasing.PropertyUC_FK))
            FillDataSet(MyDataSet, "DealNum")
            MyDataTable = MyDataSet.Tables("DealNum")
            ' Val accepts any value, so a null count would read as 0 and give the unnumbered name.
            DealCount = CInt(Val(MyDataTable.Rows(0)("Num")))
            If DealCount > 0 Then
                dealleasing.DealName = PropertyName & "-Leasing " & DealCount + 1
            Else
                dealleasing.DealName = PropertyName & "-Leasing"
            End If
        End If

        ' Read before anything is written so the stored status can be compared with the incoming
        ' one. For a new record the lookup finds no row and returns 0, so any nonzero new status
        ' is logged.
        oldstatus = CInt(GetDealLeasingCurrentStatusUC(CLng(Val(dealleasing.DealLeasingUC))))

        dealleasing.DealLeasingDealUC_FK = objdeal.SaveDeal(dealleasing)
        ' A code that Val reads as 0, including an empty string, means a new record. The code is
        ' assigned before the insert because the child collections below are keyed by it.
        If Val(dealleasing.DealLeasingUC) = 0 Then
            dealleasing.DealLeasingUC = CStr(GetNextUniqueCode("tblDealLeasing", "DealLeasingUC", "", 0, False))
            SaveDealLeasing = AddDealLeasing(dealleasing)
            ' The appending of "" lets a Nothing status compare as 0. On insert the history entry
            ' is credited to the entering user.
            If oldstatus <> Val(dealleasing.DealLeasingStatusUC_FK & "") Then
                Dim status1 As New clsStatusHistory
                status1.StatusHistoryDealUC_FK = dealleasing.DealLeasingDealUC_FK
                status1.StatusHistoryStatusUC_FK = dealleasing.DealLeasingStatusUC_FK
                status1.StatusHistoryWhoEnteredLogin_FK = dealleasing.DealLeasingWhoEnteredUserLogin_FK
                mystatusAccess.SaveStatusHistory(status1)

            End If

        Else
            SaveDealLeasing = UpdateDealLeasing(dealleasing)
            ' On update the history entry is credited to the modifying user instead.
            If oldstatus <> Val(dealleasing.DealLeasingStatusUC_FK & "") Then
                Dim status1 As New clsStatusHistory
                status1.StatusHistoryDealUC_FK = dealleasing.DealLeasingDealUC_FK
                status1.StatusHistoryStatusUC_FK = dealleasing.DealLeasingStatusUC_FK
                status1.StatusHistoryWhoEnteredLogin_FK = dealleasing.DealLeasingWhoModifiedUserLogin_FK
                mystatusAccess.SaveStatusHistory(status1)
            End If
        End If

        'save the deal leasing offers
        objDealLeasingOffer.SaveDealLeasingOfferCollection(CLng(dealleasing.DealLeasingUC), dealleasing.DealLeasingOfferCollection)
        'save the deal procsched
        objDealProcSchedule.SaveDealProcScheduleCollection(CLng(dealleasing.DealLeasingUC), eDealTypes.eLeasingDeal, dealleasing.DealProcScheduleCollection)
        ' The child collections are saved before these local helpers are released.
        myAccess.Dispose()
        mystatusAccess.Dispose()


    End Function
    ''' <summary>
    ''' Inserts through usp_AddDealLeasing. Its parameter list matches UpdateDealLeasing exactly, so
    ''' adding a column means changing both methods and both procedures. It reports True whenever
    ''' ExecuteStoredProcedure returns.
    ''' </summary>
    Private Function AddDealLeasing(ByVal dealleasing As clsDealLeasing) As Boolean

        SQL = "usp_AddDealLeasing"
        InitializeCommand()
        ' The leasing code was already assigned by GetNextUniqueCode in SaveDealLeasing, so the
        ' insert supplies its own key.
        AddParameter("@DealLeasingUC", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingUC, True, -1))
        AddParameter("@DealLeasingDealCreatorUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingDealCreatorUC_FK, True, -1))
        AddParameter("@DealLeasingPropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingPropertyUC_FK, True, -1))
        AddParameter("@DealLeasingAvailability", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasing.DealLeasingAvailability))
        AddParameter("@DealLeasingUnitNumber", SqlDbType.VarChar, 50, SqlFormatCharValue(dealleasing.DealLeasingUnitNumber))
        AddParameter("@DealLeasingPriceMonthly", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasing.DealLeasingPriceMonthly, True, -1))
        AddParameter("@DealLeasingPriceAnnual", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasing.DealLeasingPriceAnnual, True, -1))
        AddParameter("@DealLeasingPricePSF", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasing.DealLeasingPricePSF, True, -1))
        AddParameter("@DealLeasingSQFeet", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingSQFeet, True, -1))
        AddParameter("@DealLeasingStatusUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingStatusUC_FK, True, -1))
        AddParameter("@DealLeasingDirectOrBrokerage", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingDirectOrBrokerage, True, -1))
        AddParameter("@DealLeasingArchived", SqlDbType.Bit, 2, SqlFormatBooleanValue(dealleasing.DealLeasingArchived, False))
        AddParameter("@DealLeasingDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasing.DealLeasingDateTimeEntered))
        AddParameter("@DealLeasingWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(dealleasing.DealLeasingWhoEnteredUserLogin_FK))
        AddParameter("@DealLeasingDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasing.DealLeasingDateTimeModified))
        AddParameter("@DealLeasingWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(dealleasing.DealLeasingWhoModifiedUserLogin_FK))
        ' Filled in by SaveDeal just before this call, which links the leasing row to its general
        ' deal.
        AddParameter("@DealLeasingDealUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingDealUC_FK, True, -1))

        ExecuteStoredProcedure()
        Return True

    End Function

    ''' <summary>
    ''' Same parameters as AddDealLeasing, sent to usp_UpdateDealLeasing, with the existing
    ''' DealLeasingUC identifying the row.
    ''' </summary>
    Private Function UpdateDealLeasing(ByVal dealleasing As clsDealLeasing) As Boolean

        SQL = "usp_UpdateDealLeasing"
        InitializeCommand()
        AddParameter("@DealLeasingUC", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingUC, True, -1))
        AddParameter("@DealLeasingDealCreatorUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingDealCreatorUC_FK, True, -1))
        AddParameter("@DealLeasingPropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingPropertyUC_FK, True, -1))
        AddParameter("@DealLeasingAvailability", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasing.DealLeasingAvailability))
        AddParameter("@DealLeasingUnitNumber", SqlDbType.VarChar, 50, SqlFormatCharValue(dealleasing.DealLeasingUnitNumber))
        AddParameter("@DealLeasingPriceMonthly", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasing.DealLeasingPriceMonthly, True, -1))
        AddParameter("@DealLeasingPriceAnnual", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasing.DealLeasingPriceAnnual, True, -1))
        AddParameter("@DealLeasingPricePSF", SqlDbType.Money, 8, SqlFormatNumberValue(dealleasing.DealLeasingPricePSF, True, -1))
        AddParameter("@DealLeasingSQFeet", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingSQFeet, True, -1))
        AddParameter("@DealLeasingStatusUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingStatusUC_FK, True, -1))
        AddParameter("@DealLeasingDirectOrBrokerage", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingDirectOrBrokerage, True, -1))
        AddParameter("@DealLeasingArchived", SqlDbType.Bit, 2, SqlFormatBooleanValue(dealleasing.DealLeasingArchived, False))
        AddParameter("@DealLeasingDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasing.DealLeasingDateTimeEntered))
        AddParameter("@DealLeasingWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(dealleasing.DealLeasingWhoEnteredUserLogin_FK))
        AddParameter("@DealLeasingDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(dealleasing.DealLeasingDateTimeModified))
        AddParameter("@DealLeasingWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(dealleasing.DealLeasingWhoModifiedUserLogin_FK))
        AddParameter("@DealLeasingDealUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(dealleasing.DealLeasingDealUC_FK, True, -1))

        ExecuteStoredProcedure()
        Return True

    End Function
    ''' <summary>
    ''' Never returns Nothing: when no row matches it returns an empty clsDealLeasing, so callers
    ''' have to test its DealLeasingUC to tell a miss from a hit.
    ''' </summary>
    Public Function GetDealLeasing(ByVal UniqueCode As Long) As clsDealLeasing
        Dim myDataTable As DataTable
        Dim myDataSet As DataSet


        myDataSet = New DataSet()
        'set up the command object for the stored procedure
        SQL = "usp_GetDealLeasing"
        InitializeCommand()
        AddParameter("@DealLeasingUC", SqlDbType.Int, 4, UniqueCode)
        FillDataSet(myDataSet, "usp_GetDealLeasing")
        myDataTable = myDataSet.Tables("usp_GetDealLeasing")

        If myDataTable.Rows.Count > 0 Then
            ' Only the first row is used, and the conversion also loads the deal data and both
            ' child collections.
            Return ConvertDealLeasingDataRowToClass(myDataTable.Rows(0))
        Else
            Return New clsDealLeasing
        End If

    End Function
    ''' <summary>
    ''' Removes the leasing row first, then its offers and its leasing-type processing schedule, all
    ''' by the same code. The general deal record in tblDeal is not touched here, and the result is
    ''' always True.
    ''' </summary>
    Public Function DeleteDealLeasing(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_DeleteDealLeasing"
        InitializeCommand()
        AddParameter("@DealLeasingUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()
        'delete leasing offers on leasing deal
        objDealLeasingOffer.DeleteDealLeasingOffersOnDealLeasing(UniqueCode)
        'delete the procsched
        objDealProcSchedule.DeleteDealProcSchedule(UniqueCode, eDealTypes.eLeasingDeal)
        Return True

    End Function

    ''' <summary>
    ''' Returns 0 when no row matches or when the status is null, because Val of an empty string is
    ''' 0. SaveDealLeasing depends on this for new records.
    ''' </summary>
    Public Function GetDealLeasingCurrentStatusUC(ByVal dealleasinguc As Long) As Long
        Dim myDataTable As DataTable

        SQL = "SELECT DealLeasingStatusUC_FK AS StatusUC FROM tblDealLeasing WHERE DealLeasingUC=" & CStr(dealleasinguc)
        InitializeCommand()
        myDataTable = GetDataTable()
        If myDataTable.Rows.Count > 0 Then
            GetDealLeasingCurrentStatusUC = CLng(Val(myDataTable.Rows(0)("StatusUC") & ""))

        End If

    End Function


    ''' <summary>
    ''' Removes only tblDealLeasing rows for the property; offers, schedules and tblDeal rows are
    ''' left as they are. The statement is plain SQL text run through ExecuteStoredProcedure.
    ''' </summary>
    Public Function DeleteDealLeasingsOnProperty(ByVal Propertyuc As Long) As Boolean

        SQL = "DELETE FROM tblDealLeasing WHERE [DealLeasingPropertyUC_FK] = " & CStr(Propertyuc)
        InitializeCommand()
        ExecuteStoredProcedure()
        Return True

    End Function

    ''' <summary>
    ''' Soft-deletes type-3 deals by setting Deleted=1 in tblDeal; no leasing rows are removed. The
    ''' collection is the set to keep, so a deal survives only if it is linked to a leasing code
    ''' listed in it.
    ''' </summary>
    Public Function DeleteDealLeasingsOnPropertyNotInCollection(ByVal Propertyuc As Long, ByVal DealLeasingcol As clsDealLeasingCollection) As Boolean
        Dim DealLeasing As clsDealLeasing
        Dim Propertyucs As String
        Dim DealLeasingucs As String

        ' Entries whose code or property is not numeric, such as new unsaved items with a blank
        ' code, add nothing to the lists.
        For Each DealLeasing In DealLeasingcol
            If IsNumeric(DealLeasing.DealLeasingUC) Then
                DealLeasingucs = CStr(DealLeasingucs & IIf(DealLeasingucs = "", "", ",") & DealLeasing.DealLeasingUC)
            End If
            If IsNumeric(DealLeasing.DealLeasingPropertyUC_FK) Then
                Propertyucs = CStr(Propertyucs & IIf(Propertyucs = "", "", ",") & DealLeasing.DealLeasingPropertyUC_FK)
            End If
        Next
        ' The passed property is always appended, so the list is never empty and can repeat a
        ' value. Example: items 5 and 7 on property 12, with Propertyuc 12, give "12,12,12" and
        ' "5,7".
        Propertyucs = CStr(Propertyucs & IIf(Propertyucs = "", "", ",") & Propertyuc)

        ' An unset String compares equal to "" in VB, so when no entry has a numeric code every
        ' type-3 deal on the property is marked deleted.
        If DealLeasingucs = "" Then
            SQL = "UPDATE tblDeal SET Deleted=1 WHERE DealType_FK=3 AND PropertyUC_FK=" & Propertyuc
        Else
            ' Keeps any deal whose DealUC belongs to a listed leasing row, and marks every other
            ' type-3 deal on the listed properties. Example: with "5,7", deals linked to leasings
            ' 5 and 7 stay and the rest are flagged.
            SQL = "UPDATE tblDeal SET Deleted=1 WHERE DealType_FK=3 AND PropertyUC_FK IN (" & Propertyucs & ") AND DealUC NOT IN (SELECT DealLeasingDealUC_FK FROM tblDealLeasing WHERE DealLeasingUC IN (" & DealLeasingucs & "))"
        End If

        InitializeCommand()
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' The removal runs first so that deals created by the saves below cannot be flagged. Always
    ''' returns True.
    ''' </summary>
    Public Function SaveDealLeasingCollection(ByVal Propertyuc As Long, ByVal DealLeasingcol As clsDealLeasingCollection) As Boolean
        Dim DealLeasing As clsDealLeasing
        DeleteDealLeasingsOnPropertyNotInCollection(Propertyuc, DealLeasingcol)
        For Each DealLeasing In DealLeasingcol
            ' Entries with no property take the collection's property, so new items are saved
            ' against it.
            If Val(DealLeasing.DealLeasingPropertyUC_FK) = 0 Then
                DealLeasing.DealLeasingPropertyUC_FK = CStr(Propertyuc)
            End If
            ' Only flagged entries are written; unflagged ones are left as stored but still
            ' protect their deals in the deletion step above.
            If DealLeasing.MarkToSave Then
                SaveDealLeasing(DealLeasing)
            End If
        Next
        Return True

    End Function

    ''' <summary>
    ''' Returns an empty collection rather than Nothing when the property has no leasing rows.
    ''' </summary>
    Public Function GetDealLeasingCollection(ByVal PropertyUC As Long) As clsDealLeasingCollection
        Dim MyDataSet As New DataSet
        Dim MyDataTable As DataTable
        Dim DealLeasingColl As New clsDealLeasingCollection
        Dim intRowCount As Integer

        SQL = "usp_GetDealLeasingsOnProperty"
        InitializeCommand()
        AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
        FillDataSet(MyDataSet, "usp_GetDealLeasingsOnProperty")
        MyDataTable = MyDataSet.Tables("usp_GetDealLeasingsOnProperty")
        If MyDataTable.Rows.Count > 0 Then
            ' Each row goes through the full conversion, so every leasing item also costs a deal
            ' fill and two collection queries on the helper objects.
            For intRowCount = 0 To MyDataTable.Rows.Count - 1
                AddDealLeasingRowToCollection(MyDataTable.Rows(intRowCount), DealLeasingColl)
            Next
        End If
        Return DealLeasingColl
    End Function

    ''' <summary>
    ''' Appending "" turns DBNull columns into empty strings, so every field on the returned object
    ''' is a string, with "" for a missing value.
    ''' </summary>
    Private Function ConvertDealLeasingDataRowToClass(ByVal row As DataRow) As clsDealLeasing
        Dim MyDealLeasing As New clsDealLeasing

        MyDealLeasing.DealLeasingUC = CStr(row("DealLeasingUC") & "")
        MyDealLeasing.DealLeasingDealCreatorUC_FK = CStr(row("DealLeasingDealCreatorUC_FK") & "")
        MyDealLeasing.DealLeasingPropertyUC_FK = CStr(row("DealLeasingPropertyUC_FK") & "")
        MyDealLeasing.DealLeasingAvailability = CStr(row("DealLeasingAvailability") & "")
        MyDealLeasing.DealLeasingUnitNumber = CStr(row("DealLeasingUnitNumber") & "")
        MyDealLeasing.DealLeasingPriceMonthly = CStr(row("DealLeasingPriceMonthly") & "")
        MyDealLeasing.DealLeasingPriceAnnual = CStr(row("DealLeasingPriceAnnual") & "")
        MyDealLeasing.DealLeasingPricePSF = CStr(row("DealLeasingPricePSF") & "")
        MyDealLeasing.DealLeasingSQFeet = CStr(row("DealLeasingSQFeet") & "")
        MyDealLeasing.DealLeasingStatusUC_FK = CStr(row("DealLeasingStatusUC_FK") & "")
        MyDealLeasing.DealLeasingDirectOrBrokerage = CStr(row("DealLeasingDirectOrBrokerage") & "")
        MyDealLeasing.DealLeasingArchived = CStr(row("DealLeasingArchived") & "")
        MyDealLeasing.DealLeasingDateTimeEntered = CStr(row("DealLeasingDateTimeEntered") & "")
        MyDealLeasing.DealLeasingWhoEnteredUserLogin_FK = CStr(row("DealLeasingWhoEnteredUserLogin_FK") & "")
        MyDealLeasing.DealLeasingDateTimeModified = CStr(row("DealLeasingDateTimeModified") & "")
        MyDealLeasing.DealLeasingWhoModifiedUserLogin_FK = CStr(row("DealLeasingWhoModifiedUserLogin_FK") & "")
        MyDealLeasing.DealLeasingDealUC_FK = CStr(row("DealLeasingDealUC_FK") & "")

        'now get the deal data....
        objdeal.FillDeal(MyDealLeasing, CLng(MyDealLeasing.DealLeasingDealUC_FK))
        'now get the leasing offers.....
        MyDealLeasing.DealLeasingOfferCollection = objDealLeasingOffer.GetDealLeasingOfferCollection(CLng(MyDealLeasing.DealLeasingUC))
        'now get the deals procsched collection
        MyDealLeasing.DealProcScheduleCollection = objDealProcSchedule.GetDealProcScheduleCollection(CLng(MyDealLeasing.DealLeasingUC), eDealTypes.eLeasingDeal)
        Return MyDealLeasing
    End Function
    ''' <summary>
    ''' Converts the row fully, child collections included, before adding it, so collection items
    ''' are as complete as GetDealLeasing results.
    ''' </summary>
    Private Sub AddDealLeasingRowToCollection(ByVal row As DataRow, ByVal coll As clsDealLeasingCollection)
        Dim MyDealLeasing As clsDealLeasing
        MyDealLeasing = ConvertDealLeasingDataRowToClass(row)
        coll.Add(MyDealLeasing)
    End Sub
End Class
