' Moves the report wizard's choices between its tab controls and the shared myReportCriteria
' object, one tab at a time. SaveTab reads a tab's controls into the criteria, and LoadTab writes
' the stored values back into the same controls. Grid choices are kept as comma-separated code
' lists. When every row or no row is ticked, the list is replaced by "ALLSELECTED". Some tabs
' depend on values saved from earlier tabs, such as reportMode, isResidential and the deal-type
' boxes, so the wizard's tab order decides what a later tab sees.
Imports FenriLio
Imports ZallaLix
Imports SRBusinessLogic
Imports TalneVio.Global.Functions
Imports Microsoft.Office.Interop
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource


Partial Public Class frmReportWizard
    Inherits SRCustomControls.SRForm


#Region "Var declarations"
#End Region

#Region "Private Methods"


    ''' <summary>
    ''' Copies the controls of the tab named by TabNum into myReportCriteria. Only the fields that
    ''' belong to that tab are touched, and tabs with no branch leave the criteria as they are.
    ''' </summary>
    Private Function SaveTab(ByVal TabNum As clsReportCriteria.eReportTabs)
        Select Case TabNum
            Case clsReportCriteria.eReportTabs.epropReportTypeComRes
                ' The commissions option is only read in commissions mode. In other modes
                ' withCommissions keeps whatever value it already had.
                If myReportCriteria.reportMode = clsReportCriteria.eReportMode.eCommissions Then
                    If optWithCommissions.Checked = True Then : myReportCriteria.withCommissions = True
                    Else : myReportCriteria.withCommissions = False
                    End If
                End If
                If myReportCriteria.withCommissions = True Then

                End If
                ' Residential is the opposite of the property-list button.
                ' RefreshResidentialCommercial runs only when the kind differs from
                ' previousrescomtype, where 1 stands for residential and 2 for commercial, so
                ' revisiting the tab without a change does not refill the type lists.
                If framePropertyType.Visible = True Then
                    If rdbPropertyListReport.Checked = True Then : myReportCriteria.isResidential = False
                    Else : myReportCriteria.isResidential = True
                    End If
                    ' The property types offered are those of the kind chosen.
                    If previousrescomtype <> IIf(myReportCriteria.isResidential, 1, 2) Then RefreshResidentialCommercial(myReportCriteria.isResidential)
                End If
            Case clsReportCriteria.eReportTabs.eTypeShortLong
                If rdbLongReport.Checked = True Then : myReportCriteria.reportType = clsReportCriteria.eReportType.eLong
                ElseIf rdbShortReport.Checked = True Then
                    myReportCriteria.reportType = clsReportCriteria.eReportType.eShort
                    ' In commissions mode a short report swaps the frames, showing the commissions
                    ' frame and hiding the property-type frame. That frame's Visible flag is what
                    ' the first tab tests on its next save and load.
                    If myReportCriteria.reportMode = clsReportCriteria.eReportMode.eCommissions Then
                        Me.frameCommissions.Visible = True : Me.framePropertyType.Visible = False
                    End If
                End If
                ' The deal-type flags and their code list are rebuilt only in inventory and
                ' commissions modes. In other modes the earlier values stay.
                If myReportCriteria.reportMode = clsReportCriteria.eReportMode.eInventory Or _
                myReportCriteria.reportMode = clsReportCriteria.eReportMode.eCommissions Then
                    If Me.chkBrokerage.Checked = True Then : myReportCriteria.brokerageSelected = True
                    Else : myReportCriteria.brokerageSelected = False
                    End If
                    If Me.chkFinancing.Checked = True Then : myReportCriteria.financingSelected = True
                    Else : myReportCriteria.financingSelected = False
                    End If
                    If Me.chkLeasing.Checked = True Then : myReportCriteria.leasingSelected = True
                    Else : myReportCriteria.leasingSelected = False
                    End If
                    ' selectedDealTypes is built in a fixed order: financing as 1, brokerage as 2,
                    ' leasing as 3, joined by commas. For example, financing and leasing ticked
                    ' gives "1,3", brokerage alone gives "2", and nothing ticked gives an empty
                    ' string.
                    If myReportCriteria.financingSelected = True Then : myReportCriteria.selectedDealTypes = CStr(1)
                    Else : myReportCriteria.selectedDealTypes = ""
                    End If
                    If myReportCriteria.brokerageSelected = True Then
                        If Len(myReportCriteria.selectedDealTypes) > 0 Then : myReportCriteria.selectedDealTypes &= "," & 2
                        Else : myReportCriteria.selectedDealTypes = CStr(2)
                        End If
                    End If
                    If myReportCriteria.leasingSelected = True Then
                        If Len(myReportCriteria.selectedDealTypes) > 0 Then : myReportCriteria.selectedDealTypes &= "," & 3
                        Else : myReportCriteria.selectedDealTypes = CStr(3)
                        End If
                    End If
                    ' The salesperson summary overrides the choices above, forcing a long report
                    ' and brokerage only ("2"). The financing and leasing flags are left as the
                    ' boxes set them, even though their codes are dropped.
                    If myReportCriteria.ReportName = clsReportCriteria.eReportNames.eSalespersonSummary Then : myReportCriteria.reportType = clsReportCriteria.eReportType.eLong
                        myReportCriteria.selectedDealTypes = CStr(2) : myReportCriteria.brokerageSelected = True
                    End If
                    ' LoadPropertyStatus runs after the deal types are settled, because it comes
                    ' after every change made above.
                    Call LoadPropertyStatus()
                End If

            Case clsReportCriteria.eReportTabs.eCriteriaPropType
                ' Treating all-ticked and none-ticked alike means an empty selection never filters
                ' the report down to nothing.
                If (GridEx.AreAllCheckedInGridex(grdTypes, "Include?")) Or (GridEx.AreAllUnCheckedInGridex(grdTypes, "Include?")) Then
                    myReportCriteria.selectedTypes = "ALLSELECTED"
                Else : myReportCriteria.selectedTypes = GridEx.GetGridExSelectedItemString(grdTypes, "HiddenUC", "Include?")
                End If

                ' House types are saved only for residential inventory reports or for any
                ' commissions report. Otherwise selectedPropHouseTypes keeps its earlier value.
                If (myReportCriteria.reportMode = clsReportCriteria.eReportMode.eInventory And _
myReportCriteria.isResidential = True) Or (myReportCriteria.reportMode = clsReportCriteria.eReportMode.eCommissions) Then
                    If (GridEx.AreAllCheckedInGridex(grdHouseTypes, "Include?")) Or (GridEx.AreAllUnCheckedInGridex(grdHouseTypes, "Include?")) Then
                        myReportCriteria.selectedPropHouseTypes = "ALLSELECTED"
                    Else : myReportCriteria.selectedPropHouseTypes = GridEx.GetGridExSelectedItemString(grdHouseTypes, "HiddenUC", "Include?")
                    End If
                End If
            Case clsReportCriteria.eReportTabs.eCityState
                ' The cities box is stored as typed, and an empty box means every city. States are
                ' keyed by Statecode rather than HiddenUC.
                If Len(txtCities.Text) > 0 Then : myReportCriteria.selectedCities = txtCities.Text
                Else : myReportCriteria.selectedCities = "ALLSELECTED"
                End If
                If (GridEx.AreAllCheckedInGridex(grdStates, "Include?")) Or (GridEx.AreAllUnCheckedInGridex(grdStates, "Include?")) Then
                    myReportCriteria.selectedStates = "ALLSELECTED"
                Else : myReportCriteria.selectedStates = GridEx.GetGridExSelectedItemString(grdStates, "Statecode", "Include?")
                End If
            Case clsReportCriteria.eReportTabs.eSalespeople
                Dim objTeams As New SRBusinessLogic.SRBLTeams
                Dim teamMembers As New DataTable
                Dim i As Integer
                Dim commanSeparatedTeamString As String
                ' Collects the unique codes of the members of team 1 into one comma list with a
                ' leading comma. For example, codes A and B give ",A,B", ready to be appended to
                ' another list. With no rows the string stays Nothing, and appending it adds
                ' nothing.
                teamMembers = objTeams.GetTeamMembers(1)


                If teamMembers.Rows.Count > 0 Then

                    For i = 0 To teamMembers.Rows.Count - 1
                        If i = 0 Then
                            commanSeparatedTeamString = User.GetCurrentUserUniqueCode(CType(teamMembers.Rows(i)("UserID"), String))

                        Else
                            commanSeparatedTeamString = commanSeparatedTeamString & "," & User.GetCurrentUserUniqueCode(CType(teamMembers.Rows(i)("UserID"), String))

                        End If

                    Next
                    commanSeparatedTeamString = "," & commanSeparatedTeamString
                End If
                ' Only when every salesperson is ticked are the team codes appended, and
                ' AllSalespeopleSelected is set. A partial selection holds just the ticked rows.
                If GridEx.AreAllCheckedInGridex(grdSalespeople, "Include?") = True Then
                    myReportCriteria.selectedSalespeople = GridEx.GetCommaSeparatedStringFromGridex(grdSalespeople, "HiddenABookUC", False, "", ",")
                    'version 1.0.1.2 start change
                    myReportCriteria.selectedSalespeople = myReportCriteria.selectedSalespeople & commanSeparatedTeamString
                    'version 1.0.1.2 end change
                    myReportCriteria.AllSalespeopleSelected = True
                Else
                    myReportCriteria.selectedSalespeople = GridEx.GetGridExSelectedItemString(grdSalespeople, "HiddenABookUC", "Include?")
                    myReportCriteria.AllSalespeopleSelected = False
                End If
                'version 1.0.1.2 start change
                If myReportCriteria.selectedSalespeople = "" Then
                    myReportCriteria.selectedSalespeople = GridEx.GetCommaSeparatedStringFromGridex(grdSalespeople, "HiddenABookUC", False, "", ",")
                    myReportCriteria.selectedSalespeople = myReportCriteria.selectedSalespeople & commanSeparatedTeamString
                    myReportCriteria.AllSalespeopleSelected = True
                End If
                'version 1.0.1.2 end change

                myReportCriteria.SalespeopleVsCommissionSplitters = IIf(optSalespeopleOnDeal.Checked = True, 1, _
                                        IIf(optSalespeopleInDealCommis.Checked = True, 2, _
                                        IIf(optSalespeopleBoth.Checked = True, 3, 0)))
                myReportCriteria.separateSheets = Me.chkSeparateSheets.Checked
            Case clsReportCriteria.eReportTabs.eTransStatus
                If (GridEx.AreAllCheckedInGridex(grdStatus, "Include?")) Or (GridEx.AreAllUnCheckedInGridex(grdStatus, "Include?")) Then
                    myReportCriteria.selectedStatus = "ALLSELECTED"
                Else : myReportCriteria.selectedStatus = GridEx.GetGridExSelectedItemString(grdStatus, "HiddenUC", "Include?")
                End If
                ' The From date is kept as the picker value's string. The To date is cut to its
                ' short date and given " 11:59:59 PM", so a range ending on day D takes in all of
                ' D.
                myReportCriteria.CurrentStatusChangedFromDate = CType(cmbCurrentStatusChangedDateFrom.Value, String)
                Dim CurrentStatusChangedToDate As String = CStr(FormatDateTime(cmbCurrentStatusChangedDateTo.Value, vbShortDate))
                myReportCriteria.CurrentStatusChangedToDate = CStr(CurrentStatusChangedToDate & " 11:59:59 PM")
                ' The status-changed-to grid follows the same all-or-none rule as the current
                ' status grid above.
                If (GridEx.AreAllCheckedInGridex(grdstatusChangedTo, "Include?")) Or (GridEx.AreAllUnCheckedInGridex(grdstatusChangedTo, "Include?")) Then
                    myReportCriteria.selectedStatusChangedTo = "ALLSELECTED"
                Else : myReportCriteria.selectedStatusChangedTo = GridEx.GetGridExSelectedItemString(grdstatusChangedTo, "HiddenUC", "Include?")
                End If
                myReportCriteria.StatusChangedFromDate = CType(cmbStatusChangedDateFrom.Value, String)
                Dim statusChangedToDate As String = CStr(FormatDateTime(cmbStatusChangedDateTo.Value, vbShortDate))
                myReportCriteria.StatusChangedToDate = CStr(statusChangedToDate & " 11:59:59 PM")
            Case clsReportCriteria.eReportTabs.eMainContact
                If (GridEx.AreAllCheckedInGridex(grdMainContact, "Include?")) Or (GridEx.AreAllUnCheckedInGridex(grdMainContact, "Include?")) Then
                    myReportCriteria.selectedMainContact = "ALLSELECTED"
                Else : myReportCriteria.selectedMainContact = GridEx.GetGridExSelectedItemString(grdMainContact, "HiddenUC", "Include?")
                End If
            Case clsReportCriteria.eReportTabs.eBanks
                If (GridEx.AreAllCheckedInGridex(grdBanks, "Include?")) Or (GridEx.AreAllUnCheckedInGridex(grdBanks, "Include?")) Then
                    myReportCriteria.selectedBanks = "ALLSELECTED"
                Else : myReportCriteria.selectedBanks = GridEx.GetGridExSelectedItemString(grdBanks, "HiddenUC", "Include?")
                End If
                ' Expected closing dates exist only above software level 2. When the box is
                ' unticked, only the flag is cleared, and the stored From and To dates remain.
                If clsSYSATRAGlobal.SoftwareLevel > 2 Then
                    If ckExpectedClosingDate.Checked = True Then
                        myReportCriteria.ExpectedClosingDateSelected = True
                        myReportCriteria.ExpectedClosingDateFrom = CType(cmbExpectedClosingDateFrom.Value, String)
                        myReportCriteria.ExpectedClosingDateTo = CType(cmbExpectedClosingDateTo.Value, String)
                    Else
                        myReportCriteria.ExpectedClosingDateSelected = False
                    End If
                End If
            Case clsReportCriteria.eReportTabs.ePhotos
                ' Photos have no "ALLSELECTED" case, so the stored list is exactly the ticked rows
                ' and is empty when none are ticked.
                myReportCriteria.selectedPhotos = GridEx.GetGridExSelectedItemString(Me.grdPhotos, "HiddenUC", "Include?")
            Case clsReportCriteria.eReportTabs.eSorting
                ' Sorting is saved only when at least one deal-type box on the report-type tab is
                ' ticked. Otherwise SortBy keeps its earlier value.
                If Me.chkBrokerage.Checked <> False Or Me.chkFinancing.Checked <> False Or Me.chkLeasing.Checked <> False Then
                    Dim strSortByText1, strSortByValue1, strAddendedSortByText1, strSortByValue2, strAddendedSortByText2, strSortByValue3 As String
                    Dim strAddendedSortByText3, strAscDesc As String
                    ' Each filled sort combo adds "value ASC" or "value DESC", and the keys are
                    ' joined by commas in the order 1, 2, 3. For example, sort 1 X ascending, sort
                    ' 2 empty and sort 3 Y descending give "X ASC,Y DESC". Empty combos are
                    ' skipped, and Len of an unset string is 0.
                    If Me.cmbSort1.Text <> "" Then
                        strSortByValue1 = ComboBox.GetComboSelectionValue(Me.cmbSort1)
                        strSortByText1 = strSortByValue1
                        If Me.optAsc1.Checked = True Then : strAscDesc = "ASC"
                        Else : strAscDesc = "DESC"
                        End If
                        ' With separate sheets the first key is stored without a direction, and
                        ' separateSheets is set again here. Keys 2 and 3 always carry ASC or DESC.
                        If Me.chkSeparateSheets.Checked = True Then
                            myReportCriteria.separateSheets = True
                            strAddendedSortByText1 = strSortByText1
                        Else
                            strAddendedSortByText1 = strSortByText1 & " " & strAscDesc
                        End If
                        myReportCriteria.SortBy = strAddendedSortByText1
                    End If
                    If Me.cmbSort2.Text <> "" Then
                        strSortByValue2 = ComboBox.GetComboSelectionValue(Me.cmbSort2)
                        strAddendedSortByText2 = strSortByValue2
                        If Me.optAsc2.Checked = True Then : strAscDesc = "ASC"
                        Else : strAscDesc = "DESC"
                        End If
                        strAddendedSortByText2 = strAddendedSortByText2 & " " & strAscDesc
                        ' SortBy is first set to this key alone and then prefixed with key 1 if it
                        ' exists. If sort 1 is empty, SortBy holds just this key.
                        myReportCriteria.SortBy = strAddendedSortByText2
                        If Len(strAddendedSortByText1) > 0 Then myReportCriteria.SortBy = strAddendedSortByText1 & "," & myReportCriteria.SortBy
                    End If
                    If Me.cmbSort3.Text <> "" Then
                        strSortByValue3 = ComboBox.GetComboSelectionValue(Me.cmbSort3)
                        strAddendedSortByText3 = strSortByValue3
                        If Me.optAsc3.Checked = True Then : strAscDesc = "ASC"
                        Else : strAscDesc = "DESC"
                        End If
                        strAddendedSortByText3 = strAddendedSortByText3 & " " & strAscDesc
                        ' Key 3 is prefixed with key 2 and then key 1, which rebuilds the full
                        ' ordered list rather than appending to SortBy.
                        myReportCriteria.SortBy = strAddendedSortByText3
                        If Len(strAddendedSortByText2) > 0 Then myReportCriteria.SortBy = strAddendedSortByText2 & "," & myReportCriteria.SortBy
                        If Len(strAddendedSortByText1) > 0 Then myReportCriteria.SortBy = strAddendedSortByText1 & "," & myReportCriteria.SortBy
                    End If
                End If
            Case clsReportCriteria.eReportTabs.eContactGrouping
                ' When none of the three options is ticked, ContactGroupToPrint keeps its earlier
                ' value.
                If optAllContacts.Checked = True Then : myReportCriteria.ContactGroupToPrint = 1
                ElseIf optMyContacts.Checked = True Then : myReportCriteria.ContactGroupToPrint = 2
                ElseIf optOthersContacts.Checked = True Then : myReportCriteria.ContactGroupToPrint = 3
                End If
                ' For others' contacts, the ticked users are stored, and all users are stored when
                ' every row or no row is ticked. Unlike the other grids, the actual codes are
                ' listed instead of "ALLSELECTED".
                If Me.optOthersContacts.Checked = True Then
                    If (GridEx.AreAllCheckedInGridex(Me.grdUsers, "Include?")) Then
                        myReportCriteria.SelectedUsers = GridEx.GetCommaSeparatedStringFromGridex(Me.grdUsers, "HiddenUC", False, "", ",")
                    Else : myReportCriteria.SelectedUsers = GridEx.GetGridExSelectedItemString(Me.grdUsers, "HiddenUC", "Include?")
                    End If
                    If myReportCriteria.SelectedUsers = "" Then : myReportCriteria.SelectedUsers = GridEx.GetCommaSeparatedStringFromGridex(Me.grdUsers, "HiddenUC", False, "", ",")
                    End If
                Else
                    ' For all contacts and for my contacts, the user list comes from the
                    ' supervisors-and-assistants data for the current user, not from the grid.
                    myReportCriteria.SelectedUsers = User.GetIdsForAllContactsLists(ZallaLix.clsSYSATRAGlobal.dsSupervisorsAndAssistants, FenriLio.PublicVariables.CurrentUserID)
                End If
            ' The print tab and any other tab store nothing.
            Case clsReportCriteria.eReportTabs.ePrint
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Shows one wizard tab's part of myReportCriteria in its controls, as SaveTab stored it, when
    ''' the wizard arrives on the tab. The grids are rechecked from the stored code lists, so checks
    ''' survive the lists being refilled (the statuses after the transaction types change) and
    ''' saved criteria appear again; "ALLSELECTED" matches no row and leaves them unchecked, which
    ''' SaveTab reads back as all. Values never stored keep the controls as they are.
    ''' </summary>
    Private Function LoadTab(ByVal TabNum As clsReportCriteria.eReportTabs)
        Select Case TabNum
            Case clsReportCriteria.eReportTabs.epropReportTypeComRes
                ' The commissions options are set only in commissions mode, matching the mode test
                ' SaveTab uses.
                If myReportCriteria.reportMode = clsReportCriteria.eReportMode.eCommissions Then
                    If myReportCriteria.withCommissions = True Then : optWithCommissions.Checked = True
                    Else : optWithoutCommissions.Checked = True
                    End If
                End If
                ' The residential choice is shown only while the property-type frame is visible. A
                ' short commissions report hides that frame when it is saved.
                If framePropertyType.Visible = True Then
                    If myReportCriteria.isResidential = True Then : rdbPropResidReport.Checked = True
                    Else : rdbPropertyListReport.Checked = True
                    End If
                End If
            Case clsReportCriteria.eReportTabs.eTypeShortLong
                If myReportCriteria.reportType = clsReportCriteria.eReportType.eLong Then : rdbLongReport.Checked = True
                ElseIf myReportCriteria.reportType = clsReportCriteria.eReportType.eShort Then : rdbShortReport.Checked = True
                End If
            Case clsReportCriteria.eReportTabs.eCriteriaPropType
                GridEx.RecheckValuesInGridex(grdTypes, "Include?", myReportCriteria.selectedTypes, "HiddenUC")
                ' The house-type grid is rechecked only while it is visible, because SaveTab fills
                ' selectedPropHouseTypes only for residential inventory or commissions reports.
                If grdHouseTypes.Visible = True Then
                    GridEx.RecheckValuesInGridex(grdHouseTypes, "Include?", myReportCriteria.selectedPropHouseTypes, "HiddenUC")
                End If
            Case clsReportCriteria.eReportTabs.eCityState
                ' "ALLSELECTED" is shown as an empty box, which SaveTab turns back into
                ' "ALLSELECTED".
                If myReportCriteria.selectedCities <> "ALLSELECTED" Then : txtCities.Text = myReportCriteria.selectedCities
                Else : txtCities.Text = ""
                End If
                ' States are matched on Statecode, the same column SaveTab reads.
                GridEx.RecheckValuesInGridex(grdStates, "Include?", myReportCriteria.selectedStates, "Statecode")
            Case clsReportCriteria.eReportTabs.eSalespeople
                GridEx.RecheckValuesInGridex(grdSalespeople, "Include?", myReportCriteria.selectedSalespeople, "HiddenABookUC")
                ' 1 = on the deal, 2 = in the deal's commissions, 3 = both; 0 was never saved.
                If myReportCriteria.SalespeopleVsCommissionSplitters = 1 Then : optSalespeopleOnDeal.Checked = True
                ElseIf myReportCriteria.SalespeopleVsCommissionSplitters = 2 Then : optSalespeopleInDealCommis.Checked = True
                ElseIf myReportCriteria.SalespeopleVsCommissionSplitters = 3 Then : optSalespeopleBoth.Checked = True
                End If
                ' separateSheets may also have been set by the sorting tab, so the box reflects
                ' whichever tab saved it last.
                Me.chkSeparateSheets.Checked = myReportCriteria.separateSheets
            Case clsReportCriteria.eReportTabs.eTransStatus
                GridEx.RecheckValuesInGridex(grdStatus, "Include?", myReportCriteria.selectedStatus, "HiddenUC")
                GridEx.RecheckValuesInGridex(grdstatusChangedTo, "Include?", myReportCriteria.selectedStatusChangedTo, "HiddenUC")
                ' IsDate skips values that were never saved or do not parse, and the picker keeps
                ' its date in that case. A saved To date still carries " 11:59:59 PM", so CDate
                ' gives the picker that time of day.
                If IsDate(myReportCriteria.CurrentStatusChangedFromDate) Then cmbCurrentStatusChangedDateFrom.Value = CDate(myReportCriteria.CurrentStatusChangedFromDate)
                If IsDate(myReportCriteria.CurrentStatusChangedToDate) Then cmbCurrentStatusChangedDateTo.Value = CDate(myReportCriteria.CurrentStatusChangedToDate)
                If IsDate(myReportCriteria.StatusChangedFromDate) Then cmbStatusChangedDateFrom.Value = CDate(myReportCriteria.StatusChangedFromDate)
                If IsDate(myReportCriteria.StatusChangedToDate) Then cmbStatusChangedDateTo.Value = CDate(myReportCriteria.StatusChangedToDate)
            Case clsReportCriteria.eReportTabs.eMainContact
                GridEx.RecheckValuesInGridex(grdMainContact, "Include?", myReportCriteria.selectedMainContact, "HiddenUC")
            Case clsReportCriteria.eReportTabs.eBanks
                GridEx.RecheckValuesInGridex(grdBanks, "Include?", myReportCriteria.selectedBanks, "HiddenUC")
                ' The same software-level test as in SaveTab, so below level 3 these controls are
                ' never filled from the criteria.
                If clsSYSATRAGlobal.SoftwareLevel > 2 Then
                    ckExpectedClosingDate.Checked = myReportCriteria.ExpectedClosingDateSelected
                    If IsDate(myReportCriteria.ExpectedClosingDateFrom) Then cmbExpectedClosingDateFrom.Value = CDate(myReportCriteria.ExpectedClosingDateFrom)
                    If IsDate(myReportCriteria.ExpectedClosingDateTo) Then cmbExpectedClosingDateTo.Value = CDate(myReportCriteria.ExpectedClosingDateTo)
                End If
            Case clsReportCriteria.eReportTabs.ePhotos
                ' The photo list has no "ALLSELECTED" case, so the rows ticked here are exactly
                ' those saved.
                GridEx.RecheckValuesInGridex(Me.grdPhotos, "Include?", myReportCriteria.selectedPhotos, "HiddenUC")
            Case clsReportCriteria.eReportTabs.eContactGrouping
                ' 1 = all, 2 = mine, 3 = others, as SaveTab numbers them.
                If Val(myReportCriteria.ContactGroupToPrint & "") = 1 Then : optAllContacts.Checked = True
                ElseIf Val(myReportCriteria.ContactGroupToPrint & "") = 2 Then : optMyContacts.Checked = True
                ElseIf Val(myReportCriteria.ContactGroupToPrint & "") = 3 Then : optOthersContacts.Checked = True
                    ' The users grid is rechecked only for the others' contacts option. For the
                    ' other options SelectedUsers came from the contact lists, not from this grid.
                    GridEx.RecheckValuesInGridex(Me.grdUsers, "Include?", myReportCriteria.SelectedUsers, "HiddenUC")
                End If
            ' Tabs with no branch, such as the print tab, show nothing from the criteria.
            Case Else
        End Select
    End Function


#End Region

#Region "SRWindows Designer Generated Code"

#End Region


End Class
