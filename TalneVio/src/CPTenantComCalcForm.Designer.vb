<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPTenantComCalcForm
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
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents TenantComCalcControl1 As CPTenantComCalcControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdExit = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.TenantComCalcControl1 = New CPTenantComCalcControl
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(212, 272)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(72, 25)
        Me.cmdExit.TabIndex = 29
        Me.cmdExit.Text = "Close"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.Enabled = False
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(124, 272)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 24)
        Me.cmdSave.TabIndex = 28
        Me.cmdSave.Text = "Save"
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.TransparentLowerLeft
        Me.gbBackground.Controls.Add(Me.TenantComCalcControl1)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.cmdSave)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(424, 302)
        Me.gbBackground.TabIndex = 256
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'TenantComCalcControl1
        '
        Me.TenantComCalcControl1.BackColor = System.Drawing.SystemColors.Control
        Me.TenantComCalcControl1.DidDataChange = False
        Me.TenantComCalcControl1.Location = New System.Drawing.Point(0, 0)
        Me.TenantComCalcControl1.Name = "TenantComCalcControl1"
        Me.TenantComCalcControl1.Size = New System.Drawing.Size(408, 264)
        Me.TenantComCalcControl1.TabIndex = 30
        '
        'CPTenantComCalcForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(424, 302)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.Name = "CPTenantComCalcForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Commercial Gross Rent Calculator"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
