' The test logs in, opens the main window, writes a temporary .doc file and clicks Tools >
' Document Templates, passing WindowsOpenTests.Failures a handler for each window type that can
' open. The templates handler counts the grid's rows, presses import and counts again once that
' click returns. The wizard handler picks the import option, opens the file, then describes and
' files it. The file dialog handler types the path and presses Open. The asserts want no failures,
' the file copied to the templates folder and exactly one new row.
Imports System.Reflection
Imports Xunit

''' <summary>
''' Document templates: a document chosen in the import wizard of Tools > Document Templates.
''' </summary>
Public Class DocumentTemplateWizardTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposes any main window a test left, so the next test does not start with it still
        ' open.
        If TalneVioApp.MainForm IsNot Nothing Then TalneVioApp.MainForm.Dispose()
    End Sub

    ' A document of this system's path chosen in the wizard's file dialog is copied to the templates folder and,
    ' described and filed, listed in the document templates window.
    <Fact>
    Public Sub ADocumentChosenInTheWizardIsListedAsATemplate()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        ' The user ID in the name keeps each run's file, and so its copy in the templates folder,
        ' apart from earlier runs.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "Welcome" & userID & ".doc")
        IO.File.WriteAllText(file, "Dear <</first name/>>,")
        ' -1 marks a count never taken: if the templates window never opens, before + 1 is 0
        ' against an after of -1, and the last assert fails.
        Dim before As Integer = -1, after As Integer = -1
        ' Reaches the private nested DialogForm type and its private fields.
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {{"Document Templates", Sub() CommandTests.MenuItem("&Tools", "Document Templates").PerformClick()}},
            New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(DocumentTemplatesSetupForm), Sub(f)
                                                      before = CType(EventHandlerTests.Member(f, "gexDocTemplates"), Janus.Windows.GridEX.GridEX).RecordCount
                                                      EventHandlerTests.Click(f, "cmdImportNewDocuments")
                                                      after = CType(EventHandlerTests.Member(f, "gexDocTemplates"), Janus.Windows.GridEX.GridEX).RecordCount
                                                      f.Close()
                                                  End Sub},
            {GetType(DocumentTemplatesWizardForm), Sub(f)
                                                       EventHandlerTests.Member(f, "optImportTemplate").Checked = True
                                                       EventHandlerTests.Click(f, "cmdNext")
                                                       EventHandlerTests.Click(f, "cmdOpenTemplate")
                                                       Dim setup As Object = EventHandlerTests.Member(f, "DocumentTemplateSetupControl1")
                                                       EventHandlerTests.Member(setup, "txtDescription").Text = "Welcome " & userID
                                                       ' Leave is raised by hand, since setting Text moves
                                                       ' no focus, so any Leave handler sees the typed
                                                       ' description.
                                                       EventHandlerTests.Raise(EventHandlerTests.Member(setup, "txtDescription"), "Leave", EventArgs.Empty)
                                                       EventHandlerTests.Member(setup, "cmbCategory").Text = "Letters"
                                                       EventHandlerTests.Raise(EventHandlerTests.Member(setup, "cmbCategory"), "Leave", EventArgs.Empty)
                                                       EventHandlerTests.Click(f, "cmdNext")
                                                       EventHandlerTests.Click(f, "cmdNext")
                                                   End Sub},
            {GetType(CommonDialog).GetNestedType("DialogForm", flags), Sub(f)
                                                                          ' The dialog form's owner field holds the FileDialog
                                                                          ' being shown. Its private name box and Open button
                                                                          ' are set and pressed. If a field name differs,
                                                                          ' GetField returns Nothing and the call throws.
                                                                          Dim dialog As Object = f.GetType().GetField("owner", flags Or BindingFlags.Public).GetValue(f)
                                                                          CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), Control).Text = file
                                                                          CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog), Button).PerformClick()
                                                                      End Sub}}, New List(Of String))
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.True(IO.File.Exists(IO.Path.Combine(FenriLio.PublicVariables.locations.DocTemplates, IO.Path.GetFileName(file))))
        ' Exactly one row is added.
        Assert.Equal(before + 1, after)
    End Sub
End Class
