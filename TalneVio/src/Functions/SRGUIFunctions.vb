' Shared helpers for the client: they open web and mail links, read single values or existence
' checks from the database, mask contact ids in grids, and run the login sequence. LoginTasks is
' the main path. It makes a private Misc instance whose AddSession inserts a session row and
' retries on key clashes. It then loads the user, rights, contact and deal id lists and team
' scoping into shared variables. Later helpers such as SetMaskedContactEntries,
' IOrBossesOrAssistantsAmSalespersonOnDeal and getTeamVariables read those variables, so they
' depend on LoginTasks having run first. Listbox binds any query with Value and Display columns to
' a list box.
Imports Microsoft.VisualBasic
Imports ZallaLix
Imports FenriLio.Enums
Imports TalneVio.Global.Functions
Imports FenriLio
Imports FenriLio.Functions
Imports FenriLio.PublicVariables

Namespace [Global].Functions
    Public Class Misc

        ''' <summary>
        ''' Per-instance retry state for AddSession: the number of insert attempts made for this
        ''' login, whether one succeeded, and the session string that was finally stored.
        ''' </summary>
        Private loginTries As Integer
        Private sessionAdded As Boolean
        Private session As String

#Region "Opening Things"

        ''' <summary>
        ''' Tries the registry's default browser first. If that throws, including when
        ''' getDefaultBrowser cannot read its key, it falls back to shell-opening the address. A
        ''' blank or all-space address does nothing.
        ''' </summary>
        Public Shared Sub OpenWebAddress(ByVal webaddress As String, Optional ByVal addhttp As Boolean = False)
            Try
                webaddress = Trim(webaddress)
                If webaddress = "" Then Exit Sub
                Dim prc As New System.Diagnostics.Process
                prc.StartInfo.FileName = getDefaultBrowser()
                prc.StartInfo.Arguments = IIf(addhttp, "http://", "") & webaddress
                prc.Start()
            Catch
                If Not webaddress.ToLower.StartsWith("www.") AndAlso Not webaddress.Contains("://") Then webaddress = "www." & webaddress
                System.Diagnostics.Process.Start(IIf(addhttp, "http://", "") & webaddress)
            End Try
        End Sub

        ''' <summary>
        ''' Returns whatever the mail helper reports. If that helper throws NullReferenceException,
        ''' a mailto: link is shell-opened instead and the function still returns False because no
        ''' value is assigned. Any other exception also returns False.
        ''' </summary>
        Public Shared Function OpenEmailAddress(ByVal emailAddress As String, ByVal TableUC As eTables, ByVal RecordUC As Long) As Boolean
            Try
                OpenEmailAddress = Emails.OpenOutlookEmailWithAttachment(CInt(RecordUC), TableUC, "", "", emailAddress)
            Catch ex As NullReferenceException
                System.Diagnostics.Process.Start("mailto:" & emailAddress)
            Catch ex As Exception
                Return False
            End Try
        End Function

#End Region

        ''' <summary>
        ''' Late-bound: o must expose activecontrol, as a form or container does. A focused control
        ''' with an empty name is treated as part of its parent, which is returned in its place.
        ''' </summary>
        Public Shared Function GetActiveControl(ByVal o As Object) As Object
            If o.activecontrol Is Nothing Then
                Return Nothing
            ElseIf o.activecontrol.name = "" Then
                Return o.activecontrol.parent
            Else
                Return o.activecontrol
            End If
        End Function


        ''' <summary>
        ''' False for an empty string or any text CBool cannot parse, because the exception is
        ''' swallowed and the Boolean default is returned. Numeric text works too: "1" gives True
        ''' and "0" gives False.
        ''' </summary>
        Public Shared Function GetBooleanFromString(ByVal str As String) As Boolean
            Try
                If str <> "" AndAlso CBool(str) Then
                    Return True
                End If
            Catch ex As Exception
            End Try

        End Function


        ''' <summary>
        ''' eNo is assigned first, so both GoTo SkipTest exits fall through to the end and return
        ''' eNo. eYes needs an automation object with an active window, and any COM failure gives
        ''' eError.
        ''' </summary>
        Public Shared Function IsOutlookOpen() As eOutlookIsOpen
            Try
                IsOutlookOpen = eOutlookIsOpen.eNo
                Dim olApp As Object
                olApp = GetObject("", "Outlook.Application")
                If olApp Is Nothing Then GoTo SkipTest
                If olApp.ActiveWindow Is Nothing Then GoTo SkipTest
                Return eOutlookIsOpen.eYes
            Catch ex As Exception
                Return eOutlookIsOpen.eError
            End Try
SkipTest:
        End Function

        ''' <summary>
        ''' Returns True when at least one row references the entry. Table kinds not listed return
        ''' False without querying. Every case except the security group id runs entry through CLng,
        ''' so non-numeric text throws there.
        ''' </summary>
        Public Shared Function CheckIfInUse(ByVal tbl As eTables, ByVal entry As String) As Boolean
            Dim sql As String
            Select Case tbl
                Case eTables.eUserSecurityGroupsTable
                    ' The group id is a text key, so it is quoted with apostrophes escaped rather
                    ' than converted to a number.
                    sql = "SELECT UserSecurityGroupID FROM tblUserSecurity WHERE UserSecurityGroupID='" & SQLFormat.Apostrophe(entry) & "'"
                Case eTables.eAbookRelatedTeam
                    ' Counts only team memberships of address book entries that have no
                    ' tblUserSecurity row.
                    sql = "SELECT TeamUC_FK FROM tblAbookRelatedTeam WHERE ABookUniqueCode_FK NOT IN (SELECT ABookUniqueCode_FK FROM tblUserSecurity) AND TeamUC_FK = " & CLng(entry)
                Case eTables.ePropertyRelatedTeamTable
                    sql = "SELECT TeamUC_FK FROM tblPropertyRelatedTeam WHERE TeamUC_FK=" & CLng(entry)
                Case eTables.eDealRelatedTeamTable
                    sql = "SELECT TeamUC_FK FROM tblDealRelatedTeam WHERE TeamUC_FK=" & CLng(entry)
                Case eTables.eCustomAttributeFieldRelatedTeamTable
                    sql = "SELECT TeamUC_FK FROM tblCustomAttributeFieldRelatedTeam WHERE TeamUC_FK=" & CLng(entry)
                Case eTables.eDocTemplateRelatedTeamTable
                    sql = "SELECT TeamUC_FK FROM tblDocTemplateRelatedTeam WHERE TeamUC_FK=" & CLng(entry)
                Case eTables.eEmailTemplateRelatedTeamTable
                    sql = "SELECT TeamUC_FK FROM tblEmailTemplateRelatedTeam WHERE TeamUC_FK=" & CLng(entry)
                Case eTables.eActionPlanTemplateRelatedTeamTable
                    sql = "SELECT TeamUC_FK FROM tblActionPlanTemplateRelatedTeam WHERE TeamUC_FK=" & CLng(entry)
                Case eTables.eExcelImportMapRelatedTeamTable
                    sql = "SELECT TeamUC_FK FROM tblExcelImportMapRelatedTeam WHERE TeamUC_FK=" & CLng(entry)
                Case eTables.eImportBatchRelatedTeamTable
                    sql = "SELECT TeamUC_FK FROM tblImportBatchRelatedTeam WHERE TeamUC_FK=" & CLng(entry)
                Case Else
                    Exit Function
            End Select
            Dim dt As DataTable = Data.GetDataTable(sql, False)
            If dt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        '''<exclude/>
        Public Shared Function GetDBValue(ByVal tablename As String, ByVal idcolname As String, ByVal id As String, ByVal coltoselect As String) As String
            ' All four arguments are spliced into the SQL as raw text, so a text id must come in
            ' already quoted. The column is aliased so the reader does not depend on its real
            ' name.
            Dim dt As DataTable = Data.GetDataTable("SELECT " & coltoselect & " AS [SelectedColumn]  FROM " & tablename & " WHERE " & idcolname & "=" & id, False)
            ' With no matching row, nothing is returned, so the caller gets Nothing.
            If dt.Rows.Count > 0 Then
                Return CType(dt.Rows(0).Item("SelectedColumn"), String)
            End If
        End Function

        ''' ---------------------------------------------------------------------------
        ''' <summary>
        '''     Executes all the required login tasks.
        ''' </summary>
        ''' <param name="LoginName">Enter the IS login name of the user.</param>
        ''' ---------------------------------------------------------------------------
        Public Shared Function LoginTasks(ByVal LoginName As String) As Boolean
            ' Each call builds a fresh Misc, so the retry counter and session fields start clean
            ' for every login.
            Dim UserSec As New SRBusinessLogic.SRBLUserSecurity
            Dim reg As New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
            Dim abook As New SRBusinessLogic.SRBLAddressBook
            Dim cinfo As New SRBusinessLogic.SRBLCompanyInfo
            Dim crx As New FenriLio.InfoClasses.ComputerUserInfo
            Dim sessionMisc As New TalneVio.Global.Functions.Misc

            sessionMisc.loginTries = 0

            Dim loginSession As String
            ' The current time, converted to a string, is the session key. AddSession parses it
            ' back with CDate and may move it forward by whole seconds.
            loginSession = Now
            sessionMisc.AddSession(loginSession, crx.ComputerName, LoginName)
            ' The value is read back from the instance because a retry may have stored a later
            ' timestamp than the one passed in.
            loginSession = sessionMisc.session
            If Not sessionMisc.sessionAdded Then
                ' A failed session insert ends the whole process: End follows Application.Exit, so
                ' no later login step runs.
                Application.Exit()
                End
            Else
                sessionID = loginSession
            End If
            reg.RegistryWriteLastLogin(LoginName)
            UserSec.UpdateLoginInfo(LoginName, True, loginSession)

            ' CurrentUserID must be set before the rights dataset, the list builders and
            ' getTeamVariables run, because all of them key on it.
            CurrentUserID = LCase(User.GetCurrentUserCorrectCaps(LoginName))
            ZallaLix.Global.PublicVariables.CurrentUser = UserSec.GetUserClass(CurrentUserID)
            ' The rights dataset and the supervisors dataset must be loaded before the
            ' HasSecurityRight checks and the list getters below, which read them.
            clsSYSATRAGlobal.dsSecurityRights = User.FillSecurityRightsDataSet(CurrentUserID, "")
            Dim uc As Long = CLng(User.GetCurrentUserUniqueCode(LoginName))

            ZallaLix.Global.PublicVariables.CurrentUserContactInfo = CType(abook.GetContactInfo(CInt(uc)), clsAddressBookIndividual)
            ZallaLix.Global.PublicVariables.CurrentUserCompanyInfo = cinfo.GetCompanyInfo

            clsSYSATRAGlobal.dsSupervisorsAndAssistants = User.FillSupervisorsAndAssistantsDataSet(LoginName)
            ' Basic level skips per-user scoping: it blanks the id lists and grants both flags
            ' outright. Other levels build the lists from the supervisors dataset and set the
            ' flags from security rights.
            If clsSYSATRAGlobal.SoftwareLevel = eSoftwareLevel.eBasic Then
                IdsForAllContactsLists = ""
                IdsForMyContactsLists = ""
                FullSAAGidsList = ""
                FullSAAGucsList = ""
                TalneVioApp.CanViewPrivateProperties = True
                TalneVioApp.CanApprove = True
            Else
                IdsForMyContactsLists = User.GetIdsForMyContactsLists(clsSYSATRAGlobal.dsSupervisorsAndAssistants, LoginName)
                FullSAAGidsList = User.GetUserIDsForAssortedLists(CurrentUserID, True, True, True)
                FullSAAGucsList = User.GetUCsForAssortedLists(CInt(uc), True, True, True)
                If UserSec.HasSecurityRight(clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eViewContactsOfOthers) Then
                    IdsForAllContactsLists = ""
                Else
                    IdsForAllContactsLists = User.GetIdsForAllContactsLists(clsSYSATRAGlobal.dsSupervisorsAndAssistants, LoginName)
                End If
                UcsForMyPropsDealsLists = User.GetUCsForMyPropsDealsLists(clsSYSATRAGlobal.dsSupervisorsAndAssistants, CInt(uc))
                If UserSec.HasSecurityRight(clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eViewPropertiesofOthers) Then
                    TalneVioApp.CanViewPrivateProperties = True
                Else
                    TalneVioApp.CanViewPrivateProperties = False
                End If
                If UserSec.HasSecurityRight(clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eApproveTransactions) Then
                    TalneVioApp.CanApprove = True
                Else
                    TalneVioApp.CanApprove = False
                End If
                UcsForAllPropsDealsLists = User.GetUCsForAllPropsDealsLists(clsSYSATRAGlobal.dsSupervisorsAndAssistants, CInt(uc))
            End If

            ' The team settings are compared as the text "True". When teams are enabled, team
            ' variables load first so MyTeams is filled before the filter check.
            If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" Then
                getTeamVariables()
                If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" And FenriLio.PublicVariables.MyTeams = "" Then
                    MsgBoxes.StandardError("You can not log into TalneVio because you do not belong to a specific team.  Contact your IS Admin for assistance in setting up your team information.", "No Team")
                    ' At this point the session row, registry entry and login info are already
                    ' written; only the False result tells the caller to refuse the login.
                    Return False
                End If
            End If

            Return True
        End Function

        ''' <summary>
        ''' With a team code above zero, both MyTeams and TeamsThatIAmAdminOver are set to that
        ''' single team, its members are loaded, and IS admin is turned off. With zero, each value
        ''' is loaded for CurrentUserID. A query that returns no rows leaves that variable with its
        ''' previous value.
        ''' </summary>
        Public Shared Sub getTeamVariables(Optional ByVal teamuc As Integer = 0)
            Dim thdata As New SRBusinessLogic.SRBLTeams
            Dim dt As New DataTable
            If teamuc > 0 Then
                MyTeams = teamuc
                TeamsThatIAmAdminOver = teamuc
                dt = thdata.GetTeamMembers(teamuc)
                If dt.Rows.Count > 0 Then MembersOfTeamsThatIAmAdminOver = Data.GetCommaSeparatedStringFromDataTable(dt, "UserID", False, "", False, ",", False)
                IAmISAdmin = False
            Else
                dt = thdata.GetMyTeams(CurrentUserID)
                If dt.Rows.Count > 0 Then MyTeams = Data.GetCommaSeparatedStringFromDataTable(dt, "TeamUC", False, "", False, ",", False)
                dt = thdata.GetTeamsThatIAmAdminOver(CurrentUserID)
                If dt.Rows.Count > 0 Then TeamsThatIAmAdminOver = Data.GetCommaSeparatedStringFromDataTable(dt, "TeamUC", False, "", False, ",", False)
                dt = thdata.GetMembersofTeamsThatIAmAdminOver(CurrentUserID)
                If dt.Rows.Count > 0 Then MembersOfTeamsThatIAmAdminOver = Data.GetCommaSeparatedStringFromDataTable(dt, "UserID", False, "", False, ",", False)
                IAmISAdmin = thdata.IamISAdmin(CurrentUserID)
            End If
        End Sub

        ''' ---------------------------------------------------------------------------
        ''' <summary>
        '''     This function gets the default web browser program.
        ''' </summary>
        ''' ---------------------------------------------------------------------------
        Public Shared Function getDefaultBrowser() As String
            Dim browser As String = String.Empty
            Dim key As Microsoft.Win32.RegistryKey = Nothing
            Try
                ' Reads the default value of the HTTP open command under HKEY_CLASSES_ROOT. If the
                ' key is absent, GetValue on Nothing throws, Finally skips Close, and the
                ' exception reaches the caller.
                key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("HTTP\shell\open\command", False)

                'trim off quotes
                browser = key.GetValue(Nothing).ToString.ToLower.Replace("""", "")
                ' Example: a command of "c:\dir\app.exe" -url "%1" is lowercased and loses its
                ' quotes, then is cut just after the last .exe to leave c:\dir\app.exe.
                If Not browser.EndsWith("exe") Then
                    'get rid of everything after the ".exe"
                    browser = browser.Substring(0, browser.LastIndexOf(".exe") + 4)
                End If
            Finally
                If key IsNot Nothing Then
                    key.Close()
                End If
            End Try
            Return browser
        End Function

        ''' <summary>
        ''' The session string must parse as a date, because a retry adds one second to it. A parse
        ''' failure lands in the catch and goes to the general error handler, leaving sessionAdded
        ''' False.
        ''' </summary>
        Private Sub AddSession(ByVal sessionid As String, ByVal mcomputerName As String, ByVal loginName As String)
            Dim security As New SRBusinessLogic.SRBLUserSecurity
            Dim dt As Date
            Try
                loginTries = loginTries + 1
                dt = CDate(sessionid)
                If security.AddSession(Trim(sessionid), mcomputerName, loginName) Then
                    session = sessionid
                    sessionAdded = True
                End If
            Catch ex As Exception
                ' Only a primary key clash is retried. The counter is raised on each attempt, so
                ' calls 1 and 2 retry with +1 second each, and call 3 shows the message, giving at
                ' most three inserts.
                If LCase(ex.Message) Like "violation of primary key constraint*" Then
                    If loginTries < 3 Then
                        AddSession(CStr(DateAdd(Microsoft.VisualBasic.DateInterval.Second, 1, dt)), mcomputerName, loginName)
                    Else
                        MsgBoxes.StandardError("The maximum number of users logging on to TalneVio at this time has been reached.  Please try logging on again in a few minutes.", "TalneVio")
                        Return
                    End If
                Else
                    ErrorHandling.HandleError(ex, "", False, False)
                End If
            End Try

        End Sub

        ''' <summary>
        ''' Maps each concrete profile subclass to a label. The base class or any other subtype
        ''' returns Nothing.
        ''' </summary>
        Public Shared Function GetProfileTypeDescription(ByVal profile As clsAddressBookProfile) As String
            If TypeOf profile Is clsAddressBookProfileBuyerCommercial Then
                Return "Buyer Commercial"
            ElseIf TypeOf profile Is clsAddressBookProfileInvestorCommercial Then
                Return "Investor Commercial"
            ElseIf TypeOf profile Is clsAddressBookProfileLenderCommercial Then
                Return "Lender Commercial"
            ElseIf TypeOf profile Is clsAddressBookProfileTenantCommercial Then
                Return "Tenant Commercial"
            ElseIf TypeOf profile Is clsAddressBookProfileBuyerResidential Then
                Return "Buyer Residential"
            ElseIf TypeOf profile Is clsAddressBookProfileInvestorResidential Then
                Return "Investor Residential"
            ElseIf TypeOf profile Is clsAddressBookProfileLenderResidential Then
                Return "Lender Residential"
            ElseIf TypeOf profile Is clsAddressBookProfileTenantResidential Then
                Return "Tenant Residential"
            End If
        End Function


        Public Shared Function RemoveCharactersFromString(ByVal str As String, ByVal chars As String) As String
            ' Remove chars from str.

            Dim I As Integer
            Dim char1 As String
            '   Create the string.
            Dim result As String = str
            ' Each character of chars has all its occurrences removed in turn, matching case:
            ' "a-b.c" with chars "-." gives "abc", and an empty chars returns str unchanged.
            For I = 1 To Len(chars)
                char1 = (Mid$(chars, I, 1))
                '     Remove bad characters.
                result = Replace( _
                    Expression:=result, _
                    Find:=char1, _
                    Replacement:="")
            Next I
            '  Show the remaining characters.
            Return result
        End Function


        Public Shared Sub SetMaskedContactEntries(ByVal gex As Janus.Windows.GridEX.GridEX,
                                                  ByVal cmdtodisable As Control,
                                                  ByVal columnname As String,
                                                  Optional ByVal DoNotRestrict As Boolean = False)
            Dim contactvalue As String
            Dim abook As New SRBusinessLogic.SRBLAddressBook
            Dim i As Integer
            ' A cell is converted only while its value and displayed text are the same numeric
            ' string, meaning it still holds a raw contact id. Names written on an earlier pass
            ' are no longer numeric, so running this again skips those rows.
            For i = 0 To gex.RowCount - 1
                ' Concatenating "" turns a Nothing cell value into an empty string before the
                ' checks.
                contactvalue = CType(gex.GetRow(i).Cells(columnname).Value & "", String)
                If IsNumeric((gex.GetRow(i).Cells(columnname).Text + "")) AndAlso contactvalue = (gex.GetRow(i).Cells(columnname).Text + "") AndAlso IsNumeric(contactvalue) Then
                    ' DoNotRestrict skips the permission check. Otherwise the check uses the
                    ' IdsForAllContactsLists value that LoginTasks set.
                    If (DoNotRestrict OrElse abook.CanUserViewContact(IdsForAllContactsLists, CInt(Val(contactvalue)), False)) Then
                        gex.GetRow(i).BeginEdit()
                        gex.GetRow(i).Cells(columnname).Value = Contact.GetContactFileAsName(CLng(Val(contactvalue)))
                        gex.GetRow(i).EndEdit()
                    Else
                        gex.GetRow(i).BeginEdit()
                        gex.GetRow(i).Cells(columnname).Value = "<<Restricted Contact>>"
                        ' The grid must have a Hidden_Restricted column. One restricted row is
                        ' enough to disable the given command for the whole grid.
                        gex.GetRow(i).Cells("Hidden_Restricted").Value = True
                        If Not cmdtodisable Is Nothing Then
                            cmdtodisable.Enabled = False
                        End If
                        gex.GetRow(i).EndEdit()
                    End If

                End If
            Next
            abook = Nothing
            gex.Refresh()
        End Sub

        Public Shared Function IOrBossesOrAssistantsAmSalespersonOnDeal(ByVal dealUC As Long) As Boolean
            Dim sql As String
            Dim bucs As String
            Dim dt As New DataTable
            ' This is the comma-separated list of address book codes built at login; the SQL
            ' splits it into rows with uft_GLB_Str2Tbl.
            bucs = UcsForAllPropsDealsLists
            ' Watcher-only salesperson rows are excluded, so True means someone in the list is an
            ' active salesperson on this deal.
            sql = " SELECT DealRelatedSalespeopleABookUniqueCode_FK FROM tblDealRelatedSalespeople " & _
                       " WHERE DealRelatedSalespeopleABookUniqueCode_FK IN (SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & _
                        bucs & "', ',')) AND DealRelatedSalespeopleUserIsOnlyWatcher=0 AND  DealRelatedSalespeopleDealUC_FK=" & dealUC
            dt = Data.GetDataTable(sql, False)
            If dt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Shared Sub FillQuoteBidOfferNotesObject(ByVal clsnote As ZallaLix.clsNotes, ByVal note As String, ByVal itemtype As eTables)
            clsnote.Note = note
            ' CStr of an enum gives its numeric value, so the table code is stored as digits, not
            ' as the member name.
            clsnote.NoteTableUC_FK = CStr(itemtype)
        End Sub

    End Class

    Public Class Listbox

        ''' <summary>
        ''' The query must return columns named Value and Display. The table is returned so the
        ''' caller can reuse the rows without querying again.
        ''' </summary>
        Public Shared Function FillListBoxWithSql(ByRef listbox As System.Windows.Forms.ListBox, ByVal sql As String) As DataTable
            Dim dt As DataTable = Data.GetDataTable(sql, False)
            With listbox
                .DataSource = dt
                .ValueMember = "Value"
                .DisplayMember = "Display"
            End With
            Return dt
        End Function

    End Class

End Namespace
