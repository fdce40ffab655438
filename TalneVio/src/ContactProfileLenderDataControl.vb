Imports SRCustomControls
Imports SRBusinessLogic
Imports ZallaLix


Partial Public Class ContactProfileLenderDataControl
    Inherits ContactProfileDataControl

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ContactProfileLenderDataControl))
        Dim UIComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BasePanel = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdMoreLenderInfo = New SRCustomControls.SRButton
        Me.grpPropertyType = New System.Windows.Forms.GroupBox
        Me.cmdStates = New SRCustomControls.SRButton
        Me.gexStates = New Janus.Windows.GridEX.GridEX
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.cmdPropertyTypes = New SRCustomControls.SRButton
        Me.gexPropertyTypes = New Janus.Windows.GridEX.GridEX
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.SrButton3 = New SRCustomControls.SRButton
        Me.GridEX3 = New Janus.Windows.GridEX.GridEX
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SrButton2 = New SRCustomControls.SRButton
        Me.GridEX2 = New Janus.Windows.GridEX.GridEX
        Me.grpNotes = New System.Windows.Forms.GroupBox
        Me.txtNotes = New SRCustomControls.SRTextBox
        Me.gbPermanent = New System.Windows.Forms.GroupBox
        Me.txtPermanentTermTo = New SRCustomControls.SRTextBoxNumber
        Me.txtPermanentTermFrom = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel45 = New System.Windows.Forms.Label
        Me.SrLabel46 = New System.Windows.Forms.Label
        Me.SrLabel44 = New System.Windows.Forms.Label
        Me.SrLabel43 = New System.Windows.Forms.Label
        Me.SrLabel4 = New System.Windows.Forms.Label
        Me.txtPermanentInterestRateTo = New SRCustomControls.SRTextBoxDecimal
        Me.txtPermanentInterestRateFrom = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel5 = New System.Windows.Forms.Label
        Me.chkPermanent = New SRCustomControls.SRCheckBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.cmdPermanentIndexes = New SRCustomControls.SRButton
        Me.gexPermanentIndexes = New Janus.Windows.GridEX.GridEX
        Me.cmbPermanentMaxAmort = New SRCustomControls.SRUIComboBoxNumber
        Me.SrLabel6 = New System.Windows.Forms.Label
        Me.SrLabel7 = New System.Windows.Forms.Label
        Me.SrLabel9 = New System.Windows.Forms.Label
        Me.SrLabel10 = New System.Windows.Forms.Label
        Me.SrLabel11 = New System.Windows.Forms.Label
        Me.txtPermanentSpreadRateTo = New SRCustomControls.SRTextBoxDecimal
        Me.txtPermanentSpreadRateFrom = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel39 = New System.Windows.Forms.Label
        Me.SrLabel40 = New System.Windows.Forms.Label
        Me.txtPermanentLoanAmountFrom = New SRCustomControls.SRTextBoxCurrency
        Me.txtPermanentLoanAmountTo = New SRCustomControls.SRTextBoxCurrency
        Me.gbShortTerm = New System.Windows.Forms.GroupBox
        Me.txtShortTermTermTo = New SRCustomControls.SRTextBoxNumber
        Me.txtShortTermTermFrom = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel47 = New System.Windows.Forms.Label
        Me.SrLabel48 = New System.Windows.Forms.Label
        Me.SrLabel42 = New System.Windows.Forms.Label
        Me.SrLabel41 = New System.Windows.Forms.Label
        Me.SrLabel37 = New System.Windows.Forms.Label
        Me.txtShortTermInterestRateTo = New SRCustomControls.SRTextBoxDecimal
        Me.txtShortTermInterestRateFrom = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel38 = New System.Windows.Forms.Label
        Me.chkShortTerm = New SRCustomControls.SRCheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmdShortTermIndexes = New SRCustomControls.SRButton
        Me.gexShortTermIndexes = New Janus.Windows.GridEX.GridEX
        Me.cmbShortTermMaxAmort = New SRCustomControls.SRUIComboBoxNumber
        Me.SrLabel18 = New System.Windows.Forms.Label
        Me.SrLabel2 = New System.Windows.Forms.Label
        Me.SrLabel3 = New System.Windows.Forms.Label
        Me.SrLabel1 = New System.Windows.Forms.Label
        Me.SrLabel12 = New System.Windows.Forms.Label
        Me.txtShortTermSpreadRateTo = New SRCustomControls.SRTextBoxDecimal
        Me.txtShortTermSpreadRateFrom = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel16 = New System.Windows.Forms.Label
        Me.SrLabel8 = New System.Windows.Forms.Label
        Me.txtShortTermLoanAmountFrom = New SRCustomControls.SRTextBoxCurrency
        Me.txtShortTermLoanAmountTo = New SRCustomControls.SRTextBoxCurrency
        Me.gbConforming = New System.Windows.Forms.GroupBox
        Me.txtConformingMaxCombinedLTVCap = New SRCustomControls.SRTextBoxCurrency
        Me.txtConformingMaxLTVCap = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel49 = New System.Windows.Forms.Label
        Me.txtConformingMaxDebtToIncomeRatio = New SRCustomControls.SRTextBoxDecimal
        Me.txtConformingMinCreditScore = New SRCustomControls.SRTextBoxNumber
        Me.chkConforming = New SRCustomControls.SRCheckBox
        Me.SrLabel25 = New System.Windows.Forms.Label
        Me.SrLabel13 = New System.Windows.Forms.Label
        Me.SrLabel14 = New System.Windows.Forms.Label
        Me.SrLabel15 = New System.Windows.Forms.Label
        Me.SrLabel23 = New System.Windows.Forms.Label
        Me.txtConformingMaxCombinedLTV = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel24 = New System.Windows.Forms.Label
        Me.SrLabel19 = New System.Windows.Forms.Label
        Me.SrLabel22 = New System.Windows.Forms.Label
        Me.SrLabel20 = New System.Windows.Forms.Label
        Me.cmbConformingDocs = New SRCustomControls.SRUIComboBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cmdConformingLoanTerms = New SRCustomControls.SRButton
        Me.gexConformingLoanTerms = New Janus.Windows.GridEX.GridEX
        Me.SrLabel17 = New System.Windows.Forms.Label
        Me.txtConformingMaxLTV = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel21 = New System.Windows.Forms.Label
        Me.gbNonConforming = New System.Windows.Forms.GroupBox
        Me.txtNonConformingMaxLTVCap = New SRCustomControls.SRTextBoxCurrency
        Me.txtNonConformingMaxCombinedLTVCap = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel50 = New System.Windows.Forms.Label
        Me.txtNonConformingMaxDebtToIncomeRatio = New SRCustomControls.SRTextBoxDecimal
        Me.txtNonConformingMinCreditScore = New SRCustomControls.SRTextBoxNumber
        Me.chkNonConforming = New SRCustomControls.SRCheckBox
        Me.SrLabel26 = New System.Windows.Forms.Label
        Me.SrLabel27 = New System.Windows.Forms.Label
        Me.SrLabel28 = New System.Windows.Forms.Label
        Me.SrLabel29 = New System.Windows.Forms.Label
        Me.SrLabel30 = New System.Windows.Forms.Label
        Me.txtNonConformingMaxCombinedLTV = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel31 = New System.Windows.Forms.Label
        Me.SrLabel32 = New System.Windows.Forms.Label
        Me.SrLabel33 = New System.Windows.Forms.Label
        Me.SrLabel34 = New System.Windows.Forms.Label
        Me.cmbNonConformingDocs = New SRCustomControls.SRUIComboBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.cmdNonConformingLoanTerms = New SRCustomControls.SRButton
        Me.gexNonConformingLoanTerms = New Janus.Windows.GridEX.GridEX
        Me.SrLabel35 = New System.Windows.Forms.Label
        Me.txtNonConformingMaxLTV = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel36 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BasePanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BasePanel.SuspendLayout()
        Me.grpPropertyType.SuspendLayout()
        CType(Me.gexStates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.gexPropertyTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.GridEX3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridEX2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNotes.SuspendLayout()
        Me.gbPermanent.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.gexPermanentIndexes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbShortTerm.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.gexShortTermIndexes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbConforming.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.gexConformingLoanTerms, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbNonConforming.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.gexNonConformingLoanTerms, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmProvider
        '
        Me.cmProvider.ContainerControl = Me
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'BasePanel
        '
        Me.BasePanel.BackColor = System.Drawing.SystemColors.Control
        Me.BasePanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.BasePanel.Controls.Add(Me.cmdMoreLenderInfo)
        Me.BasePanel.Controls.Add(Me.grpPropertyType)
        Me.BasePanel.Controls.Add(Me.GroupBox6)
        Me.BasePanel.Controls.Add(Me.GroupBox2)
        Me.BasePanel.Controls.Add(Me.GroupBox1)
        Me.BasePanel.Controls.Add(Me.grpNotes)
        Me.BasePanel.Controls.Add(Me.gbConforming)
        Me.BasePanel.Controls.Add(Me.gbNonConforming)
        Me.BasePanel.Controls.Add(Me.gbShortTerm)
        Me.BasePanel.Controls.Add(Me.gbPermanent)
        Me.BasePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BasePanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BasePanel.Location = New System.Drawing.Point(0, 0)
        Me.BasePanel.Name = "BasePanel"
        Me.BasePanel.Size = New System.Drawing.Size(800, 300)
        Me.BasePanel.TabIndex = 502
        Me.BasePanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdMoreLenderInfo
        '
        Me.cmdMoreLenderInfo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMoreLenderInfo.Location = New System.Drawing.Point(632, 264)
        Me.cmdMoreLenderInfo.Name = "cmdMoreLenderInfo"
        Me.cmdMoreLenderInfo.Size = New System.Drawing.Size(152, 24)
        Me.cmdMoreLenderInfo.TabIndex = 53
        Me.cmdMoreLenderInfo.Text = "More Lender Info..."
        '
        'grpPropertyType
        '
        Me.grpPropertyType.BackColor = System.Drawing.Color.Transparent
        Me.grpPropertyType.Controls.Add(Me.cmdStates)
        Me.grpPropertyType.Controls.Add(Me.gexStates)
        Me.grpPropertyType.Location = New System.Drawing.Point(449, 8)
        Me.grpPropertyType.Name = "grpPropertyType"
        Me.grpPropertyType.Size = New System.Drawing.Size(169, 144)
        Me.grpPropertyType.TabIndex = 192
        Me.grpPropertyType.TabStop = False
        '
        'cmdStates
        '
        Me.cmdStates.ForeColor = System.Drawing.Color.DarkMagenta
        Me.cmdStates.Location = New System.Drawing.Point(8, 1)
        Me.cmdStates.Name = "cmdStates"
        Me.cmdStates.Size = New System.Drawing.Size(99, 24)
        Me.cmdStates.TabIndex = 48
        Me.cmdStates.Text = "States"
        '
        'gexStates
        '
        Me.gexStates.Location = New System.Drawing.Point(8, 28)
        Me.gexStates.Name = "gexStates"
        Me.gexStates.Size = New System.Drawing.Size(152, 108)
        Me.gexStates.TabIndex = 49
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.cmdPropertyTypes)
        Me.GroupBox6.Controls.Add(Me.gexPropertyTypes)
        Me.GroupBox6.Location = New System.Drawing.Point(449, 152)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(169, 144)
        Me.GroupBox6.TabIndex = 196
        Me.GroupBox6.TabStop = False
        '
        'cmdPropertyTypes
        '
        Me.cmdPropertyTypes.ForeColor = System.Drawing.Color.DarkMagenta
        Me.cmdPropertyTypes.Location = New System.Drawing.Point(8, 1)
        Me.cmdPropertyTypes.Name = "cmdPropertyTypes"
        Me.cmdPropertyTypes.Size = New System.Drawing.Size(99, 24)
        Me.cmdPropertyTypes.TabIndex = 50
        Me.cmdPropertyTypes.Text = "Property Types"
        '
        'gexPropertyTypes
        '
        Me.gexPropertyTypes.Location = New System.Drawing.Point(8, 28)
        Me.gexPropertyTypes.Name = "gexPropertyTypes"
        Me.gexPropertyTypes.Size = New System.Drawing.Size(152, 108)
        Me.gexPropertyTypes.TabIndex = 51
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.SrButton3)
        Me.GroupBox2.Controls.Add(Me.GridEX3)
        Me.GroupBox2.Location = New System.Drawing.Point(448, 200)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(169, 88)
        Me.GroupBox2.TabIndex = 195
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Property Type"
        Me.GroupBox2.Visible = False
        '
        'SrButton3
        '
        Me.SrButton3.ForeColor = System.Drawing.Color.SteelBlue
        Me.SrButton3.Location = New System.Drawing.Point(8, 1)
        Me.SrButton3.Name = "SrButton3"
        Me.SrButton3.Size = New System.Drawing.Size(99, 24)
        Me.SrButton3.TabIndex = 179
        Me.SrButton3.Text = "Neighborhoods"
        '
        'GridEX3
        '
        Me.GridEX3.Location = New System.Drawing.Point(8, 28)
        Me.GridEX3.Name = "GridEX3"
        Me.GridEX3.Size = New System.Drawing.Size(152, 52)
        Me.GridEX3.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.SrButton2)
        Me.GroupBox1.Controls.Add(Me.GridEX2)
        Me.GroupBox1.Location = New System.Drawing.Point(448, 104)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(169, 88)
        Me.GroupBox1.TabIndex = 194
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Property Type"
        Me.GroupBox1.Visible = False
        '
        'SrButton2
        '
        Me.SrButton2.ForeColor = System.Drawing.Color.SteelBlue
        Me.SrButton2.Location = New System.Drawing.Point(8, 1)
        Me.SrButton2.Name = "SrButton2"
        Me.SrButton2.Size = New System.Drawing.Size(99, 24)
        Me.SrButton2.TabIndex = 179
        Me.SrButton2.Text = "Cities"
        '
        'GridEX2
        '
        Me.GridEX2.Location = New System.Drawing.Point(8, 28)
        Me.GridEX2.Name = "GridEX2"
        Me.GridEX2.Size = New System.Drawing.Size(152, 52)
        Me.GridEX2.TabIndex = 0
        '
        'grpNotes
        '
        Me.grpNotes.BackColor = System.Drawing.Color.Transparent
        Me.grpNotes.Controls.Add(Me.txtNotes)
        Me.grpNotes.Location = New System.Drawing.Point(624, 8)
        Me.grpNotes.Name = "grpNotes"
        Me.grpNotes.Size = New System.Drawing.Size(168, 248)
        Me.grpNotes.TabIndex = 193
        Me.grpNotes.TabStop = False
        Me.grpNotes.Text = "Notes"
        '
        'txtNotes
        '
        Me.txtNotes.AutoScroll = False
        Me.txtNotes.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNotes.BackColor = System.Drawing.Color.White
        Me.txtNotes.Location = New System.Drawing.Point(8, 24)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(152, 216)
        Me.txtNotes.TabIndex = 52
        Me.txtNotes.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'gbPermanent
        '
        Me.gbPermanent.BackColor = System.Drawing.Color.Transparent
        Me.gbPermanent.Controls.Add(Me.txtPermanentTermTo)
        Me.gbPermanent.Controls.Add(Me.txtPermanentTermFrom)
        Me.gbPermanent.Controls.Add(Me.SrLabel45)
        Me.gbPermanent.Controls.Add(Me.SrLabel46)
        Me.gbPermanent.Controls.Add(Me.SrLabel44)
        Me.gbPermanent.Controls.Add(Me.SrLabel43)
        Me.gbPermanent.Controls.Add(Me.SrLabel4)
        Me.gbPermanent.Controls.Add(Me.txtPermanentInterestRateTo)
        Me.gbPermanent.Controls.Add(Me.txtPermanentInterestRateFrom)
        Me.gbPermanent.Controls.Add(Me.SrLabel5)
        Me.gbPermanent.Controls.Add(Me.chkPermanent)
        Me.gbPermanent.Controls.Add(Me.GroupBox8)
        Me.gbPermanent.Controls.Add(Me.cmbPermanentMaxAmort)
        Me.gbPermanent.Controls.Add(Me.SrLabel6)
        Me.gbPermanent.Controls.Add(Me.SrLabel7)
        Me.gbPermanent.Controls.Add(Me.SrLabel9)
        Me.gbPermanent.Controls.Add(Me.SrLabel10)
        Me.gbPermanent.Controls.Add(Me.SrLabel11)
        Me.gbPermanent.Controls.Add(Me.txtPermanentSpreadRateTo)
        Me.gbPermanent.Controls.Add(Me.txtPermanentSpreadRateFrom)
        Me.gbPermanent.Controls.Add(Me.SrLabel39)
        Me.gbPermanent.Controls.Add(Me.SrLabel40)
        Me.gbPermanent.Controls.Add(Me.txtPermanentLoanAmountFrom)
        Me.gbPermanent.Controls.Add(Me.txtPermanentLoanAmountTo)
        Me.gbPermanent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbPermanent.Location = New System.Drawing.Point(228, 8)
        Me.gbPermanent.Name = "gbPermanent"
        Me.gbPermanent.Size = New System.Drawing.Size(216, 288)
        Me.gbPermanent.TabIndex = 35
        Me.gbPermanent.TabStop = False
        Me.gbPermanent.Text = "      Permanent Financing"
        '
        'txtPermanentTermTo
        '
        Me.txtPermanentTermTo.AutoScroll = False
        Me.txtPermanentTermTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPermanentTermTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPermanentTermTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPermanentTermTo.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtPermanentTermTo.FormatString = "#,###"
        Me.txtPermanentTermTo.Location = New System.Drawing.Point(128, 32)
        Me.txtPermanentTermTo.MaxLength = 5
        Me.txtPermanentTermTo.Name = "txtPermanentTermTo"
        Me.txtPermanentTermTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtPermanentTermTo.Size = New System.Drawing.Size(80, 21)
        Me.txtPermanentTermTo.TabIndex = 38
        Me.txtPermanentTermTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPermanentTermTo.Value = Nothing
        '
        'txtPermanentTermFrom
        '
        Me.txtPermanentTermFrom.AutoScroll = False
        Me.txtPermanentTermFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPermanentTermFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPermanentTermFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPermanentTermFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtPermanentTermFrom.FormatString = "#,###"
        Me.txtPermanentTermFrom.Location = New System.Drawing.Point(16, 32)
        Me.txtPermanentTermFrom.MaxLength = 5
        Me.txtPermanentTermFrom.Name = "txtPermanentTermFrom"
        Me.txtPermanentTermFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtPermanentTermFrom.Size = New System.Drawing.Size(80, 21)
        Me.txtPermanentTermFrom.TabIndex = 37
        Me.txtPermanentTermFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPermanentTermFrom.Value = Nothing
        '
        'SrLabel45
        '
        Me.SrLabel45.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel45.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel45.ForeColor = System.Drawing.Color.Black
        Me.SrLabel45.Location = New System.Drawing.Point(184, 152)
        Me.SrLabel45.Name = "SrLabel45"
        Me.SrLabel45.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel45.TabIndex = 233
        Me.SrLabel45.Text = "%"
        Me.SrLabel45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel46
        '
        Me.SrLabel46.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel46.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel46.ForeColor = System.Drawing.Color.Black
        Me.SrLabel46.Location = New System.Drawing.Point(72, 152)
        Me.SrLabel46.Name = "SrLabel46"
        Me.SrLabel46.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel46.TabIndex = 232
        Me.SrLabel46.Text = "%"
        Me.SrLabel46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel44
        '
        Me.SrLabel44.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel44.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel44.ForeColor = System.Drawing.Color.Black
        Me.SrLabel44.Location = New System.Drawing.Point(184, 112)
        Me.SrLabel44.Name = "SrLabel44"
        Me.SrLabel44.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel44.TabIndex = 231
        Me.SrLabel44.Text = "%"
        Me.SrLabel44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel43
        '
        Me.SrLabel43.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel43.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel43.ForeColor = System.Drawing.Color.Black
        Me.SrLabel43.Location = New System.Drawing.Point(72, 112)
        Me.SrLabel43.Name = "SrLabel43"
        Me.SrLabel43.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel43.TabIndex = 230
        Me.SrLabel43.Text = "%"
        Me.SrLabel43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(104, 114)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel4.TabIndex = 229
        Me.SrLabel4.Text = "To"
        '
        'txtPermanentInterestRateTo
        '
        Me.txtPermanentInterestRateTo.AutoScroll = False
        Me.txtPermanentInterestRateTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPermanentInterestRateTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPermanentInterestRateTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPermanentInterestRateTo.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtPermanentInterestRateTo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPermanentInterestRateTo.FormatString = "#,###.##"
        Me.txtPermanentInterestRateTo.Location = New System.Drawing.Point(128, 112)
        Me.txtPermanentInterestRateTo.MaxLength = 6
        Me.txtPermanentInterestRateTo.Name = "txtPermanentInterestRateTo"
        Me.txtPermanentInterestRateTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtPermanentInterestRateTo.Size = New System.Drawing.Size(56, 21)
        Me.txtPermanentInterestRateTo.TabIndex = 42
        Me.txtPermanentInterestRateTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPermanentInterestRateTo.Value = Nothing
        '
        'txtPermanentInterestRateFrom
        '
        Me.txtPermanentInterestRateFrom.AutoScroll = False
        Me.txtPermanentInterestRateFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPermanentInterestRateFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPermanentInterestRateFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPermanentInterestRateFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtPermanentInterestRateFrom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPermanentInterestRateFrom.FormatString = "#,###.##"
        Me.txtPermanentInterestRateFrom.Location = New System.Drawing.Point(16, 112)
        Me.txtPermanentInterestRateFrom.MaxLength = 6
        Me.txtPermanentInterestRateFrom.Name = "txtPermanentInterestRateFrom"
        Me.txtPermanentInterestRateFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtPermanentInterestRateFrom.Size = New System.Drawing.Size(56, 21)
        Me.txtPermanentInterestRateFrom.TabIndex = 41
        Me.txtPermanentInterestRateFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPermanentInterestRateFrom.Value = Nothing
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(16, 96)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel5.TabIndex = 226
        Me.SrLabel5.Text = "Interest Rate"
        '
        'chkPermanent
        '
        Me.chkPermanent.BackColor = System.Drawing.Color.Transparent
        Me.chkPermanent.ForeColor = System.Drawing.Color.Black
        Me.chkPermanent.Location = New System.Drawing.Point(16, 0)
        Me.chkPermanent.Name = "chkPermanent"
        Me.chkPermanent.Size = New System.Drawing.Size(16, 16)
        Me.chkPermanent.TabIndex = 36
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Controls.Add(Me.cmdPermanentIndexes)
        Me.GroupBox8.Controls.Add(Me.gexPermanentIndexes)
        Me.GroupBox8.Location = New System.Drawing.Point(24, 200)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(169, 80)
        Me.GroupBox8.TabIndex = 204
        Me.GroupBox8.TabStop = False
        '
        'cmdPermanentIndexes
        '
        Me.cmdPermanentIndexes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPermanentIndexes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPermanentIndexes.Location = New System.Drawing.Point(8, 1)
        Me.cmdPermanentIndexes.Name = "cmdPermanentIndexes"
        Me.cmdPermanentIndexes.Size = New System.Drawing.Size(99, 24)
        Me.cmdPermanentIndexes.TabIndex = 46
        Me.cmdPermanentIndexes.Text = "Indexes"
        '
        'gexPermanentIndexes
        '
        Me.gexPermanentIndexes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexPermanentIndexes.Location = New System.Drawing.Point(8, 28)
        Me.gexPermanentIndexes.Name = "gexPermanentIndexes"
        Me.gexPermanentIndexes.Size = New System.Drawing.Size(152, 44)
        Me.gexPermanentIndexes.TabIndex = 47
        '
        'cmbPermanentMaxAmort
        '
        Me.cmbPermanentMaxAmort.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPermanentMaxAmort.Location = New System.Drawing.Point(144, 176)
        Me.cmbPermanentMaxAmort.Name = "cmbPermanentMaxAmort"
        Me.cmbPermanentMaxAmort.Size = New System.Drawing.Size(64, 21)
        Me.cmbPermanentMaxAmort.TabIndex = 45
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(8, 176)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(136, 16)
        Me.SrLabel6.TabIndex = 202
        Me.SrLabel6.Text = "Maximum Amortization"
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(104, 34)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel7.TabIndex = 198
        Me.SrLabel7.Text = "To"
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(16, 16)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel9.TabIndex = 195
        Me.SrLabel9.Text = "Term"
        '
        'SrLabel10
        '
        Me.SrLabel10.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel10.ForeColor = System.Drawing.Color.Black
        Me.SrLabel10.Location = New System.Drawing.Point(16, 56)
        Me.SrLabel10.Name = "SrLabel10"
        Me.SrLabel10.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel10.TabIndex = 194
        Me.SrLabel10.Text = "Loan Size"
        '
        'SrLabel11
        '
        Me.SrLabel11.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel11.ForeColor = System.Drawing.Color.Black
        Me.SrLabel11.Location = New System.Drawing.Point(104, 154)
        Me.SrLabel11.Name = "SrLabel11"
        Me.SrLabel11.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel11.TabIndex = 193
        Me.SrLabel11.Text = "To"
        '
        'txtPermanentSpreadRateTo
        '
        Me.txtPermanentSpreadRateTo.AutoScroll = False
        Me.txtPermanentSpreadRateTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPermanentSpreadRateTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPermanentSpreadRateTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPermanentSpreadRateTo.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtPermanentSpreadRateTo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPermanentSpreadRateTo.FormatString = "#,###.##"
        Me.txtPermanentSpreadRateTo.Location = New System.Drawing.Point(128, 152)
        Me.txtPermanentSpreadRateTo.MaxLength = 6
        Me.txtPermanentSpreadRateTo.Name = "txtPermanentSpreadRateTo"
        Me.txtPermanentSpreadRateTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtPermanentSpreadRateTo.Size = New System.Drawing.Size(56, 21)
        Me.txtPermanentSpreadRateTo.TabIndex = 44
        Me.txtPermanentSpreadRateTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPermanentSpreadRateTo.Value = Nothing
        '
        'txtPermanentSpreadRateFrom
        '
        Me.txtPermanentSpreadRateFrom.AutoScroll = False
        Me.txtPermanentSpreadRateFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPermanentSpreadRateFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPermanentSpreadRateFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPermanentSpreadRateFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtPermanentSpreadRateFrom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPermanentSpreadRateFrom.FormatString = "#,###.##"
        Me.txtPermanentSpreadRateFrom.Location = New System.Drawing.Point(16, 152)
        Me.txtPermanentSpreadRateFrom.MaxLength = 6
        Me.txtPermanentSpreadRateFrom.Name = "txtPermanentSpreadRateFrom"
        Me.txtPermanentSpreadRateFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtPermanentSpreadRateFrom.Size = New System.Drawing.Size(56, 21)
        Me.txtPermanentSpreadRateFrom.TabIndex = 43
        Me.txtPermanentSpreadRateFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPermanentSpreadRateFrom.Value = Nothing
        '
        'SrLabel39
        '
        Me.SrLabel39.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel39.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel39.ForeColor = System.Drawing.Color.Black
        Me.SrLabel39.Location = New System.Drawing.Point(104, 74)
        Me.SrLabel39.Name = "SrLabel39"
        Me.SrLabel39.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel39.TabIndex = 188
        Me.SrLabel39.Text = "To"
        '
        'SrLabel40
        '
        Me.SrLabel40.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel40.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel40.ForeColor = System.Drawing.Color.Black
        Me.SrLabel40.Location = New System.Drawing.Point(16, 136)
        Me.SrLabel40.Name = "SrLabel40"
        Me.SrLabel40.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel40.TabIndex = 187
        Me.SrLabel40.Text = "Spread Rate"
        '
        'txtPermanentLoanAmountFrom
        '
        Me.txtPermanentLoanAmountFrom.AutoScroll = False
        Me.txtPermanentLoanAmountFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPermanentLoanAmountFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPermanentLoanAmountFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPermanentLoanAmountFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtPermanentLoanAmountFrom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPermanentLoanAmountFrom.ForeColor = System.Drawing.Color.Black
        Me.txtPermanentLoanAmountFrom.FormatString = "$#,##0;($#,##0)"
        Me.txtPermanentLoanAmountFrom.Location = New System.Drawing.Point(16, 72)
        Me.txtPermanentLoanAmountFrom.MaxLength = 12
        Me.txtPermanentLoanAmountFrom.Name = "txtPermanentLoanAmountFrom"
        Me.txtPermanentLoanAmountFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtPermanentLoanAmountFrom.Size = New System.Drawing.Size(80, 21)
        Me.txtPermanentLoanAmountFrom.TabIndex = 39
        Me.txtPermanentLoanAmountFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPermanentLoanAmountFrom.Value = Nothing
        '
        'txtPermanentLoanAmountTo
        '
        Me.txtPermanentLoanAmountTo.AutoScroll = False
        Me.txtPermanentLoanAmountTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPermanentLoanAmountTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPermanentLoanAmountTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPermanentLoanAmountTo.BackColor = System.Drawing.Color.White
        Me.txtPermanentLoanAmountTo.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtPermanentLoanAmountTo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPermanentLoanAmountTo.ForeColor = System.Drawing.Color.Black
        Me.txtPermanentLoanAmountTo.FormatString = "$#,##0;($#,##0)"
        Me.txtPermanentLoanAmountTo.Location = New System.Drawing.Point(128, 72)
        Me.txtPermanentLoanAmountTo.MaxLength = 12
        Me.txtPermanentLoanAmountTo.Name = "txtPermanentLoanAmountTo"
        Me.txtPermanentLoanAmountTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtPermanentLoanAmountTo.Size = New System.Drawing.Size(80, 21)
        Me.txtPermanentLoanAmountTo.TabIndex = 40
        Me.txtPermanentLoanAmountTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPermanentLoanAmountTo.Value = Nothing
        '
        'gbShortTerm
        '
        Me.gbShortTerm.BackColor = System.Drawing.Color.Transparent
        Me.gbShortTerm.Controls.Add(Me.txtShortTermTermTo)
        Me.gbShortTerm.Controls.Add(Me.txtShortTermTermFrom)
        Me.gbShortTerm.Controls.Add(Me.SrLabel47)
        Me.gbShortTerm.Controls.Add(Me.SrLabel48)
        Me.gbShortTerm.Controls.Add(Me.SrLabel42)
        Me.gbShortTerm.Controls.Add(Me.SrLabel41)
        Me.gbShortTerm.Controls.Add(Me.SrLabel37)
        Me.gbShortTerm.Controls.Add(Me.txtShortTermInterestRateTo)
        Me.gbShortTerm.Controls.Add(Me.txtShortTermInterestRateFrom)
        Me.gbShortTerm.Controls.Add(Me.SrLabel38)
        Me.gbShortTerm.Controls.Add(Me.chkShortTerm)
        Me.gbShortTerm.Controls.Add(Me.GroupBox3)
        Me.gbShortTerm.Controls.Add(Me.cmbShortTermMaxAmort)
        Me.gbShortTerm.Controls.Add(Me.SrLabel18)
        Me.gbShortTerm.Controls.Add(Me.SrLabel2)
        Me.gbShortTerm.Controls.Add(Me.SrLabel3)
        Me.gbShortTerm.Controls.Add(Me.SrLabel1)
        Me.gbShortTerm.Controls.Add(Me.SrLabel12)
        Me.gbShortTerm.Controls.Add(Me.txtShortTermSpreadRateTo)
        Me.gbShortTerm.Controls.Add(Me.txtShortTermSpreadRateFrom)
        Me.gbShortTerm.Controls.Add(Me.SrLabel16)
        Me.gbShortTerm.Controls.Add(Me.SrLabel8)
        Me.gbShortTerm.Controls.Add(Me.txtShortTermLoanAmountFrom)
        Me.gbShortTerm.Controls.Add(Me.txtShortTermLoanAmountTo)
        Me.gbShortTerm.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbShortTerm.Location = New System.Drawing.Point(8, 8)
        Me.gbShortTerm.Name = "gbShortTerm"
        Me.gbShortTerm.Size = New System.Drawing.Size(216, 288)
        Me.gbShortTerm.TabIndex = 22
        Me.gbShortTerm.TabStop = False
        Me.gbShortTerm.Text = "      Short Term Financing"
        '
        'txtShortTermTermTo
        '
        Me.txtShortTermTermTo.AutoScroll = False
        Me.txtShortTermTermTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtShortTermTermTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtShortTermTermTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtShortTermTermTo.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtShortTermTermTo.FormatString = "#,###"
        Me.txtShortTermTermTo.Location = New System.Drawing.Point(128, 32)
        Me.txtShortTermTermTo.MaxLength = 5
        Me.txtShortTermTermTo.Name = "txtShortTermTermTo"
        Me.txtShortTermTermTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtShortTermTermTo.Size = New System.Drawing.Size(80, 21)
        Me.txtShortTermTermTo.TabIndex = 25
        Me.txtShortTermTermTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtShortTermTermTo.Value = Nothing
        '
        'txtShortTermTermFrom
        '
        Me.txtShortTermTermFrom.AutoScroll = False
        Me.txtShortTermTermFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtShortTermTermFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtShortTermTermFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtShortTermTermFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtShortTermTermFrom.FormatString = "#,###"
        Me.txtShortTermTermFrom.Location = New System.Drawing.Point(16, 32)
        Me.txtShortTermTermFrom.MaxLength = 5
        Me.txtShortTermTermFrom.Name = "txtShortTermTermFrom"
        Me.txtShortTermTermFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtShortTermTermFrom.Size = New System.Drawing.Size(80, 21)
        Me.txtShortTermTermFrom.TabIndex = 24
        Me.txtShortTermTermFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtShortTermTermFrom.Value = Nothing
        '
        'SrLabel47
        '
        Me.SrLabel47.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel47.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel47.ForeColor = System.Drawing.Color.Black
        Me.SrLabel47.Location = New System.Drawing.Point(184, 152)
        Me.SrLabel47.Name = "SrLabel47"
        Me.SrLabel47.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel47.TabIndex = 237
        Me.SrLabel47.Text = "%"
        Me.SrLabel47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel48
        '
        Me.SrLabel48.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel48.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel48.ForeColor = System.Drawing.Color.Black
        Me.SrLabel48.Location = New System.Drawing.Point(72, 152)
        Me.SrLabel48.Name = "SrLabel48"
        Me.SrLabel48.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel48.TabIndex = 236
        Me.SrLabel48.Text = "%"
        Me.SrLabel48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel42
        '
        Me.SrLabel42.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel42.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel42.ForeColor = System.Drawing.Color.Black
        Me.SrLabel42.Location = New System.Drawing.Point(184, 112)
        Me.SrLabel42.Name = "SrLabel42"
        Me.SrLabel42.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel42.TabIndex = 235
        Me.SrLabel42.Text = "%"
        Me.SrLabel42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel41
        '
        Me.SrLabel41.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel41.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel41.ForeColor = System.Drawing.Color.Black
        Me.SrLabel41.Location = New System.Drawing.Point(72, 112)
        Me.SrLabel41.Name = "SrLabel41"
        Me.SrLabel41.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel41.TabIndex = 234
        Me.SrLabel41.Text = "%"
        Me.SrLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel37
        '
        Me.SrLabel37.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel37.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel37.ForeColor = System.Drawing.Color.Black
        Me.SrLabel37.Location = New System.Drawing.Point(104, 114)
        Me.SrLabel37.Name = "SrLabel37"
        Me.SrLabel37.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel37.TabIndex = 229
        Me.SrLabel37.Text = "To"
        '
        'txtShortTermInterestRateTo
        '
        Me.txtShortTermInterestRateTo.AutoScroll = False
        Me.txtShortTermInterestRateTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtShortTermInterestRateTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtShortTermInterestRateTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtShortTermInterestRateTo.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtShortTermInterestRateTo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortTermInterestRateTo.FormatString = "#,###.##"
        Me.txtShortTermInterestRateTo.Location = New System.Drawing.Point(128, 112)
        Me.txtShortTermInterestRateTo.MaxLength = 6
        Me.txtShortTermInterestRateTo.Name = "txtShortTermInterestRateTo"
        Me.txtShortTermInterestRateTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtShortTermInterestRateTo.Size = New System.Drawing.Size(56, 21)
        Me.txtShortTermInterestRateTo.TabIndex = 29
        Me.txtShortTermInterestRateTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtShortTermInterestRateTo.Value = Nothing
        '
        'txtShortTermInterestRateFrom
        '
        Me.txtShortTermInterestRateFrom.AutoScroll = False
        Me.txtShortTermInterestRateFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtShortTermInterestRateFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtShortTermInterestRateFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtShortTermInterestRateFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtShortTermInterestRateFrom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortTermInterestRateFrom.FormatString = "#,###.##"
        Me.txtShortTermInterestRateFrom.Location = New System.Drawing.Point(16, 112)
        Me.txtShortTermInterestRateFrom.MaxLength = 6
        Me.txtShortTermInterestRateFrom.Name = "txtShortTermInterestRateFrom"
        Me.txtShortTermInterestRateFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtShortTermInterestRateFrom.Size = New System.Drawing.Size(56, 21)
        Me.txtShortTermInterestRateFrom.TabIndex = 28
        Me.txtShortTermInterestRateFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtShortTermInterestRateFrom.Value = Nothing
        '
        'SrLabel38
        '
        Me.SrLabel38.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel38.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel38.ForeColor = System.Drawing.Color.Black
        Me.SrLabel38.Location = New System.Drawing.Point(16, 96)
        Me.SrLabel38.Name = "SrLabel38"
        Me.SrLabel38.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel38.TabIndex = 226
        Me.SrLabel38.Text = "Interest Rate"
        '
        'chkShortTerm
        '
        Me.chkShortTerm.BackColor = System.Drawing.Color.Transparent
        Me.chkShortTerm.ForeColor = System.Drawing.Color.Black
        Me.chkShortTerm.Location = New System.Drawing.Point(16, 0)
        Me.chkShortTerm.Name = "chkShortTerm"
        Me.chkShortTerm.Size = New System.Drawing.Size(16, 16)
        Me.chkShortTerm.TabIndex = 23
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.cmdShortTermIndexes)
        Me.GroupBox3.Controls.Add(Me.gexShortTermIndexes)
        Me.GroupBox3.Location = New System.Drawing.Point(24, 200)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(169, 80)
        Me.GroupBox3.TabIndex = 204
        Me.GroupBox3.TabStop = False
        '
        'cmdShortTermIndexes
        '
        Me.cmdShortTermIndexes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShortTermIndexes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdShortTermIndexes.Location = New System.Drawing.Point(8, 1)
        Me.cmdShortTermIndexes.Name = "cmdShortTermIndexes"
        Me.cmdShortTermIndexes.Size = New System.Drawing.Size(99, 24)
        Me.cmdShortTermIndexes.TabIndex = 33
        Me.cmdShortTermIndexes.Text = "Indexes"
        '
        'gexShortTermIndexes
        '
        Me.gexShortTermIndexes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexShortTermIndexes.Location = New System.Drawing.Point(8, 28)
        Me.gexShortTermIndexes.Name = "gexShortTermIndexes"
        Me.gexShortTermIndexes.Size = New System.Drawing.Size(152, 44)
        Me.gexShortTermIndexes.TabIndex = 34
        '
        'cmbShortTermMaxAmort
        '
        Me.cmbShortTermMaxAmort.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbShortTermMaxAmort.Location = New System.Drawing.Point(144, 176)
        Me.cmbShortTermMaxAmort.Name = "cmbShortTermMaxAmort"
        Me.cmbShortTermMaxAmort.Size = New System.Drawing.Size(64, 21)
        Me.cmbShortTermMaxAmort.TabIndex = 32
        '
        'SrLabel18
        '
        Me.SrLabel18.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel18.ForeColor = System.Drawing.Color.Black
        Me.SrLabel18.Location = New System.Drawing.Point(8, 176)
        Me.SrLabel18.Name = "SrLabel18"
        Me.SrLabel18.Size = New System.Drawing.Size(136, 16)
        Me.SrLabel18.TabIndex = 202
        Me.SrLabel18.Text = "Maximum Amortization"
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(104, 34)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel2.TabIndex = 198
        Me.SrLabel2.Text = "To"
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(16, 16)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel3.TabIndex = 195
        Me.SrLabel3.Text = "Term"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(16, 56)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel1.TabIndex = 194
        Me.SrLabel1.Text = "Loan Size"
        '
        'SrLabel12
        '
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(104, 154)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel12.TabIndex = 193
        Me.SrLabel12.Text = "To"
        '
        'txtShortTermSpreadRateTo
        '
        Me.txtShortTermSpreadRateTo.AutoScroll = False
        Me.txtShortTermSpreadRateTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtShortTermSpreadRateTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtShortTermSpreadRateTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtShortTermSpreadRateTo.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtShortTermSpreadRateTo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortTermSpreadRateTo.FormatString = "#,###.##"
        Me.txtShortTermSpreadRateTo.Location = New System.Drawing.Point(128, 152)
        Me.txtShortTermSpreadRateTo.MaxLength = 6
        Me.txtShortTermSpreadRateTo.Name = "txtShortTermSpreadRateTo"
        Me.txtShortTermSpreadRateTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtShortTermSpreadRateTo.Size = New System.Drawing.Size(56, 21)
        Me.txtShortTermSpreadRateTo.TabIndex = 31
        Me.txtShortTermSpreadRateTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtShortTermSpreadRateTo.Value = Nothing
        '
        'txtShortTermSpreadRateFrom
        '
        Me.txtShortTermSpreadRateFrom.AutoScroll = False
        Me.txtShortTermSpreadRateFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtShortTermSpreadRateFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtShortTermSpreadRateFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtShortTermSpreadRateFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtShortTermSpreadRateFrom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortTermSpreadRateFrom.FormatString = "#,###.##"
        Me.txtShortTermSpreadRateFrom.Location = New System.Drawing.Point(16, 152)
        Me.txtShortTermSpreadRateFrom.MaxLength = 6
        Me.txtShortTermSpreadRateFrom.Name = "txtShortTermSpreadRateFrom"
        Me.txtShortTermSpreadRateFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtShortTermSpreadRateFrom.Size = New System.Drawing.Size(56, 21)
        Me.txtShortTermSpreadRateFrom.TabIndex = 30
        Me.txtShortTermSpreadRateFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtShortTermSpreadRateFrom.Value = Nothing
        '
        'SrLabel16
        '
        Me.SrLabel16.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel16.ForeColor = System.Drawing.Color.Black
        Me.SrLabel16.Location = New System.Drawing.Point(104, 74)
        Me.SrLabel16.Name = "SrLabel16"
        Me.SrLabel16.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel16.TabIndex = 188
        Me.SrLabel16.Text = "To"
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(16, 136)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel8.TabIndex = 187
        Me.SrLabel8.Text = "Spread Rate"
        '
        'txtShortTermLoanAmountFrom
        '
        Me.txtShortTermLoanAmountFrom.AutoScroll = False
        Me.txtShortTermLoanAmountFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtShortTermLoanAmountFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtShortTermLoanAmountFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtShortTermLoanAmountFrom.BackColor = System.Drawing.Color.White
        Me.txtShortTermLoanAmountFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtShortTermLoanAmountFrom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortTermLoanAmountFrom.ForeColor = System.Drawing.Color.Black
        Me.txtShortTermLoanAmountFrom.FormatString = "$#,##0;($#,##0)"
        Me.txtShortTermLoanAmountFrom.Location = New System.Drawing.Point(16, 72)
        Me.txtShortTermLoanAmountFrom.MaxLength = 12
        Me.txtShortTermLoanAmountFrom.Name = "txtShortTermLoanAmountFrom"
        Me.txtShortTermLoanAmountFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtShortTermLoanAmountFrom.Size = New System.Drawing.Size(80, 21)
        Me.txtShortTermLoanAmountFrom.TabIndex = 26
        Me.txtShortTermLoanAmountFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtShortTermLoanAmountFrom.Value = Nothing
        '
        'txtShortTermLoanAmountTo
        '
        Me.txtShortTermLoanAmountTo.AutoScroll = False
        Me.txtShortTermLoanAmountTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtShortTermLoanAmountTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtShortTermLoanAmountTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtShortTermLoanAmountTo.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtShortTermLoanAmountTo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortTermLoanAmountTo.ForeColor = System.Drawing.Color.Black
        Me.txtShortTermLoanAmountTo.FormatString = "$#,##0;($#,##0)"
        Me.txtShortTermLoanAmountTo.Location = New System.Drawing.Point(128, 72)
        Me.txtShortTermLoanAmountTo.MaxLength = 12
        Me.txtShortTermLoanAmountTo.Name = "txtShortTermLoanAmountTo"
        Me.txtShortTermLoanAmountTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtShortTermLoanAmountTo.Size = New System.Drawing.Size(80, 21)
        Me.txtShortTermLoanAmountTo.TabIndex = 27
        Me.txtShortTermLoanAmountTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtShortTermLoanAmountTo.Value = Nothing
        '
        'gbConforming
        '
        Me.gbConforming.BackColor = System.Drawing.Color.Transparent
        Me.gbConforming.Controls.Add(Me.txtConformingMaxCombinedLTVCap)
        Me.gbConforming.Controls.Add(Me.txtConformingMaxLTVCap)
        Me.gbConforming.Controls.Add(Me.SrLabel49)
        Me.gbConforming.Controls.Add(Me.txtConformingMaxDebtToIncomeRatio)
        Me.gbConforming.Controls.Add(Me.txtConformingMinCreditScore)
        Me.gbConforming.Controls.Add(Me.chkConforming)
        Me.gbConforming.Controls.Add(Me.SrLabel25)
        Me.gbConforming.Controls.Add(Me.SrLabel13)
        Me.gbConforming.Controls.Add(Me.SrLabel14)
        Me.gbConforming.Controls.Add(Me.SrLabel15)
        Me.gbConforming.Controls.Add(Me.SrLabel23)
        Me.gbConforming.Controls.Add(Me.txtConformingMaxCombinedLTV)
        Me.gbConforming.Controls.Add(Me.SrLabel24)
        Me.gbConforming.Controls.Add(Me.SrLabel19)
        Me.gbConforming.Controls.Add(Me.SrLabel22)
        Me.gbConforming.Controls.Add(Me.SrLabel20)
        Me.gbConforming.Controls.Add(Me.cmbConformingDocs)
        Me.gbConforming.Controls.Add(Me.GroupBox5)
        Me.gbConforming.Controls.Add(Me.SrLabel17)
        Me.gbConforming.Controls.Add(Me.txtConformingMaxLTV)
        Me.gbConforming.Controls.Add(Me.SrLabel21)
        Me.gbConforming.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbConforming.Location = New System.Drawing.Point(8, 8)
        Me.gbConforming.Name = "gbConforming"
        Me.gbConforming.Size = New System.Drawing.Size(216, 288)
        Me.gbConforming.TabIndex = 0
        Me.gbConforming.TabStop = False
        Me.gbConforming.Text = "      Conforming"
        '
        'txtConformingMaxCombinedLTVCap
        '
        Me.txtConformingMaxCombinedLTVCap.AutoScroll = False
        Me.txtConformingMaxCombinedLTVCap.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxCombinedLTVCap.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxCombinedLTVCap.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtConformingMaxCombinedLTVCap.BackColor = System.Drawing.Color.White
        Me.txtConformingMaxCombinedLTVCap.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtConformingMaxCombinedLTVCap.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConformingMaxCombinedLTVCap.ForeColor = System.Drawing.Color.Black
        Me.txtConformingMaxCombinedLTVCap.FormatString = "$#,##0;($#,##0)"
        Me.txtConformingMaxCombinedLTVCap.Location = New System.Drawing.Point(112, 116)
        Me.txtConformingMaxCombinedLTVCap.MaxLength = 12
        Me.txtConformingMaxCombinedLTVCap.Name = "txtConformingMaxCombinedLTVCap"
        Me.txtConformingMaxCombinedLTVCap.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtConformingMaxCombinedLTVCap.Size = New System.Drawing.Size(80, 21)
        Me.txtConformingMaxCombinedLTVCap.TabIndex = 6
        Me.txtConformingMaxCombinedLTVCap.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtConformingMaxCombinedLTVCap.Value = Nothing
        '
        'txtConformingMaxLTVCap
        '
        Me.txtConformingMaxLTVCap.AutoScroll = False
        Me.txtConformingMaxLTVCap.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxLTVCap.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxLTVCap.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtConformingMaxLTVCap.BackColor = System.Drawing.Color.White
        Me.txtConformingMaxLTVCap.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtConformingMaxLTVCap.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConformingMaxLTVCap.ForeColor = System.Drawing.Color.Black
        Me.txtConformingMaxLTVCap.FormatString = "$#,##0;($#,##0)"
        Me.txtConformingMaxLTVCap.Location = New System.Drawing.Point(112, 68)
        Me.txtConformingMaxLTVCap.MaxLength = 12
        Me.txtConformingMaxLTVCap.Name = "txtConformingMaxLTVCap"
        Me.txtConformingMaxLTVCap.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtConformingMaxLTVCap.Size = New System.Drawing.Size(80, 21)
        Me.txtConformingMaxLTVCap.TabIndex = 4
        Me.txtConformingMaxLTVCap.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtConformingMaxLTVCap.Value = Nothing
        '
        'SrLabel49
        '
        Me.SrLabel49.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel49.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel49.ForeColor = System.Drawing.Color.Black
        Me.SrLabel49.Location = New System.Drawing.Point(200, 168)
        Me.SrLabel49.Name = "SrLabel49"
        Me.SrLabel49.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel49.TabIndex = 228
        Me.SrLabel49.Text = "%"
        '
        'txtConformingMaxDebtToIncomeRatio
        '
        Me.txtConformingMaxDebtToIncomeRatio.AutoScroll = False
        Me.txtConformingMaxDebtToIncomeRatio.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxDebtToIncomeRatio.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxDebtToIncomeRatio.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtConformingMaxDebtToIncomeRatio.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtConformingMaxDebtToIncomeRatio.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConformingMaxDebtToIncomeRatio.FormatString = "#,###.##"
        Me.txtConformingMaxDebtToIncomeRatio.Location = New System.Drawing.Point(164, 164)
        Me.txtConformingMaxDebtToIncomeRatio.MaxLength = 6
        Me.txtConformingMaxDebtToIncomeRatio.Name = "txtConformingMaxDebtToIncomeRatio"
        Me.txtConformingMaxDebtToIncomeRatio.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtConformingMaxDebtToIncomeRatio.Size = New System.Drawing.Size(36, 21)
        Me.txtConformingMaxDebtToIncomeRatio.TabIndex = 8
        Me.txtConformingMaxDebtToIncomeRatio.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtConformingMaxDebtToIncomeRatio.Value = Nothing
        '
        'txtConformingMinCreditScore
        '
        Me.txtConformingMinCreditScore.AutoScroll = False
        Me.txtConformingMinCreditScore.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConformingMinCreditScore.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConformingMinCreditScore.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtConformingMinCreditScore.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtConformingMinCreditScore.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConformingMinCreditScore.FormatString = "#,###"
        Me.txtConformingMinCreditScore.Location = New System.Drawing.Point(112, 140)
        Me.txtConformingMinCreditScore.MaxLength = 6
        Me.txtConformingMinCreditScore.Name = "txtConformingMinCreditScore"
        Me.txtConformingMinCreditScore.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtConformingMinCreditScore.Size = New System.Drawing.Size(56, 21)
        Me.txtConformingMinCreditScore.TabIndex = 7
        Me.txtConformingMinCreditScore.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtConformingMinCreditScore.Value = Nothing
        '
        'chkConforming
        '
        Me.chkConforming.BackColor = System.Drawing.Color.Transparent
        Me.chkConforming.ForeColor = System.Drawing.Color.Black
        Me.chkConforming.Location = New System.Drawing.Point(16, 0)
        Me.chkConforming.Name = "chkConforming"
        Me.chkConforming.Size = New System.Drawing.Size(16, 16)
        Me.chkConforming.TabIndex = 1
        '
        'SrLabel25
        '
        Me.SrLabel25.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel25.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel25.ForeColor = System.Drawing.Color.Black
        Me.SrLabel25.Location = New System.Drawing.Point(8, 166)
        Me.SrLabel25.Name = "SrLabel25"
        Me.SrLabel25.Size = New System.Drawing.Size(156, 16)
        Me.SrLabel25.TabIndex = 218
        Me.SrLabel25.Text = "Max Debt to Income Ratio"
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(8, 142)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(104, 16)
        Me.SrLabel13.TabIndex = 216
        Me.SrLabel13.Text = "Min Credit Score"
        '
        'SrLabel14
        '
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.Location = New System.Drawing.Point(192, 119)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(8, 16)
        Me.SrLabel14.TabIndex = 214
        Me.SrLabel14.Text = ")"
        '
        'SrLabel15
        '
        Me.SrLabel15.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel15.ForeColor = System.Drawing.Color.Black
        Me.SrLabel15.Location = New System.Drawing.Point(40, 119)
        Me.SrLabel15.Name = "SrLabel15"
        Me.SrLabel15.Size = New System.Drawing.Size(68, 16)
        Me.SrLabel15.TabIndex = 213
        Me.SrLabel15.Text = "(capped at"
        '
        'SrLabel23
        '
        Me.SrLabel23.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel23.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel23.ForeColor = System.Drawing.Color.Black
        Me.SrLabel23.Location = New System.Drawing.Point(164, 96)
        Me.SrLabel23.Name = "SrLabel23"
        Me.SrLabel23.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel23.TabIndex = 212
        Me.SrLabel23.Text = "%"
        '
        'txtConformingMaxCombinedLTV
        '
        Me.txtConformingMaxCombinedLTV.AutoScroll = False
        Me.txtConformingMaxCombinedLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxCombinedLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxCombinedLTV.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtConformingMaxCombinedLTV.BackColor = System.Drawing.Color.White
        Me.txtConformingMaxCombinedLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtConformingMaxCombinedLTV.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConformingMaxCombinedLTV.FormatString = "#,###.##"
        Me.txtConformingMaxCombinedLTV.Location = New System.Drawing.Point(124, 92)
        Me.txtConformingMaxCombinedLTV.MaxLength = 6
        Me.txtConformingMaxCombinedLTV.Name = "txtConformingMaxCombinedLTV"
        Me.txtConformingMaxCombinedLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtConformingMaxCombinedLTV.Size = New System.Drawing.Size(36, 21)
        Me.txtConformingMaxCombinedLTV.TabIndex = 5
        Me.txtConformingMaxCombinedLTV.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtConformingMaxCombinedLTV.Value = Nothing
        '
        'SrLabel24
        '
        Me.SrLabel24.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel24.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel24.ForeColor = System.Drawing.Color.Black
        Me.SrLabel24.Location = New System.Drawing.Point(8, 96)
        Me.SrLabel24.Name = "SrLabel24"
        Me.SrLabel24.Size = New System.Drawing.Size(116, 16)
        Me.SrLabel24.TabIndex = 209
        Me.SrLabel24.Text = "Max Combined LTV"
        '
        'SrLabel19
        '
        Me.SrLabel19.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel19.ForeColor = System.Drawing.Color.Black
        Me.SrLabel19.Location = New System.Drawing.Point(192, 72)
        Me.SrLabel19.Name = "SrLabel19"
        Me.SrLabel19.Size = New System.Drawing.Size(8, 16)
        Me.SrLabel19.TabIndex = 208
        Me.SrLabel19.Text = ")"
        '
        'SrLabel22
        '
        Me.SrLabel22.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel22.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel22.ForeColor = System.Drawing.Color.Black
        Me.SrLabel22.Location = New System.Drawing.Point(40, 72)
        Me.SrLabel22.Name = "SrLabel22"
        Me.SrLabel22.Size = New System.Drawing.Size(68, 16)
        Me.SrLabel22.TabIndex = 207
        Me.SrLabel22.Text = "(capped at"
        '
        'SrLabel20
        '
        Me.SrLabel20.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel20.ForeColor = System.Drawing.Color.Black
        Me.SrLabel20.Location = New System.Drawing.Point(104, 52)
        Me.SrLabel20.Name = "SrLabel20"
        Me.SrLabel20.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel20.TabIndex = 206
        Me.SrLabel20.Text = "%"
        '
        'cmbConformingDocs
        '
        Me.cmbConformingDocs.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbConformingDocs.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        UIComboBoxItem6.FormatStyle.Alpha = 0
        UIComboBoxItem6.Text = "Residential"
        UIComboBoxItem6.Value = "Residential"
        UIComboBoxItem7.FormatStyle.Alpha = 0
        UIComboBoxItem7.Text = "Commercial"
        UIComboBoxItem7.Value = "Commercial"
        Me.cmbConformingDocs.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem6, UIComboBoxItem7})
        Me.cmbConformingDocs.Location = New System.Drawing.Point(68, 24)
        Me.cmbConformingDocs.Name = "cmbConformingDocs"
        Me.cmbConformingDocs.Size = New System.Drawing.Size(80, 21)
        Me.cmbConformingDocs.TabIndex = 2
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.cmdConformingLoanTerms)
        Me.GroupBox5.Controls.Add(Me.gexConformingLoanTerms)
        Me.GroupBox5.Location = New System.Drawing.Point(24, 190)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(169, 94)
        Me.GroupBox5.TabIndex = 204
        Me.GroupBox5.TabStop = False
        '
        'cmdConformingLoanTerms
        '
        Me.cmdConformingLoanTerms.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConformingLoanTerms.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdConformingLoanTerms.Location = New System.Drawing.Point(8, 1)
        Me.cmdConformingLoanTerms.Name = "cmdConformingLoanTerms"
        Me.cmdConformingLoanTerms.Size = New System.Drawing.Size(99, 24)
        Me.cmdConformingLoanTerms.TabIndex = 9
        Me.cmdConformingLoanTerms.Text = "Loan Terms"
        '
        'gexConformingLoanTerms
        '
        Me.gexConformingLoanTerms.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexConformingLoanTerms.Location = New System.Drawing.Point(8, 28)
        Me.gexConformingLoanTerms.Name = "gexConformingLoanTerms"
        Me.gexConformingLoanTerms.Size = New System.Drawing.Size(156, 60)
        Me.gexConformingLoanTerms.TabIndex = 10
        '
        'SrLabel17
        '
        Me.SrLabel17.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel17.ForeColor = System.Drawing.Color.Black
        Me.SrLabel17.Location = New System.Drawing.Point(24, 28)
        Me.SrLabel17.Name = "SrLabel17"
        Me.SrLabel17.Size = New System.Drawing.Size(40, 16)
        Me.SrLabel17.TabIndex = 194
        Me.SrLabel17.Text = "Docs"
        '
        'txtConformingMaxLTV
        '
        Me.txtConformingMaxLTV.AutoScroll = False
        Me.txtConformingMaxLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxLTV.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtConformingMaxLTV.BackColor = System.Drawing.Color.White
        Me.txtConformingMaxLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtConformingMaxLTV.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConformingMaxLTV.FormatString = "#,###.##"
        Me.txtConformingMaxLTV.Location = New System.Drawing.Point(68, 48)
        Me.txtConformingMaxLTV.MaxLength = 6
        Me.txtConformingMaxLTV.Name = "txtConformingMaxLTV"
        Me.txtConformingMaxLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtConformingMaxLTV.Size = New System.Drawing.Size(36, 21)
        Me.txtConformingMaxLTV.TabIndex = 3
        Me.txtConformingMaxLTV.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtConformingMaxLTV.Value = Nothing
        '
        'SrLabel21
        '
        Me.SrLabel21.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel21.ForeColor = System.Drawing.Color.Black
        Me.SrLabel21.Location = New System.Drawing.Point(8, 52)
        Me.SrLabel21.Name = "SrLabel21"
        Me.SrLabel21.Size = New System.Drawing.Size(56, 16)
        Me.SrLabel21.TabIndex = 187
        Me.SrLabel21.Text = "Max LTV"
        '
        'gbNonConforming
        '
        Me.gbNonConforming.BackColor = System.Drawing.Color.Transparent
        Me.gbNonConforming.Controls.Add(Me.txtNonConformingMaxLTVCap)
        Me.gbNonConforming.Controls.Add(Me.txtNonConformingMaxCombinedLTVCap)
        Me.gbNonConforming.Controls.Add(Me.SrLabel50)
        Me.gbNonConforming.Controls.Add(Me.txtNonConformingMaxDebtToIncomeRatio)
        Me.gbNonConforming.Controls.Add(Me.txtNonConformingMinCreditScore)
        Me.gbNonConforming.Controls.Add(Me.chkNonConforming)
        Me.gbNonConforming.Controls.Add(Me.SrLabel26)
        Me.gbNonConforming.Controls.Add(Me.SrLabel27)
        Me.gbNonConforming.Controls.Add(Me.SrLabel28)
        Me.gbNonConforming.Controls.Add(Me.SrLabel29)
        Me.gbNonConforming.Controls.Add(Me.SrLabel30)
        Me.gbNonConforming.Controls.Add(Me.txtNonConformingMaxCombinedLTV)
        Me.gbNonConforming.Controls.Add(Me.SrLabel31)
        Me.gbNonConforming.Controls.Add(Me.SrLabel32)
        Me.gbNonConforming.Controls.Add(Me.SrLabel33)
        Me.gbNonConforming.Controls.Add(Me.SrLabel34)
        Me.gbNonConforming.Controls.Add(Me.cmbNonConformingDocs)
        Me.gbNonConforming.Controls.Add(Me.GroupBox9)
        Me.gbNonConforming.Controls.Add(Me.SrLabel35)
        Me.gbNonConforming.Controls.Add(Me.txtNonConformingMaxLTV)
        Me.gbNonConforming.Controls.Add(Me.SrLabel36)
        Me.gbNonConforming.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNonConforming.Location = New System.Drawing.Point(228, 8)
        Me.gbNonConforming.Name = "gbNonConforming"
        Me.gbNonConforming.Size = New System.Drawing.Size(216, 288)
        Me.gbNonConforming.TabIndex = 11
        Me.gbNonConforming.TabStop = False
        Me.gbNonConforming.Text = "      Non-Conforming"
        '
        'txtNonConformingMaxLTVCap
        '
        Me.txtNonConformingMaxLTVCap.AutoScroll = False
        Me.txtNonConformingMaxLTVCap.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxLTVCap.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxLTVCap.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNonConformingMaxLTVCap.BackColor = System.Drawing.Color.White
        Me.txtNonConformingMaxLTVCap.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtNonConformingMaxLTVCap.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonConformingMaxLTVCap.ForeColor = System.Drawing.Color.Black
        Me.txtNonConformingMaxLTVCap.FormatString = "$#,##0;($#,##0)"
        Me.txtNonConformingMaxLTVCap.Location = New System.Drawing.Point(112, 68)
        Me.txtNonConformingMaxLTVCap.MaxLength = 12
        Me.txtNonConformingMaxLTVCap.Name = "txtNonConformingMaxLTVCap"
        Me.txtNonConformingMaxLTVCap.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtNonConformingMaxLTVCap.Size = New System.Drawing.Size(80, 21)
        Me.txtNonConformingMaxLTVCap.TabIndex = 15
        Me.txtNonConformingMaxLTVCap.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNonConformingMaxLTVCap.Value = Nothing
        '
        'txtNonConformingMaxCombinedLTVCap
        '
        Me.txtNonConformingMaxCombinedLTVCap.AutoScroll = False
        Me.txtNonConformingMaxCombinedLTVCap.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxCombinedLTVCap.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxCombinedLTVCap.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNonConformingMaxCombinedLTVCap.BackColor = System.Drawing.Color.White
        Me.txtNonConformingMaxCombinedLTVCap.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtNonConformingMaxCombinedLTVCap.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonConformingMaxCombinedLTVCap.ForeColor = System.Drawing.Color.Black
        Me.txtNonConformingMaxCombinedLTVCap.FormatString = "$#,##0;($#,##0)"
        Me.txtNonConformingMaxCombinedLTVCap.Location = New System.Drawing.Point(112, 116)
        Me.txtNonConformingMaxCombinedLTVCap.MaxLength = 12
        Me.txtNonConformingMaxCombinedLTVCap.Name = "txtNonConformingMaxCombinedLTVCap"
        Me.txtNonConformingMaxCombinedLTVCap.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtNonConformingMaxCombinedLTVCap.Size = New System.Drawing.Size(80, 21)
        Me.txtNonConformingMaxCombinedLTVCap.TabIndex = 17
        Me.txtNonConformingMaxCombinedLTVCap.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNonConformingMaxCombinedLTVCap.Value = Nothing
        '
        'SrLabel50
        '
        Me.SrLabel50.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel50.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel50.ForeColor = System.Drawing.Color.Black
        Me.SrLabel50.Location = New System.Drawing.Point(200, 168)
        Me.SrLabel50.Name = "SrLabel50"
        Me.SrLabel50.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel50.TabIndex = 229
        Me.SrLabel50.Text = "%"
        '
        'txtNonConformingMaxDebtToIncomeRatio
        '
        Me.txtNonConformingMaxDebtToIncomeRatio.AutoScroll = False
        Me.txtNonConformingMaxDebtToIncomeRatio.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxDebtToIncomeRatio.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxDebtToIncomeRatio.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNonConformingMaxDebtToIncomeRatio.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtNonConformingMaxDebtToIncomeRatio.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonConformingMaxDebtToIncomeRatio.FormatString = "#,###.##"
        Me.txtNonConformingMaxDebtToIncomeRatio.Location = New System.Drawing.Point(164, 164)
        Me.txtNonConformingMaxDebtToIncomeRatio.MaxLength = 6
        Me.txtNonConformingMaxDebtToIncomeRatio.Name = "txtNonConformingMaxDebtToIncomeRatio"
        Me.txtNonConformingMaxDebtToIncomeRatio.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtNonConformingMaxDebtToIncomeRatio.Size = New System.Drawing.Size(36, 21)
        Me.txtNonConformingMaxDebtToIncomeRatio.TabIndex = 19
        Me.txtNonConformingMaxDebtToIncomeRatio.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNonConformingMaxDebtToIncomeRatio.Value = Nothing
        '
        'txtNonConformingMinCreditScore
        '
        Me.txtNonConformingMinCreditScore.AutoScroll = False
        Me.txtNonConformingMinCreditScore.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMinCreditScore.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMinCreditScore.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNonConformingMinCreditScore.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtNonConformingMinCreditScore.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonConformingMinCreditScore.FormatString = "#,###"
        Me.txtNonConformingMinCreditScore.Location = New System.Drawing.Point(112, 140)
        Me.txtNonConformingMinCreditScore.MaxLength = 6
        Me.txtNonConformingMinCreditScore.Name = "txtNonConformingMinCreditScore"
        Me.txtNonConformingMinCreditScore.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtNonConformingMinCreditScore.Size = New System.Drawing.Size(56, 21)
        Me.txtNonConformingMinCreditScore.TabIndex = 18
        Me.txtNonConformingMinCreditScore.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNonConformingMinCreditScore.Value = Nothing
        '
        'chkNonConforming
        '
        Me.chkNonConforming.BackColor = System.Drawing.Color.Transparent
        Me.chkNonConforming.ForeColor = System.Drawing.Color.Black
        Me.chkNonConforming.Location = New System.Drawing.Point(16, 1)
        Me.chkNonConforming.Name = "chkNonConforming"
        Me.chkNonConforming.Size = New System.Drawing.Size(16, 16)
        Me.chkNonConforming.TabIndex = 12
        '
        'SrLabel26
        '
        Me.SrLabel26.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel26.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel26.ForeColor = System.Drawing.Color.Black
        Me.SrLabel26.Location = New System.Drawing.Point(8, 166)
        Me.SrLabel26.Name = "SrLabel26"
        Me.SrLabel26.Size = New System.Drawing.Size(156, 16)
        Me.SrLabel26.TabIndex = 218
        Me.SrLabel26.Text = "Max Debt to Income Ratio"
        '
        'SrLabel27
        '
        Me.SrLabel27.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel27.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel27.ForeColor = System.Drawing.Color.Black
        Me.SrLabel27.Location = New System.Drawing.Point(8, 142)
        Me.SrLabel27.Name = "SrLabel27"
        Me.SrLabel27.Size = New System.Drawing.Size(104, 16)
        Me.SrLabel27.TabIndex = 216
        Me.SrLabel27.Text = "Min Credit Score"
        '
        'SrLabel28
        '
        Me.SrLabel28.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel28.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel28.ForeColor = System.Drawing.Color.Black
        Me.SrLabel28.Location = New System.Drawing.Point(192, 118)
        Me.SrLabel28.Name = "SrLabel28"
        Me.SrLabel28.Size = New System.Drawing.Size(8, 16)
        Me.SrLabel28.TabIndex = 214
        Me.SrLabel28.Text = ")"
        '
        'SrLabel29
        '
        Me.SrLabel29.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel29.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel29.ForeColor = System.Drawing.Color.Black
        Me.SrLabel29.Location = New System.Drawing.Point(40, 118)
        Me.SrLabel29.Name = "SrLabel29"
        Me.SrLabel29.Size = New System.Drawing.Size(68, 16)
        Me.SrLabel29.TabIndex = 213
        Me.SrLabel29.Text = "(capped at"
        '
        'SrLabel30
        '
        Me.SrLabel30.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel30.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel30.ForeColor = System.Drawing.Color.Black
        Me.SrLabel30.Location = New System.Drawing.Point(164, 96)
        Me.SrLabel30.Name = "SrLabel30"
        Me.SrLabel30.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel30.TabIndex = 212
        Me.SrLabel30.Text = "%"
        '
        'txtNonConformingMaxCombinedLTV
        '
        Me.txtNonConformingMaxCombinedLTV.AutoScroll = False
        Me.txtNonConformingMaxCombinedLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxCombinedLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxCombinedLTV.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNonConformingMaxCombinedLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtNonConformingMaxCombinedLTV.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonConformingMaxCombinedLTV.FormatString = "#,###.##"
        Me.txtNonConformingMaxCombinedLTV.Location = New System.Drawing.Point(128, 92)
        Me.txtNonConformingMaxCombinedLTV.MaxLength = 6
        Me.txtNonConformingMaxCombinedLTV.Name = "txtNonConformingMaxCombinedLTV"
        Me.txtNonConformingMaxCombinedLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtNonConformingMaxCombinedLTV.Size = New System.Drawing.Size(36, 21)
        Me.txtNonConformingMaxCombinedLTV.TabIndex = 16
        Me.txtNonConformingMaxCombinedLTV.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNonConformingMaxCombinedLTV.Value = Nothing
        '
        'SrLabel31
        '
        Me.SrLabel31.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel31.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel31.ForeColor = System.Drawing.Color.Black
        Me.SrLabel31.Location = New System.Drawing.Point(12, 96)
        Me.SrLabel31.Name = "SrLabel31"
        Me.SrLabel31.Size = New System.Drawing.Size(116, 16)
        Me.SrLabel31.TabIndex = 209
        Me.SrLabel31.Text = "Max Combined LTV"
        '
        'SrLabel32
        '
        Me.SrLabel32.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel32.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel32.ForeColor = System.Drawing.Color.Black
        Me.SrLabel32.Location = New System.Drawing.Point(192, 72)
        Me.SrLabel32.Name = "SrLabel32"
        Me.SrLabel32.Size = New System.Drawing.Size(8, 16)
        Me.SrLabel32.TabIndex = 208
        Me.SrLabel32.Text = ")"
        '
        'SrLabel33
        '
        Me.SrLabel33.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel33.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel33.ForeColor = System.Drawing.Color.Black
        Me.SrLabel33.Location = New System.Drawing.Point(40, 72)
        Me.SrLabel33.Name = "SrLabel33"
        Me.SrLabel33.Size = New System.Drawing.Size(68, 16)
        Me.SrLabel33.TabIndex = 207
        Me.SrLabel33.Text = "(capped at"
        '
        'SrLabel34
        '
        Me.SrLabel34.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel34.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel34.ForeColor = System.Drawing.Color.Black
        Me.SrLabel34.Location = New System.Drawing.Point(104, 52)
        Me.SrLabel34.Name = "SrLabel34"
        Me.SrLabel34.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel34.TabIndex = 206
        Me.SrLabel34.Text = "%"
        '
        'cmbNonConformingDocs
        '
        Me.cmbNonConformingDocs.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbNonConformingDocs.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        UIComboBoxItem8.FormatStyle.Alpha = 0
        UIComboBoxItem8.Text = "Residential"
        UIComboBoxItem8.Value = "Residential"
        UIComboBoxItem9.FormatStyle.Alpha = 0
        UIComboBoxItem9.Text = "Commercial"
        UIComboBoxItem9.Value = "Commercial"
        Me.cmbNonConformingDocs.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem8, UIComboBoxItem9})
        Me.cmbNonConformingDocs.Location = New System.Drawing.Point(68, 24)
        Me.cmbNonConformingDocs.Name = "cmbNonConformingDocs"
        Me.cmbNonConformingDocs.Size = New System.Drawing.Size(80, 21)
        Me.cmbNonConformingDocs.TabIndex = 13
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox9.Controls.Add(Me.cmdNonConformingLoanTerms)
        Me.GroupBox9.Controls.Add(Me.gexNonConformingLoanTerms)
        Me.GroupBox9.Location = New System.Drawing.Point(24, 190)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(169, 94)
        Me.GroupBox9.TabIndex = 204
        Me.GroupBox9.TabStop = False
        '
        'cmdNonConformingLoanTerms
        '
        Me.cmdNonConformingLoanTerms.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNonConformingLoanTerms.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNonConformingLoanTerms.Location = New System.Drawing.Point(8, 1)
        Me.cmdNonConformingLoanTerms.Name = "cmdNonConformingLoanTerms"
        Me.cmdNonConformingLoanTerms.Size = New System.Drawing.Size(99, 24)
        Me.cmdNonConformingLoanTerms.TabIndex = 20
        Me.cmdNonConformingLoanTerms.Text = "Loan Terms"
        '
        'gexNonConformingLoanTerms
        '
        Me.gexNonConformingLoanTerms.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexNonConformingLoanTerms.Location = New System.Drawing.Point(8, 28)
        Me.gexNonConformingLoanTerms.Name = "gexNonConformingLoanTerms"
        Me.gexNonConformingLoanTerms.Size = New System.Drawing.Size(156, 60)
        Me.gexNonConformingLoanTerms.TabIndex = 21
        '
        'SrLabel35
        '
        Me.SrLabel35.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel35.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel35.ForeColor = System.Drawing.Color.Black
        Me.SrLabel35.Location = New System.Drawing.Point(24, 28)
        Me.SrLabel35.Name = "SrLabel35"
        Me.SrLabel35.Size = New System.Drawing.Size(40, 16)
        Me.SrLabel35.TabIndex = 194
        Me.SrLabel35.Text = "Docs"
        '
        'txtNonConformingMaxLTV
        '
        Me.txtNonConformingMaxLTV.AutoScroll = False
        Me.txtNonConformingMaxLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxLTV.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNonConformingMaxLTV.BackColor = System.Drawing.Color.White
        Me.txtNonConformingMaxLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.EnablePositiveNumberFormatOnly
        Me.txtNonConformingMaxLTV.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonConformingMaxLTV.FormatString = "#,###.##"
        Me.txtNonConformingMaxLTV.Location = New System.Drawing.Point(68, 48)
        Me.txtNonConformingMaxLTV.MaxLength = 6
        Me.txtNonConformingMaxLTV.Name = "txtNonConformingMaxLTV"
        Me.txtNonConformingMaxLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ZeroOnNUll
        Me.txtNonConformingMaxLTV.Size = New System.Drawing.Size(36, 21)
        Me.txtNonConformingMaxLTV.TabIndex = 14
        Me.txtNonConformingMaxLTV.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNonConformingMaxLTV.Value = Nothing
        '
        'SrLabel36
        '
        Me.SrLabel36.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel36.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel36.ForeColor = System.Drawing.Color.Black
        Me.SrLabel36.Location = New System.Drawing.Point(12, 52)
        Me.SrLabel36.Name = "SrLabel36"
        Me.SrLabel36.Size = New System.Drawing.Size(56, 16)
        Me.SrLabel36.TabIndex = 187
        Me.SrLabel36.Text = "Max LTV"
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(48, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(216, 280)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'ContactProfileLenderDataControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.BasePanel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ContactProfileLenderDataControl"
        Me.Size = New System.Drawing.Size(800, 300)
        Me.Controls.SetChildIndex(Me.BasePanel, 0)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BasePanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BasePanel.ResumeLayout(False)
        Me.grpPropertyType.ResumeLayout(False)
        CType(Me.gexStates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.gexPropertyTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.GridEX3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.GridEX2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNotes.ResumeLayout(False)
        Me.gbPermanent.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.gexPermanentIndexes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbShortTerm.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.gexShortTermIndexes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbConforming.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.gexConformingLoanTerms, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbNonConforming.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.gexNonConformingLoanTerms, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
