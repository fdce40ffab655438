''' <summary>
''' Shows and edits the status-change history of one deal in a Janus GridEX grid. OpenForm stores
''' the deal key and deal type, then checks a security right. Without that right it loads a
''' read-only grid with status codes, descriptions and user names, and turns off Save and Delete.
''' With the right it loads an editable grid whose Status and User columns are bound to lookup
''' lists. The grid's DataTable is kept in dtStatusHistory; saving turns each of its rows into a
''' status-history object, hands the collection to the business layer and reloads the grid. Cell
''' edits set ChangedGridex, which the Close button and the Closing event use to offer a save.
''' </summary>
Public Class frmStatusHistory
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Variables"
    ''' <summary>
    ''' Set by OpenForm. It filters both grid queries and is stamped on every row that is saved.
    ''' </summary>
    Public DealUC As Long
    ''' <summary>
    ''' Kept so that reloads after a save or delete rebuild the dropdown for the same deal type.
    ''' </summary>
    Private currentDealType As Long
    ''' <summary>
    ''' The table returned by the fill helper. Saving reads it row by row, and keys generated for
    ''' new rows are written back into it.
    ''' </summary>
    Private dtStatusHistory As DataTable
    ''' <summary>
    ''' Set by any cell edit and cleared after a save or when the form is closed with the button.
    ''' </summary>
    Private ChangedGridex As Boolean
    Private newLine As Boolean
#End Region

#Region "StatusHistory handling"
    Public Sub OpenForm(ByVal newDealUC As Long, ByVal dealType As Long)
        Dim bl As New SRBusinessLogic.SRBLUserSecurity
        Dim blProp As New SRBusinessLogic.SRBLProperty
        Me.DealUC = newDealUC
        Me.currentDealType = dealType

        If Not bl.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eEditTransactionStatusChangedHistory) Then
            Me.FillStatusHistoryGridExNotEditable(dealType)
            Me.cmdSave.Enabled = False
            Me.cmdDelete.Enabled = False
        Else
            Me.FillStatusHistoryGridEx(dealType)
        End If

        ' Called after the grid is filled, so the grid is populated when it appears; the call
        ' blocks until the form closes.
        Me.ShowDialog()

    End Sub


    Private Sub FillStatusHistoryGridEx(ByVal dealType As Long)
        Dim strDropdownSQL As String
        Dim sql As String

        ' The editable query returns the raw status key as Status and the login ID as User, so
        ' these columns can be bound to the dropdown and value list below. HiddenUC holds the row
        ' key and is empty for rows added in the grid.
        sql = "SELECT SH.StatusHistoryUC AS HiddenUC, ST.StatusUC AS HiddenStatus, " & _
        "SH.StatusHistoryStatusUC_FK AS Status, " & _
        "SH.StatusHistoryDateTimeEntered  AS [Date/Time], UserID AS [User] " & _
        "FROM (tblStatusHistory SH INNER JOIN tblUserSecurity " & _
        "ON SH.StatusHistoryWhoEnteredLogin_FK=tblUserSecurity.UserID) " & _
        "INNER JOIN tblAddressBook ON tblUserSecurity.ABookUniqueCode_FK=tblAddressBook.ABookUniqueCode " & _
        "LEFT JOIN tblStatus ST ON SH.StatusHistoryStatusUC_FK = ST.StatusUC " & _
        "WHERE SH.StatusHistoryDealUC_FK= " & DealUC & " ORDER BY [Date/Time]"

        Me.dtStatusHistory = TalneVio.Global.Functions.GridEx.FillGridExWithSql(Me.gexStatusHistory, sql, True, True, True, False, True, False, False, False, False)

        Me.gexStatusHistory.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gexStatusHistory.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
        Me.gexStatusHistory.NewRowPosition = Janus.Windows.GridEX.NewRowPosition.BottomRow

        ' Each deal type lists only the statuses of its own StatusType, in StatusOrder.
        If (dealType >= 1 And dealType <= 3) Then
            Select Case dealType
                Case FenriLio.Enums.eDealTypes.eFinancingDeal
                    strDropdownSQL = "SELECT StatusUC AS Value, StatusCode AS Display, StatusCode AS Code, StatusDescription AS Description FROM tblStatus WHERE StatusType = 'FinancingDeal' ORDER BY StatusOrder"
                Case FenriLio.Enums.eDealTypes.eBrokerageDeal
                    strDropdownSQL = "SELECT StatusUC AS Value, StatusCode AS Display, StatusCode AS Code, StatusDescription AS Description FROM tblStatus WHERE StatusType = 'BrokerageDeal' ORDER BY StatusOrder"
                Case FenriLio.Enums.eDealTypes.eLeasingDeal
                    strDropdownSQL = "SELECT StatusUC AS Value, StatusCode AS Display, StatusCode AS Code, StatusDescription AS Description FROM tblStatus WHERE StatusType = 'LeasingDeal' ORDER BY StatusOrder"
            End Select
        End If

        ' The Value alias becomes the key stored in the Status column, and the Display alias is
        ' the text the user sees.
        [Global].Functions.GridEx.FillGridExDropdown(Me.gexStatusHistory, strDropdownSQL, "Status", True, True, True, False)

        Dim sqlUsers As String = (New SRBusinessLogic.SRBLUserSecurity).GetUsersForUserSQL(ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "Display", "", "AB.ABookFileAs", "AB.ABookFileAs", "", "", "", "")
        [Global].Functions.GridEx.FillGridExValueList(Me.gexStatusHistory, sqlUsers, "User", False)

        ' A width of 0 hides the key column but keeps it in the grid, because saving and deleting
        ' both read it.
        Me.gexStatusHistory.RootTable.Columns("HiddenUC").Width = 0
        Me.gexStatusHistory.RootTable.Columns("Status").Width = 200
        Me.gexStatusHistory.RootTable.Columns("Date/Time").Width = 400
        ' "g" shows the general short date and short time.
        Me.gexStatusHistory.RootTable.Columns("Date/Time").FormatString = "g"
        Me.gexStatusHistory.RootTable.Columns("User").Width = 270

    End Sub
    Private Sub FillStatusHistoryGridExNotEditable(ByVal dealType As Long)

        Dim sql As String

        sql = "SELECT SH.StatusHistoryUC AS HiddenUC, SH.StatusHistoryStatusUC_FK AS HiddenStatus, " & _
        "ST.StatusCode AS Status, " & _
        "ST.StatusDescription AS Description, " & _
        "SH.StatusHistoryDateTimeEntered  AS [Date/Time], ABookFileAs AS [User] " & _
        "FROM (tblStatusHistory SH INNER JOIN tblUserSecurity " & _
        "ON SH.StatusHistoryWhoEnteredLogin_FK=tblUserSecurity.UserID) " & _
        "INNER JOIN tblAddressBook ON tblUserSecurity.ABookUniqueCode_FK=tblAddressBook.ABookUniqueCode " & _
        "LEFT JOIN tblStatus ST ON SH.StatusHistoryStatusUC_FK = ST.StatusUC " & _
        "WHERE SH.StatusHistoryDealUC_FK= " & DealUC & " ORDER BY [Date/Time]"

        ' Loads the same rows as the editable query, but with display text instead of keys, so the
        ' column widths here differ.
        Me.dtStatusHistory = TalneVio.Global.Functions.GridEx.FillGridExWithSql(Me.gexStatusHistory, sql, True, True, True, False, True, False, False, False, False)

        Me.gexStatusHistory.RootTable.Columns("HiddenUC").Width = 0
        Me.gexStatusHistory.RootTable.Columns("Status").Width = 43
        Me.gexStatusHistory.RootTable.Columns("Description").Width = 71
        Me.gexStatusHistory.RootTable.Columns("Date/Time").Width = 115
        Me.gexStatusHistory.RootTable.Columns("Date/Time").FormatString = "g"
        Me.gexStatusHistory.RootTable.Columns("User").Width = 119

    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Me.SaveStatusHistoryCollection()
    End Sub
    Private Function SaveStatusHistoryCollection() As Boolean
        Dim bl As New SRBusinessLogic.SRBLStatusHistory
        Dim colStatusHistory As New ZallaLix.clsStatusHistoryCollection

        ' Builds the collection from the grid and saves it for this deal. The editable grid is
        ' then reloaded with currentDealType, so it shows the saved rows and their keys.
        colStatusHistory = Me.FillStatusHistoryCollectionObject()
        bl.SaveStatusHistoryCollection(DealUC, colStatusHistory)

        Me.FillStatusHistoryGridEx(currentDealType)
        SaveStatusHistoryCollection = True

        ChangedGridex = False

        bl = Nothing
    End Function


    Private Function FillStatusHistoryCollectionObject() As ZallaLix.clsStatusHistoryCollection
        Dim colStatusHistory As ZallaLix.clsStatusHistoryCollection
        Dim oStatusHistory As New ZallaLix.clsStatusHistory
        Dim i As Integer
        Dim dabase As New ZallaLix.SYSATRABase("YOUR_DB_USER", "YOUR_DB_PASSWORD")

        colStatusHistory = New ZallaLix.clsStatusHistoryCollection
        colStatusHistory.Clear()

        'do update data in gridex here
        gexStatusHistory.UpdateData()

        For i = 0 To Me.dtStatusHistory.Rows.Count - 1
            oStatusHistory = New ZallaLix.clsStatusHistory

            ' Concatenating "" turns DBNull into an empty string, so a row added in the grid and
            ' not yet saved has no key. It gets a new key from GetNextUniqueCode.
            If Me.dtStatusHistory.Rows(i).Item("HiddenUC") & "" = "" Then
                oStatusHistory.StatusHistoryUC = CStr(dabase.GetNextUniqueCode("tblStatusHistory", "StatusHistoryUC", "", 0, False))
                'fill the datagrid's hidden uc so it doesn't add another unique code when it refreshes
                Me.dtStatusHistory.Rows(i).Item("HiddenUC") = oStatusHistory.StatusHistoryUC
            Else
                oStatusHistory.StatusHistoryUC = Me.dtStatusHistory.Rows(i).Item("HiddenUC") & ""
            End If

            ' Status holds the dropdown's status key, and User holds the login ID from the value
            ' list. Date/Time is passed on as text.
            oStatusHistory.StatusHistoryStatusUC_FK = Me.dtStatusHistory.Rows(i).Item("Status") & ""

            ' Every row is tied to the deal that is open, whatever the grid shows.
            oStatusHistory.StatusHistoryDealUC_FK = CStr(DealUC)
            oStatusHistory.StatusHistoryWhoEnteredLogin_FK = Me.dtStatusHistory.Rows(i).Item("User") & ""
            oStatusHistory.StatusHistoryDateTimeEntered = Me.dtStatusHistory.Rows(i).Item("Date/Time") & ""

            colStatusHistory.Add(oStatusHistory)
        Next
        oStatusHistory = Nothing

        FillStatusHistoryCollectionObject = colStatusHistory
    End Function


    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Yes saves and closes only if the save returns True. Cancel keeps the form open. No drops
        ' the edits and closes.
        If Me.ChangedGridex = True Then
            Select Case [Global].MsgBoxes.WouldYouLikeToSave()
                Case MsgBoxResult.Yes
                    Dim saved As Boolean = Me.SaveStatusHistoryCollection()
                    If Not saved Then Exit Sub
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If
        ' Cleared so that, if the Closing handler runs, it finds no pending changes and does not
        ' ask again.
        ChangedGridex = False
        Me.Dispose()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim bl As New SRBusinessLogic.SRBLStatusHistory
        Dim statusHistoryUC As Long
        ' Only the first selected row is deleted, and only if it has a key; a row added but never
        ' saved has none, so nothing happens. Reloading from the database replaces any unsaved
        ' edits in other rows.
        If Me.gexStatusHistory.SelectedItems.Count > 0 AndAlso Me.gexStatusHistory.SelectedItems(0).GetRow.Cells("HiddenUC").Text <> "" Then
            statusHistoryUC = CLng(Me.gexStatusHistory.SelectedItems(0).GetRow.Cells("HiddenUC").Text)
            bl.DeleteStatusHistory(statusHistoryUC)
            Me.FillStatusHistoryGridEx(currentDealType)
        End If
        bl = Nothing
    End Sub

    ''' <summary>
    ''' Handles closes that bypass the Close button. Cancel sets e.Cancel to keep the form open, Yes
    ''' saves first, and No lets it close without saving.
    ''' </summary>
    Private Sub frmStatusHistory_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Me.ChangedGridex = True Then
            Select Case [Global].MsgBoxes.WouldYouLikeToSave()
                Case MsgBoxResult.Yes
                    If Not Me.SaveStatusHistoryCollection() Then Exit Sub
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    Private Sub gexStatusHistory_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexStatusHistory.CellValueChanged
        ' Any change to a cell value marks the grid as having unsaved edits.
        ChangedGridex = True
    End Sub

#End Region

End Class
