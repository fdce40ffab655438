Imports Xunit

''' <summary>
''' The To Do, Documents and Calculators folders as the main window opens them: to-dos
''' listed as soon as saved, opened, edited and deleted; documents imported as a copy and made new;
''' each calculator computing, clearing and printing.
''' </summary>
Public Class FolderJobsTests

    ' The controls a control holds, at every depth.
    Private Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ' A command of the current view's own command bars, by its text.
    Private Shared Function ViewCommand(ByVal main As MainForm, ByVal text As String) As ToolStripItem
        Return AllControls(main.CurrentContentView).OfType(Of ToolStrip).SelectMany(Function(t) t.Items.Cast(Of ToolStripItem)).First(Function(i) i.Text = text)
    End Function

    ' A button of a dialog by its text (the file dialog's Open, the input box's OK).
    Friend Shared Sub ClickButton(ByVal f As Form, ByVal text As String)
        AllControls(f).OfType(Of Button).Single(Function(b) b.Text = text).PerformClick()
    End Sub

    ' The folders' views and reading panes are disposed with the main window (a control painted and left to the
    ' finalizer under Mono can end the run).
    Private Shared Sub CloseMainWindow(ByVal main As MainForm, ByVal folders As IEnumerable(Of ApplicationFolder))
        For Each folder As ApplicationFolder In folders
            CloseMainWindow(Nothing, folder.Folders.Cast(Of ApplicationFolder))
            If folder.CurrentContentView IsNot Nothing Then folder.CurrentContentView.Dispose()
            If folder.PreviewControl IsNot Nothing Then folder.PreviewControl.Dispose()
        Next
        If main IsNot Nothing Then main.Dispose()
    End Sub

    ' The Save and Close command of a to-do window.
    Private Shared Sub SaveAndClose(ByVal f As ToDoForm)
        CType(EventHandlerTests.Member(f, "UiCommandBar1"), ToolStrip).Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "&Save and Close").PerformClick()
    End Sub

    ' Above the Basic level the Properties, Transactions and To Do folders still list their rows once View, Show
    ' Unapproved Deals and Properties loads them again (the folders filled their lists at the Basic level alone, and
    ' emptied the grid).
    <Fact>
    Public Sub FoldersStayListedAboveBasicWhenShowUnapprovedLoadsThemAgain()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        Dim mark As String = "Unapproved " & userID
        Dim prop As New ZallaLix.clsProperty With {.PropertyFileAsName = mark, .PropertyPrivate = "False"}
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(prop))
        Assert.True((New SRBusinessLogic.SRBLDealBrokerage).SaveDealBrokerage(New ZallaLix.clsDealBrokerage With {.DealName = mark, .DealType_FK = "2", .DealBrokeragePropertyUC_FK = prop.PropertyUC, .DealBrokerageWhoEnteredUserLogin_FK = userID}))
        Call (New SRBusinessLogic.SRBLToDos).SaveTodo(New ZallaLix.clsToDos With {.ToDoItemUC = CInt((New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio LLC")).GetNextUniqueCode("tblToDoItems", "ToDoItemUC", "", 0, False)), .Subject = mark, .WhoEntered = userID, .RelatedUsers = userID}, True)
        Dim listed = Function() ContactsFolderTests.Rows(main).Where(Function(r) Enumerable.Range(0, CType(main.CurrentContentView, GridEXView).GridEX.RootTable.Columns.Count).Any(Function(c) r.Cells(c).Text = mark)).Count()
        Dim seen As New List(Of String)
        ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.ePro
        Try
            For Each folder As ApplicationFolder In {TalneVioApp.RootFolder.PropertiesFolder, TalneVioApp.RootFolder.TransactionsFolder, TalneVioApp.RootFolder.ToDoFolder}
                main.CurrentFolder = folder
                seen.Add(folder.FolderName & " " & listed())
                CommandTests.MenuItem("&View", "Show Unapproved Deals and Properties").PerformClick()
                seen.Add(folder.FolderName & " " & listed())
            Next
        Finally
            ZallaLix.clsSYSATRAGlobal.SoftwareLevel = 0
            CloseMainWindow(main, TalneVioApp.RootFolder.Folders.Cast(Of ApplicationFolder))
        End Try
        Assert.Equal({"Properties 1", "Properties 1", "Transactions 1", "Transactions 1", "To Do 1", "To Do 1"}, seen)
    End Sub

    ' Two to-dos added by New are listed at once; one is opened by Open, its subject edited and saved; it is
    ' deleted by Delete and the other by the Delete key, both off the list and marked Deleted in the database.
    <Fact>
    Public Sub ToDosAreListedWhenSavedOpenedEditedAndDeleted()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        main.CurrentFolder = TalneVioApp.RootFolder.ToDoFolder
        Dim subjects() As String = {"Call the bank " & userID, "Send the lease " & userID}
        Dim listed = Function(subject As String) ContactsFolderTests.Rows(main).SingleOrDefault(Function(r) r.Cells("Subject").Text = subject)
        For Each subject As String In subjects
            ContactsFolderTests.Command(main, "&New").PerformClick()
            Dim f As ToDoForm = Application.OpenForms.OfType(Of ToDoForm)().Single()
            EventHandlerTests.Member(f, "txtSubject").Text = subject
            SaveAndClose(f)
            Assert.NotNull(listed(subject))
        Next

        Dim grid As Janus.Windows.GridEX.GridEX = CType(main.CurrentContentView, GridEXView).GridEX
        Dim first As Integer = CInt(listed(subjects(0)).Cells("ToDoItemUC").Value)
        grid.Row = listed(subjects(0)).Position
        ContactsFolderTests.Command(main, "&Open").PerformClick()
        Dim opened As ToDoForm = Application.OpenForms.OfType(Of ToDoForm)().Single(Function(f) f.UniqueCode = first)
        Assert.Equal(subjects(0), EventHandlerTests.Member(opened, "txtSubject").Text)
        EventHandlerTests.Member(opened, "txtSubject").Text = subjects(0) & " again"
        SaveAndClose(opened)
        Assert.NotNull(listed(subjects(0) & " again"))

        Dim second As Integer = CInt(listed(subjects(1)).Cells("ToDoItemUC").Value)
        grid.Row = listed(subjects(0) & " again").Position
        Assert.True(ContactsFolderTests.Command(main, "&Delete").Enabled)
        ContactsFolderTests.Command(main, "&Delete").PerformClick()
        Assert.Null(listed(subjects(0) & " again"))
        grid.Row = listed(subjects(1)).Position
        EventHandlerTests.Raise(grid.Controls.OfType(Of DataGridView)().Single(), "KeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Null(listed(subjects(1)))
        For Each uc As Integer In {first, second}
            Assert.True(CBool(TalneVio.Global.Functions.Data.GetDataFromSql("SELECT Deleted FROM tblToDoItems WHERE ToDoItemUC = " & uc)))
        Next
        CloseMainWindow(main, TalneVioApp.RootFolder.Folders.Cast(Of ApplicationFolder))
    End Sub

    ' A file imported as a copy (Import Doc: the file chosen, Yes to a copy, its description kept) is stored under
    ' ImportedDocs and listed; New in the folder makes a Word document (Word chosen, a name given), stored there and listed.
    <Fact>
    Public Sub DocumentsAreImportedAsACopyAndMadeNew()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        main.CurrentFolder = TalneVioApp.RootFolder.DocumentsFolder
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "TalneVioDocs" & userID)
        IO.Directory.CreateDirectory(folder)
        Dim file As String = IO.Path.Combine(folder, "LeaseOffer" & userID & ".txt")
        IO.File.WriteAllText(file, "Lease offer")
        Dim messages As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(CommonDialog).GetNestedType("DialogForm", Reflection.BindingFlags.NonPublic), Sub(f)
                                                                                                     AllControls(f).OfType(Of ComboBox).Single(Function(c) c.Text = "").Text = file
                                                                                                     ClickButton(f, "Open")
                                                                                                 End Sub},
            {GetType(MessageBox).GetNestedType("MessageBoxForm", Reflection.BindingFlags.NonPublic), Sub(f) f.DialogResult = DialogResult.Yes},
            {GetType(frmChooseFileType), Sub(f) EventHandlerTests.Click(f, "cmdOK")},
            {GetType(Form), Sub(f)
                                Dim name As TextBox = AllControls(f).OfType(Of TextBox).Single()
                                If name.Text = "" Then name.Text = "Offer letter " & userID
                                ClickButton(f, "OK")
                            End Sub}}
        Dim descriptions = Function() ContactsFolderTests.Rows(main).Select(Function(r) r.Cells("DocumentDescription").Text).ToList()
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"Import Doc", Sub() ViewCommand(main, "Import Doc").PerformClick()}}, drive, messages)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal("Lease offer", IO.File.ReadAllText(IO.Path.Combine(FenriLio.PublicVariables.locations.Documents, "ImportedDocs", "LeaseOffer" & userID & ".txt")))
        Assert.Contains("LeaseOffer" & userID, descriptions())

        Assert.True(ContactsFolderTests.Command(main, "&New").Enabled)
        failed = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"New", Sub() ContactsFolderTests.Command(main, "&New").PerformClick()}}, drive, messages)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.True(IO.File.Exists(IO.Path.Combine(FenriLio.PublicVariables.locations.Documents, "ImportedDocs", "Offer letter " & userID & ".doc")))
        Assert.Contains("Offer letter " & userID, descriptions())
        CloseMainWindow(main, TalneVioApp.RootFolder.Folders.Cast(Of ApplicationFolder))
    End Sub

    ' Each calculator of the Calculators folder (the full one, and the NOI, value and loan and cash on cash calculators
    ' in its sub-folders) computes from typed values, prints them through File, Print Preview (the report viewer shows
    ' its row) and is emptied by Clear Calculations.
    <Fact>
    Public Sub EachCalculatorComputesPrintsAndClears()
        WindowsOpenTests.LogIn()
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        Dim calculators As ApplicationFolder = TalneVioApp.RootFolder.CalculatorFolder
        Dim printed As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmReportWizard), Sub(f) EventHandlerTests.Click(f, "cmdNext")},
            {GetType(frmReportViewer), Sub(f)
                                           Dim report As Object = CType(EventHandlerTests.Member(f, "CrystalReportViewer1"), CrystalDecisions.Windows.Forms.CrystalReportViewer).ReportSource
                                           For Each table As DataTable In CType(EventHandlerTests.Member(report, "Tables"), List(Of DataTable))
                                               printed.AddRange(table.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
                                           Next
                                           f.Close()
                                       End Sub}}
        ' the typed values, and the results the calculator shows for them (worked by hand: 5% vacancy of 105,000 is 5,250,
        ' 4% management of the 99,750 left is 3,990, with 20,000 other expenses the NOI is 75,760; at an 8% cap rate that
        ' is a price of 947,000, 75% of which is the loan, and with 2% closing costs the cash put in is 255,690, which the
        ' NOI returns 29.63% of)
        Dim jobs As New Dictionary(Of String, String()()) From {
            {"Calculators", {({"txtRentalIncome", "100000", "txtCapRate", "8"}), ({"txtNOIBeforeRR", "100000", "txtPrice", "1250000"})}},
            {"NOI Calculator", {({"txtRentalIncome", "100000", "txtOtherIncome", "5000", "txtVacancyPercent", "5", "txtManagementExpensePercent", "4", "txtOtherExpenses", "20000"}),
                                ({"txtVacancyDollars", "5250", "txtEffectiveGrossIncome", "99750", "txtManagementExpenseDollars", "3990", "txtTotalReserveAndExpenses", "23990", "txtNOIBeforeRR", "75760"})}},
            {"Value and Loan Calculator", {({"txtNOIBeforeRR", "75760", "txtCapRate", "8", "txtLTV", "75"}), ({"txtPrice", "947000", "txtLoanAmount", "710250"})}},
            {"Cash on Cash Calculator", {({"txtROIPurchasePrice", "947000", "txtROIClosingCostPercent", "2", "txtROILoanAmount", "710250", "txtROINOI", "75760"}), ({"txtROIClosingCostDollars", "18940", "txtROITotalCost", "965940", "txtROITotalCashInvestment1", "255690", "txtCashOnCash", "29.63"})}}}
        For Each folder As ApplicationFolder In {calculators}.Concat(calculators.Folders.Cast(Of ApplicationFolder))
            main.CurrentFolder = folder
            Dim view As CalculatorView = main.CurrentContentView
            Dim typed() As String = jobs(folder.FolderName)(0)
            For i As Integer = 0 To typed.Length - 1 Step 2
                CType(EventHandlerTests.Member(view, typed(i)), Control).Text = typed(i + 1)
            Next
            Dim results() As String = jobs(folder.FolderName)(1)
            For i As Integer = 0 To results.Length - 1 Step 2
                Assert.True(CDbl(results(i + 1)) = Val(EventHandlerTests.Member(view, results(i)).Value & ""), folder.FolderName & " " & results(i) & " " & EventHandlerTests.Member(view, results(i)).Value)
            Next
            printed.Clear()
            Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
                {folder.FolderName & " printed", Sub() CommandTests.MenuItem("&File", "Print Preview").PerformClick()}}, drive)
            Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
            For i As Integer = 1 To results.Length - 1 Step 2
                Assert.Contains(results(i), Assert.Single(printed).Split("|"c))
            Next
            EventHandlerTests.Click(view, "cmdClear")
            For i As Integer = 0 To typed.Length - 1 Step 2
                Assert.Equal("", CType(EventHandlerTests.Member(view, typed(i)), Control).Text)
            Next
        Next
        CloseMainWindow(main, TalneVioApp.RootFolder.Folders.Cast(Of ApplicationFolder))
    End Sub

    ' A percent given keeps its value while an income is typed after it, digit by digit: the dollars follow the percent
    ' (5% vacancy and 4% management of each income typed), the percent is not worked back from the whole dollars (5
    ' became 5.02); dollars typed still give their percent.
    <Fact>
    Public Sub PercentsStayAsTypedWhileTheIncomeIsTyped()
        WindowsOpenTests.LogIn()
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        main.CurrentFolder = TalneVioApp.RootFolder.CalculatorFolder.Folders.Cast(Of ApplicationFolder).First(Function(f) f.FolderName = "NOI Calculator")
        Dim view As CalculatorView = main.CurrentContentView
        Dim box = Function(name As String) CType(EventHandlerTests.Member(view, name), Control)
        For Each typed As String() In {({"txtOtherIncome", "5000"}), ({"txtVacancyPercent", "5"}), ({"txtManagementExpensePercent", "4"}), ({"txtRentalIncome", "123457"})}
            view.ActiveControl = box(typed(0))
            For i As Integer = 1 To typed(1).Length
                box(typed(0)).Text = typed(1).Substring(0, i)
            Next
        Next
        Dim shown = Function(names() As String) names.Select(Function(n) CDec(EventHandlerTests.Member(view, n).Value))
        Assert.Equal({5D, 6423D, 4D, 4881D}, shown({"txtVacancyPercent", "txtVacancyDollars", "txtManagementExpensePercent", "txtManagementExpenseDollars"}))
        ' dollars typed give the percent they are of the income
        view.ActiveControl = box("txtVacancyDollars")
        box("txtVacancyDollars").Text = "6000"
        Assert.Equal({4.67D, 6000D}, shown({"txtVacancyPercent", "txtVacancyDollars"}))
        view.ActiveControl = Nothing
        CloseMainWindow(main, TalneVioApp.RootFolder.Folders.Cast(Of ApplicationFolder))
    End Sub

    ' The NOI calculator goes on after Clear Calculations: the user passes through its emptied boxes, empties one he
    ' typed into, goes to another folder and back, and types again (an empty box gave DBNull, which the calculations'
    ' string parameters refused with an error report).
    <Fact>
    Public Sub NOICalculatorGoesOnAfterItsBoxesAreEmptied()
        WindowsOpenTests.LogIn()
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        Dim noi As ApplicationFolder = TalneVioApp.RootFolder.CalculatorFolder.Folders.Cast(Of ApplicationFolder).First(Function(f) f.FolderName = "NOI Calculator")
        main.CurrentFolder = noi
        Dim view As CalculatorView = main.CurrentContentView
        Dim box = Function(name As String) CType(EventHandlerTests.Member(view, name), TextBox)
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"NOI Calculator", Sub()
                                   box("txtRentalIncome").Text = "100000"
                                   EventHandlerTests.Click(view, "cmdClear")
                                   For Each name As String In {"txtRentalIncome", "txtOtherIncome", "txtVacancyPercent"}
                                       EventHandlerTests.Raise(box(name), "Validating", New System.ComponentModel.CancelEventArgs)
                                   Next
                                   box("txtOtherIncome").Text = "5000"
                                   box("txtOtherIncome").SelectAll()
                                   box("txtOtherIncome").SelectedText = ""
                                   main.CurrentFolder = TalneVioApp.RootFolder.ContactsFolder
                                   main.CurrentFolder = noi
                                   box("txtRentalIncome").Text = "100000"
                                   box("txtVacancyPercent").Text = "5"
                               End Sub}})
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal("", box("txtOtherIncome").Text)
        Assert.Equal(5000D, CDec(EventHandlerTests.Member(view, "txtVacancyDollars").Value))
        CloseMainWindow(main, TalneVioApp.RootFolder.Folders.Cast(Of ApplicationFolder))
    End Sub

    ' A monthly payment changed after the annual one holds a value: the annual payment and the net cash return follow
    ' it (75,760 NOI less 12 x 5,000 gives 15,760).
    <Fact>
    Public Sub CashOnCashFollowsAChangedMonthlyPayment()
        WindowsOpenTests.LogIn()
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        main.CurrentFolder = TalneVioApp.RootFolder.CalculatorFolder.Folders.Cast(Of ApplicationFolder).First(Function(f) f.FolderName = "Cash on Cash Calculator")
        Dim view As CalculatorView = main.CurrentContentView
        For Each typed As String() In {({"txtROINOI", "75760"}), ({"txtROIMonthlyPI", "4000"}), ({"txtROIMonthlyPI", "5000"})}
            CType(EventHandlerTests.Member(view, typed(0)), Control).Text = typed(1)
        Next
        Assert.Equal({60000D, 15760D}, {"txtROIAnnualPI", "txtROINetCashReturnYear1"}.Select(Function(n) CDec(EventHandlerTests.Member(view, n).Value)))
        CloseMainWindow(main, TalneVioApp.RootFolder.Folders.Cast(Of ApplicationFolder))
    End Sub

    ' A to-do whose save fails (no priority chosen) stays open with its edits; saved once a priority is chosen, it
    ' holds the new item's code.
    <Fact>
    Public Sub AToDoWhoseSaveFailsStaysOpenAndOnceSavedHoldsItsCode()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        main.CurrentFolder = TalneVioApp.RootFolder.ToDoFolder
        Dim subject As String = "Renew the permit " & userID
        ContactsFolderTests.Command(main, "&New").PerformClick()
        Dim f As ToDoForm = Application.OpenForms.OfType(Of ToDoForm)().Single()
        EventHandlerTests.Member(f, "txtSubject").Text = subject
        CType(EventHandlerTests.Member(f, "cboPriorities"), SRCustomControls.SRUIComboBox).SelectedIndex = -1
        EventHandlerTests.WithWarningsClosed(Sub() SaveAndClose(f))
        Assert.False(f.IsDisposed)
        Assert.Equal(subject, EventHandlerTests.Member(f, "txtSubject").Text)
        CType(EventHandlerTests.Member(f, "cboPriorities"), SRCustomControls.SRUIComboBox).SelectedIndex = 0
        SaveAndClose(f)
        Assert.Equal(CInt(ContactsFolderTests.Rows(main).Single(Function(r) r.Cells("Subject").Text = subject).Cells("ToDoItemUC").Value), f.UniqueCode)
        CloseMainWindow(main, TalneVioApp.RootFolder.Folders.Cast(Of ApplicationFolder))
    End Sub

    ' The NOI calculator shows a loss (expenses above the income) as a negative NOI, and a figure typed into its open
    ' effective gross income box marks the figures to save.
    <Fact>
    Public Sub NOICalculatorShowsALossAndMarksATypedIncomeToSave()
        WindowsOpenTests.LogIn()
        Dim main As MainForm = ContactsFolderTests.ContactsFolder()
        main.CurrentFolder = TalneVioApp.RootFolder.CalculatorFolder.Folders.Cast(Of ApplicationFolder).First(Function(f) f.FolderName = "NOI Calculator")
        Dim view As CalculatorView = main.CurrentContentView
        Dim box = Function(name As String) CType(EventHandlerTests.Member(view, name), Control)
        EventHandlerTests.Click(view, "cmdClear")
        box("txtRentalIncome").Text = "10000"
        box("txtOtherExpenses").Text = "15000"
        Assert.Equal(-5000D, CDec(EventHandlerTests.Member(view, "txtNOIAfterRR").Value))
        EventHandlerTests.Click(view, "cmdClear")
        Dim mark As CheckBox = EventHandlerTests.Member(view, "chkPropertyFinancialMarkToSave")
        mark.Checked = False
        view.ActiveControl = box("txtEffectiveGrossIncome")
        box("txtEffectiveGrossIncome").Text = "8000"
        Assert.True(mark.Checked)
        view.ActiveControl = Nothing
        CloseMainWindow(main, TalneVioApp.RootFolder.Folders.Cast(Of ApplicationFolder))
    End Sub

End Class
