' Reads and writes address book action plans through stored procedures, and hands out new codes
' for plans, templates and template items. Every database method follows one sequence on state
' inherited from SYSATRABase: assign SQL, call InitializeCommand, add parameters, then call
' FillDataSet or ExecuteStoredProcedure. SaveABookActionPlanCollection is the entry point for a
' whole address book. It first deletes stored plans missing from the collection, then routes each
' marked item through SaveABookActionPlan. SaveABookActionPlan chooses between insert and update
' by whether the item already has a code.
Option Strict Off
Option Explicit On 

Imports System.Data.SqlClient

Public Class SYSATRAAddressBookActionPlan
    Inherits SYSATRABase

    ''' <summary>
    ''' Company and Application go unchanged to the base constructor, which the inherited data
    ''' members rely on.
    ''' </summary>
    Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Lists all action plans, not just those of one address book, since the procedure gets no
    ''' parameters. The table in the DataSet is named after the procedure.
    ''' </summary>
    Public Function GetABookActionPlanList() As DataSet

        ' Use a data adapter to put the query results
        ' into our data set.
        Dim ds As New DataSet()

        ' SQL is shared base state that InitializeCommand reads, so it must be assigned before
        ' that call.
        SQL = "usp_GetABookActionPlans"
        Me.InitializeCommand()
        Me.FillDataSet(ds, "usp_GetABookActionPlans")

        GetABookActionPlanList = ds

    End Function

    Public Function GetNewTemplateID() As Integer
        ' The Integer result comes from CInt on the next code from GetNextUniqueCode. A value that
        ' cannot convert to Integer makes CInt throw.
        GetNewTemplateID = CInt(GetNextUniqueCode("tblActionPlanTemplates", "ActionPlanTemplateUC", "", 0, False))
    End Function

    Public Function GetNewTemplateItemID() As Integer
        ' Same scheme as GetNewTemplateID, but it reads the template item table and column.
        GetNewTemplateItemID = CInt(GetNextUniqueCode("tblActionPlanTemplateItems", "ActionPlanTemplateItemUC", "", 0, False))
    End Function

    ''' <summary>
    ''' Chooses insert or update by the item's code. Val returns 0 for an empty or non-numeric
    ''' string, so "" or "0" takes the insert path, while "17" updates plan 17.
    ''' </summary>
    Public Function SaveABookActionPlan(ByVal ActionPlan As clsAddressBookActionPlan) As Boolean
        If Val(ActionPlan.ABookActionPlanUC) = 0 Then
            ' The new code is written back into the caller's object before the insert. The caller
            ' therefore sees the stored code afterwards, and a second save of the same object
            ' becomes an update.
            ActionPlan.ABookActionPlanUC = GetNextUniqueCode("tblABookActionPlan", "ABookActionPlanUC", "", 0, False)
            SaveABookActionPlan = Me.AddABookActionPlan(ActionPlan)
        Else
            SaveABookActionPlan = Me.UpdateABookActionPlan(ActionPlan)
        End If
    End Function

    ''' <summary>
    ''' The insert and UpdateABookActionPlan send the same parameter list. A field added to one must
    ''' be added to the other, or the two paths will store different data.
    ''' </summary>
    Private Function AddABookActionPlan(ByVal ActionPlan As clsAddressBookActionPlan) As Boolean
        SQL = "usp_AddABookActionPlan"
        InitializeCommand()

        ' Every value passes through the base Sql...Value helpers instead of going in raw. The
        ' helpers' extra arguments are kept exactly as in the update path.
        AddParameter("@ABookActionPlanUC", SqlDbType.Int, 4, SqlFormatNumberValue(ActionPlan.ABookActionPlanUC, True, -1))
        AddParameter("@ABookActionPlanABookUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(ActionPlan.ABookActionPlanABookUC_FK, True, -1))
        AddParameter("@ABookActionPlanTemplate", SqlDbType.VarChar, 50, SqlFormatCharValue(ActionPlan.ABookActionPlanTemplate))
        AddParameter("@ABookActionPlanDate", SqlDbType.DateTime, 16, SqlFormatDateValue(ActionPlan.ABookActionPlanDate))
        AddParameter("@ABookActionPlanCompleted", SqlDbType.Bit, 2, SqlFormatBooleanValue(ActionPlan.ABookActionPlanCompleted, False))
        AddParameter("@ABookActionPlanEvent", SqlDbType.VarChar, 50, SqlFormatCharValue(ActionPlan.ABookActionPlanEvent))
        AddParameter("@ABookActionPlanExportAppt", SqlDbType.Bit, 2, SqlFormatBooleanValue(ActionPlan.ABookActionPlanExportAppt, False))
        AddParameter("@ABookActionPlanExportToDo", SqlDbType.Bit, 2, SqlFormatBooleanValue(ActionPlan.ABookActionPlanExportToDo, False))
        AddParameter("@ABookActionPlanComments", SqlDbType.Text, Integer.MaxValue, SqlFormatCharValue(ActionPlan.ABookActionPlanComments))
        AddParameter("@ABookActionPlanDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(ActionPlan.ABookActionPlanDateTimeEntered))
        AddParameter("@ABookActionPlanWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(ActionPlan.ABookActionPlanWhoEnteredUserLogin_FK))
        AddParameter("@ABookActionPlanDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(ActionPlan.ABookActionPlanDateTimeModified))
        AddParameter("@ABookActionPlanWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(ActionPlan.ABookActionPlanWhoModifiedUserLogin_FK))
        AddParameter("@ABookActionPlanApptUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(ActionPlan.ABookActionPlanApptUC_FK, True, -1))
        AddParameter("@ABookActionPlanToDoUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(ActionPlan.ABookActionPlanToDoUC_FK, True, -1))
        AddParameter("@ABookActionPlanEMailDocUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(ActionPlan.ABookActionPlanEMailDocUC_FK, True, -1))
        AddParameter("@ABookActionPlanEMailDocName", SqlDbType.VarChar, 300, SqlFormatCharValue(ActionPlan.ABookActionPlanEMailDocName))
        ' The result is True whenever ExecuteStoredProcedure returns. Any database error reaches
        ' the caller as an exception, not as a False result.
        ExecuteStoredProcedure()

        AddABookActionPlan = True
    End Function

    ''' <summary>
    ''' Stores the appointment key on one existing plan. SchedUC is the plan's code and SchedApptUC
    ''' becomes its appointment foreign key. No other column is sent.
    ''' </summary>
    Public Function SaveABookActionPlanAppointmentKeys(ByVal SchedUC As Integer, ByVal SchedApptUC As Integer) As Boolean
        SQL = "usp_SaveABookActionPlanAppointmentKeys"
        InitializeCommand()
        AddParameter("@ABookActionPlanUC", SqlDbType.Int, 4, SqlFormatNumberValue(SchedUC, True, -1))
        AddParameter("@ABookActionPlanApptUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(SchedApptUC, True, -1))
        ExecuteStoredProcedure()

        SaveABookActionPlanAppointmentKeys = True
    End Function

    ''' <summary>
    ''' Same shape as SaveABookActionPlanAppointmentKeys, but it sets the to-do foreign key of the
    ''' plan whose code is SchedUC.
    ''' </summary>
    Public Function SaveABookActionPlanToDoKeys(ByVal SchedUC As Integer, ByVal SchedToDoUC As Integer) As Boolean
        SQL = "usp_SaveABookActionPlanToDoKeys"
        InitializeCommand()
        AddParameter("@ABookActionPlanUC", SqlDbType.Int, 4, SqlFormatNumberValue(SchedUC, True, -1))
        AddParameter("@ABookActionPlanToDoUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(SchedToDoUC, True, -1))
        ExecuteStoredProcedure()

        SaveABookActionPlanToDoKeys = True
    End Function

    ''' <summary>
    ''' Only the plan code is sent, so the procedure alone decides which columns change when the
    ''' plan is marked complete.
    ''' </summary>
    Public Function MarkABookActionPlanComplete(ByVal SchedUC As Integer) As Boolean
        SQL = "usp_MarkABookActionPlanComplete"
        InitializeCommand()
        AddParameter("@ABookActionPlanUC", SqlDbType.Int, 4, SqlFormatNumberValue(SchedUC, True, -1))
        ExecuteStoredProcedure()

        MarkABookActionPlanComplete = True
    End Function

    ''' <summary>
    ''' Called only from SaveABookActionPlan when the code is non-zero. The code in the first
    ''' parameter identifies the row to update.
    ''' </summary>
    Private Function UpdateABookActionPlan(ByVal ActionPlan As clsAddressBookActionPlan) As Boolean
        SQL = "usp_UpdateABookActionPlan"
        InitializeCommand()

        AddParameter("@ABookActionPlanUC", SqlDbType.Int, 4, SqlFormatNumberValue(ActionPlan.ABookActionPlanUC, True, -1))
        AddParameter("@ABookActionPlanABookUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(ActionPlan.ABookActionPlanABookUC_FK, True, -1))
        AddParameter("@ABookActionPlanTemplate", SqlDbType.VarChar, 50, SqlFormatCharValue(ActionPlan.ABookActionPlanTemplate))
        AddParameter("@ABookActionPlanDate", SqlDbType.DateTime, 16, SqlFormatDateValue(ActionPlan.ABookActionPlanDate))
        AddParameter("@ABookActionPlanCompleted", SqlDbType.Bit, 2, SqlFormatBooleanValue(ActionPlan.ABookActionPlanCompleted, False))
        AddParameter("@ABookActionPlanEvent", SqlDbType.VarChar, 50, SqlFormatCharValue(ActionPlan.ABookActionPlanEvent))
        AddParameter("@ABookActionPlanExportAppt", SqlDbType.Bit, 2, SqlFormatBooleanValue(ActionPlan.ABookActionPlanExportAppt, False))
        AddParameter("@ABookActionPlanExportToDo", SqlDbType.Bit, 2, SqlFormatBooleanValue(ActionPlan.ABookActionPlanExportToDo, False))
        AddParameter("@ABookActionPlanComments", SqlDbType.Text, Integer.MaxValue, SqlFormatCharValue(ActionPlan.ABookActionPlanComments))
        AddParameter("@ABookActionPlanDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(ActionPlan.ABookActionPlanDateTimeEntered))
        AddParameter("@ABookActionPlanWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(ActionPlan.ABookActionPlanWhoEnteredUserLogin_FK))
        AddParameter("@ABookActionPlanDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(ActionPlan.ABookActionPlanDateTimeModified))
        AddParameter("@ABookActionPlanWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(ActionPlan.ABookActionPlanWhoModifiedUserLogin_FK))
        AddParameter("@ABookActionPlanApptUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(ActionPlan.ABookActionPlanApptUC_FK, True, -1))
        AddParameter("@ABookActionPlanToDoUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(ActionPlan.ABookActionPlanToDoUC_FK, True, -1))
        AddParameter("@ABookActionPlanEMailDocUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(ActionPlan.ABookActionPlanEMailDocUC_FK, True, -1))
        AddParameter("@ABookActionPlanEMailDocName", SqlDbType.VarChar, 300, SqlFormatCharValue(ActionPlan.ABookActionPlanEMailDocName))
        ExecuteStoredProcedure()

        UpdateABookActionPlan = True
    End Function

    ''' <summary>
    ''' Builds one object per row returned for the address book ABookUC, in the order the procedure
    ''' returns them. No rows gives an empty collection, never Nothing.
    ''' </summary>
    Public Function GetABookActionPlanCollection(ByVal ABookUC As Integer) As clsAddressBookActionPlanCollection
        Dim ds As New DataSet
        Dim tbl As DataTable
        Dim ABookActionPlanCol As New clsAddressBookActionPlanCollection
        Dim ABookActionPlan As clsAddressBookActionPlan
        Dim i As Integer

        ' Use a data adapter to put the query results
        ' into our data set.
        SQL = "usp_GetABookActionPlan"
        Me.InitializeCommand()
        ' ABookUC is passed without the formatting helpers used in the save methods.
        Me.AddParameter("@ABookActionPlanABookUC", SqlDbType.Int, 4, ABookUC)
        Me.FillDataSet(ds, "usp_GetABookActionPlan")

        ' The table is found by the name given to FillDataSet, so the two strings must stay equal.
        tbl = ds.Tables("usp_GetABookActionPlan")
        If tbl.Rows.Count > 0 Then
            For i = 0 To tbl.Rows.Count - 1
                ABookActionPlan = New clsAddressBookActionPlan
                ' Concatenating with "" turns each column into a string. A null column becomes an
                ' empty string, so a missing foreign key arrives as "" and not as DBNull.
                ABookActionPlan.ABookActionPlanUC = tbl.Rows(i)("ABookActionPlanUC") & ""
                ABookActionPlan.ABookActionPlanABookUC_FK = tbl.Rows(i)("ABookActionPlanABookUC_FK") & ""
                ABookActionPlan.ABookActionPlanTemplate = tbl.Rows(i)("ABookActionPlanTemplate") & ""
                ABookActionPlan.ABookActionPlanDate = tbl.Rows(i)("ABookActionPlanDate") & ""
                ABookActionPlan.ABookActionPlanCompleted = tbl.Rows(i)("ABookActionPlanCompleted") & ""
                ABookActionPlan.ABookActionPlanEvent = tbl.Rows(i)("ABookActionPlanEvent") & ""
                ABookActionPlan.ABookActionPlanExportAppt = tbl.Rows(i)("ABookActionPlanExportAppt") & ""
                ABookActionPlan.ABookActionPlanExportToDo = tbl.Rows(i)("ABookActionPlanExportToDo") & ""
                ABookActionPlan.ABookActionPlanComments = tbl.Rows(i)("ABookActionPlanComments") & ""
                ABookActionPlan.ABookActionPlanDateTimeEntered = tbl.Rows(i)("ABookActionPlanDateTimeEntered") & ""
                ABookActionPlan.ABookActionPlanWhoEnteredUserLogin_FK = tbl.Rows(i)("ABookActionPlanWhoEnteredUserLogin_FK") & ""
                ABookActionPlan.ABookActionPlanDateTimeModified = tbl.Rows(i)("ABookActionPlanDateTimeModified") & ""
                ABookActionPlan.ABookActionPlanWhoModifiedUserLogin_FK = tbl.Rows(i)("ABookActionPlanWhoModifiedUserLogin_FK") & ""
                ABookActionPlan.ABookActionPlanApptUC_FK = tbl.Rows(i)("ABookActionPlanApptUC_FK") & ""
                ABookActionPlan.ABookActionPlanToDoUC_FK = tbl.Rows(i)("ABookActionPlanToDoUC_FK") & ""
                ABookActionPlan.ABookActionPlanEMailDocUC_FK = tbl.Rows(i)("ABookActionPlanEMailDocUC_FK") & ""
                ABookActionPlan.ABookActionPlanEMailDocName = tbl.Rows(i)("ABookActionPlanEMailDocName") & ""
                ABookActionPlanCol.Add(ABookActionPlan)
            Next
        End If

        GetABookActionPlanCollection = ABookActionPlanCol

    End Function

    ''' <summary>
    ''' Returns a new, empty object when no row matches, so callers can't tell "not found" from a
    ''' blank record by Nothing. An empty code, which Val reads as 0, is the only sign.
    ''' </summary>
    Public Function GetABookActionPlan(ByVal ActionPlanUC As Long) As clsAddressBookActionPlan
        Dim ds As New DataSet
        Dim tbl As DataTable
        Dim ABookActionPlan As New clsAddressBookActionPlan
        Dim i As Integer

        ' Use a data adapter to put the query results
        ' into our data set.
        SQL = "usp_GetABookActionPlanByUC"
        Me.InitializeCommand()
        Me.AddParameter("@ABookActionPlanUC", SqlDbType.Int, 4, ActionPlanUC)
        ' The table name differs from the procedure name in SQL. The lookup below uses the same
        ' table name, so it still finds the data.
        Me.FillDataSet(ds, "usp_GetABookActionPlan")

        tbl = ds.Tables("usp_GetABookActionPlan")
        If tbl.Rows.Count > 0 Then
            ' i is never assigned and stays 0, so only the first returned row is copied. Any
            ' further rows are ignored.
            ABookActionPlan.ABookActionPlanUC = tbl.Rows(i)("ABookActionPlanUC") & ""
            ABookActionPlan.ABookActionPlanABookUC_FK = tbl.Rows(i)("ABookActionPlanABookUC_FK") & ""
            ABookActionPlan.ABookActionPlanTemplate = tbl.Rows(i)("ABookActionPlanTemplate") & ""
            ABookActionPlan.ABookActionPlanDate = tbl.Rows(i)("ABookActionPlanDate") & ""
            ABookActionPlan.ABookActionPlanCompleted = tbl.Rows(i)("ABookActionPlanCompleted") & ""
            ABookActionPlan.ABookActionPlanEvent = tbl.Rows(i)("ABookActionPlanEvent") & ""
            ABookActionPlan.ABookActionPlanExportAppt = tbl.Rows(i)("ABookActionPlanExportAppt") & ""
            ABookActionPlan.ABookActionPlanExportToDo = tbl.Rows(i)("ABookActionPlanExportToDo") & ""
            ABookActionPlan.ABookActionPlanComments = tbl.Rows(i)("ABookActionPlanComments") & ""
            ABookActionPlan.ABookActionPlanDateTimeEntered = tbl.Rows(i)("ABookActionPlanDateTimeEntered") & ""
            ABookActionPlan.ABookActionPlanWhoEnteredUserLogin_FK = tbl.Rows(i)("ABookActionPlanWhoEnteredUserLogin_FK") & ""
            ABookActionPlan.ABookActionPlanDateTimeModified = tbl.Rows(i)("ABookActionPlanDateTimeModified") & ""
            ABookActionPlan.ABookActionPlanWhoModifiedUserLogin_FK = tbl.Rows(i)("ABookActionPlanWhoModifiedUserLogin_FK") & ""
            ABookActionPlan.ABookActionPlanApptUC_FK = tbl.Rows(i)("ABookActionPlanApptUC_FK") & ""
            ABookActionPlan.ABookActionPlanToDoUC_FK = tbl.Rows(i)("ABookActionPlanToDoUC_FK") & ""
            ABookActionPlan.ABookActionPlanEMailDocUC_FK = tbl.Rows(i)("ABookActionPlanEMailDocUC_FK") & ""
            ABookActionPlan.ABookActionPlanEMailDocName = tbl.Rows(i)("ABookActionPlanEMailDocName") & ""
        End If
        GetABookActionPlan = ABookActionPlan

    End Function

    ''' <summary>
    ''' Despite the singular name, this removes plans by address book code, not by plan code. The
    ''' Long ABookUC goes into an Int parameter.
    ''' </summary>
    Public Function DeleteABookActionPlan(ByVal ABookUC As Long) As Boolean
        SQL = "usp_DeleteABookActionPlan"
        InitializeCommand()
        AddParameter("@ABookActionPlanABookUC", SqlDbType.Int, 4, ABookUC)
        ExecuteStoredProcedure()

        DeleteABookActionPlan = True
    End Function

    ''' <summary>
    ''' Makes the stored plans of ABookUC match the collection. Stored rows whose codes are absent
    ''' from it are deleted first, then marked items are inserted or updated.
    ''' </summary>
    Public Function SaveABookActionPlanCollection(ByVal ABookUC As Long, ByVal ABookActionPlanCol As clsAddressBookActionPlanCollection) As Boolean
        Dim ABookActionPlan As clsAddressBookActionPlan

        ' The delete runs before any save, so the list it builds holds only codes items already
        ' had. New items get their codes later, in SaveABookActionPlan.
        Me.DeleteABookActionPlanOnDealNotInCollection(ABookUC, ABookActionPlanCol)

        For Each ABookActionPlan In ABookActionPlanCol
            ' Every item is re-pointed at ABookUC, even one not marked to save. Only marked items
            ' are written, so the change stays in memory for the others.
            ABookActionPlan.ABookActionPlanABookUC_FK = ABookUC
            ' Unmarked items with numeric codes were kept by the delete above. Their stored rows
            ' therefore remain as they were.
            If ABookActionPlan.MarkToSave = True Then
                Me.SaveABookActionPlan(ABookActionPlan)
            End If
        Next

        SaveABookActionPlanCollection = True
    End Function

    ''' <summary>
    ''' Collects every numeric item code into a comma list, then deletes this address book's rows
    ''' whose codes are not in it. For codes "5", "" and "9" the list is "5,9", so all rows of
    ''' ABookUC except 5 and 9 are removed.
    ''' </summary>
    Public Function DeleteABookActionPlanOnDealNotInCollection(ByVal ABookUC As Long, ByVal ABookActionPlanCol As clsAddressBookActionPlanCollection) As Boolean
        Dim ABookActionPlan As clsAddressBookActionPlan
        Dim ABookActionPlanUCs As String
        ' See if any remain that are not in our list passed in, if so delete them
        For Each ABookActionPlan In ABookActionPlanCol
            If IsNumeric(ABookActionPlan.ABookActionPlanUC) Then
                ' The string starts as Nothing, which VB treats as equal to "", so the first code
                ' gets no leading comma.
                ABookActionPlanUCs = ABookActionPlanUCs & IIf(ABookActionPlanUCs = "", "", ",") & ABookActionPlan.ABookActionPlanUC
            End If
        Next
        ' With no numeric codes, which includes an empty collection, the condition drops the NOT
        ' IN clause. Every plan of the address book is then deleted.
        If ABookActionPlanUCs = "" Then
            SQL = "DELETE FROM tblABookActionPlan " & _
                    "WHERE [ABookActionPlanABookUC_FK] = " & ABookUC
        Else
            SQL = "DELETE FROM tblABookActionPlan " & _
                    "WHERE [ABookActionPlanABookUC_FK] = " & ABookUC & " AND " & _
                    "[ABookActionPlanUC] NOT IN (" & ABookActionPlanUCs & ")"
        End If
        ' Here SQL holds a complete DELETE statement, not a procedure name, and it runs through
        ' the same InitializeCommand and ExecuteStoredProcedure calls.
        InitializeCommand()
        ExecuteStoredProcedure()
        DeleteABookActionPlanOnDealNotInCollection = True
    End Function
    ''' <summary>
    ''' Returns the template items of one template as the table named after the procedure. No rows
    ''' gives an empty table, not Nothing.
    ''' </summary>
    Function GetActionPlanTemplateItems(ByVal TemplateUC As Integer) As DataTable
        Dim ds As New DataSet
        SQL = "usp_GetActionPlanTemplate"
        InitializeCommand()
        AddParameter("@ActionPlanTemplateUC", SqlDbType.Int, 4, TemplateUC)
        FillDataSet(ds, "usp_GetActionPlanTemplate")
        GetActionPlanTemplateItems = ds.Tables("usp_GetActionPlanTemplate")
    End Function
End Class
