Imports System.ComponentModel

Public Class SRRadioButton

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub


    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)  'Replaces the OnPaint event handler
        MyBase.OnPaint(pe)
        ' Set again on every paint, so any other background is replaced at the next repaint.
        BackColor = Color.Transparent
    End Sub

End Class
