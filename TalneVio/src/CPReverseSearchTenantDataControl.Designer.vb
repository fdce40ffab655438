<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPReverseSearchTenantDataControl
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CPReverseSearchTenantDataControl))
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BasePanel = New Janus.Windows.EditControls.UIGroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdNeighborhoods = New SRCustomControls.SRButton
        Me.gexNeighborhoods = New Janus.Windows.GridEX.GridEX
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdCities = New SRCustomControls.SRButton
        Me.gexCities = New Janus.Windows.GridEX.GridEX
        Me.grpNotes = New System.Windows.Forms.GroupBox
        Me.txtNotes = New SRCustomControls.SRTextBox
        Me.grpPropertyType = New System.Windows.Forms.GroupBox
        Me.cmdStates = New SRCustomControls.SRButton
        Me.gexStates = New Janus.Windows.GridEX.GridEX
        Me.grpResidentialInfo = New System.Windows.Forms.GroupBox
        Me.gbCommercial = New Janus.Windows.EditControls.UIGroupBox
        Me.txtGrossRentPerSqFt = New SRCustomControls.SRTextBoxCurrency
        Me.txtCeilingHeight = New SRCustomControls.SRTextBoxNumber
        Me.txtFrontage = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.cmbClassType = New SRCustomControls.SRUIComboBox
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.SrLabel24 = New SRCustomControls.SRLabel
        Me.txtComSqFt = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel26 = New SRCustomControls.SRLabel
        Me.SrLabel27 = New SRCustomControls.SRLabel
        Me.txtNetRentPerSqFt = New SRCustomControls.SRTextBoxCurrency
        Me.gbResidential = New Janus.Windows.EditControls.UIGroupBox
        Me.txtBaths = New SRCustomControls.SRTextBoxDecimal
        Me.txtBeds = New SRCustomControls.SRTextBoxDecimal
        Me.txtRooms = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel22 = New SRCustomControls.SRLabel
        Me.SrLabel20 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtResSqFt = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.txtMonthlyRent = New SRCustomControls.SRTextBoxCurrency
        Me.frameIndustries = New System.Windows.Forms.GroupBox
        Me.cmdIndustries = New SRCustomControls.SRButton
        Me.gexIndustries = New Janus.Windows.GridEX.GridEX
        Me.framePropertyTypes = New System.Windows.Forms.GroupBox
        Me.cmdPropertyTypes = New SRCustomControls.SRButton
        Me.gexPropertyTypes = New Janus.Windows.GridEX.GridEX
        Me.txtAvailabilityDate = New SRCustomControls.SRTextBoxDate
        Me.SrLabel6 = New SRCustomControls.SRLabel
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BasePanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BasePanel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.gexNeighborhoods, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.gexCities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNotes.SuspendLayout()
        Me.grpPropertyType.SuspendLayout()
        CType(Me.gexStates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpResidentialInfo.SuspendLayout()
        CType(Me.gbCommercial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCommercial.SuspendLayout()
        CType(Me.gbResidential, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbResidential.SuspendLayout()
        Me.frameIndustries.SuspendLayout()
        CType(Me.gexIndustries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.framePropertyTypes.SuspendLayout()
        CType(Me.gexPropertyTypes, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BasePanel.BackgroundStyle = CType(1, Janus.Windows.EditControls.BackgroundStyle)
        Me.BasePanel.Controls.Add(Me.GroupBox2)
        Me.BasePanel.Controls.Add(Me.GroupBox1)
        Me.BasePanel.Controls.Add(Me.grpNotes)
        Me.BasePanel.Controls.Add(Me.grpPropertyType)
        Me.BasePanel.Controls.Add(Me.grpResidentialInfo)
        Me.BasePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BasePanel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BasePanel.FrameStyle = CType(0, Janus.Windows.EditControls.FrameStyle)
        Me.BasePanel.Location = New System.Drawing.Point(0, 0)
        Me.BasePanel.Name = "BasePanel"
        Me.BasePanel.Size = New System.Drawing.Size(800, 300)
        Me.BasePanel.TabIndex = 502
        Me.BasePanel.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.cmdNeighborhoods)
        Me.GroupBox2.Controls.Add(Me.gexNeighborhoods)
        Me.GroupBox2.Location = New System.Drawing.Point(432, 200)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(184, 88)
        Me.GroupBox2.TabIndex = 27
        Me.GroupBox2.TabStop = False
        '
        'cmdNeighborhoods
        '
        Me.cmdNeighborhoods.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNeighborhoods.Location = New System.Drawing.Point(8, 1)
        Me.cmdNeighborhoods.Name = "cmdNeighborhoods"
        Me.cmdNeighborhoods.Size = New System.Drawing.Size(99, 24)
        Me.cmdNeighborhoods.TabIndex = 28
        Me.cmdNeighborhoods.Text = "Neighborhoods"
        '
        'gexNeighborhoods
        '
        Me.gexNeighborhoods.Location = New System.Drawing.Point(8, 28)
        Me.gexNeighborhoods.Name = "gexNeighborhoods"
        Me.gexNeighborhoods.Size = New System.Drawing.Size(168, 52)
        Me.gexNeighborhoods.TabIndex = 29
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.cmdCities)
        Me.GroupBox1.Controls.Add(Me.gexCities)
        Me.GroupBox1.Location = New System.Drawing.Point(432, 104)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(184, 88)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        '
        'cmdCities
        '
        Me.cmdCities.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCities.Location = New System.Drawing.Point(8, 1)
        Me.cmdCities.Name = "cmdCities"
        Me.cmdCities.Size = New System.Drawing.Size(99, 24)
        Me.cmdCities.TabIndex = 25
        Me.cmdCities.Text = "Cities"
        '
        'gexCities
        '
        Me.gexCities.Location = New System.Drawing.Point(8, 28)
        Me.gexCities.Name = "gexCities"
        Me.gexCities.Size = New System.Drawing.Size(168, 52)
        Me.gexCities.TabIndex = 26
        '
        'grpNotes
        '
        Me.grpNotes.BackColor = System.Drawing.Color.Transparent
        Me.grpNotes.Controls.Add(Me.txtNotes)
        Me.grpNotes.Location = New System.Drawing.Point(624, 8)
        Me.grpNotes.Name = "grpNotes"
        Me.grpNotes.Size = New System.Drawing.Size(168, 280)
        Me.grpNotes.TabIndex = 30
        Me.grpNotes.TabStop = False
        Me.grpNotes.Text = "Notes"
        '
        'txtNotes
        '
        Me.txtNotes.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNotes.Location = New System.Drawing.Point(8, 24)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(152, 240)
        Me.txtNotes.TabIndex = 31
        Me.txtNotes.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        '
        'grpPropertyType
        '
        Me.grpPropertyType.BackColor = System.Drawing.Color.Transparent
        Me.grpPropertyType.Controls.Add(Me.cmdStates)
        Me.grpPropertyType.Controls.Add(Me.gexStates)
        Me.grpPropertyType.Location = New System.Drawing.Point(432, 8)
        Me.grpPropertyType.Name = "grpPropertyType"
        Me.grpPropertyType.Size = New System.Drawing.Size(184, 88)
        Me.grpPropertyType.TabIndex = 21
        Me.grpPropertyType.TabStop = False
        '
        'cmdStates
        '
        Me.cmdStates.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdStates.Location = New System.Drawing.Point(8, 1)
        Me.cmdStates.Name = "cmdStates"
        Me.cmdStates.Size = New System.Drawing.Size(99, 24)
        Me.cmdStates.TabIndex = 22
        Me.cmdStates.Text = "States"
        '
        'gexStates
        '
        Me.gexStates.Location = New System.Drawing.Point(8, 28)
        Me.gexStates.Name = "gexStates"
        Me.gexStates.Size = New System.Drawing.Size(168, 52)
        Me.gexStates.TabIndex = 23
        '
        'grpResidentialInfo
        '
        Me.grpResidentialInfo.BackColor = System.Drawing.Color.Transparent
        Me.grpResidentialInfo.Controls.Add(Me.gbCommercial)
        Me.grpResidentialInfo.Controls.Add(Me.gbResidential)
        Me.grpResidentialInfo.Controls.Add(Me.frameIndustries)
        Me.grpResidentialInfo.Controls.Add(Me.framePropertyTypes)
        Me.grpResidentialInfo.Controls.Add(Me.txtAvailabilityDate)
        Me.grpResidentialInfo.Controls.Add(Me.SrLabel6)
        Me.grpResidentialInfo.Location = New System.Drawing.Point(8, 8)
        Me.grpResidentialInfo.Name = "grpResidentialInfo"
        Me.grpResidentialInfo.Size = New System.Drawing.Size(416, 280)
        Me.grpResidentialInfo.TabIndex = 0
        Me.grpResidentialInfo.TabStop = False
        Me.grpResidentialInfo.Text = "Unit Specifications"
        '
        'gbCommercial
        '
        Me.gbCommercial.BackColor = System.Drawing.Color.Transparent
        Me.gbCommercial.Controls.Add(Me.txtGrossRentPerSqFt)
        Me.gbCommercial.Controls.Add(Me.txtCeilingHeight)
        Me.gbCommercial.Controls.Add(Me.txtFrontage)
        Me.gbCommercial.Controls.Add(Me.SrLabel9)
        Me.gbCommercial.Controls.Add(Me.SrLabel5)
        Me.gbCommercial.Controls.Add(Me.cmbClassType)
        Me.gbCommercial.Controls.Add(Me.SrLabel2)
        Me.gbCommercial.Controls.Add(Me.SrLabel24)
        Me.gbCommercial.Controls.Add(Me.txtComSqFt)
        Me.gbCommercial.Controls.Add(Me.SrLabel26)
        Me.gbCommercial.Controls.Add(Me.SrLabel27)
        Me.gbCommercial.Controls.Add(Me.txtNetRentPerSqFt)
        Me.gbCommercial.FrameStyle = CType(0, Janus.Windows.EditControls.FrameStyle)
        Me.gbCommercial.Location = New System.Drawing.Point(7, 47)
        Me.gbCommercial.Name = "gbCommercial"
        Me.gbCommercial.Size = New System.Drawing.Size(400, 84)
        Me.gbCommercial.TabIndex = 7
        Me.gbCommercial.VisualStyle = CType(0, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'txtGrossRentPerSqFt
        '
        Me.txtGrossRentPerSqFt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtGrossRentPerSqFt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtGrossRentPerSqFt.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtGrossRentPerSqFt.ForeColor = System.Drawing.Color.Black
        Me.txtGrossRentPerSqFt.FormatString = "$#,###.##;($#,###.##)"
        Me.txtGrossRentPerSqFt.Location = New System.Drawing.Point(140, 32)
        Me.txtGrossRentPerSqFt.MaxLength = 12
        Me.txtGrossRentPerSqFt.Name = "txtGrossRentPerSqFt"
        Me.txtGrossRentPerSqFt.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtGrossRentPerSqFt.Size = New System.Drawing.Size(88, 21)
        Me.txtGrossRentPerSqFt.TabIndex = 9
        Me.txtGrossRentPerSqFt.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.txtGrossRentPerSqFt.Value = Nothing
        '
        'txtCeilingHeight
        '
        Me.txtCeilingHeight.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCeilingHeight.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCeilingHeight.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtCeilingHeight.FormatString = "#,###"
        Me.txtCeilingHeight.Location = New System.Drawing.Point(140, 56)
        Me.txtCeilingHeight.MaxLength = 9
        Me.txtCeilingHeight.Name = "txtCeilingHeight"
        Me.txtCeilingHeight.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtCeilingHeight.Size = New System.Drawing.Size(88, 21)
        Me.txtCeilingHeight.TabIndex = 10
        Me.txtCeilingHeight.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.txtCeilingHeight.Value = Nothing
        '
        'txtFrontage
        '
        Me.txtFrontage.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFrontage.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFrontage.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtFrontage.FormatString = "#,###"
        Me.txtFrontage.Location = New System.Drawing.Point(316, 32)
        Me.txtFrontage.MaxLength = 9
        Me.txtFrontage.Name = "txtFrontage"
        Me.txtFrontage.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtFrontage.Size = New System.Drawing.Size(84, 21)
        Me.txtFrontage.TabIndex = 12
        Me.txtFrontage.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.txtFrontage.Value = Nothing
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(32, 56)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(104, 16)
        Me.SrLabel9.TabIndex = 236
        Me.SrLabel9.Text = "Ceiling Height"
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(236, 32)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel5.TabIndex = 232
        Me.SrLabel5.Text = "Frontage"
        '
        'cmbClassType
        '
        Me.cmbClassType.ComboStyle = CType(1, Janus.Windows.EditControls.ComboStyle)
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.Text = "Residential"
        UiComboBoxItem1.Value = "Residential"
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.Text = "Commercial"
        UiComboBoxItem2.Value = "Commercial"
        Me.cmbClassType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2})
        Me.cmbClassType.Location = New System.Drawing.Point(317, 56)
        Me.cmbClassType.Name = "cmbClassType"
        Me.cmbClassType.Size = New System.Drawing.Size(56, 21)
        Me.cmbClassType.TabIndex = 13
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(236, 56)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(69, 16)
        Me.SrLabel2.TabIndex = 230
        Me.SrLabel2.Text = "Class"
        '
        'SrLabel24
        '
        Me.SrLabel24.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel24.ForeColor = System.Drawing.Color.Black
        Me.SrLabel24.Location = New System.Drawing.Point(4, 8)
        Me.SrLabel24.Name = "SrLabel24"
        Me.SrLabel24.Size = New System.Drawing.Size(136, 16)
        Me.SrLabel24.TabIndex = 218
        Me.SrLabel24.Text = "Rent Per Sq Ft (Net)"
        '
        'txtComSqFt
        '
        Me.txtComSqFt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtComSqFt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtComSqFt.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtComSqFt.FormatString = "#,###"
        Me.txtComSqFt.Location = New System.Drawing.Point(316, 8)
        Me.txtComSqFt.MaxLength = 9
        Me.txtComSqFt.Name = "txtComSqFt"
        Me.txtComSqFt.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtComSqFt.Size = New System.Drawing.Size(84, 21)
        Me.txtComSqFt.TabIndex = 11
        Me.txtComSqFt.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.txtComSqFt.Value = Nothing
        '
        'SrLabel26
        '
        Me.SrLabel26.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel26.ForeColor = System.Drawing.Color.Black
        Me.SrLabel26.Location = New System.Drawing.Point(236, 8)
        Me.SrLabel26.Name = "SrLabel26"
        Me.SrLabel26.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel26.TabIndex = 211
        Me.SrLabel26.Text = "Square Feet"
        '
        'SrLabel27
        '
        Me.SrLabel27.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel27.ForeColor = System.Drawing.Color.Black
        Me.SrLabel27.Location = New System.Drawing.Point(4, 32)
        Me.SrLabel27.Name = "SrLabel27"
        Me.SrLabel27.Size = New System.Drawing.Size(136, 16)
        Me.SrLabel27.TabIndex = 210
        Me.SrLabel27.Text = "Rent Per Sq Ft (Gross)"
        '
        'txtNetRentPerSqFt
        '
        Me.txtNetRentPerSqFt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNetRentPerSqFt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNetRentPerSqFt.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtNetRentPerSqFt.ForeColor = System.Drawing.Color.Black
        Me.txtNetRentPerSqFt.FormatString = "$#,###.##;($#,###.##)"
        Me.txtNetRentPerSqFt.Location = New System.Drawing.Point(140, 8)
        Me.txtNetRentPerSqFt.MaxLength = 12
        Me.txtNetRentPerSqFt.Name = "txtNetRentPerSqFt"
        Me.txtNetRentPerSqFt.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtNetRentPerSqFt.Size = New System.Drawing.Size(88, 21)
        Me.txtNetRentPerSqFt.TabIndex = 8
        Me.txtNetRentPerSqFt.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.txtNetRentPerSqFt.Value = Nothing
        '
        'gbResidential
        '
        Me.gbResidential.BackColor = System.Drawing.Color.Transparent
        Me.gbResidential.Controls.Add(Me.txtBaths)
        Me.gbResidential.Controls.Add(Me.txtBeds)
        Me.gbResidential.Controls.Add(Me.txtRooms)
        Me.gbResidential.Controls.Add(Me.SrLabel22)
        Me.gbResidential.Controls.Add(Me.SrLabel20)
        Me.gbResidential.Controls.Add(Me.SrLabel1)
        Me.gbResidential.Controls.Add(Me.txtResSqFt)
        Me.gbResidential.Controls.Add(Me.SrLabel13)
        Me.gbResidential.Controls.Add(Me.SrLabel8)
        Me.gbResidential.Controls.Add(Me.txtMonthlyRent)
        Me.gbResidential.FrameStyle = CType(0, Janus.Windows.EditControls.FrameStyle)
        Me.gbResidential.Location = New System.Drawing.Point(98, 20)
        Me.gbResidential.Name = "gbResidential"
        Me.gbResidential.Size = New System.Drawing.Size(220, 136)
        Me.gbResidential.TabIndex = 1
        Me.gbResidential.VisualStyle = CType(0, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'txtBaths
        '
        Me.txtBaths.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBaths.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBaths.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtBaths.FormatString = "#,###.#"
        Me.txtBaths.Location = New System.Drawing.Point(112, 104)
        Me.txtBaths.MaxLength = 6
        Me.txtBaths.Name = "txtBaths"
        Me.txtBaths.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtBaths.Size = New System.Drawing.Size(96, 21)
        Me.txtBaths.TabIndex = 6
        Me.txtBaths.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.txtBaths.Value = Nothing
        '
        'txtBeds
        '
        Me.txtBeds.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBeds.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBeds.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtBeds.FormatString = "#,###.#"
        Me.txtBeds.Location = New System.Drawing.Point(112, 80)
        Me.txtBeds.MaxLength = 6
        Me.txtBeds.Name = "txtBeds"
        Me.txtBeds.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtBeds.Size = New System.Drawing.Size(96, 21)
        Me.txtBeds.TabIndex = 5
        Me.txtBeds.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.txtBeds.Value = Nothing
        '
        'txtRooms
        '
        Me.txtRooms.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtRooms.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtRooms.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtRooms.FormatString = "#,###.#"
        Me.txtRooms.Location = New System.Drawing.Point(112, 56)
        Me.txtRooms.MaxLength = 6
        Me.txtRooms.Name = "txtRooms"
        Me.txtRooms.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtRooms.Size = New System.Drawing.Size(96, 21)
        Me.txtRooms.TabIndex = 4
        Me.txtRooms.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.txtRooms.Value = Nothing
        '
        'SrLabel22
        '
        Me.SrLabel22.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel22.ForeColor = System.Drawing.Color.Black
        Me.SrLabel22.Location = New System.Drawing.Point(24, 104)
        Me.SrLabel22.Name = "SrLabel22"
        Me.SrLabel22.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel22.TabIndex = 206
        Me.SrLabel22.Text = "Bathooms"
        '
        'SrLabel20
        '
        Me.SrLabel20.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel20.ForeColor = System.Drawing.Color.Black
        Me.SrLabel20.Location = New System.Drawing.Point(24, 80)
        Me.SrLabel20.Name = "SrLabel20"
        Me.SrLabel20.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel20.TabIndex = 202
        Me.SrLabel20.Text = "Bedrooms"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(24, 8)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel1.TabIndex = 199
        Me.SrLabel1.Text = "Monthly Rent"
        '
        'txtResSqFt
        '
        Me.txtResSqFt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtResSqFt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtResSqFt.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtResSqFt.FormatString = "#,###"
        Me.txtResSqFt.Location = New System.Drawing.Point(112, 32)
        Me.txtResSqFt.MaxLength = 9
        Me.txtResSqFt.Name = "txtResSqFt"
        Me.txtResSqFt.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtResSqFt.Size = New System.Drawing.Size(96, 21)
        Me.txtResSqFt.TabIndex = 3
        Me.txtResSqFt.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.txtResSqFt.Value = Nothing
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(24, 56)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel13.TabIndex = 191
        Me.SrLabel13.Text = "Rooms"
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(24, 32)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel8.TabIndex = 190
        Me.SrLabel8.Text = "Square Feet"
        '
        'txtMonthlyRent
        '
        Me.txtMonthlyRent.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMonthlyRent.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMonthlyRent.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtMonthlyRent.ForeColor = System.Drawing.Color.Black
        Me.txtMonthlyRent.FormatString = "$#,##0;($#,##0)"
        Me.txtMonthlyRent.Location = New System.Drawing.Point(112, 8)
        Me.txtMonthlyRent.MaxLength = 12
        Me.txtMonthlyRent.Name = "txtMonthlyRent"
        Me.txtMonthlyRent.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtMonthlyRent.Size = New System.Drawing.Size(96, 21)
        Me.txtMonthlyRent.TabIndex = 2
        Me.txtMonthlyRent.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.txtMonthlyRent.Value = Nothing
        '
        'frameIndustries
        '
        Me.frameIndustries.BackColor = System.Drawing.Color.Transparent
        Me.frameIndustries.Controls.Add(Me.cmdIndustries)
        Me.frameIndustries.Controls.Add(Me.gexIndustries)
        Me.frameIndustries.Location = New System.Drawing.Point(216, 188)
        Me.frameIndustries.Name = "frameIndustries"
        Me.frameIndustries.Size = New System.Drawing.Size(184, 88)
        Me.frameIndustries.TabIndex = 18
        Me.frameIndustries.TabStop = False
        '
        'cmdIndustries
        '
        Me.cmdIndustries.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdIndustries.Location = New System.Drawing.Point(8, 1)
        Me.cmdIndustries.Name = "cmdIndustries"
        Me.cmdIndustries.Size = New System.Drawing.Size(168, 24)
        Me.cmdIndustries.TabIndex = 19
        Me.cmdIndustries.Text = "Industries (for Co-Tenancy)"
        '
        'gexIndustries
        '
        Me.gexIndustries.Location = New System.Drawing.Point(8, 28)
        Me.gexIndustries.Name = "gexIndustries"
        Me.gexIndustries.Size = New System.Drawing.Size(168, 52)
        Me.gexIndustries.TabIndex = 20
        '
        'framePropertyTypes
        '
        Me.framePropertyTypes.BackColor = System.Drawing.Color.Transparent
        Me.framePropertyTypes.Controls.Add(Me.cmdPropertyTypes)
        Me.framePropertyTypes.Controls.Add(Me.gexPropertyTypes)
        Me.framePropertyTypes.Location = New System.Drawing.Point(16, 188)
        Me.framePropertyTypes.Name = "framePropertyTypes"
        Me.framePropertyTypes.Size = New System.Drawing.Size(184, 88)
        Me.framePropertyTypes.TabIndex = 15
        Me.framePropertyTypes.TabStop = False
        '
        'cmdPropertyTypes
        '
        Me.cmdPropertyTypes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPropertyTypes.Location = New System.Drawing.Point(8, 1)
        Me.cmdPropertyTypes.Name = "cmdPropertyTypes"
        Me.cmdPropertyTypes.Size = New System.Drawing.Size(99, 24)
        Me.cmdPropertyTypes.TabIndex = 1
        Me.cmdPropertyTypes.Text = "Property Types"
        '
        'gexPropertyTypes
        '
        Me.gexPropertyTypes.Location = New System.Drawing.Point(8, 28)
        Me.gexPropertyTypes.Name = "gexPropertyTypes"
        Me.gexPropertyTypes.Size = New System.Drawing.Size(168, 52)
        Me.gexPropertyTypes.TabIndex = 17
        '
        'txtAvailabilityDate
        '
        Me.txtAvailabilityDate.DropDownCalendar.FirstMonth = New Date(2006, 12, 1, 0, 0, 0, 0)
        Me.txtAvailabilityDate.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtAvailabilityDate.DropDownCalendar.Name = ""
        Me.txtAvailabilityDate.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.txtAvailabilityDate.DropDownCalendar.TabIndex = 0
        Me.txtAvailabilityDate.DropDownCalendar.VisualStyle = CType(1, Janus.Windows.CalendarCombo.VisualStyle)
        Me.txtAvailabilityDate.EditStyle = CType(1, Janus.Windows.CalendarCombo.EditStyle)
        Me.txtAvailabilityDate.IsNullDate = True
        Me.txtAvailabilityDate.Location = New System.Drawing.Point(124, 160)
        Me.txtAvailabilityDate.Name = "txtAvailabilityDate"
        Me.txtAvailabilityDate.Nullable = True
        Me.txtAvailabilityDate.Size = New System.Drawing.Size(96, 21)
        Me.txtAvailabilityDate.TabIndex = 14
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(16, 164)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(100, 16)
        Me.SrLabel6.TabIndex = 194
        Me.SrLabel6.Text = "Availability Date"
        '
        'CPReverseSearchTenantDataControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.BasePanel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "CPReverseSearchTenantDataControl"
        Me.Size = New System.Drawing.Size(800, 300)
        Me.Controls.SetChildIndex(Me.BasePanel, 0)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BasePanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BasePanel.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.gexNeighborhoods, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.gexCities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNotes.ResumeLayout(False)
        Me.grpPropertyType.ResumeLayout(False)
        CType(Me.gexStates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpResidentialInfo.ResumeLayout(False)
        CType(Me.gbCommercial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCommercial.ResumeLayout(False)
        CType(Me.gbResidential, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbResidential.ResumeLayout(False)
        Me.frameIndustries.ResumeLayout(False)
        CType(Me.gexIndustries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.framePropertyTypes.ResumeLayout(False)
        CType(Me.gexPropertyTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

#End Region

    Friend WithEvents BasePanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel13 As SRCustomControls.SRLabel
    Friend WithEvents grpResidentialInfo As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents gbResidential As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel20 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel22 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents gbCommercial As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel24 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel27 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel26 As SRCustomControls.SRLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpNotes As System.Windows.Forms.GroupBox
    Friend WithEvents grpPropertyType As System.Windows.Forms.GroupBox
    Friend WithEvents framePropertyTypes As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel9 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents frameIndustries As System.Windows.Forms.GroupBox
    Friend WithEvents gexNeighborhoods As Janus.Windows.GridEX.GridEX
    Public WithEvents txtNotes As SRCustomControls.SRTextBox
    Friend WithEvents gexStates As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexIndustries As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexPropertyTypes As Janus.Windows.GridEX.GridEX
    Friend WithEvents txtAvailabilityDate As SRCustomControls.SRTextBoxDate
    Public WithEvents cmbClassType As SRCustomControls.SRUIComboBox
    Friend WithEvents txtNetRentPerSqFt As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtFrontage As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtCeilingHeight As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtGrossRentPerSqFt As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents cmdNeighborhoods As SRCustomControls.SRButton
    Friend WithEvents cmdCities As SRCustomControls.SRButton
    Friend WithEvents cmdStates As SRCustomControls.SRButton
    Friend WithEvents cmdIndustries As SRCustomControls.SRButton
    Friend WithEvents cmdPropertyTypes As SRCustomControls.SRButton
    Friend WithEvents gexCities As Janus.Windows.GridEX.GridEX
    Friend WithEvents txtComSqFt As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtResSqFt As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtMonthlyRent As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtBaths As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtBeds As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtRooms As SRCustomControls.SRTextBoxDecimal
End Class
