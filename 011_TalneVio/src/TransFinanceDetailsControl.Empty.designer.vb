Partial Class TransFinanceDetailsControl
    Inherits System.Windows.Forms.UserControl

End Class
