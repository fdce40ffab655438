Partial Class CPBuyerInvestorResCalcForm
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
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ResidentialCalcControl1 As TalneVio.CPBuyerInvestorResCalcControl
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdExit = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.ResidentialCalcControl1 = New TalneVio.CPBuyerInvestorResCalcControl
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(340, 208)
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
        Me.cmdSave.Location = New System.Drawing.Point(252, 208)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 24)
        Me.cmdSave.TabIndex = 28
        Me.cmdSave.Text = "Save"
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.ResidentialCalcControl1)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.cmdSave)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(656, 238)
        Me.gbBackground.TabIndex = 256
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'ResidentialCalcControl1
        '
        Me.ResidentialCalcControl1.BackColor = System.Drawing.SystemColors.Control
        Me.ResidentialCalcControl1.DidDataChange = False
        Me.ResidentialCalcControl1.Location = New System.Drawing.Point(0, 0)
        Me.ResidentialCalcControl1.Name = "ResidentialCalcControl1"
        Me.ResidentialCalcControl1.Size = New System.Drawing.Size(656, 192)
        Me.ResidentialCalcControl1.TabIndex = 30
        '
        'CPBuyerInvestorResCalcForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(656, 238)
        Me.Controls.Add(Me.gbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "CPBuyerInvestorResCalcForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Residential Calculator"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

Partial Class CPBuyerInvestorComCalcForm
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
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents CommercialCalcControl1 As TalneVio.CPBuyerInvestorComCalcControl
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdExit = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.CommercialCalcControl1 = New TalneVio.CPBuyerInvestorComCalcControl
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(172, 160)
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
        Me.cmdSave.Location = New System.Drawing.Point(84, 160)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 24)
        Me.cmdSave.TabIndex = 28
        Me.cmdSave.Text = "Save"
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.CommercialCalcControl1)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.cmdSave)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(328, 190)
        Me.gbBackground.TabIndex = 256
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'CommercialCalcControl1
        '
        Me.CommercialCalcControl1.BackColor = System.Drawing.SystemColors.Control
        Me.CommercialCalcControl1.DidDataChange = False
        Me.CommercialCalcControl1.Location = New System.Drawing.Point(0, 0)
        Me.CommercialCalcControl1.Name = "CommercialCalcControl1"
        Me.CommercialCalcControl1.Size = New System.Drawing.Size(328, 152)
        Me.CommercialCalcControl1.TabIndex = 30
        '
        'CPBuyerInvestorComCalcForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(328, 190)
        Me.Controls.Add(Me.gbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "CPBuyerInvestorComCalcForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Commercial Calculator"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
