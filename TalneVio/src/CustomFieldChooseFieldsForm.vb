' A modal picker in which the user checks off custom attribute fields to attach to a table and
' classification, returning their keys as a comma-separated string. OpenFormGetFieldsToAdd stores
' the table key, classification keys and exclusion list on a new form, loads the grid through
' RefreshFieldList, and then either goes straight to creating a new field when nothing is listed
' or shows the dialog. The shared selectedfields carries the result out of the form. OK stores the
' checked keys, Exit clears it, and New Field stores what the setup form returns; each then
' disposes the form, which ends ShowDialog. Search, quick search and Clear all reload the grid
' through RefreshFieldList with a name filter.
Option Explicit On
Imports Janus.Windows.GridEX
Imports System.Data.SqlClient
Imports FENRILIO
Imports SRBusinessLogic
Imports ZALLALIX
Imports TalneVio.Global
Imports System.Math

Public Class CustomFieldChooseFieldsForm
    Inherits SRCustomControls.SRForm

    ''' <summary>
    ''' Form heights that ExpandContract switches between; the extended height reveals the search
    ''' controls.
    ''' </summary>
    Private Const COMPACT_HEIGHT As Integer = 312
    Private Const EXTENDED_HEIGHT As Integer = 400

    Private tableuc As Long
    Private classificationuc() As String
    Private notinfieldlist As String
    Private dtCustomFields As DataTable
    ''' <summary>
    ''' Shared result slot read by OpenFormGetFieldsToAdd after ShowDialog returns; it is reset to
    ''' empty before each dialog is shown.
    ''' </summary>
    Private Shared selectedfields As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Returns the checked field keys, an empty string on Exit, or whatever
    ''' CustomFieldSetupForm.OpenFormNew returns when no candidate fields exist. notinfieldlist is
    ''' placed inside NOT IN(...), so it must be a comma-separated list of keys or empty.
    ''' </summary>
    Public Shared Function OpenFormGetFieldsToAdd(ByVal tableuc As Long, ByVal classificationuc() As String, Optional ByVal notinfieldlist As String = "") As String
        Dim frmCFCF As New CustomFieldChooseFieldsForm
        frmCFCF.tableuc = tableuc
        frmCFCF.classificationuc = classificationuc
        frmCFCF.notinfieldlist = notinfieldlist

        ' The button caption holds the expanded or collapsed state; if the form starts expanded,
        ' this collapses it so the dialog opens at COMPACT_HEIGHT.
        If frmCFCF.cmdShowHideSearch.Text = "<< Hide Search" Then
            frmCFCF.ExpandContract()
        End If



        ' Must run after the three fields are set, because the query is built from them, and
        ' before RecordCount is checked.
        frmCFCF.RefreshFieldList()
        If frmCFCF.gexCustomFields.RecordCount = 0 Then
            frmCFCF.Dispose()
            frmCFCF = Nothing
            Return CustomFieldSetupForm.OpenFormNew()

        Else
            selectedfields = ""
            frmCFCF.ShowDialog()
            frmCFCF.Dispose()
            Return selectedfields
        End If

    End Function

    ''' <summary>
    ''' Builds the condition on the link table that selects rows for this table and classifications.
    ''' A table key of 0 adds no table condition. An empty or all-blank classification list matches
    ''' only links with no classification.
    ''' </summary>
    Private Function GetTableClassificationWhere()
        Dim where

        If Not tableuc = 0 Then
            where = Functions.SQLFormat.AddToWhere(where, "CustomAttributeFieldTableUC_FK=" & tableuc, Functions.SQLFormat.eConjuctionOperator.AndOP)
        End If

        Dim classsql As String = GetClassificationSQLList(classificationuc)
        If classsql = "" Then
            where = Functions.SQLFormat.AddToWhere(where, "CustomAttributeFieldClassificationUC_FK IS NULL", Functions.SQLFormat.eConjuctionOperator.AndOP)
        Else
            where = Functions.SQLFormat.AddToWhere(where, "CustomAttributeFieldClassificationUC_FK IN(" & classsql & ")", Functions.SQLFormat.eConjuctionOperator.AndOP)
        End If
        Return where
    End Function

    ''' <summary>
    ''' Quotes each non-blank entry after Apostrophe escapes it, and joins them with commas; for
    ''' example {"A","","B"} gives 'A','B', and an all-blank array gives an empty result.
    ''' </summary>
    Private Function GetClassificationSQLList(ByVal classificationuc() As String)
        Dim classsql
        For i As Integer = LBound(classificationuc) To UBound(classificationuc)
            If classificationuc(i) <> "" Then
                classsql &= IIf(classsql = "", "", ",") & "'" & Functions.SQLFormat.Apostrophe(classificationuc(i)) & "'"
            End If
        Next
        Return classsql
    End Function

    ''' <summary>
    ''' A non-empty filter adds a match on the field name, using the Middle match type, to the
    ''' candidate query.
    ''' </summary>
    Private Sub RefreshFieldList(Optional ByVal filter As String = "")
        Dim where As String
        Dim sql As String

        If filter <> "" Then where = Functions.SQLFormat.AddToW(where, "CAF.CustomAttributeFieldName", filter, Functions.SQLFormat.eDataType.eText, Functions.SQLFormat.eTextMatchType.Middle, Functions.SQLFormat.eConjuctionOperator.AndOP)

        Dim tableclassifwhere As String = GetTableClassificationWhere()
        If tableclassifwhere = "" Then
            Me.gexCustomFields.DataSource = Nothing
            Me.gexCustomFields.Refetch()
        Else
            ' Lists only fields with no link row matching the table and classification condition
            ' (the CAFTC join finds nothing), so fields already attached are left out. CAFTC2
            ' flags fields linked to this table under any classification, or already used by
            ' attributes of this table. These get type 1 under the "**table Fields**" heading; all
            ' other fields get type 2 under "Other Fields". [Add?] starts unchecked for every row.
            sql = New SRBusinessLogic.SRBLCustomAttributeField().GetCustomAttributeFieldsForUserSQL( _
                "CASE WHEN CAFTC2.CustomAttributeFieldUC_FK IS NULL THEN 2 ELSE 1 END AS [Hidden_TheType], CASE WHEN CAFTC2.CustomAttributeFieldUC_FK IS NULL THEN 'Other Fields' ELSE '**" & FenriLio.Enums.GetTableNameFromEnum(tableuc, True) & " Fields**' END AS [Type], CAST (0 AS bit) AS [Add?], CAF.CustomAttributeFieldUC AS Hidden_FieldUC,  CAF.CustomAttributeFieldName AS [Field Name],  tblCustomAttributeFieldDataTypes.CustomAttributeFieldDataTypeName AS [Data Type]", _
                "1, 5", _
                "LEFT JOIN (SELECT * FROM tblCustomAttributeFieldsAndTablesAndCategories" & IIf(tableclassifwhere = "", "", " WHERE " & tableclassifwhere) & ") CAFTC ON CAF.CustomAttributeFieldUC=CAFTC.CustomAttributeFieldUC_FK INNER JOIN tblCustomAttributeFieldDataTypes ON CAF.CustomAttributeFieldDataTypeUC_FK = tblCustomAttributeFieldDataTypes.CustomAttributeFieldDataTypeUC" & _
                " LEFT JOIN (SELECT CustomAttributeFieldUC_FK FROM tblCustomAttributeFieldsAndTablesAndCategories WHERE CustomAttributeFieldTableUC_FK = " & tableuc & " UNION SELECT CustomAttributeFieldUC_FK FROM tblCustomAttributes WHERE CustomAttributeTableUC_FK = " & tableuc & ") CAFTC2 ON CAF.CustomAttributeFieldUC = CAFTC2.CustomAttributeFieldUC_FK", _
                "CAFTC.CustomAttributeFieldUC_FK IS NULL" & IIf(notinfieldlist = "", "", " AND CAF.CustomAttributeFieldUC NOT IN(" & notinfieldlist & ")") & IIf(where = "", "", " AND " & where))
            dtCustomFields = Functions.Data.GetDataTable(sql, False)
            Functions.GridEx.FillGridExWithDataTable(gexCustomFields, dtCustomFields, True, False, True, False, False, False)
            ' Groups rows under the Type heading and hides the column itself, because the group
            ' header already shows its value.
            Dim grp As New GridEXGroup
            grp.Column = gexCustomFields.RootTable.Columns("Type")
            gexCustomFields.RootTable.Groups.Add(grp)
            gexCustomFields.RootTable.Columns("Type").Visible = False
            ' Clears any selection carried over from the previous load.
            gexCustomFields.SelectedItems.Clear()
            gexCustomFields.AllowEdit = InheritableBoolean.True
            If filter = "" Then
                Me.lblCount.Text = gexCustomFields.RecordCount & " Custom Fields"
            Else
                Me.lblCount.Text = gexCustomFields.RecordCount & " Custom Fields (Filtered)"
            End If
        End If
    End Sub

    'This allows only the Add Boolean Field to be modified
    Private Sub gexCustomFields_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexCustomFields.EditingCell
        ' Cancels edits on every column except the Add? checkbox.
        If e.Column.Caption <> "Add?" Then
            e.Cancel = True
        End If
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Clears the result so the caller receives an empty string; Dispose closes the dialog and
        ' lets ShowDialog return.
        selectedfields = ""
        Me.Dispose()
    End Sub

    Private Sub cmdDeleteField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteField.Click
        ' Val then CLng turns a missing or non-numeric cell value into 0.
        Dim customattributefielduc As String = CStr(CLng(Val(Functions.GridEx.GetSelectedCellValue(gexCustomFields, "Hidden_FieldUC", True, True))))
        Dim sql As String = "SELECT CustomAttributeFieldUC_FK FROM tblCustomAttributes WHERE CustomAttributeFieldUC_FK=" & customattributefielduc
        Dim dt As DataTable = Functions.Data.GetDataTable(sql, False)
        ' A field still referenced by any row in tblCustomAttributes is refused rather than
        ' deleted.
        If dt.Rows.Count > 0 Then
            MsgBoxes.StandardWarning("The field is in use. Can not delete!", "TalneVio")
        Else
            Dim i As MsgBoxResult = MsgBoxes.Delete()
            If i = MsgBoxResult.Yes Then
                ' Deletes the field and its link rows in one batch.
                sql = "DELETE FROM tblCustomAttributeFields WHERE CustomAttributeFieldUC=" & customattributefielduc & ";DELETE FROM tblCustomAttributeFieldsAndTablesAndCategories WHERE CustomAttributeFieldUC_FK=" & customattributefielduc
                Functions.Data.ExecuteSql(sql)
                Dim row As GridEXRow = Functions.GridEx.GetSelectedRow(gexCustomFields, False)
                ' Removes the row from the bound DataTable instead of requerying, so the current
                ' filter and grouping stay as they are.
                row.DataRow.delete()
                gexCustomFields.Refetch()
            End If
        End If
    End Sub


    Private Sub cmdNewField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewField.Click
        ' The setup form's result becomes this dialog's result directly, so a newly created field
        ' is returned without being checked here.
        selectedfields = CustomFieldSetupForm.OpenFormNew()
        Me.Dispose()
    End Sub

    Private Sub cmdCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckAll.Click
        Functions.Data.CheckAllInDataTable(dtCustomFields, "Add?")
    End Sub

    Private Sub cmdUnCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUncheckAll.Click
        Functions.Data.UnCheckAllInDataTable(dtCustomFields, "Add?")
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        dtCustomFields.AcceptChanges()
        ' Gathers Hidden_FieldUC from rows whose Add? value is checked. If nothing is checked, the
        ' user is warned and the dialog stays open.
        Dim concf As String = Functions.Data.GetCommaSeparatedStringFromDataTable(dtCustomFields, "Hidden_FieldUC", True, "Add?", False, ",", False)
        If concf = "" Then
            MsgBoxes.StandardMissingInfo("No custom fields checked off to add!")
        Else
            selectedfields = concf
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the count label and the delete button's visibility in line with the grid's row count,
    ''' including when the grid is unbound.
    ''' </summary>
    Private Sub gexCustomFields_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexCustomFields.RowCountChanged
        If gexCustomFields.DataSource Is Nothing Then
            Me.lblCount.Text = ""
            Me.cmdDeleteField.Visible = False
        Else
            If gexCustomFields.RecordCount > 0 Then
                Me.lblCount.Text = gexCustomFields.RecordCount & " Custom Fields"
                Me.cmdDeleteField.Visible = True
            Else
                Me.lblCount.Text = ""
                Me.cmdDeleteField.Visible = False
            End If
        End If
    End Sub

    Private Sub gexCustomFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexCustomFields.DoubleClick
        ' Opens the field editor for the selected row and reloads the list only when the editor
        ' returns True.
        Dim customattributefielduc As Long = Val(Functions.GridEx.GetSelectedCellValue(gexCustomFields, "Hidden_FieldUC", True, True))
        If customattributefielduc <> 0 Then
            If (CustomFieldSetupForm.OpenFormEdit(customattributefielduc)) Then
                RefreshFieldList()
            End If
        End If
    End Sub

    Private Sub cmdShowHideSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShowHideSearch.Click
        ExpandContract()
    End Sub

    Private Sub ExpandContract()
        ' The caption is the state flag: "Show Search >>" means the form is collapsed, so it
        ' expands it, and any other caption collapses it.
        If Me.cmdShowHideSearch.Text = "Show Search >>" Then
            Me.Height = EXTENDED_HEIGHT
            Me.cmdShowHideSearch.Text = "<< Hide Search"
        Else
            Me.Height = COMPACT_HEIGHT
            Me.cmdShowHideSearch.Text = "Show Search >>"
        End If
        ' The form is re-centred after each height change.
        Functions.Display.CenterForm(Me)
    End Sub

    Private Sub txtQuickSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQuickSearch.TextChanged
        ' Requeries on every keystroke; an empty box reloads the unfiltered list.
        RefreshFieldList(Me.txtQuickSearch.Text)
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Me.txtQuickSearch.Text = ""
        Me.txtSearch.Text = ""
        RefreshFieldList()
    End Sub

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        ' Unlike quick search, the full search refuses an empty term.
        If Me.txtSearch.Text = "" Then
            MsgBoxes.StandardMissingInfo("You must enter something to search for!")
        Else
            RefreshFieldList(Me.txtSearch.Text)
        End If
    End Sub

    Private Sub gexCustomFields_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexCustomFields.SelectionChanged
        ' Deletion is allowed only when a record row is selected, not a group header.
        Dim rty As Janus.Windows.GridEX.RowType = Functions.GridEx.GetSelectedRowType(gexCustomFields)
        If rty = Janus.Windows.GridEX.RowType.Record Then
            Me.cmdDeleteField.Enabled = True
        Else
            Me.cmdDeleteField.Enabled = False
        End If
    End Sub

End Class
