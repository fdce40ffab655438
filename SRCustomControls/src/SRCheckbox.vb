Imports System.ComponentModel

Public Class SRCheckBox

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        BackColor = Color.Transparent
    End Sub


    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)  'Replaces the OnPaint event handler
        MyBase.OnPaint(pe)
        ' Transparent background and black text are set again on every paint, replacing any other
        ' values.
        BackColor = Color.Transparent
        ForeColor = Color.Black
    End Sub

End Class
