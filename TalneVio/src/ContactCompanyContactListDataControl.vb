''' <summary>
''' The contacts of a company (its CompanyContactUCList) in a grid, with the company's main
''' contact and the contact letters are addressed to chosen from them. The address-to choice is
''' shown only where the contact form asks for it (ShowHideAddressTo).
''' </summary>
Public Class ContactCompanyContactListDataControl
    Inherits DataControl

    ''' <summary>
    ''' Raised only when the user changes cmbMainContact, not while FillContactForm loads. The code
    ''' is passed as a string, and a missing selection becomes "" through &amp; "".
    ''' </summary>
    Public Event ChangedCompanyMainContact(ByVal sender As Object, ByVal NewMainContactUC As String)
    Public Event NewContactListDataTable(ByVal sender As Object, ByVal NewContactListDT As Object)

    Friend WithEvents gexContacts As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmbMainContact As SRCustomControls.SRUIComboBox
    Friend WithEvents cmbAddressTo As SRCustomControls.SRUIComboBox
    Friend WithEvents lblMainContact As System.Windows.Forms.Label
    Friend WithEvents lblAddressTo As System.Windows.Forms.Label

    Private mCompany As ZallaLix.clsAddressBookCompany
    ''' <summary>
    ''' Set to True while FillContactForm fills and selects the combos, so that those selection
    ''' changes do not raise ChangedCompanyMainContact.
    ''' </summary>
    Private mLoading As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblMainContact = New System.Windows.Forms.Label
        Me.cmbMainContact = New SRCustomControls.SRUIComboBox
        Me.lblAddressTo = New System.Windows.Forms.Label
        Me.cmbAddressTo = New SRCustomControls.SRUIComboBox
        Me.gexContacts = New Janus.Windows.GridEX.GridEX
        Me.SuspendLayout()
        Me.lblMainContact.Text = "Main Contact"
        Me.lblMainContact.Location = New System.Drawing.Point(4, 7)
        Me.lblMainContact.AutoSize = True
        Me.cmbMainContact.Location = New System.Drawing.Point(100, 4)
        Me.cmbMainContact.Width = 220
        Me.lblAddressTo.Text = "Address To"
        Me.lblAddressTo.Location = New System.Drawing.Point(340, 7)
        Me.lblAddressTo.AutoSize = True
        Me.cmbAddressTo.Location = New System.Drawing.Point(420, 4)
        Me.cmbAddressTo.Width = 220
        Me.gexContacts.Location = New System.Drawing.Point(4, 32)
        Me.gexContacts.Size = New System.Drawing.Size(800, 340)
        Me.Controls.Add(Me.lblMainContact)
        Me.Controls.Add(Me.cmbMainContact)
        Me.Controls.Add(Me.lblAddressTo)
        Me.Controls.Add(Me.cmbAddressTo)
        Me.Controls.Add(Me.gexContacts)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The list holds contact codes separated by commas; anything else in it is skipped.
    ''' </summary>
    Public Sub FillContactForm(ByVal company As ZallaLix.clsAddressBookCompany)
        Dim ucs As String = ""
        Dim s As String
        Dim dt As DataTable
        mCompany = company
        ' Example: "12, abc,7" yields "12,7". "abc" fails IsNumeric and is dropped, and Trim
        ' removes the spaces. The & "" guards against a null list.
        For Each s In Split(company.CompanyContactUCList & "", ",")
            If IsNumeric(Trim(s)) Then ucs = ucs & IIf(ucs = "", "", ",") & CLng(Trim(s))
        Next
        ' When no code survives, "0" keeps the SQL as IN (0) rather than the invalid IN ().
        If ucs = "" Then ucs = "0"
        dt = TalneVio.Global.Functions.Data.GetDataTable("SELECT ABookUniqueCode AS Value, ABookFileAs AS Display FROM tblAddressBook WHERE ABookDeleted = 0 AND ABookUniqueCode IN (" & ucs & ") ORDER BY ABookFileAs", False)
        mLoading = True
        TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(gexContacts, dt, True, False, True, False, False, False)
        cmbMainContact.FillComboboxWithDataTable(dt.Copy, False, True)
        cmbAddressTo.FillComboboxWithDataTable(dt.Copy, False, True)
        cmbMainContact.SetComboSelectionValue(company.ABookMainContactUC_FK & "")
        cmbAddressTo.SetComboSelectionValue(company.ABookAddressToContactUC_FK & "")
        mLoading = False
        ' Raised after mLoading is cleared, passing the same table the grid shows.
        RaiseEvent NewContactListDataTable(Me, dt)
    End Sub

    Public Sub FillContactObject()
        If mCompany Is Nothing Then Exit Sub
        ' Writes both selections back into the company object passed to FillContactForm. Before
        ' that first call, mCompany is Nothing and the method does nothing.
        mCompany.ABookMainContactUC_FK = cmbMainContact.GetComboSelectionValue()
        mCompany.ABookAddressToContactUC_FK = cmbAddressTo.GetComboSelectionValue()
    End Sub

    Public Sub ShowHideAddressTo(ByVal show As Boolean)
        lblAddressTo.Visible = show
        cmbAddressTo.Visible = show
    End Sub

    Private Sub cmbMainContact_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMainContact.SelectedIndexChanged
        If Not mLoading Then RaiseEvent ChangedCompanyMainContact(Me, cmbMainContact.GetComboSelectionValue() & "")
    End Sub
End Class
