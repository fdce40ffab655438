Imports FenriLio
Imports FenriLio.Enums
Imports TalneVio.[Global]
Imports TalneVio.[Global].Functions
Imports RalneTo.RalneTo
Imports ZallaLix.ZallaLix
Imports SRBusinessLogic.SRBusinessLogic.Transaction
Imports Janus.Windows.GridEX
Partial Class TransBidDetailsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox
        Me.tabBid = New Janus.Windows.UI.Tab.UITab
        Me.tabBid1 = New Janus.Windows.UI.Tab.UITabPage
        Me.txtDateClosing = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.SrLabel15 = New SRCustomControls.SRLabel
        Me.txtBidClosingDays = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel14 = New SRCustomControls.SRLabel
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.txtBidDueDiligencePeriod = New SRCustomControls.SRTextBoxNumber
        Me.lblMortgageContingency2 = New SRCustomControls.SRLabel
        Me.txtBidMortgageContingency = New SRCustomControls.SRTextBoxCurrency
        Me.chkMortgageContingency = New SRCustomControls.SRCheckBox
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.txtBidSecondDeposit = New SRCustomControls.SRTextBoxCurrency
        Me.txtDateBid = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.txtDateBuyerBidLastDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.txtBidBuyerLastPrice = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.txtDateSellerLast = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.txtSellerLastPrice = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.txtBidInitialDeposit = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtBidFees = New SRCustomControls.SRTextBoxCurrency
        Me.txtBidPrice = New SRCustomControls.SRTextBoxCurrency
        Me.cmbBidStatus = New SRCustomControls.SRUIComboBox
        Me.SrLabel12 = New SRCustomControls.SRLabel
        Me.SrLabel11 = New SRCustomControls.SRLabel
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.tabBid2 = New Janus.Windows.UI.Tab.UITabPage
        Me.gexBidHistory = New Janus.Windows.GridEX.GridEX
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.fvCustomAttributes = New TalneVio.FieldValueContainerControl
        Me.tabBid3 = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdBidNoteSave = New SRCustomControls.SRButton
        Me.cmdBidNoteNew = New SRCustomControls.SRButton
        Me.cmdBidNoteDelete = New SRCustomControls.SRButton
        Me.GridEXTransNotes = New Janus.Windows.GridEX.GridEX
        Me.txtNotes = New SRCustomControls.SRTextBox
        Me.tabBid4 = New Janus.Windows.UI.Tab.UITabPage
        Me.BidDocControl = New TalneVio.DocumentControl
        Me.CommissionTab = New Janus.Windows.UI.Tab.UITabPage
        Me.CommishControl = New TalneVio.CommissionControl
        Me.grpBidderInfo = New Janus.Windows.EditControls.UIGroupBox
        Me.cmbBroker = New SRCustomControls.SRUIComboBox
        Me.cmbBidder = New SRCustomControls.SRUIComboBox
        Me.cmdEmailBroker = New SRCustomControls.SRButton
        Me.cmdFaxBroker = New SRCustomControls.SRButton
        Me.cmdEmailBidder = New SRCustomControls.SRButton
        Me.cmdFaxBidder = New SRCustomControls.SRButton
        Me.lblBidder = New SRCustomControls.SRLabel
        Me.lblBroker = New SRCustomControls.SRLabel
        Me.cmdBidder = New SRCustomControls.SRButton
        Me.cmdBroker = New SRCustomControls.SRButton
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.tabBid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBid.SuspendLayout()
        Me.tabBid1.SuspendLayout()
        Me.tabBid2.SuspendLayout()
        CType(Me.gexBidHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage1.SuspendLayout()
        Me.tabBid3.SuspendLayout()
        CType(Me.GridEXTransNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBid4.SuspendLayout()
        Me.CommissionTab.SuspendLayout()
        CType(Me.grpBidderInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBidderInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.BackPanel.Controls.Add(Me.tabBid)
        Me.BackPanel.Controls.Add(Me.grpBidderInfo)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(560, 550)
        Me.BackPanel.TabIndex = 506
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.VS2005
        '
        'tabBid
        '
        Me.tabBid.BackColor = System.Drawing.Color.Transparent
        Me.tabBid.Controls.Add(Me.tabBid1)
        Me.tabBid.Controls.Add(Me.tabBid2)
        Me.tabBid.Controls.Add(Me.UiTabPage1)
        Me.tabBid.Controls.Add(Me.tabBid3)
        Me.tabBid.Controls.Add(Me.tabBid4)
        Me.tabBid.Controls.Add(Me.CommissionTab)
        Me.tabBid.Location = New System.Drawing.Point(0, 64)
        Me.tabBid.Name = "tabBid"
        Me.tabBid.Size = New System.Drawing.Size(560, 240)
        Me.tabBid.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabBid.TabIndex = 0
        Me.tabBid.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.tabBid1, Me.tabBid2, Me.UiTabPage1, Me.tabBid3, Me.tabBid4, Me.CommissionTab})
        Me.tabBid.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'tabBid1
        '
        Me.tabBid1.Controls.Add(Me.txtDateClosing)
        Me.tabBid1.Controls.Add(Me.SrLabel15)
        Me.tabBid1.Controls.Add(Me.txtBidClosingDays)
        Me.tabBid1.Controls.Add(Me.SrLabel14)
        Me.tabBid1.Controls.Add(Me.SrLabel13)
        Me.tabBid1.Controls.Add(Me.txtBidDueDiligencePeriod)
        Me.tabBid1.Controls.Add(Me.lblMortgageContingency2)
        Me.tabBid1.Controls.Add(Me.txtBidMortgageContingency)
        Me.tabBid1.Controls.Add(Me.chkMortgageContingency)
        Me.tabBid1.Controls.Add(Me.SrLabel9)
        Me.tabBid1.Controls.Add(Me.txtBidSecondDeposit)
        Me.tabBid1.Controls.Add(Me.txtDateBid)
        Me.tabBid1.Controls.Add(Me.txtDateBuyerBidLastDate)
        Me.tabBid1.Controls.Add(Me.SrLabel7)
        Me.tabBid1.Controls.Add(Me.txtBidBuyerLastPrice)
        Me.tabBid1.Controls.Add(Me.SrLabel8)
        Me.tabBid1.Controls.Add(Me.txtDateSellerLast)
        Me.tabBid1.Controls.Add(Me.SrLabel6)
        Me.tabBid1.Controls.Add(Me.txtSellerLastPrice)
        Me.tabBid1.Controls.Add(Me.SrLabel5)
        Me.tabBid1.Controls.Add(Me.SrLabel3)
        Me.tabBid1.Controls.Add(Me.SrLabel2)
        Me.tabBid1.Controls.Add(Me.txtBidInitialDeposit)
        Me.tabBid1.Controls.Add(Me.SrLabel1)
        Me.tabBid1.Controls.Add(Me.txtBidFees)
        Me.tabBid1.Controls.Add(Me.txtBidPrice)
        Me.tabBid1.Controls.Add(Me.cmbBidStatus)
        Me.tabBid1.Controls.Add(Me.SrLabel12)
        Me.tabBid1.Controls.Add(Me.SrLabel11)
        Me.tabBid1.Controls.Add(Me.SrLabel4)
        Me.tabBid1.Location = New System.Drawing.Point(1, 21)
        Me.tabBid1.Name = "tabBid1"
        Me.tabBid1.Size = New System.Drawing.Size(558, 218)
        Me.tabBid1.TabIndex = 0
        Me.tabBid1.Text = "Bid Information                                                                  "
        '
        'txtDateClosing
        '
        Me.txtDateClosing.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtDateClosing.DropDownCalendar.Name = ""
        Me.txtDateClosing.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.txtDateClosing.DropDownCalendar.TabIndex = 0
        Me.txtDateClosing.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        Me.txtDateClosing.Location = New System.Drawing.Point(440, 96)
        Me.txtDateClosing.Name = "txtDateClosing"
        Me.txtDateClosing.Size = New System.Drawing.Size(112, 20)
        Me.txtDateClosing.TabIndex = 14
        Me.txtDateClosing.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        '
        'SrLabel15
        '
        Me.SrLabel15.AutoSize = True
        Me.SrLabel15.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel15.ForeColor = System.Drawing.Color.Black
        Me.SrLabel15.Location = New System.Drawing.Point(392, 98)
        Me.SrLabel15.Name = "SrLabel15"
        Me.SrLabel15.Size = New System.Drawing.Size(43, 16)
        Me.SrLabel15.TabIndex = 467
        Me.SrLabel15.Text = "Days or"
        '
        'txtBidClosingDays
        '
        Me.txtBidClosingDays.AutoScroll = False
        Me.txtBidClosingDays.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBidClosingDays.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBidClosingDays.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBidClosingDays.EditMode = Janus.Windows.GridEX.NumericEditMode.CommercialMode
        Me.txtBidClosingDays.FormatString = "#,##0"
        Me.txtBidClosingDays.Location = New System.Drawing.Point(336, 96)
        Me.txtBidClosingDays.Name = "txtBidClosingDays"
        Me.txtBidClosingDays.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtBidClosingDays.Size = New System.Drawing.Size(56, 20)
        Me.txtBidClosingDays.TabIndex = 13
        Me.txtBidClosingDays.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBidClosingDays.Value = Nothing
        '
        'SrLabel14
        '
        Me.SrLabel14.AutoSize = True
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.Location = New System.Drawing.Point(256, 98)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(69, 16)
        Me.SrLabel14.TabIndex = 465
        Me.SrLabel14.Text = "Closing Date"
        Me.SrLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel13
        '
        Me.SrLabel13.AutoSize = True
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(392, 74)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(30, 16)
        Me.SrLabel13.TabIndex = 464
        Me.SrLabel13.Text = "Days"
        '
        'txtBidDueDiligencePeriod
        '
        Me.txtBidDueDiligencePeriod.AutoScroll = False
        Me.txtBidDueDiligencePeriod.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBidDueDiligencePeriod.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBidDueDiligencePeriod.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBidDueDiligencePeriod.EditMode = Janus.Windows.GridEX.NumericEditMode.CommercialMode
        Me.txtBidDueDiligencePeriod.FormatString = "#,##0"
        Me.txtBidDueDiligencePeriod.Location = New System.Drawing.Point(336, 72)
        Me.txtBidDueDiligencePeriod.Name = "txtBidDueDiligencePeriod"
        Me.txtBidDueDiligencePeriod.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtBidDueDiligencePeriod.Size = New System.Drawing.Size(56, 20)
        Me.txtBidDueDiligencePeriod.TabIndex = 12
        Me.txtBidDueDiligencePeriod.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBidDueDiligencePeriod.Value = Nothing
        '
        'lblMortgageContingency2
        '
        Me.lblMortgageContingency2.AutoSize = True
        Me.lblMortgageContingency2.BackColor = System.Drawing.Color.Transparent
        Me.lblMortgageContingency2.Enabled = False
        Me.lblMortgageContingency2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMortgageContingency2.ForeColor = System.Drawing.Color.Black
        Me.lblMortgageContingency2.Location = New System.Drawing.Point(296, 194)
        Me.lblMortgageContingency2.Name = "lblMortgageContingency2"
        Me.lblMortgageContingency2.Size = New System.Drawing.Size(37, 16)
        Me.lblMortgageContingency2.TabIndex = 462
        Me.lblMortgageContingency2.Text = "--up to"
        '
        'txtBidMortgageContingency
        '
        Me.txtBidMortgageContingency.AutoScroll = False
        Me.txtBidMortgageContingency.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBidMortgageContingency.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBidMortgageContingency.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBidMortgageContingency.BackColor = System.Drawing.Color.White
        Me.txtBidMortgageContingency.EditMode = Janus.Windows.GridEX.NumericEditMode.CommercialMode
        Me.txtBidMortgageContingency.Enabled = False
        Me.txtBidMortgageContingency.ForeColor = System.Drawing.Color.Black
        Me.txtBidMortgageContingency.FormatString = "$#,##0;($#,##0)"
        Me.txtBidMortgageContingency.Location = New System.Drawing.Point(336, 192)
        Me.txtBidMortgageContingency.Name = "txtBidMortgageContingency"
        Me.txtBidMortgageContingency.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtBidMortgageContingency.Size = New System.Drawing.Size(104, 20)
        Me.txtBidMortgageContingency.TabIndex = 17
        Me.txtBidMortgageContingency.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBidMortgageContingency.Value = Nothing
        '
        'chkMortgageContingency
        '
        Me.chkMortgageContingency.BackColor = System.Drawing.Color.Transparent
        Me.chkMortgageContingency.ForeColor = System.Drawing.Color.Black
        Me.chkMortgageContingency.Location = New System.Drawing.Point(272, 168)
        Me.chkMortgageContingency.Name = "chkMortgageContingency"
        Me.chkMortgageContingency.Size = New System.Drawing.Size(136, 24)
        Me.chkMortgageContingency.TabIndex = 16
        Me.chkMortgageContingency.Text = "Mortgage Contingency"
        '
        'SrLabel9
        '
        Me.SrLabel9.AutoSize = True
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(248, 34)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(84, 16)
        Me.SrLabel9.TabIndex = 459
        Me.SrLabel9.Text = "Second Deposit"
        '
        'txtBidSecondDeposit
        '
        Me.txtBidSecondDeposit.AutoScroll = False
        Me.txtBidSecondDeposit.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBidSecondDeposit.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBidSecondDeposit.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBidSecondDeposit.BackColor = System.Drawing.Color.White
        Me.txtBidSecondDeposit.EditMode = Janus.Windows.GridEX.NumericEditMode.CommercialMode
        Me.txtBidSecondDeposit.ForeColor = System.Drawing.Color.Black
        Me.txtBidSecondDeposit.FormatString = "$#,##0;($#,##0)"
        Me.txtBidSecondDeposit.Location = New System.Drawing.Point(336, 32)
        Me.txtBidSecondDeposit.Name = "txtBidSecondDeposit"
        Me.txtBidSecondDeposit.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtBidSecondDeposit.Size = New System.Drawing.Size(144, 20)
        Me.txtBidSecondDeposit.TabIndex = 11
        Me.txtBidSecondDeposit.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBidSecondDeposit.Value = Nothing
        '
        'txtDateBid
        '
        Me.txtDateBid.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtDateBid.DropDownCalendar.Name = ""
        Me.txtDateBid.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.txtDateBid.DropDownCalendar.TabIndex = 0
        Me.txtDateBid.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        Me.txtDateBid.Location = New System.Drawing.Point(96, 32)
        Me.txtDateBid.Name = "txtDateBid"
        Me.txtDateBid.Size = New System.Drawing.Size(144, 20)
        Me.txtDateBid.TabIndex = 4
        Me.txtDateBid.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        '
        'txtDateBuyerBidLastDate
        '
        Me.txtDateBuyerBidLastDate.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtDateBuyerBidLastDate.DropDownCalendar.Name = ""
        Me.txtDateBuyerBidLastDate.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.txtDateBuyerBidLastDate.DropDownCalendar.TabIndex = 0
        Me.txtDateBuyerBidLastDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        Me.txtDateBuyerBidLastDate.Location = New System.Drawing.Point(96, 160)
        Me.txtDateBuyerBidLastDate.Name = "txtDateBuyerBidLastDate"
        Me.txtDateBuyerBidLastDate.Size = New System.Drawing.Size(144, 20)
        Me.txtDateBuyerBidLastDate.TabIndex = 8
        Me.txtDateBuyerBidLastDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        '
        'SrLabel7
        '
        Me.SrLabel7.AutoSize = True
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(16, 160)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel7.TabIndex = 454
        Me.SrLabel7.Text = "Last Bid Date"
        '
        'txtBidBuyerLastPrice
        '
        Me.txtBidBuyerLastPrice.AutoScroll = False
        Me.txtBidBuyerLastPrice.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBidBuyerLastPrice.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBidBuyerLastPrice.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBidBuyerLastPrice.BackColor = System.Drawing.Color.White
        Me.txtBidBuyerLastPrice.EditMode = Janus.Windows.GridEX.NumericEditMode.CommercialMode
        Me.txtBidBuyerLastPrice.ForeColor = System.Drawing.Color.Black
        Me.txtBidBuyerLastPrice.FormatString = "$#,##0;($#,##0)"
        Me.txtBidBuyerLastPrice.Location = New System.Drawing.Point(96, 136)
        Me.txtBidBuyerLastPrice.Name = "txtBidBuyerLastPrice"
        Me.txtBidBuyerLastPrice.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtBidBuyerLastPrice.Size = New System.Drawing.Size(144, 20)
        Me.txtBidBuyerLastPrice.TabIndex = 7
        Me.txtBidBuyerLastPrice.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBidBuyerLastPrice.Value = Nothing
        '
        'SrLabel8
        '
        Me.SrLabel8.AutoSize = True
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(8, 136)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(78, 16)
        Me.SrLabel8.TabIndex = 452
        Me.SrLabel8.Text = "Buyer Last Bid"
        '
        'txtDateSellerLast
        '
        Me.txtDateSellerLast.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtDateSellerLast.DropDownCalendar.Name = ""
        Me.txtDateSellerLast.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.txtDateSellerLast.DropDownCalendar.TabIndex = 0
        Me.txtDateSellerLast.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        Me.txtDateSellerLast.Location = New System.Drawing.Point(96, 96)
        Me.txtDateSellerLast.Name = "txtDateSellerLast"
        Me.txtDateSellerLast.Nullable = True
        Me.txtDateSellerLast.Size = New System.Drawing.Size(144, 20)
        Me.txtDateSellerLast.TabIndex = 6
        Me.txtDateSellerLast.Value = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.txtDateSellerLast.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        '
        'SrLabel6
        '
        Me.SrLabel6.AutoSize = True
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(8, 96)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(81, 16)
        Me.SrLabel6.TabIndex = 450
        Me.SrLabel6.Text = "Last Offer Date"
        '
        'txtSellerLastPrice
        '
        Me.txtSellerLastPrice.AutoScroll = False
        Me.txtSellerLastPrice.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSellerLastPrice.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSellerLastPrice.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtSellerLastPrice.BackColor = System.Drawing.Color.White
        Me.txtSellerLastPrice.EditMode = Janus.Windows.GridEX.NumericEditMode.CommercialMode
        Me.txtSellerLastPrice.ForeColor = System.Drawing.Color.Black
        Me.txtSellerLastPrice.FormatString = "$#,##0;($#,##0)"
        Me.txtSellerLastPrice.Location = New System.Drawing.Point(96, 72)
        Me.txtSellerLastPrice.Name = "txtSellerLastPrice"
        Me.txtSellerLastPrice.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtSellerLastPrice.Size = New System.Drawing.Size(144, 20)
        Me.txtSellerLastPrice.TabIndex = 5
        Me.txtSellerLastPrice.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtSellerLastPrice.Value = Nothing
        '
        'SrLabel5
        '
        Me.SrLabel5.AutoSize = True
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(0, 72)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(86, 16)
        Me.SrLabel5.TabIndex = 448
        Me.SrLabel5.Text = "Seller Last Offer"
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(248, 66)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(80, 32)
        Me.SrLabel3.TabIndex = 447
        Me.SrLabel3.Text = "Due Diligence Period"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel2
        '
        Me.SrLabel2.AutoSize = True
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(256, 10)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel2.TabIndex = 445
        Me.SrLabel2.Text = "Initial Deposit"
        '
        'txtBidInitialDeposit
        '
        Me.txtBidInitialDeposit.AutoScroll = False
        Me.txtBidInitialDeposit.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBidInitialDeposit.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBidInitialDeposit.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBidInitialDeposit.BackColor = System.Drawing.Color.White
        Me.txtBidInitialDeposit.EditMode = Janus.Windows.GridEX.NumericEditMode.CommercialMode
        Me.txtBidInitialDeposit.ForeColor = System.Drawing.Color.Black
        Me.txtBidInitialDeposit.FormatString = "$#,##0;($#,##0)"
        Me.txtBidInitialDeposit.Location = New System.Drawing.Point(336, 8)
        Me.txtBidInitialDeposit.Name = "txtBidInitialDeposit"
        Me.txtBidInitialDeposit.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtBidInitialDeposit.Size = New System.Drawing.Size(144, 20)
        Me.txtBidInitialDeposit.TabIndex = 10
        Me.txtBidInitialDeposit.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBidInitialDeposit.Value = Nothing
        '
        'SrLabel1
        '
        Me.SrLabel1.AutoSize = True
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(280, 138)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(49, 16)
        Me.SrLabel1.TabIndex = 443
        Me.SrLabel1.Text = "Bid Fees"
        '
        'txtBidFees
        '
        Me.txtBidFees.AutoScroll = False
        Me.txtBidFees.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBidFees.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBidFees.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBidFees.BackColor = System.Drawing.Color.White
        Me.txtBidFees.EditMode = Janus.Windows.GridEX.NumericEditMode.CommercialMode
        Me.txtBidFees.ForeColor = System.Drawing.Color.Black
        Me.txtBidFees.FormatString = "$#,##0;($#,##0)"
        Me.txtBidFees.Location = New System.Drawing.Point(336, 136)
        Me.txtBidFees.Name = "txtBidFees"
        Me.txtBidFees.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtBidFees.Size = New System.Drawing.Size(144, 20)
        Me.txtBidFees.TabIndex = 15
        Me.txtBidFees.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBidFees.Value = Nothing
        '
        'txtBidPrice
        '
        Me.txtBidPrice.AutoScroll = False
        Me.txtBidPrice.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBidPrice.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBidPrice.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBidPrice.EditMode = Janus.Windows.GridEX.NumericEditMode.CommercialMode
        Me.txtBidPrice.ForeColor = System.Drawing.Color.Black
        Me.txtBidPrice.FormatString = "$#,##0;($#,##0)"
        Me.txtBidPrice.Location = New System.Drawing.Point(96, 8)
        Me.txtBidPrice.Name = "txtBidPrice"
        Me.txtBidPrice.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtBidPrice.Size = New System.Drawing.Size(144, 20)
        Me.txtBidPrice.TabIndex = 3
        Me.txtBidPrice.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBidPrice.Value = Nothing
        '
        'cmbBidStatus
        '
        Me.cmbBidStatus.BackColor = System.Drawing.Color.White
        Me.cmbBidStatus.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbBidStatus.Location = New System.Drawing.Point(96, 192)
        Me.cmbBidStatus.Name = "cmbBidStatus"
        Me.cmbBidStatus.Size = New System.Drawing.Size(144, 20)
        Me.cmbBidStatus.TabIndex = 9
        '
        'SrLabel12
        '
        Me.SrLabel12.AutoSize = True
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(8, 34)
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
        Me.SrLabel11.Location = New System.Drawing.Point(48, 192)
        Me.SrLabel11.Name = "SrLabel11"
        Me.SrLabel11.Size = New System.Drawing.Size(36, 16)
        Me.SrLabel11.TabIndex = 18
        Me.SrLabel11.Text = "Status"
        '
        'SrLabel4
        '
        Me.SrLabel4.AutoSize = True
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(24, 10)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(63, 16)
        Me.SrLabel4.TabIndex = 0
        Me.SrLabel4.Text = "Original Bid"
        '
        'tabBid2
        '
        Me.tabBid2.Controls.Add(Me.gexBidHistory)
        Me.tabBid2.Location = New System.Drawing.Point(1, 21)
        Me.tabBid2.Name = "tabBid2"
        Me.tabBid2.Size = New System.Drawing.Size(558, 218)
        Me.tabBid2.TabIndex = 7
        Me.tabBid2.Text = "Bid History                                                                      "
        Me.tabBid2.Visible = False
        '
        'gexBidHistory
        '
        Me.gexBidHistory.Location = New System.Drawing.Point(16, 16)
        Me.gexBidHistory.Name = "gexBidHistory"
        Me.gexBidHistory.Size = New System.Drawing.Size(520, 144)
        Me.gexBidHistory.TabIndex = 0
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.fvCustomAttributes)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Size = New System.Drawing.Size(558, 218)
        Me.UiTabPage1.TabIndex = 10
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
        Me.fvCustomAttributes.TabIndex = 3
        Me.fvCustomAttributes.UseTabBackground = False
        '
        'tabBid3
        '
        Me.tabBid3.Controls.Add(Me.cmdBidNoteSave)
        Me.tabBid3.Controls.Add(Me.cmdBidNoteNew)
        Me.tabBid3.Controls.Add(Me.cmdBidNoteDelete)
        Me.tabBid3.Controls.Add(Me.GridEXTransNotes)
        Me.tabBid3.Controls.Add(Me.txtNotes)
        Me.tabBid3.Location = New System.Drawing.Point(1, 21)
        Me.tabBid3.Name = "tabBid3"
        Me.tabBid3.Size = New System.Drawing.Size(558, 218)
        Me.tabBid3.TabIndex = 8
        Me.tabBid3.Text = "Notes"
        Me.tabBid3.Visible = False
        '
        'cmdBidNoteSave
        '
        Me.cmdBidNoteSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBidNoteSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBidNoteSave.Location = New System.Drawing.Point(16, 168)
        Me.cmdBidNoteSave.Name = "cmdBidNoteSave"
        Me.cmdBidNoteSave.Size = New System.Drawing.Size(56, 21)
        Me.cmdBidNoteSave.TabIndex = 467
        Me.cmdBidNoteSave.Text = "Save"
        '
        'cmdBidNoteNew
        '
        Me.cmdBidNoteNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBidNoteNew.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBidNoteNew.Location = New System.Drawing.Point(80, 168)
        Me.cmdBidNoteNew.Name = "cmdBidNoteNew"
        Me.cmdBidNoteNew.Size = New System.Drawing.Size(56, 21)
        Me.cmdBidNoteNew.TabIndex = 466
        Me.cmdBidNoteNew.Text = "New"
        '
        'cmdBidNoteDelete
        '
        Me.cmdBidNoteDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBidNoteDelete.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBidNoteDelete.Location = New System.Drawing.Point(144, 168)
        Me.cmdBidNoteDelete.Name = "cmdBidNoteDelete"
        Me.cmdBidNoteDelete.Size = New System.Drawing.Size(56, 21)
        Me.cmdBidNoteDelete.TabIndex = 465
        Me.cmdBidNoteDelete.Text = "Delete"
        '
        'GridEXTransNotes
        '
        Me.GridEXTransNotes.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXTransNotes.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXTransNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEXTransNotes.Location = New System.Drawing.Point(16, 64)
        Me.GridEXTransNotes.Name = "GridEXTransNotes"
        Me.GridEXTransNotes.Size = New System.Drawing.Size(528, 96)
        Me.GridEXTransNotes.TabIndex = 2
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
        'tabBid4
        '
        Me.tabBid4.Controls.Add(Me.BidDocControl)
        Me.tabBid4.Location = New System.Drawing.Point(1, 21)
        Me.tabBid4.Name = "tabBid4"
        Me.tabBid4.Size = New System.Drawing.Size(558, 218)
        Me.tabBid4.TabIndex = 9
        Me.tabBid4.Text = "Bid Documents"
        Me.tabBid4.Visible = False
        '
        'BidDocControl
        '
        Me.BidDocControl.AllowEdit = True
        Me.BidDocControl.BackColor = System.Drawing.Color.Transparent
        Me.BidDocControl.DataSource = Nothing
        Me.BidDocControl.DocumentRefreshAfterEmail = False
        Me.BidDocControl.DocumentsControlHeight = 204
        Me.BidDocControl.DocumentsControlWidth = 414
        Me.BidDocControl.GridExHeight = 125
        Me.BidDocControl.GridExWidth = 392
        Me.BidDocControl.IsAddNew = False
        Me.BidDocControl.Location = New System.Drawing.Point(68, 8)
        Me.BidDocControl.Name = "BidDocControl"
        Me.BidDocControl.RefreshLists = True
        Me.BidDocControl.Size = New System.Drawing.Size(414, 204)
        Me.BidDocControl.TabIndex = 0
        Me.BidDocControl.UniqueCode = CType(0, Long)
        Me.BidDocControl.UseTabBackground = False
        '
        'CommissionTab
        '
        Me.CommissionTab.Controls.Add(Me.CommishControl)
        Me.CommissionTab.Location = New System.Drawing.Point(1, 21)
        Me.CommissionTab.Name = "CommissionTab"
        Me.CommissionTab.Size = New System.Drawing.Size(558, 218)
        Me.CommissionTab.TabIndex = 11
        Me.CommissionTab.Text = "Commission"
        '
        'CommishControl
        '
        Me.CommishControl.AllowEdit = True
        Me.CommishControl.BackColor = System.Drawing.Color.Transparent
        Me.CommishControl.DataSource = Nothing
        Me.CommishControl.IsAddNew = False
        Me.CommishControl.Location = New System.Drawing.Point(96, 40)
        Me.CommishControl.Name = "CommishControl"
        Me.CommishControl.RecordUniqueCode = 0
        Me.CommishControl.RefreshLists = True
        Me.CommishControl.Size = New System.Drawing.Size(432, 136)
        Me.CommishControl.TabIndex = 0
        Me.CommishControl.UseTabBackground = False
        '
        'grpBidderInfo
        '
        Me.grpBidderInfo.BackColor = System.Drawing.Color.Transparent
        Me.grpBidderInfo.Controls.Add(Me.cmbBroker)
        Me.grpBidderInfo.Controls.Add(Me.cmbBidder)
        Me.grpBidderInfo.Controls.Add(Me.cmdEmailBroker)
        Me.grpBidderInfo.Controls.Add(Me.cmdFaxBroker)
        Me.grpBidderInfo.Controls.Add(Me.cmdEmailBidder)
        Me.grpBidderInfo.Controls.Add(Me.cmdFaxBidder)
        Me.grpBidderInfo.Controls.Add(Me.lblBidder)
        Me.grpBidderInfo.Controls.Add(Me.lblBroker)
        Me.grpBidderInfo.Controls.Add(Me.cmdBidder)
        Me.grpBidderInfo.Controls.Add(Me.cmdBroker)
        Me.grpBidderInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpBidderInfo.Location = New System.Drawing.Point(0, 0)
        Me.grpBidderInfo.Name = "grpBidderInfo"
        Me.grpBidderInfo.Size = New System.Drawing.Size(560, 64)
        Me.grpBidderInfo.TabIndex = 460
        Me.grpBidderInfo.Text = "Bidder Info"
        Me.grpBidderInfo.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.VS2005
        '
        'cmbBroker
        '
        Me.cmbBroker.Location = New System.Drawing.Point(152, 40)
        Me.cmbBroker.Name = "cmbBroker"
        Me.cmbBroker.Size = New System.Drawing.Size(280, 20)
        Me.cmbBroker.TabIndex = 2
        '
        'cmbBidder
        '
        Me.cmbBidder.Location = New System.Drawing.Point(152, 16)
        Me.cmbBidder.Name = "cmbBidder"
        Me.cmbBidder.Size = New System.Drawing.Size(280, 20)
        Me.cmbBidder.TabIndex = 1
        '
        'cmdEmailBroker
        '
        Me.cmdEmailBroker.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdEmailBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmailBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEmailBroker.Location = New System.Drawing.Point(504, 40)
        Me.cmdEmailBroker.Name = "cmdEmailBroker"
        Me.cmdEmailBroker.Size = New System.Drawing.Size(48, 21)
        Me.cmdEmailBroker.TabIndex = 0
        Me.cmdEmailBroker.TabStop = False
        Me.cmdEmailBroker.Text = "@"
        '
        'cmdFaxBroker
        '
        Me.cmdFaxBroker.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdFaxBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFaxBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFaxBroker.Location = New System.Drawing.Point(448, 40)
        Me.cmdFaxBroker.Name = "cmdFaxBroker"
        Me.cmdFaxBroker.Size = New System.Drawing.Size(48, 21)
        Me.cmdFaxBroker.TabIndex = 0
        Me.cmdFaxBroker.TabStop = False
        Me.cmdFaxBroker.Text = "Fax"
        '
        'cmdEmailBidder
        '
        Me.cmdEmailBidder.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdEmailBidder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmailBidder.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEmailBidder.Location = New System.Drawing.Point(504, 16)
        Me.cmdEmailBidder.Name = "cmdEmailBidder"
        Me.cmdEmailBidder.Size = New System.Drawing.Size(48, 21)
        Me.cmdEmailBidder.TabIndex = 0
        Me.cmdEmailBidder.TabStop = False
        Me.cmdEmailBidder.Text = "@"
        '
        'cmdFaxBidder
        '
        Me.cmdFaxBidder.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmdFaxBidder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFaxBidder.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFaxBidder.Location = New System.Drawing.Point(448, 16)
        Me.cmdFaxBidder.Name = "cmdFaxBidder"
        Me.cmdFaxBidder.Size = New System.Drawing.Size(48, 21)
        Me.cmdFaxBidder.TabIndex = 0
        Me.cmdFaxBidder.TabStop = False
        Me.cmdFaxBidder.Text = "Fax"
        '
        'lblBidder
        '
        Me.lblBidder.BackColor = System.Drawing.Color.Transparent
        Me.lblBidder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBidder.ForeColor = System.Drawing.Color.Black
        Me.lblBidder.Location = New System.Drawing.Point(48, 16)
        Me.lblBidder.Name = "lblBidder"
        Me.lblBidder.Size = New System.Drawing.Size(88, 16)
        Me.lblBidder.TabIndex = 0
        Me.lblBidder.Text = "Bidder"
        Me.lblBidder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBroker
        '
        Me.lblBroker.BackColor = System.Drawing.Color.Transparent
        Me.lblBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBroker.ForeColor = System.Drawing.Color.Black
        Me.lblBroker.Location = New System.Drawing.Point(40, 40)
        Me.lblBroker.Name = "lblBroker"
        Me.lblBroker.Size = New System.Drawing.Size(96, 16)
        Me.lblBroker.TabIndex = 0
        Me.lblBroker.Text = "Broker"
        Me.lblBroker.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdBidder
        '
        Me.cmdBidder.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdBidder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBidder.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBidder.Location = New System.Drawing.Point(40, 16)
        Me.cmdBidder.Name = "cmdBidder"
        Me.cmdBidder.Size = New System.Drawing.Size(96, 21)
        Me.cmdBidder.TabIndex = 0
        Me.cmdBidder.TabStop = False
        Me.cmdBidder.Text = "Bidder"
        '
        'cmdBroker
        '
        Me.cmdBroker.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdBroker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBroker.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBroker.Location = New System.Drawing.Point(40, 40)
        Me.cmdBroker.Name = "cmdBroker"
        Me.cmdBroker.Size = New System.Drawing.Size(96, 21)
        Me.cmdBroker.TabIndex = 0
        Me.cmdBroker.TabStop = False
        Me.cmdBroker.Text = " Broker"
        '
        'TransBidDetailsControl
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.BackPanel)
        Me.Name = "TransBidDetailsControl"
        Me.Size = New System.Drawing.Size(560, 304)
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.tabBid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBid.ResumeLayout(False)
        Me.tabBid1.ResumeLayout(False)
        Me.tabBid2.ResumeLayout(False)
        CType(Me.gexBidHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage1.ResumeLayout(False)
        Me.tabBid3.ResumeLayout(False)
        CType(Me.GridEXTransNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBid4.ResumeLayout(False)
        Me.CommissionTab.ResumeLayout(False)
        CType(Me.grpBidderInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBidderInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents grpBidderInfo As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdEmailBroker As SRCustomControls.SRButton
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents tabBid As Janus.Windows.UI.Tab.UITab
    Friend WithEvents CommishControl As TalneVio.CommissionControl
    Friend WithEvents cmdFaxBroker As SRCustomControls.SRButton
    Friend WithEvents fvCustomAttributes As TalneVio.FieldValueContainerControl
    Friend WithEvents cmdEmailBidder As SRCustomControls.SRButton
    Friend WithEvents cmdFaxBidder As SRCustomControls.SRButton
    Friend WithEvents cmdBroker As SRCustomControls.SRButton
    Friend WithEvents cmdBidder As SRCustomControls.SRButton
    Friend WithEvents tabBid1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents txtDateClosing As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents txtBidClosingDays As SRCustomControls.SRTextBoxNumber
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents txtBidDueDiligencePeriod As SRCustomControls.SRTextBoxNumber
    Friend WithEvents cmdBidNoteDelete As SRCustomControls.SRButton
    Friend WithEvents lblMortgageContingency2 As SRCustomControls.SRLabel
    Friend WithEvents txtBidMortgageContingency As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents chkMortgageContingency As SRCustomControls.SRCheckBox
    Friend WithEvents cmdBidNoteNew As SRCustomControls.SRButton
    Friend WithEvents txtBidSecondDeposit As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents cmdBidNoteSave As SRCustomControls.SRButton
    Friend WithEvents GridEXTransNotes As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblBroker As SRCustomControls.SRLabel
    Friend WithEvents lblBidder As SRCustomControls.SRLabel
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents txtDateBid As Janus.Windows.CalendarCombo.CalendarCombo
    Public WithEvents cmbBroker As SRCustomControls.SRUIComboBox
    Public WithEvents cmbBidder As SRCustomControls.SRUIComboBox
    Friend WithEvents BidDocControl As TalneVio.DocumentControl
    Friend WithEvents tabBid4 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents tabBid3 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents gexBidHistory As Janus.Windows.GridEX.GridEX
    Friend WithEvents tabBid2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents cmbBidStatus As SRCustomControls.SRUIComboBox
    Friend WithEvents txtDateBuyerBidLastDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents txtBidPrice As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtBidFees As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents txtBidInitialDeposit As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtSellerLastPrice As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtBidBuyerLastPrice As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel14 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel13 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel9 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel7 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel15 As SRCustomControls.SRLabel
    Friend WithEvents txtDateSellerLast As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel12 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel11 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents CommissionTab As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents txtNotes As SRCustomControls.SRTextBox

End Class
