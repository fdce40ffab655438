Partial Public Class PropertyDealSearchForm
    Inherits SRCustomControls.SRForm

#Region " Windows Form Designer generated code "


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdCreateDocs = New SRCustomControls.SRButton
        Me.cmdPrintLabels = New SRCustomControls.SRButton
        Me.cmdViewContact = New SRCustomControls.SRButton
        Me.cmdViewProperty = New SRCustomControls.SRButton
        Me.cmdSearchForContacts = New SRCustomControls.SRButton
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.lblCustom1 = New System.Windows.Forms.Label
        Me.cmdCustom1 = New SRCustomControls.SRButton
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtPropertyDateEnteredTo = New SRCustomControls.SRTextBoxDate
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtPropertyDateEnteredFrom = New SRCustomControls.SRTextBoxDate
        Me.gbGeneralTransInfo = New Janus.Windows.EditControls.UIGroupBox
        Me.lblCustom2 = New System.Windows.Forms.Label
        Me.cmdCustom2 = New SRCustomControls.SRButton
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtDealDateEnteredTo = New SRCustomControls.SRTextBoxDate
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtDealDateEnteredFrom = New SRCustomControls.SRTextBoxDate
        Me.txtStatus = New SRCustomControls.SRTextBox
        Me.cmdStatus = New SRCustomControls.SRButton
        Me.txtFileNum = New SRCustomControls.SRTextBox
        Me.SrLabel14 = New SRCustomControls.SRLabel
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtSqFtTo = New SRCustomControls.SRTextBoxNumber
        Me.txtSqFtFrom = New SRCustomControls.SRTextBoxNumber
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmdPropertyClassification = New SRCustomControls.SRButton
        Me.txtPropertyClassification = New SRCustomControls.SRTextBox
        Me.cmdCity = New SRCustomControls.SRButton
        Me.cmdState = New SRCustomControls.SRButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbOwner = New SRCustomControls.SRUIComboBox
        Me.cmbMainContact = New SRCustomControls.SRUIComboBox
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.optBothResidentialAndCommerical = New SRCustomControls.SRRadioButton
        Me.optCommercial = New SRCustomControls.SRRadioButton
        Me.optResidential = New SRCustomControls.SRRadioButton
        Me.UiGroupBox7 = New Janus.Windows.EditControls.UIGroupBox
        Me.optMatchAnyCriteria = New SRCustomControls.SRRadioButton
        Me.optMatchAllCriteria = New SRCustomControls.SRRadioButton
        Me.tabDealCriteria = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage4 = New Janus.Windows.UI.Tab.UITabPage
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblNote = New System.Windows.Forms.Label
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtFinancingLoanAmountFrom = New SRCustomControls.SRTextBoxCurrency
        Me.txtFinancingLoanAmountTo = New SRCustomControls.SRTextBoxCurrency
        Me.cmbFinancingLoanType = New SRCustomControls.SRUIComboBox
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtBrokerageAskingPriceFrom = New SRCustomControls.SRTextBoxCurrency
        Me.txtBrokerageAskingPriceTo = New SRCustomControls.SRTextBoxCurrency
        Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage
        Me.txtLeasingAvailableDateTo = New SRCustomControls.SRTextBoxDate
        Me.Label10 = New System.Windows.Forms.Label
        Me.SrLabel41 = New SRCustomControls.SRLabel
        Me.txtLeasingAvailableDateFrom = New SRCustomControls.SRTextBoxDate
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtLeasingRentPerSqFtFrom = New SRCustomControls.SRTextBoxCurrency
        Me.txtLeasingRentPerSqFtTo = New SRCustomControls.SRTextBoxCurrency
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtLeasingMonthlyRentFrom = New SRCustomControls.SRTextBoxCurrency
        Me.txtLeasingMonthlyRentTo = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtID = New SRCustomControls.SRTextBox
        Me.txtStreetName = New SRCustomControls.SRTextBox
        Me.txtState = New SRCustomControls.SRTextBox
        Me.txtZip = New SRCustomControls.SRTextBox
        Me.txtCity = New SRCustomControls.SRTextBox
        Me.txtStreetNumber = New SRCustomControls.SRTextBox
        Me.txtFileAsName = New SRCustomControls.SRTextBox
        Me.cmdExportToExcel = New SRCustomControls.SRButton
        Me.cmdRemoveDeal = New SRCustomControls.SRButton
        Me.cmdPrintResults = New SRCustomControls.SRButton
        Me.lblCount = New System.Windows.Forms.Label
        Me.gexResults = New Janus.Windows.GridEX.GridEX
        Me.cmdClear = New SRCustomControls.SRButton
        Me.cmdSearchForProperties = New SRCustomControls.SRButton
        Me.cmdExit = New SRCustomControls.SRButton
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox
        Me.UiGroupBox4 = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdEmail = New SRCustomControls.SRButton
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtTotalUnitsTo = New SRCustomControls.SRTextBoxNumber
        Me.txtTotalUnitsFrom = New SRCustomControls.SRTextBoxNumber
        Me.Label26 = New System.Windows.Forms.Label
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gbGeneralTransInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbGeneralTransInfo.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.UiGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox7.SuspendLayout()
        CType(Me.tabDealCriteria, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDealCriteria.SuspendLayout()
        Me.UiTabPage4.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        Me.UiTabPage2.SuspendLayout()
        Me.UiTabPage3.SuspendLayout()
        CType(Me.gexResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Image
        Me.gbBackground.Controls.Add(Me.Label25)
        Me.gbBackground.Controls.Add(Me.txtTotalUnitsTo)
        Me.gbBackground.Controls.Add(Me.txtTotalUnitsFrom)
        Me.gbBackground.Controls.Add(Me.Label26)
        Me.gbBackground.Controls.Add(Me.cmdCreateDocs)
        Me.gbBackground.Controls.Add(Me.cmdPrintLabels)
        Me.gbBackground.Controls.Add(Me.cmdViewContact)
        Me.gbBackground.Controls.Add(Me.cmdViewProperty)
        Me.gbBackground.Controls.Add(Me.cmdSearchForContacts)
        Me.gbBackground.Controls.Add(Me.Label24)
        Me.gbBackground.Controls.Add(Me.Label23)
        Me.gbBackground.Controls.Add(Me.Label22)
        Me.gbBackground.Controls.Add(Me.Label21)
        Me.gbBackground.Controls.Add(Me.Label20)
        Me.gbBackground.Controls.Add(Me.Label19)
        Me.gbBackground.Controls.Add(Me.Label18)
        Me.gbBackground.Controls.Add(Me.lblCustom1)
        Me.gbBackground.Controls.Add(Me.cmdCustom1)
        Me.gbBackground.Controls.Add(Me.Label14)
        Me.gbBackground.Controls.Add(Me.txtPropertyDateEnteredTo)
        Me.gbBackground.Controls.Add(Me.Label13)
        Me.gbBackground.Controls.Add(Me.txtPropertyDateEnteredFrom)
        Me.gbBackground.Controls.Add(Me.gbGeneralTransInfo)
        Me.gbBackground.Controls.Add(Me.Label11)
        Me.gbBackground.Controls.Add(Me.txtSqFtTo)
        Me.gbBackground.Controls.Add(Me.txtSqFtFrom)
        Me.gbBackground.Controls.Add(Me.Label12)
        Me.gbBackground.Controls.Add(Me.cmdPropertyClassification)
        Me.gbBackground.Controls.Add(Me.txtPropertyClassification)
        Me.gbBackground.Controls.Add(Me.cmdCity)
        Me.gbBackground.Controls.Add(Me.cmdState)
        Me.gbBackground.Controls.Add(Me.Label9)
        Me.gbBackground.Controls.Add(Me.cmbOwner)
        Me.gbBackground.Controls.Add(Me.cmbMainContact)
        Me.gbBackground.Controls.Add(Me.UiGroupBox1)
        Me.gbBackground.Controls.Add(Me.UiGroupBox7)
        Me.gbBackground.Controls.Add(Me.tabDealCriteria)
        Me.gbBackground.Controls.Add(Me.SrLabel1)
        Me.gbBackground.Controls.Add(Me.txtID)
        Me.gbBackground.Controls.Add(Me.txtStreetName)
        Me.gbBackground.Controls.Add(Me.txtState)
        Me.gbBackground.Controls.Add(Me.txtZip)
        Me.gbBackground.Controls.Add(Me.txtCity)
        Me.gbBackground.Controls.Add(Me.txtStreetNumber)
        Me.gbBackground.Controls.Add(Me.txtFileAsName)
        Me.gbBackground.Controls.Add(Me.cmdExportToExcel)
        Me.gbBackground.Controls.Add(Me.cmdRemoveDeal)
        Me.gbBackground.Controls.Add(Me.cmdPrintResults)
        Me.gbBackground.Controls.Add(Me.lblCount)
        Me.gbBackground.Controls.Add(Me.gexResults)
        Me.gbBackground.Controls.Add(Me.cmdClear)
        Me.gbBackground.Controls.Add(Me.cmdSearchForProperties)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.UiGroupBox2)
        Me.gbBackground.Controls.Add(Me.UiGroupBox3)
        Me.gbBackground.Controls.Add(Me.UiGroupBox4)
        Me.gbBackground.Controls.Add(Me.cmdEmail)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(792, 592)
        Me.gbBackground.TabIndex = 256
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdCreateDocs
        '
        Me.cmdCreateDocs.BackColor = System.Drawing.Color.White
        Me.cmdCreateDocs.Enabled = False
        Me.cmdCreateDocs.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCreateDocs.Location = New System.Drawing.Point(450, 568)
        Me.cmdCreateDocs.Name = "cmdCreateDocs"
        Me.cmdCreateDocs.Size = New System.Drawing.Size(112, 20)
        Me.cmdCreateDocs.TabIndex = 40
        Me.cmdCreateDocs.Text = "Create Documents"
        '
        'cmdPrintLabels
        '
        Me.cmdPrintLabels.BackColor = System.Drawing.Color.White
        Me.cmdPrintLabels.Enabled = False
        Me.cmdPrintLabels.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrintLabels.Location = New System.Drawing.Point(566, 568)
        Me.cmdPrintLabels.Name = "cmdPrintLabels"
        Me.cmdPrintLabels.Size = New System.Drawing.Size(78, 20)
        Me.cmdPrintLabels.TabIndex = 41
        Me.cmdPrintLabels.Text = "Print Labels"
        '
        'cmdViewContact
        '
        Me.cmdViewContact.BackColor = System.Drawing.Color.White
        Me.cmdViewContact.Enabled = False
        Me.cmdViewContact.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdViewContact.Location = New System.Drawing.Point(460, 544)
        Me.cmdViewContact.Name = "cmdViewContact"
        Me.cmdViewContact.Size = New System.Drawing.Size(80, 20)
        Me.cmdViewContact.TabIndex = 36
        Me.cmdViewContact.Text = "View Contact"
        '
        'cmdViewProperty
        '
        Me.cmdViewProperty.BackColor = System.Drawing.Color.White
        Me.cmdViewProperty.Enabled = False
        Me.cmdViewProperty.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdViewProperty.Location = New System.Drawing.Point(360, 544)
        Me.cmdViewProperty.Name = "cmdViewProperty"
        Me.cmdViewProperty.Size = New System.Drawing.Size(96, 20)
        Me.cmdViewProperty.TabIndex = 35
        Me.cmdViewProperty.Text = "View Property"
        '
        'cmdSearchForContacts
        '
        Me.cmdSearchForContacts.BackColor = System.Drawing.Color.White
        Me.cmdSearchForContacts.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSearchForContacts.Location = New System.Drawing.Point(352, 396)
        Me.cmdSearchForContacts.Name = "cmdSearchForContacts"
        Me.cmdSearchForContacts.Size = New System.Drawing.Size(130, 20)
        Me.cmdSearchForContacts.TabIndex = 32
        Me.cmdSearchForContacts.Text = "Search For Contacts"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(330, 158)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(72, 14)
        Me.Label24.TabIndex = 433
        Me.Label24.Text = "Main Contact"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(30, 158)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(70, 14)
        Me.Label23.TabIndex = 432
        Me.Label23.Text = "Owner"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label22.Location = New System.Drawing.Point(586, 125)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(34, 14)
        Me.Label22.TabIndex = 430
        Me.Label22.Text = "Zip(s)"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(570, 94)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(50, 14)
        Me.Label21.TabIndex = 428
        Me.Label21.Text = "Street(s)"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(332, 94)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(70, 14)
        Me.Label20.TabIndex = 427
        Me.Label20.Text = "Number(s)"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(6, 94)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 14)
        Me.Label19.TabIndex = 426
        Me.Label19.Text = "Property Name(s)"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(66, 72)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(34, 14)
        Me.Label18.TabIndex = 425
        Me.Label18.Text = "ID(s)"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCustom1
        '
        Me.lblCustom1.BackColor = System.Drawing.Color.Transparent
        Me.lblCustom1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustom1.ForeColor = System.Drawing.Color.Red
        Me.lblCustom1.Location = New System.Drawing.Point(568, 208)
        Me.lblCustom1.Name = "lblCustom1"
        Me.lblCustom1.Size = New System.Drawing.Size(214, 16)
        Me.lblCustom1.TabIndex = 424
        Me.lblCustom1.Text = "Note: Custom Fields used in search"
        Me.lblCustom1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCustom1
        '
        Me.cmdCustom1.BackColor = System.Drawing.Color.White
        Me.cmdCustom1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCustom1.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCustom1.Location = New System.Drawing.Point(570, 184)
        Me.cmdCustom1.Name = "cmdCustom1"
        Me.cmdCustom1.Size = New System.Drawing.Size(82, 20)
        Me.cmdCustom1.TabIndex = 25
        Me.cmdCustom1.Text = "Custom Fields"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(24, 186)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 16)
        Me.Label14.TabIndex = 416
        Me.Label14.Text = "Date Entered"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPropertyDateEnteredTo
        '
        Me.txtPropertyDateEnteredTo.BackColor = System.Drawing.Color.White
        Me.txtPropertyDateEnteredTo.DropDownCalendar.FirstMonth = New Date(2006, 8, 1, 0, 0, 0, 0)
        Me.txtPropertyDateEnteredTo.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtPropertyDateEnteredTo.DropDownCalendar.Name = ""
        Me.txtPropertyDateEnteredTo.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.txtPropertyDateEnteredTo.DropDownCalendar.TabIndex = 0
        Me.txtPropertyDateEnteredTo.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtPropertyDateEnteredTo.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDown
        Me.txtPropertyDateEnteredTo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPropertyDateEnteredTo.IsNullDate = True
        Me.txtPropertyDateEnteredTo.Location = New System.Drawing.Point(236, 182)
        Me.txtPropertyDateEnteredTo.Name = "txtPropertyDateEnteredTo"
        Me.txtPropertyDateEnteredTo.Nullable = True
        Me.txtPropertyDateEnteredTo.Size = New System.Drawing.Size(92, 21)
        Me.txtPropertyDateEnteredTo.TabIndex = 20
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(206, 186)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(22, 16)
        Me.Label13.TabIndex = 415
        Me.Label13.Text = "To"
        '
        'txtPropertyDateEnteredFrom
        '
        Me.txtPropertyDateEnteredFrom.BackColor = System.Drawing.Color.White
        Me.txtPropertyDateEnteredFrom.DropDownCalendar.FirstMonth = New Date(2006, 8, 1, 0, 0, 0, 0)
        Me.txtPropertyDateEnteredFrom.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtPropertyDateEnteredFrom.DropDownCalendar.Name = ""
        Me.txtPropertyDateEnteredFrom.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.txtPropertyDateEnteredFrom.DropDownCalendar.TabIndex = 0
        Me.txtPropertyDateEnteredFrom.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtPropertyDateEnteredFrom.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDown
        Me.txtPropertyDateEnteredFrom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPropertyDateEnteredFrom.IsNullDate = True
        Me.txtPropertyDateEnteredFrom.Location = New System.Drawing.Point(104, 182)
        Me.txtPropertyDateEnteredFrom.Name = "txtPropertyDateEnteredFrom"
        Me.txtPropertyDateEnteredFrom.Nullable = True
        Me.txtPropertyDateEnteredFrom.Size = New System.Drawing.Size(92, 21)
        Me.txtPropertyDateEnteredFrom.TabIndex = 19
        '
        'gbGeneralTransInfo
        '
        Me.gbGeneralTransInfo.BackColor = System.Drawing.Color.White
        Me.gbGeneralTransInfo.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Image
        Me.gbGeneralTransInfo.Controls.Add(Me.lblCustom2)
        Me.gbGeneralTransInfo.Controls.Add(Me.cmdCustom2)
        Me.gbGeneralTransInfo.Controls.Add(Me.Label15)
        Me.gbGeneralTransInfo.Controls.Add(Me.txtDealDateEnteredTo)
        Me.gbGeneralTransInfo.Controls.Add(Me.Label16)
        Me.gbGeneralTransInfo.Controls.Add(Me.txtDealDateEnteredFrom)
        Me.gbGeneralTransInfo.Controls.Add(Me.txtStatus)
        Me.gbGeneralTransInfo.Controls.Add(Me.cmdStatus)
        Me.gbGeneralTransInfo.Controls.Add(Me.txtFileNum)
        Me.gbGeneralTransInfo.Controls.Add(Me.SrLabel14)
        Me.gbGeneralTransInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbGeneralTransInfo.Location = New System.Drawing.Point(12, 310)
        Me.gbGeneralTransInfo.Name = "gbGeneralTransInfo"
        Me.gbGeneralTransInfo.Size = New System.Drawing.Size(768, 76)
        Me.gbGeneralTransInfo.TabIndex = 412
        Me.gbGeneralTransInfo.Text = "General Trans. Info"
        Me.gbGeneralTransInfo.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblCustom2
        '
        Me.lblCustom2.BackColor = System.Drawing.Color.Transparent
        Me.lblCustom2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustom2.ForeColor = System.Drawing.Color.Red
        Me.lblCustom2.Location = New System.Drawing.Point(524, 44)
        Me.lblCustom2.Name = "lblCustom2"
        Me.lblCustom2.Size = New System.Drawing.Size(214, 20)
        Me.lblCustom2.TabIndex = 422
        Me.lblCustom2.Text = "Note: Custom Fields used in search"
        Me.lblCustom2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCustom2
        '
        Me.cmdCustom2.BackColor = System.Drawing.Color.White
        Me.cmdCustom2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCustom2.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCustom2.Location = New System.Drawing.Point(424, 44)
        Me.cmdCustom2.Name = "cmdCustom2"
        Me.cmdCustom2.Size = New System.Drawing.Size(94, 20)
        Me.cmdCustom2.TabIndex = 421
        Me.cmdCustom2.Text = "Custom Fields"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(99, 46)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(74, 16)
        Me.Label15.TabIndex = 420
        Me.Label15.Text = "Date Entered"
        '
        'txtDealDateEnteredTo
        '
        Me.txtDealDateEnteredTo.DropDownCalendar.FirstMonth = New Date(2006, 8, 1, 0, 0, 0, 0)
        Me.txtDealDateEnteredTo.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtDealDateEnteredTo.DropDownCalendar.Name = ""
        Me.txtDealDateEnteredTo.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.txtDealDateEnteredTo.DropDownCalendar.TabIndex = 0
        Me.txtDealDateEnteredTo.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtDealDateEnteredTo.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDown
        Me.txtDealDateEnteredTo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDealDateEnteredTo.IsNullDate = True
        Me.txtDealDateEnteredTo.Location = New System.Drawing.Point(298, 44)
        Me.txtDealDateEnteredTo.Name = "txtDealDateEnteredTo"
        Me.txtDealDateEnteredTo.Nullable = True
        Me.txtDealDateEnteredTo.Size = New System.Drawing.Size(92, 21)
        Me.txtDealDateEnteredTo.TabIndex = 418
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(274, 46)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(22, 16)
        Me.Label16.TabIndex = 419
        Me.Label16.Text = "To"
        '
        'txtDealDateEnteredFrom
        '
        Me.txtDealDateEnteredFrom.DropDownCalendar.FirstMonth = New Date(2006, 8, 1, 0, 0, 0, 0)
        Me.txtDealDateEnteredFrom.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtDealDateEnteredFrom.DropDownCalendar.Name = ""
        Me.txtDealDateEnteredFrom.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.txtDealDateEnteredFrom.DropDownCalendar.TabIndex = 0
        Me.txtDealDateEnteredFrom.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtDealDateEnteredFrom.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDown
        Me.txtDealDateEnteredFrom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDealDateEnteredFrom.IsNullDate = True
        Me.txtDealDateEnteredFrom.Location = New System.Drawing.Point(178, 44)
        Me.txtDealDateEnteredFrom.Name = "txtDealDateEnteredFrom"
        Me.txtDealDateEnteredFrom.Nullable = True
        Me.txtDealDateEnteredFrom.Size = New System.Drawing.Size(92, 21)
        Me.txtDealDateEnteredFrom.TabIndex = 417
        '
        'txtStatus
        '
        Me.txtStatus.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtStatus.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtStatus.BackColor = System.Drawing.Color.White
        Me.txtStatus.Location = New System.Drawing.Point(524, 18)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(168, 21)
        Me.txtStatus.TabIndex = 416
        Me.txtStatus.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdStatus
        '
        Me.cmdStatus.BackColor = System.Drawing.Color.White
        Me.cmdStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStatus.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdStatus.Location = New System.Drawing.Point(424, 18)
        Me.cmdStatus.Name = "cmdStatus"
        Me.cmdStatus.Size = New System.Drawing.Size(94, 20)
        Me.cmdStatus.TabIndex = 415
        Me.cmdStatus.Text = "Status(es)"
        '
        'txtFileNum
        '
        Me.txtFileNum.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFileNum.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFileNum.BackColor = System.Drawing.Color.White
        Me.txtFileNum.Location = New System.Drawing.Point(178, 18)
        Me.txtFileNum.Name = "txtFileNum"
        Me.txtFileNum.Size = New System.Drawing.Size(212, 21)
        Me.txtFileNum.TabIndex = 413
        Me.txtFileNum.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel14
        '
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.Location = New System.Drawing.Point(133, 20)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(40, 16)
        Me.SrLabel14.TabIndex = 414
        Me.SrLabel14.Text = "File #"
        Me.SrLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(474, 185)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(22, 13)
        Me.Label11.TabIndex = 408
        Me.Label11.Text = "To"
        '
        'txtSqFtTo
        '
        Me.txtSqFtTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSqFtTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSqFtTo.BackColor = System.Drawing.Color.White
        Me.txtSqFtTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtSqFtTo.FormatString = "#,###"
        Me.txtSqFtTo.Location = New System.Drawing.Point(496, 182)
        Me.txtSqFtTo.MaxLength = 9
        Me.txtSqFtTo.Name = "txtSqFtTo"
        Me.txtSqFtTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtSqFtTo.Size = New System.Drawing.Size(68, 20)
        Me.txtSqFtTo.TabIndex = 22
        Me.txtSqFtTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtSqFtTo.Value = Nothing
        '
        'txtSqFtFrom
        '
        Me.txtSqFtFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSqFtFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSqFtFrom.BackColor = System.Drawing.Color.White
        Me.txtSqFtFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtSqFtFrom.FormatString = "#,###"
        Me.txtSqFtFrom.Location = New System.Drawing.Point(406, 182)
        Me.txtSqFtFrom.MaxLength = 9
        Me.txtSqFtFrom.Name = "txtSqFtFrom"
        Me.txtSqFtFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtSqFtFrom.Size = New System.Drawing.Size(66, 20)
        Me.txtSqFtFrom.TabIndex = 21
        Me.txtSqFtFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtSqFtFrom.Value = Nothing
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(332, 186)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.TabIndex = 407
        Me.Label12.Text = "Square Feet"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdPropertyClassification
        '
        Me.cmdPropertyClassification.BackColor = System.Drawing.Color.White
        Me.cmdPropertyClassification.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPropertyClassification.Location = New System.Drawing.Point(336, 38)
        Me.cmdPropertyClassification.Name = "cmdPropertyClassification"
        Me.cmdPropertyClassification.Size = New System.Drawing.Size(142, 20)
        Me.cmdPropertyClassification.TabIndex = 8
        Me.cmdPropertyClassification.Text = "Property Classification(s)"
        '
        'txtPropertyClassification
        '
        Me.txtPropertyClassification.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPropertyClassification.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPropertyClassification.BackColor = System.Drawing.Color.White
        Me.txtPropertyClassification.Location = New System.Drawing.Point(484, 38)
        Me.txtPropertyClassification.Name = "txtPropertyClassification"
        Me.txtPropertyClassification.Size = New System.Drawing.Size(238, 20)
        Me.txtPropertyClassification.TabIndex = 9
        Me.txtPropertyClassification.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdCity
        '
        Me.cmdCity.BackColor = System.Drawing.Color.White
        Me.cmdCity.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCity.Location = New System.Drawing.Point(336, 122)
        Me.cmdCity.Name = "cmdCity"
        Me.cmdCity.Size = New System.Drawing.Size(66, 20)
        Me.cmdCity.TabIndex = 15
        Me.cmdCity.Text = "City(s)"
        '
        'cmdState
        '
        Me.cmdState.BackColor = System.Drawing.Color.White
        Me.cmdState.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdState.Location = New System.Drawing.Point(34, 122)
        Me.cmdState.Name = "cmdState"
        Me.cmdState.Size = New System.Drawing.Size(66, 20)
        Me.cmdState.TabIndex = 13
        Me.cmdState.Text = "State(s)"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(460, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(328, 24)
        Me.Label9.TabIndex = 402
        Me.Label9.Text = "Note: To search for more than one, separate with commas."
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbOwner
        '
        Me.cmbOwner.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbOwner.Location = New System.Drawing.Point(104, 156)
        Me.cmbOwner.Name = "cmbOwner"
        Me.cmbOwner.Size = New System.Drawing.Size(224, 20)
        Me.cmbOwner.TabIndex = 19
        '
        'cmbMainContact
        '
        Me.cmbMainContact.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbMainContact.Location = New System.Drawing.Point(404, 156)
        Me.cmbMainContact.Name = "cmbMainContact"
        Me.cmbMainContact.Size = New System.Drawing.Size(158, 20)
        Me.cmbMainContact.TabIndex = 18
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox1.Controls.Add(Me.optBothResidentialAndCommerical)
        Me.UiGroupBox1.Controls.Add(Me.optCommercial)
        Me.UiGroupBox1.Controls.Add(Me.optResidential)
        Me.UiGroupBox1.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox1.Location = New System.Drawing.Point(104, 38)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(224, 20)
        Me.UiGroupBox1.TabIndex = 4
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'optBothResidentialAndCommerical
        '
        Me.optBothResidentialAndCommerical.BackColor = System.Drawing.Color.Transparent
        Me.optBothResidentialAndCommerical.Checked = True
        Me.optBothResidentialAndCommerical.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBothResidentialAndCommerical.Location = New System.Drawing.Point(176, 2)
        Me.optBothResidentialAndCommerical.Name = "optBothResidentialAndCommerical"
        Me.optBothResidentialAndCommerical.Size = New System.Drawing.Size(48, 16)
        Me.optBothResidentialAndCommerical.TabIndex = 7
        Me.optBothResidentialAndCommerical.Text = "Both"
        '
        'optCommercial
        '
        Me.optCommercial.BackColor = System.Drawing.Color.Transparent
        Me.optCommercial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCommercial.Location = New System.Drawing.Point(88, 2)
        Me.optCommercial.Name = "optCommercial"
        Me.optCommercial.Size = New System.Drawing.Size(88, 16)
        Me.optCommercial.TabIndex = 6
        Me.optCommercial.TabStop = False
        Me.optCommercial.Text = "Commercial"
        '
        'optResidential
        '
        Me.optResidential.BackColor = System.Drawing.Color.Transparent
        Me.optResidential.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optResidential.Location = New System.Drawing.Point(8, 2)
        Me.optResidential.Name = "optResidential"
        Me.optResidential.Size = New System.Drawing.Size(80, 16)
        Me.optResidential.TabIndex = 5
        Me.optResidential.TabStop = False
        Me.optResidential.Text = "Residential"
        '
        'UiGroupBox7
        '
        Me.UiGroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox7.BorderColor = System.Drawing.Color.Black
        Me.UiGroupBox7.Controls.Add(Me.optMatchAnyCriteria)
        Me.UiGroupBox7.Controls.Add(Me.optMatchAllCriteria)
        Me.UiGroupBox7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiGroupBox7.Location = New System.Drawing.Point(48, 0)
        Me.UiGroupBox7.Name = "UiGroupBox7"
        Me.UiGroupBox7.Size = New System.Drawing.Size(412, 28)
        Me.UiGroupBox7.TabIndex = 0
        Me.UiGroupBox7.Text = "Options"
        Me.UiGroupBox7.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optMatchAnyCriteria
        '
        Me.optMatchAnyCriteria.BackColor = System.Drawing.Color.Transparent
        Me.optMatchAnyCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMatchAnyCriteria.Location = New System.Drawing.Point(200, 8)
        Me.optMatchAnyCriteria.Name = "optMatchAnyCriteria"
        Me.optMatchAnyCriteria.Size = New System.Drawing.Size(120, 16)
        Me.optMatchAnyCriteria.TabIndex = 2
        Me.optMatchAnyCriteria.TabStop = False
        Me.optMatchAnyCriteria.Text = "Match ANY Criteria"
        '
        'optMatchAllCriteria
        '
        Me.optMatchAllCriteria.BackColor = System.Drawing.Color.Transparent
        Me.optMatchAllCriteria.Checked = True
        Me.optMatchAllCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMatchAllCriteria.Location = New System.Drawing.Point(64, 7)
        Me.optMatchAllCriteria.Name = "optMatchAllCriteria"
        Me.optMatchAllCriteria.Size = New System.Drawing.Size(120, 16)
        Me.optMatchAllCriteria.TabIndex = 1
        Me.optMatchAllCriteria.Text = "Match ALL Criteria"
        '
        'tabDealCriteria
        '
        Me.tabDealCriteria.Controls.Add(Me.UiTabPage4)
        Me.tabDealCriteria.Controls.Add(Me.UiTabPage1)
        Me.tabDealCriteria.Controls.Add(Me.UiTabPage2)
        Me.tabDealCriteria.Controls.Add(Me.UiTabPage3)
        Me.tabDealCriteria.Location = New System.Drawing.Point(8, 224)
        Me.tabDealCriteria.Name = "tabDealCriteria"
        Me.tabDealCriteria.Size = New System.Drawing.Size(776, 168)
        Me.tabDealCriteria.TabIndex = 22
        Me.tabDealCriteria.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage4, Me.UiTabPage1, Me.UiTabPage2, Me.UiTabPage3})
        Me.tabDealCriteria.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage4
        '
        Me.UiTabPage4.Controls.Add(Me.Label17)
        Me.UiTabPage4.Controls.Add(Me.lblNote)
        Me.UiTabPage4.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage4.Name = "UiTabPage4"
        Me.UiTabPage4.Size = New System.Drawing.Size(774, 146)
        Me.UiTabPage4.TabIndex = 3
        Me.UiTabPage4.Text = "All Properties"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Red
        Me.Label17.Location = New System.Drawing.Point(370, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(58, 24)
        Me.Label17.TabIndex = 310
        Me.Label17.Text = "Note: "
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNote
        '
        Me.lblNote.BackColor = System.Drawing.Color.Transparent
        Me.lblNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.ForeColor = System.Drawing.Color.Red
        Me.lblNote.Location = New System.Drawing.Point(96, 50)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(628, 24)
        Me.lblNote.TabIndex = 309
        Me.lblNote.Text = " To search for properties with active transactions of a certain type, please selec" & _
            "t one of the following tabs."
        Me.lblNote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.Label7)
        Me.UiTabPage1.Controls.Add(Me.Label8)
        Me.UiTabPage1.Controls.Add(Me.txtFinancingLoanAmountFrom)
        Me.UiTabPage1.Controls.Add(Me.txtFinancingLoanAmountTo)
        Me.UiTabPage1.Controls.Add(Me.cmbFinancingLoanType)
        Me.UiTabPage1.Controls.Add(Me.SrLabel6)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Size = New System.Drawing.Size(774, 146)
        Me.UiTabPage1.TabIndex = 0
        Me.UiTabPage1.Text = "Financing Transactions"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(274, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 20)
        Me.Label7.TabIndex = 316
        Me.Label7.Text = "To"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label8.Location = New System.Drawing.Point(83, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 20)
        Me.Label8.TabIndex = 315
        Me.Label8.Text = "Loan Amount"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFinancingLoanAmountFrom
        '
        Me.txtFinancingLoanAmountFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFinancingLoanAmountFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFinancingLoanAmountFrom.BackColor = System.Drawing.Color.White
        Me.txtFinancingLoanAmountFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtFinancingLoanAmountFrom.ForeColor = System.Drawing.Color.Black
        Me.txtFinancingLoanAmountFrom.FormatString = "$#,##0;($#,##0)"
        Me.txtFinancingLoanAmountFrom.Location = New System.Drawing.Point(176, 22)
        Me.txtFinancingLoanAmountFrom.MaxLength = 12
        Me.txtFinancingLoanAmountFrom.Name = "txtFinancingLoanAmountFrom"
        Me.txtFinancingLoanAmountFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtFinancingLoanAmountFrom.Size = New System.Drawing.Size(96, 20)
        Me.txtFinancingLoanAmountFrom.TabIndex = 20
        Me.txtFinancingLoanAmountFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtFinancingLoanAmountFrom.Value = Nothing
        '
        'txtFinancingLoanAmountTo
        '
        Me.txtFinancingLoanAmountTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFinancingLoanAmountTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFinancingLoanAmountTo.BackColor = System.Drawing.Color.White
        Me.txtFinancingLoanAmountTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtFinancingLoanAmountTo.ForeColor = System.Drawing.Color.Black
        Me.txtFinancingLoanAmountTo.FormatString = "$#,##0;($#,##0)"
        Me.txtFinancingLoanAmountTo.Location = New System.Drawing.Point(294, 22)
        Me.txtFinancingLoanAmountTo.MaxLength = 12
        Me.txtFinancingLoanAmountTo.Name = "txtFinancingLoanAmountTo"
        Me.txtFinancingLoanAmountTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtFinancingLoanAmountTo.Size = New System.Drawing.Size(96, 20)
        Me.txtFinancingLoanAmountTo.TabIndex = 21
        Me.txtFinancingLoanAmountTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtFinancingLoanAmountTo.Value = Nothing
        '
        'cmbFinancingLoanType
        '
        Me.cmbFinancingLoanType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbFinancingLoanType.Location = New System.Drawing.Point(523, 22)
        Me.cmbFinancingLoanType.Name = "cmbFinancingLoanType"
        Me.cmbFinancingLoanType.Size = New System.Drawing.Size(168, 20)
        Me.cmbFinancingLoanType.TabIndex = 22
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(438, 22)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(80, 20)
        Me.SrLabel6.TabIndex = 310
        Me.SrLabel6.Text = "Loan Type"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.Label1)
        Me.UiTabPage2.Controls.Add(Me.Label2)
        Me.UiTabPage2.Controls.Add(Me.txtBrokerageAskingPriceFrom)
        Me.UiTabPage2.Controls.Add(Me.txtBrokerageAskingPriceTo)
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Size = New System.Drawing.Size(774, 146)
        Me.UiTabPage2.TabIndex = 1
        Me.UiTabPage2.Text = "Brokerage Transactions"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(423, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 16)
        Me.Label1.TabIndex = 237
        Me.Label1.Text = "To"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Location = New System.Drawing.Point(223, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 16)
        Me.Label2.TabIndex = 236
        Me.Label2.Text = "Asking Price"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBrokerageAskingPriceFrom
        '
        Me.txtBrokerageAskingPriceFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBrokerageAskingPriceFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBrokerageAskingPriceFrom.BackColor = System.Drawing.Color.White
        Me.txtBrokerageAskingPriceFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtBrokerageAskingPriceFrom.ForeColor = System.Drawing.Color.Black
        Me.txtBrokerageAskingPriceFrom.FormatString = "$#,##0;($#,##0)"
        Me.txtBrokerageAskingPriceFrom.Location = New System.Drawing.Point(319, 24)
        Me.txtBrokerageAskingPriceFrom.MaxLength = 12
        Me.txtBrokerageAskingPriceFrom.Name = "txtBrokerageAskingPriceFrom"
        Me.txtBrokerageAskingPriceFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtBrokerageAskingPriceFrom.Size = New System.Drawing.Size(96, 20)
        Me.txtBrokerageAskingPriceFrom.TabIndex = 25
        Me.txtBrokerageAskingPriceFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBrokerageAskingPriceFrom.Value = Nothing
        '
        'txtBrokerageAskingPriceTo
        '
        Me.txtBrokerageAskingPriceTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBrokerageAskingPriceTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBrokerageAskingPriceTo.BackColor = System.Drawing.Color.White
        Me.txtBrokerageAskingPriceTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtBrokerageAskingPriceTo.ForeColor = System.Drawing.Color.Black
        Me.txtBrokerageAskingPriceTo.FormatString = "$#,##0;($#,##0)"
        Me.txtBrokerageAskingPriceTo.Location = New System.Drawing.Point(455, 24)
        Me.txtBrokerageAskingPriceTo.MaxLength = 12
        Me.txtBrokerageAskingPriceTo.Name = "txtBrokerageAskingPriceTo"
        Me.txtBrokerageAskingPriceTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtBrokerageAskingPriceTo.Size = New System.Drawing.Size(96, 20)
        Me.txtBrokerageAskingPriceTo.TabIndex = 26
        Me.txtBrokerageAskingPriceTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBrokerageAskingPriceTo.Value = Nothing
        '
        'UiTabPage3
        '
        Me.UiTabPage3.Controls.Add(Me.txtLeasingAvailableDateTo)
        Me.UiTabPage3.Controls.Add(Me.Label10)
        Me.UiTabPage3.Controls.Add(Me.SrLabel41)
        Me.UiTabPage3.Controls.Add(Me.txtLeasingAvailableDateFrom)
        Me.UiTabPage3.Controls.Add(Me.Label5)
        Me.UiTabPage3.Controls.Add(Me.Label6)
        Me.UiTabPage3.Controls.Add(Me.txtLeasingRentPerSqFtFrom)
        Me.UiTabPage3.Controls.Add(Me.txtLeasingRentPerSqFtTo)
        Me.UiTabPage3.Controls.Add(Me.Label3)
        Me.UiTabPage3.Controls.Add(Me.Label4)
        Me.UiTabPage3.Controls.Add(Me.txtLeasingMonthlyRentFrom)
        Me.UiTabPage3.Controls.Add(Me.txtLeasingMonthlyRentTo)
        Me.UiTabPage3.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage3.Name = "UiTabPage3"
        Me.UiTabPage3.Size = New System.Drawing.Size(774, 146)
        Me.UiTabPage3.TabIndex = 2
        Me.UiTabPage3.Text = "Leasing Transactions"
        '
        'txtLeasingAvailableDateTo
        '
        Me.txtLeasingAvailableDateTo.DropDownCalendar.FirstMonth = New Date(2006, 8, 1, 0, 0, 0, 0)
        Me.txtLeasingAvailableDateTo.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtLeasingAvailableDateTo.DropDownCalendar.Name = ""
        Me.txtLeasingAvailableDateTo.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.txtLeasingAvailableDateTo.DropDownCalendar.TabIndex = 0
        Me.txtLeasingAvailableDateTo.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtLeasingAvailableDateTo.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDown
        Me.txtLeasingAvailableDateTo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLeasingAvailableDateTo.IsNullDate = True
        Me.txtLeasingAvailableDateTo.Location = New System.Drawing.Point(640, 10)
        Me.txtLeasingAvailableDateTo.Name = "txtLeasingAvailableDateTo"
        Me.txtLeasingAvailableDateTo.Nullable = True
        Me.txtLeasingAvailableDateTo.Size = New System.Drawing.Size(92, 21)
        Me.txtLeasingAvailableDateTo.TabIndex = 34
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(616, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(22, 18)
        Me.Label10.TabIndex = 344
        Me.Label10.Text = "To"
        '
        'SrLabel41
        '
        Me.SrLabel41.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel41.ForeColor = System.Drawing.Color.Black
        Me.SrLabel41.Location = New System.Drawing.Point(438, 12)
        Me.SrLabel41.Name = "SrLabel41"
        Me.SrLabel41.Size = New System.Drawing.Size(80, 18)
        Me.SrLabel41.TabIndex = 343
        Me.SrLabel41.Text = "Available Date"
        Me.SrLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLeasingAvailableDateFrom
        '
        Me.txtLeasingAvailableDateFrom.DropDownCalendar.FirstMonth = New Date(2006, 8, 1, 0, 0, 0, 0)
        Me.txtLeasingAvailableDateFrom.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txtLeasingAvailableDateFrom.DropDownCalendar.Name = ""
        Me.txtLeasingAvailableDateFrom.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.txtLeasingAvailableDateFrom.DropDownCalendar.TabIndex = 0
        Me.txtLeasingAvailableDateFrom.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtLeasingAvailableDateFrom.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDown
        Me.txtLeasingAvailableDateFrom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLeasingAvailableDateFrom.IsNullDate = True
        Me.txtLeasingAvailableDateFrom.Location = New System.Drawing.Point(523, 10)
        Me.txtLeasingAvailableDateFrom.Name = "txtLeasingAvailableDateFrom"
        Me.txtLeasingAvailableDateFrom.Nullable = True
        Me.txtLeasingAvailableDateFrom.Size = New System.Drawing.Size(92, 21)
        Me.txtLeasingAvailableDateFrom.TabIndex = 33
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(274, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(22, 16)
        Me.Label5.TabIndex = 324
        Me.Label5.Text = "To"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(83, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 20)
        Me.Label6.TabIndex = 323
        Me.Label6.Text = "Rent Per Sq Ft"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLeasingRentPerSqFtFrom
        '
        Me.txtLeasingRentPerSqFtFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLeasingRentPerSqFtFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLeasingRentPerSqFtFrom.BackColor = System.Drawing.Color.White
        Me.txtLeasingRentPerSqFtFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtLeasingRentPerSqFtFrom.ForeColor = System.Drawing.Color.Black
        Me.txtLeasingRentPerSqFtFrom.FormatString = "$#,##0;($#,##0)"
        Me.txtLeasingRentPerSqFtFrom.Location = New System.Drawing.Point(178, 38)
        Me.txtLeasingRentPerSqFtFrom.MaxLength = 12
        Me.txtLeasingRentPerSqFtFrom.Name = "txtLeasingRentPerSqFtFrom"
        Me.txtLeasingRentPerSqFtFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtLeasingRentPerSqFtFrom.Size = New System.Drawing.Size(96, 20)
        Me.txtLeasingRentPerSqFtFrom.TabIndex = 31
        Me.txtLeasingRentPerSqFtFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtLeasingRentPerSqFtFrom.Value = Nothing
        '
        'txtLeasingRentPerSqFtTo
        '
        Me.txtLeasingRentPerSqFtTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLeasingRentPerSqFtTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLeasingRentPerSqFtTo.BackColor = System.Drawing.Color.White
        Me.txtLeasingRentPerSqFtTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtLeasingRentPerSqFtTo.ForeColor = System.Drawing.Color.Black
        Me.txtLeasingRentPerSqFtTo.FormatString = "$#,##0;($#,##0)"
        Me.txtLeasingRentPerSqFtTo.Location = New System.Drawing.Point(298, 38)
        Me.txtLeasingRentPerSqFtTo.MaxLength = 12
        Me.txtLeasingRentPerSqFtTo.Name = "txtLeasingRentPerSqFtTo"
        Me.txtLeasingRentPerSqFtTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtLeasingRentPerSqFtTo.Size = New System.Drawing.Size(92, 20)
        Me.txtLeasingRentPerSqFtTo.TabIndex = 32
        Me.txtLeasingRentPerSqFtTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtLeasingRentPerSqFtTo.Value = Nothing
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(274, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(22, 16)
        Me.Label3.TabIndex = 318
        Me.Label3.Text = "To"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(83, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 18)
        Me.Label4.TabIndex = 317
        Me.Label4.Text = "Monthly Rent"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLeasingMonthlyRentFrom
        '
        Me.txtLeasingMonthlyRentFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLeasingMonthlyRentFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLeasingMonthlyRentFrom.BackColor = System.Drawing.Color.White
        Me.txtLeasingMonthlyRentFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtLeasingMonthlyRentFrom.ForeColor = System.Drawing.Color.Black
        Me.txtLeasingMonthlyRentFrom.FormatString = "$#,##0;($#,##0)"
        Me.txtLeasingMonthlyRentFrom.Location = New System.Drawing.Point(178, 10)
        Me.txtLeasingMonthlyRentFrom.MaxLength = 12
        Me.txtLeasingMonthlyRentFrom.Name = "txtLeasingMonthlyRentFrom"
        Me.txtLeasingMonthlyRentFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtLeasingMonthlyRentFrom.Size = New System.Drawing.Size(92, 20)
        Me.txtLeasingMonthlyRentFrom.TabIndex = 29
        Me.txtLeasingMonthlyRentFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtLeasingMonthlyRentFrom.Value = Nothing
        '
        'txtLeasingMonthlyRentTo
        '
        Me.txtLeasingMonthlyRentTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLeasingMonthlyRentTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLeasingMonthlyRentTo.BackColor = System.Drawing.Color.White
        Me.txtLeasingMonthlyRentTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtLeasingMonthlyRentTo.ForeColor = System.Drawing.Color.Black
        Me.txtLeasingMonthlyRentTo.FormatString = "$#,##0;($#,##0)"
        Me.txtLeasingMonthlyRentTo.Location = New System.Drawing.Point(298, 10)
        Me.txtLeasingMonthlyRentTo.MaxLength = 12
        Me.txtLeasingMonthlyRentTo.Name = "txtLeasingMonthlyRentTo"
        Me.txtLeasingMonthlyRentTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtLeasingMonthlyRentTo.Size = New System.Drawing.Size(92, 20)
        Me.txtLeasingMonthlyRentTo.TabIndex = 30
        Me.txtLeasingMonthlyRentTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtLeasingMonthlyRentTo.Value = Nothing
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(64, 42)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(32, 16)
        Me.SrLabel1.TabIndex = 313
        Me.SrLabel1.Text = "Type"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtID
        '
        Me.txtID.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtID.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtID.BackColor = System.Drawing.Color.White
        Me.txtID.Location = New System.Drawing.Point(104, 70)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(224, 20)
        Me.txtID.TabIndex = 3
        Me.txtID.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtStreetName
        '
        Me.txtStreetName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtStreetName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtStreetName.BackColor = System.Drawing.Color.White
        Me.txtStreetName.Location = New System.Drawing.Point(620, 92)
        Me.txtStreetName.Name = "txtStreetName"
        Me.txtStreetName.Size = New System.Drawing.Size(168, 20)
        Me.txtStreetName.TabIndex = 12
        Me.txtStreetName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtState
        '
        Me.txtState.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtState.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtState.BackColor = System.Drawing.Color.White
        Me.txtState.Location = New System.Drawing.Point(104, 122)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(224, 20)
        Me.txtState.TabIndex = 14
        Me.txtState.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtZip
        '
        Me.txtZip.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtZip.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtZip.BackColor = System.Drawing.Color.White
        Me.txtZip.Location = New System.Drawing.Point(620, 122)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(166, 20)
        Me.txtZip.TabIndex = 17
        Me.txtZip.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtCity
        '
        Me.txtCity.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCity.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCity.BackColor = System.Drawing.Color.White
        Me.txtCity.Location = New System.Drawing.Point(404, 122)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(158, 20)
        Me.txtCity.TabIndex = 16
        Me.txtCity.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtStreetNumber
        '
        Me.txtStreetNumber.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtStreetNumber.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtStreetNumber.BackColor = System.Drawing.Color.White
        Me.txtStreetNumber.Location = New System.Drawing.Point(404, 92)
        Me.txtStreetNumber.Name = "txtStreetNumber"
        Me.txtStreetNumber.Size = New System.Drawing.Size(158, 20)
        Me.txtStreetNumber.TabIndex = 11
        Me.txtStreetNumber.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtFileAsName
        '
        Me.txtFileAsName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFileAsName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFileAsName.BackColor = System.Drawing.Color.White
        Me.txtFileAsName.Location = New System.Drawing.Point(104, 92)
        Me.txtFileAsName.Name = "txtFileAsName"
        Me.txtFileAsName.Size = New System.Drawing.Size(224, 20)
        Me.txtFileAsName.TabIndex = 10
        Me.txtFileAsName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdExportToExcel
        '
        Me.cmdExportToExcel.BackColor = System.Drawing.Color.White
        Me.cmdExportToExcel.Enabled = False
        Me.cmdExportToExcel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportToExcel.Location = New System.Drawing.Point(628, 544)
        Me.cmdExportToExcel.Name = "cmdExportToExcel"
        Me.cmdExportToExcel.Size = New System.Drawing.Size(94, 20)
        Me.cmdExportToExcel.TabIndex = 38
        Me.cmdExportToExcel.Text = "Export To Excel"
        '
        'cmdRemoveDeal
        '
        Me.cmdRemoveDeal.BackColor = System.Drawing.Color.White
        Me.cmdRemoveDeal.Enabled = False
        Me.cmdRemoveDeal.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveDeal.Location = New System.Drawing.Point(726, 544)
        Me.cmdRemoveDeal.Name = "cmdRemoveDeal"
        Me.cmdRemoveDeal.Size = New System.Drawing.Size(60, 20)
        Me.cmdRemoveDeal.TabIndex = 39
        Me.cmdRemoveDeal.Text = "Remove"
        '
        'cmdPrintResults
        '
        Me.cmdPrintResults.BackColor = System.Drawing.Color.White
        Me.cmdPrintResults.Enabled = False
        Me.cmdPrintResults.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrintResults.Location = New System.Drawing.Point(544, 544)
        Me.cmdPrintResults.Name = "cmdPrintResults"
        Me.cmdPrintResults.Size = New System.Drawing.Size(80, 20)
        Me.cmdPrintResults.TabIndex = 37
        Me.cmdPrintResults.Text = "Print Results"
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(8, 548)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(320, 16)
        Me.lblCount.TabIndex = 293
        '
        'gexResults
        '
        Me.gexResults.ColumnAutoResize = True
        Me.gexResults.Location = New System.Drawing.Point(8, 420)
        Me.gexResults.Name = "gexResults"
        Me.gexResults.Size = New System.Drawing.Size(780, 120)
        Me.gexResults.TabIndex = 34
        Me.gexResults.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.Color.White
        Me.cmdClear.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClear.Location = New System.Drawing.Point(486, 396)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(94, 20)
        Me.cmdClear.TabIndex = 33
        Me.cmdClear.Text = "Clear"
        '
        'cmdSearchForProperties
        '
        Me.cmdSearchForProperties.BackColor = System.Drawing.Color.White
        Me.cmdSearchForProperties.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSearchForProperties.Location = New System.Drawing.Point(213, 396)
        Me.cmdSearchForProperties.Name = "cmdSearchForProperties"
        Me.cmdSearchForProperties.Size = New System.Drawing.Size(134, 20)
        Me.cmdSearchForProperties.TabIndex = 31
        Me.cmdSearchForProperties.Text = "Search For Properties"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(720, 264)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(64, 24)
        Me.cmdExit.TabIndex = 33
        Me.cmdExit.Text = "Close"
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UiGroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UiGroupBox2.Location = New System.Drawing.Point(4, 60)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(786, 54)
        Me.UiGroupBox2.TabIndex = 429
        '
        'UiGroupBox3
        '
        Me.UiGroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox3.BorderColor = System.Drawing.Color.SteelBlue
        Me.UiGroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UiGroupBox3.Location = New System.Drawing.Point(4, 110)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(786, 38)
        Me.UiGroupBox3.TabIndex = 431
        '
        'UiGroupBox4
        '
        Me.UiGroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UiGroupBox4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UiGroupBox4.Location = New System.Drawing.Point(4, 144)
        Me.UiGroupBox4.Name = "UiGroupBox4"
        Me.UiGroupBox4.Size = New System.Drawing.Size(786, 36)
        Me.UiGroupBox4.TabIndex = 434
        '
        'cmdEmail
        '
        Me.cmdEmail.BackColor = System.Drawing.Color.White
        Me.cmdEmail.Enabled = False
        Me.cmdEmail.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEmail.Location = New System.Drawing.Point(648, 568)
        Me.cmdEmail.Name = "cmdEmail"
        Me.cmdEmail.Size = New System.Drawing.Size(46, 20)
        Me.cmdEmail.TabIndex = 42
        Me.cmdEmail.Text = "Email"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(474, 207)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(22, 13)
        Me.Label25.TabIndex = 438
        Me.Label25.Text = "To"
        '
        'txtTotalUnitsTo
        '
        Me.txtTotalUnitsTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalUnitsTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalUnitsTo.BackColor = System.Drawing.Color.White
        Me.txtTotalUnitsTo.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtTotalUnitsTo.FormatString = "#,###"
        Me.txtTotalUnitsTo.Location = New System.Drawing.Point(496, 204)
        Me.txtTotalUnitsTo.MaxLength = 9
        Me.txtTotalUnitsTo.Name = "txtTotalUnitsTo"
        Me.txtTotalUnitsTo.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtTotalUnitsTo.Size = New System.Drawing.Size(68, 20)
        Me.txtTotalUnitsTo.TabIndex = 24
        Me.txtTotalUnitsTo.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtTotalUnitsTo.Value = Nothing
        '
        'txtTotalUnitsFrom
        '
        Me.txtTotalUnitsFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalUnitsFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalUnitsFrom.BackColor = System.Drawing.Color.White
        Me.txtTotalUnitsFrom.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtTotalUnitsFrom.FormatString = "#,###"
        Me.txtTotalUnitsFrom.Location = New System.Drawing.Point(406, 204)
        Me.txtTotalUnitsFrom.MaxLength = 9
        Me.txtTotalUnitsFrom.Name = "txtTotalUnitsFrom"
        Me.txtTotalUnitsFrom.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtTotalUnitsFrom.Size = New System.Drawing.Size(66, 20)
        Me.txtTotalUnitsFrom.TabIndex = 23
        Me.txtTotalUnitsFrom.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtTotalUnitsFrom.Value = Nothing
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(332, 206)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(72, 16)
        Me.Label26.TabIndex = 437
        Me.Label26.Text = "Total Units"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PropertyDealSearchForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(792, 592)
        Me.Controls.Add(Me.gbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "PropertyDealSearchForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Find Transactions"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gbGeneralTransInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbGeneralTransInfo.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.UiGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox7.ResumeLayout(False)
        CType(Me.tabDealCriteria, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDealCriteria.ResumeLayout(False)
        Me.UiTabPage4.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.UiTabPage2.ResumeLayout(False)
        Me.UiTabPage3.ResumeLayout(False)
        CType(Me.gexResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
