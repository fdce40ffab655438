Imports ZallaLix

''' <summary>
''' The current user's leads: the list, the chosen lead's contact, and its follow-up or return
''' through frmLeadResponse, after which the lead is saved with the response.
''' </summary>
Public Class LeadsForm

    Private LeadInfo As ZallaLix.clsLead
    Private loading As Boolean
    Private mLeadResponseOccured As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub LeadsForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        RefreshLeadList()
    End Sub

    ''' <summary>
    ''' Set by frmLeadResponse: True once a response was saved there, so the lead it changed is
    ''' saved here.
    ''' </summary>
    Public Property LeadResponseOccured() As Boolean
        Get
            Return mLeadResponseOccured
        End Get
        Set(ByVal Value As Boolean)
            mLeadResponseOccured = Value
        End Set
    End Property

    Private Sub RefreshLeadList()
        loading = True
        Dim ds As DataSet = (New SRBusinessLogic.SRBLLeads).GetLeadsForUser(FenriLio.PublicVariables.CurrentUserID)
        [Global].Functions.GridEx.FillGridExWithDataTable(gexLeads, ds.Tables("LeadsList"), True, False, True)
        ' The codes are read back by name; only the names, response and dates show.
        For Each key As String In New String() {"LeadUC", "LeadABookUC_FK", "LeadAssignmentStatusUC_FK", "LeadResponseStatusUC_FK"}
            gexLeads.RootTable.Columns(key).Visible = False
        Next
        gexLeads.RootTable.Columns("ABookFileAs").Caption = "Name"
        gexLeads.RootTable.Columns("ABookCompanyName").Caption = "Company"
        gexLeads.RootTable.Columns("LeadResponseStatus").Caption = "Response"
        gexLeads.RootTable.Columns("ABookFollowUpDate").Caption = "Follow Up"
        gexLeads.RootTable.Columns("ImportBatchName").Caption = "Batch"
        lblCount.Text = gexLeads.RecordCount & " Leads"
        loading = False
        LoadSelectedLead()
    End Sub

    ''' <summary>
    ''' Shows the selected lead's contact; with no lead the responses are off.
    ''' </summary>
    Private Sub LoadSelectedLead()
        Dim uc As Integer = CInt(Val([Global].Functions.GridEx.GetSelectedCellValue(gexLeads, "LeadUC", True, False) & ""))
        LeadInfo = Nothing
        If uc <> 0 Then
            LeadInfo = (New SRBusinessLogic.SRBLLeads).GetLead(uc)
            Dim contact As clsAddressBook = (New SRBusinessLogic.SRBLAddressBook).GetContactInfo(CInt(Val(LeadInfo.LeadABookUC_FK & "")))
            If Not contact Is Nothing Then ContactControl.FillContactForm(contact, True)
        End If
        cmdFollowUp.Enabled = Not LeadInfo Is Nothing
        cmdReturn.Enabled = Not LeadInfo Is Nothing
    End Sub

    Private Sub gexLeads_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexLeads.SelectionChanged
        If Not loading Then LoadSelectedLead()
    End Sub

    ''' <summary>
    ''' formType is "Followup" or "Return", as frmLeadResponse reads it.
    ''' </summary>
    Private Sub Respond(ByVal formType As String)
        If LeadInfo Is Nothing Then Exit Sub
        frmLeadResponse.OpenForm(Me, formType, LeadInfo)
        If LeadResponseOccured Then
            Call (New SRBusinessLogic.SRBLLeads).SaveLead(LeadInfo)
            RefreshLeadList()
        End If
    End Sub

    Private Sub cmdFollowUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFollowUp.Click
        Respond("Followup")
    End Sub

    Private Sub cmdReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReturn.Click
        Respond("Return")
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
