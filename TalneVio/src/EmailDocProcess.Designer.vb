Partial Class EmailDocProcess
    Inherits SRCustomControls.SRForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gexEmailDoc = New Janus.Windows.GridEX.GridEX()
        Me.cmdPrint = New SRCustomControls.SRButton()
        Me.cmdSend = New SRCustomControls.SRButton()
        Me.cmdClose = New SRCustomControls.SRButton()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.lblRecCount = New SRCustomControls.SRLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optCompleted = New SRCustomControls.SRRadioButton()
        Me.optOverdue = New SRCustomControls.SRRadioButton()
        Me.optCurrent = New SRCustomControls.SRRadioButton()
        Me.optAll = New SRCustomControls.SRRadioButton()
        Me.cmdUncheckAll = New SRCustomControls.SRButton()
        Me.cmdCheckAll = New SRCustomControls.SRButton()
        Me.cmdPreview = New SRCustomControls.SRButton()
        Me.cmbType = New SRCustomControls.SRComboBox()
        Me.SrLabel3 = New SRCustomControls.SRLabel()
        CType(Me.gexEmailDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gexEmailDoc
        '
        Me.gexEmailDoc.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.gexEmailDoc.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.gexEmailDoc.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.gexEmailDoc.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexEmailDoc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexEmailDoc.Location = New System.Drawing.Point(8, 56)
        Me.gexEmailDoc.Name = "gexEmailDoc"
        Me.gexEmailDoc.Size = New System.Drawing.Size(728, 240)
        Me.gexEmailDoc.TabIndex = 1
        Me.gexEmailDoc.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrint.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrint.Location = New System.Drawing.Point(384, 336)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(72, 25)
        Me.cmdPrint.TabIndex = 73
        Me.cmdPrint.Text = "Print"
        '
        'cmdSend
        '
        Me.cmdSend.BackColor = System.Drawing.Color.White
        Me.cmdSend.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSend.Location = New System.Drawing.Point(304, 336)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.Size = New System.Drawing.Size(72, 25)
        Me.cmdSend.TabIndex = 72
        Me.cmdSend.Text = "Send"
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(464, 336)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 25)
        Me.cmdClose.TabIndex = 74
        Me.cmdClose.Text = "Close"
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.UiGroupBox1.Controls.Add(Me.lblRecCount)
        Me.UiGroupBox1.Controls.Add(Me.GroupBox1)
        Me.UiGroupBox1.Controls.Add(Me.cmdUncheckAll)
        Me.UiGroupBox1.Controls.Add(Me.cmdCheckAll)
        Me.UiGroupBox1.Controls.Add(Me.cmdPreview)
        Me.UiGroupBox1.Controls.Add(Me.cmbType)
        Me.UiGroupBox1.Controls.Add(Me.SrLabel3)
        Me.UiGroupBox1.Controls.Add(Me.gexEmailDoc)
        Me.UiGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiGroupBox1.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(746, 368)
        Me.UiGroupBox1.TabIndex = 75
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblRecCount
        '
        Me.lblRecCount.BackColor = System.Drawing.Color.Transparent
        Me.lblRecCount.ForeColor = System.Drawing.Color.Black
        Me.lblRecCount.Location = New System.Drawing.Point(560, 304)
        Me.lblRecCount.Name = "lblRecCount"
        Me.lblRecCount.Size = New System.Drawing.Size(168, 16)
        Me.lblRecCount.TabIndex = 119
        Me.lblRecCount.Text = "Records"
        Me.lblRecCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.optCompleted)
        Me.GroupBox1.Controls.Add(Me.optOverdue)
        Me.GroupBox1.Controls.Add(Me.optCurrent)
        Me.GroupBox1.Controls.Add(Me.optAll)
        Me.GroupBox1.Location = New System.Drawing.Point(224, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(352, 40)
        Me.GroupBox1.TabIndex = 118
        Me.GroupBox1.TabStop = False
        '
        'optCompleted
        '
        Me.optCompleted.BackColor = System.Drawing.Color.Transparent
        Me.optCompleted.Location = New System.Drawing.Point(238, 13)
        Me.optCompleted.Name = "optCompleted"
        Me.optCompleted.Size = New System.Drawing.Size(80, 19)
        Me.optCompleted.TabIndex = 4
        Me.optCompleted.TabStop = False
        Me.optCompleted.Text = "Completed"
        '
        'optOverdue
        '
        Me.optOverdue.BackColor = System.Drawing.Color.Transparent
        Me.optOverdue.Location = New System.Drawing.Point(156, 13)
        Me.optOverdue.Name = "optOverdue"
        Me.optOverdue.Size = New System.Drawing.Size(64, 19)
        Me.optOverdue.TabIndex = 2
        Me.optOverdue.TabStop = False
        Me.optOverdue.Text = "Overdue"
        '
        'optCurrent
        '
        Me.optCurrent.BackColor = System.Drawing.Color.Transparent
        Me.optCurrent.Checked = True
        Me.optCurrent.Location = New System.Drawing.Point(74, 13)
        Me.optCurrent.Name = "optCurrent"
        Me.optCurrent.Size = New System.Drawing.Size(64, 19)
        Me.optCurrent.TabIndex = 1
        Me.optCurrent.Text = "Current"
        '
        'optAll
        '
        Me.optAll.BackColor = System.Drawing.Color.Transparent
        Me.optAll.Location = New System.Drawing.Point(16, 13)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(40, 19)
        Me.optAll.TabIndex = 0
        Me.optAll.TabStop = False
        Me.optAll.Text = "All"
        '
        'cmdUncheckAll
        '
        Me.cmdUncheckAll.BackColor = System.Drawing.Color.White
        Me.cmdUncheckAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUncheckAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUncheckAll.Location = New System.Drawing.Point(8, 336)
        Me.cmdUncheckAll.Name = "cmdUncheckAll"
        Me.cmdUncheckAll.Size = New System.Drawing.Size(80, 24)
        Me.cmdUncheckAll.TabIndex = 117
        Me.cmdUncheckAll.Text = "Uncheck All"
        '
        'cmdCheckAll
        '
        Me.cmdCheckAll.BackColor = System.Drawing.Color.White
        Me.cmdCheckAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCheckAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCheckAll.Location = New System.Drawing.Point(8, 304)
        Me.cmdCheckAll.Name = "cmdCheckAll"
        Me.cmdCheckAll.Size = New System.Drawing.Size(80, 24)
        Me.cmdCheckAll.TabIndex = 116
        Me.cmdCheckAll.Text = "Check All"
        '
        'cmdPreview
        '
        Me.cmdPreview.BackColor = System.Drawing.Color.White
        Me.cmdPreview.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPreview.Location = New System.Drawing.Point(224, 336)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(72, 25)
        Me.cmdPreview.TabIndex = 115
        Me.cmdPreview.Text = "Preview"
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.Items.AddRange(New Object() {"All", "Documents", "Emails"})
        Me.cmbType.Location = New System.Drawing.Point(632, 24)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(96, 21)
        Me.cmbType.TabIndex = 113
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(496, 24)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(32, 20)
        Me.SrLabel3.TabIndex = 112
        Me.SrLabel3.Text = "Show"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EmailDocProcess
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(746, 368)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.UiGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EmailDocProcess"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Email and Document Processing"
        CType(Me.gexEmailDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gexEmailDoc As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents cmdPrint As SRCustomControls.SRButton
    Friend WithEvents cmdSend As SRCustomControls.SRButton
    Friend WithEvents cmbType As SRCustomControls.SRComboBox
    Friend WithEvents cmdPreview As SRCustomControls.SRButton
    Friend WithEvents cmdCheckAll As SRCustomControls.SRButton
    Friend WithEvents cmdUncheckAll As SRCustomControls.SRButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optAll As SRCustomControls.SRRadioButton
    Friend WithEvents optCurrent As SRCustomControls.SRRadioButton
    Friend WithEvents optOverdue As SRCustomControls.SRRadioButton
    Friend WithEvents optCompleted As SRCustomControls.SRRadioButton
    Friend WithEvents lblRecCount As SRCustomControls.SRLabel
End Class
