<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminDocumentSettings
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

    Friend WithEvents grbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents gbDocLocation As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optNoPrompt As SRCustomControls.SRRadioButton
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents optYesPrompt As SRCustomControls.SRRadioButton
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optNoSearch As SRCustomControls.SRRadioButton
    Friend WithEvents optYesSearch As SRCustomControls.SRRadioButton
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdminDocumentSettings))
        Me.grbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.optNoSearch = New SRCustomControls.SRRadioButton
        Me.optYesSearch = New SRCustomControls.SRRadioButton
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.cmdClose = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.gbDocLocation = New Janus.Windows.EditControls.UIGroupBox
        Me.optNoPrompt = New SRCustomControls.SRRadioButton
        Me.optYesPrompt = New SRCustomControls.SRRadioButton
        Me.SrLabel1 = New SRCustomControls.SRLabel
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbBackground.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.gbDocLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDocLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbBackground
        '
        Me.grbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.grbBackground.Controls.Add(Me.UiGroupBox1)
        Me.grbBackground.Controls.Add(Me.cmdClose)
        Me.grbBackground.Controls.Add(Me.cmdSave)
        Me.grbBackground.Controls.Add(Me.gbDocLocation)
        Me.grbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grbBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.grbBackground.Location = New System.Drawing.Point(0, 0)
        Me.grbBackground.Name = "grbBackground"
        Me.grbBackground.Size = New System.Drawing.Size(400, 206)
        Me.grbBackground.TabIndex = 18
        Me.grbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox1.Controls.Add(Me.optNoSearch)
        Me.UiGroupBox1.Controls.Add(Me.optYesSearch)
        Me.UiGroupBox1.Controls.Add(Me.SrLabel2)
        Me.UiGroupBox1.Location = New System.Drawing.Point(12, 80)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(372, 72)
        Me.UiGroupBox1.TabIndex = 3
        '
        'optNoSearch
        '
        Me.optNoSearch.BackColor = System.Drawing.Color.Transparent
        Me.optNoSearch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNoSearch.Location = New System.Drawing.Point(180, 40)
        Me.optNoSearch.Name = "optNoSearch"
        Me.optNoSearch.Size = New System.Drawing.Size(64, 24)
        Me.optNoSearch.TabIndex = 1
        Me.optNoSearch.TabStop = False
        Me.optNoSearch.Text = "No"
        '
        'optYesSearch
        '
        Me.optYesSearch.BackColor = System.Drawing.Color.Transparent
        Me.optYesSearch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optYesSearch.Location = New System.Drawing.Point(116, 40)
        Me.optYesSearch.Name = "optYesSearch"
        Me.optYesSearch.Size = New System.Drawing.Size(64, 24)
        Me.optYesSearch.TabIndex = 0
        Me.optYesSearch.TabStop = False
        Me.optYesSearch.Text = "Yes"
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(16, 16)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(312, 23)
        Me.SrLabel2.TabIndex = 18
        Me.SrLabel2.Text = "Load main documents grid by search only"
        '
        'cmdClose
        '
        Me.cmdClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(204, 176)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 25)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Close"
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(124, 176)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 25)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "Save"
        '
        'gbDocLocation
        '
        Me.gbDocLocation.BackColor = System.Drawing.Color.Transparent
        Me.gbDocLocation.Controls.Add(Me.optNoPrompt)
        Me.gbDocLocation.Controls.Add(Me.optYesPrompt)
        Me.gbDocLocation.Controls.Add(Me.SrLabel1)
        Me.gbDocLocation.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDocLocation.Location = New System.Drawing.Point(12, 8)
        Me.gbDocLocation.Name = "gbDocLocation"
        Me.gbDocLocation.Size = New System.Drawing.Size(372, 64)
        Me.gbDocLocation.TabIndex = 2
        '
        'optNoPrompt
        '
        Me.optNoPrompt.BackColor = System.Drawing.Color.Transparent
        Me.optNoPrompt.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNoPrompt.Location = New System.Drawing.Point(180, 40)
        Me.optNoPrompt.Name = "optNoPrompt"
        Me.optNoPrompt.Size = New System.Drawing.Size(64, 24)
        Me.optNoPrompt.TabIndex = 1
        Me.optNoPrompt.TabStop = False
        Me.optNoPrompt.Text = "No"
        '
        'optYesPrompt
        '
        Me.optYesPrompt.BackColor = System.Drawing.Color.Transparent
        Me.optYesPrompt.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optYesPrompt.Location = New System.Drawing.Point(116, 40)
        Me.optYesPrompt.Name = "optYesPrompt"
        Me.optYesPrompt.Size = New System.Drawing.Size(64, 24)
        Me.optYesPrompt.TabIndex = 0
        Me.optYesPrompt.TabStop = False
        Me.optYesPrompt.Text = "Yes"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(16, 16)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(352, 23)
        Me.SrLabel1.TabIndex = 12
        Me.SrLabel1.Text = "Prompt to choose location for new and imported documents"
        '
        'frmAdminDocumentSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(400, 206)
        Me.Controls.Add(Me.grbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdminDocumentSettings"
        Me.Text = "Document Settings"
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbBackground.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.gbDocLocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDocLocation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
