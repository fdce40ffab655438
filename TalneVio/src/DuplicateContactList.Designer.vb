<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DuplicateContactList
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFirstName As SRCustomControls.SRTextBox
    Friend WithEvents txtLastName As SRCustomControls.SRTextBox
    Friend WithEvents txtCompany As SRCustomControls.SRTextBox
    Friend WithEvents txtPhoneNumber As SRCustomControls.SRTextBox
    Friend WithEvents txtEmail As SRCustomControls.SRTextBox
    Friend WithEvents lblEmail As SRCustomControls.SRLabel
    Friend WithEvents lblPhoneNumber As SRCustomControls.SRLabel
    Friend WithEvents lblCompany As SRCustomControls.SRLabel
    Friend WithEvents lblLastName As SRCustomControls.SRLabel
    Friend WithEvents lblFirstName As SRCustomControls.SRLabel
    Friend WithEvents cmdSearch As SRCustomControls.SRButton
    Friend WithEvents cmdBasicList As SRCustomControls.SRButton
    Friend WithEvents gxDupContacts As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdDuplicateScan As SRCustomControls.SRButton
    Friend WithEvents cmdProcess As SRCustomControls.SRButton
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRecordCount As System.Windows.Forms.Label
    Friend WithEvents cmdExportToExcel As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DuplicateContactList))
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdExportToExcel = New SRCustomControls.SRButton
        Me.lblRecordCount = New System.Windows.Forms.Label
        Me.gxDupContacts = New Janus.Windows.GridEX.GridEX
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.cmdProcess = New SRCustomControls.SRButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdDuplicateScan = New SRCustomControls.SRButton
        Me.cmdSearch = New SRCustomControls.SRButton
        Me.cmdBasicList = New SRCustomControls.SRButton
        Me.txtFirstName = New SRCustomControls.SRTextBox
        Me.txtLastName = New SRCustomControls.SRTextBox
        Me.txtCompany = New SRCustomControls.SRTextBox
        Me.txtPhoneNumber = New SRCustomControls.SRTextBox
        Me.txtEmail = New SRCustomControls.SRTextBox
        Me.lblEmail = New SRCustomControls.SRLabel
        Me.lblPhoneNumber = New SRCustomControls.SRLabel
        Me.lblCompany = New SRCustomControls.SRLabel
        Me.lblLastName = New SRCustomControls.SRLabel
        Me.lblFirstName = New SRCustomControls.SRLabel
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gxDupContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.cmdExportToExcel)
        Me.gbBackground.Controls.Add(Me.lblRecordCount)
        Me.gbBackground.Controls.Add(Me.gxDupContacts)
        Me.gbBackground.Controls.Add(Me.Label2)
        Me.gbBackground.Controls.Add(Me.Label1)
        Me.gbBackground.Controls.Add(Me.SrLabel1)
        Me.gbBackground.Controls.Add(Me.cmdProcess)
        Me.gbBackground.Controls.Add(Me.GroupBox1)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(760, 446)
        Me.gbBackground.TabIndex = 261
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdExportToExcel
        '
        Me.cmdExportToExcel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExportToExcel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportToExcel.Location = New System.Drawing.Point(542, 354)
        Me.cmdExportToExcel.Name = "cmdExportToExcel"
        Me.cmdExportToExcel.Size = New System.Drawing.Size(122, 32)
        Me.cmdExportToExcel.TabIndex = 91
        Me.cmdExportToExcel.Text = "Export to Excel"
        '
        'lblRecordCount
        '
        Me.lblRecordCount.BackColor = System.Drawing.Color.Transparent
        Me.lblRecordCount.Location = New System.Drawing.Point(518, 420)
        Me.lblRecordCount.Name = "lblRecordCount"
        Me.lblRecordCount.Size = New System.Drawing.Size(228, 16)
        Me.lblRecordCount.TabIndex = 90
        Me.lblRecordCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gxDupContacts
        '
        Me.gxDupContacts.Location = New System.Drawing.Point(23, 23)
        Me.gxDupContacts.Name = "gxDupContacts"
        Me.gxDupContacts.Size = New System.Drawing.Size(721, 224)
        Me.gxDupContacts.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(26, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(720, 18)
        Me.Label2.TabIndex = 89
        Me.Label2.Text = "Please select the main record and the duplicates for processing. The next screen " & _
            "will allow you to select the information you want to retain."
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(102, 253)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(564, 16)
        Me.Label1.TabIndex = 88
        Me.Label1.Text = "Records in blue italic letters are system users and can only be selected as ""Main" & _
            """ for processing"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(36, 254)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(52, 14)
        Me.SrLabel1.TabIndex = 87
        Me.SrLabel1.Text = " NOTE:"
        '
        'cmdProcess
        '
        Me.cmdProcess.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProcess.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdProcess.Location = New System.Drawing.Point(542, 298)
        Me.cmdProcess.Name = "cmdProcess"
        Me.cmdProcess.Size = New System.Drawing.Size(122, 46)
        Me.cmdProcess.TabIndex = 86
        Me.cmdProcess.Text = "Process Duplicates"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.cmdDuplicateScan)
        Me.GroupBox1.Controls.Add(Me.cmdSearch)
        Me.GroupBox1.Controls.Add(Me.cmdBasicList)
        Me.GroupBox1.Controls.Add(Me.txtFirstName)
        Me.GroupBox1.Controls.Add(Me.txtLastName)
        Me.GroupBox1.Controls.Add(Me.txtCompany)
        Me.GroupBox1.Controls.Add(Me.txtPhoneNumber)
        Me.GroupBox1.Controls.Add(Me.txtEmail)
        Me.GroupBox1.Controls.Add(Me.lblEmail)
        Me.GroupBox1.Controls.Add(Me.lblPhoneNumber)
        Me.GroupBox1.Controls.Add(Me.lblCompany)
        Me.GroupBox1.Controls.Add(Me.lblLastName)
        Me.GroupBox1.Controls.Add(Me.lblFirstName)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(25, 278)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(447, 156)
        Me.GroupBox1.TabIndex = 71
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Search"
        '
        'cmdDuplicateScan
        '
        Me.cmdDuplicateScan.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDuplicateScan.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDuplicateScan.Location = New System.Drawing.Point(312, 122)
        Me.cmdDuplicateScan.Name = "cmdDuplicateScan"
        Me.cmdDuplicateScan.Size = New System.Drawing.Size(106, 25)
        Me.cmdDuplicateScan.TabIndex = 85
        Me.cmdDuplicateScan.Text = "Duplicate Scan"
        '
        'cmdSearch
        '
        Me.cmdSearch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearch.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSearch.Location = New System.Drawing.Point(312, 82)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(106, 25)
        Me.cmdSearch.TabIndex = 84
        Me.cmdSearch.Text = "Search"
        '
        'cmdBasicList
        '
        Me.cmdBasicList.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBasicList.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBasicList.Location = New System.Drawing.Point(312, 42)
        Me.cmdBasicList.Name = "cmdBasicList"
        Me.cmdBasicList.Size = New System.Drawing.Size(106, 25)
        Me.cmdBasicList.TabIndex = 82
        Me.cmdBasicList.Text = "All Contacts"
        '
        'txtFirstName
        '
        Me.txtFirstName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFirstName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFirstName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFirstName.Location = New System.Drawing.Point(122, 58)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(168, 21)
        Me.txtFirstName.TabIndex = 64
        Me.txtFirstName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtLastName
        '
        Me.txtLastName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLastName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLastName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLastName.Location = New System.Drawing.Point(122, 80)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(168, 21)
        Me.txtLastName.TabIndex = 63
        Me.txtLastName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtCompany
        '
        Me.txtCompany.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCompany.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCompany.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompany.Location = New System.Drawing.Point(122, 36)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(168, 21)
        Me.txtCompany.TabIndex = 62
        Me.txtCompany.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtPhoneNumber
        '
        Me.txtPhoneNumber.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPhoneNumber.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPhoneNumber.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhoneNumber.Location = New System.Drawing.Point(122, 104)
        Me.txtPhoneNumber.Name = "txtPhoneNumber"
        Me.txtPhoneNumber.Size = New System.Drawing.Size(168, 21)
        Me.txtPhoneNumber.TabIndex = 61
        Me.txtPhoneNumber.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtEmail
        '
        Me.txtEmail.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtEmail.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtEmail.BackColor = System.Drawing.Color.White
        Me.txtEmail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(122, 128)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(168, 21)
        Me.txtEmail.TabIndex = 60
        Me.txtEmail.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblEmail
        '
        Me.lblEmail.BackColor = System.Drawing.Color.Transparent
        Me.lblEmail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmail.ForeColor = System.Drawing.Color.Black
        Me.lblEmail.Location = New System.Drawing.Point(28, 130)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(86, 14)
        Me.lblEmail.TabIndex = 58
        Me.lblEmail.Text = "Email"
        '
        'lblPhoneNumber
        '
        Me.lblPhoneNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblPhoneNumber.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhoneNumber.ForeColor = System.Drawing.Color.Black
        Me.lblPhoneNumber.Location = New System.Drawing.Point(28, 106)
        Me.lblPhoneNumber.Name = "lblPhoneNumber"
        Me.lblPhoneNumber.Size = New System.Drawing.Size(88, 14)
        Me.lblPhoneNumber.TabIndex = 57
        Me.lblPhoneNumber.Text = "Phone Number"
        '
        'lblCompany
        '
        Me.lblCompany.BackColor = System.Drawing.Color.Transparent
        Me.lblCompany.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.ForeColor = System.Drawing.Color.Black
        Me.lblCompany.Location = New System.Drawing.Point(28, 36)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(88, 14)
        Me.lblCompany.TabIndex = 56
        Me.lblCompany.Text = "Company"
        '
        'lblLastName
        '
        Me.lblLastName.BackColor = System.Drawing.Color.Transparent
        Me.lblLastName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastName.ForeColor = System.Drawing.Color.Black
        Me.lblLastName.Location = New System.Drawing.Point(28, 82)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(88, 14)
        Me.lblLastName.TabIndex = 55
        Me.lblLastName.Text = "Last Name"
        '
        'lblFirstName
        '
        Me.lblFirstName.BackColor = System.Drawing.Color.Transparent
        Me.lblFirstName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFirstName.ForeColor = System.Drawing.Color.Black
        Me.lblFirstName.Location = New System.Drawing.Point(28, 58)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.Size = New System.Drawing.Size(88, 14)
        Me.lblFirstName.TabIndex = 54
        Me.lblFirstName.Text = "First Name"
        '
        'DuplicateContactList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(760, 446)
        Me.Controls.Add(Me.gbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "DuplicateContactList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Duplicate Contact Resolution"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gxDupContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
