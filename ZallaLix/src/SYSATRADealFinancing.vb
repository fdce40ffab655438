' Saves, loads and deletes financing deals, each linked to a general deal row, a property, a set
' of quotes and a processing schedule. Saving goes through objDeal.SaveDeal first, then inserts or
' updates the financing row by stored procedure, adds a status-history entry when the status
' changed, and finally saves the quote and schedule collections under the financing code. Loading
' works the other way: a row is mapped to clsDealFinancing, then filled with the deal fields,
' quotes and schedule from the three helper objects. Every query uses the inherited command state,
' so each one sets SQL and calls InitializeCommand before it adds parameters, executes or fills.
Imports FenriLio
Public Class SYSATRADealFinancing :Inherits SYSATRABase
    ''' <summary>
    ''' Helper objects are built in the constructor with the same company and application values and
    ''' disposed together in Dispose.
    ''' </summary>
    Private objDealFinancingQuote As SYSATRADealFinancingQuote
    Private objDealProcSchedule As SYSATRADealProcSchedule
    Private objDeal As SYSATRADeal
    Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
        objDealFinancingQuote = New SYSATRADealFinancingQuote(Company, Application)
        objDealProcSchedule = New SYSATRADealProcSchedule(Company, Application)
        objDeal = New SYSATRADeal(Company, Application)
    End Sub
    ''' <summary>
    ''' Disposes the base object and all three helpers, so this instance should not be used after
    ''' this call.
    ''' </summary>
    Public Overloads Sub Dispose()
        MyBase.Dispose()
        Me.objDealFinancingQuote.Dispose()
        Me.objDealProcSchedule.Dispose()
        Me.objDeal.Dispose()
    End Sub
    Public Function SaveDealFinancing(ByVal financingdeal As clsDealFinancing) As Boolean
        Dim _property As New SYSATRAProperty("Northwind Realty LLC", "Northwind Realty")
        Dim oStatusHistory As New SYSATRAStatusHistory("Northwind Realty LLC", "Northwind Realty")
        Dim ds As New DataSet
        Dim t As New DataTable
        Dim intExistingStatus As Integer
        ' Copies the financing-specific login and property into the generic deal fields that
        ' objDeal.SaveDeal and the naming query below read.
        financingdeal.DealWhoEntered = financingdeal.DealFinancingWhoEnteredUserLogin_FK
        financingdeal.PropertyUC_FK = financingdeal.DealFinancingPropertyUC_FK
        'if no deal name
        If financingdeal.DealName = "" Then
            Dim strName As String
            'get property object to get property uc
            If _property.GetProperty(CLng(financingdeal.PropertyUC_FK)).PropertyFileAsName = "" Then
                strName = _property.GetProperty(CLng(financingdeal.PropertyUC_FK)).PropertyUC
            Else
                strName = _property.GetProperty(CLng(financingdeal.PropertyUC_FK)).PropertyFileAsName
            End If
            ' The count does not filter on the Deleted flag, so deals that were soft-deleted still
            ' raise the number in the name.
            Me.SQL = "SELECT Count(*) AS Num FROM tblDeal WHERE PropertyUC_FK=@PropertyUC AND DealType_FK=1"
            InitializeCommand()
            AddParameter("@PropertyUC", SqlDbType.Int, 4, CLng(financingdeal.PropertyUC_FK))
            FillDataSet(ds, "DealNum")
            t = ds.Tables("DealNum")
            intExistingStatus = Val(t.Rows(0).Item("Num"))
            ' Example: with 2 existing type-1 deals the name becomes "Name-Financing 3", and with
            ' none it is just "Name-Financing".
            If intExistingStatus > 0 Then
                financingdeal.DealName = strName & "-Financing " & intExistingStatus + 1
            Else
                financingdeal.DealName = strName & "-Financing"
            End If
        End If

        ' Read before anything is saved so it holds the stored status; for a new financing (code
        ' 0) no row matches and this is 0.
        Dim intOldStatusUC As Integer = Me.GetDealFinancingCurrentStatusUC(CLng(Val(financingdeal.DealFinancingUC)))

        'set the dealffc fk in the deal object
        financingdeal.DealFinancingDealUC_FK = objDeal.SaveDeal(financingdeal)
        Dim Result As Boolean
        ' Val turns a blank or non-numeric code into 0, so such records are treated as new.
        If Val(financingdeal.DealFinancingUC) = 0 Then
            'if no unique code then get one and add status
            financingdeal.DealFinancingUC = Me.GetNextUniqueCode("tblDealFinancing", "DealFinancingUC", "", 0, False)
            Result = Me.AddDealFinancing(financingdeal)
            ' The & "" turns Nothing into "", so a blank status gives 0; a new financing with a
            ' blank status therefore writes no history, while any nonzero status does.
            If intOldStatusUC <> Val(financingdeal.DealFinancingStatusUC_FK & "") Then
                'add status history
                Dim StatusHistory As New clsStatusHistory
                StatusHistory.StatusHistoryDealUC_FK = financingdeal.DealFinancingDealUC_FK
                StatusHistory.StatusHistoryStatusUC_FK = financingdeal.DealFinancingStatusUC_FK
                ' A new record credits the history entry to the entering user, whereas an update
                ' credits it to the modifying user.
                StatusHistory.StatusHistoryWhoEnteredLogin_FK = financingdeal.DealFinancingWhoEnteredUserLogin_FK
                oStatusHistory.SaveStatusHistory(StatusHistory)
            End If
        Else
            'else do an update
            Result = Me.UpdateDealFinancing(financingdeal)
            If intOldStatusUC <> Val(financingdeal.DealFinancingStatusUC_FK & "") Then
                'add status history
                Dim StatusHistory As New clsStatusHistory
                StatusHistory.StatusHistoryDealUC_FK = financingdeal.DealFinancingDealUC_FK
                StatusHistory.StatusHistoryStatusUC_FK = financingdeal.DealFinancingStatusUC_FK
                StatusHistory.StatusHistoryWhoEnteredLogin_FK = financingdeal.DealFinancingWhoModifiedUserLogin_FK
                oStatusHistory.SaveStatusHistory(StatusHistory)
            End If
        End If
        ' Quotes and the schedule are saved on both branches, always under the financing code,
        ' whether it was just created or already existed.
        Me.objDealFinancingQuote.SaveDealFinancingQuoteCollection(financingdeal.DealFinancingUC, financingdeal.DealFinancingQuoteCollection)
        Me.objDealProcSchedule.SaveDealProcScheduleCollection(financingdeal.DealFinancingUC, Enums.eDealTypes.eFinancingDeal, financingdeal.DealProcScheduleCollection)
        ' Only the two locally created helpers are disposed here; the field helpers live until
        ' Dispose.
        _property.Dispose()
        oStatusHistory.Dispose()
        Return Result
    End Function
    Private Function AddDealFinancing(ByVal financingdeal As clsDealFinancing) As Boolean
        ' Passes the same fourteen parameters as UpdateDealFinancing; only the procedure name
        ' differs, and True is returned without checking any result from the procedure.
        SQL = "usp_AddDealFinancing"
        InitializeCommand()
        AddParameter("@DealFinancingUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingUC, True, -1))
        AddParameter("@DealFinancingDealCreatorUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingDealCreatorUC_FK, True, -1))
        AddParameter("@DealFinancingPropertyUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingPropertyUC_FK, True, -1))
        AddParameter("@DealFinancingLoanTypeUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingLoanTypeUC_FK, True, -1))
        AddParameter("@DealFinancingDirectOrBrokerage", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingDirectOrBrokerage, True, -1))
        AddParameter("@DealFinancingStatusUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingStatusUC_FK, True, -1))
        AddParameter("@DealFinancingArchived", SqlDbType.Bit, 2, GlobalFunctions.SqlFormatBooleanValue(financingdeal.DealFinancingArchived, False))
        AddParameter("@DealFinancingDateTimeEntered", SqlDbType.DateTime, 16, GlobalFunctions.SqlFormatDateValue(financingdeal.DealFinancingDateTimeEntered))
        AddParameter("@DealFinancingWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, GlobalFunctions.SqlFormatCharValue(financingdeal.DealFinancingWhoEnteredUserLogin_FK))
        AddParameter("@DealFinancingDateTimeModified", SqlDbType.DateTime, 16, GlobalFunctions.SqlFormatDateValue(financingdeal.DealFinancingDateTimeModified))
        AddParameter("@DealFinancingWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, GlobalFunctions.SqlFormatCharValue(financingdeal.DealFinancingWhoModifiedUserLogin_FK))
        AddParameter("@DealFinancingDealUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingDealUC_FK, True, -1))
        AddParameter("@DealFinancingLoanAmount", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingLoanAmount, True, -1))
        AddParameter("@DealFinancingExpectedClosingDate", SqlDbType.DateTime, 16, GlobalFunctions.SqlFormatDateValue(financingdeal.DealFinancingExpectedClosingDate))
        ExecuteStoredProcedure()
        Return True
    End Function
    Private Function UpdateDealFinancing(ByVal financingdeal As clsDealFinancing) As Boolean
        ' Mirrors AddDealFinancing, including passing the entered date and login again, so callers
        ' must keep those fields filled on update or the stored values may be overwritten.
        SQL = "usp_UpdateDealFinancing"
        InitializeCommand()
        AddParameter("@DealFinancingUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingUC, True, -1))
        AddParameter("@DealFinancingDealCreatorUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingDealCreatorUC_FK, True, -1))
        AddParameter("@DealFinancingPropertyUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingPropertyUC_FK, True, -1))
        AddParameter("@DealFinancingLoanTypeUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingLoanTypeUC_FK, True, -1))
        AddParameter("@DealFinancingDirectOrBrokerage", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingDirectOrBrokerage, True, -1))
        AddParameter("@DealFinancingStatusUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingStatusUC_FK, True, -1))
        AddParameter("@DealFinancingArchived", SqlDbType.Bit, 2, GlobalFunctions.SqlFormatBooleanValue(financingdeal.DealFinancingArchived, False))
        AddParameter("@DealFinancingDateTimeEntered", SqlDbType.DateTime, 16, GlobalFunctions.SqlFormatDateValue(financingdeal.DealFinancingDateTimeEntered))
        AddParameter("@DealFinancingWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, GlobalFunctions.SqlFormatCharValue(financingdeal.DealFinancingWhoEnteredUserLogin_FK))
        AddParameter("@DealFinancingDateTimeModified", SqlDbType.DateTime, 16, GlobalFunctions.SqlFormatDateValue(financingdeal.DealFinancingDateTimeModified))
        AddParameter("@DealFinancingWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, GlobalFunctions.SqlFormatCharValue(financingdeal.DealFinancingWhoModifiedUserLogin_FK))
        AddParameter("@DealFinancingDealUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingDealUC_FK, True, -1))
        AddParameter("@DealFinancingLoanAmount", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(financingdeal.DealFinancingLoanAmount, True, -1))
        AddParameter("@DealFinancingExpectedClosingDate", SqlDbType.DateTime, 16, GlobalFunctions.SqlFormatDateValue(financingdeal.DealFinancingExpectedClosingDate))
        ExecuteStoredProcedure()
        Return True
    End Function
    ''' <summary>
    ''' When no row is found a fresh empty clsDealFinancing is returned instead of Nothing, so
    ''' callers must inspect its DealFinancingUC to tell a miss from a hit.
    ''' </summary>
    Public Function GetDealFinancing(ByVal UniqueCode As Long) As clsDealFinancing
        Dim ds As New DataSet
        SQL = "usp_GetDealFinancing"
        InitializeCommand()
        AddParameter("@DealFinancingUC", SqlDbType.Int, 4, UniqueCode)
        FillDataSet(ds, "usp_GetDealFinancing")
        Dim t As DataTable = ds.Tables("usp_GetDealFinancing")
        'fill class from first row
        If t.Rows.Count > 0 Then
            Return ConvertDealFinancingDataRowToClass(t.Rows(0))
        End If
        'return new class
        Return New clsDealFinancing
    End Function
    ''' <summary>
    ''' Removes the financing row, then its quotes and its financing-type schedule; the linked
    ''' tblDeal row is left in place.
    ''' </summary>
    Public Function DeleteDealFinancing(ByVal UniqueCode As Long) As Boolean
        SQL = "usp_DeleteDealFinancing"
        InitializeCommand()
        AddParameter("@DealFinancingUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        'delete dealffc quote from tblDealFinancingQuote
        Me.objDealFinancingQuote.DeleteDealFinancingQuotesOnDealFinancing(UniqueCode)
        Me.objDealProcSchedule.DeleteDealProcSchedule(UniqueCode, Enums.eDealTypes.eFinancingDeal)
        Return True
    End Function
    Public Function DeleteDealFinancingsOnProperty(ByVal Propertyuc As Long) As Boolean
        ' Hard-deletes every financing row for the property as plain text SQL sent through
        ' ExecuteStoredProcedure; quotes, schedules and tblDeal rows are not removed here.
        SQL = "DELETE FROM tblDealFinancing WHERE [DealFinancingPropertyUC_FK] = " & Propertyuc
        InitializeCommand()
        ExecuteStoredProcedure()
        Return True
    End Function
    ''' <summary>
    ''' Soft-deletes, by setting Deleted=1 in tblDeal, the financing deals of the property that are
    ''' not represented in the collection; tblDealFinancing rows stay untouched.
    ''' </summary>
    Public Function DeleteDealFinancingsOnPropertyNotInCollection(ByVal Propertyuc As Long, ByVal DealFinancingcol As clsDealFinancingCollection) As Boolean
        Dim FinancingObj As clsDealFinancing
        ' Both strings start as Nothing, which VB compares equal to "" and concatenates as empty,
        ' so the first value is appended without a leading comma.
        Dim Financinguc, Propertyucs As String
        For Each FinancingObj In DealFinancingcol
            If IsNumeric(FinancingObj.DealFinancingUC) Then
                Financinguc &= IIf(Financinguc = "", "", ",") & FinancingObj.DealFinancingUC
            End If
            If IsNumeric(FinancingObj.DealFinancingPropertyUC_FK) Then
                Propertyucs &= IIf(Propertyucs = "", "", ",") & FinancingObj.DealFinancingPropertyUC_FK
            End If
        Next

        ' The target property is always added, so items carrying other property codes widen the
        ' match. Example: codes 5 and 7 on property 12 give Financinguc "5,7" and Propertyucs
        ' "12,12,12".
        Propertyucs &= IIf(Propertyucs = "", "", ",") & Propertyuc

        'now delete not in list        
        If Financinguc = "" Then
            SQL = "UPDATE tblDeal SET Deleted=1 WHERE DealType_FK=1 AND PropertyUC_FK=" & Propertyuc
        Else
            ' Deals are kept when their code is linked from one of the listed financing rows, so
            ' matching goes through tblDealFinancing to reach tblDeal codes.
            SQL = "UPDATE tblDeal SET Deleted=1 WHERE DealType_FK=1 AND PropertyUC_FK IN (" & Propertyucs & ") AND DealUC NOT IN (SELECT DealFinancingDealUC_FK FROM tblDealFinancing WHERE DealFinancingUC IN (" & Financinguc & "))"
        End If
        InitializeCommand()
        ExecuteStoredProcedure()

        Return True
    End Function
    ''' <summary>
    ''' Deletion runs before the save loop so that newly added items, which have no code yet, are
    ''' not marked deleted straight after they are saved.
    ''' </summary>
    Public Function SaveDealFinancingCollection(ByVal Propertyuc As Long, ByVal DealFinancingcol As clsDealFinancingCollection) As Boolean
        'delete dealffcs on the property which aren't in the collection
        Me.DeleteDealFinancingsOnPropertyNotInCollection(Propertyuc, DealFinancingcol)
        Dim dealfinancing As clsDealFinancing
        For Each dealfinancing In DealFinancingcol
            'set the propert uc
            dealfinancing.DealFinancingPropertyUC_FK = CStr(Propertyuc)
            ' Items without MarkToSave keep their stored values, yet they still protect their deal
            ' from the deletion above when they carry a numeric code.
            If dealfinancing.MarkToSave Then SaveDealFinancing(dealfinancing)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Each row goes through the full conversion, so each financing also runs its own deal, quote
    ''' and schedule lookups.
    ''' </summary>
    Public Function GetDealFinancingCollection(ByVal PropertyUC As Long) As clsDealFinancingCollection
        Dim ds As New DataSet
        Dim t As DataTable
        Dim DealFinancingcol As New clsDealFinancingCollection
        Dim i As Integer
        SQL = "usp_GetDealFinancingsOnProperty"
        InitializeCommand()
        AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
        FillDataSet(ds, "usp_GetDealFinancingsOnProperty")
        t = ds.Tables("usp_GetDealFinancingsOnProperty")
        If t.Rows.Count > 0 Then
            For i = 0 To t.Rows.Count - 1
                Me.AddDealFinancingRowToCollection(t.Rows(i), DealFinancingcol)
            Next
        End If
        Return DealFinancingcol
    End Function
    ''' <summary>
    ''' Returns 0 when no row matches, because the function then ends without Return, and also when
    ''' the status is null, since Val("") is 0.
    ''' </summary>
    Public Function GetDealFinancingCurrentStatusUC(ByVal dealfinancinguc As Long) As Long
        Me.SQL = "SELECT DealFinancingStatusUC_FK AS StatusUC FROM tblDealFinancing WHERE DealFinancingUC=" & dealfinancinguc
        InitializeCommand()
        Dim t As DataTable = Me.GetDataTable()
        If t.Rows.Count > 0 Then
            Return CLng(Val(t.Rows(0).Item("StatusUC") & ""))
        End If
    End Function
    ''' <summary>
    ''' Appending "" turns DBNull columns into empty strings, so every property receives a string
    ''' and null database values never reach the class.
    ''' </summary>
    Private Function ConvertDealFinancingDataRowToClass(ByVal row As DataRow) As clsDealFinancing
        Dim financing As New clsDealFinancing
        financing.DealFinancingUC = row("DealFinancingUC") & ""
        financing.DealFinancingDealCreatorUC_FK = row("DealFinancingDealCreatorUC_FK") & ""
        financing.DealFinancingPropertyUC_FK = row("DealFinancingPropertyUC_FK") & ""
        financing.DealFinancingLoanTypeUC_FK = row("DealFinancingLoanTypeUC_FK") & ""
        financing.DealFinancingDirectOrBrokerage = row("DealFinancingDirectOrBrokerage") & ""
        financing.DealFinancingStatusUC_FK = row("DealFinancingStatusUC_FK") & ""
        financing.DealFinancingArchived = row("DealFinancingArchived") & ""
        financing.DealFinancingDateTimeEntered = row("DealFinancingDateTimeEntered") & ""
        financing.DealFinancingWhoEnteredUserLogin_FK = row("DealFinancingWhoEnteredUserLogin_FK") & ""
        financing.DealFinancingDateTimeModified = row("DealFinancingDateTimeModified") & ""
        financing.DealFinancingWhoModifiedUserLogin_FK = row("DealFinancingWhoModifiedUserLogin_FK") & ""
        financing.DealFinancingDealUC_FK = row("DealFinancingDealUC_FK") & ""
        financing.DealFinancingLoanAmount = row("DealFinancingLoanAmount") & ""
        financing.DealFinancingExpectedClosingDate = row("DealFinancingExpectedClosingDate") & ""

        'get deal fields
        Me.objDeal.FillDeal(financing, financing.DealFinancingDealUC_FK)

        ' Quotes and the schedule are loaded after the deal fields, keyed by the financing code,
        ' with the schedule limited to the financing deal type.
        financing.DealFinancingQuoteCollection = objDealFinancingQuote.GetDealFinancingQuoteCollection(financing.DealFinancingUC)
        financing.DealProcScheduleCollection = objDealProcSchedule.GetDealProcScheduleCollection(financing.DealFinancingUC, FenriLio.Enums.eDealTypes.eFinancingDeal)
        Return financing
    End Function
    ''' <summary>
    ''' Converts the row fully, including its related lookups, and appends the result to the
    ''' caller's collection.
    ''' </summary>
    Private Sub AddDealFinancingRowToCollection(ByVal row As DataRow, ByVal coll As clsDealFinancingCollection)
        Dim financingdeal As clsDealFinancing = ConvertDealFinancingDataRowToClass(row)
        coll.Add(financingdeal)
    End Sub
End Class
