Partial Public Class frmAdmin
    Inherits SRCustomControls.SRForm

#Region " Windows Form Designer generated code "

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
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel10 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents pnlDatabase As SRCustomControls.SRPanel
    Friend WithEvents SrLabel15 As SRCustomControls.SRLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCompanyEmailSettings As SRCustomControls.SRButton
    Friend WithEvents lblCompanyEmailSettings As SRCustomControls.SRLabel
    Friend WithEvents srlabel16 As SRCustomControls.SRLabel
    Friend WithEvents cmdDatabaseConnection As SRCustomControls.SRButton
    Friend WithEvents pnlEmail As SRCustomControls.SRPanel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdActionPlans As SRCustomControls.SRButton
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlDealSettings As System.Windows.Forms.Panel
    Friend WithEvents cmdDealSettings As SRCustomControls.SRButton
    Friend WithEvents cmdCompanySettings As SRCustomControls.SRButton
    Friend WithEvents SrLabel18 As SRCustomControls.SRLabel
    Friend WithEvents cmdBrokDealApproval As SRCustomControls.SRButton
    Friend WithEvents SrLabel13 As SRCustomControls.SRLabel
    Friend WithEvents pnlDealApproval As System.Windows.Forms.Panel
    Friend WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel7 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents SrLabelTitle1 As SRCustomControls.SRLabelTitle
    Friend WithEvents SrLabel19 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel17 As SRCustomControls.SRLabel
    Friend WithEvents cmdRestoreDatabase As SRCustomControls.SRButton
    Friend WithEvents btnDeleteData As SRCustomControls.SRButton
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents btnDataTables As SRCustomControls.SRButton
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCustomFields As SRCustomControls.SRButton
    Friend WithEvents PictureBox21 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlCustom As System.Windows.Forms.Panel
    Friend WithEvents cmdExportData As SRCustomControls.SRButton
    Friend WithEvents lblExport As SRCustomControls.SRLabel
    Friend WithEvents cmdBidNotification As SRCustomControls.SRButton
    Friend WithEvents cmdBackupDatabase As SRCustomControls.SRButton
    Friend WithEvents pnlPropertySettings As System.Windows.Forms.Panel
    Friend WithEvents cmdChangePassword As SRCustomControls.SRButton
    Friend WithEvents PictureBox20 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdPrivacySettings As SRCustomControls.SRButton
    Friend WithEvents cmdImportData As SRCustomControls.SRButton
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdDocumentSettings As SRCustomControls.SRButton
    Friend WithEvents pnlSecuritySettings As System.Windows.Forms.Panel
    Friend WithEvents cmdTeamSettings As SRCustomControls.SRButton
    Friend WithEvents PictureBox16 As System.Windows.Forms.PictureBox
    Friend WithEvents picAutoStatus As System.Windows.Forms.PictureBox
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents PictureBox18 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdPropertySettings As SRCustomControls.SRButton
    Friend WithEvents pnlDocumentSettings As System.Windows.Forms.Panel
    Friend WithEvents PictureBox17 As System.Windows.Forms.PictureBox
    Friend WithEvents lblAutoStatus As SRCustomControls.SRLabel
    Friend WithEvents cmdAutoStatus As SRCustomControls.SRButton
    Friend WithEvents pnlWorkflow As SRCustomControls.SRPanel
    Friend WithEvents cmdCompanyLogos As SRCustomControls.SRButton
    Friend WithEvents cmdCompanyInfo As SRCustomControls.SRButton
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents SrLabel14 As SRCustomControls.SRLabel
    Friend WithEvents pnlCompany As SRCustomControls.SRPanel
    Friend WithEvents pnlMyAccount As SRCustomControls.SRPanel
    Friend WithEvents SrLabel12 As SRCustomControls.SRLabel
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents SrLabel11 As SRCustomControls.SRLabel
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents SrLabel9 As SRCustomControls.SRLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdmin))
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.SrLabelTitle1 = New SRCustomControls.SRLabelTitle
        Me.pnlDatabase = New SRCustomControls.SRPanel
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.cmdImportData = New SRCustomControls.SRButton
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.cmdDatabaseConnection = New SRCustomControls.SRButton
        Me.cmdRestoreDatabase = New SRCustomControls.SRButton
        Me.cmdBackupDatabase = New SRCustomControls.SRButton
        Me.btnDeleteData = New SRCustomControls.SRButton
        Me.pnlMyAccount = New SRCustomControls.SRPanel
        Me.cmdChangePassword = New SRCustomControls.SRButton
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.pnlCompany = New SRCustomControls.SRPanel
        Me.PictureBox19 = New System.Windows.Forms.PictureBox
        Me.cmdPrivacySettings = New SRCustomControls.SRButton
        Me.SrLabel18 = New SRCustomControls.SRLabel
        Me.PictureBox14 = New System.Windows.Forms.PictureBox
        Me.cmdCompanySettings = New SRCustomControls.SRButton
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.cmdCompanyLogos = New SRCustomControls.SRButton
        Me.cmdCompanyInfo = New SRCustomControls.SRButton
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.pnlWorkflow = New SRCustomControls.SRPanel
        Me.cmdAutoStatus = New SRCustomControls.SRButton
        Me.picAutoStatus = New System.Windows.Forms.PictureBox
        Me.lblAutoStatus = New SRCustomControls.SRLabel
        Me.pnlCustom = New System.Windows.Forms.Panel
        Me.PictureBox13 = New System.Windows.Forms.PictureBox
        Me.cmdActionPlans = New SRCustomControls.SRButton
        Me.SrLabel11 = New SRCustomControls.SRLabel
        Me.cmdCustomFields = New SRCustomControls.SRButton
        Me.SrLabel10 = New SRCustomControls.SRLabel
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.btnDataTables = New SRCustomControls.SRButton
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.pnlDealApproval = New System.Windows.Forms.Panel
        Me.cmdBrokDealApproval = New SRCustomControls.SRButton
        Me.PictureBox12 = New System.Windows.Forms.PictureBox
        Me.SrLabel12 = New SRCustomControls.SRLabel
        Me.pnlEmail = New SRCustomControls.SRPanel
        Me.cmdCompanyEmailSettings = New SRCustomControls.SRButton
        Me.PictureBox11 = New System.Windows.Forms.PictureBox
        Me.lblCompanyEmailSettings = New SRCustomControls.SRLabel
        Me.pnlDealSettings = New System.Windows.Forms.Panel
        Me.PictureBox20 = New System.Windows.Forms.PictureBox
        Me.cmdBidNotification = New SRCustomControls.SRButton
        Me.SrLabel19 = New SRCustomControls.SRLabel
        Me.PictureBox15 = New System.Windows.Forms.PictureBox
        Me.cmdDealSettings = New SRCustomControls.SRButton
        Me.SrLabel14 = New SRCustomControls.SRLabel
        Me.pnlPropertySettings = New System.Windows.Forms.Panel
        Me.PictureBox16 = New System.Windows.Forms.PictureBox
        Me.cmdPropertySettings = New SRCustomControls.SRButton
        Me.SrLabel15 = New SRCustomControls.SRLabel
        Me.pnlDocumentSettings = New System.Windows.Forms.Panel
        Me.PictureBox17 = New System.Windows.Forms.PictureBox
        Me.cmdDocumentSettings = New SRCustomControls.SRButton
        Me.srlabel16 = New SRCustomControls.SRLabel
        Me.pnlSecuritySettings = New System.Windows.Forms.Panel
        Me.PictureBox18 = New System.Windows.Forms.PictureBox
        Me.cmdTeamSettings = New SRCustomControls.SRButton
        Me.SrLabel17 = New SRCustomControls.SRLabel
        Me.lblExport = New SRCustomControls.SRLabel
        Me.cmdExportData = New SRCustomControls.SRButton
        Me.PictureBox21 = New System.Windows.Forms.PictureBox
        Me.pnlDatabase.SuspendLayout()
        Me.pnlMyAccount.SuspendLayout()
        Me.pnlCompany.SuspendLayout()
        Me.pnlWorkflow.SuspendLayout()
        Me.pnlCustom.SuspendLayout()
        Me.pnlDealApproval.SuspendLayout()
        Me.pnlEmail.SuspendLayout()
        Me.pnlDealSettings.SuspendLayout()
        Me.pnlPropertySettings.SuspendLayout()
        Me.pnlDocumentSettings.SuspendLayout()
        Me.pnlSecuritySettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(8, 32)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(144, 290)
        Me.ListBox1.TabIndex = 8
        '
        'SrLabelTitle1
        '
        Me.SrLabelTitle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabelTitle1.ForeColor = System.Drawing.Color.Black
        Me.SrLabelTitle1.Location = New System.Drawing.Point(8, 8)
        Me.SrLabelTitle1.Name = "SrLabelTitle1"
        Me.SrLabelTitle1.Size = New System.Drawing.Size(136, 16)
        Me.SrLabelTitle1.TabIndex = 9
        Me.SrLabelTitle1.Text = "Manage"
        Me.SrLabelTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDatabase
        '
        Me.pnlDatabase.BackColor = System.Drawing.Color.Transparent
        Me.pnlDatabase.Controls.Add(Me.lblExport)
        Me.pnlDatabase.Controls.Add(Me.cmdExportData)
        Me.pnlDatabase.Controls.Add(Me.PictureBox21)
        Me.pnlDatabase.Controls.Add(Me.SrLabel9)
        Me.pnlDatabase.Controls.Add(Me.cmdImportData)
        Me.pnlDatabase.Controls.Add(Me.PictureBox9)
        Me.pnlDatabase.Controls.Add(Me.PictureBox4)
        Me.pnlDatabase.Controls.Add(Me.PictureBox3)
        Me.pnlDatabase.Controls.Add(Me.PictureBox2)
        Me.pnlDatabase.Controls.Add(Me.PictureBox1)
        Me.pnlDatabase.Controls.Add(Me.SrLabel4)
        Me.pnlDatabase.Controls.Add(Me.SrLabel3)
        Me.pnlDatabase.Controls.Add(Me.SrLabel2)
        Me.pnlDatabase.Controls.Add(Me.SrLabel1)
        Me.pnlDatabase.Controls.Add(Me.cmdDatabaseConnection)
        Me.pnlDatabase.Controls.Add(Me.cmdRestoreDatabase)
        Me.pnlDatabase.Controls.Add(Me.cmdBackupDatabase)
        Me.pnlDatabase.Controls.Add(Me.btnDeleteData)
        Me.pnlDatabase.Location = New System.Drawing.Point(160, 8)
        Me.pnlDatabase.Name = "pnlDatabase"
        Me.pnlDatabase.Size = New System.Drawing.Size(336, 312)
        Me.pnlDatabase.TabIndex = 10
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(48, 215)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(280, 16)
        Me.SrLabel9.TabIndex = 20
        Me.SrLabel9.Text = "Import data from RealEstate.mdb  (old version)"
        '
        'cmdImportData
        '
        Me.cmdImportData.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdImportData.Location = New System.Drawing.Point(160, 231)
        Me.cmdImportData.Name = "cmdImportData"
        Me.cmdImportData.Size = New System.Drawing.Size(152, 24)
        Me.cmdImportData.TabIndex = 6
        Me.cmdImportData.Text = "Import Data"
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(16, 215)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox9.TabIndex = 18
        Me.PictureBox9.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(16, 162)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 14
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(16, 105)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 13
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(16, 56)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 12
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(48, 162)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(280, 16)
        Me.SrLabel4.TabIndex = 10
        Me.SrLabel4.Text = "Restore database with backup copy"
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(48, 113)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(280, 16)
        Me.SrLabel3.TabIndex = 9
        Me.SrLabel3.Text = "Create a backup copy of your database"
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(48, 64)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(280, 16)
        Me.SrLabel2.TabIndex = 8
        Me.SrLabel2.Text = "Remove ALL data from the database"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(48, 13)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(280, 16)
        Me.SrLabel1.TabIndex = 7
        Me.SrLabel1.Text = "Select the location and name of your database"
        '
        'cmdDatabaseConnection
        '
        Me.cmdDatabaseConnection.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDatabaseConnection.Location = New System.Drawing.Point(160, 31)
        Me.cmdDatabaseConnection.Name = "cmdDatabaseConnection"
        Me.cmdDatabaseConnection.Size = New System.Drawing.Size(152, 24)
        Me.cmdDatabaseConnection.TabIndex = 6
        Me.cmdDatabaseConnection.Text = "Database Properties"
        '
        'cmdRestoreDatabase
        '
        Me.cmdRestoreDatabase.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRestoreDatabase.Location = New System.Drawing.Point(160, 180)
        Me.cmdRestoreDatabase.Name = "cmdRestoreDatabase"
        Me.cmdRestoreDatabase.Size = New System.Drawing.Size(152, 24)
        Me.cmdRestoreDatabase.TabIndex = 5
        Me.cmdRestoreDatabase.Text = "Restore Database"
        '
        'cmdBackupDatabase
        '
        Me.cmdBackupDatabase.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBackupDatabase.Location = New System.Drawing.Point(160, 129)
        Me.cmdBackupDatabase.Name = "cmdBackupDatabase"
        Me.cmdBackupDatabase.Size = New System.Drawing.Size(152, 24)
        Me.cmdBackupDatabase.TabIndex = 4
        Me.cmdBackupDatabase.Text = "Backup Database"
        '
        'btnDeleteData
        '
        Me.btnDeleteData.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteData.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnDeleteData.Location = New System.Drawing.Point(160, 80)
        Me.btnDeleteData.Name = "btnDeleteData"
        Me.btnDeleteData.Size = New System.Drawing.Size(152, 24)
        Me.btnDeleteData.TabIndex = 2
        Me.btnDeleteData.Text = "Delete ALL Data"
        '
        'pnlMyAccount
        '
        Me.pnlMyAccount.BackColor = System.Drawing.Color.Transparent
        Me.pnlMyAccount.Controls.Add(Me.cmdChangePassword)
        Me.pnlMyAccount.Controls.Add(Me.PictureBox6)
        Me.pnlMyAccount.Controls.Add(Me.SrLabel6)
        Me.pnlMyAccount.Location = New System.Drawing.Point(160, 8)
        Me.pnlMyAccount.Name = "pnlMyAccount"
        Me.pnlMyAccount.Size = New System.Drawing.Size(336, 312)
        Me.pnlMyAccount.TabIndex = 12
        '
        'cmdChangePassword
        '
        Me.cmdChangePassword.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdChangePassword.Location = New System.Drawing.Point(160, 48)
        Me.cmdChangePassword.Name = "cmdChangePassword"
        Me.cmdChangePassword.Size = New System.Drawing.Size(152, 24)
        Me.cmdChangePassword.TabIndex = 16
        Me.cmdChangePassword.Text = "Change Password"
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(12, 24)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 15
        Me.PictureBox6.TabStop = False
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(44, 24)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(280, 16)
        Me.SrLabel6.TabIndex = 14
        Me.SrLabel6.Text = "Change my personal password"
        '
        'pnlCompany
        '
        Me.pnlCompany.BackColor = System.Drawing.Color.Transparent
        Me.pnlCompany.Controls.Add(Me.PictureBox19)
        Me.pnlCompany.Controls.Add(Me.cmdPrivacySettings)
        Me.pnlCompany.Controls.Add(Me.SrLabel18)
        Me.pnlCompany.Controls.Add(Me.PictureBox14)
        Me.pnlCompany.Controls.Add(Me.cmdCompanySettings)
        Me.pnlCompany.Controls.Add(Me.SrLabel13)
        Me.pnlCompany.Controls.Add(Me.cmdCompanyLogos)
        Me.pnlCompany.Controls.Add(Me.cmdCompanyInfo)
        Me.pnlCompany.Controls.Add(Me.PictureBox8)
        Me.pnlCompany.Controls.Add(Me.SrLabel8)
        Me.pnlCompany.Controls.Add(Me.PictureBox7)
        Me.pnlCompany.Controls.Add(Me.SrLabel7)
        Me.pnlCompany.Location = New System.Drawing.Point(160, 8)
        Me.pnlCompany.Name = "pnlCompany"
        Me.pnlCompany.Size = New System.Drawing.Size(336, 312)
        Me.pnlCompany.TabIndex = 13
        '
        'PictureBox19
        '
        Me.PictureBox19.Image = CType(resources.GetObject("PictureBox19.Image"), System.Drawing.Image)
        Me.PictureBox19.Location = New System.Drawing.Point(16, 208)
        Me.PictureBox19.Name = "PictureBox19"
        Me.PictureBox19.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox19.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox19.TabIndex = 32
        Me.PictureBox19.TabStop = False
        '
        'cmdPrivacySettings
        '
        Me.cmdPrivacySettings.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrivacySettings.Location = New System.Drawing.Point(152, 240)
        Me.cmdPrivacySettings.Name = "cmdPrivacySettings"
        Me.cmdPrivacySettings.Size = New System.Drawing.Size(152, 24)
        Me.cmdPrivacySettings.TabIndex = 31
        Me.cmdPrivacySettings.Text = "Privacy Settings"
        '
        'SrLabel18
        '
        Me.SrLabel18.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel18.ForeColor = System.Drawing.Color.Black
        Me.SrLabel18.Location = New System.Drawing.Point(40, 216)
        Me.SrLabel18.Name = "SrLabel18"
        Me.SrLabel18.Size = New System.Drawing.Size(280, 16)
        Me.SrLabel18.TabIndex = 30
        Me.SrLabel18.Text = "Set up Privacy Settings"
        '
        'PictureBox14
        '
        Me.PictureBox14.Image = CType(resources.GetObject("PictureBox14.Image"), System.Drawing.Image)
        Me.PictureBox14.Location = New System.Drawing.Point(12, 80)
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox14.TabIndex = 24
        Me.PictureBox14.TabStop = False
        '
        'cmdCompanySettings
        '
        Me.cmdCompanySettings.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCompanySettings.Location = New System.Drawing.Point(152, 112)
        Me.cmdCompanySettings.Name = "cmdCompanySettings"
        Me.cmdCompanySettings.Size = New System.Drawing.Size(152, 24)
        Me.cmdCompanySettings.TabIndex = 23
        Me.cmdCompanySettings.Text = "Company Settings"
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(44, 88)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(280, 16)
        Me.SrLabel13.TabIndex = 22
        Me.SrLabel13.Text = "Set up Company Settings"
        '
        'cmdCompanyLogos
        '
        Me.cmdCompanyLogos.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCompanyLogos.Location = New System.Drawing.Point(152, 176)
        Me.cmdCompanyLogos.Name = "cmdCompanyLogos"
        Me.cmdCompanyLogos.Size = New System.Drawing.Size(152, 24)
        Me.cmdCompanyLogos.TabIndex = 21
        Me.cmdCompanyLogos.Text = "Company Logos"
        '
        'cmdCompanyInfo
        '
        Me.cmdCompanyInfo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCompanyInfo.Location = New System.Drawing.Point(152, 48)
        Me.cmdCompanyInfo.Name = "cmdCompanyInfo"
        Me.cmdCompanyInfo.Size = New System.Drawing.Size(152, 24)
        Me.cmdCompanyInfo.TabIndex = 20
        Me.cmdCompanyInfo.Text = "Company Info"
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(16, 152)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox8.TabIndex = 19
        Me.PictureBox8.TabStop = False
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(40, 152)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(280, 16)
        Me.SrLabel8.TabIndex = 18
        Me.SrLabel8.Text = "Update Company Logos"
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(12, 20)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox7.TabIndex = 17
        Me.PictureBox7.TabStop = False
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(44, 24)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(280, 16)
        Me.SrLabel7.TabIndex = 16
        Me.SrLabel7.Text = "Update Company Information"
        '
        'pnlWorkflow
        '
        Me.pnlWorkflow.BackColor = System.Drawing.Color.Transparent
        Me.pnlWorkflow.Controls.Add(Me.cmdAutoStatus)
        Me.pnlWorkflow.Controls.Add(Me.picAutoStatus)
        Me.pnlWorkflow.Controls.Add(Me.lblAutoStatus)
        Me.pnlWorkflow.Location = New System.Drawing.Point(160, 8)
        Me.pnlWorkflow.Name = "pnlWorkflow"
        Me.pnlWorkflow.Size = New System.Drawing.Size(336, 312)
        Me.pnlWorkflow.TabIndex = 14
        '
        'cmdAutoStatus
        '
        Me.cmdAutoStatus.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAutoStatus.Location = New System.Drawing.Point(152, 56)
        Me.cmdAutoStatus.Name = "cmdAutoStatus"
        Me.cmdAutoStatus.Size = New System.Drawing.Size(152, 24)
        Me.cmdAutoStatus.TabIndex = 27
        Me.cmdAutoStatus.Text = "Auto Status"
        '
        'picAutoStatus
        '
        Me.picAutoStatus.Image = CType(resources.GetObject("picAutoStatus.Image"), System.Drawing.Image)
        Me.picAutoStatus.Location = New System.Drawing.Point(12, 16)
        Me.picAutoStatus.Name = "picAutoStatus"
        Me.picAutoStatus.Size = New System.Drawing.Size(24, 24)
        Me.picAutoStatus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAutoStatus.TabIndex = 25
        Me.picAutoStatus.TabStop = False
        '
        'lblAutoStatus
        '
        Me.lblAutoStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblAutoStatus.ForeColor = System.Drawing.Color.Black
        Me.lblAutoStatus.Location = New System.Drawing.Point(44, 24)
        Me.lblAutoStatus.Name = "lblAutoStatus"
        Me.lblAutoStatus.Size = New System.Drawing.Size(280, 16)
        Me.lblAutoStatus.TabIndex = 26
        Me.lblAutoStatus.Text = "Set up Automatic Status Changes"
        '
        'pnlCustom
        '
        Me.pnlCustom.Controls.Add(Me.PictureBox13)
        Me.pnlCustom.Controls.Add(Me.cmdActionPlans)
        Me.pnlCustom.Controls.Add(Me.SrLabel11)
        Me.pnlCustom.Controls.Add(Me.cmdCustomFields)
        Me.pnlCustom.Controls.Add(Me.SrLabel10)
        Me.pnlCustom.Controls.Add(Me.PictureBox10)
        Me.pnlCustom.Controls.Add(Me.btnDataTables)
        Me.pnlCustom.Controls.Add(Me.PictureBox5)
        Me.pnlCustom.Controls.Add(Me.SrLabel5)
        Me.pnlCustom.Location = New System.Drawing.Point(160, 8)
        Me.pnlCustom.Name = "pnlCustom"
        Me.pnlCustom.Size = New System.Drawing.Size(336, 312)
        Me.pnlCustom.TabIndex = 15
        '
        'PictureBox13
        '
        Me.PictureBox13.Image = CType(resources.GetObject("PictureBox13.Image"), System.Drawing.Image)
        Me.PictureBox13.Location = New System.Drawing.Point(11, 144)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox13.TabIndex = 19
        Me.PictureBox13.TabStop = False
        '
        'cmdActionPlans
        '
        Me.cmdActionPlans.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdActionPlans.Location = New System.Drawing.Point(160, 176)
        Me.cmdActionPlans.Name = "cmdActionPlans"
        Me.cmdActionPlans.Size = New System.Drawing.Size(152, 24)
        Me.cmdActionPlans.TabIndex = 18
        Me.cmdActionPlans.Text = "Action Plans"
        '
        'SrLabel11
        '
        Me.SrLabel11.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel11.ForeColor = System.Drawing.Color.Black
        Me.SrLabel11.Location = New System.Drawing.Point(42, 152)
        Me.SrLabel11.Name = "SrLabel11"
        Me.SrLabel11.Size = New System.Drawing.Size(280, 31)
        Me.SrLabel11.TabIndex = 17
        Me.SrLabel11.Text = "Enter Action Plan Templates and its items"
        '
        'cmdCustomFields
        '
        Me.cmdCustomFields.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCustomFields.Location = New System.Drawing.Point(160, 112)
        Me.cmdCustomFields.Name = "cmdCustomFields"
        Me.cmdCustomFields.Size = New System.Drawing.Size(152, 24)
        Me.cmdCustomFields.TabIndex = 15
        Me.cmdCustomFields.Text = "Custom Fields"
        '
        'SrLabel10
        '
        Me.SrLabel10.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel10.ForeColor = System.Drawing.Color.Black
        Me.SrLabel10.Location = New System.Drawing.Point(42, 81)
        Me.SrLabel10.Name = "SrLabel10"
        Me.SrLabel10.Size = New System.Drawing.Size(280, 31)
        Me.SrLabel10.TabIndex = 16
        Me.SrLabel10.Text = "Enter custom fields to show up in different areas in the program"
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(11, 73)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox10.TabIndex = 15
        Me.PictureBox10.TabStop = False
        '
        'btnDataTables
        '
        Me.btnDataTables.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnDataTables.Location = New System.Drawing.Point(160, 48)
        Me.btnDataTables.Name = "btnDataTables"
        Me.btnDataTables.Size = New System.Drawing.Size(152, 24)
        Me.btnDataTables.TabIndex = 14
        Me.btnDataTables.Text = "Customizable Lists"
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(12, 20)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 13
        Me.PictureBox5.TabStop = False
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(44, 24)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(280, 16)
        Me.SrLabel5.TabIndex = 12
        Me.SrLabel5.Text = "Enter data for customizable system lists"
        '
        'pnlDealApproval
        '
        Me.pnlDealApproval.Controls.Add(Me.cmdBrokDealApproval)
        Me.pnlDealApproval.Controls.Add(Me.PictureBox12)
        Me.pnlDealApproval.Controls.Add(Me.SrLabel12)
        Me.pnlDealApproval.Location = New System.Drawing.Point(160, 8)
        Me.pnlDealApproval.Name = "pnlDealApproval"
        Me.pnlDealApproval.Size = New System.Drawing.Size(336, 312)
        Me.pnlDealApproval.TabIndex = 16
        '
        'cmdBrokDealApproval
        '
        Me.cmdBrokDealApproval.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBrokDealApproval.Location = New System.Drawing.Point(192, 64)
        Me.cmdBrokDealApproval.Name = "cmdBrokDealApproval"
        Me.cmdBrokDealApproval.Size = New System.Drawing.Size(120, 24)
        Me.cmdBrokDealApproval.TabIndex = 14
        Me.cmdBrokDealApproval.Text = "Approval Settings"
        '
        'PictureBox12
        '
        Me.PictureBox12.Image = CType(resources.GetObject("PictureBox12.Image"), System.Drawing.Image)
        Me.PictureBox12.Location = New System.Drawing.Point(12, 20)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox12.TabIndex = 13
        Me.PictureBox12.TabStop = False
        '
        'SrLabel12
        '
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(44, 24)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.Size = New System.Drawing.Size(280, 32)
        Me.SrLabel12.TabIndex = 12
        Me.SrLabel12.Text = "Set custom settings for administrative approval of public brokerage transactions"
        '
        'pnlEmail
        '
        Me.pnlEmail.BackColor = System.Drawing.Color.Transparent
        Me.pnlEmail.Controls.Add(Me.cmdCompanyEmailSettings)
        Me.pnlEmail.Controls.Add(Me.PictureBox11)
        Me.pnlEmail.Controls.Add(Me.lblCompanyEmailSettings)
        Me.pnlEmail.Location = New System.Drawing.Point(160, 8)
        Me.pnlEmail.Name = "pnlEmail"
        Me.pnlEmail.Size = New System.Drawing.Size(336, 312)
        Me.pnlEmail.TabIndex = 17
        '
        'cmdCompanyEmailSettings
        '
        Me.cmdCompanyEmailSettings.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCompanyEmailSettings.Location = New System.Drawing.Point(160, 48)
        Me.cmdCompanyEmailSettings.Name = "cmdCompanyEmailSettings"
        Me.cmdCompanyEmailSettings.Size = New System.Drawing.Size(152, 24)
        Me.cmdCompanyEmailSettings.TabIndex = 16
        Me.cmdCompanyEmailSettings.Text = "Settings"
        '
        'PictureBox11
        '
        Me.PictureBox11.Image = CType(resources.GetObject("PictureBox11.Image"), System.Drawing.Image)
        Me.PictureBox11.Location = New System.Drawing.Point(12, 24)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox11.TabIndex = 15
        Me.PictureBox11.TabStop = False
        '
        'lblCompanyEmailSettings
        '
        Me.lblCompanyEmailSettings.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyEmailSettings.ForeColor = System.Drawing.Color.Black
        Me.lblCompanyEmailSettings.Location = New System.Drawing.Point(44, 24)
        Me.lblCompanyEmailSettings.Name = "lblCompanyEmailSettings"
        Me.lblCompanyEmailSettings.Size = New System.Drawing.Size(280, 16)
        Me.lblCompanyEmailSettings.TabIndex = 14
        Me.lblCompanyEmailSettings.Text = "Company Email Settings"
        '
        'pnlDealSettings
        '
        Me.pnlDealSettings.Controls.Add(Me.PictureBox20)
        Me.pnlDealSettings.Controls.Add(Me.cmdBidNotification)
        Me.pnlDealSettings.Controls.Add(Me.SrLabel19)
        Me.pnlDealSettings.Controls.Add(Me.PictureBox15)
        Me.pnlDealSettings.Controls.Add(Me.cmdDealSettings)
        Me.pnlDealSettings.Controls.Add(Me.SrLabel14)
        Me.pnlDealSettings.Location = New System.Drawing.Point(160, 8)
        Me.pnlDealSettings.Name = "pnlDealSettings"
        Me.pnlDealSettings.Size = New System.Drawing.Size(336, 312)
        Me.pnlDealSettings.TabIndex = 18
        '
        'PictureBox20
        '
        Me.PictureBox20.Image = CType(resources.GetObject("PictureBox20.Image"), System.Drawing.Image)
        Me.PictureBox20.Location = New System.Drawing.Point(14, 78)
        Me.PictureBox20.Name = "PictureBox20"
        Me.PictureBox20.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox20.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox20.TabIndex = 28
        Me.PictureBox20.TabStop = False
        '
        'cmdBidNotification
        '
        Me.cmdBidNotification.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBidNotification.Location = New System.Drawing.Point(142, 108)
        Me.cmdBidNotification.Name = "cmdBidNotification"
        Me.cmdBidNotification.Size = New System.Drawing.Size(158, 24)
        Me.cmdBidNotification.TabIndex = 27
        Me.cmdBidNotification.Text = "Bid Notification Settings"
        '
        'SrLabel19
        '
        Me.SrLabel19.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel19.ForeColor = System.Drawing.Color.Black
        Me.SrLabel19.Location = New System.Drawing.Point(42, 84)
        Me.SrLabel19.Name = "SrLabel19"
        Me.SrLabel19.Size = New System.Drawing.Size(280, 31)
        Me.SrLabel19.TabIndex = 26
        Me.SrLabel19.Text = "Set up Bid Notification Settings"
        '
        'PictureBox15
        '
        Me.PictureBox15.Image = CType(resources.GetObject("PictureBox15.Image"), System.Drawing.Image)
        Me.PictureBox15.Location = New System.Drawing.Point(16, 20)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox15.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox15.TabIndex = 25
        Me.PictureBox15.TabStop = False
        '
        'cmdDealSettings
        '
        Me.cmdDealSettings.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDealSettings.Location = New System.Drawing.Point(144, 48)
        Me.cmdDealSettings.Name = "cmdDealSettings"
        Me.cmdDealSettings.Size = New System.Drawing.Size(158, 24)
        Me.cmdDealSettings.TabIndex = 22
        Me.cmdDealSettings.Text = "Transaction Settings"
        '
        'SrLabel14
        '
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.Location = New System.Drawing.Point(44, 24)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(280, 31)
        Me.SrLabel14.TabIndex = 20
        Me.SrLabel14.Text = "Set up Transaction Settings"
        '
        'pnlPropertySettings
        '
        Me.pnlPropertySettings.Controls.Add(Me.PictureBox16)
        Me.pnlPropertySettings.Controls.Add(Me.cmdPropertySettings)
        Me.pnlPropertySettings.Controls.Add(Me.SrLabel15)
        Me.pnlPropertySettings.Location = New System.Drawing.Point(160, 8)
        Me.pnlPropertySettings.Name = "pnlPropertySettings"
        Me.pnlPropertySettings.Size = New System.Drawing.Size(336, 312)
        Me.pnlPropertySettings.TabIndex = 19
        '
        'PictureBox16
        '
        Me.PictureBox16.Image = CType(resources.GetObject("PictureBox16.Image"), System.Drawing.Image)
        Me.PictureBox16.Location = New System.Drawing.Point(16, 18)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox16.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox16.TabIndex = 25
        Me.PictureBox16.TabStop = False
        '
        'cmdPropertySettings
        '
        Me.cmdPropertySettings.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPropertySettings.Location = New System.Drawing.Point(144, 48)
        Me.cmdPropertySettings.Name = "cmdPropertySettings"
        Me.cmdPropertySettings.Size = New System.Drawing.Size(152, 24)
        Me.cmdPropertySettings.TabIndex = 22
        Me.cmdPropertySettings.Text = "Property Settings"
        '
        'SrLabel15
        '
        Me.SrLabel15.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel15.ForeColor = System.Drawing.Color.Black
        Me.SrLabel15.Location = New System.Drawing.Point(44, 24)
        Me.SrLabel15.Name = "SrLabel15"
        Me.SrLabel15.Size = New System.Drawing.Size(280, 31)
        Me.SrLabel15.TabIndex = 20
        Me.SrLabel15.Text = "Set up Property Settings"
        '
        'pnlDocumentSettings
        '
        Me.pnlDocumentSettings.Controls.Add(Me.PictureBox17)
        Me.pnlDocumentSettings.Controls.Add(Me.cmdDocumentSettings)
        Me.pnlDocumentSettings.Controls.Add(Me.srlabel16)
        Me.pnlDocumentSettings.Location = New System.Drawing.Point(160, 8)
        Me.pnlDocumentSettings.Name = "pnlDocumentSettings"
        Me.pnlDocumentSettings.Size = New System.Drawing.Size(336, 312)
        Me.pnlDocumentSettings.TabIndex = 20
        '
        'PictureBox17
        '
        Me.PictureBox17.Image = CType(resources.GetObject("PictureBox17.Image"), System.Drawing.Image)
        Me.PictureBox17.Location = New System.Drawing.Point(16, 18)
        Me.PictureBox17.Name = "PictureBox17"
        Me.PictureBox17.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox17.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox17.TabIndex = 25
        Me.PictureBox17.TabStop = False
        '
        'cmdDocumentSettings
        '
        Me.cmdDocumentSettings.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDocumentSettings.Location = New System.Drawing.Point(144, 48)
        Me.cmdDocumentSettings.Name = "cmdDocumentSettings"
        Me.cmdDocumentSettings.Size = New System.Drawing.Size(152, 24)
        Me.cmdDocumentSettings.TabIndex = 22
        Me.cmdDocumentSettings.Text = "Document Settings"
        '
        'srlabel16
        '
        Me.srlabel16.BackColor = System.Drawing.Color.Transparent
        Me.srlabel16.ForeColor = System.Drawing.Color.Black
        Me.srlabel16.Location = New System.Drawing.Point(44, 24)
        Me.srlabel16.Name = "srlabel16"
        Me.srlabel16.Size = New System.Drawing.Size(280, 24)
        Me.srlabel16.TabIndex = 20
        Me.srlabel16.Text = "Set up Document Settings"
        '
        'pnlSecuritySettings
        '
        Me.pnlSecuritySettings.Controls.Add(Me.PictureBox18)
        Me.pnlSecuritySettings.Controls.Add(Me.cmdTeamSettings)
        Me.pnlSecuritySettings.Controls.Add(Me.SrLabel17)
        Me.pnlSecuritySettings.Location = New System.Drawing.Point(160, 8)
        Me.pnlSecuritySettings.Name = "pnlSecuritySettings"
        Me.pnlSecuritySettings.Size = New System.Drawing.Size(336, 312)
        Me.pnlSecuritySettings.TabIndex = 21
        '
        'PictureBox18
        '
        Me.PictureBox18.Image = CType(resources.GetObject("PictureBox18.Image"), System.Drawing.Image)
        Me.PictureBox18.Location = New System.Drawing.Point(16, 20)
        Me.PictureBox18.Name = "PictureBox18"
        Me.PictureBox18.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox18.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox18.TabIndex = 26
        Me.PictureBox18.TabStop = False
        '
        'cmdTeamSettings
        '
        Me.cmdTeamSettings.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdTeamSettings.Location = New System.Drawing.Point(144, 48)
        Me.cmdTeamSettings.Name = "cmdTeamSettings"
        Me.cmdTeamSettings.Size = New System.Drawing.Size(152, 24)
        Me.cmdTeamSettings.TabIndex = 22
        Me.cmdTeamSettings.Text = "Team Settings"
        '
        'SrLabel17
        '
        Me.SrLabel17.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel17.ForeColor = System.Drawing.Color.Black
        Me.SrLabel17.Location = New System.Drawing.Point(44, 24)
        Me.SrLabel17.Name = "SrLabel17"
        Me.SrLabel17.Size = New System.Drawing.Size(280, 24)
        Me.SrLabel17.TabIndex = 20
        Me.SrLabel17.Text = "Set up Team Settings"
        '
        'lblExport
        '
        Me.lblExport.BackColor = System.Drawing.Color.Transparent
        Me.lblExport.ForeColor = System.Drawing.Color.Black
        Me.lblExport.Location = New System.Drawing.Point(48, 264)
        Me.lblExport.Name = "lblExport"
        Me.lblExport.Size = New System.Drawing.Size(280, 16)
        Me.lblExport.TabIndex = 26
        Me.lblExport.Text = "Export data to a Network version of Simple"
        '
        'cmdExportData
        '
        Me.cmdExportData.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportData.Location = New System.Drawing.Point(160, 280)
        Me.cmdExportData.Name = "cmdExportData"
        Me.cmdExportData.Size = New System.Drawing.Size(152, 24)
        Me.cmdExportData.TabIndex = 24
        Me.cmdExportData.Text = "Export Data"
        '
        'PictureBox21
        '
        Me.PictureBox21.Image = CType(resources.GetObject("PictureBox21.Image"), System.Drawing.Image)
        Me.PictureBox21.Location = New System.Drawing.Point(16, 264)
        Me.PictureBox21.Name = "PictureBox21"
        Me.PictureBox21.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox21.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox21.TabIndex = 25
        Me.PictureBox21.TabStop = False
        '
        'frmAdmin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(498, 328)
        Me.Controls.Add(Me.SrLabelTitle1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.pnlDatabase)
        Me.Controls.Add(Me.pnlEmail)
        Me.Controls.Add(Me.pnlMyAccount)
        Me.Controls.Add(Me.pnlDealApproval)
        Me.Controls.Add(Me.pnlSecuritySettings)
        Me.Controls.Add(Me.pnlDocumentSettings)
        Me.Controls.Add(Me.pnlPropertySettings)
        Me.Controls.Add(Me.pnlDealSettings)
        Me.Controls.Add(Me.pnlCustom)
        Me.Controls.Add(Me.pnlWorkflow)
        Me.Controls.Add(Me.pnlCompany)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdmin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Administrative Options"
        Me.pnlDatabase.ResumeLayout(False)
        Me.pnlMyAccount.ResumeLayout(False)
        Me.pnlCompany.ResumeLayout(False)
        Me.pnlWorkflow.ResumeLayout(False)
        Me.pnlCustom.ResumeLayout(False)
        Me.pnlDealApproval.ResumeLayout(False)
        Me.pnlEmail.ResumeLayout(False)
        Me.pnlDealSettings.ResumeLayout(False)
        Me.pnlPropertySettings.ResumeLayout(False)
        Me.pnlDocumentSettings.ResumeLayout(False)
        Me.pnlSecuritySettings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
