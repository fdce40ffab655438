Partial Class UserDataControl
    Inherits DataControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel7 As SRCustomControls.SRLabel
    Friend WithEvents chkLoggedIn As SRCustomControls.SRCheckBox
    Friend WithEvents cmbSecurityGroup As SRCustomControls.SRUIComboBox
    Friend WithEvents chkActiveUser As SRCustomControls.SRCheckBox
    Friend WithEvents txtLastLoginDate As SRCustomControls.SRLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents txtEmailPassword As SRCustomControls.SRTextBox
    Friend WithEvents txtEmailUserName As SRCustomControls.SRTextBox
    Friend WithEvents SrLabel9 As SRCustomControls.SRLabel
    Friend WithEvents txtConfirmEmailPassword As SRCustomControls.SRTextBox
    Friend WithEvents gbTeamInfo As System.Windows.Forms.GroupBox
    Friend WithEvents cmdTeams As SRCustomControls.SRButton
    Friend WithEvents gbAccountInfo As System.Windows.Forms.GroupBox
    Friend WithEvents txtLastPasswordChange As SRCustomControls.SRLabel
    Friend WithEvents lblLastPasswordChange As SRCustomControls.SRLabel
    Friend WithEvents txtConfirmPassword As SRCustomControls.SRTextBox
    Friend WithEvents lblConfirmPassword As SRCustomControls.SRLabel
    Friend WithEvents txtPassword As SRCustomControls.SRTextBox
    Friend WithEvents txtUserName As SRCustomControls.SRTextBox
    Friend WithEvents lblPassword As SRCustomControls.SRLabel
    Friend WithEvents lblUserName As SRCustomControls.SRLabel
    Friend WithEvents gexTeams As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblTeams As SRCustomControls.SRLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.gbTeamInfo = New System.Windows.Forms.GroupBox
        Me.lblTeams = New SRCustomControls.SRLabel
        Me.gexTeams = New Janus.Windows.GridEX.GridEX
        Me.cmdTeams = New SRCustomControls.SRButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.txtConfirmEmailPassword = New SRCustomControls.SRTextBox
        Me.txtEmailUserName = New SRCustomControls.SRTextBox
        Me.txtEmailPassword = New SRCustomControls.SRTextBox
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtLastLoginDate = New SRCustomControls.SRLabel
        Me.chkLoggedIn = New SRCustomControls.SRCheckBox
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.chkActiveUser = New SRCustomControls.SRCheckBox
        Me.cmbSecurityGroup = New SRCustomControls.SRUIComboBox
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.gbAccountInfo = New System.Windows.Forms.GroupBox
        Me.txtLastPasswordChange = New SRCustomControls.SRLabel
        Me.lblLastPasswordChange = New SRCustomControls.SRLabel
        Me.txtConfirmPassword = New SRCustomControls.SRTextBox
        Me.lblConfirmPassword = New SRCustomControls.SRLabel
        Me.txtPassword = New SRCustomControls.SRTextBox
        Me.txtUserName = New SRCustomControls.SRTextBox
        Me.lblPassword = New SRCustomControls.SRLabel
        Me.lblUserName = New SRCustomControls.SRLabel
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.gbTeamInfo.SuspendLayout()
        CType(Me.gexTeams, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.gbAccountInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmProvider
        '
        Me.cmProvider.ContainerControl = Me
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.DoubleBorderBump
        Me.gbBackground.Controls.Add(Me.gbTeamInfo)
        Me.gbBackground.Controls.Add(Me.GroupBox2)
        Me.gbBackground.Controls.Add(Me.GroupBox1)
        Me.gbBackground.Controls.Add(Me.GroupBox5)
        Me.gbBackground.Controls.Add(Me.gbAccountInfo)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(624, 304)
        Me.gbBackground.TabIndex = 258
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'gbTeamInfo
        '
        Me.gbTeamInfo.BackColor = System.Drawing.Color.Transparent
        Me.gbTeamInfo.Controls.Add(Me.lblTeams)
        Me.gbTeamInfo.Controls.Add(Me.gexTeams)
        Me.gbTeamInfo.Controls.Add(Me.cmdTeams)
        Me.gbTeamInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbTeamInfo.ForeColor = System.Drawing.Color.Black
        Me.gbTeamInfo.Location = New System.Drawing.Point(8, 176)
        Me.gbTeamInfo.Name = "gbTeamInfo"
        Me.gbTeamInfo.Size = New System.Drawing.Size(296, 112)
        Me.gbTeamInfo.TabIndex = 136
        Me.gbTeamInfo.TabStop = False
        Me.gbTeamInfo.Text = "Team Info"
        '
        'lblTeams
        '
        Me.lblTeams.BackColor = System.Drawing.Color.Transparent
        Me.lblTeams.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTeams.ForeColor = System.Drawing.Color.Black
        Me.lblTeams.Location = New System.Drawing.Point(12, 25)
        Me.lblTeams.Name = "lblTeams"
        Me.lblTeams.Size = New System.Drawing.Size(48, 16)
        Me.lblTeams.TabIndex = 155
        Me.lblTeams.Text = "Team:"
        Me.lblTeams.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gexTeams
        '
        Me.gexTeams.AllowColumnDrag = False
        Me.gexTeams.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexTeams.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.gexTeams.Location = New System.Drawing.Point(72, 24)
        Me.gexTeams.Name = "gexTeams"
        Me.gexTeams.ScrollBars = Janus.Windows.GridEX.ScrollBars.None
        Me.gexTeams.Size = New System.Drawing.Size(216, 73)
        Me.gexTeams.TabIndex = 154
        '
        'cmdTeams
        '
        Me.cmdTeams.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTeams.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdTeams.Location = New System.Drawing.Point(12, 22)
        Me.cmdTeams.Name = "cmdTeams"
        Me.cmdTeams.Size = New System.Drawing.Size(48, 22)
        Me.cmdTeams.TabIndex = 153
        Me.cmdTeams.Text = "Team"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.SrLabel9)
        Me.GroupBox2.Controls.Add(Me.txtConfirmEmailPassword)
        Me.GroupBox2.Controls.Add(Me.txtEmailUserName)
        Me.GroupBox2.Controls.Add(Me.txtEmailPassword)
        Me.GroupBox2.Controls.Add(Me.SrLabel1)
        Me.GroupBox2.Controls.Add(Me.SrLabel8)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(312, 176)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(296, 112)
        Me.GroupBox2.TabIndex = 126
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Email Server Login Info"
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(12, 72)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel9.TabIndex = 153
        Me.SrLabel9.Text = "Confirm Password:"
        Me.SrLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtConfirmEmailPassword
        '
        Me.txtConfirmEmailPassword.AutoScroll = False
        Me.txtConfirmEmailPassword.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConfirmEmailPassword.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConfirmEmailPassword.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtConfirmEmailPassword.BackColor = System.Drawing.Color.White
        Me.txtConfirmEmailPassword.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtConfirmEmailPassword.Location = New System.Drawing.Point(108, 72)
        Me.txtConfirmEmailPassword.MaxLength = 30
        Me.txtConfirmEmailPassword.Name = "txtConfirmEmailPassword"
        Me.txtConfirmEmailPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(108)
        Me.txtConfirmEmailPassword.Size = New System.Drawing.Size(180, 20)
        Me.txtConfirmEmailPassword.TabIndex = 152
        Me.txtConfirmEmailPassword.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtEmailUserName
        '
        Me.txtEmailUserName.AutoScroll = False
        Me.txtEmailUserName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtEmailUserName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtEmailUserName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtEmailUserName.BackColor = System.Drawing.Color.White
        Me.txtEmailUserName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailUserName.Location = New System.Drawing.Point(108, 24)
        Me.txtEmailUserName.MaxLength = 50
        Me.txtEmailUserName.Name = "txtEmailUserName"
        Me.txtEmailUserName.Size = New System.Drawing.Size(180, 21)
        Me.txtEmailUserName.TabIndex = 151
        Me.txtEmailUserName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtEmailPassword
        '
        Me.txtEmailPassword.AutoScroll = False
        Me.txtEmailPassword.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtEmailPassword.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtEmailPassword.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtEmailPassword.BackColor = System.Drawing.Color.White
        Me.txtEmailPassword.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtEmailPassword.Location = New System.Drawing.Point(108, 48)
        Me.txtEmailPassword.MaxLength = 30
        Me.txtEmailPassword.Name = "txtEmailPassword"
        Me.txtEmailPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(108)
        Me.txtEmailPassword.Size = New System.Drawing.Size(180, 20)
        Me.txtEmailPassword.TabIndex = 150
        Me.txtEmailPassword.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(12, 24)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(100, 16)
        Me.SrLabel1.TabIndex = 149
        Me.SrLabel1.Text = "User Name:"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(12, 48)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(100, 16)
        Me.SrLabel8.TabIndex = 148
        Me.SrLabel8.Text = "Password:"
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtLastLoginDate)
        Me.GroupBox1.Controls.Add(Me.chkLoggedIn)
        Me.GroupBox1.Controls.Add(Me.SrLabel7)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(312, 90)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(296, 78)
        Me.GroupBox1.TabIndex = 125
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Login Info"
        '
        'txtLastLoginDate
        '
        Me.txtLastLoginDate.BackColor = System.Drawing.Color.Transparent
        Me.txtLastLoginDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLastLoginDate.ForeColor = System.Drawing.Color.Black
        Me.txtLastLoginDate.Location = New System.Drawing.Point(108, 48)
        Me.txtLastLoginDate.Name = "txtLastLoginDate"
        Me.txtLastLoginDate.Size = New System.Drawing.Size(180, 24)
        Me.txtLastLoginDate.TabIndex = 151
        '
        'chkLoggedIn
        '
        Me.chkLoggedIn.AutoCheck = False
        Me.chkLoggedIn.BackColor = System.Drawing.Color.Transparent
        Me.chkLoggedIn.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLoggedIn.ForeColor = System.Drawing.Color.Black
        Me.chkLoggedIn.Location = New System.Drawing.Point(8, 24)
        Me.chkLoggedIn.Name = "chkLoggedIn"
        Me.chkLoggedIn.Size = New System.Drawing.Size(180, 14)
        Me.chkLoggedIn.TabIndex = 150
        Me.chkLoggedIn.Text = "Presently logged in"
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(8, 48)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(100, 16)
        Me.SrLabel7.TabIndex = 148
        Me.SrLabel7.Text = "Last Login Date:"
        Me.SrLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.chkActiveUser)
        Me.GroupBox5.Controls.Add(Me.cmbSecurityGroup)
        Me.GroupBox5.Controls.Add(Me.SrLabel2)
        Me.GroupBox5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.Black
        Me.GroupBox5.Location = New System.Drawing.Point(312, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(296, 78)
        Me.GroupBox5.TabIndex = 124
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "User Info"
        '
        'chkActiveUser
        '
        Me.chkActiveUser.BackColor = System.Drawing.Color.Transparent
        Me.chkActiveUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkActiveUser.ForeColor = System.Drawing.Color.Black
        Me.chkActiveUser.Location = New System.Drawing.Point(8, 24)
        Me.chkActiveUser.Name = "chkActiveUser"
        Me.chkActiveUser.Size = New System.Drawing.Size(180, 14)
        Me.chkActiveUser.TabIndex = 4
        Me.chkActiveUser.Text = "Active User"
        '
        'cmbSecurityGroup
        '
        Me.cmbSecurityGroup.BackColor = System.Drawing.Color.White
        Me.cmbSecurityGroup.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSecurityGroup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSecurityGroup.Location = New System.Drawing.Point(108, 48)
        Me.cmbSecurityGroup.Name = "cmbSecurityGroup"
        Me.cmbSecurityGroup.Size = New System.Drawing.Size(180, 21)
        Me.cmbSecurityGroup.TabIndex = 5
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(8, 48)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(96, 16)
        Me.SrLabel2.TabIndex = 151
        Me.SrLabel2.Text = "Security Group:"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbAccountInfo
        '
        Me.gbAccountInfo.BackColor = System.Drawing.Color.Transparent
        Me.gbAccountInfo.Controls.Add(Me.txtLastPasswordChange)
        Me.gbAccountInfo.Controls.Add(Me.lblLastPasswordChange)
        Me.gbAccountInfo.Controls.Add(Me.txtConfirmPassword)
        Me.gbAccountInfo.Controls.Add(Me.lblConfirmPassword)
        Me.gbAccountInfo.Controls.Add(Me.txtPassword)
        Me.gbAccountInfo.Controls.Add(Me.txtUserName)
        Me.gbAccountInfo.Controls.Add(Me.lblPassword)
        Me.gbAccountInfo.Controls.Add(Me.lblUserName)
        Me.gbAccountInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbAccountInfo.ForeColor = System.Drawing.Color.Black
        Me.gbAccountInfo.Location = New System.Drawing.Point(8, 8)
        Me.gbAccountInfo.Name = "gbAccountInfo"
        Me.gbAccountInfo.Size = New System.Drawing.Size(296, 280)
        Me.gbAccountInfo.TabIndex = 135
        Me.gbAccountInfo.TabStop = False
        Me.gbAccountInfo.Text = "Account Info"
        '
        'txtLastPasswordChange
        '
        Me.txtLastPasswordChange.BackColor = System.Drawing.Color.Transparent
        Me.txtLastPasswordChange.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLastPasswordChange.ForeColor = System.Drawing.Color.Black
        Me.txtLastPasswordChange.Location = New System.Drawing.Point(108, 180)
        Me.txtLastPasswordChange.Name = "txtLastPasswordChange"
        Me.txtLastPasswordChange.Size = New System.Drawing.Size(180, 24)
        Me.txtLastPasswordChange.TabIndex = 152
        '
        'lblLastPasswordChange
        '
        Me.lblLastPasswordChange.BackColor = System.Drawing.Color.Transparent
        Me.lblLastPasswordChange.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastPasswordChange.ForeColor = System.Drawing.Color.Black
        Me.lblLastPasswordChange.Location = New System.Drawing.Point(12, 180)
        Me.lblLastPasswordChange.Name = "lblLastPasswordChange"
        Me.lblLastPasswordChange.Size = New System.Drawing.Size(96, 24)
        Me.lblLastPasswordChange.TabIndex = 151
        Me.lblLastPasswordChange.Text = "Last Password Changed:"
        Me.lblLastPasswordChange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtConfirmPassword
        '
        Me.txtConfirmPassword.AutoScroll = False
        Me.txtConfirmPassword.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConfirmPassword.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConfirmPassword.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtConfirmPassword.BackColor = System.Drawing.Color.White
        Me.txtConfirmPassword.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtConfirmPassword.Location = New System.Drawing.Point(108, 132)
        Me.txtConfirmPassword.MaxLength = 20
        Me.txtConfirmPassword.Name = "txtConfirmPassword"
        Me.txtConfirmPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(108)
        Me.txtConfirmPassword.Size = New System.Drawing.Size(180, 20)
        Me.txtConfirmPassword.TabIndex = 3
        Me.txtConfirmPassword.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblConfirmPassword
        '
        Me.lblConfirmPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblConfirmPassword.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfirmPassword.ForeColor = System.Drawing.Color.Black
        Me.lblConfirmPassword.Location = New System.Drawing.Point(8, 132)
        Me.lblConfirmPassword.Name = "lblConfirmPassword"
        Me.lblConfirmPassword.Size = New System.Drawing.Size(88, 24)
        Me.lblConfirmPassword.TabIndex = 149
        Me.lblConfirmPassword.Text = "Confirm Password:"
        Me.lblConfirmPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPassword
        '
        Me.txtPassword.AutoScroll = False
        Me.txtPassword.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPassword.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPassword.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPassword.BackColor = System.Drawing.Color.White
        Me.txtPassword.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(108, 84)
        Me.txtPassword.MaxLength = 20
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(108)
        Me.txtPassword.Size = New System.Drawing.Size(180, 20)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtUserName
        '
        Me.txtUserName.AutoScroll = False
        Me.txtUserName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtUserName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtUserName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtUserName.BackColor = System.Drawing.Color.White
        Me.txtUserName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserName.Location = New System.Drawing.Point(108, 48)
        Me.txtUserName.MaxLength = 20
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.ReadOnly = True
        Me.txtUserName.Size = New System.Drawing.Size(180, 21)
        Me.txtUserName.TabIndex = 1
        Me.txtUserName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblPassword
        '
        Me.lblPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblPassword.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.ForeColor = System.Drawing.Color.Black
        Me.lblPassword.Location = New System.Drawing.Point(8, 96)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(80, 16)
        Me.lblPassword.TabIndex = 148
        Me.lblPassword.Text = "Password:"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Black
        Me.lblUserName.Location = New System.Drawing.Point(8, 48)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(72, 16)
        Me.lblUserName.TabIndex = 147
        Me.lblUserName.Text = "Username:"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UserDataControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.gbBackground)
        Me.Name = "UserDataControl"
        Me.Size = New System.Drawing.Size(624, 304)
        Me.Controls.SetChildIndex(Me.gbBackground, 0)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.gbTeamInfo.ResumeLayout(False)
        CType(Me.gexTeams, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.gbAccountInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
