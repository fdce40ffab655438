<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ISAdminForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ISAdminForm))
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.cmdFile1 = New Janus.Windows.UI.CommandBars.UICommand("cmdFile")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdTools1 = New Janus.Windows.UI.CommandBars.UICommand("cmdTools")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdHelp1 = New Janus.Windows.UI.CommandBars.UICommand("cmdHelp")
        Me.cmdFile = New Janus.Windows.UI.CommandBars.UICommand("cmdFile")
        Me.cmdExit1 = New Janus.Windows.UI.CommandBars.UICommand("cmdExit")
        Me.cmdTools = New Janus.Windows.UI.CommandBars.UICommand("cmdTools")
        Me.cmdChangePassword1 = New Janus.Windows.UI.CommandBars.UICommand("cmdChangePassword")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdAdminOptions1 = New Janus.Windows.UI.CommandBars.UICommand("cmdAdminOptions")
        Me.cmdUserAccounts1 = New Janus.Windows.UI.CommandBars.UICommand("cmdUserAccounts")
        Me.cmdSecurity1 = New Janus.Windows.UI.CommandBars.UICommand("cmdSecurity")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdCompanyDocs1 = New Janus.Windows.UI.CommandBars.UICommand("cmdCompanyDocs")
        Me.cmdDocumentTemplates1 = New Janus.Windows.UI.CommandBars.UICommand("cmdDocumentTemplates")
        Me.cmdEmailTemplates1 = New Janus.Windows.UI.CommandBars.UICommand("cmdEmailTemplates")
        Me.cmdActionPlanTemplates1 = New Janus.Windows.UI.CommandBars.UICommand("cmdActionPlanTemplates")
        Me.cmdHelp = New Janus.Windows.UI.CommandBars.UICommand("cmdHelp")
        Me.cmdSRHelp1 = New Janus.Windows.UI.CommandBars.UICommand("cmdSRHelp")
        Me.cmdAbout1 = New Janus.Windows.UI.CommandBars.UICommand("cmdAbout")
        Me.cmdUpgrades1 = New Janus.Windows.UI.CommandBars.UICommand("cmdUpgrades")
        Me.cmdExit = New Janus.Windows.UI.CommandBars.UICommand("cmdExit")
        Me.cmdChangePassword = New Janus.Windows.UI.CommandBars.UICommand("cmdChangePassword")
        Me.cmdAdminOptions = New Janus.Windows.UI.CommandBars.UICommand("cmdAdminOptions")
        Me.cmdUserAccounts = New Janus.Windows.UI.CommandBars.UICommand("cmdUserAccounts")
        Me.cmdSecurity = New Janus.Windows.UI.CommandBars.UICommand("cmdSecurity")
        Me.cmdCompanyDocs = New Janus.Windows.UI.CommandBars.UICommand("cmdCompanyDocs")
        Me.cmdSRHelp = New Janus.Windows.UI.CommandBars.UICommand("cmdSRHelp")
        Me.cmdAbout = New Janus.Windows.UI.CommandBars.UICommand("cmdAbout")
        Me.cmdUpgrades = New Janus.Windows.UI.CommandBars.UICommand("cmdUpgrades")
        Me.cmdDocumentTemplates = New Janus.Windows.UI.CommandBars.UICommand("cmdDocumentTemplates")
        Me.cmdEmailTemplates = New Janus.Windows.UI.CommandBars.UICommand("cmdEmailTemplates")
        Me.cmdActionPlanTemplates = New Janus.Windows.UI.CommandBars.UICommand("cmdActionPlanTemplates")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.grbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmbTeams = New SRCustomControls.SRUIComboBox
        Me.cmdEnter = New SRCustomControls.SRButton
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdFile, Me.cmdTools, Me.cmdHelp, Me.cmdExit, Me.cmdChangePassword, Me.cmdAdminOptions, Me.cmdUserAccounts, Me.cmdSecurity, Me.cmdCompanyDocs, Me.cmdSRHelp, Me.cmdAbout, Me.cmdUpgrades, Me.cmdDocumentTemplates, Me.cmdEmailTemplates, Me.cmdActionPlanTemplates})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.Id = New System.Guid("50d4afe7-f7da-41d5-bc4f-a7bd9aae315c")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.TabIndex = 0
        '
        'UiCommandBar1
        '
        Me.UiCommandBar1.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.CommandBarType = Janus.Windows.UI.CommandBars.CommandBarType.Menu
        Me.UiCommandBar1.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdFile1, Me.Separator1, Me.cmdTools1, Me.Separator2, Me.cmdHelp1})
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.Size = New System.Drawing.Size(386, 24)
        Me.UiCommandBar1.TabIndex = 0
        Me.UiCommandBar1.Text = "CommandBar1"
        '
        'cmdFile1
        '
        Me.cmdFile1.Key = "cmdFile"
        Me.cmdFile1.Name = "cmdFile1"
        Me.cmdFile1.Text = "&F&ile"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'cmdTools1
        '
        Me.cmdTools1.Key = "cmdTools"
        Me.cmdTools1.Name = "cmdTools1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'cmdHelp1
        '
        Me.cmdHelp1.Key = "cmdHelp"
        Me.cmdHelp1.Name = "cmdHelp1"
        '
        'cmdFile
        '
        Me.cmdFile.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdExit1})
        Me.cmdFile.Key = "cmdFile"
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.Text = "&File"
        '
        'cmdExit1
        '
        Me.cmdExit1.Key = "cmdExit"
        Me.cmdExit1.Name = "cmdExit1"
        '
        'cmdTools
        '
        Me.cmdTools.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdChangePassword1, Me.Separator4, Me.cmdAdminOptions1, Me.cmdUserAccounts1, Me.cmdSecurity1, Me.Separator3, Me.cmdCompanyDocs1, Me.cmdDocumentTemplates1, Me.cmdEmailTemplates1, Me.cmdActionPlanTemplates1})
        Me.cmdTools.Key = "cmdTools"
        Me.cmdTools.Name = "cmdTools"
        Me.cmdTools.Text = "&Tools"
        '
        'cmdChangePassword1
        '
        Me.cmdChangePassword1.Key = "cmdChangePassword"
        Me.cmdChangePassword1.Name = "cmdChangePassword1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'cmdAdminOptions1
        '
        Me.cmdAdminOptions1.Key = "cmdAdminOptions"
        Me.cmdAdminOptions1.Name = "cmdAdminOptions1"
        '
        'cmdUserAccounts1
        '
        Me.cmdUserAccounts1.Key = "cmdUserAccounts"
        Me.cmdUserAccounts1.Name = "cmdUserAccounts1"
        '
        'cmdSecurity1
        '
        Me.cmdSecurity1.Key = "cmdSecurity"
        Me.cmdSecurity1.Name = "cmdSecurity1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'cmdCompanyDocs1
        '
        Me.cmdCompanyDocs1.Key = "cmdCompanyDocs"
        Me.cmdCompanyDocs1.Name = "cmdCompanyDocs1"
        '
        'cmdDocumentTemplates1
        '
        Me.cmdDocumentTemplates1.Key = "cmdDocumentTemplates"
        Me.cmdDocumentTemplates1.Name = "cmdDocumentTemplates1"
        '
        'cmdEmailTemplates1
        '
        Me.cmdEmailTemplates1.Key = "cmdEmailTemplates"
        Me.cmdEmailTemplates1.Name = "cmdEmailTemplates1"
        '
        'cmdActionPlanTemplates1
        '
        Me.cmdActionPlanTemplates1.Key = "cmdActionPlanTemplates"
        Me.cmdActionPlanTemplates1.Name = "cmdActionPlanTemplates1"
        '
        'cmdHelp
        '
        Me.cmdHelp.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSRHelp1, Me.cmdAbout1, Me.cmdUpgrades1})
        Me.cmdHelp.Key = "cmdHelp"
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Text = "&Help"
        '
        'cmdSRHelp1
        '
        Me.cmdSRHelp1.Key = "cmdSRHelp"
        Me.cmdSRHelp1.Name = "cmdSRHelp1"
        '
        'cmdAbout1
        '
        Me.cmdAbout1.Key = "cmdAbout"
        Me.cmdAbout1.Name = "cmdAbout1"
        '
        'cmdUpgrades1
        '
        Me.cmdUpgrades1.Key = "cmdUpgrades"
        Me.cmdUpgrades1.Name = "cmdUpgrades1"
        '
        'cmdExit
        '
        Me.cmdExit.Key = "cmdExit"
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Text = "&Exit"
        '
        'cmdChangePassword
        '
        Me.cmdChangePassword.Key = "cmdChangePassword"
        Me.cmdChangePassword.Name = "cmdChangePassword"
        Me.cmdChangePassword.Text = "Change My Password"
        '
        'cmdAdminOptions
        '
        Me.cmdAdminOptions.Key = "cmdAdminOptions"
        Me.cmdAdminOptions.Name = "cmdAdminOptions"
        Me.cmdAdminOptions.Text = "Admin Options..."
        '
        'cmdUserAccounts
        '
        Me.cmdUserAccounts.Key = "cmdUserAccounts"
        Me.cmdUserAccounts.Name = "cmdUserAccounts"
        Me.cmdUserAccounts.Text = "User Accounts..."
        '
        'cmdSecurity
        '
        Me.cmdSecurity.Key = "cmdSecurity"
        Me.cmdSecurity.Name = "cmdSecurity"
        Me.cmdSecurity.Text = "Security and Permissions..."
        '
        'cmdCompanyDocs
        '
        Me.cmdCompanyDocs.Key = "cmdCompanyDocs"
        Me.cmdCompanyDocs.Name = "cmdCompanyDocs"
        Me.cmdCompanyDocs.Text = "Main Company Docs && Websites"
        '
        'cmdSRHelp
        '
        Me.cmdSRHelp.Key = "cmdSRHelp"
        Me.cmdSRHelp.Name = "cmdSRHelp"
        Me.cmdSRHelp.Text = "TalneVio Help"
        '
        'cmdAbout
        '
        Me.cmdAbout.Key = "cmdAbout"
        Me.cmdAbout.Name = "cmdAbout"
        Me.cmdAbout.Text = "About"
        '
        'cmdUpgrades
        '
        Me.cmdUpgrades.Key = "cmdUpgrades"
        Me.cmdUpgrades.Name = "cmdUpgrades"
        Me.cmdUpgrades.Text = "Upgrades"
        '
        'cmdDocumentTemplates
        '
        Me.cmdDocumentTemplates.Key = "cmdDocumentTemplates"
        Me.cmdDocumentTemplates.Name = "cmdDocumentTemplates"
        Me.cmdDocumentTemplates.Text = "Document Templates"
        '
        'cmdEmailTemplates
        '
        Me.cmdEmailTemplates.Key = "cmdEmailTemplates"
        Me.cmdEmailTemplates.Name = "cmdEmailTemplates"
        Me.cmdEmailTemplates.Text = "Email Templates"
        '
        'cmdActionPlanTemplates
        '
        Me.cmdActionPlanTemplates.Key = "cmdActionPlanTemplates"
        Me.cmdActionPlanTemplates.Name = "cmdActionPlanTemplates"
        Me.cmdActionPlanTemplates.Text = "Action Plan Templates"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.TabIndex = 0
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.TabIndex = 0
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.UiCommandBar1)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(386, 24)
        Me.TopRebar1.TabIndex = 0
        '
        'grbBackground
        '
        Me.grbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.ControlLight
        Me.grbBackground.Controls.Add(Me.cmbTeams)
        Me.grbBackground.Controls.Add(Me.cmdEnter)
        Me.grbBackground.Controls.Add(Me.Label1)
        Me.grbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grbBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.grbBackground.Location = New System.Drawing.Point(0, 24)
        Me.grbBackground.Name = "grbBackground"
        Me.grbBackground.Size = New System.Drawing.Size(386, 208)
        Me.grbBackground.TabIndex = 20
        Me.grbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmbTeams
        '
        Me.cmbTeams.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbTeams.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTeams.Location = New System.Drawing.Point(78, 72)
        Me.cmbTeams.Name = "cmbTeams"
        Me.cmbTeams.Size = New System.Drawing.Size(231, 20)
        Me.cmbTeams.TabIndex = 46
        '
        'cmdEnter
        '
        Me.cmdEnter.Enabled = False
        Me.cmdEnter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEnter.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEnter.Location = New System.Drawing.Point(121, 112)
        Me.cmdEnter.Name = "cmdEnter"
        Me.cmdEnter.Size = New System.Drawing.Size(144, 32)
        Me.cmdEnter.TabIndex = 20
        Me.cmdEnter.Text = "Enter TalneVio"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(30, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(326, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "To view data of a specific team, choose from the list below."
        '
        'ISAdminForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(386, 232)
        Me.Controls.Add(Me.grbBackground)
        Me.Controls.Add(Me.TopRebar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ISAdminForm"
        Me.Text = "IS Admin"
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents cmdFile As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFile1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdTools As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdTools1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdHelp As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdHelp1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdExit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdExit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdChangePassword As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAdminOptions As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdUserAccounts As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSecurity As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCompanyDocs As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdChangePassword1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAdminOptions1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdUserAccounts1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSecurity1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCompanyDocs1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSRHelp As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAbout As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdUpgrades As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSRHelp1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAbout1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdUpgrades1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents grbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdEnter As SRCustomControls.SRButton
    Public WithEvents cmbTeams As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdDocumentTemplates As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDocumentTemplates1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdEmailTemplates As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdEmailTemplates1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdActionPlanTemplates As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdActionPlanTemplates1 As Janus.Windows.UI.CommandBars.UICommand
#End Region
End Class
