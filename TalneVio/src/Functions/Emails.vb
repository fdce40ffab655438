' Sends mail by two routes: direct SMTP through EllaVik.EllaVik, with the server and login picked
' from the admin email settings, and Outlook automation, which either sends at once or shows a
' draft for the user to finish. The Open... functions put the target table and record, the
' recipient contact UCs and an optional chosen file name into shared fields, and assign the shared
' WithEvents olMail. When that item is sent, olMail_Send saves it as a .msg file and writes
' document records from those fields. Because this state is held once for the whole class, each
' new Open... call replaces olMail and the fields, and only the newest draft is filed.
' GetNewFilename, and through it SaveAsByUserEmail, runs before the Mult and Mass drafts are
' built, so mNewfilename is already set when Send fires.
Option Strict Off
Option Explicit On

Imports FenriLio.Enums
Imports ZallaLix
Imports SRBusinessLogic
Imports System.Runtime.InteropServices

Namespace [Global].Functions
''' <summary>
''' Shared helpers for sending email through EllaVik or Outlook. Drafts opened in Outlook are
''' tracked through shared fields so the Send handler can save the sent email as a document record.
''' </summary>
Public Class Emails
    ''' <summary>
    ''' WithEvents routes this item's Send event to olMail_Send. Assigning a new item moves the
    ''' handler, so a draft opened earlier and still on screen no longer triggers it. olMail_Send
    ''' sets this back to Nothing when it finishes normally.
    ''' </summary>
    Public Shared WithEvents olMail As Microsoft.Office.Interop.Outlook.MailItem

    ''' <summary>
    ''' Table the sent email is filed against. The Open... calls set it, and olMail_Send reads it to
    ''' build the default file name and the main document record.
    ''' </summary>
    Private Shared TableUC As eTables
    ''' <summary>
    ''' Record within TableUC that the sent email is filed against. olMail_Send compares it with 0
    ''' and with each recipient contact UC.
    ''' </summary>
    Private Shared RecordUC As Long
    ''' <summary>
    ''' Comma-separated contact UCs. olMail_Send writes one extra contact-table document record for
    ''' each of them. Empty means no per-recipient records.
    ''' </summary>
    Private Shared ToEmailContactUCs As String

    ''' <summary>
    ''' Last send mode chosen by the Mult or Mass function. olMail_Send reloads the current folder
    ''' only when this is not eSend. OpenOutlookEmailWithAttachment does not set it, so its drafts
    ''' see whatever value an earlier call left.
    ''' </summary>
    Private Shared sendOrPreview As emailAction
    ''' <summary>
    ''' Full path picked in the save dialog. Empty or Nothing means olMail_Send builds its own
    ''' unique name under the SavedEmails folder.
    ''' </summary>
    Private Shared mNewfilename As String

    ''' <summary>
    ''' ePreview shows the Outlook draft for the user to edit. eSend sends it without showing it.
    ''' </summary>
    Public Enum emailAction
        ePreview
        eSend
    End Enum

    ''' <summary>
    ''' Returns one fixed recipient, so every caller reaches the same single address.
    ''' </summary>
    Public Shared Function GetAdminEmails() As String
        Return "error@vendor.example"
    End Function

    ''' <summary>
    ''' Returns one fixed recipient for reminder mail, the same on every call.
    ''' </summary>
    Public Shared Function GetReminderEmails() As String
        Return "reminder@vendor.example"
    End Function

    ''' <summary>
    ''' Picks the SMTP account from SystemNotifications and returns whatever text EllaVik's
    ''' SendEmail returns. If SystemNotifications matches neither case, nothing is sent and Nothing
    ''' is returned.
    ''' </summary>
    Public Shared Function SendSystemNotificationEmail(ByRef AdminEmailSettings As ZallaLix.clsAdmin.clsEmailSettings, ByVal message As String, ByVal addresses As String, ByVal subject As String, Optional ByVal attachments As String = "", Optional ByVal CC As String = "", Optional ByVal BCC As String = "", Optional ByVal FromAddress As String = "", Optional ByVal ReplyTo As String = "", Optional ByVal Fromname As String = "", Optional ByVal trydnslookupiffail As Boolean = True) As String
        'Declare local variables
        Dim mReply As String

        Dim mSend As New EllaVik.EllaVik

        ' eMyCompany sends through the admin's own server and port. Credentials are passed only
        ' when RequiresAuthentication is set.
        Select Case AdminEmailSettings.SystemNotifications
            Case ZallaLix.clsAdmin.clsEmailSettings.eSysNotificationOptions.eMyCompany
                If AdminEmailSettings.RequiresAuthentication Then
                    ' IIf evaluates both branches, which is harmless here because all of them are
                    ' plain values. From and reply-to fall back to DefaultEmailAddress, and the
                    ' sender name falls back to "TalneVio Notification", when the caller leaves
                    ' them empty.
                    mReply = mSend.SendEmail(message, addresses, subject, IIf(FromAddress <> "", FromAddress, AdminEmailSettings.DefaultEmailAddress), IIf(Fromname = "", "TalneVio Notification", Fromname), attachments, CC, BCC, IIf(ReplyTo <> "", ReplyTo, AdminEmailSettings.DefaultEmailAddress), AdminEmailSettings.EmailServerHostName, AdminEmailSettings.ServerPortNumber, AdminEmailSettings.UserName, AdminEmailSettings.UserPassword, False, trydnslookupiffail)
                Else
                    ' Same server, port and fallbacks as the branch above, but the user name and
                    ' password go out empty, so the server is reached without a login.
                    mReply = mSend.SendEmail(message, addresses, subject, IIf(FromAddress <> "", FromAddress, AdminEmailSettings.DefaultEmailAddress), IIf(Fromname = "", "TalneVio Notification", Fromname), attachments, CC, BCC, IIf(ReplyTo <> "", ReplyTo, AdminEmailSettings.DefaultEmailAddress), AdminEmailSettings.EmailServerHostName, AdminEmailSettings.ServerPortNumber, "", "", False, trydnslookupiffail)
                End If
            ' Fixed host, port 25 and a fixed login. The sender name is fixed and Fromname is
            ' ignored here, while FromAddress and ReplyTo still override their defaults when they
            ' are not empty.
            Case ZallaLix.clsAdmin.clsEmailSettings.eSysNotificationOptions.eTalneVio
                'Send email
                mReply = mSend.SendEmail(message, addresses, subject, IIf(FromAddress <> "", FromAddress, "notification@vendor.example"), "TalneVio Notification", attachments, CC, BCC, IIf(ReplyTo <> "", ReplyTo, "notification@vendor.example"), "mail.vendor.example", 25, "notification@vendor.example", "SMTP_PASSWORD_PLACEHOLDER", False, trydnslookupiffail)
        End Select
        ' Drops the sender object once the chosen branch has returned its reply.
        mSend = Nothing

        Return mReply
    End Function

    ''' <summary>
    ''' First turns the request into a comma-separated list of file paths and warns once if any are
    ''' missing. Then it sends by the route in ExternalEmails: the company server, a fixed server,
    ''' or Outlook. attachments is not a path list: it is passed as a filter to GetDocumentList,
    ''' whose rows supply the paths. A non-empty reportpath replaces it with that one file.
    ''' </summary>
    Public Shared Function SendExternalEmail(ByRef AdminEmailSettings As ZallaLix.clsAdmin.clsEmailSettings, ByRef User As ZallaLix.clsUser, ByRef UserContactInfo As ZallaLix.clsAddressBookIndividual, _
    ByVal message As String, ByVal addresses As String, ByVal subject As String, Optional ByVal attachments As String = "", Optional ByVal CC As String = "", Optional ByVal BCC As String = "", Optional ByVal reportpath As String = "", Optional ByVal reportname As String = "", Optional ByVal trydnslookupiffail As Boolean = True) As String

        Dim mDocs As New SRBusinessLogic.SRBLDocuments

        'Declare local variables

        'holds filename of document
        Dim mFileOut As String
        ' Stays Nothing, and is returned as Nothing, when ExternalEmails or ExternalUserEmailLogin
        ' matches none of the cases below.
        Dim mReply As String

        'integers for loop
        Dim intCounter As Integer
        ' Resolved full path of the current row. It is appended to mAttachments whether or not the
        ' file exists.
        Dim mstrDocPath As String

        'get list of attached files
        Dim mAttachments As String

        'holds strings for file locations
        Dim mDocsToSend As DataSet
        'is a document missing?
        Dim mbDocExists As Boolean
        ' Comma-separated owner UCs used to limit which documents GetDocumentList may return.
        Dim mUCs As String

        ' Despite its name, True means at least one resolved file was not found on disk.
        mbDocExists = False

        ' Iff the report path is blank we are attaching multiple documents
        If reportpath = "" Then

            ' Get the UCs of users whose contacts list this user is a a member of and the user itself
            If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" And (FenriLio.PublicVariables.TeamsThatIAmAdminOver <> "" Or FenriLio.PublicVariables.IAmISAdmin = True) Then
                ' With teams enabled and filtered, and the user either admins a team or is IS
                ' admin, the owners are the members of the teams this user admins.
                Dim mTeams As New SRBLTeams
                ' Joins the UserID column of the returned table with commas.
                mUCs = Data.GetCommaSeparatedStringFromDataTable(mTeams.GetMembersofTeamsThatIAmAdminOver(FenriLio.PublicVariables.CurrentUserID), "UserID", False, "", False, ",", False)
            Else
                ' Otherwise the owners come from the contacts lists in the
                ' supervisors-and-assistants data for the current user.
                mUCs = TalneVio.Global.Functions.User.GetIdsForAllContactsLists(ZallaLix.clsSYSATRAGlobal.dsSupervisorsAndAssistants, FenriLio.PublicVariables.CurrentUserID)
            End If

            ' If there are attachments

            If Len(attachments) > 0 Then
                ' Looks up the requested documents, limited to mUCs and to the UCs of the current
                ' user's lists. With empty attachments this is skipped, mAttachments stays
                ' Nothing, and the email goes without files.
                mDocsToSend = mDocs.GetDocumentList(mUCs, CStr(TalneVio.Global.Functions.User.GetUCsForAssortedLists(ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, True, True, True)), attachments, True, True, True, "", "", "")

                'strings "For each file that is checked, see if it exists
                'if not, let user know and do not try to attach"
                If mDocsToSend.Tables("usp_GetDocuments").Rows.Count > 0 Then
                    ' Builds the path list in row order. For example, a linked row "C:\a.pdf"
                    ' followed by a stored row "x.doc" gives "C:\a.pdf," followed by the Documents
                    ' folder, a backslash and "x.doc".
                    For intCounter = 0 To mDocsToSend.Tables("usp_GetDocuments").Rows.Count - 1
                        With mDocsToSend.Tables("usp_GetDocuments").Rows(intCounter)
                            If .Item("DocumentDescription") = "" Then
                                mFileOut = .Item("DocumentPath") & ""
                            Else
                                mFileOut = .Item("DocumentDescription") & ""
                            End If
                            If .Item("DocumentIsLinkToComputer") = True Or .Item("DocumentLocationChosenByUser") = True Then         'D421 - Put Filenames in the DB
                                mstrDocPath = .Item("DocumentPath")
                            Else
                                ' Stored documents keep a path relative to the Documents folder.
                                ' For example, DocumentPath "Sub\a.pdf" becomes
                                ' locations.Documents & "\Sub\a.pdf".
                                mstrDocPath = FenriLio.PublicVariables.locations.Documents & "\" & .Item("DocumentPath")
                            End If

                            ' A missing file only raises the flag. The path is still added below
                            ' and handed to the sender.
                            If Not FenriLio.Functions.Document.FileExists(mstrDocPath) Then
                                mbDocExists = True
                            End If
                            ' The first row starts the list and every later row is appended after
                            ' a comma, so the list never begins with a comma.
                            If intCounter = 0 Then
                                mAttachments = mstrDocPath
                            ElseIf intCounter > 0 Then
                                mAttachments = mAttachments & "," & mstrDocPath
                            End If
                        End With
                    Next
                End If
            End If
        Else

            If reportname = "" Then
                mFileOut = reportpath
            Else
                mFileOut = reportname
            End If
            ' A report is sent as the only attachment, with no document lookup, and its existence
            ' is checked the same way.
            mstrDocPath = reportpath
            mAttachments = mstrDocPath

            If Not FenriLio.Functions.Document.FileExists(mstrDocPath) Then
                mbDocExists = True
            End If
        End If

        If mbDocExists Then
            ' Only a warning: sending still goes ahead with the missing paths in the list.
            MsgBoxes.StandardError("The system was unable to locate and attach one or more of your documents.", "Missing Attachments")
        End If

        Dim mSend As EllaVik.EllaVik
        ' ExternalEmails decides the route. mSend is created only in the two SMTP cases.
        Select Case AdminEmailSettings.ExternalEmails
            Case ZallaLix.clsAdmin.clsEmailSettings.eExternalEmailOptions.eCompany
                'Send email
                mSend = New EllaVik.EllaVik
                ' With authentication, ExternalUserEmailLogin picks whose login is used. If it
                ' matches neither value, nothing is sent.
                If AdminEmailSettings.RequiresAuthentication Then
                    If AdminEmailSettings.ExternalUserEmailLogin = ZallaLix.clsAdmin.clsEmailSettings.eExternalUserEmailLogin.eAdminLoginInfo Then
                        ' Admin login: sent from DefaultEmailAddress but under the user's full
                        ' name, with the user's EMail1 as reply-to, so replies reach the user.
                        mReply = mSend.SendEmail(message, addresses, subject, AdminEmailSettings.DefaultEmailAddress, UserContactInfo.FirstName & " " & UserContactInfo.LastName, mAttachments, CC, BCC, UserContactInfo.EMail1, AdminEmailSettings.EmailServerHostName, AdminEmailSettings.ServerPortNumber, AdminEmailSettings.UserName, AdminEmailSettings.UserPassword, False, trydnslookupiffail)

                    ElseIf AdminEmailSettings.ExternalUserEmailLogin = ZallaLix.clsAdmin.clsEmailSettings.eExternalUserEmailLogin.eUserLoginInfo Then
                        ' User login: sent from the user's own EMail1 using the user's stored
                        ' email user name and password.
                        mReply = mSend.SendEmail(message, addresses, subject, UserContactInfo.EMail1, UserContactInfo.FirstName & " " & UserContactInfo.LastName, mAttachments, CC, BCC, UserContactInfo.EMail1, AdminEmailSettings.EmailServerHostName, AdminEmailSettings.ServerPortNumber, User.EmailUserName, User.EmailPassword, False, trydnslookupiffail)
                    End If
                Else
                    ' No authentication: sent from the user's EMail1 with empty credentials.
                    mReply = mSend.SendEmail(message, addresses, subject, UserContactInfo.EMail1, UserContactInfo.FirstName & " " & UserContactInfo.LastName, mAttachments, CC, BCC, UserContactInfo.EMail1, AdminEmailSettings.EmailServerHostName, AdminEmailSettings.ServerPortNumber, "", "", False, trydnslookupiffail)
                End If

            Case ZallaLix.clsAdmin.clsEmailSettings.eExternalEmailOptions.eTalneVio
                'Send email
                mSend = New EllaVik.EllaVik
                ' Fixed server, port 25 and fixed login. Only the display name and reply-to come
                ' from the user.
                mReply = mSend.SendEmail(message, addresses, subject, "notification@vendor.example", UserContactInfo.FirstName & " " & UserContactInfo.LastName, mAttachments, CC, BCC, UserContactInfo.EMail1, "mail.vendor.example", 25, "notification@vendor.example", "SMTP_PASSWORD_PLACEHOLDER", False, trydnslookupiffail)
            Case ZallaLix.clsAdmin.clsEmailSettings.eExternalEmailOptions.eOutlook
                ' This route gets the resolved file paths in mAttachments, and SendOutlookEmail
                ' sends without showing the draft.
                mReply = SendOutlookEmail(message, addresses, subject, mAttachments, CC, BCC)
        End Select

        ' Setting the variable to Nothing also works on the Outlook route, where it was never
        ' assigned.
        mSend = Nothing

        Return mReply
    End Function

    ''' <summary>
    ''' Thin pass-through that skips the admin settings: the caller supplies host, port and login.
    ''' BCC is always sent empty and the DNS lookup retry flag is always True.
    ''' </summary>
    Public Shared Function SendEmail(ByVal message As String, ByVal addresses As String, ByVal subject As String, ByVal fromaddress As String, Optional ByVal fromname As String = "", Optional ByVal attachments As String = "", Optional ByVal CC As String = "", Optional ByVal ReplyTo As String = "", Optional ByVal EmailHost As String = "", Optional ByVal EmailPort As Integer = 25, Optional ByVal authUserName As String = "", Optional ByVal authPassword As String = "", Optional ByVal ntlm As Boolean = False) As String
        Dim mSend As New EllaVik.EllaVik

        Return mSend.SendEmail(message, addresses, subject, fromaddress, fromname, attachments, CC, "", ReplyTo, EmailHost, EmailPort, authUserName, authPassword, ntlm, True)
    End Function

    ''' <summary>
    ''' Opens an Outlook draft for the user to finish. UC and tabletype go into the shared fields so
    ''' olMail_Send can file the sent email against that record. ToEmailContactUCs and mNewfilename
    ''' are cleared, so no earlier draft's recipients or file name are reused.
    ''' </summary>
    Public Shared Function OpenOutlookEmailWithAttachment(ByVal UC As Integer, ByVal tabletype As eTables, Optional ByVal attachmentPath As String = "", Optional ByVal attachmentDescription As String = "", _
                                                          Optional ByVal emailAddress As String = "") As Boolean
        Try

            ' These shared fields change before Outlook is reached, so they are replaced even when
            ' creating the draft fails.
            RecordUC = UC
            TableUC = tabletype
            ToEmailContactUCs = ""
            mNewfilename = ""

            Dim mAttachment As Microsoft.Office.Interop.Outlook.Attachment
            Dim mAttachments As Microsoft.Office.Interop.Outlook.Attachments
            Dim Zero As String

            ' Establish an instance of Outlook and create a new email message
            Dim olApp As Microsoft.Office.Interop.Outlook.Application
            ' If CreateTheObject gives Nothing, CreateItem throws NullReferenceException, which
            ' the first Catch reports as Outlook being missing or unsupported.
            olApp = CType(SRBusinessLogic.Global.Functions.Misc.CreateTheObject("Outlook.Application", "localhost"), Microsoft.Office.Interop.Outlook.Application)
            ' Assigning the shared WithEvents field is what ties this draft's Send to olMail_Send.
            olMail = olApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            ' Zero holds "1", so CDbl(Zero) + 1 is 2, the Position passed to Attachments.Add.
            Zero = "1"

            If emailAddress <> "" Then
                ' Add the email address
                olMail.To = emailAddress
            End If

            'set attachments if attached
            If attachmentPath <> "" Then
                'declare attachment
                Dim mAttach As String
                mAttachments = olMail.Attachments
                ' An empty description falls back to the path, so the attachment never has a blank
                ' display name.
                If attachmentDescription = "" Then
                    attachmentDescription = attachmentPath
                End If
                mAttach = attachmentPath
                ' Type is left out, Position is 2, and DisplayName is the description.
                mAttachment = mAttachments.Add(mAttach, , CDbl(Zero) + 1, attachmentDescription)
                mAttachment = Nothing
                mAttachments = Nothing
            End If
            ' Display without arguments is not modal, so this returns at once. Saving happens
            ' later, when the user presses Send and olMail_Send runs.
            olMail.Display()

            ' Clean up 
            olApp = Nothing

            ' True means only that the draft was shown, not that anything was sent.
            OpenOutlookEmailWithAttachment = True
        Catch ex As NullReferenceException
            ' Any NullReferenceException here, including one from a failed Outlook start, is shown
            ' as an unsupported or missing Outlook and returns False.
            MsgBoxes.StandardError("You either do not have Outlook or your version of Outlook is not supported by TalneVio.", "Email Error")
            OpenOutlookEmailWithAttachment = False
        Catch exc As COMException
            ' On a COM failure it falls back to the default mail handler through a mailto link. A
            ' file cannot travel through mailto, so the user is asked to attach it by hand. The
            ' function then returns its default False.
            If Len(emailAddress) > 0 Then
                Process.Start("mailto:" & emailAddress)
            Else
                If Len(attachmentPath) > 0 Then
                    MsgBox("We were unable to attach your document. Please attach it manually.", MsgBoxStyle.OkOnly)
                End If

                Process.Start("mailto:")
            End If
        Catch ex As Exception
            ' Any other failure is passed to the common handler and reported as False.
            ErrorHandling.HandleError(ex, "", False, False)
            OpenOutlookEmailWithAttachment = False
        End Try

    End Function

    'D371
    Public Shared Function OpenOutlookEmailMultEmailAndAttachments(ByVal UC As Integer, ByVal tabletype As eTables, Optional ByVal emailTo As String = "", Optional ByVal emailCC As String = "", _
                                                                   Optional ByVal emailBcc As String = "", Optional ByVal subject As String = "", Optional ByVal documentsToAttach As String = "", _
                                                                   Optional ByVal photosToAttach As String = "", Optional ByVal messageText As String = "", Optional ByVal locSendOrPreview As emailAction = emailAction.ePreview, _
                                                                   Optional ByVal reportpath As String = "", Optional ByVal reportname As String = "", Optional ByVal EmailRecipientContactUCs As String = "") As Boolean
        'Variables for document attachment
        Dim mDocs As SRBusinessLogic.SRBLDocuments
        ' Result of GetDocumentList. Its "usp_GetDocuments" table supplies one row per file to
        ' attach.
        Dim mDocsToAttach As DataSet
        ' Attachment display name: the row's description, or its path when the description is
        ' empty.
        Dim mDocType As String
        Dim mFileOut As String

        'counter used for looping through attached docs
        Dim intCounter As Integer

        Dim mUCs As String
        ' Stays Nothing unless an Add fails. Len(Nothing) is 0, so no message box appears then.
        Dim mError As String

        ' Builds one Outlook message: it sets the shared draft state, fills the address fields,
        ' cleans the displayed body, attaches documents, photos or a report, then either shows the
        ' draft or sends it. The actual filing happens in olMail_Send.
        Try
            mDocs = New SRBusinessLogic.SRBLDocuments

            ' Get the new filename from the user
            mNewfilename = GetNewFilename()

            ' mNewfilename was just filled by GetNewFilename. That is empty unless saving is on
            ' and prompting is set, and the dialog returned a path.
            RecordUC = UC
            TableUC = tabletype
            ToEmailContactUCs = EmailRecipientContactUCs

            Dim mAttachment As Microsoft.Office.Interop.Outlook.Attachment
            Dim mAttachments As Microsoft.Office.Interop.Outlook.Attachments
            Dim mhyper As String
            Dim Zero As String

            ' Establish an instance of Outlook and create a new email message
            Dim olApp As Microsoft.Office.Interop.Outlook.Application
            ' The Outlook instance is created before the owner UCs are computed. A COM failure
            ' here drops to the mailto fallback.
            olApp = CType(SRBusinessLogic.Global.Functions.Misc.CreateTheObject("Outlook.Application", "localhost"), Microsoft.Office.Interop.Outlook.Application)
            ' Get the UCs of users whose contacts list this user is a a member of and the user itself
            If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" And (FenriLio.PublicVariables.TeamsThatIAmAdminOver <> "" Or FenriLio.PublicVariables.IAmISAdmin = True) Then
                Dim mTeams As New SRBLTeams
                mUCs = Data.GetCommaSeparatedStringFromDataTable(mTeams.GetMembersofTeamsThatIAmAdminOver(FenriLio.PublicVariables.CurrentUserID), "UserID", False, "", False, ",", False)
            Else
                mUCs = TalneVio.Global.Functions.User.GetIdsForAllContactsLists(ZallaLix.clsSYSATRAGlobal.dsSupervisorsAndAssistants, FenriLio.PublicVariables.CurrentUserID)
            End If
            ' Create a new email message
            olMail = olApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            ' Gives Position 2 for every Attachments.Add in this call.
            Zero = "1"


            'Set the to, cc, and bcc fields as appropriate
            If emailTo <> "" Then
                ' Empty values are skipped, so Outlook's own defaults for these fields are kept.
                olMail.To = emailTo
            End If
            If emailCC <> "" Then
                olMail.CC = emailCC
            End If
            If emailBcc <> "" Then
                olMail.BCC = emailBcc
            End If

            'add subject if entered
            If Len(subject) > 0 Then
                ' Subject is set before the first Display, so it shows on the draft.
                olMail.Subject = subject
            End If


            'fix for hyperlink in outlook
            olMail.Display()
            ' The body is read only after the draft is shown, so it holds whatever Outlook placed
            ' there when displaying it.
            Dim mContent As String = olMail.Body

            Dim mIntercal As Integer

            'find hyperlink tag in insertfile
            mIntercal = InStr(1, mContent, "HYPERLINK")

            ' Cuts the first HYPERLINK field code out of the body. For a body starting with the
            ' text HYPERLINK, a space, then "x" in quotes, mIntercal is 1, the search from 12
            ' finds the closing quote at 13, and Mid takes 13 characters, which are removed. If no
            ' quote follows, InStr gives 0, the length drops to zero or below, and a negative
            ' length makes Mid raise an error that the last Catch handles.
            If mIntercal > 0 Then
                Dim mIntLen As Integer
                mIntLen = InStr(mIntercal + 11, mContent, Chr(34))
                mhyper = Mid(mContent, mIntercal, mIntLen - mIntercal + 1)
                mContent = Replace(mContent, mhyper, "")
            End If

            'set message if entered
            If Len(messageText) > 0 Then
                ' The cleaned body is used only when messageText is given. Otherwise Outlook's
                ' body stays as displayed, HYPERLINK text included.
                olMail.Body = messageText & vbCrLf & mContent
            End If

            ' Without a report, documents and photos are merged into one list. For example, "3,4"
            ' and "9" give "3,4,9", and with no documents the photos list is used alone.
            If reportpath = "" Then
                If Len(documentsToAttach) > 0 Then
                    If Len(photosToAttach) > 0 Then
                        documentsToAttach = documentsToAttach & "," & photosToAttach
                    End If
                Else
                    documentsToAttach = photosToAttach
                End If

                If Len(documentsToAttach) > 0 Then
                    ' Same lookup as SendExternalEmail, but here a missing file shows up as a
                    ' failed Add, not as a FileExists check.
                    mDocsToAttach = mDocs.GetDocumentList(mUCs, CStr(TalneVio.Global.Functions.User.GetUCsForAssortedLists(ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, True, True, True)), documentsToAttach, True, True, True, "", "", "")

                    ' No matching rows means the mail goes without attachments and no error is
                    ' recorded.
                    If mDocsToAttach.Tables("usp_GetDocuments").Rows.Count > 0 Then
                        mAttachments = olMail.Attachments

                        'strings "For each file that is checked, see if it exists
                        'if not, let user know and do not try to attach"
                        For intCounter = 0 To mDocsToAttach.Tables("usp_GetDocuments").Rows.Count - 1
                            With mDocsToAttach.Tables("usp_GetDocuments").Rows(intCounter)
                                If .Item("DocumentDescription") = "" Then
                                    mDocType = .Item("DocumentPath") & ""
                                Else
                                    mDocType = .Item("DocumentDescription") & ""
                                End If
                                If .Item("DocumentIsLinkToComputer") = True Or .Item("DocumentLocationChosenByUser") = True Then         'D421 - Put Filenames in the DB
                                    mFileOut = .Item("DocumentPath")
                                Else
                                    mFileOut = FenriLio.PublicVariables.locations.Documents & "\" & .Item("DocumentPath")
                                End If
                                Try
                                    ' A failing Add only sets mError. The loop goes on, so the
                                    ' other files are still attached and one message covers all
                                    ' failures.
                                    mAttachment = mAttachments.Add(mFileOut, , CDbl(Zero) + 1, mDocType)
                                Catch ex As Exception
                                    'let user know if attachment was not found on computer
                                    mError = "The system was unable to locate and attach one or more of your documents."
                                End Try

                                ' Only the attachment reference is released here. The collection
                                ' reference stays set until the method ends.
                                mAttachment = Nothing
                            End With
                        Next
                    End If
                End If
            Else
                ' A report path ignores documentsToAttach and photosToAttach completely and
                ' attaches just that one file.
                mAttachments = olMail.Attachments
                If reportname = "" Then
                    reportname = reportpath
                End If
                mFileOut = reportpath

                Try
                    mAttachment = mAttachments.Add(mFileOut, , CDbl(Zero) + 1, reportname)
                Catch ex As Exception
                    'let user know if attachment was not found on computer
                    mError = "The system was unable to locate and attach one or more of your documents."
                End Try

                mAttachment = Nothing
                mAttachments = Nothing
            End If

            'let user know if attachment was not found on computer
            If Len(mError) > 0 Then
                ' At most one box, whatever the number of failed files.
                MsgBox(mError, MsgBoxStyle.OkOnly)
            End If

            'need to preview first 
            Dim locType As emailAction = locSendOrPreview

            'preview
            sendOrPreview = locType
            'send
            If sendOrPreview = emailAction.ePreview Or emailTo = "" Then
                ' Without a To address the draft is shown even when eSend was requested, so the
                ' user can fill it in.
                olMail.Display()
            ElseIf sendOrPreview = emailAction.eSend Then
                ' The cast to _MailItem is needed because on MailItem the name Send is shared by
                ' the method and the event. Calling Send also raises the item's Send event, so
                ' olMail_Send files the email before it leaves.
                CType(olMail, Microsoft.Office.Interop.Outlook._MailItem).Send()
            Else
                olMail.Display()
            End If

            ' Clean up 
            olApp = Nothing
            ' True whether the draft was shown or sent.
            OpenOutlookEmailMultEmailAndAttachments = True
        Catch ex As NullReferenceException
            ' Unlike OpenOutlookEmailWithAttachment, the NullReferenceException goes back to the
            ' caller as a new Exception. It carries the original's inner exception, not the
            ' original itself.
            Throw New Exception(ex.Message, ex.InnerException)
        Catch exc As COMException
            ' COM failure: opens a mailto link with emailTo only, since CC, BCC, body and files
            ' cannot be carried. The return value stays False.
            If Len(emailTo) > 0 Then
                Process.Start("mailto:" & emailTo)
            Else
                Process.Start("mailto:")
            End If
        Catch ex As Exception
            ErrorHandling.HandleError(ex, "", False, False)
            OpenOutlookEmailMultEmailAndAttachments = False
        End Try

    End Function

    ''' <summary>
    ''' Same steps as OpenOutlookEmailMultEmailAndAttachments, called once per message of a mass
    ''' mailing. The differences: documents are looked up only under the current user's own
    ''' UniqueCode, the missing-attachment box appears only when numLoop is 0, and eSend sends even
    ''' when emailTo is empty.
    ''' </summary>
    Public Shared Function OpenOutlookEmailMassEmailAndAttachments(ByVal UC As Integer, ByVal tabletype As eTables, Optional ByVal emailTo As String = "", Optional ByVal emailCC As String = "", _
                                                                   Optional ByVal emailBcc As String = "", Optional ByVal subject As String = "", Optional ByVal documentsToAttach As String = "", _
                                                                   Optional ByVal photosToAttach As String = "", Optional ByVal messageText As String = "", Optional ByVal locSendOrPreview As emailAction = emailAction.ePreview, Optional ByVal numLoop As Integer = 0, Optional ByVal reportpath As String = "", Optional ByVal reportname As String = "", Optional ByVal EmailRecipientContactUCs As String = "") As Boolean
        'Variables for document attachment
        Dim mDocs As SRBusinessLogic.SRBLDocuments
        Dim mDocsToAttach As DataSet
        Dim mDocType As String
        Dim mFileOut As String

        'counter used for looping through attached docs
        Dim intCounter As Integer

        ' Declared as Object, so it is turned into a string with CStr when passed to
        ' GetDocumentList.
        Dim mUCs As Object
        Dim mError As String

        Try
            mDocs = New SRBusinessLogic.SRBLDocuments

            ' Get the new filename from the user
            mNewfilename = GetNewFilename()

            ' GetNewFilename runs on every call, so with prompting on each message of the loop
            ' shows its own save dialog.
            RecordUC = UC
            TableUC = tabletype
            ToEmailContactUCs = EmailRecipientContactUCs

            Dim mAttachment As Microsoft.Office.Interop.Outlook.Attachment
            Dim mAttachments As Microsoft.Office.Interop.Outlook.Attachments
            Dim mhyper As String
            Dim Zero As String

            ' Establish an instance of Outlook and create a new email message
            Dim olApp As Microsoft.Office.Interop.Outlook.Application
            ' As in the Mult version, COM failures from here on fall back to a mailto link.
            olApp = CType(SRBusinessLogic.Global.Functions.Misc.CreateTheObject("Outlook.Application", "localhost"), Microsoft.Office.Interop.Outlook.Application)
            ' Get the UCs of users whose contacts list this user is a a member of and the user itself
            If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" And (FenriLio.PublicVariables.TeamsThatIAmAdminOver <> "" Or FenriLio.PublicVariables.IAmISAdmin = True) Then
                Dim mTeams As New SRBLTeams
                mUCs = Data.GetCommaSeparatedStringFromDataTable(mTeams.GetMembersofTeamsThatIAmAdminOver(FenriLio.PublicVariables.CurrentUserID), "UserID", False, "", False, ",", False)
            Else
                mUCs = TalneVio.Global.Functions.User.GetIdsForAllContactsLists(ZallaLix.clsSYSATRAGlobal.dsSupervisorsAndAssistants, FenriLio.PublicVariables.CurrentUserID)
            End If
            ' Create a new email message
            olMail = olApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            ' Gives Position 2 for each Attachments.Add below.
            Zero = "1"


            'Set the to, cc, and bcc fields as appropriate
            If emailTo <> "" Then
                olMail.To = emailTo
            End If
            If emailCC <> "" Then
                olMail.CC = emailCC
            End If
            If emailBcc <> "" Then
                olMail.BCC = emailBcc
            End If

            'add subject if entered
            If Len(subject) > 0 Then
                olMail.Subject = subject
            End If


            'fix for hyperlink in outlook
            olMail.Display()
            ' Read after Display so it holds the body as Outlook shows it.
            Dim mContent As String = olMail.Body

            Dim mIntercal As Integer

            'find hyperlink tag in insertfile
            mIntercal = InStr(1, mContent, "HYPERLINK")

            ' Removes the first HYPERLINK field text the same way as the Mult version, with the
            ' same zero or negative length case when no closing quote exists.
            If mIntercal > 0 Then
                Dim mIntLen As Integer
                mIntLen = InStr(mIntercal + 11, mContent, Chr(34))
                mhyper = Mid(mContent, mIntercal, mIntLen - mIntercal + 1)
                mContent = Replace(mContent, mhyper, "")
            End If

            'set message if entered
            If Len(messageText) > 0 Then
                ' Body is replaced only when messageText has text.
                olMail.Body = messageText & vbCrLf & mContent
            End If

            If reportpath = "" Then
                If Len(documentsToAttach) > 0 Then
                    If Len(photosToAttach) > 0 Then
                        documentsToAttach = documentsToAttach & "," & photosToAttach
                    End If
                Else
                    documentsToAttach = photosToAttach
                End If
                If Len(documentsToAttach) > 0 Then
                    ' Unlike the Mult version, the second argument is only the current user's
                    ' UniqueCode, not the UCs of their assorted lists.
                    mDocsToAttach = mDocs.GetDocumentList(CStr(mUCs), CStr(ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode), documentsToAttach, True, True, True, "", "", "")

                    If mDocsToAttach.Tables("usp_GetDocuments").Rows.Count > 0 Then
                        mAttachments = olMail.Attachments

                        'strings "For each file that is checked, see if it exists
                        'if not, let user know and do not try to attach"
                        For intCounter = 0 To mDocsToAttach.Tables("usp_GetDocuments").Rows.Count - 1
                            With mDocsToAttach.Tables("usp_GetDocuments").Rows(intCounter)
                                If .Item("DocumentDescription") = "" Then
                                    mDocType = .Item("DocumentPath") & ""
                                Else
                                    mDocType = .Item("DocumentDescription") & ""
                                End If
                                ' Linked or user-placed documents use DocumentPath as stored. Every
                                ' other row is read from under the Documents folder.
                                If .Item("DocumentIsLinkToComputer") = True Or .Item("DocumentLocationChosenByUser") = True Then
                                    mFileOut = .Item("DocumentPath")
                                Else
                                    mFileOut = FenriLio.PublicVariables.locations.Documents & "\" & .Item("DocumentPath")
                                End If
                                Try
                                    ' A failed Add records the shared error text and moves on to
                                    ' the next row.
                                    mAttachment = mAttachments.Add(mFileOut, , CDbl(Zero) + 1, mDocType)
                                Catch ex As Exception
                                    'let user know if attachment was not found on computer
                                    mError = "The system was unable to locate and attach one or more of your documents."
                                End Try

                                mAttachment = Nothing
                            End With
                        Next
                    End If
                End If
            Else
                ' The report branch ignores the document and photo lists.
                mAttachments = olMail.Attachments
                If reportname = "" Then
                    reportname = reportpath
                End If
                mFileOut = reportpath

                Try
                    mAttachment = mAttachments.Add(mFileOut, , CDbl(Zero) + 1, reportname)
                Catch ex As Exception
                    'let user know if attachment was not found on computer
                    mError = "The system was unable to locate and attach one or more of your documents."
                End Try

                mAttachment = Nothing
                mAttachments = Nothing
            End If

            'let user know if attachment was not found on computer
            If numLoop = 0 Then
                ' Only the first pass (numLoop 0) reports failed attachments, so a loop does not
                ' show one box per recipient.
                If Len(mError) > 0 Then
                    MsgBox(mError, MsgBoxStyle.OkOnly)
                End If
            End If

            'need to preview first 
            Dim locType As emailAction

            locType = locSendOrPreview

            'preview
            sendOrPreview = locType
            'send
            If sendOrPreview = emailAction.ePreview Then
                ' Unlike the Mult version, an empty emailTo does not force the draft to be shown.
                olMail.Display()
            ElseIf sendOrPreview = emailAction.eSend Then
                ' _MailItem cast avoids the name clash between the Send method and the Send event.
                ' Sending raises the event, so olMail_Send files each message.
                CType(olMail, Microsoft.Office.Interop.Outlook._MailItem).Send()
            Else
                olMail.Display()
            End If

            ' Clean up 
            olApp = Nothing
            OpenOutlookEmailMassEmailAndAttachments = True
        Catch ex As NullReferenceException
            ' Passed to the caller as a new Exception built from the original's message and inner
            ' exception.
            Throw New Exception(ex.Message, ex.InnerException)
        Catch exc As COMException
            ' COM failure: mailto link with emailTo only, and the return value stays False.
            If Len(emailTo) > 0 Then
                Process.Start("mailto:" & emailTo)
            Else
                Process.Start("mailto:")
            End If
        Catch ex As Exception
            ' Other errors go to the common handler and return False.
            ErrorHandling.HandleError(ex, "", False, False)
            OpenOutlookEmailMassEmailAndAttachments = False
        End Try

    End Function


    ''' <summary>
    ''' Builds and sends one Outlook message at once, with no draft shown. attachments is a
    ''' comma-separated list of file paths. It returns Nothing when every Add succeeds, the error
    ''' text when an Add fails, and Nothing on a COM failure. In the general Catch, Return False
    ''' becomes the text "False" under Option Strict Off.
    ''' </summary>
    Public Shared Function SendOutlookEmail(ByVal message As String, ByVal addresses As String, ByVal subject As String, Optional ByVal attachments As String = "", Optional ByVal CC As String = "", Optional ByVal BCC As String = "") As String
        Dim arrAttachments() As String
        Dim intCounter As Integer
        Dim mAttachment As Microsoft.Office.Interop.Outlook.Attachment
        Dim mAttachments As Microsoft.Office.Interop.Outlook.Attachments
        Dim strError As String
        Try
            ' Establish an instance of Outlook and create a new email message
            Dim olApp As Microsoft.Office.Interop.Outlook.Application
            olApp = CType(SRBusinessLogic.Global.Functions.Misc.CreateTheObject("Outlook.Application", "localhost"), Microsoft.Office.Interop.Outlook.Application)
            ' This item is kept local, so it is not hooked to olMail_Send and the shared draft
            ' state left by the last Open... call is not touched.
            Dim olMail As Microsoft.Office.Interop.Outlook.MailItem = olApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            ' Empty fields are left unset on the new item.
            If addresses <> "" Then
                olMail.To = addresses
            End If
            If CC <> "" Then
                olMail.CC = CC
            End If
            If BCC <> "" Then
                olMail.BCC = BCC
            End If
            If Len(subject) > 0 Then
                olMail.Subject = subject
            End If
            If Len(message) > 0 Then
                olMail.Body = message
            End If

            If attachments <> "" Then
                mAttachments = olMail.Attachments
                ' Splits on commas, so a path that itself contains a comma is broken into pieces.
                ' For example, "C:\a.pdf,,C:\b.doc" gives three entries, and the empty middle one
                ' is skipped.
                arrAttachments = Split(attachments, ",")
                For intCounter = 0 To UBound(arrAttachments)

                    ' A path is attached only when it is not empty and Dir finds the file. A
                    ' missing file is skipped with no error text set.
                    If Dir(arrAttachments(intCounter)) <> "" And arrAttachments(intCounter) <> "" Then
                        Try
                            ' Type and Position are left out, and the full path is used as the
                            ' display name.
                            mAttachment = mAttachments.Add(arrAttachments(intCounter), , , arrAttachments(intCounter))
                        Catch ex As Exception
                            'let user know if attachment was not found on computer
                            strError = "The system was unable to locate and attach one or more of your documents."
                        End Try
                    End If
                Next
                mAttachment = Nothing
            End If

            ' Sent through the local item, so no document record is written and the user never
            ' sees the message.
            CType(olMail, Microsoft.Office.Interop.Outlook._MailItem).Send()
            olApp = Nothing
            Return strError

        Catch ex As NullReferenceException
            Throw New Exception(ex.Message, ex.InnerException)
        Catch exc As COMException
            If Len(addresses) > 0 Then
                Process.Start("mailto:" & addresses)
            Else
                Process.Start("mailto:")
            End If
        Catch ex As Exception
            ErrorHandling.HandleError(ex, "", False, False)
            ' Under Option Strict Off this Boolean is returned as the string "False".
            Return False
        End Try

    End Function

    Public Shared Function IsValidEmail(ByVal emailaddress As String) As Boolean

        Try
            IsValidEmail = emailaddress Like "*@[A-Z,a-z,0-9]*.*"
        Catch ex As Exception
            ErrorHandling.HandleError(ex, "", False, False)
        End Try

    End Function

    ''' <summary>
    ''' Runs when the tracked item is sent. Cancel is never set, so the send always goes ahead. It
    ''' saves the item as .msg, writes a document record for TableUC/RecordUC, then writes one
    ''' contact record per UC in ToEmailContactUCs.
    ''' </summary>
    Private Shared Sub olMail_Send(ByRef Cancel As Boolean) Handles olMail.Send
        Dim mOutlook As ZallaLix.clsDocuments
        Dim mDocUC As Long


        Dim mBusLogic As SRBLDocuments
        Dim mFilename As String = ""
        Dim mDocSaveName As String

        ' SAVE EMAIL LOGIC
        Try

            ' The objects are created before the early exits. When saving is off, or prompting is
            ' required and no name was chosen, the sub leaves without saving and without clearing
            ' olMail.
            mOutlook = New clsDocuments
            'create an instance of BL 
            ' and check for existing doc
            mBusLogic = New SRBLDocuments

            ' If the user doesn't want to save the document in SR we're done
            If Not FenriLio.PublicVariables.SaveEmailInSimple Then Exit Sub

            ' Make sure the user chose a file name
            If ZallaLix.Global.PublicVariables.AdminSettings.DocumentSettings.PromptToChooseLocation = "True" And mNewfilename = "" Then Exit Sub

            ' See if we're using a custom filename
            If mNewfilename = "" Then

                'new filename

                Dim mPreDocName As String = "SentEmail"
                ' Default name parts, used only when the user did not choose a file.
                Dim mDocExtension As String = ".msg"

                ' The default copy goes into a SavedEmails subfolder of Documents, created if
                ' needed.
                Dim mfolder As String = FenriLio.PublicVariables.locations.Documents & "\" & "SavedEmails"

                FenriLio.Functions.Document.CreateFolder(mfolder)

                'Rename Filename to Version (Spam Prevent)
                mPreDocName = "SentEmail"
                ' The same values are set again before the name is built.
                mDocExtension = ".msg"

                ' The name includes the enum's numeric value and the record. For example, TableUC
                ' 5 and RecordUC 42 give "SentEmail5-42.msg", and if either is 0 or less the name
                ' is "SentEmail.msg". GetUniqueDocumentName then makes it unique inside
                ' SavedEmails.
                If TableUC > 0 And RecordUC > 0 Then
                    mDocSaveName = mPreDocName & TableUC & "-" & RecordUC & mDocExtension
                Else
                    mDocSaveName = mPreDocName & mDocExtension

                End If

                'version 3.1 spam prevent
                'get unique name and put untitled back as mDocSaveName
                mDocSaveName = Document.GetUniqueDocumentName("SavedEmails\" & mDocSaveName)

                ' Built a filename to save the attachment
                mFilename = FenriLio.PublicVariables.locations.Documents & "\" & mDocSaveName
            Else
                ' A chosen name is a full path and is used as given, both for saving and as
                ' DocumentPath.
                mFilename = mNewfilename
            End If

            ' Save the email
            Try
                ' The file is written before any record, so a COM failure here leaves no record
                ' and goes to the permission message below.
                olMail.SaveAs(mFilename, Microsoft.Office.Interop.Outlook.OlSaveAsType.olMSG)
                'NOW we've saved the item, generate the doc record
                If (TableUC <> eTables.eNotSpecified And RecordUC <> 0) Or ToEmailContactUCs = "" Then
                    If mNewfilename = "" Then
                        ' Default saves store the relative name from GetUniqueDocumentName, which
                        ' includes the SavedEmails folder, not the full path.
                        mOutlook.DocumentPath = mDocSaveName 'instead of desc 
                    Else
                        mOutlook.DocumentPath = mNewfilename
                    End If
                    mOutlook.DocumentIsLinkToComputer = False

                    mOutlook.DocumentWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
                    ' The description is cut to 300 characters. For example, a very long To list
                    ' plus subject keeps only its first 300.
                    mOutlook.DocumentDescription = Left("Email to: " & olMail.To & " " & olMail.Subject, 300)
                    mOutlook.DocumentType = eDocumentTypes.eEmail
                    mOutlook.DocumentTableUC_FK = TableUC
                    mOutlook.DocumentRecordUC_FK = RecordUC
                    ' The flag copies the admin PromptToChooseLocation setting, not whether this
                    ' email actually used a chosen name.
                    mOutlook.DocumentLocationChosenByUser = FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.DocumentSettings.PromptToChooseLocation) 'D422

                    'Spam Prevent
                    mBusLogic.SaveDocument(mOutlook, mDocUC, False)
                    ' mDocUC, passed to SaveDocument above, is copied into DocumentUC of each
                    ' recipient record below. If no main record was saved, it is still 0 there.
                    mOutlook = Nothing
                End If
                ' Add a record of the document for each of the recipients
                If ToEmailContactUCs <> "" Then
                    Dim arrContacts() As String
                    Dim indContact As Integer
                    ' Split on commas. For example, "7,9" with TableUC the contact table and
                    ' RecordUC 7 adds a record only for 9, since 7 is already covered by the main
                    ' record.
                    arrContacts = Split(ToEmailContactUCs, ",")
                    For indContact = LBound(arrContacts) To UBound(arrContacts)
                        ' Under Option Strict Off the Long RecordUC is compared with each string
                        ' entry after conversion.
                        If (TableUC = eTables.eContactTable And RecordUC <> arrContacts(indContact)) Or (TableUC <> eTables.eContactTable) Then
                            mOutlook = New clsDocuments
                            If mNewfilename = "" Then
                                mOutlook.DocumentPath = mDocSaveName 'instead of desc
                            Else
                                mOutlook.DocumentPath = mNewfilename
                            End If
                            ' Each recipient record reuses the main record's DocumentUC and is
                            ' filed against the contact table. The True passed to SaveDocument
                            ' lets it try again if its update fails.
                            mOutlook.DocumentUC = mDocUC
                            mOutlook.DocumentIsLinkToComputer = False
                            mOutlook.DocumentWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
                            mOutlook.DocumentDescription = Left("Email to: " & olMail.To & " " & olMail.Subject, 300)
                            mOutlook.DocumentType = eDocumentTypes.eEmail
                            mOutlook.DocumentTableUC_FK = eTables.eContactTable
                            mOutlook.DocumentRecordUC_FK = arrContacts(indContact)
                            mOutlook.DocumentLocationChosenByUser = FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.DocumentSettings.PromptToChooseLocation) 'D422

                            'SpamPrevent + Cross Check, we're in the link portion of code so 
                            'function will try and save again if update fails.
                            mBusLogic.SaveDocument(mOutlook, mDocUC, True)
                            mOutlook = Nothing
                        End If

                    Next indContact
                End If

            Catch e As COMException
                ' Err reflects the caught COM error. A description starting with the permission
                ' text means the chosen folder is not writable.
                If LCase(Err.Description) Like "you don't have appropriate permission to perform this operation*" Then
                    MsgBoxes.StandardError("You can not save the email to the chosen location because you do not have appropriate permission to perform this operation.", "Can Not Save")
                Else
                    ' Any other COM error from saving is reported as the user refusing Outlook
                    ' access.
                    MsgBox("The email cannot be saved to TalneVio because you declined to give TalneVio access to Outlook information.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Cannot Save")
                End If
                ' Leaves without the folder refresh and without clearing olMail.
                Exit Sub
            End Try

            'if they want to view it before sending, refresh it
            If sendOrPreview <> emailAction.eSend Then
                ' Reloads the current folder so the new document appears, except after an
                ' immediate eSend.
                TalneVioApp.MainForm.CurrentFolder.Load()
            End If

            ' Clean up 
            olMail = Nothing

        Catch ex As Exception
            ' Errors outside the save step go to the common handler, and olMail is not cleared on
            ' this path.
            ErrorHandling.HandleError(ex, "", False, False)
        End Try

    End Sub

    ''' <summary>
    ''' Shows a save dialog and returns the chosen path, or "" when the dialog is cancelled or the
    ''' file is currently open.
    ''' </summary>
    Public Shared Function SaveAsByUserEmail(ByVal description As String) As String
        Dim fdlg As New SaveFileDialog
        Dim mFilename As String
        Dim mTableUC As Long
        Dim mRecUC As Long
        Dim mPath As String
        ' TableUC and RecordUC are copied into locals when the dialog opens.
        mTableUC = TableUC
        mRecUC = RecordUC
        mPath = ""

        fdlg.Title = "Save As"
        ' The ".msg" extension is added when the user types a name without one.
        fdlg.DefaultExt = ".msg"
        fdlg.Filter = FenriLio.Functions.Document.GetFileTypeFilterString("Document")
        fdlg.AddExtension = True
        ' The suggested name is the description plus ".msg". For example, "SentEmail" gives
        ' "SentEmail.msg".
        fdlg.FileName = description & ".msg"

        If fdlg.ShowDialog() = DialogResult.OK Then
            If fdlg.FileName <> "" Then
                mFilename = fdlg.FileName

                ' See if the file is accessed via a mapped drive
                Dim UNCPath As String
                ' A non-empty UNC form from GetUNCPath replaces the chosen path, so a file picked
                ' on a mapped drive is stored as its UNC path.
                UNCPath = FenriLio.Functions.Document.GetUNCPath(mFilename)
                If UNCPath <> "" Then
                    mFilename = UNCPath
                End If

                'check to see if it is currently open.
                If FenriLio.Functions.Document.IsDocOpen(mFilename) Then
                    MsgBoxes.StandardWarning("The email " & Document.GetFileNameFromFullPath(mFilename) & " is opened.  Close the email before saving or choose a different name.", "Email Is Open")
                Else
                    mPath = mFilename
                End If


            End If
        End If
        ' Returns "" for cancel, an empty name, or an open file.
        Return mPath
    End Function

    ''' <summary>
    ''' Asks for a file name only when emails are saved and PromptToChooseLocation is "True".
    ''' Otherwise it ends without a Return and gives Nothing, which the callers treat the same as
    ''' "".
    ''' </summary>
    Public Shared Function GetNewFilename() As String


        'show only if user wants prompted to choose location and only show so they create documents with unique name if file naming policy is off
        If FenriLio.PublicVariables.SaveEmailInSimple And ZallaLix.Global.PublicVariables.AdminSettings.DocumentSettings.PromptToChooseLocation = "True" Then
            'set first part of file name
            Dim mPreDocName As String = "SentEmail"
            'rename for spam prevent
            Dim mDocSaveName As String = mPreDocName

            ' Suggests "SentEmail.msg" in the dialog and returns its result, the chosen path or
            ' "".
            Return SaveAsByUserEmail(mDocSaveName)

        End If

    End Function

    'END D371

End Class
End Namespace
