Partial Class frmContactName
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

    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents cmbTitle As SRCustomControls.SRUIComboBox
    Friend WithEvents txtFirstName As SRCustomControls.SRTextBox
    Friend WithEvents txtLastName As SRCustomControls.SRTextBox
    Friend WithEvents txtSuffix As SRCustomControls.SRTextBox
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    Friend WithEvents txtMiddleName As SRCustomControls.SRTextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.cmbTitle = New SRCustomControls.SRUIComboBox
        Me.txtFirstName = New SRCustomControls.SRTextBox
        Me.txtMiddleName = New SRCustomControls.SRTextBox
        Me.txtLastName = New SRCustomControls.SRTextBox
        Me.txtSuffix = New SRCustomControls.SRTextBox
        Me.cmdOK = New SRCustomControls.SRButton
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.SuspendLayout()
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(16, 16)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(64, 16)
        Me.SrLabel1.TabIndex = 0
        Me.SrLabel1.Text = "Salutation"
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(16, 40)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel2.TabIndex = 1
        Me.SrLabel2.Text = "First Name"
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(16, 88)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel3.TabIndex = 2
        Me.SrLabel3.Text = "Last Name"
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(16, 112)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(64, 16)
        Me.SrLabel4.TabIndex = 3
        Me.SrLabel4.Text = "Suffix"
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(16, 64)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(88, 16)
        Me.SrLabel5.TabIndex = 4
        Me.SrLabel5.Text = "Middle Name"
        '
        'cmbTitle
        '
        Me.cmbTitle.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.Text = ""
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.Text = "Dr."
        UiComboBoxItem3.FormatStyle.Alpha = 0
        UiComboBoxItem3.Text = "Miss"
        UiComboBoxItem4.FormatStyle.Alpha = 0
        UiComboBoxItem4.Text = "Mr."
        UiComboBoxItem5.FormatStyle.Alpha = 0
        UiComboBoxItem5.Text = "Mrs."
        UiComboBoxItem6.FormatStyle.Alpha = 0
        UiComboBoxItem6.Text = "Ms."
        Me.cmbTitle.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2, UiComboBoxItem3, UiComboBoxItem4, UiComboBoxItem5, UiComboBoxItem6})
        Me.cmbTitle.Location = New System.Drawing.Point(104, 8)
        Me.cmbTitle.Name = "cmbTitle"
        Me.cmbTitle.Size = New System.Drawing.Size(104, 21)
        Me.cmbTitle.TabIndex = 5
        '
        'txtFirstName
        '
        Me.txtFirstName.AutoScroll = False
        Me.txtFirstName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFirstName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFirstName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtFirstName.Location = New System.Drawing.Point(104, 32)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(160, 21)
        Me.txtFirstName.TabIndex = 6
        Me.txtFirstName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtMiddleName
        '
        Me.txtMiddleName.AutoScroll = False
        Me.txtMiddleName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtMiddleName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtMiddleName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtMiddleName.Location = New System.Drawing.Point(104, 56)
        Me.txtMiddleName.Name = "txtMiddleName"
        Me.txtMiddleName.Size = New System.Drawing.Size(160, 21)
        Me.txtMiddleName.TabIndex = 7
        Me.txtMiddleName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtLastName
        '
        Me.txtLastName.AutoScroll = False
        Me.txtLastName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLastName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLastName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLastName.Location = New System.Drawing.Point(104, 80)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(160, 21)
        Me.txtLastName.TabIndex = 8
        Me.txtLastName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtSuffix
        '
        Me.txtSuffix.AutoScroll = False
        Me.txtSuffix.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSuffix.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSuffix.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtSuffix.Location = New System.Drawing.Point(104, 104)
        Me.txtSuffix.Name = "txtSuffix"
        Me.txtSuffix.Size = New System.Drawing.Size(160, 21)
        Me.txtSuffix.TabIndex = 9
        Me.txtSuffix.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOK.Location = New System.Drawing.Point(24, 136)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 10
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(176, 136)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "Cancel"
        '
        'frmContactName
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(290, 176)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtSuffix)
        Me.Controls.Add(Me.txtLastName)
        Me.Controls.Add(Me.txtMiddleName)
        Me.Controls.Add(Me.txtFirstName)
        Me.Controls.Add(Me.cmbTitle)
        Me.Controls.Add(Me.SrLabel5)
        Me.Controls.Add(Me.SrLabel4)
        Me.Controls.Add(Me.SrLabel3)
        Me.Controls.Add(Me.SrLabel2)
        Me.Controls.Add(Me.SrLabel1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmContactName"
        Me.Text = "Contact Name"
        Me.ResumeLayout(False)

    End Sub


End Class
