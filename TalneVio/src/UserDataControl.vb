Option Explicit On 

Public Class UserDataControl

    Private DataChangedFlag As Boolean
    Private DataLoadingFlag As Boolean

    'The reason that this server side object is class level is that 
    'we need to populate this object from a few different functions.
    Private myUser As ZallaLix.clsUser
    ''' <summary>
    ''' This table is replaced on every load by FillTeamsCollectionForm, so callers must read it
    ''' after PopulateDataFields.
    ''' </summary>
    Public dtTeams As New DataTable

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Public Sub PopulateDataFields(ByVal puser As ZallaLix.clsUser)
        '*******************************************************************************
        'Purpose: Initialize the Control's values for the given user
        'Tasks:   Populate Data and Fill ComboBoxes
        'Input:   The user to display
        'Returns: None
        '*******************************************************************************
        DataLoadingFlag = True

        myUser = puser

        'Set the Control Design Based on the Team Settings
        DesignControl()

        'Populates the ComboBoxes
        PopulateCombos()
        ' An empty UserID means a new account. It gets no field values and defaults to the Admin
        ' group.
        If myUser.UserID <> "" Then
            ' Appending "" makes a Nothing value show as empty text instead of failing.
            txtUserName.Text = myUser.UserID & ""
            txtPassword.Text = myUser.Password & ""
            txtConfirmPassword.Text = myUser.Password & ""
            [Global].Functions.ComboBox.SetComboSelectionDisplay(cmbSecurityGroup, myUser.UserSecurityGroupID & "")
            txtLastPasswordChange.Text = myUser.LastPasswordChange & ""
            If CType(myUser.IsLoggedOn, Boolean) Then
                chkLoggedIn.Checked = True
            Else
                chkLoggedIn.Checked = False
            End If
            txtLastLoginDate.Text = myUser.LastLoginDate & ""

            chkActiveUser.Checked = myUser.Active & ""
            txtEmailUserName.Text = myUser.EmailUserName & ""
            txtEmailPassword.Text = myUser.EmailPassword & ""
            txtConfirmEmailPassword.Text = myUser.EmailPassword & ""
        Else
            [Global].Functions.ComboBox.SetComboSelectionDisplay(Me.cmbSecurityGroup, "Admin")
        End If

        'Populates the Member Team for this User
        FillTeamsCollectionForm()

        ' The handlers are attached only after every field is filled, so loading values does not
        ' count as a user edit.
        RemoveHandler txtUserName.TextChanged, AddressOf DataChanged
        RemoveHandler txtPassword.TextChanged, AddressOf DataChanged
        RemoveHandler txtConfirmPassword.TextChanged, AddressOf DataChanged
        RemoveHandler cmbSecurityGroup.TextChanged, AddressOf DataChanged
        RemoveHandler txtLastPasswordChange.TextChanged, AddressOf DataChanged
        RemoveHandler chkLoggedIn.CheckedChanged, AddressOf DataChanged
        RemoveHandler txtLastLoginDate.TextChanged, AddressOf DataChanged
        RemoveHandler chkActiveUser.CheckedChanged, AddressOf DataChanged
        RemoveHandler txtEmailUserName.TextChanged, AddressOf DataChanged
        RemoveHandler txtEmailPassword.TextChanged, AddressOf DataChanged
        RemoveHandler cmdTeams.Click, AddressOf DataChanged
        AddHandler txtUserName.TextChanged, AddressOf DataChanged
        AddHandler txtPassword.TextChanged, AddressOf DataChanged
        AddHandler txtConfirmPassword.TextChanged, AddressOf DataChanged
        AddHandler cmbSecurityGroup.TextChanged, AddressOf DataChanged
        AddHandler txtLastPasswordChange.TextChanged, AddressOf DataChanged
        AddHandler chkLoggedIn.CheckedChanged, AddressOf DataChanged
        AddHandler txtLastLoginDate.TextChanged, AddressOf DataChanged
        AddHandler chkActiveUser.CheckedChanged, AddressOf DataChanged
        AddHandler txtEmailUserName.TextChanged, AddressOf DataChanged
        AddHandler txtEmailPassword.TextChanged, AddressOf DataChanged
        ' Team membership is edited through frmChoose rather than a bound field, so clicking the
        ' button is what marks the data as changed.
        AddHandler cmdTeams.Click, AddressOf DataChanged

        ' This clears any change flag raised while the fields were being filled.
        DataChangedFlag = False
        AllowEdit = True
        DataLoadingFlag = False

    End Sub

    Private Sub DesignControl()
        '*******************************************************************************
        'Purpose: Figure out which frame should be turned on and off 
        'Tasks:   Check whether Teams are enabled in order to display the proper
        '         Team Frame
        '         Control the position and size of the Account Info frame and 
        '         its controls
        '*******************************************************************************
        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" Then
            Me.gbTeamInfo.Visible = True
            ' With the team box shown at y=176, a height of 160 ends the account box at y=168 (8 +
            ' 160), so the two do not overlap.
            Me.gbAccountInfo.Height = 160
            Me.lblUserName.Top = 26
            Me.txtUserName.Top = 24
            Me.lblPassword.Top = 61
            Me.txtPassword.Top = 59
            Me.lblConfirmPassword.Top = 91
            Me.txtConfirmPassword.Top = 93
            Me.lblLastPasswordChange.Top = 127
            Me.txtLastPasswordChange.Top = 127
            ' The button and the label sit at the same position, so exactly one of them is made
            ' visible.
            If FenriLio.PublicVariables.IAmISAdmin Then
                'Display the Command Button in place of the label for control
                '*NOTE* I just put the CommandButton and the Label in the same spot 
                Me.cmdTeams.Visible = True
                Me.lblTeams.Visible = False
                If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.AllowManyTeams = "True" Then
                    'Allow Multiple Teams
                    gexTeams.Height = 95
                    Me.cmdTeams.Text = "Teams"
                Else
                    'Only allow a single team
                    gexTeams.Height = 50
                    Me.cmdTeams.Text = "Team"
                End If
            Else
                'Display the Label Only
                Me.cmdTeams.Visible = False
                Me.lblTeams.Visible = True
                If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.AllowManyTeams = "True" Then
                    'Allow Multiple Teams
                    gexTeams.Height = 95
                    Me.lblTeams.Text = "Teams"
                Else
                    'Only allow a single team
                    gexTeams.Height = 44
                    Me.lblTeams.Text = "Team"
                End If
            End If
        Else
            Me.gbTeamInfo.Visible = False
            ' 280 is the designer height, filling the column left empty when the team box is
            ' hidden.
            Me.gbAccountInfo.Height = 280
            Me.lblUserName.Top = 50
            Me.txtUserName.Top = 48
            Me.lblPassword.Top = 94
            Me.txtPassword.Top = 92
            Me.lblConfirmPassword.Top = 133
            Me.txtConfirmPassword.Top = 135
            Me.lblLastPasswordChange.Top = 180
            Me.txtLastPasswordChange.Top = 178
        End If

    End Sub

    ''' <summary>
    ''' Callers can set this back to False after saving, so later edits are tracked from a clean
    ''' state.
    ''' </summary>
    Public Property DidDataChange() As Boolean
        Get
            Return DataChangedFlag
        End Get
        Set(ByVal Value As Boolean)
            DataChangedFlag = Value
        End Set
    End Property

    Private Sub DataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '*********************************************************************
        'Purpose: a sub to find the changing of the data in the UI for the saving
        'Tasks:   Set the data changed flag to True according to the UI Events 
        'Input:   ByVal sender As System.Object
        '         ByVal e As System.EventArgs
        'Returns: None
        '**********************************************************************
        DataChangedFlag = True

    End Sub

    Public Function ValidateForm() As Boolean
        '**********************************************************************
        'Purpose: Validates the user's entries before saving
        'Tasks:   Check that the passwords match their confirmations
        '         Make sure at least one active user stays in the Admin group
        'Input:   None
        'Returns: Boolean
        '**********************************************************************
        Dim dtCheck As New DataTable
        Dim strSQL As String
        Dim result As Boolean = True

        ' The checks are chained with ElseIf, so at most one mismatch message appears per call.
        ' The admin-group checks run only when both password pairs match.
        If Me.txtPassword.Text <> Me.txtConfirmPassword.Text Then
            'We have a mismatch
            Me.txtPassword.Text = ""
            Me.txtConfirmPassword.Text = ""
            ' Both boxes are cleared, so the password and its confirmation must be typed again
            ' together.
            [Global].MsgBoxes.StandardError("Password and Confirm Password don't match, please re-enter.", "TalneVio")
            result = False
        ElseIf Me.txtEmailPassword.Text <> Me.txtConfirmEmailPassword.Text Then
            'We have a mismatch
            Me.txtEmailPassword.Text = ""
            Me.txtConfirmEmailPassword.Text = ""
            [Global].MsgBoxes.StandardError("Email Login Password and Confirm Password don't match, please re-enter.", "TalneVio")
            result = False
        Else
            'Make sure that you don't move the last active admin out of the Admin group
            If myUser.UserSecurityGroupID = "Admin" And Me.cmbSecurityGroup.Text <> "Admin" Then
                ' Both checks compare against the stored group in myUser, not the combo's earlier
                ' text. A count of exactly 1 active, non-deleted Admin blocks the change; 2 or
                ' more allow it.
                strSQL = "SELECT UserSecurityGroupID FROM tblUserSecurity " & _
                    "WHERE UserSecurityGroupID='Admin' " & _
                    "AND Active=1 " & _
                    "AND Deleted=0"

                dtCheck = [Global].Functions.Data.GetDataTable(strSQL, False)
                If dtCheck.Rows.Count = 1 Then
                    [Global].MsgBoxes.StandardError("TalneVio requires at least one active user in the Admin group.  You can not change the group of this user.", "Admin Group")
                    'Put back to admin
                    Me.cmbSecurityGroup.Text = "Admin"
                    result = False
                    ' Returning here stops the de-activation check from showing a second message
                    ' for the same save.
                    Return result
                End If
            End If


            'Make sure that you don't de-activate the last active admin
            If myUser.UserSecurityGroupID = "Admin" And Me.cmbSecurityGroup.Text = "Admin" And Me.chkActiveUser.Checked = False And myUser.Active = True Then
                strSQL = "SELECT UserSecurityGroupID FROM tblUserSecurity " & _
                    "WHERE UserSecurityGroupID='Admin' " & _
                    "AND Active=1 " & _
                    "AND Deleted=0"

                dtCheck = [Global].Functions.Data.GetDataTable(strSQL, False)
                If dtCheck.Rows.Count = 1 Then
                    [Global].MsgBoxes.StandardError("TalneVio requires at least one active user in the Admin group.  You can not de-activate this user.", "Admin Group")
                    'Put back to active
                    Me.chkActiveUser.Checked = True
                    result = False
                End If
            End If
        End If


        Return result
    End Function

    Public Sub PopulateCombos()
        '*********************************************************************
        'Purpose: Sets the contents of Comboboxes 
        'Tasks:   Called by - populate data fields 
        'Input:   none
        '**********************************************************************
        Dim strSQL As String

        ' Display is the group ID. SetComboSelectionDisplay and ValidateForm both match the combo
        ' text against IDs such as "Admin", so the ID must stay the display column.
        strSQL = "SELECT  UserSecurityGroupDescription As Value, UserSecurityGroupID as Display " & _
                 "FROM tblUserSecurityGroups " & _
                 "ORDER BY UserSecurityGroupID"

        [Global].Functions.ComboBox.FillComboboxWithSql(Me.cmbSecurityGroup, strSQL, True, False)

    End Sub

    Public Sub FillTeamsCollectionForm()
        '*********************************************************************
        'Purpose: Populates the Teams Collection Table and Grid
        'Tasks:   Called by PopulateDataFields 
        'Input:   None
        'Returns: None
        '*********************************************************************
        Dim i As Integer
        Dim strSQL As String
        Dim dr As DataRow

        ' For a new user created by someone who is not an IS admin, with team filtering on, the
        ' grid starts with only the creator's own team (MyTeams) and no Admin flag. The query
        ' matches no member ID of ' ' in practice, so it returns the column layout with no rows.
        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" And FenriLio.PublicVariables.IAmISAdmin = False And myUser.UserID = "" Then
            'If we use Teams and we master techs then assign the master techs default team
            strSQL = "SELECT DISTINCT TM.TeamUC_FK AS HiddenUC, T.TeamDescription as [Team], IsAdmin AS [HiddenIsAdmin], CAST(0 AS bit)  AS [Admin] FROM tblTeamMembers TM INNER JOIN tblTeams T ON TM.TeamUC_FK = T.TeamUC WHERE TM.UserID_FK =' ' ORDER BY TeamDescription"
            dtTeams = [Global].Functions.Data.GetDataTable(strSQL, False)
            ' Fields are set by position, so the query's column order must stay HiddenUC, Team,
            ' HiddenIsAdmin, Admin.
            dr = dtTeams.NewRow
            dr(0) = FenriLio.PublicVariables.MyTeams
            dr(1) = [Global].Functions.User.GetTeamNameFromUC(FenriLio.PublicVariables.MyTeams)
            dr(2) = False
            dr(3) = False
            dtTeams.Rows.Add(dr)
            gexTeams.EditMode = Janus.Windows.GridEX.EditMode.OnEnter
            gexTeams.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
            gexTeams.SetDataBinding(dtTeams, "")
            gexTeams.RetrieveStructure()
            For i = 0 To gexTeams.RootTable.Columns.Count - 1
                ' LCase makes the match case-insensitive, so HiddenUC and HiddenIsAdmin are both
                ' hidden.
                If LCase(gexTeams.RootTable.Columns(i).Caption) Like "hidden*" Then
                    gexTeams.RootTable.Columns(i).Visible = False
                    gexTeams.RootTable.Columns(i).ShowInFieldChooser = False
                End If
            Next
            gexTeams.AutoSizeColumns()
            gexTeams.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            gexTeams.GroupByBoxVisible = False
        Else
            ' Doubling single quotes keeps the ID inside one SQL string literal, e.g. a'b becomes
            ' a''b.
            strSQL = "SELECT DISTINCT TM.TeamUC_FK AS HiddenUC, T.TeamDescription as [Team], IsAdmin AS [HiddenIsAdmin], CAST(0 AS bit)  AS [Admin] FROM tblTeamMembers TM INNER JOIN tblTeams T ON TM.TeamUC_FK = T.TeamUC WHERE TM.UserID_FK ='" & Replace(myUser.UserID, "'", "''") & "' ORDER BY TeamDescription"

            dtTeams = [Global].Functions.Data.GetDataTable(strSQL, False)

            If dtTeams.Rows.Count <> 0 Then
                For i = 0 To dtTeams.Rows.Count - 1
                    ' The query fills Admin with a constant 0, so it is copied here from
                    ' HiddenIsAdmin for display and editing.
                    If dtTeams.Rows(i).Item("HiddenIsAdmin") = True Then
                        dtTeams.Rows(i).Item("Admin") = True
                    Else
                        dtTeams.Rows(i).Item("Admin") = False
                    End If
                Next
            End If

            [Global].Functions.GridEx.FillGridExWithDataTable(gexTeams, dtTeams, True, False, True, False, False, False)
        End If

        gexTeams.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        ' Both branches must produce columns keyed "Team" and "Admin", or these lookups fail.
        gexTeams.RootTable.Columns("Team").Width = 160
        gexTeams.RootTable.Columns("Admin").Width = 52

    End Sub

    Private Sub gexTeams_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs)
        'We don't allow selecting a team directly, instead we use the command
        '   button that opens a form containing the list of teams. By
        '   doing so in certain situations we only allow selecting teams 
        '   depending on different settings (Whether teams are enabled, whether
        '   you can add to more than one team, etc)
        If e.Column.Key <> "Role" Then
            'We only allow editing the role by using this method cause it does not
            '   exclude all the logic
            e.Cancel = True
        End If
    End Sub

    Private Sub cmdTeams_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTeams.Click
        '*******************************************************************************
        'Purpose: Loads the list of teams and launches frmChoose to fill dtTeams
        '*******************************************************************************
        Dim dt As New DataTable
        'Setup frmChoose
        dt = [Global].Functions.Data.GetDataTable("SELECT TeamUC as Hidden, TeamDescription AS [Team], CAST (0 AS bit) AS HiddenIsAdmin1, CAST (0 AS bit) AS HiddenIsAdmin2 FROM tblTeams WHERE TeamUC>0 ORDER BY  CASE WHEN TeamUC=1 THEN  1 ELSE 2 END, TeamDescription", False)
        frmChoose.OpenChooseFormWithSearch(dt, dtTeams, "Team", 1, "Teams", False, False, "", "", False, False, False, "", False, "")
    End Sub

    Private Sub gexTeams_EditingCell1(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexTeams.EditingCell
        ' Every column except Admin is locked. Admin is editable only by an IS admin or by someone
        ' who is admin over at least one team.
        If e.Column.Caption <> "Admin" Or (e.Column.Caption = "Admin" And FenriLio.PublicVariables.TeamsThatIAmAdminOver & "" = "" And FenriLio.PublicVariables.IAmISAdmin = False) Then
            'We only use the HiddenIsAdmin column to determine the Admin column, the admin column is
            'accessible only in the following cases
            '   You're using teams and you're admin of the team and I'm admin of that team
            '   You're using teams and you're admin of the team and I'm global admin
            '   You're using teams and I'm global admin
            '       In this case I can also edit HiddenIsAdmin (Technically not true, if we're adding to
            '       multiple teams both editors would have the same effect because if I'm admin of one team
            '       I guess everyhing you add is going to check admin wheteher it's for this team or some other
            '       team I'm admin of, there no logic to set the admin check only for the team on which the admin
            '       role is checked, and in my opinion we don't need it, so I solved the issue by not allowing you
            '       to edit the admin check for one team without doing it for the other teams which I'm admin of.)
            e.Cancel = True
        End If
    End Sub
End Class
