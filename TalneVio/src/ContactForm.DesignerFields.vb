Partial Public Class ContactForm
    Inherits SRCustomControls.SRForm

#Region "Form Designer Fields"
#End Region

End Class
