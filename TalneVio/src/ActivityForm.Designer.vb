Partial Class ActivityForm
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

    'REQUIRED BY WINDOWS FORM DESIGNER
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'DO NOT MODIFY IT WITH THE CODE EDITOR
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents cmbInteraction As SRCustomControls.SRUIComboBox
    Friend WithEvents txtComments As SRCustomControls.SRTextBox
    Friend WithEvents lblInteraction As SRCustomControls.SRLabel
    Friend WithEvents lblTimeStamp As SRCustomControls.SRLabel
    Friend WithEvents lblUser As SRCustomControls.SRLabel
    Friend WithEvents lblInteractionType As SRCustomControls.SRLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmbInteraction = New SRCustomControls.SRUIComboBox
        Me.txtComments = New SRCustomControls.SRTextBox
        Me.cmdExit = New SRCustomControls.SRButton
        Me.cmdSave = New SRCustomControls.SRButton
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.lblInteractionType = New SRCustomControls.SRLabel
        Me.lblUser = New SRCustomControls.SRLabel
        Me.lblTimeStamp = New SRCustomControls.SRLabel
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.SrLabel2 = New SRCustomControls.SRLabel
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.lblInteraction = New SRCustomControls.SRLabel
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbInteraction
        '
        Me.cmbInteraction.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbInteraction.Location = New System.Drawing.Point(112, 24)
        Me.cmbInteraction.Name = "cmbInteraction"
        Me.cmbInteraction.Size = New System.Drawing.Size(208, 20)
        Me.cmbInteraction.TabIndex = 68
        Me.cmbInteraction.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeXP
        '
        'txtComments
        '
        Me.txtComments.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtComments.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtComments.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtComments.AutoSize = False
        Me.txtComments.BackColor = System.Drawing.Color.White
        Me.txtComments.Location = New System.Drawing.Point(112, 56)
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComments.Size = New System.Drawing.Size(208, 117)
        Me.txtComments.TabIndex = 69
        Me.txtComments.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(178, 248)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(72, 25)
        Me.cmdExit.TabIndex = 71
        Me.cmdExit.Text = "Close"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(97, 248)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 25)
        Me.cmdSave.TabIndex = 70
        Me.cmdSave.Text = "Save"
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.lblInteractionType)
        Me.gbBackground.Controls.Add(Me.lblUser)
        Me.gbBackground.Controls.Add(Me.lblTimeStamp)
        Me.gbBackground.Controls.Add(Me.SrLabel3)
        Me.gbBackground.Controls.Add(Me.SrLabel2)
        Me.gbBackground.Controls.Add(Me.SrLabel1)
        Me.gbBackground.Controls.Add(Me.lblInteraction)
        Me.gbBackground.Controls.Add(Me.txtComments)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(346, 288)
        Me.gbBackground.TabIndex = 256
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblInteractionType
        '
        Me.lblInteractionType.BackColor = System.Drawing.Color.Transparent
        Me.lblInteractionType.ForeColor = System.Drawing.Color.Black
        Me.lblInteractionType.Location = New System.Drawing.Point(112, 24)
        Me.lblInteractionType.Name = "lblInteractionType"
        Me.lblInteractionType.Size = New System.Drawing.Size(208, 20)
        Me.lblInteractionType.TabIndex = 272
        Me.lblInteractionType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.BackColor = System.Drawing.Color.Transparent
        Me.lblUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser.ForeColor = System.Drawing.Color.Black
        Me.lblUser.Location = New System.Drawing.Point(112, 208)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(104, 17)
        Me.lblUser.TabIndex = 271
        Me.lblUser.Text = "Demouser, Demo"
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTimeStamp
        '
        Me.lblTimeStamp.AutoSize = True
        Me.lblTimeStamp.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeStamp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeStamp.ForeColor = System.Drawing.Color.Black
        Me.lblTimeStamp.Location = New System.Drawing.Point(112, 184)
        Me.lblTimeStamp.Name = "lblTimeStamp"
        Me.lblTimeStamp.Size = New System.Drawing.Size(122, 17)
        Me.lblTimeStamp.TabIndex = 270
        Me.lblTimeStamp.Text = "01/09/2006 2:10:34"
        Me.lblTimeStamp.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SrLabel3
        '
        Me.SrLabel3.AutoSize = True
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(72, 208)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(30, 17)
        Me.SrLabel3.TabIndex = 269
        Me.SrLabel3.Text = "User"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SrLabel2
        '
        Me.SrLabel2.AutoSize = True
        Me.SrLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel2.ForeColor = System.Drawing.Color.Black
        Me.SrLabel2.Location = New System.Drawing.Point(32, 184)
        Me.SrLabel2.Name = "SrLabel2"
        Me.SrLabel2.Size = New System.Drawing.Size(73, 17)
        Me.SrLabel2.TabIndex = 268
        Me.SrLabel2.Text = "Time Stamp"
        Me.SrLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SrLabel1
        '
        Me.SrLabel1.AutoSize = True
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(40, 56)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(65, 17)
        Me.SrLabel1.TabIndex = 267
        Me.SrLabel1.Text = "Comments"
        Me.SrLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInteraction
        '
        Me.lblInteraction.AutoSize = True
        Me.lblInteraction.BackColor = System.Drawing.Color.Transparent
        Me.lblInteraction.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInteraction.ForeColor = System.Drawing.Color.Black
        Me.lblInteraction.Location = New System.Drawing.Point(8, 24)
        Me.lblInteraction.Name = "lblInteraction"
        Me.lblInteraction.Size = New System.Drawing.Size(98, 17)
        Me.lblInteraction.TabIndex = 266
        Me.lblInteraction.Text = "Interaction Type"
        Me.lblInteraction.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ActivityForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(346, 288)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmbInteraction)
        Me.Controls.Add(Me.gbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ActivityForm"
        Me.Text = "New Activity for"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
