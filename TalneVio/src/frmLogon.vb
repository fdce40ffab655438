''' <summary>
''' A test form for the user-security business layer. Each button handler builds its own
''' SRBusinessLogic.SRBLUserSecurity object, reads the text boxes and check boxes of one panel, and
''' makes a single call on that object. Boolean results are reported with MsgBox, while list calls
''' bind one named table of the returned DataSet to a list box or grid. Handlers keep no state
''' between clicks beyond the controls themselves. Paired buttons read the same boxes: checking and
''' listing rights for a user both use txtUserIDHR, and adding and removing a user right both use
''' txtUserIDASR.
''' </summary>
Public Class frmLogon
    Inherits SRCustomControls.SRForm

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

    ''' <summary>
    ''' These instance fields are set after MyBase.New returns and before InitializeComponent runs,
    ''' so each form instance gets its own crypto object. Each string is turned into bytes with
    ''' UTF-8, and both arrays go to the SRCCrypto constructor below.
    ''' </summary>
    Dim bytKey() As Byte = System.Text.Encoding.UTF8.GetBytes("PLACEHOLDER_KEY_24_BYTES")
    Dim bytIV() As Byte = System.Text.Encoding.UTF8.GetBytes("PLACEHOLDER_IV_24_BYTES_")
    Dim objCrypto As New RalneTo.SRCCrypto(bytKey, bytIV)

#Region "WINDOWS FORM DESIGNER"
    Private Sub cmdCreateUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateUser.Click

        'Set object to Bus Logic class
        Dim SRBLUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        'Create a new User
        Try

            ' A False result is turned into error 10003 by Err.Raise, so the single Catch shows
            ' its description text. An exception thrown inside CreateUser itself reaches the same
            ' MsgBox.
            If SRBLUserSecurity.CreateUser(txtUserID.Text, txtPassword.Text, txtUserGroup.Text) Then
                MsgBox("user Created")
            Else
                Err.Raise(10003, "Create Users", "User has not been created")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub txtLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLogin.Click
        'Set object to Bus Logic class
        Dim SRBLUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        ' Only success is reported, so a False result leaves the form silent. There is no Try
        ' here, so an exception from AuthenticateUser is not caught in this handler.
        If SRBLUserSecurity.AuthenticateUser(txtUserIDL.Text, txtPasswordL.Text) Then
            MsgBox("User Authenticated")
        End If

    End Sub

    Private Sub cmdListUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdListUsers.Click
        Dim dsUsers As DataSet

        'Set object to Bus Logic class
        Dim SRBLUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        'Get Users dataset
        dsUsers = SRBLUserSecurity.GetUser()

        ' Tables("Users") gives Nothing when the DataSet has no table of that name, and the
        ' Columns lookups on the next lines would then throw. They also throw if the UserID column
        ' is missing.
        lstUsers.DataSource = dsUsers.Tables("Users")
        ' ValueMember and DisplayMember both name UserID, so the list shows the user ID and also
        ' returns it as the selected value.
        lstUsers.ValueMember = dsUsers.Tables("Users").Columns("UserID").ColumnName
        lstUsers.DisplayMember = dsUsers.Tables("Users").Columns("UserID").ColumnName

    End Sub

    Private Sub cmdHasRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHasRight.Click
        'Set object to Bus Logic class
        Dim SRBLUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        ' Val reads only the leading number of the text and gives 0 when there is none. For
        ' example, "12a" becomes 12 and "abc" becomes 0, so a bad entry is checked as right 0
        ' rather than rejected.
        If SRBLUserSecurity.UserHasSecurityRight(txtUserIDHR.Text, Val(txtSecurityRightHR.Text)) Then
            MsgBox("User Has Right")
        Else
            MsgBox("User Does Not Have Right")
        End If

    End Sub

    Private Sub cmdListRights_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdListRights.Click
        Dim dsRights As DataSet

        'Set object to Bus Logic class
        Dim SRBLUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        ' This reads the same user box as the right check above, so a user can be tested and then
        ' listed without retyping.
        dsRights = SRBLUserSecurity.GetUserSecurityRights(txtUserIDHR.Text)

        dagRights.DataSource = dsRights.Tables("UserSecurityRights")

    End Sub


    Private Sub cmdCreateGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateGroup.Click

        'Set object to Bus Logic class
        Dim SRBLUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        'Create a new group
        Try

            ' This follows the same pattern as user creation: a False result becomes error 10003,
            ' and the Catch shows its message.
            If SRBLUserSecurity.CreateGroup(txtGroupID.Text, txtGroupDescription.Text) Then
                MsgBox("group Created")
            Else
                Err.Raise(10003, "Create Groups", "Group has not been created")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub cmdListGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdListGroups.Click
        Dim dsGroups As DataSet

        'Set object to Bus Logic class
        Dim SRBLUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        dsGroups = SRBLUserSecurity.GetGroup()

        lstGroups.DataSource = dsGroups.Tables("Groups")
        ' The groups list both shows and returns UserSecurityGroupID. As with users, a missing
        ' "Groups" table or column makes these lookups throw.
        lstGroups.ValueMember = dsGroups.Tables("Groups").Columns("UserSecurityGroupID").ColumnName
        lstGroups.DisplayMember = dsGroups.Tables("Groups").Columns("UserSecurityGroupID").ColumnName

    End Sub

    Private Sub cmdGroupHasRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupHasRight.Click
        'Set object to Bus Logic class
        Dim SRBLUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        ' The right number goes through Val, so non-numeric text is checked as right 0.
        If SRBLUserSecurity.GroupHasSecurityRight(txtGroupIDHR.Text, Val(txtGroupSecurityRightHr.Text)) Then
            MsgBox("Group Has Right")
        Else
            MsgBox("Group Does Not Have Right")
        End If

    End Sub

    Private Sub cmdListRightsGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdListRightsGroup.Click
        Dim dsGroupRights As DataSet

        'Set object to Bus Logic class
        Dim SRBLUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        dsGroupRights = SRBLUserSecurity.GetGroupSecurityRights(txtGroupIDHR.Text)

        dagGroupRights.DataSource = dsGroupRights.Tables("GroupSecurityRights")

    End Sub

    Private Sub cmdAddUserRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddUserRight.Click
        'Set object to Bus Logic class
        Dim SRBLUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        ' The deny check box is passed as the third argument, and the message covers both adding
        ' and updating. A False result shows nothing.
        If SRBLUserSecurity.AddUserSecurityRight(txtUserIDASR.Text, Val(txtSecurityRightASR.Text), chkUserDeny.Checked) Then
            MsgBox("User Right Added/Updated")
        End If

    End Sub

    Private Sub cmdRemoveUserRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveUserRight.Click
        'Set object to Bus Logic class
        Dim SRBLUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        ' This reads the same user and right boxes as the add button above. Only a True result is
        ' reported.
        If SRBLUserSecurity.RemoveUserSecurityRight(txtUserIDASR.Text, Val(txtSecurityRightASR.Text)) Then
            MsgBox("User Right Removed")
        End If
    End Sub

    Private Sub cmdAddGroupRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddGroupRight.Click
        'Set object to Bus Logic class
        Dim SRBLUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        ' The group deny check box plays the same role as chkUserDeny does for users.
        If SRBLUserSecurity.AddGroupSecurityRight(txtGroupIDASR.Text, Val(txtGroupSecurityRightASR.Text), chkGroupDeny.Checked) Then
            MsgBox("Group Right Added/Updated")
        End If

    End Sub

    Private Sub cmdRemoveGroupRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveGroupRight.Click
        'Set object to Bus Logic class
        Dim SRBLUserSecurity As New SRBusinessLogic.SRBLUserSecurity

        ' This uses the same group and right boxes as the add button, and a False result shows
        ' nothing.
        If SRBLUserSecurity.RemoveGroupSecurityRight(txtGroupIDASR.Text, Val(txtGroupSecurityRightASR.Text)) Then
            MsgBox("Group Right Removed")
        End If
    End Sub


    Private Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.Click

    End Sub


#End Region

    Private Sub TabPage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage3.Click

    End Sub

    Private Sub frmLogon_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
