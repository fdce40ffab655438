''' <summary>
''' Asks the user to confirm an action on several selected items.
''' </summary>
Public Class frmConfirm
    Inherits SRCustomControls.SRForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shows the question modally; True only when the user answers Yes.
    ''' </summary>
    Public Function OpenDialog(ByVal message As String) As Boolean
        lblMessage.Text = message
        [Global].Functions.Display.CenterForm(Me)
        Return Me.ShowDialog() = DialogResult.Yes
    End Function

    Private Sub cmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYes.Click
        Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click
        Me.DialogResult = DialogResult.No
        Me.Close()
    End Sub

End Class
