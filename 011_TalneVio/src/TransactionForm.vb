Partial Public Class TransactionForm
    Inherits SRCustomControls.SRForm

#Region "Variables"
    Dim mUniqueCode As Integer
    Dim mDeal As ZallaLix.clsDeal
    Dim objDeal As SRBusinessLogic.SRBLDeal
    ''' <summary>
    ''' The financials of the deal's property. ReplacementReservesForm and the other financial
    ''' dialogs fill it and tick chkPropertyFinancialMarkToSave; it is written back on save only
    ''' then.
    ''' </summary>
    Dim mPropFin As ZallaLix.clsPropertyFinancial
    Dim DataLoading As Boolean
    ''' <summary>
    ''' Contact list shared with RentRollForm's import and refilled by RefreshAllContactCombos.
    ''' </summary>
    Public dtContacts As DataTable
    Public rentrollcoldatatable As New DataTable
    Public ExpenseColDataTable As New DataTable
    Public AddIncomeColDataTable As New DataTable
    ''' <summary>
    ''' Column captions of the three expense years, as ExpenseForm hands them back after rolling a
    ''' year.
    ''' </summary>
    Dim ExpColCurrent As String = "Current"
    Dim ExpColCurrent1 As String = "Current - 1"
    Dim ExpColCurrent2 As String = "Current - 2"
#End Region

#Region "Constructor"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        objDeal = New SRBusinessLogic.SRBLDeal
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property UniqueCode() As Integer
        Get
            Return mUniqueCode
        End Get
    End Property
#End Region

#Region "Startup"
    ''' <summary>
    ''' Reuses an already open window for the same deal instead of opening a second one.
    ''' ShowModally opens a new window as a dialog.
    ''' </summary>
    Public Shared Sub OpenForm(ByVal DealUC As Long, ByVal ShowModally As Boolean)
        Dim f As TransactionForm

        If TalneVioApp.MainForm.CheckIfOpen(CInt(DealUC), f, "TransactionForm") Then
            If f.WindowState = FormWindowState.Minimized Then f.WindowState = FormWindowState.Normal
            f.BringToFront()
            f.Show()
        Else
            f = New TransactionForm
            f.mUniqueCode = CInt(DealUC)
            f.LoadDeal()
            TalneVioApp.MainForm.AddToArray(f)
            If ShowModally Then
                f.ShowDialog()
            Else
                f.Show()
            End If
        End If
    End Sub

    Private Sub LoadDeal()
        Dim propertyuc As Long

        DataLoading = True
        mDeal = objDeal.GetDeal(mUniqueCode)
        RefreshAllContactCombos()
        If Not mDeal Is Nothing Then
            txtDealName.Text = mDeal.DealName & ""
            txtDealType.Text = GetDealTypeName(mDeal)
            Me.Text = "Transaction - " & txtDealName.Text
            propertyuc = CLng(Val(mDeal.PropertyUC_FK & ""))
            If propertyuc <> 0 Then
                txtPropertyName.Text = Functions.Properties.GetPropertyFileAsName(propertyuc)
                mPropFin = New SRBusinessLogic.SRBLPropertyFinancial().GetPropertyFinancial(propertyuc)
            End If
            If Not mDeal.DealRelatedContactCollection Is Nothing Then
                For i As Integer = 0 To mDeal.DealRelatedContactCollection.Count - 1
                    If mDeal.DealRelatedContactCollection(i).DealRelatedContactsIsMain Then
                        Functions.ComboBox.SetComboSelectionValue(cmbMainContact, CLng(Val(mDeal.DealRelatedContactCollection(i).DealRelatedContactsABookUC_FK & "")))
                    End If
                Next
            End If
        End If
        gexRentRoll.DataSource = rentrollcoldatatable
        gexExpenses.DataSource = ExpenseColDataTable
        DataLoading = False
        cmdSaveFake.Enabled = False
    End Sub

    Private Shared Function GetDealTypeName(ByVal deal As ZallaLix.clsDeal) As String
        Select Case CInt(Val(deal.DealType_FK & ""))
            Case FenriLio.Enums.eDealTypes.eBrokerageDeal
                Return "Brokerage"
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                Return "Financing"
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                Return "Leasing"
        End Select
        Return ""
    End Function
#End Region

#Region "Methods called by the financial dialogs"
    ''' <summary>
    ''' Refills dtContacts and the contact combo after a contact was added or changed elsewhere
    ''' (ContactForm, the bid details control, the rent roll). The selected contact is kept.
    ''' </summary>
    Public Sub RefreshAllContactCombos()
        Dim mABook As New SRBusinessLogic.SRBLAddressBook
        Dim selected As Object = Functions.ComboBox.GetComboSelectionValue(cmbMainContact)

        dtContacts = mABook.GetContactsForUser(FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.[Global].PublicVariables.CurrentUserContactInfo.UniqueCode, ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, 0, "", "")
        Call Functions.ComboBox.FillComboboxWithDataTable(cmbMainContact, dtContacts.Copy, True, False)
        If Not selected Is Nothing Then Functions.ComboBox.SetComboSelectionValue(cmbMainContact, selected)
    End Sub

    ''' <summary>
    ''' Takes the expense year captions after ExpenseForm rolled a year, and captions the grid's
    ''' year columns with them.
    ''' </summary>
    Public Sub SaveExpenseYearInfo(ByVal ColCurrent As String, ByVal ColCurrent1 As String, ByVal ColCurrent2 As String, ByVal dt As DataTable)
        ExpColCurrent = ColCurrent
        ExpColCurrent1 = ColCurrent1
        ExpColCurrent2 = ColCurrent2
        ExpenseColDataTable = dt.Copy
        gexExpenses.DataSource = ExpenseColDataTable
        gexExpenses.Refetch()
        cmdSaveFake.Enabled = True
    End Sub
#End Region

#Region "Import"
    ''' <summary>
    ''' Adds the given contacts to the deal's related contacts (those already related are skipped)
    ''' and saves the deal; an open window of the deal refreshes its contact list. Used by the
    ''' Import To Transaction buttons of the search result windows.
    ''' </summary>
    Public Shared Function ImportContactsToDeal(ByVal DealUC As Long, ByVal ContactUCs As ArrayList) As Boolean
        Dim objDeal As New SRBusinessLogic.SRBLDeal
        Dim deal As ZallaLix.clsDeal = objDeal.GetDeal(DealUC)
        Dim rc As ZallaLix.clsDealRelatedContact
        Dim found As Boolean
        Dim f As TransactionForm

        ' GetDeal hands back an empty deal (no DealUC) when the code is not found.
        If deal Is Nothing OrElse Val(deal.DealUC & "") = 0 Then Return False
        If deal.DealRelatedContactCollection Is Nothing Then deal.DealRelatedContactCollection = New ZallaLix.clsDealRelatedContactCollection
        For Each contactuc As Long In ContactUCs
            found = False
            For i As Integer = 0 To deal.DealRelatedContactCollection.Count - 1
                If Val(deal.DealRelatedContactCollection(i).DealRelatedContactsABookUC_FK & "") = contactuc Then found = True
            Next
            If Not found And contactuc <> 0 Then
                rc = New ZallaLix.clsDealRelatedContact
                rc.DealRelatedContactsDealUC_FK = CStr(DealUC)
                rc.DealRelatedContactsABookUC_FK = CStr(contactuc)
                deal.DealRelatedContactCollection.Add(rc)
            End If
        Next
        If objDeal.SaveDeal(deal) = 0 Then Return False
        If TalneVioApp.MainForm.CheckIfOpen(CInt(DealUC), f, "TransactionForm") Then f.RefreshAllContactCombos()
        Return True
    End Function
#End Region

#Region "Save and close"
    Private Function SaveTransaction() As Boolean
        If mDeal Is Nothing OrElse Val(mDeal.DealUC & "") = 0 Then Return False
        mDeal.DealName = txtDealName.Text
        If objDeal.SaveDeal(mDeal) = 0 Then Return False
        If chkPropertyFinancialMarkToSave.Checked And Not mPropFin Is Nothing Then
            If Not New SRBusinessLogic.SRBLPropertyFinancial().SavePropertyFinancial(mPropFin) Then Return False
            chkPropertyFinancialMarkToSave.Checked = False
        End If
        cmdSaveFake.Enabled = False
        Return True
    End Function

    ''' <summary>
    ''' Returns False only when the user picks Cancel, or picks Yes and the save fails.
    ''' </summary>
    Private Function CheckCloseForm() As Boolean
        Dim result As DialogResult

        If cmdSaveFake.Enabled Then
            result = MsgBoxes.WouldYouLikeToSave()
            Select Case result
                Case DialogResult.Yes
                    If Not SaveTransaction() Then Return False
                Case DialogResult.Cancel
                    Return False
            End Select
        End If
        Return True
    End Function

    Private Sub cmdSaveFake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveFake.Click
        SaveTransaction()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub TransactionForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If CheckCloseForm() Then
            cmdSaveFake.Enabled = False
            TalneVioApp.MainForm.RemoveFromArray(mUniqueCode, Me)
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub DataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDealName.TextChanged, cmbMainContact.SelectedValueChanged
        If Not DataLoading Then cmdSaveFake.Enabled = True
    End Sub
#End Region

End Class
