Partial Class RecurrenceOptionDialog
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

    Friend WithEvents lblMessage As SRCustomControls.SRLabel
    Friend WithEvents optOccurrence As SRCustomControls.SRRadioButton
    Friend WithEvents optSeries As SRCustomControls.SRRadioButton
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblMessage = New SRCustomControls.SRLabel
        Me.optOccurrence = New SRCustomControls.SRRadioButton
        Me.optSeries = New SRCustomControls.SRRadioButton
        Me.cmdOK = New SRCustomControls.SRButton
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(12, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(300, 44)
        Me.lblMessage.TabIndex = 0
        '
        'optOccurrence
        '
        Me.optOccurrence.Checked = True
        Me.optOccurrence.Location = New System.Drawing.Point(28, 60)
        Me.optOccurrence.Name = "optOccurrence"
        Me.optOccurrence.Size = New System.Drawing.Size(284, 20)
        Me.optOccurrence.TabIndex = 1
        Me.optOccurrence.TabStop = True
        '
        'optSeries
        '
        Me.optSeries.Location = New System.Drawing.Point(28, 84)
        Me.optSeries.Name = "optSeries"
        Me.optSeries.Size = New System.Drawing.Size(284, 20)
        Me.optSeries.TabIndex = 2
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(156, 116)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(237, 116)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'RecurrenceOptionDialog
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(324, 150)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.optSeries)
        Me.Controls.Add(Me.optOccurrence)
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RecurrenceOptionDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TalneVio"
        Me.ResumeLayout(False)

    End Sub

End Class
