<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminTeamSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents gbTeamSettings As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents chkEnableTeams As SRCustomControls.SRCheckBox
    Friend WithEvents chkFilterByTeams As SRCustomControls.SRCheckBox
    Friend WithEvents chkAllowManyTeams As SRCustomControls.SRCheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdminTeamSettings))
        Me.grbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdClose = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.gbTeamSettings = New Janus.Windows.EditControls.UIGroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkAllowManyTeams = New SRCustomControls.SRCheckBox
        Me.chkFilterByTeams = New SRCustomControls.SRCheckBox
        Me.chkEnableTeams = New SRCustomControls.SRCheckBox
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbBackground.SuspendLayout()
        CType(Me.gbTeamSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTeamSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbBackground
        '
        Me.grbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.grbBackground.Controls.Add(Me.cmdClose)
        Me.grbBackground.Controls.Add(Me.cmdSave)
        Me.grbBackground.Controls.Add(Me.gbTeamSettings)
        Me.grbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grbBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.grbBackground.Location = New System.Drawing.Point(0, 0)
        Me.grbBackground.Name = "grbBackground"
        Me.grbBackground.Size = New System.Drawing.Size(384, 150)
        Me.grbBackground.TabIndex = 19
        Me.grbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdClose
        '
        Me.cmdClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(192, 112)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 25)
        Me.cmdClose.TabIndex = 20
        Me.cmdClose.Text = "Close"
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(112, 112)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 25)
        Me.cmdSave.TabIndex = 19
        Me.cmdSave.Text = "Save"
        '
        'gbTeamSettings
        '
        Me.gbTeamSettings.BackColor = System.Drawing.Color.Transparent
        Me.gbTeamSettings.Controls.Add(Me.Label1)
        Me.gbTeamSettings.Controls.Add(Me.chkAllowManyTeams)
        Me.gbTeamSettings.Controls.Add(Me.chkFilterByTeams)
        Me.gbTeamSettings.Controls.Add(Me.chkEnableTeams)
        Me.gbTeamSettings.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbTeamSettings.Location = New System.Drawing.Point(15, 8)
        Me.gbTeamSettings.Name = "gbTeamSettings"
        Me.gbTeamSettings.Size = New System.Drawing.Size(355, 88)
        Me.gbTeamSettings.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(40, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 40)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Note:  enabling teams will force strict filtering of all lists by teams.  You mus" & _
            "t set up teams and their members for users to see the appropriate data."
        '
        'chkAllowManyTeams
        '
        Me.chkAllowManyTeams.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowManyTeams.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllowManyTeams.ForeColor = System.Drawing.Color.Black
        Me.chkAllowManyTeams.Location = New System.Drawing.Point(16, 88)
        Me.chkAllowManyTeams.Name = "chkAllowManyTeams"
        Me.chkAllowManyTeams.Size = New System.Drawing.Size(328, 24)
        Me.chkAllowManyTeams.TabIndex = 4
        Me.chkAllowManyTeams.Text = "Allow a user to belong to multiple teams"
        Me.chkAllowManyTeams.Visible = False
        '
        'chkFilterByTeams
        '
        Me.chkFilterByTeams.BackColor = System.Drawing.Color.Transparent
        Me.chkFilterByTeams.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFilterByTeams.ForeColor = System.Drawing.Color.Black
        Me.chkFilterByTeams.Location = New System.Drawing.Point(16, 52)
        Me.chkFilterByTeams.Name = "chkFilterByTeams"
        Me.chkFilterByTeams.Size = New System.Drawing.Size(328, 24)
        Me.chkFilterByTeams.TabIndex = 3
        Me.chkFilterByTeams.Text = "Filter lists of contacts, properties, and transactions by teams"
        Me.chkFilterByTeams.Visible = False
        '
        'chkEnableTeams
        '
        Me.chkEnableTeams.BackColor = System.Drawing.Color.Transparent
        Me.chkEnableTeams.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableTeams.ForeColor = System.Drawing.Color.Black
        Me.chkEnableTeams.Location = New System.Drawing.Point(16, 16)
        Me.chkEnableTeams.Name = "chkEnableTeams"
        Me.chkEnableTeams.Size = New System.Drawing.Size(328, 24)
        Me.chkEnableTeams.TabIndex = 2
        Me.chkEnableTeams.Text = "Enable teams"
        '
        'frmAdminTeamSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(384, 150)
        Me.Controls.Add(Me.grbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdminTeamSettings"
        Me.Text = "Team Settings"
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbBackground.ResumeLayout(False)
        CType(Me.gbTeamSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTeamSettings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
