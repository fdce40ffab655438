Partial Class AppointmentsForm
    Inherits SRCustomControls.SRForm

    Friend WithEvents cboOwners As SRCustomControls.SRUIComboBox
    Friend WithEvents cboReminder As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cmdRecurrence As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents pnlInfo As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdSeparator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDelete1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSeparator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents pnlRecurrenceInfo As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdRecurrence1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents lblSubject As SRCustomControls.SRLabel
    Friend WithEvents lblOwner As SRCustomControls.SRLabel
    Friend WithEvents lblCategory As SRCustomControls.SRLabel
    Friend WithEvents txtSubject As SRCustomControls.SRTextBox
    Friend WithEvents lblPriority As SRCustomControls.SRLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboPriorities As SRCustomControls.SRUIComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblStartTime As SRCustomControls.SRLabel
    Friend WithEvents lblEndTime As SRCustomControls.SRLabel
    Friend WithEvents jsccStartDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents chkAllDayEvent As SRCustomControls.SRCheckBox
    Friend WithEvents jsccEndDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents chkEmailReminder As SRCustomControls.SRCheckBox
    Friend WithEvents chkPopupReminder As SRCustomControls.SRCheckBox
    Friend WithEvents lblDateTimeEntered As SRCustomControls.SRLabel
    Friend WithEvents lblWhoEntered As SRCustomControls.SRLabel
    Friend WithEvents jsccStartTime As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents SQLSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents cboCategories As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdDelete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents jsccEndTime As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents lblRecurrenceInfo As SRCustomControls.SRLabel
    Friend WithEvents lblRecurrence As SRCustomControls.SRLabel
    Friend WithEvents pnlReminder As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents pnlAppointmentTime As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lvwRelatedProperties As System.Windows.Forms.ListBox
    Friend WithEvents lvwRelatedContacts As System.Windows.Forms.ListBox
    Friend WithEvents cmdRelatedProperties As SRCustomControls.SRButton
    Friend WithEvents cmdRelatedContacts As SRCustomControls.SRButton
    Friend WithEvents lblRelatedItems As SRCustomControls.SRLabelTitle
    Friend WithEvents lblNotes As SRCustomControls.SRLabelTitle
    Friend WithEvents chkCompleted As SRCustomControls.SRCheckBox
    Friend WithEvents chkPrivate As SRCustomControls.SRCheckBox
    Friend WithEvents imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cmdRelatedUsers As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdRelatedUsers1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents lblUniqueCode As System.Windows.Forms.Label
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents pnlSubject As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmAppointmentForm As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TalneVioDataSet As TalneVioDataSet
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents cmdSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents txtDescription As SRCustomControls.SRTextBox

    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AppointmentsForm))
        Me.cmdSave = New Janus.Windows.UI.CommandBars.UICommand("cmdSave")
        Me.cmdDelete = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete")
        Me.cmdRecurrence = New Janus.Windows.UI.CommandBars.UICommand("cmdRecurrence")
        Me.cmdSave1 = New Janus.Windows.UI.CommandBars.UICommand("cmdSave")
        Me.cmdSeparator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdDelete1 = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete")
        Me.cmdSeparator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdRecurrence1 = New Janus.Windows.UI.CommandBars.UICommand("cmdRecurrence")
        Me.pnlSubject = New Janus.Windows.EditControls.UIGroupBox
        Me.cboCategories = New SRCustomControls.SRUIComboBox
        Me.cboPriorities = New SRCustomControls.SRUIComboBox
        Me.lblPriority = New SRCustomControls.SRLabel
        Me.txtSubject = New SRCustomControls.SRTextBox
        Me.lblCategory = New SRCustomControls.SRLabel
        Me.lblOwner = New SRCustomControls.SRLabel
        Me.lblSubject = New SRCustomControls.SRLabel
        Me.cboOwners = New SRCustomControls.SRUIComboBox
        Me.TalneVioDataSet = New SRBusinessLogic.TalneVioDataSet
        Me.pnlAppointmentTime = New Janus.Windows.EditControls.UIGroupBox
        Me.chkCompleted = New SRCustomControls.SRCheckBox
        Me.chkPrivate = New SRCustomControls.SRCheckBox
        Me.chkAllDayEvent = New SRCustomControls.SRCheckBox
        Me.lblEndTime = New SRCustomControls.SRLabel
        Me.lblStartTime = New SRCustomControls.SRLabel
        Me.lblUniqueCode = New System.Windows.Forms.Label
        Me.jsccEndTime = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.jsccStartTime = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.jsccEndDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.jsccStartDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.pnlRecurrenceInfo = New Janus.Windows.EditControls.UIGroupBox
        Me.lblRecurrenceInfo = New SRCustomControls.SRLabel
        Me.lblRecurrence = New SRCustomControls.SRLabel
        Me.pnlInfo = New Janus.Windows.EditControls.UIGroupBox
        Me.lblInfo = New System.Windows.Forms.Label
        Me.pnlReminder = New Janus.Windows.EditControls.UIGroupBox
        Me.lblNotes = New SRCustomControls.SRLabelTitle
        Me.lblRelatedItems = New SRCustomControls.SRLabelTitle
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDescription = New SRCustomControls.SRTextBox
        Me.lvwRelatedProperties = New System.Windows.Forms.ListBox
        Me.lvwRelatedContacts = New System.Windows.Forms.ListBox
        Me.cmdRelatedProperties = New SRCustomControls.SRButton
        Me.cmdRelatedContacts = New SRCustomControls.SRButton
        Me.chkPopupReminder = New SRCustomControls.SRCheckBox
        Me.chkEmailReminder = New SRCustomControls.SRCheckBox
        Me.lblDateTimeEntered = New SRCustomControls.SRLabel
        Me.lblWhoEntered = New SRCustomControls.SRLabel
        Me.cboReminder = New Janus.Windows.EditControls.UIComboBox
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SQLSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.cmAppointmentForm = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdRelatedUsers1 = New Janus.Windows.UI.CommandBars.UICommand("cmdRelatedUsers")
        Me.cmdRelatedUsers = New Janus.Windows.UI.CommandBars.UICommand("cmdRelatedUsers")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        CType(Me.pnlSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSubject.SuspendLayout()
        CType(Me.TalneVioDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAppointmentTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAppointmentTime.SuspendLayout()
        CType(Me.pnlRecurrenceInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRecurrenceInfo.SuspendLayout()
        CType(Me.pnlInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInfo.SuspendLayout()
        CType(Me.pnlReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlReminder.SuspendLayout()
        CType(Me.cmAppointmentForm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.ImageIndex = 0
        Me.cmdSave.Key = "cmdSave"
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Text = "&Save and Close"
        '
        'cmdDelete
        '
        Me.cmdDelete.ImageIndex = 1
        Me.cmdDelete.Key = "cmdDelete"
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Text = "&Delete"
        '
        'cmdRecurrence
        '
        Me.cmdRecurrence.ImageIndex = 2
        Me.cmdRecurrence.Key = "cmdRecurrence"
        Me.cmdRecurrence.Name = "cmdRecurrence"
        Me.cmdRecurrence.Text = "&Recurrence..."
        '
        'cmdSave1
        '
        Me.cmdSave1.Key = "cmdSave"
        Me.cmdSave1.Name = "cmdSave1"
        '
        'cmdSeparator1
        '
        Me.cmdSeparator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdSeparator1.Key = "Separator"
        Me.cmdSeparator1.Name = "cmdSeparator1"
        '
        'cmdDelete1
        '
        Me.cmdDelete1.Key = "cmdDelete"
        Me.cmdDelete1.Name = "cmdDelete1"
        '
        'cmdSeparator2
        '
        Me.cmdSeparator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.cmdSeparator2.Key = "Separator"
        Me.cmdSeparator2.Name = "cmdSeparator2"
        '
        'cmdRecurrence1
        '
        Me.cmdRecurrence1.Key = "cmdRecurrence"
        Me.cmdRecurrence1.Name = "cmdRecurrence1"
        '
        'pnlSubject
        '
        Me.pnlSubject.BackColor = System.Drawing.SystemColors.Control
        Me.pnlSubject.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.pnlSubject.Controls.Add(Me.cboCategories)
        Me.pnlSubject.Controls.Add(Me.cboPriorities)
        Me.pnlSubject.Controls.Add(Me.lblPriority)
        Me.pnlSubject.Controls.Add(Me.txtSubject)
        Me.pnlSubject.Controls.Add(Me.lblCategory)
        Me.pnlSubject.Controls.Add(Me.lblOwner)
        Me.pnlSubject.Controls.Add(Me.lblSubject)
        Me.pnlSubject.Controls.Add(Me.cboOwners)
        Me.pnlSubject.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSubject.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.pnlSubject.Location = New System.Drawing.Point(0, 61)
        Me.pnlSubject.Name = "pnlSubject"
        Me.pnlSubject.Size = New System.Drawing.Size(520, 63)
        Me.pnlSubject.TabIndex = 4
        Me.pnlSubject.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cboCategories
        '
        Me.cboCategories.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboCategories.Location = New System.Drawing.Point(332, 32)
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Size = New System.Drawing.Size(176, 21)
        Me.cboCategories.TabIndex = 2
        Me.cboCategories.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'cboPriorities
        '
        Me.cboPriorities.BorderStyle = Janus.Windows.UI.BorderStyle.Sunken
        Me.cboPriorities.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboPriorities.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPriorities.Location = New System.Drawing.Point(72, 32)
        Me.cboPriorities.Name = "cboPriorities"
        Me.cboPriorities.Size = New System.Drawing.Size(192, 21)
        Me.cboPriorities.TabIndex = 3
        Me.cboPriorities.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'lblPriority
        '
        Me.lblPriority.AutoSize = True
        Me.lblPriority.BackColor = System.Drawing.Color.Transparent
        Me.lblPriority.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPriority.ForeColor = System.Drawing.Color.Black
        Me.lblPriority.Location = New System.Drawing.Point(8, 32)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.Size = New System.Drawing.Size(45, 17)
        Me.lblPriority.TabIndex = 68
        Me.lblPriority.Text = "Priority"
        Me.lblPriority.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSubject
        '
        Me.txtSubject.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSubject.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSubject.Location = New System.Drawing.Point(72, 8)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(436, 21)
        Me.txtSubject.TabIndex = 0
        Me.txtSubject.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtSubject.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'lblCategory
        '
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategory.ForeColor = System.Drawing.Color.Black
        Me.lblCategory.Location = New System.Drawing.Point(272, 32)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(56, 23)
        Me.lblCategory.TabIndex = 65
        Me.lblCategory.Text = "Category"
        Me.lblCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOwner
        '
        Me.lblOwner.AutoSize = True
        Me.lblOwner.BackColor = System.Drawing.Color.Transparent
        Me.lblOwner.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOwner.ForeColor = System.Drawing.Color.Black
        Me.lblOwner.Location = New System.Drawing.Point(8, 32)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(41, 17)
        Me.lblOwner.TabIndex = 64
        Me.lblOwner.Text = "Owner"
        Me.lblOwner.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.BackColor = System.Drawing.Color.Transparent
        Me.lblSubject.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubject.ForeColor = System.Drawing.Color.Black
        Me.lblSubject.Location = New System.Drawing.Point(8, 8)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(47, 17)
        Me.lblSubject.TabIndex = 63
        Me.lblSubject.Text = "Subject"
        Me.lblSubject.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboOwners
        '
        Me.cboOwners.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboOwners.Location = New System.Drawing.Point(72, 32)
        Me.cboOwners.Name = "cboOwners"
        Me.cboOwners.Size = New System.Drawing.Size(192, 21)
        Me.cboOwners.TabIndex = 1
        Me.cboOwners.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'TalneVioDataSet
        '
        Me.TalneVioDataSet.DataSetName = "ScheduleDataSet"
        Me.TalneVioDataSet.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'pnlAppointmentTime
        '
        Me.pnlAppointmentTime.BackColor = System.Drawing.SystemColors.Control
        Me.pnlAppointmentTime.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.pnlAppointmentTime.Controls.Add(Me.chkCompleted)
        Me.pnlAppointmentTime.Controls.Add(Me.chkPrivate)
        Me.pnlAppointmentTime.Controls.Add(Me.chkAllDayEvent)
        Me.pnlAppointmentTime.Controls.Add(Me.lblEndTime)
        Me.pnlAppointmentTime.Controls.Add(Me.lblStartTime)
        Me.pnlAppointmentTime.Controls.Add(Me.lblUniqueCode)
        Me.pnlAppointmentTime.Controls.Add(Me.jsccEndTime)
        Me.pnlAppointmentTime.Controls.Add(Me.jsccStartTime)
        Me.pnlAppointmentTime.Controls.Add(Me.jsccEndDate)
        Me.pnlAppointmentTime.Controls.Add(Me.jsccStartDate)
        Me.pnlAppointmentTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAppointmentTime.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.pnlAppointmentTime.Location = New System.Drawing.Point(0, 124)
        Me.pnlAppointmentTime.Name = "pnlAppointmentTime"
        Me.pnlAppointmentTime.Size = New System.Drawing.Size(520, 56)
        Me.pnlAppointmentTime.TabIndex = 504
        Me.pnlAppointmentTime.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'chkCompleted
        '
        Me.chkCompleted.BackColor = System.Drawing.Color.Transparent
        Me.chkCompleted.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCompleted.ForeColor = System.Drawing.Color.Black
        Me.chkCompleted.Location = New System.Drawing.Point(400, 0)
        Me.chkCompleted.Name = "chkCompleted"
        Me.chkCompleted.Size = New System.Drawing.Size(88, 16)
        Me.chkCompleted.TabIndex = 64
        Me.chkCompleted.Text = "Completed"
        '
        'chkPrivate
        '
        Me.chkPrivate.BackColor = System.Drawing.Color.Transparent
        Me.chkPrivate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPrivate.ForeColor = System.Drawing.Color.Black
        Me.chkPrivate.Location = New System.Drawing.Point(312, 0)
        Me.chkPrivate.Name = "chkPrivate"
        Me.chkPrivate.Size = New System.Drawing.Size(64, 16)
        Me.chkPrivate.TabIndex = 63
        Me.chkPrivate.Text = "Private"
        '
        'chkAllDayEvent
        '
        Me.chkAllDayEvent.BackColor = System.Drawing.Color.Transparent
        Me.chkAllDayEvent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllDayEvent.ForeColor = System.Drawing.Color.Black
        Me.chkAllDayEvent.Location = New System.Drawing.Point(312, 24)
        Me.chkAllDayEvent.Name = "chkAllDayEvent"
        Me.chkAllDayEvent.Size = New System.Drawing.Size(120, 16)
        Me.chkAllDayEvent.TabIndex = 8
        Me.chkAllDayEvent.Text = "All Day Event"
        '
        'lblEndTime
        '
        Me.lblEndTime.AutoSize = True
        Me.lblEndTime.BackColor = System.Drawing.Color.Transparent
        Me.lblEndTime.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndTime.ForeColor = System.Drawing.Color.Black
        Me.lblEndTime.Location = New System.Drawing.Point(8, 27)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(57, 17)
        Me.lblEndTime.TabIndex = 62
        Me.lblEndTime.Text = "End Time"
        Me.lblEndTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStartTime
        '
        Me.lblStartTime.AutoSize = True
        Me.lblStartTime.BackColor = System.Drawing.Color.Transparent
        Me.lblStartTime.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartTime.ForeColor = System.Drawing.Color.Black
        Me.lblStartTime.Location = New System.Drawing.Point(8, 3)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(64, 17)
        Me.lblStartTime.TabIndex = 61
        Me.lblStartTime.Text = "Start Time"
        Me.lblStartTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUniqueCode
        '
        Me.lblUniqueCode.AutoSize = True
        Me.lblUniqueCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUniqueCode.Location = New System.Drawing.Point(472, 32)
        Me.lblUniqueCode.Name = "lblUniqueCode"
        Me.lblUniqueCode.Size = New System.Drawing.Size(17, 17)
        Me.lblUniqueCode.TabIndex = 59
        Me.lblUniqueCode.Text = "uc"
        Me.lblUniqueCode.Visible = False
        '
        'jsccEndTime
        '
        Me.jsccEndTime.CustomFormat = "h:mm tt"
        Me.jsccEndTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        Me.jsccEndTime.EditStyle = Janus.Windows.CalendarCombo.EditStyle.Free
        Me.jsccEndTime.DropDownCalendar.FirstMonth = New Date(2006, 8, 1, 0, 0, 0, 0)
        Me.jsccEndTime.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.jsccEndTime.DropDownCalendar.Name = ""
        Me.jsccEndTime.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.jsccEndTime.DropDownCalendar.TabIndex = 0
        Me.jsccEndTime.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.jsccEndTime.Location = New System.Drawing.Point(200, 24)
        Me.jsccEndTime.Name = "jsccEndTime"
        Me.jsccEndTime.ShowDropDown = False
        Me.jsccEndTime.ShowUpDown = True
        Me.jsccEndTime.Size = New System.Drawing.Size(96, 21)
        Me.jsccEndTime.TabIndex = 10
        Me.jsccEndTime.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        Me.jsccEndTime.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'jsccStartTime
        '
        Me.jsccStartTime.CustomFormat = "h:mm tt"
        Me.jsccStartTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        Me.jsccStartTime.EditStyle = Janus.Windows.CalendarCombo.EditStyle.Free
        Me.jsccStartTime.DropDownCalendar.FirstMonth = New Date(2006, 8, 1, 0, 0, 0, 0)
        Me.jsccStartTime.DropDownCalendar.Location = New System.Drawing.Point(15, 35)
        Me.jsccStartTime.DropDownCalendar.Name = ""
        Me.jsccStartTime.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.jsccStartTime.DropDownCalendar.TabIndex = 0
        Me.jsccStartTime.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.jsccStartTime.Location = New System.Drawing.Point(200, 0)
        Me.jsccStartTime.Name = "jsccStartTime"
        Me.jsccStartTime.ShowDropDown = False
        Me.jsccStartTime.ShowUpDown = True
        Me.jsccStartTime.Size = New System.Drawing.Size(96, 21)
        Me.jsccStartTime.TabIndex = 7
        Me.jsccStartTime.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        Me.jsccStartTime.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'jsccEndDate
        '
        Me.jsccEndDate.DropDownCalendar.FirstMonth = New Date(2006, 8, 1, 0, 0, 0, 0)
        Me.jsccEndDate.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.jsccEndDate.DropDownCalendar.Name = ""
        Me.jsccEndDate.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.jsccEndDate.DropDownCalendar.TabIndex = 0
        Me.jsccEndDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.jsccEndDate.Location = New System.Drawing.Point(72, 24)
        Me.jsccEndDate.Name = "jsccEndDate"
        Me.jsccEndDate.Size = New System.Drawing.Size(120, 21)
        Me.jsccEndDate.TabIndex = 9
        Me.jsccEndDate.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        Me.jsccEndDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'jsccStartDate
        '
        Me.jsccStartDate.DropDownCalendar.FirstMonth = New Date(2006, 8, 1, 0, 0, 0, 0)
        Me.jsccStartDate.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.jsccStartDate.DropDownCalendar.Name = ""
        Me.jsccStartDate.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.jsccStartDate.DropDownCalendar.TabIndex = 0
        Me.jsccStartDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.jsccStartDate.Location = New System.Drawing.Point(72, 0)
        Me.jsccStartDate.Name = "jsccStartDate"
        Me.jsccStartDate.Size = New System.Drawing.Size(120, 21)
        Me.jsccStartDate.TabIndex = 6
        Me.jsccStartDate.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        Me.jsccStartDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'pnlRecurrenceInfo
        '
        Me.pnlRecurrenceInfo.BackColor = System.Drawing.SystemColors.Control
        Me.pnlRecurrenceInfo.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.pnlRecurrenceInfo.Controls.Add(Me.lblRecurrenceInfo)
        Me.pnlRecurrenceInfo.Controls.Add(Me.lblRecurrence)
        Me.pnlRecurrenceInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRecurrenceInfo.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.pnlRecurrenceInfo.Location = New System.Drawing.Point(0, 180)
        Me.pnlRecurrenceInfo.Name = "pnlRecurrenceInfo"
        Me.pnlRecurrenceInfo.Size = New System.Drawing.Size(520, 48)
        Me.pnlRecurrenceInfo.TabIndex = 501
        Me.pnlRecurrenceInfo.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblRecurrenceInfo
        '
        Me.lblRecurrenceInfo.AutoSize = True
        Me.lblRecurrenceInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblRecurrenceInfo.ForeColor = System.Drawing.Color.DarkOrchid
        Me.lblRecurrenceInfo.Location = New System.Drawing.Point(88, 16)
        Me.lblRecurrenceInfo.Name = "lblRecurrenceInfo"
        Me.lblRecurrenceInfo.Size = New System.Drawing.Size(0, 17)
        Me.lblRecurrenceInfo.TabIndex = 4
        Me.lblRecurrenceInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRecurrence
        '
        Me.lblRecurrence.BackColor = System.Drawing.Color.Transparent
        Me.lblRecurrence.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecurrence.ForeColor = System.Drawing.Color.Black
        Me.lblRecurrence.Location = New System.Drawing.Point(8, 16)
        Me.lblRecurrence.Name = "lblRecurrence"
        Me.lblRecurrence.Size = New System.Drawing.Size(72, 17)
        Me.lblRecurrence.TabIndex = 3
        Me.lblRecurrence.Text = "Recurrence"
        Me.lblRecurrence.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlInfo
        '
        Me.pnlInfo.BackColor = System.Drawing.SystemColors.Control
        Me.pnlInfo.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.pnlInfo.Controls.Add(Me.lblInfo)
        Me.pnlInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInfo.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.pnlInfo.Location = New System.Drawing.Point(0, 26)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(520, 35)
        Me.pnlInfo.TabIndex = 502
        Me.pnlInfo.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.lblInfo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblInfo.Location = New System.Drawing.Point(8, 8)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(504, 20)
        Me.lblInfo.TabIndex = 1
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlReminder
        '
        Me.pnlReminder.BackColor = System.Drawing.SystemColors.Control
        Me.pnlReminder.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.pnlReminder.Controls.Add(Me.lblNotes)
        Me.pnlReminder.Controls.Add(Me.lblRelatedItems)
        Me.pnlReminder.Controls.Add(Me.Label2)
        Me.pnlReminder.Controls.Add(Me.Label1)
        Me.pnlReminder.Controls.Add(Me.txtDescription)
        Me.pnlReminder.Controls.Add(Me.lvwRelatedProperties)
        Me.pnlReminder.Controls.Add(Me.lvwRelatedContacts)
        Me.pnlReminder.Controls.Add(Me.cmdRelatedProperties)
        Me.pnlReminder.Controls.Add(Me.cmdRelatedContacts)
        Me.pnlReminder.Controls.Add(Me.chkPopupReminder)
        Me.pnlReminder.Controls.Add(Me.chkEmailReminder)
        Me.pnlReminder.Controls.Add(Me.lblDateTimeEntered)
        Me.pnlReminder.Controls.Add(Me.lblWhoEntered)
        Me.pnlReminder.Controls.Add(Me.cboReminder)
        Me.pnlReminder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlReminder.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.pnlReminder.Location = New System.Drawing.Point(0, 228)
        Me.pnlReminder.Name = "pnlReminder"
        Me.pnlReminder.Size = New System.Drawing.Size(520, 334)
        Me.pnlReminder.TabIndex = 500
        Me.pnlReminder.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblNotes
        '
        Me.lblNotes.AutoSize = True
        Me.lblNotes.BackColor = System.Drawing.Color.Transparent
        Me.lblNotes.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotes.ForeColor = System.Drawing.Color.Black
        Me.lblNotes.Location = New System.Drawing.Point(235, 192)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(50, 20)
        Me.lblNotes.TabIndex = 38
        Me.lblNotes.Text = "Notes"
        Me.lblNotes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRelatedItems
        '
        Me.lblRelatedItems.AutoSize = True
        Me.lblRelatedItems.BackColor = System.Drawing.Color.Transparent
        Me.lblRelatedItems.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelatedItems.ForeColor = System.Drawing.Color.Black
        Me.lblRelatedItems.Location = New System.Drawing.Point(203, 96)
        Me.lblRelatedItems.Name = "lblRelatedItems"
        Me.lblRelatedItems.Size = New System.Drawing.Size(114, 20)
        Me.lblRelatedItems.TabIndex = 37
        Me.lblRelatedItems.Text = "Related Items"
        Me.lblRelatedItems.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(112, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(296, 1)
        Me.Label2.TabIndex = 34
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(112, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 1)
        Me.Label1.TabIndex = 33
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDescription.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDescription.AutoSize = False
        Me.txtDescription.Location = New System.Drawing.Point(10, 224)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(500, 104)
        Me.txtDescription.TabIndex = 15
        Me.txtDescription.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lvwRelatedProperties
        '
        Me.lvwRelatedProperties.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvwRelatedProperties.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwRelatedProperties.Location = New System.Drawing.Point(352, 120)
        Me.lvwRelatedProperties.Name = "lvwRelatedProperties"
        Me.lvwRelatedProperties.Size = New System.Drawing.Size(144, 54)
        Me.lvwRelatedProperties.TabIndex = 29
        '
        'lvwRelatedContacts
        '
        Me.lvwRelatedContacts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvwRelatedContacts.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwRelatedContacts.Location = New System.Drawing.Point(104, 120)
        Me.lvwRelatedContacts.Name = "lvwRelatedContacts"
        Me.lvwRelatedContacts.Size = New System.Drawing.Size(144, 54)
        Me.lvwRelatedContacts.TabIndex = 28
        '
        'cmdRelatedProperties
        '
        Me.cmdRelatedProperties.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRelatedProperties.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRelatedProperties.Location = New System.Drawing.Point(264, 120)
        Me.cmdRelatedProperties.Name = "cmdRelatedProperties"
        Me.cmdRelatedProperties.Size = New System.Drawing.Size(80, 25)
        Me.cmdRelatedProperties.TabIndex = 14
        Me.cmdRelatedProperties.Text = "Properties"
        '
        'cmdRelatedContacts
        '
        Me.cmdRelatedContacts.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRelatedContacts.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRelatedContacts.Location = New System.Drawing.Point(16, 120)
        Me.cmdRelatedContacts.Name = "cmdRelatedContacts"
        Me.cmdRelatedContacts.Size = New System.Drawing.Size(80, 25)
        Me.cmdRelatedContacts.TabIndex = 13
        Me.cmdRelatedContacts.Text = "Contacts"
        '
        'chkPopupReminder
        '
        Me.chkPopupReminder.BackColor = System.Drawing.Color.Transparent
        Me.chkPopupReminder.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPopupReminder.ForeColor = System.Drawing.Color.Black
        Me.chkPopupReminder.Location = New System.Drawing.Point(8, 22)
        Me.chkPopupReminder.Name = "chkPopupReminder"
        Me.chkPopupReminder.Size = New System.Drawing.Size(120, 23)
        Me.chkPopupReminder.TabIndex = 11
        Me.chkPopupReminder.Text = "Popup Reminder"
        '
        'chkEmailReminder
        '
        Me.chkEmailReminder.BackColor = System.Drawing.Color.Transparent
        Me.chkEmailReminder.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmailReminder.ForeColor = System.Drawing.Color.Black
        Me.chkEmailReminder.Location = New System.Drawing.Point(8, 56)
        Me.chkEmailReminder.Name = "chkEmailReminder"
        Me.chkEmailReminder.Size = New System.Drawing.Size(120, 23)
        Me.chkEmailReminder.TabIndex = 17
        Me.chkEmailReminder.Text = "Email Reminder"
        Me.chkEmailReminder.Visible = False
        '
        'lblDateTimeEntered
        '
        Me.lblDateTimeEntered.AutoSize = True
        Me.lblDateTimeEntered.BackColor = System.Drawing.Color.Transparent
        Me.lblDateTimeEntered.ForeColor = System.Drawing.Color.Black
        Me.lblDateTimeEntered.Location = New System.Drawing.Point(128, 96)
        Me.lblDateTimeEntered.Name = "lblDateTimeEntered"
        Me.lblDateTimeEntered.Size = New System.Drawing.Size(0, 17)
        Me.lblDateTimeEntered.TabIndex = 16
        Me.lblDateTimeEntered.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDateTimeEntered.Visible = False
        '
        'lblWhoEntered
        '
        Me.lblWhoEntered.AutoSize = True
        Me.lblWhoEntered.BackColor = System.Drawing.Color.Transparent
        Me.lblWhoEntered.ForeColor = System.Drawing.Color.Black
        Me.lblWhoEntered.Location = New System.Drawing.Point(128, 72)
        Me.lblWhoEntered.Name = "lblWhoEntered"
        Me.lblWhoEntered.Size = New System.Drawing.Size(0, 17)
        Me.lblWhoEntered.TabIndex = 15
        Me.lblWhoEntered.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblWhoEntered.Visible = False
        '
        'cboReminder
        '
        Me.cboReminder.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboReminder.Enabled = False
        Me.cboReminder.Location = New System.Drawing.Point(136, 24)
        Me.cboReminder.Name = "cboReminder"
        Me.cboReminder.Size = New System.Drawing.Size(120, 21)
        Me.cboReminder.TabIndex = 12
        Me.cboReminder.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'imageList1
        '
        Me.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'SQLSelectCommand1
        '
        Me.SQLSelectCommand1.CommandText = "SELECT AppointmentCategoryID, Description, Name, SmallIcon FROM AppointmentCatego" & _
            "ries"
        '
        'cmAppointmentForm
        '
        Me.cmAppointmentForm.BottomRebar = Me.BottomRebar1
        Me.cmAppointmentForm.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.cmAppointmentForm.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSave, Me.cmdDelete, Me.cmdRecurrence, Me.cmdRelatedUsers})
        Me.cmAppointmentForm.ContainerControl = Me
        Me.cmAppointmentForm.EditContextMenu.SetUseJanusEditMenu(Me.cboReminder, True)
        Me.cmAppointmentForm.Id = New System.Guid("ecc98c6e-2989-4636-acf9-9cbf07656e00")
        Me.cmAppointmentForm.ImageList = Me.imageList1
        Me.cmAppointmentForm.LeftRebar = Me.LeftRebar1
        Me.cmAppointmentForm.RightRebar = Me.RightRebar1
        Me.cmAppointmentForm.TopRebar = Me.TopRebar1
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.cmAppointmentForm
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.TabIndex = 0
        '
        'UiCommandBar1
        '
        Me.UiCommandBar1.CommandManager = Me.cmAppointmentForm
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSave1, Me.cmdSeparator1, Me.cmdDelete1, Me.cmdSeparator2, Me.cmdRecurrence1, Me.Separator2, Me.Separator1, Me.cmdRelatedUsers1})
        Me.UiCommandBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiCommandBar1.Key = "toolbar"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.Size = New System.Drawing.Size(378, 26)
        Me.UiCommandBar1.TabIndex = 0
        Me.UiCommandBar1.Text = "Standard"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'cmdRelatedUsers1
        '
        Me.cmdRelatedUsers1.Image = CType(resources.GetObject("cmdRelatedUsers1.Image"), System.Drawing.Image)
        Me.cmdRelatedUsers1.Key = "cmdRelatedUsers"
        Me.cmdRelatedUsers1.Name = "cmdRelatedUsers1"
        '
        'cmdRelatedUsers
        '
        Me.cmdRelatedUsers.Key = "cmdRelatedUsers"
        Me.cmdRelatedUsers.Name = "cmdRelatedUsers"
        Me.cmdRelatedUsers.Text = "Users"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.cmAppointmentForm
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.TabIndex = 0
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.cmAppointmentForm
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.TabIndex = 0
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.TopRebar1.CommandManager = Me.cmAppointmentForm
        Me.TopRebar1.Controls.Add(Me.UiCommandBar1)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(520, 26)
        Me.TopRebar1.TabIndex = 0
        '
        'AppointmentsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(520, 562)
        Me.Controls.Add(Me.pnlReminder)
        Me.Controls.Add(Me.pnlRecurrenceInfo)
        Me.Controls.Add(Me.pnlAppointmentTime)
        Me.Controls.Add(Me.pnlSubject)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.TopRebar1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(516, 452)
        Me.Name = "AppointmentsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Untitled - Appointment"
        CType(Me.pnlSubject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSubject.ResumeLayout(False)
        CType(Me.TalneVioDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAppointmentTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAppointmentTime.ResumeLayout(False)
        CType(Me.pnlRecurrenceInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRecurrenceInfo.ResumeLayout(False)
        CType(Me.pnlInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInfo.ResumeLayout(False)
        CType(Me.pnlReminder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlReminder.ResumeLayout(False)
        CType(Me.cmAppointmentForm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
