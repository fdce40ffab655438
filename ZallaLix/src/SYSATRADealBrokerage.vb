' Saves, loads and deletes brokerage deals, where each tblDealBrokerage row is paired with a
' pooled tblDeal record written through SYSATRADeal. Bids and processing schedules are stored as
' children keyed on DealBrokerageUC, and a status history row is added whenever the saved status
' differs from the stored one. Loading runs the other way: a row is mapped to a clsDealBrokerage,
' the pooled deal fields are filled onto the same object, and then the children are attached.
' Every query uses the inherited command state in the same order: SQL is set, then
' InitializeCommand, then parameters, then execute or fill.
Imports FenriLio
Imports FenriLio.Functions.DataFormat
Public Class SYSATRADealBrokerage
    Inherits SYSATRABase

    ''' <summary>
    ''' Helpers for the child bids, the processing schedules and the pooled deal record. The
    ''' constructor builds them with the same company and application as this object, and Dispose
    ''' releases them along with the base.
    ''' </summary>
    Private objDealBrokerageBid As SYSATRADealBrokerageBid
    Private objDealProcSchedule As SYSATRADealProcSchedule
    Private objdeal As SYSATRADeal

    Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
        objDealBrokerageBid = New SYSATRADealBrokerageBid(Company, Application)
        objDealProcSchedule = New SYSATRADealProcSchedule(Company, Application)
        objdeal = New SYSATRADeal(Company, Application)
    End Sub

    Public Sub Dispose()
        MyBase.Dispose()
        objDealBrokerageBid.Dispose()
        objDealProcSchedule.Dispose()
        objdeal.Dispose()
    End Sub
#Region "Save and Retrieve"
    ''' <summary>
    ''' Saves a brokerage deal in a fixed order. It fills in a missing deal name, reads the stored
    ''' status, saves the pooled deal to get its key, adds or updates the brokerage row, writes
    ''' status history if the status changed, and finally saves the bids and schedules.
    ''' </summary>
    Public Function SaveDealBrokerage(ByVal brokdeal As clsDealBrokerage) As Boolean
        ' These helper objects are built with a fixed company and application pair, not the ones
        ' given to this instance's constructor, and they are disposed at the end of the method.
        Dim dotemp As New SYSATRADeal("TalneVio LLC", "TalneVio")
        Dim propertytemp As New SYSATRAProperty("TalneVio LLC", "TalneVio")
        Dim shtemp As New SYSATRAStatusHistory("TalneVio LLC", "TalneVio")
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim propertyname As String
        'add username info to clsdeal
        brokdeal.DealWhoEntered = brokdeal.DealBrokerageWhoEnteredUserLogin_FK

        'add property info to clsdeal
        brokdeal.PropertyUC_FK = brokdeal.DealBrokeragePropertyUC_FK

        ' A name is built only when none was supplied. It is the property's file-as name, or the
        ' property UC when that name is blank, plus a brokerage suffix.
        If brokdeal.DealName = "" Then
            'do all this if deal name not provided (might have come from ADS import)
            If propertytemp.GetProperty(CLng(brokdeal.PropertyUC_FK)).PropertyFileAsName = "" Then
                propertyname = propertytemp.GetProperty(CLng(brokdeal.PropertyUC_FK)).PropertyUC
            Else
                propertyname = propertytemp.GetProperty(CLng(brokdeal.PropertyUC_FK)).PropertyFileAsName
            End If

            'First build deal name
            SQL = "SELECT Count(*) AS Num FROM tblDeal " & _
                    "WHERE PropertyUC_FK=" & CLng(brokdeal.PropertyUC_FK) & " AND DealType_FK=2"
            InitializeCommand()
            FillDataSet(ds, "DealNum")
            dt = ds.Tables("DealNum")
            ' The count covers existing brokerage deals on the property (DealType_FK=2). For
            ' example, 0 existing deals gives "Name-Brokerage", and 3 existing deals gives
            ' "Name-Brokerage 4".
            Dim result As Integer = Val(dt.Rows(0)("Num"))
            If result > 0 Then
                brokdeal.DealName = propertyname & "-Brokerage " & CStr(result + 1)
            Else
                brokdeal.DealName = propertyname & "-Brokerage"
            End If
        End If

        ' The stored status has to be read before the row is updated, or it would already equal
        ' the new status and no history would be written. A new brokerage has UC 0, finds no row,
        ' and so gets 0.
        Dim oldstatus As Integer = GetDealBrokerageCurrentStatusUC(CLng(Val(brokdeal.DealBrokerageUC)))
        ' The pooled deal is saved first because its returned key is written into the brokerage
        ' row and into any status history record.
        brokdeal.DealBrokerageDealUC_FK = dotemp.SaveDeal(brokdeal)

        Dim saved As Boolean
        ' A Val of 0 (blank or "0") marks a new record. It gets the next unique code before the
        ' insert so that the bids and schedules saved below can key on it.
        If Val(brokdeal.DealBrokerageUC) = 0 Then
            brokdeal.DealBrokerageUC = GetNextUniqueCode("tblDealBrokerage", "DealBrokerageUC", "", 0L, False)
            saved = AddDealBrokerage(brokdeal)
            ' History is written only on a change. For example, old status 0 and new status 4 adds
            ' a row, while a blank new status gives Val 0 and adds nothing for a new record.
            If oldstatus <> Val(brokdeal.DealBrokerageStatusUC_FK & "") Then
                Dim sh As New clsStatusHistory
                sh.StatusHistoryDealUC_FK = brokdeal.DealBrokerageDealUC_FK
                sh.StatusHistoryStatusUC_FK = brokdeal.DealBrokerageStatusUC_FK
                sh.StatusHistoryWhoEnteredLogin_FK = brokdeal.DealBrokerageWhoEnteredUserLogin_FK
                shtemp.SaveStatusHistory(sh)

            End If
        Else
            saved = UpdateDealBrokerage(brokdeal)
            If oldstatus <> Val(brokdeal.DealBrokerageStatusUC_FK & "") Then
                Dim sh As New clsStatusHistory
                sh.StatusHistoryDealUC_FK = brokdeal.DealBrokerageDealUC_FK
                sh.StatusHistoryStatusUC_FK = brokdeal.DealBrokerageStatusUC_FK
                ' On update, the history row credits the user who modified the record rather than
                ' the one who entered it.
                sh.StatusHistoryWhoEnteredLogin_FK = brokdeal.DealBrokerageWhoModifiedUserLogin_FK
                shtemp.SaveStatusHistory(sh)

            End If
        End If

        ' Children are saved last, once DealBrokerageUC holds its final value, whether it was just
        ' assigned or already existed.
        objDealBrokerageBid.SaveDealBrokerageBidCollection(CLng(brokdeal.DealBrokerageUC), brokdeal.DealBrokerageBidCollection)
        ' Schedules are read and deleted with eDealTypes.eBrokerageDeal. This type argument has to
        ' name the same type for the saved schedules to be found again.
        objDealProcSchedule.SaveDealProcScheduleCollection(CLng(brokdeal.DealBrokerageUC), 2, brokdeal.DealProcScheduleCollection)

        shtemp.Dispose()
        propertytemp.Dispose()
        dotemp.Dispose()

        ' The result comes from AddDealBrokerage or UpdateDealBrokerage, both of which return True
        ' once the procedure call returns.
        Return saved

    End Function
    ''' <summary>
    ''' Inserts the brokerage row with every field passed through the number, boolean, date or
    ''' character formatters. Numbers use -1 as the second formatter argument, and booleans default
    ''' to False.
    ''' </summary>
    Private Function AddDealBrokerage(ByVal brokdeal As clsDealBrokerage) As Boolean

        SQL = "usp_AddDealBrokerage"
        InitializeCommand()

        AddParameter("@DealBrokerageUC", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageUC, True, -1))
        AddParameter("@DealBrokerageDealTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageDealTypeUC_FK, True, -1))
        AddParameter("@DealBrokerageDealCreatorUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageDealCreatorUC_FK, True, -1))
        AddParameter("@DealBrokeragePropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokeragePropertyUC_FK, True, -1))
        AddParameter("@DealBrokerageExclusiveBrokerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageExclusiveBrokerUC_FK, True, -1))
        AddParameter("@DealBrokerageAskingPrice", SqlDbType.Money, 8, SqlFormatNumberValue(brokdeal.DealBrokerageAskingPrice, True, -1))
        AddParameter("@DealBrokerage1031", SqlDbType.Bit, 2, SqlFormatBooleanValue(brokdeal.DealBrokerage1031, False))
        AddParameter("@DealBrokerageNNN", SqlDbType.Bit, 2, SqlFormatBooleanValue(brokdeal.DealBrokerageNNN, False))
        AddParameter("@DealBrokerageForeclosure", SqlDbType.Bit, 2, SqlFormatBooleanValue(brokdeal.DealBrokerageForeclosure, False))
        AddParameter("@DealBrokerageSyndication", SqlDbType.Bit, 2, SqlFormatBooleanValue(brokdeal.DealBrokerageSyndication, False))
        AddParameter("@DealBrokerageDirectOrBrokerage", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageDirectOrBrokerage, True, -1))
        AddParameter("@DealBrokerageStatusUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageStatusUC_FK, True, -1))
        AddParameter("@DealBrokerageArchived", SqlDbType.Bit, 2, SqlFormatBooleanValue(brokdeal.DealBrokerageArchived, False))
        AddParameter("@DealBrokerageDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(brokdeal.DealBrokerageDateTimeEntered))
        AddParameter("@DealBrokerageWhoEnteredUserLogin_FK", SqlDbType.NVarChar, 100, SqlFormatCharValue(brokdeal.DealBrokerageWhoEnteredUserLogin_FK))
        AddParameter("@DealBrokerageDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(brokdeal.DealBrokerageDateTimeModified))
        AddParameter("@DealBrokerageWhoModifiedUserLogin_FK", SqlDbType.NVarChar, 100, SqlFormatCharValue(brokdeal.DealBrokerageWhoModifiedUserLogin_FK))
        AddParameter("@DealBrokerageDealUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageDealUC_FK, True, -1))
        AddParameter("@DealBrokerageExpectedClosingDate", SqlDbType.DateTime, 16, SqlFormatDateValue(brokdeal.DealBrokerageExpectedClosingDate))

        ExecuteStoredProcedure()

        Return True
    End Function

    ''' <summary>
    ''' Sends the same parameter list as AddDealBrokerage to the update procedure, so adding a
    ''' column means changing both methods and ConvertDealBrokerageDataRowToClass.
    ''' </summary>
    Private Function UpdateDealBrokerage(ByVal brokdeal As clsDealBrokerage) As Boolean
        SQL = "usp_UpdateDealBrokerage"
        InitializeCommand()

        AddParameter("@DealBrokerageUC", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageUC, True, -1))
        AddParameter("@DealBrokerageDealTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageDealTypeUC_FK, True, -1))
        AddParameter("@DealBrokerageDealCreatorUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageDealCreatorUC_FK, True, -1))
        AddParameter("@DealBrokeragePropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokeragePropertyUC_FK, True, -1))
        AddParameter("@DealBrokerageExclusiveBrokerUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageExclusiveBrokerUC_FK, True, -1))
        AddParameter("@DealBrokerageAskingPrice", SqlDbType.Money, 8, SqlFormatNumberValue(brokdeal.DealBrokerageAskingPrice, True, -1))
        AddParameter("@DealBrokerage1031", SqlDbType.Bit, 2, SqlFormatBooleanValue(brokdeal.DealBrokerage1031, False))
        AddParameter("@DealBrokerageNNN", SqlDbType.Bit, 2, SqlFormatBooleanValue(brokdeal.DealBrokerageNNN, False))
        AddParameter("@DealBrokerageForeclosure", SqlDbType.Bit, 2, SqlFormatBooleanValue(brokdeal.DealBrokerageForeclosure, False))
        AddParameter("@DealBrokerageSyndication", SqlDbType.Bit, 2, SqlFormatBooleanValue(brokdeal.DealBrokerageSyndication, False))
        AddParameter("@DealBrokerageDirectOrBrokerage", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageDirectOrBrokerage, True, -1))
        AddParameter("@DealBrokerageStatusUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageStatusUC_FK, True, -1))
        AddParameter("@DealBrokerageArchived", SqlDbType.Bit, 2, SqlFormatBooleanValue(brokdeal.DealBrokerageArchived, False))
        AddParameter("@DealBrokerageDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(brokdeal.DealBrokerageDateTimeEntered))
        AddParameter("@DealBrokerageWhoEnteredUserLogin_FK", SqlDbType.NVarChar, 100, SqlFormatCharValue(brokdeal.DealBrokerageWhoEnteredUserLogin_FK))
        AddParameter("@DealBrokerageDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(brokdeal.DealBrokerageDateTimeModified))
        AddParameter("@DealBrokerageWhoModifiedUserLogin_FK", SqlDbType.NVarChar, 100, SqlFormatCharValue(brokdeal.DealBrokerageWhoModifiedUserLogin_FK))
        AddParameter("@DealBrokerageDealUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(brokdeal.DealBrokerageDealUC_FK, True, -1))
        AddParameter("@DealBrokerageExpectedClosingDate", SqlDbType.DateTime, 16, SqlFormatDateValue(brokdeal.DealBrokerageExpectedClosingDate))

        ExecuteStoredProcedure()

        Return True
    End Function

    ''' <summary>
    ''' Loads one brokerage with its pooled deal data and children. When no row matches, it returns
    ''' a blank clsDealBrokerage rather than Nothing.
    ''' </summary>
    Public Function GetDealBrokerage(ByVal UniqueCode As Long) As clsDealBrokerage
        Dim ds As New DataSet
        Dim dt As DataTable

        SQL = "usp_GetDealBrokerage"
        InitializeCommand()
        AddParameter("@DealBrokerageUC", SqlDbType.Int, 4, UniqueCode)
        FillDataSet(ds, "usp_GetDealBrokerage")
        dt = ds.Tables("usp_GetDealBrokerage")
        If dt.Rows.Count > 0 Then
            Return ConvertDealBrokerageDataRowToClass(dt.Rows(0))
        Else
            Return New clsDealBrokerage
        End If
    End Function

    ''' <summary>
    ''' Deletes the brokerage row first and then its bids and its brokerage-type schedules, all
    ''' keyed on the same UC. The pooled tblDeal record is not touched here.
    ''' </summary>
    Public Function DeleteDealBrokerage(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_DeleteDealBrokerage"
        InitializeCommand()
        AddParameter("@DealBrokerageUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        objDealBrokerageBid.DeleteDealBrokerageBidsOnDealBrokerage(UniqueCode)
        objDealProcSchedule.DeleteDealProcSchedule(UniqueCode, Enums.eDealTypes.eBrokerageDeal)

        Return True
    End Function

    ''' <summary>
    ''' Returns the unapproved deals for the given ABook list. It chooses the team-aware procedure
    ''' when teams are enabled, and only that procedure receives the team list.
    ''' </summary>
    Public Function GetUnapprovedPublicBrokerageDeals(ByVal ABookUCS As String, ByVal pCanView As Boolean, ByVal ts As clsAdmin.clsTeamSettings, ByVal teamucs As String) As DataTable
        Dim ds As New DataSet
        Dim dt As New DataTable

        If GetBooleanFromString(ts.EnableTeams) Then
            SQL = "usp_GetUnapprovedDeals_Team"
            ' With teams enabled but team filtering off, "0" is put at the front of the team list.
            ' For example, "" becomes "0" and "5,7" becomes "0,5,7".
            If Not GetBooleanFromString(ts.FilterByTeams) Then teamucs = "0" & IIf(teamucs = "", "", ",") & teamucs
        Else
            SQL = "usp_GetUnapprovedDeals"
        End If

        InitializeCommand()

        AddParameter("@ABookUCs", SqlDbType.NVarChar, 4000, ABookUCS)
        AddParameter("@CanView", SqlDbType.Bit, 1, pCanView)
        If GetBooleanFromString(ts.EnableTeams) Then
            AddParameter("@TeamString", SqlDbType.NVarChar, 4000, teamucs)
        End If


        FillDataSet(ds, "usp_GetUnapprovedDeals")

        ' The first table is read by index, so the name given to FillDataSet does not affect the
        ' result.
        dt = ds.Tables(0)

        Return dt

    End Function

    ''' <summary>
    ''' Returns the status currently stored for a brokerage row. When no row matches, the function
    ''' ends without a Return and yields Long's default, 0.
    ''' </summary>
    Function GetDealBrokerageCurrentStatusUC(ByVal dealbrokerageuc As Long) As Long
        'get the current status uc before saving

        SQL = "SELECT DealBrokerageStatusUC_FK AS StatusUC FROM tblDealBrokerage " & _
                "WHERE DealBrokerageUC=" & dealbrokerageuc

        InitializeCommand()
        Dim tbl As DataTable = GetDataTable

        If tbl.Rows.Count > 0 Then
            Return Val(tbl.Rows(0)("StatusUC") & "")

        End If

    End Function
    ''' <summary>
    ''' Removes every tblDealBrokerage row on the property in one statement. Linked tblDeal records,
    ''' bids and schedules are left as they are.
    ''' </summary>
    Public Function DeleteDealBrokeragesOnProperty(ByVal Propertyuc As Long) As Boolean
        'used when user does not want to save the brokerage information on tblProperty
        SQL = "DELETE FROM tblDealBrokerage WHERE [DealBrokeragePropertyUC_FK] = " & Propertyuc
        InitializeCommand()
        ExecuteStoredProcedure()

        Return True

    End Function
    ''' <summary>
    ''' Soft-deletes, by setting Deleted=1 on tblDeal, the brokerage-type deals on the property
    ''' whose brokerage rows are not in the collection. No tblDealBrokerage rows are removed.
    ''' </summary>
    Public Function DeleteDealBrokeragesOnPropertyNotInCollection(ByVal Propertyuc As Long, ByVal DealBrokeragecol As clsDealBrokerageCollection) As Boolean

        'Extract the deal and property codes in the collection
        Dim deal As clsDealBrokerage
        Dim dealucs As String
        Dim propertyucs As String
        ' Only numeric UCs are collected, so unsaved items with a blank UC are skipped. Both lists
        ' start as Nothing, which compares equal to "" and concatenates as "".
        For Each deal In DealBrokeragecol
            If IsNumeric(deal.DealBrokerageUC) Then
                dealucs = dealucs & IIf(dealucs = "", "", ",") & deal.DealBrokerageUC
            End If
            If IsNumeric(deal.DealBrokeragePropertyUC_FK) Then
                propertyucs = propertyucs & IIf(propertyucs = "", "", ",") & deal.DealBrokeragePropertyUC_FK
            End If
        Next
        ' The property itself is always added to the list. For example, two items on property 5
        ' with Propertyuc 5 give "5,5,5", and the duplicates do no harm inside IN.
        propertyucs = propertyucs & IIf(propertyucs = "", "", ",") & Propertyuc
        ' With no saved UCs in the collection, every brokerage-type deal on the property is
        ' flagged deleted.
        If dealucs = "" Then
            SQL = "UPDATE tblDeal SET Deleted=1 WHERE DealType_FK=2 AND PropertyUC_FK=" & Propertyuc
        Else
            SQL = "UPDATE tblDeal SET Deleted=1 WHERE DealType_FK=2 AND PropertyUC_FK IN (" & propertyucs & ")" & _
            " AND DealUC NOT IN (SELECT DealBrokerageDealUC_FK FROM tblDealBrokerage " & _
            "WHERE DealBrokerageUC IN (" & dealucs & "))"
        End If
        InitializeCommand()
        ExecuteStoredProcedure()

        Return True

    End Function
    ''' <summary>
    ''' The deletion runs before saving because new items have no UC yet. Run afterwards, it would
    ''' flag the deals just created as deleted. The method returns True whatever the individual
    ''' saves return.
    ''' </summary>
    Public Function SaveDealBrokerageCollection(ByVal Propertyuc As Long, ByVal DealBrokeragecol As clsDealBrokerageCollection) As Boolean
        'first delete any deals that are not in the collection
        DeleteDealBrokeragesOnPropertyNotInCollection(Propertyuc, DealBrokeragecol)

        'Now loop through collection, adding or updating deals as needed
        Dim deal As clsDealBrokerage

        For Each deal In DealBrokeragecol
            ' Items with no property key get the one passed in, so SaveDealBrokerage and its deal
            ' name count work against the right property.
            If Val(deal.DealBrokeragePropertyUC_FK) = 0 Then deal.DealBrokeragePropertyUC_FK = CStr(Propertyuc)
            ' Only items marked to save are written. The rest keep their existing records, which
            ' the deletion above spared because their UCs are in the list.
            If deal.MarkToSave Then
                SaveDealBrokerage(deal)
            End If
        Next

        Return True

    End Function
    ''' <summary>
    ''' Returns every brokerage on the property as full objects. Each row triggers its own pooled
    ''' deal fill and bid and schedule lookups, and an empty result gives an empty collection.
    ''' </summary>
    Public Function GetDealBrokerageCollection(ByVal PropertyUC As Long) As clsDealBrokerageCollection
        Dim ds As New DataSet
        Dim collprocess As New clsDealBrokerageCollection
        Dim dt As DataTable

        SQL = "usp_GetDealBrokeragesOnProperty"
        InitializeCommand()
        AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)

        FillDataSet(ds, "usp_GetDealBrokeragesOnProperty")
        dt = ds.Tables("usp_GetDealBrokeragesOnProperty")

        If dt.Rows.Count > 0 Then
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                AddDealBrokerageRowToCollection(dt.Rows(i), collprocess)
            Next
        End If
        Return collprocess

    End Function
    ''' <summary>
    ''' Maps a row into a clsDealBrokerage whose fields are all held as strings. Appending "" turns
    ''' DBNull into "", since the VB &amp; operator treats DBNull as an empty string.
    ''' </summary>
    Private Function ConvertDealBrokerageDataRowToClass(ByVal row As DataRow) As clsDealBrokerage
        Dim brokdeal As New clsDealBrokerage

        brokdeal.DealBrokerageUC = row("DealBrokerageUC") & ""
        brokdeal.DealBrokerageDealTypeUC_FK = row("DealBrokerageDealTypeUC_FK") & ""
        brokdeal.DealBrokerageDealCreatorUC_FK = row("DealBrokerageDealCreatorUC_FK") & ""
        brokdeal.DealBrokeragePropertyUC_FK = row("DealBrokeragePropertyUC_FK") & ""
        brokdeal.DealBrokerageExclusiveBrokerUC_FK = row("DealBrokerageExclusiveBrokerUC_FK") & ""
        brokdeal.DealBrokerageAskingPrice = row("DealBrokerageAskingPrice") & ""
        brokdeal.DealBrokerage1031 = row("DealBrokerage1031") & ""
        brokdeal.DealBrokerageNNN = row("DealBrokerageNNN") & ""
        brokdeal.DealBrokerageForeclosure = row("DealBrokerageForeclosure") & ""
        brokdeal.DealBrokerageSyndication = row("DealBrokerageSyndication") & ""
        brokdeal.DealBrokerageDirectOrBrokerage = row("DealBrokerageDirectOrBrokerage") & ""
        brokdeal.DealBrokerageStatusUC_FK = row("DealBrokerageStatusUC_FK") & ""
        brokdeal.DealBrokerageArchived = row("DealBrokerageArchived") & ""
        brokdeal.DealBrokerageDateTimeEntered = row("DealBrokerageDateTimeEntered") & ""
        brokdeal.DealBrokerageWhoEnteredUserLogin_FK = row("DealBrokerageWhoEnteredUserLogin_FK") & ""
        brokdeal.DealBrokerageDateTimeModified = row("DealBrokerageDateTimeModified") & ""
        brokdeal.DealBrokerageWhoModifiedUserLogin_FK = row("DealBrokerageWhoModifiedUserLogin_FK") & ""
        brokdeal.DealBrokerageDealUC_FK = row("DealBrokerageDealUC_FK") & ""
        brokdeal.DealBrokerageExpectedClosingDate = row("DealBrokerageExpectedClosingDate") & ""

        'get info from pooled deal tables
        objdeal.FillDeal(brokdeal, CLng(brokdeal.DealBrokerageDealUC_FK))

        'Fill in the rest of the brokage object with any addl fields
        brokdeal.DealBrokerageBidCollection = objDealBrokerageBid.GetDealBrokerageBidCollection(CLng(brokdeal.DealBrokerageUC))
        brokdeal.DealProcScheduleCollection = objDealProcSchedule.GetDealProcScheduleCollection(CLng(brokdeal.DealBrokerageUC), Enums.eDealTypes.eBrokerageDeal)
        Return brokdeal
    End Function
    ''' <summary>
    ''' Wraps ConvertDealBrokerageDataRowToClass so that each row is added to the collection in the
    ''' order the procedure returned it.
    ''' </summary>
    Private Sub AddDealBrokerageRowToCollection(ByVal row As DataRow, ByVal coll As clsDealBrokerageCollection)
        Dim brokdeal As clsDealBrokerage

        brokdeal = ConvertDealBrokerageDataRowToClass(row)

        coll.Add(brokdeal)

    End Sub

#End Region
End Class
