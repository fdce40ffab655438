Imports System.ComponentModel

''' <summary>
''' List box with no behaviour of its own beyond the standard ListBox.
''' </summary>
Public Class SRListBox

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub


    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)  'Replaces the OnPaint event handler
        MyBase.OnPaint(pe)
    End Sub

End Class
