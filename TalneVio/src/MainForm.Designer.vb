Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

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

    Public WithEvents commandManager As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents tbStandard As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents cmdNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdEdit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDelete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents tbMenu As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents cmdFile As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrintPreview As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdExportToExcel As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdChangePassword As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdExit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdView As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCurrentView As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdShowFields As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdShowUnapproved As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdTools As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFindPeople As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFindBuyers As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFindInvestors As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFindLenders As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFindTenants As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFindTransactions As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdProfileWizard As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDuplicateContacts As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdImportFromExcel As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAssignLeads As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdMyLeads As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdEmailDocProcess As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdOutlook As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdOutlookContacts As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdImportAppointments As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdExportAppointments As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSyncAppointments As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdImportToDos As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdExportToDos As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSyncToDos As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdReports As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdContactReport As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPropertyReport As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdTransactionReport As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAdminOptions As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdUserAccounts As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSecurity As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator7 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCompanyDocs As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDocumentTemplates As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdEmailTemplates As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdActionPlanTemplates As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdChangeTeam As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdHelp As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSRHelp As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAbout As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdUpgrades As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents sessionTimer As System.Windows.Forms.Timer
    Friend WithEvents tvFolders As System.Windows.Forms.TreeView
    Friend WithEvents splFolders As System.Windows.Forms.Splitter
    Friend WithEvents pnlContent As System.Windows.Forms.Panel
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents txtSearch1 As SRCustomControls.SRTextBox
    Friend WithEvents txtSearch2 As SRCustomControls.SRTextBox
    Friend WithEvents txtSearch3 As SRCustomControls.SRTextBox
    Friend WithEvents txtSearch4 As SRCustomControls.SRTextBox
    Friend WithEvents txtSearch5 As SRCustomControls.SRTextBox
    Friend WithEvents txtSearch6 As SRCustomControls.SRTextBox
    Friend WithEvents pnlReadingPane As System.Windows.Forms.Panel
    Friend WithEvents splReadingPane As System.Windows.Forms.Splitter
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pbStatus As System.Windows.Forms.ToolStripProgressBar

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.commandManager = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.tbStandard = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.cmdNew = New Janus.Windows.UI.CommandBars.UICommand("cmdNew", "&New")
        Me.cmdEdit = New Janus.Windows.UI.CommandBars.UICommand("cmdEdit", "&Open")
        Me.cmdDelete = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete", "&Delete")
        Me.tbMenu = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.cmdFile = New Janus.Windows.UI.CommandBars.UICommand("cmdFile", "&File")
        Me.cmdPrintPreview = New Janus.Windows.UI.CommandBars.UICommand("cmdPrintPreview", "Print Preview")
        Me.cmdPrint = New Janus.Windows.UI.CommandBars.UICommand("cmdPrint", "&Print...")
        Me.cmdExportToExcel = New Janus.Windows.UI.CommandBars.UICommand("cmdExportToExcel", "Export to Excel")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdChangePassword = New Janus.Windows.UI.CommandBars.UICommand("cmdChangePassword", "Change My Password")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdExit = New Janus.Windows.UI.CommandBars.UICommand("cmdExit", "&Exit")
        Me.cmdView = New Janus.Windows.UI.CommandBars.UICommand("cmdView", "&View")
        Me.cmdCurrentView = New Janus.Windows.UI.CommandBars.UICommand("cmdCurrentView", "Current View")
        Me.cmdShowFields = New Janus.Windows.UI.CommandBars.UICommand("cmdShowFields", "Show Fields")
        Me.cmdShowUnapproved = New Janus.Windows.UI.CommandBars.UICommand("cmdShowUnapproved", "Show Unapproved Deals and Properties")
        Me.cmdTools = New Janus.Windows.UI.CommandBars.UICommand("cmdTools", "&Tools")
        Me.cmdFindPeople = New Janus.Windows.UI.CommandBars.UICommand("cmdFindPeople", "Find People")
        Me.cmdFindBuyers = New Janus.Windows.UI.CommandBars.UICommand("cmdFindBuyers", "Buyers")
        Me.cmdFindInvestors = New Janus.Windows.UI.CommandBars.UICommand("cmdFindInvestors", "Investors")
        Me.cmdFindLenders = New Janus.Windows.UI.CommandBars.UICommand("cmdFindLenders", "Lenders")
        Me.cmdFindTenants = New Janus.Windows.UI.CommandBars.UICommand("cmdFindTenants", "Tenants")
        Me.cmdFindTransactions = New Janus.Windows.UI.CommandBars.UICommand("cmdFindTransactions", "Find Transactions")
        Me.cmdProfileWizard = New Janus.Windows.UI.CommandBars.UICommand("cmdProfileWizard", "Contact Profile Wizard")
        Me.cmdDuplicateContacts = New Janus.Windows.UI.CommandBars.UICommand("cmdDuplicateContacts", "Duplicate Contacts")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdImportFromExcel = New Janus.Windows.UI.CommandBars.UICommand("cmdImportFromExcel", "Import From Excel")
        Me.cmdAssignLeads = New Janus.Windows.UI.CommandBars.UICommand("cmdAssignLeads", "Assign Leads")
        Me.cmdMyLeads = New Janus.Windows.UI.CommandBars.UICommand("cmdMyLeads", "My Leads")
        Me.cmdEmailDocProcess = New Janus.Windows.UI.CommandBars.UICommand("cmdEmailDocProcess", "Email and Document Processing")
        Me.cmdOutlook = New Janus.Windows.UI.CommandBars.UICommand("cmdOutlook", "Outlook")
        Me.cmdOutlookContacts = New Janus.Windows.UI.CommandBars.UICommand("cmdOutlookContacts", "Contacts")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdImportAppointments = New Janus.Windows.UI.CommandBars.UICommand("cmdImportAppointments", "Import Appointments")
        Me.cmdExportAppointments = New Janus.Windows.UI.CommandBars.UICommand("cmdExportAppointments", "Export Appointments")
        Me.cmdSyncAppointments = New Janus.Windows.UI.CommandBars.UICommand("cmdSyncAppointments", "Synchronize Appointments")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdImportToDos = New Janus.Windows.UI.CommandBars.UICommand("cmdImportToDos", "Import To-Dos")
        Me.cmdExportToDos = New Janus.Windows.UI.CommandBars.UICommand("cmdExportToDos", "Export To-Dos")
        Me.cmdSyncToDos = New Janus.Windows.UI.CommandBars.UICommand("cmdSyncToDos", "Synchronize To-Dos")
        Me.cmdReports = New Janus.Windows.UI.CommandBars.UICommand("cmdReports", "Reports")
        Me.cmdContactReport = New Janus.Windows.UI.CommandBars.UICommand("cmdContactReport", "Contacts")
        Me.cmdPropertyReport = New Janus.Windows.UI.CommandBars.UICommand("cmdPropertyReport", "Properties")
        Me.cmdTransactionReport = New Janus.Windows.UI.CommandBars.UICommand("cmdTransactionReport", "Transactions")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdAdminOptions = New Janus.Windows.UI.CommandBars.UICommand("cmdAdminOptions", "Admin Options...")
        Me.cmdUserAccounts = New Janus.Windows.UI.CommandBars.UICommand("cmdUserAccounts", "User Accounts...")
        Me.cmdSecurity = New Janus.Windows.UI.CommandBars.UICommand("cmdSecurity", "Security and Permissions...")
        Me.Separator7 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdCompanyDocs = New Janus.Windows.UI.CommandBars.UICommand("cmdCompanyDocs", "Main Company Docs && Websites")
        Me.cmdDocumentTemplates = New Janus.Windows.UI.CommandBars.UICommand("cmdDocumentTemplates", "Document Templates")
        Me.cmdEmailTemplates = New Janus.Windows.UI.CommandBars.UICommand("cmdEmailTemplates", "Email Templates")
        Me.cmdActionPlanTemplates = New Janus.Windows.UI.CommandBars.UICommand("cmdActionPlanTemplates", "Action Plan Templates")
        Me.cmdChangeTeam = New Janus.Windows.UI.CommandBars.UICommand("cmdChangeTeam", "Change Team")
        Me.cmdHelp = New Janus.Windows.UI.CommandBars.UICommand("cmdHelp", "&Help")
        Me.cmdSRHelp = New Janus.Windows.UI.CommandBars.UICommand("cmdSRHelp", "TalneVio Help")
        Me.cmdAbout = New Janus.Windows.UI.CommandBars.UICommand("cmdAbout", "About")
        Me.cmdUpgrades = New Janus.Windows.UI.CommandBars.UICommand("cmdUpgrades", "Upgrades")
        Me.sessionTimer = New System.Windows.Forms.Timer(Me.components)
        Me.tvFolders = New System.Windows.Forms.TreeView
        Me.splFolders = New System.Windows.Forms.Splitter
        Me.pnlContent = New System.Windows.Forms.Panel
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.txtSearch1 = New SRCustomControls.SRTextBox
        Me.txtSearch2 = New SRCustomControls.SRTextBox
        Me.txtSearch3 = New SRCustomControls.SRTextBox
        Me.txtSearch4 = New SRCustomControls.SRTextBox
        Me.txtSearch5 = New SRCustomControls.SRTextBox
        Me.txtSearch6 = New SRCustomControls.SRTextBox
        Me.pnlReadingPane = New System.Windows.Forms.Panel
        Me.splReadingPane = New System.Windows.Forms.Splitter
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.pbStatus = New System.Windows.Forms.ToolStripProgressBar
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearch.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'commandManager
        '
        Me.commandManager.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.tbStandard, Me.tbMenu})
        Me.commandManager.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdNew, Me.cmdEdit, Me.cmdDelete, Me.cmdFile, Me.cmdView, Me.cmdTools, Me.cmdHelp})
        Me.commandManager.ContainerControl = Me
        Me.commandManager.TopRebar = Me.TopRebar1
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.tbStandard, Me.tbMenu})
        Me.TopRebar1.CommandManager = Me.commandManager
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(792, 52)
        '
        'tbStandard
        '
        Me.tbStandard.CommandManager = Me.commandManager
        Me.tbStandard.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdNew, Me.cmdEdit, Me.cmdDelete})
        Me.tbStandard.Key = "tbStandard"
        Me.tbStandard.Name = "tbStandard"
        '
        'tbMenu
        '
        Me.tbMenu.CommandBarType = Janus.Windows.UI.CommandBars.CommandBarType.Menu
        Me.tbMenu.CommandManager = Me.commandManager
        Me.tbMenu.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdFile, Me.cmdView, Me.cmdTools, Me.cmdHelp})
        Me.tbMenu.Key = "tbMenu"
        Me.tbMenu.Name = "tbMenu"
        '
        'menu commands
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdFile.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdPrintPreview, Me.cmdPrint, Me.cmdExportToExcel, Me.Separator1, Me.cmdChangePassword, Me.Separator2, Me.cmdExit})
        Me.cmdView.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdCurrentView, Me.cmdShowFields, Me.cmdShowUnapproved})
        Me.cmdFindPeople.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdFindBuyers, Me.cmdFindInvestors, Me.cmdFindLenders, Me.cmdFindTenants})
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdOutlook.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdOutlookContacts, Me.Separator4, Me.cmdImportAppointments, Me.cmdExportAppointments, Me.cmdSyncAppointments, Me.Separator5, Me.cmdImportToDos, Me.cmdExportToDos, Me.cmdSyncToDos})
        Me.cmdReports.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdContactReport, Me.cmdPropertyReport, Me.cmdTransactionReport})
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdTools.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdFindPeople, Me.cmdFindTransactions, Me.cmdProfileWizard, Me.cmdDuplicateContacts, Me.Separator3, Me.cmdImportFromExcel, Me.cmdAssignLeads, Me.cmdMyLeads, Me.cmdEmailDocProcess, Me.cmdOutlook, Me.cmdReports, Me.Separator6, Me.cmdAdminOptions, Me.cmdUserAccounts, Me.cmdSecurity, Me.Separator7, Me.cmdCompanyDocs, Me.cmdDocumentTemplates, Me.cmdEmailTemplates, Me.cmdActionPlanTemplates, Me.cmdChangeTeam})
        Me.cmdHelp.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSRHelp, Me.cmdAbout, Me.cmdUpgrades})
        '
        'sessionTimer
        '
        Me.sessionTimer.Interval = 60000
        '
        'tvFolders
        '
        Me.tvFolders.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvFolders.HideSelection = False
        Me.tvFolders.Name = "tvFolders"
        Me.tvFolders.Size = New System.Drawing.Size(170, 500)
        Me.tvFolders.TabIndex = 0
        '
        'splFolders
        '
        Me.splFolders.Dock = System.Windows.Forms.DockStyle.Left
        Me.splFolders.Name = "splFolders"
        Me.splFolders.Size = New System.Drawing.Size(3, 500)
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.txtSearch6)
        Me.pnlSearch.Controls.Add(Me.txtSearch5)
        Me.pnlSearch.Controls.Add(Me.txtSearch4)
        Me.pnlSearch.Controls.Add(Me.txtSearch3)
        Me.pnlSearch.Controls.Add(Me.txtSearch2)
        Me.pnlSearch.Controls.Add(Me.txtSearch1)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(619, 28)
        Me.pnlSearch.Visible = False
        '
        'txtSearch1
        '
        Me.txtSearch1.Location = New System.Drawing.Point(4, 4)
        Me.txtSearch1.Name = "txtSearch1"
        Me.txtSearch1.Size = New System.Drawing.Size(100, 20)
        Me.txtSearch1.TabIndex = 0
        '
        'txtSearch2
        '
        Me.txtSearch2.Location = New System.Drawing.Point(108, 4)
        Me.txtSearch2.Name = "txtSearch2"
        Me.txtSearch2.Size = New System.Drawing.Size(100, 20)
        Me.txtSearch2.TabIndex = 1
        '
        'txtSearch3
        '
        Me.txtSearch3.Location = New System.Drawing.Point(212, 4)
        Me.txtSearch3.Name = "txtSearch3"
        Me.txtSearch3.Size = New System.Drawing.Size(100, 20)
        Me.txtSearch3.TabIndex = 2
        '
        'txtSearch4
        '
        Me.txtSearch4.Location = New System.Drawing.Point(316, 4)
        Me.txtSearch4.Name = "txtSearch4"
        Me.txtSearch4.Size = New System.Drawing.Size(100, 20)
        Me.txtSearch4.TabIndex = 3
        '
        'txtSearch5
        '
        Me.txtSearch5.Location = New System.Drawing.Point(420, 4)
        Me.txtSearch5.Name = "txtSearch5"
        Me.txtSearch5.Size = New System.Drawing.Size(100, 20)
        Me.txtSearch5.TabIndex = 4
        '
        'txtSearch6
        '
        Me.txtSearch6.Location = New System.Drawing.Point(524, 4)
        Me.txtSearch6.Name = "txtSearch6"
        Me.txtSearch6.Size = New System.Drawing.Size(100, 20)
        Me.txtSearch6.TabIndex = 5
        '
        'pnlReadingPane
        '
        Me.pnlReadingPane.AutoScroll = True
        Me.pnlReadingPane.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlReadingPane.Name = "pnlReadingPane"
        Me.pnlReadingPane.Size = New System.Drawing.Size(619, 180)
        Me.pnlReadingPane.Visible = False
        '
        'splReadingPane
        '
        Me.splReadingPane.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.splReadingPane.Name = "splReadingPane"
        Me.splReadingPane.Size = New System.Drawing.Size(619, 3)
        Me.splReadingPane.Visible = False
        '
        'pnlContent
        '
        Me.pnlContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContent.Name = "pnlContent"
        Me.pnlContent.TabIndex = 1
        '
        'StatusBar1
        '
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.pbStatus})
        Me.StatusBar1.Name = "StatusBar1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Spring = True
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbStatus
        '
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(150, 16)
        Me.pbStatus.Visible = False
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnlContent)
        Me.Controls.Add(Me.splReadingPane)
        Me.Controls.Add(Me.pnlReadingPane)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.splFolders)
        Me.Controls.Add(Me.tvFolders)
        Me.Controls.Add(Me.TopRebar1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TalneVio"
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearch.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
