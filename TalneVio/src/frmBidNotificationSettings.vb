' Shows the three bid-notification admin flags as check boxes and writes them back to the admin
' settings. OpenForm builds the form, loads the stored settings into the Admin field and check
' boxes, then shows it as a dialog. Any check box change enables Save. Saving copies the boxes
' back into the same Admin object, stores it and refreshes the shared AdminSettings copy. Closing
' by button or window asks to save while Save is enabled.
Imports ZallaLix
Imports System.ComponentModel

Public Class frmBidNotificationSettings

#Region "     Declarations    "

    ''' <summary>
    ''' Holds the settings loaded by InitializeControls; SaveSettings edits and resubmits this same
    ''' object, so settings this form does not show are sent back as loaded.
    ''' </summary>
    Private Admin As New clsAdmin 'declares new admin-type object

#End Region

#Region "     Subs & Functions    "

    Public Shared Sub OpenForm()
        Dim f As New frmBidNotificationSettings
        f.InitializeControls()
        ' Setting the check boxes during initialization raises their change events, which enable
        ' Save, so Save is disabled only after loading.
        f.cmdSave.Enabled = False
        TalneVioApp.MainForm.DisplayDialogForm(f)
    End Sub

    Private Sub InitializeControls()
        Dim SRBLAdmin As New SRBusinessLogic.SRBLAdmin
        Admin = SRBLAdmin.GetAdminSettings

        ' Flags are stored as text; any value other than exactly "True" shows as unchecked.
        If Admin.DealStatusAndApprovalSettings.EnableNewBidNotification = "True" Then
            chkEnableNewBidNotification.Checked = True
        Else
            chkEnableNewBidNotification.Checked = False
        End If

        If Admin.DealStatusAndApprovalSettings.EnableChangeBidNotification = "True" Then
            chkEnableChangeBidNotification.Checked = True
        Else
            chkEnableChangeBidNotification.Checked = False
        End If

        If Admin.DealStatusAndApprovalSettings.SendBidNotificationEmails = "True" Then
            chkSendBidNotificationEmails.Checked = True
        Else
            chkSendBidNotificationEmails.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Shared handler for the dependent boxes; the first box calls it from its own
    ''' CheckStateChanged handler.
    ''' </summary>
    Private Sub Activate_Save(ByVal sender As Object, ByVal e As EventArgs) _
    Handles chkEnableChangeBidNotification.CheckedChanged, _
    chkSendBidNotificationEmails.CheckedChanged
        cmdSave.Enabled = True
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles cmdSave.Click
        If SaveSettings() Then
            ' Save is disabled before Close so the Closing handler does not ask to save again.
            Me.cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Returns the update result, but the global AdminSettings copy is reloaded whether or not the
    ''' update succeeded.
    ''' </summary>
    Private Function SaveSettings() As Boolean
        Dim SRBLAdmin As New SRBusinessLogic.SRBLAdmin

        If chkEnableNewBidNotification.Checked = True Then
            Admin.DealStatusAndApprovalSettings.EnableNewBidNotification = "True"
        Else
            Admin.DealStatusAndApprovalSettings.EnableNewBidNotification = "False"
        End If

        If chkEnableChangeBidNotification.Checked = True Then
            Admin.DealStatusAndApprovalSettings.EnableChangeBidNotification = "True"
        Else
            Admin.DealStatusAndApprovalSettings.EnableChangeBidNotification = "False"
        End If

        If chkSendBidNotificationEmails.Checked = True Then
            Admin.DealStatusAndApprovalSettings.SendBidNotificationEmails = "True"
        Else
            Admin.DealStatusAndApprovalSettings.SendBidNotificationEmails = "False"
        End If

        Dim success As Boolean = SRBLAdmin.UpdateAdminSettings(Admin)

        Global.ZallaLix.Global.PublicVariables.AdminSettings = SRBLAdmin.GetAdminSettings
        Return success
    End Function

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        If Me.cmdSave.Enabled Then
            ' Yes with a failed save, or Cancel, leaves the dialog open; No closes without saving.
            Select Case TalneVio.Global.MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes 'user wants to save changes then close
                    If SaveSettings() Then
                        'if save successful then close
                    Else
                        'if save fails then cancel closing
                        Exit Sub
                    End If
                Case DialogResult.No 'user doesn't want to save changes, so close without saving
                    'close without saving
                Case DialogResult.Cancel 'user doesn't want to save or close
                    Exit Sub
            End Select
        End If
        ' Disabled first so the Closing event raised by Close skips its save prompt.
        Me.cmdSave.Enabled = False
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Runs for any close, such as the window's close box; setting e.Cancel keeps the form open.
    ''' </summary>
    Private Sub frmBidNotificationSettings_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        If Me.cmdSave.Enabled Then
            Select Case TalneVio.Global.MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes 'user wants to save changes then close
                    If SaveSettings() Then
                        'if save successful then close
                    Else
                        'if save fails then cancel closing
                        e.Cancel = True
                        Exit Sub
                    End If
                Case DialogResult.No 'user doesn't want to save changes, so close without saving
                    'close without saving
                Case DialogResult.Cancel 'user doesn't want to save or close
                    e.Cancel = True
                    Exit Sub
            End Select
        End If
    End Sub

    Private Sub frmBidNotificationSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TalneVio.Global.Functions.Display.CenterForm(Me)
    End Sub

    Private Sub chkEnableNewBidNotification_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnableNewBidNotification.CheckStateChanged
        Activate_Save(sender, e)
        ' The other two options depend on this one: unchecking it clears and disables them, which
        ' also raises their change events.
        If chkEnableNewBidNotification.Checked = True Then
            chkEnableChangeBidNotification.Enabled = True
            chkSendBidNotificationEmails.Enabled = True

        Else
            chkEnableChangeBidNotification.Enabled = False
            chkEnableChangeBidNotification.Checked = False
            chkSendBidNotificationEmails.Checked = False
            chkSendBidNotificationEmails.Enabled = False
        End If
    End Sub

#End Region

End Class
