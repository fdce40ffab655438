Partial Class TransLeaseDetailsControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblAnnualEscalationPercent As SRCustomControls.SRLabel
    Public WithEvents cmbBroker As SRCustomControls.SRUIComboBox
    Friend WithEvents OfferDocControl As DocumentControl
    Friend WithEvents lblTenantLastPrice As SRCustomControls.SRLabel
    Friend WithEvents lblBroker As SRCustomControls.SRLabel
    Friend WithEvents GridEXTransNotes As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdCoBroker As SRCustomControls.SRButton
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents fvCustomAttributes As FieldValueContainerControl
    Friend WithEvents CommishControl As CommissionControl
    Friend WithEvents cmdBank As SRCustomControls.SRButton
    Public WithEvents txtNumSqFt As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtNotes As SRCustomControls.SRTextBox
    Friend WithEvents lblLandlordLastPrice As SRCustomControls.SRLabel
    Friend WithEvents cmdBroker As SRCustomControls.SRButton
    Friend WithEvents tabOffers As Janus.Windows.UI.Tab.UITab
    Friend WithEvents txtAnnualRentPerSqFt As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents gexOfferHistory As Janus.Windows.GridEX.GridEX
    Public WithEvents cmbCoBroker As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdFaxBroker As SRCustomControls.SRButton
    Friend WithEvents cmdFaxTenant As SRCustomControls.SRButton
    Friend WithEvents cmdEmailTenant As SRCustomControls.SRButton
    Friend WithEvents lblCoBroker As SRCustomControls.SRLabel
    Friend WithEvents cmdTenant As SRCustomControls.SRButton
    Friend WithEvents cmdEmailBroker As SRCustomControls.SRButton
    Friend WithEvents cmdFaxCoBroker As SRCustomControls.SRButton
    Public WithEvents cmbTenant As SRCustomControls.SRUIComboBox
    Friend WithEvents UiTabPage6 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents lblTenant As SRCustomControls.SRLabel
    Friend WithEvents grpBidderInfo As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdEmailCoBroker As SRCustomControls.SRButton
    Friend WithEvents txtAnnualEscalationPercent As SRCustomControls.SRTextBoxDecimal

End Class
