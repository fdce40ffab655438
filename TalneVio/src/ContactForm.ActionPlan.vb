' Drives the contact form's action plan grid and a few nearby handlers. SetupGridEx lays out the
' grid columns, and FillActionPlanInfo then imports the contact's saved rows into
' ActionColDataTable. That table backs the grid and is shared by every routine here. Edit events
' check events and dates, flag edited rows through Hidden_MarkToSave and set
' ContactControl.DidDataChange, and FillActionPlanCollectionObject later copies the table into
' mContact.ActionPlanCollection. Exporting first offers to save unsaved changes, then reloads the
' table, writes appointments and to-dos, stores their keys back and rebuilds the collection.
Imports MSOUTLOOK = Microsoft.Office.Interop.Outlook
Imports SRVB6DataImport
Imports System.Data.SqlClient
Imports ZallaLix.ListItems
Imports FenriLio
Imports FenriLio.Functions
Imports FenriLio.Enums
Imports SRBusinessLogic
Imports FenriLio.PublicVariables
Imports SRCustomControls.Globals
Imports CrystalDecisions.CrystalReports.Engine
Imports TalneVio.Global
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing

Partial Public Class ContactForm
    Inherits SRCustomControls.SRForm

#Region " Windows Form Designer generated code "

#End Region

#Region " Dynamic Variables "
#End Region

    ''' <summary>
    ''' Refuses to edit when RestrictedProperties is set and the software level is above 1;
    ''' otherwise builds the list of properties this user may see and opens the chooser over
    ''' RelatedPropertiesTable.
    ''' </summary>
    Private Sub cmdRelatedProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRelatedProperties.Click
        If RestrictedProperties And ZallaLix.clsSYSATRAGlobal.SoftwareLevel > 1 Then
            MsgBoxes.RestrictedItemsCantEdit()
            Exit Sub
        End If
        Dim propertyBL As New SRBusinessLogic.SRBLProperty
        ' The last argument filters on "PropertyAutoEntryFromRentRoll = 0" only when the admin
        ' setting for showing property units on the main screen reads as false; otherwise an empty
        ' filter is passed.
        Dim sl As DataTable = propertyBL.GetPropertiesForUser(UcsForAllPropsDealsLists, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, MyTeams, "Value", "Display", "", "P.PropertyFileAsName", "P.PropertyFileAsName", "", False, "", IIf(DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.PropertySettings.PropertyUnitsVisibleOnMainScreen) = False, "PropertyAutoEntryFromRentRoll = 0", ""))

        ' Chosen items are matched on the "Value" column, which is the value field named in the
        ' query call above.
        frmChoose.OpenChooseFormWithSearch(sl, RelatedPropertiesTable, "Value", 0, "Choose Property", False, False, "", "", False, False, False, "", False, "")
    End Sub
    ''' <summary>
    ''' FolderSubFlag picks the sub folder or the main folder, and that folder is reloaded only when
    ''' the main window is currently showing it.
    ''' </summary>
    Public Sub RefreshGridEx()
        If FolderSubFlag Then
            If TalneVioApp.MainForm.CurrentFolder Is mcontactSubFolder Then
                If mcontactSubFolder IsNot Nothing Then
                    mcontactSubFolder.Load()
                End If
            End If
        Else
            If TalneVioApp.MainForm.CurrentFolder Is mcontactFolder Then
                If mcontactFolder IsNot Nothing Then
                    mcontactFolder.Load()
                End If
            End If
        End If
    End Sub

    Private Sub RefreshCustomAttributes(ByVal firsttime As Boolean)
        ' Joins the entry types' Value column with commas and splits the result again, so values
        ' "Lender" and "Buyer" give the array {"Lender", "Buyer"}.
        Dim ea As String() = Split(TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(ContactControl.EntryTypeTable, "Value", False, "", False, ",", False), ",")
        ' The first call sets up the attribute control for this contact and routes its changes to
        ' DataChanged; later calls only reclassify the existing control.
        If firsttime Then
            fvCustomAttributes.SetupNewControl(eTables.eContactTable, mUniqueCode, ea, mContact.CustomAttributeCollection)
            AddHandler fvCustomAttributes.ChangedItems, AddressOf DataChanged
        Else
            fvCustomAttributes.ChangeClassification(ea)
        End If
    End Sub

    Private Sub FillCustomAttributeCollectionObject()
        fvCustomAttributes.FillCustomAttributeCollectionObject(Nothing)
    End Sub

    ''' <summary>
    ''' When the entry types change, the custom attributes are reclassified and the address-to check
    ''' runs again.
    ''' </summary>
    Private Sub ContactControl_ChangedEntryTypes(ByVal sender As Object) Handles ContactControl.ChangedEntryTypes
        RefreshCustomAttributes(False)
        CheckIfLenderTypeCompanyShowAddressTo()
    End Sub

    Private Sub SetupGridEx()
        Dim strNewSQL As String
        ' Its column list and aliases match the load query in FillActionPlanInfo, so the returned
        ' table, kept as ActionColDataTable, can import those rows by column name.
        ActionColDataTable = TalneVio.Global.Functions.GridEx.FillGridExWithSql(gexActionPlan, "SELECT ABookActionPlanUC AS Hidden_ABookActionPlanUC, ABookActionPlanABookUC_FK AS Hidden_ABookActionPlanABookUC_FK, ABookActionPlanTemplate AS [Plan], ABookActionPlanCompleted AS Completed, ABookActionPlanEvent AS Event, ABookActionPlanEMailDocName as [Docs or Emails], ABookActionPlanDate AS Date, ABookActionPlanExportAppt AS [Export Appt], ABookActionPlanExportToDo as [Export To Do], ABookActionPlanComments as Information, ABookActionPlanApptUC_FK AS Hidden_ABookActionPlanApptUC_FK, ABookActionPlanToDoUC_FK AS Hidden_ABookActionPlanToDoUC_FK, ABookActionPlanEMailDocUC_FK as Hidden_ABookActionPlanEMailDocUC_FK, ABookActionPlanEMailDocName as Hidden_ABookActionPlanEMailDocName FROM tblABookActionPlan WHERE ABookActionPlanUC = -1", True, True, True, False, False, True, False, False, False)

        gexActionPlan.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        gexActionPlan.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True

        ' Turns Event into a drop-down of the event types in tblProcSchedTypes, with the event
        ' text used as both value and display.
        strNewSQL = "SELECT ProcSchedTypeEvent as Value, ProcSchedTypeEvent as Display FROM tblProcSchedTypes"
        TalneVio.Global.Functions.GridEx.FillGridExValueList(gexActionPlan, strNewSQL, "Event", True)

        gexActionPlan.RootTable.Columns("Event").Width = 160
        gexActionPlan.RootTable.Columns("Information").Width = 200

        ' Grouping by Plan and hiding that column shows the items under one header per plan;
        ' selecting such a header is what enables cmdDeleteActionPlanGroup in SelectionChanged.
        Dim newGroup2 As New Janus.Windows.GridEX.GridEXGroup
        newGroup2.Column = gexActionPlan.RootTable.Columns("Plan")
        gexActionPlan.RootTable.Groups.Add(newGroup2)
        gexActionPlan.RootTable.Columns("Plan").Visible = False

    End Sub

    ''' <summary>
    ''' Lays the grid out (SetupGridEx) and lists the contact's action plan items in it, with the
    ''' Hidden_MarkToSave column that CellUpdated sets on an edited row.
    ''' </summary>
    Private Sub FillActionPlanInfo()
        Dim D As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        Dim dt As DataTable

        ' SetupGridEx runs first and replaces ActionColDataTable, so every call starts from a new
        ' table rather than adding to the rows already shown.
        SetupGridEx()
        ' Rows are sorted by plan, then by date, within each plan group.
        D.SQL = "SELECT ABookActionPlanUC AS Hidden_ABookActionPlanUC, ABookActionPlanABookUC_FK AS Hidden_ABookActionPlanABookUC_FK, ABookActionPlanTemplate AS [Plan], ABookActionPlanCompleted AS Completed, ABookActionPlanEvent AS Event, ABookActionPlanEMailDocName as [Docs or Emails], ABookActionPlanDate AS Date, ABookActionPlanExportAppt AS [Export Appt], ABookActionPlanExportToDo as [Export To Do], ABookActionPlanComments as Information, ABookActionPlanApptUC_FK AS Hidden_ABookActionPlanApptUC_FK, ABookActionPlanToDoUC_FK AS Hidden_ABookActionPlanToDoUC_FK, ABookActionPlanEMailDocUC_FK as Hidden_ABookActionPlanEMailDocUC_FK, ABookActionPlanEMailDocName as Hidden_ABookActionPlanEMailDocName FROM tblABookActionPlan WHERE ABookActionPlanABookUC_FK = @ABookUC ORDER BY ABookActionPlanTemplate, ABookActionPlanDate"
        D.InitializeCommand()
        D.AddParameter("@ABookUC", SqlDbType.Int, 4, mUniqueCode)
        dt = D.GetDataTable

        ' ImportRow copies values by column name, so the added column starts empty on every loaded
        ' row; FillActionPlanCollectionObject reads an empty value as not changed.
        If Not ActionColDataTable.Columns.Contains("Hidden_MarkToSave") Then ActionColDataTable.Columns.Add("Hidden_MarkToSave")
        For Each r As DataRow In dt.Rows
            ActionColDataTable.ImportRow(r)
        Next
        gexActionPlan.DataSource = ActionColDataTable
        gexActionPlan.Refetch()
    End Sub

    Private Sub FillActionPlanCollectionObject()
        Dim ContactActionPlan As ZallaLix.clsAddressBookActionPlan
        Dim qry As New SRBLAddressBookActionPlan
        Dim j As Integer

        ' Clearing first means every row in the table is added to the collection exactly once,
        ' whether or not it was edited.
        mContact.ActionPlanCollection.Clear()
        ' UpdateData commits any edit still open in the grid into ActionColDataTable before the
        ' rows are read.
        gexActionPlan.UpdateData()
        gexActionPlan.UpdateData()

        If ActionColDataTable.Rows.Count > 0 Then
            For j = 0 To ActionColDataTable.Rows.Count - 1
                ' Val of a blank key is 0, so a row with no key is treated as new and stamped with
                ' the entry time and user; a keyed row is fetched with GetABookActionPlan and
                ' stamped as modified.
                If Val(ActionColDataTable.Rows(j).Item("Hidden_ABookActionPlanUC") & "") = 0 Then
                    ContactActionPlan = New ZallaLix.clsAddressBookActionPlan
                    ContactActionPlan.ABookActionPlanDateTimeEntered = FenriLio.Functions.Dates.GetNow("")
                    ContactActionPlan.ABookActionPlanWhoEnteredUserLogin_FK = CurrentUserID
                Else
                    ContactActionPlan = qry.GetABookActionPlan(CLng(Val(ActionColDataTable.Rows(j).Item("Hidden_ABookActionPlanUC") & "")))
                    ContactActionPlan.ABookActionPlanDateTimeModified = FenriLio.Functions.Dates.GetNow("")
                    ContactActionPlan.ABookActionPlanWhoModifiedUserLogin_FK = CurrentUserID
                End If

                ' Concatenating with "" turns a DBNull cell into an empty string before it is
                ' assigned.
                ContactActionPlan.ABookActionPlanUC = ActionColDataTable.Rows(j).Item("Hidden_ABookActionPlanUC") & ""
                ContactActionPlan.ABookActionPlanABookUC_FK = mContact.UniqueCode
                ContactActionPlan.ABookActionPlanTemplate = ActionColDataTable.Rows(j).Item("Plan") & ""
                ContactActionPlan.ABookActionPlanEvent = ActionColDataTable.Rows(j).Item("Event") & ""

                ' The document key and name come from the hidden columns that CellUpdated fills,
                ' not from the visible Docs or Emails cell.
                ContactActionPlan.ABookActionPlanEMailDocUC_FK = ActionColDataTable.Rows(j).Item("Hidden_ABookActionPlanEMailDocUC_FK") & ""
                ContactActionPlan.ABookActionPlanEMailDocName = ActionColDataTable.Rows(j).Item("Hidden_ABookActionPlanEMailDocName") & ""
                ContactActionPlan.ABookActionPlanDate = ActionColDataTable.Rows(j).Item("Date") & ""
                ContactActionPlan.ABookActionPlanCompleted = ActionColDataTable.Rows(j).Item("Completed") & ""
                ContactActionPlan.ABookActionPlanExportAppt = ActionColDataTable.Rows(j).Item("Export Appt") & ""
                ContactActionPlan.ABookActionPlanExportToDo = ActionColDataTable.Rows(j).Item("Export To Do") & ""
                ContactActionPlan.ABookActionPlanComments = ActionColDataTable.Rows(j).Item("Information") & ""
                ContactActionPlan.ABookActionPlanApptUC_FK = ActionColDataTable.Rows(j).Item("Hidden_ABookActionPlanApptUC_FK") & ""
                ContactActionPlan.ABookActionPlanToDoUC_FK = ActionColDataTable.Rows(j).Item("Hidden_ABookActionPlanToDoUC_FK") & ""

                ' New rows are always saved; existing rows are saved only when Hidden_MarkToSave
                ' holds a value (CellUpdated writes "True"), and an empty cell gives False.
                If Val(ActionColDataTable.Rows(j).Item("Hidden_ABookActionPlanUC") & "") = 0 Then
                    ContactActionPlan.MarkToSave = True
                Else
                    ContactActionPlan.MarkToSave = IIf(ActionColDataTable.Rows(j).Item("Hidden_MarkToSave") & "" = "", False, ActionColDataTable.Rows(j).Item("Hidden_MarkToSave"))
                End If

                mContact.ActionPlanCollection.Add(ContactActionPlan)
            Next
        End If
        qry = Nothing
    End Sub

    Private Sub gexActionPlan_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexActionPlan.CellUpdated
        Dim selectedvalue As String
        Try
            ' The Docs or Emails cell is read twice with a different last argument: the first
            ' result goes to the hidden key column, and the second goes to the hidden name column
            ' and back into the visible cell.
            If e.Column.Key = "Docs or Emails" Then
                selectedvalue = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexActionPlan, "Docs or Emails", True, False)
                TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexActionPlan, "Hidden_ABookActionPlanEMailDocUC_FK", selectedvalue, True, False)
                selectedvalue = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexActionPlan, "Docs or Emails", True, True)
                TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexActionPlan, "Hidden_ABookActionPlanEMailDocName", selectedvalue, True, False)
                TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexActionPlan, "Docs or Emails", selectedvalue, True, False)
            End If
            ' Every committed edit, in any column, flags its row for saving, marks the contact as
            ' changed and enables the export and print buttons.
            TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexActionPlan, "Hidden_MarkToSave", CStr(True), True, False)
            ContactControl.DidDataChange = True
            cmdExport.Enabled = True
            cmdPrintPS.Enabled = True
            cmdExportExcel.Enabled = True
        Catch ex As Exception
            ' Errors are passed to ErrorHandling rather than raised out of the grid event.
            ErrorHandling.HandleError(ex, "", False, False)
        End Try
    End Sub

    Private Sub gexActionPlan_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles gexActionPlan.UpdatingCell
        Dim selectedvalue As String
        ' Runs before an edit is committed, so cancelling here leaves the old value in place.
        If e.Column.Key = "Event" Then
            selectedvalue = e.Value & ""
            ' The duplicate check is skipped when the value is unchanged or is "Send Email" or
            ' "Create Document"; for example, changing an event to one that is already listed
            ' elsewhere is refused and reset.
            If selectedvalue <> e.InitialValue & "" And selectedvalue <> "Send Email" And selectedvalue <> "Create Document" Then
                If TalneVio.Global.Functions.GridEx.FindInGridex(gexActionPlan, "Event", selectedvalue, CInt(TalneVio.Global.Functions.GridEx.GetSelectedCellRowNum(gexActionPlan)), False, False) Then
                    MsgBoxes.DuplicateInfo("An Processing Schedule entry for '" & selectedvalue & "' already exists in the List!  Please correct!")
                    e.Value = e.InitialValue
                    e.Cancel = True
                    Exit Sub
                End If
                ' For an accepted change to any other event, the row's document key, name and
                ' display text are cleared.
                TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexActionPlan, "Hidden_ABookActionPlanEMailDocUC_FK", "", True, True)
                TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexActionPlan, "Hidden_ABookActionPlanEMailDocName", "", True, False)
                TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexActionPlan, "Docs or Emails", "", True, False)
            End If
        ElseIf e.Column.Key = "Date" Then
            selectedvalue = e.Value & ""
            ' Clearing the Date is refused while Export Appt is ticked; CellValueChanged enforces
            ' the same rule when the box is ticked afterwards.
            If TalneVio.Global.Functions.Misc.GetBooleanFromString(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexActionPlan, "Export Appt", True, False)) AndAlso selectedvalue = "" Then
                MsgBoxes.StandardWarning("Items on the schedule to be exported as an appointment must have a 'Date'!", "TalneVio")
                e.Value = e.InitialValue
                e.Cancel = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Reloads the table from the database, so only saved rows, which have real keys, are exported.
    ''' The result is whatever the last key save returned, or False when no row was marked for
    ''' export.
    ''' </summary>
    Private Function ExportDatesToAppointments() As Boolean
        Dim i As Integer
        Dim stActionPlan As String
        Dim blnCompleted As Boolean
        Dim stBlank As String
        Dim stDate As String
        Dim apptID As Integer
        Dim abID As Integer
        Dim todoID As Integer
        Dim actionid As Integer
        Dim stExportAppt As String
        Dim stExportToDo As String
        Dim exportrtn As Boolean

        FillActionPlanInfo()

        For i = 0 To CInt(ActionColDataTable.Rows.Count - 1)
            ' CInt needs a key on every row, which holds here because the reload just read every
            ' row from tblABookActionPlan.
            actionid = CInt(ActionColDataTable.Rows(i).Item("Hidden_ABookActionPlanUC"))

            stActionPlan = CStr(ActionColDataTable.Rows(i).Item("Event") & "")

            stDate = CStr(ActionColDataTable.Rows(i).Item("Date") & "")
            stBlank = CStr(ActionColDataTable.Rows(i).Item("Completed") & "")
            ' Completed counts as true for any text other than "" or "False"; stBlank is then
            ' reused to carry the Information text into the calendar calls.
            If stBlank = "" Or stBlank = "False" Then blnCompleted = False Else blnCompleted = True
            stBlank = CStr(ActionColDataTable.Rows(i).Item("Information") & "")

            abID = mContact.UniqueCode

            ' A null or non-numeric key becomes 0. The key is passed in, and the key the call
            ' returns is written to the row and saved through objActionPlan.
            If IsNumeric(ActionColDataTable.Rows(i).Item("Hidden_ABookActionPlanApptUC_FK")) Then apptID = CInt(ActionColDataTable.Rows(i).Item("Hidden_ABookActionPlanApptUC_FK")) Else apptID = 0
            If IsNumeric(ActionColDataTable.Rows(i).Item("Hidden_ABookActionPlanToDoUC_FK")) Then todoID = CInt(ActionColDataTable.Rows(i).Item("Hidden_ABookActionPlanToDoUC_FK")) Else todoID = 0

            stExportAppt = CStr(ActionColDataTable.Rows(i).Item("Export Appt") & "")
            If stExportAppt = "True" Then
                ' The subject is the File As text, " - ", then the event.
                apptID = TalneVio.Global.Functions.Calendar.AddAppointmentToSRDBAndCalendar(apptID, stActionPlan, stDate, stBlank, blnCompleted, abID, ContactControl.cmbFileAs.Text & " - " & stActionPlan, "")
                ActionColDataTable.Rows(i).Item("Hidden_ABookActionPlanApptUC_FK") = apptID
                exportrtn = objActionPlan.SaveABookActionPlanAppointmentKeys(actionid, apptID)
            End If

            stExportToDo = CStr(ActionColDataTable.Rows(i).Item("Export To Do") & "")
            If stExportToDo = "True" Then
                todoID = TalneVio.Global.Functions.Calendar.AddToDo(todoID, stActionPlan, stDate, stBlank, blnCompleted, abID, ContactControl.cmbFileAs.Text & " - " & stActionPlan, "")
                ActionColDataTable.Rows(i).Item("Hidden_ABookActionPlanToDoUC_FK") = todoID
                exportrtn = objActionPlan.SaveABookActionPlanToDoKeys(actionid, todoID)
            End If
        Next i
        ' Rebuilds the collection so mContact holds the appointment and to-do keys just written
        ' into the table.
        FillActionPlanCollectionObject()
        Return exportrtn
    End Function

    Private Sub gexActionPlan_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexActionPlan.SelectionChanged
        Dim r As Janus.Windows.GridEX.GridEXRow
        Dim stype As Janus.Windows.GridEX.RowType
        Dim selectedrow As Integer

        ' selectedrow stays 0 when nothing is selected.
        r = TalneVio.Global.Functions.GridEx.GetSelectedRow(gexActionPlan, False)
        If r IsNot Nothing Then selectedrow = r.RowIndex
        If ActionColDataTable.Rows.Count = 0 Then GoTo SkipFill
        stype = TalneVio.Global.Functions.GridEx.GetSelectedRowType(gexActionPlan)
        ' When the index equals RowCount, both delete buttons keep their current state; otherwise
        ' a Record row enables single delete and a GroupHeader row enables group delete.
        If selectedrow <> gexActionPlan.RowCount Then
            cmdDeleteActionPlan.Enabled = IIf(stype = Janus.Windows.GridEX.RowType.Record, True, False)
            cmdDeleteActionPlanGroup.Enabled = IIf(stype = Janus.Windows.GridEX.RowType.GroupHeader, True, False)
        End If
SkipFill:
    End Sub

    Private Sub ExportToCalendar(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        Dim mb As Windows.Forms.DialogResult
        Dim eb As Boolean

        ' With unsaved changes the user is asked first: Yes saves and exports only if the save
        ' succeeds, while No or Cancel export nothing.
        If ContactControl.DidDataChange Then
            mb = MsgBoxes.WouldYouLikeToSave

            Select Case mb
                Case Windows.Forms.DialogResult.Yes
                    If SaveContactInfo() Then ExportDatesToAppointments() Else eb = True
                Case Windows.Forms.DialogResult.Cancel
                    eb = True
                Case Windows.Forms.DialogResult.No
                    eb = True
            End Select

            ' The changed flag is cleared only after a successful save followed by an export.
            If eb = False Then ContactControl.DidDataChange = False

        Else
            ExportDatesToAppointments()
        End If
    End Sub

    Private Sub cmdDeleteActionPlan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeleteActionPlan.Click
        If gexActionPlan.SelectedItems.Count = 0 Then Exit Sub
        Dim mb As MsgBoxResult
        Dim r As Janus.Windows.GridEX.GridEXRow
        Dim rownum As Integer

        ' Only Yes goes on; No and Cancel both stop before anything is removed.
        mb = MsgBoxes.StandardQuestion("Are you sure you want to delete?" & ControlChars.CrLf & "(You will not be able to undo this operation.)", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Delete?")
        If mb <> MsgBoxResult.Yes Then Exit Sub
        r = TalneVio.Global.Functions.GridEx.GetSelectedRow(gexActionPlan, False)
        If r IsNot Nothing Then rownum = r.RowIndex Else Exit Sub

        ' The row is removed from the grid's data source by the selected row's index, and the
        ' contact is then saved at once, so the deletion is stored without a separate Save.
        RemoveActionPlanRow(gexActionPlan.DataSource, rownum)
        gexActionPlan.Refetch()
        If gexActionPlan.RecordCount = 0 Then
            cmdExport.Enabled = False
            cmdExportExcel.Enabled = False
            cmdPrintPS.Enabled = False
        End If
        SaveContactInfo()
    End Sub

#Region "Action Plan grid"
    Private Sub gexActionPlan_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gexActionPlan.AddingRecord
        ' dontaddrow is set by CellValueChanged while it commits the grid, so any new-row commit
        ' during that call is cancelled.
        If dontaddrow Then
            e.Cancel = True
            Exit Sub
        ElseIf IsRowEmpty() Then
            gexActionPlan.CancelCurrentEdit()
            Exit Sub
        End If

        Dim stEventType As String = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexActionPlan, "Event", True, True)
        ' Any other new row must have an Event; otherwise the add is cancelled and focus moves to
        ' the Event column.
        If stEventType = "" Then
            MsgBox("You must enter an 'Event Type'!", MsgBoxStyle.Exclamation, "Missing Info")
            gexActionPlan.Col = gexActionPlan.RootTable.Columns("Event").Position
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub gexActionPlan_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexActionPlan.CellValueChanged
        ' Setting Export Appt back to False from inside this handler raises this event again, and
        ' p makes that inner call return at once.
        If p Then Exit Sub
        If e.Column.Key = "Export Appt" Then
            ' The pending edit is committed so the Export Appt value read below is current, and
            ' dontaddrow stops that commit from adding the new row.
            dontaddrow = True
            gexActionPlan.UpdateData()
            dontaddrow = False
            Dim stDate As String
            If TalneVio.Global.Functions.Misc.GetBooleanFromString(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexActionPlan, "Export Appt", True, False)) Then
                stDate = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexActionPlan, "Date", True, True)
                ' Ticking Export Appt with no Date unticks it again, warns, and moves focus to
                ' Date without marking the contact as changed.
                If stDate = "" Then
                    p = True
                    TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexActionPlan, "Export Appt", "False", True, False)
                    p = False
                    MsgBoxes.StandardWarning("Before you can export an appointment, you must enter a 'Date'!", "TalneVio")
                    gexActionPlan.Col = gexActionPlan.RootTable.Columns("Date").Position
                    Exit Sub
                End If
            End If
        End If
        ContactControl.DidDataChange = True
        cmdExport.Enabled = True
        cmdPrintPS.Enabled = True
        cmdExportExcel.Enabled = True
    End Sub

    ''' <summary>
    ''' A row is empty only when its key, Date, Information and Event are all blank; checking stops
    ''' at the first value that is not blank.
    ''' </summary>
    Private Function IsRowEmpty() As Boolean
        Dim s As String

        IsRowEmpty = False
        s = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexActionPlan, "Hidden_ABookActionPlanUC", True, True)
        If s & "" = "" Then
            s = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexActionPlan, "Date", True, True)
            If s & "" = "" Then
                s = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexActionPlan, "Information", True, True)
                If s & "" = "" Then
                    s = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexActionPlan, "Event", True, True)
                    If s & "" = "" Then
                        IsRowEmpty = True
                    End If
                End If
            End If
        End If
    End Function
#End Region


    ''' <summary>
    ''' Re-entry guard for CellValueChanged, true only while that handler resets Export Appt itself.
    ''' </summary>
    Private p As Boolean

    Private Sub cmbActionPlans_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbActionPlans.SelectedValueChanged
        ' DataLoading stops this handler from acting while the form loads or while the choice is
        ' being cleared below.
        If DataLoading Then Exit Sub
        ' Applies the chosen template, then hides and disables the picker and enables the export
        ' and print buttons.
        GetActionPlansFromTemplate()
        cmbActionPlans.Visible = False
        cmbActionPlans.Enabled = False
        ' Clearing the choice raises this event again, with no template to apply.
        DataLoading = True
        cmbActionPlans.SelectedValue = ""
        DataLoading = False
        cmdExport.Enabled = True
        cmdExportExcel.Enabled = True
        cmdPrintPS.Enabled = True
    End Sub

End Class
