Partial Class OutlookCategoriesForm
    Inherits SRCustomControls.SRForm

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

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gxMappedCategories As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents gxOutlookCategories As Janus.Windows.GridEX.GridEX
    Friend WithEvents gxTalneVioCategories As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdMap As SRCustomControls.SRButton
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents cmdRemove As SRCustomControls.SRButton
    Friend WithEvents SrPanel1 As SRCustomControls.SRPanel
    Friend WithEvents optPromptForNewMap As SRCustomControls.SRRadioButton
    Friend WithEvents optIgnore As SRCustomControls.SRRadioButton
    Friend WithEvents srlabel3 As SRCustomControls.SRLabel
    Friend WithEvents lblLoading As SRCustomControls.SRLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.SrPanel1 = New SRCustomControls.SRPanel
        Me.srlabel3 = New SRCustomControls.SRLabel
        Me.optPromptForNewMap = New SRCustomControls.SRRadioButton
        Me.optIgnore = New SRCustomControls.SRRadioButton
        Me.cmdRemove = New SRCustomControls.SRButton
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.cmdMap = New SRCustomControls.SRButton
        Me.gxTalneVioCategories = New Janus.Windows.GridEX.GridEX
        Me.gxOutlookCategories = New Janus.Windows.GridEX.GridEX
        Me.cmdClose = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.gxMappedCategories = New Janus.Windows.GridEX.GridEX
        Me.lblLoading = New SRCustomControls.SRLabel
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.SrPanel1.SuspendLayout()
        CType(Me.gxTalneVioCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gxOutlookCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gxMappedCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.lblLoading)
        Me.gbBackground.Controls.Add(Me.SrPanel1)
        Me.gbBackground.Controls.Add(Me.cmdRemove)
        Me.gbBackground.Controls.Add(Me.SrLabel2)
        Me.gbBackground.Controls.Add(Me.SrLabel1)
        Me.gbBackground.Controls.Add(Me.cmdMap)
        Me.gbBackground.Controls.Add(Me.gxTalneVioCategories)
        Me.gbBackground.Controls.Add(Me.gxOutlookCategories)
        Me.gbBackground.Controls.Add(Me.cmdClose)
        Me.gbBackground.Controls.Add(Me.cmdSave)
        Me.gbBackground.Controls.Add(Me.gxMappedCategories)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(402, 488)
        Me.gbBackground.TabIndex = 257
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrPanel1
        '
        Me.SrPanel1.BackColor = System.Drawing.Color.Transparent
        Me.SrPanel1.Controls.Add(Me.srlabel3)
        Me.SrPanel1.Controls.Add(Me.optPromptForNewMap)
        Me.SrPanel1.Controls.Add(Me.optIgnore)
        Me.SrPanel1.Location = New System.Drawing.Point(17, 344)
        Me.SrPanel1.Name = "SrPanel1"
        Me.SrPanel1.Size = New System.Drawing.Size(368, 96)
        Me.SrPanel1.TabIndex = 13
        '
        'srlabel3
        '
        Me.srlabel3.BackColor = System.Drawing.Color.Transparent
        Me.srlabel3.ForeColor = System.Drawing.Color.Black
        Me.srlabel3.Location = New System.Drawing.Point(8, 8)
        Me.srlabel3.Name = "srlabel3"
        Me.srlabel3.Size = New System.Drawing.Size(344, 40)
        Me.srlabel3.TabIndex = 15
        Me.srlabel3.Text = "In the event that a newly added category does not have a match during a synchroni" & _
        "zation process, what would you like to do?"
        '
        'optPromptForNewMap
        '
        Me.optPromptForNewMap.BackColor = System.Drawing.Color.Transparent
        Me.optPromptForNewMap.Location = New System.Drawing.Point(88, 72)
        Me.optPromptForNewMap.Name = "optPromptForNewMap"
        Me.optPromptForNewMap.Size = New System.Drawing.Size(152, 23)
        Me.optPromptForNewMap.TabIndex = 14
        Me.optPromptForNewMap.Text = "Prompt for a Category"
        '
        'optIgnore
        '
        Me.optIgnore.BackColor = System.Drawing.Color.Transparent
        Me.optIgnore.Location = New System.Drawing.Point(88, 48)
        Me.optIgnore.Name = "optIgnore"
        Me.optIgnore.Size = New System.Drawing.Size(184, 23)
        Me.optIgnore.TabIndex = 13
        Me.optIgnore.Text = "Ignore"
        '
        'cmdRemove
        '
        Me.cmdRemove.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemove.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemove.Location = New System.Drawing.Point(328, 240)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(64, 25)
        Me.cmdRemove.TabIndex = 10
        Me.cmdRemove.Text = "Remove"
        '
        'SrLabel2
        '
        Me.SrLabel2.AutoSize = True
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(29, 8)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(113, 17)
        Me.SrLabel2.TabIndex = 9
        Me.SrLabel2.Text = "Outlook Categories"
        '
        'SrLabel1
        '
        Me.SrLabel1.AutoSize = True
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(232, 8)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(155, 17)
        Me.SrLabel1.TabIndex = 8
        Me.SrLabel1.Text = "TalneVio Categories"
        '
        'cmdMap
        '
        Me.cmdMap.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMap.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMap.Location = New System.Drawing.Point(169, 88)
        Me.cmdMap.Name = "cmdMap"
        Me.cmdMap.Size = New System.Drawing.Size(56, 24)
        Me.cmdMap.TabIndex = 7
        Me.cmdMap.Text = "Map"
        '
        'gxTalneVioCategories
        '
        Me.gxTalneVioCategories.Location = New System.Drawing.Point(233, 32)
        Me.gxTalneVioCategories.Name = "gxTalneVioCategories"
        Me.gxTalneVioCategories.Size = New System.Drawing.Size(152, 160)
        Me.gxTalneVioCategories.TabIndex = 6
        '
        'gxOutlookCategories
        '
        Me.gxOutlookCategories.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gxOutlookCategories.Location = New System.Drawing.Point(9, 32)
        Me.gxOutlookCategories.Name = "gxOutlookCategories"
        Me.gxOutlookCategories.Size = New System.Drawing.Size(152, 160)
        Me.gxOutlookCategories.TabIndex = 5
        '
        'cmdClose
        '
        Me.cmdClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(201, 304)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 24)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "Close"
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(121, 304)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 24)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "Save"
        '
        'gxMappedCategories
        '
        Me.gxMappedCategories.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gxMappedCategories.Location = New System.Drawing.Point(70, 200)
        Me.gxMappedCategories.Name = "gxMappedCategories"
        Me.gxMappedCategories.Size = New System.Drawing.Size(255, 96)
        Me.gxMappedCategories.TabIndex = 1
        '
        'lblLoading
        '
        Me.lblLoading.BackColor = System.Drawing.Color.Transparent
        Me.lblLoading.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoading.ForeColor = System.Drawing.Color.Black
        Me.lblLoading.Location = New System.Drawing.Point(113, 456)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(176, 24)
        Me.lblLoading.TabIndex = 14
        Me.lblLoading.Text = "Loading Categories Lists..."
        Me.lblLoading.Visible = False
        '
        'OutlookCategoriesForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(402, 488)
        Me.Controls.Add(Me.gbBackground)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OutlookCategoriesForm"
        Me.Text = "Outlook Categories"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.SrPanel1.ResumeLayout(False)
        CType(Me.gxTalneVioCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gxOutlookCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gxMappedCategories, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
