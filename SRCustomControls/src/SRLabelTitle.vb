Imports System.ComponentModel

Public Class SRLabelTitle

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub


    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)  'Replaces the OnPaint event handler
        MyBase.OnPaint(pe)
        ' Title labels are always black and centred; both settings are reset on every paint.
        ForeColor = Color.Black
        TextAlign = ContentAlignment.MiddleCenter
    End Sub

End Class
