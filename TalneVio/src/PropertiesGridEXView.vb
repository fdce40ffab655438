' Shows the property list in a Janus grid and connects it to the main window's edit, delete,
' search, export and refresh commands. Edit and delete rights come from the software level, the
' user's rights and the first selected row's PropertyUC. Double-click, Enter and the Delete key go
' through the same Edit and Delete methods. OnFolderViewChanged is the one refresh path: the
' LayoutRefreshCall flag, set by RefreshListPaneMode or RefreshViewPaneMode just before they call
' it, chooses between rebinding the saved layout and reloading the property list from the business
' layer into a new dataset. Search builds an OR filter from up to six text boxes and then selects
' again the property that was selected before.
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports ZallaLix.Global
Imports SRBusinessLogic
Imports SRCustomControls
Imports FenriLio
Imports ZallaLix

Public Class PropertiesGridEXView
    Inherits GridEXView

    ''' <summary>
    ''' Chooses the branch taken in OnFolderViewChanged. It starts False and is cleared after each
    ''' layout rebind, so above software level 1 a plain folder view change reloads data unless
    ''' RefreshListPaneMode has just set it.
    ''' </summary>
    Private LayoutRefreshCall As Boolean
    Public Shared starttime As DateTime

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Overrides ReadOnly Property CanEdit() As Boolean
        Get
            ' The gates run in order: the base view's answer first, then software level 1 allows
            ' every property, and otherwise the selected property's UC is checked against the
            ' user's GUC list.
            If MyBase.CanEdit = False Then
                Return False
            Else
                'If the software level is 1, then the user can edit all properties
                If clsSYSATRAGlobal.SoftwareLevel = 1 Then
                    Return True
                Else
                    'See if the user has the right GUC to edit the selected property
                    Dim BLProperties As New SRBusinessLogic.SRBLProperty

                    ' Only the first selected row decides edit rights for the whole selection. With
                    ' no row selected there are no edit rights above software level 1.
                    If GridEX.SelectedItems.Count = 0 Then Return False
                    If BLProperties.CanUserEditProperty(FenriLio.PublicVariables.FullSAAGucsList, CInt(GridEX.SelectedItems.Item(0).GetRow.Cells("PropertyUC").Text)) = True Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' A property the user may edit may be deleted by a user holding the delete right (above the
    ''' Basic level every right is checked).
    ''' </summary>
    Public Overrides ReadOnly Property CanDelete() As Boolean
        Get
            If Not CanEdit Then Return False
            ' OrElse means the security rights lookup only runs above the Basic level.
            Return clsSYSATRAGlobal.SoftwareLevel <= FenriLio.Enums.eSoftwareLevel.eBasic OrElse _
                (New SRBusinessLogic.SRBLUserSecurity).HasSecurityRight(clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eDeleteProperties)
        End Get
    End Property

    ''' <summary>
    ''' Opens the selected property in its window.
    ''' </summary>
    Public Overrides Sub Edit()
        ' Val turns empty or non-numeric cell text into 0, so 0 means no property is selected and
        ' nothing is opened.
        Dim uc As Long = CLng(Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(GridEX, "PropertyUC", True, True)))
        If uc <> 0 Then PropertyForm.OpenForm(uc)
    End Sub

    ''' <summary>
    ''' Deletes the selected property with its deals once the user confirms, and lists the property
    ''' and deal folders again.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim uc As Long = CLng(Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(GridEX, "PropertyUC", True, True)))
        ' Both refusals return False before the user is asked to confirm, so a user without the
        ' right never sees the prompt.
        If uc = 0 OrElse Not CanDelete Then Return False
        If TalneVio.Global.MsgBoxes.Delete() <> MsgBoxResult.Yes Then Return False
        If Not (New SRBusinessLogic.SRBLProperty).DeleteProperty(uc) Then Return False
        ' The folders are listed again only after the delete succeeds. Deal folders are included
        ' because the property's deals go with it.
        TalneVioApp.MainForm.ReloadFolders(GetType(PropertiesFolder), GetType(PropertiesSubFolder), GetType(TransactionsFolder), GetType(TransactionsSubFolder))
        Return True
    End Function

    ''' <summary>
    ''' A double-click or Enter opens the row, the Delete key deletes it as the Delete command does.
    ''' </summary>
    Private Sub GridEX_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX.DoubleClick
        If CanEdit Then Edit()
    End Sub

    Private Sub GridEX_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GridEX.KeyDown
        ' Enter edits only when the user has edit rights. The Delete key always calls Delete,
        ' which does its own rights check and confirmation. The key is marked handled in both
        ' cases, even when Delete returns False.
        If e.KeyCode = Keys.Enter AndAlso CanEdit Then
            Edit()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Delete Then
            Delete()
            e.Handled = True
        End If
    End Sub

    Protected Overrides Sub OnFolderViewChanged()
        Dim bsellCanApproveDelayedJobs As Boolean = TalneVioApp.CanApprove

        ' Unapproved deals are included unless the level is above 1 and the HideUnapprovedDeals
        ' setting is the text "True". In that case the main form's showUnapproved toggle decides.
        ' The result goes to the list query as its approval flag.
        If clsSYSATRAGlobal.SoftwareLevel > 1 Then
            If ZallaLix.Global.PublicVariables.AdminSettings.DealStatusAndApprovalSettings.HideUnapprovedDeals = "True" Then
                If MainForm.showUnapproved = True Then
                    bsellCanApproveDelayedJobs = True
                Else
                    bsellCanApproveDelayedJobs = False
                End If

            Else
                bsellCanApproveDelayedJobs = True
            End If
        Else
            bsellCanApproveDelayedJobs = True
        End If

        ' Software level 1 always takes the layout branch, whatever the flag says.
        If LayoutRefreshCall = True Or clsSYSATRAGlobal.SoftwareLevel = 1 Then
            ' The layout is fetched by the folder view's layout name before the base handler runs.
            ' It is then bound to the same result table as the grid and made current again, so the
            ' grid shows that saved layout over the data.
            Dim layout As Janus.Windows.GridEX.GridEXLayout = GridEX.FindLayout(FolderView.LayoutName)
            MyBase.OnFolderViewChanged()

            layout.SetDataBinding(DataSource, "usp_GetPropertyList_ByClassification")
            GridEX.SetDataBinding(DataSource, "usp_GetPropertyList_ByClassification")
            GridEX.CurrentLayout = layout
            Me.GridEX.Refetch()
            Me.EnableCommands()
            ' Reset so that the next refresh reloads data unless RefreshListPaneMode sets the flag
            ' again.
            LayoutRefreshCall = False
        Else
            Dim bUnitNum As Boolean = ZallaLix.Global.PublicVariables.AdminSettings.PropertySettings.PropertyUnitsVisibleOnMainScreen
            Dim BLB As New SRBusinessLogic.SRBLProperty

            ' ReloadingGridEx is a shared flag on TalneVioApp.ab, so a call that comes in while a
            ' reload is running does nothing.
            If TalneVioApp.ab.ReloadingGridEx = False Then
                TalneVioApp.ab.ReloadingGridEx = True
                Try
                ' A new dataset is used each time, so rows from the previous list are not merged
                ' in with the new ones.
                TalneVioApp.MainForm.CurrentFolder.DataProvider = New TalneVioDataSet
                ' PropertiesAllMy 0 loads the all-properties list using UcsForAllPropsDealsLists
                ' and False. Any other value loads the user's own list using
                ' UcsForMyPropsDealsLists and True. The folder's entry type gives the
                ' classification in both cases.
                If TalneVioApp.AppSettings.PropertiesAllMy = 0 Then
                    TalneVioApp.MainForm.CurrentFolder.DataProvider.Merge(BLB.GetPropertyListByClass(CInt(TalneVioApp.MainForm.CurrentFolder.FolderEntryType), FenriLio.PublicVariables.UcsForAllPropsDealsLists, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, False, FenriLio.PublicVariables.IdsForAllContactsLists, TalneVioApp.CanViewPrivateProperties, bsellCanApproveDelayedJobs, bUnitNum, 0))
                Else
                    TalneVioApp.MainForm.CurrentFolder.DataProvider.Merge(BLB.GetPropertyListByClass(CInt(TalneVioApp.MainForm.CurrentFolder.FolderEntryType), FenriLio.PublicVariables.UcsForMyPropsDealsLists, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, True, FenriLio.PublicVariables.IdsForAllContactsLists, TalneVioApp.CanViewPrivateProperties, bsellCanApproveDelayedJobs, bUnitNum, 0))
                End If

                ' The new data is handed to the content view, then the grid, the current item and
                ' the reading pane are refreshed in that order, so they all show the new rows.
                TalneVioApp.MainForm.CurrentFolder.ContentViewControl.DataProvider = TalneVioApp.MainForm.CurrentFolder.DataProvider
                TalneVioApp.MainForm.CurrentFolder.ContentViewControl.RefreshGrid()
                TalneVioApp.MainForm.OnCurrentItemChanged()
                TalneVioApp.MainForm.BindReadingPane()
                Finally
                    ' Cleared in Finally, so a failed query does not block every later reload.
                    TalneVioApp.ab.ReloadingGridEx = False
                End Try
            End If

        End If
    End Sub


    Public Overrides Sub GridEX_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX.SelectionChanged
        ' CanEdit depends on the first selected row, so command states have to be enabled again on
        ' every selection change.
        Me.OnCurrentItemChanged(EventArgs.Empty)
        TalneVioApp.MainForm.EnableCommands()
    End Sub

    Public Overrides Sub ExportViewToExcel()

        Dim dt As New System.Data.DataTable

        dt = CType(GridEX.DataSource, System.Data.DataSet).Tables("usp_GetPropertyList_ByClassification")
        ' The hourglass cursor stays on while the grid is exported and is set back once the export
        ' returns.
        TalneVioApp.MainForm.SetMouseCursorHourGlass()
        TalneVio.Global.MicrosoftOffice._Excel.ExportGridExToExcel(GridEX, "", True, "", "", False)
        TalneVioApp.MainForm.SetMouseCursorDefault()

    End Sub

    Public Overrides Sub Search(ByRef strSearch1 As SRTextBox, ByRef strSearch2 As SRTextBox, ByRef strSearch3 As SRTextBox, ByRef strSearch4 As SRTextBox, ByRef strSearch5 As SRTextBox, ByRef strSearch6 As SRTextBox, ByRef SearchType As String)
        ' With all six boxes empty the grid is reset (its filter taken off) and the method returns.
        If strSearch1.Text = "" And strSearch2.Text = "" And strSearch3.Text = "" And strSearch4.Text = "" And strSearch5.Text = "" And strSearch6.Text = "" Then ResetGrid(True) : Return

        ' Each non-empty box adds one condition to this group.
        Dim fltCol1 As GridEXColumn
        Dim fcQCFilterCondition As New GridEXFilterCondition
        Dim fcFilterCondition1 As Janus.Windows.GridEX.GridEXFilterCondition
        Dim fcFilterCondition2 As Janus.Windows.GridEX.GridEXFilterCondition
        Dim fcFilterCondition3 As Janus.Windows.GridEX.GridEXFilterCondition
        Dim fcFilterCondition4 As Janus.Windows.GridEX.GridEXFilterCondition
        Dim fcFilterCondition5 As Janus.Windows.GridEX.GridEXFilterCondition
        Dim currentid As Long

        ' The selected UC is read before the filter is applied, because filtering changes which
        ' rows exist.
        currentid = CLng(Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(GridEX, "PropertyUC", True, True)))

        ' Conditions are joined with OR in box order 1, 2, 3, 5, 6, 4. The first condition added
        ' has no operator, and each later one checks every box handled before it to decide whether
        ' to add Or. Example: box 1 "Main" and box 3 "12" keep rows whose box-1 column contains
        ' Main or whose box-3 column begins with 12.
        If strSearch1.Text <> "" Then

            ' Each box's Tag holds the key of the grid column it searches.
            fltCol1 = GridEX.RootTable.Columns.Item(CStr(strSearch1.Tag))

            fcFilterCondition1 = New Janus.Windows.GridEX.GridEXFilterCondition(fltCol1, ConditionOperator.Contains, strSearch1.Text)

            fcQCFilterCondition.AddCondition(fcFilterCondition1)
        End If


        If strSearch2.Text <> "" Then
            Dim iVal2 As Integer

            fltCol1 = GridEX.RootTable.Columns.Item(CStr(strSearch2.Tag))

            'First check to see if the number is out of bounds (this error keeps happening) 
            Try
                ' Box 2 is an exact integer match. Text that is not numeric, or lies outside the
                ' Int32 range (for example "3000000000"), becomes 0, so the filter then matches
                ' rows whose value is 0.
                If IsNumeric(strSearch2.Text) Then
                    If Val(strSearch2.Text) > 2147483647 Or Val(strSearch2.Text) < -2147483648 Then
                        iVal2 = 0
                    Else
                        iVal2 = CInt(strSearch2.Text)
                    End If
                Else
                    iVal2 = 0
                End If
            Catch
                iVal2 = 0
            End Try

            fcFilterCondition2 = New Janus.Windows.GridEX.GridEXFilterCondition(fltCol1, ConditionOperator.Equal, iVal2)


            If strSearch1.Text <> "" Then
                fcQCFilterCondition.AddCondition(LogicalOperator.Or, fcFilterCondition2)
            Else
                fcQCFilterCondition.AddCondition(fcFilterCondition2)
            End If
        End If

        If strSearch3.Text <> "" Then
            fltCol1 = GridEX.RootTable.Columns.Item(CStr(strSearch3.Tag))

            fcFilterCondition3 = New Janus.Windows.GridEX.GridEXFilterCondition(fltCol1, ConditionOperator.BeginsWith, strSearch3.Text)

            If strSearch1.Text <> "" Or strSearch2.Text <> "" Then
                fcQCFilterCondition.AddCondition(LogicalOperator.Or, fcFilterCondition3)
            Else
                fcQCFilterCondition.AddCondition(fcFilterCondition3)
            End If

        End If

        If strSearch5.Text <> "" Then
            fltCol1 = GridEX.RootTable.Columns.Item(CStr(strSearch5.Tag))

            fcFilterCondition4 = New Janus.Windows.GridEX.GridEXFilterCondition(fltCol1, ConditionOperator.BeginsWith, strSearch5.Text)

            If strSearch1.Text <> "" Or strSearch2.Text <> "" Or strSearch3.Text <> "" Then
                fcQCFilterCondition.AddCondition(LogicalOperator.Or, fcFilterCondition4)
            Else
                fcQCFilterCondition.AddCondition(fcFilterCondition4)
            End If

        End If

        If strSearch6.Text <> "" Then
            fltCol1 = GridEX.RootTable.Columns.Item(CStr(strSearch6.Tag))

            fcFilterCondition5 = New Janus.Windows.GridEX.GridEXFilterCondition(fltCol1, ConditionOperator.BeginsWith, strSearch6.Text)

            If strSearch1.Text <> "" Or strSearch2.Text <> "" Or strSearch3.Text <> "" Or strSearch5.Text <> "" Then
                fcQCFilterCondition.AddCondition(LogicalOperator.Or, fcFilterCondition5)
            Else
                fcQCFilterCondition.AddCondition(fcFilterCondition5)
            End If

        End If

        ' Box 4 is handled last even though it is numbered fourth. Its OR check therefore covers
        ' boxes 1, 2, 3, 5 and 6.
        If strSearch4.Text <> "" Then
            fltCol1 = GridEX.RootTable.Columns.Item(CStr(strSearch4.Tag))

            Dim fcFilterCondition As GridEXFilterCondition

            fcFilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition(fltCol1, ConditionOperator.Contains, strSearch4.Text)

            If strSearch1.Text <> "" Or strSearch2.Text <> "" Or strSearch3.Text <> "" Or strSearch5.Text <> "" Or strSearch6.Text <> "" Then
                fcQCFilterCondition.AddCondition(LogicalOperator.Or, fcFilterCondition)
            Else
                fcQCFilterCondition.AddCondition(fcFilterCondition)
            End If
        End If

        GridEX.RootTable.FilterCondition = fcQCFilterCondition
        ' With no earlier selection, the selection is cleared and the first remaining row is made
        ' current, if there is one.
        If currentid = 0 Then
            GridEX.SelectedItems.Clear()
            If GridEX.RowCount > 0 Then
                GridEX.Row = 0
            End If
        Else
            'Got to replace what item is selected after filter is applied
            TalneVio.Global.Functions.GridEx.SetGridExSelection(GridEX, "PropertyUC", currentid)

        End If
    End Sub

    Public Overrides Sub RefreshListPaneMode()
        ' Makes OnFolderViewChanged take the layout rebind branch.
        LayoutRefreshCall = True ' This will make the refresh reload all layouts as if folder view has just been selected
        Me.OnFolderViewChanged()
    End Sub

    Public Overrides Sub RefreshViewPaneMode(Optional ByVal LayoutKey As String = "")
        ' Makes OnFolderViewChanged take the data reload branch, except at software level 1, which
        ' always rebinds the layout.
        LayoutRefreshCall = False ' This will prevent layout refresh from reloading all layouts
        Me.OnFolderViewChanged()
    End Sub

    Private Sub GridEX_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX.FormattingRow

    End Sub

End Class
