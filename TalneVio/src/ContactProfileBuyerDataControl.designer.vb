Partial Public Class ContactProfileBuyerDataControl
    Inherits TalneVio.ContactProfileDataControl

    Friend WithEvents cmdNeighborhoods As SRCustomControls.SRButton
    Friend WithEvents cmdCities As SRCustomControls.SRButton
    Friend WithEvents cmdPropertyTypes As SRCustomControls.SRButton
    Friend WithEvents cmdStates As SRCustomControls.SRButton
    Friend WithEvents cmdStylesOfHome As SRCustomControls.SRButton
    Friend WithEvents gexStylesOfHome As Janus.Windows.GridEX.GridEX
    Public WithEvents SrLabel16 As System.Windows.Forms.Label
    Public WithEvents SrLabel41 As System.Windows.Forms.Label
    Friend WithEvents gbSqFt As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel1 As System.Windows.Forms.Label
    Friend WithEvents txtSqFtTo As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtSqFtFrom As SRCustomControls.SRTextBoxNumber
    Friend WithEvents SrLabel2 As System.Windows.Forms.Label
    Friend WithEvents gbExtraPrice As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel18 As System.Windows.Forms.Label
    Friend WithEvents SrLabel19 As System.Windows.Forms.Label
    Friend WithEvents SrLabel3 As System.Windows.Forms.Label
    Friend WithEvents SrLabel17 As System.Windows.Forms.Label
    Friend WithEvents gb1031 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lbl1031Amount As System.Windows.Forms.Label
    Friend WithEvents txt1031Amount As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txt1031Date As SRCustomControls.SRTextBoxDate
    Friend WithEvents chkNeeds1031 As SRCustomControls.SRCheckBox
    Friend WithEvents gbPrice As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel8 As System.Windows.Forms.Label
    Friend WithEvents cmdCalc As SRCustomControls.SRButton
    Friend WithEvents txtPriceFrom As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtPriceTo As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtPricePerSqFtFrom As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtPricePerSqFtTo As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtMinCapRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtGRMFrom As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtGRMTo As SRCustomControls.SRTextBoxDecimal
End Class
