Partial Class ContactForm
    Inherits SRCustomControls.SRForm

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ContactForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lvwRelatedProperties = New System.Windows.Forms.ListBox
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.cmdSave1 = New Janus.Windows.UI.CommandBars.UICommand("cmdSave")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdPrint1 = New Janus.Windows.UI.CommandBars.UICommand("cmdPrint")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdDelete21 = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete2")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdProfileSearch1 = New Janus.Windows.UI.CommandBars.UICommand("cmdProfileSearch")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdContactOwnership1 = New Janus.Windows.UI.CommandBars.UICommand("cmdContactOwnership")
        Me.Separator9 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Separator10 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdAdd1 = New Janus.Windows.UI.CommandBars.UICommand("cmdAdd")
        Me.Separator8 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdSaveClose1 = New Janus.Windows.UI.CommandBars.UICommand("cmdSaveClose")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdClose1 = New Janus.Windows.UI.CommandBars.UICommand("cmdClose")
        Me.cmdSave2 = New Janus.Windows.UI.CommandBars.UICommand("cmdSave")
        Me.cmdPrint2 = New Janus.Windows.UI.CommandBars.UICommand("cmdPrint")
        Me.cmdPrintThisContact1 = New Janus.Windows.UI.CommandBars.UICommand("cmdPrintThisContact")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdPrintFaxCoverSheet1 = New Janus.Windows.UI.CommandBars.UICommand("cmdPrintFaxCoverSheet")
        Me.cmdClose = New Janus.Windows.UI.CommandBars.UICommand("cmdClose")
        Me.cmdPrintThisContact = New Janus.Windows.UI.CommandBars.UICommand("cmdPrintThisContact")
        Me.cmdPrintAllContacts = New Janus.Windows.UI.CommandBars.UICommand("cmdPrintAllContacts")
        Me.cmdPrintFaxCoverSheet = New Janus.Windows.UI.CommandBars.UICommand("cmdPrintFaxCoverSheet")
        Me.cmdDelete2 = New Janus.Windows.UI.CommandBars.UICommand("cmdDelete2")
        Me.cmdProfileSearch = New Janus.Windows.UI.CommandBars.UICommand("cmdProfileSearch")
        Me.cmdSaveClose = New Janus.Windows.UI.CommandBars.UICommand("cmdSaveClose")
        Me.cmdContactOwnership = New Janus.Windows.UI.CommandBars.UICommand("cmdContactOwnership")
        Me.cmdEditContactOwnership1 = New Janus.Windows.UI.CommandBars.UICommand("cmdEditContactOwnership")
        Me.cmdAddToOtherUsersLists1 = New Janus.Windows.UI.CommandBars.UICommand("cmdAddToOtherUsersLists")
        Me.cmdAddRemoveToMyContacts1 = New Janus.Windows.UI.CommandBars.UICommand("cmdAddRemoveToMyContacts")
        Me.cmdEditContactOwnership = New Janus.Windows.UI.CommandBars.UICommand("cmdEditContactOwnership")
        Me.cmdAddToOtherUsersLists = New Janus.Windows.UI.CommandBars.UICommand("cmdAddToOtherUsersLists")
        Me.cmdAddRemoveToMyContacts = New Janus.Windows.UI.CommandBars.UICommand("cmdAddRemoveToMyContacts")
        Me.cmdAdd = New Janus.Windows.UI.CommandBars.UICommand("cmdAdd")
        Me.cmdAddAppointment1 = New Janus.Windows.UI.CommandBars.UICommand("cmdAddAppointment")
        Me.cmdAddToDo1 = New Janus.Windows.UI.CommandBars.UICommand("cmdAddToDo")
        Me.cmdAddAppointment = New Janus.Windows.UI.CommandBars.UICommand("cmdAddAppointment")
        Me.cmdAddToDo = New Janus.Windows.UI.CommandBars.UICommand("cmdAddToDo")
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox
        Me.tabContact = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdUpdateLastVerified = New SRCustomControls.SRButton
        Me.lblLastVerified = New SRCustomControls.SRLabel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lvwRelatedContacts = New System.Windows.Forms.ListBox
        Me.cmdRelatedContacts = New SRCustomControls.SRButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdRelatedProperties = New SRCustomControls.SRButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.gexEntities = New Janus.Windows.GridEX.GridEX
        Me.cmdEntities = New SRCustomControls.SRButton
        Me.ContactControl = New TalneVio.ContactDataControl
        Me.UiTabPage4 = New Janus.Windows.UI.Tab.UITabPage
        Me.ContactOEMemberListDataControl = New TalneVio.ContactOEMemberListDataControl
        Me.ContactCompanyContactListDataControl = New TalneVio.ContactCompanyContactListDataControl
        Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage
        Me.ContactProfileCollectionControl = New TalneVio.ContactProfileCollectionDataControl
        Me.UiTabPage5 = New Janus.Windows.UI.Tab.UITabPage
        Me.fvCustomAttributes = New TalneVio.FieldValueContainerControl
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
        Me.ContactDocumentControl = New TalneVio.DocumentControl
        Me.UiTabPage6 = New Janus.Windows.UI.Tab.UITabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cmdExportExcel = New SRCustomControls.SRButton
        Me.cmdPrintPS = New SRCustomControls.SRButton
        Me.cmdDeleteActionPlanGroup = New SRCustomControls.SRButton
        Me.cmdActionPlan = New SRCustomControls.SRButton
        Me.cmbActionPlans = New SRCustomControls.SRUIComboBox
        Me.chkAllActionPlans = New SRCustomControls.SRCheckBox
        Me.cmdExport = New SRCustomControls.SRButton
        Me.cmdDeleteActionPlan = New SRCustomControls.SRButton
        Me.gexActionPlan = New Janus.Windows.GridEX.GridEX
        Me.UiTabPage12 = New Janus.Windows.UI.Tab.UITabPage
        Me.cmbHouseTypeR = New SRCustomControls.SRUIComboBox
        Me.cmdProfileSearch2 = New Janus.Windows.UI.CommandBars.UICommand("cmdProfileSearch")
        Me.cmdProfileSearch3 = New Janus.Windows.UI.CommandBars.UICommand("cmdProfileSearch")
        Me.Separator7 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdSave3 = New Janus.Windows.UI.CommandBars.UICommand("cmdSave")
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.tabContact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabContact.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.gexEntities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage4.SuspendLayout()
        Me.UiTabPage3.SuspendLayout()
        Me.UiTabPage5.SuspendLayout()
        Me.UiTabPage2.SuspendLayout()
        Me.UiTabPage6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.gexActionPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lvwRelatedProperties
        '
        Me.lvwRelatedProperties.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvwRelatedProperties.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwRelatedProperties.Location = New System.Drawing.Point(12, 20)
        Me.lvwRelatedProperties.Name = "lvwRelatedProperties"
        Me.lvwRelatedProperties.Size = New System.Drawing.Size(136, 80)
        Me.lvwRelatedProperties.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.lvwRelatedProperties, "If this contact is attached to a property, a list of his properties will show up " & _
                "here.")
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSave2, Me.cmdPrint2, Me.cmdClose, Me.cmdPrintThisContact, Me.cmdPrintAllContacts, Me.cmdPrintFaxCoverSheet, Me.cmdDelete2, Me.cmdProfileSearch, Me.cmdSaveClose, Me.cmdContactOwnership, Me.cmdEditContactOwnership, Me.cmdAddToOtherUsersLists, Me.cmdAddRemoveToMyContacts, Me.cmdAdd, Me.cmdAddAppointment, Me.cmdAddToDo})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.Id = New System.Guid("e10d898e-fff2-4fdd-9022-af5ed233ffc5")
        Me.UiCommandManager1.ImageList = Me.imageList1
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.LockCommandBars = True
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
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
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdSave1, Me.Separator1, Me.cmdPrint1, Me.Separator2, Me.cmdDelete21, Me.Separator4, Me.cmdProfileSearch1, Me.Separator5, Me.cmdContactOwnership1, Me.Separator9, Me.Separator10, Me.cmdAdd1, Me.Separator8, Me.cmdSaveClose1, Me.Separator6, Me.cmdClose1})
        Me.UiCommandBar1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.Size = New System.Drawing.Size(658, 26)
        Me.UiCommandBar1.TabIndex = 0
        Me.UiCommandBar1.Text = "cmdTopBar"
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
        'cmdPrint1
        '
        Me.cmdPrint1.Key = "cmdPrint"
        Me.cmdPrint1.Name = "cmdPrint1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'cmdDelete21
        '
        Me.cmdDelete21.Key = "cmdDelete2"
        Me.cmdDelete21.Name = "cmdDelete21"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'cmdProfileSearch1
        '
        Me.cmdProfileSearch1.Key = "cmdProfileSearch"
        Me.cmdProfileSearch1.Name = "cmdProfileSearch1"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'cmdContactOwnership1
        '
        Me.cmdContactOwnership1.Key = "cmdContactOwnership"
        Me.cmdContactOwnership1.Name = "cmdContactOwnership1"
        '
        'Separator9
        '
        Me.Separator9.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator9.Key = "Separator"
        Me.Separator9.Name = "Separator9"
        '
        'Separator10
        '
        Me.Separator10.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator10.Key = "Separator"
        Me.Separator10.Name = "Separator10"
        '
        'cmdAdd1
        '
        Me.cmdAdd1.Key = "cmdAdd"
        Me.cmdAdd1.Name = "cmdAdd1"
        '
        'Separator8
        '
        Me.Separator8.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator8.Key = "Separator"
        Me.Separator8.Name = "Separator8"
        '
        'cmdSaveClose1
        '
        Me.cmdSaveClose1.Key = "cmdSaveClose"
        Me.cmdSaveClose1.Name = "cmdSaveClose1"
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
        '
        'cmdClose1
        '
        Me.cmdClose1.Key = "cmdClose"
        Me.cmdClose1.Name = "cmdClose1"
        '
        'cmdSave2
        '
        Me.cmdSave2.ImageIndex = 4
        Me.cmdSave2.Key = "cmdSave"
        Me.cmdSave2.Name = "cmdSave2"
        Me.cmdSave2.Text = "Save"
        '
        'cmdPrint2
        '
        Me.cmdPrint2.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdPrintThisContact1, Me.Separator3, Me.cmdPrintFaxCoverSheet1})
        Me.cmdPrint2.ImageIndex = 0
        Me.cmdPrint2.Key = "cmdPrint"
        Me.cmdPrint2.Name = "cmdPrint2"
        Me.cmdPrint2.Text = "Print"
        '
        'cmdPrintThisContact1
        '
        Me.cmdPrintThisContact1.Key = "cmdPrintThisContact"
        Me.cmdPrintThisContact1.Name = "cmdPrintThisContact1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'cmdPrintFaxCoverSheet1
        '
        Me.cmdPrintFaxCoverSheet1.Key = "cmdPrintFaxCoverSheet"
        Me.cmdPrintFaxCoverSheet1.Name = "cmdPrintFaxCoverSheet1"
        '
        'cmdClose
        '
        Me.cmdClose.Key = "cmdClose"
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Text = "Close"
        '
        'cmdPrintThisContact
        '
        Me.cmdPrintThisContact.Key = "cmdPrintThisContact"
        Me.cmdPrintThisContact.Name = "cmdPrintThisContact"
        Me.cmdPrintThisContact.Text = "This Contact"
        '
        'cmdPrintAllContacts
        '
        Me.cmdPrintAllContacts.Key = "cmdPrintAllContacts"
        Me.cmdPrintAllContacts.Name = "cmdPrintAllContacts"
        Me.cmdPrintAllContacts.Text = "All Contacts"
        '
        'cmdPrintFaxCoverSheet
        '
        Me.cmdPrintFaxCoverSheet.Key = "cmdPrintFaxCoverSheet"
        Me.cmdPrintFaxCoverSheet.Name = "cmdPrintFaxCoverSheet"
        Me.cmdPrintFaxCoverSheet.Text = "Fax Cover Sheet"
        '
        'cmdDelete2
        '
        Me.cmdDelete2.ImageIndex = 3
        Me.cmdDelete2.Key = "cmdDelete2"
        Me.cmdDelete2.Name = "cmdDelete2"
        Me.cmdDelete2.Text = "Delete"
        '
        'cmdProfileSearch
        '
        Me.cmdProfileSearch.ImageIndex = 5
        Me.cmdProfileSearch.Key = "cmdProfileSearch"
        Me.cmdProfileSearch.Name = "cmdProfileSearch"
        Me.cmdProfileSearch.Text = "Property Search"
        Me.cmdProfileSearch.Visible = Janus.Windows.UI.InheritableBoolean.[True]
        '
        'cmdSaveClose
        '
        Me.cmdSaveClose.ImageIndex = 4
        Me.cmdSaveClose.Key = "cmdSaveClose"
        Me.cmdSaveClose.Name = "cmdSaveClose"
        Me.cmdSaveClose.Text = "Save and Close"
        '
        'cmdContactOwnership
        '
        Me.cmdContactOwnership.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdEditContactOwnership1, Me.cmdAddToOtherUsersLists1, Me.cmdAddRemoveToMyContacts1})
        Me.cmdContactOwnership.Key = "cmdContactOwnership"
        Me.cmdContactOwnership.Name = "cmdContactOwnership"
        Me.cmdContactOwnership.Text = "Contact Ownership"
        '
        'cmdEditContactOwnership1
        '
        Me.cmdEditContactOwnership1.Key = "cmdEditContactOwnership"
        Me.cmdEditContactOwnership1.Name = "cmdEditContactOwnership1"
        '
        'cmdAddToOtherUsersLists1
        '
        Me.cmdAddToOtherUsersLists1.Key = "cmdAddToOtherUsersLists"
        Me.cmdAddToOtherUsersLists1.Name = "cmdAddToOtherUsersLists1"
        '
        'cmdAddRemoveToMyContacts1
        '
        Me.cmdAddRemoveToMyContacts1.Key = "cmdAddRemoveToMyContacts"
        Me.cmdAddRemoveToMyContacts1.Name = "cmdAddRemoveToMyContacts1"
        '
        'cmdEditContactOwnership
        '
        Me.cmdEditContactOwnership.Key = "cmdEditContactOwnership"
        Me.cmdEditContactOwnership.Name = "cmdEditContactOwnership"
        Me.cmdEditContactOwnership.Text = "View Contact Ownership"
        '
        'cmdAddToOtherUsersLists
        '
        Me.cmdAddToOtherUsersLists.Key = "cmdAddToOtherUsersLists"
        Me.cmdAddToOtherUsersLists.Name = "cmdAddToOtherUsersLists"
        Me.cmdAddToOtherUsersLists.Text = "Add To Other Users' Lists"
        '
        'cmdAddRemoveToMyContacts
        '
        Me.cmdAddRemoveToMyContacts.Key = "cmdAddRemoveToMyContacts"
        Me.cmdAddRemoveToMyContacts.Name = "cmdAddRemoveToMyContacts"
        Me.cmdAddRemoveToMyContacts.Text = "Add To My Contacts"
        '
        'cmdAdd
        '
        Me.cmdAdd.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdAddAppointment1, Me.cmdAddToDo1})
        Me.cmdAdd.Key = "cmdAdd"
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Text = "Add"
        '
        'cmdAddAppointment1
        '
        Me.cmdAddAppointment1.Key = "cmdAddAppointment"
        Me.cmdAddAppointment1.Name = "cmdAddAppointment1"
        '
        'cmdAddToDo1
        '
        Me.cmdAddToDo1.Key = "cmdAddToDo"
        Me.cmdAddToDo1.Name = "cmdAddToDo1"
        '
        'cmdAddAppointment
        '
        Me.cmdAddAppointment.ImageIndex = 6
        Me.cmdAddAppointment.Key = "cmdAddAppointment"
        Me.cmdAddAppointment.Name = "cmdAddAppointment"
        Me.cmdAddAppointment.Text = "Appointment"
        '
        'cmdAddToDo
        '
        Me.cmdAddToDo.ImageIndex = 7
        Me.cmdAddToDo.Key = "cmdAddToDo"
        Me.cmdAddToDo.Name = "cmdAddToDo"
        Me.cmdAddToDo.Text = "To-Do"
        '
        'imageList1
        '
        Me.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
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
        Me.TopRebar1.Size = New System.Drawing.Size(794, 26)
        Me.TopRebar1.TabIndex = 3
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.SystemColors.Control
        Me.BackPanel.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.WindowsXPExplorerBarItem
        Me.BackPanel.Controls.Add(Me.tabContact)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BackPanel.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.BackPanel.Location = New System.Drawing.Point(0, 26)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(794, 442)
        Me.BackPanel.TabIndex = 502
        Me.BackPanel.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'tabContact
        '
        Me.tabContact.Controls.Add(Me.UiTabPage1)
        Me.tabContact.Controls.Add(Me.UiTabPage4)
        Me.tabContact.Controls.Add(Me.UiTabPage3)
        Me.tabContact.Controls.Add(Me.UiTabPage5)
        Me.tabContact.Controls.Add(Me.UiTabPage2)
        Me.tabContact.Controls.Add(Me.UiTabPage6)
        Me.tabContact.Location = New System.Drawing.Point(0, 0)
        Me.tabContact.Name = "tabContact"
        Me.tabContact.Size = New System.Drawing.Size(824, 550)
        Me.tabContact.TabIndex = 115
        Me.tabContact.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1, Me.UiTabPage4, Me.UiTabPage3, Me.UiTabPage5, Me.UiTabPage2, Me.UiTabPage6})
        Me.tabContact.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Standard
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.cmdUpdateLastVerified)
        Me.UiTabPage1.Controls.Add(Me.lblLastVerified)
        Me.UiTabPage1.Controls.Add(Me.GroupBox3)
        Me.UiTabPage1.Controls.Add(Me.GroupBox2)
        Me.UiTabPage1.Controls.Add(Me.GroupBox1)
        Me.UiTabPage1.Controls.Add(Me.ContactControl)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Size = New System.Drawing.Size(822, 528)
        Me.UiTabPage1.TabIndex = 0
        Me.UiTabPage1.Text = "Contact Information"
        Me.UiTabPage1.Visible = False
        '
        'cmdUpdateLastVerified
        '
        Me.cmdUpdateLastVerified.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdateLastVerified.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUpdateLastVerified.Location = New System.Drawing.Point(734, 380)
        Me.cmdUpdateLastVerified.Name = "cmdUpdateLastVerified"
        Me.cmdUpdateLastVerified.Size = New System.Drawing.Size(58, 25)
        Me.cmdUpdateLastVerified.TabIndex = 41
        Me.cmdUpdateLastVerified.Text = "Update"
        '
        'lblLastVerified
        '
        Me.lblLastVerified.BackColor = System.Drawing.Color.Transparent
        Me.lblLastVerified.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastVerified.ForeColor = System.Drawing.Color.Black
        Me.lblLastVerified.Location = New System.Drawing.Point(626, 386)
        Me.lblLastVerified.Name = "lblLastVerified"
        Me.lblLastVerified.Size = New System.Drawing.Size(106, 14)
        Me.lblLastVerified.TabIndex = 40
        Me.lblLastVerified.Text = "Verified:"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.lvwRelatedContacts)
        Me.GroupBox3.Controls.Add(Me.cmdRelatedContacts)
        Me.GroupBox3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(626, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(160, 130)
        Me.GroupBox3.TabIndex = 36
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Related Contacts"
        '
        'lvwRelatedContacts
        '
        Me.lvwRelatedContacts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvwRelatedContacts.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwRelatedContacts.Location = New System.Drawing.Point(8, 20)
        Me.lvwRelatedContacts.Name = "lvwRelatedContacts"
        Me.lvwRelatedContacts.Size = New System.Drawing.Size(144, 80)
        Me.lvwRelatedContacts.TabIndex = 30
        '
        'cmdRelatedContacts
        '
        Me.cmdRelatedContacts.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRelatedContacts.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRelatedContacts.Location = New System.Drawing.Point(53, 104)
        Me.cmdRelatedContacts.Name = "cmdRelatedContacts"
        Me.cmdRelatedContacts.Size = New System.Drawing.Size(48, 16)
        Me.cmdRelatedContacts.TabIndex = 29
        Me.cmdRelatedContacts.Text = "Add"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.cmdRelatedProperties)
        Me.GroupBox2.Controls.Add(Me.lvwRelatedProperties)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(624, 132)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(160, 124)
        Me.GroupBox2.TabIndex = 35
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Related Properties"
        '
        'cmdRelatedProperties
        '
        Me.cmdRelatedProperties.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRelatedProperties.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRelatedProperties.Location = New System.Drawing.Point(56, 104)
        Me.cmdRelatedProperties.Name = "cmdRelatedProperties"
        Me.cmdRelatedProperties.Size = New System.Drawing.Size(48, 16)
        Me.cmdRelatedProperties.TabIndex = 32
        Me.cmdRelatedProperties.Text = "Add"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.gexEntities)
        Me.GroupBox1.Controls.Add(Me.cmdEntities)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(624, 258)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(160, 120)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Entities"
        '
        'gexEntities
        '
        Me.gexEntities.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexEntities.Location = New System.Drawing.Point(8, 24)
        Me.gexEntities.Name = "gexEntities"
        Me.gexEntities.Size = New System.Drawing.Size(144, 68)
        Me.gexEntities.TabIndex = 30
        '
        'cmdEntities
        '
        Me.cmdEntities.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEntities.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEntities.Location = New System.Drawing.Point(56, 96)
        Me.cmdEntities.Name = "cmdEntities"
        Me.cmdEntities.Size = New System.Drawing.Size(48, 16)
        Me.cmdEntities.TabIndex = 29
        Me.cmdEntities.Text = "Add"
        '
        'ContactControl
        '
        Me.ContactControl.AllowEdit = True
        Me.ContactControl.BackColor = System.Drawing.SystemColors.Control
        Me.ContactControl.DataSource = Nothing
        Me.ContactControl.DidAddressDataChange = False
        Me.ContactControl.DidDataChange = False
        Me.ContactControl.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactControl.IsAddNew = False
        Me.ContactControl.Location = New System.Drawing.Point(0, 6)
        Me.ContactControl.Name = "ContactControl"
        Me.ContactControl.RefreshLists = True
        Me.ContactControl.Size = New System.Drawing.Size(624, 398)
        Me.ContactControl.TabIndex = 10
        Me.ContactControl.UseTabBackground = False
        '
        'UiTabPage4
        '
        Me.UiTabPage4.Controls.Add(Me.ContactOEMemberListDataControl)
        Me.UiTabPage4.Controls.Add(Me.ContactCompanyContactListDataControl)
        Me.UiTabPage4.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage4.Name = "UiTabPage4"
        Me.UiTabPage4.Size = New System.Drawing.Size(822, 528)
        Me.UiTabPage4.TabIndex = 4
        Me.UiTabPage4.Text = "Company Contacts"
        '
        'ContactOEMemberListDataControl
        '
        Me.ContactOEMemberListDataControl.AllowEdit = True
        Me.ContactOEMemberListDataControl.BackColor = System.Drawing.SystemColors.Control
        Me.ContactOEMemberListDataControl.DataSource = Nothing
        Me.ContactOEMemberListDataControl.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactOEMemberListDataControl.IsAddNew = False
        Me.ContactOEMemberListDataControl.Location = New System.Drawing.Point(7, 3)
        Me.ContactOEMemberListDataControl.Name = "ContactOEMemberListDataControl"
        Me.ContactOEMemberListDataControl.RefreshLists = True
        Me.ContactOEMemberListDataControl.Size = New System.Drawing.Size(808, 389)
        Me.ContactOEMemberListDataControl.TabIndex = 3
        Me.ContactOEMemberListDataControl.UseTabBackground = False
        '
        'ContactCompanyContactListDataControl
        '
        Me.ContactCompanyContactListDataControl.AllowEdit = True
        Me.ContactCompanyContactListDataControl.BackColor = System.Drawing.SystemColors.Control
        Me.ContactCompanyContactListDataControl.DataSource = Nothing
        Me.ContactCompanyContactListDataControl.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactCompanyContactListDataControl.IsAddNew = False
        Me.ContactCompanyContactListDataControl.Location = New System.Drawing.Point(7, 3)
        Me.ContactCompanyContactListDataControl.Name = "ContactCompanyContactListDataControl"
        Me.ContactCompanyContactListDataControl.RefreshLists = True
        Me.ContactCompanyContactListDataControl.Size = New System.Drawing.Size(808, 380)
        Me.ContactCompanyContactListDataControl.TabIndex = 2
        Me.ContactCompanyContactListDataControl.UseTabBackground = False
        '
        'UiTabPage3
        '
        Me.UiTabPage3.Controls.Add(Me.ContactProfileCollectionControl)
        Me.UiTabPage3.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage3.Name = "UiTabPage3"
        Me.UiTabPage3.Size = New System.Drawing.Size(822, 528)
        Me.UiTabPage3.TabIndex = 3
        Me.UiTabPage3.Text = "Contact Profile"
        '
        'ContactProfileCollectionControl
        '
        Me.ContactProfileCollectionControl.BackColor = System.Drawing.SystemColors.Control
        Me.ContactProfileCollectionControl.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactProfileCollectionControl.Location = New System.Drawing.Point(0, 0)
        Me.ContactProfileCollectionControl.Name = "ContactProfileCollectionControl"
        Me.ContactProfileCollectionControl.Size = New System.Drawing.Size(800, 382)
        Me.ContactProfileCollectionControl.TabIndex = 0
        '
        'UiTabPage5
        '
        Me.UiTabPage5.Controls.Add(Me.fvCustomAttributes)
        Me.UiTabPage5.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage5.Name = "UiTabPage5"
        Me.UiTabPage5.Size = New System.Drawing.Size(822, 528)
        Me.UiTabPage5.TabIndex = 5
        Me.UiTabPage5.Text = "Custom..."
        Me.UiTabPage5.Visible = False
        '
        'fvCustomAttributes
        '
        Me.fvCustomAttributes.AllowEdit = True
        Me.fvCustomAttributes.BackColor = System.Drawing.Color.Transparent
        Me.fvCustomAttributes.DataSource = Nothing
        Me.fvCustomAttributes.IsAddNew = False
        Me.fvCustomAttributes.Location = New System.Drawing.Point(211, 16)
        Me.fvCustomAttributes.Name = "fvCustomAttributes"
        Me.fvCustomAttributes.RefreshLists = True
        Me.fvCustomAttributes.Size = New System.Drawing.Size(400, 376)
        Me.fvCustomAttributes.TabIndex = 0
        Me.fvCustomAttributes.UseTabBackground = False
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.ContactDocumentControl)
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Size = New System.Drawing.Size(822, 528)
        Me.UiTabPage2.TabIndex = 2
        Me.UiTabPage2.Text = "Documents"
        '
        'ContactDocumentControl
        '
        Me.ContactDocumentControl.AllowEdit = True
        Me.ContactDocumentControl.BackColor = System.Drawing.Color.Transparent
        Me.ContactDocumentControl.DataSource = Nothing
        Me.ContactDocumentControl.DocumentRefreshAfterEmail = False
        Me.ContactDocumentControl.DocumentsControlHeight = 322
        Me.ContactDocumentControl.DocumentsControlWidth = 414
        Me.ContactDocumentControl.GridExHeight = 248
        Me.ContactDocumentControl.GridExWidth = 392
        Me.ContactDocumentControl.IsAddNew = False
        Me.ContactDocumentControl.Location = New System.Drawing.Point(196, 28)
        Me.ContactDocumentControl.Name = "ContactDocumentControl"
        Me.ContactDocumentControl.RefreshLists = True
        Me.ContactDocumentControl.Size = New System.Drawing.Size(414, 322)
        Me.ContactDocumentControl.TabIndex = 0
        Me.ContactDocumentControl.UniqueCode = 0L
        Me.ContactDocumentControl.UseTabBackground = False
        '
        'UiTabPage6
        '
        Me.UiTabPage6.Controls.Add(Me.GroupBox4)
        Me.UiTabPage6.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage6.Name = "UiTabPage6"
        Me.UiTabPage6.Size = New System.Drawing.Size(822, 528)
        Me.UiTabPage6.TabIndex = 6
        Me.UiTabPage6.Text = "Action Plan"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.cmdExportExcel)
        Me.GroupBox4.Controls.Add(Me.cmdPrintPS)
        Me.GroupBox4.Controls.Add(Me.cmdDeleteActionPlanGroup)
        Me.GroupBox4.Controls.Add(Me.cmdActionPlan)
        Me.GroupBox4.Controls.Add(Me.cmbActionPlans)
        Me.GroupBox4.Controls.Add(Me.chkAllActionPlans)
        Me.GroupBox4.Controls.Add(Me.cmdExport)
        Me.GroupBox4.Controls.Add(Me.cmdDeleteActionPlan)
        Me.GroupBox4.Controls.Add(Me.gexActionPlan)
        Me.GroupBox4.Location = New System.Drawing.Point(7, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(785, 400)
        Me.GroupBox4.TabIndex = 320
        Me.GroupBox4.TabStop = False
        '
        'cmdExportExcel
        '
        Me.cmdExportExcel.Enabled = False
        Me.cmdExportExcel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportExcel.Location = New System.Drawing.Point(624, 376)
        Me.cmdExportExcel.Name = "cmdExportExcel"
        Me.cmdExportExcel.Size = New System.Drawing.Size(152, 20)
        Me.cmdExportExcel.TabIndex = 334
        Me.cmdExportExcel.Text = "Export Action Plan to Excel"
        '
        'cmdPrintPS
        '
        Me.cmdPrintPS.Enabled = False
        Me.cmdPrintPS.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrintPS.Location = New System.Drawing.Point(12, 376)
        Me.cmdPrintPS.Name = "cmdPrintPS"
        Me.cmdPrintPS.Size = New System.Drawing.Size(152, 20)
        Me.cmdPrintPS.TabIndex = 333
        Me.cmdPrintPS.Text = "Print Action Plan"
        '
        'cmdDeleteActionPlanGroup
        '
        Me.cmdDeleteActionPlanGroup.Enabled = False
        Me.cmdDeleteActionPlanGroup.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteActionPlanGroup.Location = New System.Drawing.Point(168, 350)
        Me.cmdDeleteActionPlanGroup.Name = "cmdDeleteActionPlanGroup"
        Me.cmdDeleteActionPlanGroup.Size = New System.Drawing.Size(152, 20)
        Me.cmdDeleteActionPlanGroup.TabIndex = 332
        Me.cmdDeleteActionPlanGroup.Text = "Delete Action Plan Group"
        '
        'cmdActionPlan
        '
        Me.cmdActionPlan.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActionPlan.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdActionPlan.Location = New System.Drawing.Point(16, 38)
        Me.cmdActionPlan.Name = "cmdActionPlan"
        Me.cmdActionPlan.Size = New System.Drawing.Size(120, 24)
        Me.cmdActionPlan.TabIndex = 331
        Me.cmdActionPlan.Text = "Select Action Plan"
        '
        'cmbActionPlans
        '
        Me.cmbActionPlans.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbActionPlans.Location = New System.Drawing.Point(144, 40)
        Me.cmbActionPlans.Name = "cmbActionPlans"
        Me.cmbActionPlans.Size = New System.Drawing.Size(168, 20)
        Me.cmbActionPlans.TabIndex = 330
        '
        'chkAllActionPlans
        '
        Me.chkAllActionPlans.BackColor = System.Drawing.Color.Transparent
        Me.chkAllActionPlans.ForeColor = System.Drawing.Color.Black
        Me.chkAllActionPlans.Location = New System.Drawing.Point(328, 39)
        Me.chkAllActionPlans.Name = "chkAllActionPlans"
        Me.chkAllActionPlans.Size = New System.Drawing.Size(136, 23)
        Me.chkAllActionPlans.TabIndex = 329
        Me.chkAllActionPlans.Text = "Include all Action Plans"
        Me.chkAllActionPlans.Visible = False
        '
        'cmdExport
        '
        Me.cmdExport.Enabled = False
        Me.cmdExport.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExport.Location = New System.Drawing.Point(624, 350)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(152, 20)
        Me.cmdExport.TabIndex = 326
        Me.cmdExport.Text = "Export Selected"
        '
        'cmdDeleteActionPlan
        '
        Me.cmdDeleteActionPlan.Enabled = False
        Me.cmdDeleteActionPlan.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteActionPlan.Location = New System.Drawing.Point(12, 350)
        Me.cmdDeleteActionPlan.Name = "cmdDeleteActionPlan"
        Me.cmdDeleteActionPlan.Size = New System.Drawing.Size(152, 20)
        Me.cmdDeleteActionPlan.TabIndex = 325
        Me.cmdDeleteActionPlan.Text = "Delete Action Plan Entry"
        '
        'gexActionPlan
        '
        Me.gexActionPlan.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexActionPlan.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexActionPlan.Location = New System.Drawing.Point(10, 72)
        Me.gexActionPlan.Name = "gexActionPlan"
        Me.gexActionPlan.Size = New System.Drawing.Size(766, 272)
        Me.gexActionPlan.TabIndex = 320
        Me.gexActionPlan.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UiTabPage12
        '
        Me.UiTabPage12.Location = New System.Drawing.Point(0, 0)
        Me.UiTabPage12.Name = "UiTabPage12"
        Me.UiTabPage12.TabIndex = 0
        '
        'cmbHouseTypeR
        '
        Me.cmbHouseTypeR.Location = New System.Drawing.Point(357, 183)
        Me.cmbHouseTypeR.Name = "cmbHouseTypeR"
        Me.cmbHouseTypeR.Size = New System.Drawing.Size(108, 20)
        Me.cmbHouseTypeR.TabIndex = 0
        '
        'cmdProfileSearch2
        '
        Me.cmdProfileSearch2.Key = "cmdProfileSearch"
        Me.cmdProfileSearch2.Name = "cmdProfileSearch2"
        '
        'cmdProfileSearch3
        '
        Me.cmdProfileSearch3.Key = "cmdProfileSearch"
        Me.cmdProfileSearch3.Name = "cmdProfileSearch3"
        '
        'Separator7
        '
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator7.Key = "Separator"
        Me.Separator7.Name = "Separator7"
        '
        'cmdSave3
        '
        Me.cmdSave3.Key = "cmdSave"
        Me.cmdSave3.Name = "cmdSave3"
        '
        'ContactForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(794, 453)
        Me.Controls.Add(Me.BackPanel)
        Me.Controls.Add(Me.TopRebar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ContactForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.tabContact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabContact.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.gexEntities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage4.ResumeLayout(False)
        Me.UiTabPage3.ResumeLayout(False)
        Me.UiTabPage5.ResumeLayout(False)
        Me.UiTabPage2.ResumeLayout(False)
        Me.UiTabPage6.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.gexActionPlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
