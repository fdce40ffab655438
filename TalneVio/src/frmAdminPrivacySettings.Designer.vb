<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminPrivacySettings
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents chkPrivateContacts As SRCustomControls.SRCheckBox
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents chkPrivateProperties As SRCustomControls.SRCheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdminPrivacySettings))
        Me.grbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.chkPrivateProperties = New SRCustomControls.SRCheckBox
        Me.cmdClose = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.chkPrivateContacts = New SRCustomControls.SRCheckBox
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbBackground
        '
        Me.grbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.ControlLight
        Me.grbBackground.Controls.Add(Me.chkPrivateProperties)
        Me.grbBackground.Controls.Add(Me.cmdClose)
        Me.grbBackground.Controls.Add(Me.cmdSave)
        Me.grbBackground.Controls.Add(Me.chkPrivateContacts)
        Me.grbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grbBackground.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.grbBackground.Location = New System.Drawing.Point(0, 0)
        Me.grbBackground.Name = "grbBackground"
        Me.grbBackground.Size = New System.Drawing.Size(336, 190)
        Me.grbBackground.TabIndex = 9
        Me.grbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'chkPrivateProperties
        '
        Me.chkPrivateProperties.BackColor = System.Drawing.Color.Transparent
        Me.chkPrivateProperties.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPrivateProperties.ForeColor = System.Drawing.Color.Black
        Me.chkPrivateProperties.Location = New System.Drawing.Point(48, 88)
        Me.chkPrivateProperties.Name = "chkPrivateProperties"
        Me.chkPrivateProperties.Size = New System.Drawing.Size(264, 23)
        Me.chkPrivateProperties.TabIndex = 9
        Me.chkPrivateProperties.Text = "Set Property Default as Private"
        '
        'cmdClose
        '
        Me.cmdClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(160, 152)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 25)
        Me.cmdClose.TabIndex = 8
        Me.cmdClose.Text = "Close"
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(80, 152)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 25)
        Me.cmdSave.TabIndex = 7
        Me.cmdSave.Text = "Save"
        '
        'chkPrivateContacts
        '
        Me.chkPrivateContacts.BackColor = System.Drawing.Color.Transparent
        Me.chkPrivateContacts.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPrivateContacts.ForeColor = System.Drawing.Color.Black
        Me.chkPrivateContacts.Location = New System.Drawing.Point(48, 48)
        Me.chkPrivateContacts.Name = "chkPrivateContacts"
        Me.chkPrivateContacts.Size = New System.Drawing.Size(264, 23)
        Me.chkPrivateContacts.TabIndex = 0
        Me.chkPrivateContacts.Text = "Set Contact Default as Private"
        '
        'frmAdminPrivacySettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(336, 190)
        Me.Controls.Add(Me.grbBackground)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdminPrivacySettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Privacy Settings"
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
