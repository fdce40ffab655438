' Lists the current user's email and document action entries in a grid with tick boxes, and lets
' the user preview, print or send the ticked rows. The rows are held in the EmailDocList
' DataTable. SRBLEmailDocProc fetches them using the completed/current/overdue flags and the
' DocType text from cmbType, and the radio buttons and the combo change these values and reload
' the list. Ticking rows updates column 0 of the table and three counters, which decide whether
' Preview, Print and Send are enabled. Each processing routine walks the ticked rows, resolves the
' table and record through UpdateTableAndRecordUC, acts on the row, marks its action plan
' complete, and then rebinds the grid from the in-memory table without refetching.
Imports SRBusinessLogic
Imports SRVB6DataImport
Imports FenriLio
Imports TalneVio.TalneVioApp
Imports System.Data.SqlClient
Imports Janus

Public Class EmailDocProcess
    Inherits SRCustomControls.SRForm

    ''' <summary>
    ''' Filter flags passed to GetEmailDocList. The radio handlers set at most one of them True, and
    ''' all False is what optAll sends.
    ''' </summary>
    Private OnlyCompleted, OnlyCurrent, OnlyOverdue As Boolean
    Private DocType As String
    ''' <summary>
    ''' Counts of ticked rows: all ticked rows, ticked email rows, and ticked document rows (those
    ''' whose column 5 is "Create Document"). They drive the button states, and
    ''' InitializeCountsAndCommands zeroes them.
    ''' </summary>
    Private SelectedRecords, EmailSelected, DocumentSelected As Integer
    ''' <summary>
    ''' Backing table for the grid. Column 0 holds the tick, and a processed row gets column 9 set
    ''' True and column 0 cleared, so between rebinds this table holds the selection state.
    ''' </summary>
    Private EmailDocList As DataTable
    Private _isrebinding As Boolean

    Dim objEmailDocProc As New SRBLEmailDocProc()
    ''' <summary>
    ''' Opens the form showing current entries only. The flags are set before the combo text so
    ''' that, if that assignment raises cmbType_SelectedValueChanged, the reload already sees them.
    ''' </summary>
    Public Shared Sub OpenForm()
        Dim objEmailDocProcess As New EmailDocProcess()
        objEmailDocProcess.OnlyCompleted = False
        objEmailDocProcess.OnlyCurrent = True
        objEmailDocProcess.OnlyOverdue = False
        objEmailDocProcess.cmbType.Text = "All"
        TalneVioApp.MainForm.DisplayDialogForm(objEmailDocProcess)
    End Sub

#Region "Initialising"
    ''' <summary>
    ''' Disables all three action buttons and zeroes the counters. It is called whenever the set of
    ''' ticked rows becomes empty, either through a reload or after processing.
    ''' </summary>
    Private Sub InitializeCountsAndCommands()

        cmdPreview.Enabled = False
        cmdPrint.Enabled = False
        cmdSend.Enabled = False

        SelectedRecords = 0
        DocumentSelected = 0
        EmailSelected = 0

    End Sub
    ''' <summary>
    ''' With initTable True the list is refetched and the selection cleared; with False the existing
    ''' EmailDocList is only rebound, which keeps the in-memory ticks and completion marks. The
    ''' column keys Event, Contact and Deal Name and at least twelve columns must be present, or the
    ''' lookups below fail.
    ''' </summary>
    Private Sub SetupGridEx(Optional ByVal initTable As Boolean = True)
        'Builds A grid For The Email
        If (initTable) Then
            InitializeCountsAndCommands()
            EmailDocList = objEmailDocProc.GetEmailDocList(PublicVariables.CurrentUserID, OnlyCompleted, OnlyCurrent, OnlyOverdue, DocType)
        End If
        TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(Me.gexEmailDoc, EmailDocList, True, False, True, False, False, False)
        Me.lblRecCount.Text = EmailDocList.Rows.Count & " Records"

        gexEmailDoc.RootTable.Columns("Event").Width = 100
        gexEmailDoc.RootTable.Columns("Contact").Width = 130
        gexEmailDoc.RootTable.Columns("Deal Name").Width = 130

        gexEmailDoc.RootTable.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True

        ' Columns 1 to 11 are made read-only, which leaves column 0, the tick box, as the only
        ' editable cell.
        gexEmailDoc.RootTable.Columns(1).EditType = Janus.Windows.GridEX.EditType.NoEdit
        gexEmailDoc.RootTable.Columns(2).EditType = Janus.Windows.GridEX.EditType.NoEdit
        gexEmailDoc.RootTable.Columns(3).EditType = Janus.Windows.GridEX.EditType.NoEdit
        gexEmailDoc.RootTable.Columns(4).EditType = Janus.Windows.GridEX.EditType.NoEdit
        gexEmailDoc.RootTable.Columns(5).EditType = Janus.Windows.GridEX.EditType.NoEdit
        gexEmailDoc.RootTable.Columns(6).EditType = Janus.Windows.GridEX.EditType.NoEdit
        gexEmailDoc.RootTable.Columns(7).EditType = Janus.Windows.GridEX.EditType.NoEdit
        gexEmailDoc.RootTable.Columns(8).EditType = Janus.Windows.GridEX.EditType.NoEdit
        gexEmailDoc.RootTable.Columns(9).EditType = Janus.Windows.GridEX.EditType.NoEdit
        gexEmailDoc.RootTable.Columns(10).EditType = Janus.Windows.GridEX.EditType.NoEdit
        gexEmailDoc.RootTable.Columns(11).EditType = Janus.Windows.GridEX.EditType.NoEdit


    End Sub
#End Region

#Region "Email Processing"
    Private Sub cmdSend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSend.Click

        SendEmail()
    End Sub
    Private Sub cmdPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPreview.Click
        ' More than four ticked rows ask for confirmation first, so five rows prompt while four go
        ' straight to preview. Answering No leaves the selection untouched.
        If (SelectedRecords > 4) Then
            Dim messagestring As String = "There will be a delay processing these many records. Are you sure you want to continue ? "
            Dim result As MsgBoxResult
            result = TalneVio.Global.MsgBoxes.StandardQuestion(messagestring, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "TalneVio")
            If (result = MsgBoxResult.Yes) Then
                PreviewEmailAndDocs()
            End If
            Exit Sub
        End If
        PreviewEmailAndDocs()
    End Sub
    ''' <summary>
    ''' Opens each ticked row for review instead of sending it. Documents are created from their
    ''' template with the first option flag True, and emails open the options form with the eighth
    ''' argument False, where SendEmail passes True. Every ticked row, whichever its type, is then
    ''' marked complete.
    ''' </summary>
    Private Sub PreviewEmailAndDocs()
        Dim objEmailOptions As frmEmailOptions
        Dim copies, comingfromint As Integer

        For copies = 0 To (EmailDocList.Rows.Count - 1)
            If EmailDocList.Rows(copies).Item(0) = True Then
                Dim TemplateID As Integer = CType(EmailDocList.Rows(copies).Item(3), Integer)
                Dim ActionPlanRecordUC As Integer = CType(EmailDocList.Rows(copies).Item(1), Integer)
                Dim ActionPlanTypeID As Integer = CType(EmailDocList.Rows(copies).Item(2), Integer)
                Dim TableUC As Integer
                ' RecordUC starts as the column 3 value and is replaced by UpdateTableAndRecordUC
                ' for deal types. TableUC stays 0 for types outside 0 to 3.
                Dim RecordUC As Long = TemplateID
                UpdateTableAndRecordUC(ActionPlanTypeID, TableUC, RecordUC)
                TemplateID = CType(RecordUC, Integer)
                Dim UserUC As Long = CType(EmailDocList.Rows(copies).Item(10), Long)

                If EmailDocList.Rows(copies).Item(5) = "Create Document" Then
                    TalneVio.Global.Functions.Document.NewDocumentFromTemplate(UserUC, TableUC, TemplateID, True, False, False, True, False)
                Else
                    objEmailOptions = New frmEmailOptions()
                    ' Type 0 rows open the email form in mode 1; any other type uses mode 3,
                    ' matching the deal branch in MarkActionPlanComplete.
                    If ActionPlanTypeID = 0 Then
                        comingfromint = 1
                    Else
                        comingfromint = 3
                    End If

                    Dim contactUC As Integer
                    ' A non-numeric or null contact in column 8 falls back to 0, which is then
                    ' passed on as the string "0".
                    If IsNumeric(EmailDocList.Rows(copies).Item(8)) Then
                        contactUC = CType(EmailDocList.Rows(copies).Item(8), Integer)
                    Else
                        contactUC = 0
                    End If

                    objEmailOptions.openEmailOptions(CType(comingfromint, frmEmailOptions.comingFromForms), TemplateID, CType(contactUC, String), 0, "", 0, UserUC, False, 0, "")


                End If

                ' After processing, column 9 is set True and the tick is cleared in the table, so
                ' the rebind through SetupGridEx(False) shows the row as done and unticked without
                ' another fetch.
                MarkActionPlanComplete(ActionPlanTypeID, ActionPlanRecordUC)
                EmailDocList.Rows(copies).Item(9) = True
                EmailDocList.Rows(copies).Item(0) = False
            End If
        Next
        ' The counters are reset because every ticked row has just been unticked.
        InitializeCountsAndCommands()
        SetupGridEx(False)
    End Sub
    ''' <summary>
    ''' Same row walk as PreviewEmailAndDocs, but it creates each ticked row's document with a
    ''' different set of option flags. The loop does not check column 5, because the Print button is
    ''' only enabled when no email rows are ticked.
    ''' </summary>
    Private Sub PrintDocs()
        'Prints The Word Templates
        Dim copies As Integer
        For copies = 0 To (EmailDocList.Rows.Count - 1)
            If EmailDocList.Rows(copies).Item(0) = True Then
                Dim TemplateID As Integer = CType(EmailDocList.Rows(copies).Item(3), Integer)
                Dim ActionPlanRecordUC As Integer = CType(EmailDocList.Rows(copies).Item(1), Integer)
                Dim ActionPlanTypeID As Integer = CType(EmailDocList.Rows(copies).Item(2), Integer)
                Dim TableUC As Integer
                Dim RecordUC As Long = TemplateID
                UpdateTableAndRecordUC(ActionPlanTypeID, TableUC, RecordUC)
                TemplateID = CType(RecordUC, Integer)
                Dim UserUC As Long = CType(EmailDocList.Rows(copies).Item(10), Long)
                TalneVio.Global.Functions.Document.NewDocumentFromTemplate(UserUC, TableUC, TemplateID, False, True, False, True, True)
                MarkActionPlanComplete(ActionPlanTypeID, ActionPlanRecordUC)
                EmailDocList.Rows(copies).Item(9) = True
                EmailDocList.Rows(copies).Item(0) = False
            End If
        Next
        InitializeCountsAndCommands()
        SetupGridEx(False)
    End Sub
    ''' <summary>
    ''' Same walk as PreviewEmailAndDocs for email rows, passing True as the eighth argument to
    ''' openEmailOptions. It does not check column 5, because Send is only enabled when no document
    ''' rows are ticked.
    ''' </summary>
    Private Sub SendEmail()
        Dim objEmailOptions As frmEmailOptions
        Dim copies, comingfromint As Integer

        For copies = 0 To (EmailDocList.Rows.Count - 1)
            If EmailDocList.Rows(copies).Item(0) = True Then
                Dim TemplateID As Integer = CType(EmailDocList.Rows(copies).Item(3), Integer)
                Dim ActionPlanRecordUC As Integer = CType(EmailDocList.Rows(copies).Item(1), Integer)
                Dim ActionPlanTypeID As Integer = CType(EmailDocList.Rows(copies).Item(2), Integer)
                Dim TableUC As Integer
                Dim RecordUC As Long = TemplateID
                UpdateTableAndRecordUC(ActionPlanTypeID, TableUC, RecordUC)
                TemplateID = CType(RecordUC, Integer)
                Dim UserUC As Long = CType(EmailDocList.Rows(copies).Item(10), Long)


                objEmailOptions = New frmEmailOptions()
                If ActionPlanTypeID = 0 Then
                    comingfromint = 1
                Else
                    comingfromint = 3
                End If

                Dim contactUC As Integer
                If IsNumeric(EmailDocList.Rows(copies).Item(8)) Then
                    contactUC = CType(EmailDocList.Rows(copies).Item(8), Integer)
                Else
                    contactUC = 0
                End If

                objEmailOptions.openEmailOptions(CType(comingfromint, frmEmailOptions.comingFromForms), TemplateID, CType(contactUC, String), 0, "", 0, UserUC, True, 0, "")

                MarkActionPlanComplete(ActionPlanTypeID, ActionPlanRecordUC)
                EmailDocList.Rows(copies).Item(9) = True
                EmailDocList.Rows(copies).Item(0) = False
            End If
        Next
        InitializeCountsAndCommands()
        SetupGridEx(False)
    End Sub
    ''' <summary>
    ''' Maps an action plan type to its table and record. Type 0 gives the contact table and leaves
    ''' recorduc unchanged. Types 1, 2 and 3 give the deal table and convert recorduc through
    ''' GetGeneralDealFromSpecificDeal with the type, and any other type leaves both arguments as
    ''' passed. Callers pass an Integer TableUC, which VB copies in and back out around the Long
    ''' parameter.
    ''' </summary>
    Private Sub UpdateTableAndRecordUC(ByVal listType As Integer, ByRef tableuc As Long, ByRef recorduc As Long)
        Select Case listType
            Case 0
                tableuc = TalneVio.Global.Enums.eTables.eContactTable
            Case 1, 2, 3
                tableuc = TalneVio.Global.Enums.eTables.eDealTable
                recorduc = TalneVio.Global.Functions.Deals.GetGeneralDealFromSpecificDeal(recorduc, listType)
        End Select
    End Sub
    ''' <summary>
    ''' Type 0 completes an address book action plan. Every other type, including types that
    ''' UpdateTableAndRecordUC does not map, completes a deal process schedule entry.
    ''' </summary>
    Private Sub MarkActionPlanComplete(ByVal listtype As Integer, ByVal RecordUC As Integer)
        'Marks The Selected records As Complete On ABook and Deal Schedules
        If listtype = 0 Then
            Dim objABActionPlan As New SRBLAddressBookActionPlan
            objABActionPlan.MarkABookActionPlanComplete(RecordUC)
        Else
            Dim objProcSched As New SRBLDealProcSchedule
            objProcSched.MarkDealProcScheduleComplete(RecordUC)
        End If
    End Sub 'MarkActionPlanComplete
#End Region

#Region "Button Events"
    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrint.Click
        'Checks Which Option Was Selected By The User And Calls The Appropriate Function
        PrintDocs()
    End Sub 'cmdPrint_Click
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
        Me.Dispose()
    End Sub 'cmdClose_Click
#End Region

#Region "Radio Button Event"


    ''' <summary>
    ''' Each radio handler sets one filter flag (none for All) and refetches, which also clears any
    ''' ticks and disables the buttons.
    ''' </summary>
    Private Sub optAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles optAll.Click
        OnlyCompleted = False
        OnlyCurrent = False
        OnlyOverdue = False
        SetupGridEx()
    End Sub

    Private Sub optCompleted_Click(ByVal sender As Object, ByVal e As EventArgs) Handles optCompleted.Click
        OnlyCompleted = True
        OnlyCurrent = False
        OnlyOverdue = False
        SetupGridEx()
    End Sub
    Private Sub optCurrent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles optCurrent.Click
        OnlyCompleted = False
        OnlyCurrent = True
        OnlyOverdue = False
        SetupGridEx()
    End Sub

    Private Sub optOverdue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles optOverdue.Click
        OnlyCompleted = False
        OnlyCurrent = False
        OnlyOverdue = True
        SetupGridEx()
    End Sub

#End Region

#Region "Grid Events"
    Private Sub gexEmailDoc_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexEmailDoc.CellValueChanged
        ' This event height is called when the selection column is Checked.
        If _isrebinding Then Return
        ' Only the Select tick column affects the counters; edits to other columns are ignored
        ' here.
        If e.Column.Key <> "Select" Then Return



        ' Commits the pending cell edit so that the tick value read back below reflects the new
        ' state.
        gexEmailDoc.UpdateData()


        'To Show Which has been selected
        Dim strHasBeenChecked As String
        strHasBeenChecked = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexEmailDoc, "Select", True, False)

        If TalneVio.Global.Functions.Misc.GetBooleanFromString(strHasBeenChecked) Then
            ' The grid's current row position is used as the EmailDocList row index, so grid and
            ' table row order must match.
            Dim row As Integer = gexEmailDoc.Row()

            Dim rowDocType As String

            'All the documents selected shd be set to true
            EmailDocList.Rows(row).Item(0) = True
            SelectedRecords = SelectedRecords + 1

            cmdPreview.Enabled = True

            'finding out if doc or email
            rowDocType = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexEmailDoc, 5, True, True)
            Select Case rowDocType
                Case "Create Document"
                    DocumentSelected = DocumentSelected + 1
                Case Else
                    EmailSelected = EmailSelected + 1
            End Select

            ' A mixed selection disables Print and Send and leaves only Preview. For example, two
            ' emails and one document ticked give EmailSelected 2 and DocumentSelected 1, so both
            ' buttons are off.
            If EmailSelected > 0 And DocumentSelected > 0 Then
                cmdPrint.Enabled = False
                cmdSend.Enabled = False
            ElseIf EmailSelected = 0 And DocumentSelected > 0 Then
                cmdPrint.Enabled = True
            ElseIf DocumentSelected = 0 And EmailSelected > 0 Then
                cmdSend.Enabled = True
            End If


        Else 'if something was unchecked
            Dim rowDocType As String
            SelectedRecords = SelectedRecords - 1

            Dim row As Integer = gexEmailDoc.Row()
            EmailDocList.Rows(row).Item(0) = False
            If SelectedRecords < 1 Then
                cmdPreview.Enabled = False
            End If

            'finding out if doc or email
            rowDocType = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexEmailDoc, 5, True, True)
            Select Case rowDocType
                Case "Create Document"
                    DocumentSelected = DocumentSelected - 1
                    ' Each type's button is switched off as soon as its count drops below one.
                    If DocumentSelected < 1 Then
                        cmdPrint.Enabled = False
                    End If
                Case Else
                    EmailSelected = EmailSelected - 1
                    If EmailSelected < 1 Then
                        cmdSend.Enabled = False
                    End If
            End Select

            ' These checks run again after unticking, so a mixed selection that becomes a single
            ' type re-enables the matching button. With one email and one document ticked,
            ' unticking the email leaves counts of 0 and 1, which enables Print.
            If EmailSelected > 0 And DocumentSelected > 0 Then
                cmdPrint.Enabled = False
                cmdSend.Enabled = False
            ElseIf EmailSelected = 0 And DocumentSelected > 0 Then
                cmdPrint.Enabled = True
            ElseIf DocumentSelected = 0 And EmailSelected > 0 Then
                cmdSend.Enabled = True
            End If
        End If

    End Sub

#End Region


    ''' <summary>
    ''' DocType is taken from the combo's text and the list is refetched, which clears the current
    ''' selection.
    ''' </summary>
    Private Sub cmbType_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbType.SelectedValueChanged

        Me.DocType = cmbType.Text
        SetupGridEx()

    End Sub

    ''' <summary>
    ''' Ticks every grid row, then sets the counters directly from the whole table, replacing any
    ''' earlier counts.
    ''' </summary>
    Private Sub cmdCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckAll.Click
        Dim i As Integer
        Dim rowDocType As String

        'First Checks All The Boxes
        TalneVio.Global.Functions.GridEx.CheckAllInGridex(gexEmailDoc, "Select")

        'Then Enables / Disables the buttons accodingly
        Select Case cmbType.Text
            ' With "All", Send and Print start disabled, and the counts after the loop decide
            ' them.
            Case "All"
                cmdPreview.Enabled = True
                cmdSend.Enabled = False
                cmdPrint.Enabled = False
            Case "Documents"
                cmdPreview.Enabled = True
                cmdSend.Enabled = False
                cmdPrint.Enabled = True
            Case "Emails"
                cmdPreview.Enabled = True
                cmdSend.Enabled = True
                cmdPrint.Enabled = False
        End Select

        SelectedRecords = EmailDocList.Rows.Count()
        DocumentSelected = 0
        EmailSelected = 0
        For i = 0 To SelectedRecords - 1
            rowDocType = CType(EmailDocList.Rows(i).Item(5), String)
            EmailDocList.Rows(i).Item(0) = True

            Select Case rowDocType
                Case "Create Document"
                    DocumentSelected = DocumentSelected + 1
                Case Else
                    EmailSelected = EmailSelected + 1
            End Select
        Next
        ' For "All", Print is enabled only when every row is a document and Send only when every
        ' row is an email. For example, three email rows and no documents enable Send only.
        If cmbType.Text = "All" Then
            cmdPrint.Enabled = (EmailSelected = 0 And DocumentSelected > 0)
            cmdSend.Enabled = (DocumentSelected = 0 And EmailSelected > 0)
        End If

    End Sub

    ''' <summary>
    ''' Clears the tick in every table row. SelectedRecords serves only as the loop bound here, and
    ''' InitializeCountsAndCommands then zeroes it along with the other counters.
    ''' </summary>
    Private Sub cmdUncheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUncheckAll.Click
        Dim i As Integer

        TalneVio.Global.Functions.GridEx.UnCheckAllInGridex(gexEmailDoc, "Select")

        SelectedRecords = EmailDocList.Rows.Count()
        For i = 0 To SelectedRecords - 1
            EmailDocList.Rows(i).Item(0) = False
        Next
        InitializeCountsAndCommands()
    End Sub
End Class
