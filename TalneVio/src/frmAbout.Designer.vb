Partial Class frmAbout

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblProduct As SRCustomControls.SRLabelTitle
    Friend WithEvents lblVersion As SRCustomControls.SRLabel
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblProduct = New SRCustomControls.SRLabelTitle
        Me.lblVersion = New SRCustomControls.SRLabel
        Me.cmdOK = New SRCustomControls.SRButton
        Me.SuspendLayout()
        '
        'lblProduct
        '
        Me.lblProduct.Location = New System.Drawing.Point(12, 12)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(260, 24)
        Me.lblProduct.TabIndex = 0
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(12, 44)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(260, 20)
        Me.lblVersion.TabIndex = 1
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(197, 76)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        '
        'frmAbout
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(284, 110)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblProduct)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.Text = "About TalneVio"
        Me.ResumeLayout(False)

    End Sub

End Class
