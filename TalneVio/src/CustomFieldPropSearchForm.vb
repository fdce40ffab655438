' Lets the user build a custom-attribute filter for either properties or deals and hands it back
' to a PropertyDealSearchForm. OpenForm loads the table type and target form into the supplied
' instance and shows it modally. The exit button then builds the filter and writes it onto that
' target before closing.
Imports FenriLio
Imports FenriLio.Enums

Public Class CustomFieldPropSearchForm
    Inherits SRCustomControls.SRForm

    Dim TypeTable As eTables
    Dim CustomSearch As FieldValueSearchControl.clsCustomAttributeSearchInfo
    Dim SearchForm As PropertyDealSearchForm

    ''' <summary>
    ''' Only when newData is True is the control reset for the table type; otherwise it keeps the
    ''' state it already holds.
    ''' </summary>
    Public Shared Function OpenForm(ByVal f As CustomFieldPropSearchForm, _
                                    ByVal TypeTable As eTables, _
                                    ByVal SearchForm As PropertyDealSearchForm, _
                                    ByVal newData As Boolean) As String

        f.TypeTable = TypeTable
        f.SearchForm = SearchForm
        If newData = True Then
            f.FieldValueSearchContainerControl2.SetupNewControl(f.TypeTable)
        End If

        f.ShowDialog()
    End Function

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Any table other than ePropertyTable is handled as deals, using the deal prefixes and the
        ' search form's second slot.
        If TypeTable = eTables.ePropertyTable Then
            CustomSearch = FieldValueSearchContainerControl2.GetCustomAttributeSearchInfoObject("P.PropertyUC", "PCA")
            SearchForm.CustomSearch1 = CustomSearch
            ' The indicator label is shown only when the built filter carries a where clause.
            If Not CustomSearch.WhereClause = "" Then
                SearchForm.lblCustom1.Visible = True
            Else
                SearchForm.lblCustom1.Visible = False
            End If
        Else
            CustomSearch = FieldValueSearchContainerControl2.GetCustomAttributeSearchInfoObject("D.DealUC", "DCA")
            SearchForm.CustomSearch2 = CustomSearch
            If Not CustomSearch.WhereClause = "" Then
                SearchForm.lblCustom2.Visible = True
            Else
                SearchForm.lblCustom2.Visible = False
            End If
        End If
        Me.Close()
        Me.Hide()
    End Sub

End Class
