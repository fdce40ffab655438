Option Explicit On 

Public Class frmAdminTeamSettings

#Region " Windows Form Designer generated code "
    Public Shared Sub OpenForm()

        Dim frm As New frmAdminTeamSettings

        frm.InitializeControls()
        TalneVioApp.MainForm.DisplayDialogForm(frm)

    End Sub

#End Region


    Private Sub InitializeControls()

        ' Settings are stored as the strings "True" and "False". Any other value, including an
        ' empty one, leaves the box unchecked.
        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" Then chkEnableTeams.Checked = True Else chkEnableTeams.Checked = False
        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then chkFilterByTeams.Checked = True Else chkFilterByTeams.Checked = False
        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.AllowManyTeams = "True" Then chkAllowManyTeams.Checked = True Else chkAllowManyTeams.Checked = False

        ' Must follow the checkbox assignments, because each one fires Activate_Save and
        ' re-enables Save.
        cmdSave.Enabled = False

        'This is done to make sure that all of the formatting is correct
        ChangeOtherCheckboxes()

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If SaveSettings() Then
            ' Disabled before Close so the Closing handler does not prompt to save a second time.
            cmdSave.Enabled = False

            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Function SaveSettings() As Boolean

        Dim blnWasEnabled As Boolean = (ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True")
        FillTeamSettingsObject(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings)
        ' This is the function's result. The team steps below do not change it.
        SaveSettings = ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.SaveSettingsToDb()

        'if we are enabling teams, then we need to delete the layout file, 
        'after terminating all other running SR instances 
        '(as of version 2.2.3, only can do one or the other)
        If SaveSettings AndAlso Not blnWasEnabled AndAlso ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" Then

            'make sure that we are an admin
            Dim objTeamMember As New ZallaLix.clsTeamMember
            Dim objBLTeams As New SRBusinessLogic.SRBLTeams
            ' Adds a membership only when the user is not already an admin, so repeated saves add
            ' no duplicates.
            If objBLTeams.IamISAdmin(FenriLio.PublicVariables.CurrentUserID) = False Then

                objTeamMember.UserID_FK = FenriLio.PublicVariables.CurrentUserID
                objTeamMember.IsAdmin = True
                objBLTeams.AddTeamMemberToTeam(1, objTeamMember)
            End If

            Dim frmTerminateSession As New frmTerminateSession
            ' Other running sessions are ended before this instance deletes the layout file and
            ' restarts.
            frmTerminateSession.OpenForm("restart")
            DeleteLayoutFileAndRestart()
        End If

        If SaveSettings Then cmdSave.Enabled = False

    End Function

    ''' <summary>
    ''' The settings object is updated in place. The return value is never set.
    ''' </summary>
    Private Function FillTeamSettingsObject(ByRef objTeamSettings As ZallaLix.clsAdmin.clsTeamSettings) As Object

        With objTeamSettings
            If chkEnableTeams.Checked = True Then
                .EnableTeams = "True"
            Else
                .EnableTeams = "False"
            End If

            If chkFilterByTeams.Checked = True Then .FilterByTeams = "True" Else .FilterByTeams = "False"
            If chkAllowManyTeams.Checked = True Then .AllowManyTeams = "True" Else .AllowManyTeams = "False"

        End With

    End Function

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        'only check if we need to save if the "save" button is enabled
        Dim blnAbort As Boolean

        If cmdSave.Enabled Then
            Select Case TalneVio.Global.MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes
                    If SaveSettings() = False Then blnAbort = True
                Case DialogResult.Cancel
                    blnAbort = True
            End Select
        End If

        If blnAbort = False Then
            ' Disabled before Close so the Closing handler does not prompt again.
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If

    End Sub

    Private Sub frmAdminTeamSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'only check if we need to save if the "save" button is enabled
        If cmdSave.Enabled Then
            Select Case TalneVio.Global.MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes
                    If SaveSettings() = False Then e.Cancel = True
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If

    End Sub

    Private Sub Activate_Save(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowManyTeams.CheckedChanged, chkFilterByTeams.CheckedChanged, chkEnableTeams.CheckedChanged

        cmdSave.Enabled = True
        ' Only the Enable box drives the Filter box, so the Filter box's own change event just
        ' enables Save and stops there.
        If sender Is chkEnableTeams Then ChangeOtherCheckboxes()

    End Sub

    Private Sub ChangeOtherCheckboxes()

        'just make sure that the coding is correct for the checkboxes
        If chkEnableTeams.Checked = True Then
            ' The Filter box is hidden, so it always mirrors Enable. At load, if the stored values
            ' differ, this re-enables Save.
            chkFilterByTeams.Checked = True
        Else
            chkFilterByTeams.Checked = False
        End If

    End Sub

    Private Sub frmAdminTeamSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TalneVio.Global.Functions.Display.CenterForm(Me)

    End Sub

    Private Sub DeleteLayoutFileAndRestart()
        Dim strPass As String
        Dim objDT As DataTable
        Dim objCrypto As New RalneTo.SRCCrypto  'Create instance of Cryptographic class

        Dim strSQL As String = "SELECT Password FROM dbo.tblUserSecurity " & _
            "WHERE UserID = '" & Replace(CStr(FenriLio.PublicVariables.CurrentUserID), "'", "''") & "'"
        ' Rows(0) needs a security row for the current user. With no row this throws.
        objDT = TalneVio.Global.Functions.Data.GetDataTable(strSQL, False)

        ' Decrypt password
        strPass = objCrypto.Decrypt(CStr(objDT.Rows(0)(0)))

        objDT = Nothing
        Dim str As String = FenriLio.Functions.App.GetAppPath() & "TalneVio.exe"
        ' The new instance gets the user ID, and the decrypted password in its environment, so it starts as the same user.
        Dim restart As New ProcessStartInfo(str, "0 " & FenriLio.PublicVariables.CurrentUserID & " """" 0")
        restart.UseShellExecute = False
        restart.EnvironmentVariables(TalneVioApp.RestartPasswordVariable) = strPass
        Process.Start(restart)
        TalneVioApp.MainForm.Close()

        'Closing this application and starting a new one.
        TalneVio.TalneVioApp.ab.EndApplication()

    End Sub
End Class
