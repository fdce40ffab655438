Partial Class frmChooseContact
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

    Friend WithEvents gexAll As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexChosen As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents lblTitle As SRCustomControls.SRLabelTitle
    Friend WithEvents lblNote As SRCustomControls.SRLabelNote
    Friend WithEvents cmdAdd As SRCustomControls.SRButton
    Friend WithEvents cmdRemove As SRCustomControls.SRButton
    Friend WithEvents cmdRemoveAll As SRCustomControls.SRButton
    Friend WithEvents cmdAddAll As SRCustomControls.SRButton
    Friend WithEvents cmdAddOrRemove As SRCustomControls.SRButton
    Friend WithEvents lblFilterBy As SRCustomControls.SRLabel
    Friend WithEvents cmbContactTypes As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdAddNewContact As SRCustomControls.SRButton
    Friend WithEvents optShowOnlyClassType As SRCustomControls.SRRadioButton
    Friend WithEvents optShowAllContacts As SRCustomControls.SRRadioButton
    Public WithEvents txtSearch As SRCustomControls.SRTextBox
    Friend WithEvents lblQuickSearch As SRCustomControls.SRLabel
    Friend WithEvents lblNumContacts As SRCustomControls.SRLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gexAll = New Janus.Windows.GridEX.GridEX
        Me.gexChosen = New Janus.Windows.GridEX.GridEX
        Me.cmdOK = New SRCustomControls.SRButton
        Me.lblTitle = New SRCustomControls.SRLabelTitle
        Me.lblNote = New SRCustomControls.SRLabelNote
        Me.cmdAdd = New SRCustomControls.SRButton
        Me.cmdRemove = New SRCustomControls.SRButton
        Me.cmdRemoveAll = New SRCustomControls.SRButton
        Me.cmdAddAll = New SRCustomControls.SRButton
        Me.cmdAddOrRemove = New SRCustomControls.SRButton
        Me.lblFilterBy = New SRCustomControls.SRLabel
        Me.cmbContactTypes = New SRCustomControls.SRUIComboBox
        Me.cmdAddNewContact = New SRCustomControls.SRButton
        Me.optShowOnlyClassType = New SRCustomControls.SRRadioButton
        Me.optShowAllContacts = New SRCustomControls.SRRadioButton
        Me.txtSearch = New SRCustomControls.SRTextBox
        Me.lblQuickSearch = New SRCustomControls.SRLabel
        Me.lblNumContacts = New SRCustomControls.SRLabel
        CType(Me.gexAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexChosen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gexAll
        '
        Me.gexAll.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexAll.Location = New System.Drawing.Point(14, 30)
        Me.gexAll.Name = "gexAll"
        Me.gexAll.Size = New System.Drawing.Size(195, 106)
        Me.gexAll.TabIndex = 2
        '
        'gexChosen
        '
        Me.gexChosen.Location = New System.Drawing.Point(263, 30)
        Me.gexChosen.Name = "gexChosen"
        Me.gexChosen.Size = New System.Drawing.Size(195, 106)
        Me.gexChosen.TabIndex = 6
        '
        'cmdOK
        '
        Me.cmdOK.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOK.Location = New System.Drawing.Point(211, 144)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(54, 24)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "OK"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(24, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(432, 16)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Choose"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNote
        '
        Me.lblNote.ForeColor = System.Drawing.Color.Red
        Me.lblNote.Location = New System.Drawing.Point(8, 240)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(464, 16)
        Me.lblNote.TabIndex = 13
        Me.lblNote.Text = "Note:"
        Me.lblNote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdAdd
        '
        Me.cmdAdd.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAdd.Location = New System.Drawing.Point(223, 56)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(30, 24)
        Me.cmdAdd.TabIndex = 3
        Me.cmdAdd.Text = "->"
        '
        'cmdRemove
        '
        Me.cmdRemove.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemove.Location = New System.Drawing.Point(222, 80)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(32, 24)
        Me.cmdRemove.TabIndex = 5
        Me.cmdRemove.Text = "<-"
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveAll.Location = New System.Drawing.Point(222, 104)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.Size = New System.Drawing.Size(32, 24)
        Me.cmdRemoveAll.TabIndex = 7
        Me.cmdRemoveAll.Text = "<<-"
        '
        'cmdAddAll
        '
        Me.cmdAddAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddAll.Location = New System.Drawing.Point(222, 32)
        Me.cmdAddAll.Name = "cmdAddAll"
        Me.cmdAddAll.Size = New System.Drawing.Size(32, 24)
        Me.cmdAddAll.TabIndex = 1
        Me.cmdAddAll.Text = "->>"
        '
        'cmdAddOrRemove
        '
        Me.cmdAddOrRemove.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddOrRemove.Location = New System.Drawing.Point(222, 56)
        Me.cmdAddOrRemove.Name = "cmdAddOrRemove"
        Me.cmdAddOrRemove.Size = New System.Drawing.Size(32, 24)
        Me.cmdAddOrRemove.TabIndex = 4
        Me.cmdAddOrRemove.Text = "->"
        '
        'lblFilterBy
        '
        Me.lblFilterBy.BackColor = System.Drawing.Color.Transparent
        Me.lblFilterBy.ForeColor = System.Drawing.Color.Black
        Me.lblFilterBy.Location = New System.Drawing.Point(16, 194)
        Me.lblFilterBy.Name = "lblFilterBy"
        Me.lblFilterBy.Size = New System.Drawing.Size(64, 16)
        Me.lblFilterBy.TabIndex = 14
        Me.lblFilterBy.Text = "Filter By:"
        '
        'cmbContactTypes
        '
        Me.cmbContactTypes.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbContactTypes.Location = New System.Drawing.Point(80, 192)
        Me.cmbContactTypes.Name = "cmbContactTypes"
        Me.cmbContactTypes.Size = New System.Drawing.Size(152, 21)
        Me.cmbContactTypes.TabIndex = 15
        '
        'cmdAddNewContact
        '
        Me.cmdAddNewContact.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddNewContact.Location = New System.Drawing.Point(300, 158)
        Me.cmdAddNewContact.Name = "cmdAddNewContact"
        Me.cmdAddNewContact.Size = New System.Drawing.Size(120, 24)
        Me.cmdAddNewContact.TabIndex = 17
        Me.cmdAddNewContact.Text = "Add New Contact"
        '
        'optShowOnlyClassType
        '
        Me.optShowOnlyClassType.BackColor = System.Drawing.Color.Transparent
        Me.optShowOnlyClassType.ForeColor = System.Drawing.Color.Black
        Me.optShowOnlyClassType.Location = New System.Drawing.Point(24, 192)
        Me.optShowOnlyClassType.Name = "optShowOnlyClassType"
        Me.optShowOnlyClassType.Size = New System.Drawing.Size(184, 16)
        Me.optShowOnlyClassType.TabIndex = 18
        Me.optShowOnlyClassType.TabStop = False
        Me.optShowOnlyClassType.Text = "Only ..."
        '
        'optShowAllContacts
        '
        Me.optShowAllContacts.BackColor = System.Drawing.Color.Transparent
        Me.optShowAllContacts.ForeColor = System.Drawing.Color.Black
        Me.optShowAllContacts.Location = New System.Drawing.Point(24, 208)
        Me.optShowAllContacts.Name = "optShowAllContacts"
        Me.optShowAllContacts.Size = New System.Drawing.Size(176, 16)
        Me.optShowAllContacts.TabIndex = 19
        Me.optShowAllContacts.TabStop = False
        Me.optShowAllContacts.Text = "All Contacts"
        '
        'txtSearch
        '
        Me.txtSearch.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSearch.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSearch.BackColor = System.Drawing.Color.White
        Me.txtSearch.Location = New System.Drawing.Point(14, 160)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(195, 21)
        Me.txtSearch.TabIndex = 20
        Me.txtSearch.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblQuickSearch
        '
        Me.lblQuickSearch.AutoSize = True
        Me.lblQuickSearch.BackColor = System.Drawing.Color.Transparent
        Me.lblQuickSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuickSearch.ForeColor = System.Drawing.Color.Black
        Me.lblQuickSearch.Location = New System.Drawing.Point(16, 144)
        Me.lblQuickSearch.Name = "lblQuickSearch"
        Me.lblQuickSearch.Size = New System.Drawing.Size(72, 16)
        Me.lblQuickSearch.TabIndex = 506
        Me.lblQuickSearch.Text = "Quick Search"
        Me.lblQuickSearch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNumContacts
        '
        Me.lblNumContacts.BackColor = System.Drawing.Color.Transparent
        Me.lblNumContacts.ForeColor = System.Drawing.Color.Black
        Me.lblNumContacts.Location = New System.Drawing.Point(120, 139)
        Me.lblNumContacts.Name = "lblNumContacts"
        Me.lblNumContacts.Size = New System.Drawing.Size(80, 16)
        Me.lblNumContacts.TabIndex = 508
        '
        'frmChooseContact
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(474, 232)
        Me.Controls.Add(Me.lblNumContacts)
        Me.Controls.Add(Me.lblQuickSearch)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.optShowOnlyClassType)
        Me.Controls.Add(Me.optShowAllContacts)
        Me.Controls.Add(Me.cmdAddNewContact)
        Me.Controls.Add(Me.cmdAddOrRemove)
        Me.Controls.Add(Me.cmdRemoveAll)
        Me.Controls.Add(Me.cmdAddAll)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.gexChosen)
        Me.Controls.Add(Me.gexAll)
        Me.Controls.Add(Me.lblFilterBy)
        Me.Controls.Add(Me.cmbContactTypes)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChooseContact"
        Me.Text = "Choose Contact"
        CType(Me.gexAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexChosen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
