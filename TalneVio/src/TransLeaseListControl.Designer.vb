<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransLeaseListControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabelTitle1 As SRCustomControls.SRLabelTitle
    Friend WithEvents gexOffers As Janus.Windows.GridEX.GridEX

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabelTitle1 = New SRCustomControls.SRLabelTitle
        Me.gexOffers = New Janus.Windows.GridEX.GridEX
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.gexOffers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.UiGroupBox2.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.ControlBorder
        Me.UiGroupBox2.Controls.Add(Me.SrLabelTitle1)
        Me.UiGroupBox2.Controls.Add(Me.gexOffers)
        Me.UiGroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(220, 304)
        Me.UiGroupBox2.TabIndex = 405
        Me.UiGroupBox2.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabelTitle1
        '
        Me.SrLabelTitle1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabelTitle1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SrLabelTitle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabelTitle1.ForeColor = System.Drawing.Color.Black
        Me.SrLabelTitle1.Location = New System.Drawing.Point(8, 16)
        Me.SrLabelTitle1.Name = "SrLabelTitle1"
        Me.SrLabelTitle1.Size = New System.Drawing.Size(208, 24)
        Me.SrLabelTitle1.TabIndex = 404
        Me.SrLabelTitle1.Text = "Offers"
        Me.SrLabelTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gexOffers
        '
        Me.gexOffers.BackColor = System.Drawing.Color.WhiteSmoke
        Me.gexOffers.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.gexOffers.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.gexOffers.Location = New System.Drawing.Point(8, 40)
        Me.gexOffers.Name = "gexOffers"
        Me.gexOffers.Size = New System.Drawing.Size(208, 210)
        Me.gexOffers.TabIndex = 403
        Me.gexOffers.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'TransLeaseListControl
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.UiGroupBox2)
        Me.Name = "TransLeaseListControl"
        Me.Size = New System.Drawing.Size(224, 312)
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        CType(Me.gexOffers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
