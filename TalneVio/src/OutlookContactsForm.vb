' Shows a dialog that lists Outlook contacts and the user's TalneVio contacts in two grids and
' runs imports, exports or a two-way synchronize through one SRBLOutlook business object. The grid
' tables and progress UI are driven by that object's events, not by return values alone:
' InitializedDataTable fills a grid, InitializedProcess and ProcessedItem run the progress bar,
' and FinishedProcess restores the commands. Because the same events serve both directions, the
' shared mode field must be set before each call on objOutlook so the handlers update the matching
' grid. Toolbar commands come through UiCommandManager1_CommandClick, and each completed action
' closes the form through cmdExit_Click.
Option Explicit On

Imports TalneVio.Global.Functions.Data
Imports TalneVio.Global.Functions.GridEx
Imports TalneVio.Global.Functions.Misc
Imports TalneVio.Global.MsgBoxes
Imports TalneVio.Global.ErrorHandling

#Region "OutlookContactsForm"

'************************************************************************************
'*** Opens a form used to import and export Outlook contacts.
'************************************************************************************

Partial Public Class OutlookContactsForm
    Inherits SRCustomControls.SRForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shared entry point: builds the form, clears the out-of-sync flag before any processing can
    ''' set it, and hands the form to the main window to show as a dialog.
    ''' </summary>
    Public Shared Sub OpenForm()

        Dim frmOutlook As OutlookContactsForm

        Try

            frmOutlook = New OutlookContactsForm
            frmOutlook.CategoriesOutOfSync = False
            TalneVioApp.MainForm.DisplayDialogForm(frmOutlook)

        Catch ex As Exception
            frmOutlook.MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Says which grid, table and status text the objOutlook event handlers should update; callers
    ''' set it just before starting an Outlook operation.
    ''' </summary>
    Private Enum eMode
        eImporting
        eExporting
    End Enum

#Region "Class Variables"

    ''' <summary>
    ''' Data tables bound to gexImport and gexExport, holding the "Import?" and "Export?" checkbox
    ''' columns; they are replaced whenever objOutlook raises InitializedDataTable.
    ''' </summary>
    Private importdatatable As DataTable
    Private exportdatatable As DataTable
    ''' <summary>
    ''' Fixed progress bar maximum, so ProcessedItem scales every run to a 0 to 100 percentage
    ''' whatever the item count.
    ''' </summary>
    Private Const PROGRESSBARMAX As Integer = 100

    Private mode As eMode
    ''' <summary>
    ''' Set True when objOutlook starts a process and False when it finishes.
    ''' </summary>
    Private processing As Boolean
    ''' <summary>
    ''' Raised by the MapOutOfSync event and checked in FinishedProcess to warn the user; it is only
    ''' reset in OpenForm, so once set it warns after every later run of this form.
    ''' </summary>
    Private CategoriesOutOfSync As Boolean

    ''' <summary>
    ''' WithEvents lets the Handles clauses below receive the progress and data-table events of this
    ''' object.
    ''' </summary>
    Private WithEvents objOutlook As New SRBusinessLogic.SRBLOutlook

#End Region

    ''' <summary>
    ''' Loads both lists in turn, switching mode before each call so any InitializedDataTable event
    ''' raised during the call fills the right grid; the returned tables are then stored in the
    ''' fields as well.
    ''' </summary>
    Private Sub LoadContactLists()

        Try

            mode = eMode.eImporting
            importdatatable = objOutlook.GetOutlookContactsDataTable()

            mode = eMode.eExporting
            exportdatatable = objOutlook.GetTalneVioContactsDataTable(FenriLio.PublicVariables.CurrentUserID, CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams)

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Cancels any running Outlook operation before the dialog is closed and disposed, so
    ''' processing does not keep raising events into a disposed form.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            objOutlook.CancelProcessing()

            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Dispose()

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the count label in step with the grid, for example 12 rows shows "12 Contact(s)"; Load
    ''' also calls it directly to set the first value.
    ''' </summary>
    Private Sub gexExport_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexExport.RowCountChanged

        Try

            lblExportCount.Text = gexExport.RowCount & " Contact(s)"

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same label update for the import grid; any exception here is ignored rather than reported.
    ''' </summary>
    Private Sub gexImport_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexImport.RowCountChanged

        Try

            lblImportCount.Text = gexImport.RowCount & " Contact(s)"

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Cancels editing on every column except the "Import?" checkbox, so the grid, which is made
    ''' editable when filled, only lets the user tick rows.
    ''' </summary>
    Private Sub gexImport_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexImport.EditingCell

        Try

            If e.Column.Caption <> "Import?" Then
                e.Cancel = True
            End If

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the checkbox column in the bound data table rather than in the grid, so the grid
    ''' reflects the change through its binding.
    ''' </summary>
    Private Sub cmdImportCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportCheckAll.Click

        Try

            CheckAllInDataTable(importdatatable, "Import?")

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    Private Sub cmdImportUnCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportUncheckAll.Click

        Try

            UnCheckAllInDataTable(importdatatable, "Import?")

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Like the import grid, only the "Export?" checkbox column may be edited.
    ''' </summary>
    Private Sub gexExport_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexExport.EditingCell

        Try

            If e.Column.Caption <> "Export?" Then
                e.Cancel = True
            End If

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    Private Sub cmdExportCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportCheckAll.Click

        Try

            CheckAllInDataTable(exportdatatable, "Export?")

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    Private Sub cmdExportUnCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportUncheckAll.Click

        Try

            UnCheckAllInDataTable(exportdatatable, "Export?")

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the form, loads both lists, sets the count labels and, when no category map exists for
    ''' the user, offers to open the mapping form.
    ''' </summary>
    Private Sub OutlookContactsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim retval As MsgBoxResult
        Dim objCats As SRBusinessLogic.SRBLOutlookCategories

        Try

            objCats = New SRBusinessLogic.SRBLOutlookCategories

            ' The grids are filled only in objOutlook_InitializedDataTable, which does nothing
            ' unless the form is visible, so the form is shown and painted before the lists are
            ' loaded.
            Me.Visible = True
            Application.DoEvents()

            LoadContactLists()

            ' Called directly so the count labels are set even if no row-count change is raised
            ' while loading.
            gexImport_RowCountChanged(Nothing, Nothing)
            gexExport_RowCountChanged(Nothing, Nothing)

            If Not objCats.DoesMapExist(FenriLio.PublicVariables.CurrentUserID) Then
                ' Only Yes opens the mapping form; No and Cancel both leave the contacts dialog
                ' open without a map.
                retval = StandardQuestion("Would you like to map your Outlook categories with your TalneVio categories?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "TalneVio")
                If retval = MsgBoxResult.Yes Then
                    Dim frm As New OutlookCategoriesForm
                    frm.OpenForm()
                End If
            End If

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Exports only the checked TalneVio contacts by building a query restricted to their codes,
    ''' then closes the form.
    ''' </summary>
    Private Sub cmdExportSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim commasep As String

        Try

            ' Commits any edit still pending in the grid so the checkbox the user just clicked is
            ' included in the table read below.
            gexExport.UpdateData()

            ' Collects Hidden_TalneVioID from the checked rows. An empty result means nothing
            ' was checked.
            commasep = GetCommaSeparatedStringFromDataTable(exportdatatable, "Hidden_TalneVioID", True, "Export?", False, ",", False)

            If commasep = "" Then
                StandardError("No TalneVio contacts checked off to export!", "None Checked")
                Exit Sub
            End If

            ' The checked Hidden_TalneVioID values become the IN list on ABookUniqueCode; the user
            ' ID has each single quote doubled so it stays inside its SQL string literal.
            If objOutlook.ExportToOutlook(FenriLio.PublicVariables.CurrentUserID, CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "SELECT [ABookUniqueCode], [ABookSalutation], [ABookFirstName], [ABookMiddleName], [ABookLastName], [ABookSuffix], [ABookFileAs], [ABookCompanyName], [ABookWhoEntered], [ABookEnterDTStamp], [ABookWhoEdit], [ABookEditDTStamp], [ABookCorpTitle], [Email1], [Email2], [Email3], [URL], [PhoneAssistant], [PhoneBusiness1], [PhoneBusiness2], [PhoneBusinessFax], [PhoneCallback], [PhoneCar], [PhoneCompany], [PhoneHome], [PhoneHome2], [PhoneHomeFax], [PhoneISDN], [PhoneMobile], [PhoneOther], [PhoneOtherFax], [PhonePager], [PhonePrimary], [PhoneRadio], [PhoneTelex], [PhoneTTYTDD], [ABookMainPhoneField], [ABookDeleted], [ABookStatusUC_FK], [ABookNotes], dbo.udf_GetABookEntryTypeForSync(tblAddressBook.ABookUniqueCode, '" & Replace(FenriLio.PublicVariables.CurrentUserID, "'", "''") & "') AS OutlookCategories FROM tblAddressBook WHERE ABookUniqueCode IN(" & commasep & ")") = True Then
                StandardInformation("Selected TalneVio contacts have been exported to Outlook!", "Success")
            End If

            ' The form closes whether or not the export reported success.
            cmdExit_Click(Nothing, Nothing)

        Catch ex As Exception

            ' This message check covers any exception type; MyFormExceptionHandler only applies
            ' the same test to COMException.
            If LCase(ex.Message) = "operation aborted" Then
                StandardError("Could not process - no permission was given to TalneVio to access Outlook!", "No Permission")
                cmdExit_Click(Nothing, Nothing)
            Else
                MyFormExceptionHandler(ex)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Imports every Outlook contact by passing Nothing instead of a table of chosen rows.
    ''' </summary>
    Private Sub cmdImportAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            mode = eMode.eImporting

            If objOutlook.ImportFromOutlook(FenriLio.PublicVariables.CurrentUserID, Nothing) Then
                StandardInformation("All Outlook contacts have been imported to TalneVio!", "Success")
            End If
            ' The contact folders in the main window are reloaded even when ImportFromOutlook
            ' returns False.
            TalneVioApp.MainForm.ReloadFolders(GetType(ContactsFolder), GetType(ContactsSubFolder))

            cmdExit_Click(Nothing, Nothing)

        Catch ex As Exception

            If LCase(ex.Message) = "operation aborted" Then
                StandardError("Could not process - no permission was given to TalneVio to access Outlook!", "No Permission")
                cmdExit_Click(Nothing, Nothing)
            Else
                MyFormExceptionHandler(ex)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Passes an empty query string where the selected export passes a SELECT limited to the
    ''' checked codes.
    ''' </summary>
    Private Sub cmdExportAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If objOutlook.ExportToOutlook(FenriLio.PublicVariables.CurrentUserID, CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "") Then
                StandardInformation("All TalneVio contacts have been exported to Outlook!", "Success")
            End If

            cmdExit_Click(Nothing, Nothing)

        Catch ex As Exception

            If LCase(ex.Message) = "operation aborted" Then
                StandardError("Could not process - no permission was given to TalneVio to access Outlook!", "No Permission")
                cmdExit_Click(Nothing, Nothing)
            Else
                MyFormExceptionHandler(ex)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Imports only the ticked Outlook rows by passing a table of those rows to ImportFromOutlook.
    ''' </summary>
    Private Sub cmdImportSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim commasep As String
        Dim importdt As DataTable

        Try

            gexImport.UpdateData()

            ' Used only to learn whether any row is ticked: an empty string means none, and the
            ' list itself is not used afterwards.
            commasep = GetCommaSeparatedStringFromDataTable(importdatatable, "Import?", True, "Import?", False, ",", False)

            If commasep = "" Then
                StandardError("No Outlook contacts checked off to import!", "None Checked")
                Exit Sub
            End If

            ' Builds the table of checked rows that is passed to the import.
            importdt = GetDataTableCheckedRows(importdatatable, "Import?")

            mode = eMode.eImporting

            If objOutlook.ImportFromOutlook(FenriLio.PublicVariables.CurrentUserID, importdt) = True Then
                StandardInformation("Selected Outlook contacts have been imported to TalneVio!", "Success")
            End If
            TalneVioApp.MainForm.ReloadFolders(GetType(ContactsFolder), GetType(ContactsSubFolder))

            cmdExit_Click(Nothing, Nothing)

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then exports all TalneVio contacts and imports all Outlook contacts.
    ''' </summary>
    Private Sub cmdSynchronize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim retval As MsgBoxResult

        Try

            retval = StandardQuestion("This command exports all your contacts from TalneVio to Outlook and imports all your contacts from Outlook to TalneVio." & vbCr & "Are you sure you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Synchronize?")

            If retval <> MsgBoxResult.Yes Then Exit Sub

            ' AndAlso means the import runs only when the export returned True, and the success
            ' message needs both to return True.
            If objOutlook.ExportToOutlook(FenriLio.PublicVariables.CurrentUserID, CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "") = True AndAlso objOutlook.ImportFromOutlook(FenriLio.PublicVariables.CurrentUserID, Nothing) = True Then
                StandardInformation("Contacts in TalneVio and Outlook databases have been synchronized!!", "Success!")
            End If
            TalneVioApp.MainForm.ReloadFolders(GetType(ContactsFolder), GetType(ContactsSubFolder))

            cmdExit_Click(Nothing, Nothing)

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Setting the WithEvents field to Nothing detaches every objOutlook handler, so late events
    ''' cannot reach the closed form.
    ''' </summary>
    Private Sub OutlookContactsForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Try

            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Dispose()
            objOutlook = Nothing

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the progress display for a run: resets the bar to 0 of PROGRESSBARMAX, shows the
    ''' caption and disables the commands until FinishedProcess. TotalCount is not used here because
    ''' ProcessedItem scales each step itself.
    ''' </summary>
    Private Sub objOutlook_InitializedProcess(ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objOutlook.InitializedProcess

        Try

            processing = True

            If Me.Visible = True Then

                lblStatus.Visible = True
                lblStatus.Text = StatusCaption

                ProgressBar1.Visible = True
                ProgressBar1.Value = 0
                ProgressBar1.Maximum = PROGRESSBARMAX

                Call enabledisablecommands(False)

                ' Repaints the status label and bar right away, since the run continues on this
                ' thread.
                Application.DoEvents()

            End If

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Ends a run: sizes the columns of the grid named by mode, fills then hides the bar,
    ''' re-enables the commands and warns if the category map went out of sync while a map exists.
    ''' </summary>
    Private Sub objOutlook_FinishedProcess() Handles objOutlook.FinishedProcess

        Dim objCats As SRBusinessLogic.SRBLOutlookCategories

        Try

            objCats = New SRBusinessLogic.SRBLOutlookCategories

            processing = False

            If Me.Visible = True Then

                If mode = eMode.eImporting Then
                    gexImport.AutoSizeColumns()
                ElseIf mode = eMode.eExporting Then
                    gexExport.AutoSizeColumns()
                End If

                ProgressBar1.Value = ProgressBar1.Maximum

                ProgressBar1.Visible = False
                lblStatus.Visible = False

                Call enabledisablecommands(True)

                ' With And rather than AndAlso, DoesMapExist is queried even when the flag is
                ' False.
                If CategoriesOutOfSync = True And objCats.DoesMapExist(FenriLio.PublicVariables.CurrentUserID) = True Then
                    StandardWarning("Your Outlook categories and TalneVio categories are out of sync.  Remap them before your next synchronization process.", "TalneVio")
                End If

                Application.DoEvents()

            End If

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Turns the toolbar and grids on or off together; the check-all and uncheck-all buttons also
    ''' need at least one row in their grid to be enabled.
    ''' </summary>
    Private Sub enabledisablecommands(ByVal enable As Boolean)

        Try

            If Me.Visible = True Then

                cmdSynchronize1.Enabled = CType(enable, Janus.Windows.UI.InheritableBoolean)
                cmdImportCheckAll.Enabled = enable And (gexImport.RowCount > 0)
                cmdImportUncheckAll.Enabled = enable And (gexImport.RowCount > 0)
                gexImport.Enabled = enable

                cmdExportCheckAll.Enabled = enable And (gexExport.RowCount > 0)
                cmdExportUncheckAll.Enabled = enable And (gexExport.RowCount > 0)
                gexExport.Enabled = enable

                Application.DoEvents()

            End If

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Moves the bar to Count out of TotalCount in percent and refetches the active grid so rows
    ''' changed by the run are shown.
    ''' </summary>
    Private Sub objOutlook_ProcessedItem(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objOutlook.ProcessedItem

        Try


            If Me.Visible = True Then
                ' An Integer used as a condition is True when non-zero, so a zero total skips the
                ' division below.
                If TotalCount Then

                    ' Worked example: Count 3 of TotalCount 8 gives 3 / 8 * 100 = 37.5, which CInt
                    ' rounds to 38.
                    ProgressBar1.Value = CInt(CType(Count, Double) / CType(TotalCount, Double) * ProgressBar1.Maximum)
                    If mode = eMode.eImporting Then
                        lblStatus.Text = StatusCaption
                        gexImport.Refetch()
                    ElseIf mode = eMode.eExporting Then
                        lblStatus.Text = StatusCaption
                        gexExport.Refetch()
                    End If

                    Application.DoEvents()
                End If

            End If

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Takes the table objOutlook builds, stores it in the field for the mode and binds it to that
    ''' grid, so the check-all buttons and selected actions work on the same table the grid shows.
    ''' </summary>
    Private Sub objOutlook_InitializedDataTable(ByVal DataTable As System.Data.DataTable) Handles objOutlook.InitializedDataTable

        Try

            If Me.Visible Then

                If Me.mode = eMode.eImporting Then
                    Me.importdatatable = DataTable
                    FillGridExWithDataTable(gexImport, Me.importdatatable, True, False, True, False, False, False)
                    ' Editing is turned on after binding; EditingCell then limits it to the
                    ' checkbox column.
                    gexImport.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
                ElseIf Me.mode = eMode.eExporting Then
                    Me.exportdatatable = DataTable
                    FillGridExWithDataTable(gexExport, Me.exportdatatable, True, False, True, False, False, False)
                    gexExport.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
                End If

            End If

        Catch exc As Exception
            MyFormExceptionHandler(exc)
        End Try

    End Sub

    ''' <summary>
    ''' Turns common Outlook COM failures into messages: "operation aborted" means access was
    ''' refused, and any other COM error while Outlook is not open asks the user to open it; both
    ''' close the form. Everything else goes to HandleError.
    ''' </summary>
    Private Sub MyFormExceptionHandler(ByVal exc As Exception)

        If TypeOf exc Is System.Runtime.InteropServices.COMException Then
            If LCase(exc.Message) = "operation aborted" Then 'outlook generates this error when permission is not given upon its opening
                StandardError("Could not process - no permission was given to TalneVio to access Outlook!", "No Permission")
                cmdExit_Click(Nothing, Nothing)
            ElseIf IsOutlookOpen() = False Then
                StandardError("Could not process - Outlook must be open for sync to work correctly!", "TalneVio")
                cmdExit_Click(Nothing, Nothing)
            Else
                HandleError(exc)
            End If
        Else
            HandleError(exc)
        End If

    End Sub

    ''' <summary>
    ''' Routes each toolbar command by key to the matching handler; keys not listed here are
    ''' ignored.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick

        Try

            Select Case e.Command.Key
                Case cmdMapCategories.Key
                    Dim frm As New OutlookCategoriesForm
                    frm.OpenForm()
                Case cmdSynchronize1.Key
                    cmdSynchronize_Click(Nothing, Nothing)
                Case cmdImportAll1.Key
                    cmdImportAll_Click(Nothing, Nothing)
                Case cmdImportSelected1.Key
                    cmdImportSelected_Click(Nothing, Nothing)
                Case cmdExportAll1.Key
                    cmdExportAll_Click(Nothing, Nothing)
                Case cmdExportSelected1.Key
                    cmdExportSelected_Click(Nothing, Nothing)
                Case cmdCancel.Key
                    cmdExit_Click(Nothing, Nothing)
            End Select

        Catch ex As Exception
            MyFormExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Enables only the import commands while the first tab page is selected and only the export
    ''' commands while the second is; other tabs leave the commands as they are.
    ''' </summary>
    Private Sub UiTab1_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles UiTab1.SelectedTabChanged

        If UiTab1.SelectedTab Is UiTabPage1 Then
            cmdImportSelected1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            cmdImportAll1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            cmdImport.Enabled = Janus.Windows.UI.InheritableBoolean.True
            cmdExport.Enabled = Janus.Windows.UI.InheritableBoolean.False
            cmdExportSelected1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            cmdExportAll1.Enabled = Janus.Windows.UI.InheritableBoolean.False
        ElseIf UiTab1.SelectedTab Is UiTabPage2 Then
            cmdImportSelected1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            cmdImportAll1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            cmdImport.Enabled = Janus.Windows.UI.InheritableBoolean.False
            cmdExport.Enabled = Janus.Windows.UI.InheritableBoolean.True
            cmdExportSelected1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            cmdExportAll1.Enabled = Janus.Windows.UI.InheritableBoolean.True
        End If

    End Sub

    ''' <summary>
    ''' Only records the event; the warning is shown when the current process finishes.
    ''' </summary>
    Private Sub objOutlook_MapOutOfSync() Handles objOutlook.MapOutOfSync
        Me.CategoriesOutOfSync = True
    End Sub

End Class

#End Region
