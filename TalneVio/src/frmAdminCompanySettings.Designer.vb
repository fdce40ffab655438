<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminCompanySettings

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdminCompanySettings))
        Me.grbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdClose = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.chkLogoOnReports = New SRCustomControls.SRCheckBox
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbBackground
        '
        Me.grbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.grbBackground.Controls.Add(Me.cmdClose)
        Me.grbBackground.Controls.Add(Me.cmdSave)
        Me.grbBackground.Controls.Add(Me.chkLogoOnReports)
        Me.grbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grbBackground.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.grbBackground.Location = New System.Drawing.Point(0, 0)
        Me.grbBackground.Name = "grbBackground"
        Me.grbBackground.Size = New System.Drawing.Size(400, 134)
        Me.grbBackground.TabIndex = 9
        Me.grbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdClose
        '
        Me.cmdClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(192, 96)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 25)
        Me.cmdClose.TabIndex = 8
        Me.cmdClose.Text = "Close"
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(112, 96)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 25)
        Me.cmdSave.TabIndex = 7
        Me.cmdSave.Text = "Save"
        '
        'chkLogoOnReports
        '
        Me.chkLogoOnReports.BackColor = System.Drawing.Color.Transparent
        Me.chkLogoOnReports.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLogoOnReports.ForeColor = System.Drawing.Color.Black
        Me.chkLogoOnReports.Location = New System.Drawing.Point(48, 32)
        Me.chkLogoOnReports.Name = "chkLogoOnReports"
        Me.chkLogoOnReports.Size = New System.Drawing.Size(264, 23)
        Me.chkLogoOnReports.TabIndex = 0
        Me.chkLogoOnReports.Text = "Include Company Logo On Reports"
        '
        'frmAdminCompanySettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(400, 134)
        Me.Controls.Add(Me.grbBackground)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdminCompanySettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Company Settings"
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

    Friend WithEvents grbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents chkLogoOnReports As SRCustomControls.SRCheckBox
End Class
