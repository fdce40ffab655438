Public Class CalculatorView

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Overrides Function GetDefinedViews() As FolderView()
        ' The bound of 0 gives one element, so this pane declares exactly one view.
        Dim folders(0) As FolderView

        folders(0) = New FolderView("", ContentViewType.CalculatorView, "")
        Return folders

    End Function

    Public Overrides ReadOnly Property Printable() As Boolean
        Get
            Return True
        End Get
    End Property

End Class
