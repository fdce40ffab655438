Partial Class SRImportRollbackForm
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

	Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
	Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
	Friend WithEvents lblExportStatus As System.Windows.Forms.Label
	Friend WithEvents progressBar As Janus.Windows.EditControls.UIProgressBar
	Friend WithEvents tabWizard As Janus.Windows.UI.Tab.UITab
	Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
	Friend WithEvents UiTabPage5 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents cmdFinish As SRCustomControls.SRButton
	Public WithEvents lblSuccess As SRCustomControls.SRLabel
	Friend WithEvents lblExportTitle As System.Windows.Forms.Label
	Friend WithEvents lblExportStatusTitle As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gexImports As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdUndoImport As SRCustomControls.SRButton
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents lblCount As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
		Me.cmdExit = New SRCustomControls.SRButton
		Me.tabWizard = New Janus.Windows.UI.Tab.UITab
		Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage
		Me.Label2 = New System.Windows.Forms.Label
		Me.cmdUndoImport = New SRCustomControls.SRButton
		Me.gexImports = New Janus.Windows.GridEX.GridEX
		Me.Label1 = New System.Windows.Forms.Label
		Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
		Me.lblExportTitle = New System.Windows.Forms.Label
		Me.lblExportStatusTitle = New System.Windows.Forms.Label
		Me.lblExportStatus = New System.Windows.Forms.Label
		Me.progressBar = New Janus.Windows.EditControls.UIProgressBar
		Me.UiTabPage5 = New Janus.Windows.UI.Tab.UITabPage
		Me.cmdFinish = New SRCustomControls.SRButton
		Me.lblSuccess = New SRCustomControls.SRLabel
		Me.lblCount = New System.Windows.Forms.Label
		CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbBackground.SuspendLayout()
		CType(Me.tabWizard, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabWizard.SuspendLayout()
		Me.UiTabPage3.SuspendLayout()
		CType(Me.gexImports, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.UiTabPage1.SuspendLayout()
		Me.UiTabPage5.SuspendLayout()
		Me.SuspendLayout()
		'
		'gbBackground
		'
		Me.gbBackground.BackColor = System.Drawing.Color.White
		Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Control
		Me.gbBackground.Controls.Add(Me.cmdExit)
		Me.gbBackground.Controls.Add(Me.tabWizard)
		Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
		Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
		Me.gbBackground.Location = New System.Drawing.Point(0, 0)
		Me.gbBackground.Name = "gbBackground"
		Me.gbBackground.Size = New System.Drawing.Size(556, 306)
		Me.gbBackground.TabIndex = 256
		Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdExit.Location = New System.Drawing.Point(246, 263)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.Size = New System.Drawing.Size(64, 24)
		Me.cmdExit.TabIndex = 274
		Me.cmdExit.Text = "Close"
		'
		'tabWizard
		'
		Me.tabWizard.Controls.Add(Me.UiTabPage3)
		Me.tabWizard.Controls.Add(Me.UiTabPage1)
		Me.tabWizard.Controls.Add(Me.UiTabPage5)
		Me.tabWizard.Location = New System.Drawing.Point(4, 4)
		Me.tabWizard.Name = "tabWizard"
		Me.tabWizard.Size = New System.Drawing.Size(548, 300)
		Me.tabWizard.TabIndex = 273
		Me.tabWizard.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage3, Me.UiTabPage1, Me.UiTabPage5})
		Me.tabWizard.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
		'
		'UiTabPage3
		'
		Me.UiTabPage3.Controls.Add(Me.lblCount)
		Me.UiTabPage3.Controls.Add(Me.Label2)
		Me.UiTabPage3.Controls.Add(Me.cmdUndoImport)
		Me.UiTabPage3.Controls.Add(Me.gexImports)
		Me.UiTabPage3.Controls.Add(Me.Label1)
		Me.UiTabPage3.Location = New System.Drawing.Point(1, 8)
		Me.UiTabPage3.Name = "UiTabPage3"
		Me.UiTabPage3.Size = New System.Drawing.Size(546, 291)
		Me.UiTabPage3.TabIndex = 3
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!)
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(256, 192)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(159, 24)
		Me.Label2.TabIndex = 383
		Me.Label2.Text = "Click here to undo the import ->"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cmdUndoImport
		'
		Me.cmdUndoImport.BackColor = System.Drawing.Color.White
		Me.cmdUndoImport.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdUndoImport.Location = New System.Drawing.Point(416, 192)
		Me.cmdUndoImport.Name = "cmdUndoImport"
		Me.cmdUndoImport.Size = New System.Drawing.Size(80, 24)
		Me.cmdUndoImport.TabIndex = 382
		Me.cmdUndoImport.Text = "Undo Import"
		'
		'gexImports
		'
		Me.gexImports.Location = New System.Drawing.Point(40, 64)
		Me.gexImports.Name = "gexImports"
		Me.gexImports.Size = New System.Drawing.Size(464, 120)
		Me.gexImports.TabIndex = 381
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.ForeColor = System.Drawing.Color.Red
		Me.Label1.Location = New System.Drawing.Point(104, 32)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(360, 16)
		Me.Label1.TabIndex = 380
		Me.Label1.Text = "Below is a list of imports from other copies of TalneVio:"
		'
		'UiTabPage1
		'
		Me.UiTabPage1.Controls.Add(Me.lblExportTitle)
		Me.UiTabPage1.Controls.Add(Me.lblExportStatusTitle)
		Me.UiTabPage1.Controls.Add(Me.lblExportStatus)
		Me.UiTabPage1.Controls.Add(Me.progressBar)
		Me.UiTabPage1.Location = New System.Drawing.Point(1, 8)
		Me.UiTabPage1.Name = "UiTabPage1"
		Me.UiTabPage1.Size = New System.Drawing.Size(546, 291)
		Me.UiTabPage1.TabIndex = 2
		'
		'lblExportTitle
		'
		Me.lblExportTitle.BackColor = System.Drawing.Color.Transparent
		Me.lblExportTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblExportTitle.ForeColor = System.Drawing.Color.Black
		Me.lblExportTitle.Location = New System.Drawing.Point(7, 43)
		Me.lblExportTitle.Name = "lblExportTitle"
		Me.lblExportTitle.Size = New System.Drawing.Size(526, 24)
		Me.lblExportTitle.TabIndex = 274
		Me.lblExportTitle.Text = "Undoing Import from TalneVio..."
		Me.lblExportTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblExportStatusTitle
		'
		Me.lblExportStatusTitle.BackColor = System.Drawing.Color.Transparent
		Me.lblExportStatusTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblExportStatusTitle.ForeColor = System.Drawing.Color.Black
		Me.lblExportStatusTitle.Location = New System.Drawing.Point(17, 71)
		Me.lblExportStatusTitle.Name = "lblExportStatusTitle"
		Me.lblExportStatusTitle.Size = New System.Drawing.Size(500, 24)
		Me.lblExportStatusTitle.TabIndex = 273
		Me.lblExportStatusTitle.Text = "In Progress..."
		Me.lblExportStatusTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblExportStatus
		'
		Me.lblExportStatus.BackColor = System.Drawing.Color.Transparent
		Me.lblExportStatus.Font = New System.Drawing.Font("Arial", 8.0!)
		Me.lblExportStatus.ForeColor = System.Drawing.Color.Black
		Me.lblExportStatus.Location = New System.Drawing.Point(35, 151)
		Me.lblExportStatus.Name = "lblExportStatus"
		Me.lblExportStatus.Size = New System.Drawing.Size(464, 24)
		Me.lblExportStatus.TabIndex = 271
		Me.lblExportStatus.Text = "Please Wait..."
		Me.lblExportStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'progressBar
		'
		Me.progressBar.Location = New System.Drawing.Point(35, 127)
		Me.progressBar.Maximum = 50
		Me.progressBar.Name = "progressBar"
		Me.progressBar.Size = New System.Drawing.Size(464, 24)
		Me.progressBar.TabIndex = 272
		Me.progressBar.Text = "UiProgressBar1"
		'
		'UiTabPage5
		'
		Me.UiTabPage5.Controls.Add(Me.cmdFinish)
		Me.UiTabPage5.Controls.Add(Me.lblSuccess)
		Me.UiTabPage5.Location = New System.Drawing.Point(1, 8)
		Me.UiTabPage5.Name = "UiTabPage5"
		Me.UiTabPage5.Size = New System.Drawing.Size(546, 291)
		Me.UiTabPage5.TabIndex = 5
		'
		'cmdFinish
		'
		Me.cmdFinish.BackColor = System.Drawing.Color.White
		Me.cmdFinish.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdFinish.Location = New System.Drawing.Point(244, 180)
		Me.cmdFinish.Name = "cmdFinish"
		Me.cmdFinish.Size = New System.Drawing.Size(64, 24)
		Me.cmdFinish.TabIndex = 271
		Me.cmdFinish.Text = "Finish"
		'
		'lblSuccess
		'
		Me.lblSuccess.BackColor = System.Drawing.Color.Transparent
		Me.lblSuccess.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSuccess.ForeColor = System.Drawing.Color.Black
		Me.lblSuccess.Location = New System.Drawing.Point(157, 49)
		Me.lblSuccess.Name = "lblSuccess"
		Me.lblSuccess.Size = New System.Drawing.Size(232, 192)
		Me.lblSuccess.TabIndex = 266
		Me.lblSuccess.Text = "Import was undone successfully!"
		Me.lblSuccess.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblCount
		'
		Me.lblCount.BackColor = System.Drawing.Color.Transparent
		Me.lblCount.Font = New System.Drawing.Font("Arial", 8.0!)
		Me.lblCount.ForeColor = System.Drawing.Color.Black
		Me.lblCount.Location = New System.Drawing.Point(40, 192)
		Me.lblCount.Name = "lblCount"
		Me.lblCount.Size = New System.Drawing.Size(159, 24)
		Me.lblCount.TabIndex = 384
		Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'SRImportRollbackForm
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(556, 306)
		Me.Controls.Add(Me.gbBackground)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "SRImportRollbackForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "TalneVio Data Imports"
		CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbBackground.ResumeLayout(False)
		CType(Me.tabWizard, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabWizard.ResumeLayout(False)
		Me.UiTabPage3.ResumeLayout(False)
		CType(Me.gexImports, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UiTabPage1.ResumeLayout(False)
		Me.UiTabPage5.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
