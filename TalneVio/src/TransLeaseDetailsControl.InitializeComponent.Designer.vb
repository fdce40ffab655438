Partial Class TransLeaseDetailsControl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gexQuoteDocs = New Janus.Windows.GridEX.GridEX
        Me.gexBankDocs = New Janus.Windows.GridEX.GridEX
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox
        Me.tabOffers = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage5 = New Janus.Windows.UI.Tab.UITabPage
        Me.txtNumSqFt = New SRCustomControls.SRTextBoxNumber
        Me.txtAnnualEscalationPercent = New SRCustomControls.SRTextBoxDecimal
        Me.lblAnnualEscalationPercent = New SRCustomControls.SRLabel
        Me.txtTenantLastPriceDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.txtMyLastPriceDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.txtTenantLastPrice = New SRCustomControls.SRTextBoxCurrency
        Me.txtMyLastPrice = New SRCustomControls.SRTextBoxCurrency
        Me.txtAnnualEscalation = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.txtAnnualRentPerSqFt = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.txtAnnualRent = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtMonthlyRent = New SRCustomControls.SRTextBoxCurrency
        Me.txtEndDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.txtDepositRequired = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel54 = New SRCustomControls.SRLabel
        Me.lblLandlordLastPrice = New SRCustomControls.SRLabel
        Me.txtStartDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.SrLabel14 = New SRCustomControls.SRLabel
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.SrLabel12 = New SRCustomControls.SRLabel
        Me.SrLabel11 = New SRCustomControls.SRLabel
        Me.SrLabel10 = New SRCustomControls.SRLabel
        Me.lblTenantLastPrice = New SRCustomControls.SRLabel
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.UiTabPage7 = New Janus.Windows.UI.Tab.UITabPage
        Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage
        Me.gexOfferHistory = New Janus.Windows.GridEX.GridEX
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.fvCustomAttributes = New TalneVio.FieldValueContainerControl
        Me.UiTabPage4 = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdOfferNoteSave = New SRCustomControls.SRButton
        Me.cmdOfferNoteNew = New SRCustomControls.SRButton
        Me.cmdOfferNoteDelete = New SRCustomControls.SRButton
        Me.GridEXTransNotes = New Janus.Windows.GridEX.GridEX
        Me.txtNotes = New SRCustomControls.SRTextBox
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
        Me.OfferDocControl = New TalneVio.DocumentControl
        Me.UiTabPage6 = New Janus.Windows.UI.Tab.UITabPage
        Me.CommishControl = New TalneVio.CommissionControl
        Me.grpBidderInfo = New Janus.Windows.EditControls.UIGroupBox
        Me.lblCoBroker = New SRCustomControls.SRLabel
        Me.cmbCoBroker = New SRCustomControls.SRUIComboBox
        Me.cmdEmailCoBroker = New SRCustomControls.SRButton
        Me.cmdFaxCoBroker = New SRCustomControls.SRButton
        Me.cmdCoBroker = New SRCustomControls.SRButton
        Me.lblBroker = New SRCustomControls.SRLabel
        Me.cmbBroker = New SRCustomControls.SRUIComboBox
        Me.cmdEmailBroker = New SRCustomControls.SRButton
        Me.cmdFaxBroker = New SRCustomControls.SRButton
        Me.cmdBroker = New SRCustomControls.SRButton
        Me.cmbTenant = New SRCustomControls.SRUIComboBox
        Me.cmdEmailTenant = New SRCustomControls.SRButton
        Me.cmdFaxTenant = New SRCustomControls.SRButton
        Me.lblTenant = New SRCustomControls.SRLabel
        Me.cmdTenant = New SRCustomControls.SRButton
        Me.cmdBank = New SRCustomControls.SRButton
        CType(Me.gexQuoteDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexBankDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.tabOffers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOffers.SuspendLayout()
        Me.UiTabPage5.SuspendLayout()
        Me.UiTabPage3.SuspendLayout()
        CType(Me.gexOfferHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage1.SuspendLayout()
        Me.UiTabPage4.SuspendLayout()
        CType(Me.GridEXTransNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage2.SuspendLayout()
        Me.UiTabPage6.SuspendLayout()
        CType(Me.grpBidderInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBidderInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'gexQuoteDocs
        '
        Me.gexQuoteDocs.Location = New System.Drawing.Point(19, 16)
        Me.gexQuoteDocs.Name = "gexQuoteDocs"
        Me.gexQuoteDocs.Size = New System.Drawing.Size(520, 144)
        Me.gexQuoteDocs.TabIndex = 1
        '
        'gexBankDocs
        '
        Me.gexBankDocs.Location = New System.Drawing.Point(16, 32)
        Me.gexBankDocs.Name = "gexBankDocs"
        Me.gexBankDocs.Size = New System.Drawing.Size(520, 144)
        Me.gexBankDocs.TabIndex = 1
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.BackPanel.Controls.Add(Me.tabOffers)
        Me.BackPanel.Controls.Add(Me.grpBidderInfo)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(560, 550)
        Me.BackPanel.TabIndex = 507
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'tabOffers
        '
        Me.tabOffers.BackColor = System.Drawing.Color.Transparent
        Me.tabOffers.Controls.Add(Me.UiTabPage5)
        Me.tabOffers.Controls.Add(Me.UiTabPage7)
        Me.tabOffers.Controls.Add(Me.UiTabPage3)
        Me.tabOffers.Controls.Add(Me.UiTabPage1)
        Me.tabOffers.Controls.Add(Me.UiTabPage4)
        Me.tabOffers.Controls.Add(Me.UiTabPage2)
        Me.tabOffers.Controls.Add(Me.UiTabPage6)
        Me.tabOffers.Location = New System.Drawing.Point(0, 65)
        Me.tabOffers.Name = "tabOffers"
        Me.tabOffers.Size = New System.Drawing.Size(560, 240)
        Me.tabOffers.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabOffers.TabIndex = 462
        Me.tabOffers.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage5, Me.UiTabPage7, Me.UiTabPage3, Me.UiTabPage1, Me.UiTabPage4, Me.UiTabPage2, Me.UiTabPage6})
        Me.tabOffers.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage5
        '
        Me.UiTabPage5.Controls.Add(Me.txtNumSqFt)
        Me.UiTabPage5.Controls.Add(Me.txtAnnualEscalationPercent)
        Me.UiTabPage5.Controls.Add(Me.lblAnnualEscalationPercent)
        Me.UiTabPage5.Controls.Add(Me.txtTenantLastPriceDate)
        Me.UiTabPage5.Controls.Add(Me.txtMyLastPriceDate)
        Me.UiTabPage5.Controls.Add(Me.txtTenantLastPrice)
        Me.UiTabPage5.Controls.Add(Me.txtMyLastPrice)
        Me.UiTabPage5.Controls.Add(Me.txtAnnualEscalation)
        Me.UiTabPage5.Controls.Add(Me.SrLabel3)
        Me.UiTabPage5.Controls.Add(Me.txtAnnualRentPerSqFt)
        Me.UiTabPage5.Controls.Add(Me.SrLabel2)
        Me.UiTabPage5.Controls.Add(Me.txtAnnualRent)
        Me.UiTabPage5.Controls.Add(Me.SrLabel1)
        Me.UiTabPage5.Controls.Add(Me.txtMonthlyRent)
        Me.UiTabPage5.Controls.Add(Me.txtEndDate)
        Me.UiTabPage5.Controls.Add(Me.txtDepositRequired)
        Me.UiTabPage5.Controls.Add(Me.SrLabel54)
        Me.UiTabPage5.Controls.Add(Me.lblLandlordLastPrice)
        Me.UiTabPage5.Controls.Add(Me.txtStartDate)
        Me.UiTabPage5.Controls.Add(Me.SrLabel14)
        Me.UiTabPage5.Controls.Add(Me.SrLabel13)
        Me.UiTabPage5.Controls.Add(Me.SrLabel12)
        Me.UiTabPage5.Controls.Add(Me.SrLabel11)
        Me.UiTabPage5.Controls.Add(Me.SrLabel10)
        Me.UiTabPage5.Controls.Add(Me.lblTenantLastPrice)
        Me.UiTabPage5.Controls.Add(Me.SrLabel8)
        Me.UiTabPage5.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage5.Name = "UiTabPage5"
        Me.UiTabPage5.Size = New System.Drawing.Size(558, 218)
        Me.UiTabPage5.TabIndex = 13
        Me.UiTabPage5.Text = "Offer Info"
        '
        'txtNumSqFt
        '
        Me.txtNumSqFt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumSqFt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumSqFt.EditMode = Janus.Windows.GridEX.NumericEditMode.ReadWriteMode
        Me.txtNumSqFt.FormatString = "#,###"
        Me.txtNumSqFt.Location = New System.Drawing.Point(128, 75)
        Me.txtNumSqFt.MaxLength = 8
        Me.txtNumSqFt.Name = "txtNumSqFt"
        Me.txtNumSqFt.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WriteNull
        Me.txtNumSqFt.Size = New System.Drawing.Size(104, 20)
        Me.txtNumSqFt.TabIndex = 520
        Me.txtNumSqFt.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumSqFt.Value = Nothing
        '
        'txtAnnualEscalationPercent
        '
        Me.txtAnnualEscalationPercent.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAnnualEscalationPercent.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAnnualEscalationPercent.BackColor = System.Drawing.Color.White
        Me.txtAnnualEscalationPercent.EditMode = Janus.Windows.GridEX.NumericEditMode.ReadWriteMode
        Me.txtAnnualEscalationPercent.FormatString = "#,##0.000"
        Me.txtAnnualEscalationPercent.Location = New System.Drawing.Point(408, 156)
        Me.txtAnnualEscalationPercent.Name = "txtAnnualEscalationPercent"
        Me.txtAnnualEscalationPercent.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WriteNull
        Me.txtAnnualEscalationPercent.Size = New System.Drawing.Size(104, 20)
        Me.txtAnnualEscalationPercent.TabIndex = 565
        Me.txtAnnualEscalationPercent.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtAnnualEscalationPercent.Value = Nothing
        '
        'lblAnnualEscalationPercent
        '
        Me.lblAnnualEscalationPercent.BackColor = System.Drawing.Color.Transparent
        Me.lblAnnualEscalationPercent.ForeColor = System.Drawing.Color.Black
        Me.lblAnnualEscalationPercent.Location = New System.Drawing.Point(281, 158)
        Me.lblAnnualEscalationPercent.Name = "lblAnnualEscalationPercent"
        Me.lblAnnualEscalationPercent.Size = New System.Drawing.Size(120, 16)
        Me.lblAnnualEscalationPercent.TabIndex = 489
        Me.lblAnnualEscalationPercent.Text = "Annual Escalation %"
        Me.lblAnnualEscalationPercent.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTenantLastPriceDate
        '
        Me.txtTenantLastPriceDate.DropDownCalendar.FirstMonth = New Date(2006, 7, 1, 0, 0, 0, 0)
        Me.txtTenantLastPriceDate.DropDownCalendar.Location = New System.Drawing.Point(15, 35)
        Me.txtTenantLastPriceDate.DropDownCalendar.Name = ""
        Me.txtTenantLastPriceDate.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.txtTenantLastPriceDate.DropDownCalendar.TabIndex = 0
        Me.txtTenantLastPriceDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtTenantLastPriceDate.Location = New System.Drawing.Point(408, 102)
        Me.txtTenantLastPriceDate.Name = "txtTenantLastPriceDate"
        Me.txtTenantLastPriceDate.Size = New System.Drawing.Size(104, 20)
        Me.txtTenantLastPriceDate.TabIndex = 555
        Me.txtTenantLastPriceDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'txtMyLastPriceDate
        '
        Me.txtMyLastPriceDate.DropDownCalendar.FirstMonth = New Date(2006, 7, 1, 0, 0, 0, 0)
        Me.txtMyLastPriceDate.DropDownCalendar.Location = New System.Drawing.Point(15, 35)
        Me.txtMyLastPriceDate.DropDownCalendar.Name = ""
        Me.txtMyLastPriceDate.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.txtMyLastPriceDate.DropDownCalendar.TabIndex = 0
        Me.txtMyLastPriceDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtMyLastPriceDate.Location = New System.Drawing.Point(408, 48)
        Me.txtMyLastPriceDate.Name = "txtMyLastPriceDate"
        Me.txtMyLastPriceDate.Size = New System.Drawing.Size(104, 20)
        Me.txtMyLastPriceDate.TabIndex = 545
        Me.txtMyLastPriceDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'txtTenantLastPrice
        '
        Me.txtTenantLastPrice.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTenantLastPrice.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTenantLastPrice.EditMode = Janus.Windows.GridEX.NumericEditMode.ReadWriteMode
        Me.txtTenantLastPrice.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtTenantLastPrice.Location = New System.Drawing.Point(408, 75)
        Me.txtTenantLastPrice.Name = "txtTenantLastPrice"
        Me.txtTenantLastPrice.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WriteNull
        Me.txtTenantLastPrice.Size = New System.Drawing.Size(104, 20)
        Me.txtTenantLastPrice.TabIndex = 550
        Me.txtTenantLastPrice.Text = "$0.00"
        Me.txtTenantLastPrice.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtTenantLastPrice.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtMyLastPrice
        '
        Me.txtMyLastPrice.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMyLastPrice.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMyLastPrice.EditMode = Janus.Windows.GridEX.NumericEditMode.ReadWriteMode
        Me.txtMyLastPrice.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtMyLastPrice.Location = New System.Drawing.Point(408, 16)
        Me.txtMyLastPrice.Name = "txtMyLastPrice"
        Me.txtMyLastPrice.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WriteNull
        Me.txtMyLastPrice.Size = New System.Drawing.Size(104, 20)
        Me.txtMyLastPrice.TabIndex = 540
        Me.txtMyLastPrice.Text = "$0.00"
        Me.txtMyLastPrice.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtMyLastPrice.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtAnnualEscalation
        '
        Me.txtAnnualEscalation.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAnnualEscalation.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAnnualEscalation.EditMode = Janus.Windows.GridEX.NumericEditMode.ReadWriteMode
        Me.txtAnnualEscalation.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtAnnualEscalation.Location = New System.Drawing.Point(408, 129)
        Me.txtAnnualEscalation.Name = "txtAnnualEscalation"
        Me.txtAnnualEscalation.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WriteNull
        Me.txtAnnualEscalation.Size = New System.Drawing.Size(104, 20)
        Me.txtAnnualEscalation.TabIndex = 560
        Me.txtAnnualEscalation.Text = "$0.00"
        Me.txtAnnualEscalation.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtAnnualEscalation.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SrLabel3
        '
        Me.SrLabel3.AutoSize = True
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(3, 158)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(117, 16)
        Me.SrLabel3.TabIndex = 483
        Me.SrLabel3.Text = "Annual Rent Per Sq Ft"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAnnualRentPerSqFt
        '
        Me.txtAnnualRentPerSqFt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAnnualRentPerSqFt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAnnualRentPerSqFt.EditMode = Janus.Windows.GridEX.NumericEditMode.ReadWriteMode
        Me.txtAnnualRentPerSqFt.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtAnnualRentPerSqFt.Location = New System.Drawing.Point(128, 156)
        Me.txtAnnualRentPerSqFt.Name = "txtAnnualRentPerSqFt"
        Me.txtAnnualRentPerSqFt.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WriteNull
        Me.txtAnnualRentPerSqFt.Size = New System.Drawing.Size(104, 20)
        Me.txtAnnualRentPerSqFt.TabIndex = 535
        Me.txtAnnualRentPerSqFt.Text = "$0.00"
        Me.txtAnnualRentPerSqFt.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtAnnualRentPerSqFt.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(49, 131)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(71, 16)
        Me.SrLabel2.TabIndex = 481
        Me.SrLabel2.Text = "Annual Rent"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAnnualRent
        '
        Me.txtAnnualRent.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAnnualRent.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAnnualRent.EditMode = Janus.Windows.GridEX.NumericEditMode.ReadWriteMode
        Me.txtAnnualRent.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtAnnualRent.Location = New System.Drawing.Point(128, 129)
        Me.txtAnnualRent.Name = "txtAnnualRent"
        Me.txtAnnualRent.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WriteNull
        Me.txtAnnualRent.Size = New System.Drawing.Size(104, 20)
        Me.txtAnnualRent.TabIndex = 530
        Me.txtAnnualRent.Text = "$0.00"
        Me.txtAnnualRent.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtAnnualRent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(48, 104)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel1.TabIndex = 479
        Me.SrLabel1.Text = "Monthly Rent"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMonthlyRent
        '
        Me.txtMonthlyRent.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMonthlyRent.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMonthlyRent.EditMode = Janus.Windows.GridEX.NumericEditMode.ReadWriteMode
        Me.txtMonthlyRent.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtMonthlyRent.Location = New System.Drawing.Point(128, 102)
        Me.txtMonthlyRent.Name = "txtMonthlyRent"
        Me.txtMonthlyRent.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WriteNull
        Me.txtMonthlyRent.Size = New System.Drawing.Size(104, 20)
        Me.txtMonthlyRent.TabIndex = 525
        Me.txtMonthlyRent.Text = "$0.00"
        Me.txtMonthlyRent.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtMonthlyRent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtEndDate
        '
        Me.txtEndDate.DropDownCalendar.FirstMonth = New Date(2006, 7, 1, 0, 0, 0, 0)
        Me.txtEndDate.DropDownCalendar.Location = New System.Drawing.Point(15, 35)
        Me.txtEndDate.DropDownCalendar.Name = ""
        Me.txtEndDate.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.txtEndDate.DropDownCalendar.TabIndex = 0
        Me.txtEndDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtEndDate.Location = New System.Drawing.Point(128, 48)
        Me.txtEndDate.Name = "txtEndDate"
        Me.txtEndDate.Size = New System.Drawing.Size(104, 20)
        Me.txtEndDate.TabIndex = 515
        Me.txtEndDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'txtDepositRequired
        '
        Me.txtDepositRequired.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDepositRequired.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDepositRequired.EditMode = Janus.Windows.GridEX.NumericEditMode.ReadWriteMode
        Me.txtDepositRequired.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtDepositRequired.Location = New System.Drawing.Point(408, 183)
        Me.txtDepositRequired.Name = "txtDepositRequired"
        Me.txtDepositRequired.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WriteNull
        Me.txtDepositRequired.Size = New System.Drawing.Size(104, 20)
        Me.txtDepositRequired.TabIndex = 570
        Me.txtDepositRequired.Text = "$0.00"
        Me.txtDepositRequired.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtDepositRequired.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SrLabel54
        '
        Me.SrLabel54.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel54.ForeColor = System.Drawing.Color.Black
        Me.SrLabel54.Location = New System.Drawing.Point(64, 18)
        Me.SrLabel54.Name = "SrLabel54"
        Me.SrLabel54.Size = New System.Drawing.Size(56, 16)
        Me.SrLabel54.TabIndex = 473
        Me.SrLabel54.Text = "Start Date"
        Me.SrLabel54.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLandlordLastPrice
        '
        Me.lblLandlordLastPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblLandlordLastPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLandlordLastPrice.ForeColor = System.Drawing.Color.Black
        Me.lblLandlordLastPrice.Location = New System.Drawing.Point(297, 18)
        Me.lblLandlordLastPrice.Name = "lblLandlordLastPrice"
        Me.lblLandlordLastPrice.Size = New System.Drawing.Size(104, 16)
        Me.lblLandlordLastPrice.TabIndex = 472
        Me.lblLandlordLastPrice.Text = "Landlord Last Price"
        Me.lblLandlordLastPrice.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtStartDate
        '
        Me.txtStartDate.DropDownCalendar.FirstMonth = New Date(2006, 7, 1, 0, 0, 0, 0)
        Me.txtStartDate.DropDownCalendar.Location = New System.Drawing.Point(15, 35)
        Me.txtStartDate.DropDownCalendar.Name = ""
        Me.txtStartDate.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.txtStartDate.DropDownCalendar.TabIndex = 0
        Me.txtStartDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtStartDate.Location = New System.Drawing.Point(128, 16)
        Me.txtStartDate.Name = "txtStartDate"
        Me.txtStartDate.Size = New System.Drawing.Size(104, 20)
        Me.txtStartDate.TabIndex = 510
        Me.txtStartDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'SrLabel14
        '
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.Location = New System.Drawing.Point(288, 185)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(113, 16)
        Me.SrLabel14.TabIndex = 470
        Me.SrLabel14.Text = "Deposit Required"
        Me.SrLabel14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(290, 131)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(111, 16)
        Me.SrLabel13.TabIndex = 469
        Me.SrLabel13.Text = "Annual Escalation $"
        Me.SrLabel13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SrLabel12
        '
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(64, 50)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.Size = New System.Drawing.Size(56, 16)
        Me.SrLabel12.TabIndex = 468
        Me.SrLabel12.Text = "End Date"
        Me.SrLabel12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SrLabel11
        '
        Me.SrLabel11.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel11.ForeColor = System.Drawing.Color.Black
        Me.SrLabel11.Location = New System.Drawing.Point(80, 77)
        Me.SrLabel11.Name = "SrLabel11"
        Me.SrLabel11.Size = New System.Drawing.Size(40, 16)
        Me.SrLabel11.TabIndex = 467
        Me.SrLabel11.Text = "# Sq Ft"
        Me.SrLabel11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SrLabel10
        '
        Me.SrLabel10.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel10.ForeColor = System.Drawing.Color.Black
        Me.SrLabel10.Location = New System.Drawing.Point(370, 50)
        Me.SrLabel10.Name = "SrLabel10"
        Me.SrLabel10.Size = New System.Drawing.Size(31, 16)
        Me.SrLabel10.TabIndex = 466
        Me.SrLabel10.Text = "Date"
        Me.SrLabel10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTenantLastPrice
        '
        Me.lblTenantLastPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblTenantLastPrice.ForeColor = System.Drawing.Color.Black
        Me.lblTenantLastPrice.Location = New System.Drawing.Point(305, 77)
        Me.lblTenantLastPrice.Name = "lblTenantLastPrice"
        Me.lblTenantLastPrice.Size = New System.Drawing.Size(96, 16)
        Me.lblTenantLastPrice.TabIndex = 465
        Me.lblTenantLastPrice.Text = "Tenant Last Price"
        Me.lblTenantLastPrice.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(358, 104)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(43, 16)
        Me.SrLabel8.TabIndex = 464
        Me.SrLabel8.Text = "Date"
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UiTabPage7
        '
        Me.UiTabPage7.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage7.Name = "UiTabPage7"
        Me.UiTabPage7.Size = New System.Drawing.Size(558, 218)
        Me.UiTabPage7.TabIndex = 11
        Me.UiTabPage7.TabVisible = False
        Me.UiTabPage7.Text = "More..."
        Me.UiTabPage7.Visible = False
        '
        'UiTabPage3
        '
        Me.UiTabPage3.Controls.Add(Me.gexOfferHistory)
        Me.UiTabPage3.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage3.Name = "UiTabPage3"
        Me.UiTabPage3.Size = New System.Drawing.Size(558, 218)
        Me.UiTabPage3.TabIndex = 7
        Me.UiTabPage3.Text = "Offer History"
        Me.UiTabPage3.Visible = False
        '
        'gexOfferHistory
        '
        Me.gexOfferHistory.Location = New System.Drawing.Point(16, 16)
        Me.gexOfferHistory.Name = "gexOfferHistory"
        Me.gexOfferHistory.Size = New System.Drawing.Size(520, 144)
        Me.gexOfferHistory.TabIndex = 0
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.fvCustomAttributes)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Size = New System.Drawing.Size(558, 218)
        Me.UiTabPage1.TabIndex = 14
        Me.UiTabPage1.Text = "Custom"
        '
        'fvCustomAttributes
        '
        Me.fvCustomAttributes.AllowEdit = True
        Me.fvCustomAttributes.BackColor = System.Drawing.Color.Transparent
        Me.fvCustomAttributes.DataSource = Nothing
        Me.fvCustomAttributes.IsAddNew = False
        Me.fvCustomAttributes.Location = New System.Drawing.Point(79, 13)
        Me.fvCustomAttributes.Name = "fvCustomAttributes"
        Me.fvCustomAttributes.RefreshLists = True
        Me.fvCustomAttributes.Size = New System.Drawing.Size(400, 192)
        Me.fvCustomAttributes.TabIndex = 4
        Me.fvCustomAttributes.UseTabBackground = False
        '
        'UiTabPage4
        '
        Me.UiTabPage4.Controls.Add(Me.cmdOfferNoteSave)
        Me.UiTabPage4.Controls.Add(Me.cmdOfferNoteNew)
        Me.UiTabPage4.Controls.Add(Me.cmdOfferNoteDelete)
        Me.UiTabPage4.Controls.Add(Me.GridEXTransNotes)
        Me.UiTabPage4.Controls.Add(Me.txtNotes)
        Me.UiTabPage4.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage4.Name = "UiTabPage4"
        Me.UiTabPage4.Size = New System.Drawing.Size(558, 218)
        Me.UiTabPage4.TabIndex = 8
        Me.UiTabPage4.Text = "Notes"
        Me.UiTabPage4.Visible = False
        '
        'cmdOfferNoteSave
        '
        Me.cmdOfferNoteSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOfferNoteSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOfferNoteSave.Location = New System.Drawing.Point(15, 168)
        Me.cmdOfferNoteSave.Name = "cmdOfferNoteSave"
        Me.cmdOfferNoteSave.Size = New System.Drawing.Size(56, 21)
        Me.cmdOfferNoteSave.TabIndex = 472
        Me.cmdOfferNoteSave.Text = "Save"
        '
        'cmdOfferNoteNew
        '
        Me.cmdOfferNoteNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOfferNoteNew.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOfferNoteNew.Location = New System.Drawing.Point(79, 168)
        Me.cmdOfferNoteNew.Name = "cmdOfferNoteNew"
        Me.cmdOfferNoteNew.Size = New System.Drawing.Size(56, 21)
        Me.cmdOfferNoteNew.TabIndex = 471
        Me.cmdOfferNoteNew.Text = "New"
        '
        'cmdOfferNoteDelete
        '
        Me.cmdOfferNoteDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOfferNoteDelete.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOfferNoteDelete.Location = New System.Drawing.Point(143, 168)
        Me.cmdOfferNoteDelete.Name = "cmdOfferNoteDelete"
        Me.cmdOfferNoteDelete.Size = New System.Drawing.Size(56, 21)
        Me.cmdOfferNoteDelete.TabIndex = 470
        Me.cmdOfferNoteDelete.Text = "Delete"
        '
        'GridEXTransNotes
        '
        Me.GridEXTransNotes.Location = New System.Drawing.Point(16, 64)
        Me.GridEXTransNotes.Name = "GridEXTransNotes"
        Me.GridEXTransNotes.Size = New System.Drawing.Size(528, 96)
        Me.GridEXTransNotes.TabIndex = 469
        '
        'txtNotes
        '
        Me.txtNotes.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNotes.Location = New System.Drawing.Point(16, 16)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(528, 40)
        Me.txtNotes.TabIndex = 468
        Me.txtNotes.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.OfferDocControl)
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Size = New System.Drawing.Size(558, 218)
        Me.UiTabPage2.TabIndex = 12
        Me.UiTabPage2.Text = "Offer Docs"
        Me.UiTabPage2.Visible = False
        '
        'OfferDocControl
        '
        Me.OfferDocControl.AllowEdit = True
        Me.OfferDocControl.BackColor = System.Drawing.Color.Transparent
        Me.OfferDocControl.DataSource = Nothing
        Me.OfferDocControl.DocumentRefreshAfterEmail = False
        Me.OfferDocControl.DocumentsControlHeight = 224
        Me.OfferDocControl.DocumentsControlWidth = 414
        Me.OfferDocControl.GridExHeight = 125
        Me.OfferDocControl.GridExWidth = 392
        Me.OfferDocControl.IsAddNew = False
        Me.OfferDocControl.Location = New System.Drawing.Point(88, -8)
        Me.OfferDocControl.Name = "OfferDocControl"
        Me.OfferDocControl.RefreshLists = True
        Me.OfferDocControl.Size = New System.Drawing.Size(414, 224)
        Me.OfferDocControl.TabIndex = 0
        Me.OfferDocControl.UniqueCode = CType(0, Long)
        Me.OfferDocControl.UseTabBackground = False
        '
        'UiTabPage6
        '
        Me.UiTabPage6.Controls.Add(Me.CommishControl)
        Me.UiTabPage6.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage6.Name = "UiTabPage6"
        Me.UiTabPage6.Size = New System.Drawing.Size(558, 218)
        Me.UiTabPage6.TabIndex = 15
        Me.UiTabPage6.Text = "Commission"
        '
        'CommishControl
        '
        Me.CommishControl.AllowEdit = True
        Me.CommishControl.BackColor = System.Drawing.Color.Transparent
        Me.CommishControl.DataSource = Nothing
        Me.CommishControl.IsAddNew = False
        Me.CommishControl.Location = New System.Drawing.Point(88, 40)
        Me.CommishControl.Name = "CommishControl"
        Me.CommishControl.RecordUniqueCode = 0
        Me.CommishControl.RefreshLists = True
        Me.CommishControl.Size = New System.Drawing.Size(416, 136)
        Me.CommishControl.TabIndex = 0
        Me.CommishControl.UseTabBackground = False
        '
        'grpBidderInfo
        '
        Me.grpBidderInfo.BackColor = System.Drawing.Color.Transparent
        Me.grpBidderInfo.Controls.Add(Me.lblCoBroker)
        Me.grpBidderInfo.Controls.Add(Me.cmbCoBroker)
        Me.grpBidderInfo.Controls.Add(Me.cmdEmailCoBroker)
        Me.grpBidderInfo.Controls.Add(Me.cmdFaxCoBroker)
        Me.grpBidderInfo.Controls.Add(Me.cmdCoBroker)
        Me.grpBidderInfo.Controls.Add(Me.lblBroker)
        Me.grpBidderInfo.Controls.Add(Me.cmbBroker)
        Me.grpBidderInfo.Controls.Add(Me.cmdEmailBroker)
        Me.grpBidderInfo.Controls.Add(Me.cmdFaxBroker)
        Me.grpBidderInfo.Controls.Add(Me.cmdBroker)
        Me.grpBidderInfo.Controls.Add(Me.cmbTenant)
        Me.grpBidderInfo.Controls.Add(Me.cmdEmailTenant)
        Me.grpBidderInfo.Controls.Add(Me.cmdFaxTenant)
        Me.grpBidderInfo.Controls.Add(Me.lblTenant)
        Me.grpBidderInfo.Controls.Add(Me.cmdTenant)
        Me.grpBidderInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpBidderInfo.Location = New System.Drawing.Point(0, 0)
        Me.grpBidderInfo.Name = "grpBidderInfo"
        Me.grpBidderInfo.Size = New System.Drawing.Size(560, 64)
        Me.grpBidderInfo.TabIndex = 508
        Me.grpBidderInfo.Text = "Tenant Info"
        Me.grpBidderInfo.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblCoBroker
        '
        Me.lblCoBroker.AutoSize = True
        Me.lblCoBroker.BackColor = System.Drawing.Color.Transparent
        Me.lblCoBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoBroker.ForeColor = System.Drawing.Color.Black
        Me.lblCoBroker.Location = New System.Drawing.Point(96, 40)
        Me.lblCoBroker.Name = "lblCoBroker"
        Me.lblCoBroker.Size = New System.Drawing.Size(52, 16)
        Me.lblCoBroker.TabIndex = 560
        Me.lblCoBroker.Text = "CoBroker"
        Me.lblCoBroker.Visible = False
        '
        'cmbCoBroker
        '
        Me.cmbCoBroker.Location = New System.Drawing.Point(152, 40)
        Me.cmbCoBroker.Name = "cmbCoBroker"
        Me.cmbCoBroker.Size = New System.Drawing.Size(280, 20)
        Me.cmbCoBroker.TabIndex = 495
        Me.cmbCoBroker.Visible = False
        '
        'cmdEmailCoBroker
        '
        Me.cmdEmailCoBroker.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdEmailCoBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmailCoBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEmailCoBroker.Location = New System.Drawing.Point(488, 40)
        Me.cmdEmailCoBroker.Name = "cmdEmailCoBroker"
        Me.cmdEmailCoBroker.Size = New System.Drawing.Size(40, 21)
        Me.cmdEmailCoBroker.TabIndex = 505
        Me.cmdEmailCoBroker.Text = "@"
        Me.cmdEmailCoBroker.Visible = False
        '
        'cmdFaxCoBroker
        '
        Me.cmdFaxCoBroker.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdFaxCoBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFaxCoBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFaxCoBroker.Location = New System.Drawing.Point(440, 40)
        Me.cmdFaxCoBroker.Name = "cmdFaxCoBroker"
        Me.cmdFaxCoBroker.Size = New System.Drawing.Size(40, 21)
        Me.cmdFaxCoBroker.TabIndex = 500
        Me.cmdFaxCoBroker.Text = "Fax"
        Me.cmdFaxCoBroker.Visible = False
        '
        'cmdCoBroker
        '
        Me.cmdCoBroker.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdCoBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCoBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCoBroker.Location = New System.Drawing.Point(64, 40)
        Me.cmdCoBroker.Name = "cmdCoBroker"
        Me.cmdCoBroker.Size = New System.Drawing.Size(72, 21)
        Me.cmdCoBroker.TabIndex = 490
        Me.cmdCoBroker.Text = "CoBroker"
        Me.cmdCoBroker.Visible = False
        '
        'lblBroker
        '
        Me.lblBroker.AutoSize = True
        Me.lblBroker.BackColor = System.Drawing.Color.Transparent
        Me.lblBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBroker.ForeColor = System.Drawing.Color.Black
        Me.lblBroker.Location = New System.Drawing.Point(96, 42)
        Me.lblBroker.Name = "lblBroker"
        Me.lblBroker.Size = New System.Drawing.Size(38, 16)
        Me.lblBroker.TabIndex = 555
        Me.lblBroker.Text = "Broker"
        Me.lblBroker.Visible = False
        '
        'cmbBroker
        '
        Me.cmbBroker.Location = New System.Drawing.Point(152, 40)
        Me.cmbBroker.Name = "cmbBroker"
        Me.cmbBroker.Size = New System.Drawing.Size(280, 20)
        Me.cmbBroker.TabIndex = 554
        Me.cmbBroker.Visible = False
        '
        'cmdEmailBroker
        '
        Me.cmdEmailBroker.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdEmailBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmailBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEmailBroker.Location = New System.Drawing.Point(488, 40)
        Me.cmdEmailBroker.Name = "cmdEmailBroker"
        Me.cmdEmailBroker.Size = New System.Drawing.Size(40, 21)
        Me.cmdEmailBroker.TabIndex = 553
        Me.cmdEmailBroker.Text = "@"
        Me.cmdEmailBroker.Visible = False
        '
        'cmdFaxBroker
        '
        Me.cmdFaxBroker.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdFaxBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFaxBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFaxBroker.Location = New System.Drawing.Point(440, 40)
        Me.cmdFaxBroker.Name = "cmdFaxBroker"
        Me.cmdFaxBroker.Size = New System.Drawing.Size(40, 21)
        Me.cmdFaxBroker.TabIndex = 552
        Me.cmdFaxBroker.Text = "Fax"
        Me.cmdFaxBroker.Visible = False
        '
        'cmdBroker
        '
        Me.cmdBroker.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBroker.Location = New System.Drawing.Point(64, 40)
        Me.cmdBroker.Name = "cmdBroker"
        Me.cmdBroker.Size = New System.Drawing.Size(72, 21)
        Me.cmdBroker.TabIndex = 551
        Me.cmdBroker.Text = "Broker"
        Me.cmdBroker.Visible = False
        '
        'cmbTenant
        '
        Me.cmbTenant.Location = New System.Drawing.Point(152, 16)
        Me.cmbTenant.Name = "cmbTenant"
        Me.cmbTenant.Size = New System.Drawing.Size(280, 20)
        Me.cmbTenant.TabIndex = 475
        '
        'cmdEmailTenant
        '
        Me.cmdEmailTenant.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdEmailTenant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmailTenant.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEmailTenant.Location = New System.Drawing.Point(488, 16)
        Me.cmdEmailTenant.Name = "cmdEmailTenant"
        Me.cmdEmailTenant.Size = New System.Drawing.Size(40, 21)
        Me.cmdEmailTenant.TabIndex = 485
        Me.cmdEmailTenant.Text = "@"
        '
        'cmdFaxTenant
        '
        Me.cmdFaxTenant.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdFaxTenant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFaxTenant.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFaxTenant.Location = New System.Drawing.Point(440, 16)
        Me.cmdFaxTenant.Name = "cmdFaxTenant"
        Me.cmdFaxTenant.Size = New System.Drawing.Size(40, 21)
        Me.cmdFaxTenant.TabIndex = 480
        Me.cmdFaxTenant.Text = "Fax"
        '
        'lblTenant
        '
        Me.lblTenant.AutoSize = True
        Me.lblTenant.BackColor = System.Drawing.Color.Transparent
        Me.lblTenant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTenant.ForeColor = System.Drawing.Color.Black
        Me.lblTenant.Location = New System.Drawing.Point(96, 18)
        Me.lblTenant.Name = "lblTenant"
        Me.lblTenant.Size = New System.Drawing.Size(39, 16)
        Me.lblTenant.TabIndex = 550
        Me.lblTenant.Text = "Tenant"
        '
        'cmdTenant
        '
        Me.cmdTenant.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdTenant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTenant.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdTenant.Location = New System.Drawing.Point(64, 16)
        Me.cmdTenant.Name = "cmdTenant"
        Me.cmdTenant.Size = New System.Drawing.Size(72, 21)
        Me.cmdTenant.TabIndex = 470
        Me.cmdTenant.Text = "Tenant"
        '
        'cmdBank
        '
        Me.cmdBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBank.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBank.Location = New System.Drawing.Point(64, 12)
        Me.cmdBank.Name = "cmdBank"
        Me.cmdBank.Size = New System.Drawing.Size(72, 21)
        Me.cmdBank.TabIndex = 463
        Me.cmdBank.Text = "Bank"
        '
        'TransLeaseDetailsControl
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.BackPanel)
        Me.Name = "TransLeaseDetailsControl"
        Me.Size = New System.Drawing.Size(560, 305)
        CType(Me.gexQuoteDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexBankDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.tabOffers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOffers.ResumeLayout(False)
        Me.UiTabPage5.ResumeLayout(False)
        Me.UiTabPage3.ResumeLayout(False)
        CType(Me.gexOfferHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage1.ResumeLayout(False)
        Me.UiTabPage4.ResumeLayout(False)
        CType(Me.GridEXTransNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage2.ResumeLayout(False)
        Me.UiTabPage6.ResumeLayout(False)
        CType(Me.grpBidderInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBidderInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
