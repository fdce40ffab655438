Partial Class TransFinanceDetailsControl
    Inherits System.Windows.Forms.UserControl

    Public Event TransFinanceQuoteReceived_Changed As TransFinanceQuoteReceived_ChangedEventHandler
    Public Event TransFinanceDetailControlData_Changed As TransFinanceDetailControlData_ChangedEventHandler
    Public Event TransFinanceNotesSave_Click As TransFinanceNotesSave_ClickEventHandler

    Private HideAllBidder As Boolean
    Private ShowBankandBanker As Boolean
    Private ShowBroker As Boolean
    Private ShowBorrower As Boolean
    Private ShowCoBroker As Boolean
    Private initializationDone As Boolean
    Private NoteUC As Long
    Private QuoteUC As Long
    Private mDealFinancingQuoteInfo As New ZallaLix.clsDealFinancingQuote
    Private sql As String
    Private objDealFinancingQuote As New SRBusinessLogic.SRBLDealFinancingQuote
    Private objABook As SRBusinessLogic.SRBLAddressBook
    Private dtBankContacts As New System.Data.DataTable
    Private dt As New System.Data.DataTable
    Private DealFinancingUC As Long
    Private mode As emode

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdFindBank As SRCustomControls.SRButton
    Friend WithEvents SrLabel14 As SRCustomControls.SRLabel
    Friend WithEvents optFixed As SRCustomControls.SRRadioButton
    Friend WithEvents cmbOptions As SRCustomControls.SRUIComboBox
    Friend WithEvents cmbAmortization As SRCustomControls.SRUIComboBox
    Friend WithEvents cmbQuoteStatus As SRCustomControls.SRUIComboBox
    Friend WithEvents cmbPrePaymentPenalty As SRCustomControls.SRUIComboBox
    Friend WithEvents cmbTerm As SRCustomControls.SRUIComboBox
    Friend WithEvents UiTabPage7 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents cmdBank1 As SRCustomControls.SRButton
    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents gexQuoteHistory As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiTabPage4 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage5 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage6 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents BtnDetails As SRCustomControls.SRButton
    Friend WithEvents QuoteDocControl As DocumentControl
    Friend WithEvents lblBank As System.Windows.Forms.Label
    Friend WithEvents cmdQuoteNoteSave As SRCustomControls.SRButton
    Friend WithEvents cmdQuoteNoteNew As SRCustomControls.SRButton
    Friend WithEvents cmdQuoteNoteDelete As SRCustomControls.SRButton
    Friend WithEvents cmdDeleteQuoteNote As SRCustomControls.SRButton
    Friend WithEvents SrLabel47 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel16 As SRCustomControls.SRLabel
    Friend WithEvents cmdNewQuoteNote As SRCustomControls.SRButton
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents GexBankContacts As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmbBroker As SRCustomControls.SRUIComboBox
    Friend WithEvents lblBanker As SRCustomControls.SRLabel
    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents cmdBanker As SRCustomControls.SRButton
    Friend WithEvents txtDateReceived As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents cmdBroker As SRCustomControls.SRButton
    Friend WithEvents SrLabel12 As SRCustomControls.SRLabel
    Friend WithEvents lblBroker As SRCustomControls.SRLabel
    Friend WithEvents SrLabel54 As SRCustomControls.SRLabel
    Friend WithEvents DocQuotesControl As DocumentControl
    Friend WithEvents SrLabel7 As SRCustomControls.SRLabel
    Friend WithEvents GridEXTransNotes As Janus.Windows.GridEX.GridEX
    Friend WithEvents SrLabel11 As SRCustomControls.SRLabel
    Friend WithEvents txtQuoteReceived As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabel9 As SRCustomControls.SRLabel
    Friend WithEvents txtLoanRequested As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabel18 As SRCustomControls.SRLabel
    Friend WithEvents txtLoanToValue As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents SrLabel19 As SRCustomControls.SRLabel
    Friend WithEvents cmbBanker As SRCustomControls.SRUIComboBox
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel27 As SRCustomControls.SRLabel
    Friend WithEvents cmdEmailBanker As SRCustomControls.SRButton
    Friend WithEvents cmdFaxBanker As SRCustomControls.SRButton
    Friend WithEvents SrLabel17 As SRCustomControls.SRLabel
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents cmdEmailBank As SRCustomControls.SRButton
    Friend WithEvents fvCustomAttributes As FieldValueContainerControl
    Friend WithEvents cmdFaxBank As SRCustomControls.SRButton
    Friend WithEvents CommishControl As CommissionControl
    Friend WithEvents cmdEmailCoBroker As SRCustomControls.SRButton
    Friend WithEvents cmdFaxBroker As SRCustomControls.SRButton
    Friend WithEvents txtRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents cmdEmailBroker As SRCustomControls.SRButton
    Friend WithEvents cmdFaxCoBroker As SRCustomControls.SRButton
    Friend WithEvents txtIndexRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents lblCoBroker As System.Windows.Forms.Label
    Friend WithEvents txtSpreadRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtBankFee As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabel10 As SRCustomControls.SRLabel
    Friend WithEvents txtBankFeePercent As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents InterestAsOfDate As System.Windows.Forms.TextBox
    Friend WithEvents txtFloorRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents SrLabel21 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel20 As SRCustomControls.SRLabel
    Friend WithEvents txtIndexUC_FK As System.Windows.Forms.TextBox
    Friend WithEvents cmbCoBroker As SRCustomControls.SRUIComboBox
    Friend WithEvents SrLabel13 As SRCustomControls.SRLabel
    Friend WithEvents cmdEmailBorrower As SRCustomControls.SRButton
    Friend WithEvents txtNotes As SRCustomControls.SRTextBox
    Friend WithEvents txtCapRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents cmdFaxBorrower As SRCustomControls.SRButton
    Friend WithEvents SrLabel15 As SRCustomControls.SRLabel
    Friend WithEvents cmdNewBank As SRCustomControls.SRButton
    Friend WithEvents cmdBank As SRCustomControls.SRButton
    Friend WithEvents SrLabel26 As SRCustomControls.SRLabel
    Friend WithEvents cmbBank As SRCustomControls.SRUIComboBox
    Friend WithEvents cmbBorrower As SRCustomControls.SRUIComboBox
    Friend WithEvents lblBorrower As SRCustomControls.SRLabel
    Friend WithEvents txtPrePaymentLockout As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents UiTabPage15 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grpLenderInfo As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents tabQuotes As Janus.Windows.UI.Tab.UITab
    Friend WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents txtDateRequested As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents cmdCoBroker As SRCustomControls.SRButton
    Friend WithEvents cmdBorrower As SRCustomControls.SRButton
    Friend WithEvents optIndexed As SRCustomControls.SRRadioButton

End Class
