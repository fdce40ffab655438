Partial Class ToDoForm
    Inherits SRCustomControls.SRForm

#Region " Windows Form Designer generated code "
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

    Friend WithEvents imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TalneVioDataSet As SRBusinessLogic.TalneVioDataSet
    Friend WithEvents cmAppointmentForm As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents SQLSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents cmdSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDelete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSeparator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDelete1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSeparator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents lvwRelatedProperties As System.Windows.Forms.ListBox
    Friend WithEvents lvwRelatedContacts As System.Windows.Forms.ListBox
    Friend WithEvents cmdRelatedProperties As SRCustomControls.SRButton
    Friend WithEvents cmdRelatedContacts As SRCustomControls.SRButton
    Friend WithEvents cboCategories As SRCustomControls.SRUIComboBox
    Friend WithEvents cboOwners As SRCustomControls.SRUIComboBox
    Friend WithEvents cboPriorities As SRCustomControls.SRUIComboBox
    Friend WithEvents txtSubject As SRCustomControls.SRTextBox
    Friend WithEvents txtNotes As SRCustomControls.SRTextBox
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents jsccDueDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents jsccReminderTime As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents jsccReminderDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents jsccCompletedDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents BasePanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblRecurrenceInfo As SRCustomControls.SRLabel
    Friend WithEvents lblSubject As SRCustomControls.SRLabel
    Friend WithEvents lblDueDate As SRCustomControls.SRLabel
    Friend WithEvents lblPriority As SRCustomControls.SRLabel
    Friend WithEvents lblOwner As SRCustomControls.SRLabel
    Friend WithEvents chkCompleted As SRCustomControls.SRCheckBox
    Friend WithEvents chkPrivate As SRCustomControls.SRCheckBox
    Friend WithEvents lblCategory As SRCustomControls.SRLabel
    Friend WithEvents chkPopupReminder As SRCustomControls.SRCheckBox
    Friend WithEvents chkEmailReminder As SRCustomControls.SRCheckBox
    Friend WithEvents lblRelatedItems As SRCustomControls.SRLabelTitle
    Friend WithEvents lblNotes As SRCustomControls.SRLabelTitle
    Friend WithEvents cmdUsers As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdUsers1 As Janus.Windows.UI.CommandBars.UICommand
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ToDoForm))
        Me.TalneVioDataSet = New SRBusinessLogic.TalneVioDataSet
        Me.cmdSave = New Janus.Windows.UI.CommandBars.UICommand("cmdSave")
        Me.cmdDelete = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete")
        Me.cmdSave1 = New Janus.Windows.UI.CommandBars.UICommand("cmdSave")
        Me.cmdSeparator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdDelete1 = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete")
        Me.cmdSeparator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SQLSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.cmAppointmentForm = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.lvwRelatedProperties = New System.Windows.Forms.ListBox
        Me.lvwRelatedContacts = New System.Windows.Forms.ListBox
        Me.cmdRelatedProperties = New SRCustomControls.SRButton
        Me.cmdRelatedContacts = New SRCustomControls.SRButton
        Me.jsccDueDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.cboCategories = New SRCustomControls.SRUIComboBox
        Me.cboOwners = New SRCustomControls.SRUIComboBox
        Me.cboPriorities = New SRCustomControls.SRUIComboBox
        Me.txtSubject = New SRCustomControls.SRTextBox
        Me.txtNotes = New SRCustomControls.SRTextBox
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlSelectCommand2 = New System.Data.SqlClient.SqlCommand
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand
        Me.jsccReminderTime = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.jsccReminderDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.jsccCompletedDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.BasePanel = New Janus.Windows.EditControls.UIGroupBox
        Me.lblNotes = New SRCustomControls.SRLabelTitle
        Me.lblRelatedItems = New SRCustomControls.SRLabelTitle
        Me.chkPopupReminder = New SRCustomControls.SRCheckBox
        Me.chkEmailReminder = New SRCustomControls.SRCheckBox
        Me.lblDueDate = New SRCustomControls.SRLabel
        Me.lblPriority = New SRCustomControls.SRLabel
        Me.lblOwner = New SRCustomControls.SRLabel
        Me.chkCompleted = New SRCustomControls.SRCheckBox
        Me.chkPrivate = New SRCustomControls.SRCheckBox
        Me.lblCategory = New SRCustomControls.SRLabel
        Me.lblRecurrenceInfo = New SRCustomControls.SRLabel
        Me.lblSubject = New SRCustomControls.SRLabel
        Me.cmdUsers = New Janus.Windows.UI.CommandBars.UICommand("cmdUsers")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdUsers1 = New Janus.Windows.UI.CommandBars.UICommand("cmdUsers")
        CType(Me.TalneVioDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmAppointmentForm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.BasePanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BasePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TalneVioDataSet
        '
        Me.TalneVioDataSet.DataSetName = "ScheduleDataSet"
        Me.TalneVioDataSet.Locale = New System.Globalization.CultureInfo("en-US")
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
        'imageList1
        '
        Me.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'SQLSelectCommand1
        '
        Me.SQLSelectCommand1.CommandText = "SELECT AppointmentCategoryID, Description, Name, SmallIcon FROM AppointmentCateg" & _
        "ories"
        '
        'cmAppointmentForm
        '
        Me.cmAppointmentForm.BottomRebar = Me.BottomRebar1
        Me.cmAppointmentForm.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.cmAppointmentForm.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSave, Me.cmdDelete, Me.cmdUsers})
        Me.cmAppointmentForm.ContainerControl = Me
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
        Me.UiCommandBar1.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.CommandManager = Me.cmAppointmentForm
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSave1, Me.cmdSeparator1, Me.cmdDelete1, Me.cmdSeparator2, Me.Separator1, Me.cmdUsers1})
        Me.UiCommandBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiCommandBar1.Key = "toolbar"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.OriginalRowIndex = -1
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.Size = New System.Drawing.Size(270, 26)
        Me.UiCommandBar1.TabIndex = 0
        Me.UiCommandBar1.Text = "Standard"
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
        Me.TopRebar1.Size = New System.Drawing.Size(512, 26)
        Me.TopRebar1.TabIndex = 0
        '
        'lvwRelatedProperties
        '
        Me.lvwRelatedProperties.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvwRelatedProperties.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwRelatedProperties.Location = New System.Drawing.Point(360, 260)
        Me.lvwRelatedProperties.Name = "lvwRelatedProperties"
        Me.lvwRelatedProperties.Size = New System.Drawing.Size(144, 54)
        Me.lvwRelatedProperties.TabIndex = 98
        '
        'lvwRelatedContacts
        '
        Me.lvwRelatedContacts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvwRelatedContacts.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwRelatedContacts.Location = New System.Drawing.Point(104, 260)
        Me.lvwRelatedContacts.Name = "lvwRelatedContacts"
        Me.lvwRelatedContacts.Size = New System.Drawing.Size(144, 54)
        Me.lvwRelatedContacts.TabIndex = 97
        '
        'cmdRelatedProperties
        '
        Me.cmdRelatedProperties.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRelatedProperties.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRelatedProperties.Location = New System.Drawing.Point(276, 264)
        Me.cmdRelatedProperties.Name = "cmdRelatedProperties"
        Me.cmdRelatedProperties.Size = New System.Drawing.Size(80, 25)
        Me.cmdRelatedProperties.TabIndex = 11
        Me.cmdRelatedProperties.Text = "Properties"
        '
        'cmdRelatedContacts
        '
        Me.cmdRelatedContacts.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRelatedContacts.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRelatedContacts.Location = New System.Drawing.Point(12, 264)
        Me.cmdRelatedContacts.Name = "cmdRelatedContacts"
        Me.cmdRelatedContacts.Size = New System.Drawing.Size(80, 25)
        Me.cmdRelatedContacts.TabIndex = 10
        Me.cmdRelatedContacts.Text = "Contacts"
        '
        'jsccDueDate
        '
        '
        'jsccDueDate.DropDownCalendar
        '
        Me.jsccDueDate.DropDownCalendar.Location = New System.Drawing.Point(15, 35)
        Me.jsccDueDate.DropDownCalendar.Name = ""
        Me.jsccDueDate.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.jsccDueDate.DropDownCalendar.TabIndex = 0
        Me.jsccDueDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.jsccDueDate.Location = New System.Drawing.Point(72, 100)
        Me.jsccDueDate.Name = "jsccDueDate"
        Me.jsccDueDate.ShowNullButton = True
        Me.jsccDueDate.Size = New System.Drawing.Size(192, 21)
        Me.jsccDueDate.TabIndex = 6
        Me.jsccDueDate.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        Me.jsccDueDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'cboCategories
        '
        Me.cboCategories.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboCategories.Location = New System.Drawing.Point(332, 68)
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Size = New System.Drawing.Size(176, 21)
        Me.cboCategories.TabIndex = 2
        Me.cboCategories.VisualStyle = Janus.Windows.UI.VisualStyle.VS2005
        '
        'cboOwners
        '
        Me.cboOwners.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboOwners.Location = New System.Drawing.Point(72, 68)
        Me.cboOwners.Name = "cboOwners"
        Me.cboOwners.Size = New System.Drawing.Size(192, 21)
        Me.cboOwners.TabIndex = 1
        Me.cboOwners.Visible = False
        Me.cboOwners.VisualStyle = Janus.Windows.UI.VisualStyle.VS2005
        '
        'cboPriorities
        '
        Me.cboPriorities.BorderStyle = Janus.Windows.UI.BorderStyle.FlatBorder
        Me.cboPriorities.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboPriorities.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPriorities.Location = New System.Drawing.Point(72, 68)
        Me.cboPriorities.Name = "cboPriorities"
        Me.cboPriorities.Size = New System.Drawing.Size(192, 21)
        Me.cboPriorities.TabIndex = 3
        Me.cboPriorities.VisualStyle = Janus.Windows.UI.VisualStyle.VS2005
        '
        'txtSubject
        '
        Me.txtSubject.AutoScroll = False
        Me.txtSubject.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSubject.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSubject.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtSubject.Location = New System.Drawing.Point(72, 40)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(436, 21)
        Me.txtSubject.TabIndex = 0
        Me.txtSubject.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtSubject.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'txtNotes
        '
        Me.txtNotes.AutoScroll = False
        Me.txtNotes.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNotes.Location = New System.Drawing.Point(12, 360)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(496, 92)
        Me.txtNotes.TabIndex = 12
        Me.txtNotes.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SqlConnection1
        '
        Me.SqlConnection1.ConnectionString = "workstation id=workstation.example;packet size=4096;user id=sa;data source=""dbserver.example\msde" & _
        """;persist security info=True;initial catalog=RealEstate2002"
        '
        'SqlDataAdapter1
        '
        Me.SqlDataAdapter1.DeleteCommand = Me.SqlDeleteCommand1
        Me.SqlDataAdapter1.InsertCommand = Me.SqlInsertCommand1
        Me.SqlDataAdapter1.SelectCommand = Me.SqlSelectCommand2
        Me.SqlDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "tblToDoItems", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ToDoItemUC", "ToDoItemUC"), New System.Data.Common.DataColumnMapping("PriorityUC_FK", "PriorityUC_FK"), New System.Data.Common.DataColumnMapping("DueDateTime", "DueDateTime"), New System.Data.Common.DataColumnMapping("Subject", "Subject"), New System.Data.Common.DataColumnMapping("Notes", "Notes"), New System.Data.Common.DataColumnMapping("Completed", "Completed"), New System.Data.Common.DataColumnMapping("ReminderPopup", "ReminderPopup"), New System.Data.Common.DataColumnMapping("ReminderEmail", "ReminderEmail"), New System.Data.Common.DataColumnMapping("ReminderDateTime", "ReminderDateTime"), New System.Data.Common.DataColumnMapping("WhoEntered", "WhoEntered"), New System.Data.Common.DataColumnMapping("WhoModified", "WhoModified"), New System.Data.Common.DataColumnMapping("DateTimeEntered", "DateTimeEntered"), New System.Data.Common.DataColumnMapping("DateTimeModified", "DateTimeModified"), New System.Data.Common.DataColumnMapping("AppointmentCategoryUC_FK", "AppointmentCategoryUC_FK"), New System.Data.Common.DataColumnMapping("TableName", "TableName"), New System.Data.Common.DataColumnMapping("FieldName", "FieldName"), New System.Data.Common.DataColumnMapping("FieldValue", "FieldValue"), New System.Data.Common.DataColumnMapping("Private", "Private")})})
        Me.SqlDataAdapter1.UpdateCommand = Me.SqlUpdateCommand1
        '
        'SqlDeleteCommand1
        '
        Me.SqlDeleteCommand1.CommandText = "DELETE FROM tblToDoItems WHERE (ToDoItemUC = @Original_ToDoItemUC) AND (AppointmentCategoryUC_FK = @Original_AppointmentCategoryUC_FK OR @Original_AppointmentCategoryUC_FK IS NULL AND AppointmentCategoryUC_FK IS NULL) AND (Completed = @Original_Completed) AND (DateTimeEntered = @Original_DateTimeEntered OR @Original_DateTimeEntered IS NULL AND DateTimeEntered IS NULL) AND (DateTimeModified = @Original_DateTimeModified OR @Original_DateTimeModified IS NULL AND DateTimeModified IS NULL) AND (DueDateTime = @Original_DueDateTime OR @Original_DueDateTime IS NULL AND DueDateTime IS NULL) AND (FieldName = @Original_FieldName OR @Original_FieldName IS NULL AND FieldName IS NULL) AND (FieldValue = @Original_FieldValue OR @Original_FieldValue IS NULL AND FieldValue IS NULL) AND (PriorityUC_FK = @Original_PriorityUC_FK OR @Original_PriorityUC_FK IS NULL AND PriorityUC_FK IS NULL) AND (Private = @Original_Private) AND (ReminderDateTime = @Original_ReminderDateTime OR @Original_ReminderDateTime IS NULL AND ReminderDateTime IS NULL) AND (ReminderEmail = @Original_ReminderEmail) AND (ReminderPopup = @Original_ReminderPopup) AND (Subject = @Original_Subject OR @Original_Subject IS NULL AND Subject IS NULL) AND (TableName = @Original_TableName OR @Original_TableName IS NULL AND TableName IS NULL) AND (WhoEntered = @Original_WhoEntered OR @Original_WhoEntered IS NULL AND WhoEntered IS NULL) AND (WhoModified = @Original_WhoModified OR @Original_WhoModified IS NULL AND WhoModified IS NULL)"
        Me.SqlDeleteCommand1.Connection = Me.SqlConnection1
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_ToDoItemUC", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ToDoItemUC", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_AppointmentCategoryUC_FK", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AppointmentCategoryUC_FK", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Completed", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Completed", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_DateTimeEntered", System.Data.SqlDbType.DateTime, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DateTimeEntered", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_DateTimeModified", System.Data.SqlDbType.DateTime, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DateTimeModified", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_DueDateTime", System.Data.SqlDbType.DateTime, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DueDateTime", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_FieldName", System.Data.SqlDbType.NVarChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FieldName", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_FieldValue", System.Data.SqlDbType.NVarChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FieldValue", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_PriorityUC_FK", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PriorityUC_FK", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Private", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Private", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_ReminderDateTime", System.Data.SqlDbType.DateTime, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ReminderDateTime", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_ReminderEmail", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ReminderEmail", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_ReminderPopup", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ReminderPopup", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Subject", System.Data.SqlDbType.NVarChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Subject", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_TableName", System.Data.SqlDbType.NVarChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TableName", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_WhoEntered", System.Data.SqlDbType.VarChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WhoEntered", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_WhoModified", System.Data.SqlDbType.VarChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WhoModified", System.Data.DataRowVersion.Original, Nothing))
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = "INSERT INTO tblToDoItems(PriorityUC_FK, DueDateTime, Subject, Notes, Completed, ReminderPopup, ReminderEmail, ReminderDateTime, WhoEntered, WhoModified, DateTimeEntered, DateTimeModified, AppointmentCategoryUC_FK, TableName, FieldName, FieldValue, Private) VALUES (@PriorityUC_FK, @DueDateTime, @Subject, @Notes, @Completed, @ReminderPopup, @ReminderEmail, @ReminderDateTime, @WhoEntered, @WhoModified, @DateTimeEntered, @DateTimeModified, @AppointmentCategoryUC_FK, @TableName, @FieldName, @FieldValue, @Private); SELECT ToDoItemUC, PriorityUC_FK, DueDateTime, Subject, Notes, Completed, ReminderPopup, ReminderEmail, ReminderDateTime, WhoEntered, WhoModified, DateTimeEntered, DateTimeModified, AppointmentCategoryUC_FK, TableName, FieldName, FieldValue, Private FROM tblToDoItems WHERE (ToDoItemUC = @@IDENTITY)"
        Me.SqlInsertCommand1.Connection = Me.SqlConnection1
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriorityUC_FK", System.Data.SqlDbType.Int, 4, "PriorityUC_FK"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@DueDateTime", System.Data.SqlDbType.DateTime, 4, "DueDateTime"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Subject", System.Data.SqlDbType.NVarChar, 255, "Subject"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Notes", System.Data.SqlDbType.NVarChar, 1073741823, "Notes"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Completed", System.Data.SqlDbType.Bit, 1, "Completed"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ReminderPopup", System.Data.SqlDbType.Bit, 1, "ReminderPopup"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ReminderEmail", System.Data.SqlDbType.Bit, 1, "ReminderEmail"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ReminderDateTime", System.Data.SqlDbType.DateTime, 4, "ReminderDateTime"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@WhoEntered", System.Data.SqlDbType.VarChar, 100, "WhoEntered"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@WhoModified", System.Data.SqlDbType.VarChar, 100, "WhoModified"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@DateTimeEntered", System.Data.SqlDbType.DateTime, 4, "DateTimeEntered"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@DateTimeModified", System.Data.SqlDbType.DateTime, 4, "DateTimeModified"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@AppointmentCategoryUC_FK", System.Data.SqlDbType.Int, 4, "AppointmentCategoryUC_FK"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@TableName", System.Data.SqlDbType.NVarChar, 255, "TableName"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@FieldName", System.Data.SqlDbType.NVarChar, 255, "FieldName"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@FieldValue", System.Data.SqlDbType.NVarChar, 255, "FieldValue"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Private", System.Data.SqlDbType.Bit, 1, "Private"))
        '
        'SqlSelectCommand2
        '
        Me.SqlSelectCommand2.CommandText = "SELECT ToDoItemUC, PriorityUC_FK, DueDateTime, Subject, Notes, Completed, ReminderPopup, ReminderEmail, ReminderDateTime, WhoEntered, WhoModified, DateTimeEntered, DateTimeModified, AppointmentCategoryUC_FK, TableName, FieldName, FieldValue, Private FROM tblToDoItems"
        Me.SqlSelectCommand2.Connection = Me.SqlConnection1
        '
        'SqlUpdateCommand1
        '
        Me.SqlUpdateCommand1.CommandText = "UPDATE tblToDoItems SET PriorityUC_FK = @PriorityUC_FK, DueDateTime = @DueDateTime, Subject = @Subject, Notes = @Notes, Completed = @Completed, ReminderPopup = @ReminderPopup, ReminderEmail = @ReminderEmail, ReminderDateTime = @ReminderDateTime, WhoEntered = @WhoEntered, WhoModified = @WhoModified, DateTimeEntered = @DateTimeEntered, DateTimeModified = @DateTimeModified, AppointmentCategoryUC_FK = @AppointmentCategoryUC_FK, TableName = @TableName, FieldName = @FieldName, FieldValue = @FieldValue, Private = @Private WHERE (ToDoItemUC = @Original_ToDoItemUC) AND (AppointmentCategoryUC_FK = @Original_AppointmentCategoryUC_FK OR @Original_AppointmentCategoryUC_FK IS NULL AND AppointmentCategoryUC_FK IS NULL) AND (Completed = @Original_Completed) AND (DateTimeEntered = @Original_DateTimeEntered OR @Original_DateTimeEntered IS NULL AND DateTimeEntered IS NULL) AND (DateTimeModified = @Original_DateTimeModified OR @Original_DateTimeModified IS NULL AND DateTimeModified IS NULL) AND (DueDateTime = @Original_DueDateTime OR @Original_DueDateTime IS NULL AND DueDateTime IS NULL) AND (FieldName = @Original_FieldName OR @Original_FieldName IS NULL AND FieldName IS NULL) AND (FieldValue = @Original_FieldValue OR @Original_FieldValue IS NULL AND FieldValue IS NULL) AND (PriorityUC_FK = @Original_PriorityUC_FK OR @Original_PriorityUC_FK IS NULL AND PriorityUC_FK IS NULL) AND (Private = @Original_Private) AND (ReminderDateTime = @Original_ReminderDateTime OR @Original_ReminderDateTime IS NULL AND ReminderDateTime IS NULL) AND (ReminderEmail = @Original_ReminderEmail) AND (ReminderPopup = @Original_ReminderPopup) AND (Subject = @Original_Subject OR @Original_Subject IS NULL AND Subject IS NULL) AND (TableName = @Original_TableName OR @Original_TableName IS NULL AND TableName IS NULL) AND (WhoEntered = @Original_WhoEntered OR @Original_WhoEntered IS NULL AND WhoEntered IS NULL) AND (WhoModified = @Original_WhoModified OR @Original_WhoModified IS NULL AND WhoModified IS NULL); SELECT ToDoItemUC, PriorityUC_FK, DueDateTime, Subject, Notes, Completed, ReminderPopup, ReminderEmail, ReminderDateTime, WhoEntered, WhoModified, DateTimeEntered, DateTimeModified, AppointmentCategoryUC_FK, TableName, FieldName, FieldValue, Private FROM tblToDoItems WHERE (ToDoItemUC = @ToDoItemUC)"
        Me.SqlUpdateCommand1.Connection = Me.SqlConnection1
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriorityUC_FK", System.Data.SqlDbType.Int, 4, "PriorityUC_FK"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@DueDateTime", System.Data.SqlDbType.DateTime, 4, "DueDateTime"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Subject", System.Data.SqlDbType.NVarChar, 255, "Subject"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Notes", System.Data.SqlDbType.NVarChar, 1073741823, "Notes"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Completed", System.Data.SqlDbType.Bit, 1, "Completed"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ReminderPopup", System.Data.SqlDbType.Bit, 1, "ReminderPopup"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ReminderEmail", System.Data.SqlDbType.Bit, 1, "ReminderEmail"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ReminderDateTime", System.Data.SqlDbType.DateTime, 4, "ReminderDateTime"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@WhoEntered", System.Data.SqlDbType.VarChar, 100, "WhoEntered"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@WhoModified", System.Data.SqlDbType.VarChar, 100, "WhoModified"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@DateTimeEntered", System.Data.SqlDbType.DateTime, 4, "DateTimeEntered"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@DateTimeModified", System.Data.SqlDbType.DateTime, 4, "DateTimeModified"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@AppointmentCategoryUC_FK", System.Data.SqlDbType.Int, 4, "AppointmentCategoryUC_FK"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@TableName", System.Data.SqlDbType.NVarChar, 255, "TableName"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@FieldName", System.Data.SqlDbType.NVarChar, 255, "FieldName"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@FieldValue", System.Data.SqlDbType.NVarChar, 255, "FieldValue"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Private", System.Data.SqlDbType.Bit, 1, "Private"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_ToDoItemUC", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ToDoItemUC", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_AppointmentCategoryUC_FK", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AppointmentCategoryUC_FK", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Completed", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Completed", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_DateTimeEntered", System.Data.SqlDbType.DateTime, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DateTimeEntered", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_DateTimeModified", System.Data.SqlDbType.DateTime, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DateTimeModified", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_DueDateTime", System.Data.SqlDbType.DateTime, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DueDateTime", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_FieldName", System.Data.SqlDbType.NVarChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FieldName", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_FieldValue", System.Data.SqlDbType.NVarChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FieldValue", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_PriorityUC_FK", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PriorityUC_FK", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Private", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Private", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_ReminderDateTime", System.Data.SqlDbType.DateTime, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ReminderDateTime", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_ReminderEmail", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ReminderEmail", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_ReminderPopup", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ReminderPopup", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Subject", System.Data.SqlDbType.NVarChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Subject", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_TableName", System.Data.SqlDbType.NVarChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TableName", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_WhoEntered", System.Data.SqlDbType.VarChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WhoEntered", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_WhoModified", System.Data.SqlDbType.VarChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WhoModified", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ToDoItemUC", System.Data.SqlDbType.Int, 4, "ToDoItemUC"))
        '
        'jsccReminderTime
        '
        Me.jsccReminderTime.CustomFormat = "h:mm tt"
        Me.jsccReminderTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        Me.jsccReminderTime.EditStyle = Janus.Windows.CalendarCombo.EditStyle.Free
        '
        'jsccReminderTime.DropDownCalendar
        '
        Me.jsccReminderTime.DropDownCalendar.Location = New System.Drawing.Point(15, 35)
        Me.jsccReminderTime.DropDownCalendar.Name = ""
        Me.jsccReminderTime.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.jsccReminderTime.DropDownCalendar.TabIndex = 0
        Me.jsccReminderTime.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.jsccReminderTime.Enabled = False
        Me.jsccReminderTime.Location = New System.Drawing.Point(272, 172)
        Me.jsccReminderTime.Name = "jsccReminderTime"
        Me.jsccReminderTime.ShowDropDown = False
        Me.jsccReminderTime.ShowUpDown = True
        Me.jsccReminderTime.Size = New System.Drawing.Size(96, 21)
        Me.jsccReminderTime.TabIndex = 9
        Me.jsccReminderTime.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        Me.jsccReminderTime.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'jsccReminderDate
        '
        '
        'jsccReminderDate.DropDownCalendar
        '
        Me.jsccReminderDate.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.jsccReminderDate.DropDownCalendar.Name = ""
        Me.jsccReminderDate.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.jsccReminderDate.DropDownCalendar.TabIndex = 0
        Me.jsccReminderDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.jsccReminderDate.Enabled = False
        Me.jsccReminderDate.Location = New System.Drawing.Point(144, 172)
        Me.jsccReminderDate.Name = "jsccReminderDate"
        Me.jsccReminderDate.Size = New System.Drawing.Size(120, 21)
        Me.jsccReminderDate.TabIndex = 8
        Me.jsccReminderDate.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        Me.jsccReminderDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(108, 224)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 1)
        Me.Label1.TabIndex = 111
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(108, 328)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(296, 1)
        Me.Label2.TabIndex = 112
        '
        'jsccCompletedDate
        '
        '
        'jsccCompletedDate.DropDownCalendar
        '
        Me.jsccCompletedDate.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.jsccCompletedDate.DropDownCalendar.Name = ""
        Me.jsccCompletedDate.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.jsccCompletedDate.DropDownCalendar.TabIndex = 0
        Me.jsccCompletedDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.jsccCompletedDate.Enabled = False
        Me.jsccCompletedDate.Location = New System.Drawing.Point(364, 124)
        Me.jsccCompletedDate.Name = "jsccCompletedDate"
        Me.jsccCompletedDate.ShowNullButton = True
        Me.jsccCompletedDate.Size = New System.Drawing.Size(144, 21)
        Me.jsccCompletedDate.TabIndex = 115
        Me.jsccCompletedDate.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        Me.jsccCompletedDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'BasePanel
        '
        Me.BasePanel.BackColor = System.Drawing.SystemColors.Control
        Me.BasePanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.BasePanel.Controls.Add(Me.lblNotes)
        Me.BasePanel.Controls.Add(Me.lblRelatedItems)
        Me.BasePanel.Controls.Add(Me.chkPopupReminder)
        Me.BasePanel.Controls.Add(Me.chkEmailReminder)
        Me.BasePanel.Controls.Add(Me.lblDueDate)
        Me.BasePanel.Controls.Add(Me.lblPriority)
        Me.BasePanel.Controls.Add(Me.lblOwner)
        Me.BasePanel.Controls.Add(Me.chkCompleted)
        Me.BasePanel.Controls.Add(Me.chkPrivate)
        Me.BasePanel.Controls.Add(Me.lblCategory)
        Me.BasePanel.Controls.Add(Me.lblRecurrenceInfo)
        Me.BasePanel.Controls.Add(Me.lblSubject)
        Me.BasePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BasePanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BasePanel.Location = New System.Drawing.Point(0, 26)
        Me.BasePanel.Name = "BasePanel"
        Me.BasePanel.Size = New System.Drawing.Size(512, 434)
        Me.BasePanel.TabIndex = 502
        Me.BasePanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblNotes
        '
        Me.lblNotes.AutoSize = True
        Me.lblNotes.BackColor = System.Drawing.Color.Transparent
        Me.lblNotes.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotes.ForeColor = System.Drawing.Color.Black
        Me.lblNotes.Location = New System.Drawing.Point(228, 310)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(50, 20)
        Me.lblNotes.TabIndex = 513
        Me.lblNotes.Text = "Notes"
        Me.lblNotes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRelatedItems
        '
        Me.lblRelatedItems.AutoSize = True
        Me.lblRelatedItems.BackColor = System.Drawing.Color.Transparent
        Me.lblRelatedItems.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelatedItems.ForeColor = System.Drawing.Color.Black
        Me.lblRelatedItems.Location = New System.Drawing.Point(199, 207)
        Me.lblRelatedItems.Name = "lblRelatedItems"
        Me.lblRelatedItems.Size = New System.Drawing.Size(114, 20)
        Me.lblRelatedItems.TabIndex = 512
        Me.lblRelatedItems.Text = "Related Items"
        Me.lblRelatedItems.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkPopupReminder
        '
        Me.chkPopupReminder.BackColor = System.Drawing.Color.Transparent
        Me.chkPopupReminder.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPopupReminder.ForeColor = System.Drawing.Color.Black
        Me.chkPopupReminder.Location = New System.Drawing.Point(22, 130)
        Me.chkPopupReminder.Name = "chkPopupReminder"
        Me.chkPopupReminder.Size = New System.Drawing.Size(120, 23)
        Me.chkPopupReminder.TabIndex = 510
        Me.chkPopupReminder.Text = "Popup Reminder"
        '
        'chkEmailReminder
        '
        Me.chkEmailReminder.BackColor = System.Drawing.Color.Transparent
        Me.chkEmailReminder.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmailReminder.ForeColor = System.Drawing.Color.Black
        Me.chkEmailReminder.Location = New System.Drawing.Point(22, 156)
        Me.chkEmailReminder.Name = "chkEmailReminder"
        Me.chkEmailReminder.Size = New System.Drawing.Size(120, 23)
        Me.chkEmailReminder.TabIndex = 511
        Me.chkEmailReminder.Text = "Email Reminder"
        Me.chkEmailReminder.Visible = False
        '
        'lblDueDate
        '
        Me.lblDueDate.AutoSize = True
        Me.lblDueDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDueDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDueDate.ForeColor = System.Drawing.Color.Black
        Me.lblDueDate.Location = New System.Drawing.Point(8, 74)
        Me.lblDueDate.Name = "lblDueDate"
        Me.lblDueDate.Size = New System.Drawing.Size(58, 17)
        Me.lblDueDate.TabIndex = 509
        Me.lblDueDate.Text = "Due Date"
        Me.lblDueDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPriority
        '
        Me.lblPriority.AutoSize = True
        Me.lblPriority.BackColor = System.Drawing.Color.Transparent
        Me.lblPriority.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPriority.ForeColor = System.Drawing.Color.Black
        Me.lblPriority.Location = New System.Drawing.Point(10, 46)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.Size = New System.Drawing.Size(45, 17)
        Me.lblPriority.TabIndex = 508
        Me.lblPriority.Text = "Priority"
        Me.lblPriority.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOwner
        '
        Me.lblOwner.AutoSize = True
        Me.lblOwner.BackColor = System.Drawing.Color.Transparent
        Me.lblOwner.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOwner.ForeColor = System.Drawing.Color.Black
        Me.lblOwner.Location = New System.Drawing.Point(10, 44)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(41, 17)
        Me.lblOwner.TabIndex = 506
        Me.lblOwner.Text = "Owner"
        Me.lblOwner.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkCompleted
        '
        Me.chkCompleted.BackColor = System.Drawing.Color.Transparent
        Me.chkCompleted.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCompleted.ForeColor = System.Drawing.Color.Black
        Me.chkCompleted.Location = New System.Drawing.Point(418, 74)
        Me.chkCompleted.Name = "chkCompleted"
        Me.chkCompleted.Size = New System.Drawing.Size(88, 17)
        Me.chkCompleted.TabIndex = 505
        Me.chkCompleted.Text = "Completed"
        '
        'chkPrivate
        '
        Me.chkPrivate.BackColor = System.Drawing.Color.Transparent
        Me.chkPrivate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPrivate.ForeColor = System.Drawing.Color.Black
        Me.chkPrivate.Location = New System.Drawing.Point(272, 74)
        Me.chkPrivate.Name = "chkPrivate"
        Me.chkPrivate.Size = New System.Drawing.Size(64, 17)
        Me.chkPrivate.TabIndex = 504
        Me.chkPrivate.Text = "Private"
        '
        'lblCategory
        '
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategory.ForeColor = System.Drawing.Color.Black
        Me.lblCategory.Location = New System.Drawing.Point(272, 40)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(56, 23)
        Me.lblCategory.TabIndex = 507
        Me.lblCategory.Text = "Category"
        Me.lblCategory.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.BackColor = System.Drawing.Color.Transparent
        Me.lblSubject.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubject.ForeColor = System.Drawing.Color.Black
        Me.lblSubject.Location = New System.Drawing.Point(8, 16)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(47, 17)
        Me.lblSubject.TabIndex = 503
        Me.lblSubject.Text = "Subject"
        Me.lblSubject.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdUsers
        '
        Me.cmdUsers.Key = "cmdUsers"
        Me.cmdUsers.Name = "cmdUsers"
        Me.cmdUsers.Text = "Users"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'cmdUsers1
        '
        Me.cmdUsers1.Image = CType(resources.GetObject("cmdUsers1.Image"), System.Drawing.Image)
        Me.cmdUsers1.Key = "cmdUsers"
        Me.cmdUsers1.Name = "cmdUsers1"
        '
        'ToDoForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(512, 458)
        Me.Controls.Add(Me.jsccCompletedDate)
        Me.Controls.Add(Me.cmdRelatedProperties)
        Me.Controls.Add(Me.cmdRelatedContacts)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.jsccReminderTime)
        Me.Controls.Add(Me.jsccReminderDate)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.lvwRelatedProperties)
        Me.Controls.Add(Me.lvwRelatedContacts)
        Me.Controls.Add(Me.jsccDueDate)
        Me.Controls.Add(Me.cboCategories)
        Me.Controls.Add(Me.cboPriorities)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.BasePanel)
        Me.Controls.Add(Me.cboOwners)
        Me.Controls.Add(Me.TopRebar1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(516, 452)
        Me.Name = "ToDoForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Untitled - To Do"
        CType(Me.TalneVioDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmAppointmentForm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.BasePanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BasePanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
