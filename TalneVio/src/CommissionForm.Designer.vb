Partial Class CommissionForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrPanel1 As SRCustomControls.SRPanel
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents cmdSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSaveAndClose As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSaveAndClose1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdClose As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdClose1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents txtGrossCompanyFeePercent As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents lblGrossCompanyFee As SRCustomControls.SRLabelTitle
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents txtBusinessAmount As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblBusinessAmount As SRCustomControls.SRLabelTitle
    Public WithEvents lblOr As SRCustomControls.SRLabel
    Friend WithEvents txtGrossCompanyFeeAmount As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabelTitle1 As SRCustomControls.SRLabelTitle
    Friend WithEvents txtTotalThirdParty As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblTotalThirdParty As SRCustomControls.SRLabel
    Friend WithEvents SrLabelTitle2 As SRCustomControls.SRLabelTitle
    Friend WithEvents gxInternalSplits As Janus.Windows.GridEX.GridEX
    Friend WithEvents gxThirdPartySplits As Janus.Windows.GridEX.GridEX
    Friend WithEvents txtTotalCompanyLessThirdParty As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents cmdDelete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDelete1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDeleteThirdParty As SRCustomControls.SRButton
    Friend WithEvents cmdDeleteInternal As SRCustomControls.SRButton
    Friend WithEvents cmdUpdate As SRCustomControls.SRButton
    Friend WithEvents lblWarning As SRCustomControls.SRLabelNote
    Friend WithEvents txtTotalBrokerFees As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CommissionForm))
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdDeleteInternal = New SRCustomControls.SRButton
        Me.cmdDeleteThirdParty = New SRCustomControls.SRButton
        Me.txtTotalCompanyLessThirdParty = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.gxInternalSplits = New Janus.Windows.GridEX.GridEX
        Me.SrLabelTitle2 = New SRCustomControls.SRLabelTitle
        Me.txtTotalThirdParty = New SRCustomControls.SRTextBoxCurrency
        Me.lblTotalThirdParty = New SRCustomControls.SRLabel
        Me.SrLabelTitle1 = New SRCustomControls.SRLabelTitle
        Me.cmdUpdate = New SRCustomControls.SRButton
        Me.lblWarning = New SRCustomControls.SRLabelNote
        Me.gxThirdPartySplits = New Janus.Windows.GridEX.GridEX
        Me.SrPanel1 = New SRCustomControls.SRPanel
        Me.txtGrossCompanyFeeAmount = New SRCustomControls.SRTextBoxCurrency
        Me.txtGrossCompanyFeePercent = New SRCustomControls.SRTextBoxDecimal
        Me.lblOr = New SRCustomControls.SRLabel
        Me.lblGrossCompanyFee = New SRCustomControls.SRLabelTitle
        Me.txtBusinessAmount = New SRCustomControls.SRTextBoxCurrency
        Me.lblBusinessAmount = New SRCustomControls.SRLabelTitle
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.cmdSave1 = New Janus.Windows.UI.CommandBars.UICommand("cmdSave")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdSaveAndClose1 = New Janus.Windows.UI.CommandBars.UICommand("cmdSaveAndClose")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdDelete1 = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdClose1 = New Janus.Windows.UI.CommandBars.UICommand("cmdClose")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdSave = New Janus.Windows.UI.CommandBars.UICommand("cmdSave")
        Me.cmdSaveAndClose = New Janus.Windows.UI.CommandBars.UICommand("cmdSaveAndClose")
        Me.cmdClose = New Janus.Windows.UI.CommandBars.UICommand("cmdClose")
        Me.cmdDelete = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete")
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.txtTotalBrokerFees = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel1 = New SRCustomControls.SRLabel
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gxInternalSplits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gxThirdPartySplits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SrPanel1.SuspendLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Control
        Me.gbBackground.Controls.Add(Me.txtTotalBrokerFees)
        Me.gbBackground.Controls.Add(Me.SrLabel1)
        Me.gbBackground.Controls.Add(Me.cmdDeleteInternal)
        Me.gbBackground.Controls.Add(Me.cmdDeleteThirdParty)
        Me.gbBackground.Controls.Add(Me.txtTotalCompanyLessThirdParty)
        Me.gbBackground.Controls.Add(Me.SrLabel4)
        Me.gbBackground.Controls.Add(Me.gxInternalSplits)
        Me.gbBackground.Controls.Add(Me.SrLabelTitle2)
        Me.gbBackground.Controls.Add(Me.txtTotalThirdParty)
        Me.gbBackground.Controls.Add(Me.lblTotalThirdParty)
        Me.gbBackground.Controls.Add(Me.SrLabelTitle1)
        Me.gbBackground.Controls.Add(Me.cmdUpdate)
        Me.gbBackground.Controls.Add(Me.lblWarning)
        Me.gbBackground.Controls.Add(Me.gxThirdPartySplits)
        Me.gbBackground.Controls.Add(Me.SrPanel1)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 26)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(578, 590)
        Me.gbBackground.TabIndex = 3
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdDeleteInternal
        '
        Me.cmdDeleteInternal.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteInternal.Location = New System.Drawing.Point(448, 472)
        Me.cmdDeleteInternal.Name = "cmdDeleteInternal"
        Me.cmdDeleteInternal.Size = New System.Drawing.Size(72, 24)
        Me.cmdDeleteInternal.TabIndex = 26
        Me.cmdDeleteInternal.Text = "Delete"
        '
        'cmdDeleteThirdParty
        '
        Me.cmdDeleteThirdParty.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteThirdParty.Location = New System.Drawing.Point(440, 240)
        Me.cmdDeleteThirdParty.Name = "cmdDeleteThirdParty"
        Me.cmdDeleteThirdParty.Size = New System.Drawing.Size(72, 24)
        Me.cmdDeleteThirdParty.TabIndex = 25
        Me.cmdDeleteThirdParty.Text = "Delete"
        '
        'txtTotalCompanyLessThirdParty
        '
        Me.txtTotalCompanyLessThirdParty.AutoScroll = False
        Me.txtTotalCompanyLessThirdParty.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalCompanyLessThirdParty.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalCompanyLessThirdParty.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalCompanyLessThirdParty.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtTotalCompanyLessThirdParty.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalCompanyLessThirdParty.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtTotalCompanyLessThirdParty.Location = New System.Drawing.Point(312, 264)
        Me.txtTotalCompanyLessThirdParty.Name = "txtTotalCompanyLessThirdParty"
        Me.txtTotalCompanyLessThirdParty.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Value
        Me.txtTotalCompanyLessThirdParty.ReadOnly = True
        Me.txtTotalCompanyLessThirdParty.Size = New System.Drawing.Size(96, 21)
        Me.txtTotalCompanyLessThirdParty.TabIndex = 22
        Me.txtTotalCompanyLessThirdParty.Text = "$0.00"
        Me.txtTotalCompanyLessThirdParty.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTotalCompanyLessThirdParty.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SrLabel4
        '
        Me.SrLabel4.AutoSize = True
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(80, 264)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(212, 17)
        Me.SrLabel4.TabIndex = 21
        Me.SrLabel4.Text = "Company Fee Less Third Party Fees:"
        '
        'gxInternalSplits
        '
        Me.gxInternalSplits.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gxInternalSplits.AllowColumnDrag = False
        Me.gxInternalSplits.AutoEdit = True
        Me.gxInternalSplits.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gxInternalSplits.Enabled = False
        Me.gxInternalSplits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gxInternalSplits.GroupByBoxVisible = False
        Me.gxInternalSplits.Location = New System.Drawing.Point(21, 312)
        Me.gxInternalSplits.Name = "gxInternalSplits"
        Me.gxInternalSplits.Size = New System.Drawing.Size(536, 160)
        Me.gxInternalSplits.TabIndex = 20
        '
        'SrLabelTitle2
        '
        Me.SrLabelTitle2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabelTitle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabelTitle2.ForeColor = System.Drawing.Color.Black
        Me.SrLabelTitle2.Location = New System.Drawing.Point(231, 288)
        Me.SrLabelTitle2.Name = "SrLabelTitle2"
        Me.SrLabelTitle2.Size = New System.Drawing.Size(152, 23)
        Me.SrLabelTitle2.TabIndex = 19
        Me.SrLabelTitle2.Text = "Broker Commissions"
        Me.SrLabelTitle2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTotalThirdParty
        '
        Me.txtTotalThirdParty.AutoScroll = False
        Me.txtTotalThirdParty.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalThirdParty.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalThirdParty.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalThirdParty.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtTotalThirdParty.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalThirdParty.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtTotalThirdParty.Location = New System.Drawing.Point(312, 240)
        Me.txtTotalThirdParty.Name = "txtTotalThirdParty"
        Me.txtTotalThirdParty.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Value
        Me.txtTotalThirdParty.ReadOnly = True
        Me.txtTotalThirdParty.Size = New System.Drawing.Size(96, 21)
        Me.txtTotalThirdParty.TabIndex = 16
        Me.txtTotalThirdParty.TabStop = False
        Me.txtTotalThirdParty.Text = "$0.00"
        Me.txtTotalThirdParty.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTotalThirdParty.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblTotalThirdParty
        '
        Me.lblTotalThirdParty.AutoSize = True
        Me.lblTotalThirdParty.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalThirdParty.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalThirdParty.ForeColor = System.Drawing.Color.Black
        Me.lblTotalThirdParty.Location = New System.Drawing.Point(160, 240)
        Me.lblTotalThirdParty.Name = "lblTotalThirdParty"
        Me.lblTotalThirdParty.Size = New System.Drawing.Size(134, 17)
        Me.lblTotalThirdParty.TabIndex = 15
        Me.lblTotalThirdParty.Text = "Total Third Party Fees:"
        '
        'SrLabelTitle1
        '
        Me.SrLabelTitle1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabelTitle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabelTitle1.ForeColor = System.Drawing.Color.Black
        Me.SrLabelTitle1.Location = New System.Drawing.Point(185, 56)
        Me.SrLabelTitle1.Name = "SrLabelTitle1"
        Me.SrLabelTitle1.Size = New System.Drawing.Size(208, 24)
        Me.SrLabelTitle1.TabIndex = 6
        Me.SrLabelTitle1.Text = "Third Party Commissions"
        Me.SrLabelTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdate.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUpdate.Location = New System.Drawing.Point(504, 552)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(72, 24)
        Me.cmdUpdate.TabIndex = 5
        Me.cmdUpdate.Text = "Update"
        Me.cmdUpdate.Visible = False
        '
        'lblWarning
        '
        Me.lblWarning.BackColor = System.Drawing.Color.Transparent
        Me.lblWarning.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(24, 544)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(472, 40)
        Me.lblWarning.TabIndex = 4
        Me.lblWarning.Visible = False
        '
        'gxThirdPartySplits
        '
        Me.gxThirdPartySplits.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gxThirdPartySplits.AllowColumnDrag = False
        Me.gxThirdPartySplits.AutoEdit = True
        Me.gxThirdPartySplits.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gxThirdPartySplits.Enabled = False
        Me.gxThirdPartySplits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gxThirdPartySplits.GroupByBoxVisible = False
        Me.gxThirdPartySplits.Location = New System.Drawing.Point(21, 80)
        Me.gxThirdPartySplits.Name = "gxThirdPartySplits"
        Me.gxThirdPartySplits.Size = New System.Drawing.Size(536, 160)
        Me.gxThirdPartySplits.TabIndex = 3
        '
        'SrPanel1
        '
        Me.SrPanel1.BackColor = System.Drawing.Color.Transparent
        Me.SrPanel1.Controls.Add(Me.txtGrossCompanyFeeAmount)
        Me.SrPanel1.Controls.Add(Me.txtGrossCompanyFeePercent)
        Me.SrPanel1.Controls.Add(Me.lblOr)
        Me.SrPanel1.Controls.Add(Me.lblGrossCompanyFee)
        Me.SrPanel1.Controls.Add(Me.txtBusinessAmount)
        Me.SrPanel1.Controls.Add(Me.lblBusinessAmount)
        Me.SrPanel1.Location = New System.Drawing.Point(33, 8)
        Me.SrPanel1.Name = "SrPanel1"
        Me.SrPanel1.Size = New System.Drawing.Size(512, 40)
        Me.SrPanel1.TabIndex = 2
        '
        'txtGrossCompanyFeeAmount
        '
        Me.txtGrossCompanyFeeAmount.AutoScroll = False
        Me.txtGrossCompanyFeeAmount.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtGrossCompanyFeeAmount.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtGrossCompanyFeeAmount.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtGrossCompanyFeeAmount.BackColor = System.Drawing.Color.White
        Me.txtGrossCompanyFeeAmount.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtGrossCompanyFeeAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGrossCompanyFeeAmount.ForeColor = System.Drawing.Color.Black
        Me.txtGrossCompanyFeeAmount.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtGrossCompanyFeeAmount.Location = New System.Drawing.Point(412, 8)
        Me.txtGrossCompanyFeeAmount.Name = "txtGrossCompanyFeeAmount"
        Me.txtGrossCompanyFeeAmount.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Value
        Me.txtGrossCompanyFeeAmount.Size = New System.Drawing.Size(96, 21)
        Me.txtGrossCompanyFeeAmount.TabIndex = 9
        Me.txtGrossCompanyFeeAmount.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtGrossCompanyFeeAmount.Value = Nothing
        '
        'txtGrossCompanyFeePercent
        '
        Me.txtGrossCompanyFeePercent.AutoScroll = False
        Me.txtGrossCompanyFeePercent.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtGrossCompanyFeePercent.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtGrossCompanyFeePercent.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtGrossCompanyFeePercent.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGrossCompanyFeePercent.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtGrossCompanyFeePercent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGrossCompanyFeePercent.FormatString = "#,##0.00"
        Me.txtGrossCompanyFeePercent.Location = New System.Drawing.Point(336, 8)
        Me.txtGrossCompanyFeePercent.Name = "txtGrossCompanyFeePercent"
        Me.txtGrossCompanyFeePercent.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Value
        Me.txtGrossCompanyFeePercent.Size = New System.Drawing.Size(40, 21)
        Me.txtGrossCompanyFeePercent.TabIndex = 7
        Me.txtGrossCompanyFeePercent.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
        Me.txtGrossCompanyFeePercent.Value = Nothing
        '
        'lblOr
        '
        Me.lblOr.AutoSize = True
        Me.lblOr.BackColor = System.Drawing.Color.Transparent
        Me.lblOr.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOr.ForeColor = System.Drawing.Color.Black
        Me.lblOr.Location = New System.Drawing.Point(374, 8)
        Me.lblOr.Name = "lblOr"
        Me.lblOr.Size = New System.Drawing.Size(37, 17)
        Me.lblOr.TabIndex = 5
        Me.lblOr.Text = "% OR"
        Me.lblOr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGrossCompanyFee
        '
        Me.lblGrossCompanyFee.AutoSize = True
        Me.lblGrossCompanyFee.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrossCompanyFee.ForeColor = System.Drawing.Color.Black
        Me.lblGrossCompanyFee.Location = New System.Drawing.Point(198, 8)
        Me.lblGrossCompanyFee.Name = "lblGrossCompanyFee"
        Me.lblGrossCompanyFee.Size = New System.Drawing.Size(134, 17)
        Me.lblGrossCompanyFee.TabIndex = 3
        Me.lblGrossCompanyFee.Text = "Gross Company Fee:"
        Me.lblGrossCompanyFee.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBusinessAmount
        '
        Me.txtBusinessAmount.AutoScroll = False
        Me.txtBusinessAmount.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBusinessAmount.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBusinessAmount.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBusinessAmount.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtBusinessAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBusinessAmount.ForeColor = System.Drawing.Color.Black
        Me.txtBusinessAmount.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtBusinessAmount.Location = New System.Drawing.Point(100, 8)
        Me.txtBusinessAmount.Name = "txtBusinessAmount"
        Me.txtBusinessAmount.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Value
        Me.txtBusinessAmount.ReadOnly = True
        Me.txtBusinessAmount.Size = New System.Drawing.Size(96, 21)
        Me.txtBusinessAmount.TabIndex = 2
        Me.txtBusinessAmount.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtBusinessAmount.Value = Nothing
        '
        'lblBusinessAmount
        '
        Me.lblBusinessAmount.AutoSize = True
        Me.lblBusinessAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBusinessAmount.ForeColor = System.Drawing.Color.Black
        Me.lblBusinessAmount.Location = New System.Drawing.Point(8, 8)
        Me.lblBusinessAmount.Name = "lblBusinessAmount"
        Me.lblBusinessAmount.Size = New System.Drawing.Size(93, 17)
        Me.lblBusinessAmount.TabIndex = 1
        Me.lblBusinessAmount.Text = "Loan Amount:"
        Me.lblBusinessAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSave, Me.cmdSaveAndClose, Me.cmdClose, Me.cmdDelete})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.Id = New System.Guid("1f60f600-2786-4555-b16e-f2497249e330")
        Me.UiCommandManager1.ImageList = Me.imageList1
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.TabIndex = 0
        '
        'UiCommandBar1
        '
        Me.UiCommandBar1.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSave1, Me.Separator2, Me.cmdSaveAndClose1, Me.Separator1, Me.cmdDelete1, Me.Separator4, Me.Separator3, Me.cmdClose1, Me.Separator5})
        Me.UiCommandBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.OriginalRowIndex = -1
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.Size = New System.Drawing.Size(294, 26)
        Me.UiCommandBar1.TabIndex = 0
        Me.UiCommandBar1.Text = "CommandBar1"
        '
        'cmdSave1
        '
        Me.cmdSave1.Key = "cmdSave"
        Me.cmdSave1.Name = "cmdSave1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'cmdSaveAndClose1
        '
        Me.cmdSaveAndClose1.Key = "cmdSaveAndClose"
        Me.cmdSaveAndClose1.Name = "cmdSaveAndClose1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'cmdDelete1
        '
        Me.cmdDelete1.Key = "cmdDelete"
        Me.cmdDelete1.Name = "cmdDelete1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'cmdClose1
        '
        Me.cmdClose1.Key = "cmdClose"
        Me.cmdClose1.Name = "cmdClose1"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'cmdSave
        '
        Me.cmdSave.ImageIndex = 4
        Me.cmdSave.Key = "cmdSave"
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Text = "Save"
        '
        'cmdSaveAndClose
        '
        Me.cmdSaveAndClose.ImageIndex = 4
        Me.cmdSaveAndClose.Key = "cmdSaveAndClose"
        Me.cmdSaveAndClose.Name = "cmdSaveAndClose"
        Me.cmdSaveAndClose.Text = "Save && Close"
        '
        'cmdClose
        '
        Me.cmdClose.Key = "cmdClose"
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Text = "Close"
        '
        'cmdDelete
        '
        Me.cmdDelete.Key = "cmdDelete"
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Text = "Delete"
        '
        'imageList1
        '
        Me.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.TabIndex = 0
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.TabIndex = 0
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.UiCommandBar1)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(578, 26)
        Me.TopRebar1.TabIndex = 4
        '
        'txtTotalBrokerFees
        '
        Me.txtTotalBrokerFees.AutoScroll = False
        Me.txtTotalBrokerFees.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalBrokerFees.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalBrokerFees.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalBrokerFees.EditMode = Janus.Windows.GridEX.NumericEditMode.Value
        Me.txtTotalBrokerFees.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalBrokerFees.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtTotalBrokerFees.Location = New System.Drawing.Point(312, 496)
        Me.txtTotalBrokerFees.Name = "txtTotalBrokerFees"
        Me.txtTotalBrokerFees.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Value
        Me.txtTotalBrokerFees.ReadOnly = True
        Me.txtTotalBrokerFees.Size = New System.Drawing.Size(96, 21)
        Me.txtTotalBrokerFees.TabIndex = 28
        Me.txtTotalBrokerFees.Text = "$0.00"
        Me.txtTotalBrokerFees.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTotalBrokerFees.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SrLabel1
        '
        Me.SrLabel1.AutoSize = True
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(183, 498)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(109, 17)
        Me.SrLabel1.TabIndex = 27
        Me.SrLabel1.Text = "Total Broker Fees:"
        '
        'CommissionForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(578, 616)
        Me.Controls.Add(Me.gbBackground)
        Me.Controls.Add(Me.TopRebar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "CommissionForm"
        Me.Text = "Commission"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gxInternalSplits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gxThirdPartySplits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SrPanel1.ResumeLayout(False)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
