Imports System.ComponentModel

Public Class SRLabelNote

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub


    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)  'Replaces the OnPaint event handler
        MyBase.OnPaint(pe)
        ' Notes are drawn red; this replaces any other ForeColor at each repaint.
        ForeColor = Color.Red
    End Sub

End Class
