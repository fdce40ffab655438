<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class AppointmentsView
    Inherits TalneVio.ScheduleView

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cmdDayView As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdWorkWeek As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdWeek As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdMonth As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDayView1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdWorkWeek1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdWeek1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdMonth1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiCommandBar2 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents File1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFile As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdView As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDayView2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdWorkWeek2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdWeek2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdMonth2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPageSetup As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPageSetup1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdView1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPageSetup2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents TalneVioDataSet1 As TalneVioDataSet
    Friend WithEvents imgAppointment As System.Windows.Forms.ImageList
    Friend WithEvents cmdToday As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdToday1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdToday2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AppointmentsView))
        Dim ScheduleLayout1 As Janus.Windows.Schedule.ScheduleLayout = New Janus.Windows.Schedule.ScheduleLayout
        Me.TalneVioDataSet1 = New SRBusinessLogic.TalneVioDataSet
        Me.cmdDayView = New Janus.Windows.UI.CommandBars.UICommand("cmdDayView")
        Me.cmdWorkWeek = New Janus.Windows.UI.CommandBars.UICommand("cmdWorkWeek")
        Me.cmdWeek = New Janus.Windows.UI.CommandBars.UICommand("cmdWeek")
        Me.cmdMonth = New Janus.Windows.UI.CommandBars.UICommand("cmdMonth")
        Me.cmdDayView1 = New Janus.Windows.UI.CommandBars.UICommand("cmdDayView")
        Me.cmdWorkWeek1 = New Janus.Windows.UI.CommandBars.UICommand("cmdWorkWeek")
        Me.cmdWeek1 = New Janus.Windows.UI.CommandBars.UICommand("cmdWeek")
        Me.cmdMonth1 = New Janus.Windows.UI.CommandBars.UICommand("cmdMonth")
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.cmdPageSetup2 = New Janus.Windows.UI.CommandBars.UICommand("cmdPageSetup")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdToday1 = New Janus.Windows.UI.CommandBars.UICommand("cmdToday")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UiCommandBar2 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.File1 = New Janus.Windows.UI.CommandBars.UICommand("cmdFile")
        Me.cmdView1 = New Janus.Windows.UI.CommandBars.UICommand("cmdView")
        Me.cmdFile = New Janus.Windows.UI.CommandBars.UICommand("cmdFile")
        Me.cmdPageSetup1 = New Janus.Windows.UI.CommandBars.UICommand("cmdPageSetup")
        Me.cmdView = New Janus.Windows.UI.CommandBars.UICommand("cmdView")
        Me.cmdToday2 = New Janus.Windows.UI.CommandBars.UICommand("cmdToday")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdDayView2 = New Janus.Windows.UI.CommandBars.UICommand("cmdDayView")
        Me.cmdWorkWeek2 = New Janus.Windows.UI.CommandBars.UICommand("cmdWorkWeek")
        Me.cmdWeek2 = New Janus.Windows.UI.CommandBars.UICommand("cmdWeek")
        Me.cmdMonth2 = New Janus.Windows.UI.CommandBars.UICommand("cmdMonth")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdPageSetup = New Janus.Windows.UI.CommandBars.UICommand("cmdPageSetup")
        Me.imgAppointment = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdToday = New Janus.Windows.UI.CommandBars.UICommand("cmdToday")
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Schedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TalneVioDataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'LeftRebar1
        '
        Me.LeftRebar1.Name = "LeftRebar1"
        '
        'BottomRebar1
        '
        Me.BottomRebar1.Name = "BottomRebar1"
        '
        'TopRebar1
        '
        Me.TopRebar1.BackColor = System.Drawing.SystemColors.Window
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1, Me.UiCommandBar2})
        Me.TopRebar1.Controls.Add(Me.UiCommandBar1)
        Me.TopRebar1.Controls.Add(Me.UiCommandBar2)
        Me.TopRebar1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(576, 50)
        '
        'RightRebar1
        '
        Me.RightRebar1.Name = "RightRebar1"
        '
        'commandManager
        '
        Me.commandManager.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1, Me.UiCommandBar2})
        Me.commandManager.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdToday, Me.cmdDayView, Me.cmdWorkWeek, Me.cmdWeek, Me.cmdMonth, Me.cmdFile, Me.cmdView, Me.cmdPageSetup})
        Me.commandManager.EditContextMenu.SetUseJanusEditMenu(Me.Schedule, True)
        Me.commandManager.ImageList = Me.ImageList1
        '
        'Schedule
        '
        Me.Schedule.AllowAppointmentDrag = CType(5, Janus.Windows.Schedule.AllowAppointmentDrag)
        Me.Schedule.AppointmentSettingsMember = "AppointmentLayout"
        Me.Schedule.DataMember = "tblCalendarItems"
        Me.Schedule.DataSource = Me.TalneVioDataSet1
        Me.Schedule.Date = New Date(2005, 6, 27, 0, 0, 0, 0)
        Me.Schedule.Dates.Add(New Date(2005, 6, 27, 0, 0, 0, 0))
        Me.Schedule.DescriptionMember = "Notes"
        ScheduleLayout1.DataMember = "tblCalendarItems"
        ScheduleLayout1.DataSource = Me.TalneVioDataSet1
        ScheduleLayout1.LayoutString = "<ScheduleLayoutData><Fields Collection=""true""><Field0 ID=""AppointmentsUC"">" & _
        "<DataMember>AppointmentsUC</DataMember><Key>AppointmentsUC</Key><TypeCode>Int32<" & _
        "/TypeCode></Field0><Field1 ID=""PriorityUC_FK""><DataMember>PriorityUC_FK</DataM" & _
        "ember><Key>PriorityUC_FK</Key><TypeCode>Int32</TypeCode></Field1><Field2 ID=""St" & _
        "artDateTime""><DataMember>StartDateTime</DataMember><Key>StartDateTime</Key><Typ" & _
        "eCode>DateTime</TypeCode></Field2><Field3 ID=""EndDateTime""><DataMember>EndDate" & _
        "Time</DataMember><Key>EndDateTime</Key><TypeCode>DateTime</TypeCode></Field3><Fi" & _
        "eld4 ID=""AllDayEvent""><DataMember>AllDayEvent</DataMember><Key>AllDayEvent</Ke" & _
        "y><TypeCode>Boolean</TypeCode></Field4><Field5 ID=""Subject""><DataMember>Sub" & _
        "ject</DataMember><Key>Subject</Key></Field5><Field6 ID=""Notes""><DataMember>Not" & _
        "es</DataMember><Key>Notes</Key></Field6><Field7 ID=""Completed""><DataMember>Com" & _
        "pleted</DataMember><Key>Completed</Key><TypeCode>Boolean</TypeCode></Field7><Fie" & _
        "ld8 ID=""ReminderPopup""><DataMember>ReminderPopup</DataMember><Key>ReminderPopu" & _
        "p</Key><TypeCode>Boolean</TypeCode></Field8><Field9 ID=""ReminderEmail""><DataMe" & _
        "mber>ReminderEmail</DataMember><Key>ReminderEmail</Key><TypeCode>Boolean</TypeCo" & _
        "de></Field9><Field10 ID=""WhoEntered""><DataMember>WhoEntered</DataMember><Key>Wh" & _
        "oEntered</Key></Field10><Field11 ID=""WhoModified""><DataMember>WhoModified</Data" & _
        "Member><Key>WhoModified</Key></Field11><Field12 ID=""DateTimeEntered""><DataMembe" & _
        "r>DateTimeEntered</DataMember><Key>DateTimeEntered</Key><TypeCode>DateTime</TypeC" & _
        "ode></Field12><Field13 ID=""DateTimeModified""><DataMember>DateTimeModified</Data" & _
        "Member><Key>DateTimeModified</Key><TypeCode>DateTime</TypeCode></Field13><Field1" & _
        "4 ID=""Private""><DataMember>Private</DataMember><Key>Private</Key><TypeCode>Bool" & _
        "ean</TypeCode></Field14><Field15 ID=""RecurrencePattern""><DataMember>Recurrence" & _
        "Pattern</DataMember><Key>RecurrencePattern</Key></Field15><Field16 ID=""Appointme" & _
        "ntLayout""><DataMember>AppointmentLayout</DataMember><Key>AppointmentLayout</Key>" & _
        "</Field16><Field17 ID=""AppointmentCategoryUC_FK""><DataMember>AppointmentCatego" & _
        "ryUC_FK</DataMember><Key>AppointmentCategoryUC_FK</Key><TypeCode>Int32</TypeCode" & _
        "></Field17><Field18 ID=""ItemType""><DataMember>ItemType</DataMember><Key>ItemTy" & _
        "pe</Key></Field18><Field19 ID=""DueDateTime""><DataMember>DueDate</DataMember><K" & _
        "ey>DueDateTime</Key><TypeCode>DateTime</TypeCode></Field19><Field20 ID=""UserId"">" & _
        "<DataMember>UserId</DataMember><Key>UserId</Key></Field20></Fields><StartTimeMem" & _
        "ber>StartDateTime</StartTimeMember><EndTimeMember>EndDateTime</EndTimeMember><Te" & _
        "xtMember>Subject</TextMember><OwnerMember>UserId</OwnerMember><MultiOwner>True</" & _
        "MultiOwner></ScheduleLayoutData>"
        Me.Schedule.DesignTimeLayout = ScheduleLayout1
        Me.Schedule.EndTimeMember = "EndDateTime"
        Me.Schedule.GridLineColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.Schedule.ImageList = Me.imgAppointment
        Me.Schedule.Location = New System.Drawing.Point(0, 50)
        Me.Schedule.MultiOwner = True
        Me.Schedule.Name = "Schedule"
        Me.Schedule.OwnerMember = "UserId"
        Me.Schedule.RecurrenceInfoMember = "RecurrencePattern"
        Me.Schedule.ShowOwnersHeader = False
        Me.Schedule.Size = New System.Drawing.Size(576, 590)
        Me.Schedule.StartTimeMember = "StartDateTime"
        Me.Schedule.TextMember = "Subject"
        '
        'TalneVioDataSet1
        '
        Me.TalneVioDataSet1.DataSetName = "TalneVioDataSet"
        Me.TalneVioDataSet1.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'cmdDayView
        '
        Me.cmdDayView.Checked = Janus.Windows.UI.InheritableBoolean.True
        Me.cmdDayView.CommandStyle = CType(2, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.cmdDayView.Image = CType(resources.GetObject("cmdDayView.Image"), System.Drawing.Image)
        Me.cmdDayView.Key = "cmdDayView"
        Me.cmdDayView.Name = "cmdDayView"
        Me.cmdDayView.Text = "Day"
        '
        'cmdWorkWeek
        '
        Me.cmdWorkWeek.CommandStyle = CType(2, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.cmdWorkWeek.Image = CType(resources.GetObject("cmdWorkWeek.Image"), System.Drawing.Image)
        Me.cmdWorkWeek.Key = "cmdWorkWeek"
        Me.cmdWorkWeek.Name = "cmdWorkWeek"
        Me.cmdWorkWeek.Text = "Work Week"
        '
        'cmdWeek
        '
        Me.cmdWeek.CommandStyle = CType(2, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.cmdWeek.Image = CType(resources.GetObject("cmdWeek.Image"), System.Drawing.Image)
        Me.cmdWeek.Key = "cmdWeek"
        Me.cmdWeek.Name = "cmdWeek"
        Me.cmdWeek.Text = "Week"
        '
        'cmdMonth
        '
        Me.cmdMonth.CommandStyle = CType(2, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.cmdMonth.Image = CType(resources.GetObject("cmdMonth.Image"), System.Drawing.Image)
        Me.cmdMonth.Key = "cmdMonth"
        Me.cmdMonth.Name = "cmdMonth"
        Me.cmdMonth.Text = "Month"
        '
        'cmdDayView1
        '
        Me.cmdDayView1.Key = "cmdDayView"
        Me.cmdDayView1.MergeOrder = 3
        Me.cmdDayView1.Name = "cmdDayView1"
        '
        'cmdWorkWeek1
        '
        Me.cmdWorkWeek1.Key = "cmdWorkWeek"
        Me.cmdWorkWeek1.MergeOrder = 3
        Me.cmdWorkWeek1.Name = "cmdWorkWeek1"
        '
        'cmdWeek1
        '
        Me.cmdWeek1.Key = "cmdWeek"
        Me.cmdWeek1.MergeOrder = 3
        Me.cmdWeek1.Name = "cmdWeek1"
        '
        'cmdMonth1
        '
        Me.cmdMonth1.Key = "cmdMonth"
        Me.cmdMonth1.MergeOrder = 3
        Me.cmdMonth1.Name = "cmdMonth1"
        '
        'UiCommandBar1
        '
        Me.UiCommandBar1.CommandManager = Me.commandManager
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdPageSetup2, Me.Separator1, Me.cmdToday1, Me.Separator3, Me.cmdDayView1, Me.cmdWorkWeek1, Me.cmdWeek1, Me.cmdMonth1, Me.Separator5})
        Me.UiCommandBar1.Key = "Standard"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 24)
        Me.UiCommandBar1.MergeRowOrder = 2
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.OriginalRowIndex = -1
        Me.UiCommandBar1.RowIndex = 1
        Me.UiCommandBar1.Size = New System.Drawing.Size(407, 26)
        Me.UiCommandBar1.TabIndex = 0
        Me.UiCommandBar1.Text = "CommandBar1"
        '
        'cmdPageSetup2
        '
        Me.cmdPageSetup2.Key = "cmdPageSetup"
        Me.cmdPageSetup2.MergeOrder = 1
        Me.cmdPageSetup2.Name = "cmdPageSetup2"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.MergeOrder = 3
        Me.Separator1.Name = "Separator1"
        '
        'cmdToday1
        '
        Me.cmdToday1.Key = "cmdToday"
        Me.cmdToday1.MergeOrder = 3
        Me.cmdToday1.Name = "cmdToday1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'UiCommandBar2
        '
        Me.UiCommandBar2.CommandBarType = Janus.Windows.UI.CommandBars.CommandBarType.MainMenu
        Me.UiCommandBar2.CommandManager = Me.commandManager
        Me.UiCommandBar2.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.File1, Me.cmdView1})
        Me.UiCommandBar2.Key = "MainMenu"
        Me.UiCommandBar2.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar2.Name = "UiCommandBar2"
        Me.UiCommandBar2.OriginalRowIndex = -1
        Me.UiCommandBar2.RowIndex = 0
        Me.UiCommandBar2.Size = New System.Drawing.Size(576, 24)
        Me.UiCommandBar2.TabIndex = 1
        Me.UiCommandBar2.Text = "CommandBar1"
        '
        'File1
        '
        Me.File1.Key = "cmdFile"
        Me.File1.Name = "File1"
        '
        'cmdView1
        '
        Me.cmdView1.Key = "cmdView"
        Me.cmdView1.Name = "cmdView1"
        '
        'cmdFile
        '
        Me.cmdFile.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdPageSetup1})
        Me.cmdFile.Key = "cmdFile"
        Me.cmdFile.MergeType = Janus.Windows.UI.CommandBars.CommandMergeType.MergeItems
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.Text = "&File"
        '
        'cmdPageSetup1
        '
        Me.cmdPageSetup1.Key = "cmdPageSetup"
        Me.cmdPageSetup1.MergeOrder = 1
        Me.cmdPageSetup1.Name = "cmdPageSetup1"
        '
        'cmdView
        '
        Me.cmdView.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdToday2, Me.Separator4, Me.cmdDayView2, Me.cmdWorkWeek2, Me.cmdWeek2, Me.cmdMonth2, Me.Separator2})
        Me.cmdView.Key = "cmdView"
        Me.cmdView.MergeType = Janus.Windows.UI.CommandBars.CommandMergeType.MergeItems
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Text = "&View"
        '
        'cmdToday2
        '
        Me.cmdToday2.Key = "cmdToday"
        Me.cmdToday2.MergeOrder = 1
        Me.cmdToday2.Name = "cmdToday2"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'cmdDayView2
        '
        Me.cmdDayView2.Key = "cmdDayView"
        Me.cmdDayView2.MergeOrder = 1
        Me.cmdDayView2.Name = "cmdDayView2"
        '
        'cmdWorkWeek2
        '
        Me.cmdWorkWeek2.Key = "cmdWorkWeek"
        Me.cmdWorkWeek2.MergeOrder = 1
        Me.cmdWorkWeek2.Name = "cmdWorkWeek2"
        '
        'cmdWeek2
        '
        Me.cmdWeek2.Key = "cmdWeek"
        Me.cmdWeek2.MergeOrder = 1
        Me.cmdWeek2.Name = "cmdWeek2"
        '
        'cmdMonth2
        '
        Me.cmdMonth2.Key = "cmdMonth"
        Me.cmdMonth2.MergeOrder = 1
        Me.cmdMonth2.Name = "cmdMonth2"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.MergeOrder = 1
        Me.Separator2.Name = "Separator2"
        '
        'cmdPageSetup
        '
        Me.cmdPageSetup.Image = CType(resources.GetObject("cmdPageSetup.Image"), System.Drawing.Image)
        Me.cmdPageSetup.Key = "cmdPageSetup"
        Me.cmdPageSetup.Name = "cmdPageSetup"
        Me.cmdPageSetup.Text = "Page Set&up"
        '
        'imgAppointment
        '
        Me.imgAppointment.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgAppointment.ImageStream = CType(resources.GetObject("imgAppointment.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgAppointment.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdToday
        '
        Me.cmdToday.CommandStyle = CType(3, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.cmdToday.Key = "cmdToday"
        Me.cmdToday.Name = "cmdToday"
        Me.cmdToday.Text = "Today"
        '
        'AppointmentsView
        '
        Me.Name = "AppointmentsView"
        Me.Size = New System.Drawing.Size(576, 640)
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Schedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TalneVioDataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar2, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
