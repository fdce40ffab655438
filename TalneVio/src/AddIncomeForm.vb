' Lets the user edit a grid of additional income entries for a property or transaction form, then
' hands the edited table and its total back to that form. OpenForm builds the dialog from a copy
' of the caller's table, binds it to the grid and sets the starting Save state. Grid edits, added
' rows and deletes recalculate the total and enable Save. Every save path (Save button, exit
' prompt, closing prompt) goes through SaveAddIncomeToPropertyForm, and the Enabled state of
' cmdSave is the form's only unsaved-changes flag.
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports SRCustomControls
Imports TalneVio.Global.Functions
Imports TalneVio.Global.MicrosoftOffice
Imports TalneVio.Global

Public Class AddIncomeForm

    ''' <summary>
    ''' The form that opened this dialog. Results are written back only when it is a PropertyForm or
    ''' TransactionForm, and its Text is read late-bound for the title, so it must expose Text.
    ''' </summary>
    Dim caller As Object

#Region "Add Income"

    'holds the additional income entires (if any) of its caller (property / transaction)
    Dim AddIncomecoldatatable As DataTable

    ''' <summary>
    ''' The caller's total box; read only in OpenForm to decide whether Save starts enabled.
    ''' </summary>
    Dim txtcallerAddIncome As SRTextBoxCurrency

    Public Shared Sub OpenForm(ByVal caller As Object, ByVal AddIncomecoldatatable As DataTable, ByVal txtAddIncome As SRTextBoxCurrency)
        Dim AddIncome As New AddIncomeForm
        AddIncome.Text = AddIncome.Text & " - " & caller.text

        AddIncome.caller = caller
        'make copy of the columns data that was passed over
        AddIncome.AddIncomecoldatatable = AddIncomecoldatatable.Copy

        AddIncome.txtcallerAddIncome = txtAddIncome
        AddIncome.SetupAddIncomeGridEx()

        ' Save starts enabled only when the recalculated grid total differs from the caller's box
        ' and is not zero. For example, caller shows 500 and rows sum to 450 gives enabled, but
        ' rows summing to 0 gives disabled. Appending "" lets Val accept a Nothing value.
        If Val(AddIncome.txtcallerAddIncome.Value) <> Val(AddIncome.txtTotalAddIncome.Value & "") And Val(AddIncome.txtTotalAddIncome.Value & "") <> 0 Then
            AddIncome.cmdSave.Enabled = True
        Else
            AddIncome.cmdSave.Enabled = False
        End If

        TalneVioApp.MainForm.DisplayDialogForm(AddIncome)


    End Sub

    Private Sub Activate_Save(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns True in every case, so both callers go on to close the dialog after it runs.
    ''' </summary>
    Private Function SaveAddIncomeToPropertyForm() As Boolean
        If TypeOf caller Is PropertyForm Then
            ' The dialog's copy is assigned as is, so from here on the caller holds the same table
            ' object the grid was bound to.
            DirectCast(caller, PropertyForm).AddIncomeColDataTable = AddIncomecoldatatable
            DirectCast(caller, PropertyForm).txtOtherIncome.Value = txtTotalAddIncome.Value
            DirectCast(caller, PropertyForm).cmdSave.Enabled = True
        ElseIf TypeOf caller Is TransactionForm Then
            DirectCast(caller, TransactionForm).AddIncomeColDataTable = AddIncomecoldatatable
            DirectCast(caller, TransactionForm).txtOtherIncome.Value = txtTotalAddIncome.Value
            DirectCast(caller, TransactionForm).cmdSaveFake.Enabled = True
        End If
        Dim FormClosing As Boolean = True
        ' Clearing Save stops the Closing handler from prompting a second time when Me.Close
        ' follows.
        cmdSave.Enabled = False
        Return FormClosing
    End Function

    ''' <summary>
    ''' Prompts only while Save is enabled. Yes saves and lets the close go ahead, No discards the
    ''' edits, and Cancel keeps the dialog open.
    ''' </summary>
    Private Sub AddIncomeForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If cmdSave.Enabled = True Then


            Select Case MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes
                    If SaveAddIncomeToPropertyForm() = True Then
                    Else
                        e.Cancel = True
                    End If

                Case DialogResult.No
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select

        End If
    End Sub

    ''' <summary>
    ''' The save has already disabled cmdSave, so the Close below does not trigger the Closing
    ''' prompt.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If SaveAddIncomeToPropertyForm() = True Then
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same prompt logic as the Closing handler, but clears Save before closing so that
    ''' choosing No is not asked again by the Closing handler.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        'handle any existing unsaved information before closing

        Dim StopGoingToOtherControl As Boolean

        If cmdSave.Enabled = True Then

            Select Case MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes
                    If SaveAddIncomeToPropertyForm() = True Then
                    Else
                        StopGoingToOtherControl = True
                    End If

                Case DialogResult.No
                Case DialogResult.Cancel
                    StopGoingToOtherControl = True
            End Select

        End If

        If StopGoingToOtherControl = False Then
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub SetupAddIncomeGridEx()
        'the following code binds the data to the control
        FillGridExWithDataTable(gexAddIncome, AddIncomecoldatatable, True, False, True, False, False, False)

        ' An unbound checkbox column that is given zero width and cannot be resized, so it stays
        ' out of sight. CellUpdated ticks it on each edited row.
        gexAddIncome.RootTable.Columns.Add("Hidden_MarkToSave", ColumnType.CheckBox)
        gexAddIncome.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        gexAddIncome.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True

        'get the income types from the database
        Dim AddIncomeSql As String = "SELECT IncomeTypeName as Value, IncomeTypeName as Display " & _
                            "FROM tblIncomeTypes"

        ' Builds the drop-down list for the AddIncome column from the income type names, using
        ' each name as both the stored value and the displayed text.
        FillGridExValueList(gexAddIncome, AddIncomeSql, "AddIncome", True)

        gexAddIncome.RootTable.Columns("AddIncome").Width = 100
        gexAddIncome.RootTable.Columns("AddIncome").Caption = "Income Title"
        gexAddIncome.RootTable.Columns("Amount").Width = 100
        gexAddIncome.RootTable.Columns("Comments").Width = 250
        gexAddIncome.RootTable.Columns("Hidden_MarkToSave").Width = 0
        gexAddIncome.RootTable.Columns("Hidden_MarkToSave").AllowSize = False

        ' The total must be ready before OpenForm compares it against the caller's box.
        CalculateTotalAddIncome()
    End Sub

    Private Sub gexAddIncome_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexAddIncome.CellUpdated
        If e.Column.Key = "Amount" Then

            ' The total is recalculated whenever an amount changes, including when it is cleared
            ' or set to zero.
            CalculateTotalAddIncome()

        End If

        ' Any edited cell, not only Amount, marks its row and enables Save.
        SetSelectedCellValue(gexAddIncome, "Hidden_MarkToSave", True, True, False)
        Activate_Save(Nothing, Nothing)
    End Sub


    Private Sub CalculateTotalAddIncome()
        ' Val turns non-numeric text into 0, so the total box always gets a number.
        txtTotalAddIncome.Value = Val(GetGridExColumnTotal(gexAddIncome, "Amount"))
    End Sub

    Private Sub gexAddIncome_RowCountChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gexAddIncome.RowCountChanged
        lblAddIncomeCount.Text = gexAddIncome.RowCount & " Entry(ies)"
    End Sub

    Private Sub gexAddIncome_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gexAddIncome.SelectionChanged
        ' When the table has no rows, the delete button keeps whatever state it already had.
        If AddIncomecoldatatable.Rows.Count <> 0 Then
            If GetSelectedRowType(gexAddIncome) = RowType.Record Then
                cmdDeleteEntryFromAddIncome.Enabled = True
            Else
                cmdDeleteEntryFromAddIncome.Enabled = False
            End If
        End If
    End Sub

    Private Sub cmdDeleteEntryFromAddIncome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteEntryFromAddIncome.Click
        If gexAddIncome.SelectedItems.Count <> 0 Then

            ' Only Yes deletes; No and Cancel leave the row untouched.
            Select Case MsgBoxes.StandardQuestion("Are you sure you want to delete?" & vbCrLf & "(You will not be able to  undo this operation.)", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Delete?")
                Case MsgBoxResult.Yes
                    Dim gxrSelectedRow As GridEXRow = GetSelectedRow(gexAddIncome, False)

                    ' The grid shows the table's default view, so its row position indexes that view.
                    ' Delete marks the row rather than removing it, and Refetch drops it from view.
                    AddIncomecoldatatable.DefaultView(gxrSelectedRow.RowIndex).Row.Delete()
                    'refresh the grid
                    gexAddIncome.Refetch()

                    'make sure UI detects a change to trigger a the save event
                    Activate_Save(Nothing, Nothing)
                    ' Recalculated after Refetch so the deleted row no longer counts toward the
                    ' total.
                    CalculateTotalAddIncome()
                Case MsgBoxResult.No
            End Select


        End If
    End Sub

    ''' <summary>
    ''' A new row is refused while its AddIncome cell is empty. The message asks for a
    ''' 'Description', which is the same field.
    ''' </summary>
    Private Sub gexAddIncome_AddingRecord(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gexAddIncome.AddingRecord
        Select Case (GetSelectedCellValue(gexAddIncome, "AddIncome", True, True))
            Case ""
                MsgBoxes.MissingInfo("a 'Description'!")
                e.Cancel = True
        End Select


    End Sub

    Private Sub gexAddIncome_RecordAdded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gexAddIncome.RecordAdded
        CalculateTotalAddIncome()
    End Sub

    Private Sub cmdExportAddIncomeToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportAddIncomeToExcel.Click
        ' UpdateData commits any pending cell edit before the row count is checked and the grid is
        ' exported.
        gexAddIncome.UpdateData()

        If gexAddIncome.RowCount = 0 Then
            MsgBoxes.StandardError("No Income entries to export!", "Can not export")
            Exit Sub
        End If

        _Excel.ExportGridExToExcel(gexAddIncome, "", True, "", "", False)

    End Sub

#End Region

    ''' <summary>
    ''' Save is enabled as soon as a cell enters edit mode, even if no value then changes, so simply
    ''' opening a cell is enough to trigger the save prompt on exit.
    ''' </summary>
    Private Sub gexAddIncome_EditingCell(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexAddIncome.EditingCell
        Activate_Save(Nothing, Nothing)
    End Sub
End Class
