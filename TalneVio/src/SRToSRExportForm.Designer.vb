<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SRToSRExportForm
    Inherits SRCustomControls.SRForm

#Region "Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
		Me.cmdNext = New SRCustomControls.SRButton
		Me.cmdPrevious = New SRCustomControls.SRButton
		Me.cmdExit = New SRCustomControls.SRButton
		Me.tabWizard = New Janus.Windows.UI.Tab.UITab
		Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage
		Me.SrLabel9 = New SRCustomControls.SRLabel
		Me.SrLabel8 = New SRCustomControls.SRLabel
		Me.SrLabel7 = New SRCustomControls.SRLabel
		Me.SrLabel6 = New SRCustomControls.SRLabel
		Me.SrLabel3 = New SRCustomControls.SRLabel
		Me.Label1 = New System.Windows.Forms.Label
		Me.SrLabel4 = New SRCustomControls.SRLabel
		Me.UiTabPage4 = New Janus.Windows.UI.Tab.UITabPage
		Me.cmdBrowse = New SRCustomControls.SRButton
		Me.txtFileName = New SRCustomControls.SRTextBox
		Me.SrLabel5 = New SRCustomControls.SRLabel
		Me.lblExportedCount = New SRCustomControls.SRLabel
		Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
		Me.SrLabel1 = New SRCustomControls.SRLabel
		Me.txtPassword = New SRCustomControls.SRTextBox
		Me.Label2 = New SRCustomControls.SRLabel
		Me.Label3 = New SRCustomControls.SRLabel
		Me.txtUserID = New SRCustomControls.SRTextBox
		Me.UiTabPage6 = New Janus.Windows.UI.Tab.UITabPage
		Me.SrLabel2 = New SRCustomControls.SRLabel
		Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
		Me.lblExportTitle = New System.Windows.Forms.Label
		Me.lblExportStatusTitle = New System.Windows.Forms.Label
		Me.lblExportStatus = New System.Windows.Forms.Label
		Me.progressBar = New Janus.Windows.EditControls.UIProgressBar
		Me.UiTabPage5 = New Janus.Windows.UI.Tab.UITabPage
		Me.cmdFinish = New SRCustomControls.SRButton
		Me.lblSuccess = New SRCustomControls.SRLabel
		Me.fbd = New System.Windows.Forms.FolderBrowserDialog
		CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbBackground.SuspendLayout()
		CType(Me.tabWizard, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabWizard.SuspendLayout()
		Me.UiTabPage3.SuspendLayout()
		Me.UiTabPage4.SuspendLayout()
		Me.UiTabPage2.SuspendLayout()
		Me.UiTabPage6.SuspendLayout()
		Me.UiTabPage1.SuspendLayout()
		Me.UiTabPage5.SuspendLayout()
		Me.SuspendLayout()
		'
		'gbBackground
		'
		Me.gbBackground.BackColor = System.Drawing.Color.White
		Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
		Me.gbBackground.Controls.Add(Me.cmdNext)
		Me.gbBackground.Controls.Add(Me.cmdPrevious)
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
		'cmdNext
		'
		Me.cmdNext.BackColor = System.Drawing.Color.White
		Me.cmdNext.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdNext.Location = New System.Drawing.Point(302, 267)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.Size = New System.Drawing.Size(80, 24)
		Me.cmdNext.TabIndex = 282
		Me.cmdNext.Text = "Next>>"
		'
		'cmdPrevious
		'
		Me.cmdPrevious.BackColor = System.Drawing.Color.White
		Me.cmdPrevious.Enabled = False
		Me.cmdPrevious.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdPrevious.Location = New System.Drawing.Point(174, 268)
		Me.cmdPrevious.Name = "cmdPrevious"
		Me.cmdPrevious.Size = New System.Drawing.Size(88, 24)
		Me.cmdPrevious.TabIndex = 283
		Me.cmdPrevious.Text = "<<Previous"
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdExit.Location = New System.Drawing.Point(475, 268)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.Size = New System.Drawing.Size(64, 24)
		Me.cmdExit.TabIndex = 4
		Me.cmdExit.Text = "Cancel"
		'
		'tabWizard
		'
		Me.tabWizard.Controls.Add(Me.UiTabPage3)
		Me.tabWizard.Controls.Add(Me.UiTabPage4)
		Me.tabWizard.Controls.Add(Me.UiTabPage2)
		Me.tabWizard.Controls.Add(Me.UiTabPage6)
		Me.tabWizard.Controls.Add(Me.UiTabPage1)
		Me.tabWizard.Controls.Add(Me.UiTabPage5)
		Me.tabWizard.Location = New System.Drawing.Point(4, 4)
		Me.tabWizard.Name = "tabWizard"
		Me.tabWizard.Size = New System.Drawing.Size(548, 300)
		Me.tabWizard.TabIndex = 273
		Me.tabWizard.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage3, Me.UiTabPage4, Me.UiTabPage2, Me.UiTabPage6, Me.UiTabPage1, Me.UiTabPage5})
		Me.tabWizard.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
		'
		'UiTabPage3
		'
		Me.UiTabPage3.Controls.Add(Me.SrLabel9)
		Me.UiTabPage3.Controls.Add(Me.SrLabel8)
		Me.UiTabPage3.Controls.Add(Me.SrLabel7)
		Me.UiTabPage3.Controls.Add(Me.SrLabel6)
		Me.UiTabPage3.Controls.Add(Me.SrLabel3)
		Me.UiTabPage3.Controls.Add(Me.Label1)
		Me.UiTabPage3.Controls.Add(Me.SrLabel4)
		Me.UiTabPage3.Location = New System.Drawing.Point(1, 8)
		Me.UiTabPage3.Name = "UiTabPage3"
		Me.UiTabPage3.Size = New System.Drawing.Size(546, 291)
		Me.UiTabPage3.TabIndex = 3
		'
		'SrLabel9
		'
		Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
		Me.SrLabel9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SrLabel9.ForeColor = System.Drawing.Color.Black
		Me.SrLabel9.Location = New System.Drawing.Point(69, 163)
		Me.SrLabel9.Name = "SrLabel9"
		Me.SrLabel9.Size = New System.Drawing.Size(408, 16)
		Me.SrLabel9.TabIndex = 385
		Me.SrLabel9.Text = "Before you start you will need the following information:"
		Me.SrLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'SrLabel8
		'
		Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
		Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SrLabel8.ForeColor = System.Drawing.Color.Black
		Me.SrLabel8.Location = New System.Drawing.Point(69, 189)
		Me.SrLabel8.Name = "SrLabel8"
		Me.SrLabel8.Size = New System.Drawing.Size(408, 13)
		Me.SrLabel8.TabIndex = 384
		Me.SrLabel8.Text = "1. The network location of TalneVio."
		Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'SrLabel7
		'
		Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
		Me.SrLabel7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SrLabel7.ForeColor = System.Drawing.Color.Black
		Me.SrLabel7.Location = New System.Drawing.Point(69, 200)
		Me.SrLabel7.Name = "SrLabel7"
		Me.SrLabel7.Size = New System.Drawing.Size(408, 48)
		Me.SrLabel7.TabIndex = 383
		Me.SrLabel7.Text = "2. A valid Username and Password on the Company's TalneVio system.  Your net" & _
		"work administrator should have set up this account for you before you began this" & _
		" process."
		Me.SrLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'SrLabel6
		'
		Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
		Me.SrLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SrLabel6.ForeColor = System.Drawing.Color.Black
		Me.SrLabel6.Location = New System.Drawing.Point(69, 112)
		Me.SrLabel6.Name = "SrLabel6"
		Me.SrLabel6.Size = New System.Drawing.Size(408, 48)
		Me.SrLabel6.TabIndex = 382
		Me.SrLabel6.Text = "* It is strongly recommended that you backup your TalneVio database before be" & _
		"ginning.  Please check the TalneVio documentation or speak to your system ad" & _
		"ministrator for instructions."
		Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'SrLabel3
		'
		Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
		Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SrLabel3.ForeColor = System.Drawing.Color.Black
		Me.SrLabel3.Location = New System.Drawing.Point(69, 64)
		Me.SrLabel3.Name = "SrLabel3"
		Me.SrLabel3.Size = New System.Drawing.Size(408, 48)
		Me.SrLabel3.TabIndex = 381
		Me.SrLabel3.Text = "* This wizard should be used to export data from your individual local copy of Si" & _
		"mple Remote to a your company's network TalneVio system."
		Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.ForeColor = System.Drawing.Color.Red
		Me.Label1.Location = New System.Drawing.Point(104, 24)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(360, 16)
		Me.Label1.TabIndex = 380
		Me.Label1.Text = "Please contact your System Administrator before using this feature."
		'
		'SrLabel4
		'
		Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
		Me.SrLabel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SrLabel4.ForeColor = System.Drawing.Color.Black
		Me.SrLabel4.Location = New System.Drawing.Point(69, 48)
		Me.SrLabel4.Name = "SrLabel4"
		Me.SrLabel4.Size = New System.Drawing.Size(408, 16)
		Me.SrLabel4.TabIndex = 266
		Me.SrLabel4.Text = "Important Notes:   "
		Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'UiTabPage4
		'
		Me.UiTabPage4.Controls.Add(Me.cmdBrowse)
		Me.UiTabPage4.Controls.Add(Me.txtFileName)
		Me.UiTabPage4.Controls.Add(Me.SrLabel5)
		Me.UiTabPage4.Controls.Add(Me.lblExportedCount)
		Me.UiTabPage4.Location = New System.Drawing.Point(1, 8)
		Me.UiTabPage4.Name = "UiTabPage4"
		Me.UiTabPage4.Size = New System.Drawing.Size(546, 291)
		Me.UiTabPage4.TabIndex = 4
		'
		'cmdBrowse
		'
		Me.cmdBrowse.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdBrowse.Location = New System.Drawing.Point(52, 112)
		Me.cmdBrowse.Name = "cmdBrowse"
		Me.cmdBrowse.Size = New System.Drawing.Size(68, 28)
		Me.cmdBrowse.TabIndex = 276
		Me.cmdBrowse.Text = "Browse"
		'
		'txtFileName
		'
		Me.txtFileName.AutoScrollMargin = New System.Drawing.Size(0, 0)
		Me.txtFileName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
		Me.txtFileName.BackColor = System.Drawing.SystemColors.HighlightText
		Me.txtFileName.Location = New System.Drawing.Point(124, 120)
		Me.txtFileName.Name = "txtFileName"
		Me.txtFileName.Size = New System.Drawing.Size(376, 20)
		Me.txtFileName.TabIndex = 277
		Me.txtFileName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
		'
		'SrLabel5
		'
		Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
		Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SrLabel5.ForeColor = System.Drawing.Color.Black
		Me.SrLabel5.Location = New System.Drawing.Point(56, 80)
		Me.SrLabel5.Name = "SrLabel5"
		Me.SrLabel5.Size = New System.Drawing.Size(448, 32)
		Me.SrLabel5.TabIndex = 278
		Me.SrLabel5.Text = "Please select the network/server location of TalneVio (where data should be " & _
		"exported):"
		Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblExportedCount
		'
		Me.lblExportedCount.BackColor = System.Drawing.Color.Transparent
		Me.lblExportedCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblExportedCount.ForeColor = System.Drawing.Color.Black
		Me.lblExportedCount.Location = New System.Drawing.Point(76, 25)
		Me.lblExportedCount.Name = "lblExportedCount"
		Me.lblExportedCount.Size = New System.Drawing.Size(395, 16)
		Me.lblExportedCount.TabIndex = 264
		Me.lblExportedCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'UiTabPage2
		'
		Me.UiTabPage2.Controls.Add(Me.SrLabel1)
		Me.UiTabPage2.Controls.Add(Me.txtPassword)
		Me.UiTabPage2.Controls.Add(Me.Label2)
		Me.UiTabPage2.Controls.Add(Me.Label3)
		Me.UiTabPage2.Controls.Add(Me.txtUserID)
		Me.UiTabPage2.Location = New System.Drawing.Point(1, 8)
		Me.UiTabPage2.Name = "UiTabPage2"
		Me.UiTabPage2.Size = New System.Drawing.Size(546, 291)
		Me.UiTabPage2.TabIndex = 1
		'
		'SrLabel1
		'
		Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
		Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SrLabel1.ForeColor = System.Drawing.Color.Black
		Me.SrLabel1.Location = New System.Drawing.Point(48, 56)
		Me.SrLabel1.Name = "SrLabel1"
		Me.SrLabel1.Size = New System.Drawing.Size(448, 32)
		Me.SrLabel1.TabIndex = 279
		Me.SrLabel1.Text = "Please enter your username and password on the network copy of TalneVio(plea" & _
		"se note that this is the account that all data will be exported to):"
		Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtPassword
		'
		Me.txtPassword.AutoScrollMargin = New System.Drawing.Size(0, 0)
		Me.txtPassword.AutoScrollMinSize = New System.Drawing.Size(0, 0)
		Me.txtPassword.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me.txtPassword.Location = New System.Drawing.Point(263, 136)
		Me.txtPassword.Name = "txtPassword"
		Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(108)
		Me.txtPassword.Size = New System.Drawing.Size(96, 20)
		Me.txtPassword.TabIndex = 24
		Me.txtPassword.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(187, 136)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(74, 16)
		Me.Label2.TabIndex = 27
		Me.Label2.Text = "PASSWORD"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(187, 104)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(74, 16)
		Me.Label3.TabIndex = 26
		Me.Label3.Text = "USER NAME"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtUserID
		'
		Me.txtUserID.AutoScrollMargin = New System.Drawing.Size(0, 0)
		Me.txtUserID.AutoScrollMinSize = New System.Drawing.Size(0, 0)
		Me.txtUserID.BackColor = System.Drawing.Color.White
		Me.txtUserID.Location = New System.Drawing.Point(263, 104)
		Me.txtUserID.Name = "txtUserID"
		Me.txtUserID.Size = New System.Drawing.Size(96, 20)
		Me.txtUserID.TabIndex = 23
		Me.txtUserID.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
		'
		'UiTabPage6
		'
		Me.UiTabPage6.Controls.Add(Me.SrLabel2)
		Me.UiTabPage6.Location = New System.Drawing.Point(1, 8)
		Me.UiTabPage6.Name = "UiTabPage6"
		Me.UiTabPage6.Size = New System.Drawing.Size(546, 291)
		Me.UiTabPage6.TabIndex = 6
		'
		'SrLabel2
		'
		Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
		Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SrLabel2.ForeColor = System.Drawing.Color.Black
		Me.SrLabel2.Location = New System.Drawing.Point(49, 129)
		Me.SrLabel2.Name = "SrLabel2"
		Me.SrLabel2.Size = New System.Drawing.Size(448, 32)
		Me.SrLabel2.TabIndex = 279
		Me.SrLabel2.Text = "The user account has been validated.  Please click next to begin the export:"
		Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
		Me.lblExportTitle.Text = "Exporting Information From TalneVio to TalneVio..."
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
		Me.lblExportStatusTitle.Text = "Export in Progress..."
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
		Me.cmdFinish.Location = New System.Drawing.Point(81, 160)
		Me.cmdFinish.Name = "cmdFinish"
		Me.cmdFinish.Size = New System.Drawing.Size(384, 32)
		Me.cmdFinish.TabIndex = 271
		Me.cmdFinish.Text = "Click here or close this form to restart TalneVio from the network"
		'
		'lblSuccess
		'
		Me.lblSuccess.BackColor = System.Drawing.Color.Transparent
		Me.lblSuccess.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSuccess.ForeColor = System.Drawing.Color.Black
		Me.lblSuccess.Location = New System.Drawing.Point(157, 49)
		Me.lblSuccess.Name = "lblSuccess"
		Me.lblSuccess.Size = New System.Drawing.Size(232, 87)
		Me.lblSuccess.TabIndex = 266
		Me.lblSuccess.Text = "Export completed successfully!"
		Me.lblSuccess.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'fbd
		'
		Me.fbd.Description = "Please select the network location for TalneVio"
		'
		'SRToSRExportForm
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(556, 306)
		Me.Controls.Add(Me.gbBackground)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "SRToSRExportForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Export Data To Network Version of TalneVio"
		CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbBackground.ResumeLayout(False)
		CType(Me.tabWizard, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabWizard.ResumeLayout(False)
		Me.UiTabPage3.ResumeLayout(False)
		Me.UiTabPage4.ResumeLayout(False)
		Me.UiTabPage2.ResumeLayout(False)
		Me.UiTabPage6.ResumeLayout(False)
		Me.UiTabPage1.ResumeLayout(False)
		Me.UiTabPage5.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents lblExportStatus As System.Windows.Forms.Label
    Friend WithEvents progressBar As Janus.Windows.EditControls.UIProgressBar
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents tabWizard As Janus.Windows.UI.Tab.UITab
    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents UiTabPage4 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents lblExportedCount As SRCustomControls.SRLabel
    Friend WithEvents cmdNext As SRCustomControls.SRButton
    Friend WithEvents cmdPrevious As SRCustomControls.SRButton
    Friend WithEvents UiTabPage5 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents cmdFinish As SRCustomControls.SRButton
    Public WithEvents lblSuccess As SRCustomControls.SRLabel
    Friend WithEvents lblExportTitle As System.Windows.Forms.Label
    Friend WithEvents lblExportStatusTitle As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse As SRCustomControls.SRButton
    Public WithEvents txtFileName As SRCustomControls.SRTextBox
    Public WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents txtPassword As SRCustomControls.SRTextBox
    Friend WithEvents Label2 As SRCustomControls.SRLabel
    Friend WithEvents Label3 As SRCustomControls.SRLabel
    Friend WithEvents txtUserID As SRCustomControls.SRTextBox
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents UiTabPage6 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Public WithEvents SrLabel3 As SRCustomControls.SRLabel
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Public WithEvents SrLabel7 As SRCustomControls.SRLabel
    Public WithEvents SrLabel8 As SRCustomControls.SRLabel
    Public WithEvents SrLabel9 As SRCustomControls.SRLabel
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
#End Region

End Class
