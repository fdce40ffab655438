Partial Class OutlookAppointmentsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    Friend WithEvents cmdImport As SRCustomControls.SRButton
    Friend WithEvents cmdExport As SRCustomControls.SRButton
    Friend WithEvents cmdSynchronize As SRCustomControls.SRButton
    Public WithEvents lblStatus As SRCustomControls.SRLabel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OutlookAppointmentsForm))
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblStatus = New SRCustomControls.SRLabel
        Me.cmdSynchronize = New SRCustomControls.SRButton
        Me.cmdExport = New SRCustomControls.SRButton
        Me.cmdImport = New SRCustomControls.SRButton
        Me.cmdCancel = New SRCustomControls.SRButton
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.ProgressBar1)
        Me.gbBackground.Controls.Add(Me.lblStatus)
        Me.gbBackground.Controls.Add(Me.cmdSynchronize)
        Me.gbBackground.Controls.Add(Me.cmdExport)
        Me.gbBackground.Controls.Add(Me.cmdImport)
        Me.gbBackground.Controls.Add(Me.cmdCancel)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(320, 118)
        Me.gbBackground.TabIndex = 1
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 48)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(320, 14)
        Me.ProgressBar1.TabIndex = 214
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Black
        Me.lblStatus.Location = New System.Drawing.Point(24, 16)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(272, 24)
        Me.lblStatus.TabIndex = 213
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdSynchronize
        '
        Me.cmdSynchronize.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSynchronize.Location = New System.Drawing.Point(16, 80)
        Me.cmdSynchronize.Name = "cmdSynchronize"
        Me.cmdSynchronize.Size = New System.Drawing.Size(80, 25)
        Me.cmdSynchronize.TabIndex = 3
        Me.cmdSynchronize.Text = "Synchronize"
        Me.cmdSynchronize.Visible = False
        '
        'cmdExport
        '
        Me.cmdExport.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExport.Location = New System.Drawing.Point(16, 80)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(80, 25)
        Me.cmdExport.TabIndex = 2
        Me.cmdExport.Text = "Export"
        Me.cmdExport.Visible = False
        '
        'cmdImport
        '
        Me.cmdImport.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdImport.Location = New System.Drawing.Point(16, 88)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(80, 25)
        Me.cmdImport.TabIndex = 1
        Me.cmdImport.Text = "Import"
        Me.cmdImport.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(232, 88)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "Cancel"
        '
        'OutlookAppointmentsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(320, 118)
        Me.Controls.Add(Me.gbBackground)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "OutlookAppointmentsForm"
        Me.Text = "Synchronize Outlook Appointments"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
