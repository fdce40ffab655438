' Turns exceptions into user-facing dialogs, log entries in SRErrLog.log and optional e-mail
' reports. The top-level HandleError sorts each exception by its lower-cased message. Office
' object-creation failures go to OfficeError. Database connection messages get a fixed message box
' or the reconnect dialog. Everything else goes through SRError.HandleError. That method creates
' the record, appends it to the log (rotating the file once it is too large), shows the report
' form unless the user has turned it off for the session, and e-mails the administrators if the
' user agrees. If the returned record's type is critical, the process ends.
Imports TalneVio.Global.Functions
Imports TalneVio.Global.MsgBoxes
Imports ZallaLix.Global.PublicVariables
Imports FenriLio.Functions
Imports FenriLio.InfoClasses
Imports FenriLio.PublicVariables
Imports ZallaLix

Namespace [Global]
Public Class ErrorHandling

    ''' <summary>
    ''' One captured exception plus its context. The constructor is Private, so instances come only
    ''' from the Shared HandleError, which also logs the record and shows it before returning it.
    ''' </summary>
    Public Class SRError
        ''' <summary>
        ''' Shared by every SRError for the life of the process. Once ShowEmailError sets it,
        ''' HandleError still logs each later error but no longer opens the report form.
        ''' </summary>
        Private Shared CancelFutureErrorMessages As Boolean

        Private m_ErrorObject As Exception
        Private m_TimeStamp As DateTime
        Private m_SRErrorType As eErrorType
        Private m_MessageToUser As String
        Private m_MoreUserDetails As String
        Private m_MoreProgramDetails As String
        Private m_ApplicationVersion As String
        Private m_EndProgramMessageIfCritical As String
        ''' <summary>
        ''' When this is empty, ShowEmailError opens the form in its other mode and never calls
        ''' EmailError.
        ''' </summary>
        Private m_AdminEmails As String
        Private m_UserName As String
        Private m_PromptForContactInfo As Boolean

        ''' <summary>
        ''' Size limit in bytes. LogError renames the log aside once the file exceeds it, then
        ''' appends the new entry to a fresh file at the original path.
        ''' </summary>
        Private Const MAX_BYTES_IN_ERRLOG As Integer = 500000

        ''' <summary>
        ''' GetSRErrorTypeDescription turns each value into its log text. A critical value makes the
        ''' top-level HandleError end the process and lets ShowEmailError add the termination
        ''' notice.
        ''' </summary>
        Public Enum eErrorType As Integer
            ehCritical
            ehWarning
            ehUnspecified
        End Enum

        ''' <summary>
        ''' These properties are declared without As, so they return Object. Comparisons such as
        ''' SRErrorType against an enum member rely on late-bound conversion.
        ''' </summary>
        Public ReadOnly Property PromptForContactInfo
            Get
                Return m_PromptForContactInfo
            End Get
        End Property
        Public ReadOnly Property ErrorObject()
            Get
                Return m_ErrorObject
            End Get
        End Property

        Public ReadOnly Property TimeStamp()
            Get
                Return m_TimeStamp
            End Get
        End Property

        Public ReadOnly Property SRErrorType()
            Get
                Return m_SRErrorType
            End Get
        End Property

        Public ReadOnly Property MessageToUser()
            Get
                Return m_MessageToUser
            End Get
        End Property

        Public ReadOnly Property MoreUserDetails()
            Get
                Return m_MoreUserDetails
            End Get
        End Property

        Public ReadOnly Property MoreProgramDetails()
            Get
                Return m_MoreProgramDetails
            End Get
        End Property

        Public ReadOnly Property ApplicationVersion()
            Get
                Return m_ApplicationVersion
            End Get
        End Property

        Public ReadOnly Property UserName()
            Get
                Return m_UserName
            End Get
        End Property

        Public ReadOnly Property AdminEmails()
            Get
                Return m_AdminEmails
            End Get
        End Property

        ''' <summary>
        ''' SetSRErrorInfo must run last. It replaces the type, the user message and the
        ''' contact-prompt flag, so the PromptForUserInfo argument stored just above does not
        ''' survive.
        ''' </summary>
        Private Sub New(ByVal exc As Exception, ByVal ApplicationVersion As String, ByVal username As String, _
           Optional ByVal adminemails As String = "", Optional ByVal moreprogramdetails As String = "", Optional ByVal endprogrammessageifcritical As Boolean = False, Optional ByVal PromptForUserInfo As Boolean = False)
            m_ErrorObject = exc
            m_TimeStamp = Dates.GetNow
            m_MoreProgramDetails = moreprogramdetails
            m_EndProgramMessageIfCritical = endprogrammessageifcritical
            m_ApplicationVersion = ApplicationVersion
            m_UserName = username
            m_AdminEmails = adminemails
            m_PromptForContactInfo = PromptForUserInfo
            SetSRErrorInfo()
        End Sub

        ''' <summary>
        ''' Sets the generic user message and the unspecified type, whatever the exception is. It
        ''' then decides whether the report form should ask the user for contact details.
        ''' </summary>
        Private Sub SetSRErrorInfo()
            Dim contact As String
            Dim msg As String = m_ErrorObject.Message
            Me.m_SRErrorType = eErrorType.ehUnspecified
            Me.m_MessageToUser = "An error has occurred, please speak to the administrator!"
            ' Picks the first non-empty of EMail1, EMail2 and EMail3, otherwise the fixed fallback
            ' literal. Appending "" turns Nothing into an empty string, so null fields count as
            ' empty. For example, an empty EMail1 and EMail2 "a@b" give "a@b".
            contact = IIf(CurrentUserContactInfo.EMail1 & "" = "", IIf(CurrentUserContactInfo.EMail2 & "" = "", IIf(CurrentUserContactInfo.EMail3 & "" = "", "user@mail.example", CurrentUserContactInfo.EMail3 & ""), CurrentUserContactInfo.EMail2 & ""), CurrentUserContactInfo.EMail1 & "")
            ' The prompt is requested only when none of the three addresses is filled in.
            If contact = "user@mail.example" Then
                m_PromptForContactInfo = True
            Else
                m_PromptForContactInfo = False
            End If


        End Sub

        ''' <summary>
        ''' Order matters. The log entry is written before the dialog, so it exists even if the user
        ''' dismisses or disables messages. Extra text the user types is appended later as a
        ''' separate entry. The record is returned so the caller can check its type.
        ''' </summary>
        Public Shared Function HandleError(ByVal err As Exception, ByVal ApplicationVersion As String, ByVal username As String, _
           Optional ByVal adminemails As String = "", Optional ByVal moreprogramdetails As String = "", Optional ByVal endprogrammessageifcritical As Boolean = False, Optional ByVal PromptForUserInfo As Boolean = False) As SRError
            Dim SRErr As SRError
            ' Each DebugMode box blocks until dismissed, marking how far error handling got.
            If DebugMode Then MsgBox("In GlobalErrorHandling:HandleError2 - before new SRError creation")
            SRErr = New SRError(err, ApplicationVersion, username, adminemails, moreprogramdetails, endprogrammessageifcritical, PromptForUserInfo)
            If DebugMode Then MsgBox("In GlobalErrorHandling:HandleError2 - after new SRError creation before LogError")
            SRErr.LogError()
            If DebugMode Then MsgBox("In GlobalErrorHandling:HandleError2 - after LogError")
            If Not CancelFutureErrorMessages Then
                SRErr.ShowEmailError()
            End If
            Return SRErr
        End Function

        ''' <summary>
        ''' The enum is Integer-backed, so any integer can be cast to it. Case Else maps values
        ''' outside the three members to the same text as ehUnspecified.
        ''' </summary>
        Public Shared Function GetSRErrorTypeDescription(ByVal et As eErrorType) As String
            Select Case et
                Case eErrorType.ehCritical
                    Return "Critical"
                Case eErrorType.ehWarning
                    Return "Warning"
                Case eErrorType.ehUnspecified
                    Return "Unspecified"
                Case Else
                    Return "Unspecified"
            End Select

        End Function

        ''' <summary>
        ''' Builds the detail text, adds the termination notice and report question where they
        ''' apply, and opens frmErrorReport. It then reads back the user's extra text and cancel
        ''' choice, logs them, and e-mails the report if the user chose Yes.
        ''' </summary>
        Public Function ShowEmailError() As Boolean

            Dim MoreDetailsMsg As String
            Dim choose As MsgBoxResult
            Dim cancelfuturemessages As Boolean
            Dim MoreUserDetails As String

            Dim messagetouse As String
            Dim sEmailSettings As clsAdmin.clsEmailSettings
            Dim EmailSuccess As String
            Dim bSuccess As Boolean


            messagetouse = Me.m_MessageToUser
            ' Compiled before the user has typed anything, so the form shows the details without
            ' the phone number or a user-details section.
            MoreDetailsMsg = CompileErrorMessage(False)

            ' The notice needs both the caller's request and a critical type.
            If m_EndProgramMessageIfCritical And Me.m_SRErrorType = eErrorType.ehCritical Then
                messagetouse &= vbCrLf & "The program will have to be terminated..."
            End If

            ' With admin addresses the form gets False and its answer is kept in choose. Without
            ' them the form gets True and its result is dropped, so choose keeps its default and
            ' the e-mail branch below cannot run.
            If Me.m_AdminEmails <> "" Then
                messagetouse &= vbCrLf & "Would you like to send an error report?"
                choose = frmErrorReport.OpenForError(messagetouse, MoreDetailsMsg, False, cancelfuturemessages, MoreUserDetails, "Error", Me.PromptForContactInfo)
                Me.m_MoreUserDetails = MoreUserDetails
            Else
                frmErrorReport.OpenForError(messagetouse, MoreDetailsMsg, True, cancelfuturemessages, MoreUserDetails, "Error", Me.PromptForContactInfo)
                Me.m_MoreUserDetails = MoreUserDetails
            End If

            ' LogError has already written the main entry, so this text lands directly after it in
            ' the log.
            If Me.m_MoreUserDetails <> "" Then
                Dim moreuserdetailsmsg As String
                moreuserdetailsmsg = "More Details (User): " & Me.m_MoreUserDetails & vbCrLf & _
                   "----------------------------------------------------------------------------------" & vbCrLf
                Files.SaveTextToFile(moreuserdetailsmsg, locations.Logs & "\" & "SRErrLog.log", "", True)
            End If

            ' EmailError recompiles the message, now with the phone number and the user's extra
            ' text, which the earlier log entry lacks.
            If Not Me.m_AdminEmails = "" And choose = MsgBoxResult.Yes Then
                EmailError()
            End If

            ' Affects every later HandleError call in this process, not just this record. The log
            ' notes who turned messages off and when.
            If cancelfuturemessages Then
                CancelFutureErrorMessages = True
                Dim messageforlog As String
                messageforlog = "Error Handler has been turned off for the session by " & Me.m_UserName & " at " & Dates.GetNow & vbCrLf & _
           "----------------------------------------------------------------------------------" & vbCrLf
                Files.SaveTextToFile(messageforlog, locations.Logs & "\" & "SRErrLog.log", "", True)
            End If

        End Function

        ''' <summary>
        ''' Rotates the log if it is too large, then appends this error's details without the phone
        ''' number or user details.
        ''' </summary>
        Public Function LogError() As Boolean
            Dim LoggingFileName As String

            Dim LoggingFile As String = locations.Logs & "\" & "SRErrLog.log"
            Dim ErrMsgForAllMessages As String

            'check size of LoggingFile if too big, copy contents and reset the file
            If Files.GetNumberBytesInFile(LoggingFile) > MAX_BYTES_IN_ERRLOG Then
                Dim append As Integer
                append = 0
                Dim PartOfName As String
                Dim ext As String
                ' Name and extension come from the fixed file name, not the full path, so the
                ' rotated file stays in the Logs folder with the same base name.
                PartOfName = FenriLio.Functions.Document.GetDocumentNameWOExtFromPath("SRErrLog.log")
                ext = FenriLio.Functions.Document.GetFileExtension("SRErrLog.log")
                Dim NewLoggingDate As String
                NewLoggingDate = Dates.GetDate("M-d-yyyy")
                ' Tries the unsuffixed name first, then "-1", "-2" and so on. A second rotation on
                ' the same day gives "SRErrLog-Until<date>-1", so earlier rotated files are not
                ' overwritten.
                Do
                    LoggingFileName = locations.Logs & "\" & PartOfName & "-Until" & NewLoggingDate & IIf(append = 0, "", "-" & append) & "." & ext
                    If FenriLio.Functions.Document.FileExists(LoggingFileName) Then append = append + 1 Else Exit Do
                Loop
                ' After the rename, the original path no longer holds the old entries, so the
                ' append below starts the log over.
                FenriLio.Functions.Document.RenameFile(LoggingFile, LoggingFileName, False)
            End If

            'now log the current error
            ErrMsgForAllMessages = CompileErrorMessage(False)
            Files.SaveTextToFile(ErrMsgForAllMessages, LoggingFile, "", True)

        End Function

        ''' <summary>
        ''' Sends the full report, phone number and user details included, to the admin addresses.
        ''' The user's address, chosen by the same rule as in SetSRErrorInfo, is passed as sender
        ''' details. The outcome is logged either way, and True is returned on success.
        ''' </summary>
        Private Function EmailError() As Boolean
            Dim EmailAddress As String
            Dim sessionRunning As Boolean
            Dim EmailSuccess As String
            Dim bSuccess As Boolean

            EmailAddress = IIf(CurrentUserContactInfo.EMail1 & "" = "", IIf(CurrentUserContactInfo.EMail2 & "" = "", IIf(CurrentUserContactInfo.EMail3 & "" = "", "user@mail.example", CurrentUserContactInfo.EMail3 & ""), CurrentUserContactInfo.EMail2 & ""), CurrentUserContactInfo.EMail1 & "")

            Dim sEmailSettings As clsAdmin.clsEmailSettings
            sEmailSettings = AdminSettings.EmailSettings
            EmailSuccess = Functions.Emails.SendSystemNotificationEmail(sEmailSettings, CompileErrorMessage(True), Me.m_AdminEmails, "TalneVio .Net Error", locations.Logs & "\" & "SRErrLog.log", "", "", EmailAddress, EmailAddress, CurrentUserContactInfo.FileAs, True)
            AdminSettings.EmailSettings = sEmailSettings


            ' The send function signals success with an empty string; any other value is its error
            ' text.
            If EmailSuccess = "" Then
                MsgBoxes.StandardInformation("Thank you for reporting the error. You valuable feedback will help us improve TalneVio.", "TalneVio")
                bSuccess = True
                ' No separator line here because the success line refers to the entry logged just
                ' before it. The failure line below ends with one.
                EmailSuccess = "The above message has been sent on " & Dates.GetNow & vbCrLf
                Files.SaveTextToFile(EmailSuccess, locations.Logs & "\" & "SRErrLog.log", "", True)
            Else
                MsgBox("An error has occurred and your message has NOT been sent!" & vbCrLf & EmailSuccess, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
                bSuccess = False
                EmailSuccess = "An error occurred while attempting to send the above error message on " & Dates.GetNow & " - " & EmailSuccess & vbCrLf & _
                   "----------------------------------------------------------------------------------" & vbCrLf
                Files.SaveTextToFile(EmailSuccess, locations.Logs & "\" & "SRErrLog.log", "", True)
            End If

            Return bSuccess

        End Function

        ''' <summary>
        ''' ShowPhoneNumber is True only from EmailError. The user-details block appears only after
        ''' ShowEmailError has stored the user's text. So the log entry written by LogError never
        ''' contains it, while the e-mail can.
        ''' </summary>
        Private Function CompileErrorMessage(Optional ByVal ShowPhoneNumber As Boolean = False) As String
            Dim m As String
            ' Created fresh on each call, so machine details are gathered again each time a
            ' message is compiled (in LogError, ShowEmailError and EmailError).
            Dim c As New FenriLio.InfoClasses.ComputerUserInfo()
            If DebugMode Then MsgBox("In GlobalErrorHandling:CompileErrorMessage - after create of info but before compile message ")
            m = "User Name:             " & m_UserName & vbCrLf & _
                  "Company Name:          " & CurrentUserCompanyInfo.CompanyName & IIf(CurrentUserCompanyInfo.CompanyInitials & "" = "", "", " (" & CurrentUserCompanyInfo.CompanyInitials & ")") & vbCrLf & _
                  IIf(ShowPhoneNumber, "Phone Number:          " & CurrentUserCompanyInfo.CompanyPhone & vbCrLf, "") & _
                  "Computer Name:         " & c.ComputerName & vbCrLf & _
                  "Time of Error:         " & m_TimeStamp & vbCrLf & _
                  "Source of Error:       " & m_ErrorObject.Source & vbCrLf & _
                  "Stack Trace:           " & m_ErrorObject.StackTrace & vbCrLf & _
                  "Type of Error:         " & GetSRErrorTypeDescription(m_SRErrorType) & vbCrLf & _
                  "Message To User:       " & Me.m_MessageToUser & vbCrLf & _
                  "VB .NET Generated:     " & m_ErrorObject.Message & vbCrLf & _
                  "Operating System:      " & c.OsName & " - " & c.OSVersion & vbCrLf & _
                  "Hardware:              " & c.Manufacturer & " - " & c.Model & " - " & c.SystemType & " - " & c.TotalPhysicalMemory & vbCrLf & _
                  "Windows Directory:     " & c.WindowsDirectory & vbCrLf & _
                  "Program Version:       " & m_ApplicationVersion & IIf(clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic, " BASIC ", IIf(clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.ePro, " PRO ", " PREMIER")) & " -- Exe Date: " & Files.GetFileLastWriteTime(App.GetAppPath() & "\" & New AssemblyInfo().AsmName & ".exe") & vbCrLf & _
                  IIf(Me.MoreProgramDetails = "", "", "More Details (Program): " & Me.MoreProgramDetails & vbCrLf) & _
                  IIf(Me.MoreUserDetails = "", "", "More Details (User):" & vbCrLf & "*******************" & vbCrLf & vbCrLf & Me.MoreUserDetails & vbCrLf) & _
                  "----------------------------------------------------------------------------------" & vbCrLf

            If DebugMode Then MsgBox("In GlobalErrorHandling:CompileErrorMessage - after compile message ")
            Return m
        End Function


    End Class

    '-------------------------------------------------------------------
    'Custom Error Control allows unhandled errors to be passed on to 
    'my error handling mechanism.
    'see program startup for binding to error handling
    '-------------------------------------------------------------------
    Public Class CustomExceptionHandler
        '-------------------------------------------------------------------
        'Interception of unhandled errors
        '-------------------------------------------------------------------
        Public Sub OnThreadException(ByVal sender As Object, ByVal t As System.Threading.ThreadExceptionEventArgs)
            'see above for definition of error handling public sub
            HandleError(t.Exception, "", False, False)
        End Sub
    End Class

    ''' <summary>
    ''' The VB End statement stops the process at once. Form closing events and code after the call
    ''' do not run.
    ''' </summary>
    Public Shared Sub EndProgram()
        End
    End Sub

    ''' <summary>
    ''' Classifies by the lower-cased message text. The three Office messages must match exactly.
    ''' The database cases use Like with * wildcards on the lower-cased text, so the patterns are
    ''' written in lower case.
    ''' </summary>
    Public Shared Sub HandleError(ByVal exc As Exception, _
                                    Optional ByVal moreprogramdetails As String = "", _
                                    Optional ByVal PromptForEmailAddress As Boolean = False, Optional ByVal beforeMainForm As Boolean = False)

        Dim message As String = LCase(exc.Message)
        Select Case message
            Case "excel create object error"
                OfficeError("Excel")
            Case "word create object error"
                OfficeError("Word")
            Case "outlook create object error"
                OfficeError("Outlook")
            Case Else
                ' Example: "Can not ping the SQL Server." lower-cases to a string that matches the
                ' third pattern but neither exact text. It also fails "*can ping the sql server*",
                ' because "can not ping" does not contain "can ping". It therefore reaches the
                ' "can not ping" branch.
                If message Like "*sql server does not exist or access denied.*" Or message Like "*general network error.  check your network documentation.*" Or message Like "*ping the sql server*" Then
                    ' Exact equality: a message that only contains one of these phrases among
                    ' other text skips this branch. Unless it mentions pinging, it is reported
                    ' through SRError like any other error.
                    If message = "sql server does not exist or access denied." Or message = "general network error.  check your network documentation." Then
                        ' Before the main form exists there is nothing to reconnect, so a plain
                        ' message is shown and the block further down exits the program.
                        If beforeMainForm Then
                            MsgBoxes.StandardError("Connection to database could not be found. Check your network connections and then try restarting TalneVio.", "TalneVio")
                        Else
                            HandleDBConnectionLost()
                        End If
                    ElseIf message Like "*can ping the sql server*" Then
                        MsgBoxes.StandardError("Server computer can be found on the network, but there is a problem connecting to the database.  Please speak to a system administrator or try connecting again.", "TalneVio")
                    ElseIf message Like "*can not ping the sql server*" Then
                        MsgBoxes.StandardError("Server computer can not be found on the network.  Please check that it is on and that your computer and the server are both connected to the network.", "TalneVio")
                    Else
                        If DebugMode Then MsgBox("In GlobalErrorHandling:HandleError1 - case Else ERROR IS :" & exc.ToString)
                        Dim srerr As SRError
                        ' The version text reads like "TalneVio " & theversion & "(DEMO)". True
                        ' asks for the termination notice if the error is critical.
                        srerr = SRError.HandleError(exc, "TalneVio " & theversion & "(" & IIf(demo, "DEMO", "FULL-FEATURED") & ")", CurrentUserContactInfo.FileAs, Functions.Emails.GetAdminEmails, moreprogramdetails, True, PromptForEmailAddress)

                        ' A critical record ends the process here, after it has been logged and
                        ' shown.
                        If srerr.SRErrorType = SRError.eErrorType.ehCritical Then
                            EndProgram()
                        End If
                    End If
                    ' Applies to every database-message branch above. Any of them, if it happens
                    ' before the main form, exits the application.
                    If beforeMainForm Then
                        Application.Exit()
                        EndProgram()
                    End If
                Else
                    ' Errors that are neither Office nor database messages take the same SRError
                    ' path. The version is tagged DEMO or FULL-FEATURED, and True asks for the
                    ' termination notice on critical errors.
                    If DebugMode Then MsgBox("In GlobalErrorHandling:HandleError1 - case Else ERROR IS :" & exc.ToString)
                    Dim otherErr As SRError
                    otherErr = SRError.HandleError(exc, "TalneVio " & theversion & "(" & IIf(demo, "DEMO", "FULL-FEATURED") & ")", CurrentUserContactInfo.FileAs, Functions.Emails.GetAdminEmails, moreprogramdetails, True, PromptForEmailAddress)
                    If otherErr.SRErrorType = SRError.eErrorType.ehCritical Then
                        EndProgram()
                    End If
                End If
        End Select


    End Sub

    ''' <summary>
    ''' Offers reconnect or close while DontDoTimerChecks is set. The reconnect choice only counts
    ''' attempts, and the count is never reset here, so it adds up across every connection loss in
    ''' the session.
    ''' </summary>
    Public Shared Sub HandleDBConnectionLost()
        Dim sOptions(2) As String
        Dim choice As Integer
        Dim dbobj As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio LLC")

        sOptions(0) = "Try to reconnect"
        sOptions(1) = "Close TalneVio"

        DontDoTimerChecks = True
        Dim f As New frmChooseOption
        Dim sMessage As String

        sMessage = "Connection to the database was lost.  Choose an option below."
        ' Two options are passed, so the third array slot is never offered.
        choice = f.OpenForChoice(2, sOptions, "Connection Lost", sMessage, 0, False, "")
        f.Dispose()
        ' Any result other than 0 or 1 skips both branches and only clears the timer flag below.
        If choice = 0 Then  'try to reconnect
            NumberReconnectAttempts = NumberReconnectAttempts + 1
            ' Each reconnect choice adds one. When the count reaches 3, the terminate form is
            ' shown and the program exits instead of retrying again.
            If NumberReconnectAttempts = 3 Then
                Dim f2 As New frmTerminateSession
                f2.OpenForm("databaseconnectionlost")
                f2.Dispose()

                Application.Exit()
                EndProgram()
            End If
        ElseIf choice = 1 Then
            Application.Exit()
            EndProgram()
        End If

        ' Not reached on the exit paths, because End stops the process before this line.
        DontDoTimerChecks = False
    End Sub


End Class
End Namespace
