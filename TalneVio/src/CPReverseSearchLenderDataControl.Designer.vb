Partial Public Class CPReverseSearchLenderDataControl
    Inherits CPReverseSearchDataControl

    Friend WithEvents cmdStates As SRCustomControls.SRButton
    Friend WithEvents cmdPropertyTypes As SRCustomControls.SRButton
    Friend WithEvents gexStates As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexPropertyTypes As Janus.Windows.GridEX.GridEX
    Friend WithEvents SrLabel18 As SRCustomControls.SRLabel
    Friend WithEvents GridEX3 As Janus.Windows.GridEX.GridEX
    Friend WithEvents SrLabel19 As SRCustomControls.SRLabel
    Friend WithEvents cmdConformingLoanTerms As SRCustomControls.SRButton
    Friend WithEvents chkConforming As SRCustomControls.SRCheckBox
    Friend WithEvents cmdPermanentIndexes As SRCustomControls.SRButton
    Friend WithEvents gexPermanentIndexes As Janus.Windows.GridEX.GridEX
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents gexShortTermIndexes As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX2 As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdShortTermIndexes As SRCustomControls.SRButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents gbShortTerm As System.Windows.Forms.GroupBox
    Friend WithEvents gbConforming As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel21 As SRCustomControls.SRLabel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel20 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel22 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel23 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel24 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel25 As SRCustomControls.SRLabel
    Friend WithEvents gbNonConforming As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel26 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel27 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel28 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel29 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel30 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel31 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel32 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel33 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel34 As SRCustomControls.SRLabel
    Friend WithEvents txtNonConformingMaxCombinedLTVCap As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel35 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel36 As SRCustomControls.SRLabel
    Friend WithEvents gexNonConformingLoanTerms As Janus.Windows.GridEX.GridEX
    Friend WithEvents txtNonConformingMaxCombinedLTV As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtShortTermLoanAmount As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtShortTermInterestRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtConformingMaxCombinedLTV As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtShortTermSpreadRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents grpNotes As System.Windows.Forms.GroupBox
    Friend WithEvents txtConformingLTV As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtConformingMaxCombinedLTVCap As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents grpPropertyType As System.Windows.Forms.GroupBox
    Friend WithEvents txtPermanentInterestRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents SrLabel17 As SRCustomControls.SRLabel
    Friend WithEvents txtPermanentSpreadRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents txtPermanentLoanAmount As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents gexConformingLoanTerms As Janus.Windows.GridEX.GridEX
    Friend WithEvents txtNonConformingLTV As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents SrLabel10 As SRCustomControls.SRLabel
    Friend WithEvents txtConformingCreditScore As SRCustomControls.SRTextBoxNumber
    Friend WithEvents SrLabel38 As SRCustomControls.SRLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkShortTerm As SRCustomControls.SRCheckBox
    Friend WithEvents SrLabel13 As SRCustomControls.SRLabel
    Friend WithEvents gbPermanent As System.Windows.Forms.GroupBox
    Friend WithEvents chkPermanent As SRCustomControls.SRCheckBox
    Friend WithEvents SrLabel15 As SRCustomControls.SRLabel
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel40 As SRCustomControls.SRLabel
    Friend WithEvents chkNonConforming As SRCustomControls.SRCheckBox
    Friend WithEvents BasePanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdNonConformingLoanTerms As SRCustomControls.SRButton
    Friend WithEvents SrLabel50 As SRCustomControls.SRLabel
    Friend WithEvents txtPermanentTerm As SRCustomControls.SRTextBoxNumber
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SrLabel49 As SRCustomControls.SRLabel
    Friend WithEvents txtShortTermTerm As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtNonConformingLTVCap As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtConformingLTVCap As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabel9 As SRCustomControls.SRLabel
    Friend WithEvents txtNonConformingCreditScore As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtNonConformingDebtToIncomeRatio As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtConformingDebtToIncomeRatio As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
