Imports System.IO
Imports Xunit

''' <summary>
''' The program's work with Office, against the Office stand-ins: a grid exported to Excel
''' and read back by the Excel import; an appointment synchronized to Outlook and found there again.
''' </summary>
Public Class OfficeTests

    ' A list filled from a table (FillGridExWithDataTable) is exported as its grid's Export button does,
    ' saved from Excel as the user saves it, and the import's preview reads the values back; the hidden
    ' key column is left out of the export.
    <Fact>
    Public Sub GridExportedToExcelIsReadBackByTheImport()
        Dim dt As New DataTable
        dt.Columns.Add("Name")
        dt.Columns.Add("Price")
        dt.Columns.Add("HiddenUC")
        dt.Rows.Add("12 Main St", "250000", "7")
        dt.Rows.Add("3 Oak Ave", "99000", "8")
        Dim grid As New Janus.Windows.GridEX.GridEX
        TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(grid, dt)
        Assert.True(TalneVio.Global.MicrosoftOffice._Excel.ExportGridExToExcel(grid, "", False))
        Dim file As String = Path.Combine(Path.GetTempPath(), "OfficeTests" & Guid.NewGuid.ToString("N") & ".xls")
        SRBusinessLogic.Global.Functions.Misc.CreateTheObject("Excel.Application", "localhost").ActiveWorkbook.SaveAs(file)

        Dim preview As DataTable = (New SRBusinessLogic.SRBLExcel).GetXLDataPreviewDataTable(file)
        Assert.Equal({"Name", "Price"}, preview.Rows(0).ItemArray)
        Assert.Equal({"12 Main St", "250000"}, preview.Rows(1).ItemArray)
        Assert.Equal({"3 Oak Ave", "99000"}, preview.Rows(2).ItemArray)
        Assert.Equal(3, preview.Rows.Count)
    End Sub

    ' An appointment of the logged-in user as the appointment window saves it, and the calendar loaded again.
    Friend Shared Function SavedAppointment(ByVal user As String) As ZallaLix.clsAppointment
        Dim appointment As New ZallaLix.clsAppointment With {.AppointmentsUC = CInt((New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")).GetNextUniqueCode("tblAppointments", "AppointmentsUC")),
            .PriorityUC = 2, .StartDateTime = Today.AddHours(33), .EndDateTime = Today.AddHours(34), .Subject = "Showing " & Guid.NewGuid.ToString("N"), .Notes = "Bring the keys",
            .WhoEntered = user, .RelatedUsers = user, .RelatedContacts = "", .RelatedProperties = "", .RecurrencePattern = "", .AppointmentLayout = ""}
        Call (New SRBusinessLogic.SRBLAppointment).SaveAppointment(appointment, True)
        TalneVioApp.RootFolder.CalendarFolder.Load()
        Return appointment
    End Function

    Private Shared Function InCalendar(ByVal subject As String) As Integer
        Return CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Cast(Of Janus.Windows.Schedule.ScheduleAppointment).Count(Function(a) a.Text = subject)
    End Function

    ' The calendar's appointment is exported to Outlook (its folder under a fresh user folder); changed there, the
    ' next synchronization finds it by its TalneVio number and takes the change into the same appointment. Once the
    ' Outlook copy is deleted in Outlook, the synchronization deletes the appointment too, and goes on to export
    ' the appointment after it.
    <Fact>
    Public Sub AppointmentExportedToOutlookIsFoundAgainBySynchronizing()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Path.GetTempPath(), "OfficeTests" & Guid.NewGuid.ToString("N")))
        Dim user As String = WindowsOpenTests.LogIn()
        WindowsOpenTests.WithMainWindow()
        Dim bl As New SRBusinessLogic.SRBLAppointment
        Dim first As ZallaLix.clsAppointment = SavedAppointment(user)
        Dim outlook As New TalneVio.Global.Functions.OutlookAppointments
        ' the program's error reports are closed, as the user closes them
        Dim synchronize As Action(Of Boolean, Boolean) = Sub(import, export) EventHandlerTests.WithWarningsClosed(Sub() outlook.SynchAppointmentsWithOutlook(import, export))
        synchronize(False, True)
        Assert.True(bl.IsAppointmentSavedInOutlook(first.AppointmentsUC))

        Dim copy As Microsoft.Office.Interop.Outlook.AppointmentItem = CType((New Microsoft.Office.Interop.Outlook.Application).GetNamespace("MAPI").GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderCalendar).Items.Find("[TalneVioID] = '" & first.AppointmentsUC & "'"), Microsoft.Office.Interop.Outlook.AppointmentItem)
        copy.Subject = first.Subject & " moved to 4pm"
        copy.Save()
        synchronize(True, True)
        Assert.Equal(copy.Subject, bl.GetAppointment(first.AppointmentsUC, user).Subject)
        Assert.Equal(1, InCalendar(copy.Subject))

        copy.Delete()
        Dim second As ZallaLix.clsAppointment = SavedAppointment(user)
        synchronize(True, True)
        Assert.True(bl.IsAppointmentDeleted(first.AppointmentsUC))
        Assert.Equal(0, InCalendar(copy.Subject))
        Assert.True(bl.IsAppointmentSavedInOutlook(second.AppointmentsUC))
    End Sub

    ' A query exported to Excel with a file name is saved in that file, and the export reports it done.
    <Fact>
    Public Sub QueryExportedToExcelWithAFileNameIsSavedThere()
        WindowsOpenTests.LogIn()
        Dim file As String = Path.Combine(Path.GetTempPath(), "OfficeTests" & Guid.NewGuid.ToString("N") & ".xls")
        Assert.True(TalneVio.Global.MicrosoftOffice._Excel.ExportSqlToExcel("SELECT 'Main St' AS Street, 'Oak Ave' AS Other", file, False))
        Dim preview As DataTable = (New SRBusinessLogic.SRBLExcel).GetXLDataPreviewDataTable(file)
        Assert.Equal({"Street", "Other"}, preview.Rows(0).ItemArray)
        Assert.Equal({"Main St", "Oak Ave"}, preview.Rows(1).ItemArray)
    End Sub

End Class
