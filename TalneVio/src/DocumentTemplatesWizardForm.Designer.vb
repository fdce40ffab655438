<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocumentTemplatesWizardForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' As SRForm's: the wizard's buttons end it by Dispose alone, which under Mono would leave the
        ' windows under it disabled; still shown modally, it is closed first.
        If disposing AndAlso Me.Modal AndAlso Me.Visible Then Me.Close()
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdNext As SRCustomControls.SRButton
    Friend WithEvents tabTemplates As Janus.Windows.UI.Tab.UITab
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents optCreateTemplate As SRCustomControls.SRRadioButton
    Friend WithEvents optImportTemplate As SRCustomControls.SRRadioButton
    Friend WithEvents optImportDoc As SRCustomControls.SRRadioButton
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pnlCreateTemplate As SRCustomControls.SRPanel
    Friend WithEvents pnlImportDoc As SRCustomControls.SRPanel
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Public WithEvents txtDescription As SRCustomControls.SRTextBox
    Public WithEvents SrLabel5 As SRCustomControls.SRLabel
    Public WithEvents cmbCategory As SRCustomControls.SRUIComboBox
    Friend WithEvents txtLocation As SRCustomControls.SRTextBox
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents lblDocTemplateUC As SRCustomControls.SRLabel
    Friend WithEvents cmdSaveDoc As SRCustomControls.SRButton
    Friend WithEvents optNewDoc As SRCustomControls.SRRadioButton
    Friend WithEvents optExistingDoc As SRCustomControls.SRRadioButton
    Friend WithEvents pnlCreateTemplate2 As SRCustomControls.SRPanel
    Friend WithEvents pnlImportDoc2 As SRCustomControls.SRPanel
    Friend WithEvents optExcel As SRCustomControls.SRRadioButton
    Friend WithEvents optWord As SRCustomControls.SRRadioButton
    Friend WithEvents lblTitle As SRCustomControls.SRLabelTitle
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCreate As SRCustomControls.SRButton
    Friend WithEvents UiTabPage4 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage5 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents chkShowMainDocs As SRCustomControls.SRCheckBox
    Friend WithEvents pnlCreateNewDoc As SRCustomControls.SRPanel
    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents cmdFieldCodeList As SRCustomControls.SRButton
    Friend WithEvents pnlCreateTemplateFromDocument As SRCustomControls.SRPanel
    Friend WithEvents cmdFindDocument2 As SRCustomControls.SRButton
    Friend WithEvents cmdFindDocumentLocation As SRCustomControls.SRButton
    Friend WithEvents pnlImportTemplate2 As SRCustomControls.SRPanel
    Friend WithEvents chkOpenTemplate As SRCustomControls.SRCheckBox
    Friend WithEvents pnlImportTemplate As SRCustomControls.SRPanel
    Friend WithEvents pnlImportTemplateA As SRCustomControls.SRPanel
    Friend WithEvents cmdOpenTemplate As SRCustomControls.SRButton
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel7 As SRCustomControls.SRLabel
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    Friend WithEvents SrLabel9 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel10 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel11 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel12 As SRCustomControls.SRLabel
    Friend WithEvents SrTextBox2 As SRCustomControls.SRTextBox
    Friend WithEvents chkShowFieldCodeList As SRCustomControls.SRCheckBox
    Friend WithEvents SrTextBox1 As SRCustomControls.SRTextBox
    Friend WithEvents SrLabel13 As SRCustomControls.SRLabel
    Friend WithEvents DocumentTemplateSetupControl1 As TalneVio.DocumentTemplateSetupControl
    Friend WithEvents DocumentTemplateSetupControl2 As TalneVio.DocumentTemplateSetupControl
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DocumentTemplatesWizardForm))
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.tabTemplates = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.optCreateTemplate = New SRCustomControls.SRRadioButton
        Me.optImportTemplate = New SRCustomControls.SRRadioButton
        Me.optImportDoc = New SRCustomControls.SRRadioButton
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlImportDoc = New SRCustomControls.SRPanel
        Me.SrLabel10 = New SRCustomControls.SRLabel
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.cmdSaveDoc = New SRCustomControls.SRButton
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.txtLocation = New SRCustomControls.SRTextBox
        Me.cmbCategory = New SRCustomControls.SRUIComboBox
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.txtDescription = New SRCustomControls.SRTextBox
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.cmdFindDocumentLocation = New SRCustomControls.SRButton
        Me.pnlImportTemplateA = New SRCustomControls.SRPanel
        Me.SrTextBox2 = New SRCustomControls.SRTextBox
        Me.SrLabel12 = New SRCustomControls.SRLabel
        Me.SrLabel11 = New SRCustomControls.SRLabel
        Me.cmdOpenTemplate = New SRCustomControls.SRButton
        Me.pnlCreateTemplate = New SRCustomControls.SRPanel
        Me.optExistingDoc = New SRCustomControls.SRRadioButton
        Me.optNewDoc = New SRCustomControls.SRRadioButton
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlImportTemplate = New SRCustomControls.SRPanel
        Me.DocumentTemplateSetupControl1 = New TalneVio.DocumentTemplateSetupControl
        Me.pnlImportDoc2 = New SRCustomControls.SRPanel
        Me.chkShowMainDocs = New SRCustomControls.SRCheckBox
        Me.pnlCreateTemplateFromDocument = New SRCustomControls.SRPanel
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.SrTextBox1 = New SRCustomControls.SRTextBox
        Me.cmdFindDocument2 = New SRCustomControls.SRButton
        Me.pnlCreateTemplate2 = New SRCustomControls.SRPanel
        Me.cmdCreate = New SRCustomControls.SRButton
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.optExcel = New SRCustomControls.SRRadioButton
        Me.optWord = New SRCustomControls.SRRadioButton
        Me.lblTitle = New SRCustomControls.SRLabelTitle
        Me.UiTabPage4 = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlCreateNewDoc = New SRCustomControls.SRPanel
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.cmdFieldCodeList = New SRCustomControls.SRButton
        Me.pnlImportTemplate2 = New SRCustomControls.SRPanel
        Me.chkShowFieldCodeList = New SRCustomControls.SRCheckBox
        Me.chkOpenTemplate = New SRCustomControls.SRCheckBox
        Me.UiTabPage5 = New Janus.Windows.UI.Tab.UITabPage
        Me.DocumentTemplateSetupControl2 = New TalneVio.DocumentTemplateSetupControl
        Me.lblDocTemplateUC = New SRCustomControls.SRLabel
        Me.cmdNext = New SRCustomControls.SRButton
        Me.cmdCancel = New SRCustomControls.SRButton
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.tabTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTemplates.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        Me.UiTabPage2.SuspendLayout()
        Me.pnlImportDoc.SuspendLayout()
        Me.pnlImportTemplateA.SuspendLayout()
        Me.pnlCreateTemplate.SuspendLayout()
        Me.UiTabPage3.SuspendLayout()
        Me.pnlImportTemplate.SuspendLayout()
        Me.pnlImportDoc2.SuspendLayout()
        Me.pnlCreateTemplateFromDocument.SuspendLayout()
        Me.pnlCreateTemplate2.SuspendLayout()
        Me.UiTabPage4.SuspendLayout()
        Me.pnlCreateNewDoc.SuspendLayout()
        Me.pnlImportTemplate2.SuspendLayout()
        Me.UiTabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UiGroupBox1.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.ControlLight3DColors
        Me.UiGroupBox1.Controls.Add(Me.tabTemplates)
        Me.UiGroupBox1.Controls.Add(Me.lblDocTemplateUC)
        Me.UiGroupBox1.Controls.Add(Me.cmdNext)
        Me.UiGroupBox1.Controls.Add(Me.cmdCancel)
        Me.UiGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiGroupBox1.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(464, 446)
        Me.UiGroupBox1.TabIndex = 0
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'tabTemplates
        '
        Me.tabTemplates.Controls.Add(Me.UiTabPage1)
        Me.tabTemplates.Controls.Add(Me.UiTabPage2)
        Me.tabTemplates.Controls.Add(Me.UiTabPage3)
        Me.tabTemplates.Controls.Add(Me.UiTabPage4)
        Me.tabTemplates.Controls.Add(Me.UiTabPage5)
        Me.tabTemplates.Location = New System.Drawing.Point(0, 0)
        Me.tabTemplates.Name = "tabTemplates"
        Me.tabTemplates.Size = New System.Drawing.Size(464, 408)
        Me.tabTemplates.TabIndex = 2
        Me.tabTemplates.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1, Me.UiTabPage2, Me.UiTabPage3, Me.UiTabPage4, Me.UiTabPage5})
        Me.tabTemplates.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.optCreateTemplate)
        Me.UiTabPage1.Controls.Add(Me.optImportTemplate)
        Me.UiTabPage1.Controls.Add(Me.optImportDoc)
        Me.UiTabPage1.Controls.Add(Me.SrLabel1)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Size = New System.Drawing.Size(462, 399)
        Me.UiTabPage1.TabIndex = 0
        '
        'optCreateTemplate
        '
        Me.optCreateTemplate.BackColor = System.Drawing.Color.Transparent
        Me.optCreateTemplate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCreateTemplate.Location = New System.Drawing.Point(64, 120)
        Me.optCreateTemplate.Name = "optCreateTemplate"
        Me.optCreateTemplate.Size = New System.Drawing.Size(240, 23)
        Me.optCreateTemplate.TabIndex = 15
        Me.optCreateTemplate.Text = "Create a new document template"
        '
        'optImportTemplate
        '
        Me.optImportTemplate.BackColor = System.Drawing.Color.Transparent
        Me.optImportTemplate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optImportTemplate.Location = New System.Drawing.Point(64, 88)
        Me.optImportTemplate.Name = "optImportTemplate"
        Me.optImportTemplate.Size = New System.Drawing.Size(240, 23)
        Me.optImportTemplate.TabIndex = 14
        Me.optImportTemplate.Text = "Import a document template"
        '
        'optImportDoc
        '
        Me.optImportDoc.BackColor = System.Drawing.Color.Transparent
        Me.optImportDoc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optImportDoc.Location = New System.Drawing.Point(64, 56)
        Me.optImportDoc.Name = "optImportDoc"
        Me.optImportDoc.Size = New System.Drawing.Size(248, 23)
        Me.optImportDoc.TabIndex = 13
        Me.optImportDoc.Text = "Import a standard company document"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(48, 32)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(200, 16)
        Me.SrLabel1.TabIndex = 12
        Me.SrLabel1.Text = "What would you like to do?"
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.pnlImportDoc)
        Me.UiTabPage2.Controls.Add(Me.pnlImportTemplateA)
        Me.UiTabPage2.Controls.Add(Me.pnlCreateTemplate)
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Size = New System.Drawing.Size(462, 399)
        Me.UiTabPage2.TabIndex = 1
        Me.UiTabPage2.Visible = False
        '
        'pnlImportDoc
        '
        Me.pnlImportDoc.BackColor = System.Drawing.Color.Transparent
        Me.pnlImportDoc.Controls.Add(Me.SrLabel10)
        Me.pnlImportDoc.Controls.Add(Me.SrLabel9)
        Me.pnlImportDoc.Controls.Add(Me.cmdSaveDoc)
        Me.pnlImportDoc.Controls.Add(Me.SrLabel6)
        Me.pnlImportDoc.Controls.Add(Me.txtLocation)
        Me.pnlImportDoc.Controls.Add(Me.cmbCategory)
        Me.pnlImportDoc.Controls.Add(Me.SrLabel5)
        Me.pnlImportDoc.Controls.Add(Me.txtDescription)
        Me.pnlImportDoc.Controls.Add(Me.SrLabel4)
        Me.pnlImportDoc.Controls.Add(Me.cmdFindDocumentLocation)
        Me.pnlImportDoc.Location = New System.Drawing.Point(8, 16)
        Me.pnlImportDoc.Name = "pnlImportDoc"
        Me.pnlImportDoc.Size = New System.Drawing.Size(448, 344)
        Me.pnlImportDoc.TabIndex = 1
        '
        'SrLabel10
        '
        Me.SrLabel10.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel10.ForeColor = System.Drawing.Color.Black
        Me.SrLabel10.Location = New System.Drawing.Point(112, 200)
        Me.SrLabel10.Name = "SrLabel10"
        Me.SrLabel10.Size = New System.Drawing.Size(312, 32)
        Me.SrLabel10.TabIndex = 363
        Me.SrLabel10.Text = "Please choose which category you would like to file this document in, or type in " & _
            "a new category."
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(112, 56)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(232, 32)
        Me.SrLabel9.TabIndex = 362
        Me.SrLabel9.Text = "Please choose the document that you would like to import."
        '
        'cmdSaveDoc
        '
        Me.cmdSaveDoc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveDoc.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSaveDoc.Location = New System.Drawing.Point(152, 248)
        Me.cmdSaveDoc.Name = "cmdSaveDoc"
        Me.cmdSaveDoc.Size = New System.Drawing.Size(8, 8)
        Me.cmdSaveDoc.TabIndex = 361
        Me.cmdSaveDoc.Text = "Save"
        Me.cmdSaveDoc.Visible = False
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(112, 128)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(272, 32)
        Me.SrLabel6.TabIndex = 360
        Me.SrLabel6.Text = "This will be the description of the document when it shows up on the document list" & _
            "."
        '
        'txtLocation
        '
        Me.txtLocation.AutoScroll = False
        Me.txtLocation.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtLocation.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtLocation.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtLocation.Location = New System.Drawing.Point(112, 32)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(160, 20)
        Me.txtLocation.TabIndex = 359
        Me.txtLocation.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmbCategory
        '
        Me.cmbCategory.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCategory.Location = New System.Drawing.Point(112, 176)
        Me.cmbCategory.Name = "cmbCategory"
        Me.cmbCategory.Size = New System.Drawing.Size(136, 21)
        Me.cmbCategory.TabIndex = 358
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(40, 176)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(64, 16)
        Me.SrLabel5.TabIndex = 357
        Me.SrLabel5.Text = "Category"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDescription
        '
        Me.txtDescription.AutoScroll = False
        Me.txtDescription.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtDescription.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtDescription.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtDescription.BackColor = System.Drawing.Color.White
        Me.txtDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(112, 104)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(160, 20)
        Me.txtDescription.TabIndex = 356
        Me.txtDescription.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(16, 104)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(88, 16)
        Me.SrLabel4.TabIndex = 355
        Me.SrLabel4.Text = "Description"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdFindDocumentLocation
        '
        Me.cmdFindDocumentLocation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFindDocumentLocation.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFindDocumentLocation.Location = New System.Drawing.Point(32, 32)
        Me.cmdFindDocumentLocation.Name = "cmdFindDocumentLocation"
        Me.cmdFindDocumentLocation.Size = New System.Drawing.Size(72, 25)
        Me.cmdFindDocumentLocation.TabIndex = 0
        Me.cmdFindDocumentLocation.Text = "Browse..."
        '
        'pnlImportTemplateA
        '
        Me.pnlImportTemplateA.BackColor = System.Drawing.Color.Transparent
        Me.pnlImportTemplateA.Controls.Add(Me.SrTextBox2)
        Me.pnlImportTemplateA.Controls.Add(Me.SrLabel12)
        Me.pnlImportTemplateA.Controls.Add(Me.SrLabel11)
        Me.pnlImportTemplateA.Controls.Add(Me.cmdOpenTemplate)
        Me.pnlImportTemplateA.Location = New System.Drawing.Point(0, 0)
        Me.pnlImportTemplateA.Name = "pnlImportTemplateA"
        Me.pnlImportTemplateA.Size = New System.Drawing.Size(432, 360)
        Me.pnlImportTemplateA.TabIndex = 2
        '
        'SrTextBox2
        '
        Me.SrTextBox2.AutoScroll = False
        Me.SrTextBox2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.SrTextBox2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.SrTextBox2.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.SrTextBox2.Location = New System.Drawing.Point(192, 112)
        Me.SrTextBox2.Name = "SrTextBox2"
        Me.SrTextBox2.Size = New System.Drawing.Size(160, 20)
        Me.SrTextBox2.TabIndex = 361
        Me.SrTextBox2.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel12
        '
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(16, 80)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.Size = New System.Drawing.Size(408, 24)
        Me.SrLabel12.TabIndex = 4
        Me.SrLabel12.Text = "When you are ready to begin, click on browse to find the document."
        '
        'SrLabel11
        '
        Me.SrLabel11.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel11.ForeColor = System.Drawing.Color.Black
        Me.SrLabel11.Location = New System.Drawing.Point(72, 32)
        Me.SrLabel11.Name = "SrLabel11"
        Me.SrLabel11.Size = New System.Drawing.Size(296, 32)
        Me.SrLabel11.TabIndex = 3
        Me.SrLabel11.Text = "Use this feature if you have already set up your template with the appropiate fiel" & _
            "d codes."
        '
        'cmdOpenTemplate
        '
        Me.cmdOpenTemplate.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOpenTemplate.Location = New System.Drawing.Point(112, 104)
        Me.cmdOpenTemplate.Name = "cmdOpenTemplate"
        Me.cmdOpenTemplate.Size = New System.Drawing.Size(72, 29)
        Me.cmdOpenTemplate.TabIndex = 0
        Me.cmdOpenTemplate.Text = "Browse..."
        '
        'pnlCreateTemplate
        '
        Me.pnlCreateTemplate.BackColor = System.Drawing.Color.Transparent
        Me.pnlCreateTemplate.Controls.Add(Me.optExistingDoc)
        Me.pnlCreateTemplate.Controls.Add(Me.optNewDoc)
        Me.pnlCreateTemplate.Controls.Add(Me.SrLabel3)
        Me.pnlCreateTemplate.Location = New System.Drawing.Point(8, 8)
        Me.pnlCreateTemplate.Name = "pnlCreateTemplate"
        Me.pnlCreateTemplate.Size = New System.Drawing.Size(424, 368)
        Me.pnlCreateTemplate.TabIndex = 0
        '
        'optExistingDoc
        '
        Me.optExistingDoc.BackColor = System.Drawing.Color.Transparent
        Me.optExistingDoc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExistingDoc.Location = New System.Drawing.Point(40, 112)
        Me.optExistingDoc.Name = "optExistingDoc"
        Me.optExistingDoc.Size = New System.Drawing.Size(344, 23)
        Me.optExistingDoc.TabIndex = 3
        Me.optExistingDoc.Text = "Select a standard document and set it up as a template"
        '
        'optNewDoc
        '
        Me.optNewDoc.BackColor = System.Drawing.Color.Transparent
        Me.optNewDoc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNewDoc.Location = New System.Drawing.Point(40, 72)
        Me.optNewDoc.Name = "optNewDoc"
        Me.optNewDoc.Size = New System.Drawing.Size(360, 23)
        Me.optNewDoc.TabIndex = 2
        Me.optNewDoc.Text = "Create a brand new document and set it up as a  template"
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(16, 40)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(200, 24)
        Me.SrLabel3.TabIndex = 0
        Me.SrLabel3.Text = "What would you like to do?"
        '
        'UiTabPage3
        '
        Me.UiTabPage3.Controls.Add(Me.pnlImportTemplate)
        Me.UiTabPage3.Controls.Add(Me.pnlImportDoc2)
        Me.UiTabPage3.Controls.Add(Me.pnlCreateTemplateFromDocument)
        Me.UiTabPage3.Controls.Add(Me.pnlCreateTemplate2)
        Me.UiTabPage3.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage3.Name = "UiTabPage3"
        Me.UiTabPage3.Size = New System.Drawing.Size(462, 399)
        Me.UiTabPage3.TabIndex = 2
        Me.UiTabPage3.Visible = False
        '
        'pnlImportTemplate
        '
        Me.pnlImportTemplate.BackColor = System.Drawing.Color.Transparent
        Me.pnlImportTemplate.Controls.Add(Me.DocumentTemplateSetupControl1)
        Me.pnlImportTemplate.Location = New System.Drawing.Point(8, 0)
        Me.pnlImportTemplate.Name = "pnlImportTemplate"
        Me.pnlImportTemplate.Size = New System.Drawing.Size(456, 392)
        Me.pnlImportTemplate.TabIndex = 4
        '
        'DocumentTemplateSetupControl1
        '
        Me.DocumentTemplateSetupControl1.AllowEdit = True
        Me.DocumentTemplateSetupControl1.BackColor = System.Drawing.Color.Transparent
        Me.DocumentTemplateSetupControl1.DataSource = Nothing
        Me.DocumentTemplateSetupControl1.IsAddNew = False
        Me.DocumentTemplateSetupControl1.Location = New System.Drawing.Point(-8, 0)
        Me.DocumentTemplateSetupControl1.Name = "DocumentTemplateSetupControl1"
        Me.DocumentTemplateSetupControl1.RefreshLists = True
        Me.DocumentTemplateSetupControl1.Size = New System.Drawing.Size(448, 392)
        Me.DocumentTemplateSetupControl1.TabIndex = 0
        Me.DocumentTemplateSetupControl1.UseTabBackground = False
        '
        'pnlImportDoc2
        '
        Me.pnlImportDoc2.BackColor = System.Drawing.Color.Transparent
        Me.pnlImportDoc2.Controls.Add(Me.chkShowMainDocs)
        Me.pnlImportDoc2.Location = New System.Drawing.Point(19, 15)
        Me.pnlImportDoc2.Name = "pnlImportDoc2"
        Me.pnlImportDoc2.Size = New System.Drawing.Size(413, 361)
        Me.pnlImportDoc2.TabIndex = 2
        '
        'chkShowMainDocs
        '
        Me.chkShowMainDocs.BackColor = System.Drawing.Color.Transparent
        Me.chkShowMainDocs.ForeColor = System.Drawing.Color.Black
        Me.chkShowMainDocs.Location = New System.Drawing.Point(96, 80)
        Me.chkShowMainDocs.Name = "chkShowMainDocs"
        Me.chkShowMainDocs.Size = New System.Drawing.Size(200, 23)
        Me.chkShowMainDocs.TabIndex = 233
        Me.chkShowMainDocs.Text = "Open Main Company Documents"
        '
        'pnlCreateTemplateFromDocument
        '
        Me.pnlCreateTemplateFromDocument.BackColor = System.Drawing.Color.Transparent
        Me.pnlCreateTemplateFromDocument.Controls.Add(Me.SrLabel13)
        Me.pnlCreateTemplateFromDocument.Controls.Add(Me.SrTextBox1)
        Me.pnlCreateTemplateFromDocument.Controls.Add(Me.cmdFindDocument2)
        Me.pnlCreateTemplateFromDocument.Location = New System.Drawing.Point(8, 8)
        Me.pnlCreateTemplateFromDocument.Name = "pnlCreateTemplateFromDocument"
        Me.pnlCreateTemplateFromDocument.Size = New System.Drawing.Size(432, 376)
        Me.pnlCreateTemplateFromDocument.TabIndex = 3
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(8, 40)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(416, 24)
        Me.SrLabel13.TabIndex = 362
        Me.SrLabel13.Text = "Please select the document that you would like to set up as a template"
        '
        'SrTextBox1
        '
        Me.SrTextBox1.AutoScroll = False
        Me.SrTextBox1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.SrTextBox1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.SrTextBox1.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.SrTextBox1.Location = New System.Drawing.Point(176, 72)
        Me.SrTextBox1.Name = "SrTextBox1"
        Me.SrTextBox1.Size = New System.Drawing.Size(144, 20)
        Me.SrTextBox1.TabIndex = 361
        Me.SrTextBox1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdFindDocument2
        '
        Me.cmdFindDocument2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFindDocument2.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFindDocument2.Location = New System.Drawing.Point(96, 64)
        Me.cmdFindDocument2.Name = "cmdFindDocument2"
        Me.cmdFindDocument2.Size = New System.Drawing.Size(72, 29)
        Me.cmdFindDocument2.TabIndex = 360
        Me.cmdFindDocument2.Text = "Browse..."
        '
        'pnlCreateTemplate2
        '
        Me.pnlCreateTemplate2.BackColor = System.Drawing.Color.Transparent
        Me.pnlCreateTemplate2.Controls.Add(Me.cmdCreate)
        Me.pnlCreateTemplate2.Controls.Add(Me.PictureBox4)
        Me.pnlCreateTemplate2.Controls.Add(Me.PictureBox3)
        Me.pnlCreateTemplate2.Controls.Add(Me.optExcel)
        Me.pnlCreateTemplate2.Controls.Add(Me.optWord)
        Me.pnlCreateTemplate2.Controls.Add(Me.lblTitle)
        Me.pnlCreateTemplate2.Location = New System.Drawing.Point(8, 8)
        Me.pnlCreateTemplate2.Name = "pnlCreateTemplate2"
        Me.pnlCreateTemplate2.Size = New System.Drawing.Size(424, 368)
        Me.pnlCreateTemplate2.TabIndex = 0
        '
        'cmdCreate
        '
        Me.cmdCreate.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCreate.Location = New System.Drawing.Point(152, 176)
        Me.cmdCreate.Name = "cmdCreate"
        Me.cmdCreate.Size = New System.Drawing.Size(8, 8)
        Me.cmdCreate.TabIndex = 231
        Me.cmdCreate.Text = "Create"
        Me.cmdCreate.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(104, 128)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox4.TabIndex = 230
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(104, 104)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.TabIndex = 229
        Me.PictureBox3.TabStop = False
        '
        'optExcel
        '
        Me.optExcel.BackColor = System.Drawing.Color.Transparent
        Me.optExcel.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optExcel.Location = New System.Drawing.Point(128, 128)
        Me.optExcel.Name = "optExcel"
        Me.optExcel.Size = New System.Drawing.Size(152, 16)
        Me.optExcel.TabIndex = 228
        Me.optExcel.Text = "Blank MS Excel Spreadsheet"
        '
        'optWord
        '
        Me.optWord.BackColor = System.Drawing.Color.Transparent
        Me.optWord.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optWord.Location = New System.Drawing.Point(128, 104)
        Me.optWord.Name = "optWord"
        Me.optWord.Size = New System.Drawing.Size(152, 16)
        Me.optWord.TabIndex = 227
        Me.optWord.Text = "Blank MS Word Document"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(32, 72)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(336, 20)
        Me.lblTitle.TabIndex = 224
        Me.lblTitle.Text = "What kind of document would you like to create?"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiTabPage4
        '
        Me.UiTabPage4.Controls.Add(Me.pnlImportTemplate2)
        Me.UiTabPage4.Controls.Add(Me.pnlCreateNewDoc)
        Me.UiTabPage4.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage4.Name = "UiTabPage4"
        Me.UiTabPage4.Size = New System.Drawing.Size(462, 399)
        Me.UiTabPage4.TabIndex = 3
        '
        'pnlCreateNewDoc
        '
        Me.pnlCreateNewDoc.BackColor = System.Drawing.Color.Transparent
        Me.pnlCreateNewDoc.Controls.Add(Me.SrLabel7)
        Me.pnlCreateNewDoc.Controls.Add(Me.SrLabel2)
        Me.pnlCreateNewDoc.Controls.Add(Me.SrLabel8)
        Me.pnlCreateNewDoc.Controls.Add(Me.cmdFieldCodeList)
        Me.pnlCreateNewDoc.Location = New System.Drawing.Point(16, 32)
        Me.pnlCreateNewDoc.Name = "pnlCreateNewDoc"
        Me.pnlCreateNewDoc.Size = New System.Drawing.Size(408, 344)
        Me.pnlCreateNewDoc.TabIndex = 3
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(40, 104)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(336, 48)
        Me.SrLabel7.TabIndex = 6
        Me.SrLabel7.Text = "Note: To enter field codes into your document, click on the code in the field cod" & _
            "e list that you would like to select, go into your document, and press 'ctrl V' " & _
            "(paste)."
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(24, 184)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(344, 40)
        Me.SrLabel2.TabIndex = 5
        Me.SrLabel2.Text = "When you are finished, save your new document template, and click next to continue" & _
            "."
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(96, 48)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(208, 16)
        Me.SrLabel8.TabIndex = 4
        Me.SrLabel8.Text = "Please set up your document."
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdFieldCodeList
        '
        Me.cmdFieldCodeList.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFieldCodeList.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFieldCodeList.Location = New System.Drawing.Point(120, 72)
        Me.cmdFieldCodeList.Name = "cmdFieldCodeList"
        Me.cmdFieldCodeList.Size = New System.Drawing.Size(152, 25)
        Me.cmdFieldCodeList.TabIndex = 3
        Me.cmdFieldCodeList.Text = "View Field Code List"
        '
        'pnlImportTemplate2
        '
        Me.pnlImportTemplate2.BackColor = System.Drawing.Color.Transparent
        Me.pnlImportTemplate2.Controls.Add(Me.chkShowFieldCodeList)
        Me.pnlImportTemplate2.Controls.Add(Me.chkOpenTemplate)
        Me.pnlImportTemplate2.Location = New System.Drawing.Point(27, 19)
        Me.pnlImportTemplate2.Name = "pnlImportTemplate2"
        Me.pnlImportTemplate2.Size = New System.Drawing.Size(421, 369)
        Me.pnlImportTemplate2.TabIndex = 4
        '
        'chkShowFieldCodeList
        '
        Me.chkShowFieldCodeList.BackColor = System.Drawing.Color.Transparent
        Me.chkShowFieldCodeList.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowFieldCodeList.ForeColor = System.Drawing.Color.Black
        Me.chkShowFieldCodeList.Location = New System.Drawing.Point(80, 128)
        Me.chkShowFieldCodeList.Name = "chkShowFieldCodeList"
        Me.chkShowFieldCodeList.Size = New System.Drawing.Size(224, 23)
        Me.chkShowFieldCodeList.TabIndex = 7
        Me.chkShowFieldCodeList.Text = "Open Field Code List"
        Me.chkShowFieldCodeList.Visible = False
        '
        'chkOpenTemplate
        '
        Me.chkOpenTemplate.BackColor = System.Drawing.Color.Transparent
        Me.chkOpenTemplate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOpenTemplate.ForeColor = System.Drawing.Color.Black
        Me.chkOpenTemplate.Location = New System.Drawing.Point(80, 104)
        Me.chkOpenTemplate.Name = "chkOpenTemplate"
        Me.chkOpenTemplate.Size = New System.Drawing.Size(224, 23)
        Me.chkOpenTemplate.TabIndex = 6
        Me.chkOpenTemplate.Text = "Open my new template for editing"
        '
        'UiTabPage5
        '
        Me.UiTabPage5.Controls.Add(Me.DocumentTemplateSetupControl2)
        Me.UiTabPage5.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage5.Name = "UiTabPage5"
        Me.UiTabPage5.Size = New System.Drawing.Size(462, 399)
        Me.UiTabPage5.TabIndex = 4
        '
        'DocumentTemplateSetupControl2
        '
        Me.DocumentTemplateSetupControl2.AllowEdit = True
        Me.DocumentTemplateSetupControl2.BackColor = System.Drawing.Color.Transparent
        Me.DocumentTemplateSetupControl2.DataSource = Nothing
        Me.DocumentTemplateSetupControl2.IsAddNew = False
        Me.DocumentTemplateSetupControl2.Location = New System.Drawing.Point(7, 3)
        Me.DocumentTemplateSetupControl2.Name = "DocumentTemplateSetupControl2"
        Me.DocumentTemplateSetupControl2.RefreshLists = True
        Me.DocumentTemplateSetupControl2.Size = New System.Drawing.Size(448, 392)
        Me.DocumentTemplateSetupControl2.TabIndex = 1
        Me.DocumentTemplateSetupControl2.UseTabBackground = False
        '
        'lblDocTemplateUC
        '
        Me.lblDocTemplateUC.BackColor = System.Drawing.Color.Transparent
        Me.lblDocTemplateUC.ForeColor = System.Drawing.Color.Black
        Me.lblDocTemplateUC.Location = New System.Drawing.Point(8, 416)
        Me.lblDocTemplateUC.Name = "lblDocTemplateUC"
        Me.lblDocTemplateUC.Size = New System.Drawing.Size(48, 24)
        Me.lblDocTemplateUC.TabIndex = 3
        Me.lblDocTemplateUC.Text = "UC"
        Me.lblDocTemplateUC.Visible = False
        '
        'cmdNext
        '
        Me.cmdNext.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNext.Location = New System.Drawing.Point(184, 416)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.TabIndex = 1
        Me.cmdNext.Text = "Next>>"
        '
        'cmdCancel
        '
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(368, 416)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'DocumentTemplatesWizardForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(464, 446)
        Me.Controls.Add(Me.UiGroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DocumentTemplatesWizardForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Document Templates Wizard"
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.tabTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTemplates.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.UiTabPage2.ResumeLayout(False)
        Me.pnlImportDoc.ResumeLayout(False)
        Me.pnlImportTemplateA.ResumeLayout(False)
        Me.pnlCreateTemplate.ResumeLayout(False)
        Me.UiTabPage3.ResumeLayout(False)
        Me.pnlImportTemplate.ResumeLayout(False)
        Me.pnlImportDoc2.ResumeLayout(False)
        Me.pnlCreateTemplateFromDocument.ResumeLayout(False)
        Me.pnlCreateTemplate2.ResumeLayout(False)
        Me.UiTabPage4.ResumeLayout(False)
        Me.pnlCreateNewDoc.ResumeLayout(False)
        Me.pnlImportTemplate2.ResumeLayout(False)
        Me.UiTabPage5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
