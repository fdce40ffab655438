<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeDBProperties
    Inherits SRCustomControls.SRForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnDatabaseConnectionInfo As System.Windows.Forms.Panel
    Friend WithEvents txtPassword As SRCustomControls.SRTextBox
    Friend WithEvents llLogin As System.Windows.Forms.LinkLabel
    Friend WithEvents llPassword As System.Windows.Forms.LinkLabel
    Friend WithEvents SrTitleLabel5 As SRCustomControls.SRLabelTitle
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Public WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents txtLogin As SRCustomControls.SRTextBox
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents txtServerName As SRCustomControls.SRTextBox
    Public WithEvents SrLabel44 As SRCustomControls.SRLabel
    Friend WithEvents txtDatabaseName As SRCustomControls.SRTextBox
    Friend WithEvents SrLabelTitle1 As SRCustomControls.SRLabelTitle
    Public WithEvents SrLabel7 As SRCustomControls.SRLabel
    Friend WithEvents cmdCancelServer As SRCustomControls.SRButton
    Friend WithEvents cmdSaveServer As SRCustomControls.SRButton
    Friend WithEvents pnServer As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents llCancelLogin As System.Windows.Forms.LinkLabel
    Friend WithEvents llCancelPwd As System.Windows.Forms.LinkLabel
    Friend WithEvents btnBrowse As SRCustomControls.SRButton
    Friend WithEvents txtNetworkLocation As SRCustomControls.SRTextBox
    Friend WithEvents lblTitle As SRCustomControls.SRLabelTitle
    Public WithEvents lblMessageSentIn As SRCustomControls.SRLabel
    Friend WithEvents pnTechnicalSupport As System.Windows.Forms.Panel
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents cmdTestForConfigAgain As SRCustomControls.SRButton
    Public WithEvents SrLabel5 As SRCustomControls.SRLabel
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents cmdMovedApp As SRCustomControls.SRButton
    Public WithEvents SrLabel8 As SRCustomControls.SRLabel
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Private fbd As System.Windows.Forms.FolderBrowserDialog

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmChangeDBProperties))
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog
        Me.pnDatabaseConnectionInfo = New System.Windows.Forms.Panel
        Me.llCancelPwd = New System.Windows.Forms.LinkLabel
        Me.llCancelLogin = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.llLogin = New System.Windows.Forms.LinkLabel
        Me.llPassword = New System.Windows.Forms.LinkLabel
        Me.SrTitleLabel5 = New SRCustomControls.SRLabelTitle
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.txtPassword = New SRCustomControls.SRTextBox
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.txtLogin = New SRCustomControls.SRTextBox
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtServerName = New SRCustomControls.SRTextBox
        Me.SrLabel44 = New SRCustomControls.SRLabel
        Me.txtDatabaseName = New SRCustomControls.SRTextBox
        Me.pnServer = New System.Windows.Forms.Panel
        Me.btnBrowse = New SRCustomControls.SRButton
        Me.SrLabelTitle1 = New SRCustomControls.SRLabelTitle
        Me.cmdCancelServer = New SRCustomControls.SRButton
        Me.cmdSaveServer = New SRCustomControls.SRButton
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.txtNetworkLocation = New SRCustomControls.SRTextBox
        Me.pnTechnicalSupport = New System.Windows.Forms.Panel
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.cmdTestForConfigAgain = New SRCustomControls.SRButton
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.lblMessageSentIn = New SRCustomControls.SRLabel
        Me.lblTitle = New SRCustomControls.SRLabelTitle
        Me.cmdMovedApp = New SRCustomControls.SRButton
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.pnDatabaseConnectionInfo.SuspendLayout()
        Me.pnServer.SuspendLayout()
        Me.pnTechnicalSupport.SuspendLayout()
        Me.SuspendLayout()
        '
        'fbd
        '
        Me.fbd.Description = "Please select the network location for TalneVio"
        '
        'pnDatabaseConnectionInfo
        '
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.llCancelPwd)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.llCancelLogin)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.Label1)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.llLogin)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.llPassword)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.SrTitleLabel5)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.cmdCancel)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.cmdSave)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.SrLabel3)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.txtPassword)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.SrLabel2)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.txtLogin)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.SrLabel1)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.txtServerName)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.SrLabel44)
        Me.pnDatabaseConnectionInfo.Controls.Add(Me.txtDatabaseName)
        Me.pnDatabaseConnectionInfo.Location = New System.Drawing.Point(0, 0)
        Me.pnDatabaseConnectionInfo.Name = "pnDatabaseConnectionInfo"
        Me.pnDatabaseConnectionInfo.Size = New System.Drawing.Size(456, 248)
        Me.pnDatabaseConnectionInfo.TabIndex = 276
        '
        'llCancelPwd
        '
        Me.llCancelPwd.Location = New System.Drawing.Point(282, 168)
        Me.llCancelPwd.Name = "llCancelPwd"
        Me.llCancelPwd.Size = New System.Drawing.Size(80, 16)
        Me.llCancelPwd.TabIndex = 291
        Me.llCancelPwd.TabStop = True
        Me.llCancelPwd.Text = "Cancel Edit"
        Me.llCancelPwd.Visible = False
        '
        'llCancelLogin
        '
        Me.llCancelLogin.Location = New System.Drawing.Point(282, 144)
        Me.llCancelLogin.Name = "llCancelLogin"
        Me.llCancelLogin.Size = New System.Drawing.Size(80, 16)
        Me.llCancelLogin.TabIndex = 290
        Me.llCancelLogin.TabStop = True
        Me.llCancelLogin.Text = "Cancel Edit"
        Me.llCancelLogin.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(34, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(364, 40)
        Me.Label1.TabIndex = 289
        Me.Label1.Text = "If you enter incorrect information the program will NOT be able to start and you " & _
            "will need to contact TalneVio for assistance. PROCEED WITH CAUTION."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'llLogin
        '
        Me.llLogin.Location = New System.Drawing.Point(114, 152)
        Me.llLogin.Name = "llLogin"
        Me.llLogin.Size = New System.Drawing.Size(80, 16)
        Me.llLogin.TabIndex = 288
        Me.llLogin.TabStop = True
        Me.llLogin.Text = "Edit Login"
        '
        'llPassword
        '
        Me.llPassword.Location = New System.Drawing.Point(114, 176)
        Me.llPassword.Name = "llPassword"
        Me.llPassword.Size = New System.Drawing.Size(80, 16)
        Me.llPassword.TabIndex = 287
        Me.llPassword.TabStop = True
        Me.llPassword.Text = "Edit Password"
        '
        'SrTitleLabel5
        '
        Me.SrTitleLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrTitleLabel5.Location = New System.Drawing.Point(62, 64)
        Me.SrTitleLabel5.Name = "SrTitleLabel5"
        Me.SrTitleLabel5.Size = New System.Drawing.Size(344, 24)
        Me.SrTitleLabel5.TabIndex = 286
        Me.SrTitleLabel5.Text = "Please enter your database connection information and click save."
        Me.SrTitleLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCancel
        '
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(242, 200)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(56, 24)
        Me.cmdCancel.TabIndex = 285
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(170, 200)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(56, 24)
        Me.cmdSave.TabIndex = 284
        Me.cmdSave.Text = "Save"
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(26, 168)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(80, 21)
        Me.SrLabel3.TabIndex = 283
        Me.SrLabel3.Text = "Password"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPassword
        '
        Me.txtPassword.AutoScroll = False
        Me.txtPassword.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPassword.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPassword.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPassword.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(114, 168)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(108)
        Me.txtPassword.Size = New System.Drawing.Size(168, 20)
        Me.txtPassword.TabIndex = 282
        Me.txtPassword.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPassword.Visible = False
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(26, 144)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(80, 21)
        Me.SrLabel2.TabIndex = 281
        Me.SrLabel2.Text = "Login"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLogin
        '
        Me.txtLogin.AutoScroll = False
        Me.txtLogin.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLogin.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLogin.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLogin.Font = New System.Drawing.Font("Wingdings", 8.25!)
        Me.txtLogin.Location = New System.Drawing.Point(114, 144)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.PasswordChar = Global.Microsoft.VisualBasic.ChrW(108)
        Me.txtLogin.Size = New System.Drawing.Size(168, 20)
        Me.txtLogin.TabIndex = 280
        Me.txtLogin.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtLogin.Visible = False
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(26, 120)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(88, 21)
        Me.SrLabel1.TabIndex = 279
        Me.SrLabel1.Text = "Server Name"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtServerName
        '
        Me.txtServerName.AutoScroll = False
        Me.txtServerName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtServerName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtServerName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtServerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtServerName.Location = New System.Drawing.Point(114, 120)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Size = New System.Drawing.Size(168, 20)
        Me.txtServerName.TabIndex = 278
        Me.txtServerName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel44
        '
        Me.SrLabel44.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel44.ForeColor = System.Drawing.Color.Black
        Me.SrLabel44.Location = New System.Drawing.Point(26, 96)
        Me.SrLabel44.Name = "SrLabel44"
        Me.SrLabel44.Size = New System.Drawing.Size(88, 21)
        Me.SrLabel44.TabIndex = 277
        Me.SrLabel44.Text = "Database Name"
        Me.SrLabel44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDatabaseName
        '
        Me.txtDatabaseName.AutoScroll = False
        Me.txtDatabaseName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDatabaseName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDatabaseName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDatabaseName.BackColor = System.Drawing.Color.White
        Me.txtDatabaseName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDatabaseName.Location = New System.Drawing.Point(114, 96)
        Me.txtDatabaseName.Name = "txtDatabaseName"
        Me.txtDatabaseName.Size = New System.Drawing.Size(168, 20)
        Me.txtDatabaseName.TabIndex = 276
        Me.txtDatabaseName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'pnServer
        '
        Me.pnServer.Controls.Add(Me.btnBrowse)
        Me.pnServer.Controls.Add(Me.SrLabelTitle1)
        Me.pnServer.Controls.Add(Me.cmdCancelServer)
        Me.pnServer.Controls.Add(Me.cmdSaveServer)
        Me.pnServer.Controls.Add(Me.SrLabel7)
        Me.pnServer.Controls.Add(Me.txtNetworkLocation)
        Me.pnServer.Location = New System.Drawing.Point(0, 0)
        Me.pnServer.Name = "pnServer"
        Me.pnServer.Size = New System.Drawing.Size(456, 248)
        Me.pnServer.TabIndex = 277
        Me.pnServer.Visible = False
        '
        'btnBrowse
        '
        Me.btnBrowse.ForeColor = System.Drawing.Color.SteelBlue
        Me.btnBrowse.Location = New System.Drawing.Point(352, 56)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(64, 24)
        Me.btnBrowse.TabIndex = 287
        Me.btnBrowse.Text = "Browse..."
        '
        'SrLabelTitle1
        '
        Me.SrLabelTitle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabelTitle1.ForeColor = System.Drawing.Color.Black
        Me.SrLabelTitle1.Location = New System.Drawing.Point(72, 8)
        Me.SrLabelTitle1.Name = "SrLabelTitle1"
        Me.SrLabelTitle1.Size = New System.Drawing.Size(300, 32)
        Me.SrLabelTitle1.TabIndex = 286
        Me.SrLabelTitle1.Text = "Please enter your network/server location of TalneVio and click save."
        Me.SrLabelTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCancelServer
        '
        Me.cmdCancelServer.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancelServer.Location = New System.Drawing.Point(224, 168)
        Me.cmdCancelServer.Name = "cmdCancelServer"
        Me.cmdCancelServer.Size = New System.Drawing.Size(56, 24)
        Me.cmdCancelServer.TabIndex = 285
        Me.cmdCancelServer.Text = "Cancel"
        '
        'cmdSaveServer
        '
        Me.cmdSaveServer.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSaveServer.Location = New System.Drawing.Point(152, 168)
        Me.cmdSaveServer.Name = "cmdSaveServer"
        Me.cmdSaveServer.Size = New System.Drawing.Size(56, 24)
        Me.cmdSaveServer.TabIndex = 284
        Me.cmdSaveServer.Text = "Save"
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(8, 56)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(100, 21)
        Me.SrLabel7.TabIndex = 277
        Me.SrLabel7.Text = "Server Location"
        Me.SrLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNetworkLocation
        '
        Me.txtNetworkLocation.AutoScroll = False
        Me.txtNetworkLocation.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNetworkLocation.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNetworkLocation.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNetworkLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNetworkLocation.Location = New System.Drawing.Point(112, 56)
        Me.txtNetworkLocation.Name = "txtNetworkLocation"
        Me.txtNetworkLocation.Size = New System.Drawing.Size(232, 20)
        Me.txtNetworkLocation.TabIndex = 276
        Me.txtNetworkLocation.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'pnTechnicalSupport
        '
        Me.pnTechnicalSupport.Controls.Add(Me.SrLabel4)
        Me.pnTechnicalSupport.Controls.Add(Me.cmdTestForConfigAgain)
        Me.pnTechnicalSupport.Controls.Add(Me.SrLabel5)
        Me.pnTechnicalSupport.Controls.Add(Me.SrLabel6)
        Me.pnTechnicalSupport.Controls.Add(Me.lblMessageSentIn)
        Me.pnTechnicalSupport.Controls.Add(Me.lblTitle)
        Me.pnTechnicalSupport.Controls.Add(Me.cmdMovedApp)
        Me.pnTechnicalSupport.Controls.Add(Me.SrLabel8)
        Me.pnTechnicalSupport.Location = New System.Drawing.Point(0, 0)
        Me.pnTechnicalSupport.Name = "pnTechnicalSupport"
        Me.pnTechnicalSupport.Size = New System.Drawing.Size(456, 248)
        Me.pnTechnicalSupport.TabIndex = 278
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(16, 192)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(432, 32)
        Me.SrLabel4.TabIndex = 299
        Me.SrLabel4.Text = "If you are still having technical difficulties, please contact TalneVio at 1" & _
            "-800-555-0100"
        '
        'cmdTestForConfigAgain
        '
        Me.cmdTestForConfigAgain.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdTestForConfigAgain.Location = New System.Drawing.Point(392, 144)
        Me.cmdTestForConfigAgain.Name = "cmdTestForConfigAgain"
        Me.cmdTestForConfigAgain.Size = New System.Drawing.Size(56, 24)
        Me.cmdTestForConfigAgain.TabIndex = 298
        Me.cmdTestForConfigAgain.Text = "Yes"
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(16, 144)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(368, 32)
        Me.SrLabel5.TabIndex = 297
        Me.SrLabel5.Text = "Is the network connection interruped? Please fix the network and try accessing th" & _
            "e configuration file again."
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(16, 64)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(392, 16)
        Me.SrLabel6.TabIndex = 296
        Me.SrLabel6.Text = "The following should only be used by Technical Support/Admininstrator."
        '
        'lblMessageSentIn
        '
        Me.lblMessageSentIn.BackColor = System.Drawing.Color.Transparent
        Me.lblMessageSentIn.ForeColor = System.Drawing.Color.Black
        Me.lblMessageSentIn.Location = New System.Drawing.Point(24, 32)
        Me.lblMessageSentIn.Name = "lblMessageSentIn"
        Me.lblMessageSentIn.Size = New System.Drawing.Size(424, 21)
        Me.lblMessageSentIn.TabIndex = 295
        Me.lblMessageSentIn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(12, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(432, 16)
        Me.lblTitle.TabIndex = 294
        Me.lblTitle.Text = "Techinal Support Page"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdMovedApp
        '
        Me.cmdMovedApp.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMovedApp.Location = New System.Drawing.Point(392, 96)
        Me.cmdMovedApp.Name = "cmdMovedApp"
        Me.cmdMovedApp.Size = New System.Drawing.Size(56, 24)
        Me.cmdMovedApp.TabIndex = 293
        Me.cmdMovedApp.Text = "Yes"
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(16, 96)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(368, 32)
        Me.SrLabel8.TabIndex = 292
        Me.SrLabel8.Text = "Did you move the TalneVio application and therefore we cannot find the SRCon" & _
            "fig.xml file?"
        '
        'frmChangeDBProperties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(456, 246)
        Me.Controls.Add(Me.pnServer)
        Me.Controls.Add(Me.pnDatabaseConnectionInfo)
        Me.Controls.Add(Me.pnTechnicalSupport)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangeDBProperties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Database Properties"
        Me.pnDatabaseConnectionInfo.ResumeLayout(False)
        Me.pnServer.ResumeLayout(False)
        Me.pnTechnicalSupport.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
