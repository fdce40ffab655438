' Gives callers shared helper functions for two custom combo box types. Each helper passes its
' arguments straight to the method of the same name on the control and returns that method's
' result. The Sql variants first run the query through Functions.Data.GetDataTable with False as
' its second argument. They then hand the resulting DataTable to the matching DataTable variant,
' so all filling is done by the control's own fill methods.
Namespace [Global].Functions
Public Class ComboBox


    ''' <summary>
    ''' Methods with MC in their name take an SRMCCComboBox, while the rest take an SRUIComboBox.
    ''' </summary>
    Shared Function GetComboSelectionValue(ByRef cmb As SRCustomControls.SRUIComboBox) As String
        Return cmb.GetComboSelectionValue()
    End Function
    Shared Function GetComboSelectionDisplay(ByRef cmb As SRCustomControls.SRUIComboBox) As String
        Return cmb.GetComboSelectionDisplay()
    End Function

    ''' <summary>
    ''' No return type is declared, so whatever the control's SetMCComboSelectionValue returns comes
    ''' back typed as Object.
    ''' </summary>
    Shared Function SetMCComboSelectionValue(ByRef cmb As SRCustomControls.SRMCCComboBox, ByVal value As String)
        Return cmb.SetMCComboSelectionValue(value)
    End Function

    Shared Function GetMCComboSelectionValue(ByRef cmb As SRCustomControls.SRMCCComboBox) As String
        Return cmb.GetMCComboSelectionValue()
    End Function

    Shared Function SetComboSelection(ByRef cmb As SRCustomControls.SRUIComboBox, ByVal columnname As String, ByVal text As String) As Long
        Return cmb.SetComboSelection(columnname, text)
    End Function

    Shared Function SetComboSelectionValue(ByRef cmb As SRCustomControls.SRUIComboBox, ByVal value As String) As Long
        Return cmb.SetComboSelectionValue(value)
    End Function

    ''' <summary>
    ''' The query result is not checked before filling, so whatever GetDataTable returns is passed
    ''' on together with keepselected and addblankrecord, whose defaults are True and False.
    ''' </summary>
    Shared Function FillComboboxWithSql(ByRef combo As SRCustomControls.SRUIComboBox, ByVal sql As String, Optional ByVal keepselected As Boolean = True, Optional ByVal addblankrecord As Boolean = False) As Long
        Dim dt As DataTable = Functions.Data.GetDataTable(sql, False)
        Return FillComboboxWithDataTable(combo, dt, keepselected, addblankrecord)

    End Function

    Shared Function FillComboboxWithDataTable(ByRef combo As SRCustomControls.SRUIComboBox, ByVal dt As DataTable, Optional ByVal keepselected As Boolean = True, Optional ByVal addblankrecord As Boolean = False) As Long

        Return combo.FillComboboxWithDataTable(dt, keepselected, addblankrecord)

    End Function

    ''' <summary>
    ''' Unlike the other fills, this takes a DataTable plus a filter string and leaves applying that
    ''' filter to the control's FillComboboxWithDataView.
    ''' </summary>
    Shared Function FillComboboxWithDataView(ByRef combo As SRCustomControls.SRUIComboBox, ByVal dt As DataTable, ByVal filter As String, Optional ByVal keepselected As Boolean = True, Optional ByVal addblankrecord As Boolean = False) As Long

        Return combo.FillComboboxWithDataView(dt, filter, keepselected, addblankrecord)

    End Function

    ''' <summary>
    ''' Follows the same route as FillComboboxWithSql, with the extra columnheaders flag (default
    ''' True) forwarded ahead of keepselected and addblankrecord.
    ''' </summary>
    Shared Function FillMCComboboxWithSql(ByRef combo As SRCustomControls.SRMCCComboBox, ByVal sql As String, Optional ByVal columnheaders As Boolean = True, Optional ByVal keepselected As Boolean = True, Optional ByVal addblankrecord As Boolean = False) As Long
        Dim dt As DataTable = Functions.Data.GetDataTable(sql, False)
        Return FillMCComboboxWithDataTable(combo, dt, columnheaders, keepselected, addblankrecord)

    End Function

    Shared Function FillMCComboboxWithDataTable(ByRef combo As SRCustomControls.SRMCCComboBox, ByVal dt As DataTable, Optional ByVal columnheaders As Boolean = True, Optional ByVal keepselected As Boolean = True, Optional ByVal addblankrecord As Boolean = False) As Long

        Return combo.FillMCComboboxWithDataTable(dt, columnheaders, keepselected, addblankrecord)

    End Function
    ''' <summary>
    ''' Declared as a Sub, so any result from the control's SetMCComboSelectionWhere is discarded.
    ''' </summary>
    Shared Sub SetMCComboSelectionWhere(ByRef cmb As SRCustomControls.SRMCCComboBox, ByVal column As String, ByVal value As String)

        cmb.SetMCComboSelectionWhere(column, value)

    End Sub

    Shared Function SetComboSelectionDisplay(ByRef cmb As SRCustomControls.SRUIComboBox, ByVal Display As String) As Long
        Return cmb.SetComboSelectionDisplay(Display)
    End Function

End Class
End Namespace
