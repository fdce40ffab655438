' Sends one email per address in a calling options form's To box and shows progress while it does
' so. OpenForm keeps the caller and notes whether a template is loaded, then shows this form
' modally; Timer2's tick runs SendMassEmails once. Each address is sent either through the
' external email routine or through Outlook, chosen by the admin email setting, and is then
' removed from the caller's To box. The Cancel button sets CancelProcess, which the send loop
' checks before each address.
Option Explicit On 

Imports System.Windows.Forms

Public Class frmEmailProgress

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The calling options form: every subject, message, address, attachment grid and report value
    ''' is read from it, and its To box is rewritten as emails go out.
    ''' </summary>
    Dim f As frmEmailOptions
    Dim processing As Boolean
    Dim EmailingFromTemplate As Boolean
    Public CancelProcess As Boolean
    Const PROGRESSBARMAX As Integer = 100   'Sets the maximum value of the ProgressBar 

    Public Sub OpenForm(ByVal Caller As frmEmailOptions)
        f = Caller
        ' Any LoadedTemplate above zero means the subject and message are filled in separately for
        ' each recipient.
        If Caller.LoadedTemplate > 0 Then
            EmailingFromTemplate = True
        Else
            EmailingFromTemplate = False
        End If
        ShowDialog()
    End Sub

    Private Sub SendMassEmails()

        Dim i As Integer
        Dim strTmp As String
        Dim ToEmailAddresses() As String
        Dim ToEmailAddress As String
        Dim ToEmailContactUCs() As String
        Dim strSubject As String
        Dim strMessage As String
        Dim strCheckSentString As String
        Dim intNumberOfEmails As Integer
        Dim objEmailContactInfo As New ZallaLix.clsAddressBookIndividual
        Dim objEmailFrom As New SRBusinessLogic.SRBLAddressBook
        Dim objMassMail As New SRBusinessLogic.SRBLDocumentFromTemplateCreation
        Dim xAttachments As String
        Dim xPhotoAttachments As String
        Dim strAttachments As String

        'Get the email info for the current user
        objEmailContactInfo = objEmailFrom.GetContactInfo(ZallaLix.Global.PublicVariables.CurrentUser.ABookUniqueCode_FK)

        xAttachments = TalneVio.Global.Functions.GridEx.GetGridExSelectedItemString(f.gexDocuments, "HiddenUC", "Include?")
        xPhotoAttachments = TalneVio.Global.Functions.GridEx.GetGridExSelectedItemString(f.gexPhotos, "HiddenUC", "Include?")

        If EmailingFromTemplate = False Then
            strSubject = f.txtSubject.Text & ""
            strMessage = f.txtMessage.Text & ""
        End If

        ToEmailAddresses = Split(f.txtEmailAddressTo.Text, ";")
        ' The contact codes are paired with the addresses by position, so the i-th code gives the
        ' field values for the i-th address.
        ToEmailContactUCs = Split(f.ToEmailContactUCs, ",")
        ' Split returns one element for an empty To box, and an empty element after a trailing
        ' ";"; such empty addresses are skipped below.
        intNumberOfEmails = ToEmailAddresses.Length

        ' i is still zero here, so the first caption reads "0 out of N emails have been sent...".
        InitializedProcess(intNumberOfEmails, i & " out of " & intNumberOfEmails & " emails have been sent...")

        For i = LBound(ToEmailAddresses) To UBound(ToEmailAddresses)

            ' Leaving here skips FinishedProcess. The flag can change mid-loop because
            ' ProcessedItem calls Application.DoEvents, which lets the Cancel click run.
            If CancelProcess Then
                Exit Sub
            ElseIf Trim(ToEmailAddresses(i)) <> "" Then
                ToEmailAddress = ToEmailAddresses(i)
                If EmailingFromTemplate = True Then
                    strSubject = CStr(objMassMail.ReplaceStringOfFieldCodes(f.txtSubject.Text & "", FenriLio.PublicVariables.CurrentUserID, f.TableUC, f.RecordUC, CLng(ToEmailContactUCs(i))))
                    strMessage = CStr(objMassMail.ReplaceStringOfFieldCodes(f.txtMessage.Text & "", FenriLio.PublicVariables.CurrentUserID, f.TableUC, f.RecordUC, CLng(ToEmailContactUCs(i))))
                End If

                ' Both the company and TalneVio options use the external sender. It gets document
                ' and photo attachments joined into one comma list and only the text inside angle
                ' brackets. Any other setting passes the raw address and the two lists separately
                ' to Outlook.
                If ZallaLix.Global.PublicVariables.AdminSettings.EmailSettings.ExternalEmails = ZallaLix.clsAdmin.clsEmailSettings.eExternalEmailOptions.eTalneVio Or ZallaLix.Global.PublicVariables.AdminSettings.EmailSettings.ExternalEmails = ZallaLix.clsAdmin.clsEmailSettings.eExternalEmailOptions.eCompany Then

                    strAttachments = xAttachments
                    If Len(xPhotoAttachments) > 0 Then
                        strAttachments = xAttachments + "," + xPhotoAttachments
                    End If

                    If InStr(ToEmailAddress, "<") <> 0 Then
                        strTmp = TrimToAddressDelimiters(ToEmailAddress)

                    Else
                        strTmp = ToEmailAddress
                    End If

                    TalneVio.Global.Functions.Emails.SendExternalEmail(ZallaLix.Global.PublicVariables.AdminSettings.EmailSettings, ZallaLix.Global.PublicVariables.CurrentUser, objEmailContactInfo, _
                                                                     strMessage, strTmp, strSubject, strAttachments, _
                                                                     f.txtEmailAddressCC.Text, f.txtEmailAddressBcc.Text, f.ReportPath, f.ReportName, True)
                Else
                    TalneVio.Global.Functions.Emails.OpenOutlookEmailMassEmailAndAttachments(CInt(f.RecordUC), f.TableUC, ToEmailAddress, f.txtEmailAddressCC.Text, f.txtEmailAddressBcc.Text, strSubject, xAttachments, xPhotoAttachments, strMessage, TalneVio.Global.Functions.Emails.emailAction.eSend, i, f.ReportPath, f.ReportName, f.ToEmailContactUCs)

                End If
                ' Drops the sent address so the To box holds only unsent ones. For example, with a
                ' To box of "a;b;c" and "b" just sent, ";a;b;c;" becomes ";a;c;", then the next
                ' two lines strip the last and first characters to give "a;c". With a single
                ' address the result ends up as "".
                strCheckSentString = Replace(";" & f.txtEmailAddressTo.Text & ";", ";" & ToEmailAddress & ";", ";")

                If Len(strCheckSentString) > 0 Then strCheckSentString = Microsoft.VisualBasic.Left(strCheckSentString, Len(strCheckSentString) - 1)
                If Len(strCheckSentString) > 1 Then strCheckSentString = Microsoft.VisualBasic.Right(strCheckSentString, Len(strCheckSentString) - 1)
                f.txtEmailAddressTo.Text = strCheckSentString

                ' With N = 4 and i = 1 this shows "2 out of 4" and sets the bar to 50.
                ProcessedItem(i, intNumberOfEmails, i + 1 & " out of " & intNumberOfEmails & " emails have been sent...")
            End If

        Next
        FinishedProcess()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        CancelProcessing()
        ' Disposing closes the dialog at once. The running loop only learns of the cancel through
        ' CancelProcess.
        Dispose()
    End Sub

    ''' <summary>
    ''' Nothing is drawn while the form is hidden; only the processing flag is set.
    ''' </summary>
    Private Sub InitializedProcess(ByVal TotalCount As Integer, ByVal StatusCaption As String)
        processing = True
        If Me.Visible = True Then
            lblStatus.Visible = True
            lblStatus.Text = StatusCaption
            progressBar.Visible = True
            progressBar.Value = 0
            'Sets the Maximum Value
            progressBar.Maximum = PROGRESSBARMAX
            Application.DoEvents()
        End If

    End Sub

    Private Sub ProcessedItem(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String)
        'Is called for each item processed inside the loop
        If Me.Visible = True AndAlso TotalCount <> 0 Then

            lblStatus.Text = StatusCaption

            progressBar.Maximum = PROGRESSBARMAX  'maximum value that user wants for progress bar 

            ' Count is zero-based, so the bar reaches the maximum on the last item. For example,
            ' Count 2 of 3 gives 3 / 3 * 100 = 100.
            progressBar.Value = (((Count + 1) / (TotalCount)) * progressBar.Maximum)
            'Doevent is used to update form automatially
            Application.DoEvents()

        End If

    End Sub

    Private Sub FinishedProcess()
        processing = False
        If Me.Visible = True Then
            'Sets the progress bar to its maximum value
            progressBar.Value = progressBar.Maximum
            progressBar.Visible = True
            lblStatus.Visible = True
            Application.DoEvents()
            Me.Close()
        End If

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' The timer is switched off first so the sending runs only once per tick sequence.
        Timer2.Enabled = False

        SendMassEmails()
        Me.Close()
    End Sub

    Public Sub CancelProcessing()
        CancelProcess = True
    End Sub

    ''' <summary>
    ''' Keeps what follows the first "&lt;" and strips any angle brackets from it. For example, "Ann
    ''' &lt;id&gt;" has length 8 with "&lt;" at 5, so Right takes 3 characters, "id&gt;", and this
    ''' returns "id".
    ''' </summary>
    Public Function TrimToAddressDelimiters(ByVal address As String) As String
        address = Microsoft.VisualBasic.Right(address, Len(address) - InStr(address, "<"))
        address = Replace(address, "<", "")
        address = Replace(address, ">", "")
        Return address
    End Function


End Class
