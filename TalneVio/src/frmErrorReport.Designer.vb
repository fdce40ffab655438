Partial Class frmErrorReport
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents txtErrorReportDetails As System.Windows.Forms.TextBox
		Public WithEvents frameYesNo As System.Windows.Forms.Panel
		Public WithEvents cmdYes As SRCustomControls.SRButton
		Public WithEvents txtMoreDetails As System.Windows.Forms.TextBox
		Public WithEvents cmdNo As SRCustomControls.SRButton
		Public WithEvents Label1 As System.Windows.Forms.Label
		Public WithEvents lblMessage As System.Windows.Forms.Label
    Public WithEvents cmdOkay As SRCustomControls.SRButton
    Friend WithEvents chkIgnore As SRCustomControls.SRCheckBox
    Friend WithEvents chkViewContents As SRCustomControls.SRCheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmErrorReport))
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.txtErrorReportDetails = New System.Windows.Forms.TextBox
        Me.frameYesNo = New System.Windows.Forms.Panel
        Me.cmdYes = New SRCustomControls.SRButton
        Me.txtMoreDetails = New System.Windows.Forms.TextBox
        Me.cmdNo = New SRCustomControls.SRButton
        Me.cmdOkay = New SRCustomControls.SRButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblMessage = New System.Windows.Forms.Label
        Me.chkIgnore = New SRCustomControls.SRCheckBox
        Me.chkViewContents = New SRCustomControls.SRCheckBox
        Me.frameYesNo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Image = CType(resources.GetObject("Picture1.Image"), System.Drawing.Image)
        Me.Picture1.Location = New System.Drawing.Point(12, 12)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(34, 34)
        Me.Picture1.TabIndex = 7
        Me.Picture1.TabStop = False
        '
        'txtErrorReportDetails
        '
        Me.txtErrorReportDetails.AcceptsReturn = True
        Me.txtErrorReportDetails.AutoSize = False
        Me.txtErrorReportDetails.BackColor = System.Drawing.SystemColors.Control
        Me.txtErrorReportDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtErrorReportDetails.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtErrorReportDetails.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtErrorReportDetails.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtErrorReportDetails.Location = New System.Drawing.Point(60, 56)
        Me.txtErrorReportDetails.MaxLength = 0
        Me.txtErrorReportDetails.Multiline = True
        Me.txtErrorReportDetails.Name = "txtErrorReportDetails"
        Me.txtErrorReportDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtErrorReportDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtErrorReportDetails.Size = New System.Drawing.Size(440, 15)
        Me.txtErrorReportDetails.TabIndex = 15
        Me.txtErrorReportDetails.Text = ""
        Me.txtErrorReportDetails.Visible = False
        '
        'frameYesNo
        '
        Me.frameYesNo.BackColor = System.Drawing.SystemColors.Control
        Me.frameYesNo.Controls.Add(Me.cmdYes)
        Me.frameYesNo.Controls.Add(Me.txtMoreDetails)
        Me.frameYesNo.Controls.Add(Me.cmdNo)
        Me.frameYesNo.Controls.Add(Me.Label1)
        Me.frameYesNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameYesNo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameYesNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameYesNo.Location = New System.Drawing.Point(10, 52)
        Me.frameYesNo.Name = "frameYesNo"
        Me.frameYesNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameYesNo.Size = New System.Drawing.Size(490, 125)
        Me.frameYesNo.TabIndex = 14
        '
        'cmdYes
        '
        Me.cmdYes.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdYes.Location = New System.Drawing.Point(189, 93)
        Me.cmdYes.Name = "cmdYes"
        Me.cmdYes.Size = New System.Drawing.Size(53, 25)
        Me.cmdYes.TabIndex = 1
        Me.cmdYes.Text = "Yes"
        '
        'txtMoreDetails
        '
        Me.txtMoreDetails.AcceptsReturn = True
        Me.txtMoreDetails.AutoSize = False
        Me.txtMoreDetails.BackColor = System.Drawing.SystemColors.Window
        Me.txtMoreDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMoreDetails.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMoreDetails.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMoreDetails.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMoreDetails.Location = New System.Drawing.Point(8, 28)
        Me.txtMoreDetails.MaxLength = 0
        Me.txtMoreDetails.Multiline = True
        Me.txtMoreDetails.Name = "txtMoreDetails"
        Me.txtMoreDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMoreDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMoreDetails.Size = New System.Drawing.Size(472, 60)
        Me.txtMoreDetails.TabIndex = 0
        Me.txtMoreDetails.Text = ""
        '
        'cmdNo
        '
        Me.cmdNo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNo.Location = New System.Drawing.Point(249, 93)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.Size = New System.Drawing.Size(53, 25)
        Me.cmdNo.TabIndex = 2
        Me.cmdNo.Text = "No"
        '
        'cmdOkay
        '
        Me.cmdOkay.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOkay.Location = New System.Drawing.Point(216, 92)
        Me.cmdOkay.Name = "cmdOkay"
        Me.cmdOkay.Size = New System.Drawing.Size(70, 25)
        Me.cmdOkay.TabIndex = 16
        Me.cmdOkay.Text = "OK"
        Me.cmdOkay.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(486, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Please add additional information/more details about what you were doing when the" & _
        " error occurred:"
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.SystemColors.Control
        Me.lblMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMessage.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMessage.Location = New System.Drawing.Point(58, 16)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMessage.Size = New System.Drawing.Size(444, 16)
        Me.lblMessage.TabIndex = 13
        Me.lblMessage.Text = "Label1"
        '
        'chkIgnore
        '
        Me.chkIgnore.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnore.ForeColor = System.Drawing.Color.Black
        Me.chkIgnore.Location = New System.Drawing.Point(16, 184)
        Me.chkIgnore.Name = "chkIgnore"
        Me.chkIgnore.Size = New System.Drawing.Size(308, 16)
        Me.chkIgnore.TabIndex = 16
        Me.chkIgnore.Text = "Ignore error messages for the duration of this session"
        '
        'chkViewContents
        '
        Me.chkViewContents.BackColor = System.Drawing.Color.Transparent
        Me.chkViewContents.ForeColor = System.Drawing.Color.Black
        Me.chkViewContents.Location = New System.Drawing.Point(16, 200)
        Me.chkViewContents.Name = "chkViewContents"
        Me.chkViewContents.Size = New System.Drawing.Size(308, 16)
        Me.chkViewContents.TabIndex = 17
        Me.chkViewContents.Text = "View details of error report"
        '
        'frmErrorReport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(512, 222)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdOkay)
        Me.Controls.Add(Me.chkViewContents)
        Me.Controls.Add(Me.chkIgnore)
        Me.Controls.Add(Me.txtErrorReportDetails)
        Me.Controls.Add(Me.frameYesNo)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.Picture1)
        Me.Name = "frmErrorReport"
        Me.Text = "Error Report"
        Me.frameYesNo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
