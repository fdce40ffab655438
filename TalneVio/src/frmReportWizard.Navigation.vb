' Drives the report wizard's tabs: Next, Previous and Finish save the choices on the shown tab
' with SaveTab, pick a target tab, then switch to it with SetTab and fill it with LoadTab. The
' target tab comes either from a fixed list of tab numbers (myReportCriteria.TabSet, split into
' arrTabs) or from the rules in DetermineNextTab and DeterminePreviousTab, which read the report
' mode, the report type and the checked boxes. Status and property-type lists are loaded from the
' database into tables that start with an unchecked Include? column, and the EditingCell handlers
' leave only that column editable. A timer cycles a progress bar while a report runs, and saved
' criteria can be run or deleted from a list.
Imports SRCustomControls
Imports SRBusinessLogic
Imports ZallaLix.clsReportCriteria
Imports TalneVio.[Global].Functions
Imports System.IO.Path
Imports System.Environment
Imports Janus.Windows.EditControls

Partial Public Class frmReportWizard
    Inherits SRForm

#Region " Windows Form Designer generated code "

#End Region

#Region "Status"
    ''' <summary>
    ''' Builds a quoted list of deal type names for the SQL IN clause from the three transaction
    ''' flags. It queries the matching statuses twice, so the current-status grid and the changed-to
    ''' grid each get a separate table with their own Include? checks. It then shortens the type
    ''' names and sets default dates. It runs again whenever a transaction box changes, through
    ''' chkDealType_CheckedChanged.
    ''' </summary>
    Sub LoadDealStatus()
        'Populates Status combo & type, depending on which buttons were selected from previous screen
        '(brokerage, financing, leasing, which determine which of the statuses we get)
        Dim strType As String = ""

        If myReportCriteria.brokerageSelected Then
            strType = "'BrokerageDeal'"
        End If
        If myReportCriteria.financingSelected Then
            ' Each selected flag adds its literal, with a comma only after the first; for example,
            ' brokerage and leasing give 'BrokerageDeal', 'LeasingDeal'.
            strType = IIf(Len(strType) > 0, strType & ", 'FinancingDeal'", "'FinancingDeal'")
        End If
        If myReportCriteria.leasingSelected Then
            strType = IIf(Len(strType) > 0, strType & ", 'LeasingDeal'", "'LeasingDeal'")
        End If
        ' With no flag set, every status type is queried, so the IN list is never empty.
        If strType = "" Then strType = "'LeasingDeal', 'FinancingDeal', 'BrokerageDeal'"

        Dim intCounter As Integer
        ' Include? starts unchecked on every row, and HiddenUC carries the status key. Rows are
        ' grouped by type, then ordered by StatusOrder.
        Dim mySQL As String = "SELECT CAST (0 AS bit) AS [Include?], StatusUC as HiddenUC, " & _
        "StatusDescription as Status, " & _
        "StatusType as Type " & _
       "FROM tblStatus " & _
        "WHERE StatusType IN ( " & strType & ") " & _
        " ORDER BY StatusType, StatusOrder"
        ' Both tables come from the same query, so they have the same rows in the same order. The
        ' loop below relies on that when it indexes dtStatusChangedTo with dtStatus's row numbers.
        dtStatus = Data.GetDataTable(mySQL, False)
        ' For changed from:
        dtStatusChangedTo = Data.GetDataTable(mySQL, False)

        GridEx.FillGridExWithDataTable(grdStatus, dtStatus, True, False, True, True, False, True)
        GridEx.FillGridExWithDataTable(grdstatusChangedTo, dtStatusChangedTo, True, False, True, True, False, True)

        If dtStatus.Rows.Count > 0 Then
            ' Drops the word Deal from each Type after the grids are bound, so FinancingDeal shows
            ' as Financing in both grids.
            For intCounter = 0 To dtStatus.Rows.Count - 1
                'Remove 'Deal' from type
                dtStatus.Rows(intCounter).Item("Type") = Replace(CType(dtStatus.Rows(intCounter).Item("Type"), String), "Deal", "")
                dtStatusChangedTo.Rows(intCounter).Item("Type") = Replace(CType(dtStatusChangedTo.Rows(intCounter).Item("Type"), String), "Deal", "")
            Next
        End If

        ' Shows the transaction-type frame and the status group and sets their captions.
        ' DetermineNextTab's brochure step hides the frame again for residential reports.
        frameTransactionType.Visible = True
        lblStatus.Text = "Transaction Status"
        lblStatusChangedTo.Text = "Status Changed To"
        lblType.Text = "Property Type"
        lblStatusCommentForProp.Visible = True
        grpStatus.Visible = True
        'default date range
        cmbStatusChangedDateTo.Value = System.DateTime.Today.Add(New TimeSpan(23, 59, 59))
        ' These To dates, like the one above, are today's midnight plus 23:59:59, so each default
        ' range covers the whole of the current day.
        cmbCurrentStatusChangedDateTo.Value = System.DateTime.Today.Add(New TimeSpan(23, 59, 59))
        cmbExpectedClosingDateTo.Value = System.DateTime.Today.Add(New TimeSpan(23, 59, 59))
    End Sub

    ''' <summary>
    ''' Loads the property classifications for the chosen market into grdTypes: classification type
    ''' key 1 for residential, every other key for commercial, and all rows in executive summary
    ''' mode, which overrides the choice. It also shows or hides the house-type grid. It records the
    ''' choice in previousrescomtype, so DetermineNextTab can skip a reload when the choice has not
    ''' changed.
    ''' </summary>
    Private Sub RefreshResidentialCommercial(ByVal residential As Boolean)

        Dim mySQL As String
        If residential Then 'if residential then
            'display only residential types (1)
            mySQL = "SELECT  CAST(0 AS bit) AS [Include?], PropertyClassificationUC as HiddenUC, PropertyClassificationType as Type FROM tblPropertyClassification WHERE PropertyClassTypeUC_FK = " & 1
        Else 'if commercial then
            'display only commercial types (2 & 3)
            mySQL = "SELECT  CAST(0 AS bit) AS [Include?], PropertyClassificationUC as HiddenUC, PropertyClassificationType as Type FROM tblPropertyClassification WHERE NOT PropertyClassTypeUC_FK = " & 1
        End If
        If myReportCriteria.reportMode = eReportMode.eExecutiveSummary Then
            'EXECUTIVE SUMMARY OPTIONS
            ' Fetch Proprty Type from DB.
            mySQL = "SELECT  CAST(0 AS bit) AS [Include?], PropertyClassificationUC as HiddenUC, PropertyClassificationType as Type FROM tblPropertyClassification"
        End If
        dtTypes = Data.GetDataTable(mySQL, False)

        GridEx.FillGridExWithDataTable(grdTypes, dtTypes, True, False, True, True, False, True)

        ' Only a residential choice loads tblPropHouseType into the house-type grid and shows it
        ' with its check buttons. Otherwise they are hidden, and dtPropHouseTypes keeps whatever
        ' it already held.
        If residential Or (residential And myReportCriteria.reportMode = eReportMode.eExecutiveSummary) Then
            'show residential options
            lblHouseTypes.Visible = True
            grdHouseTypes.Visible = True
            cmdCheckAllHouseTypes.Visible = True
            cmdUncheckAllHouseTypes.Visible = True
            lblHouseTypes.Text = "Residential House Types"
            mySQL = "SELECT  CAST(0 AS bit) AS [Include?], PropHouseTypeUC as HiddenUC, PropHouseType as Type FROM tblPropHouseType "
            dtPropHouseTypes = Data.GetDataTable(mySQL, False)
            GridEx.FillGridExWithDataTable(grdHouseTypes, dtPropHouseTypes, True, False, True, True, False, True)
        Else
            lblHouseTypes.Visible = False
            grdHouseTypes.Visible = False
            cmdCheckAllHouseTypes.Visible = False
            cmdUncheckAllHouseTypes.Visible = False
        End If

        ' 1 marks residential and 2 marks commercial, the same codes DetermineNextTab compares
        ' with rdbPropResidReport.
        If residential Then
            previousrescomtype = 1
        Else
            previousrescomtype = 2
        End If

    End Sub
#End Region

    Private Sub grdTypes_EditingCell(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles grdTypes.EditingCell

        'only allow boolean data to be edited & only on buttons/checkboxes mapping to field next to items in list
        'of Properties/People/Presentations/Additional Options
        'user should only be able to check/uncheck (edit) the option, otherwise this is a read only datagrid
        If e.Column.Caption <> "Include?" Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' One handler serves six grids: status, changed-to status, house types, salespeople, main
    ''' contacts and banks. grdTypes has its own handler with the same test.
    ''' </summary>
    Private Sub grdStatus_EditingCell(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles grdStatus.EditingCell, grdstatusChangedTo.EditingCell, grdHouseTypes.EditingCell, grdSalespeople.EditingCell, grdMainContact.EditingCell, grdBanks.EditingCell
        'only allow boolean data to be edited & only on buttons/checkboxes mapping to field next to items in list
        'of Properties/People/Presentations/Additional Options
        'user should only be able to check/uncheck (edit) the option, otherwise this is a read only datagrid
        If e.Column.Caption <> "Include?" Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' The order of steps matters. The next tab is worked out from the tab still shown, SaveTab
    ''' stores that tab's choices before SetTab moves away, and LoadTab then fills the new tab. On
    ''' the print tab SetTab has changed the caption to Finish, so the same button runs the report.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim NextTab As Integer

        ' The photo limit is checked before anything is saved: 4 photos for residential reports, 3
        ' otherwise. When the check reports too many, a message is shown and the wizard stays on
        ' the photos tab.
        If uiTabReportControl.SelectedTab.Index = eReportTabs.ePhotos Then
            Dim NumberOfPhotosAllowed As Integer
            If myReportCriteria.isResidential Then
                NumberOfPhotosAllowed = 4
            Else
                NumberOfPhotosAllowed = 3
            End If
            If GridEx.CheckNumberOfCheckedInGridex(grdPhotos, "HiddenUC", "Include?", NumberOfPhotosAllowed) = True Then
                MsgBox("You selected too many photos - the maximum number of photos allowed is " & NumberOfPhotosAllowed & ".")
                Exit Sub
            End If
        End If

        If cmdNext.Text = "Next -->" Then
            ' loop to next tab
            If Len(myReportCriteria.TabSet) > 0 Then
                ' TabSet is non-empty here, so the next tab comes from that fixed list (arrTabs)
                ' instead of the rule-based order.
                NextTab = DetermineNextTabFromSet(uiTabReportControl.SelectedTab.Index)
            Else
                NextTab = DetermineNextTab(uiTabReportControl.SelectedTab.Index)
            End If

            SaveTab(uiTabReportControl.SelectedTab.Index)
            SetTab(NextTab)
            LoadTab(NextTab)
        Else
            'finish was clicked on final tab, options
            FinishReport()

        End If
    End Sub

    ''' <summary>
    ''' Switches the control to reportTab and keeps the tab being left in PreviousTab. It then sets
    ''' the Next/Finish caption and whether Previous is allowed on the new tab.
    ''' </summary>
    Private Sub SetTab(ByVal reportTab As eReportTabs)
        ' sets current tab to next tab
        ' detects if enabled
        ' sets focus on tab name
        On Error Resume Next
        PreviousTab = uiTabReportControl.SelectedTab.Index
        uiTabReportControl.SelectedIndex = reportTab
        uiTabReportControl.Focus()

        'Next & Finish Buttons
        If reportTab = eReportTabs.ePrint Then
            ' On the print tab the Next button becomes Finish and the separate Finish button is
            ' hidden, so only one Finish shows.
            cmdFinish.Visible = False
            cmdNext.Text = "Finish"
        Else
            cmdFinish.Visible = True
            cmdNext.Visible = True
            cmdNext.Text = "Next -->"
        End If

        ' Previous Button
        If Len(myReportCriteria.TabSet) > 0 Then
            ' In list mode Previous is off only on the list's first tab.
            ' DeterminePreviousTabFromSet has no earlier entry to return for that tab.
            If reportTab = arrTabs(0) Then
                cmdPrevious.Enabled = False
            Else
                cmdPrevious.Enabled = True
            End If
        Else
            If reportTab = eReportTabs.eCriteriaPropType Then
                cmdPrevious.Enabled = False
            ElseIf reportTab = eReportTabs.eBrochure And myReportCriteria.reportMode = eReportMode.ePropertyWithPerformance Then
                cmdPrevious.Enabled = False
            ElseIf HoldReportType = eReportType.eIndividualWithPhotos Or myReportCriteria.reportType = eReportType.eCoverPresentation Then
                If grdPhotos.RowCount <> 0 And reportTab = eReportTabs.ePrint Then
                    cmdPrevious.Enabled = True
                Else
                    cmdPrevious.Enabled = False
                End If
            Else
                cmdPrevious.Enabled = True
            End If
        End If

    End Sub

#Region " Determine Next Tab"
    ''' <summary>
    ''' This returns the entry after CurrentTab in arrTabs. The last entry, or a tab not in the
    ''' list, leads to Finish; -1, the wizard's start, gives the first entry. For example, with TabSet
    ''' "2,5,9", tab 5 gives 9 and tab 9 gives Finish. Entries are trimmed, so spaces after commas are allowed.
    ''' </summary>
    Private Function DetermineNextTabFromSet(ByVal CurrentTab As eReportTabs) As eReportTabs
        Dim intC As Integer
        Dim tabnum As eReportTabs

        For intC = 0 To UBound(arrTabs)
            ' The enum is compared with the trimmed string entry, which Visual Basic converts for
            ' the comparison. A match exits the loop, so later passes cannot overwrite tabnum.
            If CurrentTab = Trim(arrTabs(intC)) Then
                If intC = UBound(arrTabs) Then
                    tabnum = eReportTabs.ePrint
                Else
                    tabnum = Trim(arrTabs(intC + 1))
                End If

                Exit For
            ElseIf intC = UBound(arrTabs) Then
                tabnum = eReportTabs.ePrint
            ElseIf CurrentTab = -1 Then
                tabnum = CType(arrTabs(0), Integer)
                Exit For
            End If
        Next intC

        Return tabnum
    End Function
    ''' <summary>
    ''' Returns the list entry before CurrentTab. From the print tab it returns the entry before the
    ''' last one; with TabSet "2,5,9" that is 5. The first entry, and any tab not in the list, match
    ''' nothing and leave tabnum at its default value. SetTab keeps Previous disabled on the first
    ''' entry.
    ''' </summary>
    Private Function DeterminePreviousTabFromSet(ByVal CurrentTab As eReportTabs) As eReportTabs
        Dim inLoop As Integer
        Dim tabnum As eReportTabs

        If CurrentTab = eReportTabs.ePrint Then
            inLoop = UBound(arrTabs)
            tabnum = CType(arrTabs(inLoop - 1), Integer)
        Else
            For inLoop = 0 To UBound(arrTabs)

                ' The inLoop > 0 test keeps inLoop - 1 from reading before the start of the array.
                If CurrentTab = Trim(arrTabs(inLoop)) And inLoop > 0 Then
                    tabnum = Trim(arrTabs(inLoop - 1))
                    Exit For
                End If
            Next inLoop
        End If

        Return tabnum
    End Function
    ''' <summary>
    ''' Gives the tab after CurrentTab in the rule-based order. For the criteria tab it also fills
    ''' arrTabs for list mode. For the brochure tab it updates the property lists and transaction
    ''' boxes to match the residential/commercial choice, so calling it changes state as well as
    ''' choosing a tab.
    ''' </summary>
    Private Function DetermineNextTab(ByVal CurrentTab As eReportTabs) As Integer
        ' step through module form
        'Steps though tabs in order based on the previous screens/selections/clicking next
        Select Case CurrentTab
            ' report criteria
            Case eReportTabs.eCriteriaPropType
                ' Splits TabSet into arrTabs, which the list-mode functions read later, and goes
                ' to the second entry, skipping the first. For example, "1,4,7" leads to 4. TabSet
                ' needs at least two entries here.
                If Len(myReportCriteria.TabSet) > 0 Then
                    arrTabs = Split(myReportCriteria.TabSet, ",")

                    DetermineNextTab = CType(arrTabs(1), Integer)

                ElseIf myReportCriteria.withPhotos = ePhotos.WithPhotos Then
                    ' The photos tab is visited only when the photo grid has rows; with none, the
                    ' wizard goes straight to print.
                    If grdPhotos.RowCount <> 0 Then
                        DetermineNextTab = eReportTabs.ePhotos
                    Else
                        DetermineNextTab = eReportTabs.ePrint
                    End If
                ElseIf myReportCriteria.reportMode = eReportMode.eFeaturedProperty And HoldReportType = eReportType.eFeaturedProperty Then
                    DetermineNextTab = eReportTabs.eBrochure
                ElseIf HoldReportType = eReportType.eFeaturedProperty Then
                    DetermineNextTab = eReportTabs.eTypeShortLong
                Else
                    ' if go through whole process
                    DetermineNextTab = eReportTabs.ePrint
                End If

            Case eReportTabs.eBrochure
                'first thing was built for brocher it is set to customize
                If previousrescomtype = IIf(rdbPropResidReport.Checked, 1, 2) Then

                Else
                    ' Reached only when the radio button differs from the choice recorded by the
                    ' last load (1 residential, 2 commercial), so the classifications reload only
                    ' after a change.
                    RefreshResidentialCommercial(rdbPropResidReport.Checked)
                End If

                ' A residential report is limited to brokerage deals. Unless FirstLoad is set,
                ' each of these box changes runs chkDealType_CheckedChanged, which copies the
                ' boxes into myReportCriteria and reloads the statuses. The transaction and
                ' salespeople frames are then hidden, so the choice cannot be changed.
                If rdbPropResidReport.Checked Then
                    chkBrokerage.Checked = True
                    chkFinancing.Checked = False
                    chkLeasing.Checked = False
                    frameTransactionType.Visible = False
                    frameSalespeopleOption.Visible = False
                    RefreshResidentialCommercial(rdbPropResidReport.Checked)
                Else
                    frameTransactionType.Visible = True
                    frameSalespeopleOption.Visible = True
                End If

                DetermineNextTab = eReportTabs.eTypeShortLong

            Case eReportTabs.eTransStatus
                ' With no transaction type checked, the salespeople and presentations tabs are
                ' skipped.
                If chkBrokerage.Checked = False And chkFinancing.Checked = False And chkLeasing.Checked = False Then
                    DetermineNextTab = eReportTabs.eExecutiveSummary
                Else
                    DetermineNextTab = eReportTabs.eSalespeople
                End If

            Case eReportTabs.eSalespeople
                DetermineNextTab = eReportTabs.ePresentations

                'report format  
            Case eReportTabs.ePresentations
                DetermineNextTab = eReportTabs.eExecutiveSummary

            Case eReportTabs.eExecutiveSummary
                DetermineNextTab = eReportTabs.eOptions

            Case eReportTabs.eOptions
                ' Only a residential featured-property cover presentation goes on to photos; every
                ' other report goes to performance.
                If myReportCriteria.isResidential And myReportCriteria.reportMode = eReportMode.eFeaturedProperty And myReportCriteria.reportType = eReportType.eCoverPresentation Then
                    DetermineNextTab = eReportTabs.ePhotos
                Else
                    DetermineNextTab = eReportTabs.ePerformance
                End If

            Case eReportTabs.ePhotos
                DetermineNextTab = eReportTabs.ePrint

            Case eReportTabs.ePerformance
                DetermineNextTab = eReportTabs.ePrint

                'report type
            Case eReportTabs.eTypeShortLong
                If rdbPropResidReport.Checked Then
                    DetermineNextTab = eReportTabs.eTransStatus
                Else
                    DetermineNextTab = eReportTabs.eTransStatus
                End If

            Case Else
                DetermineNextTab = eReportTabs.ePrint
        End Select

    End Function

    ''' <summary>
    ''' Gives the tab before CurrentTab in the rule-based order, stepping over tabs that
    ''' DetermineNextTab can skip. A tab not listed in the Select, or a branch that sets nothing,
    ''' returns 0, the Integer default.
    ''' </summary>
    Private Function DeterminePreviousTab(ByVal CurrentTab As eReportTabs) As Integer

        ' step through module form
        ' Steps up through tabs in order, jumping over skipped tabs where applicable
        Select Case CurrentTab
            Case eReportTabs.eBrochure
                ' The criteria tab can be reached only when the criteria were stored; otherwise
                ' the result is the brochure tab itself.
                If HoldReportCriteriaStored = True Then
                    DeterminePreviousTab = eReportTabs.eCriteriaPropType
                Else
                    DeterminePreviousTab = eReportTabs.eBrochure

                End If

            Case eReportTabs.eTransStatus
                DeterminePreviousTab = eReportTabs.eTypeShortLong

            Case eReportTabs.ePhotos
                If myReportCriteria.isResidential And myReportCriteria.reportMode = eReportMode.eFeaturedProperty Then
                    DeterminePreviousTab = eReportTabs.eTransStatus
                Else
                    DeterminePreviousTab = eReportTabs.eBrochure
                End If

            Case eReportTabs.eTypeShortLong
                If myReportCriteria.reportMode = eReportMode.eFeaturedProperty Then
                    DeterminePreviousTab = eReportTabs.eBrochure
                End If

                'report format
            Case eReportTabs.ePresentations
                ' Uses the same deal-type test as the forward step from the status tab.
                If chkBrokerage.Checked = False And chkFinancing.Checked = False And chkLeasing.Checked = False Then
                    DeterminePreviousTab = eReportTabs.eTransStatus
                Else
                    DeterminePreviousTab = eReportTabs.eSalespeople
                End If

            Case eReportTabs.eExecutiveSummary
                DeterminePreviousTab = eReportTabs.ePresentations

            Case eReportTabs.eSalespeople
                DeterminePreviousTab = eReportTabs.eTransStatus

            Case eReportTabs.eOptions
                DeterminePreviousTab = eReportTabs.eExecutiveSummary

            Case eReportTabs.ePerformance
                DeterminePreviousTab = eReportTabs.eOptions

            Case eReportTabs.ePrint
                ' Residential reports and commercial featured-property reports step back to
                ' performance. The photo test below runs after these and wins when it holds.
                If rdbPropResidReport.Checked Then
                    DeterminePreviousTab = eReportTabs.ePerformance
                ElseIf myReportCriteria.isResidential = False And myReportCriteria.reportMode = eReportMode.eFeaturedProperty Then
                    DeterminePreviousTab = eReportTabs.ePerformance
                End If
                ' And binds tighter than Or, so this reads as: the held type is
                ' individual-with-photos, or the report is a cover presentation whose photo grid
                ' has rows.
                If HoldReportType = eReportType.eIndividualWithPhotos Or myReportCriteria.reportType = eReportType.eCoverPresentation And grdPhotos.RowCount <> 0 Then
                    DeterminePreviousTab = eReportTabs.ePhotos
                End If

        End Select
    End Function
#End Region

    ''' <summary>
    ''' Saves the shown tab before stepping back, as Next does, so its choices are kept when the
    ''' user returns to it. List mode and rule mode differ only in which function picks the tab.
    ''' </summary>
    Private Sub cmdPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        Dim strPreviousTab As Integer
        If Len(myReportCriteria.TabSet) > 0 Then
            SaveTab(uiTabReportControl.SelectedTab.Index)
            strPreviousTab = DeterminePreviousTabFromSet(uiTabReportControl.SelectedTab.Index)
            SetTab(strPreviousTab)
            LoadTab(strPreviousTab)

        Else
            SaveTab(uiTabReportControl.SelectedTab.Index)
            strPreviousTab = DeterminePreviousTab(uiTabReportControl.SelectedTab.Index)
            SetTab(strPreviousTab)
            LoadTab(strPreviousTab)

        End If
    End Sub

    ''' <summary>
    ''' A tab the wizard moves to (SetTab) shows the criteria stored for it.
    ''' </summary>
    Private Sub uiTabReportControl_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles uiTabReportControl.SelectedTabChanged
        If Not FirstLoad Then LoadTab(uiTabReportControl.SelectedIndex)
    End Sub

    ''' <summary>
    ''' The long or short format the user chooses is the report's type (as SaveTab stores it on
    ''' leaving the tab), also for a Finish on this tab.
    ''' </summary>
    Private Sub rdbLongReport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbLongReport.CheckedChanged
        ' Skipped while FirstLoad is set, so changes made while the form is being set up do not
        ' touch myReportCriteria.
        If FirstLoad Then Exit Sub
        myReportCriteria.reportType = IIf(rdbLongReport.Checked, eReportType.eLong, eReportType.eShort)
    End Sub

    ''' <summary>
    ''' Finish runs the report from any step: the step shown is saved first, as Next would save it.
    ''' </summary>
    Private Sub cmdFinish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        SaveTab(uiTabReportControl.SelectedTab.Index)
        FinishReport()
    End Sub

    ''' <summary>
    ''' Moves the progress bar one step a second while a report is made; past its end it starts
    ''' again, as the length of the run is not known.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' For example, with Maximum 10 the value runs 1 to 10, then 0, then 1 again, and never
        ' leaves the bar's range.
        ProgressBarValue = (ProgressBarValue + 1) Mod (progressBar.Maximum + 1)
        progressBar.Value = ProgressBarValue
    End Sub

    Private Sub StartProgressBar()
        ' The counter is reset along with the bar, so the first tick shows 1 instead of continuing
        ' from an earlier run.
        ProgressBarValue = 0
        progressBar.Value = 0
        progressBar.Visible = True
        Timer1.Enabled = True
    End Sub

    Private Sub EndProgressBar()
        ' The timer is stopped before the bar is cleared, so no further tick changes the bar
        ' afterwards.
        Timer1.Enabled = False
        progressBar.Value = 0
        progressBar.Visible = False
    End Sub

    ''' <summary>
    ''' The report viewer stops the bar while it waits on the user (a file or name dialog).
    ''' </summary>
    Public Sub PauseProgressBar()
        Timer1.Enabled = False
    End Sub

    Public Sub ResumeProgressBar()
        ' Ticking resumes from the value left at the pause, because ProgressBarValue is not reset.
        Timer1.Enabled = True
    End Sub

#Region "Check all / uncheck all"
    ''' <summary>
    ''' Each button in this region sets or clears the Include? column on every row of one grid, the
    ''' same column the user can tick by hand.
    ''' </summary>
    Private Sub cmdCheckAllType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheckAllType.Click
        GridEx.CheckAllInGridex(grdTypes, "Include?")
    End Sub
    Private Sub cmdUncheckAllType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUncheckAllType.Click
        GridEx.UnCheckAllInGridex(grdTypes, "Include?")
    End Sub
    Private Sub cmdCheckAllHouseTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheckAllHouseTypes.Click
        GridEx.CheckAllInGridex(grdHouseTypes, "Include?")
    End Sub
    Private Sub cmdUncheckAllHouseTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUncheckAllHouseTypes.Click
        GridEx.UnCheckAllInGridex(grdHouseTypes, "Include?")
    End Sub
    Private Sub cmdCheckAllStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheckAllStatus.Click
        GridEx.CheckAllInGridex(grdStatus, "Include?")
    End Sub
    Private Sub cmdUncheckAllStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUncheckAllStatus.Click
        GridEx.UnCheckAllInGridex(grdStatus, "Include?")
    End Sub
    Private Sub cmdCheckAllStatusChangedTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheckAllStatusChangedTo.Click
        GridEx.CheckAllInGridex(grdstatusChangedTo, "Include?")
    End Sub
    Private Sub cmdUncheckAllStatusChangedTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUncheckAllStatusChangedTo.Click
        GridEx.UnCheckAllInGridex(grdstatusChangedTo, "Include?")
    End Sub
    Private Sub cmdCheckAllSalespeople_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheckAllSalespeople.Click
        GridEx.CheckAllInGridex(grdSalespeople, "Include?")
    End Sub
    Private Sub cmdUncheckAllSalespeople_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUncheckAllSalespeople.Click
        GridEx.UnCheckAllInGridex(grdSalespeople, "Include?")
    End Sub
    Private Sub cmdCheckAllMainContact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheckAllMainContact.Click
        GridEx.CheckAllInGridex(grdMainContact, "Include?")
    End Sub
    Private Sub cmdUnCheckAllMainContact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUnCheckAllMainContact.Click
        GridEx.UnCheckAllInGridex(grdMainContact, "Include?")
    End Sub
    Private Sub cmdCheckAllBanks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheckAllBanks.Click
        GridEx.CheckAllInGridex(grdBanks, "Include?")
    End Sub
    Private Sub cmdUnCheckAllBanks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUnCheckAllBanks.Click
        GridEx.UnCheckAllInGridex(grdBanks, "Include?")
    End Sub
    Private Sub cmdCheckAllSates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheckAllSates.Click
        GridEx.CheckAllInGridex(grdStates, "Include?")
    End Sub
    Private Sub cmdUnCheckAllSates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUnCheckAllSates.Click
        GridEx.UnCheckAllInGridex(grdStates, "Include?")
    End Sub
    Private Sub cmdCheckAllUsers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheckAllUsers.Click
        GridEx.CheckAllInGridex(grdUsers, "Include?")
    End Sub
    Private Sub cmdUncheckAllUsers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUncheckAllUsers.Click
        GridEx.UnCheckAllInGridex(grdUsers, "Include?")
    End Sub
    Private Sub cmdUncheckAllPhotos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUncheckAllPhotos.Click
        GridEx.UnCheckAllInGridex(grdPhotos, "Include?")
    End Sub
#End Region

    ''' <summary>
    ''' The statuses offered follow the transaction types checked. The designer checks all three
    ''' before the criteria exist, so nothing reloads until the wizard has opened.
    ''' </summary>
    Private Sub chkDealType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBrokerage.CheckedChanged, chkFinancing.CheckedChanged, chkLeasing.CheckedChanged
        If FirstLoad Then Exit Sub
        ' All three boxes are copied each time, whichever one raised the event, so the criteria
        ' match the screen before LoadDealStatus reads them.
        myReportCriteria.brokerageSelected = chkBrokerage.Checked
        myReportCriteria.financingSelected = chkFinancing.Checked
        myReportCriteria.leasingSelected = chkLeasing.Checked
        LoadDealStatus()
    End Sub

    ''' <summary>
    ''' The user list counts only for someone else's contacts (SaveTab reads it only then), so it
    ''' and its buttons can be used only with that option.
    ''' </summary>
    Private Sub optContacts_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAllContacts.CheckedChanged, optMyContacts.CheckedChanged, optOthersContacts.CheckedChanged
        grdUsers.Enabled = optOthersContacts.Checked
        cmdCheckAllUsers.Enabled = optOthersContacts.Checked
        cmdUncheckAllUsers.Enabled = optOthersContacts.Checked
    End Sub

#Region "Saved report criteria"
    ''' <summary>
    ''' Load and Delete work on the saved criteria chosen in the list, so they are usable only
    ''' while one is chosen.
    ''' </summary>
    Private Sub cmbReportCriteria_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbReportCriteria.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is chosen.
        cmdLoadMacro.Enabled = cmbReportCriteria.SelectedIndex >= 0
        cmdDeleteMacro.Enabled = cmbReportCriteria.SelectedIndex >= 0
    End Sub

    ''' <summary>
    ''' Runs the report with the chosen saved criteria; their name is kept, so finishing updates
    ''' that saved record.
    ''' </summary>
    Private Sub cmdLoadMacro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLoadMacro.Click
        objReport = New SRBusinessLogic.SRBLReports
        ' The chosen item's value goes through Val. Appending "" turns Nothing into an empty
        ' string, so a missing value gives 0, and "42" gives 42. The loaded criteria replace
        ' myReportCriteria, and FinishReport runs at once without going through the tabs.
        myReportCriteria = objReport.GetReportCriteria(CInt(Val(ComboBox.GetComboSelectionValue(cmbReportCriteria) & "")))
        txtReportCriteria.Text = myReportCriteria.ReportCriteriaName
        FinishReport()
    End Sub

    Private Sub cmdDeleteMacro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeleteMacro.Click
        ' The delete goes ahead only on a Yes answer; afterwards PopulateReportCriteria rebuilds
        ' the list.
        If [Global].MsgBoxes.Delete() <> MsgBoxResult.Yes Then Exit Sub
        objReport = New SRBusinessLogic.SRBLReports
        objReport.DeleteReportCriteria(CLng(Val(ComboBox.GetComboSelectionValue(cmbReportCriteria) & "")))
        PopulateReportCriteria()
    End Sub
#End Region

End Class
