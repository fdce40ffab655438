Partial Public Class TransactionForm
    Inherits SRCustomControls.SRForm

#Region "Variables"
    Dim mUniqueCode As Integer
    ''' <summary>
    ''' The deal as its type keeps it (clsDealBrokerage, clsDealFinancing or clsDealLeasing), with
    ''' the pooled deal's fields; mSpecificUC is its code in tblDealBrokerage, tblDealFinancing or
    ''' tblDealLeasing, the code its bids, quotes and offers hang on.
    ''' </summary>
    Dim mDeal As ZallaLix.clsDeal
    Dim mDealType As FenriLio.Enums.eDealTypes
    Dim mSpecificUC As Long
    Dim mPropertyUC As Long
    Dim mIsResidential As Boolean
    Dim objDeal As SRBusinessLogic.SRBLDeal
    ''' <summary>
    ''' The financials of the deal's property. ReplacementReservesForm and the other financial
    ''' dialogs fill it and tick chkPropertyFinancialMarkToSave; it is written back on save only
    ''' then.
    ''' </summary>
    Dim mPropFin As ZallaLix.clsPropertyFinancial
    Dim DataLoading As Boolean
    ''' <summary>
    ''' The deal's own fields were edited (mDealChanged) or the bid, quote or offer shown in the
    ''' details control was (mItemChanged); mItemUC is that item's code, 0 for a new one.
    ''' </summary>
    Dim mDealChanged As Boolean
    Dim mItemChanged As Boolean
    Dim mItemUC As Long
    ''' <summary>
    ''' The current user (or a boss or assistant) is a salesperson on the deal: the deal parts
    ''' then show its contacts unrestricted.
    ''' </summary>
    Dim UserIsSalesperson As Boolean
    ''' <summary>
    ''' The list and details controls of the deal's type; only the pair of that type is made.
    ''' </summary>
    Private WithEvents BidList As TransBidListControl
    Private WithEvents BidDetails As TransBidDetailsControl
    Private WithEvents QuoteList As TransFinanceListControl
    Private WithEvents QuoteDetails As TransFinanceDetailsControl
    Private WithEvents OfferList As TransLeaseListControl
    Private WithEvents OfferDetails As TransLeaseDetailsControl
    Private mnuFindContacts As ContextMenuStrip
    ''' <summary>
    ''' Contact list shared with RentRollForm's import and refilled by RefreshAllContactCombos.
    ''' </summary>
    Public dtContacts As DataTable
    Public rentrollcoldatatable As New DataTable
    Public ExpenseColDataTable As New DataTable
    Public AddIncomeColDataTable As New DataTable
    ''' <summary>
    ''' Column captions of the three expense years, as ExpenseForm hands them back after rolling a
    ''' year.
    ''' </summary>
    Dim ExpColCurrent As String = "Current"
    Dim ExpColCurrent1 As String = "Current - 1"
    Dim ExpColCurrent2 As String = "Current - 2"
#End Region

#Region "Constructor"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        objDeal = New SRBusinessLogic.SRBLDeal
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property UniqueCode() As Integer
        Get
            Return mUniqueCode
        End Get
    End Property

    ''' <summary>
    ''' Who the user is in the deal (eDealCreators) and whether it is direct or brokerage
    ''' (eDirectBrokerage), as the deal holds them; the deal parts show their contact rows by them.
    ''' </summary>
    Private ReadOnly Property IAmAType() As Integer
        Get
            Return CInt(Val(Functions.ComboBox.GetComboSelectionValue(cmbDealCreator)))
        End Get
    End Property

    Private ReadOnly Property IAmDirectOrBroker() As Integer
        Get
            Return CInt(Val(Functions.ComboBox.GetComboSelectionValue(cmbDirectOrBrokerage)))
        End Get
    End Property
#End Region

#Region "Startup"
    ''' <summary>
    ''' Reuses an already open window for the same deal instead of opening a second one.
    ''' ShowModally opens a new window as a dialog.
    ''' </summary>
    Public Shared Sub OpenForm(ByVal DealUC As Long, ByVal ShowModally As Boolean)
        Dim f As TransactionForm

        If TalneVioApp.MainForm.CheckIfOpen(CInt(DealUC), f, "TransactionForm") Then
            If f.WindowState = FormWindowState.Minimized Then f.WindowState = FormWindowState.Normal
            f.BringToFront()
            f.Show()
        Else
            f = New TransactionForm
            f.mUniqueCode = CInt(DealUC)
            f.LoadDeal()
            TalneVioApp.MainForm.AddToArray(f)
            If ShowModally Then
                f.ShowDialog()
            Else
                f.Show()
            End If
        End If
    End Sub

    Private Sub LoadDeal()
        Dim general As ZallaLix.clsDeal

        DataLoading = True
        general = objDeal.GetDeal(mUniqueCode)
        RefreshAllContactCombos()
        If Not general Is Nothing AndAlso Val(general.DealUC & "") <> 0 Then
            mDealType = CType(CInt(Val(general.DealType_FK & "")), FenriLio.Enums.eDealTypes)
            mSpecificUC = Functions.Deals.GetSpecificDealFromGeneralDeal(mUniqueCode)
            mDeal = GetSpecificDeal()
            txtDealName.Text = mDeal.DealName & ""
            txtDealType.Text = GetDealTypeName(mDeal)
            Me.Text = "Transaction - " & txtDealName.Text
            mPropertyUC = CLng(Val(mDeal.PropertyUC_FK & ""))
            If mPropertyUC <> 0 Then
                txtPropertyName.Text = Functions.Properties.GetPropertyFileAsName(mPropertyUC)
                mPropFin = New SRBusinessLogic.SRBLPropertyFinancial().GetPropertyFinancial(mPropertyUC)
                mIsResidential = Functions.Properties.PropertyClassificationType(CLng(Val(New SRBusinessLogic.SRBLProperty().GetPropertySimple(mPropertyUC).PropertyClassificationUC_FK & ""))) = FenriLio.Enums.ePropClassType.eResidential
            End If
            If Not mDeal.DealRelatedContactCollection Is Nothing Then
                For i As Integer = 0 To mDeal.DealRelatedContactCollection.Count - 1
                    If mDeal.DealRelatedContactCollection(i).DealRelatedContactsIsMain Then
                        Functions.ComboBox.SetComboSelectionValue(cmbMainContact, CLng(Val(mDeal.DealRelatedContactCollection(i).DealRelatedContactsABookUC_FK & "")))
                    End If
                Next
            End If
            ShowDealFields()
            UserIsSalesperson = Functions.Misc.IOrBossesOrAssistantsAmSalespersonOnDeal(mUniqueCode)
            SetupDealParts()
        Else
            tabDeal.Enabled = False
        End If
        gexRentRoll.DataSource = rentrollcoldatatable
        gexExpenses.DataSource = ExpenseColDataTable
        DataLoading = False
        mDealChanged = False
        cmdSaveFake.Enabled = False
    End Sub

    Private Shared Function GetDealTypeName(ByVal deal As ZallaLix.clsDeal) As String
        Select Case CInt(Val(deal.DealType_FK & ""))
            Case FenriLio.Enums.eDealTypes.eBrokerageDeal
                Return "Brokerage"
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                Return "Financing"
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                Return "Leasing"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' The deal as its type's business object loads it (with its bids, quotes or offers and the
    ''' pooled deal's fields), read again at each save so that what the deal parts saved is kept.
    ''' </summary>
    Private Function GetSpecificDeal() As ZallaLix.clsDeal
        Select Case mDealType
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                Return New SRBusinessLogic.SRBLDealFinancing().GetDealFinancing(mSpecificUC)
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                Return New SRBusinessLogic.SRBLDealLeasing().GetDealLeasing(mSpecificUC)
            Case Else
                Return New SRBusinessLogic.SRBLDealBrokerage().GetDealBrokerage(mSpecificUC)
        End Select
    End Function
#End Region

#Region "Deal fields"
    ''' <summary>
    ''' Status, price (the asking price of a brokerage deal, the loan amount of a financing deal,
    ''' the monthly rent of a leasing deal), date (the expected closing, a lease's availability),
    ''' and the deal creator and direct or brokerage values of the deal's type.
    ''' </summary>
    Private Sub ShowDealFields()
        Dim statuses As String
        Dim status, price, dealdate, creator, direct As String
        Dim firstCreator As Integer

        Select Case mDealType
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                With CType(mDeal, ZallaLix.clsDealFinancing)
                    status = .DealFinancingStatusUC_FK : price = .DealFinancingLoanAmount : dealdate = .DealFinancingExpectedClosingDate
                    creator = .DealFinancingDealCreatorUC_FK : direct = .DealFinancingDirectOrBrokerage
                End With
                statuses = frmAutoStatus.FinancingStatuses : lblPrice.Text = "Loan Amount" : lblDate.Text = "Expected Closing"
                firstCreator = Enums.eDealCreators.eFinancingDealBorrower
                pgItems.Text = "Quotes"
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                With CType(mDeal, ZallaLix.clsDealLeasing)
                    status = .DealLeasingStatusUC_FK : price = .DealLeasingPriceMonthly : dealdate = .DealLeasingAvailability
                    creator = .DealLeasingDealCreatorUC_FK : direct = .DealLeasingDirectOrBrokerage
                End With
                statuses = frmAutoStatus.LeasingStatuses : lblPrice.Text = "Monthly Rent" : lblDate.Text = "Availability"
                firstCreator = Enums.eDealCreators.eLeasingDealBroker
                pgItems.Text = "Offers"
            Case Else
                With CType(mDeal, ZallaLix.clsDealBrokerage)
                    status = .DealBrokerageStatusUC_FK : price = .DealBrokerageAskingPrice : dealdate = .DealBrokerageExpectedClosingDate
                    creator = .DealBrokerageDealCreatorUC_FK : direct = .DealBrokerageDirectOrBrokerage
                End With
                statuses = frmAutoStatus.BrokerageStatuses : lblPrice.Text = "Asking Price" : lblDate.Text = "Expected Closing"
                firstCreator = Enums.eDealCreators.eBrokerageDealBroker
                pgItems.Text = "Bids"
        End Select
        cmdSelectItem.Text = "Select"

        Functions.ComboBox.FillComboboxWithSql(cmbStatus, statuses, False, False)
        Functions.ComboBox.SetComboSelectionValue(cmbStatus, status & "")
        If price & "" = "" Then txtPrice.Value = DBNull.Value Else txtPrice.Value = CDec(Val(price))
        If IsDate(dealdate) Then txtDate.Value = CDate(dealdate) Else txtDate.Text = ""

        ' The four creators of the deal's type (eDealCreators groups them by type) and the direct
        ' or brokerage values, named as the business layer names them.
        Dim names As New SRBusinessLogic.SRBLImportExportBase
        Dim creators As New DataTable
        Dim directs As New DataTable
        creators.Columns.Add("Value")
        creators.Columns.Add("Display")
        For i As Integer = firstCreator To firstCreator + 3
            creators.Rows.Add(CStr(i), names.GetDealCreatorStringFromID(CType(i, SRBusinessLogic.SRBLImportExportBase.eDealCreators)))
        Next
        directs.Columns.Add("Value")
        directs.Columns.Add("Display")
        For i As Integer = Enums.eDirectBrokerage.eDirect To Enums.eDirectBrokerage.eOnBehalfOfSeller
            directs.Rows.Add(CStr(i), names.GetDirectBrokerageStringFromID(CType(i, SRBusinessLogic.SRBLImportExportBase.eDirectBrokerage)))
        Next
        Functions.ComboBox.FillComboboxWithDataTable(cmbDealCreator, creators, False, False)
        Functions.ComboBox.FillComboboxWithDataTable(cmbDirectOrBrokerage, directs, False, False)
        Functions.ComboBox.SetComboSelectionValue(cmbDealCreator, CStr(CInt(Val(creator & ""))))
        Functions.ComboBox.SetComboSelectionValue(cmbDirectOrBrokerage, CStr(CInt(Val(direct & ""))))
    End Sub

    ''' <summary>
    ''' Writes the window's deal fields to the deal: the name, the main contact among its related
    ''' contacts (a contact already related is marked main, another one is added), and its type's
    ''' status, price, date, creator and direct or brokerage value.
    ''' </summary>
    Private Sub FillDealObject(ByVal deal As ZallaLix.clsDeal)
        Dim maincontact As String = Functions.ComboBox.GetComboSelectionValue(cmbMainContact) & ""
        Dim status As String = Functions.ComboBox.GetComboSelectionValue(cmbStatus) & ""
        Dim price As String = IIf(txtPrice.Text = "", "", txtPrice.Value & "")
        Dim dealdate As String = IIf(txtDate.Text = "", "", txtDate.Value & "")
        Dim creator As String = IIf(IAmAType = 0, "", CStr(IAmAType))
        Dim direct As String = IIf(IAmDirectOrBroker = 0, "", CStr(IAmDirectOrBroker))
        Dim found As Boolean
        Dim rc As ZallaLix.clsDealRelatedContact

        deal.DealName = txtDealName.Text
        If deal.DealRelatedContactCollection Is Nothing Then deal.DealRelatedContactCollection = New ZallaLix.clsDealRelatedContactCollection
        For i As Integer = 0 To deal.DealRelatedContactCollection.Count - 1
            rc = deal.DealRelatedContactCollection(i)
            rc.DealRelatedContactsIsMain = Val(maincontact) <> 0 And Val(rc.DealRelatedContactsABookUC_FK & "") = Val(maincontact)
            If rc.DealRelatedContactsIsMain Then found = True
        Next
        If Not found And Val(maincontact) <> 0 Then
            rc = New ZallaLix.clsDealRelatedContact
            rc.DealRelatedContactsDealUC_FK = deal.DealUC
            rc.DealRelatedContactsABookUC_FK = maincontact
            rc.DealRelatedContactsIsMain = True
            deal.DealRelatedContactCollection.Add(rc)
        End If

        Select Case mDealType
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                With CType(deal, ZallaLix.clsDealFinancing)
                    .DealFinancingStatusUC_FK = status : .DealFinancingLoanAmount = price : .DealFinancingExpectedClosingDate = dealdate
                    .DealFinancingDealCreatorUC_FK = creator : .DealFinancingDirectOrBrokerage = direct
                    .DealFinancingWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
                    .DealFinancingDateTimeModified = FenriLio.Functions.Dates.GetNow("")
                End With
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                With CType(deal, ZallaLix.clsDealLeasing)
                    .DealLeasingStatusUC_FK = status : .DealLeasingPriceMonthly = price : .DealLeasingAvailability = dealdate
                    .DealLeasingDealCreatorUC_FK = creator : .DealLeasingDirectOrBrokerage = direct
                    .DealLeasingWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
                    .DealLeasingDateTimeModified = FenriLio.Functions.Dates.GetNow("")
                End With
            Case Else
                With CType(deal, ZallaLix.clsDealBrokerage)
                    .DealBrokerageStatusUC_FK = status : .DealBrokerageAskingPrice = price : .DealBrokerageExpectedClosingDate = dealdate
                    .DealBrokerageDealCreatorUC_FK = creator : .DealBrokerageDirectOrBrokerage = direct
                    .DealBrokerageWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
                    .DealBrokerageDateTimeModified = FenriLio.Functions.Dates.GetNow("")
                End With
        End Select
    End Sub

    Private Function SaveDealObject(ByVal deal As ZallaLix.clsDeal) As Boolean
        Select Case mDealType
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                Return New SRBusinessLogic.SRBLDealFinancing().SaveDealFinancing(CType(deal, ZallaLix.clsDealFinancing))
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                Return New SRBusinessLogic.SRBLDealLeasing().SaveDealLeasing(CType(deal, ZallaLix.clsDealLeasing))
            Case Else
                Return New SRBusinessLogic.SRBLDealBrokerage().SaveDealBrokerage(CType(deal, ZallaLix.clsDealBrokerage))
        End Select
    End Function
#End Region

#Region "Bids, quotes and offers"
    ''' <summary>
    ''' Places the list control and the details control of the deal's type on the first tab,
    ''' fills the list and opens a new bid, quote or offer in the details.
    ''' </summary>
    Private Sub SetupDealParts()
        Dim list As UserControl
        Dim details As UserControl

        Select Case mDealType
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                QuoteList = New TransFinanceListControl
                QuoteDetails = New TransFinanceDetailsControl
                list = QuoteList : details = QuoteDetails
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                OfferList = New TransLeaseListControl
                OfferDetails = New TransLeaseDetailsControl
                list = OfferList : details = OfferDetails
            Case Else
                BidList = New TransBidListControl
                BidDetails = New TransBidDetailsControl
                list = BidList : details = BidDetails
        End Select
        list.Location = New Point(4, 4)
        details.Location = New Point(232, 4)
        pgItems.Controls.Add(list)
        pgItems.Controls.Add(details)
        FillList()
        OpenItem(ListedItem())
    End Sub

    ''' <summary>
    ''' The list's grid, the column of its rows' codes and the column of their selected flag.
    ''' </summary>
    Private Function ListGrid(ByRef keycolumn As String, ByRef selectcolumn As String) As Janus.Windows.GridEX.GridEX
        Select Case mDealType
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                keycolumn = "HiddenUC" : selectcolumn = "Hidden1"
                Return QuoteList.gexQuotes
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                keycolumn = "HiddenUC" : selectcolumn = "Hidden1"
                Return OfferList.gexOffers
            Case Else
                keycolumn = "Hidden_DealBrokerageBidUC" : selectcolumn = "Hidden_Select"
                Return BidList.gexBids
        End Select
    End Function

    ''' <summary>
    ''' The code of the list's current row, 0 when the list is empty.
    ''' </summary>
    Private Function ListedItem() As Long
        Dim keycolumn, selectcolumn As String
        Dim grid As Janus.Windows.GridEX.GridEX = ListGrid(keycolumn, selectcolumn)

        Return CLng(Val(Functions.GridEx.GetSelectedCellValue(grid, keycolumn, True, False)))
    End Function

    ''' <summary>
    ''' Refills the list of the deal's bids, quotes or offers and shows the one in the details as
    ''' the list's current row.
    ''' </summary>
    Private Sub FillList()
        Dim keycolumn, selectcolumn As String
        Dim grid As Janus.Windows.GridEX.GridEX

        Select Case mDealType
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                QuoteList.FillControl(UserIsSalesperson, CStr(IAmAType), CStr(mSpecificUC))
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                OfferList.FillControl(UserIsSalesperson, CStr(mSpecificUC), mIsResidential)
            Case Else
                BidList.FillControl(UserIsSalesperson, CStr(mSpecificUC))
        End Select
        grid = ListGrid(keycolumn, selectcolumn)
        If mItemUC <> 0 Then Functions.GridEx.SetGridExSelection(grid, keycolumn, CStr(mItemUC))
        ShowItemButtons()
    End Sub

    ''' <summary>
    ''' Opens the bid, quote or offer (0: a new one) in the details control with the deal's
    ''' creator and direct or brokerage values.
    ''' </summary>
    Private Sub OpenItem(ByVal itemuc As Long)
        Dim keycolumn, selectcolumn As String
        Dim saveEnabled As Boolean = cmdSaveFake.Enabled And Not mItemChanged

        mItemUC = itemuc
        Select Case mDealType
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                QuoteDetails.OpenForQuote(itemuc, mSpecificUC, Me, IAmAType, IAmDirectOrBroker, UserIsSalesperson)
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                OfferDetails.OpenForOffer(itemuc, mSpecificUC, IAmAType, IAmDirectOrBroker, UserIsSalesperson)
            Case Else
                BidDetails.OpenForBid(itemuc, mSpecificUC, Me, IAmAType, IAmDirectOrBroker, UserIsSalesperson)
        End Select
        mItemChanged = False
        If itemuc <> 0 Then Functions.GridEx.SetGridExSelection(ListGrid(keycolumn, selectcolumn), keycolumn, CStr(itemuc))
        ShowItemButtons()
        cmdSaveFake.Enabled = saveEnabled
    End Sub

    ''' <summary>
    ''' Saves the bid, quote or offer in the details through its control, with the deal's codes;
    ''' False when the control did not save it (it says why).
    ''' </summary>
    Private Function SaveItem() As Boolean
        Dim saveduc As Long

        If Not mItemChanged Then Return True
        Select Case mDealType
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                saveduc = QuoteDetails.SaveQuoteInfo(mItemUC, mSpecificUC, mPropertyUC)
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                saveduc = OfferDetails.SaveOfferInfo(mItemUC, mSpecificUC, mPropertyUC)
            Case Else
                saveduc = BidDetails.SaveBidData(mItemUC, mPropertyUC)
        End Select
        If saveduc = 0 Then Return False
        mItemUC = saveduc
        mItemChanged = False
        FillList()
        Return True
    End Function

    ''' <summary>
    ''' Before another bid, quote or offer is shown, changes to the one in the details are saved
    ''' if the user wants them; False when the user cancels or the save fails.
    ''' </summary>
    Private Function CheckSaveItem() As Boolean
        If Not mItemChanged Then Return True
        Select Case MsgBoxes.WouldYouLikeToSave()
            Case MsgBoxResult.Yes
                Return SaveItem()
            Case MsgBoxResult.No
                mItemChanged = False
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Delete and Select act on a saved bid, quote or offer; Select reads Unselect on the one
    ''' selected.
    ''' </summary>
    Private Sub ShowItemButtons()
        cmdDeleteItem.Enabled = mItemUC <> 0
        cmdSelectItem.Enabled = mItemUC <> 0
        cmdSelectItem.Text = IIf(mItemUC <> 0 AndAlso IsItemSelected(), "Unselect", "Select")
    End Sub

    Private Function IsItemSelected() As Boolean
        Dim keycolumn, selectcolumn As String
        Dim grid As Janus.Windows.GridEX.GridEX = ListGrid(keycolumn, selectcolumn)

        For i As Integer = 0 To grid.RowCount - 1
            If Val(grid.GetRow(i).Cells(keycolumn).Value & "") = mItemUC Then
                Return FenriLio.Functions.DataFormat.GetBooleanFromString(grid.GetRow(i).Cells(selectcolumn).Value & "")
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' A click on the list opens the clicked bid, quote or offer.
    ''' </summary>
    Private Sub List_Changed(ByVal sender As Object) Handles BidList.TransBidListControl_Changed, QuoteList.TransactionListControl_Changed, OfferList.TransLeaseListControl_Changed
        Dim keycolumn, selectcolumn As String
        Dim grid As Janus.Windows.GridEX.GridEX = ListGrid(keycolumn, selectcolumn)
        Dim itemuc As Long = ListedItem()

        If itemuc = 0 Or itemuc = mItemUC Then Exit Sub
        If Not CheckSaveItem() Then
            Functions.GridEx.SetGridExSelection(grid, keycolumn, CStr(mItemUC))
            Exit Sub
        End If
        OpenItem(itemuc)
    End Sub

    Private Sub List_SelectedOrUnselected(ByVal sender As Object) Handles BidList.TransBidListControl_Selected, BidList.TransBidListControl_Unselected, _
        QuoteList.TransactionList_Selected, QuoteList.TransactionList_Unselected, OfferList.TransLeaseListOffer_Selected, OfferList.TransLeaseListOffer_Unselected
        FillList()
    End Sub

    Private Sub Details_Changed(ByVal sender As Object) Handles BidDetails.TransBidDetailControlData_Changed, QuoteDetails.TransFinanceDetailControlData_Changed, OfferDetails.TransLeaseDetailControlData_Changed
        If DataLoading Then Exit Sub
        mItemChanged = True
        cmdSaveFake.Enabled = True
    End Sub

    Private Sub cmdNewItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewItem.Click
        If CheckSaveItem() Then OpenItem(0)
    End Sub

    Private Sub cmdDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteItem.Click
        If mItemUC = 0 Then Exit Sub
        Select Case mDealType
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                If MsgBoxes.StandardQuestion("Are you sure you want to delete this quote?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "TalneVio") <> MsgBoxResult.Yes Then Exit Sub
                QuoteDetails.DeleteQuoteFake(mItemUC)
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                If MsgBoxes.StandardQuestion("Are you sure you want to delete this offer?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "TalneVio") <> MsgBoxResult.Yes Then Exit Sub
                OfferDetails.DeleteOfferFake(mItemUC)
            Case Else
                If MsgBoxes.StandardQuestion("Are you sure you want to delete this bid?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "TalneVio") <> MsgBoxResult.Yes Then Exit Sub
                BidDetails.DeleteBidFake(mItemUC)
        End Select
        mItemUC = 0
        mItemChanged = False
        FillList()
        OpenItem(ListedItem())
    End Sub

    ''' <summary>
    ''' Selects the saved bid, quote or offer as the deal's chosen one (the list asks before it
    ''' unselects another), or unselects it.
    ''' </summary>
    Private Sub cmdSelectItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectItem.Click
        If mItemUC = 0 Then Exit Sub
        Dim selected As Boolean = IsItemSelected()
        Select Case mDealType
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                If selected Then QuoteList.UnSelectQuote(mItemUC) Else QuoteList.SelectQuote(mItemUC)
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                If selected Then OfferList.UnSelectOffer(mItemUC) Else OfferList.SelectOffer(mItemUC)
            Case Else
                If selected Then BidList.UnSelectBid(mItemUC) Else BidList.SelectBid(mItemUC)
        End Select
    End Sub
#End Region

#Region "Commands"
    ''' <summary>
    ''' The contacts whose profiles fit the deal: buyers or investors for a brokerage deal, lenders
    ''' for a financing deal, tenants for a leasing deal. The search window's import hands the
    ''' chosen ones to ImportContactsToDeal.
    ''' </summary>
    Private Sub cmdFindContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFindContacts.Click
        Select Case mDealType
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                FindMatchingContacts(FenriLio.Enums.eABookProfileTypes.eLender)
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                FindMatchingContacts(FenriLio.Enums.eABookProfileTypes.eTenant)
            Case Else
                If mnuFindContacts Is Nothing Then
                    mnuFindContacts = New ContextMenuStrip
                    mnuFindContacts.Items.Add("Buyers", Nothing, Sub(s, ev) FindMatchingContacts(FenriLio.Enums.eABookProfileTypes.eBuyer))
                    mnuFindContacts.Items.Add("Investors", Nothing, Sub(s, ev) FindMatchingContacts(FenriLio.Enums.eABookProfileTypes.eInvestor))
                End If
                mnuFindContacts.Show(cmdFindContacts, 0, cmdFindContacts.Height)
        End Select
    End Sub

    Private Sub FindMatchingContacts(ByVal profiletype As FenriLio.Enums.eABookProfileTypes)
        Dim details As UserControl

        If mDeal Is Nothing Or mPropertyUC = 0 Then Exit Sub
        Select Case mDealType
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                details = QuoteDetails
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                details = OfferDetails
            Case Else
                details = BidDetails
        End Select
        CPReverseSearchForm.OpenFormForDeal(Me, details, New SRBusinessLogic.SRBLProperty().GetProperty(mPropertyUC), mDeal, profiletype)
    End Sub

    ''' <summary>
    ''' An e-mail about the deal, to its main contact, with the deal's documents to attach.
    ''' </summary>
    Private Sub cmdEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail.Click
        Dim frmOpen As New frmEmailOptions
        frmOpen.openEmailOptions(frmEmailOptions.comingFromForms.eDeal, mUniqueCode, Functions.ComboBox.GetComboSelectionValue(cmbMainContact) & "", 0, "", mUniqueCode, 0, False, 0, "")
    End Sub

    ''' <summary>
    ''' The deal's report (the transaction snapshot) through the report wizard.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim rc As New ZallaLix.clsReportCriteria

        If cmdSaveFake.Enabled Then
            Select Case MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes
                    If Not SaveTransaction() Then Exit Sub
                Case DialogResult.Cancel
                    Exit Sub
            End Select
        End If
        rc.reportMode = ZallaLix.clsReportCriteria.eReportMode.eDeal
        rc.reportType = ZallaLix.clsReportCriteria.eReportType.eIndividual
        rc.IndividualReportUC = mUniqueCode
        frmReportWizard.OpenForIndividualReport(rc, UserIsSalesperson)
    End Sub
#End Region

#Region "Methods called by the financial dialogs"
    ''' <summary>
    ''' Refills dtContacts and the contact combo after a contact was added or changed elsewhere
    ''' (ContactForm, the bid details control, the rent roll). The selected contact is kept.
    ''' </summary>
    Public Sub RefreshAllContactCombos()
        Dim mABook As New SRBusinessLogic.SRBLAddressBook
        Dim selected As Object = Functions.ComboBox.GetComboSelectionValue(cmbMainContact)
        Dim wasLoading As Boolean = DataLoading

        DataLoading = True
        dtContacts = mABook.GetContactsForUser(FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.[Global].PublicVariables.CurrentUserContactInfo.UniqueCode, ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, 0, "", "")
        Call Functions.ComboBox.FillComboboxWithDataTable(cmbMainContact, dtContacts.Copy, True, False)
        If Not selected Is Nothing Then Functions.ComboBox.SetComboSelectionValue(cmbMainContact, selected)
        DataLoading = wasLoading
    End Sub

    ''' <summary>
    ''' Takes the expense year captions after ExpenseForm rolled a year, and captions the grid's
    ''' year columns with them.
    ''' </summary>
    Public Sub SaveExpenseYearInfo(ByVal ColCurrent As String, ByVal ColCurrent1 As String, ByVal ColCurrent2 As String, ByVal dt As DataTable)
        ExpColCurrent = ColCurrent
        ExpColCurrent1 = ColCurrent1
        ExpColCurrent2 = ColCurrent2
        ExpenseColDataTable = dt.Copy
        gexExpenses.DataSource = ExpenseColDataTable
        gexExpenses.Refetch()
        cmdSaveFake.Enabled = True
    End Sub
#End Region

#Region "Import"
    ''' <summary>
    ''' Adds the given contacts to the deal's related contacts (those already related are skipped)
    ''' and saves the deal; an open window of the deal refreshes its contact list. Used by the
    ''' Import To Transaction buttons of the search result windows.
    ''' </summary>
    Public Shared Function ImportContactsToDeal(ByVal DealUC As Long, ByVal ContactUCs As ArrayList) As Boolean
        Dim objDeal As New SRBusinessLogic.SRBLDeal
        Dim deal As ZallaLix.clsDeal = objDeal.GetDeal(DealUC)
        Dim rc As ZallaLix.clsDealRelatedContact
        Dim found As Boolean
        Dim f As TransactionForm

        ' GetDeal hands back an empty deal (no DealUC) when the code is not found.
        If deal Is Nothing OrElse Val(deal.DealUC & "") = 0 Then Return False
        If deal.DealRelatedContactCollection Is Nothing Then deal.DealRelatedContactCollection = New ZallaLix.clsDealRelatedContactCollection
        For Each contactuc As Long In ContactUCs
            found = False
            For i As Integer = 0 To deal.DealRelatedContactCollection.Count - 1
                If Val(deal.DealRelatedContactCollection(i).DealRelatedContactsABookUC_FK & "") = contactuc Then found = True
            Next
            If Not found And contactuc <> 0 Then
                rc = New ZallaLix.clsDealRelatedContact
                rc.DealRelatedContactsDealUC_FK = CStr(DealUC)
                rc.DealRelatedContactsABookUC_FK = CStr(contactuc)
                deal.DealRelatedContactCollection.Add(rc)
            End If
        Next
        If objDeal.SaveDeal(deal) = 0 Then Return False
        If TalneVioApp.MainForm.CheckIfOpen(CInt(DealUC), f, "TransactionForm") Then f.RefreshAllContactCombos()
        Return True
    End Function
#End Region

#Region "Save and close"
    ''' <summary>
    ''' Saves the deal's fields on the deal as it is stored now (what the deal parts saved meanwhile
    ''' is kept), the property's financials when a financial dialog marked them, and the bid,
    ''' quote or offer in the details.
    ''' </summary>
    Private Function SaveTransaction() As Boolean
        Dim deal As ZallaLix.clsDeal

        If mDeal Is Nothing OrElse Val(mDeal.DealUC & "") = 0 Then Return False
        If mDealChanged Then
            deal = GetSpecificDeal()
            FillDealObject(deal)
            If Not SaveDealObject(deal) Then Return False
            mDeal = deal
            mDealChanged = False
            Me.Text = "Transaction - " & txtDealName.Text
        End If
        If chkPropertyFinancialMarkToSave.Checked And Not mPropFin Is Nothing Then
            If Not New SRBusinessLogic.SRBLPropertyFinancial().SavePropertyFinancial(mPropFin) Then Return False
            chkPropertyFinancialMarkToSave.Checked = False
        End If
        If Not SaveItem() Then Return False
        cmdSaveFake.Enabled = False
        TalneVioApp.MainForm.ReloadFolders(GetType(TransactionsFolder), GetType(TransactionsSubFolder))
        Return True
    End Function

    ''' <summary>
    ''' Returns False only when the user picks Cancel, or picks Yes and the save fails.
    ''' </summary>
    Private Function CheckCloseForm() As Boolean
        Dim result As DialogResult

        If cmdSaveFake.Enabled Then
            result = MsgBoxes.WouldYouLikeToSave()
            Select Case result
                Case DialogResult.Yes
                    If Not SaveTransaction() Then Return False
                Case DialogResult.Cancel
                    Return False
            End Select
        End If
        Return True
    End Function

    Private Sub cmdSaveFake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveFake.Click
        SaveTransaction()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub TransactionForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If CheckCloseForm() Then
            cmdSaveFake.Enabled = False
            TalneVioApp.MainForm.RemoveFromArray(mUniqueCode, Me)
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub DataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDealName.TextChanged, cmbMainContact.SelectedValueChanged, cmbStatus.SelectedValueChanged, txtPrice.ValueChanged, txtDate.ValueChanged
        If DataLoading Then Exit Sub
        mDealChanged = True
        cmdSaveFake.Enabled = True
    End Sub

    ''' <summary>
    ''' The deal parts show their contact rows by the deal creator and the direct or brokerage
    ''' value: the bid, quote or offer is opened again with the new ones unless it has unsaved
    ''' changes.
    ''' </summary>
    Private Sub CreatorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDealCreator.SelectedValueChanged, cmbDirectOrBrokerage.SelectedValueChanged
        If DataLoading Then Exit Sub
        mDealChanged = True
        cmdSaveFake.Enabled = True
        If Not mItemChanged Then
            FillList()
            OpenItem(mItemUC)
        End If
    End Sub
#End Region

End Class
