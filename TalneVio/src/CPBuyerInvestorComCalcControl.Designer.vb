<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPBuyerInvestorComCalcControl
    Inherits System.Windows.Forms.UserControl

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents txtDownPayment As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents UiGroupBox4 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel5 As SRCustomControls.SRLabel
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Public WithEvents SrLabel110 As SRCustomControls.SRLabel
    Friend WithEvents txtMaxLTV As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtMaxPurchasePrice As SRCustomControls.SRTextBoxCurrency

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtDownPayment = New SRCustomControls.SRTextBoxCurrency
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox
        Me.txtMaxLTV = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.SrLabel110 = New SRCustomControls.SRLabel
        Me.UiGroupBox4 = New Janus.Windows.EditControls.UIGroupBox
        Me.txtMaxPurchasePrice = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDownPayment
        '
        Me.txtDownPayment.AutoScroll = False
        Me.txtDownPayment.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDownPayment.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDownPayment.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDownPayment.BackColor = System.Drawing.Color.White
        Me.txtDownPayment.DecimalDigits = 2
        Me.txtDownPayment.EditMode = Janus.Windows.GridEX.NumericEditMode.AlwaysEditMode
        Me.txtDownPayment.ForeColor = System.Drawing.Color.Black
        Me.txtDownPayment.FormatString = "$#,##0;($#,##0)"
        Me.txtDownPayment.Location = New System.Drawing.Point(208, 12)
        Me.txtDownPayment.Name = "txtDownPayment"
        Me.txtDownPayment.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullWhenNoChanges
        Me.txtDownPayment.Size = New System.Drawing.Size(96, 20)
        Me.txtDownPayment.TabIndex = 1
        Me.txtDownPayment.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtDownPayment.Value = Nothing
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.BackPanel.Controls.Add(Me.txtMaxLTV)
        Me.BackPanel.Controls.Add(Me.SrLabel4)
        Me.BackPanel.Controls.Add(Me.SrLabel110)
        Me.BackPanel.Controls.Add(Me.UiGroupBox4)
        Me.BackPanel.Controls.Add(Me.SrLabel1)
        Me.BackPanel.Controls.Add(Me.txtDownPayment)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(328, 152)
        Me.BackPanel.TabIndex = 6
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtMaxLTV
        '
        Me.txtMaxLTV.AutoScroll = False
        Me.txtMaxLTV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMaxLTV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMaxLTV.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtMaxLTV.BackColor = System.Drawing.Color.White
        Me.txtMaxLTV.DecimalDigits = 2
        Me.txtMaxLTV.EditMode = Janus.Windows.GridEX.NumericEditMode.AlwaysEditMode
        Me.txtMaxLTV.FormatString = "#,##0"
        Me.txtMaxLTV.Location = New System.Drawing.Point(208, 36)
        Me.txtMaxLTV.Name = "txtMaxLTV"
        Me.txtMaxLTV.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullWhenNoChanges
        Me.txtMaxLTV.Size = New System.Drawing.Size(96, 20)
        Me.txtMaxLTV.TabIndex = 247
        Me.txtMaxLTV.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtMaxLTV.Value = Nothing
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(300, 40)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel4.TabIndex = 249
        Me.SrLabel4.Text = "%"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel110
        '
        Me.SrLabel110.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel110.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel110.ForeColor = System.Drawing.Color.Black
        Me.SrLabel110.Location = New System.Drawing.Point(80, 36)
        Me.SrLabel110.Name = "SrLabel110"
        Me.SrLabel110.Size = New System.Drawing.Size(116, 20)
        Me.SrLabel110.TabIndex = 248
        Me.SrLabel110.Text = "Maximum LTV"
        Me.SrLabel110.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiGroupBox4
        '
        Me.UiGroupBox4.BackColor = System.Drawing.Color.Thistle
        Me.UiGroupBox4.Controls.Add(Me.txtMaxPurchasePrice)
        Me.UiGroupBox4.Controls.Add(Me.SrLabel5)
        Me.UiGroupBox4.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox4.Location = New System.Drawing.Point(8, 76)
        Me.UiGroupBox4.Name = "UiGroupBox4"
        Me.UiGroupBox4.Size = New System.Drawing.Size(312, 64)
        Me.UiGroupBox4.TabIndex = 246
        Me.UiGroupBox4.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtMaxPurchasePrice
        '
        Me.txtMaxPurchasePrice.AutoScroll = False
        Me.txtMaxPurchasePrice.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMaxPurchasePrice.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMaxPurchasePrice.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtMaxPurchasePrice.BackColor = System.Drawing.Color.Gainsboro
        Me.txtMaxPurchasePrice.EditMode = Janus.Windows.GridEX.NumericEditMode.AlwaysEditMode
        Me.txtMaxPurchasePrice.ForeColor = System.Drawing.Color.Black
        Me.txtMaxPurchasePrice.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Number
        Me.txtMaxPurchasePrice.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtMaxPurchasePrice.Location = New System.Drawing.Point(108, 36)
        Me.txtMaxPurchasePrice.Name = "txtMaxPurchasePrice"
        Me.txtMaxPurchasePrice.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullWhenNoChanges
        Me.txtMaxPurchasePrice.ReadOnly = True
        Me.txtMaxPurchasePrice.Size = New System.Drawing.Size(96, 20)
        Me.txtMaxPurchasePrice.TabIndex = 245
        Me.txtMaxPurchasePrice.TabStop = False
        Me.txtMaxPurchasePrice.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtMaxPurchasePrice.Value = Nothing
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(52, 4)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(208, 23)
        Me.SrLabel5.TabIndex = 244
        Me.SrLabel5.Text = "Maximum Purchase Price"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(8, 12)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(192, 23)
        Me.SrLabel1.TabIndex = 9
        Me.SrLabel1.Text = "Available Down Payment"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CPBuyerInvestorComCalcControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.BackPanel)
        Me.Name = "CPBuyerInvestorComCalcControl"
        Me.Size = New System.Drawing.Size(328, 152)
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
