' Drives the deal window through TransactionForm.OpenForm for brokerage, financing and leasing
' deals, and checks what is kept after the window is closed and opened again. NewDeal saves a
' property and a deal through the business layer. Each test then passes WindowsOpenTests.Failures
' a set of named openings: the first opening edits the deal and records codes in shared lists, and
' a later opening reopens the deal and asserts against those codes. Helpers reach private controls
' by name, read list grids into dictionaries, click rows, pick combo values and type into grid
' cells. Dialogs the window opens are answered by handlers keyed on their form type.
Imports System.Reflection
Imports Xunit

''' <summary>
''' The deal window as the program opens it (TransactionForm.OpenForm), with the list and
''' details controls of the deal's type: bids, quotes and offers added, selected, deleted and kept
''' after the window is opened again; the commands Find matching contacts and Print.
''' </summary>
Public Class TransactionFormTests

    ''' <summary>
    ''' Short alias for EventHandlerTests.Member. The result is an Object, so callers either cast it
    ''' or set members such as Value through late binding.
    ''' </summary>
    Private Shared Function M(ByVal owner As Object, ByVal name As String) As Object
        Return EventHandlerTests.Member(owner, name)
    End Function

    ' A property and a deal of the type on it, saved through the business code as the property
    ' window saves them; the deal window's code.
    Private Shared Function NewDeal(ByVal userID As String, ByVal deal As ZallaLix.clsDeal, ByVal classification As String) As Long
        ' The property is saved first because the deal needs its code. The classification code
        ' comes straight from the caller and is stored as given.
        Dim prop As New ZallaLix.clsProperty With {.PropertyFileAsName = "Deal test " & userID, .PropertyClassificationUC_FK = classification,
            .PropertyPrivate = "False", .PropertyCity = "Springfield", .PropertyState = "IL"}
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(prop))
        ' SaveProperty fills in PropertyUC, so the deal is linked to the row that was just saved.
        deal.PropertyUC_FK = prop.PropertyUC
        deal.DealName = "Deal " & userID
        ' The branch is chosen by the deal's runtime class. Financing and leasing deals have their
        ' own branch, and every other class falls to the Else, where the CType to clsDealBrokerage
        ' throws InvalidCastException unless the object is a brokerage deal.
        If TypeOf deal Is ZallaLix.clsDealFinancing Then
            deal.DealType_FK = "1"
            ' Each subclass also stores the property code in its own field, alongside the shared
            ' PropertyUC_FK.
            CType(deal, ZallaLix.clsDealFinancing).DealFinancingPropertyUC_FK = prop.PropertyUC
            Assert.True((New SRBusinessLogic.SRBLDealFinancing).SaveDealFinancing(deal))
        ElseIf TypeOf deal Is ZallaLix.clsDealLeasing Then
            deal.DealType_FK = "3"
            CType(deal, ZallaLix.clsDealLeasing).DealLeasingPropertyUC_FK = prop.PropertyUC
            Assert.True((New SRBusinessLogic.SRBLDealLeasing).SaveDealLeasing(deal))
        Else
            deal.DealType_FK = "2"
            CType(deal, ZallaLix.clsDealBrokerage).DealBrokeragePropertyUC_FK = prop.PropertyUC
            Assert.True((New SRBusinessLogic.SRBLDealBrokerage).SaveDealBrokerage(deal))
        End If
        ' The typed save fills in DealUC, and that value is returned as the code Open looks the
        ' window up by.
        Return CLng(deal.DealUC)
    End Function

    Private Shared Function Open(ByVal dealUC As Long) As TransactionForm
        ' The False argument is passed to OpenForm as it stands.
        TransactionForm.OpenForm(dealUC, False)
        ' Single throws if no window, or more than one window, for this deal is open. Each opening
        ' must therefore close its window before the next opening calls Open again.
        Return Application.OpenForms.OfType(Of TransactionForm)().Single(Function(x) x.UniqueCode = dealUC)
    End Function

    ' The rows of the window's list of bids, quotes or offers: each row's cells by column key.
    Private Shared Function Listed(ByVal f As TransactionForm, ByVal list As String, ByVal grid As String) As List(Of Dictionary(Of String, String))
        ' The name is resolved twice: first the list control on the form, then the grid inside
        ' that list control.
        Dim gex As Janus.Windows.GridEX.GridEX = CType(M(M(f, list), grid), Janus.Windows.GridEX.GridEX)
        ' Only Record rows are kept, so group and header rows are skipped. Each cell is joined
        ' with an empty string, so empty cells become "" and stored values keep their stored text,
        ' for example a loan amount of 400000 reads as "400000.0000".
        Return gex.GetRows().Where(Function(r) r.RowType = Janus.Windows.GridEX.RowType.Record).Select(
            Function(r) gex.RootTable.Columns.Cast(Of Janus.Windows.GridEX.GridEXColumn).ToDictionary(Function(c) c.Key, Function(c) CStr(r.Cells(c.Key).Value & ""))).ToList()
    End Function

    ' A click on the row of the list whose code column holds uc.
    Private Shared Sub ClickRow(ByVal f As TransactionForm, ByVal list As String, ByVal grid As String, ByVal keycolumn As String, ByVal uc As String)
        Dim gex As Janus.Windows.GridEX.GridEX = CType(M(M(f, list), grid), Janus.Windows.GridEX.GridEX)
        ' The row is selected by its key column first. Raising the grid's click afterwards makes
        ' the form load that row into the details control, as a real click would.
        TalneVio.Global.Functions.GridEx.SetGridExSelection(gex, keycolumn, uc)
        EventHandlerTests.Click(M(f, list), grid)
    End Sub

    ' A combo's selection by its value, as the user picks it.
    Private Shared Sub Pick(ByVal combo As Object, ByVal value As String)
        ' The cast requires an SRUIComboBox; any other control throws InvalidCastException here.
        TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(CType(combo, SRCustomControls.SRUIComboBox), value)
    End Sub

    ' Text typed into a cell of a grid: the cell made current as a click makes it, edited, and left.
    Private Shared Sub Type(ByVal grid As Janus.Windows.GridEX.GridEX, ByVal row As Integer, ByVal column As String, ByVal text As String)
        ' GridEX keeps its rows in a private DataGridView field named view, reached through
        ' reflection so that cells can be edited as the user edits them.
        Dim view As DataGridView = CType(GetType(Janus.Windows.GridEX.GridEX).GetField("view", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(grid), DataGridView)
        ' Setting CurrentCell has the same effect as clicking the cell, and BeginEdit(True) then
        ' selects its text before the new text replaces it.
        view.CurrentCell = view.Rows(row).Cells(column)
        view.BeginEdit(True)
        view.EditingControl.Text = text
        ' EndEdit commits the typed value to the cell. The caller still calls UpdateData to push
        ' the value into the grid's data.
        view.EndEdit()
    End Sub

    ''' <summary>
    ''' The message box's form type is internal to Windows Forms, so it is fetched by name from that
    ''' assembly. The handler keyed on it below answers Yes to every message box.
    ''' </summary>
    Private Shared ReadOnly MessageBoxType As System.Type = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm")

    ' A brokerage deal: the user is the seller's broker; two bids are added, the first with its
    ' commission split between two salespeople (typed in, made salespeople), the first is selected
    ' as accepted and the second deleted; the deal's status and asking price are saved with it.
    ' Opened again, the window lists the accepted bid alone, shows its bidder, and its commission
    ' keeps both splits. Find matching contacts imports a buyer whose profile fits; Print shows the
    ' deal's report.
    <Fact>
    Public Sub BrokerageDealKeepsItsBidsTheAcceptedOneAndItsCommission()
        Dim userID As String = WindowsOpenTests.LogIn()
        WindowsOpenTests.WithMainWindow()
        Dim book As New SRBusinessLogic.SRBLAddressBook
        ' The buyer's active residential profile covers 400000 to 600000. The deal's asking price,
        ' set later to 520000, lies inside that range, and the match search is expected to list
        ' her.
        Dim buyer As New ZallaLix.clsAddressBookIndividual With {.FirstName = "Bea", .LastName = "B" & userID, .FileAs = "B" & userID & ", Bea", .StatusUC_FK = "1", .EMail1 = "bea@example.com", .WhoEntered = userID, .ProfileCollection = New ZallaLix.clsAddressBookProfileCollection}
        buyer.ProfileCollection.Add(New ZallaLix.clsAddressBookProfileBuyerResidential With {.ABookProfileDealStatusIsActive = "True", .PriceFrom = "400000", .PriceTo = "600000", .MarkToSave = True})
        Dim buyerUC As Integer = book.SaveContactInfo(userID, buyer)
        Dim dealUC As Long = NewDeal(userID, New ZallaLix.clsDealBrokerage, "1")
        Dim messages As New List(Of String)
        Dim bidUCs As New List(Of String)
        Dim printed As DataSet = Nothing

        ' Drives the commission window. For a 30600 gross fee split 60/40, the saved fee amounts
        ' are 30600 × 0.6 = 18360 for Ann Able and 30600 × 0.4 = 12240 for Bob Baker, which the
        ' splits check at the end asserts.
        Dim commission = Sub(c As Form)
                             M(c, "txtGrossCompanyFeeAmount").Value = 30600D
                             Dim grid As Janus.Windows.GridEX.GridEX = M(c, "gxInternalSplits")
                             For Each split As String() In {({"Ann Able", "60"}), ({"Bob Baker", "40"})}
                                 ' Passing RowCount as the row index targets the row after the
                                 ' rows already there, so each split is entered on a new row.
                                 Type(grid, grid.RowCount, "Name", split(0))
                                 Type(grid, grid.RowCount, "Percent", split(1))
                                 grid.UpdateData()
                             Next
                             ' The Save and Close item is found by its caption with access-key
                             ' ampersands removed. The two spaces are part of the caption as it is
                             ' matched.
                             CType(M(c, "UiCommandBar1"), ToolStrip).Items.Cast(Of ToolStripItem).Single(Function(i) i.Text.Replace("&", "") = "Save  Close").PerformClick()
                         End Sub
        Dim shown As New List(Of String)
        Dim wizard = Sub(w As Form)
                         EventHandlerTests.Click(w, "cmdFinish")
                     End Sub
        Dim viewer = Sub(v As Form)
                         ' Walks the viewer's control tree depth first with a stack and collects
                         ' every cell of each grid bound to a DataTable, so the deal name can be
                         ' found wherever the report puts it.
                         Dim grids As New Stack(Of Control)({v})
                         While grids.Count > 0
                             Dim c As Control = grids.Pop()
                             If TypeOf c Is DataGridView AndAlso TypeOf CType(c, DataGridView).DataSource Is DataTable Then
                                 For Each r As DataRow In CType(CType(c, DataGridView).DataSource, DataTable).Rows
                                     For Each x As Object In r.ItemArray
                                         shown.Add(x & "")
                                     Next
                                 Next
                             End If
                             For Each child As Control In c.Controls
                                 grids.Push(child)
                             Next
                         End While
                         v.Close()
                     End Sub
        ' The "bids kept" opening reads bidUCs, which the "bids" opening fills, so it depends on
        ' running after "bids".
        Dim openings As New Dictionary(Of String, Action) From {
            {"bids", Sub()
                         Dim f As TransactionForm = Open(dealUC)
                         Assert.Equal("Brokerage", M(f, "txtDealType").Text)
                         Pick(M(f, "cmbDealCreator"), "9")
                         Pick(M(f, "cmbDirectOrBrokerage"), "6")
                         ' The status code is read from tblStatus by type and code rather than
                         ' written as a number.
                         Pick(M(f, "cmbStatus"), CStr(TalneVio.Global.Functions.Data.GetDataTable("SELECT StatusUC FROM tblStatus WHERE StatusType='BrokerageDeal' AND StatusCode='OP'", False).Rows(0)(0)))
                         M(f, "txtPrice").Value = 520000D
                         Pick(M(f, "cmbMainContact"), CStr(buyerUC))
                         Dim bid As Object = M(f, "BidDetails")
                         ' Checks that the bid details show the bidder combo for this deal setup.
                         Assert.True(M(bid, "cmbBidder").Visible)
                         For Each price As Decimal In {510000D, 495000D}
                             EventHandlerTests.Click(f, "cmdNewItem")
                             M(bid, "txtBidPrice").Value = price
                             Pick(M(bid, "cmbBidder"), CStr(buyerUC))
                             EventHandlerTests.Click(f, "cmdSaveFake")
                             ' The bid just saved is taken to be the last record row in the list.
                             bidUCs.Add(Listed(f, "BidList", "gexBids").Last()("Hidden_DealBrokerageBidUC"))
                             ' Only the first bid opens the commission window, so only that bid
                             ' gets the two splits.
                             If bidUCs.Count = 1 Then EventHandlerTests.Click(M(bid, "CommishControl"), "cmdCommission")
                         Next
                         ClickRow(f, "BidList", "gexBids", "Hidden_DealBrokerageBidUC", bidUCs(0))
                         EventHandlerTests.Click(f, "cmdSelectItem")
                         ' The select button's caption switches to Unselect once a bid is
                         ' selected, which shows that the first bid was accepted.
                         Assert.Equal("Unselect", M(f, "cmdSelectItem").Text)
                         ClickRow(f, "BidList", "gexBids", "Hidden_DealBrokerageBidUC", bidUCs(1))
                         ' The delete confirmation is answered Yes by the message box handler, and
                         ' its text is one of the two expected messages.
                         EventHandlerTests.Click(f, "cmdDeleteItem")
                         f.Close()
                     End Sub},
            {"bids kept", Sub()
                              ' A document is attached to the accepted bid through the business
                              ' layer before the reopen, so the bid's document grid should list
                              ' it.
                              Assert.True((New SRBusinessLogic.SRBLDocuments).SaveDocument(New ZallaLix.clsDocuments With {.DocumentTableUC_FK = CStr(FenriLio.Enums.eTables.eBidTable), .DocumentRecordUC_FK = bidUCs(0),
                                  .DocumentPath = "offer.doc", .DocumentDescription = "Signed offer", .DocumentIsWebsite = "False", .DocumentIsLinkToComputer = "False", .DocumentType = "1",
                                  .DocumentWhoEnteredUserLogin_FK = userID, .DocumentLocationChosenByUser = "False"}))
                              Dim f As TransactionForm = Open(dealUC)
                              Assert.Equal("9", TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(M(f, "cmbDealCreator")))
                              Assert.Equal(520000D, CDec(M(f, "txtPrice").Value))
                              Assert.Equal(CStr(buyerUC), TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(M(f, "cmbMainContact")))
                              ' E-mail: to the deal's main contact
                              EventHandlerTests.Click(f, "cmdEmail")
                              ' Single requires exactly one e-mail options window to be open after
                              ' the click.
                              Dim email As frmEmailOptions = Application.OpenForms.OfType(Of frmEmailOptions)().Single()
                              Assert.Contains("bea@example.com", M(email, "txtEmailAddressTo").Text)
                              Assert.Equal(FenriLio.Enums.eTables.eDealTable, email.TableUC)
                              email.Close()
                              Dim bids = Listed(f, "BidList", "gexBids")
                              ' Only the accepted bid remains after the delete, and its hidden
                              ' select flag is "True".
                              Assert.Equal({bidUCs(0)}, bids.Select(Function(b) b("Hidden_DealBrokerageBidUC")))
                              Assert.Equal("True", bids(0)("Hidden_Select"))
                              ClickRow(f, "BidList", "gexBids", "Hidden_DealBrokerageBidUC", bidUCs(0))
                              Assert.Equal(510000D, CDec(M(M(f, "BidDetails"), "txtBidPrice").Value))
                              Assert.Equal(CStr(buyerUC), TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(M(M(f, "BidDetails"), "cmbBidder")))
                              ' The broker total shows the 30600 gross fee entered in the
                              ' commission window, formatted as currency.
                              Assert.Equal("$30,600.00", M(M(M(f, "BidDetails"), "CommishControl"), "lblBrokerTotalAmount").Text)
                              Dim documents As Janus.Windows.GridEX.GridEX = M(M(M(f, "BidDetails"), "BidDocControl"), "gexDocuments")
                              Assert.Contains(documents.GetRows(), Function(r) documents.RootTable.Columns.Cast(Of Janus.Windows.GridEX.GridEXColumn).Any(Function(c) r.Cells(c.Key).Text = "Signed offer"))
                              ' Find matching contacts: the buyers whose profiles fit the deal, the buyer imported
                              EventHandlerTests.Click(f, "cmdFindContacts")
                              ' The first item of the Find contacts menu starts the search.
                              CType(M(f, "mnuFindContacts"), ContextMenuStrip).Items(0).PerformClick()
                              Dim search As CPReverseSearchForm = Application.OpenForms.OfType(Of CPReverseSearchForm)().Single()
                              Dim results As Janus.Windows.GridEX.GridEX = M(search, "gexResults")
                              TalneVio.Global.Functions.GridEx.SetGridExSelection(results, "Hidden_ContactUC", CStr(buyerUC))
                              ' Reading the selection back proves the buyer's row is among the
                              ' results, because selecting a missing code would not make it
                              ' current.
                              Assert.Equal(CStr(buyerUC), TalneVio.Global.Functions.GridEx.GetSelectedCellValue(results, "Hidden_ContactUC", True, False))
                              EventHandlerTests.Click(search, "cmdImportToTransaction")
                              search.Close()
                              ' Print: the report wizard for the deal, its report
                              EventHandlerTests.Click(f, "cmdPrint")
                              f.Close()
                          End Sub}}
        ' Failures receives the two openings together with handlers for each window they open.
        ' Message texts are collected into messages for the check that follows.
        Dim failed As List(Of String) = WindowsOpenTests.Failures(openings, New Dictionary(Of System.Type, Action(Of Form)) From {
            {GetType(CommissionForm), commission}, {GetType(frmReportWizard), wizard}, {GetType(frmReportViewer), viewer},
            {MessageBoxType, Sub(box) box.DialogResult = DialogResult.Yes}}, messages)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        Assert.Equal({"Are you sure you want to delete this bid?", "1 contact(s) imported to the transaction."}, messages)
        Assert.Contains("Deal " & userID, shown)
        ' The splits are read back from the bid's commission record, not from the window.
        Dim splits = (New SRBusinessLogic.SRBLCommissions).GetCommissions(FenriLio.Enums.eTables.eBidTable, CInt(bidUCs(0))).CommissionDetailsCollection.Cast(Of ZallaLix.clsCommissionDetails)
        ' The entries are sorted as text so the check does not depend on the order the details are
        ' stored in. Val drops any trailing decimal places of the stored fee.
        Assert.Equal({"Able, Ann:18360", "Baker, Bob:12240"}, splits.Select(Function(s) TalneVio.Global.Functions.Contact.GetContactFileAsName(s.CommissionDetailsContactUC_FK) & ":" & Val(s.CommissionDetailsFeeAmount)).OrderBy(Function(s) s))
        ' The import from the search has to have added the buyer to the deal's related contacts.
        Assert.Contains((New SRBusinessLogic.SRBLDeal).GetDeal(dealUC).DealRelatedContactCollection.Cast(Of ZallaLix.clsDealRelatedContact), Function(c) Val(c.DealRelatedContactsABookUC_FK) = buyerUC)
        ' Disposes the main window that WithMainWindow opened.
        TalneVioApp.MainForm.Dispose()
    End Sub

    ' A financing deal on which the user is the broker: two quotes, each with its bank and banker
    ' typed in (made lender contacts, the banker one of the bank's contacts) and its loan amount.
    ' Opened again, the window lists both under their banks and shows a quote's bank and banker.
    <Fact>
    Public Sub FinancingDealKeepsItsQuotesWithTheirBankAndBanker()
        Dim userID As String = WindowsOpenTests.LogIn()
        WindowsOpenTests.WithMainWindow()
        Dim dealUC As Long = NewDeal(userID, New ZallaLix.clsDealFinancing, "9")
        Dim quotes As New List(Of String())
        Dim openings As New Dictionary(Of String, Action) From {
            {"quotes", Sub()
                           Dim f As TransactionForm = Open(dealUC)
                           Pick(M(f, "cmbDealCreator"), "6")
                           Pick(M(f, "cmbDirectOrBrokerage"), "2")
                           Dim quote As Object = M(f, "QuoteDetails")
                           For Each q As String() In {({"First Bank", "Lou Lender", "400000"}), ({"Second Savings", "Sue Saver", "380000"})}
                               EventHandlerTests.Click(f, "cmdNewItem")
                               ' Each name is typed as text, and Leave is raised as when the user
                               ' tabs out. Per the test's own description, this is the step that
                               ' makes the typed bank and banker into contacts.
                               For Each field As String() In {({"cmbBank", q(0)}), ({"cmbBanker", q(1)})}
                                   M(quote, field(0)).Text = field(1)
                                   EventHandlerTests.Raise(M(quote, field(0)), "Leave", EventArgs.Empty)
                               Next
                               M(quote, "txtQuoteReceived").Value = CDec(q(2))
                               EventHandlerTests.Click(f, "cmdSaveFake")
                               ' Each quote's code, bank value and banker value are recorded so
                               ' the reopened window can be compared against them.
                               quotes.Add({Listed(f, "QuoteList", "gexQuotes").Last()("HiddenUC"), TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(M(quote, "cmbBank")), TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(M(quote, "cmbBanker"))})
                           Next
                           f.Close()
                       End Sub},
            {"quotes kept", Sub()
                                Dim f As TransactionForm = Open(dealUC)
                                Assert.Equal({"400000.0000", "380000.0000"}, Listed(f, "QuoteList", "gexQuotes").Select(Function(q) q("Loan Amount")))
                                ' The list shows each quote under its bank's name, in the order
                                ' the quotes were added.
                                Assert.Equal({"First Bank", "Second Savings"}, Listed(f, "QuoteList", "gexQuotes").Select(Function(q) q("Lender")))
                                ClickRow(f, "QuoteList", "gexQuotes", "HiddenUC", quotes(1)(0))
                                Dim quote As Object = M(f, "QuoteDetails")
                                Assert.Equal({quotes(1)(1), quotes(1)(2)}, {TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(M(quote, "cmbBank")), TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(M(quote, "cmbBanker"))})
                                ' The banker combo shows the contact's file-as form, last name
                                ' first.
                                Assert.Equal("Saver, Sue", M(quote, "cmbBanker").Text)
                                f.Close()
                            End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(openings)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        ' Two distinct bank values show that each typed bank became a separate contact.
        Assert.Equal(2, quotes.Select(Function(q) q(1)).Distinct().Count())
        TalneVioApp.MainForm.Dispose()
    End Sub

    ' A leasing deal on a house, on which the user is the tenant's broker: two offers to a tenant
    ' with their monthly rent. Opened again, the window lists both offers with their monthly rent
    ' and shows an offer's rent, start date and tenant.
    <Fact>
    Public Sub LeasingDealKeepsItsOffersWithTheirMonthlyRent()
        Dim userID As String = WindowsOpenTests.LogIn()
        WindowsOpenTests.WithMainWindow()
        Dim tenant As New ZallaLix.clsAddressBookIndividual With {.FirstName = "Tia", .LastName = "T" & userID, .FileAs = "T" & userID & ", Tia", .StatusUC_FK = "1", .WhoEntered = userID}
        Dim tenantUC As Integer = (New SRBusinessLogic.SRBLAddressBook).SaveContactInfo(userID, tenant)
        Dim dealUC As Long = NewDeal(userID, New ZallaLix.clsDealLeasing, "1")
        Dim offerUCs As New List(Of String)
        Dim openings As New Dictionary(Of String, Action) From {
            {"offers", Sub()
                           Dim f As TransactionForm = Open(dealUC)
                           Pick(M(f, "cmbDealCreator"), "1")
                           Pick(M(f, "cmbDirectOrBrokerage"), "3")
                           Dim offer As Object = M(f, "OfferDetails")
                           For Each rent As Decimal In {2500D, 2650D}
                               EventHandlerTests.Click(f, "cmdNewItem")
                               Pick(M(offer, "cmbTenant"), CStr(tenantUC))
                               M(offer, "txtMonthlyRent").Value = rent
                               EventHandlerTests.Click(f, "cmdSaveFake")
                               offerUCs.Add(Listed(f, "OfferList", "gexOffers").Last()("HiddenUC"))
                           Next
                           f.Close()
                       End Sub},
            {"offers kept", Sub()
                                Dim f As TransactionForm = Open(dealUC)
                                ' The rents are read back as stored text with four decimals, for
                                ' example 2500 becomes "2500.0000".
                                Assert.Equal({"2500.0000", "2650.0000"}, Listed(f, "OfferList", "gexOffers").Select(Function(o) o("Monthly Rent")))
                                Assert.Equal({tenant.FileAs, tenant.FileAs}, Listed(f, "OfferList", "gexOffers").Select(Function(o) o("Tenant")))
                                ClickRow(f, "OfferList", "gexOffers", "HiddenUC", offerUCs(1))
                                Assert.Equal(2650D, CDec(M(M(f, "OfferDetails"), "txtMonthlyRent").Value))
                                ' The offer was saved without a start date being set, and the
                                ' reopened details show today's date.
                                Assert.Equal(CObj(Today), CType(M(M(f, "OfferDetails"), "txtStartDate"), Janus.Windows.CalendarCombo.CalendarCombo).BindableValue)
                                Assert.Equal(CStr(tenantUC), TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(M(M(f, "OfferDetails"), "cmbTenant")))
                                f.Close()
                            End Sub}}
        Dim failed As List(Of String) = WindowsOpenTests.Failures(openings)
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
        TalneVioApp.MainForm.Dispose()
    End Sub

    ' A quote's rate details changed in the details window and left with Cancel are not taken into
    ' the quote.
    <Fact>
    Public Sub RateDetailsLeftWithCancelLeaveTheQuoteAsItWas()
        WindowsOpenTests.LogIn()
        ' The details control is created on its own, not on a deal window, so only its own
        ' handlers take part.
        Dim quote As New TransFinanceDetailsControl
        M(quote, "txtCapRate").Text = "5"
        ' The value is compared with what the control holds after "5" is typed, so any formatting
        ' the control applies to it does not matter.
        Dim before As String = M(quote, "txtCapRate").Text
        ContactsFolderTests.Driving(New Dictionary(Of Type, Action(Of Form)) From {
            {GetType(frmDealFinancingQuoteDetails), Sub(f)
                                                        M(f, "txtCapRate").Text = "9"
                                                        ' The window is left through SrButton1 after the cap
                                                        ' rate has been changed to 9.
                                                        EventHandlerTests.Click(f, "SrButton1")
                                                    End Sub}}, Sub() EventHandlerTests.Click(quote, "BtnDetails"))
        ' The cap rate the control held before the window opened must be unchanged.
        Assert.Equal(before, M(quote, "txtCapRate").Text)
    End Sub

End Class
