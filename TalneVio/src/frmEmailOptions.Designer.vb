Partial Class frmEmailOptions

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTo As SRCustomControls.SRLabel
    Friend WithEvents lblCC As SRCustomControls.SRLabel
    Friend WithEvents lblBcc As SRCustomControls.SRLabel
    Friend WithEvents lblSubject As SRCustomControls.SRLabel
    Friend WithEvents lblReport As SRCustomControls.SRLabel
    Friend WithEvents txtEmailAddressTo As System.Windows.Forms.TextBox
    Friend WithEvents txtEmailAddressCC As System.Windows.Forms.TextBox
    Friend WithEvents txtEmailAddressBcc As System.Windows.Forms.TextBox
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents gexDocuments As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexPhotos As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdSend As SRCustomControls.SRButton
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblTo = New SRCustomControls.SRLabel
        Me.lblCC = New SRCustomControls.SRLabel
        Me.lblBcc = New SRCustomControls.SRLabel
        Me.lblSubject = New SRCustomControls.SRLabel
        Me.lblReport = New SRCustomControls.SRLabel
        Me.txtEmailAddressTo = New System.Windows.Forms.TextBox
        Me.txtEmailAddressCC = New System.Windows.Forms.TextBox
        Me.txtEmailAddressBcc = New System.Windows.Forms.TextBox
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.gexDocuments = New Janus.Windows.GridEX.GridEX
        Me.gexPhotos = New Janus.Windows.GridEX.GridEX
        Me.cmdSend = New SRCustomControls.SRButton
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.SuspendLayout()
        '
        'labels
        '
        Me.lblTo.Location = New System.Drawing.Point(12, 15)
        Me.lblTo.Size = New System.Drawing.Size(60, 16)
        Me.lblTo.Text = "To"
        Me.lblCC.Location = New System.Drawing.Point(12, 41)
        Me.lblCC.Size = New System.Drawing.Size(60, 16)
        Me.lblCC.Text = "CC"
        Me.lblBcc.Location = New System.Drawing.Point(12, 67)
        Me.lblBcc.Size = New System.Drawing.Size(60, 16)
        Me.lblBcc.Text = "Bcc"
        Me.lblSubject.Location = New System.Drawing.Point(12, 93)
        Me.lblSubject.Size = New System.Drawing.Size(60, 16)
        Me.lblSubject.Text = "Subject"
        Me.lblReport.Location = New System.Drawing.Point(12, 300)
        Me.lblReport.Size = New System.Drawing.Size(520, 16)
        '
        'text boxes
        '
        Me.txtEmailAddressTo.Location = New System.Drawing.Point(78, 12)
        Me.txtEmailAddressTo.Size = New System.Drawing.Size(454, 20)
        Me.txtEmailAddressCC.Location = New System.Drawing.Point(78, 38)
        Me.txtEmailAddressCC.Size = New System.Drawing.Size(454, 20)
        Me.txtEmailAddressBcc.Location = New System.Drawing.Point(78, 64)
        Me.txtEmailAddressBcc.Size = New System.Drawing.Size(454, 20)
        Me.txtSubject.Location = New System.Drawing.Point(78, 90)
        Me.txtSubject.Size = New System.Drawing.Size(454, 20)
        Me.txtMessage.Location = New System.Drawing.Point(12, 118)
        Me.txtMessage.Multiline = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(520, 176)
        '
        'attachments
        '
        Me.gexDocuments.Location = New System.Drawing.Point(12, 322)
        Me.gexDocuments.Size = New System.Drawing.Size(256, 130)
        Me.gexPhotos.Location = New System.Drawing.Point(276, 322)
        Me.gexPhotos.Size = New System.Drawing.Size(256, 130)
        '
        'buttons
        '
        Me.cmdSend.Location = New System.Drawing.Point(376, 462)
        Me.cmdSend.Size = New System.Drawing.Size(75, 23)
        Me.cmdSend.Text = "Send"
        Me.cmdCancel.Location = New System.Drawing.Point(457, 462)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.Text = "Cancel"
        '
        'frmEmailOptions
        '
        Me.ClientSize = New System.Drawing.Size(544, 497)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.lblCC)
        Me.Controls.Add(Me.lblBcc)
        Me.Controls.Add(Me.lblSubject)
        Me.Controls.Add(Me.lblReport)
        Me.Controls.Add(Me.txtEmailAddressTo)
        Me.Controls.Add(Me.txtEmailAddressCC)
        Me.Controls.Add(Me.txtEmailAddressBcc)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.gexDocuments)
        Me.Controls.Add(Me.gexPhotos)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "frmEmailOptions"
        Me.Text = "E-mail"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
