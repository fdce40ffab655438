Partial Class frmAdminEmailSettings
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdminEmailSettings))
        Me.pnlSystemNotifications = New SRCustomControls.SRPanel
        Me.optSysCompanyServer = New SRCustomControls.SRRadioButton
        Me.optSysSRserver = New SRCustomControls.SRRadioButton
        Me.pnlInternalEmails = New SRCustomControls.SRPanel
        Me.optExtOutlook = New SRCustomControls.SRRadioButton
        Me.optExtCompanyServer = New SRCustomControls.SRRadioButton
        Me.optExtSRServer = New SRCustomControls.SRRadioButton
        Me.lblSystemNotifications = New System.Windows.Forms.Label
        Me.lblExternalEmails = New System.Windows.Forms.Label
        Me.lblEmailServerHostName = New System.Windows.Forms.Label
        Me.txtEmailServerHostName = New SRCustomControls.SRTextBox
        Me.txtDefaultEmailAddress = New SRCustomControls.SRTextBox
        Me.lblDefaultEmailAddress = New System.Windows.Forms.Label
        Me.chkAuthenticate = New System.Windows.Forms.CheckBox
        Me.txtAuthPassword = New SRCustomControls.SRTextBox
        Me.lblEmailPassword = New System.Windows.Forms.Label
        Me.txtAuthUserName = New SRCustomControls.SRTextBox
        Me.lblEmailUser = New System.Windows.Forms.Label
        Me.txtEmailPort = New SRCustomControls.SRTextBoxNumber
        Me.lblEmailPort = New System.Windows.Forms.Label
        Me.cmdTestEmail = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.cmdClose = New SRCustomControls.SRButton
        Me.chkSSL = New System.Windows.Forms.CheckBox
        Me.pnlExternalEmailLoginInfo = New SRCustomControls.SRPanel
        Me.optExtUserEmailUseUserLoginInfo = New SRCustomControls.SRRadioButton
        Me.optExtUserEmailUseAdminLoginInfo = New SRCustomControls.SRRadioButton
        Me.lblExternalEmailLoginInfo = New System.Windows.Forms.Label
        Me.pnlSystemNotifications.SuspendLayout()
        Me.pnlInternalEmails.SuspendLayout()
        Me.pnlExternalEmailLoginInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSystemNotifications
        '
        Me.pnlSystemNotifications.BackColor = System.Drawing.Color.Transparent
        Me.pnlSystemNotifications.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSystemNotifications.Controls.Add(Me.optSysCompanyServer)
        Me.pnlSystemNotifications.Controls.Add(Me.optSysSRserver)
        Me.pnlSystemNotifications.Location = New System.Drawing.Point(16, 40)
        Me.pnlSystemNotifications.Name = "pnlSystemNotifications"
        Me.pnlSystemNotifications.Size = New System.Drawing.Size(240, 72)
        Me.pnlSystemNotifications.TabIndex = 7
        '
        'optSysCompanyServer
        '
        Me.optSysCompanyServer.BackColor = System.Drawing.Color.Transparent
        Me.optSysCompanyServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSysCompanyServer.Location = New System.Drawing.Point(8, 40)
        Me.optSysCompanyServer.Name = "optSysCompanyServer"
        Me.optSysCompanyServer.Size = New System.Drawing.Size(224, 16)
        Me.optSysCompanyServer.TabIndex = 1
        Me.optSysCompanyServer.TabStop = False
        Me.optSysCompanyServer.Text = "Use my company's email server"
        '
        'optSysSRserver
        '
        Me.optSysSRserver.BackColor = System.Drawing.Color.Transparent
        Me.optSysSRserver.Checked = True
        Me.optSysSRserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSysSRserver.Location = New System.Drawing.Point(8, 8)
        Me.optSysSRserver.Name = "optSysSRserver"
        Me.optSysSRserver.Size = New System.Drawing.Size(224, 16)
        Me.optSysSRserver.TabIndex = 0
        Me.optSysSRserver.Text = "Use TalneVio's email server"
        '
        'pnlInternalEmails
        '
        Me.pnlInternalEmails.BackColor = System.Drawing.Color.Transparent
        Me.pnlInternalEmails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlInternalEmails.Controls.Add(Me.optExtOutlook)
        Me.pnlInternalEmails.Controls.Add(Me.optExtCompanyServer)
        Me.pnlInternalEmails.Controls.Add(Me.optExtSRServer)
        Me.pnlInternalEmails.Location = New System.Drawing.Point(16, 160)
        Me.pnlInternalEmails.Name = "pnlInternalEmails"
        Me.pnlInternalEmails.Size = New System.Drawing.Size(240, 104)
        Me.pnlInternalEmails.TabIndex = 8
        '
        'optExtOutlook
        '
        Me.optExtOutlook.BackColor = System.Drawing.Color.Transparent
        Me.optExtOutlook.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExtOutlook.Location = New System.Drawing.Point(8, 80)
        Me.optExtOutlook.Name = "optExtOutlook"
        Me.optExtOutlook.Size = New System.Drawing.Size(224, 16)
        Me.optExtOutlook.TabIndex = 2
        Me.optExtOutlook.TabStop = False
        Me.optExtOutlook.Text = "Use Outlook"
        '
        'optExtCompanyServer
        '
        Me.optExtCompanyServer.BackColor = System.Drawing.Color.Transparent
        Me.optExtCompanyServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExtCompanyServer.Location = New System.Drawing.Point(8, 48)
        Me.optExtCompanyServer.Name = "optExtCompanyServer"
        Me.optExtCompanyServer.Size = New System.Drawing.Size(224, 16)
        Me.optExtCompanyServer.TabIndex = 1
        Me.optExtCompanyServer.TabStop = False
        Me.optExtCompanyServer.Text = "Use my company's email server"
        '
        'optExtSRServer
        '
        Me.optExtSRServer.BackColor = System.Drawing.Color.Transparent
        Me.optExtSRServer.Checked = True
        Me.optExtSRServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExtSRServer.Location = New System.Drawing.Point(8, 16)
        Me.optExtSRServer.Name = "optExtSRServer"
        Me.optExtSRServer.Size = New System.Drawing.Size(224, 16)
        Me.optExtSRServer.TabIndex = 0
        Me.optExtSRServer.Text = "Use TalneVio's email server"
        '
        'lblSystemNotifications
        '
        Me.lblSystemNotifications.Location = New System.Drawing.Point(16, 16)
        Me.lblSystemNotifications.Name = "lblSystemNotifications"
        Me.lblSystemNotifications.Size = New System.Drawing.Size(240, 16)
        Me.lblSystemNotifications.TabIndex = 9
        Me.lblSystemNotifications.Text = "System Notifications"
        '
        'lblExternalEmails
        '
        Me.lblExternalEmails.Location = New System.Drawing.Point(16, 136)
        Me.lblExternalEmails.Name = "lblExternalEmails"
        Me.lblExternalEmails.Size = New System.Drawing.Size(240, 16)
        Me.lblExternalEmails.TabIndex = 10
        Me.lblExternalEmails.Text = "External Emails"
        '
        'lblEmailServerHostName
        '
        Me.lblEmailServerHostName.Location = New System.Drawing.Point(280, 16)
        Me.lblEmailServerHostName.Name = "lblEmailServerHostName"
        Me.lblEmailServerHostName.Size = New System.Drawing.Size(176, 16)
        Me.lblEmailServerHostName.TabIndex = 11
        Me.lblEmailServerHostName.Text = "Outgoing Email Server:"
        '
        'txtEmailServerHostName
        '
        Me.txtEmailServerHostName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtEmailServerHostName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtEmailServerHostName.Location = New System.Drawing.Point(280, 32)
        Me.txtEmailServerHostName.Name = "txtEmailServerHostName"
        Me.txtEmailServerHostName.Size = New System.Drawing.Size(216, 20)
        Me.txtEmailServerHostName.TabIndex = 12
        Me.txtEmailServerHostName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtDefaultEmailAddress
        '
        Me.txtDefaultEmailAddress.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDefaultEmailAddress.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDefaultEmailAddress.Location = New System.Drawing.Point(280, 72)
        Me.txtDefaultEmailAddress.Name = "txtDefaultEmailAddress"
        Me.txtDefaultEmailAddress.Size = New System.Drawing.Size(216, 20)
        Me.txtDefaultEmailAddress.TabIndex = 14
        Me.txtDefaultEmailAddress.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblDefaultEmailAddress
        '
        Me.lblDefaultEmailAddress.Location = New System.Drawing.Point(280, 56)
        Me.lblDefaultEmailAddress.Name = "lblDefaultEmailAddress"
        Me.lblDefaultEmailAddress.Size = New System.Drawing.Size(176, 16)
        Me.lblDefaultEmailAddress.TabIndex = 13
        Me.lblDefaultEmailAddress.Text = "Default Email Address:"
        '
        'chkAuthenticate
        '
        Me.chkAuthenticate.Location = New System.Drawing.Point(280, 104)
        Me.chkAuthenticate.Name = "chkAuthenticate"
        Me.chkAuthenticate.Size = New System.Drawing.Size(280, 16)
        Me.chkAuthenticate.TabIndex = 15
        Me.chkAuthenticate.Text = "My Outgoing Email Server Requires Authentication"
        '
        'txtAuthPassword
        '
        Me.txtAuthPassword.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAuthPassword.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAuthPassword.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtAuthPassword.Location = New System.Drawing.Point(352, 184)
        Me.txtAuthPassword.Name = "txtAuthPassword"
        Me.txtAuthPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(108)
        Me.txtAuthPassword.Size = New System.Drawing.Size(208, 20)
        Me.txtAuthPassword.TabIndex = 19
        Me.txtAuthPassword.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblEmailPassword
        '
        Me.lblEmailPassword.Location = New System.Drawing.Point(280, 184)
        Me.lblEmailPassword.Name = "lblEmailPassword"
        Me.lblEmailPassword.Size = New System.Drawing.Size(72, 16)
        Me.lblEmailPassword.TabIndex = 18
        Me.lblEmailPassword.Text = "Password :"
        '
        'txtAuthUserName
        '
        Me.txtAuthUserName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAuthUserName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAuthUserName.Location = New System.Drawing.Point(352, 152)
        Me.txtAuthUserName.Name = "txtAuthUserName"
        Me.txtAuthUserName.Size = New System.Drawing.Size(208, 20)
        Me.txtAuthUserName.TabIndex = 17
        Me.txtAuthUserName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblEmailUser
        '
        Me.lblEmailUser.Location = New System.Drawing.Point(280, 152)
        Me.lblEmailUser.Name = "lblEmailUser"
        Me.lblEmailUser.Size = New System.Drawing.Size(72, 16)
        Me.lblEmailUser.TabIndex = 16
        Me.lblEmailUser.Text = "User Name :"
        '
        'txtEmailPort
        '
        Me.txtEmailPort.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtEmailPort.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtEmailPort.EditMode = Janus.Windows.GridEX.NumericEditMode.UserEditing
        Me.txtEmailPort.FormatString = "###"
        Me.txtEmailPort.Location = New System.Drawing.Point(520, 48)
        Me.txtEmailPort.Name = "txtEmailPort"
        Me.txtEmailPort.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Zero
        Me.txtEmailPort.Size = New System.Drawing.Size(72, 20)
        Me.txtEmailPort.TabIndex = 21
        Me.txtEmailPort.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtEmailPort.Value = Nothing
        '
        'lblEmailPort
        '
        Me.lblEmailPort.Location = New System.Drawing.Point(520, 16)
        Me.lblEmailPort.Name = "lblEmailPort"
        Me.lblEmailPort.Size = New System.Drawing.Size(88, 32)
        Me.lblEmailPort.TabIndex = 20
        Me.lblEmailPort.Text = "Email Server Port # :"
        '
        'cmdTestEmail
        '
        Me.cmdTestEmail.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdTestEmail.Location = New System.Drawing.Point(560, 216)
        Me.cmdTestEmail.Name = "cmdTestEmail"
        Me.cmdTestEmail.Size = New System.Drawing.Size(64, 64)
        Me.cmdTestEmail.TabIndex = 22
        Me.cmdTestEmail.Text = "Test Email Settings"
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(208, 296)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 26)
        Me.cmdSave.TabIndex = 23
        Me.cmdSave.Text = "Save"
        '
        'cmdClose
        '
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(328, 296)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 26)
        Me.cmdClose.TabIndex = 24
        Me.cmdClose.Text = "Close"
        '
        'chkSSL
        '
        Me.chkSSL.Location = New System.Drawing.Point(280, 128)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Size = New System.Drawing.Size(280, 16)
        Me.chkSSL.TabIndex = 25
        Me.chkSSL.Text = "This Server Requires SSL"
        Me.chkSSL.Visible = False
        '
        'pnlExternalEmailLoginInfo
        '
        Me.pnlExternalEmailLoginInfo.BackColor = System.Drawing.Color.Transparent
        Me.pnlExternalEmailLoginInfo.Controls.Add(Me.optExtUserEmailUseUserLoginInfo)
        Me.pnlExternalEmailLoginInfo.Controls.Add(Me.optExtUserEmailUseAdminLoginInfo)
        Me.pnlExternalEmailLoginInfo.Location = New System.Drawing.Point(280, 232)
        Me.pnlExternalEmailLoginInfo.Name = "pnlExternalEmailLoginInfo"
        Me.pnlExternalEmailLoginInfo.Size = New System.Drawing.Size(264, 48)
        Me.pnlExternalEmailLoginInfo.TabIndex = 26
        '
        'optExtUserEmailUseUserLoginInfo
        '
        Me.optExtUserEmailUseUserLoginInfo.BackColor = System.Drawing.Color.Transparent
        Me.optExtUserEmailUseUserLoginInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExtUserEmailUseUserLoginInfo.Location = New System.Drawing.Point(8, 32)
        Me.optExtUserEmailUseUserLoginInfo.Name = "optExtUserEmailUseUserLoginInfo"
        Me.optExtUserEmailUseUserLoginInfo.Size = New System.Drawing.Size(248, 16)
        Me.optExtUserEmailUseUserLoginInfo.TabIndex = 1
        Me.optExtUserEmailUseUserLoginInfo.TabStop = False
        Me.optExtUserEmailUseUserLoginInfo.Text = "Use Each User's Individual Login Information"
        '
        'optExtUserEmailUseAdminLoginInfo
        '
        Me.optExtUserEmailUseAdminLoginInfo.BackColor = System.Drawing.Color.Transparent
        Me.optExtUserEmailUseAdminLoginInfo.Checked = True
        Me.optExtUserEmailUseAdminLoginInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExtUserEmailUseAdminLoginInfo.Location = New System.Drawing.Point(8, 8)
        Me.optExtUserEmailUseAdminLoginInfo.Name = "optExtUserEmailUseAdminLoginInfo"
        Me.optExtUserEmailUseAdminLoginInfo.Size = New System.Drawing.Size(248, 16)
        Me.optExtUserEmailUseAdminLoginInfo.TabIndex = 0
        Me.optExtUserEmailUseAdminLoginInfo.Text = "Use This Login Information"
        '
        'lblExternalEmailLoginInfo
        '
        Me.lblExternalEmailLoginInfo.Location = New System.Drawing.Point(280, 216)
        Me.lblExternalEmailLoginInfo.Name = "lblExternalEmailLoginInfo"
        Me.lblExternalEmailLoginInfo.Size = New System.Drawing.Size(240, 16)
        Me.lblExternalEmailLoginInfo.TabIndex = 27
        Me.lblExternalEmailLoginInfo.Text = "For External User Emails:"
        '
        'frmAdminEmailSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 334)
        Me.Controls.Add(Me.lblExternalEmailLoginInfo)
        Me.Controls.Add(Me.pnlExternalEmailLoginInfo)
        Me.Controls.Add(Me.chkSSL)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdTestEmail)
        Me.Controls.Add(Me.txtEmailPort)
        Me.Controls.Add(Me.lblEmailPort)
        Me.Controls.Add(Me.txtAuthPassword)
        Me.Controls.Add(Me.lblEmailPassword)
        Me.Controls.Add(Me.txtAuthUserName)
        Me.Controls.Add(Me.lblEmailUser)
        Me.Controls.Add(Me.chkAuthenticate)
        Me.Controls.Add(Me.txtDefaultEmailAddress)
        Me.Controls.Add(Me.lblDefaultEmailAddress)
        Me.Controls.Add(Me.txtEmailServerHostName)
        Me.Controls.Add(Me.lblEmailServerHostName)
        Me.Controls.Add(Me.lblExternalEmails)
        Me.Controls.Add(Me.lblSystemNotifications)
        Me.Controls.Add(Me.pnlInternalEmails)
        Me.Controls.Add(Me.pnlSystemNotifications)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdminEmailSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Company Email Settings"
        Me.pnlSystemNotifications.ResumeLayout(False)
        Me.pnlInternalEmails.ResumeLayout(False)
        Me.pnlExternalEmailLoginInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlSystemNotifications As SRCustomControls.SRPanel
    Friend WithEvents optSysCompanyServer As SRCustomControls.SRRadioButton
    Friend WithEvents optSysSRserver As SRCustomControls.SRRadioButton
    Friend WithEvents pnlInternalEmails As SRCustomControls.SRPanel
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents lblSystemNotifications As System.Windows.Forms.Label
    Friend WithEvents chkAuthenticate As System.Windows.Forms.CheckBox
    Friend WithEvents optExtUserEmailUseAdminLoginInfo As SRCustomControls.SRRadioButton
    Friend WithEvents lblExternalEmailLoginInfo As System.Windows.Forms.Label
    Friend WithEvents txtEmailServerHostName As SRCustomControls.SRTextBox
    Friend WithEvents optExtUserEmailUseUserLoginInfo As SRCustomControls.SRRadioButton
    Friend WithEvents pnlExternalEmailLoginInfo As SRCustomControls.SRPanel
    Friend WithEvents txtDefaultEmailAddress As SRCustomControls.SRTextBox
    Friend WithEvents chkSSL As System.Windows.Forms.CheckBox
    Friend WithEvents lblExternalEmails As System.Windows.Forms.Label
    Friend WithEvents optExtSRServer As SRCustomControls.SRRadioButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents optExtCompanyServer As SRCustomControls.SRRadioButton
    Friend WithEvents optExtOutlook As SRCustomControls.SRRadioButton
    Friend WithEvents cmdTestEmail As SRCustomControls.SRButton
    Friend WithEvents lblEmailPort As System.Windows.Forms.Label
    Friend WithEvents txtEmailPort As SRCustomControls.SRTextBoxNumber
    Friend WithEvents lblEmailServerHostName As System.Windows.Forms.Label
    Friend WithEvents lblEmailUser As System.Windows.Forms.Label
    Friend WithEvents txtAuthUserName As SRCustomControls.SRTextBox
    Friend WithEvents txtAuthPassword As SRCustomControls.SRTextBox
    Friend WithEvents lblDefaultEmailAddress As System.Windows.Forms.Label
    Friend WithEvents lblEmailPassword As System.Windows.Forms.Label

#End Region

End Class
