Imports System.ComponentModel

Public Class SRTabPage

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub


    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)  'Replaces the OnPaint event handler
        MyBase.OnPaint(pe)
        ' Set on every paint, so each page keeps the system control colour whatever else is
        ' assigned.
        BackColor = SystemColors.Control
    End Sub

End Class
