''' <summary>
''' Customer edit panel that sets which fields are read-only from the inherited AllowEdit and
''' IsAddNew flags, reports a fixed preferred size, and switches its background style with
''' UseTabBackground.
''' </summary>
Public Class CustomerDataControl
	Inherits DataControl

    #Region " Overridden Members "

    Protected Overrides Sub OnDataSourceChanged()
    End Sub

    Protected Overrides Sub OnAllowEditChanged()
        ' Not binds tighter than Or, so the ID is editable only when editing is allowed on a new
        ' record, e.g. AllowEdit True with IsAddNew False stays read-only.
        editCustomerId.ReadOnly = Not AllowEdit Or Not IsAddNew
        editCompanyName.ReadOnly = Not AllowEdit
        editContactName.ReadOnly = Not AllowEdit
        editContactTitle.ReadOnly = Not AllowEdit
        editAddress.ReadOnly = Not AllowEdit
        editCity.ReadOnly = Not AllowEdit
        editCountry.ReadOnly = Not AllowEdit
        editFax.ReadOnly = Not AllowEdit
        editPhone.ReadOnly = Not AllowEdit
        editPostalCode.ReadOnly = Not AllowEdit
        editRegion.ReadOnly = Not AllowEdit
    End Sub

    Protected Overrides Sub OnIsAddNewChanged()
        ' IsAddNew can change alone, so the ID rule is reapplied here.
        editCustomerId.ReadOnly = Not AllowEdit Or Not IsAddNew
    End Sub

	Public Overrides ReadOnly Property PreferredSize() As System.Drawing.Size
		Get
			' Same fixed size whatever the content.
			Return New System.Drawing.Size(572, 240)
		End Get
	End Property

    Protected Overrides Sub OnUseTabBackgroundChanged()
        If UseTabBackground Then
            gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Alternate
        Else
            gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Etched
        End If
    End Sub

    #End Region
End Class
