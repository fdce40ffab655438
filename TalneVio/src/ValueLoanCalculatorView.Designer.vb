<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValueLoanCalculatorView
    Inherits TalneVio.CalculatorView

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        SavePropertyFinancial()
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UiGroupBox4 = New Janus.Windows.EditControls.UIGroupBox
        Me.cmbAmortization = New SRCustomControls.SRUIComboBoxNumber
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.txtInterestRate = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel112 = New SRCustomControls.SRLabel
        Me.SrLabel109 = New SRCustomControls.SRLabel
        Me.SrLabel110 = New SRCustomControls.SRLabel
        Me.txtTerm = New SRCustomControls.SRTextBoxNumber
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel1 = New SRCustomControls.SRLabel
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
        Me.txtDSCRBeforeRR = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel107 = New SRCustomControls.SRLabel
        Me.SrLabel105 = New SRCustomControls.SRLabel
        Me.txtMonthlyPI = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel106 = New SRCustomControls.SRLabel
        Me.txtAnnualPI = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel104 = New SRCustomControls.SRLabel
        Me.SrLabel85 = New SRCustomControls.SRLabel
        Me.txtNOIBeforeRR = New SRCustomControls.SRTextBoxCurrency
        Me.cmdClear = New SRCustomControls.SRButton
        Me.chkPropertyFinancialMarkToSave = New SRCustomControls.SRCheckBox
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox4.SuspendLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox3.SuspendLayout()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiGroupBox4
        '
        Me.UiGroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.UiGroupBox4.Controls.Add(Me.cmbAmortization)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel2)
        Me.UiGroupBox4.Controls.Add(Me.txtInterestRate)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel112)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel109)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel110)
        Me.UiGroupBox4.Controls.Add(Me.txtTerm)
        Me.UiGroupBox4.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox4.Location = New System.Drawing.Point(8, 200)
        Me.UiGroupBox4.Name = "UiGroupBox4"
        Me.UiGroupBox4.Size = New System.Drawing.Size(264, 80)
        Me.UiGroupBox4.TabIndex = 317
        Me.UiGroupBox4.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmbAmortization
        '
        Me.cmbAmortization.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAmortization.Location = New System.Drawing.Point(136, 32)
        Me.cmbAmortization.Name = "cmbAmortization"
        Me.cmbAmortization.Size = New System.Drawing.Size(104, 21)
        Me.cmbAmortization.TabIndex = 12
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(240, 56)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel2.TabIndex = 242
        Me.SrLabel2.Text = "%"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInterestRate
        '
        Me.txtInterestRate.AutoScroll = False
        Me.txtInterestRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtInterestRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtInterestRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtInterestRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtInterestRate.FormatString = "#,##0.00"
        Me.txtInterestRate.Location = New System.Drawing.Point(136, 56)
        Me.txtInterestRate.Name = "txtInterestRate"
        Me.txtInterestRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullString
        Me.txtInterestRate.Size = New System.Drawing.Size(104, 21)
        Me.txtInterestRate.TabIndex = 13
        Me.txtInterestRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtInterestRate.Value = Nothing
        '
        'SrLabel112
        '
        Me.SrLabel112.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel112.ForeColor = System.Drawing.Color.Black
        Me.SrLabel112.Location = New System.Drawing.Point(40, 56)
        Me.SrLabel112.Name = "SrLabel112"
        Me.SrLabel112.Size = New System.Drawing.Size(92, 16)
        Me.SrLabel112.TabIndex = 241
        Me.SrLabel112.Text = "Interest Rate"
        Me.SrLabel112.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel109
        '
        Me.SrLabel109.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel109.ForeColor = System.Drawing.Color.Black
        Me.SrLabel109.Location = New System.Drawing.Point(0, 32)
        Me.SrLabel109.Name = "SrLabel109"
        Me.SrLabel109.Size = New System.Drawing.Size(136, 16)
        Me.SrLabel109.TabIndex = 240
        Me.SrLabel109.Text = "Amortization (months)"
        Me.SrLabel109.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel110
        '
        Me.SrLabel110.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel110.ForeColor = System.Drawing.Color.Black
        Me.SrLabel110.Location = New System.Drawing.Point(40, 8)
        Me.SrLabel110.Name = "SrLabel110"
        Me.SrLabel110.Size = New System.Drawing.Size(92, 21)
        Me.SrLabel110.TabIndex = 237
        Me.SrLabel110.Text = "Term (months)"
        Me.SrLabel110.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTerm
        '
        Me.txtTerm.AutoScroll = False
        Me.txtTerm.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTerm.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTerm.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTerm.BackColor = System.Drawing.Color.White
        Me.txtTerm.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtTerm.FormatString = "#,##0"
        Me.txtTerm.Location = New System.Drawing.Point(136, 8)
        Me.txtTerm.Name = "txtTerm"
        Me.txtTerm.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullString
        Me.txtTerm.Size = New System.Drawing.Size(104, 21)
        Me.txtTerm.TabIndex = 11
        Me.txtTerm.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTerm.Value = Nothing
        '
        'UiGroupBox3
        '
        Me.UiGroupBox3.BackColor = System.Drawing.Color.Thistle
        Me.UiGroupBox3.Controls.Add(Me.SrLabel1)
        Me.UiGroupBox3.Controls.Add(Me.txtLoanAmount)
        Me.UiGroupBox3.Controls.Add(Me.optLoanAmount)
        Me.UiGroupBox3.Controls.Add(Me.txtLTV)
        Me.UiGroupBox3.Controls.Add(Me.optLTV)
        Me.UiGroupBox3.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox3.Location = New System.Drawing.Point(8, 144)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(264, 56)
        Me.UiGroupBox3.TabIndex = 6
        Me.UiGroupBox3.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(240, 8)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel1.TabIndex = 206
        Me.SrLabel1.Text = "%"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoanAmount
        '
        Me.txtLoanAmount.AutoScroll = False
        Me.txtLoanAmount.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLoanAmount.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLoanAmount.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLoanAmount.BackColor = System.Drawing.Color.White
        Me.txtLoanAmount.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtLoanAmount.ForeColor = System.Drawing.Color.Black
        Me.txtLoanAmount.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Numeric
        Me.txtLoanAmount.FormatString = "$#,##0;($#,##0)"
        Me.txtLoanAmount.Location = New System.Drawing.Point(136, 32)
        Me.txtLoanAmount.Name = "txtLoanAmount"
        Me.txtLoanAmount.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullString
        Me.txtLoanAmount.Size = New System.Drawing.Size(104, 21)
        Me.txtLoanAmount.TabIndex = 10
        Me.txtLoanAmount.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtLoanAmount.Value = Nothing
        '
        'optLoanAmount
        '
        Me.optLoanAmount.BackColor = System.Drawing.Color.Transparent
        Me.optLoanAmount.ForeColor = System.Drawing.Color.Black
        Me.optLoanAmount.Location = New System.Drawing.Point(24, 32)
        Me.optLoanAmount.Name = "optLoanAmount"
        Me.optLoanAmount.Size = New System.Drawing.Size(104, 20)
        Me.optLoanAmount.TabIndex = 9
        Me.optLoanAmount.Text = "Loan Amount"
        '
        'txtLTV
        '
        Me.txtLTV.AutoScroll = False
        Me.txtLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLTV.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLTV.BackColor = System.Drawing.Color.White
        Me.txtLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtLTV.FormatString = "#,##0.00"
        Me.txtLTV.Location = New System.Drawing.Point(136, 4)
        Me.txtLTV.Name = "txtLTV"
        Me.txtLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullString
        Me.txtLTV.Size = New System.Drawing.Size(104, 21)
        Me.txtLTV.TabIndex = 8
        Me.txtLTV.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtLTV.Value = Nothing
        '
        'optLTV
        '
        Me.optLTV.BackColor = System.Drawing.Color.Transparent
        Me.optLTV.ForeColor = System.Drawing.Color.Black
        Me.optLTV.Location = New System.Drawing.Point(24, 4)
        Me.optLTV.Name = "optLTV"
        Me.optLTV.Size = New System.Drawing.Size(104, 20)
        Me.optLTV.TabIndex = 7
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
        Me.UiGroupBox2.Location = New System.Drawing.Point(8, 88)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(264, 56)
        Me.UiGroupBox2.TabIndex = 1
        Me.UiGroupBox2.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel14
        '
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.Location = New System.Drawing.Point(240, 8)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel14.TabIndex = 206
        Me.SrLabel14.Text = "%"
        Me.SrLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPrice
        '
        Me.txtPrice.AutoScroll = False
        Me.txtPrice.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPrice.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPrice.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPrice.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtPrice.ForeColor = System.Drawing.Color.Black
        Me.txtPrice.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Numeric
        Me.txtPrice.FormatString = "$#,##0;($#,##0)"
        Me.txtPrice.Location = New System.Drawing.Point(136, 32)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullString
        Me.txtPrice.Size = New System.Drawing.Size(104, 21)
        Me.txtPrice.TabIndex = 5
        Me.txtPrice.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtPrice.Value = Nothing
        '
        'optPrice
        '
        Me.optPrice.BackColor = System.Drawing.Color.Transparent
        Me.optPrice.ForeColor = System.Drawing.Color.Black
        Me.optPrice.Location = New System.Drawing.Point(24, 32)
        Me.optPrice.Name = "optPrice"
        Me.optPrice.Size = New System.Drawing.Size(88, 20)
        Me.optPrice.TabIndex = 4
        Me.optPrice.Text = "Price/Value"
        '
        'optCapRate
        '
        Me.optCapRate.BackColor = System.Drawing.Color.Transparent
        Me.optCapRate.ForeColor = System.Drawing.Color.Black
        Me.optCapRate.Location = New System.Drawing.Point(24, 4)
        Me.optCapRate.Name = "optCapRate"
        Me.optCapRate.Size = New System.Drawing.Size(88, 20)
        Me.optCapRate.TabIndex = 2
        Me.optCapRate.Text = "CAP Rate"
        '
        'txtCapRate
        '
        Me.txtCapRate.AutoScroll = False
        Me.txtCapRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCapRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCapRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCapRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtCapRate.FormatString = "#,##0.00"
        Me.txtCapRate.Location = New System.Drawing.Point(136, 4)
        Me.txtCapRate.Name = "txtCapRate"
        Me.txtCapRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullString
        Me.txtCapRate.Size = New System.Drawing.Size(104, 21)
        Me.txtCapRate.TabIndex = 3
        Me.txtCapRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtCapRate.Value = Nothing
        '
        'txtDSCRBeforeRR
        '
        Me.txtDSCRBeforeRR.AutoScroll = False
        Me.txtDSCRBeforeRR.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDSCRBeforeRR.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDSCRBeforeRR.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDSCRBeforeRR.BackColor = System.Drawing.Color.Gainsboro
        Me.txtDSCRBeforeRR.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtDSCRBeforeRR.FormatString = "#,##0.00"
        Me.txtDSCRBeforeRR.Location = New System.Drawing.Point(144, 336)
        Me.txtDSCRBeforeRR.Name = "txtDSCRBeforeRR"
        Me.txtDSCRBeforeRR.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullString
        Me.txtDSCRBeforeRR.ReadOnly = True
        Me.txtDSCRBeforeRR.Size = New System.Drawing.Size(104, 21)
        Me.txtDSCRBeforeRR.TabIndex = 16
        Me.txtDSCRBeforeRR.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDSCRBeforeRR.Value = Nothing
        '
        'SrLabel107
        '
        Me.SrLabel107.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel107.ForeColor = System.Drawing.Color.Black
        Me.SrLabel107.Location = New System.Drawing.Point(40, 336)
        Me.SrLabel107.Name = "SrLabel107"
        Me.SrLabel107.Size = New System.Drawing.Size(100, 24)
        Me.SrLabel107.TabIndex = 335
        Me.SrLabel107.Text = "DSCR"
        Me.SrLabel107.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel105
        '
        Me.SrLabel105.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel105.ForeColor = System.Drawing.Color.Black
        Me.SrLabel105.Location = New System.Drawing.Point(40, 288)
        Me.SrLabel105.Name = "SrLabel105"
        Me.SrLabel105.Size = New System.Drawing.Size(100, 24)
        Me.SrLabel105.TabIndex = 334
        Me.SrLabel105.Text = "Monthly P && I"
        Me.SrLabel105.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMonthlyPI
        '
        Me.txtMonthlyPI.AutoScroll = False
        Me.txtMonthlyPI.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMonthlyPI.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMonthlyPI.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtMonthlyPI.BackColor = System.Drawing.Color.Gainsboro
        Me.txtMonthlyPI.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtMonthlyPI.ForeColor = System.Drawing.Color.Black
        Me.txtMonthlyPI.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Numeric
        Me.txtMonthlyPI.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtMonthlyPI.Location = New System.Drawing.Point(144, 288)
        Me.txtMonthlyPI.Name = "txtMonthlyPI"
        Me.txtMonthlyPI.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullString
        Me.txtMonthlyPI.ReadOnly = True
        Me.txtMonthlyPI.Size = New System.Drawing.Size(104, 21)
        Me.txtMonthlyPI.TabIndex = 14
        Me.txtMonthlyPI.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtMonthlyPI.Value = Nothing
        '
        'SrLabel106
        '
        Me.SrLabel106.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel106.ForeColor = System.Drawing.Color.Black
        Me.SrLabel106.Location = New System.Drawing.Point(40, 312)
        Me.SrLabel106.Name = "SrLabel106"
        Me.SrLabel106.Size = New System.Drawing.Size(100, 24)
        Me.SrLabel106.TabIndex = 333
        Me.SrLabel106.Text = "Annual P && I"
        Me.SrLabel106.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAnnualPI
        '
        Me.txtAnnualPI.AutoScroll = False
        Me.txtAnnualPI.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAnnualPI.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAnnualPI.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtAnnualPI.BackColor = System.Drawing.Color.Gainsboro
        Me.txtAnnualPI.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtAnnualPI.ForeColor = System.Drawing.Color.Black
        Me.txtAnnualPI.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Numeric
        Me.txtAnnualPI.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtAnnualPI.Location = New System.Drawing.Point(144, 312)
        Me.txtAnnualPI.Name = "txtAnnualPI"
        Me.txtAnnualPI.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullString
        Me.txtAnnualPI.ReadOnly = True
        Me.txtAnnualPI.Size = New System.Drawing.Size(104, 21)
        Me.txtAnnualPI.TabIndex = 15
        Me.txtAnnualPI.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtAnnualPI.Value = Nothing
        '
        'SrLabel104
        '
        Me.SrLabel104.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel104.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel104.ForeColor = System.Drawing.Color.Black
        Me.SrLabel104.Location = New System.Drawing.Point(48, 64)
        Me.SrLabel104.Name = "SrLabel104"
        Me.SrLabel104.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel104.TabIndex = 332
        Me.SrLabel104.Text = "NOI"
        Me.SrLabel104.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel85
        '
        Me.SrLabel85.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel85.Font = New System.Drawing.Font("Verdana", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel85.ForeColor = System.Drawing.Color.Black
        Me.SrLabel85.Location = New System.Drawing.Point(44, 32)
        Me.SrLabel85.Name = "SrLabel85"
        Me.SrLabel85.Size = New System.Drawing.Size(188, 24)
        Me.SrLabel85.TabIndex = 323
        Me.SrLabel85.Text = "Value && Loan Calculations"
        Me.SrLabel85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNOIBeforeRR
        '
        Me.txtNOIBeforeRR.AutoScroll = False
        Me.txtNOIBeforeRR.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNOIBeforeRR.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNOIBeforeRR.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNOIBeforeRR.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtNOIBeforeRR.ForeColor = System.Drawing.Color.Black
        Me.txtNOIBeforeRR.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Numeric
        Me.txtNOIBeforeRR.FormatString = "$#,##0;($#,##0)"
        Me.txtNOIBeforeRR.Location = New System.Drawing.Point(144, 64)
        Me.txtNOIBeforeRR.Name = "txtNOIBeforeRR"
        Me.txtNOIBeforeRR.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullString
        Me.txtNOIBeforeRR.Size = New System.Drawing.Size(104, 21)
        Me.txtNOIBeforeRR.TabIndex = 0
        Me.txtNOIBeforeRR.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtNOIBeforeRR.Value = Nothing
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.Color.White
        Me.cmdClear.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClear.Location = New System.Drawing.Point(36, 8)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(208, 24)
        Me.cmdClear.TabIndex = 394
        Me.cmdClear.Text = "Clear Calculations"
        '
        'chkPropertyFinancialMarkToSave
        '
        Me.chkPropertyFinancialMarkToSave.BackColor = System.Drawing.Color.Transparent
        Me.chkPropertyFinancialMarkToSave.ForeColor = System.Drawing.Color.Black
        Me.chkPropertyFinancialMarkToSave.Location = New System.Drawing.Point(8, 56)
        Me.chkPropertyFinancialMarkToSave.Name = "chkPropertyFinancialMarkToSave"
        Me.chkPropertyFinancialMarkToSave.Size = New System.Drawing.Size(80, 16)
        Me.chkPropertyFinancialMarkToSave.TabIndex = 393
        Me.chkPropertyFinancialMarkToSave.Text = "Mark To Save"
        Me.chkPropertyFinancialMarkToSave.Visible = False
        '
        'ValueLoanCalculatorView
        '
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.chkPropertyFinancialMarkToSave)
        Me.Controls.Add(Me.txtNOIBeforeRR)
        Me.Controls.Add(Me.UiGroupBox4)
        Me.Controls.Add(Me.UiGroupBox3)
        Me.Controls.Add(Me.UiGroupBox2)
        Me.Controls.Add(Me.txtDSCRBeforeRR)
        Me.Controls.Add(Me.SrLabel107)
        Me.Controls.Add(Me.SrLabel105)
        Me.Controls.Add(Me.txtMonthlyPI)
        Me.Controls.Add(Me.SrLabel106)
        Me.Controls.Add(Me.txtAnnualPI)
        Me.Controls.Add(Me.SrLabel104)
        Me.Controls.Add(Me.SrLabel85)
        Me.Name = "ValueLoanCalculatorView"
        Me.Size = New System.Drawing.Size(280, 368)
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox4.ResumeLayout(False)
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox3.ResumeLayout(False)
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiGroupBox4 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtInterestRate As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel112 As SRCustomControls.SRLabel
    Public WithEvents SrLabel109 As SRCustomControls.SRLabel
    Public WithEvents SrLabel110 As SRCustomControls.SRLabel
    Friend WithEvents txtTerm As SRCustomControls.SRTextBoxNumber
    Friend WithEvents UiGroupBox3 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtLoanAmount As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents optLoanAmount As SRCustomControls.SRRadioButton
    Friend WithEvents txtLTV As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents optLTV As SRCustomControls.SRRadioButton
    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtPrice As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents optPrice As SRCustomControls.SRRadioButton
    Friend WithEvents optCapRate As SRCustomControls.SRRadioButton
    Friend WithEvents txtCapRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtDSCRBeforeRR As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel107 As SRCustomControls.SRLabel
    Public WithEvents SrLabel105 As SRCustomControls.SRLabel
    Friend WithEvents txtMonthlyPI As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel106 As SRCustomControls.SRLabel
    Friend WithEvents txtAnnualPI As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel104 As SRCustomControls.SRLabel
    Public WithEvents SrLabel85 As SRCustomControls.SRLabel
    Friend WithEvents txtNOIBeforeRR As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel14 As SRCustomControls.SRLabel
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents cmdClear As SRCustomControls.SRButton
    Friend WithEvents chkPropertyFinancialMarkToSave As SRCustomControls.SRCheckBox
    Public WithEvents cmbAmortization As SRCustomControls.SRUIComboBoxNumber
End Class
