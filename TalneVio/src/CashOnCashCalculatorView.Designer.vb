<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CashOnCashCalculatorView
    Inherits TalneVio.CalculatorView

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.
    ' Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Call SavePropertyFinancial()

        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents txtROIPrincipalReduction As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtROIClosingCostDollars As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel28 As SRCustomControls.SRLabel
    Public WithEvents SrLabel26 As SRCustomControls.SRLabel
    Public WithEvents SrLabel23 As SRCustomControls.SRLabel
    Public WithEvents SrLabel22 As SRCustomControls.SRLabel
    Friend WithEvents txtROINOI As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents SrLabel18 As SRCustomControls.SRLabel
    Friend WithEvents txtROILoanAmount As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtROIClosingCostPercent As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel16 As SRCustomControls.SRLabel
    Friend WithEvents txtROIPurchasePrice As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel17 As SRCustomControls.SRLabel
    Public WithEvents SrLabel12 As SRCustomControls.SRLabel
    Public WithEvents SrLabel13 As SRCustomControls.SRLabel
    Public WithEvents SrLabel24 As SRCustomControls.SRLabel
    Public WithEvents SrLabel15 As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox4 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtAmortization As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtInterestRate As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel112 As SRCustomControls.SRLabel
    Public WithEvents SrLabel109 As SRCustomControls.SRLabel
    Friend WithEvents txtROITotalCost As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtROIMonthlyPI As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtROIAnnualPI As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel38 As SRCustomControls.SRLabel
    Public WithEvents SrLabel37 As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox10 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel25 As SRCustomControls.SRLabel
    Friend WithEvents txtROINetCashReturnYear1 As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel19 As SRCustomControls.SRLabel
    Friend WithEvents txtROITotalCashInvestment1 As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents UiGroupBox9 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel29 As SRCustomControls.SRLabel
    Friend WithEvents txtROITotalCashReturnYear1 As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel31 As SRCustomControls.SRLabel
    Friend WithEvents txtROITotalCashInvestment2 As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents UiGroupBox8 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel33 As SRCustomControls.SRLabel
    Friend WithEvents txtCashOnCash As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel20 As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox11 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel36 As SRCustomControls.SRLabel
    Friend WithEvents txtROI As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel21 As SRCustomControls.SRLabel
    Friend WithEvents cmdClear As SRCustomControls.SRButton
    Friend WithEvents chkPropertyFinancialMarkToSave As SRCustomControls.SRCheckBox
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtROIPrincipalReduction = New SRCustomControls.SRTextBoxCurrency
        Me.txtROIClosingCostDollars = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel28 = New SRCustomControls.SRLabel
        Me.SrLabel26 = New SRCustomControls.SRLabel
        Me.SrLabel23 = New SRCustomControls.SRLabel
        Me.SrLabel22 = New SRCustomControls.SRLabel
        Me.txtROINOI = New SRCustomControls.SRTextBoxCurrency
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SrLabel18 = New SRCustomControls.SRLabel
        Me.txtROILoanAmount = New SRCustomControls.SRTextBoxCurrency
        Me.txtROIClosingCostPercent = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel16 = New SRCustomControls.SRLabel
        Me.txtROIPurchasePrice = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel17 = New SRCustomControls.SRLabel
        Me.SrLabel12 = New SRCustomControls.SRLabel
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.SrLabel24 = New SRCustomControls.SRLabel
        Me.SrLabel15 = New SRCustomControls.SRLabel
        Me.UiGroupBox4 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.txtAmortization = New SRCustomControls.SRTextBoxNumber
        Me.txtInterestRate = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel112 = New SRCustomControls.SRLabel
        Me.SrLabel109 = New SRCustomControls.SRLabel
        Me.txtROITotalCost = New SRCustomControls.SRTextBoxCurrency
        Me.txtROIMonthlyPI = New SRCustomControls.SRTextBoxDecimal
        Me.txtROIAnnualPI = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel38 = New SRCustomControls.SRLabel
        Me.SrLabel37 = New SRCustomControls.SRLabel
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
        Me.cmdClear = New SRCustomControls.SRButton
        Me.chkPropertyFinancialMarkToSave = New SRCustomControls.SRCheckBox
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox4.SuspendLayout()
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
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(180, 32)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(168, 24)
        Me.SrLabel1.TabIndex = 332
        Me.SrLabel1.Text = "Cash On Cash"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtROIPrincipalReduction
        '
        Me.txtROIPrincipalReduction.AutoScroll = False
        Me.txtROIPrincipalReduction.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROIPrincipalReduction.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROIPrincipalReduction.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROIPrincipalReduction.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROIPrincipalReduction.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROIPrincipalReduction.ForeColor = System.Drawing.Color.Black
        Me.txtROIPrincipalReduction.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROIPrincipalReduction.FormatString = "$#,##0;($#,##0)"
        Me.txtROIPrincipalReduction.Location = New System.Drawing.Point(382, 280)
        Me.txtROIPrincipalReduction.Name = "txtROIPrincipalReduction"
        Me.txtROIPrincipalReduction.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
        Me.txtROIPrincipalReduction.ReadOnly = True
        Me.txtROIPrincipalReduction.Size = New System.Drawing.Size(104, 21)
        Me.txtROIPrincipalReduction.TabIndex = 13
        Me.txtROIPrincipalReduction.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROIPrincipalReduction.Value = Nothing
        '
        'txtROIClosingCostDollars
        '
        Me.txtROIClosingCostDollars.AutoScroll = False
        Me.txtROIClosingCostDollars.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROIClosingCostDollars.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROIClosingCostDollars.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROIClosingCostDollars.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROIClosingCostDollars.ForeColor = System.Drawing.Color.Black
        Me.txtROIClosingCostDollars.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROIClosingCostDollars.FormatString = "$#,##0;($#,##0)"
        Me.txtROIClosingCostDollars.Location = New System.Drawing.Point(144, 152)
        Me.txtROIClosingCostDollars.Name = "txtROIClosingCostDollars"
        Me.txtROIClosingCostDollars.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
        Me.txtROIClosingCostDollars.Size = New System.Drawing.Size(104, 21)
        Me.txtROIClosingCostDollars.TabIndex = 5
        Me.txtROIClosingCostDollars.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROIClosingCostDollars.Value = Nothing
        '
        'SrLabel28
        '
        Me.SrLabel28.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel28.ForeColor = System.Drawing.Color.Black
        Me.SrLabel28.Location = New System.Drawing.Point(246, 280)
        Me.SrLabel28.Name = "SrLabel28"
        Me.SrLabel28.Size = New System.Drawing.Size(128, 16)
        Me.SrLabel28.TabIndex = 328
        Me.SrLabel28.Text = "Principal Reduction"
        Me.SrLabel28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel26
        '
        Me.SrLabel26.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel26.ForeColor = System.Drawing.Color.Black
        Me.SrLabel26.Location = New System.Drawing.Point(264, 152)
        Me.SrLabel26.Name = "SrLabel26"
        Me.SrLabel26.Size = New System.Drawing.Size(112, 24)
        Me.SrLabel26.TabIndex = 326
        Me.SrLabel26.Text = "Less: Annual P && I"
        Me.SrLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel23
        '
        Me.SrLabel23.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel23.ForeColor = System.Drawing.Color.Black
        Me.SrLabel23.Location = New System.Drawing.Point(304, 184)
        Me.SrLabel23.Name = "SrLabel23"
        Me.SrLabel23.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel23.TabIndex = 324
        Me.SrLabel23.Text = "Monthly P && I"
        Me.SrLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SrLabel23.Visible = False
        '
        'SrLabel22
        '
        Me.SrLabel22.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel22.ForeColor = System.Drawing.Color.Black
        Me.SrLabel22.Location = New System.Drawing.Point(320, 120)
        Me.SrLabel22.Name = "SrLabel22"
        Me.SrLabel22.Size = New System.Drawing.Size(56, 24)
        Me.SrLabel22.TabIndex = 323
        Me.SrLabel22.Text = "NOI"
        Me.SrLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROINOI
        '
        Me.txtROINOI.AutoScroll = False
        Me.txtROINOI.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROINOI.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROINOI.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROINOI.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROINOI.ForeColor = System.Drawing.Color.Black
        Me.txtROINOI.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROINOI.FormatString = "$#,##0;($#,##0)"
        Me.txtROINOI.Location = New System.Drawing.Point(384, 120)
        Me.txtROINOI.Name = "txtROINOI"
        Me.txtROINOI.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
        Me.txtROINOI.Size = New System.Drawing.Size(104, 21)
        Me.txtROINOI.TabIndex = 9
        Me.txtROINOI.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROINOI.Value = Nothing
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(72, 304)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(304, 1)
        Me.Label2.TabIndex = 322
        Me.Label2.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(80, 240)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(304, 1)
        Me.Label1.TabIndex = 321
        Me.Label1.Text = "Label1"
        '
        'SrLabel18
        '
        Me.SrLabel18.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel18.ForeColor = System.Drawing.Color.Black
        Me.SrLabel18.Location = New System.Drawing.Point(16, 216)
        Me.SrLabel18.Name = "SrLabel18"
        Me.SrLabel18.Size = New System.Drawing.Size(120, 16)
        Me.SrLabel18.TabIndex = 319
        Me.SrLabel18.Text = "Less: Loan Amount"
        Me.SrLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROILoanAmount
        '
        Me.txtROILoanAmount.AutoScroll = False
        Me.txtROILoanAmount.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROILoanAmount.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROILoanAmount.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROILoanAmount.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROILoanAmount.ForeColor = System.Drawing.Color.Black
        Me.txtROILoanAmount.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROILoanAmount.FormatString = "$#,##0;($#,##0)"
        Me.txtROILoanAmount.Location = New System.Drawing.Point(144, 216)
        Me.txtROILoanAmount.Name = "txtROILoanAmount"
        Me.txtROILoanAmount.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
        Me.txtROILoanAmount.Size = New System.Drawing.Size(104, 21)
        Me.txtROILoanAmount.TabIndex = 7
        Me.txtROILoanAmount.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROILoanAmount.Value = Nothing
        '
        'txtROIClosingCostPercent
        '
        Me.txtROIClosingCostPercent.AutoScroll = False
        Me.txtROIClosingCostPercent.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROIClosingCostPercent.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROIClosingCostPercent.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROIClosingCostPercent.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROIClosingCostPercent.FormatString = "#,##0.00"
        Me.txtROIClosingCostPercent.Location = New System.Drawing.Point(48, 152)
        Me.txtROIClosingCostPercent.Name = "txtROIClosingCostPercent"
        Me.txtROIClosingCostPercent.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
        Me.txtROIClosingCostPercent.Size = New System.Drawing.Size(28, 21)
        Me.txtROIClosingCostPercent.TabIndex = 4
        Me.txtROIClosingCostPercent.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROIClosingCostPercent.Value = Nothing
        '
        'SrLabel16
        '
        Me.SrLabel16.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel16.ForeColor = System.Drawing.Color.Black
        Me.SrLabel16.Location = New System.Drawing.Point(48, 120)
        Me.SrLabel16.Name = "SrLabel16"
        Me.SrLabel16.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel16.TabIndex = 316
        Me.SrLabel16.Text = "Purchase Price"
        Me.SrLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROIPurchasePrice
        '
        Me.txtROIPurchasePrice.AutoScroll = False
        Me.txtROIPurchasePrice.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROIPurchasePrice.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROIPurchasePrice.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROIPurchasePrice.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROIPurchasePrice.ForeColor = System.Drawing.Color.Black
        Me.txtROIPurchasePrice.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROIPurchasePrice.FormatString = "$#,##0;($#,##0)"
        Me.txtROIPurchasePrice.Location = New System.Drawing.Point(144, 120)
        Me.txtROIPurchasePrice.Name = "txtROIPurchasePrice"
        Me.txtROIPurchasePrice.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
        Me.txtROIPurchasePrice.Size = New System.Drawing.Size(104, 21)
        Me.txtROIPurchasePrice.TabIndex = 3
        Me.txtROIPurchasePrice.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROIPurchasePrice.Value = Nothing
        '
        'SrLabel17
        '
        Me.SrLabel17.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel17.ForeColor = System.Drawing.Color.Black
        Me.SrLabel17.Location = New System.Drawing.Point(80, 152)
        Me.SrLabel17.Name = "SrLabel17"
        Me.SrLabel17.Size = New System.Drawing.Size(32, 24)
        Me.SrLabel17.TabIndex = 318
        Me.SrLabel17.Text = "% of Price"
        Me.SrLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel12
        '
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(292, 96)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.Size = New System.Drawing.Size(168, 16)
        Me.SrLabel12.TabIndex = 315
        Me.SrLabel12.Text = "Return"
        Me.SrLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(52, 96)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(168, 16)
        Me.SrLabel13.TabIndex = 314
        Me.SrLabel13.Text = "Investments"
        Me.SrLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel24
        '
        Me.SrLabel24.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel24.ForeColor = System.Drawing.Color.Black
        Me.SrLabel24.Location = New System.Drawing.Point(408, 184)
        Me.SrLabel24.Name = "SrLabel24"
        Me.SrLabel24.Size = New System.Drawing.Size(37, 16)
        Me.SrLabel24.TabIndex = 325
        Me.SrLabel24.Text = "* 12 ="
        Me.SrLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SrLabel24.Visible = False
        '
        'SrLabel15
        '
        Me.SrLabel15.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel15.ForeColor = System.Drawing.Color.Black
        Me.SrLabel15.Location = New System.Drawing.Point(-2, 150)
        Me.SrLabel15.Name = "SrLabel15"
        Me.SrLabel15.Size = New System.Drawing.Size(48, 24)
        Me.SrLabel15.TabIndex = 317
        Me.SrLabel15.Text = "Closing Costs"
        Me.SrLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiGroupBox4
        '
        Me.UiGroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.UiGroupBox4.Controls.Add(Me.SrLabel2)
        Me.UiGroupBox4.Controls.Add(Me.txtAmortization)
        Me.UiGroupBox4.Controls.Add(Me.txtInterestRate)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel112)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel109)
        Me.UiGroupBox4.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox4.Location = New System.Drawing.Point(48, 64)
        Me.UiGroupBox4.Name = "UiGroupBox4"
        Me.UiGroupBox4.Size = New System.Drawing.Size(416, 32)
        Me.UiGroupBox4.TabIndex = 0
        Me.UiGroupBox4.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(400, 8)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(32, 21)
        Me.SrLabel2.TabIndex = 319
        Me.SrLabel2.Text = "%"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAmortization
        '
        Me.txtAmortization.AutoScroll = False
        Me.txtAmortization.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAmortization.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAmortization.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtAmortization.BackColor = System.Drawing.Color.White
        Me.txtAmortization.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtAmortization.FormatString = "#,##0"
        Me.txtAmortization.Location = New System.Drawing.Point(146, 8)
        Me.txtAmortization.Name = "txtAmortization"
        Me.txtAmortization.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
        Me.txtAmortization.Size = New System.Drawing.Size(72, 21)
        Me.txtAmortization.TabIndex = 1
        Me.txtAmortization.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtAmortization.Value = Nothing
        '
        'txtInterestRate
        '
        Me.txtInterestRate.AutoScroll = False
        Me.txtInterestRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtInterestRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtInterestRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtInterestRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtInterestRate.FormatString = "#,##0.00"
        Me.txtInterestRate.Location = New System.Drawing.Point(326, 8)
        Me.txtInterestRate.Name = "txtInterestRate"
        Me.txtInterestRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
        Me.txtInterestRate.Size = New System.Drawing.Size(72, 21)
        Me.txtInterestRate.TabIndex = 2
        Me.txtInterestRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtInterestRate.Value = Nothing
        '
        'SrLabel112
        '
        Me.SrLabel112.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel112.ForeColor = System.Drawing.Color.Black
        Me.SrLabel112.Location = New System.Drawing.Point(230, 8)
        Me.SrLabel112.Name = "SrLabel112"
        Me.SrLabel112.Size = New System.Drawing.Size(92, 24)
        Me.SrLabel112.TabIndex = 241
        Me.SrLabel112.Text = "Interest Rate"
        Me.SrLabel112.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel109
        '
        Me.SrLabel109.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel109.ForeColor = System.Drawing.Color.Black
        Me.SrLabel109.Location = New System.Drawing.Point(4, 8)
        Me.SrLabel109.Name = "SrLabel109"
        Me.SrLabel109.Size = New System.Drawing.Size(136, 24)
        Me.SrLabel109.TabIndex = 240
        Me.SrLabel109.Text = "Amortization (months)"
        Me.SrLabel109.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROITotalCost
        '
        Me.txtROITotalCost.AutoScroll = False
        Me.txtROITotalCost.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROITotalCost.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROITotalCost.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROITotalCost.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROITotalCost.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROITotalCost.ForeColor = System.Drawing.Color.Black
        Me.txtROITotalCost.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROITotalCost.FormatString = "$#,##0;($#,##0)"
        Me.txtROITotalCost.Location = New System.Drawing.Point(144, 184)
        Me.txtROITotalCost.Name = "txtROITotalCost"
        Me.txtROITotalCost.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
        Me.txtROITotalCost.ReadOnly = True
        Me.txtROITotalCost.Size = New System.Drawing.Size(104, 21)
        Me.txtROITotalCost.TabIndex = 6
        Me.txtROITotalCost.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROITotalCost.Value = Nothing
        '
        'txtROIMonthlyPI
        '
        Me.txtROIMonthlyPI.AutoScroll = False
        Me.txtROIMonthlyPI.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROIMonthlyPI.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROIMonthlyPI.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROIMonthlyPI.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtROIMonthlyPI.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROIMonthlyPI.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtROIMonthlyPI.FormatString = "#,##0.00"
        Me.txtROIMonthlyPI.Location = New System.Drawing.Point(384, 184)
        Me.txtROIMonthlyPI.Name = "txtROIMonthlyPI"
        Me.txtROIMonthlyPI.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
        Me.txtROIMonthlyPI.Size = New System.Drawing.Size(24, 21)
        Me.txtROIMonthlyPI.TabIndex = 10
        Me.txtROIMonthlyPI.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROIMonthlyPI.Value = Nothing
        Me.txtROIMonthlyPI.Visible = False
        '
        'txtROIAnnualPI
        '
        Me.txtROIAnnualPI.AutoScroll = False
        Me.txtROIAnnualPI.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROIAnnualPI.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROIAnnualPI.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROIAnnualPI.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROIAnnualPI.ForeColor = System.Drawing.Color.Black
        Me.txtROIAnnualPI.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROIAnnualPI.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtROIAnnualPI.Location = New System.Drawing.Point(384, 152)
        Me.txtROIAnnualPI.Name = "txtROIAnnualPI"
        Me.txtROIAnnualPI.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
        Me.txtROIAnnualPI.Size = New System.Drawing.Size(104, 21)
        Me.txtROIAnnualPI.TabIndex = 11
        Me.txtROIAnnualPI.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROIAnnualPI.Value = Nothing
        '
        'SrLabel38
        '
        Me.SrLabel38.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel38.ForeColor = System.Drawing.Color.Black
        Me.SrLabel38.Location = New System.Drawing.Point(48, 184)
        Me.SrLabel38.Name = "SrLabel38"
        Me.SrLabel38.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel38.TabIndex = 337
        Me.SrLabel38.Text = "Total Cost"
        Me.SrLabel38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel37
        '
        Me.SrLabel37.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel37.ForeColor = System.Drawing.Color.Black
        Me.SrLabel37.Location = New System.Drawing.Point(112, 152)
        Me.SrLabel37.Name = "SrLabel37"
        Me.SrLabel37.Size = New System.Drawing.Size(26, 24)
        Me.SrLabel37.TabIndex = 336
        Me.SrLabel37.Text = "OR"
        Me.SrLabel37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiGroupBox10
        '
        Me.UiGroupBox10.BackColor = System.Drawing.Color.Pink
        Me.UiGroupBox10.Controls.Add(Me.SrLabel25)
        Me.UiGroupBox10.Controls.Add(Me.txtROINetCashReturnYear1)
        Me.UiGroupBox10.Controls.Add(Me.SrLabel19)
        Me.UiGroupBox10.Controls.Add(Me.txtROITotalCashInvestment1)
        Me.UiGroupBox10.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox10.Location = New System.Drawing.Point(8, 248)
        Me.UiGroupBox10.Name = "UiGroupBox10"
        Me.UiGroupBox10.Size = New System.Drawing.Size(496, 28)
        Me.UiGroupBox10.TabIndex = 391
        Me.UiGroupBox10.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel25
        '
        Me.SrLabel25.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel25.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel25.ForeColor = System.Drawing.Color.Black
        Me.SrLabel25.Location = New System.Drawing.Point(256, 4)
        Me.SrLabel25.Name = "SrLabel25"
        Me.SrLabel25.Size = New System.Drawing.Size(112, 24)
        Me.SrLabel25.TabIndex = 242
        Me.SrLabel25.Text = "Net Cash Return 1st Year"
        Me.SrLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROINetCashReturnYear1
        '
        Me.txtROINetCashReturnYear1.AutoScroll = False
        Me.txtROINetCashReturnYear1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROINetCashReturnYear1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROINetCashReturnYear1.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROINetCashReturnYear1.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROINetCashReturnYear1.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROINetCashReturnYear1.ForeColor = System.Drawing.Color.Black
        Me.txtROINetCashReturnYear1.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROINetCashReturnYear1.FormatString = "$#,##0;($#,##0)"
        Me.txtROINetCashReturnYear1.Location = New System.Drawing.Point(372, 4)
        Me.txtROINetCashReturnYear1.Name = "txtROINetCashReturnYear1"
        Me.txtROINetCashReturnYear1.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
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
        Me.txtROITotalCashInvestment1.AutoScroll = False
        Me.txtROITotalCashInvestment1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROITotalCashInvestment1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROITotalCashInvestment1.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROITotalCashInvestment1.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROITotalCashInvestment1.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROITotalCashInvestment1.ForeColor = System.Drawing.Color.Black
        Me.txtROITotalCashInvestment1.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROITotalCashInvestment1.FormatString = "$#,##0;($#,##0)"
        Me.txtROITotalCashInvestment1.Location = New System.Drawing.Point(136, 4)
        Me.txtROITotalCashInvestment1.Name = "txtROITotalCashInvestment1"
        Me.txtROITotalCashInvestment1.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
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
        Me.UiGroupBox9.Location = New System.Drawing.Point(8, 312)
        Me.UiGroupBox9.Name = "UiGroupBox9"
        Me.UiGroupBox9.Size = New System.Drawing.Size(496, 28)
        Me.UiGroupBox9.TabIndex = 390
        Me.UiGroupBox9.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel29
        '
        Me.SrLabel29.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel29.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel29.ForeColor = System.Drawing.Color.Black
        Me.SrLabel29.Location = New System.Drawing.Point(266, 4)
        Me.SrLabel29.Name = "SrLabel29"
        Me.SrLabel29.Size = New System.Drawing.Size(104, 24)
        Me.SrLabel29.TabIndex = 248
        Me.SrLabel29.Text = "Total Return 1st Year"
        Me.SrLabel29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROITotalCashReturnYear1
        '
        Me.txtROITotalCashReturnYear1.AutoScroll = False
        Me.txtROITotalCashReturnYear1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROITotalCashReturnYear1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROITotalCashReturnYear1.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROITotalCashReturnYear1.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROITotalCashReturnYear1.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROITotalCashReturnYear1.ForeColor = System.Drawing.Color.Black
        Me.txtROITotalCashReturnYear1.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROITotalCashReturnYear1.FormatString = "$#,##0;($#,##0)"
        Me.txtROITotalCashReturnYear1.Location = New System.Drawing.Point(374, 4)
        Me.txtROITotalCashReturnYear1.Name = "txtROITotalCashReturnYear1"
        Me.txtROITotalCashReturnYear1.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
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
        Me.txtROITotalCashInvestment2.AutoScroll = False
        Me.txtROITotalCashInvestment2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROITotalCashInvestment2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROITotalCashInvestment2.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROITotalCashInvestment2.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROITotalCashInvestment2.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROITotalCashInvestment2.ForeColor = System.Drawing.Color.Black
        Me.txtROITotalCashInvestment2.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtROITotalCashInvestment2.FormatString = "$#,##0;($#,##0)"
        Me.txtROITotalCashInvestment2.Location = New System.Drawing.Point(137, 4)
        Me.txtROITotalCashInvestment2.Name = "txtROITotalCashInvestment2"
        Me.txtROITotalCashInvestment2.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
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
        Me.UiGroupBox8.Location = New System.Drawing.Point(40, 352)
        Me.UiGroupBox8.Name = "UiGroupBox8"
        Me.UiGroupBox8.Size = New System.Drawing.Size(208, 52)
        Me.UiGroupBox8.TabIndex = 389
        Me.UiGroupBox8.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel33
        '
        Me.SrLabel33.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel33.ForeColor = System.Drawing.Color.Black
        Me.SrLabel33.Location = New System.Drawing.Point(134, 28)
        Me.SrLabel33.Name = "SrLabel33"
        Me.SrLabel33.Size = New System.Drawing.Size(16, 20)
        Me.SrLabel33.TabIndex = 263
        Me.SrLabel33.Text = "%"
        Me.SrLabel33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCashOnCash
        '
        Me.txtCashOnCash.AutoScroll = False
        Me.txtCashOnCash.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCashOnCash.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCashOnCash.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCashOnCash.BackColor = System.Drawing.Color.Gainsboro
        Me.txtCashOnCash.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtCashOnCash.FormatString = "#,##0.00"
        Me.txtCashOnCash.Location = New System.Drawing.Point(66, 28)
        Me.txtCashOnCash.Name = "txtCashOnCash"
        Me.txtCashOnCash.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
        Me.txtCashOnCash.ReadOnly = True
        Me.txtCashOnCash.Size = New System.Drawing.Size(64, 21)
        Me.txtCashOnCash.TabIndex = 261
        Me.txtCashOnCash.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtCashOnCash.Value = Nothing
        '
        'SrLabel20
        '
        Me.SrLabel20.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.UiGroupBox11.Location = New System.Drawing.Point(264, 352)
        Me.UiGroupBox11.Name = "UiGroupBox11"
        Me.UiGroupBox11.Size = New System.Drawing.Size(208, 52)
        Me.UiGroupBox11.TabIndex = 392
        Me.UiGroupBox11.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel36
        '
        Me.SrLabel36.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel36.ForeColor = System.Drawing.Color.Black
        Me.SrLabel36.Location = New System.Drawing.Point(134, 28)
        Me.SrLabel36.Name = "SrLabel36"
        Me.SrLabel36.Size = New System.Drawing.Size(16, 20)
        Me.SrLabel36.TabIndex = 264
        Me.SrLabel36.Text = "%"
        Me.SrLabel36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROI
        '
        Me.txtROI.AutoScroll = False
        Me.txtROI.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtROI.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtROI.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtROI.BackColor = System.Drawing.Color.Gainsboro
        Me.txtROI.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtROI.FormatString = "#,##0.00"
        Me.txtROI.Location = New System.Drawing.Point(70, 28)
        Me.txtROI.Name = "txtROI"
        Me.txtROI.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullIfMaxOrMinLimitsAreReached
        Me.txtROI.ReadOnly = True
        Me.txtROI.Size = New System.Drawing.Size(64, 21)
        Me.txtROI.TabIndex = 262
        Me.txtROI.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtROI.Value = Nothing
        '
        'SrLabel21
        '
        Me.SrLabel21.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel21.ForeColor = System.Drawing.Color.Black
        Me.SrLabel21.Location = New System.Drawing.Point(88, 4)
        Me.SrLabel21.Name = "SrLabel21"
        Me.SrLabel21.Size = New System.Drawing.Size(32, 24)
        Me.SrLabel21.TabIndex = 263
        Me.SrLabel21.Text = "ROI"
        Me.SrLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.Color.White
        Me.cmdClear.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClear.Location = New System.Drawing.Point(136, 8)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(240, 24)
        Me.cmdClear.TabIndex = 394
        Me.cmdClear.Text = "Clear Calculations"
        '
        'chkPropertyFinancialMarkToSave
        '
        Me.chkPropertyFinancialMarkToSave.BackColor = System.Drawing.Color.Transparent
        Me.chkPropertyFinancialMarkToSave.ForeColor = System.Drawing.Color.Black
        Me.chkPropertyFinancialMarkToSave.Location = New System.Drawing.Point(32, 40)
        Me.chkPropertyFinancialMarkToSave.Name = "chkPropertyFinancialMarkToSave"
        Me.chkPropertyFinancialMarkToSave.Size = New System.Drawing.Size(80, 16)
        Me.chkPropertyFinancialMarkToSave.TabIndex = 393
        Me.chkPropertyFinancialMarkToSave.Text = "Mark To Save"
        Me.chkPropertyFinancialMarkToSave.Visible = False
        '
        'CashOnCashCalculatorView
        '
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.chkPropertyFinancialMarkToSave)
        Me.Controls.Add(Me.UiGroupBox10)
        Me.Controls.Add(Me.UiGroupBox9)
        Me.Controls.Add(Me.UiGroupBox8)
        Me.Controls.Add(Me.UiGroupBox11)
        Me.Controls.Add(Me.txtROITotalCost)
        Me.Controls.Add(Me.txtROIMonthlyPI)
        Me.Controls.Add(Me.txtROIAnnualPI)
        Me.Controls.Add(Me.SrLabel38)
        Me.Controls.Add(Me.SrLabel37)
        Me.Controls.Add(Me.UiGroupBox4)
        Me.Controls.Add(Me.SrLabel1)
        Me.Controls.Add(Me.txtROIPrincipalReduction)
        Me.Controls.Add(Me.txtROIClosingCostDollars)
        Me.Controls.Add(Me.SrLabel28)
        Me.Controls.Add(Me.SrLabel26)
        Me.Controls.Add(Me.SrLabel23)
        Me.Controls.Add(Me.SrLabel22)
        Me.Controls.Add(Me.txtROINOI)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SrLabel18)
        Me.Controls.Add(Me.txtROILoanAmount)
        Me.Controls.Add(Me.txtROIClosingCostPercent)
        Me.Controls.Add(Me.SrLabel16)
        Me.Controls.Add(Me.txtROIPurchasePrice)
        Me.Controls.Add(Me.SrLabel17)
        Me.Controls.Add(Me.SrLabel12)
        Me.Controls.Add(Me.SrLabel13)
        Me.Controls.Add(Me.SrLabel24)
        Me.Controls.Add(Me.SrLabel15)
        Me.Name = "CashOnCashCalculatorView"
        Me.Size = New System.Drawing.Size(512, 416)
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox4.ResumeLayout(False)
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
