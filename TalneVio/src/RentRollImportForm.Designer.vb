<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RentRollImportForm
    Inherits SRCustomControls.SRForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage4 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents tabWizard As Janus.Windows.UI.Tab.UITab
    Friend WithEvents cmdBrowse As SRCustomControls.SRButton
    Public WithEvents txtFileName As SRCustomControls.SRTextBox
    Public WithEvents SrLabel5 As SRCustomControls.SRLabel
    Public WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents gexMapFields As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdPrevious As SRCustomControls.SRButton
    Friend WithEvents cmdNext As SRCustomControls.SRButton
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents UiTabPage7 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents SrLabel8 As SRCustomControls.SRLabel
    Public WithEvents SrLabel9 As SRCustomControls.SRLabel
    Friend WithEvents gexSpreadsheetPreview As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiTabPage9 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents lblStatus As SRCustomControls.SRLabel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdFinish As SRCustomControls.SRButton
    Public WithEvents lblFileName As SRCustomControls.SRTextBox
    Friend WithEvents UiGroupBox3 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiGroupBox5 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optNoColumnHeaders As SRCustomControls.SRRadioButton
    Friend WithEvents optHasColumnheaders As SRCustomControls.SRRadioButton
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel
    Public WithEvents SrLabel25 As SRCustomControls.SRLabel
    Friend WithEvents optUnmappedImportToNotes As SRCustomControls.SRRadioButton
    Friend WithEvents optUnmappedDoNotImport As SRCustomControls.SRRadioButton

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdExit = New SRCustomControls.SRButton
        Me.cmdPrevious = New SRCustomControls.SRButton
        Me.cmdNext = New SRCustomControls.SRButton
        Me.tabWizard = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage4 = New Janus.Windows.UI.Tab.UITabPage
        Me.UiGroupBox5 = New Janus.Windows.EditControls.UIGroupBox
        Me.optUnmappedImportToNotes = New SRCustomControls.SRRadioButton
        Me.optUnmappedDoNotImport = New SRCustomControls.SRRadioButton
        Me.SrLabel25 = New SRCustomControls.SRLabel
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox
        Me.optNoColumnHeaders = New SRCustomControls.SRRadioButton
        Me.optHasColumnheaders = New SRCustomControls.SRRadioButton
        Me.SrLabel4 = New SRCustomControls.SRLabel
        Me.lblFileName = New SRCustomControls.SRTextBox
        Me.SrLabel9 = New SRCustomControls.SRLabel
        Me.gexSpreadsheetPreview = New Janus.Windows.GridEX.GridEX
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.gexMapFields = New Janus.Windows.GridEX.GridEX
        Me.UiTabPage9 = New Janus.Windows.UI.Tab.UITabPage
        Me.lblStatus = New SRCustomControls.SRLabel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.UiTabPage7 = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdFinish = New SRCustomControls.SRButton
        Me.SrLabel8 = New SRCustomControls.SRLabel
        Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdBrowse = New SRCustomControls.SRButton
        Me.txtFileName = New SRCustomControls.SRTextBox
        Me.SrLabel5 = New SRCustomControls.SRLabel
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.tabWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabWizard.SuspendLayout()
        Me.UiTabPage4.SuspendLayout()
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox5.SuspendLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox3.SuspendLayout()
        CType(Me.gexSpreadsheetPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexMapFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage9.SuspendLayout()
        Me.UiTabPage7.SuspendLayout()
        Me.UiTabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = CType(3, Janus.Windows.EditControls.BackgroundStyle)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.cmdPrevious)
        Me.gbBackground.Controls.Add(Me.cmdNext)
        Me.gbBackground.Controls.Add(Me.tabWizard)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = CType(0, Janus.Windows.EditControls.FrameStyle)
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(520, 382)
        Me.gbBackground.TabIndex = 256
        Me.gbBackground.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(444, 348)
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
        Me.cmdPrevious.Location = New System.Drawing.Point(92, 348)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(88, 24)
        Me.cmdPrevious.TabIndex = 272
        Me.cmdPrevious.Text = "<<Previous"
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.Color.White
        Me.cmdNext.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNext.Location = New System.Drawing.Point(292, 348)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(80, 24)
        Me.cmdNext.TabIndex = 271
        Me.cmdNext.Text = "Next>>"
        '
        'tabWizard
        '
        Me.tabWizard.Controls.Add(Me.UiTabPage3)
        Me.tabWizard.Controls.Add(Me.UiTabPage4)
        Me.tabWizard.Controls.Add(Me.UiTabPage9)
        Me.tabWizard.Controls.Add(Me.UiTabPage7)
        Me.tabWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabWizard.Location = New System.Drawing.Point(0, 0)
        Me.tabWizard.Name = "tabWizard"
        Me.tabWizard.Size = New System.Drawing.Size(520, 382)
        Me.tabWizard.TabIndex = 222
        Me.tabWizard.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage3, Me.UiTabPage4, Me.UiTabPage9, Me.UiTabPage7})
        Me.tabWizard.VisualStyle = CType(1, Janus.Windows.UI.Tab.TabVisualStyle)
        '
        'UiTabPage4
        '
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
        'UiGroupBox5
        '
        Me.UiGroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox5.Controls.Add(Me.optUnmappedImportToNotes)
        Me.UiGroupBox5.Controls.Add(Me.optUnmappedDoNotImport)
        Me.UiGroupBox5.Controls.Add(Me.SrLabel25)
        Me.UiGroupBox5.FrameStyle = CType(0, Janus.Windows.EditControls.FrameStyle)
        Me.UiGroupBox5.Location = New System.Drawing.Point(6, 24)
        Me.UiGroupBox5.Name = "UiGroupBox5"
        Me.UiGroupBox5.Size = New System.Drawing.Size(506, 24)
        Me.UiGroupBox5.TabIndex = 290
        Me.UiGroupBox5.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'optUnmappedImportToNotes
        '
        Me.optUnmappedImportToNotes.BackColor = System.Drawing.Color.Transparent
        Me.optUnmappedImportToNotes.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optUnmappedImportToNotes.Location = New System.Drawing.Point(124, 4)
        Me.optUnmappedImportToNotes.Name = "optUnmappedImportToNotes"
        Me.optUnmappedImportToNotes.Size = New System.Drawing.Size(110, 16)
        Me.optUnmappedImportToNotes.TabIndex = 233
        Me.optUnmappedImportToNotes.Text = "Import to Notes"
        '
        'optUnmappedDoNotImport
        '
        Me.optUnmappedDoNotImport.BackColor = System.Drawing.Color.Transparent
        Me.optUnmappedDoNotImport.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optUnmappedDoNotImport.Location = New System.Drawing.Point(290, 4)
        Me.optUnmappedDoNotImport.Name = "optUnmappedDoNotImport"
        Me.optUnmappedDoNotImport.Size = New System.Drawing.Size(100, 16)
        Me.optUnmappedDoNotImport.TabIndex = 235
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
        'UiGroupBox3
        '
        Me.UiGroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox3.Controls.Add(Me.optNoColumnHeaders)
        Me.UiGroupBox3.Controls.Add(Me.optHasColumnheaders)
        Me.UiGroupBox3.Controls.Add(Me.SrLabel4)
        Me.UiGroupBox3.FrameStyle = CType(0, Janus.Windows.EditControls.FrameStyle)
        Me.UiGroupBox3.Location = New System.Drawing.Point(8, 3)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(504, 24)
        Me.UiGroupBox3.TabIndex = 289
        Me.UiGroupBox3.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'optNoColumnHeaders
        '
        Me.optNoColumnHeaders.BackColor = System.Drawing.Color.Transparent
        Me.optNoColumnHeaders.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optNoColumnHeaders.Location = New System.Drawing.Point(288, 4)
        Me.optNoColumnHeaders.Name = "optNoColumnHeaders"
        Me.optNoColumnHeaders.Size = New System.Drawing.Size(208, 16)
        Me.optNoColumnHeaders.TabIndex = 231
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
        Me.lblFileName.AutoScroll = False
        Me.lblFileName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.lblFileName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.lblFileName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.lblFileName.BackColor = System.Drawing.Color.Gainsboro
        Me.lblFileName.Location = New System.Drawing.Point(8, 320)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.ReadOnly = True
        Me.lblFileName.Size = New System.Drawing.Size(504, 20)
        Me.lblFileName.TabIndex = 238
        Me.lblFileName.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        '
        'SrLabel9
        '
        Me.SrLabel9.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel9.ForeColor = System.Drawing.Color.Black
        Me.SrLabel9.Location = New System.Drawing.Point(24, 200)
        Me.SrLabel9.Name = "SrLabel9"
        Me.SrLabel9.Size = New System.Drawing.Size(137, 16)
        Me.SrLabel9.TabIndex = 267
        Me.SrLabel9.Text = "Spreadsheet Preview:"
        Me.SrLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gexSpreadsheetPreview
        '
        Me.gexSpreadsheetPreview.Location = New System.Drawing.Point(8, 216)
        Me.gexSpreadsheetPreview.Name = "gexSpreadsheetPreview"
        Me.gexSpreadsheetPreview.Size = New System.Drawing.Size(504, 104)
        Me.gexSpreadsheetPreview.TabIndex = 237
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(64, 48)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(88, 16)
        Me.SrLabel3.TabIndex = 261
        Me.SrLabel3.Text = "Map Fields:"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gexMapFields
        '
        Me.gexMapFields.Location = New System.Drawing.Point(59, 64)
        Me.gexMapFields.Name = "gexMapFields"
        Me.gexMapFields.Size = New System.Drawing.Size(400, 128)
        Me.gexMapFields.TabIndex = 236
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
        Me.txtFileName.AutoScroll = False
        Me.txtFileName.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtFileName.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtFileName.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtFileName.BackColor = System.Drawing.Color.White
        Me.txtFileName.Location = New System.Drawing.Point(120, 128)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(376, 20)
        Me.txtFileName.TabIndex = 227
        Me.txtFileName.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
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
        'RentRollImportForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(520, 382)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RentRollImportForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import Rent Roll From Excel Wizard"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.tabWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabWizard.ResumeLayout(False)
        Me.UiTabPage4.ResumeLayout(False)
        CType(Me.UiGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox5.ResumeLayout(False)
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox3.ResumeLayout(False)
        CType(Me.gexSpreadsheetPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexMapFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage9.ResumeLayout(False)
        Me.UiTabPage7.ResumeLayout(False)
        Me.UiTabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
