<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPBuyerInvestorResIncomeExpenseForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents txtAvailablePI As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents txtRatio As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox4 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtTotalMonthlyPayment As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtOtherPayments As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtCreditPayment As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtCarPayment As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents txtYearIncome As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents txtMonthIncome As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel8 As SRCustomControls.SRLabel
    Public WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents SrLabel112 As SRCustomControls.SRLabel
    Public WithEvents SrLabel109 As SRCustomControls.SRLabel
    Public WithEvents SrLabel110 As SRCustomControls.SRLabel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdSave = New SRCustomControls.SRButton
        Me.cmdExit = New SRCustomControls.SRButton
        Me.txtAvailablePI = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.txtRatio = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.UiGroupBox4 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.SrLabel112 = New SRCustomControls.SRLabel
        Me.SrLabel109 = New SRCustomControls.SRLabel
        Me.SrLabel110 = New SRCustomControls.SRLabel
        Me.txtTotalMonthlyPayment = New SRCustomControls.SRTextBoxCurrency
        Me.txtOtherPayments = New SRCustomControls.SRTextBoxCurrency
        Me.txtCreditPayment = New SRCustomControls.SRTextBoxCurrency
        Me.txtCarPayment = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.txtYearIncome = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtMonthIncome = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel8 = New SRCustomControls.SRLabel
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.BackPanel.Controls.Add(Me.cmdSave)
        Me.BackPanel.Controls.Add(Me.cmdExit)
        Me.BackPanel.Controls.Add(Me.txtAvailablePI)
        Me.BackPanel.Controls.Add(Me.SrLabel4)
        Me.BackPanel.Controls.Add(Me.SrLabel6)
        Me.BackPanel.Controls.Add(Me.txtRatio)
        Me.BackPanel.Controls.Add(Me.SrLabel3)
        Me.BackPanel.Controls.Add(Me.UiGroupBox4)
        Me.BackPanel.Controls.Add(Me.SrLabel2)
        Me.BackPanel.Controls.Add(Me.txtYearIncome)
        Me.BackPanel.Controls.Add(Me.SrLabel1)
        Me.BackPanel.Controls.Add(Me.txtMonthIncome)
        Me.BackPanel.Controls.Add(Me.SrLabel8)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(328, 316)
        Me.BackPanel.TabIndex = 255
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(88, 273)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 24)
        Me.cmdSave.TabIndex = 260
        Me.cmdSave.Text = "Save"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(168, 273)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(72, 24)
        Me.cmdExit.TabIndex = 266
        Me.cmdExit.Text = "Close"
        '
        'txtAvailablePI
        '
        Me.txtAvailablePI.AutoScroll = False
        Me.txtAvailablePI.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAvailablePI.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAvailablePI.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtAvailablePI.BackColor = System.Drawing.Color.Gainsboro
        Me.txtAvailablePI.DecimalDigits = 2
        Me.txtAvailablePI.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtAvailablePI.ForeColor = System.Drawing.Color.Black
        Me.txtAvailablePI.FormatString = "$#,##0;($#,##0)"
        Me.txtAvailablePI.Location = New System.Drawing.Point(216, 207)
        Me.txtAvailablePI.Name = "txtAvailablePI"
        Me.txtAvailablePI.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroValue
        Me.txtAvailablePI.ReadOnly = True
        Me.txtAvailablePI.Size = New System.Drawing.Size(96, 20)
        Me.txtAvailablePI.TabIndex = 267
        Me.txtAvailablePI.TabStop = False
        Me.txtAvailablePI.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtAvailablePI.Value = Nothing
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(32, 241)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(264, 16)
        Me.SrLabel4.TabIndex = 261
        Me.SrLabel4.Text = "* Excludes Real Estate Taxes and Insurance"
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(313, 179)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(15, 16)
        Me.SrLabel6.TabIndex = 259
        Me.SrLabel6.Text = "%"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRatio
        '
        Me.txtRatio.AutoScroll = False
        Me.txtRatio.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtRatio.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtRatio.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtRatio.BackColor = System.Drawing.Color.White
        Me.txtRatio.DecimalDigits = 2
        Me.txtRatio.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtRatio.FormatString = "#,##0.00"
        Me.txtRatio.Location = New System.Drawing.Point(216, 177)
        Me.txtRatio.Name = "txtRatio"
        Me.txtRatio.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroValue
        Me.txtRatio.Size = New System.Drawing.Size(96, 20)
        Me.txtRatio.TabIndex = 265
        Me.txtRatio.Text = "45.00"
        Me.txtRatio.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtRatio.Value = New Decimal(New Integer() {4500, 0, 0, 131072})
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(40, 177)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(160, 16)
        Me.SrLabel3.TabIndex = 256
        Me.SrLabel3.Text = "Debt to Earnings Ratio"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiGroupBox4
        '
        Me.UiGroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.UiGroupBox4.Controls.Add(Me.SrLabel5)
        Me.UiGroupBox4.Controls.Add(Me.Label1)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel112)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel109)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel110)
        Me.UiGroupBox4.Controls.Add(Me.txtTotalMonthlyPayment)
        Me.UiGroupBox4.Controls.Add(Me.txtOtherPayments)
        Me.UiGroupBox4.Controls.Add(Me.txtCreditPayment)
        Me.UiGroupBox4.Controls.Add(Me.txtCarPayment)
        Me.UiGroupBox4.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox4.Location = New System.Drawing.Point(8, 67)
        Me.UiGroupBox4.Name = "UiGroupBox4"
        Me.UiGroupBox4.Size = New System.Drawing.Size(312, 104)
        Me.UiGroupBox4.TabIndex = 264
        Me.UiGroupBox4.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(16, 80)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(176, 21)
        Me.SrLabel5.TabIndex = 252
        Me.SrLabel5.Text = "Total Monthly Payments"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(192, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 16)
        Me.Label1.TabIndex = 251
        Me.Label1.Text = "*"
        '
        'SrLabel112
        '
        Me.SrLabel112.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel112.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel112.ForeColor = System.Drawing.Color.Black
        Me.SrLabel112.Location = New System.Drawing.Point(16, 32)
        Me.SrLabel112.Name = "SrLabel112"
        Me.SrLabel112.Size = New System.Drawing.Size(176, 20)
        Me.SrLabel112.TabIndex = 249
        Me.SrLabel112.Text = "Monthly Credit Card Payment"
        Me.SrLabel112.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel109
        '
        Me.SrLabel109.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel109.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel109.ForeColor = System.Drawing.Color.Black
        Me.SrLabel109.Location = New System.Drawing.Point(40, 56)
        Me.SrLabel109.Name = "SrLabel109"
        Me.SrLabel109.Size = New System.Drawing.Size(152, 21)
        Me.SrLabel109.TabIndex = 250
        Me.SrLabel109.Text = "Other Monthly Payments"
        Me.SrLabel109.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel110
        '
        Me.SrLabel110.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel110.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel110.ForeColor = System.Drawing.Color.Black
        Me.SrLabel110.Location = New System.Drawing.Point(40, 8)
        Me.SrLabel110.Name = "SrLabel110"
        Me.SrLabel110.Size = New System.Drawing.Size(152, 20)
        Me.SrLabel110.TabIndex = 248
        Me.SrLabel110.Text = "Monthly Car Payment"
        Me.SrLabel110.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalMonthlyPayment
        '
        Me.txtTotalMonthlyPayment.AutoScroll = False
        Me.txtTotalMonthlyPayment.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalMonthlyPayment.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalMonthlyPayment.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalMonthlyPayment.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTotalMonthlyPayment.DecimalDigits = 2
        Me.txtTotalMonthlyPayment.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtTotalMonthlyPayment.ForeColor = System.Drawing.Color.Black
        Me.txtTotalMonthlyPayment.FormatString = "$#,##0;($#,##0)"
        Me.txtTotalMonthlyPayment.Location = New System.Drawing.Point(208, 78)
        Me.txtTotalMonthlyPayment.Name = "txtTotalMonthlyPayment"
        Me.txtTotalMonthlyPayment.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroValue
        Me.txtTotalMonthlyPayment.ReadOnly = True
        Me.txtTotalMonthlyPayment.Size = New System.Drawing.Size(96, 20)
        Me.txtTotalMonthlyPayment.TabIndex = 247
        Me.txtTotalMonthlyPayment.TabStop = False
        Me.txtTotalMonthlyPayment.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTotalMonthlyPayment.Value = Nothing
        '
        'txtOtherPayments
        '
        Me.txtOtherPayments.AutoScroll = False
        Me.txtOtherPayments.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtOtherPayments.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtOtherPayments.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtOtherPayments.BackColor = System.Drawing.Color.White
        Me.txtOtherPayments.DecimalDigits = 2
        Me.txtOtherPayments.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtOtherPayments.ForeColor = System.Drawing.Color.Black
        Me.txtOtherPayments.FormatString = "$#,##0;($#,##0)"
        Me.txtOtherPayments.Location = New System.Drawing.Point(208, 54)
        Me.txtOtherPayments.Name = "txtOtherPayments"
        Me.txtOtherPayments.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroValue
        Me.txtOtherPayments.Size = New System.Drawing.Size(96, 20)
        Me.txtOtherPayments.TabIndex = 6
        Me.txtOtherPayments.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtOtherPayments.Value = Nothing
        '
        'txtCreditPayment
        '
        Me.txtCreditPayment.AutoScroll = False
        Me.txtCreditPayment.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCreditPayment.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCreditPayment.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCreditPayment.BackColor = System.Drawing.Color.White
        Me.txtCreditPayment.DecimalDigits = 2
        Me.txtCreditPayment.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtCreditPayment.ForeColor = System.Drawing.Color.Black
        Me.txtCreditPayment.FormatString = "$#,##0;($#,##0)"
        Me.txtCreditPayment.Location = New System.Drawing.Point(208, 30)
        Me.txtCreditPayment.Name = "txtCreditPayment"
        Me.txtCreditPayment.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroValue
        Me.txtCreditPayment.Size = New System.Drawing.Size(96, 20)
        Me.txtCreditPayment.TabIndex = 5
        Me.txtCreditPayment.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtCreditPayment.Value = Nothing
        '
        'txtCarPayment
        '
        Me.txtCarPayment.AutoScroll = False
        Me.txtCarPayment.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCarPayment.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCarPayment.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCarPayment.BackColor = System.Drawing.Color.White
        Me.txtCarPayment.DecimalDigits = 2
        Me.txtCarPayment.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtCarPayment.ForeColor = System.Drawing.Color.Black
        Me.txtCarPayment.FormatString = "$#,##0;($#,##0)"
        Me.txtCarPayment.Location = New System.Drawing.Point(208, 6)
        Me.txtCarPayment.Name = "txtCarPayment"
        Me.txtCarPayment.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroValue
        Me.txtCarPayment.Size = New System.Drawing.Size(96, 20)
        Me.txtCarPayment.TabIndex = 4
        Me.txtCarPayment.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtCarPayment.Value = Nothing
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(8, 43)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(192, 23)
        Me.SrLabel2.TabIndex = 255
        Me.SrLabel2.Text = "Annual Income"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtYearIncome
        '
        Me.txtYearIncome.AutoScroll = False
        Me.txtYearIncome.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtYearIncome.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtYearIncome.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtYearIncome.BackColor = System.Drawing.Color.White
        Me.txtYearIncome.DecimalDigits = 2
        Me.txtYearIncome.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtYearIncome.ForeColor = System.Drawing.Color.Black
        Me.txtYearIncome.FormatString = "$#,##0;($#,##0)"
        Me.txtYearIncome.Location = New System.Drawing.Point(216, 43)
        Me.txtYearIncome.Name = "txtYearIncome"
        Me.txtYearIncome.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroValue
        Me.txtYearIncome.Size = New System.Drawing.Size(96, 20)
        Me.txtYearIncome.TabIndex = 263
        Me.txtYearIncome.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtYearIncome.Value = Nothing
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(8, 19)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(192, 23)
        Me.SrLabel1.TabIndex = 258
        Me.SrLabel1.Text = "Monthly Income"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMonthIncome
        '
        Me.txtMonthIncome.AutoScroll = False
        Me.txtMonthIncome.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMonthIncome.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMonthIncome.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtMonthIncome.BackColor = System.Drawing.Color.White
        Me.txtMonthIncome.DecimalDigits = 2
        Me.txtMonthIncome.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtMonthIncome.ForeColor = System.Drawing.Color.Black
        Me.txtMonthIncome.FormatString = "$#,##0;($#,##0)"
        Me.txtMonthIncome.Location = New System.Drawing.Point(216, 19)
        Me.txtMonthIncome.Name = "txtMonthIncome"
        Me.txtMonthIncome.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroValue
        Me.txtMonthIncome.Size = New System.Drawing.Size(96, 20)
        Me.txtMonthIncome.TabIndex = 262
        Me.txtMonthIncome.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtMonthIncome.Value = Nothing
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(0, 209)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(208, 16)
        Me.SrLabel8.TabIndex = 257
        Me.SrLabel8.Text = "Available for Principal and Interest"
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CPBuyerInvestorResIncomeExpenseForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(328, 316)
        Me.Controls.Add(Me.BackPanel)
        Me.MaximizeBox = False
        Me.Name = "CPBuyerInvestorResIncomeExpenseForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Income & Expense"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
