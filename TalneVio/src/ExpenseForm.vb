' Lets the user edit a copy of an expense table that has three year columns (newest, one back and
' two back), keeps a total for each column, and writes the result back to the calling form.
' OpenForm fills the fields, binds the grid through SetupExpensesGridEx and shows the dialog. Grid
' events then check for duplicate expense names, keep a blank row at the end and recompute totals,
' and every edit enables cmdSave. The enabled state of cmdSave is the unsaved-changes flag that
' the close and exit paths check. SaveExpensesToPropertyForm copies the table and totals back to a
' PropertyForm or TransactionForm caller, and it also passes the new column captions when
' AddNewExpenseYear has shifted the years.
Imports SR = FenriLio
Imports SYSATRA = ZallaLix
Imports SRGF = TalneVio.[Global].Functions
Imports SRCC = SRCustomControls
Imports SRCCDP = SRCustomControls.DisplayProperties.SRForm
Imports SRMC = TalneVio.[Global].MicrosoftOffice._Excel
Imports SRM = TalneVio.[Global].MsgBoxes
Imports SRVSF = SRVB6DataImport.VB6SpecialFunctions


Public Class ExpenseForm

#Region "Declarations"

    'Input Variables
    Private caller As Object
    ''' <summary>
    ''' Working copy that the grid is bound to. Deletes, the trailing blank row and year shifts all
    ''' act on this table, so the caller's own table stays unchanged until a save copies this one
    ''' back.
    ''' </summary>
    Private Expensescoldatatable As DataTable
    ''' <summary>
    ''' Only the current-year total is written into this box on save, whatever the caller's type.
    ''' </summary>
    Private txtCallerExpenses As SRCustomControls.SRTextBoxCurrency          'Pass in from the calling form, so we can fill in the value when user hits save button
    Private isresidential As Boolean

    ''' <summary>
    ''' These captions are both the DataTable column names and the grid column keys, so every lookup
    ''' by year goes through them. ExpColCurrent is the newest year, ExpColCurrent1 the year before
    ''' it and ExpColCurrent2 the year before that.
    ''' </summary>
    Private ExpColCurrent As String             'Column Caption
    Private ExpColCurrent1 As String            'Column Caption
    Private ExpColCurrent2 As String            'Column Caption
    ''' <summary>
    ''' Set only by AddNewExpenseYear. It tells the save step that the captions changed, so the
    ''' caller must also store the new year layout.
    ''' </summary>
    Private YearChangedFlag As Boolean

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Startup Routine - OpenForm - OpenForm;  Sub New for 'X' close scenario"

    ''' <summary>
    ''' The fields must be assigned before SetupExpensesGridEx runs, because setup reads the
    ''' captions and binds the table.
    ''' </summary>
    Public Shared Sub OpenForm(ByVal caller As Object, ByVal Expensescoldatatable As DataTable, ByVal txtCallerExpenses As SRCustomControls.SRTextBoxCurrency, _
                            ByVal txtColCurrent As String, ByVal txtColCurrent1 As String, ByVal txtColCurrent2 As String)
        Dim frm As ExpenseForm

        frm = New ExpenseForm

        ' caller is typed Object, so .text is resolved late, at run time, and the caller must
        ' expose a Text member.
        frm.Text &= " - " & caller.text
        frm.caller = caller
        frm.Expensescoldatatable = Expensescoldatatable.Copy         'Make a copy - This piece holds all the recs we're working with
        frm.txtCallerExpenses = txtCallerExpenses
        frm.ExpColCurrent = txtColCurrent
        frm.ExpColCurrent1 = txtColCurrent1
        frm.ExpColCurrent2 = txtColCurrent2
        frm.SetupExpensesGridEx()
        ' Save starts enabled only if the freshly computed current total differs from the caller's
        ' value and is not zero. For example, caller 1200 and grid sum 1350 enables it, while a
        ' grid sum of 0 leaves it disabled even if the caller shows 1200. Both sides go through
        ' Val, so an empty value counts as 0.
        If Not Val(frm.txtCallerExpenses.Value) = Val(CType(frm.txtTotalCurrentExpenses.Value & "", String)) And Not Val(CType(frm.txtTotalCurrentExpenses.Value & "", String)) = 0 Then
            frm.cmdSave.Enabled = True
        Else
            frm.cmdSave.Enabled = False
        End If

        TalneVioApp.MainForm.DisplayDialogForm(frm)

    End Sub

#End Region

#Region "Util Routines/Functions"

    ''' <summary>
    ''' The event-handler signature lets it be wired to events, but here it is always called
    ''' directly with Nothing. Enabling cmdSave marks the form as having unsaved changes.
    ''' </summary>
    Private Sub Activate_Save(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmdSave.Enabled = True
    End Sub

#End Region

#Region "SaveExpensesToPropertyForm"

    ''' <summary>
    ''' Every path through this function sets success to True, so the callers' branches that cancel
    ''' on a failed save are not reached from the code shown. A caller that is neither PropertyForm
    ''' nor TransactionForm gets only the total box filled.
    ''' </summary>
    Private Function SaveExpensesToPropertyForm() As Boolean
        Dim success As Boolean

        txtCallerExpenses.Value = txtTotalCurrentExpenses.Value     'Pass back the Value to the calling form
        If TypeOf caller Is PropertyForm Then
            'PropertyForm - Set property form's gex underlying datatable to currently being worked on table
            CType(caller, PropertyForm).gexExpenses.DataSource = Nothing
            ' The caller's grid is unbound first and then rebound to a fresh copy. This keeps the
            ' caller's table separate from this form's working table, so later edits here do not
            ' reach it.
            CType(caller, PropertyForm).ExpenseColDataTable = Expensescoldatatable.Copy
            CType(caller, PropertyForm).gexExpenses.DataSource = CType(caller, PropertyForm).ExpenseColDataTable
            CType(caller, PropertyForm).gexExpenses.Refetch()
            ' Runs only after a year shift. It passes the new captions and the working table
            ' itself, not a copy.
            If YearChangedFlag Then CType(caller, PropertyForm).SaveExpenseYearInfo(ExpColCurrent, ExpColCurrent1, ExpColCurrent2, Expensescoldatatable)

            CType(caller, PropertyForm).txtTotalCurrentExpenses.Value = txtTotalCurrentExpenses.Value
            CType(caller, PropertyForm).txtTotalCurrentMinus1Expenses.Value = txtTotalCurrentMinus1Expenses.Value
            CType(caller, PropertyForm).txtTotalCurrentMinus2Expenses.Value = txtTotalCurrentMinus2Expenses.Value
            ' Enabling the caller's save button leaves it to the caller to persist the change.
            CType(caller, PropertyForm).cmdSave.Enabled = True
        ElseIf TypeOf caller Is TransactionForm Then
            'TransactionForm - Set transaction form's gex underlying datatable to currently being worked on table
            CType(caller, TransactionForm).gexExpenses.DataSource = Nothing
            CType(caller, TransactionForm).ExpenseColDataTable = Expensescoldatatable.Copy
            CType(caller, TransactionForm).gexExpenses.DataSource = CType(caller, TransactionForm).ExpenseColDataTable
            CType(caller, TransactionForm).gexExpenses.Refetch()
            If YearChangedFlag Then CType(caller, TransactionForm).SaveExpenseYearInfo(ExpColCurrent, ExpColCurrent1, ExpColCurrent2, Expensescoldatatable)

            CType(caller, TransactionForm).txtTotalCurrentExpenses.Value = txtTotalCurrentExpenses.Value
            CType(caller, TransactionForm).txtTotalCurrentMinus1Expenses.Value = txtTotalCurrentMinus1Expenses.Value
            CType(caller, TransactionForm).txtTotalCurrentMinus2Expenses.Value = txtTotalCurrentMinus2Expenses.Value
            ' A TransactionForm caller is flagged through cmdSaveFake rather than cmdSave.
            CType(caller, TransactionForm).cmdSaveFake.Enabled = True
        End If
        success = True
        ' Clearing the flag here stops the Closing handler, raised by the Me.Close that follows in
        ' cmdSave_Click, from asking to save again.
        Me.cmdSave.Enabled = False

        Return success
    End Function

#End Region

#Region "Form Closing Routines"

    ''' <summary>
    ''' Raised for the window's close box and also for the Me.Close calls in cmdSave_Click and
    ''' cmdExit_Click. Both of those clear cmdSave first, so the prompt appears only when a close
    ''' would lose edits.
    ''' </summary>
    Private Sub ExpenseForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Me.cmdSave.Enabled Then
            Dim Ans As MsgBoxResult

            Ans = MsgBox("Do you want to save changes?", MsgBoxStyle.YesNoCancel, "Save?")
            Select Case Ans
                Case MsgBoxResult.Yes
                    If Not SaveExpensesToPropertyForm() Then
                        'saving not successful
                        e.Cancel = True
                    End If
                ' Closing without saving needs no rollback, because only the copied table was
                ' edited.
                Case MsgBoxResult.No
                    'save no (go to old values when opening)
                Case Else
                    'Cancel
                    e.Cancel = True
            End Select
        End If

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If SaveExpensesToPropertyForm() Then
            ' The dialog host is released first, then the form is closed and disposed, and only
            ' when the save returned True.
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Asks the same question as the Closing handler but decides the close itself. Clearing cmdSave
    ''' at the end keeps the Closing handler from asking a second time.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Dim Ans As MsgBoxResult
        Dim Cancel As Boolean

        If Me.cmdSave.Enabled Then
            Ans = MsgBox("Do you want to save changes?", MsgBoxStyle.YesNoCancel, "Save?")
            Select Case Ans
                Case MsgBoxResult.Yes
                    If Not SaveExpensesToPropertyForm() Then
                        'saving not successful
                        Cancel = True
                    End If
                Case MsgBoxResult.No
                    'save no (go to old values when opening)
                Case Else
                    'Cancel
                    Cancel = True
            End Select
        End If
        If Not Cancel Then
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If

    End Sub

#End Region

#Region "Add New Year Routine - AddNewExpenseYear"

    ''' <summary>
    ''' Shifts every column back one year. For example, captions X (newest), Y, Z become "Current",
    ''' X, Y: the Z values are dropped, Y moves to the two-back column, X moves to the one-back
    ''' column, and "Current" starts empty.
    ''' </summary>
    Private Sub AddNewExpenseYear()
        Dim newrow As DataRow
        Dim newdatatable As New DataTable
        Dim i As Integer
        Dim newcurrent As String
        Dim newcurrent1 As String
        Dim newcurrent2 As String
        Dim sSQLCmd As String

        YearChangedFlag = True

        'Set the current year(s) to the old minus year(s)
        newcurrent2 = ExpColCurrent1
        newcurrent1 = ExpColCurrent
        newcurrent = "Current"
        ' Only the column layout of this query is kept; every undeleted row is rebuilt from the
        ' working table in the loop below, under the new captions.
        sSQLCmd = "SELECT PropExpenseUC AS Hidden_ExpenseUC, PropExpensePropertyUC_FK AS Hidden_ExpensePropertyUC_FK, PropExpenseName AS Expense, " & _
                    " PropExpenseAmountColA AS" & " [" & newcurrent2 & "], PropExpenseAmountColB AS [" & newcurrent1 & "], PropExpenseAmountCurr AS [" & newcurrent & "], PropExpenseComments AS Comments FROM tblPropertyExpenses WHERE PropExpenseUC = -1"
        ' The column aliases in the query become the new table's column names. That is why the
        ' loop below can index the new table by newcurrent2 and newcurrent1.
        newdatatable = SRGF.GridEx.FillGridExWithSql(gexExpenses, sSQLCmd, True, True, True, False, False, True, False, False, False)
        'Fill in newdatatable column values with old data values
        For i = 0 To Expensescoldatatable.Rows.Count - 1
            ' Reading Item from a Deleted row throws an exception, so deleted rows are skipped and
            ' vanish from the rebuilt table. Every copied row, including the trailing blank row,
            ' is added as new and so has RowState Added.
            If Expensescoldatatable.Rows(i).RowState = DataRowState.Deleted Then Continue For
            newrow = newdatatable.NewRow
            'The uc's still need to be filled in tblPropertyExpense - 1/22/09
            newrow.Item("Hidden_ExpenseUC") = Expensescoldatatable.Rows(i).Item("Hidden_ExpenseUC")                     'Trans uc primary key
            newrow.Item("Hidden_ExpensePropertyUC_FK") = Expensescoldatatable.Rows(i).Item("Hidden_ExpensePropertyUC_FK")    'Property uc foreign key
            newrow.Item("Expense") = Expensescoldatatable.Rows(i).Item("Expense")
            newrow.Item(newcurrent2) = Expensescoldatatable.Rows(i).Item(ExpColCurrent1)   'previous year
            newrow.Item(newcurrent1) = Expensescoldatatable.Rows(i).Item(ExpColCurrent)   'current year
            newrow.Item("Comments") = Expensescoldatatable.Rows(i).Item("Comments")
            newdatatable.Rows.Add(newrow)
        Next
        ' The captions are updated only after the loop, because the loop reads the old values
        ' under the old captions.
        ExpColCurrent = newcurrent
        ExpColCurrent1 = newcurrent1
        ExpColCurrent2 = newcurrent2
        Expensescoldatatable = newdatatable.Copy
        ' With the newest caption now "Current", this call disables cmdAddYear, so only one shift
        ' can happen per dialog.
        SetupExpensesGridEx()
        cmdSave.Enabled = True

    End Sub

#End Region

#Region "Set Up Expanded View Display Routine - SetupExpensesGridEx"

    Private Sub SetupExpensesGridEx()
        Dim i As Integer
        Dim sSQLCmd As String

        ' A second shift would give two columns the alias "Current". Nothing shown here re-enables
        ' the button.
        If ExpColCurrent = "Current" Then
            cmdAddYear.Enabled = False
        End If
        'Fill gexExpenses with the expenses data
        SRGF.GridEx.FillGridExWithDataTable(gexExpenses, Expensescoldatatable, True, False, True, False, False, False)
        gexExpenses.AllowEdit = CType(1, Janus.Windows.GridEX.InheritableBoolean)
        gexExpenses.AllowAddNew = CType(1, Janus.Windows.GridEX.InheritableBoolean)

        'Expense Type ValueList
        sSQLCmd = "SELECT ExpenseTypeName as Value, ExpenseTypeName as Display FROM tblExpenseTypes"
        SRGF.GridEx.FillGridExValueList(gexExpenses, sSQLCmd, "Expense", True)

        gexExpenses.RootTable.Columns.Item("Expense").Width = 200
        gexExpenses.RootTable.Columns.Item(ExpColCurrent2).Width = 100
        gexExpenses.RootTable.Columns.Item(ExpColCurrent1).Width = 100
        gexExpenses.RootTable.Columns.Item(ExpColCurrent).Width = 100
        gexExpenses.RootTable.Columns.Item("Comments").Width = 300
        i = gexExpenses.RootTable.Columns.Item(ExpColCurrent).Position
        lblTotalCurrentMinus2Expenses.Text = "Total " & ExpColCurrent2 & " Expenses"
        lblTotalCurrentMinus1Expenses.Text = "Total " & ExpColCurrent1 & " Expenses"
        lblTotalCurrentExpenses.Text = "Total " & ExpColCurrent & " Expenses"
        ' Totals are computed after binding because they read the grid columns, not the table.
        CalculateTotalExpenses()

    End Sub

#End Region

#Region "GridEX Events"

#Region "Column Value Change"

    ''' <summary>
    ''' Raised after a cell value is committed. Only the total of the edited year column is
    ''' recomputed.
    ''' </summary>
    Private Sub gexExpenses_CellUpdated(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexExpenses.CellUpdated

        'Calculate Totals when amounts have been entered.
        If e.Column.Key = ExpColCurrent Then
            ' The total is recomputed whenever a value in the column changes, including when it
            ' is cleared or set to zero.
            CalculateCurrentExpenseList()
        ElseIf e.Column.Key = ExpColCurrent1 Then
            CalculateCurrentMinus1ExpenseList()
        ElseIf e.Column.Key = ExpColCurrent2 Then
            CalculateCurrentMinus2ExpenseList()
        End If
        ' When the selected row's type compares equal to 0, the table is checked so that a blank
        ' row still follows the edited one.
        If SRGF.GridEx.GetSelectedRowType(gexExpenses) = CType(0, Janus.Windows.GridEX.RowType) Then
            Call SetExpensesLastBlankLine()
        End If
        ' Marks the edited row's Hidden_MarkToSave cell before the form is flagged as changed.
        SRGF.GridEx.SetSelectedCellValue(gexExpenses, "Hidden_MarkToSave", True, True, False)
        Activate_Save(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Rejects a duplicate expense name before it is committed by restoring the initial value and
    ''' cancelling the update. The selected row number is passed to FindInGridex along with the
    ''' value.
    ''' </summary>
    Private Sub gexExpenses_UpdatingCell(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles gexExpenses.UpdatingCell
        Dim Exist As Boolean
        Dim valentered As String

        If e.Column.Key = "Expense" Then
            valentered = e.Value & ""
            'Check from duplicates in Expense column
            Exist = SRGF.GridEx.FindInGridex(gexExpenses, "Expense", valentered, SRGF.GridEx.GetSelectedCellRowNum(gexExpenses), False, False)
            If Exist Then
                SRM.DuplicateInfo("An Expense entry for '" & valentered & "' already exists in the Expense List!  Please correct!")
                e.Value = e.InitialValue
                e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Refreshes all three totals, after a delete, an add or a rebind, when more than one column
    ''' may have changed.
    ''' </summary>
    Private Sub CalculateTotalExpenses()

        Call CalculateCurrentExpenseList()
        Call CalculateCurrentMinus1ExpenseList()
        Call CalculateCurrentMinus2ExpenseList()


    End Sub

    Private Sub CalculateCurrentExpenseList()
        ' Val turns the column total into a number and yields 0 when it is empty, so an empty
        ' column shows a total of 0.
        txtTotalCurrentExpenses.Value = Val(SRGF.GridEx.GetGridExColumnTotal(gexExpenses, ExpColCurrent))
    End Sub

    Private Sub CalculateCurrentMinus1ExpenseList()
        txtTotalCurrentMinus1Expenses.Value = Val(SRGF.GridEx.GetGridExColumnTotal(gexExpenses, ExpColCurrent1))
    End Sub

    Private Sub CalculateCurrentMinus2ExpenseList()
        txtTotalCurrentMinus2Expenses.Value = Val(SRGF.GridEx.GetGridExColumnTotal(gexExpenses, ExpColCurrent2))
    End Sub

#End Region

    Private Sub gexExpenses_RowCountChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gexExpenses.RowCountChanged
        ' Subtracts one for the trailing blank row kept by SetExpensesLastBlankLine. For example,
        ' 4 grid rows show "3 Expense Entry(ies)".
        Me.lblExpensesCount.Text = gexExpenses.RowCount - 1 & " Expense Entry(ies)"
    End Sub

    ''' <summary>
    ''' Enables Delete only for a selected row that is not the last grid row (the blank row) and
    ''' whose type compares equal to 0. With no selection, selrowindex stays 0. If the table is
    ''' empty, the button is left as it was.
    ''' </summary>
    Private Sub gexExpenses_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexExpenses.SelectionChanged
        Dim selrow As Janus.Windows.GridEX.GridEXRow
        Dim selrowindex As Integer

        selrow = SRGF.GridEx.GetSelectedRow(gexExpenses, False)
        If Not selrow Is Nothing Then
            selrowindex = selrow.RowIndex
        End If
        If Expensescoldatatable.Rows.Count <> 0 Then
            If selrowindex <> gexExpenses.RowCount - 1 And SRGF.GridEx.GetSelectedRowType(gexExpenses) = CType(0, Janus.Windows.GridEX.RowType) Then
                Me.cmdDeleteExpense.Enabled = True
            Else
                Me.cmdDeleteExpense.Enabled = False
            End If
        End If
    End Sub

    Private Sub cmdDeleteExpense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteExpense.Click
        Dim Ans As MsgBoxResult
        Dim selrow As Janus.Windows.GridEX.GridEXRow            'selected gridex row

        'Make sure they pick something before deleting
        If gexExpenses.SelectedItems.Count <> 0 Then
            Ans = MsgBox("Are you sure you want to delete?" & vbNewLine & "(You will not be able to  undo this operation.)", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Delete?")
            'Anything but Yes leaves the row alone
            If Not Ans = MsgBoxResult.Yes Then
                Exit Sub
            End If
            selrow = SRGF.GridEx.GetSelectedRow(gexExpenses, False)
            ' The grid row index is used as a position in DefaultView, so this depends on the grid
            ' order matching the view. Delete removes an Added row outright and marks any other
            ' row Deleted, and that row stays in Rows, which is why AddNewExpenseYear skips
            ' deleted rows.
            Expensescoldatatable.DefaultView(selrow.RowIndex).Row.Delete()   'Delete the row - Only work on data in the datatable
            gexExpenses.Refetch()            'Both these need to be here, otherwise the gex will fire the DeleteRecord (for some forsaken reason!)
            Activate_Save(Nothing, Nothing)
            CalculateTotalExpenses()
        End If

    End Sub

    ''' <summary>
    ''' Blocks a new record with an empty Expense. It also blocks a name already in the table,
    ''' clearing the cell so the user must type a different one.
    ''' </summary>
    Private Sub gexExpenses_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gexExpenses.AddingRecord
        Dim selValue As String = SRGF.GridEx.GetSelectedCellValue(gexExpenses, "Expense", True, True)

        If selValue = "" Then
            MsgBox("You must enter an 'Expense Type'!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Missing Info")
            e.Cancel = True
        Else
            If FenriLio.Functions.DataTableHelper.IsInDataTable(Expensescoldatatable, "Expense", selValue, -1) Then
                MsgBox("The Expense Type '" & selValue & "' already exists in the list!  Please correct!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Invalid Data")
                SRGF.GridEx.SetSelectedCellValue(gexExpenses, "Expense", "", True, False)
                e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' The order matters: totals first, then removal of the blank row now sitting second to last,
    ''' then a new blank row at the end.
    ''' </summary>
    Private Sub gexExpenses_RecordAdded(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexExpenses.RecordAdded
        CalculateTotalExpenses()
        RemoveSecondToLastBlankLine()
        SetExpensesLastBlankLine()
    End Sub

#End Region

#Region "Export To Excel Routine"

    Private Sub cmdExportExpensesToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportExpensesToExcel.Click

        ' UpdateData commits any pending cell edit, so the count and the export include it.
        gexExpenses.UpdateData()
        If gexExpenses.RowCount = 0 Then
            MsgBox("No Expense entries to export!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Can not export")
            Exit Sub
        End If
        SRMC.ExportGridExToExcel(gexExpenses, "", True, "", "", False)

    End Sub

#End Region

#Region "Expenses LastBlankLine / LastBlankLine Routine - SetExpensesLastBlankLine"

    ''' <summary>
    ''' lastrow here means a new blank row is needed. That is the case when the table is empty or
    ''' its last row has any non-empty cell. For example, a last row holding only Expense "Taxes"
    ''' gets a blank row appended. Null and empty cells both count as blank through the &amp; ""
    ''' concatenation.
    ''' </summary>
    Private Sub SetExpensesLastBlankLine()
        Dim c As Integer
        Dim r As Integer
        Dim lastrow As Boolean

        'This will 1st check if the last line has been set-up i.e. has empty
        'rec at end.  If not it create the line in the bound table, populates
        'and rebinds the expenses gex
        gexExpenses.UpdateData()
        If Expensescoldatatable.Rows.Count = 0 Then
            lastrow = True
        Else
            r = Expensescoldatatable.Rows.Count - 1
            For c = 0 To Expensescoldatatable.Columns.Count - 1      'Loop through the cols on this line
                If (Expensescoldatatable.Rows(r).Item(c) & "") <> "" Then
                    lastrow = True
                    Exit For
                End If
            Next
        End If
        If lastrow Then         'Create a new 1 and rebind the gex
            ' NewRow takes the table's column defaults, so the appended row shows as an empty
            ' entry line in the grid.
            Expensescoldatatable.Rows.Add(Expensescoldatatable.NewRow)      'Add a new line at the end
            gexExpenses.Refetch() 'rebind the gex
        End If

    End Sub

#End Region

#Region "Expenses SecondToLastBlankLine / LastBlankLine Routine - RemoveSecondToLastBlankLine"

    ''' <summary>
    ''' Expects at least two rows, because it reads the row at Count - 2. It runs after a record is
    ''' added, when the former blank row may now sit just before the new one.
    ''' </summary>
    Private Sub RemoveSecondToLastBlankLine()
        Dim c As Integer
        Dim r As Integer
        Dim lastseconddatarow As Boolean

        'This will 1st check if the second to last line is empty.
        'If so it removes that line from the bound table
        'and rebinds the expenses gex
        gexExpenses.UpdateData()
        lastseconddatarow = False
        r = Expensescoldatatable.Rows.Count - 2
        For c = 0 To Expensescoldatatable.Columns.Count - 1      'Loop through the cols on this line
            If (Expensescoldatatable.Rows(r).Item(c) & "") <> "" Then
                lastseconddatarow = True
                Exit For
            End If
        Next
        If Not lastseconddatarow Then         'Remove the blank line and rebind the gex
            ' RemoveAt drops the row outright rather than marking it Deleted, so no Deleted blank
            ' row is left for later loops to skip.
            Expensescoldatatable.Rows.RemoveAt(r)
            gexExpenses.Refetch() 'rebind the gex
        End If

    End Sub

#End Region

#Region "GridEx CellEditing"

    Private Sub gexExpenses_EditingCell(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexExpenses.EditingCell
        ' Starting an edit enables Save even if the value ends up unchanged.
        Activate_Save(Nothing, Nothing)
    End Sub

    Private Sub cmdAddYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddYear.Click
        AddNewExpenseYear()
    End Sub

#End Region

End Class
