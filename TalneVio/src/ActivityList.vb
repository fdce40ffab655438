' Shows one contact's activities in a grid inside a dialog, with buttons to add, edit, print and
' export them to Excel. OpenForm builds the form, stores the caller, contact number and name in
' its fields, fills the grid and passes the form to the main form for display. Adding or editing
' opens ActivityForm and then reloads the grid through the address book object. The caller is
' never used here except to be handed on to ActivityForm.
Partial Public Class ActivityList
    Inherits SRCustomControls.SRForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region


#Region " DECLARATIONS "

    ' *************************************************************************************************
    ' These global variables determine who it was that launched this form.  Sometimes called by Address Book, sometimes by newclaim or newfile
    Dim caller As Object

    ''' <summary>
    ''' Every grid reload goes through this object, fetching the list for ContactUC.
    ''' </summary>
    Dim objContact As New SRBusinessLogic.SRBLAddressBook

    Dim ContactUC As Integer
    Dim ContactName As String
    ''' <summary>
    ''' Set from the selected row's Hidden_UC cell just before that activity is opened for editing.
    ''' </summary>
    Dim ActivityUC As Integer

    Private WithEvents printdocument As New Janus.Windows.GridEX.GridEXPrintDocument

#End Region


#Region " OPEN FORM "
    Public Shared Sub OpenForm(ByVal caller As Object, ByVal ContactUC As Integer, ByVal ContactName As String)

        Dim frmActivity As New ActivityList
        ' The title becomes the designer text, a dash and the contact name.
        frmActivity.Text = frmActivity.Text & " - " & ContactName
        frmActivity.caller = caller
        frmActivity.ContactUC = ContactUC
        frmActivity.ContactName = ContactName

        ' The fields must be set before this call, because SetupGridEx reads ContactUC to load the
        ' rows.
        frmActivity.SetupGridEx()
        TalneVioApp.MainForm.DisplayDialogForm(frmActivity)

    End Sub
#End Region


    Private Sub SetupGridEx()


        Dim dtActivityList As DataTable = objContact.GetActivityList(Me.ContactUC)
        TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(gexActivity, dtActivityList, True, False, True, False, False, False)
        gexActivity.AutoSizeColumns(gexActivity.RootTable)
        ' These widths are applied after auto-sizing so they override it, which means the returned
        ' table must contain User and Comments columns.
        gexActivity.RootTable.Columns("User").Width = 130
        gexActivity.RootTable.Columns("Comments").Width = 1000
        ' The count comes from the data table, so a contact with no activities shows "Activities:
        ' 0".
        lblCount.Text = "Activities: " & dtActivityList.Rows.Count()

    End Sub


    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        ActivityForm.OpenForm(Me.caller, ContactUC, ContactName)
        ' Reloads once OpenForm returns, so an activity saved by then appears in the list.
        SetupGridEx()
    End Sub

    Private Sub gexActivity_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
                                        Handles gexActivity.DoubleClick

        ' Only a cell or record area opens the editor; boundary and header hits fall into an empty
        ' case, and any other area is ignored.
        Select Case gexActivity.HitTest()

            Case Janus.Windows.GridEX.GridArea.Boundary, _
                 Janus.Windows.GridEX.GridArea.ColumnHeader

            Case Janus.Windows.GridEX.GridArea.Cell, _
                 Janus.Windows.GridEX.GridArea.RecordPlusField, _
                 Janus.Windows.GridEX.GridArea.Record
                EditActivity()

        End Select


    End Sub


    Private Sub EditActivity()

        Try

            TalneVioApp.MainForm.SetMouseCursorHourGlass()

            ' With nothing selected no form opens, but the Finally block still reloads the grid
            ' and resets the cursor.
            If gexActivity.SelectedItems.Count > 0 Then

                Dim Sel As Janus.Windows.GridEX.GridEXSelectedItem = gexActivity.SelectedItems(0)
                If Sel.RowType = Janus.Windows.GridEX.RowType.Record Then
                    ' Text that does not convert to an Integer makes CType throw, and the error
                    ' goes to HandleError.
                    ActivityUC = CType(Sel.GetRow.Cells("Hidden_UC").Text, Integer)
                    ActivityForm.OpenForEdit(caller, ContactUC, ActivityUC, ContactName)
                End If

            End If

        Catch exError As Exception

            TalneVio.Global.ErrorHandling.HandleError(exError, "", False, False)

        Finally

            ' Placed in Finally so the grid refreshes and the hourglass clears even after an
            ' error.
            SetupGridEx()
            TalneVioApp.MainForm.SetMouseCursorDefault()

        End Try


    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        EditActivity()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        Dim frmPrintPreview As New frmPrintPreview

        printdocument.GridEX = gexActivity
        printdocument.DocumentName = "Activity List for " & ContactName
        printdocument.PageFooterLeft = "Printed By: " & ZallaLix.Global.PublicVariables.CurrentUserContactInfo.FileAs
        printdocument.PageFooterRight = FenriLio.Functions.Dates.GetNow("")
        ' The second header line takes the count from the grid, so 12 rows print "12 Record(s)".
        printdocument.PageHeaderCenter = "Activity List for " & ContactName & _
                                  ControlChars.Cr & ControlChars.Lf & gexActivity.RecordCount & " Record(s)"

        printdocument.PageHeaderFormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
        printdocument.PageHeaderFormatStyle.FontSize = 14
        printdocument.RepeatHeaders = True
        printdocument.FitColumns = Janus.Windows.GridEX.FitColumnsMode.FitPageWidth

        frmPrintPreview.Show(printdocument, TalneVioApp.MainForm, True)
    End Sub

    Private Sub cmdExportExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExportExcel.Click
        TalneVio.Global.MicrosoftOffice._Excel.ExportGridExToExcel(gexActivity, "", True, "", "", False)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
        Me.Dispose()

    End Sub
End Class
