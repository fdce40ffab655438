Partial Class LeadsForm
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

    Friend WithEvents gexLeads As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblCount As SRCustomControls.SRLabel
    Friend WithEvents cmdFollowUp As SRCustomControls.SRButton
    Friend WithEvents cmdReturn As SRCustomControls.SRButton
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents ContactControl As TalneVio.ContactDataControl
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gexLeads = New Janus.Windows.GridEX.GridEX
        Me.lblCount = New SRCustomControls.SRLabel
        Me.cmdFollowUp = New SRCustomControls.SRButton
        Me.cmdReturn = New SRCustomControls.SRButton
        Me.cmdClose = New SRCustomControls.SRButton
        Me.ContactControl = New TalneVio.ContactDataControl
        CType(Me.gexLeads, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gexLeads
        '
        Me.gexLeads.Location = New System.Drawing.Point(8, 8)
        Me.gexLeads.Name = "gexLeads"
        Me.gexLeads.Size = New System.Drawing.Size(620, 150)
        Me.gexLeads.TabIndex = 0
        '
        'lblCount
        '
        Me.lblCount.Location = New System.Drawing.Point(8, 166)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(200, 16)
        Me.lblCount.TabIndex = 1
        Me.lblCount.Text = ""
        '
        'cmdFollowUp
        '
        Me.cmdFollowUp.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFollowUp.Location = New System.Drawing.Point(392, 162)
        Me.cmdFollowUp.Name = "cmdFollowUp"
        Me.cmdFollowUp.Size = New System.Drawing.Size(75, 24)
        Me.cmdFollowUp.TabIndex = 2
        Me.cmdFollowUp.Text = "&Follow Up"
        '
        'cmdReturn
        '
        Me.cmdReturn.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdReturn.Location = New System.Drawing.Point(473, 162)
        Me.cmdReturn.Name = "cmdReturn"
        Me.cmdReturn.Size = New System.Drawing.Size(75, 24)
        Me.cmdReturn.TabIndex = 3
        Me.cmdReturn.Text = "&Return"
        '
        'cmdClose
        '
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(554, 162)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 24)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "&Close"
        '
        'ContactControl
        '
        Me.ContactControl.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactControl.Location = New System.Drawing.Point(8, 192)
        Me.ContactControl.Name = "ContactControl"
        Me.ContactControl.Size = New System.Drawing.Size(620, 808)
        Me.ContactControl.TabIndex = 5
        '
        'LeadsForm
        '
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(636, 700)
        Me.Controls.Add(Me.ContactControl)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdReturn)
        Me.Controls.Add(Me.cmdFollowUp)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.gexLeads)
        Me.Name = "LeadsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "My Leads"
        CType(Me.gexLeads, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
