' Runs xUnit facts against the installed database for the document-side classes: templates,
' documents on records, email templates, schedule email/document events, notifications and notes.
' Each fact saves through a SYSATRA class, reads back by code or list, changes the object and
' deletes it, asserting at each step. Saves hand back the new code through the object, a ByRef
' argument or the return value, and later steps need that code. NewDocument builds an unsaved
' document, ListedUCs pulls codes out of a document list, and Due counts a receiver's due
' notifications of one type.
Imports Xunit
Imports ZallaLix

''' <summary>
''' The document procedures of the installed database, through the ZallaLix classes that call them:
''' document templates, documents kept on records (the list, main and setup documents), email
''' templates, the email/document events of action plans and deal schedules, notifications and notes.
''' </summary>
Public Class DocumentProceduresTests
    ''' <summary>
    ''' Passed to every data-access constructor here, so all facts share the same company data.
    ''' </summary>
    Private Const Company As String = "TalneVio LLC"
    Private Const App As String = "TalneVio"

    ''' <summary>
    ''' xUnit creates a new instance for each fact, so the shared setup runs before every test.
    ''' </summary>
    Public Sub New()
        ContactProceduresTests.UseInstalledDatabase()
    End Sub

    <Fact>
    Public Sub DocTemplateIsSavedReadDeletedRecoveredAndRemoved()
        Dim da As New SYSATRADocTemplate(Company, App)
        Dim t As New clsDocTemplate
        ' A code of "0" makes the save insert and write the new code back into t.
        t.DocTemplateUC = "0"
        t.DocTemplateTableUC_FK = "1"
        t.DocTemplatePath = "letters\welcome.dot"
        t.DocTemplateDescription = "Welcome letter"
        t.DocTemplateIsCreatable = "True"
        da.SaveDocTemplate(t)
        Dim uc As Long = CLng(t.DocTemplateUC)

        Assert.Equal("Welcome letter", da.GetDocTemplate(uc).DocTemplateDescription)
        t.DocTemplateDescription = "Welcome letter 2"
        da.SaveDocTemplate(t)
        Assert.Equal("Welcome letter 2", da.GetDocTemplate(uc).DocTemplateDescription)
        Assert.Equal("True", da.GetDocTemplate(uc).DocTemplateIsCreatable)

        ' The fake delete only sets the Deleted flag, recovery clears it, and DeleteDocTemplate
        ' removes the row, after which the code reads empty.
        da.DeleteDocTemplateFake(uc)
        Assert.Equal("True", da.GetDocTemplate(uc).DocTemplateDeleted)
        da.RecoverDocTemplate(uc)
        Assert.Equal("False", da.GetDocTemplate(uc).DocTemplateDeleted)
        da.DeleteDocTemplate(uc)
        Assert.Equal("", da.GetDocTemplate(uc).DocTemplateUC & "")
    End Sub

    Private Shared Function NewDocument(ByVal tableUC As Integer, ByVal recordUC As Long, ByVal path As String, ByVal description As String) As clsDocuments
        Dim doc As New clsDocuments
        ' A code of 0 makes the save insert a new document.
        doc.DocumentUC = 0
        doc.DocumentTableUC_FK = tableUC
        doc.DocumentRecordUC_FK = recordUC
        doc.DocumentPath = path
        doc.DocumentDescription = description
        doc.DocumentWhoEnteredUserLogin_FK = "agent"
        Return doc
    End Function

    Private Shared Function ListedUCs(ByVal ds As DataSet) As List(Of Long)
        Dim ucs As New List(Of Long)
        ' The list rows sit in the table named usp_GetDocuments of the returned set.
        For Each r As DataRow In ds.Tables("usp_GetDocuments").Rows
            ucs.Add(CLng(r("DocumentUC")))
        Next
        Return ucs
    End Function

    <Fact>
    Public Sub DocumentsAreKeptOnRecordsListedByRightsAndDeleted()
        Dim da As New SYSATRADocuments(Company, App)
        Dim buyer As Long = ContactProceduresTests.NewContact("Reader, Ray")
        Dim seller As Long = ContactProceduresTests.NewContact("Writer, Wy")
        ' One emailed file kept on two contacts: one code, two rows.
        Dim mail As clsDocuments = NewDocument(1, buyer, "mail\offer.msg", "Email to: Ray Offer")
        Dim mailUC As Long
        ' The first save with False creates the document and puts its code into mailUC.
        da.SaveDocument(mail, mailUC, False)
        mail.DocumentRecordUC_FK = seller
        ' Saving again with True and the seller as record adds a second row under the same code;
        ' repeating it does not add a third.
        da.SaveDocument(mail, mailUC, True)
        da.SaveDocument(mail, mailUC, True)
        Assert.Equal(1, da.GetDocumentCollection(1, buyer).Count)
        Assert.Equal(1, da.GetDocumentCollection(1, seller).Count)

        ' Filtering by the code returns one row per record, and Select picks the buyer's row.
        Dim row As DataRow = da.GetDocumentList("agent", "", CStr(mailUC)).Tables("usp_GetDocuments").Select("DocumentRecordUC_FK = " & buyer)(0)
        Assert.Equal("Reader, Ray", row("DocumentRelatedItem"))
        ' DocExt is the path's extension without the dot: "offer.msg" gives "msg".
        Assert.Equal("msg", row("DocExt"))
        ' The search texts "Reader" and "Offer" match the related contact and the description;
        ' "Invoice" matches nothing.
        Assert.Contains(mailUC, ListedUCs(da.GetDocumentList("agent", "", "", True, True, True, "", "Reader", "Offer")))
        Assert.DoesNotContain(mailUC, ListedUCs(da.GetDocumentList("agent", "", "", True, True, True, "", "", "Invoice")))
        ' With the fifth argument False the document is left out of the list.
        Assert.DoesNotContain(mailUC, ListedUCs(da.GetDocumentList("agent", "", "", True, False)))
        Assert.Equal("mail\offer.msg", da.GetDocument(mailUC, "agent", "").DocumentPath)

        ' Changed on one contact only: the other keeps its row.
        Dim onBuyer As clsDocuments = da.GetDocumentCollection(1, buyer)(0)
        onBuyer.DocumentDescription = "Offer, signed"
        ' Saved without the code argument, only the buyer's row changes.
        da.SaveDocument(onBuyer)
        Assert.Equal("Offer, signed", da.GetDocumentCollection(1, buyer)(0).DocumentDescription)
        Assert.Equal("Email to: Ray Offer", da.GetDocumentCollection(1, seller)(0).DocumentDescription)

        ' The setup document of a deal comes before its property's.
        Dim dealUC As Long = (New SYSATRABase(Company, App)).GetNextUniqueCode("tblDeal", "DealUC")
        Dim propUC As Long = (New SYSATRABase(Company, App)).GetNextUniqueCode("tblProperty", "PropertyUC")
        Dim propSetup As Long
        ' Table code 2 is used with the property code and 3 with the deal code.
        da.SaveDocument(NewDocument(2, propUC, "setup\property.doc", "Setup"), propSetup)
        da.SetDocumentAsSetup(propSetup, 2, CInt(propUC))
        Assert.Equal(propSetup, da.GetSetupDocsByDeal(dealUC, propUC))
        Dim dealSetup As Long
        da.SaveDocument(NewDocument(3, dealUC, "setup\deal.doc", "Setup"), dealSetup)
        da.SetDocumentAsSetup(dealSetup, 3, CInt(dealUC))
        Assert.Equal(dealSetup, da.GetSetupDocsByDeal(dealUC, propUC))
        ' Once the deal's setup document is unset, the lookup falls back to the property's.
        da.SetDocumentAsNotSetup(dealSetup)
        Assert.Equal(propSetup, da.GetSetupDocsByDeal(dealUC, propUC))

        ' Deleting by code removes the rows on both contacts.
        da.DeleteDocument(mailUC)
        Assert.Equal(0, da.GetDocumentCollection(1, buyer).Count)
        Assert.Equal(0, da.GetDocumentCollection(1, seller).Count)
    End Sub

    <Fact>
    Public Sub EditedPictureKeepsItsUseType()
        Dim da As New SYSATRADocuments(Company, App)
        Dim picture As clsDocuments = NewDocument(13, 0, "pictures\front.jpg", "Front")
        picture.DocumentUseType_FK = "3"
        Dim uc As Long
        da.SaveDocument(picture, uc)
        Dim back As clsDocuments = da.GetDocument(uc, "agent", "")
        back.DocumentDescription = "Front view"
        ' Re-saving a read document must not reset its use type.
        da.SaveDocument(back)
        Assert.Equal("3", da.GetDocument(uc, "agent", "").DocumentUseType_FK)
    End Sub

    <Fact>
    Public Sub EmailTemplateIsSavedReadAndChanged()
        Dim da As New SYSATRAEmailTemplates(Company, App)
        Dim t As New clsEmailTemplate
        t.EmailTemplateUC = "0"
        t.EmailTemplateTableUC_FK = "1"
        t.EmailTemplateDescription = "Follow-up"
        t.EmailTemplateUseCodes = "True"
        t.EmailTemplateDeleted = "False"
        t.EmailTemplateWhoEnteredUserLogin_FK = "agent"
        t.EmailTemplateSubject = "Thank you"
        ' A 600-character message checks that the body is stored and read back whole.
        t.EmailTemplateMessage = New String("x"c, 600)
        Dim uc As Integer = da.SaveEmailTemplate(t)

        Dim back As clsEmailTemplate = da.GetEmailTemplate(uc)
        Assert.Equal("Thank you", back.EmailTemplateSubject)
        Assert.Equal(600, back.EmailTemplateMessage.Length)
        Assert.Equal("agent", back.EmailTemplateWhoEnteredUserLogin_FK)
        back.EmailTemplateSubject = "Thanks again"
        back.EmailTemplateMessage = "Dear [Name]"
        ' On update the save returns the existing code rather than a new one.
        Assert.Equal(uc, da.SaveEmailTemplate(back))
        Assert.Equal("Thanks again", da.GetEmailTemplate(uc).EmailTemplateSubject)
        Assert.Equal("Dear [Name]", da.GetEmailTemplate(uc).EmailTemplateMessage)
        ' A code 100000 above the saved one finds nothing, and the read returns Nothing.
        Assert.Null(da.GetEmailTemplate(uc + 100000))
    End Sub

    <Fact>
    Public Sub EmailAndDocumentEventsOfADealScheduleAreListed()
        ' A fresh user name per run keeps events from other runs out of this user's lists.
        Dim user As String = "ed" & Guid.NewGuid.ToString("N").Substring(0, 10)
        Dim sched As New SYSATRADealProcSchedule(Company, App)
        Dim col As New clsDealProcScheduleCollection
        ' Of the three events only "Send Email" and "Create Document" are email or document
        ' events, so the full list holds two rows.
        For Each ev As String In New String() {"Send Email", "Create Document", "Inspection"}
            Dim p As New clsDealProcSchedule
            p.DealProcScheduleEvent = ev
            ' Dated yesterday so the events are already due.
            p.DealProcScheduleDate = Today.AddDays(-1).ToString("yyyy-MM-dd")
            p.DealProcScheduleWhoEnteredUserLogin_FK = user
            p.DealProcScheduleEMailDocUC_FK = "12"
            p.MarkToSave = True
            col.Add(p)
        Next
        ' A brokerage code not yet used, with deal type 2, owns the schedule.
        sched.SaveDealProcScheduleCollection(CLng((New SYSATRABase(Company, App)).GetNextUniqueCode("tblDealBrokerage", "DealBrokerageUC")), 2, col)

        Dim da As New SYSATRAEmailDocProc(Company, App)
        Dim list As DataTable = da.GetEmailDocList(user, False, False, False, "All")
        Assert.Equal(2, list.Rows.Count)
        list = da.GetEmailDocList(user, False, False, True, "Emails")
        Assert.Equal(1, list.Rows.Count)
        ' Column 5 is the event, column 2 the deal type and column 10 the email/document code
        ' saved as "12".
        Assert.Equal("Send Email", list.Rows(0).Item(5))
        Assert.Equal(2, CInt(list.Rows(0).Item(2)))
        Assert.Equal(12, CInt(list.Rows(0).Item(10)))

        ' Column 1 holds the schedule row's code; once it is complete it leaves this list and
        ' shows when the second argument is True.
        sched.MarkDealProcScheduleComplete(CInt(list.Rows(0).Item(1)))
        Assert.Equal(0, da.GetEmailDocList(user, False, False, True, "Emails").Rows.Count)
        Assert.Equal(1, da.GetEmailDocList(user, True, False, False, "Emails").Rows.Count)
    End Sub

    <Fact>
    Public Sub NotificationIsDueSnoozedAndDismissed()
        Dim da As New SYSATRANotifications(Company, App)
        Dim receiver As Long = ContactProceduresTests.NewContact("Approver, Al")
        Dim n As New clsNotification
        n.NotificationReceiverABookUC_FK = CStr(receiver)
        n.NotificationTypeUC_FK = "2"
        n.NotificationTableUC_FK = "3"
        n.NotificationRecordUC_FK = "991"
        ' Due yesterday, so it counts at once.
        n.NotificationDueDate = Today.AddDays(-1).ToString("yyyy-MM-dd")
        n.NotificationNotes = "Please approve"
        da.SaveNotification(n)
        ' It counts only under its own type 2, not type 3.
        Assert.Equal(1, Due(da, receiver, 2))
        Assert.Equal(0, Due(da, receiver, 3))
        n.NotificationNotes = "Please approve today"
        ' The first save filled NotificationUC, so this save updates the same notification and the
        ' count stays 1.
        da.SaveNotification(n)
        Assert.Equal(1, Due(da, receiver, 2))

        ' Snoozing to a later day hides it; snoozing back to yesterday and then dismissing keeps
        ' it hidden.
        da.SnoozeNofitication(CLng(n.NotificationUC), Today.AddDays(2))
        Assert.Equal(0, Due(da, receiver, 2))
        da.SnoozeNofitication(CLng(n.NotificationUC), Today.AddDays(-1))
        da.DismissNotification(CLng(n.NotificationUC))
        Assert.Equal(0, Due(da, receiver, 2))

        ' Approving the deal takes its waiting-for-approval notifications away.
        n.NotificationUC = ""
        da.SaveNotification(n)
        Assert.Equal(1, Due(da, receiver, 2))
        ' Deleting for record 991 removes the notification saved on that record.
        da.DeleteNotificationsForDealsAlreadyApproved(991)
        Assert.Equal(0, Due(da, receiver, 2))
    End Sub

    Private Shared Function Due(ByVal da As SYSATRANotifications, ByVal receiver As Long, ByVal type As Integer) As Integer
        ' The rows sit in the table named usp_GetDueNotificationByReceiverAndType.
        Return da.GetDueNotificationsByUserAndType(CInt(receiver), type).Tables("usp_GetDueNotificationByReceiverAndType").Rows.Count
    End Function

    <Fact>
    Public Sub NotesAreSavedTheLatestReadChangedAndDeleted()
        Dim da As New SYSATRANotes(Company, App)
        ' The next bid code, which has no bid row, keeps these notes apart from other facts'
        ' notes.
        Dim bid As String = CStr((New SYSATRABase(Company, App)).GetNextUniqueCode("tblDealBrokerageBid", "DealBrokerageBidUC"))
        Dim first As New clsNotes
        first.NoteTableUC_FK = CStr(CInt(FenriLio.Enums.eTables.eBidTable))
        first.NoteRecordUC_FK = bid
        first.Note = "Buyer asks for more time"
        ' Each save writes the new NoteUC back into the passed note.
        da.SaveNote(first, "agent")
        Dim second As New clsNotes
        second.NoteTableUC_FK = first.NoteTableUC_FK
        second.NoteRecordUC_FK = bid
        second.Note = "Buyer raised the bid"
        da.SaveNote(second, "agent")

        Assert.Equal("Buyer asks for more time", da.GetNote(CLng(first.NoteUC)).Note)
        Dim latest As clsNotes = da.GetLatestNote(bid, FenriLio.Enums.eTables.eBidTable)
        Assert.Equal("Buyer raised the bid", latest.Note)
        Assert.Equal("agent", latest.NoteWhoEnteredUserLogin_FK)
        ' The same record under another table has no notes, so the latest note is empty.
        Assert.Equal("", da.GetLatestNote(bid, FenriLio.Enums.eTables.eQuoteTable).Note & "")

        latest.Note = "Buyer raised the bid twice"
        ' The read note carries its code, so saving it updates the second note instead of adding
        ' one.
        da.SaveNote(latest, "agent")
        Assert.Equal("Buyer raised the bid twice", da.GetNote(CLng(second.NoteUC)).Note)
        ' With the second note deleted, the first becomes the latest again.
        da.DeleteNote(second.NoteUC)
        Assert.Equal("Buyer asks for more time", da.GetLatestNote(bid, FenriLio.Enums.eTables.eBidTable).Note)
    End Sub
End Class
