' Lets the signed-in user change their password from a dialog. The Change button checks the old
' password with the business-layer user security object, then checks the new password's length and
' that it matches the confirmation, and only then saves it. Business-layer exceptions are turned
' into message boxes, and any other exception goes to the shared error handler. Cancel closes the
' dialog without touching the business layer.
Imports SRBusinessLogic
Imports FenriLio
Imports SRCustomControls

Partial Public Class frmChangePassword

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    '*******************************************************************************
    '* File Name:   frmChangePassword
    '*
    '* Description: frmChangePassword change the password
    '*
    '* Modification History:
    '******************************************************************************

    '--------------------------------------------------------------
    ' Name:         cmdChangePwd_Click
    '
    ' Abstract:     command change the current user's password
    '
    ' Passed:       sender
    '               e 
    '
    ' Returns:      none
    '--------------------------------------------------------------
    Private Sub cmdChangePwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangePwd.Click

        Try
            Dim objUserSecurity As New SRBLUserSecurity

            ' An authentication mismatch is handled here and exits before the new password is
            ' checked. Any other exception from AuthenticateUser falls through to the outer
            ' catches.
            Try
                objUserSecurity.AuthenticateUser(PublicVariables.CurrentUserID, txtOldPassword.Text)
            Catch objExpection As SRBLExceptionUserNameAndPasswordMismatch
                [Global].MsgBoxes.StandardError("Your old password is incorrect. Please re-enter.", "TalneVio")
                txtOldPassword.Text = ""

                Exit Sub
            End Try

            ' Len of an empty box is 0, so an empty new password is rejected, and so is a
            ' 21-character one. Lengths 1 through 20 pass.
            If Len(txtNewPassword.Text) < 1 Or Len(txtNewPassword.Text) > 20 Then

                Call [Global].MsgBoxes.InvalidInfo("Passwords ", " a length of 1-20 characters. Please choose a different password.")

                Exit Sub
            End If


            ' On a mismatch, both new-password boxes are cleared but the old password is kept.
            If txtNewPassword.Text = txtConfirmPassword.Text Then
                ' If UpdatePassword returns False, no message is shown and the dialog stays open.
                If objUserSecurity.UpdatePassword(PublicVariables.CurrentUserID, txtNewPassword.Text) Then
                    Call [Global].MsgBoxes.StandardInformation("Your password has been updated.", "TalneVio")
                    Call Me.Close()
                    Me.Dispose()
                    Exit Sub
                End If
            Else
                txtNewPassword.Text = ""
                txtConfirmPassword.Text = ""
                Call [Global].MsgBoxes.StandardError("Password and Confirm Password don't match, please re-enter.", "TalneVio")
            End If

        Catch objException As SRBLExceptionInvalidUserIDLength
            ' These typed catches cover exceptions raised by either business-layer call inside the
            ' outer Try.
            [Global].MsgBoxes.InvalidInfo("Username", "between 1 and 20 characters")
        Catch objException As SRBLExceptionInvalidPasswordLength
            [Global].MsgBoxes.InvalidInfo("Password", "between 1 and 20 characters")
        Catch objException As SRBLExceptionUserNameAlreadyExists
            [Global].MsgBoxes.StandardError("Username already exists. Please choose a different username.", "Invalid Username")
        Catch objException As Exception
            [Global].ErrorHandling.HandleError(objException, "", False, False)
        End Try
    End Sub


    '--------------------------------------------------------------
    ' Name:         cmdCancel_Click
    '
    ' Abstract:     command do not change password return back to 
    '               main form 
    '
    ' Passed:       sender
    '               e
    '
    ' Returns:      none
    '--------------------------------------------------------------
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        ' Cancel closes and disposes the dialog the same way a successful change does.
        Me.Close()
        Me.Dispose()

    End Sub
End Class
