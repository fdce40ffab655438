<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDealFinancingQuoteDetails
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents Label1 As SRCustomControls.SRLabel
    Friend WithEvents Label12 As SRCustomControls.SRLabel
    Friend WithEvents Label13 As SRCustomControls.SRLabel
    Friend WithEvents Label14 As SRCustomControls.SRLabel
    Friend WithEvents Label15 As SRCustomControls.SRLabel
    Friend WithEvents Label16 As SRCustomControls.SRLabel
    Friend WithEvents Label17 As SRCustomControls.SRLabel
    Friend WithEvents txtFloorRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtSpreadRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtIndexRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents SrButton1 As SRCustomControls.SRButton
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents Label11 As SRCustomControls.SRLabel
    Friend WithEvents txtDateReceived As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents Label9 As SRCustomControls.SRLabel
    Friend WithEvents Label8 As SRCustomControls.SRLabel
    Friend WithEvents Label7 As SRCustomControls.SRLabel
    Friend WithEvents Label5 As SRCustomControls.SRLabel
    Friend WithEvents Label4 As SRCustomControls.SRLabel
    Friend WithEvents Label3 As SRCustomControls.SRLabel
    Friend WithEvents Label2 As SRCustomControls.SRLabel
    Friend WithEvents cmbIndex As SRCustomControls.SRUIComboBox
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtCapRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents Label10 As SRCustomControls.SRLabel
    Friend WithEvents Label6 As SRCustomControls.SRLabel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtSpreadRate = New SRCustomControls.SRTextBoxDecimal
        Me.txtIndexRate = New SRCustomControls.SRTextBoxDecimal
        Me.SrButton1 = New SRCustomControls.SRButton
        Me.cmdOK = New SRCustomControls.SRButton
        Me.Label11 = New SRCustomControls.SRLabel
        Me.txtDateReceived = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.Label8 = New SRCustomControls.SRLabel
        Me.Label7 = New SRCustomControls.SRLabel
        Me.Label4 = New SRCustomControls.SRLabel
        Me.Label3 = New SRCustomControls.SRLabel
        Me.Label2 = New SRCustomControls.SRLabel
        Me.cmbIndex = New SRCustomControls.SRUIComboBox
        Me.cmdExit = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.txtCapRate = New SRCustomControls.SRTextBoxDecimal
        Me.Label10 = New SRCustomControls.SRLabel
        Me.Label6 = New SRCustomControls.SRLabel
        Me.Label5 = New SRCustomControls.SRLabel
        Me.Label9 = New SRCustomControls.SRLabel
        Me.txtFloorRate = New SRCustomControls.SRTextBoxDecimal
        Me.Label1 = New SRCustomControls.SRLabel
        Me.Label12 = New SRCustomControls.SRLabel
        Me.Label13 = New SRCustomControls.SRLabel
        Me.Label14 = New SRCustomControls.SRLabel
        Me.Label15 = New SRCustomControls.SRLabel
        Me.Label16 = New SRCustomControls.SRLabel
        Me.Label17 = New SRCustomControls.SRLabel
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.SrLabel1)
        Me.gbBackground.Controls.Add(Me.txtSpreadRate)
        Me.gbBackground.Controls.Add(Me.txtIndexRate)
        Me.gbBackground.Controls.Add(Me.SrButton1)
        Me.gbBackground.Controls.Add(Me.cmdOK)
        Me.gbBackground.Controls.Add(Me.Label11)
        Me.gbBackground.Controls.Add(Me.txtDateReceived)
        Me.gbBackground.Controls.Add(Me.Label8)
        Me.gbBackground.Controls.Add(Me.Label7)
        Me.gbBackground.Controls.Add(Me.Label4)
        Me.gbBackground.Controls.Add(Me.Label3)
        Me.gbBackground.Controls.Add(Me.Label2)
        Me.gbBackground.Controls.Add(Me.cmbIndex)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.cmdSave)
        Me.gbBackground.Controls.Add(Me.UiGroupBox1)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(538, 192)
        Me.gbBackground.TabIndex = 483
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(40, 24)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(40, 16)
        Me.SrLabel1.TabIndex = 495
        Me.SrLabel1.Text = "Index"
        '
        'txtSpreadRate
        '
        Me.txtSpreadRate.AutoScroll = False
        Me.txtSpreadRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSpreadRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSpreadRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtSpreadRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Editing
        Me.txtSpreadRate.FormatString = "#,##0.000"
        Me.txtSpreadRate.Location = New System.Drawing.Point(240, 56)
        Me.txtSpreadRate.Name = "txtSpreadRate"
        Me.txtSpreadRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AcceptNull
        Me.txtSpreadRate.Size = New System.Drawing.Size(48, 20)
        Me.txtSpreadRate.TabIndex = 3
        Me.txtSpreadRate.Text = "0.000"
        Me.txtSpreadRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtSpreadRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtIndexRate
        '
        Me.txtIndexRate.AutoScroll = False
        Me.txtIndexRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtIndexRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtIndexRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtIndexRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Editing
        Me.txtIndexRate.FormatString = "#,##0.000"
        Me.txtIndexRate.Location = New System.Drawing.Point(240, 24)
        Me.txtIndexRate.Name = "txtIndexRate"
        Me.txtIndexRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AcceptNull
        Me.txtIndexRate.Size = New System.Drawing.Size(48, 20)
        Me.txtIndexRate.TabIndex = 2
        Me.txtIndexRate.Text = "0.000"
        Me.txtIndexRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtIndexRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SrButton1
        '
        Me.SrButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.SrButton1.ForeColor = System.Drawing.Color.SteelBlue
        Me.SrButton1.Location = New System.Drawing.Point(286, 152)
        Me.SrButton1.Name = "SrButton1"
        Me.SrButton1.TabIndex = 7
        Me.SrButton1.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOK.Location = New System.Drawing.Point(166, 152)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(288, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(16, 16)
        Me.Label11.TabIndex = 494
        Me.Label11.Text = "%"
        '
        'txtDateReceived
        '
        '
        '
        '
        Me.txtDateReceived.DropDownCalendar.Location = New System.Drawing.Point(15, 35)
        Me.txtDateReceived.DropDownCalendar.Name = ""
        Me.txtDateReceived.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.txtDateReceived.DropDownCalendar.TabIndex = 0
        Me.txtDateReceived.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txtDateReceived.Location = New System.Drawing.Point(392, 24)
        Me.txtDateReceived.Name = "txtDateReceived"
        Me.txtDateReceived.Size = New System.Drawing.Size(104, 20)
        Me.txtDateReceived.TabIndex = 0
        Me.txtDateReceived.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        Me.txtDateReceived.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(288, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(16, 16)
        Me.Label8.TabIndex = 490
        Me.Label8.Text = "%"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(216, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 16)
        Me.Label7.TabIndex = 489
        Me.Label7.Text = "At"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(184, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 486
        Me.Label4.Text = "Spread"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(150, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 24)
        Me.Label3.TabIndex = 485
        Me.Label3.Text = "+"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(336, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 484
        Me.Label2.Text = "As of "
        '
        'cmbIndex
        '
        Me.cmbIndex.Location = New System.Drawing.Point(88, 24)
        Me.cmbIndex.Name = "cmbIndex"
        Me.cmbIndex.SelectedValue = "cmbIndex"
        Me.cmbIndex.Size = New System.Drawing.Size(104, 20)
        Me.cmbIndex.TabIndex = 1
        Me.cmbIndex.Text = "cmbIndex"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(104, 200)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(72, 25)
        Me.cmdExit.TabIndex = 29
        Me.cmdExit.Text = "Close"
        Me.cmdExit.Visible = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.Enabled = False
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(8, 200)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 24)
        Me.cmdSave.TabIndex = 28
        Me.cmdSave.Text = "Save"
        Me.cmdSave.Visible = False
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Controls.Add(Me.txtCapRate)
        Me.UiGroupBox1.Controls.Add(Me.Label10)
        Me.UiGroupBox1.Controls.Add(Me.Label6)
        Me.UiGroupBox1.Controls.Add(Me.Label5)
        Me.UiGroupBox1.Controls.Add(Me.Label9)
        Me.UiGroupBox1.Controls.Add(Me.txtFloorRate)
        Me.UiGroupBox1.Location = New System.Drawing.Point(65, 88)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(408, 48)
        Me.UiGroupBox1.TabIndex = 496
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtCapRate
        '
        Me.txtCapRate.AutoScroll = False
        Me.txtCapRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCapRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCapRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCapRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Editing
        Me.txtCapRate.FormatString = "#,##0.000"
        Me.txtCapRate.Location = New System.Drawing.Point(296, 16)
        Me.txtCapRate.Name = "txtCapRate"
        Me.txtCapRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AcceptNull
        Me.txtCapRate.Size = New System.Drawing.Size(48, 20)
        Me.txtCapRate.TabIndex = 493
        Me.txtCapRate.Text = "0.000"
        Me.txtCapRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtCapRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(344, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(16, 16)
        Me.Label10.TabIndex = 495
        Me.Label10.Text = "%"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(232, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 494
        Me.Label6.Text = "Rate Cap"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(64, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 487
        Me.Label5.Text = "Rate Floor"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(184, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(16, 16)
        Me.Label9.TabIndex = 491
        Me.Label9.Text = "%"
        '
        'txtFloorRate
        '
        Me.txtFloorRate.AutoScroll = False
        Me.txtFloorRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFloorRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFloorRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtFloorRate.BackColor = System.Drawing.Color.White
        Me.txtFloorRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Editing
        Me.txtFloorRate.FormatString = "#,##0.000"
        Me.txtFloorRate.Location = New System.Drawing.Point(136, 16)
        Me.txtFloorRate.Name = "txtFloorRate"
        Me.txtFloorRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.AcceptNull
        Me.txtFloorRate.Size = New System.Drawing.Size(48, 20)
        Me.txtFloorRate.TabIndex = 4
        Me.txtFloorRate.Text = "0.000"
        Me.txtFloorRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtFloorRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(360, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 16)
        Me.Label1.TabIndex = 470
        Me.Label1.Text = "%"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(272, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 16)
        Me.Label12.TabIndex = 468
        Me.Label12.Text = "At"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(280, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 16)
        Me.Label13.TabIndex = 467
        Me.Label13.Text = "Cap Rate"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(88, 48)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 16)
        Me.Label14.TabIndex = 466
        Me.Label14.Text = "Floor Rate"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(208, 48)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(16, 16)
        Me.Label15.TabIndex = 471
        Me.Label15.Text = "%"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(392, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(16, 24)
        Me.Label16.TabIndex = 463
        Me.Label16.Text = "+"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(0, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(40, 16)
        Me.Label17.TabIndex = 462
        Me.Label17.Text = "As of "
        '
        'frmDealFinancingQuoteDetails
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(538, 192)
        Me.Controls.Add(Me.gbBackground)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDealFinancingQuoteDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Financing Quote Details"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
