Partial Public Class frmChangePassword
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTitle As SRCustomControls.SRLabelTitle
    Public WithEvents SrLabel44 As SRCustomControls.SRLabel
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents txtOldPassword As SRCustomControls.SRTextBox
    Friend WithEvents txtNewPassword As SRCustomControls.SRTextBox
    Friend WithEvents txtConfirmPassword As SRCustomControls.SRTextBox
    Friend WithEvents cmdChangePwd As SRCustomControls.SRButton
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmChangePassword))
        Me.cmdChangePwd = New SRCustomControls.SRButton
        Me.txtOldPassword = New SRCustomControls.SRTextBox
        Me.txtNewPassword = New SRCustomControls.SRTextBox
        Me.txtConfirmPassword = New SRCustomControls.SRTextBox
        Me.lblTitle = New SRCustomControls.SRLabelTitle
        Me.SrLabel44 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.SuspendLayout()
        '
        'cmdChangePwd
        '
        Me.cmdChangePwd.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdChangePwd.Location = New System.Drawing.Point(12, 128)
        Me.cmdChangePwd.Name = "cmdChangePwd"
        Me.cmdChangePwd.Size = New System.Drawing.Size(112, 24)
        Me.cmdChangePwd.TabIndex = 3
        Me.cmdChangePwd.Text = "Change Password"
        '
        'txtOldPassword
        '
        Me.txtOldPassword.AutoScroll = False
        Me.txtOldPassword.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtOldPassword.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtOldPassword.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtOldPassword.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtOldPassword.Location = New System.Drawing.Point(144, 48)
        Me.txtOldPassword.Name = "txtOldPassword"
        Me.txtOldPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(108)
        Me.txtOldPassword.Size = New System.Drawing.Size(88, 20)
        Me.txtOldPassword.TabIndex = 0
        Me.txtOldPassword.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtNewPassword
        '
        Me.txtNewPassword.AutoScroll = False
        Me.txtNewPassword.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNewPassword.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNewPassword.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNewPassword.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtNewPassword.Location = New System.Drawing.Point(144, 72)
        Me.txtNewPassword.Name = "txtNewPassword"
        Me.txtNewPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(108)
        Me.txtNewPassword.Size = New System.Drawing.Size(88, 20)
        Me.txtNewPassword.TabIndex = 1
        Me.txtNewPassword.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtConfirmPassword
        '
        Me.txtConfirmPassword.AutoScroll = False
        Me.txtConfirmPassword.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtConfirmPassword.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtConfirmPassword.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtConfirmPassword.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtConfirmPassword.Location = New System.Drawing.Point(144, 96)
        Me.txtConfirmPassword.Name = "txtConfirmPassword"
        Me.txtConfirmPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(108)
        Me.txtConfirmPassword.Size = New System.Drawing.Size(88, 20)
        Me.txtConfirmPassword.TabIndex = 2
        Me.txtConfirmPassword.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblTitle
        '
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(4, 16)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(264, 16)
        Me.lblTitle.TabIndex = 10
        Me.lblTitle.Text = "Enter your old/new passwords and press change."
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel44
        '
        Me.SrLabel44.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel44.ForeColor = System.Drawing.Color.Black
        Me.SrLabel44.Location = New System.Drawing.Point(56, 48)
        Me.SrLabel44.Name = "SrLabel44"
        Me.SrLabel44.Size = New System.Drawing.Size(80, 21)
        Me.SrLabel44.TabIndex = 262
        Me.SrLabel44.Text = "Old Password"
        Me.SrLabel44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(32, 96)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(104, 21)
        Me.SrLabel1.TabIndex = 263
        Me.SrLabel1.Text = "Confirm Password"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(56, 72)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(80, 21)
        Me.SrLabel2.TabIndex = 264
        Me.SrLabel2.Text = "New Password"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(148, 128)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(112, 24)
        Me.cmdCancel.TabIndex = 265
        Me.cmdCancel.Text = "Cancel"
        '
        'frmChangePassword
        '
        Me.AcceptButton = Me.cmdChangePwd
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(272, 166)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.SrLabel2)
        Me.Controls.Add(Me.SrLabel1)
        Me.Controls.Add(Me.SrLabel44)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.txtConfirmPassword)
        Me.Controls.Add(Me.txtNewPassword)
        Me.Controls.Add(Me.txtOldPassword)
        Me.Controls.Add(Me.cmdChangePwd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangePassword"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Change Password"
        Me.ResumeLayout(False)

    End Sub

End Class
