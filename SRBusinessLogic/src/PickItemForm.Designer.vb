<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PickItemForm
    Inherits SRCustomControls.SRForm

    Public Sub New()
        MyBase.New()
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
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents cmdSelect As SRCustomControls.SRButton
    Friend WithEvents gexList As Janus.Windows.GridEX.GridEX

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.lblCount = New System.Windows.Forms.Label
        Me.cmdSelect = New SRCustomControls.SRButton
        Me.gexList = New Janus.Windows.GridEX.GridEX
        Me.cmdCancel = New SRCustomControls.SRButton
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gexList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.cmdCancel)
        Me.gbBackground.Controls.Add(Me.lblCount)
        Me.gbBackground.Controls.Add(Me.cmdSelect)
        Me.gbBackground.Controls.Add(Me.gexList)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(800, 310)
        Me.gbBackground.TabIndex = 260
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.OfficeXP
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(16, 280)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(272, 16)
        Me.lblCount.TabIndex = 294
        '
        'cmdSelect
        '
        Me.cmdSelect.BackColor = System.Drawing.Color.White
        Me.cmdSelect.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSelect.Location = New System.Drawing.Point(300, 280)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.Size = New System.Drawing.Size(96, 24)
        Me.cmdSelect.TabIndex = 1
        Me.cmdSelect.Text = "Select"
        '
        'gexList
        '
        Me.gexList.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.gexList.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gexList.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.gexList.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexList.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexList.Location = New System.Drawing.Point(8, 24)
        Me.gexList.Name = "gexList"
        Me.gexList.Size = New System.Drawing.Size(788, 248)
        Me.gexList.TabIndex = 0
        Me.gexList.VisualStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(404, 280)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(96, 24)
        Me.cmdCancel.TabIndex = 295
        Me.cmdCancel.Text = "Cancel"
        '
        'PickItemForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(800, 310)
        Me.ControlBox = False
        Me.Controls.Add(Me.gbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PickItemForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Choose"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gexList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
