Imports Xunit

''' <summary>
''' The Tools menu's duplicate contacts and leads windows as the main window opens them: the
''' duplicate scan, the lead assignment's Get Count and Assign, My Leads' response.
''' </summary>
Public Class ToolsLeadsTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ZallaLix.clsSYSATRAGlobal.SoftwareLevel = 0
        If TalneVioApp.MainForm IsNot Nothing Then TalneVioApp.MainForm.Dispose()
    End Sub

    ' Runs a Tools menu command with its dialogs driven; what fails in them fails the test.
    Private Shared Sub RunTool(ByVal path() As String, ByVal drive As Dictionary(Of Type, Action(Of Form)), Optional ByVal messages As List(Of String) = Nothing)
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {{path.Last, Sub() CommandTests.MenuItem(path).PerformClick()}}, drive, messages)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
    End Sub

    ' Tools > Duplicate Contacts > Duplicate Scan lists two contacts of the same name; Main ticked on one Lee Kim and
    ' Duplicate on the other (each box clicked as the user clicks it), one click on Process opens the merge with the
    ' duplicate listed once, and its Process keeps the main contact and marks the duplicate deleted.
    <Fact>
    Public Sub OneProcessMergesTheDuplicateIntoTheMainContact()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim book As New SRBusinessLogic.SRBLAddressBook
        Dim codes As New List(Of String)
        For i As Integer = 1 To 2
            codes.Add(CStr(book.SaveContactInfo(userID, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Lee", .LastName = "Kim" & userID, .FileAs = "Kim" & userID & ", Lee", .WhoEntered = userID})))
        Next
        ContactsFolderTests.ContactsFolder()
        Dim merged As New List(Of String)
        RunTool({"&Tools", "Duplicate Contacts"}, New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(DuplicateContactList), Sub(f)
                                                EventHandlerTests.Click(f, "cmdDuplicateScan")
                                                Dim view As DataGridView = CType(EventHandlerTests.Member(f, "gxDupContacts"), Control).Controls.OfType(Of DataGridView)().Single()
                                                Dim rows As List(Of Janus.Windows.GridEX.GridEXRow) = CType(EventHandlerTests.Member(f, "gxDupContacts"), Janus.Windows.GridEX.GridEX).GetRows().Where(Function(r) codes.Contains(CStr(r.Cells("Hidden_ABookUniqueCode").Value))).ToList()
                                                Assert.Equal(2, rows.Count)
                                                For Each tick As Object() In {New Object() {rows(0), "Main"}, New Object() {rows(1), "Duplicate"}}
                                                    view.CurrentCell = view(CStr(tick(1)), CType(tick(0), Janus.Windows.GridEX.GridEXRow).Position)
                                                    GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(view, {New DataGridViewCellEventArgs(view.CurrentCell.ColumnIndex, view.CurrentCell.RowIndex)})
                                                Next
                                                CType(EventHandlerTests.Member(f, "cmdProcess"), Control).Focus()
                                                EventHandlerTests.Click(f, "cmdProcess")
                                                f.Close()
                                            End Sub},
            {GetType(DuplicateContact), Sub(f)
                                            merged.AddRange(CType(EventHandlerTests.Member(f, "gxDupContacts"), Janus.Windows.GridEX.GridEX).GetRows().Select(Function(r) CStr(r.Cells("First Name").Value)))
                                            EventHandlerTests.Click(f, "cmdProcess")
                                        End Sub}})
        Assert.Equal({"Lee"}, merged)
        Assert.Equal({False, True}, codes.Select(Function(c) CBool(TalneVio.Global.Functions.Data.GetDataFromSql("SELECT ABookDeleted FROM tblAddressBook WHERE ABookUniqueCode = " & c))))
    End Sub

    ' Two contacts of a new import batch put in as leads, as the Excel import puts them in (never assigned);
    ' the Basic demo offers no way to make one. Their lead codes.
    Private Shared Function NewLeads(ByVal userID As String, ByRef batch As Integer) As List(Of Integer)
        Dim imported As New ZallaLix.clsImportBatch With {.ImportBatchUC = "0", .ImportBatchTableUC_FK = "17", .ImportBatchName = "Leads " & userID}
        Assert.True((New SRBusinessLogic.SRBLImportBatch).SaveImportBatch(imported))
        batch = CInt(imported.ImportBatchUC)
        Dim leads As New List(Of Integer)
        For Each first As String In {"Ann", "Bob"}
            Dim contact As Integer = (New SRBusinessLogic.SRBLAddressBook).SaveContactInfo(userID, New ZallaLix.clsAddressBookIndividual With {.FirstName = first, .LastName = "Lead" & userID,
                .FileAs = "Lead" & userID & ", " & first, .ABookImportBatchUC_FK = CStr(batch), .WhoEntered = userID})
            leads.Add((New SRBusinessLogic.SRBLLeads).SaveLead(New ZallaLix.clsLead With {.LeadABookUC_FK = contact, .LeadAssignmentStatusUC = FenriLio.Enums.eLeadAssignmentStatuses.eUnassigned}))
        Next
        Return leads
    End Function

    ' Tools > Assign Leads: Get Count counts a batch's never assigned leads, and Assign gives them to the user
    ' chosen by Users.
    <Fact>
    Public Sub AssignLeadsCountsAndAssignsABatchsLeads()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim batch As Integer
        Dim leads As List(Of Integer) = NewLeads(userID, batch)
        ContactsFolderTests.ContactsFolder()
        Dim messages As List(Of String) = AssignLeads(userID, batch, "optNeverAssign")
        Assert.Equal({"There are 2 leads in the system that meet your criteria.", "Leads have been assigned.  Would you like to view the log?"}, messages)
        For Each uc As Integer In leads
            Dim lead As ZallaLix.clsLead = (New SRBusinessLogic.SRBLLeads).GetLead(uc)
            Assert.Equal(userID, lead.LeadUserID_FK)
        Next
    End Sub

    ' Tools > Assign Leads on a batch: Get Count with each mode named, then Assign to the user. Its messages.
    Private Shared Function AssignLeads(ByVal userID As String, ByVal batch As Integer, ByVal ParamArray modes() As String) As List(Of String)
        Dim messages As New List(Of String)
        RunTool({"&Tools", "Assign Leads"}, New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(LeadAssignmentForm), Sub(f)
                                              Dim bar As ToolStripItemCollection = CType(EventHandlerTests.Member(f, "UiCommandBar1"), ToolStrip).Items
                                              TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(EventHandlerTests.Member(f, "cmbBatchName"), CStr(batch))
                                              For Each mode As String In modes
                                                  CType(EventHandlerTests.Member(f, mode), RadioButton).Checked = True
                                                  CommandTests.Item(bar, "Get Count").PerformClick()
                                              Next
                                              EventHandlerTests.Click(f, "cmdUsers")
                                              EventHandlerTests.Member(f, "txtUserLimit").Text = "5"
                                              CommandTests.Item(bar, "Assign").PerformClick()
                                              f.Close()
                                          End Sub},
            {GetType(frmChoose), Sub(f)
                                     Dim all As DataTable = CType(EventHandlerTests.Member(f, "FullDataSet"), DataTable)
                                     CType(EventHandlerTests.Member(f, "gexAll"), Janus.Windows.GridEX.GridEX).Row = all.Rows.IndexOf(all.Select("Value = '" & userID & "'")(0))
                                     EventHandlerTests.Click(f, "cmdAdd")
                                     EventHandlerTests.Click(f, "cmdOK")
                                 End Sub}}, messages)
        Return messages
    End Function

    ' Tools > My Leads: a lead of the user's is listed; its Return offers the return statuses, and the one
    ' chosen is saved with the lead, which Assign Leads then counts under Returned Cards, not Never Assigned,
    ' and assigns again, its response status reset.
    <Fact>
    Public Sub MyLeadsReturnSavesTheResponse()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim batch As Integer
        Dim uc As Integer = NewLeads(userID, batch)(0)
        Call (New SRBusinessLogic.SRBLLeads).AssignLeads(New ZallaLix.clsLead With {.LeadUC = uc, .LeadUserID_FK = userID, .LeadAssignmentStatusUC = FenriLio.Enums.eLeadAssignmentStatuses.eAssigned})
        ContactsFolderTests.ContactsFolder()
        Dim offered As New List(Of String)
        RunTool({"&Tools", "My Leads"}, New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(LeadsForm), Sub(f)
                                     EventHandlerTests.Click(f, "cmdReturn")
                                     f.Close()
                                 End Sub},
            {GetType(frmLeadResponse), Sub(f)
                                           Dim status As ComboBox = EventHandlerTests.Member(f, "cmbStatus")
                                           offered.AddRange(status.Items.Cast(Of Object).Select(Function(i) status.GetItemText(i)))
                                           status.SelectedIndex = 0
                                           EventHandlerTests.Member(f, "txtNote").Text = "Not interested"
                                           EventHandlerTests.Click(f, "cmdSave")
                                       End Sub}})
        Assert.Equal({"Return"}, offered)
        Assert.Equal("Return", (New SRBusinessLogic.SRBLLeads).GetLead(uc).LeadResponseStatus)
        Assert.Equal({"There are 1 leads in the system that meet your criteria.", "There are 1 leads in the system that meet your criteria.", "Leads have been assigned.  Would you like to view the log?"},
                     AssignLeads(userID, batch, "optNeverAssign", "optReturn"))
        Assert.Equal("1 0", TalneVio.Global.Functions.Data.GetDataFromSql("SELECT CAST(LeadAssignmentStatusUC_FK AS varchar(9)) + ' ' + CAST(LeadResponseStatusUC_FK AS varchar(9)) FROM tblLeads WHERE LeadUC = " & uc))
    End Sub

    ' Tools > Assign Leads with teams on but not filtering by team: Get Count counts the batch's leads as with
    ' teams off (the lead query was left empty).
    <Fact>
    Public Sub AssignLeadsWithTeamsNotFilteringCountsTheBatchsLeads()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim batch As Integer
        NewLeads(userID, batch)
        ContactsFolderTests.ContactsFolder()
        Dim teams As ZallaLix.clsAdmin.clsTeamSettings = ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings
        Dim was() As String = {teams.EnableTeams, teams.FilterByTeams}
        teams.EnableTeams = "True" : teams.FilterByTeams = "False"
        Try
            Assert.Equal("There are 2 leads in the system that meet your criteria.", AssignLeads(userID, batch, "optNeverAssign")(0))
        Finally
            teams.EnableTeams = was(0) : teams.FilterByTeams = was(1)
        End Try
    End Sub

    ' My Leads: a response typed in and left with Exit, Yes answered to the save question, is saved
    ' with the lead as Save saves it.
    <Fact>
    Public Sub MyLeadsExitWithYesSavesTheResponse()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim batch As Integer
        Dim uc As Integer = NewLeads(userID, batch)(0)
        Call (New SRBusinessLogic.SRBLLeads).AssignLeads(New ZallaLix.clsLead With {.LeadUC = uc, .LeadUserID_FK = userID, .LeadAssignmentStatusUC = FenriLio.Enums.eLeadAssignmentStatuses.eAssigned})
        ContactsFolderTests.ContactsFolder()
        Dim asked As New List(Of String)
        ContactsFolderTests.Answering(DialogResult.Yes, asked, Sub() ContactsFolderTests.Driving(New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(LeadsForm), Sub(f)
                                     EventHandlerTests.Click(f, "cmdReturn")
                                     f.Close()
                                 End Sub},
            {GetType(frmLeadResponse), Sub(f)
                                           CType(EventHandlerTests.Member(f, "cmbStatus"), ComboBox).SelectedIndex = 0
                                           EventHandlerTests.Click(f, "cmdExit")
                                       End Sub}}, Sub() CommandTests.MenuItem("&Tools", "My Leads").PerformClick()))
        Assert.Equal({"Would you like to save changes?"}, asked)
        Assert.Equal("Return", (New SRBusinessLogic.SRBLLeads).GetLead(uc).LeadResponseStatus)
    End Sub

End Class
