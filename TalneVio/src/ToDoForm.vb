Imports TalneVio.[Global].Functions.Other
Imports TalneVio.[Global].Functions.ComboBox
Imports TalneVio.[Global].Functions.Listbox
Imports TalneVio.[Global].Functions.Forms
Imports ZallaLix.clsSYSATRAGlobal
Imports TalneVio.[Global].MsgBoxes
Imports TalneVio.[Global].ErrorHandling
Imports TalneVio.[Global].Functions.Dates
Imports TalneVio.[Global].Functions.Properties
Imports Janus.Windows.Schedule
Imports TalneVio.[Global].Functions.Data
Imports ZallaLix.[Global].PublicVariables
Imports TalneVio.[Global].Functions.Calendar
Imports FenriLio.Enums
Imports FenriLio.PublicVariables
Imports ZallaLix.SYSATRABase

Public Class ToDoForm
    ''' <summary>
    ''' Folder reloaded after a save or delete. When the caller passes none it stays Nothing, and no
    ''' reload happens.
    ''' </summary>
    Dim MyToDoFolder As ToDoFolder

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Private Properties"
    ''' <summary>
    ''' Dirty flag raised by the control handlers. LoadToDo and OpenForNew clear it after filling
    ''' the controls, and it decides whether Closing and DeleteToDo ask the user first.
    ''' </summary>
    Private mHasChanged As Boolean = False
    ''' <summary>
    ''' Set only in the Load event, so due-date changes made while the form is filled before its
    ''' first Show are not counted as edits.
    ''' </summary>
    Private mInitialized As Boolean
    Private mToDo As ScheduleAppointment
    ''' <summary>
    ''' Code of the open item. It is 0 for a new item until SaveToDo stores the code it assigned.
    ''' </summary>
    Private mUniqueCode As Integer
    Private FirstLoad As Boolean
    ''' <summary>
    ''' True when opened through OpenForNew. SaveToDo then requests a new code, records WhoEntered
    ''' and calls SaveTodo instead of UpdateTodo.
    ''' </summary>
    Private NewToDo As Boolean

#End Region
#Region "Public Properties"
    ''' <summary>
    ''' Business object that carries data between storage and the controls. LoadToDo replaces it and
    ''' SaveToDo fills it back in.
    ''' </summary>
    Private ToDoObject As New ZallaLix.clsToDos
    ''' <summary>
    ''' Tables behind the related lists, with Value and Display columns. SaveToDo joins their Value
    ''' column into comma-separated codes.
    ''' </summary>
    Private RelatedContactsTable As DataTable
    Private RelatedPropertiesTable As DataTable

    ''' <summary>
    ''' Tracks whether either reminder box is checked. It gates the reminder date checks in
    ''' ValidateToDo and the calendar entry in SaveToDo.
    ''' </summary>
    Dim ReminderEnabled As Boolean = False
    ''' <summary>
    ''' True when the loaded item already had a reminder, so SaveToDo and DeleteToDo know a calendar
    ''' entry may exist that must be removed.
    ''' </summary>
    Dim ReminderEnabledInitially As Boolean = False
    ''' <summary>
    ''' Set from AddMaskedEntriesToDataTable in LoadToDo. When it is set and SoftwareLevel is above
    ''' 1, the matching related-items button refuses to edit.
    ''' </summary>
    Dim RestrictedContacts As Boolean
    Dim RestrictedProperties As Boolean
    ''' <summary>
    ''' Related users, with HiddenUC and UserName columns. SaveToDo joins the HiddenUC column into
    ''' the RelatedUsers string.
    ''' </summary>
    Private RelatedUsersDataTable As DataTable
#End Region

#Region "Public Methods"
    ReadOnly Property UniqueCode() As Integer
        Get
            Return mUniqueCode
        End Get
    End Property

    Public Function OpenForToDo(ByVal ToDoItemUC As Integer, Optional ByRef ToDoFolder As ToDoFolder = Nothing) As Boolean

        Dim f As ToDoForm

        ' When CheckIfOpen reports a match, f holds the open window, which is restored and raised
        ' instead of opening a second copy.
        If TalneVioApp.MainForm.CheckIfOpen(ToDoItemUC, f, "ToDoForm") Then

            ' If the form is minimized then change the state
            If f.WindowState = FormWindowState.Minimized Then f.WindowState = FormWindowState.Normal

            ' Bring this form to the front
            f.BringToFront()
            f.Show()

        Else
            f = New ToDoForm
            f.mUniqueCode = ToDoItemUC
            If Not ToDoFolder Is Nothing Then
                f.MyToDoFolder = ToDoFolder
            End If
            f.NewToDo = False
            ' The combos must be filled before LoadToDo selects values in them.
            f.InitializeControls()
            f.mHasChanged = False
            ' LoadToDo clears mHasChanged again at its end, because filling the controls fires
            ' their change handlers.
            f.LoadToDo(ToDoItemUC)
            f.Show()
            TalneVioApp.MainForm.AddToArray(f)
        End If
    End Function

    ''' <summary>
    ''' Prepares this instance for a new item, optionally pre-linked to one property and one
    ''' contact. Shown modally, it returns the code a save assigned, or 0 when nothing was saved.
    ''' Shown modelessly, the function ends without assigning a result, so it returns 0 at once.
    ''' </summary>
    Public Function OpenForNew(ByRef ToDoFolder As ToDoFolder, Optional ByVal PropertyUC As Integer = 0, Optional ByVal ContactUC As Integer = 0, Optional ByVal showModally As Boolean = False) As Integer

        ' First we set the current ToDoFolder so that we know which ToDoFolder to 
        'select after we save the ToDo
        MyToDoFolder = ToDoFolder

        ' Alwaysinitialize the controls
        InitializeControls()
        Dim sql As String
        ' Selects by value: 0 for category and priority, and Company, the only owner row.
        SetComboSelectionValue(cboCategories, 0)
        SetComboSelectionValue(cboPriorities, 0)
        SetComboSelectionValue(cboOwners, "Company")
        ' All three date pickers start at the current time.
        jsccReminderDate.Value = Now
        jsccDueDate.Value = Now
        jsccCompletedDate.Value = Now()
        NewToDo = True

        ' Fill related contacts with the contact that initialized this form
        If ContactUC > 0 Then
            ' The two equality tests on ABookUniqueCode can never both hold, so only the OR branch
            ' returns rows. With ContactUC 42 the list starts with contact 42 alone; with no
            ' contact it stays empty but still has the Value and Display columns.
            sql = "SELECT ABookUniqueCode as Value, ABookFileAs as Display FROM tblAddressBook WHERE (ABookUniqueCode = -1 AND ABookUniqueCode = 0) OR  ABookUniqueCode = " & ContactUC
        Else
            sql = "SELECT ABookUniqueCode as Value, ABookFileAs as Display FROM tblAddressBook WHERE ABookUniqueCode = -1 AND ABookUniqueCode = 0"
        End If
        RelatedContactsTable = FillListBoxWithSql(lvwRelatedContacts, sql)

        ' Fill related properties with the property that initialized this form
        If PropertyUC > 0 Then
            ' Same shape as the contact query. The impossible AND part returns no rows, leaving
            ' either the one given property or an empty Value/Display table.
            sql = "SELECT PropertyUC as Value, PropertyFileAsName as Display FROM tblProperty WHERE (PropertyUC = -1 AND PropertyUC = 0) OR PropertyUC = " & PropertyUC
        Else
            sql = "SELECT PropertyUC as Value, PropertyFileAsName as Display FROM tblProperty WHERE PropertyUC = -1 AND PropertyUC = 0"
        End If
        RelatedPropertiesTable = FillListBoxWithSql(lvwRelatedProperties, sql)

        ' RelatedUsers Contacts fill
        sql = "SELECT UserID as [HiddenUC], ABookFileAs as [UserName] " & _
           " FROM tblToDoItemRelatedUsers TRU " & _
           " INNER JOIN tblUserSecurity US ON " & _
           " TRU.UserID_FK = US.UserID " & _
           " INNER JOIN tblAddressBook AB ON " & _
           " US.ABookUniqueCode_FK = AB.ABookUniquecode " & _
           " WHERE ToDoItemUC_FK  = -1"

        ' Related users are queried for item code -1 because a new item has no code yet. The
        ' result supplies the HiddenUC and UserName columns that SaveToDo and AddRelatedUsers
        ' read.
        RelatedUsersDataTable = TalneVio.Global.Functions.Data.GetDataTable(sql, False)

        ' Cleared last, because setting the combos and pickers above fires change handlers that
        ' raise it.
        mHasChanged = False

        If showModally Then
            ' Execution continues here only after the dialog closes. The form is then disposed and
            ' mUniqueCode, which a save fills in, is returned.
            TalneVioApp.MainForm.DisplayDialogForm(Me)
            Me.Dispose()
            Return UniqueCode
        Else
            Me.Show()
        End If

    End Function
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Fills the three combos and must run before any SetComboSelectionValue call. The owner list
    ''' holds one literal row, Company, and priorities are sorted by PriorityOrder.
    ''' </summary>
    Private Sub InitializeControls()
        Dim sql As String = "SELECT AppointmentCategoryUC as Value, CategoryName as Display FROM tblAppointmentCategories"
        FillComboBoxWithSql(cboCategories, sql, True, False)

        sql = "SELECT 'Company' as Value, 'Company' as Display "
        FillComboBoxWithSql(cboOwners, sql, True, False)

        sql = "SELECT PriorityUC as Value, Priority as Display FROM tblPriorities ORDER BY PriorityOrder"
        FillComboBoxWithSql(cboPriorities, sql, True, False)
    End Sub

    ''' <summary>
    ''' Copies a stored item into the controls and rebuilds the three related tables. If GetToDo
    ''' returns Nothing, the lists are filled empty instead. The function returns True in both
    ''' cases.
    ''' </summary>
    Private Function LoadToDo(ByVal UniqueCode As Integer) As Boolean
        Dim tds As New SRBusinessLogic.SRBLToDos
        Dim sab As New SRBusinessLogic.SRBLAddressBook
        Dim spb As New SRBusinessLogic.SRBLProperty
        Dim sql As String

        LoadToDo = False
        ToDoObject = tds.GetToDo(UniqueCode)
        If Not ToDoObject Is Nothing Then
            txtSubject.Text = ToDoObject.Subject
            txtNotes.Text = ToDoObject.Notes
            chkCompleted.Checked = ToDoObject.Completed
            chkPrivate.Checked = ToDoObject.isPrivate
            chkEmailReminder.Checked = ToDoObject.ReminderEmail
            chkPopupReminder.Checked = ToDoObject.ReminderPopup
            ' The reminder pickers are enabled only when a reminder kind is set and a reminder
            ' time is stored. Both pickers take the same stored value: one shows its date and the
            ' other its time.
            If (ToDoObject.ReminderEmail Or ToDoObject.ReminderPopup) And ToDoObject.ReminderDateTime <> "" Then
                ReminderEnabled = True
                ReminderEnabledInitially = True
                jsccReminderDate.Enabled = True
                jsccReminderTime.Enabled = True
                jsccReminderDate.Value = CDate(ToDoObject.ReminderDateTime)
                jsccReminderTime.Value = CDate(ToDoObject.ReminderDateTime)
                chkEmailReminder.Checked = ToDoObject.ReminderEmail
                chkPopupReminder.Checked = ToDoObject.ReminderPopup
            Else
                ReminderEnabled = False
                jsccReminderDate.Enabled = False
                jsccReminderTime.Enabled = False
                ' Without a reminder, the date picker resets to now and both boxes are cleared,
                ' which leaves ReminderEnabled False for SaveToDo.
                jsccReminderDate.Value = Now()
                chkEmailReminder.Checked = 0
                chkPopupReminder.Checked = 0
            End If
            ' An empty due date clears the picker text. SaveToDo reads that empty text back as an
            ' empty DueDateTime, so the value round-trips.
            If Not ToDoObject.DueDateTime = "" Then
                jsccDueDate.Value = CDate(ToDoObject.DueDateTime)
            Else
                jsccDueDate.Text = ""
            End If
            ' A completed date is shown only for completed items that have one stored.
            If ToDoObject.Completed And ToDoObject.CompletedDate <> "" Then
                jsccCompletedDate.Value = CDate(ToDoObject.CompletedDate)
            Else
                jsccCompletedDate.Text = ""
            End If
            SetComboSelectionValue(cboCategories, ToDoObject.CategoryUC)
            SetComboSelectionValue(cboPriorities, ToDoObject.PriorityUC)
            ' Company is selected whatever the stored owner, since it is the only owner entry.
            SetComboSelectionValue(cboOwners, "Company")


            If ToDoObject.RelatedContacts = "" Then
                sql = "SELECT ABookUniqueCode as Value, ABookFileAs as Display FROM tblAddressBook WHERE ABookUniqueCode = -1 AND ABookUniqueCode = 0"
            Else
                ' The query is built from the stored related-contact codes, the current user's
                ' contact code and the team settings.
                sql = sab.GetContactsForUserSQL(FenriLio.PublicVariables.IdsForAllContactsLists, CType(CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode, AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", ToDoObject.RelatedContacts, "tblAddressBook.ABookFileAs", False, False, 0, 0, "", "", False)
            End If
            RelatedContactsTable = FillListBoxWithSql(lvwRelatedContacts, sql)
            ' The stored code list, the fetched table and the Restricted Contact label are passed
            ' to AddMaskedEntriesToDataTable. Its Boolean result becomes RestrictedContacts, which
            ' cmdRelatedContacts_Click checks before allowing edits.
            RestrictedContacts = AddMaskedEntriesToDataTable(ToDoObject.RelatedContacts, RelatedContactsTable, "<<Restricted Contact>>", "Value", "Display")

            If ToDoObject.RelatedProperties = "" Then
                sql = "SELECT PropertyUC as Value, PropertyFileAsName as Display FROM tblProperty WHERE PropertyUC = -1 AND PropertyUC = 0"

            Else
                sql = spb.GetPropertiesForUserSQL(FenriLio.PublicVariables.UcsForAllPropsDealsLists, AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "Display", ToDoObject.RelatedProperties, "P.PropertyFileAsName", "P.PropertyFileAsName", "", False, "", "")
            End If
            RelatedPropertiesTable = FillListBoxWithSql(lvwRelatedProperties, sql)
            RestrictedProperties = AddMaskedEntriesToDataTable(ToDoObject.RelatedProperties, RelatedPropertiesTable, "<<Restricted Property>>", "Value", "Display")

            ' RelatedUsers Contacts fill
            sql = "SELECT UserID as [HiddenUC], ABookFileAs as [UserName] " & _
               " FROM tblToDoItemRelatedUsers TRU " & _
               " INNER JOIN tblUserSecurity US ON " & _
               " TRU.UserID_FK = US.UserID " & _
               " INNER JOIN tblAddressBook AB ON " & _
               " US.ABookUniqueCode_FK = AB.ABookUniquecode " & _
               " WHERE ToDoItemUC_FK  = " & ToDoObject.ToDoItemUC

            ' Related users come straight from the link table for this item code, joined through
            ' user security to the address book for the display name.
            RelatedUsersDataTable = TalneVio.Global.Functions.Data.GetDataTable(sql, False)

        Else
            ' RelatedContacts fill
            sql = "SELECT ABookUniqueCode as Value, ABookFileAs as Display FROM tblAddressBook WHERE ABookUniqueCode = -1 AND ABookUniqueCode = 0"
            ' Empty tables with the expected columns keep the list boxes, the restriction flags
            ' and SaveToDo working when no item was found.
            RelatedContactsTable = FillListBoxWithSql(lvwRelatedContacts, sql)
            RestrictedContacts = AddMaskedEntriesToDataTable("", RelatedContactsTable, "<<Restricted Contact>>", "Value", "Display")

            ' RelatedProperties fill
            sql = "SELECT PropertyUC as Value, PropertyFileAsName as Display FROM tblProperty WHERE PropertyUC = -1 AND PropertyUC = 0"
            RelatedPropertiesTable = FillListBoxWithSql(lvwRelatedProperties, sql)
            RestrictedProperties = AddMaskedEntriesToDataTable("", RelatedPropertiesTable, "<<Restricted Property>>", "Value", "Display")

            ' RelatedUsers Contacts fill
            sql = "SELECT UserID as [HiddenUC], ABookFileAs as [UserName] " & _
               " FROM tblToDoItemRelatedUsers TRU " & _
               " INNER JOIN tblUserSecurity US ON " & _
               " TRU.UserID_FK = US.UserID " & _
               " INNER JOIN tblAddressBook AB ON " & _
               " US.ABookUniqueCode_FK = AB.ABookUniquecode " & _
               " WHERE ToDoItemUC_FK  = -1"

            RelatedUsersDataTable = TalneVio.Global.Functions.Data.GetDataTable(sql, False)

        End If

        LoadToDo = True
        tds = Nothing
        ' Filling the controls fired their change handlers, so the dirty flag is cleared last.
        mHasChanged = False
    End Function

    ''' <summary>
    ''' The window title follows the subject; an empty subject gives the Untitled title.
    ''' </summary>
    Private Sub SetFormText()

        If txtSubject.Text.Length > 0 Then
            Me.Text = txtSubject.Text & " - To Do"
        Else
            Me.Text = "Untitled - To Do"
        End If

    End Sub

    ''' <summary>
    ''' Deletes the item, removes its calendar reminder, refreshes the folder and closes the window.
    ''' </summary>
    Private Sub DeleteToDo()
        Dim tds As New SRBusinessLogic.SRBLToDos

        ' If changes then ask for it they are sure
        If mHasChanged Then
            Dim MyAnswer As DialogResult = MessageBox.Show(Me, "The To Do item has been changed. Are you sure you want to delete it?" & "", TalneVioApp.MessageCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If MyAnswer = DialogResult.No Then
                Return
            End If
        End If

        ' Delete the toDoItem
        tds.DeleteToDo(mUniqueCode, CurrentUserID)

        ' Either flag means a calendar entry may exist for this code, so RemoveToDoFromCalendar is
        ' called.
        If ReminderEnabledInitially Or ReminderEnabled Then
            ' Remove from the calendar
            RemoveToDoFromCalendar(mUniqueCode)
        End If

        ' Reload the todoFolder
        If Not Me.MyToDoFolder Is Nothing Then
            MyToDoFolder.Load()
        End If

        ' Cleared before Close so the Closing handler does not offer to save an item that was just
        ' deleted.
        mHasChanged = False

        ' Dispose and close
        TalneVioApp.MainForm.RemoveFromArray(mUniqueCode, Me)
        Me.Dispose()
        Me.Close()
    End Sub

    Private Function SaveToDo(ByVal close As Boolean) As Boolean
        Dim tds As New SRBusinessLogic.SRBLToDos
        Dim ds As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio LLC")
        Dim NewReminderDateTime As String
        Dim XMLLayOut As String
        Dim TDOApp As ScheduleAppointment
        Dim x As Integer

        TDOApp = New ScheduleAppointment
        Try
            ' Make sure mandatory items are filled out
            If Me.ValidateToDo Then

                If NewToDo = False Then
                    ToDoObject.ToDoItemUC = mUniqueCode
                Else
                    ToDoObject.ToDoItemUC = CInt(ds.GetNextUniqueCode("tblToDoItems", "ToDoItemUC", "", 0, False))
                End If

                ' If a reminder existed then remove the reminder from the calendar
                If ReminderEnabledInitially Then
                    Dim DeletedReminder As Boolean = False

                    Do Until DeletedReminder Or x = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count
                        If CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(x).GetValue("AppointmentsUC") = mUniqueCode AndAlso CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(x).GetValue("ItemType") = "ToDo" Then
                            CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Remove(CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(x))
                            DeletedReminder = True
                        End If
                        x = x + 1
                    Loop
                End If

                ' Cleared early so that closing after a successful save does not prompt again. The
                ' Catch block sets it back on failure.
                mHasChanged = False
                ToDoObject.PriorityUC = CInt(cboPriorities.SelectedItem.Value)
                ToDoObject.Subject = txtSubject.Text
                ToDoObject.Notes = txtNotes.Text
                ToDoObject.Completed = chkCompleted.Checked
                ' The completed date is written only when the box is checked; an empty picker
                ' stores an empty string.
                If ToDoObject.Completed = True Then
                    If jsccCompletedDate.Text = "" Then
                        ToDoObject.CompletedDate = ""
                    Else
                        ' The M/d/yyyy format drops leading zeros from month and day. The due date
                        ' uses the same format.
                        ToDoObject.CompletedDate = Format(jsccCompletedDate.Value, "M/d/yyyy")
                    End If
                End If
                If NewToDo = True Then
                    ToDoObject.WhoEntered = CurrentUserID
                Else
                    ToDoObject.WhoModified = CurrentUserID
                End If

                ToDoObject.isPrivate = chkPrivate.Checked
                ToDoObject.CategoryUC = CInt(cboCategories.SelectedItem.Value)
                If jsccDueDate.Text = "" Then
                    ToDoObject.DueDateTime = ""
                Else
                    ToDoObject.DueDateTime = Format(jsccDueDate.Value, "M/d/yyyy")
                End If
                ToDoObject.ReminderEmail = chkEmailReminder.Checked
                ToDoObject.ReminderPopup = chkPopupReminder.Checked
                ' GetCompleteReminderDate joins the reminder date and time pickers, and CStr turns
                ' the result into the stored string.
                If ReminderEnabled Then
                    ToDoObject.ReminderDateTime = CStr(GetCompleteReminderDate())
                Else
                    ToDoObject.ReminderDateTime = ""
                End If

                ' Each list is flattened to its key column joined by commas, the same form
                ' LoadToDo passes back into its queries.
                ToDoObject.RelatedContacts = GetCommaSeparatedStringFromDataTable(RelatedContactsTable, "Value", False, "", False, ",", False)
                ToDoObject.RelatedProperties = GetCommaSeparatedStringFromDataTable(RelatedPropertiesTable, "Value", False, "", False, ",", False)
                ToDoObject.RelatedUsers = GetCommaSeparatedStringFromDataTable(RelatedUsersDataTable, "HiddenUC", False, "", False, ",", False)

                ' For a new item, the current user is appended to the related users. For example,
                ' 3,5 with user 7 gives 3,5,7, and an empty list gives just 7.
                If NewToDo = True Then
                    ' Add the current user as a related user of the new ToDo
                    ToDoObject.RelatedUsers = ToDoObject.RelatedUsers & IIf(ToDoObject.RelatedUsers = "", "", ",") & CurrentUserID

                    tds.SaveTodo(ToDoObject, True)
                    ' The assigned code is kept so that later deletes, closes and the modal
                    ' OpenForNew return use it.
                    mUniqueCode = ToDoObject.ToDoItemUC
                Else
                    tds.UpdateTodo(ToDoObject, True)
                End If


                ' The calendar entry is created only while a reminder box is checked. The flags on
                ' TalneVioApp.ab are raised for the span of the add and the second update.
                If ReminderEnabled = True Then
                    ' Reset flags
                    TalneVioApp.ab.SavingAppointment = True
                    TalneVioApp.ab.SavingToDo = True

                    ' The appointment title repeats the subject. Its description is the due date
                    ' text, which is empty when no due date is set.
                    TDOApp.Text = "To Do Reminder: " & txtSubject.Text
                    TDOApp.Owner = CStr(CType(cboOwners.SelectedItem.Value, Object))
                    If jsccDueDate.Text = "" Then
                        TDOApp.Description = ""
                    Else
                        TDOApp.Description = jsccDueDate.Text
                    End If
                    ' Calculate reminder
                    If chkEmailReminder.Checked Or chkPopupReminder.Checked Then

                        ' The appointment starts at the reminder moment and lasts ten minutes, so
                        ' a reminder at 14:30 spans 14:30 to 14:40.
                        Dim RemDate As Date = GetCompleteReminderDate()
                        TDOApp.Move(RemDate, DateAdd("n", 10, RemDate))
                        ' Create the TodoAppointment and add it to the calendar
                        CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Add(TDOApp)

                        ' Set fields
                        TDOApp.SetValue("AppointmentsUC", ToDoObject.ToDoItemUC)
                        ' The custom fields are set after Add. AppointmentsUC and ItemType are the
                        ' values the removal loop above matches on.
                        TDOApp.SetValue("ReminderEmail", chkEmailReminder.Checked)
                        TDOApp.SetValue("ReminderPopup", chkPopupReminder.Checked)
                        NewReminderDateTime = Format(jsccDueDate.Value, "M/d/yyyy")
                        TDOApp.SetValue("DueDate", CDate(NewReminderDateTime))
                        TDOApp.SetValue("DueDate", Format(jsccDueDate.Value, "M/d/yyyy"))
                        TDOApp.SetValue("Completed", IIf(chkCompleted.Checked, True, False))

                        TDOApp.SetValue("ItemType", "ToDo")

                        ' A zero interval makes the reminder fire at the appointment start itself.
                        TDOApp.Reminder.ReminderInterval = New TimeSpan(0, 0, 0)
                        TDOApp.Reminder.Enabled = True

                        ' Save the reminder appointment to the calendar
                        XMLLayOut = CStr(TDOApp.GetValue("AppointmentLayout")) & ""
                        ' The layout is read only after the appointment is added and its fields
                        ' are set; appending an empty string turns a missing layout into an empty
                        ' string. The second UpdateTodo stores the layout with the item.
                        ToDoObject.ToDoLayout = XMLLayOut

                        tds.UpdateTodo(ToDoObject, True)
                        'Finally all is saved so change the reset flags
                        TalneVioApp.ab.SavingAppointment = False
                        TalneVioApp.ab.SavingToDo = False
                    End If

                End If

                ' The folder is reloaded only when it is the one the main form is showing.
                If TalneVioApp.MainForm.CurrentFolder Is MyToDoFolder Then
                    If Not MyToDoFolder Is Nothing Then
                        MyToDoFolder.Load()
                    End If
                End If

                SaveToDo = True
            Else
                close = False
                SaveToDo = False
            End If


        Catch ex As Exception
            ' On any error, the exception is passed to HandleError, the item is marked changed
            ' again and the window stays open.
            HandleError(ex, "", False, False) ' Error in saving ToDo
            mHasChanged = True
            close = False
            SaveToDo = False
        Finally
            tds = Nothing
        End Try

        ' The form is unregistered before it is disposed, so the main form no longer finds this
        ' window by its code.
        If close Then
            TalneVioApp.MainForm.RemoveFromArray(mUniqueCode, Me)
            Me.Dispose()
            Me.Close()
        End If
    End Function

    ''' <summary>
    ''' The checks run in order, and only the first failure is reported, with focus moved to the
    ''' related control. Dates are compared by day only, so a reminder on the due date itself
    ''' passes. An empty due date skips the comparison.
    ''' </summary>
    Private Function ValidateToDo() As Boolean
        ValidateToDo = False

        If Trim(Me.txtSubject.Text) = "" Then
            MissingInfo("a subject")
            Me.txtSubject.Focus()
        ElseIf ReminderEnabled And CStr(jsccReminderDate.Value) = "" Then
            MissingInfo("a Reminder Date")
            Me.jsccReminderDate.Focus()
        ElseIf ReminderEnabled And jsccDueDate.Text <> "" And jsccDueDate.Value.Date < jsccReminderDate.Value.Date Then
            StandardError("Reminder Date cannot be after the Due Date", "Invalid Info")
            Me.jsccReminderDate.Focus()
        Else
            ValidateToDo = True
        End If
    End Function
#End Region

#Region "Form Handled Methods"
    ''' <summary>
    ''' When nothing changed, Answer keeps its default of None and neither branch runs, so the form
    ''' closes without a prompt. Yes saves without closing again, since the form is already closing,
    ''' and cancels the close if the save fails.
    ''' </summary>
    Private Sub ToDoForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Answer As DialogResult

        'If the form has changed then ask the user if they want to save the changes
        If mHasChanged Then
            Answer = MessageBox.Show("Do you want to save changes", TalneVioApp.MessageCaption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
        End If

        'If yes..save otherwise quit
        If Answer = DialogResult.Yes Then
            If Not SaveToDo(False) Then
                e.Cancel = True
            End If
            ' If the user click on the red x then cancel
        ElseIf Answer = DialogResult.Cancel Then
            e.Cancel = True
        End If

        ' IF HASN"T BEEN CANCELLED THEN TAKE IT OFF THE OPEN WINDOWS
        If Not e.Cancel Then
            TalneVioApp.MainForm.RemoveFromArray(mUniqueCode, Me)
        End If
    End Sub

    Private Sub value_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Set the mHasChanged variable to true regardless the control 
        ' that is being changed on the form.
        mHasChanged = True
    End Sub

    ''' <summary>
    ''' Routes the command bar buttons to delete, save-and-close and the related-users chooser.
    ''' </summary>
    Private Sub cmAppointmentForm_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles cmAppointmentForm.CommandClick
        Select Case e.Command.Key
            Case "cmdDelete"
                DeleteToDo()
            Case "cmdSave"
                SaveToDo(True)
            Case "cmdUsers"
                AddRelatedUsers()
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the window title in step with the subject as it is typed.
    ''' </summary>
    Private Sub txtSubject_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.TextChanged
        Me.SetFormText()
        mHasChanged = True
    End Sub

    ''' <summary>
    ''' At levels above 1, a list containing restricted entries cannot be edited. Otherwise all
    ''' properties visible to the user are offered, and RelatedPropertiesTable is passed as the
    ''' table the chooser works on. The form is marked changed whether or not anything was picked.
    ''' </summary>
    Private Sub cmdRelatedProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRelatedProperties.Click
        Dim RelatedPropertiesDataTable As DataTable

        If RestrictedProperties And SoftwareLevel > 1 Then
            RestrictedItemsCantEdit()
            Return
        End If

        Dim spb As New SRBusinessLogic.SRBLProperty

        RelatedPropertiesDataTable = spb.GetPropertiesForUser(FenriLio.PublicVariables.UcsForAllPropsDealsLists, AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "Display", "", "P.PropertyFileAsName", "P.PropertyFileAsName", "", False, "", "")

        frmChoose.OpenChooseFormWithSearch(RelatedPropertiesDataTable, Me.RelatedPropertiesTable, "Value", 0, "Choose Property", False, False, "", "", False, False, False, "", False, "")
        mHasChanged = True
    End Sub

    ''' <summary>
    ''' Follows the same restriction rule as properties. The contact chooser works on
    ''' RelatedContactsTable directly and is disposed once it returns.
    ''' </summary>
    Private Sub cmdRelatedContacts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRelatedContacts.Click
        Dim contactsPicker As frmChooseContact

        If RestrictedContacts And SoftwareLevel > 1 Then
            RestrictedItemsCantEdit()
            Return
        End If

        contactsPicker = New frmChooseContact

        contactsPicker.OpenChooseFormWithSearch(Me.RelatedContactsTable, "Value", 0, "Choose Contact", False, False, "", "", False, False, False, "", "", "", "", eABookClassTypes.eNone, True, False, False, -1, "", False)
        contactsPicker.Dispose()

        mHasChanged = True
    End Sub

    Private Sub cboPriorities_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPriorities.SelectedIndexChanged
        mHasChanged = True
    End Sub

    Private Sub cboOwners_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOwners.SelectedIndexChanged
        mHasChanged = True
    End Sub

    Private Sub cboCategories_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCategories.SelectedIndexChanged
        mHasChanged = True
    End Sub

    Private Sub chkPrivate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        mHasChanged = True
    End Sub

    ''' <summary>
    ''' Ignores changes made before Load has run, such as those made while the form is filled.
    ''' </summary>
    Private Sub jsccDueDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles jsccDueDate.ValueChanged
        If Not mInitialized Then
            Exit Sub
        End If
        mHasChanged = True
    End Sub

    ''' <summary>
    ''' Combines the day from the reminder date picker with the time of day from the time picker. A
    ''' date picker holding any time on a given day, plus a time picker at 14:30, gives 14:30 on
    ''' that day.
    ''' </summary>
    Private Function GetCompleteReminderDate() As Date
        Dim sDate As Date
        With jsccReminderDate
            sDate = .Value.Date
        End With

        With jsccReminderTime
            sDate = sDate.Add(.Value.TimeOfDay)
        End With

        Return sDate
    End Function

#End Region

#Region " Filter Related Functions "
    ''' <summary>
    ''' Sets the calendar schedule filter so only entries whose ItemType is Appointment are shown,
    ''' replacing any filter already in place.
    ''' </summary>
    Private Sub CreateFilterConditions()
        Dim itemTypeField As ScheduleField = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Fields("ItemType")
        Dim condition As New ScheduleFilterCondition

        ' Set the condition
        condition.Field = itemTypeField
        condition.ConditionOperator = ConditionOperator.Equal
        condition.Value1 = "Appointment"

        CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.FilterCondition = condition
    End Sub

    Private Sub ResetFilterConditions()
        Dim itemTypeField As ScheduleField = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Fields("ItemType")
        Dim condition As New ScheduleFilterCondition

        ' Set the condition
        condition.Field = itemTypeField
        condition.ConditionOperator = ConditionOperator.Equal
        condition.Value1 = "ToDo"

        CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.FilterCondition = condition
    End Sub
#End Region

    ''' <summary>
    ''' At levels above 1, the user must first be allowed to view the contact. Nothing opens when
    ''' the list is empty. Otherwise the contact window for that code is raised if already
    ''' registered, or else opened for editing and registered.
    ''' </summary>
    Private Sub lvwRelatedContacts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwRelatedContacts.DoubleClick
        Dim abBus As SRBusinessLogic.SRBLAddressBook
        Dim i As Integer
        Dim vContactDialog As ContactForm


        If SoftwareLevel > 1 Then
            abBus = New SRBusinessLogic.SRBLAddressBook
            If Not abBus.CanUserViewContact(FenriLio.PublicVariables.IdsForAllContactsLists, CInt(Me.lvwRelatedContacts.SelectedValue), False) Then
                Exit Sub
            End If
        End If


        If RelatedContactsTable.Rows.Count > 0 Then
            i = CInt(Me.lvwRelatedContacts.SelectedValue)
            If TalneVioApp.MainForm.CheckIfOpen(i, vContactDialog, "ContactForm") Then

                ' If the form is minimized then change the state
                If vContactDialog.WindowState = FormWindowState.Minimized Then vContactDialog.WindowState = FormWindowState.Normal

                ' Bring this form to the front
                vContactDialog.BringToFront()

                vContactDialog.Show()
            Else
                vContactDialog = New ContactForm
                vContactDialog.Edit(Nothing, i, False, "", "", "")
                TalneVioApp.MainForm.AddToArray(vContactDialog)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Uses the same permission check for properties. An empty list opens nothing; otherwise
    ''' PropertyForm opens the selected property code.
    ''' </summary>
    Private Sub lvwRelatedProperties_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwRelatedProperties.DoubleClick
        Dim propBus As SRBusinessLogic.SRBLProperty
        Dim myID As String

        If SoftwareLevel > 1 Then
            propBus = New SRBusinessLogic.SRBLProperty
            If Not propBus.CanUserViewProperty(FenriLio.PublicVariables.UcsForAllPropsDealsLists, CInt(Me.lvwRelatedProperties.SelectedValue)) Then
                Exit Sub
            End If
        End If


        If RelatedPropertiesTable.Rows.Count > 0 Then
            myID = CStr(CInt(Me.lvwRelatedProperties.SelectedValue))
            PropertyForm.OpenForm(CLng(myID))
        End If

    End Sub

    ''' <summary>
    ''' Checking either reminder box enables the reminder pickers and ReminderEnabled, and clearing
    ''' both disables them. The email handler below repeats the same rule.
    ''' </summary>
    Private Sub chkPopupReminder_CheckedChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPopupReminder.CheckedChanged
        If Me.chkEmailReminder.Checked Or Me.chkPopupReminder.Checked Then
            ReminderEnabled = True
            jsccReminderDate.Enabled = True
            jsccReminderTime.Enabled = True
        Else
            ReminderEnabled = False
            jsccReminderDate.Enabled = False
            jsccReminderTime.Enabled = False
        End If
        mHasChanged = True
    End Sub

    Private Sub chkEmailReminder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEmailReminder.CheckedChanged
        If Me.chkEmailReminder.Checked Or Me.chkPopupReminder.Checked Then
            ReminderEnabled = True
            jsccReminderDate.Enabled = True
            jsccReminderTime.Enabled = True
        Else
            ReminderEnabled = False
            jsccReminderDate.Enabled = False
            jsccReminderTime.Enabled = False
        End If
        mHasChanged = True
    End Sub

    ''' <summary>
    ''' Completing an item clears both reminder boxes, whose handlers then switch the reminder off,
    ''' so a completed item gets no calendar reminder on save. The completed date defaults to now
    ''' and is blanked when the box is unchecked.
    ''' </summary>
    Private Sub chkCompleted_CheckedChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCompleted.CheckedChanged
        If chkCompleted.Checked = True Then
            Me.chkPopupReminder.Checked = False
            Me.chkEmailReminder.Checked = False
            jsccCompletedDate.Enabled = True
            jsccCompletedDate.Value = Now()
        Else
            jsccCompletedDate.Enabled = False
            jsccCompletedDate.Text = ""
        End If
        mHasChanged = True
    End Sub

    ''' <summary>
    ''' The chooser edits a copy of the related users and offers all users visible to this user. The
    ''' copy then replaces RelatedUsersDataTable, and the form is marked changed.
    ''' </summary>
    Private Function AddRelatedUsers()
        Dim RelatedUsersChooseTable As DataTable
        Dim RelatedUsersCopy As DataTable
        Dim sab As New SRBusinessLogic.SRBLUserSecurity

        RelatedUsersChooseTable = sab.GetUsersForUser(AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "HiddenUC", "UserName", "", "AB.ABookFileAs", "AB.ABookFileAs", "", "", "", "")

        RelatedUsersCopy = RelatedUsersDataTable.Copy

        With New frmChoose
            frmChoose.OpenChooseFormWithSearch(RelatedUsersChooseTable, RelatedUsersCopy, "UserName", 0, "Users", False, False, "", "", False, False, False, "", False, "")
            .Dispose()
        End With


        RelatedUsersDataTable = RelatedUsersCopy
        mHasChanged = True
    End Function

    Private Sub chkPrivate_CheckedChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrivate.CheckedChanged
        mHasChanged = True
    End Sub

    Private Sub jsccCompletedDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles jsccCompletedDate.ValueChanged
        mHasChanged = True
    End Sub

    Private Sub jsccReminderDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles jsccReminderDate.ValueChanged
        mHasChanged = True
    End Sub

    Private Sub jsccReminderTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles jsccReminderTime.ValueChanged
        mHasChanged = True
    End Sub

    Private Sub txtNotes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.TextChanged
        mHasChanged = True
    End Sub


    ''' <summary>
    ''' mInitialized is raised here, so due-date edits made from now on count as changes.
    ''' </summary>
    Private Sub ToDoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mInitialized = True
        ' The Users command is hidden at the SoloTalneVio level.
        If SoftwareLevel = eSoftwareLevel.eBasic Then
            cmdUsers.Visible = Janus.Windows.UI.InheritableBoolean.[False]
        Else
            cmdUsers.Visible = Janus.Windows.UI.InheritableBoolean.[True]
        End If

    End Sub
End Class
