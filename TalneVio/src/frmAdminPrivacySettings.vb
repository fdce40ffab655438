' A dialog form lets an administrator toggle two company privacy settings, which are stored as the
' strings "True" and "False". OpenForm builds the form, copies the current settings into two
' checkboxes and shows the form as a dialog of the main form. Checking either box enables Save,
' and the enabled Save button acts as the unsaved-changes flag. While Save is enabled, both the
' Close button and the Closing event ask whether to save first. Saving writes the strings back and
' then reloads the shared admin settings.
Option Explicit On 

Imports System.ComponentModel
Imports ZallaLix
Imports ZallaLix.Global
Imports TalneVio.Global
Public Class frmAdminPrivacySettings
    Inherits SRCustomControls.SRForm
    ''' <summary>
    ''' SaveSettings edits and sends this same loaded object, so fields the form does not touch go
    ''' back as they were loaded.
    ''' </summary>
    Private Admin As New clsAdmin
    Public Shared Sub OpenForm()

        Dim form As New frmAdminPrivacySettings
        form.InitializeControls()
        TalneVioApp.MainForm.DisplayDialogForm(form)
    End Sub

    Private Sub InitializeControls()

        Dim blAdmin As New SRBusinessLogic.SRBLAdmin
        Admin = blAdmin.GetAdminSettings

        ' Only the exact string "True" checks the box; any other value leaves it unchecked.
        If Admin.CompanySettings.PrivateContacts = "True" Then
            Me.chkPrivateContacts.Checked = True
        Else
            Me.chkPrivateContacts.Checked = False
        End If


        If Admin.CompanySettings.PrivateProperties = "True" Then
            chkPrivateProperties.Checked = True
        Else
            chkPrivateProperties.Checked = False
        End If


        ' Setting Checked above can raise CheckedChanged, which enables Save, so Save is disabled
        ' here to keep a freshly loaded form from looking modified.
        cmdSave.Enabled = False

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If SaveSettings() Then
            ' Disabling Save first lets the Closing handler, raised by Me.Close, skip its save
            ' prompt.
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Function SaveSettings() As Boolean
        Dim blAdmin As New SRBusinessLogic.SRBLAdmin
        If chkPrivateContacts.Checked Then
            Admin.CompanySettings.PrivateContacts = "True"
        Else
            Admin.CompanySettings.PrivateContacts = "False"
        End If

        If chkPrivateProperties.Checked Then
            Admin.CompanySettings.PrivateProperties = "True"
        Else
            Admin.CompanySettings.PrivateProperties = "False"
        End If

        Dim success As Boolean = blAdmin.UpdateAdminSettings(Admin)
        ' The shared settings are reloaded even when the update fails, so they hold what the store
        ' returns rather than the form's edits.
        PublicVariables.AdminSettings = blAdmin.GetAdminSettings()
        If success Then cmdSave.Enabled = False
        Return success

    End Function

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        ' Cancelled starts as False, so a No answer, or a Save button that is already disabled,
        ' goes on to close the form.
        Dim Cancelled As Boolean
        If cmdSave.Enabled = True Then
            Dim msgresult As DialogResult
            msgresult = WouldYouLikeToSave()
            Select Case msgresult
                Case DialogResult.Yes
                    If SaveSettings() = False Then
                        Cancelled = True
                    End If
                Case DialogResult.Cancel
                    Cancelled = True
            End Select

        End If

        If Cancelled <> True Then
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm()
            Me.Close()
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' This handler covers closes that bypass the Close button. Setting e.Cancel keeps the form
    ''' open when the user cancels or the save fails.
    ''' </summary>
    Private Sub frmAdminPrivacySettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If cmdSave.Enabled = True Then
            Dim msgresult As DialogResult
            msgresult = WouldYouLikeToSave()
            Select Case msgresult
                Case DialogResult.Yes
                    If SaveSettings() = False Then
                        e.Cancel = True
                    End If
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    Private Sub chkPrivateContacts_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrivateContacts.CheckedChanged
        cmdSave.Enabled = True
    End Sub

    Private Sub chkPrivateProperties_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrivateProperties.CheckedChanged
        cmdSave.Enabled = True
    End Sub


End Class
