Partial Class TransBidListControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabelTitle1 As SRCustomControls.SRLabelTitle
    Friend WithEvents gexBids As Janus.Windows.GridEX.GridEX
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabelTitle1 = New SRCustomControls.SRLabelTitle
        Me.gexBids = New Janus.Windows.GridEX.GridEX
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.gexBids, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.UiGroupBox2.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.UiGroupBox2.Controls.Add(Me.SrLabelTitle1)
        Me.UiGroupBox2.Controls.Add(Me.gexBids)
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
        Me.SrLabelTitle1.Text = "Bids"
        Me.SrLabelTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gexBids
        '
        Me.gexBids.BackColor = System.Drawing.Color.WhiteSmoke
        Me.gexBids.BorderStyle = Janus.Windows.GridEX.BorderStyle.Etched
        Me.gexBids.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.gexBids.Location = New System.Drawing.Point(8, 40)
        Me.gexBids.Name = "gexBids"
        Me.gexBids.Size = New System.Drawing.Size(208, 210)
        Me.gexBids.TabIndex = 403
        Me.gexBids.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'TransBidListControl
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.UiGroupBox2)
        Me.Name = "TransBidListControl"
        Me.Size = New System.Drawing.Size(224, 312)
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        CType(Me.gexBids, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
