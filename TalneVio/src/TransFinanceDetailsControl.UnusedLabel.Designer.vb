Partial Public Class TransFinanceDetailsControl
    Inherits System.Windows.Forms.UserControl

    Public WithEvents SrLabel49 As SRCustomControls.SRLabel


End Class
