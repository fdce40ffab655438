''' <summary>
''' Starts a new property: asks for its type, name, address and main contact, saves it (as a member
''' of the package it was started from, if any) and opens it in the property window for the rest.
''' </summary>
Public Class NewPropertyWizardForm
    Inherits SRCustomControls.SRForm

    ''' <summary>
    ''' The package the property joins; 0 when it was started outside a package.
    ''' </summary>
    Private mPackageUC As Long
    ''' <summary>
    ''' The window the wizard was started from; a package's property list is refreshed after the
    ''' save, as are the property folders.
    ''' </summary>
    Private mCaller As Form

    ''' <summary>
    ''' PropertyClass is the property type a properties sub-folder stands for (its entry type); it
    ''' is preselected when given.
    ''' </summary>
    Public Shared Sub OpenNewForm(ByVal PackageUC As Long, ByVal Caller As Form, ByVal PropertyClass As String)
        Dim f As New NewPropertyWizardForm
        f.mPackageUC = PackageUC
        f.mCaller = Caller
        Functions.ComboBox.FillComboboxWithSql(f.cmbPropertyClass, "SELECT PropertyClassificationUC as Value, PropertyClassificationType as Display " & _
            "FROM tblPropertyClassification ORDER BY PropertyClassificationType")
        If PropertyClass <> "" Then Functions.ComboBox.SetComboSelectionValue(f.cmbPropertyClass, PropertyClass)
        f.RefreshAllContactCombos()
        TalneVioApp.MainForm.DisplayDialogForm(f)
    End Sub

    ''' <summary>
    ''' Refills the main contact list, keeping the contact chosen; ContactForm calls it after a
    ''' contact is added from here.
    ''' </summary>
    Public Sub RefreshAllContactCombos()
        Dim mABook As New SRBusinessLogic.SRBLAddressBook
        Dim dt As DataTable

        dt = mABook.GetContactsForUser(FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.[Global].PublicVariables.CurrentUserContactInfo.UniqueCode, ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, 0, "", "")
        ' A blank first row leaves the main contact unset.
        Call Functions.ComboBox.FillComboboxWithDataTable(cmbMainContact, dt, True, True)
    End Sub

    Private Sub cmdNewContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewContact.Click
        ContactForm.ShowContactForm(0, 0, Me)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A type and a name or street are required, and a name another property of the user's lists
    ''' already has is refused. The wizard closes once the property is saved.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim objProperty As New SRBusinessLogic.SRBLProperty
        Dim prop As New ZallaLix.clsProperty

        If Val(Functions.ComboBox.GetComboSelectionValue(cmbPropertyClass) & "") = 0 Then
            [Global].MsgBoxes.MissingInfo("a property type")
            cmbPropertyClass.Focus()
            Exit Sub
        End If
        If Trim(txtFileAs.Text) = "" And Trim(txtStreetName.Text) = "" Then
            [Global].MsgBoxes.MissingInfo("a property name or street")
            txtFileAs.Focus()
            Exit Sub
        End If

        prop.PropertyClassificationUC_FK = CStr(Functions.ComboBox.GetComboSelectionValue(cmbPropertyClass))
        prop.PropertyFileAsName = Trim(txtFileAs.Text)
        prop.PropertyStreetNumber = Trim(txtStreetNumber.Text)
        prop.PropertyStreetName = Trim(txtStreetName.Text)
        prop.PropertyCity = Trim(txtCity.Text)
        prop.PropertyZip = Trim(txtZip.Text)
        prop.PropertyMainContactABookUC_FK = Functions.ComboBox.GetComboSelectionValue(cmbMainContact) & ""
        prop.PropertyDateTimeEntered = FenriLio.Functions.Dates.GetNow("")
        prop.PropertyWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID

        If prop.PropertyFileAsName <> "" AndAlso objProperty.GetPropertyDuplicate(prop) <> 0 Then
            [Global].MsgBoxes.DuplicateInfo("A property named '" & prop.PropertyFileAsName & "' already exists!  Please correct!")
            txtFileAs.Focus()
            Exit Sub
        End If

        ' The package link is written with the property, as one of its parent links.
        If mPackageUC <> 0 Then
            objProperty.InitializePart(prop, ZallaLix.clsProperty.eParts.ePropertyParentChildRelationships)
            prop.PropertyParentUCs = CStr(mPackageUC)
        End If

        If Not objProperty.SaveProperty(prop) Then
            [Global].MsgBoxes.StandardError("Problem saving Property")
            Exit Sub
        End If

        If Not mCaller Is Nothing AndAlso Not mCaller.IsDisposed AndAlso TypeOf mCaller Is PropertyList Then
            DirectCast(mCaller, PropertyList).RefreshList()
        End If
        TalneVioApp.MainForm.ReloadFolders(GetType(PropertiesFolder), GetType(PropertiesSubFolder))
        Me.Close()
        PropertyForm.OpenForm(CLng(prop.PropertyUC))
    End Sub

End Class
