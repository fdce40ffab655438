Partial Class SecurityRightsForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents cmdSaveLevel As SRCustomControls.SRButton
    Friend WithEvents cmdNew As SRCustomControls.SRButton
    Friend WithEvents cmdDelete As SRCustomControls.SRButton
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents gexUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexSecurityRightsUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexSecurityLevels As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexSecurityRightsLevels As Janus.Windows.GridEX.GridEX
    Friend WithEvents txtDescription As SRCustomControls.SRTextBox
    Friend WithEvents txtSecurityLevel As SRCustomControls.SRTextBox
    Friend WithEvents cmbSecurityLevel As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdSaveUser As SRCustomControls.SRButton
    Friend WithEvents tabSecurity As Janus.Windows.UI.Tab.UITab
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents lblAdminMsg As System.Windows.Forms.Label
    Friend WithEvents UITabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents lblAdminMsg1 As System.Windows.Forms.Label
    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage4 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents lblSupervisors As System.Windows.Forms.Label
    Friend WithEvents cmdSaveUnderlings As SRCustomControls.SRButton
    Friend WithEvents gexSupervisors As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexUnderlings As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblAssistants As System.Windows.Forms.Label
    Friend WithEvents cmdSaveAssistants As SRCustomControls.SRButton
    Friend WithEvents gexBosses As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexAssistants As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblSupervisorsDesc As System.Windows.Forms.Label
    Friend WithEvents lblAssistantsDesc As System.Windows.Forms.Label
    Friend WithEvents UiTabPage5 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents txtTeam As SRCustomControls.SRTextBox
    Friend WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents gexTeams As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdDeleteTeam As SRCustomControls.SRButton
    Friend WithEvents cmdNewTeam As SRCustomControls.SRButton
    Friend WithEvents cmdSaveTeam As SRCustomControls.SRButton
    Friend WithEvents gexTeamMembers As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdAddRemoveTeamMembers As SRCustomControls.SRButton
    Friend WithEvents cmdMoveUser As SRCustomControls.SRButton
    Friend WithEvents lblIsAdminMsg As System.Windows.Forms.Label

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
        Dim gexSecurityRightsUsers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim gexSecurityRightsLevels_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim gexUnderlings_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim gexAssistants_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim gexTeamMembers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SecurityRightsForm))
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdClose = New SRCustomControls.SRButton
        Me.tabSecurity = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblAdminMsg = New System.Windows.Forms.Label
        Me.cmbSecurityLevel = New SRCustomControls.SRUIComboBox
        Me.cmdSaveUser = New SRCustomControls.SRButton
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.gexUsers = New Janus.Windows.GridEX.GridEX
        Me.gexSecurityRightsUsers = New Janus.Windows.GridEX.GridEX
        Me.UITabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblAdminMsg1 = New System.Windows.Forms.Label
        Me.txtDescription = New SRCustomControls.SRTextBox
        Me.txtSecurityLevel = New SRCustomControls.SRTextBox
        Me.cmdDelete = New SRCustomControls.SRButton
        Me.cmdNew = New SRCustomControls.SRButton
        Me.cmdSaveLevel = New SRCustomControls.SRButton
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.gexSecurityLevels = New Janus.Windows.GridEX.GridEX
        Me.gexSecurityRightsLevels = New Janus.Windows.GridEX.GridEX
        Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblSupervisorsDesc = New System.Windows.Forms.Label
        Me.lblSupervisors = New System.Windows.Forms.Label
        Me.cmdSaveUnderlings = New SRCustomControls.SRButton
        Me.gexSupervisors = New Janus.Windows.GridEX.GridEX
        Me.gexUnderlings = New Janus.Windows.GridEX.GridEX
        Me.UiTabPage4 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblAssistantsDesc = New System.Windows.Forms.Label
        Me.lblAssistants = New System.Windows.Forms.Label
        Me.cmdSaveAssistants = New SRCustomControls.SRButton
        Me.gexBosses = New Janus.Windows.GridEX.GridEX
        Me.gexAssistants = New Janus.Windows.GridEX.GridEX
        Me.UiTabPage5 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblIsAdminMsg = New System.Windows.Forms.Label
        Me.cmdMoveUser = New SRCustomControls.SRButton
        Me.cmdAddRemoveTeamMembers = New SRCustomControls.SRButton
        Me.cmdDeleteTeam = New SRCustomControls.SRButton
        Me.txtTeam = New SRCustomControls.SRTextBox
        Me.cmdNewTeam = New SRCustomControls.SRButton
        Me.cmdSaveTeam = New SRCustomControls.SRButton
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.gexTeams = New Janus.Windows.GridEX.GridEX
        Me.gexTeamMembers = New Janus.Windows.GridEX.GridEX
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.tabSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSecurity.SuspendLayout()
        Me.UiTabPage2.SuspendLayout()
        CType(Me.gexUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexSecurityRightsUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UITabPage1.SuspendLayout()
        CType(Me.gexSecurityLevels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexSecurityRightsLevels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage3.SuspendLayout()
        CType(Me.gexSupervisors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexUnderlings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage4.SuspendLayout()
        CType(Me.gexBosses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexAssistants, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage5.SuspendLayout()
        CType(Me.gexTeams, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexTeamMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Transparent
        Me.gbBackground.Controls.Add(Me.cmdClose)
        Me.gbBackground.Controls.Add(Me.tabSecurity)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.Etched
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(578, 392)
        Me.gbBackground.TabIndex = 261
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(253, 360)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 25)
        Me.cmdClose.TabIndex = 125
        Me.cmdClose.Text = "Close"
        '
        'tabSecurity
        '
        Me.tabSecurity.Controls.Add(Me.UiTabPage2)
        Me.tabSecurity.Controls.Add(Me.UITabPage1)
        Me.tabSecurity.Controls.Add(Me.UiTabPage3)
        Me.tabSecurity.Controls.Add(Me.UiTabPage4)
        Me.tabSecurity.Controls.Add(Me.UiTabPage5)
        Me.tabSecurity.Location = New System.Drawing.Point(9, 8)
        Me.tabSecurity.Name = "tabSecurity"
        Me.tabSecurity.Size = New System.Drawing.Size(560, 344)
        Me.tabSecurity.TabIndex = 123
        Me.tabSecurity.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage2, Me.UITabPage1, Me.UiTabPage3, Me.UiTabPage4, Me.UiTabPage5})
        Me.tabSecurity.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.lblAdminMsg)
        Me.UiTabPage2.Controls.Add(Me.cmbSecurityLevel)
        Me.UiTabPage2.Controls.Add(Me.cmdSaveUser)
        Me.UiTabPage2.Controls.Add(Me.SrLabel3)
        Me.UiTabPage2.Controls.Add(Me.gexUsers)
        Me.UiTabPage2.Controls.Add(Me.gexSecurityRightsUsers)
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 22)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Size = New System.Drawing.Size(558, 321)
        Me.UiTabPage2.TabIndex = 1
        Me.UiTabPage2.Text = "User Security Rights"
        '
        'lblAdminMsg
        '
        Me.lblAdminMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblAdminMsg.ForeColor = System.Drawing.Color.Red
        Me.lblAdminMsg.Location = New System.Drawing.Point(248, 8)
        Me.lblAdminMsg.Name = "lblAdminMsg"
        Me.lblAdminMsg.Size = New System.Drawing.Size(304, 16)
        Me.lblAdminMsg.TabIndex = 26
        Me.lblAdminMsg.Text = "** Security Group 'Admin' can not be restricted. **"
        Me.lblAdminMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbSecurityLevel
        '
        Me.cmbSecurityLevel.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSecurityLevel.Location = New System.Drawing.Point(352, 32)
        Me.cmbSecurityLevel.Name = "cmbSecurityLevel"
        Me.cmbSecurityLevel.Size = New System.Drawing.Size(192, 21)
        Me.cmbSecurityLevel.TabIndex = 24
        '
        'cmdSaveUser
        '
        Me.cmdSaveUser.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSaveUser.Location = New System.Drawing.Point(359, 288)
        Me.cmdSaveUser.Name = "cmdSaveUser"
        Me.cmdSaveUser.Size = New System.Drawing.Size(80, 24)
        Me.cmdSaveUser.TabIndex = 23
        Me.cmdSaveUser.Text = "Save"
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(255, 34)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(96, 16)
        Me.SrLabel3.TabIndex = 22
        Me.SrLabel3.Text = "Security Group:"
        '
        'gexUsers
        '
        Me.gexUsers.Location = New System.Drawing.Point(15, 32)
        Me.gexUsers.Name = "gexUsers"
        Me.gexUsers.Size = New System.Drawing.Size(195, 264)
        Me.gexUsers.TabIndex = 21
        '
        'gexSecurityRightsUsers
        '
        gexSecurityRightsUsers_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""Selector"">" & _
            "<Key>Selector</Key><Position>0</Position><Width>20</Width><ActAsSelector>True</A" & _
            "ctAsSelector></Column0></Columns><GroupCondition ID="""" /></RootTable></GridEXLa" & _
            "youtData>"
        Me.gexSecurityRightsUsers.DesignTimeLayout = gexSecurityRightsUsers_DesignTimeLayout
        Me.gexSecurityRightsUsers.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexSecurityRightsUsers.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexSecurityRightsUsers.GroupByBoxVisible = False
        Me.gexSecurityRightsUsers.Location = New System.Drawing.Point(255, 64)
        Me.gexSecurityRightsUsers.Name = "gexSecurityRightsUsers"
        Me.gexSecurityRightsUsers.Size = New System.Drawing.Size(288, 216)
        Me.gexSecurityRightsUsers.TabIndex = 20
        '
        'UITabPage1
        '
        Me.UITabPage1.Controls.Add(Me.lblAdminMsg1)
        Me.UITabPage1.Controls.Add(Me.txtDescription)
        Me.UITabPage1.Controls.Add(Me.txtSecurityLevel)
        Me.UITabPage1.Controls.Add(Me.cmdDelete)
        Me.UITabPage1.Controls.Add(Me.cmdNew)
        Me.UITabPage1.Controls.Add(Me.cmdSaveLevel)
        Me.UITabPage1.Controls.Add(Me.SrLabel2)
        Me.UITabPage1.Controls.Add(Me.SrLabel1)
        Me.UITabPage1.Controls.Add(Me.gexSecurityLevels)
        Me.UITabPage1.Controls.Add(Me.gexSecurityRightsLevels)
        Me.UITabPage1.Location = New System.Drawing.Point(1, 22)
        Me.UITabPage1.Name = "UITabPage1"
        Me.UITabPage1.Size = New System.Drawing.Size(558, 321)
        Me.UITabPage1.TabIndex = 0
        Me.UITabPage1.Text = "Security Groups"
        Me.UITabPage1.Visible = False
        '
        'lblAdminMsg1
        '
        Me.lblAdminMsg1.AutoSize = True
        Me.lblAdminMsg1.BackColor = System.Drawing.Color.Transparent
        Me.lblAdminMsg1.ForeColor = System.Drawing.Color.Red
        Me.lblAdminMsg1.Location = New System.Drawing.Point(248, 8)
        Me.lblAdminMsg1.Name = "lblAdminMsg1"
        Me.lblAdminMsg1.Size = New System.Drawing.Size(299, 17)
        Me.lblAdminMsg1.TabIndex = 26
        Me.lblAdminMsg1.Text = "** Security Group 'Admin' can not be restricted. **"
        Me.lblAdminMsg1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDescription
        '
        Me.txtDescription.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDescription.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDescription.Location = New System.Drawing.Point(344, 56)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(200, 21)
        Me.txtDescription.TabIndex = 23
        Me.txtDescription.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtSecurityLevel
        '
        Me.txtSecurityLevel.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSecurityLevel.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSecurityLevel.Location = New System.Drawing.Point(392, 32)
        Me.txtSecurityLevel.Name = "txtSecurityLevel"
        Me.txtSecurityLevel.ReadOnly = True
        Me.txtSecurityLevel.Size = New System.Drawing.Size(152, 21)
        Me.txtSecurityLevel.TabIndex = 22
        Me.txtSecurityLevel.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdDelete
        '
        Me.cmdDelete.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDelete.Location = New System.Drawing.Point(456, 288)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(80, 24)
        Me.cmdDelete.TabIndex = 21
        Me.cmdDelete.Text = "Delete"
        '
        'cmdNew
        '
        Me.cmdNew.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNew.Location = New System.Drawing.Point(360, 288)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(80, 24)
        Me.cmdNew.TabIndex = 20
        Me.cmdNew.Text = "New"
        '
        'cmdSaveLevel
        '
        Me.cmdSaveLevel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSaveLevel.Location = New System.Drawing.Point(264, 288)
        Me.cmdSaveLevel.Name = "cmdSaveLevel"
        Me.cmdSaveLevel.Size = New System.Drawing.Size(80, 24)
        Me.cmdSaveLevel.TabIndex = 19
        Me.cmdSaveLevel.Text = "Save"
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(264, 56)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel2.TabIndex = 17
        Me.SrLabel2.Text = "Description:"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(264, 32)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(96, 16)
        Me.SrLabel1.TabIndex = 15
        Me.SrLabel1.Text = "Security Group:"
        '
        'gexSecurityLevels
        '
        Me.gexSecurityLevels.Location = New System.Drawing.Point(15, 32)
        Me.gexSecurityLevels.Name = "gexSecurityLevels"
        Me.gexSecurityLevels.Size = New System.Drawing.Size(195, 264)
        Me.gexSecurityLevels.TabIndex = 14
        '
        'gexSecurityRightsLevels
        '
        Me.gexSecurityRightsLevels.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        gexSecurityRightsLevels_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><AllowGroup>False</AllowGroup><Columns Collection=""" & _
            "true""><Column0 ID=""Selector""><Key>Selector</Key><Position>0</Position><Width>2" & _
            "0</Width><ActAsSelector>True</ActAsSelector></Column0><Column1 ID=""SecurityRigh" & _
            "t""><Bound>False</Bound><Caption>Security Right</Caption><DataMember>SecurityRig" & _
            "ht</DataMember><Key>SecurityRight</Key><Position>1</Position><Selectable>False</" & _
            "Selectable></Column1></Columns><GroupCondition ID="""" /></RootTable></GridEXLayo" & _
            "utData>"
        Me.gexSecurityRightsLevels.DesignTimeLayout = gexSecurityRightsLevels_DesignTimeLayout
        Me.gexSecurityRightsLevels.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexSecurityRightsLevels.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexSecurityRightsLevels.GroupByBoxVisible = False
        Me.gexSecurityRightsLevels.Location = New System.Drawing.Point(256, 80)
        Me.gexSecurityRightsLevels.Name = "gexSecurityRightsLevels"
        Me.gexSecurityRightsLevels.Size = New System.Drawing.Size(288, 200)
        Me.gexSecurityRightsLevels.TabIndex = 13
        '
        'UiTabPage3
        '
        Me.UiTabPage3.Controls.Add(Me.lblSupervisorsDesc)
        Me.UiTabPage3.Controls.Add(Me.lblSupervisors)
        Me.UiTabPage3.Controls.Add(Me.cmdSaveUnderlings)
        Me.UiTabPage3.Controls.Add(Me.gexSupervisors)
        Me.UiTabPage3.Controls.Add(Me.gexUnderlings)
        Me.UiTabPage3.Location = New System.Drawing.Point(1, 22)
        Me.UiTabPage3.Name = "UiTabPage3"
        Me.UiTabPage3.Size = New System.Drawing.Size(558, 321)
        Me.UiTabPage3.TabIndex = 2
        Me.UiTabPage3.Text = "Supervisors"
        '
        'lblSupervisorsDesc
        '
        Me.lblSupervisorsDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblSupervisorsDesc.ForeColor = System.Drawing.Color.Sienna
        Me.lblSupervisorsDesc.Location = New System.Drawing.Point(16, 288)
        Me.lblSupervisorsDesc.Name = "lblSupervisorsDesc"
        Me.lblSupervisorsDesc.Size = New System.Drawing.Size(328, 24)
        Me.lblSupervisorsDesc.TabIndex = 31
        Me.lblSupervisorsDesc.Text = "A supervisor will have full access to his/her group's contacts, properties and tr" & _
            "ansactions."
        Me.lblSupervisorsDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSupervisors
        '
        Me.lblSupervisors.BackColor = System.Drawing.Color.Transparent
        Me.lblSupervisors.ForeColor = System.Drawing.Color.Black
        Me.lblSupervisors.Location = New System.Drawing.Point(248, 8)
        Me.lblSupervisors.Name = "lblSupervisors"
        Me.lblSupervisors.Size = New System.Drawing.Size(304, 48)
        Me.lblSupervisors.TabIndex = 30
        Me.lblSupervisors.Text = "Select a user from the left side to be a supervisor and check the users on the r" & _
            "ight side who are in that supervisor's group"
        Me.lblSupervisors.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdSaveUnderlings
        '
        Me.cmdSaveUnderlings.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSaveUnderlings.Location = New System.Drawing.Point(355, 288)
        Me.cmdSaveUnderlings.Name = "cmdSaveUnderlings"
        Me.cmdSaveUnderlings.Size = New System.Drawing.Size(80, 24)
        Me.cmdSaveUnderlings.TabIndex = 29
        Me.cmdSaveUnderlings.Text = "Save"
        '
        'gexSupervisors
        '
        Me.gexSupervisors.Location = New System.Drawing.Point(15, 32)
        Me.gexSupervisors.Name = "gexSupervisors"
        Me.gexSupervisors.Size = New System.Drawing.Size(195, 248)
        Me.gexSupervisors.TabIndex = 28
        '
        'gexUnderlings
        '
        gexUnderlings_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""Selector"">" & _
            "<Key>Selector</Key><Position>0</Position><Width>20</Width><ActAsSelector>True</A" & _
            "ctAsSelector></Column0></Columns><GroupCondition ID="""" /></RootTable></GridEXLa" & _
            "youtData>"
        Me.gexUnderlings.DesignTimeLayout = gexUnderlings_DesignTimeLayout
        Me.gexUnderlings.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexUnderlings.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexUnderlings.GroupByBoxVisible = False
        Me.gexUnderlings.Location = New System.Drawing.Point(251, 64)
        Me.gexUnderlings.Name = "gexUnderlings"
        Me.gexUnderlings.Size = New System.Drawing.Size(288, 216)
        Me.gexUnderlings.TabIndex = 27
        '
        'UiTabPage4
        '
        Me.UiTabPage4.Controls.Add(Me.lblAssistantsDesc)
        Me.UiTabPage4.Controls.Add(Me.lblAssistants)
        Me.UiTabPage4.Controls.Add(Me.cmdSaveAssistants)
        Me.UiTabPage4.Controls.Add(Me.gexBosses)
        Me.UiTabPage4.Controls.Add(Me.gexAssistants)
        Me.UiTabPage4.Location = New System.Drawing.Point(1, 22)
        Me.UiTabPage4.Name = "UiTabPage4"
        Me.UiTabPage4.Size = New System.Drawing.Size(558, 321)
        Me.UiTabPage4.TabIndex = 3
        Me.UiTabPage4.Text = "Assistants"
        '
        'lblAssistantsDesc
        '
        Me.lblAssistantsDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblAssistantsDesc.ForeColor = System.Drawing.Color.Sienna
        Me.lblAssistantsDesc.Location = New System.Drawing.Point(16, 288)
        Me.lblAssistantsDesc.Name = "lblAssistantsDesc"
        Me.lblAssistantsDesc.Size = New System.Drawing.Size(328, 24)
        Me.lblAssistantsDesc.TabIndex = 32
        Me.lblAssistantsDesc.Text = "A user will share contacts, properties and transactions with his/her assistant."
        Me.lblAssistantsDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAssistants
        '
        Me.lblAssistants.BackColor = System.Drawing.Color.Transparent
        Me.lblAssistants.ForeColor = System.Drawing.Color.Black
        Me.lblAssistants.Location = New System.Drawing.Point(248, 8)
        Me.lblAssistants.Name = "lblAssistants"
        Me.lblAssistants.Size = New System.Drawing.Size(296, 48)
        Me.lblAssistants.TabIndex = 30
        Me.lblAssistants.Text = "Select a user from the left side and check the users on the right side who will b" & _
            "e that user's assistants"
        Me.lblAssistants.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdSaveAssistants
        '
        Me.cmdSaveAssistants.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSaveAssistants.Location = New System.Drawing.Point(355, 288)
        Me.cmdSaveAssistants.Name = "cmdSaveAssistants"
        Me.cmdSaveAssistants.Size = New System.Drawing.Size(80, 24)
        Me.cmdSaveAssistants.TabIndex = 29
        Me.cmdSaveAssistants.Text = "Save"
        '
        'gexBosses
        '
        Me.gexBosses.Location = New System.Drawing.Point(15, 32)
        Me.gexBosses.Name = "gexBosses"
        Me.gexBosses.Size = New System.Drawing.Size(195, 248)
        Me.gexBosses.TabIndex = 28
        '
        'gexAssistants
        '
        gexAssistants_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""Selector"">" & _
            "<Key>Selector</Key><Position>0</Position><Width>20</Width><ActAsSelector>True</A" & _
            "ctAsSelector></Column0></Columns><GroupCondition ID="""" /></RootTable></GridEXLa" & _
            "youtData>"
        Me.gexAssistants.DesignTimeLayout = gexAssistants_DesignTimeLayout
        Me.gexAssistants.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexAssistants.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexAssistants.GroupByBoxVisible = False
        Me.gexAssistants.Location = New System.Drawing.Point(251, 64)
        Me.gexAssistants.Name = "gexAssistants"
        Me.gexAssistants.Size = New System.Drawing.Size(288, 216)
        Me.gexAssistants.TabIndex = 27
        '
        'UiTabPage5
        '
        Me.UiTabPage5.Controls.Add(Me.lblIsAdminMsg)
        Me.UiTabPage5.Controls.Add(Me.cmdMoveUser)
        Me.UiTabPage5.Controls.Add(Me.cmdAddRemoveTeamMembers)
        Me.UiTabPage5.Controls.Add(Me.cmdDeleteTeam)
        Me.UiTabPage5.Controls.Add(Me.txtTeam)
        Me.UiTabPage5.Controls.Add(Me.cmdNewTeam)
        Me.UiTabPage5.Controls.Add(Me.cmdSaveTeam)
        Me.UiTabPage5.Controls.Add(Me.SrLabel4)
        Me.UiTabPage5.Controls.Add(Me.gexTeams)
        Me.UiTabPage5.Controls.Add(Me.gexTeamMembers)
        Me.UiTabPage5.Location = New System.Drawing.Point(1, 22)
        Me.UiTabPage5.Name = "UiTabPage5"
        Me.UiTabPage5.Size = New System.Drawing.Size(558, 321)
        Me.UiTabPage5.TabIndex = 4
        Me.UiTabPage5.Text = "Teams"
        '
        'lblIsAdminMsg
        '
        Me.lblIsAdminMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblIsAdminMsg.ForeColor = System.Drawing.Color.Red
        Me.lblIsAdminMsg.Location = New System.Drawing.Point(232, 26)
        Me.lblIsAdminMsg.Name = "lblIsAdminMsg"
        Me.lblIsAdminMsg.Size = New System.Drawing.Size(312, 16)
        Me.lblIsAdminMsg.TabIndex = 142
        Me.lblIsAdminMsg.Text = "** Team 'IS Admin' can not be edited or deleted. **"
        Me.lblIsAdminMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblIsAdminMsg.Visible = False
        '
        'cmdMoveUser
        '
        Me.cmdMoveUser.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMoveUser.Location = New System.Drawing.Point(456, 272)
        Me.cmdMoveUser.Name = "cmdMoveUser"
        Me.cmdMoveUser.Size = New System.Drawing.Size(81, 24)
        Me.cmdMoveUser.TabIndex = 141
        Me.cmdMoveUser.Text = "Move User"
        Me.cmdMoveUser.Visible = False
        '
        'cmdAddRemoveTeamMembers
        '
        Me.cmdAddRemoveTeamMembers.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddRemoveTeamMembers.Location = New System.Drawing.Point(264, 272)
        Me.cmdAddRemoveTeamMembers.Name = "cmdAddRemoveTeamMembers"
        Me.cmdAddRemoveTeamMembers.Size = New System.Drawing.Size(184, 24)
        Me.cmdAddRemoveTeamMembers.TabIndex = 140
        Me.cmdAddRemoveTeamMembers.Text = "Add/Remove Team Members"
        '
        'cmdDeleteTeam
        '
        Me.cmdDeleteTeam.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteTeam.Location = New System.Drawing.Point(153, 272)
        Me.cmdDeleteTeam.Name = "cmdDeleteTeam"
        Me.cmdDeleteTeam.Size = New System.Drawing.Size(57, 24)
        Me.cmdDeleteTeam.TabIndex = 139
        Me.cmdDeleteTeam.Text = "Delete"
        '
        'txtTeam
        '
        Me.txtTeam.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTeam.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTeam.Location = New System.Drawing.Point(56, 24)
        Me.txtTeam.MaxLength = 100
        Me.txtTeam.Name = "txtTeam"
        Me.txtTeam.Size = New System.Drawing.Size(152, 21)
        Me.txtTeam.TabIndex = 138
        Me.txtTeam.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdNewTeam
        '
        Me.cmdNewTeam.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNewTeam.Location = New System.Drawing.Point(84, 272)
        Me.cmdNewTeam.Name = "cmdNewTeam"
        Me.cmdNewTeam.Size = New System.Drawing.Size(57, 24)
        Me.cmdNewTeam.TabIndex = 137
        Me.cmdNewTeam.Text = "New"
        '
        'cmdSaveTeam
        '
        Me.cmdSaveTeam.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSaveTeam.Location = New System.Drawing.Point(15, 272)
        Me.cmdSaveTeam.Name = "cmdSaveTeam"
        Me.cmdSaveTeam.Size = New System.Drawing.Size(57, 24)
        Me.cmdSaveTeam.TabIndex = 136
        Me.cmdSaveTeam.Text = "Save"
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(16, 26)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(96, 16)
        Me.SrLabel4.TabIndex = 135
        Me.SrLabel4.Text = "Team:"
        '
        'gexTeams
        '
        Me.gexTeams.Location = New System.Drawing.Point(15, 64)
        Me.gexTeams.Name = "gexTeams"
        Me.gexTeams.Size = New System.Drawing.Size(195, 200)
        Me.gexTeams.TabIndex = 134
        '
        'gexTeamMembers
        '
        Me.gexTeamMembers.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        gexTeamMembers_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><AllowGroup>False</AllowGroup><Columns Collection=""" & _
            "true""><Column0 ID=""Selector""><Caption>Admin?</Caption><Key>Selector</Key><Posit" & _
            "ion>0</Position><Width>20</Width><ActAsSelector>True</ActAsSelector></Column0><C" & _
            "olumn1 ID=""SecurityRight""><Bound>False</Bound><Caption>Name</Caption><Key>Secu" & _
            "rityRight</Key><Position>1</Position><Selectable>False</Selectable></Column1></C" & _
            "olumns><GroupCondition ID="""" /></RootTable></GridEXLayoutData>"
        Me.gexTeamMembers.DesignTimeLayout = gexTeamMembers_DesignTimeLayout
        Me.gexTeamMembers.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexTeamMembers.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.gexTeamMembers.GroupByBoxVisible = False
        Me.gexTeamMembers.Location = New System.Drawing.Point(255, 64)
        Me.gexTeamMembers.Name = "gexTeamMembers"
        Me.gexTeamMembers.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.gexTeamMembers.Size = New System.Drawing.Size(288, 200)
        Me.gexTeamMembers.TabIndex = 133
        '
        'SecurityRightsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(578, 392)
        Me.Controls.Add(Me.gbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SecurityRightsForm"
        Me.Text = "Security And Permissions"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.tabSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSecurity.ResumeLayout(False)
        Me.UiTabPage2.ResumeLayout(False)
        CType(Me.gexUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexSecurityRightsUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UITabPage1.ResumeLayout(False)
        CType(Me.gexSecurityLevels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexSecurityRightsLevels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage3.ResumeLayout(False)
        CType(Me.gexSupervisors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexUnderlings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage4.ResumeLayout(False)
        CType(Me.gexBosses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexAssistants, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage5.ResumeLayout(False)
        CType(Me.gexTeams, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexTeamMembers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
