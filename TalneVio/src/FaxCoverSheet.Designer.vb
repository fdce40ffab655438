<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FaxCoverSheet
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

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents lblTo As SRCustomControls.SRLabel
    Friend WithEvents lblTitle As SRCustomControls.SRLabelTitle
    Public WithEvents lblUserAddress As SRCustomControls.SRLabel
    Public WithEvents lblFrom As SRCustomControls.SRLabel
    Public WithEvents lblRe As SRCustomControls.SRLabel
    Public WithEvents lblPhone As SRCustomControls.SRLabel
    Public WithEvents lblFax As SRCustomControls.SRLabel
    Public WithEvents lblUserEmail As SRCustomControls.SRLabel
    Public WithEvents lblUserPhone As SRCustomControls.SRLabel
    Public WithEvents lblUserFax As SRCustomControls.SRLabel
    Public WithEvents lblCC As SRCustomControls.SRLabel
    Public WithEvents lblDate As SRCustomControls.SRLabel
    Public WithEvents lblPages As SRCustomControls.SRLabel
    Public WithEvents txtFax As SRCustomControls.SRTextBox
    Public WithEvents txtPages As SRCustomControls.SRTextBox
    Public WithEvents txtRe As SRCustomControls.SRTextBox
    Public WithEvents txtPhone As SRCustomControls.SRTextBox
    Public WithEvents txtUserAddress As SRCustomControls.SRTextBox
    Public WithEvents txtCC As SRCustomControls.SRTextBox
    Public WithEvents txtUserEmail As SRCustomControls.SRTextBox
    Public WithEvents txtUserFax As SRCustomControls.SRTextBox
    Public WithEvents txtUserPhone As SRCustomControls.SRTextBox
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    Friend WithEvents cmdPrint As SRCustomControls.SRButton
    Friend WithEvents cmdSpellCheck As SRCustomControls.SRButton
    Public WithEvents txtDate As SRCustomControls.SRTextBox
    Public WithEvents cmbTo As SRCustomControls.SRUIComboBox
    Friend WithEvents chkUrgent As SRCustomControls.SRCheckBox
    Friend WithEvents chkForReview As SRCustomControls.SRCheckBox
    Friend WithEvents chkPleaseComment As SRCustomControls.SRCheckBox
    Friend WithEvents chkPleaseReply As SRCustomControls.SRCheckBox
    Public WithEvents txtNotes2 As SRCustomControls.SRTextBox
    Friend WithEvents txtNotes As SRCustomControls.SRTextBoxWinForm
    Public WithEvents cmbFrom As SRCustomControls.SRUIComboBox
    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmbFrom = New SRCustomControls.SRUIComboBox
        Me.txtNotes = New SRCustomControls.SRTextBoxWinForm
        Me.chkPleaseReply = New SRCustomControls.SRCheckBox
        Me.chkPleaseComment = New SRCustomControls.SRCheckBox
        Me.chkForReview = New SRCustomControls.SRCheckBox
        Me.chkUrgent = New SRCustomControls.SRCheckBox
        Me.cmbTo = New SRCustomControls.SRUIComboBox
        Me.cmdSpellCheck = New SRCustomControls.SRButton
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.cmdPrint = New SRCustomControls.SRButton
        Me.txtUserPhone = New SRCustomControls.SRTextBox
        Me.txtUserFax = New SRCustomControls.SRTextBox
        Me.txtUserEmail = New SRCustomControls.SRTextBox
        Me.txtNotes2 = New SRCustomControls.SRTextBox
        Me.txtPhone = New SRCustomControls.SRTextBox
        Me.txtRe = New SRCustomControls.SRTextBox
        Me.txtDate = New SRCustomControls.SRTextBox
        Me.txtCC = New SRCustomControls.SRTextBox
        Me.txtPages = New SRCustomControls.SRTextBox
        Me.txtUserAddress = New SRCustomControls.SRTextBox
        Me.txtFax = New SRCustomControls.SRTextBox
        Me.lblFax = New SRCustomControls.SRLabel
        Me.lblPhone = New SRCustomControls.SRLabel
        Me.lblRe = New SRCustomControls.SRLabel
        Me.lblFrom = New SRCustomControls.SRLabel
        Me.lblPages = New SRCustomControls.SRLabel
        Me.lblDate = New SRCustomControls.SRLabel
        Me.lblCC = New SRCustomControls.SRLabel
        Me.lblUserFax = New SRCustomControls.SRLabel
        Me.lblUserPhone = New SRCustomControls.SRLabel
        Me.lblUserEmail = New SRCustomControls.SRLabel
        Me.lblUserAddress = New SRCustomControls.SRLabel
        Me.lblTitle = New SRCustomControls.SRLabelTitle
        Me.lblTo = New SRCustomControls.SRLabel
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.cmbFrom)
        Me.gbBackground.Controls.Add(Me.txtNotes)
        Me.gbBackground.Controls.Add(Me.chkPleaseReply)
        Me.gbBackground.Controls.Add(Me.chkPleaseComment)
        Me.gbBackground.Controls.Add(Me.chkForReview)
        Me.gbBackground.Controls.Add(Me.chkUrgent)
        Me.gbBackground.Controls.Add(Me.cmbTo)
        Me.gbBackground.Controls.Add(Me.cmdSpellCheck)
        Me.gbBackground.Controls.Add(Me.cmdCancel)
        Me.gbBackground.Controls.Add(Me.cmdPrint)
        Me.gbBackground.Controls.Add(Me.txtUserPhone)
        Me.gbBackground.Controls.Add(Me.txtUserFax)
        Me.gbBackground.Controls.Add(Me.txtUserEmail)
        Me.gbBackground.Controls.Add(Me.txtNotes2)
        Me.gbBackground.Controls.Add(Me.txtPhone)
        Me.gbBackground.Controls.Add(Me.txtRe)
        Me.gbBackground.Controls.Add(Me.txtDate)
        Me.gbBackground.Controls.Add(Me.txtCC)
        Me.gbBackground.Controls.Add(Me.txtPages)
        Me.gbBackground.Controls.Add(Me.txtUserAddress)
        Me.gbBackground.Controls.Add(Me.txtFax)
        Me.gbBackground.Controls.Add(Me.lblFax)
        Me.gbBackground.Controls.Add(Me.lblPhone)
        Me.gbBackground.Controls.Add(Me.lblRe)
        Me.gbBackground.Controls.Add(Me.lblFrom)
        Me.gbBackground.Controls.Add(Me.lblPages)
        Me.gbBackground.Controls.Add(Me.lblDate)
        Me.gbBackground.Controls.Add(Me.lblCC)
        Me.gbBackground.Controls.Add(Me.lblUserFax)
        Me.gbBackground.Controls.Add(Me.lblUserPhone)
        Me.gbBackground.Controls.Add(Me.lblUserEmail)
        Me.gbBackground.Controls.Add(Me.lblUserAddress)
        Me.gbBackground.Controls.Add(Me.lblTitle)
        Me.gbBackground.Controls.Add(Me.lblTo)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(504, 454)
        Me.gbBackground.TabIndex = 258
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmbFrom
        '
        Me.cmbFrom.Location = New System.Drawing.Point(320, 48)
        Me.cmbFrom.Name = "cmbFrom"
        Me.cmbFrom.Size = New System.Drawing.Size(168, 21)
        Me.cmbFrom.TabIndex = 112
        '
        'txtNotes
        '
        Me.txtNotes.AutoSize = False
        Me.txtNotes.Location = New System.Drawing.Point(16, 200)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(472, 120)
        Me.txtNotes.TabIndex = 9
        Me.txtNotes.Text = ""
        '
        'chkPleaseReply
        '
        Me.chkPleaseReply.BackColor = System.Drawing.Color.Transparent
        Me.chkPleaseReply.ForeColor = System.Drawing.Color.Black
        Me.chkPleaseReply.Location = New System.Drawing.Point(376, 160)
        Me.chkPleaseReply.Name = "chkPleaseReply"
        Me.chkPleaseReply.Size = New System.Drawing.Size(96, 24)
        Me.chkPleaseReply.TabIndex = 110
        Me.chkPleaseReply.Text = "Please Reply"
        '
        'chkPleaseComment
        '
        Me.chkPleaseComment.BackColor = System.Drawing.Color.Transparent
        Me.chkPleaseComment.ForeColor = System.Drawing.Color.Black
        Me.chkPleaseComment.Location = New System.Drawing.Point(232, 160)
        Me.chkPleaseComment.Name = "chkPleaseComment"
        Me.chkPleaseComment.Size = New System.Drawing.Size(120, 24)
        Me.chkPleaseComment.TabIndex = 109
        Me.chkPleaseComment.Text = "Please Comment"
        '
        'chkForReview
        '
        Me.chkForReview.BackColor = System.Drawing.Color.Transparent
        Me.chkForReview.ForeColor = System.Drawing.Color.Black
        Me.chkForReview.Location = New System.Drawing.Point(128, 160)
        Me.chkForReview.Name = "chkForReview"
        Me.chkForReview.Size = New System.Drawing.Size(88, 24)
        Me.chkForReview.TabIndex = 108
        Me.chkForReview.Text = "For Review"
        '
        'chkUrgent
        '
        Me.chkUrgent.BackColor = System.Drawing.Color.Transparent
        Me.chkUrgent.ForeColor = System.Drawing.Color.Black
        Me.chkUrgent.Location = New System.Drawing.Point(32, 160)
        Me.chkUrgent.Name = "chkUrgent"
        Me.chkUrgent.Size = New System.Drawing.Size(72, 24)
        Me.chkUrgent.TabIndex = 107
        Me.chkUrgent.Text = "Urgent"
        '
        'cmbTo
        '
        Me.cmbTo.Location = New System.Drawing.Point(72, 48)
        Me.cmbTo.Name = "cmbTo"
        Me.cmbTo.Size = New System.Drawing.Size(168, 21)
        Me.cmbTo.TabIndex = 0
        '
        'cmdSpellCheck
        '
        Me.cmdSpellCheck.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSpellCheck.Location = New System.Drawing.Point(104, 408)
        Me.cmdSpellCheck.Name = "cmdSpellCheck"
        Me.cmdSpellCheck.Size = New System.Drawing.Size(88, 25)
        Me.cmdSpellCheck.TabIndex = 14
        Me.cmdSpellCheck.Text = "Spell Check"
        '
        'cmdCancel
        '
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(312, 408)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 25)
        Me.cmdCancel.TabIndex = 16
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdPrint
        '
        Me.cmdPrint.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrint.Location = New System.Drawing.Point(208, 408)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(88, 24)
        Me.cmdPrint.TabIndex = 15
        Me.cmdPrint.Text = "Print"
        '
        'txtUserPhone
        '
        Me.txtUserPhone.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtUserPhone.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtUserPhone.Location = New System.Drawing.Point(368, 336)
        Me.txtUserPhone.Name = "txtUserPhone"
        Me.txtUserPhone.Size = New System.Drawing.Size(128, 21)
        Me.txtUserPhone.TabIndex = 11
        Me.txtUserPhone.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtUserFax
        '
        Me.txtUserFax.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtUserFax.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtUserFax.Location = New System.Drawing.Point(368, 360)
        Me.txtUserFax.Name = "txtUserFax"
        Me.txtUserFax.Size = New System.Drawing.Size(128, 21)
        Me.txtUserFax.TabIndex = 13
        Me.txtUserFax.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtUserEmail
        '
        Me.txtUserEmail.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtUserEmail.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtUserEmail.Location = New System.Drawing.Point(64, 360)
        Me.txtUserEmail.Name = "txtUserEmail"
        Me.txtUserEmail.Size = New System.Drawing.Size(240, 21)
        Me.txtUserEmail.TabIndex = 12
        Me.txtUserEmail.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtNotes2
        '
        Me.txtNotes2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNotes2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNotes2.Location = New System.Drawing.Point(16, 200)
        Me.txtNotes2.Multiline = True
        Me.txtNotes2.Name = "txtNotes2"
        Me.txtNotes2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes2.Size = New System.Drawing.Size(472, 120)
        Me.txtNotes2.TabIndex = 8
        Me.txtNotes2.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtNotes2.Visible = False
        '
        'txtPhone
        '
        Me.txtPhone.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPhone.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPhone.Location = New System.Drawing.Point(72, 96)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(168, 21)
        Me.txtPhone.TabIndex = 4
        Me.txtPhone.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtRe
        '
        Me.txtRe.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtRe.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtRe.Location = New System.Drawing.Point(72, 120)
        Me.txtRe.Name = "txtRe"
        Me.txtRe.Size = New System.Drawing.Size(168, 21)
        Me.txtRe.TabIndex = 6
        Me.txtRe.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtDate
        '
        Me.txtDate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDate.Location = New System.Drawing.Point(320, 96)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(168, 21)
        Me.txtDate.TabIndex = 5
        Me.txtDate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtCC
        '
        Me.txtCC.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCC.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCC.Location = New System.Drawing.Point(320, 120)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(168, 21)
        Me.txtCC.TabIndex = 7
        Me.txtCC.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtPages
        '
        Me.txtPages.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPages.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPages.Location = New System.Drawing.Point(408, 72)
        Me.txtPages.Name = "txtPages"
        Me.txtPages.Size = New System.Drawing.Size(80, 21)
        Me.txtPages.TabIndex = 3
        Me.txtPages.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtUserAddress
        '
        Me.txtUserAddress.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtUserAddress.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtUserAddress.Location = New System.Drawing.Point(64, 336)
        Me.txtUserAddress.Name = "txtUserAddress"
        Me.txtUserAddress.Size = New System.Drawing.Size(240, 21)
        Me.txtUserAddress.TabIndex = 10
        Me.txtUserAddress.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtFax
        '
        Me.txtFax.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFax.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFax.Location = New System.Drawing.Point(72, 72)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(168, 21)
        Me.txtFax.TabIndex = 2
        Me.txtFax.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblFax
        '
        Me.lblFax.BackColor = System.Drawing.Color.Transparent
        Me.lblFax.ForeColor = System.Drawing.Color.Black
        Me.lblFax.Location = New System.Drawing.Point(16, 72)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(56, 21)
        Me.lblFax.TabIndex = 106
        Me.lblFax.Text = "Fax:"
        Me.lblFax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPhone
        '
        Me.lblPhone.BackColor = System.Drawing.Color.Transparent
        Me.lblPhone.ForeColor = System.Drawing.Color.Black
        Me.lblPhone.Location = New System.Drawing.Point(16, 96)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(56, 21)
        Me.lblPhone.TabIndex = 105
        Me.lblPhone.Text = "Phone:"
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRe
        '
        Me.lblRe.BackColor = System.Drawing.Color.Transparent
        Me.lblRe.ForeColor = System.Drawing.Color.Black
        Me.lblRe.Location = New System.Drawing.Point(16, 120)
        Me.lblRe.Name = "lblRe"
        Me.lblRe.Size = New System.Drawing.Size(56, 21)
        Me.lblRe.TabIndex = 104
        Me.lblRe.Text = "Re:"
        Me.lblRe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFrom
        '
        Me.lblFrom.BackColor = System.Drawing.Color.Transparent
        Me.lblFrom.ForeColor = System.Drawing.Color.Black
        Me.lblFrom.Location = New System.Drawing.Point(264, 48)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(56, 21)
        Me.lblFrom.TabIndex = 103
        Me.lblFrom.Text = "From:"
        Me.lblFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPages
        '
        Me.lblPages.BackColor = System.Drawing.Color.Transparent
        Me.lblPages.ForeColor = System.Drawing.Color.Black
        Me.lblPages.Location = New System.Drawing.Point(264, 72)
        Me.lblPages.Name = "lblPages"
        Me.lblPages.Size = New System.Drawing.Size(144, 21)
        Me.lblPages.TabIndex = 102
        Me.lblPages.Text = "Pages (including cover):"
        Me.lblPages.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDate
        '
        Me.lblDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDate.ForeColor = System.Drawing.Color.Black
        Me.lblDate.Location = New System.Drawing.Point(264, 96)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(56, 21)
        Me.lblDate.TabIndex = 101
        Me.lblDate.Text = "Date:"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCC
        '
        Me.lblCC.BackColor = System.Drawing.Color.Transparent
        Me.lblCC.ForeColor = System.Drawing.Color.Black
        Me.lblCC.Location = New System.Drawing.Point(264, 120)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(56, 21)
        Me.lblCC.TabIndex = 100
        Me.lblCC.Text = "CC:"
        Me.lblCC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserFax
        '
        Me.lblUserFax.BackColor = System.Drawing.Color.Transparent
        Me.lblUserFax.ForeColor = System.Drawing.Color.Black
        Me.lblUserFax.Location = New System.Drawing.Point(312, 360)
        Me.lblUserFax.Name = "lblUserFax"
        Me.lblUserFax.Size = New System.Drawing.Size(56, 24)
        Me.lblUserFax.TabIndex = 99
        Me.lblUserFax.Text = "Fax:"
        Me.lblUserFax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserPhone
        '
        Me.lblUserPhone.BackColor = System.Drawing.Color.Transparent
        Me.lblUserPhone.ForeColor = System.Drawing.Color.Black
        Me.lblUserPhone.Location = New System.Drawing.Point(312, 336)
        Me.lblUserPhone.Name = "lblUserPhone"
        Me.lblUserPhone.Size = New System.Drawing.Size(56, 24)
        Me.lblUserPhone.TabIndex = 98
        Me.lblUserPhone.Text = "Phone:"
        Me.lblUserPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserEmail
        '
        Me.lblUserEmail.BackColor = System.Drawing.Color.Transparent
        Me.lblUserEmail.ForeColor = System.Drawing.Color.Black
        Me.lblUserEmail.Location = New System.Drawing.Point(8, 360)
        Me.lblUserEmail.Name = "lblUserEmail"
        Me.lblUserEmail.Size = New System.Drawing.Size(56, 24)
        Me.lblUserEmail.TabIndex = 97
        Me.lblUserEmail.Text = "Email:"
        Me.lblUserEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserAddress
        '
        Me.lblUserAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblUserAddress.ForeColor = System.Drawing.Color.Black
        Me.lblUserAddress.Location = New System.Drawing.Point(8, 336)
        Me.lblUserAddress.Name = "lblUserAddress"
        Me.lblUserAddress.Size = New System.Drawing.Size(56, 24)
        Me.lblUserAddress.TabIndex = 96
        Me.lblUserAddress.Text = "Address:"
        Me.lblUserAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(108, 16)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(288, 16)
        Me.lblTitle.TabIndex = 95
        Me.lblTitle.Text = "Fax Cover Sheet"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTo
        '
        Me.lblTo.BackColor = System.Drawing.Color.Transparent
        Me.lblTo.ForeColor = System.Drawing.Color.Black
        Me.lblTo.Location = New System.Drawing.Point(16, 48)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(56, 21)
        Me.lblTo.TabIndex = 72
        Me.lblTo.Text = "To:"
        Me.lblTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FaxCoverSheet
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(504, 454)
        Me.Controls.Add(Me.gbBackground)
        Me.Name = "FaxCoverSheet"
        Me.Text = "Fax Cover Sheet"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
