Partial Class frmEmailTemplate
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

    Friend WithEvents gexTemplates As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblCount As SRCustomControls.SRLabel
    Friend WithEvents chkIncludeDeleted As SRCustomControls.SRCheckBox
    Friend WithEvents cmdAddNew As SRCustomControls.SRButton
    Friend WithEvents cmdDelete As SRCustomControls.SRButton
    Friend WithEvents grpTemplate As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblDescription As SRCustomControls.SRLabel
    Friend WithEvents txtDescription As SRCustomControls.SRTextBox
    Friend WithEvents lblTable As SRCustomControls.SRLabel
    Friend WithEvents cmbTable As SRCustomControls.SRUIComboBox
    Friend WithEvents chkUseCodes As SRCustomControls.SRCheckBox
    Friend WithEvents lblSubject As SRCustomControls.SRLabel
    Friend WithEvents txtSubject As SRCustomControls.SRTextBox
    Friend WithEvents lblMessage As SRCustomControls.SRLabel
    Friend WithEvents txtMessage As SRCustomControls.SRTextBox
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gexTemplates = New Janus.Windows.GridEX.GridEX
        Me.lblCount = New SRCustomControls.SRLabel
        Me.chkIncludeDeleted = New SRCustomControls.SRCheckBox
        Me.cmdAddNew = New SRCustomControls.SRButton
        Me.cmdDelete = New SRCustomControls.SRButton
        Me.grpTemplate = New Janus.Windows.EditControls.UIGroupBox
        Me.lblDescription = New SRCustomControls.SRLabel
        Me.txtDescription = New SRCustomControls.SRTextBox
        Me.lblTable = New SRCustomControls.SRLabel
        Me.cmbTable = New SRCustomControls.SRUIComboBox
        Me.chkUseCodes = New SRCustomControls.SRCheckBox
        Me.lblSubject = New SRCustomControls.SRLabel
        Me.txtSubject = New SRCustomControls.SRTextBox
        Me.lblMessage = New SRCustomControls.SRLabel
        Me.txtMessage = New SRCustomControls.SRTextBox
        Me.cmdSave = New SRCustomControls.SRButton
        Me.cmdClose = New SRCustomControls.SRButton
        CType(Me.gexTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTemplate.SuspendLayout()
        Me.SuspendLayout()
        '
        'gexTemplates
        '
        Me.gexTemplates.Location = New System.Drawing.Point(8, 8)
        Me.gexTemplates.Name = "gexTemplates"
        Me.gexTemplates.Size = New System.Drawing.Size(520, 160)
        Me.gexTemplates.TabIndex = 0
        '
        'lblCount
        '
        Me.lblCount.Location = New System.Drawing.Point(8, 176)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(200, 16)
        Me.lblCount.TabIndex = 1
        Me.lblCount.Text = ""
        '
        'chkIncludeDeleted
        '
        Me.chkIncludeDeleted.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeDeleted.Location = New System.Drawing.Point(220, 174)
        Me.chkIncludeDeleted.Name = "chkIncludeDeleted"
        Me.chkIncludeDeleted.Size = New System.Drawing.Size(120, 20)
        Me.chkIncludeDeleted.TabIndex = 2
        Me.chkIncludeDeleted.Text = "Include deleted"
        '
        'cmdAddNew
        '
        Me.cmdAddNew.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddNew.Location = New System.Drawing.Point(372, 172)
        Me.cmdAddNew.Name = "cmdAddNew"
        Me.cmdAddNew.Size = New System.Drawing.Size(75, 24)
        Me.cmdAddNew.TabIndex = 3
        Me.cmdAddNew.Text = "&New"
        '
        'cmdDelete
        '
        Me.cmdDelete.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDelete.Location = New System.Drawing.Point(453, 172)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 24)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "Delete"
        '
        'grpTemplate
        '
        Me.grpTemplate.Controls.Add(Me.lblDescription)
        Me.grpTemplate.Controls.Add(Me.txtDescription)
        Me.grpTemplate.Controls.Add(Me.lblTable)
        Me.grpTemplate.Controls.Add(Me.cmbTable)
        Me.grpTemplate.Controls.Add(Me.chkUseCodes)
        Me.grpTemplate.Controls.Add(Me.lblSubject)
        Me.grpTemplate.Controls.Add(Me.txtSubject)
        Me.grpTemplate.Controls.Add(Me.lblMessage)
        Me.grpTemplate.Controls.Add(Me.txtMessage)
        Me.grpTemplate.Location = New System.Drawing.Point(8, 204)
        Me.grpTemplate.Name = "grpTemplate"
        Me.grpTemplate.Size = New System.Drawing.Size(520, 272)
        Me.grpTemplate.TabIndex = 5
        Me.grpTemplate.Text = "Template"
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(8, 22)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(80, 16)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "Description:"
        '
        'txtDescription
        '
        Me.txtDescription.MaxLength = 300
        Me.txtDescription.Location = New System.Drawing.Point(96, 20)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(416, 20)
        Me.txtDescription.TabIndex = 1
        '
        'lblTable
        '
        Me.lblTable.Location = New System.Drawing.Point(8, 48)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(80, 16)
        Me.lblTable.TabIndex = 2
        Me.lblTable.Text = "Screen:"
        '
        'cmbTable
        '
        Me.cmbTable.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbTable.Location = New System.Drawing.Point(96, 46)
        Me.cmbTable.Name = "cmbTable"
        Me.cmbTable.Size = New System.Drawing.Size(200, 20)
        Me.cmbTable.TabIndex = 3
        '
        'chkUseCodes
        '
        Me.chkUseCodes.BackColor = System.Drawing.Color.Transparent
        Me.chkUseCodes.Location = New System.Drawing.Point(312, 46)
        Me.chkUseCodes.Name = "chkUseCodes"
        Me.chkUseCodes.Size = New System.Drawing.Size(200, 20)
        Me.chkUseCodes.TabIndex = 4
        Me.chkUseCodes.Text = "Uses field codes"
        '
        'lblSubject
        '
        Me.lblSubject.Location = New System.Drawing.Point(8, 74)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(80, 16)
        Me.lblSubject.TabIndex = 5
        Me.lblSubject.Text = "Subject:"
        '
        'txtSubject
        '
        Me.txtSubject.MaxLength = 500
        Me.txtSubject.Location = New System.Drawing.Point(96, 72)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(416, 20)
        Me.txtSubject.TabIndex = 6
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(8, 100)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(80, 16)
        Me.lblMessage.TabIndex = 7
        Me.lblMessage.Text = "Message:"
        '
        'txtMessage
        '
        Me.txtMessage.Multiline = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.AcceptsReturn = True
        Me.txtMessage.Location = New System.Drawing.Point(96, 98)
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(416, 164)
        Me.txtMessage.TabIndex = 8
        '
        'cmdSave
        '
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(372, 484)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 24)
        Me.cmdSave.TabIndex = 6
        Me.cmdSave.Text = "&Save"
        '
        'cmdClose
        '
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(453, 484)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 24)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "&Close"
        '
        'frmEmailTemplate
        '
        Me.ClientSize = New System.Drawing.Size(536, 516)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.grpTemplate)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdAddNew)
        Me.Controls.Add(Me.chkIncludeDeleted)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.gexTemplates)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEmailTemplate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "E-mail Templates"
        CType(Me.gexTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTemplate.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
