Partial Class FullCalculatorView
    Inherits TalneVio.CalculatorView

    Friend WithEvents txtROITotalCashInvestment2 As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents UiGroupBox8 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel33 As SRCustomControls.SRLabel
    Friend WithEvents txtCashOnCash As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel20 As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox11 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel36 As SRCustomControls.SRLabel
    Friend WithEvents txtROI As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel21 As SRCustomControls.SRLabel
    Public WithEvents SrLabel14 As SRCustomControls.SRLabel
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Public WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents chkPropertyFinancialMarkToSave As SRCustomControls.SRCheckBox
    Friend WithEvents cmdClear As SRCustomControls.SRButton
    Public WithEvents cmbAmortization As SRCustomControls.SRUIComboBoxNumber
End Class
