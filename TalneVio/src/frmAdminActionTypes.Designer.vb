<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminActionTypes

    Inherits SRCustomControls.SRForm
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdminActionTypes))
        Me.grbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.gbFileNumbers = New Janus.Windows.EditControls.UIGroupBox
        Me.optLeasing = New SRCustomControls.SRRadioButton
        Me.optBrokerage = New SRCustomControls.SRRadioButton
        Me.optFinancing = New SRCustomControls.SRRadioButton
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.optContacts = New SRCustomControls.SRRadioButton
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbBackground.SuspendLayout()
        CType(Me.gbFileNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFileNumbers.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbBackground
        '
        Me.grbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.grbBackground.Controls.Add(Me.cmdCancel)
        Me.grbBackground.Controls.Add(Me.gbFileNumbers)
        Me.grbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grbBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.grbBackground.Location = New System.Drawing.Point(0, 0)
        Me.grbBackground.Name = "grbBackground"
        Me.grbBackground.Size = New System.Drawing.Size(202, 248)
        Me.grbBackground.TabIndex = 8
        Me.grbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(68, 216)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(67, 24)
        Me.cmdCancel.TabIndex = 20
        Me.cmdCancel.Text = "Cancel"
        '
        'gbFileNumbers
        '
        Me.gbFileNumbers.BackColor = System.Drawing.Color.Transparent
        Me.gbFileNumbers.Controls.Add(Me.optLeasing)
        Me.gbFileNumbers.Controls.Add(Me.optBrokerage)
        Me.gbFileNumbers.Controls.Add(Me.optFinancing)
        Me.gbFileNumbers.Controls.Add(Me.SrLabel1)
        Me.gbFileNumbers.Controls.Add(Me.optContacts)
        Me.gbFileNumbers.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbFileNumbers.Location = New System.Drawing.Point(8, 8)
        Me.gbFileNumbers.Name = "gbFileNumbers"
        Me.gbFileNumbers.Size = New System.Drawing.Size(184, 200)
        Me.gbFileNumbers.TabIndex = 12
        '
        'optLeasing
        '
        Me.optLeasing.BackColor = System.Drawing.Color.Transparent
        Me.optLeasing.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLeasing.Location = New System.Drawing.Point(24, 168)
        Me.optLeasing.Name = "optLeasing"
        Me.optLeasing.Size = New System.Drawing.Size(352, 23)
        Me.optLeasing.TabIndex = 16
        Me.optLeasing.TabStop = False
        Me.optLeasing.Text = "Leasing"
        '
        'optBrokerage
        '
        Me.optBrokerage.BackColor = System.Drawing.Color.Transparent
        Me.optBrokerage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBrokerage.Location = New System.Drawing.Point(24, 128)
        Me.optBrokerage.Name = "optBrokerage"
        Me.optBrokerage.Size = New System.Drawing.Size(352, 23)
        Me.optBrokerage.TabIndex = 15
        Me.optBrokerage.TabStop = False
        Me.optBrokerage.Text = "Brokerage"
        '
        'optFinancing
        '
        Me.optFinancing.BackColor = System.Drawing.Color.Transparent
        Me.optFinancing.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFinancing.Location = New System.Drawing.Point(24, 88)
        Me.optFinancing.Name = "optFinancing"
        Me.optFinancing.Size = New System.Drawing.Size(384, 32)
        Me.optFinancing.TabIndex = 14
        Me.optFinancing.TabStop = False
        Me.optFinancing.Text = "Financing"
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(8, 32)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(376, 23)
        Me.SrLabel1.TabIndex = 12
        Me.SrLabel1.Text = "Please select action type:"
        '
        'optContacts
        '
        Me.optContacts.BackColor = System.Drawing.Color.Transparent
        Me.optContacts.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optContacts.Location = New System.Drawing.Point(24, 56)
        Me.optContacts.Name = "optContacts"
        Me.optContacts.Size = New System.Drawing.Size(304, 23)
        Me.optContacts.TabIndex = 13
        Me.optContacts.TabStop = False
        Me.optContacts.Text = "Contacts"
        '
        'frmAdminActionTypes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(202, 248)
        Me.Controls.Add(Me.grbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdminActionTypes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Action Plan Types"
        CType(Me.grbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbBackground.ResumeLayout(False)
        CType(Me.gbFileNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFileNumbers.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

    Friend WithEvents grbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gbFileNumbers As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optLeasing As SRCustomControls.SRRadioButton
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents optBrokerage As SRCustomControls.SRRadioButton
    Friend WithEvents optFinancing As SRCustomControls.SRRadioButton
    Friend WithEvents optContacts As SRCustomControls.SRRadioButton
End Class
