' Shows the administration dialog. It has a list of option categories, and choosing one brings a
' matching panel forward; the panels hold buttons that open the other settings forms. OpenForm
' builds the form, enables or hides controls based on the licence state and team settings, fills
' the list from tblAdminOptions, and only then displays the form. The hideDBOptions field carries
' the team-filter decision from OpenForm into the list query, and the Load handler sets it again
' when the form is shown. Backup and restore go through the SRBLAdmin business object under On
' Error Resume Next and check Err afterwards; a successful restore restarts the application.
Imports FenriLio.Global.PublicVariables
Imports ZallaLix.Global.PublicVariables
Imports FenriLio.Functions.FileDirectory


Public Class frmAdmin

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Property Procedures "

    ''' <summary>
    ''' Receives the team picked in frmChoose by OpenCustomFields and OpenActionPlanTemplates. Each
    ''' of them reassigns it before the chooser runs, so no earlier choice carries over.
    ''' </summary>
    Private teamTable As New System.Data.DataTable
    ''' <summary>
    ''' True only when teams are both enabled and filtered and the user is not the IS admin. It cuts
    ''' the option list down to the custom features entry and hides the database tables button and
    ''' its label and picture.
    ''' </summary>
    Private hideDBOptions As Boolean
#End Region

#Region " Methods "

    ''' <summary>
    ''' The order matters here: control states and the list are set up on the new instance first,
    ''' and only then is it handed to the main form's DisplayDialogForm.
    ''' </summary>
    Public Shared Sub OpenForm()

        Dim sqlstr As String
        Dim thisform As frmAdmin = New frmAdmin

        'Set separate security levels for this one

        If thisform.isDemo Or thisform.isNotActivated Then
            thisform.cmdBackupDatabase.Enabled = False
            thisform.cmdRestoreDatabase.Enabled = False
        Else
            thisform.cmdBackupDatabase.Enabled = True
            thisform.cmdRestoreDatabase.Enabled = True
        End If

        ' With team filtering on, importing is always disabled. A non-admin also gets
        ' hideDBOptions set here, because the list query below needs it before the form's Load
        ' event has run.
        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And _
            ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then

            thisform.cmdImportData.Enabled = False
            If Not FenriLio.PublicVariables.IAmISAdmin Then
                thisform.hideDBOptions = True
            End If
        End If

        ' The same team-filter test hides the export controls. Otherwise the button caption set
        ' below decides which form cmdExportData_Click opens.
        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And _
            ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then
            thisform.lblExport.Visible = False
            thisform.cmdExportData.Visible = False
            thisform.PictureBox21.Visible = False

        Else
            thisform.lblExport.Text = "Export data to a Network version of Simple"
            ' A database that has received an export (its tblSRImports rows) offers their undo instead.
            thisform.cmdExportData.Text = IIf(Val(Global.TalneVio.Global.Functions.Data.GetDataFromSql("SELECT COUNT(*) FROM tblSRImports")) > 0, "View Imports", "Export Data")
        End If

        ' In hidden mode only AdminOptionUC 2 is listed, which is eCustomFeatures in the enum.
        ' Otherwise every option whose level is at or below SoftwareLevel is listed; for example,
        ' a level of 3 shows options with levels 1 to 3.
        If thisform.hideDBOptions Then
            sqlstr = "Select AdminOptionUC as Value, AdminOptionName as Display from tblAdminOptions " & _
                    "WHERE AdminOptionUC=2"

            thisform.PictureBox5.Visible = False
            thisform.SrLabel5.Visible = False
            thisform.btnDataTables.Visible = False
        Else
            sqlstr = "Select AdminOptionUC as Value, AdminOptionName as Display from tblAdminOptions " & _
                     "WHERE AdminOptionLevel <= " & ZallaLix.clsSYSATRAGlobal.SoftwareLevel

            thisform.PictureBox5.Visible = True
            thisform.SrLabel5.Visible = True
            thisform.btnDataTables.Visible = True

        End If
        ' The Value and Display aliases matter: ListBox1_SelectedIndexChanged reads the Value
        ' column from the list's DataTable source.
        Global.TalneVio.Global.Functions.Listbox.FillListBoxWithSql(thisform.ListBox1, sqlstr)
        ' This needs the query to return at least one row. With an empty result, index 0 is out of
        ' range.
        thisform.ListBox1.SelectedIndex = 0

        TalneVioApp.MainForm.DisplayDialogForm(thisform)
    End Sub

    Private Sub btnDataTables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataTables.Click
        DatabaseTablesForm.OpenForm()
    End Sub

    ''' <summary>
    ''' Deleting all data needs the current user's password and a Yes confirmation before CleanUpDB
    ''' runs. An empty entry ends silently, before any comparison or message.
    ''' </summary>
    Private Sub btnDeleteData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteData.Click
        Dim currentpwd As String, enteredpwd As String
        Dim sradmin As New SRBusinessLogic.SRBLAdmin()
        Dim cryptosr As New RalneTo.SRCCrypto

        enteredpwd = frmSRInputBox.OpenForInput("Please enter your password", "Password", True, "")

        currentpwd = TalneVio.Global.Functions.User.GetCurrentUserPassword(FenriLio.PublicVariables.CurrentUserID)

        If enteredpwd = "" Then Exit Sub

        ' The stored password is decrypted and compared with the typed text as plain strings.
        If cryptosr.Decrypt(currentpwd) = enteredpwd Then

            If TalneVio.Global.MsgBoxes.StandardQuestion("Are you sure you want to delete all your data?", MsgBoxStyle.YesNo, "TalneVio") = MsgBoxResult.Yes Then

                ' When CleanUpDB returns False, no message is shown at all.
                If sradmin.CleanUpDB = True Then
                    ' Reloads the open folder and raises the item-changed notification so the main
                    ' window stops showing deleted records; this is skipped when no folder is
                    ' open.
                    If TalneVioApp.MainForm.CurrentFolder Is Nothing = False Then
                        TalneVioApp.MainForm.CurrentFolder.Load()
                        TalneVioApp.MainForm.OnCurrentItemChanged()
                    End If
                    TalneVio.Global.MsgBoxes.StandardInformation("Data has been deleted!", "TalneVio")

                End If
            Else
                TalneVio.Global.MsgBoxes.StandardInformation("Delete Canceled", "TalneVio")
            End If
        Else
            TalneVio.Global.MsgBoxes.StandardError("Incorrect Password", "TalneVio")
        End If
    End Sub

    ''' <summary>
    ''' Shown modally and disposed once the dialog closes.
    ''' </summary>
    Private Sub cmdChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangePassword.Click
        Dim frm As New frmChangePassword
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub cmdBackupDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackupDatabase.Click
        BackupDatabase()
    End Sub

    ''' <summary>
    ''' Returns True only when SRBLAdmin.BackupDatabase returns True and no error was raised. The
    ''' version defaults to the running version. When automatic is set, every prompt and message is
    ''' skipped. backupbeforestr is inserted into the file name between the version and the date.
    ''' </summary>
    Private Function BackupDatabase(Optional ByVal version As String = "", Optional ByVal automatic As Boolean = False, Optional ByVal backupbeforestr As String = "") As Boolean
        Dim backupsucceeded As Boolean
        Dim pwd As String, dbname As String, backupfilename As String
        Dim sradmin As New SRBusinessLogic.SRBLAdmin()
        Dim dtt As Date = Now
        Dim answer As MsgBoxResult
        Dim foldernum As Integer
        Dim backupfile As String

        If Not automatic Then
            answer = TalneVio.Global.MsgBoxes.StandardQuestion("Any changes that have not " & _
                    "yet been saved will not be included in the backup.  If you " & _
                    "want to include these changes, press 'Cancel' and close out of this " & _
                    "window.  Then save your work before proceeding with the backup." & _
                    vbCrLf & vbCrLf & "Do you want to back up the database at this time?", MsgBoxStyle.YesNoCancel, "Backup?")
            ' Any answer other than Yes, including Cancel, returns False without taking a backup.
            If answer <> MsgBoxResult.Yes Then Return backupsucceeded
        End If

' From here on, errors do not throw. They set Err, which is read after the SRBLAdmin call, so a
' failure inside it surfaces through Err.Number and Err.Description.
On Error Resume Next

        If version = "" Then
            version = FenriLio.PublicVariables.theversion
        End If


        ' The name combines the version, the optional backupbeforestr and the date as
        ' month.day.two-digit year without leading zeros, and the file goes in the Backups folder
        ' with a .bak extension.
        backupfilename = "TalneVioDB-v" & version & "-" & backupbeforestr & Format(dtt, "M.d.yy")

        backupfile = FenriLio.PublicVariables.locations.Backups & "\" & backupfilename & ".bak"

        ' foldernum starts at 1 and is incremented before its first use, so the first alternative
        ' name ends in -2, then -3, and so on until a free name is found. The base name is rebuilt
        ' on each pass so suffixes never pile up.
        If FenriLio.Functions.Document.FileExists(backupfile) Then
            foldernum = 1
            Do While FenriLio.Functions.Document.FileExists(backupfile)
                foldernum = foldernum + 1
                backupfilename = "TalneVioDB-v" & version & "-" & backupbeforestr & Format(dtt, "M.d.yy")
                backupfilename = backupfilename & "-" & foldernum
                backupfile = FenriLio.PublicVariables.locations.Backups & "\" & backupfilename & ".bak"
            Loop
        End If

        pwd = ZallaLix.clsSYSATRAGlobal.DBDecrytPassword
        dbname = ZallaLix.clsSYSATRAGlobal.DBDatabase

        ' The database name and decrypted password come from the shared settings.
        If sradmin.BackupDatabase(dbname, backupfile, pwd) Then
            If Err.Number = 0 Then
                backupsucceeded = True
                If Not automatic Then _
                    TalneVio.Global.MsgBoxes.StandardInformation("Database has been backed up successfully!  " & _
                    "The location of the backup is: " & backupfile & vbCrLf & vbCrLf & "Please " & _
                    "note: A full system backup requires that documents and templates be copied " & _
                    "directly out of the TalneVio folder to a backup location.", "Success")
            Else
                backupsucceeded = False
                If Not automatic Then
                    ' Like matches on the message prefix only. A device that cannot be opened gets
                    ' the advice about networked installs instead of the raw error.
                    If Err.Description Like "Cannot open backup device*" Then
                        TalneVio.Global.MsgBoxes.StandardError("Your database has NOT been backed up." & vbCrLf & _
                        vbCrLf & "If you have a networked version of TalneVio, you " & _
                        "must back up your database from the server computer.", "Not Backed Up")
                    Else
                        TalneVio.Global.MsgBoxes.StandardError("An error has occurred and your database has NOT" & _
                        " been backed up!" & vbCrLf & vbCrLf & Err.Number & ":" & Err.Description, "Not Backed Up")
                    End If
                End If
            End If
            Return backupsucceeded
        Else
            backupsucceeded = False
            If Not automatic Then
                ' A False return with no error shows a general message when the backup was started
                ' by hand.
                If Err.Number <> 0 Then
                    TalneVio.Global.MsgBoxes.StandardError("An error has occurred and database has NOT been " & _
                            "backed up!" & vbCrLf & vbCrLf & Err.Number & ":" & Err.Description, "Not Backed Up")
                Else
                    TalneVio.Global.MsgBoxes.StandardError("Your database has NOT been backed up.", "Not Backed Up")
                End If
            End If
        End If
        Return backupsucceeded
    End Function

    Private Sub cmdRestoreDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestoreDatabase.Click
        RestoreDatabase()
    End Sub

    ''' <summary>
    ''' Runs in this order: confirmation, password check, closing the connection, choosing a file, a
    ''' silent backup, the restore, then a restart. A wrong password, a cancelled dialog or any
    ''' failed restore exits before the restart steps.
    ''' </summary>
    Private Sub RestoreDatabase()
        Dim pwd As String, dbname As String, restorefile As String
        Dim currentpwd As String, enteredpwd As String
        Dim cryptosr As New RalneTo.SRCCrypto
        Dim fd As New OpenFileDialog, sradmin As New SRBusinessLogic.SRBLAdmin(), result As DialogResult

        ' Used here only to close its connection before the restore begins.
        Dim dao As ZallaLix.SYSATRABase = New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio LLC")

        If TalneVio.Global.MsgBoxes.StandardQuestion("Restoring the database will force the system to restart." & vbCrLf & vbCrLf & _
                  "Are you sure you want to restore the database at this time?", MsgBoxStyle.YesNoCancel, "Restore?") = MsgBoxResult.Yes Then

            enteredpwd = frmSRInputBox.OpenForInput("Please enter your password", "Password", True, "")

            currentpwd = TalneVio.Global.Functions.User.GetCurrentUserPassword(FenriLio.PublicVariables.CurrentUserID)

            If enteredpwd = "" Then Exit Sub

            If cryptosr.Decrypt(currentpwd) = enteredpwd Then
                dao.CloseConnection()
' Error trapping begins only after the password check and the connection close. Errors from the
' file dialog or the restore then land in Err.
On Error Resume Next
                fd.InitialDirectory = FenriLio.PublicVariables.locations.Backups & "\"
                fd.Multiselect = False
                fd.Title = "Select Database to Restore"
                result = fd.ShowDialog

                ' Needs both a non-empty file name and a result other than Cancel; otherwise the
                ' restore is reported as cancelled.
                If fd.FileName <> "" And result <> Windows.Forms.DialogResult.Cancel Then
                    restorefile = fd.FileName
                    pwd = ZallaLix.clsSYSATRAGlobal.DBDecrytPassword
                    dbname = ZallaLix.clsSYSATRAGlobal.DBDatabase
                    ' Runs with automatic set, so it shows no prompts or messages, and its file
                    ' name carries BackupBeforeRestore.
                    BackupDatabase(, True, "BackupBeforeRestore")
                    ' If this returns False while Err is 0, a message is shown and the restart
                    ' below is skipped.
                    If sradmin.RestoreDatabase(dbname, restorefile, pwd) Then
                        If Err.Number = 0 Then
                            TalneVio.Global.MsgBoxes.StandardInformation("Database has been restored successfully!" & vbCrLf & vbCrLf & _
                                    "TalneVio will now restart...", "Success")
                        Else
                            TalneVio.Global.MsgBoxes.StandardError("An error has occurred and database has NOT been restored!" & vbCrLf & vbCrLf & _
                                    Err.Number & ":" & Err.Description, "Not Restored")

                            Exit Sub
                        End If
                    Else
                        If Err.Number <> 0 Then
                            TalneVio.Global.MsgBoxes.StandardError("An error has occurred and database has NOT been restored!" & vbCrLf & vbCrLf & _
                                     Err.Number & ":" & Err.Description, "Not Restored")
                            Exit Sub
                        Else
                            TalneVio.Global.MsgBoxes.StandardError("The database has NOT been restored!", "Not Restored")
                            Exit Sub
                        End If
                    End If


                Else
                    TalneVio.Global.MsgBoxes.StandardInformation("Restore Canceled", "TalneVio")
                    Exit Sub
                End If

                ' The new instance is launched before this dialog is closed and disposed and the
                ' running application is ended.
                Process.Start(FenriLio.Functions.App.GetAppPath() & "TalneVio.exe")
                TalneVioApp.MainForm.CloseDialogForm(Nothing)
                Me.Dispose()
                TalneVioApp.ab.EndApplication()
            Else
                TalneVio.Global.MsgBoxes.StandardError("Incorrect Password", "TalneVio")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the first row of the Demo table and decrypts its Demo column. "demo" gives True and
    ''' "full" gives False. No rows, a null value or any other key fall through to End Function,
    ''' which returns the default False.
    ''' </summary>
    Private Function isDemo() As Boolean
        Dim Key As String
        Dim cryptosr As New RalneTo.SRCCrypto
        Dim dao As ZallaLix.SYSATRALicensing = New ZallaLix.SYSATRALicensing("TalneVio LLC", "TalneVio")
        Dim ds As DataSet, row As DataRow

        ds = dao.GetDemoInfo
        If ds.Tables("Demo").Rows.Count > 0 Then
            row = ds.Tables("Demo").Rows(0)
            If IsDBNull(row.Item("Demo")) = False Then
                Key = cryptosr.Decrypt(row.Item("Demo"))
                If Key = "demo" Then
                    Return True
                ElseIf Key = "full" Then
                    Return False
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Reports True when the License table has no rows, or when its first row is inactive and its
    ''' LicenseKey is null or empty text. Every other row gives False.
    ''' </summary>
    Private Function isNotActivated() As Boolean
        Dim dao As ZallaLix.SYSATRALicensing = New ZallaLix.SYSATRALicensing("TalneVio LLC", "TalneVio")
        Dim ds As New DataSet, row As DataRow

        ds = dao.getIfActive
        ' This early return keeps Rows(0) from being read on an empty table, so the Count = 0
        ' tests below never decide the result.
        If ds.Tables("License").Rows.Count = 0 Then Return True
        row = ds.Tables("License").Rows(0)
        If ds.Tables("License").Rows.Count = 0 Or _
                (row.Item("Active") = False And IsDBNull(row.Item("LicenseKey"))) Then
            Return True
        ElseIf ds.Tables("License").Rows.Count = 0 Or _
                (row.Item("Active") = False And row.Item("LicenseKey") = "") Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub cmdDatabaseConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDatabaseConnection.Click
        Dim frm As New frmChangeDBProperties

        ' Opened through the shared OpenForm in database mode with an empty second argument.
        frmChangeDBProperties.OpenForm(frmChangeDBProperties.Mode1.eDatabase, "")
    End Sub

    Private Sub cmdCompanyInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCompanyInfo.Click
        Dim result As DialogResult
        ' The startup form is reused in its EditCompanyInfo mode as a modal dialog and then
        ' disposed.
        Dim frm As Form = New frmStartup("EditCompanyInfo", False)
        result = frm.ShowDialog()
        frm.Dispose()
        frm = Nothing
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        ' The Value column of the selected row is compared with eAdminOptions, running from 1 for
        ' eDatabase to 10 for eSecuritySettings. A value with no matching case leaves the current
        ' panel in front.
        Select Case CType(Me.ListBox1.DataSource, DataTable).Rows(Me.ListBox1.SelectedIndex).Item("Value")
            Case eAdminOptions.eDatabase
                Me.pnlDatabase.BringToFront()
            Case eAdminOptions.eCustomFeatures
                Me.pnlCustom.BringToFront()
            Case eAdminOptions.eCompanyInformation
                Me.pnlCompany.BringToFront()
            Case eAdminOptions.eWorkflowAutomation
                Me.pnlWorkflow.BringToFront()
            Case eAdminOptions.eDealApproval
                Me.pnlDealApproval.BringToFront()

            Case eAdminOptions.eEmailSettings
                Me.pnlEmail.BringToFront()
            Case eAdminOptions.eDealSettings
                Me.pnlDealSettings.BringToFront()
            Case eAdminOptions.ePropertySettings
                Me.pnlPropertySettings.BringToFront()
            Case eAdminOptions.eDocumentSettings
                Me.pnlDocumentSettings.BringToFront()
            Case eAdminOptions.eSecuritySettings
                Me.pnlSecuritySettings.BringToFront()

            Case eAdminOptions.eSecuritySettings
                Me.pnlSecuritySettings.BringToFront()

        End Select

    End Sub

    Private Sub cmdCompanyLogos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCompanyLogos.Click
        frmLogos.OpenForm()
    End Sub

    Private Sub cmdAutoStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutoStatus.Click
        frmAutoStatus.OpenForm()
    End Sub

    Private Sub cmdCompanyEmailSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCompanyEmailSettings.Click
        frmAdminEmailSettings.OpenForm()
    End Sub

    Private Sub cmdImportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportData.Click
        RealEstateMDBImportForm.OpenForm()

    End Sub

    Private Sub cmdCustomFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomFields.Click
        OpenCustomFields()
    End Sub

    Private Sub cmdBrokDealApproval_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrokDealApproval.Click
        frmApprovalSettings.OpenForm()
    End Sub

    Private Sub cmdActionPlans_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActionPlans.Click
        OpenActionPlanTemplates()
    End Sub

    Private Sub cmdDealSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDealSettings.Click
        frmAdminDealSettings.OpenForm()
    End Sub

    Private Sub cmdPropertySettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPropertySettings.Click
        frmAdminPropertySettings.OpenForm()
    End Sub

    Private Sub cmdCompanySettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCompanySettings.Click
        frmAdminCompanySettings.OpenForm()
    End Sub

    Private Sub cmdTeamSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTeamSettings.Click
        frmAdminTeamSettings.OpenForm()
    End Sub

    Private Sub cmdDocumentSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDocumentSettings.Click
        frmAdminDocumentSettings.OpenForm()
    End Sub

    ''' <summary>
    ''' With teams enabled and filtered, an IS admin picks a team, which is saved as the user's
    ''' temporary team before the custom field setup opens for it. Other users open it with their
    ''' own MyTeams value. With teams off, the team argument is an empty string.
    ''' </summary>
    Private Sub OpenCustomFields()
        Dim currentUserTeams As New Data.DataTable, sqlstr As String
        ' The settings are parsed here with GetBooleanFromString, whereas OpenForm and the Load
        ' handler compare them with the exact text "True".
        If FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) _
                And FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
            If FenriLio.PublicVariables.IAmISAdmin Then
                ' Choices come from teams with TeamUC above 1. The table read with TeamUC = -1
                ' supplies the same columns for frmChoose to fill with the picked team.
                sqlstr = "SELECT teamuc as hidden1, teamdescription as Team FROM tblTeams WHERE TeamUC > 1 " & _
                     "ORDER BY TeamDescription"
                currentUserTeams = TalneVio.Global.Functions.Data.GetDataTable(sqlstr, False)

                sqlstr = "SELECT teamuc as hidden1, teamdescription as Team FROM tblTeams WHERE TeamUC = -1 " & _
                     "ORDER BY TeamDescription"
                teamTable = TalneVio.Global.Functions.Data.GetDataTable(sqlstr, False)
                frmChoose.OpenChooseFormWithSearch(currentUserTeams, teamTable, "hidden1", 1, "Choose the team that the custom fields will belong to.", _
                    False, False, "", "", False, False, False, "", False, "You must set up teams before entering custom fields.")
                ' When teamTable has no row after the chooser, nothing opens.
                If teamTable.Rows.Count > 0 Then

                    ' Appending "" turns a DBNull into an empty string. The CType to Integer below
                    ' then needs numeric text.
                    Dim team As String = teamTable.Rows(0).Item("Hidden1") & ""
                    Dim teams As New SRBusinessLogic.SRBLTeams
                    ' The setup form opens only if saving the temporary team for the current user
                    ' returns True.
                    If teams.SaveTempTeamUC(FenriLio.PublicVariables.CurrentUserID, CType(team, Integer)) Then
                        CustomFieldTableClassificationSetupForm.OpenForm(team)
                    End If
                End If
            Else
                CustomFieldTableClassificationSetupForm.OpenForm(FenriLio.PublicVariables.MyTeams)
            End If
        Else
            CustomFieldTableClassificationSetupForm.OpenForm("")
        End If

    End Sub


    ''' <summary>
    ''' Load runs when the form is displayed, after OpenForm has already used hideDBOptions for the
    ''' list query and the control visibility. This recomputes the same value from the same team
    ''' settings.
    ''' </summary>
    Private Sub frmAdmin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And _
            ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then

            If Not FenriLio.PublicVariables.IAmISAdmin Then
                hideDBOptions = True
            Else
                hideDBOptions = False
            End If
        Else
            hideDBOptions = False
        End If
    End Sub

    ''' <summary>
    ''' Follows the same team-selection flow as OpenCustomFields but opens frmAdminActionTypes. An
    ''' admin's chosen team is saved as the temporary team first.
    ''' </summary>
    Private Sub OpenActionPlanTemplates()
        Dim currentUserTeams As New Data.DataTable, sqlstr As String

        If FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) _
                And FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
            If FenriLio.PublicVariables.IAmISAdmin Then
                sqlstr = "SELECT teamuc as hidden1, teamdescription as Team FROM tblTeams WHERE TeamUC > 1 " & _
                     "ORDER BY TeamDescription"
                currentUserTeams = TalneVio.Global.Functions.Data.GetDataTable(sqlstr, False)

                sqlstr = "SELECT teamuc as hidden1, teamdescription as Team FROM tblTeams WHERE TeamUC = -1 " & _
                     "ORDER BY TeamDescription"
                teamTable = TalneVio.Global.Functions.Data.GetDataTable(sqlstr, False)
                frmChoose.OpenChooseFormWithSearch(currentUserTeams, teamTable, "hidden1", 1, "Choose the team that the template will belong to.", _
                    False, False, "", "", False, False, False, "", False, "You must set up teams before entering action plan templates.")
                If teamTable.Rows.Count > 0 Then

                    Dim team As String = teamTable.Rows(0).Item("Hidden1") & ""
                    Dim teams As New SRBusinessLogic.SRBLTeams
                    If teams.SaveTempTeamUC(FenriLio.PublicVariables.CurrentUserID, CType(team, Integer)) Then
                        frmAdminActionTypes.OpenForm(team)
                    End If
                End If

            Else
                frmAdminActionTypes.OpenForm(FenriLio.PublicVariables.MyTeams)
            End If
        Else
            frmAdminActionTypes.OpenForm("")
        End If

    End Sub

#End Region

    ''' <summary>
    ''' The values run from 1 to 10 in declaration order. The list's Value column is compared with
    ''' them, and OpenForm's hidden-mode filter AdminOptionUC=2 corresponds to eCustomFeatures.
    ''' </summary>
    Private Enum eAdminOptions As Integer
        eDatabase = 1
        eCustomFeatures
        eCompanyInformation
        eWorkflowAutomation
        eDealApproval
        eEmailSettings
        eDealSettings
        ePropertySettings
        eDocumentSettings
        eSecuritySettings
    End Enum


    Private Sub cmdPrivacySettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrivacySettings.Click
        frmAdminPrivacySettings.OpenForm()
    End Sub

    Private Sub cmdBidNotification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBidNotification.Click
        frmBidNotificationSettings.OpenForm()
    End Sub

    ''' <summary>
    ''' The caption set in OpenForm selects the form, so these strings must match it exactly. Any
    ''' other caption opens nothing.
    ''' </summary>
    Private Sub cmdExportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportData.Click

        If cmdExportData.Text = "Export Data" Then
            SRToSRExportForm.OpenForm()
        ElseIf cmdExportData.Text = "View Imports" Then
            SRImportRollbackForm.OpenForm()
        End If

    End Sub

End Class
