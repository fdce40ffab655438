<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomFieldTableClassificationSetupForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents lblClassification As SRCustomControls.SRLabel
    Friend WithEvents cmdMoveUp As SRCustomControls.SRButton
    Friend WithEvents cmdMoveDown As SRCustomControls.SRButton
    Public WithEvents lblMove As SRCustomControls.SRLabel
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents cmdRemoveField As SRCustomControls.SRButton
    Friend WithEvents cmdAdd As SRCustomControls.SRButton
    Public WithEvents cmbChooseTable As SRCustomControls.SRUIComboBox
    Public WithEvents lblCount As SRCustomControls.SRLabel
    Public WithEvents cmbClassification As SRCustomControls.SRUIComboBox
    Friend WithEvents gexCustomFields As Janus.Windows.GridEX.GridEX

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdRemoveField = New SRCustomControls.SRButton
        Me.lblMove = New SRCustomControls.SRLabel
        Me.cmdMoveDown = New SRCustomControls.SRButton
        Me.cmdMoveUp = New SRCustomControls.SRButton
        Me.cmdAdd = New SRCustomControls.SRButton
        Me.cmdExit = New SRCustomControls.SRButton
        Me.lblCount = New SRCustomControls.SRLabel
        Me.lblClassification = New SRCustomControls.SRLabel
        Me.cmbClassification = New SRCustomControls.SRUIComboBox
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.cmbChooseTable = New SRCustomControls.SRUIComboBox
        Me.gexCustomFields = New Janus.Windows.GridEX.GridEX
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gexCustomFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.ExplorerBarBackground
        Me.gbBackground.Controls.Add(Me.cmdRemoveField)
        Me.gbBackground.Controls.Add(Me.lblMove)
        Me.gbBackground.Controls.Add(Me.cmdMoveDown)
        Me.gbBackground.Controls.Add(Me.cmdMoveUp)
        Me.gbBackground.Controls.Add(Me.cmdAdd)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.lblCount)
        Me.gbBackground.Controls.Add(Me.lblClassification)
        Me.gbBackground.Controls.Add(Me.cmbClassification)
        Me.gbBackground.Controls.Add(Me.SrLabel6)
        Me.gbBackground.Controls.Add(Me.cmbChooseTable)
        Me.gbBackground.Controls.Add(Me.gexCustomFields)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(496, 254)
        Me.gbBackground.TabIndex = 2
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdRemoveField
        '
        Me.cmdRemoveField.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveField.Location = New System.Drawing.Point(376, 192)
        Me.cmdRemoveField.Name = "cmdRemoveField"
        Me.cmdRemoveField.Size = New System.Drawing.Size(86, 24)
        Me.cmdRemoveField.TabIndex = 9
        Me.cmdRemoveField.Text = "Remove Field"
        Me.cmdRemoveField.Visible = False
        '
        'lblMove
        '
        Me.lblMove.BackColor = System.Drawing.Color.Transparent
        Me.lblMove.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMove.ForeColor = System.Drawing.Color.Black
        Me.lblMove.Location = New System.Drawing.Point(460, 104)
        Me.lblMove.Name = "lblMove"
        Me.lblMove.Size = New System.Drawing.Size(36, 16)
        Me.lblMove.TabIndex = 6
        Me.lblMove.Text = "Move"
        Me.lblMove.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdMoveDown
        '
        Me.cmdMoveDown.Enabled = False
        Me.cmdMoveDown.Font = New System.Drawing.Font("Wingdings 3", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdMoveDown.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMoveDown.Location = New System.Drawing.Point(464, 124)
        Me.cmdMoveDown.Name = "cmdMoveDown"
        Me.cmdMoveDown.Size = New System.Drawing.Size(27, 28)
        Me.cmdMoveDown.TabIndex = 7
        Me.cmdMoveDown.Text = "q"
        '
        'cmdMoveUp
        '
        Me.cmdMoveUp.Enabled = False
        Me.cmdMoveUp.Font = New System.Drawing.Font("Wingdings 3", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdMoveUp.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMoveUp.Location = New System.Drawing.Point(464, 72)
        Me.cmdMoveUp.Name = "cmdMoveUp"
        Me.cmdMoveUp.Size = New System.Drawing.Size(27, 28)
        Me.cmdMoveUp.TabIndex = 5
        Me.cmdMoveUp.Text = "p"
        '
        'cmdAdd
        '
        Me.cmdAdd.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAdd.Location = New System.Drawing.Point(162, 220)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(84, 28)
        Me.cmdAdd.TabIndex = 10
        Me.cmdAdd.Text = "Add Field..."
        '
        'cmdExit
        '
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(250, 220)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(84, 28)
        Me.cmdExit.TabIndex = 11
        Me.cmdExit.Text = "Exit"
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(20, 196)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(352, 16)
        Me.lblCount.TabIndex = 8
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblClassification
        '
        Me.lblClassification.BackColor = System.Drawing.Color.Transparent
        Me.lblClassification.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClassification.ForeColor = System.Drawing.Color.Black
        Me.lblClassification.Location = New System.Drawing.Point(234, 12)
        Me.lblClassification.Name = "lblClassification"
        Me.lblClassification.Size = New System.Drawing.Size(76, 16)
        Me.lblClassification.TabIndex = 2
        Me.lblClassification.Text = "Classification:"
        Me.lblClassification.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbClassification
        '
        Me.cmbClassification.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbClassification.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbClassification.Location = New System.Drawing.Point(312, 9)
        Me.cmbClassification.Name = "cmbClassification"
        Me.cmbClassification.Size = New System.Drawing.Size(136, 20)
        Me.cmbClassification.TabIndex = 3
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(49, 12)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(44, 16)
        Me.SrLabel6.TabIndex = 0
        Me.SrLabel6.Text = "Screen:"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbChooseTable
        '
        Me.cmbChooseTable.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbChooseTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbChooseTable.Location = New System.Drawing.Point(94, 9)
        Me.cmbChooseTable.Name = "cmbChooseTable"
        Me.cmbChooseTable.Size = New System.Drawing.Size(136, 20)
        Me.cmbChooseTable.TabIndex = 1
        '
        'gexCustomFields
        '
        Me.gexCustomFields.Location = New System.Drawing.Point(8, 36)
        Me.gexCustomFields.Name = "gexCustomFields"
        Me.gexCustomFields.Size = New System.Drawing.Size(452, 156)
        Me.gexCustomFields.TabIndex = 4
        Me.gexCustomFields.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'CustomFieldTableClassificationSetupForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(496, 254)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomFieldTableClassificationSetupForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Setup Custom Fields For Screens"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gexCustomFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
