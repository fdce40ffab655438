Partial Public Class FullCalculatorView
    Inherits CalculatorView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtManagementExpensePercent = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel43 = New SRCustomControls.SRLabel
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.UiGroupBox4 = New Janus.Windows.EditControls.UIGroupBox
        Me.cmbAmortization = New SRCustomControls.SRUIComboBoxNumber
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.txtInterestRate = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel112 = New SRCustomControls.SRLabel
        Me.SrLabel109 = New SRCustomControls.SRLabel
        Me.SrLabel110 = New SRCustomControls.SRLabel
        Me.txtTerm = New SRCustomControls.SRTextBoxNumber
        Me.txtVacancyPercent = New SRCustomControls.SRTextBoxDecimal
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.txtLoanAmount = New SRCustomControls.SRTextBoxCurrency
        Me.optLoanAmount = New SRCustomControls.SRRadioButton
        Me.txtLTV = New SRCustomControls.SRTextBoxDecimal
        Me.optLTV = New SRCustomControls.SRRadioButton
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel14 = New SRCustomControls.SRLabel
        Me.txtPrice = New SRCustomControls.SRTextBoxCurrency
        Me.optPrice = New SRCustomControls.SRRadioButton
        Me.optCapRate = New SRCustomControls.SRRadioButton
        Me.txtCapRate = New SRCustomControls.SRTextBoxDecimal
        Me.txtDSCRAfterRR = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel108 = New SRCustomControls.SRLabel
        Me.SrLabel105 = New SRCustomControls.SRLabel
        Me.txtMonthlyPI = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel106 = New SRCustomControls.SRLabel
        Me.txtAnnualPI = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel103 = New SRCustomControls.SRLabel
        Me.txtNOIAfterRR = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel102 = New SRCustomControls.SRLabel
        Me.txtTotalReserveAndExpenses = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel101 = New SRCustomControls.SRLabel
        Me.txtEffectiveGrossIncome = New SRCustomControls.SRTextBoxCurrency
        Me.txtVacancyDollars = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel99 = New SRCustomControls.SRLabel
        Me.txtReplacementReserve = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel97 = New SRCustomControls.SRLabel
        Me.txtManagementExpenseDollars = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel98 = New SRCustomControls.SRLabel
        Me.txtOtherExpenses = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel96 = New SRCustomControls.SRLabel
        Me.txtOtherIncome = New SRCustomControls.SRTextBoxCurrency
        Me.txtRentalIncome = New SRCustomControls.SRTextBoxCurrency
        Me.cmdReplacementReserve = New SRCustomControls.SRButton
        Me.SrLabel85 = New SRCustomControls.SRLabel
        Me.SrLabel84 = New SRCustomControls.SRLabel
        Me.SrLabel100 = New SRCustomControls.SRLabel
        Me.txtROIPrincipalReduction = New SRCustomControls.SRTextBoxCurrency
        Me.txtROIClosingCostDollars = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel28 = New SRCustomControls.SRLabel
        Me.SrLabel26 = New SRCustomControls.SRLabel
        Me.SrLabel22 = New SRCustomControls.SRLabel
        Me.txtROINOI = New SRCustomControls.SRTextBoxCurrency
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SrLabel18 = New SRCustomControls.SRLabel
        Me.txtROILoanAmount = New SRCustomControls.SRTextBoxCurrency
        Me.txtROIClosingCostPercent = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel16 = New SRCustomControls.SRLabel
        Me.txtROIPurchasePrice = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel12 = New SRCustomControls.SRLabel
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.SrLabel15 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.UiGroupBox6 = New Janus.Windows.EditControls.UIGroupBox
        Me.txtDSCRBeforeRR = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel107 = New SRCustomControls.SRLabel
        Me.UiGroupBox7 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel104 = New SRCustomControls.SRLabel
        Me.txtNOIBeforeRR = New SRCustomControls.SRTextBoxCurrency
        Me.txtROITotalCost = New SRCustomControls.SRTextBoxCurrency
        Me.txtROIAnnualPI = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel38 = New SRCustomControls.SRLabel
        Me.SrLabel37 = New SRCustomControls.SRLabel
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.txtROIMonthlyPI = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel23 = New SRCustomControls.SRLabel
        Me.SrLabel24 = New SRCustomControls.SRLabel
        Me.UiGroupBox10 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel25 = New SRCustomControls.SRLabel
        Me.txtROINetCashReturnYear1 = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel19 = New SRCustomControls.SRLabel
        Me.txtROITotalCashInvestment1 = New SRCustomControls.SRTextBoxCurrency
        Me.UiGroupBox9 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel29 = New SRCustomControls.SRLabel
        Me.txtROITotalCashReturnYear1 = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel31 = New SRCustomControls.SRLabel
        Me.txtROITotalCashInvestment2 = New SRCustomControls.SRTextBoxCurrency
        Me.UiGroupBox8 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel33 = New SRCustomControls.SRLabel
        Me.txtCashOnCash = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel20 = New SRCustomControls.SRLabel
        Me.UiGroupBox11 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel36 = New SRCustomControls.SRLabel
        Me.txtROI = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel21 = New SRCustomControls.SRLabel
        Me.chkPropertyFinancialMarkToSave = New SRCustomControls.SRCheckBox
        Me.cmdClear = New SRCustomControls.SRButton
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox4.SuspendLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox3.SuspendLayout()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.UiGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox6.SuspendLayout()
        CType(Me.UiGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox7.SuspendLayout()
        CType(Me.UiGroupBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox10.SuspendLayout()
        CType(Me.UiGroupBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox9.SuspendLayout()
        CType(Me.UiGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox8.SuspendLayout()
        CType(Me.UiGroupBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox11.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtManagementExpensePercent
        '
        Me.txtManagementExpensePercent.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtManagementExpensePercent.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtManagementExpensePercent.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtManagementExpensePercent.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtManagementExpensePercent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtManagementExpensePercent.FormatString = "#,##0.00"
        Me.txtManagementExpensePercent.Location = New System.Drawing.Point(120, 164)
        Me.txtManagementExpensePercent.Name = "txtManagementExpensePercent"
        Me.txtManagementExpensePercent.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtManagementExpensePercent.Size = New System.Drawing.Size(28, 21)
        Me.txtManagementExpensePercent.TabIndex = 5
        Me.txtManagementExpensePercent.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtManagementExpensePercent.Value = Nothing
        '
        'SrLabel43
        '
        Me.SrLabel43.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel43.ForeColor = System.Drawing.Color.Black
        Me.SrLabel43.Location = New System.Drawing.Point(120, 164)
        Me.SrLabel43.Name = "SrLabel43"
        Me.SrLabel43.Size = New System.Drawing.Size(64, 24)
        Me.SrLabel43.TabIndex = 270
        Me.SrLabel43.Text = "% Or"
        Me.SrLabel43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(24, 316)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(216, 24)
        Me.SrLabel6.TabIndex = 268
        Me.SrLabel6.Text = "*RR = Replacement Reserve"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiGroupBox4
        '
        Me.UiGroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.UiGroupBox4.Controls.Add(Me.cmbAmortization)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel5)
        Me.UiGroupBox4.Controls.Add(Me.txtInterestRate)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel112)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel109)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel110)
        Me.UiGroupBox4.Controls.Add(Me.txtTerm)
        Me.UiGroupBox4.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox4.Location = New System.Drawing.Point(304, 162)
        Me.UiGroupBox4.Name = "UiGroupBox4"
        Me.UiGroupBox4.Size = New System.Drawing.Size(260, 76)
        Me.UiGroupBox4.TabIndex = 23
        Me.UiGroupBox4.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmbAmortization
        '
        Me.cmbAmortization.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAmortization.Location = New System.Drawing.Point(136, 28)
        Me.cmbAmortization.Name = "cmbAmortization"
        Me.cmbAmortization.Size = New System.Drawing.Size(104, 21)
        Me.cmbAmortization.TabIndex = 25
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(244, 55)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel5.TabIndex = 242
        Me.SrLabel5.Text = "%"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInterestRate
        '
        Me.txtInterestRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtInterestRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtInterestRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtInterestRate.FormatString = "#,##0.00"
        Me.txtInterestRate.Location = New System.Drawing.Point(136, 52)
        Me.txtInterestRate.Name = "txtInterestRate"
        Me.txtInterestRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtInterestRate.Size = New System.Drawing.Size(104, 21)
        Me.txtInterestRate.TabIndex = 26
        Me.txtInterestRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtInterestRate.Value = Nothing
        '
        'SrLabel112
        '
        Me.SrLabel112.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel112.ForeColor = System.Drawing.Color.Black
        Me.SrLabel112.Location = New System.Drawing.Point(40, 52)
        Me.SrLabel112.Name = "SrLabel112"
        Me.SrLabel112.Size = New System.Drawing.Size(92, 20)
        Me.SrLabel112.TabIndex = 241
        Me.SrLabel112.Text = "Interest Rate"
        Me.SrLabel112.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel109
        '
        Me.SrLabel109.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel109.ForeColor = System.Drawing.Color.Black
        Me.SrLabel109.Location = New System.Drawing.Point(-8, 28)
        Me.SrLabel109.Name = "SrLabel109"
        Me.SrLabel109.Size = New System.Drawing.Size(140, 21)
        Me.SrLabel109.TabIndex = 240
        Me.SrLabel109.Text = "Amortization (months)"
        Me.SrLabel109.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel110
        '
        Me.SrLabel110.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel110.ForeColor = System.Drawing.Color.Black
        Me.SrLabel110.Location = New System.Drawing.Point(32, 3)
        Me.SrLabel110.Name = "SrLabel110"
        Me.SrLabel110.Size = New System.Drawing.Size(100, 21)
        Me.SrLabel110.TabIndex = 237
        Me.SrLabel110.Text = "Term (months)"
        Me.SrLabel110.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTerm
        '
        Me.txtTerm.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTerm.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTerm.BackColor = System.Drawing.Color.White
        Me.txtTerm.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtTerm.FormatString = "#,##0"
        Me.txtTerm.Location = New System.Drawing.Point(136, 4)
        Me.txtTerm.Name = "txtTerm"
        Me.txtTerm.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtTerm.Size = New System.Drawing.Size(104, 21)
        Me.txtTerm.TabIndex = 24
        Me.txtTerm.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTerm.Value = Nothing
        '
        'txtVacancyPercent
        '
        Me.txtVacancyPercent.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtVacancyPercent.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtVacancyPercent.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVacancyPercent.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtVacancyPercent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVacancyPercent.FormatString = "#,##0.00"
        Me.txtVacancyPercent.Location = New System.Drawing.Point(120, 108)
        Me.txtVacancyPercent.Name = "txtVacancyPercent"
        Me.txtVacancyPercent.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtVacancyPercent.Size = New System.Drawing.Size(28, 21)
        Me.txtVacancyPercent.TabIndex = 2
        Me.txtVacancyPercent.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtVacancyPercent.Value = Nothing
        '
        'UiGroupBox3
        '
        Me.UiGroupBox3.BackColor = System.Drawing.Color.Thistle
        Me.UiGroupBox3.Controls.Add(Me.SrLabel4)
        Me.UiGroupBox3.Controls.Add(Me.txtLoanAmount)
        Me.UiGroupBox3.Controls.Add(Me.optLoanAmount)
        Me.UiGroupBox3.Controls.Add(Me.txtLTV)
        Me.UiGroupBox3.Controls.Add(Me.optLTV)
        Me.UiGroupBox3.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox3.Location = New System.Drawing.Point(304, 106)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(260, 56)
        Me.UiGroupBox3.TabIndex = 18
        Me.UiGroupBox3.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(241, 4)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel4.TabIndex = 206
        Me.SrLabel4.Text = "%"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoanAmount
        '
        Me.txtLoanAmount.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLoanAmount.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLoanAmount.BackColor = System.Drawing.Color.White
        Me.txtLoanAmount.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtLoanAmount.ForeColor = System.Drawing.Color.Black
        Me.txtLoanAmount.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtLoanAmount.FormatString = "$#,##0;($#,##0)"
        Me.txtLoanAmount.Location = New System.Drawing.Point(136, 32)
        Me.txtLoanAmount.Name = "txtLoanAmount"
        Me.txtLoanAmount.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtLoanAmount.Size = New System.Drawing.Size(104, 21)
        Me.txtLoanAmount.TabIndex = 22
        Me.txtLoanAmount.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtLoanAmount.Value = Nothing
        '
        'optLoanAmount
        '
        Me.optLoanAmount.BackColor = System.Drawing.Color.Transparent
        Me.optLoanAmount.ForeColor = System.Drawing.Color.Black
        Me.optLoanAmount.Location = New System.Drawing.Point(20, 32)
        Me.optLoanAmount.Name = "optLoanAmount"
        Me.optLoanAmount.Size = New System.Drawing.Size(112, 20)
        Me.optLoanAmount.TabIndex = 21
        Me.optLoanAmount.TabStop = False
        Me.optLoanAmount.Text = "Loan Amount"
        '
        'txtLTV
        '
        Me.txtLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLTV.BackColor = System.Drawing.Color.White
        Me.txtLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtLTV.FormatString = "#,##0.00"
        Me.txtLTV.Location = New System.Drawing.Point(136, 4)
        Me.txtLTV.Name = "txtLTV"
        Me.txtLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtLTV.Size = New System.Drawing.Size(104, 21)
        Me.txtLTV.TabIndex = 20
        Me.txtLTV.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtLTV.Value = Nothing
        '
        'optLTV
        '
        Me.optLTV.BackColor = System.Drawing.Color.Transparent
        Me.optLTV.ForeColor = System.Drawing.Color.Black
        Me.optLTV.Location = New System.Drawing.Point(20, 4)
        Me.optLTV.Name = "optLTV"
        Me.optLTV.Size = New System.Drawing.Size(112, 20)
        Me.optLTV.TabIndex = 19
        Me.optLTV.TabStop = False
        Me.optLTV.Text = "LTV"
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.BackColor = System.Drawing.Color.PaleTurquoise
        Me.UiGroupBox2.Controls.Add(Me.SrLabel14)
        Me.UiGroupBox2.Controls.Add(Me.txtPrice)
        Me.UiGroupBox2.Controls.Add(Me.optPrice)
        Me.UiGroupBox2.Controls.Add(Me.optCapRate)
        Me.UiGroupBox2.Controls.Add(Me.txtCapRate)
        Me.UiGroupBox2.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox2.Location = New System.Drawing.Point(304, 50)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(260, 56)
        Me.UiGroupBox2.TabIndex = 13
        Me.UiGroupBox2.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel14
        '
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.Location = New System.Drawing.Point(244, 4)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel14.TabIndex = 206
        Me.SrLabel14.Text = "%"
        Me.SrLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPrice
        '
        Me.txtPrice.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPrice.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPrice.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtPrice.ForeColor = System.Drawing.Color.Black
        Me.txtPrice.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtPrice.FormatString = "$#,##0;($#,##0)"
        Me.txtPrice.Location = New System.Drawing.Point(136, 32)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtPrice.Size = New System.Drawing.Size(104, 21)
        Me.txtPrice.TabIndex = 17
        Me.txtPrice.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtPrice.Value = Nothing
        '
        'optPrice
        '
        Me.optPrice.BackColor = System.Drawing.Color.Transparent
        Me.optPrice.ForeColor = System.Drawing.Color.Black
        Me.optPrice.Location = New System.Drawing.Point(20, 32)
        Me.optPrice.Name = "optPrice"
        Me.optPrice.Size = New System.Drawing.Size(104, 20)
        Me.optPrice.TabIndex = 16
        Me.optPrice.TabStop = False
        Me.optPrice.Text = "Price/Value"
        '
        'optCapRate
        '
        Me.optCapRate.BackColor = System.Drawing.Color.Transparent
        Me.optCapRate.ForeColor = System.Drawing.Color.Black
        Me.optCapRate.Location = New System.Drawing.Point(20, 4)
        Me.optCapRate.Name = "optCapRate"
        Me.optCapRate.Size = New System.Drawing.Size(104, 20)
        Me.optCapRate.TabIndex = 14
        Me.optCapRate.TabStop = False
        Me.optCapRate.Text = "CAP Rate"
        '
        'txtCapRate
        '
        Me.txtCapRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCapRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCapRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtCapRate.FormatString = "#,##0.00"
        Me.txtCapRate.Location = New System.Drawing.Point(136, 4)
        Me.txtCapRate.Name = "txtCapRate"
        Me.txtCapRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtCapRate.Size = New System.Drawing.Size(104, 21)
        Me.txtCapRate.TabIndex = 15
        Me.txtCapRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtCapRate.Value = Nothing
        '
        'txtDSCRAfterRR
        '
        Me.txtDSCRAfterRR.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDSCRAfterRR.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDSCRAfterRR.BackColor = System.Drawing.Color.Gainsboro
        Me.txtDSCRAfterRR.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtDSCRAfterRR.FormatString = "#,##0.00"
        Me.txtDSCRAfterRR.Location = New System.Drawing.Point(440, 318)
        Me.txtDSCRAfterRR.Name = "txtDSCRAfterRR"
        Me.txtDSCRAfterRR.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtDSCRAfterRR.ReadOnly = True
        Me.txtDSCRAfterRR.Size = New System.Drawing.Size(104, 21)
        Me.txtDSCRAfterRR.TabIndex = 30
        Me.txtDSCRAfterRR.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDSCRAfterRR.Value = Nothing
        '
        'SrLabel108
        '
        Me.SrLabel108.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel108.ForeColor = System.Drawing.Color.Black
        Me.SrLabel108.Location = New System.Drawing.Point(320, 318)
        Me.SrLabel108.Name = "SrLabel108"
        Me.SrLabel108.Size = New System.Drawing.Size(120, 24)
        Me.SrLabel108.TabIndex = 267
        Me.SrLabel108.Text = "DSCR After TI && LC"
        Me.SrLabel108.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel105
        '
        Me.SrLabel105.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel105.ForeColor = System.Drawing.Color.Black
        Me.SrLabel105.Location = New System.Drawing.Point(336, 242)
        Me.SrLabel105.Name = "SrLabel105"
        Me.SrLabel105.Size = New System.Drawing.Size(100, 20)
        Me.SrLabel105.TabIndex = 265
        Me.SrLabel105.Text = "Monthly P && I"
        Me.SrLabel105.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMonthlyPI
        '
        Me.txtMonthlyPI.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMonthlyPI.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMonthlyPI.BackColor = System.Drawing.Color.Gainsboro
        Me.txtMonthlyPI.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtMonthlyPI.ForeColor = System.Drawing.Color.Black
        Me.txtMonthlyPI.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtMonthlyPI.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtMonthlyPI.Location = New System.Drawing.Point(440, 242)
        Me.txtMonthlyPI.Name = "txtMonthlyPI"
        Me.txtMonthlyPI.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtMonthlyPI.ReadOnly = True
        Me.txtMonthlyPI.Size = New System.Drawing.Size(104, 21)
        Me.txtMonthlyPI.TabIndex = 27
        Me.txtMonthlyPI.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtMonthlyPI.Value = Nothing
        '
        'SrLabel106
        '
        Me.SrLabel106.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel106.ForeColor = System.Drawing.Color.Black
        Me.SrLabel106.Location = New System.Drawing.Point(336, 266)
        Me.SrLabel106.Name = "SrLabel106"
        Me.SrLabel106.Size = New System.Drawing.Size(100, 20)
        Me.SrLabel106.TabIndex = 264
        Me.SrLabel106.Text = "Annual P && I"
        Me.SrLabel106.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAnnualPI
        '
        Me.txtAnnualPI.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAnnualPI.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAnnualPI.BackColor = System.Drawing.Color.Gainsboro
        Me.txtAnnualPI.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtAnnualPI.ForeColor = System.Drawing.Color.Black
        Me.txtAnnualPI.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtAnnualPI.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtAnnualPI.Location = New System.Drawing.Point(440, 266)
        Me.txtAnnualPI.Name = "txtAnnualPI"
        Me.txtAnnualPI.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtAnnualPI.ReadOnly = True
        Me.txtAnnualPI.Size = New System.Drawing.Size(104, 21)
        Me.txtAnnualPI.TabIndex = 28
        Me.txtAnnualPI.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtAnnualPI.Value = Nothing
        '
        'SrLabel103
        '
        Me.SrLabel103.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel103.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel103.ForeColor = System.Drawing.Color.Black
        Me.SrLabel103.Location = New System.Drawing.Point(64, 292)
        Me.SrLabel103.Name = "SrLabel103"
        Me.SrLabel103.Size = New System.Drawing.Size(120, 24)
        Me.SrLabel103.TabIndex = 262
        Me.SrLabel103.Text = "NOI After TI && LC"
        Me.SrLabel103.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNOIAfterRR
        '
        Me.txtNOIAfterRR.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNOIAfterRR.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNOIAfterRR.BackColor = System.Drawing.Color.Gainsboro
        Me.txtNOIAfterRR.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtNOIAfterRR.ForeColor = System.Drawing.Color.Black
        Me.txtNOIAfterRR.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtNOIAfterRR.FormatString = "$#,##0;($#,##0)"
        Me.txtNOIAfterRR.Location = New System.Drawing.Point(192, 292)
        Me.txtNOIAfterRR.Name = "txtNOIAfterRR"
        Me.txtNOIAfterRR.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtNOIAfterRR.ReadOnly = True
        Me.txtNOIAfterRR.Size = New System.Drawing.Size(104, 21)
        Me.txtNOIAfterRR.TabIndex = 12
        Me.txtNOIAfterRR.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtNOIAfterRR.Value = Nothing
        '
        'SrLabel102
        '
        Me.SrLabel102.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel102.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel102.ForeColor = System.Drawing.Color.Black
        Me.SrLabel102.Location = New System.Drawing.Point(4, 236)
        Me.SrLabel102.Name = "SrLabel102"
        Me.SrLabel102.Size = New System.Drawing.Size(176, 24)
        Me.SrLabel102.TabIndex = 261
        Me.SrLabel102.Text = "Total Reserve && Expenses"
        Me.SrLabel102.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalReserveAndExpenses
        '
        Me.txtTotalReserveAndExpenses.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalReserveAndExpenses.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalReserveAndExpenses.BackColor = System.Drawing.Color.White
        Me.txtTotalReserveAndExpenses.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtTotalReserveAndExpenses.ForeColor = System.Drawing.Color.Black
        Me.txtTotalReserveAndExpenses.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtTotalReserveAndExpenses.FormatString = "$#,##0;($#,##0)"
        Me.txtTotalReserveAndExpenses.Location = New System.Drawing.Point(192, 236)
        Me.txtTotalReserveAndExpenses.Name = "txtTotalReserveAndExpenses"
        Me.txtTotalReserveAndExpenses.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtTotalReserveAndExpenses.Size = New System.Drawing.Size(104, 21)
        Me.txtTotalReserveAndExpenses.TabIndex = 10
        Me.txtTotalReserveAndExpenses.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTotalReserveAndExpenses.Value = Nothing
        '
        'SrLabel101
        '
        Me.SrLabel101.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel101.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel101.ForeColor = System.Drawing.Color.Black
        Me.SrLabel101.Location = New System.Drawing.Point(32, 132)
        Me.SrLabel101.Name = "SrLabel101"
        Me.SrLabel101.Size = New System.Drawing.Size(152, 24)
        Me.SrLabel101.TabIndex = 260
        Me.SrLabel101.Text = "Effective Gross Income"
        Me.SrLabel101.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEffectiveGrossIncome
        '
        Me.txtEffectiveGrossIncome.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtEffectiveGrossIncome.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtEffectiveGrossIncome.BackColor = System.Drawing.Color.White
        Me.txtEffectiveGrossIncome.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtEffectiveGrossIncome.ForeColor = System.Drawing.Color.Black
        Me.txtEffectiveGrossIncome.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtEffectiveGrossIncome.FormatString = "$#,##0;($#,##0)"
        Me.txtEffectiveGrossIncome.Location = New System.Drawing.Point(192, 132)
        Me.txtEffectiveGrossIncome.Name = "txtEffectiveGrossIncome"
        Me.txtEffectiveGrossIncome.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtEffectiveGrossIncome.Size = New System.Drawing.Size(104, 21)
        Me.txtEffectiveGrossIncome.TabIndex = 4
        Me.txtEffectiveGrossIncome.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtEffectiveGrossIncome.Value = Nothing
        '
        'txtVacancyDollars
        '
        Me.txtVacancyDollars.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtVacancyDollars.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtVacancyDollars.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtVacancyDollars.ForeColor = System.Drawing.Color.Black
        Me.txtVacancyDollars.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtVacancyDollars.FormatString = "$#,##0;($#,##0)"
        Me.txtVacancyDollars.Location = New System.Drawing.Point(192, 108)
        Me.txtVacancyDollars.Name = "txtVacancyDollars"
        Me.txtVacancyDollars.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtVacancyDollars.Size = New System.Drawing.Size(104, 21)
        Me.txtVacancyDollars.TabIndex = 3
        Me.txtVacancyDollars.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtVacancyDollars.Value = Nothing
        '
        'SrLabel99
        '
        Me.SrLabel99.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel99.ForeColor = System.Drawing.Color.Black
        Me.SrLabel99.Location = New System.Drawing.Point(40, 108)
        Me.SrLabel99.Name = "SrLabel99"
        Me.SrLabel99.Size = New System.Drawing.Size(80, 24)
        Me.SrLabel99.TabIndex = 258
        Me.SrLabel99.Text = "Less Vacancy"
        Me.SrLabel99.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtReplacementReserve
        '
        Me.txtReplacementReserve.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtReplacementReserve.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtReplacementReserve.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtReplacementReserve.ForeColor = System.Drawing.Color.Black
        Me.txtReplacementReserve.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtReplacementReserve.FormatString = "$#,##0;($#,##0)"
        Me.txtReplacementReserve.Location = New System.Drawing.Point(192, 212)
        Me.txtReplacementReserve.Name = "txtReplacementReserve"
        Me.txtReplacementReserve.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtReplacementReserve.Size = New System.Drawing.Size(104, 21)
        Me.txtReplacementReserve.TabIndex = 9
        Me.txtReplacementReserve.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtReplacementReserve.Value = Nothing
        '
        'SrLabel97
        '
        Me.SrLabel97.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel97.ForeColor = System.Drawing.Color.Black
        Me.SrLabel97.Location = New System.Drawing.Point(40, 164)
        Me.SrLabel97.Name = "SrLabel97"
        Me.SrLabel97.Size = New System.Drawing.Size(81, 24)
        Me.SrLabel97.TabIndex = 257
        Me.SrLabel97.Text = "Management Exp."
        Me.SrLabel97.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtManagementExpenseDollars
        '
        Me.txtManagementExpenseDollars.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtManagementExpenseDollars.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtManagementExpenseDollars.BackColor = System.Drawing.Color.White
        Me.txtManagementExpenseDollars.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtManagementExpenseDollars.ForeColor = System.Drawing.Color.Black
        Me.txtManagementExpenseDollars.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtManagementExpenseDollars.FormatString = "$#,##0;($#,##0)"
        Me.txtManagementExpenseDollars.Location = New System.Drawing.Point(192, 164)
        Me.txtManagementExpenseDollars.Name = "txtManagementExpenseDollars"
        Me.txtManagementExpenseDollars.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtManagementExpenseDollars.Size = New System.Drawing.Size(104, 21)
        Me.txtManagementExpenseDollars.TabIndex = 6
        Me.txtManagementExpenseDollars.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtManagementExpenseDollars.Value = Nothing
        '
        'SrLabel98
        '
        Me.SrLabel98.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel98.ForeColor = System.Drawing.Color.Black
        Me.SrLabel98.Location = New System.Drawing.Point(36, 188)
        Me.SrLabel98.Name = "SrLabel98"
        Me.SrLabel98.Size = New System.Drawing.Size(140, 24)
        Me.SrLabel98.TabIndex = 256
        Me.SrLabel98.Text = "Other Expenses && RR*"
        Me.SrLabel98.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOtherExpenses
        '
        Me.txtOtherExpenses.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtOtherExpenses.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtOtherExpenses.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtOtherExpenses.ForeColor = System.Drawing.Color.Black
        Me.txtOtherExpenses.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtOtherExpenses.FormatString = "$#,##0;($#,##0)"
        Me.txtOtherExpenses.Location = New System.Drawing.Point(192, 188)
        Me.txtOtherExpenses.Name = "txtOtherExpenses"
        Me.txtOtherExpenses.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtOtherExpenses.Size = New System.Drawing.Size(104, 21)
        Me.txtOtherExpenses.TabIndex = 7
        Me.txtOtherExpenses.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtOtherExpenses.Value = Nothing
        '
        'SrLabel96
        '
        Me.SrLabel96.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel96.ForeColor = System.Drawing.Color.Black
        Me.SrLabel96.Location = New System.Drawing.Point(88, 84)
        Me.SrLabel96.Name = "SrLabel96"
        Me.SrLabel96.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel96.TabIndex = 255
        Me.SrLabel96.Text = "Other Income"
        Me.SrLabel96.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOtherIncome
        '
        Me.txtOtherIncome.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtOtherIncome.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtOtherIncome.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtOtherIncome.ForeColor = System.Drawing.Color.Black
        Me.txtOtherIncome.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtOtherIncome.FormatString = "$#,##0;($#,##0)"
        Me.txtOtherIncome.Location = New System.Drawing.Point(192, 84)
        Me.txtOtherIncome.Name = "txtOtherIncome"
        Me.txtOtherIncome.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtOtherIncome.Size = New System.Drawing.Size(104, 21)
        Me.txtOtherIncome.TabIndex = 1
        Me.txtOtherIncome.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtOtherIncome.Value = Nothing
        '
        'txtRentalIncome
        '
        Me.txtRentalIncome.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtRentalIncome.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtRentalIncome.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtRentalIncome.ForeColor = System.Drawing.Color.Black
        Me.txtRentalIncome.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtRentalIncome.FormatString = "$#,##0;($#,##0)"
        Me.txtRentalIncome.Location = New System.Drawing.Point(192, 60)
        Me.txtRentalIncome.Name = "txtRentalIncome"
        Me.txtRentalIncome.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtRentalIncome.Size = New System.Drawing.Size(104, 21)
        Me.txtRentalIncome.TabIndex = 0
        Me.txtRentalIncome.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtRentalIncome.Value = Nothing
        '
        'cmdReplacementReserve
        '
        Me.cmdReplacementReserve.BackColor = System.Drawing.Color.White
        Me.cmdReplacementReserve.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdReplacementReserve.Location = New System.Drawing.Point(48, 212)
        Me.cmdReplacementReserve.Name = "cmdReplacementReserve"
        Me.cmdReplacementReserve.Size = New System.Drawing.Size(136, 24)
        Me.cmdReplacementReserve.TabIndex = 8
        Me.cmdReplacementReserve.Text = "TI && LC Reserve"
        '
        'SrLabel85
        '
        Me.SrLabel85.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel85.Font = New System.Drawing.Font("Verdana", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel85.ForeColor = System.Drawing.Color.Black
        Me.SrLabel85.Location = New System.Drawing.Point(326, 26)
        Me.SrLabel85.Name = "SrLabel85"
        Me.SrLabel85.Size = New System.Drawing.Size(188, 24)
        Me.SrLabel85.TabIndex = 254
        Me.SrLabel85.Text = "Value && Loan Calculations"
        Me.SrLabel85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel84
        '
        Me.SrLabel84.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel84.Font = New System.Drawing.Font("Verdana", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel84.ForeColor = System.Drawing.Color.Black
        Me.SrLabel84.Location = New System.Drawing.Point(58, 28)
        Me.SrLabel84.Name = "SrLabel84"
        Me.SrLabel84.Size = New System.Drawing.Size(168, 24)
        Me.SrLabel84.TabIndex = 253
        Me.SrLabel84.Text = "Income && Expenses"
        Me.SrLabel84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel100
        '
        Me.SrLabel100.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel100.ForeColor = System.Drawing.Color.Black
        Me.SrLabel100.Location = New System.Drawing.Point(120, 108)
        Me.SrLabel100.Name = "SrLabel100"
        Me.SrLabel100.Size = New System.Drawing.Size(64, 24)
        Me.SrLabel100.TabIndex = 259
        Me.SrLabel100.Text = "% Or"
        Me.SrLabel100.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROIPrincipalReduction
        '
        Me.txtROIPrincipalReduction.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROIPrincipalReduction.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROIPrincipalReduction.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROIPrincipalReduction.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROIPrincipalReduction.ForeColor = System.Drawing.Color.Black
        Me.txtROIPrincipalReduction.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROIPrincipalReduction.FormatString = "$#,##0;($#,##0)"
        Me.txtROIPrincipalReduction.Location = New System.Drawing.Point(417, 556)
        Me.txtROIPrincipalReduction.Name = "txtROIPrincipalReduction"
        Me.txtROIPrincipalReduction.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROIPrincipalReduction.ReadOnly = True
        Me.txtROIPrincipalReduction.Size = New System.Drawing.Size(104, 21)
        Me.txtROIPrincipalReduction.TabIndex = 42
        Me.txtROIPrincipalReduction.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROIPrincipalReduction.Value = Nothing
        '
        'txtROIClosingCostDollars
        '
        Me.txtROIClosingCostDollars.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROIClosingCostDollars.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROIClosingCostDollars.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROIClosingCostDollars.ForeColor = System.Drawing.Color.Black
        Me.txtROIClosingCostDollars.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROIClosingCostDollars.FormatString = "$#,##0;($#,##0)"
        Me.txtROIClosingCostDollars.Location = New System.Drawing.Point(193, 432)
        Me.txtROIClosingCostDollars.Name = "txtROIClosingCostDollars"
        Me.txtROIClosingCostDollars.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROIClosingCostDollars.Size = New System.Drawing.Size(104, 21)
        Me.txtROIClosingCostDollars.TabIndex = 33
        Me.txtROIClosingCostDollars.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROIClosingCostDollars.Value = Nothing
        '
        'SrLabel28
        '
        Me.SrLabel28.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel28.ForeColor = System.Drawing.Color.Black
        Me.SrLabel28.Location = New System.Drawing.Point(285, 556)
        Me.SrLabel28.Name = "SrLabel28"
        Me.SrLabel28.Size = New System.Drawing.Size(128, 16)
        Me.SrLabel28.TabIndex = 297
        Me.SrLabel28.Text = "Principal Reduction"
        Me.SrLabel28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel26
        '
        Me.SrLabel26.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel26.ForeColor = System.Drawing.Color.Black
        Me.SrLabel26.Location = New System.Drawing.Point(301, 432)
        Me.SrLabel26.Name = "SrLabel26"
        Me.SrLabel26.Size = New System.Drawing.Size(112, 24)
        Me.SrLabel26.TabIndex = 295
        Me.SrLabel26.Text = "Less: Annual P && I"
        Me.SrLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel22
        '
        Me.SrLabel22.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel22.ForeColor = System.Drawing.Color.Black
        Me.SrLabel22.Location = New System.Drawing.Point(301, 404)
        Me.SrLabel22.Name = "SrLabel22"
        Me.SrLabel22.Size = New System.Drawing.Size(112, 24)
        Me.SrLabel22.TabIndex = 292
        Me.SrLabel22.Text = "NOI After TI && LC"
        Me.SrLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROINOI
        '
        Me.txtROINOI.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROINOI.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROINOI.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROINOI.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROINOI.ForeColor = System.Drawing.Color.Black
        Me.txtROINOI.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROINOI.FormatString = "$#,##0;($#,##0)"
        Me.txtROINOI.Location = New System.Drawing.Point(417, 404)
        Me.txtROINOI.Name = "txtROINOI"
        Me.txtROINOI.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROINOI.ReadOnly = True
        Me.txtROINOI.Size = New System.Drawing.Size(104, 21)
        Me.txtROINOI.TabIndex = 38
        Me.txtROINOI.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROINOI.Value = Nothing
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(141, 580)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(304, 1)
        Me.Label2.TabIndex = 291
        Me.Label2.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(149, 516)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(304, 1)
        Me.Label1.TabIndex = 290
        Me.Label1.Text = "Label1"
        '
        'SrLabel18
        '
        Me.SrLabel18.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel18.ForeColor = System.Drawing.Color.Black
        Me.SrLabel18.Location = New System.Drawing.Point(69, 488)
        Me.SrLabel18.Name = "SrLabel18"
        Me.SrLabel18.Size = New System.Drawing.Size(120, 16)
        Me.SrLabel18.TabIndex = 288
        Me.SrLabel18.Text = "Less: Loan Amount"
        Me.SrLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROILoanAmount
        '
        Me.txtROILoanAmount.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROILoanAmount.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROILoanAmount.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROILoanAmount.ForeColor = System.Drawing.Color.Black
        Me.txtROILoanAmount.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROILoanAmount.FormatString = "$#,##0;($#,##0)"
        Me.txtROILoanAmount.Location = New System.Drawing.Point(193, 488)
        Me.txtROILoanAmount.Name = "txtROILoanAmount"
        Me.txtROILoanAmount.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROILoanAmount.Size = New System.Drawing.Size(104, 21)
        Me.txtROILoanAmount.TabIndex = 35
        Me.txtROILoanAmount.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROILoanAmount.Value = Nothing
        '
        'txtROIClosingCostPercent
        '
        Me.txtROIClosingCostPercent.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROIClosingCostPercent.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROIClosingCostPercent.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROIClosingCostPercent.FormatString = "#,##0.00"
        Me.txtROIClosingCostPercent.Location = New System.Drawing.Point(97, 432)
        Me.txtROIClosingCostPercent.Name = "txtROIClosingCostPercent"
        Me.txtROIClosingCostPercent.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROIClosingCostPercent.Size = New System.Drawing.Size(28, 21)
        Me.txtROIClosingCostPercent.TabIndex = 32
        Me.txtROIClosingCostPercent.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROIClosingCostPercent.Value = Nothing
        '
        'SrLabel16
        '
        Me.SrLabel16.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel16.ForeColor = System.Drawing.Color.Black
        Me.SrLabel16.Location = New System.Drawing.Point(101, 404)
        Me.SrLabel16.Name = "SrLabel16"
        Me.SrLabel16.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel16.TabIndex = 285
        Me.SrLabel16.Text = "Purchase Price"
        Me.SrLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROIPurchasePrice
        '
        Me.txtROIPurchasePrice.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROIPurchasePrice.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROIPurchasePrice.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROIPurchasePrice.ForeColor = System.Drawing.Color.Black
        Me.txtROIPurchasePrice.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROIPurchasePrice.FormatString = "$#,##0;($#,##0)"
        Me.txtROIPurchasePrice.Location = New System.Drawing.Point(193, 404)
        Me.txtROIPurchasePrice.Name = "txtROIPurchasePrice"
        Me.txtROIPurchasePrice.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROIPurchasePrice.Size = New System.Drawing.Size(104, 21)
        Me.txtROIPurchasePrice.TabIndex = 31
        Me.txtROIPurchasePrice.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROIPurchasePrice.Value = Nothing
        '
        'SrLabel12
        '
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(318, 380)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.Size = New System.Drawing.Size(168, 16)
        Me.SrLabel12.TabIndex = 284
        Me.SrLabel12.Text = "Return"
        Me.SrLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(78, 380)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(168, 16)
        Me.SrLabel13.TabIndex = 283
        Me.SrLabel13.Text = "Investments"
        Me.SrLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel15
        '
        Me.SrLabel15.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel15.ForeColor = System.Drawing.Color.Black
        Me.SrLabel15.Location = New System.Drawing.Point(47, 432)
        Me.SrLabel15.Name = "SrLabel15"
        Me.SrLabel15.Size = New System.Drawing.Size(48, 24)
        Me.SrLabel15.TabIndex = 286
        Me.SrLabel15.Text = "Closing Costs"
        Me.SrLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(202, 348)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(168, 24)
        Me.SrLabel1.TabIndex = 301
        Me.SrLabel1.Text = "Cash On Cash"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(88, 60)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel3.TabIndex = 373
        Me.SrLabel3.Text = "Rental Income"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiGroupBox6
        '
        Me.UiGroupBox6.BackColor = System.Drawing.Color.PaleTurquoise
        Me.UiGroupBox6.Controls.Add(Me.txtDSCRBeforeRR)
        Me.UiGroupBox6.Controls.Add(Me.SrLabel107)
        Me.UiGroupBox6.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox6.Location = New System.Drawing.Point(304, 290)
        Me.UiGroupBox6.Name = "UiGroupBox6"
        Me.UiGroupBox6.Size = New System.Drawing.Size(260, 26)
        Me.UiGroupBox6.TabIndex = 375
        Me.UiGroupBox6.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'txtDSCRBeforeRR
        '
        Me.txtDSCRBeforeRR.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDSCRBeforeRR.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDSCRBeforeRR.BackColor = System.Drawing.Color.Gainsboro
        Me.txtDSCRBeforeRR.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtDSCRBeforeRR.FormatString = "#,##0.00"
        Me.txtDSCRBeforeRR.Location = New System.Drawing.Point(136, 2)
        Me.txtDSCRBeforeRR.Name = "txtDSCRBeforeRR"
        Me.txtDSCRBeforeRR.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtDSCRBeforeRR.ReadOnly = True
        Me.txtDSCRBeforeRR.Size = New System.Drawing.Size(104, 21)
        Me.txtDSCRBeforeRR.TabIndex = 267
        Me.txtDSCRBeforeRR.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDSCRBeforeRR.Value = Nothing
        '
        'SrLabel107
        '
        Me.SrLabel107.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel107.ForeColor = System.Drawing.Color.Black
        Me.SrLabel107.Location = New System.Drawing.Point(8, 0)
        Me.SrLabel107.Name = "SrLabel107"
        Me.SrLabel107.Size = New System.Drawing.Size(124, 24)
        Me.SrLabel107.TabIndex = 268
        Me.SrLabel107.Text = "DSCR Before TI && LC"
        Me.SrLabel107.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiGroupBox7
        '
        Me.UiGroupBox7.BackColor = System.Drawing.Color.PaleTurquoise
        Me.UiGroupBox7.Controls.Add(Me.SrLabel104)
        Me.UiGroupBox7.Controls.Add(Me.txtNOIBeforeRR)
        Me.UiGroupBox7.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox7.Location = New System.Drawing.Point(56, 260)
        Me.UiGroupBox7.Name = "UiGroupBox7"
        Me.UiGroupBox7.Size = New System.Drawing.Size(248, 28)
        Me.UiGroupBox7.TabIndex = 374
        Me.UiGroupBox7.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel104
        '
        Me.SrLabel104.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel104.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel104.ForeColor = System.Drawing.Color.Black
        Me.SrLabel104.Location = New System.Drawing.Point(-16, 2)
        Me.SrLabel104.Name = "SrLabel104"
        Me.SrLabel104.Size = New System.Drawing.Size(140, 24)
        Me.SrLabel104.TabIndex = 265
        Me.SrLabel104.Text = "NOI Before TI && LC"
        Me.SrLabel104.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNOIBeforeRR
        '
        Me.txtNOIBeforeRR.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNOIBeforeRR.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNOIBeforeRR.BackColor = System.Drawing.Color.Gainsboro
        Me.txtNOIBeforeRR.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtNOIBeforeRR.ForeColor = System.Drawing.Color.Black
        Me.txtNOIBeforeRR.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtNOIBeforeRR.FormatString = "$#,##0;($#,##0)"
        Me.txtNOIBeforeRR.Location = New System.Drawing.Point(134, 2)
        Me.txtNOIBeforeRR.Name = "txtNOIBeforeRR"
        Me.txtNOIBeforeRR.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtNOIBeforeRR.ReadOnly = True
        Me.txtNOIBeforeRR.Size = New System.Drawing.Size(104, 21)
        Me.txtNOIBeforeRR.TabIndex = 264
        Me.txtNOIBeforeRR.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtNOIBeforeRR.Value = Nothing
        '
        'txtROITotalCost
        '
        Me.txtROITotalCost.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROITotalCost.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROITotalCost.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROITotalCost.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROITotalCost.ForeColor = System.Drawing.Color.Black
        Me.txtROITotalCost.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROITotalCost.FormatString = "$#,##0;($#,##0)"
        Me.txtROITotalCost.Location = New System.Drawing.Point(193, 460)
        Me.txtROITotalCost.Name = "txtROITotalCost"
        Me.txtROITotalCost.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROITotalCost.ReadOnly = True
        Me.txtROITotalCost.Size = New System.Drawing.Size(104, 21)
        Me.txtROITotalCost.TabIndex = 34
        Me.txtROITotalCost.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROITotalCost.Value = Nothing
        '
        'txtROIAnnualPI
        '
        Me.txtROIAnnualPI.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROIAnnualPI.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROIAnnualPI.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROIAnnualPI.ForeColor = System.Drawing.Color.Black
        Me.txtROIAnnualPI.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROIAnnualPI.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtROIAnnualPI.Location = New System.Drawing.Point(417, 432)
        Me.txtROIAnnualPI.Name = "txtROIAnnualPI"
        Me.txtROIAnnualPI.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROIAnnualPI.Size = New System.Drawing.Size(104, 21)
        Me.txtROIAnnualPI.TabIndex = 40
        Me.txtROIAnnualPI.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROIAnnualPI.Value = Nothing
        '
        'SrLabel38
        '
        Me.SrLabel38.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel38.ForeColor = System.Drawing.Color.Black
        Me.SrLabel38.Location = New System.Drawing.Point(101, 460)
        Me.SrLabel38.Name = "SrLabel38"
        Me.SrLabel38.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel38.TabIndex = 381
        Me.SrLabel38.Text = "Total Cost"
        Me.SrLabel38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel37
        '
        Me.SrLabel37.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel37.ForeColor = System.Drawing.Color.Black
        Me.SrLabel37.Location = New System.Drawing.Point(161, 432)
        Me.SrLabel37.Name = "SrLabel37"
        Me.SrLabel37.Size = New System.Drawing.Size(26, 24)
        Me.SrLabel37.TabIndex = 380
        Me.SrLabel37.Text = "OR"
        Me.SrLabel37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(129, 432)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(32, 24)
        Me.SrLabel2.TabIndex = 379
        Me.SrLabel2.Text = "% of Price"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROIMonthlyPI
        '
        Me.txtROIMonthlyPI.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROIMonthlyPI.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROIMonthlyPI.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtROIMonthlyPI.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROIMonthlyPI.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtROIMonthlyPI.FormatString = "#,##0.00"
        Me.txtROIMonthlyPI.Location = New System.Drawing.Point(433, 484)
        Me.txtROIMonthlyPI.Name = "txtROIMonthlyPI"
        Me.txtROIMonthlyPI.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROIMonthlyPI.Size = New System.Drawing.Size(24, 21)
        Me.txtROIMonthlyPI.TabIndex = 39
        Me.txtROIMonthlyPI.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROIMonthlyPI.Value = Nothing
        Me.txtROIMonthlyPI.Visible = False
        '
        'SrLabel23
        '
        Me.SrLabel23.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel23.ForeColor = System.Drawing.Color.Black
        Me.SrLabel23.Location = New System.Drawing.Point(353, 484)
        Me.SrLabel23.Name = "SrLabel23"
        Me.SrLabel23.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel23.TabIndex = 383
        Me.SrLabel23.Text = "Monthly P && I"
        Me.SrLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SrLabel23.Visible = False
        '
        'SrLabel24
        '
        Me.SrLabel24.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel24.ForeColor = System.Drawing.Color.Black
        Me.SrLabel24.Location = New System.Drawing.Point(457, 484)
        Me.SrLabel24.Name = "SrLabel24"
        Me.SrLabel24.Size = New System.Drawing.Size(37, 16)
        Me.SrLabel24.TabIndex = 384
        Me.SrLabel24.Text = "* 12 ="
        Me.SrLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SrLabel24.Visible = False
        '
        'UiGroupBox10
        '
        Me.UiGroupBox10.BackColor = System.Drawing.Color.Pink
        Me.UiGroupBox10.Controls.Add(Me.SrLabel25)
        Me.UiGroupBox10.Controls.Add(Me.txtROINetCashReturnYear1)
        Me.UiGroupBox10.Controls.Add(Me.SrLabel19)
        Me.UiGroupBox10.Controls.Add(Me.txtROITotalCashInvestment1)
        Me.UiGroupBox10.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox10.Location = New System.Drawing.Point(53, 524)
        Me.UiGroupBox10.Name = "UiGroupBox10"
        Me.UiGroupBox10.Size = New System.Drawing.Size(472, 28)
        Me.UiGroupBox10.TabIndex = 387
        Me.UiGroupBox10.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel25
        '
        Me.SrLabel25.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel25.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel25.ForeColor = System.Drawing.Color.Black
        Me.SrLabel25.Location = New System.Drawing.Point(248, 4)
        Me.SrLabel25.Name = "SrLabel25"
        Me.SrLabel25.Size = New System.Drawing.Size(112, 24)
        Me.SrLabel25.TabIndex = 242
        Me.SrLabel25.Text = "Net Cash Return 1st Year"
        Me.SrLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROINetCashReturnYear1
        '
        Me.txtROINetCashReturnYear1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROINetCashReturnYear1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROINetCashReturnYear1.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROINetCashReturnYear1.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROINetCashReturnYear1.ForeColor = System.Drawing.Color.Black
        Me.txtROINetCashReturnYear1.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROINetCashReturnYear1.FormatString = "$#,##0;($#,##0)"
        Me.txtROINetCashReturnYear1.Location = New System.Drawing.Point(364, 4)
        Me.txtROINetCashReturnYear1.Name = "txtROINetCashReturnYear1"
        Me.txtROINetCashReturnYear1.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROINetCashReturnYear1.ReadOnly = True
        Me.txtROINetCashReturnYear1.Size = New System.Drawing.Size(104, 21)
        Me.txtROINetCashReturnYear1.TabIndex = 240
        Me.txtROINetCashReturnYear1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROINetCashReturnYear1.Value = Nothing
        '
        'SrLabel19
        '
        Me.SrLabel19.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel19.ForeColor = System.Drawing.Color.Black
        Me.SrLabel19.Location = New System.Drawing.Point(44, 4)
        Me.SrLabel19.Name = "SrLabel19"
        Me.SrLabel19.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel19.TabIndex = 241
        Me.SrLabel19.Text = "Total Cash Investment"
        Me.SrLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROITotalCashInvestment1
        '
        Me.txtROITotalCashInvestment1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROITotalCashInvestment1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROITotalCashInvestment1.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROITotalCashInvestment1.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROITotalCashInvestment1.ForeColor = System.Drawing.Color.Black
        Me.txtROITotalCashInvestment1.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROITotalCashInvestment1.FormatString = "$#,##0;($#,##0)"
        Me.txtROITotalCashInvestment1.Location = New System.Drawing.Point(140, 4)
        Me.txtROITotalCashInvestment1.Name = "txtROITotalCashInvestment1"
        Me.txtROITotalCashInvestment1.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROITotalCashInvestment1.ReadOnly = True
        Me.txtROITotalCashInvestment1.Size = New System.Drawing.Size(104, 21)
        Me.txtROITotalCashInvestment1.TabIndex = 239
        Me.txtROITotalCashInvestment1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROITotalCashInvestment1.Value = Nothing
        '
        'UiGroupBox9
        '
        Me.UiGroupBox9.BackColor = System.Drawing.Color.Khaki
        Me.UiGroupBox9.Controls.Add(Me.SrLabel29)
        Me.UiGroupBox9.Controls.Add(Me.txtROITotalCashReturnYear1)
        Me.UiGroupBox9.Controls.Add(Me.SrLabel31)
        Me.UiGroupBox9.Controls.Add(Me.txtROITotalCashInvestment2)
        Me.UiGroupBox9.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox9.Location = New System.Drawing.Point(53, 584)
        Me.UiGroupBox9.Name = "UiGroupBox9"
        Me.UiGroupBox9.Size = New System.Drawing.Size(472, 28)
        Me.UiGroupBox9.TabIndex = 386
        Me.UiGroupBox9.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel29
        '
        Me.SrLabel29.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel29.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel29.ForeColor = System.Drawing.Color.Black
        Me.SrLabel29.Location = New System.Drawing.Point(256, 4)
        Me.SrLabel29.Name = "SrLabel29"
        Me.SrLabel29.Size = New System.Drawing.Size(104, 24)
        Me.SrLabel29.TabIndex = 248
        Me.SrLabel29.Text = "Total Return 1st Year"
        Me.SrLabel29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROITotalCashReturnYear1
        '
        Me.txtROITotalCashReturnYear1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROITotalCashReturnYear1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROITotalCashReturnYear1.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROITotalCashReturnYear1.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROITotalCashReturnYear1.ForeColor = System.Drawing.Color.Black
        Me.txtROITotalCashReturnYear1.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROITotalCashReturnYear1.FormatString = "$#,##0;($#,##0)"
        Me.txtROITotalCashReturnYear1.Location = New System.Drawing.Point(364, 4)
        Me.txtROITotalCashReturnYear1.Name = "txtROITotalCashReturnYear1"
        Me.txtROITotalCashReturnYear1.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROITotalCashReturnYear1.ReadOnly = True
        Me.txtROITotalCashReturnYear1.Size = New System.Drawing.Size(104, 21)
        Me.txtROITotalCashReturnYear1.TabIndex = 246
        Me.txtROITotalCashReturnYear1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROITotalCashReturnYear1.Value = Nothing
        '
        'SrLabel31
        '
        Me.SrLabel31.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel31.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel31.ForeColor = System.Drawing.Color.Black
        Me.SrLabel31.Location = New System.Drawing.Point(44, 4)
        Me.SrLabel31.Name = "SrLabel31"
        Me.SrLabel31.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel31.TabIndex = 247
        Me.SrLabel31.Text = "Total Cash Investment"
        Me.SrLabel31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROITotalCashInvestment2
        '
        Me.txtROITotalCashInvestment2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROITotalCashInvestment2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROITotalCashInvestment2.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROITotalCashInvestment2.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROITotalCashInvestment2.ForeColor = System.Drawing.Color.Black
        Me.txtROITotalCashInvestment2.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROITotalCashInvestment2.FormatString = "$#,##0;($#,##0)"
        Me.txtROITotalCashInvestment2.Location = New System.Drawing.Point(140, 4)
        Me.txtROITotalCashInvestment2.Name = "txtROITotalCashInvestment2"
        Me.txtROITotalCashInvestment2.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROITotalCashInvestment2.ReadOnly = True
        Me.txtROITotalCashInvestment2.Size = New System.Drawing.Size(104, 21)
        Me.txtROITotalCashInvestment2.TabIndex = 245
        Me.txtROITotalCashInvestment2.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROITotalCashInvestment2.Value = Nothing
        '
        'UiGroupBox8
        '
        Me.UiGroupBox8.BackColor = System.Drawing.Color.Pink
        Me.UiGroupBox8.Controls.Add(Me.SrLabel33)
        Me.UiGroupBox8.Controls.Add(Me.txtCashOnCash)
        Me.UiGroupBox8.Controls.Add(Me.SrLabel20)
        Me.UiGroupBox8.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox8.Location = New System.Drawing.Point(73, 624)
        Me.UiGroupBox8.Name = "UiGroupBox8"
        Me.UiGroupBox8.Size = New System.Drawing.Size(208, 52)
        Me.UiGroupBox8.TabIndex = 385
        Me.UiGroupBox8.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel33
        '
        Me.SrLabel33.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel33.ForeColor = System.Drawing.Color.Black
        Me.SrLabel33.Location = New System.Drawing.Point(128, 28)
        Me.SrLabel33.Name = "SrLabel33"
        Me.SrLabel33.Size = New System.Drawing.Size(16, 20)
        Me.SrLabel33.TabIndex = 263
        Me.SrLabel33.Text = "%"
        Me.SrLabel33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCashOnCash
        '
        Me.txtCashOnCash.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCashOnCash.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCashOnCash.BackColor = System.Drawing.Color.Gainsboro
        Me.txtCashOnCash.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtCashOnCash.FormatString = "#,##0.00"
        Me.txtCashOnCash.Location = New System.Drawing.Point(80, 28)
        Me.txtCashOnCash.Name = "txtCashOnCash"
        Me.txtCashOnCash.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtCashOnCash.ReadOnly = True
        Me.txtCashOnCash.Size = New System.Drawing.Size(48, 21)
        Me.txtCashOnCash.TabIndex = 261
        Me.txtCashOnCash.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtCashOnCash.Value = Nothing
        '
        'SrLabel20
        '
        Me.SrLabel20.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel20.Font = New System.Drawing.Font("Verdana", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel20.ForeColor = System.Drawing.Color.Black
        Me.SrLabel20.Location = New System.Drawing.Point(58, 4)
        Me.SrLabel20.Name = "SrLabel20"
        Me.SrLabel20.Size = New System.Drawing.Size(92, 24)
        Me.SrLabel20.TabIndex = 262
        Me.SrLabel20.Text = "Cash On Cash"
        Me.SrLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiGroupBox11
        '
        Me.UiGroupBox11.BackColor = System.Drawing.Color.Khaki
        Me.UiGroupBox11.Controls.Add(Me.SrLabel36)
        Me.UiGroupBox11.Controls.Add(Me.txtROI)
        Me.UiGroupBox11.Controls.Add(Me.SrLabel21)
        Me.UiGroupBox11.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox11.Location = New System.Drawing.Point(297, 624)
        Me.UiGroupBox11.Name = "UiGroupBox11"
        Me.UiGroupBox11.Size = New System.Drawing.Size(208, 52)
        Me.UiGroupBox11.TabIndex = 388
        Me.UiGroupBox11.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel36
        '
        Me.SrLabel36.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel36.ForeColor = System.Drawing.Color.Black
        Me.SrLabel36.Location = New System.Drawing.Point(132, 28)
        Me.SrLabel36.Name = "SrLabel36"
        Me.SrLabel36.Size = New System.Drawing.Size(16, 20)
        Me.SrLabel36.TabIndex = 264
        Me.SrLabel36.Text = "%"
        Me.SrLabel36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROI
        '
        Me.txtROI.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROI.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROI.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROI.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtROI.FormatString = "#,##0.00"
        Me.txtROI.Location = New System.Drawing.Point(80, 28)
        Me.txtROI.Name = "txtROI"
        Me.txtROI.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueNull
        Me.txtROI.ReadOnly = True
        Me.txtROI.Size = New System.Drawing.Size(48, 21)
        Me.txtROI.TabIndex = 262
        Me.txtROI.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROI.Value = Nothing
        '
        'SrLabel21
        '
        Me.SrLabel21.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel21.Font = New System.Drawing.Font("Verdana", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel21.ForeColor = System.Drawing.Color.Black
        Me.SrLabel21.Location = New System.Drawing.Point(88, 4)
        Me.SrLabel21.Name = "SrLabel21"
        Me.SrLabel21.Size = New System.Drawing.Size(32, 24)
        Me.SrLabel21.TabIndex = 263
        Me.SrLabel21.Text = "ROI"
        Me.SrLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkPropertyFinancialMarkToSave
        '
        Me.chkPropertyFinancialMarkToSave.BackColor = System.Drawing.Color.Transparent
        Me.chkPropertyFinancialMarkToSave.ForeColor = System.Drawing.Color.Black
        Me.chkPropertyFinancialMarkToSave.Location = New System.Drawing.Point(44, 8)
        Me.chkPropertyFinancialMarkToSave.Name = "chkPropertyFinancialMarkToSave"
        Me.chkPropertyFinancialMarkToSave.Size = New System.Drawing.Size(80, 16)
        Me.chkPropertyFinancialMarkToSave.TabIndex = 389
        Me.chkPropertyFinancialMarkToSave.Text = "Mark To Save"
        Me.chkPropertyFinancialMarkToSave.Visible = False
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.Color.White
        Me.cmdClear.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClear.Location = New System.Drawing.Point(154, 4)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(240, 24)
        Me.cmdClear.TabIndex = 390
        Me.cmdClear.Text = "Clear Calculations"
        '
        'FullCalculatorView
        '
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.chkPropertyFinancialMarkToSave)
        Me.Controls.Add(Me.UiGroupBox10)
        Me.Controls.Add(Me.UiGroupBox9)
        Me.Controls.Add(Me.UiGroupBox8)
        Me.Controls.Add(Me.UiGroupBox11)
        Me.Controls.Add(Me.txtROIMonthlyPI)
        Me.Controls.Add(Me.SrLabel23)
        Me.Controls.Add(Me.SrLabel24)
        Me.Controls.Add(Me.txtROITotalCost)
        Me.Controls.Add(Me.txtROIAnnualPI)
        Me.Controls.Add(Me.SrLabel38)
        Me.Controls.Add(Me.SrLabel37)
        Me.Controls.Add(Me.SrLabel2)
        Me.Controls.Add(Me.SrLabel106)
        Me.Controls.Add(Me.txtAnnualPI)
        Me.Controls.Add(Me.txtDSCRAfterRR)
        Me.Controls.Add(Me.SrLabel108)
        Me.Controls.Add(Me.UiGroupBox6)
        Me.Controls.Add(Me.UiGroupBox7)
        Me.Controls.Add(Me.SrLabel3)
        Me.Controls.Add(Me.SrLabel1)
        Me.Controls.Add(Me.txtROIPrincipalReduction)
        Me.Controls.Add(Me.txtROIClosingCostDollars)
        Me.Controls.Add(Me.SrLabel28)
        Me.Controls.Add(Me.SrLabel26)
        Me.Controls.Add(Me.SrLabel22)
        Me.Controls.Add(Me.txtROINOI)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SrLabel18)
        Me.Controls.Add(Me.txtROILoanAmount)
        Me.Controls.Add(Me.txtROIClosingCostPercent)
        Me.Controls.Add(Me.SrLabel16)
        Me.Controls.Add(Me.txtROIPurchasePrice)
        Me.Controls.Add(Me.SrLabel12)
        Me.Controls.Add(Me.SrLabel13)
        Me.Controls.Add(Me.SrLabel15)
        Me.Controls.Add(Me.txtManagementExpensePercent)
        Me.Controls.Add(Me.SrLabel43)
        Me.Controls.Add(Me.SrLabel6)
        Me.Controls.Add(Me.UiGroupBox4)
        Me.Controls.Add(Me.txtVacancyPercent)
        Me.Controls.Add(Me.UiGroupBox3)
        Me.Controls.Add(Me.UiGroupBox2)
        Me.Controls.Add(Me.SrLabel105)
        Me.Controls.Add(Me.txtMonthlyPI)
        Me.Controls.Add(Me.SrLabel103)
        Me.Controls.Add(Me.txtNOIAfterRR)
        Me.Controls.Add(Me.SrLabel102)
        Me.Controls.Add(Me.txtTotalReserveAndExpenses)
        Me.Controls.Add(Me.SrLabel101)
        Me.Controls.Add(Me.txtEffectiveGrossIncome)
        Me.Controls.Add(Me.txtVacancyDollars)
        Me.Controls.Add(Me.SrLabel99)
        Me.Controls.Add(Me.txtReplacementReserve)
        Me.Controls.Add(Me.SrLabel97)
        Me.Controls.Add(Me.txtManagementExpenseDollars)
        Me.Controls.Add(Me.SrLabel98)
        Me.Controls.Add(Me.txtOtherExpenses)
        Me.Controls.Add(Me.SrLabel96)
        Me.Controls.Add(Me.txtOtherIncome)
        Me.Controls.Add(Me.txtRentalIncome)
        Me.Controls.Add(Me.cmdReplacementReserve)
        Me.Controls.Add(Me.SrLabel85)
        Me.Controls.Add(Me.SrLabel84)
        Me.Controls.Add(Me.SrLabel100)
        Me.Name = "FullCalculatorView"
        Me.Size = New System.Drawing.Size(572, 684)
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox4.ResumeLayout(False)
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox3.ResumeLayout(False)
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        CType(Me.UiGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox6.ResumeLayout(False)
        CType(Me.UiGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox7.ResumeLayout(False)
        CType(Me.UiGroupBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox10.ResumeLayout(False)
        CType(Me.UiGroupBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox9.ResumeLayout(False)
        CType(Me.UiGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox8.ResumeLayout(False)
        CType(Me.UiGroupBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox11.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
