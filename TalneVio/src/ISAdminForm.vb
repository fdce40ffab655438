' A modal start-up and admin screen that lets the user pick a team and opens admin tools from a
' command bar. Choosing a team in the combo sets teamuc, which enables Enter. Enter saves teamuc
' as the user's temporary team and closes the form. On close, clickedEnterSR decides whether the
' application ends or the main form is shown, and mfirstload skips showing the main form on a
' first load. The template pickers reuse teamTable to receive the chosen team.
Imports TalneVio.[Global]
Imports TalneVio.[Global].Functions

Partial Public Class ISAdminForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Team key shared by the combo handler, Enter and OpenForm's return value: -1 when the combo
    ''' is cleared, 0 if nothing was ever chosen.
    ''' </summary>
    Dim teamuc As Integer
    Dim clickedEnterSR As Boolean
    Dim mfirstload As Boolean
    Dim teamTable As New DataTable

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' InitializeControls must run before ShowDialog so the combo is filled when the form appears.
    ''' The return value is read only after the dialog closes, e.g. 7 if team 7 was picked, 0 if
    ''' none was.
    ''' </summary>
    Public Function OpenForm(Optional ByVal firstload As Boolean = False) As Integer
        InitializeControls()
        mfirstload = firstload
        Me.ShowDialog()
        Return teamuc
    End Function
    Private Sub InitializeControls()
        Dim sql As String
        ' Only teams with TeamUC above 1 are offered, so every listed value passes the teamuc > 0
        ' check that enables Enter.
        sql = "SELECT TeamUC as Value, TeamDescription AS Display FROM tblTeams WHERE TeamUC>1 ORDER BY TeamDescription"
        Functions.ComboBox.FillComboboxWithSql(cmbTeams, sql, True, False)

        ' This query returns the same hidden1/Team columns that the template pickers use, so
        ' teamTable keeps that shape.
        sql = "SELECT teamuc as hidden1, teamdescription as Team FROM tblTeams WHERE TeamUC = -1 ORDER BY TeamDescription"

        teamTable = Functions.Data.GetDataTable(sql, False)

    End Sub
    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Dim rc As New ZallaLix.clsReportCriteria
        Dim objSRUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        Select Case e.Command.Key
            Case cmdExit.Key
                ab.EndApplication()
            Case cmdChangePassword.Key
                Try
                    Dim changePass As New frmChangePassword
                    changePass.ShowDialog()
                Catch ex As Exception
                    HandleError(ex, "", False, False)
                End Try

            Case cmdAdminOptions.Key
                frmAdmin.OpenForm()

            Case cmdUserAccounts.Key
                UserAccountsForm.OpenForm()

            ' InitializeControls runs after the security screen returns, which refills the team
            ' combo and resets teamTable.
            Case cmdSecurity.Key
                MainForm.SetMouseCursorHourGlass()
                SecurityRightsForm.OpenForSecurityLevel()

                InitializeControls()

            Case cmdDocumentTemplates.Key
                OpenDocTemplates()

            Case cmdEmailTemplates.Key
                OpenEmailTemplates()

            Case cmdActionPlanTemplates.Key
                ' TemplateTeam may return Nothing, and then no action-type form is opened.
                Dim team As String = MainForm.TemplateTeam("action plan")
                If team IsNot Nothing Then frmAdminActionTypes.OpenForm(team)

            Case cmdCompanyDocs.Key
                DocumentCompanyMainForm.OpenForm()

            Case cmdSRHelp.Key
                System.Windows.Forms.Help.ShowHelp(Me, FenriLio.PublicVariables.locations.Help & "\TalneVio Pro Help.chm")

            Case cmdAbout.Key
                Dim frm As New frmAbout
                frm.ShowDialog(Me)

            Case cmdUpgrades.Key
                Dim frm As New frmAddUsers
                frm.OpenFormForUpgrades()
        End Select
    End Sub

    ''' <summary>
    ''' Sets clickedEnterSR before closing so the Closing handler goes on into the application
    ''' instead of ending it.
    ''' </summary>
    Private Sub cmdEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnter.Click
        Dim objSRTeams As New SRBusinessLogic.SRBLTeams

        clickedEnterSR = True
        getTeamVariables(teamuc)
        objSRTeams.SaveTempTeamUC(FenriLio.PublicVariables.CurrentUserID, teamuc)
        Me.Close()
        Me.Dispose()
    End Sub


    Private Sub cmbTeams_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTeams.SelectedIndexChanged
        ' Val gives 0 for non-numeric text, so a selection value of "5" enables Enter, while "abc"
        ' yields 0 and keeps it disabled, as does a cleared combo (-1).
        If cmbTeams.SelectedIndex > -1 Then
            teamuc = CInt(Val(GetComboSelectionValue(cmbTeams)))
        Else
            teamuc = -1
        End If
        cmdEnter.Enabled = (teamuc > 0)


    End Sub

    Private Sub ISAdminForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterForm(Me)
    End Sub

    Private Sub ISAdminForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Any close that didn't come from Enter, such as the window's close box, ends the whole
        ' application.
        If clickedEnterSR = False Then
            ab.EndApplication()
        Else
            ' On a first load the main form is left alone here; otherwise it is reinitialised,
            ' shown and repainted before reminders are checked.
            If mfirstload = False Then

                MainForm.InitializeMainForm()
                MainForm.Show()
                MainForm.Update()

                ab.CheckReminders()
            End If
        End If
        Me.Dispose()

    End Sub

    Private Sub OpenDocTemplates()

        Dim teamsTable As New DataTable
        Dim objSRTeams As SRBusinessLogic.SRBLTeams

        ' Both the EnableTeams and FilterByTeams settings must read as true; otherwise this method
        ' opens nothing.
        If FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams) And FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
            Dim sql As String = "SELECT teamuc as hidden1, teamdescription as Team FROM tblTeams WHERE TeamUC > 1 ORDER BY TeamDescription"

            teamsTable = Functions.Data.GetDataTable(sql, False)
            sql = "SELECT teamuc as hidden1, teamdescription as Team FROM tblTeams WHERE TeamUC = -1 ORDER BY TeamDescription"

            teamTable = Functions.Data.GetDataTable(sql, False)

            ' teamTable goes in alongside the list of teams, and its first row is read afterwards
            ' as the chosen team. An empty table means no team was chosen, so no template form
            ' opens.
            frmChoose.OpenChooseFormWithSearch(teamsTable, teamTable, "hidden1", 1, "Choose the team that the template will belong to.", False, False, "", "", False, False, False, "", False, "You must set up teams before entering document templates.")
            If teamTable.Rows.Count > 0 Then
                ' Concatenating with "" turns the database value into a string before CInt uses it
                ' for the temporary team.
                Dim selectedTeamUC As String = teamTable.Rows(0).Item("Hidden1") & ""

                objSRTeams = New SRBusinessLogic.SRBLTeams
                ' The document templates form opens only if saving the temporary team reports
                ' success.
                If objSRTeams.SaveTempTeamUC(FenriLio.PublicVariables.CurrentUserID, CInt(selectedTeamUC)) Then
                    DocumentTemplatesSetupForm.OpenForm(selectedTeamUC)
                End If
            End If
        End If

    End Sub
    Private Sub OpenEmailTemplates()
        Dim teamsTable As New DataTable
        Dim objSRTeams As SRBusinessLogic.SRBLTeams

        ' Same flow as OpenDocTemplates, ending in the email template form instead.
        If FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams) And FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
            Dim sql As String = "SELECT teamuc as hidden1, teamdescription as Team FROM tblTeams WHERE TeamUC > 1 ORDER BY TeamDescription"

            teamsTable = Functions.Data.GetDataTable(sql, False)
            sql = "SELECT teamuc as hidden1, teamdescription as Team FROM tblTeams WHERE TeamUC = -1 ORDER BY TeamDescription"

            teamTable = Functions.Data.GetDataTable(sql, False)

            frmChoose.OpenChooseFormWithSearch(teamsTable, teamTable, "hidden1", 1, "Choose the team that the template will belong to.", False, False, "", "", False, False, False, "", False, "You must set up teams before entering email templates.")
            If teamTable.Rows.Count > 0 Then
                Dim selectedTeamUC As String = teamTable.Rows(0).Item("Hidden1") & ""

                objSRTeams = New SRBusinessLogic.SRBLTeams
                ' The email template form opens only if saving the chosen team as the user's
                ' temporary team reports success.
                If objSRTeams.SaveTempTeamUC(FenriLio.PublicVariables.CurrentUserID, CInt(selectedTeamUC)) Then
                    frmEmailTemplate.OpenForm(selectedTeamUC)
                End If
            End If
        End If
    End Sub
End Class
