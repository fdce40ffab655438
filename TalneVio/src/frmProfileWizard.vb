' Runs a tabbed wizard that collects contact-search criteria into a ProfileCriteria object and
' ends on a search button. OpenForm builds the form, PopulateForm loads four checkbox grids from
' lookup tables, and the wizard opens as a dialog. Next and Previous both go through SetTab, which
' first has SaveTab copy the controls of the tab being left into myProfileCriteria. Choosing
' commercial on the first tab hides three criteria tabs and moves the search point earlier.
' SearchByProfile currently only shows a message.
Imports TalneVio.[Global].Functions.Display
Imports TalneVio.[Global].Functions.Data
Imports TalneVio.[Global].Functions.GridEx
Imports TalneVio.[Global].MsgBoxes

Public Class frmProfileWizard
    Inherits SRCustomControls.SRForm

    ''' <summary>
    ''' Holds the answers gathered tab by tab. Each selected* field holds either the marker
    ''' "ALLSELECTED" or the selected-item string built from the grid's HiddenUC keys.
    ''' </summary>
    Public Class ProfileCriteria
        Public ProfileType As eProfileType
        Public selectedTypes As String
        Public selectedPropTypes As String
        Public selectedHouseTypes As String
        Public selectedNeighborhood As String
        Public Active As Boolean
        Public Inactive As Boolean
        Public Price As String
        Public SquareFeet As String
        Public Beds As String
        Public Baths As String
    End Class
    ''' <summary>
    ''' Each table backs one grid. Its bit column "Include?" starts unchecked for every row, and the
    ''' All/None buttons act on these tables.
    ''' </summary>
    Dim dtTypes As New DataTable
    Dim dtPropTypes As New DataTable
    Dim dtHouseTypes As New DataTable
    Dim dtNeighborhood As New DataTable
    Dim dtStatus As New DataTable

    ''' <summary>
    ''' Values match the tab control's SelectedIndex, so SetTab and SaveTab convert freely between
    ''' tab positions and these members.
    ''' </summary>
    Enum eProfileTabs
        eType = 0
        eCriteriaA = 1
        eCriteriaB = 2
        eCriteriaC = 3
        eCriteriaD = 4
        eCriteriaE = 5
    End Enum

    Enum eProfileType
        eCommercial = 0
        eResidential = 1
    End Enum

    Private myProfileTabs As eProfileTabs
    Private myProfileCriteria As ProfileCriteria
    ''' <summary>
    ''' While True, SetTab skips SaveTab, so setup never saves controls that have not been filled in
    ''' yet.
    ''' </summary>
    Private FirstLoad As Boolean = True

    ''' <summary>
    ''' FirstLoad is cleared only after setup, so later tab changes save their tab. The tab strip is
    ''' hidden, which leaves Next and Previous as the only way to move between tabs.
    ''' </summary>
    Public Shared Sub OpenForm()
        Dim frm As New frmProfileWizard
        With frm
            .FirstLoad = True
            .myProfileCriteria = New ProfileCriteria
            .PopulateForm()
            .uiTabProfileControl.ShowTabs = False
            .cmdPrevious.Enabled = False
            .FirstLoad = False
        End With
        CenterForm(frm)
        TalneVioApp.MainForm.DisplayDialogForm(frm)
    End Sub

    ''' <summary>
    ''' Every query returns the same three columns: an unchecked "Include?" flag, the row key as
    ''' HiddenUC, and the label as Type. This lets one editing handler and one save routine serve
    ''' all four grids.
    ''' </summary>
    Private Sub PopulateForm()
        Text = "Contact Profile Wizard"
        Dim sSQL As String

        sSQL = "SELECT  CAST(0 AS bit) AS [Include?], ABookEntryTypeUC as HiddenUC, ABookEntryTypeDescription as Type FROM tblABookEntryType"
        dtTypes = GetDataTable(sSQL, False)
        FillGridExWithDataTable(grdTypes, dtTypes, False, False, True, True, True, False)

        ' Only property classifications whose class-type key is 1 are listed.
        sSQL = "SELECT  CAST(0 AS bit) AS [Include?], PropertyClassificationUC as HiddenUC, PropertyClassificationType as Type FROM tblPropertyClassification WHERE PropertyClassTypeUC_FK = 1"
        dtPropTypes = GetDataTable(sSQL, False)
        FillGridExWithDataTable(grdPropTypes, dtPropTypes, False, False, True, True, True, False)

        sSQL = "SELECT  CAST(0 AS bit) AS [Include?], PropHouseTypeUC  as HiddenUC, PropHouseType  as Type FROM tblPropHouseType "
        dtHouseTypes = GetDataTable(sSQL, False)
        FillGridExWithDataTable(grdHouseTypes, dtHouseTypes, False, False, True, True, True, False)


        sSQL = "SELECT  CAST(0 AS bit) AS [Include?], NeighborhoodUC  as HiddenUC, Neighborhood  as Type FROM tblNeighborhood "
        dtNeighborhood = GetDataTable(sSQL, False)
        FillGridExWithDataTable(grdNeighborhood, dtNeighborhood, False, False, True, True, True, False)
    End Sub
    ''' <summary>
    ''' Cancels editing on every column except the checkbox, so users can tick rows but cannot
    ''' change the key or the label.
    ''' </summary>
    Private Sub grdEditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) _
      Handles grdHouseTypes.EditingCell, grdNeighborhood.EditingCell, grdPropTypes.EditingCell, grdTypes.EditingCell
        If e.Column.Caption <> "Include?" Then

            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The button's caption, set by SetTab, chooses between moving on and searching. Any change to
    ''' the caption strings must match the comparison here. For example, from the Type tab Next
    ''' calls SetTab(1).
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        With cmdNext

            If .Text = "Next -->" Then
                'Next ->
                SetTab(uiTabProfileControl.SelectedTab.Index + 1)
            Else
                'Search
                SearchByProfile()
            End If
        End With
    End Sub

    Private Sub SearchByProfile()
        StandardInformation("Profile Search will show up here !", "TalneVio")
    End Sub

    ''' <summary>
    ''' With On Error Resume Next, a failure while saving or selecting a tab is skipped silently and
    ''' the remaining steps still run. Passing refresh reapplies the captions even when the target
    ''' tab is already selected.
    ''' </summary>
    Private Sub SetTab(ByVal profileTab As eProfileTabs, Optional ByVal refresh As Boolean = False)
        On Error Resume Next
        ' The tab left behind is saved before the index changes, because SaveTab reads
        ' SelectedTab.Index as the tab to save.
        If Not FirstLoad Then
            SaveTab(uiTabProfileControl.SelectedTab.Index)
        End If
        If uiTabProfileControl.SelectedIndex = profileTab And Not refresh Then Exit Sub
        uiTabProfileControl.SelectedIndex = profileTab
        uiTabProfileControl.Focus()
        ' A commercial profile ends after Criteria B, because SaveTab hides C, D and E for it.
        ' Search replaces Next on Criteria B for it.
        If profileTab = eProfileTabs.eCriteriaE Or (profileTab = eProfileTabs.eCriteriaB And optCommercial.Checked) Then
            'criteria E or commercial B next = search
            cmdNext.Text = "Search"
        Else
            cmdNext.Text = "Next -->"
        End If
        ' The Type tab is the first tab, so it has nothing to go back to.
        If profileTab = eProfileTabs.eType Then
            cmdPrevious.Enabled = False
        Else
            cmdPrevious.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This saves the current tab, and SetTab then saves the same tab again before moving one index
    ''' back.
    ''' </summary>
    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        With uiTabProfileControl
            SaveTab(.SelectedTab.Index)
            SetTab(.SelectedTab.Index - 1)
        End With
    End Sub
    ''' <summary>
    ''' Copies only the controls of the given tab into myProfileCriteria. Tabs that are never left,
    ''' such as the last one when Search is pressed, are not saved. Nothing is returned.
    ''' </summary>
    Private Function SaveTab(ByVal TabNum As eProfileTabs)
        Select Case TabNum
            Case eProfileTabs.eType
                ' The commercial or residential choice is applied here, when the Type tab is left.
                ' Tab visibility for the later steps therefore follows the last saved choice.
                If optCommercial.Checked = True Then
                    myProfileCriteria.ProfileType = eProfileType.eCommercial
                    uiCriteria3Tab.Visible = False
                    uiCriteria4Tab.Visible = False
                    uiCriteria5Tab.Visible = False
                Else
                    myProfileCriteria.ProfileType = eProfileType.eResidential
                    uiCriteria3Tab.Visible = True
                    uiCriteria4Tab.Visible = True
                    uiCriteria5Tab.Visible = True
                End If
                myProfileCriteria.Active = chkActive.Checked
                myProfileCriteria.Inactive = chkInactive.Checked
            Case eProfileTabs.eCriteriaA
                ' When every row is ticked, the marker replaces the list of keys. Otherwise the
                ' keys of the ticked rows are collected. With nothing ticked, the result depends
                ' on GetGridExSelectedItemString.
                If AreAllCheckedInGridex(grdTypes, "Include?") Then
                    myProfileCriteria.selectedTypes = "ALLSELECTED"
                Else
                    myProfileCriteria.selectedTypes = GetGridExSelectedItemString(grdTypes, "HiddenUC", "Include?")
                End If

            Case eProfileTabs.eCriteriaB
                ' The text boxes are stored as raw strings and are not validated or converted.
                myProfileCriteria.Price = txtPrice.Text
                myProfileCriteria.SquareFeet = txtSquareFeet.Text
                myProfileCriteria.Beds = txtBed.Text
                myProfileCriteria.Baths = txtBath.Text
            Case eProfileTabs.eCriteriaC
                If AreAllCheckedInGridex(grdPropTypes, "Include?") Then
                    myProfileCriteria.selectedPropTypes = "ALLSELECTED"
                Else
                    myProfileCriteria.selectedPropTypes = GetGridExSelectedItemString(grdPropTypes, "HiddenUC", "Include?")
                End If
            Case eProfileTabs.eCriteriaD
                If AreAllCheckedInGridex(grdHouseTypes, "Include?") Then
                    myProfileCriteria.selectedHouseTypes = "ALLSELECTED"
                Else
                    myProfileCriteria.selectedHouseTypes = GetGridExSelectedItemString(grdHouseTypes, "HiddenUC", "Include?")
                End If
            Case eProfileTabs.eCriteriaE
                If AreAllCheckedInGridex(grdNeighborhood, "Include?") Then
                    myProfileCriteria.selectedNeighborhood = "ALLSELECTED"
                Else
                    myProfileCriteria.selectedNeighborhood = GetGridExSelectedItemString(grdNeighborhood, "HiddenUC", "Include?")
                End If
        End Select
    End Function


    ''' <summary>
    ''' The All and None buttons set or clear "Include?" on every row of the DataTable behind a
    ''' grid, not on the grid itself.
    ''' </summary>
    Private Sub cmdAllTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllTypes.Click
        CheckAllInDataTable(dtTypes, "Include?")
    End Sub
    Private Sub cmdNoneTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNoneTypes.Click
        UnCheckAllInDataTable(dtTypes, "Include?")
    End Sub

    Private Sub cmdAllPropTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllPropTypes.Click
        CheckAllInDataTable(dtPropTypes, "Include?")
    End Sub


    Private Sub cmdNonePropTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNonePropTypes.Click
        UnCheckAllInDataTable(dtPropTypes, "Include?")
    End Sub

    Private Sub cmdAllHomeTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllHomeTypes.Click
        CheckAllInDataTable(dtHouseTypes, "Include?")
    End Sub

    Private Sub cmdNoneHomeTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNoneHomeTypes.Click
        UnCheckAllInDataTable(dtHouseTypes, "Include?")
    End Sub

    Private Sub cmdAllNeighborhood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllNeighborhood.Click
        CheckAllInDataTable(dtNeighborhood, "Include?")
    End Sub

    Private Sub cmdNonNeighborhood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNonNeighborhood.Click
        UnCheckAllInDataTable(dtNeighborhood, "Include?")
    End Sub
End Class
