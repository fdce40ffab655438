Partial Public Class frmSetupDataLocation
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
    Friend WithEvents txtPassword As SRCustomControls.SRTextBox
    Friend WithEvents Label6 As SRCustomControls.SRLabel
    Friend WithEvents txtLogin As SRCustomControls.SRTextBox
    Friend WithEvents Label5 As SRCustomControls.SRLabel
    Friend WithEvents txtDBName As SRCustomControls.SRTextBox
    Friend WithEvents Label4 As SRCustomControls.SRLabel
    Friend WithEvents txtDBServer As SRCustomControls.SRTextBox
    Friend WithEvents Label3 As SRCustomControls.SRLabel
    Friend WithEvents txtApplication As SRCustomControls.SRTextBox
    Friend WithEvents Label2 As SRCustomControls.SRLabel
    Friend WithEvents txtCompany As SRCustomControls.SRTextBox
    Friend WithEvents Label1 As SRCustomControls.SRLabel
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents cmdCancel As SRCustomControls.SRButton


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdOK = New SRCustomControls.SRButton
        Me.txtPassword = New SRCustomControls.SRTextBox
        Me.Label6 = New SRCustomControls.SRLabel
        Me.txtLogin = New SRCustomControls.SRTextBox
        Me.Label5 = New SRCustomControls.SRLabel
        Me.txtDBName = New SRCustomControls.SRTextBox
        Me.Label4 = New SRCustomControls.SRLabel
        Me.txtDBServer = New SRCustomControls.SRTextBox
        Me.Label3 = New SRCustomControls.SRLabel
        Me.txtApplication = New SRCustomControls.SRTextBox
        Me.Label2 = New SRCustomControls.SRLabel
        Me.txtCompany = New SRCustomControls.SRTextBox
        Me.Label1 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdOK.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOK.Location = New System.Drawing.Point(96, 192)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(64, 25)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(117, 160)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(104, 20)
        Me.txtPassword.TabIndex = 5
        Me.txtPassword.Text = ""
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label6.Location = New System.Drawing.Point(29, 160)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "PASSWORD"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLogin
        '
        Me.txtLogin.Location = New System.Drawing.Point(117, 136)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(104, 20)
        Me.txtLogin.TabIndex = 4
        Me.txtLogin.Text = ""
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label5.Location = New System.Drawing.Point(29, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "LOGIN"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDBName
        '
        Me.txtDBName.Enabled = False
        Me.txtDBName.Location = New System.Drawing.Point(117, 112)
        Me.txtDBName.Name = "txtDBName"
        Me.txtDBName.Size = New System.Drawing.Size(104, 20)
        Me.txtDBName.TabIndex = 3
        Me.txtDBName.Text = "RealEstate2002"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label4.Location = New System.Drawing.Point(29, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "DB NAME"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDBServer
        '
        Me.txtDBServer.Location = New System.Drawing.Point(117, 88)
        Me.txtDBServer.Name = "txtDBServer"
        Me.txtDBServer.Size = New System.Drawing.Size(104, 20)
        Me.txtDBServer.TabIndex = 2
        Me.txtDBServer.Text = ""
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label3.Location = New System.Drawing.Point(29, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 16)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "DB SERVER"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtApplication
        '
        Me.txtApplication.Enabled = False
        Me.txtApplication.Location = New System.Drawing.Point(117, 64)
        Me.txtApplication.Name = "txtApplication"
        Me.txtApplication.Size = New System.Drawing.Size(184, 20)
        Me.txtApplication.TabIndex = 1
        Me.txtApplication.Text = "TalneVio"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label2.Location = New System.Drawing.Point(29, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "APPLICATION"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCompany
        '
        Me.txtCompany.Enabled = False
        Me.txtCompany.Location = New System.Drawing.Point(117, 40)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(184, 20)
        Me.txtCompany.TabIndex = 0
        Me.txtCompany.Text = "TalneVio LLC"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label1.Location = New System.Drawing.Point(29, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "COMPANY"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel1
        '
        Me.SrLabel1.ForeColor = System.Drawing.Color.DarkOrchid
        Me.SrLabel1.Location = New System.Drawing.Point(37, 8)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(256, 16)
        Me.SrLabel1.TabIndex = 26
        Me.SrLabel1.Text = "PLEASE SETUP DATABASE LOCATION NOW:"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(168, 192)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(64, 25)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        '
        'frmSetupDataLocation
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(330, 224)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtLogin)
        Me.Controls.Add(Me.txtDBName)
        Me.Controls.Add(Me.txtDBServer)
        Me.Controls.Add(Me.txtApplication)
        Me.Controls.Add(Me.txtCompany)
        Me.Controls.Add(Me.SrLabel1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetupDataLocation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Setup Data Location"
        Me.ResumeLayout(False)

    End Sub

End Class
