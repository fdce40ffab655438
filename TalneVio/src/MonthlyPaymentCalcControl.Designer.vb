Partial Class MonthlyPaymentCalcControl
    Inherits DataControl

    Friend WithEvents txtPrice As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblPrice As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox4 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtDownPayment As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents txtMonthlyPayments As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents optResDownPayment As SRCustomControls.SRRadioButton
    Friend WithEvents optResLTV As SRCustomControls.SRRadioButton
    Friend WithEvents optResMortgageAmt As SRCustomControls.SRRadioButton
    Friend WithEvents txtAmortization As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtInterestRate As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel112 As SRCustomControls.SRLabel
    Public WithEvents SrLabel109 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents txtLTV As SRCustomControls.SRTextBoxNumber
    Friend WithEvents UiGroupBox3 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiGroupBox5 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents txtMaxMortgage As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtInsurance As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtTaxes As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer. Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.UiGroupBox4 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel112 = New SRCustomControls.SRLabel
        Me.SrLabel109 = New SRCustomControls.SRLabel
        Me.txtInterestRate = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.txtAmortization = New SRCustomControls.SRTextBoxNumber
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblPrice = New SRCustomControls.SRLabel
        Me.txtPrice = New SRCustomControls.SRTextBoxCurrency
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox
        Me.optResMortgageAmt = New SRCustomControls.SRRadioButton
        Me.optResLTV = New SRCustomControls.SRRadioButton
        Me.optResDownPayment = New SRCustomControls.SRRadioButton
        Me.txtLTV = New SRCustomControls.SRTextBoxNumber
        Me.txtDownPayment = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.txtMaxMortgage = New SRCustomControls.SRTextBoxCurrency
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.txtInsurance = New SRCustomControls.SRTextBoxCurrency
        Me.txtTaxes = New SRCustomControls.SRTextBoxCurrency
        Me.UiGroupBox5 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.txtMonthlyPayments = New SRCustomControls.SRTextBoxCurrency
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox4.SuspendLayout()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox3.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmProvider
        '
        Me.cmProvider.ContainerControl = Me
        '
        'UiGroupBox4
        '
        Me.UiGroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.UiGroupBox4.Controls.Add(Me.SrLabel112)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel109)
        Me.UiGroupBox4.Controls.Add(Me.txtInterestRate)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel6)
        Me.UiGroupBox4.Controls.Add(Me.txtAmortization)
        Me.UiGroupBox4.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox4.Location = New System.Drawing.Point(0, 128)
        Me.UiGroupBox4.Name = "UiGroupBox4"
        Me.UiGroupBox4.Size = New System.Drawing.Size(264, 56)
        Me.UiGroupBox4.TabIndex = 377
        Me.UiGroupBox4.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabel112
        '
        Me.SrLabel112.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel112.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel112.ForeColor = System.Drawing.Color.Black
        Me.SrLabel112.Location = New System.Drawing.Point(0, 8)
        Me.SrLabel112.Name = "SrLabel112"
        Me.SrLabel112.Size = New System.Drawing.Size(136, 20)
        Me.SrLabel112.TabIndex = 268
        Me.SrLabel112.Text = "Interest Rate"
        Me.SrLabel112.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel109
        '
        Me.SrLabel109.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel109.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel109.ForeColor = System.Drawing.Color.Black
        Me.SrLabel109.Location = New System.Drawing.Point(0, 29)
        Me.SrLabel109.Name = "SrLabel109"
        Me.SrLabel109.Size = New System.Drawing.Size(136, 21)
        Me.SrLabel109.TabIndex = 267
        Me.SrLabel109.Text = "Amortization (Years)"
        Me.SrLabel109.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInterestRate
        '
        Me.txtInterestRate.AutoScroll = False
        Me.txtInterestRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtInterestRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtInterestRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtInterestRate.BackColor = System.Drawing.Color.White
        Me.txtInterestRate.DecimalDigits = 2
        Me.txtInterestRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtInterestRate.FormatString = "#,##0.00"
        Me.txtInterestRate.Location = New System.Drawing.Point(144, 5)
        Me.txtInterestRate.Name = "txtInterestRate"
        Me.txtInterestRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullValue
        Me.txtInterestRate.Size = New System.Drawing.Size(84, 20)
        Me.txtInterestRate.TabIndex = 0
        Me.txtInterestRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtInterestRate.Value = Nothing
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(224, 5)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel6.TabIndex = 269
        Me.SrLabel6.Text = "%"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAmortization
        '
        Me.txtAmortization.AutoScroll = False
        Me.txtAmortization.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAmortization.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAmortization.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtAmortization.BackColor = System.Drawing.Color.White
        Me.txtAmortization.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtAmortization.FormatString = "#,##0"
        Me.txtAmortization.Location = New System.Drawing.Point(144, 29)
        Me.txtAmortization.Name = "txtAmortization"
        Me.txtAmortization.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullValue
        Me.txtAmortization.Size = New System.Drawing.Size(96, 20)
        Me.txtAmortization.TabIndex = 1
        Me.txtAmortization.Text = "30"
        Me.txtAmortization.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtAmortization.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.BackColor = System.Drawing.Color.PaleTurquoise
        Me.UiGroupBox2.Controls.Add(Me.lblPrice)
        Me.UiGroupBox2.Controls.Add(Me.txtPrice)
        Me.UiGroupBox2.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox2.Location = New System.Drawing.Point(0, 16)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(264, 32)
        Me.UiGroupBox2.TabIndex = 378
        Me.UiGroupBox2.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'lblPrice
        '
        Me.lblPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrice.ForeColor = System.Drawing.Color.Black
        Me.lblPrice.Location = New System.Drawing.Point(0, 8)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(136, 23)
        Me.lblPrice.TabIndex = 270
        Me.lblPrice.Text = "Asking Price"
        Me.lblPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPrice
        '
        Me.txtPrice.AutoScroll = False
        Me.txtPrice.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPrice.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPrice.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPrice.BackColor = System.Drawing.Color.White
        Me.txtPrice.DecimalDigits = 2
        Me.txtPrice.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtPrice.ForeColor = System.Drawing.Color.Black
        Me.txtPrice.FormatString = "$#,##0;($#,##0)"
        Me.txtPrice.Location = New System.Drawing.Point(144, 8)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullValue
        Me.txtPrice.Size = New System.Drawing.Size(96, 20)
        Me.txtPrice.TabIndex = 0
        Me.txtPrice.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtPrice.Value = Nothing
        '
        'UiGroupBox3
        '
        Me.UiGroupBox3.BackColor = System.Drawing.Color.Thistle
        Me.UiGroupBox3.Controls.Add(Me.optResMortgageAmt)
        Me.UiGroupBox3.Controls.Add(Me.optResLTV)
        Me.UiGroupBox3.Controls.Add(Me.optResDownPayment)
        Me.UiGroupBox3.Controls.Add(Me.txtLTV)
        Me.UiGroupBox3.Controls.Add(Me.txtDownPayment)
        Me.UiGroupBox3.Controls.Add(Me.SrLabel4)
        Me.UiGroupBox3.Controls.Add(Me.txtMaxMortgage)
        Me.UiGroupBox3.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox3.Location = New System.Drawing.Point(0, 48)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(264, 81)
        Me.UiGroupBox3.TabIndex = 379
        Me.UiGroupBox3.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optResMortgageAmt
        '
        Me.optResMortgageAmt.BackColor = System.Drawing.Color.Transparent
        Me.optResMortgageAmt.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optResMortgageAmt.Location = New System.Drawing.Point(16, 56)
        Me.optResMortgageAmt.Name = "optResMortgageAmt"
        Me.optResMortgageAmt.Size = New System.Drawing.Size(128, 23)
        Me.optResMortgageAmt.TabIndex = 280
        Me.optResMortgageAmt.Text = "Mortgage Amount"
        '
        'optResLTV
        '
        Me.optResLTV.BackColor = System.Drawing.Color.Transparent
        Me.optResLTV.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optResLTV.Location = New System.Drawing.Point(16, 32)
        Me.optResLTV.Name = "optResLTV"
        Me.optResLTV.Size = New System.Drawing.Size(120, 23)
        Me.optResLTV.TabIndex = 279
        Me.optResLTV.Text = "LTV"
        '
        'optResDownPayment
        '
        Me.optResDownPayment.BackColor = System.Drawing.Color.Transparent
        Me.optResDownPayment.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optResDownPayment.Location = New System.Drawing.Point(16, 8)
        Me.optResDownPayment.Name = "optResDownPayment"
        Me.optResDownPayment.Size = New System.Drawing.Size(120, 23)
        Me.optResDownPayment.TabIndex = 278
        Me.optResDownPayment.Text = "Down Payment"
        '
        'txtLTV
        '
        Me.txtLTV.AutoScroll = False
        Me.txtLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLTV.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLTV.BackColor = System.Drawing.Color.White
        Me.txtLTV.DecimalDigits = 2
        Me.txtLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtLTV.FormatString = "#,##0"
        Me.txtLTV.Location = New System.Drawing.Point(144, 32)
        Me.txtLTV.Name = "txtLTV"
        Me.txtLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullValue
        Me.txtLTV.Size = New System.Drawing.Size(84, 20)
        Me.txtLTV.TabIndex = 1
        Me.txtLTV.TabStop = False
        Me.txtLTV.Text = "80"
        Me.txtLTV.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtLTV.Value = New Decimal(New Integer() {80, 0, 0, 0})
        '
        'txtDownPayment
        '
        Me.txtDownPayment.AutoScroll = False
        Me.txtDownPayment.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDownPayment.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDownPayment.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDownPayment.BackColor = System.Drawing.Color.White
        Me.txtDownPayment.DecimalDigits = 2
        Me.txtDownPayment.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtDownPayment.ForeColor = System.Drawing.Color.Black
        Me.txtDownPayment.FormatString = "$#,##0;($#,##0)"
        Me.txtDownPayment.Location = New System.Drawing.Point(144, 8)
        Me.txtDownPayment.Name = "txtDownPayment"
        Me.txtDownPayment.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullValue
        Me.txtDownPayment.Size = New System.Drawing.Size(96, 20)
        Me.txtDownPayment.TabIndex = 0
        Me.txtDownPayment.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDownPayment.Value = Nothing
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(224, 32)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel4.TabIndex = 0
        Me.SrLabel4.Text = "%"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMaxMortgage
        '
        Me.txtMaxMortgage.AutoScroll = False
        Me.txtMaxMortgage.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMaxMortgage.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMaxMortgage.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtMaxMortgage.BackColor = System.Drawing.Color.White
        Me.txtMaxMortgage.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtMaxMortgage.ForeColor = System.Drawing.Color.Black
        Me.txtMaxMortgage.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Amount
        Me.txtMaxMortgage.FormatString = "$#,##0;($#,##0)"
        Me.txtMaxMortgage.Location = New System.Drawing.Point(144, 56)
        Me.txtMaxMortgage.Name = "txtMaxMortgage"
        Me.txtMaxMortgage.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullValue
        Me.txtMaxMortgage.Size = New System.Drawing.Size(96, 20)
        Me.txtMaxMortgage.TabIndex = 2
        Me.txtMaxMortgage.TabStop = False
        Me.txtMaxMortgage.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtMaxMortgage.Value = Nothing
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.UiGroupBox1.Controls.Add(Me.SrLabel2)
        Me.UiGroupBox1.Controls.Add(Me.SrLabel3)
        Me.UiGroupBox1.Controls.Add(Me.txtInsurance)
        Me.UiGroupBox1.Controls.Add(Me.txtTaxes)
        Me.UiGroupBox1.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox1.Location = New System.Drawing.Point(0, 184)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(264, 56)
        Me.UiGroupBox1.TabIndex = 380
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(0, 5)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(136, 23)
        Me.SrLabel2.TabIndex = 278
        Me.SrLabel2.Text = "Taxes (Yearly)"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(0, 29)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(136, 23)
        Me.SrLabel3.TabIndex = 277
        Me.SrLabel3.Text = "Insurance (Yearly)"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInsurance
        '
        Me.txtInsurance.AutoScroll = False
        Me.txtInsurance.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtInsurance.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtInsurance.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtInsurance.BackColor = System.Drawing.Color.White
        Me.txtInsurance.DecimalDigits = 2
        Me.txtInsurance.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtInsurance.ForeColor = System.Drawing.Color.Black
        Me.txtInsurance.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtInsurance.Location = New System.Drawing.Point(144, 29)
        Me.txtInsurance.Name = "txtInsurance"
        Me.txtInsurance.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullValue
        Me.txtInsurance.Size = New System.Drawing.Size(96, 20)
        Me.txtInsurance.TabIndex = 1
        Me.txtInsurance.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtInsurance.Value = Nothing
        '
        'txtTaxes
        '
        Me.txtTaxes.AutoScroll = False
        Me.txtTaxes.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTaxes.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTaxes.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTaxes.BackColor = System.Drawing.Color.White
        Me.txtTaxes.DecimalDigits = 2
        Me.txtTaxes.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtTaxes.ForeColor = System.Drawing.Color.Black
        Me.txtTaxes.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtTaxes.Location = New System.Drawing.Point(144, 5)
        Me.txtTaxes.Name = "txtTaxes"
        Me.txtTaxes.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullValue
        Me.txtTaxes.Size = New System.Drawing.Size(96, 20)
        Me.txtTaxes.TabIndex = 0
        Me.txtTaxes.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTaxes.Value = Nothing
        '
        'UiGroupBox5
        '
        Me.UiGroupBox5.BackColor = System.Drawing.Color.LightGray
        Me.UiGroupBox5.Controls.Add(Me.SrLabel5)
        Me.UiGroupBox5.Controls.Add(Me.txtMonthlyPayments)
        Me.UiGroupBox5.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox5.Location = New System.Drawing.Point(0, 240)
        Me.UiGroupBox5.Name = "UiGroupBox5"
        Me.UiGroupBox5.Size = New System.Drawing.Size(264, 32)
        Me.UiGroupBox5.TabIndex = 381
        Me.UiGroupBox5.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(0, 5)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(136, 23)
        Me.SrLabel5.TabIndex = 278
        Me.SrLabel5.Text = "Monthly Payments"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMonthlyPayments
        '
        Me.txtMonthlyPayments.AutoScroll = False
        Me.txtMonthlyPayments.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMonthlyPayments.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMonthlyPayments.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtMonthlyPayments.BackColor = System.Drawing.Color.Gainsboro
        Me.txtMonthlyPayments.DecimalDigits = 2
        Me.txtMonthlyPayments.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtMonthlyPayments.ForeColor = System.Drawing.Color.Black
        Me.txtMonthlyPayments.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtMonthlyPayments.Location = New System.Drawing.Point(144, 6)
        Me.txtMonthlyPayments.Name = "txtMonthlyPayments"
        Me.txtMonthlyPayments.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullValue
        Me.txtMonthlyPayments.ReadOnly = True
        Me.txtMonthlyPayments.Size = New System.Drawing.Size(96, 20)
        Me.txtMonthlyPayments.TabIndex = 0
        Me.txtMonthlyPayments.TabStop = False
        Me.txtMonthlyPayments.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtMonthlyPayments.Value = Nothing
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(64, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Mortgage Calculator"
        '
        'MonthlyPaymentCalcControl
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.UiGroupBox5)
        Me.Controls.Add(Me.UiGroupBox1)
        Me.Controls.Add(Me.UiGroupBox3)
        Me.Controls.Add(Me.UiGroupBox2)
        Me.Controls.Add(Me.UiGroupBox4)
        Me.Name = "MonthlyPaymentCalcControl"
        Me.Size = New System.Drawing.Size(256, 288)
        Me.Controls.SetChildIndex(Me.UiGroupBox4, 0)
        Me.Controls.SetChildIndex(Me.UiGroupBox2, 0)
        Me.Controls.SetChildIndex(Me.UiGroupBox3, 0)
        Me.Controls.SetChildIndex(Me.UiGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.UiGroupBox5, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox4.ResumeLayout(False)
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox3.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
