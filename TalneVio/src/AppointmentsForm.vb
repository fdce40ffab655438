' Edits one calendar appointment in a window. The Appointment property loads a Janus schedule
' appointment and its stored record into the controls. The change handlers keep start, end and
' duration consistent while marking the form dirty, and SaveAppointment writes the edits both onto
' the schedule appointment and through SRBLAppointment to the database. CreateAppointmentForm must
' run before the form is used, because it sets the schedule, the new-or-existing flag and then the
' appointment that everything else reads. mHasChanged is the shared dirty flag that closing and
' deleting consult, and mInitialized keeps the date and time handlers quiet while the pickers are
' filled. Related contacts, properties and users sit in three DataTables that the save turns into
' comma-separated lists of their key columns.
#Region " Imports "

Imports FenriLio
Imports Janus.Windows.CalendarCombo

Imports TalneVio.Global
Imports TalneVio.Global.Functions

#End Region

Public Class AppointmentsForm

#Region " Page Globals "

    ''' <summary>
    ''' Dirty flag. Nearly every control handler sets it; it is cleared after loading and during
    ''' saving, and the Closing handler and DeleteAppointment check it to decide whether to ask the
    ''' user first.
    ''' </summary>
    Private mHasChanged As Boolean = False
    ''' <summary>
    ''' Length kept between start and end while editing. The start handlers move the end by it and
    ''' the end handlers recompute it, so moving the start keeps the appointment's length.
    ''' </summary>
    Private mDuration As TimeSpan
    ''' <summary>
    ''' False while the Appointment setter writes the four date and time pickers, so their
    ''' ValueChanged handlers return at once instead of shifting the end or marking the form
    ''' changed.
    ''' </summary>
    Private mInitialized As Boolean
    ''' <summary>
    ''' Schedule the appointment is shown on; used to add a new appointment, to refresh after saving
    ''' and to look for conflicting appointments.
    ''' </summary>
    Private mSchedule As Janus.Windows.Schedule.Schedule
    Private mAppointment As Janus.Windows.Schedule.ScheduleAppointment
    Dim AppointmentUC As Integer
    ''' <summary>
    ''' True only inside the Appointment setter, so ticking chkAllDayEvent while loading skips the
    ''' recurrence-pattern step in its CheckedChanged handler.
    ''' </summary>
    Dim FirstLoad As Boolean
    ''' <summary>
    ''' One business object reused by delete and save.
    ''' </summary>
    Dim objBLAppointment As New SRBusinessLogic.SRBLAppointment
    ''' <summary>
    ''' Set by CreateAppointmentForm before the appointment is loaded. It chooses the next unique
    ''' code in the setter, WhoEntered versus WhoModified in the save, and insert versus update.
    ''' </summary>
    Dim NewAppointment As Boolean
    ''' <summary>
    ''' Both related tables hold Value and Display columns; the save sends each table's Value column
    ''' as its comma-separated related list.
    ''' </summary>
    Dim RelatedContactsTable As DataTable
    Dim RelatedPropertiesTable As DataTable
    ''' <summary>
    ''' Results of AddMaskedEntriesToDataTable for the loaded record; when true and the software
    ''' level is above basic, the add buttons refuse to open the chooser.
    ''' </summary>
    Dim RestrictedContacts As Boolean
    Dim RestrictedProperties As Boolean
    ''' <summary>
    ''' Keys of a contact and a property to preload into a new appointment's lists.
    ''' CreateNewAppointment sets them on the new form before it loads; zero means none.
    ''' </summary>
    Dim RelatedPropUC, RelatedContactUC As Integer

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Reads the AppointmentsUC value stored on the schedule appointment. A new appointment only
    ''' gets it when SaveAppointment stores obj.AppointmentsUC on it; RemoveFromArray and
    ''' CheckIfOpen are given this code.
    ''' </summary>
    Public ReadOnly Property UniqueCode() As Integer
        Get
            Return Me.mAppointment.GetValue("AppointmentsUC")
        End Get
    End Property

#End Region

#Region " Private Properties "

    ''' <summary>
    ''' Holds HiddenUC and UserName columns for the users tied to the appointment; AddRelatedUsers
    ''' replaces it and the save reads its HiddenUC column.
    ''' </summary>
    Dim RelatedUsersDataTable As DataTable
    ''' <summary>
    ''' Setting the property reloads the whole form from the given appointment: combos first, then
    ''' the stored record or new-appointment defaults, then the related lists, panels and pickers.
    ''' ShowRecurrenceForm also sets it to switch to a master appointment.
    ''' </summary>
    Private Property Appointment() As Janus.Windows.Schedule.ScheduleAppointment
        Get
            Return mAppointment
        End Get
        Set(ByVal Value As Janus.Windows.Schedule.ScheduleAppointment)
            Try
                ' Re-assigning the same appointment keeps the form as it is, instead of reloading
                ' and losing unsaved edits.
                If mAppointment Is Value Then Return
                Dim objDA As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
                Dim objBL As New SRBusinessLogic.SRBLAppointment
                Dim dt As New DataTable
                ' Stored before anything else, since PopulateReminderCombo, SetTimePanel and
                ' SetWarningText all read mAppointment.
                mAppointment = Value
                ' Nothing clears the field and leaves the controls untouched.
                If mAppointment Is Nothing Then Return
                FirstLoad = True
                ' The combos are filled before the record is read, so that SetComboSelectionValue
                ' below finds the items to select.
                PopulatePrioritiesCombo()
                PopulateCategoriesCombo()
                PopulateReminderCombo()
                PopulateOwnersCombo()
                ' The duration comes from the schedule appointment, not the stored record, and
                ' drives the all-day check and the end pickers.
                mDuration = mAppointment.Duration
                'We need to fill any of the items that are linked to key values in table
                Dim sql As String
                ' A stored AppointmentsUC means the record exists in the database; without one the
                ' Else branch sets up a new appointment.
                If Not mAppointment.GetValue("AppointmentsUC") Is Nothing Then
                    Dim obj As New ZallaLix.clsAppointment

                    obj = objBL.GetAppointment(mAppointment.GetValue("AppointmentsUC"), PublicVariables.CurrentUserID)
                    ' For an appointment flagged new that already carries a key, the label shows
                    ' the next code from tblAppointments instead of the record's, and the save
                    ' uses the label's number.
                    If NewAppointment Then
                        lblUniqueCode.Text = objDA.GetNextUniqueCode("tblAppointments", "AppointmentsUC")
                    Else
                        lblUniqueCode.Text = obj.AppointmentsUC
                    End If
                    lblWhoEntered.Text = User.GetUserFileAsName(obj.WhoEntered)
                    lblDateTimeEntered.Text = obj.DateTimeEntered
                    ComboBox.SetComboSelectionValue(cboPriorities, obj.PriorityUC)
                    ComboBox.SetComboSelectionValue(cboCategories, obj.CategoryUC)
                    ComboBox.SetComboSelectionValue(cboOwners, "Company")
                    txtDescription.Text = obj.Notes
                    txtSubject.Text = obj.Subject
                    chkPopupReminder.Checked = obj.ReminderPopUp
                    chkEmailReminder.Checked = obj.ReminderEmail
                    chkPrivate.Checked = obj.isPrivate
                    chkCompleted.Checked = obj.Completed
                    ' Duration of the span, never negative. For example, 1 day 0 hours gives Days
                    ' = 1 and ticks All Day, while 23 hours gives 0 and leaves it unticked.
                    Dim depth As TimeSpan = mDuration.Duration
                    If depth.Days >= 1 Then chkAllDayEvent.Checked = True


                    ' Users tied to the appointment, joined through tblUserSecurity to
                    ' tblAddressBook for their display name and sorted by it. The column aliases
                    ' are the names the save and AddRelatedUsers read.
                    sql = "SELECT UserID as [HiddenUC], ABookFileAs as [UserName] " & _
                " FROM tblAppointmentRelatedUsers ARU " & _
                " INNER JOIN tblUserSecurity US ON " & _
                " ARU.UserID_FK = US.UserID " & _
                " INNER JOIN tblAddressBook AB ON " & _
                " US.ABookUniqueCode_FK = AB.ABookUniquecode " & _
                " WHERE AppointmentUC_FK = " & obj.AppointmentsUC & _
                " ORDER BY ABookFileAs"



                    RelatedUsersDataTable = Data.GetDataTable(sql)



                    ' An empty stored list skips the permission-aware query and uses the
                    ' empty-shape query instead.
                    If obj.RelatedContacts <> "" Then
                        Dim boLcntcts As New SRBusinessLogic.SRBLAddressBook
                        ' The query comes from SRBLAddressBook, built from the stored list
                        ' obj.RelatedContacts, the current user's contact code and the team
                        ' settings. Value and Display are the column names the rest of the form
                        ' uses.
                        sql = boLcntcts.GetContactsForUserSQL(PublicVariables.IdsForAllContactsLists, _
                                                                ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                                                                ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                                                                PublicVariables.MyTeams, _
                                                                "Value", "tblAddressBook.ABookFileAs", _
                                                                "Display", "", obj.RelatedContacts, _
                                                                "tblAddressBook.ABookFileAs")
                    Else
                        ' The two conditions can never both hold, so this returns no rows but the
                        ' Value and Display columns. That gives an empty list and a table of the
                        ' expected shape for the chooser and the save.
                        sql = "SELECT ABookUniqueCode as Value, ABookFileAs as Display " & _
                    "FROM tblAddressBook " & _
                    "WHERE ABookUniqueCode = -1 AND ABookUniqueCode = 0"
                    End If
                    ' The returned table is the one the save later reads, so it must keep the
                    ' Value column.
                    RelatedContactsTable = Listbox.FillListBoxWithSql(lvwRelatedContacts, sql)
                    'The add masked entries will modify relatedcontactstable and also 
                    'set the var they pass if there are masked entries to filter out
                    RestrictedContacts = Data.AddMaskedEntriesToDataTable(obj.RelatedContacts, RelatedContactsTable, _
                                                                            "<<Restricted Contact>>", "Value", "Display")

                    'Do the same thing for properties
                    If obj.RelatedProperties <> "" Then
                        ' Same as for contacts, with the properties query built by SRBLProperty
                        ' from obj.RelatedProperties.
                        Dim bolProps As New SRBusinessLogic.SRBLProperty
                        sql = bolProps.GetPropertiesForUserSQL(PublicVariables.UcsForAllPropsDealsLists, _
                                                               ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                                                               PublicVariables.MyTeams, _
                                                               "Value", _
                                                               "Display", _
                                                               obj.RelatedProperties, _
                                                               "P.PropertyFileAsName", _
                                                               "P.PropertyFileAsName")
                    Else
                        ' Same empty-shape query as for contacts, on tblProperty.
                        sql = "SELECT PropertyUC as Value, PropertyFileAsName as Display " & _
                    "FROM tblProperty " & _
                    "WHERE PropertyUC = -1 AND PropertyUC = 0"
                    End If
                    RelatedPropertiesTable = Listbox.FillListBoxWithSql(lvwRelatedProperties, sql)
                    ' RestrictedProperties then decides whether cmdRelatedProperties_Click may
                    ' open its chooser.
                    RestrictedProperties = Data.AddMaskedEntriesToDataTable(obj.RelatedProperties, _
                                                                            RelatedPropertiesTable, _
                                                                            "<<Restricted Property>>", _
                                                                            "Value", "Display")
                Else
                    ' No stored key: the label takes the next code from tblAppointments, which the
                    ' save sends as AppointmentsUC.
                    lblUniqueCode.Text = objDA.GetNextUniqueCode("tblAppointments", "AppointmentsUC")
                    ' Owners hold only the Company entry; category and priority are asked for
                    ' value 0.
                    ComboBox.SetComboSelectionValue(cboOwners, "Company")
                    ComboBox.SetComboSelectionValue(cboCategories, 0)
                    ComboBox.SetComboSelectionValue(cboPriorities, 0)

                    'This must be a new appointment, so it has no related users yet.
                    sql = "SELECT UserID as [HiddenUC], ABookFileAs as [UserName] " & _
                " FROM tblAppointmentRelatedUsers ARU " & _
                " INNER JOIN tblUserSecurity US ON " & _
                " ARU.UserID_FK = US.UserID " & _
                " INNER JOIN tblAddressBook AB ON " & _
                " US.ABookUniqueCode_FK = AB.ABookUniquecode " & _
                " WHERE AppointmentUC_FK = -1 " & _
                " ORDER BY ABookFileAs "
                    ' The users query keyed on -1 supplies the HiddenUC and UserName columns for
                    ' the table the save reads.
                    RelatedUsersDataTable = Data.GetDataTable(sql)


                    ' Preloading: the never-true half yields nothing, so the OR returns just the
                    ' RelatedContactUC row. For example, 42 gives the single row whose
                    ' ABookUniqueCode is 42; zero or less falls back to the empty query.
                    If RelatedContactUC > 0 Then
                        sql = "SELECT ABookUniqueCode as Value, ABookFileAs as Display " & _
                    "FROM tblAddressBook " & _
                    "WHERE (ABookUniqueCode = -1 AND ABookUniqueCode = 0) " & _
                    "OR ABookUniqueCode = " & RelatedContactUC
                    Else
                        sql = "SELECT ABookUniqueCode as Value, ABookFileAs as Display " & _
                    "FROM tblAddressBook " & _
                    "WHERE ABookUniqueCode = -1 AND ABookUniqueCode = 0"
                    End If

                    RelatedContactsTable = Listbox.FillListBoxWithSql(lvwRelatedContacts, sql)
                    'Same for preloading property into the list
                    If RelatedPropUC > 0 Then
                        ' Same preloading for the property RelatedPropUC, on tblProperty.
                        sql = "SELECT PropertyUC as Value, PropertyFileAsName as Display " & _
              "FROM tblProperty " & _
              "WHERE (PropertyUC = -1 AND PropertyUC = 0) " & _
              "OR PropertyUC = " & RelatedPropUC
                    Else
                        sql = "SELECT PropertyUC as Value, PropertyFileAsName as Display " & _
                    "FROM tblProperty " & _
                    "WHERE PropertyUC = -1 AND PropertyUC = 0"
                    End If

                    RelatedPropertiesTable = Listbox.FillListBoxWithSql(lvwRelatedProperties, sql)

                End If

                ' Chooses between the recurrence panel and the time panel before the pickers are
                ' filled.
                SetTimePanel()
                ' The handlers must be off while the pickers are written, or setting the start
                ' would move the end by the old mDuration and mark the form changed.
                mInitialized = False
                Dim time As Date = Appointment.StartTime
                jsccStartDate.Value = time.Date
                ' Dates and times come from StartTime plus mDuration. For example, a start at
                ' 23:30 with a one-hour duration gives an end date of the next day and an end time
                ' of 00:30.
                jsccEndDate.Value = time.Add(mDuration).Date
                jsccStartTime.Value = time
                jsccEndTime.Value = time.Add(mDuration)
                ' SetWarningText reads the pickers through GetCompleteStartDate and
                ' GetCompleteEndDate, so it runs only after they are filled.
                SetWarningText()
                mInitialized = True
                FirstLoad = False
            Catch ex As Exception
                HandleError(ex, "")
            End Try
        End Set
    End Property

#End Region

#Region " Public Methods "

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Entry point for showing the form. It stores the flag and schedule, builds an appointment
    ''' when none is given, loads it through the Appointment property and shows the form modally or
    ''' not.
    ''' </summary>
    Public Sub CreateAppointmentForm(ByVal schedule As Janus.Windows.Schedule.Schedule, ByVal startDate As Date, ByVal duration As TimeSpan, ByVal app As Janus.Windows.Schedule.ScheduleAppointment, ByVal NewApp As Boolean, Optional ByVal ShowModally As Boolean = False)
        Try
            'Set variable
            NewAppointment = NewApp
            mSchedule = schedule
            If app Is Nothing Then
                ' A missing appointment is built from startDate to startDate plus duration, owned
                ' by the schedule's current owner when there is one. It is not on the schedule
                ' until the save adds it.
                app = New Janus.Windows.Schedule.ScheduleAppointment(startDate, startDate.Add(duration))
                If Not mSchedule.CurrentOwner Is Nothing Then app.Owner = mSchedule.CurrentOwner.Value
            End If
            ' NewAppointment is set above before this assignment, because the setter reads it to
            ' choose the unique code.
            Me.Appointment = app
            ' Filling the controls raises their change handlers, which set the dirty flag, so the
            ' flag is cleared only after loading.
            Me.mHasChanged = False
            If ShowModally Then

                ' The modal path goes through the main form's DisplayDialogForm instead of Show.
                TalneVioApp.MainForm.DisplayDialogForm(Me)

            Else
                Me.Show()
            End If
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Fills cboPriorities from tblPriorities, with PriorityUC as the value the save writes to
    ''' PriorityUC.
    ''' </summary>
    Private Sub PopulatePrioritiesCombo()
        Dim sql As String
        sql = "SELECT PriorityUC as Value, Priority as Display " & _
    "FROM tblPriorities"
        ComboBox.FillComboboxWithSql(cboPriorities, sql)
    End Sub
 
    ''' <summary>
    ''' The values are TimeSpans, which the save writes into the reminder interval. The
    ''' appointment's own interval is selected, and added to the list when it is not one of its
    ''' entries, so a save always finds a selected item.
    ''' </summary>
    Private Sub PopulateReminderCombo()
        ' Read before the list is cleared, so the appointment's own interval can be selected
        ' afterwards.
        Dim interval As TimeSpan = mAppointment.Reminder.ReminderInterval
        cboReminder.Items.Clear()
        cboReminder.Items.Add("0 minutes", New TimeSpan(0, 0, 0))
        cboReminder.Items.Add("5 minutes", New TimeSpan(0, 5, 0))
        cboReminder.Items.Add("10 minutes", New TimeSpan(0, 10, 0))
        cboReminder.Items.Add("15 minutes", New TimeSpan(0, 15, 0))
        cboReminder.Items.Add("30 minutes", New TimeSpan(0, 30, 0))
        cboReminder.Items.Add("1 hour", New TimeSpan(1, 0, 0))
        cboReminder.Items.Add("2 hours", New TimeSpan(2, 0, 0))
        cboReminder.Items.Add("4 hours", New TimeSpan(4, 0, 0))
        cboReminder.Items.Add("8 hours", New TimeSpan(8, 0, 0))
        cboReminder.Items.Add("1 day", New TimeSpan(1, 0, 0, 0))
        cboReminder.Items.Add("2 days", New TimeSpan(2, 0, 0, 0))
        cboReminder.Items.Add("1 week", New TimeSpan(7, 0, 0, 0))
        ' Selecting by value matches one of the TimeSpans above. For 45 minutes none matches, so
        ' the next step adds a "45 minutes" entry and selects it.
        cboReminder.SelectedValue = interval
        If cboReminder.SelectedItem Is Nothing Then
            cboReminder.SelectedItem = cboReminder.Items.Add(CInt(interval.TotalMinutes) & " minutes", interval)
        End If
    End Sub

    ''' <summary>
    ''' A single Company entry. The save writes the selected value as the schedule appointment's
    ''' Owner, and SetWarningText looks up the schedule owner with the same value.
    ''' </summary>
    Private Sub PopulateOwnersCombo()
        Dim sql As String
        sql = "SELECT 'Company' as Value, 'Company' as Display"

        ComboBox.FillComboboxWithSql(cboOwners, sql)
    End Sub


    ''' <summary>
    ''' Builds the info panel. An occurrence gets nothing; any other appointment gets up to two
    ''' lines, the recurrence text and then either a past warning or a conflict warning. Each line
    ''' after the first grows the panel from its base 35 by lblInfo.Height - 4, so a recurring
    ''' appointment in the past is 35 + lblInfo.Height - 4 high.
    ''' </summary>
    Private Sub SetWarningText()
        Dim infoText As String = String.Empty
        pnlInfo.Height = 35
        If mAppointment.RecurrenceState = Janus.Windows.Schedule.RecurrenceState.Occurrence Then
            pnlInfo.Visible = False
            Return
        ElseIf mAppointment.RecurrenceState <> Janus.Windows.Schedule.RecurrenceState.NotRecurring Then
            infoText = "  " & TalneVioApp.GetRecurrenceInfoText(mAppointment.RecurrencePattern) & vbCrLf
        End If

        ' The range is the complete start and end shown in the pickers, not the schedule
        ' appointment's times, so the warnings follow unsaved edits.
        Dim range As New Janus.Windows.Schedule.DateRange(GetCompleteStartDate(), GetCompleteEndDate(False))
        ' Only the start is compared, so an appointment that began earlier and ends later is
        ' reported as past, and the conflict check is then not made.
        If range.Start < Date.Now Then
            If infoText.Length > 0 Then
                pnlInfo.Height += (lblInfo.Height - 4)
            End If
            infoText += "  This appointment occurs in the past"

        Else
                Dim co As Janus.Windows.Schedule.ScheduleAppointmentOwner = Nothing
                ' The calendar holds the owners its items carry; without the chosen one, every
                ' appointment of the range is looked at.
                If Not cboOwners.SelectedItem.Value Is Nothing Then
                    co = mSchedule.Owners.Cast(Of Janus.Windows.Schedule.ScheduleAppointmentOwner)().FirstOrDefault(Function(o) Equals(o.Value, cboOwners.SelectedItem.Value))
                End If
                Dim appointmentList() As Janus.Windows.Schedule.ScheduleAppointment = mSchedule.GetAppointmentsFromRange(range, co)
                ' One hit counts as a conflict only while this appointment is not on a schedule;
                ' once it has been added, a single hit can be the appointment itself, so two are
                ' needed.
                If appointmentList.Length > 1 OrElse (appointmentList.Length = 1 AndAlso mAppointment.Schedule Is Nothing) Then
                    If infoText.Length > 0 Then
                        pnlInfo.Height += (lblInfo.Height - 4)
                    End If
                    infoText += "  Conflicts with another appointment in your Calendar"
                End If
        End If

        If infoText.Length = 0 Then
            pnlInfo.Visible = False
        Else
            pnlInfo.Visible = True
            lblInfo.Text = infoText
        End If
    End Sub

    ''' <summary>
    ''' An occurrence of a series shows its recurrence description; any other appointment shows the
    ''' time panel.
    ''' </summary>
    Private Sub SetTimePanel()
        If mAppointment.RecurrenceState = Janus.Windows.Schedule.RecurrenceState.Occurrence Then
            pnlRecurrenceInfo.Visible = True
            lblRecurrenceInfo.Text = TalneVioApp.GetRecurrenceInfoText(mAppointment.RecurrencePattern)
        Else
            pnlAppointmentTime.Visible = True
            pnlRecurrenceInfo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The title is the subject, or "Untitled", followed by Event or Appointment. For example,
    ''' subject "Review" with All Day ticked gives "Review - Event".
    ''' </summary>
    Private Sub SetFormText()
        If txtSubject.Text.Length > 0 Then
            Me.Text = txtSubject.Text & " - "
        Else
            Me.Text = "Untitled - "
        End If
        If chkAllDayEvent.Checked Then
            Me.Text = Me.Text & "Event"
        Else
            Me.Text = Me.Text & "Appointment"
        End If
    End Sub

    ''' <summary>
    ''' Asks only when there are unsaved changes. It then deletes the database record by the code in
    ''' lblUniqueCode, removes the schedule appointment only if it is on a schedule, drops the form
    ''' from the main form's list and closes it.
    ''' </summary>
    Private Sub DeleteAppointment()
        Try
            If mHasChanged Then

                Dim result As DialogResult = MessageBox.Show(Me, "The appointment has been changed. Are you sure you want to delete it?", _
                        TalneVioApp.MessageCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If result = DialogResult.No Then Return

            End If

            ' The label holds a key for both new and existing appointments, so an unsaved new
            ' appointment sends its next unique code.
            objBLAppointment.DeleteAppointment(CInt(lblUniqueCode.Text), PublicVariables.CurrentUserID)

            If Not mAppointment.Schedule Is Nothing Then mAppointment.Delete()
            mHasChanged = False
            ' UniqueCode is read from mAppointment, which is still set at this point.
            TalneVioApp.MainForm.RemoveFromArray(Me.UniqueCode, Me)
            Me.Dispose()
            Me.Close()
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Validates, then writes the edits onto the schedule appointment and the database, reads the
    ''' record back and writes the layout value into it. closeForm is dropped when validation fails
    ''' or an exception occurs, so the window stays open; after an error the dirty flag is set
    ''' again.
    ''' </summary>
    Private Sub SaveAppointment(ByVal closeForm As Boolean)
        Dim obj As New ZallaLix.clsAppointment
        Try
            If ValidateAppointment() Then
                ' TalneVioApp.ab.SavingAppointment stays True for the whole save and is reset both
                ' on success and in the Catch; a failed validation never sets it.
                TalneVioApp.ab.SavingAppointment = True
                mHasChanged = False
                ' The schedule appointment is moved and filled before it is added, so it appears
                ' with its final times and text.
                mAppointment.Move(GetCompleteStartDate(), GetCompleteEndDate(True))
                mAppointment.Text = txtSubject.Text
                mAppointment.Owner = CStr(cboOwners.SelectedItem.Value)
                mAppointment.Description = txtDescription.Text
                mAppointment.AllDayEvent = chkAllDayEvent.Checked
                ' A new appointment joins the schedule only on its first save; later saves find it
                ' already attached.
                If mAppointment.Schedule Is Nothing Then mSchedule.Appointments.Add(mAppointment)


                ' The label's number becomes the key written to the database and, below, the one
                ' stored on the schedule appointment.
                obj.AppointmentsUC = CInt(lblUniqueCode.Text)
                mAppointment.Reminder.ReminderInterval = CType((cboReminder.SelectedItem.Value), TimeSpan)


                obj.PriorityUC = cboPriorities.SelectedItem.Value
                obj.StartDateTime = GetCompleteStartDate()
                obj.EndDateTime = GetCompleteEndDate(False)
                obj.AllDayEvent = chkAllDayEvent.Checked
                obj.Subject = txtSubject.Text
                obj.Notes = txtDescription.Text
                obj.Completed = chkCompleted.Checked

                obj.ReminderPopUp = chkPopupReminder.Checked
                obj.ReminderEmail = chkEmailReminder.Checked
                If NewAppointment Then 'new data
                    obj.WhoEntered = PublicVariables.CurrentUserID
                Else
                    obj.WhoModified = PublicVariables.CurrentUserID
                End If
                obj.isPrivate = chkPrivate.Checked
                ' A recurring pattern's duration is matched to the appointment's before
                ' RecurrencePatternInfo is read for the record, so the stored pattern carries the
                ' edited length.
                If mAppointment.IsRecurring Then
                    mAppointment.RecurrencePattern.Duration = mAppointment.Duration
                End If

                obj.RecurrencePattern = mAppointment.RecurrencePatternInfo
                obj.CategoryUC = cboCategories.SelectedItem.Value

                ' Each related list goes to the database as a comma-separated string of its key
                ' column.
                obj.RelatedContacts = Data.GetCommaSeparatedStringFromDataTable(RelatedContactsTable, "Value")
                obj.RelatedProperties = Data.GetCommaSeparatedStringFromDataTable(RelatedPropertiesTable, "Value")

                obj.RelatedUsers = Data.GetCommaSeparatedStringFromDataTable(RelatedUsersDataTable, "HiddenUC")
                
                ' Insert or update is chosen by the NewAppointment flag passed to
                ' CreateAppointmentForm.
                ' The related contacts, properties and users are written with it, as the record read
                ' back below is written again with the relateds it holds.
                If NewAppointment Then
                    objBLAppointment.SaveAppointment(obj, True)
                Else
                    objBLAppointment.UpdateAppointment(obj, True)
                End If

                ' ItemType is stored before the refresh; the key and reminder values follow after
                ' it.
                mAppointment.SetValue("ItemType", "Appointment")
                mSchedule.Refresh()

                ' Storing the key makes UniqueCode and later loads through the setter treat the
                ' appointment as stored.
                mAppointment.SetValue("AppointmentsUC", obj.AppointmentsUC)
                mAppointment.SetValue("ReminderEmail", chkEmailReminder.Checked)
                mAppointment.SetValue("ReminderPopup", chkPopupReminder.Checked)
                mAppointment.SetValue("AppointmentCategoryUC_FK", obj.CategoryUC)
                mAppointment.SetValue("Completed", chkCompleted.Checked)

                ' The reminder is re-armed from the combo and enabled only when the popup or email
                ' reminder is ticked.
                mAppointment.Reminder.Enabled = False
                mAppointment.Reminder.ReminderInterval = CType((cboReminder.SelectedItem.Value), TimeSpan)
                If chkPopupReminder.Checked Or chkEmailReminder.Checked Then
                    mAppointment.Reminder.Enabled = True

                Else
                    mAppointment.Reminder.Enabled = False
                End If


                ' At the basic software level the record is read back with an empty user id; at
                ' other levels it is read with the current user.
                If ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Then
                    obj = objBLAppointment.GetAppointment(obj.AppointmentsUC, "")
                Else
                    obj = objBLAppointment.GetAppointment(obj.AppointmentsUC, PublicVariables.CurrentUserID)
                End If



                ' The layout value kept on the schedule appointment goes into the freshly read
                ' record. The reminder flags and layout are then copied from that record back onto
                ' the schedule appointment.
                obj.AppointmentLayout = CType(mAppointment.GetValue("AppointmentLayout"), String)
                objBLAppointment.UpdateAppointment(obj, True)
                mAppointment.SetValue("ReminderEmail", obj.ReminderEmail)
                mAppointment.SetValue("ReminderPopup", obj.ReminderPopUp)
                mAppointment.SetValue("AppointmentLayout", obj.AppointmentLayout)

                TalneVioApp.ab.SavingAppointment = False
            Else
                ' A failed validation has already shown its message and focused the control, so
                ' the form stays open.
                closeForm = False
            End If
        Catch ex As Exception
            HandleError(ex, "")
            TalneVioApp.ab.SavingAppointment = False
            mHasChanged = True
            closeForm = False
        End Try

        ' Closing removes the form from the main form's list before disposing it.
        If closeForm Then
            TalneVioApp.MainForm.RemoveFromArray(Me.UniqueCode, Me)
            Me.Dispose()
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Checks run in order, and the first failure shows a message, focuses the control and returns
    ''' False: a non-blank subject, a reminder time when either reminder is ticked, and a start no
    ''' later than the end. Equal start and end pass. After an exception HandleError runs and the
    ''' result stays False.
    ''' </summary>
    Private Function ValidateAppointment() As Boolean
        Try
            ValidateAppointment = False

            If Trim((txtSubject.Text)) = "" Then
                MsgBoxes.MissingInfo("a subject")
                txtSubject.Focus()
                Exit Function
            End If

            If chkPopupReminder.Checked Or chkEmailReminder.Checked Then
                If cboReminder.Text = "" Then
                    MsgBoxes.MissingInfo("a reminder time")
                    cboReminder.Focus()
                    Exit Function

                End If

            End If

            If GetCompleteStartDate() > GetCompleteEndDate(False) Then
                MsgBoxes.InvalidInfo("Start Time", "earlier than End Time")
                jsccEndDate.Focus()
                Exit Function
            End If

            ValidateAppointment = True
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Function

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Only a dirty form asks. No closes without saving, Cancel keeps the form open, and Yes saves
    ''' while leaving the closing to the code below.
    ''' </summary>
    Private Sub AppointmentForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            If Me.mHasChanged Then
                Dim result As DialogResult = MessageBox.Show("Do you want to save changes", TalneVioApp.MessageCaption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                If result = DialogResult.Yes Then
                    SaveAppointment(False) 'Don't close appt form if that window is open b/c they hit the save button.
                ElseIf result = DialogResult.Cancel Then
                    e.Cancel = True
                End If
            End If
            If e.Cancel = False Then
                'Remove this form from the array
                TalneVioApp.MainForm.RemoveFromArray(Me.UniqueCode, Me)
                Me.Dispose()
                Me.Close()
            End If
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the length. With a one-hour duration, moving the start to 10:00 puts the end time at
    ''' 11:00.
    ''' </summary>
    Private Sub jsccStartTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles jsccStartTime.ValueChanged
        Try
            If Not mInitialized Then Return
            Dim timeStart As Date = GetCompleteStartDate()
            jsccEndTime.Value = timeStart.Add(mDuration)
            SetWarningText()
            Me.mHasChanged = True
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The end date follows the start by the kept duration. For example, a start on the 5th at
    ''' 23:00 with a two-hour duration moves the end date to the 6th.
    ''' </summary>
    Private Sub jsccStartDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles jsccStartDate.ValueChanged
        Try
            If Not mInitialized Then Return
            jsccEndDate.Value = GetCompleteStartDate().Add(mDuration)
            Me.mHasChanged = True
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' An end before the start snaps back to start plus duration; otherwise the new gap becomes the
    ''' duration. For example, a start on the 5th at 09:00 and an end on the 7th at 10:00 give 2
    ''' days 1 hour.
    ''' </summary>
    Private Sub jsccEndDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles jsccEndDate.ValueChanged
        Try
            If Not mInitialized Then Return
            Dim timeStart As Date = GetCompleteStartDate()
            Dim timeEnd As Date = GetCompleteEndDate(False)
            If timeEnd < timeStart Then
                jsccEndTime.Value = timeStart.Add(mDuration)
                jsccEndDate.Value = timeStart.Add(mDuration)
            Else
                mDuration = timeEnd.Subtract(timeStart)
            End If
            SetWarningText()
            Me.mHasChanged = True
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for the end time, comparing the two time pickers' values directly.
    ''' </summary>
    Private Sub jsccEndTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles jsccEndTime.ValueChanged
        Try
            If Not mInitialized Then Return
            If jsccEndTime.Value < jsccStartTime.Value Then
                jsccEndTime.Value = jsccStartTime.Value.Add(mDuration)
            Else
                Me.mDuration = jsccEndTime.Value.Subtract(jsccStartTime.Value)

            End If
            SetWarningText()
            Me.mHasChanged = True
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Joins the start date with the start picker's time of day; an all-day appointment starts at
    ''' midnight. For example, the 5th with 14:15 gives the 5th at 14:15.
    ''' </summary>
    Private Function GetCompleteStartDate() As Date
        Try
            Dim dte As Date = jsccStartDate.Value
            Dim thisDate As Date = dte.Date
            If Not chkAllDayEvent.Checked Then
                dte = jsccStartTime.Value
                thisDate = thisDate.Add(dte.TimeOfDay)
            End If


            Return thisDate
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Function

    ''' <summary>
    ''' With times, joins the end date and end time as for the start. For all-day, an end on the
    ''' same day as the start is pushed to midnight of the next day, so a one-day event spans 24
    ''' hours; a later end date stays at its own midnight.
    ''' </summary>
    Private Function GetCompleteEndDate(ByVal ForCalendar As Boolean) As Date
        Try
            Dim dte As Date = jsccEndDate.Value
            Dim thisDate As Date = dte.Date
            If Not chkAllDayEvent.Checked Then
                dte = jsccEndTime.Value
                thisDate = thisDate.Add(dte.TimeOfDay)
            Else
                If GetCompleteStartDate() = thisDate Then
                    thisDate = Microsoft.VisualBasic.DateAdd(DateInterval.Day, 1, thisDate)
                End If
            End If
            Return thisDate
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Function

    Private Sub value_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboReminder.SelectedItemChanged
        mHasChanged = True
    End Sub

    ''' <summary>
    ''' Routes toolbar command keys to their actions; keys not listed do nothing.
    ''' </summary>
    Private Sub cmAppointmentForm_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles cmAppointmentForm.CommandClick
        Try

            Select Case e.Command.Key

                Case "cmdDelete"

                    Me.DeleteAppointment()

                Case "cmdRecurrence"

                    Me.ShowRecurrenceForm()

                Case "cmdSave"

                    Me.SaveAppointment(True)

                Case "cmdRelatedUsers"
                    Me.AddRelatedUsers()


            End Select
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' After OK, an appointment with a MasterAppointment reloads the whole form with its master
    ''' through the Appointment property; otherwise only the panels and warnings are refreshed.
    ''' </summary>
    Private Sub ShowRecurrenceForm()
        Try
            Dim recurForm As New RecurrenceForm
            recurForm.ShowRecurrenceForm(mAppointment)
            If recurForm.DialogResult = DialogResult.OK Then
                If Not mAppointment.MasterAppointment Is Nothing Then
                    Appointment = mAppointment.MasterAppointment
                Else
                    SetTimePanel()
                    SetWarningText()
                End If
            End If
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' The info label takes the Office 2003 panel style's selected color, set before the base
    ''' OnLoad raises Load.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            Dim panelmanager As Janus.Windows.UI.Dock.UIPanelManager
            panelmanager = New Janus.Windows.UI.Dock.UIPanelManager
            panelmanager.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
            lblInfo.BackColor = panelmanager.GetDefaultColor(Janus.Windows.UI.Dock.PanelColors.Selected)
            lblInfo.ForeColor = Color.White

            MyBase.OnLoad(e)
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Fills cboCategories from tblAppointmentCategories, with AppointmentCategoryUC as the value
    ''' the save writes to CategoryUC.
    ''' </summary>
    Private Sub PopulateCategoriesCombo()
        Try
            Dim sql As String

            sql = "SELECT AppointmentCategoryUC as Value, CategoryName as Display " & _
                "FROM tblAppointmentCategories"


            ComboBox.FillComboboxWithSql(cboCategories, sql)
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub





    ''' <summary>
    ''' The time pickers are hidden for all-day appointments, matching GetCompleteStartDate and
    ''' GetCompleteEndDate, which then ignore the times.
    ''' </summary>
    Private Sub chkAllDayEvent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllDayEvent.CheckedChanged
        Try
            jsccEndTime.Visible = Not chkAllDayEvent.Checked
            jsccStartTime.Visible = Not chkAllDayEvent.Checked


            If Not FirstLoad Then

                ' Skipped during the initial load; afterwards a recurring appointment's pattern
                ' start time is set from the start time picker.
                If Not mAppointment.RecurrencePattern Is Nothing And Not FirstLoad Then
                    mAppointment.RecurrencePattern.StartTime = jsccStartTime.Value.TimeOfDay

                    Dim tspan As TimeSpan

                    Dim tspan2 As TimeSpan = mAppointment.Duration
                    tspan = New TimeSpan(tspan2.Days, 0, 0, 0)

                    tspan = tspan.Add(jsccEndTime.Value.TimeOfDay)

                End If
            End If
            ' The title switches between Event and Appointment as the box changes.
            SetFormText()

            mHasChanged = True
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The reminder time can only be edited while at least one reminder kind is ticked, which is
    ''' also when ValidateAppointment asks for it.
    ''' </summary>
    Private Sub chkEmailReminder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEmailReminder.CheckedChanged
        Try
            If chkPopupReminder.Checked Or chkEmailReminder.Checked Then
                cboReminder.Enabled = True
            Else
                cboReminder.Enabled = False
            End If
            mHasChanged = True
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as the email reminder box.
    ''' </summary>
    Private Sub chkPopupReminder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPopupReminder.CheckedChanged
        Try
            If chkPopupReminder.Checked Or chkEmailReminder.Checked Then
                cboReminder.Enabled = True
            Else
                cboReminder.Enabled = False
            End If
            mHasChanged = True
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Sets mHasChanged to TRUE
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub chkPrivate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        mHasChanged = True
    End Sub

    Private Sub cboCategories_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCategories.SelectedIndexChanged
        mHasChanged = True
    End Sub

    ''' <summary>
    ''' The subject feeds the window title as it is typed.
    ''' </summary>
    Private Sub txtSubject_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.TextChanged
        SetFormText()
        mHasChanged = True
    End Sub

    Private Sub cboOwners_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOwners.SelectedIndexChanged
        mHasChanged = True
    End Sub

    Private Sub cboPriorities_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPriorities.SelectedIndexChanged
        mHasChanged = True
    End Sub

    Private Sub cboReminder_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboReminder.SelectedIndexChanged
        mHasChanged = True
    End Sub


    Private Sub txtDescription_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        mHasChanged = True
    End Sub
    ''' <summary>
    ''' To show the choose form screen when user clicks add button against contact 
    ''' in the appointment form to add a contact to the appointments form.
    ''' </summary>
    Private Sub cmdRelatedContacts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRelatedContacts.Click
        Try
            ' With restricted entries in the list, users above the basic level may not edit it, so
            ' the chooser is not opened.
            If RestrictedContacts And ZallaLix.clsSYSATRAGlobal.SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic Then
                MsgBoxes.RestrictedItemsCantEdit()
                Exit Sub
            End If
            Dim dt As DataTable
            Dim objContact As New SRBusinessLogic.SRBLAddressBook
            ' Offers every contact the user may see, with Value as the key column passed to the
            ' chooser.
            dt = objContact.GetContactsForUser(PublicVariables.IdsForAllContactsLists, _
                                               ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                                               ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                                               PublicVariables.MyTeams, _
                                               "Value", "tblAddressBook.ABookFileAs", _
                                               "Display", "", "", _
                                               "tblAddressBook.ABookFileAs")
            ' The chooser gets the form's own table, the one the save reads; the form is marked
            ' changed whether or not anything was picked.
            frmChoose.OpenChooseFormWithSearch(dt, Me.RelatedContactsTable, "Value", 0, "Choose Contact", False)
            mHasChanged = True
        Catch ex As Exception
            HandleError(ex, "")

        End Try
    End Sub

    Private Sub cmdRelatedProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRelatedProperties.Click
        Try
            If RestrictedProperties And ZallaLix.clsSYSATRAGlobal.SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic Then
                MsgBoxes.RestrictedItemsCantEdit()
                Exit Sub
            End If
            Dim dt As DataTable
            Dim objProperty As New SRBusinessLogic.SRBLProperty
            dt = objProperty.GetPropertiesForUser(PublicVariables.UcsForAllPropsDealsLists, _
                                                 ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                                                 PublicVariables.MyTeams, _
                                                 "Value", _
                                                 "Display", _
                                                 "", _
                                                 "P.PropertyFileAsName", _
                                                 "P.PropertyFileAsName")
            frmChoose.OpenChooseFormWithSearch(dt, Me.RelatedPropertiesTable, "Value", 0, "Choose Property", False)
            mHasChanged = True
        Catch ex As Exception
            HandleError(ex, "")

        End Try
    End Sub

    Private Sub lvwRelatedContacts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwRelatedContacts.DoubleClick
        Try
            ' Above the basic level the user must be allowed to view the selected contact;
            ' otherwise nothing opens.
            If ZallaLix.clsSYSATRAGlobal.SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic Then
                Dim boLContact As New SRBusinessLogic.SRBLAddressBook
                If Not boLContact.CanUserViewContact(PublicVariables.IdsForAllContactsLists, CInt(lvwRelatedContacts.SelectedValue), False) Then Return
            End If
            ' An empty list has no selection to open.
            If Me.RelatedContactsTable.Rows.Count > 0 Then
                Dim compUC As Integer = CInt(lvwRelatedContacts.SelectedValue)
                Dim contForm As ContactForm
                ' A contact window already open for this code is restored and brought forward;
                ' otherwise a new one is loaded and registered with the main form.
                If TalneVioApp.MainForm.CheckIfOpen(compUC, contForm, "ContactForm") Then
                    If contForm.WindowState = FormWindowState.Minimized Then contForm.WindowState = FormWindowState.Normal
                    contForm.BringToFront()
                    contForm.Show()
                Else

                    contForm = New ContactForm
                    contForm.Edit(Nothing, compUC)
                    TalneVioApp.MainForm.AddToArray(contForm)
                End If
            End If

        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub

    Private Sub lvwRelatedProperties_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwRelatedProperties.DoubleClick
        Try
            ' Same permission check as for contacts, using the property lists.
            If ZallaLix.clsSYSATRAGlobal.SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic Then
                Dim boLProperty As New SRBusinessLogic.SRBLProperty
                If Not boLProperty.CanUserViewProperty(PublicVariables.UcsForAllPropsDealsLists, CInt(lvwRelatedProperties.SelectedValue)) Then Return
            End If

            If Me.RelatedPropertiesTable.Rows.Count > 0 Then
                ' The selected value goes to PropertyForm.OpenForm as a Long.
                Dim compUC As String = CStr(CInt(lvwRelatedProperties.SelectedValue))
                PropertyForm.OpenForm(CLng(compUC))
            End If

        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Sub

#End Region

#Region " Old crap "

    ''' <summary>
    ''' Starts a new half-hour appointment at the current half hour. Minutes at or above 30 round
    ''' down to :30 and the rest to :00, so 14:47 gives 14:30 to 15:00 and 14:12 gives 14:00 to
    ''' 14:30.
    ''' </summary>
    Public Function AddNewAppointmentForRelateds(Optional ByVal PropertyUC As Integer = 0, _
                                                  Optional ByVal ContactUC As Integer = 0)
        Dim dte As Date = Date.Now
        Try
            If dte.TimeOfDay.Minutes >= 30 Then
                dte = New Date(dte.Year, dte.Month, dte.Day, dte.Hour, 30, 0)
            Else
                dte = New Date(dte.Year, dte.Month, dte.Day, dte.Hour, 0, 0)
            End If
            Dim span As New TimeSpan(0, 30, 0)
            CreateNewAppointment(dte, span, PropertyUC, ContactUC)
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Function

    ''' <summary>
    ''' Opens a separate form, not this one. The preload keys are set before CreateAppointmentForm
    ''' because the setter reads them in its new-appointment branch; the form is shown modally as
    ''' new on the calendar folder's current schedule view.
    ''' </summary>
    Private Function CreateNewAppointment(ByVal appDate As Date, ByVal duration As TimeSpan, _
                                           ByVal PropertyUC As Integer, ByVal ContactUC As Integer)
        Try
            ' The wait cursor is shown on this form, not on the new one.
            Me.Cursor = Cursors.WaitCursor
            Dim frm As New AppointmentsForm
            frm.RelatedPropUC = PropertyUC
            frm.RelatedContactUC = ContactUC
            frm.CreateAppointmentForm(CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule, _
                            appDate, duration, Nothing, True, True)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Reuses a window already open for the code and restores it if it is minimized. Otherwise it
    ''' looks up the schedule appointment by code and opens an editing form for it, registering the
    ''' form with the main form only when the appointment is found.
    ''' </summary>
    Public Shared Function OpenExistingAppointment(ByVal UniqueCode As Integer)
        Dim frm As AppointmentsForm
        Dim appt As New Janus.Windows.Schedule.ScheduleAppointment

        If TalneVioApp.MainForm.CheckIfOpen(UniqueCode, frm, "AppointmentsForm") Then
            If frm.WindowState = FormWindowState.Minimized Then
                frm.WindowState = FormWindowState.Normal
            End If
            frm.BringToFront()
            frm.Show()
        Else
            frm = New AppointmentsForm
            appt = OutlookAppointments.FindJanusAppointment(UniqueCode)
            If Not appt Is Nothing Then
                frm.CreateAppointmentForm(CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule, _
                                appt.StartTime, appt.Duration, appt, False)
                TalneVioApp.MainForm.AddToArray(frm)
            End If
        End If
        frm.Cursor = Cursors.Default
    End Function

#Region "Related Users"

    ''' <summary>
    ''' Users are offered from SRBLUserSecurity for the team settings and MyTeams, keyed by
    ''' HiddenUC. The chooser works on a copy of RelatedUsersDataTable, and the copy then replaces
    ''' it, so the save reads whatever the chooser leaves there.
    ''' </summary>
    Private Function AddRelatedUsers()
        Try
            Dim objDAL As New SRBusinessLogic.SRBLUserSecurity
            Dim dt As DataTable
            dt = objDAL.GetUsersForUser(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                                                       PublicVariables.MyTeams, _
                                                       "HiddenUC", _
                                                       "UserName", _
                                                       "", _
                                                       "AB.ABookFileAs", _
                                                       "AB.ABookFileAs")
            Dim dt1 As DataTable
            dt1 = RelatedUsersDataTable.Copy()
            Dim chooseForm As New frmChoose
            frmChoose.OpenChooseFormWithSearch(dt, dt1, "UserName", 0, "Users", False)
            RelatedUsersDataTable = dt1
        Catch ex As Exception
            HandleError(ex, "")
        End Try
    End Function

#End Region

End Class
