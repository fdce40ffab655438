' Runs the login dialog: a click authenticates the typed user ID and password, then checks that
' the account is active and that the license schema allows a login, and finally runs the shared
' login tasks. Each check that refuses the user sets DialogResult to Cancel itself. The click
' handler disposes the form whenever DialogResult has left None, so the caller sees OK only after
' every step has passed. A second constructor can fill in the credentials and run the whole
' sequence while the form is hidden.
Option Explicit On 
Imports FenriLio
Imports SRBusinessLogic
Imports RalneTo
Imports ZallaLix
Imports TalneVio.[Global]

Public Class frmLogin
    ''' <summary>
    ''' Counts password mismatches for this form instance and is never reset, so the third mismatch
    ''' cancels the dialog.
    ''' </summary>
    Private loginAttempts As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'More comfortable way to do logins.....
    Public Sub New(ByVal UserID As String, Optional ByVal Pwd As String = "")
        InitializeComponent()
        txtUserID.Text = UserID
        ' With a password supplied, the form stays hidden and the click handler runs straight from
        ' the constructor, so the caller gets the outcome without any user input.
        If Pwd <> "" Then
            'then I will hide the actual login
            Me.Visible = False
            txtPassword.Text = Pwd
            cmdLogin_Click(Me, EventArgs.Empty)
        End If
    End Sub

    Private Sub cmdLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLogin.Click
        Dim an_sr As New SRBusinessLogic.SRBLUserSecurity

        Try
            ' Each check runs only if the previous one passed. A False return without an exception
            ' leaves DialogResult at None, so the form stays open for another try.
            If an_sr.AuthenticateUser(txtUserID.Text, txtPassword.Text) Then
                If IsActive() Then
                    If CanLogIn() Then
                        ' OK is set before LoginTasks so that a failure there, or an exception
                        ' caught below, can turn it back to Cancel.
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        'always do the basic LoginTasks
                        If Not Functions.Misc.LoginTasks(txtUserID.Text) Then
                            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                        End If
                    End If
                End If
            End If
        Catch exep As SRBusinessLogic.SRBLExceptionUserNameAndPasswordMismatch
            ' A hidden automatic login has no way to prompt for a retry, so a mismatch there ends
            ' the program.
            If Me.Visible = False Then
                MsgBoxes.StandardError("Internal Error.  TalneVio can not start.")
                ErrorHandling.EndProgram()
            End If
            loginAttempts += 1
            MsgBox("Invalid Username and/or Password!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Invalid")
            ' Example: the first two mismatches only show the message and leave DialogResult at
            ' None; the third sets Cancel, and the form is disposed below.
            If loginAttempts = 3 Then
                MsgBox("Login limit (3) has been reached, please try again later!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Login Limit") 'these six lines were coded for tesk 3403
                Me.DialogResult = DialogResult.Cancel
            End If
        Catch exep As Exception
            ErrorHandling.HandleError(exep)
            ' An exception raised after OK was set, such as inside LoginTasks, must not be
            ' reported to the caller as success.
            If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            End If
        End Try

        ' None means the user may try again; any other result ends the dialog and frees the form.
        If Me.DialogResult <> Windows.Forms.DialogResult.None Then
            Me.Dispose()
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim an_ge As New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")

        ' A user ID passed to the constructor takes precedence over the last login read from the
        ' registry.
        If txtUserID.Text = "" Then
            txtUserID.Text = an_ge.RegistryReadLastLogin()
        End If

        an_ge = Nothing
    End Sub

    Private Sub frmLogin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If txtUserID.Text <> "" Then
            txtPassword.Focus()
        End If
    End Sub

#Region " User Licensing Functions "
    ''' <summary>  If the user limit has been reached this will return false and the form will kick itself out,
    ''' also if the user account is already logged in, it will ask the person to kill it or stay out</summary>
    Private Function CanLogIn() As Boolean
        Dim an_sr As New SRBusinessLogic.SRBLUserSecurity
        Dim an_computer As New FenriLio.InfoClasses.ComputerUserInfo
        Dim myanswer As MsgBoxResult
        Dim mysession As String
        Dim hostname As String

        ' Under any schema other than the two handled here, neither branch runs and the function
        ' returns False without setting DialogResult.
        If an_sr.GetLicenseSchema = FenriLio.Enums.eLicenseSchema.ePerSeat Then
            ' Check that max number of logins isn't exceded
            If an_sr.GetNumberLoggedOn >= an_sr.GetNumberLicenses() Then
                MsgBoxes.StandardError("The maximum number of logins permitted by your license agreement has been reached." & ControlChars.CrLf & _
                    "You cannot log in at this time.")
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Return False
            End If

            ' Set here so that the function still returns True when a session is found and the
            ' user agrees to kill it.
            CanLogIn = True

            ' Check if this user is already logged in
            mysession = an_sr.CheckSession("", an_computer.ComputerName, txtUserID.Text)
            ' An empty string means no session was found for this user on this computer. Otherwise
            ' the same string is shown in the prompt and passed to DeleteSession.
            If mysession <> "" Then
                myanswer = MsgBoxes.StandardQuestion("You are already logged into TalneVio since " & mysession & _
                    " on  the computer named '" & an_computer.ComputerName & "'." & ControlChars.CrLf & "Would you like to kill " & _
                    "the other session and log in now?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Warning")

                If myanswer = MsgBoxResult.Yes Then
                    an_sr.DeleteSession(mysession)
                Else
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Return False
                End If
            End If
        ElseIf an_sr.GetLicenseSchema = FenriLio.Enums.eLicenseSchema.eNamed Then
            CanLogIn = True

            ' Check if this user is already logged in
            mysession = an_sr.CheckSession("", "", txtUserID.Text)
            If mysession <> "" Then
                hostname = an_sr.GetSessionComputerName(mysession)


                myanswer = MsgBoxes.StandardQuestion("You are already logged into TalneVio since " & mysession & _
                                                " on  the computer named '" & hostname & "'." & ControlChars.CrLf & "Would you like to kill " & _
                                           "the other session and log in now?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Warning")

                If myanswer = MsgBoxResult.Yes Then
                    an_sr.DeleteSession(mysession)
                Else
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Return False
                End If
            End If
        End If
    End Function

    Private Function IsActive() As Boolean
        Dim an_sr As New SRBusinessLogic.SRBLUserSecurity

        ' Runs only after authentication has succeeded, and refuses an inactive account with its
        ' own message.
        If an_sr.CheckIfActive(txtUserID.Text) Then
            Return True
        Else
            MsgBoxes.StandardError("Your user account is inactive! Please contact your administrator.", "Inactive User")
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Return False
        End If
    End Function

#End Region

End Class
