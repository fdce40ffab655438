Partial Class ContactDataControl
    Inherits DataControl

    Friend WithEvents frameCompanyEntityName As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents frameIndividualPhone As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtCompanyEntityName As SRCustomControls.SRTextBox
    Friend WithEvents lblCompanyEntityName As SRCustomControls.SRLabel
    Friend WithEvents txtCompanyEntityDescription As SRCustomControls.SRTextBox
    Friend WithEvents lblCompanyEntityDescription As SRCustomControls.SRLabel
    Friend WithEvents txtCompanyEntityCode As SRCustomControls.SRTextBox
    Friend WithEvents lblCompanyEntityCode As SRCustomControls.SRLabel
    Friend WithEvents cmbFileAs As SRCustomControls.SRUIComboBox
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents UiButton2 As Janus.Windows.EditControls.UIButton
    Friend WithEvents SrButton1 As SRCustomControls.SRButton
    Friend WithEvents lblCompany As SRCustomControls.SRLabel
    Friend WithEvents cmdCompany As SRCustomControls.SRButton
    Friend WithEvents frameCompanyEntityPhone As System.Windows.Forms.GroupBox
    Friend WithEvents txtCompanyEntityPhone As SRCustomControls.SRTextBoxPhoneNumber
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel17 As SRCustomControls.SRLabel
    Friend WithEvents txtCompanyEntityFax As SRCustomControls.SRTextBoxPhoneNumber
    Friend WithEvents txtCompanyEntityTollFree As SRCustomControls.SRTextBoxPhoneNumber
    Friend WithEvents lblCompanyEntityTollFree As SRCustomControls.SRLabel
    Friend WithEvents frameAddress As System.Windows.Forms.GroupBox
    Friend WithEvents lblMainContact As SRCustomControls.SRLabel
    Friend WithEvents cmbMainContact As SRCustomControls.SRUIComboBox
    Friend WithEvents SrLabel16 As SRCustomControls.SRLabel
    Friend WithEvents txtMainContactEmail As SRCustomControls.SRTextBox
    Friend WithEvents txtMainContactPhone As SRCustomControls.SRTextBoxPhoneNumber
    Friend WithEvents cmdMainContact As SRCustomControls.SRButton
    Friend WithEvents lblMainContactEmail As SRCustomControls.SRLabel
    Friend WithEvents cmdMainContactEmail As SRCustomControls.SRButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents imgContactIconList As System.Windows.Forms.ImageList
    Friend WithEvents lblActivity As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdViewAllAct As SRCustomControls.SRButton
    Friend WithEvents cmdAddAct As SRCustomControls.SRButton
End Class
