Partial Class ContactProfileLenderDataControl
    Inherits ContactProfileDataControl

    Friend WithEvents cmdMoreLenderInfo As SRCustomControls.SRButton
    Friend WithEvents SrLabel18 As System.Windows.Forms.Label
    Friend WithEvents gexConformingLoanTerms As Janus.Windows.GridEX.GridEX
    Friend WithEvents SrLabel5 As System.Windows.Forms.Label
    Friend WithEvents SrLabel7 As System.Windows.Forms.Label
    Friend WithEvents SrLabel19 As System.Windows.Forms.Label
    Friend WithEvents txtNonConformingMaxDebtToIncomeRatio As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents cmdStates As SRCustomControls.SRButton
    Friend WithEvents txtConformingMaxDebtToIncomeRatio As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents SrLabel8 As System.Windows.Forms.Label
    Friend WithEvents cmdPropertyTypes As SRCustomControls.SRButton
    Friend WithEvents txtNonConformingMinCreditScore As SRCustomControls.SRTextBoxNumber
    Friend WithEvents SrLabel13 As System.Windows.Forms.Label
    Friend WithEvents SrLabel49 As System.Windows.Forms.Label
    Friend WithEvents SrLabel50 As System.Windows.Forms.Label
    Friend WithEvents txtConformingMinCreditScore As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtConformingMaxCombinedLTV As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents gexStates As Janus.Windows.GridEX.GridEX
    Friend WithEvents SrLabel15 As System.Windows.Forms.Label
    Friend WithEvents txtConformingMaxLTVCap As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtConformingMaxCombinedLTVCap As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtNonConformingMaxCombinedLTVCap As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtNonConformingMaxLTV As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents gexPropertyTypes As Janus.Windows.GridEX.GridEX
    Friend WithEvents txtNonConformingMaxLTVCap As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtNonConformingMaxCombinedLTV As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtShortTermTermFrom As SRCustomControls.SRTextBoxNumber
    Friend WithEvents SrLabel4 As System.Windows.Forms.Label
    Friend WithEvents txtShortTermTermTo As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtPermanentTermTo As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtPermanentLoanAmountTo As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtPermanentLoanAmountFrom As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtPermanentSpreadRateFrom As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtPermanentTermFrom As SRCustomControls.SRTextBoxNumber
    Friend WithEvents SrLabel3 As System.Windows.Forms.Label
    Friend WithEvents txtPermanentSpreadRateTo As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents gexPermanentIndexes As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdPermanentIndexes As SRCustomControls.SRButton
    Friend WithEvents txtPermanentInterestRateFrom As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtPermanentInterestRateTo As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtConformingMaxLTV As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents cmdConformingLoanTerms As SRCustomControls.SRButton
    Friend WithEvents chkConforming As SRCustomControls.SRCheckBox
    Friend WithEvents txtShortTermSpreadRateFrom As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtShortTermSpreadRateTo As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents SrLabel12 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SrLabel11 As System.Windows.Forms.Label
    Friend WithEvents gexShortTermIndexes As Janus.Windows.GridEX.GridEX
    Friend WithEvents SrLabel39 As System.Windows.Forms.Label
    Friend WithEvents SrLabel9 As System.Windows.Forms.Label
    Friend WithEvents cmdShortTermIndexes As SRCustomControls.SRButton
    Friend WithEvents txtShortTermInterestRateFrom As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtShortTermInterestRateTo As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents gexNonConformingLoanTerms As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdNonConformingLoanTerms As SRCustomControls.SRButton
    Friend WithEvents SrLabel10 As System.Windows.Forms.Label
    Friend WithEvents chkNonConforming As SRCustomControls.SRCheckBox
    Friend WithEvents SrLabel6 As System.Windows.Forms.Label
    Friend WithEvents SrLabel40 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents grpPropertyType As System.Windows.Forms.GroupBox
    Friend WithEvents chkPermanent As SRCustomControls.SRCheckBox
    Friend WithEvents grpNotes As System.Windows.Forms.GroupBox
    Friend WithEvents gbPermanent As System.Windows.Forms.GroupBox
    Friend WithEvents txtShortTermLoanAmountTo As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtShortTermLoanAmountFrom As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents chkShortTerm As SRCustomControls.SRCheckBox
    Friend WithEvents SrLabel38 As System.Windows.Forms.Label
    Friend WithEvents SrLabel37 As System.Windows.Forms.Label
    Friend WithEvents SrLabel36 As System.Windows.Forms.Label
    Friend WithEvents SrLabel35 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel34 As System.Windows.Forms.Label
    Friend WithEvents SrLabel33 As System.Windows.Forms.Label
    Friend WithEvents SrLabel32 As System.Windows.Forms.Label
    Friend WithEvents SrLabel31 As System.Windows.Forms.Label
    Friend WithEvents SrLabel30 As System.Windows.Forms.Label
    Friend WithEvents SrLabel29 As System.Windows.Forms.Label
    Friend WithEvents SrLabel28 As System.Windows.Forms.Label
    Friend WithEvents SrLabel27 As System.Windows.Forms.Label
    Friend WithEvents SrLabel26 As System.Windows.Forms.Label
    Friend WithEvents gbNonConforming As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel25 As System.Windows.Forms.Label
    Friend WithEvents SrLabel24 As System.Windows.Forms.Label
    Friend WithEvents SrLabel23 As System.Windows.Forms.Label
    Friend WithEvents SrLabel22 As System.Windows.Forms.Label
    Friend WithEvents SrLabel20 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents gbConforming As System.Windows.Forms.GroupBox
    Friend WithEvents gbShortTerm As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GridEX2 As Janus.Windows.GridEX.GridEX
    Friend WithEvents BasePanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrButton2 As SRCustomControls.SRButton
    Public Event ChangedItems As ChangedItemsEventHandler
    Friend WithEvents GridEX3 As Janus.Windows.GridEX.GridEX
    Friend WithEvents SrLabel1 As System.Windows.Forms.Label
    Friend WithEvents SrLabel2 As System.Windows.Forms.Label
    Friend WithEvents SrLabel16 As System.Windows.Forms.Label
    Friend WithEvents SrButton3 As SRCustomControls.SRButton
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
