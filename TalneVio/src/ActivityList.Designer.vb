Partial Public Class ActivityList
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents gexActivity As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdEdit As SRCustomControls.SRButton
    Friend WithEvents cmdAdd As SRCustomControls.SRButton
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents cmdPrint As SRCustomControls.SRButton
    Friend WithEvents cmdExportExcel As SRCustomControls.SRButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gexActivity = New Janus.Windows.GridEX.GridEX
        Me.cmdEdit = New SRCustomControls.SRButton
        Me.cmdAdd = New SRCustomControls.SRButton
        Me.cmdClose = New SRCustomControls.SRButton
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblCount = New System.Windows.Forms.Label
        Me.cmdPrint = New SRCustomControls.SRButton
        Me.cmdExportExcel = New SRCustomControls.SRButton
        CType(Me.gexActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gexActivity
        '
        Me.gexActivity.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.gexActivity.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.gexActivity.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.gexActivity.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexActivity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexActivity.Location = New System.Drawing.Point(16, 40)
        Me.gexActivity.Name = "gexActivity"
        Me.gexActivity.Size = New System.Drawing.Size(584, 192)
        Me.gexActivity.TabIndex = 1
        Me.gexActivity.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdEdit
        '
        Me.cmdEdit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEdit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEdit.Location = New System.Drawing.Point(138, 248)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(96, 25)
        Me.cmdEdit.TabIndex = 73
        Me.cmdEdit.Text = "Edit"
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.White
        Me.cmdAdd.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAdd.Location = New System.Drawing.Point(16, 248)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(96, 25)
        Me.cmdAdd.TabIndex = 72
        Me.cmdAdd.Text = "Add"
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(504, 248)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(96, 25)
        Me.cmdClose.TabIndex = 74
        Me.cmdClose.Text = "Close"
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.TransparentGradient
        Me.UiGroupBox1.Controls.Add(Me.cmdExportExcel)
        Me.UiGroupBox1.Controls.Add(Me.cmdPrint)
        Me.UiGroupBox1.Controls.Add(Me.lblCount)
        Me.UiGroupBox1.Controls.Add(Me.cmdAdd)
        Me.UiGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiGroupBox1.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(616, 286)
        Me.UiGroupBox1.TabIndex = 75
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(156, 16)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(304, 16)
        Me.lblCount.TabIndex = 299
        Me.lblCount.Text = "Activity Count"
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCount.Visible = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrint.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrint.Location = New System.Drawing.Point(260, 248)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(96, 25)
        Me.cmdPrint.TabIndex = 300
        Me.cmdPrint.Text = "Print"
        '
        'cmdExportExcel
        '
        Me.cmdExportExcel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExportExcel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportExcel.Location = New System.Drawing.Point(382, 248)
        Me.cmdExportExcel.Name = "cmdExportExcel"
        Me.cmdExportExcel.Size = New System.Drawing.Size(96, 25)
        Me.cmdExportExcel.TabIndex = 301
        Me.cmdExportExcel.Text = "Export to Excel"
        '
        'ActivityList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(616, 286)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.gexActivity)
        Me.Controls.Add(Me.UiGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ActivityList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Activities"
        CType(Me.gexActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
