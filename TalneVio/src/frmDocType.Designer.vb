<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocType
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
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents rbReport As SRCustomControls.SRRadioButton
    Friend WithEvents rbFax As SRCustomControls.SRRadioButton
    Friend WithEvents rbTemplate As SRCustomControls.SRRadioButton
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents cmdCancel As SRCustomControls.SRButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.rbReport = New SRCustomControls.SRRadioButton
        Me.rbFax = New SRCustomControls.SRRadioButton
        Me.rbTemplate = New SRCustomControls.SRRadioButton
        Me.cmdOK = New SRCustomControls.SRButton
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.SuspendLayout()
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(45, 16)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(168, 16)
        Me.SrLabel2.TabIndex = 1
        Me.SrLabel2.Text = "Please select logo usage:"
        '
        'rbReport
        '
        Me.rbReport.BackColor = System.Drawing.Color.Transparent
        Me.rbReport.Location = New System.Drawing.Point(77, 48)
        Me.rbReport.Name = "rbReport"
        Me.rbReport.Size = New System.Drawing.Size(104, 23)
        Me.rbReport.TabIndex = 2
        Me.rbReport.Text = "Report"
        '
        'rbFax
        '
        Me.rbFax.BackColor = System.Drawing.Color.Transparent
        Me.rbFax.Location = New System.Drawing.Point(77, 80)
        Me.rbFax.Name = "rbFax"
        Me.rbFax.Size = New System.Drawing.Size(104, 23)
        Me.rbFax.TabIndex = 3
        Me.rbFax.Text = "Fax"
        '
        'rbTemplate
        '
        Me.rbTemplate.BackColor = System.Drawing.Color.Transparent
        Me.rbTemplate.Location = New System.Drawing.Point(77, 112)
        Me.rbTemplate.Name = "rbTemplate"
        Me.rbTemplate.Size = New System.Drawing.Size(104, 23)
        Me.rbTemplate.TabIndex = 4
        Me.rbTemplate.Text = "Template"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOK.Location = New System.Drawing.Point(24, 152)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 11
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(136, 152)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "Cancel"
        '
        'frmDocType
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(258, 192)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.rbTemplate)
        Me.Controls.Add(Me.rbFax)
        Me.Controls.Add(Me.rbReport)
        Me.Controls.Add(Me.SrLabel2)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDocType"
        Me.Text = "Logo Type"
        Me.ResumeLayout(False)

    End Sub

End Class
