Partial Class frmAdminPropertySettings
    Inherits SRCustomControls.SRForm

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
    Friend WithEvents grbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents optNoUnits As SRCustomControls.SRRadioButton
    Friend WithEvents optYesUnits As SRCustomControls.SRRadioButton
    Friend WithEvents gbViewUnits As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gbAddContacts As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents optNoAddTenant As SRCustomControls.SRRadioButton
    Friend WithEvents optYesAddTenant As SRCustomControls.SRRadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdminPropertySettings))
        Me.grbBackground = New Janus.Windows.EditControls.UIGroupBox()
        Me.cmdClose = New SRCustomControls.SRButton()
        Me.cmdSave = New SRCustomControls.SRButton()
        Me.gbViewUnits = New Janus.Windows.EditControls.UIGroupBox()
        Me.optNoUnits = New SRCustomControls.SRRadioButton()
        Me.SrLabel1 = New SRCustomControls.SRLabel()
        Me.optYesUnits = New SRCustomControls.SRRadioButton()
        Me.gbAddContacts = New Janus.Windows.EditControls.UIGroupBox()
        Me.optNoAddTenant = New SRCustomControls.SRRadioButton()
        Me.SrLabel2 = New SRCustomControls.SRLabel()
        Me.optYesAddTenant = New SRCustomControls.SRRadioButton()
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbBackground.SuspendLayout()
        CType(Me.gbViewUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbViewUnits.SuspendLayout()
        CType(Me.gbAddContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbAddContacts.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbBackground
        '
        Me.grbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.grbBackground.Controls.Add(Me.cmdClose)
        Me.grbBackground.Controls.Add(Me.cmdSave)
        Me.grbBackground.Controls.Add(Me.gbViewUnits)
        Me.grbBackground.Controls.Add(Me.gbAddContacts)
        Me.grbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grbBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.grbBackground.Location = New System.Drawing.Point(0, 0)
        Me.grbBackground.Name = "grbBackground"
        Me.grbBackground.Size = New System.Drawing.Size(336, 270)
        Me.grbBackground.TabIndex = 9
        Me.grbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdClose
        '
        Me.cmdClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(176, 240)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 25)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Close"
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(88, 240)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 25)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "Save"
        '
        'gbViewUnits
        '
        Me.gbViewUnits.BackColor = System.Drawing.Color.Transparent
        Me.gbViewUnits.Controls.Add(Me.optNoUnits)
        Me.gbViewUnits.Controls.Add(Me.SrLabel1)
        Me.gbViewUnits.Controls.Add(Me.optYesUnits)
        Me.gbViewUnits.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbViewUnits.Location = New System.Drawing.Point(8, 8)
        Me.gbViewUnits.Name = "gbViewUnits"
        Me.gbViewUnits.Size = New System.Drawing.Size(320, 96)
        Me.gbViewUnits.TabIndex = 2
        '
        'optNoUnits
        '
        Me.optNoUnits.BackColor = System.Drawing.Color.Transparent
        Me.optNoUnits.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNoUnits.Location = New System.Drawing.Point(24, 64)
        Me.optNoUnits.Name = "optNoUnits"
        Me.optNoUnits.Size = New System.Drawing.Size(64, 24)
        Me.optNoUnits.TabIndex = 2
        Me.optNoUnits.TabStop = False
        Me.optNoUnits.Text = "No"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(8, 16)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(376, 23)
        Me.SrLabel1.TabIndex = 12
        Me.SrLabel1.Text = "View Property Units on the Main Property List"
        '
        'optYesUnits
        '
        Me.optYesUnits.BackColor = System.Drawing.Color.Transparent
        Me.optYesUnits.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optYesUnits.Location = New System.Drawing.Point(24, 40)
        Me.optYesUnits.Name = "optYesUnits"
        Me.optYesUnits.Size = New System.Drawing.Size(64, 16)
        Me.optYesUnits.TabIndex = 1
        Me.optYesUnits.TabStop = False
        Me.optYesUnits.Text = "Yes"
        '
        'gbAddContacts
        '
        Me.gbAddContacts.BackColor = System.Drawing.Color.Transparent
        Me.gbAddContacts.Controls.Add(Me.optNoAddTenant)
        Me.gbAddContacts.Controls.Add(Me.SrLabel2)
        Me.gbAddContacts.Controls.Add(Me.optYesAddTenant)
        Me.gbAddContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbAddContacts.Location = New System.Drawing.Point(8, 128)
        Me.gbAddContacts.Name = "gbAddContacts"
        Me.gbAddContacts.Size = New System.Drawing.Size(320, 96)
        Me.gbAddContacts.TabIndex = 3
        '
        'optNoAddTenant
        '
        Me.optNoAddTenant.BackColor = System.Drawing.Color.Transparent
        Me.optNoAddTenant.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNoAddTenant.Location = New System.Drawing.Point(24, 64)
        Me.optNoAddTenant.Name = "optNoAddTenant"
        Me.optNoAddTenant.Size = New System.Drawing.Size(64, 24)
        Me.optNoAddTenant.TabIndex = 2
        Me.optNoAddTenant.TabStop = False
        Me.optNoAddTenant.Text = "No"
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(8, 16)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(376, 23)
        Me.SrLabel2.TabIndex = 12
        Me.SrLabel2.Text = "Add Rent Roll Tenants to Contacts List"
        '
        'optYesAddTenant
        '
        Me.optYesAddTenant.BackColor = System.Drawing.Color.Transparent
        Me.optYesAddTenant.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optYesAddTenant.Location = New System.Drawing.Point(24, 40)
        Me.optYesAddTenant.Name = "optYesAddTenant"
        Me.optYesAddTenant.Size = New System.Drawing.Size(64, 16)
        Me.optYesAddTenant.TabIndex = 1
        Me.optYesAddTenant.TabStop = False
        Me.optYesAddTenant.Text = "Yes"
        '
        'frmAdminPropertySettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(336, 270)
        Me.Controls.Add(Me.grbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdminPropertySettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Property Settings"
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbBackground.ResumeLayout(False)
        CType(Me.gbViewUnits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbViewUnits.ResumeLayout(False)
        CType(Me.gbAddContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbAddContacts.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
