<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class PickPictureForm
#Region " Windows Form Designer generated code "

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PickPictureForm))
		Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
		Me.picturePreview = New System.Windows.Forms.PictureBox
		Me.cmdCancel = New SRCustomControls.SRButton
		Me.lblCount = New System.Windows.Forms.Label
		Me.cmdSelect = New SRCustomControls.SRButton
		Me.gexList = New Janus.Windows.GridEX.GridEX
		Me.cmdBrowse = New SRCustomControls.SRButton
		CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbBackground.SuspendLayout()
		CType(Me.gexList, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'gbBackground
		'
		Me.gbBackground.BackColor = System.Drawing.Color.White
		Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.ControlContainer
		Me.gbBackground.Controls.Add(Me.picturePreview)
		Me.gbBackground.Controls.Add(Me.cmdCancel)
		Me.gbBackground.Controls.Add(Me.lblCount)
		Me.gbBackground.Controls.Add(Me.cmdSelect)
		Me.gbBackground.Controls.Add(Me.gexList)
		Me.gbBackground.Controls.Add(Me.cmdBrowse)
		Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
		Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
		Me.gbBackground.Location = New System.Drawing.Point(0, 0)
		Me.gbBackground.Name = "gbBackground"
		Me.gbBackground.Size = New System.Drawing.Size(610, 292)
		Me.gbBackground.TabIndex = 260
		Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
		'
		'picturePreview
		'
		Me.picturePreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.picturePreview.Image = CType(resources.GetObject("picturePreview.Image"), System.Drawing.Image)
		Me.picturePreview.Location = New System.Drawing.Point(348, 8)
		Me.picturePreview.Name = "picturePreview"
		Me.picturePreview.Size = New System.Drawing.Size(244, 248)
		Me.picturePreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.picturePreview.TabIndex = 296
		Me.picturePreview.TabStop = False
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.White
		Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdCancel.Location = New System.Drawing.Point(500, 264)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(96, 24)
		Me.cmdCancel.TabIndex = 3
		Me.cmdCancel.Text = "Cancel"
		'
		'lblCount
		'
		Me.lblCount.BackColor = System.Drawing.Color.Transparent
		Me.lblCount.ForeColor = System.Drawing.Color.Black
		Me.lblCount.Location = New System.Drawing.Point(16, 264)
		Me.lblCount.Name = "lblCount"
		Me.lblCount.Size = New System.Drawing.Size(244, 16)
		Me.lblCount.TabIndex = 294
		'
		'cmdSelect
		'
		Me.cmdSelect.BackColor = System.Drawing.Color.White
		Me.cmdSelect.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdSelect.Location = New System.Drawing.Point(272, 264)
		Me.cmdSelect.Name = "cmdSelect"
		Me.cmdSelect.Size = New System.Drawing.Size(96, 24)
		Me.cmdSelect.TabIndex = 1
		Me.cmdSelect.Text = "Select"
		'
		'gexList
		'
		Me.gexList.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
		Me.gexList.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True
		Me.gexList.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.False
		Me.gexList.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
		Me.gexList.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.gexList.Location = New System.Drawing.Point(8, 8)
		Me.gexList.Name = "gexList"
		Me.gexList.Size = New System.Drawing.Size(332, 248)
		Me.gexList.TabIndex = 0
		Me.gexList.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
		'
		'cmdBrowse
		'
		Me.cmdBrowse.BackColor = System.Drawing.Color.White
		Me.cmdBrowse.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdBrowse.Location = New System.Drawing.Point(376, 264)
		Me.cmdBrowse.Name = "cmdBrowse"
		Me.cmdBrowse.Size = New System.Drawing.Size(116, 24)
		Me.cmdBrowse.TabIndex = 2
		Me.cmdBrowse.Text = "Browse Computer..."
		'
		'PickPictureForm
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(610, 292)
		Me.ControlBox = False
		Me.Controls.Add(Me.gbBackground)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "PickPictureForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Choose"
		CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbBackground.ResumeLayout(False)
		CType(Me.gexList, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

#End Region

	Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents cmdSelect As SRCustomControls.SRButton
    Friend WithEvents gexList As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    Friend WithEvents picturePreview As System.Windows.Forms.PictureBox
    Friend WithEvents cmdBrowse As SRCustomControls.SRButton
End Class
