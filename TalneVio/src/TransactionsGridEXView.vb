''' <summary>
''' Lists deals in a Janus grid and controls what the user may do with them: editing depends on the
''' base class, the software level and a per-deal rights check, and deleting follows the same rule.
''' Double-click, Enter and the Delete key lead to Edit and Delete, and changes in selection make
''' the main form re-check its commands. OnFolderViewChanged has two paths, chosen by the
''' LayoutRefreshCall flag. RefreshListPaneMode sets that flag so the existing data is only rebound
''' to the current layout. Otherwise a fresh dataset is loaded from the deal business logic. Search
''' filters the loaded rows in the grid and does not reload them.
''' </summary>
Public Class TransactionsGridEXView
    Inherits TalneVio.GridEXView

    ''' <summary>
    ''' True only while RefreshListPaneMode is running, so OnFolderViewChanged rebinds the layout
    ''' instead of fetching the deals again.
    ''' </summary>
    Private LayoutRefreshCall As Boolean

#Region "Authorizations"

    Public Overrides ReadOnly Property CanEdit() As Boolean
        Get
            ' A refusal from the base class always wins, even at the basic level below.
            If MyBase.CanEdit = False Then Return False

            If ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Then
                'If it's office version you can edit all deals
                Return True
            End If

            Dim CurrentDeal As Janus.Windows.GridEX.GridEXSelectedItem
            Dim blDeal As New SRBusinessLogic.SRBLDeal
            ' With no row selected there is no deal to check, so editing is refused.
            If GridEX.SelectedItems.Count = 0 Then Return False
            CurrentDeal = GridEX.SelectedItems(0)

            ' The DealUC cell text must convert to an Integer, and the rights check uses the full
            ' list held in FenriLio.PublicVariables.
            If blDeal.CanUserEditDeal(FenriLio.PublicVariables.FullSAAGucsList, CInt(CurrentDeal.GetRow.Cells("DealUC").Text)) = True Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A deal the user may edit may be deleted.
    ''' </summary>
    Public Overrides ReadOnly Property CanDelete() As Boolean
        Get
            Return CanEdit
        End Get
    End Property

#End Region

#Region " Open and Delete "
    ''' <summary>
    ''' Opens the selected deal in its window.
    ''' </summary>
    Public Overrides Sub Edit()
        ' Val gives 0 for an empty or non-numeric cell, so 0 here means no usable selection and
        ' nothing is opened.
        Dim uc As Long = CLng(Val([Global].Functions.GridEx.GetSelectedCellValue(GridEX, "DealUC", True, True)))
        If uc <> 0 Then TransactionForm.OpenForm(uc, False)
    End Sub

    ''' <summary>
    ''' Deletes the selected deal once the user confirms, and lists the deal folders again.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim uc As Long = CLng(Val([Global].Functions.GridEx.GetSelectedCellValue(GridEX, "DealUC", True, True)))
        ' CanDelete is checked here as well because the Delete key calls this method without
        ' checking it first.
        If uc = 0 OrElse Not CanDelete Then Return False
        If [Global].MsgBoxes.Delete() <> MsgBoxResult.Yes Then Return False
        ' A result of 0 from DeleteDeal counts as failure, so the folders are not reloaded.
        If (New SRBusinessLogic.SRBLDeal).DeleteDeal(uc) = 0 Then Return False
        TalneVioApp.MainForm.ReloadFolders(GetType(TransactionsFolder), GetType(TransactionsSubFolder))
        Return True
    End Function

    ''' <summary>
    ''' A double-click or Enter opens the row, the Delete key deletes it as the Delete command does.
    ''' </summary>
    Private Sub GridEX_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX.DoubleClick
        If CanEdit Then Edit()
    End Sub

    Private Sub GridEX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX.KeyDown
        ' Enter opens the deal only when CanEdit allows it. Delete is passed on in every case,
        ' because Delete makes its own checks, and the key is marked handled even if nothing was
        ' deleted.
        If e.KeyCode = Keys.Enter AndAlso CanEdit Then
            Edit()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Delete Then
            Delete()
            e.Handled = True
        End If
    End Sub
#End Region

#Region " Object Management "

    Protected Overrides Sub OnFolderViewChanged()
        Dim blTransactions As SRBusinessLogic.SRBLDeal
        Dim bl As New SRBusinessLogic.SRBLUserSecurity

        ' The bar is shown and later hidden only if it was not already on, so a progress bar
        ' started by a caller keeps running.
        Dim bWasProgressBarOn As Boolean = TalneVioApp.MainForm.ProgressBarIsOn()
        If bWasProgressBarOn = False Then
            TalneVioApp.MainForm.ShowProgressBar(100)
        End If
        TalneVioApp.MainForm.UpdateProgressBar(15)
        Try

        Dim bShowUnapproved As Boolean

        ' At levels above 1, unapproved deals are hidden only when the admin setting is the string
        ' "True". In that case they show only for a user who can approve and whose main form has
        ' showUnapproved set. A non-approver gets False.
        If ZallaLix.clsSYSATRAGlobal.SoftwareLevel > 1 Then
            If ZallaLix.Global.PublicVariables.AdminSettings.DealStatusAndApprovalSettings.HideUnapprovedDeals = "True" Then
                bShowUnapproved = TalneVioApp.CanApprove
                If bShowUnapproved Then
                    If MainForm.showUnapproved Then
                        bShowUnapproved = True
                    Else
                        bShowUnapproved = False
                    End If
                End If
            Else
                bShowUnapproved = True
            End If
        Else
            bShowUnapproved = True
        End If

        ' Layout path: no new data is fetched. The existing DataSource is rebound to the folder
        ' view's named layout and to the grid, using the usp_GetDealsByType table.
        If LayoutRefreshCall Then
            Dim Layout As Janus.Windows.GridEX.GridEXLayout = GridEX.FindLayout(FolderView.LayoutName)
            TalneVioApp.MainForm.UpdateProgressBar(15)

            ' The base class runs before the rebinding, so the layout found above is the one
            ' applied afterwards.
            MyBase.OnFolderViewChanged()

            Layout.SetDataBinding(DataSource, "usp_GetDealsByType")
            GridEX.SetDataBinding(DataSource, "usp_GetDealsByType")
            ' The layout is applied only after both bindings point at the same table, and Refetch
            ' then redraws the rows.
            GridEX.CurrentLayout = Layout
            GridEX.Refetch()

            EnableCommands()

        Else

            blTransactions = New SRBusinessLogic.SRBLDeal

            ' A new empty dataset replaces the folder's provider, so the rows merged below do not
            ' pile onto the rows of an earlier load.
            TalneVioApp.MainForm.CurrentFolder.DataProvider = New TalneVioDataSet
            TalneVioApp.MainForm.UpdateProgressBar(15)


            ' This flag stops a nested call from reloading while a reload is already running. It
            ' is cleared when the reload ends.
            If TalneVioApp.ab.ReloadingGridEx = False Then
                TalneVioApp.ab.ReloadingGridEx = True
                Try

                If TalneVioApp.AppSettings.TransactionsAllMy = 0 Then

                    ' When TransactionsAllMy is 0, the all-properties UC list is used, together
                    ' with False, the right to view private properties and bShowUnapproved. Any
                    ' other value uses the my-properties list and passes True for all three flags.
                    TalneVioApp.MainForm.CurrentFolder.DataProvider.Merge(blTransactions.GetDealListByType(CInt(TalneVioApp.MainForm.CurrentFolder.FolderEntryType), FenriLio.PublicVariables.UcsForAllPropsDealsLists, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, FenriLio.PublicVariables.IdsForAllContactsLists, False, TalneVioApp.CanViewPrivateProperties, bShowUnapproved, 0))

                Else
                    TalneVioApp.MainForm.CurrentFolder.DataProvider.Merge(blTransactions.GetDealListByType(CInt(TalneVioApp.MainForm.CurrentFolder.FolderEntryType), FenriLio.PublicVariables.UcsForMyPropsDealsLists, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, FenriLio.PublicVariables.IdsForAllContactsLists, True, True, True, 0))

                End If

                ' The content view shares the same provider and is redrawn. Then the current item
                ' and the reading pane are refreshed to follow the new rows.
                TalneVioApp.MainForm.CurrentFolder.ContentViewControl.DataProvider = TalneVioApp.MainForm.CurrentFolder.DataProvider
                TalneVioApp.MainForm.CurrentFolder.ContentViewControl.RefreshGrid()

                TalneVioApp.MainForm.OnCurrentItemChanged()
                TalneVioApp.MainForm.BindReadingPane()
                Finally
                ' The flag is cleared in Finally, so a failed load does not block every later
                ' reload.
                TalneVioApp.ab.ReloadingGridEx = False
                End Try

            End If
        End If
        Finally
        If bWasProgressBarOn = False Then
            TalneVioApp.MainForm.HideProgressBar()
        End If
        End Try
    End Sub

    ''' <summary>
    ''' Firing the current-item change first lets EnableCommands re-read CanEdit and CanDelete for
    ''' the newly selected row.
    ''' </summary>
    Public Overrides Sub GridEX_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX.SelectionChanged
        OnCurrentItemChanged(EventArgs.Empty)
        TalneVioApp.MainForm.EnableCommands()
    End Sub

#End Region

#Region " Search "
    Public Overrides Sub Search(ByRef strSearch1 As SRCustomControls.SRTextBox, ByRef strSearch2 As SRCustomControls.SRTextBox, ByRef strSearch3 As SRCustomControls.SRTextBox, ByRef strSearch4 As SRCustomControls.SRTextBox, ByRef strSearch5 As SRCustomControls.SRTextBox, ByRef strSearch6 As SRCustomControls.SRTextBox, ByRef SearchType As String)

        ' When all six boxes are empty, the grid is reset (its filter taken off).
        If strSearch1.Text = "" And strSearch2.Text = "" And strSearch3.Text = "" And strSearch4.Text = "" And strSearch5.Text = "" And strSearch6.Text = "" Then ResetGrid(True) : Exit Sub

        Dim cColumn As Janus.Windows.GridEX.GridEXColumn
        Dim cCond As New Janus.Windows.GridEX.GridEXFilterCondition
        Dim cCondS1 As Janus.Windows.GridEX.GridEXFilterCondition
        Dim cCondS2 As Janus.Windows.GridEX.GridEXFilterCondition
        Dim cCondS3 As Janus.Windows.GridEX.GridEXFilterCondition
        Dim cCondS4 As Janus.Windows.GridEX.GridEXFilterCondition
        Dim cCondS5 As Janus.Windows.GridEX.GridEXFilterCondition
        Dim cCondS6 As Janus.Windows.GridEX.GridEXFilterCondition

        ' The selected deal is remembered before the filter changes, so it can be selected again
        ' afterwards.
        Dim iSelectedDealUC As Long = Val([Global].Functions.GridEx.GetSelectedCellValue(GridEX, "DealUC", True, True))

        ' Each non-empty box adds a BeginsWith condition on the column named by that box's Tag.
        ' The first condition added has no operator, and each later one is joined with And.
        If strSearch1.Text <> "" Then
            cColumn = GridEX.RootTable.Columns(CStr(strSearch1.Tag))
            cCondS1 = New Janus.Windows.GridEX.GridEXFilterCondition(cColumn, Janus.Windows.GridEX.ConditionOperator.BeginsWith, strSearch1.Text)
            cCond.AddCondition(cCondS1)
        End If

        If strSearch2.Text <> "" Then
            cColumn = GridEX.RootTable.Columns(CStr(strSearch2.Tag))
            cCondS2 = New Janus.Windows.GridEX.GridEXFilterCondition(cColumn, Janus.Windows.GridEX.ConditionOperator.BeginsWith, strSearch2.Text)

            If strSearch1.Text <> "" Then
                cCond.AddCondition(Janus.Windows.GridEX.LogicalOperator.And, cCondS2)
            Else
                cCond.AddCondition(cCondS2)
            End If
        End If

        If strSearch3.Text <> "" Then
            cColumn = GridEX.RootTable.Columns(CStr(strSearch3.Tag))
            cCondS3 = New Janus.Windows.GridEX.GridEXFilterCondition(cColumn, Janus.Windows.GridEX.ConditionOperator.BeginsWith, strSearch3.Text)
            If strSearch1.Text <> "" Or strSearch2.Text <> "" Then
                cCond.AddCondition(Janus.Windows.GridEX.LogicalOperator.And, cCondS3)
            Else
                cCond.AddCondition(cCondS3)
            End If

        End If

        ' The boxes are taken in the order 1, 2, 3, 5, 6, then 4. Each And test therefore checks
        ' only the boxes handled earlier. Example: if only boxes 2 and 5 are filled, box 2 is
        ' added plainly and box 5 with And, so only rows matching both remain.
        If strSearch5.Text <> "" Then
            cColumn = GridEX.RootTable.Columns(CStr(strSearch5.Tag))
            cCondS5 = New Janus.Windows.GridEX.GridEXFilterCondition(cColumn, Janus.Windows.GridEX.ConditionOperator.BeginsWith, strSearch5.Text)
            If strSearch1.Text <> "" Or strSearch2.Text <> "" Or strSearch3.Text <> "" Then
                cCond.AddCondition(Janus.Windows.GridEX.LogicalOperator.And, cCondS5)
            Else
                cCond.AddCondition(cCondS5)
            End If
        End If

        If strSearch6.Text <> "" Then
            cColumn = GridEX.RootTable.Columns(CStr(strSearch6.Tag))
            cCondS6 = New Janus.Windows.GridEX.GridEXFilterCondition(cColumn, Janus.Windows.GridEX.ConditionOperator.BeginsWith, strSearch6.Text)
            If strSearch1.Text <> "" Or strSearch2.Text <> "" Or strSearch3.Text <> "" Or strSearch5.Text <> "" Then
                cCond.AddCondition(Janus.Windows.GridEX.LogicalOperator.And, cCondS6)
            Else
                cCond.AddCondition(cCondS6)
            End If
        End If

        If strSearch4.Text <> "" Then
            cColumn = GridEX.RootTable.Columns(CStr(strSearch4.Tag))
            cCondS4 = New Janus.Windows.GridEX.GridEXFilterCondition(cColumn, Janus.Windows.GridEX.ConditionOperator.BeginsWith, strSearch4.Text)

            If strSearch1.Text <> "" Or strSearch2.Text <> "" Or strSearch3.Text <> "" Or strSearch5.Text <> "" Or strSearch6.Text <> "" Then
                cCond.AddCondition(Janus.Windows.GridEX.LogicalOperator.And, cCondS4)
            Else
                cCond.AddCondition(cCondS4)
            End If
        End If

        GridEX.RootTable.FilterCondition = cCond
        ' If no deal was selected before, the selection is cleared and the cursor moves to the
        ' first remaining row. Otherwise the same DealUC is selected again if it still passes the
        ' filter.
        If iSelectedDealUC = 0 Then
            GridEX.SelectedItems.Clear()
            If GridEX.RowCount > 0 Then GridEX.Row = 0

        Else
            [Global].Functions.GridEx.SetGridExSelection(GridEX, "DealUC", CStr(iSelectedDealUC))

        End If

    End Sub
#End Region

    Public Overrides Sub RefreshListPaneMode()

        ' The flag is cleared in Finally, so a failure cannot leave later folder changes stuck on
        ' the layout-only path.
        LayoutRefreshCall = True

        Try
            OnFolderViewChanged()
        Finally
            LayoutRefreshCall = False
        End Try

    End Sub

    Public Overrides Sub RefreshViewPaneMode(Optional ByVal LayoutKey As String = "")

        ' Clearing the flag makes sure this call does a full reload of the deal list.
        LayoutRefreshCall = False

        OnFolderViewChanged()

    End Sub

    Public Overrides Sub ExportViewToExcel()

        Dim dt As New DataTable

        dt = CType(Me.GridEX.DataSource, DataSet).Tables("usp_GetPropertyList_ByClassification")


        ' The hourglass cursor stays on while the grid is written out to Excel.
        TalneVioApp.MainForm.SetMouseCursorHourGlass()
        [Global].MicrosoftOffice._Excel.ExportGridExToExcel(GridEX, "", True, "", "", False)
        TalneVioApp.MainForm.SetMouseCursorDefault()

    End Sub

End Class
