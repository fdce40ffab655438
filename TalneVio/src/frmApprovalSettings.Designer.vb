Partial Class frmApprovalSettings
    Inherits System.Windows.Forms.Form

    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents chkEnableApproval As SRCustomControls.SRCheckBox
    Friend WithEvents chkShowSetup As SRCustomControls.SRCheckBox
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents chkHideUnapprovdDeals As SRCustomControls.SRCheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents chkSendApprovalEmails As SRCustomControls.SRCheckBox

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmApprovalSettings))
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox
        Me.chkSendApprovalEmails = New SRCustomControls.SRCheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.cmdClose = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.chkShowSetup = New SRCustomControls.SRCheckBox
        Me.chkEnableApproval = New SRCustomControls.SRCheckBox
        Me.chkHideUnapprovdDeals = New SRCustomControls.SRCheckBox
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.Controls.Add(Me.chkSendApprovalEmails)
        Me.BackPanel.Controls.Add(Me.Label2)
        Me.BackPanel.Controls.Add(Me.SrLabel1)
        Me.BackPanel.Controls.Add(Me.cmdClose)
        Me.BackPanel.Controls.Add(Me.cmdSave)
        Me.BackPanel.Controls.Add(Me.chkShowSetup)
        Me.BackPanel.Controls.Add(Me.chkEnableApproval)
        Me.BackPanel.Controls.Add(Me.chkHideUnapprovdDeals)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(400, 442)
        Me.BackPanel.TabIndex = 506
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'chkSendApprovalEmails
        '
        Me.chkSendApprovalEmails.BackColor = System.Drawing.Color.Transparent
        Me.chkSendApprovalEmails.Enabled = False
        Me.chkSendApprovalEmails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSendApprovalEmails.ForeColor = System.Drawing.Color.Black
        Me.chkSendApprovalEmails.Location = New System.Drawing.Point(16, 112)
        Me.chkSendApprovalEmails.Name = "chkSendApprovalEmails"
        Me.chkSendApprovalEmails.Size = New System.Drawing.Size(376, 24)
        Me.chkSendApprovalEmails.TabIndex = 568
        Me.chkSendApprovalEmails.Text = "Send emails along with notifications regarding approval"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(8, 184)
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
        Me.SrLabel1.Location = New System.Drawing.Point(56, 184)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(334, 16)
        Me.SrLabel1.TabIndex = 566
        Me.SrLabel1.Text = "For changes to take effect, please restart TalneVio"
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(200, 144)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 25)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Close"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(112, 144)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 25)
        Me.cmdSave.TabIndex = 4
        Me.cmdSave.Text = "Save"
        '
        'chkShowSetup
        '
        Me.chkShowSetup.BackColor = System.Drawing.Color.Transparent
        Me.chkShowSetup.Enabled = False
        Me.chkShowSetup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowSetup.ForeColor = System.Drawing.Color.Black
        Me.chkShowSetup.Location = New System.Drawing.Point(16, 80)
        Me.chkShowSetup.Name = "chkShowSetup"
        Me.chkShowSetup.Size = New System.Drawing.Size(376, 24)
        Me.chkShowSetup.TabIndex = 3
        Me.chkShowSetup.Text = "Open setup document from the main screen"
        '
        'chkEnableApproval
        '
        Me.chkEnableApproval.BackColor = System.Drawing.Color.Transparent
        Me.chkEnableApproval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableApproval.ForeColor = System.Drawing.Color.Black
        Me.chkEnableApproval.Location = New System.Drawing.Point(16, 16)
        Me.chkEnableApproval.Name = "chkEnableApproval"
        Me.chkEnableApproval.Size = New System.Drawing.Size(376, 24)
        Me.chkEnableApproval.TabIndex = 1
        Me.chkEnableApproval.Text = "Enable approval process for public brokerage transactions"
        '
        'chkHideUnapprovdDeals
        '
        Me.chkHideUnapprovdDeals.BackColor = System.Drawing.Color.Transparent
        Me.chkHideUnapprovdDeals.Enabled = False
        Me.chkHideUnapprovdDeals.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHideUnapprovdDeals.ForeColor = System.Drawing.Color.Black
        Me.chkHideUnapprovdDeals.Location = New System.Drawing.Point(16, 48)
        Me.chkHideUnapprovdDeals.Name = "chkHideUnapprovdDeals"
        Me.chkHideUnapprovdDeals.Size = New System.Drawing.Size(376, 24)
        Me.chkHideUnapprovdDeals.TabIndex = 2
        Me.chkHideUnapprovdDeals.Text = "Hide unapproved brokerage transactions in ""All Transactions"" listing"
        '
        'frmApprovalSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(400, 208)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmApprovalSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Approval Settings--Public Brokerage Transactions"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
