Partial Class frmLogin
    Inherits SRCustomControls.SRForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdLogin As SRCustomControls.SRButton
    Friend WithEvents Label2 As SRCustomControls.SRLabel
    Friend WithEvents Label3 As SRCustomControls.SRLabel
    Friend WithEvents txtUserID As SRCustomControls.SRTextBox
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    Friend WithEvents txtPassword As SRCustomControls.SRTextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdLogin = New SRCustomControls.SRButton
        Me.Label2 = New SRCustomControls.SRLabel
        Me.Label3 = New SRCustomControls.SRLabel
        Me.txtUserID = New SRCustomControls.SRTextBox
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.txtPassword = New SRCustomControls.SRTextBox
        Me.SuspendLayout()
        '
        'cmdLogin
        '
        Me.cmdLogin.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdLogin.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLogin.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLogin.Location = New System.Drawing.Point(48, 96)
        Me.cmdLogin.Name = "cmdLogin"
        Me.cmdLogin.Size = New System.Drawing.Size(72, 24)
        Me.cmdLogin.TabIndex = 2
        Me.cmdLogin.Text = "Login"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(36, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 16)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "PASSWORD"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(36, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 16)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "USER NAME"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUserID
        '
        Me.txtUserID.AutoScroll = False
        Me.txtUserID.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtUserID.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtUserID.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtUserID.BackColor = System.Drawing.Color.White
        Me.txtUserID.Location = New System.Drawing.Point(112, 25)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(96, 20)
        Me.txtUserID.TabIndex = 0
        Me.txtUserID.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(123, 96)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 24)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        '
        'txtPassword
        '
        Me.txtPassword.AutoScroll = False
        Me.txtPassword.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPassword.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPassword.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPassword.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(112, 55)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(108)
        Me.txtPassword.Size = New System.Drawing.Size(96, 20)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'frmLogin
        '
        Me.AcceptButton = Me.cmdLogin
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(242, 128)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdLogin)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtUserID)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Login"
        Me.ResumeLayout(False)

    End Sub

End Class
