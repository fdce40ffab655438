' Shows a modal dialog that lists a DataTable in a GridEX and returns one cell value from the row
' the user picks. OpenForm binds the table through FillGridExWithDataTable, which hides columns
' whose captions begin with "hidden", then blocks on ShowDialog. The Select and Cancel handlers
' set chosenuc, which OpenForm reads after the dialog closes.
Option Explicit On 

Imports ZallaLix
Imports Janus.Windows.GridEX

Public Class PickItemForm
    Inherits SRCustomControls.SRForm

    Dim dt As DataTable
    Dim uccolumn As String
    Dim chosenuc As String

    Private Shared Function GetDataTable(ByVal sql As String) As DataTable
        Dim db As New SYSATRABase("TalneVio LLC", "TalneVio")
        db.SQL = sql
        db.InitializeCommand()
        GetDataTable = db.GetDataTable
    End Function
    ''' <summary>
    ''' The default key column "Hidden_UC" matches the hidden-caption rule, so the returned value
    ''' comes from a column the user never sees. Cancel returns an empty string; closing the window
    ''' any other way without selecting returns Nothing.
    ''' </summary>
    Public Shared Function OpenForm(ByVal dt As DataTable, ByVal caption As String, Optional ByVal uccolumn As String = "Hidden_UC") As String
        Dim ifrm As New PickItemForm()
        ifrm.dt = dt
        ifrm.uccolumn = uccolumn
        FillGridExWithDataTable(ifrm.gexList, ifrm.dt)
        ifrm.lblCount.Text = ifrm.gexList.RowCount & " Items"
        ifrm.Text = caption
        ifrm.ShowDialog()
        OpenForm = ifrm.chosenuc
    End Function
    Public Shared Function FillGridExWithDataTable(ByRef gridex As Janus.Windows.GridEX.GridEX, ByVal dt As DataTable, Optional ByVal ShowHeaders As Boolean = True, Optional ByVal groupbyboxvisible As Boolean = False, Optional ByVal autosizecolumns As Boolean = True, Optional ByVal Editable As Boolean = False, Optional ByVal HideGridlines As Boolean = False, Optional ByVal columnAutoResize As Boolean = False) As Object
        If Editable Then
            gridex.AllowEdit = InheritableBoolean.True
            gridex.EditMode = EditMode.EditOn
        Else
            gridex.AllowEdit = InheritableBoolean.False
            gridex.EditMode = EditMode.EditOff
        End If
        gridex.HideSelection = HideSelection.HighlightInactive
        gridex.SetDataBinding(dt, "")
        Call gridex.RetrieveStructure()
        Dim i As Integer
        For i = 0 To gridex.RootTable.Columns.Count - 1
            ' LCase followed by Like "hidden*" makes the match case-insensitive, so both
            ' "Hidden_UC" and "HIDDEN_x" are hidden and kept out of the field chooser.
            If LCase(gridex.RootTable.Columns(i).Caption) Like "hidden*" Then
                gridex.RootTable.Columns(i).Visible = False
                gridex.RootTable.Columns(i).ShowInFieldChooser = False
            End If
        Next
        ' Auto-sizing runs after hidden columns are set, so it sizes only what the user will see.
        If autosizecolumns Then gridex.AutoSizeColumns()
        If columnAutoResize Then gridex.ColumnAutoResize = True
        If ShowHeaders Then
            gridex.ColumnHeaders = InheritableBoolean.True
        Else
            gridex.ColumnHeaders = InheritableBoolean.False
        End If
        gridex.GroupByBoxVisible = groupbyboxvisible
        If HideGridlines Then
            gridex.GridLines = Janus.Windows.GridEX.GridLines.None
        Else
            gridex.GridLines = Janus.Windows.GridEX.GridLines.Default
        End If
    End Function

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        ' Only the first selected item is read. If nothing is selected, chosenuc keeps its
        ' previous value (Nothing) and the form still closes.
        For Each Selected As GridEXSelectedItem In Me.gexList.SelectedItems
            chosenuc = Selected.GetRow.Cells(Me.uccolumn).Text
            Exit For
        Next
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        chosenuc = ""
        Me.Close()
        Me.Dispose()
    End Sub
End Class
