Partial Class ProcessingScheduleForm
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents gexProcSchedule As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdDeleteProcSchedule As SRCustomControls.SRButton
    Friend WithEvents cmdExport As SRCustomControls.SRButton
    Friend WithEvents cmdActionPlan As SRCustomControls.SRButton
    Friend WithEvents cmbActionPlans As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdDeleteActionPlanGroup As SRCustomControls.SRButton
    Friend WithEvents cmdExportExcel As SRCustomControls.SRButton
    Friend WithEvents cmdPrint As SRCustomControls.SRButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdExportExcel = New SRCustomControls.SRButton
        Me.cmdPrint = New SRCustomControls.SRButton
        Me.cmdDeleteActionPlanGroup = New SRCustomControls.SRButton
        Me.cmdActionPlan = New SRCustomControls.SRButton
        Me.cmbActionPlans = New SRCustomControls.SRUIComboBox
        Me.cmdExport = New SRCustomControls.SRButton
        Me.cmdDeleteProcSchedule = New SRCustomControls.SRButton
        Me.gexProcSchedule = New Janus.Windows.GridEX.GridEX
        Me.cmdExit = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.gexProcSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.PanelInactive
        Me.gbBackground.Controls.Add(Me.GroupBox1)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.cmdSave)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(814, 388)
        Me.gbBackground.TabIndex = 256
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.cmdExportExcel)
        Me.GroupBox1.Controls.Add(Me.cmdPrint)
        Me.GroupBox1.Controls.Add(Me.cmdDeleteActionPlanGroup)
        Me.GroupBox1.Controls.Add(Me.cmdActionPlan)
        Me.GroupBox1.Controls.Add(Me.cmbActionPlans)
        Me.GroupBox1.Controls.Add(Me.cmdExport)
        Me.GroupBox1.Controls.Add(Me.cmdDeleteProcSchedule)
        Me.GroupBox1.Controls.Add(Me.gexProcSchedule)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(808, 348)
        Me.GroupBox1.TabIndex = 319
        Me.GroupBox1.TabStop = False
        '
        'cmdExportExcel
        '
        Me.cmdExportExcel.Enabled = False
        Me.cmdExportExcel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportExcel.Location = New System.Drawing.Point(634, 324)
        Me.cmdExportExcel.Name = "cmdExportExcel"
        Me.cmdExportExcel.Size = New System.Drawing.Size(164, 20)
        Me.cmdExportExcel.TabIndex = 336
        Me.cmdExportExcel.Text = "Export Schedule to Excel"
        '
        'cmdPrint
        '
        Me.cmdPrint.Enabled = False
        Me.cmdPrint.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrint.Location = New System.Drawing.Point(12, 324)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(164, 20)
        Me.cmdPrint.TabIndex = 335
        Me.cmdPrint.Text = "Print Processing Schedule"
        '
        'cmdDeleteActionPlanGroup
        '
        Me.cmdDeleteActionPlanGroup.Enabled = False
        Me.cmdDeleteActionPlanGroup.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteActionPlanGroup.Location = New System.Drawing.Point(184, 300)
        Me.cmdDeleteActionPlanGroup.Name = "cmdDeleteActionPlanGroup"
        Me.cmdDeleteActionPlanGroup.Size = New System.Drawing.Size(164, 20)
        Me.cmdDeleteActionPlanGroup.TabIndex = 334
        Me.cmdDeleteActionPlanGroup.Text = "Delete Action Plan Group"
        '
        'cmdActionPlan
        '
        Me.cmdActionPlan.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActionPlan.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdActionPlan.Location = New System.Drawing.Point(12, 16)
        Me.cmdActionPlan.Name = "cmdActionPlan"
        Me.cmdActionPlan.Size = New System.Drawing.Size(120, 24)
        Me.cmdActionPlan.TabIndex = 333
        Me.cmdActionPlan.Text = "Select Action Plan"
        '
        'cmbActionPlans
        '
        Me.cmbActionPlans.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbActionPlans.Location = New System.Drawing.Point(140, 16)
        Me.cmbActionPlans.Name = "cmbActionPlans"
        Me.cmbActionPlans.Size = New System.Drawing.Size(168, 21)
        Me.cmbActionPlans.TabIndex = 332
        '
        'cmdExport
        '
        Me.cmdExport.Enabled = False
        Me.cmdExport.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExport.Location = New System.Drawing.Point(634, 300)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(164, 20)
        Me.cmdExport.TabIndex = 326
        Me.cmdExport.Text = "Export Selected"
        '
        'cmdDeleteProcSchedule
        '
        Me.cmdDeleteProcSchedule.Enabled = False
        Me.cmdDeleteProcSchedule.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteProcSchedule.Location = New System.Drawing.Point(12, 300)
        Me.cmdDeleteProcSchedule.Name = "cmdDeleteProcSchedule"
        Me.cmdDeleteProcSchedule.Size = New System.Drawing.Size(164, 20)
        Me.cmdDeleteProcSchedule.TabIndex = 325
        Me.cmdDeleteProcSchedule.Text = "Delete Schedule Entry"
        '
        'gexProcSchedule
        '
        Me.gexProcSchedule.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexProcSchedule.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexProcSchedule.Location = New System.Drawing.Point(10, 44)
        Me.gexProcSchedule.Name = "gexProcSchedule"
        Me.gexProcSchedule.Size = New System.Drawing.Size(788, 252)
        Me.gexProcSchedule.TabIndex = 320
        Me.gexProcSchedule.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(415, 356)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(72, 25)
        Me.cmdExit.TabIndex = 20
        Me.cmdExit.Text = "Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(327, 356)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 24)
        Me.cmdSave.TabIndex = 19
        Me.cmdSave.Text = "Save"
        '
        'ProcessingScheduleForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(814, 388)
        Me.Controls.Add(Me.gbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProcessingScheduleForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Processing Schedule"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.gexProcSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
