Partial Class ContactProfileBuyerDataControl
    Inherits TalneVio.ContactProfileDataControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ContactProfileBuyerDataControl))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BasePanel = New Janus.Windows.EditControls.UIGroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdNeighborhoods = New SRCustomControls.SRButton
        Me.gexNeighborhoods = New Janus.Windows.GridEX.GridEX
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdCities = New SRCustomControls.SRButton
        Me.gexCities = New Janus.Windows.GridEX.GridEX
        Me.grpResidentialInfo = New System.Windows.Forms.GroupBox
        Me.gbPrice = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel8 = New System.Windows.Forms.Label
        Me.cmdCalc = New SRCustomControls.SRButton
        Me.txtPriceFrom = New SRCustomControls.SRTextBoxCurrency
        Me.txtPriceTo = New SRCustomControls.SRTextBoxCurrency
        Me.gb1031 = New Janus.Windows.EditControls.UIGroupBox
        Me.chkNeeds1031 = New SRCustomControls.SRCheckBox
        Me.lbl1031Amount = New System.Windows.Forms.Label
        Me.txt1031Amount = New SRCustomControls.SRTextBoxCurrency
        Me.txt1031Date = New SRCustomControls.SRTextBoxDate
        Me.gbExtraPrice = New Janus.Windows.EditControls.UIGroupBox
        Me.txtPricePerSqFtFrom = New SRCustomControls.SRTextBoxCurrency
        Me.txtPricePerSqFtTo = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel18 = New System.Windows.Forms.Label
        Me.SrLabel19 = New System.Windows.Forms.Label
        Me.SrLabel3 = New System.Windows.Forms.Label
        Me.SrLabel17 = New System.Windows.Forms.Label
        Me.gbSqFt = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel1 = New System.Windows.Forms.Label
        Me.txtSqFtTo = New SRCustomControls.SRTextBoxNumber
        Me.txtSqFtFrom = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel2 = New System.Windows.Forms.Label
        Me.frameStyleofHome = New System.Windows.Forms.GroupBox
        Me.cmdStylesOfHome = New SRCustomControls.SRButton
        Me.gexStylesOfHome = New Janus.Windows.GridEX.GridEX
        Me.framePropertyTypes = New System.Windows.Forms.GroupBox
        Me.cmdPropertyTypes = New SRCustomControls.SRButton
        Me.gexPropertyTypes = New Janus.Windows.GridEX.GridEX
        Me.gbCommercial = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel16 = New System.Windows.Forms.Label
        Me.SrLabel41 = New System.Windows.Forms.Label
        Me.cmbInvestmentType = New SRCustomControls.SRUIComboBox
        Me.SrLabel12 = New System.Windows.Forms.Label
        Me.txtMinCashOnCash = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel14 = New System.Windows.Forms.Label
        Me.SrLabel4 = New System.Windows.Forms.Label
        Me.txtMinCapRate = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel5 = New System.Windows.Forms.Label
        Me.txtUnitsTo = New SRCustomControls.SRTextBoxNumber
        Me.txtUnitsFrom = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel6 = New System.Windows.Forms.Label
        Me.gbResidential = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel9 = New System.Windows.Forms.Label
        Me.txtNumFamiliesTo = New SRCustomControls.SRTextBoxNumber
        Me.txtNumFamiliesFrom = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel11 = New System.Windows.Forms.Label
        Me.SrLabel10 = New System.Windows.Forms.Label
        Me.SrLabel7 = New System.Windows.Forms.Label
        Me.txtBathsTo = New SRCustomControls.SRTextBoxDecimal
        Me.txtBathsFrom = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel15 = New System.Windows.Forms.Label
        Me.txtBedsTo = New SRCustomControls.SRTextBoxDecimal
        Me.txtBedsFrom = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel13 = New System.Windows.Forms.Label
        Me.grpNotes = New System.Windows.Forms.GroupBox
        Me.txtNotes = New SRCustomControls.SRTextBox
        Me.grpPropertyType = New System.Windows.Forms.GroupBox
        Me.cmdStates = New SRCustomControls.SRButton
        Me.gexStates = New Janus.Windows.GridEX.GridEX
        Me.txtGRMFrom = New SRCustomControls.SRTextBoxDecimal
        Me.txtGRMTo = New SRCustomControls.SRTextBoxDecimal
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BasePanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BasePanel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.gexNeighborhoods, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.gexCities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpResidentialInfo.SuspendLayout()
        CType(Me.gbPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPrice.SuspendLayout()
        CType(Me.gb1031, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb1031.SuspendLayout()
        CType(Me.gbExtraPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbExtraPrice.SuspendLayout()
        CType(Me.gbSqFt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSqFt.SuspendLayout()
        Me.frameStyleofHome.SuspendLayout()
        CType(Me.gexStylesOfHome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.framePropertyTypes.SuspendLayout()
        CType(Me.gexPropertyTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbCommercial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCommercial.SuspendLayout()
        CType(Me.gbResidential, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbResidential.SuspendLayout()
        Me.grpNotes.SuspendLayout()
        Me.grpPropertyType.SuspendLayout()
        CType(Me.gexStates, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BasePanel.Controls.Add(Me.grpResidentialInfo)
        Me.BasePanel.Controls.Add(Me.grpNotes)
        Me.BasePanel.Controls.Add(Me.grpPropertyType)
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
        Me.GroupBox2.Location = New System.Drawing.Point(433, 208)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(184, 85)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'cmdNeighborhoods
        '
        Me.cmdNeighborhoods.ForeColor = System.Drawing.Color.DarkMagenta
        Me.cmdNeighborhoods.Location = New System.Drawing.Point(8, 1)
        Me.cmdNeighborhoods.Name = "cmdNeighborhoods"
        Me.cmdNeighborhoods.Size = New System.Drawing.Size(99, 24)
        Me.cmdNeighborhoods.TabIndex = 0
        Me.cmdNeighborhoods.Text = "Neighborhoods"
        '
        'gexNeighborhoods
        '
        Me.gexNeighborhoods.Location = New System.Drawing.Point(8, 28)
        Me.gexNeighborhoods.Name = "gexNeighborhoods"
        Me.gexNeighborhoods.Size = New System.Drawing.Size(168, 52)
        Me.gexNeighborhoods.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.cmdCities)
        Me.GroupBox1.Controls.Add(Me.gexCities)
        Me.GroupBox1.Location = New System.Drawing.Point(433, 105)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(184, 88)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'cmdCities
        '
        Me.cmdCities.ForeColor = System.Drawing.Color.DarkMagenta
        Me.cmdCities.Location = New System.Drawing.Point(8, 1)
        Me.cmdCities.Name = "cmdCities"
        Me.cmdCities.Size = New System.Drawing.Size(99, 24)
        Me.cmdCities.TabIndex = 0
        Me.cmdCities.Text = "Cities"
        '
        'gexCities
        '
        Me.gexCities.Location = New System.Drawing.Point(8, 28)
        Me.gexCities.Name = "gexCities"
        Me.gexCities.Size = New System.Drawing.Size(168, 52)
        Me.gexCities.TabIndex = 1
        '
        'grpResidentialInfo
        '
        Me.grpResidentialInfo.BackColor = System.Drawing.Color.Transparent
        Me.grpResidentialInfo.Controls.Add(Me.gbPrice)
        Me.grpResidentialInfo.Controls.Add(Me.gb1031)
        Me.grpResidentialInfo.Controls.Add(Me.gbExtraPrice)
        Me.grpResidentialInfo.Controls.Add(Me.gbSqFt)
        Me.grpResidentialInfo.Controls.Add(Me.frameStyleofHome)
        Me.grpResidentialInfo.Controls.Add(Me.framePropertyTypes)
        Me.grpResidentialInfo.Controls.Add(Me.gbCommercial)
        Me.grpResidentialInfo.Controls.Add(Me.gbResidential)
        Me.grpResidentialInfo.Location = New System.Drawing.Point(8, 8)
        Me.grpResidentialInfo.Name = "grpResidentialInfo"
        Me.grpResidentialInfo.Size = New System.Drawing.Size(416, 288)
        Me.grpResidentialInfo.TabIndex = 0
        Me.grpResidentialInfo.TabStop = False
        Me.grpResidentialInfo.Text = "Property Specifications"
        '
        'gbPrice
        '
        Me.gbPrice.BackColor = System.Drawing.Color.Transparent
        Me.gbPrice.Controls.Add(Me.SrLabel8)
        Me.gbPrice.Controls.Add(Me.cmdCalc)
        Me.gbPrice.Controls.Add(Me.txtPriceFrom)
        Me.gbPrice.Controls.Add(Me.txtPriceTo)
        Me.gbPrice.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbPrice.Location = New System.Drawing.Point(5, 40)
        Me.gbPrice.Name = "gbPrice"
        Me.gbPrice.Size = New System.Drawing.Size(400, 22)
        Me.gbPrice.TabIndex = 5
        Me.gbPrice.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.ForeColor = System.Drawing.Color.DarkMagenta
        Me.SrLabel8.Location = New System.Drawing.Point(35, 3)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(90, 16)
        Me.SrLabel8.TabIndex = 223
        Me.SrLabel8.Text = "Price"
        '
        'cmdCalc
        '
        Me.cmdCalc.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCalc.Location = New System.Drawing.Point(234, -1)
        Me.cmdCalc.Name = "cmdCalc"
        Me.cmdCalc.Size = New System.Drawing.Size(30, 21)
        Me.cmdCalc.TabIndex = 7
        Me.cmdCalc.Text = "To"
        '
        'txtPriceFrom
        '
        Me.txtPriceFrom.AutoScroll = False
        Me.txtPriceFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPriceFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPriceFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPriceFrom.BackColor = System.Drawing.Color.White
        Me.txtPriceFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtPriceFrom.ForeColor = System.Drawing.Color.Black
        Me.txtPriceFrom.FormatString = "$#,##0;($#,##0)"
        Me.txtPriceFrom.Location = New System.Drawing.Point(132, 0)
        Me.txtPriceFrom.MaxLength = 12
        Me.txtPriceFrom.Name = "txtPriceFrom"
        Me.txtPriceFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtPriceFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtPriceFrom.TabIndex = 6
        Me.txtPriceFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPriceFrom.Value = Nothing
        '
        'txtPriceTo
        '
        Me.txtPriceTo.AutoScroll = False
        Me.txtPriceTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPriceTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPriceTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPriceTo.BackColor = System.Drawing.Color.White
        Me.txtPriceTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtPriceTo.ForeColor = System.Drawing.Color.Black
        Me.txtPriceTo.FormatString = "$#,##0;($#,##0)"
        Me.txtPriceTo.Location = New System.Drawing.Point(268, 0)
        Me.txtPriceTo.MaxLength = 12
        Me.txtPriceTo.Name = "txtPriceTo"
        Me.txtPriceTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtPriceTo.Size = New System.Drawing.Size(96, 21)
        Me.txtPriceTo.TabIndex = 8
        Me.txtPriceTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPriceTo.Value = Nothing
        '
        'gb1031
        '
        Me.gb1031.BackColor = System.Drawing.Color.Transparent
        Me.gb1031.Controls.Add(Me.chkNeeds1031)
        Me.gb1031.Controls.Add(Me.lbl1031Amount)
        Me.gb1031.Controls.Add(Me.txt1031Amount)
        Me.gb1031.Controls.Add(Me.txt1031Date)
        Me.gb1031.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gb1031.Location = New System.Drawing.Point(5, 15)
        Me.gb1031.Name = "gb1031"
        Me.gb1031.Size = New System.Drawing.Size(400, 22)
        Me.gb1031.TabIndex = 1
        Me.gb1031.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'chkNeeds1031
        '
        Me.chkNeeds1031.BackColor = System.Drawing.Color.Transparent
        Me.chkNeeds1031.ForeColor = System.Drawing.Color.Black
        Me.chkNeeds1031.Location = New System.Drawing.Point(132, 4)
        Me.chkNeeds1031.Name = "chkNeeds1031"
        Me.chkNeeds1031.Size = New System.Drawing.Size(112, 16)
        Me.chkNeeds1031.TabIndex = 2
        Me.chkNeeds1031.Text = "Needs 1031"
        '
        'lbl1031Amount
        '
        Me.lbl1031Amount.BackColor = System.Drawing.Color.Transparent
        Me.lbl1031Amount.ForeColor = System.Drawing.Color.Black
        Me.lbl1031Amount.Location = New System.Drawing.Point(236, 4)
        Me.lbl1031Amount.Name = "lbl1031Amount"
        Me.lbl1031Amount.Size = New System.Drawing.Size(27, 16)
        Me.lbl1031Amount.TabIndex = 225
        Me.lbl1031Amount.Text = "Amt"
        Me.lbl1031Amount.Visible = False
        '
        'txt1031Amount
        '
        Me.txt1031Amount.AutoScroll = False
        Me.txt1031Amount.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txt1031Amount.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txt1031Amount.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txt1031Amount.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txt1031Amount.ForeColor = System.Drawing.Color.Black
        Me.txt1031Amount.FormatString = "$#,##0;($#,##0)"
        Me.txt1031Amount.Location = New System.Drawing.Point(268, 2)
        Me.txt1031Amount.MaxLength = 12
        Me.txt1031Amount.Name = "txt1031Amount"
        Me.txt1031Amount.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txt1031Amount.Size = New System.Drawing.Size(96, 21)
        Me.txt1031Amount.TabIndex = 4
        Me.txt1031Amount.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txt1031Amount.Value = Nothing
        Me.txt1031Amount.Visible = False
        '
        'txt1031Date
        '
        Me.txt1031Date.BackColor = System.Drawing.Color.White
        Me.txt1031Date.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txt1031Date.DropDownCalendar.Name = ""
        Me.txt1031Date.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.txt1031Date.DropDownCalendar.TabIndex = 0
        Me.txt1031Date.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txt1031Date.EditStyle = Janus.Windows.CalendarCombo.EditStyle.Standard
        Me.txt1031Date.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt1031Date.IsNullDate = True
        Me.txt1031Date.Location = New System.Drawing.Point(132, 2)
        Me.txt1031Date.Name = "txt1031Date"
        Me.txt1031Date.Nullable = True
        Me.txt1031Date.Size = New System.Drawing.Size(104, 21)
        Me.txt1031Date.TabIndex = 3
        Me.txt1031Date.Visible = False
        '
        'gbExtraPrice
        '
        Me.gbExtraPrice.BackColor = System.Drawing.Color.Transparent
        Me.gbExtraPrice.Controls.Add(Me.txtGRMTo)
        Me.gbExtraPrice.Controls.Add(Me.txtGRMFrom)
        Me.gbExtraPrice.Controls.Add(Me.txtPricePerSqFtFrom)
        Me.gbExtraPrice.Controls.Add(Me.txtPricePerSqFtTo)
        Me.gbExtraPrice.Controls.Add(Me.SrLabel18)
        Me.gbExtraPrice.Controls.Add(Me.SrLabel19)
        Me.gbExtraPrice.Controls.Add(Me.SrLabel3)
        Me.gbExtraPrice.Controls.Add(Me.SrLabel17)
        Me.gbExtraPrice.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbExtraPrice.Location = New System.Drawing.Point(5, 62)
        Me.gbExtraPrice.Name = "gbExtraPrice"
        Me.gbExtraPrice.Size = New System.Drawing.Size(400, 42)
        Me.gbExtraPrice.TabIndex = 9
        Me.gbExtraPrice.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'txtPricePerSqFtFrom
        '
        Me.txtPricePerSqFtFrom.AutoScroll = False
        Me.txtPricePerSqFtFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPricePerSqFtFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPricePerSqFtFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPricePerSqFtFrom.BackColor = System.Drawing.Color.White
        Me.txtPricePerSqFtFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtPricePerSqFtFrom.ForeColor = System.Drawing.Color.Black
        Me.txtPricePerSqFtFrom.FormatString = "$#,##0;($#,##0)"
        Me.txtPricePerSqFtFrom.Location = New System.Drawing.Point(132, 22)
        Me.txtPricePerSqFtFrom.MaxLength = 12
        Me.txtPricePerSqFtFrom.Name = "txtPricePerSqFtFrom"
        Me.txtPricePerSqFtFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtPricePerSqFtFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtPricePerSqFtFrom.TabIndex = 12
        Me.txtPricePerSqFtFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPricePerSqFtFrom.Value = Nothing
        '
        'txtPricePerSqFtTo
        '
        Me.txtPricePerSqFtTo.AutoScroll = False
        Me.txtPricePerSqFtTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPricePerSqFtTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPricePerSqFtTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPricePerSqFtTo.BackColor = System.Drawing.Color.White
        Me.txtPricePerSqFtTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtPricePerSqFtTo.ForeColor = System.Drawing.Color.Black
        Me.txtPricePerSqFtTo.FormatString = "$#,##0;($#,##0)"
        Me.txtPricePerSqFtTo.Location = New System.Drawing.Point(268, 22)
        Me.txtPricePerSqFtTo.MaxLength = 12
        Me.txtPricePerSqFtTo.Name = "txtPricePerSqFtTo"
        Me.txtPricePerSqFtTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtPricePerSqFtTo.Size = New System.Drawing.Size(96, 21)
        Me.txtPricePerSqFtTo.TabIndex = 13
        Me.txtPricePerSqFtTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPricePerSqFtTo.Value = Nothing
        '
        'SrLabel18
        '
        Me.SrLabel18.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel18.ForeColor = System.Drawing.Color.Black
        Me.SrLabel18.Location = New System.Drawing.Point(235, 22)
        Me.SrLabel18.Name = "SrLabel18"
        Me.SrLabel18.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel18.TabIndex = 237
        Me.SrLabel18.Text = "To"
        '
        'SrLabel19
        '
        Me.SrLabel19.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel19.ForeColor = System.Drawing.Color.Black
        Me.SrLabel19.Location = New System.Drawing.Point(34, 26)
        Me.SrLabel19.Name = "SrLabel19"
        Me.SrLabel19.Size = New System.Drawing.Size(90, 16)
        Me.SrLabel19.TabIndex = 236
        Me.SrLabel19.Text = "Price Per Sq Ft"
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(236, 1)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel3.TabIndex = 233
        Me.SrLabel3.Text = "To"
        '
        'SrLabel17
        '
        Me.SrLabel17.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel17.ForeColor = System.Drawing.Color.Black
        Me.SrLabel17.Location = New System.Drawing.Point(34, 4)
        Me.SrLabel17.Name = "SrLabel17"
        Me.SrLabel17.Size = New System.Drawing.Size(90, 16)
        Me.SrLabel17.TabIndex = 232
        Me.SrLabel17.Text = "GRM"
        '
        'gbSqFt
        '
        Me.gbSqFt.BackColor = System.Drawing.Color.Transparent
        Me.gbSqFt.Controls.Add(Me.SrLabel1)
        Me.gbSqFt.Controls.Add(Me.txtSqFtTo)
        Me.gbSqFt.Controls.Add(Me.txtSqFtFrom)
        Me.gbSqFt.Controls.Add(Me.SrLabel2)
        Me.gbSqFt.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbSqFt.Location = New System.Drawing.Point(5, 106)
        Me.gbSqFt.Name = "gbSqFt"
        Me.gbSqFt.Size = New System.Drawing.Size(400, 22)
        Me.gbSqFt.TabIndex = 14
        Me.gbSqFt.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(237, 1)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel1.TabIndex = 222
        Me.SrLabel1.Text = "To"
        '
        'txtSqFtTo
        '
        Me.txtSqFtTo.AutoScroll = False
        Me.txtSqFtTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSqFtTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSqFtTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtSqFtTo.BackColor = System.Drawing.Color.White
        Me.txtSqFtTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtSqFtTo.FormatString = "#,###"
        Me.txtSqFtTo.Location = New System.Drawing.Point(268, 1)
        Me.txtSqFtTo.MaxLength = 9
        Me.txtSqFtTo.Name = "txtSqFtTo"
        Me.txtSqFtTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtSqFtTo.Size = New System.Drawing.Size(96, 21)
        Me.txtSqFtTo.TabIndex = 220
        Me.txtSqFtTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtSqFtTo.Value = Nothing
        '
        'txtSqFtFrom
        '
        Me.txtSqFtFrom.AutoScroll = False
        Me.txtSqFtFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSqFtFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSqFtFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtSqFtFrom.BackColor = System.Drawing.Color.White
        Me.txtSqFtFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtSqFtFrom.FormatString = "#,###"
        Me.txtSqFtFrom.Location = New System.Drawing.Point(132, 1)
        Me.txtSqFtFrom.MaxLength = 9
        Me.txtSqFtFrom.Name = "txtSqFtFrom"
        Me.txtSqFtFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtSqFtFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtSqFtFrom.TabIndex = 219
        Me.txtSqFtFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtSqFtFrom.Value = Nothing
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.DarkMagenta
        Me.SrLabel2.Location = New System.Drawing.Point(35, 5)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(90, 16)
        Me.SrLabel2.TabIndex = 221
        Me.SrLabel2.Text = "Square Feet"
        '
        'frameStyleofHome
        '
        Me.frameStyleofHome.BackColor = System.Drawing.Color.Transparent
        Me.frameStyleofHome.Controls.Add(Me.cmdStylesOfHome)
        Me.frameStyleofHome.Controls.Add(Me.gexStylesOfHome)
        Me.frameStyleofHome.Location = New System.Drawing.Point(216, 200)
        Me.frameStyleofHome.Name = "frameStyleofHome"
        Me.frameStyleofHome.Size = New System.Drawing.Size(184, 82)
        Me.frameStyleofHome.TabIndex = 214
        Me.frameStyleofHome.TabStop = False
        '
        'cmdStylesOfHome
        '
        Me.cmdStylesOfHome.ForeColor = System.Drawing.Color.DarkMagenta
        Me.cmdStylesOfHome.Location = New System.Drawing.Point(8, 1)
        Me.cmdStylesOfHome.Name = "cmdStylesOfHome"
        Me.cmdStylesOfHome.Size = New System.Drawing.Size(99, 24)
        Me.cmdStylesOfHome.TabIndex = 0
        Me.cmdStylesOfHome.Text = "Styles of Home"
        '
        'gexStylesOfHome
        '
        Me.gexStylesOfHome.Location = New System.Drawing.Point(8, 28)
        Me.gexStylesOfHome.Name = "gexStylesOfHome"
        Me.gexStylesOfHome.Size = New System.Drawing.Size(168, 48)
        Me.gexStylesOfHome.TabIndex = 1
        '
        'framePropertyTypes
        '
        Me.framePropertyTypes.BackColor = System.Drawing.Color.Transparent
        Me.framePropertyTypes.Controls.Add(Me.cmdPropertyTypes)
        Me.framePropertyTypes.Controls.Add(Me.gexPropertyTypes)
        Me.framePropertyTypes.Location = New System.Drawing.Point(16, 200)
        Me.framePropertyTypes.Name = "framePropertyTypes"
        Me.framePropertyTypes.Size = New System.Drawing.Size(184, 82)
        Me.framePropertyTypes.TabIndex = 213
        Me.framePropertyTypes.TabStop = False
        '
        'cmdPropertyTypes
        '
        Me.cmdPropertyTypes.ForeColor = System.Drawing.Color.DarkMagenta
        Me.cmdPropertyTypes.Location = New System.Drawing.Point(8, 1)
        Me.cmdPropertyTypes.Name = "cmdPropertyTypes"
        Me.cmdPropertyTypes.Size = New System.Drawing.Size(99, 24)
        Me.cmdPropertyTypes.TabIndex = 0
        Me.cmdPropertyTypes.Text = "Property Types"
        '
        'gexPropertyTypes
        '
        Me.gexPropertyTypes.Location = New System.Drawing.Point(8, 28)
        Me.gexPropertyTypes.Name = "gexPropertyTypes"
        Me.gexPropertyTypes.Size = New System.Drawing.Size(168, 48)
        Me.gexPropertyTypes.TabIndex = 1
        '
        'gbCommercial
        '
        Me.gbCommercial.BackColor = System.Drawing.Color.Transparent
        Me.gbCommercial.Controls.Add(Me.SrLabel16)
        Me.gbCommercial.Controls.Add(Me.SrLabel41)
        Me.gbCommercial.Controls.Add(Me.cmbInvestmentType)
        Me.gbCommercial.Controls.Add(Me.SrLabel12)
        Me.gbCommercial.Controls.Add(Me.txtMinCashOnCash)
        Me.gbCommercial.Controls.Add(Me.SrLabel14)
        Me.gbCommercial.Controls.Add(Me.SrLabel4)
        Me.gbCommercial.Controls.Add(Me.txtMinCapRate)
        Me.gbCommercial.Controls.Add(Me.SrLabel5)
        Me.gbCommercial.Controls.Add(Me.txtUnitsTo)
        Me.gbCommercial.Controls.Add(Me.txtUnitsFrom)
        Me.gbCommercial.Controls.Add(Me.SrLabel6)
        Me.gbCommercial.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbCommercial.Location = New System.Drawing.Point(9, 130)
        Me.gbCommercial.Name = "gbCommercial"
        Me.gbCommercial.Size = New System.Drawing.Size(400, 66)
        Me.gbCommercial.TabIndex = 15
        Me.gbCommercial.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel16
        '
        Me.SrLabel16.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel16.ForeColor = System.Drawing.Color.Black
        Me.SrLabel16.Location = New System.Drawing.Point(362, 22)
        Me.SrLabel16.Name = "SrLabel16"
        Me.SrLabel16.Size = New System.Drawing.Size(16, 21)
        Me.SrLabel16.TabIndex = 234
        Me.SrLabel16.Text = "%"
        Me.SrLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel41
        '
        Me.SrLabel41.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel41.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel41.ForeColor = System.Drawing.Color.Black
        Me.SrLabel41.Location = New System.Drawing.Point(172, 22)
        Me.SrLabel41.Name = "SrLabel41"
        Me.SrLabel41.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel41.TabIndex = 232
        Me.SrLabel41.Text = "%"
        Me.SrLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbInvestmentType
        '
        Me.cmbInvestmentType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbInvestmentType.Location = New System.Drawing.Point(180, 44)
        Me.cmbInvestmentType.Name = "cmbInvestmentType"
        Me.cmbInvestmentType.Size = New System.Drawing.Size(180, 21)
        Me.cmbInvestmentType.TabIndex = 20
        '
        'SrLabel12
        '
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(72, 48)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.Size = New System.Drawing.Size(104, 16)
        Me.SrLabel12.TabIndex = 213
        Me.SrLabel12.Text = "Investment Type"
        '
        'txtMinCashOnCash
        '
        Me.txtMinCashOnCash.AutoScroll = False
        Me.txtMinCashOnCash.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMinCashOnCash.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMinCashOnCash.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtMinCashOnCash.BackColor = System.Drawing.Color.White
        Me.txtMinCashOnCash.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtMinCashOnCash.FormatString = "#,###.##"
        Me.txtMinCashOnCash.Location = New System.Drawing.Point(321, 22)
        Me.txtMinCashOnCash.MaxLength = 6
        Me.txtMinCashOnCash.Name = "txtMinCashOnCash"
        Me.txtMinCashOnCash.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtMinCashOnCash.Size = New System.Drawing.Size(39, 21)
        Me.txtMinCashOnCash.TabIndex = 19
        Me.txtMinCashOnCash.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtMinCashOnCash.Value = Nothing
        '
        'SrLabel14
        '
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.Location = New System.Drawing.Point(206, 24)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(112, 16)
        Me.SrLabel14.TabIndex = 211
        Me.SrLabel14.Text = "Min. Cash on Cash"
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(232, 0)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel4.TabIndex = 191
        Me.SrLabel4.Text = "To"
        '
        'txtMinCapRate
        '
        Me.txtMinCapRate.AutoScroll = False
        Me.txtMinCapRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMinCapRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMinCapRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtMinCapRate.BackColor = System.Drawing.Color.White
        Me.txtMinCapRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtMinCapRate.FormatString = "#,###.##"
        Me.txtMinCapRate.Location = New System.Drawing.Point(128, 22)
        Me.txtMinCapRate.MaxLength = 6
        Me.txtMinCapRate.Name = "txtMinCapRate"
        Me.txtMinCapRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtMinCapRate.Size = New System.Drawing.Size(40, 21)
        Me.txtMinCapRate.TabIndex = 18
        Me.txtMinCapRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtMinCapRate.Value = Nothing
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(30, 24)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(94, 16)
        Me.SrLabel5.TabIndex = 188
        Me.SrLabel5.Text = "Min. Cap Rate"
        '
        'txtUnitsTo
        '
        Me.txtUnitsTo.AutoScroll = False
        Me.txtUnitsTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtUnitsTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtUnitsTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtUnitsTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtUnitsTo.FormatString = "#,###"
        Me.txtUnitsTo.Location = New System.Drawing.Point(264, 0)
        Me.txtUnitsTo.MaxLength = 9
        Me.txtUnitsTo.Name = "txtUnitsTo"
        Me.txtUnitsTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtUnitsTo.Size = New System.Drawing.Size(96, 21)
        Me.txtUnitsTo.TabIndex = 17
        Me.txtUnitsTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtUnitsTo.Value = Nothing
        '
        'txtUnitsFrom
        '
        Me.txtUnitsFrom.AutoScroll = False
        Me.txtUnitsFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtUnitsFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtUnitsFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtUnitsFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtUnitsFrom.FormatString = "#,###"
        Me.txtUnitsFrom.Location = New System.Drawing.Point(128, 0)
        Me.txtUnitsFrom.MaxLength = 9
        Me.txtUnitsFrom.Name = "txtUnitsFrom"
        Me.txtUnitsFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtUnitsFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtUnitsFrom.TabIndex = 16
        Me.txtUnitsFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtUnitsFrom.Value = Nothing
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.DarkMagenta
        Me.SrLabel6.Location = New System.Drawing.Point(30, 1)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(90, 16)
        Me.SrLabel6.TabIndex = 185
        Me.SrLabel6.Text = "# Units"
        '
        'gbResidential
        '
        Me.gbResidential.BackColor = System.Drawing.Color.Transparent
        Me.gbResidential.Controls.Add(Me.SrLabel9)
        Me.gbResidential.Controls.Add(Me.txtNumFamiliesTo)
        Me.gbResidential.Controls.Add(Me.txtNumFamiliesFrom)
        Me.gbResidential.Controls.Add(Me.SrLabel11)
        Me.gbResidential.Controls.Add(Me.SrLabel10)
        Me.gbResidential.Controls.Add(Me.SrLabel7)
        Me.gbResidential.Controls.Add(Me.txtBathsTo)
        Me.gbResidential.Controls.Add(Me.txtBathsFrom)
        Me.gbResidential.Controls.Add(Me.SrLabel15)
        Me.gbResidential.Controls.Add(Me.txtBedsTo)
        Me.gbResidential.Controls.Add(Me.txtBedsFrom)
        Me.gbResidential.Controls.Add(Me.SrLabel13)
        Me.gbResidential.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbResidential.Location = New System.Drawing.Point(41, 130)
        Me.gbResidential.Name = "gbResidential"
        Me.gbResidential.Size = New System.Drawing.Size(344, 66)
        Me.gbResidential.TabIndex = 9
        Me.gbResidential.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(200, 44)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel9.TabIndex = 196
        Me.SrLabel9.Text = "To"
        '
        'txtNumFamiliesTo
        '
        Me.txtNumFamiliesTo.AutoScroll = False
        Me.txtNumFamiliesTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumFamiliesTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumFamiliesTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNumFamiliesTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtNumFamiliesTo.FormatString = "#,###"
        Me.txtNumFamiliesTo.Location = New System.Drawing.Point(232, 44)
        Me.txtNumFamiliesTo.MaxLength = 9
        Me.txtNumFamiliesTo.Name = "txtNumFamiliesTo"
        Me.txtNumFamiliesTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtNumFamiliesTo.Size = New System.Drawing.Size(96, 21)
        Me.txtNumFamiliesTo.TabIndex = 26
        Me.txtNumFamiliesTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumFamiliesTo.Value = Nothing
        '
        'txtNumFamiliesFrom
        '
        Me.txtNumFamiliesFrom.AutoScroll = False
        Me.txtNumFamiliesFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumFamiliesFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumFamiliesFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNumFamiliesFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtNumFamiliesFrom.FormatString = "#,###"
        Me.txtNumFamiliesFrom.Location = New System.Drawing.Point(96, 44)
        Me.txtNumFamiliesFrom.MaxLength = 9
        Me.txtNumFamiliesFrom.Name = "txtNumFamiliesFrom"
        Me.txtNumFamiliesFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtNumFamiliesFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtNumFamiliesFrom.TabIndex = 25
        Me.txtNumFamiliesFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumFamiliesFrom.Value = Nothing
        '
        'SrLabel11
        '
        Me.SrLabel11.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel11.ForeColor = System.Drawing.Color.Black
        Me.SrLabel11.Location = New System.Drawing.Point(0, 46)
        Me.SrLabel11.Name = "SrLabel11"
        Me.SrLabel11.Size = New System.Drawing.Size(88, 16)
        Me.SrLabel11.TabIndex = 193
        Me.SrLabel11.Text = "# Families"
        '
        'SrLabel10
        '
        Me.SrLabel10.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel10.ForeColor = System.Drawing.Color.Black
        Me.SrLabel10.Location = New System.Drawing.Point(200, 22)
        Me.SrLabel10.Name = "SrLabel10"
        Me.SrLabel10.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel10.TabIndex = 192
        Me.SrLabel10.Text = "To"
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(200, 0)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(22, 16)
        Me.SrLabel7.TabIndex = 191
        Me.SrLabel7.Text = "To"
        '
        'txtBathsTo
        '
        Me.txtBathsTo.AutoScroll = False
        Me.txtBathsTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBathsTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBathsTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBathsTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtBathsTo.FormatString = "#,###.#"
        Me.txtBathsTo.Location = New System.Drawing.Point(232, 22)
        Me.txtBathsTo.MaxLength = 6
        Me.txtBathsTo.Name = "txtBathsTo"
        Me.txtBathsTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtBathsTo.Size = New System.Drawing.Size(96, 21)
        Me.txtBathsTo.TabIndex = 24
        Me.txtBathsTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBathsTo.Value = Nothing
        '
        'txtBathsFrom
        '
        Me.txtBathsFrom.AutoScroll = False
        Me.txtBathsFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBathsFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBathsFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBathsFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtBathsFrom.FormatString = "#,###.#"
        Me.txtBathsFrom.Location = New System.Drawing.Point(96, 22)
        Me.txtBathsFrom.MaxLength = 6
        Me.txtBathsFrom.Name = "txtBathsFrom"
        Me.txtBathsFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtBathsFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtBathsFrom.TabIndex = 23
        Me.txtBathsFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBathsFrom.Value = Nothing
        '
        'SrLabel15
        '
        Me.SrLabel15.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel15.ForeColor = System.Drawing.Color.DarkMagenta
        Me.SrLabel15.Location = New System.Drawing.Point(0, 24)
        Me.SrLabel15.Name = "SrLabel15"
        Me.SrLabel15.Size = New System.Drawing.Size(88, 16)
        Me.SrLabel15.TabIndex = 188
        Me.SrLabel15.Text = "Bathrooms"
        '
        'txtBedsTo
        '
        Me.txtBedsTo.AutoScroll = False
        Me.txtBedsTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBedsTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBedsTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBedsTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtBedsTo.FormatString = "#,###.#"
        Me.txtBedsTo.Location = New System.Drawing.Point(232, 0)
        Me.txtBedsTo.MaxLength = 6
        Me.txtBedsTo.Name = "txtBedsTo"
        Me.txtBedsTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtBedsTo.Size = New System.Drawing.Size(96, 21)
        Me.txtBedsTo.TabIndex = 22
        Me.txtBedsTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBedsTo.Value = Nothing
        '
        'txtBedsFrom
        '
        Me.txtBedsFrom.AutoScroll = False
        Me.txtBedsFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBedsFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBedsFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBedsFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtBedsFrom.FormatString = "#,###.#"
        Me.txtBedsFrom.Location = New System.Drawing.Point(96, 0)
        Me.txtBedsFrom.MaxLength = 6
        Me.txtBedsFrom.Name = "txtBedsFrom"
        Me.txtBedsFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtBedsFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtBedsFrom.TabIndex = 21
        Me.txtBedsFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBedsFrom.Value = Nothing
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.ForeColor = System.Drawing.Color.DarkMagenta
        Me.SrLabel13.Location = New System.Drawing.Point(0, 2)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(88, 16)
        Me.SrLabel13.TabIndex = 185
        Me.SrLabel13.Text = "Bedrooms"
        '
        'grpNotes
        '
        Me.grpNotes.BackColor = System.Drawing.Color.Transparent
        Me.grpNotes.Controls.Add(Me.txtNotes)
        Me.grpNotes.Location = New System.Drawing.Point(625, 8)
        Me.grpNotes.Name = "grpNotes"
        Me.grpNotes.Size = New System.Drawing.Size(168, 288)
        Me.grpNotes.TabIndex = 4
        Me.grpNotes.TabStop = False
        Me.grpNotes.Text = "Notes"
        '
        'txtNotes
        '
        Me.txtNotes.AutoScroll = False
        Me.txtNotes.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNotes.Location = New System.Drawing.Point(8, 24)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(152, 248)
        Me.txtNotes.TabIndex = 0
        Me.txtNotes.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'grpPropertyType
        '
        Me.grpPropertyType.BackColor = System.Drawing.Color.Transparent
        Me.grpPropertyType.Controls.Add(Me.cmdStates)
        Me.grpPropertyType.Controls.Add(Me.gexStates)
        Me.grpPropertyType.Location = New System.Drawing.Point(433, 8)
        Me.grpPropertyType.Name = "grpPropertyType"
        Me.grpPropertyType.Size = New System.Drawing.Size(184, 88)
        Me.grpPropertyType.TabIndex = 1
        Me.grpPropertyType.TabStop = False
        '
        'cmdStates
        '
        Me.cmdStates.ForeColor = System.Drawing.Color.DarkMagenta
        Me.cmdStates.Location = New System.Drawing.Point(8, 1)
        Me.cmdStates.Name = "cmdStates"
        Me.cmdStates.Size = New System.Drawing.Size(99, 24)
        Me.cmdStates.TabIndex = 0
        Me.cmdStates.Text = "States"
        '
        'gexStates
        '
        Me.gexStates.Location = New System.Drawing.Point(8, 28)
        Me.gexStates.Name = "gexStates"
        Me.gexStates.Size = New System.Drawing.Size(168, 52)
        Me.gexStates.TabIndex = 1
        '
        'txtGRMFrom
        '
        Me.txtGRMFrom.AutoScroll = False
        Me.txtGRMFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtGRMFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtGRMFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtGRMFrom.BackColor = System.Drawing.Color.White
        Me.txtGRMFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtGRMFrom.FormatString = "#,##0.00"
        Me.txtGRMFrom.Location = New System.Drawing.Point(132, 0)
        Me.txtGRMFrom.Name = "txtGRMFrom"
        Me.txtGRMFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtGRMFrom.Size = New System.Drawing.Size(96, 21)
        Me.txtGRMFrom.TabIndex = 10
        Me.txtGRMFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtGRMFrom.Value = Nothing
        '
        'txtGRMTo
        '
        Me.txtGRMTo.AutoScroll = False
        Me.txtGRMTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtGRMTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtGRMTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtGRMTo.BackColor = System.Drawing.Color.White
        Me.txtGRMTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtGRMTo.FormatString = "#,##0.00"
        Me.txtGRMTo.Location = New System.Drawing.Point(268, 0)
        Me.txtGRMTo.Name = "txtGRMTo"
        Me.txtGRMTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.InitialValue
        Me.txtGRMTo.Size = New System.Drawing.Size(96, 21)
        Me.txtGRMTo.TabIndex = 11
        Me.txtGRMTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtGRMTo.Value = Nothing
        '
        'ContactProfileBuyerDataControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.BasePanel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ContactProfileBuyerDataControl"
        Me.Size = New System.Drawing.Size(800, 300)
        Me.Controls.SetChildIndex(Me.BasePanel, 0)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BasePanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BasePanel.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.gexNeighborhoods, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.gexCities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpResidentialInfo.ResumeLayout(False)
        CType(Me.gbPrice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPrice.ResumeLayout(False)
        CType(Me.gb1031, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb1031.ResumeLayout(False)
        CType(Me.gbExtraPrice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbExtraPrice.ResumeLayout(False)
        CType(Me.gbSqFt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSqFt.ResumeLayout(False)
        Me.frameStyleofHome.ResumeLayout(False)
        CType(Me.gexStylesOfHome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.framePropertyTypes.ResumeLayout(False)
        CType(Me.gexPropertyTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbCommercial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCommercial.ResumeLayout(False)
        CType(Me.gbResidential, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbResidential.ResumeLayout(False)
        Me.grpNotes.ResumeLayout(False)
        Me.grpPropertyType.ResumeLayout(False)
        CType(Me.gexStates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BasePanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmbInvestmentType As SRCustomControls.SRUIComboBox
    Friend WithEvents framePropertyTypes As System.Windows.Forms.GroupBox
    Friend WithEvents frameStyleofHome As System.Windows.Forms.GroupBox
    Friend WithEvents gbCommercial As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gbResidential As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gexCities As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexNeighborhoods As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexPropertyTypes As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexStates As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpNotes As System.Windows.Forms.GroupBox
    Friend WithEvents grpPropertyType As System.Windows.Forms.GroupBox
    Friend WithEvents grpResidentialInfo As System.Windows.Forms.GroupBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SrLabel10 As System.Windows.Forms.Label
    Friend WithEvents SrLabel11 As System.Windows.Forms.Label
    Friend WithEvents SrLabel12 As System.Windows.Forms.Label
    Friend WithEvents SrLabel13 As System.Windows.Forms.Label
    Friend WithEvents SrLabel14 As System.Windows.Forms.Label
    Friend WithEvents SrLabel15 As System.Windows.Forms.Label
    Friend WithEvents SrLabel4 As System.Windows.Forms.Label
    Friend WithEvents SrLabel5 As System.Windows.Forms.Label
    Friend WithEvents SrLabel6 As System.Windows.Forms.Label
    Friend WithEvents SrLabel7 As System.Windows.Forms.Label
    Friend WithEvents SrLabel9 As System.Windows.Forms.Label
    Friend WithEvents txtBathsFrom As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtBathsTo As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtBedsFrom As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtBedsTo As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtMinCashOnCash As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtNotes As SRCustomControls.SRTextBox
    Friend WithEvents txtNumFamiliesFrom As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtNumFamiliesTo As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtUnitsFrom As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtUnitsTo As SRCustomControls.SRTextBoxNumber
    Private components As System.ComponentModel.IContainer
End Class
