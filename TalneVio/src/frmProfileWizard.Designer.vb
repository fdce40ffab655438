Partial Class frmProfileWizard
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.uiTabProfileControl = New Janus.Windows.UI.Tab.UITab
        Me.uiProfileTypeTab = New Janus.Windows.UI.Tab.UITabPage
        Me.lblTransactionTypes = New SRCustomControls.SRLabel
        Me.SrPanel2 = New SRCustomControls.SRPanel
        Me.optCommercial = New SRCustomControls.SRRadioButton
        Me.optResidential = New SRCustomControls.SRRadioButton
        Me.lblProfileFormat = New SRCustomControls.SRLabel
        Me.frameTransactionType = New SRCustomControls.SRPanel
        Me.chkInactive = New SRCustomControls.SRCheckBox
        Me.chkActive = New SRCustomControls.SRCheckBox
        Me.uiCriteria1Tab = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdNoneTypes = New SRCustomControls.SRButton
        Me.cmdAllTypes = New SRCustomControls.SRButton
        Me.grdTypes = New Janus.Windows.GridEX.GridEX
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.uiCriteria2Tab = New Janus.Windows.UI.Tab.UITabPage
        Me.txtSquareFeet = New SRCustomControls.SRTextBoxDecimal
        Me.txtBath = New SRCustomControls.SRTextBoxNumber
        Me.txtBed = New SRCustomControls.SRTextBoxNumber
        Me.txtPrice = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.uiCriteria3Tab = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdNonePropTypes = New SRCustomControls.SRButton
        Me.cmdAllPropTypes = New SRCustomControls.SRButton
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.grdPropTypes = New Janus.Windows.GridEX.GridEX
        Me.uiCriteria4Tab = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdNoneHomeTypes = New SRCustomControls.SRButton
        Me.cmdAllHomeTypes = New SRCustomControls.SRButton
        Me.lblCriteria = New SRCustomControls.SRLabel
        Me.grdHouseTypes = New Janus.Windows.GridEX.GridEX
        Me.uiCriteria5Tab = New Janus.Windows.UI.Tab.UITabPage
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.grdNeighborhood = New Janus.Windows.GridEX.GridEX
        Me.cmdAllNeighborhood = New SRCustomControls.SRButton
        Me.cmdNonNeighborhood = New SRCustomControls.SRButton
        Me.cmdPrevious = New SRCustomControls.SRButton
        Me.cmdNext = New SRCustomControls.SRButton
        Me.SrLabel1 = New SRCustomControls.SRLabel
        CType(Me.uiTabProfileControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiTabProfileControl.SuspendLayout()
        Me.uiProfileTypeTab.SuspendLayout()
        Me.SrPanel2.SuspendLayout()
        Me.frameTransactionType.SuspendLayout()
        Me.uiCriteria1Tab.SuspendLayout()
        CType(Me.grdTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiCriteria2Tab.SuspendLayout()
        Me.uiCriteria3Tab.SuspendLayout()
        CType(Me.grdPropTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiCriteria4Tab.SuspendLayout()
        CType(Me.grdHouseTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiCriteria5Tab.SuspendLayout()
        CType(Me.grdNeighborhood, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiTabProfileControl
        '
        Me.uiTabProfileControl.Controls.Add(Me.uiProfileTypeTab)
        Me.uiTabProfileControl.Controls.Add(Me.uiCriteria1Tab)
        Me.uiTabProfileControl.Controls.Add(Me.uiCriteria2Tab)
        Me.uiTabProfileControl.Controls.Add(Me.uiCriteria3Tab)
        Me.uiTabProfileControl.Controls.Add(Me.uiCriteria4Tab)
        Me.uiTabProfileControl.Controls.Add(Me.uiCriteria5Tab)
        Me.uiTabProfileControl.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiTabProfileControl.Location = New System.Drawing.Point(5, 8)
        Me.uiTabProfileControl.Name = "uiTabProfileControl"
        Me.uiTabProfileControl.Size = New System.Drawing.Size(344, 288)
        Me.uiTabProfileControl.TabIndex = 1
        Me.uiTabProfileControl.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.uiProfileTypeTab, Me.uiCriteria1Tab, Me.uiCriteria2Tab, Me.uiCriteria3Tab, Me.uiCriteria4Tab, Me.uiCriteria5Tab})
        '
        'uiProfileTypeTab
        '
        Me.uiProfileTypeTab.Controls.Add(Me.lblTransactionTypes)
        Me.uiProfileTypeTab.Controls.Add(Me.SrPanel2)
        Me.uiProfileTypeTab.Controls.Add(Me.lblProfileFormat)
        Me.uiProfileTypeTab.Controls.Add(Me.frameTransactionType)
        Me.uiProfileTypeTab.Key = "ProfileType"
        Me.uiProfileTypeTab.Location = New System.Drawing.Point(1, 22)
        Me.uiProfileTypeTab.Name = "uiProfileTypeTab"
        Me.uiProfileTypeTab.Size = New System.Drawing.Size(340, 263)
        Me.uiProfileTypeTab.TabIndex = 0
        Me.uiProfileTypeTab.Text = "Profile Type"
        '
        'lblTransactionTypes
        '
        Me.lblTransactionTypes.BackColor = System.Drawing.Color.Transparent
        Me.lblTransactionTypes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransactionTypes.ForeColor = System.Drawing.Color.Black
        Me.lblTransactionTypes.Location = New System.Drawing.Point(16, 136)
        Me.lblTransactionTypes.Name = "lblTransactionTypes"
        Me.lblTransactionTypes.Size = New System.Drawing.Size(304, 24)
        Me.lblTransactionTypes.TabIndex = 11
        Me.lblTransactionTypes.Text = "What transactions would you like to include?"
        Me.lblTransactionTypes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrPanel2
        '
        Me.SrPanel2.BackColor = System.Drawing.Color.Transparent
        Me.SrPanel2.Controls.Add(Me.optCommercial)
        Me.SrPanel2.Controls.Add(Me.optResidential)
        Me.SrPanel2.Location = New System.Drawing.Point(52, 40)
        Me.SrPanel2.Name = "SrPanel2"
        Me.SrPanel2.Size = New System.Drawing.Size(232, 72)
        Me.SrPanel2.TabIndex = 6
        '
        'optCommercial
        '
        Me.optCommercial.BackColor = System.Drawing.Color.Transparent
        Me.optCommercial.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCommercial.Location = New System.Drawing.Point(64, 40)
        Me.optCommercial.Name = "optCommercial"
        Me.optCommercial.Size = New System.Drawing.Size(104, 23)
        Me.optCommercial.TabIndex = 1
        Me.optCommercial.Text = "Commercial"
        '
        'optResidential
        '
        Me.optResidential.BackColor = System.Drawing.Color.Transparent
        Me.optResidential.Checked = True
        Me.optResidential.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optResidential.Location = New System.Drawing.Point(64, 16)
        Me.optResidential.Name = "optResidential"
        Me.optResidential.Size = New System.Drawing.Size(96, 16)
        Me.optResidential.TabIndex = 0
        Me.optResidential.TabStop = True
        Me.optResidential.Text = "Residential"
        '
        'lblProfileFormat
        '
        Me.lblProfileFormat.BackColor = System.Drawing.Color.Transparent
        Me.lblProfileFormat.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfileFormat.ForeColor = System.Drawing.Color.Black
        Me.lblProfileFormat.Location = New System.Drawing.Point(14, 8)
        Me.lblProfileFormat.Name = "lblProfileFormat"
        Me.lblProfileFormat.Size = New System.Drawing.Size(304, 24)
        Me.lblProfileFormat.TabIndex = 5
        Me.lblProfileFormat.Text = "What type of deal would you like to search?"
        Me.lblProfileFormat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frameTransactionType
        '
        Me.frameTransactionType.BackColor = System.Drawing.Color.Transparent
        Me.frameTransactionType.Controls.Add(Me.chkInactive)
        Me.frameTransactionType.Controls.Add(Me.chkActive)
        Me.frameTransactionType.Location = New System.Drawing.Point(14, 168)
        Me.frameTransactionType.Name = "frameTransactionType"
        Me.frameTransactionType.Size = New System.Drawing.Size(312, 48)
        Me.frameTransactionType.TabIndex = 8
        '
        'chkInactive
        '
        Me.chkInactive.BackColor = System.Drawing.Color.Transparent
        Me.chkInactive.Checked = True
        Me.chkInactive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInactive.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInactive.ForeColor = System.Drawing.Color.Black
        Me.chkInactive.Location = New System.Drawing.Point(164, 16)
        Me.chkInactive.Name = "chkInactive"
        Me.chkInactive.Size = New System.Drawing.Size(80, 23)
        Me.chkInactive.TabIndex = 8
        Me.chkInactive.Text = "Inactive"
        '
        'chkActive
        '
        Me.chkActive.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Checked = True
        Me.chkActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkActive.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkActive.ForeColor = System.Drawing.Color.Black
        Me.chkActive.Location = New System.Drawing.Point(68, 16)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(80, 23)
        Me.chkActive.TabIndex = 7
        Me.chkActive.Text = "Active"
        '
        'uiCriteria1Tab
        '
        Me.uiCriteria1Tab.Controls.Add(Me.cmdNoneTypes)
        Me.uiCriteria1Tab.Controls.Add(Me.cmdAllTypes)
        Me.uiCriteria1Tab.Controls.Add(Me.grdTypes)
        Me.uiCriteria1Tab.Controls.Add(Me.SrLabel2)
        Me.uiCriteria1Tab.Key = "Criteria1"
        Me.uiCriteria1Tab.Location = New System.Drawing.Point(1, 22)
        Me.uiCriteria1Tab.Name = "uiCriteria1Tab"
        Me.uiCriteria1Tab.Size = New System.Drawing.Size(340, 263)
        Me.uiCriteria1Tab.TabIndex = 1
        Me.uiCriteria1Tab.Text = "Criteria A"
        '
        'cmdNoneTypes
        '
        Me.cmdNoneTypes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNoneTypes.Location = New System.Drawing.Point(176, 192)
        Me.cmdNoneTypes.Name = "cmdNoneTypes"
        Me.cmdNoneTypes.Size = New System.Drawing.Size(88, 25)
        Me.cmdNoneTypes.TabIndex = 22
        Me.cmdNoneTypes.Text = "Uncheck All"
        '
        'cmdAllTypes
        '
        Me.cmdAllTypes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAllTypes.Location = New System.Drawing.Point(80, 192)
        Me.cmdAllTypes.Name = "cmdAllTypes"
        Me.cmdAllTypes.Size = New System.Drawing.Size(88, 25)
        Me.cmdAllTypes.TabIndex = 21
        Me.cmdAllTypes.Text = "Check All"
        '
        'grdTypes
        '
        Me.grdTypes.Location = New System.Drawing.Point(52, 56)
        Me.grdTypes.Name = "grdTypes"
        Me.grdTypes.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdTypes.Size = New System.Drawing.Size(240, 112)
        Me.grdTypes.TabIndex = 20
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(18, 16)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(304, 24)
        Me.SrLabel2.TabIndex = 19
        Me.SrLabel2.Text = "What user profiles would you like to include?"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uiCriteria2Tab
        '
        Me.uiCriteria2Tab.Controls.Add(Me.txtSquareFeet)
        Me.uiCriteria2Tab.Controls.Add(Me.txtBath)
        Me.uiCriteria2Tab.Controls.Add(Me.txtBed)
        Me.uiCriteria2Tab.Controls.Add(Me.txtPrice)
        Me.uiCriteria2Tab.Controls.Add(Me.SrLabel7)
        Me.uiCriteria2Tab.Controls.Add(Me.SrLabel6)
        Me.uiCriteria2Tab.Controls.Add(Me.SrLabel5)
        Me.uiCriteria2Tab.Controls.Add(Me.SrLabel4)
        Me.uiCriteria2Tab.Controls.Add(Me.SrLabel3)
        Me.uiCriteria2Tab.Key = "Criteria2"
        Me.uiCriteria2Tab.Location = New System.Drawing.Point(1, 22)
        Me.uiCriteria2Tab.Name = "uiCriteria2Tab"
        Me.uiCriteria2Tab.Size = New System.Drawing.Size(340, 263)
        Me.uiCriteria2Tab.TabIndex = 2
        Me.uiCriteria2Tab.Text = "Criteria B"
        '
        'txtSquareFeet
        '
        Me.txtSquareFeet.AutoScroll = False
        Me.txtSquareFeet.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSquareFeet.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSquareFeet.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtSquareFeet.EditMode = Janus.Windows.GridEX.NumericEditMode.Masked
        Me.txtSquareFeet.FormatString = "#,###.##"
        Me.txtSquareFeet.Location = New System.Drawing.Point(176, 102)
        Me.txtSquareFeet.Name = "txtSquareFeet"
        Me.txtSquareFeet.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.SetToNull
        Me.txtSquareFeet.Size = New System.Drawing.Size(96, 21)
        Me.txtSquareFeet.TabIndex = 185
        Me.txtSquareFeet.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtSquareFeet.Value = Nothing
        '
        'txtBath
        '
        Me.txtBath.AutoScroll = False
        Me.txtBath.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBath.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBath.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBath.EditMode = Janus.Windows.GridEX.NumericEditMode.Masked
        Me.txtBath.FormatString = "#,###"
        Me.txtBath.Location = New System.Drawing.Point(176, 168)
        Me.txtBath.Name = "txtBath"
        Me.txtBath.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.SetToNull
        Me.txtBath.Size = New System.Drawing.Size(96, 21)
        Me.txtBath.TabIndex = 183
        Me.txtBath.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtBath.Value = Nothing
        '
        'txtBed
        '
        Me.txtBed.AutoScroll = False
        Me.txtBed.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBed.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBed.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBed.EditMode = Janus.Windows.GridEX.NumericEditMode.Masked
        Me.txtBed.FormatString = "#,###"
        Me.txtBed.Location = New System.Drawing.Point(176, 136)
        Me.txtBed.Name = "txtBed"
        Me.txtBed.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.SetToNull
        Me.txtBed.Size = New System.Drawing.Size(96, 21)
        Me.txtBed.TabIndex = 182
        Me.txtBed.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtBed.Value = Nothing
        '
        'txtPrice
        '
        Me.txtPrice.AutoScroll = False
        Me.txtPrice.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPrice.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPrice.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPrice.EditMode = Janus.Windows.GridEX.NumericEditMode.Masked
        Me.txtPrice.ForeColor = System.Drawing.Color.Black
        Me.txtPrice.FormatString = "$#,##0;($#,##0)"
        Me.txtPrice.Location = New System.Drawing.Point(176, 70)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.SetToNull
        Me.txtPrice.Size = New System.Drawing.Size(96, 21)
        Me.txtPrice.TabIndex = 184
        Me.txtPrice.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtPrice.Value = Nothing
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(24, 168)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(136, 16)
        Me.SrLabel7.TabIndex = 24
        Me.SrLabel7.Text = "Number of Bathrooms"
        Me.SrLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(24, 136)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(136, 16)
        Me.SrLabel6.TabIndex = 23
        Me.SrLabel6.Text = "Number of Bedrooms"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(24, 104)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(136, 16)
        Me.SrLabel5.TabIndex = 22
        Me.SrLabel5.Text = "Square Feet"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(24, 72)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(136, 16)
        Me.SrLabel4.TabIndex = 21
        Me.SrLabel4.Text = "Price"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(18, 24)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(304, 24)
        Me.SrLabel3.TabIndex = 20
        Me.SrLabel3.Text = "Optional search information:"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uiCriteria3Tab
        '
        Me.uiCriteria3Tab.Controls.Add(Me.cmdNonePropTypes)
        Me.uiCriteria3Tab.Controls.Add(Me.cmdAllPropTypes)
        Me.uiCriteria3Tab.Controls.Add(Me.SrLabel9)
        Me.uiCriteria3Tab.Controls.Add(Me.grdPropTypes)
        Me.uiCriteria3Tab.Key = "Criteria3"
        Me.uiCriteria3Tab.Location = New System.Drawing.Point(1, 22)
        Me.uiCriteria3Tab.Name = "uiCriteria3Tab"
        Me.uiCriteria3Tab.Size = New System.Drawing.Size(340, 263)
        Me.uiCriteria3Tab.TabIndex = 3
        Me.uiCriteria3Tab.Text = "Criteria C"
        '
        'cmdNonePropTypes
        '
        Me.cmdNonePropTypes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNonePropTypes.Location = New System.Drawing.Point(170, 184)
        Me.cmdNonePropTypes.Name = "cmdNonePropTypes"
        Me.cmdNonePropTypes.Size = New System.Drawing.Size(88, 25)
        Me.cmdNonePropTypes.TabIndex = 21
        Me.cmdNonePropTypes.Text = "Uncheck All"
        '
        'cmdAllPropTypes
        '
        Me.cmdAllPropTypes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAllPropTypes.Location = New System.Drawing.Point(74, 184)
        Me.cmdAllPropTypes.Name = "cmdAllPropTypes"
        Me.cmdAllPropTypes.Size = New System.Drawing.Size(88, 25)
        Me.cmdAllPropTypes.TabIndex = 20
        Me.cmdAllPropTypes.Text = "Check All"
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(18, 16)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(304, 24)
        Me.SrLabel9.TabIndex = 19
        Me.SrLabel9.Text = "Please select property type(s):"
        Me.SrLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdPropTypes
        '
        Me.grdPropTypes.Location = New System.Drawing.Point(44, 56)
        Me.grdPropTypes.Name = "grdPropTypes"
        Me.grdPropTypes.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdPropTypes.Size = New System.Drawing.Size(240, 112)
        Me.grdPropTypes.TabIndex = 18
        '
        'uiCriteria4Tab
        '
        Me.uiCriteria4Tab.Controls.Add(Me.cmdNoneHomeTypes)
        Me.uiCriteria4Tab.Controls.Add(Me.cmdAllHomeTypes)
        Me.uiCriteria4Tab.Controls.Add(Me.lblCriteria)
        Me.uiCriteria4Tab.Controls.Add(Me.grdHouseTypes)
        Me.uiCriteria4Tab.Key = "Criteria4"
        Me.uiCriteria4Tab.Location = New System.Drawing.Point(1, 22)
        Me.uiCriteria4Tab.Name = "uiCriteria4Tab"
        Me.uiCriteria4Tab.Size = New System.Drawing.Size(340, 263)
        Me.uiCriteria4Tab.TabIndex = 4
        Me.uiCriteria4Tab.Text = "Criteria D"
        '
        'cmdNoneHomeTypes
        '
        Me.cmdNoneHomeTypes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNoneHomeTypes.Location = New System.Drawing.Point(170, 184)
        Me.cmdNoneHomeTypes.Name = "cmdNoneHomeTypes"
        Me.cmdNoneHomeTypes.Size = New System.Drawing.Size(88, 25)
        Me.cmdNoneHomeTypes.TabIndex = 16
        Me.cmdNoneHomeTypes.Text = "Uncheck All"
        '
        'cmdAllHomeTypes
        '
        Me.cmdAllHomeTypes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAllHomeTypes.Location = New System.Drawing.Point(74, 184)
        Me.cmdAllHomeTypes.Name = "cmdAllHomeTypes"
        Me.cmdAllHomeTypes.Size = New System.Drawing.Size(88, 25)
        Me.cmdAllHomeTypes.TabIndex = 15
        Me.cmdAllHomeTypes.Text = "Check All"
        '
        'lblCriteria
        '
        Me.lblCriteria.BackColor = System.Drawing.Color.Transparent
        Me.lblCriteria.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCriteria.ForeColor = System.Drawing.Color.Black
        Me.lblCriteria.Location = New System.Drawing.Point(18, 16)
        Me.lblCriteria.Name = "lblCriteria"
        Me.lblCriteria.Size = New System.Drawing.Size(304, 24)
        Me.lblCriteria.TabIndex = 14
        Me.lblCriteria.Text = "Please select the style of home(s):"
        Me.lblCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdHouseTypes
        '
        Me.grdHouseTypes.Location = New System.Drawing.Point(44, 56)
        Me.grdHouseTypes.Name = "grdHouseTypes"
        Me.grdHouseTypes.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdHouseTypes.Size = New System.Drawing.Size(240, 112)
        Me.grdHouseTypes.TabIndex = 13
        '
        'uiCriteria5Tab
        '
        Me.uiCriteria5Tab.Controls.Add(Me.SrLabel8)
        Me.uiCriteria5Tab.Controls.Add(Me.grdNeighborhood)
        Me.uiCriteria5Tab.Controls.Add(Me.cmdAllNeighborhood)
        Me.uiCriteria5Tab.Controls.Add(Me.cmdNonNeighborhood)
        Me.uiCriteria5Tab.Key = "Criteria5"
        Me.uiCriteria5Tab.Location = New System.Drawing.Point(1, 22)
        Me.uiCriteria5Tab.Name = "uiCriteria5Tab"
        Me.uiCriteria5Tab.Size = New System.Drawing.Size(340, 263)
        Me.uiCriteria5Tab.TabIndex = 5
        Me.uiCriteria5Tab.Text = "Criteria E"
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(18, 16)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(304, 24)
        Me.SrLabel8.TabIndex = 19
        Me.SrLabel8.Text = "Please select the neighborhood(s):"
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdNeighborhood
        '
        Me.grdNeighborhood.Location = New System.Drawing.Point(44, 56)
        Me.grdNeighborhood.Name = "grdNeighborhood"
        Me.grdNeighborhood.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdNeighborhood.Size = New System.Drawing.Size(240, 112)
        Me.grdNeighborhood.TabIndex = 18
        '
        'cmdAllNeighborhood
        '
        Me.cmdAllNeighborhood.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAllNeighborhood.Location = New System.Drawing.Point(79, 187)
        Me.cmdAllNeighborhood.Name = "cmdAllNeighborhood"
        Me.cmdAllNeighborhood.Size = New System.Drawing.Size(88, 25)
        Me.cmdAllNeighborhood.TabIndex = 17
        Me.cmdAllNeighborhood.Text = "Check All"
        '
        'cmdNonNeighborhood
        '
        Me.cmdNonNeighborhood.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNonNeighborhood.Location = New System.Drawing.Point(173, 187)
        Me.cmdNonNeighborhood.Name = "cmdNonNeighborhood"
        Me.cmdNonNeighborhood.Size = New System.Drawing.Size(88, 25)
        Me.cmdNonNeighborhood.TabIndex = 16
        Me.cmdNonNeighborhood.Text = "Uncheck All"
        '
        'cmdPrevious
        '
        Me.cmdPrevious.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrevious.Location = New System.Drawing.Point(86, 304)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.TabIndex = 1
        Me.cmdPrevious.Text = "<-- Previous"
        '
        'cmdNext
        '
        Me.cmdNext.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNext.Location = New System.Drawing.Point(182, 304)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.TabIndex = 2
        Me.cmdNext.Text = "Next -->"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(6, 16)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(304, 24)
        Me.SrLabel1.TabIndex = 4
        Me.SrLabel1.Text = "Please select from the criteria below:"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmProfileWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(354, 336)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdPrevious)
        Me.Controls.Add(Me.uiTabProfileControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProfileWizard"
        Me.Text = "Form1"
        CType(Me.uiTabProfileControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiTabProfileControl.ResumeLayout(False)
        Me.uiProfileTypeTab.ResumeLayout(False)
        Me.SrPanel2.ResumeLayout(False)
        Me.frameTransactionType.ResumeLayout(False)
        Me.uiCriteria1Tab.ResumeLayout(False)
        CType(Me.grdTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiCriteria2Tab.ResumeLayout(False)
        Me.uiCriteria3Tab.ResumeLayout(False)
        CType(Me.grdPropTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiCriteria4Tab.ResumeLayout(False)
        CType(Me.grdHouseTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiCriteria5Tab.ResumeLayout(False)
        CType(Me.grdNeighborhood, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdPrevious As SRCustomControls.SRButton
    Friend WithEvents cmdNext As SRCustomControls.SRButton
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents SrPanel2 As SRCustomControls.SRPanel
    Friend WithEvents lblProfileFormat As SRCustomControls.SRLabel
    Friend WithEvents frameTransactionType As SRCustomControls.SRPanel
    Friend WithEvents lblTransactionTypes As SRCustomControls.SRLabel
    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents uiProfileTypeTab As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents uiCriteria1Tab As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents uiCriteria2Tab As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents uiCriteria3Tab As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents uiCriteria4Tab As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents uiCriteria5Tab As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents lblCriteria As SRCustomControls.SRLabel
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel7 As SRCustomControls.SRLabel
    Friend WithEvents txtSquareFeet As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtBath As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtBed As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtPrice As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabel9 As SRCustomControls.SRLabel
    Friend WithEvents uiTabProfileControl As Janus.Windows.UI.Tab.UITab
    Friend WithEvents grdTypes As Janus.Windows.GridEX.GridEX
    Friend WithEvents grdPropTypes As Janus.Windows.GridEX.GridEX
    Friend WithEvents grdNeighborhood As Janus.Windows.GridEX.GridEX
    Friend WithEvents grdHouseTypes As Janus.Windows.GridEX.GridEX
    Friend WithEvents optCommercial As SRCustomControls.SRRadioButton
    Friend WithEvents optResidential As SRCustomControls.SRRadioButton
    Friend WithEvents chkInactive As SRCustomControls.SRCheckBox
    Friend WithEvents chkActive As SRCustomControls.SRCheckBox
    Friend WithEvents cmdNoneTypes As SRCustomControls.SRButton
    Friend WithEvents cmdAllTypes As SRCustomControls.SRButton
    Friend WithEvents cmdNonePropTypes As SRCustomControls.SRButton
    Friend WithEvents cmdAllPropTypes As SRCustomControls.SRButton
    Friend WithEvents cmdNoneHomeTypes As SRCustomControls.SRButton
    Friend WithEvents cmdAllHomeTypes As SRCustomControls.SRButton
    Friend WithEvents cmdAllNeighborhood As SRCustomControls.SRButton
    Friend WithEvents cmdNonNeighborhood As SRCustomControls.SRButton
#End Region
End Class
