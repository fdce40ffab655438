<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContactProfileTenantDataControl
    Inherits ContactProfileDataControl

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ContactProfileTenantDataControl))
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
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
        Me.frameIndustries = New System.Windows.Forms.GroupBox
        Me.cmdIndustries = New SRCustomControls.SRButton
        Me.gexIndustries = New Janus.Windows.GridEX.GridEX
        Me.framePropertyTypes = New System.Windows.Forms.GroupBox
        Me.cmdPropertyTypes = New SRCustomControls.SRButton
        Me.gexPropertyTypes = New Janus.Windows.GridEX.GridEX
        Me.txtAvailabilityDateTo = New SRCustomControls.SRTextBoxDate
        Me.txtAvailabilityDateFrom = New SRCustomControls.SRTextBoxDate
        Me.SrLabel6 = New System.Windows.Forms.Label
        Me.SrLabel7 = New System.Windows.Forms.Label
        Me.gbCommercial = New Janus.Windows.EditControls.UIGroupBox
        Me.txtGrossRentPerSqFtFrom = New SRCustomControls.SRTextBoxCurrency
        Me.txtGrossRentPerSqFtTo = New SRCustomControls.SRTextBoxCurrency
        Me.txtMinCeilingHeight = New SRCustomControls.SRTextBoxNumber
        Me.txtFrontageFrom = New SRCustomControls.SRTextBoxNumber
        Me.cmdCalc = New SRCustomControls.SRButton
        Me.SrLabel9 = New System.Windows.Forms.Label
        Me.SrLabel4 = New System.Windows.Forms.Label
        Me.txtFrontageTo = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel5 = New System.Windows.Forms.Label
        Me.cmbClassType = New SRCustomControls.SRUIComboBox
        Me.SrLabel2 = New System.Windows.Forms.Label
        Me.SrLabel28 = New System.Windows.Forms.Label
        Me.SrLabel23 = New System.Windows.Forms.Label
        Me.SrLabel24 = New System.Windows.Forms.Label
        Me.SrLabel25 = New System.Windows.Forms.Label
        Me.txtComSqFtTo = New SRCustomControls.SRTextBoxNumber
        Me.txtComSqFtFrom = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel26 = New System.Windows.Forms.Label
        Me.SrLabel27 = New System.Windows.Forms.Label
        Me.txtNetRentPerSqFtFrom = New SRCustomControls.SRTextBoxCurrency
        Me.txtNetRentPerSqFtTo = New SRCustomControls.SRTextBoxCurrency
        Me.gbResidential = New Janus.Windows.EditControls.UIGroupBox
        Me.txtBathsFrom = New SRCustomControls.SRTextBoxDecimal
        Me.txtBedsFrom = New SRCustomControls.SRTextBoxDecimal
        Me.txtRoomsFrom = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel21 = New System.Windows.Forms.Label
        Me.txtBathsTo = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel22 = New System.Windows.Forms.Label
        Me.SrLabel19 = New System.Windows.Forms.Label
        Me.txtBedsTo = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel20 = New System.Windows.Forms.Label
        Me.SrLabel3 = New System.Windows.Forms.Label
        Me.txtRoomsTo = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel1 = New System.Windows.Forms.Label
        Me.SrLabel12 = New System.Windows.Forms.Label
        Me.txtResSqFtTo = New SRCustomControls.SRTextBoxNumber
        Me.txtResSqFtFrom = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel16 = New System.Windows.Forms.Label
        Me.SrLabel13 = New System.Windows.Forms.Label
        Me.SrLabel8 = New System.Windows.Forms.Label
        Me.txtMonthlyRentFrom = New SRCustomControls.SRTextBoxCurrency
        Me.txtMonthlyRentTo = New SRCustomControls.SRTextBoxCurrency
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
        Me.frameIndustries.SuspendLayout()
        CType(Me.gexIndustries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.framePropertyTypes.SuspendLayout()
        CType(Me.gexPropertyTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbCommercial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCommercial.SuspendLayout()
        CType(Me.gbResidential, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbResidential.SuspendLayout()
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
        Me.BasePanel.Controls.Add(Me.GroupBox2)
        Me.BasePanel.Controls.Add(Me.GroupBox1)
        Me.BasePanel.Controls.Add(Me.grpNotes)
        Me.BasePanel.Controls.Add(Me.grpPropertyType)
        Me.BasePanel.Controls.Add(Me.grpResidentialInfo)
        Me.BasePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BasePanel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BasePanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BasePanel.Location = New System.Drawing.Point(0, 0)
        Me.BasePanel.Name = "BasePanel"
        Me.BasePanel.Size = New System.Drawing.Size(800, 300)
        Me.BasePanel.TabIndex = 502
        Me.BasePanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.cmdNeighborhoods)
        Me.GroupBox2.Controls.Add(Me.gexNeighborhoods)
        Me.GroupBox2.Location = New System.Drawing.Point(432, 200)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(184, 88)
        Me.GroupBox2.TabIndex = 36
        Me.GroupBox2.TabStop = False
        '
        'cmdNeighborhoods
        '
        Me.cmdNeighborhoods.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNeighborhoods.Location = New System.Drawing.Point(8, 1)
        Me.cmdNeighborhoods.Name = "cmdNeighborhoods"
        Me.cmdNeighborhoods.Size = New System.Drawing.Size(99, 24)
        Me.cmdNeighborhoods.TabIndex = 37
        Me.cmdNeighborhoods.Text = "Neighborhoods"
        '
        'gexNeighborhoods
        '
        Me.gexNeighborhoods.Location = New System.Drawing.Point(8, 28)
        Me.gexNeighborhoods.Name = "gexNeighborhoods"
        Me.gexNeighborhoods.Size = New System.Drawing.Size(168, 52)
        Me.gexNeighborhoods.TabIndex = 38
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.cmdCities)
        Me.GroupBox1.Controls.Add(Me.gexCities)
        Me.GroupBox1.Location = New System.Drawing.Point(432, 104)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(184, 88)
        Me.GroupBox1.TabIndex = 33
        Me.GroupBox1.TabStop = False
        '
        'cmdCities
        '
        Me.cmdCities.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCities.Location = New System.Drawing.Point(8, 1)
        Me.cmdCities.Name = "cmdCities"
        Me.cmdCities.Size = New System.Drawing.Size(99, 24)
        Me.cmdCities.TabIndex = 34
        Me.cmdCities.Text = "Cities"
        '
        'gexCities
        '
        Me.gexCities.Location = New System.Drawing.Point(8, 28)
        Me.gexCities.Name = "gexCities"
        Me.gexCities.Size = New System.Drawing.Size(168, 52)
        Me.gexCities.TabIndex = 35
        '
        'grpNotes
        '
        Me.grpNotes.BackColor = System.Drawing.Color.Transparent
        Me.grpNotes.Controls.Add(Me.txtNotes)
        Me.grpNotes.Location = New System.Drawing.Point(624, 8)
        Me.grpNotes.Name = "grpNotes"
        Me.grpNotes.Size = New System.Drawing.Size(168, 280)
        Me.grpNotes.TabIndex = 39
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
        Me.txtNotes.TabIndex = 40
        Me.txtNotes.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'grpPropertyType
        '
        Me.grpPropertyType.BackColor = System.Drawing.Color.Transparent
        Me.grpPropertyType.Controls.Add(Me.cmdStates)
        Me.grpPropertyType.Controls.Add(Me.gexStates)
        Me.grpPropertyType.Location = New System.Drawing.Point(432, 8)
        Me.grpPropertyType.Name = "grpPropertyType"
        Me.grpPropertyType.Size = New System.Drawing.Size(184, 88)
        Me.grpPropertyType.TabIndex = 30
        Me.grpPropertyType.TabStop = False
        '
        'cmdStates
        '
        Me.cmdStates.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdStates.Location = New System.Drawing.Point(8, 1)
        Me.cmdStates.Name = "cmdStates"
        Me.cmdStates.Size = New System.Drawing.Size(99, 24)
        Me.cmdStates.TabIndex = 31
        Me.cmdStates.Text = "States"
        '
        'gexStates
        '
        Me.gexStates.Location = New System.Drawing.Point(8, 28)
        Me.gexStates.Name = "gexStates"
        Me.gexStates.Size = New System.Drawing.Size(168, 52)
        Me.gexStates.TabIndex = 32
        '
        'grpResidentialInfo
        '
        Me.grpResidentialInfo.BackColor = System.Drawing.Color.Transparent
        Me.grpResidentialInfo.Controls.Add(Me.frameIndustries)
        Me.grpResidentialInfo.Controls.Add(Me.framePropertyTypes)
        Me.grpResidentialInfo.Controls.Add(Me.txtAvailabilityDateTo)
        Me.grpResidentialInfo.Controls.Add(Me.txtAvailabilityDateFrom)
        Me.grpResidentialInfo.Controls.Add(Me.SrLabel6)
        Me.grpResidentialInfo.Controls.Add(Me.SrLabel7)
        Me.grpResidentialInfo.Controls.Add(Me.gbCommercial)
        Me.grpResidentialInfo.Controls.Add(Me.gbResidential)
        Me.grpResidentialInfo.Location = New System.Drawing.Point(8, 8)
        Me.grpResidentialInfo.Name = "grpResidentialInfo"
        Me.grpResidentialInfo.Size = New System.Drawing.Size(416, 280)
        Me.grpResidentialInfo.TabIndex = 0
        Me.grpResidentialInfo.TabStop = False
        Me.grpResidentialInfo.Text = "Unit Specifications"
        '
        'frameIndustries
        '
        Me.frameIndustries.BackColor = System.Drawing.Color.Transparent
        Me.frameIndustries.Controls.Add(Me.cmdIndustries)
        Me.frameIndustries.Controls.Add(Me.gexIndustries)
        Me.frameIndustries.Location = New System.Drawing.Point(216, 188)
        Me.frameIndustries.Name = "frameIndustries"
        Me.frameIndustries.Size = New System.Drawing.Size(184, 88)
        Me.frameIndustries.TabIndex = 27
        Me.frameIndustries.TabStop = False
        '
        'cmdIndustries
        '
        Me.cmdIndustries.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdIndustries.Location = New System.Drawing.Point(8, 1)
        Me.cmdIndustries.Name = "cmdIndustries"
        Me.cmdIndustries.Size = New System.Drawing.Size(168, 24)
        Me.cmdIndustries.TabIndex = 28
        Me.cmdIndustries.Text = "Industries (for Co-Tenancy)"
        '
        'gexIndustries
        '
        Me.gexIndustries.Location = New System.Drawing.Point(8, 28)
        Me.gexIndustries.Name = "gexIndustries"
        Me.gexIndustries.Size = New System.Drawing.Size(168, 52)
        Me.gexIndustries.TabIndex = 29
        '
        'framePropertyTypes
        '
        Me.framePropertyTypes.BackColor = System.Drawing.Color.Transparent
        Me.framePropertyTypes.Controls.Add(Me.cmdPropertyTypes)
        Me.framePropertyTypes.Controls.Add(Me.gexPropertyTypes)
        Me.framePropertyTypes.Location = New System.Drawing.Point(16, 188)
        Me.framePropertyTypes.Name = "framePropertyTypes"
        Me.framePropertyTypes.Size = New System.Drawing.Size(184, 88)
        Me.framePropertyTypes.TabIndex = 24
        Me.framePropertyTypes.TabStop = False
        '
        'cmdPropertyTypes
        '
        Me.cmdPropertyTypes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPropertyTypes.Location = New System.Drawing.Point(8, 1)
        Me.cmdPropertyTypes.Name = "cmdPropertyTypes"
        Me.cmdPropertyTypes.Size = New System.Drawing.Size(99, 24)
        Me.cmdPropertyTypes.TabIndex = 25
        Me.cmdPropertyTypes.Text = "Property Types"
        '
        'gexPropertyTypes
        '
        Me.gexPropertyTypes.Location = New System.Drawing.Point(8, 28)
        Me.gexPropertyTypes.Name = "gexPropertyTypes"
        Me.gexPropertyTypes.Size = New System.Drawing.Size(168, 52)
        Me.gexPropertyTypes.TabIndex = 26
        '
        'txtAvailabilityDateTo
        '
        Me.txtAvailabilityDateTo.DropDownCalendar.FirstMonth = New Date(2006, 12, 1, 0, 0, 0, 0)
        Me.txtAvailabilityDateTo.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtAvailabilityDateTo.DropDownCalendar.Name = ""
        Me.txtAvailabilityDateTo.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.txtAvailabilityDateTo.DropDownCalendar.TabIndex = 0
        Me.txtAvailabilityDateTo.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        Me.txtAvailabilityDateTo.EditStyle = Janus.Windows.CalendarCombo.EditStyle.Standard
        Me.txtAvailabilityDateTo.IsNullDate = True
        Me.txtAvailabilityDateTo.Location = New System.Drawing.Point(288, 160)
        Me.txtAvailabilityDateTo.Name = "txtAvailabilityDateTo"
        Me.txtAvailabilityDateTo.Nullable = True
        Me.txtAvailabilityDateTo.Size = New System.Drawing.Size(96, 21)
        Me.txtAvailabilityDateTo.TabIndex = 23
        '
        'txtAvailabilityDateFrom
        '
        Me.txtAvailabilityDateFrom.DropDownCalendar.FirstMonth = New Date(2006, 12, 1, 0, 0, 0, 0)
        Me.txtAvailabilityDateFrom.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtAvailabilityDateFrom.DropDownCalendar.Name = ""
        Me.txtAvailabilityDateFrom.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.txtAvailabilityDateFrom.DropDownCalendar.TabIndex = 0
        Me.txtAvailabilityDateFrom.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        Me.txtAvailabilityDateFrom.EditStyle = Janus.Windows.CalendarCombo.EditStyle.Standard
        Me.txtAvailabilityDateFrom.IsNullDate = True
        Me.txtAvailabilityDateFrom.Location = New System.Drawing.Point(160, 160)
        Me.txtAvailabilityDateFrom.Name = "txtAvailabilityDateFrom"
        Me.txtAvailabilityDateFrom.Nullable = True
        Me.txtAvailabilityDateFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtAvailabilityDateFrom.TabIndex = 22
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(56, 164)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(100, 16)
        Me.SrLabel6.TabIndex = 194
        Me.SrLabel6.Text = "Availability Date"
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(264, 164)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel7.TabIndex = 193
        Me.SrLabel7.Text = "To"
        '
        'gbCommercial
        '
        Me.gbCommercial.BackColor = System.Drawing.Color.Transparent
        Me.gbCommercial.Controls.Add(Me.txtGrossRentPerSqFtFrom)
        Me.gbCommercial.Controls.Add(Me.txtGrossRentPerSqFtTo)
        Me.gbCommercial.Controls.Add(Me.txtMinCeilingHeight)
        Me.gbCommercial.Controls.Add(Me.txtFrontageFrom)
        Me.gbCommercial.Controls.Add(Me.cmdCalc)
        Me.gbCommercial.Controls.Add(Me.SrLabel9)
        Me.gbCommercial.Controls.Add(Me.SrLabel4)
        Me.gbCommercial.Controls.Add(Me.txtFrontageTo)
        Me.gbCommercial.Controls.Add(Me.SrLabel5)
        Me.gbCommercial.Controls.Add(Me.cmbClassType)
        Me.gbCommercial.Controls.Add(Me.SrLabel2)
        Me.gbCommercial.Controls.Add(Me.SrLabel28)
        Me.gbCommercial.Controls.Add(Me.SrLabel23)
        Me.gbCommercial.Controls.Add(Me.SrLabel24)
        Me.gbCommercial.Controls.Add(Me.SrLabel25)
        Me.gbCommercial.Controls.Add(Me.txtComSqFtTo)
        Me.gbCommercial.Controls.Add(Me.txtComSqFtFrom)
        Me.gbCommercial.Controls.Add(Me.SrLabel26)
        Me.gbCommercial.Controls.Add(Me.SrLabel27)
        Me.gbCommercial.Controls.Add(Me.txtNetRentPerSqFtFrom)
        Me.gbCommercial.Controls.Add(Me.txtNetRentPerSqFtTo)
        Me.gbCommercial.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbCommercial.Location = New System.Drawing.Point(24, 20)
        Me.gbCommercial.Name = "gbCommercial"
        Me.gbCommercial.Size = New System.Drawing.Size(368, 128)
        Me.gbCommercial.TabIndex = 202
        Me.gbCommercial.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'txtGrossRentPerSqFtFrom
        '
        Me.txtGrossRentPerSqFtFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtGrossRentPerSqFtFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtGrossRentPerSqFtFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtGrossRentPerSqFtFrom.ForeColor = System.Drawing.Color.Black
        Me.txtGrossRentPerSqFtFrom.FormatString = "$#,###.##;($#,###.##)"
        Me.txtGrossRentPerSqFtFrom.Location = New System.Drawing.Point(144, 32)
        Me.txtGrossRentPerSqFtFrom.MaxLength = 12
        Me.txtGrossRentPerSqFtFrom.Name = "txtGrossRentPerSqFtFrom"
        Me.txtGrossRentPerSqFtFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtGrossRentPerSqFtFrom.Size = New System.Drawing.Size(88, 21)
        Me.txtGrossRentPerSqFtFrom.TabIndex = 14
        Me.txtGrossRentPerSqFtFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtGrossRentPerSqFtFrom.Value = Nothing
        '
        'txtGrossRentPerSqFtTo
        '
        Me.txtGrossRentPerSqFtTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtGrossRentPerSqFtTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtGrossRentPerSqFtTo.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtGrossRentPerSqFtTo.ForeColor = System.Drawing.Color.Black
        Me.txtGrossRentPerSqFtTo.FormatString = "$#,###.##;($#,###.##)"
        Me.txtGrossRentPerSqFtTo.Location = New System.Drawing.Point(272, 32)
        Me.txtGrossRentPerSqFtTo.MaxLength = 12
        Me.txtGrossRentPerSqFtTo.Name = "txtGrossRentPerSqFtTo"
        Me.txtGrossRentPerSqFtTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtGrossRentPerSqFtTo.Size = New System.Drawing.Size(88, 21)
        Me.txtGrossRentPerSqFtTo.TabIndex = 15
        Me.txtGrossRentPerSqFtTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtGrossRentPerSqFtTo.Value = Nothing
        '
        'txtMinCeilingHeight
        '
        Me.txtMinCeilingHeight.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMinCeilingHeight.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMinCeilingHeight.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtMinCeilingHeight.FormatString = "#,###"
        Me.txtMinCeilingHeight.Location = New System.Drawing.Point(272, 104)
        Me.txtMinCeilingHeight.MaxLength = 9
        Me.txtMinCeilingHeight.Name = "txtMinCeilingHeight"
        Me.txtMinCeilingHeight.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtMinCeilingHeight.Size = New System.Drawing.Size(88, 21)
        Me.txtMinCeilingHeight.TabIndex = 21
        Me.txtMinCeilingHeight.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtMinCeilingHeight.Value = Nothing
        '
        'txtFrontageFrom
        '
        Me.txtFrontageFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFrontageFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFrontageFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtFrontageFrom.FormatString = "#,###"
        Me.txtFrontageFrom.Location = New System.Drawing.Point(144, 80)
        Me.txtFrontageFrom.MaxLength = 9
        Me.txtFrontageFrom.Name = "txtFrontageFrom"
        Me.txtFrontageFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtFrontageFrom.Size = New System.Drawing.Size(88, 21)
        Me.txtFrontageFrom.TabIndex = 18
        Me.txtFrontageFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtFrontageFrom.Value = Nothing
        '
        'cmdCalc
        '
        Me.cmdCalc.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCalc.Location = New System.Drawing.Point(0, 32)
        Me.cmdCalc.Name = "cmdCalc"
        Me.cmdCalc.Size = New System.Drawing.Size(144, 24)
        Me.cmdCalc.TabIndex = 13
        Me.cmdCalc.Text = "Rent Per Sq Ft (Gross)"
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(160, 105)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(112, 16)
        Me.SrLabel9.TabIndex = 236
        Me.SrLabel9.Text = "Min. Ceiling Height"
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(240, 80)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel4.TabIndex = 235
        Me.SrLabel4.Text = "To"
        '
        'txtFrontageTo
        '
        Me.txtFrontageTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFrontageTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFrontageTo.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtFrontageTo.FormatString = "#,###"
        Me.txtFrontageTo.Location = New System.Drawing.Point(272, 80)
        Me.txtFrontageTo.MaxLength = 9
        Me.txtFrontageTo.Name = "txtFrontageTo"
        Me.txtFrontageTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtFrontageTo.Size = New System.Drawing.Size(88, 21)
        Me.txtFrontageTo.TabIndex = 19
        Me.txtFrontageTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtFrontageTo.Value = Nothing
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(48, 80)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel5.TabIndex = 232
        Me.SrLabel5.Text = "Frontage"
        '
        'cmbClassType
        '
        Me.cmbClassType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.Text = "Residential"
        UIComboBoxItem1.Value = "Residential"
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.Text = "Commercial"
        UIComboBoxItem2.Value = "Commercial"
        Me.cmbClassType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2})
        Me.cmbClassType.Location = New System.Drawing.Point(88, 104)
        Me.cmbClassType.Name = "cmbClassType"
        Me.cmbClassType.Size = New System.Drawing.Size(56, 21)
        Me.cmbClassType.TabIndex = 20
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(40, 105)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(40, 16)
        Me.SrLabel2.TabIndex = 230
        Me.SrLabel2.Text = "Class"
        '
        'SrLabel28
        '
        Me.SrLabel28.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel28.ForeColor = System.Drawing.Color.Black
        Me.SrLabel28.Location = New System.Drawing.Point(240, 32)
        Me.SrLabel28.Name = "SrLabel28"
        Me.SrLabel28.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel28.TabIndex = 229
        Me.SrLabel28.Text = "To"
        '
        'SrLabel23
        '
        Me.SrLabel23.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel23.ForeColor = System.Drawing.Color.Black
        Me.SrLabel23.Location = New System.Drawing.Point(240, 56)
        Me.SrLabel23.Name = "SrLabel23"
        Me.SrLabel23.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel23.TabIndex = 220
        Me.SrLabel23.Text = "To"
        '
        'SrLabel24
        '
        Me.SrLabel24.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel24.ForeColor = System.Drawing.Color.Black
        Me.SrLabel24.Location = New System.Drawing.Point(8, 8)
        Me.SrLabel24.Name = "SrLabel24"
        Me.SrLabel24.Size = New System.Drawing.Size(136, 16)
        Me.SrLabel24.TabIndex = 218
        Me.SrLabel24.Text = "Rent Per Sq Ft (Net)"
        '
        'SrLabel25
        '
        Me.SrLabel25.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel25.ForeColor = System.Drawing.Color.Black
        Me.SrLabel25.Location = New System.Drawing.Point(240, 8)
        Me.SrLabel25.Name = "SrLabel25"
        Me.SrLabel25.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel25.TabIndex = 217
        Me.SrLabel25.Text = "To"
        '
        'txtComSqFtTo
        '
        Me.txtComSqFtTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtComSqFtTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtComSqFtTo.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtComSqFtTo.FormatString = "#,###"
        Me.txtComSqFtTo.Location = New System.Drawing.Point(272, 56)
        Me.txtComSqFtTo.MaxLength = 9
        Me.txtComSqFtTo.Name = "txtComSqFtTo"
        Me.txtComSqFtTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtComSqFtTo.Size = New System.Drawing.Size(88, 21)
        Me.txtComSqFtTo.TabIndex = 17
        Me.txtComSqFtTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtComSqFtTo.Value = Nothing
        '
        'txtComSqFtFrom
        '
        Me.txtComSqFtFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtComSqFtFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtComSqFtFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtComSqFtFrom.FormatString = "#,###"
        Me.txtComSqFtFrom.Location = New System.Drawing.Point(144, 56)
        Me.txtComSqFtFrom.MaxLength = 9
        Me.txtComSqFtFrom.Name = "txtComSqFtFrom"
        Me.txtComSqFtFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtComSqFtFrom.Size = New System.Drawing.Size(88, 21)
        Me.txtComSqFtFrom.TabIndex = 16
        Me.txtComSqFtFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtComSqFtFrom.Value = Nothing
        '
        'SrLabel26
        '
        Me.SrLabel26.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel26.ForeColor = System.Drawing.Color.Black
        Me.SrLabel26.Location = New System.Drawing.Point(48, 56)
        Me.SrLabel26.Name = "SrLabel26"
        Me.SrLabel26.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel26.TabIndex = 211
        Me.SrLabel26.Text = "Square Feet"
        '
        'SrLabel27
        '
        Me.SrLabel27.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel27.ForeColor = System.Drawing.Color.Black
        Me.SrLabel27.Location = New System.Drawing.Point(8, 32)
        Me.SrLabel27.Name = "SrLabel27"
        Me.SrLabel27.Size = New System.Drawing.Size(136, 16)
        Me.SrLabel27.TabIndex = 210
        Me.SrLabel27.Text = "Rent Per Sq Ft (Gross)"
        '
        'txtNetRentPerSqFtFrom
        '
        Me.txtNetRentPerSqFtFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNetRentPerSqFtFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNetRentPerSqFtFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtNetRentPerSqFtFrom.ForeColor = System.Drawing.Color.Black
        Me.txtNetRentPerSqFtFrom.FormatString = "$#,###.##;($#,###.##)"
        Me.txtNetRentPerSqFtFrom.Location = New System.Drawing.Point(144, 8)
        Me.txtNetRentPerSqFtFrom.MaxLength = 12
        Me.txtNetRentPerSqFtFrom.Name = "txtNetRentPerSqFtFrom"
        Me.txtNetRentPerSqFtFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtNetRentPerSqFtFrom.Size = New System.Drawing.Size(88, 21)
        Me.txtNetRentPerSqFtFrom.TabIndex = 11
        Me.txtNetRentPerSqFtFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNetRentPerSqFtFrom.Value = Nothing
        '
        'txtNetRentPerSqFtTo
        '
        Me.txtNetRentPerSqFtTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNetRentPerSqFtTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNetRentPerSqFtTo.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtNetRentPerSqFtTo.ForeColor = System.Drawing.Color.Black
        Me.txtNetRentPerSqFtTo.FormatString = "$#,###.##;($#,###.##)"
        Me.txtNetRentPerSqFtTo.Location = New System.Drawing.Point(272, 8)
        Me.txtNetRentPerSqFtTo.MaxLength = 12
        Me.txtNetRentPerSqFtTo.Name = "txtNetRentPerSqFtTo"
        Me.txtNetRentPerSqFtTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtNetRentPerSqFtTo.Size = New System.Drawing.Size(88, 21)
        Me.txtNetRentPerSqFtTo.TabIndex = 12
        Me.txtNetRentPerSqFtTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNetRentPerSqFtTo.Value = Nothing
        '
        'gbResidential
        '
        Me.gbResidential.BackColor = System.Drawing.Color.Transparent
        Me.gbResidential.Controls.Add(Me.txtBathsFrom)
        Me.gbResidential.Controls.Add(Me.txtBedsFrom)
        Me.gbResidential.Controls.Add(Me.txtRoomsFrom)
        Me.gbResidential.Controls.Add(Me.SrLabel21)
        Me.gbResidential.Controls.Add(Me.txtBathsTo)
        Me.gbResidential.Controls.Add(Me.SrLabel22)
        Me.gbResidential.Controls.Add(Me.SrLabel19)
        Me.gbResidential.Controls.Add(Me.txtBedsTo)
        Me.gbResidential.Controls.Add(Me.SrLabel20)
        Me.gbResidential.Controls.Add(Me.SrLabel3)
        Me.gbResidential.Controls.Add(Me.txtRoomsTo)
        Me.gbResidential.Controls.Add(Me.SrLabel1)
        Me.gbResidential.Controls.Add(Me.SrLabel12)
        Me.gbResidential.Controls.Add(Me.txtResSqFtTo)
        Me.gbResidential.Controls.Add(Me.txtResSqFtFrom)
        Me.gbResidential.Controls.Add(Me.SrLabel16)
        Me.gbResidential.Controls.Add(Me.SrLabel13)
        Me.gbResidential.Controls.Add(Me.SrLabel8)
        Me.gbResidential.Controls.Add(Me.txtMonthlyRentFrom)
        Me.gbResidential.Controls.Add(Me.txtMonthlyRentTo)
        Me.gbResidential.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbResidential.Location = New System.Drawing.Point(24, 20)
        Me.gbResidential.Name = "gbResidential"
        Me.gbResidential.Size = New System.Drawing.Size(368, 136)
        Me.gbResidential.TabIndex = 203
        Me.gbResidential.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'txtBathsFrom
        '
        Me.txtBathsFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBathsFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBathsFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtBathsFrom.FormatString = "#,###.#"
        Me.txtBathsFrom.Location = New System.Drawing.Point(112, 104)
        Me.txtBathsFrom.MaxLength = 6
        Me.txtBathsFrom.Name = "txtBathsFrom"
        Me.txtBathsFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtBathsFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtBathsFrom.TabIndex = 9
        Me.txtBathsFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBathsFrom.Value = Nothing
        '
        'txtBedsFrom
        '
        Me.txtBedsFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBedsFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBedsFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtBedsFrom.FormatString = "#,###.#"
        Me.txtBedsFrom.Location = New System.Drawing.Point(112, 80)
        Me.txtBedsFrom.MaxLength = 6
        Me.txtBedsFrom.Name = "txtBedsFrom"
        Me.txtBedsFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtBedsFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtBedsFrom.TabIndex = 211
        Me.txtBedsFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBedsFrom.Value = Nothing
        '
        'txtRoomsFrom
        '
        Me.txtRoomsFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtRoomsFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtRoomsFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtRoomsFrom.FormatString = "#,###.#"
        Me.txtRoomsFrom.Location = New System.Drawing.Point(112, 56)
        Me.txtRoomsFrom.MaxLength = 6
        Me.txtRoomsFrom.Name = "txtRoomsFrom"
        Me.txtRoomsFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtRoomsFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtRoomsFrom.TabIndex = 7
        Me.txtRoomsFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtRoomsFrom.Value = Nothing
        '
        'SrLabel21
        '
        Me.SrLabel21.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel21.ForeColor = System.Drawing.Color.Black
        Me.SrLabel21.Location = New System.Drawing.Point(216, 104)
        Me.SrLabel21.Name = "SrLabel21"
        Me.SrLabel21.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel21.TabIndex = 209
        Me.SrLabel21.Text = "To"
        '
        'txtBathsTo
        '
        Me.txtBathsTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBathsTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBathsTo.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtBathsTo.FormatString = "#,###.#"
        Me.txtBathsTo.Location = New System.Drawing.Point(248, 104)
        Me.txtBathsTo.MaxLength = 6
        Me.txtBathsTo.Name = "txtBathsTo"
        Me.txtBathsTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtBathsTo.Size = New System.Drawing.Size(96, 21)
        Me.txtBathsTo.TabIndex = 10
        Me.txtBathsTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBathsTo.Value = Nothing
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
        'SrLabel19
        '
        Me.SrLabel19.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel19.ForeColor = System.Drawing.Color.Black
        Me.SrLabel19.Location = New System.Drawing.Point(216, 80)
        Me.SrLabel19.Name = "SrLabel19"
        Me.SrLabel19.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel19.TabIndex = 205
        Me.SrLabel19.Text = "To"
        '
        'txtBedsTo
        '
        Me.txtBedsTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBedsTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBedsTo.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtBedsTo.FormatString = "#,###.#"
        Me.txtBedsTo.Location = New System.Drawing.Point(248, 80)
        Me.txtBedsTo.MaxLength = 6
        Me.txtBedsTo.Name = "txtBedsTo"
        Me.txtBedsTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtBedsTo.Size = New System.Drawing.Size(96, 21)
        Me.txtBedsTo.TabIndex = 8
        Me.txtBedsTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBedsTo.Value = Nothing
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
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(216, 56)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel3.TabIndex = 201
        Me.SrLabel3.Text = "To"
        '
        'txtRoomsTo
        '
        Me.txtRoomsTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtRoomsTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtRoomsTo.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtRoomsTo.FormatString = "#,###.#"
        Me.txtRoomsTo.Location = New System.Drawing.Point(248, 56)
        Me.txtRoomsTo.MaxLength = 6
        Me.txtRoomsTo.Name = "txtRoomsTo"
        Me.txtRoomsTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtRoomsTo.Size = New System.Drawing.Size(96, 21)
        Me.txtRoomsTo.TabIndex = 200
        Me.txtRoomsTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtRoomsTo.Value = Nothing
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
        'SrLabel12
        '
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(216, 32)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel12.TabIndex = 198
        Me.SrLabel12.Text = "To"
        '
        'txtResSqFtTo
        '
        Me.txtResSqFtTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtResSqFtTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtResSqFtTo.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtResSqFtTo.FormatString = "#,###"
        Me.txtResSqFtTo.Location = New System.Drawing.Point(248, 32)
        Me.txtResSqFtTo.MaxLength = 9
        Me.txtResSqFtTo.Name = "txtResSqFtTo"
        Me.txtResSqFtTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtResSqFtTo.Size = New System.Drawing.Size(96, 21)
        Me.txtResSqFtTo.TabIndex = 4
        Me.txtResSqFtTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtResSqFtTo.Value = Nothing
        '
        'txtResSqFtFrom
        '
        Me.txtResSqFtFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtResSqFtFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtResSqFtFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtResSqFtFrom.FormatString = "#,###"
        Me.txtResSqFtFrom.Location = New System.Drawing.Point(112, 32)
        Me.txtResSqFtFrom.MaxLength = 9
        Me.txtResSqFtFrom.Name = "txtResSqFtFrom"
        Me.txtResSqFtFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtResSqFtFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtResSqFtFrom.TabIndex = 3
        Me.txtResSqFtFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtResSqFtFrom.Value = Nothing
        '
        'SrLabel16
        '
        Me.SrLabel16.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel16.ForeColor = System.Drawing.Color.Black
        Me.SrLabel16.Location = New System.Drawing.Point(216, 8)
        Me.SrLabel16.Name = "SrLabel16"
        Me.SrLabel16.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel16.TabIndex = 193
        Me.SrLabel16.Text = "To"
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
        'txtMonthlyRentFrom
        '
        Me.txtMonthlyRentFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMonthlyRentFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMonthlyRentFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtMonthlyRentFrom.ForeColor = System.Drawing.Color.Black
        Me.txtMonthlyRentFrom.FormatString = "$#,##0;($#,##0)"
        Me.txtMonthlyRentFrom.Location = New System.Drawing.Point(112, 8)
        Me.txtMonthlyRentFrom.MaxLength = 12
        Me.txtMonthlyRentFrom.Name = "txtMonthlyRentFrom"
        Me.txtMonthlyRentFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtMonthlyRentFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtMonthlyRentFrom.TabIndex = 1
        Me.txtMonthlyRentFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtMonthlyRentFrom.Value = Nothing
        '
        'txtMonthlyRentTo
        '
        Me.txtMonthlyRentTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMonthlyRentTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMonthlyRentTo.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAdvance
        Me.txtMonthlyRentTo.ForeColor = System.Drawing.Color.Black
        Me.txtMonthlyRentTo.FormatString = "$#,##0;($#,##0)"
        Me.txtMonthlyRentTo.Location = New System.Drawing.Point(248, 8)
        Me.txtMonthlyRentTo.MaxLength = 12
        Me.txtMonthlyRentTo.Name = "txtMonthlyRentTo"
        Me.txtMonthlyRentTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullOrEmpty
        Me.txtMonthlyRentTo.Size = New System.Drawing.Size(96, 21)
        Me.txtMonthlyRentTo.TabIndex = 2
        Me.txtMonthlyRentTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtMonthlyRentTo.Value = Nothing
        '
        'ContactProfileTenantDataControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.BasePanel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ContactProfileTenantDataControl"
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
        Me.frameIndustries.ResumeLayout(False)
        CType(Me.gexIndustries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.framePropertyTypes.ResumeLayout(False)
        CType(Me.gexPropertyTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbCommercial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCommercial.ResumeLayout(False)
        CType(Me.gbResidential, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbResidential.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents BasePanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents grpResidentialInfo As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel6 As System.Windows.Forms.Label
    Friend WithEvents SrLabel7 As System.Windows.Forms.Label
    Friend WithEvents gbResidential As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel3 As System.Windows.Forms.Label
    Friend WithEvents SrLabel1 As System.Windows.Forms.Label
    Friend WithEvents SrLabel12 As System.Windows.Forms.Label
    Friend WithEvents SrLabel16 As System.Windows.Forms.Label
    Friend WithEvents SrLabel13 As System.Windows.Forms.Label
    Friend WithEvents SrLabel8 As System.Windows.Forms.Label
    Friend WithEvents SrLabel19 As System.Windows.Forms.Label
    Friend WithEvents SrLabel20 As System.Windows.Forms.Label
    Friend WithEvents SrLabel21 As System.Windows.Forms.Label
    Friend WithEvents SrLabel22 As System.Windows.Forms.Label
    Friend WithEvents SrLabel23 As System.Windows.Forms.Label
    Friend WithEvents SrLabel24 As System.Windows.Forms.Label
    Friend WithEvents SrLabel25 As System.Windows.Forms.Label
    Friend WithEvents SrLabel26 As System.Windows.Forms.Label
    Friend WithEvents SrLabel27 As System.Windows.Forms.Label
    Friend WithEvents SrLabel28 As System.Windows.Forms.Label
    Friend WithEvents SrLabel2 As System.Windows.Forms.Label
    Friend WithEvents gbCommercial As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpNotes As System.Windows.Forms.GroupBox
    Friend WithEvents grpPropertyType As System.Windows.Forms.GroupBox
    Friend WithEvents framePropertyTypes As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel4 As System.Windows.Forms.Label
    Friend WithEvents SrLabel5 As System.Windows.Forms.Label
    Friend WithEvents SrLabel9 As System.Windows.Forms.Label
    Friend WithEvents gexNeighborhoods As Janus.Windows.GridEX.GridEX
    Public WithEvents txtNotes As SRCustomControls.SRTextBox
    Friend WithEvents gexStates As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexIndustries As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexPropertyTypes As Janus.Windows.GridEX.GridEX
    Friend WithEvents txtAvailabilityDateTo As SRCustomControls.SRTextBoxDate
    Friend WithEvents txtAvailabilityDateFrom As SRCustomControls.SRTextBoxDate
    Friend WithEvents txtFrontageTo As SRCustomControls.SRTextBoxNumber
    Public WithEvents cmbClassType As SRCustomControls.SRUIComboBox
    Friend WithEvents txtNetRentPerSqFtFrom As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtNetRentPerSqFtTo As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtFrontageFrom As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtMinCeilingHeight As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtGrossRentPerSqFtFrom As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtGrossRentPerSqFtTo As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents cmdNeighborhoods As SRCustomControls.SRButton
    Friend WithEvents cmdCities As SRCustomControls.SRButton
    Friend WithEvents gexCities As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdStates As SRCustomControls.SRButton
    Friend WithEvents cmdIndustries As SRCustomControls.SRButton
    Friend WithEvents cmdPropertyTypes As SRCustomControls.SRButton
    Friend WithEvents cmdCalc As SRCustomControls.SRButton
    Friend WithEvents txtComSqFtTo As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtComSqFtFrom As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtRoomsTo As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtBedsTo As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtBathsTo As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtResSqFtTo As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtResSqFtFrom As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtMonthlyRentTo As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtBathsFrom As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtBedsFrom As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtRoomsFrom As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtMonthlyRentFrom As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents frameIndustries As System.Windows.Forms.GroupBox

End Class
