Partial Class frmContactOwnership

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblOwner As SRCustomControls.SRLabel
    Friend WithEvents cmbOwner As SRCustomControls.SRUIComboBox
    Friend WithEvents chkPrivate As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblOwner = New SRCustomControls.SRLabel
        Me.cmbOwner = New SRCustomControls.SRUIComboBox
        Me.chkPrivate = New System.Windows.Forms.CheckBox
        Me.cmdOK = New SRCustomControls.SRButton
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.SuspendLayout()
        '
        'lblOwner
        '
        Me.lblOwner.Location = New System.Drawing.Point(12, 15)
        Me.lblOwner.Size = New System.Drawing.Size(60, 16)
        Me.lblOwner.Text = "Owner"
        '
        'cmbOwner
        '
        Me.cmbOwner.Location = New System.Drawing.Point(78, 12)
        Me.cmbOwner.Size = New System.Drawing.Size(200, 20)
        '
        'chkPrivate
        '
        Me.chkPrivate.Location = New System.Drawing.Point(78, 40)
        Me.chkPrivate.Size = New System.Drawing.Size(200, 18)
        Me.chkPrivate.Text = "Private (only the owner sees it)"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(122, 70)
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(203, 70)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.Text = "Cancel"
        '
        'frmContactOwnership
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(292, 105)
        Me.Controls.Add(Me.lblOwner)
        Me.Controls.Add(Me.cmbOwner)
        Me.Controls.Add(Me.chkPrivate)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "frmContactOwnership"
        Me.Text = "Contact Ownership"
        Me.ResumeLayout(False)

    End Sub

End Class
