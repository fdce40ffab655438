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
