Partial Public Class CPReverseSearchLenderDataControl
    Inherits TalneVio.CPReverseSearchDataControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CPReverseSearchLenderDataControl))
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BasePanel = New Janus.Windows.EditControls.UIGroupBox
        Me.grpPropertyType = New System.Windows.Forms.GroupBox
        Me.cmdStates = New SRCustomControls.SRButton
        Me.gexStates = New Janus.Windows.GridEX.GridEX
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.cmdPropertyTypes = New SRCustomControls.SRButton
        Me.gexPropertyTypes = New Janus.Windows.GridEX.GridEX
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GridEX3 = New Janus.Windows.GridEX.GridEX
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GridEX2 = New Janus.Windows.GridEX.GridEX
        Me.grpNotes = New System.Windows.Forms.GroupBox
        Me.txtNotes = New SRCustomControls.SRTextBox
        Me.gbPermanent = New System.Windows.Forms.GroupBox
        Me.txtPermanentTerm = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel46 = New SRCustomControls.SRLabel
        Me.SrLabel43 = New SRCustomControls.SRLabel
        Me.txtPermanentInterestRate = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.chkPermanent = New SRCustomControls.SRCheckBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.cmdPermanentIndexes = New SRCustomControls.SRButton
        Me.gexPermanentIndexes = New Janus.Windows.GridEX.GridEX
        Me.cmbPermanentAmort = New SRCustomControls.SRUIComboBoxNumber
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.SrLabel10 = New SRCustomControls.SRLabel
        Me.txtPermanentSpreadRate = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel40 = New SRCustomControls.SRLabel
        Me.txtPermanentLoanAmount = New SRCustomControls.SRTextBoxCurrency
        Me.gbShortTerm = New System.Windows.Forms.GroupBox
        Me.txtShortTermTerm = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel48 = New SRCustomControls.SRLabel
        Me.SrLabel41 = New SRCustomControls.SRLabel
        Me.txtShortTermInterestRate = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel38 = New SRCustomControls.SRLabel
        Me.chkShortTerm = New SRCustomControls.SRCheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmdShortTermIndexes = New SRCustomControls.SRButton
        Me.gexShortTermIndexes = New Janus.Windows.GridEX.GridEX
        Me.cmbShortTermAmort = New SRCustomControls.SRUIComboBoxNumber
        Me.SrLabel18 = New SRCustomControls.SRLabel
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtShortTermSpreadRate = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.txtShortTermLoanAmount = New SRCustomControls.SRTextBoxCurrency
        Me.gbConforming = New System.Windows.Forms.GroupBox
        Me.txtConformingMaxCombinedLTVCap = New SRCustomControls.SRTextBoxCurrency
        Me.txtConformingLTVCap = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel49 = New SRCustomControls.SRLabel
        Me.txtConformingDebtToIncomeRatio = New SRCustomControls.SRTextBoxDecimal
        Me.txtConformingCreditScore = New SRCustomControls.SRTextBoxNumber
        Me.chkConforming = New SRCustomControls.SRCheckBox
        Me.SrLabel25 = New SRCustomControls.SRLabel
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.SrLabel14 = New SRCustomControls.SRLabel
        Me.SrLabel15 = New SRCustomControls.SRLabel
        Me.SrLabel23 = New SRCustomControls.SRLabel
        Me.txtConformingMaxCombinedLTV = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel24 = New SRCustomControls.SRLabel
        Me.SrLabel19 = New SRCustomControls.SRLabel
        Me.SrLabel22 = New SRCustomControls.SRLabel
        Me.SrLabel20 = New SRCustomControls.SRLabel
        Me.cmbConformingDocs = New SRCustomControls.SRUIComboBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cmdConformingLoanTerms = New SRCustomControls.SRButton
        Me.gexConformingLoanTerms = New Janus.Windows.GridEX.GridEX
        Me.SrLabel17 = New SRCustomControls.SRLabel
        Me.txtConformingLTV = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel21 = New SRCustomControls.SRLabel
        Me.gbNonConforming = New System.Windows.Forms.GroupBox
        Me.txtNonConformingLTVCap = New SRCustomControls.SRTextBoxCurrency
        Me.txtNonConformingMaxCombinedLTVCap = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel50 = New SRCustomControls.SRLabel
        Me.txtNonConformingDebtToIncomeRatio = New SRCustomControls.SRTextBoxDecimal
        Me.txtNonConformingCreditScore = New SRCustomControls.SRTextBoxNumber
        Me.chkNonConforming = New SRCustomControls.SRCheckBox
        Me.SrLabel26 = New SRCustomControls.SRLabel
        Me.SrLabel27 = New SRCustomControls.SRLabel
        Me.SrLabel28 = New SRCustomControls.SRLabel
        Me.SrLabel29 = New SRCustomControls.SRLabel
        Me.SrLabel30 = New SRCustomControls.SRLabel
        Me.txtNonConformingMaxCombinedLTV = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel31 = New SRCustomControls.SRLabel
        Me.SrLabel32 = New SRCustomControls.SRLabel
        Me.SrLabel33 = New SRCustomControls.SRLabel
        Me.SrLabel34 = New SRCustomControls.SRLabel
        Me.cmbNonConformingDocs = New SRCustomControls.SRUIComboBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.cmdNonConformingLoanTerms = New SRCustomControls.SRButton
        Me.gexNonConformingLoanTerms = New Janus.Windows.GridEX.GridEX
        Me.SrLabel35 = New SRCustomControls.SRLabel
        Me.txtNonConformingLTV = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel36 = New SRCustomControls.SRLabel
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
        Me.BasePanel.Controls.Add(Me.grpPropertyType)
        Me.BasePanel.Controls.Add(Me.GroupBox6)
        Me.BasePanel.Controls.Add(Me.GroupBox2)
        Me.BasePanel.Controls.Add(Me.GroupBox1)
        Me.BasePanel.Controls.Add(Me.grpNotes)
        Me.BasePanel.Controls.Add(Me.gbPermanent)
        Me.BasePanel.Controls.Add(Me.gbShortTerm)
        Me.BasePanel.Controls.Add(Me.gbConforming)
        Me.BasePanel.Controls.Add(Me.gbNonConforming)
        Me.BasePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BasePanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BasePanel.Location = New System.Drawing.Point(0, 0)
        Me.BasePanel.Name = "BasePanel"
        Me.BasePanel.Size = New System.Drawing.Size(800, 300)
        Me.BasePanel.TabIndex = 502
        Me.BasePanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'grpPropertyType
        '
        Me.grpPropertyType.BackColor = System.Drawing.Color.Transparent
        Me.grpPropertyType.Controls.Add(Me.cmdStates)
        Me.grpPropertyType.Controls.Add(Me.gexStates)
        Me.grpPropertyType.Location = New System.Drawing.Point(449, 8)
        Me.grpPropertyType.Name = "grpPropertyType"
        Me.grpPropertyType.Size = New System.Drawing.Size(169, 144)
        Me.grpPropertyType.TabIndex = 44
        Me.grpPropertyType.TabStop = False
        '
        'cmdStates
        '
        Me.cmdStates.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdStates.Location = New System.Drawing.Point(8, 1)
        Me.cmdStates.Name = "cmdStates"
        Me.cmdStates.Size = New System.Drawing.Size(99, 24)
        Me.cmdStates.TabIndex = 45
        Me.cmdStates.Text = "States"
        '
        'gexStates
        '
        Me.gexStates.Location = New System.Drawing.Point(8, 28)
        Me.gexStates.Name = "gexStates"
        Me.gexStates.Size = New System.Drawing.Size(152, 108)
        Me.gexStates.TabIndex = 46
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.cmdPropertyTypes)
        Me.GroupBox6.Controls.Add(Me.gexPropertyTypes)
        Me.GroupBox6.Location = New System.Drawing.Point(449, 152)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(169, 144)
        Me.GroupBox6.TabIndex = 47
        Me.GroupBox6.TabStop = False
        '
        'cmdPropertyTypes
        '
        Me.cmdPropertyTypes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPropertyTypes.Location = New System.Drawing.Point(8, 1)
        Me.cmdPropertyTypes.Name = "cmdPropertyTypes"
        Me.cmdPropertyTypes.Size = New System.Drawing.Size(99, 24)
        Me.cmdPropertyTypes.TabIndex = 48
        Me.cmdPropertyTypes.Text = "Property Types"
        '
        'gexPropertyTypes
        '
        Me.gexPropertyTypes.Location = New System.Drawing.Point(8, 28)
        Me.gexPropertyTypes.Name = "gexPropertyTypes"
        Me.gexPropertyTypes.Size = New System.Drawing.Size(152, 108)
        Me.gexPropertyTypes.TabIndex = 49
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.GridEX3)
        Me.GroupBox2.Location = New System.Drawing.Point(448, 200)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(169, 88)
        Me.GroupBox2.TabIndex = 195
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Property Type"
        Me.GroupBox2.Visible = False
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
        Me.GroupBox1.Controls.Add(Me.GridEX2)
        Me.GroupBox1.Location = New System.Drawing.Point(448, 104)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(169, 88)
        Me.GroupBox1.TabIndex = 194
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Property Type"
        Me.GroupBox1.Visible = False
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
        Me.grpNotes.Size = New System.Drawing.Size(168, 288)
        Me.grpNotes.TabIndex = 50
        Me.grpNotes.TabStop = False
        Me.grpNotes.Text = "Notes"
        '
        'txtNotes
        '
        Me.txtNotes.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNotes.BackColor = System.Drawing.Color.White
        Me.txtNotes.Location = New System.Drawing.Point(8, 24)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(152, 256)
        Me.txtNotes.TabIndex = 51
        Me.txtNotes.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'gbPermanent
        '
        Me.gbPermanent.BackColor = System.Drawing.Color.Transparent
        Me.gbPermanent.Controls.Add(Me.txtPermanentTerm)
        Me.gbPermanent.Controls.Add(Me.SrLabel46)
        Me.gbPermanent.Controls.Add(Me.SrLabel43)
        Me.gbPermanent.Controls.Add(Me.txtPermanentInterestRate)
        Me.gbPermanent.Controls.Add(Me.SrLabel5)
        Me.gbPermanent.Controls.Add(Me.chkPermanent)
        Me.gbPermanent.Controls.Add(Me.GroupBox8)
        Me.gbPermanent.Controls.Add(Me.cmbPermanentAmort)
        Me.gbPermanent.Controls.Add(Me.SrLabel6)
        Me.gbPermanent.Controls.Add(Me.SrLabel9)
        Me.gbPermanent.Controls.Add(Me.SrLabel10)
        Me.gbPermanent.Controls.Add(Me.txtPermanentSpreadRate)
        Me.gbPermanent.Controls.Add(Me.SrLabel40)
        Me.gbPermanent.Controls.Add(Me.txtPermanentLoanAmount)
        Me.gbPermanent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbPermanent.Location = New System.Drawing.Point(228, 8)
        Me.gbPermanent.Name = "gbPermanent"
        Me.gbPermanent.Size = New System.Drawing.Size(216, 288)
        Me.gbPermanent.TabIndex = 34
        Me.gbPermanent.TabStop = False
        Me.gbPermanent.Text = "      Permanent Financing"
        '
        'txtPermanentTerm
        '
        Me.txtPermanentTerm.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPermanentTerm.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPermanentTerm.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtPermanentTerm.FormatString = "#,###"
        Me.txtPermanentTerm.Location = New System.Drawing.Point(104, 128)
        Me.txtPermanentTerm.MaxLength = 5
        Me.txtPermanentTerm.Name = "txtPermanentTerm"
        Me.txtPermanentTerm.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtPermanentTerm.Size = New System.Drawing.Size(80, 21)
        Me.txtPermanentTerm.TabIndex = 39
        Me.txtPermanentTerm.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPermanentTerm.Value = Nothing
        '
        'SrLabel46
        '
        Me.SrLabel46.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel46.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel46.ForeColor = System.Drawing.Color.Black
        Me.SrLabel46.Location = New System.Drawing.Point(160, 96)
        Me.SrLabel46.Name = "SrLabel46"
        Me.SrLabel46.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel46.TabIndex = 232
        Me.SrLabel46.Text = "%"
        Me.SrLabel46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel43
        '
        Me.SrLabel43.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel43.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel43.ForeColor = System.Drawing.Color.Black
        Me.SrLabel43.Location = New System.Drawing.Point(160, 64)
        Me.SrLabel43.Name = "SrLabel43"
        Me.SrLabel43.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel43.TabIndex = 230
        Me.SrLabel43.Text = "%"
        Me.SrLabel43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPermanentInterestRate
        '
        Me.txtPermanentInterestRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPermanentInterestRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPermanentInterestRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtPermanentInterestRate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPermanentInterestRate.FormatString = "#,###.##"
        Me.txtPermanentInterestRate.Location = New System.Drawing.Point(104, 64)
        Me.txtPermanentInterestRate.MaxLength = 6
        Me.txtPermanentInterestRate.Name = "txtPermanentInterestRate"
        Me.txtPermanentInterestRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtPermanentInterestRate.Size = New System.Drawing.Size(56, 21)
        Me.txtPermanentInterestRate.TabIndex = 37
        Me.txtPermanentInterestRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPermanentInterestRate.Value = Nothing
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(16, 64)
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
        Me.chkPermanent.TabIndex = 35
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Controls.Add(Me.cmdPermanentIndexes)
        Me.GroupBox8.Controls.Add(Me.gexPermanentIndexes)
        Me.GroupBox8.Location = New System.Drawing.Point(24, 200)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(169, 80)
        Me.GroupBox8.TabIndex = 41
        Me.GroupBox8.TabStop = False
        '
        'cmdPermanentIndexes
        '
        Me.cmdPermanentIndexes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPermanentIndexes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPermanentIndexes.Location = New System.Drawing.Point(8, 1)
        Me.cmdPermanentIndexes.Name = "cmdPermanentIndexes"
        Me.cmdPermanentIndexes.Size = New System.Drawing.Size(99, 24)
        Me.cmdPermanentIndexes.TabIndex = 42
        Me.cmdPermanentIndexes.Text = "Indexes"
        '
        'gexPermanentIndexes
        '
        Me.gexPermanentIndexes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexPermanentIndexes.Location = New System.Drawing.Point(8, 28)
        Me.gexPermanentIndexes.Name = "gexPermanentIndexes"
        Me.gexPermanentIndexes.Size = New System.Drawing.Size(152, 44)
        Me.gexPermanentIndexes.TabIndex = 43
        '
        'cmbPermanentAmort
        '
        Me.cmbPermanentAmort.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPermanentAmort.Location = New System.Drawing.Point(104, 160)
        Me.cmbPermanentAmort.Name = "cmbPermanentAmort"
        Me.cmbPermanentAmort.Size = New System.Drawing.Size(64, 21)
        Me.cmbPermanentAmort.TabIndex = 40
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(16, 160)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel6.TabIndex = 202
        Me.SrLabel6.Text = "Amortization"
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(16, 128)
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
        Me.SrLabel10.Location = New System.Drawing.Point(16, 32)
        Me.SrLabel10.Name = "SrLabel10"
        Me.SrLabel10.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel10.TabIndex = 194
        Me.SrLabel10.Text = "Loan Size"
        '
        'txtPermanentSpreadRate
        '
        Me.txtPermanentSpreadRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPermanentSpreadRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPermanentSpreadRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtPermanentSpreadRate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPermanentSpreadRate.FormatString = "#,###.##"
        Me.txtPermanentSpreadRate.Location = New System.Drawing.Point(104, 96)
        Me.txtPermanentSpreadRate.MaxLength = 6
        Me.txtPermanentSpreadRate.Name = "txtPermanentSpreadRate"
        Me.txtPermanentSpreadRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtPermanentSpreadRate.Size = New System.Drawing.Size(56, 21)
        Me.txtPermanentSpreadRate.TabIndex = 38
        Me.txtPermanentSpreadRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPermanentSpreadRate.Value = Nothing
        '
        'SrLabel40
        '
        Me.SrLabel40.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel40.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel40.ForeColor = System.Drawing.Color.Black
        Me.SrLabel40.Location = New System.Drawing.Point(16, 96)
        Me.SrLabel40.Name = "SrLabel40"
        Me.SrLabel40.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel40.TabIndex = 187
        Me.SrLabel40.Text = "Spread Rate"
        '
        'txtPermanentLoanAmount
        '
        Me.txtPermanentLoanAmount.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPermanentLoanAmount.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPermanentLoanAmount.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtPermanentLoanAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPermanentLoanAmount.ForeColor = System.Drawing.Color.Black
        Me.txtPermanentLoanAmount.FormatString = "$#,##0;($#,##0)"
        Me.txtPermanentLoanAmount.Location = New System.Drawing.Point(104, 32)
        Me.txtPermanentLoanAmount.MaxLength = 12
        Me.txtPermanentLoanAmount.Name = "txtPermanentLoanAmount"
        Me.txtPermanentLoanAmount.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtPermanentLoanAmount.Size = New System.Drawing.Size(80, 21)
        Me.txtPermanentLoanAmount.TabIndex = 36
        Me.txtPermanentLoanAmount.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPermanentLoanAmount.Value = Nothing
        '
        'gbShortTerm
        '
        Me.gbShortTerm.BackColor = System.Drawing.Color.Transparent
        Me.gbShortTerm.Controls.Add(Me.txtShortTermTerm)
        Me.gbShortTerm.Controls.Add(Me.SrLabel48)
        Me.gbShortTerm.Controls.Add(Me.SrLabel41)
        Me.gbShortTerm.Controls.Add(Me.txtShortTermInterestRate)
        Me.gbShortTerm.Controls.Add(Me.SrLabel38)
        Me.gbShortTerm.Controls.Add(Me.chkShortTerm)
        Me.gbShortTerm.Controls.Add(Me.GroupBox3)
        Me.gbShortTerm.Controls.Add(Me.cmbShortTermAmort)
        Me.gbShortTerm.Controls.Add(Me.SrLabel18)
        Me.gbShortTerm.Controls.Add(Me.SrLabel3)
        Me.gbShortTerm.Controls.Add(Me.SrLabel1)
        Me.gbShortTerm.Controls.Add(Me.txtShortTermSpreadRate)
        Me.gbShortTerm.Controls.Add(Me.SrLabel8)
        Me.gbShortTerm.Controls.Add(Me.txtShortTermLoanAmount)
        Me.gbShortTerm.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbShortTerm.Location = New System.Drawing.Point(8, 8)
        Me.gbShortTerm.Name = "gbShortTerm"
        Me.gbShortTerm.Size = New System.Drawing.Size(216, 288)
        Me.gbShortTerm.TabIndex = 24
        Me.gbShortTerm.TabStop = False
        Me.gbShortTerm.Text = "      Short Term Financing"
        '
        'txtShortTermTerm
        '
        Me.txtShortTermTerm.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtShortTermTerm.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtShortTermTerm.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtShortTermTerm.FormatString = "#,###"
        Me.txtShortTermTerm.Location = New System.Drawing.Point(104, 128)
        Me.txtShortTermTerm.MaxLength = 5
        Me.txtShortTermTerm.Name = "txtShortTermTerm"
        Me.txtShortTermTerm.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtShortTermTerm.Size = New System.Drawing.Size(80, 21)
        Me.txtShortTermTerm.TabIndex = 29
        Me.txtShortTermTerm.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtShortTermTerm.Value = Nothing
        '
        'SrLabel48
        '
        Me.SrLabel48.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel48.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel48.ForeColor = System.Drawing.Color.Black
        Me.SrLabel48.Location = New System.Drawing.Point(160, 96)
        Me.SrLabel48.Name = "SrLabel48"
        Me.SrLabel48.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel48.TabIndex = 236
        Me.SrLabel48.Text = "%"
        Me.SrLabel48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel41
        '
        Me.SrLabel41.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel41.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel41.ForeColor = System.Drawing.Color.Black
        Me.SrLabel41.Location = New System.Drawing.Point(160, 64)
        Me.SrLabel41.Name = "SrLabel41"
        Me.SrLabel41.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel41.TabIndex = 234
        Me.SrLabel41.Text = "%"
        Me.SrLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtShortTermInterestRate
        '
        Me.txtShortTermInterestRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtShortTermInterestRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtShortTermInterestRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtShortTermInterestRate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortTermInterestRate.FormatString = "#,###.##"
        Me.txtShortTermInterestRate.Location = New System.Drawing.Point(104, 64)
        Me.txtShortTermInterestRate.MaxLength = 6
        Me.txtShortTermInterestRate.Name = "txtShortTermInterestRate"
        Me.txtShortTermInterestRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtShortTermInterestRate.Size = New System.Drawing.Size(56, 21)
        Me.txtShortTermInterestRate.TabIndex = 27
        Me.txtShortTermInterestRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtShortTermInterestRate.Value = Nothing
        '
        'SrLabel38
        '
        Me.SrLabel38.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel38.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel38.ForeColor = System.Drawing.Color.Black
        Me.SrLabel38.Location = New System.Drawing.Point(16, 64)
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
        Me.chkShortTerm.TabIndex = 25
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.cmdShortTermIndexes)
        Me.GroupBox3.Controls.Add(Me.gexShortTermIndexes)
        Me.GroupBox3.Location = New System.Drawing.Point(24, 200)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(169, 80)
        Me.GroupBox3.TabIndex = 31
        Me.GroupBox3.TabStop = False
        '
        'cmdShortTermIndexes
        '
        Me.cmdShortTermIndexes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShortTermIndexes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdShortTermIndexes.Location = New System.Drawing.Point(8, 1)
        Me.cmdShortTermIndexes.Name = "cmdShortTermIndexes"
        Me.cmdShortTermIndexes.Size = New System.Drawing.Size(99, 24)
        Me.cmdShortTermIndexes.TabIndex = 32
        Me.cmdShortTermIndexes.Text = "Indexes"
        '
        'gexShortTermIndexes
        '
        Me.gexShortTermIndexes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexShortTermIndexes.Location = New System.Drawing.Point(8, 28)
        Me.gexShortTermIndexes.Name = "gexShortTermIndexes"
        Me.gexShortTermIndexes.Size = New System.Drawing.Size(152, 44)
        Me.gexShortTermIndexes.TabIndex = 33
        '
        'cmbShortTermAmort
        '
        Me.cmbShortTermAmort.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbShortTermAmort.Location = New System.Drawing.Point(104, 160)
        Me.cmbShortTermAmort.Name = "cmbShortTermAmort"
        Me.cmbShortTermAmort.Size = New System.Drawing.Size(64, 21)
        Me.cmbShortTermAmort.TabIndex = 30
        '
        'SrLabel18
        '
        Me.SrLabel18.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel18.ForeColor = System.Drawing.Color.Black
        Me.SrLabel18.Location = New System.Drawing.Point(16, 160)
        Me.SrLabel18.Name = "SrLabel18"
        Me.SrLabel18.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel18.TabIndex = 202
        Me.SrLabel18.Text = "Amortization"
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(16, 128)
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
        Me.SrLabel1.Location = New System.Drawing.Point(16, 32)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel1.TabIndex = 194
        Me.SrLabel1.Text = "Loan Size"
        '
        'txtShortTermSpreadRate
        '
        Me.txtShortTermSpreadRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtShortTermSpreadRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtShortTermSpreadRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtShortTermSpreadRate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortTermSpreadRate.FormatString = "#,###.##"
        Me.txtShortTermSpreadRate.Location = New System.Drawing.Point(104, 96)
        Me.txtShortTermSpreadRate.MaxLength = 6
        Me.txtShortTermSpreadRate.Name = "txtShortTermSpreadRate"
        Me.txtShortTermSpreadRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtShortTermSpreadRate.Size = New System.Drawing.Size(56, 21)
        Me.txtShortTermSpreadRate.TabIndex = 28
        Me.txtShortTermSpreadRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtShortTermSpreadRate.Value = Nothing
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(16, 96)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel8.TabIndex = 187
        Me.SrLabel8.Text = "Spread Rate"
        '
        'txtShortTermLoanAmount
        '
        Me.txtShortTermLoanAmount.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtShortTermLoanAmount.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtShortTermLoanAmount.BackColor = System.Drawing.Color.White
        Me.txtShortTermLoanAmount.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtShortTermLoanAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortTermLoanAmount.ForeColor = System.Drawing.Color.Black
        Me.txtShortTermLoanAmount.FormatString = "$#,##0;($#,##0)"
        Me.txtShortTermLoanAmount.Location = New System.Drawing.Point(104, 32)
        Me.txtShortTermLoanAmount.MaxLength = 12
        Me.txtShortTermLoanAmount.Name = "txtShortTermLoanAmount"
        Me.txtShortTermLoanAmount.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtShortTermLoanAmount.Size = New System.Drawing.Size(80, 21)
        Me.txtShortTermLoanAmount.TabIndex = 26
        Me.txtShortTermLoanAmount.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtShortTermLoanAmount.Value = Nothing
        '
        'gbConforming
        '
        Me.gbConforming.BackColor = System.Drawing.Color.Transparent
        Me.gbConforming.Controls.Add(Me.txtConformingMaxCombinedLTVCap)
        Me.gbConforming.Controls.Add(Me.txtConformingLTVCap)
        Me.gbConforming.Controls.Add(Me.SrLabel49)
        Me.gbConforming.Controls.Add(Me.txtConformingDebtToIncomeRatio)
        Me.gbConforming.Controls.Add(Me.txtConformingCreditScore)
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
        Me.gbConforming.Controls.Add(Me.txtConformingLTV)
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
        Me.txtConformingMaxCombinedLTVCap.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxCombinedLTVCap.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxCombinedLTVCap.BackColor = System.Drawing.Color.White
        Me.txtConformingMaxCombinedLTVCap.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtConformingMaxCombinedLTVCap.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConformingMaxCombinedLTVCap.ForeColor = System.Drawing.Color.Black
        Me.txtConformingMaxCombinedLTVCap.FormatString = "$#,##0;($#,##0)"
        Me.txtConformingMaxCombinedLTVCap.Location = New System.Drawing.Point(108, 116)
        Me.txtConformingMaxCombinedLTVCap.MaxLength = 12
        Me.txtConformingMaxCombinedLTVCap.Name = "txtConformingMaxCombinedLTVCap"
        Me.txtConformingMaxCombinedLTVCap.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtConformingMaxCombinedLTVCap.Size = New System.Drawing.Size(80, 21)
        Me.txtConformingMaxCombinedLTVCap.TabIndex = 6
        Me.txtConformingMaxCombinedLTVCap.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtConformingMaxCombinedLTVCap.Value = Nothing
        '
        'txtConformingLTVCap
        '
        Me.txtConformingLTVCap.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConformingLTVCap.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConformingLTVCap.BackColor = System.Drawing.Color.White
        Me.txtConformingLTVCap.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtConformingLTVCap.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConformingLTVCap.ForeColor = System.Drawing.Color.Black
        Me.txtConformingLTVCap.FormatString = "$#,##0;($#,##0)"
        Me.txtConformingLTVCap.Location = New System.Drawing.Point(112, 68)
        Me.txtConformingLTVCap.MaxLength = 12
        Me.txtConformingLTVCap.Name = "txtConformingLTVCap"
        Me.txtConformingLTVCap.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtConformingLTVCap.Size = New System.Drawing.Size(80, 21)
        Me.txtConformingLTVCap.TabIndex = 4
        Me.txtConformingLTVCap.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtConformingLTVCap.Value = Nothing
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
        'txtConformingDebtToIncomeRatio
        '
        Me.txtConformingDebtToIncomeRatio.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConformingDebtToIncomeRatio.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConformingDebtToIncomeRatio.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtConformingDebtToIncomeRatio.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConformingDebtToIncomeRatio.FormatString = "#,###.##"
        Me.txtConformingDebtToIncomeRatio.Location = New System.Drawing.Point(164, 164)
        Me.txtConformingDebtToIncomeRatio.MaxLength = 6
        Me.txtConformingDebtToIncomeRatio.Name = "txtConformingDebtToIncomeRatio"
        Me.txtConformingDebtToIncomeRatio.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtConformingDebtToIncomeRatio.Size = New System.Drawing.Size(36, 21)
        Me.txtConformingDebtToIncomeRatio.TabIndex = 8
        Me.txtConformingDebtToIncomeRatio.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtConformingDebtToIncomeRatio.Value = Nothing
        '
        'txtConformingCreditScore
        '
        Me.txtConformingCreditScore.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConformingCreditScore.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConformingCreditScore.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtConformingCreditScore.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConformingCreditScore.FormatString = "#,###"
        Me.txtConformingCreditScore.Location = New System.Drawing.Point(112, 140)
        Me.txtConformingCreditScore.MaxLength = 6
        Me.txtConformingCreditScore.Name = "txtConformingCreditScore"
        Me.txtConformingCreditScore.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtConformingCreditScore.Size = New System.Drawing.Size(56, 21)
        Me.txtConformingCreditScore.TabIndex = 7
        Me.txtConformingCreditScore.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtConformingCreditScore.Value = Nothing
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
        Me.SrLabel25.Text = "Debt to Income Ratio"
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
        Me.SrLabel13.Text = "Credit Score"
        '
        'SrLabel14
        '
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.Location = New System.Drawing.Point(188, 119)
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
        Me.SrLabel15.Location = New System.Drawing.Point(36, 119)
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
        Me.txtConformingMaxCombinedLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxCombinedLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConformingMaxCombinedLTV.BackColor = System.Drawing.Color.White
        Me.txtConformingMaxCombinedLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtConformingMaxCombinedLTV.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConformingMaxCombinedLTV.FormatString = "#,###.##"
        Me.txtConformingMaxCombinedLTV.Location = New System.Drawing.Point(128, 92)
        Me.txtConformingMaxCombinedLTV.MaxLength = 6
        Me.txtConformingMaxCombinedLTV.Name = "txtConformingMaxCombinedLTV"
        Me.txtConformingMaxCombinedLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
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
        Me.SrLabel24.Location = New System.Drawing.Point(12, 96)
        Me.SrLabel24.Name = "SrLabel24"
        Me.SrLabel24.Size = New System.Drawing.Size(116, 16)
        Me.SrLabel24.TabIndex = 209
        Me.SrLabel24.Text = "Combined LTV"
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
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.Text = "Residential"
        UIComboBoxItem1.Value = "Residential"
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.Text = "Commercial"
        UIComboBoxItem2.Value = "Commercial"
        Me.cmbConformingDocs.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2})
        Me.cmbConformingDocs.Location = New System.Drawing.Point(56, 24)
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
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        '
        'cmdConformingLoanTerms
        '
        Me.cmdConformingLoanTerms.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConformingLoanTerms.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdConformingLoanTerms.Location = New System.Drawing.Point(8, 1)
        Me.cmdConformingLoanTerms.Name = "cmdConformingLoanTerms"
        Me.cmdConformingLoanTerms.Size = New System.Drawing.Size(99, 24)
        Me.cmdConformingLoanTerms.TabIndex = 10
        Me.cmdConformingLoanTerms.Text = "Loan Terms"
        '
        'gexConformingLoanTerms
        '
        Me.gexConformingLoanTerms.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexConformingLoanTerms.Location = New System.Drawing.Point(8, 28)
        Me.gexConformingLoanTerms.Name = "gexConformingLoanTerms"
        Me.gexConformingLoanTerms.Size = New System.Drawing.Size(156, 60)
        Me.gexConformingLoanTerms.TabIndex = 11
        '
        'SrLabel17
        '
        Me.SrLabel17.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel17.ForeColor = System.Drawing.Color.Black
        Me.SrLabel17.Location = New System.Drawing.Point(12, 28)
        Me.SrLabel17.Name = "SrLabel17"
        Me.SrLabel17.Size = New System.Drawing.Size(40, 16)
        Me.SrLabel17.TabIndex = 194
        Me.SrLabel17.Text = "Docs"
        '
        'txtConformingLTV
        '
        Me.txtConformingLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConformingLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConformingLTV.BackColor = System.Drawing.Color.White
        Me.txtConformingLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtConformingLTV.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConformingLTV.FormatString = "#,###.##"
        Me.txtConformingLTV.Location = New System.Drawing.Point(68, 48)
        Me.txtConformingLTV.MaxLength = 6
        Me.txtConformingLTV.Name = "txtConformingLTV"
        Me.txtConformingLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtConformingLTV.Size = New System.Drawing.Size(36, 21)
        Me.txtConformingLTV.TabIndex = 3
        Me.txtConformingLTV.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtConformingLTV.Value = Nothing
        '
        'SrLabel21
        '
        Me.SrLabel21.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel21.ForeColor = System.Drawing.Color.Black
        Me.SrLabel21.Location = New System.Drawing.Point(12, 52)
        Me.SrLabel21.Name = "SrLabel21"
        Me.SrLabel21.Size = New System.Drawing.Size(56, 16)
        Me.SrLabel21.TabIndex = 187
        Me.SrLabel21.Text = "LTV"
        '
        'gbNonConforming
        '
        Me.gbNonConforming.BackColor = System.Drawing.Color.Transparent
        Me.gbNonConforming.Controls.Add(Me.txtNonConformingLTVCap)
        Me.gbNonConforming.Controls.Add(Me.txtNonConformingMaxCombinedLTVCap)
        Me.gbNonConforming.Controls.Add(Me.SrLabel50)
        Me.gbNonConforming.Controls.Add(Me.txtNonConformingDebtToIncomeRatio)
        Me.gbNonConforming.Controls.Add(Me.txtNonConformingCreditScore)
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
        Me.gbNonConforming.Controls.Add(Me.txtNonConformingLTV)
        Me.gbNonConforming.Controls.Add(Me.SrLabel36)
        Me.gbNonConforming.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNonConforming.Location = New System.Drawing.Point(228, 8)
        Me.gbNonConforming.Name = "gbNonConforming"
        Me.gbNonConforming.Size = New System.Drawing.Size(216, 288)
        Me.gbNonConforming.TabIndex = 12
        Me.gbNonConforming.TabStop = False
        Me.gbNonConforming.Text = "      Non-Conforming"
        '
        'txtNonConformingLTVCap
        '
        Me.txtNonConformingLTVCap.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNonConformingLTVCap.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNonConformingLTVCap.BackColor = System.Drawing.Color.White
        Me.txtNonConformingLTVCap.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtNonConformingLTVCap.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonConformingLTVCap.ForeColor = System.Drawing.Color.Black
        Me.txtNonConformingLTVCap.FormatString = "$#,##0;($#,##0)"
        Me.txtNonConformingLTVCap.Location = New System.Drawing.Point(112, 68)
        Me.txtNonConformingLTVCap.MaxLength = 12
        Me.txtNonConformingLTVCap.Name = "txtNonConformingLTVCap"
        Me.txtNonConformingLTVCap.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtNonConformingLTVCap.Size = New System.Drawing.Size(80, 21)
        Me.txtNonConformingLTVCap.TabIndex = 16
        Me.txtNonConformingLTVCap.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNonConformingLTVCap.Value = Nothing
        '
        'txtNonConformingMaxCombinedLTVCap
        '
        Me.txtNonConformingMaxCombinedLTVCap.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxCombinedLTVCap.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxCombinedLTVCap.BackColor = System.Drawing.Color.White
        Me.txtNonConformingMaxCombinedLTVCap.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtNonConformingMaxCombinedLTVCap.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonConformingMaxCombinedLTVCap.ForeColor = System.Drawing.Color.Black
        Me.txtNonConformingMaxCombinedLTVCap.FormatString = "$#,##0;($#,##0)"
        Me.txtNonConformingMaxCombinedLTVCap.Location = New System.Drawing.Point(108, 116)
        Me.txtNonConformingMaxCombinedLTVCap.MaxLength = 12
        Me.txtNonConformingMaxCombinedLTVCap.Name = "txtNonConformingMaxCombinedLTVCap"
        Me.txtNonConformingMaxCombinedLTVCap.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtNonConformingMaxCombinedLTVCap.Size = New System.Drawing.Size(80, 21)
        Me.txtNonConformingMaxCombinedLTVCap.TabIndex = 18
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
        'txtNonConformingDebtToIncomeRatio
        '
        Me.txtNonConformingDebtToIncomeRatio.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNonConformingDebtToIncomeRatio.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNonConformingDebtToIncomeRatio.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtNonConformingDebtToIncomeRatio.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonConformingDebtToIncomeRatio.FormatString = "#,###.##"
        Me.txtNonConformingDebtToIncomeRatio.Location = New System.Drawing.Point(164, 164)
        Me.txtNonConformingDebtToIncomeRatio.MaxLength = 6
        Me.txtNonConformingDebtToIncomeRatio.Name = "txtNonConformingDebtToIncomeRatio"
        Me.txtNonConformingDebtToIncomeRatio.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtNonConformingDebtToIncomeRatio.Size = New System.Drawing.Size(36, 21)
        Me.txtNonConformingDebtToIncomeRatio.TabIndex = 20
        Me.txtNonConformingDebtToIncomeRatio.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNonConformingDebtToIncomeRatio.Value = Nothing
        '
        'txtNonConformingCreditScore
        '
        Me.txtNonConformingCreditScore.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNonConformingCreditScore.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNonConformingCreditScore.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtNonConformingCreditScore.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonConformingCreditScore.FormatString = "#,###"
        Me.txtNonConformingCreditScore.Location = New System.Drawing.Point(108, 140)
        Me.txtNonConformingCreditScore.MaxLength = 6
        Me.txtNonConformingCreditScore.Name = "txtNonConformingCreditScore"
        Me.txtNonConformingCreditScore.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtNonConformingCreditScore.Size = New System.Drawing.Size(56, 21)
        Me.txtNonConformingCreditScore.TabIndex = 19
        Me.txtNonConformingCreditScore.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNonConformingCreditScore.Value = Nothing
        '
        'chkNonConforming
        '
        Me.chkNonConforming.BackColor = System.Drawing.Color.Transparent
        Me.chkNonConforming.ForeColor = System.Drawing.Color.Black
        Me.chkNonConforming.Location = New System.Drawing.Point(16, 1)
        Me.chkNonConforming.Name = "chkNonConforming"
        Me.chkNonConforming.Size = New System.Drawing.Size(16, 16)
        Me.chkNonConforming.TabIndex = 13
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
        Me.SrLabel26.Text = "Debt to Income Ratio"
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
        Me.SrLabel27.Text = "Credit Score"
        '
        'SrLabel28
        '
        Me.SrLabel28.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel28.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel28.ForeColor = System.Drawing.Color.Black
        Me.SrLabel28.Location = New System.Drawing.Point(188, 118)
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
        Me.SrLabel29.Location = New System.Drawing.Point(36, 118)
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
        Me.txtNonConformingMaxCombinedLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxCombinedLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNonConformingMaxCombinedLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtNonConformingMaxCombinedLTV.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonConformingMaxCombinedLTV.FormatString = "#,###.##"
        Me.txtNonConformingMaxCombinedLTV.Location = New System.Drawing.Point(128, 92)
        Me.txtNonConformingMaxCombinedLTV.MaxLength = 6
        Me.txtNonConformingMaxCombinedLTV.Name = "txtNonConformingMaxCombinedLTV"
        Me.txtNonConformingMaxCombinedLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtNonConformingMaxCombinedLTV.Size = New System.Drawing.Size(36, 21)
        Me.txtNonConformingMaxCombinedLTV.TabIndex = 17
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
        Me.SrLabel31.Text = "Combined LTV"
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
        UIComboBoxItem3.FormatStyle.Alpha = 0
        UIComboBoxItem3.Text = "Residential"
        UIComboBoxItem3.Value = "Residential"
        UIComboBoxItem4.FormatStyle.Alpha = 0
        UIComboBoxItem4.Text = "Commercial"
        UIComboBoxItem4.Value = "Commercial"
        Me.cmbNonConformingDocs.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem3, UIComboBoxItem4})
        Me.cmbNonConformingDocs.Location = New System.Drawing.Point(56, 24)
        Me.cmbNonConformingDocs.Name = "cmbNonConformingDocs"
        Me.cmbNonConformingDocs.Size = New System.Drawing.Size(80, 21)
        Me.cmbNonConformingDocs.TabIndex = 14
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox9.Controls.Add(Me.cmdNonConformingLoanTerms)
        Me.GroupBox9.Controls.Add(Me.gexNonConformingLoanTerms)
        Me.GroupBox9.Location = New System.Drawing.Point(24, 190)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(169, 94)
        Me.GroupBox9.TabIndex = 21
        Me.GroupBox9.TabStop = False
        '
        'cmdNonConformingLoanTerms
        '
        Me.cmdNonConformingLoanTerms.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNonConformingLoanTerms.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNonConformingLoanTerms.Location = New System.Drawing.Point(8, 1)
        Me.cmdNonConformingLoanTerms.Name = "cmdNonConformingLoanTerms"
        Me.cmdNonConformingLoanTerms.Size = New System.Drawing.Size(99, 24)
        Me.cmdNonConformingLoanTerms.TabIndex = 22
        Me.cmdNonConformingLoanTerms.Text = "Loan Terms"
        '
        'gexNonConformingLoanTerms
        '
        Me.gexNonConformingLoanTerms.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexNonConformingLoanTerms.Location = New System.Drawing.Point(8, 28)
        Me.gexNonConformingLoanTerms.Name = "gexNonConformingLoanTerms"
        Me.gexNonConformingLoanTerms.Size = New System.Drawing.Size(156, 60)
        Me.gexNonConformingLoanTerms.TabIndex = 23
        '
        'SrLabel35
        '
        Me.SrLabel35.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel35.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel35.ForeColor = System.Drawing.Color.Black
        Me.SrLabel35.Location = New System.Drawing.Point(12, 28)
        Me.SrLabel35.Name = "SrLabel35"
        Me.SrLabel35.Size = New System.Drawing.Size(40, 16)
        Me.SrLabel35.TabIndex = 194
        Me.SrLabel35.Text = "Docs"
        '
        'txtNonConformingLTV
        '
        Me.txtNonConformingLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNonConformingLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNonConformingLTV.BackColor = System.Drawing.Color.White
        Me.txtNonConformingLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.Auto
        Me.txtNonConformingLTV.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNonConformingLTV.FormatString = "#,###.##"
        Me.txtNonConformingLTV.Location = New System.Drawing.Point(68, 48)
        Me.txtNonConformingLTV.MaxLength = 6
        Me.txtNonConformingLTV.Name = "txtNonConformingLTV"
        Me.txtNonConformingLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueSet
        Me.txtNonConformingLTV.Size = New System.Drawing.Size(36, 21)
        Me.txtNonConformingLTV.TabIndex = 15
        Me.txtNonConformingLTV.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNonConformingLTV.Value = Nothing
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
        Me.SrLabel36.Text = "LTV"
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(48, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(216, 280)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'CPReverseSearchLenderDataControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.BasePanel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "CPReverseSearchLenderDataControl"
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
