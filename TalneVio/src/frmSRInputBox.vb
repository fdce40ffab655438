''' <summary>
''' TalneVio implementation of the InputBox function
''' </summary>
''' <remarks></remarks>
Public Class frmSRInputBox
    Inherits SRCustomControls.SRForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Variables"
    Dim userString As String
#End Region

#Region "Methods"
    ''' <summary>
    ''' Shows the dialog modally and returns what the user typed. userString is reset to empty
    ''' before showing, so any way of closing other than OK returns an empty string. The value is
    ''' read after ShowDialog returns, because each click handler stores it before closing.
    ''' </summary>
    Public Shared Function OpenForInput(ByVal prompt As String, Optional ByVal title As String = "TalneVio", Optional ByVal passwordProtect As Boolean = False, Optional ByVal defaultText As String = "") As String
        Dim form As New frmSRInputBox

        ' When masking is asked for, both the font and the password character are replaced, so
        ' each typed character shows as a single glyph in that font.
        If passwordProtect Then
            form.txtInput.Font = New Font("Wingdings", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(2, Byte))
            form.txtInput.PasswordChar = Chr(108)
        End If
        form.txtInput.Text = defaultText
        form.lblPrompt.Text = prompt
        form.Text = title
        form.userString = ""
        [Global].Functions.Display.CenterForm(form)
        form.ShowDialog()
        'return text
        OpenForInput = form.userString
        If form.DialogResult = DialogResult.OK Or DialogResult.Cancel Then
            form.Dispose()
        End If
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Stored before Close so that OpenForInput can read it after ShowDialog returns.
        userString = txtInput.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cleared so that a cancelled dialog returns an empty string, even if the box had text in
        ' it.
        userString = ""
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub txtInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInput.TextChanged
        ' Any edit to the text, including one that empties the box, turns the OK button on.
        Me.cmdOK.Enabled = True
    End Sub

#End Region

End Class
