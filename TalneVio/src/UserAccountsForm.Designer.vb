Partial Class UserAccountsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gexUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents cmdSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDelete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdClose As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdNew1 As janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDelete1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdClose1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdEdit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdEdit1 As janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UserAccountsForm))
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.gexUsers = New Janus.Windows.GridEX.GridEX
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.cmdSave1 = New Janus.Windows.UI.CommandBars.UICommand("cmdSave")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdNew1 = New Janus.Windows.UI.CommandBars.UICommand("cmdNew")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdEdit1 = New Janus.Windows.UI.CommandBars.UICommand("cmdEdit")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdDelete1 = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdClose1 = New Janus.Windows.UI.CommandBars.UICommand("cmdClose")
        Me.cmdSave = New Janus.Windows.UI.CommandBars.UICommand("cmdSave")
        Me.cmdNew = New Janus.Windows.UI.CommandBars.UICommand("cmdNew")
        Me.cmdDelete = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete")
        Me.cmdClose = New Janus.Windows.UI.CommandBars.UICommand("cmdClose")
        Me.cmdEdit = New Janus.Windows.UI.CommandBars.UICommand("cmdEdit")
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gexUsers, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.ColorBlend4
        Me.gbBackground.Controls.Add(Me.gexUsers)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 26)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(914, 239)
        Me.gbBackground.TabIndex = 259
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'gexUsers
        '
        Me.gexUsers.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.gexUsers.Location = New System.Drawing.Point(21, 16)
        Me.gexUsers.Name = "gexUsers"
        Me.gexUsers.Size = New System.Drawing.Size(875, 208)
        Me.gexUsers.TabIndex = 0
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.False
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSave, Me.cmdNew, Me.cmdDelete, Me.cmdClose, Me.cmdEdit})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.Id = New System.Guid("a1f1b4a0-bf3e-4c42-9c45-a154b7e241b7")
        Me.UiCommandManager1.ImageList = Me.ImageList2
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.LockCommandBars = True
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.False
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
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSave1, Me.Separator1, Me.cmdNew1, Me.Separator2, Me.cmdEdit1, Me.Separator4, Me.cmdDelete1, Me.Separator3, Me.cmdClose1})
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.OriginalRowIndex = -1
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.Size = New System.Drawing.Size(215, 26)
        Me.UiCommandBar1.TabIndex = 0
        Me.UiCommandBar1.Text = "CommandBar1"
        '
        'cmdSave1
        '
        Me.cmdSave1.Key = "cmdSave"
        Me.cmdSave1.Name = "cmdSave1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'cmdNew1
        '
        Me.cmdNew1.Key = "cmdNew"
        Me.cmdNew1.Name = "cmdNew1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'cmdEdit1
        '
        Me.cmdEdit1.Key = "cmdEdit"
        Me.cmdEdit1.Name = "cmdEdit1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'cmdDelete1
        '
        Me.cmdDelete1.Key = "cmdDelete"
        Me.cmdDelete1.Name = "cmdDelete1"
        Me.cmdDelete1.Visible = Janus.Windows.UI.InheritableBoolean.True
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'cmdClose1
        '
        Me.cmdClose1.Key = "cmdClose"
        Me.cmdClose1.Name = "cmdClose1"
        '
        'cmdSave
        '
        Me.cmdSave.ImageIndex = 2
        Me.cmdSave.Key = "cmdSave"
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Text = "Save"
        Me.cmdSave.Visible = Janus.Windows.UI.InheritableBoolean.False
        '
        'cmdNew
        '
        Me.cmdNew.ImageIndex = 3
        Me.cmdNew.Key = "cmdNew"
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Text = "New"
        '
        'cmdDelete
        '
        Me.cmdDelete.ImageIndex = 1
        Me.cmdDelete.Key = "cmdDelete"
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Text = "Delete"
        '
        'cmdClose
        '
        Me.cmdClose.Key = "cmdClose"
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Text = "Close"
        '
        'cmdEdit
        '
        Me.cmdEdit.ImageIndex = 0
        Me.cmdEdit.Key = "cmdEdit"
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Text = "Edit"
        '
        'ImageList2
        '
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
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
        Me.TopRebar1.Size = New System.Drawing.Size(914, 26)
        Me.TopRebar1.TabIndex = 260
        '
        'UserAccountsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(914, 265)
        Me.Controls.Add(Me.gbBackground)
        Me.Controls.Add(Me.TopRebar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UserAccountsForm"
        Me.Text = "User Accounts"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gexUsers, System.ComponentModel.ISupportInitialize).EndInit()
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
