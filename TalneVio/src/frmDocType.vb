''' <summary>
''' Lets the user pick a document use type: report (1), fax (2) or template (3). On construction,
''' the report and fax options are disabled when a non-deleted document of that type already exists.
''' OK stores the chosen code in SelectResult, and both buttons notify the main form before closing.
''' </summary>
Public Class frmDocType
    Inherits SRCustomControls.SRForm
    Public SelectResult As Integer
    Dim SQL As String
    Dim ReportExists As Boolean
    Dim FaxExists As Boolean

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        SQL = "select DocumentUseType_FK from tblDocuments where DocumentUseType_FK = " & CStr(1) & " and DocumentDeleted = 0"
        Dim dt As DataTable = [Global].Functions.Data.GetDataTable(SQL, False)
        ' Any matching row is enough to disable the report option, so it can't be chosen again
        ' while a report document exists.
        If dt.Rows.Count > 0 Then
            ReportExists = True
            rbReport.Enabled = False
        End If

        SQL = "select DocumentUseType_FK from tblDocuments where DocumentUseType_FK = " & CStr(2) & " and DocumentDeleted = 0"
        Dim dt1 As DataTable = [Global].Functions.Data.GetDataTable(SQL, False)
        If dt1.Rows.Count > 0 Then
            FaxExists = True
            rbFax.Enabled = False
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cancel leaves SelectResult untouched.
        DialogResult = Windows.Forms.DialogResult.Cancel
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Me.Close()
        Me.Dispose()

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click


        ' If no option is checked, SelectResult keeps its earlier value, which is 0 on a new form.
        If rbFax.Checked = True Then
            SelectResult = 2
        End If

        If rbReport.Checked Then
            SelectResult = 1
        End If

        If rbTemplate.Checked Then
            SelectResult = 3
        End If

        DialogResult = Windows.Forms.DialogResult.OK
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Me.Close()
        Me.Dispose()
    End Sub

End Class
