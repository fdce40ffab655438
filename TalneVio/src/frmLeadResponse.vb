''' <summary>
''' A dialog records a response to a lead, either a follow-up or a return, and the FormType string
''' picks the mode. OpenForm builds the dialog, loads the status choices for that mode, disables
''' Save and shows it through the main form's dialog host. Editing the status, date or note enables
''' Save, and the exit and closing paths treat that enabled state as unsaved changes. Saving checks
''' the input, updates the passed lead's status, note and assignment status, writes an address-book
''' activity and refreshes the caller's activity label. Caller.LeadResponseOccured is reset on open
''' and set True only after a successful save.
''' </summary>
Public Class frmLeadResponse

    Private Caller As LeadsForm
    Private LeadInfo As ZallaLix.clsLead
    Private FormType As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Shared Sub OpenForm(ByVal Caller As LeadsForm, ByVal FormType As String, ByVal LeadInfo As ZallaLix.clsLead)
        Dim MyForm As New frmLeadResponse
        MyForm.LeadInfo = LeadInfo
        MyForm.FormType = FormType
        MyForm.Caller = Caller
        ' The flag is cleared here so that a True value left over from an earlier response does
        ' not report this dialog as saved.
        MyForm.Caller.LeadResponseOccured = False

        ' Only the exact string "Followup" selects follow-up mode, and any other value, including
        ' Nothing, loads return mode.
        If FormType = "Followup" Then
            MyForm.LoadFollowUp()
        Else
            MyForm.LoadReturn()
        End If

        ' Save is disabled after the combo is filled, so its enabled state reflects only the
        ' user's later edits.
        MyForm.cmdSave.Enabled = False
        Call TalneVioApp.MainForm.DisplayDialogForm(MyForm)
    End Sub

    Private Sub LoadFollowUp()
        Dim SQLQuery As String = "select LeadResponseStatusUC as Value, LeadResponseStatus as Display from tblLeadResponseStatus" & _
                                 " where LeadResponseStatusShowForFollowUp = 1"
        Call TalneVio.[Global].Functions.ComboBox.FillComboboxWithSql(Me.cmbStatus, SQLQuery, True, False)
        Me.Text = "Lead Response - Follow Up"
    End Sub

    Private Sub LoadReturn()
        Dim SQLQuery As String = "select LeadResponseStatusUC as Value, LeadResponseStatus as Display from tblLeadResponseStatus" & _
                         " where LeadResponseStatusShowForReturn = 1"
        Call TalneVio.[Global].Functions.ComboBox.FillComboboxWithSql(Me.cmbStatus, SQLQuery, True, False)
        Me.Text = "Lead Response - Return"
        ' Return mode hides the date, and SaveResponseInfo checks the date only in follow-up mode.
        Me.lblDate.Visible = False
        Me.dtDate.Visible = False
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If SaveResponseInfo() Then
            Caller.LeadResponseOccured = True
            ' Disabling Save before Close means the Closing handler sees no pending edits and does
            ' not ask a second time.
            Me.cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Dim ExitWithOutSave As Boolean
        ' The save prompt appears only when an edit has enabled Save, so an untouched dialog
        ' closes straight away.
        If Me.cmdSave.Enabled Then
            Select Case TalneVio.[Global].MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes
                    'Save Call Back information first
                    If SaveResponseInfo() = False Then
                        ' If validation fails, the dialog stays open so the user can correct the
                        ' input.
                        ExitWithOutSave = True
                    Else
                        Caller.LeadResponseOccured = True
                    End If
                Case DialogResult.Cancel
                    ExitWithOutSave = True
                Case DialogResult.No
                    Caller.LeadResponseOccured = False
            End Select
        End If

        If ExitWithOutSave = False Then
            ' Save is disabled here for the same reason as in cmdSave_Click, so the Closing
            ' handler does not ask again.
            Me.cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Function SaveResponseInfo() As Boolean
        Dim NewActivity As New ZallaLix.clsAddressBookActivity
        Dim ContactInfo As String
        Dim blAddressBook As New SRBusinessLogic.SRBLAddressBook

        If Me.cmbStatus.Text = "" Then
            Call TalneVio.[Global].MsgBoxes.StandardMissingInfo("You must select a Response Status!")
            Return False
        End If

        If FormType = "Followup" Then
            If Me.dtDate.Text = "" Then
                Call TalneVio.[Global].MsgBoxes.StandardInformation("You must enter a Follow Up Date", "TalneVio")
                Return False
            End If
            ' The check compares whole dates against Today, so a follow-up dated today is accepted
            ' and yesterday is rejected.
            If CDate(Me.dtDate.Text) < Today.Date Then
                Call TalneVio.[Global].MsgBoxes.StandardMissingInfo("Follow up date cannot be in the past")
                Return False
            End If
        End If

        ' The status is read from the combo's selected value, and the check at the top of this
        ' function has already ensured its text is not empty.
        LeadInfo.LeadResponseStatusUC_FK = TalneVio.[Global].Functions.ComboBox.GetComboSelectionValue(Me.cmbStatus)
        LeadInfo.LeadNote = Me.txtNote.Text
        ' Follow-ups stay assigned; returns are marked returned, for the Assign Leads window's Returned Cards.
        If FormType = "Followup" Then
            LeadInfo.LeadFollowUpDate = Me.dtDate.Text
            LeadInfo.LeadAssignmentStatusUC = FenriLio.Enums.eLeadAssignmentStatuses.eAssigned
        Else
            LeadInfo.LeadAssignmentStatusUC = FenriLio.Enums.eLeadAssignmentStatuses.eReturned
        End If

        'Save Call Back information in Activity Table
        NewActivity.ABActivityTypeUC_FK = 0
        NewActivity.ABActivityABookUC_FK = LeadInfo.LeadABookUC_FK
        NewActivity.ABActivityNotes = Me.txtNote.Text
        NewActivity.ABActivityWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        ' Today.Date has no time part, so the activity is stamped at midnight of the current day.
        NewActivity.ABActivityDateTimeEntered = Today.Date
        NewActivity.ABActivityType = Me.cmbStatus.Text

        'Save Activity Record
        If blAddressBook.SaveActivity(NewActivity) = True Then
            ' The caller's activity label is refreshed only when the activity record saved.
            ContactInfo = blAddressBook.GetContactActivityInfo(LeadInfo.LeadABookUC_FK)
            Me.Caller.ContactControl.lblActivity.Text = ContactInfo
        End If

        ' The function returns True once validation passes, whether or not the activity save
        ' succeeded.
        Return True

    End Function

    Private Sub cmbStatus_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStatus.SelectedIndexChanged
        Activate_Save(sender, e)
    End Sub

    ''' <summary>
    ''' The status, date and note change handlers all share this method to mark the form as having
    ''' unsaved edits.
    ''' </summary>
    Private Sub Activate_Save(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.cmdSave.Enabled = True
    End Sub

    Private Sub dtDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDate.TextChanged
        Activate_Save(sender, e)
    End Sub

    Private Sub txtNote_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNote.TextChanged
        Activate_Save(sender, e)
    End Sub

    ''' <summary>
    ''' This handler repeats the exit prompt for closes that do not go through cmdExit, and setting
    ''' e.Cancel keeps the form open when the user cancels or validation fails.
    ''' </summary>
    Private Sub frmLeadResponse_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Me.cmdSave.Enabled Then

            Select Case TalneVio.[Global].MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes
                    'Save Call Back information first
                    If SaveResponseInfo() = False Then
                        e.Cancel = True
                    Else
                        Caller.LeadResponseOccured = True
                    End If
                Case DialogResult.Cancel
                    e.Cancel = True
                Case DialogResult.No
                    Caller.LeadResponseOccured = False
            End Select
        End If
    End Sub
End Class
