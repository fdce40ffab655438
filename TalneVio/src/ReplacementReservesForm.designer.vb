Imports SRCustomControls

Partial Class ReplacementReservesForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cmdSave As SRCustomControls.SRButton

    Friend WithEvents cmdExit As SRCustomControls.SRButton

    Public WithEvents SrLabel84 As SRCustomControls.SRLabel

    Public WithEvents SrLabel1 As SRCustomControls.SRLabel

    Public WithEvents SrLabel103 As SRCustomControls.SRLabel

    Friend WithEvents Label1 As System.Windows.Forms.Label

    Friend WithEvents optTIWholeDollars As SRCustomControls.SRRadioButton

    Friend WithEvents optTIDollarsPerSqFt As SRCustomControls.SRRadioButton

    Friend WithEvents optLCWholeDollars As SRCustomControls.SRRadioButton

    Friend WithEvents optLCDollarsPerSqFt As SRCustomControls.SRRadioButton

    Friend WithEvents txtTotalRR As SRCustomControls.SRTextBoxCurrency

    Friend WithEvents txtLCTotalSqFtDollars As SRCustomControls.SRTextBoxCurrency

    Public WithEvents SrLabel2 As SRCustomControls.SRLabel

    Public WithEvents SrLabel3 As SRCustomControls.SRLabel

    Friend WithEvents txtLCDollarsPerSqFt As SRCustomControls.SRTextBoxCurrency

    Friend WithEvents txtLCWholeDollars As SRCustomControls.SRTextBoxCurrency

    Friend WithEvents frameLCPercentGrossIncome As Janus.Windows.EditControls.UIGroupBox

    Friend WithEvents frameLCDollarsPerSqFt As Janus.Windows.EditControls.UIGroupBox

    Friend WithEvents txtLCSqFt As SRCustomControls.SRTextBoxNumber

    Friend WithEvents frameLCWholeDollars As Janus.Windows.EditControls.UIGroupBox

    Friend WithEvents frameTIWholeDollars As Janus.Windows.EditControls.UIGroupBox

    Friend WithEvents txtTIWholeDollars As SRCustomControls.SRTextBoxCurrency

    Public WithEvents SrLabel4 As SRCustomControls.SRLabel

    Public WithEvents SrLabel5 As SRCustomControls.SRLabel

    Friend WithEvents txtTIDollarsPerSqFt As SRCustomControls.SRTextBoxCurrency

    Friend WithEvents frameTIDollarsPerSqFt As Janus.Windows.EditControls.UIGroupBox

    Public WithEvents SrLabel8 As SRCustomControls.SRLabel

    Friend WithEvents txtTISqFt As SRCustomControls.SRTextBoxNumber

    Friend WithEvents txtTITotalSqFtDollars As SRCustomControls.SRTextBoxCurrency

    Friend WithEvents gbLC As Janus.Windows.EditControls.UIGroupBox

    Public WithEvents SrLabel9 As SRCustomControls.SRLabel

    Friend WithEvents gbTI As Janus.Windows.EditControls.UIGroupBox

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox

    Friend WithEvents frameTIDollarsPerUnit As Janus.Windows.EditControls.UIGroupBox

    Friend WithEvents txtTIUnits As SRCustomControls.SRTextBoxNumber

    Friend WithEvents optLCDollarsPerUnit As SRCustomControls.SRRadioButton

    Friend WithEvents txtTITotalUnitDollars As SRCustomControls.SRTextBoxCurrency

    Friend WithEvents txtTIDollarsPerUnit As SRCustomControls.SRTextBoxCurrency

    Friend WithEvents optTIDollarsPerUnit As SRCustomControls.SRRadioButton

    Public WithEvents SrLabel6 As SRCustomControls.SRLabel

    Public WithEvents SrLabel7 As SRCustomControls.SRLabel

    Friend WithEvents txtLCDollarsPerUnit As SRCustomControls.SRTextBoxCurrency

    Friend WithEvents frameLCDollarsPerUnit As Janus.Windows.EditControls.UIGroupBox

    Friend WithEvents txtLCTotalUnitDollars As SRCustomControls.SRTextBoxCurrency

    Friend WithEvents txtLCUnits As SRCustomControls.SRTextBoxNumber
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdSave = New SRCustomControls.SRButton()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox()
        Me.gbTI = New Janus.Windows.EditControls.UIGroupBox()
        Me.frameTIDollarsPerUnit = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtTIUnits = New SRCustomControls.SRTextBoxNumber()
        Me.txtTITotalUnitDollars = New SRCustomControls.SRTextBoxCurrency()
        Me.SrLabel6 = New SRCustomControls.SRLabel()
        Me.SrLabel7 = New SRCustomControls.SRLabel()
        Me.txtTIDollarsPerUnit = New SRCustomControls.SRTextBoxCurrency()
        Me.optTIDollarsPerUnit = New SRCustomControls.SRRadioButton()
        Me.frameTIWholeDollars = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtTIWholeDollars = New SRCustomControls.SRTextBoxCurrency()
        Me.frameTIDollarsPerSqFt = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtTISqFt = New SRCustomControls.SRTextBoxNumber()
        Me.txtTITotalSqFtDollars = New SRCustomControls.SRTextBoxCurrency()
        Me.SrLabel4 = New SRCustomControls.SRLabel()
        Me.SrLabel5 = New SRCustomControls.SRLabel()
        Me.txtTIDollarsPerSqFt = New SRCustomControls.SRTextBoxCurrency()
        Me.optTIWholeDollars = New SRCustomControls.SRRadioButton()
        Me.optTIDollarsPerSqFt = New SRCustomControls.SRRadioButton()
        Me.gbLC = New Janus.Windows.EditControls.UIGroupBox()
        Me.frameLCDollarsPerUnit = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtLCUnits = New SRCustomControls.SRTextBoxNumber()
        Me.txtLCTotalUnitDollars = New SRCustomControls.SRTextBoxCurrency()
        Me.SrLabel8 = New SRCustomControls.SRLabel()
        Me.SrLabel9 = New SRCustomControls.SRLabel()
        Me.txtLCDollarsPerUnit = New SRCustomControls.SRTextBoxCurrency()
        Me.optLCDollarsPerUnit = New SRCustomControls.SRRadioButton()
        Me.frameLCWholeDollars = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtLCWholeDollars = New SRCustomControls.SRTextBoxCurrency()
        Me.frameLCDollarsPerSqFt = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtLCSqFt = New SRCustomControls.SRTextBoxNumber()
        Me.txtLCTotalSqFtDollars = New SRCustomControls.SRTextBoxCurrency()
        Me.SrLabel2 = New SRCustomControls.SRLabel()
        Me.SrLabel3 = New SRCustomControls.SRLabel()
        Me.txtLCDollarsPerSqFt = New SRCustomControls.SRTextBoxCurrency()
        Me.frameLCPercentGrossIncome = New Janus.Windows.EditControls.UIGroupBox()
        Me.optLCWholeDollars = New SRCustomControls.SRRadioButton()
        Me.optLCDollarsPerSqFt = New SRCustomControls.SRRadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SrLabel103 = New SRCustomControls.SRLabel()
        Me.txtTotalRR = New SRCustomControls.SRTextBoxCurrency()
        Me.SrLabel1 = New SRCustomControls.SRLabel()
        Me.SrLabel84 = New SRCustomControls.SRLabel()
        Me.cmdExit = New SRCustomControls.SRButton()
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gbTI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTI.SuspendLayout()
        CType(Me.frameTIDollarsPerUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameTIDollarsPerUnit.SuspendLayout()
        CType(Me.frameTIWholeDollars, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameTIWholeDollars.SuspendLayout()
        CType(Me.frameTIDollarsPerSqFt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameTIDollarsPerSqFt.SuspendLayout()
        CType(Me.gbLC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbLC.SuspendLayout()
        CType(Me.frameLCDollarsPerUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameLCDollarsPerUnit.SuspendLayout()
        CType(Me.frameLCWholeDollars, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameLCWholeDollars.SuspendLayout()
        CType(Me.frameLCDollarsPerSqFt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameLCDollarsPerSqFt.SuspendLayout()
        CType(Me.frameLCPercentGrossIncome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(139, 304)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 24)
        Me.cmdSave.TabIndex = 26
        Me.cmdSave.Text = "Save"
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.gbLC)
        Me.gbBackground.Controls.Add(Me.Label1)
        Me.gbBackground.Controls.Add(Me.SrLabel103)
        Me.gbBackground.Controls.Add(Me.txtTotalRR)
        Me.gbBackground.Controls.Add(Me.SrLabel1)
        Me.gbBackground.Controls.Add(Me.SrLabel84)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.cmdSave)
        Me.gbBackground.Controls.Add(Me.gbTI)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(446, 340)
        Me.gbBackground.TabIndex = 255
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'gbTI
        '
        Me.gbTI.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbTI.Controls.Add(Me.frameTIDollarsPerUnit)
        Me.gbTI.Controls.Add(Me.optTIDollarsPerUnit)
        Me.gbTI.Controls.Add(Me.frameTIWholeDollars)
        Me.gbTI.Controls.Add(Me.frameTIDollarsPerSqFt)
        Me.gbTI.Controls.Add(Me.optTIWholeDollars)
        Me.gbTI.Controls.Add(Me.optTIDollarsPerSqFt)
        Me.gbTI.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbTI.Location = New System.Drawing.Point(8, 44)
        Me.gbTI.Name = "gbTI"
        Me.gbTI.Size = New System.Drawing.Size(432, 92)
        Me.gbTI.TabIndex = 0
        Me.gbTI.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'frameTIDollarsPerUnit
        '
        Me.frameTIDollarsPerUnit.BackColor = System.Drawing.Color.White
        Me.frameTIDollarsPerUnit.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.frameTIDollarsPerUnit.Controls.Add(Me.txtTIUnits)
        Me.frameTIDollarsPerUnit.Controls.Add(Me.txtTITotalUnitDollars)
        Me.frameTIDollarsPerUnit.Controls.Add(Me.SrLabel6)
        Me.frameTIDollarsPerUnit.Controls.Add(Me.SrLabel7)
        Me.frameTIDollarsPerUnit.Controls.Add(Me.txtTIDollarsPerUnit)
        Me.frameTIDollarsPerUnit.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.frameTIDollarsPerUnit.Location = New System.Drawing.Point(128, 54)
        Me.frameTIDollarsPerUnit.Name = "frameTIDollarsPerUnit"
        Me.frameTIDollarsPerUnit.Size = New System.Drawing.Size(304, 22)
        Me.frameTIDollarsPerUnit.TabIndex = 9
        Me.frameTIDollarsPerUnit.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtTIUnits
        '
        Me.txtTIUnits.AutoScroll = False
        Me.txtTIUnits.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTIUnits.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTIUnits.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTIUnits.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtTIUnits.FormatString = "#,##0"
        Me.txtTIUnits.Location = New System.Drawing.Point(152, 1)
        Me.txtTIUnits.Name = "txtTIUnits"
        Me.txtTIUnits.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtTIUnits.Size = New System.Drawing.Size(64, 21)
        Me.txtTIUnits.TabIndex = 11
        Me.txtTIUnits.Text = "0"
        Me.txtTIUnits.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtTIUnits.Value = CType(0, Decimal)
        '
        'txtTITotalUnitDollars
        '
        Me.txtTITotalUnitDollars.AutoScroll = False
        Me.txtTITotalUnitDollars.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTITotalUnitDollars.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTITotalUnitDollars.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTITotalUnitDollars.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTITotalUnitDollars.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtTITotalUnitDollars.ForeColor = System.Drawing.Color.Black
        Me.txtTITotalUnitDollars.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.CurrencyFormat
        Me.txtTITotalUnitDollars.FormatString = "$#,##0;($#,##0)"
        Me.txtTITotalUnitDollars.Location = New System.Drawing.Point(228, 0)
        Me.txtTITotalUnitDollars.Name = "txtTITotalUnitDollars"
        Me.txtTITotalUnitDollars.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtTITotalUnitDollars.ReadOnly = True
        Me.txtTITotalUnitDollars.Size = New System.Drawing.Size(76, 21)
        Me.txtTITotalUnitDollars.TabIndex = 12
        Me.txtTITotalUnitDollars.Text = "$0"
        Me.txtTITotalUnitDollars.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTITotalUnitDollars.Value = CType(0, Decimal)
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(220, 4)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(8, 12)
        Me.SrLabel6.TabIndex = 304
        Me.SrLabel6.Text = "="
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(56, 0)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(68, 16)
        Me.SrLabel7.TabIndex = 303
        Me.SrLabel7.Text = "*   # Units"
        Me.SrLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTIDollarsPerUnit
        '
        Me.txtTIDollarsPerUnit.AutoScroll = False
        Me.txtTIDollarsPerUnit.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTIDollarsPerUnit.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTIDollarsPerUnit.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTIDollarsPerUnit.BackColor = System.Drawing.Color.White
        Me.txtTIDollarsPerUnit.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtTIDollarsPerUnit.ForeColor = System.Drawing.Color.Black
        Me.txtTIDollarsPerUnit.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.CurrencyFormat
        Me.txtTIDollarsPerUnit.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtTIDollarsPerUnit.Location = New System.Drawing.Point(0, 1)
        Me.txtTIDollarsPerUnit.Name = "txtTIDollarsPerUnit"
        Me.txtTIDollarsPerUnit.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtTIDollarsPerUnit.Size = New System.Drawing.Size(44, 21)
        Me.txtTIDollarsPerUnit.TabIndex = 10
        Me.txtTIDollarsPerUnit.Text = "$0.00"
        Me.txtTIDollarsPerUnit.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTIDollarsPerUnit.Value = CType(0, Decimal)
        '
        'optTIDollarsPerUnit
        '
        Me.optTIDollarsPerUnit.BackColor = System.Drawing.Color.Transparent
        Me.optTIDollarsPerUnit.ForeColor = System.Drawing.Color.Black
        Me.optTIDollarsPerUnit.Location = New System.Drawing.Point(4, 56)
        Me.optTIDollarsPerUnit.Name = "optTIDollarsPerUnit"
        Me.optTIDollarsPerUnit.Size = New System.Drawing.Size(122, 17)
        Me.optTIDollarsPerUnit.TabIndex = 8
        Me.optTIDollarsPerUnit.Text = "Dollars Per Unit"
        '
        'frameTIWholeDollars
        '
        Me.frameTIWholeDollars.BackColor = System.Drawing.Color.White
        Me.frameTIWholeDollars.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.frameTIWholeDollars.Controls.Add(Me.txtTIWholeDollars)
        Me.frameTIWholeDollars.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.frameTIWholeDollars.Location = New System.Drawing.Point(128, 0)
        Me.frameTIWholeDollars.Name = "frameTIWholeDollars"
        Me.frameTIWholeDollars.Size = New System.Drawing.Size(244, 24)
        Me.frameTIWholeDollars.TabIndex = 1
        Me.frameTIWholeDollars.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtTIWholeDollars
        '
        Me.txtTIWholeDollars.AutoScroll = False
        Me.txtTIWholeDollars.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTIWholeDollars.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTIWholeDollars.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTIWholeDollars.BackColor = System.Drawing.Color.White
        Me.txtTIWholeDollars.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtTIWholeDollars.ForeColor = System.Drawing.Color.Black
        Me.txtTIWholeDollars.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.CurrencyFormat
        Me.txtTIWholeDollars.FormatString = "$#,##0;($#,##0)"
        Me.txtTIWholeDollars.Location = New System.Drawing.Point(0, 0)
        Me.txtTIWholeDollars.Name = "txtTIWholeDollars"
        Me.txtTIWholeDollars.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtTIWholeDollars.Size = New System.Drawing.Size(72, 21)
        Me.txtTIWholeDollars.TabIndex = 2
        Me.txtTIWholeDollars.Text = "$0"
        Me.txtTIWholeDollars.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTIWholeDollars.Value = CType(0, Decimal)
        '
        'frameTIDollarsPerSqFt
        '
        Me.frameTIDollarsPerSqFt.BackColor = System.Drawing.Color.White
        Me.frameTIDollarsPerSqFt.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.frameTIDollarsPerSqFt.Controls.Add(Me.txtTISqFt)
        Me.frameTIDollarsPerSqFt.Controls.Add(Me.txtTITotalSqFtDollars)
        Me.frameTIDollarsPerSqFt.Controls.Add(Me.SrLabel4)
        Me.frameTIDollarsPerSqFt.Controls.Add(Me.SrLabel5)
        Me.frameTIDollarsPerSqFt.Controls.Add(Me.txtTIDollarsPerSqFt)
        Me.frameTIDollarsPerSqFt.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.frameTIDollarsPerSqFt.Location = New System.Drawing.Point(128, 27)
        Me.frameTIDollarsPerSqFt.Name = "frameTIDollarsPerSqFt"
        Me.frameTIDollarsPerSqFt.Size = New System.Drawing.Size(304, 23)
        Me.frameTIDollarsPerSqFt.TabIndex = 4
        Me.frameTIDollarsPerSqFt.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtTISqFt
        '
        Me.txtTISqFt.AutoScroll = False
        Me.txtTISqFt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTISqFt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTISqFt.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTISqFt.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtTISqFt.FormatString = "#,##0"
        Me.txtTISqFt.Location = New System.Drawing.Point(152, 0)
        Me.txtTISqFt.Name = "txtTISqFt"
        Me.txtTISqFt.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtTISqFt.Size = New System.Drawing.Size(64, 21)
        Me.txtTISqFt.TabIndex = 6
        Me.txtTISqFt.Text = "0"
        Me.txtTISqFt.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtTISqFt.Value = CType(0, Decimal)
        '
        'txtTITotalSqFtDollars
        '
        Me.txtTITotalSqFtDollars.AutoScroll = False
        Me.txtTITotalSqFtDollars.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTITotalSqFtDollars.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTITotalSqFtDollars.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTITotalSqFtDollars.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTITotalSqFtDollars.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtTITotalSqFtDollars.ForeColor = System.Drawing.Color.Black
        Me.txtTITotalSqFtDollars.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.CurrencyFormat
        Me.txtTITotalSqFtDollars.FormatString = "$#,##0;($#,##0)"
        Me.txtTITotalSqFtDollars.Location = New System.Drawing.Point(228, 0)
        Me.txtTITotalSqFtDollars.Name = "txtTITotalSqFtDollars"
        Me.txtTITotalSqFtDollars.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtTITotalSqFtDollars.ReadOnly = True
        Me.txtTITotalSqFtDollars.Size = New System.Drawing.Size(76, 21)
        Me.txtTITotalSqFtDollars.TabIndex = 7
        Me.txtTITotalSqFtDollars.Text = "$0"
        Me.txtTITotalSqFtDollars.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTITotalSqFtDollars.Value = CType(0, Decimal)
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(220, 4)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(8, 12)
        Me.SrLabel4.TabIndex = 304
        Me.SrLabel4.Text = "="
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(48, 0)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(100, 20)
        Me.SrLabel5.TabIndex = 303
        Me.SrLabel5.Text = "* Rentable Sq Ft"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTIDollarsPerSqFt
        '
        Me.txtTIDollarsPerSqFt.AutoScroll = False
        Me.txtTIDollarsPerSqFt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTIDollarsPerSqFt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTIDollarsPerSqFt.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTIDollarsPerSqFt.BackColor = System.Drawing.Color.White
        Me.txtTIDollarsPerSqFt.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtTIDollarsPerSqFt.ForeColor = System.Drawing.Color.Black
        Me.txtTIDollarsPerSqFt.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.CurrencyFormat
        Me.txtTIDollarsPerSqFt.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtTIDollarsPerSqFt.Location = New System.Drawing.Point(0, 0)
        Me.txtTIDollarsPerSqFt.Name = "txtTIDollarsPerSqFt"
        Me.txtTIDollarsPerSqFt.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtTIDollarsPerSqFt.Size = New System.Drawing.Size(44, 21)
        Me.txtTIDollarsPerSqFt.TabIndex = 5
        Me.txtTIDollarsPerSqFt.Text = "$0.00"
        Me.txtTIDollarsPerSqFt.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTIDollarsPerSqFt.Value = CType(0, Decimal)
        '
        'optTIWholeDollars
        '
        Me.optTIWholeDollars.BackColor = System.Drawing.Color.Transparent
        Me.optTIWholeDollars.ForeColor = System.Drawing.Color.Black
        Me.optTIWholeDollars.Location = New System.Drawing.Point(4, 3)
        Me.optTIWholeDollars.Name = "optTIWholeDollars"
        Me.optTIWholeDollars.Size = New System.Drawing.Size(122, 17)
        Me.optTIWholeDollars.TabIndex = 0
        Me.optTIWholeDollars.Text = "Whole Dollars"
        '
        'optTIDollarsPerSqFt
        '
        Me.optTIDollarsPerSqFt.BackColor = System.Drawing.Color.Transparent
        Me.optTIDollarsPerSqFt.ForeColor = System.Drawing.Color.Black
        Me.optTIDollarsPerSqFt.Location = New System.Drawing.Point(4, 28)
        Me.optTIDollarsPerSqFt.Name = "optTIDollarsPerSqFt"
        Me.optTIDollarsPerSqFt.Size = New System.Drawing.Size(118, 18)
        Me.optTIDollarsPerSqFt.TabIndex = 3
        Me.optTIDollarsPerSqFt.Text = "Dollars Per Sq Ft"
        '
        'gbLC
        '
        Me.gbLC.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbLC.Controls.Add(Me.frameLCDollarsPerUnit)
        Me.gbLC.Controls.Add(Me.optLCDollarsPerUnit)
        Me.gbLC.Controls.Add(Me.frameLCWholeDollars)
        Me.gbLC.Controls.Add(Me.frameLCDollarsPerSqFt)
        Me.gbLC.Controls.Add(Me.frameLCPercentGrossIncome)
        Me.gbLC.Controls.Add(Me.optLCWholeDollars)
        Me.gbLC.Controls.Add(Me.optLCDollarsPerSqFt)
        Me.gbLC.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbLC.Location = New System.Drawing.Point(8, 168)
        Me.gbLC.Name = "gbLC"
        Me.gbLC.Size = New System.Drawing.Size(432, 88)
        Me.gbLC.TabIndex = 8
        Me.gbLC.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'frameLCDollarsPerUnit
        '
        Me.frameLCDollarsPerUnit.BackColor = System.Drawing.Color.White
        Me.frameLCDollarsPerUnit.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.frameLCDollarsPerUnit.Controls.Add(Me.txtLCUnits)
        Me.frameLCDollarsPerUnit.Controls.Add(Me.txtLCTotalUnitDollars)
        Me.frameLCDollarsPerUnit.Controls.Add(Me.SrLabel8)
        Me.frameLCDollarsPerUnit.Controls.Add(Me.SrLabel9)
        Me.frameLCDollarsPerUnit.Controls.Add(Me.txtLCDollarsPerUnit)
        Me.frameLCDollarsPerUnit.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.frameLCDollarsPerUnit.Location = New System.Drawing.Point(127, 57)
        Me.frameLCDollarsPerUnit.Name = "frameLCDollarsPerUnit"
        Me.frameLCDollarsPerUnit.Size = New System.Drawing.Size(305, 23)
        Me.frameLCDollarsPerUnit.TabIndex = 25
        Me.frameLCDollarsPerUnit.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtLCUnits
        '
        Me.txtLCUnits.AutoScroll = False
        Me.txtLCUnits.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLCUnits.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLCUnits.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLCUnits.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtLCUnits.FormatString = "#,##0"
        Me.txtLCUnits.Location = New System.Drawing.Point(152, 0)
        Me.txtLCUnits.Name = "txtLCUnits"
        Me.txtLCUnits.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtLCUnits.Size = New System.Drawing.Size(64, 21)
        Me.txtLCUnits.TabIndex = 23
        Me.txtLCUnits.Text = "0"
        Me.txtLCUnits.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtLCUnits.Value = CType(0, Decimal)
        '
        'txtLCTotalUnitDollars
        '
        Me.txtLCTotalUnitDollars.AutoScroll = False
        Me.txtLCTotalUnitDollars.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLCTotalUnitDollars.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLCTotalUnitDollars.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLCTotalUnitDollars.BackColor = System.Drawing.Color.Gainsboro
        Me.txtLCTotalUnitDollars.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtLCTotalUnitDollars.ForeColor = System.Drawing.Color.Black
        Me.txtLCTotalUnitDollars.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.CurrencyFormat
        Me.txtLCTotalUnitDollars.FormatString = "$#,##0;($#,##0)"
        Me.txtLCTotalUnitDollars.Location = New System.Drawing.Point(228, 0)
        Me.txtLCTotalUnitDollars.Name = "txtLCTotalUnitDollars"
        Me.txtLCTotalUnitDollars.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtLCTotalUnitDollars.ReadOnly = True
        Me.txtLCTotalUnitDollars.Size = New System.Drawing.Size(76, 21)
        Me.txtLCTotalUnitDollars.TabIndex = 24
        Me.txtLCTotalUnitDollars.Text = "$0"
        Me.txtLCTotalUnitDollars.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtLCTotalUnitDollars.Value = CType(0, Decimal)
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(220, 4)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(8, 12)
        Me.SrLabel8.TabIndex = 304
        Me.SrLabel8.Text = "="
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(56, 0)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(72, 20)
        Me.SrLabel9.TabIndex = 303
        Me.SrLabel9.Text = "*   # Units"
        Me.SrLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLCDollarsPerUnit
        '
        Me.txtLCDollarsPerUnit.AutoScroll = False
        Me.txtLCDollarsPerUnit.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLCDollarsPerUnit.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLCDollarsPerUnit.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLCDollarsPerUnit.BackColor = System.Drawing.Color.White
        Me.txtLCDollarsPerUnit.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtLCDollarsPerUnit.ForeColor = System.Drawing.Color.Black
        Me.txtLCDollarsPerUnit.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.CurrencyFormat
        Me.txtLCDollarsPerUnit.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtLCDollarsPerUnit.Location = New System.Drawing.Point(0, 0)
        Me.txtLCDollarsPerUnit.Name = "txtLCDollarsPerUnit"
        Me.txtLCDollarsPerUnit.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtLCDollarsPerUnit.Size = New System.Drawing.Size(44, 21)
        Me.txtLCDollarsPerUnit.TabIndex = 22
        Me.txtLCDollarsPerUnit.Text = "$0.00"
        Me.txtLCDollarsPerUnit.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtLCDollarsPerUnit.Value = CType(0, Decimal)
        '
        'optLCDollarsPerUnit
        '
        Me.optLCDollarsPerUnit.BackColor = System.Drawing.Color.Transparent
        Me.optLCDollarsPerUnit.ForeColor = System.Drawing.Color.Black
        Me.optLCDollarsPerUnit.Location = New System.Drawing.Point(4, 60)
        Me.optLCDollarsPerUnit.Name = "optLCDollarsPerUnit"
        Me.optLCDollarsPerUnit.Size = New System.Drawing.Size(116, 20)
        Me.optLCDollarsPerUnit.TabIndex = 21
        Me.optLCDollarsPerUnit.Text = "Dollars Per Unit"
        '
        'frameLCWholeDollars
        '
        Me.frameLCWholeDollars.BackColor = System.Drawing.Color.White
        Me.frameLCWholeDollars.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.frameLCWholeDollars.Controls.Add(Me.txtLCWholeDollars)
        Me.frameLCWholeDollars.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.frameLCWholeDollars.Location = New System.Drawing.Point(128, 1)
        Me.frameLCWholeDollars.Name = "frameLCWholeDollars"
        Me.frameLCWholeDollars.Size = New System.Drawing.Size(244, 23)
        Me.frameLCWholeDollars.TabIndex = 14
        Me.frameLCWholeDollars.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtLCWholeDollars
        '
        Me.txtLCWholeDollars.AutoScroll = False
        Me.txtLCWholeDollars.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLCWholeDollars.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLCWholeDollars.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLCWholeDollars.BackColor = System.Drawing.Color.White
        Me.txtLCWholeDollars.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtLCWholeDollars.ForeColor = System.Drawing.Color.Black
        Me.txtLCWholeDollars.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.CurrencyFormat
        Me.txtLCWholeDollars.FormatString = "$#,##0;($#,##0)"
        Me.txtLCWholeDollars.Location = New System.Drawing.Point(0, 0)
        Me.txtLCWholeDollars.Name = "txtLCWholeDollars"
        Me.txtLCWholeDollars.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtLCWholeDollars.Size = New System.Drawing.Size(72, 21)
        Me.txtLCWholeDollars.TabIndex = 15
        Me.txtLCWholeDollars.Text = "$0"
        Me.txtLCWholeDollars.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtLCWholeDollars.Value = CType(0, Decimal)
        '
        'frameLCDollarsPerSqFt
        '
        Me.frameLCDollarsPerSqFt.BackColor = System.Drawing.Color.White
        Me.frameLCDollarsPerSqFt.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.frameLCDollarsPerSqFt.Controls.Add(Me.txtLCSqFt)
        Me.frameLCDollarsPerSqFt.Controls.Add(Me.txtLCTotalSqFtDollars)
        Me.frameLCDollarsPerSqFt.Controls.Add(Me.SrLabel2)
        Me.frameLCDollarsPerSqFt.Controls.Add(Me.SrLabel3)
        Me.frameLCDollarsPerSqFt.Controls.Add(Me.txtLCDollarsPerSqFt)
        Me.frameLCDollarsPerSqFt.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.frameLCDollarsPerSqFt.Location = New System.Drawing.Point(128, 28)
        Me.frameLCDollarsPerSqFt.Name = "frameLCDollarsPerSqFt"
        Me.frameLCDollarsPerSqFt.Size = New System.Drawing.Size(304, 22)
        Me.frameLCDollarsPerSqFt.TabIndex = 17
        Me.frameLCDollarsPerSqFt.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtLCSqFt
        '
        Me.txtLCSqFt.AutoScroll = False
        Me.txtLCSqFt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLCSqFt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLCSqFt.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLCSqFt.BackColor = System.Drawing.Color.White
        Me.txtLCSqFt.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtLCSqFt.FormatString = "#,##0"
        Me.txtLCSqFt.Location = New System.Drawing.Point(152, 0)
        Me.txtLCSqFt.Name = "txtLCSqFt"
        Me.txtLCSqFt.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtLCSqFt.Size = New System.Drawing.Size(64, 21)
        Me.txtLCSqFt.TabIndex = 19
        Me.txtLCSqFt.Text = "0"
        Me.txtLCSqFt.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtLCSqFt.Value = CType(0, Decimal)
        '
        'txtLCTotalSqFtDollars
        '
        Me.txtLCTotalSqFtDollars.AutoScroll = False
        Me.txtLCTotalSqFtDollars.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLCTotalSqFtDollars.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLCTotalSqFtDollars.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLCTotalSqFtDollars.BackColor = System.Drawing.Color.Gainsboro
        Me.txtLCTotalSqFtDollars.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtLCTotalSqFtDollars.ForeColor = System.Drawing.Color.Black
        Me.txtLCTotalSqFtDollars.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.CurrencyFormat
        Me.txtLCTotalSqFtDollars.FormatString = "$#,##0;($#,##0)"
        Me.txtLCTotalSqFtDollars.Location = New System.Drawing.Point(228, 0)
        Me.txtLCTotalSqFtDollars.Name = "txtLCTotalSqFtDollars"
        Me.txtLCTotalSqFtDollars.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtLCTotalSqFtDollars.ReadOnly = True
        Me.txtLCTotalSqFtDollars.Size = New System.Drawing.Size(76, 21)
        Me.txtLCTotalSqFtDollars.TabIndex = 20
        Me.txtLCTotalSqFtDollars.Text = "$0"
        Me.txtLCTotalSqFtDollars.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtLCTotalSqFtDollars.Value = CType(0, Decimal)
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(220, 4)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(8, 12)
        Me.SrLabel2.TabIndex = 304
        Me.SrLabel2.Text = "="
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(48, 0)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(100, 20)
        Me.SrLabel3.TabIndex = 303
        Me.SrLabel3.Text = "* Rentable Sq Ft"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLCDollarsPerSqFt
        '
        Me.txtLCDollarsPerSqFt.AutoScroll = False
        Me.txtLCDollarsPerSqFt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLCDollarsPerSqFt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLCDollarsPerSqFt.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLCDollarsPerSqFt.BackColor = System.Drawing.Color.White
        Me.txtLCDollarsPerSqFt.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtLCDollarsPerSqFt.ForeColor = System.Drawing.Color.Black
        Me.txtLCDollarsPerSqFt.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.CurrencyFormat
        Me.txtLCDollarsPerSqFt.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtLCDollarsPerSqFt.Location = New System.Drawing.Point(0, 0)
        Me.txtLCDollarsPerSqFt.Name = "txtLCDollarsPerSqFt"
        Me.txtLCDollarsPerSqFt.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtLCDollarsPerSqFt.Size = New System.Drawing.Size(44, 21)
        Me.txtLCDollarsPerSqFt.TabIndex = 18
        Me.txtLCDollarsPerSqFt.Text = "$0.00"
        Me.txtLCDollarsPerSqFt.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtLCDollarsPerSqFt.Value = CType(0, Decimal)
        '
        'frameLCPercentGrossIncome
        '
        Me.frameLCPercentGrossIncome.BackColor = System.Drawing.Color.White
        Me.frameLCPercentGrossIncome.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.frameLCPercentGrossIncome.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.frameLCPercentGrossIncome.Location = New System.Drawing.Point(128, 4)
        Me.frameLCPercentGrossIncome.Name = "frameLCPercentGrossIncome"
        Me.frameLCPercentGrossIncome.Size = New System.Drawing.Size(244, 20)
        Me.frameLCPercentGrossIncome.TabIndex = 15
        Me.frameLCPercentGrossIncome.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optLCWholeDollars
        '
        Me.optLCWholeDollars.BackColor = System.Drawing.Color.Transparent
        Me.optLCWholeDollars.ForeColor = System.Drawing.Color.Black
        Me.optLCWholeDollars.Location = New System.Drawing.Point(4, 4)
        Me.optLCWholeDollars.Name = "optLCWholeDollars"
        Me.optLCWholeDollars.Size = New System.Drawing.Size(120, 17)
        Me.optLCWholeDollars.TabIndex = 13
        Me.optLCWholeDollars.Text = "Whole Dollars"
        '
        'optLCDollarsPerSqFt
        '
        Me.optLCDollarsPerSqFt.BackColor = System.Drawing.Color.Transparent
        Me.optLCDollarsPerSqFt.ForeColor = System.Drawing.Color.Black
        Me.optLCDollarsPerSqFt.Location = New System.Drawing.Point(4, 32)
        Me.optLCDollarsPerSqFt.Name = "optLCDollarsPerSqFt"
        Me.optLCDollarsPerSqFt.Size = New System.Drawing.Size(124, 17)
        Me.optLCDollarsPerSqFt.TabIndex = 16
        Me.optLCDollarsPerSqFt.Text = "Dollars Per Sq Ft"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(343, 256)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 1)
        Me.Label1.TabIndex = 294
        Me.Label1.Text = "Label1"
        '
        'SrLabel103
        '
        Me.SrLabel103.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel103.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel103.ForeColor = System.Drawing.Color.Black
        Me.SrLabel103.Location = New System.Drawing.Point(154, 268)
        Me.SrLabel103.Name = "SrLabel103"
        Me.SrLabel103.Size = New System.Drawing.Size(188, 24)
        Me.SrLabel103.TabIndex = 282
        Me.SrLabel103.Text = "Total  Replacement  Reserve"
        Me.SrLabel103.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalRR
        '
        Me.txtTotalRR.AutoScroll = False
        Me.txtTotalRR.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalRR.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalRR.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalRR.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTotalRR.EditMode = Janus.Windows.GridEX.NumericEditMode.NumericUpDown
        Me.txtTotalRR.ForeColor = System.Drawing.Color.Black
        Me.txtTotalRR.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.CurrencyFormat
        Me.txtTotalRR.FormatString = "$#,##0;($#,##0)"
        Me.txtTotalRR.Location = New System.Drawing.Point(356, 268)
        Me.txtTotalRR.Name = "txtTotalRR"
        Me.txtTotalRR.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.NullUnchanged
        Me.txtTotalRR.ReadOnly = True
        Me.txtTotalRR.Size = New System.Drawing.Size(84, 21)
        Me.txtTotalRR.TabIndex = 25
        Me.txtTotalRR.Text = "$0"
        Me.txtTotalRR.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTotalRR.Value = CType(0, Decimal)
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(129, 136)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(168, 24)
        Me.SrLabel1.TabIndex = 278
        Me.SrLabel1.Text = "Leasing  Commissions"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel84
        '
        Me.SrLabel84.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel84.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel84.ForeColor = System.Drawing.Color.Black
        Me.SrLabel84.Location = New System.Drawing.Point(129, 12)
        Me.SrLabel84.Name = "SrLabel84"
        Me.SrLabel84.Size = New System.Drawing.Size(168, 24)
        Me.SrLabel84.TabIndex = 277
        Me.SrLabel84.Text = "Tenant  Improvement"
        Me.SrLabel84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(227, 304)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(72, 25)
        Me.cmdExit.TabIndex = 27
        Me.cmdExit.Text = "Cancel"
        '
        'ReplacementReservesForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(446, 340)
        Me.Controls.Add(Me.gbBackground)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReplacementReservesForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Replacement Reserves Calculation"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gbTI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTI.ResumeLayout(False)
        CType(Me.frameTIDollarsPerUnit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameTIDollarsPerUnit.ResumeLayout(False)
        CType(Me.frameTIWholeDollars, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameTIWholeDollars.ResumeLayout(False)
        CType(Me.frameTIDollarsPerSqFt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameTIDollarsPerSqFt.ResumeLayout(False)
        CType(Me.gbLC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbLC.ResumeLayout(False)
        CType(Me.frameLCDollarsPerUnit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameLCDollarsPerUnit.ResumeLayout(False)
        CType(Me.frameLCWholeDollars, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameLCWholeDollars.ResumeLayout(False)
        CType(Me.frameLCDollarsPerSqFt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameLCDollarsPerSqFt.ResumeLayout(False)
        CType(Me.frameLCPercentGrossIncome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
