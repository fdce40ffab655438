' Edits a private copy of a caller's rent roll table in a Janus grid and writes the result back to
' the caller when saved. OpenForm fills the fields, copies the table, lets SetupRentRollGridEx
' bind and shape the grid, and then shows the form as a dialog through the main form. Grid events
' check each edit before it is committed and then fill in the related rent fields, the square-foot
' shares and the totals. Each changed row is flagged in Hidden_MarkToSave. The Enabled state of
' cmdSave serves as the unsaved-changes flag. Save, Exit and Closing all read it, and
' SaveRentRollToPropertyForm clears it after pushing the table and totals into a PropertyForm or
' TransactionForm caller.
Imports Janus.Windows.GridEX
Public Class RentRollForm

    ''' <summary>
    ''' Entry point for the dialog. The caller is typed as Object, so caller.Text is resolved at run
    ''' time and the caller must have a Text property. The table is copied, so the caller's own
    ''' table is untouched until a save. The two currency boxes are kept by reference, so a save
    ''' writes straight into the caller's controls. SetupRentRollGridEx must run after these fields
    ''' are set, because it reads PropType, the table and the caller's additional-income box.
    ''' </summary>
    Public Shared Sub OpenForm(ByVal caller As Object, _
    ByVal rentrollcoldatatable As DataTable, ByVal txtrentalincome As SRCustomControls.SRTextBoxCurrency, _
     ByVal txtadditionalrentalincome As SRCustomControls.SRTextBoxCurrency, ByVal PropType As Integer)

        Dim frm As New RentRollForm()
        frm.Text = frm.Text & " - " & caller.Text
        frm.PropType = PropType
        frm.caller = caller
        frm.rentrollcoldatatable = rentrollcoldatatable.Copy
        frm.txtcallerrentalincome = txtrentalincome
        frm.txtcalleradditionalrentalincome = txtadditionalrentalincome

        frm.SetupRentRollGridEx()

        ' Sets cmdSave after setup has raised its ValueChanged events, so it replaces whatever
        ' those events left behind. Save starts enabled only when the grid-derived total is
        ' nonzero and differs from the caller's rental income. For example, a caller value of
        ' 24,000 with a grid total of 30,000 enables it, and a grid total of 0 leaves it disabled.
        ' Appending "" turns Nothing into an empty string, which Val reads as 0.
        If Not Val(frm.txtcallerrentalincome.Value) = Val(frm.txtTotalRentalIncome.Value & "") And Not Val(frm.txtTotalRentalIncome.Value & "") = 0 Then
            frm.cmdSave.Enabled = True
        Else
            frm.cmdSave.Enabled = False
        End If

        Global.TalneVio.TalneVioApp.MainForm.DisplayDialogForm(frm)

    End Sub

#Region " Private Variables, Procedures and Functions "
    ''' <summary>
    ''' Holds a PropertyForm or a TransactionForm; those are the only two types that the save,
    ''' contact-refresh and import branches act on. For any other type those branches do nothing.
    ''' </summary>
    Private caller As System.Object
    ''' <summary>
    ''' Working copy that the grid is bound to. On save, this same table object is handed to the
    ''' caller, so after a save both forms refer to it.
    ''' </summary>
    Private rentrollcoldatatable As DataTable
    ''' <summary>
    ''' The caller's own rental income box. It is written only by a save.
    ''' </summary>
    Private txtcallerrentalincome As SRCustomControls.SRTextBoxCurrency
    Private txtcalleradditionalrentalincome As SRCustomControls.SRTextBoxCurrency
    ''' <summary>
    ''' Chooses which columns are visible in SetupRentRollGridEx. The values 1 to 5 have their own
    ''' column sets; any other value shows all of them.
    ''' </summary>
    Private PropType As Integer
#End Region

#Region " Procedures & Functions - TalneVio "
    ''' <summary>
    ''' Besides handling changes to the additional-income box, this is called directly with Nothing
    ''' arguments from grid edits, deletes and edit starts. Setting cmdSave.Enabled marks the dialog
    ''' as having unsaved changes.
    ''' </summary>
    Private Sub Activate_Save(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAdditionalRentalIncome.ValueChanged

        Me.cmdSave.Enabled = True

    End Sub

    ''' <summary>
    ''' Writes both income totals into the caller's boxes and rebinds the caller's rent roll grid to
    ''' this form's table. The caller's own save button is then enabled so the caller counts as
    ''' changed. Every path shown returns True.
    ''' </summary>
    Private Function SaveRentRollToPropertyForm() As Boolean

        txtcalleradditionalrentalincome.Value = txtAdditionalRentalIncome.Value
        txtcallerrentalincome.Value = txtTotalRentalIncome.Value

        If TypeOf Me.caller Is PropertyForm Then
            Dim parentfrm As PropertyForm = Me.caller
            ' Clearing DataSource first makes the caller's grid drop its old binding before it is
            ' bound to the new table and refetched.
            parentfrm.gexRentRoll.DataSource = Nothing
            parentfrm.rentrollcoldatatable = rentrollcoldatatable
            parentfrm.gexRentRoll.DataSource = parentfrm.rentrollcoldatatable
            parentfrm.gexRentRoll.Refetch()
            parentfrm.txtTotalRentRoll.Value = txtTotalRentRoll.Value
            parentfrm.txtTotalRentalIncome.Value = txtTotalRentalIncome.Value
            ' A PropertyForm caller is marked changed through cmdSave; a TransactionForm caller is
            ' marked through cmdSaveFake instead.
            parentfrm.cmdSave.Enabled = True
        ElseIf TypeOf Me.caller Is TransactionForm Then
            Dim parentfrm As TransactionForm = Me.caller
            parentfrm.gexRentRoll.DataSource = Nothing
            parentfrm.rentrollcoldatatable = rentrollcoldatatable
            parentfrm.gexRentRoll.DataSource = parentfrm.rentrollcoldatatable
            parentfrm.gexRentRoll.Refetch()
            parentfrm.txtTotalRentRoll.Value = txtTotalRentRoll.Value
            parentfrm.txtTotalRentalIncome.Value = txtTotalRentalIncome.Value
            parentfrm.cmdSaveFake.Enabled = True
        End If

        Dim successful As Boolean = True

        ' Clears the unsaved flag, so the Close that follows a save raises Closing with no prompt.
        Me.cmdSave.Enabled = False

        Return successful

    End Function

    ''' <summary>
    ''' The form stays open whenever ValidateSave returns False.
    ''' </summary>
    Private Sub RentRollForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        e.Cancel = Not ValidateSave()

    End Sub
    ''' <summary>
    ''' Returns True when nothing is unsaved. Otherwise it asks the user: Yes saves and allows the
    ''' close, No allows the close and drops the edits, and Cancel keeps the form open.
    ''' </summary>
    Private Function ValidateSave() As Boolean

        Dim dlgresult As DialogResult
        Dim goodtogo As Boolean = True

        If cmdSave.Enabled Then
            dlgresult = Global.TalneVio.Global.MsgBoxes.WouldYouLikeToSave
            Select Case dlgresult
                Case Windows.Forms.DialogResult.Yes
                    If Not SaveRentRollToPropertyForm() Then
                        goodtogo = False
                    End If
                Case Windows.Forms.DialogResult.Cancel
                    goodtogo = False
            End Select
        End If
        Return goodtogo
    End Function

    ''' <summary>
    ''' The order is save, tell the main form the dialog is closing, Close, then Dispose. Because
    ''' the save has already disabled cmdSave, the Closing handler does not ask again.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        If SaveRentRollToPropertyForm() Then
            Global.TalneVio.TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' goodtogo starts as False, which is the Boolean default. The form therefore closes when
    ''' nothing is unsaved, when the user picks No, or when the user picks Yes and the save
    ''' succeeds. Cancel, or a failed save, sets goodtogo to True and keeps the form open.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Dim dlgresult As DialogResult
        Dim goodtogo As Boolean
        If cmdSave.Enabled Then
            dlgresult = Global.TalneVio.Global.MsgBoxes.WouldYouLikeToSave

            Select Case dlgresult
                Case Windows.Forms.DialogResult.Yes
                    If Not SaveRentRollToPropertyForm() Then
                        goodtogo = True
                    End If
                Case Windows.Forms.DialogResult.Cancel
                    goodtogo = True
            End Select
        End If

        If goodtogo = False Then
            ' Disabling save before Close stops the Closing handler from asking a second time, so
            ' picking No really drops the edits.
            Me.cmdSave.Enabled = False
            Global.TalneVio.TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Binds the working table to the grid, adds the unit-type and tenant value lists, and sets
    ''' column widths, formats and visibility by PropType. It then loads the additional income and
    ''' the totals. The column keys used here must match the table's column names. The two handlers
    ''' are added before the income values are set, so the totals are computed during setup.
    ''' </summary>
    Private Sub SetupRentRollGridEx()

        ' Used only to build the contact query for the Tenant dropdown further down.
        Dim propertyUserControl As New SRBusinessLogic.SRBLAddressBook
        AddHandler Me.txtTotalRentRoll.ValueChanged, AddressOf CalculateTotalRentalIncome
        AddHandler Me.txtAdditionalRentalIncome.ValueChanged, AddressOf CalculateTotalRentalIncome

        Global.TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(gexRentRoll, rentrollcoldatatable, True, False, True, False, False, False)

        Me.gexRentRoll.AllowEdit = InheritableBoolean.True
        Me.gexRentRoll.AllowAddNew = InheritableBoolean.True

        Dim sql As String

        ' The Unit Type cell stores PropertyClassificationUC and shows PropertyClassificationType,
        ' and only classifications flagged as units are listed.
        sql = "SELECT PropertyClassificationUC as Value, PropertyClassificationType as Display " & _
                            "FROM tblPropertyclassification " & _
                            "WHERE PropertyClassificationIsUnit = 1"
        Global.TalneVio.Global.Functions.GridEx.FillGridExValueList(Me.gexRentRoll, sql, "Unit Type", False)

        gexRentRoll.RootTable.Columns("Unit No").Width = 55

        gexRentRoll.RootTable.Columns("Tenant").Width = 100
        gexRentRoll.RootTable.Columns("Tenant Name").Width = 100
        gexRentRoll.RootTable.Columns("# Sq Ft").Width = 100
        ' N0 shows a whole number with group separators, so 1200 appears as 1,200. N1 keeps one
        ' decimal place, for example 2.5 rooms.
        gexRentRoll.RootTable.Columns("# Sq Ft").FormatString = "N0"
        gexRentRoll.RootTable.Columns("Rooms").Width = 75
        gexRentRoll.RootTable.Columns("Rooms").FormatString = "N1"
        gexRentRoll.RootTable.Columns("Bedrooms").Width = 75
        gexRentRoll.RootTable.Columns("Bedrooms").FormatString = "N0"
        gexRentRoll.RootTable.Columns("Bathrooms").Width = 75
        gexRentRoll.RootTable.Columns("Bathrooms").FormatString = "N1"
        gexRentRoll.RootTable.Columns("Start Date").Width = 75
        gexRentRoll.RootTable.Columns("End Date").Width = 75
        gexRentRoll.RootTable.Columns("Monthly Rent").Width = 100
        gexRentRoll.RootTable.Columns("Annual Rent").Width = 100
        gexRentRoll.RootTable.Columns("Annual Rent Per Sq Ft").Width = 125
        gexRentRoll.RootTable.Columns("CAM").Width = 100
        gexRentRoll.RootTable.Columns("Taxes").Width = 100
        gexRentRoll.RootTable.Columns("Insurance").Width = 100
        gexRentRoll.RootTable.Columns("Comments").Width = 250
        gexRentRoll.RootTable.Columns("Percent Of Sq Ft").Width = 100
        ' The share of square footage is computed by CalculatePercentOfSqFt and cannot be typed
        ' in. With the "#,##0.00" format, 12.5 shows as 12.50.
        gexRentRoll.RootTable.Columns("Percent Of Sq Ft").EditType = EditType.NoEdit
        gexRentRoll.RootTable.Columns("Percent Of Sq Ft").FormatString = "#,##0.00"
        ' The column keyed by a single space is a link column; clicks on it go to
        ' gexRentRoll_LinkClicked.
        gexRentRoll.RootTable.Columns(" ").Width = 120
        gexRentRoll.RootTable.Columns(" ").ColumnType = Janus.Windows.GridEX.ColumnType.Link


        ' Case 1 hides the square-foot, CAM, tax, insurance and share columns. Cases 3 and 4 hide
        ' the room counts. Case 2 hides CAM, taxes and insurance. Case 5 and any other value show
        ' every column.
        Select Case PropType
            Case 1
                'Single Family Residence
                gexRentRoll.RootTable.Columns("Annual Rent Per Sq Ft").Visible = False
                gexRentRoll.RootTable.Columns("# Sq Ft").Visible = False
                gexRentRoll.RootTable.Columns("CAM").Visible = False
                gexRentRoll.RootTable.Columns("Taxes").Visible = False
                gexRentRoll.RootTable.Columns("Insurance").Visible = False
                gexRentRoll.RootTable.Columns("Bedrooms").Visible = True
                gexRentRoll.RootTable.Columns("Bathrooms").Visible = True
                gexRentRoll.RootTable.Columns("Rooms").Visible = True
                gexRentRoll.RootTable.Columns("Percent Of Sq Ft").Visible = False
            Case 3
                'Office / Retail / Industrial / Special Purpose Property
                gexRentRoll.RootTable.Columns("Annual Rent Per Sq Ft").Visible = True
                gexRentRoll.RootTable.Columns("# Sq Ft").Visible = True
                gexRentRoll.RootTable.Columns("CAM").Visible = True
                gexRentRoll.RootTable.Columns("Taxes").Visible = True
                gexRentRoll.RootTable.Columns("Insurance").Visible = True
                gexRentRoll.RootTable.Columns("Bedrooms").Visible = False
                gexRentRoll.RootTable.Columns("Bathrooms").Visible = False
                gexRentRoll.RootTable.Columns("Rooms").Visible = False
                gexRentRoll.RootTable.Columns("Percent Of Sq Ft").Visible = True
            Case 5
                'Mixed Use
                gexRentRoll.RootTable.Columns("Annual Rent Per Sq Ft").Visible = True
                gexRentRoll.RootTable.Columns("# Sq Ft").Visible = True
                gexRentRoll.RootTable.Columns("CAM").Visible = True
                gexRentRoll.RootTable.Columns("Taxes").Visible = True
                gexRentRoll.RootTable.Columns("Insurance").Visible = True
                gexRentRoll.RootTable.Columns("Bedrooms").Visible = True
                gexRentRoll.RootTable.Columns("Bathrooms").Visible = True
                gexRentRoll.RootTable.Columns("Rooms").Visible = True
                gexRentRoll.RootTable.Columns("Percent Of Sq Ft").Visible = True
            Case 2
                'Multi-Family (2 units or more)
                gexRentRoll.RootTable.Columns("Annual Rent Per Sq Ft").Visible = True
                gexRentRoll.RootTable.Columns("# Sq Ft").Visible = True
                gexRentRoll.RootTable.Columns("CAM").Visible = False
                gexRentRoll.RootTable.Columns("Taxes").Visible = False
                gexRentRoll.RootTable.Columns("Insurance").Visible = False
                gexRentRoll.RootTable.Columns("Bedrooms").Visible = True
                gexRentRoll.RootTable.Columns("Bathrooms").Visible = True
                gexRentRoll.RootTable.Columns("Rooms").Visible = True
                gexRentRoll.RootTable.Columns("Percent Of Sq Ft").Visible = True
            Case 4
                'Manufactured Homes/Parks
                gexRentRoll.RootTable.Columns("Annual Rent Per Sq Ft").Visible = True
                gexRentRoll.RootTable.Columns("# Sq Ft").Visible = True
                gexRentRoll.RootTable.Columns("CAM").Visible = True
                gexRentRoll.RootTable.Columns("Taxes").Visible = True
                gexRentRoll.RootTable.Columns("Insurance").Visible = True
                gexRentRoll.RootTable.Columns("Bedrooms").Visible = False
                gexRentRoll.RootTable.Columns("Bathrooms").Visible = False
                gexRentRoll.RootTable.Columns("Rooms").Visible = False
                gexRentRoll.RootTable.Columns("Percent Of Sq Ft").Visible = True
                ' MANUFACTURED HOMES HAVE ONLY A RENTAL SPOT AND DON'T HAVE AN INCOME
                gexRentRoll.RootTable.Columns("Monthly Rent").Visible = False
            Case Else
                gexRentRoll.RootTable.Columns("Annual Rent Per Sq Ft").Visible = True
                gexRentRoll.RootTable.Columns("# Sq Ft").Visible = True
                gexRentRoll.RootTable.Columns("CAM").Visible = True
                gexRentRoll.RootTable.Columns("Taxes").Visible = True
                gexRentRoll.RootTable.Columns("Insurance").Visible = True
                gexRentRoll.RootTable.Columns("Bedrooms").Visible = True
                gexRentRoll.RootTable.Columns("Bathrooms").Visible = True
                gexRentRoll.RootTable.Columns("Rooms").Visible = True
                gexRentRoll.RootTable.Columns("Percent Of Sq Ft").Visible = True
        End Select


        ' Copies the caller's additional income and computes the rent roll total. Any ValueChanged
        ' these raise runs CalculateTotalRentalIncome, and a change to the additional-income box
        ' also runs Activate_Save.
        txtAdditionalRentalIncome.Value = txtcalleradditionalrentalincome.Value
        CalculateTotalRentRoll()

        ' The setting is compared as the string "True". When it matches, Tenant becomes a contact
        ' dropdown and the free-text Tenant Name column is hidden; otherwise the reverse applies.
        If Global.ZallaLix.Global.PublicVariables.AdminSettings.PropertySettings.AddRentRollTenantToAddressBook = "True" Then
            sql = propertyUserControl.GetContactsForUserSQL(FenriLio.PublicVariables.IdsForAllContactsLists, _
                Global.ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                Global.FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", _
                "", "", "tblAddressBook.ABookFileAs", False, False, 0L, 0L, "", "", False)

            Global.TalneVio.Global.Functions.GridEx.FillGridExValueList(gexRentRoll, sql, "Tenant", True)
            gexRentRoll.RootTable.Columns("Tenant").Visible = True
            gexRentRoll.RootTable.Columns("Tenant Name").Visible = False
        Else
            gexRentRoll.RootTable.Columns("Tenant").Visible = False
            gexRentRoll.RootTable.Columns("Tenant Name").Visible = True
        End If


        ' Rows whose Hidden_Restricted is True are drawn in grey. The same flag also blocks
        ' editing in EditingCell and deletion in SelectionChanged.
        Dim fc As Janus.Windows.GridEX.GridEXFormatCondition
        fc = New Janus.Windows.GridEX.GridEXFormatCondition(gexRentRoll.RootTable.Columns("Hidden_Restricted"), ConditionOperator.Equal, True)
        fc.FormatStyle.ForeColor = Color.Gray
        gexRentRoll.RootTable.FormatConditions.Add(fc)

    End Sub

    ''' <summary>
    ''' Runs after a cell value is committed and fills in the related fields of the selected row. A
    ''' value that reads as 0 triggers no derivation. Every update, whatever the column, ends by
    ''' flagging the row in Hidden_MarkToSave and enabling save.
    ''' </summary>
    Private Sub gexRentRoll_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexRentRoll.CellUpdated
        Dim contactUniqueCode As Integer
        Dim tenantinitialvalue As String

        If e.Column.Key = "Start Date" Then
            ' Fills End Date with a date one year after Start Date, but only when End Date is
            ' still blank or is not a date.
            If IsDate(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Start Date", True, True)) And Not IsDate(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "End Date", True, True)) Then
                Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexRentRoll, "End Date", CDate(DateAdd(DateInterval.Year, 1, CDate(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Start Date", True, True)))), True, False)
            End If
        ElseIf e.Column.Key = "Annual Rent" Then
            ' From the annual rent, the monthly rent and rent per square foot follow, and then the
            ' total. For example, 24,000 a year on 1,200 sq ft gives 2,000 a month and 20 per sq
            ' ft.
            If Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Annual Rent", True, True))) <> 0 Then
                CalculateMonthlyRentFromAnnualRentSelectedItem()
                CalculateAnnualRentPerSqFtRentSelectedItem()
                CalculateTotalRentRoll()
            End If
        ElseIf e.Column.Key = "Monthly Rent" Then
            If Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Monthly Rent", True, True))) <> 0 Then
                ' CalculateAnnualRentFromMonthlyRentSelectedItem already refreshes the total when
                ' it writes an annual rent, so the total is not recomputed here.
                CalculateAnnualRentFromMonthlyRentSelectedItem()
                CalculateAnnualRentPerSqFtRentSelectedItem()
            End If
        ElseIf e.Column.Key = "Annual Rent Per Sq Ft" Then
            If Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Annual Rent Per Sq Ft", True, True))) <> 0 Then
                ' The rate times the footage gives the annual rent, and the monthly rent is then
                ' computed from that. For example, 20 per sq ft on 1,500 sq ft gives 30,000 a year
                ' and 2,500 a month.
                CalculateAnnualRentFromSqFtInfoSelectedItem()
                CalculateMonthlyRentFromAnnualRentSelectedItem()
            End If
        ElseIf e.Column.Key = "# Sq Ft" Then
            If Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "# Sq Ft", True, True))) <> 0 Then
                ' A new footage gives a new annual rent from the existing rate, then the rate is
                ' recomputed from the annual rent and the monthly rent follows. After that, every
                ' row's share is updated, because the total footage has changed.
                CalculateAnnualRentFromSqFtInfoSelectedItem()
                CalculateAnnualRentPerSqFtRentSelectedItem()
                CalculateMonthlyRentFromAnnualRentSelectedItem()
                ' A row still being added is not counted in the column total, so its share is
                ' computed separately, against a total that includes its own footage.
                If Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(gexRentRoll) = RowType.NewRecord Then
                    CalculatePercentOfSqFtNewRecord()
                End If
                CalculatePercentOfSqFtForList()
            End If
        ElseIf e.Column.Key = "Tenant" Then
            tenantinitialvalue = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, e.Column.Key, True, False)
            tenantinitialvalue = Trim(tenantinitialvalue)
            ' Text that is not numeric is taken as a typed tenant name. QuickAddContact creates
            ' the contact and returns its code. The list is then rebuilt so that code has a
            ' display entry, and the cell is set to the code. Numeric text is left alone as an
            ' existing contact code.
            If Not IsNumeric(tenantinitialvalue) And Not tenantinitialvalue = "" Then ' it is a contact name...and probably doesn't exist
                contactUniqueCode = Global.TalneVio.Global.Functions.Contact.QuickAddContact(tenantinitialvalue, FenriLio.Enums.eABookClassTypes.eTenant, FenriLio.Enums.eABookEntityTypes.eIndividual)
                Me.RefreshContactList()
                Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexRentRoll, "Tenant", contactUniqueCode, True, False)
            End If
        End If

        Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexRentRoll, "Hidden_MarkToSave", True, True, False)

        Activate_Save(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Rebuilds the Tenant dropdown with the same contact query used during setup, then asks the
    ''' caller to refresh its own contact combos so a newly added contact appears there as well.
    ''' </summary>
    Public Sub RefreshContactList()

        Dim propertyUserControl As New SRBusinessLogic.SRBLAddressBook
        Dim sql As String

        sql = propertyUserControl.GetContactsForUserSQL(FenriLio.PublicVariables.IdsForAllContactsLists, _
                Global.ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                Global.FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", _
                "", "", "tblAddressBook.ABookFileAs", False, False, 0L, 0L, "", "", False)
        Global.TalneVio.Global.Functions.GridEx.FillGridExValueList(gexRentRoll, sql, "Tenant", True)

        gexRentRoll.Refresh()


        If TypeOf Me.caller Is PropertyForm Then
            Dim parentfrm As PropertyForm = Me.caller
            parentfrm.RefreshAllContactCombos()

        ElseIf TypeOf Me.caller Is TransactionForm Then
            Dim parentfrm As TransactionForm = Me.caller
            parentfrm.RefreshAllContactCombos()

        End If

    End Sub

    ''' <summary>
    ''' Checks an edit before it is committed. A rejected value is replaced by the cell's initial
    ''' value and the update is cancelled, so the row keeps its old data.
    ''' </summary>
    Private Sub gexRentRoll_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles gexRentRoll.UpdatingCell
        Dim firstdate As String
        Dim lastdate As String
        Dim tempvalue As String

        If e.Column.Key = "Unit No" Then
            tempvalue = e.Value & ""
            ' The selected row's number is passed with the value being checked. A match shows a
            ' duplicate message and rejects the edit.
            If Global.TalneVio.Global.Functions.GridEx.FindInGridex(gexRentRoll, "Unit No", tempvalue, Global.TalneVio.Global.Functions.GridEx.GetSelectedCellRowNum(gexRentRoll), False, False) Then
                Global.TalneVio.Global.MsgBoxes.DuplicateInfo("The Unit No '" & tempvalue & "' already exists in the rent roll!  Please correct!")
                e.Value = e.InitialValue
                e.Cancel = True
            End If
        ElseIf e.Column.Key = "Start Date" Then
            firstdate = e.Value & ""
            lastdate = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "End Date", True, True)
            ' The dates are compared only when both parse as dates, so a blank or partial entry is
            ' accepted. Equal start and end dates are allowed.
            If IsDate(firstdate) And IsDate(lastdate) Then
                If CDate(lastdate) < CDate(firstdate) Then
                    Global.TalneVio.Global.MsgBoxes.InvalidInfo("The 'Start Date'", "before the 'End Date'!  Please correct!")
                    e.Value = e.InitialValue
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        ElseIf e.Column.Key = "End Date" Then
            firstdate = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Start Date", True, True)
            lastdate = e.Value & ""
            If IsDate(firstdate) And IsDate(lastdate) Then
                ' Mirrors the Start Date check from the other side, with the start taken from the
                ' row and the end from the value being entered.
                If CDate(firstdate) > CDate(lastdate) Then
                    Global.TalneVio.Global.MsgBoxes.InvalidInfo("The 'End Date'", "after the 'Start Date'!  Please correct!")
                    e.Value = e.InitialValue
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Computes annual rent as rate times square feet, using the business-logic multiplication on
    ''' string forms of both numbers. A zero result leaves the current annual rent unchanged. Cell
    ''' text is passed through GetOnlyNumbersAndDecimal and Val, and Val reads text it cannot parse
    ''' as 0.
    ''' </summary>
    Private Sub CalculateAnnualRentFromSqFtInfoSelectedItem()

        Dim RentPerSqFt As Double
        Dim Sq_Ft As Double
        Dim AnnualRent As Double

        RentPerSqFt = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Annual Rent Per Sq Ft", True, True)))
        Sq_Ft = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "# Sq Ft", True, True)))
        AnnualRent = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.SRBusinessLogic.SRBLFinancialCalculations.CalculateMultiplication(CStr(RentPerSqFt), CStr(Sq_Ft))))
        If Not AnnualRent = 0 Then
            Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexRentRoll, "Annual Rent", AnnualRent, True, False)
            CalculateTotalRentRoll()
        End If
    End Sub

    Private Sub CalculateAnnualRentPerSqFtRentSelectedItem()

        Dim RentPerSqFt As Double
        Dim Sq_Ft As Double
        Dim AnnualRent As Double

        AnnualRent = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Annual Rent", True, True)))
        Sq_Ft = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "# Sq Ft", True, True)))
        ' Rate equals annual rent divided by square feet, for example 30,000 / 1,500 = 20. Results
        ' below 0.00005, negatives included, are treated as 0, and 0 is never written, so the cell
        ' keeps its previous rate.
        RentPerSqFt = Val(Global.SRBusinessLogic.SRBLFinancialCalculations.CalculateDivision(CStr(AnnualRent), CStr(Sq_Ft)))
        If RentPerSqFt < 0.00005 Then
            RentPerSqFt = 0
        End If
        If Not RentPerSqFt = 0 Then
            Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexRentRoll, "Annual Rent Per Sq Ft", RentPerSqFt, True, False)
        End If
    End Sub

    Private Sub CalculateMonthlyRentFromAnnualRentSelectedItem()

        Dim AnnualRent As Double
        Dim MonthlyRent As Double

        AnnualRent = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Annual Rent", True, True)))
        ' Monthly rent is annual rent divided by 12, for example 18,000 gives 1,500. The same
        ' 0.00005 floor applies, and a zero result is not written.
        MonthlyRent = Val(Global.SRBusinessLogic.SRBLFinancialCalculations.CalculateDivision(CStr(AnnualRent), CStr(12)))
        If MonthlyRent < 0.00005 Then
            MonthlyRent = 0
        End If
        If Not MonthlyRent = 0 Then
            Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexRentRoll, "Monthly Rent", MonthlyRent, True, False)
        End If
    End Sub

    Private Sub CalculateAnnualRentFromMonthlyRentSelectedItem()

        Dim AnnualRent As Double
        Dim MonthlyRent As Double

        MonthlyRent = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Monthly Rent", True, True)))
        ' Annual rent is monthly rent times 12, for example 2,500 gives 30,000. Because the annual
        ' rent changed, the total is recomputed.
        AnnualRent = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.SRBusinessLogic.SRBLFinancialCalculations.CalculateMultiplication(CStr(MonthlyRent), CStr(12))))
        If Not AnnualRent = 0 Then
            Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexRentRoll, "Annual Rent", AnnualRent, True, False)
            CalculateTotalRentRoll()
        End If

    End Sub

    ''' <summary>
    ''' Sums the Annual Rent column into the rent roll box. Any ValueChanged this raises runs
    ''' CalculateTotalRentalIncome, which keeps the total rental income in step.
    ''' </summary>
    Private Sub CalculateTotalRentRoll()

        Me.txtTotalRentRoll.Value = Val(Global.TalneVio.Global.Functions.GridEx.GetGridExColumnTotal(gexRentRoll, "Annual Rent"))

    End Sub

    ''' <summary>
    ''' row is a grid row index. The share is written to the table row bound to that grid row.
    ''' Share = footage / total × 100, e.g. 1,200 of 4,800 = 25.00.
    ''' </summary>
    Private Sub CalculatePercentOfSqFt(ByVal row As Integer, ByVal originalPercent As Double)

        Dim SQ_Ft As Double
        Dim GridTotal As Double
        Dim Percent_Sq_Ft As Double

        ' A row still being added is not yet in the column total, so its own footage is added to
        ' the total. A committed row is already counted.
        If Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(gexRentRoll) = RowType.NewRecord Then
            GridTotal = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "# Sq Ft", True, True))) + Val(Global.TalneVio.Global.Functions.GridEx.GetGridExColumnTotal(gexRentRoll, "# Sq Ft"))
        Else
            GridTotal = Val(Global.TalneVio.Global.Functions.GridEx.GetGridExColumnTotal(gexRentRoll, "# Sq Ft"))
        End If

        SQ_Ft = Val(Global.FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(gexRentRoll.GetRow(row).Cells("# Sq Ft").Value & ""))
        Percent_Sq_Ft = Val(Global.SRBusinessLogic.SRBLFinancialCalculations.CalculateDivision(CStr(SQ_Ft), CStr(GridTotal)))
        ' A share below 0.00005 is stored as 0. Anything else is turned from a fraction into a
        ' percentage, so 0.25 becomes 25.
        If Percent_Sq_Ft < 0.00005 Then
            Percent_Sq_Ft = 0
        End If
        If Not Percent_Sq_Ft = 0 Then
            Percent_Sq_Ft = (Percent_Sq_Ft * 100)
        End If
        CType(gexRentRoll.GetRow(row).DataRow, DataRowView).Row.Item("Percent Of Sq Ft") = Percent_Sq_Ft
        ' Only rows whose share actually changed are flagged for saving. For example, when a 1,200
        ' sq ft unit is added to 3,600 existing sq ft, a 1,800 sq ft row goes from 50.00 to 37.50
        ' and is flagged.
        If Not Percent_Sq_Ft = originalPercent Then
            CType(gexRentRoll.GetRow(row).DataRow, DataRowView).Row.Item("Hidden_MarkToSave") = True
        End If

    End Sub

    ''' <summary>
    ''' Computes the selected new row's share of the total footage, including the row's own footage,
    ''' and writes it through the grid cell rather than through a table row. A zero share is not
    ''' written.
    ''' </summary>
    Private Sub CalculatePercentOfSqFtNewRecord()

        Dim SQ_Ft As Double
        Dim ClearedFootPrint As Double
        Dim Percent_Sq_Ft As Double

        ClearedFootPrint = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "# Sq Ft", True, True))) + Val(Global.TalneVio.Global.Functions.GridEx.GetGridExColumnTotal(gexRentRoll, "# Sq Ft"))

        SQ_Ft = Val(Global.FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "# Sq Ft", True, True)))
        Percent_Sq_Ft = Val(Global.SRBusinessLogic.SRBLFinancialCalculations.CalculateDivision(CStr(SQ_Ft), CStr(ClearedFootPrint)))
        If Percent_Sq_Ft < 0.00005 Then
            Percent_Sq_Ft = 0
        End If
        If Not Percent_Sq_Ft = 0 Then
            Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexRentRoll, "Percent Of Sq Ft", (Percent_Sq_Ft * 100), True, False)
        End If

    End Sub

    Private Sub gexRentRoll_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexRentRoll.RowCountChanged
        ' Shows the grid's row count, for example "12 Unit(s)".
        Me.lblRentRollCount.Text = gexRentRoll.RowCount & " Unit(s)"
    End Sub

    ''' <summary>
    ''' Enables delete only for a committed row that is not restricted. Hidden_Restricted is
    ''' compared to "true" without regard to case. When the table is empty, the method exits early
    ''' and leaves the button unchanged.
    ''' </summary>
    Private Sub gexRentRoll_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexRentRoll.SelectionChanged
        Dim restricted As String
        Dim rowIsNotNewRecord As Boolean
        If rentrollcoldatatable.Rows.Count = 0 Then Exit Sub
        rowIsNotNewRecord = Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(gexRentRoll) = RowType.Record
        restricted = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Hidden_Restricted", True, True)
        If rowIsNotNewRecord And Not LCase(restricted) = "true" Then
            cmdDeleteUnitFromRentRoll.Enabled = True
        Else
            cmdDeleteUnitFromRentRoll.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected unit after the user confirms. Only Yes proceeds; No and Cancel both
    ''' leave the table unchanged.
    ''' </summary>
    Private Sub cmdDeleteUnitFromRentRoll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteUnitFromRentRoll.Click

        If gexRentRoll.SelectedItems.Count = 0 Then Exit Sub

        Dim selectedOption As MsgBoxResult = Global.TalneVio.Global.MsgBoxes.StandardQuestion("Are you sure you want to delete?" & vbCrLf & _
                                            "(You will not be able to  undo this operation.)", _
                                            MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Delete?")

        If selectedOption = MsgBoxResult.Yes Then

            Dim unitrow As Janus.Windows.GridEX.GridEXRow
            unitrow = Global.TalneVio.Global.Functions.GridEx.GetSelectedRow(gexRentRoll, False)
            ' The table row bound to the selected grid row is deleted. DataRow.Delete removes an added row
            ' outright and only marks an existing row as deleted.
            CType(unitrow.DataRow, DataRowView).Row.Delete()
            ' After the delete, the grid is refetched from the table, the form is marked unsaved,
            ' and the shares and total are recomputed for the remaining rows.
            Me.gexRentRoll.Refetch()
            Me.Activate_Save(Nothing, Nothing)

            CalculatePercentOfSqFtForList()
            CalculateTotalRentRoll()
        End If

    End Sub

    ''' <summary>
    ''' Blocks committing a new row unless Unit No is filled in and not already in the table, and
    ''' Unit Type is filled in. A duplicate Unit No is also cleared from the row. Despite its name,
    ''' unittype holds the Unit No here.
    ''' </summary>
    Private Sub gexRentRoll_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gexRentRoll.AddingRecord

        Dim unittype As String = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Unit No", True, True)
        Select Case unittype
            Case ""
                Global.TalneVio.Global.MsgBoxes.MissingInfo("a 'Unit No'!")
                e.Cancel = True
            Case Else
                If Global.FenriLio.Functions.DataTableHelper.IsInDataTable(rentrollcoldatatable, "Unit No", unittype, -1) Then
                    Global.TalneVio.Global.MsgBoxes.DuplicateInfo("The Unit No '" & unittype & "' already exists in the rent roll!  Please correct!")
                    Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexRentRoll, "Unit No", "", True, False)
                    e.Cancel = True
                Else
                    Dim newunittype As String = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Unit Type", True, True)
                    Select Case newunittype
                        Case ""
                            Global.TalneVio.Global.MsgBoxes.MissingInfo("a 'Unit Type'")
                            e.Cancel = True
                    End Select
                End If
        End Select

    End Sub

    Private Sub gexRentRoll_RecordAdded(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexRentRoll.RecordAdded
        ' A new row's annual rent now counts toward the column total.
        CalculateTotalRentRoll()
    End Sub

    Private Sub cmdExportRentRollToExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExportRentRollToExcel.Click
        ' UpdateData commits any pending cell edit to the table before the row count is checked
        ' and the grid is exported.
        Me.gexRentRoll.UpdateData()
        If gexRentRoll.RowCount = 0 Then
            Global.TalneVio.Global.MsgBoxes.StandardError("No rent roll entries to export!", "Can not export")
            Exit Sub
        End If
        Global.TalneVio.Global.MicrosoftOffice._Excel.ExportGridExToExcel(Me.gexRentRoll, "", True, "", "", False)
    End Sub

    Private Sub CalculateTotalRentalIncome(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Skipped while the total rental income box itself is active, to avoid
        ' recalculating over a value being entered there.

        If Global.TalneVio.Global.Functions.Misc.GetActiveControl(Me) Is txtTotalRentalIncome Then Exit Sub

        ' Total rental income is the rent roll total plus the additional income, for example
        ' 30,000 + 2,400 = 32,400.
        Dim totalrentrollforcetransaction As String = Global.SRBusinessLogic.SRBLFinancialCalculations.CalculateAddition(CStr(txtTotalRentRoll.Value), CStr(txtAdditionalRentalIncome.Value))

        totalrentrollforcetransaction = Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(totalrentrollforcetransaction)
        ' The box is written only when the value differs, which avoids raising a ValueChanged
        ' event when nothing has changed.
        If Not Val(txtTotalRentalIncome.Value) = Val(totalrentrollforcetransaction) Then
            txtTotalRentalIncome.Value = Val(totalrentrollforcetransaction)
        End If

    End Sub

    ''' <summary>
    ''' Restricted rows cannot be edited at all. For any other row, simply starting an edit marks
    ''' the form as unsaved, even if the value never changes.
    ''' </summary>
    Private Sub gexRentRoll_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexRentRoll.EditingCell
        Dim restricted As String = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, "Hidden_Restricted", True, True)
        If LCase(restricted) = "true" Then
            e.Cancel = True
        Else
            Activate_Save(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Tries to rescue a failed parse. Decimal columns keep only digits and the decimal point,
    ''' integer columns keep only digits, and the parse error is then cleared. Overflow errors are
    ''' left in place so the edit still fails.
    ''' </summary>
    Private Sub gexRentRoll_ParseEditValue(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ParseEditValueEventArgs) Handles gexRentRoll.ParseEditValue
        If e.ParseException Is Nothing Then Exit Sub
        If TypeOf e.ParseException Is OverflowException Then Exit Sub
        Select Case LCase(e.Column.Type.Name)
            Case "decimal"
                e.ConvertedValue = Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(e.Value)
                e.ParseException = Nothing
            Case "int16", "int32", "int64" ' if it contains the decimal you don't want it!!!
                e.ConvertedValue = Global.TalneVio.Global.Functions.DataFormat.GetOnlyDigits(e.Value)
                e.ParseException = Nothing
        End Select


        ' Any nonzero result is replaced by its Val number; a zero result is left as it was
        ' produced.
        If Not Val(e.ConvertedValue) = 0 Then
            e.ConvertedValue = Val(e.ConvertedValue)
        End If


    End Sub

    ''' <summary>
    ''' Passes the caller's contact table and this grid to the import dialog, then recomputes the
    ''' shares and the total for whatever rows it added. When the caller is neither form type, the
    ''' contact table stays Nothing.
    ''' </summary>
    Private Sub cmdImportFromExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportFromExcel.Click

        Dim datatablecontacts As DataTable

        If TypeOf caller Is PropertyForm Then
            datatablecontacts = CType(caller, PropertyForm).dtContacts
        ElseIf TypeOf caller Is TransactionForm Then
            datatablecontacts = CType(caller, TransactionForm).dtContacts

        End If

        RentRollImportForm.OpenForm(Me, Me.gexRentRoll, datatablecontacts)
        CalculatePercentOfSqFtForList()
        CalculateTotalRentRoll()

    End Sub

    ''' <summary>
    ''' For a committed row, reads the cell at column index 1. A positive value is converted to Long
    ''' and used to open a PropertyForm; empty or zero values do nothing.
    ''' </summary>
    Private Sub gexRentRoll_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexRentRoll.LinkClicked
        Dim propertyunique As String

        If rentrollcoldatatable.Rows.Count = 0 Then Exit Sub

        If Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(gexRentRoll) = RowType.Record Then
            propertyunique = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexRentRoll, 1, True, True)
            If Val(propertyunique) > 0 Then
                Global.TalneVio.PropertyForm.OpenForm(CLng(propertyunique))
            End If
        End If

    End Sub

    Private Sub CalculatePercentOfSqFtForList()

        Dim indexcount As Integer

        ' Loops over grid rows and writes into the table row bound to each grid row.
        For indexcount = 0 To gexRentRoll.RowCount - 1 Step 1

            ' The row's current share is passed in as originalPercent, so CalculatePercentOfSqFt
            ' flags only the rows whose share changes. The grid is redrawn after each row so the
            ' new values show.
            CalculatePercentOfSqFt(indexcount, Val(Global.FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(gexRentRoll.GetRow(indexcount).Cells("Percent Of Sq Ft").Value & "")))
            gexRentRoll.Refresh()

        Next

    End Sub

    ''' <summary>
    ''' After a row edit is abandoned, the shares are recomputed so they match only the rows that
    ''' remain.
    ''' </summary>
    Private Sub gexRentRoll_RowEditCanceled(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles gexRentRoll.RowEditCanceled
        CalculatePercentOfSqFtForList()
    End Sub


End Class
