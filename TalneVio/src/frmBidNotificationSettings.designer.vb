<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBidNotificationSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents chkSendBidNotificationEmails As SRCustomControls.SRCheckBox
    Friend WithEvents chkEnableNewBidNotification As SRCustomControls.SRCheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents chkEnableChangeBidNotification As SRCustomControls.SRCheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmBidNotificationSettings))
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox
        Me.chkSendBidNotificationEmails = New SRCustomControls.SRCheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.cmdClose = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.chkEnableNewBidNotification = New SRCustomControls.SRCheckBox
        Me.chkEnableChangeBidNotification = New SRCustomControls.SRCheckBox
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.Controls.Add(Me.chkSendBidNotificationEmails)
        Me.BackPanel.Controls.Add(Me.Label2)
        Me.BackPanel.Controls.Add(Me.SrLabel1)
        Me.BackPanel.Controls.Add(Me.cmdClose)
        Me.BackPanel.Controls.Add(Me.cmdSave)
        Me.BackPanel.Controls.Add(Me.chkEnableNewBidNotification)
        Me.BackPanel.Controls.Add(Me.chkEnableChangeBidNotification)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(418, 442)
        Me.BackPanel.TabIndex = 506
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'chkSendBidNotificationEmails
        '
        Me.chkSendBidNotificationEmails.BackColor = System.Drawing.Color.Transparent
        Me.chkSendBidNotificationEmails.Enabled = False
        Me.chkSendBidNotificationEmails.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSendBidNotificationEmails.ForeColor = System.Drawing.Color.Black
        Me.chkSendBidNotificationEmails.Location = New System.Drawing.Point(16, 80)
        Me.chkSendBidNotificationEmails.Name = "chkSendBidNotificationEmails"
        Me.chkSendBidNotificationEmails.Size = New System.Drawing.Size(384, 24)
        Me.chkSendBidNotificationEmails.TabIndex = 568
        Me.chkSendBidNotificationEmails.Text = "Send emails along with notifications regarding Bid Notifications"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(8, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 567
        Me.Label2.Text = "NOTE:"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(56, 152)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(334, 16)
        Me.SrLabel1.TabIndex = 566
        Me.SrLabel1.Text = "For changes to take effect, please restart TalneVio"
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(200, 120)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 25)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Close"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(112, 120)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 25)
        Me.cmdSave.TabIndex = 4
        Me.cmdSave.Text = "Save"
        '
        'chkEnableNewBidNotification
        '
        Me.chkEnableNewBidNotification.BackColor = System.Drawing.Color.Transparent
        Me.chkEnableNewBidNotification.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableNewBidNotification.ForeColor = System.Drawing.Color.Black
        Me.chkEnableNewBidNotification.Location = New System.Drawing.Point(16, 16)
        Me.chkEnableNewBidNotification.Name = "chkEnableNewBidNotification"
        Me.chkEnableNewBidNotification.Size = New System.Drawing.Size(376, 24)
        Me.chkEnableNewBidNotification.TabIndex = 1
        Me.chkEnableNewBidNotification.Text = "Enable New Bid Notification for brokerage transactions"
        '
        'chkEnableChangeBidNotification
        '
        Me.chkEnableChangeBidNotification.BackColor = System.Drawing.Color.Transparent
        Me.chkEnableChangeBidNotification.Enabled = False
        Me.chkEnableChangeBidNotification.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableChangeBidNotification.ForeColor = System.Drawing.Color.Black
        Me.chkEnableChangeBidNotification.Location = New System.Drawing.Point(16, 48)
        Me.chkEnableChangeBidNotification.Name = "chkEnableChangeBidNotification"
        Me.chkEnableChangeBidNotification.Size = New System.Drawing.Size(376, 24)
        Me.chkEnableChangeBidNotification.TabIndex = 2
        Me.chkEnableChangeBidNotification.Text = "Enable Bid Change Notification for brokerage transactions"
        '
        'frmBidNotificationSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(418, 176)
        Me.Controls.Add(Me.BackPanel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBidNotificationSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bid Notification Settings - Brokerage Transactions"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
