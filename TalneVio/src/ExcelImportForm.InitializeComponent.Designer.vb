Partial Public Class ExcelImportForm
    Inherits SRCustomControls.SRForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdExit = New SRCustomControls.SRButton
        Me.cmdPrevious = New SRCustomControls.SRButton
        Me.cmdNext = New SRCustomControls.SRButton
        Me.tabWizard = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.optViewManageImportedBatch = New SRCustomControls.SRRadioButton
        Me.optImportNewBatch = New SRCustomControls.SRRadioButton
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.cmbImportType = New SRCustomControls.SRUIComboBox
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdBrowse = New SRCustomControls.SRButton
        Me.txtFileName = New SRCustomControls.SRTextBox
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.UiTabPage4 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblMapLoaded = New System.Windows.Forms.Label
        Me.gbSavedMaps = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel26 = New SRCustomControls.SRLabel
        Me.cmdRemoveMap = New SRCustomControls.SRButton
        Me.cmdLoadMap = New SRCustomControls.SRButton
        Me.cmbSavedMaps = New SRCustomControls.SRUIComboBox
        Me.UiGroupBox5 = New Janus.Windows.EditControls.UIGroupBox
        Me.optUnmappedImportToNotes = New SRCustomControls.SRRadioButton
        Me.optUnmappedDoNotImport = New SRCustomControls.SRRadioButton
        Me.SrLabel25 = New SRCustomControls.SRLabel
        Me.optUnmappedImportAsCustomFields = New SRCustomControls.SRRadioButton
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox
        Me.optNoColumnHeaders = New SRCustomControls.SRRadioButton
        Me.optHasColumnheaders = New SRCustomControls.SRRadioButton
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.lblFileName = New SRCustomControls.SRTextBox
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.gexSpreadsheetPreview = New Janus.Windows.GridEX.GridEX
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.gexMapFields = New Janus.Windows.GridEX.GridEX
        Me.UiTabPage10 = New Janus.Windows.UI.Tab.UITabPage
        Me.gbPropertyTypeOptions = New Janus.Windows.EditControls.UIGroupBox
        Me.UiGroupBox7 = New Janus.Windows.EditControls.UIGroupBox
        Me.optPropertyTypeUnmatchedQuickAdd = New SRCustomControls.SRRadioButton
        Me.optPropertyTypeUnmatchedDoNotImport = New SRCustomControls.SRRadioButton
        Me.optPropertyTypeUnmatchedUseDefault = New SRCustomControls.SRRadioButton
        Me.UiGroupBox6 = New Janus.Windows.EditControls.UIGroupBox
        Me.optPropertyTypeBlanksDoNotImport = New SRCustomControls.SRRadioButton
        Me.optPropertyTypeBlanksUseDefault = New SRCustomControls.SRRadioButton
        Me.SrLabel28 = New SRCustomControls.SRLabel
        Me.SrLabel27 = New SRCustomControls.SRLabel
        Me.SrLabel23 = New SRCustomControls.SRLabel
        Me.SrLabel24 = New SRCustomControls.SRLabel
        Me.gexExtraFields = New Janus.Windows.GridEX.GridEX
        Me.lblCustomizeFieldsForImport = New SRCustomControls.SRLabel
        Me.lblExtraFieldsNote = New SRCustomControls.SRLabel
        Me.UiTabPage8 = New Janus.Windows.UI.Tab.UITabPage
        Me.gbPropertyProPlusOptions = New Janus.Windows.EditControls.UIGroupBox
        Me.cmbSalesperson = New SRCustomControls.SRUIComboBox
        Me.SrLabel30 = New SRCustomControls.SRLabel
        Me.SrLabel29 = New SRCustomControls.SRLabel
        Me.optPropertyPublic = New SRCustomControls.SRRadioButton
        Me.optPropertyPrivate = New SRCustomControls.SRRadioButton
        Me.lblPropertyTypeQuickAddNote = New SRCustomControls.SRLabel
        Me.gbContactProPlusOptions = New Janus.Windows.EditControls.UIGroupBox
        Me.SrLabel31 = New SRCustomControls.SRLabel
        Me.cmbUsers = New SRCustomControls.SRUIComboBox
        Me.lblContactProPlusOptions = New SRCustomControls.SRLabel
        Me.optContactPublic = New SRCustomControls.SRRadioButton
        Me.optContactPrivate = New SRCustomControls.SRRadioButton
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.optQuickAddImportWithoutQuickAdd = New SRCustomControls.SRRadioButton
        Me.optQuickAddDoNotImport = New SRCustomControls.SRRadioButton
        Me.optQuickAddImportWithQuickAdd = New SRCustomControls.SRRadioButton
        Me.UiGroupBox4 = New Janus.Windows.EditControls.UIGroupBox
        Me.optDuplicateImportAsNew = New SRCustomControls.SRRadioButton
        Me.optDuplicateDoNotImport = New SRCustomControls.SRRadioButton
        Me.SrLabel13 = New SRCustomControls.SRLabel
        Me.SrLabel12 = New SRCustomControls.SRLabel
        Me.SrLabel11 = New SRCustomControls.SRLabel
        Me.txtBatchName = New SRCustomControls.SRTextBox
        Me.SrLabel10 = New SRCustomControls.SRLabel
        Me.UiTabPage5 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblImportedBatchCount = New SRCustomControls.SRLabel
        Me.gexImportedBatches = New Janus.Windows.GridEX.GridEX
        Me.UiTabPage6 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblImportBatchTableUC = New SRCustomControls.SRLabel
        Me.lblBatchUC = New SRCustomControls.SRLabel
        Me.txtImportedBatchNumRejected = New SRCustomControls.SRTextBox
        Me.txtImportedBatchDuplicateSetting = New SRCustomControls.SRTextBox
        Me.txtImportedBatchQuickAddSetting = New SRCustomControls.SRTextBox
        Me.txtImportedBatchCompletionStatus = New SRCustomControls.SRTextBox
        Me.txtImportedBatchSourceFile = New SRCustomControls.SRTextBox
        Me.txtImportedBatchTable = New SRCustomControls.SRTextBox
        Me.txtImportedBatchNumImported = New SRCustomControls.SRTextBox
        Me.txtImportedBatchUser = New SRCustomControls.SRTextBox
        Me.txtImportedBatchDate = New SRCustomControls.SRTextBox
        Me.txtImportedBatchName = New SRCustomControls.SRTextBox
        Me.lblImportedRecordCount = New SRCustomControls.SRLabel
        Me.cmdViewExcelImportLog = New SRCustomControls.SRButton
        Me.SrLabel22 = New SRCustomControls.SRLabel
        Me.SrLabel21 = New SRCustomControls.SRLabel
        Me.SrLabel20 = New SRCustomControls.SRLabel
        Me.SrLabel19 = New SRCustomControls.SRLabel
        Me.SrLabel18 = New SRCustomControls.SRLabel
        Me.SrLabel17 = New SRCustomControls.SRLabel
        Me.SrLabel16 = New SRCustomControls.SRLabel
        Me.SrLabel15 = New SRCustomControls.SRLabel
        Me.SrLabel14 = New SRCustomControls.SRLabel
        Me.cmdImportedBatchRedo = New SRCustomControls.SRButton
        Me.cmdImportedBatchViewSourceFile = New SRCustomControls.SRButton
        Me.cmdImportedBatchUndo = New SRCustomControls.SRButton
        Me.SrLabel7 = New SRCustomControls.SRLabel
        Me.gexBatchImportedRecords = New Janus.Windows.GridEX.GridEX
        Me.UiTabPage9 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblStatus = New SRCustomControls.SRLabel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.UiTabPage7 = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdFinish = New SRCustomControls.SRButton
        Me.SrLabel8 = New SRCustomControls.SRLabel
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.tabWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabWizard.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        Me.UiTabPage2.SuspendLayout()
        Me.UiTabPage3.SuspendLayout()
        Me.UiTabPage4.SuspendLayout()
        CType(Me.gbSavedMaps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSavedMaps.SuspendLayout()
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox5.SuspendLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox3.SuspendLayout()
        CType(Me.gexSpreadsheetPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexMapFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage10.SuspendLayout()
        CType(Me.gbPropertyTypeOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPropertyTypeOptions.SuspendLayout()
        CType(Me.UiGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox7.SuspendLayout()
        CType(Me.UiGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox6.SuspendLayout()
        CType(Me.gexExtraFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage8.SuspendLayout()
        CType(Me.gbPropertyProPlusOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPropertyProPlusOptions.SuspendLayout()
        CType(Me.gbContactProPlusOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbContactProPlusOptions.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox4.SuspendLayout()
        Me.UiTabPage5.SuspendLayout()
        CType(Me.gexImportedBatches, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage6.SuspendLayout()
        CType(Me.gexBatchImportedRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage9.SuspendLayout()
        Me.UiTabPage7.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.cmdPrevious)
        Me.gbBackground.Controls.Add(Me.cmdNext)
        Me.gbBackground.Controls.Add(Me.tabWizard)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(520, 382)
        Me.gbBackground.TabIndex = 256
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(444, 354)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(64, 24)
        Me.cmdExit.TabIndex = 269
        Me.cmdExit.Text = "Cancel"
        '
        'cmdPrevious
        '
        Me.cmdPrevious.BackColor = System.Drawing.Color.White
        Me.cmdPrevious.Enabled = False
        Me.cmdPrevious.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrevious.Location = New System.Drawing.Point(92, 354)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(88, 24)
        Me.cmdPrevious.TabIndex = 272
        Me.cmdPrevious.Text = "<<Previous"
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.Color.White
        Me.cmdNext.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNext.Location = New System.Drawing.Point(292, 354)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(80, 24)
        Me.cmdNext.TabIndex = 271
        Me.cmdNext.Text = "Next>>"
        '
        'tabWizard
        '
        Me.tabWizard.Controls.Add(Me.UiTabPage1)
        Me.tabWizard.Controls.Add(Me.UiTabPage2)
        Me.tabWizard.Controls.Add(Me.UiTabPage3)
        Me.tabWizard.Controls.Add(Me.UiTabPage4)
        Me.tabWizard.Controls.Add(Me.UiTabPage10)
        Me.tabWizard.Controls.Add(Me.UiTabPage8)
        Me.tabWizard.Controls.Add(Me.UiTabPage5)
        Me.tabWizard.Controls.Add(Me.UiTabPage6)
        Me.tabWizard.Controls.Add(Me.UiTabPage9)
        Me.tabWizard.Controls.Add(Me.UiTabPage7)
        Me.tabWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabWizard.Location = New System.Drawing.Point(0, 0)
        Me.tabWizard.Name = "tabWizard"
        Me.tabWizard.Size = New System.Drawing.Size(520, 382)
        Me.tabWizard.TabIndex = 222
        Me.tabWizard.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1, Me.UiTabPage2, Me.UiTabPage3, Me.UiTabPage4, Me.UiTabPage10, Me.UiTabPage8, Me.UiTabPage5, Me.UiTabPage6, Me.UiTabPage9, Me.UiTabPage7})
        Me.tabWizard.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.SrLabel2)
        Me.UiTabPage1.Controls.Add(Me.optViewManageImportedBatch)
        Me.UiTabPage1.Controls.Add(Me.optImportNewBatch)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Size = New System.Drawing.Size(518, 373)
        Me.UiTabPage1.TabIndex = 0
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(40, 64)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(184, 16)
        Me.SrLabel2.TabIndex = 263
        Me.SrLabel2.Text = "What would you like to do?"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'optViewManageImportedBatch
        '
        Me.optViewManageImportedBatch.BackColor = System.Drawing.Color.Transparent
        Me.optViewManageImportedBatch.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optViewManageImportedBatch.Location = New System.Drawing.Point(112, 128)
        Me.optViewManageImportedBatch.Name = "optViewManageImportedBatch"
        Me.optViewManageImportedBatch.Size = New System.Drawing.Size(272, 16)
        Me.optViewManageImportedBatch.TabIndex = 222
        Me.optViewManageImportedBatch.TabStop = False
        Me.optViewManageImportedBatch.Text = "View/Manage Previously Imported Batches"
        '
        'optImportNewBatch
        '
        Me.optImportNewBatch.BackColor = System.Drawing.Color.Transparent
        Me.optImportNewBatch.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optImportNewBatch.Location = New System.Drawing.Point(112, 104)
        Me.optImportNewBatch.Name = "optImportNewBatch"
        Me.optImportNewBatch.Size = New System.Drawing.Size(152, 16)
        Me.optImportNewBatch.TabIndex = 221
        Me.optImportNewBatch.TabStop = False
        Me.optImportNewBatch.Text = "Import New Records"
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.SrLabel6)
        Me.UiTabPage2.Controls.Add(Me.cmbImportType)
        Me.UiTabPage2.Controls.Add(Me.SrLabel1)
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Size = New System.Drawing.Size(518, 373)
        Me.UiTabPage2.TabIndex = 1
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(104, 112)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(88, 16)
        Me.SrLabel6.TabIndex = 227
        Me.SrLabel6.Text = "Please Select:"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbImportType
        '
        Me.cmbImportType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbImportType.Location = New System.Drawing.Point(200, 112)
        Me.cmbImportType.Name = "cmbImportType"
        Me.cmbImportType.Size = New System.Drawing.Size(160, 20)
        Me.cmbImportType.TabIndex = 225
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(48, 64)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(184, 16)
        Me.SrLabel1.TabIndex = 226
        Me.SrLabel1.Text = "What would you like to import?"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiTabPage3
        '
        Me.UiTabPage3.Controls.Add(Me.cmdBrowse)
        Me.UiTabPage3.Controls.Add(Me.txtFileName)
        Me.UiTabPage3.Controls.Add(Me.SrLabel5)
        Me.UiTabPage3.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage3.Name = "UiTabPage3"
        Me.UiTabPage3.Size = New System.Drawing.Size(518, 373)
        Me.UiTabPage3.TabIndex = 2
        '
        'cmdBrowse
        '
        Me.cmdBrowse.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBrowse.Location = New System.Drawing.Point(48, 120)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(68, 28)
        Me.cmdBrowse.TabIndex = 228
        Me.cmdBrowse.Text = "Browse"
        '
        'txtFileName
        '
        Me.txtFileName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFileName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFileName.BackColor = System.Drawing.Color.White
        Me.txtFileName.Location = New System.Drawing.Point(120, 128)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(376, 20)
        Me.txtFileName.TabIndex = 227
        Me.txtFileName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(39, 86)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(289, 16)
        Me.SrLabel5.TabIndex = 229
        Me.SrLabel5.Text = "Please select Excel File containing the records:"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiTabPage4
        '
        Me.UiTabPage4.Controls.Add(Me.lblMapLoaded)
        Me.UiTabPage4.Controls.Add(Me.gbSavedMaps)
        Me.UiTabPage4.Controls.Add(Me.UiGroupBox5)
        Me.UiTabPage4.Controls.Add(Me.UiGroupBox3)
        Me.UiTabPage4.Controls.Add(Me.lblFileName)
        Me.UiTabPage4.Controls.Add(Me.SrLabel9)
        Me.UiTabPage4.Controls.Add(Me.gexSpreadsheetPreview)
        Me.UiTabPage4.Controls.Add(Me.SrLabel3)
        Me.UiTabPage4.Controls.Add(Me.gexMapFields)
        Me.UiTabPage4.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage4.Name = "UiTabPage4"
        Me.UiTabPage4.Size = New System.Drawing.Size(518, 373)
        Me.UiTabPage4.TabIndex = 3
        '
        'lblMapLoaded
        '
        Me.lblMapLoaded.BackColor = System.Drawing.Color.Transparent
        Me.lblMapLoaded.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMapLoaded.ForeColor = System.Drawing.Color.Red
        Me.lblMapLoaded.Location = New System.Drawing.Point(200, 84)
        Me.lblMapLoaded.Name = "lblMapLoaded"
        Me.lblMapLoaded.Size = New System.Drawing.Size(244, 12)
        Me.lblMapLoaded.TabIndex = 296
        Me.lblMapLoaded.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbSavedMaps
        '
        Me.gbSavedMaps.BackColor = System.Drawing.Color.Transparent
        Me.gbSavedMaps.Controls.Add(Me.SrLabel26)
        Me.gbSavedMaps.Controls.Add(Me.cmdRemoveMap)
        Me.gbSavedMaps.Controls.Add(Me.cmdLoadMap)
        Me.gbSavedMaps.Controls.Add(Me.cmbSavedMaps)
        Me.gbSavedMaps.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbSavedMaps.Location = New System.Drawing.Point(8, 55)
        Me.gbSavedMaps.Name = "gbSavedMaps"
        Me.gbSavedMaps.Size = New System.Drawing.Size(504, 23)
        Me.gbSavedMaps.TabIndex = 295
        Me.gbSavedMaps.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabel26
        '
        Me.SrLabel26.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel26.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel26.ForeColor = System.Drawing.Color.Black
        Me.SrLabel26.Location = New System.Drawing.Point(94, 2)
        Me.SrLabel26.Name = "SrLabel26"
        Me.SrLabel26.Size = New System.Drawing.Size(81, 16)
        Me.SrLabel26.TabIndex = 298
        Me.SrLabel26.Text = "Saved Maps:"
        Me.SrLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdRemoveMap
        '
        Me.cmdRemoveMap.BackColor = System.Drawing.Color.White
        Me.cmdRemoveMap.Enabled = False
        Me.cmdRemoveMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveMap.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveMap.Location = New System.Drawing.Point(362, 2)
        Me.cmdRemoveMap.Name = "cmdRemoveMap"
        Me.cmdRemoveMap.Size = New System.Drawing.Size(49, 20)
        Me.cmdRemoveMap.TabIndex = 297
        Me.cmdRemoveMap.Text = "Remove"
        '
        'cmdLoadMap
        '
        Me.cmdLoadMap.BackColor = System.Drawing.Color.White
        Me.cmdLoadMap.Enabled = False
        Me.cmdLoadMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLoadMap.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLoadMap.Location = New System.Drawing.Point(322, 2)
        Me.cmdLoadMap.Name = "cmdLoadMap"
        Me.cmdLoadMap.Size = New System.Drawing.Size(41, 20)
        Me.cmdLoadMap.TabIndex = 296
        Me.cmdLoadMap.Text = "Load"
        '
        'cmbSavedMaps
        '
        Me.cmbSavedMaps.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSavedMaps.Location = New System.Drawing.Point(178, 2)
        Me.cmbSavedMaps.Name = "cmbSavedMaps"
        Me.cmbSavedMaps.Size = New System.Drawing.Size(144, 20)
        Me.cmbSavedMaps.TabIndex = 295
        '
        'UiGroupBox5
        '
        Me.UiGroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox5.Controls.Add(Me.optUnmappedImportToNotes)
        Me.UiGroupBox5.Controls.Add(Me.optUnmappedDoNotImport)
        Me.UiGroupBox5.Controls.Add(Me.SrLabel25)
        Me.UiGroupBox5.Controls.Add(Me.optUnmappedImportAsCustomFields)
        Me.UiGroupBox5.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox5.Location = New System.Drawing.Point(6, 24)
        Me.UiGroupBox5.Name = "UiGroupBox5"
        Me.UiGroupBox5.Size = New System.Drawing.Size(506, 24)
        Me.UiGroupBox5.TabIndex = 290
        Me.UiGroupBox5.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optUnmappedImportToNotes
        '
        Me.optUnmappedImportToNotes.BackColor = System.Drawing.Color.Transparent
        Me.optUnmappedImportToNotes.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optUnmappedImportToNotes.Location = New System.Drawing.Point(124, 4)
        Me.optUnmappedImportToNotes.Name = "optUnmappedImportToNotes"
        Me.optUnmappedImportToNotes.Size = New System.Drawing.Size(110, 16)
        Me.optUnmappedImportToNotes.TabIndex = 233
        Me.optUnmappedImportToNotes.TabStop = False
        Me.optUnmappedImportToNotes.Text = "Import to Notes"
        '
        'optUnmappedDoNotImport
        '
        Me.optUnmappedDoNotImport.BackColor = System.Drawing.Color.Transparent
        Me.optUnmappedDoNotImport.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optUnmappedDoNotImport.Location = New System.Drawing.Point(408, 4)
        Me.optUnmappedDoNotImport.Name = "optUnmappedDoNotImport"
        Me.optUnmappedDoNotImport.Size = New System.Drawing.Size(PROGRESSBARMAX, 16)
        Me.optUnmappedDoNotImport.TabIndex = 235
        Me.optUnmappedDoNotImport.TabStop = False
        Me.optUnmappedDoNotImport.Text = "Do not import"
        '
        'SrLabel25
        '
        Me.SrLabel25.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel25.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel25.ForeColor = System.Drawing.Color.Black
        Me.SrLabel25.Location = New System.Drawing.Point(8, 4)
        Me.SrLabel25.Name = "SrLabel25"
        Me.SrLabel25.Size = New System.Drawing.Size(112, 16)
        Me.SrLabel25.TabIndex = 232
        Me.SrLabel25.Text = "Unmapped Fields:"
        Me.SrLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'optUnmappedImportAsCustomFields
        '
        Me.optUnmappedImportAsCustomFields.BackColor = System.Drawing.Color.Transparent
        Me.optUnmappedImportAsCustomFields.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optUnmappedImportAsCustomFields.Location = New System.Drawing.Point(241, 4)
        Me.optUnmappedImportAsCustomFields.Name = "optUnmappedImportAsCustomFields"
        Me.optUnmappedImportAsCustomFields.Size = New System.Drawing.Size(160, 16)
        Me.optUnmappedImportAsCustomFields.TabIndex = 234
        Me.optUnmappedImportAsCustomFields.TabStop = False
        Me.optUnmappedImportAsCustomFields.Text = "Import as Custom Fields"
        '
        'UiGroupBox3
        '
        Me.UiGroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox3.Controls.Add(Me.optNoColumnHeaders)
        Me.UiGroupBox3.Controls.Add(Me.optHasColumnheaders)
        Me.UiGroupBox3.Controls.Add(Me.SrLabel4)
        Me.UiGroupBox3.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox3.Location = New System.Drawing.Point(8, 3)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(504, 24)
        Me.UiGroupBox3.TabIndex = 289
        Me.UiGroupBox3.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optNoColumnHeaders
        '
        Me.optNoColumnHeaders.BackColor = System.Drawing.Color.Transparent
        Me.optNoColumnHeaders.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optNoColumnHeaders.Location = New System.Drawing.Point(288, 4)
        Me.optNoColumnHeaders.Name = "optNoColumnHeaders"
        Me.optNoColumnHeaders.Size = New System.Drawing.Size(208, 16)
        Me.optNoColumnHeaders.TabIndex = 231
        Me.optNoColumnHeaders.TabStop = False
        Me.optNoColumnHeaders.Text = "Does Not Have Column Headers"
        '
        'optHasColumnheaders
        '
        Me.optHasColumnheaders.BackColor = System.Drawing.Color.Transparent
        Me.optHasColumnheaders.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optHasColumnheaders.Location = New System.Drawing.Point(122, 4)
        Me.optHasColumnheaders.Name = "optHasColumnheaders"
        Me.optHasColumnheaders.Size = New System.Drawing.Size(152, 16)
        Me.optHasColumnheaders.TabIndex = 230
        Me.optHasColumnheaders.TabStop = False
        Me.optHasColumnheaders.Text = "Has Column Headers"
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(5, 4)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(112, 16)
        Me.SrLabel4.TabIndex = 229
        Me.SrLabel4.Text = "This Spreadsheet:"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFileName
        '
        Me.lblFileName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.lblFileName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.lblFileName.BackColor = System.Drawing.Color.Gainsboro
        Me.lblFileName.Location = New System.Drawing.Point(8, 322)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.ReadOnly = True
        Me.lblFileName.Size = New System.Drawing.Size(504, 20)
        Me.lblFileName.TabIndex = 238
        Me.lblFileName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(12, 227)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(137, 16)
        Me.SrLabel9.TabIndex = 267
        Me.SrLabel9.Text = "Spreadsheet Preview:"
        Me.SrLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gexSpreadsheetPreview
        '
        Me.gexSpreadsheetPreview.Location = New System.Drawing.Point(8, 243)
        Me.gexSpreadsheetPreview.Name = "gexSpreadsheetPreview"
        Me.gexSpreadsheetPreview.Size = New System.Drawing.Size(504, 80)
        Me.gexSpreadsheetPreview.TabIndex = 237
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(56, 80)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(88, 16)
        Me.SrLabel3.TabIndex = 261
        Me.SrLabel3.Text = "Map Fields:"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gexMapFields
        '
        Me.gexMapFields.Location = New System.Drawing.Point(48, 96)
        Me.gexMapFields.Name = "gexMapFields"
        Me.gexMapFields.Size = New System.Drawing.Size(400, 128)
        Me.gexMapFields.TabIndex = 236
        '
        'UiTabPage10
        '
        Me.UiTabPage10.Controls.Add(Me.gbPropertyTypeOptions)
        Me.UiTabPage10.Controls.Add(Me.SrLabel24)
        Me.UiTabPage10.Controls.Add(Me.gexExtraFields)
        Me.UiTabPage10.Controls.Add(Me.lblCustomizeFieldsForImport)
        Me.UiTabPage10.Controls.Add(Me.lblExtraFieldsNote)
        Me.UiTabPage10.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage10.Name = "UiTabPage10"
        Me.UiTabPage10.Size = New System.Drawing.Size(518, 373)
        Me.UiTabPage10.TabIndex = 9
        '
        'gbPropertyTypeOptions
        '
        Me.gbPropertyTypeOptions.BackColor = System.Drawing.Color.Transparent
        Me.gbPropertyTypeOptions.Controls.Add(Me.UiGroupBox7)
        Me.gbPropertyTypeOptions.Controls.Add(Me.UiGroupBox6)
        Me.gbPropertyTypeOptions.Controls.Add(Me.SrLabel28)
        Me.gbPropertyTypeOptions.Controls.Add(Me.SrLabel27)
        Me.gbPropertyTypeOptions.Controls.Add(Me.SrLabel23)
        Me.gbPropertyTypeOptions.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbPropertyTypeOptions.Location = New System.Drawing.Point(19, 232)
        Me.gbPropertyTypeOptions.Name = "gbPropertyTypeOptions"
        Me.gbPropertyTypeOptions.Size = New System.Drawing.Size(480, 98)
        Me.gbPropertyTypeOptions.TabIndex = 294
        Me.gbPropertyTypeOptions.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'UiGroupBox7
        '
        Me.UiGroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox7.Controls.Add(Me.optPropertyTypeUnmatchedQuickAdd)
        Me.UiGroupBox7.Controls.Add(Me.optPropertyTypeUnmatchedDoNotImport)
        Me.UiGroupBox7.Controls.Add(Me.optPropertyTypeUnmatchedUseDefault)
        Me.UiGroupBox7.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox7.Location = New System.Drawing.Point(296, 40)
        Me.UiGroupBox7.Name = "UiGroupBox7"
        Me.UiGroupBox7.Size = New System.Drawing.Size(168, 61)
        Me.UiGroupBox7.TabIndex = 294
        Me.UiGroupBox7.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optPropertyTypeUnmatchedQuickAdd
        '
        Me.optPropertyTypeUnmatchedQuickAdd.BackColor = System.Drawing.Color.Transparent
        Me.optPropertyTypeUnmatchedQuickAdd.Checked = True
        Me.optPropertyTypeUnmatchedQuickAdd.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optPropertyTypeUnmatchedQuickAdd.Location = New System.Drawing.Point(8, 22)
        Me.optPropertyTypeUnmatchedQuickAdd.Name = "optPropertyTypeUnmatchedQuickAdd"
        Me.optPropertyTypeUnmatchedQuickAdd.Size = New System.Drawing.Size(152, 16)
        Me.optPropertyTypeUnmatchedQuickAdd.TabIndex = 296
        Me.optPropertyTypeUnmatchedQuickAdd.Text = "'Quick-add' the entry"
        '
        'optPropertyTypeUnmatchedDoNotImport
        '
        Me.optPropertyTypeUnmatchedDoNotImport.BackColor = System.Drawing.Color.Transparent
        Me.optPropertyTypeUnmatchedDoNotImport.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optPropertyTypeUnmatchedDoNotImport.Location = New System.Drawing.Point(8, 38)
        Me.optPropertyTypeUnmatchedDoNotImport.Name = "optPropertyTypeUnmatchedDoNotImport"
        Me.optPropertyTypeUnmatchedDoNotImport.Size = New System.Drawing.Size(152, 16)
        Me.optPropertyTypeUnmatchedDoNotImport.TabIndex = 295
        Me.optPropertyTypeUnmatchedDoNotImport.TabStop = False
        Me.optPropertyTypeUnmatchedDoNotImport.Text = "Do not import"
        '
        'optPropertyTypeUnmatchedUseDefault
        '
        Me.optPropertyTypeUnmatchedUseDefault.BackColor = System.Drawing.Color.Transparent
        Me.optPropertyTypeUnmatchedUseDefault.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optPropertyTypeUnmatchedUseDefault.Location = New System.Drawing.Point(8, 6)
        Me.optPropertyTypeUnmatchedUseDefault.Name = "optPropertyTypeUnmatchedUseDefault"
        Me.optPropertyTypeUnmatchedUseDefault.Size = New System.Drawing.Size(152, 16)
        Me.optPropertyTypeUnmatchedUseDefault.TabIndex = 3
        Me.optPropertyTypeUnmatchedUseDefault.TabStop = False
        Me.optPropertyTypeUnmatchedUseDefault.Text = "Use default above"
        '
        'UiGroupBox6
        '
        Me.UiGroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox6.Controls.Add(Me.optPropertyTypeBlanksDoNotImport)
        Me.UiGroupBox6.Controls.Add(Me.optPropertyTypeBlanksUseDefault)
        Me.UiGroupBox6.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox6.Location = New System.Drawing.Point(16, 48)
        Me.UiGroupBox6.Name = "UiGroupBox6"
        Me.UiGroupBox6.Size = New System.Drawing.Size(152, 40)
        Me.UiGroupBox6.TabIndex = 290
        Me.UiGroupBox6.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optPropertyTypeBlanksDoNotImport
        '
        Me.optPropertyTypeBlanksDoNotImport.BackColor = System.Drawing.Color.Transparent
        Me.optPropertyTypeBlanksDoNotImport.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optPropertyTypeBlanksDoNotImport.Location = New System.Drawing.Point(8, 16)
        Me.optPropertyTypeBlanksDoNotImport.Name = "optPropertyTypeBlanksDoNotImport"
        Me.optPropertyTypeBlanksDoNotImport.Size = New System.Drawing.Size(136, 16)
        Me.optPropertyTypeBlanksDoNotImport.TabIndex = 2
        Me.optPropertyTypeBlanksDoNotImport.TabStop = False
        Me.optPropertyTypeBlanksDoNotImport.Text = "Do not import"
        '
        'optPropertyTypeBlanksUseDefault
        '
        Me.optPropertyTypeBlanksUseDefault.BackColor = System.Drawing.Color.Transparent
        Me.optPropertyTypeBlanksUseDefault.Checked = True
        Me.optPropertyTypeBlanksUseDefault.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optPropertyTypeBlanksUseDefault.Location = New System.Drawing.Point(8, 0)
        Me.optPropertyTypeBlanksUseDefault.Name = "optPropertyTypeBlanksUseDefault"
        Me.optPropertyTypeBlanksUseDefault.Size = New System.Drawing.Size(128, 16)
        Me.optPropertyTypeBlanksUseDefault.TabIndex = 1
        Me.optPropertyTypeBlanksUseDefault.Text = "Use default above"
        '
        'SrLabel28
        '
        Me.SrLabel28.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel28.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel28.ForeColor = System.Drawing.Color.Black
        Me.SrLabel28.Location = New System.Drawing.Point(272, 24)
        Me.SrLabel28.Name = "SrLabel28"
        Me.SrLabel28.Size = New System.Drawing.Size(208, 16)
        Me.SrLabel28.TabIndex = 233
        Me.SrLabel28.Text = "How to handle unmatched entries:"
        Me.SrLabel28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SrLabel27
        '
        Me.SrLabel27.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel27.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel27.ForeColor = System.Drawing.Color.Black
        Me.SrLabel27.Location = New System.Drawing.Point(8, 24)
        Me.SrLabel27.Name = "SrLabel27"
        Me.SrLabel27.Size = New System.Drawing.Size(160, 16)
        Me.SrLabel27.TabIndex = 232
        Me.SrLabel27.Text = "How to handle blanks:"
        Me.SrLabel27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SrLabel23
        '
        Me.SrLabel23.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel23.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel23.ForeColor = System.Drawing.Color.Black
        Me.SrLabel23.Location = New System.Drawing.Point(120, 4)
        Me.SrLabel23.Name = "SrLabel23"
        Me.SrLabel23.Size = New System.Drawing.Size(243, 16)
        Me.SrLabel23.TabIndex = 229
        Me.SrLabel23.Text = "In the Mapped Property Type Column..."
        Me.SrLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SrLabel24
        '
        Me.SrLabel24.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel24.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.SrLabel24.ForeColor = System.Drawing.Color.Black
        Me.SrLabel24.Location = New System.Drawing.Point(136, 204)
        Me.SrLabel24.Name = "SrLabel24"
        Me.SrLabel24.Size = New System.Drawing.Size(236, 16)
        Me.SrLabel24.TabIndex = 292
        Me.SrLabel24.Text = "(Please Note: items in red are required.)"
        Me.SrLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gexExtraFields
        '
        Me.gexExtraFields.Location = New System.Drawing.Point(60, 41)
        Me.gexExtraFields.Name = "gexExtraFields"
        Me.gexExtraFields.Size = New System.Drawing.Size(400, 160)
        Me.gexExtraFields.TabIndex = 0
        '
        'lblCustomizeFieldsForImport
        '
        Me.lblCustomizeFieldsForImport.BackColor = System.Drawing.Color.Transparent
        Me.lblCustomizeFieldsForImport.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblCustomizeFieldsForImport.ForeColor = System.Drawing.Color.Black
        Me.lblCustomizeFieldsForImport.Location = New System.Drawing.Point(60, 25)
        Me.lblCustomizeFieldsForImport.Name = "lblCustomizeFieldsForImport"
        Me.lblCustomizeFieldsForImport.Size = New System.Drawing.Size(396, 16)
        Me.lblCustomizeFieldsForImport.TabIndex = 290
        Me.lblCustomizeFieldsForImport.Text = "Customize Other Fields For Import:"
        Me.lblCustomizeFieldsForImport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExtraFieldsNote
        '
        Me.lblExtraFieldsNote.BackColor = System.Drawing.Color.Transparent
        Me.lblExtraFieldsNote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtraFieldsNote.ForeColor = System.Drawing.Color.Black
        Me.lblExtraFieldsNote.Location = New System.Drawing.Point(28, 280)
        Me.lblExtraFieldsNote.Name = "lblExtraFieldsNote"
        Me.lblExtraFieldsNote.Size = New System.Drawing.Size(475, 48)
        Me.lblExtraFieldsNote.TabIndex = 293
        Me.lblExtraFieldsNote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UiTabPage8
        '
        Me.UiTabPage8.Controls.Add(Me.gbPropertyProPlusOptions)
        Me.UiTabPage8.Controls.Add(Me.lblPropertyTypeQuickAddNote)
        Me.UiTabPage8.Controls.Add(Me.gbContactProPlusOptions)
        Me.UiTabPage8.Controls.Add(Me.UiGroupBox1)
        Me.UiTabPage8.Controls.Add(Me.UiGroupBox4)
        Me.UiTabPage8.Controls.Add(Me.SrLabel13)
        Me.UiTabPage8.Controls.Add(Me.SrLabel12)
        Me.UiTabPage8.Controls.Add(Me.SrLabel11)
        Me.UiTabPage8.Controls.Add(Me.txtBatchName)
        Me.UiTabPage8.Controls.Add(Me.SrLabel10)
        Me.UiTabPage8.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage8.Name = "UiTabPage8"
        Me.UiTabPage8.Size = New System.Drawing.Size(518, 373)
        Me.UiTabPage8.TabIndex = 7
        '
        'gbPropertyProPlusOptions
        '
        Me.gbPropertyProPlusOptions.BackColor = System.Drawing.Color.Transparent
        Me.gbPropertyProPlusOptions.Controls.Add(Me.cmbSalesperson)
        Me.gbPropertyProPlusOptions.Controls.Add(Me.SrLabel30)
        Me.gbPropertyProPlusOptions.Controls.Add(Me.SrLabel29)
        Me.gbPropertyProPlusOptions.Controls.Add(Me.optPropertyPublic)
        Me.gbPropertyProPlusOptions.Controls.Add(Me.optPropertyPrivate)
        Me.gbPropertyProPlusOptions.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbPropertyProPlusOptions.Location = New System.Drawing.Point(16, 232)
        Me.gbPropertyProPlusOptions.Name = "gbPropertyProPlusOptions"
        Me.gbPropertyProPlusOptions.Size = New System.Drawing.Size(256, 72)
        Me.gbPropertyProPlusOptions.TabIndex = 378
        Me.gbPropertyProPlusOptions.Visible = False
        Me.gbPropertyProPlusOptions.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmbSalesperson
        '
        Me.cmbSalesperson.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSalesperson.Location = New System.Drawing.Point(92, 52)
        Me.cmbSalesperson.Name = "cmbSalesperson"
        Me.cmbSalesperson.Size = New System.Drawing.Size(160, 20)
        Me.cmbSalesperson.TabIndex = 290
        '
        'SrLabel30
        '
        Me.SrLabel30.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel30.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel30.ForeColor = System.Drawing.Color.Black
        Me.SrLabel30.Location = New System.Drawing.Point(8, 52)
        Me.SrLabel30.Name = "SrLabel30"
        Me.SrLabel30.Size = New System.Drawing.Size(84, 16)
        Me.SrLabel30.TabIndex = 292
        Me.SrLabel30.Text = "Salesperson:"
        Me.SrLabel30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel29
        '
        Me.SrLabel29.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel29.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel29.ForeColor = System.Drawing.Color.Black
        Me.SrLabel29.Location = New System.Drawing.Point(32, 5)
        Me.SrLabel29.Name = "SrLabel29"
        Me.SrLabel29.Size = New System.Drawing.Size(201, 16)
        Me.SrLabel29.TabIndex = 281
        Me.SrLabel29.Text = "Properties should be imported as:"
        Me.SrLabel29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optPropertyPublic
        '
        Me.optPropertyPublic.BackColor = System.Drawing.Color.Transparent
        Me.optPropertyPublic.ForeColor = System.Drawing.Color.Black
        Me.optPropertyPublic.Location = New System.Drawing.Point(136, 28)
        Me.optPropertyPublic.Name = "optPropertyPublic"
        Me.optPropertyPublic.Size = New System.Drawing.Size(64, 20)
        Me.optPropertyPublic.TabIndex = 289
        Me.optPropertyPublic.TabStop = False
        Me.optPropertyPublic.Text = "Public"
        '
        'optPropertyPrivate
        '
        Me.optPropertyPrivate.BackColor = System.Drawing.Color.Transparent
        Me.optPropertyPrivate.Checked = True
        Me.optPropertyPrivate.ForeColor = System.Drawing.Color.Black
        Me.optPropertyPrivate.Location = New System.Drawing.Point(64, 28)
        Me.optPropertyPrivate.Name = "optPropertyPrivate"
        Me.optPropertyPrivate.Size = New System.Drawing.Size(64, 20)
        Me.optPropertyPrivate.TabIndex = 288
        Me.optPropertyPrivate.Text = "Private"
        '
        'lblPropertyTypeQuickAddNote
        '
        Me.lblPropertyTypeQuickAddNote.BackColor = System.Drawing.Color.Transparent
        Me.lblPropertyTypeQuickAddNote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropertyTypeQuickAddNote.ForeColor = System.Drawing.Color.Black
        Me.lblPropertyTypeQuickAddNote.Location = New System.Drawing.Point(31, 316)
        Me.lblPropertyTypeQuickAddNote.Name = "lblPropertyTypeQuickAddNote"
        Me.lblPropertyTypeQuickAddNote.Size = New System.Drawing.Size(456, 16)
        Me.lblPropertyTypeQuickAddNote.TabIndex = 377
        Me.lblPropertyTypeQuickAddNote.Text = "(Note: the 'quick-add' setting is for all supporting tables except property type)" & _
            ""
        Me.lblPropertyTypeQuickAddNote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPropertyTypeQuickAddNote.Visible = False
        '
        'gbContactProPlusOptions
        '
        Me.gbContactProPlusOptions.BackColor = System.Drawing.Color.Transparent
        Me.gbContactProPlusOptions.Controls.Add(Me.SrLabel31)
        Me.gbContactProPlusOptions.Controls.Add(Me.cmbUsers)
        Me.gbContactProPlusOptions.Controls.Add(Me.lblContactProPlusOptions)
        Me.gbContactProPlusOptions.Controls.Add(Me.optContactPublic)
        Me.gbContactProPlusOptions.Controls.Add(Me.optContactPrivate)
        Me.gbContactProPlusOptions.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbContactProPlusOptions.Location = New System.Drawing.Point(288, 232)
        Me.gbContactProPlusOptions.Name = "gbContactProPlusOptions"
        Me.gbContactProPlusOptions.Size = New System.Drawing.Size(224, 72)
        Me.gbContactProPlusOptions.TabIndex = 376
        Me.gbContactProPlusOptions.Visible = False
        Me.gbContactProPlusOptions.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'SrLabel31
        '
        Me.SrLabel31.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel31.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel31.ForeColor = System.Drawing.Color.Black
        Me.SrLabel31.Location = New System.Drawing.Point(8, 52)
        Me.SrLabel31.Name = "SrLabel31"
        Me.SrLabel31.Size = New System.Drawing.Size(48, 16)
        Me.SrLabel31.TabIndex = 291
        Me.SrLabel31.Text = "Owner:"
        Me.SrLabel31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbUsers
        '
        Me.cmbUsers.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbUsers.Location = New System.Drawing.Point(56, 52)
        Me.cmbUsers.Name = "cmbUsers"
        Me.cmbUsers.Size = New System.Drawing.Size(160, 20)
        Me.cmbUsers.TabIndex = 293
        '
        'lblContactProPlusOptions
        '
        Me.lblContactProPlusOptions.BackColor = System.Drawing.Color.Transparent
        Me.lblContactProPlusOptions.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContactProPlusOptions.ForeColor = System.Drawing.Color.Black
        Me.lblContactProPlusOptions.Location = New System.Drawing.Point(6, 5)
        Me.lblContactProPlusOptions.Name = "lblContactProPlusOptions"
        Me.lblContactProPlusOptions.Size = New System.Drawing.Size(212, 16)
        Me.lblContactProPlusOptions.TabIndex = 281
        Me.lblContactProPlusOptions.Text = "Contacts should be imported as:"
        Me.lblContactProPlusOptions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optContactPublic
        '
        Me.optContactPublic.BackColor = System.Drawing.Color.Transparent
        Me.optContactPublic.ForeColor = System.Drawing.Color.Black
        Me.optContactPublic.Location = New System.Drawing.Point(112, 25)
        Me.optContactPublic.Name = "optContactPublic"
        Me.optContactPublic.Size = New System.Drawing.Size(64, 20)
        Me.optContactPublic.TabIndex = 292
        Me.optContactPublic.TabStop = False
        Me.optContactPublic.Text = "Public"
        '
        'optContactPrivate
        '
        Me.optContactPrivate.BackColor = System.Drawing.Color.Transparent
        Me.optContactPrivate.Checked = True
        Me.optContactPrivate.ForeColor = System.Drawing.Color.Black
        Me.optContactPrivate.Location = New System.Drawing.Point(40, 25)
        Me.optContactPrivate.Name = "optContactPrivate"
        Me.optContactPrivate.Size = New System.Drawing.Size(64, 20)
        Me.optContactPrivate.TabIndex = 291
        Me.optContactPrivate.Text = "Private"
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox1.Controls.Add(Me.optQuickAddImportWithoutQuickAdd)
        Me.UiGroupBox1.Controls.Add(Me.optQuickAddDoNotImport)
        Me.UiGroupBox1.Controls.Add(Me.optQuickAddImportWithQuickAdd)
        Me.UiGroupBox1.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox1.Location = New System.Drawing.Point(200, 169)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(180, 56)
        Me.UiGroupBox1.TabIndex = 286
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optQuickAddImportWithoutQuickAdd
        '
        Me.optQuickAddImportWithoutQuickAdd.BackColor = System.Drawing.Color.Transparent
        Me.optQuickAddImportWithoutQuickAdd.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optQuickAddImportWithoutQuickAdd.Location = New System.Drawing.Point(2, 36)
        Me.optQuickAddImportWithoutQuickAdd.Name = "optQuickAddImportWithoutQuickAdd"
        Me.optQuickAddImportWithoutQuickAdd.Size = New System.Drawing.Size(176, 16)
        Me.optQuickAddImportWithoutQuickAdd.TabIndex = 287
        Me.optQuickAddImportWithoutQuickAdd.TabStop = False
        Me.optQuickAddImportWithoutQuickAdd.Text = "Import without 'quick-add'"
        '
        'optQuickAddDoNotImport
        '
        Me.optQuickAddDoNotImport.BackColor = System.Drawing.Color.Transparent
        Me.optQuickAddDoNotImport.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optQuickAddDoNotImport.Location = New System.Drawing.Point(2, 20)
        Me.optQuickAddDoNotImport.Name = "optQuickAddDoNotImport"
        Me.optQuickAddDoNotImport.Size = New System.Drawing.Size(120, 16)
        Me.optQuickAddDoNotImport.TabIndex = 286
        Me.optQuickAddDoNotImport.TabStop = False
        Me.optQuickAddDoNotImport.Text = "Do not import"
        '
        'optQuickAddImportWithQuickAdd
        '
        Me.optQuickAddImportWithQuickAdd.BackColor = System.Drawing.Color.Transparent
        Me.optQuickAddImportWithQuickAdd.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optQuickAddImportWithQuickAdd.Location = New System.Drawing.Point(2, 4)
        Me.optQuickAddImportWithQuickAdd.Name = "optQuickAddImportWithQuickAdd"
        Me.optQuickAddImportWithQuickAdd.Size = New System.Drawing.Size(152, 16)
        Me.optQuickAddImportWithQuickAdd.TabIndex = 285
        Me.optQuickAddImportWithQuickAdd.TabStop = False
        Me.optQuickAddImportWithQuickAdd.Text = "Import with 'quick-add'"
        '
        'UiGroupBox4
        '
        Me.UiGroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox4.Controls.Add(Me.optDuplicateImportAsNew)
        Me.UiGroupBox4.Controls.Add(Me.optDuplicateDoNotImport)
        Me.UiGroupBox4.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox4.Location = New System.Drawing.Point(200, 104)
        Me.UiGroupBox4.Name = "UiGroupBox4"
        Me.UiGroupBox4.Size = New System.Drawing.Size(180, 40)
        Me.UiGroupBox4.TabIndex = 285
        Me.UiGroupBox4.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optDuplicateImportAsNew
        '
        Me.optDuplicateImportAsNew.BackColor = System.Drawing.Color.Transparent
        Me.optDuplicateImportAsNew.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optDuplicateImportAsNew.Location = New System.Drawing.Point(0, 20)
        Me.optDuplicateImportAsNew.Name = "optDuplicateImportAsNew"
        Me.optDuplicateImportAsNew.Size = New System.Drawing.Size(152, 16)
        Me.optDuplicateImportAsNew.TabIndex = 283
        Me.optDuplicateImportAsNew.TabStop = False
        Me.optDuplicateImportAsNew.Text = "Import as new records"
        '
        'optDuplicateDoNotImport
        '
        Me.optDuplicateDoNotImport.BackColor = System.Drawing.Color.Transparent
        Me.optDuplicateDoNotImport.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optDuplicateDoNotImport.Location = New System.Drawing.Point(0, 4)
        Me.optDuplicateDoNotImport.Name = "optDuplicateDoNotImport"
        Me.optDuplicateDoNotImport.Size = New System.Drawing.Size(152, 16)
        Me.optDuplicateDoNotImport.TabIndex = 282
        Me.optDuplicateDoNotImport.TabStop = False
        Me.optDuplicateDoNotImport.Text = "Do not import"
        '
        'SrLabel13
        '
        Me.SrLabel13.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel13.ForeColor = System.Drawing.Color.Black
        Me.SrLabel13.Location = New System.Drawing.Point(112, 152)
        Me.SrLabel13.Name = "SrLabel13"
        Me.SrLabel13.Size = New System.Drawing.Size(208, 16)
        Me.SrLabel13.TabIndex = 282
        Me.SrLabel13.Text = "Quick Adds To Supporting Tables:"
        Me.SrLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel12
        '
        Me.SrLabel12.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel12.ForeColor = System.Drawing.Color.Black
        Me.SrLabel12.Location = New System.Drawing.Point(120, 96)
        Me.SrLabel12.Name = "SrLabel12"
        Me.SrLabel12.Size = New System.Drawing.Size(72, 16)
        Me.SrLabel12.TabIndex = 280
        Me.SrLabel12.Text = "Duplicates:"
        Me.SrLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel11
        '
        Me.SrLabel11.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel11.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.SrLabel11.ForeColor = System.Drawing.Color.Black
        Me.SrLabel11.Location = New System.Drawing.Point(48, 72)
        Me.SrLabel11.Name = "SrLabel11"
        Me.SrLabel11.Size = New System.Drawing.Size(232, 16)
        Me.SrLabel11.TabIndex = 275
        Me.SrLabel11.Text = "Please select import options below: "
        Me.SrLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBatchName
        '
        Me.txtBatchName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtBatchName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtBatchName.BackColor = System.Drawing.Color.White
        Me.txtBatchName.Location = New System.Drawing.Point(112, 40)
        Me.txtBatchName.Name = "txtBatchName"
        Me.txtBatchName.Size = New System.Drawing.Size(376, 20)
        Me.txtBatchName.TabIndex = 273
        Me.txtBatchName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel10
        '
        Me.SrLabel10.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel10.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.SrLabel10.ForeColor = System.Drawing.Color.Black
        Me.SrLabel10.Location = New System.Drawing.Point(24, 16)
        Me.SrLabel10.Name = "SrLabel10"
        Me.SrLabel10.Size = New System.Drawing.Size(289, 16)
        Me.SrLabel10.TabIndex = 274
        Me.SrLabel10.Text = "Please enter a name for this batch import:"
        Me.SrLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiTabPage5
        '
        Me.UiTabPage5.Controls.Add(Me.lblImportedBatchCount)
        Me.UiTabPage5.Controls.Add(Me.gexImportedBatches)
        Me.UiTabPage5.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage5.Name = "UiTabPage5"
        Me.UiTabPage5.Size = New System.Drawing.Size(518, 373)
        Me.UiTabPage5.TabIndex = 4
        '
        'lblImportedBatchCount
        '
        Me.lblImportedBatchCount.BackColor = System.Drawing.Color.Transparent
        Me.lblImportedBatchCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportedBatchCount.ForeColor = System.Drawing.Color.Black
        Me.lblImportedBatchCount.Location = New System.Drawing.Point(8, 40)
        Me.lblImportedBatchCount.Name = "lblImportedBatchCount"
        Me.lblImportedBatchCount.Size = New System.Drawing.Size(504, 16)
        Me.lblImportedBatchCount.TabIndex = 262
        Me.lblImportedBatchCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gexImportedBatches
        '
        Me.gexImportedBatches.Location = New System.Drawing.Point(8, 56)
        Me.gexImportedBatches.Name = "gexImportedBatches"
        Me.gexImportedBatches.Size = New System.Drawing.Size(504, 224)
        Me.gexImportedBatches.TabIndex = 231
        '
        'UiTabPage6
        '
        Me.UiTabPage6.Controls.Add(Me.lblImportBatchTableUC)
        Me.UiTabPage6.Controls.Add(Me.lblBatchUC)
        Me.UiTabPage6.Controls.Add(Me.txtImportedBatchNumRejected)
        Me.UiTabPage6.Controls.Add(Me.txtImportedBatchDuplicateSetting)
        Me.UiTabPage6.Controls.Add(Me.txtImportedBatchQuickAddSetting)
        Me.UiTabPage6.Controls.Add(Me.txtImportedBatchCompletionStatus)
        Me.UiTabPage6.Controls.Add(Me.txtImportedBatchSourceFile)
        Me.UiTabPage6.Controls.Add(Me.txtImportedBatchTable)
        Me.UiTabPage6.Controls.Add(Me.txtImportedBatchNumImported)
        Me.UiTabPage6.Controls.Add(Me.txtImportedBatchUser)
        Me.UiTabPage6.Controls.Add(Me.txtImportedBatchDate)
        Me.UiTabPage6.Controls.Add(Me.txtImportedBatchName)
        Me.UiTabPage6.Controls.Add(Me.lblImportedRecordCount)
        Me.UiTabPage6.Controls.Add(Me.cmdViewExcelImportLog)
        Me.UiTabPage6.Controls.Add(Me.SrLabel22)
        Me.UiTabPage6.Controls.Add(Me.SrLabel21)
        Me.UiTabPage6.Controls.Add(Me.SrLabel20)
        Me.UiTabPage6.Controls.Add(Me.SrLabel19)
        Me.UiTabPage6.Controls.Add(Me.SrLabel18)
        Me.UiTabPage6.Controls.Add(Me.SrLabel17)
        Me.UiTabPage6.Controls.Add(Me.SrLabel16)
        Me.UiTabPage6.Controls.Add(Me.SrLabel15)
        Me.UiTabPage6.Controls.Add(Me.SrLabel14)
        Me.UiTabPage6.Controls.Add(Me.cmdImportedBatchRedo)
        Me.UiTabPage6.Controls.Add(Me.cmdImportedBatchViewSourceFile)
        Me.UiTabPage6.Controls.Add(Me.cmdImportedBatchUndo)
        Me.UiTabPage6.Controls.Add(Me.SrLabel7)
        Me.UiTabPage6.Controls.Add(Me.gexBatchImportedRecords)
        Me.UiTabPage6.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage6.Name = "UiTabPage6"
        Me.UiTabPage6.Size = New System.Drawing.Size(518, 373)
        Me.UiTabPage6.TabIndex = 5
        '
        'lblImportBatchTableUC
        '
        Me.lblImportBatchTableUC.BackColor = System.Drawing.Color.Transparent
        Me.lblImportBatchTableUC.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportBatchTableUC.ForeColor = System.Drawing.Color.Black
        Me.lblImportBatchTableUC.Location = New System.Drawing.Point(24, 128)
        Me.lblImportBatchTableUC.Name = "lblImportBatchTableUC"
        Me.lblImportBatchTableUC.Size = New System.Drawing.Size(53, 16)
        Me.lblImportBatchTableUC.TabIndex = 297
        Me.lblImportBatchTableUC.Text = "Table UC"
        Me.lblImportBatchTableUC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblImportBatchTableUC.Visible = False
        '
        'lblBatchUC
        '
        Me.lblBatchUC.BackColor = System.Drawing.Color.Transparent
        Me.lblBatchUC.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBatchUC.ForeColor = System.Drawing.Color.Black
        Me.lblBatchUC.Location = New System.Drawing.Point(24, 112)
        Me.lblBatchUC.Name = "lblBatchUC"
        Me.lblBatchUC.Size = New System.Drawing.Size(53, 16)
        Me.lblBatchUC.TabIndex = 296
        Me.lblBatchUC.Text = "Batch UC"
        Me.lblBatchUC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBatchUC.Visible = False
        '
        'txtImportedBatchNumRejected
        '
        Me.txtImportedBatchNumRejected.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchNumRejected.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchNumRejected.BackColor = System.Drawing.Color.Gainsboro
        Me.txtImportedBatchNumRejected.Location = New System.Drawing.Point(391, 112)
        Me.txtImportedBatchNumRejected.Name = "txtImportedBatchNumRejected"
        Me.txtImportedBatchNumRejected.ReadOnly = True
        Me.txtImportedBatchNumRejected.Size = New System.Drawing.Size(48, 20)
        Me.txtImportedBatchNumRejected.TabIndex = 295
        Me.txtImportedBatchNumRejected.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtImportedBatchDuplicateSetting
        '
        Me.txtImportedBatchDuplicateSetting.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchDuplicateSetting.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchDuplicateSetting.BackColor = System.Drawing.Color.Gainsboro
        Me.txtImportedBatchDuplicateSetting.Location = New System.Drawing.Point(368, 16)
        Me.txtImportedBatchDuplicateSetting.Name = "txtImportedBatchDuplicateSetting"
        Me.txtImportedBatchDuplicateSetting.ReadOnly = True
        Me.txtImportedBatchDuplicateSetting.Size = New System.Drawing.Size(144, 20)
        Me.txtImportedBatchDuplicateSetting.TabIndex = 294
        Me.txtImportedBatchDuplicateSetting.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtImportedBatchQuickAddSetting
        '
        Me.txtImportedBatchQuickAddSetting.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchQuickAddSetting.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchQuickAddSetting.BackColor = System.Drawing.Color.Gainsboro
        Me.txtImportedBatchQuickAddSetting.Location = New System.Drawing.Point(368, 40)
        Me.txtImportedBatchQuickAddSetting.Name = "txtImportedBatchQuickAddSetting"
        Me.txtImportedBatchQuickAddSetting.ReadOnly = True
        Me.txtImportedBatchQuickAddSetting.Size = New System.Drawing.Size(144, 20)
        Me.txtImportedBatchQuickAddSetting.TabIndex = 293
        Me.txtImportedBatchQuickAddSetting.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtImportedBatchCompletionStatus
        '
        Me.txtImportedBatchCompletionStatus.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchCompletionStatus.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchCompletionStatus.BackColor = System.Drawing.Color.Gainsboro
        Me.txtImportedBatchCompletionStatus.Location = New System.Drawing.Point(368, 64)
        Me.txtImportedBatchCompletionStatus.Name = "txtImportedBatchCompletionStatus"
        Me.txtImportedBatchCompletionStatus.ReadOnly = True
        Me.txtImportedBatchCompletionStatus.Size = New System.Drawing.Size(144, 20)
        Me.txtImportedBatchCompletionStatus.TabIndex = 292
        Me.txtImportedBatchCompletionStatus.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtImportedBatchSourceFile
        '
        Me.txtImportedBatchSourceFile.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchSourceFile.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchSourceFile.BackColor = System.Drawing.Color.Gainsboro
        Me.txtImportedBatchSourceFile.Location = New System.Drawing.Point(368, 88)
        Me.txtImportedBatchSourceFile.Name = "txtImportedBatchSourceFile"
        Me.txtImportedBatchSourceFile.ReadOnly = True
        Me.txtImportedBatchSourceFile.Size = New System.Drawing.Size(144, 20)
        Me.txtImportedBatchSourceFile.TabIndex = 291
        Me.txtImportedBatchSourceFile.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtImportedBatchTable
        '
        Me.txtImportedBatchTable.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchTable.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchTable.BackColor = System.Drawing.Color.Gainsboro
        Me.txtImportedBatchTable.Location = New System.Drawing.Point(96, 88)
        Me.txtImportedBatchTable.Name = "txtImportedBatchTable"
        Me.txtImportedBatchTable.ReadOnly = True
        Me.txtImportedBatchTable.Size = New System.Drawing.Size(144, 20)
        Me.txtImportedBatchTable.TabIndex = 290
        Me.txtImportedBatchTable.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtImportedBatchNumImported
        '
        Me.txtImportedBatchNumImported.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchNumImported.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchNumImported.BackColor = System.Drawing.Color.Gainsboro
        Me.txtImportedBatchNumImported.Location = New System.Drawing.Point(215, 112)
        Me.txtImportedBatchNumImported.Name = "txtImportedBatchNumImported"
        Me.txtImportedBatchNumImported.ReadOnly = True
        Me.txtImportedBatchNumImported.Size = New System.Drawing.Size(48, 20)
        Me.txtImportedBatchNumImported.TabIndex = 289
        Me.txtImportedBatchNumImported.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtImportedBatchUser
        '
        Me.txtImportedBatchUser.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchUser.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchUser.BackColor = System.Drawing.Color.Gainsboro
        Me.txtImportedBatchUser.Location = New System.Drawing.Point(96, 64)
        Me.txtImportedBatchUser.Name = "txtImportedBatchUser"
        Me.txtImportedBatchUser.ReadOnly = True
        Me.txtImportedBatchUser.Size = New System.Drawing.Size(144, 20)
        Me.txtImportedBatchUser.TabIndex = 288
        Me.txtImportedBatchUser.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtImportedBatchDate
        '
        Me.txtImportedBatchDate.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchDate.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchDate.BackColor = System.Drawing.Color.Gainsboro
        Me.txtImportedBatchDate.Location = New System.Drawing.Point(96, 40)
        Me.txtImportedBatchDate.Name = "txtImportedBatchDate"
        Me.txtImportedBatchDate.ReadOnly = True
        Me.txtImportedBatchDate.Size = New System.Drawing.Size(144, 20)
        Me.txtImportedBatchDate.TabIndex = 287
        Me.txtImportedBatchDate.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'txtImportedBatchName
        '
        Me.txtImportedBatchName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtImportedBatchName.BackColor = System.Drawing.Color.Gainsboro
        Me.txtImportedBatchName.Location = New System.Drawing.Point(96, 16)
        Me.txtImportedBatchName.Name = "txtImportedBatchName"
        Me.txtImportedBatchName.ReadOnly = True
        Me.txtImportedBatchName.Size = New System.Drawing.Size(144, 20)
        Me.txtImportedBatchName.TabIndex = 286
        Me.txtImportedBatchName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblImportedRecordCount
        '
        Me.lblImportedRecordCount.BackColor = System.Drawing.Color.Transparent
        Me.lblImportedRecordCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportedRecordCount.ForeColor = System.Drawing.Color.Black
        Me.lblImportedRecordCount.Location = New System.Drawing.Point(16, 152)
        Me.lblImportedRecordCount.Name = "lblImportedRecordCount"
        Me.lblImportedRecordCount.Size = New System.Drawing.Size(496, 16)
        Me.lblImportedRecordCount.TabIndex = 285
        Me.lblImportedRecordCount.Text = "Imported Master Records"
        Me.lblImportedRecordCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdViewExcelImportLog
        '
        Me.cmdViewExcelImportLog.BackColor = System.Drawing.Color.White
        Me.cmdViewExcelImportLog.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdViewExcelImportLog.Location = New System.Drawing.Point(360, 288)
        Me.cmdViewExcelImportLog.Name = "cmdViewExcelImportLog"
        Me.cmdViewExcelImportLog.Size = New System.Drawing.Size(129, 24)
        Me.cmdViewExcelImportLog.TabIndex = 284
        Me.cmdViewExcelImportLog.Text = "View Excel Import Log"
        '
        'SrLabel22
        '
        Me.SrLabel22.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel22.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel22.ForeColor = System.Drawing.Color.Black
        Me.SrLabel22.Location = New System.Drawing.Point(80, 112)
        Me.SrLabel22.Name = "SrLabel22"
        Me.SrLabel22.Size = New System.Drawing.Size(128, 16)
        Me.SrLabel22.TabIndex = 283
        Me.SrLabel22.Text = "# Records Imported:"
        Me.SrLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel21
        '
        Me.SrLabel21.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel21.ForeColor = System.Drawing.Color.Black
        Me.SrLabel21.Location = New System.Drawing.Point(255, 112)
        Me.SrLabel21.Name = "SrLabel21"
        Me.SrLabel21.Size = New System.Drawing.Size(133, 16)
        Me.SrLabel21.TabIndex = 282
        Me.SrLabel21.Text = "# Records Rejected:"
        Me.SrLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel20
        '
        Me.SrLabel20.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel20.ForeColor = System.Drawing.Color.Black
        Me.SrLabel20.Location = New System.Drawing.Point(256, 88)
        Me.SrLabel20.Name = "SrLabel20"
        Me.SrLabel20.Size = New System.Drawing.Size(112, 16)
        Me.SrLabel20.TabIndex = 281
        Me.SrLabel20.Text = "Source File:"
        Me.SrLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel19
        '
        Me.SrLabel19.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel19.ForeColor = System.Drawing.Color.Black
        Me.SrLabel19.Location = New System.Drawing.Point(256, 40)
        Me.SrLabel19.Name = "SrLabel19"
        Me.SrLabel19.Size = New System.Drawing.Size(112, 16)
        Me.SrLabel19.TabIndex = 280
        Me.SrLabel19.Text = "Quick Add Setting:"
        Me.SrLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel18
        '
        Me.SrLabel18.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel18.ForeColor = System.Drawing.Color.Black
        Me.SrLabel18.Location = New System.Drawing.Point(16, 40)
        Me.SrLabel18.Name = "SrLabel18"
        Me.SrLabel18.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel18.TabIndex = 279
        Me.SrLabel18.Text = "Date:"
        Me.SrLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel17
        '
        Me.SrLabel17.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel17.ForeColor = System.Drawing.Color.Black
        Me.SrLabel17.Location = New System.Drawing.Point(16, 88)
        Me.SrLabel17.Name = "SrLabel17"
        Me.SrLabel17.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel17.TabIndex = 278
        Me.SrLabel17.Text = "Table:"
        Me.SrLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel16
        '
        Me.SrLabel16.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel16.ForeColor = System.Drawing.Color.Black
        Me.SrLabel16.Location = New System.Drawing.Point(256, 16)
        Me.SrLabel16.Name = "SrLabel16"
        Me.SrLabel16.Size = New System.Drawing.Size(112, 16)
        Me.SrLabel16.TabIndex = 277
        Me.SrLabel16.Text = "Duplicate Setting:"
        Me.SrLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel15
        '
        Me.SrLabel15.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel15.ForeColor = System.Drawing.Color.Black
        Me.SrLabel15.Location = New System.Drawing.Point(256, 64)
        Me.SrLabel15.Name = "SrLabel15"
        Me.SrLabel15.Size = New System.Drawing.Size(112, 16)
        Me.SrLabel15.TabIndex = 276
        Me.SrLabel15.Text = "Completion Status:"
        Me.SrLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel14
        '
        Me.SrLabel14.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel14.ForeColor = System.Drawing.Color.Black
        Me.SrLabel14.Location = New System.Drawing.Point(16, 16)
        Me.SrLabel14.Name = "SrLabel14"
        Me.SrLabel14.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel14.TabIndex = 275
        Me.SrLabel14.Text = "Batch Name:"
        Me.SrLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdImportedBatchRedo
        '
        Me.cmdImportedBatchRedo.BackColor = System.Drawing.Color.White
        Me.cmdImportedBatchRedo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdImportedBatchRedo.Location = New System.Drawing.Point(248, 288)
        Me.cmdImportedBatchRedo.Name = "cmdImportedBatchRedo"
        Me.cmdImportedBatchRedo.Size = New System.Drawing.Size(104, 24)
        Me.cmdImportedBatchRedo.TabIndex = 274
        Me.cmdImportedBatchRedo.Text = "Redo the Import"
        '
        'cmdImportedBatchViewSourceFile
        '
        Me.cmdImportedBatchViewSourceFile.BackColor = System.Drawing.Color.White
        Me.cmdImportedBatchViewSourceFile.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdImportedBatchViewSourceFile.Location = New System.Drawing.Point(24, 288)
        Me.cmdImportedBatchViewSourceFile.Name = "cmdImportedBatchViewSourceFile"
        Me.cmdImportedBatchViewSourceFile.Size = New System.Drawing.Size(104, 24)
        Me.cmdImportedBatchViewSourceFile.TabIndex = 273
        Me.cmdImportedBatchViewSourceFile.Text = "View Source File"
        '
        'cmdImportedBatchUndo
        '
        Me.cmdImportedBatchUndo.BackColor = System.Drawing.Color.White
        Me.cmdImportedBatchUndo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdImportedBatchUndo.Location = New System.Drawing.Point(136, 288)
        Me.cmdImportedBatchUndo.Name = "cmdImportedBatchUndo"
        Me.cmdImportedBatchUndo.Size = New System.Drawing.Size(104, 24)
        Me.cmdImportedBatchUndo.TabIndex = 272
        Me.cmdImportedBatchUndo.Text = "Undo the Import"
        '
        'SrLabel7
        '
        Me.SrLabel7.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel7.ForeColor = System.Drawing.Color.Black
        Me.SrLabel7.Location = New System.Drawing.Point(16, 64)
        Me.SrLabel7.Name = "SrLabel7"
        Me.SrLabel7.Size = New System.Drawing.Size(80, 16)
        Me.SrLabel7.TabIndex = 264
        Me.SrLabel7.Text = "User:"
        Me.SrLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gexBatchImportedRecords
        '
        Me.gexBatchImportedRecords.Location = New System.Drawing.Point(16, 168)
        Me.gexBatchImportedRecords.Name = "gexBatchImportedRecords"
        Me.gexBatchImportedRecords.Size = New System.Drawing.Size(488, 112)
        Me.gexBatchImportedRecords.TabIndex = 263
        '
        'UiTabPage9
        '
        Me.UiTabPage9.Controls.Add(Me.lblStatus)
        Me.UiTabPage9.Controls.Add(Me.ProgressBar1)
        Me.UiTabPage9.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage9.Name = "UiTabPage9"
        Me.UiTabPage9.Size = New System.Drawing.Size(518, 373)
        Me.UiTabPage9.TabIndex = 8
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Black
        Me.lblStatus.Location = New System.Drawing.Point(55, 160)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(420, 16)
        Me.lblStatus.TabIndex = 274
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStatus.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(19, 187)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(481, 14)
        Me.ProgressBar1.TabIndex = 273
        Me.ProgressBar1.Visible = False
        '
        'UiTabPage7
        '
        Me.UiTabPage7.Controls.Add(Me.cmdFinish)
        Me.UiTabPage7.Controls.Add(Me.SrLabel8)
        Me.UiTabPage7.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage7.Name = "UiTabPage7"
        Me.UiTabPage7.Size = New System.Drawing.Size(518, 373)
        Me.UiTabPage7.TabIndex = 6
        '
        'cmdFinish
        '
        Me.cmdFinish.BackColor = System.Drawing.Color.White
        Me.cmdFinish.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFinish.Location = New System.Drawing.Point(227, 184)
        Me.cmdFinish.Name = "cmdFinish"
        Me.cmdFinish.Size = New System.Drawing.Size(64, 24)
        Me.cmdFinish.TabIndex = 270
        Me.cmdFinish.Text = "Finish"
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(143, 56)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(232, 192)
        Me.SrLabel8.TabIndex = 265
        Me.SrLabel8.Text = "You have successfully completed the wizard!"
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ExcelImportForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(520, 382)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExcelImportForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import From Excel Wizard"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.tabWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabWizard.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.UiTabPage2.ResumeLayout(False)
        Me.UiTabPage3.ResumeLayout(False)
        Me.UiTabPage4.ResumeLayout(False)
        CType(Me.gbSavedMaps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSavedMaps.ResumeLayout(False)
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox5.ResumeLayout(False)
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox3.ResumeLayout(False)
        CType(Me.gexSpreadsheetPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexMapFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage10.ResumeLayout(False)
        CType(Me.gbPropertyTypeOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPropertyTypeOptions.ResumeLayout(False)
        CType(Me.UiGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox7.ResumeLayout(False)
        CType(Me.UiGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox6.ResumeLayout(False)
        CType(Me.gexExtraFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage8.ResumeLayout(False)
        CType(Me.gbPropertyProPlusOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPropertyProPlusOptions.ResumeLayout(False)
        CType(Me.gbContactProPlusOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbContactProPlusOptions.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.UiGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox4.ResumeLayout(False)
        Me.UiTabPage5.ResumeLayout(False)
        CType(Me.gexImportedBatches, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage6.ResumeLayout(False)
        CType(Me.gexBatchImportedRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage9.ResumeLayout(False)
        Me.UiTabPage7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
