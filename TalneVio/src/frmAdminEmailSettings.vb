''' <summary>
''' Lets an administrator edit the shared email settings object in
''' ZallaLix.Global.PublicVariables.AdminSettings.EmailSettings and test it. OpenForm builds the
''' form, InitForm copies the stored values into the controls, and EnableCommands sets which fields
''' can be edited before the dialog is shown. Every change handler turns on cmdSave, and its Enabled
''' state doubles as the form's "unsaved changes" flag. Option and authentication changes also
''' re-run EnableCommands. Saving goes through FillEmailSettingsObject into the shared object and
''' then to the database. Both the Close button and the form's Closing event ask to save while
''' cmdSave is enabled, while the test button sends mail using a separate, unsaved copy of the
''' settings.
''' </summary>
Public Class frmAdminEmailSettings

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Custom Code "

#Region " Public Shared Subs "

    Public Shared Sub OpenForm()

        ' Loading values in InitForm raises the change handlers, so cmdSave is switched off again
        ' at the end of InitForm to show the freshly loaded form as unmodified.
        Dim AdminInfoForm As New frmAdminEmailSettings()

        AdminInfoForm.InitForm()
        ' The guard must be clear here, or the EnableCommands call below would return without
        ' setting any control state.
        AdminInfoForm.EnablingCommands = False
        AdminInfoForm.EnableCommands()

        TalneVioApp.MainForm.DisplayDialogForm(AdminInfoForm)

    End Sub

#End Region

#Region " Form Subs and Functions "

    ''' <summary>
    ''' True only while EnableCommands is running, so a nested call made during that time returns at
    ''' once instead of recomputing the enabled states.
    ''' </summary>
    Private EnablingCommands As Boolean

    ''' <summary>
    ''' Server fields are enabled when either the system or the external group uses the company
    ''' server. Credential fields also need chkAuthenticate, and the external login panel
    ''' additionally needs the external company option. Example: system set to company server,
    ''' external set to Outlook, authenticate checked gives enabled host, port and credentials but a
    ''' disabled external login panel.
    ''' </summary>
    Private Sub EnableCommands()

        If EnablingCommands = True Then
            Exit Sub
        Else
            EnablingCommands = True
        End If

        ' With neither company option chosen, no server host, port or credentials are in use, so
        ' all of them are greyed out together.
        If optExtCompanyServer.Checked = False And optSysCompanyServer.Checked = False Then
            lblEmailServerHostName.Enabled = False
            txtEmailServerHostName.Enabled = False
            lblDefaultEmailAddress.Enabled = False
            txtDefaultEmailAddress.Enabled = False
            lblEmailPort.Enabled = False
            txtEmailPort.Enabled = False
            chkAuthenticate.Enabled = False
            chkSSL.Enabled = False
            lblEmailUser.Enabled = False
            txtAuthUserName.Enabled = False
            lblEmailPassword.Enabled = False
            txtAuthPassword.Enabled = False
            lblExternalEmailLoginInfo.Enabled = False
            pnlExternalEmailLoginInfo.Enabled = False
            optExtUserEmailUseAdminLoginInfo.Enabled = False
            optExtUserEmailUseUserLoginInfo.Enabled = False
        Else
            lblEmailServerHostName.Enabled = True
            txtEmailServerHostName.Enabled = True
            lblDefaultEmailAddress.Enabled = True
            txtDefaultEmailAddress.Enabled = True
            lblEmailPort.Enabled = True
            txtEmailPort.Enabled = True
            chkAuthenticate.Enabled = True
            ' Credentials and the SSL box only apply when authentication is required.
            If chkAuthenticate.Checked = True Then
                chkSSL.Enabled = True
                lblEmailUser.Enabled = True
                txtAuthUserName.Enabled = True
                lblEmailPassword.Enabled = True
                txtAuthPassword.Enabled = True
                ' The choice between admin and per-user login applies only to external mail sent
                ' through the company server.
                If optExtCompanyServer.Checked = True Then
                    lblExternalEmailLoginInfo.Enabled = True
                    pnlExternalEmailLoginInfo.Enabled = True
                    optExtUserEmailUseAdminLoginInfo.Enabled = True
                    optExtUserEmailUseUserLoginInfo.Enabled = True
                Else
                    lblExternalEmailLoginInfo.Enabled = False
                    pnlExternalEmailLoginInfo.Enabled = False
                    optExtUserEmailUseAdminLoginInfo.Enabled = False
                    optExtUserEmailUseUserLoginInfo.Enabled = False
                End If
            Else
                chkSSL.Enabled = False
                lblEmailUser.Enabled = False
                txtAuthUserName.Enabled = False
                lblEmailPassword.Enabled = False
                txtAuthPassword.Enabled = False
                lblExternalEmailLoginInfo.Enabled = False
                pnlExternalEmailLoginInfo.Enabled = False
                optExtUserEmailUseAdminLoginInfo.Enabled = False
                optExtUserEmailUseUserLoginInfo.Enabled = False
            End If
            cmdTestEmail.Enabled = True
        End If
        ' Clears the guard so the next change event can recompute the enabled states.
        EnablingCommands = False
    End Sub

    ''' <summary>
    ''' A stored enum value that matches no Case leaves that group's options as set in the designer.
    ''' </summary>
    Private Sub InitForm()

        With ZallaLix.Global.PublicVariables.AdminSettings.EmailSettings

            Select Case .SystemNotifications
                Case ZallaLix.clsAdmin.clsEmailSettings.eSysNotificationOptions.eTalneVio
                    optSysSRserver.Checked = True
                Case ZallaLix.clsAdmin.clsEmailSettings.eSysNotificationOptions.eMyCompany
                    optSysCompanyServer.Checked = True
            End Select

            Select Case .ExternalEmails
                Case ZallaLix.clsAdmin.clsEmailSettings.eExternalEmailOptions.eTalneVio
                    optExtSRServer.Checked = True
                Case ZallaLix.clsAdmin.clsEmailSettings.eExternalEmailOptions.eCompany
                    optExtCompanyServer.Checked = True
                Case ZallaLix.clsAdmin.clsEmailSettings.eExternalEmailOptions.eOutlook
                    optExtOutlook.Checked = True
            End Select

            txtEmailServerHostName.Text = .EmailServerHostName
            txtDefaultEmailAddress.Text = .DefaultEmailAddress
            ' Str puts a leading space before non-negative numbers, so port 25 shows as " 25".
            ' IsNumeric still accepts it when the value is read back in FillEmailSettingsObject.
            txtEmailPort.Text = Str(.ServerPortNumber)
            chkAuthenticate.Checked = .RequiresAuthentication
            chkSSL.Checked = .SSL
            txtAuthUserName.Text = .UserName
            txtAuthPassword.Text = .UserPassword

            Select Case .ExternalUserEmailLogin
                Case ZallaLix.clsAdmin.clsEmailSettings.eExternalUserEmailLogin.eAdminLoginInfo
                    optExtUserEmailUseAdminLoginInfo.Checked = True
                Case ZallaLix.clsAdmin.clsEmailSettings.eExternalUserEmailLogin.eUserLoginInfo
                    optExtUserEmailUseUserLoginInfo.Checked = True
            End Select

            ' Runs after every assignment above, so the change events those assignments raised do
            ' not leave the form marked as changed.
            cmdSave.Enabled = False
        End With
    End Sub

    ''' <summary>
    ''' Copies the control state into the given object. If no option in a group is checked, the
    ''' matching property keeps whatever value the object already held. Callers use it only for this
    ''' side effect.
    ''' </summary>
    Private Function FillEmailSettingsObject(ByRef objEmailSettings As ZallaLix.clsAdmin.clsEmailSettings)

        With objEmailSettings

            If optSysSRserver.Checked = True Then
                .SystemNotifications = ZallaLix.clsAdmin.clsEmailSettings.eSysNotificationOptions.eTalneVio
            ElseIf optSysCompanyServer.Checked = True Then
                .SystemNotifications = ZallaLix.clsAdmin.clsEmailSettings.eSysNotificationOptions.eMyCompany
            End If

            If optExtSRServer.Checked = True Then
                .ExternalEmails = ZallaLix.clsAdmin.clsEmailSettings.eExternalEmailOptions.eTalneVio
            ElseIf optExtCompanyServer.Checked = True Then
                .ExternalEmails = ZallaLix.clsAdmin.clsEmailSettings.eExternalEmailOptions.eCompany
            ElseIf optExtOutlook.Checked = True Then
                .ExternalEmails = ZallaLix.clsAdmin.clsEmailSettings.eExternalEmailOptions.eOutlook
            End If

            .EmailServerHostName = txtEmailServerHostName.Text
            .DefaultEmailAddress = txtDefaultEmailAddress.Text

            ' Non-numeric or empty port text is stored as 0. For example, "abc" becomes 0, while "
            ' 25" is converted to 25.
            If IsNumeric(txtEmailPort.Text) Then
                .ServerPortNumber = txtEmailPort.Text
            Else
                .ServerPortNumber = 0
            End If


            .RequiresAuthentication = chkAuthenticate.Checked
            .SSL = chkSSL.Checked
            .UserName = txtAuthUserName.Text
            .UserPassword = txtAuthPassword.Text

            If optExtUserEmailUseAdminLoginInfo.Checked = True Then
                .ExternalUserEmailLogin = ZallaLix.clsAdmin.clsEmailSettings.eExternalUserEmailLogin.eAdminLoginInfo
            ElseIf optExtUserEmailUseUserLoginInfo.Checked = True Then
                .ExternalUserEmailLogin = ZallaLix.clsAdmin.clsEmailSettings.eExternalUserEmailLogin.eUserLoginInfo
            End If

        End With

    End Function

    ''' <summary>
    ''' Writes into the shared global settings object before the database call, so the in-memory
    ''' settings hold the form's values even when SaveSettingsToDb returns False.
    ''' </summary>
    Private Function SaveSettings() As Boolean
        Me.FillEmailSettingsObject(ZallaLix.Global.PublicVariables.AdminSettings.EmailSettings)
        SaveSettings = ZallaLix.Global.PublicVariables.AdminSettings.EmailSettings.SaveSettingsToDb()
        ' Save is disabled only when the database save succeeded.
        If SaveSettings = True Then cmdSave.Enabled = False
    End Function

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Changing one option in a group raises this event for both the button being unchecked and the
    ''' one being checked, so EnableCommands runs twice; the second run gives the same result.
    ''' </summary>
    Private Sub optSysSRserver_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSysSRserver.CheckedChanged
        cmdSave.Enabled = True
        EnableCommands()
    End Sub

    Private Sub optSysCompanyServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSysCompanyServer.CheckedChanged
        cmdSave.Enabled = True
        EnableCommands()
    End Sub

    Private Sub optExtSRServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExtSRServer.CheckedChanged
        cmdSave.Enabled = True
        EnableCommands()
    End Sub

    Private Sub optExtCompanyServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExtCompanyServer.CheckedChanged
        cmdSave.Enabled = True
        EnableCommands()
    End Sub

    Private Sub optExtOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExtOutlook.CheckedChanged
        cmdSave.Enabled = True
        EnableCommands()
    End Sub

    ''' <summary>
    ''' Plain text and check fields only mark the form as changed; they do not affect which controls
    ''' are enabled.
    ''' </summary>
    Private Sub txtEmailServerHostName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmailServerHostName.TextChanged
        cmdSave.Enabled = True
    End Sub

    Private Sub txtDefaultEmailAddress_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDefaultEmailAddress.TextChanged
        cmdSave.Enabled = True
    End Sub

    Private Sub txtEmailPort_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmailPort.TextChanged
        cmdSave.Enabled = True
    End Sub

    Private Sub chkAuthenticate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAuthenticate.CheckedChanged
        cmdSave.Enabled = True
        EnableCommands()
    End Sub

    ''' <summary>
    ''' The SSL setting does not change which controls are enabled, so EnableCommands is not called
    ''' here.
    ''' </summary>
    Private Sub chkSSL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSSL.CheckedChanged
        cmdSave.Enabled = True
    End Sub

    Private Sub txtAuthUserName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAuthUserName.TextChanged
        cmdSave.Enabled = True
    End Sub

    Private Sub txtAuthPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAuthPassword.TextChanged
        cmdSave.Enabled = True
    End Sub

    Private Sub optExtUserEmailUseAdminLoginInfo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optExtUserEmailUseAdminLoginInfo.CheckedChanged
        cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is attached to optExtUserEmailUseUserLoginInfo by its Handles
    ''' clause.
    ''' </summary>
    Private Sub optExtUserEmailUserAdminLoginInfo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optExtUserEmailUseUserLoginInfo.CheckedChanged
        cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' The result is ignored here; after a failed save cmdSave stays enabled, so closing the form
    ''' prompts again.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Me.SaveSettings()
    End Sub

    ''' <summary>
    ''' Yes saves and closes only if the save succeeds, Cancel keeps the form open, and any other
    ''' answer closes without saving.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Dim Cancel As Boolean
        If cmdSave.Enabled = True Then

            Select Case [Global].MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes
                    If SaveSettings() = False Then Cancel = True
                Case DialogResult.Cancel
                    Cancel = True
            End Select
        End If

        If Cancel = False Then
            ' Clearing the flag before Me.Close stops the Closing handler from asking the same
            ' question a second time.
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Covers closes that do not come through cmdClose, such as the window's close box. Setting
    ''' e.Cancel keeps the form open.
    ''' </summary>
    Private Sub frmAdminEmailSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        If cmdSave.Enabled = True Then

            Select Case [Global].MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes
                    If SaveSettings() = False Then e.Cancel = True
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Builds a new settings object from the controls, so unsaved values can be tried without
    ''' changing the stored settings. Two messages are sent, a system notification and then an
    ''' external email, both to the current user's Email1 address.
    ''' </summary>
    Private Sub cmdTestEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestEmail.Click
        Dim strEmailText As String

        Dim objEmailSettings As New ZallaLix.clsAdmin.clsEmailSettings
        Me.FillEmailSettingsObject(objEmailSettings)

        Dim strDisplayError As String
        Dim strEmailSubject As String
        strEmailSubject = "TalneVio System Notification Test Email"
        strEmailText = "This email is a test notification sent from TalneVio through"
        ' If neither system option is checked, the message text ends after "through".
        If optSysCompanyServer.Checked = True Then
            strEmailText += " your company's email server."
        ElseIf optSysSRserver.Checked = True Then
            strEmailText += " TalneVio's email server."
        End If

        strDisplayError = [Global].Functions.Emails.SendSystemNotificationEmail(objEmailSettings, strEmailText, ZallaLix.Global.PublicVariables.CurrentUserContactInfo.Email1, strEmailSubject, "", "", "", "", "", "", False)
        ' An empty string from the send function means success; any other text is shown as the
        ' error message.
        [Global].MsgBoxes.StandardInformation("System Notification email " & IIf(strDisplayError = "", "succeeded.", "failed." + ControlChars.NewLine + ControlChars.NewLine + "Error message:  " + ControlChars.NewLine + strDisplayError), "System Notification Test")

        strEmailSubject = "TalneVio External Test Email"
        strEmailText = "This email is a test external email sent from TalneVio through"
        If optExtCompanyServer.Checked = True Then
            strEmailText += " your company's email server."
        ElseIf optExtSRServer.Checked = True Then
            strEmailText += " TalneVio's email server."
        ElseIf optExtOutlook.Checked = True Then
            strEmailText += " outlook."
        End If

        ' Unlike the notification test, the external send also receives the current user and their
        ' contact information along with the settings copy.
        strDisplayError = [Global].Functions.Emails.SendExternalEmail( _
                                objEmailSettings, _
                                ZallaLix.Global.PublicVariables.CurrentUser, _
                                ZallaLix.Global.PublicVariables.CurrentUserContactInfo, _
                                strEmailText, ZallaLix.Global.PublicVariables.CurrentUserContactInfo.Email1, strEmailSubject, "", "", "", "", "", False)
        [Global].MsgBoxes.StandardInformation("External email " & IIf(strDisplayError = "", "succeeded.", "failed." + ControlChars.NewLine + ControlChars.NewLine + "Error message:  " + ControlChars.NewLine + strDisplayError), "External Email Test")
    End Sub

#End Region

#End Region

End Class
