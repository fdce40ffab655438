<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomFieldPropSearchForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents FieldValueSearchContainerControl2 As TalneVio.FieldValueSearchContainerControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.FieldValueSearchContainerControl2 = New TalneVio.FieldValueSearchContainerControl
        Me.cmdExit = New SRCustomControls.SRButton
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.ControlLight
        Me.gbBackground.Controls.Add(Me.FieldValueSearchContainerControl2)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(424, 266)
        Me.gbBackground.TabIndex = 3
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'FieldValueSearchContainerControl2
        '
        Me.FieldValueSearchContainerControl2.AllowEdit = True
        Me.FieldValueSearchContainerControl2.BackColor = System.Drawing.Color.Transparent
        Me.FieldValueSearchContainerControl2.DataSource = Nothing
        Me.FieldValueSearchContainerControl2.IsAddNew = False
        Me.FieldValueSearchContainerControl2.Location = New System.Drawing.Point(17, 16)
        Me.FieldValueSearchContainerControl2.Name = "FieldValueSearchContainerControl2"
        Me.FieldValueSearchContainerControl2.RefreshLists = True
        Me.FieldValueSearchContainerControl2.Size = New System.Drawing.Size(390, 208)
        Me.FieldValueSearchContainerControl2.TabIndex = 413
        Me.FieldValueSearchContainerControl2.UseTabBackground = False
        '
        'cmdExit
        '
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(170, 236)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(84, 28)
        Me.cmdExit.TabIndex = 372
        Me.cmdExit.Text = "OK"
        '
        'CustomFieldPropSearchForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(424, 266)
        Me.ControlBox = False
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomFieldPropSearchForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Custom Fields"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
