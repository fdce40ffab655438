' Reads and writes deal process schedule entries in tblDealProcSchedule through data-access
' members inherited from SYSATRABase, moving rows between the database and clsDealProcSchedule
' objects and their collection. Every database method follows the same order: set SQL, call
' InitializeCommand, add parameters, then call ExecuteStoredProcedure or FillDataSet. Each method
' overwrites the shared SQL value on the instance, so two calls must not overlap on one object.
' SaveDealProcScheduleCollection is the main write path. It deletes stored entries missing from
' the collection, stamps each item with the deal record and type, and sends marked items to
' SaveDealProcSchedule, which chooses insert or update from the item's key.
Imports FenriLio
Imports FenriLio.Enums
Public Class SYSATRADealProcSchedule
    Inherits SYSATRABase

#Region " ZallaLix boilerplate "

    ''' <summary>
    ''' Passes the company and application straight to the base class; nothing else is set up here.
    ''' </summary>
    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

#End Region

#Region " DealProcSchedule Plan "

    ''' <summary>
    ''' Runs the list procedure with no parameters and returns the whole DataSet. The result table
    ''' carries the name given to FillDataSet, so callers look it up as usp_GetDealProcSchedules.
    ''' </summary>
    Public Function GetDealProcScheduleList() As DataSet
        Dim DsDocAct As DataSet = New DataSet
        SQL = "usp_GetDealProcSchedules"
        InitializeCommand()
        FillDataSet(DsDocAct, "usp_GetDealProcSchedules")
        Return DsDocAct
    End Function
    ''' <summary>
    ''' Chooses insert or update from the key alone and returns whatever the chosen method returns.
    ''' In the shown code that is always True once the procedure has run.
    ''' </summary>
    Public Function SaveDealProcSchedule(ByVal procschedule As clsDealProcSchedule) As Boolean
        Dim blnRet As Boolean
        ' Val reads leading digits and gives 0 for an empty or non-numeric key. So "" or "0" leads
        ' to an insert with a new key, "37" leads to an update of entry 37, and "12abc" leads to
        ' an update of entry 12.
        If Val(procschedule.DealProcScheduleUC) = 0 Then
            ' The key is assigned before AddDealProcSchedule runs, so the insert procedure
            ' receives it as its first parameter instead of producing one itself.
            procschedule.DealProcScheduleUC = CStr(GetNextUniqueCode("tblDealProcSchedule", "DealProcScheduleUC", "", 0L, False))
            blnRet = AddDealProcSchedule(procschedule)
        Else
            blnRet = UpdateDealProcSchedule(procschedule)
        End If
        Return blnRet
    End Function

    ''' <summary>
    ''' Private, so within this class only SaveDealProcSchedule calls it, after a key has been
    ''' assigned. The parameter list matches UpdateDealProcSchedule name for name. A new column must
    ''' be added to both, and to the two reader methods further down.
    ''' </summary>
    Private Function AddDealProcSchedule(ByVal procschedule As clsDealProcSchedule) As Boolean
        SQL = "usp_AddDealProcSchedule"
        InitializeCommand()
        ' Every integer key and foreign key goes through SqlFormatNumberValue with the same True
        ' and -1 arguments, so all numeric columns are formatted one way.
        AddParameter("@DealProcScheduleUC", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleUC, True, -1))
        AddParameter("@DealProcScheduleDealTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleDealTypeUC_FK, True, -1))

        AddParameter("@DealProcScheduleRecordUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleRecordUC_FK, True, -1))
        AddParameter("@DealProcScheduleDate", SqlDbType.DateTime, 16, SqlFormatDateValue(procschedule.DealProcScheduleDate))
        AddParameter("@DealProcScheduleCompleted", SqlDbType.Bit, 2, SqlFormatBooleanValue(procschedule.DealProcScheduleCompleted, False))
        AddParameter("@DealProcScheduleEvent", SqlDbType.VarChar, 50, SqlFormatCharValue(procschedule.DealProcScheduleEvent))
        AddParameter("@DealProcScheduleExportAppt", SqlDbType.Bit, 2, SqlFormatBooleanValue(procschedule.DealProcScheduleExportAppt, False))
        AddParameter("@DealProcScheduleExportToDo", SqlDbType.Bit, 2, SqlFormatBooleanValue(procschedule.DealProcScheduleExportToDo, False))
        ' Comments are sent as Text with size Integer.MaxValue, so their length is not capped
        ' here. The VarChar fields are capped at 50, 100 and 300.
        AddParameter("@DealProcScheduleComments", SqlDbType.Text, Integer.MaxValue, SqlFormatCharValue(procschedule.DealProcScheduleComments))
        AddParameter("@DealProcScheduleDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(procschedule.DealProcScheduleDateTimeEntered))
        AddParameter("@DealProcScheduleWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(procschedule.DealProcScheduleWhoEnteredUserLogin_FK))
        AddParameter("@DealProcScheduleDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(procschedule.DealProcScheduleDateTimeModified))
        AddParameter("@DealProcScheduleWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(procschedule.DealProcScheduleWhoModifiedUserLogin_FK))

        AddParameter("@DealProcScheduleApptUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleApptUC_FK, True, -1))

        AddParameter("@DealProcScheduleContactUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleContactUC_FK, True, -1))
        AddParameter("@DealProcScheduleToDoUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleToDoUC_FK, True, -1))

        AddParameter("@DealProcScheduleTemplate", SqlDbType.VarChar, 50, SqlFormatCharValue(procschedule.DealProcScheduleTemplate))

        AddParameter("@DealProcScheduleEMailDocUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleEMailDocUC_FK, True, -1))
        AddParameter("@DealProcScheduleEMailDocName", SqlDbType.VarChar, 300, SqlFormatCharValue(procschedule.DealProcScheduleEMailDocName))

        ' The method returns True as soon as ExecuteStoredProcedure returns; no row count or
        ' status from the procedure is checked.
        ExecuteStoredProcedure()
        Return True
    End Function
    ''' <summary>
    ''' Sends only the entry key. Unlike UpdateDealProcSchedule, no other field of the entry is
    ''' passed, so the caller does not need a loaded object.
    ''' </summary>
    Public Function MarkDealProcScheduleComplete(ByVal SchedUC As Integer) As Boolean
        SQL = "usp_MarkDealProcScheduleComplete"
        InitializeCommand()
        ' CStr gives the formatter the text form that the object-based calls pass from the string
        ' properties.
        AddParameter("@DealProcScheduleUC", SqlDbType.Int, 4, SqlFormatNumberValue(CStr(SchedUC), True, -1))
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Stores an appointment key against one entry using only the two keys. Other fields written by
    ''' a full save are not resent.
    ''' </summary>
    Public Function SaveDealProcScheduleAppointmentKeys(ByVal SchedUC As Integer, ByVal SchedApptUC As Integer) As Boolean
        SQL = "usp_SaveDealProcScheduleAppointmentKeys"
        InitializeCommand()
        AddParameter("@DealProcScheduleUC", SqlDbType.Int, 4, SqlFormatNumberValue(CStr(SchedUC), True, -1))
        AddParameter("@DealProcScheduleApptUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(CStr(SchedApptUC), True, -1))
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Same pattern as the appointment keys, but for the to-do foreign key.
    ''' </summary>
    Public Function SaveDealProcScheduleToDoKeys(ByVal SchedUC As Integer, ByVal SchedToDoUC As Integer) As Boolean
        SQL = "usp_SaveDealProcScheduleToDoKeys"
        InitializeCommand()
        AddParameter("@DealProcScheduleUC", SqlDbType.Int, 4, SqlFormatNumberValue(CStr(SchedUC), True, -1))
        AddParameter("@DealProcScheduleToDoUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(CStr(SchedToDoUC), True, -1))
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Sends the full field set, including the entered date and user. Whatever the object holds for
    ''' those fields is written back on every update.
    ''' </summary>
    Private Function UpdateDealProcSchedule(ByVal procschedule As clsDealProcSchedule) As Boolean
        SQL = "usp_UpdateDealProcSchedule"
        InitializeCommand()
        AddParameter("@DealProcScheduleUC", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleUC, True, -1))
        AddParameter("@DealProcScheduleDealTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleDealTypeUC_FK, True, -1))

        AddParameter("@DealProcScheduleRecordUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleRecordUC_FK, True, -1))
        AddParameter("@DealProcScheduleDate", SqlDbType.DateTime, 16, SqlFormatDateValue(procschedule.DealProcScheduleDate))
        AddParameter("@DealProcScheduleCompleted", SqlDbType.Bit, 2, SqlFormatBooleanValue(procschedule.DealProcScheduleCompleted, False))
        AddParameter("@DealProcScheduleEvent", SqlDbType.VarChar, 50, SqlFormatCharValue(procschedule.DealProcScheduleEvent))
        AddParameter("@DealProcScheduleExportAppt", SqlDbType.Bit, 2, SqlFormatBooleanValue(procschedule.DealProcScheduleExportAppt, False))
        AddParameter("@DealProcScheduleExportToDo", SqlDbType.Bit, 2, SqlFormatBooleanValue(procschedule.DealProcScheduleExportToDo, False))
        AddParameter("@DealProcScheduleComments", SqlDbType.Text, Integer.MaxValue, SqlFormatCharValue(procschedule.DealProcScheduleComments))
        AddParameter("@DealProcScheduleDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(procschedule.DealProcScheduleDateTimeEntered))
        AddParameter("@DealProcScheduleWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(procschedule.DealProcScheduleWhoEnteredUserLogin_FK))
        AddParameter("@DealProcScheduleDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(procschedule.DealProcScheduleDateTimeModified))
        AddParameter("@DealProcScheduleWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(procschedule.DealProcScheduleWhoModifiedUserLogin_FK))

        AddParameter("@DealProcScheduleApptUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleApptUC_FK, True, -1))

        AddParameter("@DealProcScheduleContactUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleContactUC_FK, True, -1))
        AddParameter("@DealProcScheduleToDoUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleToDoUC_FK, True, -1))

        AddParameter("@DealProcScheduleTemplate", SqlDbType.VarChar, 50, SqlFormatCharValue(procschedule.DealProcScheduleTemplate))

        AddParameter("@DealProcScheduleEMailDocUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(procschedule.DealProcScheduleEMailDocUC_FK, True, -1))
        AddParameter("@DealProcScheduleEMailDocName", SqlDbType.VarChar, 300, SqlFormatCharValue(procschedule.DealProcScheduleEMailDocName))

        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Builds a collection of all entries for one deal record and deal type, one object per
    ''' returned row, in the order the procedure returns them.
    ''' </summary>
    Public Function GetDealProcScheduleCollection(ByVal DealUC As Long, ByVal DealTypeUC As eDealTypes) As clsDealProcScheduleCollection
        Dim ProcSched As clsDealProcSchedule
        Dim dsDealProcSchedule As DataSet = New DataSet

        Me.SQL = "usp_GetDealProcSchedule"
        InitializeCommand()
        ' The deal record and the enum deal type are both passed as Int parameters. The record key
        ' alone is not enough, because each deal type numbers its records separately.
        AddParameter("@DealProcScheduleDealUC", SqlDbType.Int, 4, DealUC)
        AddParameter("@DealProcScheduleDealTypeUC", SqlDbType.Int, 4, DealTypeUC)
        FillDataSet(dsDealProcSchedule, "usp_GetDealProcSchedule")

        Dim dtProcSchedule As DataTable
        Dim ProcSchedCol As New clsDealProcScheduleCollection

        ' The table is found by the same name given to FillDataSet, so the two strings must stay
        ' identical.
        dtProcSchedule = dsDealProcSchedule.Tables("usp_GetDealProcSchedule")

        ' When no rows come back, the loop is skipped and an empty collection is returned, not
        ' Nothing.
        If dtProcSchedule.Rows.Count > 0 Then
            Dim iRow As Integer
            For iRow = 0 To dtProcSchedule.Rows.Count - 1

                ProcSched = New clsDealProcSchedule

                ' Appending "" turns each column value into text, and Visual Basic concatenation
                ' turns a database null into an empty string. A missing value therefore arrives as
                ' "" rather than raising an error.
                ProcSched.DealProcScheduleUC = dtProcSchedule.Rows(iRow).Item("DealProcScheduleUC") & ""
                ProcSched.DealProcScheduleDealTypeUC_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleDealTypeUC_FK") & ""
                ProcSched.DealProcScheduleRecordUC_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleRecordUC_FK") & ""
                ProcSched.DealProcScheduleDate = dtProcSchedule.Rows(iRow).Item("DealProcScheduleDate") & ""
                ProcSched.DealProcScheduleCompleted = dtProcSchedule.Rows(iRow).Item("DealProcScheduleCompleted") & ""
                ProcSched.DealProcScheduleEvent = dtProcSchedule.Rows(iRow).Item("DealProcScheduleEvent") & ""
                ProcSched.DealProcScheduleExportAppt = dtProcSchedule.Rows(iRow).Item("DealProcScheduleExportAppt") & ""
                ProcSched.DealProcScheduleExportToDo = dtProcSchedule.Rows(iRow).Item("DealProcScheduleExportToDo") & ""
                ProcSched.DealProcScheduleComments = dtProcSchedule.Rows(iRow).Item("DealProcScheduleComments") & ""
                ProcSched.DealProcScheduleDateTimeEntered = dtProcSchedule.Rows(iRow).Item("DealProcScheduleDateTimeEntered") & ""
                ProcSched.DealProcScheduleWhoEnteredUserLogin_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleWhoEnteredUserLogin_FK") & ""
                ProcSched.DealProcScheduleDateTimeModified = dtProcSchedule.Rows(iRow).Item("DealProcScheduleDateTimeModified") & ""
                ProcSched.DealProcScheduleWhoModifiedUserLogin_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleWhoModifiedUserLogin_FK") & ""

                ProcSched.DealProcScheduleApptUC_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleApptUC_FK") & ""
                ProcSched.DealProcScheduleContactUC_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleContactUC_FK") & ""
                ProcSched.DealProcScheduleToDoUC_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleToDoUC_FK") & ""
                ProcSched.DealProcScheduleTemplate = dtProcSchedule.Rows(iRow).Item("DealProcScheduleTemplate") & ""

                ProcSched.DealProcScheduleEMailDocUC_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleEMailDocUC_FK") & ""
                ProcSched.DealProcScheduleEMailDocName = dtProcSchedule.Rows(iRow).Item("DealProcScheduleEMailDocName") & ""

                ' Each row gets a fresh object, so entries in the returned collection share no
                ' state.
                ProcSchedCol.Add(ProcSched)
            Next
        End If

        Return ProcSchedCol
    End Function

    ''' <summary>
    ''' Loads one entry by its key. It returns a new, unfilled clsDealProcSchedule rather than
    ''' Nothing when the key is not found.
    ''' </summary>
    Public Function GetDealProcSchedule(ByVal ProcSchedUC As Long) As clsDealProcSchedule
        Dim ProcSched As clsDealProcSchedule
        Dim dsDealProcSchedule As DataSet = New DataSet

        Me.SQL = "usp_GetDealProcScheduleByUC"
        InitializeCommand()
        AddParameter("@DealProcScheduleUC", SqlDbType.Int, 4, ProcSchedUC)
        ' The procedure differs from the collection reader, but the table is named
        ' usp_GetDealProcSchedule so it can be read back by that name below.
        FillDataSet(dsDealProcSchedule, "usp_GetDealProcSchedule")

        Dim dtProcSchedule As DataTable

        ProcSched = New clsDealProcSchedule

        dtProcSchedule = dsDealProcSchedule.Tables("usp_GetDealProcSchedule")

        ' iRow is never assigned, so it stays at the Integer default of 0 and only the first
        ' returned row is read.
        Dim iRow As Integer
        ' With no rows, every property of the new object keeps its default. Callers can tell a
        ' miss by its empty key, which SaveDealProcSchedule would treat as a new entry.
        If dtProcSchedule.Rows.Count > 0 Then
            ProcSched.DealProcScheduleUC = dtProcSchedule.Rows(iRow).Item("DealProcScheduleUC") & ""
            ProcSched.DealProcScheduleDealTypeUC_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleDealTypeUC_FK") & ""
            ProcSched.DealProcScheduleRecordUC_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleRecordUC_FK") & ""
            ProcSched.DealProcScheduleDate = dtProcSchedule.Rows(iRow).Item("DealProcScheduleDate") & ""
            ProcSched.DealProcScheduleCompleted = dtProcSchedule.Rows(iRow).Item("DealProcScheduleCompleted") & ""
            ProcSched.DealProcScheduleEvent = dtProcSchedule.Rows(iRow).Item("DealProcScheduleEvent") & ""
            ProcSched.DealProcScheduleExportAppt = dtProcSchedule.Rows(iRow).Item("DealProcScheduleExportAppt") & ""
            ProcSched.DealProcScheduleExportToDo = dtProcSchedule.Rows(iRow).Item("DealProcScheduleExportToDo") & ""
            ProcSched.DealProcScheduleComments = dtProcSchedule.Rows(iRow).Item("DealProcScheduleComments") & ""
            ProcSched.DealProcScheduleDateTimeEntered = dtProcSchedule.Rows(iRow).Item("DealProcScheduleDateTimeEntered") & ""
            ProcSched.DealProcScheduleWhoEnteredUserLogin_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleWhoEnteredUserLogin_FK") & ""
            ProcSched.DealProcScheduleDateTimeModified = dtProcSchedule.Rows(iRow).Item("DealProcScheduleDateTimeModified") & ""
            ProcSched.DealProcScheduleWhoModifiedUserLogin_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleWhoModifiedUserLogin_FK") & ""

            ProcSched.DealProcScheduleApptUC_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleApptUC_FK") & ""
            ProcSched.DealProcScheduleContactUC_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleContactUC_FK") & ""
            ProcSched.DealProcScheduleToDoUC_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleToDoUC_FK") & ""
            ProcSched.DealProcScheduleTemplate = dtProcSchedule.Rows(iRow).Item("DealProcScheduleTemplate") & ""

            ProcSched.DealProcScheduleEMailDocUC_FK = dtProcSchedule.Rows(iRow).Item("DealProcScheduleEMailDocUC_FK") & ""
            ProcSched.DealProcScheduleEMailDocName = dtProcSchedule.Rows(iRow).Item("DealProcScheduleEMailDocName") & ""


        End If

        Return ProcSched
    End Function

    ''' <summary>
    ''' Deletes by deal record and deal type, not by entry key, so it affects every entry of that
    ''' deal in one call.
    ''' </summary>
    Public Function DeleteDealProcSchedule(ByVal DealUC As Long, ByVal DealTypeUC As eDealTypes) As Boolean
        SQL = "usp_DeleteDealProcSchedule"

        InitializeCommand()
        AddParameter("@DealProcScheduleDealUC", SqlDbType.Int, 4, DealUC)
        AddParameter("@DealProcScheduleDealTypeUC", SqlDbType.Int, 4, DealTypeUC)
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Makes the stored entries for one deal record and type match the collection. Stored entries
    ''' missing from it are deleted, and items marked to save are inserted or updated.
    ''' </summary>
    Public Function SaveDealProcScheduleCollection(ByVal DealRecordUC As Long, ByVal DealType As Integer, ByVal DealProcScheduleCol As clsDealProcScheduleCollection) As Boolean
        Dim p As clsDealProcSchedule

        ' The delete runs first and reads keys before any new key is assigned. New items with a
        ' blank key add nothing to the keep-list and are inserted only afterwards, so this delete
        ' does not remove them.
        DeleteDealProcScheduleOnDealNotInCollection(DealRecordUC, DealProcScheduleCol, DealType)

        For Each p In DealProcScheduleCol
            ' Every item is stamped with the record and type, even unmarked ones, but only marked
            ' items are written. An unmarked item keeps its stored row only if its numeric key was
            ' in the keep-list above.
            p.DealProcScheduleRecordUC_FK = DealRecordUC
            p.DealProcScheduleDealTypeUC_FK = DealType
            ' An item that is not marked to save and has no stored row is skipped entirely. It is
            ' not inserted.
            If p.MarkToSave = True Then
                SaveDealProcSchedule(p)
            End If
        Next
        ' Always returns True; the results of the delete and of each SaveDealProcSchedule call are
        ' not checked.
        Return True
    End Function
    ''' <summary>
    ''' Removes the stored entries of a deal record whose keys are not in the collection. The record
    ''' key is the brokerage, financing or leasing code, which each numbers on its own, so the deal
    ''' type is matched too.
    ''' </summary>
    Public Function DeleteDealProcScheduleOnDealNotInCollection(ByVal DealRecorduc As Long, ByVal DealProcScheduleCol As clsDealProcScheduleCollection, ByVal DealType As Integer) As Boolean
        Dim p As clsDealProcSchedule
        ' strList starts as Nothing, which Visual Basic compares as equal to "". That makes the
        ' first append add no leading comma and lets an untouched list take the delete-all branch.
        Dim strList As String

        For Each p In DealProcScheduleCol
            ' Only numeric keys go into the keep-list. For keys "12", "" and "15", the list
            ' becomes "12,15", and the blank-key item is left out because it has no stored row
            ' yet.
            If IsNumeric(p.DealProcScheduleUC) Then
                strList = strList & IIf(strList = "", "", ",") & p.DealProcScheduleUC
            End If
        Next

        ' With no numeric keys, including an empty collection, every entry for this record and
        ' deal type is deleted.
        If strList = "" Then
            Me.SQL = "DELETE FROM tblDealProcSchedule WHERE [DealProcScheduleRecordUC_FK] = " & DealRecorduc & " AND [DealProcScheduleDealTypeUC_FK] = @DealType"
        Else
            ' The keys are joined into the statement text as a comma list. For "12,15", the
            ' statement keeps entries 12 and 15 of this record and type and deletes the rest.
            Me.SQL = "DELETE FROM tblDealProcSchedule WHERE [DealProcScheduleRecordUC_FK] = " & DealRecorduc & " AND [DealProcScheduleDealTypeUC_FK] = @DealType" & _
            " AND [DealProcScheduleUC] NOT IN (" & strList & ")"
        End If

        Me.InitializeCommand()
        ' The deal type goes in as a parameter, while the record key and keep-list are already
        ' written into the statement text built above.
        AddParameter("@DealType", SqlDbType.Int, 4, DealType)
        Me.ExecuteStoredProcedure()
        Return True
    End Function


#End Region

End Class
