' Drives a dialog that creates a new user account or edits an existing one, pairing an
' address-book contact (ContactControl1) with login and security settings (UserControl1).
' OpenToEdit must run first: it decides between edit and add-new mode, loads the contact and user
' objects, fills both controls through LoadInfo and shows the dialog. SaveUserInfo validates the
' contact, then either creates or updates the user through SRBLUserSecurity, and turns
' business-logic exceptions into messages that focus the offending field. CloseForm and the
' Closing handler both ask about unsaved changes through the controls' DidDataChange flags, then
' refresh the calling accounts form.
Imports ZallaLix
Imports SRBusinessLogic
Imports TalneVio.Global.MsgBoxes
Imports TalneVio.Global.ErrorHandling
Imports TalneVio.Global.Functions.User
Imports TalneVio.Global.Functions.Listbox
Imports TalneVio.Global.Functions.Display

Public Class UserForm
#Region " Members "
    Public Enum DataFormEditMode As Integer
        Edit
        AddNew
    End Enum
    ''' <summary>
    ''' Set only by OpenToEdit; LoadInfo reads it to choose the window title and whether the
    ''' entry-type list is filled.
    ''' </summary>
    Private mEditMode As DataFormEditMode

    ''' <summary>
    ''' Contact code for the user; zero means no contact exists yet, which is what puts the form
    ''' into add-new mode.
    ''' </summary>
    Private mUniqueCode As Integer

    Private mContact As clsAddressBook
    Private mContactLocation As clsAddressBookLocation
    Private objContact As New SRBusinessLogic.SRBLAddressBook

    Private mCurrentUser As String

    Private mUser As New clsUser
    ''' <summary>
    ''' An empty value marks a brand-new user: SaveUserInfo then calls CreateUser instead of
    ''' UpdateUser, and the security-rights button stays disabled until the first save.
    ''' </summary>
    Private mUsername As String
    Private objUser As New SRBLUserSecurity
    ''' <summary>
    ''' Replaced by OpenToEdit; its InitializeControls is called when this form closes so the
    ''' accounts list reflects the saves.
    ''' </summary>
    Private caller As New UserAccountsForm
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ' PARAMETER alreadyloaded IS USED BY THE NEW SECURITY WIZARD
    Public Sub OpenToEdit(ByVal whocalled As UserAccountsForm, ByVal username As String, Optional ByVal alreadyloaded As Boolean = False, Optional ByVal inactive As Boolean = False)
        Me.caller = whocalled
        mCurrentUser = FenriLio.PublicVariables.CurrentUserID

        ' A nonzero code means a contact already exists for this username, so the form edits it;
        ' otherwise a blank individual contact with code 0 is built.
        Me.mUniqueCode = GetCurrentUserUniqueCode(username)
        Me.ContactControl1.cmbABookEntityType.ReadOnly = True
        Me.ContactControl1.cmbABookEntityType.Enabled = False

        If mUniqueCode <> 0 Then
            Me.mEditMode = DataFormEditMode.Edit
            Me.mContact = Me.objContact.GetContactInfo(Me.mUniqueCode)
            Me.UserControl1.txtUserName.ReadOnly = True
        Else
            mEditMode = DataFormEditMode.AddNew
            Me.mContact = New clsAddressBookIndividual
            Me.mContact.UniqueCode = 0
            Me.UserControl1.txtUserName.ReadOnly = False

            ' NEW USERS DEFAULT TO UNCHECKED IF STARTED FROM WIZARD 
            If inactive Then
                Me.UserControl1.chkActiveUser.Checked = False
                Me.UserControl1.chkActiveUser.AutoCheck() = False
            Else
                Me.UserControl1.chkActiveUser.Checked = True
                Me.UserControl1.chkActiveUser.AutoCheck() = True
            End If

            'users cannot be private by default
            Me.mContact.IsPrivate = False
        End If
        Me.mUsername = username
        If Me.mUsername <> "" Then
            Me.mUser = objUser.GetUserClass(Me.mUsername)
            Me.cmdSecurityRights.Enabled = True
        Else
            Me.mUser = New clsUser
            Me.cmdSecurityRights.Enabled = False
        End If
        ' PARAMETER alreadyloaded IS USED BY THE NEW SECURITY WIZARD
        Call LoadInfo()
        ' When the caller has already loaded the form, it is filled but not shown as a dialog
        ' here.
        If Not alreadyloaded Then
            TalneVioApp.MainForm.DisplayDialogForm(Me)
        End If

        ' Cleared after loading so that values placed into the controls by LoadInfo do not count
        ' as edits and trigger a save prompt.
        Me.ContactControl1.DidDataChange = False
        Me.UserControl1.DidDataChange = False

    End Sub
    Private Sub LoadInfo()
        'load contact info
        Me.ContactControl1.UseTabBackground = True
        Me.ContactControl1.FillContactForm(mContact, False)

        If Me.mEditMode = DataFormEditMode.AddNew Then
            Me.Text = "Users - New User"
            Me.ContactControl1.IsAddNew = True
            ' Top 1 limits the entry-type list to at most one row, the first entry type whose
            ' class type is named 'Salesperson'.
            Dim strsql As String = "SELECT Top 1 ABookEntryTypeUC as Value, ABookEntryTypeDescription as Display FROM tblABookEntryType INNER JOIN tblABookClassType ON ABookClassTypeUC_FK=ABookClassTypeUC WHERE ABookClassTypeName='Salesperson'"

            Me.ContactControl1.RelatedEntryTypes = FillListBoxWithSql(Me.ContactControl1.lvwEntryTypes, strsql)
        Else
            Me.Text = "Users - " & Me.mContact.FileAs.ToString
            Me.ContactControl1.IsAddNew = False
        End If

        'Load User Control
        Me.UserControl1.PopulateDataFields(Me.mUser)
        Me.UserControl1.Select()
    End Sub
    Public ReadOnly Property EditMode() As DataFormEditMode
        Get
            Return Me.mEditMode
        End Get
    End Property

    ''' <summary>
    ''' Prompts only when either control reports changes: Yes saves and stays open if the save
    ''' fails, No discards, Cancel keeps the form open.
    ''' </summary>
    Private Sub CloseForm()
        If Me.ContactControl1.DidDataChange _
        Or Me.UserControl1.DidDataChange Then
            Dim answer As DialogResult = WouldYouLikeToSave()
            Select Case answer
                Case DialogResult.Yes
                    If Not Me.SaveUserInfo Then Exit Sub
                Case DialogResult.No
                Case DialogResult.Cancel
                    Exit Sub
            End Select
        End If
        ' Resetting the flags before Close means the Closing handler finds no changes and does not
        ' ask a second time.
        Me.ContactControl1.DidDataChange = False
        Me.UserControl1.DidDataChange = False
        Me.caller.InitializeControls()

        TalneVioApp.MainForm.CloseDialogForm()
        Me.Close()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Routes toolbar commands by key: Save only saves, Close goes through the unsaved-changes
    ''' prompt.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Select Case e.Command.Key
            Case Me.cmdSave1.Key
                Me.SaveUserInfo()
            Case Me.cmdClose1.Key
                Me.CloseForm()
        End Select
    End Sub
    ''' <summary>
    ''' Fills mContact from the contact control once it validates and stamps who entered or modified
    ''' it; the object is then handed to CreateUser or UpdateUser. On failed validation it switches
    ''' to tab 1 and focuses the full-name box.
    ''' </summary>
    Private Function SaveContactInfo() As Boolean
        Dim fullName As New FenriLio.Functions.Contact.clsFullName
        If Me.ContactControl1.ValidateForm Then
            Me.mContact = Me.ContactControl1.FillAndGetContactObject
            If Me.mContact.UniqueCode = 0 Then
                Me.mContact.WhoEntered = FenriLio.PublicVariables.CurrentUserID
                Me.ContactControl1.DidDataChange = False
                Me.ContactControl1.DidAddressDataChange = False
                mUniqueCode = mContact.UniqueCode

                Me.ContactControl1.ListEMail()
                Return True
            Else
                Me.mContact.WhoModified = FenriLio.PublicVariables.CurrentUserID
                ' When the edited contact is the logged-in user's own, the global copy is replaced
                ' so the rest of the application sees the new values at once.
                If Me.mContact.UniqueCode = ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode Then  'need to retrieve changes into memory, if required
                    ZallaLix.Global.PublicVariables.CurrentUserContactInfo = Me.mContact
                End If
                Me.ContactControl1.ListEMail()
                Return True
            End If
        Else
            Me.tabContact.SelectedIndex = 1
            Me.ContactControl1.txtFullName.Focus()
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns True only after a successful create or update; validation failures, Exit Function
    ''' paths and caught exceptions all leave the default False, which callers use to cancel
    ''' closing.
    ''' </summary>
    Private Function SaveUserInfo() As Boolean
        Dim objUserSecurity As New SRBLUserSecurity
        Try
            Me.tabContact.Focus()

            ' Commits any pending edit in the teams grid so dtTeams holds it before being passed
            ' to CreateUser or UpdateUser.
            If Not Me.UserControl1.dtTeams Is Nothing Then
                Me.UserControl1.gexTeams.UpdateData()
            End If

            ' A new user always needs its contact saved; an existing user's contact is saved only
            ' when contact or address data changed.
            If Me.mUsername = "" Then   'new user; save contact information
                If Not Me.SaveContactInfo Then Return False
            ElseIf Me.ContactControl1.DidDataChange Or Me.ContactControl1.DidAddressDataChange Then 'admin/manager may not change their own contact info
                If Not Me.SaveContactInfo Then Return False
            End If
            If Me.UserControl1.ValidateForm Then
                If Me.mUsername = "" Then   'new user
                    If objUserSecurity.CreateUser(Me.UserControl1.txtUserName.Text, Me.UserControl1.txtPassword.Text, Me.UserControl1.cmbSecurityGroup.Text, Me.mContact, Me.UserControl1.chkActiveUser.Checked, _
                                                  Me.UserControl1.txtEmailUserName.Text, Me.UserControl1.txtEmailPassword.Text, UserControl1.dtTeams) Then
                        Me.UserControl1.DidDataChange = False
                        Me.ContactControl1.DidDataChange = False
                        Me.ContactControl1.DidAddressDataChange = False
                        Me.cmdSecurityRights.Enabled = True
                        ' After creation the stored username, contact code and contact are
                        ' reloaded so later saves take the update path.
                        mUsername = Me.UserControl1.txtUserName.Text
                        mUniqueCode = GetCurrentUserUniqueCode(mUsername)
                        mContact = objContact.GetContactInfo(mUniqueCode)
                        Return True
                    Else
                        StandardError("Problem saving User Info", "TalneVio")
                        Exit Function
                    End If
                Else    'existing user
                    'dont let the system go over the max number of active users
                    If objUserSecurity.GetLicenseSchema = FenriLio.Enums.eLicenseSchema.eNamed Then
                        If objUserSecurity.GetNumberLicenses <= objUserSecurity.GetNumberActiveUsers Then
                            If Me.UserControl1.chkActiveUser.Checked And Not objUserSecurity.GetUserClass(Me.UserControl1.txtUserName.Text).Active Then
                                StandardError("You have reached the maximum number of active users.  You can not activate this user at this time.", "Maximum Number of Active Users")
                                Me.UserControl1.chkActiveUser.Checked = False
                                Return False
                            End If
                        End If
                    End If

                    If objUserSecurity.UpdateUser(Me.UserControl1.txtUserName.Text, Me.UserControl1.txtPassword.Text, Me.UserControl1.cmbSecurityGroup.Text, Me.mContact, Me.UserControl1.chkActiveUser.Checked, Me.UserControl1.txtEmailUserName.Text, Me.UserControl1.txtEmailPassword.Text, UserControl1.dtTeams) = True Then

                        Me.UserControl1.DidDataChange = False
                        Me.ContactControl1.DidDataChange = False
                        Me.ContactControl1.DidAddressDataChange = False

                        ' Reloads the user from storage and refills the control so the form shows
                        ' what was saved.
                        Me.mUser = objUserSecurity.GetUserClass(Me.UserControl1.txtUserName.Text)
                        Me.UserControl1.PopulateDataFields(Me.mUser)

                        Return True
                    Else
                        StandardError("Problem saving User Info", "TalneVio")
                        Exit Function
                    End If
                End If
            Else
                ' User-control validation failed; the function falls through and returns False.
                Me.tabContact.SelectedIndex = 0
                Me.UserControl1.txtPassword.Focus()
            End If
        Catch bex As SRBLExceptionDefaultUserID
            StandardError("You must choose a different username.  '" & Me.UserControl1.txtUserName.Text & "' is a system-used value and can not be used.", "Invalid Username")
            Me.tabContact.SelectedIndex = 0
            Me.UserControl1.txtUserName.Focus()
            Exit Function
        Catch flex As SRBLExceptionInvalidUserIDLength
            InvalidInfo("Username", "between 1 and 20 characters")
            Me.tabContact.SelectedIndex = 0
            Me.UserControl1.txtUserName.Focus()
            Exit Function
        Catch aex As SRBLExceptionUserIDContainsSpaces
            InvalidInfo("Username", "one word without spaces")
            Me.tabContact.SelectedIndex = 0
            Me.UserControl1.txtUserName.Focus()
            Exit Function
        Catch inte As SRBLExceptionInvalidPasswordLength
            InvalidInfo("Password", "between 1 and 20 characters")
            Me.tabContact.SelectedIndex = 0
            Me.UserControl1.txtPassword.Focus()
            Exit Function
        Catch uae As SRBLExceptionUserNameAlreadyExists
            StandardError("Username already exists. Please choose a different username.", "Invalid Username")
            Me.tabContact.SelectedIndex = 0
            Me.UserControl1.txtUserName.Focus()
            Exit Function
        Catch lisae As SRBLExceptionLastISAdmin
            StandardError("The user is the only member of the IS Admin team and can not be removed from the team.", "IS Admin")
            Me.tabContact.SelectedIndex = 0
            Me.UserControl1.cmdTeams.Focus()
            ' Refills the teams collection in the control after the IS Admin removal is refused.
            Me.UserControl1.FillTeamsCollectionForm()
            Exit Function
        Catch ex As Exception
            HandleError(ex, "", False, False)
        Finally
            ' Runs after every outcome: if the edited username, lowercased, matches the logged-in
            ' user ID, the global contact and user objects are reloaded from storage.
            If LCase(Me.UserControl1.txtUserName.Text) = FenriLio.PublicVariables.CurrentUserID Then
                Dim objAB As New SRBusinessLogic.SRBLAddressBook
                ZallaLix.Global.PublicVariables.CurrentUserContactInfo = objAB.GetContactInfo(ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode)
                ZallaLix.Global.PublicVariables.CurrentUser = objUserSecurity.GetUserClass(FenriLio.PublicVariables.CurrentUserID)
            End If
        End Try
    End Function

    Private Sub cmdSecurityRights_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSecurityRights.Click
        Dim frmSecurity As New SecurityRightsForm
        ' Opens the rights form for the saved username; the button is disabled until a username
        ' exists.
        frmSecurity.OpenForUser(Me.mUsername, Me)
    End Sub

	''' <summary>
	''' Same prompt as CloseForm, but here a Cancel answer or a failed save sets e.Cancel to keep
	''' the form open; only a close that goes ahead refreshes the caller and releases the dialog.
	''' </summary>
	Private Sub UserForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		If Me.ContactControl1.DidDataChange _
		Or Me.UserControl1.DidDataChange Then
			Dim answer As DialogResult = WouldYouLikeToSave()
			Select Case answer
				Case DialogResult.Yes
					If Not Me.SaveUserInfo Then e.Cancel = True
				Case DialogResult.No
				Case DialogResult.Cancel
					e.Cancel = True
			End Select
		End If
		If e.Cancel = False Then
			Me.ContactControl1.DidDataChange = False
			Me.UserControl1.DidDataChange = False
			Me.caller.InitializeControls()

			TalneVioApp.MainForm.CloseDialogForm()
		End If
	End Sub

	Private Sub UserForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		CenterForm(Me)
		' At software level 1 the security-rights button is hidden; at any other level it is
		' shown.
		If clsSYSATRAGlobal.SoftwareLevel = 1 Then
			Me.cmdSecurityRights.Visible = False
		Else
			Me.cmdSecurityRights.Visible = True
		End If
	End Sub

End Class
