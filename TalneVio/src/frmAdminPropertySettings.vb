Imports System.ComponentModel
Imports ZallaLix
Imports ZallaLix.Global
Imports FenriLio
Imports SRCustomControls
Imports TalneVio.Global

''' <summary>
''' Dialog that edits the two property settings held in ZallaLix.Global.PublicVariables.AdminSettings.
''' </summary>
Public Class frmAdminPropertySettings

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "PUBLIC FUNCTION"

    Public Shared Sub OpenForm()
        Dim frmAdminDialog As New frmAdminPropertySettings
        ' Controls must be loaded from the stored settings before the dialog is shown.
        frmAdminDialog.InitializeControls()
        TalneVioApp.MainForm.DisplayDialogForm(frmAdminDialog)
    End Sub
#End Region

#Region "LOCAL FUNCTIONS"

    Private Sub InitializeControls()
        'Pick up the settings from the database and set the appropriate
        'controls.  These settings are then resubmitted to the database
        'only if the user clicks the save button

        If CBool(ZallaLix.Global.PublicVariables.AdminSettings.PropertySettings.PropertyUnitsVisibleOnMainScreen) = True Then
            optYesUnits.Checked = True
        Else
            optNoUnits.Checked = True
        End If

        If CBool(ZallaLix.Global.PublicVariables.AdminSettings.PropertySettings.AddRentRollTenantToAddressBook) = True Then
            optYesAddTenant.Checked = True
        Else
            optNoAddTenant.Checked = True
        End If

        ' Setting the radio buttons above raises their CheckedChanged handlers, which enable Save,
        ' so it is disabled again here; otherwise untouched settings would prompt to save.
        Me.cmdSave.Enabled = False
    End Sub

#End Region

#Region "BUTTONS"


    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If SaveSettings() = True Then
            ' Disabling Save here keeps the Closing handler from prompting after a successful
            ' save.
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Function SaveSettings() As Boolean
        'Save the settings once the user clicks the save button. The 
        'controls' checked values are placed in the object then the 
        'object is passed to the saving function to store in the DB
        Dim saved As Boolean

        FillPropertySettingsObject(ZallaLix.Global.PublicVariables.AdminSettings.PropertySettings)

        'Caution: This should be called after FillObject

        'Store Back in the Object for later retrieval
        saved = ZallaLix.Global.PublicVariables.AdminSettings.PropertySettings.SaveSettingsToDb()

        If saved Then cmdSave.Enabled = False
        Return saved
    End Function

    Private Function FillPropertySettingsObject(ByRef objPropertySettings As ZallaLix.clsAdmin.clsPropertySettings)
        With objPropertySettings
            'Set The View Units On The Main Screen
            If optYesUnits.Checked = True Then
                .PropertyUnitsVisibleOnMainScreen = True
            Else
                .PropertyUnitsVisibleOnMainScreen = False
            End If

            'Add Tenant To Contact List Option
            If optYesAddTenant.Checked = True Then
                .AddRentRollTenantToAddressBook = True
            Else
                .AddRentRollTenantToAddressBook = False
            End If

        End With
    End Function

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        If cmdSave.Enabled = True Then
            'Check if the user wants to save the changes
            Select Case MsgBoxes.WouldYouLikeToSave
                Case DialogResult.Yes
                    ' A failed save keeps the dialog open.
                    If SaveSettings() = False Then Exit Sub
                Case DialogResult.Cancel
                    Exit Sub
            End Select
        End If
        ' Save is disabled before Me.Close so the Closing handler does not ask a second time.
        cmdSave.Enabled = False
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Me.Close()
        Me.Dispose()
    End Sub


#End Region

#Region " Closing Event "

    ''' <summary>
    ''' Catches closes that bypass the Close button. Cancel, or a failed save, keeps the form open,
    ''' and No closes without saving.
    ''' </summary>
    Private Sub frmAdminPropertySettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If cmdSave.Enabled = True Then
            Select Case MsgBoxes.WouldYouLikeToSave
                Case DialogResult.Yes
                    If SaveSettings() = False Then
                        e.Cancel = True
                    End If
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

#End Region

#Region " Disable save control Events "

    ''' <summary>
    ''' An enabled Save button serves as the unsaved-changes flag checked on close.
    ''' </summary>
    Private Sub optValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optYesUnits.CheckedChanged, optNoUnits.CheckedChanged
        Me.cmdSave.Enabled = True
    End Sub

    Private Sub optYesAddTenant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optYesAddTenant.CheckedChanged
        Me.cmdSave.Enabled = True
    End Sub

    Private Sub optNoAddTenant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNoAddTenant.CheckedChanged
        Me.cmdSave.Enabled = True
    End Sub

#End Region


End Class
