<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class CPLenderMoreInfoControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents cmbLenderType As SRCustomControls.SRUIComboBox
    Friend WithEvents grpNotes As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel18 As SRCustomControls.SRLabel
    Friend WithEvents gexClosingCosts As Janus.Windows.GridEX.GridEX
    Public WithEvents txtItemsToRequestInModificationLetter As SRCustomControls.SRTextBox
    Public WithEvents txtSpecialRestrictions As SRCustomControls.SRTextBox
    Public WithEvents txtCautionaryPointers As SRCustomControls.SRTextBox
    Friend WithEvents cmdRemoveClosingCost As SRCustomControls.SRButton
    Friend WithEvents txtTotalClosingCosts As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblClosingCostsCount As SRCustomControls.SRLabel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblClosingCostsCount = New SRCustomControls.SRLabel()
        Me.SrLabel2 = New SRCustomControls.SRLabel()
        Me.txtTotalClosingCosts = New SRCustomControls.SRTextBoxCurrency()
        Me.cmdRemoveClosingCost = New SRCustomControls.SRButton()
        Me.gexClosingCosts = New Janus.Windows.GridEX.GridEX()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtItemsToRequestInModificationLetter = New SRCustomControls.SRTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtSpecialRestrictions = New SRCustomControls.SRTextBox()
        Me.cmbLenderType = New SRCustomControls.SRUIComboBox()
        Me.grpNotes = New System.Windows.Forms.GroupBox()
        Me.txtCautionaryPointers = New SRCustomControls.SRTextBox()
        Me.SrLabel18 = New SRCustomControls.SRLabel()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.gexClosingCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpNotes.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.BackPanel.Controls.Add(Me.GroupBox3)
        Me.BackPanel.Controls.Add(Me.GroupBox2)
        Me.BackPanel.Controls.Add(Me.GroupBox1)
        Me.BackPanel.Controls.Add(Me.cmbLenderType)
        Me.BackPanel.Controls.Add(Me.grpNotes)
        Me.BackPanel.Controls.Add(Me.SrLabel18)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(536, 344)
        Me.BackPanel.TabIndex = 6
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.lblClosingCostsCount)
        Me.GroupBox3.Controls.Add(Me.SrLabel2)
        Me.GroupBox3.Controls.Add(Me.txtTotalClosingCosts)
        Me.GroupBox3.Controls.Add(Me.cmdRemoveClosingCost)
        Me.GroupBox3.Controls.Add(Me.gexClosingCosts)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 176)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(520, 160)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Usual Closing Costs"
        '
        'lblClosingCostsCount
        '
        Me.lblClosingCostsCount.BackColor = System.Drawing.Color.Transparent
        Me.lblClosingCostsCount.ForeColor = System.Drawing.Color.Black
        Me.lblClosingCostsCount.Location = New System.Drawing.Point(12, 136)
        Me.lblClosingCostsCount.Name = "lblClosingCostsCount"
        Me.lblClosingCostsCount.Size = New System.Drawing.Size(128, 16)
        Me.lblClosingCostsCount.TabIndex = 380
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(200, 140)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(40, 16)
        Me.SrLabel2.TabIndex = 379
        Me.SrLabel2.Text = "Total:"
        '
        'txtTotalClosingCosts
        '
        Me.txtTotalClosingCosts.AutoScroll = False
        Me.txtTotalClosingCosts.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalClosingCosts.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalClosingCosts.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalClosingCosts.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTotalClosingCosts.EditMode = Janus.Windows.GridEX.NumericEditMode.Limited
        Me.txtTotalClosingCosts.ForeColor = System.Drawing.Color.Black
        Me.txtTotalClosingCosts.FormatString = "$#,##0;($#,##0)"
        Me.txtTotalClosingCosts.Location = New System.Drawing.Point(240, 136)
        Me.txtTotalClosingCosts.Name = "txtTotalClosingCosts"
        Me.txtTotalClosingCosts.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.DisplayNullIfEmpty
        Me.txtTotalClosingCosts.ReadOnly = True
        Me.txtTotalClosingCosts.Size = New System.Drawing.Size(84, 20)
        Me.txtTotalClosingCosts.TabIndex = 9
        Me.txtTotalClosingCosts.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtTotalClosingCosts.Value = Nothing
        '
        'cmdRemoveClosingCost
        '
        Me.cmdRemoveClosingCost.Enabled = False
        Me.cmdRemoveClosingCost.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveClosingCost.Location = New System.Drawing.Point(452, 136)
        Me.cmdRemoveClosingCost.Name = "cmdRemoveClosingCost"
        Me.cmdRemoveClosingCost.Size = New System.Drawing.Size(56, 20)
        Me.cmdRemoveClosingCost.TabIndex = 10
        Me.cmdRemoveClosingCost.Text = "Remove"
        '
        'gexClosingCosts
        '
        Me.gexClosingCosts.ColumnAutoResize = True
        Me.gexClosingCosts.Location = New System.Drawing.Point(8, 20)
        Me.gexClosingCosts.Name = "gexClosingCosts"
        Me.gexClosingCosts.Size = New System.Drawing.Size(504, 112)
        Me.gexClosingCosts.TabIndex = 8
        Me.gexClosingCosts.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.txtItemsToRequestInModificationLetter)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 59)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(256, 112)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Items To Request In Modification Letter"
        '
        'txtItemsToRequestInModificationLetter
        '
        Me.txtItemsToRequestInModificationLetter.AutoScroll = False
        Me.txtItemsToRequestInModificationLetter.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtItemsToRequestInModificationLetter.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtItemsToRequestInModificationLetter.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtItemsToRequestInModificationLetter.Location = New System.Drawing.Point(8, 17)
        Me.txtItemsToRequestInModificationLetter.Multiline = True
        Me.txtItemsToRequestInModificationLetter.Name = "txtItemsToRequestInModificationLetter"
        Me.txtItemsToRequestInModificationLetter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtItemsToRequestInModificationLetter.Size = New System.Drawing.Size(242, 88)
        Me.txtItemsToRequestInModificationLetter.TabIndex = 2
        Me.txtItemsToRequestInModificationLetter.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtSpecialRestrictions)
        Me.GroupBox1.Location = New System.Drawing.Point(272, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 80)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Special Restrictions"
        '
        'txtSpecialRestrictions
        '
        Me.txtSpecialRestrictions.AutoScroll = False
        Me.txtSpecialRestrictions.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSpecialRestrictions.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSpecialRestrictions.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtSpecialRestrictions.Location = New System.Drawing.Point(8, 16)
        Me.txtSpecialRestrictions.Multiline = True
        Me.txtSpecialRestrictions.Name = "txtSpecialRestrictions"
        Me.txtSpecialRestrictions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSpecialRestrictions.Size = New System.Drawing.Size(242, 56)
        Me.txtSpecialRestrictions.TabIndex = 4
        Me.txtSpecialRestrictions.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmbLenderType
        '
        Me.cmbLenderType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.Text = "Residential"
        UIComboBoxItem1.Value = "Residential"
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.Text = "Commercial"
        UIComboBoxItem2.Value = "Commercial"
        Me.cmbLenderType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2})
        Me.cmbLenderType.Location = New System.Drawing.Point(116, 20)
        Me.cmbLenderType.Name = "cmbLenderType"
        Me.cmbLenderType.Size = New System.Drawing.Size(108, 20)
        Me.cmbLenderType.TabIndex = 0
        '
        'grpNotes
        '
        Me.grpNotes.BackColor = System.Drawing.Color.Transparent
        Me.grpNotes.Controls.Add(Me.txtCautionaryPointers)
        Me.grpNotes.Location = New System.Drawing.Point(272, 92)
        Me.grpNotes.Name = "grpNotes"
        Me.grpNotes.Size = New System.Drawing.Size(256, 80)
        Me.grpNotes.TabIndex = 5
        Me.grpNotes.TabStop = False
        Me.grpNotes.Text = "Cautionary Pointers"
        '
        'txtCautionaryPointers
        '
        Me.txtCautionaryPointers.AutoScroll = False
        Me.txtCautionaryPointers.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCautionaryPointers.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCautionaryPointers.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCautionaryPointers.Location = New System.Drawing.Point(8, 16)
        Me.txtCautionaryPointers.Multiline = True
        Me.txtCautionaryPointers.Name = "txtCautionaryPointers"
        Me.txtCautionaryPointers.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCautionaryPointers.Size = New System.Drawing.Size(242, 56)
        Me.txtCautionaryPointers.TabIndex = 6
        Me.txtCautionaryPointers.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel18
        '
        Me.SrLabel18.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel18.ForeColor = System.Drawing.Color.Black
        Me.SrLabel18.Location = New System.Drawing.Point(32, 24)
        Me.SrLabel18.Name = "SrLabel18"
        Me.SrLabel18.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel18.TabIndex = 181
        Me.SrLabel18.Text = "Lender Type"
        '
        'CPLenderMoreInfoControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.BackPanel)
        Me.Name = "CPLenderMoreInfoControl"
        Me.Size = New System.Drawing.Size(536, 344)
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.gexClosingCosts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpNotes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
