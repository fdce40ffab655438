Imports Xunit

''' <summary>
''' The property window's financial dialogs as a user works in them: what they list, what is
''' typed into their lists, and the dialogs they open in turn.
''' </summary>
Public Class PropertyDialogTests

    Private Shared Function Member(ByVal owner As Object, ByVal name As String) As Object
        Return EventHandlerTests.Member(owner, name)
    End Function

    ' A cell of a list typed into as a user does (the cell made current, its edit written), by the column's key.
    Friend Shared Sub TypeInto(ByVal list As Object, ByVal row As Integer, ByVal column As String, ByVal text As String)
        Dim view As DataGridView = CType(list, Control).Controls.OfType(Of DataGridView)().Single()
        view.CurrentCell = view(column, row)
        view(column, row).Value = text
    End Sub

    ' A cell of a list typed into as a user types (the cell made current, its editor given the text; a drop-down list's
    ' item picked) and left with Tab or another key, as the grid takes that key from the keyboard.
    Friend Shared Sub TypeAndPress(ByVal list As Object, ByVal row As Integer, ByVal column As String, ByVal text As String, Optional ByVal key As Keys = Keys.Tab)
        Dim view As DataGridView = CType(list, Control).Controls.OfType(Of DataGridView)().Single()
        view.Focus()
        view.CurrentCell = view(column, row)
        view.BeginEdit(True)
        If TypeOf view.EditingControl Is ComboBox AndAlso CType(view.EditingControl, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList Then
            CType(view.EditingControl, ComboBox).SelectedIndex = CType(view.EditingControl, ComboBox).FindStringExact(text)
        Else
            view.EditingControl.Text = text
        End If
        GetType(DataGridView).GetMethod("ProcessDialogKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(view, {key})
        Application.DoEvents()
    End Sub

    ' The rows a list shows on the screen.
    Private Shared Function Shown(ByVal list As Object) As Integer
        Return CType(list, Control).Controls.OfType(Of DataGridView)().Single().RowCount
    End Function

    ' Save in a dialog; a Save that fails leaves the dialog open, which is then ended so that the test reports it.
    Private Shared Sub Save(ByVal dialog As Form)
        Try
            EventHandlerTests.Click(dialog, "cmdSave")
        Finally
            If Not dialog.IsDisposed Then dialog.Dispose()
        End Try
    End Sub

    ' The window of a property, as the folders open it.
    Private Shared Function PropertyWindow(ByVal uc As Integer) As PropertyForm
        PropertyForm.OpenForm(uc)
        Return Application.OpenForms.OfType(Of PropertyForm)().Single(Function(x) x.UniqueCode = uc)
    End Function

    ' A property saved under a name of its own, the user logged in and the main window open.
    Private Shared Function NewProperty(ByVal name As String) As ZallaLix.clsProperty
        WindowsOpenTests.LogIn()
        WindowsOpenTests.WithMainWindow()
        Dim p As New ZallaLix.clsProperty With {.PropertyFileAsName = name & " " & New Random().Next(100000, 999999)}
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(p))
        Return p
    End Function

    ' The property's window opens one of its dialogs with the button, and is saved once the dialog is over.
    Private Shared Function DialogThenSave(ByVal p As ZallaLix.clsProperty, ByVal button As String) As Action
        Return Sub()
                   Dim window As PropertyForm = PropertyWindow(CInt(p.PropertyUC))
                   EventHandlerTests.Click(window, button)
                   EventHandlerTests.Click(window, "cmdSave")
               End Sub
    End Function

    ' The expense, rent roll and reserve dialogs list their rows (the blank row the expenses keep, the new-unit row)
    ' after their columns are set up; an expense typed into the blank row and a unit typed into the new-unit row are
    ' kept with their totals; the reserves of $2 a sq ft on the property's 1,850 sq ft and $1,500 save as 5,200 (the caller's box
    ' was given the text "$5,200"); all of it is back when the property is opened again.
    <Fact>
    Public Sub TheFinancialDialogsShowTheirRowsAndKeepWhatIsTyped()
        Dim p As ZallaLix.clsProperty = NewProperty("Dialog test")
        Dim seen As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(ExpenseForm), Sub(f)
                                       Dim list As Object = Member(f, "gexExpenses")
                                       seen.Add("expenses shown " & Shown(list))
                                       TypeInto(list, 0, CStr(Now.Year), "3000")
                                       seen.Add(Member(f, "lblExpensesCount").Text & " " & Member(f, "txtTotalCurrentExpenses").Text)
                                       Save(f)
                                   End Sub},
            {GetType(RentRollForm), Sub(f)
                                        Dim list As Object = Member(f, "gexRentRoll")
                                        seen.Add("units shown " & Shown(list))
                                        list.Focus()
                                        TypeInto(list, 0, "Unit No", "1A")
                                        TypeInto(list, 0, "Unit Type", "Apartment")
                                        TypeInto(list, 0, "Monthly Rent", "1200")
                                        CType(Member(f, "cmdSave"), Control).Focus()
                                        seen.Add(Member(f, "lblRentRollCount").Text & " " & Member(f, "txtTotalRentRoll").Text)
                                        Save(f)
                                    End Sub},
            {GetType(ReplacementReservesForm), Sub(f)
                                                   For Each box As String() In {({"optTIDollarsPerSqFt", "txtTIDollarsPerSqFt", "2"}), ({"optLCWholeDollars", "txtLCWholeDollars", "1500"})}
                                                       Member(f, box(0)).Checked = True
                                                       Member(f, box(1)).Focus()
                                                       Member(f, box(1)).Text = box(2)
                                                   Next
                                                   seen.Add("reserves " & Member(f, "txtTotalRR").Text)
                                                   Save(f)
                                               End Sub}}
        Dim openings As New Dictionary(Of String, Action) From {
            {"the dialogs", Sub()
                                Dim window As PropertyForm = PropertyWindow(CInt(p.PropertyUC))
                                Member(window, "txtNumSqFt").Text = "1850"
                                For Each button As String In {"cmdExpenses", "cmdRentRoll", "cmdReplacementReserves"}
                                    EventHandlerTests.Click(window, button)
                                Next
                                EventHandlerTests.Click(window, "cmdSave")
                            End Sub},
            {"the property again", Sub()
                                       Dim window As PropertyForm = PropertyWindow(CInt(p.PropertyUC))
                                       seen.Add(String.Join(" ", {"txtTotalCurrentExpenses", "txtTotalRentRoll", "txtReplacementReserve"}.Select(Function(box) Member(window, box).Text)))
                                   End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(openings, drive)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({"expenses shown 2", "1 Expense Entry(ies) $3,000", "units shown 1", "1 Unit(s) $14,400.00", "reserves $5,200", "$3,000 $14,400 $5,200"}, seen)
    End Sub

    ' Two expenses typed into the blank row, each cell left with Tab, are kept with their amounts and totalled, a new
    ' blank row following each; saved with the property, they are there when it is opened again.
    <Fact>
    Public Sub ExpensesTypedWithTabAreKeptAndTotalled()
        Dim p As ZallaLix.clsProperty = NewProperty("Expense test")
        Dim seen As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(ExpenseForm), Sub(f)
                                       Dim list As Object = Member(f, "gexExpenses")
                                       Try
                                           For Each typed As String() In {({"Real Estate Taxes", "3000"}), ({"Insurance", "1200"})}
                                               Dim row As Integer = CType(list, Janus.Windows.GridEX.GridEX).RecordCount - 1
                                               TypeAndPress(list, row, "Expense", typed(0))
                                               TypeAndPress(list, row, CStr(Now.Year), typed(1))
                                           Next
                                           seen.Add(Member(f, "lblExpensesCount").Text & " " & Member(f, "txtTotalCurrentExpenses").Text)
                                       Finally
                                           Save(f)
                                       End Try
                                   End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"the expenses", DialogThenSave(p, "cmdExpenses")},
            {"the property again", Sub()
                                       Dim window As PropertyForm = PropertyWindow(CInt(p.PropertyUC))
                                       Dim list As Janus.Windows.GridEX.GridEX = Member(window, "gexExpenses")
                                       seen.Add(String.Join(", ", list.GetRows().Select(Function(r) r.Cells("Expense").Text).Where(Function(t) t <> "")) & " " & Member(window, "txtTotalCurrentExpenses").Text)
                                   End Sub}}, drive)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({"2 Expense Entry(ies) $4,200", "Insurance, Real Estate Taxes $4,200"}, seen)
    End Sub

    ' In the rent roll a new unit without a Unit Type is refused; Escape drops that row, so the dialog is left without the
    ' refusal coming back, and the unit entered before it is saved with the property, which lists it with its type's name.
    <Fact>
    Public Sub EscapeDropsARefusedNewUnit()
        Dim p As ZallaLix.clsProperty = NewProperty("Escape test")
        Dim messages As New List(Of String), units As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(RentRollForm), Sub(f)
                                        Dim list As Object = Member(f, "gexRentRoll")
                                        Try
                                            TypeAndPress(list, 0, "Unit No", "1A")
                                            TypeAndPress(list, 0, "Unit Type", "Apartment", Keys.Enter)
                                            TypeAndPress(list, 1, "Unit No", "2B", Keys.Enter)
                                            Dim view As DataGridView = CType(list, Control).Controls.OfType(Of DataGridView)().Single()
                                            GetType(DataGridView).GetMethod("ProcessDialogKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(view, {Keys.Escape})
                                            CType(Member(f, "cmdSave"), Control).Focus()
                                        Finally
                                            Save(f)
                                        End Try
                                    End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"the rent roll", DialogThenSave(p, "cmdRentRoll")},
            {"the property again", Sub() units.AddRange(CType(Member(PropertyWindow(CInt(p.PropertyUC)), "gexRentRoll"), Janus.Windows.GridEX.GridEX).GetRows().Select(Function(r) r.Cells("Unit No").Text & " " & r.Cells("Unit Type").Text))}}, drive, messages)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({"You must enter a 'Unit Type'."}, messages)
        Assert.Equal({"1A Apartment"}, units)
    End Sub

    ' Cancel in the rent roll's import dialog, which ends it by Dispose alone, leaves the rent roll usable.
    <Fact>
    Public Sub CancelInTheRentRollImportLeavesTheRentRollUsable()
        Dim p As ZallaLix.clsProperty = NewProperty("Import test")
        Dim usable As New List(Of Boolean)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(RentRollForm), Sub(f)
                                        f.BeginInvoke(New Action(Sub() EventHandlerTests.Click(Application.OpenForms.OfType(Of RentRollImportForm)().Single(), "cmdExit")))
                                        EventHandlerTests.Click(f, "cmdImportFromExcel")
                                        usable.Add(f.Enabled)
                                        EventHandlerTests.Click(f, "cmdExit")
                                    End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"the rent roll", Sub() EventHandlerTests.Click(PropertyWindow(CInt(p.PropertyUC)), "cmdRentRoll")}}, drive)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({True}, usable)
    End Sub

    ' Of three saved expenses the first one listed is deleted, and then again the first one listed (Yes to each
    ' question): the two chosen are gone and the third is what the property keeps.
    <Fact>
    Public Sub TwoExpensesDeletedOneAfterTheOtherLeaveTheThird()
        Dim p As ZallaLix.clsProperty = NewProperty("Delete test")
        Dim properties As New SRBusinessLogic.SRBLProperty
        Dim saved As ZallaLix.clsProperty = properties.GetPropertySimple(CLng(p.PropertyUC))
        properties.InitializePart(saved, ZallaLix.clsProperty.eParts.eExpense)
        For Each name As String In {"Insurance", "Repairs", "Taxes"}
            saved.ExpensesCollection.Add(New ZallaLix.clsExpenses With {.ExpensesName = name, .ExpensesAmountCurr = "100", .ExpensesYearCurr = CStr(Now.Year), .ExpensesYearColA = CStr(Now.Year - 1), .ExpensesYearColB = CStr(Now.Year - 2), .MarkToSave = True})
        Next
        Assert.True(properties.SaveProperty(saved))
        Dim deleted As New List(Of String), kept As New List(Of String), messages As New List(Of String)
        Dim drive As New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(MessageBox).GetNestedType("MessageBoxForm", Reflection.BindingFlags.NonPublic), Sub(f) f.DialogResult = DialogResult.Yes},
            {GetType(ExpenseForm), Sub(f)
                                       Dim list As Janus.Windows.GridEX.GridEX = Member(f, "gexExpenses")
                                       Try
                                           For Each time As Integer In {1, 2}
                                               list.Row = 0
                                               deleted.Add(list.GetRow(0).Cells("Expense").Text)
                                               EventHandlerTests.Click(f, "cmdDeleteExpense")
                                           Next
                                       Finally
                                           Save(f)
                                       End Try
                                   End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(New Dictionary(Of String, Action) From {
            {"the expenses", DialogThenSave(p, "cmdExpenses")},
            {"the property again", Sub() kept.AddRange(CType(Member(PropertyWindow(CInt(p.PropertyUC)), "gexExpenses"), Janus.Windows.GridEX.GridEX).GetRows().Select(Function(r) r.Cells("Expense").Text).Where(Function(t) t <> ""))}}, drive, messages)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal(2, messages.Count)
        Assert.Equal(2, deleted.Distinct().Count())
        Assert.Equal({"Insurance", "Repairs", "Taxes"}.Except(deleted), kept)
    End Sub

End Class
