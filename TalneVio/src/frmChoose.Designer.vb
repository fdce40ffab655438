<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChoose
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
    Friend WithEvents gexAll As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexChosen As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents lblTitle As SRCustomControls.SRLabelTitle
    Friend WithEvents lblNote As SRCustomControls.SRLabelNote
    Friend WithEvents cmdAdd As SRCustomControls.SRButton
    Friend WithEvents cmdRemove As SRCustomControls.SRButton
    Friend WithEvents cmdRemoveAll As SRCustomControls.SRButton
    Friend WithEvents cmdAddAll As SRCustomControls.SRButton
    Friend WithEvents cmdAddOrRemove As SRCustomControls.SRButton
    Friend WithEvents lblQuickSearch As SRCustomControls.SRLabel
    Public WithEvents txtSearch As SRCustomControls.SRTextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gexAll = New Janus.Windows.GridEX.GridEX
        Me.gexChosen = New Janus.Windows.GridEX.GridEX
        Me.cmdOK = New SRCustomControls.SRButton
        Me.lblTitle = New SRCustomControls.SRLabelTitle
        Me.lblNote = New SRCustomControls.SRLabelNote
        Me.cmdAdd = New SRCustomControls.SRButton
        Me.cmdRemove = New SRCustomControls.SRButton
        Me.cmdRemoveAll = New SRCustomControls.SRButton
        Me.cmdAddAll = New SRCustomControls.SRButton
        Me.cmdAddOrRemove = New SRCustomControls.SRButton
        Me.lblQuickSearch = New SRCustomControls.SRLabel
        Me.txtSearch = New SRCustomControls.SRTextBox
        CType(Me.gexAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexChosen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gexAll
        '
        Me.gexAll.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Default
        Me.gexAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexAll.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.gexAll.Location = New System.Drawing.Point(7, 30)
        Me.gexAll.Name = "gexAll"
        Me.gexAll.Size = New System.Drawing.Size(216, 106)
        Me.gexAll.TabIndex = 2
        '
        'gexChosen
        '
        Me.gexChosen.Location = New System.Drawing.Point(265, 30)
        Me.gexChosen.Name = "gexChosen"
        Me.gexChosen.Size = New System.Drawing.Size(208, 106)
        Me.gexChosen.TabIndex = 6
        '
        'cmdOK
        '
        Me.cmdOK.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOK.Location = New System.Drawing.Point(210, 138)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(64, 32)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "OK"
        '
        'lblTitle
        '
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(32, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(432, 16)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Choose"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNote
        '
        Me.lblNote.ForeColor = System.Drawing.Color.Red
        Me.lblNote.Location = New System.Drawing.Point(8, 240)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(464, 16)
        Me.lblNote.TabIndex = 13
        Me.lblNote.Text = "Note:"
        Me.lblNote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdAdd
        '
        Me.cmdAdd.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAdd.Location = New System.Drawing.Point(228, 56)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(32, 24)
        Me.cmdAdd.TabIndex = 3
        Me.cmdAdd.Text = "->"
        '
        'cmdRemove
        '
        Me.cmdRemove.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemove.Location = New System.Drawing.Point(228, 80)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(32, 24)
        Me.cmdRemove.TabIndex = 5
        Me.cmdRemove.Text = "<-"
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveAll.Location = New System.Drawing.Point(228, 104)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.Size = New System.Drawing.Size(32, 24)
        Me.cmdRemoveAll.TabIndex = 7
        Me.cmdRemoveAll.Text = "<<-"
        '
        'cmdAddAll
        '
        Me.cmdAddAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddAll.Location = New System.Drawing.Point(228, 32)
        Me.cmdAddAll.Name = "cmdAddAll"
        Me.cmdAddAll.Size = New System.Drawing.Size(32, 24)
        Me.cmdAddAll.TabIndex = 1
        Me.cmdAddAll.Text = "->>"
        '
        'cmdAddOrRemove
        '
        Me.cmdAddOrRemove.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddOrRemove.Location = New System.Drawing.Point(228, 56)
        Me.cmdAddOrRemove.Name = "cmdAddOrRemove"
        Me.cmdAddOrRemove.Size = New System.Drawing.Size(32, 24)
        Me.cmdAddOrRemove.TabIndex = 4
        Me.cmdAddOrRemove.Text = "->"
        '
        'lblQuickSearch
        '
        Me.lblQuickSearch.AutoSize = True
        Me.lblQuickSearch.BackColor = System.Drawing.Color.Transparent
        Me.lblQuickSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuickSearch.ForeColor = System.Drawing.Color.Black
        Me.lblQuickSearch.Location = New System.Drawing.Point(8, 142)
        Me.lblQuickSearch.Name = "lblQuickSearch"
        Me.lblQuickSearch.Size = New System.Drawing.Size(72, 16)
        Me.lblQuickSearch.TabIndex = 508
        Me.lblQuickSearch.Text = "Quick Search"
        Me.lblQuickSearch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSearch
        '
        Me.txtSearch.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtSearch.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtSearch.BackColor = System.Drawing.Color.White
        Me.txtSearch.Location = New System.Drawing.Point(8, 158)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(195, 21)
        Me.txtSearch.TabIndex = 507
        Me.txtSearch.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'frmChoose
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(480, 184)
        Me.Controls.Add(Me.lblQuickSearch)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.cmdAddOrRemove)
        Me.Controls.Add(Me.cmdRemoveAll)
        Me.Controls.Add(Me.cmdAddAll)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.gexChosen)
        Me.Controls.Add(Me.gexAll)
        Me.Controls.Add(Me.lblTitle)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChoose"
        Me.Text = "Choose"
        CType(Me.gexAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexChosen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
