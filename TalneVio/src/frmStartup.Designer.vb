Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports System.ServiceProcess
Imports SRCustomControls
Imports ZallaLix
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports SRLicensing
Imports SRBusinessLogic
Imports VB6DataImport
Imports Janus.Windows.UI
Imports SROptions
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports RalneTo

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmStartup))
        Me.pnCompanyInfo = New System.Windows.Forms.Panel
        Me.cmdCoInfoSave = New SRCustomControls.SRButton
        Me.cmdCoInfoCancel = New SRCustomControls.SRButton
        Me.lblCoInfoTitle2 = New SRCustomControls.SRLabelNote
        Me.SrLabelNote6 = New SRCustomControls.SRLabelNote
        Me.SrLabelNote5 = New SRCustomControls.SRLabelNote
        Me.SrLabelNote4 = New SRCustomControls.SRLabelNote
        Me.lblLNStar = New SRCustomControls.SRLabelNote
        Me.SrLabelNote2 = New SRCustomControls.SRLabelNote
        Me.lblFNStar = New SRCustomControls.SRLabelNote
        Me.SrLabel14 = New SRCustomControls.SRLabelNote
        Me.txtLastName1 = New SRCustomControls.SRTextBox
        Me.txtFirstName1 = New SRCustomControls.SRTextBox
        Me.LabelLN = New SRCustomControls.SRLabel
        Me.labelFN = New SRCustomControls.SRLabel
        Me.SrTitleLabel6 = New SRCustomControls.SRLabelTitle
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.txtZip = New SRCustomControls.SRTextBox
        Me.txtState = New SRCustomControls.SRTextBox
        Me.cmdCompanyNext = New SRCustomControls.SRButton
        Me.lblCoInfoTitle1 = New SRCustomControls.SRLabelTitle
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.txtCity = New SRCustomControls.SRTextBox
        Me.txtAddress = New SRCustomControls.SRTextBox
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.txtCompany = New SRCustomControls.SRTextBox
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.txtEmail = New SRCustomControls.SRTextBox
        Me.txtFax = New SRCustomControls.SRTextBox
        Me.txtPhone = New SRCustomControls.SRTextBox
        Me.txtCoInitials = New SRCustomControls.SRTextBox
        Me.Label4 = New SRCustomControls.SRLabel
        Me.Label3 = New SRCustomControls.SRLabel
        Me.Label2 = New SRCustomControls.SRLabel
        Me.Label1 = New SRCustomControls.SRLabel
        Me.pnUserInfo = New System.Windows.Forms.Panel
        Me.cmdUserInfoBack = New SRCustomControls.SRButton
        Me.cmdDone = New SRCustomControls.SRButton
        Me.SrNoteLabel1 = New SRCustomControls.SRLabelNote
        Me.txtConfirmPassword = New SRCustomControls.SRTextBox
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.SrTitleLabel3 = New SRCustomControls.SRLabelTitle
        Me.txtPassword = New SRCustomControls.SRTextBox
        Me.txtLogin = New SRCustomControls.SRTextBox
        Me.Label6 = New SRCustomControls.SRLabel
        Me.Label5 = New SRCustomControls.SRLabel
        Me.pnWelcome = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.cmdWelcomeNext = New SRCustomControls.SRButton
        Me.SrTitleLabel2 = New SRCustomControls.SRLabelTitle
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.SrTitleLabel1 = New SRCustomControls.SRLabelTitle
        Me.pnRegistration = New System.Windows.Forms.Panel
        Me.lblBottomLine = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblMiddlePart = New SRCustomControls.SRLabelTitle
        Me.cmdManualActivationFromRegistration = New SRCustomControls.SRButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmdActivateLater = New SRCustomControls.SRButton
        Me.txtLicenseKey3 = New SRCustomControls.SRTextBox
        Me.txtLicenseKey2 = New SRCustomControls.SRTextBox
        Me.cmdBuyNow = New SRCustomControls.SRButton
        Me.lblRegisterInfo = New SRCustomControls.SRLabelTitle
        Me.cmdRegister = New SRCustomControls.SRButton
        Me.SrTitleLabel5 = New SRCustomControls.SRLabelTitle
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtLastName = New SRCustomControls.SRTextBox
        Me.SrLabel10 = New SRCustomControls.SRLabel
        Me.SrLabel11 = New SRCustomControls.SRLabel
        Me.SrLabel12 = New SRCustomControls.SRLabel
        Me.txtLicenseKey1 = New SRCustomControls.SRTextBox
        Me.txtCompanyName = New SRCustomControls.SRTextBox
        Me.txtFirstName = New SRCustomControls.SRTextBox
        Me.cmdReactivate = New SRCustomControls.SRButton
        Me.pnManualActivation = New System.Windows.Forms.Panel
        Me.cmdCancelManualActivation = New SRCustomControls.SRButton
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.SrLabel18 = New SRCustomControls.SRLabel
        Me.SrLabel17 = New SRCustomControls.SRLabel
        Me.SrLabel16 = New SRCustomControls.SRLabel
        Me.SrLabel15 = New SRCustomControls.SRLabel
        Me.txtActivateEncryptedKey = New System.Windows.Forms.TextBox
        Me.cmdActivateProgramManual = New SRCustomControls.SRButton
        Me.cmdCreateManualKey = New SRCustomControls.SRButton
        Me.txtActivationKey = New SRCustomControls.SRTextBox
        Me.pnCompanyInfo.SuspendLayout()
        Me.pnUserInfo.SuspendLayout()
        Me.pnWelcome.SuspendLayout()
        Me.pnRegistration.SuspendLayout()
        Me.pnManualActivation.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnCompanyInfo
        '
        Me.pnCompanyInfo.Controls.Add(Me.cmdCoInfoSave)
        Me.pnCompanyInfo.Controls.Add(Me.cmdCoInfoCancel)
        Me.pnCompanyInfo.Controls.Add(Me.lblCoInfoTitle2)
        Me.pnCompanyInfo.Controls.Add(Me.SrLabelNote6)
        Me.pnCompanyInfo.Controls.Add(Me.SrLabelNote5)
        Me.pnCompanyInfo.Controls.Add(Me.SrLabelNote4)
        Me.pnCompanyInfo.Controls.Add(Me.lblLNStar)
        Me.pnCompanyInfo.Controls.Add(Me.SrLabelNote2)
        Me.pnCompanyInfo.Controls.Add(Me.lblFNStar)
        Me.pnCompanyInfo.Controls.Add(Me.SrLabel14)
        Me.pnCompanyInfo.Controls.Add(Me.txtLastName1)
        Me.pnCompanyInfo.Controls.Add(Me.txtFirstName1)
        Me.pnCompanyInfo.Controls.Add(Me.LabelLN)
        Me.pnCompanyInfo.Controls.Add(Me.labelFN)
        Me.pnCompanyInfo.Controls.Add(Me.SrTitleLabel6)
        Me.pnCompanyInfo.Controls.Add(Me.CheckBox1)
        Me.pnCompanyInfo.Controls.Add(Me.txtZip)
        Me.pnCompanyInfo.Controls.Add(Me.txtState)
        Me.pnCompanyInfo.Controls.Add(Me.cmdCompanyNext)
        Me.pnCompanyInfo.Controls.Add(Me.lblCoInfoTitle1)
        Me.pnCompanyInfo.Controls.Add(Me.SrLabel4)
        Me.pnCompanyInfo.Controls.Add(Me.txtCity)
        Me.pnCompanyInfo.Controls.Add(Me.txtAddress)
        Me.pnCompanyInfo.Controls.Add(Me.SrLabel3)
        Me.pnCompanyInfo.Controls.Add(Me.txtCompany)
        Me.pnCompanyInfo.Controls.Add(Me.SrLabel2)
        Me.pnCompanyInfo.Controls.Add(Me.txtEmail)
        Me.pnCompanyInfo.Controls.Add(Me.txtFax)
        Me.pnCompanyInfo.Controls.Add(Me.txtPhone)
        Me.pnCompanyInfo.Controls.Add(Me.txtCoInitials)
        Me.pnCompanyInfo.Controls.Add(Me.Label4)
        Me.pnCompanyInfo.Controls.Add(Me.Label3)
        Me.pnCompanyInfo.Controls.Add(Me.Label2)
        Me.pnCompanyInfo.Controls.Add(Me.Label1)
        Me.pnCompanyInfo.Location = New System.Drawing.Point(0, 0)
        Me.pnCompanyInfo.Name = "pnCompanyInfo"
        Me.pnCompanyInfo.Size = New System.Drawing.Size(456, 296)
        Me.pnCompanyInfo.TabIndex = 49
        '
        'cmdCoInfoSave
        '
        Me.cmdCoInfoSave.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdCoInfoSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCoInfoSave.Location = New System.Drawing.Point(176, 264)
        Me.cmdCoInfoSave.Name = "cmdCoInfoSave"
        Me.cmdCoInfoSave.Size = New System.Drawing.Size(80, 25)
        Me.cmdCoInfoSave.TabIndex = 110
        Me.cmdCoInfoSave.Text = "Save"
        Me.cmdCoInfoSave.Visible = False
        '
        'cmdCoInfoCancel
        '
        Me.cmdCoInfoCancel.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdCoInfoCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCoInfoCancel.Location = New System.Drawing.Point(264, 264)
        Me.cmdCoInfoCancel.Name = "cmdCoInfoCancel"
        Me.cmdCoInfoCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCoInfoCancel.TabIndex = 109
        Me.cmdCoInfoCancel.Text = "Cancel"
        Me.cmdCoInfoCancel.Visible = False
        '
        'lblCoInfoTitle2
        '
        Me.lblCoInfoTitle2.ForeColor = System.Drawing.Color.Red
        Me.lblCoInfoTitle2.Location = New System.Drawing.Point(128, 32)
        Me.lblCoInfoTitle2.Name = "lblCoInfoTitle2"
        Me.lblCoInfoTitle2.Size = New System.Drawing.Size(168, 16)
        Me.lblCoInfoTitle2.TabIndex = 108
        Me.lblCoInfoTitle2.Text = "* indicates a required field."
        '
        'SrLabelNote6
        '
        Me.SrLabelNote6.ForeColor = System.Drawing.Color.Red
        Me.SrLabelNote6.Location = New System.Drawing.Point(64, 168)
        Me.SrLabelNote6.Name = "SrLabelNote6"
        Me.SrLabelNote6.Size = New System.Drawing.Size(8, 8)
        Me.SrLabelNote6.TabIndex = 107
        Me.SrLabelNote6.Text = "*"
        '
        'SrLabelNote5
        '
        Me.SrLabelNote5.ForeColor = System.Drawing.Color.Red
        Me.SrLabelNote5.Location = New System.Drawing.Point(96, 96)
        Me.SrLabelNote5.Name = "SrLabelNote5"
        Me.SrLabelNote5.Size = New System.Drawing.Size(8, 8)
        Me.SrLabelNote5.TabIndex = 106
        Me.SrLabelNote5.Text = "*"
        '
        'SrLabelNote4
        '
        Me.SrLabelNote4.ForeColor = System.Drawing.Color.Red
        Me.SrLabelNote4.Location = New System.Drawing.Point(104, 144)
        Me.SrLabelNote4.Name = "SrLabelNote4"
        Me.SrLabelNote4.Size = New System.Drawing.Size(8, 8)
        Me.SrLabelNote4.TabIndex = 105
        Me.SrLabelNote4.Text = "*"
        '
        'lblLNStar
        '
        Me.lblLNStar.ForeColor = System.Drawing.Color.Red
        Me.lblLNStar.Location = New System.Drawing.Point(88, 72)
        Me.lblLNStar.Name = "lblLNStar"
        Me.lblLNStar.Size = New System.Drawing.Size(8, 8)
        Me.lblLNStar.TabIndex = 104
        Me.lblLNStar.Text = "*"
        '
        'SrLabelNote2
        '
        Me.SrLabelNote2.ForeColor = System.Drawing.Color.Red
        Me.SrLabelNote2.Location = New System.Drawing.Point(56, 120)
        Me.SrLabelNote2.Name = "SrLabelNote2"
        Me.SrLabelNote2.Size = New System.Drawing.Size(8, 8)
        Me.SrLabelNote2.TabIndex = 103
        Me.SrLabelNote2.Text = "*"
        '
        'lblFNStar
        '
        Me.lblFNStar.ForeColor = System.Drawing.Color.Red
        Me.lblFNStar.Location = New System.Drawing.Point(88, 48)
        Me.lblFNStar.Name = "lblFNStar"
        Me.lblFNStar.Size = New System.Drawing.Size(8, 8)
        Me.lblFNStar.TabIndex = 102
        Me.lblFNStar.Text = "*"
        '
        'SrLabel14
        '
        Me.SrLabel14.ForeColor = System.Drawing.Color.Red
        Me.SrLabel14.Location = New System.Drawing.Point(120, 240)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(8, 8)
        Me.SrLabel14.TabIndex = 101
        Me.SrLabel14.Text = "*"
        '
        'txtLastName1
        '
        Me.txtLastName1.AutoScroll = False
        Me.txtLastName1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLastName1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLastName1.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLastName1.Location = New System.Drawing.Point(176, 72)
        Me.txtLastName1.Name = "txtLastName1"
        Me.txtLastName1.Size = New System.Drawing.Size(124, 21)
        Me.txtLastName1.TabIndex = 6
        Me.txtLastName1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtFirstName1
        '
        Me.txtFirstName1.AutoScroll = False
        Me.txtFirstName1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFirstName1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFirstName1.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtFirstName1.Location = New System.Drawing.Point(176, 48)
        Me.txtFirstName1.Name = "txtFirstName1"
        Me.txtFirstName1.Size = New System.Drawing.Size(124, 21)
        Me.txtFirstName1.TabIndex = 5
        Me.txtFirstName1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'LabelLN
        '
        Me.LabelLN.BackColor = System.Drawing.Color.Transparent
        Me.LabelLN.ForeColor = System.Drawing.Color.Black
        Me.LabelLN.Location = New System.Drawing.Point(64, 70)
        Me.LabelLN.Name = "LabelLN"
        Me.LabelLN.Size = New System.Drawing.Size(104, 24)
        Me.LabelLN.TabIndex = 100
        Me.LabelLN.Text = "Last Name:"
        Me.LabelLN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelFN
        '
        Me.labelFN.BackColor = System.Drawing.Color.Transparent
        Me.labelFN.ForeColor = System.Drawing.Color.Black
        Me.labelFN.Location = New System.Drawing.Point(68, 47)
        Me.labelFN.Name = "labelFN"
        Me.labelFN.TabIndex = 99
        Me.labelFN.Text = "First Name:"
        Me.labelFN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrTitleLabel6
        '
        Me.SrTitleLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrTitleLabel6.Location = New System.Drawing.Point(160, 264)
        Me.SrTitleLabel6.Name = "SrTitleLabel6"
        Me.SrTitleLabel6.Size = New System.Drawing.Size(200, 23)
        Me.SrTitleLabel6.TabIndex = 16
        Me.SrTitleLabel6.Text = "Receive TalneVio Updates and Newsletters?"
        Me.SrTitleLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SrTitleLabel6.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(144, 264)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(24, 16)
        Me.CheckBox1.TabIndex = 97
        Me.CheckBox1.Text = "CheckBox1"
        Me.CheckBox1.Visible = False
        '
        'txtZip
        '
        Me.txtZip.AutoScroll = False
        Me.txtZip.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtZip.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtZip.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtZip.Location = New System.Drawing.Point(312, 168)
        Me.txtZip.MaxLength = 50
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(56, 21)
        Me.txtZip.TabIndex = 10
        Me.txtZip.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtState
        '
        Me.txtState.AutoScroll = False
        Me.txtState.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtState.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtState.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtState.Location = New System.Drawing.Point(272, 168)
        Me.txtState.MaxLength = 50
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(32, 21)
        Me.txtState.TabIndex = 12
        Me.txtState.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdCompanyNext
        '
        Me.cmdCompanyNext.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdCompanyNext.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCompanyNext.Location = New System.Drawing.Point(368, 264)
        Me.cmdCompanyNext.Name = "cmdCompanyNext"
        Me.cmdCompanyNext.Size = New System.Drawing.Size(80, 25)
        Me.cmdCompanyNext.TabIndex = 17
        Me.cmdCompanyNext.Text = "Next --->"
        '
        'lblCoInfoTitle1
        '
        Me.lblCoInfoTitle1.ForeColor = System.Drawing.Color.Black
        Me.lblCoInfoTitle1.Location = New System.Drawing.Point(40, 8)
        Me.lblCoInfoTitle1.Name = "lblCoInfoTitle1"
        Me.lblCoInfoTitle1.Size = New System.Drawing.Size(344, 24)
        Me.lblCoInfoTitle1.TabIndex = 93
        Me.lblCoInfoTitle1.Text = "Please complete the following information:"
        Me.lblCoInfoTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(136, 218)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(32, 16)
        Me.SrLabel4.TabIndex = 92
        Me.SrLabel4.Text = "Fax:"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCity
        '
        Me.txtCity.AutoScroll = False
        Me.txtCity.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCity.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCity.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCity.Location = New System.Drawing.Point(176, 168)
        Me.txtCity.MaxLength = 50
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(88, 21)
        Me.txtCity.TabIndex = 11
        Me.txtCity.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtAddress
        '
        Me.txtAddress.AutoScroll = False
        Me.txtAddress.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAddress.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAddress.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtAddress.Location = New System.Drawing.Point(176, 144)
        Me.txtAddress.MaxLength = 100
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(192, 21)
        Me.txtAddress.TabIndex = 9
        Me.txtAddress.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(40, 119)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(128, 23)
        Me.SrLabel3.TabIndex = 89
        Me.SrLabel3.Text = "Company Initials:"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCompany
        '
        Me.txtCompany.AutoScroll = False
        Me.txtCompany.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCompany.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCompany.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCompany.Location = New System.Drawing.Point(176, 96)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(184, 21)
        Me.txtCompany.TabIndex = 7
        Me.txtCompany.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(88, 98)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel2.TabIndex = 88
        Me.SrLabel2.Text = "Company:"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmail
        '
        Me.txtEmail.AutoScroll = False
        Me.txtEmail.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtEmail.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtEmail.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtEmail.Location = New System.Drawing.Point(176, 240)
        Me.txtEmail.MaxLength = 50
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(192, 21)
        Me.txtEmail.TabIndex = 15
        Me.txtEmail.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtFax
        '
        Me.txtFax.AutoScroll = False
        Me.txtFax.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFax.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFax.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtFax.Location = New System.Drawing.Point(176, 216)
        Me.txtFax.MaxLength = 20
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(192, 21)
        Me.txtFax.TabIndex = 14
        Me.txtFax.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtPhone
        '
        Me.txtPhone.AutoScroll = False
        Me.txtPhone.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPhone.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPhone.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPhone.Location = New System.Drawing.Point(176, 192)
        Me.txtPhone.MaxLength = 20
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(192, 21)
        Me.txtPhone.TabIndex = 13
        Me.txtPhone.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtCoInitials
        '
        Me.txtCoInitials.AutoScroll = False
        Me.txtCoInitials.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCoInitials.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCoInitials.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCoInitials.Location = New System.Drawing.Point(176, 120)
        Me.txtCoInitials.MaxLength = 4
        Me.txtCoInitials.Name = "txtCoInitials"
        Me.txtCoInitials.Size = New System.Drawing.Size(48, 21)
        Me.txtCoInitials.TabIndex = 8
        Me.txtCoInitials.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(88, 242)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Email:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(88, 194)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 16)
        Me.Label3.TabIndex = 85
        Me.Label3.Text = "Phone:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(64, 170)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 16)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "City/State/Zip:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(88, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "Address:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnUserInfo
        '
        Me.pnUserInfo.Controls.Add(Me.cmdUserInfoBack)
        Me.pnUserInfo.Controls.Add(Me.cmdDone)
        Me.pnUserInfo.Controls.Add(Me.SrNoteLabel1)
        Me.pnUserInfo.Controls.Add(Me.txtConfirmPassword)
        Me.pnUserInfo.Controls.Add(Me.SrLabel5)
        Me.pnUserInfo.Controls.Add(Me.SrTitleLabel3)
        Me.pnUserInfo.Controls.Add(Me.txtPassword)
        Me.pnUserInfo.Controls.Add(Me.txtLogin)
        Me.pnUserInfo.Controls.Add(Me.Label6)
        Me.pnUserInfo.Controls.Add(Me.Label5)
        Me.pnUserInfo.Location = New System.Drawing.Point(0, 0)
        Me.pnUserInfo.Name = "pnUserInfo"
        Me.pnUserInfo.Size = New System.Drawing.Size(456, 296)
        Me.pnUserInfo.TabIndex = 50
        '
        'cmdUserInfoBack
        '
        Me.cmdUserInfoBack.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdUserInfoBack.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUserInfoBack.Location = New System.Drawing.Point(144, 224)
        Me.cmdUserInfoBack.Name = "cmdUserInfoBack"
        Me.cmdUserInfoBack.Size = New System.Drawing.Size(85, 25)
        Me.cmdUserInfoBack.TabIndex = 89
        Me.cmdUserInfoBack.Text = "<--- Back"
        '
        'cmdDone
        '
        Me.cmdDone.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDone.Location = New System.Drawing.Point(240, 224)
        Me.cmdDone.Name = "cmdDone"
        Me.cmdDone.Size = New System.Drawing.Size(85, 25)
        Me.cmdDone.TabIndex = 21
        Me.cmdDone.Text = "Done"
        '
        'SrNoteLabel1
        '
        Me.SrNoteLabel1.ForeColor = System.Drawing.Color.Red
        Me.SrNoteLabel1.Location = New System.Drawing.Point(88, 184)
        Me.SrNoteLabel1.Name = "SrNoteLabel1"
        Me.SrNoteLabel1.Size = New System.Drawing.Size(280, 23)
        Me.SrNoteLabel1.TabIndex = 88
        Me.SrNoteLabel1.Text = "Important Note: Passwords are case-sensitive!"
        Me.SrNoteLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtConfirmPassword
        '
        Me.txtConfirmPassword.AutoScroll = False
        Me.txtConfirmPassword.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConfirmPassword.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConfirmPassword.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtConfirmPassword.Location = New System.Drawing.Point(224, 144)
        Me.txtConfirmPassword.MaxLength = 20
        Me.txtConfirmPassword.Name = "txtConfirmPassword"
        Me.txtConfirmPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConfirmPassword.Size = New System.Drawing.Size(104, 21)
        Me.txtConfirmPassword.TabIndex = 20
        Me.txtConfirmPassword.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(80, 144)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(136, 16)
        Me.SrLabel5.TabIndex = 87
        Me.SrLabel5.Text = "Confirm Password:"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrTitleLabel3
        '
        Me.SrTitleLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrTitleLabel3.Location = New System.Drawing.Point(48, 32)
        Me.SrTitleLabel3.Name = "SrTitleLabel3"
        Me.SrTitleLabel3.Size = New System.Drawing.Size(360, 48)
        Me.SrTitleLabel3.TabIndex = 85
        Me.SrTitleLabel3.Text = "Please create a username and password for login.  After completing this wizard, y" & _
            "ou'll need this information to login to TalneVio:"
        Me.SrTitleLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPassword
        '
        Me.txtPassword.AutoScroll = False
        Me.txtPassword.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPassword.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPassword.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPassword.Location = New System.Drawing.Point(224, 120)
        Me.txtPassword.MaxLength = 20
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(104, 21)
        Me.txtPassword.TabIndex = 19
        Me.txtPassword.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtLogin
        '
        Me.txtLogin.AutoScroll = False
        Me.txtLogin.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLogin.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLogin.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLogin.Location = New System.Drawing.Point(224, 96)
        Me.txtLogin.MaxLength = 20
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(104, 21)
        Me.txtLogin.TabIndex = 18
        Me.txtLogin.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(136, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 84
        Me.Label6.Text = "Password:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(136, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 83
        Me.Label5.Text = "Username:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnWelcome
        '
        Me.pnWelcome.Controls.Add(Me.PictureBox1)
        Me.pnWelcome.Controls.Add(Me.cmdWelcomeNext)
        Me.pnWelcome.Controls.Add(Me.SrTitleLabel2)
        Me.pnWelcome.Controls.Add(Me.SrLabel8)
        Me.pnWelcome.Controls.Add(Me.SrLabel9)
        Me.pnWelcome.Controls.Add(Me.SrTitleLabel1)
        Me.pnWelcome.Location = New System.Drawing.Point(0, 0)
        Me.pnWelcome.Name = "pnWelcome"
        Me.pnWelcome.Size = New System.Drawing.Size(456, 296)
        Me.pnWelcome.TabIndex = 51
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 232)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 50)
        Me.PictureBox1.TabIndex = 46
        Me.PictureBox1.TabStop = False
        '
        'cmdWelcomeNext
        '
        Me.cmdWelcomeNext.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdWelcomeNext.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdWelcomeNext.Location = New System.Drawing.Point(192, 224)
        Me.cmdWelcomeNext.Name = "cmdWelcomeNext"
        Me.cmdWelcomeNext.Size = New System.Drawing.Size(72, 25)
        Me.cmdWelcomeNext.TabIndex = 45
        Me.cmdWelcomeNext.Text = "Next --->"
        '
        'SrTitleLabel2
        '
        Me.SrTitleLabel2.BackColor = System.Drawing.SystemColors.Control
        Me.SrTitleLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrTitleLabel2.Location = New System.Drawing.Point(48, 84)
        Me.SrTitleLabel2.Name = "SrTitleLabel2"
        Me.SrTitleLabel2.Size = New System.Drawing.Size(360, 64)
        Me.SrTitleLabel2.TabIndex = 44
        Me.SrTitleLabel2.Text = "Please take a few moments to complete the following wizard so that TalneVio " & _
            "will start up just as you want!  Click on the Next button to begin."
        Me.SrTitleLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(160, 156)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(136, 16)
        Me.SrLabel8.TabIndex = 41
        Me.SrLabel8.Text = "WITH BEST WISHES,"
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(160, 180)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(136, 24)
        Me.SrLabel9.TabIndex = 42
        Me.SrLabel9.Text = "TALNEVIO TEAM"
        Me.SrLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrTitleLabel1
        '
        Me.SrTitleLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.SrTitleLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrTitleLabel1.Location = New System.Drawing.Point(48, 20)
        Me.SrTitleLabel1.Name = "SrTitleLabel1"
        Me.SrTitleLabel1.Size = New System.Drawing.Size(360, 56)
        Me.SrTitleLabel1.TabIndex = 43
        Me.SrTitleLabel1.Text = "WELCOME!  Thank you for your interest in TalneVio Real Estate Software.  We " & _
            "wish you much success in using this phenomenal product to make many rewarding de" & _
            "als!"
        Me.SrTitleLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnRegistration
        '
        Me.pnRegistration.Controls.Add(Me.lblBottomLine)
        Me.pnRegistration.Controls.Add(Me.Label9)
        Me.pnRegistration.Controls.Add(Me.lblMiddlePart)
        Me.pnRegistration.Controls.Add(Me.cmdManualActivationFromRegistration)
        Me.pnRegistration.Controls.Add(Me.Label8)
        Me.pnRegistration.Controls.Add(Me.Label7)
        Me.pnRegistration.Controls.Add(Me.cmdActivateLater)
        Me.pnRegistration.Controls.Add(Me.txtLicenseKey3)
        Me.pnRegistration.Controls.Add(Me.txtLicenseKey2)
        Me.pnRegistration.Controls.Add(Me.cmdBuyNow)
        Me.pnRegistration.Controls.Add(Me.lblRegisterInfo)
        Me.pnRegistration.Controls.Add(Me.cmdRegister)
        Me.pnRegistration.Controls.Add(Me.SrTitleLabel5)
        Me.pnRegistration.Controls.Add(Me.SrLabel1)
        Me.pnRegistration.Controls.Add(Me.txtLastName)
        Me.pnRegistration.Controls.Add(Me.SrLabel10)
        Me.pnRegistration.Controls.Add(Me.SrLabel11)
        Me.pnRegistration.Controls.Add(Me.SrLabel12)
        Me.pnRegistration.Controls.Add(Me.txtLicenseKey1)
        Me.pnRegistration.Controls.Add(Me.txtCompanyName)
        Me.pnRegistration.Controls.Add(Me.txtFirstName)
        Me.pnRegistration.Controls.Add(Me.cmdReactivate)
        Me.pnRegistration.Location = New System.Drawing.Point(0, 0)
        Me.pnRegistration.Name = "pnRegistration"
        Me.pnRegistration.Size = New System.Drawing.Size(456, 304)
        Me.pnRegistration.TabIndex = 52
        '
        'lblBottomLine
        '
        Me.lblBottomLine.BackColor = System.Drawing.Color.Black
        Me.lblBottomLine.Location = New System.Drawing.Point(16, 240)
        Me.lblBottomLine.Name = "lblBottomLine"
        Me.lblBottomLine.Size = New System.Drawing.Size(424, 1)
        Me.lblBottomLine.TabIndex = 105
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(16, 176)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(424, 1)
        Me.Label9.TabIndex = 104
        '
        'lblMiddlePart
        '
        Me.lblMiddlePart.ForeColor = System.Drawing.Color.Black
        Me.lblMiddlePart.Location = New System.Drawing.Point(8, 184)
        Me.lblMiddlePart.Name = "lblMiddlePart"
        Me.lblMiddlePart.Size = New System.Drawing.Size(440, 24)
        Me.lblMiddlePart.TabIndex = 103
        Me.lblMiddlePart.Text = "If you are unable to connect to the internet, please click Manual Activation or A" & _
            "ctivate Later."
        Me.lblMiddlePart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdManualActivationFromRegistration
        '
        Me.cmdManualActivationFromRegistration.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdManualActivationFromRegistration.Location = New System.Drawing.Point(96, 208)
        Me.cmdManualActivationFromRegistration.Name = "cmdManualActivationFromRegistration"
        Me.cmdManualActivationFromRegistration.Size = New System.Drawing.Size(120, 24)
        Me.cmdManualActivationFromRegistration.TabIndex = 102
        Me.cmdManualActivationFromRegistration.Text = "Manual Activation"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(224, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(8, 16)
        Me.Label8.TabIndex = 101
        Me.Label8.Text = "-"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(280, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(8, 16)
        Me.Label7.TabIndex = 100
        Me.Label7.Text = "-"
        '
        'cmdActivateLater
        '
        Me.cmdActivateLater.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdActivateLater.Location = New System.Drawing.Point(248, 208)
        Me.cmdActivateLater.Name = "cmdActivateLater"
        Me.cmdActivateLater.Size = New System.Drawing.Size(120, 24)
        Me.cmdActivateLater.TabIndex = 30
        Me.cmdActivateLater.Text = "Activate Later"
        '
        'txtLicenseKey3
        '
        Me.txtLicenseKey3.AutoScroll = False
        Me.txtLicenseKey3.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLicenseKey3.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLicenseKey3.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLicenseKey3.Location = New System.Drawing.Point(288, 112)
        Me.txtLicenseKey3.MaxLength = 4
        Me.txtLicenseKey3.Name = "txtLicenseKey3"
        Me.txtLicenseKey3.Size = New System.Drawing.Size(48, 21)
        Me.txtLicenseKey3.TabIndex = 27
        Me.txtLicenseKey3.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtLicenseKey2
        '
        Me.txtLicenseKey2.AutoScroll = False
        Me.txtLicenseKey2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLicenseKey2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLicenseKey2.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLicenseKey2.Location = New System.Drawing.Point(232, 112)
        Me.txtLicenseKey2.MaxLength = 4
        Me.txtLicenseKey2.Name = "txtLicenseKey2"
        Me.txtLicenseKey2.Size = New System.Drawing.Size(48, 21)
        Me.txtLicenseKey2.TabIndex = 26
        Me.txtLicenseKey2.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdBuyNow
        '
        Me.cmdBuyNow.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBuyNow.Location = New System.Drawing.Point(168, 272)
        Me.cmdBuyNow.Name = "cmdBuyNow"
        Me.cmdBuyNow.Size = New System.Drawing.Size(120, 24)
        Me.cmdBuyNow.TabIndex = 29
        Me.cmdBuyNow.Text = "Buy Now!"
        '
        'lblRegisterInfo
        '
        Me.lblRegisterInfo.ForeColor = System.Drawing.Color.Black
        Me.lblRegisterInfo.Location = New System.Drawing.Point(8, 248)
        Me.lblRegisterInfo.Name = "lblRegisterInfo"
        Me.lblRegisterInfo.Size = New System.Drawing.Size(440, 24)
        Me.lblRegisterInfo.TabIndex = 95
        Me.lblRegisterInfo.Text = "If you haven't purchased TalneVio and do not have a License Key, click Buy N" & _
            "ow to purchase the software online."
        Me.lblRegisterInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdRegister
        '
        Me.cmdRegister.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRegister.Location = New System.Drawing.Point(168, 144)
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.Size = New System.Drawing.Size(120, 24)
        Me.cmdRegister.TabIndex = 28
        Me.cmdRegister.Text = "Activate Software"
        '
        'SrTitleLabel5
        '
        Me.SrTitleLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrTitleLabel5.Location = New System.Drawing.Point(8, 8)
        Me.SrTitleLabel5.Name = "SrTitleLabel5"
        Me.SrTitleLabel5.Size = New System.Drawing.Size(440, 24)
        Me.SrTitleLabel5.TabIndex = 30
        Me.SrTitleLabel5.Text = "Enter the following info to activate your purchased copy of TalneVio:"
        Me.SrTitleLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(72, 64)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(104, 24)
        Me.SrLabel1.TabIndex = 29
        Me.SrLabel1.Text = "Last Name:"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLastName
        '
        Me.txtLastName.AutoScroll = False
        Me.txtLastName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLastName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLastName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLastName.Location = New System.Drawing.Point(176, 64)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(160, 21)
        Me.txtLastName.TabIndex = 23
        Me.txtLastName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel10
        '
        Me.SrLabel10.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel10.ForeColor = System.Drawing.Color.Black
        Me.SrLabel10.Location = New System.Drawing.Point(72, 112)
        Me.SrLabel10.Name = "SrLabel10"
        Me.SrLabel10.TabIndex = 27
        Me.SrLabel10.Text = "License Key:"
        Me.SrLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel11
        '
        Me.SrLabel11.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel11.ForeColor = System.Drawing.Color.Black
        Me.SrLabel11.Location = New System.Drawing.Point(72, 88)
        Me.SrLabel11.Name = "SrLabel11"
        Me.SrLabel11.TabIndex = 26
        Me.SrLabel11.Text = "Company Name:"
        Me.SrLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel12
        '
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(72, 40)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.TabIndex = 25
        Me.SrLabel12.Text = "First Name:"
        Me.SrLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLicenseKey1
        '
        Me.txtLicenseKey1.AutoScroll = False
        Me.txtLicenseKey1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLicenseKey1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLicenseKey1.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLicenseKey1.Location = New System.Drawing.Point(176, 112)
        Me.txtLicenseKey1.MaxLength = 4
        Me.txtLicenseKey1.Name = "txtLicenseKey1"
        Me.txtLicenseKey1.Size = New System.Drawing.Size(48, 21)
        Me.txtLicenseKey1.TabIndex = 25
        Me.txtLicenseKey1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtCompanyName
        '
        Me.txtCompanyName.AutoScroll = False
        Me.txtCompanyName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCompanyName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCompanyName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtCompanyName.Location = New System.Drawing.Point(176, 88)
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(160, 21)
        Me.txtCompanyName.TabIndex = 24
        Me.txtCompanyName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtFirstName
        '
        Me.txtFirstName.AutoScroll = False
        Me.txtFirstName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFirstName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFirstName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtFirstName.Location = New System.Drawing.Point(176, 40)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(160, 21)
        Me.txtFirstName.TabIndex = 22
        Me.txtFirstName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdReactivate
        '
        Me.cmdReactivate.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdReactivate.Location = New System.Drawing.Point(152, 144)
        Me.cmdReactivate.Name = "cmdReactivate"
        Me.cmdReactivate.Size = New System.Drawing.Size(136, 24)
        Me.cmdReactivate.TabIndex = 106
        Me.cmdReactivate.Text = "ReActivate Software"
        Me.cmdReactivate.Visible = False
        '
        'pnManualActivation
        '
        Me.pnManualActivation.Controls.Add(Me.cmdCancelManualActivation)
        Me.pnManualActivation.Controls.Add(Me.SrLabel13)
        Me.pnManualActivation.Controls.Add(Me.SrLabel18)
        Me.pnManualActivation.Controls.Add(Me.SrLabel17)
        Me.pnManualActivation.Controls.Add(Me.SrLabel16)
        Me.pnManualActivation.Controls.Add(Me.SrLabel15)
        Me.pnManualActivation.Controls.Add(Me.txtActivateEncryptedKey)
        Me.pnManualActivation.Controls.Add(Me.cmdActivateProgramManual)
        Me.pnManualActivation.Controls.Add(Me.cmdCreateManualKey)
        Me.pnManualActivation.Controls.Add(Me.txtActivationKey)
        Me.pnManualActivation.Location = New System.Drawing.Point(0, 0)
        Me.pnManualActivation.Name = "pnManualActivation"
        Me.pnManualActivation.Size = New System.Drawing.Size(456, 297)
        Me.pnManualActivation.TabIndex = 102
        '
        'cmdCancelManualActivation
        '
        Me.cmdCancelManualActivation.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancelManualActivation.Location = New System.Drawing.Point(344, 256)
        Me.cmdCancelManualActivation.Name = "cmdCancelManualActivation"
        Me.cmdCancelManualActivation.TabIndex = 11
        Me.cmdCancelManualActivation.Text = "Cancel"
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(24, 128)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(400, 16)
        Me.SrLabel13.TabIndex = 10
        Me.SrLabel13.Text = "The representative will then provide you with a valid activation key"
        '
        'SrLabel18
        '
        Me.SrLabel18.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel18.ForeColor = System.Drawing.Color.Black
        Me.SrLabel18.Location = New System.Drawing.Point(8, 224)
        Me.SrLabel18.Name = "SrLabel18"
        Me.SrLabel18.Size = New System.Drawing.Size(368, 16)
        Me.SrLabel18.TabIndex = 9
        Me.SrLabel18.Text = "Step 4: Click Activate Program Manually"
        '
        'SrLabel17
        '
        Me.SrLabel17.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel17.ForeColor = System.Drawing.Color.Black
        Me.SrLabel17.Location = New System.Drawing.Point(8, 152)
        Me.SrLabel17.Name = "SrLabel17"
        Me.SrLabel17.Size = New System.Drawing.Size(432, 32)
        Me.SrLabel17.TabIndex = 8
        Me.SrLabel17.Text = "Step 3: Enter the Activation Key received from the TalneVio Representative"
        '
        'SrLabel16
        '
        Me.SrLabel16.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel16.ForeColor = System.Drawing.Color.Black
        Me.SrLabel16.Location = New System.Drawing.Point(8, 88)
        Me.SrLabel16.Name = "SrLabel16"
        Me.SrLabel16.Size = New System.Drawing.Size(448, 32)
        Me.SrLabel16.TabIndex = 7
        Me.SrLabel16.Text = "Step 2:  Submit the Code to a TalneVio Representative, via email at sales@ve" & _
            "ndor.example or via phone at 1-800-555-0100"
        '
        'SrLabel15
        '
        Me.SrLabel15.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel15.ForeColor = System.Drawing.Color.Black
        Me.SrLabel15.Location = New System.Drawing.Point(8, 8)
        Me.SrLabel15.Name = "SrLabel15"
        Me.SrLabel15.Size = New System.Drawing.Size(368, 16)
        Me.SrLabel15.TabIndex = 6
        Me.SrLabel15.Text = "Step 1: Click 'Generate Code'"
        '
        'txtActivateEncryptedKey
        '
        Me.txtActivateEncryptedKey.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtActivateEncryptedKey.Location = New System.Drawing.Point(48, 56)
        Me.txtActivateEncryptedKey.Multiline = True
        Me.txtActivateEncryptedKey.Name = "txtActivateEncryptedKey"
        Me.txtActivateEncryptedKey.ReadOnly = True
        Me.txtActivateEncryptedKey.Size = New System.Drawing.Size(360, 24)
        Me.txtActivateEncryptedKey.TabIndex = 5
        Me.txtActivateEncryptedKey.Text = ""
        '
        'cmdActivateProgramManual
        '
        Me.cmdActivateProgramManual.Enabled = False
        Me.cmdActivateProgramManual.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdActivateProgramManual.Location = New System.Drawing.Point(120, 256)
        Me.cmdActivateProgramManual.Name = "cmdActivateProgramManual"
        Me.cmdActivateProgramManual.Size = New System.Drawing.Size(216, 25)
        Me.cmdActivateProgramManual.TabIndex = 4
        Me.cmdActivateProgramManual.Text = "Activate Program Manually"
        '
        'cmdCreateManualKey
        '
        Me.cmdCreateManualKey.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCreateManualKey.Location = New System.Drawing.Point(164, 24)
        Me.cmdCreateManualKey.Name = "cmdCreateManualKey"
        Me.cmdCreateManualKey.Size = New System.Drawing.Size(128, 24)
        Me.cmdCreateManualKey.TabIndex = 1
        Me.cmdCreateManualKey.Text = "Generate Code"
        '
        'txtActivationKey
        '
        Me.txtActivationKey.AutoScroll = False
        Me.txtActivationKey.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtActivationKey.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtActivationKey.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtActivationKey.Location = New System.Drawing.Point(88, 192)
        Me.txtActivationKey.Name = "txtActivationKey"
        Me.txtActivationKey.Size = New System.Drawing.Size(280, 21)
        Me.txtActivationKey.TabIndex = 0
        Me.txtActivationKey.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'frmStartup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(456, 302)
        Me.Controls.Add(Me.pnUserInfo)
        Me.Controls.Add(Me.pnRegistration)
        Me.Controls.Add(Me.pnWelcome)
        Me.Controls.Add(Me.pnManualActivation)
        Me.Controls.Add(Me.pnCompanyInfo)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStartup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Setup User Info"
        Me.pnCompanyInfo.ResumeLayout(False)
        Me.pnUserInfo.ResumeLayout(False)
        Me.pnWelcome.ResumeLayout(False)
        Me.pnRegistration.ResumeLayout(False)
        Me.pnManualActivation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
