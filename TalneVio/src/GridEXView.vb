Imports Janus.Windows.GridEX

''' <summary>
''' Base of the list views that show a folder in a GridEX grid (contacts, properties, deals,
''' to-dos, documents). It holds the grid, the view's command bars and the column header menu
''' (cmHeader); each grid layout of a view is one of its folder views.
''' </summary>
Public Class GridEXView

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' One folder view per layout the view's grid defines, child layouts included (the To Do
    ''' view's Current, Overdue and Completed under All), named by the layout's description.
    ''' </summary>
    Public Overrides Function GetDefinedViews() As FolderView()
        Dim views As New List(Of FolderView)
        AddDefinedViews(GridEX.Layouts, views)
        Return views.ToArray
    End Function

    Private Shared Sub AddDefinedViews(ByVal layouts As GridEXLayoutCollection, ByVal views As List(Of FolderView))
        For Each layout As GridEXLayout In layouts
            views.Add(New FolderView(layout.Description, ContentViewType.GridView, layout.Key))
            AddDefinedViews(layout.ChildLayouts, views)
        Next
    End Sub

    ''' <summary>
    ''' Views override this to react to a new selection; the base raises CurrentItemChanged.
    ''' </summary>
    Public Overridable Sub GridEX_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        OnCurrentItemChanged(EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Brings the main window's commands up to date with the view's rows and selection.
    ''' </summary>
    Protected Sub EnableCommands()
        If TalneVioApp.MainForm IsNot Nothing Then TalneVioApp.MainForm.EnableCommands()
    End Sub

    ''' <summary>
    ''' Binds the grid again to the view's data (the folder's DataProvider), same table.
    ''' </summary>
    Public Overrides Sub RefreshGrid()
        GridEX.SetDataBinding(DataSource, GridEX.DataMember)
        GridEX.Refetch()
    End Sub

    ''' <summary>
    ''' Takes the quick search's filter off the grid, so that it shows every row again.
    ''' </summary>
    Public Overrides Sub ResetGrid(Optional ByVal ClearSearch As Boolean = False)
        GridEX.RootTable.RemoveFilter()
    End Sub

    Public Overrides ReadOnly Property ItemCount() As Integer
        Get
            Return GridEX.RowCount
        End Get
    End Property

    Public Overrides ReadOnly Property CurrentItem() As Object
        Get
            Return GridEX.GetRow()
        End Get
    End Property

    Public Overrides ReadOnly Property IsRecord() As Boolean
        Get
            Return GridEX.GetRow() IsNot Nothing AndAlso GridEX.GetRow().RowType = RowType.Record
        End Get
    End Property

    ''' <summary>
    ''' A record row can be edited; views add their own rights checks on top.
    ''' </summary>
    Public Overrides ReadOnly Property CanEdit() As Boolean
        Get
            Return IsRecord
        End Get
    End Property

    Public Overrides ReadOnly Property ControlCommandManager() As Janus.Windows.UI.CommandBars.UICommandManager
        Get
            Return commandManager
        End Get
    End Property

    ''' <summary>
    ''' A right click on the column headers opens the header menu.
    ''' </summary>
    Private Sub GridEX_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX.MouseUp
        If e.Button = MouseButtons.Right AndAlso GridEX.HitTest(e.X, e.Y) = GridArea.ColumnHeader Then
            cmHeader.Show(GridEX)
        End If
    End Sub

    Private Sub cmdGroupByBox_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles cmdGroupByBox.Click
        GridEX.GroupByBoxVisible = Not GridEX.GroupByBoxVisible
        cmdGroupByBox.IsChecked = GridEX.GroupByBoxVisible
    End Sub

End Class
