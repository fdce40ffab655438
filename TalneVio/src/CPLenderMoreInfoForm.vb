' Edits the extra details of a lender profile in a dialog. OpenForm links the form to its contact
' form, profile and notes control, loads the profile's MoreInfo into the embedded control and
' shows it as the main form's dialog. Saving writes the control's data back and flags the profile
' for saving. Every exit path, including the window's own closing, goes through CloseForm, which
' asks about unsaved changes.
Imports ZallaLix

Public Class CPLenderMoreInfoForm

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	Private Profile As clsAddressBookProfileLenderBase
	Private ProfileMoreInfo As clsAddressBookProfileMoreInfoLender
	Private myContactForm As ContactForm
    Private usercontrol As ContactProfileLenderDataControl

    Public Shared Sub OpenForm(ByRef ContactForm As ContactForm, ByVal profile As clsAddressBookProfileLenderBase, ByVal usercontrol As ContactProfileLenderDataControl)

        Dim LenderMoreInfoForm As New CPLenderMoreInfoForm
        LenderMoreInfoForm.usercontrol = usercontrol
        LenderMoreInfoForm.myContactForm = ContactForm
        LenderMoreInfoForm.Text &= " - " & ContactForm.Text
        LenderMoreInfoForm.Profile = profile
        LenderMoreInfoForm.ProfileMoreInfo = profile.MoreInfo
        LenderMoreInfoForm.LenderMoreInfoControl1.LoadMoreInfoControl(LenderMoreInfoForm, LenderMoreInfoForm.ProfileMoreInfo)
        TalneVioApp.MainForm.DisplayDialogForm(LenderMoreInfoForm)

    End Sub

    Private Function SaveMoreInfo() As Boolean
        ' This must run before DidDataChange is reset below, or the profile would never be marked
        ' for saving.
        Me.Profile.MarkToSave = Me.LenderMoreInfoControl1.DidDataChange
        Dim fakeText As String = Me.usercontrol.txtNotes.Text
        ' Setting the notes text to a different value and then back leaves it unchanged, but
        ' raises its text-change handling twice, so listeners on that box react as if it had been
        ' edited.
        Me.usercontrol.txtNotes.Text = fakeText & " "
        Me.usercontrol.txtNotes.Text = fakeText
        Me.LenderMoreInfoControl1.LoadMoreInfoObject()
        Me.LenderMoreInfoControl1.DidDataChange = False
        Return True
    End Function

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        SaveMoreInfo()
        CloseForm(False)
    End Sub

    Private Sub CPLenderMoreInfoForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        CloseForm(True)
        ' CloseForm leaves DidDataChange True only when the user picked Cancel, so only that
        ' choice stops the close.
        e.Cancel = Me.LenderMoreInfoControl1.DidDataChange
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        CloseForm(False)
    End Sub

    Private Sub CloseForm(ByVal formClosing As Boolean)
        If Me.LenderMoreInfoControl1.DidDataChange Then
            Dim ny As DialogResult = MsgBox("Do you want to save changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save?")
            If ny = DialogResult.Yes Then
                If SaveMoreInfo() = False Then
                    Return
                End If
            ElseIf ny = DialogResult.Cancel Then
                Return
            End If
        End If
        Me.LenderMoreInfoControl1.DidDataChange = False
        ' When the window is already closing, the form must not close or dispose itself again.
        If formClosing = False Then
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub LenderMoreInfoControl1_ChangedItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles LenderMoreInfoControl1.ChangedItems
        Me.cmdSave.Enabled = True
    End Sub
End Class
