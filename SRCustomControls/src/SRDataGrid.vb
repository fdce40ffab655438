Imports System.ComponentModel

''' <summary>
''' Data grid with no behaviour of its own beyond the standard DataGrid.
''' </summary>
Public Class SRDataGrid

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
