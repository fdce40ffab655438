' Shows address-book contacts in a Janus GridEX and lets the user open, delete, filter, export and
' reload them. CanEdit and CanDelete gate editing and deleting. Both depend on the software level
' and, above Basic, on a per-contact or security-right check through the address-book business
' logic. Reloading goes through OnFolderViewChanged, and the LayoutRefreshCall flag set by the two
' refresh methods picks its path. One path rebinds the grid and its saved layout to the current
' DataSource; the other fills a new dataset with contacts and hands it to the current folder's
' content view. Search turns the search boxes into a GridEX filter and tries to keep the
' previously selected contact selected.
Imports Janus.Windows.GridEX
Imports ZallaLix

Public Class ContactsGridEXView

    Dim FolderEntryType As Object
    ''' <summary>
    ''' Set by RefreshListPaneMode and cleared by RefreshViewPaneMode and at the end of the
    ''' rebinding path; while True, OnFolderViewChanged rebinds the existing grid instead of
    ''' reloading contacts, even above the Basic level.
    ''' </summary>
    Dim LayoutRefreshCall As Boolean
    Dim loading As Boolean

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Overrides ReadOnly Property CanEdit() As Boolean
        Get

            Dim objSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem
            Dim oBusinessLogic As SRBusinessLogic.SRBLAddressBook

            ' At Basic level every row is editable; above it only the first selected row is
            ' checked, by its ABookUniqueCode, through CanUserEditContact, and an empty selection
            ' gives False.
            If MyBase.CanEdit = False Then
                ' Nothing converted to Boolean is False, so a refusal from the base class always
                ' wins.
                Return Nothing
            End If

            If clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Then
                CanEdit = True
            Else
                oBusinessLogic = New SRBusinessLogic.SRBLAddressBook
                If GridEX.SelectedItems.Count = 0 Then
                    Return False
                End If
                objSelectedItem = GridEX.SelectedItems(0)

                If oBusinessLogic.CanUserEditContact(FenriLio.PublicVariables.FullSAAGidsList, CInt(objSelectedItem.GetRow.Cells("ABookUniqueCode").Text)) = True Then
                    CanEdit = True
                Else
                    CanEdit = False
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' A contact row may be deleted by a user holding the delete right (above the Basic level), as
    ''' the contact window shows its Delete.
    ''' </summary>
    Public Overrides ReadOnly Property CanDelete() As Boolean
        Get
            If Not IsRecord Then Return False
            ' OrElse short-circuits after the level test, so the security-rights lookup runs only
            ' above Basic.
            Return clsSYSATRAGlobal.SoftwareLevel <= FenriLio.Enums.eSoftwareLevel.eBasic OrElse _
                (New SRBusinessLogic.SRBLUserSecurity).HasSecurityRight(clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eDeleteContacts)
        End Get
    End Property

    ''' <summary>
    ''' Opens the selected contact in its window.
    ''' </summary>
    Public Overrides Sub Edit()
        ' Val turns empty or non-numeric cell text into 0, so nothing opens in that case; a cell
        ' holding "123" opens contact 123.
        Dim uc As Long = CLng(Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(GridEX, "ABookUniqueCode", True, True)))
        If uc <> 0 Then ContactForm.ShowContactForm(uc)
    End Sub

    ''' <summary>
    ''' Deletes the selected contact as its window's Delete does, and lists the folder again.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim uc As Integer = CInt(Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(GridEX, "ABookUniqueCode", True, True)))
        ' OrElse skips the confirmation when uc is 0, and the ABookFileAs text is passed only to
        ' that confirmation; declining returns False before any data changes.
        If uc = 0 OrElse Not ContactForm.ConfirmDeleteContact(uc, TalneVio.Global.Functions.GridEx.GetSelectedCellValue(GridEX, "ABookFileAs", True, True)) Then Return False
        If Not (New SRBusinessLogic.SRBLAddressBook).DeleteContact(uc, FenriLio.PublicVariables.CurrentUserID) Then
            MsgBoxes.StandardError("Error deleting contact!", "Could not delete")
            Return False
        End If
        ' Reloading the whole folder is what removes the deleted row from the grid; when
        ' DeleteContact fails the list is left as it was.
        TalneVioApp.MainForm.CurrentFolder.Load()
        Return True
    End Function

    Private Sub GridEX_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX.DoubleClick
        ' Double-click and Enter both go through CanEdit, so the same per-contact check guards
        ' mouse and keyboard.
        If CanEdit Then Edit()
    End Sub

    Private Sub GridEX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX.KeyDown
        If e.KeyCode = Keys.Enter AndAlso CanEdit Then
            ' Marking the key handled keeps the grid from also applying its own Enter handling.
            e.Handled = True
            Edit()
        End If
    End Sub

    ''' <summary>
    ''' Folder view changed 
    ''' </summary>
    ''' <remarks>Use only in Outlook Folder View Control Mode</remarks>      
    Protected Overrides Sub OnFolderViewChanged()

        Dim layoutCurrentView As Janus.Windows.GridEX.GridEXLayout
        Dim MainFormProgressBarAlreadyOn As Boolean
        Dim oBusinessLogicAB As SRBusinessLogic.SRBLAddressBook

        ' The bar is shown here, and hidden in the Finally below, only when no caller already had
        ' it on, so a reload run inside another long operation leaves that operation's bar alone
        ' even if the reload throws.
        MainFormProgressBarAlreadyOn = TalneVioApp.MainForm.ProgressBarIsOn()

        If MainFormProgressBarAlreadyOn = False Then
            TalneVioApp.MainForm.ShowProgressBar(100)
        End If
        Try


        'Grab the current selected view
        If (LayoutRefreshCall = True Or clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic) Then
            ' The layout is found before the base call and the rebinding, then set back as
            ' CurrentLayout after Refetch, so the folder view's layout is shown against the
            ' freshly bound data.
            layoutCurrentView = GridEX.FindLayout(FolderView.LayoutName)

            TalneVioApp.MainForm.UpdateProgressBar(15)
            MyBase.OnFolderViewChanged()
            layoutCurrentView.SetDataBinding(DataSource, "usp_GetABookAllInfo_ByEntryType")
            GridEX.SetDataBinding(DataSource, "usp_GetABookAllInfo_ByEntryType")

            TalneVioApp.MainForm.UpdateProgressBar(15)
            GridEX.Refetch()
            GridEX.CurrentLayout = layoutCurrentView
            EnableCommands()
            ' Clearing the flag sends the next plain view change above Basic down the reload path
            ' unless RefreshListPaneMode is called first.
            LayoutRefreshCall = False

        Else
            oBusinessLogicAB = New SRBusinessLogic.SRBLAddressBook
            With TalneVioApp.MainForm.CurrentFolder
                ' Each reload starts from an empty TalneVioDataSet, so contacts from an earlier
                ' load are not mixed in.
                .DataProvider = New TalneVioDataSet
                TalneVioApp.MainForm.UpdateProgressBar(15)
                ' This guard skips a second reload while one is in progress. The flag is
                ' cleared when the reload ends.
                If TalneVioApp.ab.ReloadingGridEx = False Then
                    TalneVioApp.ab.ReloadingGridEx = True
                    Try
                    TalneVioApp.MainForm.UpdateProgressBar(15)
                    'Add to the new dataset the records we want to see in this current one
                    If TalneVioApp.AppSettings.ContactsAllMy = ClsAppSettings.eAllMy.All Then
                        ' The All or My setting picks both the id list and the fifth flag passed
                        ' to GetContacts; both calls use the folder's own FolderEntryType.
                        .DataProvider.Merge(oBusinessLogicAB.GetContacts(.FolderEntryType, FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, False, False))
                    Else
                        .DataProvider.Merge(oBusinessLogicAB.GetContacts(.FolderEntryType, FenriLio.PublicVariables.IdsForMyContactsLists, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, True, False))
                    End If

                    TalneVioApp.MainForm.UpdateProgressBar(15)
                    ' The content view is given the same dataset the folder holds before
                    ' RefreshGrid redraws it.
                    .ContentViewControl.DataProvider = .DataProvider
                    .ContentViewControl.RefreshGrid()

                    'make sure the current item changed fires once
                    'no matter what type of origin is used	
                    TalneVioApp.MainForm.OnCurrentItemChanged()
                    TalneVioApp.MainForm.UpdateProgressBar(15)

                    'bind the reading pane object
                    TalneVioApp.MainForm.BindReadingPane()

                    Finally
                    ' Being in Finally, this runs even when GetContacts or the grid refresh
                    ' throws, so an error does not leave every later reload skipped.
                    TalneVioApp.ab.ReloadingGridEx = False
                    End Try
                End If

            End With

        End If


        Finally
        If MainFormProgressBarAlreadyOn = False Then
            TalneVioApp.MainForm.HideProgressBar()
        End If
        End Try
    End Sub

    Public Overrides Sub GridEX_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX.SelectionChanged
        ' Raising the item-changed event first, then asking the main form to re-evaluate its
        ' commands, keeps command states in step with the new selection.
        OnCurrentItemChanged(EventArgs.Empty)
        TalneVioApp.MainForm.EnableCommands()
    End Sub

    Public Overrides Sub ExportViewToExcel()

        Dim myTable As New DataTable


        myTable = CType(GridEX.DataSource, DataSet).Tables("usp_GetABookAllInfo_ByEntryType")


        TalneVioApp.MainForm.SetMouseCursorHourGlass()
        ' The grid control itself is passed to the exporter, and the hourglass cursor is shown
        ' only around the export call.
        TalneVio.Global.MicrosoftOffice._Excel.ExportGridExToExcel(GridEX, "", True, "", "", False)

        TalneVioApp.MainForm.SetMouseCursorDefault()

    End Sub

    Private Sub GridEX_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX.FormattingRow

        ' Entity types "1", "2" and "3" map to images 0, 1 and 2, and any other text, an empty
        ' cell included, falls back to image 0; a row of type "2" gets images.Images().Item(1).
        Select Case LCase(e.Row.Cells("ABookEntityTypeUC_FK").Text)
            Case "1"
                e.Row.Cells("Icon").Image = images.Images().Item(0)

            Case "2"
                e.Row.Cells("Icon").Image = images.Images().Item(1)
            Case "3"
                e.Row.Cells("Icon").Image = images.Images().Item(2)
            Case Else
                e.Row.Cells("Icon").Image = images.Images().Item(0)
        End Select

    End Sub

    Public Overrides Sub RefreshListPaneMode()
        ' Setting the flag sends OnFolderViewChanged down the rebinding path at every software
        ' level.
        LayoutRefreshCall = True
        OnFolderViewChanged()

    End Sub


    Public Overrides Sub RefreshViewPaneMode(Optional ByVal LayoutKey As String = "")
        Dim layoutCurrentView As Janus.Windows.GridEX.GridEXLayout

        If LayoutKey = "" Then
            ' With no key the flag is cleared, so above Basic the view reloads its contacts from
            ' the business logic.
            LayoutRefreshCall = False
            OnFolderViewChanged()

        Else
            layoutCurrentView = GridEX.FindLayout(LayoutKey)
            ' The reload path leaves CurrentLayout untouched, so the layout chosen here stays when
            ' that path runs.
            GridEX.CurrentLayout = layoutCurrentView
            ' In SOHO mode OnFolderViewChanged sets CurrentLayout again from
            ' the folder view's LayoutName, replacing the layout set here.
            OnFolderViewChanged()
        End If

    End Sub

    Public Overrides Sub Search(ByRef strSearch1 As SRCustomControls.SRTextBox, ByRef strSearch2 As SRCustomControls.SRTextBox, ByRef strSearch3 As SRCustomControls.SRTextBox, ByRef strSearch4 As SRCustomControls.SRTextBox, ByRef strSearch5 As SRCustomControls.SRTextBox, ByRef strSearch6 As SRCustomControls.SRTextBox, ByRef SearchType As String)


        ' When every box is empty, the grid is reset (its filter taken off) and the method returns.
        If strSearch1.Text = "" And strSearch2.Text = "" And _
        strSearch3.Text = "" And strSearch4.Text = "" And _
    strSearch5.Text = "" And strSearch6.Text = "" Then
            ResetGrid(True)
            Exit Sub  'return here
        End If

        ' Conditions are added in box order: the first one goes in without an operator and each
        ' later one is joined with And, which is why each block checks the earlier boxes. For
        ' example, "Jo" in the first box and "555" in the phone box give: first column contains
        ' "Jo" And (each phone column begins with "555", joined by Or).
        Dim Condition As New GridEXFilterCondition

        Dim cndTelephoneFilter As GridEXFilterCondition
        Dim cndNameFilter As GridEXFilterCondition
        Dim column As GridEXColumn
        'Define new variable to retain which record was selected before we refresh/redraw the grid                
        Dim RecordIDs As Long = CLng(Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(GridEX, "ABookUniqueCode", True, True)))
        Dim itm As Integer

        If strSearch1.Text <> "" Then
            ' Each box's Tag holds the key of the grid column it searches.
            column = GridEX.RootTable.Columns.Item(CStr(strSearch1.Tag))
            cndNameFilter = New GridEXFilterCondition(column, ConditionOperator.Contains, strSearch1.Text)
            Condition.AddCondition(cndNameFilter)
        End If

        If strSearch2.Text <> "" Then

            column = GridEX.RootTable.Columns.Item(CStr(strSearch2.Tag))
            Dim cndLastName As New GridEXFilterCondition(column, ConditionOperator.Contains, strSearch2.Text)
            If strSearch1.Text <> "" Then
                Condition.AddCondition(LogicalOperator.And, cndLastName)
            Else
                Condition.AddCondition(cndLastName)
            End If
        End If

        If strSearch3.Text <> "" Then

            column = GridEX.RootTable.Columns.Item(CStr(strSearch3.Tag))
            Dim cndCompany As New GridEXFilterCondition(column, ConditionOperator.BeginsWith, strSearch3.Text)
            If strSearch1.Text <> "" Or strSearch2.Text <> "" Then
                Condition.AddCondition(LogicalOperator.And, cndCompany)
            Else
                Condition.AddCondition(cndCompany)
            End If
        End If

        If strSearch4.Text <> "" Then
            'Get the phone labels and build the condition for the select based on all the labels in the PhoneLabelNames collection of the MainClass

            'loop through the collection
            cndTelephoneFilter = New GridEXFilterCondition
            ' Every column named in PhoneLabelNames is tried with BeginsWith, the first added bare
            ' and the rest with Or, so a match in any phone column keeps the row.
            For itm = 0 To TalneVioApp.MainForm.PhoneLabelNames.Count - 1
                column = GridEX.RootTable.Columns.Item(CStr(TalneVioApp.MainForm.PhoneLabelNames.Item(itm)).ToString)
                Dim cndPhone As New GridEXFilterCondition(column, ConditionOperator.BeginsWith, strSearch4.Text)

                If itm = 0 Then
                    cndTelephoneFilter.AddCondition(cndPhone)
                Else
                    cndTelephoneFilter.AddCondition(LogicalOperator.Or, cndPhone)
                End If
            Next

            If strSearch1.Text <> "" Or strSearch2.Text <> "" Or strSearch3.Text <> "" Then
                Condition.AddCondition(LogicalOperator.And, cndTelephoneFilter)
            Else
                Condition.AddCondition(cndTelephoneFilter)
            End If
        End If

        ' Assigning the combined condition replaces any earlier filter on the root table.
        GridEX.RootTable.FilterCondition = Condition

        'Try to make the select/highlight for the lookup field
        If RecordIDs = 0 Then
            'This happens when we search for contacts without any correspondence
            GridEX.SelectedItems.Clear()
            If GridEX.RowCount > 0 Then GridEX.Row = 0

        Else

            ' SetGridExSelection is given the remembered code to find and select the row whose
            ' ABookUniqueCode matches.
            TalneVio.Global.Functions.GridEx.SetGridExSelection(GridEX, "ABookUniqueCode", RecordIDs)

        End If

    End Sub

    Private Sub ContactsGridEXView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
