' Shows a caller's closing-cost table in an editable grid, keeps a running total of its Amount
' column and, on save, hands the edited table and that total back to the caller. OpenForm fills
' the private fields, builds the grid, decides whether Save starts enabled and then shows the
' dialog. Edits, additions and deletions recompute the total and enable Save. The enabled state of
' cmdSave serves as the unsaved-changes flag that the Save, Exit and Closing paths all check
' before prompting.
Imports TalneVio.[Global]

Public Class ClosingCostsForm
    Inherits SRCustomControls.SRForm

    ''' <summary>
    ''' Receives results only when it is a PropertyForm; any other caller just supplies the title
    ''' suffix.
    ''' </summary>
    Private caller As Object
    ''' <summary>
    ''' Working copy bound to the grid; the caller sees these edits only once
    ''' SaveClosingCostsToPropertyForm assigns it back.
    ''' </summary>
    Private ClosingCostscoldatatable As DataTable
    Private txtcallerClosingCosts As SRCustomControls.SRTextBoxCurrency

    ''' <summary>
    ''' Fields must be set before SetupClosingCostsGridEx, because it reads the table and computes
    ''' the total that the save-state test below compares.
    ''' </summary>
    Public Shared Sub OpenForm(ByVal caller As Object, ByVal ClosingCostscoldatatable As DataTable, ByVal txtClosingCosts As SRCustomControls.SRTextBoxCurrency)
        Dim oExpandedPropertyFinder As New ClosingCostsForm
        ' caller is an Object, so its Text member is resolved late-bound at run time.
        oExpandedPropertyFinder.Text = oExpandedPropertyFinder.Text & " - " & caller.text
        oExpandedPropertyFinder.caller = caller
        oExpandedPropertyFinder.ClosingCostscoldatatable = ClosingCostscoldatatable.Copy
        oExpandedPropertyFinder.txtcallerClosingCosts = txtClosingCosts
        oExpandedPropertyFinder.SetupClosingCostsGridEx()
        ' Save starts enabled only if the grid total is nonzero and differs from the caller's box;
        ' e.g. caller 500 and rows summing to 750 gives enabled, while rows summing to 0 gives
        ' disabled.
        If (Val(oExpandedPropertyFinder.txtcallerClosingCosts.Value)) <> (Val(oExpandedPropertyFinder.txtTotalClosingCosts.Value & "")) And Val(oExpandedPropertyFinder.txtTotalClosingCosts.Value & "") <> 0 Then
            oExpandedPropertyFinder.cmdSave.Enabled = True
        Else
            oExpandedPropertyFinder.cmdSave.Enabled = False
        End If
        TalneVioApp.MainForm.DisplayDialogForm(oExpandedPropertyFinder)
    End Sub

    Private Sub Activate_Save(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Passes the table reference itself, not a copy, plus the total, and flags the caller as
    ''' changed. Disabling cmdSave afterwards stops the Closing handler from prompting again.
    ''' </summary>
    Private Function SaveClosingCostsToPropertyForm() As Boolean
        If TypeOf caller Is PropertyForm Then
            CType(caller, PropertyForm).ClosingCostsColDataTable = ClosingCostscoldatatable
            CType(caller, PropertyForm).txtROIClosingCostDollars.Value = txtTotalClosingCosts.Value
            CType(caller, PropertyForm).cmdSave.Enabled = True
        End If
        SaveClosingCostsToPropertyForm = True
        cmdSave.Enabled = False
    End Function

    ''' <summary>
    ''' Prompts only while changes are unsaved: Yes saves and closes, No closes and discards, Cancel
    ''' keeps the form open.
    ''' </summary>
    Private Sub ClosingCostsForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If cmdSave.Enabled Then
            Select Case Global.TalneVio.Global.MsgBoxes.WouldYouLikeToSave
                Case Windows.Forms.DialogResult.Yes
                    If SaveClosingCostsToPropertyForm() = False Then e.Cancel = True
                Case Windows.Forms.DialogResult.No
                Case Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' After the save, cmdSave is disabled, so the Closing event raised by Me.Close closes without
    ''' a prompt.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If SaveClosingCostsToPropertyForm() = True Then
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Stays False unless the user cancels, which keeps the form open.
        Dim blnFlagToClose As Boolean
        If cmdSave.Enabled Then
            Select Case Global.TalneVio.Global.MsgBoxes.WouldYouLikeToSave
                Case Windows.Forms.DialogResult.Yes
                    If SaveClosingCostsToPropertyForm() = False Then
                        blnFlagToClose = True
                    End If
                Case Windows.Forms.DialogResult.No
                Case Windows.Forms.DialogResult.Cancel
                    blnFlagToClose = True
            End Select
        End If
        If blnFlagToClose = False Then
            ' Clears the unsaved flag so the Closing handler triggered by Me.Close does not ask a
            ' second time.
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub SetupClosingCostsGridEx()
        ' The table must contain Description, Amount and Comments columns, since they are looked
        ' up by key below.
        Functions.GridEx.FillGridExWithDataTable(gexClosingCosts, Me.ClosingCostscoldatatable, True, False, True, False, False, False)
        ' Unbound marker column, hidden by zero width and locked size; each edited row gets "True"
        ' here.
        gexClosingCosts.RootTable.Columns.Add("Hidden_MarkToSave", Janus.Windows.GridEX.ColumnType.Text)
        gexClosingCosts.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        gexClosingCosts.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
        gexClosingCosts.RootTable.Columns("Description").Width = 100
        gexClosingCosts.RootTable.Columns("Amount").Width = 100
        gexClosingCosts.RootTable.Columns("Comments").Width = 250
        gexClosingCosts.RootTable.Columns("Hidden_MarkToSave").Width = 0
        gexClosingCosts.RootTable.Columns("Hidden_MarkToSave").AllowSize = False
        CalculateTotalClosingCosts()
    End Sub

    Private Sub gexClosingCosts_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexClosingCosts.CellUpdated
        If e.Column.Key = "Amount" Then
            ' Every amount change recalculates, so a cleared or zero amount drops out of the total.
            CalculateTotalClosingCosts()
        End If
        ' Any cell edit, not only one to Amount, marks the selected row and enables Save.
        Functions.GridEx.SetSelectedCellValue(gexClosingCosts, "Hidden_MarkToSave", "True", True, False)
        Activate_Save(Nothing, Nothing)
    End Sub

    Private Sub CalculateTotalClosingCosts()
        ' Val turns the grid's column total into a number, e.g. rows of 100 and 250.5 give 350.5.
        txtTotalClosingCosts.Value = Val(Functions.GridEx.GetGridExColumnTotal(gexClosingCosts, "Amount"))
    End Sub

    Private Sub gexClosingCosts_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexClosingCosts.RowCountChanged
        lblClosingCostsCount.Text = gexClosingCosts.RowCount & " Entry(ies)"
    End Sub

    Private Sub gexClosingCosts_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexClosingCosts.SelectionChanged
        ' With an empty table the delete button keeps its current state; otherwise only a data
        ' record, not a new-item or other row type, enables it.
        If ClosingCostscoldatatable.Rows.Count <> 0 Then
            If Functions.GridEx.GetSelectedRowType(gexClosingCosts) = Janus.Windows.GridEX.RowType.Record Then
                cmdDeleteEntryFromClosingCosts.Enabled = True
            Else
                cmdDeleteEntryFromClosingCosts.Enabled = False
            End If
        End If
    End Sub

    Private Sub cmdDeleteEntryFromClosingCosts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeleteEntryFromClosingCosts.Click
        If gexClosingCosts.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Anything but Yes, including Cancel, abandons the delete.
        If MsgBoxes.StandardQuestion("Are you sure you want to delete?" & vbCrLf & "(You will not be able to  undo this operation.)", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Delete?") <> MsgBoxResult.Yes Then Exit Sub
        Dim CurrenctRow As Janus.Windows.GridEX.GridEXRow
        CurrenctRow = Functions.GridEx.GetSelectedRow(gexClosingCosts, False)
        ' The grid row's bound data row is deleted, whatever its position in the table.
        DirectCast(CurrenctRow.DataRow, DataRowView).Row.Delete()
        ' Refetch redisplays the grid after the bound row is removed, then Save is enabled and the
        ' total recomputed.
        gexClosingCosts.Refetch()
        Activate_Save(Nothing, Nothing)
        CalculateTotalClosingCosts()
    End Sub

    Private Sub gexClosingCosts_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gexClosingCosts.AddingRecord
        ' A new row with a blank Description is refused, and e.Cancel keeps it from being
        ' committed.
        Dim strGridExStatus As String = Functions.GridEx.GetSelectedCellValue(gexClosingCosts, "Description", True, True)
        Select Case strGridExStatus
            Case Is = ""
                Global.TalneVio.Global.MsgBoxes.MissingInfo("a 'Description'!")
                e.Cancel = True
        End Select
    End Sub

    Private Sub gexClosingCosts_RecordAdded(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexClosingCosts.RecordAdded
        CalculateTotalClosingCosts()
    End Sub

    Private Sub cmdExportClosingCostsToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportClosingCostsToExcel.Click
        ' Commits any cell still being edited so the row count and export include it.
        gexClosingCosts.UpdateData()
        If gexClosingCosts.RowCount = 0 Then
            Global.TalneVio.Global.MsgBoxes.StandardError("No closing cost entries to export!", "Can not export")
            Exit Sub
        End If
        MicrosoftOffice._Excel.ExportGridExToExcel(gexClosingCosts, "", True, "", "", False)
    End Sub

End Class
