Partial Class CustomFieldSetupForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents txtFieldName As SRCustomControls.SRTextBox
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Public WithEvents SrLabel7 As SRCustomControls.SRLabel
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Public WithEvents lblFieldUC As SRCustomControls.SRLabel
    Public WithEvents cmbDataType As SRCustomControls.SRUIComboBox
    Friend WithEvents gbLookupList As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdEditLookupList As SRCustomControls.SRButton
    Friend WithEvents cmdNewLookupList As SRCustomControls.SRButton
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Public WithEvents cmbLookupList As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdRemoveLookupList As SRCustomControls.SRButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.gbLookupList = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdRemoveLookupList = New SRCustomControls.SRButton
        Me.cmdEditLookupList = New SRCustomControls.SRButton
        Me.cmdNewLookupList = New SRCustomControls.SRButton
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.cmbLookupList = New SRCustomControls.SRUIComboBox
        Me.lblFieldUC = New SRCustomControls.SRLabel
        Me.cmdSave = New SRCustomControls.SRButton
        Me.cmdExit = New SRCustomControls.SRButton
        Me.txtFieldName = New SRCustomControls.SRTextBox
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.cmbDataType = New SRCustomControls.SRUIComboBox
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gbLookupList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbLookupList.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = CType(3, Janus.Windows.EditControls.BackgroundStyle)
        Me.gbBackground.Controls.Add(Me.gbLookupList)
        Me.gbBackground.Controls.Add(Me.lblFieldUC)
        Me.gbBackground.Controls.Add(Me.cmdSave)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.txtFieldName)
        Me.gbBackground.Controls.Add(Me.SrLabel6)
        Me.gbBackground.Controls.Add(Me.SrLabel7)
        Me.gbBackground.Controls.Add(Me.cmbDataType)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = CType(0, Janus.Windows.EditControls.FrameStyle)
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(356, 170)
        Me.gbBackground.TabIndex = 2
        Me.gbBackground.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'gbLookupList
        '
        Me.gbLookupList.BackColor = System.Drawing.Color.Transparent
        Me.gbLookupList.Controls.Add(Me.cmdRemoveLookupList)
        Me.gbLookupList.Controls.Add(Me.cmdEditLookupList)
        Me.gbLookupList.Controls.Add(Me.cmdNewLookupList)
        Me.gbLookupList.Controls.Add(Me.SrLabel1)
        Me.gbLookupList.Controls.Add(Me.cmbLookupList)
        Me.gbLookupList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbLookupList.FrameStyle = CType(0, Janus.Windows.EditControls.FrameStyle)
        Me.gbLookupList.Location = New System.Drawing.Point(21, 68)
        Me.gbLookupList.Name = "gbLookupList"
        Me.gbLookupList.Size = New System.Drawing.Size(299, 52)
        Me.gbLookupList.TabIndex = 4
        Me.gbLookupList.Visible = False
        Me.gbLookupList.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'cmdRemoveLookupList
        '
        Me.cmdRemoveLookupList.Enabled = False
        Me.cmdRemoveLookupList.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveLookupList.Location = New System.Drawing.Point(166, 31)
        Me.cmdRemoveLookupList.Name = "cmdRemoveLookupList"
        Me.cmdRemoveLookupList.Size = New System.Drawing.Size(52, 16)
        Me.cmdRemoveLookupList.TabIndex = 9
        Me.cmdRemoveLookupList.Text = "Remove"
        '
        'cmdEditLookupList
        '
        Me.cmdEditLookupList.Enabled = False
        Me.cmdEditLookupList.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEditLookupList.Location = New System.Drawing.Point(102, 31)
        Me.cmdEditLookupList.Name = "cmdEditLookupList"
        Me.cmdEditLookupList.Size = New System.Drawing.Size(60, 16)
        Me.cmdEditLookupList.TabIndex = 7
        Me.cmdEditLookupList.Text = "View/Edit"
        '
        'cmdNewLookupList
        '
        Me.cmdNewLookupList.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNewLookupList.Location = New System.Drawing.Point(222, 31)
        Me.cmdNewLookupList.Name = "cmdNewLookupList"
        Me.cmdNewLookupList.Size = New System.Drawing.Size(44, 16)
        Me.cmdNewLookupList.TabIndex = 8
        Me.cmdNewLookupList.Text = "New"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(12, 7)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(68, 20)
        Me.SrLabel1.TabIndex = 5
        Me.SrLabel1.Text = "Lookup List:"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbLookupList
        '
        Me.cmbLookupList.ComboStyle = CType(1, Janus.Windows.EditControls.ComboStyle)
        Me.cmbLookupList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLookupList.Location = New System.Drawing.Point(84, 7)
        Me.cmbLookupList.Name = "cmbLookupList"
        Me.cmbLookupList.Size = New System.Drawing.Size(204, 20)
        Me.cmbLookupList.TabIndex = 6
        '
        'lblFieldUC
        '
        Me.lblFieldUC.BackColor = System.Drawing.Color.Transparent
        Me.lblFieldUC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFieldUC.ForeColor = System.Drawing.Color.Black
        Me.lblFieldUC.Location = New System.Drawing.Point(284, 132)
        Me.lblFieldUC.Name = "lblFieldUC"
        Me.lblFieldUC.Size = New System.Drawing.Size(44, 24)
        Me.lblFieldUC.TabIndex = 11
        Me.lblFieldUC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFieldUC.Visible = False
        '
        'cmdSave
        '
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(92, 132)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(84, 28)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "Save"
        '
        'cmdExit
        '
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(180, 132)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(84, 28)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "Cancel"
        '
        'txtFieldName
        '
        Me.txtFieldName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFieldName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFieldName.Location = New System.Drawing.Point(104, 24)
        Me.txtFieldName.Name = "txtFieldName"
        Me.txtFieldName.Size = New System.Drawing.Size(204, 20)
        Me.txtFieldName.TabIndex = 1
        Me.txtFieldName.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(32, 24)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(68, 20)
        Me.SrLabel6.TabIndex = 0
        Me.SrLabel6.Text = "Field Name:"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(40, 52)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(60, 16)
        Me.SrLabel7.TabIndex = 2
        Me.SrLabel7.Text = "Data Type:"
        Me.SrLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbDataType
        '
        Me.cmbDataType.ComboStyle = CType(1, Janus.Windows.EditControls.ComboStyle)
        Me.cmbDataType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDataType.Location = New System.Drawing.Point(104, 48)
        Me.cmbDataType.Name = "cmbDataType"
        Me.cmbDataType.Size = New System.Drawing.Size(204, 20)
        Me.cmbDataType.TabIndex = 3
        '
        'CustomFieldSetupForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(356, 170)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomFieldSetupForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Setup Custom Field"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gbLookupList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbLookupList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
