''' <summary>
''' Lets a user choose which custom attribute fields belong to a screen's table, optionally narrowed
''' by a classification, and set their order and default flag. Choosing a table in cmbChooseTable
''' fills cmbClassification through UpdateClassifications, and any change to either combo reloads
''' the grid through RefreshFieldList. RefreshFieldList then runs ConfirmOrder, which renumbers the
''' stored orders 1..n to match grid positions. Every add, remove, move and default edit writes
''' straight to tblCustomAttributeFieldsAndTablesAndCategories, filtered by the same table and
''' classification condition that GetTableClassificationWhere builds from the two combos.
''' </summary>
Public Class CustomFieldTableClassificationSetupForm
    Inherits SRCustomControls.SRForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region


    ''' <summary>
    ''' InitializeControls already fills the combos and loads the grid once, before teamucs is set.
    ''' RefreshFieldList then reloads it. ShowDialog keeps the caller waiting until the form closes.
    ''' </summary>
    Public Shared Sub OpenForm(Optional ByVal teamucs As String = "")
        Dim fm As New CustomFieldTableClassificationSetupForm
        fm.InitializeControls()
        fm.teamucs = teamucs
        fm.RefreshFieldList()
        fm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Disposing the modal form closes it and returns control from ShowDialog in OpenForm.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Display names and table values are kept as two parallel comma lists, so the nth name must
    ''' stay in the same position as the nth table value when either list changes. The basic
    ''' software level offers only the contact and property screens; every other level adds four
    ''' more.
    ''' </summary>
    Private Sub SetupScreenList(ByVal cmb As SRCustomControls.SRUIComboBox)
        Dim ScreenNames As String
        Dim ScreenUCs As String

        If ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Then
            ScreenNames = "Contacts,Properties"
            ScreenUCs = FenriLio.Enums.eTables.eContactTable & "," & FenriLio.Enums.eTables.ePropertyTable
        Else
            ScreenNames = "Contacts,Properties,Transactions,Quotes,Bids,Lease Offers"
            ScreenUCs = FenriLio.Enums.eTables.eContactTable & "," & FenriLio.Enums.eTables.ePropertyTable & "," & FenriLio.Enums.eTables.eDealTable & "," & FenriLio.Enums.eTables.eQuoteTable & "," & FenriLio.Enums.eTables.eBidTable & "," & FenriLio.Enums.eTables.eLeaseTable
        End If

        Dim dt As DataTable = FenriLio.Functions.DataTableHelper.MakeIntoDataTable(Split(ScreenUCs, ","), Split(ScreenNames, ","))

        ' The selection is cleared before rebinding, so the new list starts with no carried-over
        ' value.
        cmb.SelectedValue = Nothing
        cmb.DataSource = dt
        cmb.DisplayMember = "Display"
        cmb.ValueMember = "Value"

    End Sub

    ''' <summary>
    ''' The screen list must be bound before UpdateClassifications reads its selection, which in
    ''' turn reloads the field grid.
    ''' </summary>
    Private Sub InitializeControls()
        SetupScreenList(cmbChooseTable)
        UpdateClassifications()
    End Sub

    ''' <summary>
    ''' With no table chosen, the where condition is empty and the grid is unbound rather than
    ''' queried, so no field rows show.
    ''' </summary>
    Private Sub RefreshFieldList()
        Dim strQuery As String
        Dim strSelectFields As String
        Dim strWhere As String

        strWhere = GetTableClassificationWhere()

        If strWhere = "" Then
            gexCustomFields.DataSource = Nothing
            gexCustomFields.Refetch()
        Else
            Dim blCAFTC As New SRBusinessLogic.SRBLCustomAttributeField

            ' The Hidden_FieldUC and Hidden_FieldOrder aliases are looked up by name in the move,
            ' remove, edit and ConfirmOrder code, and the "Default" caption is matched in the
            ' editing handlers. Renaming any of them here means changing those lookups too.
            strQuery = "CAFTC.CustomAttributeFieldUC_FK AS Hidden_FieldUC, CAFTC.CustomAttributeFieldOrder AS Hidden_FieldOrder, " & _
                " CAF.CustomAttributeFieldName AS [Field Name], " & _
                " CAFDT.CustomAttributeFieldDataTypeName AS [Data Type]," & _
                " CustomAttributeFieldDefault AS [Default]"
            ' Rows are sorted by their stored order, which is what lets grid position stand for
            ' order number in the move handlers.
            strSelectFields = "CAFTC.CustomAttributeFieldOrder"

            Dim joinString As String
            joinString = " INNER JOIN tblCustomAttributeFieldsAndTablesAndCategories CAFTC ON CAF.CustomAttributeFieldUC = CAFTC.CustomAttributeFieldUC_FK" & _
                " INNER JOIN tblCustomAttributeFieldDataTypes CAFDT ON CAF.CustomAttributeFieldDataTypeUC_FK = CAFDT.CustomAttributeFieldDataTypeUC"

            ' The column list, sort field, joins and where condition are passed as pieces to the
            ' business-logic object, which returns the full query.
            strQuery = blCAFTC.GetCustomAttributeFieldsForUserSQL(strQuery, strSelectFields, joinString, strWhere)

            [Global].Functions.GridEx.FillGridExWithSql(gexCustomFields, strQuery, True, True, True, False, True, False, False, False, False)
            gexCustomFields.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            ' The renumbering has to follow every reload, because the move buttons compute new
            ' orders from row positions and assume row index plus one equals the stored order.
            ConfirmOrder()    ''CONFIRM THE ORDER NUMBERS
        End If

    End Sub

    ''' <summary>
    ''' An unbound grid and an empty grid both hide the remove button. Only the empty case also
    ''' disables the move buttons, since no row can be moved.
    ''' </summary>
    Private Sub gexCustomFields_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexCustomFields.RowCountChanged
        If gexCustomFields.DataSource Is Nothing Then
            lblCount.Text = ""
            cmdRemoveField.Visible = False
        ElseIf gexCustomFields.RecordCount > 0 Then
            lblCount.Text = gexCustomFields.RecordCount & " Custom Fields"
            cmdRemoveField.Visible = True
        Else
            lblCount.Text = ""
            cmdRemoveField.Visible = False
            cmdMoveUp.Enabled = False
            cmdMoveDown.Enabled = False
        End If
    End Sub

    Private Sub cmbChooseTable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbChooseTable.SelectedIndexChanged
        UpdateClassifications()
    End Sub

    ''' <summary>
    ''' Val turns the combo's selected value into a number, giving 0 when nothing is selected. That
    ''' disables the classification controls and the add button.
    ''' </summary>
    Private Sub UpdateClassifications()
        Dim sSql As String
        Dim lTableUC As Long

        lTableUC = Val([Global].Functions.ComboBox.GetComboSelectionValue(cmbChooseTable))

        If lTableUC = 0 Then
            lblClassification.Enabled = False
            cmbClassification.Enabled = False
            cmdAdd.Enabled = False
        Else
            lblClassification.Enabled = True
            cmbClassification.Enabled = True
            cmdAdd.Enabled = True
        End If

        ' Only the property, contact and deal tables have classification lists. The other screens
        ' hide the classification controls, so their fields are stored with a NULL classification.
        Select Case lTableUC
            Case FenriLio.Enums.eTables.ePropertyTable : sSql = "SELECT PropertyClassificationUC AS Value, PropertyClassificationType AS Display FROM tblPropertyClassification ORDER BY PropertyClassificationType"
            Case FenriLio.Enums.eTables.eContactTable : sSql = "SELECT ABookEntryTypeUC AS Value, ABookEntryTypeDescription AS Display FROM tblABookEntryType ORDER BY ABookEntryTypeDescription"
            Case FenriLio.Enums.eTables.eDealTable : sSql = "SELECT DealTypeUC AS Value, DealTypeDescription AS Display FROM tblDealTypes ORDER BY DealTypeDescription"
            Case Else
                cmbClassification.DataSource = Nothing
                cmbClassification.Items.Clear()
                cmbClassification.Text = ""
                cmbClassification.Visible = False
                lblClassification.Visible = False
        End Select

        ' In the Case Else branch sSql is never assigned. VB treats an unassigned String as equal
        ' to "", so the fill is skipped.
        If sSql <> "" Then
            cmbClassification.Visible = True
            lblClassification.Visible = True
            [Global].Functions.ComboBox.FillComboboxWithSql(cmbClassification, sSql, False, True)
        End If


        ' The grid is reloaded on each table change even when no classification list applies.
        RefreshFieldList()
    End Sub

    Private Sub cmbClassification_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClassification.SelectedIndexChanged
        RefreshFieldList()
    End Sub

    Private Sub gexCustomFields_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexCustomFields.SelectionChanged
        ' The row-count guard prevents a check on an empty grid. The first row can't move up and
        ' the last can't move down; for example, with 5 rows, row 4 disables only Move Down.
        If gexCustomFields.RowCount <> 0 And gexCustomFields.RootTable.Columns.Count <> 0 Then
            cmdMoveUp.Enabled = IIf(gexCustomFields.Row = 0, False, True)
            cmdMoveDown.Enabled = IIf(gexCustomFields.Row = gexCustomFields.RowCount - 1, False, True)
        End If
    End Sub

    ''' <summary>
    ''' Swaps the stored order of the selected field and the one above it. For example, if the
    ''' selected row is index 3, it gets order 3 and the row at index 2 gets order 4. This relies on
    ''' ConfirmOrder having made each stored order equal row index plus one.
    ''' </summary>
    Private Sub cmdMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveUp.Click
        Dim strFirstUC As String
        Dim strFirstOrder As String

        Dim strSecondUC As String
        Dim strSecondOrder As String

        Dim lFoundIndex As Long
        Dim sSql As String
        Dim sWhere As String

        strFirstUC = [Global].Functions.GridEx.GetSelectedCellValue(gexCustomFields, "Hidden_FieldUC", True, True)
        strFirstOrder = gexCustomFields.Row
        strSecondUC = gexCustomFields.GetRow(gexCustomFields.Row - 1).Cells("Hidden_FieldUC").Text
        strSecondOrder = gexCustomFields.Row - 1

        ''ADD ONE, AS IT STARTS FROM 'ZERO' WHERE 'ZERO' IS ACTUALLY THE FIRST RECORD
        strFirstOrder = CStr(CDbl(strFirstOrder) + 1)
        strSecondOrder = CStr(CDbl(strSecondOrder) + 1)

        sWhere = GetTableClassificationWhere()

        '' Update the ordering details
        sSql = "UPDATE tblCustomAttributeFieldsAndTablesAndCategories SET CustomAttributeFieldOrder=" & strFirstOrder & " WHERE CustomAttributeFieldUC_FK=" & CLng(Val(strSecondUC)) & IIf(sWhere = "", "", " AND " & sWhere)
        [Global].Functions.Data.ExecuteSql(sSql)
        sSql = "UPDATE tblCustomAttributeFieldsAndTablesAndCategories SET CustomAttributeFieldOrder=" & strSecondOrder & " WHERE CustomAttributeFieldUC_FK=" & CLng(Val(strFirstUC)) & IIf(sWhere = "", "", " AND " & sWhere)
        [Global].Functions.Data.ExecuteSql(sSql)

        RefreshFieldList()

        ' The reload re-sorts the grid, so the moved field is found again by its field value and
        ' reselected, letting repeated clicks keep moving the same field.
        lFoundIndex = [Global].Functions.GridEx.FindInGridexGetIndex(gexCustomFields, "Hidden_FieldUC", strFirstUC, -1, False)

        If lFoundIndex <> -1 Then
            gexCustomFields.Row = lFoundIndex
        End If

    End Sub

    ''' <summary>
    ''' Mirror of cmdMoveUp_Click using the row below. For example, selected index 1 gets order 3
    ''' and index 2 gets order 2, moving the field one place down.
    ''' </summary>
    Private Sub cmdMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveDown.Click
        Dim strFirstUC As String
        Dim strFirstOrder As String

        Dim strSecondUC As String
        Dim strSecondOrder As String

        Dim lFoundIndex As Long
        Dim sSql As String
        Dim sWhere As String

        strFirstUC = [Global].Functions.GridEx.GetSelectedCellValue(gexCustomFields, "Hidden_FieldUC", True, True)
        strFirstOrder = gexCustomFields.Row
        strSecondUC = gexCustomFields.GetRow(gexCustomFields.Row + 1).Cells("Hidden_FieldUC").Text
        strSecondOrder = gexCustomFields.Row + 1

        ''ADD ONE, AS IT STARTS FROM 'ZERO' WHERE 'ZERO' IS ACTUALLY THE FIRST RECORD
        strFirstOrder = CStr(CDbl(strFirstOrder) + 1)
        strSecondOrder = CStr(CDbl(strSecondOrder) + 1)

        sWhere = GetTableClassificationWhere()

        '' Update the ordering details
        sSql = "UPDATE tblCustomAttributeFieldsAndTablesAndCategories SET CustomAttributeFieldOrder=" & strFirstOrder & " WHERE CustomAttributeFieldUC_FK=" & CLng(Val(strSecondUC)) & IIf(sWhere = "", "", " AND " & sWhere)
        [Global].Functions.Data.ExecuteSql(sSql)
        sSql = "UPDATE tblCustomAttributeFieldsAndTablesAndCategories SET CustomAttributeFieldOrder=" & strSecondOrder & " WHERE CustomAttributeFieldUC_FK=" & CLng(Val(strFirstUC)) & IIf(sWhere = "", "", " AND " & sWhere)
        [Global].Functions.Data.ExecuteSql(sSql)

        RefreshFieldList()

        lFoundIndex = [Global].Functions.GridEx.FindInGridexGetIndex(gexCustomFields, "Hidden_FieldUC", strFirstUC, -1, False)

        If lFoundIndex <> -1 Then
            gexCustomFields.Row = lFoundIndex
        End If

    End Sub

    ''' <summary>
    ''' Walks the grid in display order and rewrites any stored order that isn't its position plus
    ''' one. For example, orders 1, 2, 4, 7 become 1, 2, 3, 4, with only the last two rows updated.
    ''' The where condition repeats GetTableClassificationWhere's logic: table value, then either a
    ''' matching classification or IS NULL when none is chosen.
    ''' </summary>
    Private Sub ConfirmOrder()
        ''THIS WILL CONFIRM ALL THE NUBMERS EACH RECORD IN THE GRIDEX IS SEQUENTIAL
        Dim i As Integer
        Dim lUC As String
        Dim sSql As String
        Dim sID As String
        Dim sWhere As String

        If gexCustomFields.RowCount > 0 Then
            sID = [Global].Functions.ComboBox.GetComboSelectionValue(cmbChooseTable)
            If sID <> "" Then sWhere = [Global].Functions.SQLFormat.AddToWhere(sWhere, "CustomAttributeFieldTableUC_FK=" & CLng(Val(sID)), [Global].Functions.SQLFormat.eConjuctionOperator.AndOP)

            sID = [Global].Functions.ComboBox.GetComboSelectionValue(cmbClassification)
            If sID = "" Then
                sWhere = [Global].Functions.SQLFormat.AddToWhere(sWhere, "CustomAttributeFieldClassificationUC_FK IS NULL", [Global].Functions.SQLFormat.eConjuctionOperator.AndOP)
            Else
                sWhere = [Global].Functions.SQLFormat.AddToWhere(sWhere, "CustomAttributeFieldClassificationUC_FK='" & [Global].Functions.SQLFormat.Apostrophe(sID) & "'", [Global].Functions.SQLFormat.eConjuctionOperator.AndOP)
            End If

            ' The grid cell is updated along with the database, so the grid matches the new
            ' numbering without a refetch.
            For i = 0 To gexCustomFields.RowCount - 1
                If Val(gexCustomFields.GetRow(i).Cells("Hidden_FieldOrder").Text) <> i + 1 Then
                    lUC = gexCustomFields.GetRow(i).Cells("Hidden_FieldUC").Text
                    sSql = "UPDATE tblCustomAttributeFieldsAndTablesAndCategories SET CustomAttributeFieldOrder=" & i + 1 & " WHERE CustomAttributeFieldUC_FK=" & CLng(Val(lUC)) & IIf(sWhere = "", "", " AND " & sWhere)
                    [Global].Functions.Data.ExecuteSql(sSql)

                    ''TEMP: UPDATE THE GRIDEX CELL SO IT DOESN'T HAVE TO REFETCH
                    gexCustomFields.GetRow(i).Cells("Hidden_FieldOrder").Text = CStr(i + 1)
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Deletes only the link between the field and the current table and classification, after the
    ''' user confirms, then drops the row from the grid's data. Any gap this leaves in the order
    ''' numbers is closed by ConfirmOrder on the next RefreshFieldList.
    ''' </summary>
    Private Sub cmdRemoveField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveField.Click
        Dim strFieldUC As String
        Dim sWhere As String
        Dim sSql As String
        Dim sID As String

        If [Global].MsgBoxes.Delete() = MsgBoxResult.Yes Then
            strFieldUC = [Global].Functions.GridEx.GetSelectedCellValue(gexCustomFields, "Hidden_FieldUC", True, True)

            sID = [Global].Functions.ComboBox.GetComboSelectionValue(cmbChooseTable)
            If sID <> "" Then sWhere = [Global].Functions.SQLFormat.AddToWhere(sWhere, "CustomAttributeFieldTableUC_FK=" & CLng(Val(sID)), [Global].Functions.SQLFormat.eConjuctionOperator.AndOP)

            sID = [Global].Functions.ComboBox.GetComboSelectionValue(cmbClassification)
            If sID = "" Then
                sWhere = [Global].Functions.SQLFormat.AddToWhere(sWhere, "CustomAttributeFieldClassificationUC_FK IS NULL", [Global].Functions.SQLFormat.eConjuctionOperator.AndOP)
            Else
                sWhere = [Global].Functions.SQLFormat.AddToWhere(sWhere, "CustomAttributeFieldClassificationUC_FK='" & [Global].Functions.SQLFormat.Apostrophe(sID) & "'", [Global].Functions.SQLFormat.eConjuctionOperator.AndOP)
            End If

            sSql = "DELETE FROM tblCustomAttributeFieldsAndTablesAndCategories WHERE CustomAttributeFieldUC_FK=" & CLng(Val(strFieldUC)) & IIf(sWhere = "", "", " AND " & sWhere)
            [Global].Functions.Data.ExecuteSql(sSql)

            [Global].Functions.GridEx.GetSelectedRow(gexCustomFields, False).DataRow.delete()
            gexCustomFields.Refetch()
        End If
    End Sub
    
    ''' <summary>
    ''' The chooser form receives the table value and the classification split on its separator, and
    ''' returns the chosen field values as a comma list. An empty result means nothing is added.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim ID As Long = Val(GetTableUC())
        Dim Classification As String = GetClassificationUC()
        Dim NewFields() As String
        Dim CustomAttributeFieldData As String = CustomFieldChooseFieldsForm.OpenFormGetFieldsToAdd(ID, Split(Classification, "*@*@="), "")
        If CustomAttributeFieldData <> "" Then
            ' The next order value for the current table and classification becomes the starting
            ' point. Each inserted field takes the next consecutive number, so new fields appear
            ' after the existing ones in selection order.
            Dim Order As Long = [Global].Functions.Data.GetNextUniqueCode("tblCustomAttributeFieldsAndTablesAndCategories", "CustomAttributeFieldOrder", GetTableClassificationWhere())
            Dim i As Integer
            NewFields = Split(CustomAttributeFieldData, ",")
            If IsNumeric(NewFields(i)) Then
                For i = LBound(NewFields) To UBound(NewFields)
                    ' An empty classification is stored as NULL to match the IS NULL branch of the
                    ' where condition, so the new rows show up in the reload. The default flag
                    ' always starts at 0.
                    Dim strSql As String = "INSERT INTO tblCustomAttributeFieldsAndTablesAndCategories(CustomAttributeFieldUC_FK, CustomAttributeFieldTableUC_FK, CustomAttributeFieldClassificationUC_FK, CustomAttributeFieldOrder, CustomAttributeFieldDefault) VALUES(" & _
                    CLng(Val(NewFields(i))) & "," & ID & "," & _
                    IIf(Classification = "", "NULL", "'" & [Global].Functions.SQLFormat.Apostrophe(Classification) & "'") & ","
                    strSql &= Order & ",0)"
                    Order += 1
                    [Global].Functions.Data.ExecuteSql(strSql)
                Next i
            End If
            RefreshFieldList()
        End If

    End Sub


    ''' <summary>
    ''' Cancelling edits on every other column leaves Default as the only editable cell, even though
    ''' RefreshFieldList turns editing on for the whole grid.
    ''' </summary>
    Private Sub gexCustomFields_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexCustomFields.EditingCell
        If e.Column.Caption <> "Default" Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' UpdateData commits the edit to the bound data before the selected cell is read back. The
    ''' string is then turned into a boolean and stored as 1 or 0 for the selected field in the
    ''' current table and classification.
    ''' </summary>
    Private Sub gexCustomFields_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexCustomFields.CellUpdated

        If e.Column.Caption = "Default" Then
            gexCustomFields.UpdateData()
            Dim lUC As Long
            Dim sSql As String
            Dim sWhere As String

            lUC = CLng([Global].Functions.GridEx.GetSelectedCellValue(gexCustomFields, "Hidden_FieldUC", True, True))

            sWhere = GetTableClassificationWhere()
            sSql = "UPDATE tblCustomAttributeFieldsAndTablesAndCategories SET CustomAttributeFieldDefault=" & IIf([Global].Functions.Misc.GetBooleanFromString([Global].Functions.GridEx.GetSelectedCellValue(gexCustomFields, "Default", True, True)), "1", "0") & " WHERE CustomAttributeFieldUC_FK=" & lUC & IIf(sWhere = "", "", " AND " & sWhere)
            [Global].Functions.Data.ExecuteSql(sSql)
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string when no table is selected, which callers treat as no filter or no
    ''' grid. Otherwise it adds the table condition plus either the chosen classification, quoted
    ''' through Apostrophe, or IS NULL, all joined with the AND operator.
    ''' </summary>
    Private Function GetTableClassificationWhere() As String
        Dim strWhere As String
        Dim strID As String

        strID = GetTableUC()
        If strID <> "" Then
            Dim sWhere As String
            sWhere = [Global].Functions.SQLFormat.AddToWhere(sWhere, "CustomAttributeFieldTableUC_FK=" & CLng(Val(strID)), [Global].Functions.SQLFormat.eConjuctionOperator.AndOP)

            strID = GetClassificationUC()
            If strID = "" Then
                sWhere = [Global].Functions.SQLFormat.AddToWhere(sWhere, "CustomAttributeFieldClassificationUC_FK IS NULL", [Global].Functions.SQLFormat.eConjuctionOperator.AndOP)
            Else
                sWhere = [Global].Functions.SQLFormat.AddToWhere(sWhere, "CustomAttributeFieldClassificationUC_FK='" & [Global].Functions.SQLFormat.Apostrophe(strID) & "'", [Global].Functions.SQLFormat.eConjuctionOperator.AndOP)
            End If
            strWhere = sWhere
        End If
        Return strWhere
    End Function

    ''' <summary>
    ''' Both helpers return the selected combo value as a string, which may be empty when nothing is
    ''' selected.
    ''' </summary>
    Private Function GetTableUC() As String
        Return [Global].Functions.ComboBox.GetComboSelectionValue(cmbChooseTable)
    End Function
    Private Function GetClassificationUC() As String
        Return [Global].Functions.ComboBox.GetComboSelectionValue(cmbClassification)
    End Function

    ''' <summary>
    ''' Val gives 0 when no row is selected, and a Long compared with Nothing is compared with 0, so
    ''' the edit form opens only for a real field. The grid reloads only when that form reports a
    ''' change.
    ''' </summary>
    Private Sub gexCustomFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexCustomFields.DoubleClick
        Dim lUC As Long
        lUC = Val([Global].Functions.GridEx.GetSelectedCellValue(gexCustomFields, "Hidden_FieldUC", True, True))
        If lUC <> Nothing Then
            If CustomFieldSetupForm.OpenFormEdit(lUC) Then
                RefreshFieldList()
            End If
        End If
    End Sub

    Private teamucs As String
End Class
