Partial Public Class frmReportWizard
    Inherits SRCustomControls.SRForm


#Region "Windows Form Designer generated code "
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.uiTabReportControl = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage5 = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdLoadMacro = New SRCustomControls.SRButton
        Me.cmdDeleteMacro = New SRCustomControls.SRButton
        Me.cmbReportCriteria = New SRCustomControls.SRUIComboBox
        Me.SrLabel18 = New SRCustomControls.SRLabel
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.framePropertyType = New SRCustomControls.SRPanel
        Me.rdbPropResidReport = New SRCustomControls.SRRadioButton
        Me.rdbPropertyListReport = New SRCustomControls.SRRadioButton
        Me.frameCommissions = New SRCustomControls.SRPanel
        Me.optWithoutCommissions = New SRCustomControls.SRRadioButton
        Me.optWithCommissions = New SRCustomControls.SRRadioButton
        Me.uiReportTypeTab = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlShortLongFormat = New SRCustomControls.SRPanel
        Me.rdbLongReport = New SRCustomControls.SRRadioButton
        Me.rdbShortReport = New SRCustomControls.SRRadioButton
        Me.lblReportFormat = New SRCustomControls.SRLabel
        Me.frameTransactionType = New SRCustomControls.SRPanel
        Me.lblTransactionTypes = New SRCustomControls.SRLabel
        Me.chkFinancing = New SRCustomControls.SRCheckBox
        Me.chkBrokerage = New SRCustomControls.SRCheckBox
        Me.chkLeasing = New SRCustomControls.SRCheckBox
        Me.uiCriteriaTab = New Janus.Windows.UI.Tab.UITabPage
        Me.lblHouseTypes = New SRCustomControls.SRLabel
        Me.cmdUncheckAllHouseTypes = New SRCustomControls.SRButton
        Me.cmdCheckAllHouseTypes = New SRCustomControls.SRButton
        Me.grdHouseTypes = New Janus.Windows.GridEX.GridEX
        Me.lblType = New SRCustomControls.SRLabel
        Me.cmdUncheckAllType = New SRCustomControls.SRButton
        Me.cmdCheckAllType = New SRCustomControls.SRButton
        Me.lblCriteria = New SRCustomControls.SRLabel
        Me.grdTypes = New Janus.Windows.GridEX.GridEX
        Me.status = New Janus.Windows.UI.Tab.UITabPage
        Me.lblStatusCommentForProp = New SRCustomControls.SRLabel
        Me.lblStatus = New SRCustomControls.SRLabel
        Me.cmdCheckAllStatus = New SRCustomControls.SRButton
        Me.cmdUncheckAllStatus = New SRCustomControls.SRButton
        Me.grdStatus = New Janus.Windows.GridEX.GridEX
        Me.grpStatus = New System.Windows.Forms.GroupBox
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.lblStatusChangedTo = New SRCustomControls.SRLabel
        Me.lblStatusTo = New SRCustomControls.SRLabel
        Me.lblStatusFrom = New SRCustomControls.SRLabel
        Me.cmbStatusChangedDateTo = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.cmbStatusChangedDateFrom = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.cmdCheckAllStatusChangedTo = New SRCustomControls.SRButton
        Me.cmdUncheckAllStatusChangedTo = New SRCustomControls.SRButton
        Me.grdstatusChangedTo = New Janus.Windows.GridEX.GridEX
        Me.cmbCurrentStatusChangedDateFrom = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.lblCurrentStatusFrom = New SRCustomControls.SRLabel
        Me.lblCurrentStatusTo = New SRCustomControls.SRLabel
        Me.cmbCurrentStatusChangedDateTo = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdUnCheckAllSates = New SRCustomControls.SRButton
        Me.cmdCheckAllSates = New SRCustomControls.SRButton
        Me.SrLabel11 = New SRCustomControls.SRLabel
        Me.SrLabel10 = New SRCustomControls.SRLabel
        Me.grdStates = New Janus.Windows.GridEX.GridEX
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.txtCities = New SRCustomControls.SRTextBox
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.salespeople = New Janus.Windows.UI.Tab.UITabPage
        Me.chkSeparateSheets = New SRCustomControls.SRCheckBox
        Me.frameSalespeopleOption = New System.Windows.Forms.Panel
        Me.optSalespeopleBoth = New SRCustomControls.SRRadioButton
        Me.optSalespeopleInDealCommis = New SRCustomControls.SRRadioButton
        Me.optSalespeopleOnDeal = New SRCustomControls.SRRadioButton
        Me.lblChooseSalespeople = New SRCustomControls.SRLabel
        Me.grdSalespeople = New Janus.Windows.GridEX.GridEX
        Me.lblSalespeople = New SRCustomControls.SRLabel
        Me.cmdCheckAllSalespeople = New SRCustomControls.SRButton
        Me.cmdUncheckAllSalespeople = New SRCustomControls.SRButton
        Me.Banks = New Janus.Windows.UI.Tab.UITabPage
        Me.SrLabel12 = New SRCustomControls.SRLabel
        Me.grdBanks = New Janus.Windows.GridEX.GridEX
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.cmdCheckAllBanks = New SRCustomControls.SRButton
        Me.cmdUnCheckAllBanks = New SRCustomControls.SRButton
        Me.frameExpectedClosingDate = New SRCustomControls.SRPanel
        Me.SrLabel17 = New SRCustomControls.SRLabel
        Me.SrLabel16 = New SRCustomControls.SRLabel
        Me.cmbExpectedClosingDateTo = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.ckExpectedClosingDate = New SRCustomControls.SRCheckBox
        Me.SrLabel15 = New SRCustomControls.SRLabel
        Me.SrLabel14 = New SRCustomControls.SRLabel
        Me.cmbExpectedClosingDateFrom = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.MainContact = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdCheckAllMainContact = New SRCustomControls.SRButton
        Me.cmdUnCheckAllMainContact = New SRCustomControls.SRButton
        Me.grdMainContact = New Janus.Windows.GridEX.GridEX
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.grdPhotos = New Janus.Windows.GridEX.GridEX
        Me.cmdUncheckAllPhotos = New SRCustomControls.SRButton
        Me.UiSortingTab = New Janus.Windows.UI.Tab.UITabPage
        Me.SrLabel21 = New SRCustomControls.SRLabel
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.optDesc1 = New SRCustomControls.SRRadioButton
        Me.optAsc1 = New SRCustomControls.SRRadioButton
        Me.cmbSort3 = New SRCustomControls.SRUIComboBox
        Me.cmbSort2 = New SRCustomControls.SRUIComboBox
        Me.cmbSort1 = New SRCustomControls.SRUIComboBox
        Me.lblSort3 = New SRCustomControls.SRLabel
        Me.lblSort2 = New SRCustomControls.SRLabel
        Me.lblSortOptions = New SRCustomControls.SRLabel
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox
        Me.optDesc2 = New SRCustomControls.SRRadioButton
        Me.optAsc2 = New SRCustomControls.SRRadioButton
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox
        Me.optDesc3 = New SRCustomControls.SRRadioButton
        Me.optAsc3 = New SRCustomControls.SRRadioButton
        Me.lblSort4 = New SRCustomControls.SRLabel
        Me.lblSort1 = New SRCustomControls.SRLabel
        Me.UiTabPage4 = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdCheckAllUsers = New SRCustomControls.SRButton
        Me.cmdUncheckAllUsers = New SRCustomControls.SRButton
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.grdUsers = New Janus.Windows.GridEX.GridEX
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.optOthersContacts = New SRCustomControls.SRRadioButton
        Me.optMyContacts = New SRCustomControls.SRRadioButton
        Me.optAllContacts = New SRCustomControls.SRRadioButton
        Me.SrLabel19 = New SRCustomControls.SRLabel
        Me.lblUsers = New SRCustomControls.SRLabel
        Me.uiPrintTab = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlReportCriteria = New SRCustomControls.SRPanel
        Me.txtReportCriteria = New SRCustomControls.SRTextBox
        Me.SrLabel22 = New SRCustomControls.SRLabel
        Me.lblReportCriteria = New SRCustomControls.SRLabel
        Me.progressBar = New Janus.Windows.EditControls.UIProgressBar
        Me.lblPrintOptions = New SRCustomControls.SRLabel
        Me.SrPanel1 = New SRCustomControls.SRPanel
        Me.rdbSaveSimple = New SRCustomControls.SRRadioButton
        Me.rdbSaveComputer = New SRCustomControls.SRRadioButton
        Me.rdbDisplay = New SRCustomControls.SRRadioButton
        Me.rdbEmail = New SRCustomControls.SRRadioButton
        Me.rdbPrint = New SRCustomControls.SRRadioButton
        Me.cmdPrevious = New SRCustomControls.SRButton
        Me.cmdNext = New SRCustomControls.SRButton
        Me.grdTransactionType = New Janus.Windows.GridEX.GridEX
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdFinish = New SRCustomControls.SRButton
        CType(Me.uiTabReportControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiTabReportControl.SuspendLayout()
        Me.UiTabPage5.SuspendLayout()
        Me.UiTabPage2.SuspendLayout()
        Me.framePropertyType.SuspendLayout()
        Me.frameCommissions.SuspendLayout()
        Me.uiReportTypeTab.SuspendLayout()
        Me.pnlShortLongFormat.SuspendLayout()
        Me.frameTransactionType.SuspendLayout()
        Me.uiCriteriaTab.SuspendLayout()
        CType(Me.grdHouseTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.status.SuspendLayout()
        CType(Me.grdStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStatus.SuspendLayout()
        CType(Me.grdstatusChangedTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage3.SuspendLayout()
        CType(Me.grdStates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.salespeople.SuspendLayout()
        Me.frameSalespeopleOption.SuspendLayout()
        CType(Me.grdSalespeople, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Banks.SuspendLayout()
        CType(Me.grdBanks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameExpectedClosingDate.SuspendLayout()
        Me.MainContact.SuspendLayout()
        CType(Me.grdMainContact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage1.SuspendLayout()
        CType(Me.grdPhotos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiSortingTab.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox3.SuspendLayout()
        Me.UiTabPage4.SuspendLayout()
        CType(Me.grdUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.uiPrintTab.SuspendLayout()
        Me.pnlReportCriteria.SuspendLayout()
        Me.SrPanel1.SuspendLayout()
        CType(Me.grdTransactionType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiTabReportControl
        '
        Me.uiTabReportControl.Controls.Add(Me.UiTabPage5)
        Me.uiTabReportControl.Controls.Add(Me.UiTabPage2)
        Me.uiTabReportControl.Controls.Add(Me.uiReportTypeTab)
        Me.uiTabReportControl.Controls.Add(Me.uiCriteriaTab)
        Me.uiTabReportControl.Controls.Add(Me.status)
        Me.uiTabReportControl.Controls.Add(Me.UiTabPage3)
        Me.uiTabReportControl.Controls.Add(Me.salespeople)
        Me.uiTabReportControl.Controls.Add(Me.Banks)
        Me.uiTabReportControl.Controls.Add(Me.MainContact)
        Me.uiTabReportControl.Controls.Add(Me.UiTabPage1)
        Me.uiTabReportControl.Controls.Add(Me.UiSortingTab)
        Me.uiTabReportControl.Controls.Add(Me.UiTabPage4)
        Me.uiTabReportControl.Controls.Add(Me.uiPrintTab)
        Me.uiTabReportControl.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiTabReportControl.Location = New System.Drawing.Point(5, 8)
        Me.uiTabReportControl.Name = "uiTabReportControl"
        Me.uiTabReportControl.Size = New System.Drawing.Size(344, 432)
        Me.uiTabReportControl.TabIndex = 1
        Me.uiTabReportControl.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage5, Me.UiTabPage2, Me.uiReportTypeTab, Me.uiCriteriaTab, Me.status, Me.UiTabPage3, Me.salespeople, Me.Banks, Me.MainContact, Me.UiTabPage1, Me.UiSortingTab, Me.UiTabPage4, Me.uiPrintTab})
        '
        'UiTabPage5
        '
        Me.UiTabPage5.Controls.Add(Me.cmdLoadMacro)
        Me.UiTabPage5.Controls.Add(Me.cmdDeleteMacro)
        Me.UiTabPage5.Controls.Add(Me.cmbReportCriteria)
        Me.UiTabPage5.Controls.Add(Me.SrLabel18)
        Me.UiTabPage5.Key = "ReportMacro"
        Me.UiTabPage5.Location = New System.Drawing.Point(1, 22)
        Me.UiTabPage5.Name = "UiTabPage5"
        Me.UiTabPage5.Size = New System.Drawing.Size(340, 407)
        Me.UiTabPage5.TabIndex = 12
        Me.UiTabPage5.Text = "Report Macro"
        '
        'cmdLoadMacro
        '
        Me.cmdLoadMacro.Enabled = False
        Me.cmdLoadMacro.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLoadMacro.Location = New System.Drawing.Point(96, 96)
        Me.cmdLoadMacro.Name = "cmdLoadMacro"
        Me.cmdLoadMacro.Size = New System.Drawing.Size(72, 25)
        Me.cmdLoadMacro.TabIndex = 9
        Me.cmdLoadMacro.Text = "Load"
        '
        'cmdDeleteMacro
        '
        Me.cmdDeleteMacro.Enabled = False
        Me.cmdDeleteMacro.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteMacro.Location = New System.Drawing.Point(184, 96)
        Me.cmdDeleteMacro.Name = "cmdDeleteMacro"
        Me.cmdDeleteMacro.Size = New System.Drawing.Size(72, 25)
        Me.cmdDeleteMacro.TabIndex = 8
        Me.cmdDeleteMacro.Text = "Delete "
        '
        'cmbReportCriteria
        '
        Me.cmbReportCriteria.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbReportCriteria.Location = New System.Drawing.Point(88, 64)
        Me.cmbReportCriteria.Name = "cmbReportCriteria"
        Me.cmbReportCriteria.Size = New System.Drawing.Size(176, 21)
        Me.cmbReportCriteria.TabIndex = 7
        '
        'SrLabel18
        '
        Me.SrLabel18.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel18.ForeColor = System.Drawing.Color.Black
        Me.SrLabel18.Location = New System.Drawing.Point(18, 24)
        Me.SrLabel18.Name = "SrLabel18"
        Me.SrLabel18.Size = New System.Drawing.Size(304, 24)
        Me.SrLabel18.TabIndex = 6
        Me.SrLabel18.Text = "Saved Report Criteria"
        Me.SrLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.SrLabel3)
        Me.UiTabPage2.Controls.Add(Me.framePropertyType)
        Me.UiTabPage2.Controls.Add(Me.frameCommissions)
        Me.UiTabPage2.Key = "PropertyReport"
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 22)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Size = New System.Drawing.Size(340, 407)
        Me.UiTabPage2.TabIndex = 4
        Me.UiTabPage2.Text = "PropertyReport"
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(16, 24)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(304, 24)
        Me.SrLabel3.TabIndex = 7
        Me.SrLabel3.Text = "What kind of report would you like to create?"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'framePropertyType
        '
        Me.framePropertyType.BackColor = System.Drawing.Color.Transparent
        Me.framePropertyType.Controls.Add(Me.rdbPropResidReport)
        Me.framePropertyType.Controls.Add(Me.rdbPropertyListReport)
        Me.framePropertyType.Location = New System.Drawing.Point(48, 56)
        Me.framePropertyType.Name = "framePropertyType"
        Me.framePropertyType.Size = New System.Drawing.Size(232, 72)
        Me.framePropertyType.TabIndex = 8
        '
        'rdbPropResidReport
        '
        Me.rdbPropResidReport.BackColor = System.Drawing.Color.Transparent
        Me.rdbPropResidReport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbPropResidReport.Location = New System.Drawing.Point(16, 37)
        Me.rdbPropResidReport.Name = "rdbPropResidReport"
        Me.rdbPropResidReport.Size = New System.Drawing.Size(200, 23)
        Me.rdbPropResidReport.TabIndex = 1
        Me.rdbPropResidReport.TabStop = False
        Me.rdbPropResidReport.Text = "Residential Property List"
        '
        'rdbPropertyListReport
        '
        Me.rdbPropertyListReport.BackColor = System.Drawing.Color.Transparent
        Me.rdbPropertyListReport.Checked = True
        Me.rdbPropertyListReport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbPropertyListReport.Location = New System.Drawing.Point(16, 13)
        Me.rdbPropertyListReport.Name = "rdbPropertyListReport"
        Me.rdbPropertyListReport.Size = New System.Drawing.Size(200, 16)
        Me.rdbPropertyListReport.TabIndex = 0
        Me.rdbPropertyListReport.Text = "Commercial Property List"
        '
        'frameCommissions
        '
        Me.frameCommissions.BackColor = System.Drawing.Color.Transparent
        Me.frameCommissions.Controls.Add(Me.optWithoutCommissions)
        Me.frameCommissions.Controls.Add(Me.optWithCommissions)
        Me.frameCommissions.Location = New System.Drawing.Point(40, 56)
        Me.frameCommissions.Name = "frameCommissions"
        Me.frameCommissions.Size = New System.Drawing.Size(264, 88)
        Me.frameCommissions.TabIndex = 28
        Me.frameCommissions.Visible = False
        '
        'optWithoutCommissions
        '
        Me.optWithoutCommissions.BackColor = System.Drawing.Color.Transparent
        Me.optWithoutCommissions.Checked = True
        Me.optWithoutCommissions.Location = New System.Drawing.Point(8, 48)
        Me.optWithoutCommissions.Name = "optWithoutCommissions"
        Me.optWithoutCommissions.Size = New System.Drawing.Size(216, 23)
        Me.optWithoutCommissions.TabIndex = 1
        Me.optWithoutCommissions.Text = "Report Without Commissions"
        '
        'optWithCommissions
        '
        Me.optWithCommissions.BackColor = System.Drawing.Color.Transparent
        Me.optWithCommissions.Location = New System.Drawing.Point(8, 16)
        Me.optWithCommissions.Name = "optWithCommissions"
        Me.optWithCommissions.Size = New System.Drawing.Size(208, 23)
        Me.optWithCommissions.TabIndex = 0
        Me.optWithCommissions.TabStop = False
        Me.optWithCommissions.Text = "Report With Commissions"
        '
        'uiReportTypeTab
        '
        Me.uiReportTypeTab.Controls.Add(Me.pnlShortLongFormat)
        Me.uiReportTypeTab.Controls.Add(Me.lblReportFormat)
        Me.uiReportTypeTab.Controls.Add(Me.frameTransactionType)
        Me.uiReportTypeTab.Location = New System.Drawing.Point(1, 22)
        Me.uiReportTypeTab.Name = "uiReportTypeTab"
        Me.uiReportTypeTab.Size = New System.Drawing.Size(340, 407)
        Me.uiReportTypeTab.TabIndex = 0
        Me.uiReportTypeTab.Text = "Report Type"
        '
        'pnlShortLongFormat
        '
        Me.pnlShortLongFormat.BackColor = System.Drawing.Color.Transparent
        Me.pnlShortLongFormat.Controls.Add(Me.rdbLongReport)
        Me.pnlShortLongFormat.Controls.Add(Me.rdbShortReport)
        Me.pnlShortLongFormat.Location = New System.Drawing.Point(54, 64)
        Me.pnlShortLongFormat.Name = "pnlShortLongFormat"
        Me.pnlShortLongFormat.Size = New System.Drawing.Size(232, 72)
        Me.pnlShortLongFormat.TabIndex = 6
        '
        'rdbLongReport
        '
        Me.rdbLongReport.BackColor = System.Drawing.Color.Transparent
        Me.rdbLongReport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbLongReport.Location = New System.Drawing.Point(64, 40)
        Me.rdbLongReport.Name = "rdbLongReport"
        Me.rdbLongReport.Size = New System.Drawing.Size(104, 23)
        Me.rdbLongReport.TabIndex = 1
        Me.rdbLongReport.TabStop = False
        Me.rdbLongReport.Text = "Long Format"
        '
        'rdbShortReport
        '
        Me.rdbShortReport.BackColor = System.Drawing.Color.Transparent
        Me.rdbShortReport.Checked = True
        Me.rdbShortReport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbShortReport.Location = New System.Drawing.Point(64, 16)
        Me.rdbShortReport.Name = "rdbShortReport"
        Me.rdbShortReport.Size = New System.Drawing.Size(96, 16)
        Me.rdbShortReport.TabIndex = 0
        Me.rdbShortReport.Text = "Short Format"
        '
        'lblReportFormat
        '
        Me.lblReportFormat.BackColor = System.Drawing.Color.Transparent
        Me.lblReportFormat.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReportFormat.ForeColor = System.Drawing.Color.Black
        Me.lblReportFormat.Location = New System.Drawing.Point(18, 32)
        Me.lblReportFormat.Name = "lblReportFormat"
        Me.lblReportFormat.Size = New System.Drawing.Size(304, 24)
        Me.lblReportFormat.TabIndex = 5
        Me.lblReportFormat.Text = "What kind of report would you like to create?"
        Me.lblReportFormat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frameTransactionType
        '
        Me.frameTransactionType.BackColor = System.Drawing.Color.Transparent
        Me.frameTransactionType.Controls.Add(Me.lblTransactionTypes)
        Me.frameTransactionType.Controls.Add(Me.chkFinancing)
        Me.frameTransactionType.Controls.Add(Me.chkBrokerage)
        Me.frameTransactionType.Controls.Add(Me.chkLeasing)
        Me.frameTransactionType.Location = New System.Drawing.Point(16, 160)
        Me.frameTransactionType.Name = "frameTransactionType"
        Me.frameTransactionType.Size = New System.Drawing.Size(312, 216)
        Me.frameTransactionType.TabIndex = 8
        '
        'lblTransactionTypes
        '
        Me.lblTransactionTypes.BackColor = System.Drawing.Color.Transparent
        Me.lblTransactionTypes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransactionTypes.ForeColor = System.Drawing.Color.Black
        Me.lblTransactionTypes.Location = New System.Drawing.Point(4, 8)
        Me.lblTransactionTypes.Name = "lblTransactionTypes"
        Me.lblTransactionTypes.Size = New System.Drawing.Size(304, 24)
        Me.lblTransactionTypes.TabIndex = 10
        Me.lblTransactionTypes.Text = "What transactions would you like to include?"
        Me.lblTransactionTypes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkFinancing
        '
        Me.chkFinancing.BackColor = System.Drawing.Color.Transparent
        Me.chkFinancing.Checked = True
        Me.chkFinancing.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFinancing.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFinancing.ForeColor = System.Drawing.Color.Black
        Me.chkFinancing.Location = New System.Drawing.Point(112, 40)
        Me.chkFinancing.Name = "chkFinancing"
        Me.chkFinancing.Size = New System.Drawing.Size(80, 23)
        Me.chkFinancing.TabIndex = 8
        Me.chkFinancing.Text = "Financing"
        '
        'chkBrokerage
        '
        Me.chkBrokerage.BackColor = System.Drawing.Color.Transparent
        Me.chkBrokerage.Checked = True
        Me.chkBrokerage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBrokerage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBrokerage.ForeColor = System.Drawing.Color.Black
        Me.chkBrokerage.Location = New System.Drawing.Point(16, 40)
        Me.chkBrokerage.Name = "chkBrokerage"
        Me.chkBrokerage.Size = New System.Drawing.Size(80, 23)
        Me.chkBrokerage.TabIndex = 7
        Me.chkBrokerage.Text = "Brokerage"
        '
        'chkLeasing
        '
        Me.chkLeasing.BackColor = System.Drawing.Color.Transparent
        Me.chkLeasing.Checked = True
        Me.chkLeasing.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLeasing.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLeasing.ForeColor = System.Drawing.Color.Black
        Me.chkLeasing.Location = New System.Drawing.Point(208, 40)
        Me.chkLeasing.Name = "chkLeasing"
        Me.chkLeasing.Size = New System.Drawing.Size(64, 23)
        Me.chkLeasing.TabIndex = 6
        Me.chkLeasing.Text = "Leasing"
        '
        'uiCriteriaTab
        '
        Me.uiCriteriaTab.Controls.Add(Me.lblHouseTypes)
        Me.uiCriteriaTab.Controls.Add(Me.cmdUncheckAllHouseTypes)
        Me.uiCriteriaTab.Controls.Add(Me.cmdCheckAllHouseTypes)
        Me.uiCriteriaTab.Controls.Add(Me.grdHouseTypes)
        Me.uiCriteriaTab.Controls.Add(Me.lblType)
        Me.uiCriteriaTab.Controls.Add(Me.cmdUncheckAllType)
        Me.uiCriteriaTab.Controls.Add(Me.cmdCheckAllType)
        Me.uiCriteriaTab.Controls.Add(Me.lblCriteria)
        Me.uiCriteriaTab.Controls.Add(Me.grdTypes)
        Me.uiCriteriaTab.Key = "Criteria"
        Me.uiCriteriaTab.Location = New System.Drawing.Point(1, 22)
        Me.uiCriteriaTab.Name = "uiCriteriaTab"
        Me.uiCriteriaTab.Size = New System.Drawing.Size(340, 407)
        Me.uiCriteriaTab.TabIndex = 1
        Me.uiCriteriaTab.Text = "Criteria"
        '
        'lblHouseTypes
        '
        Me.lblHouseTypes.BackColor = System.Drawing.Color.Transparent
        Me.lblHouseTypes.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHouseTypes.ForeColor = System.Drawing.Color.Black
        Me.lblHouseTypes.Location = New System.Drawing.Point(66, 224)
        Me.lblHouseTypes.Name = "lblHouseTypes"
        Me.lblHouseTypes.Size = New System.Drawing.Size(208, 16)
        Me.lblHouseTypes.TabIndex = 16
        Me.lblHouseTypes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHouseTypes.Visible = False
        '
        'cmdUncheckAllHouseTypes
        '
        Me.cmdUncheckAllHouseTypes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUncheckAllHouseTypes.Location = New System.Drawing.Point(168, 344)
        Me.cmdUncheckAllHouseTypes.Name = "cmdUncheckAllHouseTypes"
        Me.cmdUncheckAllHouseTypes.Size = New System.Drawing.Size(88, 25)
        Me.cmdUncheckAllHouseTypes.TabIndex = 15
        Me.cmdUncheckAllHouseTypes.Text = "Uncheck All"
        Me.cmdUncheckAllHouseTypes.Visible = False
        '
        'cmdCheckAllHouseTypes
        '
        Me.cmdCheckAllHouseTypes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCheckAllHouseTypes.Location = New System.Drawing.Point(72, 344)
        Me.cmdCheckAllHouseTypes.Name = "cmdCheckAllHouseTypes"
        Me.cmdCheckAllHouseTypes.Size = New System.Drawing.Size(88, 25)
        Me.cmdCheckAllHouseTypes.TabIndex = 14
        Me.cmdCheckAllHouseTypes.Text = "Check All"
        Me.cmdCheckAllHouseTypes.Visible = False
        '
        'grdHouseTypes
        '
        Me.grdHouseTypes.Location = New System.Drawing.Point(48, 248)
        Me.grdHouseTypes.Name = "grdHouseTypes"
        Me.grdHouseTypes.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdHouseTypes.Size = New System.Drawing.Size(240, 88)
        Me.grdHouseTypes.TabIndex = 13
        Me.grdHouseTypes.Visible = False
        '
        'lblType
        '
        Me.lblType.BackColor = System.Drawing.Color.Transparent
        Me.lblType.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblType.ForeColor = System.Drawing.Color.Black
        Me.lblType.Location = New System.Drawing.Point(64, 64)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(208, 16)
        Me.lblType.TabIndex = 12
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdUncheckAllType
        '
        Me.cmdUncheckAllType.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUncheckAllType.Location = New System.Drawing.Point(176, 184)
        Me.cmdUncheckAllType.Name = "cmdUncheckAllType"
        Me.cmdUncheckAllType.Size = New System.Drawing.Size(88, 25)
        Me.cmdUncheckAllType.TabIndex = 9
        Me.cmdUncheckAllType.Text = "Uncheck All"
        '
        'cmdCheckAllType
        '
        Me.cmdCheckAllType.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCheckAllType.Location = New System.Drawing.Point(80, 184)
        Me.cmdCheckAllType.Name = "cmdCheckAllType"
        Me.cmdCheckAllType.Size = New System.Drawing.Size(88, 25)
        Me.cmdCheckAllType.TabIndex = 8
        Me.cmdCheckAllType.Text = "Check All"
        '
        'lblCriteria
        '
        Me.lblCriteria.BackColor = System.Drawing.Color.Transparent
        Me.lblCriteria.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCriteria.ForeColor = System.Drawing.Color.Black
        Me.lblCriteria.Location = New System.Drawing.Point(24, 24)
        Me.lblCriteria.Name = "lblCriteria"
        Me.lblCriteria.Size = New System.Drawing.Size(304, 24)
        Me.lblCriteria.TabIndex = 3
        Me.lblCriteria.Text = "Please select from the criteria below:"
        Me.lblCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdTypes
        '
        Me.grdTypes.Location = New System.Drawing.Point(50, 88)
        Me.grdTypes.Name = "grdTypes"
        Me.grdTypes.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdTypes.Size = New System.Drawing.Size(240, 88)
        Me.grdTypes.TabIndex = 1
        '
        'status
        '
        Me.status.Controls.Add(Me.lblStatusCommentForProp)
        Me.status.Controls.Add(Me.lblStatus)
        Me.status.Controls.Add(Me.cmdCheckAllStatus)
        Me.status.Controls.Add(Me.cmdUncheckAllStatus)
        Me.status.Controls.Add(Me.grdStatus)
        Me.status.Controls.Add(Me.grpStatus)
        Me.status.Controls.Add(Me.cmbCurrentStatusChangedDateFrom)
        Me.status.Controls.Add(Me.lblCurrentStatusFrom)
        Me.status.Controls.Add(Me.lblCurrentStatusTo)
        Me.status.Controls.Add(Me.cmbCurrentStatusChangedDateTo)
        Me.status.Location = New System.Drawing.Point(1, 22)
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(340, 407)
        Me.status.TabIndex = 5
        Me.status.Text = "Status"
        '
        'lblStatusCommentForProp
        '
        Me.lblStatusCommentForProp.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusCommentForProp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusCommentForProp.ForeColor = System.Drawing.Color.Black
        Me.lblStatusCommentForProp.Location = New System.Drawing.Point(0, 3)
        Me.lblStatusCommentForProp.Name = "lblStatusCommentForProp"
        Me.lblStatusCommentForProp.Size = New System.Drawing.Size(339, 30)
        Me.lblStatusCommentForProp.TabIndex = 27
        Me.lblStatusCommentForProp.Text = "Choose one or more current statuses and the range of dates in which the transacti" & _
        "ons changed to that status:"
        Me.lblStatusCommentForProp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblStatusCommentForProp.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Black
        Me.lblStatus.Location = New System.Drawing.Point(42, 8)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(256, 16)
        Me.lblStatus.TabIndex = 17
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCheckAllStatus
        '
        Me.cmdCheckAllStatus.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCheckAllStatus.Location = New System.Drawing.Point(78, 144)
        Me.cmdCheckAllStatus.Name = "cmdCheckAllStatus"
        Me.cmdCheckAllStatus.Size = New System.Drawing.Size(88, 25)
        Me.cmdCheckAllStatus.TabIndex = 16
        Me.cmdCheckAllStatus.Text = "Check All"
        '
        'cmdUncheckAllStatus
        '
        Me.cmdUncheckAllStatus.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUncheckAllStatus.Location = New System.Drawing.Point(174, 144)
        Me.cmdUncheckAllStatus.Name = "cmdUncheckAllStatus"
        Me.cmdUncheckAllStatus.Size = New System.Drawing.Size(88, 25)
        Me.cmdUncheckAllStatus.TabIndex = 15
        Me.cmdUncheckAllStatus.Text = "Uncheck All"
        '
        'grdStatus
        '
        Me.grdStatus.Location = New System.Drawing.Point(18, 33)
        Me.grdStatus.Name = "grdStatus"
        Me.grdStatus.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdStatus.Size = New System.Drawing.Size(304, 108)
        Me.grdStatus.TabIndex = 14
        '
        'grpStatus
        '
        Me.grpStatus.BackColor = System.Drawing.Color.Transparent
        Me.grpStatus.Controls.Add(Me.SrLabel7)
        Me.grpStatus.Controls.Add(Me.lblStatusChangedTo)
        Me.grpStatus.Controls.Add(Me.lblStatusTo)
        Me.grpStatus.Controls.Add(Me.lblStatusFrom)
        Me.grpStatus.Controls.Add(Me.cmbStatusChangedDateTo)
        Me.grpStatus.Controls.Add(Me.cmbStatusChangedDateFrom)
        Me.grpStatus.Controls.Add(Me.cmdCheckAllStatusChangedTo)
        Me.grpStatus.Controls.Add(Me.cmdUncheckAllStatusChangedTo)
        Me.grpStatus.Controls.Add(Me.grdstatusChangedTo)
        Me.grpStatus.Location = New System.Drawing.Point(6, 198)
        Me.grpStatus.Name = "grpStatus"
        Me.grpStatus.Size = New System.Drawing.Size(328, 216)
        Me.grpStatus.TabIndex = 26
        Me.grpStatus.TabStop = False
        Me.grpStatus.Visible = False
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(12, 24)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(304, 24)
        Me.SrLabel7.TabIndex = 34
        Me.SrLabel7.Text = "Choose one or more status change events and the range of dates for which they happ" & _
        "ened:"
        Me.SrLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatusChangedTo
        '
        Me.lblStatusChangedTo.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusChangedTo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusChangedTo.ForeColor = System.Drawing.Color.Black
        Me.lblStatusChangedTo.Location = New System.Drawing.Point(42, 6)
        Me.lblStatusChangedTo.Name = "lblStatusChangedTo"
        Me.lblStatusChangedTo.Size = New System.Drawing.Size(232, 16)
        Me.lblStatusChangedTo.TabIndex = 33
        Me.lblStatusChangedTo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatusTo
        '
        Me.lblStatusTo.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusTo.ForeColor = System.Drawing.Color.Black
        Me.lblStatusTo.Location = New System.Drawing.Point(176, 180)
        Me.lblStatusTo.Name = "lblStatusTo"
        Me.lblStatusTo.Size = New System.Drawing.Size(24, 16)
        Me.lblStatusTo.TabIndex = 32
        Me.lblStatusTo.Text = "To:"
        '
        'lblStatusFrom
        '
        Me.lblStatusFrom.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusFrom.ForeColor = System.Drawing.Color.Black
        Me.lblStatusFrom.Location = New System.Drawing.Point(0, 180)
        Me.lblStatusFrom.Name = "lblStatusFrom"
        Me.lblStatusFrom.Size = New System.Drawing.Size(40, 16)
        Me.lblStatusFrom.TabIndex = 31
        Me.lblStatusFrom.Text = "From:"
        '
        'cmbStatusChangedDateTo
        '
        '
        '
        '
        Me.cmbStatusChangedDateTo.DropDownCalendar.FirstMonth = New Date(2006, 7, 1, 0, 0, 0, 0)
        Me.cmbStatusChangedDateTo.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.cmbStatusChangedDateTo.DropDownCalendar.Name = ""
        Me.cmbStatusChangedDateTo.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.cmbStatusChangedDateTo.DropDownCalendar.TabIndex = 0
        Me.cmbStatusChangedDateTo.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        Me.cmbStatusChangedDateTo.Location = New System.Drawing.Point(200, 180)
        Me.cmbStatusChangedDateTo.Name = "cmbStatusChangedDateTo"
        Me.cmbStatusChangedDateTo.Size = New System.Drawing.Size(112, 21)
        Me.cmbStatusChangedDateTo.TabIndex = 30
        Me.cmbStatusChangedDateTo.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        Me.cmbStatusChangedDateTo.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        '
        'cmbStatusChangedDateFrom
        '
        '
        '
        '
        Me.cmbStatusChangedDateFrom.DropDownCalendar.FirstMonth = New Date(2006, 7, 1, 0, 0, 0, 0)
        Me.cmbStatusChangedDateFrom.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.cmbStatusChangedDateFrom.DropDownCalendar.Name = ""
        Me.cmbStatusChangedDateFrom.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.cmbStatusChangedDateFrom.DropDownCalendar.TabIndex = 0
        Me.cmbStatusChangedDateFrom.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        Me.cmbStatusChangedDateFrom.Location = New System.Drawing.Point(40, 180)
        Me.cmbStatusChangedDateFrom.Name = "cmbStatusChangedDateFrom"
        Me.cmbStatusChangedDateFrom.Size = New System.Drawing.Size(112, 21)
        Me.cmbStatusChangedDateFrom.TabIndex = 29
        Me.cmbStatusChangedDateFrom.Value = New Date(1990, 1, 1, 0, 0, 0, 0)
        Me.cmbStatusChangedDateFrom.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        '
        'cmdCheckAllStatusChangedTo
        '
        Me.cmdCheckAllStatusChangedTo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCheckAllStatusChangedTo.Location = New System.Drawing.Point(72, 150)
        Me.cmdCheckAllStatusChangedTo.Name = "cmdCheckAllStatusChangedTo"
        Me.cmdCheckAllStatusChangedTo.Size = New System.Drawing.Size(88, 24)
        Me.cmdCheckAllStatusChangedTo.TabIndex = 28
        Me.cmdCheckAllStatusChangedTo.Text = "Check All"
        '
        'cmdUncheckAllStatusChangedTo
        '
        Me.cmdUncheckAllStatusChangedTo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUncheckAllStatusChangedTo.Location = New System.Drawing.Point(172, 150)
        Me.cmdUncheckAllStatusChangedTo.Name = "cmdUncheckAllStatusChangedTo"
        Me.cmdUncheckAllStatusChangedTo.Size = New System.Drawing.Size(88, 24)
        Me.cmdUncheckAllStatusChangedTo.TabIndex = 27
        Me.cmdUncheckAllStatusChangedTo.Text = "Uncheck All"
        '
        'grdstatusChangedTo
        '
        Me.grdstatusChangedTo.Location = New System.Drawing.Point(16, 48)
        Me.grdstatusChangedTo.Name = "grdstatusChangedTo"
        Me.grdstatusChangedTo.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdstatusChangedTo.Size = New System.Drawing.Size(296, 96)
        Me.grdstatusChangedTo.TabIndex = 26
        '
        'cmbCurrentStatusChangedDateFrom
        '
        '
        '
        '
        Me.cmbCurrentStatusChangedDateFrom.DropDownCalendar.FirstMonth = New Date(2006, 7, 1, 0, 0, 0, 0)
        Me.cmbCurrentStatusChangedDateFrom.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.cmbCurrentStatusChangedDateFrom.DropDownCalendar.Name = ""
        Me.cmbCurrentStatusChangedDateFrom.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.cmbCurrentStatusChangedDateFrom.DropDownCalendar.TabIndex = 0
        Me.cmbCurrentStatusChangedDateFrom.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        Me.cmbCurrentStatusChangedDateFrom.Location = New System.Drawing.Point(48, 174)
        Me.cmbCurrentStatusChangedDateFrom.Name = "cmbCurrentStatusChangedDateFrom"
        Me.cmbCurrentStatusChangedDateFrom.Size = New System.Drawing.Size(112, 21)
        Me.cmbCurrentStatusChangedDateFrom.TabIndex = 35
        Me.cmbCurrentStatusChangedDateFrom.Value = New Date(1990, 1, 1, 0, 0, 0, 0)
        Me.cmbCurrentStatusChangedDateFrom.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        '
        'lblCurrentStatusFrom
        '
        Me.lblCurrentStatusFrom.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentStatusFrom.ForeColor = System.Drawing.Color.Black
        Me.lblCurrentStatusFrom.Location = New System.Drawing.Point(6, 174)
        Me.lblCurrentStatusFrom.Name = "lblCurrentStatusFrom"
        Me.lblCurrentStatusFrom.Size = New System.Drawing.Size(40, 16)
        Me.lblCurrentStatusFrom.TabIndex = 37
        Me.lblCurrentStatusFrom.Text = "From:"
        '
        'lblCurrentStatusTo
        '
        Me.lblCurrentStatusTo.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentStatusTo.ForeColor = System.Drawing.Color.Black
        Me.lblCurrentStatusTo.Location = New System.Drawing.Point(180, 174)
        Me.lblCurrentStatusTo.Name = "lblCurrentStatusTo"
        Me.lblCurrentStatusTo.Size = New System.Drawing.Size(24, 16)
        Me.lblCurrentStatusTo.TabIndex = 38
        Me.lblCurrentStatusTo.Text = "To:"
        '
        'cmbCurrentStatusChangedDateTo
        '
        '
        '
        '
        Me.cmbCurrentStatusChangedDateTo.DropDownCalendar.FirstMonth = New Date(2006, 7, 1, 0, 0, 0, 0)
        Me.cmbCurrentStatusChangedDateTo.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.cmbCurrentStatusChangedDateTo.DropDownCalendar.Name = ""
        Me.cmbCurrentStatusChangedDateTo.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.cmbCurrentStatusChangedDateTo.DropDownCalendar.TabIndex = 0
        Me.cmbCurrentStatusChangedDateTo.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        Me.cmbCurrentStatusChangedDateTo.Location = New System.Drawing.Point(204, 174)
        Me.cmbCurrentStatusChangedDateTo.Name = "cmbCurrentStatusChangedDateTo"
        Me.cmbCurrentStatusChangedDateTo.Size = New System.Drawing.Size(112, 21)
        Me.cmbCurrentStatusChangedDateTo.TabIndex = 36
        Me.cmbCurrentStatusChangedDateTo.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        Me.cmbCurrentStatusChangedDateTo.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        '
        'UiTabPage3
        '
        Me.UiTabPage3.Controls.Add(Me.cmdUnCheckAllSates)
        Me.UiTabPage3.Controls.Add(Me.cmdCheckAllSates)
        Me.UiTabPage3.Controls.Add(Me.SrLabel11)
        Me.UiTabPage3.Controls.Add(Me.SrLabel10)
        Me.UiTabPage3.Controls.Add(Me.grdStates)
        Me.UiTabPage3.Controls.Add(Me.SrLabel9)
        Me.UiTabPage3.Controls.Add(Me.txtCities)
        Me.UiTabPage3.Controls.Add(Me.SrLabel8)
        Me.UiTabPage3.Controls.Add(Me.SrLabel6)
        Me.UiTabPage3.Location = New System.Drawing.Point(1, 22)
        Me.UiTabPage3.Name = "UiTabPage3"
        Me.UiTabPage3.Size = New System.Drawing.Size(340, 407)
        Me.UiTabPage3.TabIndex = 8
        Me.UiTabPage3.Text = "CityState"
        '
        'cmdUnCheckAllSates
        '
        Me.cmdUnCheckAllSates.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUnCheckAllSates.Location = New System.Drawing.Point(192, 312)
        Me.cmdUnCheckAllSates.Name = "cmdUnCheckAllSates"
        Me.cmdUnCheckAllSates.Size = New System.Drawing.Size(88, 25)
        Me.cmdUnCheckAllSates.TabIndex = 34
        Me.cmdUnCheckAllSates.Text = "Uncheck All"
        '
        'cmdCheckAllSates
        '
        Me.cmdCheckAllSates.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCheckAllSates.Location = New System.Drawing.Point(96, 312)
        Me.cmdCheckAllSates.Name = "cmdCheckAllSates"
        Me.cmdCheckAllSates.Size = New System.Drawing.Size(88, 25)
        Me.cmdCheckAllSates.TabIndex = 33
        Me.cmdCheckAllSates.Text = "Check All"
        '
        'SrLabel11
        '
        Me.SrLabel11.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel11.ForeColor = System.Drawing.Color.Black
        Me.SrLabel11.Location = New System.Drawing.Point(34, 128)
        Me.SrLabel11.Name = "SrLabel11"
        Me.SrLabel11.Size = New System.Drawing.Size(272, 24)
        Me.SrLabel11.TabIndex = 32
        Me.SrLabel11.Text = "Note: To search for more than one city, separate them with commas."
        Me.SrLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel10
        '
        Me.SrLabel10.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel10.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel10.ForeColor = System.Drawing.Color.Black
        Me.SrLabel10.Location = New System.Drawing.Point(63, 208)
        Me.SrLabel10.Name = "SrLabel10"
        Me.SrLabel10.Size = New System.Drawing.Size(48, 16)
        Me.SrLabel10.TabIndex = 31
        Me.SrLabel10.Text = "State:"
        Me.SrLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdStates
        '
        Me.grdStates.Location = New System.Drawing.Point(127, 200)
        Me.grdStates.Name = "grdStates"
        Me.grdStates.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdStates.Size = New System.Drawing.Size(150, 104)
        Me.grdStates.TabIndex = 30
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(70, 96)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(42, 16)
        Me.SrLabel9.TabIndex = 29
        Me.SrLabel9.Text = "City:"
        Me.SrLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCities
        '
        Me.txtCities.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCities.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCities.Location = New System.Drawing.Point(126, 96)
        Me.txtCities.Name = "txtCities"
        Me.txtCities.Size = New System.Drawing.Size(144, 21)
        Me.txtCities.TabIndex = 28
        Me.txtCities.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(24, 56)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(304, 24)
        Me.SrLabel8.TabIndex = 27
        Me.SrLabel8.Text = "Please select the city or state in which the property is located."
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(54, 24)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(232, 16)
        Me.SrLabel6.TabIndex = 22
        Me.SrLabel6.Text = "City/State"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'salespeople
        '
        Me.salespeople.Controls.Add(Me.chkSeparateSheets)
        Me.salespeople.Controls.Add(Me.frameSalespeopleOption)
        Me.salespeople.Controls.Add(Me.lblChooseSalespeople)
        Me.salespeople.Controls.Add(Me.grdSalespeople)
        Me.salespeople.Controls.Add(Me.lblSalespeople)
        Me.salespeople.Controls.Add(Me.cmdCheckAllSalespeople)
        Me.salespeople.Controls.Add(Me.cmdUncheckAllSalespeople)
        Me.salespeople.Location = New System.Drawing.Point(1, 22)
        Me.salespeople.Name = "salespeople"
        Me.salespeople.Size = New System.Drawing.Size(340, 407)
        Me.salespeople.TabIndex = 6
        Me.salespeople.Text = "Salespeople"
        '
        'chkSeparateSheets
        '
        Me.chkSeparateSheets.BackColor = System.Drawing.Color.Transparent
        Me.chkSeparateSheets.ForeColor = System.Drawing.Color.Black
        Me.chkSeparateSheets.Location = New System.Drawing.Point(16, 368)
        Me.chkSeparateSheets.Name = "chkSeparateSheets"
        Me.chkSeparateSheets.Size = New System.Drawing.Size(176, 23)
        Me.chkSeparateSheets.TabIndex = 28
        Me.chkSeparateSheets.Text = "Print Separate Sheets"
        Me.chkSeparateSheets.Visible = False
        '
        'frameSalespeopleOption
        '
        Me.frameSalespeopleOption.BackColor = System.Drawing.Color.Transparent
        Me.frameSalespeopleOption.Controls.Add(Me.optSalespeopleBoth)
        Me.frameSalespeopleOption.Controls.Add(Me.optSalespeopleInDealCommis)
        Me.frameSalespeopleOption.Controls.Add(Me.optSalespeopleOnDeal)
        Me.frameSalespeopleOption.Location = New System.Drawing.Point(0, 232)
        Me.frameSalespeopleOption.Name = "frameSalespeopleOption"
        Me.frameSalespeopleOption.Size = New System.Drawing.Size(344, 120)
        Me.frameSalespeopleOption.TabIndex = 27
        '
        'optSalespeopleBoth
        '
        Me.optSalespeopleBoth.BackColor = System.Drawing.Color.Transparent
        Me.optSalespeopleBoth.Location = New System.Drawing.Point(8, 72)
        Me.optSalespeopleBoth.Name = "optSalespeopleBoth"
        Me.optSalespeopleBoth.Size = New System.Drawing.Size(328, 23)
        Me.optSalespeopleBoth.TabIndex = 27
        Me.optSalespeopleBoth.TabStop = False
        Me.optSalespeopleBoth.Text = "Both"
        '
        'optSalespeopleInDealCommis
        '
        Me.optSalespeopleInDealCommis.BackColor = System.Drawing.Color.Transparent
        Me.optSalespeopleInDealCommis.Location = New System.Drawing.Point(8, 48)
        Me.optSalespeopleInDealCommis.Name = "optSalespeopleInDealCommis"
        Me.optSalespeopleInDealCommis.Size = New System.Drawing.Size(328, 23)
        Me.optSalespeopleInDealCommis.TabIndex = 26
        Me.optSalespeopleInDealCommis.TabStop = False
        Me.optSalespeopleInDealCommis.Text = "Salespeople participating in the deal commissions"
        '
        'optSalespeopleOnDeal
        '
        Me.optSalespeopleOnDeal.BackColor = System.Drawing.Color.Transparent
        Me.optSalespeopleOnDeal.Checked = True
        Me.optSalespeopleOnDeal.Location = New System.Drawing.Point(8, 24)
        Me.optSalespeopleOnDeal.Name = "optSalespeopleOnDeal"
        Me.optSalespeopleOnDeal.Size = New System.Drawing.Size(328, 23)
        Me.optSalespeopleOnDeal.TabIndex = 25
        Me.optSalespeopleOnDeal.Text = "Salespeople that are on the deal"
        '
        'lblChooseSalespeople
        '
        Me.lblChooseSalespeople.BackColor = System.Drawing.Color.Transparent
        Me.lblChooseSalespeople.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChooseSalespeople.ForeColor = System.Drawing.Color.Black
        Me.lblChooseSalespeople.Location = New System.Drawing.Point(2, 40)
        Me.lblChooseSalespeople.Name = "lblChooseSalespeople"
        Me.lblChooseSalespeople.Size = New System.Drawing.Size(336, 24)
        Me.lblChooseSalespeople.TabIndex = 26
        Me.lblChooseSalespeople.Text = "Please select the salespeople that are on the transaction:"
        Me.lblChooseSalespeople.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdSalespeople
        '
        Me.grdSalespeople.Location = New System.Drawing.Point(8, 64)
        Me.grdSalespeople.Name = "grdSalespeople"
        Me.grdSalespeople.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdSalespeople.Size = New System.Drawing.Size(328, 128)
        Me.grdSalespeople.TabIndex = 25
        '
        'lblSalespeople
        '
        Me.lblSalespeople.BackColor = System.Drawing.Color.Transparent
        Me.lblSalespeople.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSalespeople.ForeColor = System.Drawing.Color.Black
        Me.lblSalespeople.Location = New System.Drawing.Point(54, 16)
        Me.lblSalespeople.Name = "lblSalespeople"
        Me.lblSalespeople.Size = New System.Drawing.Size(232, 16)
        Me.lblSalespeople.TabIndex = 21
        Me.lblSalespeople.Text = "Salespeople"
        Me.lblSalespeople.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCheckAllSalespeople
        '
        Me.cmdCheckAllSalespeople.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCheckAllSalespeople.Location = New System.Drawing.Point(78, 200)
        Me.cmdCheckAllSalespeople.Name = "cmdCheckAllSalespeople"
        Me.cmdCheckAllSalespeople.Size = New System.Drawing.Size(88, 25)
        Me.cmdCheckAllSalespeople.TabIndex = 20
        Me.cmdCheckAllSalespeople.Text = "Check All"
        '
        'cmdUncheckAllSalespeople
        '
        Me.cmdUncheckAllSalespeople.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUncheckAllSalespeople.Location = New System.Drawing.Point(174, 200)
        Me.cmdUncheckAllSalespeople.Name = "cmdUncheckAllSalespeople"
        Me.cmdUncheckAllSalespeople.Size = New System.Drawing.Size(88, 25)
        Me.cmdUncheckAllSalespeople.TabIndex = 19
        Me.cmdUncheckAllSalespeople.Text = "Uncheck All"
        '
        'Banks
        '
        Me.Banks.Controls.Add(Me.SrLabel12)
        Me.Banks.Controls.Add(Me.grdBanks)
        Me.Banks.Controls.Add(Me.SrLabel13)
        Me.Banks.Controls.Add(Me.cmdCheckAllBanks)
        Me.Banks.Controls.Add(Me.cmdUnCheckAllBanks)
        Me.Banks.Controls.Add(Me.frameExpectedClosingDate)
        Me.Banks.Location = New System.Drawing.Point(1, 22)
        Me.Banks.Name = "Banks"
        Me.Banks.Size = New System.Drawing.Size(340, 407)
        Me.Banks.TabIndex = 9
        Me.Banks.Text = "Banks"
        '
        'SrLabel12
        '
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(16, 40)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.Size = New System.Drawing.Size(304, 24)
        Me.SrLabel12.TabIndex = 31
        Me.SrLabel12.Text = "Please select the Banks/Lenders that are on the deal:"
        Me.SrLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdBanks
        '
        Me.grdBanks.Location = New System.Drawing.Point(8, 64)
        Me.grdBanks.Name = "grdBanks"
        Me.grdBanks.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdBanks.Size = New System.Drawing.Size(328, 128)
        Me.grdBanks.TabIndex = 30
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(54, 16)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(232, 16)
        Me.SrLabel13.TabIndex = 29
        Me.SrLabel13.Text = "Banks"
        Me.SrLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCheckAllBanks
        '
        Me.cmdCheckAllBanks.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCheckAllBanks.Location = New System.Drawing.Point(78, 200)
        Me.cmdCheckAllBanks.Name = "cmdCheckAllBanks"
        Me.cmdCheckAllBanks.Size = New System.Drawing.Size(88, 25)
        Me.cmdCheckAllBanks.TabIndex = 28
        Me.cmdCheckAllBanks.Text = "Check All"
        '
        'cmdUnCheckAllBanks
        '
        Me.cmdUnCheckAllBanks.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUnCheckAllBanks.Location = New System.Drawing.Point(174, 200)
        Me.cmdUnCheckAllBanks.Name = "cmdUnCheckAllBanks"
        Me.cmdUnCheckAllBanks.Size = New System.Drawing.Size(88, 25)
        Me.cmdUnCheckAllBanks.TabIndex = 27
        Me.cmdUnCheckAllBanks.Text = "Uncheck All"
        '
        'frameExpectedClosingDate
        '
        Me.frameExpectedClosingDate.BackColor = System.Drawing.Color.Transparent
        Me.frameExpectedClosingDate.Controls.Add(Me.SrLabel17)
        Me.frameExpectedClosingDate.Controls.Add(Me.SrLabel16)
        Me.frameExpectedClosingDate.Controls.Add(Me.cmbExpectedClosingDateTo)
        Me.frameExpectedClosingDate.Controls.Add(Me.ckExpectedClosingDate)
        Me.frameExpectedClosingDate.Controls.Add(Me.SrLabel15)
        Me.frameExpectedClosingDate.Controls.Add(Me.SrLabel14)
        Me.frameExpectedClosingDate.Controls.Add(Me.cmbExpectedClosingDateFrom)
        Me.frameExpectedClosingDate.Location = New System.Drawing.Point(0, 232)
        Me.frameExpectedClosingDate.Name = "frameExpectedClosingDate"
        Me.frameExpectedClosingDate.Size = New System.Drawing.Size(336, 144)
        Me.frameExpectedClosingDate.TabIndex = 40
        Me.frameExpectedClosingDate.Visible = False
        '
        'SrLabel17
        '
        Me.SrLabel17.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel17.ForeColor = System.Drawing.Color.Black
        Me.SrLabel17.Location = New System.Drawing.Point(184, 112)
        Me.SrLabel17.Name = "SrLabel17"
        Me.SrLabel17.Size = New System.Drawing.Size(24, 16)
        Me.SrLabel17.TabIndex = 46
        Me.SrLabel17.Text = "To:"
        '
        'SrLabel16
        '
        Me.SrLabel16.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel16.ForeColor = System.Drawing.Color.Black
        Me.SrLabel16.Location = New System.Drawing.Point(16, 112)
        Me.SrLabel16.Name = "SrLabel16"
        Me.SrLabel16.Size = New System.Drawing.Size(40, 16)
        Me.SrLabel16.TabIndex = 45
        Me.SrLabel16.Text = "From:"
        '
        'cmbExpectedClosingDateTo
        '
        '
        '
        '
        Me.cmbExpectedClosingDateTo.DropDownCalendar.FirstMonth = New Date(2006, 7, 1, 0, 0, 0, 0)
        Me.cmbExpectedClosingDateTo.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.cmbExpectedClosingDateTo.DropDownCalendar.Name = ""
        Me.cmbExpectedClosingDateTo.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.cmbExpectedClosingDateTo.DropDownCalendar.TabIndex = 0
        Me.cmbExpectedClosingDateTo.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        Me.cmbExpectedClosingDateTo.Location = New System.Drawing.Point(216, 112)
        Me.cmbExpectedClosingDateTo.Name = "cmbExpectedClosingDateTo"
        Me.cmbExpectedClosingDateTo.Size = New System.Drawing.Size(112, 21)
        Me.cmbExpectedClosingDateTo.TabIndex = 44
        Me.cmbExpectedClosingDateTo.Value = New Date(1990, 1, 1, 0, 0, 0, 0)
        Me.cmbExpectedClosingDateTo.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        '
        'ckExpectedClosingDate
        '
        Me.ckExpectedClosingDate.BackColor = System.Drawing.Color.Transparent
        Me.ckExpectedClosingDate.ForeColor = System.Drawing.Color.Black
        Me.ckExpectedClosingDate.Location = New System.Drawing.Point(16, 80)
        Me.ckExpectedClosingDate.Name = "ckExpectedClosingDate"
        Me.ckExpectedClosingDate.Size = New System.Drawing.Size(152, 23)
        Me.ckExpectedClosingDate.TabIndex = 43
        Me.ckExpectedClosingDate.Text = "Expected Closing Date"
        '
        'SrLabel15
        '
        Me.SrLabel15.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel15.ForeColor = System.Drawing.Color.Black
        Me.SrLabel15.Location = New System.Drawing.Point(24, 40)
        Me.SrLabel15.Name = "SrLabel15"
        Me.SrLabel15.Size = New System.Drawing.Size(304, 24)
        Me.SrLabel15.TabIndex = 42
        Me.SrLabel15.Text = "Check off if you'd like to include an Expected Closing Date as part of the criter" & _
        "ia."
        Me.SrLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel14
        '
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.Location = New System.Drawing.Point(64, 16)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(232, 16)
        Me.SrLabel14.TabIndex = 41
        Me.SrLabel14.Text = "Expected Closing Date"
        Me.SrLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbExpectedClosingDateFrom
        '
        '
        '
        '
        Me.cmbExpectedClosingDateFrom.DropDownCalendar.FirstMonth = New Date(2006, 7, 1, 0, 0, 0, 0)
        Me.cmbExpectedClosingDateFrom.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.cmbExpectedClosingDateFrom.DropDownCalendar.Name = ""
        Me.cmbExpectedClosingDateFrom.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.cmbExpectedClosingDateFrom.DropDownCalendar.TabIndex = 0
        Me.cmbExpectedClosingDateFrom.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        Me.cmbExpectedClosingDateFrom.Location = New System.Drawing.Point(56, 112)
        Me.cmbExpectedClosingDateFrom.Name = "cmbExpectedClosingDateFrom"
        Me.cmbExpectedClosingDateFrom.Size = New System.Drawing.Size(112, 21)
        Me.cmbExpectedClosingDateFrom.TabIndex = 40
        Me.cmbExpectedClosingDateFrom.Value = New Date(1990, 1, 1, 0, 0, 0, 0)
        Me.cmbExpectedClosingDateFrom.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        '
        'MainContact
        '
        Me.MainContact.Controls.Add(Me.cmdCheckAllMainContact)
        Me.MainContact.Controls.Add(Me.cmdUnCheckAllMainContact)
        Me.MainContact.Controls.Add(Me.grdMainContact)
        Me.MainContact.Controls.Add(Me.SrLabel4)
        Me.MainContact.Location = New System.Drawing.Point(1, 22)
        Me.MainContact.Name = "MainContact"
        Me.MainContact.Size = New System.Drawing.Size(340, 407)
        Me.MainContact.TabIndex = 7
        Me.MainContact.Text = "Main Contact"
        '
        'cmdCheckAllMainContact
        '
        Me.cmdCheckAllMainContact.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCheckAllMainContact.Location = New System.Drawing.Point(78, 200)
        Me.cmdCheckAllMainContact.Name = "cmdCheckAllMainContact"
        Me.cmdCheckAllMainContact.Size = New System.Drawing.Size(88, 25)
        Me.cmdCheckAllMainContact.TabIndex = 28
        Me.cmdCheckAllMainContact.Text = "Check All"
        '
        'cmdUnCheckAllMainContact
        '
        Me.cmdUnCheckAllMainContact.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUnCheckAllMainContact.Location = New System.Drawing.Point(174, 200)
        Me.cmdUnCheckAllMainContact.Name = "cmdUnCheckAllMainContact"
        Me.cmdUnCheckAllMainContact.Size = New System.Drawing.Size(88, 25)
        Me.cmdUnCheckAllMainContact.TabIndex = 27
        Me.cmdUnCheckAllMainContact.Text = "Uncheck All"
        '
        'grdMainContact
        '
        Me.grdMainContact.Location = New System.Drawing.Point(8, 64)
        Me.grdMainContact.Name = "grdMainContact"
        Me.grdMainContact.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdMainContact.Size = New System.Drawing.Size(328, 128)
        Me.grdMainContact.TabIndex = 26
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(56, 24)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(232, 16)
        Me.SrLabel4.TabIndex = 22
        Me.SrLabel4.Text = "Main Contact"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.SrLabel2)
        Me.UiTabPage1.Controls.Add(Me.grdPhotos)
        Me.UiTabPage1.Controls.Add(Me.cmdUncheckAllPhotos)
        Me.UiTabPage1.Key = "Photos"
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 22)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Size = New System.Drawing.Size(340, 407)
        Me.UiTabPage1.TabIndex = 3
        Me.UiTabPage1.Text = "Photos"
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(18, 16)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(304, 32)
        Me.SrLabel2.TabIndex = 4
        Me.SrLabel2.Text = "Please select the photos you'd like to show on the report. You may select up to 4 " & _
        "photos."
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdPhotos
        '
        Me.grdPhotos.Location = New System.Drawing.Point(50, 64)
        Me.grdPhotos.Name = "grdPhotos"
        Me.grdPhotos.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdPhotos.Size = New System.Drawing.Size(240, 136)
        Me.grdPhotos.TabIndex = 4
        '
        'cmdUncheckAllPhotos
        '
        Me.cmdUncheckAllPhotos.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUncheckAllPhotos.Location = New System.Drawing.Point(126, 208)
        Me.cmdUncheckAllPhotos.Name = "cmdUncheckAllPhotos"
        Me.cmdUncheckAllPhotos.Size = New System.Drawing.Size(88, 25)
        Me.cmdUncheckAllPhotos.TabIndex = 10
        Me.cmdUncheckAllPhotos.Text = "Uncheck All"
        '
        'UiSortingTab
        '
        Me.UiSortingTab.Controls.Add(Me.SrLabel21)
        Me.UiSortingTab.Controls.Add(Me.UiGroupBox1)
        Me.UiSortingTab.Controls.Add(Me.cmbSort3)
        Me.UiSortingTab.Controls.Add(Me.cmbSort2)
        Me.UiSortingTab.Controls.Add(Me.cmbSort1)
        Me.UiSortingTab.Controls.Add(Me.lblSort3)
        Me.UiSortingTab.Controls.Add(Me.lblSort2)
        Me.UiSortingTab.Controls.Add(Me.lblSortOptions)
        Me.UiSortingTab.Controls.Add(Me.UiGroupBox2)
        Me.UiSortingTab.Controls.Add(Me.UiGroupBox3)
        Me.UiSortingTab.Controls.Add(Me.lblSort4)
        Me.UiSortingTab.Controls.Add(Me.lblSort1)
        Me.UiSortingTab.Key = "Sorting"
        Me.UiSortingTab.Location = New System.Drawing.Point(1, 22)
        Me.UiSortingTab.Name = "UiSortingTab"
        Me.UiSortingTab.Size = New System.Drawing.Size(340, 407)
        Me.UiSortingTab.TabIndex = 10
        Me.UiSortingTab.Text = "Sorting"
        '
        'SrLabel21
        '
        Me.SrLabel21.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel21.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel21.ForeColor = System.Drawing.Color.Black
        Me.SrLabel21.Location = New System.Drawing.Point(40, 24)
        Me.SrLabel21.Name = "SrLabel21"
        Me.SrLabel21.Size = New System.Drawing.Size(232, 16)
        Me.SrLabel21.TabIndex = 36
        Me.SrLabel21.Text = "Sorting"
        Me.SrLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox1.Controls.Add(Me.optDesc1)
        Me.UiGroupBox1.Controls.Add(Me.optAsc1)
        Me.UiGroupBox1.FrameStyle = Janus.Windows.EditControls.FrameStyle.Flat
        Me.UiGroupBox1.Location = New System.Drawing.Point(32, 104)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(264, 32)
        Me.UiGroupBox1.TabIndex = 34
        '
        'optDesc1
        '
        Me.optDesc1.BackColor = System.Drawing.Color.Transparent
        Me.optDesc1.Location = New System.Drawing.Point(168, 0)
        Me.optDesc1.Name = "optDesc1"
        Me.optDesc1.Size = New System.Drawing.Size(88, 23)
        Me.optDesc1.TabIndex = 31
        Me.optDesc1.TabStop = False
        Me.optDesc1.Text = "Descending"
        '
        'optAsc1
        '
        Me.optAsc1.BackColor = System.Drawing.Color.Transparent
        Me.optAsc1.Checked = True
        Me.optAsc1.Location = New System.Drawing.Point(80, 0)
        Me.optAsc1.Name = "optAsc1"
        Me.optAsc1.Size = New System.Drawing.Size(80, 23)
        Me.optAsc1.TabIndex = 30
        Me.optAsc1.Text = "Ascending"
        '
        'cmbSort3
        '
        Me.cmbSort3.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSort3.Location = New System.Drawing.Point(112, 224)
        Me.cmbSort3.Name = "cmbSort3"
        Me.cmbSort3.Size = New System.Drawing.Size(176, 21)
        Me.cmbSort3.TabIndex = 27
        '
        'cmbSort2
        '
        Me.cmbSort2.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSort2.Location = New System.Drawing.Point(112, 152)
        Me.cmbSort2.Name = "cmbSort2"
        Me.cmbSort2.Size = New System.Drawing.Size(176, 21)
        Me.cmbSort2.TabIndex = 26
        '
        'cmbSort1
        '
        Me.cmbSort1.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSort1.Location = New System.Drawing.Point(112, 80)
        Me.cmbSort1.Name = "cmbSort1"
        Me.cmbSort1.Size = New System.Drawing.Size(176, 21)
        Me.cmbSort1.TabIndex = 25
        '
        'lblSort3
        '
        Me.lblSort3.BackColor = System.Drawing.Color.Transparent
        Me.lblSort3.ForeColor = System.Drawing.Color.Black
        Me.lblSort3.Location = New System.Drawing.Point(24, 232)
        Me.lblSort3.Name = "lblSort3"
        Me.lblSort3.Size = New System.Drawing.Size(88, 16)
        Me.lblSort3.TabIndex = 24
        Me.lblSort3.Text = "Then sort by:"
        '
        'lblSort2
        '
        Me.lblSort2.BackColor = System.Drawing.Color.Transparent
        Me.lblSort2.ForeColor = System.Drawing.Color.Black
        Me.lblSort2.Location = New System.Drawing.Point(24, 160)
        Me.lblSort2.Name = "lblSort2"
        Me.lblSort2.Size = New System.Drawing.Size(88, 16)
        Me.lblSort2.TabIndex = 23
        Me.lblSort2.Text = "Then sort by:"
        '
        'lblSortOptions
        '
        Me.lblSortOptions.BackColor = System.Drawing.Color.Transparent
        Me.lblSortOptions.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSortOptions.ForeColor = System.Drawing.Color.Black
        Me.lblSortOptions.Location = New System.Drawing.Point(32, 56)
        Me.lblSortOptions.Name = "lblSortOptions"
        Me.lblSortOptions.Size = New System.Drawing.Size(256, 24)
        Me.lblSortOptions.TabIndex = 21
        Me.lblSortOptions.Text = "How would you like to sort the report?"
        Me.lblSortOptions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox2.Controls.Add(Me.optDesc2)
        Me.UiGroupBox2.Controls.Add(Me.optAsc2)
        Me.UiGroupBox2.FrameStyle = Janus.Windows.EditControls.FrameStyle.Flat
        Me.UiGroupBox2.Location = New System.Drawing.Point(32, 168)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(264, 48)
        Me.UiGroupBox2.TabIndex = 35
        '
        'optDesc2
        '
        Me.optDesc2.BackColor = System.Drawing.Color.Transparent
        Me.optDesc2.Location = New System.Drawing.Point(168, 8)
        Me.optDesc2.Name = "optDesc2"
        Me.optDesc2.Size = New System.Drawing.Size(88, 23)
        Me.optDesc2.TabIndex = 35
        Me.optDesc2.TabStop = False
        Me.optDesc2.Text = "Descending"
        '
        'optAsc2
        '
        Me.optAsc2.BackColor = System.Drawing.Color.Transparent
        Me.optAsc2.Checked = True
        Me.optAsc2.Location = New System.Drawing.Point(80, 8)
        Me.optAsc2.Name = "optAsc2"
        Me.optAsc2.Size = New System.Drawing.Size(80, 23)
        Me.optAsc2.TabIndex = 34
        Me.optAsc2.Text = "Ascending"
        '
        'UiGroupBox3
        '
        Me.UiGroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox3.Controls.Add(Me.optDesc3)
        Me.UiGroupBox3.Controls.Add(Me.optAsc3)
        Me.UiGroupBox3.FrameStyle = Janus.Windows.EditControls.FrameStyle.Flat
        Me.UiGroupBox3.Location = New System.Drawing.Point(32, 248)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(264, 32)
        Me.UiGroupBox3.TabIndex = 35
        '
        'optDesc3
        '
        Me.optDesc3.BackColor = System.Drawing.Color.Transparent
        Me.optDesc3.Location = New System.Drawing.Point(168, 0)
        Me.optDesc3.Name = "optDesc3"
        Me.optDesc3.Size = New System.Drawing.Size(88, 23)
        Me.optDesc3.TabIndex = 34
        Me.optDesc3.TabStop = False
        Me.optDesc3.Text = "Descending"
        '
        'optAsc3
        '
        Me.optAsc3.BackColor = System.Drawing.Color.Transparent
        Me.optAsc3.Checked = True
        Me.optAsc3.Location = New System.Drawing.Point(80, 0)
        Me.optAsc3.Name = "optAsc3"
        Me.optAsc3.Size = New System.Drawing.Size(80, 23)
        Me.optAsc3.TabIndex = 33
        Me.optAsc3.Text = "Ascending"
        '
        'lblSort4
        '
        Me.lblSort4.BackColor = System.Drawing.Color.Transparent
        Me.lblSort4.ForeColor = System.Drawing.Color.Black
        Me.lblSort4.Location = New System.Drawing.Point(48, 88)
        Me.lblSort4.Name = "lblSort4"
        Me.lblSort4.Size = New System.Drawing.Size(56, 16)
        Me.lblSort4.TabIndex = 37
        Me.lblSort4.Text = "Sort by:"
        Me.lblSort4.Visible = False
        '
        'lblSort1
        '
        Me.lblSort1.BackColor = System.Drawing.Color.Transparent
        Me.lblSort1.ForeColor = System.Drawing.Color.Black
        Me.lblSort1.Location = New System.Drawing.Point(24, 88)
        Me.lblSort1.Name = "lblSort1"
        Me.lblSort1.Size = New System.Drawing.Size(80, 16)
        Me.lblSort1.TabIndex = 22
        Me.lblSort1.Text = "First sort by:"
        '
        'UiTabPage4
        '
        Me.UiTabPage4.Controls.Add(Me.cmdCheckAllUsers)
        Me.UiTabPage4.Controls.Add(Me.cmdUncheckAllUsers)
        Me.UiTabPage4.Controls.Add(Me.SrLabel5)
        Me.UiTabPage4.Controls.Add(Me.grdUsers)
        Me.UiTabPage4.Controls.Add(Me.Panel1)
        Me.UiTabPage4.Controls.Add(Me.SrLabel19)
        Me.UiTabPage4.Controls.Add(Me.lblUsers)
        Me.UiTabPage4.Key = "Contact Grouping"
        Me.UiTabPage4.Location = New System.Drawing.Point(1, 22)
        Me.UiTabPage4.Name = "UiTabPage4"
        Me.UiTabPage4.Size = New System.Drawing.Size(340, 407)
        Me.UiTabPage4.TabIndex = 11
        Me.UiTabPage4.Text = "Contact Grouping"
        Me.UiTabPage4.Visible = False
        '
        'cmdCheckAllUsers
        '
        Me.cmdCheckAllUsers.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCheckAllUsers.Location = New System.Drawing.Point(72, 328)
        Me.cmdCheckAllUsers.Name = "cmdCheckAllUsers"
        Me.cmdCheckAllUsers.Size = New System.Drawing.Size(88, 25)
        Me.cmdCheckAllUsers.TabIndex = 30
        Me.cmdCheckAllUsers.Text = "Check All"
        Me.cmdCheckAllUsers.Visible = False
        '
        'cmdUncheckAllUsers
        '
        Me.cmdUncheckAllUsers.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUncheckAllUsers.Location = New System.Drawing.Point(168, 328)
        Me.cmdUncheckAllUsers.Name = "cmdUncheckAllUsers"
        Me.cmdUncheckAllUsers.Size = New System.Drawing.Size(88, 25)
        Me.cmdUncheckAllUsers.TabIndex = 29
        Me.cmdUncheckAllUsers.Text = "Uncheck All"
        Me.cmdUncheckAllUsers.Visible = False
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(16, 8)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(312, 8)
        Me.SrLabel5.TabIndex = 23
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdUsers
        '
        Me.grdUsers.Location = New System.Drawing.Point(8, 192)
        Me.grdUsers.Name = "grdUsers"
        Me.grdUsers.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdUsers.Size = New System.Drawing.Size(328, 128)
        Me.grdUsers.TabIndex = 27
        Me.grdUsers.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.optOthersContacts)
        Me.Panel1.Controls.Add(Me.optMyContacts)
        Me.Panel1.Controls.Add(Me.optAllContacts)
        Me.Panel1.Location = New System.Drawing.Point(0, 40)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(344, 96)
        Me.Panel1.TabIndex = 28
        '
        'optOthersContacts
        '
        Me.optOthersContacts.BackColor = System.Drawing.Color.Transparent
        Me.optOthersContacts.Location = New System.Drawing.Point(72, 64)
        Me.optOthersContacts.Name = "optOthersContacts"
        Me.optOthersContacts.Size = New System.Drawing.Size(200, 23)
        Me.optOthersContacts.TabIndex = 27
        Me.optOthersContacts.TabStop = False
        Me.optOthersContacts.Text = "Someone Else's Contacts"
        Me.optOthersContacts.Visible = False
        '
        'optMyContacts
        '
        Me.optMyContacts.BackColor = System.Drawing.Color.Transparent
        Me.optMyContacts.Location = New System.Drawing.Point(72, 40)
        Me.optMyContacts.Name = "optMyContacts"
        Me.optMyContacts.Size = New System.Drawing.Size(176, 23)
        Me.optMyContacts.TabIndex = 26
        Me.optMyContacts.TabStop = False
        Me.optMyContacts.Text = "My Contacts"
        '
        'optAllContacts
        '
        Me.optAllContacts.BackColor = System.Drawing.Color.Transparent
        Me.optAllContacts.Checked = True
        Me.optAllContacts.Location = New System.Drawing.Point(72, 16)
        Me.optAllContacts.Name = "optAllContacts"
        Me.optAllContacts.Size = New System.Drawing.Size(200, 23)
        Me.optAllContacts.TabIndex = 25
        Me.optAllContacts.Text = "All Contacts"
        '
        'SrLabel19
        '
        Me.SrLabel19.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel19.ForeColor = System.Drawing.Color.Black
        Me.SrLabel19.Location = New System.Drawing.Point(0, 16)
        Me.SrLabel19.Name = "SrLabel19"
        Me.SrLabel19.Size = New System.Drawing.Size(336, 24)
        Me.SrLabel19.TabIndex = 28
        Me.SrLabel19.Text = "Please select the group whose contacts you would like to print:"
        Me.SrLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUsers
        '
        Me.lblUsers.BackColor = System.Drawing.Color.Transparent
        Me.lblUsers.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsers.ForeColor = System.Drawing.Color.Black
        Me.lblUsers.Location = New System.Drawing.Point(0, 152)
        Me.lblUsers.Name = "lblUsers"
        Me.lblUsers.Size = New System.Drawing.Size(336, 32)
        Me.lblUsers.TabIndex = 27
        Me.lblUsers.Text = "Please select the salespeople whose contacts you would like to print:"
        Me.lblUsers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblUsers.Visible = False
        '
        'uiPrintTab
        '
        Me.uiPrintTab.Controls.Add(Me.pnlReportCriteria)
        Me.uiPrintTab.Controls.Add(Me.lblReportCriteria)
        Me.uiPrintTab.Controls.Add(Me.progressBar)
        Me.uiPrintTab.Controls.Add(Me.lblPrintOptions)
        Me.uiPrintTab.Controls.Add(Me.SrPanel1)
        Me.uiPrintTab.Key = "Print"
        Me.uiPrintTab.Location = New System.Drawing.Point(1, 22)
        Me.uiPrintTab.Name = "uiPrintTab"
        Me.uiPrintTab.Size = New System.Drawing.Size(340, 407)
        Me.uiPrintTab.TabIndex = 2
        Me.uiPrintTab.Text = "Print"
        '
        'pnlReportCriteria
        '
        Me.pnlReportCriteria.BackColor = System.Drawing.Color.Transparent
        Me.pnlReportCriteria.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlReportCriteria.Controls.Add(Me.txtReportCriteria)
        Me.pnlReportCriteria.Controls.Add(Me.SrLabel22)
        Me.pnlReportCriteria.Location = New System.Drawing.Point(45, 264)
        Me.pnlReportCriteria.Name = "pnlReportCriteria"
        Me.pnlReportCriteria.Size = New System.Drawing.Size(250, 88)
        Me.pnlReportCriteria.TabIndex = 7
        '
        'txtReportCriteria
        '
        Me.txtReportCriteria.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtReportCriteria.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtReportCriteria.Location = New System.Drawing.Point(24, 48)
        Me.txtReportCriteria.Name = "txtReportCriteria"
        Me.txtReportCriteria.Size = New System.Drawing.Size(200, 21)
        Me.txtReportCriteria.TabIndex = 8
        Me.txtReportCriteria.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        '
        'SrLabel22
        '
        Me.SrLabel22.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel22.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel22.ForeColor = System.Drawing.Color.Black
        Me.SrLabel22.Location = New System.Drawing.Point(40, 16)
        Me.SrLabel22.Name = "SrLabel22"
        Me.SrLabel22.Size = New System.Drawing.Size(168, 24)
        Me.SrLabel22.TabIndex = 7
        Me.SrLabel22.Text = "Report Criteria Name"
        Me.SrLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblReportCriteria
        '
        Me.lblReportCriteria.BackColor = System.Drawing.Color.Transparent
        Me.lblReportCriteria.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReportCriteria.ForeColor = System.Drawing.Color.Black
        Me.lblReportCriteria.Location = New System.Drawing.Point(18, 232)
        Me.lblReportCriteria.Name = "lblReportCriteria"
        Me.lblReportCriteria.Size = New System.Drawing.Size(304, 24)
        Me.lblReportCriteria.TabIndex = 6
        Me.lblReportCriteria.Text = "Would you like to save the report criteria?"
        Me.lblReportCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'progressBar
        '
        Me.progressBar.Location = New System.Drawing.Point(2, 368)
        Me.progressBar.Maximum = 50
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(336, 24)
        Me.progressBar.TabIndex = 5
        Me.progressBar.Text = "UiProgressBar1"
        Me.progressBar.Visible = False
        '
        'lblPrintOptions
        '
        Me.lblPrintOptions.BackColor = System.Drawing.Color.Transparent
        Me.lblPrintOptions.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrintOptions.ForeColor = System.Drawing.Color.Black
        Me.lblPrintOptions.Location = New System.Drawing.Point(16, 16)
        Me.lblPrintOptions.Name = "lblPrintOptions"
        Me.lblPrintOptions.Size = New System.Drawing.Size(304, 24)
        Me.lblPrintOptions.TabIndex = 4
        Me.lblPrintOptions.Text = "What would you like to do with the report?"
        Me.lblPrintOptions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrPanel1
        '
        Me.SrPanel1.BackColor = System.Drawing.Color.Transparent
        Me.SrPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SrPanel1.Controls.Add(Me.rdbSaveSimple)
        Me.SrPanel1.Controls.Add(Me.rdbSaveComputer)
        Me.SrPanel1.Controls.Add(Me.rdbDisplay)
        Me.SrPanel1.Controls.Add(Me.rdbEmail)
        Me.SrPanel1.Controls.Add(Me.rdbPrint)
        Me.SrPanel1.Location = New System.Drawing.Point(45, 48)
        Me.SrPanel1.Name = "SrPanel1"
        Me.SrPanel1.Size = New System.Drawing.Size(250, 168)
        Me.SrPanel1.TabIndex = 1
        '
        'rdbSaveSimple
        '
        Me.rdbSaveSimple.BackColor = System.Drawing.Color.Transparent
        Me.rdbSaveSimple.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbSaveSimple.Location = New System.Drawing.Point(16, 144)
        Me.rdbSaveSimple.Name = "rdbSaveSimple"
        Me.rdbSaveSimple.Size = New System.Drawing.Size(216, 16)
        Me.rdbSaveSimple.TabIndex = 5
        Me.rdbSaveSimple.TabStop = False
        Me.rdbSaveSimple.Text = "Save in TalneVio (as PDF)"
        '
        'rdbSaveComputer
        '
        Me.rdbSaveComputer.BackColor = System.Drawing.Color.Transparent
        Me.rdbSaveComputer.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbSaveComputer.Location = New System.Drawing.Point(16, 112)
        Me.rdbSaveComputer.Name = "rdbSaveComputer"
        Me.rdbSaveComputer.Size = New System.Drawing.Size(176, 16)
        Me.rdbSaveComputer.TabIndex = 4
        Me.rdbSaveComputer.TabStop = False
        Me.rdbSaveComputer.Text = "Save to Computer (as PDF)"
        '
        'rdbDisplay
        '
        Me.rdbDisplay.BackColor = System.Drawing.Color.Transparent
        Me.rdbDisplay.Checked = True
        Me.rdbDisplay.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbDisplay.Location = New System.Drawing.Point(16, 16)
        Me.rdbDisplay.Name = "rdbDisplay"
        Me.rdbDisplay.Size = New System.Drawing.Size(64, 16)
        Me.rdbDisplay.TabIndex = 3
        Me.rdbDisplay.Text = "Display"
        '
        'rdbEmail
        '
        Me.rdbEmail.BackColor = System.Drawing.Color.Transparent
        Me.rdbEmail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbEmail.Location = New System.Drawing.Point(16, 80)
        Me.rdbEmail.Name = "rdbEmail"
        Me.rdbEmail.Size = New System.Drawing.Size(56, 16)
        Me.rdbEmail.TabIndex = 2
        Me.rdbEmail.TabStop = False
        Me.rdbEmail.Text = "Email"
        '
        'rdbPrint
        '
        Me.rdbPrint.BackColor = System.Drawing.Color.Transparent
        Me.rdbPrint.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbPrint.Location = New System.Drawing.Point(16, 48)
        Me.rdbPrint.Name = "rdbPrint"
        Me.rdbPrint.Size = New System.Drawing.Size(56, 16)
        Me.rdbPrint.TabIndex = 1
        Me.rdbPrint.TabStop = False
        Me.rdbPrint.Text = "Print"
        '
        'cmdPrevious
        '
        Me.cmdPrevious.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrevious.Location = New System.Drawing.Point(48, 440)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(75, 23)
        Me.cmdPrevious.TabIndex = 1
        Me.cmdPrevious.Text = "<-- Previous"
        '
        'cmdNext
        '
        Me.cmdNext.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNext.Location = New System.Drawing.Point(224, 440)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(75, 23)
        Me.cmdNext.TabIndex = 2
        Me.cmdNext.Text = "Next -->"
        '
        'grdTransactionType
        '
        Me.grdTransactionType.Location = New System.Drawing.Point(32, 64)
        Me.grdTransactionType.Name = "grdTransactionType"
        Me.grdTransactionType.Size = New System.Drawing.Size(120, 104)
        Me.grdTransactionType.TabIndex = 0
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
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'cmdFinish
        '
        Me.cmdFinish.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFinish.Location = New System.Drawing.Point(136, 440)
        Me.cmdFinish.Name = "cmdFinish"
        Me.cmdFinish.Size = New System.Drawing.Size(75, 23)
        Me.cmdFinish.TabIndex = 3
        Me.cmdFinish.Text = "Finish"
        '
        'frmReportWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(354, 472)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdPrevious)
        Me.Controls.Add(Me.cmdFinish)
        Me.Controls.Add(Me.uiTabReportControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportWizard"
        Me.Text = "Report Wizard"
        CType(Me.uiTabReportControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiTabReportControl.ResumeLayout(False)
        Me.UiTabPage5.ResumeLayout(False)
        Me.UiTabPage2.ResumeLayout(False)
        Me.framePropertyType.ResumeLayout(False)
        Me.frameCommissions.ResumeLayout(False)
        Me.uiReportTypeTab.ResumeLayout(False)
        Me.pnlShortLongFormat.ResumeLayout(False)
        Me.frameTransactionType.ResumeLayout(False)
        Me.uiCriteriaTab.ResumeLayout(False)
        CType(Me.grdHouseTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.status.ResumeLayout(False)
        CType(Me.grdStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStatus.ResumeLayout(False)
        CType(Me.grdstatusChangedTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage3.ResumeLayout(False)
        CType(Me.grdStates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.salespeople.ResumeLayout(False)
        Me.frameSalespeopleOption.ResumeLayout(False)
        CType(Me.grdSalespeople, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Banks.ResumeLayout(False)
        CType(Me.grdBanks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameExpectedClosingDate.ResumeLayout(False)
        Me.MainContact.ResumeLayout(False)
        CType(Me.grdMainContact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage1.ResumeLayout(False)
        CType(Me.grdPhotos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiSortingTab.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox3.ResumeLayout(False)
        Me.UiTabPage4.ResumeLayout(False)
        CType(Me.grdUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.uiPrintTab.ResumeLayout(False)
        Me.pnlReportCriteria.ResumeLayout(False)
        Me.SrPanel1.ResumeLayout(False)
        CType(Me.grdTransactionType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
