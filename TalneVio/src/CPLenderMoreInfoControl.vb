' Edits a lender profile's extra details: a lender-type combo, three text fields, and an editable
' grid of closing costs with a running total and a row count. LoadMoreInfoControl must be called
' first: it keeps the profile object, fills the controls from it, and binds a DataTable built from
' the profile's closing-cost collection to the grid. Only after that does it attach the change
' handlers and clear the changed flag. LoadMoreInfoObject later writes the controls back into the
' same profile, rebuilding the collection from the grid's table. Grid handlers reject empty or
' duplicate names and keep the count label and total current.
Option Explicit On

Public Class CPLenderMoreInfoControl

    Event ChangedItems(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Set by DataChanged, cleared at the end of loading, copied into MarkToSave by
    ''' LoadMoreInfoObject, and readable or resettable through DidDataChange.
    ''' </summary>
    Private DataChangedFlag As Boolean
    ''' <summary>
    ''' The profile passed to LoadMoreInfoControl; LoadMoreInfoObject writes into this same object
    ''' rather than returning a new one.
    ''' </summary>
    Private ProfileMoreInfo As ZallaLix.clsAddressBookProfileMoreInfoLender
    Private myCaller As Object

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Entry point that fills the control from a profile; the caller must run it before
    ''' LoadMoreInfoObject, which relies on ProfileMoreInfo and the grid's bound DataTable.
    ''' </summary>
    Public Sub LoadMoreInfoControl(ByRef CallerForm As Object, ByVal ProfileMoreInfo As ZallaLix.clsAddressBookProfileMoreInfoLender)

        Me.ProfileMoreInfo = ProfileMoreInfo
        myCaller = CallerForm

        'first, load up the combos
        SetupDropdowns()

        'stick data into controls
        With ProfileMoreInfo

            ' The combo is filled by SetupDropdowns above, so the stored key can be matched to an
            ' item here.
            Global.TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(Me.cmbLenderType, .LenderTypeUC_FK)
            Me.txtCautionaryPointers.Text = .CautionaryPointers
            Me.txtSpecialRestrictions.Text = .SpecialRestrictions
            Me.txtItemsToRequestInModificationLetter.Text = .ItemsToRequestInModificationLetter

            'fill gex
            Dim dt As DataTable = ConvertClosingCostColToDT(.ClosingCostCollection)
            ' The grid's DataSource becomes this DataTable, which LoadMoreInfoObject later reads
            ' back.
            Global.TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(Me.gexClosingCosts, dt, True, False, True, False, False, False)

        End With

        'grid set up
        Dim sql As String
        ' The lookup name is used as both value and display, so a Name cell holds the plain text
        ' that the duplicate checks compare.
        sql = "SELECT LookupLenderClosingCostName as Value, LookupLenderClosingCostName as Display " & _
              "FROM tblLookupLenderClosingCost " & _
              "ORDER BY LookupLenderClosingCostName"

        ' The value list targets the "Name" column, which exists only after the grid was filled
        ' above.
        Global.TalneVio.Global.Functions.GridEx.FillGridExValueList(Me.gexClosingCosts, sql, "Name", True)

        Me.gexClosingCosts.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gexClosingCosts.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gexClosingCosts.RootTable.Columns("Name").Width = 150
        Me.gexClosingCosts.RootTable.Columns("Amount").Width = 100
        Me.gexClosingCosts.RootTable.Columns("Comment").Width = 200

        ' The total shown at load is the sum of the rows copied from the profile.
        CalculateTotalClosingCosts()

        'handle data changed
        AddHandler Me.cmbLenderType.SelectedIndexChanged, AddressOf Me.DataChanged
        AddHandler Me.txtCautionaryPointers.TextChanged, AddressOf Me.DataChanged
        AddHandler Me.txtSpecialRestrictions.TextChanged, AddressOf Me.DataChanged
        AddHandler Me.txtItemsToRequestInModificationLetter.TextChanged, AddressOf Me.DataChanged
        AddHandler Me.gexClosingCosts.RecordAdded, AddressOf Me.DataChanged
        AddHandler Me.gexClosingCosts.RecordsDeleted, AddressOf Me.DataChanged
        AddHandler Me.gexClosingCosts.RecordUpdated, AddressOf Me.DataChanged
        ' Handlers were attached only after every control was filled, and the flag is cleared
        ' last, so loading does not count as an edit or raise ChangedItems.
        DataChangedFlag = False

    End Sub

    ''' <summary>
    ''' The query supplies the aliased columns Hidden_UC, Name, Amount and Comment; the -1 key
    ''' filter takes the table's shape rather than stored costs. One row is then added per
    ''' collection item, so a two-item collection gives a two-row table.
    ''' </summary>
    Private Function ConvertClosingCostColToDT(ByVal ccc As ZallaLix.clsAddressBookProfileMoreInfoLenderClosingCostCollection) As DataTable
        Dim sql As String
        sql = "SELECT ABookProfileLenderMoreInfoClosingCostUC AS Hidden_UC, " & _
                    "ClosingCostName AS Name, " & _
                    "ClosingCostAmount AS Amount, " & _
                    "ClosingCostComment AS Comment " & _
                "FROM tblABookProfileLenderMoreInfoClosingCost " & _
                "WHERE ABookProfileLenderMoreInfoClosingCostUC=-1"
        Dim dt As DataTable
        dt = Global.TalneVio.Global.Functions.Data.GetDataTable(sql, False)

        Dim i As Integer

        For i = 0 To ccc.Count - 1

            Dim row As DataRow
            row = dt.NewRow

            row("Hidden_UC") = ccc.Item(i).ABookProfileLenderMoreInfoClosingCostUC
            row("Name") = ccc.Item(i).ClosingCostName
            row("Amount") = ccc.Item(i).ClosingCostAmount
            row("Comment") = ccc.Item(i).ClosingCostComment

            dt.Rows.Add(row)

        Next

        Return dt

    End Function

    ''' <summary>
    ''' Reverse of ConvertClosingCostColToDT; every row of the table becomes a new closing-cost
    ''' object in a fresh collection.
    ''' </summary>
    Private Function ConvertClosingCostDTToCol(ByVal dt As DataTable) As ZallaLix.clsAddressBookProfileMoreInfoLenderClosingCostCollection
        Dim ccc As New ZallaLix.clsAddressBookProfileMoreInfoLenderClosingCostCollection
        Dim c As ZallaLix.clsAddressBookProfileMoreInfoLenderClosingCost

        Dim i As Integer

        For i = 0 To dt.Rows.Count - 1

            c = New ZallaLix.clsAddressBookProfileMoreInfoLenderClosingCost

            ' Appending "" turns DBNull into an empty string, so Val yields 0. A row added in the
            ' grid without a Hidden_UC therefore gets key 0, and a blank Amount becomes 0.
            c.ABookProfileLenderMoreInfoClosingCostUC = Val(dt.Rows.Item(i).Item("Hidden_UC") & "")
            c.ClosingCostName = CType(dt.Rows.Item(i).Item("Name") & "", String)
            c.ClosingCostAmount = Val(dt.Rows.Item(i).Item("Amount") & "")
            c.ClosingCostComment = CType(dt.Rows.Item(i).Item("Comment") & "", String)

            ccc.Add(c)

        Next

        Return ccc

    End Function

    Private Sub SetupDropdowns()
        'load combos
        Dim sql As String

        sql = "SELECT LookupLenderTypeUC AS Value, LookupLenderTypeName AS Display " & _
              "FROM tblLookupLenderType " & _
              "ORDER BY LookupLenderTypeName"
        Global.TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(Me.cmbLenderType, sql, True, False)

    End Sub

    ''' <summary>
    ''' Copies the control values back into the profile, typically just before it is saved.
    ''' </summary>
    Public Sub LoadMoreInfoObject()

        'stick data into obj
        With ProfileMoreInfo

            ' MarkToSave mirrors whether any edit was seen since loading or since DidDataChange
            ' was last reset.
            .MarkToSave = DataChangedFlag

            .LenderTypeUC_FK = Global.TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(Me.cmbLenderType)
            .CautionaryPointers = Me.txtCautionaryPointers.Text
            .SpecialRestrictions = Me.txtSpecialRestrictions.Text
            .ItemsToRequestInModificationLetter = Me.txtItemsToRequestInModificationLetter.Text

            If Not .ClosingCostCollection Is Nothing Then .ClosingCostCollection = Nothing
            ' Commits any cell still being edited into the DataTable, so that edit is included in
            ' the conversion below.
            Me.gexClosingCosts.UpdateData()
            .ClosingCostCollection = ConvertClosingCostDTToCol(Me.gexClosingCosts.DataSource)

        End With

    End Sub

    ''' <summary>
    ''' Shared handler for every wired control event. It is also called directly after a removal,
    ''' and it raises ChangedItems so the host form hears of each edit.
    ''' </summary>
    Private Sub DataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'float change up
        DataChangedFlag = True
        RaiseEvent ChangedItems(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Lets the host read the edit state or reset it, for example after saving.
    ''' </summary>
    Public Property DidDataChange() As Boolean
        Get
            Return DataChangedFlag
        End Get
        Set(ByVal Value As Boolean)
            DataChangedFlag = Value
        End Set
    End Property

    Private Sub CalculateTotalClosingCosts()

        ' Sums the Amount column; amounts 100 and 250.5 give 350.5.
        Me.txtTotalClosingCosts.Value = Val(Global.TalneVio.Global.Functions.GridEx.GetGridExColumnTotal(Me.gexClosingCosts, "Amount"))

    End Sub

    Private Sub gexClosingCosts_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexClosingCosts.RowCountChanged

        ' For example, three rows show "3 Closing Cost(s)".
        Me.lblClosingCostsCount.Text = gexClosingCosts.RowCount & " Closing Cost(s)"

    End Sub

    Private Sub gexClosingCosts_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexClosingCosts.SelectionChanged

        ' With no rows, the remove button's state is left unchanged.
        If Me.gexClosingCosts.RowCount <> 0 Then

            ' Removal is enabled only when the selection is a data record, not another row type
            ' such as the new-record row.
            If Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(Me.gexClosingCosts) = Janus.Windows.GridEX.RowType.Record Then
                Me.cmdRemoveClosingCost.Enabled = True
            Else
                Me.cmdRemoveClosingCost.Enabled = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Validates the new-row entry before it is committed; setting Cancel keeps the row in edit so
    ''' the user can correct the Name.
    ''' </summary>
    Private Sub gexClosingCosts_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gexClosingCosts.AddingRecord

        Dim ClosingCostName As String
        ClosingCostName = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexClosingCosts, "Name", True, True)

        'make sure something is entered
        If ClosingCostName = "" Then
            Global.TalneVio.Global.MsgBoxes.MissingInfo("a 'Name'!")
            Me.gexClosingCosts.Col = Me.gexClosingCosts.RootTable.Columns("Name").Position
            e.Cancel = True
        ElseIf Global.FenriLio.Functions.DataTableHelper.IsInDataTable(CType(Me.gexClosingCosts.DataSource, DataTable), "Name", ClosingCostName, -1) Then
            Global.TalneVio.Global.MsgBoxes.DuplicateInfo("'" & ClosingCostName & "' already exists in the closing cost list!  Please correct!")
            ' Blanks the offending Name and moves the cursor to that column for re-entry.
            Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(Me.gexClosingCosts, "Name", "", True, False)
            Me.gexClosingCosts.Col = Me.gexClosingCosts.RootTable.Columns("Name").Position
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Includes the newly added row's Amount in the total.
    ''' </summary>
    Private Sub gexClosingCosts_RecordAdded(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexClosingCosts.RecordAdded

        CalculateTotalClosingCosts()

    End Sub

    Private Sub cmdRemoveClosingCost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveClosingCost.Click

        If Me.gexClosingCosts.SelectedItems.Count <> 0 Then

            Dim Result As MsgBoxResult
            Result = Global.TalneVio.Global.MsgBoxes.StandardQuestion("Are you sure you want to delete?", _
                                                                            MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, _
                                                                            "Delete?")
            ' Both No and Cancel abandon the removal.
            If Result <> MsgBoxResult.Yes Then Exit Sub

            'remove row from dt and refetch
            Dim grdExRow As Janus.Windows.GridEX.GridEXRow
            ' The bound DataRowView's Row marks the matching table row deleted.
            grdExRow = Global.TalneVio.Global.Functions.GridEx.GetSelectedRow(Me.gexClosingCosts, False)

            ' The grid row's bound DataRowView gives the table row, whatever order the grid shows
            ' rows in.
            CType(grdExRow.DataRow, DataRowView).Row.Delete()

            ' Refetch makes the grid show the table after the deletion.
            gexClosingCosts.Refetch()

            ' Marks the data changed and raises ChangedItems for this removal.
            DataChanged(Nothing, Nothing)
            CalculateTotalClosingCosts()

        End If

    End Sub

    ''' <summary>
    ''' Validates edits to Name on existing rows, with the same empty and duplicate rules as new
    ''' rows.
    ''' </summary>
    Private Sub gexClosingCosts_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles gexClosingCosts.UpdatingCell

        If e.Column.Key = "Name" Then

            Dim ClosingCostName As String
            ClosingCostName = e.Value & ""

            'make sure something is entered
            If ClosingCostName = "" Then
                Global.TalneVio.Global.MsgBoxes.MissingInfo("a 'Name'!")
                Me.gexClosingCosts.Col = Me.gexClosingCosts.RootTable.Columns("Name").Position
                ' Restoring InitialValue and cancelling leaves the cell's earlier name in place.
                e.Value = e.InitialValue
                e.Cancel = True
            ElseIf Global.FenriLio.Functions.DataTableHelper.IsInDataTable(CType(Me.gexClosingCosts.DataSource, DataTable), "Name", ClosingCostName, -1) Then
                Global.TalneVio.Global.MsgBoxes.DuplicateInfo("'" & ClosingCostName & "' already exists in the closing cost list!  Please correct!")
                Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(Me.gexClosingCosts, "Name", "", True, False)
                Me.gexClosingCosts.Col = Me.gexClosingCosts.RootTable.Columns("Name").Position
                e.Value = e.InitialValue
                e.Cancel = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Only Amount edits can change the total, so other columns are ignored.
    ''' </summary>
    Private Sub gexClosingCosts_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexClosingCosts.CellUpdated

        If e.Column.Key = "Amount" Then
            CalculateTotalClosingCosts()
        End If

    End Sub

End Class
