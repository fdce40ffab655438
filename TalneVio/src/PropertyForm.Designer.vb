<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PropertyForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Me.lblFileAsName = New SRCustomControls.SRLabel
        Me.txtFileAsName = New SRCustomControls.SRTextBox
        Me.lblMainContact = New SRCustomControls.SRLabel
        Me.cmbMainContact = New SRCustomControls.SRUIComboBox
        Me.lblStreetNumber = New SRCustomControls.SRLabel
        Me.txtStreetNumber = New SRCustomControls.SRTextBox
        Me.txtStreetName = New SRCustomControls.SRTextBox
        Me.lblCity = New SRCustomControls.SRLabel
        Me.txtCity = New SRCustomControls.SRTextBox
        Me.txtState = New SRCustomControls.SRTextBox
        Me.txtZip = New SRCustomControls.SRTextBox
        Me.lblNumSqFt = New SRCustomControls.SRLabel
        Me.txtNumSqFt = New SRCustomControls.SRTextBoxNumber
        Me.lblNumUnits = New SRCustomControls.SRLabel
        Me.txtNumUnits = New SRCustomControls.SRTextBoxNumber
        Me.lblRentRoll = New SRCustomControls.SRLabel
        Me.gexRentRoll = New Janus.Windows.GridEX.GridEX
        Me.cmdRentRoll = New SRCustomControls.SRButton
        Me.lblTotalRentRoll = New SRCustomControls.SRLabel
        Me.txtTotalRentRoll = New SRCustomControls.SRTextBoxCurrency
        Me.lblAdditionalRentalIncome = New SRCustomControls.SRLabel
        Me.txtAdditionalRentalIncome = New SRCustomControls.SRTextBoxCurrency
        Me.lblTotalRentalIncome = New SRCustomControls.SRLabel
        Me.txtTotalRentalIncome = New SRCustomControls.SRTextBoxCurrency
        Me.lblExpenses = New SRCustomControls.SRLabel
        Me.gexExpenses = New Janus.Windows.GridEX.GridEX
        Me.cmdExpenses = New SRCustomControls.SRButton
        Me.lblTotalExpenses = New SRCustomControls.SRLabel
        Me.txtTotalCurrentMinus2Expenses = New SRCustomControls.SRTextBoxCurrency
        Me.txtTotalCurrentMinus1Expenses = New SRCustomControls.SRTextBoxCurrency
        Me.txtTotalCurrentExpenses = New SRCustomControls.SRTextBoxCurrency
        Me.cmdAddIncome = New SRCustomControls.SRButton
        Me.txtOtherIncome = New SRCustomControls.SRTextBoxCurrency
        Me.cmdClosingCosts = New SRCustomControls.SRButton
        Me.txtROIClosingCostDollars = New SRCustomControls.SRTextBoxCurrency
        Me.cmdReplacementReserves = New SRCustomControls.SRButton
        Me.txtReplacementReserve = New SRCustomControls.SRTextBoxCurrency
        Me.chkPropertyFinancialMarkToSave = New SRCustomControls.SRCheckBox
        Me.lblDeals = New SRCustomControls.SRLabel
        Me.gexDeals = New Janus.Windows.GridEX.GridEX
        Me.lblDealName = New SRCustomControls.SRLabel
        Me.txtDealName = New SRCustomControls.SRTextBox
        Me.lblDealStatus = New SRCustomControls.SRLabel
        Me.cmbDealStatus = New SRCustomControls.SRUIComboBox
        Me.lblDealPrice = New SRCustomControls.SRLabel
        Me.txtDealPrice = New SRCustomControls.SRTextBoxCurrency
        Me.lblDealMainContact = New SRCustomControls.SRLabel
        Me.cmbDealMainContact = New SRCustomControls.SRUIComboBox
        Me.cmbDealType = New SRCustomControls.SRUIComboBox
        Me.cmdNewDeal = New SRCustomControls.SRButton
        Me.cmdOpenDeal = New SRCustomControls.SRButton
        Me.cmdProcessingSchedule = New SRCustomControls.SRButton
        Me.cmdActionPlan = New SRCustomControls.SRButton
        Me.cmdStatusHistory = New SRCustomControls.SRButton
        Me.chkDealMarkToSave = New SRCustomControls.SRCheckBox
        Me.cmdPrint = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.cmdClose = New SRCustomControls.SRButton
        Me.fvCustomAttributes = New TalneVio.FieldValueContainerControl
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.gexRentRoll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexExpenses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexDeals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.Color.White
        Me.BackPanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.BackPanel.Controls.Add(Me.lblFileAsName)
        Me.BackPanel.Controls.Add(Me.txtFileAsName)
        Me.BackPanel.Controls.Add(Me.lblMainContact)
        Me.BackPanel.Controls.Add(Me.cmbMainContact)
        Me.BackPanel.Controls.Add(Me.lblStreetNumber)
        Me.BackPanel.Controls.Add(Me.txtStreetNumber)
        Me.BackPanel.Controls.Add(Me.txtStreetName)
        Me.BackPanel.Controls.Add(Me.lblCity)
        Me.BackPanel.Controls.Add(Me.txtCity)
        Me.BackPanel.Controls.Add(Me.txtState)
        Me.BackPanel.Controls.Add(Me.txtZip)
        Me.BackPanel.Controls.Add(Me.lblNumSqFt)
        Me.BackPanel.Controls.Add(Me.txtNumSqFt)
        Me.BackPanel.Controls.Add(Me.lblNumUnits)
        Me.BackPanel.Controls.Add(Me.txtNumUnits)
        Me.BackPanel.Controls.Add(Me.lblRentRoll)
        Me.BackPanel.Controls.Add(Me.gexRentRoll)
        Me.BackPanel.Controls.Add(Me.cmdRentRoll)
        Me.BackPanel.Controls.Add(Me.lblTotalRentRoll)
        Me.BackPanel.Controls.Add(Me.txtTotalRentRoll)
        Me.BackPanel.Controls.Add(Me.lblAdditionalRentalIncome)
        Me.BackPanel.Controls.Add(Me.txtAdditionalRentalIncome)
        Me.BackPanel.Controls.Add(Me.lblTotalRentalIncome)
        Me.BackPanel.Controls.Add(Me.txtTotalRentalIncome)
        Me.BackPanel.Controls.Add(Me.lblExpenses)
        Me.BackPanel.Controls.Add(Me.gexExpenses)
        Me.BackPanel.Controls.Add(Me.cmdExpenses)
        Me.BackPanel.Controls.Add(Me.lblTotalExpenses)
        Me.BackPanel.Controls.Add(Me.txtTotalCurrentMinus2Expenses)
        Me.BackPanel.Controls.Add(Me.txtTotalCurrentMinus1Expenses)
        Me.BackPanel.Controls.Add(Me.txtTotalCurrentExpenses)
        Me.BackPanel.Controls.Add(Me.cmdAddIncome)
        Me.BackPanel.Controls.Add(Me.txtOtherIncome)
        Me.BackPanel.Controls.Add(Me.cmdClosingCosts)
        Me.BackPanel.Controls.Add(Me.txtROIClosingCostDollars)
        Me.BackPanel.Controls.Add(Me.cmdReplacementReserves)
        Me.BackPanel.Controls.Add(Me.txtReplacementReserve)
        Me.BackPanel.Controls.Add(Me.chkPropertyFinancialMarkToSave)
        Me.BackPanel.Controls.Add(Me.lblDeals)
        Me.BackPanel.Controls.Add(Me.gexDeals)
        Me.BackPanel.Controls.Add(Me.lblDealName)
        Me.BackPanel.Controls.Add(Me.txtDealName)
        Me.BackPanel.Controls.Add(Me.lblDealStatus)
        Me.BackPanel.Controls.Add(Me.cmbDealStatus)
        Me.BackPanel.Controls.Add(Me.lblDealPrice)
        Me.BackPanel.Controls.Add(Me.txtDealPrice)
        Me.BackPanel.Controls.Add(Me.lblDealMainContact)
        Me.BackPanel.Controls.Add(Me.cmbDealMainContact)
        Me.BackPanel.Controls.Add(Me.cmbDealType)
        Me.BackPanel.Controls.Add(Me.cmdNewDeal)
        Me.BackPanel.Controls.Add(Me.cmdOpenDeal)
        Me.BackPanel.Controls.Add(Me.cmdProcessingSchedule)
        Me.BackPanel.Controls.Add(Me.cmdActionPlan)
        Me.BackPanel.Controls.Add(Me.cmdStatusHistory)
        Me.BackPanel.Controls.Add(Me.chkDealMarkToSave)
        Me.BackPanel.Controls.Add(Me.cmdPrint)
        Me.BackPanel.Controls.Add(Me.cmdSave)
        Me.BackPanel.Controls.Add(Me.cmdClose)
        Me.BackPanel.Controls.Add(Me.fvCustomAttributes)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(744, 820)
        Me.BackPanel.TabIndex = 0
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblFileAsName
        '
        Me.lblFileAsName.Location = New System.Drawing.Point(12, 12)
        Me.lblFileAsName.Name = "lblFileAsName"
        Me.lblFileAsName.Size = New System.Drawing.Size(90, 20)
        Me.lblFileAsName.TabIndex = 1
        Me.lblFileAsName.Text = "File As"
        '
        'txtFileAsName
        '
        Me.txtFileAsName.Location = New System.Drawing.Point(104, 12)
        Me.txtFileAsName.Name = "txtFileAsName"
        Me.txtFileAsName.Size = New System.Drawing.Size(260, 20)
        Me.txtFileAsName.TabIndex = 2
        '
        'lblMainContact
        '
        Me.lblMainContact.Location = New System.Drawing.Point(380, 12)
        Me.lblMainContact.Name = "lblMainContact"
        Me.lblMainContact.Size = New System.Drawing.Size(90, 20)
        Me.lblMainContact.TabIndex = 3
        Me.lblMainContact.Text = "Main Contact"
        '
        'cmbMainContact
        '
        Me.cmbMainContact.Location = New System.Drawing.Point(472, 12)
        Me.cmbMainContact.Name = "cmbMainContact"
        Me.cmbMainContact.Size = New System.Drawing.Size(260, 20)
        Me.cmbMainContact.TabIndex = 4
        '
        'lblStreetNumber
        '
        Me.lblStreetNumber.Location = New System.Drawing.Point(12, 36)
        Me.lblStreetNumber.Name = "lblStreetNumber"
        Me.lblStreetNumber.Size = New System.Drawing.Size(90, 20)
        Me.lblStreetNumber.TabIndex = 5
        Me.lblStreetNumber.Text = "Street No / Name"
        '
        'txtStreetNumber
        '
        Me.txtStreetNumber.Location = New System.Drawing.Point(104, 36)
        Me.txtStreetNumber.Name = "txtStreetNumber"
        Me.txtStreetNumber.Size = New System.Drawing.Size(60, 20)
        Me.txtStreetNumber.TabIndex = 6
        '
        'txtStreetName
        '
        Me.txtStreetName.Location = New System.Drawing.Point(168, 36)
        Me.txtStreetName.Name = "txtStreetName"
        Me.txtStreetName.Size = New System.Drawing.Size(196, 20)
        Me.txtStreetName.TabIndex = 7
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(380, 36)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(90, 20)
        Me.lblCity.TabIndex = 8
        Me.lblCity.Text = "City / State / Zip"
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(472, 36)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(140, 20)
        Me.txtCity.TabIndex = 9
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(616, 36)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(40, 20)
        Me.txtState.TabIndex = 10
        '
        'txtZip
        '
        Me.txtZip.Location = New System.Drawing.Point(660, 36)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(72, 20)
        Me.txtZip.TabIndex = 11
        '
        'lblNumSqFt
        '
        Me.lblNumSqFt.Location = New System.Drawing.Point(12, 60)
        Me.lblNumSqFt.Name = "lblNumSqFt"
        Me.lblNumSqFt.Size = New System.Drawing.Size(90, 20)
        Me.lblNumSqFt.TabIndex = 12
        Me.lblNumSqFt.Text = "# Sq Ft"
        '
        'txtNumSqFt
        '
        Me.txtNumSqFt.Location = New System.Drawing.Point(104, 60)
        Me.txtNumSqFt.Name = "txtNumSqFt"
        Me.txtNumSqFt.Size = New System.Drawing.Size(100, 20)
        Me.txtNumSqFt.TabIndex = 13
        '
        'lblNumUnits
        '
        Me.lblNumUnits.Location = New System.Drawing.Point(380, 60)
        Me.lblNumUnits.Name = "lblNumUnits"
        Me.lblNumUnits.Size = New System.Drawing.Size(90, 20)
        Me.lblNumUnits.TabIndex = 14
        Me.lblNumUnits.Text = "# Units"
        '
        'txtNumUnits
        '
        Me.txtNumUnits.Location = New System.Drawing.Point(472, 60)
        Me.txtNumUnits.Name = "txtNumUnits"
        Me.txtNumUnits.Size = New System.Drawing.Size(100, 20)
        Me.txtNumUnits.TabIndex = 15
        '
        'lblRentRoll
        '
        Me.lblRentRoll.Location = New System.Drawing.Point(12, 92)
        Me.lblRentRoll.Name = "lblRentRoll"
        Me.lblRentRoll.Size = New System.Drawing.Size(200, 20)
        Me.lblRentRoll.TabIndex = 16
        Me.lblRentRoll.Text = "Rent Roll"
        '
        'gexRentRoll
        '
        Me.gexRentRoll.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.gexRentRoll.GroupByBoxVisible = False
        Me.gexRentRoll.Location = New System.Drawing.Point(12, 114)
        Me.gexRentRoll.Name = "gexRentRoll"
        Me.gexRentRoll.Size = New System.Drawing.Size(720, 150)
        Me.gexRentRoll.TabIndex = 17
        '
        'cmdRentRoll
        '
        Me.cmdRentRoll.BackColor = System.Drawing.Color.White
        Me.cmdRentRoll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRentRoll.Location = New System.Drawing.Point(12, 270)
        Me.cmdRentRoll.Name = "cmdRentRoll"
        Me.cmdRentRoll.Size = New System.Drawing.Size(100, 24)
        Me.cmdRentRoll.TabIndex = 18
        Me.cmdRentRoll.Text = "Rent Roll..."
        '
        'lblTotalRentRoll
        '
        Me.lblTotalRentRoll.Location = New System.Drawing.Point(120, 272)
        Me.lblTotalRentRoll.Name = "lblTotalRentRoll"
        Me.lblTotalRentRoll.Size = New System.Drawing.Size(90, 20)
        Me.lblTotalRentRoll.TabIndex = 19
        Me.lblTotalRentRoll.Text = "Total Rent Roll"
        '
        'txtTotalRentRoll
        '
        Me.txtTotalRentRoll.Location = New System.Drawing.Point(212, 272)
        Me.txtTotalRentRoll.Name = "txtTotalRentRoll"
        Me.txtTotalRentRoll.ReadOnly = True
        Me.txtTotalRentRoll.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalRentRoll.TabIndex = 20
        '
        'lblAdditionalRentalIncome
        '
        Me.lblAdditionalRentalIncome.Location = New System.Drawing.Point(320, 272)
        Me.lblAdditionalRentalIncome.Name = "lblAdditionalRentalIncome"
        Me.lblAdditionalRentalIncome.Size = New System.Drawing.Size(90, 20)
        Me.lblAdditionalRentalIncome.TabIndex = 21
        Me.lblAdditionalRentalIncome.Text = "Additional Rent"
        '
        'txtAdditionalRentalIncome
        '
        Me.txtAdditionalRentalIncome.Location = New System.Drawing.Point(412, 272)
        Me.txtAdditionalRentalIncome.Name = "txtAdditionalRentalIncome"
        Me.txtAdditionalRentalIncome.Size = New System.Drawing.Size(100, 20)
        Me.txtAdditionalRentalIncome.TabIndex = 22
        '
        'lblTotalRentalIncome
        '
        Me.lblTotalRentalIncome.Location = New System.Drawing.Point(520, 272)
        Me.lblTotalRentalIncome.Name = "lblTotalRentalIncome"
        Me.lblTotalRentalIncome.Size = New System.Drawing.Size(110, 20)
        Me.lblTotalRentalIncome.TabIndex = 23
        Me.lblTotalRentalIncome.Text = "Total Rental Income"
        '
        'txtTotalRentalIncome
        '
        Me.txtTotalRentalIncome.Location = New System.Drawing.Point(632, 272)
        Me.txtTotalRentalIncome.Name = "txtTotalRentalIncome"
        Me.txtTotalRentalIncome.ReadOnly = True
        Me.txtTotalRentalIncome.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalRentalIncome.TabIndex = 24
        '
        'lblExpenses
        '
        Me.lblExpenses.Location = New System.Drawing.Point(12, 304)
        Me.lblExpenses.Name = "lblExpenses"
        Me.lblExpenses.Size = New System.Drawing.Size(200, 20)
        Me.lblExpenses.TabIndex = 25
        Me.lblExpenses.Text = "Expenses"
        '
        'gexExpenses
        '
        Me.gexExpenses.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.gexExpenses.GroupByBoxVisible = False
        Me.gexExpenses.Location = New System.Drawing.Point(12, 326)
        Me.gexExpenses.Name = "gexExpenses"
        Me.gexExpenses.Size = New System.Drawing.Size(720, 150)
        Me.gexExpenses.TabIndex = 26
        '
        'cmdExpenses
        '
        Me.cmdExpenses.BackColor = System.Drawing.Color.White
        Me.cmdExpenses.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExpenses.Location = New System.Drawing.Point(12, 482)
        Me.cmdExpenses.Name = "cmdExpenses"
        Me.cmdExpenses.Size = New System.Drawing.Size(100, 24)
        Me.cmdExpenses.TabIndex = 27
        Me.cmdExpenses.Text = "Expenses..."
        '
        'lblTotalExpenses
        '
        Me.lblTotalExpenses.Location = New System.Drawing.Point(320, 484)
        Me.lblTotalExpenses.Name = "lblTotalExpenses"
        Me.lblTotalExpenses.Size = New System.Drawing.Size(90, 20)
        Me.lblTotalExpenses.TabIndex = 28
        Me.lblTotalExpenses.Text = "Total Expenses"
        '
        'txtTotalCurrentMinus2Expenses
        '
        Me.txtTotalCurrentMinus2Expenses.Location = New System.Drawing.Point(412, 484)
        Me.txtTotalCurrentMinus2Expenses.Name = "txtTotalCurrentMinus2Expenses"
        Me.txtTotalCurrentMinus2Expenses.ReadOnly = True
        Me.txtTotalCurrentMinus2Expenses.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCurrentMinus2Expenses.TabIndex = 29
        '
        'txtTotalCurrentMinus1Expenses
        '
        Me.txtTotalCurrentMinus1Expenses.Location = New System.Drawing.Point(522, 484)
        Me.txtTotalCurrentMinus1Expenses.Name = "txtTotalCurrentMinus1Expenses"
        Me.txtTotalCurrentMinus1Expenses.ReadOnly = True
        Me.txtTotalCurrentMinus1Expenses.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCurrentMinus1Expenses.TabIndex = 30
        '
        'txtTotalCurrentExpenses
        '
        Me.txtTotalCurrentExpenses.Location = New System.Drawing.Point(632, 484)
        Me.txtTotalCurrentExpenses.Name = "txtTotalCurrentExpenses"
        Me.txtTotalCurrentExpenses.ReadOnly = True
        Me.txtTotalCurrentExpenses.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCurrentExpenses.TabIndex = 31
        '
        'cmdAddIncome
        '
        Me.cmdAddIncome.BackColor = System.Drawing.Color.White
        Me.cmdAddIncome.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddIncome.Location = New System.Drawing.Point(12, 516)
        Me.cmdAddIncome.Name = "cmdAddIncome"
        Me.cmdAddIncome.Size = New System.Drawing.Size(100, 24)
        Me.cmdAddIncome.TabIndex = 32
        Me.cmdAddIncome.Text = "Other Income..."
        '
        'txtOtherIncome
        '
        Me.txtOtherIncome.Location = New System.Drawing.Point(120, 518)
        Me.txtOtherIncome.Name = "txtOtherIncome"
        Me.txtOtherIncome.ReadOnly = True
        Me.txtOtherIncome.Size = New System.Drawing.Size(100, 20)
        Me.txtOtherIncome.TabIndex = 33
        '
        'cmdClosingCosts
        '
        Me.cmdClosingCosts.BackColor = System.Drawing.Color.White
        Me.cmdClosingCosts.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClosingCosts.Location = New System.Drawing.Point(248, 516)
        Me.cmdClosingCosts.Name = "cmdClosingCosts"
        Me.cmdClosingCosts.Size = New System.Drawing.Size(100, 24)
        Me.cmdClosingCosts.TabIndex = 34
        Me.cmdClosingCosts.Text = "Closing Costs..."
        '
        'txtROIClosingCostDollars
        '
        Me.txtROIClosingCostDollars.Location = New System.Drawing.Point(356, 518)
        Me.txtROIClosingCostDollars.Name = "txtROIClosingCostDollars"
        Me.txtROIClosingCostDollars.ReadOnly = True
        Me.txtROIClosingCostDollars.Size = New System.Drawing.Size(100, 20)
        Me.txtROIClosingCostDollars.TabIndex = 35
        '
        'cmdReplacementReserves
        '
        Me.cmdReplacementReserves.BackColor = System.Drawing.Color.White
        Me.cmdReplacementReserves.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdReplacementReserves.Location = New System.Drawing.Point(484, 516)
        Me.cmdReplacementReserves.Name = "cmdReplacementReserves"
        Me.cmdReplacementReserves.Size = New System.Drawing.Size(100, 24)
        Me.cmdReplacementReserves.TabIndex = 36
        Me.cmdReplacementReserves.Text = "Reserves..."
        '
        'txtReplacementReserve
        '
        Me.txtReplacementReserve.Location = New System.Drawing.Point(592, 518)
        Me.txtReplacementReserve.Name = "txtReplacementReserve"
        Me.txtReplacementReserve.ReadOnly = True
        Me.txtReplacementReserve.Size = New System.Drawing.Size(100, 20)
        Me.txtReplacementReserve.TabIndex = 37
        '
        'chkPropertyFinancialMarkToSave
        '
        Me.chkPropertyFinancialMarkToSave.Location = New System.Drawing.Point(12, 556)
        Me.chkPropertyFinancialMarkToSave.Name = "chkPropertyFinancialMarkToSave"
        Me.chkPropertyFinancialMarkToSave.Size = New System.Drawing.Size(16, 16)
        Me.chkPropertyFinancialMarkToSave.TabIndex = 38
        Me.chkPropertyFinancialMarkToSave.Visible = False
        '
        'lblDeals
        '
        Me.lblDeals.Location = New System.Drawing.Point(12, 552)
        Me.lblDeals.Name = "lblDeals"
        Me.lblDeals.Size = New System.Drawing.Size(200, 20)
        Me.lblDeals.TabIndex = 41
        Me.lblDeals.Text = "Transactions"
        '
        'gexDeals
        '
        Me.gexDeals.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.gexDeals.GroupByBoxVisible = False
        Me.gexDeals.Location = New System.Drawing.Point(12, 574)
        Me.gexDeals.Name = "gexDeals"
        Me.gexDeals.Size = New System.Drawing.Size(720, 120)
        Me.gexDeals.TabIndex = 42
        '
        'lblDealName
        '
        Me.lblDealName.Location = New System.Drawing.Point(12, 700)
        Me.lblDealName.Name = "lblDealName"
        Me.lblDealName.Size = New System.Drawing.Size(90, 20)
        Me.lblDealName.TabIndex = 43
        Me.lblDealName.Text = "Deal Name"
        '
        'txtDealName
        '
        Me.txtDealName.Location = New System.Drawing.Point(104, 700)
        Me.txtDealName.Name = "txtDealName"
        Me.txtDealName.Size = New System.Drawing.Size(260, 20)
        Me.txtDealName.TabIndex = 44
        '
        'lblDealStatus
        '
        Me.lblDealStatus.Location = New System.Drawing.Point(380, 700)
        Me.lblDealStatus.Name = "lblDealStatus"
        Me.lblDealStatus.Size = New System.Drawing.Size(90, 20)
        Me.lblDealStatus.TabIndex = 45
        Me.lblDealStatus.Text = "Status"
        '
        'cmbDealStatus
        '
        Me.cmbDealStatus.Location = New System.Drawing.Point(472, 700)
        Me.cmbDealStatus.Name = "cmbDealStatus"
        Me.cmbDealStatus.Size = New System.Drawing.Size(260, 20)
        Me.cmbDealStatus.TabIndex = 46
        '
        'lblDealPrice
        '
        Me.lblDealPrice.Location = New System.Drawing.Point(12, 724)
        Me.lblDealPrice.Name = "lblDealPrice"
        Me.lblDealPrice.Size = New System.Drawing.Size(90, 20)
        Me.lblDealPrice.TabIndex = 47
        Me.lblDealPrice.Text = "Price"
        '
        'txtDealPrice
        '
        Me.txtDealPrice.Location = New System.Drawing.Point(104, 724)
        Me.txtDealPrice.Name = "txtDealPrice"
        Me.txtDealPrice.Size = New System.Drawing.Size(120, 20)
        Me.txtDealPrice.TabIndex = 48
        '
        'lblDealMainContact
        '
        Me.lblDealMainContact.Location = New System.Drawing.Point(380, 724)
        Me.lblDealMainContact.Name = "lblDealMainContact"
        Me.lblDealMainContact.Size = New System.Drawing.Size(90, 20)
        Me.lblDealMainContact.TabIndex = 49
        Me.lblDealMainContact.Text = "Main Contact"
        '
        'cmbDealMainContact
        '
        Me.cmbDealMainContact.Location = New System.Drawing.Point(472, 724)
        Me.cmbDealMainContact.Name = "cmbDealMainContact"
        Me.cmbDealMainContact.Size = New System.Drawing.Size(260, 20)
        Me.cmbDealMainContact.TabIndex = 50
        '
        'cmbDealType
        '
        Me.cmbDealType.Location = New System.Drawing.Point(12, 754)
        Me.cmbDealType.Name = "cmbDealType"
        Me.cmbDealType.Size = New System.Drawing.Size(100, 20)
        Me.cmbDealType.TabIndex = 51
        '
        'cmdNewDeal
        '
        Me.cmdNewDeal.BackColor = System.Drawing.Color.White
        Me.cmdNewDeal.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNewDeal.Location = New System.Drawing.Point(116, 752)
        Me.cmdNewDeal.Name = "cmdNewDeal"
        Me.cmdNewDeal.Size = New System.Drawing.Size(80, 24)
        Me.cmdNewDeal.TabIndex = 52
        Me.cmdNewDeal.Text = "New Deal"
        '
        'cmdOpenDeal
        '
        Me.cmdOpenDeal.BackColor = System.Drawing.Color.White
        Me.cmdOpenDeal.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOpenDeal.Location = New System.Drawing.Point(204, 752)
        Me.cmdOpenDeal.Name = "cmdOpenDeal"
        Me.cmdOpenDeal.Size = New System.Drawing.Size(90, 24)
        Me.cmdOpenDeal.TabIndex = 53
        Me.cmdOpenDeal.Text = "Open Deal..."
        '
        'cmdProcessingSchedule
        '
        Me.cmdProcessingSchedule.BackColor = System.Drawing.Color.White
        Me.cmdProcessingSchedule.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdProcessingSchedule.Location = New System.Drawing.Point(302, 752)
        Me.cmdProcessingSchedule.Name = "cmdProcessingSchedule"
        Me.cmdProcessingSchedule.Size = New System.Drawing.Size(140, 24)
        Me.cmdProcessingSchedule.TabIndex = 54
        Me.cmdProcessingSchedule.Text = "Processing Schedule..."
        '
        'cmdActionPlan
        '
        Me.cmdActionPlan.BackColor = System.Drawing.Color.White
        Me.cmdActionPlan.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdActionPlan.Location = New System.Drawing.Point(450, 752)
        Me.cmdActionPlan.Name = "cmdActionPlan"
        Me.cmdActionPlan.Size = New System.Drawing.Size(100, 24)
        Me.cmdActionPlan.TabIndex = 55
        Me.cmdActionPlan.Text = "Action Plan..."
        '
        'cmdStatusHistory
        '
        Me.cmdStatusHistory.BackColor = System.Drawing.Color.White
        Me.cmdStatusHistory.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdStatusHistory.Location = New System.Drawing.Point(558, 752)
        Me.cmdStatusHistory.Name = "cmdStatusHistory"
        Me.cmdStatusHistory.Size = New System.Drawing.Size(120, 24)
        Me.cmdStatusHistory.TabIndex = 56
        Me.cmdStatusHistory.Text = "Status History..."
        '
        'chkDealMarkToSave
        '
        Me.chkDealMarkToSave.Location = New System.Drawing.Point(690, 756)
        Me.chkDealMarkToSave.Name = "chkDealMarkToSave"
        Me.chkDealMarkToSave.Size = New System.Drawing.Size(16, 16)
        Me.chkDealMarkToSave.TabIndex = 57
        Me.chkDealMarkToSave.Visible = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrint.Location = New System.Drawing.Point(12, 784)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 24)
        Me.cmdPrint.TabIndex = 58
        Me.cmdPrint.Text = "Print..."
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(560, 784)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 24)
        Me.cmdSave.TabIndex = 59
        Me.cmdSave.Text = "Save"
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.White
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(652, 784)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 24)
        Me.cmdClose.TabIndex = 60
        Me.cmdClose.Text = "Close"
        '
        'fvCustomAttributes
        '
        Me.fvCustomAttributes.Location = New System.Drawing.Point(744, 12)
        Me.fvCustomAttributes.Name = "fvCustomAttributes"
        Me.fvCustomAttributes.Size = New System.Drawing.Size(252, 796)
        '
        'PropertyForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1000, 820)
        Me.Controls.Add(Me.BackPanel)
        Me.Name = "PropertyForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Property"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.gexRentRoll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexExpenses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexDeals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblFileAsName As SRCustomControls.SRLabel
    Friend WithEvents txtFileAsName As SRCustomControls.SRTextBox
    Friend WithEvents lblMainContact As SRCustomControls.SRLabel
    Friend WithEvents cmbMainContact As SRCustomControls.SRUIComboBox
    Friend WithEvents lblStreetNumber As SRCustomControls.SRLabel
    Friend WithEvents txtStreetNumber As SRCustomControls.SRTextBox
    Friend WithEvents txtStreetName As SRCustomControls.SRTextBox
    Friend WithEvents lblCity As SRCustomControls.SRLabel
    Friend WithEvents txtCity As SRCustomControls.SRTextBox
    Friend WithEvents txtState As SRCustomControls.SRTextBox
    Friend WithEvents txtZip As SRCustomControls.SRTextBox
    Friend WithEvents lblNumSqFt As SRCustomControls.SRLabel
    Friend WithEvents txtNumSqFt As SRCustomControls.SRTextBoxNumber
    Friend WithEvents lblNumUnits As SRCustomControls.SRLabel
    Friend WithEvents txtNumUnits As SRCustomControls.SRTextBoxNumber
    Friend WithEvents lblRentRoll As SRCustomControls.SRLabel
    Friend WithEvents gexRentRoll As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdRentRoll As SRCustomControls.SRButton
    Friend WithEvents lblTotalRentRoll As SRCustomControls.SRLabel
    Friend WithEvents txtTotalRentRoll As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblAdditionalRentalIncome As SRCustomControls.SRLabel
    Friend WithEvents txtAdditionalRentalIncome As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblTotalRentalIncome As SRCustomControls.SRLabel
    Friend WithEvents txtTotalRentalIncome As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblExpenses As SRCustomControls.SRLabel
    Friend WithEvents gexExpenses As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdExpenses As SRCustomControls.SRButton
    Friend WithEvents lblTotalExpenses As SRCustomControls.SRLabel
    Friend WithEvents txtTotalCurrentMinus2Expenses As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtTotalCurrentMinus1Expenses As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtTotalCurrentExpenses As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents cmdAddIncome As SRCustomControls.SRButton
    Friend WithEvents txtOtherIncome As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents cmdClosingCosts As SRCustomControls.SRButton
    Friend WithEvents txtROIClosingCostDollars As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents cmdReplacementReserves As SRCustomControls.SRButton
    Friend WithEvents txtReplacementReserve As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents chkPropertyFinancialMarkToSave As SRCustomControls.SRCheckBox
    Friend WithEvents lblDeals As SRCustomControls.SRLabel
    Friend WithEvents gexDeals As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblDealName As SRCustomControls.SRLabel
    Friend WithEvents txtDealName As SRCustomControls.SRTextBox
    Friend WithEvents lblDealStatus As SRCustomControls.SRLabel
    Friend WithEvents cmbDealStatus As SRCustomControls.SRUIComboBox
    Friend WithEvents lblDealPrice As SRCustomControls.SRLabel
    Friend WithEvents txtDealPrice As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblDealMainContact As SRCustomControls.SRLabel
    Friend WithEvents cmbDealMainContact As SRCustomControls.SRUIComboBox
    Friend WithEvents cmbDealType As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdNewDeal As SRCustomControls.SRButton
    Friend WithEvents cmdOpenDeal As SRCustomControls.SRButton
    Friend WithEvents cmdProcessingSchedule As SRCustomControls.SRButton
    Friend WithEvents cmdActionPlan As SRCustomControls.SRButton
    Friend WithEvents cmdStatusHistory As SRCustomControls.SRButton
    Friend WithEvents chkDealMarkToSave As SRCustomControls.SRCheckBox
    Friend WithEvents cmdPrint As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents fvCustomAttributes As FieldValueContainerControl
End Class
