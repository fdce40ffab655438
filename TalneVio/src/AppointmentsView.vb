' A calendar view that loads appointments and to-do reminders into one table, shows them on the
' schedule, and opens appointment windows for new or existing items. Reload runs one of two UNION
' ALL queries, chosen by the software level, into tblCalendarItems and then binds the schedule to
' that table again. OnFolderViewChanged calls Reload, then loads categories, builds owners from
' the loaded rows, adds the to-do format condition and saves the layout. Each view change updates
' the checked command and saves the layout as a Base64 string in the config dataset, which
' LoadSettings reads back. Double-clicks on empty time create appointments through
' CreateNewAppointment, and double-clicks on appointments go to Edit.
Option Strict Off
Option Explicit On

Imports ZallaLix
Imports System.Data.SqlClient
Imports Janus.Windows.Schedule
Imports System.IO
Imports FenriLio.PublicVariables
Public Class AppointmentsView
    Inherits ScheduleView

#Region " Windows Form Designer generated code "

    Private EmployeeAdapter As New SqlClient.SqlDataAdapter
    Private AppointmentsAdapter As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Reused on every OnFolderViewChanged: its select command is replaced before each Fill.
    ''' </summary>
    Private CategoryAdapter As New SqlClient.SqlDataAdapter

    Private isRecurringAppointment As Boolean

    Private WithEvents mReminderForm As ReminderForm

    ''' <summary>
    ''' After designer setup the schedule is moved to today, so the view first opens on the current
    ''' day.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Set the schedule to the current date
        Schedule.Date = Today()

    End Sub

#End Region

    ''' <summary>
    ''' Keys not listed here fall through with no effect.
    ''' </summary>
    Private Sub commandManager_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles commandManager.CommandClick
        Dim CommandKey As String

        CommandKey = e.Command.Key

        Select Case CommandKey
            Case "cmdToday"
                Me.Schedule.Date = Today()
            Case "cmdDayView"
                Me.Schedule.View = Janus.Windows.Schedule.ScheduleView.Day
            Case "cmdWorkWeek"
                Me.Schedule.View = Janus.Windows.Schedule.ScheduleView.WorkWeek
            Case "cmdWeek"
                Me.Schedule.View = Janus.Windows.Schedule.ScheduleView.Week
            Case "cmdMonth"
                Me.Schedule.View = Janus.Windows.Schedule.ScheduleView.Month
            Case "cmdPageSetup"
                'This sets it up for the print
                Call ShowPageSetup()
        End Select
    End Sub

    ''' <summary>
    ''' Only one command ends up checked, because View holds a single value. Saving here stores the
    ''' chosen view in the layout settings.
    ''' </summary>
    Private Sub Schedule_ViewChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Schedule.ViewChanged
        commandManager.Commands.Item("cmdDayView").IsChecked = (Schedule.View = Janus.Windows.Schedule.ScheduleView.Day)
        commandManager.Commands.Item("cmdWorkWeek").IsChecked = (Schedule.View = Janus.Windows.Schedule.ScheduleView.WorkWeek)
        commandManager.Commands.Item("cmdWeek").IsChecked = (Schedule.View = Janus.Windows.Schedule.ScheduleView.Week)
        commandManager.Commands.Item("cmdMonth").IsChecked = (Schedule.View = Janus.Windows.Schedule.ScheduleView.Month)
        SaveSettings()

    End Sub

    ''' <summary>
    ''' The dialog gets the form's own print document, so settings chosen there apply to that
    ''' document. The dialog is modal.
    ''' </summary>
    Private Sub ShowPageSetup()
        Dim PageForm As New PageSetup
        With PageForm
            .schedulePrintDocument = printDocument
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' When Edit is False, appointmentID stays 0. Only forms opened for editing are registered
    ''' through AddToArray, so CheckIfOpen can find an edited appointment's window later. When
    ''' CheckIfOpen returns True, the code restores, raises and shows appointmentForm, so it relies
    ''' on that call to supply the form.
    ''' </summary>
    Public Sub CreateNewAppointment(ByVal appDate As Date, ByVal duration As TimeSpan, ByVal appointment As ScheduleAppointment, ByVal RecAppointment As Boolean, Optional ByVal Edit As Boolean = False)
        Me.Cursor = Cursors.WaitCursor

        Dim appointmentID As Integer
        ' When Edit is True, appointment must not be Nothing, since its AppointmentsUC value is
        ' read here.
        If Edit Then appointmentID = appointment.GetValue("AppointmentsUC")
        'Call perm procedure
        Dim appointmentForm As AppointmentsForm
        If TalneVio.TalneVioApp.MainForm.CheckIfOpen(appointmentID, appointmentForm, "AppointmentsForm") Then
            If appointmentForm.WindowState = FormWindowState.Minimized Then
                appointmentForm.WindowState = FormWindowState.Normal
            End If
            appointmentForm.BringToFront()
            appointmentForm.Show()
        Else
            appointmentForm = New AppointmentsForm
            Call appointmentForm.CreateAppointmentForm(Schedule, appDate, duration, appointment, RecAppointment, False)
            If Edit Then
                TalneVio.TalneVioApp.MainForm.AddToArray(appointmentForm)
            End If

        End If
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Open (and a double-click on an appointment) shows the selected appointment in its window, by its
    ''' code: an occurrence opens its series.
    ''' </summary>
    Public Overrides Sub Edit()
        ' If no item is selected, the cast gives Nothing and the method returns without opening
        ' anything.
        Dim appointment As ScheduleAppointment = CType(CurrentItem, ScheduleAppointment)
        If appointment Is Nothing Then Exit Sub
        ' The code value must be numeric; CInt fails on DBNull.
        AppointmentsForm.OpenExistingAppointment(CInt(appointment.GetValue("AppointmentsUC")))
    End Sub

    Private Sub Schedule_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Schedule.DoubleClick
        Dim oldDate As Date
        Dim oldTime, duration As TimeSpan

        ' The new item starts at the date plus the time of day reported by the schedule, and it
        ' lasts one MinuteInterval: for example, an interval of 30 gives a 30-minute appointment.
        oldDate = Schedule.GetDateAt()
        oldTime = Schedule.GetTimeAt()
        duration = New TimeSpan(0, Schedule.MinuteInterval, 0)

        Call CreateNewAppointment(oldDate.Add(oldTime), duration, Nothing, True)
    End Sub

    Private Sub Schedule_AppointmentDoubleClick(ByVal sender As Object, ByVal e As AppointmentEventArgs) Handles Schedule.AppointmentDoubleClick
        If IsDBNull(e.Appointment.GetValue("ItemType")) Then Exit Sub
        If e.Appointment.GetValue("ItemType") <> "ToDo" Then
            Call Edit()
        End If


    End Sub


    ''' <summary>
    ''' Starts a new 30-minute appointment at the current half hour, rounded down: at 10:47 it
    ''' starts at 10:30, and at 10:12 it starts at 10:00. Seconds are dropped.
    ''' </summary>
    Public Sub AddNew()
        Dim oldDate As Date
        Dim oldTime, duration As TimeSpan

        'Set the date and time for the new appointment
        oldDate = Date.Now

        oldTime = oldDate.TimeOfDay
        If oldTime.Minutes >= 30 Then
            oldDate = New DateTime(oldDate.Year, oldDate.Month, oldDate.Day, oldDate.Hour, 30, 0)
        Else
            oldDate = New DateTime(oldDate.Year, oldDate.Month, oldDate.Day, oldDate.Hour, 0, 0)
        End If

        oldTime = New TimeSpan(0, 30, 0)
        duration = oldTime
        'Set the duration for the new appointment


        Call CreateNewAppointment(oldDate, duration, Nothing, True)
    End Sub

    Protected Overrides Sub OnFolderViewChanged()
        Dim con As New SqlClient.SqlConnection
        Dim Catcmd As SqlClient.SqlCommand
        Dim DA As New SYSATRABase("TalneVio LLC", "TalneVio")
        ' Remembers whether the progress bar was already showing, so the method hides it at the
        ' end only if it showed the bar itself.
        Dim ShowProgressBar As Boolean = TalneVioApp.MainForm.ProgressBarIsOn

        If Not ShowProgressBar Then TalneVioApp.MainForm.ShowProgressBar(100)
        ' Reload(False) refills tblCalendarItems first. FillOwners below depends on those rows.
        Reload(False)
        'Load all Categories
        TalneVioApp.MainForm.UpdateProgressBar(15)
        con = DA.GetConnection
        Catcmd = New SqlClient.SqlCommand("SELECT AppointmentCategoryUC, CategoryName, Description FROM tblAppointmentCategories", con)
        CategoryAdapter.SelectCommand = Catcmd
        ' SqlDataAdapter.Fill opens a closed connection for the query and closes it again
        ' afterward.
        CategoryAdapter.Fill(Me.TalneVioDataSet1.tblAppointmentCategories)

        ' Runs after Reload, so the owners match the rows that were just loaded.
        FillOwners()

        TalneVioApp.MainForm.UpdateProgressBar(15)
        Call CreateFormatConditions()
        Call SaveSettings()

        If Not ShowProgressBar Then TalneVioApp.MainForm.HideProgressBar()
    End Sub
    ''' <summary>
    ''' The schedule shows the items of the owners it holds (its OwnerMember is UserId): one owner
    ''' for each owner value the loaded calendar items carry.
    ''' </summary>
    Private Sub FillOwners()
        ' The list remembers values already added, so each owner is added once. Both queries in
        ' Reload set UserID to the constant 'Company', so those rows give exactly one owner.
        Dim ownerValues As New List(Of String)
        Schedule.Owners.Clear()
        For Each row As DataRow In Me.TalneVioDataSet1.tblCalendarItems.Rows
            ' Deleted rows are skipped, because reading current values from a deleted DataRow
            ' throws.
            If row.RowState = DataRowState.Deleted OrElse IsDBNull(row("UserID")) Then Continue For
            Dim ownerValue As String = CStr(row("UserID"))
            If Not ownerValues.Contains(ownerValue) Then
                ownerValues.Add(ownerValue)
                Schedule.Owners.Add(ownerValue, ownerValue)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws to-do reminder rows with a light yellow background, black text, a red border and image
    ''' 6 of the schedule's image list.
    ''' </summary>
    Private Sub CreateFormatConditions()
        Dim parentField As ScheduleField = Schedule.Fields("ItemType")

        Dim style As New ScheduleFormatStyle()
        style.ForeColor = Color.FromArgb(246, 236, 214)

        Dim condition1 As ScheduleFormatCondition = New ScheduleFormatCondition(parentField, Janus.Windows.Schedule.ConditionOperator.Equal, "ToDo")
        condition1.ImageIndex2 = 6
        condition1.FormatStyle = style
        condition1.FormatStyle.BackColor = Color.FromArgb(255, 255, 192)
        condition1.FormatStyle.ForeColor = Color.FromKnownColor(KnownColor.Black)
        condition1.BorderColor = Color.Red
        Me.Schedule.FormatConditions.Add(condition1)

    End Sub
    Private Sub CreateFilterConditions()
        Dim parentField As ScheduleField = Schedule.Fields("ItemType")

        ' Create a ScheduleFilterCondition object.
        Dim condition As ScheduleFilterCondition = New ScheduleFilterCondition()
        condition.Field = parentField
        condition.ConditionOperator = Janus.Windows.Schedule.ConditionOperator.NotEqual
        condition.Value1 = "ToDo"

        Me.Schedule.FilterCondition = condition
    End Sub
    Private Sub AppointmentsView_AppointmentRemoved(ByVal RecurringApptDeleted As Boolean) Handles Me.AppointmentRemoved
        If RecurringApptDeleted Then
            Dim objBLAppointment As New SRBusinessLogic.SRBLAppointment
            ' GetChanges returns a separate table that holds only the deleted rows, or Nothing
            ' when there are none.
            Dim appChangeTable As DataTable = Me.TalneVioDataSet1.tblCalendarItems.GetChanges(DataRowState.Deleted)

            'For recurring appts later than today, SR is making a chage to the deleted rows and the computer is auditting these changes
            'so we have to reject the row changes to stop the audit
            'then we need to delete from the DB, and then accept the deletes back in the table cache

            If Not appChangeTable Is Nothing Then
                ' Rejecting the changes in the copy brings the deleted rows back to a readable
                ' state, so their AppointmentsUC values can be read below. Fields of a row still
                ' marked Deleted can't be read this way.
                appChangeTable.RejectChanges()

                For i As Integer = 0 To appChangeTable.Rows.Count - 1
                    'SR is adding recurring instances that have changes to the deleted grid, there is not an AppointmentUC number for these recurring instances thus the IF STATEMENT
                    If Val(appChangeTable.Rows.Item(i)("AppointmentsUC") & "") <> 0 Then
                        objBLAppointment.DeleteAppointment(CInt(Val(appChangeTable.Rows.Item(i)("AppointmentsUC") & "")), CurrentUserID)
                    End If

                Next
                ' Accepting on the real table clears the deletions from the cache, so they are no
                ' longer pending changes.
                Me.TalneVioDataSet1.tblCalendarItems.AcceptChanges()
            End If
            objBLAppointment = Nothing
        Else
            ' A non-recurring removal only needs the cached deletion to be accepted.
            Me.TalneVioDataSet1.tblCalendarItems.AcceptChanges()
        End If


    End Sub

    Public Overrides Sub SaveSettings()
        ' Settings rows are keyed by the view's full type name. A missing row is created with an
        ' empty layout before the new layout is written.
        Dim Settings As ConfigDataSet.ContentViewSettingsRow = TalneVioApp.ConfigDataSet.ContentViewSettings.FindByViewName(Me.GetType.FullName)
        If Settings Is Nothing Then
            Settings = TalneVioApp.ConfigDataSet.ContentViewSettings.AddContentViewSettingsRow(Me.GetType.FullName, "")
        End If
        Settings.BeginEdit()

        Dim s As New MemoryStream
        Schedule.SaveLayoutFile(s)
        ' The layout is stored as Base64 text in the config dataset; this method does not write it
        ' to disk.
        Settings.Layout = Convert.ToBase64String(s.ToArray)
        s.Close()
        Settings.EndEdit()


    End Sub

    Public Overrides Sub LoadSettings()
        ' Returns without loading when settings reading is off or the main form reports a layout
        ' change. A null or empty stored layout leaves the current layout as it is.
        If Not TalneVioApp.ReadSettingsFromDS Then Return
        If TalneVioApp.MainForm.DidLayoutChange("TalneVio.AppointmentsView") Then Return

        Dim Settings As ConfigDataSet.ContentViewSettingsRow = TalneVioApp.ConfigDataSet.ContentViewSettings.FindByViewName(Me.GetType.FullName)
        If Settings IsNot Nothing Then
            If Not Settings.IsLayoutNull AndAlso Settings.Layout.Length > 0 Then
                Dim s As New MemoryStream(Convert.FromBase64String(Settings.Layout))
                Schedule.LoadLayoutFile(s)
                s.Close()
            End If
        End If

    End Sub
    Public Sub Reload(Optional ByVal GetReminders As Boolean = True)
        Dim appConn As New SqlClient.SqlConnection
        Dim appAdapter As New SqlClient.SqlDataAdapter
        Dim DA As New SYSATRABase("TalneVio LLC", "TalneVio")
        Dim GetReminder As Boolean = False

        ' When the reminder window holds rows, the method leaves without reloading, so the
        ' calendar data stays as it is while reminders are listed.
        If Not ReminderForm Is Nothing Then
            If ReminderForm.GridEX1.RowCount > 0 Then
                Exit Sub
            End If
        End If
        TalneVio.TalneVioApp.ab.ReadyToGetReminders = True

        appConn = DA.GetConnection
        Dim strSQL As String
        ' Above level 1, the query returns only items linked to the current user through the
        ' related-user tables, and reminder times and layouts come from that link. Otherwise it
        ' returns every item that is not deleted, joined to the user who entered it. In both
        ' queries a to-do row runs from its reminder time to ten minutes later, so a reminder at
        ' 14:00 gives 14:00 to 14:10. Both queries include only to-dos with an email or popup
        ' reminder.
        If ZallaLix.clsSYSATRAGlobal.SoftwareLevel > 1 Then
            strSQL = "SELECT 'Appointment' as ItemType, NULL AS DueDate, tblAppointments.AppointmentsUC as AppointmentsUC, tblAppointments.PriorityUC_FK as PriorityUC_FK, " & _
                "tblAppointments.StartDateTime, tblAppointments.EndDateTime, tblAppointments.AllDayEvent, tblAppointments.Subject, tblAppointments.Notes, " & _
                "tblAppointments.Completed, ARU.ReminderPopup, ARU.ReminderEmail, tblAppointments.WhoEntered, tblAppointments.WhoModified, tblAppointments.DateTimeEntered, " & _
                "tblAppointments.DateTimeModified, tblAppointments.Private, tblAppointments.RecurrencePattern, ARU.AppointmentLayout, tblAppointments.AppointmentCategoryUC_FK, tblAppointments.WhoEntered as OldUserID, 'Company' as UserID  " & _
                "FROM tblAppointments INNER JOIN tblAppointmentRelatedUsers ARU ON tblAppointments.AppointmentsUC = ARU.AppointmentUC_FK  WHERE " & _
                "tblAppointments.Deleted = 0 and ARU.UserID_FK = @UserID " & _
                "UNION ALL  " & _
                "SELECT 'ToDo' as ItemType, tblToDoItems.DueDateTime as DueDate, tblToDoItems.ToDoItemUC as AppointmentsUC, tblToDoItems.PriorityUC_FK as PriorityUC_FK, " & _
                "TRU.ToDoItemReminderDateTime as StartDateTime, dateadd(mi, 10, TRU.ToDoItemReminderDateTime) as EndDateTime, " & _
                "'' as AllDayEvent, 'To Do Reminder: ' + tblToDoItems.Subject as Subject, tblToDoItems.Notes as Notes, tblToDoItems.Completed as Completed, " & _
                "TRU.ToDoItemReminderPopUp as ReminderPopUp, TRU.ToDoItemReminderEmail as ReminderEmail, tblToDoItems.WhoEntered as WhoEntered, " & _
                "tblToDoItems.WhoModified as WhoModified, tblToDoItems.DateTimeEntered as DateTimeEntered, tblToDoItems.DateTimeModified as DateTimeModified, tblToDoItems.Private as Private, " & _
                "'' as RecurrencePattern, TRU.ToDoLayout as AppointmentLayout, tblToDoItems.AppointmentCategoryUC_FK as AppointmentCategoryUC_FK, tblToDoItems.WhoEntered as oldUserID, 'Company' as UserID  " & _
                "FROM tblToDoItems INNER JOIN tblToDoItemRelatedUsers TRU ON tblToDoITems.ToDoItemUC = TRU.ToDoItemUC_FK  WHERE " & _
                "tblToDoItems.Deleted = 0 AND TRU.UserID_FK = @UserID AND" & _
                "(tblToDoItems.ReminderEmail = 1 OR tblToDoItems.ReminderPopUp = 1)  AND not TRU.ToDoItemReminderDateTime is null"
        Else
            strSQL = "SELECT 'Appointment' as ItemType, NULL AS DueDate, tblAppointments.AppointmentsUC as AppointmentsUC, tblAppointments.PriorityUC_FK as PriorityUC_FK, " & _
           "tblAppointments.StartDateTime, tblAppointments.EndDateTime, tblAppointments.AllDayEvent, tblAppointments.Subject, tblAppointments.Notes, " & _
           "tblAppointments.Completed, tblAppointments.ReminderPopup, tblAppointments.ReminderEmail, tblAppointments.WhoEntered, tblAppointments.WhoModified, tblAppointments.DateTimeEntered, " & _
           "tblAppointments.DateTimeModified, tblAppointments.Private, tblAppointments.RecurrencePattern, tblAppointments.AppointmentLayout, tblAppointments.AppointmentCategoryUC_FK, tblUserSecurity.UserID as OldUserID, 'Company' as UserID FROM tblAppointments INNER JOIN tblUserSecurity ON tblAppointments.WhoEntered = tblUserSecurity.UserID" & _
           " WHERE tblAppointments.Deleted = 0 " & _
           " UNION ALL  " & _
           "SELECT 'ToDo' as ItemType, tblToDoItems.DueDateTime as DueDate, tblToDoItems.ToDoItemUC as AppointmentsUC, tblToDoItems.PriorityUC_FK as PriorityUC_FK, " & _
           "tblToDoItems.ReminderDateTime as StartDateTime, dateadd(mi, 10, tblToDoItems.ReminderDateTime) as EndDateTime, " & _
           "'' as AllDayEvent, 'To Do Reminder: ' + tblToDoItems.Subject as Subject, tblToDoItems.Notes as Notes, tblToDoItems.Completed as Completed, " & _
           "tblToDoItems.ReminderPopUp as ReminderPopUp, tblToDoItems.ReminderEmail as ReminderEmail, tblToDoItems.WhoEntered as WhoEntered, " & _
           "tblToDoItems.WhoModified as WhoModified, tblToDoItems.DateTimeEntered as DateTimeEntered, tblToDoItems.DateTimeModified as DateTimeModified, tblToDoItems.Private as Private, " & _
           "'' as RecurrencePattern, tblToDoItems.ToDoLayout as AppointmentLayout, tblToDoItems.AppointmentCategoryUC_FK as AppointmentCategoryUC_FK, tblUserSecurity.UserID as oldUserID, 'Company' as UserID FROM tblToDoItems INNER JOIN tblUserSecurity ON tblToDoITems.WhoEntered = tblUserSecurity.UserID" & _
           " WHERE tblToDoItems.Deleted = 0 AND (tblToDoItems.ReminderEmail = 1 OR tblToDoItems.ReminderPopUp = 1) "
        End If
        ' The schedule is detached before the table is cleared and refilled, and Refetch shows the
        ' empty state while the new query runs.
        Schedule.DataSource = Nothing
        Schedule.DataMember = Nothing

        TalneVioDataSet1.tblCalendarItems.Clear()
        Schedule.Refetch()
        Dim aptCommand As New SqlClient.SqlCommand(strSQL, appConn)
        ' Joining with "" passes an empty string when CurrentUserID is Nothing. Only the
        ' higher-level query uses @UserID.
        aptCommand.Parameters.AddWithValue("@UserID", FenriLio.PublicVariables.CurrentUserID & "")
        appAdapter.SelectCommand = aptCommand
        Schedule.Date = Date.Today

        ' The flag is False during Fill. With GetReminders True, it is set back before Refetch;
        ' otherwise it is set only after Refetch, so the refetch runs while the flag is still
        ' False.
        TalneVio.TalneVioApp.ab.ReadyToGetReminders = False
        appAdapter.Fill(TalneVioDataSet1.tblCalendarItems)

        Schedule.DataSource = TalneVioDataSet1
        Schedule.DataMember = "tblCalendarItems"
        If GetReminders Then
            TalneVio.TalneVioApp.ab.ReadyToGetReminders = True
            Schedule.Refetch()
        Else
            Schedule.Refetch()
            TalneVio.TalneVioApp.ab.ReadyToGetReminders = True
        End If

    End Sub

End Class
