<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocumentFieldCodeListForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents lblCount As SRCustomControls.SRLabel
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents gexFieldCodes As Janus.Windows.GridEX.GridEX
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents SrLabelNote1 As SRCustomControls.SRLabelNote
    Public WithEvents lblDesc As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Public WithEvents txtQuickSearch As SRCustomControls.SRTextBox
    Public WithEvents txtSearch As SRCustomControls.SRTextBox
    Friend WithEvents cmdClear As SRCustomControls.SRButton
    Friend WithEvents cmdSearch As SRCustomControls.SRButton
    Friend WithEvents cmdExportToExcel As SRCustomControls.SRButton
    Friend WithEvents Images As System.Windows.Forms.ImageList
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox()
        Me.SrLabel2 = New SRCustomControls.SRLabel()
        Me.cmdExportToExcel = New SRCustomControls.SRButton()
        Me.SrLabel1 = New SRCustomControls.SRLabel()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.cmdClear = New SRCustomControls.SRButton()
        Me.cmdSearch = New SRCustomControls.SRButton()
        Me.txtSearch = New SRCustomControls.SRTextBox()
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox()
        Me.txtQuickSearch = New SRCustomControls.SRTextBox()
        Me.lblDesc = New SRCustomControls.SRLabel()
        Me.SrLabelNote1 = New SRCustomControls.SRLabelNote()
        Me.lblCount = New SRCustomControls.SRLabel()
        Me.gexFieldCodes = New Janus.Windows.GridEX.GridEX()
        Me.cmdExit = New SRCustomControls.SRButton()
        Me.Images = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.gexFieldCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = CType(3, Janus.Windows.EditControls.BackgroundStyle)
        Me.gbBackground.Controls.Add(Me.SrLabel2)
        Me.gbBackground.Controls.Add(Me.cmdExportToExcel)
        Me.gbBackground.Controls.Add(Me.SrLabel1)
        Me.gbBackground.Controls.Add(Me.UiGroupBox1)
        Me.gbBackground.Controls.Add(Me.UiGroupBox2)
        Me.gbBackground.Controls.Add(Me.lblDesc)
        Me.gbBackground.Controls.Add(Me.SrLabelNote1)
        Me.gbBackground.Controls.Add(Me.lblCount)
        Me.gbBackground.Controls.Add(Me.gexFieldCodes)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = CType(0, Janus.Windows.EditControls.FrameStyle)
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(496, 394)
        Me.gbBackground.TabIndex = 1
        Me.gbBackground.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'SrLabel2
        '
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(12, 76)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(264, 16)
        Me.SrLabel2.TabIndex = 20
        Me.SrLabel2.Text = "To copy a field, just click on it."
        '
        'cmdExportToExcel
        '
        Me.cmdExportToExcel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExportToExcel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportToExcel.Location = New System.Drawing.Point(348, 316)
        Me.cmdExportToExcel.Name = "cmdExportToExcel"
        Me.cmdExportToExcel.Size = New System.Drawing.Size(108, 28)
        Me.cmdExportToExcel.TabIndex = 19
        Me.cmdExportToExcel.Text = "Export To Excel"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(24, 252)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(228, 28)
        Me.SrLabel1.TabIndex = 18
        Me.SrLabel1.Text = "To search,  please enter partial or full code(s), comma-separated below:"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox1.Controls.Add(Me.cmdClear)
        Me.UiGroupBox1.Controls.Add(Me.cmdSearch)
        Me.UiGroupBox1.Controls.Add(Me.txtSearch)
        Me.UiGroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiGroupBox1.Location = New System.Drawing.Point(24, 332)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(288, 48)
        Me.UiGroupBox1.TabIndex = 17
        Me.UiGroupBox1.Text = "Search"
        Me.UiGroupBox1.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'cmdClear
        '
        Me.cmdClear.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClear.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClear.Location = New System.Drawing.Point(236, 20)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(50, 20)
        Me.cmdClear.TabIndex = 4
        Me.cmdClear.Text = "Clear"
        '
        'cmdSearch
        '
        Me.cmdSearch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearch.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSearch.Location = New System.Drawing.Point(184, 20)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(50, 20)
        Me.cmdSearch.TabIndex = 3
        Me.cmdSearch.Text = "Search"
        '
        'txtSearch
        '
        Me.txtSearch.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSearch.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Location = New System.Drawing.Point(36, 20)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(144, 20)
        Me.txtSearch.TabIndex = 2
        Me.txtSearch.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox2.Controls.Add(Me.txtQuickSearch)
        Me.UiGroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiGroupBox2.Location = New System.Drawing.Point(24, 284)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(204, 48)
        Me.UiGroupBox2.TabIndex = 16
        Me.UiGroupBox2.Text = "Quick Search"
        Me.UiGroupBox2.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'txtQuickSearch
        '
        Me.txtQuickSearch.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtQuickSearch.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtQuickSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuickSearch.Location = New System.Drawing.Point(36, 20)
        Me.txtQuickSearch.Name = "txtQuickSearch"
        Me.txtQuickSearch.Size = New System.Drawing.Size(144, 20)
        Me.txtQuickSearch.TabIndex = 1
        Me.txtQuickSearch.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        '
        'lblDesc
        '
        Me.lblDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.ForeColor = System.Drawing.Color.Black
        Me.lblDesc.Location = New System.Drawing.Point(62, 232)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(360, 12)
        Me.lblDesc.TabIndex = 15
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabelNote1
        '
        Me.SrLabelNote1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabelNote1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabelNote1.ForeColor = System.Drawing.Color.Red
        Me.SrLabelNote1.Location = New System.Drawing.Point(8, 4)
        Me.SrLabelNote1.Name = "SrLabelNote1"
        Me.SrLabelNote1.Size = New System.Drawing.Size(472, 68)
        Me.SrLabelNote1.TabIndex = 14
        Me.SrLabelNote1.Text = "Important Notes:  In order for the Field Codes to work properly, they must be ent" & _
            "ered exactly as shown below.  In Excel, the code can be entered along with other" & _
            " information in the cell. In Word, codes may also be entered in the header/foote" & _
            "r of the document. Always test your templates!"
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(308, 268)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(156, 20)
        Me.lblCount.TabIndex = 8
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gexFieldCodes
        '
        Me.gexFieldCodes.Location = New System.Drawing.Point(8, 92)
        Me.gexFieldCodes.Name = "gexFieldCodes"
        Me.gexFieldCodes.Size = New System.Drawing.Size(472, 140)
        Me.gexFieldCodes.TabIndex = 0
        Me.gexFieldCodes.VisualStyle = CType(2, Janus.Windows.GridEX.VisualStyle)
        '
        'cmdExit
        '
        Me.cmdExit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(348, 348)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(108, 28)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.Text = "Done"
        '
        'Images
        '
        Me.Images.ImageSize = New System.Drawing.Size(16, 16)
        Me.Images.TransparentColor = System.Drawing.Color.Transparent
        '
        'DocumentFieldCodeListForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(496, 394)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.Name = "DocumentFieldCodeListForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Field Code List"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        CType(Me.gexFieldCodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
