''' <summary>
''' The contact form's profiles: cmbProfiles chooses one profile of the contact's collection,
''' cmbProfileType its kind (buyer, investor, lender or tenant) and cmbDealStatus whether it is
''' active. The profile is edited in the panel of its kind. Checking chkMarkToSave on a contact
''' with no profile starts a new one.
''' </summary>
Public Class ContactProfileCollectionDataControl
    Inherits DataControl

    ''' <summary>
    ''' Raised with this control as sender after a kind's panel reports an edit, after the kind or
    ''' status changes, when Save profile is clicked, or when a profile is deleted. Listeners then
    ''' re-read the collection.
    ''' </summary>
    Public Event ChangedItems(ByVal sender As Object, ByVal e As System.EventArgs)

    Friend WithEvents cmbProfiles As SRCustomControls.SRUIComboBox
    Friend WithEvents cmbProfileType As SRCustomControls.SRUIComboBox
    Friend WithEvents cmbDealStatus As SRCustomControls.SRUIComboBox
    Friend WithEvents chkMarkToSave As System.Windows.Forms.CheckBox
    Friend WithEvents pnlProfile As System.Windows.Forms.Panel

    ''' <summary>
    ''' Passed to each kind's panel in FillProfileForm.
    ''' </summary>
    Private mContactForm As ContactForm
    ''' <summary>
    ''' Never Nothing after FillProfileCollectionForm. The same collection object is handed to each
    ''' panel's FillProfileForm along with the shown index.
    ''' </summary>
    Private mCollection As ZallaLix.clsAddressBookProfileCollection
    ''' <summary>
    ''' Position of the shown profile in mCollection, or -1 when none is shown. Every handler that
    ''' writes to a profile checks this first.
    ''' </summary>
    Private mIndex As Integer = -1
    ''' <summary>
    ''' Panel of the shown profile's kind. It is Nothing whenever mIndex is -1.
    ''' </summary>
    Private mEditor As ContactProfileDataControl
    ''' <summary>
    ''' True while this control changes its own combo boxes or builds a panel, so the change
    ''' handlers and Profile_ChangedItems ignore the events that this programmatic filling raises.
    ''' </summary>
    Private mLoading As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.cmbProfiles = New SRCustomControls.SRUIComboBox
        Me.cmbProfileType = New SRCustomControls.SRUIComboBox
        Me.cmbDealStatus = New SRCustomControls.SRUIComboBox
        Me.chkMarkToSave = New System.Windows.Forms.CheckBox
        Me.pnlProfile = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        Me.cmbProfiles.Location = New System.Drawing.Point(4, 4)
        Me.cmbProfiles.Width = 150
        Me.cmbProfileType.Location = New System.Drawing.Point(160, 4)
        Me.cmbProfileType.Width = 110
        Me.cmbDealStatus.Location = New System.Drawing.Point(276, 4)
        Me.cmbDealStatus.Width = 90
        Me.chkMarkToSave.Location = New System.Drawing.Point(372, 4)
        Me.chkMarkToSave.Text = "Save profile"
        Me.chkMarkToSave.AutoSize = True
        Me.pnlProfile.Location = New System.Drawing.Point(0, 30)
        Me.pnlProfile.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.Controls.Add(Me.cmbProfiles)
        Me.Controls.Add(Me.cmbProfileType)
        Me.Controls.Add(Me.cmbDealStatus)
        Me.Controls.Add(Me.chkMarkToSave)
        Me.Controls.Add(Me.pnlProfile)
        Me.ResumeLayout(False)
        Me.cmbProfileType.FillComboboxWithDataTable(TalneVio.Global.Functions.Data.MakeIntoDataTable(New String() {"1", "2", "3", "4"}, New String() {"Buyer", "Investor", "Lender", "Tenant"}), False)
        Me.cmbDealStatus.FillComboboxWithDataTable(TalneVio.Global.Functions.Data.MakeIntoDataTable(New String() {"True", "False"}, New String() {"Active", "Inactive"}), False)
    End Sub

    ''' <summary>
    ''' Entry point. A Nothing collection is replaced by an empty one so that Count and indexing
    ''' below never fail. The first profile is shown, or none if the collection is empty.
    ''' </summary>
    Public Sub FillProfileCollectionForm(ByVal contactform As ContactForm, ByVal profilecollection As ZallaLix.clsAddressBookProfileCollection)
        mContactForm = contactform
        mCollection = profilecollection
        If mCollection Is Nothing Then mCollection = New ZallaLix.clsAddressBookProfileCollection
        FillProfileList()
        If mCollection.Count > 0 Then ShowProfile(0) Else ShowProfile(-1)
    End Sub

    ''' <summary>
    ''' Each list entry's value is the profile's zero-based position as text, and its label counts
    ''' from one. Three profiles give values "0", "1", "2" shown as Profile 1 to Profile 3. With no
    ''' profiles, both arrays are declared with upper bound -1 and are therefore empty.
    ''' </summary>
    Private Sub FillProfileList()
        Dim values(mCollection.Count - 1) As String
        Dim names(mCollection.Count - 1) As String
        Dim i As Integer
        For i = 0 To mCollection.Count - 1
            values(i) = CStr(i)
            names(i) = "Profile " & (i + 1)
        Next
        ' Any selection change raised by the refill is ignored, so it cannot write back or reshow
        ' a profile.
        mLoading = True
        cmbProfiles.FillComboboxWithDataTable(TalneVio.Global.Functions.Data.MakeIntoDataTable(values, names), False)
        mLoading = False
    End Sub

    ''' <summary>
    ''' Shows the profile at index in the panel of its kind; -1 shows none.
    ''' </summary>
    Private Sub ShowProfile(ByVal index As Integer)
        Dim profile As ZallaLix.clsAddressBookProfile
        ' Held for the whole rebuild, so the SetComboSelectionValue calls and any events from the
        ' new panel's filling are not treated as edits.
        mLoading = True
        ' Clearing the panel and mEditor first means that with index -1 nothing is shown and
        ' FillProfileCollectionObject does nothing.
        pnlProfile.Controls.Clear()
        mEditor = Nothing
        mIndex = index
        If index >= 0 Then
            profile = mCollection(index)
            ' Val of a blank or non-numeric kind is 0. Such a profile is stored back as a buyer
            ' before the panel is chosen.
            If Val(profile.ABookProfileClassTypeUC_FK) = 0 Then profile.ABookProfileClassTypeUC_FK = CStr(FenriLio.Enums.eABookProfileTypes.eBuyer)
            ' Any kind that is not investor, lender or tenant falls to Case Else, so the buyer
            ' panel is the fallback.
            Select Case CInt(Val(profile.ABookProfileClassTypeUC_FK))
                Case FenriLio.Enums.eABookProfileTypes.eInvestor
                    Dim ed As New ContactProfileInvestorDataControl
                    AddHandler ed.ChangedItems, AddressOf Profile_ChangedItems
                    mEditor = ed
                Case FenriLio.Enums.eABookProfileTypes.eLender
                    Dim ed As New ContactProfileLenderDataControl
                    AddHandler ed.ChangedItems, AddressOf Profile_ChangedItems
                    mEditor = ed
                Case FenriLio.Enums.eABookProfileTypes.eTenant
                    Dim ed As New ContactProfileTenantDataControl
                    AddHandler ed.ChangedItems, AddressOf Profile_ChangedItems
                    mEditor = ed
                Case Else
                    mEditor = New ContactProfileBuyerDataControl
            End Select
            ' The edit permission is copied before filling, so the panel is filled with the right
            ' setting already in place.
            mEditor.AllowEdit = AllowEdit
            pnlProfile.Controls.Add(mEditor)
            mEditor.FillProfileForm(mContactForm, mCollection, index)
            ' FillProfileForm makes a plain profile a commercial or residential one, which the
            ' conversion leaves without its kind.
            mCollection(index).ABookProfileClassTypeUC_FK = profile.ABookProfileClassTypeUC_FK
            ' The panel shows the view of its profile, commercial or residential (FillProfileForm has
            ' made the profile one or the other), as the panel's calculator and property types read it.
            mEditor.SetupDealTypeView(IIf(Functions.Misc.GetProfileTypeDescription(mCollection(index)) Like "*Commercial", FenriLio.Enums.eABookProfileDealViewTypes.eCommercial, FenriLio.Enums.eABookProfileDealViewTypes.eResidential))
            ' All three selections run under mLoading, so they neither convert the profile again
            ' nor mark it to be saved. The status string becomes a Boolean and then "True" or
            ' "False", which are the values cmbDealStatus holds.
            cmbProfiles.SetComboSelectionValue(CStr(index))
            cmbProfileType.SetComboSelectionValue(mCollection(index).ABookProfileClassTypeUC_FK)
            cmbDealStatus.SetComboSelectionValue(CStr(FenriLio.Functions.DataFormat.GetBooleanFromString(mCollection(index).ABookProfileDealStatusIsActive)))
        End If
        mLoading = False
    End Sub

    ''' <summary>
    ''' Marks the shown profile to be saved and forwards the event unchanged. Events during a load
    ''' are dropped.
    ''' </summary>
    Private Sub Profile_ChangedItems(ByVal sender As Object, ByVal e As System.EventArgs)
        If mLoading Then Exit Sub
        If mIndex >= 0 Then mCollection(mIndex).MarkToSave = True
        RaiseEvent ChangedItems(Me, e)
    End Sub

    ''' <summary>
    ''' FillProfileCollectionObject still sees the old mIndex here, so the panel being left is
    ''' written into its own profile before ShowProfile moves on. The selected value is the position
    ''' text from FillProfileList.
    ''' </summary>
    Private Sub cmbProfiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProfiles.SelectedIndexChanged
        If mLoading Or mCollection Is Nothing Then Exit Sub
        FillProfileCollectionObject()
        ShowProfile(CInt(Val(cmbProfiles.GetComboSelectionValue())))
    End Sub

    ''' <summary>
    ''' A new kind converts the profile, keeping its commercial or residential view.
    ''' </summary>
    Private Sub cmbProfileType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProfileType.SelectedIndexChanged
        ' The panel is written back first, so the conversion starts from the current values. The
        ' old panel's ConvertProfile returns the profile that replaces the entry. ShowProfile then
        ' builds the panel of the new kind.
        If mLoading Or mIndex < 0 Then Exit Sub
        FillProfileCollectionObject()
        mCollection(mIndex) = mEditor.ConvertProfile(mCollection(mIndex), CInt(Val(cmbProfileType.GetComboSelectionValue())))
        mCollection(mIndex).ABookProfileClassTypeUC_FK = cmbProfileType.GetComboSelectionValue()
        mCollection(mIndex).MarkToSave = True
        ShowProfile(mIndex)
        RaiseEvent ChangedItems(Me, e)
    End Sub

    ''' <summary>
    ''' Only marks the profile. The chosen status itself is read in FillProfileCollectionObject.
    ''' </summary>
    Private Sub cmbDealStatus_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDealStatus.SelectedIndexChanged
        If mLoading Or mIndex < 0 Then Exit Sub
        mCollection(mIndex).MarkToSave = True
        RaiseEvent ChangedItems(Me, e)
    End Sub

    ''' <summary>
    ''' Checking the box on an empty collection creates an active buyer profile, adds it, refills
    ''' the list and shows it. In every other case this handler only raises ChangedItems, and the
    ''' check takes effect later in FillProfileCollectionObject.
    ''' </summary>
    Private Sub chkMarkToSave_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMarkToSave.CheckedChanged
        If mLoading Or mCollection Is Nothing Then Exit Sub
        If chkMarkToSave.Checked And mCollection.Count = 0 Then
            Dim profile As New ZallaLix.clsAddressBookProfile
            profile.ABookProfileClassTypeUC_FK = CStr(FenriLio.Enums.eABookProfileTypes.eBuyer)
            profile.ABookProfileDealStatusIsActive = "True"
            profile.MarkToSave = True
            mCollection.Add(profile)
            FillProfileList()
            ShowProfile(0)
        End If
        RaiseEvent ChangedItems(Me, e)
    End Sub

    ''' <summary>
    ''' Writes the shown profile's panel and status back into its profile.
    ''' </summary>
    Public Sub FillProfileCollectionObject()
        ' Does nothing when no profile is shown. Profile switches, kind changes and
        ' GetCurrentProfile all call this first.
        If mIndex < 0 Or mEditor Is Nothing Then Exit Sub
        mEditor.FillProfileObject()
        mCollection(mIndex).ABookProfileDealStatusIsActive = cmbDealStatus.GetComboSelectionValue()
        ' Save profile marks the shown profile to be saved (the buyer's panel reports no edits).
        If chkMarkToSave.Checked Then mCollection(mIndex).MarkToSave = True
    End Sub

    ''' <summary>
    ''' Fails only when a profile is shown but no kind is selected. With no profile it always
    ''' passes.
    ''' </summary>
    Public Function ValidateSave() As Boolean
        If mIndex >= 0 AndAlso cmbProfileType.SelectedIndex = -1 Then
            TalneVio.Global.MsgBoxes.StandardError("Please choose the kind of profile.", "Profile")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Clears the box under mLoading, so no profile is created and ChangedItems is not raised.
    ''' </summary>
    Public Sub ResetMarkToSave()
        mLoading = True
        chkMarkToSave.Checked = False
        mLoading = False
    End Sub

    ''' <summary>
    ''' The panel is written back before returning, so the caller gets the current edits. Returns
    ''' Nothing when no profile is shown.
    ''' </summary>
    Public Function GetCurrentProfile() As ZallaLix.clsAddressBookProfile
        If mIndex < 0 Then Return Nothing
        FillProfileCollectionObject()
        Return mCollection(mIndex)
    End Function

    ''' <summary>
    ''' Compares Val of each profile's UC, so a blank UC counts as 0. The first match is shown. With
    ''' no match, the display stays as it was.
    ''' </summary>
    Public Sub SelectProfile(ByVal profileuc As Long)
        Dim i As Integer
        For i = 0 To mCollection.Count - 1
            If Val(mCollection(i).ABookProfileUC) = profileuc Then
                ShowProfile(i)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' The profile leaves the collection; saving the contact deletes it from the database.
    ''' </summary>
    Public Sub DeleteCurrentProfile()
        ' After removal the first remaining profile is shown, or none. ChangedItems is raised with
        ' EventArgs.Empty.
        If mIndex < 0 Then Exit Sub
        mCollection.Remove(mCollection(mIndex))
        FillProfileList()
        If mCollection.Count > 0 Then ShowProfile(0) Else ShowProfile(-1)
        RaiseEvent ChangedItems(Me, System.EventArgs.Empty)
    End Sub
End Class
