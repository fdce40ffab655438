Imports Xunit

''' <summary>
''' The Calendar folder (issue 28) opened in the main window after a login shows the appointments
''' the database holds, and its toolbar's commands reach the view's CommandClick by key (issue 11).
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

        ' The view's Month button: the view's CommandClick takes its command's key, shows the month
        ' and checks the button.
        Dim month As ToolStripButton = CType(EventHandlerTests.Member(view, "UiCommandBar1"), ToolStrip).Items.OfType(Of ToolStripButton)().Single(Function(b) b.Text = "Month")
        month.PerformClick()
        Assert.Equal(Janus.Windows.Schedule.ScheduleView.Month, view.Schedule.View)
        Assert.True(month.Checked)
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
