Imports System.Reflection
Imports Xunit

''' <summary>
''' The folder lists of the main window: a GridEX view as the program joins it.
''' </summary>
Public Class GridViewTests

    ' The Contacts folder lists the database's contacts; moving the current row moves the reading
    ' pane to that contact. The To Do folder's view saved in the layout file comes back in a new
    ' folder with the columns, widths and sort of its layout.
    <Fact>
    Public Sub ContactsListFollowsTheCurrentRowAndAFoldersSavedLayoutComesBack()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim ucs As New List(Of Integer)
        For Each name As String In {"Grid A " & userID, "Grid B " & userID}
            ucs.Add((New SRBusinessLogic.SRBLAddressBook).SaveContactInfo("", New ZallaLix.clsAddressBookCompany With {.CompanyName = name, .FileAs = name}))
        Next
        ' a main window of its own, whose Contacts folder loads the contacts just saved (one left by another test has
        ' its Contacts folder loaded already)
        If TalneVioApp.MainForm IsNot Nothing Then TalneVioApp.MainForm.Dispose()
        WindowsOpenTests.WithMainWindow()
        Dim main As MainForm = TalneVioApp.MainForm
        main.CurrentFolder = TalneVioApp.RootFolder.ContactsFolder
        Dim grid As Janus.Windows.GridEX.GridEX = CType(main.CurrentContentView, ContactsGridEXView).GridEX
        Dim rows As List(Of Janus.Windows.GridEX.GridEXRow) = grid.GetRows().Where(Function(r) r.RowType = Janus.Windows.GridEX.RowType.Record).ToList()
        Dim b As Janus.Windows.GridEX.GridEXRow = rows.Single(Function(r) r.Cells("ABookFileAs").Text = "Grid B " & userID)
        Assert.Equal(CStr(ucs(1)), b.Cells("ABookUniqueCode").Text)

        grid.Row = rows.Single(Function(r) r.Cells("ABookFileAs").Text = "Grid A " & userID).Position
        grid.Row = b.Position
        Assert.Equal(CStr(ucs(1)), CType(EventHandlerTests.Member(main.CurrentFolder.PreviewControl, "txtHoldUniqueCode"), Control).Text)

        ' A click on a column header sorts the list, which still shows its rows.
        Dim view As DataGridView = grid.Controls.OfType(Of DataGridView)().Single()
        GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(view,
            {New DataGridViewCellMouseEventArgs(view.Columns("ABookFileAs").Index, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))})
        Assert.Equal(SortOrder.Ascending, view.Columns("ABookFileAs").HeaderCell.SortGlyphDirection)
        Assert.Equal(grid.RowCount, view.RowCount)
        Assert.True(view.RowCount >= 2)

        ' The layout file (SRApp.nws) keeps the To Do folder on its Completed view.
        For Each done As Boolean In {True, False}
            Dim uc As Integer = (New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")).GetNextUniqueCode("tblToDoItems", "ToDoItemUC", "", 0, False)
            Call (New SRBusinessLogic.SRBLToDos).SaveTodo(New ZallaLix.clsToDos With {.ToDoItemUC = uc, .Subject = "Grid " & done & " " & userID, .Completed = done, .WhoEntered = userID, .RelatedUsers = userID}, True)
        Next
        Dim folderViews As ConfigDataSet.FolderViewsDataTable = TalneVioApp.ConfigDataSet.FolderViews
        If folderViews.FindByFolderName("To Do") Is Nothing Then folderViews.Rows.Add("To Do")
        folderViews.FindByFolderName("To Do").LayoutName = "Completed"
        Dim toDo As New ToDoFolder
        main.CurrentFolder = toDo
        grid = CType(toDo.CurrentContentView, ToDoGridEXView).GridEX
        Assert.Equal("Completed", grid.CurrentLayout.Key)
        Assert.Equal({"Grid True " & userID}, grid.GetRows().Select(Function(r) r.Cells("Subject").Text).Where(Function(t) t.EndsWith(userID)))
        Dim shown As DataGridView = grid.Controls.OfType(Of DataGridView)().Single()
        Assert.Equal({"Icon", "Completed", "DueDateTime", "Subject", "Notes", "AppointmentCategory", "Priority"}, shown.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.Name))
        Assert.Equal(140, shown.Columns("Notes").Width)
        Assert.Equal(SortOrder.Ascending, shown.Columns("AppointmentCategory").HeaderCell.SortGlyphDirection)
        Dim saved As New ConfigDataSet.FolderViewsDataTable
        toDo.SaveViewSettings(saved)
        Assert.Equal("Completed", saved.FindByFolderName("To Do").LayoutName)
    End Sub

    ' A reading pane bound to a folder's data, then to none (its fields disabled), shows the next data it is bound to
    ' in fields enabled again.
    <Fact>
    Public Sub AReadingPaneBoundToDataAgainHasItsFieldsEnabled()
        Using pane As New PropertyDataControl
            For Each data As DataSet In {New SRBusinessLogic.TalneVioDataSet, Nothing, New SRBusinessLogic.TalneVioDataSet}
                pane.DataSource = data
            Next
            Assert.True(CType(EventHandlerTests.Member(pane, "txtFileAsName"), Control).Enabled)
        End Using
    End Sub

End Class
