' Lets the user find address-book contacts, tick one row as Main and one or more rows as
' Duplicate, and pass that selection to the DuplicateContact form. Rows come from a criteria
' search, an unfiltered list or the business layer's duplicate scan; all three go through
' LoadGridex, which copies them into ContactsDataTable, the table shown in gxDupContacts.
' Check-box edits go through gxDupContacts_CellValueChanged, which enforces the selection rules
' and keeps MainRecord, SelectedRecords, EntityType and ContactRecords in step. InitializeControls
' must run before any load because it builds the empty table schema and resets MainSQL.
' cmdProcess_Click then reads that shared state.
Imports Janus.Windows.GridEX
Imports TalneVio.[Global]

Public Class DuplicateContactList
    Inherits SRCustomControls.SRForm

    ''' <summary>
    ''' Base contact query built by InitializeControls; cmdSearch_Click replaces it with base plus
    ''' criteria, so a later PopulateForm() call with no argument re-runs the last search.
    ''' </summary>
    Private MainSQL As String

    ''' <summary>
    ''' Grid data source: its columns come from the schema-only query in InitializeControls, and
    ''' LoadGridex fills them by name.
    ''' </summary>
    Public ContactsDataTable As New DataTable
    Private objContacts As New SRBusinessLogic.SRBLAddressBook
    Private mContact As ZallaLix.clsAddressBook

    Private ActivityText As String
    Private LeadInfoChanged As Boolean
    ''' <summary>
    ''' Count of rows whose Duplicate box is currently accepted; incremented on check, decremented
    ''' on uncheck or rejection, and clamped at 0.
    ''' </summary>
    Public SelectedRecords As Integer

    ''' <summary>
    ''' Full contact objects for the accepted Duplicate rows, kept in step with the Duplicate check
    ''' boxes and handed to DuplicateContact.OpenForm.
    ''' </summary>
    Public ContactRecords As New ZallaLix.clsAddressBookCollection
    ''' <summary>
    ''' Unique code of the row ticked as Main; 0 means no Main is chosen, which is why
    ''' cmdProcess_Click treats 0 as missing.
    ''' </summary>
    Public MainRecord As Integer
    Private MainContact As ZallaLix.clsAddressBook

    Public LeadResponseOccured As Boolean
    Private dontaddrow As Boolean

    ''' <summary>
    ''' Entity type shared by every Main and Duplicate selection; "" means nothing is selected yet,
    ''' so the next ticked row may set any type.
    ''' </summary>
    Private EntityType As String
    ''' <summary>
    ''' True only after ProcessDupScan loaded the grid; any search, list or PopulateForm call resets
    ''' it, and it is passed on to the DuplicateContact form.
    ''' </summary>
    Private DupScanDone As Boolean

    Public Sub OpenForm()
        ' Builds the grid schema first so the form opens with an empty, correctly shaped grid and
        ' a fresh selection list.
        InitializeControls()
        ContactRecords.Clear()
        TalneVioApp.MainForm.DisplayDialogForm(Me)
    End Sub

    Private Sub InitializeControls()
        Dim objSecurity As New SRBusinessLogic.SRBLUserSecurity

        ' Both team settings are compared as the string "True"; only when both hold is the query
        ' restricted to contacts linked to the user's teams, with MyTeams spliced in as the IN
        ' list.
        If ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" AndAlso ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then
            'get teams
            MainSQL = "SELECT DISTINCT AB.ABookUniqueCode as Hidden_ABookUniqueCode, cast(0 as bit) as [Duplicate], " & _
                      "cast(0 as bit) as [Main], ABE.ABookEntityTypeName as [Type], " & _
                      "AB.ABookFirstName as [First Name], AB.ABookLastName as [Last Name], " & _
                      "AB.ABookCompanyName as [Company Name], AB.ABookEnterDTStamp as [Date Entered], " & _
                      "ABRU.ABookFileAs AS Owner, tU.ABookUniqueCode_FK as Hidden_UserUC " & _
                      "FROM dbo.tblAddressBook AB " & _
                      "INNER JOIN dbo.tblABookRelatedTeam ABRT ON ABRT.ABookUniqueCode_FK = AB.ABookUniqueCode " & _
                      "INNER JOIN dbo.vw_UnformatedPhoneNumber uPN ON AB.ABookUniqueCode = uPN.ABookUniqueCode " & _
                      "LEFT JOIN (SELECT tAB.ABookFileAs, tABRU.ABookUC_FK FROM dbo.tblABookRelatedUsers tABRU INNER JOIN dbo.tblAddressBook tAB ON tAB.ABookUniqueCode = tABRU.ABookUC_FK) ABRU ON AB.ABookUniqueCode = ABRU.ABookUC_FK " & _
                      "LEFT JOIN dbo.tblUserSecurity tU ON AB.ABookUniqueCode = tU.ABookUniqueCode_FK " & _
                      "INNER JOIN dbo.tblABookEntityType ABE ON AB.ABookEntityTypeUC_FK = ABE.ABookEntityTypeUC " & _
                      "INNER JOIN dbo.tblStatus ON AB.ABookStatusUC_FK = StatusUC WHERE StatusType = 'Contact' " & _
                      "and ABookDeleted = 0 AND ABRT.TeamUC_FK IN (" & FenriLio.PublicVariables.MyTeams & ") "

        Else
            'show everything, taggled if from user
            MainSQL = "SELECT DISTINCT AB.ABookUniqueCode as Hidden_ABookUniqueCode, cast(0 as bit) as [Duplicate], " & _
                      "cast(0 as bit) as [Main], ABE.ABookEntityTypeName as [Type], " & _
                      "AB.ABookFirstName as [First Name], AB.ABookLastName as [Last Name], " & _
                      "AB.ABookCompanyName as [Company Name], AB.ABookEnterDTStamp as [Date Entered], " & _
                      "ABRU.ABookFileAs AS Owner, tU.ABookUniqueCode_FK as Hidden_UserUC " & _
                      "FROM dbo.tblAddressBook AB " & _
                      "INNER JOIN dbo.vw_UnformatedPhoneNumber uPN ON AB.ABookUniqueCode = uPN.ABookUniqueCode " & _
                      "LEFT JOIN (SELECT tAB.ABookFileAs, tABRU.ABookUC_FK FROM dbo.tblABookRelatedUsers tABRU INNER JOIN dbo.tblAddressBook tAB ON tAB.ABookUniqueCode = tABRU.ABookUC_FK) ABRU ON AB.ABookUniqueCode = ABRU.ABookUC_FK " & _
                      "LEFT JOIN dbo.tblUserSecurity tU ON AB.ABookUniqueCode = tU.ABookUniqueCode_FK " & _
                      "INNER JOIN dbo.tblABookEntityType ABE ON AB.ABookEntityTypeUC_FK = ABE.ABookEntityTypeUC " & _
                      "INNER JOIN dbo.tblStatus ON AB.ABookStatusUC_FK = StatusUC WHERE StatusType = 'Contact' " & _
                      "and ABookDeleted = 0 "

        End If

        ' Appending a match on unique code -1 is meant to return no rows, so the call yields only
        ' the column layout that LoadGridex later fills.
        Dim StrQuery As String = MainSQL & "AND AB.ABookUniqueCode = -1 "
        ContactsDataTable = Functions.Data.GetDataTable(StrQuery, False)
        Functions.GridEx.FillGridExWithDataTable(gxDupContacts, ContactsDataTable, True, False, True, False, False, True)

        ' Clearing first stops format conditions from piling up, since this method runs again on
        ' every basic list and duplicate scan.
        gxDupContacts.RootTable.FormatConditions.Clear()
        ' Rows whose hidden user code is not empty, meaning the contact has a user-security
        ' record, are drawn blue and italic; the same column later blocks such rows from being
        ' ticked as Duplicate.
        Dim fc As New GridEXFormatCondition(gxDupContacts.RootTable.Columns("Hidden_UserUC"), ConditionOperator.NotIsEmpty, True)
        fc.FormatStyle.ForeColor = Color.Blue
        fc.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True
        gxDupContacts.RootTable.FormatConditions.Add(fc)

    End Sub

    ''' <summary>
    ''' With no argument it re-runs MainSQL, which is the last search or the unfiltered base query.
    ''' </summary>
    Public Sub PopulateForm(Optional ByVal sql As String = "")
        If sql = "" Then
            sql = MainSQL
        End If

        ' Every load resets the selection counters and type; ContactRecords is not cleared here,
        ' so callers clear it themselves.
        ContactsDataTable.Rows.Clear()
        SelectedRecords = 0
        MainRecord = 0
        DupScanDone = False
        EntityType = ""

        Dim ds As DataSet = Functions.Data.GetDataSet(sql, "ContactsList", False)
        LoadGridex(ds)
    End Sub

    ''' <summary>
    ''' Expects a table named "ContactsList" with the same column names as ContactsDataTable; the
    ''' duplicate scan's dataset must follow that shape too.
    ''' </summary>
    Private Sub LoadGridex(ByVal ds As DataSet)

        Dim GridRow As DataRow
        If ds.Tables("ContactsList").Rows.Count > 0 Then
            ' Values are copied column by column into new rows rather than by swapping the table,
            ' so the grid stays bound to the same ContactsDataTable.
            For X As Integer = 0 To ds.Tables("ContactsList").Rows.Count - 1
                GridRow = ContactsDataTable.NewRow()
                GridRow("Hidden_ABookUniqueCode") = ds.Tables("ContactsList").Rows(X)("Hidden_ABookUniqueCode")
                GridRow("Duplicate") = ds.Tables("ContactsList").Rows(X)("Duplicate")
                GridRow("Main") = ds.Tables("ContactsList").Rows(X)("Main")
                GridRow("Type") = ds.Tables("ContactsList").Rows(X)("Type")
                GridRow("First Name") = ds.Tables("ContactsList").Rows(X)("First Name")
                GridRow("Last Name") = ds.Tables("ContactsList").Rows(X)("Last Name")
                GridRow("Company Name") = ds.Tables("ContactsList").Rows(X)("Company Name")
                GridRow("Date Entered") = ds.Tables("ContactsList").Rows(X)("Date Entered")
                GridRow("Owner") = ds.Tables("ContactsList").Rows(X)("Owner")
                GridRow("Hidden_UserUC") = ds.Tables("ContactsList").Rows(X)("Hidden_UserUC")

                ContactsDataTable.Rows.Add(GridRow)
            Next
        End If

        ' Columns 3 to 9 (Type through Hidden_UserUC in the query's order) are locked, leaving
        ' only the Duplicate and Main check boxes editable.
        gxDupContacts.AllowEdit = InheritableBoolean.True
        gxDupContacts.RootTable.Columns(3).EditType = EditType.NoEdit
        gxDupContacts.RootTable.Columns(4).EditType = EditType.NoEdit
        gxDupContacts.RootTable.Columns(5).EditType = EditType.NoEdit
        gxDupContacts.RootTable.Columns(6).EditType = EditType.NoEdit
        gxDupContacts.RootTable.Columns(7).EditType = EditType.NoEdit
        gxDupContacts.RootTable.Columns(8).EditType = EditType.NoEdit
        gxDupContacts.RootTable.Columns(9).EditType = EditType.NoEdit

        ' The count comes from the loaded dataset; an empty result shows "0 Records".
        lblRecordCount.Text = ds.Tables("ContactsList").Rows.Count & " Records"


    End Sub

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        TalneVioApp.MainForm.SetMouseCursorHourGlass()

        ' Selection state is reset before validation, so even a rejected search discards the
        ' previous selection.
        SelectedRecords = 0
        MainRecord = 0
        DupScanDone = False
        EntityType = ""

        ContactRecords.Clear()

        If Not ValidateSearch() Then
            MsgBoxes.StandardError("You must enter criteria to search by.", "TalneVio")
            TalneVioApp.MainForm.SetMouseCursorDefault()
            Exit Sub
        End If

        Dim StrCriteria As String = CreateCriteriaString()
        Dim StrSQL As String
        ' Rows are cleared before the query runs; PopulateForm clears them again, so this step
        ' only empties the grid early.
        ContactsDataTable.Rows.Clear()

        ' Same base query and team rule as InitializeControls, built here again so the criteria
        ' can be appended.
        If ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" AndAlso ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then
            'get teams
            StrSQL = "SELECT DISTINCT AB.ABookUniqueCode as Hidden_ABookUniqueCode, cast(0 as bit) as [Duplicate], " & _
                      "cast(0 as bit) as [Main], ABE.ABookEntityTypeName as [Type], " & _
                      "AB.ABookFirstName as [First Name], AB.ABookLastName as [Last Name], " & _
                      "AB.ABookCompanyName as [Company Name], AB.ABookEnterDTStamp as [Date Entered], " & _
                      "ABRU.ABookFileAs AS Owner, tU.ABookUniqueCode_FK as Hidden_UserUC " & _
                      "FROM dbo.tblAddressBook AB " & _
                      "INNER JOIN dbo.tblABookRelatedTeam ABRT ON ABRT.ABookUniqueCode_FK = AB.ABookUniqueCode " & _
                      "INNER JOIN dbo.vw_UnformatedPhoneNumber uPN ON AB.ABookUniqueCode = uPN.ABookUniqueCode " & _
                      "LEFT JOIN (SELECT tAB.ABookFileAs, tABRU.ABookUC_FK FROM dbo.tblABookRelatedUsers tABRU INNER JOIN dbo.tblAddressBook tAB ON tAB.ABookUniqueCode = tABRU.ABookUC_FK) ABRU ON AB.ABookUniqueCode = ABRU.ABookUC_FK " & _
                      "LEFT JOIN dbo.tblUserSecurity tU ON AB.ABookUniqueCode = tU.ABookUniqueCode_FK " & _
                      "INNER JOIN dbo.tblABookEntityType ABE ON AB.ABookEntityTypeUC_FK = ABE.ABookEntityTypeUC " & _
                      "INNER JOIN dbo.tblStatus ON AB.ABookStatusUC_FK = StatusUC WHERE StatusType = 'Contact' " & _
                      "and ABookDeleted = 0 AND ABRT.TeamUC_FK IN (" & FenriLio.PublicVariables.MyTeams & ") "

        Else
            'show everything, taggled if from user
            StrSQL = "SELECT DISTINCT AB.ABookUniqueCode as Hidden_ABookUniqueCode, cast(0 as bit) as [Duplicate], " & _
                      "cast(0 as bit) as [Main], ABE.ABookEntityTypeName as [Type], " & _
                      "AB.ABookFirstName as [First Name], AB.ABookLastName as [Last Name], " & _
                      "AB.ABookCompanyName as [Company Name], AB.ABookEnterDTStamp as [Date Entered], " & _
                      "ABRU.ABookFileAs AS Owner, tU.ABookUniqueCode_FK as Hidden_UserUC " & _
                      "FROM dbo.tblAddressBook AB " & _
                      "INNER JOIN dbo.vw_UnformatedPhoneNumber uPN ON AB.ABookUniqueCode = uPN.ABookUniqueCode " & _
                      "LEFT JOIN (SELECT tAB.ABookFileAs, tABRU.ABookUC_FK FROM dbo.tblABookRelatedUsers tABRU INNER JOIN dbo.tblAddressBook tAB ON tAB.ABookUniqueCode = tABRU.ABookUC_FK) ABRU ON AB.ABookUniqueCode = ABRU.ABookUC_FK " & _
                      "LEFT JOIN dbo.tblUserSecurity tU ON AB.ABookUniqueCode = tU.ABookUniqueCode_FK " & _
                      "INNER JOIN dbo.tblABookEntityType ABE ON AB.ABookEntityTypeUC_FK = ABE.ABookEntityTypeUC " & _
                      "INNER JOIN dbo.tblStatus ON AB.ABookStatusUC_FK = StatusUC WHERE StatusType = 'Contact' " & _
                      "and ABookDeleted = 0 "

        End If

        ' Saving base plus criteria into MainSQL lets PopulateForm() re-run this search later.
        MainSQL = StrSQL & StrCriteria
        PopulateForm(MainSQL)

        TalneVioApp.MainForm.SetMouseCursorDefault()
    End Sub

    ''' <summary>
    ''' Each non-empty box adds one AND clause, so criteria narrow the result together; with all
    ''' boxes blank the result is Nothing, which ValidateSearch prevents from reaching the query.
    ''' </summary>
    Private Function CreateCriteriaString() As String
        Dim StrCriteria As String
        Dim PhoneSearch As String

        If txtCompany.Text <> "" Then
            ' LIKE without added wildcards matches the whole name, so "Acme" finds only "Acme"
            ' unless the user types % themselves.
            StrCriteria = StrCriteria & " AND ABookCompanyName LIKE '" & Functions.SQLFormat.Apostrophe(txtCompany.Text) & "'"
        End If

        If txtFirstName.Text <> "" Then
            ' CHARINDEX = 1 gives a prefix match: "Jo" matches "John" (found at position 1) but
            ' not "Bjorn" (position 2).
            StrCriteria = StrCriteria & " AND CHARINDEX('" & Functions.SQLFormat.Apostrophe(txtFirstName.Text) & "', ABookFirstName) = 1"
        End If

        If txtLastName.Text <> "" Then
            StrCriteria = StrCriteria & " AND CHARINDEX('" & Functions.SQLFormat.Apostrophe(txtLastName.Text) & "', ABookLastName) = 1"
        End If

        ' Digits only, so "(555) 123-4567" searches for "5551234567" against the unformatted phone
        ' view.
        If txtPhoneNumber.Text <> "" Then
            'strip punctuation & spaces out of phone number
            PhoneSearch = Functions.DataFormat.GetOnlyDigits(txtPhoneNumber.Text)

            ' CHARINDEX > 0 finds the digits anywhere in any of the 18 phone columns, so a partial
            ' number such as the last four digits also matches.
            StrCriteria = StrCriteria & "AND (CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneAssistant)) > 0 " & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneBusiness1)) > 0 " & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneBusiness2)) > 0 " & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneBusinessFax)) > 0 " & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneCallback)) > 0 " & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneCar)) > 0 " & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneCompany)) > 0 " & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneHome)) > 0 " & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneHome2)) > 0 " & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneISDN)) > 0" & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneMobile)) > 0" & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneOther)) > 0" & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneOtherFax)) > 0" & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhonePager)) > 0" & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhonePrimary)) > 0 " & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneRadio)) > 0 " & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneTelex)) > 0 " & _
                            " OR CHARINDEX('" & PhoneSearch & "', (uPN.uPhoneTTYTDD)) > 0 " & _
                            ") "
        End If

        If txtEmail.Text <> "" Then
            ' Email is an exact match against any of the three email columns.
            StrCriteria = StrCriteria & " AND (Email1 =  '" & Functions.SQLFormat.Apostrophe(txtEmail.Text) & "' " & _
                                "OR Email2 = '" & Functions.SQLFormat.Apostrophe(txtEmail.Text) & "' " & _
                                "OR Email3 = '" & Functions.SQLFormat.Apostrophe(txtEmail.Text) & "')"
        End If

        CreateCriteriaString = StrCriteria
    End Function

    ' searches with no criteria (= all contacts)
    Private Sub cmdBasicList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBasicList.Click
        TalneVioApp.MainForm.SetMouseCursorHourGlass()

        DupScanDone = False
        ClearFields()
        ContactsDataTable.Rows.Clear()
        ' InitializeControls must run before PopulateForm because it resets MainSQL to the
        ' unfiltered base query, dropping any earlier search criteria.
        InitializeControls()

        PopulateForm(MainSQL)
        TalneVioApp.MainForm.SetMouseCursorDefault()
    End Sub

    ''' <summary>
    ''' Clears the search boxes and the selection but leaves DupScanDone and the grid rows to the
    ''' caller.
    ''' </summary>
    Public Sub ClearFields()

        SelectedRecords = 0
        MainRecord = 0
        EntityType = ""

        txtCompany.Text = ""
        txtFirstName.Text = ""
        txtLastName.Text = ""
        txtPhoneNumber.Text = ""
        txtEmail.Text = ""

        ContactRecords.Clear()
    End Sub

    ''' <summary>
    ''' Returns True if at least one of the five criteria boxes has text.
    ''' </summary>
    Private Function ValidateSearch() As Boolean
        Dim ReturnType As Boolean = False

        If txtFirstName.Text <> "" Then
            ReturnType = True
        ElseIf txtLastName.Text <> "" Then
            ReturnType = True
        ElseIf txtCompany.Text <> "" Then
            ReturnType = True
        ElseIf txtPhoneNumber.Text <> "" Then
            ReturnType = True
        ElseIf txtEmail.Text <> "" Then
            ReturnType = True
        End If

        ValidateSearch = ReturnType
    End Function

    Private Sub gxDupContacts_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gxDupContacts.CellValueChanged
        ' Static so the flag survives between events; it stops the handler reacting to the cell
        ' value it resets itself.
        Static IsUpdating As Boolean

        If IsUpdating Then Exit Sub

        If e.Column.Key = "Duplicate" Then
            Dim intABookUniqueCode As Integer
            Dim strEntType As String
            Dim IsMain As Boolean
            Dim isUser As String

            dontaddrow = True
            ' Commits the check-box edit so the cell reads below see the new value; dontaddrow is
            ' raised only for the duration of this commit.
            gxDupContacts.UpdateData()
            dontaddrow = False

            If Functions.Misc.GetBooleanFromString(Functions.GridEx.GetSelectedCellValue(gxDupContacts, "Duplicate", True, False)) Then
                ' Counted before the rules run; the rejection path below takes it back off.
                SelectedRecords = SelectedRecords + 1

                'get type & main status
                strEntType = Functions.GridEx.GetSelectedCellValue(gxDupContacts, 3, True, True)
                ' By the query's column order, index 2 is Main and index 9 is Hidden_UserUC.
                IsMain = CBool(Functions.GridEx.GetSelectedCellValue(gxDupContacts, 2, True, True))
                isUser = Functions.GridEx.GetSelectedCellValue(gxDupContacts, 9, True, True)

                'enforce rules
                If strEntType <> EntityType And EntityType <> "" Or IsMain Or isUser <> "" Then
                    IsUpdating = True 'flag so no recursions into subs

                    ' Unticking here fires this handler again, and the IsUpdating flag makes that
                    ' nested call exit at once.
                    Functions.GridEx.SetSelectedCellValue(gxDupContacts, "Duplicate", "False", True, False)

                    IsUpdating = False

                    If IsMain Then
                        MsgBoxes.StandardWarning("You can't select same record as Main", "TalneVio")
                    End If

                    If strEntType <> EntityType And EntityType <> "" Then
                        MsgBoxes.StandardWarning("You can only work with contacts of the same type!", "TalneVio")
                    End If

                    If isUser <> "" Then
                        MsgBoxes.StandardWarning("User records can only be selected as Main", "TalneVio")
                    End If

                    SelectedRecords = SelectedRecords - 1

                    'move to the duplicate column for the active record
                    gxDupContacts.Col = gxDupContacts.RootTable.Columns("Duplicate").Position
                    Exit Sub
                End If

                'save selected record contact info
                intABookUniqueCode = Functions.GridEx.GetSelectedCellValue(gxDupContacts, 0, True, True)
                ' Loads the full contact so the merge form gets complete records rather than grid
                ' columns only.
                SaveSelectedRecord(intABookUniqueCode)
                ' The first accepted row fixes the type that all later Main and Duplicate picks
                ' must match.
                EntityType = strEntType

            Else
                intABookUniqueCode = Functions.GridEx.GetSelectedCellValue(gxDupContacts, 0, True, True)
                RemoveSelectedRecord(intABookUniqueCode)
                SelectedRecords = SelectedRecords - 1
                ' Clamped because an uncheck can follow a check that was never counted.
                If SelectedRecords < 0 Then SelectedRecords = 0

                ' Once neither a Main nor any Duplicate is left, the type constraint is lifted.
                If MainRecord = 0 And SelectedRecords = 0 Then
                    EntityType = ""
                End If
            End If

        End If

        If e.Column.Key = "Main" Then
            Dim strEntType As String
            Dim IsNotMain As Boolean

            dontaddrow = True
            gxDupContacts.UpdateData()
            dontaddrow = False

            If Functions.Misc.GetBooleanFromString(Functions.GridEx.GetSelectedCellValue(gxDupContacts, "Main", True, False)) Then
                'get type & main status
                strEntType = Functions.GridEx.GetSelectedCellValue(gxDupContacts, 3, True, True)
                ' Index 1 is the Duplicate column, so this flag is set when the row is already
                ' ticked as Duplicate, not when it is not Main.
                IsNotMain = CBool(Functions.GridEx.GetSelectedCellValue(gxDupContacts, 1, True, True))

                'enforce rules
                If MainRecord <> 0 Or strEntType <> EntityType And EntityType <> "" Or IsNotMain Then
                    IsUpdating = True 'flag so no recursions into subs

                    Functions.GridEx.SetSelectedCellValue(gxDupContacts, "Main", "False", True, False)

                    IsUpdating = False

                    If MainRecord <> 0 Then
                        MsgBoxes.StandardWarning("You can only select 1 Main record to work with!", "TalneVio")
                    End If

                    If IsNotMain Then
                        MsgBoxes.StandardWarning("You can't select same record as Main", "TalneVio")
                    End If

                    If strEntType <> EntityType And EntityType <> "" Then
                        MsgBoxes.StandardWarning("You can only work with contacts of the same type!", "TalneVio")
                    End If

                    'move to the main column for the active record
                    gxDupContacts.Col = gxDupContacts.RootTable.Columns("Main").Position

                    Exit Sub
                End If

                ' Stores the row's unique code, column 0.
                MainRecord = Functions.GridEx.GetSelectedCellValue(gxDupContacts, 0, True, True)

                EntityType = strEntType

            Else
                ' Only one row can hold Main, so unticking any Main clears it.
                MainRecord = 0

                If MainRecord = 0 And SelectedRecords = 0 Then
                    EntityType = ""
                End If
            End If

        End If
    End Sub

    Private Sub SaveSelectedRecord(ByVal ContactUC As Integer)
        ' Local variable that hides the field of the same name; the field is not touched here.
        Dim mContact As ZallaLix.clsAddressBook
        mContact = objContacts.GetContactInfo(ContactUC)

        ContactRecords.Add(mContact)
    End Sub

    ''' <summary>
    ''' Removes only the first contact whose UniqueCode matches; if none matches, nothing changes.
    ''' </summary>
    Private Sub RemoveSelectedRecord(ByVal ContactUC As Integer)
        If ContactRecords.Count > 0 Then 'if nothing to remove..
            For X As Integer = 0 To ContactRecords.Count - 1
                If ContactRecords.Item(X).UniqueCode = ContactUC Then
                    ' Exits right after removing because the collection shrank, and continuing
                    ' would shift the indices the loop relies on.
                    ContactRecords.Remove(ContactRecords.Item(X))
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Private Sub cmdProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcess.Click
        If MainRecord = 0 Then
            MsgBoxes.StandardMissingInfo("You have not selected a Main Contact to work with!")
            Exit Sub
        End If

        ' The Main contact is loaded before the Duplicate count is checked, so it is fetched even
        ' when the next check stops the process.
        MainContact = objContacts.GetContactInfo(MainRecord)

        If SelectedRecords < 1 Then
            MsgBoxes.StandardWarning("You did not select contacts to merge with!", "TalneVio")
            Exit Sub
        End If

        Dim form As New DuplicateContact
        ' Passes this form along with the full selection state; EntityType is the type every
        ' selected record shares.
        form.OpenForm(Me, MainContact, ContactRecords, EntityType, DupScanDone)

    End Sub

    Private Sub cmdDuplicateScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDuplicateScan.Click
        ProcessDupScan()
    End Sub

    ''' <summary>
    ''' Public so other code can start a scan; it resets the search boxes, selection and grid before
    ''' loading.
    ''' </summary>
    Public Sub ProcessDupScan()
        Dim ds As DataSet
        ' A new local business object that hides the form's field for this scan.
        Dim objContacts As New SRBusinessLogic.SRBLAddressBook
        TalneVioApp.MainForm.SetMouseCursorHourGlass()

        ClearFields()
        ContactsDataTable.Rows.Clear()

        ' Runs again so the grid schema and MainSQL are rebuilt before the scan rows arrive.
        InitializeControls()

        ds = objContacts.DuplicateContactScan()
        ' Calls LoadGridex directly instead of PopulateForm, because PopulateForm would run SQL
        ' and reset DupScanDone.
        LoadGridex(ds)
        ' Set only after the rows are loaded, so the flag is True only while the grid shows scan
        ' results.
        DupScanDone = True

        TalneVioApp.MainForm.SetMouseCursorDefault()
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub cmdExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportToExcel.Click
        TalneVioApp.MainForm.SetMouseCursorHourGlass()
        ' Exports the grid as currently shown, including its check-box columns.
        MicrosoftOffice._Excel.ExportGridExToExcel(gxDupContacts, "", True, "", "", False)
        TalneVioApp.MainForm.SetMouseCursorDefault()
    End Sub
End Class
