' Runs a modal dialog where the user pairs Outlook categories with TalneVio categories and stores
' the pairs for the current user. OpenForm loads the Outlook categories and shows the dialog only
' when there are some. The Load handler then builds the mapped grid, fills both source grids and
' flags the source rows that a saved map already uses. Mapping and removing rows keep each source
' table's Hidden_Mapped flag in step with the mapped table, and ValidateSave reads those flags.
' SaveMap sends every undeleted mapped row plus the Ignore/Prompt choice to the business layer,
' and Activate_Save tracks unsaved edits for the close prompt.
#Region "Imports"

Imports SRCustomControls
Imports FenriLio
Imports SRBusinessLogic
Imports ZallaLix
Imports Janus.Windows

#End Region


''' <summary>
''' Settings dialog that links Outlook categories to TalneVio categories. Rows whose
''' Hidden_Mapped flag is set are greyed in both source grids.
''' </summary>
Public Class OutlookCategoriesForm
    Inherits SRCustomControls.SRForm

#Region "Class level variables"

    ''' <summary>
    ''' Bound to gxTalneVioCategories. The query gives it a Hidden_Mapped column that starts at 0
    ''' for every row.
    ''' </summary>
    Private SRCategoriesDataTable As DataTable
    ''' <summary>
    ''' Filled by OpenForm before ShowDialog, so it must already hold data when the Load handler
    ''' binds gxOutlookCategories.
    ''' </summary>
    Private OutlookCategoriesDataTable As DataTable
    ''' <summary>
    ''' Bound to gxMappedCategories. It is replaced by LoadMappedCategoriesGridex, grows in
    ''' cmdMap_Click and loses rows in cmdRemove_Click.
    ''' </summary>
    Private MappedCategoriesDataTable As DataTable
    ''' <summary>
    ''' Set by every mapping edit, and cleared after SaveMap and at the end of Load, so
    ''' cmdClose_Click only prompts to save when something has changed since then.
    ''' </summary>
    Private Activate_Save As Boolean

#End Region

#Region "Form's public functions"

    Public Function OpenForm()

        Dim sroutlook As New SRBusinessLogic.SRBLOutlook

        Global.TalneVio.Global.Functions.Display.CenterForm(Me)
        '20070824 - Since we allow blank fields to be imported, we want to
        'allow blank categories to show as well, thus the last 'true' parameter
        'needs to be a boolean value instead of the old numeric value.
        OutlookCategoriesDataTable = sroutlook.GetOutlookCategories(True)
        ' With no categories the dialog is never shown, so none of the Load-time grid setup runs.
        If OutlookCategoriesDataTable.Rows.Count > 0 Then
            Me.ShowDialog()
        Else
            Global.TalneVio.Global.MsgBoxes.StandardWarning("No Outlook contacts belong to categories and therefore you cannot set up a map at this time.", "TalneVio")
        End If
    End Function
    Public Function LoadOutlookCategoriesGridex()

        Dim sroutlook As New SRBusinessLogic.SRBLOutlook

        '20070824 - This fills out attributes for the Outlook Categories gridex
        Global.TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(Me.gxOutlookCategories, OutlookCategoriesDataTable, False, False, True, False, False, False)

        ' Rows whose Hidden_Mapped is True are drawn in gray. cmdMap_Click and cmdRemove_Click
        ' change that flag, which moves rows in and out of this style.
        Dim formatCondition As New Janus.Windows.GridEX.GridEXFormatCondition(Me.gxOutlookCategories.RootTable.Columns("Hidden_Mapped"), Janus.Windows.GridEX.ConditionOperator.Equal, True)

        formatCondition.FormatStyle.ForeColor = System.Drawing.Color.Gray
        Me.gxOutlookCategories.RootTable.FormatConditions.Add(formatCondition)

    End Function
    Public Function SetupMappedCategoriesGridex()

        Dim sqltext As String = "SELECT " & _
        " OutlookCategoriesMapABookEntryTypeUC_FK AS HiddenSRCategory, " & _
        " OutlookCategoriesMapOutlookCategory AS [Outlook Category], ABookEntryTypeDescription as [TalneVio Category] FROM tblOutlookCategoriesMap OCM" & _
        " INNER JOIN tblABookEntryType ABT ON ABT.ABookEntryTypeUC = OCM.OutlookCategoriesMapABookEntryTypeUC_FK" & _
        " WHERE  OutlookCategoriesMapABookEntryTypeUC_FK  = 'default123'"
        ' 20070824 - This is just getting the structure.
        MappedCategoriesDataTable = Global.TalneVio.Global.Functions.Data.GetDataTable(sqltext, False)
        ' The column order HiddenSRCategory, Outlook Category, TalneVio Category must match
        ' the query in LoadMappedCategoriesGridex. cmdMap_Click and DoesMappedRowExist address
        ' these columns by position 0, 1 and 2.
        Global.TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(Me.gxMappedCategories, MappedCategoriesDataTable, True, False, True, False, False, False)

    End Function


    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click


        If ValidateSave() = True Then
            SaveMap()
        Else
            Global.TalneVio.Global.MsgBoxes.StandardWarning("You must enter a match for each category.", "TalneVio")
        End If

    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        If Activate_Save = True Then
            Dim result As MsgBoxResult = Global.TalneVio.Global.MsgBoxes.WouldYouLikeToSave()
            If result = MsgBoxResult.Yes Then
                SaveMap()
            ElseIf result = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        Me.Close()
        Me.Dispose()

    End Sub
    ''' <summary>
    ''' Does not validate or close the form. cmdSave_Click runs ValidateSave first, while the Yes
    ''' answer in cmdClose_Click calls this directly.
    ''' </summary>
    Private Function SaveMap()

        Dim SRBLOutlookCategories As New SRBusinessLogic.SRBLOutlookCategories
        Dim BLUserOptions As New SRBusinessLogic.SRBLUserOptions
        Dim intCounter As Integer


        Dim outlookMap As New ZallaLix.clsOutlookMap
        Dim FieldMap As New ZallaLix.clsOutlookFieldMap

        outlookMap.UserID = FenriLio.PublicVariables.CurrentUserID

        ' Rows removed by cmdRemove_Click are still in the table in the Deleted state. Reading
        ' their column values would throw, so they are skipped.
        For intCounter = 0 To MappedCategoriesDataTable.Rows.Count - 1
            'Don't add deleted rows to the map. The delete process takes place at the cell updating level.
            If MappedCategoriesDataTable.Rows(intCounter).RowState <> DataRowState.Deleted Then
                FieldMap = New ZallaLix.clsOutlookFieldMap
                FieldMap.SRField = MappedCategoriesDataTable.Rows(intCounter)("HiddenSRCategory")
                FieldMap.OutlookField = MappedCategoriesDataTable.Rows(intCounter)("Outlook Category")
                ' All pairs go into one map object, which is passed to SaveOutlookCategoriesMap in
                ' a single call.
                outlookMap.AddMappedCategory(FieldMap)
            End If
        Next

        SRBLOutlookCategories.SaveOutlookCategoriesMap(outlookMap)
        ' The option button state is saved as the string "Ignore" or "Prompt", which is the value
        ' LoadForm compares against when the form opens again.
        BLUserOptions.SaveUserOptions(CurrentUserID, FenriLio.Enums.eUserOptions.eOutlookUnmappedCategoriesAction, CType(IIf(Me.optIgnore.Checked = True, "Ignore", "Prompt"), String))

        Activate_Save = False


    End Function
    ''' <summary>
    ''' This check runs only when Prompt is chosen. In that case every TalneVio category and
    ''' every Outlook category must appear in at least one map. DBNull counts as unmapped, and empty
    ''' tables pass.
    ''' </summary>
    Private Function ValidateSave() As Boolean

        Dim intCounter As Integer
        ValidateSave = True

        If Me.optIgnore.Checked <> True Then
            For intCounter = 0 To Me.SRCategoriesDataTable.Rows.Count - 1
                If IsDBNull(Me.SRCategoriesDataTable.Rows(intCounter)("Hidden_Mapped")) = True OrElse Me.SRCategoriesDataTable.Rows(intCounter)("Hidden_Mapped") = False Then
                    ValidateSave = False
                    Exit Function
                End If
            Next

            ' For example, with Prompt selected and one Outlook category whose flag is still
            ' False, the function returns False at that row. cmdSave_Click then shows the warning
            ' and nothing is saved.
            For intCounter = 0 To Me.OutlookCategoriesDataTable.Rows.Count - 1
                If IsDBNull(Me.OutlookCategoriesDataTable.Rows(intCounter)("Hidden_Mapped")) = True OrElse Me.OutlookCategoriesDataTable.Rows(intCounter)("Hidden_Mapped") = False Then
                    ValidateSave = False
                    Exit Function
                End If
            Next

        End If

    End Function
    Private Sub gxMappedCategories_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gxMappedCategories.CellUpdated
        Activate_Save = True
    End Sub
    Private Sub gxMappedCategories_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gxMappedCategories.AddingRecord
        Activate_Save = True
    End Sub

    Private Sub gxMappedCategories_DeletingRecord(ByVal sender As Object, _
                    ByVal e As Janus.Windows.GridEX.RowActionCancelEventArgs) Handles gxMappedCategories.DeletingRecord

        Activate_Save = True
    End Sub
#End Region

#Region "Form's private functions"

    ''' <summary>
    ''' The query casts 0 to BIT, so every TalneVio category starts unmapped.
    ''' LoadMappedCategoriesGridex runs after this method and sets the flag for categories that
    ''' appear in the stored map.
    ''' </summary>
    Public Function LoadSRCategoriesGridex()

        ''''''''''''''''''''''''''''
        'Will want to run a query against server
        'to get a list of all categories(2 cols -UC, Name)
        'populate grid with the list.
        ''''''''''''''''''''''''''''
        Dim sqltext As String = "select cast (0 AS BIT) as Hidden_Mapped, ABookEntryTypeUC as [Hidden_UC], ABookEntryTypeDescription as [TalneVio Category] from tblABookEntryType ORDER BY ABookEntryTypeDescription"
        Dim formatCondition As Janus.Windows.GridEX.GridEXFormatCondition

        ' This has to run before LoadMappedCategoriesGridex, which searches this table by
        ' Hidden_UC.
        SRCategoriesDataTable = Global.TalneVio.Global.Functions.Data.GetDataTable(sqltext, False)

        Global.TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(Me.gxTalneVioCategories, _
              SRCategoriesDataTable, False, False, True, False, False, False)

        formatCondition = New Janus.Windows.GridEX.GridEXFormatCondition(Me.gxTalneVioCategories.RootTable.Columns("Hidden_Mapped"), Janus.Windows.GridEX.ConditionOperator.Equal, True)
        formatCondition.FormatStyle.ForeColor = System.Drawing.Color.Gray
        Me.gxTalneVioCategories.RootTable.FormatConditions.Add(formatCondition)

    End Function
    ''' <summary>
    ''' The Map button is enabled only while both source grids have a selection. The same test is
    ''' repeated in the other grid's handler, so either grid can change the state.
    ''' </summary>
    Private Sub gxOutlookCategories_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gxOutlookCategories.SelectionChanged
        If Me.gxOutlookCategories.SelectedItems.Count > 0 And Me.gxTalneVioCategories.SelectedItems.Count > 0 Then
            cmdMap.Enabled = True
        Else
            cmdMap.Enabled = False
        End If
    End Sub

    Private Sub gxTalneVioCategories_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gxTalneVioCategories.SelectionChanged
        If Me.gxOutlookCategories.SelectedItems.Count > 0 And Me.gxTalneVioCategories.SelectedItems.Count > 0 Then
            Me.cmdMap.Enabled = True
        Else
            Me.cmdMap.Enabled = False
        End If
    End Sub
    Private Sub cmdMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMap.Click
        Dim newRow As DataRow
        ' NewRow takes the mapped table's schema but is not part of the table until Rows.Add, so a
        ' duplicate is simply dropped.
        newRow = Me.MappedCategoriesDataTable.NewRow

        ' Columns 0 to 2 receive the TalneVio UC, the Outlook category name and the TalneVio
        ' description, in that order.
        newRow(0) = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gxTalneVioCategories, "Hidden_UC", True, True)
        newRow(1) = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gxOutlookCategories, "CategoryName", True, True)
        newRow(2) = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gxTalneVioCategories, "TalneVio Category", True, True)
        If DoesMappedRowExist(newRow) = False Then
            Me.MappedCategoriesDataTable.Rows.Add(newRow)
        Else
            Global.TalneVio.Global.MsgBoxes.StandardError("This mapped combination exists already and will not be added again.", "TalneVio")
        End If

        ' Both selected source rows are flagged as mapped even when the pair was a duplicate. The
        ' flag only records that the category takes part in some mapping.
        Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(Me.gxOutlookCategories, "Hidden_Mapped", "true", True, False)
        Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(Me.gxTalneVioCategories, "Hidden_Mapped", "true", True, False)
        ' UpdateData commits the grid edits into the bound DataTables, and ValidateSave reads the
        ' Hidden_Mapped flags from those tables.
        Me.gxOutlookCategories.UpdateData()
        Me.gxTalneVioCategories.UpdateData()

        Me.Activate_Save = True

    End Sub
    ''' <summary>
    ''' All three columns are compared case-insensitively. For example, an existing row ("ab1",
    ''' "Clients", "Friends") matches a new row ("AB1", "clients", "FRIENDS"). A row that differs
    ''' only in the Outlook name is not a duplicate.
    ''' </summary>
    Private Function DoesMappedRowExist(ByVal dr As DataRow) As Boolean
        Dim intCounter As Integer

        DoesMappedRowExist = False

        For intCounter = 0 To Me.MappedCategoriesDataTable.Rows.Count - 1
            ' Rows in the Deleted state are skipped because their current values cannot be read.
            ' This also lets a removed pair be mapped again before saving.
            If Me.MappedCategoriesDataTable.Rows(intCounter).RowState <> DataRowState.Deleted Then
                If LCase(Me.MappedCategoriesDataTable.Rows(intCounter)(0)) = LCase(dr(0)) Then
                    If LCase(Me.MappedCategoriesDataTable.Rows(intCounter)(1)) = LCase(dr(1)) Then
                        If LCase(Me.MappedCategoriesDataTable.Rows(intCounter)(2)) = LCase(dr(2)) Then
                            DoesMappedRowExist = True
                            Exit For
                        End If
                    End If
                End If
            End If
        Next

    End Function
    Private Function LoadMappedCategoriesGridex()

        ' Single quotes in the user ID are doubled so the value stays inside the SQL string
        ' literal.
        Dim sqltext As String = "SELECT " & _
                    " OutlookCategoriesMapABookEntryTypeUC_FK AS HiddenSRCategory, " & _
                    " OutlookCategoriesMapOutlookCategory AS [Outlook Category], ABookEntryTypeDescription as [TalneVio Category] FROM tblOutlookCategoriesMap OCM" & _
                    " INNER JOIN tblABookEntryType ABT ON ABT.ABookEntryTypeUC = OCM.OutlookCategoriesMapABookEntryTypeUC_FK" & _
                    " WHERE  OutlookCategoriesMapUserID_FK  = '" & Replace(FenriLio.PublicVariables.CurrentUserID, "'", "''") & "'"
        Dim intCounter As Integer
        Dim intFindResult As Integer

        ' This replaces the empty table built by SetupMappedCategoriesGridex with the user's
        ' stored pairs.
        MappedCategoriesDataTable = Global.TalneVio.Global.Functions.Data.GetDataTable(sqltext, False)

        Global.TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(Me.gxMappedCategories, _
             MappedCategoriesDataTable, False, False, True, False, False, False)

        For intCounter = 0 To MappedCategoriesDataTable.Rows.Count - 1
            ' A negative index means the UC is not in the TalneVio list, and that map row flags
            ' nothing. Column 1 is matched the same way against the Outlook CategoryName column
            ' below.
            intFindResult = Global.TalneVio.Global.Functions.Data.FindInDataTableGetIndex(SRCategoriesDataTable, "Hidden_UC", MappedCategoriesDataTable.Rows(intCounter)(0), -1)
            If intFindResult >= 0 Then
                SRCategoriesDataTable.Rows(intFindResult)("Hidden_Mapped") = True
            End If

            intFindResult = Global.TalneVio.Global.Functions.Data.FindInDataTableGetIndex(OutlookCategoriesDataTable, "CategoryName", MappedCategoriesDataTable.Rows(intCounter)(1), -1)
            If intFindResult >= 0 Then
                OutlookCategoriesDataTable.Rows(intFindResult)("Hidden_Mapped") = True
            End If
        Next


    End Function
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim intIndexOfSROutlookRow As Integer
        If Me.gxMappedCategories.SelectedItems.Count > 0 Then
            Dim strSRCategoryUC As String
            Dim strOutlookCategoryName As String

            strSRCategoryUC = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gxMappedCategories, "HiddenSRCategory", True, True)
            strOutlookCategoryName = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gxMappedCategories, "Outlook Category", True, True)

            Dim selectedRow As Janus.Windows.GridEX.GridEXRow = Global.TalneVio.Global.Functions.GridEx.GetSelectedRow(Me.gxMappedCategories, False)
            ' Delete marks the row as Deleted rather than removing it, which is why SaveMap and
            ' DoesMappedRowExist filter on RowState.
            selectedRow.DataRow.delete()
            Me.gxMappedCategories.UpdateData()
            Me.Activate_Save = True

            ' A category is unflagged only if no remaining mapped row still uses it. For example,
            ' if one UC is mapped to two Outlook categories, removing one pair leaves that UC
            ' gray.
            If Global.TalneVio.Global.Functions.GridEx.FindInGridex(Me.gxMappedCategories, "HiddenSRCategory", strSRCategoryUC, -1, False, False) = False Then
                intIndexOfSROutlookRow = Global.TalneVio.Global.Functions.GridEx.FindInGridexGetIndex(Me.gxTalneVioCategories, "Hidden_UC", strSRCategoryUC, -1, False)
                If intIndexOfSROutlookRow >= 0 Then
                    ' BeginEdit and EndEdit around the assignment push the False value through the
                    ' grid into the bound source row.
                    Me.gxTalneVioCategories.GetRow(intIndexOfSROutlookRow).BeginEdit()
                    Me.gxTalneVioCategories.GetRow(intIndexOfSROutlookRow).Cells("Hidden_Mapped").Value = False
                    Me.gxTalneVioCategories.GetRow(intIndexOfSROutlookRow).EndEdit()
                End If
            End If


            If Global.TalneVio.Global.Functions.GridEx.FindInGridex(Me.gxMappedCategories, "Outlook Category", strOutlookCategoryName, -1, False, False) = False Then
                intIndexOfSROutlookRow = Global.TalneVio.Global.Functions.GridEx.FindInGridexGetIndex(Me.gxOutlookCategories, "CategoryName", strOutlookCategoryName, -1, False)
                If intIndexOfSROutlookRow >= 0 Then
                    Me.gxOutlookCategories.GetRow(intIndexOfSROutlookRow).BeginEdit()
                    Me.gxOutlookCategories.GetRow(intIndexOfSROutlookRow).Cells("Hidden_Mapped").Value = False
                    Me.gxOutlookCategories.GetRow(intIndexOfSROutlookRow).EndEdit()
                End If
            End If


        End If

    End Sub
    Private Sub LoadForm()
        Dim bloUserOptions As New SRBusinessLogic.SRBLUserOptions

        ' Any stored value other than "Prompt", including no value at all, selects Ignore.
        If bloUserOptions.GetUserOptions(CurrentUserID, FenriLio.Enums.eUserOptions.eOutlookUnmappedCategoriesAction) = "Prompt" Then
            Me.optPromptForNewMap.Checked = True
        Else
            Me.optIgnore.Checked = True
        End If

    End Sub


#End Region


    Private Sub OutlookCategoriesForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Showing the form and pumping messages lets the loading label paint before the queries
        ' below, which run on the UI thread.
        Me.Visible = True
        Me.lblLoading.Visible = True
        Application.DoEvents()

        ' The order matters. LoadMappedCategoriesGridex needs both source tables already loaded so
        ' it can set their Hidden_Mapped flags.
        SetupMappedCategoriesGridex()
        LoadOutlookCategoriesGridex()
        LoadSRCategoriesGridex()
        LoadMappedCategoriesGridex()
        LoadForm()

        Me.lblLoading.Visible = False

        ' Cleared last so that nothing done while loading counts as an unsaved change.
        Me.Activate_Save = False

    End Sub

End Class
