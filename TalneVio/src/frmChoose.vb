' A two-list picker dialog that moves rows of a DataTable between an "available" grid (gexAll) and
' a "chosen" grid (gexChosen). OpenChooseFormWithSearch binds a copy of the source table and the
' caller's own chosen table. It hides marker columns, strips already-chosen rows from the copy,
' sets which buttons show, and opens the form through the main form's dialog host. Each add or
' remove copies cell values by column position into the other table, deletes the source row, and
' then calls UpdateCountAfterAddRemove to re-check buttons against Limit. Typing in txtSearch
' jumps to a matching row in gexAll.
Imports SRCustomControls
Imports TalneVio.Global.Functions

Public Class frmChoose
    Inherits SRForm

#Region "Data"
    ''' <summary>
    ''' Private copy of the caller's table, so removing chosen rows from it never touches the
    ''' caller's original.
    ''' </summary>
    Dim FullDataSet As DataTable
    ''' <summary>
    ''' The caller's own table object, so every add or remove made in the dialog is already visible
    ''' to the caller when the dialog closes.
    ''' </summary>
    Dim ChosenDataset As DataTable

    ''' <summary>
    ''' Maximum number of chosen rows, where 0 means no limit. A value of 1 switches the form to the
    ''' single toggle button.
    ''' </summary>
    Dim Limit As Long
    ''' <summary>
    ''' Holds the Boolean passed to the opener. When it is true, both remove buttons stay disabled
    ''' and the toggle button will not remove.
    ''' </summary>
    Dim DisableRemoveButtons As Object
    Dim AutoSizeColumns As Boolean

    ''' <summary>
    ''' Key column that SyncDataTables uses to match chosen rows against available ones.
    ''' </summary>
    Dim KeyColName As String
#End Region

    ''' <summary>
    ''' No return value is ever assigned, so callers get Nothing. The result reaches them through
    ''' the rows of chosendataset.
    ''' </summary>
    Public Shared Function OpenChooseFormWithSearch(ByVal fulldataset As DataTable, ByRef chosendataset As DataTable, ByVal KeyColumnName As String, ByVal Limit As Long, ByVal Title As String, ByVal ShowHeaders As Boolean, Optional ByVal viewcheckbox As Boolean = False, Optional ByVal checkboxcaption As String = "", Optional ByVal checkboxfilter As String = "", Optional ByVal defaultcheckboxchecked As Boolean = False, Optional ByVal AddAlls As Boolean = False, Optional ByVal DisableRemoveButtons As Boolean = False, Optional ByVal Notes As String = "", Optional ByVal AutoSizeColumns As Boolean = False, Optional ByVal noItemsMsg As String = "") As Object
        ' With nothing to choose from, a message is shown and the form is never built, so the
        ' chosen table is left as it was.
        If fulldataset.Rows.Count = 0 Then
            If noItemsMsg = "" Then
                MsgBox("No items entered to choose from!", MsgBoxStyle.Exclamation, Title:="Can not choose")
            Else
                MsgBox(noItemsMsg, MsgBoxStyle.Exclamation, Title:="Can not choose")
            End If
            Exit Function
        End If

        Dim choosecols As New frmChoose

        choosecols.KeyColName = KeyColumnName
        choosecols.Limit = Limit
        choosecols.DisableRemoveButtons = DisableRemoveButtons

        choosecols.FullDataSet = fulldataset.Copy
        choosecols.ChosenDataset = chosendataset

        choosecols.gexAll.SetDataBinding(choosecols.FullDataSet, "")
        choosecols.gexAll.RetrieveStructure()
        choosecols.gexChosen.SetDataBinding(choosecols.ChosenDataset, "")
        choosecols.gexChosen.RetrieveStructure()

        Dim x As Integer
        ' Columns are matched by position x across gexAll, gexChosen and FullDataSet, so the
        ' chosen table must have at least as many columns, in the same order. Every column first
        ' gets the full grid width, and hidden ones are then cut to zero.
        For x = 0 To choosecols.gexAll.RootTable.Columns.Count - 1
            choosecols.gexAll.RootTable.Columns(x).Width = choosecols.gexAll.Width
            choosecols.gexChosen.RootTable.Columns(x).Width = choosecols.gexChosen.Width
            ' Examples: captions "HiddenId", "hiddenCode" and "Value" (uppercased to "VALUE") are
            ' hidden in both grids.
            If choosecols.FullDataSet.Columns(x).Caption Like "Hidden*" Or
                choosecols.FullDataSet.Columns(x).Caption Like "hidden*" Or
                UCase(choosecols.FullDataSet.Columns(x).Caption) Like "VALUE" Then
                choosecols.gexAll.RootTable.Columns(x).Visible = False
                choosecols.gexChosen.RootTable.Columns(x).Visible = False
                choosecols.gexAll.RootTable.Columns(x).Width = 0
                choosecols.gexChosen.RootTable.Columns(x).Width = 0
            End If
        Next

        ''Sync the chosen dataset (if necessary)
        choosecols.SyncDataTables(choosecols.FullDataSet, choosecols.ChosenDataset, KeyColumnName)

        choosecols.lblTitle.Text = Title
        If Notes = "" Then
            choosecols.lblNote.Text = ""
        Else
            choosecols.lblNote.Text = "Note: " & Notes
        End If

        ' With a limit of 1 only the toggle button shows. Otherwise separate Add and Remove
        ' buttons show, plus the All buttons when AddAlls is set.
        If Limit = 1 Then
            choosecols.cmdAdd.Visible = False
            choosecols.cmdRemove.Visible = False
            choosecols.cmdAddOrRemove.Visible = True
            choosecols.cmdAddAll.Visible = False
            choosecols.cmdRemoveAll.Visible = False
        Else
            choosecols.cmdAdd.Visible = True
            choosecols.cmdRemove.Visible = True
            choosecols.cmdAddOrRemove.Visible = False
            If AddAlls Then
                choosecols.cmdAddAll.Visible = True
                choosecols.cmdRemoveAll.Visible = True
            Else
                choosecols.cmdAddAll.Visible = False
                choosecols.cmdRemoveAll.Visible = False
            End If
        End If

        choosecols.AutoSizeColumns = AutoSizeColumns
        If AutoSizeColumns = True Then
            choosecols.gexChosen.AutoSizeColumns()
            choosecols.gexAll.AutoSizeColumns()
        End If

        ' From here on the buttons, double-clicks and search run until cmdOK closes the form
        ' through the same host.
        TalneVioApp.MainForm.DisplayDialogForm(choosecols)
    End Function

    ''' <summary>
    ''' For each chosen row, matching rows are looked up and removed from fullds by key until none
    ''' are left, so duplicates all go. Example: available keys A,B,B,C with chosen B leaves A,C.
    ''' The button states are then refreshed.
    ''' </summary>
    Private Sub SyncDataTables(fullds As DataTable, chosends As DataTable, KeyColName As String)
        'Call this after pll up the dataset to ensure chosen values in chosendataset are removed from full dataset
        'This is typically called when a form is being 'reopened' any retrieving data from the database
        Dim x As Long
        For x = 0 To chosends.Rows.Count - 1
            Dim rowindex As Long
            Do
                rowindex = FindMatchingRow(fullds, KeyColName, chosends.Rows(x)(KeyColName))
                If rowindex <> -1 Then fullds.Rows.RemoveAt(rowindex)
            Loop Until rowindex = -1
        Next
        UpdateCountAfterAddRemove()
    End Sub
    ''' <summary>
    ''' Scans every row and keeps overwriting the result, so it returns the index of the last match,
    ''' or -1 when none matches or the table is empty.
    ''' </summary>
    Private Shared Function FindMatchingRow(ds As DataTable, Keycolname As String, text As String) As Long
        Dim rowindex As Long = -1

        Dim x As Long
        For x = 0 To ds.Rows.Count - 1
            If ds.Rows(x)(Keycolname) = text Then rowindex = x
        Next
        Return rowindex
    End Function

    ''' <summary>
    ''' Grids are made read-only without headers. The first visible column of gexAll becomes the
    ''' search column for both grids and for txtSearch. If no column is visible, displaycolumnname
    ''' stays empty and searching is switched off.
    ''' </summary>
    Private Sub frmChoose_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        gexAll.GroupByBoxVisible = False
        gexAll.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        gexAll.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False

        Dim x As Integer
        For x = 0 To gexAll.RootTable.Columns.Count - 1
            If gexAll.RootTable.Columns(x).Visible = True Then
                gexAll.SearchColumn = gexAll.RootTable.Columns(x)
                gexAll.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.FirstCharacter
                gexChosen.SearchColumn = gexChosen.RootTable.Columns(x)
                gexChosen.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.FirstCharacter
                displaycolumnname = gexAll.RootTable.Columns(x).Key
                Exit For
            End If
        Next
        gexChosen.GroupByBoxVisible = False
        gexChosen.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        gexChosen.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False

        QuickSearchText = ""

        Display.CenterForm(Me)
    End Sub

    ''' <summary>
    ''' Always copies row 0 and then removes it until the source is empty. Values go across by
    ''' column position, so both tables need the same layout. An empty source does nothing.
    ''' </summary>
    Private Sub MoveAllRowsFromDataSetToDataSet(ByRef fromds As DataTable, ByRef tods As DataTable)
        If fromds.Rows.Count > 0 Then
            Do
                Dim existingrow As DataRow = fromds.Rows(0)
                Dim newrow As DataRow = tods.NewRow

                Dim col As Integer
                For col = 0 To fromds.Columns.Count - 1
                    newrow(col) = existingrow(col)
                Next
                tods.Rows.Add(newrow)
                fromds.Rows.RemoveAt(0)
            Loop Until fromds.Rows.Count = 0
        End If
    End Sub
    ''' <summary>
    ''' index is used directly as a position in fromds.Rows. The callers pass the grid's current
    ''' RowIndex for it.
    ''' </summary>
    Private Sub MoveRowFromDataSetToDataSet(ByRef fromds As DataTable, ByRef tods As DataTable, ByVal index As Long)
        Dim existingrow As DataRow = fromds.Rows(index)
        Dim newrow As DataRow = tods.NewRow

        Dim col As Integer
        For col = 0 To fromds.Columns.Count - 1
            newrow(col) = existingrow(col)
        Next
        tods.Rows.Add(newrow)
        fromds.Rows.RemoveAt((index))
    End Sub

    ''' <summary>
    ''' The toggle shows "&lt;-" only when Limit is 1 and a row is chosen.
    ''' </summary>
    Private Sub UpdateCountAfterAddRemove()
        cmdAddOrRemove.Text = IIf(Limit = 1 And gexChosen.RowCount > 0, "<-", "->")
        cmdAdd.Enabled = (gexAll.RowCount > 0)
        cmdAddAll.Enabled = cmdAdd.Enabled
        If DisableRemoveButtons Then
            cmdRemove.Enabled = False
            cmdRemoveAll.Enabled = False
        Else
            cmdRemove.Enabled = (gexChosen.RowCount > 0)
            cmdRemoveAll.Enabled = cmdRemove.Enabled
        End If

        ' Example with Limit 3: three chosen rows disable Add. One chosen plus five available
        ' makes 6, which is more than 3, so Add All is disabled.
        If Limit <> 0 And gexChosen.RowCount >= Limit Then cmdAdd.Enabled = False
        If Limit <> 0 And gexChosen.RowCount + gexAll.RowCount > Limit Then cmdAddAll.Enabled = False

        ' Reset so the next search reselects its row even when it matches the previous one.
        selectedindex = -1

        ' Selecting the first row of each grid gives GetRow a current row for the next Add or
        ' Remove.
        If gexAll.RowCount > 0 Then
            gexAll.SelectedItems.Clear()
            gexAll.SelectedItems.Add(0)
            gexAll.SelectCurrentCellText()
            gexAll.Select()
        End If
        If gexChosen.RowCount > 0 Then
            gexChosen.SelectedItems.Clear()
            gexChosen.SelectedItems.Add(0)
            gexChosen.SelectCurrentCellText()
            gexChosen.Select()
        End If

        If AutoSizeColumns = True Then
            gexChosen.AutoSizeColumns()
            gexAll.AutoSizeColumns()
        End If
    End Sub

#Region "Button Clicks"
    ''' <summary>
    ''' The action is chosen by the button's caption. When removal is disabled, clicking "&lt;-"
    ''' does nothing.
    ''' </summary>
    Private Sub cmdAddOrRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddOrRemove.Click
        If cmdAddOrRemove.Text = "->" Then
            cmdAdd_Click(sender, e)
            cmdAddOrRemove.Text = "<-"
        ElseIf Not DisableRemoveButtons Then
            cmdRemove_Click(sender, e)
            cmdAddOrRemove.Text = "->"
        End If
    End Sub

    Private Sub cmdAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAll.Click
        MoveAllRowsFromDataSetToDataSet(FullDataSet, ChosenDataset)
        UpdateCountAfterAddRemove()
    End Sub

    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        MoveAllRowsFromDataSetToDataSet(ChosenDataset, FullDataSet)
        UpdateCountAfterAddRemove()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        ' Uses whichever row is current in gexAll. UpdateCountAfterAddRemove keeps this button
        ' disabled when gexAll is empty.
        Dim rowindex As Long = gexAll.GetRow.RowIndex
        MoveRowFromDataSetToDataSet(FullDataSet, ChosenDataset, rowindex)
        UpdateCountAfterAddRemove()
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim rowindex As Long = gexChosen.GetRow.RowIndex
        MoveRowFromDataSetToDataSet(ChosenDataset, FullDataSet, rowindex)
        UpdateCountAfterAddRemove()
    End Sub

    ''' <summary>
    ''' No cancel path exists. Every move has already been applied to the caller's chosen table, so
    ''' closing keeps it.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Close()
        Dispose()
    End Sub

    Private Sub gexAll_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexAll.DoubleClick
        ' Checking cmdAdd.Enabled makes double-click obey Limit and the empty-grid rule just like
        ' the button.
        If cmdAdd.Enabled Then
            cmdAdd_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub gexChosen_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexChosen.DoubleClick
        ' Checking cmdRemove.Enabled makes double-click obey DisableRemoveButtons.
        If cmdRemove.Enabled Then
            cmdRemove_Click(Nothing, Nothing)
        End If
    End Sub
#End Region

#Region "Quick Search"
    ''' <summary>
    ''' Key of the first visible column, set in Load. When it is empty, search and bold formatting
    ''' are skipped.
    ''' </summary>
    Private displaycolumnname As String

    ''' <summary>
    ''' Row last selected by the search, or -1 when none is selected. It is cleared after every add
    ''' or remove.
    ''' </summary>
    Private selectedindex As Long = -1

    Private QuickSearchText As String
    ''' <summary>
    ''' The trimmed search text is passed to the helper, and the gexAll row index it returns is
    ''' used. The grid is updated only when a row is found and it differs from the last one
    ''' selected, so typing more characters that still match the same row causes no redraw. The
    ''' selection is then moved, repainted and scrolled into view.
    ''' </summary>
    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        If displaycolumnname = "" Then Exit Sub
        Dim rowindex As Long = GridEx.FindInGridexGetIndex(gexAll, displaycolumnname, Trim(txtSearch.Text), -1, True)
        If rowindex > -1 AndAlso rowindex <> selectedindex Then
            GridEx.SetSelectedCellBold(gexAll, displaycolumnname, True, False)
            gexAll.Row = rowindex
            gexAll.SelectedItems.Clear()
            gexAll.SelectedItems.Add(rowindex)
            selectedindex = rowindex
            Application.DoEvents()
            gexAll.Refresh()
            Application.DoEvents()
            gexAll.Refresh()
            gexAll.EnsureVisible(rowindex)
        End If
    End Sub
#End Region

#Region "Row Formatting"
    ''' <summary>
    ''' Once a search has selected a row, the bold cell style is applied again each time gexAll
    ''' formats a row.
    ''' </summary>
    Private Sub gexAll_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles gexAll.FormattingRow
        If displaycolumnname = "" Then Exit Sub
        If selectedindex >= 0 Then
            GridEx.SetSelectedCellBold(gexAll, displaycolumnname, True, True)
        End If
    End Sub
#End Region

End Class
