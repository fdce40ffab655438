' Shows a dialog for the deal status and approval settings as four checkboxes and writes them back
' to the admin settings, where each is stored as the string "True" or "False". OpenForm builds the
' form, loads a fresh settings object into the boxes, and hands the form to the main form's dialog
' host. The enabled state of the Save button acts as the unsaved-changes flag. The Save button,
' the Close button and the Closing event all check that flag before they close or prompt. Turning
' approval off clears and disables the three dependent options.
Imports TalneVio.Global
Imports TalneVio.Global.Functions
Imports TalneVio.Global.IniFile

Public Class frmApprovalSettings

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

#Region "Declarations"
    ''' <summary>
    ''' The settings object being edited. InitializeControls replaces it with a fresh copy,
    ''' SaveSettings changes it in place and then persists it.
    ''' </summary>
    Private Admin As New ZallaLix.clsAdmin

#End Region

#Region "Public Functions/Features"

    Public Shared Sub OpenForm()
        Dim F As New frmApprovalSettings
        F.InitializeControls()
        ' Setting Checked in InitializeControls fires the change handlers, which enable Save, so
        ' Save is disabled afterwards to mark the freshly loaded form as unchanged.
        F.cmdSave.Enabled = False
        TalneVioApp.MainForm.DisplayDialogForm(F)
    End Sub
    Private Sub InitializeControls()
        Dim ABL As New SRBusinessLogic.SRBLAdmin

        Admin = ABL.GetAdminSettings  'Reselect to ensure no previous unsaved changes persist

        ' Only the exact string "True" checks a box. Any other value, such as "true" in lower
        ' case, leaves the box unchecked, and the next save writes it back as "False".
        If Admin.DealStatusAndApprovalSettings.EnableDealApproval = "True" Then
            chkEnableApproval.Checked = True
        Else
            chkEnableApproval.Checked = False
        End If

        If Admin.DealStatusAndApprovalSettings.HideUnapprovedDeals = "True" Then
            chkHideUnapprovdDeals.Checked = True
        Else
            chkHideUnapprovdDeals.Checked = False
        End If

        If Admin.DealStatusAndApprovalSettings.ShowSetup = "True" Then
            chkShowSetup.Checked = True
        Else
            chkShowSetup.Checked = False
        End If

        If Admin.DealStatusAndApprovalSettings.SendApprovalEmails = "True" Then
            chkSendApprovalEmails.Checked = True
        Else
            chkSendApprovalEmails.Checked = False
        End If


    End Sub
    ''' <summary>
    ''' chkEnableApproval is not listed here because its CheckStateChanged handler calls this method
    ''' itself.
    ''' </summary>
    Private Sub Activate_Save(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHideUnapprovdDeals.CheckedChanged, chkShowSetup.CheckedChanged, chkSendApprovalEmails.CheckedChanged
        cmdSave.Enabled = True
    End Sub
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If SaveSettings() Then
            ' Save is disabled before Me.Close so that the Closing handler does not ask to save a
            ' second time.
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Maps each box to "True" or "False", persists the object and returns the update result. The
    ''' global settings are reloaded whether or not the update succeeded.
    ''' </summary>
    Private Function SaveSettings() As Boolean
        Dim ABL As New SRBusinessLogic.SRBLAdmin
        If chkEnableApproval.Checked Then
            Admin.DealStatusAndApprovalSettings.EnableDealApproval = "True"
        Else
            Admin.DealStatusAndApprovalSettings.EnableDealApproval = "False"
        End If
        If chkHideUnapprovdDeals.Checked Then
            Admin.DealStatusAndApprovalSettings.HideUnapprovedDeals = "True"
        Else
            Admin.DealStatusAndApprovalSettings.HideUnapprovedDeals = "False"
        End If
        If chkShowSetup.Checked Then
            Admin.DealStatusAndApprovalSettings.ShowSetup = "True"
        Else
            Admin.DealStatusAndApprovalSettings.ShowSetup = "False"
        End If
        If chkSendApprovalEmails.Checked Then
            Admin.DealStatusAndApprovalSettings.SendApprovalEmails = "True"
        Else
            Admin.DealStatusAndApprovalSettings.SendApprovalEmails = "False"
        End If
        Dim strOutput As Boolean = ABL.UpdateAdminSettings(Admin)
        ZallaLix.Global.PublicVariables.AdminSettings = ABL.GetAdminSettings  'Update Global AdminSettings
        Return strOutput
    End Function
    ''' <summary>
    ''' When there are unsaved changes, Yes saves and keeps the form open if the save fails, No
    ''' discards the changes, and any other answer cancels the close.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Dim Cancel As Boolean
        If cmdSave.Enabled Then
            Select Case MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes : If Not SaveSettings() Then Cancel = True
                Case DialogResult.No
                Case Else : Cancel = True
            End Select
        End If
        If Not Cancel Then
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm()
            Me.Close()
            Me.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Catches closes that bypass the buttons, such as the window's close box, and cancels them
    ''' through e.Cancel with the same rules as cmdClose_Click.
    ''' </summary>
    Private Sub frmApprovalSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If cmdSave.Enabled Then
            Select Case MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes : If Not SaveSettings() Then e.Cancel = True
                Case DialogResult.No
                Case Else : e.Cancel = True
            End Select
        End If
    End Sub
    Private Sub frmApprovalSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Display.CenterForm(Me)
    End Sub
#End Region

    Private Sub chkEnableApproval_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableApproval.CheckStateChanged
        Activate_Save(sender, e)
        ' Checking the box again re-enables the dependent options without restoring their earlier
        ' values, so they stay unchecked until the user sets them.
        If chkEnableApproval.Checked Then
            chkHideUnapprovdDeals.Enabled = True
            chkShowSetup.Enabled = True
            chkSendApprovalEmails.Enabled = True
        Else
            chkHideUnapprovdDeals.Checked = False
            chkHideUnapprovdDeals.Enabled = False
            chkShowSetup.Checked = False
            chkShowSetup.Enabled = False
            chkSendApprovalEmails.Checked = False
            chkSendApprovalEmails.Enabled = False


        End If
    End Sub
End Class
