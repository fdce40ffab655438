' Shows a block of text in a dialog, either read-only or editable, and hands a result back to the
' caller. The shared Open, OpenForEdit and OpenForView methods each build a new instance, set its
' mode and text, and pass it to the main form's DisplayDialogForm; the editing paths then read
' NewText. OK copies the box into NewText, while Cancel or any close without OK leaves NewText
' equal to OldText.
Option Explicit On 

Imports SRCustomControls

Public Class frmTextViewer
    Inherits SRForm
    Public Enum eEditMode
        eEdit
        eview
    End Enum

    Private EditMode As eEditMode
    Private OldText As String, NewText As String
    ''' <summary>
    ''' Stays True until OK is pressed, so the Closing handler restores the original text on every
    ''' other way out.
    ''' </summary>
    Private Cancel As Boolean = True

    Public Shared Function Open(ByVal OldText As String, ByVal Title As String, ByVal ViewOnly As Boolean) As String
        If ViewOnly Then
            Dim f As New frmTextViewer
            f.EditMode = eEditMode.eview
            f.Text = Title
            f.OldText = OldText
            f.txtText.Text = OldText
            f.txtText.ReadOnly = True
            f.cmdCancel.Visible = False
            ' Centres the lone OK button, e.g. a 300-wide form and an 80-wide button give Left =
            ' 150 - 40 = 110.
            f.cmdOK.Left = CInt(f.Width / 2 - f.cmdOK.Width / 2)

            TalneVioApp.MainForm.DisplayDialogForm(f)

            ' View mode returns the text passed in, since the box is read-only.
            Open = OldText
        Else
            Dim f As New frmTextViewer
            f.EditMode = eEditMode.eEdit
            f.OldText = OldText
            f.txtText.Text = OldText
            f.Text = Title

            TalneVioApp.MainForm.DisplayDialogForm(f)

            Open = f.NewText
        End If
    End Function

    Public Shared Function OpenForEdit(ByVal OldText As String, ByVal Title As String) As String
        Dim f As New frmTextViewer
        f.EditMode = eEditMode.eEdit
        f.OldText = OldText
        f.txtText.Text = OldText
        f.Text = Title

        TalneVioApp.MainForm.DisplayDialogForm(f)

        OpenForEdit = f.NewText
    End Function

    Public Shared Sub OpenForView(ByVal OldText As String, ByVal Title As String)
        Dim f As New frmTextViewer
        f.EditMode = eEditMode.eview
        f.Text = Title
        f.OldText = OldText
        f.txtText.Text = OldText
        f.txtText.ReadOnly = True
        f.cmdCancel.Visible = False
        f.cmdOK.Left = CInt(f.Width / 2 - f.cmdOK.Width / 2)

        TalneVioApp.MainForm.DisplayDialogForm(f)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Cancel = False

        NewText = txtText.Text
        Me.Dispose()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        NewText = OldText
        Me.Dispose()
    End Sub
    Private Sub frmTextViewer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Covers closes that bypass both buttons, so NewText never stays Nothing after a cancelled
        ' edit.
        If Cancel Then NewText = OldText
    End Sub

End Class
