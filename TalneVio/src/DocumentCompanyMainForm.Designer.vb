<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocumentCompanyMainForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents gexDocuments As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdPrint As SRCustomControls.SRButton
    Friend WithEvents cmdView As SRCustomControls.SRButton
    Public WithEvents lblCount As SRCustomControls.SRLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.lblCount = New SRCustomControls.SRLabel
        Me.cmdView = New SRCustomControls.SRButton
        Me.cmdPrint = New SRCustomControls.SRButton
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
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.ControlContainer
        Me.gbBackground.Controls.Add(Me.lblCount)
        Me.gbBackground.Controls.Add(Me.cmdView)
        Me.gbBackground.Controls.Add(Me.cmdPrint)
        Me.gbBackground.Controls.Add(Me.gexDocuments)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(444, 350)
        Me.gbBackground.TabIndex = 0
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(12, 8)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(424, 16)
        Me.lblCount.TabIndex = 8
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdView
        '
        Me.cmdView.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdView.Location = New System.Drawing.Point(76, 316)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(84, 28)
        Me.cmdView.TabIndex = 7
        Me.cmdView.Text = "View"
        '
        'cmdPrint
        '
        Me.cmdPrint.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrint.Location = New System.Drawing.Point(180, 316)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(84, 28)
        Me.cmdPrint.TabIndex = 6
        Me.cmdPrint.Text = "Print"
        '
        'gexDocuments
        '
        Me.gexDocuments.Location = New System.Drawing.Point(8, 28)
        Me.gexDocuments.Name = "gexDocuments"
        Me.gexDocuments.Size = New System.Drawing.Size(428, 280)
        Me.gexDocuments.TabIndex = 2
        Me.gexDocuments.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdExit
        '
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(280, 316)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(84, 28)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.Text = "Exit"
        '
        'DocumentCompanyMainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(444, 350)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DocumentCompanyMainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Main Company Documents And Websites"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gexDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
