<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransFinanceListControl
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        
    End Sub
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabelTitle1 As SRCustomControls.SRLabelTitle
    Friend WithEvents gexQuotes As Janus.Windows.GridEX.GridEX

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.SrLabelTitle1 = New SRCustomControls.SRLabelTitle()
        Me.gexQuotes = New Janus.Windows.GridEX.GridEX()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.gexQuotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.UiGroupBox1.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.UiGroupBox1.Controls.Add(Me.SrLabelTitle1)
        Me.UiGroupBox1.Controls.Add(Me.gexQuotes)
        Me.UiGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(220, 304)
        Me.UiGroupBox1.TabIndex = 406
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabelTitle1
        '
        Me.SrLabelTitle1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabelTitle1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SrLabelTitle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabelTitle1.ForeColor = System.Drawing.Color.Black
        Me.SrLabelTitle1.Location = New System.Drawing.Point(7, 12)
        Me.SrLabelTitle1.Name = "SrLabelTitle1"
        Me.SrLabelTitle1.Size = New System.Drawing.Size(208, 24)
        Me.SrLabelTitle1.TabIndex = 406
        Me.SrLabelTitle1.Text = "Quotes"
        Me.SrLabelTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gexQuotes
        '
        Me.gexQuotes.AllowColumnDrag = False
        Me.gexQuotes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.gexQuotes.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
        Me.gexQuotes.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.gexQuotes.Location = New System.Drawing.Point(7, 36)
        Me.gexQuotes.Name = "gexQuotes"
        Me.gexQuotes.Size = New System.Drawing.Size(208, 210)
        Me.gexQuotes.TabIndex = 405
        Me.gexQuotes.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'TransFinanceListControl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.UiGroupBox1)
        Me.Name = "TransFinanceListControl"
        Me.Size = New System.Drawing.Size(220, 305)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.gexQuotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
