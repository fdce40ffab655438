Partial Public Class ContactDataControl
    Inherits DataControl
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ContactDataControl))
        Me.frameName = New System.Windows.Forms.GroupBox
        Me.cmbFileAs = New SRCustomControls.SRUIComboBox
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.cmbABookEntityType = New SRCustomControls.SRUIComboBox
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.txtHoldMiddleName = New System.Windows.Forms.TextBox
        Me.txtHoldSuffix = New System.Windows.Forms.TextBox
        Me.txtHoldLastName = New System.Windows.Forms.TextBox
        Me.txtHoldFirstName = New System.Windows.Forms.TextBox
        Me.txtHoldSalutation = New System.Windows.Forms.TextBox
        Me.txtHoldUniqueCode = New System.Windows.Forms.TextBox
        Me.imgIcon = New System.Windows.Forms.PictureBox
        Me.frameIndividualName = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdCompany = New SRCustomControls.SRButton
        Me.cmbCompany = New SRCustomControls.SRUIComboBox
        Me.txtTitle = New SRCustomControls.SRTextBox
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.lblCompany = New SRCustomControls.SRLabel
        Me.txtFullName = New SRCustomControls.SRTextBox
        Me.btnLabelName = New SRCustomControls.SRButton
        Me.frameCompanyEntityName = New Janus.Windows.EditControls.UIGroupBox
        Me.txtCompanyEntityName = New SRCustomControls.SRTextBox
        Me.lblCompanyEntityName = New SRCustomControls.SRLabel
        Me.txtCompanyEntityDescription = New SRCustomControls.SRTextBox
        Me.lblCompanyEntityDescription = New SRCustomControls.SRLabel
        Me.txtCompanyEntityCode = New SRCustomControls.SRTextBox
        Me.lblCompanyEntityCode = New SRCustomControls.SRLabel
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BasePanel = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdViewAllAct = New SRCustomControls.SRButton
        Me.cmdAddAct = New SRCustomControls.SRButton
        Me.lblActivity = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.frameOther = New System.Windows.Forms.GroupBox
        Me.txtNotes = New SRCustomControls.SRTextBox
        Me.cmbStatus = New SRCustomControls.SRUIComboBox
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.SrLabel15 = New SRCustomControls.SRLabel
        Me.txtContactType = New SRCustomControls.SRTextBox
        Me.btnLabelEntryTypes = New SRCustomControls.SRButton
        Me.lvwEntryTypes = New System.Windows.Forms.ListBox
        Me.frameAddress = New System.Windows.Forms.GroupBox
        Me.txtEmail3 = New SRCustomControls.SRTextBox
        Me.txtCity = New SRCustomControls.SRTextBox
        Me.btnAddress = New Janus.Windows.EditControls.UIButton
        Me.lblAddress = New SRCustomControls.SRLabel
        Me.chkDefaultAddress = New SRCustomControls.SRCheckBox
        Me.btnEmail = New Janus.Windows.EditControls.UIButton
        Me.txtState = New SRCustomControls.SRTextBox
        Me.btnLabelWeb = New SRCustomControls.SRButton
        Me.btnLabelEMail = New SRCustomControls.SRButton
        Me.txtWeb = New SRCustomControls.SRTextBox
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.txtZip = New SRCustomControls.SRTextBox
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.txtAddress2 = New SRCustomControls.SRTextBox
        Me.txtAddress1 = New SRCustomControls.SRTextBox
        Me.txtEmail = New SRCustomControls.SRTextBox
        Me.txtEmail2 = New SRCustomControls.SRTextBox
        Me.frameIndividualPhone = New System.Windows.Forms.GroupBox
        Me.btnPhone1 = New Janus.Windows.EditControls.UIButton
        Me.lblMainPhone = New SRCustomControls.SRLabel
        Me.cmbMainPhone = New SRCustomControls.SRUIComboBox
        Me.lblPhone5 = New SRCustomControls.SRLabel
        Me.btnPhone5 = New Janus.Windows.EditControls.UIButton
        Me.lblPhone4 = New SRCustomControls.SRLabel
        Me.btnPhone4 = New Janus.Windows.EditControls.UIButton
        Me.lblPhone3 = New SRCustomControls.SRLabel
        Me.btnPhone3 = New Janus.Windows.EditControls.UIButton
        Me.lblPhone2 = New SRCustomControls.SRLabel
        Me.btnPhone2 = New Janus.Windows.EditControls.UIButton
        Me.lblPhone1 = New SRCustomControls.SRLabel
        Me.txtPhone3 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtPhone2 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtPhone5 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtPhone4 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtPhone1 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone7 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone19 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone13 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone6 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone18 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone12 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone5 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone17 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone16 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone15 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone14 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone11 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone10 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone9 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone8 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone4 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone3 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone2 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.txtHoldPhone1 = New SRCustomControls.SRTextBoxPhoneNumber
        Me.frameCompanyEntityPhone = New System.Windows.Forms.GroupBox
        Me.cmdMainContact = New SRCustomControls.SRButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblMainContact = New SRCustomControls.SRLabel
        Me.cmbMainContact = New SRCustomControls.SRUIComboBox
        Me.SrLabel16 = New SRCustomControls.SRLabel
        Me.txtMainContactEmail = New SRCustomControls.SRTextBox
        Me.txtMainContactPhone = New SRCustomControls.SRTextBoxPhoneNumber
        Me.lblMainContactEmail = New SRCustomControls.SRLabel
        Me.cmdMainContactEmail = New SRCustomControls.SRButton
        Me.txtCompanyEntityTollFree = New SRCustomControls.SRTextBoxPhoneNumber
        Me.lblCompanyEntityTollFree = New SRCustomControls.SRLabel
        Me.txtCompanyEntityPhone = New SRCustomControls.SRTextBoxPhoneNumber
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.SrLabel17 = New SRCustomControls.SRLabel
        Me.txtCompanyEntityFax = New SRCustomControls.SRTextBoxPhoneNumber
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UiButton2 = New Janus.Windows.EditControls.UIButton
        Me.SrButton1 = New SRCustomControls.SRButton
        Me.imgContactIconList = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameName.SuspendLayout()
        CType(Me.frameIndividualName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameIndividualName.SuspendLayout()
        CType(Me.frameCompanyEntityName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameCompanyEntityName.SuspendLayout()
        CType(Me.BasePanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BasePanel.SuspendLayout()
        Me.frameOther.SuspendLayout()
        Me.frameAddress.SuspendLayout()
        Me.frameIndividualPhone.SuspendLayout()
        Me.frameCompanyEntityPhone.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmProvider
        '
        Me.cmProvider.ContainerControl = Me
        '
        'frameName
        '
        Me.frameName.BackColor = System.Drawing.Color.Transparent
        Me.frameName.Controls.Add(Me.cmbFileAs)
        Me.frameName.Controls.Add(Me.SrLabel2)
        Me.frameName.Controls.Add(Me.cmbABookEntityType)
        Me.frameName.Controls.Add(Me.SrLabel4)
        Me.frameName.Controls.Add(Me.txtHoldMiddleName)
        Me.frameName.Controls.Add(Me.txtHoldSuffix)
        Me.frameName.Controls.Add(Me.txtHoldLastName)
        Me.frameName.Controls.Add(Me.txtHoldFirstName)
        Me.frameName.Controls.Add(Me.txtHoldSalutation)
        Me.frameName.Controls.Add(Me.txtHoldUniqueCode)
        Me.frameName.Controls.Add(Me.imgIcon)
        Me.frameName.Controls.Add(Me.frameIndividualName)
        Me.frameName.Controls.Add(Me.frameCompanyEntityName)
        Me.frameName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameName.ForeColor = System.Drawing.Color.Black
        Me.frameName.Location = New System.Drawing.Point(8, 8)
        Me.frameName.Name = "frameName"
        Me.frameName.Size = New System.Drawing.Size(296, 180)
        Me.frameName.TabIndex = 0
        Me.frameName.TabStop = False
        Me.frameName.Text = "Name"
        '
        'cmbFileAs
        '
        Me.cmbFileAs.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbFileAs.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFileAs.ForeColor = System.Drawing.Color.Black
        Me.cmbFileAs.Location = New System.Drawing.Point(106, 152)
        Me.cmbFileAs.Name = "cmbFileAs"
        Me.cmbFileAs.Size = New System.Drawing.Size(180, 21)
        Me.cmbFileAs.TabIndex = 3
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(10, 152)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(94, 23)
        Me.SrLabel2.TabIndex = 67
        Me.SrLabel2.Text = "File As"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbABookEntityType
        '
        Me.cmbABookEntityType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbABookEntityType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbABookEntityType.ForeColor = System.Drawing.Color.Black
        Me.cmbABookEntityType.Location = New System.Drawing.Point(188, 28)
        Me.cmbABookEntityType.Name = "cmbABookEntityType"
        Me.cmbABookEntityType.Size = New System.Drawing.Size(88, 21)
        Me.cmbABookEntityType.TabIndex = 0
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(72, 28)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(116, 23)
        Me.SrLabel4.TabIndex = 1
        Me.SrLabel4.Text = "This contact is a(n)"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHoldMiddleName
        '
        Me.txtHoldMiddleName.Location = New System.Drawing.Point(256, 28)
        Me.txtHoldMiddleName.Name = "txtHoldMiddleName"
        Me.txtHoldMiddleName.Size = New System.Drawing.Size(28, 21)
        Me.txtHoldMiddleName.TabIndex = 15
        Me.txtHoldMiddleName.TabStop = False
        Me.txtHoldMiddleName.Text = ""
        Me.txtHoldMiddleName.Visible = False
        '
        'txtHoldSuffix
        '
        Me.txtHoldSuffix.Location = New System.Drawing.Point(220, 28)
        Me.txtHoldSuffix.Name = "txtHoldSuffix"
        Me.txtHoldSuffix.Size = New System.Drawing.Size(28, 21)
        Me.txtHoldSuffix.TabIndex = 14
        Me.txtHoldSuffix.TabStop = False
        Me.txtHoldSuffix.Text = ""
        Me.txtHoldSuffix.Visible = False
        '
        'txtHoldLastName
        '
        Me.txtHoldLastName.Location = New System.Drawing.Point(184, 28)
        Me.txtHoldLastName.Name = "txtHoldLastName"
        Me.txtHoldLastName.Size = New System.Drawing.Size(28, 21)
        Me.txtHoldLastName.TabIndex = 13
        Me.txtHoldLastName.TabStop = False
        Me.txtHoldLastName.Text = ""
        Me.txtHoldLastName.Visible = False
        '
        'txtHoldFirstName
        '
        Me.txtHoldFirstName.Location = New System.Drawing.Point(144, 28)
        Me.txtHoldFirstName.Name = "txtHoldFirstName"
        Me.txtHoldFirstName.Size = New System.Drawing.Size(28, 21)
        Me.txtHoldFirstName.TabIndex = 12
        Me.txtHoldFirstName.TabStop = False
        Me.txtHoldFirstName.Text = ""
        Me.txtHoldFirstName.Visible = False
        '
        'txtHoldSalutation
        '
        Me.txtHoldSalutation.Location = New System.Drawing.Point(108, 28)
        Me.txtHoldSalutation.Name = "txtHoldSalutation"
        Me.txtHoldSalutation.Size = New System.Drawing.Size(28, 21)
        Me.txtHoldSalutation.TabIndex = 11
        Me.txtHoldSalutation.TabStop = False
        Me.txtHoldSalutation.Text = ""
        Me.txtHoldSalutation.Visible = False
        '
        'txtHoldUniqueCode
        '
        Me.txtHoldUniqueCode.Location = New System.Drawing.Point(72, 28)
        Me.txtHoldUniqueCode.Name = "txtHoldUniqueCode"
        Me.txtHoldUniqueCode.Size = New System.Drawing.Size(28, 21)
        Me.txtHoldUniqueCode.TabIndex = 10
        Me.txtHoldUniqueCode.TabStop = False
        Me.txtHoldUniqueCode.Text = ""
        Me.txtHoldUniqueCode.Visible = False
        '
        'imgIcon
        '
        Me.imgIcon.BackColor = System.Drawing.Color.Transparent
        Me.imgIcon.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgIcon.Image = CType(resources.GetObject("imgIcon.Image"), System.Drawing.Image)
        Me.imgIcon.Location = New System.Drawing.Point(16, 16)
        Me.imgIcon.Name = "imgIcon"
        Me.imgIcon.Size = New System.Drawing.Size(48, 48)
        Me.imgIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgIcon.TabIndex = 9
        Me.imgIcon.TabStop = False
        '
        'frameIndividualName
        '
        Me.frameIndividualName.BackColor = System.Drawing.Color.Transparent
        Me.frameIndividualName.Controls.Add(Me.cmdCompany)
        Me.frameIndividualName.Controls.Add(Me.cmbCompany)
        Me.frameIndividualName.Controls.Add(Me.txtTitle)
        Me.frameIndividualName.Controls.Add(Me.SrLabel3)
        Me.frameIndividualName.Controls.Add(Me.lblCompany)
        Me.frameIndividualName.Controls.Add(Me.txtFullName)
        Me.frameIndividualName.Controls.Add(Me.btnLabelName)
        Me.frameIndividualName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameIndividualName.ForeColor = System.Drawing.Color.Black
        Me.frameIndividualName.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.frameIndividualName.Location = New System.Drawing.Point(8, 60)
        Me.frameIndividualName.Name = "frameIndividualName"
        Me.frameIndividualName.Size = New System.Drawing.Size(280, 88)
        Me.frameIndividualName.TabIndex = 2
        Me.frameIndividualName.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'cmdCompany
        '
        Me.cmdCompany.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCompany.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCompany.Location = New System.Drawing.Point(2, 37)
        Me.cmdCompany.Name = "cmdCompany"
        Me.cmdCompany.Size = New System.Drawing.Size(86, 21)
        Me.cmdCompany.TabIndex = 3
        Me.cmdCompany.TabStop = False
        Me.cmdCompany.Text = "Company"
        Me.ToolTip1.SetToolTip(Me.cmdCompany, "View the company that this contact is linked to.")
        Me.cmdCompany.Visible = False
        '
        'cmbCompany
        '
        Me.cmbCompany.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompany.ForeColor = System.Drawing.Color.Black
        Me.cmbCompany.Location = New System.Drawing.Point(98, 37)
        Me.cmbCompany.Name = "cmbCompany"
        Me.cmbCompany.Size = New System.Drawing.Size(180, 21)
        Me.cmbCompany.TabIndex = 4
        '
        'txtTitle
        '
        Me.txtTitle.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTitle.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTitle.BackColor = System.Drawing.Color.White
        Me.txtTitle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.Location = New System.Drawing.Point(98, 64)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(180, 21)
        Me.txtTitle.TabIndex = 5
        Me.txtTitle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(2, 68)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(94, 16)
        Me.SrLabel3.TabIndex = 30
        Me.SrLabel3.Text = "Title"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCompany
        '
        Me.lblCompany.BackColor = System.Drawing.Color.Transparent
        Me.lblCompany.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.ForeColor = System.Drawing.Color.Black
        Me.lblCompany.Location = New System.Drawing.Point(2, 37)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(94, 23)
        Me.lblCompany.TabIndex = 26
        Me.lblCompany.Text = "Company"
        Me.lblCompany.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCompany, "Company can be used in 2 ways:  (1) it can be entered as text (2) a 'Company' con" & _
                "tact can be created in the system and linked to all its employees.")
        '
        'txtFullName
        '
        Me.txtFullName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFullName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFullName.BackColor = System.Drawing.Color.White
        Me.txtFullName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFullName.Location = New System.Drawing.Point(98, 5)
        Me.txtFullName.Name = "txtFullName"
        Me.txtFullName.Size = New System.Drawing.Size(180, 21)
        Me.txtFullName.TabIndex = 2
        Me.txtFullName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'btnLabelName
        '
        Me.btnLabelName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLabelName.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnLabelName.Location = New System.Drawing.Point(2, 5)
        Me.btnLabelName.Name = "btnLabelName"
        Me.btnLabelName.Size = New System.Drawing.Size(87, 23)
        Me.btnLabelName.TabIndex = 1
        Me.btnLabelName.TabStop = False
        Me.btnLabelName.Text = "Full Name"
        '
        'frameCompanyEntityName
        '
        Me.frameCompanyEntityName.BackColor = System.Drawing.Color.Transparent
        Me.frameCompanyEntityName.Controls.Add(Me.txtCompanyEntityName)
        Me.frameCompanyEntityName.Controls.Add(Me.lblCompanyEntityName)
        Me.frameCompanyEntityName.Controls.Add(Me.txtCompanyEntityDescription)
        Me.frameCompanyEntityName.Controls.Add(Me.lblCompanyEntityDescription)
        Me.frameCompanyEntityName.Controls.Add(Me.txtCompanyEntityCode)
        Me.frameCompanyEntityName.Controls.Add(Me.lblCompanyEntityCode)
        Me.frameCompanyEntityName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameCompanyEntityName.ForeColor = System.Drawing.Color.Black
        Me.frameCompanyEntityName.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.frameCompanyEntityName.Location = New System.Drawing.Point(8, 60)
        Me.frameCompanyEntityName.Name = "frameCompanyEntityName"
        Me.frameCompanyEntityName.Size = New System.Drawing.Size(280, 88)
        Me.frameCompanyEntityName.TabIndex = 1
        Me.frameCompanyEntityName.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Standard
        '
        'txtCompanyEntityName
        '
        Me.txtCompanyEntityName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCompanyEntityName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCompanyEntityName.BackColor = System.Drawing.Color.White
        Me.txtCompanyEntityName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompanyEntityName.Location = New System.Drawing.Point(100, 3)
        Me.txtCompanyEntityName.Name = "txtCompanyEntityName"
        Me.txtCompanyEntityName.Size = New System.Drawing.Size(180, 21)
        Me.txtCompanyEntityName.TabIndex = 1
        Me.txtCompanyEntityName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblCompanyEntityName
        '
        Me.lblCompanyEntityName.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyEntityName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyEntityName.ForeColor = System.Drawing.Color.Black
        Me.lblCompanyEntityName.Location = New System.Drawing.Point(0, 3)
        Me.lblCompanyEntityName.Name = "lblCompanyEntityName"
        Me.lblCompanyEntityName.Size = New System.Drawing.Size(98, 23)
        Me.lblCompanyEntityName.TabIndex = 0
        Me.lblCompanyEntityName.Text = "Company Name"
        Me.lblCompanyEntityName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCompanyEntityDescription
        '
        Me.txtCompanyEntityDescription.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCompanyEntityDescription.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCompanyEntityDescription.BackColor = System.Drawing.Color.White
        Me.txtCompanyEntityDescription.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompanyEntityDescription.Location = New System.Drawing.Point(99, 50)
        Me.txtCompanyEntityDescription.Multiline = True
        Me.txtCompanyEntityDescription.Name = "txtCompanyEntityDescription"
        Me.txtCompanyEntityDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCompanyEntityDescription.Size = New System.Drawing.Size(180, 38)
        Me.txtCompanyEntityDescription.TabIndex = 3
        Me.txtCompanyEntityDescription.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblCompanyEntityDescription
        '
        Me.lblCompanyEntityDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyEntityDescription.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyEntityDescription.ForeColor = System.Drawing.Color.Black
        Me.lblCompanyEntityDescription.Location = New System.Drawing.Point(0, 56)
        Me.lblCompanyEntityDescription.Name = "lblCompanyEntityDescription"
        Me.lblCompanyEntityDescription.Size = New System.Drawing.Size(98, 28)
        Me.lblCompanyEntityDescription.TabIndex = 30
        Me.lblCompanyEntityDescription.Text = "Company Description"
        Me.lblCompanyEntityDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCompanyEntityCode
        '
        Me.txtCompanyEntityCode.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCompanyEntityCode.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCompanyEntityCode.BackColor = System.Drawing.Color.White
        Me.txtCompanyEntityCode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompanyEntityCode.Location = New System.Drawing.Point(100, 26)
        Me.txtCompanyEntityCode.Name = "txtCompanyEntityCode"
        Me.txtCompanyEntityCode.Size = New System.Drawing.Size(68, 21)
        Me.txtCompanyEntityCode.TabIndex = 2
        Me.txtCompanyEntityCode.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblCompanyEntityCode
        '
        Me.lblCompanyEntityCode.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyEntityCode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyEntityCode.ForeColor = System.Drawing.Color.Black
        Me.lblCompanyEntityCode.Location = New System.Drawing.Point(0, 27)
        Me.lblCompanyEntityCode.Name = "lblCompanyEntityCode"
        Me.lblCompanyEntityCode.Size = New System.Drawing.Size(98, 23)
        Me.lblCompanyEntityCode.TabIndex = 26
        Me.lblCompanyEntityCode.Text = "Company Code"
        Me.lblCompanyEntityCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.BasePanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Painted
        Me.BasePanel.Controls.Add(Me.cmdViewAllAct)
        Me.BasePanel.Controls.Add(Me.cmdAddAct)
        Me.BasePanel.Controls.Add(Me.lblActivity)
        Me.BasePanel.Controls.Add(Me.Label2)
        Me.BasePanel.Controls.Add(Me.frameOther)
        Me.BasePanel.Controls.Add(Me.frameName)
        Me.BasePanel.Controls.Add(Me.frameAddress)
        Me.BasePanel.Controls.Add(Me.frameIndividualPhone)
        Me.BasePanel.Controls.Add(Me.frameCompanyEntityPhone)
        Me.BasePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BasePanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BasePanel.Location = New System.Drawing.Point(0, 0)
        Me.BasePanel.Name = "BasePanel"
        Me.BasePanel.Size = New System.Drawing.Size(620, 804)
        Me.BasePanel.TabIndex = 2
        Me.BasePanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'cmdViewAllAct
        '
        Me.cmdViewAllAct.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewAllAct.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdViewAllAct.Location = New System.Drawing.Point(488, 380)
        Me.cmdViewAllAct.Name = "cmdViewAllAct"
        Me.cmdViewAllAct.Size = New System.Drawing.Size(60, 16)
        Me.cmdViewAllAct.TabIndex = 43
        Me.cmdViewAllAct.Text = "View All"
        '
        'cmdAddAct
        '
        Me.cmdAddAct.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddAct.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddAct.Location = New System.Drawing.Point(552, 380)
        Me.cmdAddAct.Name = "cmdAddAct"
        Me.cmdAddAct.Size = New System.Drawing.Size(60, 16)
        Me.cmdAddAct.TabIndex = 42
        Me.cmdAddAct.Text = "Add"
        '
        'lblActivity
        '
        Me.lblActivity.BackColor = System.Drawing.SystemColors.Window
        Me.lblActivity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblActivity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivity.Location = New System.Drawing.Point(96, 376)
        Me.lblActivity.Name = "lblActivity"
        Me.lblActivity.Size = New System.Drawing.Size(384, 22)
        Me.lblActivity.TabIndex = 41
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label2.Location = New System.Drawing.Point(-8, 376)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(624, 22)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "  Last Activity"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frameOther
        '
        Me.frameOther.BackColor = System.Drawing.Color.Transparent
        Me.frameOther.Controls.Add(Me.txtNotes)
        Me.frameOther.Controls.Add(Me.cmbStatus)
        Me.frameOther.Controls.Add(Me.SrLabel13)
        Me.frameOther.Controls.Add(Me.SrLabel15)
        Me.frameOther.Controls.Add(Me.txtContactType)
        Me.frameOther.Controls.Add(Me.btnLabelEntryTypes)
        Me.frameOther.Controls.Add(Me.lvwEntryTypes)
        Me.frameOther.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameOther.ForeColor = System.Drawing.Color.Black
        Me.frameOther.Location = New System.Drawing.Point(312, 192)
        Me.frameOther.Name = "frameOther"
        Me.frameOther.Size = New System.Drawing.Size(304, 180)
        Me.frameOther.TabIndex = 4
        Me.frameOther.TabStop = False
        Me.frameOther.Text = "Other Information"
        '
        'txtNotes
        '
        Me.txtNotes.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNotes.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNotes.BackColor = System.Drawing.Color.White
        Me.txtNotes.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotes.Location = New System.Drawing.Point(112, 76)
        Me.txtNotes.MaxLength = 8000
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(180, 72)
        Me.txtNotes.TabIndex = 4
        Me.txtNotes.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmbStatus
        '
        Me.cmbStatus.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStatus.ForeColor = System.Drawing.Color.Black
        Me.cmbStatus.Location = New System.Drawing.Point(112, 152)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(180, 21)
        Me.cmbStatus.TabIndex = 5
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(16, 156)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(44, 16)
        Me.SrLabel13.TabIndex = 6
        Me.SrLabel13.Text = "Status"
        Me.SrLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SrLabel15
        '
        Me.SrLabel15.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel15.ForeColor = System.Drawing.Color.Black
        Me.SrLabel15.Location = New System.Drawing.Point(16, 80)
        Me.SrLabel15.Name = "SrLabel15"
        Me.SrLabel15.Size = New System.Drawing.Size(40, 23)
        Me.SrLabel15.TabIndex = 2
        Me.SrLabel15.Text = "Notes"
        Me.SrLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtContactType
        '
        Me.txtContactType.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtContactType.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtContactType.BackColor = System.Drawing.Color.White
        Me.txtContactType.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContactType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContactType.Location = New System.Drawing.Point(112, 24)
        Me.txtContactType.Name = "txtContactType"
        Me.txtContactType.Size = New System.Drawing.Size(180, 21)
        Me.txtContactType.TabIndex = 2
        Me.txtContactType.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'btnLabelEntryTypes
        '
        Me.btnLabelEntryTypes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLabelEntryTypes.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnLabelEntryTypes.Location = New System.Drawing.Point(8, 20)
        Me.btnLabelEntryTypes.Name = "btnLabelEntryTypes"
        Me.btnLabelEntryTypes.Size = New System.Drawing.Size(100, 25)
        Me.btnLabelEntryTypes.TabIndex = 1
        Me.btnLabelEntryTypes.Text = "Contact Types"
        '
        'lvwEntryTypes
        '
        Me.lvwEntryTypes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvwEntryTypes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwEntryTypes.Location = New System.Drawing.Point(112, 19)
        Me.lvwEntryTypes.Name = "lvwEntryTypes"
        Me.lvwEntryTypes.Size = New System.Drawing.Size(180, 54)
        Me.lvwEntryTypes.TabIndex = 3
        Me.lvwEntryTypes.TabStop = False
        Me.lvwEntryTypes.Visible = False
        '
        'frameAddress
        '
        Me.frameAddress.BackColor = System.Drawing.Color.Transparent
        Me.frameAddress.Controls.Add(Me.txtEmail3)
        Me.frameAddress.Controls.Add(Me.txtCity)
        Me.frameAddress.Controls.Add(Me.btnAddress)
        Me.frameAddress.Controls.Add(Me.lblAddress)
        Me.frameAddress.Controls.Add(Me.chkDefaultAddress)
        Me.frameAddress.Controls.Add(Me.btnEmail)
        Me.frameAddress.Controls.Add(Me.txtState)
        Me.frameAddress.Controls.Add(Me.btnLabelWeb)
        Me.frameAddress.Controls.Add(Me.btnLabelEMail)
        Me.frameAddress.Controls.Add(Me.txtWeb)
        Me.frameAddress.Controls.Add(Me.SrLabel8)
        Me.frameAddress.Controls.Add(Me.txtZip)
        Me.frameAddress.Controls.Add(Me.SrLabel7)
        Me.frameAddress.Controls.Add(Me.SrLabel5)
        Me.frameAddress.Controls.Add(Me.txtAddress2)
        Me.frameAddress.Controls.Add(Me.txtAddress1)
        Me.frameAddress.Controls.Add(Me.txtEmail)
        Me.frameAddress.Controls.Add(Me.txtEmail2)
        Me.frameAddress.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameAddress.ForeColor = System.Drawing.Color.Black
        Me.frameAddress.Location = New System.Drawing.Point(312, 8)
        Me.frameAddress.Name = "frameAddress"
        Me.frameAddress.Size = New System.Drawing.Size(304, 180)
        Me.frameAddress.TabIndex = 3
        Me.frameAddress.TabStop = False
        Me.frameAddress.Text = "Addresses"
        '
        'txtEmail3
        '
        Me.txtEmail3.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtEmail3.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtEmail3.BackColor = System.Drawing.Color.White
        Me.txtEmail3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail3.ForeColor = System.Drawing.Color.Blue
        Me.txtEmail3.Location = New System.Drawing.Point(100, 128)
        Me.txtEmail3.Name = "txtEmail3"
        Me.txtEmail3.Size = New System.Drawing.Size(192, 21)
        Me.txtEmail3.TabIndex = 10
        Me.txtEmail3.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtCity
        '
        Me.txtCity.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCity.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.Location = New System.Drawing.Point(32, 96)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(92, 21)
        Me.txtCity.TabIndex = 6
        Me.txtCity.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'btnAddress
        '
        Me.btnAddress.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnAddress.Location = New System.Drawing.Point(136, 24)
        Me.btnAddress.Name = "btnAddress"
        Me.btnAddress.Size = New System.Drawing.Size(20, 20)
        Me.btnAddress.TabIndex = 1
        Me.btnAddress.TabStop = False
        Me.btnAddress.Text = "6"
        Me.btnAddress.TextHorizontalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        Me.btnAddress.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        '
        'lblAddress
        '
        Me.lblAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblAddress.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.ForeColor = System.Drawing.Color.Black
        Me.lblAddress.Location = New System.Drawing.Point(12, 24)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(120, 20)
        Me.lblAddress.TabIndex = 0
        Me.lblAddress.Text = "Business"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkDefaultAddress
        '
        Me.chkDefaultAddress.BackColor = System.Drawing.Color.Transparent
        Me.chkDefaultAddress.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDefaultAddress.ForeColor = System.Drawing.Color.Black
        Me.chkDefaultAddress.Location = New System.Drawing.Point(188, 28)
        Me.chkDefaultAddress.Name = "chkDefaultAddress"
        Me.chkDefaultAddress.Size = New System.Drawing.Size(104, 16)
        Me.chkDefaultAddress.TabIndex = 2
        Me.chkDefaultAddress.Text = "Main Address"
        '
        'btnEmail
        '
        Me.btnEmail.Font = New System.Drawing.Font("Webdings", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnEmail.Location = New System.Drawing.Point(68, 128)
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.Size = New System.Drawing.Size(20, 21)
        Me.btnEmail.TabIndex = 9
        Me.btnEmail.TabStop = False
        Me.btnEmail.Text = "6"
        Me.btnEmail.TextHorizontalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        Me.btnEmail.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        '
        'txtState
        '
        Me.txtState.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtState.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtState.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtState.Location = New System.Drawing.Point(160, 96)
        Me.txtState.MaxLength = 3
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(32, 21)
        Me.txtState.TabIndex = 7
        Me.txtState.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'btnLabelWeb
        '
        Me.btnLabelWeb.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLabelWeb.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnLabelWeb.Location = New System.Drawing.Point(8, 152)
        Me.btnLabelWeb.Name = "btnLabelWeb"
        Me.btnLabelWeb.Size = New System.Drawing.Size(87, 21)
        Me.btnLabelWeb.TabIndex = 11
        Me.btnLabelWeb.TabStop = False
        Me.btnLabelWeb.Text = "Web "
        '
        'btnLabelEMail
        '
        Me.btnLabelEMail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLabelEMail.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnLabelEMail.Location = New System.Drawing.Point(8, 128)
        Me.btnLabelEMail.Name = "btnLabelEMail"
        Me.btnLabelEMail.Size = New System.Drawing.Size(56, 21)
        Me.btnLabelEMail.TabIndex = 8
        Me.btnLabelEMail.TabStop = False
        Me.btnLabelEMail.Text = "Email"
        '
        'txtWeb
        '
        Me.txtWeb.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtWeb.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtWeb.BackColor = System.Drawing.Color.White
        Me.txtWeb.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWeb.Location = New System.Drawing.Point(100, 152)
        Me.txtWeb.Name = "txtWeb"
        Me.txtWeb.Size = New System.Drawing.Size(192, 21)
        Me.txtWeb.TabIndex = 12
        Me.txtWeb.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(192, 96)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(24, 23)
        Me.SrLabel8.TabIndex = 14
        Me.SrLabel8.Text = "Zip"
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtZip
        '
        Me.txtZip.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtZip.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtZip.BackColor = System.Drawing.Color.White
        Me.txtZip.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZip.Location = New System.Drawing.Point(216, 96)
        Me.txtZip.MaxLength = 10
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(76, 21)
        Me.txtZip.TabIndex = 5
        Me.txtZip.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(128, 96)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(40, 23)
        Me.SrLabel7.TabIndex = 12
        Me.SrLabel7.Text = "State"
        Me.SrLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(8, 96)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(28, 23)
        Me.SrLabel5.TabIndex = 8
        Me.SrLabel5.Text = "City"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAddress2
        '
        Me.txtAddress2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAddress2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAddress2.BackColor = System.Drawing.Color.White
        Me.txtAddress2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress2.Location = New System.Drawing.Point(8, 72)
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Size = New System.Drawing.Size(284, 21)
        Me.txtAddress2.TabIndex = 4
        Me.txtAddress2.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtAddress1
        '
        Me.txtAddress1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAddress1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAddress1.BackColor = System.Drawing.Color.White
        Me.txtAddress1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress1.Location = New System.Drawing.Point(8, 48)
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.Size = New System.Drawing.Size(284, 21)
        Me.txtAddress1.TabIndex = 3
        Me.txtAddress1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtEmail
        '
        Me.txtEmail.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtEmail.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtEmail.BackColor = System.Drawing.Color.White
        Me.txtEmail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.ForeColor = System.Drawing.Color.Blue
        Me.txtEmail.Location = New System.Drawing.Point(100, 128)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(192, 21)
        Me.txtEmail.TabIndex = 10
        Me.txtEmail.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtEmail2
        '
        Me.txtEmail2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtEmail2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtEmail2.BackColor = System.Drawing.Color.White
        Me.txtEmail2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail2.ForeColor = System.Drawing.Color.Blue
        Me.txtEmail2.Location = New System.Drawing.Point(100, 128)
        Me.txtEmail2.Name = "txtEmail2"
        Me.txtEmail2.Size = New System.Drawing.Size(192, 21)
        Me.txtEmail2.TabIndex = 10
        Me.txtEmail2.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'frameIndividualPhone
        '
        Me.frameIndividualPhone.BackColor = System.Drawing.Color.Transparent
        Me.frameIndividualPhone.Controls.Add(Me.btnPhone1)
        Me.frameIndividualPhone.Controls.Add(Me.lblMainPhone)
        Me.frameIndividualPhone.Controls.Add(Me.cmbMainPhone)
        Me.frameIndividualPhone.Controls.Add(Me.lblPhone5)
        Me.frameIndividualPhone.Controls.Add(Me.btnPhone5)
        Me.frameIndividualPhone.Controls.Add(Me.lblPhone4)
        Me.frameIndividualPhone.Controls.Add(Me.btnPhone4)
        Me.frameIndividualPhone.Controls.Add(Me.lblPhone3)
        Me.frameIndividualPhone.Controls.Add(Me.btnPhone3)
        Me.frameIndividualPhone.Controls.Add(Me.lblPhone2)
        Me.frameIndividualPhone.Controls.Add(Me.btnPhone2)
        Me.frameIndividualPhone.Controls.Add(Me.lblPhone1)
        Me.frameIndividualPhone.Controls.Add(Me.txtPhone3)
        Me.frameIndividualPhone.Controls.Add(Me.txtPhone2)
        Me.frameIndividualPhone.Controls.Add(Me.txtPhone5)
        Me.frameIndividualPhone.Controls.Add(Me.txtPhone4)
        Me.frameIndividualPhone.Controls.Add(Me.txtPhone1)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone7)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone19)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone13)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone6)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone18)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone12)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone5)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone17)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone16)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone15)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone14)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone11)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone10)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone9)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone8)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone4)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone3)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone2)
        Me.frameIndividualPhone.Controls.Add(Me.txtHoldPhone1)
        Me.frameIndividualPhone.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameIndividualPhone.ForeColor = System.Drawing.Color.Black
        Me.frameIndividualPhone.Location = New System.Drawing.Point(8, 192)
        Me.frameIndividualPhone.Name = "frameIndividualPhone"
        Me.frameIndividualPhone.Size = New System.Drawing.Size(296, 180)
        Me.frameIndividualPhone.TabIndex = 2
        Me.frameIndividualPhone.TabStop = False
        Me.frameIndividualPhone.Text = "Phone Numbers"
        '
        'btnPhone1
        '
        Me.btnPhone1.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnPhone1.Location = New System.Drawing.Point(96, 20)
        Me.btnPhone1.Name = "btnPhone1"
        Me.btnPhone1.Size = New System.Drawing.Size(20, 20)
        Me.btnPhone1.TabIndex = 1
        Me.btnPhone1.TabStop = False
        Me.btnPhone1.Text = "6"
        Me.btnPhone1.TextHorizontalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        Me.btnPhone1.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        '
        'lblMainPhone
        '
        Me.lblMainPhone.BackColor = System.Drawing.Color.Transparent
        Me.lblMainPhone.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainPhone.ForeColor = System.Drawing.Color.Black
        Me.lblMainPhone.Location = New System.Drawing.Point(4, 156)
        Me.lblMainPhone.Name = "lblMainPhone"
        Me.lblMainPhone.Size = New System.Drawing.Size(88, 16)
        Me.lblMainPhone.TabIndex = 57
        Me.lblMainPhone.Text = "Main Phone"
        Me.lblMainPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbMainPhone
        '
        Me.cmbMainPhone.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbMainPhone.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMainPhone.ForeColor = System.Drawing.Color.Black
        Me.cmbMainPhone.Location = New System.Drawing.Point(120, 156)
        Me.cmbMainPhone.Name = "cmbMainPhone"
        Me.cmbMainPhone.Size = New System.Drawing.Size(168, 21)
        Me.cmbMainPhone.TabIndex = 11
        '
        'lblPhone5
        '
        Me.lblPhone5.BackColor = System.Drawing.Color.Transparent
        Me.lblPhone5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone5.ForeColor = System.Drawing.Color.Black
        Me.lblPhone5.Location = New System.Drawing.Point(4, 132)
        Me.lblPhone5.Name = "lblPhone5"
        Me.lblPhone5.Size = New System.Drawing.Size(64, 16)
        Me.lblPhone5.TabIndex = 32
        Me.lblPhone5.Text = "Home..."
        Me.lblPhone5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPhone5
        '
        Me.btnPhone5.Font = New System.Drawing.Font("Webdings", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnPhone5.Location = New System.Drawing.Point(96, 132)
        Me.btnPhone5.Name = "btnPhone5"
        Me.btnPhone5.Size = New System.Drawing.Size(20, 20)
        Me.btnPhone5.TabIndex = 9
        Me.btnPhone5.TabStop = False
        Me.btnPhone5.Text = "6"
        Me.btnPhone5.TextHorizontalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        Me.btnPhone5.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        '
        'lblPhone4
        '
        Me.lblPhone4.BackColor = System.Drawing.Color.Transparent
        Me.lblPhone4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone4.ForeColor = System.Drawing.Color.Black
        Me.lblPhone4.Location = New System.Drawing.Point(4, 104)
        Me.lblPhone4.Name = "lblPhone4"
        Me.lblPhone4.Size = New System.Drawing.Size(64, 16)
        Me.lblPhone4.TabIndex = 30
        Me.lblPhone4.Text = "Pager..."
        Me.lblPhone4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPhone4
        '
        Me.btnPhone4.Font = New System.Drawing.Font("Webdings", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnPhone4.Location = New System.Drawing.Point(96, 104)
        Me.btnPhone4.Name = "btnPhone4"
        Me.btnPhone4.Size = New System.Drawing.Size(20, 20)
        Me.btnPhone4.TabIndex = 7
        Me.btnPhone4.TabStop = False
        Me.btnPhone4.Text = "6"
        Me.btnPhone4.TextHorizontalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        Me.btnPhone4.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        '
        'lblPhone3
        '
        Me.lblPhone3.BackColor = System.Drawing.Color.Transparent
        Me.lblPhone3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone3.ForeColor = System.Drawing.Color.Black
        Me.lblPhone3.Location = New System.Drawing.Point(4, 76)
        Me.lblPhone3.Name = "lblPhone3"
        Me.lblPhone3.Size = New System.Drawing.Size(92, 16)
        Me.lblPhone3.TabIndex = 28
        Me.lblPhone3.Text = "Business Fax..."
        Me.lblPhone3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPhone3
        '
        Me.btnPhone3.Font = New System.Drawing.Font("Webdings", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnPhone3.Location = New System.Drawing.Point(96, 76)
        Me.btnPhone3.Name = "btnPhone3"
        Me.btnPhone3.Size = New System.Drawing.Size(20, 20)
        Me.btnPhone3.TabIndex = 4
        Me.btnPhone3.TabStop = False
        Me.btnPhone3.Text = "6"
        Me.btnPhone3.TextHorizontalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        Me.btnPhone3.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        '
        'lblPhone2
        '
        Me.lblPhone2.BackColor = System.Drawing.Color.Transparent
        Me.lblPhone2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone2.ForeColor = System.Drawing.Color.Black
        Me.lblPhone2.Location = New System.Drawing.Point(4, 48)
        Me.lblPhone2.Name = "lblPhone2"
        Me.lblPhone2.Size = New System.Drawing.Size(64, 16)
        Me.lblPhone2.TabIndex = 26
        Me.lblPhone2.Text = "Mobile..."
        Me.lblPhone2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPhone2
        '
        Me.btnPhone2.Font = New System.Drawing.Font("Webdings", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnPhone2.Location = New System.Drawing.Point(96, 48)
        Me.btnPhone2.Name = "btnPhone2"
        Me.btnPhone2.Size = New System.Drawing.Size(20, 20)
        Me.btnPhone2.TabIndex = 2
        Me.btnPhone2.TabStop = False
        Me.btnPhone2.Text = "6"
        Me.btnPhone2.TextHorizontalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        Me.btnPhone2.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        '
        'lblPhone1
        '
        Me.lblPhone1.BackColor = System.Drawing.Color.Transparent
        Me.lblPhone1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone1.ForeColor = System.Drawing.Color.Black
        Me.lblPhone1.Location = New System.Drawing.Point(4, 20)
        Me.lblPhone1.Name = "lblPhone1"
        Me.lblPhone1.Size = New System.Drawing.Size(68, 16)
        Me.lblPhone1.TabIndex = 24
        Me.lblPhone1.Text = "Business..."
        Me.lblPhone1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPhone3
        '
        Me.txtPhone3.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPhone3.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPhone3.BackColor = System.Drawing.Color.White
        Me.txtPhone3.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone3.Location = New System.Drawing.Point(120, 76)
        Me.txtPhone3.Name = "txtPhone3"
        Me.txtPhone3.Size = New System.Drawing.Size(168, 21)
        Me.txtPhone3.TabIndex = 5
        Me.txtPhone3.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtPhone2
        '
        Me.txtPhone2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPhone2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPhone2.BackColor = System.Drawing.Color.White
        Me.txtPhone2.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone2.Location = New System.Drawing.Point(120, 48)
        Me.txtPhone2.Name = "txtPhone2"
        Me.txtPhone2.Size = New System.Drawing.Size(168, 21)
        Me.txtPhone2.TabIndex = 3
        Me.txtPhone2.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtPhone5
        '
        Me.txtPhone5.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPhone5.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPhone5.BackColor = System.Drawing.Color.White
        Me.txtPhone5.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone5.Location = New System.Drawing.Point(120, 132)
        Me.txtPhone5.Name = "txtPhone5"
        Me.txtPhone5.Size = New System.Drawing.Size(168, 21)
        Me.txtPhone5.TabIndex = 10
        Me.txtPhone5.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtPhone4
        '
        Me.txtPhone4.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPhone4.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPhone4.BackColor = System.Drawing.Color.White
        Me.txtPhone4.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone4.Location = New System.Drawing.Point(120, 104)
        Me.txtPhone4.Name = "txtPhone4"
        Me.txtPhone4.Size = New System.Drawing.Size(168, 21)
        Me.txtPhone4.TabIndex = 8
        Me.txtPhone4.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtPhone1
        '
        Me.txtPhone1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPhone1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPhone1.BackColor = System.Drawing.Color.White
        Me.txtPhone1.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone1.Location = New System.Drawing.Point(120, 20)
        Me.txtPhone1.Name = "txtPhone1"
        Me.txtPhone1.Size = New System.Drawing.Size(168, 21)
        Me.txtPhone1.TabIndex = 2
        Me.txtPhone1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtHoldPhone7
        '
        Me.txtHoldPhone7.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone7.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone7.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone7.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone7.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone7.Name = "txtHoldPhone7"
        Me.txtHoldPhone7.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone7.TabIndex = 55
        Me.txtHoldPhone7.TabStop = False
        Me.txtHoldPhone7.Tag = "6"
        Me.txtHoldPhone7.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone7.Visible = False
        '
        'txtHoldPhone19
        '
        Me.txtHoldPhone19.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone19.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone19.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone19.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone19.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone19.Name = "txtHoldPhone19"
        Me.txtHoldPhone19.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone19.TabIndex = 54
        Me.txtHoldPhone19.TabStop = False
        Me.txtHoldPhone19.Tag = "18"
        Me.txtHoldPhone19.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone19.Visible = False
        '
        'txtHoldPhone13
        '
        Me.txtHoldPhone13.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone13.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone13.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone13.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone13.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone13.Name = "txtHoldPhone13"
        Me.txtHoldPhone13.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone13.TabIndex = 53
        Me.txtHoldPhone13.TabStop = False
        Me.txtHoldPhone13.Tag = "12"
        Me.txtHoldPhone13.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone13.Visible = False
        '
        'txtHoldPhone6
        '
        Me.txtHoldPhone6.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone6.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone6.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone6.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone6.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone6.Name = "txtHoldPhone6"
        Me.txtHoldPhone6.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone6.TabIndex = 52
        Me.txtHoldPhone6.TabStop = False
        Me.txtHoldPhone6.Tag = "5"
        Me.txtHoldPhone6.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone6.Visible = False
        '
        'txtHoldPhone18
        '
        Me.txtHoldPhone18.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone18.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone18.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone18.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone18.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone18.Name = "txtHoldPhone18"
        Me.txtHoldPhone18.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone18.TabIndex = 51
        Me.txtHoldPhone18.TabStop = False
        Me.txtHoldPhone18.Tag = "17"
        Me.txtHoldPhone18.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone18.Visible = False
        '
        'txtHoldPhone12
        '
        Me.txtHoldPhone12.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone12.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone12.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone12.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone12.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone12.Name = "txtHoldPhone12"
        Me.txtHoldPhone12.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone12.TabIndex = 50
        Me.txtHoldPhone12.TabStop = False
        Me.txtHoldPhone12.Tag = "11"
        Me.txtHoldPhone12.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone12.Visible = False
        '
        'txtHoldPhone5
        '
        Me.txtHoldPhone5.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone5.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone5.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone5.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone5.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone5.Name = "txtHoldPhone5"
        Me.txtHoldPhone5.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone5.TabIndex = 49
        Me.txtHoldPhone5.TabStop = False
        Me.txtHoldPhone5.Tag = "4"
        Me.txtHoldPhone5.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone5.Visible = False
        '
        'txtHoldPhone17
        '
        Me.txtHoldPhone17.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone17.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone17.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone17.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone17.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone17.Name = "txtHoldPhone17"
        Me.txtHoldPhone17.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone17.TabIndex = 48
        Me.txtHoldPhone17.TabStop = False
        Me.txtHoldPhone17.Tag = "16"
        Me.txtHoldPhone17.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone17.Visible = False
        '
        'txtHoldPhone16
        '
        Me.txtHoldPhone16.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone16.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone16.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone16.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone16.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone16.Name = "txtHoldPhone16"
        Me.txtHoldPhone16.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone16.TabIndex = 47
        Me.txtHoldPhone16.TabStop = False
        Me.txtHoldPhone16.Tag = "15"
        Me.txtHoldPhone16.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone16.Visible = False
        '
        'txtHoldPhone15
        '
        Me.txtHoldPhone15.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone15.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone15.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone15.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone15.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone15.Name = "txtHoldPhone15"
        Me.txtHoldPhone15.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone15.TabIndex = 46
        Me.txtHoldPhone15.TabStop = False
        Me.txtHoldPhone15.Tag = "14"
        Me.txtHoldPhone15.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone15.Visible = False
        '
        'txtHoldPhone14
        '
        Me.txtHoldPhone14.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone14.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone14.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone14.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone14.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone14.Name = "txtHoldPhone14"
        Me.txtHoldPhone14.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone14.TabIndex = 45
        Me.txtHoldPhone14.TabStop = False
        Me.txtHoldPhone14.Tag = "13"
        Me.txtHoldPhone14.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone14.Visible = False
        '
        'txtHoldPhone11
        '
        Me.txtHoldPhone11.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone11.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone11.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone11.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone11.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone11.Name = "txtHoldPhone11"
        Me.txtHoldPhone11.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone11.TabIndex = 44
        Me.txtHoldPhone11.TabStop = False
        Me.txtHoldPhone11.Tag = "10"
        Me.txtHoldPhone11.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone11.Visible = False
        '
        'txtHoldPhone10
        '
        Me.txtHoldPhone10.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone10.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone10.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone10.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone10.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone10.Name = "txtHoldPhone10"
        Me.txtHoldPhone10.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone10.TabIndex = 43
        Me.txtHoldPhone10.TabStop = False
        Me.txtHoldPhone10.Tag = "9"
        Me.txtHoldPhone10.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone10.Visible = False
        '
        'txtHoldPhone9
        '
        Me.txtHoldPhone9.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone9.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone9.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone9.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone9.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone9.Name = "txtHoldPhone9"
        Me.txtHoldPhone9.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone9.TabIndex = 42
        Me.txtHoldPhone9.TabStop = False
        Me.txtHoldPhone9.Tag = "8"
        Me.txtHoldPhone9.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone9.Visible = False
        '
        'txtHoldPhone8
        '
        Me.txtHoldPhone8.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone8.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone8.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone8.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone8.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone8.Name = "txtHoldPhone8"
        Me.txtHoldPhone8.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone8.TabIndex = 41
        Me.txtHoldPhone8.TabStop = False
        Me.txtHoldPhone8.Tag = "7"
        Me.txtHoldPhone8.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone8.Visible = False
        '
        'txtHoldPhone4
        '
        Me.txtHoldPhone4.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone4.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone4.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone4.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone4.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone4.Name = "txtHoldPhone4"
        Me.txtHoldPhone4.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone4.TabIndex = 40
        Me.txtHoldPhone4.TabStop = False
        Me.txtHoldPhone4.Tag = "3"
        Me.txtHoldPhone4.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone4.Visible = False
        '
        'txtHoldPhone3
        '
        Me.txtHoldPhone3.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone3.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone3.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone3.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone3.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone3.Name = "txtHoldPhone3"
        Me.txtHoldPhone3.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone3.TabIndex = 39
        Me.txtHoldPhone3.TabStop = False
        Me.txtHoldPhone3.Tag = "2"
        Me.txtHoldPhone3.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone3.Visible = False
        '
        'txtHoldPhone2
        '
        Me.txtHoldPhone2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone2.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone2.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone2.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone2.Name = "txtHoldPhone2"
        Me.txtHoldPhone2.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone2.TabIndex = 38
        Me.txtHoldPhone2.TabStop = False
        Me.txtHoldPhone2.Tag = "1"
        Me.txtHoldPhone2.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone2.Visible = False
        '
        'txtHoldPhone1
        '
        Me.txtHoldPhone1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHoldPhone1.BackColor = System.Drawing.Color.White
        Me.txtHoldPhone1.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoldPhone1.Location = New System.Drawing.Point(120, 76)
        Me.txtHoldPhone1.Name = "txtHoldPhone1"
        Me.txtHoldPhone1.Size = New System.Drawing.Size(168, 21)
        Me.txtHoldPhone1.TabIndex = 37
        Me.txtHoldPhone1.TabStop = False
        Me.txtHoldPhone1.Tag = "0"
        Me.txtHoldPhone1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtHoldPhone1.Visible = False
        '
        'frameCompanyEntityPhone
        '
        Me.frameCompanyEntityPhone.BackColor = System.Drawing.Color.Transparent
        Me.frameCompanyEntityPhone.Controls.Add(Me.cmdMainContact)
        Me.frameCompanyEntityPhone.Controls.Add(Me.Label1)
        Me.frameCompanyEntityPhone.Controls.Add(Me.lblMainContact)
        Me.frameCompanyEntityPhone.Controls.Add(Me.cmbMainContact)
        Me.frameCompanyEntityPhone.Controls.Add(Me.SrLabel16)
        Me.frameCompanyEntityPhone.Controls.Add(Me.txtMainContactEmail)
        Me.frameCompanyEntityPhone.Controls.Add(Me.txtMainContactPhone)
        Me.frameCompanyEntityPhone.Controls.Add(Me.lblMainContactEmail)
        Me.frameCompanyEntityPhone.Controls.Add(Me.cmdMainContactEmail)
        Me.frameCompanyEntityPhone.Controls.Add(Me.txtCompanyEntityTollFree)
        Me.frameCompanyEntityPhone.Controls.Add(Me.lblCompanyEntityTollFree)
        Me.frameCompanyEntityPhone.Controls.Add(Me.txtCompanyEntityPhone)
        Me.frameCompanyEntityPhone.Controls.Add(Me.SrLabel1)
        Me.frameCompanyEntityPhone.Controls.Add(Me.SrLabel17)
        Me.frameCompanyEntityPhone.Controls.Add(Me.txtCompanyEntityFax)
        Me.frameCompanyEntityPhone.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameCompanyEntityPhone.ForeColor = System.Drawing.Color.Black
        Me.frameCompanyEntityPhone.Location = New System.Drawing.Point(8, 192)
        Me.frameCompanyEntityPhone.Name = "frameCompanyEntityPhone"
        Me.frameCompanyEntityPhone.Size = New System.Drawing.Size(296, 180)
        Me.frameCompanyEntityPhone.TabIndex = 1
        Me.frameCompanyEntityPhone.TabStop = False
        Me.frameCompanyEntityPhone.Text = "Company Phone Numbers"
        '
        'cmdMainContact
        '
        Me.cmdMainContact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMainContact.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMainContact.Location = New System.Drawing.Point(16, 104)
        Me.cmdMainContact.Name = "cmdMainContact"
        Me.cmdMainContact.Size = New System.Drawing.Size(88, 21)
        Me.cmdMainContact.TabIndex = 15
        Me.cmdMainContact.TabStop = False
        Me.cmdMainContact.Text = "Main Contact"
        Me.cmdMainContact.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(264, 1)
        Me.Label1.TabIndex = 229
        Me.Label1.Text = "Label1"
        '
        'lblMainContact
        '
        Me.lblMainContact.BackColor = System.Drawing.Color.Transparent
        Me.lblMainContact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainContact.ForeColor = System.Drawing.Color.Black
        Me.lblMainContact.Location = New System.Drawing.Point(20, 108)
        Me.lblMainContact.Name = "lblMainContact"
        Me.lblMainContact.Size = New System.Drawing.Size(80, 16)
        Me.lblMainContact.TabIndex = 79
        Me.lblMainContact.Text = "Main Contact"
        Me.lblMainContact.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbMainContact
        '
        Me.cmbMainContact.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbMainContact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMainContact.ForeColor = System.Drawing.Color.Black
        Me.cmbMainContact.Location = New System.Drawing.Point(108, 104)
        Me.cmbMainContact.Name = "cmbMainContact"
        Me.cmbMainContact.Size = New System.Drawing.Size(168, 21)
        Me.cmbMainContact.TabIndex = 16
        '
        'SrLabel16
        '
        Me.SrLabel16.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel16.ForeColor = System.Drawing.Color.Black
        Me.SrLabel16.Location = New System.Drawing.Point(20, 132)
        Me.SrLabel16.Name = "SrLabel16"
        Me.SrLabel16.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel16.TabIndex = 77
        Me.SrLabel16.Text = "Main Phone"
        Me.SrLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMainContactEmail
        '
        Me.txtMainContactEmail.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMainContactEmail.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMainContactEmail.BackColor = System.Drawing.Color.Gainsboro
        Me.txtMainContactEmail.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMainContactEmail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMainContactEmail.Location = New System.Drawing.Point(108, 152)
        Me.txtMainContactEmail.Name = "txtMainContactEmail"
        Me.txtMainContactEmail.ReadOnly = True
        Me.txtMainContactEmail.Size = New System.Drawing.Size(168, 21)
        Me.txtMainContactEmail.TabIndex = 19
        Me.txtMainContactEmail.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtMainContactPhone
        '
        Me.txtMainContactPhone.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMainContactPhone.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMainContactPhone.BackColor = System.Drawing.Color.Gainsboro
        Me.txtMainContactPhone.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMainContactPhone.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMainContactPhone.Location = New System.Drawing.Point(108, 128)
        Me.txtMainContactPhone.Name = "txtMainContactPhone"
        Me.txtMainContactPhone.ReadOnly = True
        Me.txtMainContactPhone.Size = New System.Drawing.Size(168, 21)
        Me.txtMainContactPhone.TabIndex = 17
        Me.txtMainContactPhone.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblMainContactEmail
        '
        Me.lblMainContactEmail.BackColor = System.Drawing.Color.Transparent
        Me.lblMainContactEmail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainContactEmail.ForeColor = System.Drawing.Color.Black
        Me.lblMainContactEmail.Location = New System.Drawing.Point(20, 156)
        Me.lblMainContactEmail.Name = "lblMainContactEmail"
        Me.lblMainContactEmail.Size = New System.Drawing.Size(64, 16)
        Me.lblMainContactEmail.TabIndex = 78
        Me.lblMainContactEmail.Text = "Email"
        Me.lblMainContactEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdMainContactEmail
        '
        Me.cmdMainContactEmail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMainContactEmail.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMainContactEmail.Location = New System.Drawing.Point(24, 152)
        Me.cmdMainContactEmail.Name = "cmdMainContactEmail"
        Me.cmdMainContactEmail.Size = New System.Drawing.Size(56, 21)
        Me.cmdMainContactEmail.TabIndex = 18
        Me.cmdMainContactEmail.TabStop = False
        Me.cmdMainContactEmail.Text = "Email"
        Me.cmdMainContactEmail.Visible = False
        '
        'txtCompanyEntityTollFree
        '
        Me.txtCompanyEntityTollFree.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCompanyEntityTollFree.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCompanyEntityTollFree.BackColor = System.Drawing.Color.White
        Me.txtCompanyEntityTollFree.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompanyEntityTollFree.Location = New System.Drawing.Point(108, 68)
        Me.txtCompanyEntityTollFree.Name = "txtCompanyEntityTollFree"
        Me.txtCompanyEntityTollFree.Size = New System.Drawing.Size(168, 21)
        Me.txtCompanyEntityTollFree.TabIndex = 14
        Me.txtCompanyEntityTollFree.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblCompanyEntityTollFree
        '
        Me.lblCompanyEntityTollFree.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyEntityTollFree.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyEntityTollFree.ForeColor = System.Drawing.Color.Black
        Me.lblCompanyEntityTollFree.Location = New System.Drawing.Point(24, 72)
        Me.lblCompanyEntityTollFree.Name = "lblCompanyEntityTollFree"
        Me.lblCompanyEntityTollFree.Size = New System.Drawing.Size(76, 16)
        Me.lblCompanyEntityTollFree.TabIndex = 72
        Me.lblCompanyEntityTollFree.Text = "Toll Free #"
        Me.lblCompanyEntityTollFree.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCompanyEntityPhone
        '
        Me.txtCompanyEntityPhone.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCompanyEntityPhone.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCompanyEntityPhone.BackColor = System.Drawing.Color.White
        Me.txtCompanyEntityPhone.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompanyEntityPhone.Location = New System.Drawing.Point(108, 20)
        Me.txtCompanyEntityPhone.Name = "txtCompanyEntityPhone"
        Me.txtCompanyEntityPhone.Size = New System.Drawing.Size(168, 21)
        Me.txtCompanyEntityPhone.TabIndex = 12
        Me.txtCompanyEntityPhone.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(24, 48)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(76, 16)
        Me.SrLabel1.TabIndex = 70
        Me.SrLabel1.Text = "Fax"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SrLabel17
        '
        Me.SrLabel17.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel17.ForeColor = System.Drawing.Color.Black
        Me.SrLabel17.Location = New System.Drawing.Point(24, 24)
        Me.SrLabel17.Name = "SrLabel17"
        Me.SrLabel17.Size = New System.Drawing.Size(76, 16)
        Me.SrLabel17.TabIndex = 69
        Me.SrLabel17.Text = "Main Phone"
        Me.SrLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCompanyEntityFax
        '
        Me.txtCompanyEntityFax.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCompanyEntityFax.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCompanyEntityFax.BackColor = System.Drawing.Color.White
        Me.txtCompanyEntityFax.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompanyEntityFax.Location = New System.Drawing.Point(108, 44)
        Me.txtCompanyEntityFax.Name = "txtCompanyEntityFax"
        Me.txtCompanyEntityFax.Size = New System.Drawing.Size(168, 21)
        Me.txtCompanyEntityFax.TabIndex = 13
        Me.txtCompanyEntityFax.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'UiButton2
        '
        Me.UiButton2.BackColor = System.Drawing.Color.Transparent
        Me.UiButton2.Font = New System.Drawing.Font("Webdings", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.UiButton2.ForeColor = System.Drawing.Color.Black
        Me.UiButton2.Location = New System.Drawing.Point(68, 128)
        Me.UiButton2.Name = "UiButton2"
        Me.UiButton2.Size = New System.Drawing.Size(20, 21)
        Me.UiButton2.TabIndex = 0
        Me.UiButton2.TabStop = False
        Me.UiButton2.Text = "6"
        Me.UiButton2.TextHorizontalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        Me.UiButton2.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        '
        'SrButton1
        '
        Me.SrButton1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrButton1.ForeColor = System.Drawing.Color.SteelBlue
        Me.SrButton1.Location = New System.Drawing.Point(8, 152)
        Me.SrButton1.Name = "SrButton1"
        Me.SrButton1.Size = New System.Drawing.Size(87, 21)
        Me.SrButton1.TabIndex = 0
        Me.SrButton1.TabStop = False
        Me.SrButton1.Text = "Web "
        '
        'imgContactIconList
        '
        Me.imgContactIconList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgContactIconList.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgContactIconList.ImageStream = CType(resources.GetObject("imgContactIconList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgContactIconList.TransparentColor = System.Drawing.Color.Transparent
        '
        'ContactDataControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.BasePanel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ContactDataControl"
        Me.Size = New System.Drawing.Size(620, 808)
        Me.Controls.SetChildIndex(Me.BasePanel, 0)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameName.ResumeLayout(False)
        CType(Me.frameIndividualName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameIndividualName.ResumeLayout(False)
        CType(Me.frameCompanyEntityName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameCompanyEntityName.ResumeLayout(False)
        CType(Me.BasePanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BasePanel.ResumeLayout(False)
        Me.frameOther.ResumeLayout(False)
        Me.frameAddress.ResumeLayout(False)
        Me.frameIndividualPhone.ResumeLayout(False)
        Me.frameCompanyEntityPhone.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
