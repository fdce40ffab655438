<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPReverseSearchInvestorDataControl
    Inherits TalneVio.CPReverseSearchDataControl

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

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents BasePanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents grpResidentialInfo As System.Windows.Forms.GroupBox
    Friend WithEvents grpNotes As System.Windows.Forms.GroupBox
    Friend WithEvents grpPropertyType As System.Windows.Forms.GroupBox
    Friend WithEvents gbCommercial As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents gbResidential As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel15 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel13 As SRCustomControls.SRLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents framePropertyTypes As System.Windows.Forms.GroupBox
    Friend WithEvents frameStyleofHome As System.Windows.Forms.GroupBox
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel11 As SRCustomControls.SRLabel
    Friend WithEvents CPReverseSearchLenderDataControl1 As TalneVio.CPReverseSearchLenderDataControl
    Friend WithEvents txtCapRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtUnits As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtSqFt As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtPrice As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtNumFamilies As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtBaths As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtBeds As SRCustomControls.SRTextBoxDecimal
    Public WithEvents txtNotes As SRCustomControls.SRTextBox
    Friend WithEvents gexNeighborhoods As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexCities As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexPropertyTypes As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexStates As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdNeighborhoods As SRCustomControls.SRButton
    Friend WithEvents cmdCities As SRCustomControls.SRButton
    Friend WithEvents cmdPropertyTypes As SRCustomControls.SRButton
    Friend WithEvents cmdStates As SRCustomControls.SRButton
    Friend WithEvents cmdStylesOfHome As SRCustomControls.SRButton
    Friend WithEvents gexStylesOfHome As Janus.Windows.GridEX.GridEX
    Public WithEvents SrLabel41 As SRCustomControls.SRLabel
    Friend WithEvents gbCommercial2 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents cmbInvestmentType As SRCustomControls.SRUIComboBox
    Friend WithEvents SrLabel12 As SRCustomControls.SRLabel
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel49 As SRCustomControls.SRLabel
    Friend WithEvents txtAmountToInvest As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel4 As SRCustomControls.SRLabel
    Public WithEvents SrLabel16 As SRCustomControls.SRLabel
    Friend WithEvents txtCashOnCash As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents SrLabel14 As SRCustomControls.SRLabel
    Friend WithEvents txtGRM As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtPricePerSqFt As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents gb1031 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lbl1031Amount As SRCustomControls.SRLabel
    Friend WithEvents txt1031Amount As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txt1031Date As SRCustomControls.SRTextBoxDate
    Friend WithEvents chkNeeds1031 As SRCustomControls.SRCheckBox
    Public WithEvents SrLabel17 As SRCustomControls.SRLabel
    Friend WithEvents txtIRR As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents SrLabel18 As SRCustomControls.SRLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CPReverseSearchInvestorDataControl))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BasePanel = New Janus.Windows.EditControls.UIGroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdNeighborhoods = New SRCustomControls.SRButton
        Me.gexNeighborhoods = New Janus.Windows.GridEX.GridEX
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdCities = New SRCustomControls.SRButton
        Me.gexCities = New Janus.Windows.GridEX.GridEX
        Me.grpResidentialInfo = New System.Windows.Forms.GroupBox
        Me.gb1031 = New Janus.Windows.EditControls.UIGroupBox
        Me.lbl1031Amount = New SRCustomControls.SRLabel
        Me.txt1031Amount = New SRCustomControls.SRTextBoxCurrency
        Me.txt1031Date = New SRCustomControls.SRTextBoxDate
        Me.chkNeeds1031 = New SRCustomControls.SRCheckBox
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.txtPricePerSqFt = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.txtGRM = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel49 = New SRCustomControls.SRLabel
        Me.txtAmountToInvest = New SRCustomControls.SRTextBoxCurrency
        Me.gbCommercial2 = New Janus.Windows.EditControls.UIGroupBox
        Me.cmbInvestmentType = New SRCustomControls.SRUIComboBox
        Me.SrLabel12 = New SRCustomControls.SRLabel
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.txtSqFt = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.frameStyleofHome = New System.Windows.Forms.GroupBox
        Me.cmdStylesOfHome = New SRCustomControls.SRButton
        Me.gexStylesOfHome = New Janus.Windows.GridEX.GridEX
        Me.framePropertyTypes = New System.Windows.Forms.GroupBox
        Me.cmdPropertyTypes = New SRCustomControls.SRButton
        Me.gexPropertyTypes = New Janus.Windows.GridEX.GridEX
        Me.txtPrice = New SRCustomControls.SRTextBoxCurrency
        Me.gbCommercial = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel17 = New SRCustomControls.SRLabel
        Me.txtIRR = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel18 = New SRCustomControls.SRLabel
        Me.SrLabel16 = New SRCustomControls.SRLabel
        Me.txtCashOnCash = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel14 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.SrLabel41 = New SRCustomControls.SRLabel
        Me.txtCapRate = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.txtUnits = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.gbResidential = New Janus.Windows.EditControls.UIGroupBox
        Me.txtNumFamilies = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel11 = New SRCustomControls.SRLabel
        Me.txtBaths = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel15 = New SRCustomControls.SRLabel
        Me.txtBeds = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.grpNotes = New System.Windows.Forms.GroupBox
        Me.txtNotes = New SRCustomControls.SRTextBox
        Me.grpPropertyType = New System.Windows.Forms.GroupBox
        Me.cmdStates = New SRCustomControls.SRButton
        Me.gexStates = New Janus.Windows.GridEX.GridEX
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BasePanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BasePanel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.gexNeighborhoods, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.gexCities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpResidentialInfo.SuspendLayout()
        CType(Me.gb1031, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb1031.SuspendLayout()
        CType(Me.gbCommercial2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCommercial2.SuspendLayout()
        Me.frameStyleofHome.SuspendLayout()
        CType(Me.gexStylesOfHome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.framePropertyTypes.SuspendLayout()
        CType(Me.gexPropertyTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbCommercial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCommercial.SuspendLayout()
        CType(Me.gbResidential, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbResidential.SuspendLayout()
        Me.grpNotes.SuspendLayout()
        Me.grpPropertyType.SuspendLayout()
        CType(Me.gexStates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmProvider
        '
        Me.cmProvider.ContainerControl = Me
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'BasePanel
        '
        Me.BasePanel.BackColor = System.Drawing.SystemColors.Control
        Me.BasePanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.BasePanel.Controls.Add(Me.GroupBox2)
        Me.BasePanel.Controls.Add(Me.GroupBox1)
        Me.BasePanel.Controls.Add(Me.grpResidentialInfo)
        Me.BasePanel.Controls.Add(Me.grpNotes)
        Me.BasePanel.Controls.Add(Me.grpPropertyType)
        Me.BasePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BasePanel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BasePanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BasePanel.Location = New System.Drawing.Point(0, 0)
        Me.BasePanel.Name = "BasePanel"
        Me.BasePanel.Size = New System.Drawing.Size(800, 300)
        Me.BasePanel.TabIndex = 502
        Me.BasePanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.VS2005
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.cmdNeighborhoods)
        Me.GroupBox2.Controls.Add(Me.gexNeighborhoods)
        Me.GroupBox2.Location = New System.Drawing.Point(433, 200)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(184, 88)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.TabStop = False
        '
        'cmdNeighborhoods
        '
        Me.cmdNeighborhoods.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNeighborhoods.Location = New System.Drawing.Point(8, 1)
        Me.cmdNeighborhoods.Name = "cmdNeighborhoods"
        Me.cmdNeighborhoods.Size = New System.Drawing.Size(99, 24)
        Me.cmdNeighborhoods.TabIndex = 30
        Me.cmdNeighborhoods.Text = "Neighborhoods"
        '
        'gexNeighborhoods
        '
        Me.gexNeighborhoods.Location = New System.Drawing.Point(8, 28)
        Me.gexNeighborhoods.Name = "gexNeighborhoods"
        Me.gexNeighborhoods.Size = New System.Drawing.Size(168, 52)
        Me.gexNeighborhoods.TabIndex = 31
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.cmdCities)
        Me.GroupBox1.Controls.Add(Me.gexCities)
        Me.GroupBox1.Location = New System.Drawing.Point(433, 104)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(184, 88)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        '
        'cmdCities
        '
        Me.cmdCities.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCities.Location = New System.Drawing.Point(8, 1)
        Me.cmdCities.Name = "cmdCities"
        Me.cmdCities.Size = New System.Drawing.Size(99, 24)
        Me.cmdCities.TabIndex = 27
        Me.cmdCities.Text = "Cities"
        '
        'gexCities
        '
        Me.gexCities.Location = New System.Drawing.Point(8, 28)
        Me.gexCities.Name = "gexCities"
        Me.gexCities.Size = New System.Drawing.Size(168, 52)
        Me.gexCities.TabIndex = 28
        '
        'grpResidentialInfo
        '
        Me.grpResidentialInfo.BackColor = System.Drawing.Color.Transparent
        Me.grpResidentialInfo.Controls.Add(Me.gb1031)
        Me.grpResidentialInfo.Controls.Add(Me.SrLabel4)
        Me.grpResidentialInfo.Controls.Add(Me.txtPricePerSqFt)
        Me.grpResidentialInfo.Controls.Add(Me.SrLabel3)
        Me.grpResidentialInfo.Controls.Add(Me.txtGRM)
        Me.grpResidentialInfo.Controls.Add(Me.SrLabel49)
        Me.grpResidentialInfo.Controls.Add(Me.txtAmountToInvest)
        Me.grpResidentialInfo.Controls.Add(Me.gbCommercial2)
        Me.grpResidentialInfo.Controls.Add(Me.SrLabel8)
        Me.grpResidentialInfo.Controls.Add(Me.txtSqFt)
        Me.grpResidentialInfo.Controls.Add(Me.SrLabel2)
        Me.grpResidentialInfo.Controls.Add(Me.frameStyleofHome)
        Me.grpResidentialInfo.Controls.Add(Me.framePropertyTypes)
        Me.grpResidentialInfo.Controls.Add(Me.txtPrice)
        Me.grpResidentialInfo.Controls.Add(Me.gbCommercial)
        Me.grpResidentialInfo.Controls.Add(Me.gbResidential)
        Me.grpResidentialInfo.Location = New System.Drawing.Point(8, 8)
        Me.grpResidentialInfo.Name = "grpResidentialInfo"
        Me.grpResidentialInfo.Size = New System.Drawing.Size(416, 280)
        Me.grpResidentialInfo.TabIndex = 0
        Me.grpResidentialInfo.TabStop = False
        Me.grpResidentialInfo.Text = "Property Specifications"
        '
        'gb1031
        '
        Me.gb1031.BackColor = System.Drawing.Color.Transparent
        Me.gb1031.Controls.Add(Me.lbl1031Amount)
        Me.gb1031.Controls.Add(Me.txt1031Amount)
        Me.gb1031.Controls.Add(Me.txt1031Date)
        Me.gb1031.Controls.Add(Me.chkNeeds1031)
        Me.gb1031.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gb1031.Location = New System.Drawing.Point(8, 40)
        Me.gb1031.Name = "gb1031"
        Me.gb1031.Size = New System.Drawing.Size(400, 22)
        Me.gb1031.TabIndex = 238
        Me.gb1031.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'lbl1031Amount
        '
        Me.lbl1031Amount.BackColor = System.Drawing.Color.Transparent
        Me.lbl1031Amount.ForeColor = System.Drawing.Color.Black
        Me.lbl1031Amount.Location = New System.Drawing.Point(239, 3)
        Me.lbl1031Amount.Name = "lbl1031Amount"
        Me.lbl1031Amount.Size = New System.Drawing.Size(52, 16)
        Me.lbl1031Amount.TabIndex = 225
        Me.lbl1031Amount.Text = "Amount"
        Me.lbl1031Amount.Visible = False
        '
        'txt1031Amount
        '
        Me.txt1031Amount.AutoScroll = False
        Me.txt1031Amount.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txt1031Amount.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txt1031Amount.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txt1031Amount.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txt1031Amount.ForeColor = System.Drawing.Color.Black
        Me.txt1031Amount.FormatString = "$#,##0;($#,##0)"
        Me.txt1031Amount.Location = New System.Drawing.Point(295, 1)
        Me.txt1031Amount.MaxLength = 12
        Me.txt1031Amount.Name = "txt1031Amount"
        Me.txt1031Amount.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txt1031Amount.Size = New System.Drawing.Size(96, 21)
        Me.txt1031Amount.TabIndex = 4
        Me.txt1031Amount.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txt1031Amount.Value = Nothing
        Me.txt1031Amount.Visible = False
        '
        'txt1031Date
        '
        Me.txt1031Date.BackColor = System.Drawing.Color.White
        Me.txt1031Date.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.txt1031Date.DropDownCalendar.Name = ""
        Me.txt1031Date.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.txt1031Date.DropDownCalendar.TabIndex = 0
        Me.txt1031Date.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.txt1031Date.EditStyle = Janus.Windows.CalendarCombo.EditStyle.Standard
        Me.txt1031Date.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt1031Date.IsNullDate = True
        Me.txt1031Date.Location = New System.Drawing.Point(127, 1)
        Me.txt1031Date.Name = "txt1031Date"
        Me.txt1031Date.Nullable = True
        Me.txt1031Date.Size = New System.Drawing.Size(104, 21)
        Me.txt1031Date.TabIndex = 3
        Me.txt1031Date.Visible = False
        '
        'chkNeeds1031
        '
        Me.chkNeeds1031.BackColor = System.Drawing.Color.Transparent
        Me.chkNeeds1031.ForeColor = System.Drawing.Color.Black
        Me.chkNeeds1031.Location = New System.Drawing.Point(144, 4)
        Me.chkNeeds1031.Name = "chkNeeds1031"
        Me.chkNeeds1031.Size = New System.Drawing.Size(112, 16)
        Me.chkNeeds1031.TabIndex = 2
        Me.chkNeeds1031.Text = "Needs 1031"
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(12, 116)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(88, 16)
        Me.SrLabel4.TabIndex = 237
        Me.SrLabel4.Text = "Price Per Sq Ft"
        '
        'txtPricePerSqFt
        '
        Me.txtPricePerSqFt.AutoScroll = False
        Me.txtPricePerSqFt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPricePerSqFt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPricePerSqFt.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPricePerSqFt.BackColor = System.Drawing.Color.White
        Me.txtPricePerSqFt.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtPricePerSqFt.ForeColor = System.Drawing.Color.Black
        Me.txtPricePerSqFt.FormatString = "$#,##0;($#,##0)"
        Me.txtPricePerSqFt.Location = New System.Drawing.Point(104, 112)
        Me.txtPricePerSqFt.MaxLength = 12
        Me.txtPricePerSqFt.Name = "txtPricePerSqFt"
        Me.txtPricePerSqFt.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtPricePerSqFt.Size = New System.Drawing.Size(96, 21)
        Me.txtPricePerSqFt.TabIndex = 7
        Me.txtPricePerSqFt.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPricePerSqFt.Value = Nothing
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(12, 92)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(88, 16)
        Me.SrLabel3.TabIndex = 235
        Me.SrLabel3.Text = "GRM"
        '
        'txtGRM
        '
        Me.txtGRM.AutoScroll = False
        Me.txtGRM.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtGRM.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtGRM.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtGRM.BackColor = System.Drawing.Color.White
        Me.txtGRM.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtGRM.ForeColor = System.Drawing.Color.Black
        Me.txtGRM.FormatString = "$#,##0;($#,##0)"
        Me.txtGRM.Location = New System.Drawing.Point(104, 88)
        Me.txtGRM.MaxLength = 12
        Me.txtGRM.Name = "txtGRM"
        Me.txtGRM.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtGRM.Size = New System.Drawing.Size(96, 21)
        Me.txtGRM.TabIndex = 6
        Me.txtGRM.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtGRM.Value = Nothing
        '
        'SrLabel49
        '
        Me.SrLabel49.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel49.ForeColor = System.Drawing.Color.Black
        Me.SrLabel49.Location = New System.Drawing.Point(96, 20)
        Me.SrLabel49.Name = "SrLabel49"
        Me.SrLabel49.Size = New System.Drawing.Size(124, 16)
        Me.SrLabel49.TabIndex = 233
        Me.SrLabel49.Text = "**Amount To Invest"
        '
        'txtAmountToInvest
        '
        Me.txtAmountToInvest.AutoScroll = False
        Me.txtAmountToInvest.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAmountToInvest.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAmountToInvest.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtAmountToInvest.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtAmountToInvest.ForeColor = System.Drawing.Color.Black
        Me.txtAmountToInvest.FormatString = "$#,##0;($#,##0)"
        Me.txtAmountToInvest.Location = New System.Drawing.Point(220, 16)
        Me.txtAmountToInvest.MaxLength = 12
        Me.txtAmountToInvest.Name = "txtAmountToInvest"
        Me.txtAmountToInvest.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtAmountToInvest.Size = New System.Drawing.Size(80, 21)
        Me.txtAmountToInvest.TabIndex = 1
        Me.txtAmountToInvest.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtAmountToInvest.Value = Nothing
        '
        'gbCommercial2
        '
        Me.gbCommercial2.BackColor = System.Drawing.Color.Transparent
        Me.gbCommercial2.Controls.Add(Me.cmbInvestmentType)
        Me.gbCommercial2.Controls.Add(Me.SrLabel12)
        Me.gbCommercial2.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbCommercial2.Location = New System.Drawing.Point(80, 160)
        Me.gbCommercial2.Name = "gbCommercial2"
        Me.gbCommercial2.Size = New System.Drawing.Size(280, 24)
        Me.gbCommercial2.TabIndex = 18
        Me.gbCommercial2.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'cmbInvestmentType
        '
        Me.cmbInvestmentType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbInvestmentType.Location = New System.Drawing.Point(108, 1)
        Me.cmbInvestmentType.Name = "cmbInvestmentType"
        Me.cmbInvestmentType.Size = New System.Drawing.Size(156, 21)
        Me.cmbInvestmentType.TabIndex = 19
        '
        'SrLabel12
        '
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(8, 4)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.Size = New System.Drawing.Size(104, 16)
        Me.SrLabel12.TabIndex = 238
        Me.SrLabel12.Text = "Investment Type"
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(12, 68)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(88, 16)
        Me.SrLabel8.TabIndex = 219
        Me.SrLabel8.Text = "Price"
        '
        'txtSqFt
        '
        Me.txtSqFt.AutoScroll = False
        Me.txtSqFt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSqFt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSqFt.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtSqFt.BackColor = System.Drawing.Color.White
        Me.txtSqFt.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtSqFt.FormatString = "#,###"
        Me.txtSqFt.Location = New System.Drawing.Point(104, 136)
        Me.txtSqFt.MaxLength = 9
        Me.txtSqFt.Name = "txtSqFt"
        Me.txtSqFt.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtSqFt.Size = New System.Drawing.Size(96, 21)
        Me.txtSqFt.TabIndex = 8
        Me.txtSqFt.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtSqFt.Value = Nothing
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(12, 140)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(88, 16)
        Me.SrLabel2.TabIndex = 215
        Me.SrLabel2.Text = "Square Feet"
        '
        'frameStyleofHome
        '
        Me.frameStyleofHome.BackColor = System.Drawing.Color.Transparent
        Me.frameStyleofHome.Controls.Add(Me.cmdStylesOfHome)
        Me.frameStyleofHome.Controls.Add(Me.gexStylesOfHome)
        Me.frameStyleofHome.Location = New System.Drawing.Point(216, 187)
        Me.frameStyleofHome.Name = "frameStyleofHome"
        Me.frameStyleofHome.Size = New System.Drawing.Size(184, 88)
        Me.frameStyleofHome.TabIndex = 20
        Me.frameStyleofHome.TabStop = False
        '
        'cmdStylesOfHome
        '
        Me.cmdStylesOfHome.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdStylesOfHome.Location = New System.Drawing.Point(8, 1)
        Me.cmdStylesOfHome.Name = "cmdStylesOfHome"
        Me.cmdStylesOfHome.Size = New System.Drawing.Size(99, 24)
        Me.cmdStylesOfHome.TabIndex = 21
        Me.cmdStylesOfHome.Text = "Styles of Home"
        '
        'gexStylesOfHome
        '
        Me.gexStylesOfHome.Location = New System.Drawing.Point(8, 28)
        Me.gexStylesOfHome.Name = "gexStylesOfHome"
        Me.gexStylesOfHome.Size = New System.Drawing.Size(168, 52)
        Me.gexStylesOfHome.TabIndex = 22
        '
        'framePropertyTypes
        '
        Me.framePropertyTypes.BackColor = System.Drawing.Color.Transparent
        Me.framePropertyTypes.Controls.Add(Me.cmdPropertyTypes)
        Me.framePropertyTypes.Controls.Add(Me.gexPropertyTypes)
        Me.framePropertyTypes.Location = New System.Drawing.Point(16, 187)
        Me.framePropertyTypes.Name = "framePropertyTypes"
        Me.framePropertyTypes.Size = New System.Drawing.Size(184, 88)
        Me.framePropertyTypes.TabIndex = 17
        Me.framePropertyTypes.TabStop = False
        '
        'cmdPropertyTypes
        '
        Me.cmdPropertyTypes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPropertyTypes.Location = New System.Drawing.Point(8, 1)
        Me.cmdPropertyTypes.Name = "cmdPropertyTypes"
        Me.cmdPropertyTypes.Size = New System.Drawing.Size(99, 24)
        Me.cmdPropertyTypes.TabIndex = 18
        Me.cmdPropertyTypes.Text = "Property Types"
        '
        'gexPropertyTypes
        '
        Me.gexPropertyTypes.Location = New System.Drawing.Point(8, 28)
        Me.gexPropertyTypes.Name = "gexPropertyTypes"
        Me.gexPropertyTypes.Size = New System.Drawing.Size(168, 52)
        Me.gexPropertyTypes.TabIndex = 19
        '
        'txtPrice
        '
        Me.txtPrice.AutoScroll = False
        Me.txtPrice.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPrice.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPrice.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPrice.BackColor = System.Drawing.Color.White
        Me.txtPrice.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtPrice.ForeColor = System.Drawing.Color.Black
        Me.txtPrice.FormatString = "$#,##0;($#,##0)"
        Me.txtPrice.Location = New System.Drawing.Point(104, 64)
        Me.txtPrice.MaxLength = 12
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtPrice.Size = New System.Drawing.Size(96, 21)
        Me.txtPrice.TabIndex = 5
        Me.txtPrice.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPrice.Value = Nothing
        '
        'gbCommercial
        '
        Me.gbCommercial.BackColor = System.Drawing.Color.Transparent
        Me.gbCommercial.Controls.Add(Me.SrLabel17)
        Me.gbCommercial.Controls.Add(Me.txtIRR)
        Me.gbCommercial.Controls.Add(Me.SrLabel18)
        Me.gbCommercial.Controls.Add(Me.SrLabel16)
        Me.gbCommercial.Controls.Add(Me.txtCashOnCash)
        Me.gbCommercial.Controls.Add(Me.SrLabel14)
        Me.gbCommercial.Controls.Add(Me.SrLabel1)
        Me.gbCommercial.Controls.Add(Me.SrLabel41)
        Me.gbCommercial.Controls.Add(Me.txtCapRate)
        Me.gbCommercial.Controls.Add(Me.SrLabel5)
        Me.gbCommercial.Controls.Add(Me.txtUnits)
        Me.gbCommercial.Controls.Add(Me.SrLabel6)
        Me.gbCommercial.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbCommercial.Location = New System.Drawing.Point(212, 64)
        Me.gbCommercial.Name = "gbCommercial"
        Me.gbCommercial.Size = New System.Drawing.Size(192, 96)
        Me.gbCommercial.TabIndex = 13
        Me.gbCommercial.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'SrLabel17
        '
        Me.SrLabel17.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel17.ForeColor = System.Drawing.Color.Black
        Me.SrLabel17.Location = New System.Drawing.Point(136, 72)
        Me.SrLabel17.Name = "SrLabel17"
        Me.SrLabel17.Size = New System.Drawing.Size(16, 21)
        Me.SrLabel17.TabIndex = 246
        Me.SrLabel17.Text = "%"
        Me.SrLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtIRR
        '
        Me.txtIRR.AutoScroll = False
        Me.txtIRR.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtIRR.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtIRR.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtIRR.BackColor = System.Drawing.Color.White
        Me.txtIRR.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtIRR.FormatString = "#,###.##"
        Me.txtIRR.Location = New System.Drawing.Point(92, 72)
        Me.txtIRR.MaxLength = 6
        Me.txtIRR.Name = "txtIRR"
        Me.txtIRR.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtIRR.Size = New System.Drawing.Size(40, 21)
        Me.txtIRR.TabIndex = 17
        Me.txtIRR.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtIRR.Value = Nothing
        '
        'SrLabel18
        '
        Me.SrLabel18.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel18.ForeColor = System.Drawing.Color.Black
        Me.SrLabel18.Location = New System.Drawing.Point(48, 76)
        Me.SrLabel18.Name = "SrLabel18"
        Me.SrLabel18.Size = New System.Drawing.Size(40, 16)
        Me.SrLabel18.TabIndex = 245
        Me.SrLabel18.Text = "IRR"
        '
        'SrLabel16
        '
        Me.SrLabel16.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel16.ForeColor = System.Drawing.Color.Black
        Me.SrLabel16.Location = New System.Drawing.Point(136, 47)
        Me.SrLabel16.Name = "SrLabel16"
        Me.SrLabel16.Size = New System.Drawing.Size(16, 21)
        Me.SrLabel16.TabIndex = 243
        Me.SrLabel16.Text = "%"
        Me.SrLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCashOnCash
        '
        Me.txtCashOnCash.AutoScroll = False
        Me.txtCashOnCash.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCashOnCash.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCashOnCash.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCashOnCash.BackColor = System.Drawing.Color.White
        Me.txtCashOnCash.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtCashOnCash.FormatString = "#,###.##"
        Me.txtCashOnCash.Location = New System.Drawing.Point(92, 48)
        Me.txtCashOnCash.MaxLength = 6
        Me.txtCashOnCash.Name = "txtCashOnCash"
        Me.txtCashOnCash.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtCashOnCash.Size = New System.Drawing.Size(40, 21)
        Me.txtCashOnCash.TabIndex = 16
        Me.txtCashOnCash.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtCashOnCash.Value = Nothing
        '
        'SrLabel14
        '
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.Location = New System.Drawing.Point(0, 51)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(88, 16)
        Me.SrLabel14.TabIndex = 242
        Me.SrLabel14.Text = "Cash on Cash"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(136, 24)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(16, 21)
        Me.SrLabel1.TabIndex = 240
        Me.SrLabel1.Text = "%"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel41
        '
        Me.SrLabel41.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel41.ForeColor = System.Drawing.Color.Black
        Me.SrLabel41.Location = New System.Drawing.Point(208, 24)
        Me.SrLabel41.Name = "SrLabel41"
        Me.SrLabel41.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel41.TabIndex = 232
        Me.SrLabel41.Text = "%"
        Me.SrLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCapRate
        '
        Me.txtCapRate.AutoScroll = False
        Me.txtCapRate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCapRate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCapRate.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCapRate.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtCapRate.FormatString = "#,###.##"
        Me.txtCapRate.Location = New System.Drawing.Point(92, 24)
        Me.txtCapRate.MaxLength = 6
        Me.txtCapRate.Name = "txtCapRate"
        Me.txtCapRate.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtCapRate.Size = New System.Drawing.Size(40, 21)
        Me.txtCapRate.TabIndex = 15
        Me.txtCapRate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtCapRate.Value = Nothing
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(4, 24)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel5.TabIndex = 188
        Me.SrLabel5.Text = "Cap Rate"
        '
        'txtUnits
        '
        Me.txtUnits.AutoScroll = False
        Me.txtUnits.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtUnits.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtUnits.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtUnits.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtUnits.FormatString = "#,###"
        Me.txtUnits.Location = New System.Drawing.Point(92, 0)
        Me.txtUnits.MaxLength = 9
        Me.txtUnits.Name = "txtUnits"
        Me.txtUnits.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtUnits.Size = New System.Drawing.Size(72, 21)
        Me.txtUnits.TabIndex = 14
        Me.txtUnits.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtUnits.Value = Nothing
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(4, 0)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel6.TabIndex = 185
        Me.SrLabel6.Text = "# Units"
        '
        'gbResidential
        '
        Me.gbResidential.BackColor = System.Drawing.Color.Transparent
        Me.gbResidential.Controls.Add(Me.txtNumFamilies)
        Me.gbResidential.Controls.Add(Me.SrLabel11)
        Me.gbResidential.Controls.Add(Me.txtBaths)
        Me.gbResidential.Controls.Add(Me.SrLabel15)
        Me.gbResidential.Controls.Add(Me.txtBeds)
        Me.gbResidential.Controls.Add(Me.SrLabel13)
        Me.gbResidential.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbResidential.Location = New System.Drawing.Point(208, 64)
        Me.gbResidential.Name = "gbResidential"
        Me.gbResidential.Size = New System.Drawing.Size(196, 96)
        Me.gbResidential.TabIndex = 9
        Me.gbResidential.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'txtNumFamilies
        '
        Me.txtNumFamilies.AutoScroll = False
        Me.txtNumFamilies.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNumFamilies.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNumFamilies.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNumFamilies.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtNumFamilies.FormatString = "#,###"
        Me.txtNumFamilies.Location = New System.Drawing.Point(96, 60)
        Me.txtNumFamilies.MaxLength = 9
        Me.txtNumFamilies.Name = "txtNumFamilies"
        Me.txtNumFamilies.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtNumFamilies.Size = New System.Drawing.Size(96, 21)
        Me.txtNumFamilies.TabIndex = 12
        Me.txtNumFamilies.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNumFamilies.Value = Nothing
        '
        'SrLabel11
        '
        Me.SrLabel11.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel11.ForeColor = System.Drawing.Color.Black
        Me.SrLabel11.Location = New System.Drawing.Point(16, 60)
        Me.SrLabel11.Name = "SrLabel11"
        Me.SrLabel11.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel11.TabIndex = 193
        Me.SrLabel11.Text = "# Families"
        '
        'txtBaths
        '
        Me.txtBaths.AutoScroll = False
        Me.txtBaths.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBaths.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBaths.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBaths.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtBaths.FormatString = "#,###.#"
        Me.txtBaths.Location = New System.Drawing.Point(96, 36)
        Me.txtBaths.MaxLength = 6
        Me.txtBaths.Name = "txtBaths"
        Me.txtBaths.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtBaths.Size = New System.Drawing.Size(96, 21)
        Me.txtBaths.TabIndex = 11
        Me.txtBaths.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBaths.Value = Nothing
        '
        'SrLabel15
        '
        Me.SrLabel15.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel15.ForeColor = System.Drawing.Color.Black
        Me.SrLabel15.Location = New System.Drawing.Point(16, 36)
        Me.SrLabel15.Name = "SrLabel15"
        Me.SrLabel15.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel15.TabIndex = 188
        Me.SrLabel15.Text = "Bathrooms"
        '
        'txtBeds
        '
        Me.txtBeds.AutoScroll = False
        Me.txtBeds.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBeds.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBeds.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBeds.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtBeds.FormatString = "#,###.#"
        Me.txtBeds.Location = New System.Drawing.Point(96, 12)
        Me.txtBeds.MaxLength = 6
        Me.txtBeds.Name = "txtBeds"
        Me.txtBeds.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Null
        Me.txtBeds.Size = New System.Drawing.Size(96, 21)
        Me.txtBeds.TabIndex = 10
        Me.txtBeds.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtBeds.Value = Nothing
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(16, 12)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel13.TabIndex = 185
        Me.SrLabel13.Text = "Bedrooms"
        '
        'grpNotes
        '
        Me.grpNotes.BackColor = System.Drawing.Color.Transparent
        Me.grpNotes.Controls.Add(Me.txtNotes)
        Me.grpNotes.Location = New System.Drawing.Point(625, 8)
        Me.grpNotes.Name = "grpNotes"
        Me.grpNotes.Size = New System.Drawing.Size(168, 280)
        Me.grpNotes.TabIndex = 32
        Me.grpNotes.TabStop = False
        Me.grpNotes.Text = "Notes"
        '
        'txtNotes
        '
        Me.txtNotes.AutoScroll = False
        Me.txtNotes.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNotes.Location = New System.Drawing.Point(8, 24)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(152, 240)
        Me.txtNotes.TabIndex = 33
        Me.txtNotes.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'grpPropertyType
        '
        Me.grpPropertyType.BackColor = System.Drawing.Color.Transparent
        Me.grpPropertyType.Controls.Add(Me.cmdStates)
        Me.grpPropertyType.Controls.Add(Me.gexStates)
        Me.grpPropertyType.Location = New System.Drawing.Point(433, 8)
        Me.grpPropertyType.Name = "grpPropertyType"
        Me.grpPropertyType.Size = New System.Drawing.Size(184, 88)
        Me.grpPropertyType.TabIndex = 23
        Me.grpPropertyType.TabStop = False
        '
        'cmdStates
        '
        Me.cmdStates.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdStates.Location = New System.Drawing.Point(8, 1)
        Me.cmdStates.Name = "cmdStates"
        Me.cmdStates.Size = New System.Drawing.Size(99, 24)
        Me.cmdStates.TabIndex = 24
        Me.cmdStates.Text = "States"
        '
        'gexStates
        '
        Me.gexStates.Location = New System.Drawing.Point(8, 28)
        Me.gexStates.Name = "gexStates"
        Me.gexStates.Size = New System.Drawing.Size(168, 52)
        Me.gexStates.TabIndex = 25
        '
        'CPReverseSearchInvestorDataControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.BasePanel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "CPReverseSearchInvestorDataControl"
        Me.Size = New System.Drawing.Size(800, 300)
        Me.Controls.SetChildIndex(Me.BasePanel, 0)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BasePanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BasePanel.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.gexNeighborhoods, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.gexCities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpResidentialInfo.ResumeLayout(False)
        CType(Me.gb1031, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb1031.ResumeLayout(False)
        CType(Me.gbCommercial2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCommercial2.ResumeLayout(False)
        Me.frameStyleofHome.ResumeLayout(False)
        CType(Me.gexStylesOfHome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.framePropertyTypes.ResumeLayout(False)
        CType(Me.gexPropertyTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbCommercial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCommercial.ResumeLayout(False)
        CType(Me.gbResidential, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbResidential.ResumeLayout(False)
        Me.grpNotes.ResumeLayout(False)
        Me.grpPropertyType.ResumeLayout(False)
        CType(Me.gexStates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
