Imports TalneVio.TalneVioApp

Public Class ScheduleView
    Inherits ContentViewControl
    ''' <summary>
    ''' Every persisting handler here shares this single instance to load, save, update and delete
    ''' appointment records.
    ''' </summary>
    Private objBusinessLogic As New SRBusinessLogic.SRBLAppointment

    Private objBusinessLogicToDo As New SRBusinessLogic.SRBLToDos

    ''' <summary>
    ''' True while the recurring-removal handler deletes an occurrence itself, so the nested
    ''' RemovingRecurrentAppointment raised by that Delete returns at once instead of showing the
    ''' dialog again.
    ''' </summary>
    Private calledFromWithinFunction As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Overloads Overrides Function GetDefinedViews() As FolderView()
        Return New FolderView() {New FolderView("Day/Week/Month", ContentViewType.ScheduleView, "")}
    End Function

    Public Overrides ReadOnly Property ItemCount() As Integer
        Get
            ' Counts only the appointments the control returns for its current DateRange, so the
            ' count changes as the user moves between days, weeks or months.
            Return Schedule.GetAppointmentsFromRange(Schedule.DateRange).Length
        End Get
    End Property


    Public Overloads Overrides ReadOnly Property Printable() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overloads Overrides Sub PrintPreview(ByVal ownerForm As System.Windows.Forms.Form, ByVal entity As String)
        ' Previewing needs a usable printer, so the preview form is never shown when none is
        ' configured; callers get an ArgumentException instead.
        If Not printDocument.PrinterSettings.IsValid Then
            Throw New ArgumentException("No printers installed.")
        End If
        Dim frmPrintPreview As New frmPrintPreview
        frmPrintPreview.Show(printDocument, ownerForm, False)
    End Sub
    Public Overrides Function GetPrintDoc() As System.Drawing.Printing.PrintDocument
        Return printDocument
    End Function

    Public Overrides ReadOnly Property CurrentItem() As Object
        Get
            ' With several appointments selected, only the one at index 0 is reported as the
            ' current item.
            If Schedule.SelectedAppointments.Count > 0 Then
                Return Schedule.SelectedAppointments(0)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property CanDelete() As Boolean
        Get
            If (Not IsNothing(CurrentItem)) And (Schedule.AllowDelete) Then
                Return True
            Else
                Return False
            End If

        End Get
    End Property
    Public Overrides ReadOnly Property CanEdit() As Boolean
        Get
            If (Not IsNothing(CurrentItem)) And (Schedule.AllowEdit) Then
                Return True
            Else
                Return False
            End If

        End Get
    End Property



    Public Overrides Function Delete() As Boolean
        'Create a new SRBL Appointment
        Dim objBLAppointment As New SRBusinessLogic.SRBLAppointment
        Dim count As Integer

        ' Walks the selection backwards because each Delete can shrink SelectedAppointments; with
        ' three selected, indices 2, 1 and 0 are visited so none is skipped. The stored records
        ' are removed by the removing-event handlers, not here.
        For count = Schedule.SelectedAppointments.Count - 1 To 0 Step -1
            Schedule.SelectedAppointments(count).Delete()
        Next
        Return True
    End Function
    Public Overrides ReadOnly Property ControlCommandManager() As Janus.Windows.UI.CommandBars.UICommandManager
        Get
            Return commandManager
        End Get
    End Property

    Private Sub Schedule_SelectedAppointmentsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Schedule.SelectedAppointmentsChanged
        OnCurrentItemChanged(EventArgs.Empty)
    End Sub

    Private Sub Schedule_AddingAppointment(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AddAppointmentEventArgs) Handles Schedule.AddingAppointment
        ' Only a double-click is refused, so double-clicking an empty slot creates nothing;
        ' appointments added by other actions go on to Schedule_AppointmentAdded and are saved
        ' there.
        If e.AddAction = Janus.Windows.Schedule.AddAction.DoubleClick Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Set by Schedule_RecurrenceExceptionCreated and consumed by the next AppointmentChanged,
    ''' which then saves the edited occurrence as a separate record instead of updating the series.
    ''' </summary>
    Private recurringexceptioncreated As Boolean = False
    ''' <summary>
    ''' Records that the user chose to delete the whole series; Schedule_RecurrentAppointmentRemoved
    ''' reports it through AppointmentRemoved and then clears it.
    ''' </summary>
    Private recurringapptdeleted As Boolean
    ''' <summary>
    ''' While true, Schedule_AppointmentAdded skips persisting, so occurrences this view re-adds
    ''' itself are not saved a second time as new appointments.
    ''' </summary>
    Private nosaveaddedappointment As Boolean
    ''' <summary>
    ''' Asks whether a removal applies to one occurrence or the whole series. Cancel keeps the
    ''' appointment. The whole-series choice lets the control remove it. A single occurrence is
    ''' deleted through its pattern and the pattern info is copied into the stored record before
    ''' that record is persisted.
    ''' </summary>
    Private Sub schedule1_RemovingRecurrentAppointment(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.RemovingRecurrentAppointmentEventArgs) Handles Schedule.RemovingRecurrentAppointment
        'Create a new recurrenceoptiondialog object
        Dim objRODialog As New RecurrenceOptionDialog
        Dim StartTimeOfDeletedAppointment As DateTime
        If calledFromWithinFunction Then Exit Sub
        objRODialog.ShowRecurrenceOptionDialog(e.RecurrentAppointment.Text, True)
        If objRODialog.DialogResult = DialogResult.OK Then
            e.DeleteTheSeries = objRODialog.ApplyToTheSeries

            'Otherwise, delete the occurence being removed from the appointment series
            If Not e.DeleteTheSeries Then
                Dim objAppointment As New ZallaLix.clsAppointment
                Dim objDBComm As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio LLC")
                'Get all of the info about the appointment
                objAppointment = objBusinessLogic.GetAppointment(e.RecurrentAppointment.GetValue("AppointmentsUC"), FenriLio.PublicVariables.CurrentUserID)
                StartTimeOfDeletedAppointment = e.RecurrentAppointment.StartTime
                ' Exiting here when no stored record exists also skips the CloseDialogForm call at
                ' the end of the handler.
                If IsNothing(objAppointment) Then Exit Sub
                ' & "" lets InStr work on an empty string when the pattern is Nothing; a result of
                ' 0 means no exception exists yet. Such a record is saved under a freshly
                ' generated code, while one that already has exceptions is updated under its
                ' existing code.
                If InStr((objAppointment.RecurrencePattern & ""), "RecurrenceException") <= 0 Then

                    objAppointment.AppointmentsUC = objDBComm.GetNextUniqueCode("tblAppointments", "appointmentsUC", "", 0, False)
                    Dim objScheduleAppointment() As Janus.Windows.Schedule.ScheduleAppointment
                    objScheduleAppointment = e.RecurrentAppointment.RecurrencePattern.GetOccurrence(StartTimeOfDeletedAppointment)
                    'Save the new appointment here
                    calledFromWithinFunction = True
                    objScheduleAppointment(0).Delete()
                    objAppointment.RecurrencePattern = objScheduleAppointment(0).RecurrencePatternInfo
                    ' The occurrence is added back and tagged with the record's code and item
                    ' type; this flag keeps Schedule_AppointmentAdded from saving it as a new
                    ' appointment.
                    nosaveaddedappointment = True
                    Schedule.Appointments.Add(objScheduleAppointment(0))
                    objScheduleAppointment(0).SetValue("AppointmentsUC", objAppointment.AppointmentsUC)
                    objScheduleAppointment(0).SetValue("ItemType", "Appointment")
                    nosaveaddedappointment = False
                    calledFromWithinFunction = False
                    ' Calls the business object directly rather than the SaveAppointment wrapper,
                    ' so the global SavingAppointment flag is not raised for this save.
                    objBusinessLogic.SaveAppointment(objAppointment, False)
                Else
                    Dim objScheduleAppointment() As Janus.Windows.Schedule.ScheduleAppointment
                    objScheduleAppointment = e.RecurrentAppointment.RecurrencePattern.GetOccurrence(StartTimeOfDeletedAppointment)
                    calledFromWithinFunction = True
                    objScheduleAppointment(0).Delete()
                    nosaveaddedappointment = True
                    Schedule.Appointments.Add(objScheduleAppointment(0))
                    objScheduleAppointment(0).SetValue("AppointmentsUC", objAppointment.AppointmentsUC)
                    objAppointment.RecurrencePattern = objScheduleAppointment(0).RecurrencePatternInfo
                    nosaveaddedappointment = False
                    calledFromWithinFunction = False
                    objBusinessLogic.UpdateAppointment(objAppointment, False)
                End If
            Else
                ' The control removes the series itself; only the flag is set here, for the
                ' RecurrentAppointmentRemoved handler.
                recurringapptdeleted = True
            End If
        Else
            ' Any result other than OK keeps the appointment and its series untouched.
            e.Cancel = True
        End If

        ' Reached on both the OK and the cancel paths.
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
    End Sub

    Public Overrides Function UpdateChanges() As Boolean
        ' EndEdit commits any in-place text edit, so its AppointmentChanged, and the persistence
        ' that follows, happens before the caller moves on; the result is always True.
        Schedule.EndEdit()
        Return True
    End Function

    Private WithEvents mReminderForm As ReminderForm
    Public Property ReminderForm() As ReminderForm
        Get
            Return mReminderForm
        End Get
        Set(ByVal Value As ReminderForm)

            ' Assigning a different form, or Nothing, disposes the previous one; assigning the
            ' same instance changes nothing.
            If mReminderForm IsNot Value Then
                If mReminderForm IsNot Nothing Then
                    mReminderForm.Dispose()
                End If

                mReminderForm = Value
            End If
        End Set
    End Property

    Private Sub ReminderForm_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles mReminderForm.Closed
        ' Clearing the property on close makes the next reminder create a fresh form instead of
        ' adding to a closed one.
        ReminderForm = Nothing
    End Sub

    Private Sub Schedule_Reminder(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs) Handles Schedule.Reminder
        'When a reminder triggers, pop up a reminder window.
        If Not ab.ReadyToGetReminders Then Exit Sub
        ' The IsDBNull test comes first so the comparison never runs on a DBNull; appointments
        ' marked Completed raise no reminder.
        If Not IsDBNull(e.Appointment.GetValue("Completed")) AndAlso e.Appointment.GetValue("Completed") = True Then Exit Sub


        'Create a new reminder form object
        If ReminderForm Is Nothing Then

            ' The first reminder creates and shows the form; while it stays open, later reminders
            ' are added to it as extra items.
            ReminderForm = New ReminderForm
            ReminderForm.ShowReminderForm(Schedule, e.Appointment)
            ReminderForm.Focus()
            ReminderForm.Update()
        Else

            ReminderForm.AddItem(e.Appointment)
            ReminderForm.Update()
        End If

        ReminderForm.BringToFront()
    End Sub


    Public Overrides ReadOnly Property StatusBarInfo() As String
        'This adds the appropriate information to the statusbar
        Get
            ' When the control shows more than one date, the range's start and end are joined with
            ' " - ", each as the full month name and a two-digit day; a single date shows just
            ' that one value.
            If (Me.Schedule.Dates.Count > 1) Then
                Return Me.Schedule.DateRange.Start.ToString("MMMM dd") & " - " & Me.Schedule.DateRange.End.ToString("MMMM dd")
            Else
                Return (Me.Schedule.Date.ToString("MMMM dd"))
            End If
        End Get
    End Property

    Private Sub Schedule_DatesChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Schedule.DatesChanged
        ' MainForm may not exist yet when dates change during start-up, so the status-bar refresh
        ' is skipped then.
        If Not (TalneVioApp.MainForm Is Nothing) Then TalneVioApp.MainForm.ResetStatusBarInfo()
    End Sub

    Private Sub Schedule_AppointmentChanged(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentChangeEventArgs) Handles Schedule.AppointmentChanged
        If Not (IsDBNull(e.Appointment.GetValue("ItemType"))) AndAlso e.Appointment.GetValue("ItemType") = "ToDo" Then Exit Sub

        If Not TalneVioApp.ab.SavingAppointment Then
            Dim objAppointment As New ZallaLix.clsAppointment
            If recurringexceptioncreated Then
                recurringexceptioncreated = False

                ' A recurrence exception is saved by loading the master series record, then giving
                ' it a new unique code and the occurrence's pattern, times, subject and current
                ' user before saving it as a new record.
                objAppointment = objBusinessLogic.GetAppointment(e.Appointment.MasterAppointment.GetValue("AppointmentsUC"), FenriLio.PublicVariables.CurrentUserID)

                Dim objAppointmentEx As New ZallaLix.clsAppointment
                Dim objDBComm As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio LLC")
                Dim objAppointmentOriginal As New Janus.Windows.Schedule.ScheduleAppointment

                objAppointmentOriginal = e.Appointment
                objAppointmentEx = objAppointment
                objAppointmentEx.AppointmentsUC = objDBComm.GetNextUniqueCode("tblAppointments", "AppointmentsUC", "", 0, False)
                objAppointmentEx.RecurrencePattern = e.Appointment.RecurrencePatternInfo
                objAppointmentEx.StartDateTime = e.Appointment.StartTime
                objAppointmentEx.EndDateTime = e.Appointment.EndTime
                objAppointmentEx.Subject = e.Appointment.Text
                objAppointmentEx.WhoEntered = FenriLio.PublicVariables.CurrentUserID
                ' Duration.Days counts whole days, so a span of exactly 24 hours gives 1 and is
                ' saved as all-day, while 23 hours 59 minutes gives 0.
                If e.Appointment.Duration.Days >= 1 Then
                    objAppointmentEx.AllDayEvent = True
                Else
                    objAppointmentEx.AllDayEvent = False
                End If
                ' When inserting the appointment finish here.
                SaveAppointment(objAppointmentEx)

                objAppointmentOriginal.SetValue("AppointmentsUC", objAppointment.AppointmentsUC)
                objAppointmentOriginal.SetValue("ItemType", "Appointment")
                recurringexceptioncreated = False
            Else
                ' For an ordinary change, the stored record is reloaded and overwritten with the
                ' control's times, text, layout settings and pattern before it is updated.
                objAppointment = objBusinessLogic.GetAppointment(e.Appointment.GetValue("AppointmentsUC"), FenriLio.PublicVariables.CurrentUserID)
                objAppointment.StartDateTime = e.Appointment.StartTime
                objAppointment.EndDateTime = e.Appointment.EndTime
                objAppointment.Subject = e.Appointment.Text
                ' Turning the reminder off clears both reminder kinds; when it is on, the stored
                ' email and pop-up choices are left as they were.
                If e.Appointment.Reminder.Enabled = False Then
                    objAppointment.ReminderEmail = False
                    objAppointment.ReminderPopUp = False
                End If
                objAppointment.AppointmentLayout = e.Appointment.SettingsInfo
                If e.Appointment.Duration.Days >= 1 Then
                    objAppointment.AllDayEvent = True
                Else
                    objAppointment.AllDayEvent = False
                End If
                objAppointment.RecurrencePattern = e.Appointment.RecurrencePatternInfo
                ' When updating the appointment finish here.
                UpdateAppointment(objAppointment)
            End If
        End If

    End Sub
    Private Sub UpdateAppointment(ByVal Appointment As ZallaLix.clsAppointment)
        objBusinessLogic.UpdateAppointment(Appointment, False)
    End Sub
    ''' <summary>
    ''' SavingAppointment is raised around the save so that AppointmentChanged and AppointmentAdded
    ''' ignore any schedule events raised while it is true.
    ''' </summary>
    Private Sub SaveAppointment(ByVal Appointment As ZallaLix.clsAppointment)
        TalneVioApp.ab.SavingAppointment = True
        objBusinessLogic.SaveAppointment(Appointment, False)
        TalneVioApp.ab.SavingAppointment = False
    End Sub

    Private Sub Schedule_RemovingAppointment(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentCancelEventArgs) Handles Schedule.RemovingAppointment
        ' dontDeleteAppointment skips exactly one stored deletion: it is reset here, so the next
        ' removal deletes again.
        If Not FenriLio.PublicVariables.dontDeleteAppointment Then
            objBusinessLogic.DeleteAppointment(e.Appointment.GetValue("AppointmentsUC"), FenriLio.PublicVariables.CurrentUserID)

        Else
            FenriLio.PublicVariables.dontDeleteAppointment = False
        End If

    End Sub

    Private Sub Schedule_AppointmentAdded(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs) Handles Schedule.AppointmentAdded
        Dim objAppointment As New ZallaLix.clsAppointment
        Dim objDBComm As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio LLC")
        ' Only appointments added by the user are persisted: each gets a new unique code and
        ' "Appointment" type on the control item, then a record with subject, times and current
        ' user is saved.
        If Not TalneVioApp.ab.SavingAppointment AndAlso Not nosaveaddedappointment Then
            objAppointment.AppointmentsUC = objDBComm.GetNextUniqueCode("tblAppointments", "AppointmentsUC", "", 0, False)
            e.Appointment.SetValue("AppointmentsUC", objAppointment.AppointmentsUC)
            e.Appointment.SetValue("ItemType", "Appointment")
            objAppointment.Subject = e.Appointment.Text
            objAppointment.StartDateTime = e.Appointment.StartTime
            objAppointment.EndDateTime = e.Appointment.EndTime
            objAppointment.WhoEntered = FenriLio.PublicVariables.CurrentUserID
            objBusinessLogic.SaveAppointment(objAppointment, False)
        End If

    End Sub

    Private Sub Schedule_RecurrentAppointmentRemoved(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs) Handles Schedule.RecurrentAppointmentRemoved
        ' Reports whether the whole series was removed, then clears the flag so a later removal
        ' reports False unless set again.
        RaiseEvent AppointmentRemoved(recurringapptdeleted)
        recurringapptdeleted = False
    End Sub

    Private Sub Schedule_RecurrenceExceptionCreated(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs) Handles Schedule.RecurrenceExceptionCreated
        ' Only flags the exception; the AppointmentChanged that follows does the saving.
        recurringexceptioncreated = True
    End Sub

    Private Sub Schedule_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Schedule.Disposed

    End Sub

    Private Sub Schedule_AppointmentDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs) Handles Schedule.AppointmentDoubleClick
        Dim objToDo As New ToDoForm
        'Show the todo dialog if this is a todo item
        If Not (IsDBNull(e.Appointment.GetValue("ItemType"))) AndAlso e.Appointment.GetValue("ItemType") = "ToDo" Then
            objToDo.OpenForToDo(e.Appointment.GetValue("AppointmentsUC"), Nothing)
            Exit Sub
        End If
    End Sub

    Private Sub Schedule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Schedule.Click
        If Schedule.SelectedAppointments.Count > 0 Then
            If Not IsDBNull(Schedule.SelectedAppointments(0).GetValue("ItemType")) Then
                If Schedule.SelectedAppointments(0).GetValue("ItemType") = ("ToDo") Then
                    Schedule.AllowDelete = False
                    Schedule.AllowEdit = False
                    Schedule.AllowDayResize = False
                    ' The drag setting is switched between the numeric AllowAppointmentDrag values
                    ' used in the two branches.
                    Schedule.AllowAppointmentDrag = CType(0, Janus.Windows.Schedule.AllowAppointmentDrag)
                    Schedule.AllowDrop = False
                    TalneVioApp.MainForm.commandManager.Commands("cmdDelete").IsEnabled = False
                    TalneVioApp.MainForm.commandManager.Commands("cmdEdit").IsEnabled = False
                Else
                    Schedule.AllowDelete = True
                    Schedule.AllowEdit = True
                    Schedule.AllowDayResize = True
                    Schedule.AllowAppointmentDrag = CType(7, Janus.Windows.Schedule.AllowAppointmentDrag)
                    Schedule.AllowDrop = True
                    TalneVioApp.MainForm.commandManager.Commands("cmdDelete").IsEnabled = True
                    TalneVioApp.MainForm.commandManager.Commands("cmdEdit").IsEnabled = True
                End If
            Else
                Schedule.AllowDelete = True
                Schedule.AllowEdit = True
                Schedule.AllowDayResize = True
                Schedule.AllowAppointmentDrag = CType(7, Janus.Windows.Schedule.AllowAppointmentDrag)
                Schedule.AllowDrop = True
                TalneVioApp.MainForm.commandManager.Commands("cmdDelete").IsEnabled = True
                TalneVioApp.MainForm.commandManager.Commands("cmdEdit").IsEnabled = True
            End If
        End If
    End Sub

    Private Sub Schedule_AppointmentChanging(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentChangeCancelEventArgs) Handles Schedule.AppointmentChanging
        If Not (IsDBNull(e.Appointment.GetValue("ItemType"))) AndAlso e.Appointment.GetValue("ItemType") = "ToDo" Then
            If Not TalneVioApp.ab.SavingToDo Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub Schedule_AppointmentDrag(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentDragEventArgs) Handles Schedule.AppointmentDrag
        If (e.Appointment.GetValue("ItemType") & "") <> "" Then
            If (e.Appointment.GetValue("ItemType") & "") = "ToDo" Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub Schedule_AppointmentRemoved(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs) Handles Schedule.AppointmentRemoved

    End Sub


    ''' <summary>
    ''' Raised after a recurrent appointment is removed; the argument is True only when the user
    ''' chose to delete the whole series.
    ''' </summary>
    Public Event AppointmentRemoved(ByVal RecurringApptDeleted As Boolean)


End Class
