Imports Xunit

''' <summary>
''' The command bars, tabs and combos of the program's windows as a user works them: a
''' command's toolbar or menu item clicked, a tab selected, a combo item picked, each seen through
''' the handler the window joins to it.
''' </summary>
Public Class CommandTests

    ' The item that shows a command in a bar or in its items' drop-downs, found by its text.
    Friend Shared Function Item(ByVal items As ToolStripItemCollection, ByVal text As String) As ToolStripItem
        For Each shown As ToolStripItem In items
            If shown.Text = text Then Return shown
            If TypeOf shown Is ToolStripDropDownItem Then
                Dim found As ToolStripItem = Item(CType(shown, ToolStripDropDownItem).DropDownItems, text)
                If found IsNot Nothing Then Return found
            End If
        Next
        Return Nothing
    End Function

    ' The main window's menu item at the path of texts (File, Tools, Reports, ...).
    Friend Shared Function MenuItem(ByVal ParamArray path() As String) As ToolStripItem
        Dim items As ToolStripItemCollection = CType(EventHandlerTests.Member(TalneVioApp.MainForm, "tbMenu"), ToolStrip).Items
        Dim found As ToolStripItem = Nothing
        For Each text As String In path
            found = items.Cast(Of ToolStripItem).Single(Function(i) i.Text = text)
            If TypeOf found Is ToolStripDropDownItem Then items = CType(found, ToolStripDropDownItem).DropDownItems
        Next
        Return found
    End Function

    ' A user logged in whose own rows grant (or deny) the rights given, over what the group gives, with the main
    ' window set up for him as the start sets it up.
    Private Shared Function LogInWithRights(ByVal granted As Boolean, ByVal ParamArray rights() As FenriLio.Enums.eSecurityRight) As String
        Dim user As String = WindowsOpenTests.LogIn()
        For Each right As FenriLio.Enums.eSecurityRight In rights
            Call (New SRBusinessLogic.SRBLUserSecurity).AddUserSecurityRight(user, right, Not granted)
        Next
        ZallaLix.clsSYSATRAGlobal.dsSecurityRights = TalneVio.Global.Functions.User.FillSecurityRightsDataSet(user, "")
        WindowsOpenTests.WithMainWindow()
        TalneVioApp.MainForm.InitializeMainForm()
        Return user
    End Function

    ' The commands that FenriLio's rights name are offered only to a user who holds the right.
    <Fact>
    Public Sub MenusOfferTheCommandsOfTheRightsTheUserHolds()
        Dim rights() As FenriLio.Enums.eSecurityRight = {FenriLio.Enums.eSecurityRight.eAccessAdministratorPage, FenriLio.Enums.eSecurityRight.eImportFromExcel,
            FenriLio.Enums.eSecurityRight.eViewDuplicateContactList, FenriLio.Enums.eSecurityRight.eAssignLeads, FenriLio.Enums.eSecurityRight.eExportToExcel}
        For Each granted As Boolean In {False, True}
            LogInWithRights(granted, rights)
            For Each path As String() In {({"&Tools", "Admin Options..."}), ({"&Tools", "User Accounts..."}), ({"&Tools", "Import From Excel"}),
                                          ({"&Tools", "Duplicate Contacts"}), ({"&Tools", "Assign Leads"}), ({"&File", "Export to Excel"})}
                Assert.True(granted = MenuItem(path).Available, path(1))
            Next
        Next
    End Sub

    ' File: Change My Password changes the user's password; the contacts are exported to Excel. Help: About.
    <Fact>
    Public Sub FileAndHelpMenusChangeThePasswordAndOpenTheirWindows()
        Dim user As String = LogInWithRights(True, FenriLio.Enums.eSecurityRight.eExportToExcel)
        Dim messages As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmChangePassword), Sub(f)
                                             EventHandlerTests.Member(f, "txtOldPassword").Text = "secret"
                                             EventHandlerTests.Member(f, "txtNewPassword").Text = "secret2"
                                             EventHandlerTests.Member(f, "txtConfirmPassword").Text = "secret2"
                                             EventHandlerTests.Click(f, "cmdChangePwd")
                                         End Sub}}
        Dim openings As New Dictionary(Of String, Action) From {
            {"Change My Password", Sub() MenuItem("&File", "Change My Password").PerformClick()},
            {"Export to Excel", Sub() MenuItem("&File", "Export to Excel").PerformClick()},
            {"About", Sub() MenuItem("&Help", "About").PerformClick()}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(openings, drive, messages)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Contains("Your password has been updated.", String.Join(" ", messages))
        Assert.True((New SRBusinessLogic.SRBLUserSecurity).AuthenticateUser(user, "secret2"))
    End Sub

    ' The rows a window's result grid lists, each as its cells' text joined.
    Private Shared Function Listed(ByVal window As Form, ByVal grid As String) As List(Of String)
        Dim table As DataTable = CType(CType(EventHandlerTests.Member(window, grid), Janus.Windows.GridEX.GridEX).DataSource, DataTable)
        Return table.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToList()
    End Function

    ' Tools: Find People lists a contact's residential buyer profile and finds it by a price it takes, not by
    ' one above its range, and again by no price once the price box is emptied; Find Transactions lists a saved
    ' sale and finds it by its property's name.
    <Fact>
    Public Sub ToolsSearchesFindASavedContactAndDeal()
        Dim user As String = LogInWithRights(True)
        Dim buyer As New ZallaLix.clsAddressBookIndividual With {.FirstName = "Bea", .LastName = "Buyer" & user, .FileAs = "Buyer" & user & ", Bea", .OwnerID = user, .WhoEntered = user,
            .ProfileCollection = New ZallaLix.clsAddressBookProfileCollection}
        buyer.ProfileCollection.Add(New ZallaLix.clsAddressBookProfileBuyerResidential With {.MarkToSave = True, .ABookProfileDealStatusIsActive = "True", .PriceFrom = "100000", .PriceTo = "500000"})
        Call (New SRBusinessLogic.SRBLAddressBook).SaveContactInfo(user, buyer)
        Dim plaza As New ZallaLix.clsProperty With {.PropertyTypeUC_FK = "3", .PropertyFileAsName = "Search plaza " & user, .PropertyCity = "Capital City"}
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(plaza))
        Call (New SRBusinessLogic.SRBLDealBrokerage).SaveDealBrokerage(New ZallaLix.clsDealBrokerage With {.DealName = "Plaza sale " & user, .DealType_FK = "2",
            .DealBrokeragePropertyUC_FK = plaza.PropertyUC, .DealBrokerageAskingPrice = "900000", .DealBrokerageWhoEnteredUserLogin_FK = user})

        Dim messages As New List(Of String)
        Dim found As New List(Of String)
        Dim openings As New Dictionary(Of String, Action) From {
            {"Find People", Sub()
                                MenuItem("&Tools", "Find People", "Buyers").PerformClick()
                                Dim f As CPReverseSearchForm = Application.OpenForms.OfType(Of CPReverseSearchForm)().Single()
                                EventHandlerTests.Member(f, "optResidential").Checked = True
                                EventHandlerTests.Click(f, "cmdContinue")
                                found.Add("all " & String.Join(";", Listed(f, "gexResults")))
                                Dim price As Object = EventHandlerTests.Member(EventHandlerTests.Member(f, "ProfileSearchControl"), "txtPrice")
                                For Each value As Decimal In {300000D, 900000D}
                                    price.Value = value
                                    ' Tab from the price through the empty GRM box
                                    EventHandlerTests.Raise(EventHandlerTests.Member(EventHandlerTests.Member(f, "ProfileSearchControl"), "txtGRM"), "Validating", New System.ComponentModel.CancelEventArgs)
                                    EventHandlerTests.Click(f, "cmdSearch")
                                    found.Add(value & " " & String.Join(";", Listed(f, "gexResults")))
                                Next
                                price.SelectAll()
                                price.SelectedText = ""
                                EventHandlerTests.Raise(price, "Validating", New System.ComponentModel.CancelEventArgs)
                                EventHandlerTests.Click(f, "cmdSearch")
                                found.Add("emptied " & String.Join(";", Listed(f, "gexResults")))
                            End Sub},
            {"Find Transactions", Sub()
                                      MenuItem("&Tools", "Find Transactions").PerformClick()
                                      Dim f As PropertyDealSearchForm = Application.OpenForms.OfType(Of PropertyDealSearchForm)().Single()
                                      Dim tabs As Janus.Windows.UI.Tab.UITab = EventHandlerTests.Member(f, "tabDealCriteria")
                                      tabs.SelectedTab = tabs.TabPages(2)
                                      found.Add("sales " & String.Join(";", Listed(f, "gexResults")))
                                  End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(openings, Nothing, messages)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Contains(buyer.FileAs, found(0))
        Assert.Contains(buyer.FileAs, found(1))
        Assert.Equal("900000 ", found(2))
        Assert.Contains(buyer.FileAs, found(3))
        Assert.Equal({"No results found."}, messages)
        Assert.Contains("Plaza sale " & user, found(4))
    End Sub

    ' File's Print and Print Preview are usable only where the folder's view prints: greyed in the list folders, usable
    ' in the Calendar and the Calculators.
    <Fact>
    Public Sub FilePrintIsUsableOnlyWhereTheViewPrints()
        LogInWithRights(True)
        For Each folder As ApplicationFolder In TalneVioApp.RootFolder.Folders
            TalneVioApp.MainForm.CurrentFolder = folder
            Dim printable As Boolean = TypeOf folder Is CalendarFolder OrElse TypeOf folder Is CalculatorFolder
            Assert.True(printable = MenuItem("&File", "&Print...").Enabled AndAlso printable = MenuItem("&File", "Print Preview").Enabled, folder.FolderName)
        Next
    End Sub

    ' The rows the report viewer shows (the stand-in's tables), each as its cells joined by "|"; the viewer is closed.
    Private Shared Sub ReadReport(ByVal viewer As Form, ByVal shown As List(Of String))
        Dim report As Object = CType(EventHandlerTests.Member(viewer, "CrystalReportViewer1"), CrystalDecisions.Windows.Forms.CrystalReportViewer).ReportSource
        For Each table As DataTable In CType(EventHandlerTests.Member(report, "Tables"), List(Of DataTable))
            shown.AddRange(table.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
        Next
        viewer.Close()
    End Sub

    ' The report wizard walked with Next from the step it opens on, doing on each step (by its tab) what is given,
    ' and finished with Next on its last step (then named Finish); gives the steps it showed.
    Private Shared Function Walk(ByVal wizard As Form, ByVal atStep As Dictionary(Of Integer, Action)) As List(Of Integer)
        Dim tabs As Janus.Windows.UI.Tab.UITab = EventHandlerTests.Member(wizard, "uiTabReportControl")
        Dim seen As New List(Of Integer)
        Do
            seen.Add(tabs.SelectedIndex)
            If atStep.ContainsKey(tabs.SelectedIndex) Then atStep(tabs.SelectedIndex)()
            Dim last As Boolean = EventHandlerTests.Member(wizard, "cmdNext").Text = "Finish"
            EventHandlerTests.Click(wizard, "cmdNext")
            If last Then Return seen
        Loop
    End Function

    ' A wizard grid's rows checked with its Check All, then the row whose column holds the text unchecked.
    Private Shared Sub AllBut(ByVal wizard As Form, ByVal grid As String, ByVal checkAll As String, ByVal column As String, ByVal text As String)
        EventHandlerTests.Click(wizard, checkAll)
        CType(EventHandlerTests.Member(wizard, grid), Janus.Windows.GridEX.GridEX).GetRows().Single(Function(r) r.Cells(column).Text = text).Cells("Include?").Value = False
    End Sub

    ' Tools, Reports, Contacts: the wizard walks the saved criteria, format, contact types, statuses and contact group
    ' (Previous goes back a step), and with one of two contacts' statuses unchecked the report shows only the other
    ' contact. The criteria saved under a name are offered when the wizard opens again, run again by Load, and deleted.
    <Fact>
    Public Sub TheContactsReportWalksItsCriteriaAndSavesThem()
        Dim user As String = LogInWithRights(True)
        Dim statuses As DataTable = TalneVio.Global.Functions.Data.GetDataTable("SELECT StatusUC, StatusDescription FROM tblStatus WHERE StatusType = 'Contact'", False)
        Dim names() As String = {"Hot" & user & ", Ann", "Cold" & user & ", Bob"}
        For Each c As String() In {({names(0), "Hot"}), ({names(1), "Inactive"})}
            Call (New SRBusinessLogic.SRBLAddressBook).SaveContactInfo(user, New ZallaLix.clsAddressBookIndividual With {.FileAs = c(0), .LastName = c(0), .WhoEntered = user,
                .StatusUC_FK = CInt(statuses.Select("StatusDescription = '" & c(1) & "'")(0)("StatusUC"))})
        Next
        Dim saved As String = "Hot ones " & user
        Dim wizardJob As Action(Of Form) = Nothing
        Dim steps As New List(Of Integer), back As Integer, shown As New List(Of String), offered As New List(Of String), left As New List(Of String)
        Dim combo = Function(f As Form) CType(EventHandlerTests.Member(f, "cmbReportCriteria"), Janus.Windows.EditControls.UIComboBox)
        Dim texts = Function(f As Form) combo(f).Items.Cast(Of Janus.Windows.EditControls.UIComboBoxItem).Select(Function(i) i.Text).Where(Function(t) t <> "").ToList()
        Dim pick = Sub(f As Form) combo(f).SelectedIndex = combo(f).Items.Cast(Of Janus.Windows.EditControls.UIComboBoxItem).Select(Function(i) i.Text).ToList().IndexOf(saved)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmReportWizard), Sub(f) wizardJob(f)},
            {GetType(frmReportViewer), Sub(f) ReadReport(f, shown)},
            {GetType(MessageBox).GetNestedType("MessageBoxForm", System.Reflection.BindingFlags.NonPublic), Sub(f) f.DialogResult = DialogResult.Yes}}
        Dim open As Action = Sub() MenuItem("&Tools", "Reports", "Contacts").PerformClick()
        Dim openings As New Dictionary(Of String, Action) From {
            {"walked", Sub()
                           wizardJob = Sub(f) steps = Walk(f, New Dictionary(Of Integer, Action) From {
                               {4, Sub() AllBut(f, "grdStatus", "cmdCheckAllStatus", "Status", "Inactive")},
                               {12, Sub()
                                        EventHandlerTests.Click(f, "cmdPrevious")
                                        back = CType(EventHandlerTests.Member(f, "uiTabReportControl"), Janus.Windows.UI.Tab.UITab).SelectedIndex
                                        EventHandlerTests.Click(f, "cmdNext")
                                        EventHandlerTests.Member(f, "txtReportCriteria").Text = saved
                                    End Sub}})
                           open()
                       End Sub},
            {"loaded", Sub()
                           wizardJob = Sub(f)
                                           offered = texts(f)
                                           pick(f)
                                           EventHandlerTests.Click(f, "cmdLoadMacro")
                                       End Sub
                           open()
                       End Sub},
            {"deleted", Sub()
                            wizardJob = Sub(f)
                                            pick(f)
                                            EventHandlerTests.Click(f, "cmdDeleteMacro")
                                            left = texts(f)
                                            f.Close()
                                        End Sub
                            open()
                        End Sub}}
        Dim asked As New List(Of String)
        Dim failed As List(Of String) = WindowsOpenTests.Failures(openings, drive, asked)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({0, 2, 3, 4, 11, 12}, steps)
        Assert.Equal(11, back)
        Assert.Equal(2, shown.Where(Function(row) row.Contains(names(0))).Count)
        Assert.DoesNotContain(shown, Function(row) row.Contains(names(1)))
        Assert.Equal({saved}, offered)
        Assert.Empty(left)
        Assert.Equal({"Are you sure you want to delete?"}, asked)
    End Sub

    ' Tools, Reports, Properties: the wizard walks the saved criteria, the kind of property list (whose property types
    ' the types step offers), format, types, statuses, city and state, salespeople and main contact; with the brokerage
    ' status Open ticked and one of three properties' states unchecked the report shows only the property of the open
    ' deal in a state left checked (not the one of the closed deal, nor the one of the unchecked state).
    <Fact>
    Public Sub ThePropertiesReportWalksItsCriteria()
        Dim user As String = LogInWithRights(True)
        Dim statuses As DataTable = TalneVio.Global.Functions.Data.GetDataTable("SELECT StatusUC, StatusDescription FROM tblStatus WHERE StatusType = 'BrokerageDeal'", False)
        Dim names() As String = {"East plaza " & user, "West plaza " & user, "North plaza " & user}
        For Each n As Integer In {0, 1, 2}
            TalneVio.Global.Functions.Data.ExecuteSql("INSERT INTO tblState (State, StateCode) VALUES ('State " & n & "', '" & user & n & "')")
            Dim plaza As New ZallaLix.clsProperty With {.PropertyClassificationUC_FK = "9", .PropertyFileAsName = names(n), .PropertyState = user & n}
            Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(plaza))
            Call (New SRBusinessLogic.SRBLDealBrokerage).SaveDealBrokerage(New ZallaLix.clsDealBrokerage With {.DealName = names(n), .DealType_FK = "2", .DealBrokeragePropertyUC_FK = plaza.PropertyUC,
                .DealBrokerageStatusUC_FK = CStr(statuses.Select("StatusDescription = '" & If(n = 2, "Closed", "Open") & "'")(0)("StatusUC")), .DealBrokerageWhoEnteredUserLogin_FK = user})
        Next
        Dim steps As New List(Of Integer), shown As New List(Of String), types As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmReportWizard), Sub(f) steps = Walk(f, New Dictionary(Of Integer, Action) From {
                {3, Sub() types.AddRange(CType(EventHandlerTests.Member(f, "grdTypes"), Janus.Windows.GridEX.GridEX).GetRows().Select(Function(r) r.Cells("Type").Text))},
                {4, Sub() CType(EventHandlerTests.Member(f, "grdStatus"), Janus.Windows.GridEX.GridEX).GetRows().Single(Function(r) r.Cells("Type").Text = "Brokerage" AndAlso r.Cells("Status").Text = "Open").Cells("Include?").Value = True},
                {5, Sub() AllBut(f, "grdStates", "cmdCheckAllSates", "Statecode", user & "1")}})},
            {GetType(frmReportViewer), Sub(f) ReadReport(f, shown)}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"Properties", Sub() MenuItem("&Tools", "Reports", "Properties").PerformClick()}}, drive)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({0, 1, 2, 3, 4, 5, 6, 8, 12}, steps)
        Assert.Contains("Office Building", types)
        Assert.DoesNotContain("1-Family House", types)
        Assert.Contains(shown, Function(row) row.Contains(names(0)))
        Assert.DoesNotContain(shown, Function(row) row.Contains(names(1)) OrElse row.Contains(names(2)))
    End Sub

    ' Tools, Reports, Transactions: the wizard walks the saved criteria, the kind of property, format and transaction
    ' types, property types, statuses, city and state, salespeople, banks and main contact, and the report shows the
    ' deal of the status left checked, not the one of the status unchecked.
    <Fact>
    Public Sub TheTransactionsReportWalksItsCriteria()
        Dim user As String = LogInWithRights(True)
        Dim statuses As DataTable = TalneVio.Global.Functions.Data.GetDataTable("SELECT StatusUC, StatusDescription FROM tblStatus WHERE StatusType = 'BrokerageDeal' ORDER BY StatusOrder", False)
        Dim names() As String = {"Plaza sale " & user, "Plaza let go " & user}
        Dim plaza As New ZallaLix.clsProperty With {.PropertyClassificationUC_FK = "9", .PropertyFileAsName = "Report plaza " & user}
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(plaza))
        For Each n As Integer In {0, 1}
            Call (New SRBusinessLogic.SRBLDealBrokerage).SaveDealBrokerage(New ZallaLix.clsDealBrokerage With {.DealName = names(n), .DealType_FK = "2",
                .DealBrokeragePropertyUC_FK = plaza.PropertyUC, .DealBrokerageStatusUC_FK = CStr(statuses.Rows(n)("StatusUC")), .DealBrokerageWhoEnteredUserLogin_FK = user})
        Next
        Dim steps As New List(Of Integer), shown As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmReportWizard), Sub(f) steps = Walk(f, New Dictionary(Of Integer, Action) From {
                {4, Sub() AllBut(f, "grdStatus", "cmdCheckAllStatus", "HiddenUC", CStr(statuses.Rows(1)("StatusUC")))}})},
            {GetType(frmReportViewer), Sub(f) ReadReport(f, shown)}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"Transactions", Sub() MenuItem("&Tools", "Reports", "Transactions").PerformClick()}}, drive)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({0, 1, 2, 3, 4, 5, 6, 7, 8, 12}, steps)
        Assert.Contains(shown, Function(row) row.Contains(names(0)))
        Assert.DoesNotContain(shown, Function(row) row.Contains(names(1)))
    End Sub

    ' Tools, Reports, Transactions in a day-first culture (en-GB): the wizard opens with its date ranges ending today.
    <Fact>
    Public Sub TheTransactionsReportEndsItsDatesTodayInADayFirstCulture()
        LogInWithRights(True)
        Dim ends As New List(Of Date)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmReportWizard), Sub(f)
                                           For Each c As String In {"cmbStatusChangedDateTo", "cmbCurrentStatusChangedDateTo", "cmbExpectedClosingDateTo"}
                                               ends.Add(CType(EventHandlerTests.Member(f, c), Janus.Windows.CalendarCombo.CalendarCombo).Value)
                                           Next
                                           f.Close()
                                       End Sub}}
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Dim failed As List(Of String)
        Try
            failed = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
                {"Transactions", Sub() MenuItem("&Tools", "Reports", "Transactions").PerformClick()}}, drive)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal(Enumerable.Repeat(Date.Today.Add(New TimeSpan(23, 59, 59)), 3), ends)
    End Sub

    ' The item of a window's command bar with the text given, as the user clicks it.
    Private Shared Sub ClickBarItem(ByVal window As Form, ByVal text As String)
        CType(EventHandlerTests.Member(window, "UiCommandBar1"), ToolStrip).Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = text).PerformClick()
    End Sub

    ' Tools, admin: Admin Options saves a property setting through its settings window; User Accounts' New makes a
    ' user through the user window, his password kept. With the named licences all taken (the demo licence has one
    ' user) New offers the licence window, whose Add An Inactive User makes him inactive (the login refuses him until
    ' a licence is free).
    <Fact>
    Public Sub ToolsAdminSavesASettingAndMakesAUser()
        LogInWithRights(True)
        Dim addTenant As Boolean = Not CBool(ZallaLix.Global.PublicVariables.AdminSettings.PropertySettings.AddRentRollTenantToAddressBook)
        Dim newUser As String = "n" & New Random().Next(100000, 999999)
        Dim security As New SRBusinessLogic.SRBLUserSecurity
        Dim licencesTaken As Boolean = security.GetLicenseSchema() = FenriLio.Enums.eLicenseSchema.eNamed AndAlso security.GetNumberLicenses() <= security.GetNumberActiveUsers()
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmAdmin), Sub(f) EventHandlerTests.Click(f, "cmdPropertySettings")},
            {GetType(frmAdminPropertySettings), Sub(f)
                                                    EventHandlerTests.Member(f, If(addTenant, "optYesAddTenant", "optNoAddTenant")).Checked = True
                                                    EventHandlerTests.Click(f, "cmdSave")
                                                End Sub},
            {GetType(UserAccountsForm), Sub(f)
                                            ClickBarItem(f, "New")
                                            If licencesTaken Then EventHandlerTests.Click(Application.OpenForms.OfType(Of frmAddUsers)().Single(), "cmdAddInactiveUser")
                                        End Sub},
            {GetType(UserForm), Sub(f)
                                    Dim contact As Object = EventHandlerTests.Member(f, "ContactControl1")
                                    Dim account As Object = EventHandlerTests.Member(f, "UserControl1")
                                    EventHandlerTests.Member(contact, "txtFullName").Text = "Nina New"
                                    EventHandlerTests.Member(account, "txtUserName").Text = newUser
                                    EventHandlerTests.Member(account, "txtPassword").Text = "welcome1"
                                    EventHandlerTests.Member(account, "txtConfirmPassword").Text = "welcome1"
                                    ClickBarItem(f, "Save")
                                    ClickBarItem(f, "Close")
                                End Sub}}
        Dim messages As New List(Of String)
        Dim openings As New Dictionary(Of String, Action) From {
            {"Admin Options", Sub() MenuItem("&Tools", "Admin Options...").PerformClick()},
            {"User Accounts", Sub() MenuItem("&Tools", "User Accounts...").PerformClick()}}
        ' the demo's level, as the start reads it from the licence (the admin window lists the options of its level)
        Dim level As Integer = ZallaLix.clsSYSATRAGlobal.SoftwareLevel
        ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic
        Dim failed As List(Of String)
        Try
            failed = WindowsOpenTests.Failures(openings, drive, messages)
        Finally
            ZallaLix.clsSYSATRAGlobal.SoftwareLevel = level
        End Try
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal(addTenant, CBool((New SRBusinessLogic.SRBLAdmin).GetAdminSettings().PropertySettings.AddRentRollTenantToAddressBook))
        Assert.True(security.AuthenticateUser(newUser, "welcome1"))
        Assert.Equal(Not licencesTaken, security.CheckIfActive(newUser))
    End Sub

    ' Tools, Action Plan Templates, Contacts clicked with the mouse: New, a plan's name and two steps typed into its list
    ' (each cell left with Tab), Save: the plan is listed and, read back from the database, shows its two steps with their
    ' offsets; its window is closed with no error.
    <Fact>
    Public Sub ToolsActionPlanTemplatesSavesANewPlanWithItsSteps()
        LogInWithRights(True)
        Dim name As String = "Buyer follow-up " & New Random().Next(100000, 999999)
        Dim seen As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmAdminActionTypes), Sub(f)
                                               ' the left button pressed and let go over the option, queued as the screen sends them
                                               Dim opt As Control = EventHandlerTests.Member(f, "optContacts")
                                               Dim msgKind As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.Msg")
                                               Dim post As Reflection.MethodInfo = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage",
                                                   Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static, Nothing, {GetType(IntPtr), msgKind, GetType(IntPtr), GetType(IntPtr)}, Nothing)
                                               For Each msg As Integer In {&H201, &H202}
                                                   post.Invoke(Nothing, {opt.Handle, [Enum].ToObject(msgKind, msg), New IntPtr(&H202 - msg), New IntPtr(&H80008)})
                                               Next
                                           End Sub},
            {GetType(ActionPlan), Sub(f)
                                      Dim list As Janus.Windows.GridEX.GridEX = EventHandlerTests.Member(f, "gexActionPlans")
                                      Try
                                          EventHandlerTests.Click(f, "cmdAddActionPlan")
                                          EventHandlerTests.Member(f, "txtActionPlan").Text = name
                                          For Each typed As String() In {({"Final Walkthrough", "3"}), ({"Closing", "7"})}
                                              PropertyDialogTests.TypeAndPress(list, list.RecordCount, "Event", typed(0))
                                              PropertyDialogTests.TypeAndPress(list, list.RecordCount - 1, "Offset", typed(1))
                                          Next
                                          EventHandlerTests.Click(f, "cmdSave")
                                          Dim plans As ListBox = EventHandlerTests.Member(f, "lstActionPlans")
                                          seen.Add(plans.Text & ": " & String.Join(", ", list.GetRows().Where(Function(r) r.RowType = Janus.Windows.GridEX.RowType.Record).Select(Function(r) r.Cells("Event").Text & " " & r.Cells("Offset").Text)))
                                      Finally
                                          f.Close()
                                      End Try
                                  End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"Action Plan Templates", Sub() MenuItem("&Tools", "Action Plan Templates").PerformClick()}}, drive)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({name & ": Final Walkthrough 3, Closing 7"}, seen)
    End Sub

    ' Tools, Email Templates with a template stored opens straight to its window, with no question to save: the first
    ' template listed is shown and Save is off.
    <Fact>
    Public Sub ToolsEmailTemplatesOpensWithNoQuestionWhenATemplateIsStored()
        Dim user As String = LogInWithRights(True)
        Call (New SRBusinessLogic.SRBLEmailTemplates).SaveEmailTemplate(New ZallaLix.clsEmailTemplate With {.EmailTemplateUC = "0", .EmailTemplateTableUC_FK = "1",
            .EmailTemplateDescription = "Welcome " & user, .EmailTemplateSubject = "Hello", .EmailTemplateUseCodes = "False", .EmailTemplateDeleted = "False", .EmailTemplateWhoEnteredUserLogin_FK = user})
        Dim seen As New List(Of String), messages As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmEmailTemplate), Sub(f)
                                            Dim list As Janus.Windows.GridEX.GridEX = EventHandlerTests.Member(f, "gexTemplates")
                                            seen.Add(list.GetRows().First(Function(r) r.RowType = Janus.Windows.GridEX.RowType.Record).Cells("Description").Text)
                                            seen.Add(EventHandlerTests.Member(f, "txtDescription").Text)
                                            seen.Add(CStr(EventHandlerTests.Member(f, "cmdSave").Enabled))
                                            f.Close()
                                        End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"Email Templates", Sub() MenuItem("&Tools", "Email Templates").PerformClick()}}, drive, messages)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Empty(messages)
        Assert.Equal({seen(0), seen(0), "False"}, seen)
    End Sub

    ' Tools, Admin Options, Customizable Lists: a contact entry type typed into the new row of its list with its class
    ' type picked from the drop-down, and a state, each ended with Enter, are added and listed when their lists are
    ' chosen again, with no message on the way.
    <Fact>
    Public Sub ToolsAdminListsAddAContactTypeAndAState()
        LogInWithRights(True)
        Dim mark As String = CStr(New Random().Next(100000, 999999))
        Dim seen As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmAdmin), Sub(f) EventHandlerTests.Click(f, "btnDataTables")},
            {GetType(DatabaseTablesForm), Sub(f)
                                              Dim lists As ComboBox = EventHandlerTests.Member(f, "cmbTables")
                                              Dim list As Janus.Windows.GridEX.GridEX = EventHandlerTests.Member(f, "gexSelectedTable")
                                              Dim shown As Func(Of String, String) = Function(name)
                                                                                          lists.SelectedIndex = lists.FindStringExact(name)
                                                                                          Return String.Join(", ", list.GetRows().Where(Function(r) r.RowType = Janus.Windows.GridEX.RowType.Record).Select(Function(r) String.Join(" ", list.RootTable.Columns.Cast(Of Janus.Windows.GridEX.GridEXColumn).Where(Function(c) c.Visible).Select(Function(c) r.Cells(c).Text))).Where(Function(t) t.Contains(mark)))
                                                                                      End Function
                                              Try
                                                  shown("Contact - Entry Types")
                                                  PropertyDialogTests.TypeAndPress(list, list.RecordCount, "Description", "Surveyor " & mark)
                                                  PropertyDialogTests.TypeAndPress(list, list.RecordCount, "Code", "Surveyor " & mark)
                                                  PropertyDialogTests.TypeAndPress(list, list.RecordCount, "Class Type", "Engineer", Keys.Enter)
                                                  shown("States")
                                                  PropertyDialogTests.TypeAndPress(list, list.RecordCount, "Initials", "Z" & mark.Substring(0, 1))
                                                  PropertyDialogTests.TypeAndPress(list, list.RecordCount, "Name", "Zedland " & mark, Keys.Enter)
                                                  seen.Add(shown("Contact - Entry Types"))
                                                  seen.Add(shown("States"))
                                              Finally
                                                  f.Close()
                                              End Try
                                          End Sub}}
        Dim messages As New List(Of String)
        ' the demo's level, as the start reads it from the licence (the admin window lists the options of its level)
        Dim level As Integer = ZallaLix.clsSYSATRAGlobal.SoftwareLevel
        ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic
        Dim failed As List(Of String)
        Try
            failed = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
                {"Admin Options", Sub() MenuItem("&Tools", "Admin Options...").PerformClick()}}, drive, messages)
        Finally
            ZallaLix.clsSYSATRAGlobal.SoftwareLevel = level
        End Try
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Empty(messages)
        Assert.Equal({"Surveyor " & mark & " Surveyor " & mark & " Engineer False", "Z" & mark.Substring(0, 1) & " Zedland " & mark}, seen)
    End Sub

    ' Tools, Admin Options, Customizable Lists, Contact Interaction Types: Delete takes off a type no activity holds and
    ' refuses one an activity holds (every type was found in use, by its own row).
    <Fact>
    Public Sub ToolsAdminListsDeleteOnlyAnInteractionTypeNoActivityHolds()
        Dim user As String = LogInWithRights(True)
        Dim types() As String = {"Walk-in " & user, "Open house " & user}
        For Each type As String In types
            TalneVio.Global.Functions.Data.ExecuteSql("INSERT INTO tblActivityTypes (ActivityTypeDescription) VALUES ('" & type & "')")
        Next
        Dim held As String = TalneVio.Global.Functions.Data.GetDataFromSql("SELECT ActivityTypeUC FROM tblActivityTypes WHERE ActivityTypeDescription = '" & types(1) & "'")
        Dim book As New SRBusinessLogic.SRBLAddressBook
        Dim uc As Integer = book.SaveContactInfo(user, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Ivo", .LastName = "I" & user, .FileAs = "I" & user & ", Ivo", .WhoEntered = user})
        Assert.True(book.SaveActivity(New ZallaLix.clsAddressBookActivity With {.ABActivityABookUC_FK = CStr(uc), .ABActivityTypeUC_FK = held, .ABActivityNotes = "Came by",
            .ABActivityDateTimeEntered = CStr(Now), .ABActivityWhoEnteredUserLogin_FK = user}))
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmAdmin), Sub(f) EventHandlerTests.Click(f, "btnDataTables")},
            {GetType(DatabaseTablesForm), Sub(f)
                                              Dim lists As ComboBox = EventHandlerTests.Member(f, "cmbTables")
                                              Dim list As Janus.Windows.GridEX.GridEX = EventHandlerTests.Member(f, "gexSelectedTable")
                                              Try
                                                  lists.SelectedIndex = lists.FindStringExact("Contact Interaction Types")
                                                  For Each type As String In types
                                                      list.Row = list.GetRows().Single(Function(r) r.RowType = Janus.Windows.GridEX.RowType.Record AndAlso r.Cells("Interaction Type").Text = type).Position
                                                      EventHandlerTests.Click(f, "cmdDelete")
                                                  Next
                                              Finally
                                                  f.Close()
                                              End Try
                                          End Sub}}
        Dim messages As New List(Of String)
        Dim level As Integer = ZallaLix.clsSYSATRAGlobal.SoftwareLevel
        ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic
        Dim failed As List(Of String)
        Try
            failed = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
                {"Admin Options", Sub() MenuItem("&Tools", "Admin Options...").PerformClick()}}, drive, messages)
        Finally
            ZallaLix.clsSYSATRAGlobal.SoftwareLevel = level
        End Try
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({"The item selected is in use and can not be deleted."}, messages)
        Assert.Equal(held, TalneVio.Global.Functions.Data.GetDataFromSql("SELECT ActivityTypeUC FROM tblActivityTypes WHERE ActivityTypeDescription LIKE '%" & user & "'"))
    End Sub

    ' Tools, Outlook: Export Appointments puts the calendar's appointment into Outlook (the stand-in's folders under a
    ' fresh user folder).
    <Fact>
    Public Sub ToolsOutlookExportsAnAppointment()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(IO.Path.GetTempPath(), "CommandTests" & Guid.NewGuid.ToString("N")))
        Dim user As String = LogInWithRights(True)
        Dim appointment As ZallaLix.clsAppointment = OfficeTests.SavedAppointment(user)
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"Export Appointments", Sub() MenuItem("&Tools", "Outlook", "Export Appointments").PerformClick()}})
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.True((New SRBusinessLogic.SRBLAppointment).IsAppointmentSavedInOutlook(appointment.AppointmentsUC))
        Assert.NotNull((New Microsoft.Office.Interop.Outlook.Application).GetNamespace("MAPI").GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderCalendar).Items.Find("[Subject] = '" & appointment.Subject & "'"))
    End Sub

    ' Tools, Outlook, Contacts: Import All brings in both contacts of Outlook's contacts folder (the import reads the
    ' folder's items again for each item, and the stand-in listed a saved item last, so the second was skipped), and
    ' the Contacts folder shown lists them (it was not loaded again after the import).
    <Fact>
    Public Sub ToolsOutlookContactsImportAllBringsInEveryContact()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(IO.Path.GetTempPath(), "CommandTests" & Guid.NewGuid.ToString("N")))
        Dim user As String = LogInWithRights(True)
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        For Each first As String In {"Olga", "Otto"}
            Dim contact As Object = (New Microsoft.Office.Interop.Outlook.Application).CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olContactItem)
            contact.FirstName = first
            contact.LastName = "Outlook" & user
            contact.Save()
        Next
        Dim messages As New List(Of String)
        ' Import All is clicked once the window has loaded, its question about mapping the categories answered
        Dim click As New Timer With {.Interval = 100}
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(OutlookContactsForm), Sub(f)
                                               AddHandler click.Tick, Sub()
                                                                          If messages.Count = 0 OrElse Application.OpenForms.Cast(Of Form).Any(Function(x) x.GetType().Name = "MessageBoxForm") Then Exit Sub
                                                                          click.Stop()
                                                                          Item(CType(EventHandlerTests.Member(f, "UiCommandBar1"), ToolStrip).Items, "Import All").PerformClick()
                                                                      End Sub
                                               click.Start()
                                           End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"Outlook Contacts", Sub() MenuItem("&Tools", "Outlook", "Contacts").PerformClick()}}, drive, messages)
        click.Dispose()
        Dim listed As List(Of String) = ContactsFolderTests.Rows(main).Where(Function(r) r.Cells("ABookLastName").Text = "Outlook" & user).Select(Function(r) r.Cells("ABookFirstName").Text).ToList()
        ZallaLix.clsSYSATRAGlobal.SoftwareLevel = 0
        main.Dispose()
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Contains("All Outlook contacts have been imported to TalneVio!", messages)
        Assert.Equal({"Olga", "Otto"}, listed.OrderBy(Function(n) n))
        Dim imported As DataTable = TalneVio.Global.Functions.Data.GetDataTable("SELECT ABookFirstName FROM tblAddressBook WHERE ABookLastName = 'Outlook" & user & "' ORDER BY ABookFirstName", False)
        Assert.Equal({"Olga", "Otto"}, imported.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Sub

    ' File, Export to Excel: the contacts folder's rows go to Excel, which shows the workbook as a file in its folder,
    ' where they are read.
    <Fact>
    Public Sub FileExportToExcelShowsTheContactsRows()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(IO.Path.GetTempPath(), "CommandTests" & Guid.NewGuid.ToString("N")))
        Dim user As String = LogInWithRights(True, FenriLio.Enums.eSecurityRight.eExportToExcel)
        Call (New SRBusinessLogic.SRBLAddressBook).SaveContactInfo(user, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Xena", .LastName = "Export" & user, .FileAs = "Export" & user & ", Xena", .OwnerID = user, .WhoEntered = user})
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"Export to Excel", Sub() MenuItem("&File", "Export to Excel").PerformClick()}})
        main.Dispose()
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Dim shown() As String = IO.Directory.GetFiles(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Excel"))
        Assert.Contains("Export" & user & ", Xena", String.Join("", shown.Select(AddressOf IO.File.ReadAllText)))
    End Sub

    ' Tools, Import From Excel: a sheet made with the Excel stand-in, its columns named as TalneVio's contact fields,
    ' is mapped to them by the wizard and its row comes in as a contact.
    <Fact>
    Public Sub ToolsImportFromExcelBringsAContactIn()
        Dim user As String = LogInWithRights(True)
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "CommandTests" & user & ".xls")
        Dim book As Object = SRBusinessLogic.Global.Functions.Misc.CreateTheObject("Excel.Application", "localhost").Workbooks.Add()
        Dim cells(,) As String = {{"First Name", "Last Name"}, {"Ivy", "Import" & user}}
        For r As Integer = 0 To 1
            For c As Integer = 0 To 1
                book.ActiveSheet.Cells(r + 1, c + 1).Value = cells(r, c)
            Next
        Next
        book.SaveAs(file)
        Dim mapped As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(ExcelImportForm), Sub(f)
                                           Dim tab As Janus.Windows.UI.Tab.UITab = EventHandlerTests.Member(f, "tabWizard")
                                           EventHandlerTests.Member(f, "optImportNewBatch").Checked = True
                                           Do While tab.SelectedIndex < 8
                                               Select Case tab.SelectedIndex
                                                   Case 1
                                                       TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(EventHandlerTests.Member(f, "cmbImportType"), CStr(CInt(FenriLio.Enums.eTables.eContactTable)))
                                                   Case 2
                                                       EventHandlerTests.Member(f, "txtFileName").Text = file
                                                   Case 3
                                                       mapped.AddRange(CType(EventHandlerTests.Member(f, "dtMapFields"), DataTable).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString() & "=" & r(1).ToString()))
                                                   Case 5
                                                       EventHandlerTests.Member(f, "txtBatchName").Text = "Batch " & user
                                               End Select
                                               EventHandlerTests.Click(f, "cmdNext")
                                           Loop
                                       End Sub}}
        Dim messages As New List(Of String)
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {{"Import From Excel", Sub() MenuItem("&Tools", "Import From Excel").PerformClick()}}, drive, messages)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({"First Name=First Name", "Last Name=Last Name"}, mapped)
        Assert.Contains("Imported 1 records successfully to Contacts table.", messages)
        Assert.Equal("Import" & user & ", Ivy", TalneVio.Global.Functions.Data.GetDataTable("SELECT ABookFileAs FROM tblAddressBook WHERE ABookLastName = 'Import" & user & "'", False).Rows(0)(0))
    End Sub

    ' View: the current folder's views are listed and the one chosen is shown and kept as the folder's view; Show
    ' Fields opens on the view's grid; Show Unapproved Deals and Properties turns the main window's choice on.
    <Fact>
    Public Sub ViewMenuShowsTheChosenViewAndTheUnapprovedDeals()
        LogInWithRights(True)
        Dim main As MainForm = TalneVioApp.MainForm
        main.CurrentFolder = TalneVioApp.RootFolder.ContactsFolder
        Dim views As ToolStripDropDownItem = CType(MenuItem("&View", "Current View"), ToolStripDropDownItem)
        Assert.Equal({"Contacts", "List View", "Address Cards"}, views.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"Address Cards", Sub() MenuItem("&View", "Current View", "Address Cards").PerformClick()},
            {"Show Fields", Sub() MenuItem("&View", "Show Fields").PerformClick()},
            {"Show Unapproved", Sub() MenuItem("&View", "Show Unapproved Deals and Properties").PerformClick()}})
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal("AddressCards", main.CurrentFolder.CurrentView.LayoutName)
        Assert.Equal("AddressCards", CType(main.CurrentContentView, GridEXView).GridEX.CurrentLayout.Key)
        Assert.True(CType(MenuItem("&View", "Current View", "Address Cards"), ToolStripMenuItem).Checked)
        Assert.True(main.showUnapproved)
    End Sub

    ' The main window's New follows the current folder: shown disabled for the calculators, and for
    ' the contacts its click opens a new contact.
    <Fact>
    Public Sub MainWindowsNewCommandOpensTheCurrentFoldersNewItem()
        WindowsOpenTests.LogIn()
        WindowsOpenTests.WithMainWindow()
        Dim main As MainForm = TalneVioApp.MainForm
        Dim newItem As ToolStripItem = Item(CType(EventHandlerTests.Member(main, "tbStandard"), ToolStrip).Items, "&New")
        main.CurrentFolder = New CalculatorFolder
        Assert.False(newItem.Enabled)
        main.CurrentFolder = New ContactsFolder
        Assert.True(newItem.Enabled)
        newItem.PerformClick()
        Application.OpenForms.OfType(Of ContactForm)().Single().Close()
    End Sub

    ' The Outlook window's tabs: the Export tab disables the import commands in the menu and enables
    ' the export ones, the Import tab turns them back.
    <Fact>
    Public Sub OutlookTabsEnableTheirOwnMenuCommands()
        WindowsOpenTests.LogIn()
        Using outlook As New OutlookContactsForm
            EventHandlerTests.WithWarningsClosed(AddressOf outlook.Show)
            Dim tab As Janus.Windows.UI.Tab.UITab = CType(EventHandlerTests.Member(outlook, "UiTab1"), Janus.Windows.UI.Tab.UITab)
            Dim menu As ToolStripItemCollection = CType(EventHandlerTests.Member(outlook, "UiCommandBar1"), ToolStrip).Items
            tab.SelectedTab = tab.TabPages(1)
            Assert.False(Item(menu, "Import").Enabled)
            Assert.False(Item(menu, "Import Selected").Enabled)
            Assert.True(Item(menu, "Export").Enabled)
            Assert.True(Item(menu, "Export Selected").Enabled)
            tab.SelectedTab = tab.TabPages(0)
            Assert.True(Item(menu, "Import").Enabled)
            Assert.False(Item(menu, "Export").Enabled)
        End Using
    End Sub

    ' The calendar's page setup shows the print document's layout by its value and writes the
    ' layout the user picks back to the document on OK.
    <Fact>
    Public Sub PageSetupReadsTheLayoutPickedInItsCombo()
        WindowsOpenTests.WithMainWindow()
        Dim document As New Janus.Windows.Schedule.SchedulePrintDocument With {.Schedule = New Janus.Windows.Schedule.Schedule With {.View = Janus.Windows.Schedule.ScheduleView.Month}, .LayoutPages = Janus.Windows.Schedule.LayoutPages.TwoPages}
        Using setup As New PageSetup With {.schedulePrintDocument = document}
            setup.Show()
            Dim layout As Janus.Windows.EditControls.UIComboBox = CType(EventHandlerTests.Member(setup, "cboLayout"), Janus.Windows.EditControls.UIComboBox)
            Assert.Equal("Two Pages", layout.Text)
            layout.SelectedIndex = 0
            EventHandlerTests.Click(setup, "btnOK")
            Assert.Equal(Janus.Windows.Schedule.LayoutPages.OnePages, document.LayoutPages)
        End Using
    End Sub

End Class
