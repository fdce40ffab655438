<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommissionControl
    Inherits TalneVio.DataControl

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents SrPanel1 As SRCustomControls.SRPanel
    Friend WithEvents txtFeePercent As SRCustomControls.SRTextBoxNumber
    Friend WithEvents lblFeePercent As SRCustomControls.SRLabel
    Friend WithEvents txtTotalInternalSplits As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblTotalInternal As SRCustomControls.SRLabel
    Friend WithEvents txtFeeAmount As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblFeeAmount As SRCustomControls.SRLabel
    Friend WithEvents txtTotalThirdParty As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblTotalThirdParty As SRCustomControls.SRLabel
    Friend WithEvents txtBusinessAmount As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblBusinessAmount As SRCustomControls.SRLabel
    Friend WithEvents cmdCommission As SRCustomControls.SRButton
    Friend WithEvents lblBusinessAmountValue As SRCustomControls.SRLabel
    Friend WithEvents lblFeeAmountValue As SRCustomControls.SRLabel
    Friend WithEvents lblPercentValue As SRCustomControls.SRLabel
    Friend WithEvents lblBrokerTotalAmount As SRCustomControls.SRLabel
    Friend WithEvents lblTotalThirdPartyAmount As SRCustomControls.SRLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SrPanel1 = New SRCustomControls.SRPanel
        Me.lblTotalThirdPartyAmount = New SRCustomControls.SRLabel
        Me.lblBrokerTotalAmount = New SRCustomControls.SRLabel
        Me.lblPercentValue = New SRCustomControls.SRLabel
        Me.lblFeeAmountValue = New SRCustomControls.SRLabel
        Me.lblBusinessAmountValue = New SRCustomControls.SRLabel
        Me.txtFeePercent = New SRCustomControls.SRTextBoxNumber
        Me.lblFeePercent = New SRCustomControls.SRLabel
        Me.txtTotalInternalSplits = New SRCustomControls.SRTextBoxCurrency
        Me.lblTotalInternal = New SRCustomControls.SRLabel
        Me.txtFeeAmount = New SRCustomControls.SRTextBoxCurrency
        Me.lblFeeAmount = New SRCustomControls.SRLabel
        Me.txtTotalThirdParty = New SRCustomControls.SRTextBoxCurrency
        Me.lblTotalThirdParty = New SRCustomControls.SRLabel
        Me.txtBusinessAmount = New SRCustomControls.SRTextBoxCurrency
        Me.lblBusinessAmount = New SRCustomControls.SRLabel
        Me.cmdCommission = New SRCustomControls.SRButton
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SrPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmProvider
        '
        Me.cmProvider.ContainerControl = Me
        '
        'SrPanel1
        '
        Me.SrPanel1.BackColor = System.Drawing.Color.Transparent
        Me.SrPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SrPanel1.Controls.Add(Me.lblTotalThirdPartyAmount)
        Me.SrPanel1.Controls.Add(Me.lblBrokerTotalAmount)
        Me.SrPanel1.Controls.Add(Me.lblPercentValue)
        Me.SrPanel1.Controls.Add(Me.lblFeeAmountValue)
        Me.SrPanel1.Controls.Add(Me.lblBusinessAmountValue)
        Me.SrPanel1.Controls.Add(Me.txtFeePercent)
        Me.SrPanel1.Controls.Add(Me.lblFeePercent)
        Me.SrPanel1.Controls.Add(Me.txtTotalInternalSplits)
        Me.SrPanel1.Controls.Add(Me.lblTotalInternal)
        Me.SrPanel1.Controls.Add(Me.txtFeeAmount)
        Me.SrPanel1.Controls.Add(Me.lblFeeAmount)
        Me.SrPanel1.Controls.Add(Me.txtTotalThirdParty)
        Me.SrPanel1.Controls.Add(Me.lblTotalThirdParty)
        Me.SrPanel1.Controls.Add(Me.txtBusinessAmount)
        Me.SrPanel1.Controls.Add(Me.lblBusinessAmount)
        Me.SrPanel1.Controls.Add(Me.cmdCommission)
        Me.SrPanel1.Location = New System.Drawing.Point(0, 0)
        Me.SrPanel1.Name = "SrPanel1"
        Me.SrPanel1.Size = New System.Drawing.Size(416, 128)
        Me.SrPanel1.TabIndex = 14
        '
        'lblTotalThirdPartyAmount
        '
        Me.lblTotalThirdPartyAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalThirdPartyAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalThirdPartyAmount.ForeColor = System.Drawing.Color.Black
        Me.lblTotalThirdPartyAmount.Location = New System.Drawing.Point(136, 68)
        Me.lblTotalThirdPartyAmount.Name = "lblTotalThirdPartyAmount"
        Me.lblTotalThirdPartyAmount.Size = New System.Drawing.Size(96, 21)
        Me.lblTotalThirdPartyAmount.TabIndex = 30
        Me.lblTotalThirdPartyAmount.Text = "SrLabel6"
        '
        'lblBrokerTotalAmount
        '
        Me.lblBrokerTotalAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblBrokerTotalAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBrokerTotalAmount.ForeColor = System.Drawing.Color.Black
        Me.lblBrokerTotalAmount.Location = New System.Drawing.Point(136, 97)
        Me.lblBrokerTotalAmount.Name = "lblBrokerTotalAmount"
        Me.lblBrokerTotalAmount.Size = New System.Drawing.Size(96, 21)
        Me.lblBrokerTotalAmount.TabIndex = 29
        Me.lblBrokerTotalAmount.Text = "SrLabel5"
        '
        'lblPercentValue
        '
        Me.lblPercentValue.BackColor = System.Drawing.Color.Transparent
        Me.lblPercentValue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercentValue.ForeColor = System.Drawing.Color.Black
        Me.lblPercentValue.Location = New System.Drawing.Point(136, 39)
        Me.lblPercentValue.Name = "lblPercentValue"
        Me.lblPercentValue.Size = New System.Drawing.Size(64, 20)
        Me.lblPercentValue.TabIndex = 28
        Me.lblPercentValue.Text = "SrLabel4"
        '
        'lblFeeAmountValue
        '
        Me.lblFeeAmountValue.BackColor = System.Drawing.Color.Transparent
        Me.lblFeeAmountValue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFeeAmountValue.ForeColor = System.Drawing.Color.Black
        Me.lblFeeAmountValue.Location = New System.Drawing.Point(288, 39)
        Me.lblFeeAmountValue.Name = "lblFeeAmountValue"
        Me.lblFeeAmountValue.Size = New System.Drawing.Size(96, 21)
        Me.lblFeeAmountValue.TabIndex = 27
        Me.lblFeeAmountValue.Text = "SrLabel3"
        '
        'lblBusinessAmountValue
        '
        Me.lblBusinessAmountValue.BackColor = System.Drawing.Color.Transparent
        Me.lblBusinessAmountValue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBusinessAmountValue.ForeColor = System.Drawing.Color.Black
        Me.lblBusinessAmountValue.Location = New System.Drawing.Point(136, 10)
        Me.lblBusinessAmountValue.Name = "lblBusinessAmountValue"
        Me.lblBusinessAmountValue.Size = New System.Drawing.Size(96, 21)
        Me.lblBusinessAmountValue.TabIndex = 26
        Me.lblBusinessAmountValue.Text = "SrLabel2"
        Me.lblBusinessAmountValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFeePercent
        '
        Me.txtFeePercent.AutoScroll = False
        Me.txtFeePercent.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFeePercent.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFeePercent.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtFeePercent.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalInput
        Me.txtFeePercent.FormatString = "#,##0.00"
        Me.txtFeePercent.Location = New System.Drawing.Point(136, 39)
        Me.txtFeePercent.Name = "txtFeePercent"
        Me.txtFeePercent.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ReturnZeroIfNull
        Me.txtFeePercent.ReadOnly = True
        Me.txtFeePercent.Size = New System.Drawing.Size(40, 20)
        Me.txtFeePercent.TabIndex = 24
        Me.txtFeePercent.Text = "0.00"
        Me.txtFeePercent.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtFeePercent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblFeePercent
        '
        Me.lblFeePercent.BackColor = System.Drawing.Color.Transparent
        Me.lblFeePercent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFeePercent.ForeColor = System.Drawing.Color.Black
        Me.lblFeePercent.Location = New System.Drawing.Point(8, 37)
        Me.lblFeePercent.Name = "lblFeePercent"
        Me.lblFeePercent.Size = New System.Drawing.Size(120, 21)
        Me.lblFeePercent.TabIndex = 23
        Me.lblFeePercent.Text = "Fee Percent"
        Me.lblFeePercent.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalInternalSplits
        '
        Me.txtTotalInternalSplits.AutoScroll = False
        Me.txtTotalInternalSplits.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalInternalSplits.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalInternalSplits.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalInternalSplits.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalInput
        Me.txtTotalInternalSplits.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalInternalSplits.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtTotalInternalSplits.Location = New System.Drawing.Point(136, 97)
        Me.txtTotalInternalSplits.Name = "txtTotalInternalSplits"
        Me.txtTotalInternalSplits.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ReturnZeroIfNull
        Me.txtTotalInternalSplits.ReadOnly = True
        Me.txtTotalInternalSplits.Size = New System.Drawing.Size(96, 21)
        Me.txtTotalInternalSplits.TabIndex = 22
        Me.txtTotalInternalSplits.Text = "$0.00"
        Me.txtTotalInternalSplits.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtTotalInternalSplits.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblTotalInternal
        '
        Me.lblTotalInternal.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalInternal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalInternal.ForeColor = System.Drawing.Color.Black
        Me.lblTotalInternal.Location = New System.Drawing.Point(8, 95)
        Me.lblTotalInternal.Name = "lblTotalInternal"
        Me.lblTotalInternal.Size = New System.Drawing.Size(120, 21)
        Me.lblTotalInternal.TabIndex = 21
        Me.lblTotalInternal.Text = "Total Broker"
        Me.lblTotalInternal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFeeAmount
        '
        Me.txtFeeAmount.AutoScroll = False
        Me.txtFeeAmount.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFeeAmount.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFeeAmount.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtFeeAmount.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalInput
        Me.txtFeeAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFeeAmount.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtFeeAmount.Location = New System.Drawing.Point(288, 39)
        Me.txtFeeAmount.Name = "txtFeeAmount"
        Me.txtFeeAmount.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ReturnZeroIfNull
        Me.txtFeeAmount.ReadOnly = True
        Me.txtFeeAmount.Size = New System.Drawing.Size(96, 21)
        Me.txtFeeAmount.TabIndex = 20
        Me.txtFeeAmount.Text = "$0.00"
        Me.txtFeeAmount.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtFeeAmount.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblFeeAmount
        '
        Me.lblFeeAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblFeeAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFeeAmount.ForeColor = System.Drawing.Color.Black
        Me.lblFeeAmount.Location = New System.Drawing.Point(200, 37)
        Me.lblFeeAmount.Name = "lblFeeAmount"
        Me.lblFeeAmount.Size = New System.Drawing.Size(80, 21)
        Me.lblFeeAmount.TabIndex = 19
        Me.lblFeeAmount.Text = "Fee Amount"
        Me.lblFeeAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTotalThirdParty
        '
        Me.txtTotalThirdParty.AutoScroll = False
        Me.txtTotalThirdParty.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalThirdParty.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalThirdParty.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalThirdParty.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalInput
        Me.txtTotalThirdParty.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalThirdParty.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtTotalThirdParty.Location = New System.Drawing.Point(136, 68)
        Me.txtTotalThirdParty.Name = "txtTotalThirdParty"
        Me.txtTotalThirdParty.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ReturnZeroIfNull
        Me.txtTotalThirdParty.ReadOnly = True
        Me.txtTotalThirdParty.Size = New System.Drawing.Size(96, 21)
        Me.txtTotalThirdParty.TabIndex = 18
        Me.txtTotalThirdParty.Text = "$0.00"
        Me.txtTotalThirdParty.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtTotalThirdParty.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblTotalThirdParty
        '
        Me.lblTotalThirdParty.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalThirdParty.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalThirdParty.ForeColor = System.Drawing.Color.Black
        Me.lblTotalThirdParty.Location = New System.Drawing.Point(8, 66)
        Me.lblTotalThirdParty.Name = "lblTotalThirdParty"
        Me.lblTotalThirdParty.Size = New System.Drawing.Size(120, 21)
        Me.lblTotalThirdParty.TabIndex = 17
        Me.lblTotalThirdParty.Text = "Total Third Party"
        Me.lblTotalThirdParty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBusinessAmount
        '
        Me.txtBusinessAmount.AutoScroll = False
        Me.txtBusinessAmount.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBusinessAmount.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBusinessAmount.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBusinessAmount.EditMode = Janus.Windows.GridEX.NumericEditMode.DecimalInput
        Me.txtBusinessAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBusinessAmount.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtBusinessAmount.Location = New System.Drawing.Point(136, 10)
        Me.txtBusinessAmount.Name = "txtBusinessAmount"
        Me.txtBusinessAmount.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ReturnZeroIfNull
        Me.txtBusinessAmount.ReadOnly = True
        Me.txtBusinessAmount.Size = New System.Drawing.Size(96, 21)
        Me.txtBusinessAmount.TabIndex = 16
        Me.txtBusinessAmount.Text = "$0.00"
        Me.txtBusinessAmount.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBusinessAmount.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblBusinessAmount
        '
        Me.lblBusinessAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblBusinessAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBusinessAmount.ForeColor = System.Drawing.Color.Black
        Me.lblBusinessAmount.Location = New System.Drawing.Point(8, 8)
        Me.lblBusinessAmount.Name = "lblBusinessAmount"
        Me.lblBusinessAmount.Size = New System.Drawing.Size(120, 21)
        Me.lblBusinessAmount.TabIndex = 15
        Me.lblBusinessAmount.Text = "Business Amount"
        Me.lblBusinessAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCommission
        '
        Me.cmdCommission.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCommission.Location = New System.Drawing.Point(264, 96)
        Me.cmdCommission.Name = "cmdCommission"
        Me.cmdCommission.Size = New System.Drawing.Size(104, 24)
        Me.cmdCommission.TabIndex = 14
        Me.cmdCommission.Text = "View Breakdown"
        '
        'CommissionControl
        '
        Me.Controls.Add(Me.SrPanel1)
        Me.Name = "CommissionControl"
        Me.Size = New System.Drawing.Size(384, 136)
        Me.Controls.SetChildIndex(Me.SrPanel1, 0)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SrPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
