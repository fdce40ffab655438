Option Explicit On

Partial Class OutlookContactsForm

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents lblStatus As SRCustomControls.SRLabel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents UiTab1 As Janus.Windows.UI.Tab.UITab
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents lblImportCount As SRCustomControls.SRLabel
    Friend WithEvents cmdImportUncheckAll As SRCustomControls.SRButton
    Friend WithEvents cmdImportCheckAll As SRCustomControls.SRButton
    Friend WithEvents gexImport As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents lblExportCount As SRCustomControls.SRLabel
    Friend WithEvents cmdExportUncheckAll As SRCustomControls.SRButton
    Friend WithEvents cmdExportCheckAll As SRCustomControls.SRButton
    Friend WithEvents gexExport As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents cmdSynchronize1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdImport1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdExport1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdMapCategories1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCancel1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdMapCategories As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSynchronize2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdImport As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdImportAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdImportSelected1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdImportSelected2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdImportAll2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdExport As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdExportAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdExportSelected1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdExportAll2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdExportSelected2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCancel As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar

    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.lblStatus = New SRCustomControls.SRLabel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.UiTab1 = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblImportCount = New SRCustomControls.SRLabel
        Me.cmdImportUncheckAll = New SRCustomControls.SRButton
        Me.cmdImportCheckAll = New SRCustomControls.SRButton
        Me.gexImport = New Janus.Windows.GridEX.GridEX
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblExportCount = New SRCustomControls.SRLabel
        Me.cmdExportUncheckAll = New SRCustomControls.SRButton
        Me.cmdExportCheckAll = New SRCustomControls.SRButton
        Me.gexExport = New Janus.Windows.GridEX.GridEX
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.cmdSynchronize1 = New Janus.Windows.UI.CommandBars.UICommand("cmdSynchronize")
        Me.cmdImport1 = New Janus.Windows.UI.CommandBars.UICommand("cmdImport")
        Me.cmdExport1 = New Janus.Windows.UI.CommandBars.UICommand("cmdExport")
        Me.cmdMapCategories1 = New Janus.Windows.UI.CommandBars.UICommand("cmdMapCategories")
        Me.cmdCancel1 = New Janus.Windows.UI.CommandBars.UICommand("cmdCancel")
        Me.cmdMapCategories = New Janus.Windows.UI.CommandBars.UICommand("cmdMapCategories")
        Me.cmdSynchronize2 = New Janus.Windows.UI.CommandBars.UICommand("cmdSynchronize")
        Me.cmdImport = New Janus.Windows.UI.CommandBars.UICommand("cmdImport")
        Me.cmdImportAll1 = New Janus.Windows.UI.CommandBars.UICommand("cmdImportAll")
        Me.cmdImportSelected1 = New Janus.Windows.UI.CommandBars.UICommand("cmdImportSelected")
        Me.cmdImportSelected2 = New Janus.Windows.UI.CommandBars.UICommand("cmdImportSelected")
        Me.cmdImportAll2 = New Janus.Windows.UI.CommandBars.UICommand("cmdImportAll")
        Me.cmdExport = New Janus.Windows.UI.CommandBars.UICommand("cmdExport")
        Me.cmdExportAll1 = New Janus.Windows.UI.CommandBars.UICommand("cmdExportAll")
        Me.cmdExportSelected1 = New Janus.Windows.UI.CommandBars.UICommand("cmdExportSelected")
        Me.cmdExportAll2 = New Janus.Windows.UI.CommandBars.UICommand("cmdExportAll")
        Me.cmdExportSelected2 = New Janus.Windows.UI.CommandBars.UICommand("cmdExportSelected")
        Me.cmdCancel = New Janus.Windows.UI.CommandBars.UICommand("cmdCancel")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        CType(Me.gexImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage2.SuspendLayout()
        CType(Me.gexExport, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.PanelInherit
        Me.gbBackground.Controls.Add(Me.lblStatus)
        Me.gbBackground.Controls.Add(Me.ProgressBar1)
        Me.gbBackground.Controls.Add(Me.UiTab1)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 26)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(520, 284)
        Me.gbBackground.TabIndex = 256
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Black
        Me.lblStatus.Location = New System.Drawing.Point(4, 280)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(420, 16)
        Me.lblStatus.TabIndex = 212
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 270)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(520, 14)
        Me.ProgressBar1.TabIndex = 1
        '
        'UiTab1
        '
        Me.UiTab1.Controls.Add(Me.UiTabPage1)
        Me.UiTab1.Controls.Add(Me.UiTabPage2)
        Me.UiTab1.Location = New System.Drawing.Point(4, 4)
        Me.UiTab1.MultiLine = True
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Size = New System.Drawing.Size(512, 256)
        Me.UiTab1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.UiTab1.TabIndex = 0
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1, Me.UiTabPage2})
        Me.UiTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.lblImportCount)
        Me.UiTabPage1.Controls.Add(Me.cmdImportUncheckAll)
        Me.UiTabPage1.Controls.Add(Me.cmdImportCheckAll)
        Me.UiTabPage1.Controls.Add(Me.gexImport)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Size = New System.Drawing.Size(510, 234)
        Me.UiTabPage1.TabIndex = 0
        Me.UiTabPage1.Text = "Import"
        '
        'lblImportCount
        '
        Me.lblImportCount.BackColor = System.Drawing.Color.Transparent
        Me.lblImportCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportCount.ForeColor = System.Drawing.Color.Black
        Me.lblImportCount.Location = New System.Drawing.Point(8, 200)
        Me.lblImportCount.Name = "lblImportCount"
        Me.lblImportCount.Size = New System.Drawing.Size(152, 16)
        Me.lblImportCount.TabIndex = 213
        Me.lblImportCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdImportUncheckAll
        '
        Me.cmdImportUncheckAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdImportUncheckAll.Location = New System.Drawing.Point(452, 40)
        Me.cmdImportUncheckAll.Name = "cmdImportUncheckAll"
        Me.cmdImportUncheckAll.Size = New System.Drawing.Size(56, 32)
        Me.cmdImportUncheckAll.TabIndex = 2
        Me.cmdImportUncheckAll.Text = "Uncheck All"
        '
        'cmdImportCheckAll
        '
        Me.cmdImportCheckAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdImportCheckAll.Location = New System.Drawing.Point(452, 4)
        Me.cmdImportCheckAll.Name = "cmdImportCheckAll"
        Me.cmdImportCheckAll.Size = New System.Drawing.Size(56, 32)
        Me.cmdImportCheckAll.TabIndex = 1
        Me.cmdImportCheckAll.Text = "Check All"
        '
        'gexImport
        '
        Me.gexImport.Location = New System.Drawing.Point(4, 4)
        Me.gexImport.Name = "gexImport"
        Me.gexImport.Size = New System.Drawing.Size(444, 192)
        Me.gexImport.TabIndex = 0
        Me.gexImport.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.lblExportCount)
        Me.UiTabPage2.Controls.Add(Me.cmdExportUncheckAll)
        Me.UiTabPage2.Controls.Add(Me.cmdExportCheckAll)
        Me.UiTabPage2.Controls.Add(Me.gexExport)
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Size = New System.Drawing.Size(510, 234)
        Me.UiTabPage2.TabIndex = 1
        Me.UiTabPage2.Text = "Export"
        '
        'lblExportCount
        '
        Me.lblExportCount.BackColor = System.Drawing.Color.Transparent
        Me.lblExportCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExportCount.ForeColor = System.Drawing.Color.Black
        Me.lblExportCount.Location = New System.Drawing.Point(8, 200)
        Me.lblExportCount.Name = "lblExportCount"
        Me.lblExportCount.Size = New System.Drawing.Size(152, 16)
        Me.lblExportCount.TabIndex = 214
        Me.lblExportCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdExportUncheckAll
        '
        Me.cmdExportUncheckAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportUncheckAll.Location = New System.Drawing.Point(452, 40)
        Me.cmdExportUncheckAll.Name = "cmdExportUncheckAll"
        Me.cmdExportUncheckAll.Size = New System.Drawing.Size(56, 32)
        Me.cmdExportUncheckAll.TabIndex = 7
        Me.cmdExportUncheckAll.Text = "Uncheck All"
        '
        'cmdExportCheckAll
        '
        Me.cmdExportCheckAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportCheckAll.Location = New System.Drawing.Point(452, 4)
        Me.cmdExportCheckAll.Name = "cmdExportCheckAll"
        Me.cmdExportCheckAll.Size = New System.Drawing.Size(56, 32)
        Me.cmdExportCheckAll.TabIndex = 6
        Me.cmdExportCheckAll.Text = "Check All"
        '
        'gexExport
        '
        Me.gexExport.Location = New System.Drawing.Point(4, 4)
        Me.gexExport.Name = "gexExport"
        Me.gexExport.Size = New System.Drawing.Size(444, 192)
        Me.gexExport.TabIndex = 5
        Me.gexExport.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdMapCategories, Me.cmdSynchronize2, Me.cmdImport, Me.cmdImportSelected2, Me.cmdImportAll2, Me.cmdExport, Me.cmdExportAll2, Me.cmdExportSelected2, Me.cmdCancel})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.Id = New System.Guid("b84754d0-f4cb-4d4f-a5a6-37007ac30d57")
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
        Me.UiCommandBar1.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSynchronize1, Me.cmdImport1, Me.cmdExport1, Me.cmdMapCategories1, Me.cmdCancel1})
        Me.UiCommandBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.Size = New System.Drawing.Size(347, 26)
        Me.UiCommandBar1.TabIndex = 0
        Me.UiCommandBar1.Text = "CommandBar1"
        '
        'cmdSynchronize1
        '
        Me.cmdSynchronize1.Key = "cmdSynchronize"
        Me.cmdSynchronize1.Name = "cmdSynchronize1"
        '
        'cmdImport1
        '
        Me.cmdImport1.Key = "cmdImport"
        Me.cmdImport1.Name = "cmdImport1"
        '
        'cmdExport1
        '
        Me.cmdExport1.Key = "cmdExport"
        Me.cmdExport1.Name = "cmdExport1"
        '
        'cmdMapCategories1
        '
        Me.cmdMapCategories1.Key = "cmdMapCategories"
        Me.cmdMapCategories1.MergeOrder = 1
        Me.cmdMapCategories1.Name = "cmdMapCategories1"
        '
        'cmdCancel1
        '
        Me.cmdCancel1.Key = "cmdCancel"
        Me.cmdCancel1.Name = "cmdCancel1"
        '
        'cmdMapCategories
        '
        Me.cmdMapCategories.Key = "cmdMapCategories"
        Me.cmdMapCategories.Name = "cmdMapCategories"
        Me.cmdMapCategories.Text = "Map Categories"
        '
        'cmdSynchronize2
        '
        Me.cmdSynchronize2.Key = "cmdSynchronize"
        Me.cmdSynchronize2.Name = "cmdSynchronize2"
        Me.cmdSynchronize2.Text = "Synchronize"
        '
        'cmdImport
        '
        Me.cmdImport.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdImportAll1, Me.cmdImportSelected1})
        Me.cmdImport.Key = "cmdImport"
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Text = "Import"
        '
        'cmdImportAll1
        '
        Me.cmdImportAll1.Key = "cmdImportAll"
        Me.cmdImportAll1.Name = "cmdImportAll1"
        '
        'cmdImportSelected1
        '
        Me.cmdImportSelected1.Key = "cmdImportSelected"
        Me.cmdImportSelected1.Name = "cmdImportSelected1"
        '
        'cmdImportSelected2
        '
        Me.cmdImportSelected2.Key = "cmdImportSelected"
        Me.cmdImportSelected2.Name = "cmdImportSelected2"
        Me.cmdImportSelected2.Text = "Import Selected"
        '
        'cmdImportAll2
        '
        Me.cmdImportAll2.Key = "cmdImportAll"
        Me.cmdImportAll2.Name = "cmdImportAll2"
        Me.cmdImportAll2.Text = "Import All"
        '
        'cmdExport
        '
        Me.cmdExport.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdExportAll1, Me.cmdExportSelected1})
        Me.cmdExport.Key = "cmdExport"
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Text = "Export"
        '
        'cmdExportAll1
        '
        Me.cmdExportAll1.Key = "cmdExportAll"
        Me.cmdExportAll1.Name = "cmdExportAll1"
        '
        'cmdExportSelected1
        '
        Me.cmdExportSelected1.Key = "cmdExportSelected"
        Me.cmdExportSelected1.Name = "cmdExportSelected1"
        '
        'cmdExportAll2
        '
        Me.cmdExportAll2.Key = "cmdExportAll"
        Me.cmdExportAll2.Name = "cmdExportAll2"
        Me.cmdExportAll2.Text = "Export All"
        '
        'cmdExportSelected2
        '
        Me.cmdExportSelected2.Key = "cmdExportSelected"
        Me.cmdExportSelected2.Name = "cmdExportSelected2"
        Me.cmdExportSelected2.Text = "Export Selected"
        '
        'cmdCancel
        '
        Me.cmdCancel.Key = "cmdCancel"
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Text = "Cancel"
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
        Me.TopRebar1.Size = New System.Drawing.Size(520, 26)
        Me.TopRebar1.TabIndex = 257
        '
        'OutlookContactsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(520, 310)
        Me.Controls.Add(Me.gbBackground)
        Me.Controls.Add(Me.TopRebar1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OutlookContactsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Synchronize Outlook Contacts"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        CType(Me.gexImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage2.ResumeLayout(False)
        CType(Me.gexExport, System.ComponentModel.ISupportInitialize).EndInit()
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
