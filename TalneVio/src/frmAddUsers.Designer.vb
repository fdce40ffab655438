Partial Class frmAddUsers
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents pnlUpgradeOptions As System.Windows.Forms.Panel
    Friend WithEvents pnlAdditionalUsers As System.Windows.Forms.Panel
    Friend WithEvents cmdAddInactiveUser As SRCustomControls.SRButton
    Friend WithEvents lblTitle As SRCustomControls.SRLabelTitle
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    Friend WithEvents cmdActivateLicenses As SRCustomControls.SRButton
    Friend WithEvents cmdBuyLicenses As SRCustomControls.SRButton
    Friend WithEvents lblUpgradeToPro As SRCustomControls.SRLabelTitle
    Friend WithEvents lblAddAdditionalLicenses As SRCustomControls.SRLabelTitle
    Friend WithEvents cmdUpgradeSystem As SRCustomControls.SRButton
    Friend WithEvents cmdLicenses As SRCustomControls.SRButton
    Friend WithEvents cmdUpdateVersion As SRCustomControls.SRButton
    Friend WithEvents lblUpdateSystem As SRCustomControls.SRLabelTitle
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAddUsers))
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.pnlUpgradeOptions = New System.Windows.Forms.Panel
        Me.cmdUpdateVersion = New SRCustomControls.SRButton
        Me.lblUpdateSystem = New SRCustomControls.SRLabelTitle
        Me.cmdLicenses = New SRCustomControls.SRButton
        Me.cmdUpgradeSystem = New SRCustomControls.SRButton
        Me.lblAddAdditionalLicenses = New SRCustomControls.SRLabelTitle
        Me.lblUpgradeToPro = New SRCustomControls.SRLabelTitle
        Me.pnlAdditionalUsers = New System.Windows.Forms.Panel
        Me.cmdAddInactiveUser = New SRCustomControls.SRButton
        Me.lblTitle = New SRCustomControls.SRLabelTitle
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.cmdActivateLicenses = New SRCustomControls.SRButton
        Me.cmdBuyLicenses = New SRCustomControls.SRButton
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.pnlUpgradeOptions.SuspendLayout()
        Me.pnlAdditionalUsers.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Gradient
        Me.gbBackground.Controls.Add(Me.pnlAdditionalUsers)
        Me.gbBackground.Controls.Add(Me.pnlUpgradeOptions)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(378, 208)
        Me.gbBackground.TabIndex = 260
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'pnlUpgradeOptions
        '
        Me.pnlUpgradeOptions.BackColor = System.Drawing.Color.Transparent
        Me.pnlUpgradeOptions.Controls.Add(Me.cmdUpdateVersion)
        Me.pnlUpgradeOptions.Controls.Add(Me.lblUpdateSystem)
        Me.pnlUpgradeOptions.Controls.Add(Me.cmdLicenses)
        Me.pnlUpgradeOptions.Controls.Add(Me.cmdUpgradeSystem)
        Me.pnlUpgradeOptions.Controls.Add(Me.lblAddAdditionalLicenses)
        Me.pnlUpgradeOptions.Controls.Add(Me.lblUpgradeToPro)
        Me.pnlUpgradeOptions.Location = New System.Drawing.Point(0, 0)
        Me.pnlUpgradeOptions.Name = "pnlUpgradeOptions"
        Me.pnlUpgradeOptions.Size = New System.Drawing.Size(376, 208)
        Me.pnlUpgradeOptions.TabIndex = 14
        '
        'cmdUpdateVersion
        '
        Me.cmdUpdateVersion.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUpdateVersion.Location = New System.Drawing.Point(220, 160)
        Me.cmdUpdateVersion.Name = "cmdUpdateVersion"
        Me.cmdUpdateVersion.Size = New System.Drawing.Size(128, 24)
        Me.cmdUpdateVersion.TabIndex = 18
        Me.cmdUpdateVersion.Text = "Update Version"
        '
        'lblUpdateSystem
        '
        Me.lblUpdateSystem.ForeColor = System.Drawing.Color.Black
        Me.lblUpdateSystem.Location = New System.Drawing.Point(28, 136)
        Me.lblUpdateSystem.Name = "lblUpdateSystem"
        Me.lblUpdateSystem.Size = New System.Drawing.Size(244, 23)
        Me.lblUpdateSystem.TabIndex = 17
        Me.lblUpdateSystem.Text = "Update your system to the latest version"
        Me.lblUpdateSystem.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdLicenses
        '
        Me.cmdLicenses.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLicenses.Location = New System.Drawing.Point(224, 104)
        Me.cmdLicenses.Name = "cmdLicenses"
        Me.cmdLicenses.Size = New System.Drawing.Size(128, 24)
        Me.cmdLicenses.TabIndex = 16
        Me.cmdLicenses.Text = "Licenses"
        '
        'cmdUpgradeSystem
        '
        Me.cmdUpgradeSystem.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUpgradeSystem.Location = New System.Drawing.Point(224, 48)
        Me.cmdUpgradeSystem.Name = "cmdUpgradeSystem"
        Me.cmdUpgradeSystem.Size = New System.Drawing.Size(128, 24)
        Me.cmdUpgradeSystem.TabIndex = 15
        Me.cmdUpgradeSystem.Text = "Upgrade System"
        '
        'lblAddAdditionalLicenses
        '
        Me.lblAddAdditionalLicenses.ForeColor = System.Drawing.Color.Black
        Me.lblAddAdditionalLicenses.Location = New System.Drawing.Point(32, 80)
        Me.lblAddAdditionalLicenses.Name = "lblAddAdditionalLicenses"
        Me.lblAddAdditionalLicenses.Size = New System.Drawing.Size(168, 23)
        Me.lblAddAdditionalLicenses.TabIndex = 1
        Me.lblAddAdditionalLicenses.Text = "Add Additional User Licenses"
        Me.lblAddAdditionalLicenses.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUpgradeToPro
        '
        Me.lblUpgradeToPro.ForeColor = System.Drawing.Color.Black
        Me.lblUpgradeToPro.Location = New System.Drawing.Point(32, 24)
        Me.lblUpgradeToPro.Name = "lblUpgradeToPro"
        Me.lblUpgradeToPro.Size = New System.Drawing.Size(232, 23)
        Me.lblUpgradeToPro.TabIndex = 0
        Me.lblUpgradeToPro.Text = "Upgrade your system from Basic to Pro"
        Me.lblUpgradeToPro.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlAdditionalUsers
        '
        Me.pnlAdditionalUsers.BackColor = System.Drawing.Color.Transparent
        Me.pnlAdditionalUsers.Controls.Add(Me.cmdAddInactiveUser)
        Me.pnlAdditionalUsers.Controls.Add(Me.lblTitle)
        Me.pnlAdditionalUsers.Controls.Add(Me.cmdCancel)
        Me.pnlAdditionalUsers.Controls.Add(Me.cmdActivateLicenses)
        Me.pnlAdditionalUsers.Controls.Add(Me.cmdBuyLicenses)
        Me.pnlAdditionalUsers.Location = New System.Drawing.Point(0, 0)
        Me.pnlAdditionalUsers.Name = "pnlAdditionalUsers"
        Me.pnlAdditionalUsers.Size = New System.Drawing.Size(376, 136)
        Me.pnlAdditionalUsers.TabIndex = 15
        '
        'cmdAddInactiveUser
        '
        Me.cmdAddInactiveUser.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddInactiveUser.Location = New System.Drawing.Point(8, 100)
        Me.cmdAddInactiveUser.Name = "cmdAddInactiveUser"
        Me.cmdAddInactiveUser.Size = New System.Drawing.Size(168, 24)
        Me.cmdAddInactiveUser.TabIndex = 18
        Me.cmdAddInactiveUser.Text = "Add An Inactive User"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(24, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(328, 40)
        Me.lblTitle.TabIndex = 17
        Me.lblTitle.Text = "You have reached the maximum number of active users.   To add more users, choose" & _
        " an option below."
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCancel
        '
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(200, 100)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(168, 24)
        Me.cmdCancel.TabIndex = 16
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdActivateLicenses
        '
        Me.cmdActivateLicenses.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdActivateLicenses.Location = New System.Drawing.Point(200, 68)
        Me.cmdActivateLicenses.Name = "cmdActivateLicenses"
        Me.cmdActivateLicenses.Size = New System.Drawing.Size(168, 24)
        Me.cmdActivateLicenses.TabIndex = 15
        Me.cmdActivateLicenses.Text = "Activate Additional Licenses"
        '
        'cmdBuyLicenses
        '
        Me.cmdBuyLicenses.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBuyLicenses.Location = New System.Drawing.Point(8, 68)
        Me.cmdBuyLicenses.Name = "cmdBuyLicenses"
        Me.cmdBuyLicenses.Size = New System.Drawing.Size(168, 24)
        Me.cmdBuyLicenses.TabIndex = 14
        Me.cmdBuyLicenses.Text = "Buy Additional Licenses"
        '
        'frmAddUsers
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(378, 208)
        Me.Controls.Add(Me.gbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddUsers"
        Me.Text = "Additional Users"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.pnlUpgradeOptions.ResumeLayout(False)
        Me.pnlAdditionalUsers.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
