<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FieldValueSearchControl
    Inherits TalneVio.DataControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmdRemove As SRCustomControls.SRButton
    Friend WithEvents cmdFieldList As Janus.Windows.EditControls.UIButton
    Public WithEvents lblFieldName As SRCustomControls.SRLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdFieldList = New Janus.Windows.EditControls.UIButton
        Me.cmdRemove = New SRCustomControls.SRButton
        Me.lblFieldName = New SRCustomControls.SRLabel
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmProvider
        '
        Me.cmProvider.ContainerControl = Me
        '
        'cmdFieldList
        '
        Me.cmdFieldList.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdFieldList.Location = New System.Drawing.Point(144, 0)
        Me.cmdFieldList.Name = "cmdFieldList"
        Me.cmdFieldList.Size = New System.Drawing.Size(20, 20)
        Me.cmdFieldList.TabIndex = 95
        Me.cmdFieldList.TabStop = False
        Me.cmdFieldList.Text = "6"
        '
        'cmdRemove
        '
        Me.cmdRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemove.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemove.Location = New System.Drawing.Point(0, 0)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(16, 16)
        Me.cmdRemove.TabIndex = 108
        Me.cmdRemove.Text = "x"
        '
        'lblFieldName
        '
        Me.lblFieldName.BackColor = System.Drawing.Color.Transparent
        Me.lblFieldName.ForeColor = System.Drawing.Color.Black
        Me.lblFieldName.Location = New System.Drawing.Point(16, 0)
        Me.lblFieldName.Name = "lblFieldName"
        Me.lblFieldName.Size = New System.Drawing.Size(128, 24)
        Me.lblFieldName.TabIndex = 199
        Me.lblFieldName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FieldValueSearchControl
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblFieldName)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdFieldList)
        Me.Name = "FieldValueSearchControl"
        Me.Size = New System.Drawing.Size(350, 24)
        Me.Controls.SetChildIndex(Me.cmdFieldList, 0)
        Me.Controls.SetChildIndex(Me.cmdRemove, 0)
        Me.Controls.SetChildIndex(Me.lblFieldName, 0)
        CType(Me.cmProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
