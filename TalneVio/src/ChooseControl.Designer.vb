<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChooseControl
    Inherits TalneVio.DataControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents cmdAddOrRemove As SRCustomControls.SRButton
    Friend WithEvents cmdRemoveAll As SRCustomControls.SRButton
    Friend WithEvents cmdAddAll As SRCustomControls.SRButton
    Friend WithEvents cmdRemove As SRCustomControls.SRButton
    Friend WithEvents gexChosen As Janus.Windows.GridEX.GridEX
    Friend WithEvents gexAll As Janus.Windows.GridEX.GridEX

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdAddOrRemove = New SRCustomControls.SRButton
        Me.cmdRemoveAll = New SRCustomControls.SRButton
        Me.cmdAddAll = New SRCustomControls.SRButton
        Me.cmdRemove = New SRCustomControls.SRButton
        Me.gexChosen = New Janus.Windows.GridEX.GridEX
        Me.gexAll = New Janus.Windows.GridEX.GridEX
        Me.cmdAdd = New SRCustomControls.SRButton
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexChosen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmProvider
        '
        Me.cmProvider.ContainerControl = Me
        '
        'cmdAddOrRemove
        '
        Me.cmdAddOrRemove.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddOrRemove.Location = New System.Drawing.Point(174, 24)
        Me.cmdAddOrRemove.Name = "cmdAddOrRemove"
        Me.cmdAddOrRemove.Size = New System.Drawing.Size(24, 16)
        Me.cmdAddOrRemove.TabIndex = 11
        Me.cmdAddOrRemove.Text = "->"
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveAll.Location = New System.Drawing.Point(173, 58)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.Size = New System.Drawing.Size(26, 16)
        Me.cmdRemoveAll.TabIndex = 14
        Me.cmdRemoveAll.Text = "<<-"
        '
        'cmdAddAll
        '
        Me.cmdAddAll.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddAll.Location = New System.Drawing.Point(173, 8)
        Me.cmdAddAll.Name = "cmdAddAll"
        Me.cmdAddAll.Size = New System.Drawing.Size(26, 16)
        Me.cmdAddAll.TabIndex = 9
        Me.cmdAddAll.Text = "->>"
        '
        'cmdRemove
        '
        Me.cmdRemove.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemove.Location = New System.Drawing.Point(173, 40)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(26, 16)
        Me.cmdRemove.TabIndex = 12
        Me.cmdRemove.Text = "<-"
        '
        'gexChosen
        '
        Me.gexChosen.Location = New System.Drawing.Point(200, 4)
        Me.gexChosen.Name = "gexChosen"
        Me.gexChosen.Size = New System.Drawing.Size(168, 74)
        Me.gexChosen.TabIndex = 13
        '
        'gexAll
        '
        Me.gexAll.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexAll.Location = New System.Drawing.Point(4, 4)
        Me.gexAll.Name = "gexAll"
        Me.gexAll.Size = New System.Drawing.Size(168, 74)
        Me.gexAll.TabIndex = 10
        '
        'cmdAdd
        '
        Me.cmdAdd.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAdd.Location = New System.Drawing.Point(173, 24)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(26, 16)
        Me.cmdAdd.TabIndex = 15
        Me.cmdAdd.Text = "->"
        '
        'ChooseControl
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdAddOrRemove)
        Me.Controls.Add(Me.cmdRemoveAll)
        Me.Controls.Add(Me.cmdAddAll)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.gexChosen)
        Me.Controls.Add(Me.gexAll)
        Me.Name = "ChooseControl"
        Me.Size = New System.Drawing.Size(374, 82)
        Me.Controls.SetChildIndex(Me.gexAll, 0)
        Me.Controls.SetChildIndex(Me.gexChosen, 0)
        Me.Controls.SetChildIndex(Me.cmdRemove, 0)
        Me.Controls.SetChildIndex(Me.cmdAddAll, 0)
        Me.Controls.SetChildIndex(Me.cmdRemoveAll, 0)
        Me.Controls.SetChildIndex(Me.cmdAddOrRemove, 0)
        Me.Controls.SetChildIndex(Me.cmdAdd, 0)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexChosen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdAdd As SRCustomControls.SRButton

End Class
