Partial Class frmAutoStatus
    Inherits SRCustomControls.SRForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpBrokerage As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblBrokerageBidReceived As SRCustomControls.SRLabel
    Friend WithEvents cmbBrokerageBidReceived As SRCustomControls.SRUIComboBox
    Friend WithEvents lblBrokerageBidSelected As SRCustomControls.SRLabel
    Friend WithEvents cmbBrokerageBidSelected As SRCustomControls.SRUIComboBox
    Friend WithEvents lblBrokerageBidIncome As SRCustomControls.SRLabel
    Friend WithEvents cmbBrokerageBidIncome As SRCustomControls.SRUIComboBox
    Friend WithEvents grpFinancing As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblFinancingQuoteReceived As SRCustomControls.SRLabel
    Friend WithEvents cmbFinancingQuoteReceived As SRCustomControls.SRUIComboBox
    Friend WithEvents lblFinancingQuoteSelected As SRCustomControls.SRLabel
    Friend WithEvents cmbFinancingQuoteSelected As SRCustomControls.SRUIComboBox
    Friend WithEvents lblFinancingQuoteIncome As SRCustomControls.SRLabel
    Friend WithEvents cmbFinancingQuoteIncome As SRCustomControls.SRUIComboBox
    Friend WithEvents grpLeasing As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblLeasingOfferReceived As SRCustomControls.SRLabel
    Friend WithEvents cmbLeasingOfferReceived As SRCustomControls.SRUIComboBox
    Friend WithEvents lblLeasingOfferSelected As SRCustomControls.SRLabel
    Friend WithEvents cmbLeasingOfferSelected As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpBrokerage = New Janus.Windows.EditControls.UIGroupBox
        Me.lblBrokerageBidReceived = New SRCustomControls.SRLabel
        Me.cmbBrokerageBidReceived = New SRCustomControls.SRUIComboBox
        Me.lblBrokerageBidSelected = New SRCustomControls.SRLabel
        Me.cmbBrokerageBidSelected = New SRCustomControls.SRUIComboBox
        Me.lblBrokerageBidIncome = New SRCustomControls.SRLabel
        Me.cmbBrokerageBidIncome = New SRCustomControls.SRUIComboBox
        Me.grpFinancing = New Janus.Windows.EditControls.UIGroupBox
        Me.lblFinancingQuoteReceived = New SRCustomControls.SRLabel
        Me.cmbFinancingQuoteReceived = New SRCustomControls.SRUIComboBox
        Me.lblFinancingQuoteSelected = New SRCustomControls.SRLabel
        Me.cmbFinancingQuoteSelected = New SRCustomControls.SRUIComboBox
        Me.lblFinancingQuoteIncome = New SRCustomControls.SRLabel
        Me.cmbFinancingQuoteIncome = New SRCustomControls.SRUIComboBox
        Me.grpLeasing = New Janus.Windows.EditControls.UIGroupBox
        Me.lblLeasingOfferReceived = New SRCustomControls.SRLabel
        Me.cmbLeasingOfferReceived = New SRCustomControls.SRUIComboBox
        Me.lblLeasingOfferSelected = New SRCustomControls.SRLabel
        Me.cmbLeasingOfferSelected = New SRCustomControls.SRUIComboBox
        Me.cmdSave = New SRCustomControls.SRButton
        Me.cmdClose = New SRCustomControls.SRButton
        CType(Me.grpBrokerage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFinancing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLeasing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBrokerage.SuspendLayout()
        Me.grpFinancing.SuspendLayout()
        Me.grpLeasing.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpBrokerage
        '
        Me.grpBrokerage.Controls.Add(Me.lblBrokerageBidReceived)
        Me.grpBrokerage.Controls.Add(Me.cmbBrokerageBidReceived)
        Me.grpBrokerage.Controls.Add(Me.lblBrokerageBidSelected)
        Me.grpBrokerage.Controls.Add(Me.cmbBrokerageBidSelected)
        Me.grpBrokerage.Controls.Add(Me.lblBrokerageBidIncome)
        Me.grpBrokerage.Controls.Add(Me.cmbBrokerageBidIncome)
        Me.grpBrokerage.Location = New System.Drawing.Point(8, 8)
        Me.grpBrokerage.Name = "grpBrokerage"
        Me.grpBrokerage.Size = New System.Drawing.Size(384, 100)
        Me.grpBrokerage.TabIndex = 0
        Me.grpBrokerage.Text = "Brokerage deals"
        '
        'lblBrokerageBidReceived
        '
        Me.lblBrokerageBidReceived.Location = New System.Drawing.Point(8, 22)
        Me.lblBrokerageBidReceived.Name = "lblBrokerageBidReceived"
        Me.lblBrokerageBidReceived.Size = New System.Drawing.Size(160, 16)
        Me.lblBrokerageBidReceived.TabIndex = 0
        Me.lblBrokerageBidReceived.Text = "When a bid is received:"
        '
        'cmbBrokerageBidReceived
        '
        Me.cmbBrokerageBidReceived.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbBrokerageBidReceived.Location = New System.Drawing.Point(176, 20)
        Me.cmbBrokerageBidReceived.Name = "cmbBrokerageBidReceived"
        Me.cmbBrokerageBidReceived.Size = New System.Drawing.Size(200, 20)
        Me.cmbBrokerageBidReceived.TabIndex = 1
        '
        'lblBrokerageBidSelected
        '
        Me.lblBrokerageBidSelected.Location = New System.Drawing.Point(8, 46)
        Me.lblBrokerageBidSelected.Name = "lblBrokerageBidSelected"
        Me.lblBrokerageBidSelected.Size = New System.Drawing.Size(160, 16)
        Me.lblBrokerageBidSelected.TabIndex = 2
        Me.lblBrokerageBidSelected.Text = "When a bid is selected:"
        '
        'cmbBrokerageBidSelected
        '
        Me.cmbBrokerageBidSelected.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbBrokerageBidSelected.Location = New System.Drawing.Point(176, 44)
        Me.cmbBrokerageBidSelected.Name = "cmbBrokerageBidSelected"
        Me.cmbBrokerageBidSelected.Size = New System.Drawing.Size(200, 20)
        Me.cmbBrokerageBidSelected.TabIndex = 3
        '
        'lblBrokerageBidIncome
        '
        Me.lblBrokerageBidIncome.Location = New System.Drawing.Point(8, 70)
        Me.lblBrokerageBidIncome.Name = "lblBrokerageBidIncome"
        Me.lblBrokerageBidIncome.Size = New System.Drawing.Size(160, 16)
        Me.lblBrokerageBidIncome.TabIndex = 4
        Me.lblBrokerageBidIncome.Text = "When income is entered:"
        '
        'cmbBrokerageBidIncome
        '
        Me.cmbBrokerageBidIncome.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbBrokerageBidIncome.Location = New System.Drawing.Point(176, 68)
        Me.cmbBrokerageBidIncome.Name = "cmbBrokerageBidIncome"
        Me.cmbBrokerageBidIncome.Size = New System.Drawing.Size(200, 20)
        Me.cmbBrokerageBidIncome.TabIndex = 5
        '
        'grpFinancing
        '
        Me.grpFinancing.Controls.Add(Me.lblFinancingQuoteReceived)
        Me.grpFinancing.Controls.Add(Me.cmbFinancingQuoteReceived)
        Me.grpFinancing.Controls.Add(Me.lblFinancingQuoteSelected)
        Me.grpFinancing.Controls.Add(Me.cmbFinancingQuoteSelected)
        Me.grpFinancing.Controls.Add(Me.lblFinancingQuoteIncome)
        Me.grpFinancing.Controls.Add(Me.cmbFinancingQuoteIncome)
        Me.grpFinancing.Location = New System.Drawing.Point(8, 116)
        Me.grpFinancing.Name = "grpFinancing"
        Me.grpFinancing.Size = New System.Drawing.Size(384, 100)
        Me.grpFinancing.TabIndex = 1
        Me.grpFinancing.Text = "Financing deals"
        '
        'lblFinancingQuoteReceived
        '
        Me.lblFinancingQuoteReceived.Location = New System.Drawing.Point(8, 22)
        Me.lblFinancingQuoteReceived.Name = "lblFinancingQuoteReceived"
        Me.lblFinancingQuoteReceived.Size = New System.Drawing.Size(160, 16)
        Me.lblFinancingQuoteReceived.TabIndex = 0
        Me.lblFinancingQuoteReceived.Text = "When a quote is received:"
        '
        'cmbFinancingQuoteReceived
        '
        Me.cmbFinancingQuoteReceived.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbFinancingQuoteReceived.Location = New System.Drawing.Point(176, 20)
        Me.cmbFinancingQuoteReceived.Name = "cmbFinancingQuoteReceived"
        Me.cmbFinancingQuoteReceived.Size = New System.Drawing.Size(200, 20)
        Me.cmbFinancingQuoteReceived.TabIndex = 1
        '
        'lblFinancingQuoteSelected
        '
        Me.lblFinancingQuoteSelected.Location = New System.Drawing.Point(8, 46)
        Me.lblFinancingQuoteSelected.Name = "lblFinancingQuoteSelected"
        Me.lblFinancingQuoteSelected.Size = New System.Drawing.Size(160, 16)
        Me.lblFinancingQuoteSelected.TabIndex = 2
        Me.lblFinancingQuoteSelected.Text = "When a quote is selected:"
        '
        'cmbFinancingQuoteSelected
        '
        Me.cmbFinancingQuoteSelected.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbFinancingQuoteSelected.Location = New System.Drawing.Point(176, 44)
        Me.cmbFinancingQuoteSelected.Name = "cmbFinancingQuoteSelected"
        Me.cmbFinancingQuoteSelected.Size = New System.Drawing.Size(200, 20)
        Me.cmbFinancingQuoteSelected.TabIndex = 3
        '
        'lblFinancingQuoteIncome
        '
        Me.lblFinancingQuoteIncome.Location = New System.Drawing.Point(8, 70)
        Me.lblFinancingQuoteIncome.Name = "lblFinancingQuoteIncome"
        Me.lblFinancingQuoteIncome.Size = New System.Drawing.Size(160, 16)
        Me.lblFinancingQuoteIncome.TabIndex = 4
        Me.lblFinancingQuoteIncome.Text = "When income is entered:"
        '
        'cmbFinancingQuoteIncome
        '
        Me.cmbFinancingQuoteIncome.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbFinancingQuoteIncome.Location = New System.Drawing.Point(176, 68)
        Me.cmbFinancingQuoteIncome.Name = "cmbFinancingQuoteIncome"
        Me.cmbFinancingQuoteIncome.Size = New System.Drawing.Size(200, 20)
        Me.cmbFinancingQuoteIncome.TabIndex = 5
        '
        'grpLeasing
        '
        Me.grpLeasing.Controls.Add(Me.lblLeasingOfferReceived)
        Me.grpLeasing.Controls.Add(Me.cmbLeasingOfferReceived)
        Me.grpLeasing.Controls.Add(Me.lblLeasingOfferSelected)
        Me.grpLeasing.Controls.Add(Me.cmbLeasingOfferSelected)
        Me.grpLeasing.Location = New System.Drawing.Point(8, 224)
        Me.grpLeasing.Name = "grpLeasing"
        Me.grpLeasing.Size = New System.Drawing.Size(384, 76)
        Me.grpLeasing.TabIndex = 2
        Me.grpLeasing.Text = "Leasing deals"
        '
        'lblLeasingOfferReceived
        '
        Me.lblLeasingOfferReceived.Location = New System.Drawing.Point(8, 22)
        Me.lblLeasingOfferReceived.Name = "lblLeasingOfferReceived"
        Me.lblLeasingOfferReceived.Size = New System.Drawing.Size(160, 16)
        Me.lblLeasingOfferReceived.TabIndex = 0
        Me.lblLeasingOfferReceived.Text = "When an offer is received:"
        '
        'cmbLeasingOfferReceived
        '
        Me.cmbLeasingOfferReceived.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbLeasingOfferReceived.Location = New System.Drawing.Point(176, 20)
        Me.cmbLeasingOfferReceived.Name = "cmbLeasingOfferReceived"
        Me.cmbLeasingOfferReceived.Size = New System.Drawing.Size(200, 20)
        Me.cmbLeasingOfferReceived.TabIndex = 1
        '
        'lblLeasingOfferSelected
        '
        Me.lblLeasingOfferSelected.Location = New System.Drawing.Point(8, 46)
        Me.lblLeasingOfferSelected.Name = "lblLeasingOfferSelected"
        Me.lblLeasingOfferSelected.Size = New System.Drawing.Size(160, 16)
        Me.lblLeasingOfferSelected.TabIndex = 2
        Me.lblLeasingOfferSelected.Text = "When an offer is selected:"
        '
        'cmbLeasingOfferSelected
        '
        Me.cmbLeasingOfferSelected.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbLeasingOfferSelected.Location = New System.Drawing.Point(176, 44)
        Me.cmbLeasingOfferSelected.Name = "cmbLeasingOfferSelected"
        Me.cmbLeasingOfferSelected.Size = New System.Drawing.Size(200, 20)
        Me.cmbLeasingOfferSelected.TabIndex = 3
        '
        'cmdSave
        '
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(236, 308)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 24)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "&Save"
        '
        'cmdClose
        '
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(317, 308)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 24)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "&Close"
        '
        'frmAutoStatus
        '
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(400, 340)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.grpLeasing)
        Me.Controls.Add(Me.grpFinancing)
        Me.Controls.Add(Me.grpBrokerage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutoStatus"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Automatic Deal Status"
        CType(Me.grpBrokerage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFinancing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLeasing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBrokerage.ResumeLayout(False)
        Me.grpFinancing.ResumeLayout(False)
        Me.grpLeasing.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
