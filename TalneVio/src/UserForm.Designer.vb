Partial Class UserForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents ContactDataControl1 As TalneVio.ContactDataControl
    Friend WithEvents tabContact As Janus.Windows.UI.Tab.UITab
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents ContactControl As TalneVio.ContactDataControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SrComboBox3 As SRCustomControls.SRComboBox
    Friend WithEvents SrLabel20 As SRCustomControls.SRLabel
    Friend WithEvents SrComboBox2 As SRCustomControls.SRComboBox
    Friend WithEvents SrLabel19 As SRCustomControls.SRLabel
    Friend WithEvents SrComboBox1 As SRCustomControls.SRComboBox
    Friend WithEvents SrLabel18 As SRCustomControls.SRLabel
    Friend WithEvents cmdResidentialCalc As SRCustomControls.SRButton
    Friend WithEvents SrTextBoxNumber7 As SRCustomControls.SRTextBoxNumber
    Friend WithEvents SrLabel16 As SRCustomControls.SRLabel
    Friend WithEvents SrTextBoxNumber8 As SRCustomControls.SRTextBoxNumber
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents ChooseControl4 As TalneVio.ChooseControl
    Friend WithEvents SrTextBoxNumber5 As SRCustomControls.SRTextBoxNumber
    Friend WithEvents SrLabel14 As SRCustomControls.SRLabel
    Friend WithEvents SrTextBoxNumber6 As SRCustomControls.SRTextBoxNumber
    Friend WithEvents SrLabel15 As SRCustomControls.SRLabel
    Friend WithEvents SrTextBoxNumber3 As SRCustomControls.SRTextBoxNumber
    Friend WithEvents SrLabel12 As SRCustomControls.SRLabel
    Friend WithEvents SrTextBoxNumber4 As SRCustomControls.SRTextBoxNumber
    Friend WithEvents SrLabel13 As SRCustomControls.SRLabel
    Friend WithEvents SrTextBoxNumber2 As SRCustomControls.SRTextBoxNumber
    Friend WithEvents SrLabel10 As SRCustomControls.SRLabel
    Friend WithEvents SrTextBoxNumber1 As SRCustomControls.SRTextBoxNumber
    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents ChooseControl3 As TalneVio.ChooseControl
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents ChooseControl2 As TalneVio.ChooseControl
    Friend WithEvents ContactDocumentControl As TalneVio.DocumentControl
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents SrTextBox1 As SRCustomControls.SRTextBox
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents cmdSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDelete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDelete1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdClose As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdClose1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UserControl As TalneVio.UserDataControl
    Friend WithEvents ContactControl1 As TalneVio.ContactDataControl
    Friend WithEvents UserControl1 As TalneVio.UserDataControl
    Friend WithEvents cmdSecurityRights As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UserForm))
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.tabContact = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdSecurityRights = New SRCustomControls.SRButton
        Me.UserControl1 = New TalneVio.UserDataControl
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.ContactControl1 = New TalneVio.ContactDataControl
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SrTextBox1 = New SRCustomControls.SRTextBox
        Me.SrComboBox3 = New SRCustomControls.SRComboBox
        Me.SrLabel20 = New SRCustomControls.SRLabel
        Me.SrComboBox2 = New SRCustomControls.SRComboBox
        Me.SrLabel19 = New SRCustomControls.SRLabel
        Me.SrComboBox1 = New SRCustomControls.SRComboBox
        Me.SrLabel18 = New SRCustomControls.SRLabel
        Me.cmdResidentialCalc = New SRCustomControls.SRButton
        Me.SrTextBoxNumber7 = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel16 = New SRCustomControls.SRLabel
        Me.SrTextBoxNumber8 = New SRCustomControls.SRTextBoxNumber
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.SrTextBoxNumber5 = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel14 = New SRCustomControls.SRLabel
        Me.SrTextBoxNumber6 = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel15 = New SRCustomControls.SRLabel
        Me.SrTextBoxNumber3 = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel12 = New SRCustomControls.SRLabel
        Me.SrTextBoxNumber4 = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.SrTextBoxNumber2 = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel10 = New SRCustomControls.SRLabel
        Me.SrTextBoxNumber1 = New SRCustomControls.SRTextBoxNumber
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.cmdSave1 = New Janus.Windows.UI.CommandBars.UICommand("cmdSave")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdDelete1 = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdClose1 = New Janus.Windows.UI.CommandBars.UICommand("cmdClose")
        Me.cmdSave = New Janus.Windows.UI.CommandBars.UICommand("cmdSave")
        Me.cmdDelete = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete")
        Me.cmdClose = New Janus.Windows.UI.CommandBars.UICommand("cmdClose")
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.tabContact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabContact.SuspendLayout()
        Me.UiTabPage2.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.TabPage
        Me.gbBackground.Controls.Add(Me.tabContact)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 26)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(626, 412)
        Me.gbBackground.TabIndex = 260
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'tabContact
        '
        Me.tabContact.Controls.Add(Me.UiTabPage2)
        Me.tabContact.Controls.Add(Me.UiTabPage1)
        Me.tabContact.Location = New System.Drawing.Point(0, 0)
        Me.tabContact.Name = "tabContact"
        Me.tabContact.Size = New System.Drawing.Size(625, 408)
        Me.tabContact.TabIndex = 122
        Me.tabContact.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage2, Me.UiTabPage1})
        Me.tabContact.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.cmdSecurityRights)
        Me.UiTabPage2.Controls.Add(Me.UserControl1)
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 22)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Size = New System.Drawing.Size(623, 385)
        Me.UiTabPage2.TabIndex = 1
        Me.UiTabPage2.Text = "User Information"
        '
        'cmdSecurityRights
        '
        Me.cmdSecurityRights.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSecurityRights.Location = New System.Drawing.Point(504, 320)
        Me.cmdSecurityRights.Name = "cmdSecurityRights"
        Me.cmdSecurityRights.Size = New System.Drawing.Size(104, 24)
        Me.cmdSecurityRights.TabIndex = 2
        Me.cmdSecurityRights.Text = "Security Rights"
        Me.cmdSecurityRights.Visible = False
        '
        'UserControl1
        '
        Me.UserControl1.AllowEdit = True
        Me.UserControl1.BackColor = System.Drawing.SystemColors.Control
        Me.UserControl1.DataSource = Nothing
        Me.UserControl1.DidDataChange = False
        Me.UserControl1.IsAddNew = False
        Me.UserControl1.Location = New System.Drawing.Point(0, 16)
        Me.UserControl1.Name = "UserControl1"
        Me.UserControl1.RefreshLists = True
        Me.UserControl1.Size = New System.Drawing.Size(616, 296)
        Me.UserControl1.TabIndex = 0
        Me.UserControl1.UseTabBackground = False
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.ContactControl1)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 22)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Size = New System.Drawing.Size(623, 385)
        Me.UiTabPage1.TabIndex = 0
        Me.UiTabPage1.Text = "Contact Information"
        '
        'ContactControl1
        '
        Me.ContactControl1.AllowEdit = True
        Me.ContactControl1.BackColor = System.Drawing.SystemColors.Control
        Me.ContactControl1.DataSource = Nothing
        Me.ContactControl1.DidAddressDataChange = False
        Me.ContactControl1.DidDataChange = False
        Me.ContactControl1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactControl1.IsAddNew = False
        Me.ContactControl1.Location = New System.Drawing.Point(0, 8)
        Me.ContactControl1.Name = "ContactControl1"
        Me.ContactControl1.RefreshLists = True
        Me.ContactControl1.Size = New System.Drawing.Size(624, 376)
        Me.ContactControl1.TabIndex = 0
        Me.ContactControl1.UseTabBackground = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.SrTextBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 230)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(412, 136)
        Me.GroupBox1.TabIndex = 162
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Notes"
        '
        'SrTextBox1
        '
        Me.SrTextBox1.AutoScroll = False
        Me.SrTextBox1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.SrTextBox1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.SrTextBox1.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.SrTextBox1.Location = New System.Drawing.Point(22, 30)
        Me.SrTextBox1.Multiline = True
        Me.SrTextBox1.Name = "SrTextBox1"
        Me.SrTextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.SrTextBox1.Size = New System.Drawing.Size(380, 88)
        Me.SrTextBox1.TabIndex = 45
        Me.SrTextBox1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrComboBox3
        '
        Me.SrComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SrComboBox3.Location = New System.Drawing.Point(210, 48)
        Me.SrComboBox3.Name = "SrComboBox3"
        Me.SrComboBox3.Size = New System.Drawing.Size(121, 21)
        Me.SrComboBox3.TabIndex = 161
        '
        'SrLabel20
        '
        Me.SrLabel20.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel20.ForeColor = System.Drawing.Color.Black
        Me.SrLabel20.Location = New System.Drawing.Point(88, 52)
        Me.SrLabel20.Name = "SrLabel20"
        Me.SrLabel20.Size = New System.Drawing.Size(108, 16)
        Me.SrLabel20.TabIndex = 160
        Me.SrLabel20.Text = "Contact Profile Type"
        '
        'SrComboBox2
        '
        Me.SrComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SrComboBox2.Location = New System.Drawing.Point(296, 14)
        Me.SrComboBox2.Name = "SrComboBox2"
        Me.SrComboBox2.Size = New System.Drawing.Size(121, 21)
        Me.SrComboBox2.TabIndex = 159
        '
        'SrLabel19
        '
        Me.SrLabel19.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel19.ForeColor = System.Drawing.Color.Black
        Me.SrLabel19.Location = New System.Drawing.Point(216, 18)
        Me.SrLabel19.Name = "SrLabel19"
        Me.SrLabel19.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel19.TabIndex = 158
        Me.SrLabel19.Text = "Deal Status"
        '
        'SrComboBox1
        '
        Me.SrComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SrComboBox1.Location = New System.Drawing.Point(88, 14)
        Me.SrComboBox1.Name = "SrComboBox1"
        Me.SrComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.SrComboBox1.TabIndex = 157
        '
        'SrLabel18
        '
        Me.SrLabel18.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel18.ForeColor = System.Drawing.Color.Black
        Me.SrLabel18.Location = New System.Drawing.Point(8, 16)
        Me.SrLabel18.Name = "SrLabel18"
        Me.SrLabel18.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel18.TabIndex = 156
        Me.SrLabel18.Text = "Deal Type"
        '
        'cmdResidentialCalc
        '
        Me.cmdResidentialCalc.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdResidentialCalc.Location = New System.Drawing.Point(24, 94)
        Me.cmdResidentialCalc.Name = "cmdResidentialCalc"
        Me.cmdResidentialCalc.Size = New System.Drawing.Size(86, 25)
        Me.cmdResidentialCalc.TabIndex = 155
        Me.cmdResidentialCalc.Text = "Price Range"
        '
        'SrTextBoxNumber7
        '
        Me.SrTextBoxNumber7.AutoScroll = False
        Me.SrTextBoxNumber7.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber7.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber7.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.SrTextBoxNumber7.EditMode = Janus.Windows.GridEX.NumericEditMode.Currency
        Me.SrTextBoxNumber7.FormatString = "#,##0"
        Me.SrTextBoxNumber7.Location = New System.Drawing.Point(248, 98)
        Me.SrTextBoxNumber7.Name = "SrTextBoxNumber7"
        Me.SrTextBoxNumber7.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.StoreAsNull
        Me.SrTextBoxNumber7.Size = New System.Drawing.Size(96, 20)
        Me.SrTextBoxNumber7.TabIndex = 154
        Me.SrTextBoxNumber7.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.SrTextBoxNumber7.Value = Nothing
        '
        'SrLabel16
        '
        Me.SrLabel16.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel16.ForeColor = System.Drawing.Color.Black
        Me.SrLabel16.Location = New System.Drawing.Point(216, 98)
        Me.SrLabel16.Name = "SrLabel16"
        Me.SrLabel16.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel16.TabIndex = 153
        Me.SrLabel16.Text = "to"
        '
        'SrTextBoxNumber8
        '
        Me.SrTextBoxNumber8.AutoScroll = False
        Me.SrTextBoxNumber8.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber8.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber8.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.SrTextBoxNumber8.EditMode = Janus.Windows.GridEX.NumericEditMode.Currency
        Me.SrTextBoxNumber8.FormatString = "#,##0"
        Me.SrTextBoxNumber8.Location = New System.Drawing.Point(112, 98)
        Me.SrTextBoxNumber8.Name = "SrTextBoxNumber8"
        Me.SrTextBoxNumber8.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.StoreAsNull
        Me.SrTextBoxNumber8.Size = New System.Drawing.Size(96, 20)
        Me.SrTextBoxNumber8.TabIndex = 152
        Me.SrTextBoxNumber8.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.SrTextBoxNumber8.Value = Nothing
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Location = New System.Drawing.Point(430, 260)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(384, 104)
        Me.GroupBox8.TabIndex = 150
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Neighborhood"
        '
        'SrTextBoxNumber5
        '
        Me.SrTextBoxNumber5.AutoScroll = False
        Me.SrTextBoxNumber5.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber5.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber5.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.SrTextBoxNumber5.EditMode = Janus.Windows.GridEX.NumericEditMode.Currency
        Me.SrTextBoxNumber5.FormatString = "#,##0"
        Me.SrTextBoxNumber5.Location = New System.Drawing.Point(248, 202)
        Me.SrTextBoxNumber5.Name = "SrTextBoxNumber5"
        Me.SrTextBoxNumber5.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.StoreAsNull
        Me.SrTextBoxNumber5.Size = New System.Drawing.Size(96, 20)
        Me.SrTextBoxNumber5.TabIndex = 149
        Me.SrTextBoxNumber5.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.SrTextBoxNumber5.Value = Nothing
        '
        'SrLabel14
        '
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.Location = New System.Drawing.Point(216, 202)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel14.TabIndex = 148
        Me.SrLabel14.Text = "to"
        '
        'SrTextBoxNumber6
        '
        Me.SrTextBoxNumber6.AutoScroll = False
        Me.SrTextBoxNumber6.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber6.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber6.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.SrTextBoxNumber6.EditMode = Janus.Windows.GridEX.NumericEditMode.Currency
        Me.SrTextBoxNumber6.FormatString = "#,##0"
        Me.SrTextBoxNumber6.Location = New System.Drawing.Point(112, 202)
        Me.SrTextBoxNumber6.Name = "SrTextBoxNumber6"
        Me.SrTextBoxNumber6.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.StoreAsNull
        Me.SrTextBoxNumber6.Size = New System.Drawing.Size(96, 20)
        Me.SrTextBoxNumber6.TabIndex = 147
        Me.SrTextBoxNumber6.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.SrTextBoxNumber6.Value = Nothing
        '
        'SrLabel15
        '
        Me.SrLabel15.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel15.ForeColor = System.Drawing.Color.Black
        Me.SrLabel15.Location = New System.Drawing.Point(24, 202)
        Me.SrLabel15.Name = "SrLabel15"
        Me.SrLabel15.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel15.TabIndex = 146
        Me.SrLabel15.Text = "Bathrooms"
        '
        'SrTextBoxNumber3
        '
        Me.SrTextBoxNumber3.AutoScroll = False
        Me.SrTextBoxNumber3.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber3.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber3.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.SrTextBoxNumber3.EditMode = Janus.Windows.GridEX.NumericEditMode.Currency
        Me.SrTextBoxNumber3.FormatString = "#,##0"
        Me.SrTextBoxNumber3.Location = New System.Drawing.Point(248, 168)
        Me.SrTextBoxNumber3.Name = "SrTextBoxNumber3"
        Me.SrTextBoxNumber3.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.StoreAsNull
        Me.SrTextBoxNumber3.Size = New System.Drawing.Size(96, 20)
        Me.SrTextBoxNumber3.TabIndex = 145
        Me.SrTextBoxNumber3.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.SrTextBoxNumber3.Value = Nothing
        '
        'SrLabel12
        '
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(216, 168)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel12.TabIndex = 144
        Me.SrLabel12.Text = "to"
        '
        'SrTextBoxNumber4
        '
        Me.SrTextBoxNumber4.AutoScroll = False
        Me.SrTextBoxNumber4.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber4.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber4.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.SrTextBoxNumber4.EditMode = Janus.Windows.GridEX.NumericEditMode.Currency
        Me.SrTextBoxNumber4.FormatString = "#,##0"
        Me.SrTextBoxNumber4.Location = New System.Drawing.Point(112, 168)
        Me.SrTextBoxNumber4.Name = "SrTextBoxNumber4"
        Me.SrTextBoxNumber4.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.StoreAsNull
        Me.SrTextBoxNumber4.Size = New System.Drawing.Size(96, 20)
        Me.SrTextBoxNumber4.TabIndex = 143
        Me.SrTextBoxNumber4.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.SrTextBoxNumber4.Value = Nothing
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(24, 168)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel13.TabIndex = 142
        Me.SrLabel13.Text = "Bedrooms"
        '
        'SrTextBoxNumber2
        '
        Me.SrTextBoxNumber2.AutoScroll = False
        Me.SrTextBoxNumber2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber2.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.SrTextBoxNumber2.EditMode = Janus.Windows.GridEX.NumericEditMode.Currency
        Me.SrTextBoxNumber2.FormatString = "#,##0"
        Me.SrTextBoxNumber2.Location = New System.Drawing.Point(248, 136)
        Me.SrTextBoxNumber2.Name = "SrTextBoxNumber2"
        Me.SrTextBoxNumber2.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.StoreAsNull
        Me.SrTextBoxNumber2.Size = New System.Drawing.Size(96, 20)
        Me.SrTextBoxNumber2.TabIndex = 141
        Me.SrTextBoxNumber2.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.SrTextBoxNumber2.Value = Nothing
        '
        'SrLabel10
        '
        Me.SrLabel10.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel10.ForeColor = System.Drawing.Color.Black
        Me.SrLabel10.Location = New System.Drawing.Point(216, 136)
        Me.SrLabel10.Name = "SrLabel10"
        Me.SrLabel10.Size = New System.Drawing.Size(16, 16)
        Me.SrLabel10.TabIndex = 140
        Me.SrLabel10.Text = "to"
        '
        'SrTextBoxNumber1
        '
        Me.SrTextBoxNumber1.AutoScroll = False
        Me.SrTextBoxNumber1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.SrTextBoxNumber1.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.SrTextBoxNumber1.EditMode = Janus.Windows.GridEX.NumericEditMode.Currency
        Me.SrTextBoxNumber1.FormatString = "#,##0"
        Me.SrTextBoxNumber1.Location = New System.Drawing.Point(112, 136)
        Me.SrTextBoxNumber1.Name = "SrTextBoxNumber1"
        Me.SrTextBoxNumber1.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.StoreAsNull
        Me.SrTextBoxNumber1.Size = New System.Drawing.Size(96, 20)
        Me.SrTextBoxNumber1.TabIndex = 139
        Me.SrTextBoxNumber1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.SrTextBoxNumber1.Value = Nothing
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(24, 136)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel8.TabIndex = 138
        Me.SrLabel8.Text = "Square Feet"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Location = New System.Drawing.Point(430, 134)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(384, 104)
        Me.GroupBox7.TabIndex = 137
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Style of Home"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Location = New System.Drawing.Point(430, 8)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(384, 104)
        Me.GroupBox6.TabIndex = 136
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Property Type"
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSave, Me.cmdDelete, Me.cmdClose})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.Id = New System.Guid("528254e4-ae61-46bd-a6fb-fa9b7bff3879")
        Me.UiCommandManager1.ImageList = Me.ImageList2
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.LockCommandBars = True
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.TabIndex = 0
        '
        'UiCommandBar1
        '
        Me.UiCommandBar1.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSave1, Me.Separator1, Me.cmdDelete1, Me.Separator2, Me.cmdClose1})
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.OriginalRowIndex = -1
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.Size = New System.Drawing.Size(101, 26)
        Me.UiCommandBar1.TabIndex = 0
        Me.UiCommandBar1.Text = "CommandBar1"
        '
        'cmdSave1
        '
        Me.cmdSave1.Key = "cmdSave"
        Me.cmdSave1.Name = "cmdSave1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'cmdDelete1
        '
        Me.cmdDelete1.Key = "cmdDelete"
        Me.cmdDelete1.Name = "cmdDelete1"
        Me.cmdDelete1.Visible = Janus.Windows.UI.InheritableBoolean.[False]
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'cmdClose1
        '
        Me.cmdClose1.Key = "cmdClose"
        Me.cmdClose1.Name = "cmdClose1"
        '
        'cmdSave
        '
        Me.cmdSave.ImageIndex = 2
        Me.cmdSave.Key = "cmdSave"
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Text = "Save"
        '
        'cmdDelete
        '
        Me.cmdDelete.ImageIndex = 1
        Me.cmdDelete.Key = "cmdDelete"
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Text = "Delete"
        '
        'cmdClose
        '
        Me.cmdClose.Key = "cmdClose"
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Text = "Close"
        '
        'ImageList2
        '
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.TabIndex = 0
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.TabIndex = 0
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.UiCommandBar1)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(626, 26)
        Me.TopRebar1.TabIndex = 261
        '
        'UserForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(626, 438)
        Me.Controls.Add(Me.gbBackground)
        Me.Controls.Add(Me.TopRebar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UserForm"
        Me.Text = "User Form"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.tabContact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabContact.ResumeLayout(False)
        Me.UiTabPage2.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
