Partial Class CustomFieldChooseFieldsForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents gexCustomFields As Janus.Windows.GridEX.GridEX
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents cmdDeleteField As SRCustomControls.SRButton
    Friend WithEvents cmdUncheckAll As SRCustomControls.SRButton
    Friend WithEvents cmdCheckAll As SRCustomControls.SRButton
    Friend WithEvents cmdNewField As SRCustomControls.SRButton
    Public WithEvents lblCount As SRCustomControls.SRLabel
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdClear As SRCustomControls.SRButton
    Friend WithEvents cmdSearch As SRCustomControls.SRButton
    Public WithEvents txtSearch As SRCustomControls.SRTextBox
    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents txtQuickSearch As SRCustomControls.SRTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdShowHideSearch As SRCustomControls.SRButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdShowHideSearch = New SRCustomControls.SRButton
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdClear = New SRCustomControls.SRButton
        Me.cmdSearch = New SRCustomControls.SRButton
        Me.txtSearch = New SRCustomControls.SRTextBox
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox
        Me.txtQuickSearch = New SRCustomControls.SRTextBox
        Me.lblCount = New SRCustomControls.SRLabel
        Me.cmdDeleteField = New SRCustomControls.SRButton
        Me.cmdUncheckAll = New SRCustomControls.SRButton
        Me.cmdCheckAll = New SRCustomControls.SRButton
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.cmdNewField = New SRCustomControls.SRButton
        Me.gexCustomFields = New Janus.Windows.GridEX.GridEX
        Me.cmdOK = New SRCustomControls.SRButton
        Me.cmdExit = New SRCustomControls.SRButton
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.gexCustomFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.Label2)
        Me.gbBackground.Controls.Add(Me.cmdShowHideSearch)
        Me.gbBackground.Controls.Add(Me.SrLabel1)
        Me.gbBackground.Controls.Add(Me.UiGroupBox1)
        Me.gbBackground.Controls.Add(Me.UiGroupBox2)
        Me.gbBackground.Controls.Add(Me.lblCount)
        Me.gbBackground.Controls.Add(Me.cmdDeleteField)
        Me.gbBackground.Controls.Add(Me.cmdUncheckAll)
        Me.gbBackground.Controls.Add(Me.cmdCheckAll)
        Me.gbBackground.Controls.Add(Me.SrLabel6)
        Me.gbBackground.Controls.Add(Me.cmdNewField)
        Me.gbBackground.Controls.Add(Me.gexCustomFields)
        Me.gbBackground.Controls.Add(Me.cmdOK)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.NoFrame
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(460, 366)
        Me.gbBackground.TabIndex = 2
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(76, 282)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(304, 1)
        Me.Label2.TabIndex = 230
        Me.Label2.Text = "Label2"
        '
        'cmdShowHideSearch
        '
        Me.cmdShowHideSearch.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdShowHideSearch.Location = New System.Drawing.Point(12, 212)
        Me.cmdShowHideSearch.Name = "cmdShowHideSearch"
        Me.cmdShowHideSearch.Size = New System.Drawing.Size(100, 24)
        Me.cmdShowHideSearch.TabIndex = 22
        Me.cmdShowHideSearch.Text = "<< Hide Search"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(8, 287)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(448, 12)
        Me.SrLabel1.TabIndex = 21
        Me.SrLabel1.Text = "To search,  please enter partial or full field names, comma-separated below:"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox1.Controls.Add(Me.cmdClear)
        Me.UiGroupBox1.Controls.Add(Me.cmdSearch)
        Me.UiGroupBox1.Controls.Add(Me.txtSearch)
        Me.UiGroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiGroupBox1.Location = New System.Drawing.Point(184, 310)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(258, 48)
        Me.UiGroupBox1.TabIndex = 20
        Me.UiGroupBox1.Text = "Search"
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdClear
        '
        Me.cmdClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClear.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClear.Location = New System.Drawing.Point(204, 20)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(46, 20)
        Me.cmdClear.TabIndex = 4
        Me.cmdClear.Text = "Clear"
        '
        'cmdSearch
        '
        Me.cmdSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearch.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSearch.Location = New System.Drawing.Point(156, 20)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(46, 20)
        Me.cmdSearch.TabIndex = 3
        Me.cmdSearch.Text = "Search"
        '
        'txtSearch
        '
        Me.txtSearch.AutoScroll = False
        Me.txtSearch.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSearch.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSearch.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Location = New System.Drawing.Point(8, 20)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(144, 20)
        Me.txtSearch.TabIndex = 2
        Me.txtSearch.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox2.Controls.Add(Me.txtQuickSearch)
        Me.UiGroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiGroupBox2.Location = New System.Drawing.Point(16, 310)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(160, 48)
        Me.UiGroupBox2.TabIndex = 19
        Me.UiGroupBox2.Text = "Quick Search"
        Me.UiGroupBox2.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtQuickSearch
        '
        Me.txtQuickSearch.AutoScroll = False
        Me.txtQuickSearch.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtQuickSearch.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtQuickSearch.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtQuickSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuickSearch.Location = New System.Drawing.Point(8, 20)
        Me.txtQuickSearch.Name = "txtQuickSearch"
        Me.txtQuickSearch.Size = New System.Drawing.Size(144, 20)
        Me.txtQuickSearch.TabIndex = 1
        Me.txtQuickSearch.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(107, 8)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(285, 16)
        Me.lblCount.TabIndex = 1
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdDeleteField
        '
        Me.cmdDeleteField.Enabled = False
        Me.cmdDeleteField.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteField.Location = New System.Drawing.Point(280, 212)
        Me.cmdDeleteField.Name = "cmdDeleteField"
        Me.cmdDeleteField.Size = New System.Drawing.Size(112, 24)
        Me.cmdDeleteField.TabIndex = 6
        Me.cmdDeleteField.Text = "Delete Field"
        '
        'cmdUncheckAll
        '
        Me.cmdUncheckAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUncheckAll.Location = New System.Drawing.Point(396, 64)
        Me.cmdUncheckAll.Name = "cmdUncheckAll"
        Me.cmdUncheckAll.Size = New System.Drawing.Size(56, 32)
        Me.cmdUncheckAll.TabIndex = 4
        Me.cmdUncheckAll.Text = "Uncheck All"
        '
        'cmdCheckAll
        '
        Me.cmdCheckAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCheckAll.Location = New System.Drawing.Point(396, 28)
        Me.cmdCheckAll.Name = "cmdCheckAll"
        Me.cmdCheckAll.Size = New System.Drawing.Size(56, 32)
        Me.cmdCheckAll.TabIndex = 3
        Me.cmdCheckAll.Text = "Check All"
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(12, 8)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(92, 20)
        Me.SrLabel6.TabIndex = 0
        Me.SrLabel6.Text = "Existing Fields:"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdNewField
        '
        Me.cmdNewField.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNewField.Location = New System.Drawing.Point(164, 212)
        Me.cmdNewField.Name = "cmdNewField"
        Me.cmdNewField.Size = New System.Drawing.Size(112, 24)
        Me.cmdNewField.TabIndex = 5
        Me.cmdNewField.Text = "Declare New Field"
        '
        'gexCustomFields
        '
        Me.gexCustomFields.Location = New System.Drawing.Point(8, 28)
        Me.gexCustomFields.Name = "gexCustomFields"
        Me.gexCustomFields.Size = New System.Drawing.Size(384, 180)
        Me.gexCustomFields.TabIndex = 2
        Me.gexCustomFields.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdOK
        '
        Me.cmdOK.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOK.Location = New System.Drawing.Point(130, 244)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(84, 28)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "OK"
        '
        'cmdExit
        '
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(218, 244)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(84, 28)
        Me.cmdExit.TabIndex = 8
        Me.cmdExit.Text = "Cancel"
        '
        'CustomFieldChooseFieldsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(460, 366)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomFieldChooseFieldsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Choose Fields"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        CType(Me.gexCustomFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
