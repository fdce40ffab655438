Imports System.Collections.Generic

''' <summary>
''' The main window: the folder list on the left, the current folder's content view with its
''' reading pane on the right, the command bar and the status bar with its progress bar. It also
''' keeps the list of open record windows (AddToArray/CheckIfOpen/RemoveFromArray) and shows the
''' program's dialogs over itself.
''' </summary>
Public Class MainForm

#Region "Member Variables"
    Private mCurrentFolder As ApplicationFolder
    Private mLoadedFolders As New List(Of ApplicationFolder)
    Private mProgressBarIsOn As Boolean
    Private mOpenForms As New List(Of Form)
    Private mDialogForms As New List(Of Form)
    Private mSelectingNode As Boolean

    ''' <summary>
    ''' On when the user chose to see deals and properties not yet approved.
    ''' </summary>
    Public showUnapproved As Boolean

    ''' <summary>
    ''' The grid column names of the contact phone numbers (tblAddressBookPhoneNames), read when
    ''' the window is set up.
    ''' </summary>
    Public PhoneLabelNames As ArrayList
#End Region

#Region "Folders and Views"
    ''' <summary>
    ''' Builds the folder list from the application's folders, reads the phone labels and opens
    ''' the first folder.
    ''' </summary>
    Public Sub InitializeMainForm()
        Dim dt As DataTable = GetDataTable("SELECT [AddressBookPhoneId], [AddressBookPhoneName], [AddressBookDBPhoneName] FROM tblAddressBookPhoneNames", False)
        PhoneLabelNames = New ArrayList
        For Each row As DataRow In dt.Rows
            PhoneLabelNames.Add(CStr(row("AddressBookDBPhoneName")))
        Next

        mLoadedFolders.Clear()
        mCurrentFolder = Nothing
        tvFolders.Nodes.Clear()
        For Each folder As ApplicationFolder In TalneVioApp.RootFolder.Folders
            AddFolderNode(tvFolders.Nodes, folder)
        Next

        If tvFolders.Nodes.Count > 0 Then
            CurrentFolder = CType(tvFolders.Nodes(0).Tag, ApplicationFolder)
        End If
        TalneVioApp.ab.LoadCalendar()
        OfferMenuCommands()
    End Sub

    Private Sub AddFolderNode(ByVal nodes As TreeNodeCollection, ByVal folder As ApplicationFolder)
        Dim node As TreeNode = nodes.Add(folder.FolderName)
        node.Tag = folder
        For Each child As ApplicationFolder In folder.Folders
            AddFolderNode(node.Nodes, child)
        Next
    End Sub

    ''' <summary>
    ''' The folder shown. Setting it loads the folder the first time it is shown (every time for a
    ''' folder that loads Always) and shows its view.
    ''' </summary>
    Public Property CurrentFolder() As ApplicationFolder
        Get
            Return mCurrentFolder
        End Get
        Set(ByVal Value As ApplicationFolder)
            If Value Is Nothing Then Return
            If mCurrentFolder IsNot Nothing AndAlso mCurrentFolder.CurrentContentView IsNot Nothing Then
                RemoveHandler mCurrentFolder.CurrentContentView.CurrentItemChanged, AddressOf ContentView_CurrentItemChanged
            End If
            mCurrentFolder = Value

            SetMouseCursorHourGlass()
            Try
                If Value.LoadMode = FolderLoadMode.Always OrElse _
                   (Value.LoadMode = FolderLoadMode.Once AndAlso Not mLoadedFolders.Contains(Value)) Then
                    Value.Load()
                    mLoadedFolders.Add(Value)
                End If
                ShowCurrentFolderView()
            Finally
                HideProgressBar()
                SetMouseCursorDefault()
            End Try
            SelectFolderNode(tvFolders.Nodes, Value)
        End Set
    End Property

    Public ReadOnly Property CurrentContentView() As ContentViewControl
        Get
            If mCurrentFolder Is Nothing Then Return Nothing
            Return mCurrentFolder.CurrentContentView
        End Get
    End Property

    ''' <summary>
    ''' Puts the current folder's view into the content area, gives it the folder's current view
    ''' (which binds a grid view to the folder's data) and binds the reading pane.
    ''' </summary>
    Public Sub ShowCurrentFolderView()
        Dim view As ContentViewControl = CurrentContentView
        If view Is Nothing Then
            pnlContent.Controls.Clear()
        Else
            If Not pnlContent.Controls.Contains(view) Then
                pnlContent.Controls.Clear()
                view.Dock = DockStyle.Fill
                pnlContent.Controls.Add(view)
                RemoveHandler view.CurrentItemChanged, AddressOf ContentView_CurrentItemChanged
                AddHandler view.CurrentItemChanged, AddressOf ContentView_CurrentItemChanged
            End If
            view.FolderView = mCurrentFolder.CurrentView
        End If
        ' The quick search shows for a folder that offers it, or whose view has a search of its own.
        pnlSearch.Visible = mCurrentFolder IsNot Nothing AndAlso ((mCurrentFolder.SupportedFeatures And FolderFeatures.QuickSearch) = FolderFeatures.QuickSearch OrElse _
            (view IsNot Nothing AndAlso view.GetType().GetMethod("Search").DeclaringType IsNot GetType(ContentViewControl)))
        FillViewCommands()
        ' File's Print and Print Preview work only where the view prints.
        cmdPrint.IsEnabled = view IsNot Nothing AndAlso view.Printable
        cmdPrintPreview.IsEnabled = cmdPrint.IsEnabled
        ShowSearchBoxes(view)
        BindReadingPane()
        OnCurrentItemChanged()
    End Sub

    ''' <summary>
    ''' The grid column each quick search box searches in a view, as the views' Search reads it from
    ''' the box's Tag; a view shows as many boxes as it names. The contacts' fourth box searches every
    ''' phone column (PhoneLabelNames), the documents' boxes load the list by property, contact and
    ''' description; the properties' second box takes a property's ID.
    ''' </summary>
    Private Shared ReadOnly SearchColumns As New Dictionary(Of Type, String()) From {
        {GetType(ContactsGridEXView), {"ABookFirstName", "ABookLastName", "ABookCompanyName", ""}},
        {GetType(PropertiesGridEXView), {"PropertyFileAsName", "PropertyUC", "PropertyStreetName", "PropertyDescription", "PropertyCity", "PropertyZip"}},
        {GetType(TransactionsGridEXView), {"DealName", "PropertyName", "MainContact", "FileNumber", "PropertyCity", "PropertyZip"}},
        {GetType(DocumentsGridEXView), {"", "", ""}}}

    Private Sub ShowSearchBoxes(ByVal view As ContentViewControl)
        Dim columns() As String = Nothing
        If view IsNot Nothing Then SearchColumns.TryGetValue(view.GetType(), columns)
        Dim boxes() As SRCustomControls.SRTextBox = {txtSearch1, txtSearch2, txtSearch3, txtSearch4, txtSearch5, txtSearch6}
        For i As Integer = 0 To boxes.Length - 1
            Dim shown As Boolean = columns IsNot Nothing AndAlso i < columns.Length
            boxes(i).Visible = shown
            boxes(i).Tag = If(shown, columns(i), Nothing)
        Next
    End Sub

    ''' <summary>
    ''' Enter in a quick search box runs the current view's search on the six boxes.
    ''' </summary>
    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSearch1.KeyDown, txtSearch2.KeyDown, txtSearch3.KeyDown, txtSearch4.KeyDown, txtSearch5.KeyDown, txtSearch6.KeyDown
        If e.KeyCode = Keys.Enter AndAlso CurrentContentView IsNot Nothing Then
            CurrentContentView.Search(txtSearch1, txtSearch2, txtSearch3, txtSearch4, txtSearch5, txtSearch6, "")
            ResetStatusBarInfo()
        End If
    End Sub

    ''' <summary>
    ''' Shows the current folder's preview control under its view, bound to the folder's data, or
    ''' hides the reading pane for a folder without one.
    ''' </summary>
    Public Sub BindReadingPane()
        Dim preview As Control = Nothing
        If mCurrentFolder IsNot Nothing Then preview = mCurrentFolder.PreviewControl

        If preview Is Nothing Then
            pnlReadingPane.Controls.Clear()
            pnlReadingPane.Visible = False
            splReadingPane.Visible = False
            Return
        End If

        If Not pnlReadingPane.Controls.Contains(preview) Then
            pnlReadingPane.Controls.Clear()
            pnlReadingPane.Controls.Add(preview)
        End If
        If TypeOf preview Is DataControl Then
            CType(preview, DataControl).DataSource = mCurrentFolder.DataProvider
        End If
        pnlReadingPane.Visible = True
        splReadingPane.Visible = True
    End Sub

    ''' <summary>
    ''' Whether the saved layout of a view no longer fits it. Saved layouts are kept per view type
    ''' and version of the program, so a layout saved by another version is not loaded.
    ''' </summary>
    Public Function DidLayoutChange(ByVal viewName As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' A record of the given folders' kind was saved or deleted in a window: the folder shown reloads
    ''' at once, the other loaded ones the next time they are shown.
    ''' </summary>
    Public Sub ReloadFolders(ByVal ParamArray folderTypes() As Type)
        For Each folder As ApplicationFolder In mLoadedFolders.ToArray()
            If Array.IndexOf(folderTypes, folder.GetType()) < 0 Then Continue For
            If folder Is mCurrentFolder Then
                folder.Load()
            Else
                mLoadedFolders.Remove(folder)
            End If
        Next
    End Sub

    Private Sub SelectFolderNode(ByVal nodes As TreeNodeCollection, ByVal folder As ApplicationFolder)
        For Each node As TreeNode In nodes
            If node.Tag Is folder Then
                mSelectingNode = True
                tvFolders.SelectedNode = node
                mSelectingNode = False
                Return
            End If
            SelectFolderNode(node.Nodes, folder)
        Next
    End Sub

    Private Sub tvFolders_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvFolders.AfterSelect
        If mSelectingNode Then Return
        Try
            CurrentFolder = CType(e.Node.Tag, ApplicationFolder)
        Catch ex As Exception
            HandleError(ex, "", False, False)
        End Try
    End Sub

    Private Sub ContentView_CurrentItemChanged(ByVal sender As Object, ByVal e As EventArgs)
        OnCurrentItemChanged()
    End Sub
#End Region

#Region "Commands and Status"
    ''' <summary>
    ''' Called when the current item of the view changes: the commands and the status bar follow.
    ''' </summary>
    Public Sub OnCurrentItemChanged()
        If TalneVioApp.ab IsNot Nothing AndAlso TalneVioApp.ab.SuppressMainForm_OnCurrentItemChanged Then Return
        EnableCommands()
        ResetStatusBarInfo()
    End Sub

    ''' <summary>
    ''' New follows the folder's features, Open and Delete what the view allows for its current item.
    ''' </summary>
    Public Sub EnableCommands()
        If TalneVioApp.ab IsNot Nothing AndAlso TalneVioApp.ab.SuppressMainForm_EnableCommands Then Return
        Dim view As ContentViewControl = CurrentContentView
        cmdNew.IsEnabled = mCurrentFolder IsNot Nothing AndAlso (mCurrentFolder.SupportedFeatures And FolderFeatures.NewItem) = FolderFeatures.NewItem
        cmdEdit.IsEnabled = view IsNot Nothing AndAlso view.CanEdit
        cmdDelete.IsEnabled = view IsNot Nothing AndAlso view.CanDelete
    End Sub

    Public Sub ResetStatusBarInfo()
        Dim view As ContentViewControl = CurrentContentView
        If view Is Nothing Then
            lblStatus.Text = ""
        ElseIf view.StatusBarInfo <> "" Then
            lblStatus.Text = view.StatusBarInfo
        ElseIf view.ItemCount >= 0 Then
            lblStatus.Text = view.ItemCount & " Items"
        Else
            lblStatus.Text = ""
        End If
    End Sub

    Private Sub cmdNew_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles cmdNew.Click
        Try
            If mCurrentFolder IsNot Nothing Then mCurrentFolder.AddNew()
        Catch ex As Exception
            HandleError(ex, "", False, False)
        End Try
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles cmdEdit.Click
        Try
            If CurrentContentView IsNot Nothing Then CurrentContentView.Edit()
        Catch ex As Exception
            HandleError(ex, "", False, False)
        End Try
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles cmdDelete.Click
        Try
            If CurrentContentView IsNot Nothing AndAlso CurrentContentView.Delete() Then EnableCommands()
        Catch ex As Exception
            HandleError(ex, "", False, False)
        End Try
    End Sub

    Public ReadOnly Property ProgressBarIsOn() As Boolean
        Get
            Return mProgressBarIsOn
        End Get
    End Property

    Public Sub ShowProgressBar(ByVal maximum As Integer)
        mProgressBarIsOn = True
        pbStatus.Maximum = maximum
        pbStatus.Value = 0
        pbStatus.Visible = True
        StatusBar1.Refresh()
    End Sub

    Public Sub UpdateProgressBar(ByVal stepSize As Integer)
        If Not mProgressBarIsOn Then Return
        pbStatus.Value = Math.Min(pbStatus.Value + stepSize, pbStatus.Maximum)
        StatusBar1.Refresh()
    End Sub

    Public Sub HideProgressBar()
        mProgressBarIsOn = False
        pbStatus.Visible = False
    End Sub

    Public Sub SetMouseCursorHourGlass()
        Me.Cursor = Cursors.WaitCursor
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Public Sub SetMouseCursorDefault()
        Me.Cursor = Cursors.Default
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Menus"
    Private mFolderViews As New Dictionary(Of String, FolderView)

    ''' <summary>
    ''' The menu commands follow the user's rights (FenriLio's eSecurityRight): a command whose
    ''' right the user lacks is not offered. Change Team is offered to an IS admin of a team edition.
    ''' </summary>
    Private Sub OfferMenuCommands()
        Dim security As New SRBusinessLogic.SRBLUserSecurity
        Dim offered = Function(right As FenriLio.Enums.eSecurityRight) If(security.HasSecurityRight(dsSecurityRights, right), Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
        For Each command As Janus.Windows.UI.CommandBars.UICommand In New Janus.Windows.UI.CommandBars.UICommand() {cmdAdminOptions, cmdUserAccounts, cmdSecurity}
            command.Visible = offered(FenriLio.Enums.eSecurityRight.eAccessAdministratorPage)
        Next
        cmdImportFromExcel.Visible = offered(FenriLio.Enums.eSecurityRight.eImportFromExcel)
        cmdDuplicateContacts.Visible = offered(FenriLio.Enums.eSecurityRight.eViewDuplicateContactList)
        cmdAssignLeads.Visible = offered(FenriLio.Enums.eSecurityRight.eAssignLeads)
        cmdExportToExcel.Visible = offered(FenriLio.Enums.eSecurityRight.eExportToExcel)
        cmdChangeTeam.Visible = If(TeamsFiltered() AndAlso (New SRBusinessLogic.SRBLTeams).IamISAdmin(CurrentUserID), Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
    End Sub

    Private Shared Function TeamsFiltered() As Boolean
        Return FenriLio.Functions.DataFormat.GetBooleanFromString(AdminSettings.TeamSettings.EnableTeams) And FenriLio.Functions.DataFormat.GetBooleanFromString(AdminSettings.TeamSettings.FilterByTeams)
    End Function

    ''' <summary>
    ''' The View menu lists the views the current folder's view defines, when the folder offers more
    ''' than one; the folder's current view is checked.
    ''' </summary>
    Private Sub FillViewCommands()
        cmdCurrentView.Commands.Clear()
        mFolderViews.Clear()
        Dim views() As FolderView = Nothing
        If CurrentContentView IsNot Nothing AndAlso (mCurrentFolder.SupportedFeatures And FolderFeatures.MultipleViews) = FolderFeatures.MultipleViews Then
            views = CurrentContentView.GetDefinedViews()
        End If
        If views IsNot Nothing Then
            For Each view As FolderView In views
                Dim command As New Janus.Windows.UI.CommandBars.UICommand("cmdFolderView" & mFolderViews.Count, If(view.ViewName <> "", view.ViewName, view.LayoutName))
                command.IsChecked = view.LayoutName = mCurrentFolder.CurrentView.LayoutName
                mFolderViews.Add(command.Key, view)
                cmdCurrentView.Commands.Add(command)
            Next
        End If
        cmdCurrentView.IsEnabled = mFolderViews.Count > 0
    End Sub

    ''' <summary>
    ''' The folder shows the chosen view from now on (it is saved with the layout) and its view
    ''' control refreshes to it.
    ''' </summary>
    Private Sub ShowFolderView(ByVal view As FolderView)
        mCurrentFolder.CurrentView.ViewName = view.ViewName
        mCurrentFolder.CurrentView.LayoutName = view.LayoutName
        CurrentContentView.RefreshViewPaneMode(view.LayoutName)
        FillViewCommands()
    End Sub

    ''' <summary>
    ''' The team a template command opens its templates for, as the admin window works it out: an IS
    ''' admin chooses one (Nothing when none is chosen), a team admin works with his own teams, and
    ''' without team filtering there is none.
    ''' </summary>
    Friend Function TemplateTeam(ByVal templates As String) As String
        If Not TeamsFiltered() Then Return ""
        If Not IAmISAdmin Then Return MyTeams
        Dim teams As DataTable = GetDataTable("SELECT teamuc as hidden1, teamdescription as Team FROM tblTeams WHERE TeamUC > 1 ORDER BY TeamDescription", False)
        Dim chosen As DataTable = GetDataTable("SELECT teamuc as hidden1, teamdescription as Team FROM tblTeams WHERE TeamUC = -1 ORDER BY TeamDescription", False)
        frmChoose.OpenChooseFormWithSearch(teams, chosen, "hidden1", 1, "Choose the team that the template will belong to.", False, False, "", "", False, False, False, "", False, "You must set up teams before entering " & templates & " templates.")
        If chosen.Rows.Count = 0 Then Return Nothing
        Dim team As String = chosen.Rows(0).Item("Hidden1") & ""
        If Not (New SRBusinessLogic.SRBLTeams).SaveTempTeamUC(CurrentUserID, CInt(team)) Then Return Nothing
        Return team
    End Function

    ''' <summary>
    ''' The wizard walks the report's steps (clsReportCriteria.eReportTabs, the last the print step): the saved
    ''' criteria, then the criteria its mode fills and saves; its criteria can be saved under a name and chosen again.
    ''' </summary>
    Private Sub OpenReport(ByVal mode As ZallaLix.clsReportCriteria.eReportMode, ByVal name As ZallaLix.clsReportCriteria.eReportNames, ByVal tabs As String)
        frmReportWizard.OpenForIndividualReport(New ZallaLix.clsReportCriteria With {.reportMode = mode, .reportType = ZallaLix.clsReportCriteria.eReportType.eShort,
            .ReportName = name, .TabSet = tabs, .ReportCriteriaStored = True}, False)
    End Sub

    Private Sub commandManager_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles commandManager.CommandClick
        Dim view As ContentViewControl = CurrentContentView
        Dim team As String
        Try
            Select Case e.Command.Key
                Case cmdPrintPreview.Key
                    If TypeOf view Is CalculatorView Then
                        view.PrintCalculator()
                    ElseIf view IsNot Nothing AndAlso view.Printable Then
                        view.PrintPreview(Me, mCurrentFolder.FolderEntity)
                    End If
                Case cmdPrint.Key
                    If TypeOf view Is CalculatorView Then
                        view.PrintCalculator()
                    ElseIf view IsNot Nothing AndAlso view.Printable Then
                        Using dialog As New PrintDialog With {.Document = view.GetPrintDoc()}
                            ' Mono's print preview leaves its own print controller on the document, which would print into the preview.
                            dialog.Document.PrintController = New System.Drawing.Printing.StandardPrintController
                            If dialog.ShowDialog(Me) = DialogResult.OK Then dialog.Document.Print()
                        End Using
                    End If
                Case cmdExportToExcel.Key
                    If view IsNot Nothing Then view.ExportViewToExcel()
                Case cmdChangePassword.Key
                    Dim changePass As New frmChangePassword
                    changePass.ShowDialog()
                Case cmdExit.Key
                    Me.Close()

                Case cmdShowFields.Key
                    If TypeOf view Is GridEXView Then
                        Dim fields As New frmShowFields
                        fields.ShowDialog(CType(view, GridEXView).GridEX, Me)
                    End If
                Case cmdShowUnapproved.Key
                    showUnapproved = Not showUnapproved
                    cmdShowUnapproved.IsChecked = showUnapproved
                    If mCurrentFolder IsNot Nothing Then mCurrentFolder.Load()

                Case cmdFindBuyers.Key
                    CPReverseSearchForm.OpenForm(FenriLio.Enums.eABookProfileTypes.eBuyer)
                Case cmdFindInvestors.Key
                    CPReverseSearchForm.OpenForm(FenriLio.Enums.eABookProfileTypes.eInvestor)
                Case cmdFindLenders.Key
                    CPReverseSearchForm.OpenForm(FenriLio.Enums.eABookProfileTypes.eLender)
                Case cmdFindTenants.Key
                    CPReverseSearchForm.OpenForm(FenriLio.Enums.eABookProfileTypes.eTenant)
                Case cmdFindTransactions.Key
                    PropertyDealSearchForm.OpenForm()
                Case cmdProfileWizard.Key
                    frmProfileWizard.OpenForm()
                Case cmdDuplicateContacts.Key
                    Dim duplicates As New DuplicateContactList
                    duplicates.OpenForm()
                Case cmdImportFromExcel.Key
                    ExcelImportForm.OpenForm()
                Case cmdAssignLeads.Key
                    LeadAssignmentForm.OpenForm()
                Case cmdMyLeads.Key
                    DisplayDialogForm(New LeadsForm)
                Case cmdEmailDocProcess.Key
                    EmailDocProcess.OpenForm()
                Case cmdOutlookContacts.Key
                    OutlookContactsForm.OpenForm()
                Case cmdImportAppointments.Key
                    OutlookAppointmentsForm.OpenForm(OutlookAppointmentsForm.eMode.eImporting)
                Case cmdExportAppointments.Key
                    OutlookAppointmentsForm.OpenForm(OutlookAppointmentsForm.eMode.eExporting)
                Case cmdSyncAppointments.Key
                    OutlookAppointmentsForm.OpenForm(OutlookAppointmentsForm.eMode.eSynching)
                Case cmdImportToDos.Key
                    OutlookAppointmentsForm.OpenForm(OutlookAppointmentsForm.eMode.eImportTodo)
                Case cmdExportToDos.Key
                    OutlookAppointmentsForm.OpenForm(OutlookAppointmentsForm.eMode.eExportTodo)
                Case cmdSyncToDos.Key
                    OutlookAppointmentsForm.OpenForm(OutlookAppointmentsForm.eMode.eSyncTodo)
                Case cmdContactReport.Key
                    OpenReport(ZallaLix.clsReportCriteria.eReportMode.eContact, ZallaLix.clsReportCriteria.eReportNames.eContactsShort, "0,2,3,4,11,12")
                Case cmdPropertyReport.Key
                    OpenReport(ZallaLix.clsReportCriteria.eReportMode.eProperty, ZallaLix.clsReportCriteria.eReportNames.ePropertyShort, "0,1,2,3,4,5,6,8,12")
                Case cmdTransactionReport.Key
                    OpenReport(ZallaLix.clsReportCriteria.eReportMode.eDeal, ZallaLix.clsReportCriteria.eReportNames.eTransDealByDeal, "0,1,2,3,4,5,6,7,8,12")

                Case cmdAdminOptions.Key
                    frmAdmin.OpenForm()
                Case cmdUserAccounts.Key
                    UserAccountsForm.OpenForm()
                Case cmdSecurity.Key
                    SetMouseCursorHourGlass()
                    SecurityRightsForm.OpenForSecurityLevel()
                Case cmdCompanyDocs.Key
                    DocumentCompanyMainForm.OpenForm()
                Case cmdDocumentTemplates.Key
                    team = TemplateTeam("document")
                    If team IsNot Nothing Then DocumentTemplatesSetupForm.OpenForm(team)
                Case cmdEmailTemplates.Key
                    team = TemplateTeam("email")
                    If team IsNot Nothing Then frmEmailTemplate.OpenForm(team)
                Case cmdActionPlanTemplates.Key
                    team = TemplateTeam("action plan")
                    If team IsNot Nothing Then frmAdminActionTypes.OpenForm(team)
                Case cmdChangeTeam.Key
                    Dim teams As New ISAdminForm
                    teams.OpenForm()

                Case cmdSRHelp.Key
                    System.Windows.Forms.Help.ShowHelp(Me, FenriLio.PublicVariables.locations.Help & "\TalneVio Pro Help.chm")
                Case cmdAbout.Key
                    Dim frm As New frmAbout
                    frm.ShowDialog(Me)
                Case cmdUpgrades.Key
                    Dim frm As New frmAddUsers
                    frm.OpenFormForUpgrades()

                Case Else
                    If mFolderViews.ContainsKey(e.Command.Key) Then ShowFolderView(mFolderViews(e.Command.Key))
            End Select
        Catch ex As Exception
            HandleError(ex, "", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' The session check: a session ended by another login of the same user (its row is gone) ends
    ''' this program.
    ''' </summary>
    Private Sub sessionTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles sessionTimer.Tick
        If DontDoTimerChecks Then Return
        Try
            If (New SRBusinessLogic.SRBLUserSecurity).CheckSession(sessionID) = "" Then
                sessionTimer.Stop()
                Dim terminate As New frmTerminateSession
                terminate.OpenForm("terminate session")
                Application.Exit()
                EndProgram()
            End If
        Catch ex As Exception
            HandleError(ex, "", False, False)
        End Try
    End Sub
#End Region

#Region "Open Windows and Dialogs"
    ''' <summary>
    ''' Registers an open record window, found again by CheckIfOpen through its UniqueCode.
    ''' </summary>
    Public Sub AddToArray(ByVal f As Form)
        If Not mOpenForms.Contains(f) Then mOpenForms.Add(f)
    End Sub

    Public Sub RemoveFromArray(ByVal uniqueCode As Integer, ByVal f As Form)
        mOpenForms.Remove(f)
    End Sub

    ''' <summary>
    ''' Whether a window of the given type is open for the record; if so it is handed back in f.
    ''' </summary>
    Public Function CheckIfOpen(ByVal uniqueCode As Integer, ByRef f As Object, ByVal formTypeName As String) As Boolean
        For Each openForm As Form In mOpenForms
            If openForm.GetType.Name = formTypeName AndAlso Not openForm.IsDisposed AndAlso CObj(openForm).UniqueCode = uniqueCode Then
                f = openForm
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Shows a dialog over the main window and waits until it is closed.
    ''' </summary>
    Public Function DisplayDialogForm(ByVal f As Form) As DialogResult
        mDialogForms.Add(f)
        SetMouseCursorDefault()
        Try
            Return f.ShowDialog(Me)
        Finally
            mDialogForms.Remove(f)
        End Try
    End Function

    ''' <summary>
    ''' Called by a dialog as it closes (the last one shown when f is Nothing); once no dialog is
    ''' left the main window takes the focus back.
    ''' </summary>
    Public Sub CloseDialogForm(Optional ByVal f As Form = Nothing)
        If f Is Nothing AndAlso mDialogForms.Count > 0 Then f = mDialogForms(mDialogForms.Count - 1)
        If f IsNot Nothing Then mDialogForms.Remove(f)
        SetMouseCursorDefault()
        If mDialogForms.Count = 0 AndAlso Me.Visible Then Me.Activate()
    End Sub
#End Region

    ''' <summary>
    ''' Closing the window saves the layout file, then ends the program and its session; the first
    ''' start (no layout file read yet) closes the window before its loop runs, and restarts the
    ''' program itself. (Mono's Application.MessageLoop reads False once any dialog has been shown,
    ''' so the program went on running in TheMain's last Application.Run.)
    ''' </summary>
    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            TalneVioApp.SaveAppSettings()
        Catch ex As Exception
            HandleError(ex, "", False, False)
        End Try
        If TalneVioApp.ReadSettingsFromDS Then TalneVioApp.ab.EndApplication()
    End Sub

End Class
