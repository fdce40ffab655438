Partial Class frmSRInputBox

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
    Friend WithEvents txtInput As SRCustomControls.SRTextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtInput = New SRCustomControls.SRTextBox
        Me.lblPrompt = New SRCustomControls.SRLabelTitle
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.cmdOK = New SRCustomControls.SRButton
        Me.SuspendLayout()
        '
        'txtInput
        '
        Me.txtInput.AutoScroll = False
        Me.txtInput.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtInput.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtInput.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtInput.Location = New System.Drawing.Point(61, 72)
        Me.txtInput.Name = "txtInput"
        Me.txtInput.Size = New System.Drawing.Size(144, 20)
        Me.txtInput.TabIndex = 0
        Me.txtInput.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblPrompt
        '
        Me.lblPrompt.ForeColor = System.Drawing.Color.Black
        Me.lblPrompt.Location = New System.Drawing.Point(21, 8)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(224, 56)
        Me.lblPrompt.TabIndex = 1
        Me.lblPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCancel
        '
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(146, 104)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Enabled = False
        Me.cmdOK.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOK.Location = New System.Drawing.Point(34, 104)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        '
        'frmSRInputBox
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(266, 134)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblPrompt)
        Me.Controls.Add(Me.txtInput)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSRInputBox"
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents lblPrompt As SRCustomControls.SRLabelTitle
    Friend WithEvents cmdCancel As SRCustomControls.SRButton

End Class
