Partial Class frmConfirm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblMessage As SRCustomControls.SRLabel
    Friend WithEvents cmdYes As SRCustomControls.SRButton
    Friend WithEvents cmdNo As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblMessage = New SRCustomControls.SRLabel
        Me.cmdYes = New SRCustomControls.SRButton
        Me.cmdNo = New SRCustomControls.SRButton
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(12, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(340, 48)
        Me.lblMessage.TabIndex = 0
        '
        'cmdYes
        '
        Me.cmdYes.Location = New System.Drawing.Point(196, 68)
        Me.cmdYes.Name = "cmdYes"
        Me.cmdYes.Size = New System.Drawing.Size(75, 23)
        Me.cmdYes.TabIndex = 1
        Me.cmdYes.Text = "&Yes"
        '
        'cmdNo
        '
        Me.cmdNo.Location = New System.Drawing.Point(277, 68)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.Size = New System.Drawing.Size(75, 23)
        Me.cmdNo.TabIndex = 2
        Me.cmdNo.Text = "&No"
        '
        'frmConfirm
        '
        Me.AcceptButton = Me.cmdYes
        Me.CancelButton = Me.cmdNo
        Me.ClientSize = New System.Drawing.Size(364, 102)
        Me.Controls.Add(Me.cmdNo)
        Me.Controls.Add(Me.cmdYes)
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfirm"
        Me.Text = "TalneVio"
        Me.ResumeLayout(False)

    End Sub

End Class
