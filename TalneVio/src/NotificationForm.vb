' Shows the current user's due notifications of one notification type in a grid and lets the user
' dismiss, snooze or open them, approve the deals, add the deals as watched, or open each deal's
' setup document. OpenForm keeps one form per type. It sets the title for that type and calls
' LoadDeals, which runs the query for the mode, fills the grid and the shared dtDeals table, and
' closes the form when no rows come back. Most button handlers act on the checked rows of dtDeals,
' or on the grid's selected row when none are checked, and then call LoadDeals again so that
' handled or snoozed rows drop out. Approving first asks for extra recipients through
' SendGeneralNotificationToUsers. That step leaves usersArr and emailcanceled for
' SendNotifications to read for each approved deal, while sendingemails, set when the form loads,
' decides whether emails also go out.
Imports FenriLio

Public Class NotificationForm

    ''' <summary>
    ''' Rows behind the grid, as returned by the last fill. Column 0 is the check box, and the
    ''' Hidden and Hidden1 columns carry the notification key and deal key that every action reads.
    ''' </summary>
    Private dtDeals As New DataTable
    ''' <summary>
    ''' Notification type this form shows. It picks the title, the query in LoadDeals, the visible
    ''' buttons and which admin setting decides email sending, and UniqueCode returns it as an
    ''' integer.
    ''' </summary>
    Private mode As Enums.eNotificationTypes
    ''' <summary>
    ''' True while OpenForm fills and lays out the form, so that SelectionChanged does not update
    ''' the notes label from a half-filled grid.
    ''' </summary>
    Private loading As Boolean

    ''' <summary>
    ''' Address-book codes of the extra recipients chosen in SendGeneralNotificationToUsers, held as
    ''' strings. SendNotifications reads them for every deal approved in the same click.
    ''' </summary>
    Private usersArr() As String
    ''' <summary>
    ''' Set when the user picks no recipients and confirms the cancel. SendNotifications then skips
    ''' the notifications and emails to usersArr, but it still notifies the deal's own salespeople.
    ''' </summary>
    Private emailcanceled As Boolean
    ''' <summary>
    ''' Whether notification emails go out. It is set on Load from the admin setting that matches
    ''' the mode and read by SendNotifications.
    ''' </summary>
    Private sendingemails As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Shared entry point. It reuses the open form for this mode when CheckIfOpen finds one, and
    ''' otherwise creates and registers a new form; it then sets the title and loads rows. The form
    ''' is only shown when LoadDeals finds rows. With none, LoadDeals has already closed and
    ''' disposed it, so nothing appears.
    ''' </summary>
    Public Shared Sub OpenForm(ByVal emode As Enums.eNotificationTypes)
        'Allow Only 1 Property Notification Form @ a time
        Dim searchform As NotificationForm
        ' When this returns True, searchform is used directly below as the form already open, so
        ' CheckIfOpen hands it back through that argument.
        If TalneVioApp.MainForm.CheckIfOpen(emode, searchform, "NotificationForm") Then
            If searchform.WindowState = FormWindowState.Minimized Then
                searchform.WindowState = FormWindowState.Normal
            End If
            searchform.BringToFront()
            searchform.Show()
        Else
            ' mode must be set before LoadDeals runs, because LoadDeals chooses its query by it
            ' and UniqueCode returns it.
            searchform = New NotificationForm
            searchform.mode = emode
            TalneVioApp.MainForm.AddToArray(searchform)
        End If
        ' Set before the grid is filled, so SelectionChanged events raised during loading leave
        ' lblNotes alone.
        searchform.loading = True

        ' Only the title depends on the mode here. A mode not listed keeps whatever text lblTitle
        ' already has.
        Select Case searchform.mode
            Case Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers
                searchform.lblTitle.Text = "The following deal(s) have been approved."
            Case Enums.eNotificationTypes.eDealWaitingApproval
                searchform.lblTitle.Text = "The following deal(s) are in need of approval."
            Case Enums.eNotificationTypes.eYourDealHasBeenApproved
                searchform.lblTitle.Text = "Your deal(s) have been approved."
            Case Enums.eNotificationTypes.eYourDealHasBeenRejected
                searchform.lblTitle.Text = "Your deal(s) have been rejected."
            Case Enums.eNotificationTypes.eYourDealWasSentBack
                searchform.lblTitle.Text = "Your deal(s) have been sent back and are pending approval."
            Case Enums.eNotificationTypes.eNewBidAmountWasEntered
                searchform.lblTitle.Text = "Your deal(s) have new bid amounts entered"
            Case Enums.eNotificationTypes.eBidAmountWasChanged
                searchform.lblTitle.Text = "Your deal(s) bid amount was changed"
        End Select

        ' LoadDeals returns False when no notifications are due. In that case the button layout,
        ' the snooze list and Show are all skipped.
        If searchform.LoadDeals Then
            searchform.ShowHideBasedOnMode()
            searchform.PopulateSnoozeTime()
            ' Cleared only after the grid and combo are ready, so later selection changes show
            ' that row's notes.
            searchform.loading = False
            searchform.Show()
        End If
    End Sub

    ''' <summary>
    ''' The mode as an integer, so every form for the same notification type reports the same code.
    ''' </summary>
    Public ReadOnly Property UniqueCode() As Integer
        Get
            Return CType(Me.mode, Integer)
        End Get
    End Property

    ''' <summary>
    ''' Each item pairs its display text with a count in the unit named by that text: '2 hours' has
    ''' value 2, '1 day' value 1 and '2 weeks' value 2. SnoozeNotification takes the unit from the
    ''' text and the amount from the value, so the two must agree whenever items are added or
    ''' edited.
    ''' </summary>
    Private Sub PopulateSnoozeTime()
        cmbSnoozeTime.Items.Add("5 minutes", 5)
        cmbSnoozeTime.Items.Add("10 minutes", 10)
        cmbSnoozeTime.Items.Add("15 minutes", 15)
        cmbSnoozeTime.Items.Add("30 minutes", 30)
        cmbSnoozeTime.Items.Add("1 hour", 1)
        cmbSnoozeTime.Items.Add("2 hours", 2)
        cmbSnoozeTime.Items.Add("4 hours", 4)
        cmbSnoozeTime.Items.Add("8 hours", 8)
        cmbSnoozeTime.Items.Add("1 day", 1)
        cmbSnoozeTime.Items.Add("2 days", 2)
        cmbSnoozeTime.Items.Add("4 days", 4)
        cmbSnoozeTime.Items.Add("1 week", 1)
        cmbSnoozeTime.Items.Add("2 weeks", 2)

        ' Makes 5 minutes the default snooze, shown in the text and set as the selected item's
        ' value.
        cmbSnoozeTime.Text = "5 minutes"
        cmbSnoozeTime.SelectedItem.Value = 5
    End Sub

    ''' <summary>
    ''' Loads the approved-deal notifications due for the current user. The ' ' bit column starts
    ''' unchecked and is the only editable column. Hidden is the notification key, Hidden1 the deal
    ''' key, Hidden2 the due date and Hidden3 the notes. LoadDeals, the handlers and the notes label
    ''' all look these aliases up by name, so renaming one breaks them.
    ''' </summary>
    Private Sub LoadAllApprovedDeals()
        Dim sql As String
        ' For Cap Rate, a rate stored as 'CALCULATED' is NOI divided by purchase price and then by
        ' .01, giving a percentage: 50000 / 1000000 = 0.05, and 0.05 / .01 = 5. A zero result or a
        ' zero stored rate becomes null, as does a zero asking price, so the cell shows blank. The
        ' inner joins drop deals that lack a brokerage row, property or classification, while
        ' missing financials or neighborhood only leave those columns null. The subquery keeps
        ' notifications for this user and this type with a due date not after now, so snoozed ones
        ' stay out until their new due date passes.
        sql = _
        "SELECT DISTINCT " & _
            "CAST(0 AS bit) AS ' ', " & _
            "NotificationUC AS Hidden, " & _
            "DealUC AS Hidden1, " & _
            "NotificationDueDate AS Hidden2, " & _
            "NotificationNotes AS Hidden3, " & _
            "DealName AS Hidden_TransactionName, " & _
            "FileNumber AS [File Number], " & _
            "PropertyFileAsName AS [Property Name], " & _
            "PropertyClassificationType AS [Property Type], " & _
            "PropertyStreetNumber + ' ' + PropertyStreetName AS [Address], " & _
            "Neighborhood, " & _
            "PropertyCity AS [City], " & _
            "PropertyState  AS [State], " & _
            "PropertySqFeet [Sq Ft], " & _
            "CASE WHEN DealBrokerageAskingPrice=0 THEN null ELSE DealBrokerageAskingPrice END AS [Listing Price], " & _
            "CASE WHEN PropertyFinancialsCapRate='CALCULATED' THEN " & _
                "CASE WHEN (convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01=0 THEN null ELSE " & _
                "(convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01 END " & _
                "ELSE " & _
                "CASE WHEN convert(decimal,PropertyFinancialsCapRate)=0 THEN null ELSE PropertyFinancialsCapRate END " & _
            "END AS [Cap Rate] " & _
        "FROM " & _
            "(((((tblDeal D " & _
                "INNER JOIN tblDealBrokerage DB ON D.DealUC=DB.DealBrokerageDealUC_FK) " & _
                "INNER JOIN tblProperty P ON D.PropertyUC_FK=P.PropertyUC) " & _
                " LEFT JOIN tblPropertyFinancials PF ON D.PropertyUC_FK=PF.PropertyFinancialsPropertyUC_FK ) " & _
                "INNER JOIN tblPropertyClassification PC ON P.PropertyClassificationUC_FK=PC.PropertyClassificationUC) " & _
                "LEFT JOIN tblNeighborhood NBH ON NBH.NeighborhoodUC=P.PropertyNeighborhoodUC_FK) " & _
                "INNER JOIN (SELECT * " & _
                            "FROM tblNotifications " & _
                            "WHERE NotificationReceiverABookUC_FK=" & CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode & " AND NotificationTypeUC_FK=" & CType(Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers, Integer) & " " & _
                                " AND NotificationDueDate<= '" & Functions.Dates.GetNow("") & "' " & _
                            ") N  " & _
                "ON D.DealUC=N.NotificationRecordUC_FK "

        ' The returned table becomes dtDeals, which the handlers read instead of the grid to find
        ' checked rows and their keys.
        dtDeals = [Global].Functions.GridEx.FillGridExWithSql(gexDeals, sql, True, True, True, False, True, False, False, False, False)
    End Sub

    ''' <summary>
    ''' Same columns, joins and due-date filter as LoadAllApprovedDeals. Only the notification type
    ''' in the subquery differs: here it is deals waiting for this user's approval.
    ''' </summary>
    Private Sub LoadDealsWaitingApproval()
        Dim sql As String
        sql = _
        "SELECT DISTINCT " & _
            "CAST(0 AS bit) AS ' ', " & _
            "NotificationUC AS Hidden, " & _
            "DealUC AS Hidden1, " & _
            "NotificationDueDate AS Hidden2, " & _
            "NotificationNotes AS Hidden3, " & _
            "DealName AS Hidden_TransactionName, " & _
            "FileNumber AS [File Number], " & _
            "PropertyFileAsName AS [Property Name], " & _
            "PropertyClassificationType AS [Property Type], " & _
            "PropertyStreetNumber + ' ' + PropertyStreetName AS [Address], " & _
            "Neighborhood, " & _
            "PropertyCity AS [City], " & _
            "PropertyState AS [State], " & _
            "PropertySqFeet [Sq Ft], " & _
            " CASE WHEN DealBrokerageAskingPrice=0 THEN null ELSE DealBrokerageAskingPrice END AS [Listing Price], " & _
            "CASE WHEN PropertyFinancialsCapRate='CALCULATED' THEN " & _
                "CASE WHEN (convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01=0 THEN null ELSE " & _
                "(convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01 END " & _
                "ELSE " & _
                "CASE WHEN convert(decimal,PropertyFinancialsCapRate)=0 THEN null ELSE PropertyFinancialsCapRate END " & _
            "END AS [Cap Rate] " & _
        "FROM " & _
            "(((((tblDeal D " & _
                "INNER JOIN tblDealBrokerage DB ON D.DealUC=DB.DealBrokerageDealUC_FK) " & _
                "INNER JOIN tblProperty P ON D.PropertyUC_FK=P.PropertyUC) " & _
                " LEFT JOIN tblPropertyFinancials PF ON D.PropertyUC_FK=PF.PropertyFinancialsPropertyUC_FK ) " & _
                "INNER JOIN tblPropertyClassification PC ON P.PropertyClassificationUC_FK=PC.PropertyClassificationUC) " & _
                "LEFT JOIN tblNeighborhood NBH ON NBH.NeighborhoodUC=P.PropertyNeighborhoodUC_FK) " & _
                "INNER JOIN (SELECT * " & _
                            "FROM tblNotifications " & _
                            " WHERE NotificationReceiverABookUC_FK=" & CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode & " AND NotificationTypeUC_FK=" & CType(Enums.eNotificationTypes.eDealWaitingApproval, Integer) & _
                                " AND NotificationDueDate<= '" & Functions.Dates.GetNow("") & "' " & _
                            ") N  " & _
                "ON D.DealUC=N.NotificationRecordUC_FK "

        ' Replaces dtDeals, so any check marks from before the reload are lost.
        dtDeals = [Global].Functions.GridEx.FillGridExWithSql(gexDeals, sql, True, True, True, False, True, False, False, False, False)
    End Sub

    ''' <summary>
    ''' Same query shape as the other loaders, filtered to notifications that the user's own deal
    ''' was approved. SendNotifications creates these for the deal's non-watcher salespeople.
    ''' </summary>
    Private Sub LoadMyApprovedDeals()
        Dim sql As String
        sql = _
        "SELECT DISTINCT " & _
            "CAST(0 AS bit) AS ' ', " & _
            " NotificationUC AS Hidden, " & _
            "DealUC AS Hidden1, " & _
            "NotificationDueDate AS Hidden2, " & _
            "NotificationNotes AS Hidden3, " & _
            "DealName AS Hidden_TransactionName, " & _
            "FileNumber AS [File Number], " & _
            "PropertyFileAsName AS [Property Name], " & _
            " PropertyClassificationType AS [Property Type], " & _
            "PropertyStreetNumber + ' ' + PropertyStreetName AS [Address], " & _
            "Neighborhood, " & _
            "PropertyCity [City], " & _
            "PropertyState [State], " & _
            "PropertySqFeet [Sq Ft], " & _
            " CASE WHEN DealBrokerageAskingPrice=0 THEN null ELSE DealBrokerageAskingPrice END AS [Listing Price], " & _
            "CASE WHEN PropertyFinancialsCapRate='CALCULATED' THEN " & _
                "CASE WHEN (convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01=0 THEN null ELSE " & _
                "(convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01 END " & _
                "ELSE " & _
                "CASE WHEN convert(decimal,PropertyFinancialsCapRate)=0 THEN null ELSE PropertyFinancialsCapRate END " & _
            "END AS [Cap Rate] " & _
        "FROM " & _
            "(((((tblDeal D " & _
                "INNER JOIN tblDealBrokerage DB ON D.DealUC=DB.DealBrokerageDealUC_FK) " & _
                "INNER JOIN tblProperty P ON D.PropertyUC_FK=P.PropertyUC) " & _
                " LEFT JOIN tblPropertyFinancials PF ON D.PropertyUC_FK=PF.PropertyFinancialsPropertyUC_FK ) " & _
                "INNER JOIN tblPropertyClassification PC ON P.PropertyClassificationUC_FK=PC.PropertyClassificationUC) " & _
                "LEFT JOIN tblNeighborhood NBH ON NBH.NeighborhoodUC=P.PropertyNeighborhoodUC_FK) " & _
                "INNER JOIN (SELECT * " & _
                            "FROM tblNotifications" & _
                            " WHERE NotificationReceiverABookUC_FK=" & CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode & " AND NotificationTypeUC_FK=" & CType(Enums.eNotificationTypes.eYourDealHasBeenApproved, Integer) & _
                                " AND NotificationDueDate<= '" & Functions.Dates.GetNow("") & "' " & _
                          ") N   " & _
                "ON D.DealUC=N.NotificationRecordUC_FK "

        dtDeals = [Global].Functions.GridEx.FillGridExWithSql(gexDeals, sql, True, True, True, False, True, False, False, False, False)
    End Sub

    ''' <summary>
    ''' Same query shape as the other loaders, filtered to notifications that the user's deal was
    ''' rejected.
    ''' </summary>
    Private Sub LoadMyRejectedDeals()
        Dim sql As String
        sql = _
        "SELECT DISTINCT " & _
            "CAST(0 AS bit) AS ' ', " & _
            " NotificationUC AS Hidden, " & _
            "DealUC AS Hidden1, " & _
            "NotificationDueDate AS Hidden2, " & _
            "NotificationNotes AS Hidden3, " & _
            "DealName AS Hidden_TransactionName, " & _
            "FileNumber AS [File Number], " & _
            "PropertyFileAsName AS [Property Name]," & _
            "PropertyClassificationType AS [Property Type], " & _
            "PropertyStreetNumber + ' ' + PropertyStreetName AS [Address], " & _
            "Neighborhood, " & _
            "PropertyCity [City], " & _
            "PropertyState [State], " & _
            "PropertySqFeet [Sq Ft], " & _
            " CASE WHEN DealBrokerageAskingPrice=0 THEN null ELSE DealBrokerageAskingPrice END AS [Listing Price], " & _
            "CASE WHEN PropertyFinancialsCapRate='CALCULATED' THEN " & _
                "CASE WHEN (convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01=0 THEN null ELSE " & _
                "(convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01 END " & _
                "ELSE " & _
                "CASE WHEN convert(decimal,PropertyFinancialsCapRate)=0 THEN null ELSE PropertyFinancialsCapRate END " & _
            "END AS [Cap Rate]" & _
        "FROM " & _
            "(((((tblDeal D " & _
                "INNER JOIN tblDealBrokerage DB ON D.DealUC=DB.DealBrokerageDealUC_FK) " & _
                "INNER JOIN tblProperty P ON D.PropertyUC_FK=P.PropertyUC) " & _
                " LEFT JOIN tblPropertyFinancials PF ON D.PropertyUC_FK=PF.PropertyFinancialsPropertyUC_FK ) " & _
                "INNER JOIN tblPropertyClassification PC ON P.PropertyClassificationUC_FK=PC.PropertyClassificationUC) " & _
                "LEFT JOIN tblNeighborhood NBH ON NBH.NeighborhoodUC=P.PropertyNeighborhoodUC_FK) " & _
                "INNER JOIN (SELECT * " & _
                            "FROM tblNotifications" & _
                            " WHERE NotificationReceiverABookUC_FK=" & CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode & " AND NotificationTypeUC_FK=" & CType(Enums.eNotificationTypes.eYourDealHasBeenRejected, Integer) & _
                                " AND NotificationDueDate<= '" & Functions.Dates.GetNow("") & "' " & _
                          ") N   " & _
                "ON D.DealUC=N.NotificationRecordUC_FK "

        dtDeals = [Global].Functions.GridEx.FillGridExWithSql(gexDeals, sql, True, True, True, False, True, False, False, False, False)
    End Sub

    ''' <summary>
    ''' Same query shape as the other loaders, filtered to notifications that the user's deal was
    ''' sent back.
    ''' </summary>
    Private Sub LoadMySentBackDeals()
        Dim sql As String
        sql = _
        "SELECT DISTINCT " & _
            "CAST(0 AS bit) AS ' ', " & _
            " NotificationUC AS Hidden, " & _
            "DealUC AS Hidden1, " & _
            "NotificationDueDate AS Hidden2, " & _
            "NotificationNotes AS Hidden3, " & _
            "DealName AS Hidden_TransactionName, " & _
            "FileNumber AS [File Number], " & _
            "PropertyFileAsName AS [Property Name]," & _
            "PropertyClassificationType AS [Property Type], " & _
            "PropertyStreetNumber + ' ' + PropertyStreetName AS [Address], " & _
            "Neighborhood, " & _
            "PropertyCity [City], " & _
            "PropertyState [State], " & _
            "PropertySqFeet [Sq Ft], " & _
            " CASE WHEN DealBrokerageAskingPrice=0 THEN null ELSE DealBrokerageAskingPrice END AS [Listing Price], " & _
            "CASE WHEN PropertyFinancialsCapRate='CALCULATED' THEN " & _
                "CASE WHEN (convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01=0 THEN null ELSE " & _
                "(convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01 END " & _
                "ELSE " & _
                "CASE WHEN convert(decimal,PropertyFinancialsCapRate)=0 THEN null ELSE PropertyFinancialsCapRate END " & _
            "END AS [Cap Rate] " & _
        "FROM " & _
            "(((((tblDeal D " & _
                "INNER JOIN tblDealBrokerage DB ON D.DealUC=DB.DealBrokerageDealUC_FK) " & _
                "INNER JOIN tblProperty P ON D.PropertyUC_FK=P.PropertyUC) " & _
                " LEFT JOIN tblPropertyFinancials PF ON D.PropertyUC_FK=PF.PropertyFinancialsPropertyUC_FK ) " & _
                "INNER JOIN tblPropertyClassification PC ON P.PropertyClassificationUC_FK=PC.PropertyClassificationUC) " & _
                "LEFT JOIN tblNeighborhood NBH ON NBH.NeighborhoodUC=P.PropertyNeighborhoodUC_FK) " & _
                "INNER JOIN (SELECT * " & _
                            "FROM tblNotifications" & _
                            " WHERE NotificationReceiverABookUC_FK=" & CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode & " AND NotificationTypeUC_FK=" & CType(Enums.eNotificationTypes.eYourDealWasSentBack, Integer) & _
                                " AND NotificationDueDate<= '" & Functions.Dates.GetNow("") & "' " & _
                          ") N   " & _
                "ON D.DealUC=N.NotificationRecordUC_FK "

        dtDeals = [Global].Functions.GridEx.FillGridExWithSql(gexDeals, sql, True, True, True, False, True, False, False, False, False)
    End Sub

    ''' <summary>
    ''' Same query shape as the other loaders, filtered to new-bid notifications. Emails for this
    ''' mode follow the bid-email setting read on Load.
    ''' </summary>
    Private Sub LoadMyNewBidDeals()
        Dim sql As String
        sql = _
        "SELECT DISTINCT " & _
            "CAST(0 AS bit) AS ' ', " & _
            " NotificationUC AS Hidden, " & _
            "DealUC AS Hidden1, " & _
            "NotificationDueDate AS Hidden2, " & _
            "NotificationNotes AS Hidden3, " & _
            "DealName AS Hidden_TransactionName, " & _
            "FileNumber AS [File Number], " & _
            "PropertyFileAsName AS [Property Name]," & _
            "PropertyClassificationType AS [Property Type], " & _
            "PropertyStreetNumber + ' ' + PropertyStreetName AS [Address], " & _
            "Neighborhood, " & _
            "PropertyCity [City], " & _
            "PropertyState [State], " & _
            "PropertySqFeet [Sq Ft], " & _
            " CASE WHEN DealBrokerageAskingPrice=0 THEN null ELSE DealBrokerageAskingPrice END AS [Listing Price], " & _
            "CASE WHEN PropertyFinancialsCapRate='CALCULATED' THEN " & _
                "CASE WHEN (convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01=0 THEN null ELSE " & _
                "(convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01 END " & _
                "ELSE " & _
                "CASE WHEN convert(decimal,PropertyFinancialsCapRate)=0 THEN null ELSE PropertyFinancialsCapRate END " & _
            "END AS [Cap Rate] " & _
        "FROM " & _
            "(((((tblDeal D " & _
                "INNER JOIN tblDealBrokerage DB ON D.DealUC=DB.DealBrokerageDealUC_FK) " & _
                "INNER JOIN tblProperty P ON D.PropertyUC_FK=P.PropertyUC) " & _
                " LEFT JOIN tblPropertyFinancials PF ON D.PropertyUC_FK=PF.PropertyFinancialsPropertyUC_FK ) " & _
                "INNER JOIN tblPropertyClassification PC ON P.PropertyClassificationUC_FK=PC.PropertyClassificationUC) " & _
                "LEFT JOIN tblNeighborhood NBH ON NBH.NeighborhoodUC=P.PropertyNeighborhoodUC_FK) " & _
                "INNER JOIN (SELECT * " & _
                            "FROM tblNotifications" & _
                            " WHERE NotificationReceiverABookUC_FK=" & CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode & " AND NotificationTypeUC_FK=" & CType(Enums.eNotificationTypes.eNewBidAmountWasEntered, Integer) & _
                                " AND NotificationDueDate<= '" & Functions.Dates.GetNow("") & "' " & _
                          ") N   " & _
                "ON D.DealUC=N.NotificationRecordUC_FK "

        dtDeals = [Global].Functions.GridEx.FillGridExWithSql(gexDeals, sql, True, True, True, False, True, False, False, False, False)
    End Sub

    ''' <summary>
    ''' Same query shape as the other loaders, filtered to changed-bid notifications.
    ''' </summary>
    Private Sub LoadMyChangedBidDeals()
        Dim sql As String
        sql = _
        "SELECT DISTINCT " & _
            "CAST(0 AS bit) AS ' ', " & _
            " NotificationUC AS Hidden, " & _
            "DealUC AS Hidden1, " & _
            "NotificationDueDate AS Hidden2, " & _
            "NotificationNotes AS Hidden3, " & _
            "DealName AS Hidden_TransactionName, " & _
            "FileNumber AS [File Number], " & _
            "PropertyFileAsName AS [Property Name]," & _
            "PropertyClassificationType AS [Property Type], " & _
            "PropertyStreetNumber + ' ' + PropertyStreetName AS [Address], " & _
            "Neighborhood, " & _
            "PropertyCity [City], " & _
            "PropertyState [State], " & _
            "PropertySqFeet [Sq Ft], " & _
            " CASE WHEN DealBrokerageAskingPrice=0 THEN null ELSE DealBrokerageAskingPrice END AS [Listing Price], " & _
            "CASE WHEN PropertyFinancialsCapRate='CALCULATED' THEN " & _
                "CASE WHEN (convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01=0 THEN null ELSE " & _
                "(convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01 END " & _
                "ELSE " & _
                "CASE WHEN convert(decimal,PropertyFinancialsCapRate)=0 THEN null ELSE PropertyFinancialsCapRate END " & _
            "END AS [Cap Rate] " & _
        "FROM " & _
            "(((((tblDeal D " & _
                "INNER JOIN tblDealBrokerage DB ON D.DealUC=DB.DealBrokerageDealUC_FK) " & _
                "INNER JOIN tblProperty P ON D.PropertyUC_FK=P.PropertyUC) " & _
                " LEFT JOIN tblPropertyFinancials PF ON D.PropertyUC_FK=PF.PropertyFinancialsPropertyUC_FK ) " & _
                "INNER JOIN tblPropertyClassification PC ON P.PropertyClassificationUC_FK=PC.PropertyClassificationUC) " & _
                "LEFT JOIN tblNeighborhood NBH ON NBH.NeighborhoodUC=P.PropertyNeighborhoodUC_FK) " & _
                "INNER JOIN (SELECT * " & _
                            "FROM tblNotifications" & _
                            " WHERE NotificationReceiverABookUC_FK=" & CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode & " AND NotificationTypeUC_FK=" & CType(Enums.eNotificationTypes.eBidAmountWasChanged, Integer) & _
                                " AND NotificationDueDate<= '" & Functions.Dates.GetNow("") & "' " & _
                          ") N   " & _
                "ON D.DealUC=N.NotificationRecordUC_FK "

        dtDeals = [Global].Functions.GridEx.FillGridExWithSql(gexDeals, sql, True, True, True, False, True, False, False, False, False)
    End Sub

    ''' <summary>
    ''' Load runs when the form is first shown, before any button can be clicked, so sendingemails
    ''' is set by the time an approval calls SendNotifications. The two bid modes follow the
    ''' bid-email setting and every other mode follows the approval-email setting. Both are compared
    ''' with the string 'True', so any other text means no emails.
    ''' </summary>
    Private Sub NotificationForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        [Global].Functions.Display.CenterForm(Me)

        Select Case mode
            Case Enums.eNotificationTypes.eNewBidAmountWasEntered, Enums.eNotificationTypes.eBidAmountWasChanged
                If ZallaLix.Global.PublicVariables.AdminSettings.DealStatusAndApprovalSettings.SendBidNotificationEmails = "True" Then
                    sendingemails = True
                Else
                    sendingemails = False
                End If
            Case Else
                If ZallaLix.Global.PublicVariables.AdminSettings.DealStatusAndApprovalSettings.SendApprovalEmails = "True" Then
                    sendingemails = True
                Else
                    sendingemails = False
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Sizes the form and shows only the buttons that apply. Approve appears only for deals waiting
    ''' approval, and Add to My Deals only for approved deals open to all brokers. In those two
    ''' modes the setup button is made visible only when the ShowSetup setting is 'True'; otherwise
    ''' its visibility is left unchanged. The five remaining modes hide all three buttons.
    ''' </summary>
    Private Sub ShowHideBasedOnMode()
        Select Case mode
            Case Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers 'admin approved deal
                ' This mode uses the shorter height of 256; every other mode listed uses 352.
                Me.Height = 256
                cmdApprove.Visible = False
                cmdAddToMyDeals.Visible = True
                If ZallaLix.Global.PublicVariables.AdminSettings.DealStatusAndApprovalSettings.ShowSetup = "True" Then
                    cmdOpenSetup.Visible = True
                End If
            Case Enums.eNotificationTypes.eDealWaitingApproval 'new deal needing approval
                Me.Height = 352
                cmdApprove.Visible = True
                cmdAddToMyDeals.Visible = False
                If ZallaLix.Global.PublicVariables.AdminSettings.DealStatusAndApprovalSettings.ShowSetup = "True" Then
                    cmdOpenSetup.Visible = True
                End If
            Case Enums.eNotificationTypes.eYourDealHasBeenApproved  'my deal was approved
                Me.Height = 352
                cmdApprove.Visible = False
                cmdAddToMyDeals.Visible = False
                cmdOpenSetup.Visible = False
            Case Enums.eNotificationTypes.eYourDealHasBeenRejected 'my deal was rejected
                Me.Height = 352
                cmdApprove.Visible = False
                cmdAddToMyDeals.Visible = False
                cmdOpenSetup.Visible = False
            Case Enums.eNotificationTypes.eYourDealWasSentBack 'my deal was sent back
                Me.Height = 352
                cmdApprove.Visible = False
                cmdAddToMyDeals.Visible = False
                cmdOpenSetup.Visible = False
            Case Enums.eNotificationTypes.eBidAmountWasChanged
                Me.Height = 352
                cmdApprove.Visible = False
                cmdAddToMyDeals.Visible = False
                cmdOpenSetup.Visible = False
            Case Enums.eNotificationTypes.eNewBidAmountWasEntered
                Me.Height = 352
                cmdApprove.Visible = False
                cmdAddToMyDeals.Visible = False
                cmdOpenSetup.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Checked rows take priority over the grid selection. More than 4 checked rows need a
    ''' confirmation, and a declined confirmation dismisses nothing but still reloads. The reload
    ''' re-queries, so dismissed rows vanish and the form closes itself once none remain.
    ''' </summary>
    Private Sub cmdDismiss_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDismiss.Click
        ' Each handler builds its own notifications component with the same two constructor
        ' arguments.
        Dim dsn As New ZallaLix.SYSATRANotifications("TalneVio LLC", "TalneVio")
        If Checked() Then
            If Me.CountChecked > 4 Then
                Dim xConfirm As New frmConfirm
                If xConfirm.OpenDialog("Are you sure you want to dismiss all of the selected items?") Then
                    For x As Integer = 0 To dtDeals.Rows.Count - 1
                        ' Column 0 holds the check-box bit, and comparing it with True relies on
                        ' late-bound conversion of the cell value.
                        If dtDeals.Rows(x)(0) = True Then
                            dsn.DismissNotification(CType(dtDeals.Rows(x)("Hidden"), Long))
                        End If
                    Next
                End If
            Else
                ' Four or fewer checked rows are handled without asking.
                Dim x As Integer
                For x = 0 To dtDeals.Rows.Count - 1
                    If dtDeals.Rows(x)(0) = True Then
                        dsn.DismissNotification(CType(dtDeals.Rows(x)("Hidden"), Long))
                    End If
                Next
            End If
        Else 'nothing checked->single item selected.
            ' With nothing checked, the selected row supplies the notification key from its Hidden
            ' column.
            dsn.DismissNotification(CType([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden", True, True), Long))
        End If
        LoadDeals()
    End Sub

    ''' <summary>
    ''' Uses the same checked-or-selected rule and 4-row confirmation as Dismiss. Each notification
    ''' gets a new due date from the snooze combo, so after the reload the due-date filter leaves it
    ''' out until that time passes.
    ''' </summary>
    Private Sub cmdSnooze_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSnooze.Click
        If Checked() Then
            If Me.CountChecked > 4 Then
                Dim xConfirm As New frmConfirm
                If xConfirm.OpenDialog("Are you sure you want to snooze all of the selected items?") Then
                    For x As Integer = 0 To dtDeals.Rows.Count - 1
                        If dtDeals.Rows(x)(0) = True Then
                            Me.SnoozeNotification(CType(dtDeals.Rows(x)("Hidden"), Long))
                        End If
                    Next
                End If
            Else
                Dim x As Integer
                For x = 0 To dtDeals.Rows.Count - 1
                    If dtDeals.Rows(x)(0) = True Then
                        Me.SnoozeNotification(CType(dtDeals.Rows(x)("Hidden"), Long))
                    End If
                Next
            End If
        Else 'nothing checked->single item selected.
            ' With nothing checked, only the selected row is snoozed.
            SnoozeNotification(CType([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden", True, True), Long))
        End If
        LoadDeals()
    End Sub

    ''' <summary>
    ''' Opens each chosen deal by its Hidden1 key. Only in the approved-open-to-all mode is the
    ''' notification also dismissed. In the other modes it stays and appears again after the reload.
    ''' </summary>
    Private Sub cmdOpenItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpenItem.Click
        Dim dsn As New ZallaLix.SYSATRANotifications("TalneVio LLC", "TalneVio")
        If Checked() Then
            If Me.CountChecked > 4 Then
                Dim xConfirm As New frmConfirm
                ' Each deal opens its own transaction form, so a large selection asks first.
                If xConfirm.OpenDialog("Are you sure you want to open all of the selected transactions?  This may take a while.") Then
                    For x As Integer = 0 To dtDeals.Rows.Count - 1
                        If dtDeals.Rows(x)(0) = True Then
                            TransactionForm.OpenForm(CType(dtDeals.Rows(x)("Hidden1"), Long), False)
                            If mode = Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers Then
                                ' Appending an empty string turns the cell into text before the
                                ' conversion to Long.
                                dsn.DismissNotification(CType(dtDeals.Rows(x)("Hidden") & "", Long))
                            End If
                        End If
                    Next
                End If
            Else
                Dim x As Integer
                For x = 0 To dtDeals.Rows.Count - 1
                    If dtDeals.Rows(x)(0) = True Then
                        TransactionForm.OpenForm(CType(dtDeals.Rows(x)("Hidden1"), Long), False)
                        If mode = Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers Then
                            dsn.DismissNotification(CType(dtDeals.Rows(x)("Hidden") & "", Long))
                        End If
                    End If
                Next
            End If
        Else
            ' With nothing checked, the selected row's deal is opened, and in the approved-open
            ' mode its notification is dismissed.
            TransactionForm.OpenForm(CType([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden1", True, True), Long), False)
            If mode = Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers Then
                dsn.DismissNotification(CType([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden", True, True), Long))
            End If
        End If

        LoadDeals()
    End Sub

    ''' <summary>
    ''' Unlike Dismiss, this ignores the check boxes and dismisses every row after a single
    ''' question. Only Yes proceeds; No or Cancel leave the form as it is, without a reload.
    ''' </summary>
    Private Sub cmdDismissAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDismissAll.Click
        Dim dsn As New ZallaLix.SYSATRANotifications("TalneVio LLC", "TalneVio")
        Dim ret As Integer
        ret = CType([Global].MsgBoxes.StandardQuestion("Are you sure you want to dismiss all these notifications?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Dismiss All?"), Integer)
        If ret = vbYes Then
            Dim notificationuc As Long
            For x As Integer = 0 To dtDeals.Rows.Count - 1
                ' Keys are read from the grid row at the same index, and the loop runs once for
                ' each row of dtDeals.
                notificationuc = CType(Me.gexDeals.GetRow(x).Cells("Hidden").Value, Long)
                dsn.DismissNotification(notificationuc)
            Next
            LoadDeals()
        End If

    End Sub

    ''' <summary>
    ''' Recipients are chosen once, before the loop, so the same extra users hear about every deal
    ''' approved in this click. If the selected row has no deal key, the single-row path does
    ''' nothing, not even the recipient prompt.
    ''' </summary>
    Private Sub cmdApprove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApprove.Click
        If Checked() Then
            If Me.CountChecked > 4 Then
                Dim xConfirm As New frmConfirm
                If xConfirm.OpenDialog("Are you sure you want to approve all of the selected transactions?") Then
                    ' Called only after the confirmation, so declining asks for no recipients and
                    ' approves nothing.
                    SendGeneralNotificationToUsers()

                    For x As Integer = 0 To dtDeals.Rows.Count - 1
                        If dtDeals.Rows(x)(0) = True Then
                            Dim dealuc As Long = CType(dtDeals.Rows(x)("Hidden1"), Long)
                            ApproveDeal(dealuc)
                        End If
                    Next
                End If
            Else
                ' For four or fewer checked rows, recipients are asked for without a confirmation.
                SendGeneralNotificationToUsers()

                Dim x As Integer
                For x = 0 To dtDeals.Rows.Count - 1
                    If dtDeals.Rows(x)(0) = True Then
                        Dim dealuc As Long = CType(dtDeals.Rows(x)("Hidden1"), Long)
                        ApproveDeal(dealuc)
                    End If
                Next
            End If
        Else 'nothing checked->single item selected.
            ' A row without a deal key is ignored, so no recipient prompt or approval happens for
            ' it.
            If Not IsDBNull([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden1", True, True)) Then
                SendGeneralNotificationToUsers()
                Dim dealuc As Long = CType([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden1", True, True) & "", Long)
                ApproveDeal(dealuc)
            End If

        End If
        LoadDeals()
    End Sub

    ''' <summary>
    ''' Adds the current user as a watcher on each chosen deal and dismisses its notification. Rows
    ''' with a null deal key are skipped on every path, so their notifications stay listed.
    ''' </summary>
    Private Sub cmdAddToMyDeals_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddToMyDeals.Click
        Dim dsn As New ZallaLix.SYSATRANotifications("TalneVio LLC", "TalneVio")
        If Checked() Then
            If Me.CountChecked > 4 Then
                Dim xConfirm As New frmConfirm
                If xConfirm.OpenDialog("Are you sure you want to add all of the selected items to 'My Transactions'?") Then
                    Dim dealuc As Long
                    For x As Integer = 0 To dtDeals.Rows.Count - 1
                        If dtDeals.Rows(x)(0) = True AndAlso Not IsDBNull(dtDeals.Rows(x)("Hidden1")) Then
                            dealuc = CType(dtDeals.Rows(x)("Hidden1"), Long)
                            Me.AddToMyDeals(dealuc)
                            dsn.DismissNotification(CType(dtDeals.Rows(x)("Hidden") & "", Long))
                        End If
                    Next
                End If
            Else
                Dim dealuc As Long
                Dim x As Integer
                For x = 0 To dtDeals.Rows.Count - 1
                    If dtDeals.Rows(x)(0) = True AndAlso Not IsDBNull(dtDeals.Rows(x)("Hidden1")) Then
                        dealuc = CType(dtDeals.Rows(x)("Hidden1"), Long)
                        Me.AddToMyDeals(dealuc)
                        dsn.DismissNotification(CType(dtDeals.Rows(x)("Hidden") & "", Long))
                    End If
                Next
            End If
        Else 'nothing checked->single item selected.
            If Not IsDBNull([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden1", True, True)) Then
                Dim dealuc As Long = CType([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden1", True, True), Long)
                Me.AddToMyDeals(dealuc)
                dsn.DismissNotification(CType([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden", True, True), Long))
            End If
        End If
        LoadDeals()
    End Sub

    ''' <summary>
    ''' Opens the setup document of each chosen deal. Only in the approved-open-to-all mode, and
    ''' only when OpenSetup reports success, is the notification dismissed. A deal with no setup
    ''' document shows a message and keeps its notification.
    ''' </summary>
    Private Sub cmdOpenSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpenSetup.Click
        Dim dsn As New ZallaLix.SYSATRANotifications("TalneVio LLC", "TalneVio")
        Dim success As Boolean
        If Checked() Then
            If Me.CountChecked > 4 Then
                Dim xConfirm As New frmConfirm
                If xConfirm.OpenDialog("Are you sure you want to open the Setup of all the selected transactions?") Then
                    Dim dealuc As Long
                    For x As Integer = 0 To dtDeals.Rows.Count - 1
                        If dtDeals.Rows(x)(0) = True Then
                            If Not IsDBNull(dtDeals.Rows(x)("Hidden1")) Then
                                dealuc = CType(dtDeals.Rows(x)("Hidden1"), Long)
                                success = OpenSetup(dealuc)
                            End If

                            ' Both conditions are evaluated because And does not short-circuit;
                            ' success comes from the OpenSetup call made for this row.
                            If mode = Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers And success = True Then
                                dsn.DismissNotification(CType(dtDeals.Rows(x)("Hidden") & "", Long))
                            End If
                        End If
                    Next
                End If
            Else
                Dim dealuc As Long
                Dim x As Integer
                For x = 0 To dtDeals.Rows.Count - 1
                    If dtDeals.Rows(x)(0) = True Then
                        If Not IsDBNull(dtDeals.Rows(x)("Hidden1")) Then
                            dealuc = CType(dtDeals.Rows(x)("Hidden1"), Long)
                            success = OpenSetup(dealuc)
                        End If

                        If mode = Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers And success = True Then
                            dsn.DismissNotification(CType(dtDeals.Rows(x)("Hidden") & "", Long))
                        End If
                    End If
                Next
            End If
        Else 'nothing checked->single item selected.
            If Not IsDBNull([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden1", True, True)) Then
                Dim dealuc As Long = CType([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden1", True, True), Long)
                success = OpenSetup(dealuc)
                If mode = Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers And success = True Then
                    dsn.DismissNotification(CType([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden", True, True), Long))
                End If
            End If
        End If
        LoadDeals()
    End Sub

    ''' <summary>
    ''' Snoozes every row with the current combo choice, with no check-box test or confirmation, and
    ''' then reloads, which closes the form once nothing is due.
    ''' </summary>
    Private Sub cmdSnoozeAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSnoozeAll.Click
        Dim notificationuc As Long
        For x As Integer = 0 To dtDeals.Rows.Count - 1
            notificationuc = CType(Me.gexDeals.GetRow(x).Cells("Hidden").Value, Long)
            Me.SnoozeNotification(notificationuc)
        Next
        LoadDeals()
    End Sub

    ''' <summary>
    ''' Computes the new due date from now, taking the amount from the combo value and the unit from
    ''' the combo text. The Like tests run in the order minutes, hours, days, weeks, and weeks are
    ''' turned into days: '2 weeks' adds 2 * 7 = 14 days. A non-numeric value counts as 0, which
    ''' sets the due date to now.
    ''' </summary>
    Private Sub SnoozeNotification(ByVal notificationuc As Long)
        Dim dsn As New ZallaLix.SYSATRANotifications("TalneVio LLC", "TalneVio")
        Dim newdate As Date

        Dim timestring As String = cmbSnoozeTime.Text
        Dim timetoadd As Double
        If IsNumeric(cmbSnoozeTime.SelectedItem.Value) Then
            timetoadd = CType(cmbSnoozeTime.SelectedItem.Value, Double)
        Else
            timetoadd = 0
        End If

        If timestring Like "*minute*" Then
            newdate = DateAdd(DateInterval.Minute, timetoadd, CDate(Functions.Dates.GetNow("")))
        ElseIf timestring Like "*hour*" Then
            newdate = DateAdd(DateInterval.Hour, timetoadd, CDate(Functions.Dates.GetNow("")))
        ElseIf timestring Like "*day*" Then
            newdate = DateAdd(DateInterval.Day, timetoadd, CDate(Functions.Dates.GetNow("")))
        ElseIf timestring Like "*week*" Then
            timetoadd = timetoadd * 7
            newdate = DateAdd(DateInterval.Day, timetoadd, CDate(Functions.Dates.GetNow("")))
        End If
        dsn.SnoozeNofitication(notificationuc, newdate)

    End Sub

    ''' <summary>
    ''' Stops at the first checked row. Its result chooses between the checked-rows path and the
    ''' selected-row path in the handlers.
    ''' </summary>
    Private Function Checked() As Boolean
        Dim returnval As Boolean = False
        For x As Integer = 0 To dtDeals.Rows.Count - 1
            If dtDeals.Rows(x)(0) = True Then
                returnval = True
                Exit For
            End If
        Next
        Return returnval
    End Function

    ''' <summary>
    ''' Only a user with no relationship to the deal is added, and then only as a watcher, so
    ''' salespeople already linked keep their role. SendNotifications selects only non-watcher rows,
    ''' so a watcher added here gets no 'your deal has been approved' notice.
    ''' </summary>
    Private Sub AddToMyDeals(ByVal dealuc As Long)
        Dim dlDSN As New ZallaLix.SYSATRADealRelatedSalespeople("TalneVio LLC", "TalneVio")
        Dim existingrelationship As Enums.eUserDealPropertyRelationships
        Dim xDealRelatedSalespeople As New ZallaLix.clsDealRelatedSalespeople
        existingrelationship = dlDSN.GetUserDealRelationship(dealuc, CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode)
        If existingrelationship = Enums.eUserDealPropertyRelationships.eNotRelated Then
            xDealRelatedSalespeople.DealRelatedSalespeopleABookUniqueCode_FK = CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode
            xDealRelatedSalespeople.DealRelatedSalespeopleDealUC_FK = dealuc
            xDealRelatedSalespeople.DealRelatedSalespeopleUserIsOnlyWatcher = "True"
            dlDSN.AddDealRelatedSalespeople(dealuc, xDealRelatedSalespeople)
        End If
    End Sub

    ''' <summary>
    ''' Asks which users should hear about the approval and leaves their codes in usersArr, or sets
    ''' emailcanceled instead. The loop reopens the chooser until the user picks someone or confirms
    ''' the cancel.
    ''' </summary>
    Private Sub SendGeneralNotificationToUsers()
        Dim xDT As New DataTable
        Dim sql As String
        emailcanceled = False
        ' The -1 filter loads the HiddenUC and Name columns for the chooser to fill, and the loop
        ' below runs only while the table has no rows.
        sql = "SELECT AB.ABookUniqueCode AS HiddenUC, AB.ABookFileAs AS Name " & _
                 "FROM tblAddressBook AB " & _
                 "WHERE ABookUniqueCode = -1 "

        xDT = [Global].Functions.Data.GetDataTable(sql, False)
        Do While xDT.Rows.Count <= 0
            Dim xChoose As New frmChooseContact
            ' xDT's row count is checked right after this call, so picked contacts must arrive as
            ' rows in that same table.
            xChoose.OpenChooseFormWithSearch(xDT, "HiddenValue", 0, "Select Users to Receive Notification", False, False, "", "", False, True, False, "", "", "", "", Enums.eABookClassTypes.eNone, False, True, False, -1, "", False)
            If xDT.Rows.Count = 0 Then
                Dim ret As MsgBoxResult
                Dim msg As String
                ' The cancel question mentions emails only when the approval-email setting is
                ' 'True'.
                If ZallaLix.Global.PublicVariables.AdminSettings.DealStatusAndApprovalSettings.SendApprovalEmails = "True" Then
                    msg = "emails and notifications"
                Else
                    msg = "notifications"
                End If
                ' Because the second button is the default, pressing Enter answers No and returns
                ' to the chooser instead of cancelling.
                ret = CType([Global].MsgBoxes.StandardQuestion("Are you sure you want to cancel sending " & msg & " announcing the approval of this deal?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Cancel Emails?"), MsgBoxResult)
                If ret = MsgBoxResult.Yes Then
                    emailcanceled = True
                    Exit Do
                End If
            Else
                ' The HiddenUC values are joined with commas and split again, so usersArr holds
                ' one code string per chosen contact: codes 12 and 34 give the strings 12 and 34.
                usersArr = Split([Global].Functions.Data.GetCommaSeparatedStringFromDataTable(xDT, "HiddenUC", False, "", False, ",", False), ",")
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Counts every checked row. The handlers ask for confirmation when the count is above 4.
    ''' </summary>
    Private Function CountChecked() As Integer
        Dim count As Integer = 0
        For x As Integer = 0 To dtDeals.Rows.Count - 1
            If dtDeals.Rows(x)(0) = True Then
                count = count + 1
            End If
        Next
        Return count
    End Function

    ''' <summary>
    ''' Records an approval by the current user at the current time. Only when that history record
    ''' saves is the deal's own ApprovalStatus set as well. Whether or not the save succeeds, the
    ''' notifications component is asked to delete the notifications for this approved deal, and the
    ''' approval notices are sent.
    ''' </summary>
    Private Sub ApproveDeal(ByVal dealuc As Object)
        Dim dlDSN As New ZallaLix.SYSATRADealApproval("TalneVio LLC", "TalneVio")
        Dim bDeal As New SRBusinessLogic.SRBLDeal
        Dim xDealApproval As New ZallaLix.clsDealApproval
        Dim xDeal As New ZallaLix.clsDeal
        Dim ndsn As New ZallaLix.SYSATRANotifications("TalneVio LLC", "TalneVio")

        With xDealApproval
            .DealApprovalDealUC_FK = dealuc
            .DealApprovalStatusUC_FK = CInt(Enums.eApprovalStatus.eApp)
            .DealApprovalABookUC_FK = CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode
            .DealApprovalDateTime = Functions.Dates.GetNow("")
        End With

        ' The deal record is reloaded, changed and saved through the deal business object, so only
        ' its approval status is set here.
        If dlDSN.SaveDealApprovalHistory(xDealApproval) Then
            'ALSO CHANGE THE APPROVAL STATUS WITHIN THE DEAL RECORD
            xDeal = bDeal.GetDeal(CType(dealuc, Long))
            xDeal.ApprovalStatus = CInt(Enums.eApprovalStatus.eApp)
            bDeal.SaveDeal(xDeal)
        End If
        ndsn.DeleteNotificationsForDealsAlreadyApproved(CType(dealuc, Long))
        SendNotifications(CType(dealuc, Long))
    End Sub

    ''' <summary>
    ''' Notifies the deal's non-watcher salespeople that their deal was approved. Unless recipient
    ''' selection was cancelled, it also notifies each user in usersArr that an approved deal is
    ''' open to all brokers. Each group is emailed when sendingemails is True.
    ''' </summary>
    Private Sub SendNotifications(ByVal dealuc As Long)
        Dim reldt As New DataTable
        Dim usersdt As DataTable
        Dim sql As String
        Dim x As Integer
        Dim ndsn As New ZallaLix.SYSATRANotifications("TalneVio LLC", "TalneVio")
        usersdt = New DataTable
        ' Watchers are left out by the UserIsOnlyWatcher=0 filter, so only salespeople actually
        ' working the deal are told it was approved.
        sql = "SELECT DealRelatedSalespeopleABookUniqueCode_FK FROM tblDealRelatedSalespeople WHERE DealRelatedSalespeopleDealUC_FK=" & dealuc & " AND DealRelatedSalespeopleUserIsOnlyWatcher=0"
        reldt = [Global].Functions.Data.GetDataTable(sql, False)

        'send notifications to the deal-related users.
        Dim reluserarr() As String = Split([Global].Functions.Data.GetCommaSeparatedStringFromDataTable(reldt, "DealRelatedSalespeopleABookUniqueCode_FK", False, "", False, ",", False), ",")
        For x = 0 To reldt.Rows.Count - 1
            CreateNotification(Enums.eNotificationTypes.eYourDealHasBeenApproved, CType(reluserarr(x), Long), dealuc)
        Next

        'send emails to the deal-related users.
        If sendingemails Then
            ' The same comma list is passed as recipients, and SendEmails turns each code into an
            ' address.
            SendEmails(Enums.eNotificationTypes.eYourDealHasBeenApproved, CType(dealuc, String), [Global].Functions.Data.GetCommaSeparatedStringFromDataTable(reldt, "DealRelatedSalespeopleABookUniqueCode_FK", False, "", False, ",", False))
        End If

        'if user did not select cancel on the select users to receive notification form...
        If emailcanceled = False Then
            'send notifications to the new users
            For x = 0 To UBound(usersArr)
                ' Each chosen user gets a notification that is due now, so it appears in their
                ' approved-deals list at once.
                CreateNotification(Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers, CType(usersArr(x), Long), dealuc) 'new
            Next

            'send emails to the new users
            If usersArr.GetLength(0) > 0 AndAlso sendingemails Then
                SendEmails(Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers, CType(dealuc, String), Join(usersArr, ","))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a plain-text property summary for the deal and sends one email to all resolved
    ''' recipient addresses. It returns True when the send call returns an empty string. Only the
    ''' approved and approved-open-to-all types produce a message.
    ''' </summary>
    Private Function SendEmails(ByVal emailtype As Enums.eNotificationTypes, ByVal dealuc As String, ByVal recipients As String) As Boolean
        Dim emailsig As String
        Dim recipientsarr() As String
        Dim capratestr As String
        Dim filenum As String
        Dim propuc As String
        Dim specificdealuc As Long
        Dim dttemp1 As New DataTable
        Dim propname, proptype, street, citystatezip, neighborhood, sqft, price, msgcontent, emailbody, sendresult As String
        Dim em As New EllaVik.EllaVik
        Dim destinaddress As String
        Dim i As Integer
        Dim subject, sql As String
        Dim xDeal As New ZallaLix.clsDeal
        Dim xProperty As New ZallaLix.clsProperty
        Dim propertybus As New SRBusinessLogic.SRBLProperty
        Dim dealbrokeragebus As SRBusinessLogic.SRBLDealBrokerage
        Dim dealbus As SRBusinessLogic.SRBLDeal
        dealbrokeragebus = New SRBusinessLogic.SRBLDealBrokerage
        dealbus = New SRBusinessLogic.SRBLDeal

        'get the deal record
        xDeal = dealbus.GetDeal(dealuc)
        filenum = xDeal.FileNumber

        'now get the property uc
        propuc = xDeal.PropertyUC_FK

        ' The property record supplies the name, address, size and the keys for type and
        ' neighborhood; the deal supplies the file number.
        xProperty = propertybus.GetProperty(CType(propuc, Long))
        subject = Me.GetSubject(emailtype, xProperty.PropertyFileAsName, filenum)

        ' In the steps below, the street number is followed by a space only when there is one:
        ' '12' and 'Main St' give '12 Main St'. City and state get ', ' and ' ' only when present,
        ' so 'Springfield', 'IL' and '62701' give 'Springfield, IL 62701'.
        propname = xProperty.PropertyFileAsName
        ' Type and neighborhood are looked up only for a positive key. Otherwise they stay unset
        ' and print as empty text.
        If Val(xProperty.PropertyClassificationUC_FK) > 0 Then
            proptype = [Global].Functions.Misc.GetDBValue("tblPropertyClassification", "PropertyClassificationUC", xProperty.PropertyClassificationUC_FK, "PropertyClassificationType")
        End If
        'form the street 
        street = IIf(xProperty.PropertyStreetNumber & "" <> "", xProperty.PropertyStreetNumber & " ", "") & xProperty.PropertyStreetName
        'form the citystatezip
        citystatezip = IIf(xProperty.PropertyCity & "" <> "", xProperty.PropertyCity & ", ", "") & IIf(xProperty.PropertyState & "" <> "", xProperty.PropertyState & " ", "") & xProperty.PropertyZip

        If Val(xProperty.PropertyNeighborhoodUC_FK) > 0 Then
            neighborhood = [Global].Functions.Misc.GetDBValue("tblNeighborhood", "NeighborhoodUC", xProperty.PropertyNeighborhoodUC_FK, "Neighborhood")
        End If

        'sqft
        If xProperty.PropertySqFeet & "" = "" Then
            sqft = ""
        Else
            ' Square feet gets thousands separators, so 12500 becomes 12,500; an empty value stays
            ' blank.
            sqft = Format(CType(xProperty.PropertySqFeet, Integer), "#,###")
        End If

        'price
        specificdealuc = [Global].Functions.Deals.GetSpecificDealFromGeneralDeal(CType(xDeal.DealUC, Long))
        ' The asking price comes from the brokerage record of the specific deal that the helper
        ' returns for this deal.
        price = dealbrokeragebus.GetDealBrokerage(specificdealuc).DealBrokerageAskingPrice
        ' A zero or non-numeric price prints blank; any other price is formatted as currency.
        If Val(price) = 0 Then
            price = ""
        Else
            price = FormatCurrency(price)
        End If

        'get the cap rate
        sql = "SELECT CASE WHEN PropertyFinancialsCapRate='CALCULATED' THEN " & _
            "(convert(decimal,PropertyFinancialsNOIBeforeRR)/convert(decimal,PropertyFinancialsPurchasePrice))/.01 " & _
            "ELSE PropertyFinancialsCapRate END AS [Cap Rate] " & _
            " FROM tblPropertyFinancials WHERE PropertyFinancialsPropertyUC_FK=" & propuc

        ' Uses the same cap-rate formula as the grid queries, but zero is not turned into null
        ' here. Below, a zero or missing result prints blank, and any other value is shown with 2
        ' decimals, so 6.5 becomes 6.50.
        dttemp1 = [Global].Functions.Data.GetDataTable(sql, False)
        If dttemp1.Rows.Count > 0 Then
            capratestr = dttemp1.Rows(0)("Cap Rate") & ""
        End If

        If Val(capratestr) = 0 Then
            capratestr = ""
        Else
            capratestr = FormatNumber(capratestr, 2)
        End If

        ' The labels are padded with spaces so the values line up in a fixed-width font.
        msgcontent = "File #:         " & filenum & _
        vbCrLf & "Name:           " & propname & _
        vbCrLf & "Property Type:  " & proptype & _
        vbCrLf & "Address:        " & street & _
        vbCrLf & "                " & citystatezip & _
        vbCrLf & "Neigborhood:    " & neighborhood & _
        vbCrLf & "Square Feet:    " & sqft & _
        vbCrLf & "Listing Price:  " & price & _
        vbCrLf & "Cap Rate:       " & capratestr

        'get the email address for the logged in user.
        emailsig = Me.GetEmailAddress(CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode)

        'BREAK UP THE RECIPIENTS
        recipientsarr = Split(recipients, ",")
        ' Codes whose Val is 0, such as the blank between two commas, are skipped. Every other
        ' code becomes an address followed by a comma, so '12,,34' yields two addresses.
        For i = 0 To UBound(recipientsarr)
            If Val(recipientsarr(i)) <> 0 Then
                destinaddress = destinaddress & Me.GetEmailAddress(recipientsarr(i)) & ","
            End If
        Next

        If destinaddress <> "" Then
            ' Drops the trailing comma the loop leaves behind.
            destinaddress = Mid(destinaddress, 1, Len(destinaddress) - 1)
        End If

        ' Each recognised type sends its own body. For any other type nothing is sent and
        ' sendresult stays unset.
        If emailtype = Enums.eNotificationTypes.eYourDealHasBeenApproved Then
            emailbody = "Your deal has been approved."
            emailbody = emailbody & vbNewLine & vbNewLine & "PROPERTY INFO" & vbNewLine & "*************" & vbNewLine & vbNewLine & msgcontent
            sendresult = [Global].Functions.Emails.SendSystemNotificationEmail(ZallaLix.Global.PublicVariables.AdminSettings.EmailSettings, emailbody, destinaddress, subject, "", "", "", "", "", "", True)
        ElseIf emailtype = Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers Then
            emailbody = "A new property listing has been added to TalneVio: " & vbCrLf & vbCrLf & "PROPERTY INFO" & vbNewLine & "*************" & vbNewLine & vbNewLine & msgcontent & vbCrLf & vbCrLf & "To view additional details please log in to TalneVio."
            sendresult = [Global].Functions.Emails.SendSystemNotificationEmail(ZallaLix.Global.PublicVariables.AdminSettings.EmailSettings, emailbody, destinaddress, subject, "", "", "", "", "", "", True)
        End If

        ' An empty result from the send call counts as success.
        If sendresult = "" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds the subject from the notification type and the property name, adding the file number
    ''' only when there is one, for example 'Approval Granted For: Oak Plaza (File #: 1042)'. Types
    ''' not listed leave the subject unset.
    ''' </summary>
    Private Function GetSubject(ByVal stat As Enums.eNotificationTypes, ByVal propname As String, ByVal filenum As String) As String
        Dim subject As String
        Dim propstr As String = propname & IIf(filenum <> "", " (File #: " & filenum & ")", "")
        Select Case stat
            Case Enums.eNotificationTypes.eYourDealWasSentBack
                subject = "SentBack: " & propstr
            Case Enums.eNotificationTypes.eYourDealHasBeenApproved
                subject = "Approval Granted For: " & propstr
            Case Enums.eNotificationTypes.eYourDealHasBeenRejected
                subject = "Rejection of Transaction: " & propstr
            Case Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers
                subject = "New Property Listing: " & propstr
        End Select
        Return subject
    End Function

    ''' <summary>
    ''' Returns the first non-empty one of the contact's three email fields, or nothing when all are
    ''' empty. Each test looks the contact up again.
    ''' </summary>
    Private Function GetEmailAddress(ByVal abookuc As String) As String
        Dim eMail As String
        Dim xAddressBook As New SRBusinessLogic.SRBLAddressBook
        If xAddressBook.GetContactInfo(CType(abookuc, Integer)).EMail1 <> "" Then
            eMail = xAddressBook.GetContactInfo(CType(abookuc, Integer)).EMail1
        ElseIf xAddressBook.GetContactInfo(CType(abookuc, Integer)).EMail2 <> "" Then
            eMail = xAddressBook.GetContactInfo(CType(abookuc, Integer)).EMail2
        ElseIf xAddressBook.GetContactInfo(CType(abookuc, Integer)).EMail3 <> "" Then
            eMail = xAddressBook.GetContactInfo(CType(abookuc, Integer)).EMail3
        End If
        Return eMail
    End Function

    ''' <summary>
    ''' Saves a notification from the current user to abookuc about the deal. Its due date is now,
    ''' so the receiver's load query, which keeps notifications due at or before now, shows it
    ''' straight away. The table and record keys tie it to the deal, which the load queries join on.
    ''' </summary>
    Private Sub CreateNotification(ByVal notificationtype As Enums.eNotificationTypes, ByVal abookuc As Long, ByVal dealuc As Long)
        Dim dsn As New ZallaLix.SYSATRANotifications("TalneVio LLC", "TalneVio")
        Dim xNot As New ZallaLix.clsNotification
        With xNot
            .NotificationSenderABookUC_FK = CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode
            .NotificationReceiverABookUC_FK = abookuc
            .NotificationTypeUC_FK = CType(notificationtype, Integer)
            .NotificationDueDate = Functions.Dates.GetNow("")
            .NotificationTableUC_FK = CType(FenriLio.Enums.eTables.eDealTable, Integer)
            .NotificationRecordUC_FK = dealuc
            .NotificationDateTimeEntered = Functions.Dates.GetNow("")
        End With
        dsn.SaveNotification(xNot)
    End Sub

    ''' <summary>
    ''' Finds the setup document for the deal and its property and opens it. It returns True only
    ''' when a document was opened. Errors are reported and fall through to the end, so the function
    ''' then returns False.
    ''' </summary>
    Private Function OpenSetup(ByVal dealuc As Long) As Boolean
        Dim bDeal As New SRBusinessLogic.SRBLDeal
        Dim documentBuss As New SRBusinessLogic.SRBLDocuments
        Dim docdt As New DataTable
        Dim propuc As Long
        Dim setupuc As Long
        Try
            ' Val turns a missing property key into 0 instead of failing the conversion.
            propuc = CType(Val(bDeal.GetDeal(dealuc).PropertyUC_FK & ""), Long)

            setupuc = documentBuss.GetSetupDocsByDeal(dealuc, propuc)

            ' A setup key of 0 means no document was found, and the user is told so.
            If setupuc = 0 Then
                Call [Global].MsgBoxes.StandardInformation("There is no setup document for this transaction.", "No Setup")
                Return False
            Else
                Call [Global].Functions.Document.ViewDocumentFromUC(setupuc, PublicVariables.CurrentUserID)
                Return True
            End If
        Catch ex As System.ComponentModel.Win32Exception
            ' Only the no-associated-application case shows this message; other Win32 errors go
            ' to the standard error handler.
            If InStr(ex.Message, "No application is associated with the specified file for this operation.") > 0 Then
                Call [Global].MsgBoxes.StandardError("The document you are trying to open has an invalid extension or there is no application associated with this file extension.", "TalneVio")
            Else
                [Global].ErrorHandling.HandleError(ex, "", False, False)
            End If
        Catch ex As Exception
            [Global].ErrorHandling.HandleError(ex, "", False, False)
        End Try
    End Function

    ''' <summary>
    ''' Runs the query for the current mode, restores the grid's editing, widths and formats after
    ''' each refill, and closes the form when nothing is due. It returns False after closing, so
    ''' callers stop using the form.
    ''' </summary>
    Private Function LoadDeals() As Boolean
        Dim returnval As Boolean = True
        Select Case mode
            Case Enums.eNotificationTypes.eApprovedDealOpentoAllBrokers
                LoadAllApprovedDeals()
            Case Enums.eNotificationTypes.eDealWaitingApproval
                LoadDealsWaitingApproval()
            Case Enums.eNotificationTypes.eYourDealHasBeenApproved
                LoadMyApprovedDeals()
            Case Enums.eNotificationTypes.eYourDealHasBeenRejected
                LoadMyRejectedDeals()
            Case Enums.eNotificationTypes.eYourDealWasSentBack
                LoadMySentBackDeals()
            Case Enums.eNotificationTypes.eNewBidAmountWasEntered
                LoadMyNewBidDeals()
            Case Enums.eNotificationTypes.eBidAmountWasChanged
                LoadMyChangedBidDeals()
        End Select
        ' Editing is turned on for the whole grid so the check boxes can be ticked. EditingCell
        ' cancels edits in every other column.
        gexDeals.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        ' These column names must match the aliases in the load queries.
        gexDeals.RootTable.Columns("Hidden2").FormatString = "g"
        gexDeals.RootTable.Columns(" ").Width = 25
        gexDeals.RootTable.Columns("State").Width = 40
        gexDeals.RootTable.Columns("File Number").Width = 60
        gexDeals.RootTable.Columns("Listing Price").Width = 70
        gexDeals.RootTable.Columns("Cap Rate").Width = 50
        gexDeals.RootTable.Columns("Cap Rate").FormatString = "0.00"
        gexDeals.RootTable.Columns("Sq Ft").FormatString = "#,###"

        ' Close raises the Closing handler, which finds no rows to snooze. The form is removed
        ' from the main form's list both here and in that handler.
        If dtDeals.Rows.Count = 0 Then
            TalneVioApp.MainForm.RemoveFromArray(Me.mode, Me)
            Me.Close()
            Me.Dispose()
            returnval = False
        End If
        Return returnval
    End Function

    ''' <summary>
    ''' Only the unnamed check-box column, captioned ' ', accepts edits, so the data shown stays
    ''' read-only.
    ''' </summary>
    Private Sub gexDeals_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexDeals.EditingCell
        If e.Column.Caption <> " " Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected row's notes, cut to 550 characters with '...' added when longer. It does
    ''' nothing while the form is still loading.
    ''' </summary>
    Private Sub gexDeals_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexDeals.SelectionChanged
        If Not loading Then
            Dim notes As String = CType([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden3", True, True) & "", String)
            If Len(notes) > 550 Then
                lblNotes.Text = Mid(notes, 1, 550) & "..."
            Else
                lblNotes.Text = notes
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closing the window while rows are still listed snoozes each one with the current combo
    ''' choice instead of dismissing it, so they come back after that interval. The form is then
    ''' removed from the main form's list.
    ''' </summary>
    Private Sub NotificationForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If dtDeals.Rows.Count > 0 Then
            For x As Integer = 0 To dtDeals.Rows.Count - 1
                ' A null key becomes an empty string here before the conversion to Long.
                SnoozeNotification(CType(dtDeals.Rows(x)("Hidden") & "", Long))
            Next
        End If
        TalneVioApp.MainForm.RemoveFromArray(mode, Me)
    End Sub

    ''' <summary>
    ''' Repeats the notes update on click without the loading check, so clicking the row that is
    ''' already selected still refreshes the label.
    ''' </summary>
    Private Sub gexDeals_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexDeals.Click
        Dim notes As String = CType([Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden3", True, True) & "", String)
        If Len(notes) > 550 Then
            lblNotes.Text = Mid(notes, 1, 550) & "..."
        Else
            lblNotes.Text = notes
        End If
    End Sub
End Class
