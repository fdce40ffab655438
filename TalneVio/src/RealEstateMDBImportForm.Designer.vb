<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RealEstateMDBImportForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents lblImportVersionNumber As System.Windows.Forms.Label
    Friend WithEvents lblImportStatusTitle As System.Windows.Forms.Label
    Friend WithEvents lblImportStatus As System.Windows.Forms.Label
    Friend WithEvents progressBar As Janus.Windows.EditControls.UIProgressBar
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents cmdBrowse As SRCustomControls.SRButton
    Public WithEvents txtFileName As SRCustomControls.SRTextBox
    Public WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents tabWizard As Janus.Windows.UI.Tab.UITab
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Public WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox3 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optSystemCopy As SRCustomControls.SRRadioButton
    Friend WithEvents optSystemMove As SRCustomControls.SRRadioButton
    Friend WithEvents optUserCopy As SRCustomControls.SRRadioButton
    Friend WithEvents optSystemLink As SRCustomControls.SRRadioButton
    Public WithEvents txtPath As SRCustomControls.SRTextBox
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optExtraImportAsCustomFields As SRCustomControls.SRRadioButton
    Friend WithEvents optExtraImportToNotes As SRCustomControls.SRRadioButton
    Friend WithEvents optExtraDoNotImport As SRCustomControls.SRRadioButton
    Friend WithEvents optDocsDoNotImport As SRCustomControls.SRRadioButton
    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents optViewPreviousImports As SRCustomControls.SRRadioButton
    Friend WithEvents optImportNew As SRCustomControls.SRRadioButton
    Friend WithEvents UiTabPage4 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents lblImportedCount As SRCustomControls.SRLabel
    Friend WithEvents gexImports As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdNext As SRCustomControls.SRButton
    Friend WithEvents cmdPrevious As SRCustomControls.SRButton
    Friend WithEvents UiTabPage5 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents cmdFinish As SRCustomControls.SRButton
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

   ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdNext = New SRCustomControls.SRButton
        Me.cmdPrevious = New SRCustomControls.SRButton
        Me.cmdExit = New SRCustomControls.SRButton
        Me.tabWizard = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.optViewPreviousImports = New SRCustomControls.SRRadioButton
        Me.optImportNew = New SRCustomControls.SRRadioButton
        Me.UiTabPage4 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblImportedCount = New SRCustomControls.SRLabel
        Me.gexImports = New Janus.Windows.GridEX.GridEX
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.optExtraDoNotImport = New SRCustomControls.SRRadioButton
        Me.optExtraImportAsCustomFields = New SRCustomControls.SRRadioButton
        Me.optExtraImportToNotes = New SRCustomControls.SRRadioButton
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox
        Me.optDocsDoNotImport = New SRCustomControls.SRRadioButton
        Me.txtPath = New SRCustomControls.SRTextBox
        Me.optSystemLink = New SRCustomControls.SRRadioButton
        Me.optUserCopy = New SRCustomControls.SRRadioButton
        Me.optSystemCopy = New SRCustomControls.SRRadioButton
        Me.optSystemMove = New SRCustomControls.SRRadioButton
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.cmdBrowse = New SRCustomControls.SRButton
        Me.txtFileName = New SRCustomControls.SRTextBox
        Me.SrLabel5 = New SRCustomControls.SRLabel
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblImportVersionNumber = New System.Windows.Forms.Label
        Me.lblImportStatusTitle = New System.Windows.Forms.Label
        Me.lblImportStatus = New System.Windows.Forms.Label
        Me.progressBar = New Janus.Windows.EditControls.UIProgressBar
        Me.UiTabPage5 = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdFinish = New SRCustomControls.SRButton
        Me.SrLabel8 = New SRCustomControls.SRLabel
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.tabWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabWizard.SuspendLayout()
        Me.UiTabPage3.SuspendLayout()
        Me.UiTabPage4.SuspendLayout()
        CType(Me.gexImports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage2.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox3.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        Me.UiTabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.cmdNext)
        Me.gbBackground.Controls.Add(Me.cmdPrevious)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.tabWizard)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(556, 306)
        Me.gbBackground.TabIndex = 256
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.Color.White
        Me.cmdNext.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNext.Location = New System.Drawing.Point(302, 267)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(80, 24)
        Me.cmdNext.TabIndex = 282
        Me.cmdNext.Text = "Next>>"
        '
        'cmdPrevious
        '
        Me.cmdPrevious.BackColor = System.Drawing.Color.White
        Me.cmdPrevious.Enabled = False
        Me.cmdPrevious.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrevious.Location = New System.Drawing.Point(174, 268)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(88, 24)
        Me.cmdPrevious.TabIndex = 283
        Me.cmdPrevious.Text = "<<Previous"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(475, 268)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(64, 24)
        Me.cmdExit.TabIndex = 4
        Me.cmdExit.Text = "Cancel"
        '
        'tabWizard
        '
        Me.tabWizard.Controls.Add(Me.UiTabPage3)
        Me.tabWizard.Controls.Add(Me.UiTabPage4)
        Me.tabWizard.Controls.Add(Me.UiTabPage2)
        Me.tabWizard.Controls.Add(Me.UiTabPage1)
        Me.tabWizard.Controls.Add(Me.UiTabPage5)
        Me.tabWizard.Location = New System.Drawing.Point(4, 4)
        Me.tabWizard.Name = "tabWizard"
        Me.tabWizard.Size = New System.Drawing.Size(548, 300)
        Me.tabWizard.TabIndex = 273
        Me.tabWizard.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage3, Me.UiTabPage4, Me.UiTabPage2, Me.UiTabPage1, Me.UiTabPage5})
        Me.tabWizard.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage3
        '
        Me.UiTabPage3.Controls.Add(Me.SrLabel4)
        Me.UiTabPage3.Controls.Add(Me.optViewPreviousImports)
        Me.UiTabPage3.Controls.Add(Me.optImportNew)
        Me.UiTabPage3.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage3.Name = "UiTabPage3"
        Me.UiTabPage3.Size = New System.Drawing.Size(546, 291)
        Me.UiTabPage3.TabIndex = 3
        '
        'SrLabel4
        '
        Me.SrLabel4.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel4.ForeColor = System.Drawing.Color.Black
        Me.SrLabel4.Location = New System.Drawing.Point(56, 48)
        Me.SrLabel4.Name = "SrLabel4"
        Me.SrLabel4.Size = New System.Drawing.Size(184, 16)
        Me.SrLabel4.TabIndex = 266
        Me.SrLabel4.Text = "What would you like to do?"
        Me.SrLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'optViewPreviousImports
        '
        Me.optViewPreviousImports.BackColor = System.Drawing.Color.Transparent
        Me.optViewPreviousImports.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optViewPreviousImports.Location = New System.Drawing.Point(128, 112)
        Me.optViewPreviousImports.Name = "optViewPreviousImports"
        Me.optViewPreviousImports.Size = New System.Drawing.Size(236, 16)
        Me.optViewPreviousImports.TabIndex = 1
        Me.optViewPreviousImports.Text = "View Previous Imports"
        '
        'optImportNew
        '
        Me.optImportNew.BackColor = System.Drawing.Color.Transparent
        Me.optImportNew.Checked = True
        Me.optImportNew.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optImportNew.Location = New System.Drawing.Point(128, 88)
        Me.optImportNew.Name = "optImportNew"
        Me.optImportNew.Size = New System.Drawing.Size(236, 16)
        Me.optImportNew.TabIndex = 0
        Me.optImportNew.TabStop = True
        Me.optImportNew.Text = "Import From a New RealEstate.MDB"
        '
        'UiTabPage4
        '
        Me.UiTabPage4.Controls.Add(Me.lblImportedCount)
        Me.UiTabPage4.Controls.Add(Me.gexImports)
        Me.UiTabPage4.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage4.Name = "UiTabPage4"
        Me.UiTabPage4.Size = New System.Drawing.Size(546, 291)
        Me.UiTabPage4.TabIndex = 4
        '
        'lblImportedCount
        '
        Me.lblImportedCount.BackColor = System.Drawing.Color.Transparent
        Me.lblImportedCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportedCount.ForeColor = System.Drawing.Color.Black
        Me.lblImportedCount.Location = New System.Drawing.Point(76, 25)
        Me.lblImportedCount.Name = "lblImportedCount"
        Me.lblImportedCount.Size = New System.Drawing.Size(395, 16)
        Me.lblImportedCount.TabIndex = 264
        Me.lblImportedCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gexImports
        '
        Me.gexImports.Location = New System.Drawing.Point(76, 41)
        Me.gexImports.Name = "gexImports"
        Me.gexImports.Size = New System.Drawing.Size(395, 195)
        Me.gexImports.TabIndex = 263
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.Label1)
        Me.UiTabPage2.Controls.Add(Me.UiGroupBox1)
        Me.UiTabPage2.Controls.Add(Me.SrLabel1)
        Me.UiTabPage2.Controls.Add(Me.UiGroupBox3)
        Me.UiTabPage2.Controls.Add(Me.SrLabel3)
        Me.UiTabPage2.Controls.Add(Me.SrLabel2)
        Me.UiTabPage2.Controls.Add(Me.cmdBrowse)
        Me.UiTabPage2.Controls.Add(Me.txtFileName)
        Me.UiTabPage2.Controls.Add(Me.SrLabel5)
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Size = New System.Drawing.Size(546, 291)
        Me.UiTabPage2.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(93, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 16)
        Me.Label1.TabIndex = 379
        Me.Label1.Text = "Note: Please contact TalneVio Support before using this feature."
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox1.Controls.Add(Me.optExtraDoNotImport)
        Me.UiGroupBox1.Controls.Add(Me.optExtraImportAsCustomFields)
        Me.UiGroupBox1.Controls.Add(Me.optExtraImportToNotes)
        Me.UiGroupBox1.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox1.Location = New System.Drawing.Point(152, 82)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(376, 57)
        Me.UiGroupBox1.TabIndex = 378
        Me.UiGroupBox1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optExtraDoNotImport
        '
        Me.optExtraDoNotImport.BackColor = System.Drawing.Color.Transparent
        Me.optExtraDoNotImport.ForeColor = System.Drawing.Color.Black
        Me.optExtraDoNotImport.Location = New System.Drawing.Point(8, 8)
        Me.optExtraDoNotImport.Name = "optExtraDoNotImport"
        Me.optExtraDoNotImport.Size = New System.Drawing.Size(342, 16)
        Me.optExtraDoNotImport.TabIndex = 4
        Me.optExtraDoNotImport.Text = "Do not import"
        '
        'optExtraImportAsCustomFields
        '
        Me.optExtraImportAsCustomFields.BackColor = System.Drawing.Color.Transparent
        Me.optExtraImportAsCustomFields.ForeColor = System.Drawing.Color.Black
        Me.optExtraImportAsCustomFields.Location = New System.Drawing.Point(8, 40)
        Me.optExtraImportAsCustomFields.Name = "optExtraImportAsCustomFields"
        Me.optExtraImportAsCustomFields.Size = New System.Drawing.Size(342, 16)
        Me.optExtraImportAsCustomFields.TabIndex = 3
        Me.optExtraImportAsCustomFields.Text = "Import as Custom Fields"
        '
        'optExtraImportToNotes
        '
        Me.optExtraImportToNotes.BackColor = System.Drawing.Color.Transparent
        Me.optExtraImportToNotes.ForeColor = System.Drawing.Color.Black
        Me.optExtraImportToNotes.Location = New System.Drawing.Point(8, 24)
        Me.optExtraImportToNotes.Name = "optExtraImportToNotes"
        Me.optExtraImportToNotes.Size = New System.Drawing.Size(342, 16)
        Me.optExtraImportToNotes.TabIndex = 2
        Me.optExtraImportToNotes.Text = "Import to Notes"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(76, 87)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(72, 17)
        Me.SrLabel1.TabIndex = 377
        Me.SrLabel1.Text = "Extra Fields"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiGroupBox3
        '
        Me.UiGroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox3.Controls.Add(Me.optDocsDoNotImport)
        Me.UiGroupBox3.Controls.Add(Me.txtPath)
        Me.UiGroupBox3.Controls.Add(Me.optSystemLink)
        Me.UiGroupBox3.Controls.Add(Me.optUserCopy)
        Me.UiGroupBox3.Controls.Add(Me.optSystemCopy)
        Me.UiGroupBox3.Controls.Add(Me.optSystemMove)
        Me.UiGroupBox3.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.UiGroupBox3.Location = New System.Drawing.Point(152, 148)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(376, 105)
        Me.UiGroupBox3.TabIndex = 376
        Me.UiGroupBox3.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'optDocsDoNotImport
        '
        Me.optDocsDoNotImport.BackColor = System.Drawing.Color.Transparent
        Me.optDocsDoNotImport.ForeColor = System.Drawing.Color.Black
        Me.optDocsDoNotImport.Location = New System.Drawing.Point(8, 2)
        Me.optDocsDoNotImport.Name = "optDocsDoNotImport"
        Me.optDocsDoNotImport.Size = New System.Drawing.Size(342, 16)
        Me.optDocsDoNotImport.TabIndex = 7
        Me.optDocsDoNotImport.Text = "Do not import"
        '
        'txtPath
        '
        Me.txtPath.AutoScroll = False
        Me.txtPath.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtPath.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtPath.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtPath.BackColor = System.Drawing.Color.Gainsboro
        Me.txtPath.Location = New System.Drawing.Point(48, 82)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(320, 20)
        Me.txtPath.TabIndex = 6
        Me.txtPath.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'optSystemLink
        '
        Me.optSystemLink.BackColor = System.Drawing.Color.Transparent
        Me.optSystemLink.ForeColor = System.Drawing.Color.Black
        Me.optSystemLink.Location = New System.Drawing.Point(8, 50)
        Me.optSystemLink.Name = "optSystemLink"
        Me.optSystemLink.Size = New System.Drawing.Size(342, 18)
        Me.optSystemLink.TabIndex = 4
        Me.optSystemLink.Text = "System should hard link to documents in old location"
        '
        'optUserCopy
        '
        Me.optUserCopy.BackColor = System.Drawing.Color.Transparent
        Me.optUserCopy.ForeColor = System.Drawing.Color.Black
        Me.optUserCopy.Location = New System.Drawing.Point(8, 66)
        Me.optUserCopy.Name = "optUserCopy"
        Me.optUserCopy.Size = New System.Drawing.Size(341, 17)
        Me.optUserCopy.TabIndex = 5
        Me.optUserCopy.Text = "User will move/copy the whole documents folder to:"
        '
        'optSystemCopy
        '
        Me.optSystemCopy.BackColor = System.Drawing.Color.Transparent
        Me.optSystemCopy.ForeColor = System.Drawing.Color.Black
        Me.optSystemCopy.Location = New System.Drawing.Point(8, 34)
        Me.optSystemCopy.Name = "optSystemCopy"
        Me.optSystemCopy.Size = New System.Drawing.Size(342, 16)
        Me.optSystemCopy.TabIndex = 3
        Me.optSystemCopy.Text = "System will copy documents from old directory to new directory"
        '
        'optSystemMove
        '
        Me.optSystemMove.BackColor = System.Drawing.Color.Transparent
        Me.optSystemMove.ForeColor = System.Drawing.Color.Black
        Me.optSystemMove.Location = New System.Drawing.Point(8, 18)
        Me.optSystemMove.Name = "optSystemMove"
        Me.optSystemMove.Size = New System.Drawing.Size(342, 16)
        Me.optSystemMove.TabIndex = 2
        Me.optSystemMove.Text = "System will move documents from old directory to new directory"
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(72, 141)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(75, 17)
        Me.SrLabel3.TabIndex = 278
        Me.SrLabel3.Text = "Documents"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(4, 87)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(60, 13)
        Me.SrLabel2.TabIndex = 277
        Me.SrLabel2.Text = "Options:"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdBrowse
        '
        Me.cmdBrowse.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBrowse.Location = New System.Drawing.Point(55, 46)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(68, 28)
        Me.cmdBrowse.TabIndex = 0
        Me.cmdBrowse.Text = "Browse"
        '
        'txtFileName
        '
        Me.txtFileName.AutoScroll = False
        Me.txtFileName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFileName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFileName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtFileName.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtFileName.Location = New System.Drawing.Point(127, 54)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(376, 20)
        Me.txtFileName.TabIndex = 1
        Me.txtFileName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'SrLabel5
        '
        Me.SrLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel5.ForeColor = System.Drawing.Color.Black
        Me.SrLabel5.Location = New System.Drawing.Point(43, 26)
        Me.SrLabel5.Name = "SrLabel5"
        Me.SrLabel5.Size = New System.Drawing.Size(456, 16)
        Me.SrLabel5.TabIndex = 275
        Me.SrLabel5.Text = "Please select RealEstate.mdb (Access Database) file that you want to import:"
        Me.SrLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.lblImportVersionNumber)
        Me.UiTabPage1.Controls.Add(Me.lblImportStatusTitle)
        Me.UiTabPage1.Controls.Add(Me.lblImportStatus)
        Me.UiTabPage1.Controls.Add(Me.progressBar)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Size = New System.Drawing.Size(546, 291)
        Me.UiTabPage1.TabIndex = 2
        '
        'lblImportVersionNumber
        '
        Me.lblImportVersionNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblImportVersionNumber.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportVersionNumber.ForeColor = System.Drawing.Color.Black
        Me.lblImportVersionNumber.Location = New System.Drawing.Point(7, 43)
        Me.lblImportVersionNumber.Name = "lblImportVersionNumber"
        Me.lblImportVersionNumber.Size = New System.Drawing.Size(526, 24)
        Me.lblImportVersionNumber.TabIndex = 274
        Me.lblImportVersionNumber.Text = "Importing Information To TalneVio from RealEstate.MDB..."
        Me.lblImportVersionNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblImportStatusTitle
        '
        Me.lblImportStatusTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblImportStatusTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportStatusTitle.ForeColor = System.Drawing.Color.Black
        Me.lblImportStatusTitle.Location = New System.Drawing.Point(17, 71)
        Me.lblImportStatusTitle.Name = "lblImportStatusTitle"
        Me.lblImportStatusTitle.Size = New System.Drawing.Size(500, 24)
        Me.lblImportStatusTitle.TabIndex = 273
        Me.lblImportStatusTitle.Text = "Import in Progress..."
        Me.lblImportStatusTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblImportStatus
        '
        Me.lblImportStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblImportStatus.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.lblImportStatus.ForeColor = System.Drawing.Color.Black
        Me.lblImportStatus.Location = New System.Drawing.Point(35, 151)
        Me.lblImportStatus.Name = "lblImportStatus"
        Me.lblImportStatus.Size = New System.Drawing.Size(464, 24)
        Me.lblImportStatus.TabIndex = 271
        Me.lblImportStatus.Text = "Please Wait..."
        Me.lblImportStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'progressBar
        '
        Me.progressBar.Location = New System.Drawing.Point(35, 127)
        Me.progressBar.Maximum = 50
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(464, 24)
        Me.progressBar.TabIndex = 272
        Me.progressBar.Text = "UiProgressBar1"
        '
        'UiTabPage5
        '
        Me.UiTabPage5.Controls.Add(Me.cmdFinish)
        Me.UiTabPage5.Controls.Add(Me.SrLabel8)
        Me.UiTabPage5.Location = New System.Drawing.Point(1, 8)
        Me.UiTabPage5.Name = "UiTabPage5"
        Me.UiTabPage5.Size = New System.Drawing.Size(546, 291)
        Me.UiTabPage5.TabIndex = 5
        '
        'cmdFinish
        '
        Me.cmdFinish.BackColor = System.Drawing.Color.White
        Me.cmdFinish.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFinish.Location = New System.Drawing.Point(244, 180)
        Me.cmdFinish.Name = "cmdFinish"
        Me.cmdFinish.Size = New System.Drawing.Size(64, 24)
        Me.cmdFinish.TabIndex = 271
        Me.cmdFinish.Text = "Finish"
        '
        'SrLabel8
        '
        Me.SrLabel8.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel8.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel8.ForeColor = System.Drawing.Color.Black
        Me.SrLabel8.Location = New System.Drawing.Point(157, 49)
        Me.SrLabel8.Name = "SrLabel8"
        Me.SrLabel8.Size = New System.Drawing.Size(232, 192)
        Me.SrLabel8.TabIndex = 266
        Me.SrLabel8.Text = "Import completed successfully!"
        Me.SrLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RealEstateMDBImportForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(556, 306)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RealEstateMDBImportForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import from RealEstate.MDB"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.tabWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabWizard.ResumeLayout(False)
        Me.UiTabPage3.ResumeLayout(False)
        Me.UiTabPage4.ResumeLayout(False)
        CType(Me.gexImports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage2.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox3.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.UiTabPage5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
