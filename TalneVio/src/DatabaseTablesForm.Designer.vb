<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatabaseTablesForm
#Region "Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox()
        Me.cmdOk = New SRCustomControls.SRButton()
        Me.lblEntryTypes = New SRCustomControls.SRLabel()
        Me.frameCombos = New Janus.Windows.EditControls.UIGroupBox()
        Me.cmbCity = New SRCustomControls.SRUIComboBox()
        Me.lblChooseCity = New SRCustomControls.SRLabel()
        Me.cmbState = New SRCustomControls.SRUIComboBox()
        Me.lblChooseState = New SRCustomControls.SRLabel()
        Me.lblPriorities = New SRCustomControls.SRLabel()
        Me.lblUnit = New SRCustomControls.SRLabel()
        Me.lblMove = New SRCustomControls.SRLabel()
        Me.cmdMoveDown = New SRCustomControls.SRButton()
        Me.cmdMoveUp = New SRCustomControls.SRButton()
        Me.SrLabel2 = New SRCustomControls.SRLabel()
        Me.cmdDelete = New SRCustomControls.SRButton()
        Me.lblCount = New SRCustomControls.SRLabel()
        Me.gexSelectedTable = New Janus.Windows.GridEX.GridEX()
        Me.cmbTables = New SRCustomControls.SRUIComboBox()
        Me.cmdExit = New SRCustomControls.SRButton()
        Me.SrLabel1 = New SRCustomControls.SRLabel()
        Me.lblStatus = New SRCustomControls.SRLabel()
        Me.frameNeighborhoodChoice = New Janus.Windows.EditControls.UIGroupBox()
        Me.optNeighborhoodsByLocation = New SRCustomControls.SRRadioButton()
        Me.optAllNeighborhoods = New SRCustomControls.SRRadioButton()
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.frameCombos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameCombos.SuspendLayout()
        CType(Me.gexSelectedTable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.frameNeighborhoodChoice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameNeighborhoodChoice.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.TransparentStrong
        Me.gbBackground.Controls.Add(Me.frameNeighborhoodChoice)
        Me.gbBackground.Controls.Add(Me.cmdOk)
        Me.gbBackground.Controls.Add(Me.lblEntryTypes)
        Me.gbBackground.Controls.Add(Me.frameCombos)
        Me.gbBackground.Controls.Add(Me.lblPriorities)
        Me.gbBackground.Controls.Add(Me.lblUnit)
        Me.gbBackground.Controls.Add(Me.lblMove)
        Me.gbBackground.Controls.Add(Me.cmdMoveDown)
        Me.gbBackground.Controls.Add(Me.cmdMoveUp)
        Me.gbBackground.Controls.Add(Me.SrLabel2)
        Me.gbBackground.Controls.Add(Me.cmdDelete)
        Me.gbBackground.Controls.Add(Me.lblCount)
        Me.gbBackground.Controls.Add(Me.gexSelectedTable)
        Me.gbBackground.Controls.Add(Me.cmbTables)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.SrLabel1)
        Me.gbBackground.Controls.Add(Me.lblStatus)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(444, 402)
        Me.gbBackground.TabIndex = 0
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdOk
        '
        Me.cmdOk.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOk.Location = New System.Drawing.Point(384, 270)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(48, 20)
        Me.cmdOk.TabIndex = 67
        Me.cmdOk.Text = "Ok"
        '
        'lblEntryTypes
        '
        Me.lblEntryTypes.BackColor = System.Drawing.Color.Transparent
        Me.lblEntryTypes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntryTypes.ForeColor = System.Drawing.Color.Black
        Me.lblEntryTypes.Location = New System.Drawing.Point(60, 296)
        Me.lblEntryTypes.Name = "lblEntryTypes"
        Me.lblEntryTypes.Size = New System.Drawing.Size(332, 24)
        Me.lblEntryTypes.TabIndex = 66
        Me.lblEntryTypes.Text = "Check off 'Default' if you want the entry type to be the main one used for its Cl" & _
            "ass Type"
        Me.lblEntryTypes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblEntryTypes.Visible = False
        '
        'frameCombos
        '
        Me.frameCombos.BackColor = System.Drawing.Color.Transparent
        Me.frameCombos.Controls.Add(Me.cmbCity)
        Me.frameCombos.Controls.Add(Me.lblChooseCity)
        Me.frameCombos.Controls.Add(Me.cmbState)
        Me.frameCombos.Controls.Add(Me.lblChooseState)
        Me.frameCombos.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameCombos.ForeColor = System.Drawing.Color.Black
        Me.frameCombos.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.frameCombos.Location = New System.Drawing.Point(12, 68)
        Me.frameCombos.Name = "frameCombos"
        Me.frameCombos.Size = New System.Drawing.Size(420, 52)
        Me.frameCombos.TabIndex = 13
        Me.frameCombos.Visible = False
        Me.frameCombos.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'cmbCity
        '
        Me.cmbCity.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbCity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCity.ForeColor = System.Drawing.Color.Black
        Me.cmbCity.Location = New System.Drawing.Point(188, 28)
        Me.cmbCity.Name = "cmbCity"
        Me.cmbCity.Size = New System.Drawing.Size(160, 21)
        Me.cmbCity.TabIndex = 15
        Me.cmbCity.Visible = False
        '
        'lblChooseCity
        '
        Me.lblChooseCity.BackColor = System.Drawing.Color.Transparent
        Me.lblChooseCity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChooseCity.ForeColor = System.Drawing.Color.Black
        Me.lblChooseCity.Location = New System.Drawing.Point(64, 28)
        Me.lblChooseCity.Name = "lblChooseCity"
        Me.lblChooseCity.Size = New System.Drawing.Size(120, 16)
        Me.lblChooseCity.TabIndex = 28
        Me.lblChooseCity.Text = "Choose a City:"
        Me.lblChooseCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblChooseCity.Visible = False
        '
        'cmbState
        '
        Me.cmbState.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbState.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbState.ForeColor = System.Drawing.Color.Black
        Me.cmbState.Location = New System.Drawing.Point(144, 4)
        Me.cmbState.Name = "cmbState"
        Me.cmbState.Size = New System.Drawing.Size(160, 21)
        Me.cmbState.TabIndex = 14
        '
        'lblChooseState
        '
        Me.lblChooseState.BackColor = System.Drawing.Color.Transparent
        Me.lblChooseState.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChooseState.ForeColor = System.Drawing.Color.Black
        Me.lblChooseState.Location = New System.Drawing.Point(20, 4)
        Me.lblChooseState.Name = "lblChooseState"
        Me.lblChooseState.Size = New System.Drawing.Size(120, 16)
        Me.lblChooseState.TabIndex = 26
        Me.lblChooseState.Text = "Choose a State:"
        Me.lblChooseState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPriorities
        '
        Me.lblPriorities.BackColor = System.Drawing.Color.Transparent
        Me.lblPriorities.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPriorities.ForeColor = System.Drawing.Color.Black
        Me.lblPriorities.Location = New System.Drawing.Point(12, 304)
        Me.lblPriorities.Name = "lblPriorities"
        Me.lblPriorities.Size = New System.Drawing.Size(420, 16)
        Me.lblPriorities.TabIndex = 13
        Me.lblPriorities.Text = "Place the priorities in descending order of importance: highest to lowest"
        Me.lblPriorities.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPriorities.Visible = False
        '
        'lblUnit
        '
        Me.lblUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblUnit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.ForeColor = System.Drawing.Color.Black
        Me.lblUnit.Location = New System.Drawing.Point(16, 304)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(408, 16)
        Me.lblUnit.TabIndex = 12
        Me.lblUnit.Text = "* Unit - Part of a Building. For example: condo, office or retail space"
        Me.lblUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblUnit.Visible = False
        '
        'lblMove
        '
        Me.lblMove.BackColor = System.Drawing.Color.Transparent
        Me.lblMove.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMove.ForeColor = System.Drawing.Color.Black
        Me.lblMove.Location = New System.Drawing.Point(406, 152)
        Me.lblMove.Name = "lblMove"
        Me.lblMove.Size = New System.Drawing.Size(36, 16)
        Me.lblMove.TabIndex = 11
        Me.lblMove.Text = "Move"
        Me.lblMove.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMove.Visible = False
        '
        'cmdMoveDown
        '
        Me.cmdMoveDown.Enabled = False
        Me.cmdMoveDown.Font = New System.Drawing.Font("Wingdings 3", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdMoveDown.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMoveDown.Location = New System.Drawing.Point(409, 172)
        Me.cmdMoveDown.Name = "cmdMoveDown"
        Me.cmdMoveDown.Size = New System.Drawing.Size(27, 28)
        Me.cmdMoveDown.TabIndex = 10
        Me.cmdMoveDown.Text = "q"
        Me.cmdMoveDown.Visible = False
        '
        'cmdMoveUp
        '
        Me.cmdMoveUp.Enabled = False
        Me.cmdMoveUp.Font = New System.Drawing.Font("Wingdings 3", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdMoveUp.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMoveUp.Location = New System.Drawing.Point(409, 120)
        Me.cmdMoveUp.Name = "cmdMoveUp"
        Me.cmdMoveUp.Size = New System.Drawing.Size(27, 28)
        Me.cmdMoveUp.TabIndex = 9
        Me.cmdMoveUp.Text = "p"
        Me.cmdMoveUp.Visible = False
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(72, 364)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(312, 32)
        Me.SrLabel2.TabIndex = 8
        Me.SrLabel2.Text = "Note:  TalneVio may need to be restarted for certain changes to take effect." & _
            ""
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdDelete
        '
        Me.cmdDelete.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDelete.Location = New System.Drawing.Point(328, 270)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(48, 20)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.Visible = False
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(16, 272)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(152, 16)
        Me.lblCount.TabIndex = 3
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gexSelectedTable
        '
        Me.gexSelectedTable.Location = New System.Drawing.Point(12, 76)
        Me.gexSelectedTable.Name = "gexSelectedTable"
        Me.gexSelectedTable.Size = New System.Drawing.Size(420, 192)
        Me.gexSelectedTable.TabIndex = 2
        Me.gexSelectedTable.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmbTables
        '
        Me.cmbTables.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbTables.Location = New System.Drawing.Point(78, 31)
        Me.cmbTables.Name = "cmbTables"
        Me.cmbTables.Size = New System.Drawing.Size(268, 20)
        Me.cmbTables.TabIndex = 1
        '
        'cmdExit
        '
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(180, 328)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(84, 28)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.Text = "Close"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(40, 10)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(364, 16)
        Me.SrLabel1.TabIndex = 0
        Me.SrLabel1.Text = "Please Select a Table From The List Below To Customize:"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Black
        Me.lblStatus.Location = New System.Drawing.Point(208, 272)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(152, 16)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frameNeighborhoodChoice
        '
        Me.frameNeighborhoodChoice.BackColor = System.Drawing.Color.Transparent
        Me.frameNeighborhoodChoice.Controls.Add(Me.optNeighborhoodsByLocation)
        Me.frameNeighborhoodChoice.Controls.Add(Me.optAllNeighborhoods)
        Me.frameNeighborhoodChoice.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.frameNeighborhoodChoice.Location = New System.Drawing.Point(82, 53)
        Me.frameNeighborhoodChoice.Name = "frameNeighborhoodChoice"
        Me.frameNeighborhoodChoice.Size = New System.Drawing.Size(280, 15)
        Me.frameNeighborhoodChoice.TabIndex = 10
        Me.frameNeighborhoodChoice.Visible = False
        Me.frameNeighborhoodChoice.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'optNeighborhoodsByLocation
        '
        Me.optNeighborhoodsByLocation.BackColor = System.Drawing.Color.Transparent
        Me.optNeighborhoodsByLocation.ForeColor = System.Drawing.Color.Black
        Me.optNeighborhoodsByLocation.Location = New System.Drawing.Point(120, 0)
        Me.optNeighborhoodsByLocation.Name = "optNeighborhoodsByLocation"
        Me.optNeighborhoodsByLocation.Size = New System.Drawing.Size(158, 16)
        Me.optNeighborhoodsByLocation.TabIndex = 12
        Me.optNeighborhoodsByLocation.Text = "Neighborhoods By Location"
        '
        'optAllNeighborhoods
        '
        Me.optAllNeighborhoods.BackColor = System.Drawing.Color.Transparent
        Me.optAllNeighborhoods.ForeColor = System.Drawing.Color.Black
        Me.optAllNeighborhoods.Location = New System.Drawing.Point(2, 0)
        Me.optAllNeighborhoods.Name = "optAllNeighborhoods"
        Me.optAllNeighborhoods.Size = New System.Drawing.Size(118, 16)
        Me.optAllNeighborhoods.TabIndex = 11
        Me.optAllNeighborhoods.Text = "All Neighborhoods"
        '
        'DatabaseTablesForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(444, 402)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DatabaseTablesForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Customize Database Tables"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.frameCombos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameCombos.ResumeLayout(False)
        CType(Me.gexSelectedTable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.frameNeighborhoodChoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameNeighborhoodChoice.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Public WithEvents cmbTables As SRCustomControls.SRUIComboBox
    Friend WithEvents gexSelectedTable As Janus.Windows.GridEX.GridEX
    Public WithEvents lblCount As SRCustomControls.SRLabel
    Public WithEvents lblStatus As SRCustomControls.SRLabel
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents cmdDelete As SRCustomControls.SRButton
    Friend WithEvents cmdMoveUp As SRCustomControls.SRButton
    Friend WithEvents cmdMoveDown As SRCustomControls.SRButton
    Public WithEvents lblMove As SRCustomControls.SRLabel
    Public WithEvents lblUnit As SRCustomControls.SRLabel
    Public WithEvents lblPriorities As SRCustomControls.SRLabel
    Friend WithEvents frameCombos As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmbState As SRCustomControls.SRUIComboBox
    Friend WithEvents cmbCity As SRCustomControls.SRUIComboBox
    Friend WithEvents lblChooseState As SRCustomControls.SRLabel
    Friend WithEvents lblChooseCity As SRCustomControls.SRLabel
    Public WithEvents lblEntryTypes As SRCustomControls.SRLabel
    Friend WithEvents cmdOk As SRCustomControls.SRButton
    Friend WithEvents optNeighborhoodsByLocation As SRCustomControls.SRRadioButton
    Friend WithEvents optAllNeighborhoods As SRCustomControls.SRRadioButton
    Friend WithEvents frameNeighborhoodChoice As Janus.Windows.EditControls.UIGroupBox
#End Region
End Class
