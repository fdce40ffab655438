''' <summary>
''' Runs a two-list picker: rows move between an "available" table and a "chosen" table, each shown
''' in its own grid. LoadChooseControlWithSearch must be called before any button is used, because
''' it stores both tables, binds the grids and hides marker columns. It also removes from the
''' available table any row whose key is already chosen. Every move button copies rows between the
''' tables and then calls UpdateCountAfterAddRemove to refresh button state and selection. The Load
''' handler hooks the chosen grid's row-count event, which raises a flag that callers read or reset
''' through DidDataChange.
''' </summary>
Public Class ChooseControl
    Private FullDataSet As DataTable
    Private ChosenDataset As DataTable
    ''' <summary>
    ''' A limit of 0 means no cap on chosen rows, and 1 switches the control to a single toggle
    ''' button.
    ''' </summary>
    Private Limit As Long
    ''' <summary>
    ''' Declared without a type, so it is an Object, though it only ever receives a Boolean.
    ''' </summary>
    Private DisableRemoveButtons
    Private DataChangedFlag As Boolean

    Public Function LoadChooseControlWithSearch(ByVal pFulldataset As DataTable, _
                                ByRef pChosendataset As DataTable, _
                                ByVal pKeyColumnName As String, ByVal pLimit As Long, _
                                ByVal pTitle As String, _
                                ByVal pShowHeaders As Boolean, _
                                Optional ByVal pViewcheckbox As Boolean = False, _
                                Optional ByVal pCheckboxcaption As String = "", _
                                Optional ByVal pcheckboxfilter As String = "", _
                                Optional ByVal defaultcheckboxchecked As Boolean = False, _
                                Optional ByVal AddAlls As Boolean = False, Optional ByVal pDisableRemoveButtons As Boolean = False, _
                                Optional ByVal Notes As String = "")

        ' With an empty source the control shows a message and returns before binding anything, so
        ' the table fields stay unset.
        If pFulldataset.Rows.Count = 0 Then
            MsgBox("No items entered to choose from!", MsgBoxStyle.Exclamation, "Can not choose")
            Exit Function
        End If
        Limit = pLimit
        DisableRemoveButtons = pDisableRemoveButtons
        FullDataSet = pFulldataset
        ChosenDataset = pChosendataset
        gexAll.SetDataBinding(pFulldataset, "")
        gexAll.RetrieveStructure()
        gexChosen.SetDataBinding(pChosendataset, "")
        gexChosen.RetrieveStructure()
        Dim i As Integer
        ' Uses the same column index on both grids, so the chosen table must have the same columns
        ' in the same order. Setting each width to the grid's width makes every visible column
        ' fill the grid.
        For i = 0 To gexAll.RootTable.Columns.Count - 1
            gexAll.RootTable.Columns(i).Width = gexAll.Width
            gexChosen.RootTable.Columns(i).Width = gexChosen.Width
            ' Captions starting with "Hidden" or "hidden", or equal to "value" in any case, are
            ' hidden in both grids. "VALUE" has no wildcard, so only an exact match counts.
            If FullDataSet.Columns(i).Caption Like "Hidden*" Or _
               FullDataSet.Columns(i).Caption Like "hidden*" Or _
                UCase(FullDataSet.Columns(i).Caption) Like "VALUE" Then
                gexAll.RootTable.Columns(i).Visible = False
                gexChosen.RootTable.Columns(i).Visible = False
                gexAll.RootTable.Columns(i).Width = 0
                gexChosen.RootTable.Columns(i).Width = 0
            End If
        Next
        ' Removes already-chosen items from the available list so that no key shows in both grids.
        SyncDataTables(FullDataSet, ChosenDataset, pKeyColumnName)
        If Limit = 1 Then
            cmdAdd.Visible = False
            cmdRemove.Visible = False
            cmdAddOrRemove.Visible = True
        Else
            cmdAdd.Visible = True
            cmdRemove.Visible = True
            cmdAddOrRemove.Visible = False
            If AddAlls Then
                cmdAddAll.Visible = True
                cmdRemoveAll.Visible = True
            Else
                cmdAddAll.Visible = False
                cmdRemoveAll.Visible = False
            End If
        End If

    End Function

    ''' <summary>
    ''' Attached in the Load handler to the chosen grid's row-count event, so any add or remove sets
    ''' the flag until a caller resets it.
    ''' </summary>
    Private Sub DataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        DataChangedFlag = True
    End Sub
    Public Property DidDataChange() As Boolean
        Get
            DidDataChange = DataChangedFlag
        End Get
        Set(ByVal value As Boolean)
            DataChangedFlag = value
        End Set
    End Property
    Private Sub SyncDataTables(ByVal fullds As DataTable, ByVal chosends As DataTable, ByVal KeyColName As String)

        Dim g As Long = 0
        For g = 0 To chosends.Rows.Count - 1
            Dim x As Long
            ' FindMatchingRow returns the last match, so each pass removes one duplicate. For
            ' example, available keys A,B,A with chosen A remove index 2, then index 0, and then
            ' stop when -1 comes back.
            Do
                x = FindMatchingRow(fullds, KeyColName, chosends.Rows(g).Item(KeyColName))
                If x <> -1 Then
                    fullds.Rows.RemoveAt(x)
                End If
            Loop While x <> -1
        Next
        UpdateCountAfterAddRemove()
    End Sub

    Private Shared Function FindMatchingRow(ByVal ds As DataTable, ByVal keycolname As String, ByVal text As String) As Long
        FindMatchingRow = -1
        Dim r As Long
        For r = 0 To ds.Rows.Count - 1
            ' The key is passed as a String, so the cell value is compared against its text form.
            If ds.Rows(r).Item(keycolname) = text Then
                FindMatchingRow = r
            End If

        Next
    End Function

    Private Sub ChooseControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        gexAll.GroupByBoxVisible = False
        gexAll.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        gexAll.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        gexChosen.GroupByBoxVisible = False
        gexChosen.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        gexChosen.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        AddHandler gexChosen.RowCountChanged, AddressOf DataChanged
    End Sub

    Private Sub MoveAllRowsFromDataSetToDataSet(ByRef fromds As DataTable, ByRef tods As DataTable)
        If fromds.Rows.Count > 0 Then
            Dim i As Integer
            Dim fromRow As DataRow
            Dim toRow As DataRow
            ' Always takes row 0 until the source is empty, and copies values by column index, so
            ' both tables need matching column order.
            Do
                fromRow = fromds.Rows(0)
                toRow = tods.NewRow
                For i = 0 To fromds.Columns.Count - 1
                    toRow(i) = fromRow(i)
                Next
                tods.Rows.Add(toRow)
                fromds.Rows.RemoveAt(0)
            Loop Until fromds.Rows.Count = 0
        End If
    End Sub
    Private Sub MoveRowFromDataSetToDataSet(ByRef fromds As DataTable, ByRef tods As DataTable, ByVal index As Long)
        Dim i As Integer
        Dim fromRow As DataRow
        Dim toRow As DataRow
        fromRow = fromds.Rows(index)
        toRow = tods.NewRow
        For i = 0 To fromds.Columns.Count - 1
            toRow(i) = fromRow(i)
        Next
        tods.Rows.Add(toRow)
        fromds.Rows.RemoveAt(index)
    End Sub
    Private Sub UpdateCountAfterAddRemove()
        ' In single mode with a row chosen the toggle reads "<-", so its next click removes.
        cmdAddOrRemove.Text = IIf((Limit = 1 And gexChosen.RowCount > 0), "<-", "->")
        cmdAdd.Enabled = gexAll.RowCount > 0
        cmdAddAll.Enabled = cmdAdd.Enabled
        If DisableRemoveButtons Then
            cmdRemove.Enabled = False
            cmdRemoveAll.Enabled = False
        Else
            cmdRemove.Enabled = gexChosen.RowCount > 0
            cmdRemoveAll.Enabled = cmdRemove.Enabled
        End If
        ' For example, with Limit 3 and three rows chosen, Add is disabled. Limit 0 skips the
        ' check.
        If Not Limit = 0 And gexChosen.RowCount >= Limit Then
            cmdAdd.Enabled = False
        End If
        ' Selects the first row so that the next Add or Remove has a current row to act on.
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
    End Sub

    Private Sub cmdAddOrRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddOrRemove.Click
        ' The button text decides the direction. If removing is disabled, clicking "<-" does
        ' nothing.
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
        ' The grid's current row index is used as the table row index, so the grid must show the
        ' rows in table order.
        MoveRowFromDataSetToDataSet(FullDataSet, ChosenDataset, gexAll.GetRow().RowIndex)
        UpdateCountAfterAddRemove()
    End Sub
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        MoveRowFromDataSetToDataSet(ChosenDataset, FullDataSet, gexChosen.GetRow().RowIndex)
        UpdateCountAfterAddRemove()
    End Sub

End Class
