Imports System.ComponentModel
Imports System.Reflection
Imports Xunit

''' <summary>
''' The buttons and fields of the program's windows raise their events as Windows Forms raises them
''' (through the control's On... method), so each test goes through the handler the window joins.
''' </summary>
Public Class EventHandlerTests

    ' A control of a window by its field name (the designer declares them Friend), or another field of it.
    Friend Shared Function Member(ByVal owner As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim shown As PropertyInfo = owner.GetType().GetProperty(name, flags)
        If shown Is Nothing Then Return owner.GetType().GetField(name, flags).GetValue(owner)
        Return shown.GetValue(owner, Nothing)
    End Function

    Friend Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        GetType(Control).GetMethod("On" & name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Friend Shared Sub Click(ByVal owner As Object, ByVal button As String)
        Raise(CType(Member(owner, button), Control), "Click", EventArgs.Empty)
    End Sub

    ' A modal warning the program shows is closed, as the user would close it.
    Friend Shared Sub WithWarningsClosed(ByVal run As Action)
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal Then f.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            run()
        Finally
            closer.Dispose()
        End Try
    End Sub

    Private Shared Sub UseStandIn()
        ZallaLix.clsSYSATRAGlobal.DBServer = "127.0.0.1," & Environment.GetEnvironmentVariable("SQLSTUB_PORT")
        ZallaLix.clsSYSATRAGlobal.DBDatabase = "RealEstate2002"
        ZallaLix.clsSYSATRAGlobal.DBDecryptLogin = "sa"
        ZallaLix.clsSYSATRAGlobal.DBDecrytPassword = "sa"
    End Sub

    <Fact>
    Public Sub CalculatorClearEmptiesItsFields()
        UseStandIn()
        Dim view As New FullCalculatorView
        Dim fields() As String = {"txtRentalIncome", "txtOtherExpenses", "txtPrice", "txtLoanAmount", "txtInterestRate", "txtROIPurchasePrice", "txtROIMonthlyPI"}
        For Each name As String In fields
            CType(Member(view, name), Control).Text = "1200"
        Next
        Click(view, "cmdClear")
        For Each name As String In fields
            Assert.Equal("", CType(Member(view, name), Control).Text)
        Next
    End Sub

    ' The buyer profile's price range: a From above the To is refused from either side, a
    ' consistent pair is let through.
    <Fact>
    Public Sub PriceFromAndToRefuseAFromAboveTheTo()
        Dim profile As New ContactProfileBuyerDataControl
        Dim priceFrom As Object = Member(profile, "txtPriceFrom")
        Dim priceTo As Object = Member(profile, "txtPriceTo")
        Dim refused = Function(box As Object) As Boolean
                          Dim e As New CancelEventArgs
                          WithWarningsClosed(Sub() Raise(CType(box, Control), "Validating", e))
                          Return e.Cancel
                      End Function
        priceFrom.Value = 500000D
        priceTo.Value = 100000D
        Assert.True(refused(priceTo))
        Assert.True(refused(priceFrom))
        priceTo.Value = 900000D
        Assert.False(refused(priceTo))
        Assert.False(refused(priceFrom))
    End Sub

    ' The investor's and the lender's range pairs, joined as the buyer's: a From above the To is
    ' refused from either side.
    <Fact>
    Public Sub InvestorAndLenderRangesRefuseAFromAboveTheTo()
        For Each pair As Object() In {New Object() {New ContactProfileInvestorDataControl, "txtBedsFrom", "txtBedsTo"},
                                      New Object() {New ContactProfileLenderDataControl, "txtShortTermTermFrom", "txtShortTermTermTo"}}
            Dim boxes() As Object = {Member(pair(0), pair(1)), Member(pair(0), pair(2))}
            boxes(0).Value = 5
            boxes(1).Value = 3
            For Each box As Control In boxes
                Dim e As New CancelEventArgs
                WithWarningsClosed(Sub() Raise(box, "Validating", e))
                Assert.True(e.Cancel, box.Name)
            Next
        Next
    End Sub

    ' The contact window's profile tab shows an investor profile in the investor's panel, in the
    ' view of its kind, and writes it back, a box left empty as an empty field.
    <Fact>
    Public Sub ProfileTabShowsAnInvestorProfileAndWritesItBack()
        UseStandIn()
        Dim profiles As New ZallaLix.clsAddressBookProfileCollection
        profiles.Add(New ZallaLix.clsAddressBookProfile With {.ABookProfileClassTypeUC_FK = "2", .ABookProfileDealStatusIsActive = "True"})
        Dim tab As New ContactProfileCollectionDataControl
        Using window As New Form
            window.Controls.Add(tab)
            window.Show()
            tab.FillProfileCollectionForm(Nothing, profiles)
            Dim panel As Control = CType(Member(tab, "pnlProfile"), Control).Controls(0)
            Assert.True(Member(panel, "gbResidential").Visible)
            Assert.False(Member(panel, "gbCommercial").Visible)
            Member(panel, "txtPriceTo").Value = 900000D
            tab.FillProfileCollectionObject()
        End Using
        Dim investor As ZallaLix.clsAddressBookProfileInvestorResidential = profiles(0)
        Assert.Equal("900000", investor.PriceTo)
        Assert.Null(investor.PriceFrom)
    End Sub

    ' A saved buyer profile shows in the buyer's panel, in its commercial view, and an edit is
    ' written back; an empty box passes its From/To check and is written as an empty field.
    <Fact>
    Public Sub ProfileTabShowsABuyerProfileAndWritesItBack()
        UseStandIn()
        Dim profiles As New ZallaLix.clsAddressBookProfileCollection
        profiles.Add(New ZallaLix.clsAddressBookProfileBuyerCommercial With {.ABookProfileClassTypeUC_FK = "1", .ABookProfileDealStatusIsActive = "True", .PriceTo = "900000"})
        Dim tab As New ContactProfileCollectionDataControl
        Using window As New Form
            window.Controls.Add(tab)
            window.Show()
            tab.FillProfileCollectionForm(Nothing, profiles)
            Dim panel As ContactProfileBuyerDataControl = CType(Member(tab, "pnlProfile"), Control).Controls(0)
            Assert.True(Member(panel, "gbCommercial").Visible)
            Assert.Equal(900000D, Member(panel, "txtPriceTo").Value)
            Member(panel, "txtUnitsTo").Value = 12D
            Dim e As New CancelEventArgs
            Raise(CType(Member(panel, "txtPriceFrom"), Control), "Validating", e)
            Assert.False(e.Cancel)
            tab.FillProfileCollectionObject()
        End Using
        Dim buyer As ZallaLix.clsAddressBookProfileBuyerCommercial = profiles(0)
        Assert.Equal({"900000", "12", ""}, {buyer.PriceTo, buyer.UnitsTo, buyer.PriceFrom})
    End Sub

    ' Each check-all / uncheck-all pair of the report wizard sets every row of its own grid.
    <Fact>
    Public Sub ReportWizardCheckAllAndUncheckAllSetEveryRowOfTheirGrid()
        Dim wizard As New frmReportWizard
        Dim pairs(,) As String = {{"grdTypes", "cmdCheckAllType", "cmdUncheckAllType"}, {"grdHouseTypes", "cmdCheckAllHouseTypes", "cmdUncheckAllHouseTypes"},
            {"grdStatus", "cmdCheckAllStatus", "cmdUncheckAllStatus"}, {"grdstatusChangedTo", "cmdCheckAllStatusChangedTo", "cmdUncheckAllStatusChangedTo"},
            {"grdSalespeople", "cmdCheckAllSalespeople", "cmdUncheckAllSalespeople"}, {"grdMainContact", "cmdCheckAllMainContact", "cmdUnCheckAllMainContact"},
            {"grdBanks", "cmdCheckAllBanks", "cmdUnCheckAllBanks"}, {"grdStates", "cmdCheckAllSates", "cmdUnCheckAllSates"}, {"grdUsers", "cmdCheckAllUsers", "cmdUncheckAllUsers"}}
        For p As Integer = 0 To pairs.GetUpperBound(0)
            Dim table As New DataTable
            table.Columns.Add("Include?", GetType(Boolean))
            table.Columns.Add("HiddenUC", GetType(Integer))
            For uc As Integer = 1 To 3
                table.Rows.Add(uc = 2, uc)
            Next
            Dim grid As Janus.Windows.GridEX.GridEX = CType(Member(wizard, pairs(p, 0)), Janus.Windows.GridEX.GridEX)
            TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(grid, table, True, False, True, True, False, False)
            Click(wizard, pairs(p, 1))
            Assert.True(TalneVio.Global.Functions.GridEx.AreAllCheckedInGridex(grid, "Include?"), pairs(p, 1))
            Click(wizard, pairs(p, 2))
            Assert.True(TalneVio.Global.Functions.GridEx.AreAllUnCheckedInGridex(grid, "Include?"), pairs(p, 2))
        Next
    End Sub

    ' A user logged in as the program logs in; the property saved before the window opens is
    ' listed by the search that runs on Load.
    <Fact>
    Public Sub DealSearchRunsOnLoadAndListsTheDatabasesProperties()
        Dim userID As String = WindowsOpenTests.LogIn()
        Dim name As String = "Search test " & userID
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(New ZallaLix.clsProperty With {.PropertyFileAsName = name}))

        PropertyDealSearchForm.OpenForm()
        Dim search As PropertyDealSearchForm = Application.OpenForms.OfType(Of PropertyDealSearchForm)().Single()
        Try
            Dim listed As DataTable = CType(CType(Member(search, "gexResults"), Janus.Windows.GridEX.GridEX).DataSource, DataTable)
            Assert.Contains(name, listed.Rows.Cast(Of DataRow)().Select(Function(r) r("Property Name").ToString()))
        Finally
            search.Close()
        End Try
    End Sub

End Class
