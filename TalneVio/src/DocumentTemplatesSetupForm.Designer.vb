Partial Public Class DocumentTemplatesSetupForm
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
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Public WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents cmdViewFieldCodeList As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents cmdExit2 As SRCustomControls.SRButton
    Public WithEvents cmbCategory As SRCustomControls.SRUIComboBox
    Public WithEvents txtDescription As SRCustomControls.SRTextBox
    Friend WithEvents optWebsite As SRCustomControls.SRRadioButton
    Friend WithEvents optDocument As SRCustomControls.SRRadioButton
    Friend WithEvents UiGroupBox5 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents chkMainCompanyDoc As SRCustomControls.SRCheckBox
    Friend WithEvents chkCreatableTemplate As SRCustomControls.SRCheckBox
    Friend WithEvents gbWebsiteInfo As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents gbDocumentInfo As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents txtNotesToUser As SRCustomControls.SRTextBox
    Friend WithEvents chkMergedLabelDocument As SRCustomControls.SRCheckBox
    Friend WithEvents chkAllowMoreThanOne As SRCustomControls.SRCheckBox
    Friend WithEvents chkWarnIfOneExists As SRCustomControls.SRCheckBox
    Friend WithEvents chkUseCodes As SRCustomControls.SRCheckBox
    Public WithEvents txtDescriptionToSave As SRCustomControls.SRTextBox
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Public WithEvents txtBaseFileNameToSave As SRCustomControls.SRTextBox
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Public WithEvents txtDirectoryToSave As SRCustomControls.SRTextBox
    Public WithEvents lblFileAsName As SRCustomControls.SRLabel
    Public WithEvents txtWebAddress As SRCustomControls.SRTextBox
    Public WithEvents lblDocTemplateUC As SRCustomControls.SRLabel
    Friend WithEvents gbDocType As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gbTemplateInfo As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gbDocTemplateList As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdImportNewWebsites As SRCustomControls.SRButton
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Public WithEvents cmbChooseTable As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdDelete As SRCustomControls.SRButton
    Friend WithEvents cmdViewEdit As SRCustomControls.SRButton
    Friend WithEvents chkIncludeDeleted As SRCustomControls.SRCheckBox
    Public WithEvents lblCount As SRCustomControls.SRLabel
    Friend WithEvents cmdMoreLess As SRCustomControls.SRButton
    Friend WithEvents cmdImportNewDocuments As SRCustomControls.SRButton
    Friend WithEvents gexDocTemplates As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents gbNotes As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gbOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gbNewCreatedDocuments As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel7 As SRCustomControls.SRLabel
    Public WithEvents cmbTypes As SRCustomControls.SRUIComboBox
    Public WithEvents cmbTable As SRCustomControls.SRUIComboBox
    Public WithEvents lblTable As SRCustomControls.SRLabel
    Public WithEvents srlabel3 As SRCustomControls.SRLabel
    Public WithEvents cmbSystemType As SRCustomControls.SRUIComboBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.gbDocTemplateList = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.cmbTypes = New SRCustomControls.SRUIComboBox
        Me.cmdImportNewWebsites = New SRCustomControls.SRButton
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.cmbChooseTable = New SRCustomControls.SRUIComboBox
        Me.cmdDelete = New SRCustomControls.SRButton
        Me.cmdViewEdit = New SRCustomControls.SRButton
        Me.chkIncludeDeleted = New SRCustomControls.SRCheckBox
        Me.lblCount = New SRCustomControls.SRLabel
        Me.cmdMoreLess = New SRCustomControls.SRButton
        Me.cmdImportNewDocuments = New SRCustomControls.SRButton
        Me.gexDocTemplates = New Janus.Windows.GridEX.GridEX
        Me.cmdExit = New SRCustomControls.SRButton
        Me.gbTemplateInfo = New Janus.Windows.EditControls.UIGroupBox
        Me.srlabel3 = New SRCustomControls.SRLabel
        Me.cmbSystemType = New SRCustomControls.SRUIComboBox
        Me.lblDocTemplateUC = New SRCustomControls.SRLabel
        Me.cmdViewFieldCodeList = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.cmdExit2 = New SRCustomControls.SRButton
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.cmbCategory = New SRCustomControls.SRUIComboBox
        Me.txtDescription = New SRCustomControls.SRTextBox
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.UiGroupBox5 = New Janus.Windows.EditControls.UIGroupBox
        Me.lblTable = New SRCustomControls.SRLabel
        Me.cmbTable = New SRCustomControls.SRUIComboBox
        Me.chkMainCompanyDoc = New SRCustomControls.SRCheckBox
        Me.chkCreatableTemplate = New SRCustomControls.SRCheckBox
        Me.gbDocType = New Janus.Windows.EditControls.UIGroupBox
        Me.optWebsite = New SRCustomControls.SRRadioButton
        Me.optDocument = New SRCustomControls.SRRadioButton
        Me.gbDocumentInfo = New Janus.Windows.EditControls.UIGroupBox
        Me.gbNotes = New Janus.Windows.EditControls.UIGroupBox
        Me.txtNotesToUser = New SRCustomControls.SRTextBox
        Me.gbOptions = New Janus.Windows.EditControls.UIGroupBox
        Me.chkMergedLabelDocument = New SRCustomControls.SRCheckBox
        Me.chkAllowMoreThanOne = New SRCustomControls.SRCheckBox
        Me.chkWarnIfOneExists = New SRCustomControls.SRCheckBox
        Me.chkUseCodes = New SRCustomControls.SRCheckBox
        Me.gbNewCreatedDocuments = New Janus.Windows.EditControls.UIGroupBox
        Me.txtDescriptionToSave = New SRCustomControls.SRTextBox
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.txtBaseFileNameToSave = New SRCustomControls.SRTextBox
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtDirectoryToSave = New SRCustomControls.SRTextBox
        Me.lblFileAsName = New SRCustomControls.SRLabel
        Me.gbWebsiteInfo = New Janus.Windows.EditControls.UIGroupBox
        Me.txtWebAddress = New SRCustomControls.SRTextBox
        Me.SrLabel8 = New SRCustomControls.SRLabel
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gbDocTemplateList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDocTemplateList.SuspendLayout()
        CType(Me.gexDocTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbTemplateInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTemplateInfo.SuspendLayout()
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox5.SuspendLayout()
        CType(Me.gbDocType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDocType.SuspendLayout()
        CType(Me.gbDocumentInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDocumentInfo.SuspendLayout()
        CType(Me.gbNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbNotes.SuspendLayout()
        CType(Me.gbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbOptions.SuspendLayout()
        CType(Me.gbNewCreatedDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbNewCreatedDocuments.SuspendLayout()
        CType(Me.gbWebsiteInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbWebsiteInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.TabGroupBackground
        Me.gbBackground.Controls.Add(Me.gbDocTemplateList)
        Me.gbBackground.Controls.Add(Me.gbTemplateInfo)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(708, 450)
        Me.gbBackground.TabIndex = 2
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'gbDocTemplateList
        '
        Me.gbDocTemplateList.BackColor = System.Drawing.Color.Transparent
        Me.gbDocTemplateList.Controls.Add(Me.SrLabel7)
        Me.gbDocTemplateList.Controls.Add(Me.cmbTypes)
        Me.gbDocTemplateList.Controls.Add(Me.cmdImportNewWebsites)
        Me.gbDocTemplateList.Controls.Add(Me.SrLabel6)
        Me.gbDocTemplateList.Controls.Add(Me.cmbChooseTable)
        Me.gbDocTemplateList.Controls.Add(Me.cmdDelete)
        Me.gbDocTemplateList.Controls.Add(Me.cmdViewEdit)
        Me.gbDocTemplateList.Controls.Add(Me.chkIncludeDeleted)
        Me.gbDocTemplateList.Controls.Add(Me.lblCount)
        Me.gbDocTemplateList.Controls.Add(Me.cmdMoreLess)
        Me.gbDocTemplateList.Controls.Add(Me.cmdImportNewDocuments)
        Me.gbDocTemplateList.Controls.Add(Me.gexDocTemplates)
        Me.gbDocTemplateList.Controls.Add(Me.cmdExit)
        Me.gbDocTemplateList.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbDocTemplateList.Location = New System.Drawing.Point(8, 4)
        Me.gbDocTemplateList.Name = "gbDocTemplateList"
        Me.gbDocTemplateList.Size = New System.Drawing.Size(692, 224)
        Me.gbDocTemplateList.TabIndex = 350
        Me.gbDocTemplateList.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(8, 4)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(32, 16)
        Me.SrLabel7.TabIndex = 362
        Me.SrLabel7.Text = "Type:"
        Me.SrLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTypes
        '
        Me.cmbTypes.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbTypes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTypes.Location = New System.Drawing.Point(40, 0)
        Me.cmbTypes.Name = "cmbTypes"
        Me.cmbTypes.Size = New System.Drawing.Size(136, 20)
        Me.cmbTypes.TabIndex = 0
        '
        'cmdImportNewWebsites
        '
        Me.cmdImportNewWebsites.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdImportNewWebsites.Location = New System.Drawing.Point(80, 196)
        Me.cmdImportNewWebsites.Name = "cmdImportNewWebsites"
        Me.cmdImportNewWebsites.Size = New System.Drawing.Size(76, 28)
        Me.cmdImportNewWebsites.TabIndex = 5
        Me.cmdImportNewWebsites.Text = "New Websites"
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(180, 4)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(92, 16)
        Me.SrLabel6.TabIndex = 359
        Me.SrLabel6.Text = "Choose Screen:"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbChooseTable
        '
        Me.cmbChooseTable.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbChooseTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbChooseTable.Location = New System.Drawing.Point(276, 0)
        Me.cmbChooseTable.Name = "cmbChooseTable"
        Me.cmbChooseTable.Size = New System.Drawing.Size(136, 20)
        Me.cmbChooseTable.TabIndex = 1
        '
        'cmdDelete
        '
        Me.cmdDelete.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDelete.Location = New System.Drawing.Point(516, 188)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(84, 28)
        Me.cmdDelete.TabIndex = 6
        Me.cmdDelete.Text = "Delete"
        '
        'cmdViewEdit
        '
        Me.cmdViewEdit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdViewEdit.Location = New System.Drawing.Point(604, 188)
        Me.cmdViewEdit.Name = "cmdViewEdit"
        Me.cmdViewEdit.Size = New System.Drawing.Size(84, 28)
        Me.cmdViewEdit.TabIndex = 7
        Me.cmdViewEdit.Text = "View/Edit"
        '
        'chkIncludeDeleted
        '
        Me.chkIncludeDeleted.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeDeleted.ForeColor = System.Drawing.Color.Black
        Me.chkIncludeDeleted.Location = New System.Drawing.Point(4, 180)
        Me.chkIncludeDeleted.Name = "chkIncludeDeleted"
        Me.chkIncludeDeleted.Size = New System.Drawing.Size(100, 16)
        Me.chkIncludeDeleted.TabIndex = 3
        Me.chkIncludeDeleted.Text = "Include Deleted"
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(420, 4)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(268, 16)
        Me.lblCount.TabIndex = 354
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdMoreLess
        '
        Me.cmdMoreLess.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMoreLess.Location = New System.Drawing.Point(260, 188)
        Me.cmdMoreLess.Name = "cmdMoreLess"
        Me.cmdMoreLess.Size = New System.Drawing.Size(84, 28)
        Me.cmdMoreLess.TabIndex = 8
        Me.cmdMoreLess.Text = "Less..."
        '
        'cmdImportNewDocuments
        '
        Me.cmdImportNewDocuments.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdImportNewDocuments.Location = New System.Drawing.Point(0, 196)
        Me.cmdImportNewDocuments.Name = "cmdImportNewDocuments"
        Me.cmdImportNewDocuments.Size = New System.Drawing.Size(76, 28)
        Me.cmdImportNewDocuments.TabIndex = 4
        Me.cmdImportNewDocuments.Text = "Import New Documents"
        '
        'gexDocTemplates
        '
        Me.gexDocTemplates.Location = New System.Drawing.Point(0, 24)
        Me.gexDocTemplates.Name = "gexDocTemplates"
        Me.gexDocTemplates.Size = New System.Drawing.Size(692, 156)
        Me.gexDocTemplates.TabIndex = 2
        Me.gexDocTemplates.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdExit
        '
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(348, 188)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(84, 28)
        Me.cmdExit.TabIndex = 9
        Me.cmdExit.Text = "Exit"
        '
        'gbTemplateInfo
        '
        Me.gbTemplateInfo.BackColor = System.Drawing.Color.Transparent
        Me.gbTemplateInfo.Controls.Add(Me.srlabel3)
        Me.gbTemplateInfo.Controls.Add(Me.cmbSystemType)
        Me.gbTemplateInfo.Controls.Add(Me.lblDocTemplateUC)
        Me.gbTemplateInfo.Controls.Add(Me.cmdViewFieldCodeList)
        Me.gbTemplateInfo.Controls.Add(Me.cmdSave)
        Me.gbTemplateInfo.Controls.Add(Me.cmdExit2)
        Me.gbTemplateInfo.Controls.Add(Me.SrLabel5)
        Me.gbTemplateInfo.Controls.Add(Me.cmbCategory)
        Me.gbTemplateInfo.Controls.Add(Me.txtDescription)
        Me.gbTemplateInfo.Controls.Add(Me.SrLabel4)
        Me.gbTemplateInfo.Controls.Add(Me.UiGroupBox5)
        Me.gbTemplateInfo.Controls.Add(Me.gbDocType)
        Me.gbTemplateInfo.Controls.Add(Me.gbDocumentInfo)
        Me.gbTemplateInfo.Controls.Add(Me.gbWebsiteInfo)
        Me.gbTemplateInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbTemplateInfo.Location = New System.Drawing.Point(4, 228)
        Me.gbTemplateInfo.Name = "gbTemplateInfo"
        Me.gbTemplateInfo.Size = New System.Drawing.Size(700, 220)
        Me.gbTemplateInfo.TabIndex = 10
        Me.gbTemplateInfo.Text = "Details"
        Me.gbTemplateInfo.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'srlabel3
        '
        Me.srlabel3.BackColor = System.Drawing.Color.Transparent
        Me.srlabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.srlabel3.ForeColor = System.Drawing.Color.Black
        Me.srlabel3.Location = New System.Drawing.Point(472, 66)
        Me.srlabel3.Name = "srlabel3"
        Me.srlabel3.Size = New System.Drawing.Size(72, 16)
        Me.srlabel3.TabIndex = 361
        Me.srlabel3.Text = "System Type"
        Me.srlabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbSystemType
        '
        Me.cmbSystemType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSystemType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSystemType.Location = New System.Drawing.Point(548, 64)
        Me.cmbSystemType.Name = "cmbSystemType"
        Me.cmbSystemType.Size = New System.Drawing.Size(136, 20)
        Me.cmbSystemType.TabIndex = 360
        '
        'lblDocTemplateUC
        '
        Me.lblDocTemplateUC.BackColor = System.Drawing.Color.Transparent
        Me.lblDocTemplateUC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocTemplateUC.ForeColor = System.Drawing.Color.Black
        Me.lblDocTemplateUC.Location = New System.Drawing.Point(228, 196)
        Me.lblDocTemplateUC.Name = "lblDocTemplateUC"
        Me.lblDocTemplateUC.Size = New System.Drawing.Size(44, 24)
        Me.lblDocTemplateUC.TabIndex = 359
        Me.lblDocTemplateUC.Text = "UC"
        Me.lblDocTemplateUC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDocTemplateUC.Visible = False
        '
        'cmdViewFieldCodeList
        '
        Me.cmdViewFieldCodeList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewFieldCodeList.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdViewFieldCodeList.Location = New System.Drawing.Point(8, 192)
        Me.cmdViewFieldCodeList.Name = "cmdViewFieldCodeList"
        Me.cmdViewFieldCodeList.Size = New System.Drawing.Size(120, 24)
        Me.cmdViewFieldCodeList.TabIndex = 34
        Me.cmdViewFieldCodeList.Text = "View Field Code List"
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(512, 192)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(84, 24)
        Me.cmdSave.TabIndex = 35
        Me.cmdSave.Text = "Save"
        '
        'cmdExit2
        '
        Me.cmdExit2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit2.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit2.Location = New System.Drawing.Point(600, 192)
        Me.cmdExit2.Name = "cmdExit2"
        Me.cmdExit2.Size = New System.Drawing.Size(84, 24)
        Me.cmdExit2.TabIndex = 36
        Me.cmdExit2.Text = "Close"
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(268, 66)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(52, 16)
        Me.SrLabel5.TabIndex = 350
        Me.SrLabel5.Text = "Category"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbCategory
        '
        Me.cmbCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCategory.Location = New System.Drawing.Point(324, 64)
        Me.cmbCategory.Name = "cmbCategory"
        Me.cmbCategory.Size = New System.Drawing.Size(136, 20)
        Me.cmbCategory.TabIndex = 19
        '
        'txtDescription
        '
        Me.txtDescription.AutoScroll = False
        Me.txtDescription.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDescription.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDescription.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDescription.BackColor = System.Drawing.Color.White
        Me.txtDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(88, 64)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(164, 20)
        Me.txtDescription.TabIndex = 18
        Me.txtDescription.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(20, 66)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(64, 16)
        Me.SrLabel4.TabIndex = 348
        Me.SrLabel4.Text = "Description"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiGroupBox5
        '
        Me.UiGroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox5.Controls.Add(Me.lblTable)
        Me.UiGroupBox5.Controls.Add(Me.cmbTable)
        Me.UiGroupBox5.Controls.Add(Me.chkMainCompanyDoc)
        Me.UiGroupBox5.Controls.Add(Me.chkCreatableTemplate)
        Me.UiGroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiGroupBox5.Location = New System.Drawing.Point(46, 16)
        Me.UiGroupBox5.Name = "UiGroupBox5"
        Me.UiGroupBox5.Size = New System.Drawing.Size(608, 40)
        Me.UiGroupBox5.TabIndex = 14
        Me.UiGroupBox5.Text = "Please select all that apply:"
        Me.UiGroupBox5.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblTable
        '
        Me.lblTable.BackColor = System.Drawing.Color.Transparent
        Me.lblTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTable.ForeColor = System.Drawing.Color.Black
        Me.lblTable.Location = New System.Drawing.Point(396, 17)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(48, 16)
        Me.lblTable.TabIndex = 348
        Me.lblTable.Text = "Screen"
        Me.lblTable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTable
        '
        Me.cmbTable.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTable.Location = New System.Drawing.Point(448, 17)
        Me.cmbTable.Name = "cmbTable"
        Me.cmbTable.Size = New System.Drawing.Size(136, 20)
        Me.cmbTable.TabIndex = 17
        '
        'chkMainCompanyDoc
        '
        Me.chkMainCompanyDoc.BackColor = System.Drawing.Color.Transparent
        Me.chkMainCompanyDoc.ForeColor = System.Drawing.Color.Black
        Me.chkMainCompanyDoc.Location = New System.Drawing.Point(24, 19)
        Me.chkMainCompanyDoc.Name = "chkMainCompanyDoc"
        Me.chkMainCompanyDoc.Size = New System.Drawing.Size(196, 16)
        Me.chkMainCompanyDoc.TabIndex = 15
        Me.chkMainCompanyDoc.Text = "Main Company Document/Website"
        '
        'chkCreatableTemplate
        '
        Me.chkCreatableTemplate.BackColor = System.Drawing.Color.Transparent
        Me.chkCreatableTemplate.ForeColor = System.Drawing.Color.Black
        Me.chkCreatableTemplate.Location = New System.Drawing.Point(240, 20)
        Me.chkCreatableTemplate.Name = "chkCreatableTemplate"
        Me.chkCreatableTemplate.Size = New System.Drawing.Size(132, 16)
        Me.chkCreatableTemplate.TabIndex = 16
        Me.chkCreatableTemplate.Text = "Creatable Template"
        '
        'gbDocType
        '
        Me.gbDocType.BackColor = System.Drawing.Color.Transparent
        Me.gbDocType.Controls.Add(Me.optWebsite)
        Me.gbDocType.Controls.Add(Me.optDocument)
        Me.gbDocType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDocType.Location = New System.Drawing.Point(20, 16)
        Me.gbDocType.Name = "gbDocType"
        Me.gbDocType.Size = New System.Drawing.Size(236, 40)
        Me.gbDocType.TabIndex = 11
        Me.gbDocType.Text = "Type"
        Me.gbDocType.Visible = False
        Me.gbDocType.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optWebsite
        '
        Me.optWebsite.BackColor = System.Drawing.Color.Transparent
        Me.optWebsite.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optWebsite.Location = New System.Drawing.Point(128, 20)
        Me.optWebsite.Name = "optWebsite"
        Me.optWebsite.Size = New System.Drawing.Size(96, 16)
        Me.optWebsite.TabIndex = 13
        Me.optWebsite.Text = "Website"
        '
        'optDocument
        '
        Me.optDocument.BackColor = System.Drawing.Color.Transparent
        Me.optDocument.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optDocument.Location = New System.Drawing.Point(32, 20)
        Me.optDocument.Name = "optDocument"
        Me.optDocument.Size = New System.Drawing.Size(92, 16)
        Me.optDocument.TabIndex = 12
        Me.optDocument.Text = "Document"
        '
        'gbDocumentInfo
        '
        Me.gbDocumentInfo.BackColor = System.Drawing.Color.Transparent
        Me.gbDocumentInfo.Controls.Add(Me.gbNotes)
        Me.gbDocumentInfo.Controls.Add(Me.gbOptions)
        Me.gbDocumentInfo.Controls.Add(Me.gbNewCreatedDocuments)
        Me.gbDocumentInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDocumentInfo.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbDocumentInfo.Location = New System.Drawing.Point(8, 92)
        Me.gbDocumentInfo.Name = "gbDocumentInfo"
        Me.gbDocumentInfo.Size = New System.Drawing.Size(684, 96)
        Me.gbDocumentInfo.TabIndex = 20
        Me.gbDocumentInfo.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'gbNotes
        '
        Me.gbNotes.BackColor = System.Drawing.Color.Transparent
        Me.gbNotes.Controls.Add(Me.txtNotesToUser)
        Me.gbNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNotes.Location = New System.Drawing.Point(464, 0)
        Me.gbNotes.Name = "gbNotes"
        Me.gbNotes.Size = New System.Drawing.Size(220, 96)
        Me.gbNotes.TabIndex = 30
        Me.gbNotes.Text = "Notes/Reminders To Users"
        Me.gbNotes.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtNotesToUser
        '
        Me.txtNotesToUser.AutoScroll = False
        Me.txtNotesToUser.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNotesToUser.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNotesToUser.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNotesToUser.Location = New System.Drawing.Point(4, 16)
        Me.txtNotesToUser.Multiline = True
        Me.txtNotesToUser.Name = "txtNotesToUser"
        Me.txtNotesToUser.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotesToUser.Size = New System.Drawing.Size(212, 76)
        Me.txtNotesToUser.TabIndex = 31
        Me.txtNotesToUser.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'gbOptions
        '
        Me.gbOptions.BackColor = System.Drawing.Color.Transparent
        Me.gbOptions.Controls.Add(Me.chkMergedLabelDocument)
        Me.gbOptions.Controls.Add(Me.chkAllowMoreThanOne)
        Me.gbOptions.Controls.Add(Me.chkWarnIfOneExists)
        Me.gbOptions.Controls.Add(Me.chkUseCodes)
        Me.gbOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbOptions.Location = New System.Drawing.Point(240, 0)
        Me.gbOptions.Name = "gbOptions"
        Me.gbOptions.Size = New System.Drawing.Size(220, 96)
        Me.gbOptions.TabIndex = 25
        Me.gbOptions.Text = "Options"
        Me.gbOptions.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'chkMergedLabelDocument
        '
        Me.chkMergedLabelDocument.BackColor = System.Drawing.Color.Transparent
        Me.chkMergedLabelDocument.ForeColor = System.Drawing.Color.Black
        Me.chkMergedLabelDocument.Location = New System.Drawing.Point(20, 69)
        Me.chkMergedLabelDocument.Name = "chkMergedLabelDocument"
        Me.chkMergedLabelDocument.Size = New System.Drawing.Size(188, 16)
        Me.chkMergedLabelDocument.TabIndex = 29
        Me.chkMergedLabelDocument.Text = "Merged label document"
        '
        'chkAllowMoreThanOne
        '
        Me.chkAllowMoreThanOne.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowMoreThanOne.ForeColor = System.Drawing.Color.Black
        Me.chkAllowMoreThanOne.Location = New System.Drawing.Point(20, 37)
        Me.chkAllowMoreThanOne.Name = "chkAllowMoreThanOne"
        Me.chkAllowMoreThanOne.Size = New System.Drawing.Size(188, 16)
        Me.chkAllowMoreThanOne.TabIndex = 27
        Me.chkAllowMoreThanOne.Text = "Allow more than one copy"
        '
        'chkWarnIfOneExists
        '
        Me.chkWarnIfOneExists.BackColor = System.Drawing.Color.Transparent
        Me.chkWarnIfOneExists.ForeColor = System.Drawing.Color.Black
        Me.chkWarnIfOneExists.Location = New System.Drawing.Point(20, 53)
        Me.chkWarnIfOneExists.Name = "chkWarnIfOneExists"
        Me.chkWarnIfOneExists.Size = New System.Drawing.Size(188, 16)
        Me.chkWarnIfOneExists.TabIndex = 28
        Me.chkWarnIfOneExists.Text = "Warn if one copy already exists"
        '
        'chkUseCodes
        '
        Me.chkUseCodes.BackColor = System.Drawing.Color.Transparent
        Me.chkUseCodes.ForeColor = System.Drawing.Color.Black
        Me.chkUseCodes.Location = New System.Drawing.Point(20, 21)
        Me.chkUseCodes.Name = "chkUseCodes"
        Me.chkUseCodes.Size = New System.Drawing.Size(188, 16)
        Me.chkUseCodes.TabIndex = 26
        Me.chkUseCodes.Text = "Use codes"
        '
        'gbNewCreatedDocuments
        '
        Me.gbNewCreatedDocuments.BackColor = System.Drawing.Color.Transparent
        Me.gbNewCreatedDocuments.Controls.Add(Me.txtDescriptionToSave)
        Me.gbNewCreatedDocuments.Controls.Add(Me.SrLabel2)
        Me.gbNewCreatedDocuments.Controls.Add(Me.txtBaseFileNameToSave)
        Me.gbNewCreatedDocuments.Controls.Add(Me.SrLabel1)
        Me.gbNewCreatedDocuments.Controls.Add(Me.txtDirectoryToSave)
        Me.gbNewCreatedDocuments.Controls.Add(Me.lblFileAsName)
        Me.gbNewCreatedDocuments.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNewCreatedDocuments.Location = New System.Drawing.Point(0, 0)
        Me.gbNewCreatedDocuments.Name = "gbNewCreatedDocuments"
        Me.gbNewCreatedDocuments.Size = New System.Drawing.Size(236, 96)
        Me.gbNewCreatedDocuments.TabIndex = 21
        Me.gbNewCreatedDocuments.Text = "New Created Documents"
        Me.gbNewCreatedDocuments.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtDescriptionToSave
        '
        Me.txtDescriptionToSave.AutoScroll = False
        Me.txtDescriptionToSave.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDescriptionToSave.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDescriptionToSave.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDescriptionToSave.Location = New System.Drawing.Point(86, 68)
        Me.txtDescriptionToSave.Name = "txtDescriptionToSave"
        Me.txtDescriptionToSave.Size = New System.Drawing.Size(144, 20)
        Me.txtDescriptionToSave.TabIndex = 24
        Me.txtDescriptionToSave.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(-3, 68)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel2.TabIndex = 76
        Me.SrLabel2.Text = "Description"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBaseFileNameToSave
        '
        Me.txtBaseFileNameToSave.AutoScroll = False
        Me.txtBaseFileNameToSave.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBaseFileNameToSave.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBaseFileNameToSave.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtBaseFileNameToSave.Location = New System.Drawing.Point(86, 44)
        Me.txtBaseFileNameToSave.Name = "txtBaseFileNameToSave"
        Me.txtBaseFileNameToSave.Size = New System.Drawing.Size(144, 20)
        Me.txtBaseFileNameToSave.TabIndex = 23
        Me.txtBaseFileNameToSave.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(-3, 44)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel1.TabIndex = 74
        Me.SrLabel1.Text = "Base File Name"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDirectoryToSave
        '
        Me.txtDirectoryToSave.AutoScroll = False
        Me.txtDirectoryToSave.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDirectoryToSave.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDirectoryToSave.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDirectoryToSave.Location = New System.Drawing.Point(86, 20)
        Me.txtDirectoryToSave.Name = "txtDirectoryToSave"
        Me.txtDirectoryToSave.Size = New System.Drawing.Size(144, 20)
        Me.txtDirectoryToSave.TabIndex = 22
        Me.txtDirectoryToSave.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblFileAsName
        '
        Me.lblFileAsName.BackColor = System.Drawing.Color.Transparent
        Me.lblFileAsName.ForeColor = System.Drawing.Color.Black
        Me.lblFileAsName.Location = New System.Drawing.Point(-3, 20)
        Me.lblFileAsName.Name = "lblFileAsName"
        Me.lblFileAsName.Size = New System.Drawing.Size(88, 24)
        Me.lblFileAsName.TabIndex = 72
        Me.lblFileAsName.Text = "Directory"
        Me.lblFileAsName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbWebsiteInfo
        '
        Me.gbWebsiteInfo.BackColor = System.Drawing.Color.Transparent
        Me.gbWebsiteInfo.Controls.Add(Me.txtWebAddress)
        Me.gbWebsiteInfo.Controls.Add(Me.SrLabel8)
        Me.gbWebsiteInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbWebsiteInfo.Location = New System.Drawing.Point(8, 92)
        Me.gbWebsiteInfo.Name = "gbWebsiteInfo"
        Me.gbWebsiteInfo.Size = New System.Drawing.Size(684, 96)
        Me.gbWebsiteInfo.TabIndex = 32
        Me.gbWebsiteInfo.Text = "Information"
        Me.gbWebsiteInfo.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtWebAddress
        '
        Me.txtWebAddress.AutoScroll = False
        Me.txtWebAddress.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtWebAddress.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtWebAddress.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtWebAddress.BackColor = System.Drawing.Color.White
        Me.txtWebAddress.Location = New System.Drawing.Point(96, 36)
        Me.txtWebAddress.Name = "txtWebAddress"
        Me.txtWebAddress.Size = New System.Drawing.Size(476, 20)
        Me.txtWebAddress.TabIndex = 33
        Me.txtWebAddress.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(4, 36)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel8.TabIndex = 72
        Me.SrLabel8.Text = "Web Address"
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DocumentTemplatesSetupForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(708, 450)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DocumentTemplatesSetupForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Customize Document Templates And Main Company Documents And Websites"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gbDocTemplateList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDocTemplateList.ResumeLayout(False)
        CType(Me.gexDocTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbTemplateInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTemplateInfo.ResumeLayout(False)
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox5.ResumeLayout(False)
        CType(Me.gbDocType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDocType.ResumeLayout(False)
        CType(Me.gbDocumentInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDocumentInfo.ResumeLayout(False)
        CType(Me.gbNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbNotes.ResumeLayout(False)
        CType(Me.gbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbOptions.ResumeLayout(False)
        CType(Me.gbNewCreatedDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbNewCreatedDocuments.ResumeLayout(False)
        CType(Me.gbWebsiteInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbWebsiteInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
