' Shows two yes/no document settings from the shared admin settings as radio-button pairs, and
' writes the user's choices back to the database. The enabled state of cmdSave serves as the
' unsaved-changes flag: any radio change sets it, while loading the form and a successful save
' clear it. Both the Close button and the form's Closing event check this flag before letting the
' form close. When changes are pending, both ask whether to save first.
Imports System.ComponentModel
Imports ZallaLix
Imports ZallaLix.Global

Public Class frmAdminDocumentSettings

    Public Shared Sub OpenForm()
        Dim objForm As New TalneVio.frmAdminDocumentSettings()

        ' Controls must be filled before the dialog is shown so the radio buttons reflect the
        ' stored values.
        objForm.InitializeControls()

        TalneVioApp.MainForm.DisplayDialogForm(objForm)

    End Sub

    Private Sub InitializeControls()
        Dim objSettings As ZallaLix.clsAdmin.clsDocumentSettings

        objSettings = ZallaLix.Global.PublicVariables.AdminSettings.DocumentSettings

        If CBool(objSettings.PromptToChooseLocation) Then
            optYesPrompt.Checked = True
        Else
            optNoPrompt.Checked = True
        End If

        If CBool(objSettings.LoadDocumentsGridBySearch) Then
            optYesSearch.Checked = True
        Else
            optNoSearch.Checked = True
        End If

        objSettings = Nothing

        ' Checking the radio buttons above raises CheckedChanged, which enables Save, so it is
        ' reset here to open the form with no pending changes.
        cmdSave.Enabled = False

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The dialog closes only when the save succeeds; on failure it stays open with Save still
        ' enabled.
        If SaveSettings() = True Then
            ' Disabling Save before Close stops the Closing handler from asking to save a second
            ' time.
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Writes the radio choices into the DocumentSettings object held by the shared AdminSettings,
    ''' assigns it back, then asks that object to save itself to the database and returns the
    ''' outcome.
    ''' </summary>
    Private Function SaveSettings() As Boolean
        Dim blnSaved As Boolean
        Dim objAdminSettings As ZallaLix.clsAdmin
        Dim objDocumentSettings As ZallaLix.clsAdmin.clsDocumentSettings

        objAdminSettings = ZallaLix.Global.PublicVariables.AdminSettings
        objDocumentSettings = objAdminSettings.DocumentSettings

        'Set the properties of the orignal DocumentSettings class
        FillDocumentSettingsObject(objDocumentSettings)

        objAdminSettings.DocumentSettings = objDocumentSettings

        'Save the changes to the database
        blnSaved = ZallaLix.Global.PublicVariables.AdminSettings.DocumentSettings.SaveSettingsToDb()

        ' After a successful save, later closes will not prompt.
        If blnSaved Then cmdSave.Enabled = False

        Return blnSaved

    End Function

    Private Function FillDocumentSettingsObject(ByRef objDocumentSettings As ZallaLix.clsAdmin.clsDocumentSettings)

        ' Each setting is True only when its Yes button is checked, and False otherwise.
        With objDocumentSettings
            If optYesPrompt.Checked Then
                .PromptToChooseLocation = True
            Else
                .PromptToChooseLocation = False
            End If

            If optYesSearch.Checked Then
                .LoadDocumentsGridBySearch = True
            Else
                .LoadDocumentsGridBySearch = False
            End If
        End With

    End Function

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Dim blnCancel As Boolean

        ' Yes saves and keeps the form open if the save fails, No discards the edits, and Cancel
        ' keeps the form open.
        If cmdSave.Enabled = True Then
            Select Case [Global].MsgBoxes.WouldYouLikeToSave()
                Case MsgBoxResult.Yes 'changes saved succesfully
                    If SaveSettings() = False Then blnCancel = True
                Case MsgBoxResult.No 'user chose to ignore changes
                Case MsgBoxResult.Cancel 'user cancelled changes, still not closing screen
                    blnCancel = True
            End Select
        End If

        If blnCancel = False Then
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Handles closes that do not go through cmdClose, using the same save prompt but blocking the
    ''' close through e.Cancel.
    ''' </summary>
    Private Sub frmAdminDocumentSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If cmdSave.Enabled = True Then
            Select Case [Global].MsgBoxes.WouldYouLikeToSave()
                Case MsgBoxResult.Yes 'changes saved succesfully
                    If SaveSettings() = False Then e.Cancel = True
                Case MsgBoxResult.No 'user chose to ignore changes
                Case MsgBoxResult.Cancel 'user cancelled changes, still not closing screen
                    e.Cancel = True
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Each change in a pair fires twice (one button checked, its partner unchecked), and either
    ''' event marks the form as changed.
    ''' </summary>
    Private Sub optValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNoPrompt.CheckedChanged, optYesPrompt.CheckedChanged, optNoSearch.CheckedChanged, optYesSearch.CheckedChanged
            cmdSave.Enabled = True
    End Sub

    Private Sub frmAdminDocumentSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        [Global].Functions.Display.CenterForm(Me)
    End Sub

End Class
