''' <summary>
''' Runs a wizard that exports data from this installation to another server installation, driving a
''' hidden-tab control with Next, Previous and Exit buttons. ValidateTab checks the current page and
''' picks the target. SetTab moves there, recording the way back. InitializeTab starts the export
''' when the exporting page opens. Events raised by objExport then update the progress bar and
''' labels, set the processing flag read by Exit, and move the wizard to the finish page. The two
''' config fields are filled on the config-file page and reused by the credentials check and the
''' export.
''' </summary>
Public Class SRToSRExportForm

#Region "objects"

    ''' <summary>
    ''' Every progress, error and completion event that updates this form comes from this object.
    ''' </summary>
    Protected WithEvents objExport As New SRVB6DataImport.SRToSRDataExport
    ''' <summary>
    ''' ProcessingExportSet scales progress to 0–100, so this maximum must stay 100 for the bar to
    ''' fill exactly.
    ''' </summary>
    Protected Const PROGRESSBAR_MAX As Integer = 100
    ''' <summary>
    ''' Set by InitializedExport and cleared by FinishedAllExports; cmdExit reads it to decide
    ''' whether to ask before cancelling.
    ''' </summary>
    Dim processing As Boolean
    Dim newconfiginfo As SRVB6DataImport.Global.Functions.Config.clsConfigInfo
    Dim oldconfiginfo As SRVB6DataImport.Global.Functions.Config.clsConfigInfo

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Wizard Pages"

    ''' <summary>
    ''' The values are compared directly with tabWizard.SelectedIndex, so they must match the order
    ''' of the tab pages.
    ''' </summary>
    Private Enum eWizardPages
        eStart = 0
        eChooseSRConfigFile = 1
        eEnterUserNameAndPassword = 2
        eUserNameAndPasswordValidated = 3
        eExporting = 4
        eFinish = 5
    End Enum

#End Region

#Region "Wizard Methods"

    ''' <summary>
    ''' Checks three gates in order and stops at the first failure: Basic level, then a decrypted
    ''' Demo value other than "full", then an inactive license.
    ''' </summary>
    Public Shared Sub OpenForm()

        If ZallaLix.clsSYSATRAGlobal.SoftwareLevel = Global.FenriLio.Enums.eSoftwareLevel.eBasic Then
            Global.TalneVio.Global.MsgBoxes.StandardError("Your can not use this feature since you have the Basic version.  Please upgrade to Pro first.", "TalneVio")
            Exit Sub
        End If

        'is this pro and is this the full version?
        Dim objcrypto As New RalneTo.SRCCrypto
        Dim ssql As String = "SELECT Demo FROM tblLicense"
        If objcrypto.Decrypt(Global.TalneVio.Global.Functions.Data.GetDataFromSql(ssql)) <> "full" Then
            Global.TalneVio.Global.MsgBoxes.StandardError("Your can not use this feature since you have a Demo version.  Please upgrade to the full version of Pro first.", "TalneVio")
            Exit Sub
        End If

        'is the license active?
        ssql = "SELECT Active FROM tblLicense"
        If Global.FenriLio.Functions.DataFormat.GetBooleanFromString(Global.TalneVio.Global.Functions.Data.GetDataFromSql(ssql)) = False Then
            Global.TalneVio.Global.MsgBoxes.StandardError("Your can not use this feature since your license is not active.", "TalneVio")
            Exit Sub
        End If

        Dim wizardform As New SRToSRExportForm
        ' Tabs are hidden so pages can change only through SetTab.
        wizardform.tabWizard.ShowTabs = False
        Global.TalneVio.TalneVioApp.MainForm.DisplayDialogForm(wizardform)
    End Sub

#End Region

#Region "Progress Bar"

    Sub StartProgressBar()
        With progressBar
            .Minimum = 0
            .Maximum = PROGRESSBAR_MAX
            .Visible = True
            .Value = 0
        End With
    End Sub
    ''' <summary>
    ''' Sets the value to its maximum before hiding the bar, so the next StartProgressBar starts
    ''' from a known state.
    ''' </summary>
    Sub EndProgressBar()

        With progressBar
            .Value = .Maximum
            .Visible = False
        End With

    End Sub
#End Region

#Region "Wizard Events"

    Private Sub objExport_FinishedExportSet() Handles objExport.FinishedExportSet
        EndProgressBar()
    End Sub

    ''' <summary>
    ''' Each export set restarts the bar at zero; ProcessingExportSet then scales against that set's
    ''' own total.
    ''' </summary>
    Private Sub objExport_BeginningExportSet(ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objExport.BeginningExportSet
        StartProgressBar()
        lblExportStatusTitle.Text = StatusCaption
        lblExportStatusTitle.Update()

        ' DoEvents lets pending messages, such as label repaints and a Cancel click, run between
        ' export steps.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub objExport_InitializedExport() Handles objExport.InitializedExport
        processing = True
        StartProgressBar()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub objExport_FinishedAllExports() Handles objExport.FinishedAllExports
        processing = False
        lblExportStatusTitle.Text = ""
        lblExportStatus.Text = ""
        System.Windows.Forms.Application.DoEvents()

        ' eFinish follows eExporting, so this is the only path to the last page after an export
        ' starts.
        SetTab(eWizardPages.eFinish, True)
    End Sub
    Private Sub objExport_ProcessingExportSet(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objExport.ProcessingExportSet
        ' The result is converted to the Integer Value, for example Count 25 of TotalCount 200
        ' gives 12.5, stored as 12.
        progressBar.Value = (Count / TotalCount) * 100
        lblExportStatus.Text = StatusCaption
        lblExportStatus.Update()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub objExport_ExportError(ByVal errmsg As String) Handles objExport.ExportError
        Global.TalneVio.Global.MsgBoxes.StandardError(errmsg, "TalneVio")
        ' Disposing here can interrupt the Next click that started the export; cmdNext ignores the
        ' resulting "disposed" errors.
        Me.Dispose()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        If processing = True Then
            ' Only Yes cancels; No or Cancel leaves the export running and the form open.
            If Global.TalneVio.Global.MsgBoxes.StandardQuestion("Are you sure you want to cancel?", vbYesNoCancel + vbQuestion, "Cancel?") = MsgBoxResult.Yes Then
                Me.objExport.CancelProcessing()
                Me.Close()
                Me.Dispose()
            End If
        Else
            Me.Close()
            Me.Dispose()
        End If

    End Sub
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Try
            If Len(txtFileName.Text) > 0 Then
                ' An invalid preset path is ignored, and the dialog opens at its default location.
                Try
                    fbd.SelectedPath = txtFileName.Text
                Catch ex As Exception
                End Try
            End If
            fbd.ShowDialog()
            ' The dialog result is not checked, so closing the dialog writes back whatever
            ' SelectedPath holds, normally the preset path.
            txtFileName.Text = fbd.SelectedPath
        Catch ioe As System.IO.IOException
            ' IO errors go back to the caller with the same message; all other errors are handled
            ' here and not rethrown.
            Throw New System.IO.IOException(ioe.Message)
        Catch ex As Exception
            Global.TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
        End Try
    End Sub

#End Region

#Region "Button Click Events"

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' Tag holds the index of the page this one was entered from; an empty Tag gives Val("") =
        ' 0, the start page.
        SetTab(Val(tabWizard.TabPages(tabWizard.SelectedIndex).Tag & ""), False)
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            SetTab(ValidateTab(tabWizard.SelectedIndex), True)
        Catch ex As Exception
            ' Messages containing "disposed" are swallowed because ExportError or Exit may dispose
            ' the form while this call is still running.
            If LCase(ex.Message) Like "*disposed*" Then
            Else
                Global.TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
            End If
        End Try
    End Sub

#End Region

#Region "Tab Navigation"

    Private Sub SetTab(ByVal pageIndex As Integer, ByVal movingforward As Boolean)

        ' When validation fails, ValidateTab returns the current index, and this early exit keeps
        ' the wizard on that page.
        If tabWizard.SelectedIndex = pageIndex Then Exit Sub
        ' Only forward moves record the origin, so Previous retraces the path actually taken. For
        ' example, going from page 1 to 2 stores 1 in page 2's Tag.
        If movingforward = True Then tabWizard.TabPages(pageIndex).Tag = tabWizard.SelectedIndex
        tabWizard.SelectedIndex = pageIndex
        If tabWizard.SelectedIndex = 0 Then
            cmdPrevious.Enabled = False
        Else
            cmdPrevious.Enabled = True
        End If
        If tabWizard.SelectedIndex = tabWizard.TabPages.Count - 1 Then
            cmdNext.Enabled = False
        Else
            cmdNext.Enabled = True
        End If
        Me.tabWizard.Refresh()
        InitializeTab()
        Me.tabWizard.Focus()

    End Sub

    ''' <summary>
    ''' Early Returns give back pageIndex unchanged, meaning stay. Falling through the Select adds
    ''' one, and pages with no Case always advance.
    ''' </summary>
    Private Function ValidateTab(ByVal pageIndex As Integer, Optional ByVal msg As Boolean = True) As Integer
        Dim nextPageIndex As Integer = pageIndex

        Select Case pageIndex

            Case eWizardPages.eChooseSRConfigFile
                If txtFileName.Text = "" Then
                    Global.TalneVio.Global.MsgBoxes.StandardWarning("You must enter the server location of TalneVio.", "Missing Info")
                    cmdBrowse.Focus()
                    Return nextPageIndex
                End If
                ' The chosen folder must hold bin\SRConfig.xml. For example, D:\Srv becomes
                ' D:\Srv\bin\SRConfig.xml.
                Dim sFileSpecification As String = txtFileName.Text & "\bin\SRConfig.xml"

                If Not Global.FenriLio.Functions.Document.FileExists(sFileSpecification) Then
                    Global.TalneVio.Global.MsgBoxes.StandardWarning("Invalid server location of TalneVio.  Please correct.", "Invalid Info")
                    cmdBrowse.Focus()
                    Return nextPageIndex
                End If

                ' Old config comes from this application's own config path, new config from the
                ' chosen server; both fields are needed later by CheckUserCredentials and the
                ' export specs.
                Dim _oldconfiginfo As SRVB6DataImport.Global.Functions.Config.clsConfigInfo = SRVB6DataImport.Global.Functions.Config.GetConfigInfo(Global.TalneVio.Global.Functions.Config.m_ConfigFilePath)
                oldconfiginfo = _oldconfiginfo


                Dim _newconfiginfo As SRVB6DataImport.Global.Functions.Config.clsConfigInfo = SRVB6DataImport.Global.Functions.Config.GetConfigInfo(txtFileName.Text & "\bin\SRConfig.xml")
                newconfiginfo = _newconfiginfo

                If SRVB6DataImport.SRToSRDataExport.CheckDBVersion(_oldconfiginfo, _newconfiginfo) = False Then
                    Return nextPageIndex
                End If

            Case eWizardPages.eEnterUserNameAndPassword
                If txtUserID.Text = "" Then
                    MsgBox("You must enter a username!", MsgBoxStyle.Exclamation, "Missing Info")
                    txtUserID.Focus()
                    Return nextPageIndex
                End If
                If txtPassword.Text = "" Then
                    MsgBox("You must enter a password!", MsgBoxStyle.Exclamation, "Missing Info")
                    txtPassword.Focus()
                    Return nextPageIndex
                End If

                ' A rejected login keeps the wizard on this page.
                If SRVB6DataImport.SRToSRDataExport.CheckUserCredentials(oldconfiginfo, newconfiginfo, txtUserID.Text, txtPassword.Text) = False Then

                    Return nextPageIndex
                End If

        End Select

        ' A case may set nextPageIndex to jump to another page. Otherwise the wizard moves to the next
        ' page.
        If nextPageIndex = pageIndex Then 'not a jump.  move to next tab.
            nextPageIndex = pageIndex + 1
        End If
        Return nextPageIndex

    End Function

    Private Function InitializeTab()

        Select Case tabWizard.SelectedIndex

            ' Navigation is disabled here, so after this point the export events decide the next
            ' page.
            Case eWizardPages.eExporting
                'export the data
                Me.cmdPrevious.Enabled = False
                Me.cmdNext.Enabled = False
                Me.cmdExit.Text = "Cancel"

                Dim Specs As New SRVB6DataImport.SRToSRDataExport.clsSRExportSpecifications
                Specs.newconfiginfo = newconfiginfo
                Specs.oldconfiginfo = oldconfiginfo
                Specs.NewUserLogin = txtUserID.Text
                objExport.ExportRealEstate2002(Specs)

            Case eWizardPages.eFinish
                Me.cmdExit.Visible = False
                Me.cmdPrevious.Visible = False
                Me.cmdNext.Visible = False

        End Select

    End Function

#End Region

#Region "Finishing Process"

    ''' <summary>
    ''' Close raises the Closed handler below, which restarts the application.
    ''' </summary>
    Private Sub cmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' This runs on every close, including Cancel before any export. It starts a new
    ''' TalneVio.exe from the application path and ends this instance.
    ''' </summary>
    Private Sub SRToSRExportForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The new process is started before the main form closes and the application ends.
        System.Diagnostics.Process.Start(Global.FenriLio.Functions.App.GetAppPath() & "TalneVio.exe")
        Global.TalneVio.TalneVioApp.MainForm.Close()
        Global.TalneVio.TalneVioApp.ab.EndApplication()
    End Sub

#End Region

End Class
