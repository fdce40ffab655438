''' <summary>
''' A modal window for administering security: each user's group and individual rights, the security
''' groups and their rights, supervisor-to-underling and boss-to-assistant links, and teams with
''' their members. LoadLists fills every grid, picks the starting user and group, and sets `loading`
''' so the selection handlers do not refetch while the grids fill. After that, the selection and
''' click handlers keep the chosen user, group, supervisor, boss and team in fields and redraw the
''' rights grids through UpdateLists. Rights are edited as HasRight checkboxes in in-memory
''' DataTables, and the save buttons write each row back through SRBLUserSecurity. Each save then
''' reloads the logged-in user's process-wide rights and the flags and lists built from them. The
''' Admin group and team 1 are special cases: Admin rights are kept checked and the group cannot be
''' deleted, and saves are refused if they would leave no Admin user or no member on team 1.
''' </summary>
Public Class SecurityRightsForm

    ''' <summary>
    ''' Names the tab pages in their order: users, groups, supervisors, assistants, teams. The
    ''' openers select tabs 0 and 1 directly, and the Load handler addresses the teams tab as index
    ''' 4, which matches etabTeams.
    ''' </summary>
    Private Enum etabPages
        etabUsers
        etabGroups
        etabSupervisors
        etabAssistants
        etabTeams
    End Enum

    ''' <summary>
    ''' User whose rights fill gexSecurityRightsUsers. It is set by OpenForUser, by the first-row
    ''' fallback in LoadLists and by the gexUsers selection and click handlers, and UpdateLists
    ''' reads it.
    ''' </summary>
    Private mUserID As String
    ''' <summary>
    ''' Group whose rights fill gexSecurityRightsLevels. It comes from the selected user's group or
    ''' from the row picked in gexSecurityLevels.
    ''' </summary>
    Private mGroupID As String
    ''' <summary>
    ''' True while LoadLists runs, so the users and levels selection and click handlers skip
    ''' UpdateLists while the grids are being filled.
    ''' </summary>
    Dim loading As Boolean
    Dim dtUsers As New DataTable
    Dim dtLevels As New DataTable
    ''' <summary>
    ''' One row per security right, with a HasRight checkbox, bound to gexSecurityRightsUsers. Edits
    ''' land here, and cmdSaveUser reads the flags back to write the user's rights.
    ''' </summary>
    Dim dtUserRights As New DataTable
    ''' <summary>
    ''' Same layout as dtUserRights, but bound to gexSecurityRightsLevels. cmdSaveLevel writes every
    ''' row of it to the group named in txtSecurityLevel.
    ''' </summary>
    Dim dtLevelRights As New DataTable
    ''' <summary>
    ''' True from cmdNew until a level is selected or saved. While it is True, cmdSaveLevel refuses
    ''' a name that already exists instead of updating that group.
    ''' </summary>
    Dim newGroup As Boolean
    ''' <summary>
    ''' Combo text captured on a click, before the user picks another entry.
    ''' cmbSecurityLevel_TextChanged compares the rights of this old group with those of the new
    ''' one.
    ''' </summary>
    Dim oldGroup As String
    ''' <summary>
    ''' Form that opened this one through OpenForUser. After a save, its UserControl1 is refreshed
    ''' so it shows the new groups or user data.
    ''' </summary>
    Dim caller As New UserForm
    Dim dtSupervisors As New DataTable
    ''' <summary>
    ''' Rebuilt each time a supervisor is selected, with an IsUnderling checkbox per user. The whole
    ''' table goes to AddSupervisorAndAllUnderlings on save.
    ''' </summary>
    Dim dtUnderlings As New DataTable
    Dim dtBosses As New DataTable
    ''' <summary>
    ''' Rebuilt each time a boss is selected, with an IsAssistant checkbox per user. The whole table
    ''' goes to AddBossAndAllAssistants on save.
    ''' </summary>
    Dim dtAssistants As New DataTable
    Dim mSupervisor As String
    Dim mBoss As String
    ''' <summary>
    ''' Members of the selected team. Admin is its only editable column, and that column is renamed
    ''' for the duration of the contact chooser.
    ''' </summary>
    Dim dtTeamMembers As New DataTable
    ''' <summary>
    ''' Key of the selected team. 0 marks a team not yet saved, and 1 is the IS Admin team, which
    ''' cannot be renamed or deleted and must keep a member.
    ''' </summary>
    Dim mTeamUC As Long
    Dim mTeam As New ZallaLix.clsTeams
    ''' <summary>
    ''' Comma-separated user IDs of the team being saved. FillTeamMembersCollectionObject fills it
    ''' only when both EnableTeams and FilterByTeams are "True", and SaveTeamMembersCollection
    ''' splits it.
    ''' </summary>
    Dim userstring As String
    ''' <summary>
    ''' True while UpdateTeamList refills gexTeams, so gexTeams_SelectionChanged keeps the current
    ''' mTeamUC instead of reading it from a half-filled grid.
    ''' </summary>
    Dim loadingteams As Boolean
    Dim tabPages As etabPages

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Opens a fresh instance on the groups tab (index 1). It is shown through the main form's
    ''' dialog host and disposed once that call returns.
    ''' </summary>
    Public Shared Sub OpenForSecurityLevel()
        Dim frmSecurityRights As New SecurityRightsForm
        frmSecurityRights.LoadLists()
        frmSecurityRights.tabSecurity.SelectedIndex = 1

        TalneVioApp.MainForm.DisplayDialogForm(frmSecurityRights)
        frmSecurityRights.Dispose()
    End Sub

    ''' <summary>
    ''' Preselects the given user and that user's group, and remembers the calling UserForm so its
    ''' fields can be refreshed after a save. The form then opens modally on the users tab and is
    ''' disposed when it closes.
    ''' </summary>
    Public Sub OpenForUser(ByVal username As String, ByVal whocalled As UserForm)
        mUserID = username
        mGroupID = TalneVio.Global.Functions.User.GetGroupIDFromUserID(mUserID)
        caller = whocalled

        LoadLists()

        Me.tabSecurity.SelectedIndex = 0

        Me.ShowDialog()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Fills everything in a fixed order: the group combo, the three user grids, the selected user
    ''' and that user's rights, the groups grid, the selected group and its rights, and finally the
    ''' teams list. `loading` stays True throughout, so the grid events raised by filling do not
    ''' call UpdateLists.
    ''' </summary>
    Private Sub LoadLists()

        Dim i As Integer
        Dim strSQL As String
        Dim dsNewUser As DataSet
        Dim dtSecGroups As New DataTable
        Dim objUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        dsNewUser = New DataSet

        loading = True

        ' The aliases are swapped: the description is aliased Value and the group ID is aliased
        ' Display. The combo therefore shows group IDs, which is why cmbSecurityLevel.Text is
        ' compared with "Admin" and passed as a group ID elsewhere.
        strSQL = "SELECT UserSecurityGroupDescription AS Value, UserSecurityGroupID AS Display FROM tblUserSecurityGroups ORDER BY UserSecurityGroupID"
        TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbSecurityLevel, strSQL, True, False)

        Dim objBLAB As New SRBusinessLogic.SRBLUserSecurity

        ' One user query feeds the users, supervisors and bosses grids, filtered by the team
        ' settings and the current user's teams. The supervisor and boss handlers reuse this
        ' builder, adding a computed column in the 8th argument and a WHERE condition in the 10th.
        strSQL = objBLAB.GetUsersForUserSQL(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "HiddenUC", "File As", "", "AB.ABookFileAs", "AB.ABookFileAs", "", "", "", "")

        dtUsers = TalneVio.Global.Functions.GridEx.FillGridExWithSql(gexUsers, strSQL, False, True, True, False, True, False, False, False, False)
        dtSupervisors = TalneVio.Global.Functions.GridEx.FillGridExWithSql(gexSupervisors, strSQL, False, True, True, False, True, False, False, False, False)
        dtBosses = TalneVio.Global.Functions.GridEx.FillGridExWithSql(gexBosses, strSQL, False, True, True, False, True, False, False, False, False)

        ' When no user was passed in, the first grid row's HiddenUC is taken, so this path relies
        ' on at least one user row being present.
        If Not mUserID = "" Then
            TalneVio.Global.Functions.GridEx.FindInGridex(gexUsers, "HiddenUC", mUserID, -1, True, False)
        Else
            mUserID = gexUsers.GetRow(0).Cells("HiddenUC").Value
            TalneVio.Global.Functions.GridEx.FindInGridex(gexUsers, "HiddenUC", mUserID, -1, True, False)
        End If

        ' Selects only columns of tblSecurityRights, so the join adds no data and DISTINCT folds
        ' back any duplicates it creates. HasRight starts as 0 for every right and is set in the
        ' loop below.
        strSQL = "SELECT DISTINCT CAST(0 AS bit) AS [HasRight], " & _
                "dbo.tblSecurityRights.SecurityRightsUniquecode AS HiddenUC, " & _
                "dbo.tblSecurityRights.SecurityRightsDescription  " & _
                "FROM dbo.tblSecurityRights " & _
                "LEFT OUTER JOIN (SELECT * FROM dbo.tblUserSecurityRights WHERE dbo.tblUserSecurityRights.UserID ='" & FenriLio.Functions.SQLFormat.Apostrophe(mUserID) & "') USR ON dbo.tblSecurityRights.SecurityRightsUniqueCode = USR.SecurityRightsUniqueCode " & _
                "ORDER BY SecurityRightsDescription"

        dtUserRights = TalneVio.Global.Functions.Data.GetDataTable(strSQL, False)

        ' For each right, loads the user's rights dataset and asks HasSecurityRight about that
        ' right's code. The answer replaces the placeholder HasRight value.
        If dtUserRights.Rows.Count <> 0 Then
            For i = 0 To dtUserRights.Rows.Count - 1
                dsNewUser = TalneVio.Global.Functions.User.FillSecurityRightsDataSet(mUserID, "")
                If objUserSecurity.HasSecurityRight(dsNewUser, CLng(dtUserRights.Rows(i).Item("HiddenUC"))) = True Then
                    dtUserRights.Rows(i).Item("HasRight") = True
                Else
                    dtUserRights.Rows(i).Item("HasRight") = False
                End If
            Next
        End If

        ' Binds the table to the grid, so checkbox edits go straight into dtUserRights.
        TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(gexSecurityRightsUsers, dtUserRights, False, False, True, True, False, False)

        ' Here GroupUC carries the group ID and HiddenUC carries the description. txtSecurityLevel
        ' and txtDescription are later filled from these two columns.
        strSQL = "SELECT UserSecurityGroupID AS GroupUC, UserSecurityGroupDescription As HiddenUC FROM tblUserSecurityGroups ORDER BY UserSecurityGroupID"
        dtLevels = TalneVio.Global.Functions.GridEx.FillGridExWithSql(gexSecurityLevels, strSQL, False, True, True, False, True, False, False, False, False)

        ' Same fallback as for users: with no group known, the first row of the groups grid
        ' becomes the selected group.
        If mGroupID <> "" Then
            TalneVio.Global.Functions.GridEx.FindInGridex(gexSecurityLevels, "GroupUC", mGroupID, -1, True, False)
        Else
            mGroupID = gexSecurityLevels.GetRow(0).Cells("GroupUC").Value
            TalneVio.Global.Functions.GridEx.FindInGridex(gexSecurityLevels, "GroupUC", mGroupID, -1, True, False)
        End If

        ' Produces the same rows as the user rights query, one per right with HasRight 0. The
        ' flags are then set from the group selected in gexSecurityLevels.
        strSQL = "SELECT DISTINCT CAST(0 AS bit) AS [HasRight], " & _
                "dbo.tblSecurityRights.SecurityRightsUniquecode AS HiddenUC, " & _
                "dbo.tblSecurityRights.SecurityRightsDescription  " & _
                "FROM dbo.tblSecurityRights " & _
                "LEFT OUTER JOIN (SELECT * FROM dbo.tblUserSecurityRights WHERE dbo.tblUserSecurityRights.UserID ='" & FenriLio.Functions.SQLFormat.Apostrophe(mUserID) & "') USR ON dbo.tblSecurityRights.SecurityRightsUniqueCode = USR.SecurityRightsUniqueCode " & _
                "ORDER BY SecurityRightsDescription"

        dtLevelRights = TalneVio.Global.Functions.Data.GetDataTable(strSQL, False)

        If dtLevelRights.Rows.Count <> 0 Then
            For i = 0 To dtLevelRights.Rows.Count - 1
                ' Reads the group from the row just selected by FindInGridex, and uses
                ' GroupHasSecurityRight rather than the dataset lookup used for users.
                If objUserSecurity.GroupHasSecurityRight(gexSecurityLevels.SelectedItems.Item(0).GetRow.Cells("GroupUC").Value, dtLevelRights.Rows(i).Item("HiddenUC")) = True Then
                    dtLevelRights.Rows(i).Item("HasRight") = True
                Else
                    dtLevelRights.Rows(i).Item("HasRight") = False
                End If
            Next
        End If

        TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(gexSecurityRightsLevels, dtLevelRights, False, False, True, True, False, False)

        ' Team settings are held as strings, so the flag is compared with the text "True".
        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" Then
            UpdateTeamList()
            gexTeams.SelectedItems.Clear()
            ' UpdateTeamList has already reset loadingteams, so the selection event takes mTeamUC
            ' and the team name from row 0 and loads that team's members.
            gexTeams.SelectedItems.Add(0) 'This throws a _SelectionChanged event.
        End If

        ' Cleared only after every grid is filled and selected, so events raised during the fill
        ' did not redraw the rights.
        loading = False

    End Sub

    ''' <summary>
    ''' These four EditingCell handlers work the same way: any edit is cancelled unless the column
    ''' caption is that grid's single checkbox column, which leaves every other column read-only.
    ''' </summary>
    Private Sub gexSecurityRightsUsers_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexSecurityRightsUsers.EditingCell
        If e.Column.Caption <> "HasRight" Then
            e.Cancel = True
        End If
    End Sub

    Private Sub gexSecurityRightsLevels_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexSecurityRightsLevels.EditingCell
        If e.Column.Caption <> "HasRight" Then
            e.Cancel = True
        End If
    End Sub

    Private Sub gexUnderlings_EditingCell(ByVal Sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexUnderlings.EditingCell
        If e.Column.Caption <> "IsUnderling" Then
            e.Cancel = True
        End If
    End Sub

    Private Sub gexAssistants_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexAssistants.EditingCell
        If e.Column.Caption <> "IsAssistant" Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Recomputes HasRight in place in both rights tables for the current mUserID and mGroupID,
    ''' then refetches the grids. The rows stay and only the flags change. Group rights are read
    ''' through FillSecurityRightsDataSet with an empty user ID and the group ID.
    ''' </summary>
    Private Sub UpdateLists()

        Dim i As Integer
        Dim dsNewUser As New DataSet
        Dim dsNewGroup As New DataSet
        Dim objUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        If dtUserRights.Rows.Count <> 0 Then
            For i = 0 To dtUserRights.Rows.Count - 1
                ' Only Nothing skips a row. An empty string is still passed to
                ' FillSecurityRightsDataSet.
                If Not mUserID Is Nothing Then
                    dsNewUser = TalneVio.Global.Functions.User.FillSecurityRightsDataSet(mUserID, "")
                    If objUserSecurity.HasSecurityRight(dsNewUser, CLng(dtUserRights.Rows(i).Item("HiddenUC"))) = True Then
                        dtUserRights.Rows(i).Item("HasRight") = True
                    Else
                        dtUserRights.Rows(i).Item("HasRight") = False
                    End If
                End If
            Next
        End If

        ' Refetch redraws the grid from the table after the flags have been changed directly in
        ' the data.
        gexSecurityRightsUsers.Refetch()

        If dtLevelRights.Rows.Count <> 0 Then
            For i = 0 To dtLevelRights.Rows.Count - 1
                If Not mGroupID Is Nothing Then
                    dsNewGroup = TalneVio.Global.Functions.User.FillSecurityRightsDataSet("", mGroupID)
                    If objUserSecurity.HasSecurityRight(dsNewGroup, CLng(dtLevelRights.Rows(i).Item("HiddenUC"))) = True Then
                        dtLevelRights.Rows(i).Item("HasRight") = True
                    Else
                        dtLevelRights.Rows(i).Item("HasRight") = False
                    End If
                End If
            Next
        End If

        gexSecurityRightsLevels.Refetch()

    End Sub

    ''' <summary>
    ''' Takes the user from column 0 of the selected row, derives that user's group and redraws both
    ''' rights grids. The combo is then set to the group, or cleared when the selection is not a
    ''' record row.
    ''' </summary>
    Private Sub gexUsers_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexUsers.SelectionChanged
        If Not loading Then
            mUserID = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, 0, True, True)
            mGroupID = TalneVio.Global.Functions.User.GetGroupIDFromUserID(mUserID)
            UpdateLists()
        End If

        ' Guards against an empty grid or one without columns, where there is no selected row to
        ' read.
        If Not gexUsers.RowCount = 0 And Not gexUsers.RootTable.Columns.Count = 0 Then
            If TalneVio.Global.Functions.GridEx.GetSelectedRowType(gexUsers) = Janus.Windows.GridEX.RowType.Record Then
                TalneVio.Global.Functions.ComboBox.SetComboSelectionDisplay(cmbSecurityLevel, TalneVio.Global.Functions.User.GetGroupIDFromUserID(mUserID))
            Else
                TalneVio.Global.Functions.ComboBox.SetComboSelectionDisplay(cmbSecurityLevel, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same refresh for the groups grid. It also copies the group ID and description into the text
    ''' boxes, locks the ID box and clears newGroup, so a later save updates this group instead of
    ''' requiring a new name.
    ''' </summary>
    Private Sub gexSecurityLevels_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexSecurityLevels.SelectionChanged
        If Not loading Then
            mGroupID = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexSecurityLevels, 0, True, True)
            UpdateLists()
        End If

        txtSecurityLevel.ReadOnly = True

        If Not gexSecurityLevels.RowCount = 0 And Not gexSecurityLevels.RootTable.Columns.Count = 0 Then
            If TalneVio.Global.Functions.GridEx.GetSelectedRowType(gexSecurityLevels) = Janus.Windows.GridEX.RowType.Record Then
                txtSecurityLevel.Text = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexSecurityLevels, "GroupUC", True, True)
                txtDescription.Text = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexSecurityLevels, "HiddenUC", True, True)

                ' The Admin group's description is locked and a notice is shown. cmdDelete refuses
                ' this group by the same name test.
                If txtSecurityLevel.Text = "Admin" Then
                    txtDescription.ReadOnly = True
                    Me.lblAdminMsg1.Visible = True
                Else
                    txtDescription.ReadOnly = False
                    Me.lblAdminMsg1.Visible = False
                End If
            Else
                txtSecurityLevel.Text = ""
                txtDescription.Text = ""
            End If
        End If

        newGroup = False
    End Sub

    ''' <summary>
    ''' Lists every other user with an IsUnderling bit. The bit is 1 when tblSupervisors links the
    ''' selected supervisor to that user, and 0 through ISNULL otherwise. The condition `UserID
    ''' &lt;&gt; supervisor` leaves the supervisor out of the list. Editing is then enabled, and
    ''' gexUnderlings_EditingCell limits it to the checkbox.
    ''' </summary>
    Private Sub gexSupervisors_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexSupervisors.SelectionChanged
        Dim strSQL As String
        Dim objUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        mSupervisor = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexSupervisors, 0, True, True)

        Dim objBLAB As New SRBusinessLogic.SRBLUserSecurity
        strSQL = objBLAB.GetUsersForUserSQL(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "HiddenUC", "File As", "", "AB.ABookFileAs", "AB.ABookFileAs", _
            "ISNULL((select CAST(1 AS bit) from dbo.tblSupervisors WHERE SupervisorID_FK = '" & FenriLio.Functions.SQLFormat.Apostrophe(mSupervisor) & "' AND UnderlingID_FK = UserID),0) AS IsUnderling", _
            "", "UserID <> '" & FenriLio.Functions.SQLFormat.Apostrophe(mSupervisor) & "'", "")

        dtUnderlings = Nothing
        dtUnderlings = TalneVio.Global.Functions.GridEx.FillGridExWithSql(gexUnderlings, strSQL, False, True, True, False, True, False, True, False, False)
        gexUnderlings.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
    End Sub

    ''' <summary>
    ''' Mirrors the supervisor handler using tblAssistants. IsAssistant is 1 where the selected boss
    ''' already has that user as an assistant, and the boss is excluded from the list.
    ''' </summary>
    Private Sub gexBosses_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexBosses.SelectionChanged
        Dim strSQL As String
        Dim objUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        mBoss = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexBosses, 0, True, True)

        Dim objBLAB As New SRBusinessLogic.SRBLUserSecurity
        strSQL = objBLAB.GetUsersForUserSQL(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "HiddenUC", "File As", "", "AB.ABookFileAs", "AB.ABookFileAs", _
            "ISNULL((select CAST(1 AS bit) from dbo.tblAssistants WHERE BossID_FK = '" & FenriLio.Functions.SQLFormat.Apostrophe(mBoss) & "' AND AssistantID_FK = UserID),0) AS IsAssistant", _
            "", "UserID <> '" & FenriLio.Functions.SQLFormat.Apostrophe(mBoss) & "'", "")

        dtAssistants = Nothing
        dtAssistants = TalneVio.Global.Functions.GridEx.FillGridExWithSql(gexAssistants, strSQL, False, True, True, False, True, False, True, False, False)
        gexAssistants.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
    End Sub

    ''' <summary>
    ''' Validates the group name and writes the group, creating it or updating it. Every right row
    ''' is then stored, the groups grid is reloaded and the saved group reselected. Finally the
    ''' combo, the logged-in user's rights and the two app flags are refreshed, along with the
    ''' caller.
    ''' </summary>
    Private Sub cmdSaveLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveLevel.Click
        Try

            Dim i As Integer
            Dim strSQL As String
            Dim objUserSecurity As New SRBusinessLogic.SRBLUserSecurity
            Dim objNewGroup As New SRBusinessLogic.SRBLUserSecurity

            Dim dstemp As New DataSet

            Dim mGroupUC As String

            ' A blank or whitespace-only name is rejected before any database call.
            If Trim(txtSecurityLevel.Text) = "" Then
                TalneVio.Global.MsgBoxes.MissingInfo("a security group")
                Exit Sub
            Else
                ' The lookup result is kept and reused below. For example, when newGroup is True
                ' and "Sales" is found, the save is refused and the fields cleared. When newGroup
                ' is False and "Sales" is not found, the group is created.
                dstemp = objUserSecurity.GetGroup(txtSecurityLevel.Text)
                If newGroup = True Then
                    If dstemp.Tables("Groups").Rows.Count > 0 Then
                        TalneVio.Global.MsgBoxes.DuplicateInfo("The security group already exists.  Please enter a different name for the security group.")
                        txtSecurityLevel.Text = ""
                        txtDescription.Text = ""
                        Exit Sub
                    End If
                End If
            End If

            mGroupUC = txtSecurityLevel.Text

            If dstemp.Tables("Groups").Rows.Count > 0 Then
                objUserSecurity.UpdateGroup(mGroupUC, txtDescription.Text)
            Else
                objUserSecurity.CreateGroup(mGroupUC, txtDescription.Text)
            End If

            ' Each right is written in one call whichever way its box is set. The third argument
            ' is False for a checked row and True for an unchecked one.
            If dtLevelRights.Rows.Count <> 0 Then
                For i = 0 To dtLevelRights.Rows.Count - 1
                    'check to see if the column in the data table is true or false and update the DB accordingly.
                    If dtLevelRights.Rows(i).Item("HasRight") = True Then
                        objUserSecurity.AddGroupSecurityRight(mGroupUC, CLng(dtLevelRights.Rows(i).Item("HiddenUC")), False)
                    ElseIf dtLevelRights.Rows(i).Item("HasRight") = False Then
                        objUserSecurity.AddGroupSecurityRight(mGroupUC, dtLevelRights.Rows(i).Item("HiddenUC"), True)
                    End If
                Next
            End If

            'Reloads the group list
            strSQL = "SELECT UserSecurityGroupID AS GroupUC, UserSecurityGroupDescription AS HiddenUC FROM tblUserSecurityGroups ORDER BY UserSecurityGroupID"
            ' Reloading the grid drops its selection, so the saved group is located by its ID and
            ' selected again by position. That selection raises SelectionChanged, which reloads
            ' the text boxes and clears newGroup.
            dtLevels = TalneVio.Global.Functions.GridEx.FillGridExWithSql(gexSecurityLevels, strSQL, False, True, True, False, True, False, False, False, False)
            gexSecurityLevels.SelectedItems.Clear()

            'selects the group added in the listing box
            i = TalneVio.Global.Functions.GridEx.FindInGridexGetPosition(gexSecurityLevels, "GroupUC", mGroupUC, -1, False)
            gexSecurityLevels.SelectedItems.Add(i)


            ' The user-tab combo is refilled so a newly created group can be picked for users at
            ' once.
            strSQL = "SELECT UserSecurityGroupDescription AS Value, UserSecurityGroupID AS Display FROM tblUserSecurityGroups ORDER BY UserSecurityGroupID"
            TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbSecurityLevel, strSQL, True, False)

            ' The logged-in user may belong to the edited group, so that user's rights dataset is
            ' reloaded. CanViewPrivateProperties and CanApprove are then recomputed from it.
            ZallaLix.clsSYSATRAGlobal.dsSecurityRights = TalneVio.Global.Functions.User.FillSecurityRightsDataSet(FenriLio.PublicVariables.CurrentUserID, "")

            If objNewGroup.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eViewPropertiesofOthers) = True Then TalneVioApp.CanViewPrivateProperties = True Else TalneVioApp.CanViewPrivateProperties = False
            If objNewGroup.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eApproveTransactions) = True Then TalneVioApp.CanApprove = True Else TalneVioApp.CanApprove = False

            If Not caller Is Nothing Then caller.UserControl1.PopulateCombos()

            newGroup = False

        Catch blexc As SRBusinessLogic.SRBLExceptionInvalidGroupIDLength
            TalneVio.Global.MsgBoxes.InvalidInfo("Group Name", "between 3 and 10 characters")

        Catch exc As Exception
            TalneVio.Global.ErrorHandling.HandleError(exc, "", False, False)

        End Try
    End Sub

    ''' <summary>
    ''' Hands the selected supervisor and the whole underlings table, with its IsUnderling flags, to
    ''' the business layer. The logged-in user's supervisor-based lists are then rebuilt.
    ''' </summary>
    Private Sub cmdSaveUnderlings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveUnderlings.Click
        Dim objSecurity As New SRBusinessLogic.SRBLUserSecurity

        objSecurity.AddSupervisorAndAllUnderlings(mSupervisor, dtUnderlings)

        ResetSuperviosorAndAssistantsVariables()
    End Sub

    ''' <summary>
    ''' Same as the underlings save, for the selected boss and the assistants table.
    ''' </summary>
    Private Sub cmdSaveAssistants_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveAssistants.Click
        Dim objSecurity As New SRBusinessLogic.SRBLUserSecurity

        objSecurity.AddBossAndAllAssistants(mBoss, dtAssistants)

        ResetSuperviosorAndAssistantsVariables()
    End Sub

    ''' <summary>
    ''' Prepares an empty group for entry. The ID and description are unlocked and every HasRight in
    ''' dtLevelRights is unchecked in memory only, since nothing is written until cmdSaveLevel.
    ''' newGroup is set so that save refuses an existing name.
    ''' </summary>
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click

        txtSecurityLevel.ReadOnly = False
        txtDescription.ReadOnly = False
        gexSecurityRightsLevels.Enabled = True
        txtSecurityLevel.Text = ""
        txtDescription.Text = ""

        If dtLevelRights.Rows.Count <> 0 Then
            Dim i As Integer
            For i = 0 To dtLevelRights.Rows.Count - 1
                dtLevelRights.Rows(i).Item("HasRight") = False
            Next
        End If

        gexSecurityRightsLevels.Refetch()
        Me.lblAdminMsg1.Visible = False
        newGroup = True
    End Sub

    ''' <summary>
    ''' The locals mUserID and dtUsers hide the fields of the same name. That is why the refreshed
    ''' users grid is stored through Me.dtUsers further down.
    ''' </summary>
    Private Sub cmdSaveUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveUser.Click

        Dim i As Integer
        Dim strSQL As String
        Dim mUserID As String
        Dim objClass As New ZallaLix.clsUser
        Dim objABClass As ZallaLix.clsAddressBook
        Dim objBLUser As SRBusinessLogic.SRBLAddressBook
        Dim dtUsers As New DataTable
        Dim dsNew As New DataSet

        Dim objCanViewPrivateProperties As New SRBusinessLogic.SRBLUserSecurity

        objBLUser = New SRBusinessLogic.SRBLAddressBook

        ''need to make sure Admin's can't be dumb enough to change their security rights...
        Dim objAdmin As New SRBusinessLogic.SRBLUserSecurity

        ' No group selected in the combo means there is nothing to assign, so the save stops.
        If cmbSecurityLevel.Text = "" Then
            TalneVio.Global.MsgBoxes.StandardError("You must select a security level.", "Missing Info")
            Exit Sub
        End If

        mUserID = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True)

        ' Loads the full user record and contact so UpdateUser can resend the unchanged fields,
        ' with only the group replaced.
        objClass = objAdmin.GetUserClass(mUserID)
        objABClass = objBLUser.GetContactInfo(objClass.ABookUniqueCode_FK)

        ' Keeps at least one Admin user. Moving an Admin to another group counts the active,
        ' non-deleted Admin rows. With a count of 1 the change is refused, the combo is restored
        ' and the flags are reset from the stored rights. With two Admins the count is 2 and the
        ' change goes ahead.
        If objClass.UserSecurityGroupID = "Admin" And cmbSecurityLevel.Text <> "Admin" Then
            strSQL = "SELECT UserSecurityGroupID FROM tblUserSecurity WHERE UserSecurityGroupID='Admin' AND Deleted = 0 AND ACTIVE = 1"
            dtUsers = TalneVio.Global.Functions.Data.GetDataTable(strSQL, False)
            If dtUsers.Rows.Count = 1 Then
                TalneVio.Global.MsgBoxes.StandardError("TalneVio requires at least one user in the Admin group.  You can not change the group of this user.", "Admin Group")
                ' Restoring the text raises TextChanged, which checks every right for Admin. The
                ' loop below then resets each flag from the user's stored rights.
                cmbSecurityLevel.Text = "Admin"
                If dtUserRights.Rows.Count > 0 Then
                    For i = 0 To dtUserRights.Rows.Count - 1
                        dsNew = TalneVio.Global.Functions.User.FillSecurityRightsDataSet(mUserID, "")
                        If objAdmin.HasSecurityRight(dsNew, CLng(dtUserRights.Rows(i).Item("HiddenUC"))) Then
                            dtUserRights.Rows(i).Item("HasRight") = True
                        Else
                            dtUserRights.Rows(i).Item("HasRight") = False
                        End If
                    Next
                End If
                gexSecurityRightsUsers.Refetch()
                Exit Sub
            End If
        End If

        ' The group change is written first, so the group checks below compare against the newly
        ' chosen group.
        objAdmin.UpdateUser(objClass.UserID, objClass.Password, cmbSecurityLevel.Text, objABClass, _
            objClass.Active, objClass.EmailUserName, objClass.EmailPassword, Nothing)

        ' Reconciles per-user entries with the new group, using UserOnlyHasSecurityRight results
        ' of 1, 0 and -1. In effect, an entry is added only where the checkbox differs from what
        ' the group grants, and removed where they agree. For example, if the group grants right
        ' 12 and its box is unchecked, a result of 0 adds an entry with the flag True.
        If dtUserRights.Rows.Count > 0 Then
            For i = 0 To dtUserRights.Rows.Count - 1
                ' Checked row: any -1 entry is removed first. If the group grants the right, a 1
                ' entry is also removed. If the group does not grant it, a 0 result adds an entry
                ' with the flag False.
                If dtUserRights.Rows(i).Item("HasRight") = True Then
                    If objAdmin.UserOnlyHasSecurityRight(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True), dtUserRights.Rows(i).Item("HiddenUC")) = -1 Then
                        objAdmin.RemoveUserSecurityRight(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True), dtUserRights.Rows(i).Item("HiddenUC"))
                    End If
                    If objAdmin.GroupHasSecurityRight(cmbSecurityLevel.Text, dtUserRights.Rows(i).Item("HiddenUC")) Then
                        If objAdmin.UserOnlyHasSecurityRight(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True), dtUserRights.Rows(i).Item("HiddenUC")) = 1 Then
                            objAdmin.RemoveUserSecurityRight(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True), dtUserRights.Rows(i).Item("HiddenUC"))
                        End If
                    Else
                        If objAdmin.UserOnlyHasSecurityRight(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True), dtUserRights.Rows(i).Item("HiddenUC")) = 0 Then
                            objAdmin.AddUserSecurityRight(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True), dtUserRights.Rows(i).Item("HiddenUC"), False)
                        End If
                    End If
                ElseIf dtUserRights.Rows(i).Item("HasRight") = False Then
                    If objAdmin.UserOnlyHasSecurityRight(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True), dtUserRights.Rows(i).Item("HiddenUC")) = 1 Then
                        objAdmin.RemoveUserSecurityRight(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True), dtUserRights.Rows(i).Item("HiddenUC"))
                    End If
                    If objAdmin.GroupHasSecurityRight(cmbSecurityLevel.Text, dtUserRights.Rows(i).Item("HiddenUC")) = False Then
                        If objAdmin.UserOnlyHasSecurityRight(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True), dtUserRights.Rows(i).Item("HiddenUC")) = -1 Then
                            objAdmin.RemoveUserSecurityRight(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True), dtUserRights.Rows(i).Item("HiddenUC"))
                        End If
                    Else
                        If objAdmin.UserOnlyHasSecurityRight(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True), dtUserRights.Rows(i).Item("HiddenUC")) = 0 Then
                            objAdmin.AddUserSecurityRight(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True), dtUserRights.Rows(i).Item("HiddenUC"), True)
                        End If
                    End If
                End If
            Next
        End If

        Dim objBLAB As New SRBusinessLogic.SRBLUserSecurity
        ' Reloads the users grid and reselects the saved user by position, since refilling the
        ' grid clears the selection.
        strSQL = objBLAB.GetUsersForUserSQL(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "HiddenUC", "Display", "", "AB.ABookFileAs", "AB.ABookFileAs", "", "", "", "")
        Me.dtUsers = TalneVio.Global.Functions.GridEx.FillGridExWithSql(gexUsers, strSQL, False, True, True, False, True, False, False, False, False)
        gexUsers.SelectedItems.Clear()
        i = TalneVio.Global.Functions.GridEx.FindInGridexGetPosition(gexUsers, "HiddenUC", mUserID, -1, False)
        gexUsers.SelectedItems.Add(i)

        ' The edited user may be the logged-in user, so that user's rights and the two app flags
        ' are rebuilt.
        ZallaLix.clsSYSATRAGlobal.dsSecurityRights = TalneVio.Global.Functions.User.FillSecurityRightsDataSet(FenriLio.PublicVariables.CurrentUserID, "")

        If objCanViewPrivateProperties.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eViewPropertiesofOthers) = True Then TalneVioApp.CanViewPrivateProperties = True Else TalneVioApp.CanViewPrivateProperties = False
        If objCanViewPrivateProperties.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eApproveTransactions) = True Then TalneVioApp.CanApprove = True Else TalneVioApp.CanApprove = False

        'need to update the Supervisor and Assistant variables and lists
        ResetSuperviosorAndAssistantsVariables()

        ' Sends the freshly reloaded user record to the calling form so its fields show the saved
        ' group.
        If Not caller Is Nothing Then
            objClass = objAdmin.GetUserClass(mUserID)
            caller.UserControl1.PopulateDataFields(objClass)
        End If

    End Sub

    ''' <summary>
    ''' Refuses to delete Admin, then asks for confirmation and refuses a group still in use.
    ''' Otherwise the group's rights are deleted before the group, and both the groups grid and the
    ''' combo are reloaded.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim MsgboxResult As Microsoft.VisualBasic.MsgBoxResult
        Dim objUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        If txtSecurityLevel.Text = "Admin" Then
            TalneVio.Global.MsgBoxes.StandardError("The Admin group is a system-defined group and can not be edited or deleted.", "Can Not Delete")
            Exit Sub
        End If

        MsgboxResult = TalneVio.Global.MsgBoxes.Delete()

        If MsgboxResult = vbYes Then
            'need to check if this group has been used
            If TalneVio.Global.Functions.Misc.CheckIfInUse(FenriLio.Enums.eTables.eUserSecurityGroupsTable, txtSecurityLevel.Text) = True Then
                TalneVio.Global.MsgBoxes.StandardError("This security group is in use.  Cannot delete!", "Can Not Delete")
                Exit Sub
            Else
                objUserSecurity.DeleteGroupRights(txtSecurityLevel.Text)
                objUserSecurity.DeleteGroup(txtSecurityLevel.Text)

                Dim strSQL As String
                strSQL = "SELECT UserSecurityGroupID AS GroupUC, UserSecurityGroupDescription AS HiddenUC FROM tblUserSecurityGroups ORDER BY UserSecurityGroupID"
                dtLevels = TalneVio.Global.Functions.GridEx.FillGridExWithSql(gexSecurityLevels, strSQL, False, True, True, False, True, False, False, False, False)

                strSQL = "SELECT UserSecurityGroupDescription AS Value, UserSecurityGroupID AS Display FROM tblUserSecurityGroups ORDER BY UserSecurityGroupID"
                TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbSecurityLevel, strSQL, True, False)
            End If

        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Previews on the checkboxes what switching the user to the new group would change, without
    ''' saving. Admin checks everything. For other groups, a right that came from oldGroup but is
    ''' not in the new group is unchecked, and one the new group adds is checked. Rows where
    ''' UserOnlyHasSecurityRight returns 1 (for checked) or -1 (for unchecked) keep their state. The
    ''' locals newGroup and mUserID hide the fields of the same names.
    ''' </summary>
    Private Sub cmbSecurityLevel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSecurityLevel.TextChanged
        Dim i As Integer
        Dim mUserID As String
        Dim newGroup As String
        Dim objUserSecurity As New SRBusinessLogic.SRBLUserSecurity
        Dim objClass As New ZallaLix.clsUser

        mUserID = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "HiddenUC", True, True)
        objClass = objUserSecurity.GetUserClass(mUserID)

        newGroup = cmbSecurityLevel.Text

        If cmbSecurityLevel.Text = "Admin" Then
            For i = 0 To dtUserRights.Rows.Count - 1
                dtUserRights.Rows(i).Item("HasRight") = True
            Next
            Me.lblAdminMsg.Visible = True
        Else
            Me.lblAdminMsg.Visible = False
            If dtUserRights.Rows.Count <> 0 Then
                For i = 0 To dtUserRights.Rows.Count - 1
                    If dtUserRights.Rows(i).Item("HasRight") = True Then
                        ' Example: oldGroup grants right 5 and the new group does not. A checked
                        ' right 5 without a 1 entry becomes unchecked.
                        If objUserSecurity.UserOnlyHasSecurityRight(mUserID, dtUserRights.Rows(i).Item("HiddenUC")) <> 1 Then
                            If objUserSecurity.GroupHasSecurityRight(oldGroup, dtUserRights.Rows(i).Item("HiddenUC")) = True Then
                                If objUserSecurity.GroupHasSecurityRight(newGroup, dtUserRights.Rows(i).Item("HiddenUC")) = False Then
                                    dtUserRights.Rows(i).Item("HasRight") = False
                                End If
                            End If
                        End If
                    ElseIf dtUserRights.Rows(i).Item("HasRight") = False Then
                        ' Example: oldGroup lacks right 7 and the new group grants it. An
                        ' unchecked right 7 without a -1 entry becomes checked.
                        If objUserSecurity.UserOnlyHasSecurityRight(mUserID, dtUserRights.Rows(i).Item("HiddenUC")) <> -1 Then
                            If objUserSecurity.GroupHasSecurityRight(oldGroup, dtUserRights.Rows(i).Item("HiddenUC")) = False Then
                                If objUserSecurity.GroupHasSecurityRight(newGroup, dtUserRights.Rows(i).Item("HiddenUC")) = True Then
                                    dtUserRights.Rows(i).Item("HasRight") = True
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            gexSecurityRightsUsers.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Captures the group before the user picks another entry, for TextChanged to compare against.
    ''' A change made without a click compares with whatever was captured last.
    ''' </summary>
    Private Sub cmbSecurityLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSecurityLevel.Click
        oldGroup = cmbSecurityLevel.Text
    End Sub

    ''' <summary>
    ''' Repeats the SelectionChanged logic, so clicking the row that is already selected still
    ''' reloads its rights and text boxes.
    ''' </summary>
    Private Sub gexSecurityLevels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gexSecurityLevels.Click
        If Not loading Then
            mGroupID = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexSecurityLevels, 0, True, True)
            UpdateLists()
        End If

        txtSecurityLevel.ReadOnly = True

        If Not gexSecurityLevels.RowCount = 0 And Not gexSecurityLevels.RootTable.Columns.Count = 0 Then
            If TalneVio.Global.Functions.GridEx.GetSelectedRowType(gexSecurityLevels) = Janus.Windows.GridEX.RowType.Record Then
                txtSecurityLevel.Text = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexSecurityLevels, "GroupUC", True, True)
                txtDescription.Text = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexSecurityLevels, "HiddenUC", True, True)

                If txtSecurityLevel.Text = "Admin" Then
                    txtDescription.ReadOnly = True
                    Me.lblAdminMsg1.Visible = True
                Else
                    txtDescription.ReadOnly = False
                    Me.lblAdminMsg1.Visible = False
                End If
            Else
                txtSecurityLevel.Text = ""
                txtDescription.Text = ""

            End If
        End If

        newGroup = False

    End Sub

    ''' <summary>
    ''' Repeats the users SelectionChanged logic for a click on the already selected row. The combo
    ''' is set from mGroupID here rather than by looking the group up again.
    ''' </summary>
    Private Sub gexUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gexUsers.Click
        If Not loading Then
            mUserID = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, 0, True, True)
            mGroupID = TalneVio.Global.Functions.User.GetGroupIDFromUserID(mUserID)
            UpdateLists()
        End If

        If Not gexUsers.RowCount = 0 And Not gexUsers.RootTable.Columns.Count = 0 Then
            If TalneVio.Global.Functions.GridEx.GetSelectedRowType(gexUsers) = Janus.Windows.GridEX.RowType.Record Then
                TalneVio.Global.Functions.ComboBox.SetComboSelectionDisplay(cmbSecurityLevel, mGroupID)
            Else
                TalneVio.Global.Functions.ComboBox.SetComboSelectionDisplay(cmbSecurityLevel, "")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Centres the form. The teams tab (index 4) is shown only when teams are enabled and the
    ''' logged-in user is an IS admin.
    ''' </summary>
    Private Sub SecurityRightsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TalneVio.Global.Functions.Display.CenterForm(Me)

        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" Then
            If FenriLio.PublicVariables.IAmISAdmin = True Then tabSecurity.TabPages.Item(4).TabVisible = True Else tabSecurity.TabPages.Item(4).TabVisible = False
        Else
            tabSecurity.TabPages.Item(4).TabVisible = False
        End If
    End Sub

    ''' <summary>
    ''' Releases the form from the main form's dialog host, then closes and disposes it. Close also
    ''' raises the Closing handler, which makes the same CloseDialogForm call; that handler also
    ''' covers closing through the window's close box.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        TalneVioApp.MainForm.CloseDialogForm(Me)

        Me.Close()
        Me.Dispose()

    End Sub

    Private Sub SecurityRightsForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        TalneVioApp.MainForm.CloseDialogForm(Me)
    End Sub

    ''' <summary>
    ''' Rebuilds the process-wide supervisor and assistant data for the logged-in user, not for the
    ''' user being edited. The dataset is loaded first because every list after it is derived from
    ''' it. The all-contacts list depends on dsSecurityRights, which cmdSaveUser reloads before
    ''' calling here.
    ''' </summary>
    Private Sub ResetSuperviosorAndAssistantsVariables()
        Dim objTempSecurity As New SRBusinessLogic.SRBLUserSecurity

        ZallaLix.clsSYSATRAGlobal.dsSupervisorsAndAssistants = TalneVio.Global.Functions.User.FillSupervisorsAndAssistantsDataSet(FenriLio.PublicVariables.CurrentUserID)
        FenriLio.PublicVariables.IdsForMyContactsLists = TalneVio.Global.Functions.User.GetIdsForMyContactsLists(ZallaLix.clsSYSATRAGlobal.dsSupervisorsAndAssistants, FenriLio.PublicVariables.CurrentUserID)
        FenriLio.PublicVariables.FullSAAGidsList = TalneVio.Global.Functions.User.GetUserIDsForAssortedLists(FenriLio.PublicVariables.CurrentUserID, True, True, True)
        FenriLio.PublicVariables.FullSAAGucsList = TalneVio.Global.Functions.User.GetUCsForAssortedLists(ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, True, True, True)

        ' With the right to view others' properties, IdsForAllContactsLists is set to an empty
        ' string instead of being computed.
        If objTempSecurity.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eViewPropertiesofOthers) = True Then
            FenriLio.PublicVariables.IdsForAllContactsLists = ""
        Else
            FenriLio.PublicVariables.IdsForAllContactsLists = TalneVio.Global.Functions.User.GetIdsForAllContactsLists(ZallaLix.clsSYSATRAGlobal.dsSupervisorsAndAssistants, FenriLio.PublicVariables.CurrentUserID)
        End If

        FenriLio.PublicVariables.UcsForMyPropsDealsLists = TalneVio.Global.Functions.User.GetUCsForMyPropsDealsLists(ZallaLix.clsSYSATRAGlobal.dsSupervisorsAndAssistants, ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode)
        FenriLio.PublicVariables.UcsForAllPropsDealsLists = TalneVio.Global.Functions.User.GetUCsForAllPropsDealsLists(ZallaLix.clsSYSATRAGlobal.dsSupervisorsAndAssistants, ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode)

    End Sub

    ''' <summary>
    ''' Commits the edit to dtUserRights first. While the combo shows Admin, an unchecked box is
    ''' checked again. The Static flag keeps its value between calls and stops the event that
    ''' SetSelectedCellValue raises from re-entering this logic.
    ''' </summary>
    Private Sub gexSecurityRightsUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexSecurityRightsUsers.CellValueChanged
        gexSecurityRightsUsers.UpdateData()
        Static allAdminHasRightUsersChange As Boolean
        Dim secGroupIsAdmin As Boolean
        Dim strSelectedCellCheck As String

        If allAdminHasRightUsersChange = True Then Exit Sub

        secGroupIsAdmin = (cmbSecurityLevel.Text = "Admin")
        strSelectedCellCheck = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexSecurityRightsUsers, "HasRight", True, True)

        If secGroupIsAdmin = True And TalneVio.Global.Functions.Misc.GetBooleanFromString(strSelectedCellCheck & "") = False Then
            allAdminHasRightUsersChange = True
            TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSecurityRightsUsers, "HasRight", "true", True, False)
            allAdminHasRightUsersChange = False
        End If

    End Sub

    ''' <summary>
    ''' Same guard for the groups grid. It keys off txtSecurityLevel, so every right of the Admin
    ''' group stays checked.
    ''' </summary>
    Private Sub gexSecurityRightsLevels_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexSecurityRightsLevels.CellValueChanged
        gexSecurityRightsLevels.UpdateData()
        Static allAdminHasRightLevelsChange As Boolean
        Dim secGroupIsAdmin As Boolean
        Dim strSelectedCellCheck As String

        If allAdminHasRightLevelsChange = True Then Exit Sub

        secGroupIsAdmin = (txtSecurityLevel.Text = "Admin")
        strSelectedCellCheck = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexSecurityRightsLevels, "HasRight", True, True)

        If secGroupIsAdmin = True And TalneVio.Global.Functions.Misc.GetBooleanFromString(strSelectedCellCheck & "") = False Then
            allAdminHasRightLevelsChange = True
            TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gexSecurityRightsLevels, "HasRight", "true", True, False)
            allAdminHasRightLevelsChange = False
        End If

    End Sub

    ''' <summary>
    ''' The chooser's query fragment adds HiddenAdmin, HiddenUserID and HiddenIsAdmin columns. The
    ''' Admin column is renamed HiddenAdmin to match it for the chooser, then renamed back so
    ''' EditingCell and FillTeamMembersCollectionObject find "Admin". dtTeamMembers goes to the
    ''' chooser and the grid is refetched afterwards.
    ''' </summary>
    Private Sub cmdAddRemoveTeamMember_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddRemoveTeamMembers.Click
        Dim strInusqry As String

        strInusqry = ",  CAST(0 AS bit) AS [HiddenAdmin], UserID as HiddenUserID, CAST(0 AS bit) AS [HiddenIsAdmin]"
        dtTeamMembers.Columns("Admin").ColumnName = "HiddenAdmin"

        Dim ChooseForm As New frmChooseContact
        ChooseForm.OpenChooseFormWithSearch(dtTeamMembers, "HiddenUC", 0, "Team Members", True, False, "", "", False, False, False, "", "", strInusqry, Nothing, FenriLio.Enums.eABookClassTypes.eNone, True, True, False, mTeamUC, "", False)
        dtTeamMembers.Columns("HiddenAdmin").ColumnName = "Admin"

        gexTeamMembers.Refetch()
    End Sub

    Private Sub gexTeamMembers_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexTeamMembers.EditingCell
        If e.Column.Caption <> "Admin" Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Team 1 must keep at least one member, and the trimmed name must be present and unique among
    ''' the other teams. SaveTeam runs before SaveTeamMembers because it sets mTeamUC for a new
    ''' team. Val turns a missing row into 0, so a new team (key 0) named "North" is refused only if
    ''' some team is already called "North".
    ''' </summary>
    Private Sub cmdSaveTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveTeam.Click
        If mTeamUC = 1 Then
            If dtTeamMembers.Rows.Count = 0 Then
                TalneVio.Global.MsgBoxes.StandardError("The IS Admin Team must have at least one member.", "Can Not Save")
                ' Reloads the members from the database, undoing the removals in the grid.
                FillTeamMembersForm()
                Exit Sub
            End If
        End If

        txtTeam.Text = Trim(txtTeam.Text)

        If txtTeam.Text = "" Then
            TalneVio.Global.MsgBoxes.MissingInfo("a team name")
            txtTeam.Focus()
            Exit Sub
        End If

        If Val(TalneVio.Global.Functions.Data.GetDataFromSql("SELECT TeamUC FROM tblTeams WHERE TeamUC<>" & mTeamUC & " AND TeamDescription='" & FenriLio.Functions.SQLFormat.Apostrophe(txtTeam.Text) & "'")) <> 0 Then
            TalneVio.Global.MsgBoxes.StandardWarning("The team name '" & txtTeam.Text & "' already exists.  Please enter a different name.", "TalneVio")
            txtTeam.Focus()
            Exit Sub
        End If

        SaveTeam()
        SaveTeamMembers()

        UpdateTeamList()

        ' UpdateTeamList clears the name, and it is filled again only if a row gets selected.
        ' Focus therefore goes to the box when nothing was selected.
        If txtTeam.Text = "" Then txtTeam.Focus()

    End Sub

    ''' <summary>
    ''' Saves the team built from mTeamUC and the name, then reads TeamUC back, so a new team's key
    ''' is known when its members are saved.
    ''' </summary>
    Private Sub SaveTeam()
        Dim objTeam As New SRBusinessLogic.SRBLTeams

        Dim objclsTeam As ZallaLix.clsTeams
        objclsTeam = FillTeamObject()
        objTeam.SaveTeam(objclsTeam)
        mTeamUC = Val(objclsTeam.TeamUC)
    End Sub

    ''' <summary>
    ''' Refills the teams list with every team whose key is above 0, with team 1 first and the rest
    ''' by name, and shows team 1 in blue italics. loadingteams is held during the fill. The list
    ''' then reselects mTeamUC, which lets the selection handler fill the name and members, or it
    ''' clears the selection when the key is 0.
    ''' </summary>
    Private Sub UpdateTeamList()

        Dim strSQL As String
        Dim cond As Janus.Windows.GridEX.GridEXFormatCondition

        loadingteams = True

        strSQL = "SELECT TeamUC as HiddenUC, TeamDescription FROM tblTeams WHERE TeamUC>0 ORDER BY  CASE WHEN TeamUC=1 THEN  1 ELSE 2 END, TeamDescription"
        TalneVio.Global.Functions.GridEx.FillGridExWithSql(gexTeams, strSQL, False, True, True, False, True, False, False, False, False)

        gexTeams.RootTable.FormatConditions.Clear()

        cond = New Janus.Windows.GridEX.GridEXFormatCondition(gexTeams.RootTable.Columns("HiddenUC"), Janus.Windows.GridEX.ConditionOperator.Equal, "1")
        cond.FormatStyle.ForeColor = Color.Blue
        cond.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True
        gexTeams.RootTable.FormatConditions.Add(cond)

        loadingteams = False

        ' The name is cleared here and refilled by the selection handler when a team gets
        ' selected.
        txtTeam.Text = ""
        If mTeamUC > 0 Then
            TalneVio.Global.Functions.GridEx.SetGridExSelection(gexTeams, "HiddenUC", mTeamUC)
        Else
            gexTeams.SelectedItems.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Key 0 marks an unsaved team. The members are cleared in memory only, and the delete button
    ''' is enabled.
    ''' </summary>
    Private Sub cmdNewTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewTeam.Click
        txtTeam.Text = ""
        mTeamUC = 0
        mTeam = Nothing

        lblIsAdminMsg.Visible = False
        cmdDeleteTeam.Enabled = True
        txtTeam.ReadOnly = False

        dtTeamMembers.Clear()
        gexTeamMembers.Refetch()

        txtTeam.Focus()
    End Sub

    ''' <summary>
    ''' Only a saved team, with a key above 0, can be deleted.
    ''' </summary>
    Private Sub cmdDeleteTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteTeam.Click
        If mTeamUC > 0 Then DeleteTeam()
    End Sub

    ''' <summary>
    ''' Checks every table from eDealTable to eImportBatchRelatedTeamTable in the enum for data that
    ''' uses this team, and any hit blocks deletion. After a Yes (6), the members are removed before
    ''' the team itself, and the list is reloaded with no team selected.
    ''' </summary>
    Private Sub DeleteTeam()
        Dim Tables As FenriLio.Enums.eTables
        Dim objTeam As New SRBusinessLogic.SRBLTeams
        Dim M As MsgBoxResult
        Dim dtTemp As New DataTable

        For Tables = FenriLio.Enums.eTables.eDealTable To FenriLio.Enums.eTables.eImportBatchRelatedTeamTable
            If TalneVio.Global.Functions.Misc.CheckIfInUse(Tables, mTeamUC) = True Then
                TalneVio.Global.MsgBoxes.StandardError("Data belonging to this team has already been saved.  This team can not be deleted.", "Can Not Delete")
                Exit Sub
            End If
        Next

        M = TalneVio.Global.MsgBoxes.Delete()

        If M = 6 Then
            dtTemp = objTeam.GetTeamMembers(mTeamUC)

            If dtTemp.Rows.Count > 0 Then
                objTeam.DeleteTeamMembersFromTeam(mTeamUC)
            End If

            objTeam.DeleteTeam(mTeamUC)
            mTeamUC = 0
            txtTeam.Text = ""
            UpdateTeamList()
        End If
    End Sub

    ''' <summary>
    ''' Reads the team key and name only outside UpdateTeamList. It then loads the members and locks
    ''' the name and delete button for team 1, the IS Admin team.
    ''' </summary>
    Private Sub gexTeams_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexTeams.SelectionChanged
        If Not loadingteams Then
            mTeamUC = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexTeams, "HiddenUC", True, True)
            txtTeam.Text = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexTeams, "TeamDescription", True, True)
        End If

        FillTeamMembersForm()

        If mTeamUC = 1 Then
            lblIsAdminMsg.Visible = True
            txtTeam.ReadOnly = True
            cmdDeleteTeam.Enabled = False
        Else
            lblIsAdminMsg.Visible = False
            txtTeam.ReadOnly = False
            cmdDeleteTeam.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Does the same as SelectionChanged but without the loading guard, so clicking the selected
    ''' team reloads its members and discards unsaved edits.
    ''' </summary>
    Private Sub gexTeams_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexTeams.Click
        mTeamUC = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexTeams, "HiddenUC", True, True)
        txtTeam.Text = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexTeams, "TeamDescription", True, True)

        FillTeamMembersForm()

        If mTeamUC = 1 Then
            lblIsAdminMsg.Visible = True
            txtTeam.ReadOnly = True
            cmdDeleteTeam.Enabled = False
        Else
            lblIsAdminMsg.Visible = False
            txtTeam.ReadOnly = False
            cmdDeleteTeam.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the members of mTeamUC with Admin as a placeholder, then copies each stored IsAdmin
    ''' flag into it. Edits go to Admin while the stored value stays hidden. The widths are fixed at
    ''' 215 and 50, and neither column can be resized.
    ''' </summary>
    Private Sub FillTeamMembersForm()
        Dim i As Integer
        Dim strAddToSQL As String = ""

        strAddToSQL = "SELECT DISTINCT ABookUniqueCode AS HiddenUC, AbookFileAs AS [File As], CAST(0 AS bit) AS [Admin], UserID_FK as HiddenUserID,  IsAdmin AS [HiddenIsAdmin] " & _
                "FROM tblTeamMembers TM " & _
                "INNER JOIN tblUserSecurity US ON TM.UserID_FK=US.UserID " & _
                "INNER JOIN tblAddressBook AB ON AB.AbookUniqueCode=US.AbookUniquecode_FK " & _
                "WHERE Deleted=0 AND TeamUC_FK=" & mTeamUC & " ORDER BY AbookFileAs"

        dtTeamMembers = TalneVio.Global.Functions.Data.GetDataTable(strAddToSQL, False)

        If dtTeamMembers.Rows.Count <> 0 Then
            For i = 0 To dtTeamMembers.Rows.Count - 1
                If dtTeamMembers.Rows(i).Item("HiddenIsAdmin") = True Then
                    dtTeamMembers.Rows(i).Item("Admin") = True
                Else
                    dtTeamMembers.Rows(i).Item("Admin") = False
                End If
            Next
        End If

        TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(gexTeamMembers, dtTeamMembers, True, False, True, True, False, False)

        gexTeamMembers.RootTable.Columns.Item("Admin").Width = 50
        gexTeamMembers.RootTable.Columns.Item("File As").AllowSize = False
        gexTeamMembers.RootTable.Columns.Item("Admin").AllowSize = False
        gexTeamMembers.RootTable.Columns.Item("File As").Width = 215

    End Sub

    ''' <summary>
    ''' Builds the team object from the current key and name only. A key of 0 marks a team that has
    ''' not been saved.
    ''' </summary>
    Private Function FillTeamObject() As ZallaLix.clsTeams
        Dim objTeam As New ZallaLix.clsTeams

        objTeam.TeamUC = mTeamUC
        objTeam.TeamDescription = txtTeam.Text

        Return objTeam

    End Function

    ''' <summary>
    ''' The collection is built before the save call runs, and building it fills userstring, which
    ''' SaveTeamMembersCollection reads.
    ''' </summary>
    Private Sub SaveTeamMembers()
        SaveTeamMembersCollection(FillTeamMembersCollectionObject(), mTeamUC)
    End Sub

    ''' <summary>
    ''' UpdateData commits any checkbox still being edited before the rows are read. Each row
    ''' becomes a member with its user ID (a null becomes "" through the concatenation) and its
    ''' Admin flag.
    ''' </summary>
    Private Function FillTeamMembersCollectionObject() As ZallaLix.clsTeamMemberCollection
        Dim i As Integer
        Dim objTeamMember As ZallaLix.clsTeamMember
        Dim objTeamMemberCollection As New ZallaLix.clsTeamMemberCollection

        gexTeamMembers.UpdateData()
        userstring = ""

        For i = 0 To dtTeamMembers.Rows.Count - 1
            objTeamMember = New ZallaLix.clsTeamMember
            objTeamMember.UserID_FK = dtTeamMembers.Rows(i).Item("HiddenUserID") & ""
            If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then
                userstring = IIf(userstring = "", objTeamMember.UserID_FK, userstring & "," & objTeamMember.UserID_FK)
            End If
            objTeamMember.IsAdmin = dtTeamMembers.Rows(i).Item("Admin")
            objTeamMemberCollection.Add(objTeamMember)
        Next

        Return objTeamMemberCollection

    End Function

    ''' <summary>
    ''' Splitting an empty userstring yields one empty element, so both loops still run once, with
    ''' "".
    ''' </summary>
    Private Sub SaveTeamMembersCollection(ByVal teamMemberCollection As ZallaLix.clsTeamMemberCollection, ByVal teamuc As Long)
        Dim objTeam As New SRBusinessLogic.SRBLTeams
        Dim dt As New DataTable
        Dim i As Integer
        Dim strSelectedUsers() As String
        Dim countusers As Integer

        strSelectedUsers = Split(userstring, ",")

        ' Counts how many users being saved are IS admins. If team 1 has that many members or
        ' fewer, the save is refused. For example, with team 1 holding 2 members and both being
        ' saved here, 2 <= 2 stops it.
        For i = 0 To UBound(strSelectedUsers)
            If objTeam.IamISAdmin(strSelectedUsers(i)) Then
                countusers = countusers + 1
            End If
        Next

        If countusers > 0 Then
            dt = objTeam.GetTeamMembers(1)

            If dt.Rows.Count <= countusers Then
                TalneVio.Global.MsgBoxes.StandardError("By saving the selected users to this team, there will be no users on the IS Admin Team.  You must keep at least one user on the IS Admin Team.", "Can Not Save")
                Exit Sub
            End If
        End If

        ' Each listed user is taken out of every team, so after the save below they belong only to
        ' this team.
        For i = 0 To UBound(strSelectedUsers)
            objTeam.RemoveUserFromAllTeams(strSelectedUsers(i))
        Next

        objTeam.SaveTeamMembersCollection(teamuc, teamMemberCollection)

    End Sub

End Class
