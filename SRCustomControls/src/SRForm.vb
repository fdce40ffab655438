''' <summary>
''' Base form with the system control background and an icon loaded from its resources.
''' </summary>
Public Class SRForm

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
