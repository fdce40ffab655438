<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransactionDataControl
    Inherits DataControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.txtDateEntered = New SRCustomControls.SRTextBoxDate
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.txtClassification = New SRCustomControls.SRTextBox
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.txtLocation = New SRCustomControls.SRTextBox
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.txtZipCode = New SRCustomControls.SRTextBox
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.txtState = New SRCustomControls.SRTextBox
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.txtCity = New SRCustomControls.SRTextBox
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.txtAddress = New SRCustomControls.SRTextBox
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtMainContact = New SRCustomControls.SRTextBox
        Me.txtSalespeople = New SRCustomControls.SRTextBox
        Me.txtStatus = New SRCustomControls.SRTextBox
        Me.txtTransType = New SRCustomControls.SRTextBox
        Me.txtPropName = New SRCustomControls.SRTextBox
        Me.txtTransName = New SRCustomControls.SRTextBox
        Me.lblTransType = New SRCustomControls.SRLabel
        Me.lblMainContact = New SRCustomControls.SRLabel
        Me.lblSalespeople = New SRCustomControls.SRLabel
        Me.lblStatus = New SRCustomControls.SRLabel
        Me.lblPropName = New SRCustomControls.SRLabel
        Me.lblTransName = New SRCustomControls.SRLabel
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmProvider
        '
        Me.cmProvider.ContainerControl = Me
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.BackPanel.Controls.Add(Me.txtDateEntered)
        Me.BackPanel.Controls.Add(Me.SrLabel7)
        Me.BackPanel.Controls.Add(Me.txtClassification)
        Me.BackPanel.Controls.Add(Me.SrLabel6)
        Me.BackPanel.Controls.Add(Me.txtLocation)
        Me.BackPanel.Controls.Add(Me.SrLabel5)
        Me.BackPanel.Controls.Add(Me.txtZipCode)
        Me.BackPanel.Controls.Add(Me.SrLabel4)
        Me.BackPanel.Controls.Add(Me.txtState)
        Me.BackPanel.Controls.Add(Me.SrLabel3)
        Me.BackPanel.Controls.Add(Me.txtCity)
        Me.BackPanel.Controls.Add(Me.SrLabel2)
        Me.BackPanel.Controls.Add(Me.txtAddress)
        Me.BackPanel.Controls.Add(Me.SrLabel1)
        Me.BackPanel.Controls.Add(Me.txtMainContact)
        Me.BackPanel.Controls.Add(Me.txtSalespeople)
        Me.BackPanel.Controls.Add(Me.txtStatus)
        Me.BackPanel.Controls.Add(Me.txtTransType)
        Me.BackPanel.Controls.Add(Me.txtPropName)
        Me.BackPanel.Controls.Add(Me.txtTransName)
        Me.BackPanel.Controls.Add(Me.lblTransType)
        Me.BackPanel.Controls.Add(Me.lblMainContact)
        Me.BackPanel.Controls.Add(Me.lblSalespeople)
        Me.BackPanel.Controls.Add(Me.lblStatus)
        Me.BackPanel.Controls.Add(Me.lblPropName)
        Me.BackPanel.Controls.Add(Me.lblTransName)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(680, 652)
        Me.BackPanel.TabIndex = 503
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtDateEntered
        '
        Me.txtDateEntered.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtDateEntered.DropDownCalendar.Name = ""
        Me.txtDateEntered.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.txtDateEntered.DropDownCalendar.TabIndex = 0
        Me.txtDateEntered.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtDateEntered.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDown
        Me.txtDateEntered.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDateEntered.IsNullDate = True
        Me.txtDateEntered.Location = New System.Drawing.Point(136, 176)
        Me.txtDateEntered.Name = "txtDateEntered"
        Me.txtDateEntered.Nullable = True
        Me.txtDateEntered.Size = New System.Drawing.Size(208, 21)
        Me.txtDateEntered.TabIndex = 394
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(16, 176)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(112, 24)
        Me.SrLabel7.TabIndex = 393
        Me.SrLabel7.Text = "Date Entered"
        Me.SrLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtClassification
        '
        Me.txtClassification.AutoScroll = False
        Me.txtClassification.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtClassification.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtClassification.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtClassification.BackColor = System.Drawing.Color.White
        Me.txtClassification.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClassification.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClassification.Location = New System.Drawing.Point(448, 178)
        Me.txtClassification.Name = "txtClassification"
        Me.txtClassification.Size = New System.Drawing.Size(208, 21)
        Me.txtClassification.TabIndex = 392
        Me.txtClassification.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(352, 176)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel6.TabIndex = 391
        Me.SrLabel6.Text = "Property Type"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLocation
        '
        Me.txtLocation.AutoScroll = False
        Me.txtLocation.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLocation.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLocation.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLocation.BackColor = System.Drawing.Color.White
        Me.txtLocation.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocation.Location = New System.Drawing.Point(448, 146)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(208, 21)
        Me.txtLocation.TabIndex = 390
        Me.txtLocation.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(360, 144)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(80, 24)
        Me.SrLabel5.TabIndex = 389
        Me.SrLabel5.Text = "Location"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZipCode
        '
        Me.txtZipCode.AutoScroll = False
        Me.txtZipCode.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtZipCode.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtZipCode.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtZipCode.BackColor = System.Drawing.Color.White
        Me.txtZipCode.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZipCode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZipCode.Location = New System.Drawing.Point(448, 114)
        Me.txtZipCode.Name = "txtZipCode"
        Me.txtZipCode.Size = New System.Drawing.Size(208, 21)
        Me.txtZipCode.TabIndex = 388
        Me.txtZipCode.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(360, 112)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(80, 24)
        Me.SrLabel4.TabIndex = 387
        Me.SrLabel4.Text = "Zip Code"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.txtState.Location = New System.Drawing.Point(448, 82)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(208, 21)
        Me.txtState.TabIndex = 386
        Me.txtState.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(360, 80)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(80, 24)
        Me.SrLabel3.TabIndex = 385
        Me.SrLabel3.Text = "State"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.txtCity.Location = New System.Drawing.Point(448, 50)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(208, 21)
        Me.txtCity.TabIndex = 384
        Me.txtCity.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(360, 48)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(80, 24)
        Me.SrLabel2.TabIndex = 383
        Me.SrLabel2.Text = "City"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAddress
        '
        Me.txtAddress.AutoScroll = False
        Me.txtAddress.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAddress.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAddress.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtAddress.BackColor = System.Drawing.Color.White
        Me.txtAddress.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress.Location = New System.Drawing.Point(448, 18)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(208, 21)
        Me.txtAddress.TabIndex = 382
        Me.txtAddress.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(360, 16)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(80, 24)
        Me.SrLabel1.TabIndex = 381
        Me.SrLabel1.Text = "Address"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.txtMainContact.Location = New System.Drawing.Point(136, 146)
        Me.txtMainContact.Name = "txtMainContact"
        Me.txtMainContact.Size = New System.Drawing.Size(208, 21)
        Me.txtMainContact.TabIndex = 380
        Me.txtMainContact.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtSalespeople
        '
        Me.txtSalespeople.AutoScroll = False
        Me.txtSalespeople.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSalespeople.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSalespeople.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtSalespeople.BackColor = System.Drawing.Color.White
        Me.txtSalespeople.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSalespeople.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSalespeople.Location = New System.Drawing.Point(136, 208)
        Me.txtSalespeople.Name = "txtSalespeople"
        Me.txtSalespeople.Size = New System.Drawing.Size(208, 21)
        Me.txtSalespeople.TabIndex = 379
        Me.txtSalespeople.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtSalespeople.Visible = False
        '
        'txtStatus
        '
        Me.txtStatus.AutoScroll = False
        Me.txtStatus.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtStatus.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtStatus.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtStatus.BackColor = System.Drawing.Color.White
        Me.txtStatus.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatus.Location = New System.Drawing.Point(136, 114)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(208, 21)
        Me.txtStatus.TabIndex = 378
        Me.txtStatus.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtTransType
        '
        Me.txtTransType.AutoScroll = False
        Me.txtTransType.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTransType.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTransType.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTransType.BackColor = System.Drawing.Color.White
        Me.txtTransType.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTransType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTransType.Location = New System.Drawing.Point(136, 82)
        Me.txtTransType.Name = "txtTransType"
        Me.txtTransType.Size = New System.Drawing.Size(208, 21)
        Me.txtTransType.TabIndex = 377
        Me.txtTransType.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtPropName
        '
        Me.txtPropName.AutoScroll = False
        Me.txtPropName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPropName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPropName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPropName.BackColor = System.Drawing.Color.White
        Me.txtPropName.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPropName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPropName.Location = New System.Drawing.Point(136, 50)
        Me.txtPropName.Name = "txtPropName"
        Me.txtPropName.Size = New System.Drawing.Size(208, 21)
        Me.txtPropName.TabIndex = 376
        Me.txtPropName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtTransName
        '
        Me.txtTransName.AutoScroll = False
        Me.txtTransName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTransName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTransName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTransName.BackColor = System.Drawing.Color.White
        Me.txtTransName.ButtonFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTransName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTransName.Location = New System.Drawing.Point(136, 18)
        Me.txtTransName.Name = "txtTransName"
        Me.txtTransName.Size = New System.Drawing.Size(208, 21)
        Me.txtTransName.TabIndex = 375
        Me.txtTransName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblTransType
        '
        Me.lblTransType.BackColor = System.Drawing.Color.Transparent
        Me.lblTransType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransType.ForeColor = System.Drawing.Color.Black
        Me.lblTransType.Location = New System.Drawing.Point(16, 80)
        Me.lblTransType.Name = "lblTransType"
        Me.lblTransType.Size = New System.Drawing.Size(112, 24)
        Me.lblTransType.TabIndex = 374
        Me.lblTransType.Text = "Transaction Type"
        Me.lblTransType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMainContact
        '
        Me.lblMainContact.BackColor = System.Drawing.Color.Transparent
        Me.lblMainContact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainContact.ForeColor = System.Drawing.Color.Black
        Me.lblMainContact.Location = New System.Drawing.Point(16, 144)
        Me.lblMainContact.Name = "lblMainContact"
        Me.lblMainContact.Size = New System.Drawing.Size(112, 24)
        Me.lblMainContact.TabIndex = 373
        Me.lblMainContact.Text = "Main Contact"
        Me.lblMainContact.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSalespeople
        '
        Me.lblSalespeople.BackColor = System.Drawing.Color.Transparent
        Me.lblSalespeople.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSalespeople.ForeColor = System.Drawing.Color.Black
        Me.lblSalespeople.Location = New System.Drawing.Point(16, 208)
        Me.lblSalespeople.Name = "lblSalespeople"
        Me.lblSalespeople.Size = New System.Drawing.Size(112, 24)
        Me.lblSalespeople.TabIndex = 372
        Me.lblSalespeople.Text = "Salespeople"
        Me.lblSalespeople.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSalespeople.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Black
        Me.lblStatus.Location = New System.Drawing.Point(16, 112)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(112, 24)
        Me.lblStatus.TabIndex = 371
        Me.lblStatus.Text = "Status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPropName
        '
        Me.lblPropName.BackColor = System.Drawing.Color.Transparent
        Me.lblPropName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropName.ForeColor = System.Drawing.Color.Black
        Me.lblPropName.Location = New System.Drawing.Point(16, 48)
        Me.lblPropName.Name = "lblPropName"
        Me.lblPropName.Size = New System.Drawing.Size(112, 24)
        Me.lblPropName.TabIndex = 370
        Me.lblPropName.Text = "Property Name"
        Me.lblPropName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTransName
        '
        Me.lblTransName.BackColor = System.Drawing.Color.Transparent
        Me.lblTransName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransName.ForeColor = System.Drawing.Color.Black
        Me.lblTransName.Location = New System.Drawing.Point(16, 16)
        Me.lblTransName.Name = "lblTransName"
        Me.lblTransName.Size = New System.Drawing.Size(112, 24)
        Me.lblTransName.TabIndex = 369
        Me.lblTransName.Text = "Transaction Name"
        Me.lblTransName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TransactionDataControl
        '
        Me.Controls.Add(Me.BackPanel)
        Me.Name = "TransactionDataControl"
        Me.Size = New System.Drawing.Size(680, 312)
        Me.Controls.SetChildIndex(Me.BackPanel, 0)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents lblTransName As SRCustomControls.SRLabel
    Public WithEvents lblPropName As SRCustomControls.SRLabel
    Public WithEvents lblStatus As SRCustomControls.SRLabel
    Public WithEvents lblSalespeople As SRCustomControls.SRLabel
    Public WithEvents lblMainContact As SRCustomControls.SRLabel
    Public WithEvents lblTransType As SRCustomControls.SRLabel
    Public WithEvents txtTransName As SRCustomControls.SRTextBox
    Public WithEvents txtPropName As SRCustomControls.SRTextBox
    Public WithEvents txtTransType As SRCustomControls.SRTextBox
    Public WithEvents txtStatus As SRCustomControls.SRTextBox
    Public WithEvents txtSalespeople As SRCustomControls.SRTextBox
    Public WithEvents txtMainContact As SRCustomControls.SRTextBox
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Public WithEvents SrLabel3 As SRCustomControls.SRLabel
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Public WithEvents SrLabel5 As SRCustomControls.SRLabel
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Public WithEvents txtAddress As SRCustomControls.SRTextBox
    Public WithEvents txtCity As SRCustomControls.SRTextBox
    Public WithEvents txtState As SRCustomControls.SRTextBox
    Public WithEvents txtZipCode As SRCustomControls.SRTextBox
    Public WithEvents txtLocation As SRCustomControls.SRTextBox
    Public WithEvents txtClassification As SRCustomControls.SRTextBox
    Public WithEvents SrLabel7 As SRCustomControls.SRLabel
    Friend WithEvents txtDateEntered As SRCustomControls.SRTextBoxDate

End Class
