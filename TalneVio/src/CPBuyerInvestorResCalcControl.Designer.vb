<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPBuyerInvestorResCalcControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtBasedOnMtgLTV As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtBasedOnMtgDown As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents cmdDebts As SRCustomControls.SRButton
    Friend WithEvents txtIncome As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents txtBasedOnDownLTV As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabelTitle1 As SRCustomControls.SRLabelTitle
    Friend WithEvents optMortDownPay As SRCustomControls.SRRadioButton
    Friend WithEvents txtAmortization As SRCustomControls.SRTextBoxNumber
    Public WithEvents SrLabel110 As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox4 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtInterestRate As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Public WithEvents SrLabel112 As SRCustomControls.SRLabel
    Friend WithEvents optDownPayLTV As SRCustomControls.SRRadioButton
    Public WithEvents SrLabel109 As SRCustomControls.SRLabel
    Friend WithEvents txtLTV As SRCustomControls.SRTextBoxNumber
    Friend WithEvents UiGroupBox3 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtRatio As SRCustomControls.SRTextBoxNumber
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents txtMaxMortgage As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtDebt As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel9 As SRCustomControls.SRLabel
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents optMortLTV As SRCustomControls.SRRadioButton
    Friend WithEvents txtDownPayment As SRCustomControls.SRTextBoxCurrency

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtIncome = New SRCustomControls.SRTextBoxCurrency
        Me.txtDownPayment = New SRCustomControls.SRTextBoxCurrency
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.txtBasedOnMtgLTV = New SRCustomControls.SRTextBoxCurrency
        Me.optMortLTV = New SRCustomControls.SRRadioButton
        Me.txtBasedOnMtgDown = New SRCustomControls.SRTextBoxCurrency
        Me.txtBasedOnDownLTV = New SRCustomControls.SRTextBoxCurrency
        Me.optDownPayLTV = New SRCustomControls.SRRadioButton
        Me.optMortDownPay = New SRCustomControls.SRRadioButton
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.UiGroupBox4 = New Janus.Windows.EditControls.UIGroupBox
        Me.txtMaxMortgage = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.txtInterestRate = New SRCustomControls.SRTextBoxDecimal
        Me.txtLTV = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.txtAmortization = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel112 = New SRCustomControls.SRLabel
        Me.SrLabel109 = New SRCustomControls.SRLabel
        Me.SrLabel110 = New SRCustomControls.SRLabel
        Me.SrLabelTitle1 = New SRCustomControls.SRLabelTitle
        Me.cmdDebts = New SRCustomControls.SRButton
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtDebt = New SRCustomControls.SRTextBoxCurrency
        Me.txtRatio = New SRCustomControls.SRTextBoxNumber
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox3.SuspendLayout()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtIncome
        '
        '
        '
        '
        Me.txtIncome.AutoScroll = False
        Me.txtIncome.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtIncome.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtIncome.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtIncome.BackColor = System.Drawing.Color.White
        Me.txtIncome.DecimalDigits = 2
        Me.txtIncome.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalDigitInsert
        Me.txtIncome.ForeColor = System.Drawing.Color.Black
        Me.txtIncome.FormatString = "$#,##0;($#,##0)"
        Me.txtIncome.Location = New System.Drawing.Point(208, 60)
        Me.txtIncome.Name = "txtIncome"
        Me.txtIncome.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtIncome.Size = New System.Drawing.Size(96, 20)
        Me.txtIncome.TabIndex = 2
        Me.txtIncome.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtIncome.Value = Nothing
        '
        'txtDownPayment
        '
        '
        '
        '
        Me.txtDownPayment.AutoScroll = False
        Me.txtDownPayment.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDownPayment.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDownPayment.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDownPayment.BackColor = System.Drawing.Color.White
        Me.txtDownPayment.DecimalDigits = 2
        Me.txtDownPayment.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalDigitInsert
        Me.txtDownPayment.ForeColor = System.Drawing.Color.Black
        Me.txtDownPayment.FormatString = "$#,##0;($#,##0)"
        Me.txtDownPayment.Location = New System.Drawing.Point(208, 36)
        Me.txtDownPayment.Name = "txtDownPayment"
        Me.txtDownPayment.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtDownPayment.Size = New System.Drawing.Size(96, 20)
        Me.txtDownPayment.TabIndex = 1
        Me.txtDownPayment.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDownPayment.Value = Nothing
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.BackPanel.Controls.Add(Me.UiGroupBox3)
        Me.BackPanel.Controls.Add(Me.UiGroupBox4)
        Me.BackPanel.Controls.Add(Me.SrLabelTitle1)
        Me.BackPanel.Controls.Add(Me.cmdDebts)
        Me.BackPanel.Controls.Add(Me.SrLabel3)
        Me.BackPanel.Controls.Add(Me.SrLabel1)
        Me.BackPanel.Controls.Add(Me.txtIncome)
        Me.BackPanel.Controls.Add(Me.txtDownPayment)
        Me.BackPanel.Controls.Add(Me.txtDebt)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.NoFrame
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(656, 208)
        Me.BackPanel.TabIndex = 6
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.OneNote
        '
        'UiGroupBox3
        '
        Me.UiGroupBox3.BackColor = System.Drawing.Color.Thistle
        Me.UiGroupBox3.Controls.Add(Me.SrLabel2)
        Me.UiGroupBox3.Controls.Add(Me.txtBasedOnMtgLTV)
        Me.UiGroupBox3.Controls.Add(Me.optMortLTV)
        Me.UiGroupBox3.Controls.Add(Me.txtBasedOnMtgDown)
        Me.UiGroupBox3.Controls.Add(Me.txtBasedOnDownLTV)
        Me.UiGroupBox3.Controls.Add(Me.optDownPayLTV)
        Me.UiGroupBox3.Controls.Add(Me.optMortDownPay)
        Me.UiGroupBox3.Controls.Add(Me.SrLabel9)
        Me.UiGroupBox3.FrameStyle = Janus.Windows.EditControls.FrameStyle.NoFrame
        Me.UiGroupBox3.Location = New System.Drawing.Point(340, 8)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(308, 176)
        Me.UiGroupBox3.TabIndex = 247
        Me.UiGroupBox3.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.OneNote
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(80, 32)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(176, 16)
        Me.SrLabel2.TabIndex = 215
        Me.SrLabel2.Text = "Based on:"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBasedOnMtgLTV
        '
        '
        '
        '
        Me.txtBasedOnMtgLTV.AutoScroll = False
        Me.txtBasedOnMtgLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBasedOnMtgLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBasedOnMtgLTV.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBasedOnMtgLTV.BackColor = System.Drawing.Color.Gainsboro
        Me.txtBasedOnMtgLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalDigitInsert
        Me.txtBasedOnMtgLTV.ForeColor = System.Drawing.Color.Black
        Me.txtBasedOnMtgLTV.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtBasedOnMtgLTV.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtBasedOnMtgLTV.Location = New System.Drawing.Point(192, 136)
        Me.txtBasedOnMtgLTV.Name = "txtBasedOnMtgLTV"
        Me.txtBasedOnMtgLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtBasedOnMtgLTV.ReadOnly = True
        Me.txtBasedOnMtgLTV.Size = New System.Drawing.Size(96, 20)
        Me.txtBasedOnMtgLTV.TabIndex = 214
        Me.txtBasedOnMtgLTV.TabStop = False
        Me.txtBasedOnMtgLTV.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtBasedOnMtgLTV.Value = Nothing
        '
        'optMortLTV
        '
        Me.optMortLTV.BackColor = System.Drawing.Color.Transparent
        Me.optMortLTV.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMortLTV.Location = New System.Drawing.Point(0, 136)
        Me.optMortLTV.Name = "optMortLTV"
        Me.optMortLTV.Size = New System.Drawing.Size(160, 23)
        Me.optMortLTV.TabIndex = 213
        Me.optMortLTV.Text = "Maximum Mortgage and Maximum LTV"
        '
        'txtBasedOnMtgDown
        '
        '
        '
        '
        Me.txtBasedOnMtgDown.AutoScroll = False
        Me.txtBasedOnMtgDown.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBasedOnMtgDown.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBasedOnMtgDown.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBasedOnMtgDown.BackColor = System.Drawing.Color.Gainsboro
        Me.txtBasedOnMtgDown.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalDigitInsert
        Me.txtBasedOnMtgDown.ForeColor = System.Drawing.Color.Black
        Me.txtBasedOnMtgDown.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtBasedOnMtgDown.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtBasedOnMtgDown.Location = New System.Drawing.Point(192, 56)
        Me.txtBasedOnMtgDown.Name = "txtBasedOnMtgDown"
        Me.txtBasedOnMtgDown.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtBasedOnMtgDown.ReadOnly = True
        Me.txtBasedOnMtgDown.Size = New System.Drawing.Size(96, 20)
        Me.txtBasedOnMtgDown.TabIndex = 0
        Me.txtBasedOnMtgDown.TabStop = False
        Me.txtBasedOnMtgDown.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtBasedOnMtgDown.Value = Nothing
        '
        'txtBasedOnDownLTV
        '
        '
        '
        '
        Me.txtBasedOnDownLTV.AutoScroll = False
        Me.txtBasedOnDownLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBasedOnDownLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBasedOnDownLTV.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBasedOnDownLTV.BackColor = System.Drawing.Color.Gainsboro
        Me.txtBasedOnDownLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalDigitInsert
        Me.txtBasedOnDownLTV.ForeColor = System.Drawing.Color.Black
        Me.txtBasedOnDownLTV.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtBasedOnDownLTV.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtBasedOnDownLTV.Location = New System.Drawing.Point(192, 96)
        Me.txtBasedOnDownLTV.Name = "txtBasedOnDownLTV"
        Me.txtBasedOnDownLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtBasedOnDownLTV.ReadOnly = True
        Me.txtBasedOnDownLTV.Size = New System.Drawing.Size(96, 20)
        Me.txtBasedOnDownLTV.TabIndex = 0
        Me.txtBasedOnDownLTV.TabStop = False
        Me.txtBasedOnDownLTV.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtBasedOnDownLTV.Value = Nothing
        '
        'optDownPayLTV
        '
        Me.optDownPayLTV.BackColor = System.Drawing.Color.Transparent
        Me.optDownPayLTV.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDownPayLTV.Location = New System.Drawing.Point(0, 96)
        Me.optDownPayLTV.Name = "optDownPayLTV"
        Me.optDownPayLTV.Size = New System.Drawing.Size(152, 23)
        Me.optDownPayLTV.TabIndex = 210
        Me.optDownPayLTV.Text = "Down Payment and Maximum LTV"
        '
        'optMortDownPay
        '
        Me.optMortDownPay.BackColor = System.Drawing.Color.Transparent
        Me.optMortDownPay.Checked = True
        Me.optMortDownPay.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMortDownPay.Location = New System.Drawing.Point(0, 56)
        Me.optMortDownPay.Name = "optMortDownPay"
        Me.optMortDownPay.Size = New System.Drawing.Size(160, 23)
        Me.optMortDownPay.TabIndex = 209
        Me.optMortDownPay.TabStop = True
        Me.optMortDownPay.Text = "Maximum Mortgage Plus Down Payment"
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(56, 8)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(208, 23)
        Me.SrLabel9.TabIndex = 208
        Me.SrLabel9.Text = "Maximum Home to be Afforded"
        Me.SrLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiGroupBox4
        '
        Me.UiGroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.UiGroupBox4.Controls.Add(Me.txtMaxMortgage)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel8)
        Me.UiGroupBox4.Controls.Add(Me.txtInterestRate)
        Me.UiGroupBox4.Controls.Add(Me.txtLTV)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel4)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel6)
        Me.UiGroupBox4.Controls.Add(Me.txtAmortization)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel112)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel109)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel110)
        Me.UiGroupBox4.FrameStyle = Janus.Windows.EditControls.FrameStyle.NoFrame
        Me.UiGroupBox4.Location = New System.Drawing.Point(8, 80)
        Me.UiGroupBox4.Name = "UiGroupBox4"
        Me.UiGroupBox4.Size = New System.Drawing.Size(312, 104)
        Me.UiGroupBox4.TabIndex = 246
        Me.UiGroupBox4.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.OneNote
        '
        'txtMaxMortgage
        '
        '
        '
        '
        Me.txtMaxMortgage.AutoScroll = False
        Me.txtMaxMortgage.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMaxMortgage.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMaxMortgage.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtMaxMortgage.BackColor = System.Drawing.Color.Gainsboro
        Me.txtMaxMortgage.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalDigitInsert
        Me.txtMaxMortgage.ForeColor = System.Drawing.Color.Black
        Me.txtMaxMortgage.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtMaxMortgage.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtMaxMortgage.Location = New System.Drawing.Point(200, 76)
        Me.txtMaxMortgage.Name = "txtMaxMortgage"
        Me.txtMaxMortgage.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtMaxMortgage.ReadOnly = True
        Me.txtMaxMortgage.Size = New System.Drawing.Size(96, 20)
        Me.txtMaxMortgage.TabIndex = 246
        Me.txtMaxMortgage.TabStop = False
        Me.txtMaxMortgage.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtMaxMortgage.Value = Nothing
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(56, 72)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(136, 21)
        Me.SrLabel8.TabIndex = 245
        Me.SrLabel8.Text = "Maximum Mortgage"
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtInterestRate
        '
        '
        '
        '
        Me.txtInterestRate.AutoScroll = False
        Me.txtInterestRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtInterestRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtInterestRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtInterestRate.BackColor = System.Drawing.Color.White
        Me.txtInterestRate.DecimalDigits = 2
        Me.txtInterestRate.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalDigitInsert
        Me.txtInterestRate.FormatString = "#,##0.00"
        Me.txtInterestRate.Location = New System.Drawing.Point(200, 28)
        Me.txtInterestRate.Name = "txtInterestRate"
        Me.txtInterestRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtInterestRate.Size = New System.Drawing.Size(96, 20)
        Me.txtInterestRate.TabIndex = 4
        Me.txtInterestRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtInterestRate.Value = Nothing
        '
        'txtLTV
        '
        '
        '
        '
        Me.txtLTV.AutoScroll = False
        Me.txtLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLTV.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLTV.BackColor = System.Drawing.Color.White
        Me.txtLTV.DecimalDigits = 2
        Me.txtLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalDigitInsert
        Me.txtLTV.FormatString = "#,##0"
        Me.txtLTV.Location = New System.Drawing.Point(200, 4)
        Me.txtLTV.Name = "txtLTV"
        Me.txtLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtLTV.Size = New System.Drawing.Size(96, 20)
        Me.txtLTV.TabIndex = 3
        Me.txtLTV.Text = "80"
        Me.txtLTV.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtLTV.Value = New Decimal(New Integer() {80, 0, 0, 0})
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(292, 8)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel4.TabIndex = 243
        Me.SrLabel4.Text = "%"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(292, 32)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel6.TabIndex = 242
        Me.SrLabel6.Text = "%"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAmortization
        '
        '
        '
        '
        Me.txtAmortization.AutoScroll = False
        Me.txtAmortization.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAmortization.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAmortization.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtAmortization.BackColor = System.Drawing.Color.White
        Me.txtAmortization.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalDigitInsert
        Me.txtAmortization.FormatString = "#,##0"
        Me.txtAmortization.Location = New System.Drawing.Point(200, 52)
        Me.txtAmortization.Name = "txtAmortization"
        Me.txtAmortization.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtAmortization.Size = New System.Drawing.Size(96, 20)
        Me.txtAmortization.TabIndex = 5
        Me.txtAmortization.Text = "30"
        Me.txtAmortization.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtAmortization.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'SrLabel112
        '
        Me.SrLabel112.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel112.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel112.ForeColor = System.Drawing.Color.Black
        Me.SrLabel112.Location = New System.Drawing.Point(72, 28)
        Me.SrLabel112.Name = "SrLabel112"
        Me.SrLabel112.Size = New System.Drawing.Size(116, 20)
        Me.SrLabel112.TabIndex = 241
        Me.SrLabel112.Text = "Interest Rate"
        Me.SrLabel112.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SrLabel109
        '
        Me.SrLabel109.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel109.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel109.ForeColor = System.Drawing.Color.Black
        Me.SrLabel109.Location = New System.Drawing.Point(56, 48)
        Me.SrLabel109.Name = "SrLabel109"
        Me.SrLabel109.Size = New System.Drawing.Size(136, 21)
        Me.SrLabel109.TabIndex = 240
        Me.SrLabel109.Text = "Amortization (Years)"
        Me.SrLabel109.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SrLabel110
        '
        Me.SrLabel110.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel110.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel110.ForeColor = System.Drawing.Color.Black
        Me.SrLabel110.Location = New System.Drawing.Point(72, 4)
        Me.SrLabel110.Name = "SrLabel110"
        Me.SrLabel110.Size = New System.Drawing.Size(116, 20)
        Me.SrLabel110.TabIndex = 237
        Me.SrLabel110.Text = "Maximum LTV"
        Me.SrLabel110.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SrLabelTitle1
        '
        Me.SrLabelTitle1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabelTitle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabelTitle1.ForeColor = System.Drawing.Color.Black
        Me.SrLabelTitle1.Location = New System.Drawing.Point(100, 8)
        Me.SrLabelTitle1.Name = "SrLabelTitle1"
        Me.SrLabelTitle1.Size = New System.Drawing.Size(176, 23)
        Me.SrLabelTitle1.TabIndex = 245
        Me.SrLabelTitle1.Text = "Assumptions"
        Me.SrLabelTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdDebts
        '
        Me.cmdDebts.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDebts.Location = New System.Drawing.Point(4, 56)
        Me.cmdDebts.Name = "cmdDebts"
        Me.cmdDebts.Size = New System.Drawing.Size(196, 25)
        Me.cmdDebts.TabIndex = 14
        Me.cmdDebts.TabStop = False
        Me.cmdDebts.Text = "Available for Principal and Interest"
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(8, 56)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(136, 23)
        Me.SrLabel3.TabIndex = 11
        Me.SrLabel3.Text = "Monthly Income"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(8, 36)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(192, 23)
        Me.SrLabel1.TabIndex = 9
        Me.SrLabel1.Text = "Available Down Payment"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDebt
        '
        '
        '
        '
        Me.txtDebt.AutoScroll = False
        Me.txtDebt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDebt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDebt.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDebt.BackColor = System.Drawing.Color.White
        Me.txtDebt.DecimalDigits = 2
        Me.txtDebt.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalDigitInsert
        Me.txtDebt.ForeColor = System.Drawing.Color.Black
        Me.txtDebt.FormatString = "$#,##0;($#,##0)"
        Me.txtDebt.Location = New System.Drawing.Point(272, 12)
        Me.txtDebt.Name = "txtDebt"
        Me.txtDebt.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtDebt.Size = New System.Drawing.Size(96, 20)
        Me.txtDebt.TabIndex = 8
        Me.txtDebt.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtDebt.Value = Nothing
        Me.txtDebt.Visible = False
        '
        'txtRatio
        '
        '
        '
        '
        Me.txtRatio.AutoScroll = False
        Me.txtRatio.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtRatio.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtRatio.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtRatio.BackColor = System.Drawing.Color.White
        Me.txtRatio.DecimalDigits = 2
        Me.txtRatio.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalDigitInsert
        Me.txtRatio.FormatString = "#,##0"
        Me.txtRatio.Location = New System.Drawing.Point(256, 216)
        Me.txtRatio.Name = "txtRatio"
        Me.txtRatio.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtRatio.Size = New System.Drawing.Size(96, 20)
        Me.txtRatio.TabIndex = 7
        Me.txtRatio.Text = "85"
        Me.txtRatio.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtRatio.Value = New Decimal(New Integer() {85, 0, 0, 0})
        '
        'CPBuyerInvestorResCalcControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.txtRatio)
        Me.Controls.Add(Me.BackPanel)
        Me.Name = "CPBuyerInvestorResCalcControl"
        Me.Size = New System.Drawing.Size(656, 208)
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox3.ResumeLayout(False)
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
