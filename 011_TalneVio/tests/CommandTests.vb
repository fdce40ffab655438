Imports Xunit

''' <summary>
''' The command bars, tabs and combos of the program's windows (issue 11) as a user works them: a
''' command's toolbar or menu item clicked, a tab selected, a combo item picked, each seen through
''' the handler the window joins to it.
''' </summary>
Public Class CommandTests

    ' The item that shows a command in a bar or in its items' drop-downs, found by its text.
    Private Shared Function Item(ByVal items As ToolStripItemCollection, ByVal text As String) As ToolStripItem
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
    Private Shared Function MenuItem(ByVal ParamArray path() As String) As ToolStripItem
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
