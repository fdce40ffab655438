<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewPropertyWizardForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox
        Me.lblPropertyClass = New SRCustomControls.SRLabel
        Me.cmbPropertyClass = New SRCustomControls.SRUIComboBox
        Me.lblFileAs = New SRCustomControls.SRLabel
        Me.txtFileAs = New SRCustomControls.SRTextBox
        Me.lblStreetNumber = New SRCustomControls.SRLabel
        Me.txtStreetNumber = New SRCustomControls.SRTextBox
        Me.lblStreetName = New SRCustomControls.SRLabel
        Me.txtStreetName = New SRCustomControls.SRTextBox
        Me.lblCity = New SRCustomControls.SRLabel
        Me.txtCity = New SRCustomControls.SRTextBox
        Me.lblZip = New SRCustomControls.SRLabel
        Me.txtZip = New SRCustomControls.SRTextBox
        Me.lblMainContact = New SRCustomControls.SRLabel
        Me.cmbMainContact = New SRCustomControls.SRUIComboBox
        Me.cmdNewContact = New SRCustomControls.SRButton
        Me.cmdOK = New SRCustomControls.SRButton
        Me.cmdCancel = New SRCustomControls.SRButton
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.Color.White
        Me.BackPanel.Controls.Add(Me.lblPropertyClass)
        Me.BackPanel.Controls.Add(Me.cmbPropertyClass)
        Me.BackPanel.Controls.Add(Me.lblFileAs)
        Me.BackPanel.Controls.Add(Me.txtFileAs)
        Me.BackPanel.Controls.Add(Me.lblStreetNumber)
        Me.BackPanel.Controls.Add(Me.txtStreetNumber)
        Me.BackPanel.Controls.Add(Me.lblStreetName)
        Me.BackPanel.Controls.Add(Me.txtStreetName)
        Me.BackPanel.Controls.Add(Me.lblCity)
        Me.BackPanel.Controls.Add(Me.txtCity)
        Me.BackPanel.Controls.Add(Me.lblZip)
        Me.BackPanel.Controls.Add(Me.txtZip)
        Me.BackPanel.Controls.Add(Me.lblMainContact)
        Me.BackPanel.Controls.Add(Me.cmbMainContact)
        Me.BackPanel.Controls.Add(Me.cmdNewContact)
        Me.BackPanel.Controls.Add(Me.cmdOK)
        Me.BackPanel.Controls.Add(Me.cmdCancel)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(400, 242)
        Me.BackPanel.TabIndex = 0
        '
        'lblPropertyClass
        '
        Me.lblPropertyClass.Location = New System.Drawing.Point(12, 18)
        Me.lblPropertyClass.Name = "lblPropertyClass"
        Me.lblPropertyClass.Size = New System.Drawing.Size(100, 16)
        Me.lblPropertyClass.Text = "Property Type"
        '
        'cmbPropertyClass
        '
        Me.cmbPropertyClass.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbPropertyClass.Location = New System.Drawing.Point(120, 16)
        Me.cmbPropertyClass.Name = "cmbPropertyClass"
        Me.cmbPropertyClass.Size = New System.Drawing.Size(264, 20)
        Me.cmbPropertyClass.TabIndex = 1
        '
        'lblFileAs
        '
        Me.lblFileAs.Location = New System.Drawing.Point(12, 44)
        Me.lblFileAs.Name = "lblFileAs"
        Me.lblFileAs.Size = New System.Drawing.Size(100, 16)
        Me.lblFileAs.Text = "Property Name"
        '
        'txtFileAs
        '
        Me.txtFileAs.Location = New System.Drawing.Point(120, 42)
        Me.txtFileAs.Name = "txtFileAs"
        Me.txtFileAs.Size = New System.Drawing.Size(264, 20)
        Me.txtFileAs.TabIndex = 2
        '
        'lblStreetNumber
        '
        Me.lblStreetNumber.Location = New System.Drawing.Point(12, 70)
        Me.lblStreetNumber.Name = "lblStreetNumber"
        Me.lblStreetNumber.Size = New System.Drawing.Size(100, 16)
        Me.lblStreetNumber.Text = "Street Number"
        '
        'txtStreetNumber
        '
        Me.txtStreetNumber.Location = New System.Drawing.Point(120, 68)
        Me.txtStreetNumber.Name = "txtStreetNumber"
        Me.txtStreetNumber.Size = New System.Drawing.Size(264, 20)
        Me.txtStreetNumber.TabIndex = 3
        '
        'lblStreetName
        '
        Me.lblStreetName.Location = New System.Drawing.Point(12, 96)
        Me.lblStreetName.Name = "lblStreetName"
        Me.lblStreetName.Size = New System.Drawing.Size(100, 16)
        Me.lblStreetName.Text = "Street Name"
        '
        'txtStreetName
        '
        Me.txtStreetName.Location = New System.Drawing.Point(120, 94)
        Me.txtStreetName.Name = "txtStreetName"
        Me.txtStreetName.Size = New System.Drawing.Size(264, 20)
        Me.txtStreetName.TabIndex = 4
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(12, 122)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(100, 16)
        Me.lblCity.Text = "City"
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(120, 120)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(264, 20)
        Me.txtCity.TabIndex = 5
        '
        'lblZip
        '
        Me.lblZip.Location = New System.Drawing.Point(12, 148)
        Me.lblZip.Name = "lblZip"
        Me.lblZip.Size = New System.Drawing.Size(100, 16)
        Me.lblZip.Text = "Zip"
        '
        'txtZip
        '
        Me.txtZip.Location = New System.Drawing.Point(120, 146)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(264, 20)
        Me.txtZip.TabIndex = 6
        '
        'lblMainContact
        '
        Me.lblMainContact.Location = New System.Drawing.Point(12, 174)
        Me.lblMainContact.Name = "lblMainContact"
        Me.lblMainContact.Size = New System.Drawing.Size(100, 16)
        Me.lblMainContact.Text = "Main Contact"
        '
        'cmbMainContact
        '
        Me.cmbMainContact.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbMainContact.Location = New System.Drawing.Point(120, 172)
        Me.cmbMainContact.Name = "cmbMainContact"
        Me.cmbMainContact.Size = New System.Drawing.Size(176, 20)
        Me.cmbMainContact.TabIndex = 7
        '
        'cmdNewContact
        '
        Me.cmdNewContact.BackColor = System.Drawing.Color.White
        Me.cmdNewContact.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNewContact.Location = New System.Drawing.Point(304, 170)
        Me.cmdNewContact.Name = "cmdNewContact"
        Me.cmdNewContact.Size = New System.Drawing.Size(80, 24)
        Me.cmdNewContact.TabIndex = 8
        Me.cmdNewContact.Text = "New Contact"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOK.Location = New System.Drawing.Point(216, 206)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 24)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(304, 206)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "Cancel"
        '
        'NewPropertyWizardForm
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(400, 242)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewPropertyWizardForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Property"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblPropertyClass As SRCustomControls.SRLabel
    Friend WithEvents cmbPropertyClass As SRCustomControls.SRUIComboBox
    Friend WithEvents lblFileAs As SRCustomControls.SRLabel
    Friend WithEvents txtFileAs As SRCustomControls.SRTextBox
    Friend WithEvents lblStreetNumber As SRCustomControls.SRLabel
    Friend WithEvents txtStreetNumber As SRCustomControls.SRTextBox
    Friend WithEvents lblStreetName As SRCustomControls.SRLabel
    Friend WithEvents txtStreetName As SRCustomControls.SRTextBox
    Friend WithEvents lblCity As SRCustomControls.SRLabel
    Friend WithEvents txtCity As SRCustomControls.SRTextBox
    Friend WithEvents lblZip As SRCustomControls.SRLabel
    Friend WithEvents txtZip As SRCustomControls.SRTextBox
    Friend WithEvents lblMainContact As SRCustomControls.SRLabel
    Friend WithEvents cmbMainContact As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdNewContact As SRCustomControls.SRButton
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
End Class
