''' <summary>
''' Shows a progress window for moving appointments or to-dos between this program and Outlook, in
''' one of six directions picked by the mode enum. OpenForm sets the caption and mode, shows the
''' window, then starts the matching operation on one of two helper objects. Both helpers raise the
''' same three events: initialized, item processed and finished. The handlers for those events drive
''' the status label and progress bar, track whether work is running, and close the form once work
''' finishes. Cancel and closing use the stored mode to decide which helper to stop.
''' </summary>
Public Class OutlookAppointmentsForm

    Public Enum eMode
        eImporting
        eExporting
        eSynching
        eImportTodo
        eExportTodo
        eSyncTodo
    End Enum

    Private WithEvents objOutlook As New [Global].Functions.OutlookAppointments
    Private WithEvents objOutlookToDos As New [Global].Functions.OutlookToDos


    ''' <summary>
    ''' Set True by either InitializedProcess handler and False by either FinishedProcess handler.
    ''' Closing reads it to decide whether a running operation must be cancelled first.
    ''' </summary>
    Dim processing As Boolean

    ''' <summary>
    ''' Assigned once by OpenForm. The first three values route cancel and close to the appointment
    ''' helper; every other value routes them to the to-do helper.
    ''' </summary>
    Private OpenMode As eMode

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Shared Sub OpenForm(ByVal MyOpenMode As Global.TalneVio.OutlookAppointmentsForm.eMode)
        Dim frm As New OutlookAppointmentsForm
        frm.OpenMode = MyOpenMode
        If MyOpenMode = eMode.eExporting Or MyOpenMode = eMode.eImporting Or MyOpenMode = eMode.eSynching Then
            frm.Text = "Synchronizing Outlook Appointments"
        Else
            frm.Text = "Synchronizing Outlook ToDos"
        End If

        ' The form is shown before the work starts because every progress handler skips UI updates
        ' while the form is not visible.
        frm.Show()
        If MyOpenMode = eMode.eExporting Then
            frm.objOutlook.ExportSRAppointments()
        ElseIf MyOpenMode = eMode.eImporting Then
            frm.objOutlook.ImportOutlookAppointments()
        ElseIf MyOpenMode = eMode.eSynching Then
            frm.objOutlook.SynchAppointmentsWithOutlook(True, True)
        ElseIf MyOpenMode = eMode.eImportTodo Then
            frm.objOutlookToDos.ImportOutlookTodos()
        ElseIf MyOpenMode = eMode.eExportTodo Then
            frm.objOutlookToDos.ExportSRTodos()
        ElseIf MyOpenMode = eMode.eSyncTodo Then
            frm.objOutlookToDos.SynchronizeOutlookTodos(True, True)
        End If
    End Sub

    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        ' The three buttons differ only in the flag pair they pass: import uses True, False;
        ' export uses False, True; synchronize uses both True.
        objOutlook.SynchAppointmentsWithOutlook(True, False)
    End Sub

    Private Sub cmdSynchronize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSynchronize.Click
        objOutlook.SynchAppointmentsWithOutlook(True, True)
    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        objOutlook.SynchAppointmentsWithOutlook(False, True)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Unlike closing, this cancels whether or not work is in progress, then disposes the form.
        If OpenMode = eMode.eExporting Or OpenMode = eMode.eImporting Or OpenMode = eMode.eSynching Then
            objOutlook.CancelProcessing()
        Else
            objOutlookToDos.CancelProcessing()
        End If

        Me.Dispose()
    End Sub

    Private Sub OutlookAppointmentsForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If processing Then
            If OpenMode = eMode.eExporting Or OpenMode = eMode.eImporting Or OpenMode = eMode.eSynching Then
                objOutlook.CancelProcessing()
            Else
                objOutlookToDos.CancelProcessing()
            End If
        End If
        ' References are cleared after Dispose so the form no longer holds the helpers, and their
        ' WithEvents handlers are detached.
        Me.Dispose()

        objOutlook = Nothing
        objOutlookToDos = Nothing

    End Sub

    Private Sub objOutlook_InitializedProcess(ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objOutlook.InitializedProcess
        processing = True
        If Me.Visible Then
            Me.lblStatus.Visible = True
            Me.lblStatus.Text = StatusCaption
            Me.ProgressBar1.Visible = True
            Me.ProgressBar1.Value = 0
            ' The bar always runs from 0 to 100 however many items there are. ProcessedItem scales
            ' each count into that range.
            Me.ProgressBar1.Maximum = PROGRESSBARMAX
            Application.DoEvents()
        End If

    End Sub

    Private Sub EnableDisableCommands(ByVal enable As Boolean)
        ' While the form is hidden, nothing changes. The synchronize button is hidden rather than
        ' disabled.
        If Me.Visible Then
            Me.cmdSynchronize.Visible = enable
            Me.cmdImport.Enabled = enable
            Me.cmdExport.Enabled = enable

            Application.DoEvents()
        End If
    End Sub

    Private Sub objOutlook_ProcessedItem(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objOutlook.ProcessedItem
        If Me.Visible Then
            ' Count / TotalCount is Double division, so a zero total would give an infinite or NaN
            ' value that CInt cannot convert. Example: Count 25 of 200 gives 0.125 * 100 = 12.5,
            ' which CInt rounds to even, giving 12.
            If Not TotalCount = 0 Then
                ProgressBar1.Value = CInt((Count / TotalCount) * ProgressBar1.Maximum)
                Application.DoEvents()
            End If
        End If
    End Sub

    Const PROGRESSBARMAX As Integer = 100


    Private Sub objOutlook_FinishedProcess() Handles objOutlook.FinishedProcess
        processing = False
        If Me.Visible Then
            ProgressBar1.Value = ProgressBar1.Maximum
            Me.ProgressBar1.Visible = True
            Me.lblStatus.Visible = True
            ' Only the three appointment modes get a completion message. Any other mode keeps the
            ' caption from InitializedProcess.
            Select Case OpenMode
                Case eMode.eExporting
                    Me.lblStatus.Text = "Export Complete"
                Case eMode.eImporting
                    Me.lblStatus.Text = "Import Complete"
                Case eMode.eSynching
                    Me.lblStatus.Text = "Synchronization Complete"
            End Select
            Application.DoEvents()
            ' Closing raises the Closing handler; processing is already False here, so no cancel
            ' is sent.
            Me.Close()
        End If
    End Sub

    Private Sub objOutlookToDos_FinishedProcess() Handles objOutlookToDos.FinishedProcess
        processing = False
        If Me.Visible Then
            ProgressBar1.Value = ProgressBar1.Maximum
            Me.ProgressBar1.Visible = True
            Me.lblStatus.Visible = True
            Select Case OpenMode
                ' Appointment modes are matched too, but FinishedProcess on this helper is only
                ' expected after OpenForm starts a to-do mode.
                Case eMode.eExporting, eMode.eExportTodo
                    Me.lblStatus.Text = "Export Complete"
                Case eMode.eImporting, eMode.eImportTodo
                    Me.lblStatus.Text = "Import Complete"
                Case eMode.eSynching, eMode.eSyncTodo
                    Me.lblStatus.Text = "Synchronization Complete"
            End Select
            Application.DoEvents()
            Me.Close()
        End If
    End Sub

    Private Sub objOutlookToDos_InitializedProcess(ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objOutlookToDos.InitializedProcess
        processing = True
        If Me.Visible Then
            lblStatus.Visible = True
            lblStatus.Text = StatusCaption
            ProgressBar1.Visible = True
            ProgressBar1.Value = 0
            ProgressBar1.Maximum = PROGRESSBARMAX
            Application.DoEvents()
        End If


    End Sub

    Private Sub objOutlookToDos_ProcessedItem(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objOutlookToDos.ProcessedItem
        If Me.Visible Then
            If Not TotalCount = 0 Then
                ' Uses the same 0 to 100 scaling and zero-total guard as the appointment handler.
                ProgressBar1.Value = CInt((Count / TotalCount) * ProgressBar1.Maximum)
                Application.DoEvents()
            End If
        End If
    End Sub

End Class
