' Shows one deal's fields from the usp_GetDealsByType result in text boxes. When the data source
' changes, twelve boxes are bound to their columns and editing is turned off. OnAllowEditChanged
' sets each box's read-only state from AllowEdit. On load, OnRefreshLists reapplies that state and
' the salespeople label caption is picked from a custom feature flag.
Imports ZallaLix.[Global]

Public Class TransactionDataControl
    Inherits DataControl


#Region " Class Contructor(s) "


  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

  End Sub


#End Region


#Region " Class Overrides "

    Protected Overrides Sub OnDataSourceChanged()
        ' Each call binds a box's Text property to a column of the usp_GetDealsByType member; the
        ' column name "Date Entered" contains a space and must match exactly.
        AddBinding(txtTransName, "Text", "usp_GetDealsByType.DealName")
        AddBinding(txtPropName, "Text", "usp_GetDealsByType.PropertyName")
        AddBinding(txtTransType, "Text", "usp_GetDealsByType.DealType")
        AddBinding(txtMainContact, "Text", "usp_GetDealsByType.MainContact")
        AddBinding(txtStatus, "Text", "usp_GetDealsByType.Status")
        AddBinding(txtAddress, "Text", "usp_GetDealsByType.Address")
        AddBinding(txtCity, "Text", "usp_GetDealsByType.PropertyCity")
        AddBinding(txtState, "Text", "usp_GetDealsByType.PropertyState")
        AddBinding(txtZipCode, "Text", "usp_GetDealsByType.PropertyZip")
        AddBinding(txtLocation, "Text", "usp_GetDealsByType.PropertyLocation")
        AddBinding(txtClassification, "Text", "usp_GetDealsByType.PropertyClassificationType")
        AddBinding(txtDateEntered, "Text", "usp_GetDealsByType.Date Entered")
        ' Set after the bindings, so a newly bound record starts out view-only.
        AllowEdit = False
    End Sub

    Protected Overrides Sub OnAllowEditChanged()

        ' A box is read-only exactly when AllowEdit is False; txtSalespeople is included here
        ' although no binding is added for it.
        txtTransName.ReadOnly = Not AllowEdit
        txtPropName.ReadOnly = Not AllowEdit
        txtTransType.ReadOnly = Not AllowEdit
        txtStatus.ReadOnly = Not AllowEdit
        txtSalespeople.ReadOnly = Not AllowEdit
        txtMainContact.ReadOnly = Not AllowEdit
        txtAddress.ReadOnly = Not AllowEdit
        txtCity.ReadOnly = Not AllowEdit
        txtState.ReadOnly = Not AllowEdit
        txtZipCode.ReadOnly = Not AllowEdit
        txtLocation.ReadOnly = Not AllowEdit
        txtClassification.ReadOnly = Not AllowEdit
        txtDateEntered.ReadOnly = Not AllowEdit

    End Sub

    Public Overrides ReadOnly Property PreferredSize() As System.Drawing.Size
        Get
            Return New Size(400, 345)
        End Get
    End Property

    Protected Overrides Sub OnRefreshLists()
        ' Refreshing lists here only reapplies the read-only state.
        OnAllowEditChanged()
    End Sub

    Private Sub PropertyDataControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Call method to populate drop down lists
        OnRefreshLists()
        ' The flag is compared as a string to "True"; any other value selects the Salespeople
        ' caption.
        If PublicVariables.CustomFeatures.DealTeams = "True" Then
            lblSalespeople.Text = "Deal Team"
        Else
            lblSalespeople.Text = "Salespeople"
        End If
    End Sub

#End Region

End Class
