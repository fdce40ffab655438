<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomerDataControl
    Inherits DataControl

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents editCity As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents editCustomerId As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents editPostalCode As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents editCompanyName As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents editRegion As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents editPhone As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents editAddress As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents editCountry As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents editFax As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents editContactTitle As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents editContactName As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CustomerDataControl))
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.editCity = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.editCustomerId = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.editPostalCode = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.editCompanyName = New Janus.Windows.GridEX.EditControls.EditBox
        Me.editRegion = New Janus.Windows.GridEX.EditControls.EditBox
        Me.editPhone = New Janus.Windows.GridEX.EditControls.EditBox
        Me.editAddress = New Janus.Windows.GridEX.EditControls.EditBox
        Me.editCountry = New Janus.Windows.GridEX.EditControls.EditBox
        Me.editFax = New Janus.Windows.GridEX.EditControls.EditBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.editContactTitle = New Janus.Windows.GridEX.EditControls.EditBox
        Me.editContactName = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmProvider.EditContextMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmProvider
        '
        Me.cmProvider.ContainerControl = Me
        '
        'cmProvider.EditContextMenu
        '
        Me.cmProvider.EditContextMenu.SetUseJanusEditMenu(Me.editCustomerId, True)
        Me.cmProvider.EditContextMenu.SetUseJanusEditMenu(Me.editCompanyName, True)
        Me.cmProvider.EditContextMenu.SetUseJanusEditMenu(Me.editContactName, True)
        Me.cmProvider.EditContextMenu.SetUseJanusEditMenu(Me.editContactTitle, True)
        Me.cmProvider.EditContextMenu.SetUseJanusEditMenu(Me.editAddress, True)
        Me.cmProvider.EditContextMenu.SetUseJanusEditMenu(Me.editCity, True)
        Me.cmProvider.EditContextMenu.SetUseJanusEditMenu(Me.editRegion, True)
        Me.cmProvider.EditContextMenu.SetUseJanusEditMenu(Me.editPostalCode, True)
        Me.cmProvider.EditContextMenu.SetUseJanusEditMenu(Me.editCountry, True)
        Me.cmProvider.EditContextMenu.SetUseJanusEditMenu(Me.editPhone, True)
        Me.cmProvider.EditContextMenu.SetUseJanusEditMenu(Me.editFax, True)
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(8, 104)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(101, 16)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "Address Info:"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(8, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 16)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Contact Info:"
        '
        'editCity
        '
        Me.editCity.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editCity.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.editCity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editCity.Location = New System.Drawing.Point(96, 168)
        Me.editCity.Name = "editCity"
        Me.editCity.Size = New System.Drawing.Size(192, 21)
        Me.editCity.TabIndex = 8
        Me.editCity.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.editCity.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(88, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Customer ID:"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(296, 216)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Fax:"
        '
        'editCustomerId
        '
        Me.editCustomerId.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editCustomerId.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.editCustomerId.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.editCustomerId.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editCustomerId.Location = New System.Drawing.Point(200, 8)
        Me.editCustomerId.MaxLength = 5
        Me.editCustomerId.Name = "editCustomerId"
        Me.editCustomerId.Size = New System.Drawing.Size(80, 21)
        Me.editCustomerId.TabIndex = 0
        Me.editCustomerId.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.editCustomerId.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(296, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Region:"
        '
        'editPostalCode
        '
        Me.editPostalCode.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editPostalCode.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.editPostalCode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editPostalCode.Location = New System.Drawing.Point(96, 192)
        Me.editPostalCode.Name = "editPostalCode"
        Me.editPostalCode.Size = New System.Drawing.Size(192, 21)
        Me.editPostalCode.TabIndex = 12
        Me.editPostalCode.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.editPostalCode.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(296, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Country:"
        '
        'editCompanyName
        '
        Me.editCompanyName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.editCompanyName.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editCompanyName.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.editCompanyName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editCompanyName.Location = New System.Drawing.Point(200, 32)
        Me.editCompanyName.Name = "editCompanyName"
        Me.editCompanyName.Size = New System.Drawing.Size(368, 21)
        Me.editCompanyName.TabIndex = 1
        Me.editCompanyName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.editCompanyName.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'editRegion
        '
        Me.editRegion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.editRegion.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editRegion.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.editRegion.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editRegion.Location = New System.Drawing.Point(352, 168)
        Me.editRegion.Name = "editRegion"
        Me.editRegion.Size = New System.Drawing.Size(216, 21)
        Me.editRegion.TabIndex = 10
        Me.editRegion.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.editRegion.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'editPhone
        '
        Me.editPhone.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editPhone.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.editPhone.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editPhone.Location = New System.Drawing.Point(96, 216)
        Me.editPhone.Name = "editPhone"
        Me.editPhone.Size = New System.Drawing.Size(192, 21)
        Me.editPhone.TabIndex = 16
        Me.editPhone.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.editPhone.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'editAddress
        '
        Me.editAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.editAddress.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editAddress.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.editAddress.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editAddress.Location = New System.Drawing.Point(96, 128)
        Me.editAddress.Multiline = True
        Me.editAddress.Name = "editAddress"
        Me.editAddress.Size = New System.Drawing.Size(472, 32)
        Me.editAddress.TabIndex = 20
        Me.editAddress.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.editAddress.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'editCountry
        '
        Me.editCountry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.editCountry.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editCountry.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.editCountry.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editCountry.Location = New System.Drawing.Point(352, 192)
        Me.editCountry.Name = "editCountry"
        Me.editCountry.Size = New System.Drawing.Size(216, 21)
        Me.editCountry.TabIndex = 14
        Me.editCountry.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.editCountry.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'editFax
        '
        Me.editFax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.editFax.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editFax.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.editFax.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editFax.Location = New System.Drawing.Point(352, 216)
        Me.editFax.Name = "editFax"
        Me.editFax.Size = New System.Drawing.Size(216, 21)
        Me.editFax.TabIndex = 18
        Me.editFax.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.editFax.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(88, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Company Name:"
        '
        'editContactTitle
        '
        Me.editContactTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.editContactTitle.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editContactTitle.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.editContactTitle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editContactTitle.Location = New System.Drawing.Point(352, 80)
        Me.editContactTitle.Name = "editContactTitle"
        Me.editContactTitle.Size = New System.Drawing.Size(216, 21)
        Me.editContactTitle.TabIndex = 3
        Me.editContactTitle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.editContactTitle.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'editContactName
        '
        Me.editContactName.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editContactName.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.editContactName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editContactName.Location = New System.Drawing.Point(96, 80)
        Me.editContactName.Name = "editContactName"
        Me.editContactName.Size = New System.Drawing.Size(192, 21)
        Me.editContactName.TabIndex = 2
        Me.editContactName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.editContactName.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(296, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Title:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Name:"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(16, 128)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 16)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Address:"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 192)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Postal Code:"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(16, 216)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 16)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Phone:"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(16, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "City:"
        '
        'gbBackground
        '
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Etched
        Me.gbBackground.Controls.AddRange(New System.Windows.Forms.Control() {Me.editCity, Me.editCustomerId, Me.editContactName, Me.PictureBox1, Me.Label11, Me.editAddress, Me.Label12, Me.editPostalCode, Me.editFax, Me.Label7, Me.Label4, Me.Label9, Me.Label8, Me.editCountry, Me.editCompanyName, Me.Label1, Me.Label10, Me.Label6, Me.editRegion, Me.Label3, Me.editContactTitle, Me.Label2, Me.Label5, Me.editPhone, Me.Label13})
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(572, 240)
        Me.gbBackground.TabIndex = 0
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'CustomerDataControl
        '
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.gbBackground})
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "CustomerDataControl"
        Me.Size = New System.Drawing.Size(572, 240)
        CType(Me.cmProvider.EditContextMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
