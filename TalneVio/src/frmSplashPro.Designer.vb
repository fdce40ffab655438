<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplashPro
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents tmrTimer As System.Windows.Forms.Timer
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblUpdateVersionNumber As System.Windows.Forms.Label
    Friend WithEvents lblUpdateStatusTitle As System.Windows.Forms.Label
    Friend WithEvents lblUpdateStatus As System.Windows.Forms.Label
    Friend WithEvents progressBar As Janus.Windows.EditControls.UIProgressBar
    Friend WithEvents gbUpdating As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSplashPro))
        Me.tmrTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblUpdateVersionNumber = New System.Windows.Forms.Label()
        Me.lblUpdateStatusTitle = New System.Windows.Forms.Label()
        Me.lblUpdateStatus = New System.Windows.Forms.Label()
        Me.progressBar = New Janus.Windows.EditControls.UIProgressBar()
        Me.gbUpdating = New Janus.Windows.EditControls.UIGroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.gbUpdating, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbUpdating.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrTimer
        '
        Me.tmrTimer.Enabled = True
        Me.tmrTimer.Interval = 3000
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.White
        Me.lblVersion.Location = New System.Drawing.Point(8, 320)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(152, 16)
        Me.lblVersion.TabIndex = 2
        Me.lblVersion.Text = "Label1"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(360, 320)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 23)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "www.TalneVio.com"
        '
        'lblUpdateVersionNumber
        '
        Me.lblUpdateVersionNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdateVersionNumber.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdateVersionNumber.ForeColor = System.Drawing.Color.White
        Me.lblUpdateVersionNumber.Location = New System.Drawing.Point(22, 28)
        Me.lblUpdateVersionNumber.Name = "lblUpdateVersionNumber"
        Me.lblUpdateVersionNumber.Size = New System.Drawing.Size(500, 24)
        Me.lblUpdateVersionNumber.TabIndex = 11
        Me.lblUpdateVersionNumber.Text = "Updating TalneVio from ..."
        Me.lblUpdateVersionNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUpdateStatusTitle
        '
        Me.lblUpdateStatusTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdateStatusTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdateStatusTitle.ForeColor = System.Drawing.Color.White
        Me.lblUpdateStatusTitle.Location = New System.Drawing.Point(22, 56)
        Me.lblUpdateStatusTitle.Name = "lblUpdateStatusTitle"
        Me.lblUpdateStatusTitle.Size = New System.Drawing.Size(500, 24)
        Me.lblUpdateStatusTitle.TabIndex = 10
        Me.lblUpdateStatusTitle.Text = "Update in Progress..."
        Me.lblUpdateStatusTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUpdateStatus
        '
        Me.lblUpdateStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdateStatus.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.lblUpdateStatus.ForeColor = System.Drawing.Color.White
        Me.lblUpdateStatus.Location = New System.Drawing.Point(40, 136)
        Me.lblUpdateStatus.Name = "lblUpdateStatus"
        Me.lblUpdateStatus.Size = New System.Drawing.Size(464, 24)
        Me.lblUpdateStatus.TabIndex = 8
        Me.lblUpdateStatus.Text = "Please Wait..."
        Me.lblUpdateStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'progressBar
        '
        Me.progressBar.BackColor = System.Drawing.Color.Transparent
        Me.progressBar.ForeColor = System.Drawing.Color.Transparent
        Me.progressBar.Location = New System.Drawing.Point(40, 112)
        Me.progressBar.Maximum = 50
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(464, 24)
        Me.progressBar.TabIndex = 9
        Me.progressBar.Text = "UiProgressBar1"
        Me.progressBar.Visible = False
        '
        'gbUpdating
        '
        Me.gbUpdating.BackColor = System.Drawing.Color.Transparent
        Me.gbUpdating.Controls.Add(Me.lblUpdateVersionNumber)
        Me.gbUpdating.Controls.Add(Me.lblUpdateStatusTitle)
        Me.gbUpdating.Controls.Add(Me.lblUpdateStatus)
        Me.gbUpdating.Controls.Add(Me.progressBar)
        Me.gbUpdating.ForeColor = System.Drawing.Color.Transparent
        Me.gbUpdating.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbUpdating.Location = New System.Drawing.Point(0, 80)
        Me.gbUpdating.Name = "gbUpdating"
        Me.gbUpdating.Size = New System.Drawing.Size(544, 200)
        Me.gbUpdating.TabIndex = 9
        Me.gbUpdating.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.ForeColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(568, 328)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'frmSplashPro
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(544, 344)
        Me.Controls.Add(Me.gbUpdating)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.PictureBox1)
        Me.ForeColor = System.Drawing.Color.Transparent
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSplashPro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TalneVio"
        CType(Me.gbUpdating, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbUpdating.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
