' Lets an administrator turn the logo on reports on or off. The setting is kept as the text "True"
' or "False" in the loaded admin settings. The Save button's enabled state is the dirty flag:
' loading leaves it off, any checkbox change turns it on, and a successful save turns it off. The
' close button and the form's Closing event both prompt to save while it is on. Cancel, or a
' failed save, keeps the dialog open.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports TalneVio.Global
Imports SRCustomControls
Imports ZallaLix.clsGeneral
Public Class frmAdminCompanySettings
    Inherits SRForm


    Private Admin As New ZallaLix.clsAdmin

    Public Shared Sub OpenForm()

        Dim obj As New frmAdminCompanySettings
        ' Must run before display so that the checkbox shows the stored value; it replaces the
        ' Admin instance created at the field declaration.
        obj.InitializeControls()
        TalneVioApp.MainForm.DisplayDialogForm(obj)

    End Sub

    Private Sub InitializeControls()
        Dim businessAdmin As New SRBusinessLogic.SRBLAdmin
        Admin = businessAdmin.GetAdminSettings

        ' Only the exact text "True" checks the box; any other value, including an empty one,
        ' leaves it unchecked.
        If Admin.CompanySettings.LogoOnReports = "True" Then
            chkLogoOnReports.Checked = True
        Else
            chkLogoOnReports.Checked = False
        End If

        ' Setting Checked above can raise CheckedChanged, which enables Save, so this line has to
        ' come after it to start in a clean state.
        cmdSave.Enabled = False

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        If SaveSettings() Then
            cmdSave.Enabled = False
            ' Save is disabled first so that the Closing handler does not prompt again.
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If

    End Sub

    Private Function SaveSettings() As Boolean
        'update logo on reports value
        Dim businessAdmin As New SRBusinessLogic.SRBLAdmin
        If chkLogoOnReports.Checked = True Then
            Admin.CompanySettings.LogoOnReports = "True"
        Else
            Admin.CompanySettings.LogoOnReports = "False"
        End If

        Dim success As Boolean = businessAdmin.UpdateAdminSettings(Admin)
        ' The shared settings are reloaded from the store even when the update fails, so they
        ' reflect what was actually persisted.
        ZallaLix.Global.PublicVariables.AdminSettings = businessAdmin.GetAdminSettings()


        If success Then cmdSave.Enabled = False

        Return success

    End Function

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        ' GoTo Exitsub skips the closing steps, leaving the dialog open.
        If cmdSave.Enabled = True Then 'Dialog is dirty, need to ask user if they want to save
            Dim message As DialogResult = MsgBoxes.WouldYouLikeToSave()

            Select Case message
                Case DialogResult.Cancel
                    'prevent the closing of the dialog
                    GoTo Exitsub
                Case DialogResult.Yes
                    'update the information
                    If SaveSettings() = False Then GoTo Exitsub

                Case DialogResult.No
                    'continue closing the dialog without updating
            End Select
        End If


        ' The No path also reaches this line, so disabling Save here stops the Closing handler
        ' from asking a second time.
        cmdSave.Enabled = False
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Me.Close()
        Me.Dispose()

Exitsub:

    End Sub

    ''' <summary>
    ''' Covers closes that do not come through the buttons. Those button paths disable Save first,
    ''' so this prompt only appears for other ways of closing.
    ''' </summary>
    Private Sub frmAdminCompanySettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If cmdSave.Enabled = True Then 'Dialog is dirty, need to ask user if they want to save
            Dim message As DialogResult = MsgBoxes.WouldYouLikeToSave()

            Select Case message
                Case DialogResult.Cancel
                    'prevent the closing of the dialog
                    e.Cancel = True
                    Exit Sub
                Case DialogResult.Yes
                    'update the information
                    If SaveSettings() = False Then
                        e.Cancel = True
                        Exit Sub
                    End If
                Case DialogResult.No
                    'continue closing the dialog without updating
            End Select
        End If

    End Sub


    Private Sub chkLogoOnReports_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLogoOnReports.CheckedChanged

        cmdSave.Enabled = True

    End Sub


End Class
