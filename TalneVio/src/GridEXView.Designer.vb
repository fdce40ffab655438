Partial Class GridEXView
    Inherits ContentViewControl

    'UserControl overrides dispose to clean up the component list.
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

    Public WithEvents GridEX As Janus.Windows.GridEX.GridEX
    Public WithEvents commandManager As Janus.Windows.UI.CommandBars.UICommandManager
    Protected WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Protected WithEvents tbMainMenu As Janus.Windows.UI.CommandBars.UICommandBar
    Protected WithEvents tbStandard As Janus.Windows.UI.CommandBars.UICommandBar
    Protected WithEvents cmHeader As Janus.Windows.UI.CommandBars.UIContextMenu
    Protected WithEvents cmdView As Janus.Windows.UI.CommandBars.UICommand
    Protected WithEvents cmdCurrentView As Janus.Windows.UI.CommandBars.UICommand
    Protected WithEvents cmdColumnAlignment As Janus.Windows.UI.CommandBars.UICommand
    Protected WithEvents cmdGroupByBox As Janus.Windows.UI.CommandBars.UICommand
    Protected WithEvents cmdFieldChooser As Janus.Windows.UI.CommandBars.UICommand

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.commandManager = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.tbMainMenu = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.tbStandard = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.cmHeader = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.cmdView = New Janus.Windows.UI.CommandBars.UICommand("cmdView", "&View")
        Me.cmdCurrentView = New Janus.Windows.UI.CommandBars.UICommand("cmdCurrentView", "Current View")
        Me.cmdColumnAlignment = New Janus.Windows.UI.CommandBars.UICommand("cmdColumnAlignment", "Alignment")
        Me.cmdGroupByBox = New Janus.Windows.UI.CommandBars.UICommand("cmdGroupByBox", "Group By Box")
        Me.cmdFieldChooser = New Janus.Windows.UI.CommandBars.UICommand("cmdFieldChooser", "Field Chooser")
        Me.GridEX = New Janus.Windows.GridEX.GridEX
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMainMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'commandManager
        '
        Me.commandManager.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.tbMainMenu, Me.tbStandard})
        Me.commandManager.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdView, Me.cmdCurrentView, Me.cmdColumnAlignment, Me.cmdGroupByBox, Me.cmdFieldChooser})
        Me.commandManager.ContainerControl = Me
        Me.commandManager.TopRebar = Me.TopRebar1
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.tbMainMenu, Me.tbStandard})
        Me.TopRebar1.CommandManager = Me.commandManager
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(488, 50)
        '
        'tbMainMenu
        '
        Me.tbMainMenu.CommandBarType = Janus.Windows.UI.CommandBars.CommandBarType.Menu
        Me.tbMainMenu.CommandManager = Me.commandManager
        Me.tbMainMenu.Key = "tbMainMenu"
        Me.tbMainMenu.Name = "tbMainMenu"
        '
        'tbStandard
        '
        Me.tbStandard.CommandManager = Me.commandManager
        Me.tbStandard.Key = "tbStandard"
        Me.tbStandard.Name = "tbStandard"
        '
        'cmHeader
        '
        Me.cmHeader.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdFieldChooser, Me.cmdGroupByBox})
        '
        'GridEX
        '
        Me.GridEX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX.Location = New System.Drawing.Point(0, 50)
        Me.GridEX.Name = "GridEX"
        Me.GridEX.Size = New System.Drawing.Size(488, 238)
        Me.GridEX.TabIndex = 1
        '
        'GridEXView
        '
        Me.Controls.Add(Me.GridEX)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "GridEXView"
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMainMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
