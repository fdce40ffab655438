' Copies notes, deal status history, contact activities, commissions with their detail lines, and
' a first minimal pass of contacts from the database described by spec.oldconfiginfo into the one
' described by spec.newconfiginfo. Each export method reads all source rows through GetDataTable
' under the old configuration. It then clears primary keys to 0, translates foreign keys through
' GetNewUC or GetLookupReplacementUC, stamps spec.NewUserLogin as the entering user and saves
' through a business-logic object. Progress goes out as BeginningExportSet, one
' ProcessingExportSet per row and FinishedExportSet, and CancelProcess is checked before every
' row. ExportContactsPhase1 records old-to-new contact keys with SaveNewUC under table code 1, the
' code the activity and commission exports pass to GetNewUC.
Option Strict Off
Option Explicit On
Imports SRVB6DataImport.Global.Functions

Partial Public Class SRToSRDataExport


    ''' <summary>
    ''' Runs a statement that returns no rows through a new SYSATRABase object. When configinfo is
    ''' given it is applied with UseConfigInfo first; Nothing leaves the configuration last applied
    ''' in force.
    ''' </summary>
    Private Shared Sub ExecuteSQL(ByVal sql As String, ByVal configinfo As Config.clsConfigInfo)
        If Not configinfo Is Nothing Then
            UseConfigInfo(configinfo)
        End If
        Dim b As New ZallaLix.SYSATRABase("Example Vendor Inc", "ExampleVendor")
        b.SQL = sql

        b.InitializeCommand()

        b.ExecuteStoredProcedure()

    End Sub
    ''' <summary>
    ''' Uses the same setup as ExecuteSQL but returns the query's rows; every export here reads its
    ''' source rows through this with spec.oldconfiginfo.
    ''' </summary>
    Private Shared Function GetDataTable(ByVal sql As String, ByVal configinfo As Config.clsConfigInfo) As DataTable
        If Not configinfo Is Nothing Then
            UseConfigInfo(configinfo)
        End If

        Dim datatble As DataTable

        Dim b As New ZallaLix.SYSATRABase("Example Vendor Inc", "ExampleVendor")

        b.SQL = sql


        b.InitializeCommand()

        datatble = b.GetDataTable()
        Return datatble
    End Function
    ''' <summary>
    ''' Returns the first column of the first row, with "" appended so the cell becomes text. When
    ''' the query returns no rows nothing is assigned, so the String result is Nothing.
    ''' </summary>
    Private Shared Function GetDataFromSql(ByVal sql As String, ByVal configinfo As Config.clsConfigInfo) As String
        If Not configinfo Is Nothing Then
            UseConfigInfo(configinfo)
        End If

        Dim datatble As DataTable
        datatble = GetDataTable(sql, configinfo)

        If datatble.Rows.Count > 0 Then
            GetDataFromSql = datatble.Rows(0).Item(0) & ""
        End If
    End Function

    ''' <summary>
    ''' One note object is reused for every row, so each field written below is overwritten per row,
    ''' and NoteUC is set to 0 each time so no source key reaches SaveNote.
    ''' </summary>
    Private Sub ExportNotes()
        UseConfigInfo(spec.newconfiginfo)

        Dim notecnt As Integer

        Dim mdt As DataTable
        Dim sql As String
        Dim regbe As New SRBusinessLogic.SRBLNotes
        Dim note As New ZallaLix.clsNotes()
        sql = "SELECT * FROM tblNotes"
        mdt = GetDataTable(sql, spec.oldconfiginfo)

        Dim cnt As Long
        cnt = mdt.Rows.Count
        ' The count announced here is the full row total. A cancel exits the loop without raising
        ' FinishedExportSet, and nothing here undoes rows already saved.
        RaiseEvent BeginningExportSet(cnt, "Exporting Notes (" & currentstepnumber & " of " & totalnumbersteps & ")")

        For notecnt = 0 To mdt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            Dim rowcnt As Long
            ' rowcnt is 1-based for the progress text, so the first row (notecnt 0) of 250 reports
            ' "Exporting Note 1 of 250".
            rowcnt = notecnt + 1
            RaiseEvent ProcessingExportSet(rowcnt, cnt, "Exporting Note " & rowcnt & " of " & cnt)
            note.NoteUC = 0
            note.NoteTableUC_FK = mdt.Rows(notecnt)("NoteTableUC_FK") & ""

            ' The note's own table code picks the key mapping: a row with NoteTableUC_FK "3" and
            ' NoteRecordUC_FK "57" becomes GetNewUC(3, 57), and Val turns an empty cell into 0.
            note.NoteRecordUC_FK = GetNewUC(Val(note.NoteTableUC_FK), Val(mdt.Rows(notecnt)("NoteRecordUC_FK") & ""))
            note.Note = mdt.Rows(notecnt)("Note") & ""
            ' Both the entering user and the login passed to SaveNote are spec.NewUserLogin, so
            ' the source author is not carried over.
            note.NoteWhoEnteredUserLogin_FK = spec.NewUserLogin

            regbe.SaveNote(note, spec.NewUserLogin)
        Next
        RaiseEvent FinishedExportSet()
    End Sub
    ''' <summary>
    ''' Copies status history rows together with the deal type of the owning deal. The INNER JOIN
    ''' leaves out history rows whose StatusHistoryDealUC_FK matches no tblDeal row.
    ''' </summary>
    Private Sub ExportStatusHistory()
        UseConfigInfo(spec.newconfiginfo)

        Dim notecnt As Integer

        Dim mdt As DataTable
        Dim sql As String
        Dim regbg As New SRBusinessLogic.SRBLStatusHistory
        Dim note As New ZallaLix.clsStatusHistory
        Dim dealtypeuc As Double
        sql = "SELECT SH.*, D.DealType_FK FROM tblStatusHistory SH INNER JOIN tblDeal D ON SH.StatusHistoryDealUC_FK=D.DealUC"
        mdt = GetDataTable(sql, spec.oldconfiginfo)

        Dim cnt As Long
        cnt = mdt.Rows.Count
        RaiseEvent BeginningExportSet(cnt, "Exporting Statuses (" & currentstepnumber & " of " & totalnumbersteps & ")")

        For notecnt = 0 To mdt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            Dim rowcnt As Long
            rowcnt = notecnt + 1
            RaiseEvent ProcessingExportSet(rowcnt, cnt, "Exporting Status " & rowcnt & " of " & cnt)


            note.StatusHistoryUC = 0
            ' Deal keys are translated under table code 3, as CommissionDealUC_FK is in
            ' ExportCommissions.
            note.StatusHistoryDealUC_FK = GetNewUC(3, mdt.Rows(notecnt)("StatusHistoryDealUC_FK"))
            note.StatusHistoryStatusUC_FK = mdt.Rows(notecnt)("StatusHistoryStatusUC_FK") & ""
            ' The deal type selects which status lookup translates the status key: 2 uses
            ' brokerage, 1 financing and 3 leasing. For example, type 1 with status "4" becomes
            ' GetLookupReplacementUC("4", etblFinancingDealStatus). Any other value, including 0
            ' from an empty cell, keeps the source status key unchanged.
            dealtypeuc = Val(mdt.Rows(notecnt)("DealType_FK") & "")
            If dealtypeuc = 2 Then
                note.StatusHistoryStatusUC_FK = GetLookupReplacementUC(note.StatusHistoryStatusUC_FK, eLogicalLookupTables.etblBrokerageDealStatus)
            ElseIf dealtypeuc = 1 Then
                note.StatusHistoryStatusUC_FK = GetLookupReplacementUC(note.StatusHistoryStatusUC_FK, eLogicalLookupTables.etblFinancingDealStatus)
            ElseIf dealtypeuc = 3 Then
                note.StatusHistoryStatusUC_FK = GetLookupReplacementUC(note.StatusHistoryStatusUC_FK, eLogicalLookupTables.etblLeasingDealStatus)
            End If
            note.StatusHistoryDateTimeEntered = mdt.Rows(notecnt)("StatusHistoryDateTimeEntered") & ""
            note.StatusHistoryWhoEnteredLogin_FK = spec.NewUserLogin
            regbg.SaveStatusHistory(note)
        Next
        RaiseEvent FinishedExportSet()
    End Sub
    ''' <summary>
    ''' Copies every tblABookActivity row, reusing one activity object whose ABActivityUC is cleared
    ''' to 0 per row while its contact and type keys are translated.
    ''' </summary>
    Private Sub ExportContactActivities()
        UseConfigInfo(spec.newconfiginfo)

        Dim notecnt As Integer

        Dim mdt As DataTable
        Dim sql As String
        Dim regbg As New SRBusinessLogic.SRBLAddressBook
        Dim note As New ZallaLix.clsAddressBookActivity
        sql = "SELECT * from tblABookActivity"
        mdt = GetDataTable(sql, spec.oldconfiginfo)

        Dim cnt As Long
        cnt = mdt.Rows.Count
        RaiseEvent BeginningExportSet(cnt, "Exporting Contact Activities (" & currentstepnumber & " of " & totalnumbersteps & ")")

        For notecnt = 0 To mdt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            Dim rowcnt As Long
            rowcnt = notecnt + 1
            RaiseEvent ProcessingExportSet(rowcnt, cnt, "Exporting Contact Activity " & rowcnt & " of " & cnt)


            note.ABActivityUC = 0
            note.ABActivityABookUC_FK = mdt.Rows(notecnt)("ABActivityABookUC_FK") & ""
            ' The contact key is read as text and then passed to GetNewUC under table code 1, so
            ' this lookup relies on the mappings ExportContactsPhase1 records with SaveNewUC.
            note.ABActivityABookUC_FK = GetNewUC(1, note.ABActivityABookUC_FK)
            note.ABActivityDateTimeEntered = mdt.Rows(notecnt)("ABActivityDateTimeEntered") & ""
            ' The source column is ABActivityNote, while the target property is ABActivityNotes.
            note.ABActivityNotes = mdt.Rows(notecnt)("ABActivityNote") & ""
            ' The type text is copied as is; only ABActivityTypeUC_FK is mapped, through the
            ' contact interaction types lookup.
            note.ABActivityType = mdt.Rows(notecnt)("ABActivityType") & ""
            note.ABActivityTypeUC_FK = mdt.Rows(notecnt)("ABActivityTypeUC_FK") & ""
            note.ABActivityTypeUC_FK = GetLookupReplacementUC(note.ABActivityTypeUC_FK, eLogicalLookupTables.etblContactInteractionTypes)

            note.ABActivityWhoEnteredUserLogin_FK = spec.NewUserLogin
            regbg.SaveActivity(note)
        Next
        RaiseEvent FinishedExportSet()
    End Sub

    ''' <summary>
    ''' Copies commissions not marked deleted, each with its detail lines loaded by a second query
    ''' per commission.
    ''' </summary>
    Private Sub ExportCommissions()
        UseConfigInfo(spec.newconfiginfo)

        Dim notecnt As Integer

        Dim mdt As DataTable
        Dim detaildt As DataTable
        Dim sql As String
        Dim detailcnt As Integer
        Dim regbg As New SRBusinessLogic.SRBLCommissions

        Dim note As New ZallaLix.clsCommissions
        Dim detail As New ZallaLix.clsCommissionDetails
        sql = "SELECT * FROM tblCommissions WHERE CommissionDeleted=0"
        mdt = GetDataTable(sql, spec.oldconfiginfo)

        Dim cnt As Long
        cnt = mdt.Rows.Count
        RaiseEvent BeginningExportSet(cnt, "Exporting Commissions (" & currentstepnumber & " of " & totalnumbersteps & ")")

        For notecnt = 0 To mdt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            Dim rowcnt As Long
            rowcnt = notecnt + 1
            RaiseEvent ProcessingExportSet(rowcnt, cnt, "Exporting Commission " & rowcnt & " of " & cnt)


            ' A new commission object per row stops one commission's detail collection and
            ' optional modifier from carrying into the next, unlike the reused objects in the
            ' other exports.
            note = New ZallaLix.clsCommissions
            ' The source CommissionUC is kept until the detail query below has used it, and only
            ' then cleared to 0 before saving. Clearing it earlier would make that query's WHERE
            ' clause read CommissionDetailsCommissionUC_FK=0.
            note.CommissionUC = mdt.Rows(notecnt)("CommissionUC") & ""
            note.CommissionDealUC_FK = GetNewUC(3, mdt.Rows(notecnt)("CommissionDealUC_FK"))
            note.CommissionBusinessAmount = mdt.Rows(notecnt)("CommissionBusinessAmount") & ""
            note.CommissionFeeDollar = mdt.Rows(notecnt)("CommissionFeeDollar") & ""
            note.CommissionFeeEnteredValue = mdt.Rows(notecnt)("CommissionFeeEnteredValue") & ""
            note.CommissionFeePercent = mdt.Rows(notecnt)("CommissionFeePercent") & ""
            note.CommissionTableUC_FK = mdt.Rows(notecnt)("CommissionTableUC_FK") & ""
            ' The record key is translated through the table code held in CommissionTableUC_FK,
            ' with Val applied to the record cell so an empty one becomes 0.
            note.CommissionRecordUC_FK = GetNewUC(note.CommissionTableUC_FK, Val(mdt.Rows(notecnt)("CommissionRecordUC_FK") & ""))
            note.CommissionDateTimeEntered = mdt.Rows(notecnt)("CommissionDateTimeEntered") & ""
            note.CommissionDateTimeModified = mdt.Rows(notecnt)("CommissionDateTimeModified") & ""
            note.CommissionWhoEnteredUserLogin_FK = spec.NewUserLogin
            ' The modifier is stamped only when the source row had one, so unmodified commissions
            ' keep the property at its default.
            If mdt.Rows(notecnt)("CommissionWhoModifiedUserLogin_FK") & "" <> "" Then
                note.CommissionWhoModifiedUserLogin_FK = spec.NewUserLogin
            End If
            ' The commission key is concatenated into the query as a bare number, without quotes.
            sql = "SELECT * FROM tblCommissionDetails WHERE CommissionDetailsCommissionUC_FK=" & note.CommissionUC
            detaildt = GetDataTable(sql, spec.oldconfiginfo)
            note.CommissionDetailsCollection = New ZallaLix.clsCommissionDetailsCollection
            For detailcnt = 0 To detaildt.Rows.Count - 1
                detail = New ZallaLix.clsCommissionDetails
                ' Breakdown and percent type keys are copied without any lookup replacement.
                detail.CommissionDetailsCommissionBreakDownTypeUC_FK = detaildt.Rows(detailcnt)("CommissionDetailsCommissionBreakDownTypeUC_FK") & ""
                detail.CommissionDetailsCommissionPercentTypeUC_FK = detaildt.Rows(detailcnt)("CommissionDetailsCommissionPercentTypeUC_FK") & ""
                ' Contact keys are translated under table code 1 only when the cell holds a
                ' number. An empty or non-numeric cell leaves the property at whatever a new
                ' details object starts with.
                If IsNumeric(detaildt.Rows(detailcnt)("CommissionDetailsContactUC_FK") & "") Then
                    detail.CommissionDetailsContactUC_FK = GetNewUC(1, detaildt.Rows(detailcnt)("CommissionDetailsContactUC_FK"))
                End If

                detail.CommissionDetailsEnteredValue = detaildt.Rows(detailcnt)("CommissionDetailsEnteredValue") & ""
                detail.CommissionDetailsFeeAmount = detaildt.Rows(detailcnt)("CommissionDetailsFeeAmount") & ""
                detail.CommissionDetailsFeePercent = detaildt.Rows(detailcnt)("CommissionDetailsFeePercent") & ""
                detail.CommissionDetailsNotes = detaildt.Rows(detailcnt)("CommissionDetailsNotes") & ""
                ' Each detail line gets key 0, like the parent commission before it is saved.
                detail.CommissionDetailsUC = 0
                note.CommissionDetailsCollection.Add(detail)
            Next

            note.CommissionUC = 0
            regbg.SaveCommissions(note)
        Next
        RaiseEvent FinishedExportSet()
    End Sub
    ''' <summary>
    ''' Creates a minimal address book row (key, file-as name and entering user) in the target for
    ''' each non-deleted source contact and records the old-to-new key pair. The LEFT JOIN to
    ''' tblStatus adds no columns, since only UC and FileAs are selected.
    ''' </summary>
    Private Sub ExportContactsPhase1()
        UseConfigInfo(spec.newconfiginfo)

        Dim contactcnt As Integer

        Dim mdt As DataTable
        Dim sql As String
        Dim regbg As New ZallaLix.SYSATRABase("Example Vendor Inc", "ExampleVendor")
        Dim newcontactuc As Long
        Dim contactuc As Long

        sql = "SELECT ABookUniqueCode AS UC, ABookFileAs AS FileAs FROM tblAddressBook LEFT JOIN tblStatus STA ON tblAddressBook.ABookStatusUC_FK = STA.StatusUC AND STA.StatusType = 'Contact' WHERE ABookDeleted=0"
        mdt = GetDataTable(sql, spec.oldconfiginfo)

        Dim cnt As Long
        cnt = mdt.Rows.Count
        RaiseEvent BeginningExportSet(cnt, "Exporting Contacts - Phase 1 (" & currentstepnumber & " of " & totalnumbersteps & ")")

        For contactcnt = 0 To mdt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            Dim rowcnt As Long
            rowcnt = contactcnt + 1
            RaiseEvent ProcessingExportSet(rowcnt, cnt, "Exporting Contact " & rowcnt & " of " & cnt & " (Phase 1)")
            contactuc = mdt.Rows(contactcnt)("UC")
            ' The new key comes from GetNextUniqueCode on the target tblAddressBook key column,
            ' not from the source row.
            newcontactuc = regbg.GetNextUniqueCode("tblAddressBook", "ABookUniqueCode", "", 0, False)
            ' The key is inserted as a bare number, while each text value is passed through
            ' SQLFormat.Apostrophe and wrapped in single quotes.
            sql = "INSERT INTO tblAddressBook(ABookUniqueCode, ABookFileAs, ABookWhoEntered) VALUES(" & newcontactuc & ",'" & FenriLio.Functions.SQLFormat.Apostrophe(mdt.Rows(contactcnt)("FileAs") & "") & "','" & FenriLio.Functions.SQLFormat.Apostrophe(spec.NewUserLogin) & "')"
            ExecuteSQL(sql, spec.newconfiginfo)
            ' The old and new keys are stored under table code 1, which the activity and
            ' commission detail exports pass to GetNewUC when translating contact keys.
            SaveNewUC(1, contactuc, newcontactuc)

        Next
        RaiseEvent FinishedExportSet()
    End Sub
End Class
