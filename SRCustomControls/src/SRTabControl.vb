Imports System.ComponentModel

Public Class SRTabControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub


    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)
        ' Set on every paint, so the tab control keeps the system control colour.
        BackColor = SystemColors.Control
    End Sub

End Class
