Partial Class CPLenderMoreInfoForm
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

	Friend WithEvents cmdExit As SRCustomControls.SRButton
	Friend WithEvents cmdSave As SRCustomControls.SRButton
	Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
	Friend WithEvents LenderMoreInfoControl1 As TalneVio.CPLenderMoreInfoControl

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.cmdExit = New SRCustomControls.SRButton()
		Me.cmdSave = New SRCustomControls.SRButton()
		Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox()
		Me.LenderMoreInfoControl1 = New TalneVio.CPLenderMoreInfoControl()
		CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbBackground.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
		Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdExit.Location = New System.Drawing.Point(276, 352)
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
		Me.cmdSave.Location = New System.Drawing.Point(188, 352)
		Me.cmdSave.Name = "cmdSave"
		Me.cmdSave.Size = New System.Drawing.Size(80, 24)
		Me.cmdSave.TabIndex = 28
		Me.cmdSave.Text = "Save"
		'
		'gbBackground
		'
		Me.gbBackground.BackColor = System.Drawing.Color.White
		Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
		Me.gbBackground.Controls.Add(Me.LenderMoreInfoControl1)
		Me.gbBackground.Controls.Add(Me.cmdExit)
		Me.gbBackground.Controls.Add(Me.cmdSave)
		Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
		Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
		Me.gbBackground.Location = New System.Drawing.Point(0, 0)
		Me.gbBackground.Name = "gbBackground"
		Me.gbBackground.Size = New System.Drawing.Size(536, 382)
		Me.gbBackground.TabIndex = 256
		Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
		'
		'LenderMoreInfoControl1
		'
		Me.LenderMoreInfoControl1.BackColor = System.Drawing.SystemColors.Control
		Me.LenderMoreInfoControl1.DidDataChange = False
		Me.LenderMoreInfoControl1.Location = New System.Drawing.Point(0, 0)
		Me.LenderMoreInfoControl1.Name = "LenderMoreInfoControl1"
		Me.LenderMoreInfoControl1.Size = New System.Drawing.Size(536, 344)
		Me.LenderMoreInfoControl1.TabIndex = 30
		'
		'CPLenderMoreInfoForm
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(536, 382)
		Me.Controls.Add(Me.gbBackground)
		Me.MaximizeBox = False
		Me.Name = "CPLenderMoreInfoForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Lender - More Information"
		CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbBackground.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
