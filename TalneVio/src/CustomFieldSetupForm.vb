''' <summary>
''' Modal dialog for creating or editing one custom attribute field. Callers use only the shared
''' OpenFormNew or OpenFormEdit, which return the outcome after ShowDialog ends.
''' </summary>
Public Class CustomFieldSetupForm
    Inherits SRCustomControls.SRForm

    'Used to assign back wheather the fielduc was set or not
    Private Shared fielduc As String
    ''' <summary>
    ''' Results live in shared fields so the static openers can read them after the dialog is
    ''' disposed. Two dialogs open at once would overwrite each other's result.
    ''' </summary>
    Private Shared changed As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    '------------------------------------------------------
    'Open the form to set up a new field
    '------------------------------------------------------
    Public Shared Function OpenFormNew() As String
        Dim frmCustomFieldSetup As New CustomFieldSetupForm '<--- initialize the form

        'Clear any result from a previous opening
        fielduc = ""
        ' A new field starts with an empty code and no change, so closing without saving returns
        ' "".
        changed = False

        'Setup the form
        frmCustomFieldSetup.RefreshLookupList()
        ' A new field has no stored values yet, so every data type is offered.
        frmCustomFieldSetup.RefreshDataTypeList()

        'Open the form
        frmCustomFieldSetup.ShowDialog()

        'See what the CustomAttributeFieldUC was and return it 
        Return fielduc
    End Function
    '------------------------------------------------------
    'Open the form to edit an existing field
    '-----------------------------------------------------
    Public Shared Function OpenFormEdit(ByVal fielduc As Long) As Boolean
        ' The parameter fielduc hides the shared field of the same name, so the shared one must be
        ' qualified with the class name when it is cleared.
        Dim frmCustomFieldSetup As New CustomFieldSetupForm '<-- initialize the form

        'Clear any result from a previous opening
        CustomFieldSetupForm.fielduc = ""
        changed = False

        'Setup the form
        frmCustomFieldSetup.RefreshLookupList()
        frmCustomFieldSetup.RefreshDataTypeList()
        ' This must come after both combos are filled, because FillCustomAttributeFieldForm
        ' selects the stored values by code in those lists.
        frmCustomFieldSetup.LoadCustomAttributeField(fielduc)

        'Open the form
        frmCustomFieldSetup.ShowDialog()

        'Return back weather it was changed or not
        Return changed
    End Function
    '------------------------------------------------------
    'Refresh list of lookup lists for the field
    '------------------------------------------------------
    Private Sub RefreshLookupList(Optional ByVal seluc As Long = 0)
        Dim strSQL As String

        'See if we are selecting a certain uniquecode
        If seluc = 0 Then
            ' With no code given, the current selection is kept across the refill. An empty
            ' selection gives Val 0, so nothing is reselected.
            seluc = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbLookupList))
        End If

        'Get the list of lookup lists
        strSQL = "SELECT CustomAttributeFieldLookupListUC AS Value, " _
               & "CustomAttributeFieldLookupListName + ' (' + Cast(Count(CustomAttributeFieldLookupListDataUC) AS varchar(50)) + ' Items)' AS Display " _
               & "FROM tblCustomAttributeFieldLookupLists " _
               & "LEFT JOIN tblCustomAttributeFieldLookupListData ON tblCustomAttributeFieldLookupLists.CustomAttributeFieldLookupListUC=tblCustomAttributeFieldLookupListData.CustomAttributeFieldLookupListUC_FK " _
               & "GROUP BY CustomAttributeFieldLookupListUC, CustomAttributeFieldLookupListName " _
               & "ORDER BY CustomAttributeFieldLookupListName"

        ' The LEFT JOIN keeps lists that have no items. Counting the data key instead of rows
        ' makes those show "(0 Items)", e.g. "Colors (0 Items)".
        TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbLookupList, strSQL, True, True)

        'Select certain list uniquecode
        If seluc <> 0 Then TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(cmbLookupList, seluc)
    End Sub
    '-------------------------------------------------------------
    'Refresh the list of data types that can be selected for the field
    '-------------------------------------------------------------
    Private Sub RefreshDataTypeList(Optional ByVal datatypelist As String = "")
        ' datatypelist is pasted into an SQL IN clause, so it must be a comma-separated list of
        ' numeric codes such as "6,1". Empty means all types.
        Dim strSQL As String
        Dim strCrit As String

        'Setup a filter to locate count of items on the list
        strCrit = IIf(datatypelist = "", "", " WHERE CustomAttributeFieldDataTypeUC IN(" & datatypelist & ")")

        'Get the list
        strSQL = "SELECT CustomAttributeFieldDataTypeUC AS Value, " & _
                "CustomAttributeFieldDataTypeName AS Display " & _
                "FROM tblCustomAttributeFieldDataTypes" & strCrit & " ORDER BY CustomAttributeFieldDataTypeName"

        'Fill the combobox with the list
        TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbDataType, strSQL, True, True)
    End Sub
    '----------------------------------------------------------
    'On form close assign back variable and dispose the form
    '----------------------------------------------------------
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Cancel always reports no code and no change, even if a lookup list was created or
        ' deleted meanwhile.
        fielduc = ""
        changed = False
        Me.Dispose()
    End Sub
    '----------------------------------------------------------
    'Fill a business logic class with values from form
    '----------------------------------------------------------
    Private Function FillNewCustomAttributeFieldObject() As ZallaLix.clsCustomAttributeField
        Dim customattributefield As ZallaLix.clsCustomAttributeField

        customattributefield = New ZallaLix.clsCustomAttributeField

        'Fill in custom attribute field properties
        customattributefield.CustomAttributeFieldUC = lblFieldUC.Text
        customattributefield.CustomAttributeFieldName = txtFieldName.Text
        customattributefield.CustomAttributeFieldDataTypeUC_FK = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbDataType)
        ' For a non-list data type the lookup combo was cleared by
        ' cmbDataType_SelectedIndexChanged, so no list is chosen here.
        customattributefield.CustomAttributeFieldLookupListUC_FK = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbLookupList)
        customattributefield.CustomAttributeFieldWhoEntered = FenriLio.PublicVariables.CurrentUserID

        Return customattributefield
    End Function
    '----------------------------------------------------------
    'Fill the form with values from business logic class
    '----------------------------------------------------------
    Private Function FillCustomAttributeFieldForm(ByVal customattributefield As ZallaLix.clsCustomAttributeField)
        ' The hidden lblFieldUC holds the field's code. It is empty for a new field until
        ' SaveCustomAttributeField writes back the assigned code.
        lblFieldUC.Text = customattributefield.CustomAttributeFieldUC
        txtFieldName.Text = customattributefield.CustomAttributeFieldName
        TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(cmbDataType, customattributefield.CustomAttributeFieldDataTypeUC_FK)
        ' The lookup list must be set after the data type. Selecting the data type raises
        ' SelectedIndexChanged, which clears the lookup selection for non-list types.
        TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(cmbLookupList, customattributefield.CustomAttributeFieldLookupListUC_FK)
    End Function
    '----------------------------------------------------------
    'Load a custom attribute field from database 
    '----------------------------------------------------------
    Private Function LoadCustomAttributeField(ByVal uniquecode As Long) As Boolean
        Dim customattributefield As ZallaLix.clsCustomAttributeField
        Dim datatypelist As String
        Dim busLogic As SRBusinessLogic.SRBLCustomAttributeField

        'initialize business logic class
        busLogic = New SRBusinessLogic.SRBLCustomAttributeField

        'get the custom attribute field
        customattributefield = busLogic.GetCustomAttributeField(uniquecode)

        'See if it can be used for more than one data type
        If busLogic.CustomAttributeFieldInUse(uniquecode) Then

            'If it is in use then we want to filter the list of data types it can be changed to
            'based on the first entry of the data type (Single number, Decimal number)
            Select Case customattributefield.CustomAttributeFieldDataTypeUC_FK
                ' A field already in use may only switch to types its stored values still fit.
                ' Every group includes 1 (Text). For example, a Decimal field in use is offered
                ' "6,1".
                Case 6 'Decimal number
                    datatypelist = 6 & "," & 1
                ' Text, both lookup list types and multi-line text are interchangeable.
                Case 1, 7, 8, 10 'Text, Lookup List (multi), Lookup List (multi - sortable), Multi-Line Text
                    datatypelist = 1 & "," & 7 & "," & 8 & "," & 10
                Case 9 'Date
                    datatypelist = 9 & "," & 1
                Case 4, 2, 3, 5 'Whole Number, Money, People, Yes/No
                    ' A type not matched by any Case leaves datatypelist empty, so
                    ' RefreshDataTypeList offers all types.
                    datatypelist = 4 & "," & 2 & "," & 3 & "," & 5 & "," & 1
            End Select

            'Pass through the datatypelist where we are only selecting these options
            RefreshDataTypeList(datatypelist)
        Else
            'load up all data types for selection
            RefreshDataTypeList()
        End If

        'Fill out form
        FillCustomAttributeFieldForm(customattributefield)

        'No longer need customattributefield object space for form
        busLogic = Nothing
        customattributefield = Nothing

        ' This always returns True. Callers do not check the result.
        Return True
    End Function
    '----------------------------------------------------------
    'Save the custom attribute field
    '----------------------------------------------------------
    Private Function SaveCustomAttributeField() As Boolean
        Dim customattributefield As ZallaLix.clsCustomAttributeField
        Dim busLogic As SRBusinessLogic.SRBLCustomAttributeField

        'Initialize custom attribute field business logic class
        busLogic = New SRBusinessLogic.SRBLCustomAttributeField

        'Fill in business class
        customattributefield = FillNewCustomAttributeFieldObject()

        'Validate the new custom attribute field name
        If busLogic.ValidateCustomAttributeFieldName(customattributefield) Then
            'If validated then ok to save.  If not then there already exists a field by that name
            busLogic.SaveCustomAttributeField(customattributefield)

            'Assign back to form the unicode
            lblFieldUC.Text = customattributefield.CustomAttributeFieldUC

            'State we saved
            TalneVio.Global.MsgBoxes.Save()

            ' This is the only path that returns True. A duplicate name falls through and returns
            ' the default False, so the dialog stays open for a new name.
            Return True
        Else
            TalneVio.Global.MsgBoxes.StandardWarning("Another field already exists with that name.  Can not save!", "TalneVio")
        End If

        'No longer need space taken up by customattributefield object
        busLogic = Nothing
        customattributefield = Nothing

    End Function
    '---------------------------------------------------------------------------
    'Show or hide lookup list option if data type requires it or not
    '---------------------------------------------------------------------------
    Private Sub cmbDataType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDataType.SelectedIndexChanged
        Dim dataTypeUC As Long

        'Get selected data type
        dataTypeUC = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbDataType))

        'If it requires a lookup then show
        If dataTypeUC = 7 Or dataTypeUC = 8 Then
            gbLookupList.Visible = True
        Else
            gbLookupList.Visible = False
            ' The lookup selection is cleared so a list chosen earlier is not saved with a type
            ' that does not use lists.
            cmbLookupList.SelectedIndex = -1
        End If
    End Sub
    '----------------------------------------------------------
    'Save the custom attribute field and dispose the form
    '----------------------------------------------------------
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim dataTypeUC As Long

        'check to make sure user entered a fieldname 
        If txtFieldName.Text = "" Then
            TalneVio.Global.MsgBoxes.StandardMissingInfo("You must enter a name for the field!")
            Exit Sub
        End If

        'check to make sure user has selected a data type
        If cmbDataType.SelectedIndex = -1 Then
            TalneVio.Global.MsgBoxes.StandardMissingInfo("You must select the data type for the field!")
            Exit Sub
        End If

        'get the selected data type
        dataTypeUC = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbDataType))

        'make sure user selected a lookup list if one needs to be selected
        If (dataTypeUC = 7 Or dataTypeUC = 8) And cmbLookupList.SelectedIndex = -1 Then
            TalneVio.Global.MsgBoxes.StandardMissingInfo("You must select the lookup list for the field!")
            Exit Sub
        End If

        'save the information
        If SaveCustomAttributeField() Then
            ' The result is set only after a successful save. fielduc is read from lblFieldUC,
            ' which now holds the code assigned by the save.
            changed = True

            'if all saved ok then assign the 
            fielduc = lblFieldUC.Text

            'dispose the form
            Me.Dispose()
        End If
    End Sub
    '------------------------------------------------------------------------
    'Find the lookup list uniquecode
    '------------------------------------------------------------------------
    Private Function GetLookupListUC() As Long
        'Find which list they have selected
        Return Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbLookupList))
    End Function
    '------------------------------------------------------------------------
    'Edit the lookup list in case the user wants to add more items
    '------------------------------------------------------------------------
    Private Sub cmdEditLookupList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditLookupList.Click
        CustomFieldLookupListSetupForm.OpenFormEdit(GetLookupListUC())
        ' The refill keeps the current selection and updates the item count shown in the display
        ' text.
        RefreshLookupList()
    End Sub
    '------------------------------------------------------------------------------------
    'Delete a custom attribute field lookup list 
    'only if it is not built in and only if it is not being used
    '------------------------------------------------------------------------------------
    Private Sub cmdRemoveLookupList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveLookupList.Click
        ' The local val hides the Val function inside this sub.
        Dim val As Long
        Dim dt As DataTable
        Dim sqlstring As String
        Dim result As MsgBoxResult

        'Get the lookup list uniquecode
        val = GetLookupListUC()

        'build a sql string to check for if the lookup list is being used or not
        sqlstring = "SELECT CustomAttributeFieldUC FROM tblCustomAttributeFields WHERE CustomAttributeFieldLookupListUC_FK=" & val
        ' Deletion is refused while any field references the list, so no field is left pointing at
        ' a missing list.
        dt = TalneVio.Global.Functions.Data.GetDataTable(sqlstring, False)

        'if the list is being used then warn the user
        If dt.Rows.Count > 0 Then
            TalneVio.Global.MsgBoxes.StandardWarning("The list is connected to a field. Can not delete!", "TalneVio")
            Exit Sub
        End If

        'if not connected to any other table then send query to confirm 
        'to remove the lookup list
        result = TalneVio.Global.MsgBoxes.Delete()

        'if the result was ok then remove the lookup list
        If result = MsgBoxResult.Yes Then
            DeleteCustomAttributeFieldLookupList(val)
            ' The refill drops the deleted list from the combo.
            RefreshLookupList()
        End If
    End Sub
    '------------------------------------------------------------------------------------
    'Delete a custom attribute field lookup list
    ' This prevents any fields from using it
    '------------------------------------------------------------------------------------
    Private Function DeleteCustomAttributeFieldLookupList(ByVal lookuplistuc As Long) As Boolean
        Dim busLogic As SRBusinessLogic.SRBLCustomAttributeFieldLookupList

        'initialize business logic
        busLogic = New SRBusinessLogic.SRBLCustomAttributeFieldLookupList

        'delete the lookup list
        busLogic.DeleteCustomAttributeFieldLookupList(lookuplistuc)

        'no longer need space for busLogic class
        busLogic = Nothing

        Return True
    End Function
    '------------------------------------------------------------------------------------
    'Add a new custom attribute field lookup list
    '------------------------------------------------------------------------------------
    Private Sub cmdNewLookupList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewLookupList.Click
        ' OpenFormNew's result is converted to Long. 0 means no list was created, and any other
        ' value is the new list's code, which then gets selected.
        Dim result As Long

        'Open a new custom attribute field lookup list form
        result = CType(CustomFieldLookupListSetupForm.OpenFormNew(""), Long)

        'refresh list if the result is anything but 0
        If result <> 0 Then
            RefreshLookupList(result)
        End If
    End Sub
    '------------------------------------------------------------------------------------
    'Show or hide the edit and remove lookup list buttons
    '------------------------------------------------------------------------------------
    Private Sub cmbLookupList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLookupList.SelectedIndexChanged
        Dim selValue As String

        selValue = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbLookupList)

        ' An empty selection gives Val 0, so Edit and Remove stay disabled until a real list is
        ' chosen, including after the combo is cleared.
        If Val(selValue) = 0 Then
            cmdEditLookupList.Enabled = False
            cmdRemoveLookupList.Enabled = False
        Else
            cmdEditLookupList.Enabled = True
            cmdRemoveLookupList.Enabled = True
        End If
    End Sub
End Class
