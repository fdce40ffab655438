Imports Xunit

''' <summary>
''' Action plans: a template made in Tools > Action Plan Templates, applied to a contact in its window's
''' Action Plan tab, and its steps processed in Tools > Email and Document Processing.
''' </summary>
Public Class ActionPlanTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ZallaLix.clsSYSATRAGlobal.SoftwareLevel = 0
        If TalneVioApp.MainForm IsNot Nothing Then TalneVioApp.MainForm.Dispose()
    End Sub

    ' A template of a welcome e-mail step and a letter step made in the action plan window, applied to a contact
    ' and saved with it, lists both steps in Email and Document Processing: Send sends the e-mail to the contact
    ' with its template's subject and text through the SMTP server the admin window's e-mail settings name (its
    ' window not left open), and Preview makes the letter from its template.
    <Fact>
    Public Sub AnActionPlansEmailAndDocumentStepsAreProcessed()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim mail As New ZallaLix.clsEmailTemplate With {.EmailTemplateUC = "0", .EmailTemplateTableUC_FK = "1", .EmailTemplateDescription = "Welcome " & userID,
            .EmailTemplateSubject = "Welcome aboard " & userID, .EmailTemplateMessage = "Glad to work with you", .EmailTemplateUseCodes = "False", .EmailTemplateDeleted = "False", .EmailTemplateWhoEnteredUserLogin_FK = userID}
        Call (New SRBusinessLogic.SRBLEmailTemplates).SaveEmailTemplate(mail)
        Dim letter As New ZallaLix.clsDocTemplate With {.DocTemplateUC = "0", .DocTemplatePath = "Letter" & userID & ".dot", .DocTemplateDescription = "Letter " & userID,
            .DocTemplateTableUC_FK = "1", .DocTemplateIsCreatable = "True", .DocTemplateCreateUseCodes = "True", .DocTemplateCreateDirectory = "Letters",
            .DocTemplateCreateFileName = "Letter" & userID & ".doc", .DocTemplateCreateDescription = "Letter", .DocTemplateCreateAllowMoreThanOneCopy = "True", .DocTemplateCreateMergedLabelDocument = "False"}
        Assert.True((New SRBusinessLogic.SRBLDocTemplate).SaveDocTemplate(letter))
        Dim uc As Integer = (New SRBusinessLogic.SRBLAddressBook).SaveContactInfo(userID, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Ada", .LastName = "Plan" & userID,
            .FileAs = "Plan" & userID & ", Ada", .EMail1 = "ada@example.test", .WhoEntered = userID})
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        IO.Directory.CreateDirectory(FenriLio.PublicVariables.locations.DocTemplates)
        IO.File.WriteAllText(IO.Path.Combine(FenriLio.PublicVariables.locations.DocTemplates, letter.DocTemplatePath), "Dear <</first name/>>,")

        ' the template: Tools > Action Plan Templates, Contacts
        Dim plan As String = "Welcome plan " & userID
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {{"Action Plan Templates", Sub() CommandTests.MenuItem("&Tools", "Action Plan Templates").PerformClick()}},
            New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmAdminActionTypes), Sub(f) EventHandlerTests.Member(f, "optContacts").Checked = True},
            {GetType(ActionPlan), Sub(f)
                                      Dim steps As Janus.Windows.GridEX.GridEX = EventHandlerTests.Member(f, "gexActionPlans")
                                      Try
                                          EventHandlerTests.Click(f, "cmdAddActionPlan")
                                          EventHandlerTests.Member(f, "txtActionPlan").Text = plan
                                          For Each typed As String() In {({"Send Email", "Welcome " & userID}), ({"Create Document", "Letter " & userID})}
                                              Dim row As Integer = steps.RecordCount
                                              PropertyDialogTests.TypeAndPress(steps, row, "Event", typed(0))
                                              PropertyDialogTests.TypeAndPress(steps, row, "Docs or Emails", typed(1), Keys.Enter)
                                          Next
                                          EventHandlerTests.Click(f, "cmdSave")
                                      Finally
                                          f.Close()
                                      End Try
                                  End Sub}})
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))

        ' applied to the contact in its window's Action Plan tab
        Dim contact As ContactForm = ContactsFolderTests.OpenFromTheList(main, uc)
        EventHandlerTests.Click(contact, "cmdActionPlan")
        Dim plans As Object = EventHandlerTests.Member(contact, "cmbActionPlans")
        Dim plansList As DataTable = CType(plans.DataSource, DataTable)
        plans.SelectedIndex = plansList.Rows.IndexOf(plansList.Select("Display = '" & plan & "'")(0))
        Assert.True(contact.SaveContactInfo())
        contact.Close()

        ' processed with the admin window's e-mail settings pointing at an SMTP listener
        Dim listed As New List(Of String), mailWindows As Integer = -1
        Dim received As String = ContactsFolderTests.MailedThroughAdminSettings(
            Sub()
                ' a message's OK is clicked; the CalendarCombo's licence notice (a plain window without OK) is left as it is
                ContactsFolderTests.Driving(New Dictionary(Of Type, Action(Of Form)) From {
                    {GetType(EmailDocProcess), Sub(f)
                                                   listed.AddRange(CType(EventHandlerTests.Member(f, "EmailDocList"), DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Event") & " " & r("Contact"))))
                                                   Dim kind As Object = EventHandlerTests.Member(f, "cmbType")
                                                   kind.Text = "Emails"
                                                   EventHandlerTests.Click(f, "cmdCheckAll")
                                                   EventHandlerTests.Click(f, "cmdSend")
                                                   mailWindows = Application.OpenForms.OfType(Of frmEmailOptions)().Count()
                                                   kind.Text = "Documents"
                                                   EventHandlerTests.Click(f, "cmdCheckAll")
                                                   EventHandlerTests.Click(f, "cmdPreview")
                                                   f.Close()
                                               End Sub},
                    {GetType(Form), Sub(input) If input.Text <> GetType(Janus.Windows.CalendarCombo.CalendarCombo).Assembly.GetName().Name Then FolderJobsTests.ClickButton(input, "OK")}},
                    Sub() CommandTests.MenuItem("&Tools", "Email and Document Processing").PerformClick())
            End Sub)
        Assert.Equal({"Send Email Plan" & userID & ", Ada", "Create Document Plan" & userID & ", Ada"}, listed)
        Assert.Contains("RCPT TO:<ada@example.test>", received)
        Assert.Contains("Subject: Welcome aboard " & userID, received)
        Assert.Contains("Glad to work with you", received)
        ' the e-mail sent, its window is not left open
        Assert.Equal(0, mailWindows)
        Assert.Equal("Dear Ada,", IO.File.ReadAllText(IO.Path.Combine(FenriLio.PublicVariables.locations.Documents, "Letters", "Letter" & userID & uc & ".doc")))
    End Sub

End Class
