Partial Class frmTextViewer

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents txtText As SRCustomControls.SRTextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTextViewer))
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.cmdOK = New SRCustomControls.SRButton
        Me.txtText = New SRCustomControls.SRTextBox
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.GradientGreenMetallic
        Me.gbBackground.Controls.Add(Me.cmdCancel)
        Me.gbBackground.Controls.Add(Me.cmdOK)
        Me.gbBackground.Controls.Add(Me.txtText)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(408, 248)
        Me.gbBackground.TabIndex = 257
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(248, 208)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 25)
        Me.cmdCancel.TabIndex = 74
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOK.Location = New System.Drawing.Point(88, 208)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(72, 25)
        Me.cmdOK.TabIndex = 73
        Me.cmdOK.Text = "OK"
        '
        'txtText
        '
        Me.txtText.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtText.AutoScroll = False
        Me.txtText.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtText.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtText.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtText.AutoSize = False
        Me.txtText.BackColor = System.Drawing.Color.White
        Me.txtText.Location = New System.Drawing.Point(16, 16)
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(376, 173)
        Me.txtText.TabIndex = 72
        Me.txtText.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'frmTextViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(408, 248)
        Me.Controls.Add(Me.gbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTextViewer"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
