Partial Class frmLogos
    Inherits SRCustomControls.SRForm

    Friend WithEvents LogoPicControl As TalneVio.PictureControl
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LogoPicControl = New TalneVio.PictureControl
        Me.SuspendLayout()
        '
        'LogoPicControl
        '
        Me.LogoPicControl.AllowEdit = True
        Me.LogoPicControl.BackColor = System.Drawing.Color.Transparent
        Me.LogoPicControl.DataSource = Nothing
        Me.LogoPicControl.DocumentsControlHeight = CType(368, Object)
        Me.LogoPicControl.DocumentsControlWidth = CType(584, Object)
        Me.LogoPicControl.GridExHeight = CType(140, Object)
        Me.LogoPicControl.GridExWidth = CType(392, Object)
        Me.LogoPicControl.IsAddNew = False
        Me.LogoPicControl.Location = New System.Drawing.Point(8, 8)
        Me.LogoPicControl.Name = "LogoPicControl"
        Me.LogoPicControl.PicturePreviewLeft = CType(120, Object)
        Me.LogoPicControl.PicturePreviewTop = CType(218, Object)
        Me.LogoPicControl.RefreshLists = True
        Me.LogoPicControl.Size = New System.Drawing.Size(584, 368)
        Me.LogoPicControl.TabIndex = 0
        Me.LogoPicControl.UniqueCode = CType(0, Long)
        Me.LogoPicControl.UseTabBackground = False
        '
        'frmLogos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(432, 326)
        Me.Controls.Add(Me.LogoPicControl)
        Me.Name = "frmLogos"
        Me.Text = "Company Logos"
        Me.ResumeLayout(False)

    End Sub

End Class
