' A dialog that lets the user keep named action plan templates for one deal type, each template
' being a list of event rows with day offsets, export flags and an optional linked email or
' document template. SetupFormInfo fills the template list, and choosing a template loads its rows
' from tblActionPlanTemplateItems into the grid through LoadActionPlanGridex. Grid edit events
' check each change and enable Save. SavePlanData writes the header row for a new plan, then
' deletes all item rows and inserts one row per grid row again. CurrTemplateUC, CurrTemplateName
' and NewPlan hold the plan being edited across these handlers, and the enabled state of cmdSave
' is what marks unsaved changes.
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo
Imports ZallaLix
Imports FenriLio
Imports FenriLio.Enums
Imports FenriLio.PublicVariables
Imports SRCustomControls
Imports TalneVio.Global
Imports TalneVio.Global.Functions
Imports TalneVio.Global.MsgBoxes
Imports TalneVio.Global.ErrorHandling


''' <summary>
''' Template editor form; Closing asks to save only while cmdSave is enabled, so any path that
''' changes data must call Activate_Save.
''' </summary>
Public Class ActionPlan
    Inherits SRCustomControls.SRForm

    ''' <summary>
    ''' True after cmdAddActionPlan until the first successful save; cmdDeleteActionPlan uses it to
    ''' reload with the typed name rather than the list text.
    ''' </summary>
    Private NewPlan As Boolean
    ''' <summary>
    ''' Id of the template being edited; 0 means no row exists yet in tblActionPlanTemplates, which
    ''' makes SavePlanData insert one.
    ''' </summary>
    Private CurrTemplateUC As Integer
    ''' <summary>
    ''' Name written by SavePlanData for a new template; kept equal to txtActionPlan by its
    ''' TextChanged handler.
    ''' </summary>
    Private CurrTemplateName As String
    ''' <summary>
    ''' Set while lstActionPlans is refilled so its SelectedIndexChanged handler does not load the
    ''' grid halfway through.
    ''' </summary>
    Private LoadingData As Boolean
    Private DealType As eDealTypes
    Private DealTypeTable As eTables
    ''' <summary>
    ''' Set only around the UpdateData call in gexActionPlans_CellValueChanged.
    ''' </summary>
    Private dontaddrow As Boolean
    ''' <summary>
    ''' Team filter passed on to every template query this form builds.
    ''' </summary>
    Private teamucs As String

    ''' <summary>
    ''' Both values must be set before SetupFormInfo runs, because its queries read them.
    ''' </summary>
    Public Shared Sub OpenForm(Optional ByVal DealType As eDealTypes = eDealTypes.eAllDeals, Optional ByVal teamucs As String = "")
        Dim ActionPlanForm As New ActionPlan()
        ActionPlanForm.teamucs = teamucs
        ActionPlanForm.DealType = DealType
        ActionPlanForm.SetupFormInfo()
        TalneVioApp.MainForm.DisplayDialogForm(ActionPlanForm)

    End Sub

    ''' <summary>
    ''' Rebuilds the template list and grid; it also runs after each save and delete, so it ends by
    ''' disabling Save.
    ''' </summary>
    Private Sub SetupFormInfo()
        LoadingData = True

        ' Maps the deal type to the table whose email and document templates EditingCell offers;
        ' GetTableString widens it for some tables.
        Select Case DealType
            Case eDealTypes.eAllDeals
                DealTypeTable = eTables.eContactTable
            Case eDealTypes.eFinancingDeal
                DealTypeTable = eTables.eDevelopmentTable
            Case eDealTypes.eBrokerageDeal
                DealTypeTable = eTables.eListingsTable
            Case eDealTypes.eLeasingDeal
                DealTypeTable = eTables.eCommercialTable
        End Select

        Dim sql As String
        Dim dummy As EventArgs
        ' Only templates whose ActionPlanTemplateType equals the numeric DealType are listed.
        sql = (New SRBusinessLogic.SRBLAddressBookActionPlan).GetActionPlanTemplatesForUserSQL("APT.ActionPlanTemplateUC AS Value, APT.ActionPlanName AS Display", "APT.ActionPlanName", "", "ActionPlanTemplateType = " & CType(DealType, String), teamucs)
        TalneVio.Global.Functions.Listbox.FillListBoxWithSql(lstActionPlans, sql)

        LoadingData = False
        ' The handler is suppressed while the list fills, so it is called once here to load the
        ' grid for whatever item ended up selected.
        lstActionPlans_SelectedIndexChanged(Me, dummy)
        cmdSave.Enabled = False
    End Sub

    ''' <summary>
    ''' Loads the rows of one template into the grid; cmdAddActionPlan calls it with 0 before any id
    ''' has been allocated.
    ''' </summary>
    Private Sub LoadActionPlanGridex(ByVal TemplateUC As Integer, ByVal TemplateName As String)
        Dim sql As String
        ' The aliases become the column keys used everywhere else; ActionPlanEMailDocName is read
        ' twice, once for the visible column and once for a hidden copy, and the item id comes
        ' first so cmdDeleteActionPlan can read it as Cells(0).
        sql = "SELECT ActionPlanTemplateItemUC as Hidden_ActionPlanTemplateItemUC, ActionPlanTemplateUC_FK as Hidden_ActionPlanTemplateUC_FK, ActionPlanItemName as Event, ActionPlanEMailDocName as [Docs or Emails], ActionPlanItemOffset as Offset, ActionPlanItemOffsetType as [Offset Type], ActionPlanItemExportAppt as [Export Appt], ActionPlanItemExportTodo as [Export To Do], ActionPlanEMailDocUC_FK as Hidden_ActionPlanEMailDocUC_FK, ActionPlanEMailDocName as Hidden_ActionPlanEMailDocName FROM tblActionPlanTemplateItems where ActionPlanTemplateUC_FK = " & TemplateUC
        FillGridExWithSql(gexActionPlans, sql, True, True, True, False, True, False, False, False, False)
        sql = "SELECT ProcSchedTypeEvent as Value, ProcSchedTypeEvent as Display FROM tblProcSchedTypes"
        FillGridExValueList(gexActionPlans, sql, "Event", True)

        gexActionPlans.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        gexActionPlans.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True

        gexActionPlans.RootTable.Columns("Offset").FormatString = "n0"
        gexActionPlans.RootTable.Columns("Offset").InputMask = "Number"
        ' An emptied Offset cell holds 0, the same value SaveTemplateItems and
        ' HasExportRowWithoutOffset treat as no offset.
        gexActionPlans.RootTable.Columns("Offset").EmptyStringValue = 0
        If gexActionPlans.RowCount > 0 Then
            cmdDeleteActionPlan.Enabled = True
        Else
            cmdDeleteActionPlan.Enabled = False
        End If

        sql = "SELECT LookupDateOffsetTypeName as Value, LookupDateOffsetTypeName as Display FROM tblLookupDateOffsetType"
        FillGridExValueList(gexActionPlans, sql, "Offset Type", False)


        txtActionPlan.Text = TemplateName
        ' The name of a stored template is fixed; only a new plan lets the user type one.
        txtActionPlan.Enabled = False

    End Sub

    Private Sub cmdAddActionPlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddActionPlan.Click
        LoadActionPlanGridex(0, "")
        txtActionPlan.Text = ""
        txtActionPlan.Enabled = True
        cmdSave.Enabled = False
        NewPlan = True
        ' A zero id makes SavePlanData allocate a new template id and insert a header row.
        CurrTemplateUC = 0
    End Sub

    ''' <summary>
    ''' Deletes the selected item from the database at once, without waiting for Save.
    ''' </summary>
    Private Sub cmdDeleteActionPlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteActionPlan.Click
        Dim TemplateItemUC As Integer
        Dim Msg As MsgBoxResult
        Dim sql As String
        If gexActionPlans.SelectedItems.Count <> 0 Then
            ' Only Yes deletes; No and Cancel both leave the row alone.
            Msg = StandardQuestion("Are you sure you want to delete?" & vbCrLf & "(You will not be able to  undo this operation.)", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Delete?")
            If Msg = MsgBoxResult.Yes Then
                With GetSelectedRow(gexActionPlans, False)
                    ' A row added in the grid but never saved has no id, so 0 is used.
                    If IsDBNull(.Cells(0).Value) = False Then
                        TemplateItemUC = CType(.Cells(0).Value, Integer)
                    Else
                        TemplateItemUC = 0
                    End If
                End With
                sql = "DELETE FROM tblActionPlanTemplateItems WHERE ActionPlanTemplateItemUC = " & TemplateItemUC
                ExecuteSQL(sql)
                ' The reload re-reads every row from the database, and the name box is enabled
                ' again afterwards for a new plan because LoadActionPlanGridex disables it.
                If NewPlan Then
                    LoadActionPlanGridex(CurrTemplateUC, txtActionPlan.Text)
                    txtActionPlan.Enabled = True
                Else
                    LoadActionPlanGridex(CurrTemplateUC, lstActionPlans.Text)
                End If
            End If
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        SavePlanData()
    End Sub

    ''' <summary>
    ''' Returns False when a check fails; Closing relies on that to keep the form open.
    ''' </summary>
    Private Function SavePlanData() As Boolean
        Dim sql As String
        Dim NewTemplateUC As Integer
        Dim NewTemplateName As String
        Dim SavedOK As Boolean
        Dim NewTemplate As New ZallaLix.SYSATRAAddressBookActionPlan("TalneVio LLC", "TalneVio")
        If txtActionPlan.Text = "" Then
            StandardMissingInfo("Please enter a Plan Name!")
            Exit Function
        End If

        ' Checked before anything is written, so a bad row leaves the stored template untouched.
        If HasExportRowWithoutOffset() Then
            StandardWarning("Before you can export an appointment, you must enter an Offset and Offset Type!", "TalneVio")
            Exit Function
        End If

        ' An existing template is saved by removing all of its item rows and inserting the grid
        ' rows again; the header row and its name stay as they are.
        If CurrTemplateUC > 0 Then
            sql = "Delete from tblActionPlanTemplateItems where ActionPlanTemplateUC_FK = " & CurrTemplateUC
            ExecuteSQL(sql)
        Else

            ' New template: an id is taken from NewTemplate and the header row is inserted with
            ' the deal type, name and current user.
            CurrTemplateUC = NewTemplate.GetNewTemplateID
            sql = "INSERT INTO tblActionPlanTemplates ([ActionPlanTemplateUC], [ActionPlanTemplateType], [ActionPlanName], [ActionPlanTemplateWhoEntered])" & _
              "VALUES (" & CurrTemplateUC & ", " & CType(DealType, String) & ", '" & Apostrophe(CurrTemplateName) & "', '" & Apostrophe(CurrentUserID) & "')"
            ExecuteSQL(sql)
        End If
        ' Copied now because SetupFormInfo calls the list handler, which overwrites CurrTemplateUC
        ' with whatever the refilled list selects first.
        NewTemplateUC = CurrTemplateUC
        NewTemplateName = CurrTemplateName
        SaveTemplateItems(CurrTemplateUC)
        SetupFormInfo()
        ' Selecting the saved id fires SelectedIndexChanged, which reloads the grid from the rows
        ' just written.
        lstActionPlans.SelectedValue = NewTemplateUC
        NewPlan = False
        txtActionPlan.Enabled = False
        SavedOK = True
        Return SavedOK

    End Function

    ''' <summary>
    ''' A row fails when Export Appt is ticked, Offset is blank, not a number or 0, and Offset Type
    ''' is empty; for example ticked, 0 and "" fails, while ticked, 3 and "" passes.
    ''' </summary>
    Private Function HasExportRowWithoutOffset() As Boolean
        ' Commits the edit in progress so the cell texts read below include it.
        gexActionPlans.UpdateData()
        For RowIndex As Integer = 0 To gexActionPlans.RowCount - 1
            With gexActionPlans.GetRow(RowIndex)
                If (.Cells("Export Appt").Text <> "" AndAlso .Cells("Export Appt").Text <> "False") _
                    AndAlso (Not IsNumeric(.Cells("Offset").Text) OrElse CType(.Cells("Offset").Text, Integer) = 0) _
                    AndAlso .Cells("Offset Type").Text = "" Then
                    Return True
                End If
            End With
        Next
        Return False
    End Function

    ''' <summary>
    ''' Removes the current template without asking; its item rows go first, so none is left
    ''' pointing at a deleted header.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim sql As String
        If CurrTemplateUC > 0 Then
            sql = "Delete from tblActionPlanTemplateItems where ActionPlanTemplateUC_FK = " & CurrTemplateUC
            ExecuteSQL(sql)
            sql = "Delete from tblActionPlanTemplates where ActionPlanTemplateUC  = " & CurrTemplateUC
            ExecuteSQL(sql)
            SetupFormInfo()
        End If
    End Sub

    ''' <summary>
    ''' Inserts one item row per grid row under TemplateUC; SavePlanData has already deleted the
    ''' earlier rows, so existing item ids are written again unchanged.
    ''' </summary>
    Private Sub SaveTemplateItems(ByVal TemplateUC As Integer)
        Dim TemplateItemUC As Integer
        Dim TemplateItemName As String
        Dim OffsetText As Integer
        Dim OffsetType As String
        Dim EAT As Integer
        Dim ETD As Integer
        Dim GridexRow As Integer
        Dim EmailUC As Integer
        Dim EmailName As String
        Dim NewTemplateItem As New ZallaLix.SYSATRAAddressBookActionPlan("TalneVio LLC", "TalneVio")

        gexActionPlans.UpdateData()

        For GridexRow = 0 To gexActionPlans.RowCount - 1

            ' Rows added in the grid have an empty hidden id and get a new one further down.
            If gexActionPlans.GetRow(GridexRow).Cells("Hidden_ActionPlanTemplateItemUC").Text = "" Then
                TemplateItemUC = 0
            Else
                TemplateItemUC = CType(gexActionPlans.GetRow(GridexRow).Cells("Hidden_ActionPlanTemplateItemUC").Text, Integer)
            End If
            TemplateItemName = gexActionPlans.GetRow(GridexRow).Cells("Event").Text
            If IsNumeric(gexActionPlans.GetRow(GridexRow).Cells("Offset").Text) Then
                OffsetText = CType(gexActionPlans.GetRow(GridexRow).Cells("Offset").Text, Integer)
            Else
                OffsetText = 0
            End If

            OffsetType = gexActionPlans.GetRow(GridexRow).Cells("Offset Type").Text
            ' A checkbox cell is treated as ticked unless its text is empty or "False"; the flag
            ' is stored as 1 or 0.
            If gexActionPlans.GetRow(GridexRow).Cells("Export Appt").Text = "" Or gexActionPlans.GetRow(GridexRow).Cells("Export Appt").Text = "False" Then
                EAT = 0
            Else
                EAT = 1
            End If
            If gexActionPlans.GetRow(GridexRow).Cells("Export To Do").Text = "" Or gexActionPlans.GetRow(GridexRow).Cells("Export To Do").Text = "False" Then
                ETD = 0
            Else
                ETD = 1
            End If
            If IsNumeric(gexActionPlans.GetRow(GridexRow).Cells("Hidden_ActionPlanEMailDocUC_FK").Text) Then
                EmailUC = CType(gexActionPlans.GetRow(GridexRow).Cells("Hidden_ActionPlanEMailDocUC_FK").Text, Integer)
            Else
                EmailUC = 0
            End If
            EmailName = gexActionPlans.GetRow(GridexRow).Cells("Docs or Emails").Text

            ' The same test as HasExportRowWithoutOffset, which SavePlanData runs first; a row
            ' matching it gets a warning and is not inserted.
            If EAT = 1 And OffsetText = 0 And OffsetType = "" Then
                StandardWarning("Before you can export an appointment, you must enter an Offset and Offset Type!", "TalneVio")
            Else
                If TemplateItemUC = 0 Then
                    TemplateItemUC = NewTemplateItem.GetNewTemplateItemID
                End If

                Dim sql2 As String
                ' With no linked email or document, the two link columns are left out of the
                ' INSERT.
                If EmailName = "" Then

                    sql2 = "INSERT INTO tblActionPlanTemplateItems ([ActionPlanTemplateItemUC], [ActionPlanTemplateUC_FK], [ActionPlanItemName], [ActionPlanItemOffset], [ActionPlanItemOffsetType], [ActionPlanItemExportAppt], [ActionPlanItemExportToDo]) " & _
                    "VALUES (" & TemplateItemUC & ", " & TemplateUC & ", '" & Apostrophe(TemplateItemName) & "', " & OffsetText & ", '" & Apostrophe(OffsetType) & "', " & EAT & ", " & ETD & ")"
                Else


                    sql2 = "INSERT INTO tblActionPlanTemplateItems ([ActionPlanTemplateItemUC], [ActionPlanTemplateUC_FK], [ActionPlanItemName], [ActionPlanItemOffset], [ActionPlanItemOffsetType], [ActionPlanItemExportAppt], [ActionPlanItemExportToDo], [ActionPlanEMailDocUC_FK], [ActionPlanEMailDocName]) " & _
                    "VALUES (" & TemplateItemUC & ", " & TemplateUC & ", '" & Apostrophe(TemplateItemName) & "', " & OffsetText & ", '" & Apostrophe(OffsetType) & "', " & EAT & ", " & ETD & ", " & EmailUC & ", '" & Apostrophe(EmailName) & "')"

                End If

                ExecuteSQL(sql2)
            End If

        Next GridexRow


    End Sub

    ''' <summary>
    ''' Enables row deletion only when a record row is selected; with an empty grid the button is
    ''' left as it is.
    ''' </summary>
    Private Sub gexActionPlans_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexActionPlans.SelectionChanged
        Dim SelectedRow As Janus.Windows.GridEX.GridEXRow
        Dim RowNum As Integer
        SelectedRow = GetSelectedRow(gexActionPlans, False)
        ' With nothing selected RowNum stays 0.
        If Not SelectedRow Is Nothing Then
            RowNum = SelectedRow.RowIndex
        End If
        If gexActionPlans.RowCount Then
            If RowNum <> gexActionPlans.RowCount And GetSelectedRowType(gexActionPlans) = RowType.Record Then
                cmdDeleteActionPlan.Enabled = True
            Else
                cmdDeleteActionPlan.Enabled = False
            End If
        End If
    End Sub
    Private Sub txtActionPlan_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActionPlan.TextChanged
        CurrTemplateName = txtActionPlan.Text
    End Sub

    ''' <summary>
    ''' CType turns an empty selection into 0, so the grid then loads with template id 0.
    ''' </summary>
    Private Sub lstActionPlans_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstActionPlans.SelectedIndexChanged
        If LoadingData Then Exit Sub
        CurrTemplateUC = CType(lstActionPlans.SelectedValue, Integer)
        CurrTemplateName = lstActionPlans.Text
        LoadActionPlanGridex(CurrTemplateUC, CurrTemplateName)

    End Sub

    ''' <summary>
    ''' Enabling Save is how the form marks unsaved changes; the Try swallows any error from doing
    ''' so.
    ''' </summary>
    Private Sub Activate_Save(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            cmdSave.Enabled = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' For the Docs or Emails combo, the first read (last flag False) goes to the hidden id column
    ''' and the second (flag True) to the hidden name and the visible cell, which are what
    ''' SaveTemplateItems stores.
    ''' </summary>
    Private Sub gexActionPlans_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexActionPlans.CellUpdated

        Dim Val As String

        Try
            If e.Column.Key = "Docs or Emails" Then
                Val = GetSelectedCellValue(gexActionPlans, "Docs or Emails", True, False)
                SetSelectedCellValue(gexActionPlans, "Hidden_ActionPlanEMailDocUC_FK", Val, True, False)
                Val = GetSelectedCellValue(gexActionPlans, "Docs or Emails", True, True)
                SetSelectedCellValue(gexActionPlans, "Hidden_ActionPlanEMailDocName", Val, True, False)
                SetSelectedCellValue(gexActionPlans, "Docs or Emails", Val, True, False)

            End If
            Activate_Save(Nothing, Nothing)
        Catch ex As Exception
            HandleError(ex, "", False, False)
        End Try
    End Sub
    ''' <summary>
    ''' stopdobjs is Static so it survives the nested CellValueChanged that unticking Export Appt
    ''' raises; while it is set the nested call skips the checks.
    ''' </summary>
    Private Sub gexActionPlans_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexActionPlans.CellValueChanged
        Static stopdobjs As Boolean
        Activate_Save(Nothing, Nothing)

        If stopdobjs = False Then
            If e.Column.Key = "Export Appt" Then
                dontaddrow = True
                gexActionPlans.UpdateData()
                dontaddrow = False

                Dim Offset As String
                Dim OffsetType As String

                ' Here the box is cleared if either Offset or Offset Type is missing; for example
                ' Offset 5 with an empty type is unticked and focus moves to Offset.
                If GetBooleanFromString(GetSelectedCellValue(gexActionPlans, "Export Appt", True, False)) = True Then
                    Offset = GetSelectedCellValue(gexActionPlans, "Offset", True, True)
                    OffsetType = GetSelectedCellValue(gexActionPlans, "Offset Type", True, True)

                    If Offset = "" Or Offset = "0" Or OffsetType = "" Then
                        stopdobjs = True
                        SetSelectedCellValue(gexActionPlans, "Export Appt", "False", True, False)
                        stopdobjs = False
                        StandardWarning("Before you can export an appointment, you must enter an Offset and Offset Type!", "TalneVio")
                        gexActionPlans.Col = gexActionPlans.RootTable.Columns("Offset").Position
                        Exit Sub
                    End If
                End If
            End If
            Activate_Save(Nothing, Nothing)
        End If
    End Sub

   
    ''' <summary>
    ''' Yes saves and stays open if SavePlanData returns False; No closes without saving; any other
    ''' answer cancels the close.
    ''' </summary>
    Private Sub ActionPlan_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If cmdSave.Enabled = True Then
            Select Case WouldYouLikeToSave()
                Case Windows.Forms.DialogResult.Yes
                    If SavePlanData() = False Then
                        e.Cancel = True
                    End If
                Case Windows.Forms.DialogResult.No
                Case Else
                    e.Cancel = True
            End Select
        End If

        If e.Cancel = False Then
            ' Save is disabled first so the prompt is skipped if Closing runs again during the
            ' Close below.
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm()
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Blocks a second row with the same Event, except for Send Email and Create Document, which
    ''' may repeat; for example two "Send Email" rows are allowed.
    ''' </summary>
    Private Sub gexActionPlans_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles gexActionPlans.UpdatingCell
        Dim NewEvent As String
        If e.Column.Key = "Event" Then
            NewEvent = e.Value & ""
            If NewEvent <> e.InitialValue & "" Then
                ' The current row number is passed in, and only a value that differs from the
                ' cell's first value is checked.
                If (NewEvent <> "Send Email" And NewEvent <> "Create Document") AndAlso FindInGridex(gexActionPlans, "Event", NewEvent, GetSelectedCellRowNum(gexActionPlans), False, False) = True Then
                    DuplicateInfo("An Processing Schedule entry for '" & NewEvent & "' already exists in the List!  Please correct!")
                    e.Value = e.InitialValue
                    e.Cancel = True
                    Exit Sub
                End If

                ' A changed event clears the linked email or document, which was chosen for the
                ' old event.
                SetSelectedCellValue(gexActionPlans, "Hidden_ActionPlanEMailDocUC_FK", "", True, True)
                SetSelectedCellValue(gexActionPlans, "Hidden_ActionPlanEMailDocName", "", True, False)
                SetSelectedCellValue(gexActionPlans, "Docs or Emails", "", True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Docs or Emails list depends on the row's Event, so it is rebuilt each time editing
    ''' starts; rows with any other event cannot edit that column.
    ''' </summary>
    Private Sub gexActionPlans_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexActionPlans.EditingCell
        Dim Sql As String
        Dim ColValue As String
        If e.Column.Key = "Docs or Emails" Then

            ColValue = GetSelectedCellValue(gexActionPlans, "Event", True, True)
            Select Case ColValue
                Case "Send Email"
                    Sql = (New SRBusinessLogic.SRBLEmailTemplates).GetEmailTemplatesForUserSQL("ET.EmailTemplateUC AS Value, ET.EmailTemplateDescription AS Display", "ET.EmailTemplateDescription", _
                    "", "EMailTemplateTableUC_FK IN(" & GetTableString(DealTypeTable) & ")", False, teamucs)
                    FillGridExValueList(gexActionPlans, Sql, "Docs or Emails", True)
                    gexActionPlans.RootTable.Columns(e.Column.Key).EditType = Janus.Windows.GridEX.EditType.Combo
                Case "Create Document"
                    Sql = (New SRBusinessLogic.SRBLDocTemplate).GetDocTemplatesForUserSQL("DT.DocTemplateUC AS Value, DT.DocTemplateDescription AS Display", "DT.DocTemplateDescription", _
                    "", "DocTemplateTableUC_FK IN(" & GetTableString(DealTypeTable) & ")", False, teamucs)
                    FillGridExValueList(gexActionPlans, Sql, "Docs or Emails", True)

                    gexActionPlans.RootTable.Columns(e.Column.Key).EditType = Janus.Windows.GridEX.EditType.Combo
                Case Else
                    e.Cancel = True
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Builds the comma-separated id list for the IN clauses in EditingCell: listing, development
    ''' and commercial tables also bring in the leads and listing-leads tables, while the contact
    ''' table gives its own id only.
    ''' </summary>
    Private Function GetTableString(ByVal DealTypeTableUC As FenriLio.Enums.eTables) As String
        GetTableString = CType(DealTypeTableUC, String)
        Select Case DealTypeTableUC
            Case eTables.eListingsTable, eTables.eDevelopmentTable, eTables.eCommercialTable
                GetTableString = GetTableString & "," & CType(eTables.eLeadsTable, String) & "," & CType(eTables.eListingLeadsTable, String)
        End Select

    End Function
End Class
