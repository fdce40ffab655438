Partial Class PropertyDataControl
    Inherits TalneVio.DataControl

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PropertyDataControl))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtOwningEntity = New SRCustomControls.SRTextBox
        Me.txtPropInfoSum = New SRCustomControls.SRTextBox
        Me.txtDescriptionSum = New SRCustomControls.SRTextBox
        Me.txtLocationSum = New SRCustomControls.SRTextBox
        Me.txtStreetName = New SRCustomControls.SRTextBox
        Me.txtUnitNumber = New SRCustomControls.SRTextBox
        Me.txtZip = New SRCustomControls.SRTextBox
        Me.txtState = New SRCustomControls.SRTextBox
        Me.txtCity = New SRCustomControls.SRTextBox
        Me.txtStreetNumber = New SRCustomControls.SRTextBox
        Me.txtFileAsName = New SRCustomControls.SRTextBox
        Me.grpInfoBox = New System.Windows.Forms.GroupBox
        Me.txtNumRooms = New SRCustomControls.SRTextBoxDecimal
        Me.txtNumBaths = New SRCustomControls.SRTextBoxDecimal
        Me.txtBorough = New SRCustomControls.SRTextBox
        Me.txtNeighborhood = New SRCustomControls.SRTextBox
        Me.txtCounty = New SRCustomControls.SRTextBox
        Me.txtNumBuildings = New SRCustomControls.SRTextBoxNumber
        Me.txtNumBeds = New SRCustomControls.SRTextBoxNumber
        Me.txtNumFloors = New SRCustomControls.SRTextBoxNumber
        Me.txtNumRetailUnits = New SRCustomControls.SRTextBoxNumber
        Me.txtNumResidentialUnits = New SRCustomControls.SRTextBoxNumber
        Me.txtNumUnits = New SRCustomControls.SRTextBoxNumber
        Me.txtNumCommercialUnits = New SRCustomControls.SRTextBoxNumber
        Me.txtLotSize = New SRCustomControls.SRTextBox
        Me.txtBuildingSize = New SRCustomControls.SRTextBox
        Me.txtDescription = New SRCustomControls.SRTextBox
        Me.txtLocation = New SRCustomControls.SRTextBox
        Me.txtRoomLayout = New SRCustomControls.SRTextBox
        Me.txtNumSqFt = New SRCustomControls.SRTextBoxNumber
        Me.txtLot = New SRCustomControls.SRTextBox
        Me.txtBlock = New SRCustomControls.SRTextBox
        Me.txtMainContact = New SRCustomControls.SRTextBox
        Me.txtPropertyClassification = New SRCustomControls.SRTextBox
        Me.txtPropertyUC = New SRCustomControls.SRTextBox
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.lblPropertyClassification = New SRCustomControls.SRLabel
        Me.SrLabel11 = New SRCustomControls.SRLabel
        Me.lblUnitNumber = New SRCustomControls.SRLabel
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.lblFileAsName = New SRCustomControls.SRLabel
        Me.txtDateEntered = New SRCustomControls.SRTextBoxDate
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInfoBox.SuspendLayout()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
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
        'txtOwningEntity
        '
        Me.txtOwningEntity.AutoScroll = False
        Me.txtOwningEntity.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtOwningEntity.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtOwningEntity.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtOwningEntity.BackColor = System.Drawing.Color.White
        Me.txtOwningEntity.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOwningEntity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOwningEntity.Location = New System.Drawing.Point(100, 272)
        Me.txtOwningEntity.Name = "txtOwningEntity"
        Me.txtOwningEntity.ReadOnly = True
        Me.txtOwningEntity.Size = New System.Drawing.Size(288, 21)
        Me.txtOwningEntity.TabIndex = 369
        Me.txtOwningEntity.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtPropInfoSum
        '
        Me.txtPropInfoSum.AutoScroll = False
        Me.txtPropInfoSum.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPropInfoSum.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPropInfoSum.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPropInfoSum.BackColor = System.Drawing.Color.Gainsboro
        Me.txtPropInfoSum.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPropInfoSum.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPropInfoSum.Location = New System.Drawing.Point(100, 208)
        Me.txtPropInfoSum.Multiline = True
        Me.txtPropInfoSum.Name = "txtPropInfoSum"
        Me.txtPropInfoSum.ReadOnly = True
        Me.txtPropInfoSum.Size = New System.Drawing.Size(288, 56)
        Me.txtPropInfoSum.TabIndex = 351
        Me.txtPropInfoSum.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtDescriptionSum
        '
        Me.txtDescriptionSum.AutoScroll = False
        Me.txtDescriptionSum.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDescriptionSum.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDescriptionSum.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDescriptionSum.BackColor = System.Drawing.Color.Gainsboro
        Me.txtDescriptionSum.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescriptionSum.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescriptionSum.Location = New System.Drawing.Point(100, 140)
        Me.txtDescriptionSum.Name = "txtDescriptionSum"
        Me.txtDescriptionSum.ReadOnly = True
        Me.txtDescriptionSum.Size = New System.Drawing.Size(288, 21)
        Me.txtDescriptionSum.TabIndex = 349
        Me.txtDescriptionSum.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtLocationSum
        '
        Me.txtLocationSum.AutoScroll = False
        Me.txtLocationSum.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLocationSum.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLocationSum.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLocationSum.BackColor = System.Drawing.Color.Gainsboro
        Me.txtLocationSum.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocationSum.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocationSum.Location = New System.Drawing.Point(100, 168)
        Me.txtLocationSum.Multiline = True
        Me.txtLocationSum.Name = "txtLocationSum"
        Me.txtLocationSum.ReadOnly = True
        Me.txtLocationSum.Size = New System.Drawing.Size(288, 36)
        Me.txtLocationSum.TabIndex = 347
        Me.txtLocationSum.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtStreetName
        '
        Me.txtStreetName.AutoScroll = False
        Me.txtStreetName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtStreetName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtStreetName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtStreetName.BackColor = System.Drawing.Color.White
        Me.txtStreetName.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStreetName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStreetName.Location = New System.Drawing.Point(264, 56)
        Me.txtStreetName.Name = "txtStreetName"
        Me.txtStreetName.Size = New System.Drawing.Size(120, 21)
        Me.txtStreetName.TabIndex = 341
        Me.txtStreetName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtUnitNumber
        '
        Me.txtUnitNumber.AutoScroll = False
        Me.txtUnitNumber.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtUnitNumber.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtUnitNumber.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtUnitNumber.BackColor = System.Drawing.Color.White
        Me.txtUnitNumber.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnitNumber.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnitNumber.Location = New System.Drawing.Point(220, 108)
        Me.txtUnitNumber.Name = "txtUnitNumber"
        Me.txtUnitNumber.Size = New System.Drawing.Size(40, 21)
        Me.txtUnitNumber.TabIndex = 345
        Me.txtUnitNumber.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtUnitNumber.Visible = False
        '
        'txtZip
        '
        Me.txtZip.AutoScroll = False
        Me.txtZip.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtZip.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtZip.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtZip.BackColor = System.Drawing.Color.White
        Me.txtZip.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZip.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZip.Location = New System.Drawing.Point(320, 80)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(64, 21)
        Me.txtZip.TabIndex = 344
        Me.txtZip.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtState
        '
        Me.txtState.AutoScroll = False
        Me.txtState.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtState.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtState.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtState.BackColor = System.Drawing.Color.White
        Me.txtState.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtState.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtState.Location = New System.Drawing.Point(280, 80)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(32, 21)
        Me.txtState.TabIndex = 343
        Me.txtState.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtCity
        '
        Me.txtCity.AutoScroll = False
        Me.txtCity.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCity.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCity.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCity.BackColor = System.Drawing.Color.White
        Me.txtCity.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.Location = New System.Drawing.Point(176, 80)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(96, 21)
        Me.txtCity.TabIndex = 342
        Me.txtCity.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtStreetNumber
        '
        Me.txtStreetNumber.AutoScroll = False
        Me.txtStreetNumber.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtStreetNumber.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtStreetNumber.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtStreetNumber.BackColor = System.Drawing.Color.White
        Me.txtStreetNumber.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStreetNumber.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStreetNumber.Location = New System.Drawing.Point(176, 56)
        Me.txtStreetNumber.Name = "txtStreetNumber"
        Me.txtStreetNumber.Size = New System.Drawing.Size(48, 21)
        Me.txtStreetNumber.TabIndex = 340
        Me.txtStreetNumber.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtFileAsName
        '
        Me.txtFileAsName.AutoScroll = False
        Me.txtFileAsName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFileAsName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFileAsName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtFileAsName.BackColor = System.Drawing.Color.White
        Me.txtFileAsName.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileAsName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileAsName.Location = New System.Drawing.Point(176, 32)
        Me.txtFileAsName.Name = "txtFileAsName"
        Me.txtFileAsName.Size = New System.Drawing.Size(208, 21)
        Me.txtFileAsName.TabIndex = 339
        Me.txtFileAsName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'grpInfoBox
        '
        Me.grpInfoBox.Controls.Add(Me.txtNumRooms)
        Me.grpInfoBox.Controls.Add(Me.txtNumBaths)
        Me.grpInfoBox.Controls.Add(Me.txtBorough)
        Me.grpInfoBox.Controls.Add(Me.txtNeighborhood)
        Me.grpInfoBox.Controls.Add(Me.txtCounty)
        Me.grpInfoBox.Controls.Add(Me.txtNumBuildings)
        Me.grpInfoBox.Controls.Add(Me.txtNumBeds)
        Me.grpInfoBox.Controls.Add(Me.txtNumFloors)
        Me.grpInfoBox.Controls.Add(Me.txtNumRetailUnits)
        Me.grpInfoBox.Controls.Add(Me.txtNumResidentialUnits)
        Me.grpInfoBox.Controls.Add(Me.txtNumUnits)
        Me.grpInfoBox.Controls.Add(Me.txtNumCommercialUnits)
        Me.grpInfoBox.Controls.Add(Me.txtLotSize)
        Me.grpInfoBox.Controls.Add(Me.txtBuildingSize)
        Me.grpInfoBox.Controls.Add(Me.txtDescription)
        Me.grpInfoBox.Controls.Add(Me.txtLocation)
        Me.grpInfoBox.Controls.Add(Me.txtRoomLayout)
        Me.grpInfoBox.Controls.Add(Me.txtNumSqFt)
        Me.grpInfoBox.Controls.Add(Me.txtLot)
        Me.grpInfoBox.Controls.Add(Me.txtBlock)
        Me.grpInfoBox.Location = New System.Drawing.Point(1152, 256)
        Me.grpInfoBox.Name = "grpInfoBox"
        Me.grpInfoBox.Size = New System.Drawing.Size(8, 32)
        Me.grpInfoBox.TabIndex = 372
        Me.grpInfoBox.TabStop = False
        Me.grpInfoBox.Text = "GroupBox1"
        '
        'txtNumRooms
        '
        Me.txtNumRooms.AutoScroll = False
        Me.txtNumRooms.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumRooms.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumRooms.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNumRooms.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtNumRooms.FormatString = "#,##0.0"
        Me.txtNumRooms.Location = New System.Drawing.Point(112, 280)
        Me.txtNumRooms.Name = "txtNumRooms"
        Me.txtNumRooms.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtNumRooms.Size = New System.Drawing.Size(75, 21)
        Me.txtNumRooms.TabIndex = 345
        Me.txtNumRooms.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumRooms.Value = Nothing
        '
        'txtNumBaths
        '
        Me.txtNumBaths.AutoScroll = False
        Me.txtNumBaths.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumBaths.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumBaths.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNumBaths.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtNumBaths.FormatString = "#,##0.0"
        Me.txtNumBaths.Location = New System.Drawing.Point(116, 252)
        Me.txtNumBaths.Name = "txtNumBaths"
        Me.txtNumBaths.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtNumBaths.Size = New System.Drawing.Size(75, 21)
        Me.txtNumBaths.TabIndex = 344
        Me.txtNumBaths.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumBaths.Value = Nothing
        '
        'txtBorough
        '
        Me.txtBorough.AutoScroll = False
        Me.txtBorough.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBorough.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBorough.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBorough.BackColor = System.Drawing.Color.White
        Me.txtBorough.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBorough.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBorough.Location = New System.Drawing.Point(8, 40)
        Me.txtBorough.Name = "txtBorough"
        Me.txtBorough.Size = New System.Drawing.Size(120, 21)
        Me.txtBorough.TabIndex = 343
        Me.txtBorough.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtNeighborhood
        '
        Me.txtNeighborhood.AutoScroll = False
        Me.txtNeighborhood.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNeighborhood.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNeighborhood.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNeighborhood.BackColor = System.Drawing.Color.White
        Me.txtNeighborhood.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNeighborhood.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNeighborhood.Location = New System.Drawing.Point(8, 96)
        Me.txtNeighborhood.Name = "txtNeighborhood"
        Me.txtNeighborhood.Size = New System.Drawing.Size(120, 21)
        Me.txtNeighborhood.TabIndex = 342
        Me.txtNeighborhood.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtCounty
        '
        Me.txtCounty.AutoScroll = False
        Me.txtCounty.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCounty.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCounty.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCounty.BackColor = System.Drawing.Color.White
        Me.txtCounty.Location = New System.Drawing.Point(148, 36)
        Me.txtCounty.Name = "txtCounty"
        Me.txtCounty.Size = New System.Drawing.Size(136, 21)
        Me.txtCounty.TabIndex = 315
        Me.txtCounty.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtNumBuildings
        '
        Me.txtNumBuildings.AutoScroll = False
        Me.txtNumBuildings.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumBuildings.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumBuildings.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNumBuildings.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtNumBuildings.FormatString = "#,##0"
        Me.txtNumBuildings.Location = New System.Drawing.Point(182, 180)
        Me.txtNumBuildings.MaxLength = 5
        Me.txtNumBuildings.Name = "txtNumBuildings"
        Me.txtNumBuildings.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtNumBuildings.Size = New System.Drawing.Size(72, 21)
        Me.txtNumBuildings.TabIndex = 310
        Me.txtNumBuildings.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumBuildings.Value = Nothing
        '
        'txtNumBeds
        '
        Me.txtNumBeds.AutoScroll = False
        Me.txtNumBeds.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumBeds.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumBeds.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNumBeds.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtNumBeds.FormatString = "#,##0"
        Me.txtNumBeds.Location = New System.Drawing.Point(112, 228)
        Me.txtNumBeds.MaxLength = 5
        Me.txtNumBeds.Name = "txtNumBeds"
        Me.txtNumBeds.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtNumBeds.Size = New System.Drawing.Size(72, 21)
        Me.txtNumBeds.TabIndex = 312
        Me.txtNumBeds.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumBeds.Value = Nothing
        '
        'txtNumFloors
        '
        Me.txtNumFloors.AutoScroll = False
        Me.txtNumFloors.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumFloors.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumFloors.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNumFloors.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtNumFloors.FormatString = "#,##0"
        Me.txtNumFloors.Location = New System.Drawing.Point(112, 204)
        Me.txtNumFloors.MaxLength = 5
        Me.txtNumFloors.Name = "txtNumFloors"
        Me.txtNumFloors.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtNumFloors.Size = New System.Drawing.Size(72, 21)
        Me.txtNumFloors.TabIndex = 311
        Me.txtNumFloors.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumFloors.Value = Nothing
        '
        'txtNumRetailUnits
        '
        Me.txtNumRetailUnits.AutoScroll = False
        Me.txtNumRetailUnits.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumRetailUnits.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumRetailUnits.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNumRetailUnits.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtNumRetailUnits.FormatString = "#,##0"
        Me.txtNumRetailUnits.Location = New System.Drawing.Point(22, 196)
        Me.txtNumRetailUnits.MaxLength = 5
        Me.txtNumRetailUnits.Name = "txtNumRetailUnits"
        Me.txtNumRetailUnits.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtNumRetailUnits.Size = New System.Drawing.Size(72, 21)
        Me.txtNumRetailUnits.TabIndex = 306
        Me.txtNumRetailUnits.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumRetailUnits.Value = Nothing
        '
        'txtNumResidentialUnits
        '
        Me.txtNumResidentialUnits.AutoScroll = False
        Me.txtNumResidentialUnits.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumResidentialUnits.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumResidentialUnits.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNumResidentialUnits.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtNumResidentialUnits.FormatString = "#,##0"
        Me.txtNumResidentialUnits.Location = New System.Drawing.Point(22, 220)
        Me.txtNumResidentialUnits.MaxLength = 5
        Me.txtNumResidentialUnits.Name = "txtNumResidentialUnits"
        Me.txtNumResidentialUnits.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtNumResidentialUnits.Size = New System.Drawing.Size(72, 21)
        Me.txtNumResidentialUnits.TabIndex = 307
        Me.txtNumResidentialUnits.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumResidentialUnits.Value = Nothing
        '
        'txtNumUnits
        '
        Me.txtNumUnits.AutoScroll = False
        Me.txtNumUnits.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumUnits.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumUnits.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNumUnits.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtNumUnits.FormatString = "#,##0"
        Me.txtNumUnits.Location = New System.Drawing.Point(22, 268)
        Me.txtNumUnits.MaxLength = 5
        Me.txtNumUnits.Name = "txtNumUnits"
        Me.txtNumUnits.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtNumUnits.Size = New System.Drawing.Size(72, 21)
        Me.txtNumUnits.TabIndex = 309
        Me.txtNumUnits.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumUnits.Value = Nothing
        '
        'txtNumCommercialUnits
        '
        Me.txtNumCommercialUnits.AutoScroll = False
        Me.txtNumCommercialUnits.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumCommercialUnits.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumCommercialUnits.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNumCommercialUnits.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtNumCommercialUnits.FormatString = "#,##0"
        Me.txtNumCommercialUnits.Location = New System.Drawing.Point(22, 244)
        Me.txtNumCommercialUnits.MaxLength = 5
        Me.txtNumCommercialUnits.Name = "txtNumCommercialUnits"
        Me.txtNumCommercialUnits.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtNumCommercialUnits.Size = New System.Drawing.Size(72, 21)
        Me.txtNumCommercialUnits.TabIndex = 308
        Me.txtNumCommercialUnits.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumCommercialUnits.Value = Nothing
        '
        'txtLotSize
        '
        Me.txtLotSize.AutoScroll = False
        Me.txtLotSize.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLotSize.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLotSize.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLotSize.Location = New System.Drawing.Point(178, 124)
        Me.txtLotSize.Name = "txtLotSize"
        Me.txtLotSize.Size = New System.Drawing.Size(76, 21)
        Me.txtLotSize.TabIndex = 304
        Me.txtLotSize.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtBuildingSize
        '
        Me.txtBuildingSize.AutoScroll = False
        Me.txtBuildingSize.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBuildingSize.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBuildingSize.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBuildingSize.Location = New System.Drawing.Point(178, 100)
        Me.txtBuildingSize.Name = "txtBuildingSize"
        Me.txtBuildingSize.Size = New System.Drawing.Size(76, 21)
        Me.txtBuildingSize.TabIndex = 302
        Me.txtBuildingSize.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtDescription
        '
        Me.txtDescription.AutoScroll = False
        Me.txtDescription.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDescription.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDescription.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDescription.Location = New System.Drawing.Point(44, 68)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(256, 21)
        Me.txtDescription.TabIndex = 300
        Me.txtDescription.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtLocation
        '
        Me.txtLocation.AutoScroll = False
        Me.txtLocation.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLocation.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLocation.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLocation.Location = New System.Drawing.Point(200, 220)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(136, 21)
        Me.txtLocation.TabIndex = 297
        Me.txtLocation.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtRoomLayout
        '
        Me.txtRoomLayout.AutoScroll = False
        Me.txtRoomLayout.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtRoomLayout.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtRoomLayout.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtRoomLayout.Location = New System.Drawing.Point(60, 148)
        Me.txtRoomLayout.Name = "txtRoomLayout"
        Me.txtRoomLayout.Size = New System.Drawing.Size(256, 21)
        Me.txtRoomLayout.TabIndex = 305
        Me.txtRoomLayout.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtNumSqFt
        '
        Me.txtNumSqFt.AutoScroll = False
        Me.txtNumSqFt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumSqFt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumSqFt.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNumSqFt.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtNumSqFt.FormatString = "#,##0"
        Me.txtNumSqFt.Location = New System.Drawing.Point(36, 124)
        Me.txtNumSqFt.MaxLength = 7
        Me.txtNumSqFt.Name = "txtNumSqFt"
        Me.txtNumSqFt.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtNumSqFt.Size = New System.Drawing.Size(88, 21)
        Me.txtNumSqFt.TabIndex = 303
        Me.txtNumSqFt.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumSqFt.Value = Nothing
        '
        'txtLot
        '
        Me.txtLot.AutoScroll = False
        Me.txtLot.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLot.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLot.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLot.Location = New System.Drawing.Point(268, 108)
        Me.txtLot.Name = "txtLot"
        Me.txtLot.Size = New System.Drawing.Size(88, 21)
        Me.txtLot.TabIndex = 298
        Me.txtLot.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtBlock
        '
        Me.txtBlock.AutoScroll = False
        Me.txtBlock.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBlock.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBlock.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBlock.Location = New System.Drawing.Point(264, 184)
        Me.txtBlock.Name = "txtBlock"
        Me.txtBlock.Size = New System.Drawing.Size(88, 21)
        Me.txtBlock.TabIndex = 296
        Me.txtBlock.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtMainContact
        '
        Me.txtMainContact.AutoScroll = False
        Me.txtMainContact.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMainContact.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMainContact.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtMainContact.BackColor = System.Drawing.Color.White
        Me.txtMainContact.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMainContact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMainContact.Location = New System.Drawing.Point(100, 296)
        Me.txtMainContact.Name = "txtMainContact"
        Me.txtMainContact.ReadOnly = True
        Me.txtMainContact.Size = New System.Drawing.Size(288, 21)
        Me.txtMainContact.TabIndex = 373
        Me.txtMainContact.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtPropertyClassification
        '
        Me.txtPropertyClassification.AutoScroll = False
        Me.txtPropertyClassification.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPropertyClassification.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPropertyClassification.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPropertyClassification.BackColor = System.Drawing.Color.White
        Me.txtPropertyClassification.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPropertyClassification.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPropertyClassification.Location = New System.Drawing.Point(176, 4)
        Me.txtPropertyClassification.Name = "txtPropertyClassification"
        Me.txtPropertyClassification.Size = New System.Drawing.Size(208, 21)
        Me.txtPropertyClassification.TabIndex = 374
        Me.txtPropertyClassification.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtPropertyUC
        '
        Me.txtPropertyUC.AutoScroll = False
        Me.txtPropertyUC.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPropertyUC.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPropertyUC.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPropertyUC.BackColor = System.Drawing.Color.White
        Me.txtPropertyUC.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPropertyUC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPropertyUC.Location = New System.Drawing.Point(36, 8)
        Me.txtPropertyUC.Name = "txtPropertyUC"
        Me.txtPropertyUC.Size = New System.Drawing.Size(40, 21)
        Me.txtPropertyUC.TabIndex = 376
        Me.txtPropertyUC.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.BackPanel.Controls.Add(Me.txtDateEntered)
        Me.BackPanel.Controls.Add(Me.SrLabel6)
        Me.BackPanel.Controls.Add(Me.SrLabel4)
        Me.BackPanel.Controls.Add(Me.SrLabel5)
        Me.BackPanel.Controls.Add(Me.SrLabel9)
        Me.BackPanel.Controls.Add(Me.SrLabel8)
        Me.BackPanel.Controls.Add(Me.SrLabel1)
        Me.BackPanel.Controls.Add(Me.lblPropertyClassification)
        Me.BackPanel.Controls.Add(Me.SrLabel11)
        Me.BackPanel.Controls.Add(Me.lblUnitNumber)
        Me.BackPanel.Controls.Add(Me.SrLabel7)
        Me.BackPanel.Controls.Add(Me.SrLabel3)
        Me.BackPanel.Controls.Add(Me.SrLabel2)
        Me.BackPanel.Controls.Add(Me.lblFileAsName)
        Me.BackPanel.Controls.Add(Me.txtMainContact)
        Me.BackPanel.Controls.Add(Me.grpInfoBox)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(1168, 652)
        Me.BackPanel.TabIndex = 502
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(0, 320)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(80, 24)
        Me.SrLabel6.TabIndex = 504
        Me.SrLabel6.Text = "Date Entered"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(8, 216)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(72, 32)
        Me.SrLabel4.TabIndex = 381
        Me.SrLabel4.Text = "Property Information"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(8, 144)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(80, 24)
        Me.SrLabel5.TabIndex = 380
        Me.SrLabel5.Text = "Description"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(8, 184)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(72, 24)
        Me.SrLabel9.TabIndex = 379
        Me.SrLabel9.Text = "Location"
        Me.SrLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(8, 4)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(24, 24)
        Me.SrLabel8.TabIndex = 378
        Me.SrLabel8.Text = "ID"
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(0, 296)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(80, 24)
        Me.SrLabel1.TabIndex = 377
        Me.SrLabel1.Text = "Main Contact"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPropertyClassification
        '
        Me.lblPropertyClassification.BackColor = System.Drawing.Color.Transparent
        Me.lblPropertyClassification.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropertyClassification.ForeColor = System.Drawing.Color.Black
        Me.lblPropertyClassification.Location = New System.Drawing.Point(56, 4)
        Me.lblPropertyClassification.Name = "lblPropertyClassification"
        Me.lblPropertyClassification.Size = New System.Drawing.Size(112, 24)
        Me.lblPropertyClassification.TabIndex = 376
        Me.lblPropertyClassification.Text = "Property Type"
        Me.lblPropertyClassification.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel11
        '
        Me.SrLabel11.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel11.ForeColor = System.Drawing.Color.Black
        Me.SrLabel11.Location = New System.Drawing.Point(224, 56)
        Me.SrLabel11.Name = "SrLabel11"
        Me.SrLabel11.Size = New System.Drawing.Size(40, 24)
        Me.SrLabel11.TabIndex = 375
        Me.SrLabel11.Text = "Street"
        Me.SrLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUnitNumber
        '
        Me.lblUnitNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblUnitNumber.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnitNumber.ForeColor = System.Drawing.Color.Black
        Me.lblUnitNumber.Location = New System.Drawing.Point(152, 108)
        Me.lblUnitNumber.Name = "lblUnitNumber"
        Me.lblUnitNumber.Size = New System.Drawing.Size(47, 24)
        Me.lblUnitNumber.TabIndex = 373
        Me.lblUnitNumber.Text = "Unit No"
        Me.lblUnitNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUnitNumber.Visible = False
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(0, 272)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(84, 24)
        Me.SrLabel7.TabIndex = 372
        Me.SrLabel7.Text = "Owning Entity"
        Me.SrLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(72, 80)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(100, 24)
        Me.SrLabel3.TabIndex = 371
        Me.SrLabel3.Text = "City, State, Zip"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(88, 56)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel2.TabIndex = 370
        Me.SrLabel2.Text = "Number"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFileAsName
        '
        Me.lblFileAsName.BackColor = System.Drawing.Color.Transparent
        Me.lblFileAsName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileAsName.ForeColor = System.Drawing.Color.Black
        Me.lblFileAsName.Location = New System.Drawing.Point(32, 32)
        Me.lblFileAsName.Name = "lblFileAsName"
        Me.lblFileAsName.Size = New System.Drawing.Size(136, 24)
        Me.lblFileAsName.TabIndex = 369
        Me.lblFileAsName.Text = "Property Name"
        Me.lblFileAsName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDateEntered
        '
        Me.txtDateEntered.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtDateEntered.DropDownCalendar.Name = ""
        Me.txtDateEntered.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.txtDateEntered.DropDownCalendar.TabIndex = 0
        Me.txtDateEntered.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtDateEntered.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDownButton
        Me.txtDateEntered.IsNullDate = True
        Me.txtDateEntered.Location = New System.Drawing.Point(100, 320)
        Me.txtDateEntered.Name = "txtDateEntered"
        Me.txtDateEntered.Nullable = True
        Me.txtDateEntered.Size = New System.Drawing.Size(288, 21)
        Me.txtDateEntered.TabIndex = 506
        '
        'PropertyDataControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.txtPropertyUC)
        Me.Controls.Add(Me.txtPropertyClassification)
        Me.Controls.Add(Me.txtOwningEntity)
        Me.Controls.Add(Me.txtPropInfoSum)
        Me.Controls.Add(Me.txtDescriptionSum)
        Me.Controls.Add(Me.txtLocationSum)
        Me.Controls.Add(Me.txtStreetName)
        Me.Controls.Add(Me.txtUnitNumber)
        Me.Controls.Add(Me.txtZip)
        Me.Controls.Add(Me.txtState)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.txtStreetNumber)
        Me.Controls.Add(Me.txtFileAsName)
        Me.Controls.Add(Me.BackPanel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "PropertyDataControl"
        Me.Size = New System.Drawing.Size(1168, 345)
        Me.Controls.SetChildIndex(Me.BackPanel, 0)
        Me.Controls.SetChildIndex(Me.txtFileAsName, 0)
        Me.Controls.SetChildIndex(Me.txtStreetNumber, 0)
        Me.Controls.SetChildIndex(Me.txtCity, 0)
        Me.Controls.SetChildIndex(Me.txtState, 0)
        Me.Controls.SetChildIndex(Me.txtZip, 0)
        Me.Controls.SetChildIndex(Me.txtUnitNumber, 0)
        Me.Controls.SetChildIndex(Me.txtStreetName, 0)
        Me.Controls.SetChildIndex(Me.txtLocationSum, 0)
        Me.Controls.SetChildIndex(Me.txtDescriptionSum, 0)
        Me.Controls.SetChildIndex(Me.txtPropInfoSum, 0)
        Me.Controls.SetChildIndex(Me.txtOwningEntity, 0)
        Me.Controls.SetChildIndex(Me.txtPropertyClassification, 0)
        Me.Controls.SetChildIndex(Me.txtPropertyUC, 0)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInfoBox.ResumeLayout(False)
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents txtOwningEntity As SRCustomControls.SRTextBox
    Public WithEvents txtPropInfoSum As SRCustomControls.SRTextBox
    Public WithEvents txtDescriptionSum As SRCustomControls.SRTextBox
    Public WithEvents txtLocationSum As SRCustomControls.SRTextBox
    Public WithEvents txtStreetName As SRCustomControls.SRTextBox
    Public WithEvents txtUnitNumber As SRCustomControls.SRTextBox
    Public WithEvents txtZip As SRCustomControls.SRTextBox
    Public WithEvents txtState As SRCustomControls.SRTextBox
    Public WithEvents txtCity As SRCustomControls.SRTextBox
    Public WithEvents txtStreetNumber As SRCustomControls.SRTextBox
    Public WithEvents txtFileAsName As SRCustomControls.SRTextBox
    Public WithEvents txtNumBuildings As SRCustomControls.SRTextBoxNumber
    Public WithEvents txtNumBeds As SRCustomControls.SRTextBoxNumber
    Public WithEvents txtNumFloors As SRCustomControls.SRTextBoxNumber
    Public WithEvents txtNumRetailUnits As SRCustomControls.SRTextBoxNumber
    Public WithEvents txtNumResidentialUnits As SRCustomControls.SRTextBoxNumber
    Public WithEvents txtNumUnits As SRCustomControls.SRTextBoxNumber
    Public WithEvents txtNumCommercialUnits As SRCustomControls.SRTextBoxNumber
    Public WithEvents txtLotSize As SRCustomControls.SRTextBox
    Public WithEvents txtBuildingSize As SRCustomControls.SRTextBox
    Public WithEvents txtDescription As SRCustomControls.SRTextBox
    Public WithEvents txtLocation As SRCustomControls.SRTextBox
    Public WithEvents txtRoomLayout As SRCustomControls.SRTextBox
    Public WithEvents txtNumSqFt As SRCustomControls.SRTextBoxNumber
    Public WithEvents txtLot As SRCustomControls.SRTextBox
    Public WithEvents txtBlock As SRCustomControls.SRTextBox
    Public WithEvents txtBorough As SRCustomControls.SRTextBox
    Public WithEvents txtCounty As SRCustomControls.SRTextBox
    Public WithEvents txtNeighborhood As SRCustomControls.SRTextBox
    Public WithEvents txtMainContact As SRCustomControls.SRTextBox
    Friend WithEvents grpInfoBox As System.Windows.Forms.GroupBox
    Public WithEvents txtPropertyClassification As SRCustomControls.SRTextBox
    Public WithEvents txtPropertyUC As SRCustomControls.SRTextBox
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Public WithEvents SrLabel5 As SRCustomControls.SRLabel
    Public WithEvents SrLabel9 As SRCustomControls.SRLabel
    Public WithEvents SrLabel8 As SRCustomControls.SRLabel
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Public WithEvents lblPropertyClassification As SRCustomControls.SRLabel
    Public WithEvents SrLabel11 As SRCustomControls.SRLabel
    Public WithEvents lblUnitNumber As SRCustomControls.SRLabel
    Public WithEvents SrLabel7 As SRCustomControls.SRLabel
    Public WithEvents SrLabel3 As SRCustomControls.SRLabel
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Public WithEvents lblFileAsName As SRCustomControls.SRLabel
    Friend WithEvents txtNumBaths As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtNumRooms As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents txtDateEntered As SRCustomControls.SRTextBoxDate
End Class
