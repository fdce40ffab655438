' Provides a dialog for recording a new activity against a contact, or for editing one that
' already exists. Two shared entry points build the form, store the caller and keys, and fill the
' interaction list through SetupFormInfo; for editing they also load the record through
' GetActivityRecord, then show the form through the main form's dialog display. The enabled state
' of the save button serves as the unsaved-changes flag, and both closing paths prompt while it is
' set. SaveActivity inserts when no record was loaded and updates otherwise, then refreshes the
' caller's activity label.
Imports System.ComponentModel
Imports TalneVio.Global.Functions
Imports TalneVio.Global.MsgBoxes
Imports ZallaLix

Partial Public Class ActivityForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' SaveActivity casts this to ContactDataControl after every successful save, so a caller of
    ''' any other type fails with an invalid cast.
    ''' </summary>
    Private caller As Object
    Private objContact As New SRBusinessLogic.SRBLAddressBook

    Private ContactUC As Integer
    Private ActivityUC As Integer
    ''' <summary>
    ''' Only GetActivityRecord sets this, so it stays False for forms opened through OpenForm and
    ''' SaveActivity then inserts a new record.
    ''' </summary>
    Private UpdateFlag As Boolean
    Private mActivity As New clsAddressBookActivity


    ''' <summary>
    ''' ActivityUC stays 0 here, and the combo rather than the label is shown so the user can choose
    ''' the interaction type.
    ''' </summary>
    Public Shared Sub OpenForm(ByVal caller As Object, ByVal ContactUC As Integer, ByVal ContactName As String)
        Dim Activity As New ActivityForm
        Activity.Text = Activity.Text & " " & ContactName
        Activity.caller = caller
        Activity.ContactUC = ContactUC
        Activity.SetupFormInfo()
        Activity.lblInteractionType.Visible = False
        Activity.cmbInteraction.Visible = True
        TalneVioApp.MainForm.DisplayDialogForm(Activity)
    End Sub

    ''' <summary>
    ''' SetupFormInfo must run first because the combo has to be filled before GetActivityRecord can
    ''' select the stored type; the label then shows that type, and the hidden combo leaves it
    ''' fixed.
    ''' </summary>
    Public Shared Sub OpenForEdit(ByVal caller As Object, ByVal ContactUC As Integer, ByVal ActivityUC As Integer, ByVal ContactName As String)
        Dim Activity As New ActivityForm
        Activity.Text = "Activity for " & ContactName
        Activity.caller = caller
        Activity.ContactUC = ContactUC
        Activity.ActivityUC = ActivityUC
        Activity.SetupFormInfo()
        Activity.GetActivityRecord()
        Activity.lblInteractionType.Text = Activity.cmbInteraction.Text
        Activity.lblInteractionType.Visible = True
        Activity.cmbInteraction.Visible = False
        TalneVioApp.MainForm.DisplayDialogForm(Activity)
    End Sub


    Private Sub Activate_Save(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects value "1" by default and stamps the current time and user. The save button is
    ''' disabled last because filling and selecting the combo can raise the handlers that enable it.
    ''' </summary>
    Private Sub SetupFormInfo()
        Dim mSql As String

        mSql = "SELECT ActivityTypeUC as Value, ActivityTypeDescription as Display FROM tblActivityTypes"
        ComboBox.FillComboboxWithSql(Me.cmbInteraction, mSql, True, False)

        'should not be null but anyway
        ComboBox.SetComboSelectionValue(Me.cmbInteraction, "1")
        ' This label text later becomes the entry time saved for a new record, so the stored time
        ' is when the form opened, not when it was saved.
        Me.lblTimeStamp.Text = Date.Now
        Me.lblUser.Text = DirectCast(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, clsAddressBook).FileAs

        Me.cmdSave.Enabled = False
    End Sub

    Private Sub GetActivityRecord()

        Me.mActivity = Me.objContact.GetActivity(ActivityUC)

        Me.lblTimeStamp.Text = Me.mActivity.ABActivityDateTimeEntered
        Me.lblUser.Text = User.GetUserFileAsName(Me.mActivity.ABActivityWhoEnteredUserLogin_FK)
        ComboBox.SetComboSelectionValue(Me.cmbInteraction, Me.mActivity.ABActivityTypeUC_FK)
        Me.txtComments.Text = Me.mActivity.ABActivityNotes
        ' A type key of 0 marks a record that stores its type as free text; writing that text into
        ' the combo shows it even though no list item matches.
        If CDbl(mActivity.ABActivityTypeUC_FK) = 0 Then
            'this was an unspecified activity from the old data so no value was stored in this field
            'instead a string value was stored in the string field
            Me.cmbInteraction.Text = Me.mActivity.ABActivityType
        End If
        UpdateFlag = True
        ' Loading the values raised the change handlers, so the button is reset to show no unsaved
        ' edits.
        Me.cmdSave.Enabled = False
    End Sub

    ''' <summary>
    ''' Yes saves and keeps the form open if the save fails, Cancel keeps it open, and No closes
    ''' without saving.
    ''' </summary>
    Private Sub ActivityForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Me.cmdSave.Enabled Then
            Dim ret As DialogResult = WouldYouLikeToSave()
            Select Case ret
                Case DialogResult.Yes
                    If Not SaveActivity() Then e.Cancel = True
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' A failed save leaves the form open so the edits are not lost.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If Me.SaveActivity() Then
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Dim cancel As Boolean
        If Me.cmdSave.Enabled Then
            Dim ret As DialogResult = WouldYouLikeToSave()
            Select Case ret
                Case DialogResult.Yes
                    If Not SaveActivity() Then cancel = True
                Case DialogResult.Cancel
                    cancel = True
            End Select
        End If

        If cancel = False Then
            ' Disabling the button before Close stops the Closing handler from asking a second
            ' time.
            Me.cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If

    End Sub


    ''' <summary>
    ''' The result stays at its default False unless the business-object call reports success.
    ''' </summary>
    Private Function SaveActivity() As Boolean


        If Not UpdateFlag Then
            'create new activity record
            mActivity.ABActivityTypeUC_FK = ComboBox.GetComboSelectionValue(Me.cmbInteraction)
            mActivity.ABActivityABookUC_FK = Me.ContactUC
            mActivity.ABActivityNotes = Me.txtComments.Text
            mActivity.ABActivityWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
            mActivity.ABActivityDateTimeEntered = Me.lblTimeStamp.Text

            If Me.objContact.SaveActivity(Me.mActivity) Then
                Dim LastActivityinfo As String = Me.objContact.GetContactActivityInfo(Me.ContactUC)
                DirectCast(caller, ContactDataControl).lblActivity.Text = LastActivityinfo
                SaveActivity = True
                Me.cmdSave.Enabled = False
            End If

        Else
            Dim ComboValue As String = ComboBox.GetComboSelectionValue(Me.cmbInteraction)
            ' An empty value means the combo text matches no list item, as with free-text records,
            ' so key 0 is stored and the text is saved as the type.
            If ComboValue = "" Then
                mActivity.ABActivityTypeUC_FK = "0"
                mActivity.ABActivityType = Me.cmbInteraction.Text
            Else
                mActivity.ABActivityTypeUC_FK = ComboBox.GetComboSelectionValue(Me.cmbInteraction)
            End If

            mActivity.ABActivityNotes = Me.txtComments.Text
            If Me.objContact.UpdateActivity(mActivity) Then
                Dim LastActivityinfo As String = Me.objContact.GetContactActivityInfo(Me.ContactUC)
                DirectCast(caller, ContactDataControl).lblActivity.Text = LastActivityinfo
                SaveActivity = True
                Me.cmdSave.Enabled = False
            End If
        End If

    End Function


    Private Sub cmbInteraction_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInteraction.SelectedIndexChanged
        Activate_Save(sender, e)

    End Sub

    Private Sub txtComments_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtComments.TextChanged
        Activate_Save(sender, e)
    End Sub

    ''' <summary>
    ''' A click alone enables saving, even if nothing changes.
    ''' </summary>
    Private Sub cmbInteraction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInteraction.Click
        Activate_Save(sender, e)
    End Sub
End Class
