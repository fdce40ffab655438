<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LeadAssignmentForm
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents GetCount As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents GetCount1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Clear As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Clear1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Assign As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Assign1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Exit2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Exit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents optAssign As SRCustomControls.SRRadioButton
    Friend WithEvents optReturn As SRCustomControls.SRRadioButton
    Friend WithEvents optNeverAssign As SRCustomControls.SRRadioButton
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents cmdStatus As SRCustomControls.SRButton
    Friend WithEvents cmdStates As SRCustomControls.SRButton
    Friend WithEvents cmdCities As SRCustomControls.SRButton
    Friend WithEvents lblUserLimit As SRCustomControls.SRLabel
    Friend WithEvents gexUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdUsers As SRCustomControls.SRButton
    Friend WithEvents dtEndDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents lblDate2 As SRCustomControls.SRLabel
    Friend WithEvents dtStartDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents lblDate1 As SRCustomControls.SRLabel
    Friend WithEvents lblBatchName As SRCustomControls.SRLabel
    Friend WithEvents gexStatus As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexStates As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexCities As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblAssignTo As SRCustomControls.SRLabel
    Public WithEvents cmbAssignTo As SRCustomControls.SRUIComboBox
    Public WithEvents cmbBatchName As SRCustomControls.SRUIComboBox
    Friend WithEvents chkNoUser As SRCustomControls.SRCheckBox
    Friend WithEvents txtUserLimit As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtAssignmentLog As SRCustomControls.SRTextBox
    Friend WithEvents cmdCloseLog As SRCustomControls.SRButton

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(LeadAssignmentForm))
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdCloseLog = New SRCustomControls.SRButton
        Me.txtAssignmentLog = New SRCustomControls.SRTextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.txtUserLimit = New SRCustomControls.SRTextBoxNumber
        Me.chkNoUser = New SRCustomControls.SRCheckBox
        Me.lblUserLimit = New SRCustomControls.SRLabel
        Me.gexUsers = New Janus.Windows.GridEX.GridEX
        Me.cmdUsers = New SRCustomControls.SRButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmbBatchName = New SRCustomControls.SRUIComboBox
        Me.cmbAssignTo = New SRCustomControls.SRUIComboBox
        Me.dtEndDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.lblDate2 = New SRCustomControls.SRLabel
        Me.dtStartDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.lblDate1 = New SRCustomControls.SRLabel
        Me.lblBatchName = New SRCustomControls.SRLabel
        Me.gexStatus = New Janus.Windows.GridEX.GridEX
        Me.cmdStatus = New SRCustomControls.SRButton
        Me.gexStates = New Janus.Windows.GridEX.GridEX
        Me.gexCities = New Janus.Windows.GridEX.GridEX
        Me.cmdStates = New SRCustomControls.SRButton
        Me.cmdCities = New SRCustomControls.SRButton
        Me.optAssign = New SRCustomControls.SRRadioButton
        Me.optReturn = New SRCustomControls.SRRadioButton
        Me.optNeverAssign = New SRCustomControls.SRRadioButton
        Me.lblAssignTo = New SRCustomControls.SRLabel
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.GetCount1 = New Janus.Windows.UI.CommandBars.UICommand("GetCount")
        Me.Clear1 = New Janus.Windows.UI.CommandBars.UICommand("Clear")
        Me.Assign1 = New Janus.Windows.UI.CommandBars.UICommand("Assign")
        Me.Exit1 = New Janus.Windows.UI.CommandBars.UICommand("Exit")
        Me.GetCount = New Janus.Windows.UI.CommandBars.UICommand("GetCount")
        Me.Clear = New Janus.Windows.UI.CommandBars.UICommand("Clear")
        Me.Assign = New Janus.Windows.UI.CommandBars.UICommand("Assign")
        Me.Exit2 = New Janus.Windows.UI.CommandBars.UICommand("Exit")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.gexUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.gexStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexStates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexCities, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.ExplorerBarBackground
        Me.gbBackground.Controls.Add(Me.cmdCloseLog)
        Me.gbBackground.Controls.Add(Me.txtAssignmentLog)
        Me.gbBackground.Controls.Add(Me.Panel2)
        Me.gbBackground.Controls.Add(Me.Panel1)
        Me.gbBackground.Controls.Add(Me.SrLabel3)
        Me.gbBackground.Controls.Add(Me.SrLabel1)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 26)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(720, 428)
        Me.gbBackground.TabIndex = 262
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdCloseLog
        '
        Me.cmdCloseLog.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCloseLog.Location = New System.Drawing.Point(560, 392)
        Me.cmdCloseLog.Name = "cmdCloseLog"
        Me.cmdCloseLog.TabIndex = 16
        Me.cmdCloseLog.Text = "Close Log"
        '
        'txtAssignmentLog
        '
        Me.txtAssignmentLog.AutoScroll = False
        Me.txtAssignmentLog.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAssignmentLog.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAssignmentLog.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtAssignmentLog.Location = New System.Drawing.Point(488, 24)
        Me.txtAssignmentLog.Multiline = True
        Me.txtAssignmentLog.Name = "txtAssignmentLog"
        Me.txtAssignmentLog.Size = New System.Drawing.Size(272, 344)
        Me.txtAssignmentLog.TabIndex = 15
        Me.txtAssignmentLog.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.txtUserLimit)
        Me.Panel2.Controls.Add(Me.chkNoUser)
        Me.Panel2.Controls.Add(Me.lblUserLimit)
        Me.Panel2.Controls.Add(Me.gexUsers)
        Me.Panel2.Controls.Add(Me.cmdUsers)
        Me.Panel2.Location = New System.Drawing.Point(4, 280)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(472, 144)
        Me.Panel2.TabIndex = 14
        '
        'txtUserLimit
        '
        Me.txtUserLimit.AutoScroll = False
        Me.txtUserLimit.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtUserLimit.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtUserLimit.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtUserLimit.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtUserLimit.FormatString = "#,##0"
        Me.txtUserLimit.Location = New System.Drawing.Point(360, 33)
        Me.txtUserLimit.Name = "txtUserLimit"
        Me.txtUserLimit.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AllowDBNull
        Me.txtUserLimit.Size = New System.Drawing.Size(32, 20)
        Me.txtUserLimit.TabIndex = 21
        Me.txtUserLimit.Text = "0"
        Me.txtUserLimit.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtUserLimit.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'chkNoUser
        '
        Me.chkNoUser.BackColor = System.Drawing.Color.Transparent
        Me.chkNoUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNoUser.ForeColor = System.Drawing.Color.Black
        Me.chkNoUser.Location = New System.Drawing.Point(256, 64)
        Me.chkNoUser.Name = "chkNoUser"
        Me.chkNoUser.Size = New System.Drawing.Size(104, 23)
        Me.chkNoUser.TabIndex = 20
        Me.chkNoUser.Text = "No User"
        '
        'lblUserLimit
        '
        Me.lblUserLimit.BackColor = System.Drawing.Color.Transparent
        Me.lblUserLimit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserLimit.ForeColor = System.Drawing.Color.Black
        Me.lblUserLimit.Location = New System.Drawing.Point(256, 32)
        Me.lblUserLimit.Name = "lblUserLimit"
        Me.lblUserLimit.Size = New System.Drawing.Size(96, 23)
        Me.lblUserLimit.TabIndex = 18
        Me.lblUserLimit.Text = "Limit Per User:"
        '
        'gexUsers
        '
        Me.gexUsers.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexUsers.Location = New System.Drawing.Point(112, 40)
        Me.gexUsers.Name = "gexUsers"
        Me.gexUsers.Size = New System.Drawing.Size(104, 96)
        Me.gexUsers.TabIndex = 17
        '
        'cmdUsers
        '
        Me.cmdUsers.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUsers.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUsers.Location = New System.Drawing.Point(112, 8)
        Me.cmdUsers.Name = "cmdUsers"
        Me.cmdUsers.Size = New System.Drawing.Size(104, 25)
        Me.cmdUsers.TabIndex = 15
        Me.cmdUsers.Text = "Users"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmbBatchName)
        Me.Panel1.Controls.Add(Me.cmbAssignTo)
        Me.Panel1.Controls.Add(Me.dtEndDate)
        Me.Panel1.Controls.Add(Me.lblDate2)
        Me.Panel1.Controls.Add(Me.dtStartDate)
        Me.Panel1.Controls.Add(Me.lblDate1)
        Me.Panel1.Controls.Add(Me.lblBatchName)
        Me.Panel1.Controls.Add(Me.gexStatus)
        Me.Panel1.Controls.Add(Me.cmdStatus)
        Me.Panel1.Controls.Add(Me.gexStates)
        Me.Panel1.Controls.Add(Me.gexCities)
        Me.Panel1.Controls.Add(Me.cmdStates)
        Me.Panel1.Controls.Add(Me.cmdCities)
        Me.Panel1.Controls.Add(Me.optAssign)
        Me.Panel1.Controls.Add(Me.optReturn)
        Me.Panel1.Controls.Add(Me.optNeverAssign)
        Me.Panel1.Controls.Add(Me.lblAssignTo)
        Me.Panel1.Location = New System.Drawing.Point(4, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(472, 232)
        Me.Panel1.TabIndex = 13
        '
        'cmbBatchName
        '
        Me.cmbBatchName.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbBatchName.Location = New System.Drawing.Point(104, 168)
        Me.cmbBatchName.Name = "cmbBatchName"
        Me.cmbBatchName.Size = New System.Drawing.Size(152, 20)
        Me.cmbBatchName.TabIndex = 30
        '
        'cmbAssignTo
        '
        Me.cmbAssignTo.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbAssignTo.Location = New System.Drawing.Point(344, 72)
        Me.cmbAssignTo.Name = "cmbAssignTo"
        Me.cmbAssignTo.Size = New System.Drawing.Size(112, 20)
        Me.cmbAssignTo.TabIndex = 29
        '
        'dtEndDate
        '
        '
        'dtEndDate.DropDownCalendar
        '
        Me.dtEndDate.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.dtEndDate.DropDownCalendar.Name = ""
        Me.dtEndDate.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.dtEndDate.DropDownCalendar.TabIndex = 0
        Me.dtEndDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.dtEndDate.IsNullDate = True
        Me.dtEndDate.Location = New System.Drawing.Point(256, 200)
        Me.dtEndDate.Name = "dtEndDate"
        Me.dtEndDate.ShowNullButton = True
        Me.dtEndDate.Size = New System.Drawing.Size(120, 20)
        Me.dtEndDate.TabIndex = 28
        Me.dtEndDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'lblDate2
        '
        Me.lblDate2.BackColor = System.Drawing.Color.Transparent
        Me.lblDate2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate2.ForeColor = System.Drawing.Color.Black
        Me.lblDate2.Location = New System.Drawing.Point(232, 200)
        Me.lblDate2.Name = "lblDate2"
        Me.lblDate2.Size = New System.Drawing.Size(24, 23)
        Me.lblDate2.TabIndex = 27
        Me.lblDate2.Text = "To"
        '
        'dtStartDate
        '
        '
        'dtStartDate.DropDownCalendar
        '
        Me.dtStartDate.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.dtStartDate.DropDownCalendar.Name = ""
        Me.dtStartDate.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.dtStartDate.DropDownCalendar.TabIndex = 0
        Me.dtStartDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.dtStartDate.IsNullDate = True
        Me.dtStartDate.Location = New System.Drawing.Point(104, 200)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.ShowNullButton = True
        Me.dtStartDate.Size = New System.Drawing.Size(120, 20)
        Me.dtStartDate.TabIndex = 26
        Me.dtStartDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'lblDate1
        '
        Me.lblDate1.BackColor = System.Drawing.Color.Transparent
        Me.lblDate1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate1.ForeColor = System.Drawing.Color.Black
        Me.lblDate1.Location = New System.Drawing.Point(8, 200)
        Me.lblDate1.Name = "lblDate1"
        Me.lblDate1.TabIndex = 25
        Me.lblDate1.Text = "Created From:"
        '
        'lblBatchName
        '
        Me.lblBatchName.BackColor = System.Drawing.Color.Transparent
        Me.lblBatchName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBatchName.ForeColor = System.Drawing.Color.Black
        Me.lblBatchName.Location = New System.Drawing.Point(8, 168)
        Me.lblBatchName.Name = "lblBatchName"
        Me.lblBatchName.Size = New System.Drawing.Size(80, 16)
        Me.lblBatchName.TabIndex = 23
        Me.lblBatchName.Text = "Batch Name:"
        Me.lblBatchName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gexStatus
        '
        Me.gexStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexStatus.Location = New System.Drawing.Point(224, 64)
        Me.gexStatus.Name = "gexStatus"
        Me.gexStatus.Size = New System.Drawing.Size(104, 96)
        Me.gexStatus.TabIndex = 20
        '
        'cmdStatus
        '
        Me.cmdStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStatus.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdStatus.Location = New System.Drawing.Point(224, 32)
        Me.cmdStatus.Name = "cmdStatus"
        Me.cmdStatus.Size = New System.Drawing.Size(104, 25)
        Me.cmdStatus.TabIndex = 19
        Me.cmdStatus.Text = "Status"
        '
        'gexStates
        '
        Me.gexStates.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexStates.Location = New System.Drawing.Point(112, 64)
        Me.gexStates.Name = "gexStates"
        Me.gexStates.Size = New System.Drawing.Size(104, 96)
        Me.gexStates.TabIndex = 18
        '
        'gexCities
        '
        Me.gexCities.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexCities.Location = New System.Drawing.Point(0, 64)
        Me.gexCities.Name = "gexCities"
        Me.gexCities.Size = New System.Drawing.Size(104, 96)
        Me.gexCities.TabIndex = 17
        '
        'cmdStates
        '
        Me.cmdStates.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStates.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdStates.Location = New System.Drawing.Point(112, 32)
        Me.cmdStates.Name = "cmdStates"
        Me.cmdStates.Size = New System.Drawing.Size(104, 25)
        Me.cmdStates.TabIndex = 16
        Me.cmdStates.Text = "States"
        '
        'cmdCities
        '
        Me.cmdCities.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCities.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCities.Location = New System.Drawing.Point(0, 32)
        Me.cmdCities.Name = "cmdCities"
        Me.cmdCities.Size = New System.Drawing.Size(104, 25)
        Me.cmdCities.TabIndex = 15
        Me.cmdCities.Text = "Cities"
        '
        'optAssign
        '
        Me.optAssign.BackColor = System.Drawing.Color.Transparent
        Me.optAssign.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAssign.Location = New System.Drawing.Point(328, 8)
        Me.optAssign.Name = "optAssign"
        Me.optAssign.Size = New System.Drawing.Size(112, 23)
        Me.optAssign.TabIndex = 14
        Me.optAssign.Text = "Assigned Cards"
        '
        'optReturn
        '
        Me.optReturn.BackColor = System.Drawing.Color.Transparent
        Me.optReturn.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optReturn.Location = New System.Drawing.Point(200, 8)
        Me.optReturn.Name = "optReturn"
        Me.optReturn.Size = New System.Drawing.Size(120, 23)
        Me.optReturn.TabIndex = 13
        Me.optReturn.Text = "Returned Cards"
        '
        'optNeverAssign
        '
        Me.optNeverAssign.BackColor = System.Drawing.Color.Transparent
        Me.optNeverAssign.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNeverAssign.Location = New System.Drawing.Point(40, 8)
        Me.optNeverAssign.Name = "optNeverAssign"
        Me.optNeverAssign.Size = New System.Drawing.Size(152, 23)
        Me.optNeverAssign.TabIndex = 12
        Me.optNeverAssign.Text = "Never Assigned Cards"
        '
        'lblAssignTo
        '
        Me.lblAssignTo.BackColor = System.Drawing.Color.Transparent
        Me.lblAssignTo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssignTo.ForeColor = System.Drawing.Color.Black
        Me.lblAssignTo.Location = New System.Drawing.Point(368, 48)
        Me.lblAssignTo.Name = "lblAssignTo"
        Me.lblAssignTo.Size = New System.Drawing.Size(80, 16)
        Me.lblAssignTo.TabIndex = 21
        Me.lblAssignTo.Text = "Assigned To:"
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(8, 264)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(48, 16)
        Me.SrLabel3.TabIndex = 12
        Me.SrLabel3.Text = "To"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(8, 8)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(48, 16)
        Me.SrLabel1.TabIndex = 0
        Me.SrLabel1.Text = "From"
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.GetCount, Me.Clear, Me.Assign, Me.Exit2})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.Id = New System.Guid("2957291e-f70f-493b-a264-ef0cfe747a0f")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.TabIndex = 0
        '
        'UiCommandBar1
        '
        Me.UiCommandBar1.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.GetCount1, Me.Clear1, Me.Assign1, Me.Exit1})
        Me.UiCommandBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.OriginalRowIndex = -1
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.Size = New System.Drawing.Size(205, 26)
        Me.UiCommandBar1.TabIndex = 0
        Me.UiCommandBar1.Text = "CommandBar1"
        '
        'GetCount1
        '
        Me.GetCount1.Key = "GetCount"
        Me.GetCount1.Name = "GetCount1"
        '
        'Clear1
        '
        Me.Clear1.Key = "Clear"
        Me.Clear1.Name = "Clear1"
        '
        'Assign1
        '
        Me.Assign1.Key = "Assign"
        Me.Assign1.Name = "Assign1"
        '
        'Exit1
        '
        Me.Exit1.Key = "Exit"
        Me.Exit1.Name = "Exit1"
        '
        'GetCount
        '
        Me.GetCount.Key = "GetCount"
        Me.GetCount.Name = "GetCount"
        Me.GetCount.Text = "Get Count"
        '
        'Clear
        '
        Me.Clear.Key = "Clear"
        Me.Clear.Name = "Clear"
        Me.Clear.Text = "Clear"
        '
        'Assign
        '
        Me.Assign.Key = "Assign"
        Me.Assign.Name = "Assign"
        Me.Assign.Text = "Assign"
        '
        'Exit2
        '
        Me.Exit2.Key = "Exit"
        Me.Exit2.Name = "Exit2"
        Me.Exit2.Text = "Exit"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.TabIndex = 0
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.TabIndex = 0
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.UiCommandBar1)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(720, 26)
        Me.TopRebar1.TabIndex = 263
        '
        'LeadAssignmentForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(720, 454)
        Me.Controls.Add(Me.gbBackground)
        Me.Controls.Add(Me.TopRebar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "LeadAssignmentForm"
        Me.Text = "Assigning Leads"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.gexUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.gexStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexStates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexCities, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
