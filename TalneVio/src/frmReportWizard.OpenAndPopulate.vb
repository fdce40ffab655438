#Region " Using Statements "
Option Explicit On

Imports ZallaLix
Imports ZallaLix.Global
Imports ZallaLix.clsSYSATRAGlobal
Imports FenriLio.PublicVariables
Imports FenriLio.Enums
Imports FenriLio.Constants
Imports ZallaLix.clsReportCriteria
Imports TalneVio.Global
#End Region

Partial Public Class frmReportWizard
  Inherits SRCustomControls.SRForm

#Region " Declarations "

  'Deal Utility Tab Code

#End Region

#Region " Business Methods "

  ''' <summary>
  ''' This builds the wizard, sets criteria defaults, fills the lists for the report mode, picks the
  ''' first step and shows the form as a dialog. FirstLoad stays True for the whole setup.
  ''' </summary>
  Public Shared Sub OpenForIndividualReport(ByVal locreportcriteria As clsReportCriteria, Optional ByVal UserIsASalesperson As Boolean = False)
    Try
      Dim frm As New frmReportWizard

      frm.FirstLoad = True
      frm.Text = "Report Wizard"
      frm.myReportCriteria = New clsReportCriteria
      ' The form keeps the caller's criteria object rather than a copy, so every later write lands
      ' on the caller's object. That covers reportType, selectedDealTypes, brokerageSelected and
      ' ContactGroupToPrint.
      frm.myReportCriteria = locreportcriteria
      frm.UserIsSalesperson = UserIsASalesperson
      ' Both Hold values are captured before stored criteria are loaded and before the type is
      ' defaulted. The start-tab choice below reads HoldReportType, so it must be kept in step
      ' with reportType.
      frm.HoldReportType = CInt(frm.myReportCriteria.reportType)
      frm.HoldReportCriteriaStored = frm.myReportCriteria.ReportCriteriaStored

      'if we are loading stored report criteria from tblReportCriteria, load the criteria
      If frm.myReportCriteria.ReportCriteriaStored Then
        frm.PopulateReportCriteria()
      End If

      'for an individual report, the report type is the full residential, so we'll set it here to mimic the bulk transaction report we'll be using. 
      If frm.myReportCriteria.reportStyle = "Residential" And frm.HoldReportType = eReportType.eNotSet Then
        frm.HoldReportType = eReportType.eFullResidentialTransaction
        frm.myReportCriteria.reportType = eReportType.eFullResidentialTransaction
      ElseIf frm.HoldReportType = eReportType.eNotSet Then
        ' Any reportStyle other than "Residential", including an empty one, falls to the
        ' commercial default when no report type was set.
        frm.HoldReportType = eReportType.eFullCommercialTransaction
        frm.myReportCriteria.reportType = eReportType.eFullCommercialTransaction
      End If

      ' A non-empty TabSet takes precedence over photos and every mode check below. Len of a
      ' Nothing string is 0, so Nothing counts as empty. Each ElseIf is reached only when every
      ' earlier test failed.
      If Len(frm.myReportCriteria.TabSet) > 0 Then

        'we only want to see Brokerage for vacation rentals report
        If frm.myReportCriteria.ReportName = eReportNames.eAcquisitionPipeline Then
          ' The deal-type selection is replaced by the single value "2" and brokerage is flagged.
          ' Both are set before PopulateForm, which reads the selection flags when loading
          ' statuses.
          frm.myReportCriteria.selectedDealTypes = CStr(2)
          frm.myReportCriteria.brokerageSelected = True
          ' The bank controls are disabled before PopulateForm fills grdBanks. Nothing in this
          ' method enables them again.
          frm.cmdCheckAllBanks.Enabled = False
          frm.cmdUnCheckAllBanks.Enabled = False
          frm.grdBanks.Enabled = False
        End If

        'if we are repeating a report from the list of "prepare reports" we're going to jump to 
        'the first screen that hasn't been completed.

        frm.PopulateForm(True)
        ' TabSet is split on commas with no trimming. "3,5,7" gives "3", "5" and "7", while "3, 5"
        ' keeps the leading space in " 5". arrTabs is filled after PopulateForm and before the
        ' next-tab lookup.
        frm.arrTabs = Split(frm.myReportCriteria.TabSet, ",")
        frm.SetTab(frm.DetermineNextTabFromSet(CType(-1, eReportTabs)))

      ElseIf frm.myReportCriteria.WithPhotos = ePhotos.withPhotos Then

        ' if photos was checked in file - formatting, then check to see if photos exist.
        'If they don't, skip the photos tab
        'we then run the radio button and list of photos code because grdPhotos is never initialized if we skip the photo tab
        frm.PopulateForm(False)

        ' grdPhotos is filled only in property mode with photos requested. A count of zero skips
        ' the photos step and goes to tab 12.
        If frm.grdPhotos.RowCount <> 0 Then
          'photos for phone calls don't have mail merge data.  
          'so we skip the page with photos on it for phone calls
          'if there are no photos selected.
          frm.SetTab(eReportTabs.ePhotos)
        Else
          frm.SetTab(CType(12, eReportTabs))
        End If

      ElseIf frm.myReportCriteria.ReportMode = eReportMode.eUsualMode And frm.HoldReportType = eReportType.eTransactionReport Then

        ' if we are accessing a report that doesn't use any special formatting but needs a selection of deal types. 
        frm.PopulateForm(True)
        frm.SetTab(eReportTabs.epropReportTypeComRes)

      ElseIf frm.HoldReportType = eReportType.eTransactionReport Then

        ' if we are accessing a report that doesn't use any special formatting but needs a selection of deal types. 
        'usual mode = 1 and inserttrackingrecord = false
        frm.PopulateForm(False)
        frm.SetTab(eReportTabs.epropReportTypeComRes)

      Else

        'if we get to this point, we have a report that's a read to go report that is not a normal mode.
        'we come deep into the form so we don't have to use residential / commercial form
        frm.SetTab(CType(12, eReportTabs))

      End If

      ' This runs for every start path, including the last Else, which calls no PopulateForm, so
      ' its lists stay empty and the title stays "Report Wizard". The separate-sheets option
      ' replaces the long format only for transaction reports in transaction mode, excluding the
      ' two summary reports.
      If frm.myReportCriteria.ReportMode = eReportMode.eDeal And frm.HoldReportType = eReportType.eTransactionReport _
        And frm.myReportCriteria.ReportName <> eReportNames.eSalespersonSummary _
        And frm.myReportCriteria.ReportName <> eReportNames.eStatusSummary Then
        frm.chkSeparateSheets.Visible = True
        frm.rdbLongReport.Visible = False
      End If

      'don't show the previously created reports unless they exist
      If Not frm.myReportCriteria.ReportCriteriaStored Then
        ' The saved-criteria panel is shown only when stored criteria were passed in, which is the
        ' only case where cmbReportCriteria was filled.
        frm.lblReportCriteria.Visible = False
        frm.pnlReportCriteria.Visible = False
      Else
        frm.lblReportCriteria.Visible = True
        frm.pnlReportCriteria.Visible = True
      End If

      ' Tab headers are hidden, so the step changes only through SetTab.
      frm.uiTabReportControl.ShowTabs = False
      ' FirstLoad is cleared only after the start tab and all visibility settings are in place.
      frm.FirstLoad = False

      Call Functions.Display.CenterForm(frm)

      TalneVioApp.MainForm.DisplayDialogForm(frm)

    Catch ex As Exception
      ' Errors are passed to HandleError and not rethrown, so the caller gets no sign that the
      ' wizard failed to open.
      Call ErrorHandling.HandleError(ex, "", False, False)
    End Try 'exception handling

  End Sub

  ''' <summary>
  ''' The three special reports list only their own saved criteria by ReportId. All other reports
  ''' list by report mode and exclude those three. Single quotes in the user id are doubled for the
  ''' SQL literal, so ab'c becomes ab''c.
  ''' </summary>
  Private Sub PopulateReportCriteria()
    'This is used to populate the dropdown of previously run reports
    Dim Sql As String

    Select Case myReportCriteria.ReportName
      'the following reports are ones where the default report criteria in tblReportCriteria is not allowed
      'when a report is saved in tblReportCriteria, that ReportCriteriaName passes to the front end in 
      Case eReportNames.eSalespersonSummary, eReportNames.eAcquisitionPipeline, eReportNames.eStatusSummary
        Sql = "SELECT ReportCriteriaUC as Value, ReportCriteriaName as Display FROM tblReportCriteria " & _
        "WHERE ReportUserId_FK = '" & Replace(FenriLio.PublicVariables.CurrentUserID, "'", "''") & _
        "' AND ReportId = " & CStr(myReportCriteria.ReportName)
      Case Else
        Sql = "SELECT ReportCriteriaUC as Value, ReportCriteriaName as Display FROM tblReportCriteria " & _
        "WHERE ReportUserId_FK = '" & Replace(FenriLio.PublicVariables.CurrentUserID, "'", "''") & _
                  "' AND ReportMode = " & CInt(myReportCriteria.reportMode) & _
                  " AND ReportID NOT IN (" & eReportNames.eAcquisitionPipeline & "," & eReportNames.eSalespersonSummary & "," & eReportNames.eStatusSummary & ")"
    End Select

    ' The Value and Display aliases in the SQL are the columns handed to the combo.
    Call Functions.ComboBox.FillComboboxWithSql(cmbReportCriteria, Sql, True, False)
  End Sub

  ''' <summary>
  ''' The residential flag is used only by property mode and by transaction mode outside the two
  ''' summaries. Contact mode ignores it. A mode with no Case here loads nothing.
  ''' </summary>
  Private Sub PopulateForm(Optional ByVal residential As Boolean = False)
    'this sub loads relevant parts of the form for a given report mode
    Dim locABook As New SRBusinessLogic.SRBLAddressBook
    Dim objUserSecurity As New SRBusinessLogic.SRBLUserSecurity
    Dim sql As String

    Select Case myReportCriteria.reportMode

      Case eReportMode.eContact

        'change the title of the form to print contact report
        Me.Text = "Print Contact Report"

        ' tabTransactionType: list contact type, contact Status
        sql = "SELECT  CAST(0 AS bit) AS [Include?], ABookEntryTypeUC as HiddenUC, ABookEntryTypeDescription as Type FROM tblABookEntryType"
        dtTypes = Functions.Data.GetDataTable(sql, False)
        Call Functions.GridEx.FillGridExWithDataTable(grdTypes, dtTypes, False, False, True, True, True, True)

        sql = "SELECT CAST (0 AS bit) AS [Include?], StatusUC as HiddenUC, StatusDescription as Status FROM tblStatus WHERE StatusType = 'Contact' ORDER BY StatusOrder"
        dtStatus = Functions.Data.GetDataTable(sql, False)
        Call Functions.GridEx.FillGridExWithDataTable(grdStatus, dtStatus, False, False, True, True, True, True)

        'for contact report, hide deal status
        cmbCurrentStatusChangedDateFrom.Visible = False
        cmbCurrentStatusChangedDateTo.Visible = False
        lblCurrentStatusFrom.Visible = False
        lblCurrentStatusTo.Visible = False
        frameTransactionType.Visible = False

        'rename the contact Status header
        lblStatus.Text = "Contact Status"
        lblType.Text = "Contact Type"
        ' The transaction type frame is hidden in contact mode, so the status grid takes the type
        ' grid's width and left edge.
        grdStatus.Width = grdTypes.Width
        grdStatus.Left = grdTypes.Left

        ' When user has the report rights for to checkout the other people contact list combine list should be disableGrid
        ' otherwise the list should be chechedout only their own ones.
        grdUsers.Enabled = False
        ' The user list and its buttons start disabled for everyone. The security right below only
        ' makes them visible; choosing someone else's contacts enables them.
        cmdCheckAllUsers.Enabled = False
        cmdUncheckAllUsers.Enabled = False

        ' When user has the report rights for to checkout the other people contact list combine list should be unchecked and disableGrid.
        ' otherwise the list should be chechedout only their own ones.

        If (objUserSecurity.HasSecurityRight(dsSecurityRights, eSecurityRight.ePrintContactsOfOthers)) Then
          optOthersContacts.Visible = True
          grdUsers.Visible = True
          lblUsers.Visible = True
          cmdCheckAllUsers.Visible = True
          cmdUncheckAllUsers.Visible = True

          ' The users whose contacts may be chosen, by their user ids (HiddenUC, which SaveTab collects).
          sql = "SELECT CAST(0 AS bit) AS [Include?], UserID AS HiddenUC, ABookFileAs AS Salesperson FROM tblUserSecurity " & _
                "INNER JOIN tblAddressBook ON tblUserSecurity.ABookUniqueCode_FK = tblAddressBook.ABookUniqueCode WHERE ISNULL(tblUserSecurity.Deleted, 0) = 0 ORDER BY ABookFileAs"
          Call Functions.GridEx.FillGridExWithDataTable(grdUsers, Functions.Data.GetDataTable(sql, False), True, False, True, True, False, False)
        End If

        'not specifying the contact type forces just individuals to be printed. 
        myReportCriteria.ContactGroupToPrint = 1

      Case eReportMode.eProperty
        'change the title of the form to print property report
        Me.Text = "Print Property Report"
        'get the label right for whether we are selecting inventory conditions or 
        'transaction statuses for choosing which properties to print
        RefreshResidentialCommercial(residential)
        LoadPropertyStatus()

        'Print the property Report.  Get the list of salespeople so the user can optionally 
        'select those to which the report will be limited.  Contact limiting is not possible here.

        ' tabTeam Member
        'Print the property Report.  Get the list of salespeople so the user can select those to which the report will be limited
        'We won't allow users to select "watchers" only.  Watchers will still show up if they were anything BUt a watcher on a property
        'WatchersAre passed in as an expected DB column.  0 = not Watchers  1 = Is Watching
        'NOTE: I added the expectedDBColumn as the value to the function to keep it consistent for other uses.
        Dim leftjointo As String = " INNER JOIN " + _
                                   "(SELECT DISTINCT PropertyRelatedSalespeopleABookUC_FK AS AbookUC_FK " + _
                                   "FROM tblPropertyRelatedSalespeople " + _
                                   "WHERE PropertyRelatedSalespeopleUserIsOnlyWatcher=0 " + _
                                   "UNION " + _
                                   "SELECT DISTINCT DealRelatedSalespeopleABookUniqueCode_FK AS ABookUC_FK " + _
                                   "FROM tblDealRelatedSalespeople " + _
                                   "WHERE DealRelatedSalespeopleUserIsOnlyWatcher=0 " + _
                                   "UNION " + _
                                   "SELECT DISTINCT CommissionDetailsContactUC_FK AS ABookUC_FK " + _
                                   "FROM tblCommissionDetails) RS ON RS.ABookUC_FK = tblAddressBook.ABookUniqueCode"

        ' leftjointo holds an INNER JOIN despite its name. It keeps only contacts who are
        ' non-watcher salespeople on a property or deal, or who appear in commission details.
        ' UNION removes duplicates, so a contact found in several sources still joins once and
        ' gets one grid row.
        sql = locABook.GetContactsForUserSQL(FenriLio.PublicVariables.IdsForAllContactsLists, _
                                             ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                                             ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, _
                                             "HiddenUC", "tblAddressBook.ABookFileAs", "HiddenName", _
                                             "CAST(0 AS bit) AS [Include?], tblAddressBook.ABookUniqueCode as HiddenABookUC,  tblAddressBook.ABookFileAs as Name", "", _
                                             "tblAddressBook.ABookFileAs", False, False, 0L, 0L, leftjointo, "", False)


        dtSalespeople = Functions.Data.GetDataTable(sql, False)

        Call Functions.GridEx.FillGridExWithDataTable(grdSalespeople, dtSalespeople, True, False, True, True, False, False)

        'get query for "combined" list for combine list - flat mode only +++++++++++++++++++++++++++++++++++++++++++++++++++ 
        'the combine list used to be the default.  Now that others that need to use the print button are using the modeFlat  
        'report mode, we must exclude the combine list for those users. 
        'IMPORTANT the datasource (dtSalesPeople above and the datasource below have to be identical in column headers. 
        'put a check box next to the listing which defaults in hidden uc, then file as then blank.  The blank
        'should receive the incremental string build of user names.

        If SoftwareLevel = eSoftwareLevel.ePremier Then
          ' The combined-list option is hidden at the Production software level.
          Me.frameSalespeopleOption.Visible = False
        End If


        ' The main contact list has no join, so it holds every contact visible to the user and is
        ' not limited to salespeople.
        sql = locABook.GetContactsForUserSQL(FenriLio.PublicVariables.IdsForAllContactsLists, _
                                             ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                                             ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, _
                                             "", "", "", "CAST (0 AS bit) AS [Include?], AbookFileAs AS [File As], ABookUniqueCode AS HiddenUC", "", _
                                             "tblAddressBook.ABookFileAs", False, False, 0L, 0L, "", "", False)

        dtMainContact = Functions.Data.GetDataTable(sql, False)

        Call Functions.GridEx.FillGridExWithDataTable(grdMainContact, dtMainContact, True, False, True, True, False, True)

        'Get list of states
        sql = "SELECT CAST(0 AS bit) AS [Include?], StateUC as HiddenUC, Statecode from tblState"

        dtStates = Functions.Data.GetDataTable(sql, False)

        Call Functions.GridEx.FillGridExWithDataTable(grdStates, dtStates, True, False, True, True, False, False)

        ' Ask for Document Property for Property report when it has photo only.
        If (myReportCriteria.WithPhotos = ePhotos.withPhotos) Then

          ' IndividualReportUC is appended without quotes, so it must be numeric text. An empty
          ' value would leave "documentrecordUC_FK = " with nothing after it.
          sql = "SELECT  CAST(0 AS bit) AS [Include?], DocumentUC as HiddenUC, DocumentDescription as [Photo Description]" & _
                  " FROM tblDocuments" & _
                  " WHERE DocumentDeleted = 0" & _
                  " AND DocumentType = 2" & _
                  " AND documentrecordUC_FK = " & myReportCriteria.IndividualReportUC

          dtPhotos = Functions.Data.GetDataTable(sql, False)

          ' Column 2 below is [Photo Description], since column 0 is [Include?] and column 1 is
          ' HiddenUC. Reordering the SELECT changes which column is locked against editing.
          Call Functions.GridEx.FillGridExWithDataTable(grdPhotos, dtPhotos, True, False, True, True, False, True)

          'don't allow photo descriptions to be changed by users, prevents crashing
          grdPhotos.RootTable.Columns(2).EditType = Janus.Windows.GridEX.EditType.NoEdit

        End If

      Case eReportMode.eDeal

        'change the title of the form to print transaction report
        Me.Text = "Print Transaction Report"

        'only hide the residential / commercial
        'if this is the comp analysis screen 

        If myReportCriteria.ReportName = eReportNames.eSalespersonSummary Or _
           myReportCriteria.ReportName = eReportNames.eStatusSummary Then

          If myReportCriteria.ReportName = eReportNames.eSalespersonSummary Then
            'change the title of the form
            Me.Text = "Print Salesperson Summary"
          ElseIf myReportCriteria.ReportName = eReportNames.eStatusSummary Then
            'change the title of the form
            Me.Text = "Print Status Summary"
          End If

          ' Both summaries always load the commercial layout whatever was passed in, and they drop
          ' the short/long format choice.
          RefreshResidentialCommercial(False)
          pnlShortLongFormat.Visible = False
          lblReportFormat.Visible = False
          frameTransactionType.Visible = True
          rdbShortReport.Checked = False
          rdbLongReport.Checked = False
          frameTransactionType.Top = 18


        Else

          RefreshResidentialCommercial(residential)
        End If

        LoadDealStatus()

        'change the title of the form to print transaction report
        If myReportCriteria.ReportName = eReportNames.eAcquisitionPipeline Then
          ' This title is set after the summary titles and overrides only "Print Transaction
          ' Report", since the summary names are excluded here.
          Me.Text = "Print Acquisition Pipeline"

        End If

        ' tabTeam Member
        'Print the property Report.  Get the list of salespeople so the user can select those to which the report will be limited
        'We won't allow users to select "watchers" only.  Watchers will still show up if they were anything BUt a watcher on a property
        'WatchersAre passed in as an expected DB column.  0 = not Watchers  1 = Is Watching
        'NOTE: I added the expectedDBColumn as the value to the function to keep it consistent for other uses.

        Dim leftjointo As String = " INNER JOIN " + _
                                   "(SELECT DISTINCT PropertyRelatedSalespeopleABookUC_FK AS AbookUC_FK " + _
                                   "FROM tblPropertyRelatedSalespeople " + _
                                   "WHERE PropertyRelatedSalespeopleUserIsOnlyWatcher=0 " + _
                                   "UNION " + _
                                   "SELECT DISTINCT DealRelatedSalespeopleABookUniqueCode_FK AS ABookUC_FK " + _
                                   "FROM tblDealRelatedSalespeople " + _
                                   "WHERE DealRelatedSalespeopleUserIsOnlyWatcher=0 " + _
                                   "UNION " + _
                                   "SELECT DISTINCT CommissionDetailsContactUC_FK AS ABookUC_FK " + _
                                   "FROM tblCommissionDetails) RS ON RS.ABookUC_FK = tblAddressBook.ABookUniqueCode"
        'get data table used as datasource to fill grdSalespeople
        sql = locABook.GetContactsForUserSQL(FenriLio.PublicVariables.IdsForAllContactsLists, _
                                             ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                                             ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                                             FenriLio.PublicVariables.MyTeams, "HiddenUC", "tblAddressBook.ABookFileAs", "HiddenName", _
                                             "CAST(0 AS bit) AS [Include?], tblAddressBook.ABookUniqueCode as HiddenABookUC,  tblAddressBook.ABookFileAs as Name", "", _
                                             "tblAddressBook.ABookFileAs", False, False, 0L, 0L, leftjointo, "", False)
        'fill grdSalespeople
        dtSalespeople = Functions.Data.GetDataTable(sql, False)
        Call Functions.GridEx.FillGridExWithDataTable(grdSalespeople, dtSalespeople, True, False, True, True, False, False)

        'get data table used as datasource to fill grdMainContact
        sql = locABook.GetContactsForUserSQL(FenriLio.PublicVariables.IdsForAllContactsLists, _
                                             ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                                             ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                                             FenriLio.PublicVariables.MyTeams, "", "", "", _
                                             "CAST (0 AS bit) AS [Include?], AbookFileAs AS [File As], ABookUniqueCode AS HiddenUC", "", _
                                             "tblAddressBook.ABookFileAs", False, False, 0L, 0L, "", "", False)
        'fill grdMainContact
        dtMainContact = Functions.GridEx.FillGridExWithSql(grdMainContact, sql, True, True, True, False, True, False, True, False, False)
        ' Editing is set after the fill, so this is the value left on the grid.
        grdMainContact.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True

        'populate the banks tab
        objABook = New SRBusinessLogic.SRBLAddressBook


        ' The display text is the file-as name, then a space, then the main phone. The space is
        ' added only when both parts are non-empty. "Bank A" with "555-0100" gives "Bank A
        ' 555-0100", a blank name gives just "555-0100", and a blank phone gives just "Bank A".
        dtBanks = objABook.GetContactsForUser(FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                                            ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, _
                                        "HiddenUC", "CAST (0 AS bit) AS [Include?], " & _
                                        "Coalesce(ABookFileAs, '') + " & _
                                          "CASE WHEN COALESCE (ABookFileAs, '') <> '' AND " & _
                                                           "COALESCE (dbo.udf_GetMainPhone(ABookUniqueCode), '') <> '' " & _
                                                           "THEN ' ' ELSE '' END + " & _
                                        "Coalesce(dbo.udf_GetMainPhone(ABookUniqueCode), '')", _
                                        "Banks", "ABookFileAs AS HiddenList", "", "tblAddressBook.ABookFileAs", _
                                        False, False, 2L, 3L, "", "")

        Call Functions.GridEx.FillGridExWithDataTable(grdBanks, dtBanks, True, False, True, True, False, False)


        'Get list of states
        sql = "SELECT CAST(0 AS bit) AS [Include?], StateUC as HiddenUC, Statecode from tblState"

        dtStates = Functions.Data.GetDataTable(sql, False)

        Call Functions.GridEx.FillGridExWithDataTable(grdStates, dtStates, True, False, True, True, False, False)


        'show the expected closing date frame for the appropriate software versions
        If CInt(SoftwareLevel) > 2 Then

          ' Only a SoftwareLevel above 2 shows the expected closing date range.
          Me.frameExpectedClosingDate.Visible = True

        Else

          Me.frameExpectedClosingDate.Visible = False

        End If

        If myReportCriteria.ReportName = eReportNames.eSalespersonSummary Then

          ' The salesperson summary never offers the salespeople option, whatever the software
          ' level.
          Me.frameSalespeopleOption.Visible = False

        End If

    End Select

  End Sub

  ''' <summary>
  ''' This builds a quoted IN list from the selected deal types in the order brokerage, financing,
  ''' leasing, separated by ", ". With financing and leasing selected it holds the financing value,
  ''' then the leasing value, each in single quotes. With nothing selected, all three types are
  ''' used.
  ''' </summary>
  Public Sub LoadPropertyStatus()
    'get right status for property report or transaction report

    Dim sb As String = ""

    If myReportCriteria.brokerageSelected Then
      sb = "'BrokerageDeal'"
    End If

    If myReportCriteria.financingSelected Then
      sb = CStr(IIf(Len(sb) > 0, sb & ", 'FinancingDeal'", "'FinancingDeal'"))
    End If

    If myReportCriteria.leasingSelected Then
      sb = CStr(IIf(Len(sb) > 0, sb & ", 'LeasingDeal'", "'LeasingDeal'"))
    End If

    ' either No Property will be selected here or Deal(Brokerage, Financing or Leasing)
    ' When No Deal is selected under the Residencial & Commercial Report both properties with deals or without deals
    ' will be shown
    ' Other wise when No Deal has selected along with some Deal the combination of both will be shown

    If sb = "" Then
      sb = "'LeasingDeal', 'FinancingDeal', 'BrokerageDeal'"
    End If

    Dim i As Integer
    Dim sql As String = "SELECT CAST (0 AS bit) AS [Include?], StatusUC as HiddenUC, StatusDescription as Status, StatusType as Type " & _
              "FROM tblStatus " & _
              "WHERE StatusType IN ( " & sb & ")  ORDER BY StatusType, StatusOrder"

    dtStatus = Functions.Data.GetDataTable(sql, False)
    ' The same query runs twice, giving one table per grid, so the status and status-changed-to
    ' selections are kept apart.
    dtStatusChangedTo = Functions.Data.GetDataTable(sql, False)

    Call Functions.GridEx.FillGridExWithDataTable(grdStatus, dtStatus, True, False, True, True, False, True)
    Call Functions.GridEx.FillGridExWithDataTable(grdstatusChangedTo, dtStatusChangedTo, True, False, True, True, False, True)

    'Delete Deal types from status grid and status changed to
    If dtStatus.Rows.Count > 0 Then
      ' The loop indexes dtStatusChangedTo with dtStatus's row count. It relies on both tables
      ' coming from the same query with the same row order. Replace removes every "Deal" in the
      ' Type text, not only a trailing one, and the match is case-sensitive.
      For i = 0 To dtStatus.Rows.Count - 1
        dtStatus.Rows(i).Item("Type") = Replace(CStr(dtStatus.Rows(i).Item("Type")), "Deal", "")
        dtStatusChangedTo.Rows(i).Item("Type") = Replace(CStr(dtStatusChangedTo.Rows(i).Item("Type")), "Deal", "")
      Next
    End If

    'if we have electon residential or commercial we are already looking at
    'transactions
    If rdbPropResidReport.Checked = False Then
      ' The transaction type frame is shown only when the property/residential option is
      ' unchecked. This method never hides it.
      frameTransactionType.Visible = True
    End If

    'set the label correctly
    lblStatus.Text = "Transaction Status"

    'file as
    lblStatusChangedTo.Text = "Status Changed To"

    'change label OF PROPERTY TYPE
    lblType.Text = "Property Type"

    'show the status comment
    lblStatusCommentForProp.Visible = True
    grpStatus.Visible = True

    'when this report runs, default the date range to the end of today
    Me.cmbStatusChangedDateTo.Value = Date.Today.AddDays(1).AddSeconds(-1)
    ' Today at midnight plus one day minus one second gives 23:59:59 of today. Records stamped at
    ' any time today therefore fall inside all three "to" ranges.
    Me.cmbCurrentStatusChangedDateTo.Value = Date.Today.AddDays(1).AddSeconds(-1)
    Me.cmbExpectedClosingDateTo.Value = Date.Today.AddDays(1).AddSeconds(-1)

  End Sub


#End Region ' Business Methods

End Class
