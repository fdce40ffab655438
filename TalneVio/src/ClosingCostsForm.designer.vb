<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClosingCostsForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdSave = New SRCustomControls.SRButton
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdExportClosingCostsToExcel = New SRCustomControls.SRButton
        Me.txtTotalClosingCosts = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel41 = New SRCustomControls.SRLabel
        Me.cmdDeleteEntryFromClosingCosts = New SRCustomControls.SRButton
        Me.lblClosingCostsCount = New SRCustomControls.SRLabel
        Me.gexClosingCosts = New Janus.Windows.GridEX.GridEX
        Me.cmdExit = New SRCustomControls.SRButton
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gexClosingCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(135, 320)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 24)
        Me.cmdSave.TabIndex = 26
        Me.cmdSave.Text = "Save"
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.cmdExportClosingCostsToExcel)
        Me.gbBackground.Controls.Add(Me.txtTotalClosingCosts)
        Me.gbBackground.Controls.Add(Me.SrLabel41)
        Me.gbBackground.Controls.Add(Me.cmdDeleteEntryFromClosingCosts)
        Me.gbBackground.Controls.Add(Me.lblClosingCostsCount)
        Me.gbBackground.Controls.Add(Me.gexClosingCosts)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.cmdSave)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(430, 356)
        Me.gbBackground.TabIndex = 255
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdExportClosingCostsToExcel
        '
        Me.cmdExportClosingCostsToExcel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportClosingCostsToExcel.Location = New System.Drawing.Point(16, 284)
        Me.cmdExportClosingCostsToExcel.Name = "cmdExportClosingCostsToExcel"
        Me.cmdExportClosingCostsToExcel.Size = New System.Drawing.Size(100, 20)
        Me.cmdExportClosingCostsToExcel.TabIndex = 266
        Me.cmdExportClosingCostsToExcel.Text = "Export To Excel"
        '
        'txtTotalClosingCosts
        '
        Me.txtTotalClosingCosts.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalClosingCosts.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalClosingCosts.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTotalClosingCosts.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtTotalClosingCosts.ForeColor = System.Drawing.Color.Black
        Me.txtTotalClosingCosts.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtTotalClosingCosts.FormatString = "$#,##0;($#,##0)"
        Me.txtTotalClosingCosts.Location = New System.Drawing.Point(320, 256)
        Me.txtTotalClosingCosts.Name = "txtTotalClosingCosts"
        Me.txtTotalClosingCosts.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.ValueChanged
        Me.txtTotalClosingCosts.ReadOnly = True
        Me.txtTotalClosingCosts.Size = New System.Drawing.Size(92, 21)
        Me.txtTotalClosingCosts.TabIndex = 262
        Me.txtTotalClosingCosts.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTotalClosingCosts.Value = Nothing
        '
        'SrLabel41
        '
        Me.SrLabel41.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel41.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel41.ForeColor = System.Drawing.Color.Black
        Me.SrLabel41.Location = New System.Drawing.Point(180, 256)
        Me.SrLabel41.Name = "SrLabel41"
        Me.SrLabel41.Size = New System.Drawing.Size(136, 21)
        Me.SrLabel41.TabIndex = 263
        Me.SrLabel41.Text = "Total Closing Costs"
        Me.SrLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdDeleteEntryFromClosingCosts
        '
        Me.cmdDeleteEntryFromClosingCosts.Enabled = False
        Me.cmdDeleteEntryFromClosingCosts.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteEntryFromClosingCosts.Location = New System.Drawing.Point(16, 252)
        Me.cmdDeleteEntryFromClosingCosts.Name = "cmdDeleteEntryFromClosingCosts"
        Me.cmdDeleteEntryFromClosingCosts.Size = New System.Drawing.Size(94, 20)
        Me.cmdDeleteEntryFromClosingCosts.TabIndex = 256
        Me.cmdDeleteEntryFromClosingCosts.Text = "Delete Entry"
        '
        'lblClosingCostsCount
        '
        Me.lblClosingCostsCount.BackColor = System.Drawing.Color.Transparent
        Me.lblClosingCostsCount.ForeColor = System.Drawing.Color.Black
        Me.lblClosingCostsCount.Location = New System.Drawing.Point(15, 8)
        Me.lblClosingCostsCount.Name = "lblClosingCostsCount"
        Me.lblClosingCostsCount.Size = New System.Drawing.Size(404, 20)
        Me.lblClosingCostsCount.TabIndex = 259
        Me.lblClosingCostsCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gexClosingCosts
        '
        Me.gexClosingCosts.Location = New System.Drawing.Point(11, 28)
        Me.gexClosingCosts.Name = "gexClosingCosts"
        Me.gexClosingCosts.Size = New System.Drawing.Size(408, 220)
        Me.gexClosingCosts.TabIndex = 255
        Me.gexClosingCosts.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(223, 320)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(72, 25)
        Me.cmdExit.TabIndex = 27
        Me.cmdExit.Text = "Close"
        '
        'ClosingCostsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(430, 356)
        Me.Controls.Add(Me.gbBackground)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClosingCostsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Closing Costs - Expanded View"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gexClosingCosts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel41 As SRCustomControls.SRLabel
    Public WithEvents lblClosingCostsCount As SRCustomControls.SRLabel
    Friend WithEvents gexClosingCosts As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdExportClosingCostsToExcel As SRCustomControls.SRButton
    Friend WithEvents cmdDeleteEntryFromClosingCosts As SRCustomControls.SRButton
    Friend WithEvents txtTotalClosingCosts As SRCustomControls.SRTextBoxCurrency
End Class
