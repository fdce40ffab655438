Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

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

    Public WithEvents commandManager As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents tbStandard As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents cmdNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdEdit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDelete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents tvFolders As System.Windows.Forms.TreeView
    Friend WithEvents splFolders As System.Windows.Forms.Splitter
    Friend WithEvents pnlContent As System.Windows.Forms.Panel
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents txtSearch1 As SRCustomControls.SRTextBox
    Friend WithEvents txtSearch2 As SRCustomControls.SRTextBox
    Friend WithEvents txtSearch3 As SRCustomControls.SRTextBox
    Friend WithEvents pnlReadingPane As System.Windows.Forms.Panel
    Friend WithEvents splReadingPane As System.Windows.Forms.Splitter
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pbStatus As System.Windows.Forms.ToolStripProgressBar

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.commandManager = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.tbStandard = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.cmdNew = New Janus.Windows.UI.CommandBars.UICommand("cmdNew", "&New")
        Me.cmdEdit = New Janus.Windows.UI.CommandBars.UICommand("cmdEdit", "&Open")
        Me.cmdDelete = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete", "&Delete")
        Me.tvFolders = New System.Windows.Forms.TreeView
        Me.splFolders = New System.Windows.Forms.Splitter
        Me.pnlContent = New System.Windows.Forms.Panel
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.txtSearch1 = New SRCustomControls.SRTextBox
        Me.txtSearch2 = New SRCustomControls.SRTextBox
        Me.txtSearch3 = New SRCustomControls.SRTextBox
        Me.pnlReadingPane = New System.Windows.Forms.Panel
        Me.splReadingPane = New System.Windows.Forms.Splitter
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.pbStatus = New System.Windows.Forms.ToolStripProgressBar
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearch.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'commandManager
        '
        Me.commandManager.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.tbStandard})
        Me.commandManager.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdNew, Me.cmdEdit, Me.cmdDelete})
        Me.commandManager.ContainerControl = Me
        Me.commandManager.TopRebar = Me.TopRebar1
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.tbStandard})
        Me.TopRebar1.CommandManager = Me.commandManager
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(792, 28)
        '
        'tbStandard
        '
        Me.tbStandard.CommandManager = Me.commandManager
        Me.tbStandard.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdNew, Me.cmdEdit, Me.cmdDelete})
        Me.tbStandard.Key = "tbStandard"
        Me.tbStandard.Name = "tbStandard"
        '
        'tvFolders
        '
        Me.tvFolders.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvFolders.HideSelection = False
        Me.tvFolders.Name = "tvFolders"
        Me.tvFolders.Size = New System.Drawing.Size(170, 500)
        Me.tvFolders.TabIndex = 0
        '
        'splFolders
        '
        Me.splFolders.Dock = System.Windows.Forms.DockStyle.Left
        Me.splFolders.Name = "splFolders"
        Me.splFolders.Size = New System.Drawing.Size(3, 500)
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.txtSearch3)
        Me.pnlSearch.Controls.Add(Me.txtSearch2)
        Me.pnlSearch.Controls.Add(Me.txtSearch1)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(619, 28)
        Me.pnlSearch.Visible = False
        '
        'txtSearch1
        '
        Me.txtSearch1.Location = New System.Drawing.Point(4, 4)
        Me.txtSearch1.Name = "txtSearch1"
        Me.txtSearch1.Size = New System.Drawing.Size(150, 20)
        Me.txtSearch1.TabIndex = 0
        '
        'txtSearch2
        '
        Me.txtSearch2.Location = New System.Drawing.Point(160, 4)
        Me.txtSearch2.Name = "txtSearch2"
        Me.txtSearch2.Size = New System.Drawing.Size(150, 20)
        Me.txtSearch2.TabIndex = 1
        '
        'txtSearch3
        '
        Me.txtSearch3.Location = New System.Drawing.Point(316, 4)
        Me.txtSearch3.Name = "txtSearch3"
        Me.txtSearch3.Size = New System.Drawing.Size(150, 20)
        Me.txtSearch3.TabIndex = 2
        '
        'pnlReadingPane
        '
        Me.pnlReadingPane.AutoScroll = True
        Me.pnlReadingPane.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlReadingPane.Name = "pnlReadingPane"
        Me.pnlReadingPane.Size = New System.Drawing.Size(619, 180)
        Me.pnlReadingPane.Visible = False
        '
        'splReadingPane
        '
        Me.splReadingPane.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.splReadingPane.Name = "splReadingPane"
        Me.splReadingPane.Size = New System.Drawing.Size(619, 3)
        Me.splReadingPane.Visible = False
        '
        'pnlContent
        '
        Me.pnlContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContent.Name = "pnlContent"
        Me.pnlContent.TabIndex = 1
        '
        'StatusBar1
        '
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.pbStatus})
        Me.StatusBar1.Name = "StatusBar1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Spring = True
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbStatus
        '
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(150, 16)
        Me.pbStatus.Visible = False
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnlContent)
        Me.Controls.Add(Me.splReadingPane)
        Me.Controls.Add(Me.pnlReadingPane)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.splFolders)
        Me.Controls.Add(Me.tvFolders)
        Me.Controls.Add(Me.TopRebar1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TalneVio"
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearch.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
