Partial Class DocumentCreationForm
    Inherits SRCustomControls.SRForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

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
    Public WithEvents lblCount As SRCustomControls.SRLabel
    Friend WithEvents gexDocuments As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As SRCustomControls.SRLabelTitle
    Friend WithEvents optWord As SRCustomControls.SRRadioButton
    Friend WithEvents optExcel As SRCustomControls.SRRadioButton
    Friend WithEvents optFromTemplate As SRCustomControls.SRRadioButton
    Friend WithEvents cmdCreate As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DocumentCreationForm))
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.optFromTemplate = New SRCustomControls.SRRadioButton
        Me.optExcel = New SRCustomControls.SRRadioButton
        Me.optWord = New SRCustomControls.SRRadioButton
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblTitle = New SRCustomControls.SRLabelTitle
        Me.lblCount = New SRCustomControls.SRLabel
        Me.cmdCreate = New SRCustomControls.SRButton
        Me.gexDocuments = New Janus.Windows.GridEX.GridEX
        Me.cmdExit = New SRCustomControls.SRButton
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gexDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.optFromTemplate)
        Me.gbBackground.Controls.Add(Me.optExcel)
        Me.gbBackground.Controls.Add(Me.optWord)
        Me.gbBackground.Controls.Add(Me.PictureBox2)
        Me.gbBackground.Controls.Add(Me.PictureBox1)
        Me.gbBackground.Controls.Add(Me.lblTitle)
        Me.gbBackground.Controls.Add(Me.lblCount)
        Me.gbBackground.Controls.Add(Me.cmdCreate)
        Me.gbBackground.Controls.Add(Me.gexDocuments)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(444, 310)
        Me.gbBackground.TabIndex = 1
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optFromTemplate
        '
        Me.optFromTemplate.BackColor = System.Drawing.Color.Transparent
        Me.optFromTemplate.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optFromTemplate.Location = New System.Drawing.Point(40, 92)
        Me.optFromTemplate.Name = "optFromTemplate"
        Me.optFromTemplate.Size = New System.Drawing.Size(152, 16)
        Me.optFromTemplate.TabIndex = 224
        Me.optFromTemplate.Text = "From Template"
        '
        'optExcel
        '
        Me.optExcel.BackColor = System.Drawing.Color.Transparent
        Me.optExcel.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optExcel.Location = New System.Drawing.Point(40, 68)
        Me.optExcel.Name = "optExcel"
        Me.optExcel.Size = New System.Drawing.Size(152, 16)
        Me.optExcel.TabIndex = 223
        Me.optExcel.Text = "Blank MS Excel Spreadsheet"
        '
        'optWord
        '
        Me.optWord.BackColor = System.Drawing.Color.Transparent
        Me.optWord.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optWord.Location = New System.Drawing.Point(40, 44)
        Me.optWord.Name = "optWord"
        Me.optWord.Size = New System.Drawing.Size(152, 16)
        Me.optWord.TabIndex = 222
        Me.optWord.Text = "Blank MS Word Document"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(16, 68)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.TabIndex = 22
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 44)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(44, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(352, 20)
        Me.lblTitle.TabIndex = 20
        Me.lblTitle.Text = "What kind of document would you like to create?"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(20, 264)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(404, 12)
        Me.lblCount.TabIndex = 8
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCreate
        '
        Me.cmdCreate.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCreate.Location = New System.Drawing.Point(136, 276)
        Me.cmdCreate.Name = "cmdCreate"
        Me.cmdCreate.Size = New System.Drawing.Size(84, 28)
        Me.cmdCreate.TabIndex = 7
        Me.cmdCreate.Text = "Create"
        '
        'gexDocuments
        '
        Me.gexDocuments.Location = New System.Drawing.Point(16, 120)
        Me.gexDocuments.Name = "gexDocuments"
        Me.gexDocuments.Size = New System.Drawing.Size(412, 140)
        Me.gexDocuments.TabIndex = 2
        Me.gexDocuments.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdExit
        '
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(224, 276)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(84, 28)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.Text = "Exit"
        '
        'DocumentCreationForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(444, 310)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DocumentCreationForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Create Document"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gexDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
