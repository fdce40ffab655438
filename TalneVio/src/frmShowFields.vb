''' <summary>
''' Lets the user choose which of a grid's columns are shown.
''' </summary>
Public Class frmShowFields
    Inherits SRCustomControls.SRForm

    Private mGrid As Janus.Windows.GridEX.GridEX
    Private mColumns As New List(Of Janus.Windows.GridEX.GridEXColumn)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Lists the grid's columns that may be chosen, ticked when shown; OK shows the ticked ones and
    ''' hides the rest.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal grid As Janus.Windows.GridEX.GridEX, ByVal owner As Form) As DialogResult
        mGrid = grid
        mColumns.Clear()
        lstFields.Items.Clear()
        For Each column As Janus.Windows.GridEX.GridEXColumn In grid.RootTable.Columns
            If Not column.ShowInFieldChooser Then Continue For
            mColumns.Add(column)
            lstFields.Items.Add(IIf(column.Caption <> "", column.Caption, column.Key), column.Visible)
        Next
        Return MyBase.ShowDialog(owner)
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        For i As Integer = 0 To mColumns.Count - 1
            mColumns(i).Visible = lstFields.GetItemChecked(i)
        Next
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
