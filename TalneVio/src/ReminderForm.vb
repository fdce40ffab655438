Imports Janus.Windows.Schedule

''' <summary>
''' The calendar's reminder window: lists the appointments and to-do items whose reminders have
''' come due, and dismisses or snoozes them. The schedule view opens it on the first reminder and
''' adds later reminders to it while it stays open.
''' </summary>
Public Class ReminderForm

    ''' <summary>
    ''' The rows behind GridEX1. Hidden holds the position of the item in mAppointments.
    ''' </summary>
    Private dtReminders As New DataTable
    Private mAppointments As New ArrayList
    Private mSchedule As Janus.Windows.Schedule.Schedule

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        dtReminders.Columns.Add("Hidden", GetType(Integer))
        dtReminders.Columns.Add("Subject", GetType(String))
        dtReminders.Columns.Add("Start", GetType(Date))
        dtReminders.Columns.Add("Due In", GetType(String))
    End Sub

    ''' <summary>
    ''' Shows the window over the schedule's form with the first item due.
    ''' </summary>
    Public Sub ShowReminderForm(ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal Appointment As ScheduleAppointment)
        mSchedule = Schedule
        PopulateSnoozeTime()
        AddItem(Appointment)
        If Not mSchedule Is Nothing AndAlso Not mSchedule.FindForm Is Nothing Then
            Me.Owner = mSchedule.FindForm
        End If
        Me.Show()
    End Sub

    ''' <summary>
    ''' Adds an item whose reminder has come due. An item already listed is not added twice.
    ''' </summary>
    Public Sub AddItem(ByVal Appointment As ScheduleAppointment)
        If Appointment Is Nothing OrElse mAppointments.Contains(Appointment) Then Exit Sub
        mAppointments.Add(Appointment)
        dtReminders.Rows.Add(New Object() {mAppointments.Count - 1, Appointment.Text, Appointment.StartTime, GetDueInText(Appointment.StartTime)})
        LoadGrid()
    End Sub

    ''' <summary>
    ''' How long until the start, or how long it is overdue: "5 minutes", "2 hours overdue".
    ''' </summary>
    Private Function GetDueInText(ByVal startTime As Date) As String
        Dim span As TimeSpan = startTime - Now
        Dim overdue As Boolean = span.Ticks < 0
        If overdue Then span = span.Negate
        Dim text As String
        If span.TotalDays >= 1 Then
            text = Int(span.TotalDays) & IIf(Int(span.TotalDays) = 1, " day", " days")
        ElseIf span.TotalHours >= 1 Then
            text = Int(span.TotalHours) & IIf(Int(span.TotalHours) = 1, " hour", " hours")
        ElseIf span.TotalMinutes >= 1 Then
            text = Int(span.TotalMinutes) & IIf(Int(span.TotalMinutes) = 1, " minute", " minutes")
        Else
            Return "Now"
        End If
        If overdue Then text = text & " overdue"
        Return text
    End Function

    Private Sub LoadGrid()
        [Global].Functions.GridEx.FillGridExWithDataTable(GridEX1, dtReminders, True, False, False, False, False, True)
        GridEX1.RootTable.Columns("Start").FormatString = "g"
        If GridEX1.RowCount > 0 Then GridEX1.Row = GridEX1.RowCount - 1
        lblTitle.Text = GridEX1.RowCount & IIf(GridEX1.RowCount = 1, " Reminder", " Reminders")
    End Sub

    ''' <summary>
    ''' Each value is the snooze length in minutes.
    ''' </summary>
    Private Sub PopulateSnoozeTime()
        cmbSnoozeTime.Items.Clear()
        cmbSnoozeTime.Items.Add("5 minutes", 5)
        cmbSnoozeTime.Items.Add("10 minutes", 10)
        cmbSnoozeTime.Items.Add("15 minutes", 15)
        cmbSnoozeTime.Items.Add("30 minutes", 30)
        cmbSnoozeTime.Items.Add("1 hour", 60)
        cmbSnoozeTime.Items.Add("2 hours", 120)
        cmbSnoozeTime.Items.Add("4 hours", 240)
        cmbSnoozeTime.Items.Add("8 hours", 480)
        cmbSnoozeTime.Items.Add("1 day", 1440)
        cmbSnoozeTime.Items.Add("2 days", 2880)
        cmbSnoozeTime.Items.Add("4 days", 5760)
        cmbSnoozeTime.Items.Add("1 week", 10080)
        cmbSnoozeTime.SelectedIndex = 0
    End Sub

    Private Function SelectedAppointment(ByRef rowIndex As Integer) As ScheduleAppointment
        rowIndex = -1
        Dim row As Janus.Windows.GridEX.GridEXRow = GridEX1.GetRow()
        If row Is Nothing OrElse row.DataRow Is Nothing Then Return Nothing
        Dim dr As DataRow = CType(row.DataRow, DataRowView).Row
        rowIndex = dtReminders.Rows.IndexOf(dr)
        Return CType(mAppointments(CInt(dr("Hidden"))), ScheduleAppointment)
    End Function

    ''' <summary>
    ''' Turning the reminder off raises the schedule's change event, which saves an appointment
    ''' with its reminder cleared. That handler passes over to-do items, so a to-do's layout is
    ''' saved here with both its reminders switched off.
    ''' </summary>
    Private Sub Dismiss(ByVal appointment As ScheduleAppointment)
        appointment.Reminder.Enabled = False
        If Not IsDBNull(appointment.GetValue("ItemType")) AndAlso appointment.GetValue("ItemType") = "ToDo" Then
            Call (New SRBusinessLogic.SRBLToDos).UpdateTodo(CInt(appointment.GetValue("AppointmentsUC")), appointment.SettingsInfo, True, FenriLio.PublicVariables.CurrentUserID)
        End If
    End Sub

    ''' <summary>
    ''' The reminder fires again once the chosen interval has passed.
    ''' </summary>
    Private Sub Snooze(ByVal appointment As ScheduleAppointment)
        Dim minutes As Integer = 5
        If Not cmbSnoozeTime.SelectedItem Is Nothing Then minutes = CInt(cmbSnoozeTime.SelectedItem.Value)
        appointment.Reminder.SnoozedInterval = TimeSpan.FromMinutes(minutes)
        appointment.Reminder.Snooze()
    End Sub

    ''' <summary>
    ''' Takes the handled row out of the list; the window closes with the last one.
    ''' </summary>
    Private Sub RemoveRow(ByVal rowIndex As Integer)
        dtReminders.Rows.RemoveAt(rowIndex)
        If dtReminders.Rows.Count = 0 Then
            Me.Close()
        Else
            LoadGrid()
        End If
    End Sub

    Private Sub cmdDismiss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDismiss.Click
        Try
            Dim rowIndex As Integer
            Dim appointment As ScheduleAppointment = SelectedAppointment(rowIndex)
            If appointment Is Nothing Then Exit Sub
            Dismiss(appointment)
            RemoveRow(rowIndex)
        Catch ex As Exception
            [Global].ErrorHandling.HandleError(ex, "", False, False)
        End Try
    End Sub

    Private Sub cmdDismissAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDismissAll.Click
        Try
            For Each dr As DataRow In dtReminders.Rows
                Dismiss(CType(mAppointments(CInt(dr("Hidden"))), ScheduleAppointment))
            Next
            dtReminders.Rows.Clear()
            Me.Close()
        Catch ex As Exception
            [Global].ErrorHandling.HandleError(ex, "", False, False)
        End Try
    End Sub

    Private Sub cmdSnooze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnooze.Click
        Try
            Dim rowIndex As Integer
            Dim appointment As ScheduleAppointment = SelectedAppointment(rowIndex)
            If appointment Is Nothing Then Exit Sub
            Snooze(appointment)
            RemoveRow(rowIndex)
        Catch ex As Exception
            [Global].ErrorHandling.HandleError(ex, "", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Items still listed when the window closes are snoozed by the chosen interval, so their
    ''' reminders come back.
    ''' </summary>
    Private Sub ReminderForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        For Each dr As DataRow In dtReminders.Rows
            Snooze(CType(mAppointments(CInt(dr("Hidden"))), ScheduleAppointment))
        Next
        dtReminders.Rows.Clear()
    End Sub
End Class
