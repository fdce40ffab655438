Partial Class ScheduleView

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents Schedule As Janus.Windows.Schedule.Schedule
    Protected WithEvents printDocument As Janus.Windows.Schedule.SchedulePrintDocument
    Public WithEvents commandManager As Janus.Windows.UI.CommandBars.UICommandManager
    Protected WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Protected WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Protected WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Protected WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Private WithEvents ScheduleImageList As System.Windows.Forms.ImageList
    Friend WithEvents imgAppointments As System.Windows.Forms.ImageList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ScheduleView))
        Me.Schedule = New Janus.Windows.Schedule.Schedule
        Me.imgAppointments = New System.Windows.Forms.ImageList(Me.components)
        Me.ScheduleImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.printDocument = New Janus.Windows.Schedule.SchedulePrintDocument
        Me.commandManager = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        CType(Me.Schedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Schedule
        '
        Me.Schedule.AllowAppointmentDrag = CType(7, Janus.Windows.Schedule.AllowAppointmentDrag)
        Me.Schedule.AllowDayResize = False
        Me.Schedule.BorderStyle = Janus.Windows.Schedule.BorderStyle.None
        Me.Schedule.Date = New Date(2004, 3, 14, 0, 0, 0, 0)
        Me.Schedule.Dates.Add(New Date(2004, 3, 14, 0, 0, 0, 0))
        Me.Schedule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Schedule.ImageList = Me.imgAppointments
        Me.Schedule.Location = New System.Drawing.Point(0, 0)
        Me.Schedule.MultiSelect = False
        Me.Schedule.Name = "Schedule"
        Me.Schedule.ShowTimeAsClocks = False
        Me.Schedule.ShowTimeHintOnAppointments = Janus.Windows.Schedule.TimeHintOnAppointments.AllNonAllDayEvents
        Me.Schedule.Size = New System.Drawing.Size(576, 592)
        Me.Schedule.TabIndex = 0
        Me.Schedule.VisualStyle = Janus.Windows.Schedule.VisualStyle.Office2003
        '
        'imgAppointments
        '
        Me.imgAppointments.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgAppointments.ImageStream = CType(resources.GetObject("imgAppointments.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgAppointments.TransparentColor = System.Drawing.Color.Transparent
        '
        'ScheduleImageList
        '
        Me.ScheduleImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ScheduleImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ScheduleImageList.ImageStream = CType(resources.GetObject("ScheduleImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ScheduleImageList.TransparentColor = System.Drawing.Color.Magenta
        '
        'printDocument
        '
        Me.printDocument.DayFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.printDocument.FooterFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.printDocument.FooterRight = "3/17/2004"
        Me.printDocument.GrayShading = False
        Me.printDocument.HeaderFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.printDocument.MonthFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.printDocument.Schedule = Me.Schedule
        Me.printDocument.WeekFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'commandManager
        '
        Me.commandManager.BottomRebar = Me.BottomRebar1
        Me.commandManager.ContainerControl = Me
        Me.commandManager.EditContextMenu.SetUseJanusEditMenu(Me.Schedule, True)
        Me.commandManager.Id = New System.Guid("bc1a341a-e76d-4313-bb83-02c0ef44ec01")
        Me.commandManager.LeftRebar = Me.LeftRebar1
        Me.commandManager.RightRebar = Me.RightRebar1
        Me.commandManager.TopRebar = Me.TopRebar1
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.commandManager
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.TabIndex = 0
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.commandManager
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.TabIndex = 0
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.commandManager
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.TabIndex = 0
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.commandManager
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.TabIndex = 0
        '
        'ScheduleView
        '
        Me.Controls.Add(Me.Schedule)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "ScheduleView"
        Me.Size = New System.Drawing.Size(576, 592)
        CType(Me.Schedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
