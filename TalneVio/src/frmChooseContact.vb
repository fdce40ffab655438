' A dialog that lets the user move address-book entries from an available list into a chosen list,
' with a cap on how many can be chosen. OpenChooseFormWithSearch builds a base query (HoldSQL)
' from the software level, security right, team settings and caller options. CreateFullDataSet
' then adds a filter and ordering to fill FullDataSet for the left grid. The caller's own
' DataTable is bound to the right grid, so every move edits the caller's table directly. Each add
' or remove runs through a Move routine and then UpdateCountAfterAddRemove, which re-checks the
' buttons against Limit. A filter change rebuilds FullDataSet from HoldSQL and strips out the rows
' already chosen.
Imports TalneVio.[Global]

Public Class frmChooseContact

    ''' <summary>
    ''' Rows still available to choose, bound to gexAll. Each requery replaces it with a new
    ''' DataTable object, so the grid must be rebound after that.
    ''' </summary>
    Dim FullDataSet As DataTable
    ''' <summary>
    ''' Holds the same DataTable reference the caller passed in, bound to gexChosen. Rows moved here
    ''' are what the caller reads after the dialog closes.
    ''' </summary>
    Dim ChosenDataset As DataTable
    ''' <summary>
    ''' Maximum number of chosen rows. 0 means no cap, and 1 switches the form to a single toggle
    ''' button.
    ''' </summary>
    Dim Limit As Long
    ''' <summary>
    ''' Declared without a type, so it is an Object holding the Boolean from pDisableRemoveButtons.
    ''' </summary>
    Dim DisableRemoveButtons

    Dim QuickSearchText As String
    ''' <summary>
    ''' True while cmbContactTypes is being filled, so its SelectedIndexChanged handler does not
    ''' requery during loading.
    ''' </summary>
    Private LoadingCombos As Boolean
    ''' <summary>
    ''' SELECT, FROM and WHERE with no filter and no ORDER BY. Every requery appends to it, so it
    ''' must end inside an open WHERE clause.
    ''' </summary>
    Private HoldSQL As String
    ''' <summary>
    ''' The last filter given to CreateFullDataSet, reused when a newly added contact forces a
    ''' requery.
    ''' </summary>
    Private CurrentFilter As String
    ''' <summary>
    ''' Nothing (the enum's zero value) means no class-type restriction. In that case the
    ''' contact-type combo is shown instead of the two option buttons.
    ''' </summary>
    Private ClassTypeUC As Global.FenriLio.Enums.eABookClassTypes
    ''' <summary>
    ''' Team code for team mode, -1 when the form is not in team mode.
    ''' </summary>
    Private mteamUC As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Builds the query, configures the controls, binds both grids, removes already chosen rows
    ''' from the available list and then hands the form to the main form for display. If the query
    ''' returns nothing, even after falling back to show-all, it only shows a message and returns
    ''' without displaying the form. The chosen table is never changed in that case.
    ''' </summary>
    Public Function OpenChooseFormWithSearch(ByRef pChosenDataSet As DataTable, _
                                            ByVal KeyColumnName As String, _
                                            ByVal Limit As Long, _
                                            ByVal Title As String, _
                                            ByVal ShowHeaders As Boolean, _
                                            Optional ByVal viewcheckbox As Boolean = False, _
                                            Optional ByVal checkboxcaption As String = "", _
                                            Optional ByVal checkboxfilter As String = "", _
                                            Optional ByVal defaultcheckboxchecked As Boolean = False, _
                                            Optional ByVal AddAlls As Boolean = False, _
                                            Optional ByVal pDisableRemoveButtons As Boolean = False, _
                                            Optional ByVal Notes As String = "", _
                                            Optional ByVal filter As String = "", _
                                            Optional ByVal AdditionalFields As String = "", _
                                            Optional ByVal where As String = "", _
                                            Optional ByVal ForContactClassTypeUC As Global.FenriLio.Enums.eABookClassTypes = Nothing, _
                                            Optional ByVal IncludeCurrentUser As Boolean = True, _
                                            Optional ByVal usersonly As Boolean = False, _
                                            Optional ByVal IncludeLeads As Boolean = False, _
                                            Optional ByVal teamuc As Integer = -1, _
                                            Optional ByVal AdditionalJoin As String = "", _
                                            Optional ByVal HideNewContactBtn As Boolean = False)

        Dim SQL As String
        Dim FromSQL As String
        Dim AdditionalJoin2 As String
        Dim JoinSQL As String
        Dim i As Integer

        Dim myUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        ' JoinSQL starts with AND so it can follow the WHERE that is built later. Without leads,
        ' only entries whose status type is 'Contact' remain.
        If Not IncludeLeads Then
            AdditionalJoin2 = " INNER JOIN tblStatus STA ON tblAddressBook.ABookStatusUC_FK = STA.StatusUC"
            JoinSQL = " AND STA.StatusType = 'Contact'"
        Else
            AdditionalJoin2 = ""
            JoinSQL = ""
        End If

        ' Both settings are compared with the string "True". Admins skip team filtering. Other
        ' users are limited to entries related to a team in MyTeams, which is inserted as-is
        ' inside IN(), so it must be a comma-separated list.
        If Global.ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" Then
            If Global.ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then
                If Global.FenriLio.PublicVariables.IAmISAdmin Then

                Else
                    AdditionalJoin2 = AdditionalJoin2 & " INNER JOIN dbo.tblABookRelatedTeam ABRT ON ABRT.ABookUniqueCode_FK = tblAddressBook.ABookUniqueCode "
                    JoinSQL = JoinSQL & " AND ABRT.TeamUC_FK IN (" & Global.FenriLio.PublicVariables.MyTeams & ") "
                End If
            End If
        End If
        ' Column order matters. Column 0 is the key used by FindMatchingRow and the Move routines,
        ' and column 1 is the Display text used as the search column. AdditionalFields is appended
        ' directly after, so it must start with a comma.
        SQL = "SELECT DISTINCT tblAddressBook.ABookUniqueCode AS HiddenValue, tblAddressBook.ABookFileAs AS Display"
        ' Basic level, or holding the view-others right, sees every non-deleted entry. Higher
        ' levels without that right take the ElseIf branch and are limited by privacy and related
        ' users.
        If Global.ZallaLix.clsSYSATRAGlobal.SoftwareLevel = Global.FenriLio.Enums.eSoftwareLevel.eBasic OrElse myUserSecurity.HasSecurityRight(Global.ZallaLix.clsSYSATRAGlobal.dsSecurityRights, Global.FenriLio.Enums.eSecurityRight.eViewContactsOfOthers) Then
            ' usersonly uses an INNER JOIN, so only entries with a user-security row appear.
            ' Otherwise a LEFT OUTER JOIN keeps every contact.
            If usersonly Then
                FromSQL = "FROM tblAddressBook INNER JOIN tblUserSecurity ON tblAddressBook.ABookUniqueCode = tblUserSecurity.ABookUniqueCode_FK LEFT JOIN tblABookEntryTypeDetail ON tblAddressBook.ABookUniqueCode = tblABookEntryTypeDetail.ABookUniqueCode_FK LEFT JOIN tblABookEntryType ON tblABookEntryTypeDetail.ABookEntryTypeUC_FK = tblABookEntryType.ABookEntryTypeUC" & AdditionalJoin2
            Else
                FromSQL = "FROM tblAddressBook LEFT OUTER JOIN tblUserSecurity ON tblAddressBook.ABookUniqueCode = tblUserSecurity.ABookUniqueCode_FK LEFT JOIN tblABookEntryTypeDetail ON tblAddressBook.ABookUniqueCode = tblABookEntryTypeDetail.ABookUniqueCode_FK LEFT JOIN tblABookEntryType ON tblABookEntryTypeDetail.ABookEntryTypeUC_FK = tblABookEntryType.ABookEntryTypeUC" & AdditionalJoin2
            End If
            If AdditionalJoin <> "" Then
                FromSQL = FromSQL & AdditionalJoin & " "
            End If
            ' COALESCE turns a missing user row into '', so contacts with no login still pass the
            ' inequality with the current user's ID.
            If IncludeCurrentUser = False Then
                FromSQL = FromSQL & " WHERE (COALESCE (tblUserSecurity.UserID, '') <>  '" & Global.FenriLio.PublicVariables.CurrentUserID & "') AND tblAddressBook.ABookDeleted = 0" & JoinSQL
            Else
                FromSQL = FromSQL & " WHERE tblAddressBook.ABookDeleted = 0" & JoinSQL
            End If
            If usersonly Then
                FromSQL = FromSQL & " AND tblUserSecurity.Deleted = 0"
            End If
        ElseIf Global.ZallaLix.clsSYSATRAGlobal.SoftwareLevel > Global.FenriLio.Enums.eSoftwareLevel.eBasic Then
            If usersonly Then
                FromSQL = FromSQL & "FROM tblAddressBook INNER JOIN tblUserSecurity ON tblAddressBook.ABookUniqueCode = tblUserSecurity.ABookUniqueCode_FK LEFT JOIN tblABookEntryTypeDetail ON tblAddressBook.ABookUniqueCode = tblABookEntryTypeDetail.ABookUniqueCode_FK LEFT JOIN tblABookEntryType ON tblABookEntryTypeDetail.ABookEntryTypeUC_FK = tblABookEntryType.ABookEntryTypeUC" & AdditionalJoin2
                If AdditionalJoin <> "" Then
                    FromSQL = FromSQL & AdditionalJoin & " "
                End If
                FromSQL = FromSQL & " WHERE tblAddressBook.ABookDeleted = 0 AND tblUserSecurity.Deleted = 0 " & JoinSQL
            Else
                FromSQL = "FROM tblAddressBook LEFT OUTER JOIN tblUserSecurity ON tblAddressBook.ABookUniqueCode = tblUserSecurity.ABookUniqueCode_FK LEFT JOIN tblABookRelatedUsers ABRU ON tblAddressBook.ABookUniqueCode = ABRU.ABookUC_FK LEFT JOIN tblABookEntryTypeDetail ON tblAddressBook.ABookUniqueCode = tblABookEntryTypeDetail.ABookUniqueCode_FK LEFT JOIN tblABookEntryType ON tblABookEntryTypeDetail.ABookEntryTypeUC_FK = tblABookEntryType.ABookEntryTypeUC" & AdditionalJoin2
                If AdditionalJoin <> "" Then
                    FromSQL = FromSQL & AdditionalJoin & " "
                End If
                ' An entry is visible if it is not private, or if one of its related users is
                ' among the IDs in IdsForAllContactsLists. That list is split on commas by the
                ' database function uft_GLB_Str2Tbl.
                FromSQL = FromSQL & " WHERE tblAddressBook.ABookDeleted = 0 AND ( ABRU.UserID_FK IN (SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & Global.FenriLio.PublicVariables.IdsForAllContactsLists & "', ',')) OR tblAddressBook.ABookIsPrivate = 0)" & JoinSQL
            End If
            If IncludeCurrentUser = False Then
                FromSQL = FromSQL & " AND (COALESCE (tblUserSecurity.UserID, '') <>  '" & Global.FenriLio.PublicVariables.CurrentUserID & "')"
            End If
        End If
        ' The caller's where text is joined with AND, which relies on the WHERE already written
        ' into FromSQL.
        If AdditionalFields <> "" Then
            HoldSQL = SQL & AdditionalFields & " " & FromSQL
        Else
            HoldSQL = SQL & " " & FromSQL
        End If
        If where <> "" Then
            HoldSQL = HoldSQL & " AND " & where
        End If
        ClassTypeUC = ForContactClassTypeUC

        ' Comparing an enum with Nothing compares it with 0, so a class type whose value is 0 also
        ' takes this branch.
        If ForContactClassTypeUC = Nothing Then
            lblFilterBy.Visible = True
            cmbContactTypes.Visible = True
            optShowAllContacts.Visible = False
            optShowOnlyClassType.Visible = False
        Else
            lblFilterBy.Visible = False
            cmbContactTypes.Visible = False
            optShowAllContacts.Visible = True
            optShowOnlyClassType.Text = "Show only '" & Global.FenriLio.Enums.GetABookClassTypeNameFromEnum(ForContactClassTypeUC) & "'"
            ' This replaces whatever filter the caller passed. The class-type restriction becomes
            ' the initial filter, and the "show only" option starts checked.
            filter = " AND tblABookEntryType.ABookClassTypeUC_FK = " & CInt(ForContactClassTypeUC)
            optShowOnlyClassType.Checked = True
            optShowOnlyClassType.Visible = True
        End If

        mteamUC = teamuc
        ' Team mode takes priority over the class-type setup and replaces filter again. For
        ' example, with mteamUC = 5 it keeps users that are on team 5 or on no team, because
        ' anyone on a team other than 5 is excluded.
        If mteamUC > -1 Then
            lblFilterBy.Visible = False
            cmbContactTypes.Visible = False
            optShowAllContacts.Visible = True
            optShowAllContacts.Text = "All users"
            optShowOnlyClassType.Text = "Users not on a team"
            filter = " AND UserID NOT IN (SELECT DISTINCT UserID_FK FROM tblTeamMembers WHERE TeamUC_FK <> " & mteamUC & ") "
            optShowOnlyClassType.Checked = True
            optShowOnlyClassType.Visible = True
            cmdAddNewContact.Visible = False
        End If

        ' No copy is made here, so later additions and removals land in the caller's table.
        ChosenDataset = pChosenDataSet

        FullDataSet = CreateFullDataSet(HoldSQL, filter)

        ' The count label is shown only when the new-contact button is hidden. The button is
        ' otherwise offered only outside team mode.
        If HideNewContactBtn Then
            lblNumContacts.Text = FullDataSet.Rows.Count & " contact(s)"
            cmdAddNewContact.Visible = False
        Else
            lblNumContacts.Visible = False
            cmdAddNewContact.Visible = mteamUC < 0
        End If


        Me.Limit = Limit
        DisableRemoveButtons = pDisableRemoveButtons
        ' Both grids take their columns from the bound tables. The width loop below indexes
        ' gexChosen by the same column number, so the chosen table needs at least as many columns
        ' as the query returns.
        gexAll.SetDataBinding(FullDataSet, "")
        gexAll.RetrieveStructure()
        gexChosen.SetDataBinding(ChosenDataset, "")
        gexChosen.RetrieveStructure()

        ' When the restricted view is empty, checking "show all" fires
        ' optShowAllContacts_CheckedChanged. That handler requeries without restriction and
        ' replaces FullDataSet before the empty check below.
        If FullDataSet.Rows.Count = 0 And (Not ClassTypeUC = Nothing Or teamuc > -1) Then
            optShowAllContacts.Checked = True
        End If

        If FullDataSet.Rows.Count = 0 Then
            MsgBox("No items entered to choose from!", vbExclamation, "Can not choose")
            Exit Function
        End If

        ' Each column is first stretched to the grid width, then key columns are hidden. A caption
        ' starting with "Hidden" or "hidden", or equal to VALUE in any case, is hidden, so
        ' "HiddenValue" disappears and "Display" stays.
        For i = 0 To gexAll.RootTable.Columns.Count - 1
            gexAll.RootTable.Columns(i).Width = gexAll.Width
            gexChosen.RootTable.Columns(i).Width = gexChosen.Width
            If FullDataSet.Columns(i).Caption Like "Hidden*" Or FullDataSet.Columns(i).Caption Like "hidden*" Or UCase(FullDataSet.Columns(i).Caption) Like "VALUE" Then
                gexAll.RootTable.Columns(i).Visible = False
                gexChosen.RootTable.Columns(i).Visible = False
                gexAll.RootTable.Columns(i).Width = 0
                gexChosen.RootTable.Columns(i).Width = 0
            End If
        Next

        SyncDataTables(FullDataSet, ChosenDataset)

        lblTitle.Text = Title
        If Notes = "" Then
            lblNote.Text = ""
        Else
            lblNote.Text = "Note: " & Notes
        End If

        ' With Limit 1 a single button toggles between add and remove, and the add-all and
        ' remove-all buttons are never offered.
        If Limit = 1 Then
            cmdAdd.Visible = False
            cmdRemove.Visible = False
            cmdAddOrRemove.Visible = True

            cmdAddAll.Visible = False
            cmdRemoveAll.Visible = False
        Else
            cmdAdd.Visible = True
            cmdRemove.Visible = True
            cmdAddOrRemove.Visible = False

            If AddAlls Then
                cmdAddAll.Visible = True
                cmdRemoveAll.Visible = True
            Else
                cmdAddAll.Visible = False
                cmdRemoveAll.Visible = False
            End If
        End If

        If usersonly Then
            If Limit = 1 Then
                Me.Text = "Choose User"
            Else
                Me.Text = "Choose Users"
            End If
        Else
            If Limit = 1 Then
                Me.Text = "Choose Contact"
            Else
                Me.Text = "Choose Contacts"
            End If
        End If

        TalneVioApp.MainForm.DisplayDialogForm(Me)

    End Function


    ''' <summary>
    ''' For each chosen row, it removes from the available table every row whose key in column 0
    ''' matches, looping until FindMatchingRow returns -1. For example, if key 42 sits at indexes 3
    ''' and 7, index 7 is removed first, then 3, and then the search returns -1. It finishes by
    ''' refreshing the button states.
    ''' </summary>
    Private Sub SyncDataTables(ByVal fullds As DataTable, ByVal chosends As DataTable)
        Dim Counter As Long
        Dim SrcRow As Long
        For Counter = 0 To chosends.Rows.Count - 1
            SrcRow = FindMatchingRow(fullds, chosends.Rows(CInt(Counter))(0))
            If SrcRow <> -1 Then fullds.Rows.RemoveAt(CInt(SrcRow))
            Do Until SrcRow = -1
                SrcRow = FindMatchingRow(fullds, chosends.Rows(CInt(Counter))(0))
                If SrcRow <> -1 Then fullds.Rows.RemoveAt(CInt(SrcRow))
            Loop
        Next

        UpdateCountAfterAddRemove()

    End Sub

    ''' <summary>
    ''' A linear scan that keeps overwriting res, so it returns the last matching index, or -1 when
    ''' nothing matches. The key is converted to String on the call and compared with each row's
    ''' column 0.
    ''' </summary>
    Private Shared Function FindMatchingRow(ByVal ds As DataTable, ByVal text As String) As Long
        Dim res As Long = -1
        Dim i As Long
        For i = 0 To ds.Rows.Count - 1
            If ds.Rows(CInt(i))(0) = text Then
                res = i
            End If
        Next
        Return res

    End Function

    ''' <summary>
    ''' Sets up both grids for incremental search on column 1, the Display column. This relies on
    ''' RetrieveStructure having already run in OpenChooseFormWithSearch. The combo is filled under
    ''' the LoadingCombos guard.
    ''' </summary>
    Private Sub frmChooseContact_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        gexAll.GroupByBoxVisible = False
        gexAll.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        gexAll.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        gexAll.SearchColumn = gexAll.RootTable.Columns(1)
        gexAll.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.BeginWith

        gexChosen.GroupByBoxVisible = False
        gexChosen.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        gexChosen.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        gexChosen.SearchColumn = gexChosen.RootTable.Columns(1)
        gexChosen.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.BeginWith

        PopulateCombos()


        QuickSearchText = ""
        Functions.Display.CenterForm(Me)

    End Sub

    ''' <summary>
    ''' Lists every entry type and appends a blank row through UNION ALL. Choosing that blank row
    ''' clears the type restriction in cmbContactTypes_SelectedIndexChanged.
    ''' </summary>
    Private Sub PopulateCombos()
        LoadingCombos = True

        Dim sql As String
        sql = "SELECT ABookEntryTypeUC as Value, ABookEntryTypeDescription as Display FROM tblABookEntryType "

        Dim unionselect As String
        unionselect = " UNION ALL SELECT '' AS Value, '' as Description ORDER BY Value"
        sql = sql & " " & unionselect
        Functions.ComboBox.FillComboboxWithSql(Me.cmbContactTypes, sql, True, False)

        LoadingCombos = False
    End Sub


    ''' <summary>
    ''' Always takes row 0, copies it by column position into a new row of the target and deletes
    ''' it, until the source is empty. The target must have the same column order and at least as
    ''' many columns.
    ''' </summary>
    Private Sub MoveAllRowsFromDataSetToDataSet(ByRef fromds As DataTable, ByRef tods As DataTable)
        Dim SrcRow As DataRow
        Dim DestRow As DataRow
        Dim colcount As Integer
        Dim i As Integer
        If fromds.Rows.Count > 0 Then
            Do
                SrcRow = fromds.Rows(0)
                DestRow = CType(tods.NewRow(), DataRow)
                colcount = fromds.Columns.Count - 1
                For i = 0 To colcount
                    DestRow(i) = SrcRow(i)
                Next
                tods.Rows.Add(DestRow)
                fromds.Rows.RemoveAt(0)
            Loop Until fromds.Rows.Count = 0
        End If
    End Sub

    ''' <summary>
    ''' Moves one row the same way as MoveAllRowsFromDataSetToDataSet. index is a position in the
    ''' DataTable, so callers pass the grid row's RowIndex.
    ''' </summary>
    Private Sub MoveRowFromDataSetToDataSet(ByRef fromds As DataTable, ByRef tods As DataTable, ByVal index As Long)
        Dim SrcRow As DataRow
        Dim DestRow As DataRow
        Dim colcount As Integer
        Dim i As Integer
        SrcRow = fromds.Rows(CInt(index))
        DestRow = CType(tods.NewRow(), DataRow)
        colcount = fromds.Columns.Count - 1

        For i = 0 To colcount
            DestRow(i) = SrcRow(i)
        Next
        tods.Rows.Add(DestRow)
        fromds.Rows.RemoveAt(CInt(index))
    End Sub

    Private Sub UpdateCountAfterAddRemove()
        ' With Limit 1, once a row is chosen the toggle shows "<-" so its next click removes.
        cmdAddOrRemove.Text = CStr(IIf(Limit = 1 And gexChosen.RowCount > 0, "<-", "->"))
        cmdAdd.Enabled = gexAll.RowCount > 0
        cmdAddAll.Enabled = cmdAdd.Enabled
        If DisableRemoveButtons Then
            cmdRemove.Enabled = False
            cmdRemoveAll.Enabled = False
        Else
            cmdRemove.Enabled = gexChosen.RowCount > 0
            cmdRemoveAll.Enabled = cmdRemove.Enabled
        End If

        ' Add is disabled once the chosen count reaches Limit, and Add All when moving every
        ' available row would go past it. Limit 0 never disables them.
        If Limit <> 0 And gexChosen.RowCount >= Limit Then
            cmdAdd.Enabled = False
        End If
        ' For example, Limit 3 with 1 chosen and 4 available gives 1 + 4 = 5, which is more than
        ' 3, so Add All is disabled while Add stays enabled because 1 < 3.
        If Limit <> 0 And gexChosen.RowCount + gexAll.RowCount > Limit Then
            cmdAddAll.Enabled = False
        End If

        ' Clears the search highlight, so gexAll_FormattingRow stops bolding and the next search
        ' re-selects even the same row.
        selectedindex = -1

        ' Selects the first row in each grid. gexChosen is selected last, so focus ends there
        ' whenever it has rows.
        If gexAll.RowCount > 0 Then
            gexAll.SelectedItems.Clear()
            gexAll.SelectedItems.Add(0)
            gexAll.SelectCurrentCellText()
            gexAll.Select()
        End If

        If gexChosen.RowCount > 0 Then
            gexChosen.SelectedItems.Clear()
            gexChosen.SelectedItems.Add(0)
            gexChosen.SelectCurrentCellText()
            gexChosen.Select()
        End If

        gexAll.SearchColumn = gexAll.RootTable.Columns(1)
        gexAll.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.BeginWith
        gexChosen.SearchColumn = gexChosen.RootTable.Columns(1)
        gexChosen.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.BeginWith
    End Sub

    ''' <summary>
    ''' The button's text decides the direction. When removal is disabled, a click on "&lt;-" does
    ''' nothing.
    ''' </summary>
    Private Sub cmdAddOrRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddOrRemove.Click
        If cmdAddOrRemove.Text = "->" Then
            cmdAdd_Click(sender, e)
            cmdAddOrRemove.Text = "<-"
        ElseIf Not DisableRemoveButtons Then
            cmdRemove_Click(sender, e)
            cmdAddOrRemove.Text = "->"
        End If
    End Sub

    ''' <summary>
    ''' Moves every available row into the chosen table, whatever the Limit. The button itself is
    ''' disabled whenever that would exceed the cap.
    ''' </summary>
    Private Sub cmdAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAll.Click
        MoveAllRowsFromDataSetToDataSet(FullDataSet, ChosenDataset)
        UpdateCountAfterAddRemove()

    End Sub

    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        MoveAllRowsFromDataSetToDataSet(ChosenDataset, FullDataSet)
        UpdateCountAfterAddRemove()

    End Sub

    ''' <summary>
    ''' Uses the current grid row's RowIndex as the DataTable position, which assumes the grid shows
    ''' rows in table order.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim index As Long
        index = gexAll.GetRow.RowIndex

        MoveRowFromDataSetToDataSet(FullDataSet, ChosenDataset, index)
        UpdateCountAfterAddRemove()
    End Sub

    ''' <summary>
    ''' Removing puts the row back at the end of the available table, not at its sorted place.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim index As Long
        index = gexChosen.GetRow.RowIndex
        MoveRowFromDataSetToDataSet(ChosenDataset, FullDataSet, index)
        UpdateCountAfterAddRemove()

    End Sub

    ''' <summary>
    ''' Nothing needs copying back, because the chosen rows already live in the caller's table.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Me.Close()
        Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds the available list from HoldSQL alone, so any class-type or team filter is dropped.
    ''' A chosen type adds a subquery on the entry-type detail table. Any chosen keys are excluded
    ''' with NOT IN, so SyncDataTables is not needed on this path.
    ''' </summary>
    Private Sub cmbContactTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbContactTypes.SelectedIndexChanged
        Dim filter As String
        If LoadingCombos = False Then
            Dim rowcount As Integer
            Dim ChosenHiddenValues As String


            '>>> update filter
            Dim NewSQL As String
            NewSQL = HoldSQL
            If cmbContactTypes.SelectedValue <> "" Then
                filter = " AND tblAddressBook.ABookUniqueCode IN (SELECT ABookUniqueCode_FK FROM tblABookEntryTypeDetail WHERE ABookEntryTypeUC_FK = '" & Functions.ComboBox.GetComboSelectionValue(cmbContactTypes) & "')"

                If ChosenDataset.Rows.Count > 0 Then
                    rowcount = 0
                    ChosenHiddenValues = ""
                    Do Until rowcount = ChosenDataset.Rows.Count
                        ' Builds a raw comma list of keys, such as keys 12 and 40 giving "NOT IN
                        ' (12, 40)". The keys are inserted unquoted, so they must be numeric.
                        ChosenHiddenValues = ChosenHiddenValues & CStr(IIf(ChosenHiddenValues <> "", ", ", "")) & ChosenDataset.Rows(rowcount)(0)
                        rowcount = rowcount + 1
                    Loop
                    filter = filter & " AND tblAddressBook.ABookUniqueCode NOT IN (" & ChosenHiddenValues & ")"
                End If
            ElseIf ChosenDataset.Rows.Count > 0 Then
                rowcount = 0
                ChosenHiddenValues = ""
                Do Until rowcount = ChosenDataset.Rows.Count
                    ChosenHiddenValues = ChosenHiddenValues & CStr(IIf(ChosenHiddenValues <> "", ", ", "")) & ChosenDataset.Rows(rowcount)(0)
                    rowcount = rowcount + 1
                Loop
                filter = filter & " AND tblAddressBook.ABookUniqueCode NOT IN (" & ChosenHiddenValues & ")"
            Else
                filter = ""
            End If
            FullDataSet = CreateFullDataSet(NewSQL, filter)

            If FullDataSet.Rows.Count = 0 Then
                Global.TalneVio.[Global].MsgBoxes.StandardError("No contacts match your criteria", "TalneVio")
            End If

            ' A new DataTable was created, so the grid is filled again rather than relying on the
            ' earlier binding.
            Functions.GridEx.FillGridExWithDataTable(Me.gexAll, Me.FullDataSet, False, False, True, False, False, False)

            UpdateCountAfterAddRemove()

            CurrentFilter = filter
        End If
    End Sub


    ''' <summary>
    ''' Appends the filter and a fixed ORDER BY to a copy of the SQL and records the filter. For
    ''' example, "... WHERE tblAddressBook.ABookDeleted = 0" with filter " AND X" becomes "... = 0
    ''' AND X ORDER BY tblAddressBook.ABookFileAs". A filter must therefore start with a space and
    ''' AND.
    ''' </summary>
    Private Function CreateFullDataSet(ByVal sql As String, ByVal filter As String) As DataTable
        CurrentFilter = filter

        If filter <> "" Then
            sql = sql & filter
        End If

        sql = sql & " ORDER BY tblAddressBook.ABookFileAs"

        Return Functions.Data.GetDataTable(sql, False)
    End Function

    Private Sub frmChooseContact_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

    End Sub

    Private Sub frmChooseContact_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

    End Sub

    ''' <summary>
    ''' Goes through cmdAdd_Click only when Add is enabled, so a double-click respects Limit.
    ''' </summary>
    Private Sub gexAll_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexAll.DoubleClick
        If cmdAdd.Enabled Then
            cmdAdd_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub gexChosen_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexChosen.DoubleClick
        If cmdRemove.Enabled Then
            cmdRemove_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' A key above 0 from AddNewContactFromChooseForm means a contact was created. The list is
    ''' requeried, and if the current filter hides the new entry, " OR ABookUniqueCode = key" is
    ''' appended. Because AND binds tighter than OR, the new row then matches regardless of the
    ''' other conditions. After rebinding and resyncing, the new entry is moved straight into the
    ''' chosen list.
    ''' </summary>
    Private Sub cmdAddNewContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddNewContact.Click
        Dim abukundo As Integer
        abukundo = ContactForm.AddNewContactFromChooseForm()

        If abukundo > 0 Then

            FullDataSet = CreateFullDataSet(HoldSQL, CurrentFilter)
            If Functions.Data.FindInDataTableGetIndex(FullDataSet, "HiddenValue", abukundo.ToString, -1L) < 0 Then
                FullDataSet = CreateFullDataSet(HoldSQL, CurrentFilter & " OR ABookUniqueCode = " & abukundo.ToString)
            End If
            Functions.GridEx.FillGridExWithDataTable(Me.gexAll, Me.FullDataSet, False, False, True, False, False, False)
            SyncDataTables(Me.FullDataSet, Me.ChosenDataset)

            Dim rindex As Integer
            ' The index is looked up again after SyncDataTables, because removing chosen rows
            ' shifts positions.
            rindex = CType(Functions.Data.FindInDataTableGetIndex(FullDataSet, "HiddenValue", abukundo.ToString, -1L), Integer)
            If rindex >= 0 Then
                MoveRowFromDataSetToDataSet(FullDataSet, ChosenDataset, Functions.Data.FindInDataTableGetIndex(FullDataSet, "HiddenValue", abukundo.ToString, -1L))
            End If

            UpdateCountAfterAddRemove()

        End If


    End Sub

    ''' <summary>
    ''' Checked means no restriction. Unchecked reapplies the team filter or the class-type filter,
    ''' exactly as OpenChooseFormWithSearch built them.
    ''' </summary>
    Private Sub optShowAllContacts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optShowAllContacts.CheckedChanged
        Dim filter As String
        If optShowAllContacts.Checked Then
            filter = ""
        Else
            If mteamUC > -1 Then
                filter = " AND UserID NOT IN (SELECT DISTINCT UserID_FK FROM tblTeamMembers WHERE TeamUC_FK <> " & mteamUC & ") "
            Else
                filter = " AND tblABookEntryType.ABookClassTypeUC_FK = " & CInt(ClassTypeUC)
            End If
        End If
        FullDataSet = CreateFullDataSet(HoldSQL, filter)
        Functions.GridEx.FillGridExWithDataTable(Me.gexAll, Me.FullDataSet, False, False, True, False, False, False)
        ' Unlike the combo path, this query does not exclude chosen keys, so they are removed
        ' here.
        SyncDataTables(Me.FullDataSet, Me.ChosenDataset)
    End Sub
    ''' <summary>
    ''' Index of the row last selected by the search box, or -1 when there is none. While it is 0 or
    ''' more, gexAll_FormattingRow keeps bolding the selected cell.
    ''' </summary>
    Dim selectedindex As Long = -1

    ''' <summary>
    ''' Looks up the trimmed search text in the Display column. It moves the selection, bolds the
    ''' cell and scrolls into view only when a match is found that differs from the last one.
    ''' </summary>
    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        Dim rowstyle As New Janus.Windows.GridEX.GridEXFormatStyle
        Dim newindex As Long
        newindex = Functions.GridEx.FindInGridexGetIndex(gexAll, "Display", Trim(txtSearch.Text), -1, True)

        If newindex > -1 AndAlso newindex <> selectedindex Then
            Functions.GridEx.SetSelectedCellBold(gexAll, "Display", True, False)
            gexAll.Row = CType(newindex, Integer)
            gexAll.SelectedItems.Clear()
            gexAll.SelectedItems.Add(CType(newindex, Integer))
            selectedindex = newindex
            Application.DoEvents()
            gexAll.Refresh()
            Application.DoEvents()
            gexAll.Refresh()
            gexAll.EnsureVisible(CType(newindex, Integer))
        End If
    End Sub

    ''' <summary>
    ''' Re-applies the bold selected cell each time rows are formatted, but only while a search
    ''' selection exists.
    ''' </summary>
    Private Sub gexAll_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles gexAll.FormattingRow
        If selectedindex >= 0 Then
            Functions.GridEx.SetSelectedCellBold(gexAll, "Display", True, True)
        End If
    End Sub
End Class
