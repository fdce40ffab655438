Partial Class NotificationForm
    Inherits SRCustomControls.SRForm

    Friend WithEvents cmdSnoozeAll As SRCustomControls.SRButton
    Friend WithEvents lblTitle As SRCustomControls.SRLabel
    Friend WithEvents cmdDismiss As SRCustomControls.SRButton
    Friend WithEvents cmdApprove As SRCustomControls.SRButton
    Friend WithEvents lblNotes As SRCustomControls.SRLabel
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents cmdAddToMyDeals As SRCustomControls.SRButton
    Friend WithEvents cmbSnoozeTime As SRCustomControls.SRUIComboBox
    Friend WithEvents gexDeals As Janus.Windows.GridEX.GridEX
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdOpenSetup As SRCustomControls.SRButton
    Friend WithEvents cmdSnooze As SRCustomControls.SRButton
    Friend WithEvents cmdOpenItem As SRCustomControls.SRButton
    Friend WithEvents cmdDismissAll As SRCustomControls.SRButton
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel

    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(NotificationForm))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdOpenSetup = New SRCustomControls.SRButton
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.lblNotes = New SRCustomControls.SRLabel
        Me.cmdSnoozeAll = New SRCustomControls.SRButton
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.cmbSnoozeTime = New SRCustomControls.SRUIComboBox
        Me.cmdSnooze = New SRCustomControls.SRButton
        Me.cmdOpenItem = New SRCustomControls.SRButton
        Me.cmdDismissAll = New SRCustomControls.SRButton
        Me.cmdDismiss = New SRCustomControls.SRButton
        Me.lblTitle = New SRCustomControls.SRLabel
        Me.gexDeals = New Janus.Windows.GridEX.GridEX
        Me.cmdApprove = New SRCustomControls.SRButton
        Me.cmdAddToMyDeals = New SRCustomControls.SRButton
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.gexDeals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.ControlContainer
        Me.BackPanel.Controls.Add(Me.cmdOpenSetup)
        Me.BackPanel.Controls.Add(Me.SrLabel2)
        Me.BackPanel.Controls.Add(Me.lblNotes)
        Me.BackPanel.Controls.Add(Me.cmdSnoozeAll)
        Me.BackPanel.Controls.Add(Me.SrLabel1)
        Me.BackPanel.Controls.Add(Me.cmbSnoozeTime)
        Me.BackPanel.Controls.Add(Me.cmdSnooze)
        Me.BackPanel.Controls.Add(Me.cmdOpenItem)
        Me.BackPanel.Controls.Add(Me.cmdDismissAll)
        Me.BackPanel.Controls.Add(Me.cmdDismiss)
        Me.BackPanel.Controls.Add(Me.lblTitle)
        Me.BackPanel.Controls.Add(Me.gexDeals)
        Me.BackPanel.Controls.Add(Me.cmdApprove)
        Me.BackPanel.Controls.Add(Me.cmdAddToMyDeals)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(858, 442)
        Me.BackPanel.TabIndex = 504
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdOpenSetup
        '
        Me.cmdOpenSetup.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOpenSetup.Location = New System.Drawing.Point(256, 168)
        Me.cmdOpenSetup.Name = "cmdOpenSetup"
        Me.cmdOpenSetup.Size = New System.Drawing.Size(76, 24)
        Me.cmdOpenSetup.TabIndex = 556
        Me.cmdOpenSetup.Text = "Open Setup"
        Me.cmdOpenSetup.Visible = False
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(42, 230)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(38, 11)
        Me.SrLabel2.TabIndex = 557
        Me.SrLabel2.Text = "Notes:"
        '
        'lblNotes
        '
        Me.lblNotes.BackColor = System.Drawing.Color.Transparent
        Me.lblNotes.ForeColor = System.Drawing.Color.Black
        Me.lblNotes.Location = New System.Drawing.Point(42, 245)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(775, 64)
        Me.lblNotes.TabIndex = 555
        '
        'cmdSnoozeAll
        '
        Me.cmdSnoozeAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSnoozeAll.Location = New System.Drawing.Point(768, 198)
        Me.cmdSnoozeAll.Name = "cmdSnoozeAll"
        Me.cmdSnoozeAll.Size = New System.Drawing.Size(76, 24)
        Me.cmdSnoozeAll.TabIndex = 553
        Me.cmdSnoozeAll.Text = "Snooze All"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(72, 202)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(216, 16)
        Me.SrLabel1.TabIndex = 549
        Me.SrLabel1.Text = "Click Snooze to be reminded again in:"
        '
        'cmbSnoozeTime
        '
        Me.cmbSnoozeTime.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSnoozeTime.Location = New System.Drawing.Point(288, 200)
        Me.cmbSnoozeTime.Name = "cmbSnoozeTime"
        Me.cmbSnoozeTime.Size = New System.Drawing.Size(352, 20)
        Me.cmbSnoozeTime.TabIndex = 548
        '
        'cmdSnooze
        '
        Me.cmdSnooze.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSnooze.Location = New System.Drawing.Point(680, 198)
        Me.cmdSnooze.Name = "cmdSnooze"
        Me.cmdSnooze.Size = New System.Drawing.Size(76, 24)
        Me.cmdSnooze.TabIndex = 547
        Me.cmdSnooze.Text = "Snooze"
        '
        'cmdOpenItem
        '
        Me.cmdOpenItem.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOpenItem.Location = New System.Drawing.Point(9, 168)
        Me.cmdOpenItem.Name = "cmdOpenItem"
        Me.cmdOpenItem.Size = New System.Drawing.Size(76, 24)
        Me.cmdOpenItem.TabIndex = 546
        Me.cmdOpenItem.Text = "Open Item"
        '
        'cmdDismissAll
        '
        Me.cmdDismissAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDismissAll.Location = New System.Drawing.Point(768, 168)
        Me.cmdDismissAll.Name = "cmdDismissAll"
        Me.cmdDismissAll.Size = New System.Drawing.Size(76, 24)
        Me.cmdDismissAll.TabIndex = 545
        Me.cmdDismissAll.Text = "Dismiss All"
        '
        'cmdDismiss
        '
        Me.cmdDismiss.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDismiss.Location = New System.Drawing.Point(680, 168)
        Me.cmdDismiss.Name = "cmdDismiss"
        Me.cmdDismiss.Size = New System.Drawing.Size(76, 24)
        Me.cmdDismiss.TabIndex = 544
        Me.cmdDismiss.Text = "Dismiss"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(197, 16)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(464, 24)
        Me.lblTitle.TabIndex = 543
        Me.lblTitle.Text = "The following deals have been approved:"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gexDeals
        '
        Me.gexDeals.AllowColumnDrag = False
        Me.gexDeals.AutomaticSort = False
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""Selector""" & _
            "><Key>Selector</Key><Position>0</Position><Width>20</Width><ActAsSelector>True<" & _
            "/ActAsSelector></Column0></Columns><GroupCondition ID="""" /></RootTable></GridEX" & _
            "LayoutData>"
        Me.gexDeals.DesignTimeLayout = GridEXLayout1
        Me.gexDeals.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexDeals.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexDeals.GroupByBoxVisible = False
        Me.gexDeals.Location = New System.Drawing.Point(5, 40)
        Me.gexDeals.Name = "gexDeals"
        Me.gexDeals.Size = New System.Drawing.Size(848, 120)
        Me.gexDeals.TabIndex = 0
        '
        'cmdApprove
        '
        Me.cmdApprove.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdApprove.Location = New System.Drawing.Point(104, 168)
        Me.cmdApprove.Name = "cmdApprove"
        Me.cmdApprove.Size = New System.Drawing.Size(112, 24)
        Me.cmdApprove.TabIndex = 550
        Me.cmdApprove.Text = "Approve Selected"
        '
        'cmdAddToMyDeals
        '
        Me.cmdAddToMyDeals.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddToMyDeals.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddToMyDeals.Location = New System.Drawing.Point(104, 168)
        Me.cmdAddToMyDeals.Name = "cmdAddToMyDeals"
        Me.cmdAddToMyDeals.Size = New System.Drawing.Size(136, 24)
        Me.cmdAddToMyDeals.TabIndex = 551
        Me.cmdAddToMyDeals.Text = "Add to My Transactions"
        '
        'NotificationForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(858, 320)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "NotificationForm"
        Me.Text = "Notification "
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.gexDeals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
