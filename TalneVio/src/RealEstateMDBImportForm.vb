''' <summary>
''' Runs a tab-based wizard that either lists earlier RealEstate.mdb imports or collects options and
''' starts a new import from a chosen RealEstate.mdb file. The Next and Previous buttons both go
''' through SetTab. When moving forward, SetTab records the page it came from in the target page's
''' Tag so Previous can return there, then calls InitializeTab to act on the new page. Reaching page
''' 3 builds the import settings from the option buttons and starts the import object, whose events
''' drive the progress bar, the status labels and the processing flag. FinishedAllImports moves the
''' wizard to the last page, while ImportError disposes the form.
''' </summary>
Public Class RealEstateMDBImportForm
    Inherits SRCustomControls.SRForm
    ''' <summary>
    ''' Tab headers are hidden so pages change only through the buttons. The history is loaded
    ''' before the form is shown, because an empty history skips the start page.
    ''' </summary>
    Public Shared Sub OpenForm()
        Dim frm As New RealEstateMDBImportForm
        frm.tabWizard.ShowTabs = False
        frm.RefreshPreviousImportList()
        TalneVioApp.MainForm.DisplayDialogForm(frm)
    End Sub
#Region "Variable Definitions"
    ''' <summary>
    ''' These values are passed to SetTab as tab indices, but ValidateTab, InitializeTab and SetTab
    ''' also test the raw numbers 0 to 4, so reordering the tabs means changing both.
    ''' </summary>
    Private Enum eWizardPages
        eStart = 0
        eViewPreviousImports = 1
        eImportOptions = 2
        eImporting = 3
        eFinish = 4
    End Enum

    ''' <summary>
    ''' ProcessingImportSet scales progress with a literal 100, so this must stay equal to it.
    ''' </summary>
    Protected Const PROGRESSBAR_MAX As Integer = 100
    Protected WithEvents objImport As New SRVB6DataImport.SRVB6DataImport
    ''' <summary>
    ''' This is True from InitializedImport until FinishedAllImports. While it is set, cmdExit asks
    ''' before cancelling the import.
    ''' </summary>
    Private processing As Boolean
#End Region

#Region "Previous Imports"
    ''' <summary>
    ''' HiddenUC is selected for the grid but not read here. With no rows, page 0 is hidden and the
    ''' wizard jumps to the options page, storing 0 in page 2's Tag. SetTab then disables Previous
    ''' on page 2, so the hidden page cannot be reached.
    ''' </summary>
    Protected Sub RefreshPreviousImportList()
        Dim strSql As String
        strSql = "SELECT " & _
                      "RealEstateMDBImportUC AS HiddenUC, " & _
                      "RealEstateMDBImportDateTime AS [Date], " & _
                      "RealEstateMDBImportUserLogin_FK AS [User], " & _
                      "RealEstateMDBImportSourceFileName AS [Source File] " & _
                 "FROM tblRealEstateMDBImports ORDER BY RealEstateMDBImportDateTime DESC"

        Global.TalneVio.Global.Functions.GridEx.FillGridExWithSql(Me.gexImports, _
                                strSql, True, True, True, _
                                False, True, False, _
                                False, False, False)

        If Me.gexImports.RowCount = 0 Then
            Me.tabWizard.TabPages(0).Visible = False
            SetTab(eWizardPages.eImportOptions, True)
        End If

        Me.lblImportedCount.Text = Me.gexImports.RowCount & " Import(s)"

    End Sub

#End Region

#Region "Progress Bar"
    ''' <summary>
    ''' This resets to 0 both when the import starts and at each BeginningImportSet, so the bar
    ''' tracks one set at a time.
    ''' </summary>
    Public Sub StartProgressBar()
        progressBar.Minimum = 0
        progressBar.Maximum = PROGRESSBAR_MAX
        progressBar.Visible = True
        progressBar.Value = 0
    End Sub
    Public Sub EndProgressBar()
        progressBar.Value = progressBar.Maximum
        progressBar.Visible = False
    End Sub

#End Region

#Region "Import Object"
    Private Sub objImport_FinishedImportSet() Handles objImport.FinishedImportSet
        EndProgressBar()
    End Sub
    ''' <summary>
    ''' DoEvents lets pending repaints and clicks be handled during a long import, so the caption
    ''' shows and cmdExit stays usable.
    ''' </summary>
    Private Sub objImport_BeginningImportSet(ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objImport.BeginningImportSet
        StartProgressBar()
        lblImportStatusTitle.Text = StatusCaption
        lblImportStatusTitle.Update()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub objImport_InitializedImport() Handles objImport.InitializedImport
        processing = True
        StartProgressBar()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub objImport_FinishedAllImports() Handles objImport.FinishedAllImports
        processing = False
        lblImportStatusTitle.Text = ""
        lblImportStatus.Text = ""
        System.Windows.Forms.Application.DoEvents()
        SetTab(eWizardPages.eFinish, True)
    End Sub

    ''' <summary>
    ''' Count 25 of TotalCount 200 gives 0.125 * 100 = 12.5, which the implicit conversion to
    ''' Integer rounds to 12 by banker's rounding.
    ''' </summary>
    Private Sub objImport_ProcessingImportSet(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objImport.ProcessingImportSet
        progressBar.Value = (Count / TotalCount) * 100
        lblImportStatus.Text = StatusCaption
        lblImportStatus.Update()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Disposing here ends the wizard without reaching the finish page. cmdNext_Click ignores the
    ''' resulting "disposed" exceptions.
    ''' </summary>
    Private Sub objImport_ImportError(ByVal errmsg As String) Handles objImport.ImportError
        Global.TalneVio.Global.MsgBoxes.StandardError(errmsg, "TalneVio")
        Me.Dispose()
    End Sub
#End Region

#Region "Navigation"
    ''' <summary>
    ''' While an import is running, only a Yes answer cancels and closes. No or Cancel leave both
    ''' the import and the form open.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        If processing Then
            If Global.TalneVio.Global.MsgBoxes.StandardQuestion("Are you sure you want to cancel?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Cancel?") = MsgBoxResult.Yes Then
                objImport.CancelProcessing()
                Me.Close()
                Me.Dispose()
            End If
        Else
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The filter lists only files named RealEstate.mdb. A cancelled dialog leaves FileName empty,
    ''' and the text box keeps its old value.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim frm As New OpenFileDialog
        frm.InitialDirectory = Global.FenriLio.PublicVariables.locations.Backups & "\"
        frm.Multiselect = False
        frm.Filter = "RealEstate DB (*.mdb)|RealEstate.mdb"
        frm.Title = "Select RealEstate.mdb to Import Data From"
        frm.ShowDialog()
        If Not frm.FileName = "" Then
            Me.txtFileName.Text = frm.FileName
        End If
    End Sub

    Private Sub RealEstateMDBImportForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The displayed path matches docpath plus docimportfolder, which InitializeTab sends to
        ' the import. txtPath itself is never read back.
        txtPath.Text = Global.FenriLio.PublicVariables.locations.Documents & "\Transferred"
    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' This returns to the index SetTab stored in the current page's Tag. Appending "" and
        ' calling Val turn a missing Tag into 0, the start page. Passing False keeps the earlier
        ' page's Tag intact.
        SetTab(Val(Me.tabWizard.TabPages(Me.tabWizard.SelectedIndex).Tag & ""), False)
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            ' The import starts synchronously inside this call (ValidateTab to SetTab to
            ' InitializeTab). If ImportError disposes the form mid-call, later control access can
            ' raise exceptions whose message contains "disposed", and those are silently skipped.
            SetTab(ValidateTab(Me.tabWizard.SelectedIndex), True)
        Catch ex As Exception
            If Not LCase(ex.Message) Like "*disposed*" Then
                Global.TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Calling this with the current page does nothing, so Tags and buttons stay as they are.
    ''' </summary>
    Private Sub SetTab(ByVal pageIndex As Integer, ByVal movingforward As Boolean)
        If tabWizard.SelectedIndex = pageIndex Then Exit Sub

        If movingforward Then
            tabWizard.TabPages(pageIndex).Tag = tabWizard.SelectedIndex
        End If

        tabWizard.SelectedIndex = pageIndex

        ' Previous is off on page 0, and also on page 2 when the history is empty, since the start
        ' page is hidden then.
        If tabWizard.SelectedIndex = 0 Then
            cmdPrevious.Enabled = False
        ElseIf tabWizard.SelectedIndex = 2 And gexImports.RowCount = 0 Then
            cmdPrevious.Enabled = False
        Else
            cmdPrevious.Enabled = True
        End If

        ' The last page disables Next. InitializeTab later hides all three buttons on that page.
        If tabWizard.SelectedIndex = tabWizard.TabPages.Count - 1 Then
            cmdNext.Enabled = False
        Else
            cmdNext.Enabled = True
        End If

        tabWizard.Refresh()

        ' InitializeTab runs after the generic button states are set, so its page-specific changes
        ' win. For example, page 1 disables Next.
        InitializeTab()

        tabWizard.Focus()
    End Sub

    ''' <summary>
    ''' Returns the index of the page to show next, or pageIndex when a check fails. msg only affects the
    ''' page 0 warning.
    ''' </summary>
    Private Function ValidateTab(ByVal pageIndex As Integer, Optional ByVal msg As Boolean = True) As Integer
        ' Trace: page 0 with optImportNew checked returns 2; page 2 with valid input returns 3.
        ' Page 1 would return 2, but Next is disabled there.
        ValidateTab = pageIndex
        Select Case pageIndex
            Case Is = 0 'start
                If optViewPreviousImports.Checked Then
                    ValidateTab = 1
                ElseIf optImportNew.Checked Then
                    ValidateTab = 2
                Else
                    If msg Then
                        Global.TalneVio.Global.MsgBoxes.StandardWarning("You must select whether you want to import new records or view previous imports.", "Missing Info")
                        optImportNew.Focus()
                    End If
                    GoTo InvalidTab
                End If
                cmdExit.Text = "Exit"
            Case Is = 1 'view prev imports
                cmdExit.Text = "Exit"
            Case Is = 2 'check properties
                If Me.txtFileName.Text = "" Then
                    Global.TalneVio.Global.MsgBoxes.StandardWarning("You must enter the path to the RealEstate.mdb file.", "Missing Info")
                    Me.cmdBrowse.Focus()
                    GoTo InvalidTab
                ElseIf Not Global.FenriLio.Functions.Document.FileExists(Me.txtFileName.Text) Or _
                        Not LCase(Me.txtFileName.Text) Like "*realestate.mdb" Then
                    Global.TalneVio.Global.MsgBoxes.StandardWarning("Invalid path to RealEstate.mdb file.  Please correct.", "Invalid Info")
                    Me.cmdBrowse.Focus()
                    GoTo InvalidTab
                ElseIf Not Me.optExtraDoNotImport.Checked And Not Me.optExtraImportToNotes.Checked And Not Me.optExtraImportAsCustomFields.Checked Then
                    Global.TalneVio.Global.MsgBoxes.StandardWarning("You must choose an option for extra fields.", "Invalid Info")
                    GoTo InvalidTab
                ElseIf Not Me.optDocsDoNotImport.Checked And _
                        Not Me.optSystemCopy.Checked And _
                        Not Me.optSystemLink.Checked And _
                        Not Me.optSystemMove.Checked And _
                        Not Me.optUserCopy.Checked Then

                    Global.TalneVio.Global.MsgBoxes.StandardWarning("You must choose an option for documents.", "Invalid Info")
                    GoTo InvalidTab

                End If

                ' From page 3 onward, the exit button reads Cancel, which matches the confirmation
                ' prompt shown while processing.
                cmdExit.Text = "Cancel"
            Case Else
                Exit Select
        End Select

        ' Page 0 has already chosen 1 or 2, and other pages advance by one. A failed check jumps
        ' past this and returns pageIndex unchanged.
        If ValidateTab = pageIndex Then
            ValidateTab = pageIndex + 1
        End If
InvalidTab:
    End Function

    Private Function InitializeTab()
        Select Case tabWizard.SelectedIndex
            Case Is = 1 'view prev imports
                cmdNext.Enabled = False
            Case Is = 3 'importing stuff from real estate mdb
                cmdPrevious.Enabled = False
                cmdNext.Enabled = False

                ' Each setting takes the first checked option in the order tested. ValidateTab has
                ' already ensured that at least one option in each group is checked.
                Dim settings As New SRVB6DataImport.SRVB6DataImport.clsVB6ImportSpecifications
                settings.DBPath = Me.txtFileName.Text
                settings.sourcefilebackuppath = Global.FenriLio.PublicVariables.locations.SourceFiles
                settings.doctemplatepath = Global.FenriLio.PublicVariables.locations.DocTemplates
                settings.UserLogin = Global.FenriLio.PublicVariables.CurrentUserID

                If Me.optExtraDoNotImport.Checked Then
                    settings.extrafieldsetting = SRVB6DataImport.SRVB6DataImport.eExtraFieldSetting.eDontAddExtraFields
                ElseIf Me.optExtraImportAsCustomFields.Checked Then
                    settings.extrafieldsetting = SRVB6DataImport.SRVB6DataImport.eExtraFieldSetting.eAddAsCustomFields
                ElseIf Me.optExtraImportToNotes.Checked Then
                    settings.extrafieldsetting = SRVB6DataImport.SRVB6DataImport.eExtraFieldSetting.eAddToNotes
                End If

                If Me.optDocsDoNotImport.Checked Then
                    settings.docimporttype = SRVB6DataImport.SRVB6DataImport.eDocImportType.eDoNotImport
                ElseIf Me.optSystemLink.Checked Then
                    settings.docimporttype = SRVB6DataImport.SRVB6DataImport.eDocImportType.eSystemHardLink
                ElseIf Me.optSystemCopy.Checked Then
                    settings.docimporttype = SRVB6DataImport.SRVB6DataImport.eDocImportType.eSystemCopy
                ElseIf Me.optSystemMove.Checked Then
                    settings.docimporttype = SRVB6DataImport.SRVB6DataImport.eDocImportType.eSystemMove
                ElseIf Me.optUserCopy.Checked Then
                    settings.docimporttype = SRVB6DataImport.SRVB6DataImport.eDocImportType.eUserCopy
                End If

                settings.docpath = Global.FenriLio.PublicVariables.locations.Documents
                settings.docimportfolder = "Transferred"

                ' Progress events arrive during this call. FinishedAllImports then calls
                ' SetTab(4), which re-enters this method for the finish page.
                objImport.ImportRealEstateMDB(settings)
            Case Is = 4 'finished
                ' Once the buttons are hidden, cmdFinish is the only way out left.
                cmdExit.Visible = False
                cmdPrevious.Visible = False
                cmdNext.Visible = False
        End Select
    End Function


    Private Sub cmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        Me.Close()
        Me.Dispose()
    End Sub
#End Region

End Class
