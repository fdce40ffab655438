Imports System.ComponentModel

Public Class SRComboBox

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        DropDownStyle = ComboBoxStyle.DropDownList
    End Sub


    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)  'Replaces the OnPaint event handler
        MyBase.OnPaint(pe)
    End Sub

    Private Sub SRComboBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        ' Yellow while focused, white again on leaving, as with the text boxes.
        BackColor = Color.Yellow
        Me.Select()
    End Sub

    Private Sub SRComboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        BackColor = Color.White
        Refresh()
    End Sub

End Class
