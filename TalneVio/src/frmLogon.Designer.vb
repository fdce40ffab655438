Partial Class frmLogon
    Inherits SRCustomControls.SRForm


#Region "  WINDOWS FORM DESIGNER  "
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As SRCustomControls.SRTabControl
    Friend WithEvents TabPage1 As SRCustomControls.SRTabPage
    Friend WithEvents TabPage2 As SRCustomControls.SRTabPage
    Friend WithEvents TabPage3 As SRCustomControls.SRTabPage
    Friend WithEvents TabPage4 As SRCustomControls.SRTabPage
    Friend WithEvents TabPage5 As SRCustomControls.SRTabPage
    Friend WithEvents lblGroup As SRCustomControls.SRLabel
    Friend WithEvents lblPassword As SRCustomControls.SRLabel
    Friend WithEvents lblUserID As SRCustomControls.SRLabel
    Friend WithEvents txtUserGroup As SRCustomControls.SRTextBox
    Friend WithEvents txtPassword As SRCustomControls.SRTextBox
    Friend WithEvents txtUserID As SRCustomControls.SRTextBox
    Friend WithEvents lblUsers As SRCustomControls.SRLabel
    Friend WithEvents lstUsers As SRCustomControls.SRListBox
    Friend WithEvents txtLogin As SRCustomControls.SRButton
    Friend WithEvents Label2 As SRCustomControls.SRLabel
    Friend WithEvents Label3 As SRCustomControls.SRLabel
    Friend WithEvents txtPasswordL As SRCustomControls.SRTextBox
    Friend WithEvents txtUserIDL As SRCustomControls.SRTextBox
    Friend WithEvents cmdListUsers As SRCustomControls.SRButton
    Friend WithEvents dagRights As SRCustomControls.SRDataGrid
    Friend WithEvents cmdListRights As SRCustomControls.SRButton
    Friend WithEvents cmdHasRight As SRCustomControls.SRButton
    Friend WithEvents Label1 As SRCustomControls.SRLabel
    Friend WithEvents Label4 As SRCustomControls.SRLabel
    Friend WithEvents txtSecurityRightHR As SRCustomControls.SRTextBox
    Friend WithEvents txtUserIDHR As SRCustomControls.SRTextBox
    Friend WithEvents cmdCreateGroup As SRCustomControls.SRButton
    Friend WithEvents Label5 As SRCustomControls.SRLabel
    Friend WithEvents txtGroupID As SRCustomControls.SRTextBox
    Friend WithEvents cmdListGroups As SRCustomControls.SRButton
    Friend WithEvents Label6 As SRCustomControls.SRLabel
    Friend WithEvents lstGroups As SRCustomControls.SRListBox
    Friend WithEvents Label7 As SRCustomControls.SRLabel
    Friend WithEvents txtGroupDescription As SRCustomControls.SRTextBox
    Friend WithEvents cmdListRightsGroup As SRCustomControls.SRButton
    Friend WithEvents cmdGroupHasRight As SRCustomControls.SRButton
    Friend WithEvents Label8 As SRCustomControls.SRLabel
    Friend WithEvents Label9 As SRCustomControls.SRLabel
    Friend WithEvents txtGroupSecurityRightHr As SRCustomControls.SRTextBox
    Friend WithEvents txtGroupIDHR As SRCustomControls.SRTextBox
    Friend WithEvents dagGroupRights As SRCustomControls.SRDataGrid
    Friend WithEvents Label10 As SRCustomControls.SRLabel
    Friend WithEvents Label11 As SRCustomControls.SRLabel
    Friend WithEvents Label12 As SRCustomControls.SRLabel
    Friend WithEvents Label13 As SRCustomControls.SRLabel
    Friend WithEvents Label14 As SRCustomControls.SRLabel
    Friend WithEvents cmdAddGroupRight As SRCustomControls.SRButton
    Friend WithEvents txtGroupSecurityRightASR As SRCustomControls.SRTextBox
    Friend WithEvents txtGroupIDASR As SRCustomControls.SRTextBox
    Friend WithEvents cmdAddUserRight As SRCustomControls.SRButton
    Friend WithEvents txtSecurityRightASR As SRCustomControls.SRTextBox
    Friend WithEvents txtUserIDASR As SRCustomControls.SRTextBox
    Friend WithEvents chkUserDeny As SRCustomControls.SRCheckBox
    Friend WithEvents chkGroupDeny As SRCustomControls.SRCheckBox
    Friend WithEvents cmdRemoveUserRight As SRCustomControls.SRButton
    Friend WithEvents cmdRemoveGroupRight As SRCustomControls.SRButton
    Friend WithEvents cmdCreateUser As SRCustomControls.SRButton

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TabControl1 = New SRCustomControls.SRTabControl
        Me.TabPage1 = New SRCustomControls.SRTabPage
        Me.Label7 = New SRCustomControls.SRLabel
        Me.txtGroupDescription = New SRCustomControls.SRTextBox
        Me.cmdListGroups = New SRCustomControls.SRButton
        Me.Label6 = New SRCustomControls.SRLabel
        Me.lstGroups = New SRCustomControls.SRListBox
        Me.cmdCreateGroup = New SRCustomControls.SRButton
        Me.Label5 = New SRCustomControls.SRLabel
        Me.txtGroupID = New SRCustomControls.SRTextBox
        Me.TabPage2 = New SRCustomControls.SRTabPage
        Me.cmdListUsers = New SRCustomControls.SRButton
        Me.lblUsers = New SRCustomControls.SRLabel
        Me.lstUsers = New SRCustomControls.SRListBox
        Me.cmdCreateUser = New SRCustomControls.SRButton
        Me.lblGroup = New SRCustomControls.SRLabel
        Me.lblPassword = New SRCustomControls.SRLabel
        Me.lblUserID = New SRCustomControls.SRLabel
        Me.txtUserGroup = New SRCustomControls.SRTextBox
        Me.txtPassword = New SRCustomControls.SRTextBox
        Me.txtUserID = New SRCustomControls.SRTextBox
        Me.TabPage3 = New SRCustomControls.SRTabPage
        Me.cmdRemoveGroupRight = New SRCustomControls.SRButton
        Me.cmdRemoveUserRight = New SRCustomControls.SRButton
        Me.chkGroupDeny = New SRCustomControls.SRCheckBox
        Me.chkUserDeny = New SRCustomControls.SRCheckBox
        Me.Label14 = New SRCustomControls.SRLabel
        Me.cmdAddGroupRight = New SRCustomControls.SRButton
        Me.Label10 = New SRCustomControls.SRLabel
        Me.Label11 = New SRCustomControls.SRLabel
        Me.txtGroupSecurityRightASR = New SRCustomControls.SRTextBox
        Me.txtGroupIDASR = New SRCustomControls.SRTextBox
        Me.cmdAddUserRight = New SRCustomControls.SRButton
        Me.Label12 = New SRCustomControls.SRLabel
        Me.Label13 = New SRCustomControls.SRLabel
        Me.txtSecurityRightASR = New SRCustomControls.SRTextBox
        Me.txtUserIDASR = New SRCustomControls.SRTextBox
        Me.TabPage5 = New SRCustomControls.SRTabPage
        Me.txtLogin = New SRCustomControls.SRButton
        Me.Label2 = New SRCustomControls.SRLabel
        Me.Label3 = New SRCustomControls.SRLabel
        Me.txtPasswordL = New SRCustomControls.SRTextBox
        Me.txtUserIDL = New SRCustomControls.SRTextBox
        Me.TabPage4 = New SRCustomControls.SRTabPage
        Me.dagGroupRights = New SRCustomControls.SRDataGrid
        Me.cmdListRightsGroup = New SRCustomControls.SRButton
        Me.cmdGroupHasRight = New SRCustomControls.SRButton
        Me.Label8 = New SRCustomControls.SRLabel
        Me.Label9 = New SRCustomControls.SRLabel
        Me.txtGroupSecurityRightHr = New SRCustomControls.SRTextBox
        Me.txtGroupIDHR = New SRCustomControls.SRTextBox
        Me.dagRights = New SRCustomControls.SRDataGrid
        Me.cmdListRights = New SRCustomControls.SRButton
        Me.cmdHasRight = New SRCustomControls.SRButton
        Me.Label1 = New SRCustomControls.SRLabel
        Me.Label4 = New SRCustomControls.SRLabel
        Me.txtSecurityRightHR = New SRCustomControls.SRTextBox
        Me.txtUserIDHR = New SRCustomControls.SRTextBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.dagGroupRights, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dagRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(740, 328)
        Me.TabControl1.TabIndex = 25
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.txtGroupDescription)
        Me.TabPage1.Controls.Add(Me.cmdListGroups)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.lstGroups)
        Me.TabPage1.Controls.Add(Me.cmdCreateGroup)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.txtGroupID)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(732, 302)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Create Groups"
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label7.Location = New System.Drawing.Point(32, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 16)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "DESCRIPTION"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGroupDescription
        '
        Me.txtGroupDescription.Location = New System.Drawing.Point(128, 72)
        Me.txtGroupDescription.Name = "txtGroupDescription"
        Me.txtGroupDescription.Size = New System.Drawing.Size(96, 20)
        Me.txtGroupDescription.TabIndex = 22
        Me.txtGroupDescription.Text = ""
        '
        'cmdListGroups
        '
        Me.cmdListGroups.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdListGroups.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdListGroups.Location = New System.Drawing.Point(432, 192)
        Me.cmdListGroups.Name = "cmdListGroups"
        Me.cmdListGroups.Size = New System.Drawing.Size(80, 24)
        Me.cmdListGroups.TabIndex = 21
        Me.cmdListGroups.Text = "List Groups"
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label6.Location = New System.Drawing.Point(256, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "GROUPS"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstGroups
        '
        Me.lstGroups.Location = New System.Drawing.Point(320, 24)
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.Size = New System.Drawing.Size(296, 160)
        Me.lstGroups.TabIndex = 19
        '
        'cmdCreateGroup
        '
        Me.cmdCreateGroup.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdCreateGroup.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCreateGroup.Location = New System.Drawing.Point(120, 104)
        Me.cmdCreateGroup.Name = "cmdCreateGroup"
        Me.cmdCreateGroup.Size = New System.Drawing.Size(72, 24)
        Me.cmdCreateGroup.TabIndex = 16
        Me.cmdCreateGroup.Text = "Create"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label5.Location = New System.Drawing.Point(32, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 16)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "USER GROUP"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGroupID
        '
        Me.txtGroupID.BackColor = System.Drawing.Color.White
        Me.txtGroupID.Location = New System.Drawing.Point(128, 48)
        Me.txtGroupID.Name = "txtGroupID"
        Me.txtGroupID.Size = New System.Drawing.Size(96, 20)
        Me.txtGroupID.TabIndex = 14
        Me.txtGroupID.Text = ""
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage2.Controls.Add(Me.cmdListUsers)
        Me.TabPage2.Controls.Add(Me.lblUsers)
        Me.TabPage2.Controls.Add(Me.lstUsers)
        Me.TabPage2.Controls.Add(Me.cmdCreateUser)
        Me.TabPage2.Controls.Add(Me.lblGroup)
        Me.TabPage2.Controls.Add(Me.lblPassword)
        Me.TabPage2.Controls.Add(Me.lblUserID)
        Me.TabPage2.Controls.Add(Me.txtUserGroup)
        Me.TabPage2.Controls.Add(Me.txtPassword)
        Me.TabPage2.Controls.Add(Me.txtUserID)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(732, 302)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Create Users"
        '
        'cmdListUsers
        '
        Me.cmdListUsers.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdListUsers.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdListUsers.Location = New System.Drawing.Point(464, 192)
        Me.cmdListUsers.Name = "cmdListUsers"
        Me.cmdListUsers.Size = New System.Drawing.Size(80, 24)
        Me.cmdListUsers.TabIndex = 18
        Me.cmdListUsers.Text = "List Users"
        '
        'lblUsers
        '
        Me.lblUsers.ForeColor = System.Drawing.Color.DarkOrchid
        Me.lblUsers.Location = New System.Drawing.Point(288, 32)
        Me.lblUsers.Name = "lblUsers"
        Me.lblUsers.Size = New System.Drawing.Size(56, 16)
        Me.lblUsers.TabIndex = 17
        Me.lblUsers.Text = "USERS"
        Me.lblUsers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstUsers
        '
        Me.lstUsers.Location = New System.Drawing.Point(352, 24)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.Size = New System.Drawing.Size(296, 160)
        Me.lstUsers.TabIndex = 16
        '
        'cmdCreateUser
        '
        Me.cmdCreateUser.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdCreateUser.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCreateUser.Location = New System.Drawing.Point(128, 128)
        Me.cmdCreateUser.Name = "cmdCreateUser"
        Me.cmdCreateUser.Size = New System.Drawing.Size(72, 24)
        Me.cmdCreateUser.TabIndex = 13
        Me.cmdCreateUser.Text = "Create"
        '
        'lblGroup
        '
        Me.lblGroup.ForeColor = System.Drawing.Color.DarkOrchid
        Me.lblGroup.Location = New System.Drawing.Point(16, 96)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(80, 16)
        Me.lblGroup.TabIndex = 12
        Me.lblGroup.Text = "USER GROUP"
        Me.lblGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPassword
        '
        Me.lblPassword.ForeColor = System.Drawing.Color.DarkOrchid
        Me.lblPassword.Location = New System.Drawing.Point(16, 64)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(80, 16)
        Me.lblPassword.TabIndex = 11
        Me.lblPassword.Text = "PASSWORD"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserID
        '
        Me.lblUserID.ForeColor = System.Drawing.Color.DarkOrchid
        Me.lblUserID.Location = New System.Drawing.Point(24, 32)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(72, 16)
        Me.lblUserID.TabIndex = 10
        Me.lblUserID.Text = "USER NAME"
        Me.lblUserID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUserGroup
        '
        Me.txtUserGroup.Location = New System.Drawing.Point(104, 96)
        Me.txtUserGroup.Name = "txtUserGroup"
        Me.txtUserGroup.Size = New System.Drawing.Size(96, 20)
        Me.txtUserGroup.TabIndex = 9
        Me.txtUserGroup.Text = ""
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(104, 64)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(96, 20)
        Me.txtPassword.TabIndex = 8
        Me.txtPassword.Text = ""
        '
        'txtUserID
        '
        Me.txtUserID.BackColor = System.Drawing.Color.White
        Me.txtUserID.Location = New System.Drawing.Point(104, 32)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(96, 20)
        Me.txtUserID.TabIndex = 7
        Me.txtUserID.Text = ""
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.cmdRemoveGroupRight)
        Me.TabPage3.Controls.Add(Me.cmdRemoveUserRight)
        Me.TabPage3.Controls.Add(Me.chkGroupDeny)
        Me.TabPage3.Controls.Add(Me.chkUserDeny)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.cmdAddGroupRight)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.txtGroupSecurityRightASR)
        Me.TabPage3.Controls.Add(Me.txtGroupIDASR)
        Me.TabPage3.Controls.Add(Me.cmdAddUserRight)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.txtSecurityRightASR)
        Me.TabPage3.Controls.Add(Me.txtUserIDASR)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(732, 302)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Assign Security Rights"
        '
        'cmdRemoveGroupRight
        '
        Me.cmdRemoveGroupRight.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveGroupRight.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveGroupRight.Location = New System.Drawing.Point(520, 112)
        Me.cmdRemoveGroupRight.Name = "cmdRemoveGroupRight"
        Me.cmdRemoveGroupRight.Size = New System.Drawing.Size(104, 24)
        Me.cmdRemoveGroupRight.TabIndex = 51
        Me.cmdRemoveGroupRight.Text = "Remove Right"
        '
        'cmdRemoveUserRight
        '
        Me.cmdRemoveUserRight.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveUserRight.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveUserRight.Location = New System.Drawing.Point(184, 112)
        Me.cmdRemoveUserRight.Name = "cmdRemoveUserRight"
        Me.cmdRemoveUserRight.Size = New System.Drawing.Size(104, 24)
        Me.cmdRemoveUserRight.TabIndex = 50
        Me.cmdRemoveUserRight.Text = "Remove Right"
        '
        'chkGroupDeny
        '
        Me.chkGroupDeny.Location = New System.Drawing.Point(424, 88)
        Me.chkGroupDeny.Name = "chkGroupDeny"
        Me.chkGroupDeny.Size = New System.Drawing.Size(88, 16)
        Me.chkGroupDeny.TabIndex = 49
        Me.chkGroupDeny.Text = "Deny"
        '
        'chkUserDeny
        '
        Me.chkUserDeny.Location = New System.Drawing.Point(168, 88)
        Me.chkUserDeny.Name = "chkUserDeny"
        Me.chkUserDeny.Size = New System.Drawing.Size(88, 16)
        Me.chkUserDeny.TabIndex = 48
        Me.chkUserDeny.Text = "Deny"
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label14.Location = New System.Drawing.Point(64, 144)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(464, 72)
        Me.Label14.TabIndex = 47
        Me.Label14.Text = "ASSUMES YOU HAVE TBLSECURITYRIGHT HAVING A LIST OF RIGHTS IN DATABASE - THOSE ARE THE ONES THAT CAN BE ASSIGNED"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdAddGroupRight
        '
        Me.cmdAddGroupRight.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdAddGroupRight.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddGroupRight.Location = New System.Drawing.Point(400, 112)
        Me.cmdAddGroupRight.Name = "cmdAddGroupRight"
        Me.cmdAddGroupRight.Size = New System.Drawing.Size(112, 24)
        Me.cmdAddGroupRight.TabIndex = 46
        Me.cmdAddGroupRight.Text = "Add/Update Right"
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label10.Location = New System.Drawing.Point(320, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 16)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "SECURITY RIGHT"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label11.Location = New System.Drawing.Point(352, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 16)
        Me.Label11.TabIndex = 44
        Me.Label11.Text = "GROUP ID"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGroupSecurityRightASR
        '
        Me.txtGroupSecurityRightASR.Location = New System.Drawing.Point(424, 56)
        Me.txtGroupSecurityRightASR.Name = "txtGroupSecurityRightASR"
        Me.txtGroupSecurityRightASR.Size = New System.Drawing.Size(96, 20)
        Me.txtGroupSecurityRightASR.TabIndex = 43
        Me.txtGroupSecurityRightASR.Text = ""
        '
        'txtGroupIDASR
        '
        Me.txtGroupIDASR.Location = New System.Drawing.Point(424, 24)
        Me.txtGroupIDASR.Name = "txtGroupIDASR"
        Me.txtGroupIDASR.Size = New System.Drawing.Size(96, 20)
        Me.txtGroupIDASR.TabIndex = 42
        Me.txtGroupIDASR.Text = ""
        '
        'cmdAddUserRight
        '
        Me.cmdAddUserRight.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdAddUserRight.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddUserRight.Location = New System.Drawing.Point(56, 112)
        Me.cmdAddUserRight.Name = "cmdAddUserRight"
        Me.cmdAddUserRight.Size = New System.Drawing.Size(120, 24)
        Me.cmdAddUserRight.TabIndex = 41
        Me.cmdAddUserRight.Text = "Add/Update Right"
        '
        'Label12
        '
        Me.Label12.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label12.Location = New System.Drawing.Point(56, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(104, 16)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "SECURITY RIGHT"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label13.Location = New System.Drawing.Point(72, 24)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 16)
        Me.Label13.TabIndex = 39
        Me.Label13.Text = "USER NAME"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSecurityRightASR
        '
        Me.txtSecurityRightASR.Location = New System.Drawing.Point(160, 56)
        Me.txtSecurityRightASR.Name = "txtSecurityRightASR"
        Me.txtSecurityRightASR.Size = New System.Drawing.Size(96, 20)
        Me.txtSecurityRightASR.TabIndex = 38
        Me.txtSecurityRightASR.Text = ""
        '
        'txtUserIDASR
        '
        Me.txtUserIDASR.BackColor = System.Drawing.Color.White
        Me.txtUserIDASR.Location = New System.Drawing.Point(160, 24)
        Me.txtUserIDASR.Name = "txtUserIDASR"
        Me.txtUserIDASR.Size = New System.Drawing.Size(96, 20)
        Me.txtUserIDASR.TabIndex = 37
        Me.txtUserIDASR.Text = ""
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage5.Controls.Add(Me.txtLogin)
        Me.TabPage5.Controls.Add(Me.Label2)
        Me.TabPage5.Controls.Add(Me.Label3)
        Me.TabPage5.Controls.Add(Me.txtPasswordL)
        Me.TabPage5.Controls.Add(Me.txtUserIDL)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(732, 302)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Test Login"
        '
        'txtLogin
        '
        Me.txtLogin.BackColor = System.Drawing.Color.SteelBlue
        Me.txtLogin.ForeColor = System.Drawing.Color.SteelBlue
        Me.txtLogin.Location = New System.Drawing.Point(292, 103)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(72, 24)
        Me.txtLogin.TabIndex = 18
        Me.txtLogin.Text = "Login"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label2.Location = New System.Drawing.Point(176, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "PASSWORD"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label3.Location = New System.Drawing.Point(176, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 16)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "USER NAME"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPasswordL
        '
        Me.txtPasswordL.Location = New System.Drawing.Point(268, 79)
        Me.txtPasswordL.Name = "txtPasswordL"
        Me.txtPasswordL.Size = New System.Drawing.Size(96, 20)
        Me.txtPasswordL.TabIndex = 15
        Me.txtPasswordL.Text = ""
        '
        'txtUserIDL
        '
        Me.txtUserIDL.BackColor = System.Drawing.Color.White
        Me.txtUserIDL.Location = New System.Drawing.Point(268, 47)
        Me.txtUserIDL.Name = "txtUserIDL"
        Me.txtUserIDL.Size = New System.Drawing.Size(96, 20)
        Me.txtUserIDL.TabIndex = 14
        Me.txtUserIDL.Text = ""
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage4.Controls.Add(Me.dagGroupRights)
        Me.TabPage4.Controls.Add(Me.cmdListRightsGroup)
        Me.TabPage4.Controls.Add(Me.cmdGroupHasRight)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.Label9)
        Me.TabPage4.Controls.Add(Me.txtGroupSecurityRightHr)
        Me.TabPage4.Controls.Add(Me.txtGroupIDHR)
        Me.TabPage4.Controls.Add(Me.dagRights)
        Me.TabPage4.Controls.Add(Me.cmdListRights)
        Me.TabPage4.Controls.Add(Me.cmdHasRight)
        Me.TabPage4.Controls.Add(Me.Label1)
        Me.TabPage4.Controls.Add(Me.Label4)
        Me.TabPage4.Controls.Add(Me.txtSecurityRightHR)
        Me.TabPage4.Controls.Add(Me.txtUserIDHR)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(732, 302)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Check Rights"
        '
        'dagGroupRights
        '
        Me.dagGroupRights.DataMember = ""
        Me.dagGroupRights.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dagGroupRights.Location = New System.Drawing.Point(274, 144)
        Me.dagGroupRights.Name = "dagGroupRights"
        Me.dagGroupRights.Size = New System.Drawing.Size(448, 112)
        Me.dagGroupRights.TabIndex = 38
        '
        'cmdListRightsGroup
        '
        Me.cmdListRightsGroup.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdListRightsGroup.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdListRightsGroup.Location = New System.Drawing.Point(194, 144)
        Me.cmdListRightsGroup.Name = "cmdListRightsGroup"
        Me.cmdListRightsGroup.Size = New System.Drawing.Size(80, 24)
        Me.cmdListRightsGroup.TabIndex = 37
        Me.cmdListRightsGroup.Text = "List Rights"
        '
        'cmdGroupHasRight
        '
        Me.cmdGroupHasRight.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdGroupHasRight.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdGroupHasRight.Location = New System.Drawing.Point(122, 200)
        Me.cmdGroupHasRight.Name = "cmdGroupHasRight"
        Me.cmdGroupHasRight.Size = New System.Drawing.Size(72, 24)
        Me.cmdGroupHasRight.TabIndex = 36
        Me.cmdGroupHasRight.Text = "Has Right?"
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label8.Location = New System.Drawing.Point(16, 176)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 24)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "SECURITY RIGHT"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label9.Location = New System.Drawing.Point(8, 144)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "GROUP ID"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGroupSecurityRightHr
        '
        Me.txtGroupSecurityRightHr.Location = New System.Drawing.Point(98, 176)
        Me.txtGroupSecurityRightHr.Name = "txtGroupSecurityRightHr"
        Me.txtGroupSecurityRightHr.Size = New System.Drawing.Size(96, 20)
        Me.txtGroupSecurityRightHr.TabIndex = 33
        Me.txtGroupSecurityRightHr.Text = ""
        '
        'txtGroupIDHR
        '
        Me.txtGroupIDHR.Location = New System.Drawing.Point(98, 144)
        Me.txtGroupIDHR.Name = "txtGroupIDHR"
        Me.txtGroupIDHR.Size = New System.Drawing.Size(96, 20)
        Me.txtGroupIDHR.TabIndex = 32
        Me.txtGroupIDHR.Text = ""
        '
        'dagRights
        '
        Me.dagRights.DataMember = ""
        Me.dagRights.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dagRights.Location = New System.Drawing.Point(272, 16)
        Me.dagRights.Name = "dagRights"
        Me.dagRights.Size = New System.Drawing.Size(448, 112)
        Me.dagRights.TabIndex = 31
        '
        'cmdListRights
        '
        Me.cmdListRights.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdListRights.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdListRights.Location = New System.Drawing.Point(192, 16)
        Me.cmdListRights.Name = "cmdListRights"
        Me.cmdListRights.Size = New System.Drawing.Size(80, 24)
        Me.cmdListRights.TabIndex = 30
        Me.cmdListRights.Text = "List Rights"
        '
        'cmdHasRight
        '
        Me.cmdHasRight.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdHasRight.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdHasRight.Location = New System.Drawing.Point(120, 76)
        Me.cmdHasRight.Name = "cmdHasRight"
        Me.cmdHasRight.Size = New System.Drawing.Size(72, 24)
        Me.cmdHasRight.TabIndex = 29
        Me.cmdHasRight.Text = "Has Right?"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label1.Location = New System.Drawing.Point(16, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 28)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "SECURITY RIGHT"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label4.Location = New System.Drawing.Point(8, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "USER NAME"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSecurityRightHR
        '
        Me.txtSecurityRightHR.Location = New System.Drawing.Point(96, 52)
        Me.txtSecurityRightHR.Name = "txtSecurityRightHR"
        Me.txtSecurityRightHR.Size = New System.Drawing.Size(96, 20)
        Me.txtSecurityRightHR.TabIndex = 26
        Me.txtSecurityRightHR.Text = ""
        '
        'txtUserIDHR
        '
        Me.txtUserIDHR.BackColor = System.Drawing.Color.White
        Me.txtUserIDHR.Location = New System.Drawing.Point(96, 20)
        Me.txtUserIDHR.Name = "txtUserIDHR"
        Me.txtUserIDHR.Size = New System.Drawing.Size(96, 20)
        Me.txtUserIDHR.TabIndex = 25
        Me.txtUserIDHR.Text = ""
        '
        'frmLogon
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(765, 348)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmLogon"
        Me.Text = "frmLogon"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        CType(Me.dagGroupRights, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dagRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
