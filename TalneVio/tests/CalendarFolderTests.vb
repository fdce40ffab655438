Imports Xunit

''' <summary>
''' The Calendar folder opened in the main window after a login shows the appointments
''' the database holds, and its toolbar's commands reach the view's CommandClick by key;
''' its appointments are kept, reopened, deleted and reminded, its views scroll.
''' </summary>
Public Class CalendarFolderTests

    <Fact>
    Public Sub CalendarFolderShowsASavedAppointment()
        Dim userID As String = WindowsOpenTests.LogIn()
        WindowsOpenTests.WithMainWindow()
        Dim subject As String = "Calendar test " & Guid.NewGuid.ToString("N")
        Dim start As Date = Date.Today.AddHours(10)
        Call (New SRBusinessLogic.SRBLAppointment).SaveAppointment(New ZallaLix.clsAppointment With {
            .AppointmentsUC = CInt((New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")).GetNextUniqueCode("tblAppointments", "AppointmentsUC")), .Subject = subject, .Notes = "",
            .StartDateTime = CStr(start), .EndDateTime = CStr(start.AddHours(1)), .WhoEntered = userID, .RelatedUsers = userID})

        ' A folder of its own, so that the one the main window may have loaded already is not reused.
        Dim calendar As New CalendarFolder
        TalneVioApp.MainForm.CurrentFolder = calendar
        Dim view As AppointmentsView = CType(calendar.CurrentContentView, AppointmentsView)
        Assert.Contains(subject, view.Schedule.GetAppointmentsFromRange(New Janus.Windows.Schedule.DateRange(Date.Today, Date.Today.AddDays(1))).Select(Function(a) a.Text))

        ' The view's print document prints the appointment: its page changes once the appointment is
        ' deleted.
        Dim printed As Byte() = PrintedPage(view.GetPrintDoc())
        view.Schedule.GetAppointmentsFromRange(New Janus.Windows.Schedule.DateRange(Date.Today, Date.Today.AddDays(1))).First(Function(a) a.Text = subject).Delete()
        Assert.NotEqual(printed, PrintedPage(view.GetPrintDoc()))

        ' The view's own bar shows above the schedule in the main window; its buttons reach the view's
        ' CommandClick by their command's key, show their view and check their button.
        TalneVioApp.MainForm.Show()
        Dim bar As ToolStrip = CType(EventHandlerTests.Member(view, "UiCommandBar1"), ToolStrip)
        Assert.Same(TalneVioApp.MainForm, bar.FindForm())
        Assert.True(bar.Visible)
        For Each shown As KeyValuePair(Of String, Janus.Windows.Schedule.ScheduleView) In New Dictionary(Of String, Janus.Windows.Schedule.ScheduleView) From {
                {"Work Week", Janus.Windows.Schedule.ScheduleView.WorkWeek}, {"Week", Janus.Windows.Schedule.ScheduleView.Week}, {"Month", Janus.Windows.Schedule.ScheduleView.Month}, {"Day", Janus.Windows.Schedule.ScheduleView.Day}}
            Dim button As ToolStripButton = bar.Items.OfType(Of ToolStripButton)().Single(Function(b) b.Text = shown.Key)
            button.PerformClick()
            Assert.Equal(shown.Value, view.Schedule.View)
            Assert.True(button.Checked)
        Next
        ' the main window, painted, is disposed with the view it shows (a painted control left to the finalizer under
        ' Mono can end the run)
        TalneVioApp.MainForm.Dispose()
    End Sub

    ' The Calendar folder as the main window opens it (its folder list's), after a login.
    Private Shared Function OpenCalendar(ByRef userID As String) As AppointmentsView
        userID = WindowsOpenTests.LogIn()
        WindowsOpenTests.WithMainWindow()
        TalneVioApp.MainForm.CurrentFolder = TalneVioApp.RootFolder.CalendarFolder
        Return CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, AppointmentsView)
    End Function

    ' A stored appointment's column, by its code.
    Private Shared Function Stored(ByVal code As Integer, ByVal column As String) As Object
        Using connection As SqlClient.SqlConnection = (New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")).GetConnection(),
              command As New SqlClient.SqlCommand("SELECT " & column & " FROM tblAppointments WHERE AppointmentsUC = @code", connection)
            command.Parameters.AddWithValue("@code", code)
            If connection.State <> ConnectionState.Open Then connection.Open()
            Return command.ExecuteScalar()
        End Using
    End Function

    ' A new appointment saved from its window (the folder's New, at the next full hour), with what else is set on it.
    Private Shared Function SaveNew(ByVal view As AppointmentsView, ByVal subject As String, Optional ByVal more As Action(Of AppointmentsForm) = Nothing) As Janus.Windows.Schedule.ScheduleAppointment
        TalneVioApp.MainForm.CurrentFolder.AddNew()
        Dim f As AppointmentsForm = Application.OpenForms.OfType(Of AppointmentsForm)().Single()
        EventHandlerTests.Member(f, "txtSubject").Text = subject
        If more IsNot Nothing Then more(f)
        CType(EventHandlerTests.Member(f, "UiCommandBar1"), ToolStrip).Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "&Save and Close").PerformClick()
        Return view.Schedule.Appointments.Cast(Of Janus.Windows.Schedule.ScheduleAppointment).Single(Function(a) a.Text = subject)
    End Function

    ' Runs what opens a dialog of type T, with the dialog answered by answer (posted, as a user's click) once shown.
    Private Shared Sub Answering(Of T As Form)(ByVal answer As Action(Of T), ByVal run As Action)
        Dim answered As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each dialog As T In Application.OpenForms.OfType(Of T)().ToList()
                                       If dialog.Visible AndAlso answered.Add(dialog) Then dialog.BeginInvoke(New Action(Sub() answer(dialog)))
                                   Next
                               End Sub
        timer.Start()
        Try
            run()
        Finally
            timer.Dispose()
            For Each dialog As Form In answered
                dialog.Dispose()
            Next
        End Try
    End Sub

    ' A new appointment saved in its window (New of the folder, Save and Close) with a popup reminder stands for a
    ' row of the calendar: it keeps its code and reminder, and deleting it marks the stored appointment deleted.
    <Fact>
    Public Sub ANewAppointmentIsKeptWithItsReminderAndDeletedByItsCode()
        Dim userID As String = Nothing
        Dim view As AppointmentsView = OpenCalendar(userID)
        Dim subject As String = "New test " & Guid.NewGuid.ToString("N")
        ' tomorrow, so that its reminder does not come due during the run
        Dim saved As Janus.Windows.Schedule.ScheduleAppointment = SaveNew(view, subject, Sub(f)
                                                                                             CType(EventHandlerTests.Member(f, "jsccStartDate"), Janus.Windows.CalendarCombo.CalendarCombo).Value = Date.Today.AddDays(1)
                                                                                             CType(EventHandlerTests.Member(f, "chkPopupReminder"), CheckBox).Checked = True
                                                                                         End Sub)
        Dim code As Integer = CInt(saved.GetValue("AppointmentsUC"))
        Assert.NotEqual(0, code)
        Assert.Contains("Enabled", CStr(Stored(code, "AppointmentLayout")))
        view.Schedule.SelectedAppointments.Add(saved)
        Assert.True(view.Delete())
        Assert.True(CBool(Stored(code, "Deleted")))
        Assert.DoesNotContain(subject, view.Schedule.Appointments.Cast(Of Janus.Windows.Schedule.ScheduleAppointment).Select(Function(a) a.Text))
    End Sub

    ' A weekly series made in the appointment window (a time typed, Recurrence..., OK) recurs at its time; deleting its
    ' second occurrence asks whether to delete the occurrence or the series; the occurrence is deleted, and after a
    ' reload the series shows without it.
    <Fact>
    Public Sub AnOccurrenceOfAWeeklySeriesIsDeletedThroughTheOptionDialog()
        Dim userID As String = Nothing
        Dim view As AppointmentsView = OpenCalendar(userID)
        Dim subject As String = "Series test " & Guid.NewGuid.ToString("N")
        Dim series As Janus.Windows.Schedule.ScheduleAppointment = Nothing
        Answering(Of RecurrenceForm)(Sub(r) EventHandlerTests.Click(r, "cmdOK"),
            Sub() series = SaveNew(view, subject, Sub(f)
                                                      CType(EventHandlerTests.Member(f, "jsccStartTime"), Janus.Windows.CalendarCombo.CalendarCombo).TextBox.Text = "4:30 AM"
                                                      CType(EventHandlerTests.Member(f, "UiCommandBar1"), ToolStrip).Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "&Recurrence...").PerformClick()
                                                  End Sub))
        Dim start As Date = series.StartTime
        Assert.Equal(Janus.Windows.Schedule.RecurrenceState.Master, series.RecurrenceState)

        Dim asked As New List(Of String)
        view.Schedule.SelectedAppointments.Add(series.RecurrencePattern.GetOccurrence(start.AddDays(7))(0))
        Answering(Of RecurrenceOptionDialog)(Sub(d)
                                                asked.Add(d.Text)
                                                EventHandlerTests.Click(d, "cmdOK")
                                            End Sub, Sub() view.Delete())
        Assert.Equal({"Confirm Delete"}, asked)

        view.Reload()
        Dim master As Janus.Windows.Schedule.ScheduleAppointment = view.Schedule.Appointments.Cast(Of Janus.Windows.Schedule.ScheduleAppointment).Single(Function(a) a.Text = subject AndAlso a.RecurrenceState = Janus.Windows.Schedule.RecurrenceState.Master)
        Dim shown As Func(Of Date, Integer) = Function(day) If(master.RecurrencePattern.GetOccurrence(day), {}).Length
        Assert.Equal({1, 0, 1}, {shown(start), shown(start.AddDays(7)), shown(start.AddDays(14))})
        Assert.Equal(New TimeSpan(4, 30, 0), master.RecurrencePattern.GetOccurrence(start.AddDays(14))(0).StartTime.TimeOfDay)
    End Sub

    ' The calendar's layout is saved with the main window's settings as the folder opens; after a restart (the settings
    ' read back) the Calendar shows the appointments the database holds through that layout.
    <Fact>
    Public Sub AfterARestartTheCalendarShowsTheSavedAppointments()
        Dim userID As String = Nothing
        Dim view As AppointmentsView = OpenCalendar(userID)
        Dim subject As String = "Restart test " & Guid.NewGuid.ToString("N")
        SaveNew(view, subject)
        Dim readSettings As Reflection.FieldInfo = GetType(TalneVioApp).GetField("mReadSettingFromDS", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Dim wasRead As Object = readSettings.GetValue(TalneVioApp.ab)
        readSettings.SetValue(TalneVioApp.ab, True)
        Try
            Dim calendar As New CalendarFolder
            TalneVioApp.MainForm.CurrentFolder = calendar
            Assert.Contains(subject, CType(calendar.CurrentContentView, AppointmentsView).Schedule.Appointments.Cast(Of Janus.Windows.Schedule.ScheduleAppointment).Select(Function(a) a.Text))
        Finally
            readSettings.SetValue(TalneVioApp.ab, wasRead)
        End Try
    End Sub

    ' Open (the main window's) and a double-click show the selected appointment in its window; an edit saved there is
    ' kept.
    <Fact>
    Public Sub AnAppointmentReopensByOpenAndByDoubleClick()
        Dim userID As String = Nothing
        Dim view As AppointmentsView = OpenCalendar(userID)
        Dim subject As String = "Reopen test " & Guid.NewGuid.ToString("N")
        Dim saved As Janus.Windows.Schedule.ScheduleAppointment = SaveNew(view, subject)
        view.Schedule.SelectedAppointments.Add(saved)
        CType(EventHandlerTests.Member(TalneVioApp.MainForm, "tbStandard"), ToolStrip).Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "&Open").PerformClick()
        Dim f As AppointmentsForm = Application.OpenForms.OfType(Of AppointmentsForm)().Single()
        Assert.Equal(subject, EventHandlerTests.Member(f, "txtSubject").Text)
        EventHandlerTests.Member(f, "txtSubject").Text = subject & " moved"
        CType(EventHandlerTests.Member(f, "UiCommandBar1"), ToolStrip).Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "&Save and Close").PerformClick()
        Assert.Equal(subject & " moved", CStr(Stored(CInt(saved.GetValue("AppointmentsUC")), "Subject")))

        GetType(Janus.Windows.Schedule.Schedule).GetMethod("OnAppointmentDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {GetType(Janus.Windows.Schedule.ScheduleAppointment)}, Nothing).Invoke(view.Schedule, {saved})
        f = Application.OpenForms.OfType(Of AppointmentsForm)().Single()
        Assert.Equal(subject & " moved", EventHandlerTests.Member(f, "txtSubject").Text)
        f.Close()
    End Sub

    ' An appointment saved with a popup reminder: the calendar loaded at the start (LoadCalendar) pops its reminder up
    ' in the reminder window when it comes due; dismissed there, it is saved off.
    <Fact>
    Public Sub AReminderComingDuePopsUpInTheReminderWindow()
        Dim userID As String = WindowsOpenTests.LogIn()
        WindowsOpenTests.WithMainWindow()
        Dim subject As String = "Reminder test " & Guid.NewGuid.ToString("N")
        Dim start As Date = Now.AddMinutes(15).AddSeconds(2)
        Dim layout As New Janus.Windows.Schedule.ScheduleAppointment(start, start.AddHours(1))
        layout.Reminder.Enabled = True
        Dim code As Integer = CInt((New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")).GetNextUniqueCode("tblAppointments", "AppointmentsUC"))
        Call (New SRBusinessLogic.SRBLAppointment).SaveAppointment(New ZallaLix.clsAppointment With {
            .AppointmentsUC = code, .Subject = subject, .Notes = "",
            .StartDateTime = CStr(start), .EndDateTime = CStr(start.AddHours(1)), .WhoEntered = userID, .RelatedUsers = userID, .ReminderPopUp = True, .AppointmentLayout = layout.SettingsInfo})

        TalneVioApp.ab.LoadCalendar()
        Dim view As ScheduleView = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView)
        Dim listed As Func(Of IEnumerable(Of String)) = Function() CType(EventHandlerTests.Member(view.ReminderForm, "GridEX1"), Janus.Windows.GridEX.GridEX).GetRows().Select(Function(r) CStr(r.Cells("Subject").Value))
        Dim due As Date = Now.AddSeconds(10)
        Do While Now < due AndAlso (view.ReminderForm Is Nothing OrElse Not listed().Contains(subject))
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Assert.NotNull(view.ReminderForm)
        Assert.True(view.ReminderForm.Visible)
        Assert.Contains(subject, listed())
        ' Dismiss All turns the reminders off for good (an open reminder window with rows keeps the calendar from
        ' loading again).
        EventHandlerTests.Click(view.ReminderForm, "cmdDismissAll")
        Assert.Null(view.ReminderForm)
        Assert.DoesNotContain("Enabled", CStr(Stored(code, "AppointmentLayout")))
    End Sub

    ' The day view shows the day from the first working hour and scrolls through it: from midnight to the last half
    ' hour of the day, no further.
    <Fact>
    Public Sub TheDayViewScrollsThroughTheDayFromTheFirstWorkingHour()
        Dim userID As String = Nothing
        Dim view As AppointmentsView = OpenCalendar(userID)
        TalneVioApp.MainForm.Show()
        view.Schedule.View = Janus.Windows.Schedule.ScheduleView.Day
        Dim times As Func(Of List(Of Date)) = Function()
                                                  view.Schedule.Refresh()
                                                  Return Enumerable.Range(0, view.Schedule.Height).Select(Function(y) view.Schedule.GetDateTimeAt(view.Schedule.Width \ 2, y)).Where(Function(t) t <> Date.MinValue).Distinct().ToList()
                                              End Function
        Assert.Equal(Date.Today.AddHours(8), times().Min())
        Dim bar As ScrollBar = view.Schedule.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control)).OfType(Of VScrollBar).Single()
        Assert.True(bar.Visible)
        bar.Value = bar.Minimum
        Assert.Equal(Date.Today, times().Min())
        bar.Value = bar.Maximum - bar.LargeChange + 1
        Assert.Equal(Date.Today.AddHours(23.5), times().Max())
        TalneVioApp.MainForm.Dispose()
    End Sub

    ' The time boxes of the appointment and to-do windows take a typed time, shown as it is typed (AM/PM, not "tt").
    <Fact>
    Public Sub TheTimeBoxesTakeATypedTime()
        Dim userID As String = Nothing
        Dim view As AppointmentsView = OpenCalendar(userID)
        Dim subject As String = "Time test " & Guid.NewGuid.ToString("N")
        Dim saved As Janus.Windows.Schedule.ScheduleAppointment = SaveNew(view, subject, Sub(f)
                                                                                             Dim time As Janus.Windows.CalendarCombo.CalendarCombo = CType(EventHandlerTests.Member(f, "jsccStartTime"), Janus.Windows.CalendarCombo.CalendarCombo)
                                                                                             Assert.DoesNotContain("tt", time.TextBox.Text)
                                                                                             time.TextBox.Text = "4:30 PM"
                                                                                         End Sub)
        Assert.Equal(New TimeSpan(16, 30, 0), saved.StartTime.TimeOfDay)
        Using todo As New ToDoForm
            Assert.NotNull(CType(EventHandlerTests.Member(todo, "jsccReminderTime"), Janus.Windows.CalendarCombo.CalendarCombo).TextBox)
        End Using
    End Sub

    ''' <summary>
    ''' The first page a print document prints, as PNG bytes, printed as PrintDocument.Print does it
    ''' onto a white Letter-size page image (Mono's Print asks CUPS for a printer and its paper size,
    ''' which the test machine has not).
    ''' </summary>
    Private Shared Function PrintedPage(ByVal doc As Drawing.Printing.PrintDocument) As Byte()
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(Drawing.Printing.PrintDocument).GetMethod("OnBeginPrint", flags).Invoke(doc, {New Drawing.Printing.PrintEventArgs()})
        Using page As New Drawing.Bitmap(850, 1100), stream As New IO.MemoryStream
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(page)
                g.Clear(Drawing.Color.White)
                GetType(Drawing.Printing.PrintDocument).GetMethod("OnPrintPage", flags).Invoke(doc, {New Drawing.Printing.PrintPageEventArgs(g,
                    New Drawing.Rectangle(100, 100, 650, 900), New Drawing.Rectangle(0, 0, 850, 1100), doc.DefaultPageSettings)})
            End Using
            page.Save(stream, Drawing.Imaging.ImageFormat.Png)
            Return stream.ToArray()
        End Using
    End Function

End Class
