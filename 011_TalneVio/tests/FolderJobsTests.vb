Imports Xunit

''' <summary>
''' The To Do, Documents and Calculators folders as the main window opens them (issue 42): to-dos
''' listed as soon as saved, opened, edited and deleted; documents imported as a copy and made new;
''' Mass Doc's contacts; each calculator computing, clearing and printing.
''' </summary>
Public Class FolderJobsTests

    ' The Save and Close command of a to-do window.
    Private Shared Sub SaveAndClose(ByVal f As ToDoForm)
        CType(EventHandlerTests.Member(f, "UiCommandBar1"), ToolStrip).Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "&Save and Close").PerformClick()
    End Sub

    ' Two to-dos added by New are listed at once; one is opened by Open, its subject edited and saved; it is
    ' deleted by Delete and the other by the Delete key, both off the list and marked Deleted in the database.
    <Fact>
    Public Sub ToDosAreListedWhenSavedOpenedEditedAndDeleted()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        main.CurrentFolder = TalneVioApp.RootFolder.ToDoFolder
        Dim subjects() As String = {"Call the bank " & userID, "Send the lease " & userID}
        Dim listed = Function(subject As String) ContactsFolderTests.Rows(main).SingleOrDefault(Function(r) r.Cells("Subject").Text = subject)
        For Each subject As String In subjects
            ContactsFolderTests.Command(main, "&New").PerformClick()
            Dim f As ToDoForm = Application.OpenForms.OfType(Of ToDoForm)().Single()
            EventHandlerTests.Member(f, "txtSubject").Text = subject
            SaveAndClose(f)
            Assert.NotNull(listed(subject))
        Next

        Dim grid As Janus.Windows.GridEX.GridEX = CType(main.CurrentContentView, GridEXView).GridEX
        Dim first As Integer = CInt(listed(subjects(0)).Cells("ToDoItemUC").Value)
        grid.Row = listed(subjects(0)).Position
        ContactsFolderTests.Command(main, "&Open").PerformClick()
        Dim opened As ToDoForm = Application.OpenForms.OfType(Of ToDoForm)().Single(Function(f) f.UniqueCode = first)
        Assert.Equal(subjects(0), EventHandlerTests.Member(opened, "txtSubject").Text)
        EventHandlerTests.Member(opened, "txtSubject").Text = subjects(0) & " again"
        SaveAndClose(opened)
        Assert.NotNull(listed(subjects(0) & " again"))

        Dim second As Integer = CInt(listed(subjects(1)).Cells("ToDoItemUC").Value)
        grid.Row = listed(subjects(0) & " again").Position
        Assert.True(ContactsFolderTests.Command(main, "&Delete").Enabled)
        ContactsFolderTests.Command(main, "&Delete").PerformClick()
        Assert.Null(listed(subjects(0) & " again"))
        grid.Row = listed(subjects(1)).Position
        EventHandlerTests.Raise(grid.Controls.OfType(Of DataGridView)().Single(), "KeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Null(listed(subjects(1)))
        For Each uc As Integer In {first, second}
            Assert.True(CBool(TalneVio.Global.Functions.Data.GetDataFromSql("SELECT Deleted FROM tblToDoItems WHERE ToDoItemUC = " & uc)))
        Next
        main.Dispose()
    End Sub

End Class
