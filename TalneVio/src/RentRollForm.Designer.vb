<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RentRollForm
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
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdDeleteUnitFromRentRoll As SRCustomControls.SRButton
    Public WithEvents lblRentRollCount As SRCustomControls.SRLabel
    Friend WithEvents gexRentRoll As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdExportRentRollToExcel As SRCustomControls.SRButton
    Friend WithEvents txtAdditionalRentalIncome As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel46 As SRCustomControls.SRLabel
    Friend WithEvents txtTotalRentalIncome As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel41 As SRCustomControls.SRLabel
    Friend WithEvents txtTotalRentRoll As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel44 As SRCustomControls.SRLabel
    Friend WithEvents cmdImportFromExcel As SRCustomControls.SRButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdSave = New SRCustomControls.SRButton
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdImportFromExcel = New SRCustomControls.SRButton
        Me.cmdExportRentRollToExcel = New SRCustomControls.SRButton
        Me.txtAdditionalRentalIncome = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel46 = New SRCustomControls.SRLabel
        Me.txtTotalRentalIncome = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel41 = New SRCustomControls.SRLabel
        Me.txtTotalRentRoll = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel44 = New SRCustomControls.SRLabel
        Me.cmdDeleteUnitFromRentRoll = New SRCustomControls.SRButton
        Me.lblRentRollCount = New SRCustomControls.SRLabel
        Me.gexRentRoll = New Janus.Windows.GridEX.GridEX
        Me.cmdExit = New SRCustomControls.SRButton
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gexRentRoll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.Enabled = False
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(328, 320)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 25)
        Me.cmdSave.TabIndex = 26
        Me.cmdSave.Text = "Save"
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.cmdImportFromExcel)
        Me.gbBackground.Controls.Add(Me.cmdExportRentRollToExcel)
        Me.gbBackground.Controls.Add(Me.txtAdditionalRentalIncome)
        Me.gbBackground.Controls.Add(Me.SrLabel46)
        Me.gbBackground.Controls.Add(Me.txtTotalRentalIncome)
        Me.gbBackground.Controls.Add(Me.SrLabel41)
        Me.gbBackground.Controls.Add(Me.txtTotalRentRoll)
        Me.gbBackground.Controls.Add(Me.SrLabel44)
        Me.gbBackground.Controls.Add(Me.cmdDeleteUnitFromRentRoll)
        Me.gbBackground.Controls.Add(Me.lblRentRollCount)
        Me.gbBackground.Controls.Add(Me.gexRentRoll)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.cmdSave)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(330, 268)
        Me.gbBackground.TabIndex = 255
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdImportFromExcel
        '
        Me.cmdImportFromExcel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdImportFromExcel.Location = New System.Drawing.Point(15, 307)
        Me.cmdImportFromExcel.Name = "cmdImportFromExcel"
        Me.cmdImportFromExcel.Size = New System.Drawing.Size(121, 20)
        Me.cmdImportFromExcel.TabIndex = 266
        Me.cmdImportFromExcel.Text = "Import From Excel"
        '
        'cmdExportRentRollToExcel
        '
        Me.cmdExportRentRollToExcel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportRentRollToExcel.Location = New System.Drawing.Point(16, 328)
        Me.cmdExportRentRollToExcel.Name = "cmdExportRentRollToExcel"
        Me.cmdExportRentRollToExcel.Size = New System.Drawing.Size(120, 20)
        Me.cmdExportRentRollToExcel.TabIndex = 267
        Me.cmdExportRentRollToExcel.Text = "Export To Excel"
        '
        'txtAdditionalRentalIncome
        '
        Me.txtAdditionalRentalIncome.AutoScroll = False
        Me.txtAdditionalRentalIncome.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAdditionalRentalIncome.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAdditionalRentalIncome.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtAdditionalRentalIncome.BackColor = System.Drawing.Color.White
        Me.txtAdditionalRentalIncome.EditMode = Janus.Windows.GridEX.NumericEditMode.Currency
        Me.txtAdditionalRentalIncome.ForeColor = System.Drawing.Color.Black
        Me.txtAdditionalRentalIncome.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtAdditionalRentalIncome.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtAdditionalRentalIncome.Location = New System.Drawing.Point(700, 276)
        Me.txtAdditionalRentalIncome.Name = "txtAdditionalRentalIncome"
        Me.txtAdditionalRentalIncome.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.SetToDBNull
        Me.txtAdditionalRentalIncome.Size = New System.Drawing.Size(92, 21)
        Me.txtAdditionalRentalIncome.TabIndex = 264
        Me.txtAdditionalRentalIncome.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtAdditionalRentalIncome.Value = Nothing
        '
        'SrLabel46
        '
        Me.SrLabel46.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel46.ForeColor = System.Drawing.Color.Black
        Me.SrLabel46.Location = New System.Drawing.Point(540, 276)
        Me.SrLabel46.Name = "SrLabel46"
        Me.SrLabel46.Size = New System.Drawing.Size(156, 21)
        Me.SrLabel46.TabIndex = 265
        Me.SrLabel46.Text = "Additional Rental Income"
        Me.SrLabel46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalRentalIncome
        '
        Me.txtTotalRentalIncome.AutoScroll = False
        Me.txtTotalRentalIncome.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalRentalIncome.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalRentalIncome.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalRentalIncome.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTotalRentalIncome.EditMode = Janus.Windows.GridEX.NumericEditMode.Currency
        Me.txtTotalRentalIncome.ForeColor = System.Drawing.Color.Black
        Me.txtTotalRentalIncome.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtTotalRentalIncome.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtTotalRentalIncome.Location = New System.Drawing.Point(700, 300)
        Me.txtTotalRentalIncome.Name = "txtTotalRentalIncome"
        Me.txtTotalRentalIncome.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.SetToDBNull
        Me.txtTotalRentalIncome.ReadOnly = True
        Me.txtTotalRentalIncome.Size = New System.Drawing.Size(92, 21)
        Me.txtTotalRentalIncome.TabIndex = 262
        Me.txtTotalRentalIncome.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTotalRentalIncome.Value = Nothing
        '
        'SrLabel41
        '
        Me.SrLabel41.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel41.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel41.ForeColor = System.Drawing.Color.Black
        Me.SrLabel41.Location = New System.Drawing.Point(560, 300)
        Me.SrLabel41.Name = "SrLabel41"
        Me.SrLabel41.Size = New System.Drawing.Size(136, 21)
        Me.SrLabel41.TabIndex = 263
        Me.SrLabel41.Text = "Total Rental Income"
        Me.SrLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalRentRoll
        '
        Me.txtTotalRentRoll.AutoScroll = False
        Me.txtTotalRentRoll.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalRentRoll.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalRentRoll.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalRentRoll.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTotalRentRoll.EditMode = Janus.Windows.GridEX.NumericEditMode.Currency
        Me.txtTotalRentRoll.ForeColor = System.Drawing.Color.Black
        Me.txtTotalRentRoll.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtTotalRentRoll.FormatString = "$#,##0.00;($#,##0.00)"
        Me.txtTotalRentRoll.Location = New System.Drawing.Point(700, 252)
        Me.txtTotalRentRoll.Name = "txtTotalRentRoll"
        Me.txtTotalRentRoll.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.SetToDBNull
        Me.txtTotalRentRoll.ReadOnly = True
        Me.txtTotalRentRoll.Size = New System.Drawing.Size(92, 21)
        Me.txtTotalRentRoll.TabIndex = 260
        Me.txtTotalRentRoll.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTotalRentRoll.Value = Nothing
        '
        'SrLabel44
        '
        Me.SrLabel44.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel44.ForeColor = System.Drawing.Color.Black
        Me.SrLabel44.Location = New System.Drawing.Point(544, 252)
        Me.SrLabel44.Name = "SrLabel44"
        Me.SrLabel44.Size = New System.Drawing.Size(152, 21)
        Me.SrLabel44.TabIndex = 261
        Me.SrLabel44.Text = "Total Rent As Per Above"
        Me.SrLabel44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdDeleteUnitFromRentRoll
        '
        Me.cmdDeleteUnitFromRentRoll.Enabled = False
        Me.cmdDeleteUnitFromRentRoll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteUnitFromRentRoll.Location = New System.Drawing.Point(16, 252)
        Me.cmdDeleteUnitFromRentRoll.Name = "cmdDeleteUnitFromRentRoll"
        Me.cmdDeleteUnitFromRentRoll.Size = New System.Drawing.Size(94, 20)
        Me.cmdDeleteUnitFromRentRoll.TabIndex = 256
        Me.cmdDeleteUnitFromRentRoll.Text = "Delete Unit"
        '
        'lblRentRollCount
        '
        Me.lblRentRollCount.BackColor = System.Drawing.Color.Transparent
        Me.lblRentRollCount.ForeColor = System.Drawing.Color.Black
        Me.lblRentRollCount.Location = New System.Drawing.Point(12, 8)
        Me.lblRentRollCount.Name = "lblRentRollCount"
        Me.lblRentRollCount.Size = New System.Drawing.Size(780, 20)
        Me.lblRentRollCount.TabIndex = 259
        Me.lblRentRollCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gexRentRoll
        '
        Me.gexRentRoll.Location = New System.Drawing.Point(8, 28)
        Me.gexRentRoll.Name = "gexRentRoll"
        Me.gexRentRoll.Size = New System.Drawing.Size(788, 220)
        Me.gexRentRoll.TabIndex = 255
        Me.gexRentRoll.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(409, 320)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(72, 25)
        Me.cmdExit.TabIndex = 27
        Me.cmdExit.Text = "Close"
        '
        'RentRollForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(802, 356)
        Me.Controls.Add(Me.gbBackground)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RentRollForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rent Roll - Expanded View"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gexRentRoll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
