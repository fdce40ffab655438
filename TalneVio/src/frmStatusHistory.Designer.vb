Partial Class frmStatusHistory

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' As SRForm's: Close ends the dialog by Dispose alone, which under Mono would leave the property
        ' window under it disabled; still shown modally, it is closed first.
        If disposing AndAlso Me.Modal AndAlso Me.Visible Then Me.Close()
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
    Friend WithEvents gexStatusHistory As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdDelete As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmStatusHistory))
        Me.gexStatusHistory = New Janus.Windows.GridEX.GridEX
        Me.cmdDelete = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.cmdClose = New SRCustomControls.SRButton
        CType(Me.gexStatusHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gexStatusHistory
        '
        Me.gexStatusHistory.Location = New System.Drawing.Point(16, 24)
        Me.gexStatusHistory.Name = "gexStatusHistory"
        Me.gexStatusHistory.Size = New System.Drawing.Size(352, 168)
        Me.gexStatusHistory.TabIndex = 0
        '
        'cmdDelete
        '
        Me.cmdDelete.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDelete.Location = New System.Drawing.Point(32, 208)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.TabIndex = 1
        Me.cmdDelete.Text = "Delete"
        '
        'cmdSave
        '
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(144, 208)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.TabIndex = 2
        Me.cmdSave.Text = "Save"
        '
        'cmdClose
        '
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(256, 208)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "Close"
        '
        'frmStatusHistory
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(384, 246)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.gexStatusHistory)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStatusHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Status History"
        CType(Me.gexStatusHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
