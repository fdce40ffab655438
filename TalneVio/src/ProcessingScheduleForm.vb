' Edits the processing schedule, or action plan, of one deal in a modal grid and hands the result
' back to the calling PropertyForm. OpenForDealProcScheduleObject builds the form and copies the
' caller's clsDealProcScheduleCollection into a DataTable bound to a Janus GridEX. It shows the
' form and returns whether the user saved. Edits go from grid to table and back into the same
' collection through FillProcScheduleCollectionObject, which uses a per-row Hidden_MarkToSave
' flag. The database write is left to PropertyForm.SaveProperty. ExportDatesToAppointments pushes
' flagged rows to calendar appointments and to-dos and stores the returned keys. cmdSave.Enabled
' serves as the unsaved-changes flag checked on close, exit and export.
Imports Janus.Windows.GridEX
Imports FenriLio.Enums
Imports ZallaLix
Imports SRBusinessLogic
Imports TalneVio.TalneVioApp
Imports System.ComponentModel

Public Class ProcessingScheduleForm

    ''' <summary>
    ''' Shared by every print request; cmdPrint_Click reconfigures it for the grid each time.
    ''' </summary>
    Private WithEvents printdocument As Janus.Windows.GridEX.GridEXPrintDocument = New Janus.Windows.GridEX.GridEXPrintDocument

    ''' <summary>
    ''' The caller's collection. FillProcScheduleCollectionObject clears and refills this same
    ''' object, so the caller sees the edits through its own reference.
    ''' </summary>
    Private ProcSchedCol As clsDealProcScheduleCollection
    ''' <summary>
    ''' Used only to write returned appointment and to-do keys back to the database during export.
    ''' </summary>
    Private objProcSched As New SRBusinessLogic.SRBLDealProcSchedule
    ''' <summary>
    ''' Reads the items of an action plan template when one is picked in cmbActionPlans.
    ''' </summary>
    Private objActionPlan As New SRBusinessLogic.SRBLAddressBookActionPlan
    ''' <summary>
    ''' Set by SaveDealProcScheduleToPropertyForm and returned by OpenForDealProcScheduleObject once
    ''' the dialog call returns.
    ''' </summary>
    Private SavedForm As Boolean
	Private PropForm As PropertyForm
    ''' <summary>
    ''' The grid's data source. Each SetupGridEx call replaces it with a new, empty table.
    ''' </summary>
    Public ProcScheduleColDataTable As DataTable
    ''' <summary>
    ''' True only while gexProcSchedule_CellValueChanged forces UpdateData, so
    ''' gexProcSchedule_AddingRecord cancels instead of committing a half-entered new row.
    ''' </summary>
    Private dontaddrow As Boolean
	Private DealType As eDealTypes
    ''' <summary>
    ''' Derived from DealType in OpenForDealProcScheduleObject and used in
    ''' gexProcSchedule_EditingCell to filter email and document templates by table.
    ''' </summary>
    Private DealTableType As eTables
	''' <summary>
	''' Suppresses cmbActionPlans_SelectedValueChanged while the combo is being filled, so loading
	''' does not append template rows.
	''' </summary>
	Private DataLoading As Boolean
    ''' <summary>
    ''' Optional checkbox on the caller that Activate_Save ticks on the first change. When it is
    ''' Nothing, it is skipped.
    ''' </summary>
    Private activatecheckbox As SRCustomControls.SRCheckBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

	''' <summary>
	''' Returns True only when a save into the collection happened while the dialog was open. An
	''' exception or a close without saving leaves the default False.
	''' </summary>
	Public Shared Function OpenForDealProcScheduleObject(ByRef PropertyForm As PropertyForm, ByVal ProcSchedCol As clsDealProcScheduleCollection, ByVal DealType As eDealTypes, Optional ByVal ActionFlag As Boolean = False, Optional ByVal activatecheckbox As SRCustomControls.SRCheckBox = Nothing) As Boolean
        Try
            Dim curDealProcSchedForm As New ProcessingScheduleForm
            curDealProcSchedForm.ProcSchedCol = ProcSchedCol
            curDealProcSchedForm.PropForm = PropertyForm
            curDealProcSchedForm.DealType = DealType
            curDealProcSchedForm.activatecheckbox = activatecheckbox
            ' Only brokerage, financing and leasing deals are mapped. Any other deal type leaves
            ' DealTableType at its default value.
            Select Case curDealProcSchedForm.DealType
                Case FenriLio.Enums.eDealTypes.eBrokerageDeal
                    curDealProcSchedForm.DealTableType = eTables.eListingsTable
                Case FenriLio.Enums.eDealTypes.eFinancingDeal
                    curDealProcSchedForm.DealTableType = eTables.eContractTable
                Case FenriLio.Enums.eDealTypes.eLeasingDeal
                    curDealProcSchedForm.DealTableType = eTables.eClosingTable
            End Select
            ' ActionFlag changes captions only; behaviour is the same.
            If ActionFlag Then
                curDealProcSchedForm.Text = "Action Plan"
                curDealProcSchedForm.cmdPrint.Text = "Print Action Plan"
                curDealProcSchedForm.cmdExportExcel.Text = "Export Plans to Excel"
            End If

            'Fill Combobox
            curDealProcSchedForm.DataLoading = True
            ' Filling the combo can raise SelectedValueChanged, which is why DataLoading is set
            ' beforehand and cleared only after the grid is filled.
            curDealProcSchedForm.FillComboBox()
            curDealProcSchedForm.FillProcScheduleCollectionForm()
            ' Save is disabled after loading so that the form opens with no pending changes.
            curDealProcSchedForm.cmdSave.Enabled = False
            curDealProcSchedForm.DataLoading = False

            ' Print and Excel export start enabled only when there are rows. Otherwise
            ' Activate_Save enables them on the first change.
            If curDealProcSchedForm.gexProcSchedule.RecordCount > 0 Then
                curDealProcSchedForm.cmdPrint.Enabled = True
                curDealProcSchedForm.cmdExportExcel.Enabled = True
            End If

            ' SavedForm is read after DisplayDialogForm returns. Closing, Save and Exit all go
            ' through SaveDealProcScheduleToPropertyForm to set it.
            MainForm.DisplayDialogForm(curDealProcSchedForm)
            If curDealProcSchedForm.SavedForm Then OpenForDealProcScheduleObject = True
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try
    End Function

	''' <summary>
	''' Loads the action plan templates whose type equals the integer value of DealType. The combo
	''' stays hidden until cmdActionPlan_Click shows it.
	''' </summary>
	Private Sub FillComboBox()
        Dim sql As String = New SRBusinessLogic.SRBLAddressBookActionPlan().GetActionPlanTemplatesForUserSQL("APT.ActionPlanTemplateUC AS Value, APT.ActionPlanName AS Display", "APT.ActionPlanName", "", "ActionPlanTemplateType = " & CType(Me.DealType, Integer))
        TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(Me.cmbActionPlans, sql, True)
        Me.cmbActionPlans.Visible = False
    End Sub

	''' <summary>
	''' Marks the form as changed by enabling Save, calendar export, Print and Excel export. It is
	''' called directly with Nothing arguments from edits, deletions and template picks. Any
	''' exception is ignored.
	''' </summary>
	Private Sub Activate_Save(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not Me.activatecheckbox Is Nothing Then
                Me.activatecheckbox.Checked = True
            End If
            Me.cmdSave.Enabled = True
			Me.cmdExport.Enabled = True
			Me.cmdPrint.Enabled = True
			Me.cmdExportExcel.Enabled = True
		Catch ex As Exception

		End Try
	End Sub

    ''' <summary>
    ''' Copies the grid back into ProcSchedCol and records the save. It does not write to the
    ''' database; callers follow it with PropForm.SaveProperty when needed. On an exception the
    ''' result stays False and cmdSave stays enabled.
    ''' </summary>
    Private Function SaveDealProcScheduleToPropertyForm() As Boolean
        Try
            FillProcScheduleCollectionObject()
            Me.SavedForm = True
            SaveDealProcScheduleToPropertyForm = True
            Me.cmdSave.Enabled = False
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Asks about unsaved changes only while cmdSave is enabled. Yes copies the grid into the
    ''' collection, No discards the changes, and any other answer or a failed copy cancels the
    ''' close. The Save and Exit buttons disable cmdSave before calling Close, so they do not
    ''' trigger this prompt a second time.
    ''' </summary>
    Private Sub DealProcScheduleForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            If Me.cmdSave.Enabled Then
                Dim returnValue As MsgBoxResult = TalneVio.Global.MsgBoxes.WouldYouLikeToSave
                Select Case returnValue
                    Case MsgBoxResult.Yes
                        If SaveDealProcScheduleToPropertyForm() Then
                        Else
                            e.Cancel = True
                        End If
                    Case MsgBoxResult.No
                    Case Else
                        e.Cancel = True
                End Select
            End If
            ' The dialog is released and the form disposed only when the close goes ahead.
            If Not e.Cancel Then
                MainForm.CloseDialogForm()
                Me.Dispose()
            End If
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the edits into the collection, then has the property form persist them. Calendar
    ''' export runs only when that property save succeeds. The dialog closes whenever the copy into
    ''' the collection worked, even if the property save failed.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            If SaveDealProcScheduleToPropertyForm() Then
                If Me.PropForm.SaveProperty() Then
                    ExportDatesToAppointments()
                End If
                MainForm.CloseDialogForm()
                Me.Close()
                Me.Dispose()
            End If
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same prompt as the Closing handler. cmdSave is cleared before Close so that Closing
    ''' does not ask again.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Try
            Dim canceled As Boolean = False
            If Me.cmdSave.Enabled Then
                Dim returnValue As MsgBoxResult = TalneVio.Global.MsgBoxes.WouldYouLikeToSave
                Select Case returnValue
                    Case MsgBoxResult.Yes
                        If SaveDealProcScheduleToPropertyForm() Then
                        Else
                            canceled = True
                        End If
                    Case MsgBoxResult.No
                    Case Else
                        canceled = True
                End Select
            End If
            If Not canceled Then
                Me.cmdSave.Enabled = False
                MainForm.CloseDialogForm()
                Me.Close()
                Me.Dispose()
            End If
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try
    End Sub

	''' <summary>
	''' Exports schedule rows to the calendar. If either this form or the property form has unsaved
	''' changes, the user must save first. Yes copies the edits, saves the property and exports only
	''' when SaveProperty(False) succeeds. No and Cancel both skip the export.
	''' </summary>
	Private Sub ExportToCalendar(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        Try
            Dim canceled As Boolean = False
            If Me.PropForm.cmdSave.Enabled Or Me.cmdSave.Enabled Then
                Dim returnValue As MsgBoxResult = TalneVio.Global.MsgBoxes.WouldYouLikeToSave
                Select Case returnValue
                    Case MsgBoxResult.Yes
                        SaveDealProcScheduleToPropertyForm()
                        If Not Me.PropForm.SaveProperty(False) Then
                            canceled = True
                        Else
                            ExportDatesToAppointments()
                        End If
                    Case MsgBoxResult.No
                        canceled = True
                    Case MsgBoxResult.Cancel
                        canceled = True
                End Select
                ' After a successful save and export, both forms are marked as having no pending
                ' changes.
                If Not canceled Then
                    Me.cmdSave.Enabled = False
                    Me.PropForm.cmdSave.Enabled = False
                    Exit Sub
                End If
            Else
                ' With nothing unsaved, the rows already in the collection are exported directly.
                ExportDatesToAppointments()
            End If
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try
    End Sub

	''' <summary>
	''' Rebuilds the grid from ProcSchedCol, so it exports the collection's state; callers copy grid
	''' edits into the collection first. For each row flagged Export Appt or Export To Do, it passes
	''' the stored calendar key (0 when none) to the calendar helper and writes the returned key to
	''' the row and to the database. The result comes from the last key save only, so it is False
	''' when no row was exported.
	''' </summary>
	Private Function ExportDatesToAppointments() As Boolean
        Dim result As Boolean
        Try
            Me.FillProcScheduleCollectionForm()
            Dim TempApptUC, TempContactUC, TempPropertyUC, ScheduleToDoUC, ScheduleApptUC As Integer
            Dim UniqueText, DateText As String
            Dim Info As String
            Dim Completed As Boolean
            Dim PropertyName, MakePublic As String
            For i As Integer = 0 To Me.ProcScheduleColDataTable.Rows.Count - 1
                ' A row with an empty schedule key makes CInt throw. The Catch then ends the whole
                ' loop, and the rows after it are not exported.
                ScheduleApptUC = CInt(Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleUC"))
                UniqueText = Me.ProcScheduleColDataTable.Rows(i).Item("Event") & ""
                DateText = Me.ProcScheduleColDataTable.Rows(i).Item("Date") & ""
                TempPropertyUC = CInt(Me.PropForm.prop.PropertyUC)
                ' The calendar title joins the property's file-as name and the event, for example
                ' "Oak Plaza - Inspection".
                PropertyName = Me.PropForm.prop.PropertyFileAsName & " - " & UniqueText
                ' MakePublic is reused as a scratch string for three different flags. Completed is
                ' False for empty or "False" and True for any other text.
                MakePublic = Me.ProcScheduleColDataTable.Rows(i).Item("Completed") & ""
                If MakePublic = "" Or MakePublic = "False" Then
                    Completed = False
                Else
                    Completed = True
                End If
                Info = Me.ProcScheduleColDataTable.Rows(i).Item("Information") & ""
                'Find the reminder id
                If IsNumeric(Me.ProcScheduleColDataTable.Rows(i).Item("Contact")) Then
                    TempContactUC = Me.ProcScheduleColDataTable.Rows(i).Item("Contact")
                Else
                    TempContactUC = 0
                End If
                If IsNumeric(Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleApptUC_FK")) Then
                    TempApptUC = Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleApptUC_FK")
                Else
                    TempApptUC = 0
                End If
                If IsNumeric(Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleToDoUC_FK")) Then
                    ScheduleToDoUC = Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleToDoUC_FK")
                Else
                    ScheduleToDoUC = 0
                End If
                MakePublic = Me.ProcScheduleColDataTable.Rows(i).Item("Export Appt") & ""
                ' Only the exact text "True" exports. A Boolean True cell concatenated with ""
                ' gives that text.
                If MakePublic = "True" Then
                    TempApptUC = TalneVio.Global.Functions.Calendar.AddAppointmentToSRDBAndCalendar(TempApptUC, UniqueText, DateText, Info, Completed, TempContactUC, PropertyName, CStr(TempPropertyUC))
                    ' The new key is stored on the row so that FillProcScheduleCollectionObject at
                    ' the end carries it into ProcSchedCol.
                    Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleApptUC_FK") = TempApptUC
                    result = Me.objProcSched.SaveDealProcScheduleAppointmentKeys(ScheduleApptUC, TempApptUC)
                End If
                'Export Alert
                MakePublic = Me.ProcScheduleColDataTable.Rows(i).Item("Export To Do") & ""
                If MakePublic = "True" Then
                    ScheduleToDoUC = TalneVio.Global.Functions.Calendar.AddToDo(ScheduleToDoUC, UniqueText, DateText, Info, Completed, TempContactUC, PropertyName, CStr(TempPropertyUC))
                    Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleToDoUC_FK") = ScheduleToDoUC
                    result = Me.objProcSched.SaveDealProcScheduleToDoKeys(ScheduleApptUC, ScheduleToDoUC)
                End If
            Next
            ' Pushes the keys written during export back into the caller's collection.
            Me.FillProcScheduleCollectionObject()
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try
        Return result
    End Function


    ''' <summary>
    ''' Shapes the grid from a query whose WHERE DealProcScheduleUC = -1 selects no rows and so
    ''' yields only the columns. The column aliases are the keys used throughout this form. A new
    ''' table replaces ProcScheduleColDataTable on each call.
    ''' </summary>
    Private Sub SetupGridEx()
        Try
            Dim sql As String = "SELECT " & _
            "DealProcScheduleUC AS Hidden_DealProcScheduleUC, " & _
            "DealProcScheduleDealTypeUC_FK AS Hidden_DealProcScheduleDealTypeUC_FK, " & _
            "DealProcScheduleRecordUC_FK AS Hidden_DealProcScheduleRecordUC_FK, " & _
            "DealProcScheduleTemplate AS [Plan], " & _
            "DealProcScheduleCompleted AS Completed, " & _
            "DealProcScheduleEvent AS Event, " & _
            "DealProcScheduleEMailDocName as [Docs or Emails], " & _
            "DealProcScheduleDate AS Date, " & _
            "Cast(DealProcScheduleContactUC_FK AS VARCHAR) AS Contact, " & _
            "DealProcScheduleExportAppt AS [Export Appt], " & _
            "DealProcScheduleExportToDo as [Export To Do], " & _
            "DealProcScheduleComments as Information, " & _
            "DealProcScheduleApptUC_FK AS Hidden_DealProcScheduleApptUC_FK, " & _
            "DealProcScheduleToDoUC_FK AS Hidden_DealProcScheduleToDoUC_FK, " & _
            "DealProcScheduleEMailDocUC_FK as Hidden_DealProcScheduleEMailDocUC_FK, " & _
            "DealProcScheduleEMailDocName as Hidden_DealProcScheduleEMailDocName " & _
            "FROM tblDealProcSchedule WHERE DealProcScheduleUC = -1"
            Me.ProcScheduleColDataTable = TalneVio.Global.Functions.GridEx.FillGridExWithSql(Me.gexProcSchedule, sql, True, True, True, False, False, True, False, False, False)

            Me.gexProcSchedule.AllowEdit = InheritableBoolean.True
            Me.gexProcSchedule.AllowAddNew = InheritableBoolean.True

            ' The Event value list uses the event text as both value and display, so the Event
            ' cell stores the text itself. The duplicate check and the "Send Email"/"Create
            ' Document" tests compare against that text.
            sql = "SELECT ProcSchedTypeEvent as Value, ProcSchedTypeEvent as Display FROM tblProcSchedTypes"
            TalneVio.Global.Functions.GridEx.FillGridExValueList(Me.gexProcSchedule, sql, "Event", True)

            ' Fills the Contact value list, so a stored contact key shows as a name.
            RefreshContactList()
            Me.gexProcSchedule.RootTable.Columns("Event").Width = 160
            Me.gexProcSchedule.RootTable.Columns("Information").Width = 200

            ' Rows are grouped by Plan, and the column is hidden because the group header carries
            ' its value. cmdDeleteActionPlanGroup_Click compares that header caption against Plan.
            Dim myGroup As New GridEXGroup
            myGroup.Column = Me.gexProcSchedule.RootTable.Columns("Plan")
            Me.gexProcSchedule.RootTable.Groups.Add(myGroup)
            Me.gexProcSchedule.RootTable.Columns("Plan").Visible = False
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lays the grid out (SetupGridEx) and fills it from ProcSchedCol, one row per schedule item,
    ''' with the Hidden_MarkToSave column that CellUpdated sets on an edited row.
    ''' </summary>
    Private Sub FillProcScheduleCollectionForm()
        Try
            Dim curProcSchedule As clsDealProcSchedule
            Dim row As DataRow
            ' SetupGridEx starts from an empty table. Calling this again, as
            ' ExportDatesToAppointments does, drops any grid edits not yet copied into
            ' ProcSchedCol.
            SetupGridEx()
            ' DataColumnCollection.Add with only a name makes a String column, so the flag is
            ' later stored and read back as text.
            If Not Me.ProcScheduleColDataTable.Columns.Contains("Hidden_MarkToSave") Then Me.ProcScheduleColDataTable.Columns.Add("Hidden_MarkToSave")
            ' Loaded rows leave Hidden_MarkToSave empty, so an existing item counts as unchanged
            ' until gexProcSchedule_CellUpdated flags it.
            For Each curProcSchedule In Me.ProcSchedCol
                row = Me.ProcScheduleColDataTable.NewRow
                row("Hidden_DealProcScheduleUC") = ValueOrNull(curProcSchedule.DealProcScheduleUC)
                row("Hidden_DealProcScheduleDealTypeUC_FK") = ValueOrNull(curProcSchedule.DealProcScheduleDealTypeUC_FK)
                row("Hidden_DealProcScheduleRecordUC_FK") = ValueOrNull(curProcSchedule.DealProcScheduleRecordUC_FK)
                row("Plan") = ValueOrNull(curProcSchedule.DealProcScheduleTemplate)
                row("Completed") = ValueOrNull(curProcSchedule.DealProcScheduleCompleted)
                row("Event") = ValueOrNull(curProcSchedule.DealProcScheduleEvent)
                row("Docs or Emails") = ValueOrNull(curProcSchedule.DealProcScheduleEMailDocName)
                row("Date") = ValueOrNull(curProcSchedule.DealProcScheduleDate)
                row("Contact") = ValueOrNull(curProcSchedule.DealProcScheduleContactUC_FK)
                row("Export Appt") = ValueOrNull(curProcSchedule.DealProcScheduleExportAppt)
                row("Export To Do") = ValueOrNull(curProcSchedule.DealProcScheduleExportToDo)
                row("Information") = ValueOrNull(curProcSchedule.DealProcScheduleComments)
                row("Hidden_DealProcScheduleApptUC_FK") = ValueOrNull(curProcSchedule.DealProcScheduleApptUC_FK)
                row("Hidden_DealProcScheduleToDoUC_FK") = ValueOrNull(curProcSchedule.DealProcScheduleToDoUC_FK)
                row("Hidden_DealProcScheduleEMailDocUC_FK") = ValueOrNull(curProcSchedule.DealProcScheduleEMailDocUC_FK)
                row("Hidden_DealProcScheduleEMailDocName") = ValueOrNull(curProcSchedule.DealProcScheduleEMailDocName)
                Me.ProcScheduleColDataTable.Rows.Add(row)
            Next
            ' Refetch makes the grid show the rows just added to its source table.
            Me.gexProcSchedule.Refetch()
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' An empty field of the item stays empty (DBNull) in the typed column.
    ''' </summary>
    Private Shared Function ValueOrNull(ByVal value As String) As Object
        ' Concatenating with "" turns Nothing into "", so both Nothing and an empty string become
        ' DBNull.
        If value & "" = "" Then Return DBNull.Value
        Return value
    End Function

    ''' <summary>
    ''' Rebuilds ProcSchedCol from the grid's table. A row whose key is empty or 0 becomes a new
    ''' item stamped with the entry time and user. Any other row is reloaded from the database and
    ''' stamped as modified. The grid's values then overwrite its fields in both cases.
    ''' </summary>
    Private Sub FillProcScheduleCollectionObject()
        Try
            Dim objDealProcSchedule As New SRBusinessLogic.SRBLDealProcSchedule
            Dim curProcSchedule As clsDealProcSchedule
            Dim i As Integer
            ' The collection is cleared before the rows are read. If an exception occurs partway,
            ' the collection is left holding only the rows processed so far.
            Me.ProcSchedCol.Clear()
            ' UpdateData commits any cell or row still being edited into the table before it is
            ' read.
            Me.gexProcSchedule.UpdateData()
            Me.gexProcSchedule.UpdateData()
            If Me.ProcScheduleColDataTable.Rows.Count > 0 Then
                For i = 0 To Me.ProcScheduleColDataTable.Rows.Count - 1
                    ' Val("") and Val("0") are both 0, so such a row is new; "57" reloads item 57.
                    If Val(Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleUC") & "") = 0 Then
                        curProcSchedule = New clsDealProcSchedule
                        curProcSchedule.DealProcScheduleDateTimeEntered = FenriLio.Functions.Dates.GetNow
                        curProcSchedule.DealProcScheduleWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
                    Else
                        curProcSchedule = objDealProcSchedule.GetDealProcSchedule(Val(Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleUC") & ""))
                        curProcSchedule.DealProcScheduleDateTimeModified = FenriLio.Functions.Dates.GetNow
                        curProcSchedule.DealProcScheduleWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
                    End If
                    curProcSchedule.DealProcScheduleUC = Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleUC") & ""
                    curProcSchedule.DealProcScheduleDealTypeUC_FK = Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleDealTypeUC_FK") & ""
                    curProcSchedule.DealProcScheduleRecordUC_FK = Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleRecordUC_FK") & ""
                    curProcSchedule.DealProcScheduleEvent = Me.ProcScheduleColDataTable.Rows(i).Item("Event") & ""
                    curProcSchedule.DealProcScheduleTemplate = Me.ProcScheduleColDataTable.Rows(i).Item("Plan") & ""
                    ' The document name comes from the hidden column, which
                    ' gexProcSchedule_CellUpdated keeps in step with the visible Docs or Emails
                    ' cell.
                    curProcSchedule.DealProcScheduleEMailDocName = Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleEMailDocName") & ""
                    curProcSchedule.DealProcScheduleEMailDocUC_FK = Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleEMailDocUC_FK") & ""
                    curProcSchedule.DealProcScheduleDate = Me.ProcScheduleColDataTable.Rows(i).Item("Date") & ""
                    curProcSchedule.DealProcScheduleContactUC_FK = Me.ProcScheduleColDataTable.Rows(i).Item("Contact") & ""
                    curProcSchedule.DealProcScheduleCompleted = Me.ProcScheduleColDataTable.Rows(i).Item("Completed") & ""
                    curProcSchedule.DealProcScheduleExportAppt = Me.ProcScheduleColDataTable.Rows(i).Item("Export Appt") & ""
                    curProcSchedule.DealProcScheduleExportToDo = Me.ProcScheduleColDataTable.Rows(i).Item("Export To Do") & ""
                    curProcSchedule.DealProcScheduleComments = Me.ProcScheduleColDataTable.Rows(i).Item("Information") & ""
                    curProcSchedule.DealProcScheduleApptUC_FK = Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleApptUC_FK") & ""
                    curProcSchedule.DealProcScheduleToDoUC_FK = Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleToDoUC_FK") & ""
                    ' New items are always marked to save. Existing ones are marked only if an
                    ' edit set Hidden_MarkToSave, and an empty flag means False.
                    If Val(Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_DealProcScheduleUC") & "") = 0 Then
                        curProcSchedule.MarkToSave = True
                    Else
                        curProcSchedule.MarkToSave = IIf(Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_MarkToSave") & "" = "", False, Me.ProcScheduleColDataTable.Rows(i).Item("Hidden_MarkToSave"))
                    End If
                    Me.ProcSchedCol.Add(curProcSchedule)
                Next
            End If
            objDealProcSchedule = Nothing
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a cell value is committed. Text typed into Contact that is not a key is treated
    ''' as a new contact name: the contact is quick-added, the value list is reloaded so the new
    ''' entry resolves, and the cell gets the returned value. Any committed edit flags the row for
    ''' saving and marks the form changed.
    ''' </summary>
    Private Sub gexProcSchedule_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexProcSchedule.CellUpdated
        Try
            Dim tempvalue, contactname As String
            If e.Column.Key = "Contact" Then
                tempvalue = Trim(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexProcSchedule, e.Column.Key))
                If Not IsNumeric(tempvalue) And tempvalue <> "" Then
                    contactname = TalneVio.Global.Functions.Contact.QuickAddContact(tempvalue, eABookClassTypes.eNone, eABookEntityTypes.eIndividual)
                    RefreshContactList()
                    Me.gexProcSchedule.Refresh()
                    TalneVio.Global.Functions.GridEx.SetSelectedCellValue(Me.gexProcSchedule, e.Column.Key, contactname)
                End If
            ElseIf e.Column.Key = "Docs or Emails" Then
                ' The Docs or Emails cell holds the chosen template's key. The key is copied to
                ' the hidden key column, and the value read with the last argument True is stored
                ' as the name, both hidden and visible.
                tempvalue = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexProcSchedule, "Docs or Emails")
                TalneVio.Global.Functions.GridEx.SetSelectedCellValue(Me.gexProcSchedule, "Hidden_DealProcScheduleEMailDocUC_FK", tempvalue)
                tempvalue = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexProcSchedule, "Docs or Emails", , True)
                TalneVio.Global.Functions.GridEx.SetSelectedCellValue(Me.gexProcSchedule, "Hidden_DealProcScheduleEMailDocName", tempvalue)
                TalneVio.Global.Functions.GridEx.SetSelectedCellValue(Me.gexProcSchedule, "Docs or Emails", tempvalue)
            End If
            TalneVio.Global.Functions.GridEx.SetSelectedCellValue(Me.gexProcSchedule, "Hidden_MarkToSave", True)
            Me.Activate_Save(Nothing, Nothing)
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validates a cell before it is committed; setting e.Cancel and restoring InitialValue rejects
    ''' the edit. An Event may not repeat text found elsewhere in the grid, except "Send Email" and
    ''' "Create Document". For example, changing "Inspection" to "Appraisal" while another row has
    ''' "Appraisal" is reverted. An accepted change of event clears the linked document or email,
    ''' which belongs to the old event.
    ''' </summary>
    Private Sub gexProcSchedule_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles gexProcSchedule.UpdatingCell
        Try
            Dim tempstring As String
            If e.Column.Key = "Event" Then
                tempstring = e.Value & ""
                If tempstring <> e.InitialValue & "" And tempstring <> "Send Email" And tempstring <> "Create Document" Then
                    If TalneVio.Global.Functions.GridEx.FindInGridex(Me.gexProcSchedule, e.Column.Key, tempstring, TalneVio.Global.Functions.GridEx.GetSelectedCellRowNum(Me.gexProcSchedule) + 1, False, False) Then
                        TalneVio.Global.MsgBoxes.DuplicateInfo("An Processing Schedule entry for '" & tempstring & "' already exists in the List!  Please correct!")
                        e.Value = e.InitialValue
                        e.Cancel = True
                        Exit Sub
                    End If
                    TalneVio.Global.Functions.GridEx.SetSelectedCellValue(Me.gexProcSchedule, "Hidden_DealProcScheduleEMailDocUC_FK", "", True, True)
                    TalneVio.Global.Functions.GridEx.SetSelectedCellValue(Me.gexProcSchedule, "Hidden_DealProcScheduleEMailDocName", "")
                    TalneVio.Global.Functions.GridEx.SetSelectedCellValue(Me.gexProcSchedule, "Docs or Emails", "")
                    Exit Sub
                End If
            ElseIf e.Column.Key = "Date" Then
                tempstring = e.Value & ""
                If TalneVio.Global.Functions.Misc.GetBooleanFromString(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexProcSchedule, "Export Appt")) Then
                    If tempstring = "" Then
                        TalneVio.Global.MsgBoxes.StandardWarning("Items on the schedule to be exported as an appointment must have a 'Date'!", "TalneVio")
                        e.Value = e.InitialValue
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Contact value list with the contacts the current user may see, using key as value
    ''' and file-as name as display. It runs during setup and after each quick-add.
    ''' </summary>
    Private Sub RefreshContactList()
        Dim sql As String = New SRBusinessLogic.SRBLAddressBook().GetContactsForUserSQL(FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, 0, "", "", False)
        TalneVio.Global.Functions.GridEx.FillGridExValueList(Me.gexProcSchedule, sql, "Contact", True)
    End Sub

    ''' <summary>
    ''' Enables row delete for a record row and group delete for a group header. When the table is
    ''' empty, or the selected index equals RowCount, both buttons keep their current state.
    ''' </summary>
    Private Sub gexProcSchedule_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexProcSchedule.SelectionChanged
        Try
            Dim myRow As GridEXRow = TalneVio.Global.Functions.GridEx.GetSelectedRow(Me.gexProcSchedule)
            Dim rownum As Integer
            If Not myRow Is Nothing Then rownum = myRow.RowIndex
            If Me.ProcScheduleColDataTable.Rows.Count <> 0 Then
                Dim selRowType As RowType = TalneVio.Global.Functions.GridEx.GetSelectedRowType(Me.gexProcSchedule)
                If rownum <> Me.gexProcSchedule.RowCount Then
                    Me.cmdDeleteProcSchedule.Enabled = IIf(selRowType = RowType.Record, True, False)
                    Me.cmdDeleteActionPlanGroup.Enabled = IIf(selRowType = RowType.GroupHeader, True, False)
                End If
            End If
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the chosen template's items, then hides and resets the combo. The DataLoading guard
    ''' keeps this from running while FillComboBox loads the list.
    ''' </summary>
    Private Sub cmbActionPlans_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbActionPlans.SelectedValueChanged
        If Me.DataLoading Then Exit Sub
        GetActionPlansFromTemplate()
        Me.cmbActionPlans.Visible = False
        Me.cmbActionPlans.Enabled = False
        Me.cmbActionPlans.SelectedValue = ""
        Me.Activate_Save(Me, e)
    End Sub

    ''' <summary>
    ''' Appends the template's items without replacing existing rows. The rows have no schedule key,
    ''' so FillProcScheduleCollectionObject treats them as new. Date is copied only when it parses
    ''' as a date. Plan takes the template name, so the items group under it.
    ''' </summary>
    Private Sub GetActionPlansFromTemplate()
        Dim TempRow As DataRow
        Dim TempActionPlanTable As DataTable
        Dim i, ActionPlanUC As Integer
        ActionPlanUC = CType(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(Me.cmbActionPlans), Integer)
        TempActionPlanTable = Me.objActionPlan.GetActionPlanTemplateItems(ActionPlanUC)
        For i = 0 To TempActionPlanTable.Rows.Count - 1
            TempRow = Me.ProcScheduleColDataTable.NewRow
            TempRow("Event") = TempActionPlanTable.Rows(i).Item("Event")
            If IsDate(TempActionPlanTable.Rows(i).Item("Date")) Then
                TempRow("Date") = TempActionPlanTable.Rows(i).Item("Date")
            End If
            TempRow("Export Appt") = TempActionPlanTable.Rows(i).Item("Export Appt")
            TempRow("Export To Do") = TempActionPlanTable.Rows(i).Item("Export To Do")
            TempRow("Plan") = TempActionPlanTable.Rows(i).Item("Template")
            TempRow("Docs or Emails") = TempActionPlanTable.Rows(i).Item("Docs or Emails")
            TempRow("Hidden_DealProcScheduleEMailDocUC_FK") = TempActionPlanTable.Rows(i).Item("Hidden_ActionPlanEMailDocUC_FK")
            TempRow("Hidden_DealProcScheduleEMailDocName") = TempActionPlanTable.Rows(i).Item("Hidden_ActionPlanEMailDocName")
            Me.ProcScheduleColDataTable.Rows.Add(TempRow)
        Next
        Me.gexProcSchedule.Refetch()
    End Sub

    ''' <summary>
    ''' Reveals the template picker; choosing an entry runs cmbActionPlans_SelectedValueChanged.
    ''' </summary>
    Private Sub cmdActionPlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActionPlan.Click
        Me.cmbActionPlans.Visible = True
        Me.cmbActionPlans.Enabled = True
    End Sub

    ''' <summary>
    ''' Deletes every row whose Plan matches the selected group's caption, along with their exported
    ''' calendar items. The result is then saved into the collection and through the property form
    ''' at once.
    ''' </summary>
    Private Sub cmdDeleteActionPlanGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteActionPlanGroup.Click
        If Me.gexProcSchedule.SelectedItems.Count <> 0 Then
            Dim curRow As Integer
            'Determine Group Name
            Dim GroupName As String = TalneVio.Global.Functions.GridEx.GetSelectedRow(Me.gexProcSchedule, True).GroupCaption
            Dim returnValue As MsgBoxResult = TalneVio.Global.MsgBoxes.StandardQuestion("Are you sure you want to delete the group '" & GroupName & "'?" & _
                (ChrW(13) & ChrW(10) & "(You will not be able to  undo this operation.)"), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Delete?")
            If returnValue <> MsgBoxResult.Yes Then Exit Sub
            Me.gexProcSchedule.UpdateData()
            ' The data source is the same table as ProcScheduleColDataTable, so rows removed here
            ' are removed from the form's table.
            Dim tempDataTable As DataTable = Me.gexProcSchedule.DataSource
            For curRow = 0 To tempDataTable.Rows.Count - 1
                ' Rows with an empty Plan are matched as "(none)", which is the caption compared
                ' here for the group of such rows.
                If IIf(tempDataTable.Rows(curRow).Item("Plan") & "" = "", "(none)", tempDataTable.Rows(curRow).Item("Plan")) = GroupName Then
                    RemoveActionPlanRow(tempDataTable, curRow)
                    ' When Delete takes the row out of Rows, as it does for rows still in the
                    ' Added state, the next row moves into this index. The index is stepped back
                    ' so that row is tested too.
                    curRow -= 1
                End If
                ' A For loop's upper bound is fixed at the start, so this check stops the loop
                ' once it reaches the last row of the shrinking table.
                If curRow >= tempDataTable.Rows.Count - 1 Then
                    Exit For
                End If
            Next
        End If
        Me.gexProcSchedule.Refetch()
        ' With no rows left, export, Excel and print are disabled again.
        If Me.gexProcSchedule.RecordCount = 0 Then
            Me.cmdExport.Enabled = False
            Me.cmdExportExcel.Enabled = False
            Me.cmdPrint.Enabled = False
        End If
        SaveDealProcScheduleToPropertyForm()
        Me.PropForm.SaveProperty(False)
    End Sub

    ''' <summary>
    ''' Deletes the selected record row after confirmation, then saves right away as the group
    ''' delete does.
    ''' </summary>
    Private Sub cmdDeleteProcSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteProcSchedule.Click
        If Me.gexProcSchedule.SelectedItems.Count = 0 Then Exit Sub
        Dim returnValue As MsgBoxResult = TalneVio.Global.MsgBoxes.StandardQuestion("Are you sure you want to delete?" & _
    (ChrW(13) & ChrW(10) & "(You will not be able to undo this operation.)"), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Delete?")
        If returnValue <> MsgBoxResult.Yes Then Exit Sub

        Dim myRow As GridEXRow = TalneVio.Global.Functions.GridEx.GetSelectedRow(Me.gexProcSchedule, False)
        Dim rownum As Integer
        If Not myRow Is Nothing Then
            ' The grid is grouped by Plan, so its row order need not match the table's. The table
            ' index is found from the row's bound DataRowView instead.
            rownum = CType(Me.gexProcSchedule.DataSource, DataTable).Rows.IndexOf(CType(myRow.DataRow, DataRowView).Row)
            RemoveActionPlanRow(Me.gexProcSchedule.DataSource, rownum)
            Me.gexProcSchedule.Refetch()
            If Me.gexProcSchedule.RecordCount = 0 Then
                Me.cmdExport.Enabled = False
                Me.cmdExportExcel.Enabled = False
                Me.cmdPrint.Enabled = False
            End If
            Me.SaveDealProcScheduleToPropertyForm()
            PropForm.SaveProperty(False)
        End If
    End Sub

    ''' <summary>
    ''' Decides whether a new grid row may be committed. While dontaddrow is set the add is
    ''' cancelled outright. A row with no data in the checked fields is discarded by cancelling the
    ''' edit. Otherwise an Event is required, and without one the cursor moves to Event and the add
    ''' is refused.
    ''' </summary>
    Private Sub gexProcSchedule_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gexProcSchedule.AddingRecord
        Try
            If Me.dontaddrow Then
                e.Cancel = True
                Exit Sub
            End If
            If IsRowEmpty() Then
                gexProcSchedule.CancelCurrentEdit()
                Exit Sub
            End If
            Dim tempstring As String
            tempstring = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexProcSchedule, "Event", , True)
            If tempstring = "" Then
                MsgBox("You must enter an 'Event Type'!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Missing Info")
                gexProcSchedule.Col = gexProcSchedule.RootTable.Columns("Event").Position
                e.Cancel = True
                Exit Sub
            End If

        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Set while gexProcSchedule_CellValueChanged writes Export Appt itself, so that write does not
    ''' re-enter the handler.
    ''' </summary>
    Dim dontupdate As Boolean

    ''' <summary>
    ''' Fires as a cell changes. Turning Export Appt on commits the edit with dontaddrow set, so the
    ''' commit cannot add a new row, and then requires a Date. Without a Date the flag is switched
    ''' back to False, a warning is shown and the cursor moves to Date. That rejected change does
    ''' not mark the form as changed.
    ''' </summary>
    Private Sub gexProcSchedule_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexProcSchedule.CellValueChanged
        If Me.dontupdate = True Then Exit Sub
        If e.Column.Key = "Export Appt" Then
            Me.dontaddrow = True
            Me.gexProcSchedule.UpdateData()
            Me.dontaddrow = False
            If TalneVio.Global.Functions.Misc.GetBooleanFromString(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexProcSchedule, "Export Appt")) Then
                Dim datestring As String = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexProcSchedule, "Date", , True)
                If datestring = "" Then
                    Me.dontupdate = True
                    TalneVio.Global.Functions.GridEx.SetSelectedCellValue(Me.gexProcSchedule, "Export Appt", "False")
                    Me.dontupdate = False
                    TalneVio.Global.MsgBoxes.StandardWarning("Before you can export an appointment, you must enter a 'Date'!", "TalneVio")
                    gexProcSchedule.Col = gexProcSchedule.RootTable.Columns("Date").Position
                    Exit Sub
                End If
            End If
        End If
        Me.Activate_Save(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Returns True only when the key, Date, Contact, Information and Event cells of the selected
    ''' row are all empty. Other columns, such as Plan and the export flags, are not checked. On an
    ''' exception the result stays False.
    ''' </summary>
    Private Function IsRowEmpty() As Boolean
        Dim datestring As String
        Try
            IsRowEmpty = False
            datestring = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexProcSchedule, "Hidden_DealProcScheduleUC", , True)
            If datestring & "" <> "" Then Exit Function
            datestring = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexProcSchedule, "Date", , True)
            If datestring & "" <> "" Then Exit Function
            datestring = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexProcSchedule, "Contact", , True)
            If datestring & "" <> "" Then Exit Function
            datestring = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexProcSchedule, "Information", , True)
            If datestring & "" <> "" Then Exit Function
            datestring = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexProcSchedule, "Event", , True)
            If datestring & "" <> "" Then Exit Function
            Return True
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex)
        End Try

    End Function

    ''' <summary>
    ''' Before removing a row, deletes its calendar appointment or to-do, but only where the
    ''' matching export flag is True and a key above 0 is stored. A row whose flag is off keeps its
    ''' calendar item even if a key is present. The row is then deleted and the form marked changed.
    ''' </summary>
    Private Sub RemoveActionPlanRow(ByVal dt As DataTable, ByVal i As Integer)
        If Not IsDBNull(dt.Rows(i).Item("Export Appt")) Then
            If dt.Rows(i).Item("Export Appt") = True Then
                Dim tempbookcls As New SRBusinessLogic.SRBLAppointment
                If Val(dt.Rows(i).Item("Hidden_DealProcScheduleApptUC_FK") & "") > 0 Then
                    tempbookcls.DeleteAppointment(CType(Val(dt.Rows(i).Item("Hidden_DealProcScheduleApptUC_FK")), Integer), FenriLio.PublicVariables.CurrentUserID)
                End If
            End If
        End If
        If Not IsDBNull(dt.Rows(i).Item("Export To Do")) Then
            If dt.Rows(i).Item("Export To Do") = True Then
                Dim tempcls As New SRBusinessLogic.SRBLToDos
                If Val(dt.Rows(i).Item("Hidden_DealProcScheduleToDoUC_FK") & "") > 0 Then
                    tempcls.DeleteToDo(CType(Val(dt.Rows(i).Item("Hidden_DealProcScheduleToDoUC_FK")), Integer), FenriLio.PublicVariables.CurrentUserID)
                End If
            End If
        End If
        dt.Rows(i).Delete()
        Me.Activate_Save(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Allows editing Docs or Emails only when the row's Event is "Send Email" or "Create
    ''' Document". It loads email or document templates for this deal's table, the contact table or
    ''' all tables into a multi-column combo. For any other event the edit is cancelled.
    ''' </summary>
    Private Sub gexProcSchedule_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexProcSchedule.EditingCell
        If e.Column.Key = "Docs or Emails" Then
            Dim eventtext As String
            Dim objDocs As SRBusinessLogic.SRBLDocTemplate
            Dim objEmail As SRBusinessLogic.SRBLEmailTemplates
            Dim sql As String
            eventtext = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexProcSchedule, "Event", , True)
            Select Case eventtext
                Case "Send Email"
                    objEmail = New SRBusinessLogic.SRBLEmailTemplates
                    sql = objEmail.GetEmailTemplatesForUserSQL("ET.EmailTemplateUC AS Value, ET.EmailTemplateDescription AS Display", "ET.EmailTemplateDescription", "", "EmailTemplateTableUC_FK in (" & CType(Me.DealTableType, Integer) & "," & CType(FenriLio.Enums.eTables.eContactTable, Integer) & "," & CType(FenriLio.Enums.eTables.eAll, Integer) & ")")
                    TalneVio.Global.Functions.GridEx.FillGridExValueList(Me.gexProcSchedule, sql, "Docs or Emails", True)
                    Me.gexProcSchedule.RootTable.Columns(e.Column.Key).EditType = EditType.MultiColumnCombo
                Case "Create Document"
                    objDocs = New SRBusinessLogic.SRBLDocTemplate
                    sql = objDocs.GetDocTemplatesForUserSQL("DT.DocTemplateUC AS Value, DT.DocTemplateDescription AS Display", "DT.DocTemplateDescription", "", "DocTemplateTableUC_FK in (" & CType(Me.DealTableType, Integer) & "," & CType(FenriLio.Enums.eTables.eContactTable, Integer) & "," & CType(FenriLio.Enums.eTables.eAll, Integer) & ")")
                    TalneVio.Global.Functions.GridEx.FillGridExValueList(Me.gexProcSchedule, sql, "Docs or Emails", True)
                    Me.gexProcSchedule.RootTable.Columns(e.Column.Key).EditType = EditType.MultiColumnCombo
                Case Else
                    e.Cancel = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Prints the grid as shown, grouping included, through a preview window. The header carries
    ''' the form title and the record count, and the footer the current user's file-as name and the
    ''' current time.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim frm As New frmPrintPreview
        Me.printdocument.GridEX = Me.gexProcSchedule
        Me.printdocument.DocumentName = Me.Text
        Me.printdocument.PageFooterLeft = "Printed By: " & ZallaLix.Global.PublicVariables.CurrentUserContactInfo.FileAs
        Me.printdocument.PageFooterRight = FenriLio.Functions.Dates.GetNow()
        Me.printdocument.PageHeaderCenter = Me.Text & (ChrW(13) & Chr(10)) & gexProcSchedule.RecordCount & " Record(s)"
        Me.printdocument.PageHeaderFormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
        Me.printdocument.PageHeaderFormatStyle.FontSize = 14
        Me.printdocument.RepeatHeaders = True
        Me.printdocument.FitColumns = Janus.Windows.GridEX.FitColumnsMode.SizingColumns
        frm.Show(Me.printdocument, MainForm)
    End Sub

    ''' <summary>
    ''' Sends the grid as currently displayed to Excel.
    ''' </summary>
    Private Sub cmdExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportExcel.Click
        TalneVio.Global.MicrosoftOffice._Excel.ExportGridExToExcel(Me.gexProcSchedule)
    End Sub
End Class
