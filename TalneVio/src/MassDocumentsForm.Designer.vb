Partial Class MassDocumentsForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTemplate As SRCustomControls.SRLabel
    Friend WithEvents cmbTemplate As SRCustomControls.SRUIComboBox
    Friend WithEvents lblContacts As SRCustomControls.SRLabel
    Friend WithEvents cmdChooseContacts As SRCustomControls.SRButton
    Friend WithEvents cmdCreate As SRCustomControls.SRButton
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblTemplate = New SRCustomControls.SRLabel
        Me.cmbTemplate = New SRCustomControls.SRUIComboBox
        Me.lblContacts = New SRCustomControls.SRLabel
        Me.cmdChooseContacts = New SRCustomControls.SRButton
        Me.cmdCreate = New SRCustomControls.SRButton
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.SuspendLayout()
        '
        'lblTemplate
        '
        Me.lblTemplate.Location = New System.Drawing.Point(12, 15)
        Me.lblTemplate.Size = New System.Drawing.Size(70, 16)
        Me.lblTemplate.Text = "Template"
        '
        'cmbTemplate
        '
        Me.cmbTemplate.Location = New System.Drawing.Point(88, 12)
        Me.cmbTemplate.Size = New System.Drawing.Size(260, 20)
        '
        'lblContacts
        '
        Me.lblContacts.Location = New System.Drawing.Point(12, 45)
        Me.lblContacts.Size = New System.Drawing.Size(200, 16)
        '
        'cmdChooseContacts
        '
        Me.cmdChooseContacts.Location = New System.Drawing.Point(228, 40)
        Me.cmdChooseContacts.Size = New System.Drawing.Size(120, 23)
        Me.cmdChooseContacts.Text = "Choose Contacts..."
        '
        'cmdCreate
        '
        Me.cmdCreate.Location = New System.Drawing.Point(192, 76)
        Me.cmdCreate.Size = New System.Drawing.Size(75, 23)
        Me.cmdCreate.Text = "Create"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(273, 76)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.Text = "Cancel"
        '
        'MassDocumentsForm
        '
        Me.ClientSize = New System.Drawing.Size(362, 111)
        Me.Controls.Add(Me.lblTemplate)
        Me.Controls.Add(Me.cmbTemplate)
        Me.Controls.Add(Me.lblContacts)
        Me.Controls.Add(Me.cmdChooseContacts)
        Me.Controls.Add(Me.cmdCreate)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "MassDocumentsForm"
        Me.Text = "Mass Documents"
        Me.ResumeLayout(False)

    End Sub

End Class
