' These xUnit tests drive the Contacts folder of a freshly built main window as a user would, and
' check the result in the window's grids and controls and in what the business-logic classes read
' back from the database. Each test logs in, seeds its records with names that carry the user ID,
' calls ContactsFolder, then clicks toolbar commands or raises control events. Modal windows are
' handled by timers that fire while a dialog's own loop runs: Answering answers message boxes and
' Driving hands each registered dialog type to its action. Rows, Command and OpenFromTheList all
' read the current folder's grid, so ContactsFolder has to run first. Dispose then closes every
' window and resets the software level for the next test.
Imports System.Reflection
Imports Xunit

''' <summary>
''' The Contacts folder as the main window opens it: contacts added through New are listed
''' at once, found by the quick search, opened by Open and a double-click, edited and deleted; the
''' contact window's parts (company contacts, profiles, activities, report, appointment, e-mail).
''' </summary>
Public Class ContactsFolderTests
    Implements IDisposable

    ' Each test leaves the level as the other tests take it and closes the windows it opened.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' ContactsFolder raises the level to Basic, so it is put back to 0 here whether or not the
        ' test finished.
        ZallaLix.clsSYSATRAGlobal.SoftwareLevel = 0
        ' ToList takes a snapshot first, because closing a form removes it from
        ' Application.OpenForms and would break an enumeration still running over that collection.
        For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) Not TypeOf x Is MainForm).ToList()
            f.Close()
        Next
        ' The main window is left out of the Close loop and disposed here instead; the null check
        ' covers a test that never built it.
        If TalneVioApp.MainForm IsNot Nothing Then TalneVioApp.MainForm.Dispose()
    End Sub

    ' The Contacts folder of a fresh folder list in the main window, at the Basic level (the demo's).
    Friend Shared Function ContactsFolder() As MainForm
        ' The level is set after the main window is prepared and before InitializeMainForm, so the
        ' folder list is built at Basic.
        WindowsOpenTests.WithMainWindow()
        ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic
        ' Reflection replaces the private field mRootFolder on TalneVioApp.ab with a new
        ' RootFolder, so each test starts from an empty folder list; if that field were renamed,
        ' GetField would return Nothing and SetValue would throw a NullReferenceException.
        GetType(TalneVioApp).GetField("mRootFolder", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(TalneVioApp.ab, New RootFolder)
        Dim main As MainForm = TalneVioApp.MainForm
        main.Show()
        main.InitializeMainForm()
        ' Every helper below assumes the Contacts folder is current after initialization, so the
        ' setup fails here rather than later inside a cast.
        Assert.IsType(Of ContactsFolder)(main.CurrentFolder)
        Return main
    End Function

    ' The record rows of the current folder's grid.
    Friend Shared Function Rows(ByVal main As MainForm) As List(Of Janus.Windows.GridEX.GridEXRow)
        ' The cast throws InvalidCastException when the current folder's content view is not a
        ' GridEXView, so this works only for grid-backed folders.
        Dim grid As Janus.Windows.GridEX.GridEX = CType(main.CurrentContentView, GridEXView).GridEX
        ' Only Record rows are kept, so group or other non-record rows the grid may return are
        ' never counted or matched.
        Return grid.GetRows().Where(Function(r) r.RowType = Janus.Windows.GridEX.RowType.Record).ToList()
    End Function

    ' A command of the main window's toolbar, by its text.
    Friend Shared Function Command(ByVal main As MainForm, ByVal text As String) As ToolStripItem
        ' Single throws unless exactly one toolbar item has this text, so callers must pass the
        ' exact text, mnemonic ampersand included, such as "&New".
        Return CType(EventHandlerTests.Member(main, "tbStandard"), ToolStrip).Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = text)
    End Function

    ' Runs an action with each message box it shows answered (its text kept in seen).
    Friend Shared Sub Answering(ByVal answer As DialogResult, ByVal seen As List(Of String), ByVal run As Action)
        ' The timer's Tick keeps arriving while run is blocked inside a message box's modal loop,
        ' and every 200 ms it answers any box found open.
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    ' Message boxes are recognized by the type name
                                    ' "MessageBoxForm". Their text is read from the private field
                                    ' msgbox_text, so GetValue throws if that field is missing.
                                    For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList()
                                        seen.Add(CStr(box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                        ' Setting DialogResult on a modal form closes it and
                                        ' returns that result to the code that showed it.
                                        box.DialogResult = answer
                                    Next
                                End Sub
        closer.Start()
        Try
            run()
        Finally
            ' Disposing in Finally stops the timer even when run throws, so it cannot answer boxes
            ' that belong to a later test.
            closer.Dispose()
        End Try
    End Sub

    ' The contact window a command opened for the contact (0 for a new one).
    Private Shared Function ContactWindow(ByVal uc As Integer) As ContactForm
        ' Single throws if two open contact windows share the code, for example two unsaved new
        ' windows that both carry 0.
        Return Application.OpenForms.OfType(Of ContactForm)().Single(Function(f) f.UniqueCode = uc)
    End Function

    ' An individual and a company added through New are listed at once, found by the quick search's
    ' last-name and company boxes, opened by Open and by a double-click, saved with their File As kept,
    ' and deleted from the main window after the user's Yes.
    <Fact>
    Public Sub ContactsAreAddedListedSearchedOpenedEditedAndDeleted()
        ' The user ID is appended to every name, so this run's rows can be told apart from rows
        ' left in the shared database, and each Single or SingleOrDefault below finds exactly one.
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim main As MainForm = ContactsFolder()
        Dim person As String = "Una Q" & userID, company As String = "Quill Co " & userID
        ' The first pass adds an individual and the second a company.
        For Each isCompany As Boolean In {False, True}
            Command(main, "&New").PerformClick()
            Dim f As ContactForm = ContactWindow(0)
            Dim contact As Object = EventHandlerTests.Member(f, "ContactControl")
            If isCompany Then
                ' The entity type value "2" makes the window a company, as the reading-pane test
                ' confirms ("2" for a company, "1" for a person).
                TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(EventHandlerTests.Member(contact, "cmbABookEntityType"), "2")
                EventHandlerTests.Member(contact, "txtCompanyEntityName").Text = company
            Else
                EventHandlerTests.Member(contact, "txtFullName").Text = person
                ' LostFocus is raised as if the user tabbed out of the full name, so the window
                ' builds the File As last name first: for user u7, "Una Qu7" is expected to list
                ' as "Qu7, Una".
                EventHandlerTests.Raise(EventHandlerTests.Member(contact, "txtFullName"), "LostFocus", EventArgs.Empty)
            End If
            Assert.True(f.SaveContactInfo())
            ' The window is closed before the next pass, so ContactWindow(0) there finds only the
            ' company's new window.
            f.Close()
        Next
        ' listed returns Nothing when no row has that File As, which the check after the delete
        ' relies on.
        Dim listed = Function(fileAs As String) Rows(main).SingleOrDefault(Function(r) r.Cells("ABookFileAs").Text = fileAs)
        Assert.NotNull(listed("Q" & userID & ", Una"))
        Assert.NotNull(listed(company))

        ' the quick search: the last name, then the company
        For Each search As String() In {({"txtSearch2", "Q" & userID, "Q" & userID & ", Una"}), ({"txtSearch3", "Quill Co " & userID, company})}
            For Each box As String In {"txtSearch1", "txtSearch2", "txtSearch3", "txtSearch4"}
                ' The other three boxes are emptied, so only one criterion applies at a time.
                CType(EventHandlerTests.Member(main, box), Control).Text = If(box = search(0), search(1), "")
            Next
            EventHandlerTests.Raise(EventHandlerTests.Member(main, search(0)), "KeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal({search(2)}, Rows(main).Select(Function(r) r.Cells("ABookFileAs").Text))
        Next

        ' the company opened by a double-click, the person by Open; an edit saved keeps the File As
        Dim grid As Janus.Windows.GridEX.GridEX = CType(main.CurrentContentView, GridEXView).GridEX
        ' The company search just run leaves exactly one row, so Single yields the company's code.
        Dim companyUC As Integer = CInt(Rows(main).Single().Cells("ABookUniqueCode").Text)
        grid.Row = Rows(main).Single().Position
        ' The double-click is raised on the grid after its current row is set, so it opens that
        ' row.
        EventHandlerTests.Raise(grid, "DoubleClick", EventArgs.Empty)
        ' ContactWindow finds the window by the company's code, which proves the double-click
        ' opened the company and no other contact.
        ContactWindow(companyUC).Close()
        ' The company box is cleared first, or the person's search would also be filtered by the
        ' company name and show no row.
        CType(EventHandlerTests.Member(main, "txtSearch3"), Control).Text = ""
        CType(EventHandlerTests.Member(main, "txtSearch2"), Control).Text = "Q" & userID
        EventHandlerTests.Raise(EventHandlerTests.Member(main, "txtSearch2"), "KeyDown", New KeyEventArgs(Keys.Enter))
        Dim personUC As Integer = CInt(Rows(main).Single().Cells("ABookUniqueCode").Text)
        grid.Row = Rows(main).Single().Position
        Command(main, "&Open").PerformClick()
        Dim opened As ContactForm = ContactWindow(personUC)
        EventHandlerTests.Member(EventHandlerTests.Member(opened, "ContactControl"), "txtNotes").Text = "Edited"
        Assert.True(opened.SaveContactInfo())
        opened.Close()
        Dim book As New SRBusinessLogic.SRBLAddressBook
        ' The saved edit is read back through the business layer: the notes changed while the File
        ' As stayed as built.
        Assert.Equal({"Q" & userID & ", Una", "Edited"}, {book.GetContactInfo(personUC).FileAs, book.GetContactInfo(personUC).Notes})

        ' Delete asks first; after the Yes the contact is gone from the list and the database
        Dim asked As New List(Of String)
        ' Delete is enabled only once a row is current, which the person search above leaves.
        Assert.True(Command(main, "&Delete").Enabled)
        Answering(DialogResult.Yes, asked, Sub() Command(main, "&Delete").PerformClick())
        ' The confirmation text is compared exactly, including its trailing space.
        Assert.Equal({"Are you sure you want to delete Q" & userID & ", Una? "}, asked)
        Assert.Null(listed("Q" & userID & ", Una"))
        ' The contact must be gone from the list, while its row stays in tblAddressBook with
        ' ABookDeleted set.
        Assert.True(CBool(TalneVio.Global.Functions.Data.GetDataFromSql("SELECT ABookDeleted FROM tblAddressBook WHERE ABookUniqueCode = " & personUC)))
    End Sub

    ' In each folder with a quick search a search that finds nothing empties the list; the box emptied
    ' again, Enter shows every row again.
    <Fact>
    Public Sub AnEmptiedQuickSearchShowsEveryRowAgain()
        Dim userID As String = WindowsOpenTests.LogIn()
        ' A property, a deal on it and a document attached to it are seeded, so the Properties,
        ' Transactions and Documents folders each have a row, which the check below requires.
        Dim prop As New ZallaLix.clsProperty With {.PropertyFileAsName = "Search " & userID, .PropertyPrivate = "False"}
        ' prop.PropertyUC is then used as the foreign key of the deal and the document.
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(prop))
        Call (New SRBusinessLogic.SRBLDealBrokerage).SaveDealBrokerage(New ZallaLix.clsDealBrokerage With {.DealName = "Search " & userID, .DealType_FK = "2", .DealBrokeragePropertyUC_FK = prop.PropertyUC, .DealBrokerageWhoEnteredUserLogin_FK = userID})
        Assert.True((New SRBusinessLogic.SRBLDocuments).SaveDocument(New ZallaLix.clsDocuments With {.DocumentTableUC_FK = "2", .DocumentRecordUC_FK = prop.PropertyUC, .DocumentPath = "letter.doc",
            .DocumentDescription = "Search " & userID, .DocumentIsWebsite = "False", .DocumentIsLinkToComputer = "False", .DocumentType = "1", .DocumentWhoEnteredUserLogin_FK = userID, .DocumentLocationChosenByUser = "False"}))
        Dim main As MainForm = ContactsFolder()
        ' One search box of the main window serves every folder in the loop.
        Dim box As Control = CType(EventHandlerTests.Member(main, "txtSearch1"), Control)
        ' The Contacts folder, current after ContactsFolder, is checked first and then the three
        ' other folders.
        For Each folder As ApplicationFolder In {main.CurrentFolder, TalneVioApp.RootFolder.PropertiesFolder, TalneVioApp.RootFolder.TransactionsFolder, TalneVioApp.RootFolder.DocumentsFolder}
            ' Switching CurrentFolder changes the content view, so Rows reads the new folder's
            ' grid.
            main.CurrentFolder = folder
            Dim all As Integer = Rows(main).Count
            Assert.True(all > 0, folder.FolderName)
            ' First a text that no row holds, which must leave 0 rows, then the empty text, which
            ' must bring back the count taken before the search.
            For Each text As String In {"Zzzz" & userID, ""}
                box.Text = text
                EventHandlerTests.Raise(box, "KeyDown", New KeyEventArgs(Keys.Enter))
                ' The failure message carries the folder, the text and the actual count.
                Assert.True(Rows(main).Count = If(text = "", all, 0), folder.FolderName & " " & text & ": " & Rows(main).Count)
            Next
        Next
    End Sub

    ' Admin Options' Custom Fields: a field of each data type the field window offers is added for contacts (a
    ' lookup field on a list of two values) and an Integer one for properties; each shows in the contact and the
    ' property window edited as its type calls for (choices, a number or date box that takes no letter, a list, one
    ' that also takes a typed value), and what is entered there is kept as the type says and there again when the
    ' window is opened again.
    <Fact>
    Public Sub CustomFieldsAreSetUpShownAndKeepTheirValues()
        Dim userID As String = WindowsOpenTests.LogIn()
        ' The contact is saved directly through the business layer, so only the custom fields are
        ' entered through the window.
        Dim contactUC As Integer = (New SRBusinessLogic.SRBLAddressBook).SaveContactInfo(userID, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Cy", .LastName = "C" & userID, .FileAs = "C" & userID & ", Cy", .WhoEntered = userID})
        Dim prop As New ZallaLix.clsProperty With {.PropertyFileAsName = "Custom " & userID}
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(prop))
        Dim list As New ZallaLix.clsCustomAttributeFieldLookupList With {.CustomAttributeFieldLookupListName = "List " & userID}
        Call (New SRBusinessLogic.SRBLCustomAttributeFieldLookupList).SaveCustomAttributeFieldLookupList(list)
        For Each value As String In {"Referral", "Open House"}
            ' The two list values are inserted by parameterized SQL, with each value's unique code
            ' also used as its order, so the list shows Referral before Open House as checked
            ' below.
            Dim D As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
            Dim uc As Long = D.GetNextUniqueCode("tblCustomAttributeFieldLookupListData", "CustomAttributeFieldLookupListDataUC")
            D.SQL = "INSERT INTO tblCustomAttributeFieldLookupListData (CustomAttributeFieldLookupListDataUC, CustomAttributeFieldLookupListUC_FK, CustomAttributeFieldLookupListDataName, CustomAttributeFieldLookupListDataOrder) VALUES (@UC, @List, @Name, @UC)"
            D.InitializeCommand()
            D.AddParameter("@UC", SqlDbType.Int, 4, uc)
            D.AddParameter("@List", SqlDbType.Int, 4, CInt(list.CustomAttributeFieldLookupListUC))
            D.AddParameter("@Name", SqlDbType.VarChar, 255, value)
            ' GetDataTable is used here to run the INSERT.
            D.GetDataTable()
        Next
        Dim main As MainForm = ContactsFolder()
        ' types is filled from the first field window's data type choices, and made collects the
        ' name of each field saved.
        Dim types As New List(Of String), made As New List(Of String)
        ' The map expects this chain: Admin Options opens frmAdmin, Custom Fields opens the
        ' classification window, each Add opens the field chooser, and New Field opens the setup
        ' window.
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmAdmin), Sub(f)
                                    EventHandlerTests.Click(f, "cmdCustomFields")
                                    f.Close()
                                End Sub},
            {GetType(CustomFieldTableClassificationSetupForm), Sub(f)
                                                                   ' A post-test loop is needed because types stays
                                                                   ' empty until the first setup window runs: both
                                                                   ' counts start at 0 and a pre-test loop would stop
                                                                   ' before any field was made. Each Add makes one
                                                                   ' field, until there is one per offered type.
                                                                   Do
                                                                       EventHandlerTests.Click(f, "cmdAdd")
                                                                   Loop Until made.Count = types.Count
                                                                   ' Switching the table to properties and adding once
                                                                   ' more makes the Integer field for properties,
                                                                   ' because the setup window picks Integer once every
                                                                   ' offered type has a field.
                                                                   EventHandlerTests.Member(f, "cmbChooseTable").SetComboSelectionValue(CStr(FenriLio.Enums.eTables.ePropertyTable))
                                                                   EventHandlerTests.Click(f, "cmdAdd")
                                                                   EventHandlerTests.Click(f, "cmdExit")
                                                               End Sub},
            {GetType(CustomFieldChooseFieldsForm), Sub(f) EventHandlerTests.Click(f, "cmdNewField")},
            {GetType(CustomFieldSetupForm), Sub(f)
                                                Dim offered As DataTable = EventHandlerTests.Member(f, "cmbDataType").DataSource
                                                ' `& ""` turns a DBNull value into "", so a blank
                                                ' choice in the list is dropped and not counted as a
                                                ' type.
                                                If types.Count = 0 Then types.AddRange(offered.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Value") & "")).Where(Function(v) v <> ""))
                                                ' Field names count up from zero, so the third field
                                                ' made by user u7 is "F2 u7".
                                                EventHandlerTests.Member(f, "txtFieldName").Text = "F" & made.Count & " " & userID
                                                EventHandlerTests.Member(f, "cmbDataType").SetComboSelectionValue(If(made.Count < types.Count, types(made.Count), CStr(FenriLio.Enums.eCustomFieldDataTypes.eInteger)))
                                                ' The lookup list box is filled only when the chosen
                                                ' type shows that group, that is, for the lookup
                                                ' types.
                                                If EventHandlerTests.Member(f, "gbLookupList").Visible Then EventHandlerTests.Member(f, "cmbLookupList").SetComboSelectionValue(list.CustomAttributeFieldLookupListUC)
                                                ' The name is recorded before Save, with the same
                                                ' count used for the name above, so made.Count moves
                                                ' on to the next type before the next setup window
                                                ' opens.
                                                made.Add("F" & made.Count & " " & userID)
                                                EventHandlerTests.Click(f, "cmdSave")
                                            End Sub}}
        ' Message boxes raised while Driving runs the admin chain are answered OK by a second
        ' timer.
        Answering(DialogResult.OK, New List(Of String), Sub() Driving(drive, Sub() CommandTests.MenuItem("&Tools", "Admin Options...").PerformClick()))
        ' Eleven fields are expected: one contact field for each of the ten offered types and the
        ' property's Integer field.
        Assert.Equal(11, made.Count)

        ' a window's rows of these fields by name, each drawn for its type, and what a row shows
        Dim rows = Function(f As Form) CType(EventHandlerTests.Member(EventHandlerTests.Member(f, "fvCustomAttributes"), "pnlFields"), Control).Controls.OfType(Of FieldValueSearchControl) _
                                           .Where(Function(r) made.Contains(r.lblFieldName.Text)).ToDictionary(Function(r) r.lblFieldName.Text)
        ' shown joins the texts of the visible controls named like "field*" with "/", leaving out
        ' unchecked radio buttons, so a Yes/No row yields only its checked choice.
        Dim shown = Function(r As FieldValueSearchControl) String.Join("/", r.Controls.OfType(Of Control).Where(Function(c) c.Name Like "field*" And c.Visible _
                                                                                  And (Not TypeOf c Is RadioButton OrElse CType(c, RadioButton).Checked)).Select(Function(c) c.Text))
        ' These are the values each type is expected to be stored as. "Walk-in" is not in the
        ' list, so only the editable lookup can take it, and "Open House" is item 1 of the list.
        Dim entered As New Dictionary(Of FenriLio.Enums.eCustomFieldDataTypes, String) From {
            {FenriLio.Enums.eCustomFieldDataTypes.eText, "Blue"}, {FenriLio.Enums.eCustomFieldDataTypes.eHyperlink, "127.0.0.1/listing"},
            {FenriLio.Enums.eCustomFieldDataTypes.eBoolean, "False"}, {FenriLio.Enums.eCustomFieldDataTypes.eCurrency, "1250.50"},
            {FenriLio.Enums.eCustomFieldDataTypes.eDecimal, "2.75"}, {FenriLio.Enums.eCustomFieldDataTypes.eInteger, "12"},
            {FenriLio.Enums.eCustomFieldDataTypes.ePercent, "4.5"}, {FenriLio.Enums.eCustomFieldDataTypes.eDate, "1/15/2024"},
            {FenriLio.Enums.eCustomFieldDataTypes.eLookupEditable, "Walk-in"}, {FenriLio.Enums.eCustomFieldDataTypes.eLookupUneditable, "Open House"}}
        ' rows keys a window's custom field rows by label, kept to this run's field names. Its
        ' ToDictionary throws if two rows share a label.
        Dim contact As ContactForm = OpenFromTheList(main, contactUC)
        ' The contact window must show the ten contact fields in the order they were made, and not
        ' the property's field.
        Assert.Equal(made.Take(10), rows(contact).Keys)
        For Each row As FieldValueSearchControl In rows(contact).Values
            ' field0 is each row's first edit control; its kind depends on the field's type.
            Dim box As Control = row.Controls("field0")
            Select Case row.fielddatatype
                Case FenriLio.Enums.eCustomFieldDataTypes.eBoolean
                    Assert.Equal({"Yes", "No", "N/A"}, row.Controls.OfType(Of SRCustomControls.SRRadioButton).Select(Function(c) c.Text))
                    ' Checking field1 is expected to be stored as False, which the comparison with
                    ' entered checks below.
                    CType(row.Controls("field1"), RadioButton).Checked = True
                Case FenriLio.Enums.eCustomFieldDataTypes.eDate
                    CType(box, SRCustomControls.SRTextBoxDate).Value = #1/15/2024#
                Case FenriLio.Enums.eCustomFieldDataTypes.eLookupEditable, FenriLio.Enums.eCustomFieldDataTypes.eLookupUneditable
                    Dim combo As SRCustomControls.SRUIComboBox = CType(box, SRCustomControls.SRUIComboBox)
                    Assert.Equal({"Referral", "Open House"}, Enumerable.Range(0, combo.Items.Count).Select(Function(i) combo.Items(i).Text))
                    ' The editable lookup must use the Combo style, which takes typed text, and
                    ' the uneditable one must not.
                    Assert.Equal(row.fielddatatype = FenriLio.Enums.eCustomFieldDataTypes.eLookupEditable, combo.ComboStyle = Janus.Windows.EditControls.ComboStyle.Combo)
                    If combo.ComboStyle = Janus.Windows.EditControls.ComboStyle.Combo Then combo.Text = "Walk-in" Else combo.SelectedIndex = 1
                Case FenriLio.Enums.eCustomFieldDataTypes.eText, FenriLio.Enums.eCustomFieldDataTypes.eHyperlink
                    box.Text = entered(row.fielddatatype)
                ' The remaining types are the number types: currency, decimal, integer and
                ' percent.
                Case Else
                    ' a number box refuses a letter typed into it
                    Dim key As New KeyPressEventArgs("l"c)
                    EventHandlerTests.Raise(box, "KeyPress", key)
                    ' Handled set to true means the box rejected the letter; the field's label
                    ' names the failing row.
                    Assert.True(key.Handled, row.lblFieldName.Text)
                    CType(box, Janus.Windows.GridEX.EditControls.NumericEditBox).Value = entered(row.fielddatatype)
            End Select
        Next
        ' The rows' texts are taken before saving, so they can be compared with the same rows
        ' after the window is opened again.
        Dim before As List(Of String) = rows(contact).Values.Select(shown).ToList()
        Assert.True(contact.SaveContactInfo())
        contact.Close()
        Dim kept As ZallaLix.clsCustomAttributeCollection = (New SRBusinessLogic.SRBLAddressBook).GetContactInfo(contactUC).CustomAttributeCollection
        Dim after As Dictionary(Of String, FieldValueSearchControl) = rows(OpenFromTheList(main, contactUC))
        Assert.Equal(before, after.Values.Select(shown))
        For Each row As FieldValueSearchControl In after.Values
            ' Each row's stored value is the attribute whose field code equals the row's Tag. Val
            ' on both sides lets a string code match a numeric Tag, and Single requires exactly
            ' one such attribute.
            Dim value As String = Enumerable.Range(0, kept.Count).Select(Function(i) kept(i)).Single(Function(a) Val(a.CustomAttributeFieldUC_FK) = Val(row.Tag)).CustomAttributeFieldValue
            ' A stored date is parsed and reformatted in the entered form, so a stored value with
            ' a time part or another format still matches.
            Assert.Equal(entered(row.fielddatatype), If(row.fielddatatype = FenriLio.Enums.eCustomFieldDataTypes.eDate, Format(CDate(value), "M/d/yyyy"), value))
        Next
        ' Single requires one open property window, so the first is closed before the second is
        ' opened.
        Dim propertyWindow = Function() As PropertyForm
                                 PropertyForm.OpenForm(CLng(prop.PropertyUC))
                                 Return Application.OpenForms.OfType(Of PropertyForm)().Single()
                             End Function
        Dim window As PropertyForm = propertyWindow()
        Assert.Equal({made(10)}, rows(window).Keys)
        ' In the property window the Integer field is drawn as an SRTextBoxNumber, unlike the
        ' NumericEditBox used for number fields in the contact window.
        Assert.IsType(Of SRCustomControls.SRTextBoxNumber)(rows(window)(made(10)).Controls("field0"))
        rows(window)(made(10)).Controls("field0").Text = "3"
        EventHandlerTests.Click(window, "cmdSave")
        window.Close()
        ' The value typed and saved must be shown again in a newly opened property window.
        Assert.Equal("3", rows(propertyWindow())(made(10)).Controls("field0").Text)
    End Sub

    ' The contacts list's row of the contact made current and opened by Open.
    Friend Shared Function OpenFromTheList(ByVal main As MainForm, ByVal uc As Integer) As ContactForm
        Dim grid As Janus.Windows.GridEX.GridEX = CType(main.CurrentContentView, GridEXView).GridEX
        ' Single requires exactly one listed row with this code, so the contact must be in the
        ' current list and the Contacts folder current.
        grid.Row = Rows(main).Single(Function(r) r.Cells("ABookUniqueCode").Text = CStr(uc)).Position
        Command(main, "&Open").PerformClick()
        ' The window is looked up by the contact's code, which proves Open opened the row made
        ' current.
        Return ContactWindow(uc)
    End Function

    ' A buyer's profile started in the contact window shows its kind and is saved; with an investor's
    ' profile added, both come back in the contact window with their kind and their values.
    <Fact>
    Public Sub ProfilesComeBackWithTheirKindAndValues()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim book As New SRBusinessLogic.SRBLAddressBook
        Dim uc As Integer = book.SaveContactInfo(userID, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Pat", .LastName = "P" & userID, .FileAs = "P" & userID & ", Pat", .WhoEntered = userID})
        Dim main As MainForm = ContactsFolder()
        Dim f As ContactForm = OpenFromTheList(main, uc)
        Dim profiles As Object = EventHandlerTests.Member(f, "ContactProfileCollectionControl")
        ' The new profile is marked to save before the contact is saved, as the investor profile
        ' added below is through MarkToSave.
        EventHandlerTests.Member(profiles, "chkMarkToSave").Checked = True
        ' A new profile starts as a Buyer.
        Assert.Equal("Buyer", EventHandlerTests.Member(profiles, "cmbProfileType").Text)
        ' The profile's editor is the first control in pnlProfile; the prices are set there as
        ' Decimal values.
        EventHandlerTests.Member(EventHandlerTests.Member(profiles, "pnlProfile").Controls(0), "txtPriceFrom").Value = 700000D
        EventHandlerTests.Member(EventHandlerTests.Member(profiles, "pnlProfile").Controls(0), "txtPriceTo").Value = 800000D
        Assert.True(f.SaveContactInfo())
        f.Close()
        Dim contact As ZallaLix.clsAddressBook = book.GetContactInfo(uc)
        ' The investor profile is added through the business layer, not the window, so the window
        ' has to load a profile it did not create.
        contact.ProfileCollection.Add(New ZallaLix.clsAddressBookProfileInvestorResidential With {.ABookProfileDealStatusIsActive = "True", .PriceTo = "400000", .MarkToSave = True})
        book.UpdateContactInfo(userID, contact)
        f = OpenFromTheList(main, uc)
        profiles = EventHandlerTests.Member(f, "ContactProfileCollectionControl")
        Dim shown As New List(Of String)
        For i As Integer = 0 To 1
            EventHandlerTests.Member(profiles, "cmbProfiles").SelectedIndex = i
            ' Val turns the price into a number, so 800000D shows as "Buyer 800000".
            shown.Add(EventHandlerTests.Member(profiles, "cmbProfileType").Text & " " & Val(EventHandlerTests.Member(EventHandlerTests.Member(profiles, "pnlProfile").Controls(0), "txtPriceTo").Value))
        Next
        ' The list is sorted because the order of the two profiles in cmbProfiles is not checked.
        shown.Sort()
        Assert.Equal({"Buyer 800000", "Investor 400000"}, shown)
        Assert.True(f.SaveContactInfo())
        f.Close()
        ' Saving the window again must leave one investor profile, not a copy of it.
        Assert.Single(book.GetContactInfo(uc).ProfileCollection.Cast(Of Object).OfType(Of ZallaLix.clsAddressBookProfileInvestorResidential))
    End Sub

    ' A person given a company in the contact window is listed in the company's Company Contacts and
    ' offered as its main contact; the person's window shows the company again.
    <Fact>
    Public Sub APersonLinkedToACompanyShowsInItsCompanyContacts()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim book As New SRBusinessLogic.SRBLAddressBook
        Dim companyUC As Integer = book.SaveContactInfo(userID, New ZallaLix.clsAddressBookCompany With {.CompanyName = "Link Co " & userID, .FileAs = "Link Co " & userID, .WhoEntered = userID})
        Dim personUC As Integer = book.SaveContactInfo(userID, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Lee", .LastName = "L" & userID, .FileAs = "L" & userID & ", Lee", .WhoEntered = userID})
        Dim main As MainForm = ContactsFolder()
        Dim person As ContactForm = OpenFromTheList(main, personUC)
        ' Choosing the company's code in the person's company box links the two.
        TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(EventHandlerTests.Member(EventHandlerTests.Member(person, "ContactControl"), "cmbCompany"), CStr(companyUC))
        Assert.True(person.SaveContactInfo())
        person.Close()
        Dim company As ContactForm = OpenFromTheList(main, companyUC)
        Dim list As Object = EventHandlerTests.Member(company, "ContactCompanyContactListDataControl")
        Assert.Equal({"L" & userID & ", Lee"}, CType(EventHandlerTests.Member(list, "gexContacts"), Janus.Windows.GridEX.GridEX).GetRows().Select(Function(r) r.Cells("Display").Text))
        ' A negative index would mean the person is not offered as the company's main contact.
        Assert.True(EventHandlerTests.Member(list, "cmbMainContact").SetComboSelectionValue(CStr(personUC)) >= 0)
        company.Close()
        person = OpenFromTheList(main, personUC)
        Assert.Equal("Link Co " & userID, EventHandlerTests.Member(EventHandlerTests.Member(person, "ContactControl"), "cmbCompany").Text)
        person.Close()
    End Sub

    ' The reading pane shows the list's current contact in its layout from the first one on: a person's
    ' full name, the phones of the default layout under their names, the e-mail and the File As; a
    ' company's name as its File As; a contact saved in its window stays in the pane.
    <Fact>
    Public Sub TheReadingPaneShowsTheCurrentContact()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim book As New SRBusinessLogic.SRBLAddressBook
        ' The person has a company name, a mobile phone and an e-mail, so each pane field checked
        ' below has a value.
        Dim personUC As Integer = book.SaveContactInfo(userID, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Rae", .LastName = "R" & userID, .FileAs = "R" & userID & ", Rae",
            .CompanyName = "Pane Co " & userID, .PhoneMobile = "555-0101", .EMail1 = "rae@example.com", .WhoEntered = userID})
        Dim companyUC As Integer = book.SaveContactInfo(userID, New ZallaLix.clsAddressBookCompany With {.CompanyName = "Pane Co " & userID, .FileAs = "Pane Co " & userID, .WhoEntered = userID})
        Dim main As MainForm = ContactsFolder()
        Dim pane As Object = main.CurrentFolder.PreviewControl
        Dim shown = Function(name As String) CType(EventHandlerTests.Member(pane, name), Control).Text
        Dim entityType = Function() TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(EventHandlerTests.Member(pane, "cmbABookEntityType"))
        ' Before any row is made current, the pane's entity type must match the first listed row,
        ' which shows the pane fills from the first row.
        Assert.Equal(Rows(main)(0).Cells("ABookEntityTypeUC_FK").Text, entityType())
        Dim grid As Janus.Windows.GridEX.GridEX = CType(main.CurrentContentView, GridEXView).GridEX
        grid.Row = Rows(main).Single(Function(r) r.Cells("ABookUniqueCode").Text = CStr(personUC)).Position
        ' A person's entity type is "1"; the third phone slot is labelled Mobile and shows the
        ' mobile number.
        Assert.Equal({"1", "Rae R" & userID, "Primary", "Business", "Mobile", "555-0101", "rae@example.com", "R" & userID & ", Rae"},
                     {entityType(), shown("txtFullName"), shown("lblPhone1"), shown("lblPhone2"), shown("lblPhone3"), shown("txtPhone3"), shown("txtEmail"), shown("cmbFileAs")})
        grid.Row = Rows(main).Single(Function(r) r.Cells("ABookUniqueCode").Text = CStr(companyUC)).Position
        ' The company shows entity type "2" and its name as its File As.
        Assert.Equal({"2", "Pane Co " & userID}, {entityType(), shown("cmbFileAs")})
        ' saved in its window, the person is listed again and shown in the pane
        Dim f As ContactForm = OpenFromTheList(main, personUC)
        Assert.True(f.SaveContactInfo())
        f.Close()
        ' After the save and close, the pane still shows the person.
        Assert.Equal("Rae R" & userID, shown("txtFullName"))
    End Sub

    ' Runs an action while each dialog of a type in drive is handed, once, to its action (posted, as a
    ' user's click); what an action throws fails the run (its dialog is closed).
    Friend Shared Sub Driving(ByVal drive As Dictionary(Of Type, Action(Of Form)), ByVal run As Action)
        ' done makes each dialog's action run only once, although the timer finds the dialog again
        ' every 300 ms while it stays open.
        Dim done As New HashSet(Of Form), failed As New List(Of String)
        Dim driver As New Timer With {.Interval = 300}
        AddHandler driver.Tick, Sub()
                                    ' Only visible windows are acted on, so an action never runs
                                    ' on a dialog that is not shown yet.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) drive.ContainsKey(x.GetType()) AndAlso x.Visible).ToList()
                                        If done.Add(f) Then
                                            Dim dialog As Form = f
                                            ' BeginInvoke posts the action to the dialog's message
                                            ' queue, so the tick handler returns first and the
                                            ' action runs as a user's click would, even when it
                                            ' opens another modal dialog.
                                            f.BeginInvoke(New Action(Sub()
                                                                         Try
                                                                             drive(dialog.GetType())(dialog)
                                                                         Catch ex As Exception
                                                                             ' A failure is recorded and its dialog closed, so
                                                                             ' run can return; the failure is reported only after
                                                                             ' the run ends.
                                                                             failed.Add(ex.ToString())
                                                                             dialog.Close()
                                                                         End Try
                                                                     End Sub))
                                        End If
                                    Next
                                End Sub
        driver.Start()
        Try
            run()
        Finally
            driver.Dispose()
        End Try
        ' All the recorded exceptions are joined into one failure message.
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
    End Sub

    ' The texts of the grids a window shows.
    Friend Shared Function GridTexts(ByVal c As Control) As List(Of String)
        ' The control tree is walked depth first, and every cell of each DataGridView is collected
        ' row by row; `& ""` turns an empty cell into "".
        Dim texts As New List(Of String)
        If TypeOf c Is DataGridView Then
            Dim grid As DataGridView = CType(c, DataGridView)
            For i As Integer = 0 To grid.RowCount - 1
                For j As Integer = 0 To grid.ColumnCount - 1
                    texts.Add(grid(j, i).Value & "")
                Next
            Next
        End If
        For Each child As Control In c.Controls
            texts.AddRange(GridTexts(child))
        Next
        Return texts
    End Function

    ' Print > This Contact: the wizard opens on its last step and Finish shows that contact's report
    ' in the report viewer, no other contact.
    <Fact>
    Public Sub ThisContactsReportShowsThatContactAlone()
        ' Two contacts share a last name, so a report of more than this contact would also show
        ' Rex, which the last check rules out.
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim book As New SRBusinessLogic.SRBLAddressBook
        Dim uc As Integer = book.SaveContactInfo(userID, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Ray", .LastName = "Report" & userID, .FileAs = "Report" & userID & ", Ray", .WhoEntered = userID})
        book.SaveContactInfo(userID, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Rex", .LastName = "Report" & userID, .FileAs = "Report" & userID & ", Rex", .WhoEntered = userID})
        Dim f As ContactForm = OpenFromTheList(ContactsFolder(), uc)
        Dim shown As New List(Of String), types As New List(Of ZallaLix.clsReportCriteria.eReportType)
        Driving(New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmReportWizard), Sub(wizard) EventHandlerTests.Click(wizard, "cmdNext")},
            {GetType(frmReportViewer), Sub(viewer)
                                           shown.AddRange(GridTexts(viewer))
                                           viewer.Close()
                                       End Sub}},
            Sub() CommandTests.Item(CType(EventHandlerTests.Member(f, "UiCommandBar1"), ToolStrip).Items, "This Contact").PerformClick())
        Assert.Contains("Report" & userID & ", Ray", shown)
        Assert.DoesNotContain("Report" & userID & ", Rex", shown)
        f.Close()
    End Sub

    ' The contact window shows the contact's last activity, and its View All lists the two activities
    ' and opens the one chosen for edit, its comments shown.
    <Fact>
    Public Sub TwoActivitiesShowInViewAllAndOpenForEdit()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim book As New SRBusinessLogic.SRBLAddressBook
        Dim uc As Integer = book.SaveContactInfo(userID, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Ava", .LastName = "A" & userID, .FileAs = "A" & userID & ", Ava", .WhoEntered = userID})
        For Each note As String In {"Called her", "Sent the listing"}
            ' Both activities are entered with the current time, and the second is the one the
            ' contact window must show.
            Assert.True(book.SaveActivity(New ZallaLix.clsAddressBookActivity With {.ABActivityABookUC_FK = CStr(uc), .ABActivityTypeUC_FK = "1", .ABActivityNotes = note,
                .ABActivityDateTimeEntered = CStr(Now), .ABActivityWhoEnteredUserLogin_FK = userID}))
        Next
        Dim f As ContactForm = OpenFromTheList(ContactsFolder(), uc)
        Assert.Contains("Sent the listing", EventHandlerTests.Member(EventHandlerTests.Member(f, "ContactControl"), "lblActivity").Text)
        Dim listed As New List(Of String), edited As New List(Of String)
        Driving(New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(ActivityList), Sub(list)
                                        Dim grid As Janus.Windows.GridEX.GridEX = CType(EventHandlerTests.Member(list, "gexActivity"), Janus.Windows.GridEX.GridEX)
                                        listed.AddRange(grid.GetRows().Select(Function(r) r.Cells("Comments").Text))
                                        grid.Row = grid.GetRows().Single(Function(r) r.Cells("Comments").Text = "Sent the listing").Position
                                        ' Edit opens the chosen activity, which the same Driving
                                        ' call hands to the ActivityForm entry.
                                        EventHandlerTests.Click(list, "cmdEdit")
                                        list.Close()
                                    End Sub},
            {GetType(ActivityForm), Sub(activity)
                                        edited.Add(EventHandlerTests.Member(activity, "txtComments").Text)
                                        activity.Close()
                                    End Sub}},
            Sub() EventHandlerTests.Click(EventHandlerTests.Member(f, "ContactControl"), "cmdViewAllAct"))
        ' The list is sorted because the grid's order is not checked.
        listed.Sort()
        Assert.Equal({"Called her", "Sent the listing"}, listed)
        Assert.Equal({"Sent the listing"}, edited)
        f.Close()
    End Sub

    ' Add > Appointment in the contact window opens a new appointment that lists the contact among
    ' its related contacts, and saves it with the contact.
    <Fact>
    Public Sub AnAppointmentAddedFromTheContactCarriesIt()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim uc As Integer = (New SRBusinessLogic.SRBLAddressBook).SaveContactInfo(userID, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Abe", .LastName = "Appt" & userID, .FileAs = "Appt" & userID & ", Abe", .WhoEntered = userID})
        Dim main As MainForm = ContactsFolder()
        Dim f As ContactForm = OpenFromTheList(main, uc)
        Dim related As New List(Of String), appointmentUC As Integer
        Driving(New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(AppointmentsForm), Sub(appointment)
                                            Dim list As ListBox = CType(EventHandlerTests.Member(appointment, "lvwRelatedContacts"), ListBox)
                                            related.AddRange(list.Items.Cast(Of Object).Select(Function(i) list.GetItemText(i)))
                                            EventHandlerTests.Member(appointment, "txtSubject").Text = "Showing " & userID
                                            ' The appointment's code is read from its label before
                                            ' saving, so the saved appointment can be fetched
                                            ' below.
                                            appointmentUC = CInt(EventHandlerTests.Member(appointment, "lblUniqueCode").Text)
                                            CommandTests.Item(CType(EventHandlerTests.Member(appointment, "UiCommandBar1"), ToolStrip).Items, "&Save and Close").PerformClick()
                                        End Sub}},
            Sub() CommandTests.Item(CType(EventHandlerTests.Member(f, "UiCommandBar1"), ToolStrip).Items, "Appointment").PerformClick())
        Assert.Equal({"Appt" & userID & ", Abe"}, related)
        Dim saved As ZallaLix.clsAppointment = (New SRBusinessLogic.SRBLAppointment).GetAppointment(appointmentUC, userID)
        ' The appointment must store the subject typed and, as its related contacts, the code of
        ' the one contact.
        Assert.Equal({"Showing " & userID, CStr(uc)}, {saved.Subject, saved.RelatedContacts})
        f.Close()
    End Sub

    ' Runs what sends mail with the admin window's e-mail settings pointing at an SMTP listener on 127.0.0.1 (put back
    ' afterwards) and gives what the listener received.
    Friend Shared Function MailedThroughAdminSettings(ByVal send As Action) As String
        ' Port 0 lets the system choose a free port, which is read back from LocalEndpoint when
        ' the settings are filled.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim received As New Text.StringBuilder
        ' Serve is given the listener and the builder that collects what the listener receives.
        Dim server As Threading.Thread = EllaVik.Tests.SendEmailTests.Serve(listener, received)
        Dim settings As ZallaLix.clsAdmin.clsEmailSettings = ZallaLix.Global.PublicVariables.AdminSettings.EmailSettings
        ' The current e-mail settings are kept, so they can be restored in Finally.
        Dim external As ZallaLix.clsAdmin.clsEmailSettings.eExternalEmailOptions = settings.ExternalEmails, host As String = settings.EmailServerHostName, port As Long = settings.ServerPortNumber
        Try
            ' frmAdminEmailSettings.OpenForm is run under Driving, which points the settings at
            ' the listener and saves them.
            Driving(New Dictionary(Of Type, Action(Of Form)) From {
                {GetType(frmAdminEmailSettings), Sub(admin)
                                                     EventHandlerTests.Member(admin, "optExtCompanyServer").Checked = True
                                                     EventHandlerTests.Member(admin, "txtEmailServerHostName").Text = "127.0.0.1"
                                                     EventHandlerTests.Member(admin, "txtEmailPort").Text = CStr(CType(listener.LocalEndpoint, Net.IPEndPoint).Port)
                                                     EventHandlerTests.Click(admin, "cmdSave")
                                                     admin.Close()
                                                 End Sub}},
                AddressOf frmAdminEmailSettings.OpenForm)
            send()
            ' Join waits at most 10 seconds for the server thread and does not fail on a timeout;
            ' the caller's checks on the text decide.
            server.Join(10000)
        Finally
            listener.Stop()
            settings.ExternalEmails = external
            settings.EmailServerHostName = host
            settings.ServerPortNumber = port
            ' The old settings are written back to the database even when sending throws.
            settings.SaveSettingsToDb()
        End Try
        Return received.ToString()
    End Function

    ' The contact window's Contact Types chooser moves the last entry of its list across and back, then the last two
    ' across, with no error; the entries chosen are saved with the contact.
    <Fact>
    Public Sub TheContactTypesChooserMovesTheLastEntryAcrossAndBack()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim book As New SRBusinessLogic.SRBLAddressBook
        Dim uc As Integer = book.SaveContactInfo(userID, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Tia", .LastName = "T" & userID, .FileAs = "T" & userID & ", Tia", .WhoEntered = userID})
        Dim f As ContactForm = OpenFromTheList(ContactsFolder(), uc)
        Dim chosen As New List(Of String)
        Try
            Driving(New Dictionary(Of Type, Action(Of Form)) From {
                {GetType(frmChoose), Sub(choose)
                                         Dim all As Janus.Windows.GridEX.GridEX = EventHandlerTests.Member(choose, "gexAll"), mine As Janus.Windows.GridEX.GridEX = EventHandlerTests.Member(choose, "gexChosen")
                                         ' Each move makes the source grid's last row current
                                         ' first: the last entry goes across, comes back, and then
                                         ' the last two entries go across.
                                         For Each move As String In {"cmdAdd", "cmdRemove", "cmdAdd", "cmdAdd"}
                                             Dim from As Janus.Windows.GridEX.GridEX = If(move = "cmdAdd", all, mine)
                                             ' RowCount - 1 is the index of the last row of the
                                             ' source grid.
                                             from.Row = from.RowCount - 1
                                             EventHandlerTests.Click(choose, move)
                                         Next
                                         chosen.AddRange(mine.GetRows().Select(Function(r) CStr(r.Cells("Value").Value)))
                                         EventHandlerTests.Click(choose, "cmdOK")
                                     End Sub}}, Sub() EventHandlerTests.Click(EventHandlerTests.Member(f, "ContactControl"), "btnLabelEntryTypes"))
        Finally
            ' Finally saves and closes the window even when the chooser fails, so no contact
            ' window stays open.
            f.SaveContactInfo()
            f.Close()
        End Try
        ' EntryTypes holds the chosen values separated by commas; both sides are sorted because
        ' the order is not checked.
        Assert.Equal(chosen.OrderBy(Function(c) c), book.GetContactInfo(uc).EntryTypes.Split(","c).OrderBy(Function(c) c))
    End Sub

    ' With the admin window's e-mail settings pointing at an SMTP listener on 127.0.0.1, an e-mail
    ' written in the contact window's e-mail window reaches it, to the contact's address.
    <Fact>
    Public Sub AnEmailFromTheContactWindowReachesTheConfiguredServer()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim uc As Integer = (New SRBusinessLogic.SRBLAddressBook).SaveContactInfo(userID, New ZallaLix.clsAddressBookIndividual With {.FirstName = "Eve", .LastName = "Mail" & userID, .FileAs = "Mail" & userID & ", Eve", .EMail1 = "eve@example.test", .WhoEntered = userID})
        Dim main As MainForm = ContactsFolder()
        ' The window is opened inside the send action and closed after the mail is received.
        Dim f As ContactForm = Nothing
        Dim received As String = MailedThroughAdminSettings(
            Sub()
                f = OpenFromTheList(main, uc)
                EventHandlerTests.Click(EventHandlerTests.Member(f, "ContactControl"), "btnLabelEMail")
                ' The e-mail window opened from the contact window must be the only one open.
                Dim email As frmEmailOptions = Application.OpenForms.OfType(Of frmEmailOptions)().Single()
                Assert.Contains("eve@example.test", EventHandlerTests.Member(email, "txtEmailAddressTo").Text)
                EventHandlerTests.Member(email, "txtSubject").Text = "Hello " & userID
                EventHandlerTests.Member(email, "txtMessage").Text = "About the house"
                EventHandlerTests.Click(email, "cmdSend")
            End Sub)
        f.Close()
        ' The receiver is checked in the SMTP envelope, and the subject and text in the message
        ' the listener received.
        Assert.Contains("RCPT TO:<eve@example.test>", received)
        Assert.Contains("Subject: Hello " & userID, received)
        Assert.Contains("About the house", received)
    End Sub

End Class
