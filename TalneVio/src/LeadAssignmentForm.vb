' Provides a modal dialog that selects leads by state, city, response status, import batch, import
' date and current assignment state, then either counts them or hands them out to chosen users in
' fixed-size blocks (or unassigns them), writing one assignment-log record per lead. The option
' buttons set myAssignmentMode through SetFormMode, and the chooser buttons fill the four
' selection grids. Each toolbar action first copies the city, state and status grids into
' comma-separated fields through SaveLeadInformation. AssignLeads then validates the inputs,
' builds its query through CreateSQL and AppendSearchCriteria, which read those fields, the mode
' and the other controls, and loops over the returned lead keys. Afterwards the form is reset, and
' the summary can be shown in a log panel by widening the form.
Imports FenriLio.PublicVariables
Imports FenriLio.Enums
Imports ZallaLix.Global.PublicVariables
Imports TalneVio.Global
Imports TalneVio.Global.MsgBoxes
Imports TalneVio.Global.Functions.ComboBox
Imports TalneVio.Global.Functions.GridEx
Imports TalneVio.Global.Functions.Data
Imports TalneVio.Global.Functions.User
Imports Janus.Windows.CalendarCombo
Imports SRBusinessLogic
Imports FenriLio
Imports ZallaLix

''' <summary>
''' Modal lead-assignment dialog. Create and show it through OpenForm, which sets the starting width
''' and loads the controls before ShowDialog.
''' </summary>
Public Class LeadAssignmentForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Form Level Variables"

    ''' <summary>
    ''' Comma-separated copy of the City column in gexCities. SaveLeadInformation refreshes it and
    ''' AppendSearchCriteria turns it into an IN list, so a value that is not refreshed would filter
    ''' on an older selection.
    ''' </summary>
    Private LeadCities As String
    ''' <summary>
    ''' Same copy for the State column of gexStates, used for the ABookLocationState IN filter.
    ''' </summary>
    Private LeadStates As String
    ''' <summary>
    ''' Comma-separated HiddenResponseUC values from gexStatus. A -1 entry (the NO RESPONSE STATUS
    ''' row) also widens the filter to leads whose status is null or empty.
    ''' </summary>
    Private LeadResponseStatusUCs As String
    ''' <summary>
    ''' Set only by SetFormMode from the option buttons. AppendSearchCriteria picks the status
    ''' filter from it, and ValidateAssignments and AssignLeads use it to decide which checks apply
    ''' and what counts as the previous user.
    ''' </summary>
    Private myAssignmentMode As eAssignmentMode

    ''' <summary>
    ''' Width that exposes the assignment log panel. AssignLeads switches to it when the user asks
    ''' to see the log, and cmdCloseLog_Click returns to FormWithoutLogWidth.
    ''' </summary>
    Const FormWithLogWidth As Integer = 784
    Const FormWithoutLogWidth As Integer = 488

    ''' <summary>
    ''' Lead pool being worked on, chosen by the optAssign, optNeverAssign and optReturn buttons.
    ''' The status numbers written into the query are fixed in AppendSearchCriteria and are not
    ''' taken from this enum.
    ''' </summary>
    Private Enum eAssignmentMode
        eNeverAssigned = 1
        eAssigned = 2
        eReturned = 3
    End Enum
#End Region


#Region "Form Level Functions"
    ''' <summary>
    ''' Entry point. The width is set before loading so the log panel starts hidden, and ShowDialog
    ''' blocks the caller until the form closes.
    ''' </summary>
    Public Shared Sub OpenForm()
        Dim newForm As New LeadAssignmentForm

        newForm.Width = FormWithoutLogWidth
        newForm.InitializeControls()
        newForm.ShowDialog()
    End Sub

    Private Sub InitializeControls()
        'set the initial value of the form
        optNeverAssign.Checked = True
        cmdStatus.Visible = False
        gexStatus.Visible = False
        lblAssignTo.Visible = False
        cmbAssignTo.Visible = False


        ' Both combos are filled from query strings built by the business layer. The assign-from
        ' list is built with the same user query that the Users chooser runs.
        FillComboboxWithSql(cmbAssignTo, _
          (New SRBusinessLogic.SRBLUserSecurity).GetUsersForUserSQL( _
          AdminSettings.TeamSettings _
       , MyTeams _
       , "Value", "Display", "", "AB.ABookFileAs", "AB.ABookFileAs", "", "", "", "" _
       ), True, False)

        ' Sets the datasource for the cmbBatchName combo box
        FillComboboxWithSql(cmbBatchName, _
            (New SRBusinessLogic.SRBLImportBatch).GetImportBatchesForUserSQL( _
            "IB.ImportBatchUC AS Value, IB.ImportBatchName AS Display", _
            "IB.ImportBatchName", "", "ImportBatchTableUC_FK = 17"), True, False)

        ' Grids are bound last, so that each one has a table with the column names the other
        ' methods read.
        LoadGrids()

    End Sub

    ''' <summary>
    ''' Rebinds the four selection grids to fresh query results, and ClearForm also uses it to reset
    ''' the selections. The column aliases matter: state, city, Hidden_UserID and HiddenResponseUC
    ''' are the names read by SaveLeadInformation, ValidateAssignments and AssignLeads, and the
    ''' choosers match rows on state, city, Display and Status.
    ''' </summary>
    Private Sub LoadGrids()
        Dim mySQL As String

        'set the datasource for grids
        mySQL = "select distinct isnull(abooklocationstate, '') as state " & _
                "from tblAddressBook AB LEFT join tblABookLocation ABL on AB.ABookUniqueCode=ABL.ABookUniqueCode_FK " & _
                "inner join tblStatus ON tblStatus.StatusUC = AB.ABookStatusUC_FK WHERE StatusType = ''"

        FillGridExWithSql(gexStates, mySQL, False, True, True, False, True, False, False, False, False)

        mySQL = "select distinct isnull(abooklocationcity, '') as city " & _
                "from tblAddressBook AB LEFT join tblABookLocation ABL on AB.ABookUniqueCode=ABL.ABookUniqueCode_FK " & _
                "inner join tblStatus ON tblStatus.StatusUC = AB.ABookStatusUC_FK WHERE StatusType = ''"

        FillGridExWithSql(gexCities, mySQL, False, True, True, False, True, False, False, False, False)

        mySQL = "SELECT UserID AS Hidden_UserID, ABookFileAS AS Display FROM tblUserSecurity " & _
                "INNER JOIN tblAddressBook ON tblUserSecurity.ABookUniqueCode_FK = tblAddressBook.ABookUniqueCode WHERE UserID = '' ORDER BY ABookFileAS"

        FillGridExWithSql(gexUsers, mySQL, False, True, True, False, True, False, False, False, False)

        ' Filters on key -1, the key that cmdStatus_Click assigns to its synthetic NO RESPONSE
        ' STATUS row.
        mySQL = "SELECT LeadResponseStatusUC as HiddenResponseUC, LeadResponseStatus as Status from tblLeadResponseStatus where LeadResponseStatusUC = -1"

        FillGridExWithSql(gexStatus, mySQL, False, True, True, False, True, False, False, False, False)
    End Sub

    ''' <summary>
    ''' Offers every distinct state of address-book entries whose status type is Lead, limited to
    ''' the user's teams when team filtering is on, and lets the user pick which states go into
    ''' gexStates.
    ''' </summary>
    Private Sub cmdStates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStates.Click
        Dim myNewSQL As String
        Dim myNewDT As DataTable
        Dim myRemoveDT As DataTable
        Dim myChooseForm As frmChoose

        ' Team filtering applies only when both admin settings hold the string True. MyTeams is
        ' inserted as the body of the IN list, so it must already be a comma-separated list of
        ' team keys.
        If AdminSettings.TeamSettings.EnableTeams = "True" AndAlso AdminSettings.TeamSettings.FilterByTeams = "True" Then
            myNewSQL = "select distinct isnull(abooklocationstate, '') as state from tblAddressBook AB LEFT join tblABookLocation ABL on AB.ABookUniqueCode=ABL.ABookUniqueCode_FK INNER JOIN dbo.tblABookRelatedTeam ABRT ON ABRT.ABookUniqueCode_FK = AB.ABookUniqueCode inner join tblStatus ON tblStatus.StatusUC = AB.ABookStatusUC_FK WHERE StatusType = 'Lead' AND ABRT.TeamUC_FK IN (" & MyTeams & ") ORDER BY State"
        Else
            myNewSQL = "select distinct isnull(abooklocationstate, '') as state from tblAddressBook AB LEFT join tblABookLocation ABL on AB.ABookUniqueCode=ABL.ABookUniqueCode_FK inner join tblStatus ON tblStatus.StatusUC = AB.ABookStatusUC_FK WHERE StatusType = 'Lead' ORDER BY State"
        End If

        myNewDT = GetDataTable(myNewSQL, False)

        ' The chooser works on a copy of the grid's current table, and the copy is then bound
        ' back. The grid therefore shows whatever selection the chooser leaves in it, and the old
        ' table is replaced rather than edited in place.
        myRemoveDT = CType(gexStates.DataSource, DataTable).Copy
        myChooseForm = New frmChoose
        frmChoose.OpenChooseFormWithSearch(myNewDT, myRemoveDT, "state", 0, "States", False, False, "", "", False, False, False, "", False, "")
        gexStates.DataSource = myRemoveDT
        gexStates.Refetch()
    End Sub

    ''' <summary>
    ''' Same flow as cmdStates_Click for the city column. Unlike the state query, this one has no
    ''' ORDER BY, so rows come back in whatever order the server returns.
    ''' </summary>
    Private Sub cmdCities_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCities.Click
        Dim myNewSQL As String
        Dim myNewDT As DataTable
        Dim myRemoveDT As DataTable
        Dim myChooseForm As frmChoose

        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" AndAlso ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then
            myNewSQL = "select distinct isnull(abooklocationcity, '') as city from tblAddressBook AB INNER JOIN dbo.tblABookRelatedTeam ABRT ON ABRT.ABookUniqueCode_FK = AB.ABookUniqueCode LEFT join tblABookLocation ABL on AB.ABookUniqueCode=ABL.ABookUniqueCode_FK inner join tblStatus ON tblStatus.StatusUC = AB.ABookStatusUC_FK WHERE StatusType = 'Lead' AND ABRT.TeamUC_FK IN (" & MyTeams & ") "
        Else
            myNewSQL = "select distinct isnull(abooklocationcity, '') as city from tblAddressBook AB LEFT join tblABookLocation ABL on AB.ABookUniqueCode=ABL.ABookUniqueCode_FK inner join tblStatus ON tblStatus.StatusUC = AB.ABookStatusUC_FK WHERE StatusType = 'Lead'"
        End If

        myNewDT = GetDataTable(myNewSQL, False)

        myRemoveDT = CType(gexCities.DataSource, DataTable).Copy
        myChooseForm = New frmChoose
        frmChoose.OpenChooseFormWithSearch(myNewDT, myRemoveDT, "city", 0, "Cities", False, False, "", "", False, False, False, "", False, "")
        gexCities.DataSource = myRemoveDT
        gexCities.Refetch()
    End Sub

    ''' <summary>
    ''' Lets the user pick the users who will receive leads, using the business-layer user query for
    ''' the current team settings. The chooser matches rows on Display.
    ''' </summary>
    Private Sub cmdUsers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUsers.Click
        Dim myChooseForm As frmChoose
        Dim myNewDT As DataTable
        Dim myNewSQL As String
        Dim myRemoveDT As DataTable

        myNewSQL = (New SRBusinessLogic.SRBLUserSecurity).GetUsersForUserSQL( _
          AdminSettings.TeamSettings _
       , MyTeams _
       , "Value", "Display", "", "AB.ABookFileAs", "AB.ABookFileAs", "", "", "", "" _
       )

        myNewDT = GetDataTable(myNewSQL, False)
        myRemoveDT = CType(gexUsers.DataSource, DataTable).Copy
        myChooseForm = New frmChoose
        frmChoose.OpenChooseFormWithSearch(myNewDT, myRemoveDT, "Display", 0, "Users", False, False, "", "", False, False, False, "", False, "")
        gexUsers.DataSource = myRemoveDT
        gexUsers.Refetch()

    End Sub

    ''' <summary>
    ''' Lists every lead response status plus a synthetic row keyed -1 labelled NO RESPONSE STATUS,
    ''' which AppendSearchCriteria turns into a test for leads without a status. The button and grid
    ''' are visible only in the assigned and returned modes.
    ''' </summary>
    Private Sub cmdStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStatus.Click
        Dim myChooseForm As frmChoose
        Dim myNewDT As DataTable
        Dim myNewSQL As String
        Dim myRemoveDT As DataTable

        myNewSQL = "SELECT LeadResponseStatusUC as HiddenResponseUC, LeadResponseStatus as Status from tblLeadResponseStatus " & _
                   " UNION SELECT -1 as HiddenResponseUC, 'NO RESPONSE STATUS' as Status"

        myNewDT = GetDataTable(myNewSQL, False)
        myRemoveDT = CType(gexStatus.DataSource, DataTable).Copy
        myChooseForm = New frmChoose
        frmChoose.OpenChooseFormWithSearch(myNewDT, myRemoveDT, "Status", 0, "Status", False, False, "", "", False, False, False, "", False, "")
        gexStatus.DataSource = myRemoveDT
        gexStatus.Refetch()
    End Sub

#End Region


#Region "Tool Bar"

    ''' <summary>
    ''' Count and Assign both copy the grids first, because AppendSearchCriteria reads the fields
    ''' that SaveLeadInformation fills rather than the grids themselves.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Select Case e.Command.Key
            Case GetCount.Key
                SaveLeadInformation()
                AssignLeads(True)
            Case Clear.Key
                ClearForm()
            Case Assign.Key
                SaveLeadInformation()
                AssignLeads()
            Case Exit2.Key
                Me.Close()
                ' Close alone does not dispose a form shown with ShowDialog, so Dispose releases
                ' it here.
                Me.Dispose()
        End Select
    End Sub


    ''' <summary>
    ''' Flattens the City, State and HiddenResponseUC columns into comma-separated strings. For
    ''' example, two state rows TX and CA give TX,CA.
    ''' </summary>
    Private Sub SaveLeadInformation()
        LeadCities = GetCommaSeparatedStringFromGridex(gexCities, "City", False, "", ",")
        LeadStates = GetCommaSeparatedStringFromGridex(gexStates, "State", False, "", ",")
        LeadResponseStatusUCs = GetCommaSeparatedStringFromGridex(gexStatus, "HiddenResponseUC", False, "", ",")
    End Sub


    ''' <summary>
    ''' Resets the selections by reloading the grids and blanking the combos. The limit becomes 0,
    ''' so an assignment right after a reset fails the greater-than-zero check until a new limit is
    ''' typed. The copied fields are left as they are, but the next toolbar action overwrites them.
    ''' </summary>
    Private Sub ClearForm()
        LoadGrids()
        cmbAssignTo.Text = ""
        cmbBatchName.Text = ""
        txtUserLimit.Text = 0
    End Sub

    ''' <summary>
    ''' Validates, runs the lead query, and either reports the count (GetCount True) or assigns
    ''' leads round-robin in blocks of txtUserLimit per selected user. It writes a log record for
    ''' every lead and builds a readable summary.
    ''' </summary>
    Private Function AssignLeads(Optional ByVal GetCount As Boolean = False) As Integer
        Dim myLead As ZallaLix.clsLead
        Dim myNewLogEntry As ZallaLix.clsLeadAssignmentLog
        Dim mySQL As String
        Dim myResults As DataSet
        Dim myDT As New DataTable
        Dim myCurrentUserIDX As Integer
        Dim myUsersToAssignTo As Integer
        Dim myCount As Integer
        Dim myCurrentUser As String
        Dim myLeadAssignLogBL As New SRBusinessLogic.SRBLLeadAssignmentLog
        Dim myLeadInfo As String
        Dim myCurrentLogInfo As String

        ' One business-object instance serves both the lead query and every per-lead AssignLeads
        ' call inside the With block.
        With (New SRBusinessLogic.SRBLLeads)
            ' Validation runs before any query, so rejected input makes no database change.
            If ValidateAssignments(GetCount) = False Then Exit Function


            'determine the sql to use to retrieve the leads to assign
            mySQL = CreateSQL()

            'get the leads - these are pk's only
            myResults = .GetLeadsToBeAssigned(mySQL)
            ' Only the first table is used; it holds the LeadUC keys produced by the DISTINCT
            ' query.
            myDT = myResults.Tables(0)

            If GetCount = True Then
                StandardInformation("There are " & myDT.Rows.Count & " leads in the system that meet your criteria.", "TalneVio")
            Else
                If myDT.Rows.Count <= 0 Then
                    'update information
                    StandardInformation("There are no leads that match your criteria", "TalneVio")
                Else
                    'determine the user to assign to

                    If chkNoUser.Checked Then
                        ' With No User checked there is a single notional target, so the per-user
                        ' stepping below never advances.
                        myUsersToAssignTo = 1
                    Else
                        myUsersToAssignTo = gexUsers.RowCount
                    End If

                    myCurrentUserIDX = 0
                    If chkNoUser.Checked Then
                        myCurrentUser = "UNASSIGN"
                    Else
                        ' Users are taken in grid order, starting at the first row. The
                        ' Hidden_UserID text is stored as the lead's user key.
                        myCurrentUser = gexUsers.GetRow(myCurrentUserIDX).Cells("Hidden_UserID").Text
                    End If

                    'assign each lead to the current user an increment the current user
                    For intIDX As Integer = 0 To myDT.Rows.Count - 1
                        myLead = New ZallaLix.clsLead
                        myNewLogEntry = New ZallaLix.clsLeadAssignmentLog
                        ' Counts the leads given to the current target since the last switch. It
                        ' is reset to 0 when moving to the next user.
                        myCount += 1
                        myLead.LeadUC = myDT.Rows(intIDX).Item("LeadUC")
                        If chkNoUser.Checked Then   'if not assigned to a user
                            ' Unassigned leads get an empty user key. The UNASSIGN text in
                            ' myCurrentUser is never written to the lead.
                            myLead.LeadAssignmentStatusUC = eLeadAssignmentStatuses.eUnassigned
                            myLead.LeadUserID_FK = ""
                        Else
                            myLead.LeadAssignmentStatusUC = eLeadAssignmentStatuses.eAssigned
                            myLead.LeadUserID_FK = myCurrentUser
                        End If
                        ' Every lead handled here has its response status set to 0, whatever it
                        ' was before.
                        myLead.LeadResponseStatusUC_FK = 0
                        .AssignLeads(myLead)
                        'update the log
                        myNewLogEntry.LeadUC_FK = myLead.LeadUC
                        myNewLogEntry.ActionByUser = CurrentUserID
                        If chkNoUser.Checked Then
                            myNewLogEntry.AssignmentDescriptionUC_FK = FenriLio.Enums.eLeadAssignmentStatuses.eUnassigned
                            ' When unassigning, the previous user is the one chosen in
                            ' cmbAssignTo.
                            myNewLogEntry.PreviousUser = GetComboSelectionValue(cmbAssignTo)
                            myNewLogEntry.CurrentUser = ""
                        Else
                            ' Only in the assigned mode do leads come from a specific user.
                            ' Never-assigned and returned leads are logged with no previous user.
                            If myAssignmentMode = eAssignmentMode.eAssigned Then
                                myNewLogEntry.PreviousUser = GetComboSelectionValue(cmbAssignTo)
                            Else
                                myNewLogEntry.PreviousUser = ""
                            End If
                            myNewLogEntry.AssignmentDescriptionUC_FK = FenriLio.Enums.eLeadAssignmentStatuses.eAssigned
                            myNewLogEntry.CurrentUser = myCurrentUser
                        End If

                        myLeadAssignLogBL.AddLogEntry(myNewLogEntry)
                        'increment the user
                        myCurrentLogInfo = ""
                        ' A summary line is added when a block fills or at the last returned lead,
                        ' so a partly filled final block is still reported. For example, limit 5,
                        ' two users and 7 leads give one line for 5 leads to the first user and
                        ' one line for 2 leads to the second.
                        If myCount >= CDbl(txtUserLimit.Text) Then
                            myCurrentLogInfo = "Assigned " & myCount & " leads from " & IIf(myNewLogEntry.PreviousUser = "", "NO USER", GetUserFileAsName(myNewLogEntry.PreviousUser)) & " TO " & IIf(myNewLogEntry.CurrentUser = "", "NO USER", GetUserFileAsName(myNewLogEntry.CurrentUser))
                            ' An unset myLeadInfo compares equal to an empty string in VB, so the
                            ' first line is stored without a leading line break.
                            myLeadInfo = IIf(myLeadInfo = "", myCurrentLogInfo, myLeadInfo & vbCrLf & myCurrentLogInfo)
                        ElseIf intIDX + 1 >= myDT.Rows.Count Then
                            myCurrentLogInfo = "Assigned " & myCount & " leads from " & IIf(myNewLogEntry.PreviousUser = "", "NO USER", GetUserFileAsName(myNewLogEntry.PreviousUser)) & " TO " & IIf(myNewLogEntry.CurrentUser = "", "NO USER", GetUserFileAsName(myNewLogEntry.CurrentUser))
                            myLeadInfo = IIf(myLeadInfo = "", myCurrentLogInfo, myLeadInfo & vbCrLf & myCurrentLogInfo)
                        End If

                        'if the current user is not no user then increment the user
                        If chkNoUser.Checked = False Then
                            ' Round-robin step: after a full block, move to the next selected user
                            ' if one is left, otherwise stop. For example, three users, limit 5
                            ' and 20 leads assign leads 1-5, 6-10 and 11-15, then exit with 5
                            ' leads untouched.
                            If myCount >= CDbl(txtUserLimit.Text) And myCurrentUserIDX < myUsersToAssignTo - 1 Then
                                myCurrentUserIDX += 1
                                myCurrentUser = gexUsers.GetRow(myCurrentUserIDX).Cells("Hidden_UserID").Text
                                myCount = 0
                            ElseIf myCount >= CDbl(txtUserLimit.Text) Then
                                Exit For
                            End If
                        Else
                            ' Unassigning stops after limit leads. For example, limit 10 with 25
                            ' matches releases the first 10 in query order.
                            If myCount >= CDbl(txtUserLimit.Text) Then
                                Exit For
                            End If
                        End If
                    Next

                    ' The form is reset before the question, so the summary kept in myLeadInfo is
                    ' the only record of what this dialog did.
                    ClearForm()

                    ' Only Yes shows the log; No and Cancel both leave the form at its narrow
                    ' width.
                    If StandardQuestion("Leads have been assigned.  Would you like to view the log?", _
                    MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "TalneVio") = MsgBoxResult.Yes Then
                        txtAssignmentLog.Text = myLeadInfo
                        Me.Width = FormWithLogWidth
                    End If        'end of view log
                End If      'end of count = 0
            End If            'end of if just get count is false
        End With

    End Function


    ''' <summary>
    ''' Chooses the base lead query and adds the team join only when team filtering is on, so that
    ''' AppendSearchCriteria can refer to ABRT. It then appends the filters.
    ''' </summary>
    Private Function CreateSQL() As String
        Dim mySQL As String

        'determine the sql to use to retrieve the leads to assign
        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" AndAlso ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then
            ' The LEFT JOIN on the import batch keeps leads without a batch in the base set. Any
            ' date filter on ImportBatchImportDateTime added later excludes them, because a
            ' comparison with NULL is never true.
            mySQL = "SELECT DISTINCT LeadUC FROM tblLeads LDS INNER JOIN tblAddressBook AB ON LDS.LeadABookUC_FK = AB.ABookUniqueCode INNER JOIN dbo.tblABookRelatedTeam ABRT ON ABRT.ABookUniqueCode_FK = AB.ABookUniqueCode  LEFT JOIN tblImportBatch IB ON IB.ImportBatchUC = AB.ABookImportBatchUC_FK"
        Else
            mySQL = "SELECT DISTINCT LeadUC FROM tblLeads LDS INNER JOIN tblAddressBook AB ON LDS.LeadABookUC_FK = AB.ABookUniqueCode LEFT JOIN tblImportBatch IB ON IB.ImportBatchUC = AB.ABookImportBatchUC_FK"
        End If


        Return AppendSearchCriteria(mySQL)
    End Function


    ''' <summary>
    ''' Builds the WHERE clause from the mode, the batch and date controls and the copied fields,
    ''' and may first add a location join to the FROM part. Deleted leads and deleted address-book
    ''' entries are always excluded, so the clause is never empty.
    ''' </summary>
    Private Function AppendSearchCriteria(ByVal sql As String) As String
        Dim mySQL As String
        Dim intBatchUC As Integer
        Dim myAddedWhere As String

        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" AndAlso ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then
            myAddedWhere = "LeadIsDeleted = 0 AND ABookDeleted = 0 AND ABRT.TeamUC_FK IN (" & MyTeams & ") "
        Else
            myAddedWhere = "LeadIsDeleted = 0 AND ABookDeleted = 0"
        End If

        ' Each mode adds its own fixed LeadAssignmentStatusUC_FK value. The assigned mode also
        ' restricts to the user chosen in cmbAssignTo, with single quotes doubled so the key stays
        ' inside the SQL literal.
        Select Case myAssignmentMode
            Case eAssignmentMode.eAssigned
                myAddedWhere = myAddedWhere & " AND LeadAssignmentStatusUC_FK = " & 1 & " AND LeadUserID_FK = '" & Replace(GetComboSelectionValue(cmbAssignTo), "'", "''") & "'"
            Case eAssignmentMode.eNeverAssigned
                myAddedWhere = myAddedWhere & " AND LeadAssignmentStatusUC_FK = " & 2
            Case eAssignmentMode.eReturned
                myAddedWhere = myAddedWhere & " AND LeadAssignmentStatusUC_FK = " & 3
        End Select

        If cmbBatchName.Text <> "" Then

            ' Only a positive key narrows by batch; zero or a negative value leaves all batches
            ' in.
            intBatchUC = GetComboSelectionValue(cmbBatchName)
            If intBatchUC > 0 Then
                myAddedWhere = myAddedWhere & " AND ABookImportBatchUC_FK= " & intBatchUC

            End If
        End If

        ' Date bounds are inclusive and put the control text, as displayed, into the SQL literal.
        ' Either bound may be given alone.
        If (dtStartDate.Text & "") <> "" And (dtEndDate.Text & "") <> "" Then
            myAddedWhere = myAddedWhere & " AND ImportBatchImportDateTime >= '" & dtStartDate.Text & "' " & "AND ImportBatchImportDateTime <= '" & dtEndDate.Text & "'"
        ElseIf (dtStartDate.Text & "") <> "" Then
            myAddedWhere = myAddedWhere & " AND ImportBatchImportDateTime >= '" & dtStartDate.Text & "'"
        ElseIf (dtEndDate.Text & "") <> "" Then
            myAddedWhere = myAddedWhere & " AND ImportBatchImportDateTime <= '" & dtEndDate.Text & "'"
        End If

        'add search by city and state join with address book
        If LeadStates <> "" Or LeadCities <> "" Then
            ' The location join is added only when a state or city filter exists. As an inner join
            ' it drops leads without a location row, which the IN filters below would drop anyway.
            sql = sql & " INNER JOIN tblABookLocation ABL ON AB.ABookUniqueCode=ABL.ABookUniqueCode_FK"

            If LeadStates <> "" Then
                ' Quotes are doubled first, then each comma becomes a closing-and-opening quote
                ' pair. For example, TX,CA becomes IN('TX','CA').
                myAddedWhere = myAddedWhere & " AND ABL.ABookLocationState IN('" & Replace(Replace(LeadStates, "'", "''"), ",", "','") & "')"
            End If
            If LeadCities <> "" Then
                myAddedWhere = myAddedWhere & " AND ABL.ABookLocationCity IN('" & Replace(Replace(LeadCities, "'", "''"), ",", "','") & "')"
            End If
        End If

        If LeadResponseStatusUCs <> "" Then
            ' When the NO RESPONSE STATUS row (-1) is selected, leads with a null or empty status
            ' are included alongside those whose key appears in the Token column returned by
            ' dbo.uft_GLB_Str2Tbl for the comma-separated list.
            If InStr(LeadResponseStatusUCs, "-1") > 0 Then
                myAddedWhere = myAddedWhere & " AND (isnull(LeadResponseStatusUC_FK, '') = '' OR LeadResponseStatusUC_FK IN (SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & Replace(LeadResponseStatusUCs, "'", "''") & "', ','))) "
            Else
                myAddedWhere = myAddedWhere & " AND LeadResponseStatusUC_FK IN (SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & Replace(LeadResponseStatusUCs, "'", "''") & "', ',')) "
            End If
        End If

        'append where to clause
        If myAddedWhere <> "" Then
            mySQL = sql & " WHERE " & myAddedWhere
        End If

        'return results
        Return mySQL
    End Function

    ''' <summary>
    ''' Returns False and shows an error only when both dates are filled and the start day is after
    ''' the end day. Times of day are ignored because .Date is compared, and an empty date always
    ''' passes.
    ''' </summary>
    Private Function ValidateDates() As Boolean
        Dim myDTStart As Date
        Dim myDTEnd As Date

        If dtStartDate.Text <> "" And dtEndDate.Text <> "" Then
            myDTStart = dtStartDate.Value
            myDTEnd = dtEndDate.Value
            If myDTStart.Date > myDTEnd.Date Then
                ValidateDates = False
            Else
                ValidateDates = True
            End If
        Else
            ValidateDates = True
        End If

        If ValidateDates = False Then
            StandardError("End Date cannot be earlier than Start Date", "TalneVio")
        End If
    End Function


    Private Sub dtEndDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtEndDate.ValueChanged
        ' The date that just changed is cleared when it makes the range invalid, and the other
        ' date is left as it was.
        If ValidateDates() = False Then
            dtEndDate.Text = ""
        End If
    End Sub


    Private Sub dtStartDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtStartDate.ValueChanged
        If ValidateDates() = False Then
            dtStartDate.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Checks the inputs before AssignLeads queries anything, and returns False after showing a
    ''' message on the first rule that fails. Counting skips the user and limit checks, so in the
    ''' assigned mode a count needs only the assign-from user.
    ''' </summary>
    Private Function ValidateAssignments(ByVal GetCount As Boolean)
        Dim mySQL As String
        ValidateAssignments = True

        Select Case myAssignmentMode


            Case eAssignmentMode.eAssigned

                ' In the assigned mode the query filters on this user, so it is required even for
                ' a count.
                If cmbAssignTo.Text = "" Then
                    StandardInformation("When assigning from Assigned Leads, you must choose the user from whom you wish to unassign", "TalneVio")
                    Return False
                End If

                If chkNoUser.Checked = False And GetCount = False Then
                    mySQL = GetCommaSeparatedStringFromGridex(gexUsers, "Hidden_UserID", False, "", ",")

                    If mySQL = "" Then
                        StandardError("You must select which users you would like to assign leads to.", _
                        "TalneVio")
                        Return False
                    End If
                    ' Wrapping both the list and the key in commas makes the search match whole
                    ' keys only. For example, key ab is found in ,ab,cd, but not in ,xab,.
                    If InStr(1, "," & mySQL & ",", "," & CType(GetComboSelectionValue(cmbAssignTo), String) & ",") > 0 Then
                        StandardError("You may not choose to assign leads to the same user from whom you are assigning the leads.", _
                        "TalneVio")
                        Return False
                    End If
                ElseIf chkNoUser.Checked And GetCount = False Then
                    ' No User and a list of target users exclude each other, because AssignLeads
                    ' ignores the grid when No User is checked.
                    If GetCommaSeparatedStringFromGridex(gexUsers, "Hidden_UserID", False, "", ",") <> "" Then
                        StandardError("You cannot select to assign to users and to 'No User' in one batch assignment", "TalneVio")
                        Return False
                    End If
                End If
            ' The other modes need no checks beyond the limit.
            Case eAssignmentMode.eNeverAssigned
            Case eAssignmentMode.eReturned

        End Select

        'check the user limit
        If GetCount = False Then
            If txtUserLimit.Text = "" Then
                If chkNoUser.Checked = False Then
                    StandardError("You must enter a limit of how many leads to assign per user selected", "TalneVio")
                    Return False
                Else
                    StandardError("You must enter the number of leads to unassign.", "TalneVio")
                    Return False

                End If
            ElseIf Not IsNumeric(txtUserLimit.Text) OrElse CDbl(txtUserLimit.Text) <= 0 Then
                ' IsNumeric is tested before CDbl, so text such as abc gives a message instead of
                ' a conversion error. Fractional limits pass: 2.5 lets each user take 3 leads,
                ' since the count must reach 2.5.
                StandardError("Limit amount must be greater than zero", "TalneVio")
                Return False
            ElseIf gexUsers.RowCount <= 0 And Not (optAssign.Checked And chkNoUser.Checked) Then
                StandardError("Please select the users to whom you want to assign the leads", "TalneVio")
                Return False
            End If
        End If
    End Function


#Region "Form Mode"

    ''' <summary>
    ''' Maps the checked option to myAssignmentMode and shows only the controls that mode uses. The
    ''' status chooser appears for assigned and returned leads, and the assign-from combo and No
    ''' User box appear for assigned leads only.
    ''' </summary>
    Private Function SetFormMode()

        If optAssign.Checked Then
            myAssignmentMode = eAssignmentMode.eAssigned
            cmdStatus.Visible = True
            gexStatus.Visible = True
            lblAssignTo.Visible = True
            cmbAssignTo.Visible = True
            chkNoUser.Visible = True

        ElseIf optNeverAssign.Checked Then
            myAssignmentMode = eAssignmentMode.eNeverAssigned
            cmdStatus.Visible = False
            gexStatus.Visible = False
            lblAssignTo.Visible = False
            cmbAssignTo.Visible = False
            chkNoUser.Visible = False
        ElseIf optReturn.Checked Then
            myAssignmentMode = eAssignmentMode.eReturned
            cmdStatus.Visible = True
            gexStatus.Visible = True
            lblAssignTo.Visible = False
            cmbAssignTo.Visible = False
            chkNoUser.Visible = False
        End If
    End Function

    ''' <summary>
    ''' This handler and the two below all run SetFormMode. A switch between options can fire more
    ''' than one of them, which has no further effect because SetFormMode reads whichever option is
    ''' currently checked.
    ''' </summary>
    Private Sub optAssign_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAssign.CheckedChanged
        SetFormMode()
    End Sub

    Private Sub optNeverAssign_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNeverAssign.CheckedChanged
        SetFormMode()
    End Sub

    Private Sub optReturn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optReturn.CheckedChanged
        SetFormMode()
    End Sub


#End Region

#Region "Assignment Log"

    Private Function GetAssignmentLogEntryToView(ByVal myLeadAssignmentLog) As String

    End Function

#End Region

#End Region

    ''' <summary>
    ''' Returns to the narrow width, hiding the log panel that AssignLeads shows.
    ''' </summary>
    Private Sub cmdCloseLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCloseLog.Click
        Me.Width = FormWithoutLogWidth
    End Sub

End Class
