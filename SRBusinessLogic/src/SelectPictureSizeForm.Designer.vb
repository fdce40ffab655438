Partial Class SelectPictureSizeForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox

    Friend WithEvents cmdSelect As SRCustomControls.SRButton
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents SrLabel110 As SRCustomControls.SRLabel
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents chkLockRatio As SRCustomControls.SRCheckBox
    Friend WithEvents gbUnits As System.Windows.Forms.GroupBox
    Friend WithEvents optPixels As SRCustomControls.SRRadioButton
    Friend WithEvents optCentimeters As SRCustomControls.SRRadioButton
    Friend WithEvents optInches As SRCustomControls.SRRadioButton
    Public WithEvents cmbPictureSize As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdIncreaseSize As SRCustomControls.SRButton
    Friend WithEvents cmdDecreaseSize As SRCustomControls.SRButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents picturePreview As System.Windows.Forms.PictureBox
    Friend WithEvents txtHeight As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtWidth As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtAmt As SRCustomControls.SRTextBoxDecimal

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.txtWidth = New SRCustomControls.SRTextBoxDecimal
        Me.txtHeight = New SRCustomControls.SRTextBoxDecimal
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.picturePreview = New System.Windows.Forms.PictureBox
        Me.cmdDecreaseSize = New SRCustomControls.SRButton
        Me.cmdIncreaseSize = New SRCustomControls.SRButton
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.SrLabel110 = New SRCustomControls.SRLabel
        Me.chkLockRatio = New SRCustomControls.SRCheckBox
        Me.gbUnits = New System.Windows.Forms.GroupBox
        Me.optPixels = New SRCustomControls.SRRadioButton
        Me.optCentimeters = New SRCustomControls.SRRadioButton
        Me.optInches = New SRCustomControls.SRRadioButton
        Me.cmbPictureSize = New SRCustomControls.SRUIComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.cmdSelect = New SRCustomControls.SRButton
        Me.txtAmt = New SRCustomControls.SRTextBoxDecimal
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.gbUnits.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Office2003
        Me.gbBackground.Controls.Add(Me.txtAmt)
        Me.gbBackground.Controls.Add(Me.txtWidth)
        Me.gbBackground.Controls.Add(Me.txtHeight)
        Me.gbBackground.Controls.Add(Me.Panel1)
        Me.gbBackground.Controls.Add(Me.cmdDecreaseSize)
        Me.gbBackground.Controls.Add(Me.cmdIncreaseSize)
        Me.gbBackground.Controls.Add(Me.SrLabel1)
        Me.gbBackground.Controls.Add(Me.SrLabel110)
        Me.gbBackground.Controls.Add(Me.chkLockRatio)
        Me.gbBackground.Controls.Add(Me.gbUnits)
        Me.gbBackground.Controls.Add(Me.cmbPictureSize)
        Me.gbBackground.Controls.Add(Me.Label2)
        Me.gbBackground.Controls.Add(Me.Label1)
        Me.gbBackground.Controls.Add(Me.cmdCancel)
        Me.gbBackground.Controls.Add(Me.cmdSelect)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(518, 544)
        Me.gbBackground.TabIndex = 260
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'txtWidth
        '
        Me.txtWidth.AutoScroll = False
        Me.txtWidth.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtWidth.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtWidth.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtWidth.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtWidth.FormatString = "#,##0.00"
        Me.txtWidth.Location = New System.Drawing.Point(260, 452)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtWidth.Size = New System.Drawing.Size(72, 20)
        Me.txtWidth.TabIndex = 7
        Me.txtWidth.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtWidth.Value = Nothing
        '
        'txtHeight
        '
        Me.txtHeight.AutoScroll = False
        Me.txtHeight.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtHeight.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtHeight.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtHeight.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtHeight.FormatString = "#,##0.00"
        Me.txtHeight.Location = New System.Drawing.Point(260, 428)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtHeight.Size = New System.Drawing.Size(72, 20)
        Me.txtHeight.TabIndex = 310
        Me.txtHeight.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtHeight.Value = Nothing
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.picturePreview)
        Me.Panel1.Location = New System.Drawing.Point(8, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(504, 328)
        Me.Panel1.TabIndex = 309
        '
        'picturePreview
        '
        Me.picturePreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picturePreview.Location = New System.Drawing.Point(0, 0)
        Me.picturePreview.Name = "picturePreview"
        Me.picturePreview.Size = New System.Drawing.Size(191, 167)
        Me.picturePreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picturePreview.TabIndex = 297
        Me.picturePreview.TabStop = False
        '
        'cmdDecreaseSize
        '
        Me.cmdDecreaseSize.BackColor = System.Drawing.Color.White
        Me.cmdDecreaseSize.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDecreaseSize.Location = New System.Drawing.Point(392, 368)
        Me.cmdDecreaseSize.Name = "cmdDecreaseSize"
        Me.cmdDecreaseSize.Size = New System.Drawing.Size(24, 24)
        Me.cmdDecreaseSize.TabIndex = 10
        Me.cmdDecreaseSize.Text = "-"
        '
        'cmdIncreaseSize
        '
        Me.cmdIncreaseSize.BackColor = System.Drawing.Color.White
        Me.cmdIncreaseSize.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdIncreaseSize.Location = New System.Drawing.Point(364, 368)
        Me.cmdIncreaseSize.Name = "cmdIncreaseSize"
        Me.cmdIncreaseSize.Size = New System.Drawing.Size(24, 24)
        Me.cmdIncreaseSize.TabIndex = 9
        Me.cmdIncreaseSize.Text = "+"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(220, 428)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(40, 24)
        Me.SrLabel1.TabIndex = 305
        Me.SrLabel1.Text = "Height"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SrLabel110
        '
        Me.SrLabel110.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel110.ForeColor = System.Drawing.Color.Black
        Me.SrLabel110.Location = New System.Drawing.Point(220, 452)
        Me.SrLabel110.Name = "SrLabel110"
        Me.SrLabel110.Size = New System.Drawing.Size(40, 24)
        Me.SrLabel110.TabIndex = 303
        Me.SrLabel110.Text = "Width"
        Me.SrLabel110.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkLockRatio
        '
        Me.chkLockRatio.BackColor = System.Drawing.Color.Transparent
        Me.chkLockRatio.Checked = True
        Me.chkLockRatio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLockRatio.ForeColor = System.Drawing.Color.Black
        Me.chkLockRatio.Location = New System.Drawing.Point(224, 484)
        Me.chkLockRatio.Name = "chkLockRatio"
        Me.chkLockRatio.Size = New System.Drawing.Size(108, 16)
        Me.chkLockRatio.TabIndex = 301
        Me.chkLockRatio.Text = "Lock ratio"
        '
        'gbUnits
        '
        Me.gbUnits.BackColor = System.Drawing.Color.Transparent
        Me.gbUnits.Controls.Add(Me.optPixels)
        Me.gbUnits.Controls.Add(Me.optCentimeters)
        Me.gbUnits.Controls.Add(Me.optInches)
        Me.gbUnits.Location = New System.Drawing.Point(76, 412)
        Me.gbUnits.Name = "gbUnits"
        Me.gbUnits.Size = New System.Drawing.Size(128, 96)
        Me.gbUnits.TabIndex = 1
        Me.gbUnits.TabStop = False
        Me.gbUnits.Text = "Units"
        '
        'optPixels
        '
        Me.optPixels.BackColor = System.Drawing.Color.Transparent
        Me.optPixels.ForeColor = System.Drawing.Color.Black
        Me.optPixels.Location = New System.Drawing.Point(20, 68)
        Me.optPixels.Name = "optPixels"
        Me.optPixels.Size = New System.Drawing.Size(92, 20)
        Me.optPixels.TabIndex = 5
        Me.optPixels.Text = "Pixels"
        '
        'optCentimeters
        '
        Me.optCentimeters.BackColor = System.Drawing.Color.Transparent
        Me.optCentimeters.ForeColor = System.Drawing.Color.Black
        Me.optCentimeters.Location = New System.Drawing.Point(20, 44)
        Me.optCentimeters.Name = "optCentimeters"
        Me.optCentimeters.Size = New System.Drawing.Size(92, 20)
        Me.optCentimeters.TabIndex = 4
        Me.optCentimeters.Text = "Centimeters"
        '
        'optInches
        '
        Me.optInches.BackColor = System.Drawing.Color.Transparent
        Me.optInches.ForeColor = System.Drawing.Color.Black
        Me.optInches.Location = New System.Drawing.Point(20, 20)
        Me.optInches.Name = "optInches"
        Me.optInches.Size = New System.Drawing.Size(92, 20)
        Me.optInches.TabIndex = 3
        Me.optInches.Text = "Inches"
        '
        'cmbPictureSize
        '
        Me.cmbPictureSize.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbPictureSize.Location = New System.Drawing.Point(140, 360)
        Me.cmbPictureSize.Name = "cmbPictureSize"
        Me.cmbPictureSize.Size = New System.Drawing.Size(156, 20)
        Me.cmbPictureSize.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(36, 388)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(196, 16)
        Me.Label2.TabIndex = 298
        Me.Label2.Text = "Create Custom Size:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(32, 344)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(196, 16)
        Me.Label1.TabIndex = 297
        Me.Label1.Text = "Select Preset Picture Dimension:"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(263, 516)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(96, 24)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdSelect
        '
        Me.cmdSelect.BackColor = System.Drawing.Color.White
        Me.cmdSelect.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSelect.Location = New System.Drawing.Point(159, 516)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.Size = New System.Drawing.Size(96, 24)
        Me.cmdSelect.TabIndex = 11
        Me.cmdSelect.Text = "Select"
        '
        'txtAmt
        '
        Me.txtAmt.AutoScroll = False
        Me.txtAmt.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtAmt.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtAmt.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtAmt.EditMode = Janus.Windows.GridEX.NumericEditMode.Decimal
        Me.txtAmt.FormatString = "#,##0.00"
        Me.txtAmt.Location = New System.Drawing.Point(424, 370)
        Me.txtAmt.Name = "txtAmt"
        Me.txtAmt.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.EmptyString
        Me.txtAmt.Size = New System.Drawing.Size(48, 20)
        Me.txtAmt.TabIndex = 11
        Me.txtAmt.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtAmt.Value = Nothing
        '
        'SelectPictureSizeForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(518, 544)
        Me.ControlBox = False
        Me.Controls.Add(Me.gbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectPictureSizeForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Choose"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.gbUnits.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
