Imports System.ComponentModel

Public Class SRLabel

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub


    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)  'Replaces the OnPaint event handler
        MyBase.OnPaint(pe)
        ' Black text on a transparent background, set again on each paint over any other value.
        ForeColor = Color.Black
        BackColor = Color.Transparent
    End Sub

End Class
