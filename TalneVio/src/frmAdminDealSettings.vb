' Lets an administrator choose one of three deal file-number schemes and save it to the shared
' admin deal settings. OpenForm builds the form, InitializeControls checks the option matching the
' stored value, and any option change re-enables Save, so cmdSave.Enabled acts as the
' unsaved-changes flag. A save first writes the choice into the shared settings in memory, then
' persists it, and restores the old value if the database save fails. Both the Close button and
' the Closing event offer to save pending changes, and keep the form open on Cancel or a failed
' save.
Imports SharedSRFunctions.Global
Imports SharedSRFunctions.clsLogin
Imports SharedSRFunctions.clsDisclosures
Imports SharedSRFunctions.clsActiveUser
Public Class frmAdminDealSettings
    Inherits SRCustomControls.SRForm

    Private Admin As New ZallaLix.clsAdmin

    Public Shared Sub OpenForm()
        Dim frmAdminDealSettings As New frmAdminDealSettings
        ' Must run before the dialog is shown so the options reflect the current settings.
        frmAdminDealSettings.InitializeControls()
        TalneVioApp.MainForm.DisplayDialogForm(frmAdminDealSettings)
    End Sub

    Private Sub InitializeControls()

        With ZallaLix.Global.PublicVariables.AdminSettings.DealSettings
            ' A value other than "0", "1" or "2" leaves no option checked.
            Select Case .FileNumberType

                Case Is = "0"
                    Me.optRegularIncrement.Checked = True
                Case Is = "1"
                    Me.optPropClassification.Checked = True
                Case Is = "2"
                    Me.optAnyFileNumber.Checked = True

            End Select
        End With

        ' Setting Checked above raises CheckedChanged, which enables Save, so it is turned off
        ' again to show no pending change.
        Me.cmdSave.Enabled = False

    End Sub
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        ' On failure the form stays open with Save still enabled so the user can retry.
        If SaveSettings() Then
            Me.cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Writes the choice into the shared settings, then returns the result of the database save.
    ''' The previous value is put back in memory when the database save fails.
    ''' </summary>
    Private Function SaveSettings() As Boolean
        ' Kept as Object so whatever the property held can be put back unchanged.
        Dim previousFileNumberType As Object
        With ZallaLix.Global.PublicVariables.AdminSettings
            previousFileNumberType = .DealSettings.FileNumberType
            ' SaveSettingsToDb works on the shared object, so the new value must be in memory
            ' before that call.
            FillDealSettingsObject(.DealSettings) 'update the property in memory
        End With
        SaveSettings = ZallaLix.Global.PublicVariables.AdminSettings.DealSettings.SaveSettingsToDb
        If SaveSettings Then
            Me.cmdSave.Enabled = False
        Else
            ZallaLix.Global.PublicVariables.AdminSettings.DealSettings.FileNumberType = previousFileNumberType
        End If
    End Function

    ''' <summary>
    ''' Maps the options to 0, 1 and 2 in that order; if none is checked, FileNumberType keeps its
    ''' value.
    ''' </summary>
    Private Function FillDealSettingsObject(ByRef objDealSettings As ZallaLix.clsAdmin.clsDealSettings)
        With objDealSettings
            If Me.optRegularIncrement.Checked Then
                .FileNumberType = 0
            ElseIf Me.optPropClassification.Checked Then
                .FileNumberType = 1
            ElseIf Me.optAnyFileNumber.Checked Then
                .FileNumberType = 2
            End If

        End With
    End Function


    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' True means the form must stay open.
        Dim utilityAlreadyAsked As Boolean
        If Me.cmdSave.Enabled = True Then
            Select Case TalneVio.Global.MsgBoxes.WouldYouLikeToSave
                Case DialogResult.Yes
                    If Not SaveSettings() Then utilityAlreadyAsked = True
                Case DialogResult.Cancel
                    utilityAlreadyAsked = True
            End Select
        End If

        If utilityAlreadyAsked = False Then
            ' Disabling Save here keeps the Closing handler from asking a second time.
            Me.cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()

        End If
    End Sub


    ''' <summary>
    ''' Covers closes that bypass cmdClose, such as the window's own close box.
    ''' </summary>
    Private Sub frmAdminDealSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Me.cmdSave.Enabled = True Then
            Select Case TalneVio.Global.MsgBoxes.WouldYouLikeToSave
                Case DialogResult.Yes
                    If Not SaveSettings() Then e.Cancel = True
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    Private Sub optAnyFileNumber_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAnyFileNumber.CheckedChanged
        Me.cmdSave.Enabled = True
    End Sub
    Private Sub optPropClassification_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPropClassification.CheckedChanged
        Me.cmdSave.Enabled = True
    End Sub

    Private Sub optRegularIncrement_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRegularIncrement.CheckedChanged
        Me.cmdSave.Enabled = True
    End Sub
End Class
