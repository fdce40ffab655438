' A small dialog offers two panels: one for adding users, one for license and upgrade actions.
' Callers open it through OpenFormForNewUser, which shows the user panel, or OpenFormForUpgrades,
' which shows the upgrade panel. The openMode and amOpen fields remember which entry point was
' used, and the Cancel button and later panel switches depend on them. The licensing actions read
' the stored license record, change it and report the difference. An upgrade rewrites the program
' settings and restarts the executable. On load, the license buttons are enabled only for an
' activated, non-demo install.
Imports Microsoft.Win32
Imports TalneVio.Global
Imports SRLicensing
Imports SRBusinessLogic
Imports ZallaLix
Imports ZallaLix.Global.PublicVariables
Imports FenriLio.Enums

Public Class frmAddUsers

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The UserAccountsForm that OpenFormForNewUser receives, passed on to UserForm when an
    ''' inactive user is added.
    ''' </summary>
    Dim caller As New UserAccountsForm
    ''' <summary>
    ''' Holds "user" or "upgrade". Any value other than "user", including unset, sends Cancel to the
    ''' upgrade panel.
    ''' </summary>
    Dim openMode As String
    Dim amOpen As Boolean

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Switching panels with cmdLicenses leaves openMode at "upgrade", so Cancel then returns
        ' to the upgrade panel instead of closing the form.
        If openMode = "user" Then
            Me.Close()
            Me.Dispose()
        Else
            OpenFormForUpgrades()
        End If
    End Sub

    Private Sub cmdAddInactiveUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddInactiveUser.Click
        Dim uform As New UserForm
        ' The caller must have been set by OpenFormForNewUser, or the default UserAccountsForm
        ' created with this form is passed.
        uform.OpenToEdit(caller, "", False, True)
        Me.Close()
        Me.Dispose()
    End Sub

    Public Sub OpenFormForNewUser(ByVal whocalled As UserAccountsForm)
        caller = whocalled
        pnlAdditionalUsers.Visible = True
        pnlUpgradeOptions.Visible = False
        Me.Height = "168"
        openMode = "user"
        amOpen = True
        Me.Show()
    End Sub

    Public Sub OpenFormForUpgrades()
        pnlAdditionalUsers.Visible = False
        pnlUpgradeOptions.Visible = True
        ' Upgrading is possible only below the premier level, so the button is disabled at premier
        ' or above.
        If SoftwareLevel < eSoftwareLevel.ePremier Then
            cmdUpgradeSystem.Enabled = True
        Else
            cmdUpgradeSystem.Enabled = False
        End If
        Me.Height = "240"
        openMode = "upgrade"
        ' This guard lets OpenFormForUpgrades be called again from Cancel on an already visible
        ' form without calling Show a second time.
        If Not amOpen Then
            Me.Show()
            amOpen = True
        End If
    End Sub

    Private Sub cmdActivateLicenses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivateLicenses.Click
        Dim srLic As New SRLicensing.SRLicensing
        Dim daLic As New SYSATRALicensing("TalneVio LLC", "TalneVio")
        Dim licenseComplete As clsLicense = New clsLicense
        licenseComplete = daLic.GetLicenseComplete

        Dim currentLicenses As Integer = CInt(licenseComplete.NumberOfLicenses)
        Dim newNumLicenses As Integer = srLic.GetNewNumLicenses

        ' The new count is saved before the comparison, so the stored record changes even when the
        ' count has dropped.
        licenseComplete.NumberOfLicenses = newNumLicenses
        daLic.insertLicensing(licenseComplete)

        ' For example, going from 3 to 5 licenses gives 2, which is reported as "activated 2".
        ' Going from 5 to 3 gives -2, which takes the warning branch instead.
        Dim numLicensesChange As Integer = newNumLicenses - currentLicenses

        If (currentLicenses = newNumLicenses) Then
            [Global].MsgBoxes.StandardInformation("You have no additional licenses to activate.", "No Licenses")
        ElseIf currentLicenses < newNumLicenses Then
            [Global].MsgBoxes.StandardInformation("You have activated " & numLicensesChange & " additional license(s).", "Additional Licenses")
        ElseIf currentLicenses > newNumLicenses Then
            [Global].MsgBoxes.StandardWarning("Your license agreement now allows for only " & newNumLicenses & " licenses.  If this is a problem, please contact TalneVio's customer support department at 555-0100.", "TalneVio")
        End If

        Me.Close()
        Me.Dispose()


    End Sub

    Private Sub cmdBuyLicenses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuyLicenses.Click
        Try
            [Global].Functions.Misc.OpenWebAddress("www.talnevio.example/addlicenses.asp", False)
        Catch ex As Exception
            [Global].MsgBoxes.StandardError("Unable to open link to www.TalneVio.example.", "TalneVio")
        End Try
    End Sub

    Private Sub frmAddUsers_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        [Global].Functions.Display.CenterForm(Me)
        ' Both license buttons stay disabled for demo installs and for installs that are not
        ' activated. They are enabled only when neither check holds.
        If isDemo() Then
            cmdActivateLicenses.Enabled = False
            cmdBuyLicenses.Enabled = False
        Else
            If isNotActivated() Then
                cmdActivateLicenses.Enabled = False
                cmdBuyLicenses.Enabled = False
            Else
                cmdActivateLicenses.Enabled = True
                cmdBuyLicenses.Enabled = True
            End If
        End If
    End Sub

    Private Function isDemo() As Boolean
        Dim src As New RalneTo.SRCCrypto
        Dim da As New SYSATRALicensing("TalneVio LLC", "TalneVio")
        Dim dsDemo As DataSet = da.GetDemoInfo()
        Dim drDemo As DataRow
        Dim demoState As String
        ' The function returns False when there is no Demo row, when the value is null, or when it
        ' decrypts to anything other than "demo" or "full", because the return value is never
        ' assigned in those cases.
        If dsDemo.Tables("Demo").Rows.Count > 0 Then
            drDemo = dsDemo.Tables("Demo").Rows(0)
            If Not IsDBNull(drDemo("Demo")) Then
                demoState = src.Decrypt(drDemo("Demo"))
                If demoState = "demo" Then
                    isDemo = True
                ElseIf demoState = "full" Then
                    isDemo = False
                End If
            End If
        End If
    End Function

    Private Function isNotActivated() As Boolean
        Dim isLic As New SYSATRALicensing("TalneVio LLC", "TalneVio")
        Dim dsIsActive As New DataSet

        dsIsActive = isLic.getIfActive()
        ' With no License row, the install counts as not activated, and the function returns
        ' before Rows(0) is read.
        If dsIsActive.Tables("License").Rows.Count = 0 Then
            isNotActivated = True
            Exit Function
        End If
        Dim drIsActive As DataRow = dsIsActive.Tables("License").Rows(0)
        ' The install counts as not activated only when Active is False and LicenseKey is null or
        ' empty. An inactive row that has a non-empty key returns False.
        If dsIsActive.Tables("License").Rows.Count = 0 Or (drIsActive("Active") = False And IsDBNull(drIsActive("LicenseKey"))) Then
            isNotActivated = True
        ElseIf dsIsActive.Tables("License").Rows.Count = 0 Or (drIsActive("Active") = False And drIsActive("LicenseKey") = "") Then
            isNotActivated = True
        Else
            isNotActivated = False
        End If
    End Function

    Private Sub cmdUpgradeSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpgradeSystem.Click
        Dim srLic As New SRLicensing.SRLicensing
        Dim nLic As New clsLicense
        Dim blPrg As New SRBusinessLogic.SRBLProgramSettings
        Dim prgSettings As New clsProgramSettings
        nLic = srLic.CheckForUpgradeToPro

        ' Only a level returned above eBasic is saved. Otherwise nothing changes and no message is
        ' shown.
        If nLic.SoftwareLevel > eSoftwareLevel.eBasic Then
            prgSettings.SoftwareLevel = nLic.SoftwareLevel
            blPrg.updateProgramSettings(prgSettings)
            [Global].MsgBoxes.StandardInformation("Your software level has been updated. We will now shut down and restart TalneVio for the change to take effect.", "TalneVio")
            ' The new process is started before the main form closes and the application ends, so
            ' the new level is read by a fresh instance.
            Dim appPath As String = FenriLio.Functions.App.GetAppPath() & "TalneVio.exe"
            Process.Start(appPath)
            TalneVioApp.MainForm.Close()
            TalneVioApp.ab.EndApplication()

        End If
    End Sub

    Private Sub cmdLicenses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLicenses.Click
        ' Shows the add-users panel at its smaller height but keeps openMode unchanged.
        pnlUpgradeOptions.Visible = False
        pnlAdditionalUsers.Visible = True
        Me.Height = "168"
    End Sub

    Private Sub cmdUpdateVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateVersion.Click
        Dim srLic As New SRLicensing.SRLicensing
        Dim cai As New AssemblyInfo
        Dim clsVerResults As SRLicensing.SRLicensing.clsVersionInfoResults = New SRLicensing.SRLicensing.clsVersionInfoResults
        clsVerResults = srLic.GetVersionInfo(CurrentUserContactInfo.FirstName, CurrentUserContactInfo.LastName, CurrentUserCompanyInfo.CompanyName, cai.Version)

        ' Any difference between the online and local version strings opens the update link, not
        ' only a newer online version.
        If clsVerResults.versionOnline = cai.Version Then
            [Global].MsgBoxes.StandardInformation("No updates available at this time.", "TalneVio")
        Else
            Try
                [Global].Functions.Misc.OpenWebAddress(clsVerResults.OnlineLink, False)
            Catch ex As Exception
                [Global].MsgBoxes.StandardError("Unable to open link to updates at www.TalneVio.example.", "TalneVio")
            End Try
        End If

    End Sub
End Class
