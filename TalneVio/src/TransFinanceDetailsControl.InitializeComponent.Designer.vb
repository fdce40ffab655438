Partial Class TransFinanceDetailsControl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox()
        Me.tabQuotes = New Janus.Windows.UI.Tab.UITab()
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
        Me.txtPrePaymentLockout = New SRCustomControls.SRTextBoxDecimal()
        Me.txtDateRequested = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.SrLabel1 = New SRCustomControls.SRLabel()
        Me.txtLoanToValue = New SRCustomControls.SRTextBoxDecimal()
        Me.BtnDetails = New SRCustomControls.SRButton()
        Me.txtIndexUC_FK = New System.Windows.Forms.TextBox()
        Me.txtFloorRate = New SRCustomControls.SRTextBoxDecimal()
        Me.txtCapRate = New SRCustomControls.SRTextBoxDecimal()
        Me.InterestAsOfDate = New System.Windows.Forms.TextBox()
        Me.txtBankFeePercent = New SRCustomControls.SRTextBoxDecimal()
        Me.txtBankFee = New SRCustomControls.SRTextBoxCurrency()
        Me.txtSpreadRate = New SRCustomControls.SRTextBoxDecimal()
        Me.txtIndexRate = New SRCustomControls.SRTextBoxDecimal()
        Me.txtRate = New SRCustomControls.SRTextBoxDecimal()
        Me.txtLoanRequested = New SRCustomControls.SRTextBoxCurrency()
        Me.txtQuoteReceived = New SRCustomControls.SRTextBoxCurrency()
        Me.SrLabel26 = New SRCustomControls.SRLabel()
        Me.SrLabel54 = New SRCustomControls.SRLabel()
        Me.SrLabel27 = New SRCustomControls.SRLabel()
        Me.SrLabel47 = New SRCustomControls.SRLabel()
        Me.txtDateReceived = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.SrLabel21 = New SRCustomControls.SRLabel()
        Me.SrLabel7 = New SRCustomControls.SRLabel()
        Me.SrLabel20 = New SRCustomControls.SRLabel()
        Me.SrLabel19 = New SRCustomControls.SRLabel()
        Me.SrLabel18 = New SRCustomControls.SRLabel()
        Me.SrLabel17 = New SRCustomControls.SRLabel()
        Me.SrLabel16 = New SRCustomControls.SRLabel()
        Me.SrLabel15 = New SRCustomControls.SRLabel()
        Me.SrLabel14 = New SRCustomControls.SRLabel()
        Me.optIndexed = New SRCustomControls.SRRadioButton()
        Me.optFixed = New SRCustomControls.SRRadioButton()
        Me.cmbOptions = New SRCustomControls.SRUIComboBox()
        Me.cmbAmortization = New SRCustomControls.SRUIComboBox()
        Me.SrLabel13 = New SRCustomControls.SRLabel()
        Me.cmbQuoteStatus = New SRCustomControls.SRUIComboBox()
        Me.cmbPrePaymentPenalty = New SRCustomControls.SRUIComboBox()
        Me.cmbTerm = New SRCustomControls.SRUIComboBox()
        Me.SrLabel12 = New SRCustomControls.SRLabel()
        Me.SrLabel11 = New SRCustomControls.SRLabel()
        Me.SrLabel10 = New SRCustomControls.SRLabel()
        Me.SrLabel9 = New SRCustomControls.SRLabel()
        Me.SrLabel8 = New SRCustomControls.SRLabel()
        Me.SrLabel4 = New SRCustomControls.SRLabel()
        Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage()
        Me.gexQuoteHistory = New Janus.Windows.GridEX.GridEX()
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage()
        Me.fvCustomAttributes = New FieldValueContainerControl()
        Me.UiTabPage4 = New Janus.Windows.UI.Tab.UITabPage()
        Me.cmdQuoteNoteSave = New SRCustomControls.SRButton()
        Me.cmdQuoteNoteNew = New SRCustomControls.SRButton()
        Me.cmdQuoteNoteDelete = New SRCustomControls.SRButton()
        Me.GridEXTransNotes = New Janus.Windows.GridEX.GridEX()
        Me.txtNotes = New SRCustomControls.SRTextBox()
        Me.UiTabPage5 = New Janus.Windows.UI.Tab.UITabPage()
        Me.DocQuotesControl = New DocumentControl()
        Me.UiTabPage6 = New Janus.Windows.UI.Tab.UITabPage()
        Me.UiTabPage7 = New Janus.Windows.UI.Tab.UITabPage()
        Me.GexBankContacts = New Janus.Windows.GridEX.GridEX()
        Me.cmdBank1 = New SRCustomControls.SRButton()
        Me.SrLabel49 = New SRCustomControls.SRLabel()
        Me.UiTabPage15 = New Janus.Windows.UI.Tab.UITabPage()
        Me.CommishControl = New CommissionControl()
        Me.grpLenderInfo = New Janus.Windows.EditControls.UIGroupBox()
        Me.cmdBanker = New SRCustomControls.SRButton()
        Me.cmdBroker = New SRCustomControls.SRButton()
        Me.cmdCoBroker = New SRCustomControls.SRButton()
        Me.cmdEmailBorrower = New SRCustomControls.SRButton()
        Me.cmdFaxBorrower = New SRCustomControls.SRButton()
        Me.cmbBorrower = New SRCustomControls.SRUIComboBox()
        Me.cmdBorrower = New SRCustomControls.SRButton()
        Me.cmdEmailCoBroker = New SRCustomControls.SRButton()
        Me.cmdFaxCoBroker = New SRCustomControls.SRButton()
        Me.lblCoBroker = New System.Windows.Forms.Label()
        Me.cmbCoBroker = New SRCustomControls.SRUIComboBox()
        Me.cmdEmailBroker = New SRCustomControls.SRButton()
        Me.cmdFaxBroker = New SRCustomControls.SRButton()
        Me.cmbBroker = New SRCustomControls.SRUIComboBox()
        Me.lblBroker = New SRCustomControls.SRLabel()
        Me.cmdEmailBank = New SRCustomControls.SRButton()
        Me.cmdFaxBank = New SRCustomControls.SRButton()
        Me.cmdEmailBanker = New SRCustomControls.SRButton()
        Me.cmdFaxBanker = New SRCustomControls.SRButton()
        Me.cmbBanker = New SRCustomControls.SRUIComboBox()
        Me.lblBank = New System.Windows.Forms.Label()
        Me.cmdBank = New SRCustomControls.SRButton()
        Me.cmdNewBank = New SRCustomControls.SRButton()
        Me.cmdFindBank = New SRCustomControls.SRButton()
        Me.lblBanker = New SRCustomControls.SRLabel()
        Me.cmbBank = New SRCustomControls.SRUIComboBox()
        Me.lblBorrower = New SRCustomControls.SRLabel()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.tabQuotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabQuotes.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        Me.UiTabPage3.SuspendLayout()
        CType(Me.gexQuoteHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage2.SuspendLayout()
        Me.UiTabPage4.SuspendLayout()
        CType(Me.GridEXTransNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage5.SuspendLayout()
        Me.UiTabPage7.SuspendLayout()
        CType(Me.GexBankContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage15.SuspendLayout()
        CType(Me.grpLenderInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLenderInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Control
        Me.BackPanel.Controls.Add(Me.tabQuotes)
        Me.BackPanel.Controls.Add(Me.grpLenderInfo)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(568, 550)
        Me.BackPanel.TabIndex = 505
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'tabQuotes
        '
        Me.tabQuotes.BackColor = System.Drawing.Color.Transparent
        Me.tabQuotes.Controls.Add(Me.UiTabPage1)
        Me.tabQuotes.Controls.Add(Me.UiTabPage3)
        Me.tabQuotes.Controls.Add(Me.UiTabPage2)
        Me.tabQuotes.Controls.Add(Me.UiTabPage4)
        Me.tabQuotes.Controls.Add(Me.UiTabPage5)
        Me.tabQuotes.Controls.Add(Me.UiTabPage6)
        Me.tabQuotes.Controls.Add(Me.UiTabPage7)
        Me.tabQuotes.Controls.Add(Me.UiTabPage15)
        Me.tabQuotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabQuotes.Location = New System.Drawing.Point(3, 90)
        Me.tabQuotes.Name = "tabQuotes"
        Me.tabQuotes.Size = New System.Drawing.Size(560, 214)
        Me.tabQuotes.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabQuotes.TabIndex = 462
        Me.tabQuotes.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1, Me.UiTabPage3, Me.UiTabPage2, Me.UiTabPage4, Me.UiTabPage5, Me.UiTabPage6, Me.UiTabPage7, Me.UiTabPage15})
        Me.tabQuotes.TabStripFormatStyle.BackColor = System.Drawing.Color.Transparent
        Me.tabQuotes.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.OneNote2003
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.txtPrePaymentLockout)
        Me.UiTabPage1.Controls.Add(Me.txtDateRequested)
        Me.UiTabPage1.Controls.Add(Me.SrLabel1)
        Me.UiTabPage1.Controls.Add(Me.txtLoanToValue)
        Me.UiTabPage1.Controls.Add(Me.BtnDetails)
        Me.UiTabPage1.Controls.Add(Me.txtIndexUC_FK)
        Me.UiTabPage1.Controls.Add(Me.txtFloorRate)
        Me.UiTabPage1.Controls.Add(Me.txtCapRate)
        Me.UiTabPage1.Controls.Add(Me.InterestAsOfDate)
        Me.UiTabPage1.Controls.Add(Me.txtBankFeePercent)
        Me.UiTabPage1.Controls.Add(Me.txtBankFee)
        Me.UiTabPage1.Controls.Add(Me.txtSpreadRate)
        Me.UiTabPage1.Controls.Add(Me.txtIndexRate)
        Me.UiTabPage1.Controls.Add(Me.txtRate)
        Me.UiTabPage1.Controls.Add(Me.txtLoanRequested)
        Me.UiTabPage1.Controls.Add(Me.txtQuoteReceived)
        Me.UiTabPage1.Controls.Add(Me.SrLabel26)
        Me.UiTabPage1.Controls.Add(Me.SrLabel54)
        Me.UiTabPage1.Controls.Add(Me.SrLabel27)
        Me.UiTabPage1.Controls.Add(Me.SrLabel47)
        Me.UiTabPage1.Controls.Add(Me.txtDateReceived)
        Me.UiTabPage1.Controls.Add(Me.SrLabel21)
        Me.UiTabPage1.Controls.Add(Me.SrLabel7)
        Me.UiTabPage1.Controls.Add(Me.SrLabel20)
        Me.UiTabPage1.Controls.Add(Me.SrLabel19)
        Me.UiTabPage1.Controls.Add(Me.SrLabel18)
        Me.UiTabPage1.Controls.Add(Me.SrLabel17)
        Me.UiTabPage1.Controls.Add(Me.SrLabel16)
        Me.UiTabPage1.Controls.Add(Me.SrLabel15)
        Me.UiTabPage1.Controls.Add(Me.SrLabel14)
        Me.UiTabPage1.Controls.Add(Me.optIndexed)
        Me.UiTabPage1.Controls.Add(Me.optFixed)
        Me.UiTabPage1.Controls.Add(Me.cmbOptions)
        Me.UiTabPage1.Controls.Add(Me.cmbAmortization)
        Me.UiTabPage1.Controls.Add(Me.SrLabel13)
        Me.UiTabPage1.Controls.Add(Me.cmbQuoteStatus)
        Me.UiTabPage1.Controls.Add(Me.cmbPrePaymentPenalty)
        Me.UiTabPage1.Controls.Add(Me.cmbTerm)
        Me.UiTabPage1.Controls.Add(Me.SrLabel12)
        Me.UiTabPage1.Controls.Add(Me.SrLabel11)
        Me.UiTabPage1.Controls.Add(Me.SrLabel10)
        Me.UiTabPage1.Controls.Add(Me.SrLabel9)
        Me.UiTabPage1.Controls.Add(Me.SrLabel8)
        Me.UiTabPage1.Controls.Add(Me.SrLabel4)
        Me.UiTabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 19)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Size = New System.Drawing.Size(558, 194)
        Me.UiTabPage1.TabIndex = 0
        Me.UiTabPage1.Text = "Quote Info"
        '
        'txtPrePaymentLockout
        '
        Me.txtPrePaymentLockout.AutoScroll = False
        Me.txtPrePaymentLockout.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPrePaymentLockout.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPrePaymentLockout.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPrePaymentLockout.EditMode = Janus.Windows.GridEX.NumericEditMode.Edit
        Me.txtPrePaymentLockout.FormatString = "#,##0"
        Me.txtPrePaymentLockout.Location = New System.Drawing.Point(384, 136)
        Me.txtPrePaymentLockout.Name = "txtPrePaymentLockout"
        Me.txtPrePaymentLockout.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NoAction
        Me.txtPrePaymentLockout.Size = New System.Drawing.Size(48, 20)
        Me.txtPrePaymentLockout.TabIndex = 16
        Me.txtPrePaymentLockout.Text = "0"
        Me.txtPrePaymentLockout.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPrePaymentLockout.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtDateRequested
        '
        '
        'txtDateRequested.DropDownCalendar
        '
        Me.txtDateRequested.DropDownCalendar.Location = New System.Drawing.Point(15, 35)
        Me.txtDateRequested.DropDownCalendar.Name = ""
        Me.txtDateRequested.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.txtDateRequested.DropDownCalendar.TabIndex = 0
        Me.txtDateRequested.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtDateRequested.Location = New System.Drawing.Point(104, 40)
        Me.txtDateRequested.Name = "txtDateRequested"
        Me.txtDateRequested.Size = New System.Drawing.Size(104, 20)
        Me.txtDateRequested.TabIndex = 1
        Me.txtDateRequested.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        Me.txtDateRequested.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'SrLabel1
        '
        Me.SrLabel1.AutoSize = True
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(16, 42)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(86, 16)
        Me.SrLabel1.TabIndex = 464
        Me.SrLabel1.Text = "Date Requested"
        '
        'txtLoanToValue
        '
        Me.txtLoanToValue.AutoScroll = False
        Me.txtLoanToValue.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLoanToValue.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLoanToValue.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLoanToValue.EditMode = Janus.Windows.GridEX.NumericEditMode.Edit
        Me.txtLoanToValue.FormatString = "#,##0.000"
        Me.txtLoanToValue.Location = New System.Drawing.Point(384, 16)
        Me.txtLoanToValue.Name = "txtLoanToValue"
        Me.txtLoanToValue.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NoAction
        Me.txtLoanToValue.Size = New System.Drawing.Size(56, 20)
        Me.txtLoanToValue.TabIndex = 11
        Me.txtLoanToValue.Text = "0.000"
        Me.txtLoanToValue.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtLoanToValue.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'BtnDetails
        '
        Me.BtnDetails.ForeColor = System.Drawing.Color.SteelBlue
        Me.BtnDetails.Location = New System.Drawing.Point(16, 158)
        Me.BtnDetails.Name = "BtnDetails"
        Me.BtnDetails.Size = New System.Drawing.Size(80, 24)
        Me.BtnDetails.TabIndex = 7
        Me.BtnDetails.Text = "Details..."
        '
        'txtIndexUC_FK
        '
        Me.txtIndexUC_FK.Location = New System.Drawing.Point(8, 104)
        Me.txtIndexUC_FK.Name = "txtIndexUC_FK"
        Me.txtIndexUC_FK.Size = New System.Drawing.Size(32, 20)
        Me.txtIndexUC_FK.TabIndex = 459
        Me.txtIndexUC_FK.Text = "TextBox1"
        Me.txtIndexUC_FK.Visible = False
        '
        'txtFloorRate
        '
        Me.txtFloorRate.AutoScroll = False
        Me.txtFloorRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFloorRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFloorRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtFloorRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Edit
        Me.txtFloorRate.FormatString = "#,##0.000"
        Me.txtFloorRate.Location = New System.Drawing.Point(8, 88)
        Me.txtFloorRate.Name = "txtFloorRate"
        Me.txtFloorRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NoAction
        Me.txtFloorRate.Size = New System.Drawing.Size(48, 20)
        Me.txtFloorRate.TabIndex = 458
        Me.txtFloorRate.Text = "0.000"
        Me.txtFloorRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtFloorRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFloorRate.Visible = False
        '
        'txtCapRate
        '
        Me.txtCapRate.AutoScroll = False
        Me.txtCapRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCapRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCapRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCapRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Edit
        Me.txtCapRate.FormatString = "#,##0.000"
        Me.txtCapRate.Location = New System.Drawing.Point(0, 96)
        Me.txtCapRate.Name = "txtCapRate"
        Me.txtCapRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NoAction
        Me.txtCapRate.Size = New System.Drawing.Size(48, 20)
        Me.txtCapRate.TabIndex = 457
        Me.txtCapRate.Text = "0.000"
        Me.txtCapRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtCapRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCapRate.Visible = False
        '
        'InterestAsOfDate
        '
        Me.InterestAsOfDate.Location = New System.Drawing.Point(16, 72)
        Me.InterestAsOfDate.Name = "InterestAsOfDate"
        Me.InterestAsOfDate.Size = New System.Drawing.Size(32, 20)
        Me.InterestAsOfDate.TabIndex = 448
        Me.InterestAsOfDate.Text = "TextBox1"
        Me.InterestAsOfDate.Visible = False
        '
        'txtBankFeePercent
        '
        Me.txtBankFeePercent.AutoScroll = False
        Me.txtBankFeePercent.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBankFeePercent.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBankFeePercent.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBankFeePercent.EditMode = Janus.Windows.GridEX.NumericEditMode.Edit
        Me.txtBankFeePercent.FormatString = "#,##0.000"
        Me.txtBankFeePercent.Location = New System.Drawing.Point(496, 160)
        Me.txtBankFeePercent.Name = "txtBankFeePercent"
        Me.txtBankFeePercent.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NoAction
        Me.txtBankFeePercent.Size = New System.Drawing.Size(40, 20)
        Me.txtBankFeePercent.TabIndex = 18
        Me.txtBankFeePercent.Text = "0.000"
        Me.txtBankFeePercent.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBankFeePercent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtBankFee
        '
        Me.txtBankFee.AutoScroll = False
        Me.txtBankFee.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBankFee.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBankFee.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBankFee.EditMode = Janus.Windows.GridEX.NumericEditMode.Edit
        Me.txtBankFee.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtBankFee.Location = New System.Drawing.Point(384, 160)
        Me.txtBankFee.Name = "txtBankFee"
        Me.txtBankFee.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NoAction
        Me.txtBankFee.Size = New System.Drawing.Size(88, 20)
        Me.txtBankFee.TabIndex = 17
        Me.txtBankFee.Text = "$0.00"
        Me.txtBankFee.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBankFee.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtSpreadRate
        '
        Me.txtSpreadRate.AutoScroll = False
        Me.txtSpreadRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSpreadRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSpreadRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtSpreadRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Edit
        Me.txtSpreadRate.FormatString = "#,##0.000"
        Me.txtSpreadRate.Location = New System.Drawing.Point(168, 160)
        Me.txtSpreadRate.Name = "txtSpreadRate"
        Me.txtSpreadRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NoAction
        Me.txtSpreadRate.Size = New System.Drawing.Size(48, 20)
        Me.txtSpreadRate.TabIndex = 9
        Me.txtSpreadRate.Text = "0.000"
        Me.txtSpreadRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtSpreadRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtIndexRate
        '
        Me.txtIndexRate.AutoScroll = False
        Me.txtIndexRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtIndexRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtIndexRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtIndexRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Edit
        Me.txtIndexRate.FormatString = "#,##0.000"
        Me.txtIndexRate.Location = New System.Drawing.Point(256, 160)
        Me.txtIndexRate.Name = "txtIndexRate"
        Me.txtIndexRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NoAction
        Me.txtIndexRate.Size = New System.Drawing.Size(48, 20)
        Me.txtIndexRate.TabIndex = 10
        Me.txtIndexRate.Text = "0.000"
        Me.txtIndexRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtIndexRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtRate
        '
        Me.txtRate.AutoScroll = False
        Me.txtRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Edit
        Me.txtRate.FormatString = "#,##0.000"
        Me.txtRate.Location = New System.Drawing.Point(168, 136)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NoAction
        Me.txtRate.Size = New System.Drawing.Size(48, 20)
        Me.txtRate.TabIndex = 6
        Me.txtRate.Text = "0.000"
        Me.txtRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLoanRequested
        '
        Me.txtLoanRequested.AutoScroll = False
        Me.txtLoanRequested.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLoanRequested.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLoanRequested.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLoanRequested.EditMode = Janus.Windows.GridEX.NumericEditMode.Edit
        Me.txtLoanRequested.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtLoanRequested.Location = New System.Drawing.Point(104, 16)
        Me.txtLoanRequested.Name = "txtLoanRequested"
        Me.txtLoanRequested.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NoAction
        Me.txtLoanRequested.Size = New System.Drawing.Size(144, 20)
        Me.txtLoanRequested.TabIndex = 0
        Me.txtLoanRequested.Text = "$0.00"
        Me.txtLoanRequested.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtLoanRequested.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtQuoteReceived
        '
        Me.txtQuoteReceived.AutoScroll = False
        Me.txtQuoteReceived.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtQuoteReceived.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtQuoteReceived.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtQuoteReceived.EditMode = Janus.Windows.GridEX.NumericEditMode.Edit
        Me.txtQuoteReceived.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtQuoteReceived.Location = New System.Drawing.Point(104, 64)
        Me.txtQuoteReceived.Name = "txtQuoteReceived"
        Me.txtQuoteReceived.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NoAction
        Me.txtQuoteReceived.Size = New System.Drawing.Size(144, 20)
        Me.txtQuoteReceived.TabIndex = 2
        Me.txtQuoteReceived.Text = "$0.00"
        Me.txtQuoteReceived.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtQuoteReceived.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SrLabel26
        '
        Me.SrLabel26.AutoSize = True
        Me.SrLabel26.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel26.ForeColor = System.Drawing.Color.Black
        Me.SrLabel26.Location = New System.Drawing.Point(224, 162)
        Me.SrLabel26.Name = "SrLabel26"
        Me.SrLabel26.Size = New System.Drawing.Size(26, 16)
        Me.SrLabel26.TabIndex = 99
        Me.SrLabel26.Text = "over"
        '
        'SrLabel54
        '
        Me.SrLabel54.AutoSize = True
        Me.SrLabel54.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel54.ForeColor = System.Drawing.Color.Black
        Me.SrLabel54.Location = New System.Drawing.Point(1, 18)
        Me.SrLabel54.Name = "SrLabel54"
        Me.SrLabel54.Size = New System.Drawing.Size(101, 16)
        Me.SrLabel54.TabIndex = 437
        Me.SrLabel54.Text = "Amount Requested"
        '
        'SrLabel27
        '
        Me.SrLabel27.AutoSize = True
        Me.SrLabel27.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel27.ForeColor = System.Drawing.Color.Black
        Me.SrLabel27.Location = New System.Drawing.Point(440, 18)
        Me.SrLabel27.Name = "SrLabel27"
        Me.SrLabel27.Size = New System.Drawing.Size(14, 16)
        Me.SrLabel27.TabIndex = 434
        Me.SrLabel27.Text = "%"
        '
        'SrLabel47
        '
        Me.SrLabel47.AutoSize = True
        Me.SrLabel47.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel47.ForeColor = System.Drawing.Color.Black
        Me.SrLabel47.Location = New System.Drawing.Point(302, 18)
        Me.SrLabel47.Name = "SrLabel47"
        Me.SrLabel47.Size = New System.Drawing.Size(79, 16)
        Me.SrLabel47.TabIndex = 432
        Me.SrLabel47.Text = "Loan-To-Value"
        Me.SrLabel47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDateReceived
        '
        '
        'txtDateReceived.DropDownCalendar
        '
        Me.txtDateReceived.DropDownCalendar.Location = New System.Drawing.Point(15, 35)
        Me.txtDateReceived.DropDownCalendar.Name = ""
        Me.txtDateReceived.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.txtDateReceived.DropDownCalendar.TabIndex = 0
        Me.txtDateReceived.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtDateReceived.Location = New System.Drawing.Point(104, 88)
        Me.txtDateReceived.Name = "txtDateReceived"
        Me.txtDateReceived.Size = New System.Drawing.Size(104, 20)
        Me.txtDateReceived.TabIndex = 3
        Me.txtDateReceived.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        Me.txtDateReceived.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'SrLabel21
        '
        Me.SrLabel21.AutoSize = True
        Me.SrLabel21.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel21.ForeColor = System.Drawing.Color.Black
        Me.SrLabel21.Location = New System.Drawing.Point(24, 138)
        Me.SrLabel21.Name = "SrLabel21"
        Me.SrLabel21.Size = New System.Drawing.Size(69, 16)
        Me.SrLabel21.TabIndex = 47
        Me.SrLabel21.Text = "Interest Rate"
        '
        'SrLabel7
        '
        Me.SrLabel7.AutoSize = True
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(224, 138)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(14, 16)
        Me.SrLabel7.TabIndex = 45
        Me.SrLabel7.Text = "%"
        '
        'SrLabel20
        '
        Me.SrLabel20.AutoSize = True
        Me.SrLabel20.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel20.ForeColor = System.Drawing.Color.Black
        Me.SrLabel20.Location = New System.Drawing.Point(536, 162)
        Me.SrLabel20.Name = "SrLabel20"
        Me.SrLabel20.Size = New System.Drawing.Size(14, 16)
        Me.SrLabel20.TabIndex = 36
        Me.SrLabel20.Text = "%"
        '
        'SrLabel19
        '
        Me.SrLabel19.AutoSize = True
        Me.SrLabel19.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel19.ForeColor = System.Drawing.Color.Black
        Me.SrLabel19.Location = New System.Drawing.Point(464, 90)
        Me.SrLabel19.Name = "SrLabel19"
        Me.SrLabel19.Size = New System.Drawing.Size(34, 16)
        Me.SrLabel19.TabIndex = 99
        Me.SrLabel19.Text = "Years"
        '
        'SrLabel18
        '
        Me.SrLabel18.AutoSize = True
        Me.SrLabel18.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel18.ForeColor = System.Drawing.Color.Black
        Me.SrLabel18.Location = New System.Drawing.Point(464, 66)
        Me.SrLabel18.Name = "SrLabel18"
        Me.SrLabel18.Size = New System.Drawing.Size(34, 16)
        Me.SrLabel18.TabIndex = 34
        Me.SrLabel18.Text = "Years"
        '
        'SrLabel17
        '
        Me.SrLabel17.AutoSize = True
        Me.SrLabel17.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel17.ForeColor = System.Drawing.Color.Black
        Me.SrLabel17.Location = New System.Drawing.Point(464, 42)
        Me.SrLabel17.Name = "SrLabel17"
        Me.SrLabel17.Size = New System.Drawing.Size(34, 16)
        Me.SrLabel17.TabIndex = 33
        Me.SrLabel17.Text = "Years"
        '
        'SrLabel16
        '
        Me.SrLabel16.AutoSize = True
        Me.SrLabel16.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel16.ForeColor = System.Drawing.Color.Black
        Me.SrLabel16.Location = New System.Drawing.Point(478, 162)
        Me.SrLabel16.Name = "SrLabel16"
        Me.SrLabel16.Size = New System.Drawing.Size(17, 16)
        Me.SrLabel16.TabIndex = 21
        Me.SrLabel16.Text = "Or"
        '
        'SrLabel15
        '
        Me.SrLabel15.AutoSize = True
        Me.SrLabel15.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel15.ForeColor = System.Drawing.Color.Black
        Me.SrLabel15.Location = New System.Drawing.Point(319, 162)
        Me.SrLabel15.Name = "SrLabel15"
        Me.SrLabel15.Size = New System.Drawing.Size(62, 16)
        Me.SrLabel15.TabIndex = 31
        Me.SrLabel15.Text = "Lender Fee"
        Me.SrLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel14
        '
        Me.SrLabel14.AutoSize = True
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SrLabel14.Location = New System.Drawing.Point(268, 138)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(113, 16)
        Me.SrLabel14.TabIndex = 30
        Me.SrLabel14.Text = "Pre-Payment Lockout"
        Me.SrLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'optIndexed
        '
        Me.optIndexed.BackColor = System.Drawing.Color.Transparent
        Me.optIndexed.Location = New System.Drawing.Point(104, 162)
        Me.optIndexed.Name = "optIndexed"
        Me.optIndexed.Size = New System.Drawing.Size(72, 16)
        Me.optIndexed.TabIndex = 8
        Me.optIndexed.Text = "Indexed"
        '
        'optFixed
        '
        Me.optFixed.BackColor = System.Drawing.Color.Transparent
        Me.optFixed.Location = New System.Drawing.Point(104, 138)
        Me.optFixed.Name = "optFixed"
        Me.optFixed.Size = New System.Drawing.Size(64, 16)
        Me.optFixed.TabIndex = 5
        Me.optFixed.Text = "Fixed"
        '
        'cmbOptions
        '
        Me.cmbOptions.Location = New System.Drawing.Point(384, 88)
        Me.cmbOptions.Name = "cmbOptions"
        Me.cmbOptions.SelectedValue = ""
        Me.cmbOptions.Size = New System.Drawing.Size(72, 20)
        Me.cmbOptions.TabIndex = 14
        '
        'cmbAmortization
        '
        Me.cmbAmortization.Location = New System.Drawing.Point(384, 64)
        Me.cmbAmortization.Name = "cmbAmortization"
        Me.cmbAmortization.SelectedValue = ""
        Me.cmbAmortization.Size = New System.Drawing.Size(72, 20)
        Me.cmbAmortization.TabIndex = 13
        '
        'SrLabel13
        '
        Me.SrLabel13.AutoSize = True
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(270, 114)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(111, 16)
        Me.SrLabel13.TabIndex = 25
        Me.SrLabel13.Text = "Pre-Payment Penalty"
        Me.SrLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbQuoteStatus
        '
        Me.cmbQuoteStatus.BackColor = System.Drawing.Color.White
        Me.cmbQuoteStatus.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbQuoteStatus.Location = New System.Drawing.Point(104, 112)
        Me.cmbQuoteStatus.Name = "cmbQuoteStatus"
        Me.cmbQuoteStatus.Size = New System.Drawing.Size(104, 20)
        Me.cmbQuoteStatus.TabIndex = 4
        '
        'cmbPrePaymentPenalty
        '
        Me.cmbPrePaymentPenalty.Location = New System.Drawing.Point(384, 112)
        Me.cmbPrePaymentPenalty.Name = "cmbPrePaymentPenalty"
        Me.cmbPrePaymentPenalty.SelectedValue = ""
        Me.cmbPrePaymentPenalty.Size = New System.Drawing.Size(160, 20)
        Me.cmbPrePaymentPenalty.TabIndex = 15
        '
        'cmbTerm
        '
        Me.cmbTerm.Location = New System.Drawing.Point(384, 40)
        Me.cmbTerm.Name = "cmbTerm"
        Me.cmbTerm.SelectedValue = ""
        Me.cmbTerm.Size = New System.Drawing.Size(72, 20)
        Me.cmbTerm.TabIndex = 12
        '
        'SrLabel12
        '
        Me.SrLabel12.AutoSize = True
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(24, 90)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.Size = New System.Drawing.Size(78, 16)
        Me.SrLabel12.TabIndex = 20
        Me.SrLabel12.Text = "Date Received"
        '
        'SrLabel11
        '
        Me.SrLabel11.AutoSize = True
        Me.SrLabel11.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel11.ForeColor = System.Drawing.Color.Black
        Me.SrLabel11.Location = New System.Drawing.Point(66, 114)
        Me.SrLabel11.Name = "SrLabel11"
        Me.SrLabel11.Size = New System.Drawing.Size(36, 16)
        Me.SrLabel11.TabIndex = 18
        Me.SrLabel11.Text = "Status"
        '
        'SrLabel10
        '
        Me.SrLabel10.AutoSize = True
        Me.SrLabel10.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel10.ForeColor = System.Drawing.Color.Black
        Me.SrLabel10.Location = New System.Drawing.Point(350, 42)
        Me.SrLabel10.Name = "SrLabel10"
        Me.SrLabel10.Size = New System.Drawing.Size(31, 16)
        Me.SrLabel10.TabIndex = 99
        Me.SrLabel10.Text = "Term"
        Me.SrLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel9
        '
        Me.SrLabel9.AutoSize = True
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(314, 66)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(67, 16)
        Me.SrLabel9.TabIndex = 99
        Me.SrLabel9.Text = "Amortization"
        Me.SrLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel8
        '
        Me.SrLabel8.AutoSize = True
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(338, 90)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(43, 16)
        Me.SrLabel8.TabIndex = 99
        Me.SrLabel8.Text = "Options"
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel4
        '
        Me.SrLabel4.AutoSize = True
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(31, 66)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(71, 16)
        Me.SrLabel4.TabIndex = 99
        Me.SrLabel4.Text = "Loan Amount"
        '
        'UiTabPage3
        '
        Me.UiTabPage3.Controls.Add(Me.gexQuoteHistory)
        Me.UiTabPage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTabPage3.Location = New System.Drawing.Point(1, 19)
        Me.UiTabPage3.Name = "UiTabPage3"
        Me.UiTabPage3.Size = New System.Drawing.Size(558, 194)
        Me.UiTabPage3.TabIndex = 7
        Me.UiTabPage3.Text = "Quote History"
        Me.UiTabPage3.Visible = False
        '
        'gexQuoteHistory
        '
        Me.gexQuoteHistory.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexQuoteHistory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexQuoteHistory.Location = New System.Drawing.Point(16, 16)
        Me.gexQuoteHistory.Name = "gexQuoteHistory"
        Me.gexQuoteHistory.Size = New System.Drawing.Size(520, 144)
        Me.gexQuoteHistory.TabIndex = 0
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.fvCustomAttributes)
        Me.UiTabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 19)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Size = New System.Drawing.Size(558, 194)
        Me.UiTabPage2.TabIndex = 12
        Me.UiTabPage2.Text = "Custom Fields"
        Me.UiTabPage2.Visible = False
        '
        'fvCustomAttributes
        '
        Me.fvCustomAttributes.AllowEdit = True
        Me.fvCustomAttributes.BackColor = System.Drawing.Color.Transparent
        Me.fvCustomAttributes.DataSource = Nothing
        Me.fvCustomAttributes.IsAddNew = False
        Me.fvCustomAttributes.Location = New System.Drawing.Point(80, 8)
        Me.fvCustomAttributes.Name = "fvCustomAttributes"
        Me.fvCustomAttributes.RefreshLists = True
        Me.fvCustomAttributes.Size = New System.Drawing.Size(400, 176)
        Me.fvCustomAttributes.TabIndex = 4
        Me.fvCustomAttributes.UseTabBackground = False
        '
        'UiTabPage4
        '
        Me.UiTabPage4.Controls.Add(Me.cmdQuoteNoteSave)
        Me.UiTabPage4.Controls.Add(Me.cmdQuoteNoteNew)
        Me.UiTabPage4.Controls.Add(Me.cmdQuoteNoteDelete)
        Me.UiTabPage4.Controls.Add(Me.GridEXTransNotes)
        Me.UiTabPage4.Controls.Add(Me.txtNotes)
        Me.UiTabPage4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTabPage4.Location = New System.Drawing.Point(1, 19)
        Me.UiTabPage4.Name = "UiTabPage4"
        Me.UiTabPage4.Size = New System.Drawing.Size(558, 194)
        Me.UiTabPage4.TabIndex = 8
        Me.UiTabPage4.Text = "Notes"
        Me.UiTabPage4.Visible = False
        '
        'cmdQuoteNoteSave
        '
        Me.cmdQuoteNoteSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuoteNoteSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdQuoteNoteSave.Location = New System.Drawing.Point(8, 168)
        Me.cmdQuoteNoteSave.Name = "cmdQuoteNoteSave"
        Me.cmdQuoteNoteSave.Size = New System.Drawing.Size(56, 21)
        Me.cmdQuoteNoteSave.TabIndex = 464
        Me.cmdQuoteNoteSave.Text = "Save"
        '
        'cmdQuoteNoteNew
        '
        Me.cmdQuoteNoteNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuoteNoteNew.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdQuoteNoteNew.Location = New System.Drawing.Point(72, 168)
        Me.cmdQuoteNoteNew.Name = "cmdQuoteNoteNew"
        Me.cmdQuoteNoteNew.Size = New System.Drawing.Size(56, 21)
        Me.cmdQuoteNoteNew.TabIndex = 463
        Me.cmdQuoteNoteNew.Text = "New"
        '
        'cmdQuoteNoteDelete
        '
        Me.cmdQuoteNoteDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuoteNoteDelete.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdQuoteNoteDelete.Location = New System.Drawing.Point(136, 168)
        Me.cmdQuoteNoteDelete.Name = "cmdQuoteNoteDelete"
        Me.cmdQuoteNoteDelete.Size = New System.Drawing.Size(56, 21)
        Me.cmdQuoteNoteDelete.TabIndex = 462
        Me.cmdQuoteNoteDelete.Text = "Delete"
        '
        'GridEXTransNotes
        '
        Me.GridEXTransNotes.Location = New System.Drawing.Point(16, 64)
        Me.GridEXTransNotes.Name = "GridEXTransNotes"
        Me.GridEXTransNotes.Size = New System.Drawing.Size(528, 96)
        Me.GridEXTransNotes.TabIndex = 1
        '
        'txtNotes
        '
        Me.txtNotes.AutoScroll = False
        Me.txtNotes.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNotes.Location = New System.Drawing.Point(16, 16)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(528, 40)
        Me.txtNotes.TabIndex = 0
        Me.txtNotes.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'UiTabPage5
        '
        Me.UiTabPage5.Controls.Add(Me.DocQuotesControl)
        Me.UiTabPage5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTabPage5.Location = New System.Drawing.Point(1, 19)
        Me.UiTabPage5.Name = "UiTabPage5"
        Me.UiTabPage5.Size = New System.Drawing.Size(558, 194)
        Me.UiTabPage5.TabIndex = 9
        Me.UiTabPage5.Text = "Quote Docs"
        Me.UiTabPage5.Visible = False
        '
        'DocQuotesControl
        '
        Me.DocQuotesControl.AllowEdit = True
        Me.DocQuotesControl.BackColor = System.Drawing.Color.Transparent
        Me.DocQuotesControl.DataSource = Nothing
        Me.DocQuotesControl.DocumentRefreshAfterEmail = False
        Me.DocQuotesControl.DocumentsControlHeight = 178
        Me.DocQuotesControl.DocumentsControlWidth = 424
        Me.DocQuotesControl.GridExHeight = 125
        Me.DocQuotesControl.GridExWidth = 392
        Me.DocQuotesControl.IsAddNew = False
        Me.DocQuotesControl.Location = New System.Drawing.Point(64, 6)
        Me.DocQuotesControl.Name = "DocQuotesControl"
        Me.DocQuotesControl.RefreshLists = True
        Me.DocQuotesControl.Size = New System.Drawing.Size(424, 178)
        Me.DocQuotesControl.TabIndex = 0
        Me.DocQuotesControl.UniqueCode = 0L
        Me.DocQuotesControl.UseTabBackground = False
        '
        'UiTabPage6
        '
        Me.UiTabPage6.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage6.Name = "UiTabPage6"
        Me.UiTabPage6.Size = New System.Drawing.Size(558, 218)
        Me.UiTabPage6.TabIndex = 10
        Me.UiTabPage6.TabVisible = False
        Me.UiTabPage6.Text = "Bank Docs"
        Me.UiTabPage6.Visible = False
        '
        'UiTabPage7
        '
        Me.UiTabPage7.Controls.Add(Me.GexBankContacts)
        Me.UiTabPage7.Controls.Add(Me.cmdBank1)
        Me.UiTabPage7.Controls.Add(Me.SrLabel49)
        Me.UiTabPage7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTabPage7.Location = New System.Drawing.Point(1, 19)
        Me.UiTabPage7.Name = "UiTabPage7"
        Me.UiTabPage7.Size = New System.Drawing.Size(558, 194)
        Me.UiTabPage7.TabIndex = 11
        Me.UiTabPage7.Text = "Bank Contacts"
        Me.UiTabPage7.Visible = False
        '
        'GexBankContacts
        '
        Me.GexBankContacts.Location = New System.Drawing.Point(144, 16)
        Me.GexBankContacts.Name = "GexBankContacts"
        Me.GexBankContacts.Size = New System.Drawing.Size(304, 152)
        Me.GexBankContacts.TabIndex = 446
        '
        'cmdBank1
        '
        Me.cmdBank1.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBank1.Location = New System.Drawing.Point(48, 24)
        Me.cmdBank1.Name = "cmdBank1"
        Me.cmdBank1.Size = New System.Drawing.Size(72, 21)
        Me.cmdBank1.TabIndex = 445
        Me.cmdBank1.Text = "Bank"
        Me.cmdBank1.Visible = False
        '
        'SrLabel49
        '
        Me.SrLabel49.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel49.ForeColor = System.Drawing.Color.Black
        Me.SrLabel49.Location = New System.Drawing.Point(48, 104)
        Me.SrLabel49.Name = "SrLabel49"
        Me.SrLabel49.Size = New System.Drawing.Size(464, 1)
        Me.SrLabel49.TabIndex = 443
        '
        'UiTabPage15
        '
        Me.UiTabPage15.Controls.Add(Me.CommishControl)
        Me.UiTabPage15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTabPage15.Location = New System.Drawing.Point(1, 19)
        Me.UiTabPage15.Name = "UiTabPage15"
        Me.UiTabPage15.Size = New System.Drawing.Size(558, 194)
        Me.UiTabPage15.TabIndex = 20
        Me.UiTabPage15.Text = "Commission"
        '
        'CommishControl
        '
        Me.CommishControl.AllowEdit = True
        Me.CommishControl.BackColor = System.Drawing.Color.Transparent
        Me.CommishControl.DataSource = Nothing
        Me.CommishControl.IsAddNew = False
        Me.CommishControl.Location = New System.Drawing.Point(80, 24)
        Me.CommishControl.Name = "CommishControl"
        Me.CommishControl.RecordUniqueCode = 0
        Me.CommishControl.RefreshLists = True
        Me.CommishControl.Size = New System.Drawing.Size(432, 152)
        Me.CommishControl.TabIndex = 0
        Me.CommishControl.UseTabBackground = False
        '
        'grpLenderInfo
        '
        Me.grpLenderInfo.BackColor = System.Drawing.Color.Transparent
        Me.grpLenderInfo.Controls.Add(Me.cmdBanker)
        Me.grpLenderInfo.Controls.Add(Me.cmdBroker)
        Me.grpLenderInfo.Controls.Add(Me.cmdCoBroker)
        Me.grpLenderInfo.Controls.Add(Me.cmdEmailBorrower)
        Me.grpLenderInfo.Controls.Add(Me.cmdFaxBorrower)
        Me.grpLenderInfo.Controls.Add(Me.cmbBorrower)
        Me.grpLenderInfo.Controls.Add(Me.cmdBorrower)
        Me.grpLenderInfo.Controls.Add(Me.cmdEmailCoBroker)
        Me.grpLenderInfo.Controls.Add(Me.cmdFaxCoBroker)
        Me.grpLenderInfo.Controls.Add(Me.lblCoBroker)
        Me.grpLenderInfo.Controls.Add(Me.cmbCoBroker)
        Me.grpLenderInfo.Controls.Add(Me.cmdEmailBroker)
        Me.grpLenderInfo.Controls.Add(Me.cmdFaxBroker)
        Me.grpLenderInfo.Controls.Add(Me.cmbBroker)
        Me.grpLenderInfo.Controls.Add(Me.lblBroker)
        Me.grpLenderInfo.Controls.Add(Me.cmdEmailBank)
        Me.grpLenderInfo.Controls.Add(Me.cmdFaxBank)
        Me.grpLenderInfo.Controls.Add(Me.cmdEmailBanker)
        Me.grpLenderInfo.Controls.Add(Me.cmdFaxBanker)
        Me.grpLenderInfo.Controls.Add(Me.cmbBanker)
        Me.grpLenderInfo.Controls.Add(Me.lblBank)
        Me.grpLenderInfo.Controls.Add(Me.cmdBank)
        Me.grpLenderInfo.Controls.Add(Me.cmdNewBank)
        Me.grpLenderInfo.Controls.Add(Me.cmdFindBank)
        Me.grpLenderInfo.Controls.Add(Me.lblBanker)
        Me.grpLenderInfo.Controls.Add(Me.cmbBank)
        Me.grpLenderInfo.Controls.Add(Me.lblBorrower)
        Me.grpLenderInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpLenderInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLenderInfo.Location = New System.Drawing.Point(0, 0)
        Me.grpLenderInfo.Name = "grpLenderInfo"
        Me.grpLenderInfo.Size = New System.Drawing.Size(568, 87)
        Me.grpLenderInfo.TabIndex = 460
        Me.grpLenderInfo.Text = "Lender Info"
        Me.grpLenderInfo.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdBanker
        '
        Me.cmdBanker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBanker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBanker.Location = New System.Drawing.Point(64, 36)
        Me.cmdBanker.Name = "cmdBanker"
        Me.cmdBanker.Size = New System.Drawing.Size(72, 21)
        Me.cmdBanker.TabIndex = 4
        Me.cmdBanker.Text = "Banker"
        Me.cmdBanker.Visible = False
        '
        'cmdBroker
        '
        Me.cmdBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBroker.Location = New System.Drawing.Point(64, 60)
        Me.cmdBroker.Name = "cmdBroker"
        Me.cmdBroker.Size = New System.Drawing.Size(72, 21)
        Me.cmdBroker.TabIndex = 8
        Me.cmdBroker.Text = "Broker"
        Me.cmdBroker.Visible = False
        '
        'cmdCoBroker
        '
        Me.cmdCoBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCoBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCoBroker.Location = New System.Drawing.Point(48, 33)
        Me.cmdCoBroker.Name = "cmdCoBroker"
        Me.cmdCoBroker.Size = New System.Drawing.Size(72, 21)
        Me.cmdCoBroker.TabIndex = 12
        Me.cmdCoBroker.Text = "Co Broker"
        Me.cmdCoBroker.Visible = False
        '
        'cmdEmailBorrower
        '
        Me.cmdEmailBorrower.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdEmailBorrower.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmailBorrower.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEmailBorrower.Location = New System.Drawing.Point(480, 41)
        Me.cmdEmailBorrower.Name = "cmdEmailBorrower"
        Me.cmdEmailBorrower.Size = New System.Drawing.Size(40, 21)
        Me.cmdEmailBorrower.TabIndex = 19
        Me.cmdEmailBorrower.Text = "@"
        Me.cmdEmailBorrower.Visible = False
        '
        'cmdFaxBorrower
        '
        Me.cmdFaxBorrower.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdFaxBorrower.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFaxBorrower.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFaxBorrower.Location = New System.Drawing.Point(432, 41)
        Me.cmdFaxBorrower.Name = "cmdFaxBorrower"
        Me.cmdFaxBorrower.Size = New System.Drawing.Size(40, 21)
        Me.cmdFaxBorrower.TabIndex = 18
        Me.cmdFaxBorrower.Text = "Fax"
        Me.cmdFaxBorrower.Visible = False
        '
        'cmbBorrower
        '
        Me.cmbBorrower.Location = New System.Drawing.Point(136, 41)
        Me.cmbBorrower.Name = "cmbBorrower"
        Me.cmbBorrower.SelectedValue = ""
        Me.cmbBorrower.Size = New System.Drawing.Size(280, 20)
        Me.cmbBorrower.TabIndex = 17
        Me.cmbBorrower.Visible = False
        '
        'cmdBorrower
        '
        Me.cmdBorrower.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBorrower.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBorrower.Location = New System.Drawing.Point(64, 24)
        Me.cmdBorrower.Name = "cmdBorrower"
        Me.cmdBorrower.Size = New System.Drawing.Size(72, 21)
        Me.cmdBorrower.TabIndex = 16
        Me.cmdBorrower.Text = "Borrower"
        Me.cmdBorrower.Visible = False
        '
        'cmdEmailCoBroker
        '
        Me.cmdEmailCoBroker.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdEmailCoBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmailCoBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEmailCoBroker.Location = New System.Drawing.Point(472, 33)
        Me.cmdEmailCoBroker.Name = "cmdEmailCoBroker"
        Me.cmdEmailCoBroker.Size = New System.Drawing.Size(40, 21)
        Me.cmdEmailCoBroker.TabIndex = 15
        Me.cmdEmailCoBroker.Text = "@"
        Me.cmdEmailCoBroker.Visible = False
        '
        'cmdFaxCoBroker
        '
        Me.cmdFaxCoBroker.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdFaxCoBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFaxCoBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFaxCoBroker.Location = New System.Drawing.Point(424, 33)
        Me.cmdFaxCoBroker.Name = "cmdFaxCoBroker"
        Me.cmdFaxCoBroker.Size = New System.Drawing.Size(40, 21)
        Me.cmdFaxCoBroker.TabIndex = 14
        Me.cmdFaxCoBroker.Text = "Fax"
        Me.cmdFaxCoBroker.Visible = False
        '
        'lblCoBroker
        '
        Me.lblCoBroker.Location = New System.Drawing.Point(56, 33)
        Me.lblCoBroker.Name = "lblCoBroker"
        Me.lblCoBroker.Size = New System.Drawing.Size(64, 21)
        Me.lblCoBroker.TabIndex = 5
        Me.lblCoBroker.Text = "Co Broker"
        Me.lblCoBroker.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCoBroker.Visible = False
        '
        'cmbCoBroker
        '
        Me.cmbCoBroker.Location = New System.Drawing.Point(128, 33)
        Me.cmbCoBroker.Name = "cmbCoBroker"
        Me.cmbCoBroker.SelectedValue = ""
        Me.cmbCoBroker.Size = New System.Drawing.Size(280, 20)
        Me.cmbCoBroker.TabIndex = 13
        Me.cmbCoBroker.Visible = False
        '
        'cmdEmailBroker
        '
        Me.cmdEmailBroker.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdEmailBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmailBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEmailBroker.Location = New System.Drawing.Point(488, 60)
        Me.cmdEmailBroker.Name = "cmdEmailBroker"
        Me.cmdEmailBroker.Size = New System.Drawing.Size(40, 21)
        Me.cmdEmailBroker.TabIndex = 11
        Me.cmdEmailBroker.Text = "@"
        '
        'cmdFaxBroker
        '
        Me.cmdFaxBroker.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdFaxBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFaxBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFaxBroker.Location = New System.Drawing.Point(440, 60)
        Me.cmdFaxBroker.Name = "cmdFaxBroker"
        Me.cmdFaxBroker.Size = New System.Drawing.Size(40, 21)
        Me.cmdFaxBroker.TabIndex = 10
        Me.cmdFaxBroker.Text = "Fax"
        '
        'cmbBroker
        '
        Me.cmbBroker.Location = New System.Drawing.Point(144, 60)
        Me.cmbBroker.Name = "cmbBroker"
        Me.cmbBroker.SelectedValue = ""
        Me.cmbBroker.Size = New System.Drawing.Size(280, 20)
        Me.cmbBroker.TabIndex = 9
        '
        'lblBroker
        '
        Me.lblBroker.AutoSize = True
        Me.lblBroker.BackColor = System.Drawing.Color.Transparent
        Me.lblBroker.ForeColor = System.Drawing.Color.Black
        Me.lblBroker.Location = New System.Drawing.Point(92, 62)
        Me.lblBroker.Name = "lblBroker"
        Me.lblBroker.Size = New System.Drawing.Size(39, 16)
        Me.lblBroker.TabIndex = 550
        Me.lblBroker.Text = "Broker"
        '
        'cmdEmailBank
        '
        Me.cmdEmailBank.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdEmailBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmailBank.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEmailBank.Location = New System.Drawing.Point(488, 12)
        Me.cmdEmailBank.Name = "cmdEmailBank"
        Me.cmdEmailBank.Size = New System.Drawing.Size(40, 21)
        Me.cmdEmailBank.TabIndex = 3
        Me.cmdEmailBank.Text = "@"
        '
        'cmdFaxBank
        '
        Me.cmdFaxBank.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdFaxBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFaxBank.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFaxBank.Location = New System.Drawing.Point(440, 12)
        Me.cmdFaxBank.Name = "cmdFaxBank"
        Me.cmdFaxBank.Size = New System.Drawing.Size(40, 21)
        Me.cmdFaxBank.TabIndex = 2
        Me.cmdFaxBank.Text = "Fax"
        '
        'cmdEmailBanker
        '
        Me.cmdEmailBanker.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdEmailBanker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmailBanker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEmailBanker.Location = New System.Drawing.Point(488, 36)
        Me.cmdEmailBanker.Name = "cmdEmailBanker"
        Me.cmdEmailBanker.Size = New System.Drawing.Size(40, 21)
        Me.cmdEmailBanker.TabIndex = 7
        Me.cmdEmailBanker.Text = "@"
        '
        'cmdFaxBanker
        '
        Me.cmdFaxBanker.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdFaxBanker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFaxBanker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFaxBanker.Location = New System.Drawing.Point(440, 36)
        Me.cmdFaxBanker.Name = "cmdFaxBanker"
        Me.cmdFaxBanker.Size = New System.Drawing.Size(40, 21)
        Me.cmdFaxBanker.TabIndex = 6
        Me.cmdFaxBanker.Text = "Fax"
        '
        'cmbBanker
        '
        Me.cmbBanker.Location = New System.Drawing.Point(144, 36)
        Me.cmbBanker.Name = "cmbBanker"
        Me.cmbBanker.SelectedValue = ""
        Me.cmbBanker.Size = New System.Drawing.Size(280, 20)
        Me.cmbBanker.TabIndex = 5
        '
        'lblBank
        '
        Me.lblBank.Location = New System.Drawing.Point(85, 12)
        Me.lblBank.Name = "lblBank"
        Me.lblBank.Size = New System.Drawing.Size(48, 21)
        Me.lblBank.TabIndex = 464
        Me.lblBank.Text = "Bank"
        Me.lblBank.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdBank
        '
        Me.cmdBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBank.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBank.Location = New System.Drawing.Point(64, 12)
        Me.cmdBank.Name = "cmdBank"
        Me.cmdBank.Size = New System.Drawing.Size(72, 21)
        Me.cmdBank.TabIndex = 0
        Me.cmdBank.Text = "Bank"
        Me.cmdBank.Visible = False
        '
        'cmdNewBank
        '
        Me.cmdNewBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNewBank.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNewBank.Location = New System.Drawing.Point(0, 16)
        Me.cmdNewBank.Name = "cmdNewBank"
        Me.cmdNewBank.Size = New System.Drawing.Size(56, 21)
        Me.cmdNewBank.TabIndex = 461
        Me.cmdNewBank.Text = "New"
        Me.cmdNewBank.Visible = False
        '
        'cmdFindBank
        '
        Me.cmdFindBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFindBank.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFindBank.Location = New System.Drawing.Point(0, 40)
        Me.cmdFindBank.Name = "cmdFindBank"
        Me.cmdFindBank.Size = New System.Drawing.Size(56, 21)
        Me.cmdFindBank.TabIndex = 460
        Me.cmdFindBank.Text = "Find"
        Me.cmdFindBank.Visible = False
        '
        'lblBanker
        '
        Me.lblBanker.AutoSize = True
        Me.lblBanker.BackColor = System.Drawing.Color.Transparent
        Me.lblBanker.ForeColor = System.Drawing.Color.Black
        Me.lblBanker.Location = New System.Drawing.Point(92, 38)
        Me.lblBanker.Name = "lblBanker"
        Me.lblBanker.Size = New System.Drawing.Size(41, 16)
        Me.lblBanker.TabIndex = 448
        Me.lblBanker.Text = "Banker"
        '
        'cmbBank
        '
        Me.cmbBank.Location = New System.Drawing.Point(144, 12)
        Me.cmbBank.Name = "cmbBank"
        Me.cmbBank.SelectedValue = ""
        Me.cmbBank.Size = New System.Drawing.Size(280, 20)
        Me.cmbBank.TabIndex = 1
        '
        'lblBorrower
        '
        Me.lblBorrower.AutoSize = True
        Me.lblBorrower.BackColor = System.Drawing.Color.Transparent
        Me.lblBorrower.ForeColor = System.Drawing.Color.Black
        Me.lblBorrower.Location = New System.Drawing.Point(84, 43)
        Me.lblBorrower.Name = "lblBorrower"
        Me.lblBorrower.Size = New System.Drawing.Size(52, 16)
        Me.lblBorrower.TabIndex = 10
        Me.lblBorrower.Text = "Borrower"
        Me.lblBorrower.Visible = False
        '
        'TransFinanceDetailsControl
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.BackPanel)
        Me.Name = "TransFinanceDetailsControl"
        Me.Size = New System.Drawing.Size(568, 305)
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.tabQuotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabQuotes.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.UiTabPage3.ResumeLayout(False)
        CType(Me.gexQuoteHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage2.ResumeLayout(False)
        Me.UiTabPage4.ResumeLayout(False)
        CType(Me.GridEXTransNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage5.ResumeLayout(False)
        Me.UiTabPage7.ResumeLayout(False)
        CType(Me.GexBankContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage15.ResumeLayout(False)
        CType(Me.grpLenderInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLenderInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
