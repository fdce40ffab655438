Imports System.Reflection
Imports Xunit

''' <summary>
''' The Properties and Transactions folders and the property window's deals, reached as a user reaches
''' them: the main window's folders and commands, the wizard, the property window and the dialogs they open.
''' </summary>
Public Class PropertyDealTests
    Implements IDisposable

    ' Each test leaves the level as the other tests take it and closes its main window.
    Public Sub Dispose() Implements IDisposable.Dispose
        ZallaLix.clsSYSATRAGlobal.SoftwareLevel = 0
        If TalneVioApp.MainForm IsNot Nothing Then TalneVioApp.MainForm.Dispose()
    End Sub

    ' The main window at the Basic level (the demo's) with a fresh folder list, showing the folder.
    Private Shared Function MainWindowOn(ByVal folder As Func(Of RootFolder, ApplicationFolder)) As MainForm
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        main.CurrentFolder = folder(TalneVioApp.RootFolder)
        Return main
    End Function

    ' The record row of the grid whose column holds the text, made the current row; Nothing when none does.
    Private Shared Function SelectRow(ByVal grid As Janus.Windows.GridEX.GridEX, ByVal column As String, ByVal text As String) As Janus.Windows.GridEX.GridEXRow
        Dim row As Janus.Windows.GridEX.GridEXRow = grid.GetRows().FirstOrDefault(Function(r) r.RowType = Janus.Windows.GridEX.RowType.Record AndAlso r.Cells(column).Text = text)
        If row IsNot Nothing Then grid.Row = row.Position
        Return row
    End Function

    Private Shared Function Grid(ByVal main As MainForm) As Janus.Windows.GridEX.GridEX
        Return CType(main.CurrentContentView, GridEXView).GridEX
    End Function

    ' The codes of the statuses a deal's status list offers.
    Private Shared Function Statuses(ByVal window As PropertyForm) As List(Of String)
        Dim list As DataTable = EventHandlerTests.Member(window, "cmbDealStatus").DataSource
        Return list.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Value") & "")).Where(Function(v) v <> "").ToList()
    End Function

    ' A residential and a commercial property made with the New command's wizard are listed at once, found by the
    ' quick search, opened by Open and by a double-click, edited in the property window (the list shows the edit)
    ' and deleted by the Delete command once the user says Yes.
    <Fact>
    Public Sub PropertiesAreMadeListedFoundOpenedEditedAndDeletedInTheirFolder()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim classes As DataTable = TalneVio.Global.Functions.Data.GetDataTable("SELECT PropertyClassificationUC, PropertyClassTypeUC_FK FROM tblPropertyClassification", False)
        ' A residential property is filed under its street number and name, a commercial one under the name given.
        Dim names() As String = {"12 Elm " & userID, "Plaza " & userID}
        Dim made As New Queue(Of String())
        made.Enqueue({"", "Elm " & userID, CStr(classes.Select("PropertyClassTypeUC_FK = 1")(0)(0))})
        made.Enqueue({names(1), "Elm Street", CStr(classes.Select("PropertyClassTypeUC_FK = 3")(0)(0))})
        Dim main As MainForm = MainWindowOn(Function(root) root.PropertiesFolder)
        Dim member = Function(owner As Object, name As String) EventHandlerTests.Member(owner, name)
        Dim window = Function(name As String) Application.OpenForms.OfType(Of PropertyForm)().SingleOrDefault(Function(f) f.prop.PropertyFileAsName = name)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(NewPropertyWizardForm), Sub(f)
                                                 Dim made1() As String = made.Dequeue()
                                                 TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(member(f, "cmbPropertyClass"), made1(2))
                                                 member(f, "txtFileAs").Text = made1(0)
                                                 member(f, "txtStreetNumber").Text = "12"
                                                 member(f, "txtStreetName").Text = made1(1)
                                                 EventHandlerTests.Click(f, "cmdOK")
                                             End Sub},
            {GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic), Sub(f) f.DialogResult = DialogResult.Yes}}
        Dim openings As New Dictionary(Of String, Action) From {
            {"New, twice", Sub()
                               ContactsFolderTests.Command(main, "&New").PerformClick()
                               ContactsFolderTests.Command(main, "&New").PerformClick()
                               For Each name As String In names
                                   Assert.NotNull(window(name))
                                   Assert.NotNull(SelectRow(Grid(main), "PropertyFileAsName", name))
                               Next
                           End Sub},
            {"quick search", Sub()
                                 Dim search As Control = member(main, "txtSearch1")
                                 Assert.True(search.Visible)
                                 search.Text = "Plaza " & userID
                                 GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(search, {New KeyEventArgs(Keys.Enter)})
                                 Assert.Equal({"Plaza " & userID}, Grid(main).GetRows().Select(Function(r) r.Cells("PropertyFileAsName").Text))
                                 Grid(main).RootTable.RemoveFilter()
                             End Sub},
            {"Open and double-click", Sub()
                                          SelectRow(Grid(main), "PropertyFileAsName", names(0))
                                          ContactsFolderTests.Command(main, "&Open").PerformClick()
                                          SelectRow(Grid(main), "PropertyFileAsName", names(1))
                                          GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Grid(main), {EventArgs.Empty})
                                          For Each name As String In names
                                              member(window(name), "txtCity").Text = "Shelbyville"
                                              EventHandlerTests.Click(window(name), "cmdSave")
                                              Assert.Equal("Shelbyville", SelectRow(Grid(main), "PropertyFileAsName", name).Cells("PropertyCity").Text)
                                          Next
                                      End Sub},
            {"Delete", Sub()
                           For Each name As String In names
                               SelectRow(Grid(main), "PropertyFileAsName", name)
                               ContactsFolderTests.Command(main, "&Delete").PerformClick()
                               Assert.Null(SelectRow(Grid(main), "PropertyFileAsName", name))
                           Next
                       End Sub}}
        Dim asked As New List(Of String)
        Dim failed As List(Of String) = WindowsOpenTests.Failures(openings, drive, asked)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({"Are you sure you want to delete?", "Are you sure you want to delete?"}, asked)
    End Sub

    ' On a property's window a brokerage, a financing and a leasing deal are added (name, status, price, main
    ' contact) and saved with the property; the Transactions folder lists them at once and opens each by Open, the
    ' property window by its Open Deal.
    <Fact>
    Public Sub APropertysDealsAreAddedListedAndOpenedFromTheFolderAndTheProperty()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim prop As New ZallaLix.clsProperty With {.PropertyFileAsName = "Deal test " & userID}
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(prop))
        Dim contactUC As String = CStr(ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode)
        Dim main As MainForm = MainWindowOn(Function(root) root.TransactionsFolder)
        Dim member = Function(owner As Object, name As String) EventHandlerTests.Member(owner, name)
        Dim deals As New Dictionary(Of String, String) From {{"2", "Sale " & userID}, {"1", "Loan " & userID}, {"3", "Lease " & userID}}
        Dim dealWindow = Function(name As String) Application.OpenForms.OfType(Of TransactionForm)().SingleOrDefault(Function(f) member(f, "txtDealName").Text = name)
        Dim openings As New Dictionary(Of String, Action) From {
            {"deals added", Sub()
                                PropertyForm.OpenForm(CLng(prop.PropertyUC))
                                Dim f As PropertyForm = Application.OpenForms.OfType(Of PropertyForm)().Single()
                                For Each deal As KeyValuePair(Of String, String) In deals
                                    member(f, "cmbDealType").SetComboSelectionValue(deal.Key)
                                    EventHandlerTests.Click(f, "cmdNewDeal")
                                    member(f, "txtDealName").Text = deal.Value
                                    member(f, "cmbDealStatus").SetComboSelectionValue(Statuses(f)(0))
                                    member(f, "txtDealPrice").Value = 250000D
                                    member(f, "cmbDealMainContact").SetComboSelectionValue(contactUC)
                                Next
                                EventHandlerTests.Click(f, "cmdSave")
                                ' listed at once, each with its type, status and main contact
                                For Each deal As KeyValuePair(Of String, String) In deals
                                    Dim row As Janus.Windows.GridEX.GridEXRow = SelectRow(Grid(main), "DealName", deal.Value)
                                    Assert.Equal(prop.PropertyFileAsName, row.Cells("PropertyName").Text)
                                    Assert.NotEqual("", row.Cells("DealType").Text)
                                    Assert.NotEqual("", row.Cells("Status").Text)
                                    Assert.Equal(ZallaLix.Global.PublicVariables.CurrentUserContactInfo.FileAs, row.Cells("MainContact").Text)
                                Next
                            End Sub},
            {"opened from the folder", Sub()
                                           For Each name As String In deals.Values
                                               SelectRow(Grid(main), "DealName", name)
                                               ContactsFolderTests.Command(main, "&Open").PerformClick()
                                               Assert.NotNull(dealWindow(name))
                                           Next
                                       End Sub},
            {"opened from the property", Sub()
                                             PropertyForm.OpenForm(CLng(prop.PropertyUC))
                                             Dim f As PropertyForm = Application.OpenForms.OfType(Of PropertyForm)().Single()
                                             For Each name As String In deals.Values
                                                 SelectRow(member(f, "gexDeals"), "Name", name)
                                                 EventHandlerTests.Click(f, "cmdOpenDeal")
                                                 Assert.NotNull(dealWindow(name))
                                             Next
                                         End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(openings)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
    End Sub

    ' A brokerage deal's processing schedule given two steps in its dialog (an event picked in its new row, then
    ' Save, twice), and the deal's status changed in the
    ' property window, are there when the property window is opened again: the schedule dialog lists both steps,
    ' the status history the first status and the change (its Close leaves the property window usable).
    <Fact>
    Public Sub ADealsProcessingScheduleAndStatusChangeAreKept()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim prop As New ZallaLix.clsProperty With {.PropertyFileAsName = "Schedule test " & userID}
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(prop))
        Dim main As MainForm = MainWindowOn(Function(root) root.PropertiesFolder)
        Dim member = Function(owner As Object, name As String) EventHandlerTests.Member(owner, name)
        Dim window = Function() Application.OpenForms.OfType(Of PropertyForm)().Single()
        Dim seen As New List(Of String)
        Dim adding As New Queue(Of String)({"Due Diligence", "Appraisal Date"})
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(ProcessingScheduleForm), Sub(f)
                                                  Dim steps As DataTable = CType(f, ProcessingScheduleForm).ProcScheduleColDataTable
                                                  If adding.Count > 0 Then
                                                      ' a step's event picked in the schedule's new row, then Save
                                                      Dim list As Janus.Windows.GridEX.GridEX = member(f, "gexProcSchedule")
                                                      PropertyDialogTests.TypeInto(list, list.GetRows().Length - 1, "Event", adding.Dequeue())
                                                      EventHandlerTests.Click(f, "cmdSave")
                                                  Else
                                                      seen.Add(String.Join(",", steps.Rows.Cast(Of DataRow).Select(Function(r) r("Event"))))
                                                      EventHandlerTests.Click(f, "cmdExit")
                                                  End If
                                              End Sub},
            {GetType(frmStatusHistory), Sub(f)
                                            seen.Add(CStr(CType(member(f, "gexStatusHistory"), Janus.Windows.GridEX.GridEX).RecordCount))
                                            EventHandlerTests.Click(f, "cmdClose")
                                        End Sub}}
        Dim statuses As List(Of String) = Nothing
        Dim openings As New Dictionary(Of String, Action) From {
            {"schedule and status", Sub()
                                        PropertyForm.OpenForm(CLng(prop.PropertyUC))
                                        member(window(), "cmbDealType").SetComboSelectionValue("2")
                                        EventHandlerTests.Click(window(), "cmdNewDeal")
                                        statuses = PropertyDealTests.Statuses(window())
                                        member(window(), "cmbDealStatus").SetComboSelectionValue(statuses(0))
                                        EventHandlerTests.Click(window(), "cmdSave")
                                        EventHandlerTests.Click(window(), "cmdProcessingSchedule")
                                        EventHandlerTests.Click(window(), "cmdProcessingSchedule")
                                        member(window(), "cmbDealStatus").SetComboSelectionValue(statuses(1))
                                        EventHandlerTests.Click(window(), "cmdSave")
                                    End Sub},
            {"opened again", Sub()
                                 PropertyForm.OpenForm(CLng(prop.PropertyUC))
                                 Assert.Equal(statuses(1), member(window(), "cmbDealStatus").GetComboSelectionValue())
                                 EventHandlerTests.Click(window(), "cmdProcessingSchedule")
                                 EventHandlerTests.Click(window(), "cmdStatusHistory")
                                 ' the history's Close leaves the property window usable
                                 Assert.True(window().Enabled)
                             End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(openings, drive)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({"Due Diligence,Appraisal Date", "2"}, seen)
    End Sub

    ' The property window's Print opens the report wizard on the property's fact sheet, and its Finish shows that
    ' property alone in the report viewer: a residential property's sheet and a commercial one's.
    <Fact>
    Public Sub ThePropertyWindowsPrintShowsThatPropertyAlone()
        WindowsOpenTests.LogIn()
        Dim classes As DataTable = TalneVio.Global.Functions.Data.GetDataTable("SELECT PropertyClassificationUC, PropertyClassTypeUC_FK FROM tblPropertyClassification", False)
        Dim props As New List(Of ZallaLix.clsProperty)
        For Each kind As Integer In {1, 3}
            ' a residential property is filed under its street number and name
            props.Add(New ZallaLix.clsProperty With {.PropertyFileAsName = "Print test " & Guid.NewGuid.ToString("N"), .PropertyStreetNumber = "12", .PropertyStreetName = Guid.NewGuid.ToString("N"),
                .PropertyClassificationUC_FK = CStr(classes.Select("PropertyClassTypeUC_FK = " & kind)(0)(0))})
            Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(props.Last()))
        Next
        MainWindowOn(Function(root) root.PropertiesFolder)
        For Each prop As ZallaLix.clsProperty In props
            PropertyForm.OpenForm(CLng(prop.PropertyUC))
            Dim f As PropertyForm = Application.OpenForms.OfType(Of PropertyForm)().Single()
            Dim shown As New List(Of String)
            ContactsFolderTests.Driving(New Dictionary(Of Type, Action(Of Form)) From {
                {GetType(frmReportWizard), Sub(wizard) EventHandlerTests.Click(wizard, "cmdNext")},
                {GetType(frmReportViewer), Sub(viewer)
                                               shown.AddRange(ContactsFolderTests.GridTexts(viewer))
                                               viewer.Close()
                                           End Sub}},
                Sub() EventHandlerTests.Click(f, "cmdPrint"))
            Assert.Equal({prop.PropertyFileAsName}, props.Select(Function(p) p.PropertyFileAsName).Where(Function(name) shown.Contains(name)))
            f.Close()
        Next
    End Sub

    ' A property kind with no class type (the database update adds the family houses so) is neither residential nor a
    ' package, and a property of that kind is saved.
    <Fact>
    Public Sub APropertyKindWithoutClassTypeIsNoPackageAndItsPropertyIsSaved()
        WindowsOpenTests.LogIn()
        Dim kind As Integer = New Random().Next(100000, 999999)
        NetworkExportTests.Scalar("INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType) VALUES (@p0, @p1)", kind, "Kind " & kind)
        Dim prop As New ZallaLix.clsProperty With {.PropertyFileAsName = "Kind test " & kind, .PropertyClassificationUC_FK = CStr(kind)}
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(prop))
        Assert.Equal({False, False, False}, {TalneVio.Global.Functions.Properties.PropertyClassificationIsResidential(kind),
            TalneVio.Global.Functions.Properties.PropertyClassificationIsPackage(kind), TalneVio.Global.Functions.Properties.PropertyIsPackage(CLng(prop.PropertyUC))})
    End Sub

    ' Delete in a deal's processing schedule, which groups its steps by plan, removes the step the user picked and no
    ' other one.
    <Fact>
    Public Sub DeleteInTheProcessingScheduleRemovesThePickedStep()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim prop As New ZallaLix.clsProperty With {.PropertyFileAsName = "Schedule delete " & userID}
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(prop))
        MainWindowOn(Function(root) root.PropertiesFolder)
        Dim window = Function() Application.OpenForms.OfType(Of PropertyForm)().Single()
        Dim adding As New Queue(Of String)({"Due Diligence", "Appraisal Date"})
        Dim left As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(ProcessingScheduleForm), Sub(f)
                                                  Dim list As Janus.Windows.GridEX.GridEX = EventHandlerTests.Member(f, "gexProcSchedule")
                                                  If adding.Count > 0 Then
                                                      PropertyDialogTests.TypeInto(list, list.GetRows().Length - 1, "Event", adding.Dequeue())
                                                      EventHandlerTests.Click(f, "cmdSave")
                                                  Else
                                                      SelectRow(list, "Event", "Due Diligence")
                                                      ContactsFolderTests.Answering(DialogResult.Yes, New List(Of String), Sub() EventHandlerTests.Click(f, "cmdDeleteProcSchedule"))
                                                      left.AddRange(CType(f, ProcessingScheduleForm).ProcScheduleColDataTable.Select("", "", DataViewRowState.CurrentRows).Select(Function(r) CStr(r("Event"))))
                                                      EventHandlerTests.Click(f, "cmdExit")
                                                  End If
                                              End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"schedule", Sub()
                             PropertyForm.OpenForm(CLng(prop.PropertyUC))
                             EventHandlerTests.Member(window(), "cmbDealType").SetComboSelectionValue("2")
                             EventHandlerTests.Click(window(), "cmdNewDeal")
                             EventHandlerTests.Member(window(), "cmbDealStatus").SetComboSelectionValue(Statuses(window())(0))
                             EventHandlerTests.Click(window(), "cmdSave")
                             For i As Integer = 1 To 3
                                 EventHandlerTests.Click(window(), "cmdProcessingSchedule")
                             Next
                         End Sub}}, drive)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({"Appraisal Date"}, left)
    End Sub

    ' A deal with no salesperson related to it is approved as the notification window's Approve approves it, the
    ' choice of users to tell cancelled (the empty list of related salespeople gave one empty code, whose conversion
    ' stopped the approval with an error). The window's list of deals is not read here: the stand-in server refuses
    ' its nested joins.
    <Fact>
    Public Sub ADealWithNoRelatedSalespeopleIsApproved()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim mark As String = "Approve " & userID
        Dim prop As New ZallaLix.clsProperty With {.PropertyFileAsName = mark}
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(prop))
        Assert.True((New SRBusinessLogic.SRBLDealBrokerage).SaveDealBrokerage(New ZallaLix.clsDealBrokerage With {.DealName = mark, .DealType_FK = "2", .DealBrokeragePropertyUC_FK = prop.PropertyUC, .DealBrokerageWhoEnteredUserLogin_FK = userID}))
        Dim deal As Long = CLng(TalneVio.Global.Functions.Data.GetDataFromSql("SELECT DealUC FROM tblDeal WHERE DealName = '" & mark & "'"))
        Using f As New NotificationForm
            GetType(NotificationForm).GetField("emailcanceled", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, True)
            GetType(NotificationForm).GetMethod("ApproveDeal", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {deal})
        End Using
        Assert.Equal("3", TalneVio.Global.Functions.Data.GetDataFromSql("SELECT ApprovalStatus FROM tblDeal WHERE DealUC = " & deal))
    End Sub

End Class
