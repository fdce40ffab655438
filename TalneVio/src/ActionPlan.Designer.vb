<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActionPlan
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtActionPlan As SRCustomControls.SRTextBox
    Friend WithEvents cmdAddActionPlan As SRCustomControls.SRButton
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDeleteActionPlan As SRCustomControls.SRButton
    Friend WithEvents gexActionPlans As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents lstActionPlans As System.Windows.Forms.ListBox
    Friend WithEvents cmdDelete As SRCustomControls.SRButton
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtActionPlan = New SRCustomControls.SRTextBox()
        Me.cmdAddActionPlan = New SRCustomControls.SRButton()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lstActionPlans = New System.Windows.Forms.ListBox()
        Me.SrLabel1 = New SRCustomControls.SRLabel()
        Me.cmdDeleteActionPlan = New SRCustomControls.SRButton()
        Me.gexActionPlans = New Janus.Windows.GridEX.GridEX()
        Me.cmdSave = New SRCustomControls.SRButton()
        Me.cmdDelete = New SRCustomControls.SRButton()
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.gexActionPlans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtActionPlan
        '
        Me.txtActionPlan.AutoScroll = False
        Me.txtActionPlan.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtActionPlan.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtActionPlan.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtActionPlan.Location = New System.Drawing.Point(8, 56)
        Me.txtActionPlan.Name = "txtActionPlan"
        Me.txtActionPlan.Size = New System.Drawing.Size(144, 20)
        Me.txtActionPlan.TabIndex = 1
        Me.txtActionPlan.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdAddActionPlan
        '
        Me.cmdAddActionPlan.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddActionPlan.Location = New System.Drawing.Point(6, 272)
        Me.cmdAddActionPlan.Name = "cmdAddActionPlan"
        Me.cmdAddActionPlan.Size = New System.Drawing.Size(48, 25)
        Me.cmdAddActionPlan.TabIndex = 2
        Me.cmdAddActionPlan.Text = "New"
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.ControlContainer
        Me.gbBackground.Controls.Add(Me.GroupBox1)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(792, 366)
        Me.gbBackground.TabIndex = 257
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lstActionPlans)
        Me.GroupBox1.Controls.Add(Me.SrLabel1)
        Me.GroupBox1.Controls.Add(Me.cmdDeleteActionPlan)
        Me.GroupBox1.Controls.Add(Me.gexActionPlans)
        Me.GroupBox1.Controls.Add(Me.cmdAddActionPlan)
        Me.GroupBox1.Controls.Add(Me.cmdSave)
        Me.GroupBox1.Controls.Add(Me.cmdDelete)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(784, 348)
        Me.GroupBox1.TabIndex = 319
        Me.GroupBox1.TabStop = False
        '
        'lstActionPlans
        '
        Me.lstActionPlans.Location = New System.Drawing.Point(10, 88)
        Me.lstActionPlans.Name = "lstActionPlans"
        Me.lstActionPlans.Size = New System.Drawing.Size(144, 173)
        Me.lstActionPlans.TabIndex = 327
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(12, 24)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(144, 16)
        Me.SrLabel1.TabIndex = 326
        Me.SrLabel1.Text = "Action Plan"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdDeleteActionPlan
        '
        Me.cmdDeleteActionPlan.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteActionPlan.Location = New System.Drawing.Point(608, 304)
        Me.cmdDeleteActionPlan.Name = "cmdDeleteActionPlan"
        Me.cmdDeleteActionPlan.Size = New System.Drawing.Size(152, 20)
        Me.cmdDeleteActionPlan.TabIndex = 325
        Me.cmdDeleteActionPlan.Text = "Delete Action Plan Entry"
        '
        'gexActionPlans
        '
        Me.gexActionPlans.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexActionPlans.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexActionPlans.Location = New System.Drawing.Point(166, 24)
        Me.gexActionPlans.Name = "gexActionPlans"
        Me.gexActionPlans.Size = New System.Drawing.Size(612, 272)
        Me.gexActionPlans.TabIndex = 320
        Me.gexActionPlans.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(56, 272)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(48, 24)
        Me.cmdSave.TabIndex = 19
        Me.cmdSave.Text = "Save"
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDelete.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDelete.Location = New System.Drawing.Point(108, 272)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(48, 25)
        Me.cmdDelete.TabIndex = 20
        Me.cmdDelete.Text = "Delete"
        '
        'ActionPlan
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(792, 366)
        Me.Controls.Add(Me.txtActionPlan)
        Me.Controls.Add(Me.gbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ActionPlan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Action Plan Maintenance"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.gexActionPlans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
