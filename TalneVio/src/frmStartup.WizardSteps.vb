' Drives a startup wizard form that shows one panel at a time (welcome, registration, manual
' activation, company info, user info) and walks the user through license registration, entering
' company details and creating the first administrator account. The form-level openMode value
' picks the starting panel on Load, and each button hides its panel and shows the next one. Name
' and company text boxes on different panels are copied to each other when they lose focus, so
' later steps reuse what was typed earlier. Manual activation stores an encrypted local key, and
' CheckManualKeyOK compares an entered code against that stored key.
Imports TalneVio.Global
Imports System.ComponentModel
Imports System.Data.OleDb

Imports ZallaLix.SYSATRALicensing
Imports ZallaLix
Imports SRBusinessLogic
Imports System.Data.SqlClient
Imports SRLicensing
Imports SRLicensing.SRLicensing


Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the starting panel from openMode. Any value not matched below falls through to the
    ''' final Else, which shows only the welcome panel. The createuser and EditCompanyInfo branches
    ''' leave panel selection to the helpers they call.
    ''' </summary>
    Private Sub frmStartup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If openMode = "demo" Then
            pnWelcome.Show()
            pnWelcome.Visible = True
            pnCompanyInfo.Visible = False
            pnRegistration.Visible = False
            pnUserInfo.Visible = False
            pnManualActivation.Visible = False
            pnCompanyInfo.Visible = False
            Me.Text = "Welcome"
            ' Hides the title-bar control box, so in demo mode the window offers no close or
            ' minimize buttons.
            Me.ControlBox = False
        ElseIf openMode = "registernow" Then
            FillScreen(pnRegistration)
            txtLicenseKey1.Focus()
            pnRegistration.Show()
            pnWelcome.Visible = False
            pnRegistration.Visible = True
            pnUserInfo.Visible = False
            pnCompanyInfo.Visible = False
            pnManualActivation.Visible = False
            Me.Text = "Registration"
            ' A paid-in-full attempt turns the registration panel into a reactivation screen:
            ' Register, Buy Now and Activate Later are hidden, Reactivate is shown, and the manual
            ' activation button is moved into the freed space.
            If paidInFullAttempt Then
                cmdActivateLater.Visible = False
                cmdManualActivationFromRegistration.Left = 168
                cmdReactivate.Visible = True
                cmdRegister.Visible = False
                lblRegisterInfo.Visible = False
                cmdBuyNow.Visible = False
                lblBottomLine.Visible = False
                lblMiddlePart.Text = "If you are unable to connect to the internet, please click Manual Activation."
                license = objSRDB.GetLicenseComplete
                If Len(license.LicenseKey) > 0 Then
                    ' Expects the stored key to hold at least three dash-separated parts. For
                    ' example, "AAAA-BBBB-CCCC" fills the three boxes with AAAA, BBBB and CCCC,
                    ' and any further parts are ignored.
                    Dim licenseArray() As String = Split(license.LicenseKey, "-")
                    txtLicenseKey1.Text = licenseArray(0)
                    txtLicenseKey2.Text = licenseArray(1)
                    txtLicenseKey3.Text = licenseArray(2)
                End If


            End If

        ElseIf openMode = "manualRegistration" Then
            pnManualActivation.Visible = True
            pnManualActivation.Show()
            pnWelcome.Visible = False
            pnRegistration.Visible = False
            pnUserInfo.Visible = False
            pnCompanyInfo.Visible = False
            Me.Text = "Manual Activation"
            ' On a paid-in-full attempt the stored license is loaded and Cancel is hidden, so this
            ' panel cannot be cancelled.
            If paidInFullAttempt Then
                license = objSRDB.GetLicenseComplete
                cmdCancelManualActivation.Visible = False

            End If

        ElseIf openMode = "createuser" Then
            If checkForCompanyInfoAndShowCompanyInfo() = True Then
            End If
        ElseIf openMode = "EditCompanyInfo" Then
            loadCompanyInfo()

        Else
            pnWelcome.Visible = True
            pnCompanyInfo.Visible = False
            pnRegistration.Visible = False
            pnUserInfo.Visible = False
            pnManualActivation.Visible = False
        End If


    End Sub
    Private Sub cmdCompanyNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCompanyNext.Click
        saveCompanyInfo()
    End Sub
    ''' <summary>
    ''' Saves nothing and keeps the current panel when checkAllRequiredFields fails. After a save,
    ''' comingfrom "admin" closes the form; any other value moves on to the user-info step.
    ''' </summary>
    Private Sub saveCompanyInfo(Optional ByVal comingfrom As String = "")

        Dim companyInfoClass As New clsCompanyInfo
        Dim bl As New SRBLCompanyInfo


        If checkAllRequiredFields() Then

            ' Prefers the company name typed on the registration panel and falls back to the
            ' company-info box when that one is empty.
            companyInfoClass.CompanyName = IIf(Len(txtCompanyName.Text) > 0, txtCompanyName.Text, txtCompany.Text)
            companyInfoClass.CompanyAddress = txtAddress.Text
            companyInfoClass.CompanyCity = txtCity.Text
            companyInfoClass.CompanyState = txtState.Text
            companyInfoClass.CompanyZip = txtZip.Text
            companyInfoClass.CompanyEmail = txtEmail.Text
            companyInfoClass.CompanyFax = txtFax.Text
            companyInfoClass.CompanyInitials = txtCoInitials.Text
            companyInfoClass.CompanyPhone = txtPhone.Text

            ' The company record is written before any panel change or close, so closing in the
            ' admin case happens only after the data is stored.
            bl.CreateCompanyInfo(companyInfoClass)

            pnCompanyInfo.Visible = False
            If comingfrom = "admin" Then
                Me.Close()
                Me.Dispose()
            Else
                pnUserInfo.Visible = True
                txtLogin.Focus()
                checkForUserAndShowUser()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Creates the first user with the Admin role, together with an address-book contact and a
    ''' default business location, then signs that user in. Typed exceptions from the business layer
    ''' are turned into specific messages; any other error is logged.
    ''' </summary>
    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click


        Try

            Dim bl As SRBLUserSecurity = New SRBLUserSecurity
            Dim ab As clsAddressBookIndividual = New clsAddressBookIndividual
            Dim abLocation As clsAddressBookLocation = New clsAddressBookLocation
            Dim blAddressBook As New SRBLAddressBook

            ' Rejects a length of 0 or more than 20 characters before anything is created. An
            ' empty password or one with 21 characters stops here.
            If Len(txtPassword.Text) < 1 Or Len(txtPassword.Text) > 20 Then
                MsgBoxes.InvalidInfo("Passwords ", " a length of 1-20 characters. Please choose a different password.")
                Exit Sub
            End If

            If txtPassword.Text = txtConfirmPassword.Text Then

                'User security
                ab.FirstName = txtFirstName.Text
                ab.LastName = txtLastName.Text
                ab.EMail1 = txtEmail.Text
                ab.PhoneBusiness1 = txtPhone.Text & ""
                ab.PhoneBusinessFax = txtFax.Text & ""
                ab.CompanyName = txtCompany.Text
                ' FileAs is built as last name, comma, space, first name.
                ab.FileAs = txtLastName.Text + ", " + txtFirstName.Text
                ab.StatusUC_FK = 22
                ab.IsPrivate = False

                Dim DtSalesperson As New DataTable
                ' Looks up the first address-book entry type whose class type is named Salesperson
                ' and tags the new contact with it. When no row matches, the related entry type is
                ' left as Nothing.
                Dim strSql As String = "SELECT Top 1 ABookEntryTypeUC" & _
                              " FROM tblABookEntryType INNER JOIN tblABookClassType" & _
                              " ON ABookClassTypeUC_FK=ABookClassTypeUC" & _
                              " WHERE ABookClassTypeName='Salesperson'"
                DtSalesperson = Functions.Data.GetDataTable(strSql, False)
                Dim stSalespersonUCFK As String
                If DtSalesperson.Rows.Count > 0 Then
                    stSalespersonUCFK = DtSalesperson.Rows(0).Item("ABookEntryTypeUC") & ""

                End If
                ab.RelatedEntryTypes = stSalespersonUCFK

                ' The catch blocks below turn the typed exceptions raised here or later in the Try
                ' into username and password messages.
                bl.CreateUser(txtLogin.Text, txtPassword.Text, "Admin", ab, True, "", "", Nothing)

                ' Read after CreateUser, so the location is keyed by whatever UniqueCode the
                ' contact holds once the user exists.
                abLocation.ABUniqueCode_FK = ab.UniqueCode
                abLocation.Address1 = txtAddress.Text & ""
                abLocation.City = txtCity.Text & ""
                abLocation.State = txtState.Text & ""
                abLocation.ZipCode = txtZip.Text & ""
                abLocation.DefaultAddress = True
                abLocation.ChangedFlag = True
                abLocation.Description = "Business"
                abLocation.DateTimeEntered = DateTime.Now
                abLocation.WhoEntered = txtLogin.Text
                abLocation.LocationTypeUC_FK = "Business"
                blAddressBook.SaveContactLocation(abLocation)

                ' Checks the new credentials. Only when they authenticate is DialogResult set to
                ' OK and the login tasks run; the form closes either way.
                If bl.AuthenticateUser(txtLogin.Text, txtPassword.Text) Then

                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Functions.Misc.LoginTasks(txtLogin.Text)

                End If
                Me.Close()
                Me.Dispose()
            Else
                ' On a mismatch both password boxes are cleared, so the user has to type both
                ' again.
                txtPassword.Text = ""
                txtConfirmPassword.Text = ""
                MsgBoxes.StandardError("Password and Confirm Password don't match, please re-enter.", "TalneVio")
            End If
        Catch ex As SRBLExceptionDefaultUserID
            MsgBoxes.StandardError("You must choose a different username.  '" & txtLogin.Text & "' is a system-used value and can not be used.", "Invalid Username")
        Catch ex As SRBLExceptionInvalidUserIDLength
            MsgBoxes.InvalidInfo("Username", "between 1 and 20 characters")
        Catch ex As SRBLExceptionUserIDContainsSpaces
            MsgBoxes.InvalidInfo("Username", "one word without spaces")
        Catch ex As SRBLExceptionInvalidPasswordLength
            MsgBoxes.InvalidInfo("Password", "between 1 and 20 characters")
        Catch ex As SRBLExceptionUserNameAlreadyExists
            MsgBoxes.StandardError("Username already exists. Please choose a different username.", "Invalid Username")
        Catch ex As Exception
            ErrorHandling.HandleError(ex, "", False, False)
            ' Resets an OK result to Cancel, so a caller never sees success after an unexpected
            ' failure.
            If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Validates the entered license with the open code "firsttime" and shows the message that
    ''' comes back. A Yes answer switches to manual activation when the result asks for manual
    ''' setup. Unless the result ends the program, a non-demo install continues to company info. A
    ''' demo install has its demo flags cleared, the form is closed, and the user is offered a
    ''' password-protected database wipe.
    ''' </summary>
    Private Sub cmdRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegister.Click
        Dim openCode As String
        Dim slkey As String
        Dim objSRL As New SRLicensing.SRLicensing
        Dim result As New clsResults
        Dim abai As New SRBLAdmin
        Dim crypt As New RalneTo.SRCCrypto
        Dim busLogic As New SRBusinessLogic.SRBLUserSecurity

        If (txtLicenseKey1.Text <> "") And (txtLicenseKey2.Text <> "") And (txtLicenseKey3.Text <> "") Then
            ' The three boxes are joined with dashes. For example, AB12, CD34 and EF56 become
            ' "AB12-CD34-EF56".
            slkey = txtLicenseKey1.Text & "-" & txtLicenseKey2.Text & "-" & txtLicenseKey3.Text
        Else
            slkey = 1
        End If


        openCode = "firsttime"

        result = objSRL.validateNewLicense(txtCompanyName.Text, txtLastName.Text, txtFirstName.Text, slkey, openCode, Nothing, 0)
        Dim msgResponse As MsgBoxResult = MsgBoxes.StandardQuestion(result.userMessage, result.messageBoxType, "TalneVio")
        If msgResponse = MsgBoxResult.Yes And result.showManualSetup Then
            pnRegistration.Visible = False
            pnManualActivation.Visible = True
            pnCompanyInfo.Visible = False
            Me.Text = "Manual Activation"
            pnManualActivation.Show()
        End If
        If Not result.endProgram Then
            pnRegistration.Visible = False
            pnManualActivation.Visible = False
            If Not CBool(TalneVioApp.ab.demoFlag) Then
                checkForCompanyInfoAndShowCompanyInfo()

            Else
                ' The demo state is cleared in both the application object and the shared public
                ' variables, so both show the install as no longer a demo.
                TalneVioApp.ab.demoFlag = False
                FenriLio.PublicVariables.demo = False
                Me.Close()
                Dim response As MsgBoxResult
                response = MsgBoxes.StandardQuestion _
                ("Would you like to clean out your database and delete all your data?", MsgBoxStyle.YesNo, "TalneVio")
                ' The wipe gets at most two password attempts. An empty entry at either prompt
                ' exits at once, which skips setting DialogResult to OK.
                If response = MsgBoxResult.Yes Then
                    Dim pw As String
                    pw = frmSRInputBox.OpenForInput("Please enter your password.", "Password", True, "")
                    If pw = "" Then
                        Exit Sub
                    End If
                    If busLogic.checkDBForPassword(pw) Then
                        ' CleanUpDB runs only after the password check passes, and the
                        ' confirmation appears only if it returns True.
                        If abai.CleanUpDB Then
                            MsgBoxes.StandardInformation("Data has been deleted!", "TalneVio")
                        End If
                    Else
                        MsgBoxes.StandardError("Incorrect Password.", "TalneVio")
                        pw = frmSRInputBox.OpenForInput("Please enter your password.", "Password", True, "")
                        If pw = "" Then
                            Exit Sub
                        End If
                        If busLogic.checkDBForPassword(pw) Then
                            If abai.CleanUpDB Then
                                MsgBoxes.StandardInformation("Data has been deleted!", "TalneVio")
                            End If
                        Else
                            MsgBoxes.StandardError("Incorrect Password.", "TalneVio")
                        End If
                    End If

                End If
                ' Reached after the wipe prompts are answered or skipped, unless an empty password
                ' entry exited earlier.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Dispose()

            End If
        End If

    End Sub
    ''' <summary>
    ''' In demo mode the welcome step goes straight to the company-info check; otherwise it opens
    ''' the registration panel.
    ''' </summary>
    Private Sub cmdWelcomeNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWelcomeNext.Click
        pnWelcome.Visible = False
        If openMode = "demo" Then
            checkForCompanyInfoAndShowCompanyInfo()
        Else
            pnRegistration.Visible = True
            pnRegistration.Show()
        End If

    End Sub
    Private Sub txtCompanyName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCompanyName.LostFocus
        ' Copies the registration company name into the company-info box, so that step starts
        ' pre-filled.
        txtCompany.Text = txtCompanyName.Text
    End Sub
    Private Sub cmdBuyNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuyNow.Click

        Try
            Functions.Misc.OpenWebAddress("www.talnevio.com/newsite/pages.cfm?Page_ID=7", False)
        Catch ex As Exception
            MsgBoxes.StandardError("Unable to open link to www.TalneVio.com.", "TalneVio")
        End Try


    End Sub
    Private Sub pnCompanyInfo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnCompanyInfo.GotFocus

    End Sub

    ''' <summary>
    ''' This handler and the three below copy each first-name and last-name box to its twin when
    ''' focus leaves it, so the two panels hold the same name whichever box was edited last.
    ''' </summary>
    Private Sub txtFirstName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFirstName.LostFocus
        txtFirstName1.Text = txtFirstName.Text
    End Sub

    Private Sub txtFirstName1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFirstName1.LostFocus
        txtFirstName.Text = txtFirstName1.Text
    End Sub

    Private Sub txtLastName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLastName.LostFocus
        txtLastName1.Text = txtLastName.Text
    End Sub

    Private Sub txtLastName1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLastName1.LostFocus
        txtLastName.Text = txtLastName1.Text
    End Sub

    ''' <summary>
    ''' Returns 1 when the decrypted input equals "1" followed by the stored local key, and 0 when
    ''' it equals "0" followed by that key. Input matching neither, a CryptographicException or any
    ''' other error returns -1.
    ''' </summary>
    Private Function CheckManualKeyOK(ByVal strToDecrypt As String) As Integer

        Try
            Dim crypt As New RalneTo.SRCCrypto
            Dim clsComputerUserInfo As New FenriLio.InfoClasses.ComputerUserInfo
            Dim objSRL As New SRLicensing.SRLicensing
            Dim baseKey As String
            Dim decodedString As String
            ' The input is decrypted first. If it cannot be decrypted, the CryptographicException
            ' handler returns -1.
            decodedString = crypt.Decrypt(strToDecrypt)

            baseKey = objSRL.getLocalKeyFromDB()
            ' The stored local key is itself encrypted, so it is decrypted before comparing. If it
            ' decrypts to K, an input that decrypts to "1K" returns 1 and one that decrypts to
            ' "0K" returns 0.
            baseKey = crypt.Decrypt(baseKey)

            Dim testKey As String
            testKey = "1" & baseKey
            If decodedString = testKey Then
                Return 1
            End If

            testKey = "0" & baseKey
            If decodedString = testKey Then
                Return 0

            End If
        Catch ex As System.Security.Cryptography.CryptographicException
            Return -1
        Catch ex As Exception
            ' Other errors are logged and then fall through to the final -1, the same value
            ' returned for an input that matches neither form.
            ErrorHandling.HandleError(ex, "", False, False)

        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Builds a key from the first four characters of the computer name and today's month, day and
    ''' year, encrypts it, and stores it through UpdateLocalKey. The key is shown in the text box
    ''' only when storing succeeds.
    ''' </summary>
    Private Sub cmdCreateManualKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateManualKey.Click
        Dim clsComputerUserInfo As New FenriLio.InfoClasses.ComputerUserInfo
        Dim crypt As New RalneTo.SRCCrypto
        Dim objSRL As New SRLicensing.SRLicensing
        Dim computerName As String = clsComputerUserInfo.ComputerName
        ' Mid keeps at most four characters; a shorter computer name is kept whole.
        computerName = Mid(computerName, 1, 4)

        Dim skey As String

        ' Date parts are not zero-padded. A computer named WORKPC gives WORK-month-day-year, with
        ' March written as 3.
        skey = computerName & "-" & DateTime.Now.Month & "-" & DateTime.Now.Day & "-" & DateTime.Now.Year
        skey = crypt.Encrypt(skey)

        If objSRL.UpdateLocalKey(skey) Then
            txtActivateEncryptedKey.Text = skey
        Else
            MsgBox("We were unable to create an Activation Key. Please contact TalneVio.")
        End If

    End Sub

End Class
