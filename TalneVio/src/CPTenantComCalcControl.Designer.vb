<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPTenantComCalcControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox4 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Public WithEvents SrLabel112 As SRCustomControls.SRLabel
    Public WithEvents SrLabel109 As SRCustomControls.SRLabel
    Public WithEvents SrLabel110 As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox3 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel8 As SRCustomControls.SRLabel
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Public WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents txtTotalExtras As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtMiscellaneous As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtCAM As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtInsurance As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtTaxes As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtNetRentPerSqFtFrom As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtGrossRentPerSqFtFrom As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtGrossRentPerSqFtTo As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel5 As SRCustomControls.SRLabel
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents txtNetRentPerSqFtTo As SRCustomControls.SRTextBoxCurrency

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtNetRentPerSqFtFrom = New SRCustomControls.SRTextBoxCurrency
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox
        Me.txtGrossRentPerSqFtFrom = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.UiGroupBox4 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.txtTotalExtras = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.txtMiscellaneous = New SRCustomControls.SRTextBoxCurrency
        Me.txtCAM = New SRCustomControls.SRTextBoxCurrency
        Me.txtInsurance = New SRCustomControls.SRTextBoxCurrency
        Me.txtTaxes = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.SrLabel112 = New SRCustomControls.SRLabel
        Me.SrLabel109 = New SRCustomControls.SRLabel
        Me.SrLabel110 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtNetRentPerSqFtTo = New SRCustomControls.SRTextBoxCurrency
        Me.txtGrossRentPerSqFtTo = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.SrLabel6 = New SRCustomControls.SRLabel
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox3.SuspendLayout()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtNetRentPerSqFtFrom
        '
        Me.txtNetRentPerSqFtFrom.AutoScroll = False
        Me.txtNetRentPerSqFtFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNetRentPerSqFtFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNetRentPerSqFtFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNetRentPerSqFtFrom.BackColor = System.Drawing.Color.White
        Me.txtNetRentPerSqFtFrom.DecimalDigits = 2
        Me.txtNetRentPerSqFtFrom.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtNetRentPerSqFtFrom.ForeColor = System.Drawing.Color.Black
        Me.txtNetRentPerSqFtFrom.FormatString = "$#,##0;($#,##0)"
        Me.txtNetRentPerSqFtFrom.Location = New System.Drawing.Point(168, 16)
        Me.txtNetRentPerSqFtFrom.Name = "txtNetRentPerSqFtFrom"
        Me.txtNetRentPerSqFtFrom.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtNetRentPerSqFtFrom.Size = New System.Drawing.Size(96, 20)
        Me.txtNetRentPerSqFtFrom.TabIndex = 1
        Me.txtNetRentPerSqFtFrom.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.txtNetRentPerSqFtFrom.Value = Nothing
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.BackgroundStyle = CType(1, Janus.Windows.EditControls.BackgroundStyle)
        Me.BackPanel.Controls.Add(Me.SrLabel5)
        Me.BackPanel.Controls.Add(Me.txtNetRentPerSqFtTo)
        Me.BackPanel.Controls.Add(Me.UiGroupBox3)
        Me.BackPanel.Controls.Add(Me.UiGroupBox4)
        Me.BackPanel.Controls.Add(Me.SrLabel1)
        Me.BackPanel.Controls.Add(Me.txtNetRentPerSqFtFrom)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.FrameStyle = CType(0, Janus.Windows.EditControls.FrameStyle)
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(408, 264)
        Me.BackPanel.TabIndex = 6
        Me.BackPanel.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'UiGroupBox3
        '
        Me.UiGroupBox3.BackColor = System.Drawing.Color.Thistle
        Me.UiGroupBox3.Controls.Add(Me.SrLabel6)
        Me.UiGroupBox3.Controls.Add(Me.txtGrossRentPerSqFtTo)
        Me.UiGroupBox3.Controls.Add(Me.txtGrossRentPerSqFtFrom)
        Me.UiGroupBox3.Controls.Add(Me.SrLabel8)
        Me.UiGroupBox3.FrameStyle = CType(0, Janus.Windows.EditControls.FrameStyle)
        Me.UiGroupBox3.Location = New System.Drawing.Point(8, 217)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(392, 36)
        Me.UiGroupBox3.TabIndex = 251
        Me.UiGroupBox3.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'txtGrossRentPerSqFtFrom
        '
        Me.txtGrossRentPerSqFtFrom.AutoScroll = False
        Me.txtGrossRentPerSqFtFrom.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtGrossRentPerSqFtFrom.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtGrossRentPerSqFtFrom.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtGrossRentPerSqFtFrom.BackColor = System.Drawing.Color.Gainsboro
        Me.txtGrossRentPerSqFtFrom.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtGrossRentPerSqFtFrom.ForeColor = System.Drawing.Color.Black
        Me.txtGrossRentPerSqFtFrom.FormatMask = CType(1, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.txtGrossRentPerSqFtFrom.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtGrossRentPerSqFtFrom.Location = New System.Drawing.Point(152, 8)
        Me.txtGrossRentPerSqFtFrom.Name = "txtGrossRentPerSqFtFrom"
        Me.txtGrossRentPerSqFtFrom.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtGrossRentPerSqFtFrom.ReadOnly = True
        Me.txtGrossRentPerSqFtFrom.Size = New System.Drawing.Size(96, 20)
        Me.txtGrossRentPerSqFtFrom.TabIndex = 250
        Me.txtGrossRentPerSqFtFrom.TabStop = False
        Me.txtGrossRentPerSqFtFrom.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.txtGrossRentPerSqFtFrom.Value = Nothing
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(8, 8)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(136, 21)
        Me.SrLabel8.TabIndex = 249
        Me.SrLabel8.Text = "Gross Rent Per Sq Ft"
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiGroupBox4
        '
        Me.UiGroupBox4.BackColor = System.Drawing.Color.FromArgb(128, 255, 128)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel3)
        Me.UiGroupBox4.Controls.Add(Me.txtTotalExtras)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel4)
        Me.UiGroupBox4.Controls.Add(Me.txtMiscellaneous)
        Me.UiGroupBox4.Controls.Add(Me.txtCAM)
        Me.UiGroupBox4.Controls.Add(Me.txtInsurance)
        Me.UiGroupBox4.Controls.Add(Me.txtTaxes)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel2)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel112)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel109)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel110)
        Me.UiGroupBox4.FrameStyle = CType(0, Janus.Windows.EditControls.FrameStyle)
        Me.UiGroupBox4.Location = New System.Drawing.Point(52, 48)
        Me.UiGroupBox4.Name = "UiGroupBox4"
        Me.UiGroupBox4.Size = New System.Drawing.Size(304, 156)
        Me.UiGroupBox4.TabIndex = 249
        Me.UiGroupBox4.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(8, 8)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(160, 21)
        Me.SrLabel3.TabIndex = 253
        Me.SrLabel3.Text = "Extras: (per Sq Ft)"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalExtras
        '
        Me.txtTotalExtras.AutoScroll = False
        Me.txtTotalExtras.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalExtras.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalExtras.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalExtras.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTotalExtras.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtTotalExtras.ForeColor = System.Drawing.Color.Black
        Me.txtTotalExtras.FormatMask = CType(1, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.txtTotalExtras.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtTotalExtras.Location = New System.Drawing.Point(200, 128)
        Me.txtTotalExtras.Name = "txtTotalExtras"
        Me.txtTotalExtras.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtTotalExtras.ReadOnly = True
        Me.txtTotalExtras.Size = New System.Drawing.Size(96, 20)
        Me.txtTotalExtras.TabIndex = 252
        Me.txtTotalExtras.TabStop = False
        Me.txtTotalExtras.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.txtTotalExtras.Value = Nothing
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(56, 128)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(136, 21)
        Me.SrLabel4.TabIndex = 251
        Me.SrLabel4.Text = "Total Extras"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMiscellaneous
        '
        Me.txtMiscellaneous.AutoScroll = False
        Me.txtMiscellaneous.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMiscellaneous.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMiscellaneous.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtMiscellaneous.BackColor = System.Drawing.Color.White
        Me.txtMiscellaneous.DecimalDigits = 2
        Me.txtMiscellaneous.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtMiscellaneous.ForeColor = System.Drawing.Color.Black
        Me.txtMiscellaneous.FormatString = "$#,##0;($#,##0)"
        Me.txtMiscellaneous.Location = New System.Drawing.Point(104, 104)
        Me.txtMiscellaneous.Name = "txtMiscellaneous"
        Me.txtMiscellaneous.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtMiscellaneous.Size = New System.Drawing.Size(96, 20)
        Me.txtMiscellaneous.TabIndex = 249
        Me.txtMiscellaneous.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.txtMiscellaneous.Value = Nothing
        '
        'txtCAM
        '
        Me.txtCAM.AutoScroll = False
        Me.txtCAM.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCAM.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCAM.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCAM.BackColor = System.Drawing.Color.White
        Me.txtCAM.DecimalDigits = 2
        Me.txtCAM.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtCAM.ForeColor = System.Drawing.Color.Black
        Me.txtCAM.FormatString = "$#,##0;($#,##0)"
        Me.txtCAM.Location = New System.Drawing.Point(104, 80)
        Me.txtCAM.Name = "txtCAM"
        Me.txtCAM.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtCAM.Size = New System.Drawing.Size(96, 20)
        Me.txtCAM.TabIndex = 248
        Me.txtCAM.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.txtCAM.Value = Nothing
        '
        'txtInsurance
        '
        Me.txtInsurance.AutoScroll = False
        Me.txtInsurance.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtInsurance.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtInsurance.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtInsurance.BackColor = System.Drawing.Color.White
        Me.txtInsurance.DecimalDigits = 2
        Me.txtInsurance.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtInsurance.ForeColor = System.Drawing.Color.Black
        Me.txtInsurance.FormatString = "$#,##0;($#,##0)"
        Me.txtInsurance.Location = New System.Drawing.Point(104, 56)
        Me.txtInsurance.Name = "txtInsurance"
        Me.txtInsurance.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtInsurance.Size = New System.Drawing.Size(96, 20)
        Me.txtInsurance.TabIndex = 247
        Me.txtInsurance.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.txtInsurance.Value = Nothing
        '
        'txtTaxes
        '
        Me.txtTaxes.AutoScroll = False
        Me.txtTaxes.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTaxes.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTaxes.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTaxes.BackColor = System.Drawing.Color.White
        Me.txtTaxes.DecimalDigits = 2
        Me.txtTaxes.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtTaxes.ForeColor = System.Drawing.Color.Black
        Me.txtTaxes.FormatString = "$#,##0;($#,##0)"
        Me.txtTaxes.Location = New System.Drawing.Point(104, 32)
        Me.txtTaxes.Name = "txtTaxes"
        Me.txtTaxes.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtTaxes.Size = New System.Drawing.Size(96, 20)
        Me.txtTaxes.TabIndex = 246
        Me.txtTaxes.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.txtTaxes.Value = Nothing
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(8, 104)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(88, 21)
        Me.SrLabel2.TabIndex = 245
        Me.SrLabel2.Text = "Miscellaneous"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel112
        '
        Me.SrLabel112.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel112.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel112.ForeColor = System.Drawing.Color.Black
        Me.SrLabel112.Location = New System.Drawing.Point(8, 56)
        Me.SrLabel112.Name = "SrLabel112"
        Me.SrLabel112.Size = New System.Drawing.Size(88, 21)
        Me.SrLabel112.TabIndex = 241
        Me.SrLabel112.Text = "Insurance"
        Me.SrLabel112.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel109
        '
        Me.SrLabel109.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel109.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel109.ForeColor = System.Drawing.Color.Black
        Me.SrLabel109.Location = New System.Drawing.Point(8, 80)
        Me.SrLabel109.Name = "SrLabel109"
        Me.SrLabel109.Size = New System.Drawing.Size(88, 21)
        Me.SrLabel109.TabIndex = 240
        Me.SrLabel109.Text = "CAM"
        Me.SrLabel109.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel110
        '
        Me.SrLabel110.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel110.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel110.ForeColor = System.Drawing.Color.Black
        Me.SrLabel110.Location = New System.Drawing.Point(8, 32)
        Me.SrLabel110.Name = "SrLabel110"
        Me.SrLabel110.Size = New System.Drawing.Size(88, 21)
        Me.SrLabel110.TabIndex = 237
        Me.SrLabel110.Text = "Taxes"
        Me.SrLabel110.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(44, 16)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(116, 23)
        Me.SrLabel1.TabIndex = 9
        Me.SrLabel1.Text = "Net Rent Per Sq Ft"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNetRentPerSqFtTo
        '
        Me.txtNetRentPerSqFtTo.AutoScroll = False
        Me.txtNetRentPerSqFtTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNetRentPerSqFtTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNetRentPerSqFtTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNetRentPerSqFtTo.BackColor = System.Drawing.Color.White
        Me.txtNetRentPerSqFtTo.DecimalDigits = 2
        Me.txtNetRentPerSqFtTo.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtNetRentPerSqFtTo.ForeColor = System.Drawing.Color.Black
        Me.txtNetRentPerSqFtTo.FormatString = "$#,##0;($#,##0)"
        Me.txtNetRentPerSqFtTo.Location = New System.Drawing.Point(300, 16)
        Me.txtNetRentPerSqFtTo.Name = "txtNetRentPerSqFtTo"
        Me.txtNetRentPerSqFtTo.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtNetRentPerSqFtTo.Size = New System.Drawing.Size(96, 20)
        Me.txtNetRentPerSqFtTo.TabIndex = 252
        Me.txtNetRentPerSqFtTo.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.txtNetRentPerSqFtTo.Value = Nothing
        '
        'txtGrossRentPerSqFtTo
        '
        Me.txtGrossRentPerSqFtTo.AutoScroll = False
        Me.txtGrossRentPerSqFtTo.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtGrossRentPerSqFtTo.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtGrossRentPerSqFtTo.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtGrossRentPerSqFtTo.BackColor = System.Drawing.Color.Gainsboro
        Me.txtGrossRentPerSqFtTo.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtGrossRentPerSqFtTo.ForeColor = System.Drawing.Color.Black
        Me.txtGrossRentPerSqFtTo.FormatMask = CType(1, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.txtGrossRentPerSqFtTo.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtGrossRentPerSqFtTo.Location = New System.Drawing.Point(288, 8)
        Me.txtGrossRentPerSqFtTo.Name = "txtGrossRentPerSqFtTo"
        Me.txtGrossRentPerSqFtTo.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtGrossRentPerSqFtTo.ReadOnly = True
        Me.txtGrossRentPerSqFtTo.Size = New System.Drawing.Size(96, 20)
        Me.txtGrossRentPerSqFtTo.TabIndex = 251
        Me.txtGrossRentPerSqFtTo.TabStop = False
        Me.txtGrossRentPerSqFtTo.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.txtGrossRentPerSqFtTo.Value = Nothing
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(272, 16)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(20, 21)
        Me.SrLabel5.TabIndex = 253
        Me.SrLabel5.Text = "To"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(256, 8)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(20, 21)
        Me.SrLabel6.TabIndex = 254
        Me.SrLabel6.Text = "To"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CPTenantComCalcControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.BackPanel)
        Me.Name = "CPTenantComCalcControl"
        Me.Size = New System.Drawing.Size(408, 264)
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox3.ResumeLayout(False)
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
