' Drives the activation and setup screens of the startup form, which swaps between welcome,
' registration, manual activation, company and user panels by toggling their visibility. A manual
' key is checked, saved as a license record and then routed on by openMode and ab.demoFlag, while
' deferring or cancelling activation asks the licensing library whether the program may go on.
' After activation, checkForCompanyInfoAndShowCompanyInfo and checkForUserAndShowUser run in turn:
' each shows its own panel when its data is missing, and the form closes with DialogResult.OK once
' both exist. Each panel's Paint handler sets the window caption.
#Region " Imports "
Imports SRBusinessLogic
Imports FenriLio
Imports ZallaLix
Imports TalneVio.[Global]

#End Region

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#Region " Variable Declaration and Controls "

#End Region

#End Region

#Region "Manual Activation"
    Private Sub cmdActivateProgramManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivateProgramManual.Click
        Dim intDateCount As Integer

        ' The license record is built fresh here, so any field not assigned below keeps the class
        ' default when it is inserted.
        Dim lic As New clsLicense
        Dim manualCheck As Integer
        Dim objSRC As New RalneTo.SRCCrypto
        Dim objSRLic As New SRLicensing.SRLicensing

        ' Both checks run on the raw text, so an empty box or one holding a space is rejected
        ' before any key validation or database work.
        If Len(txtActivationKey.Text) = 0 Then
            MsgBox("Please enter the manual key returned from TalneVio in the text box. Thank you.")
            Exit Sub
        ElseIf InStr(txtActivationKey.Text, " ") > 0 Then
            MsgBox("Invalid Activation Key.  Please enter the manual key returned from TalneVio in the text box. Thank you.")
            Exit Sub
        End If

        ' A result of 0 or 1 means the key was accepted, and 1 also marks the license as paid in
        ' full; any other value takes the rejection branch.
        manualCheck = CheckManualKeyOK(txtActivationKey.Text)
        If manualCheck = 0 Or manualCheck = 1 Then
            'good to activate!!!!!!
            lic.Financing = "true"
            lic.Leasing = "true"
            lic.Management = "true"
            lic.Sales = "true"
            lic.SoftwareLevel = ""
            ' The key is joined with dashes when at least one box has text, so boxes "ABCD",
            ' "EFGH" and an empty third give "ABCD-EFGH-"; with all three empty LicenseKey is not
            ' assigned.
            If txtLicenseKey1.TextLength > 0 Or txtLicenseKey2.TextLength > 0 Or txtLicenseKey3.TextLength > 0 Then
                lic.LicenseKey = Me.txtLicenseKey1.Text & "-" & Me.txtLicenseKey2.Text & "-" _
                        & Me.txtLicenseKey3.Text
            End If
            lic.CompanyName = txtCompanyName.Text
            ' On a paid-in-full attempt the install date is not set on the new record, so the age
            ' check below works from the license loaded when manual activation was opened.
            If Not paidInFullAttempt Then
                lic.SystemInstallDate = Date.Now
            End If
            lic.LastOnlineActivateAttempt = Date.Now
            lic.Active = True
            ' The demo marker is stored encrypted, so it is written through the same crypto object
            ' rather than as plain text.
            lic.Demo = objSRC.Encrypt("full")
            lic.PaidInFull = IIf(manualCheck = 1, "1", "0")

            ' The record is inserted before the paid-in-full checks below, so it is saved even
            ' when those checks end the click with only a message.
            objSRDB.insertLicensing(lic)

            If paidInFullAttempt Then
                If manualCheck = 0 Then
                    ' The age test reads the loaded license, not the record just inserted, and
                    ' runs only when both of its dates parse.
                    If IsDate(license.LastOnlineActivateAttempt) AndAlso IsDate(license.SystemInstallDate) Then
                        ' DateDiff counts calendar day boundaries: an install 90 days ago shows
                        ' the message and closes the form with OK, 200 days ago shows the same
                        ' message but leaves the form open, and 30 days ago falls through to the
                        ' routing below with no message.
                        intDateCount = DateDiff(DateInterval.Day, CDate(license.SystemInstallDate), Date.Now)
                        If intDateCount >= 60 And intDateCount < 150 Then
                            MsgBoxes.StandardInformation(
                                "We were unable to reconfirm your original activation at this time. Please contact TalneVio at 1-800-555-0100 for further assistance.", "TalneVio")
                            DialogResult = DialogResult.OK
                            Me.Close()
                            Me.Dispose()
                            Exit Sub
                        ElseIf intDateCount >= 150 Then
                            MsgBoxes.StandardInformation(
                                "We were unable to reconfirm your original activation at this time. Please contact TalneVio at 1-800-555-0100 for further assistance.", "TalneVio")
                            Exit Sub
                        End If
                    End If
                End If
            Else
                MsgBoxes.StandardInformation("Your system has been activated! Enjoy using TalneVio.", "TalneVio")
            End If

            ' Three exits follow: a manual-registration launch closes with OK, a clear ab.demoFlag
            ' continues to the company and user setup checks, and a set flag is cleared before
            ' closing.
            If openMode = "manualRegistration" Then
                'we arrived here via the Register & Activate screen
                DialogResult = DialogResult.OK
                Me.Close()
                Me.Dispose()
            ElseIf Not CBool(ab.demoFlag) Then
                Call checkForCompanyInfoAndShowCompanyInfo()
            Else
                'elseif reactivating from clean up side we have go and return to the program
                ab.demoFlag = False
                demo = False
                DialogResult = DialogResult.OK
                Me.Close()
                Me.Dispose()
            End If
        Else
            ' On rejection the variable is reused for the licensing library's result: 15 or more
            ' ends the program, while 14 or less returns to the program.
            manualCheck = objSRLic.CanUseWithoutActivating(False)
            MsgBoxes.StandardError(
                "We are unable to activate your system, since your activation key did not match our records. Please contact TalneVio Customer Service for assistance.", "TalneVio")
            If manualCheck > 14 Then
                EndProgram()
            Else
                ReturnToProgram()
            End If
        End If
    End Sub
#End Region


#Region "Check Required Fields"

    Private Sub txtZip_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtZip.KeyUp
        ' The lookup runs on each key release once the trimmed text is exactly five characters, so
        ' a pasted five-digit zip fills in as well as a typed one.
        If Len(Trim(txtZip.Text)) = 5 Then
            Dim zipbl As New SRBLZipCode
            Dim zipObj As clsZipCode
            'see if the zip is in our list
            zipObj = zipbl.GetZipCode(Trim(txtZip.Text))
            ' A lookup counts as a match only when ZipListUC parses to a nonzero number; otherwise
            ' the city and state the user typed are left alone.
            If Val(zipObj.ZipListUC) <> 0 Then
                'matching zip found! put in the city & state
                txtCity.Text = zipObj.ZipListCity
                txtState.Text = zipObj.ZipListState
            End If
            zipbl = Nothing
            zipObj = Nothing
        End If
    End Sub

    Private Function checkAllRequiredFields() As Boolean
        ' msg starts as Nothing, which VB concatenation and Len treat as an empty string, so an
        ' unchanged msg means every field was filled.
        Dim msg As String

        ' First and last name are required only outside EditCompanyInfo mode, matching the name
        ' fields that loadCompanyInfo hides for editing.
        If openMode <> "EditCompanyInfo" Then
            If Len(Trim(txtLastName1.Text)) = 0 Then
                msg = msg & " Last Name " & ControlChars.NewLine
            End If

            If Len(Trim(txtFirstName1.Text)) = 0 Then
                msg = msg & " First Name " & ControlChars.NewLine
            End If
        End If

        If Len(Trim(txtAddress.Text)) = 0 Then
            msg = msg & " Address " & ControlChars.NewLine
        End If

        If Len(Trim(txtCity.Text)) = 0 Then
            msg = msg & " City " & ControlChars.NewLine
        End If

        If Len(Trim(txtState.Text)) = 0 Then
            msg = msg & " State " & ControlChars.NewLine
        End If

        If Len(Trim(txtZip.Text)) = 0 Then
            msg = msg & " Zip Code " & ControlChars.NewLine
        End If

        If Len(Trim(txtEmail.Text)) = 0 Then
            msg = msg & " Email Address " & ControlChars.NewLine
        End If

        If Len(Trim(txtCompany.Text)) = 0 Then
            msg = msg & " Company " & ControlChars.NewLine
        End If

        If Len(Trim(txtCoInitials.Text)) = 0 Then
            msg = msg & " Company Initials " & ControlChars.NewLine
        End If

        ' Every missing field is collected into one message rather than stopping at the first, so
        ' the user sees the full list at once.
        If Len(msg) > 0 Then
            MsgBoxes.StandardError("Please provide the following required information: " & ControlChars.NewLine _
                & msg, "TalneVio")
            Return False
        End If

        ' The address format is checked only after every required field is present, and focus
        ' moves to the email box so it can be corrected.
        If Not Functions.Emails.IsValidEmail(txtEmail.Text) Then
            'invalid email REJECT IT!
            MsgBoxes.StandardError("You did not provide a valid email address. Please correct.", "TalneVio")
            txtEmail.Focus()
            Return False
        End If

        Return True
    End Function
#End Region

#Region "Company Information"

    ''' <summary>
    ''' Only the registration panel is handled: its name fields are filled from the current user's
    ''' stored details, and focus goes to the first license key box.
    ''' </summary>
    Function FillScreen(ByVal pn As Panel)

        If pn.Name = "pnRegistration" Then
            txtCompanyName.Text = Functions.User.GetUserCompanyName(PublicVariables.CurrentUserID & "")
            txtFirstName.Text = Functions.User.GetUserFirstName(PublicVariables.CurrentUserID & "")
            txtLastName.Text = Functions.User.GetUserLastName(PublicVariables.CurrentUserID & "")
            txtLicenseKey1.Focus()
        End If

    End Function

    Private Sub cmdActivateLater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles cmdActivateLater.Click
        Dim objSRLicensing As New SRLicensing.SRLicensing
        Dim results As New SRLicensing.SRLicensing.clsResults

        ' The licensing library decides whether deferring is still allowed and may return a
        ' message to show; when it sets endProgram the form is left as it is.
        results = objSRLicensing.checkIfActivateLater14Days()
        If Len(results.userMessage) > 0 Then
            MsgBoxes.StandardInformation(results.userMessage, "TalneVio")
        End If

        If results.endProgram Then
            'do nothing
        Else
            ' The form closes here only when company information already exists; otherwise the
            ' company panel is showing and the user stays on the form to fill it in.
            If checkForCompanyInfoAndShowCompanyInfo() Then
                DialogResult = DialogResult.OK
                Me.Close()
                Me.Dispose()
            End If
        End If
    End Sub

#End Region

#Region " Key Format "

    Private Sub txtLicenseKey1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtLicenseKey1.KeyUp
        ' Focus moves on when the box reaches four characters and the next box is still empty, so
        ' a filled next box is not jumped into while an earlier part is being edited.
        If Len(txtLicenseKey1.Text) = 4 And Len(txtLicenseKey2.Text) = 0 Then
            txtLicenseKey2.Focus()
        End If
    End Sub

    Private Sub txtLicenseKey2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtLicenseKey2.KeyUp
        If Len(txtLicenseKey2.Text) = 4 And Len(txtLicenseKey3.Text) = 0 Then
            txtLicenseKey3.Focus()
        End If
    End Sub

#End Region


    Private Sub txtActivationKey_TextChanged( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActivationKey.TextChanged
        ' Text made only of spaces still enables the button; the click handler turns such keys
        ' away.
        If txtActivationKey.Text <> "" Then
            cmdActivateProgramManual.Enabled = True
        Else
            cmdActivateProgramManual.Enabled = False
        End If
    End Sub


    Private Sub cmdCancelManualActivation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdCancelManualActivation.Click
        Dim objSRLicensing As New SRLicensing.SRLicensing
        Dim results As New SRLicensing.SRLicensing.clsResults

        ' Cancelling asks the same deferral check as activating later but skips the company and
        ' user checks, closing with OK unless the check ends the program.
        results = objSRLicensing.checkIfActivateLater14Days()
        If Len(results.userMessage) > 0 Then
            MsgBoxes.StandardInformation(results.userMessage, "TalneVio")
        End If

        If Not results.endProgram Then
            DialogResult = DialogResult.OK
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Called after a rejected manual key with a low enough licensing result; it hides the
    ''' activation panels and either continues setup or, when ab.demoFlag is set, clears the demo
    ''' state and offers to delete all data.
    ''' </summary>
    Private Sub ReturnToProgram()
        Dim objSRUser As New SRBusinessLogic.SRBLUserSecurity
        Dim objSRBLAdmin As New SRBLAdmin
        Dim passwrd As String

        pnRegistration.Visible = False
        pnManualActivation.Visible = False

        If Not CBool(ab.demoFlag) Then
            Call checkForCompanyInfoAndShowCompanyInfo()
        Else
            'elseif reactivating from clean up side we have go and return to the program
            ab.demoFlag = False
            demo = False
            ' The form is closed before the clean-up questions are asked, and DialogResult is set
            ' only at the end, so an empty password entry exits before DialogResult is set or
            ' Dispose is called.
            Me.Close()
            If MsgBoxes.StandardQuestion("Would you like to clean out your database and delete all your data?",
                        MsgBoxStyle.YesNo, "TalneVio") = MsgBoxResult.Yes Then
                passwrd = frmSRInputBox.OpenForInput("Please enter your password.", "Password", True, "")
                If passwrd = "" Then Exit Sub
                ' The password is accepted only when it matches the database, and one retry is
                ' given after a wrong entry before giving up.
                If objSRUser.checkDBForPassword(passwrd) Then
                    If objSRBLAdmin.CleanUpDB() Then
                        MsgBoxes.StandardInformation("Data has been deleted!", "TalneVio")
                    End If
                Else
                    MsgBoxes.StandardError("Incorrect Password.", "TalneVio")
                    passwrd = frmSRInputBox.OpenForInput("Please enter your password.", "Password", True, "")
                    If passwrd = "" Then Exit Sub
                    If objSRUser.checkDBForPassword(passwrd) Then
                        If objSRBLAdmin.CleanUpDB() Then
                            MsgBoxes.StandardInformation("Data has been deleted!", "TalneVio")
                        End If
                    Else
                        MsgBoxes.StandardError("Incorrect Password.", "TalneVio")
                    End If
                End If
            End If
            DialogResult = DialogResult.OK
            Me.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Each panel's Paint handler retitles the window, so the caption follows whichever panel is
    ''' currently being drawn.
    ''' </summary>
    Private Sub pnCompanyInfo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles pnCompanyInfo.Paint
        Me.Text = "Company Information"
    End Sub

    Private Sub pnManualActivation_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles pnManualActivation.Paint
        Me.Text = "Manual Activation"
    End Sub

    Private Sub pnRegistration_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles pnRegistration.Paint
        Me.Text = "Registration"
    End Sub

    Private Sub pnUserInfo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles pnUserInfo.Paint
        Me.Text = "User Information"
    End Sub

    Private Sub pnWelcome_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles pnWelcome.Paint
        Me.Text = "Welcome"
    End Sub

    ''' <summary>
    ''' Going back from user details returns to the company panel, where the user's earlier entries
    ''' remain in their boxes.
    ''' </summary>
    Private Sub cmdUserInfoBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdUserInfoBack.Click
        pnUserInfo.Visible = False
        pnCompanyInfo.Visible = True
        pnCompanyInfo.Show()
    End Sub

    Private Sub checkForUserAndShowUser()
        Dim objSRBLUser As New SRBusinessLogic.SRBLUserSecurity
        Dim ds As DataSet

        ds = objSRBLUser.GetUser
        ' An empty Users table means setup still needs a user, so the user panel is shown instead
        ' of closing the form.
        If ds.Tables("Users").Rows.Count = 0 Then
            pnManualActivation.Visible = False
            pnWelcome.Visible = False
            pnRegistration.Visible = False
            pnUserInfo.Visible = True
            pnCompanyInfo.Visible = False
            pnUserInfo.Show()
            Me.Text = "Create User"
            ' The back button is offered only when the registration company name box has text, so
            ' there is something to return to.
            If Len(txtCompanyName.Text) > 0 Then
                'we already added this user
                cmdUserInfoBack.Visible = True
            Else
                cmdUserInfoBack.Visible = False
            End If
        Else
            'else there is a user so we move on
            DialogResult = DialogResult.OK
            Me.Close()
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Returns False after showing the company panel when no company information exists; True means
    ''' company information exists and the user check has run, whether or not that check closed the
    ''' form.
    ''' </summary>
    Private Function checkForCompanyInfoAndShowCompanyInfo() As Boolean
        Dim objCI As New SRBLCompanyInfo

        If Not (objCI.CompanyInfoExists) Then
            pnManualActivation.Visible = False
            'if this is validation without a license then they did not choose to
            'enter their license via online or manually
            pnRegistration.Visible = False
            pnUserInfo.Visible = False
            pnWelcome.Visible = False
            pnCompanyInfo.Visible = True
            pnCompanyInfo.Show()

            Me.Text = "Company Information"
            Return False
        Else
            checkForUserAndShowUser()
            Return True
        End If
    End Function

    Private Sub cmdManualActivationFromRegistration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdManualActivationFromRegistration.Click
        ' On a paid-in-full attempt the stored license is loaded for the install-date check done
        ' on manual activation, and cancel is hidden so the user cannot skip the key.
        If paidInFullAttempt Then
            license = objSRDB.GetLicenseComplete
            cmdCancelManualActivation.Visible = False
        End If
        pnManualActivation.Visible = True
        pnManualActivation.Show()
        pnWelcome.Visible = False
        pnRegistration.Visible = False
        pnUserInfo.Visible = False
        pnCompanyInfo.Visible = False
        Me.Text = "Manual Activation"
    End Sub


    ''' <summary>
    ''' Opens the company panel in edit mode: saved values are loaded, the name fields are hidden,
    ''' and Next is swapped for Save and Cancel.
    ''' </summary>
    Public Sub loadCompanyInfo()
        Dim objSRCompanyInfo As New SRBLCompanyInfo
        Dim CompanyInfo As clsCompanyInfo

        CompanyInfo = objSRCompanyInfo.GetCompanyInfo

        txtFirstName1.Visible = False
        txtLastName1.Visible = False

        lblFNStar.Visible = False
        lblLNStar.Visible = False
        labelFN.Visible = False
        LabelLN.Visible = False

        txtCompany.Text = CompanyInfo.CompanyName
        txtCoInitials.Text = CompanyInfo.CompanyInitials
        txtAddress.Text = CompanyInfo.CompanyAddress
        txtCity.Text = CompanyInfo.CompanyCity
        txtState.Text = CompanyInfo.CompanyState
        txtZip.Text = CompanyInfo.CompanyZip
        txtPhone.Text = CompanyInfo.CompanyPhone
        txtFax.Text = CompanyInfo.CompanyFax
        txtEmail.Text = CompanyInfo.CompanyEmail


        cmdCompanyNext.Visible = False
        cmdCoInfoSave.Visible = True
        cmdCoInfoCancel.Visible = True
        ' Both title labels move down 30 pixels on every call, so calling this twice on one form
        ' shifts them by 60.
        lblCoInfoTitle1.Top = lblCoInfoTitle1.Top + 30
        lblCoInfoTitle2.Top = lblCoInfoTitle2.Top + 30
        pnRegistration.Visible = False
        pnManualActivation.Visible = False
        pnWelcome.Visible = False
        pnUserInfo.Visible = False
        pnCompanyInfo.Visible = True
        pnCompanyInfo.Show()

        Me.Text = "Company Information"

    End Sub


    Private Sub cmdCoInfoSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdCoInfoSave.Click
        ' Saving from the edit screen passes "admin" to saveCompanyInfo.
        saveCompanyInfo("admin")
    End Sub

    Private Sub cmdCoInfoCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles cmdCoInfoCancel.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub cmdReactivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdReactivate.Click
        Dim objSRLicensing As New SRLicensing.SRLicensing
        Dim results As New SRLicensing.SRLicensing.clsResults
        Dim mode As String
        Dim objSRBLAdmin As New SRBLAdmin
        Dim objSRC As New RalneTo.SRCCrypto
        Dim licenseKey As String
        Dim numDays As Integer
        Dim objSRUser As New SRBusinessLogic.SRBLUserSecurity

        ' The key is joined only when all three boxes have text; if any is empty the string "1" is
        ' passed on.
        If ((txtLicenseKey1.Text <> "") And (txtLicenseKey2.Text <> "") And (txtLicenseKey3.Text <> "")) Then
            licenseKey = txtLicenseKey1.Text & "-" & txtLicenseKey2.Text & "-" _
                           & txtLicenseKey3.Text
        Else
            licenseKey = CStr(1)
        End If

        If Len(licenseKey) = 0 Then
            MsgBoxes.StandardError("No License Key Entered.", "TalneVio")
            Exit Sub
        Else
            mode = "paidinfullattempt"
            ' numDays stays 0 when the loaded install date does not parse, so the licensing check
            ' then sees an age of zero days.
            If IsDate(license.SystemInstallDate) Then
                numDays = DateDiff(DateInterval.Day, CDate(license.SystemInstallDate), Date.Now)
            End If
            results = objSRLicensing.validateNewLicense(txtCompanyName.Text, txtLastName.Text, txtFirstName.Text, _
                                                        licenseKey, mode, Nothing, numDays)
            If Len(results.userMessage) > 0 Then
                MsgBoxes.StandardInformation(results.userMessage, "TalneVio")
            End If
            ' The form closes only when the licensing result asks for an exclamation message box;
            ' any other result keeps it open for another try.
            If results.messageBoxType = MsgBoxStyle.Exclamation Then
                DialogResult = DialogResult.OK
                Me.Close()
                Me.Dispose()
            End If
        End If

    End Sub
End Class
