<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocumentTemplateSetupControl
    Inherits TalneVio.DataControl

    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents cmdViewFieldCodeList As SRCustomControls.SRButton
    Friend WithEvents SrLabel7 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Public WithEvents cmbCategory As SRCustomControls.SRUIComboBox
    Public WithEvents txtDescription As SRCustomControls.SRTextBox
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Public WithEvents SrLabel3 As SRCustomControls.SRLabel
    Public WithEvents lblFileAsName As SRCustomControls.SRLabel
    Public WithEvents cmbTable As SRCustomControls.SRUIComboBox
    Friend WithEvents gbNotes As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents txtNotesToUser As SRCustomControls.SRTextBox
    Friend WithEvents gbNewCreatedDocuments As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Public WithEvents SrLabel9 As SRCustomControls.SRLabel
    Public WithEvents SrLabel10 As SRCustomControls.SRLabel
    Friend WithEvents gbOptions As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents txtDescriptionToSave As SRCustomControls.SRTextBox
    Public WithEvents txtDirectoryToSave As SRCustomControls.SRTextBox
    Friend WithEvents chkAllowMoreThanOne As SRCustomControls.SRCheckBox
    Friend WithEvents chkWarnIfOneExists As SRCustomControls.SRCheckBox
    Friend WithEvents chkUseCodes As SRCustomControls.SRCheckBox
    Public WithEvents txtBaseFileNameToSave As SRCustomControls.SRTextBox
    Friend WithEvents txtLocation As SRCustomControls.SRTextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SrLabel11 As SRCustomControls.SRLabel
    Public WithEvents lblSystemType As SRCustomControls.SRLabel
    Public WithEvents cmbSystemType As SRCustomControls.SRUIComboBox
    Friend WithEvents lblTable As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkMergedLabelDocument As SRCustomControls.SRCheckBox
    Public WithEvents lblDocTemplateUC As SRCustomControls.SRLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblDocTemplateUC = New SRCustomControls.SRLabel
        Me.cmdViewFieldCodeList = New SRCustomControls.SRButton
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.cmdSave = New SRCustomControls.SRButton
        Me.cmbCategory = New SRCustomControls.SRUIComboBox
        Me.txtDescription = New SRCustomControls.SRTextBox
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.lblFileAsName = New SRCustomControls.SRLabel
        Me.cmbTable = New SRCustomControls.SRUIComboBox
        Me.gbNotes = New Janus.Windows.EditControls.UIGroupBox
        Me.txtNotesToUser = New SRCustomControls.SRTextBox
        Me.gbNewCreatedDocuments = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel10 = New SRCustomControls.SRLabel
        Me.txtDescriptionToSave = New SRCustomControls.SRTextBox
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtBaseFileNameToSave = New SRCustomControls.SRTextBox
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.txtDirectoryToSave = New SRCustomControls.SRTextBox
        Me.gbOptions = New Janus.Windows.EditControls.UIGroupBox
        Me.chkMergedLabelDocument = New SRCustomControls.SRCheckBox
        Me.chkAllowMoreThanOne = New SRCustomControls.SRCheckBox
        Me.chkWarnIfOneExists = New SRCustomControls.SRCheckBox
        Me.chkUseCodes = New SRCustomControls.SRCheckBox
        Me.txtLocation = New SRCustomControls.SRTextBox
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SrLabel11 = New SRCustomControls.SRLabel
        Me.lblSystemType = New SRCustomControls.SRLabel
        Me.cmbSystemType = New SRCustomControls.SRUIComboBox
        Me.lblTable = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbNotes.SuspendLayout()
        CType(Me.gbNewCreatedDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbNewCreatedDocuments.SuspendLayout()
        CType(Me.gbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmProvider
        '
        Me.cmProvider.ContainerControl = Me
        '
        'lblDocTemplateUC
        '
        Me.lblDocTemplateUC.BackColor = System.Drawing.Color.Transparent
        Me.lblDocTemplateUC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocTemplateUC.ForeColor = System.Drawing.Color.Black
        Me.lblDocTemplateUC.Location = New System.Drawing.Point(228, 196)
        Me.lblDocTemplateUC.Name = "lblDocTemplateUC"
        Me.lblDocTemplateUC.Size = New System.Drawing.Size(44, 24)
        Me.lblDocTemplateUC.TabIndex = 359
        Me.lblDocTemplateUC.Text = "UC"
        Me.lblDocTemplateUC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDocTemplateUC.Visible = False
        '
        'cmdViewFieldCodeList
        '
        Me.cmdViewFieldCodeList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewFieldCodeList.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdViewFieldCodeList.Location = New System.Drawing.Point(8, 192)
        Me.cmdViewFieldCodeList.Name = "cmdViewFieldCodeList"
        Me.cmdViewFieldCodeList.Size = New System.Drawing.Size(120, 24)
        Me.cmdViewFieldCodeList.TabIndex = 34
        Me.cmdViewFieldCodeList.Text = "View Field Code List"
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(88, 80)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(296, 24)
        Me.SrLabel7.TabIndex = 373
        Me.SrLabel7.Text = "Give a name you want your template to be called"
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(88, 32)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(352, 24)
        Me.SrLabel6.TabIndex = 372
        Me.SrLabel6.Text = "Choose the screen you want to create this template from"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(352, 360)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(8, 8)
        Me.cmdSave.TabIndex = 366
        Me.cmdSave.Text = "Save"
        Me.cmdSave.Visible = False
        '
        'cmbCategory
        '
        Me.cmbCategory.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCategory.Location = New System.Drawing.Point(88, 104)
        Me.cmbCategory.Name = "cmbCategory"
        Me.cmbCategory.Size = New System.Drawing.Size(136, 21)
        Me.cmbCategory.TabIndex = 362
        '
        'txtDescription
        '
        Me.txtDescription.AutoScroll = False
        Me.txtDescription.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDescription.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDescription.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDescription.BackColor = System.Drawing.Color.White
        Me.txtDescription.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(88, 56)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(164, 21)
        Me.txtDescription.TabIndex = 361
        Me.txtDescription.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(-3, 68)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel2.TabIndex = 76
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(-3, 44)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel3.TabIndex = 74
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFileAsName
        '
        Me.lblFileAsName.BackColor = System.Drawing.Color.Transparent
        Me.lblFileAsName.ForeColor = System.Drawing.Color.Black
        Me.lblFileAsName.Location = New System.Drawing.Point(-3, 20)
        Me.lblFileAsName.Name = "lblFileAsName"
        Me.lblFileAsName.Size = New System.Drawing.Size(88, 24)
        Me.lblFileAsName.TabIndex = 72
        Me.lblFileAsName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTable
        '
        Me.cmbTable.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbTable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTable.Location = New System.Drawing.Point(88, 8)
        Me.cmbTable.Name = "cmbTable"
        Me.cmbTable.Size = New System.Drawing.Size(144, 21)
        Me.cmbTable.TabIndex = 360
        '
        'gbNotes
        '
        Me.gbNotes.BackColor = System.Drawing.Color.Transparent
        Me.gbNotes.Controls.Add(Me.txtNotesToUser)
        Me.gbNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNotes.Location = New System.Drawing.Point(96, 304)
        Me.gbNotes.Name = "gbNotes"
        Me.gbNotes.Size = New System.Drawing.Size(220, 80)
        Me.gbNotes.TabIndex = 30
        Me.gbNotes.Text = "Pop-Up Notes"
        Me.gbNotes.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtNotesToUser
        '
        Me.txtNotesToUser.AutoScroll = False
        Me.txtNotesToUser.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNotesToUser.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNotesToUser.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNotesToUser.Location = New System.Drawing.Point(4, 16)
        Me.txtNotesToUser.Multiline = True
        Me.txtNotesToUser.Name = "txtNotesToUser"
        Me.txtNotesToUser.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotesToUser.Size = New System.Drawing.Size(212, 60)
        Me.txtNotesToUser.TabIndex = 31
        Me.txtNotesToUser.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'gbNewCreatedDocuments
        '
        Me.gbNewCreatedDocuments.BackColor = System.Drawing.Color.Transparent
        Me.gbNewCreatedDocuments.Controls.Add(Me.SrLabel10)
        Me.gbNewCreatedDocuments.Controls.Add(Me.txtDescriptionToSave)
        Me.gbNewCreatedDocuments.Controls.Add(Me.SrLabel1)
        Me.gbNewCreatedDocuments.Controls.Add(Me.txtBaseFileNameToSave)
        Me.gbNewCreatedDocuments.Controls.Add(Me.SrLabel9)
        Me.gbNewCreatedDocuments.Controls.Add(Me.txtDirectoryToSave)
        Me.gbNewCreatedDocuments.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNewCreatedDocuments.Location = New System.Drawing.Point(8, 208)
        Me.gbNewCreatedDocuments.Name = "gbNewCreatedDocuments"
        Me.gbNewCreatedDocuments.Size = New System.Drawing.Size(236, 96)
        Me.gbNewCreatedDocuments.TabIndex = 21
        Me.gbNewCreatedDocuments.Text = "New Created Documents"
        Me.gbNewCreatedDocuments.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabel10
        '
        Me.SrLabel10.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel10.ForeColor = System.Drawing.Color.Black
        Me.SrLabel10.Location = New System.Drawing.Point(-3, 20)
        Me.SrLabel10.Name = "SrLabel10"
        Me.SrLabel10.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel10.TabIndex = 72
        Me.SrLabel10.Text = "Directory"
        Me.SrLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SrLabel10, "Directory where all future documents of this template will be saved.")
        '
        'txtDescriptionToSave
        '
        Me.txtDescriptionToSave.AutoScroll = False
        Me.txtDescriptionToSave.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDescriptionToSave.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDescriptionToSave.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDescriptionToSave.Location = New System.Drawing.Point(86, 68)
        Me.txtDescriptionToSave.Name = "txtDescriptionToSave"
        Me.txtDescriptionToSave.Size = New System.Drawing.Size(144, 20)
        Me.txtDescriptionToSave.TabIndex = 24
        Me.txtDescriptionToSave.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(-3, 68)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel1.TabIndex = 76
        Me.SrLabel1.Text = "Description"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SrLabel1, "Description of all future documents of this template.")
        '
        'txtBaseFileNameToSave
        '
        Me.txtBaseFileNameToSave.AutoScroll = False
        Me.txtBaseFileNameToSave.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBaseFileNameToSave.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBaseFileNameToSave.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBaseFileNameToSave.Location = New System.Drawing.Point(86, 44)
        Me.txtBaseFileNameToSave.Name = "txtBaseFileNameToSave"
        Me.txtBaseFileNameToSave.Size = New System.Drawing.Size(144, 20)
        Me.txtBaseFileNameToSave.TabIndex = 23
        Me.txtBaseFileNameToSave.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(-3, 44)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel9.TabIndex = 74
        Me.SrLabel9.Text = "Base File Name"
        Me.SrLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SrLabel9, "Base filename of all future documents of this template.")
        '
        'txtDirectoryToSave
        '
        Me.txtDirectoryToSave.AutoScroll = False
        Me.txtDirectoryToSave.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDirectoryToSave.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDirectoryToSave.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDirectoryToSave.BackColor = System.Drawing.Color.White
        Me.txtDirectoryToSave.Location = New System.Drawing.Point(86, 20)
        Me.txtDirectoryToSave.Name = "txtDirectoryToSave"
        Me.txtDirectoryToSave.Size = New System.Drawing.Size(144, 20)
        Me.txtDirectoryToSave.TabIndex = 22
        Me.txtDirectoryToSave.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'gbOptions
        '
        Me.gbOptions.BackColor = System.Drawing.Color.Transparent
        Me.gbOptions.Controls.Add(Me.chkMergedLabelDocument)
        Me.gbOptions.Controls.Add(Me.chkAllowMoreThanOne)
        Me.gbOptions.Controls.Add(Me.chkWarnIfOneExists)
        Me.gbOptions.Controls.Add(Me.chkUseCodes)
        Me.gbOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbOptions.Location = New System.Drawing.Point(248, 208)
        Me.gbOptions.Name = "gbOptions"
        Me.gbOptions.Size = New System.Drawing.Size(192, 96)
        Me.gbOptions.TabIndex = 25
        Me.gbOptions.Text = "Options"
        Me.gbOptions.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'chkMergedLabelDocument
        '
        Me.chkMergedLabelDocument.BackColor = System.Drawing.Color.Transparent
        Me.chkMergedLabelDocument.ForeColor = System.Drawing.Color.Black
        Me.chkMergedLabelDocument.Location = New System.Drawing.Point(16, 72)
        Me.chkMergedLabelDocument.Name = "chkMergedLabelDocument"
        Me.chkMergedLabelDocument.Size = New System.Drawing.Size(142, 16)
        Me.chkMergedLabelDocument.TabIndex = 29
        Me.chkMergedLabelDocument.Text = "Merged label document"
        '
        'chkAllowMoreThanOne
        '
        Me.chkAllowMoreThanOne.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowMoreThanOne.ForeColor = System.Drawing.Color.Black
        Me.chkAllowMoreThanOne.Location = New System.Drawing.Point(16, 40)
        Me.chkAllowMoreThanOne.Name = "chkAllowMoreThanOne"
        Me.chkAllowMoreThanOne.Size = New System.Drawing.Size(188, 16)
        Me.chkAllowMoreThanOne.TabIndex = 27
        Me.chkAllowMoreThanOne.Text = "Allow more than one copy"
        '
        'chkWarnIfOneExists
        '
        Me.chkWarnIfOneExists.BackColor = System.Drawing.Color.Transparent
        Me.chkWarnIfOneExists.ForeColor = System.Drawing.Color.Black
        Me.chkWarnIfOneExists.Location = New System.Drawing.Point(16, 56)
        Me.chkWarnIfOneExists.Name = "chkWarnIfOneExists"
        Me.chkWarnIfOneExists.Size = New System.Drawing.Size(184, 16)
        Me.chkWarnIfOneExists.TabIndex = 28
        Me.chkWarnIfOneExists.Text = "Warn if one copy already exists"
        '
        'chkUseCodes
        '
        Me.chkUseCodes.BackColor = System.Drawing.Color.Transparent
        Me.chkUseCodes.ForeColor = System.Drawing.Color.Black
        Me.chkUseCodes.Location = New System.Drawing.Point(16, 24)
        Me.chkUseCodes.Name = "chkUseCodes"
        Me.chkUseCodes.Size = New System.Drawing.Size(188, 16)
        Me.chkUseCodes.TabIndex = 26
        Me.chkUseCodes.Text = "Use codes"
        '
        'txtLocation
        '
        Me.txtLocation.AutoScroll = False
        Me.txtLocation.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLocation.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLocation.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLocation.Location = New System.Drawing.Point(320, 56)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(75, 20)
        Me.txtLocation.TabIndex = 374
        Me.txtLocation.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtLocation.Visible = False
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(88, 128)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(336, 32)
        Me.SrLabel8.TabIndex = 375
        Me.SrLabel8.Text = "Choose which category you would like to file this template in, or type in a new o" & _
            "ne."
        '
        'SrLabel11
        '
        Me.SrLabel11.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel11.ForeColor = System.Drawing.Color.Black
        Me.SrLabel11.Location = New System.Drawing.Point(88, 184)
        Me.SrLabel11.Name = "SrLabel11"
        Me.SrLabel11.Size = New System.Drawing.Size(336, 16)
        Me.SrLabel11.TabIndex = 378
        Me.SrLabel11.Text = "Choose a system type that defines your template. "
        '
        'lblSystemType
        '
        Me.lblSystemType.BackColor = System.Drawing.Color.Transparent
        Me.lblSystemType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSystemType.ForeColor = System.Drawing.Color.Black
        Me.lblSystemType.Location = New System.Drawing.Point(8, 160)
        Me.lblSystemType.Name = "lblSystemType"
        Me.lblSystemType.Size = New System.Drawing.Size(78, 16)
        Me.lblSystemType.TabIndex = 377
        Me.lblSystemType.Text = "System Type"
        Me.lblSystemType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbSystemType
        '
        Me.cmbSystemType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSystemType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSystemType.Location = New System.Drawing.Point(88, 160)
        Me.cmbSystemType.Name = "cmbSystemType"
        Me.cmbSystemType.Size = New System.Drawing.Size(136, 21)
        Me.cmbSystemType.TabIndex = 376
        '
        'lblTable
        '
        Me.lblTable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTable.ForeColor = System.Drawing.Color.Red
        Me.lblTable.Location = New System.Drawing.Point(24, 10)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(56, 16)
        Me.lblTable.TabIndex = 379
        Me.lblTable.Text = "*Screen"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(0, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 17)
        Me.Label1.TabIndex = 380
        Me.Label1.Text = "*Description"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(16, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 17)
        Me.Label2.TabIndex = 381
        Me.Label2.Text = "*Category"
        '
        'DocumentTemplateSetupControl
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblTable)
        Me.Controls.Add(Me.SrLabel11)
        Me.Controls.Add(Me.lblSystemType)
        Me.Controls.Add(Me.cmbSystemType)
        Me.Controls.Add(Me.SrLabel8)
        Me.Controls.Add(Me.txtLocation)
        Me.Controls.Add(Me.SrLabel7)
        Me.Controls.Add(Me.SrLabel6)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmbCategory)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.cmbTable)
        Me.Controls.Add(Me.gbNewCreatedDocuments)
        Me.Controls.Add(Me.gbNotes)
        Me.Controls.Add(Me.gbOptions)
        Me.Name = "DocumentTemplateSetupControl"
        Me.Size = New System.Drawing.Size(448, 392)
        Me.Controls.SetChildIndex(Me.gbOptions, 0)
        Me.Controls.SetChildIndex(Me.gbNotes, 0)
        Me.Controls.SetChildIndex(Me.gbNewCreatedDocuments, 0)
        Me.Controls.SetChildIndex(Me.cmbTable, 0)
        Me.Controls.SetChildIndex(Me.txtDescription, 0)
        Me.Controls.SetChildIndex(Me.cmbCategory, 0)
        Me.Controls.SetChildIndex(Me.cmdSave, 0)
        Me.Controls.SetChildIndex(Me.SrLabel6, 0)
        Me.Controls.SetChildIndex(Me.SrLabel7, 0)
        Me.Controls.SetChildIndex(Me.txtLocation, 0)
        Me.Controls.SetChildIndex(Me.SrLabel8, 0)
        Me.Controls.SetChildIndex(Me.cmbSystemType, 0)
        Me.Controls.SetChildIndex(Me.lblSystemType, 0)
        Me.Controls.SetChildIndex(Me.SrLabel11, 0)
        Me.Controls.SetChildIndex(Me.lblTable, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbNotes.ResumeLayout(False)
        CType(Me.gbNewCreatedDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbNewCreatedDocuments.ResumeLayout(False)
        CType(Me.gbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
