Partial Class ReminderForm
    Inherits SRCustomControls.SRForm

    Friend WithEvents lblTitle As SRCustomControls.SRLabel
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdDismissAll As SRCustomControls.SRButton
    Friend WithEvents cmdDismiss As SRCustomControls.SRButton
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents cmbSnoozeTime As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdSnooze As SRCustomControls.SRButton

    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblTitle = New SRCustomControls.SRLabel
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.cmdDismissAll = New SRCustomControls.SRButton
        Me.cmdDismiss = New SRCustomControls.SRButton
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.cmbSnoozeTime = New SRCustomControls.SRUIComboBox
        Me.cmdSnooze = New SRCustomControls.SRButton
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(392, 20)
        Me.lblTitle.TabIndex = 0
        '
        'GridEX1
        '
        Me.GridEX1.Location = New System.Drawing.Point(8, 32)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.Size = New System.Drawing.Size(392, 136)
        Me.GridEX1.TabIndex = 1
        '
        'cmdDismissAll
        '
        Me.cmdDismissAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDismissAll.Location = New System.Drawing.Point(8, 176)
        Me.cmdDismissAll.Name = "cmdDismissAll"
        Me.cmdDismissAll.Size = New System.Drawing.Size(96, 24)
        Me.cmdDismissAll.TabIndex = 2
        Me.cmdDismissAll.Text = "Dismiss &All"
        '
        'cmdDismiss
        '
        Me.cmdDismiss.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDismiss.Location = New System.Drawing.Point(304, 176)
        Me.cmdDismiss.Name = "cmdDismiss"
        Me.cmdDismiss.Size = New System.Drawing.Size(96, 24)
        Me.cmdDismiss.TabIndex = 3
        Me.cmdDismiss.Text = "&Dismiss"
        '
        'SrLabel1
        '
        Me.SrLabel1.Location = New System.Drawing.Point(8, 208)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(280, 16)
        Me.SrLabel1.TabIndex = 4
        Me.SrLabel1.Text = "Click Snooze to be reminded again in:"
        '
        'cmbSnoozeTime
        '
        Me.cmbSnoozeTime.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSnoozeTime.Location = New System.Drawing.Point(8, 228)
        Me.cmbSnoozeTime.Name = "cmbSnoozeTime"
        Me.cmbSnoozeTime.Size = New System.Drawing.Size(288, 20)
        Me.cmbSnoozeTime.TabIndex = 5
        '
        'cmdSnooze
        '
        Me.cmdSnooze.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSnooze.Location = New System.Drawing.Point(304, 226)
        Me.cmdSnooze.Name = "cmdSnooze"
        Me.cmdSnooze.Size = New System.Drawing.Size(96, 24)
        Me.cmdSnooze.TabIndex = 6
        Me.cmdSnooze.Text = "&Snooze"
        '
        'ReminderForm
        '
        Me.ClientSize = New System.Drawing.Size(408, 258)
        Me.Controls.Add(Me.cmdSnooze)
        Me.Controls.Add(Me.cmbSnoozeTime)
        Me.Controls.Add(Me.SrLabel1)
        Me.Controls.Add(Me.cmdDismiss)
        Me.Controls.Add(Me.cmdDismissAll)
        Me.Controls.Add(Me.GridEX1)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReminderForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reminders"
        Me.TopMost = True
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
