Partial Class frmLeadResponse
    Inherits SRCustomControls.SRForm

    Friend WithEvents lblStatus As SRCustomControls.SRLabel
    Friend WithEvents lblDate As SRCustomControls.SRLabel
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Public WithEvents cmbStatus As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents dtDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents txtNote As SRCustomControls.SRTextBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmbStatus = New SRCustomControls.SRUIComboBox
        Me.lblStatus = New SRCustomControls.SRLabel
        Me.dtDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.lblDate = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.txtNote = New SRCustomControls.SRTextBox
        Me.cmdExit = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.SuspendLayout()
        '
        'cmbStatus
        '
        Me.cmbStatus.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbStatus.Location = New System.Drawing.Point(128, 32)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(152, 20)
        Me.cmbStatus.TabIndex = 30
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Black
        Me.lblStatus.Location = New System.Drawing.Point(15, 32)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(104, 16)
        Me.lblStatus.TabIndex = 31
        Me.lblStatus.Text = "Response Status"
        '
        'dtDate
        '
        '
        '
        '
        Me.dtDate.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.dtDate.DropDownCalendar.Name = ""
        Me.dtDate.DropDownCalendar.Size = New System.Drawing.Size(170, 173)
        Me.dtDate.DropDownCalendar.TabIndex = 0
        Me.dtDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.dtDate.IsNullDate = True
        Me.dtDate.Location = New System.Drawing.Point(128, 64)
        Me.dtDate.Name = "dtDate"
        Me.dtDate.Size = New System.Drawing.Size(152, 20)
        Me.dtDate.TabIndex = 33
        Me.dtDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        '
        'lblDate
        '
        Me.lblDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.ForeColor = System.Drawing.Color.Black
        Me.lblDate.Location = New System.Drawing.Point(23, 64)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(96, 23)
        Me.lblDate.TabIndex = 32
        Me.lblDate.Text = "Follow up Date"
        '
        'SrLabel1
        '
        Me.SrLabel1.AutoSize = True
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(88, 96)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(31, 17)
        Me.SrLabel1.TabIndex = 269
        Me.SrLabel1.Text = "Note"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote
        '
        Me.txtNote.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtNote.AutoScroll = False
        Me.txtNote.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNote.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNote.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtNote.AutoSize = False
        Me.txtNote.BackColor = System.Drawing.Color.White
        Me.txtNote.Location = New System.Drawing.Point(128, 96)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(194, 117)
        Me.txtNote.TabIndex = 268
        Me.txtNote.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(176, 232)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(72, 25)
        Me.cmdExit.TabIndex = 271
        Me.cmdExit.Text = "Close"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(96, 232)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 25)
        Me.cmdSave.TabIndex = 270
        Me.cmdSave.Text = "Save"
        '
        'frmLeadResponse
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(338, 266)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.SrLabel1)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.dtDate)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmbStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLeadResponse"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class
