<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminDealSettings
    Inherits SRCustomControls.SRForm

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

    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents grbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gbFileNumbers As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optAnyFileNumber As SRCustomControls.SRRadioButton
    Friend WithEvents optPropClassification As SRCustomControls.SRRadioButton
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents optRegularIncrement As SRCustomControls.SRRadioButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdminDealSettings))
        Me.cmdSave = New SRCustomControls.SRButton
        Me.cmdClose = New SRCustomControls.SRButton
        Me.grbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.gbFileNumbers = New Janus.Windows.EditControls.UIGroupBox
        Me.optAnyFileNumber = New SRCustomControls.SRRadioButton
        Me.optPropClassification = New SRCustomControls.SRRadioButton
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.optRegularIncrement = New SRCustomControls.SRRadioButton
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbBackground.SuspendLayout()
        CType(Me.gbFileNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFileNumbers.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(136, 184)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 25)
        Me.cmdSave.TabIndex = 5
        Me.cmdSave.Text = "Save"
        '
        'cmdClose
        '
        Me.cmdClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(216, 184)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 25)
        Me.cmdClose.TabIndex = 6
        Me.cmdClose.Text = "Close"
        '
        'grbBackground
        '
        Me.grbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.grbBackground.Controls.Add(Me.gbFileNumbers)
        Me.grbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grbBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.grbBackground.Location = New System.Drawing.Point(0, 0)
        Me.grbBackground.Name = "grbBackground"
        Me.grbBackground.Size = New System.Drawing.Size(442, 224)
        Me.grbBackground.TabIndex = 8
        Me.grbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'gbFileNumbers
        '
        Me.gbFileNumbers.BackColor = System.Drawing.Color.Transparent
        Me.gbFileNumbers.Controls.Add(Me.optAnyFileNumber)
        Me.gbFileNumbers.Controls.Add(Me.optPropClassification)
        Me.gbFileNumbers.Controls.Add(Me.SrLabel1)
        Me.gbFileNumbers.Controls.Add(Me.optRegularIncrement)
        Me.gbFileNumbers.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbFileNumbers.Location = New System.Drawing.Point(8, 8)
        Me.gbFileNumbers.Name = "gbFileNumbers"
        Me.gbFileNumbers.Size = New System.Drawing.Size(416, 168)
        Me.gbFileNumbers.TabIndex = 12
        Me.gbFileNumbers.Text = "File Numbers"
        '
        'optAnyFileNumber
        '
        Me.optAnyFileNumber.BackColor = System.Drawing.Color.Transparent
        Me.optAnyFileNumber.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAnyFileNumber.Location = New System.Drawing.Point(24, 128)
        Me.optAnyFileNumber.Name = "optAnyFileNumber"
        Me.optAnyFileNumber.Size = New System.Drawing.Size(352, 23)
        Me.optAnyFileNumber.TabIndex = 15
        Me.optAnyFileNumber.Text = "Allow me to enter any file number"
        '
        'optPropClassification
        '
        Me.optPropClassification.BackColor = System.Drawing.Color.Transparent
        Me.optPropClassification.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPropClassification.Location = New System.Drawing.Point(24, 88)
        Me.optPropClassification.Name = "optPropClassification"
        Me.optPropClassification.Size = New System.Drawing.Size(384, 32)
        Me.optPropClassification.TabIndex = 14
        Me.optPropClassification.Text = "Begin the file number with an abbreviation of the property classification (ex: OF" & _
            "F-100)"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(8, 32)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(376, 23)
        Me.SrLabel1.TabIndex = 12
        Me.SrLabel1.Text = "How would you like your file numbers to be generated?"
        '
        'optRegularIncrement
        '
        Me.optRegularIncrement.BackColor = System.Drawing.Color.Transparent
        Me.optRegularIncrement.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRegularIncrement.Location = New System.Drawing.Point(24, 56)
        Me.optRegularIncrement.Name = "optRegularIncrement"
        Me.optRegularIncrement.Size = New System.Drawing.Size(304, 23)
        Me.optRegularIncrement.TabIndex = 13
        Me.optRegularIncrement.Text = "Start at 1000 and increment one at a time"
        '
        'frmAdminDealSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(442, 224)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.grbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdminDealSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transaction Settings"
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbBackground.ResumeLayout(False)
        CType(Me.gbFileNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFileNumbers.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
