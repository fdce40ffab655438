''' <summary>
''' The e-mail to one or more contacts about a record (a contact, deal, quote, bid or lease offer)
''' or with a report: To, CC and Bcc, subject and message, and the record's documents and photos
''' to attach. Send hands the form to frmEmailProgress, which sends one e-mail per To address.
''' </summary>
Public Class frmEmailOptions
    Inherits SRCustomControls.SRForm

    ''' <summary>
    ''' Values from 1; EmailDocProcess casts 1 for contacts and 3 for deals.
    ''' </summary>
    Public Enum comingFromForms
        eContact = 1
        eReverseProfileSearch
        eDeal
        eQuote
        eBid
        eLease
        eReports
    End Enum

    Public TableUC As FenriLio.Enums.eTables
    Public RecordUC As Long
    Public ToEmailContactUCs As String = ""
    Public ReportPath As String = ""
    Public ReportName As String = ""
    Public LoadedTemplate As Long
    Private mComingFrom As comingFromForms

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' recorduc is the record the e-mail is about and contactucs the contacts it goes to (a comma
    ''' list). A templateuc above 0 fills subject and message from that e-mail template, whose field
    ''' codes are then filled per contact on sending; Email and Document Processing hands an action
    ''' plan step's template as steptemplateuc. reportpath is a report file to attach.
    ''' dealuc, when set, is the deal the record belongs to. whichemail chooses the contacts'
    ''' first, second or third address (0: the first that exists). sendnow sends at once.
    ''' </summary>
    Public Sub openEmailOptions(ByVal comingfrom As comingFromForms, ByVal recorduc As Long, ByVal contactucs As String, _
                                ByVal templateuc As Long, ByVal reportpath As String, ByVal dealuc As Long, _
                                ByVal steptemplateuc As Long, ByVal sendnow As Boolean, ByVal whichemail As Integer, ByVal reportname As String)
        If templateuc = 0 Then templateuc = steptemplateuc
        mComingFrom = comingfrom
        RecordUC = recorduc
        ReportPath = reportpath & ""
        ReportName = reportname & ""
        Select Case comingfrom
            Case comingFromForms.eContact
                TableUC = FenriLio.Enums.eTables.eContactTable
            Case comingFromForms.eDeal
                TableUC = FenriLio.Enums.eTables.eDealTable
            Case comingFromForms.eQuote
                TableUC = FenriLio.Enums.eTables.eQuoteTable
            Case comingFromForms.eBid
                TableUC = FenriLio.Enums.eTables.eBidTable
            Case comingFromForms.eLease
                TableUC = FenriLio.Enums.eTables.eLeaseTable
            Case Else
                TableUC = FenriLio.Enums.eTables.eNotSpecified
        End Select

        ToEmailContactUCs = ""
        For Each s As String In Split(contactucs & "", ",")
            If Val(s) <> 0 Then ToEmailContactUCs = ToEmailContactUCs & IIf(ToEmailContactUCs = "", "", ",") & CLng(Val(s))
        Next
        If ToEmailContactUCs <> "" Then
            txtEmailAddressTo.Text = TalneVio.Global.Functions.Contact.GetContactNamesAndEmails(ToEmailContactUCs, ";", whichemail)
        End If

        If templateuc > 0 Then
            Dim template As ZallaLix.clsEmailTemplate = (New SRBusinessLogic.SRBLEmailTemplates).GetEmailTemplate(CInt(templateuc))
            LoadedTemplate = templateuc
            txtSubject.Text = template.EmailTemplateSubject & ""
            txtMessage.Text = template.EmailTemplateMessage & ""
        End If

        If ReportPath <> "" Then
            lblReport.Text = "Report attached: " & IIf(ReportName = "", System.IO.Path.GetFileName(ReportPath), ReportName)
            If txtSubject.Text = "" Then txtSubject.Text = ReportName
        End If

        FillAttachments(gexDocuments, FenriLio.Enums.eDocumentTypes.eDocument)
        FillAttachments(gexPhotos, FenriLio.Enums.eDocumentTypes.ePhoto)

        If sendnow Then
            Send()
        Else
            Me.Show()
        End If
    End Sub

    ''' <summary>
    ''' The record's documents (or photos) with an Include? box each, unticked.
    ''' </summary>
    Private Sub FillAttachments(ByVal gex As Janus.Windows.GridEX.GridEX, ByVal documenttype As FenriLio.Enums.eDocumentTypes)
        Dim dt As DataTable
        If RecordUC = 0 Or TableUC = FenriLio.Enums.eTables.eNotSpecified Then
            dt = New DataTable
            dt.Columns.Add("HiddenUC")
            dt.Columns.Add("Description")
        Else
            dt = (New SRBusinessLogic.SRBLDocuments).GetDocumentsForUser(FenriLio.PublicVariables.IdsForAllContactsLists, FenriLio.PublicVariables.UcsForAllPropsDealsLists, TableUC, documenttype, True, True, TalneVioApp.CanApprove, RecordUC, "Doc.DocumentUC AS HiddenUC, Doc.DocumentDescription AS [Description]")
        End If
        dt.Columns.Add("Include?", GetType(Boolean)).DefaultValue = False
        For Each r As DataRow In dt.Rows
            r("Include?") = False
        Next
        TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(gex, dt, True, False, True, False, False, False)
    End Sub

    Private Sub Send()
        If Trim(txtEmailAddressTo.Text) = "" Then
            TalneVio.Global.MsgBoxes.StandardError("Please enter an e-mail address to send to.", "E-mail")
            Me.Show()
            Exit Sub
        End If
        Dim progress As New frmEmailProgress
        progress.OpenForm(Me)
        ' Addresses left in the To box were not sent (cancelled); the form stays open for them.
        If Trim(txtEmailAddressTo.Text) = "" Then
            Me.Close()
        ElseIf Not Me.Visible Then
            Me.Show()
        End If
    End Sub

    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        Send()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
