Imports System.ComponentModel

Partial Class ContentViewControl
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents DataSet As TalneVioDataSet

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DataSet = New SRBusinessLogic.TalneVioDataSet
        CType(Me.DataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'DataSet
        '
        Me.DataSet.DataSetName = "TalneVioDataSet"
        Me.DataSet.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'ContentViewControl
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ContentViewControl"
        Me.Size = New System.Drawing.Size(488, 288)
        CType(Me.DataSet, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
