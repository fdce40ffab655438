<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomFieldLookupListSetupForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents txtListName As SRCustomControls.SRTextBox
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Public WithEvents lblCount As SRCustomControls.SRLabel
    Friend WithEvents cmdRemove As SRCustomControls.SRButton
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents cmdMoveUp As SRCustomControls.SRButton
    Friend WithEvents cmdMoveDown As SRCustomControls.SRButton
    Friend WithEvents cmdRenameLookupList As SRCustomControls.SRButton
    Public WithEvents lblMove As SRCustomControls.SRLabel
    Friend WithEvents gexListItems As Janus.Windows.GridEX.GridEX
    Public WithEvents lblLookupListUC As SRCustomControls.SRLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox()
        Me.cmdRenameLookupList = New SRCustomControls.SRButton()
        Me.lblLookupListUC = New SRCustomControls.SRLabel()
        Me.txtListName = New SRCustomControls.SRTextBox()
        Me.SrLabel6 = New SRCustomControls.SRLabel()
        Me.lblMove = New SRCustomControls.SRLabel()
        Me.cmdMoveDown = New SRCustomControls.SRButton()
        Me.cmdMoveUp = New SRCustomControls.SRButton()
        Me.cmdRemove = New SRCustomControls.SRButton()
        Me.lblCount = New SRCustomControls.SRLabel()
        Me.gexListItems = New Janus.Windows.GridEX.GridEX()
        Me.cmdExit = New SRCustomControls.SRButton()
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gexListItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.cmdRenameLookupList)
        Me.gbBackground.Controls.Add(Me.lblLookupListUC)
        Me.gbBackground.Controls.Add(Me.txtListName)
        Me.gbBackground.Controls.Add(Me.SrLabel6)
        Me.gbBackground.Controls.Add(Me.lblMove)
        Me.gbBackground.Controls.Add(Me.cmdMoveDown)
        Me.gbBackground.Controls.Add(Me.cmdMoveUp)
        Me.gbBackground.Controls.Add(Me.cmdRemove)
        Me.gbBackground.Controls.Add(Me.lblCount)
        Me.gbBackground.Controls.Add(Me.gexListItems)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(376, 270)
        Me.gbBackground.TabIndex = 2
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdRenameLookupList
        '
        Me.cmdRenameLookupList.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRenameLookupList.Location = New System.Drawing.Point(280, 15)
        Me.cmdRenameLookupList.Name = "cmdRenameLookupList"
        Me.cmdRenameLookupList.Size = New System.Drawing.Size(66, 24)
        Me.cmdRenameLookupList.TabIndex = 385
        Me.cmdRenameLookupList.Text = "Rename"
        '
        'lblLookupListUC
        '
        Me.lblLookupListUC.BackColor = System.Drawing.Color.Transparent
        Me.lblLookupListUC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLookupListUC.ForeColor = System.Drawing.Color.Black
        Me.lblLookupListUC.Location = New System.Drawing.Point(320, 232)
        Me.lblLookupListUC.Name = "lblLookupListUC"
        Me.lblLookupListUC.Size = New System.Drawing.Size(44, 24)
        Me.lblLookupListUC.TabIndex = 383
        Me.lblLookupListUC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblLookupListUC.Visible = False
        '
        'txtListName
        '
        Me.txtListName.AutoScroll = False
        Me.txtListName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtListName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtListName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtListName.BackColor = System.Drawing.Color.Gainsboro
        Me.txtListName.Location = New System.Drawing.Point(108, 16)
        Me.txtListName.Name = "txtListName"
        Me.txtListName.ReadOnly = True
        Me.txtListName.Size = New System.Drawing.Size(168, 20)
        Me.txtListName.TabIndex = 381
        Me.txtListName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(16, 16)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(88, 20)
        Me.SrLabel6.TabIndex = 382
        Me.SrLabel6.Text = "List Name:"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMove
        '
        Me.lblMove.BackColor = System.Drawing.Color.Transparent
        Me.lblMove.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMove.ForeColor = System.Drawing.Color.Black
        Me.lblMove.Location = New System.Drawing.Point(336, 116)
        Me.lblMove.Name = "lblMove"
        Me.lblMove.Size = New System.Drawing.Size(36, 16)
        Me.lblMove.TabIndex = 380
        Me.lblMove.Text = "Move"
        Me.lblMove.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdMoveDown
        '
        Me.cmdMoveDown.Enabled = False
        Me.cmdMoveDown.Font = New System.Drawing.Font("Wingdings 3", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdMoveDown.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMoveDown.Location = New System.Drawing.Point(340, 136)
        Me.cmdMoveDown.Name = "cmdMoveDown"
        Me.cmdMoveDown.Size = New System.Drawing.Size(27, 28)
        Me.cmdMoveDown.TabIndex = 379
        Me.cmdMoveDown.Text = "q"
        '
        'cmdMoveUp
        '
        Me.cmdMoveUp.Enabled = False
        Me.cmdMoveUp.Font = New System.Drawing.Font("Wingdings 3", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdMoveUp.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMoveUp.Location = New System.Drawing.Point(340, 84)
        Me.cmdMoveUp.Name = "cmdMoveUp"
        Me.cmdMoveUp.Size = New System.Drawing.Size(27, 28)
        Me.cmdMoveUp.TabIndex = 378
        Me.cmdMoveUp.Text = "p"
        '
        'cmdRemove
        '
        Me.cmdRemove.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemove.Location = New System.Drawing.Point(248, 200)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(84, 24)
        Me.cmdRemove.TabIndex = 376
        Me.cmdRemove.Text = "Remove Item"
        Me.cmdRemove.Visible = False
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(24, 204)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(196, 16)
        Me.lblCount.TabIndex = 375
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gexListItems
        '
        Me.gexListItems.Location = New System.Drawing.Point(12, 44)
        Me.gexListItems.Name = "gexListItems"
        Me.gexListItems.Size = New System.Drawing.Size(320, 156)
        Me.gexListItems.TabIndex = 374
        Me.gexListItems.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdExit
        '
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(144, 236)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(84, 28)
        Me.cmdExit.TabIndex = 372
        Me.cmdExit.Text = "OK"
        '
        'CustomFieldLookupListSetupForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(376, 270)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomFieldLookupListSetupForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Setup Lookup List"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gexListItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
