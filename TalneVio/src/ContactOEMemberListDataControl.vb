''' <summary>
''' The members of an entity (its EntityMemberCollection) with their percent ownership, and the
''' entity's main contact chosen from them. While the percentages do not total 100 the grid holds a
''' total row whose Hidden_UC is -1, which the contact form reads before it saves.
''' </summary>
Public Class ContactOEMemberListDataControl
    Inherits DataControl

    Public Event ChangedEntityMainContact(ByVal sender As Object, ByVal NewMainContactUC As String)
    Public Event NewContactListDataTable(ByVal sender As Object, ByVal NewContactListDT As Object)

    Friend WithEvents gexEntityMembers As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmbMainContact As SRCustomControls.SRUIComboBox
    Friend WithEvents lblMainContact As System.Windows.Forms.Label

    Private mEntity As ZallaLix.clsAddressBookEntity
    ''' <summary>
    ''' Declared WithEvents so its ColumnChanged reaches mMembers_ColumnChanged; each
    ''' FillContactForm replaces it with a new table.
    ''' </summary>
    Private WithEvents mMembers As DataTable
    ''' <summary>
    ''' Stays True while the table is built or the total row is rewritten, so ColumnChanged does not
    ''' re-enter RefreshTotalRow and filling the combo raises no ChangedEntityMainContact.
    ''' </summary>
    Private mLoading As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblMainContact = New System.Windows.Forms.Label
        Me.cmbMainContact = New SRCustomControls.SRUIComboBox
        Me.gexEntityMembers = New Janus.Windows.GridEX.GridEX
        Me.SuspendLayout()
        Me.lblMainContact.Text = "Main Contact"
        Me.lblMainContact.Location = New System.Drawing.Point(4, 7)
        Me.lblMainContact.AutoSize = True
        Me.cmbMainContact.Location = New System.Drawing.Point(100, 4)
        Me.cmbMainContact.Width = 220
        Me.gexEntityMembers.Location = New System.Drawing.Point(4, 32)
        Me.gexEntityMembers.Size = New System.Drawing.Size(800, 350)
        Me.Controls.Add(Me.lblMainContact)
        Me.Controls.Add(Me.cmbMainContact)
        Me.Controls.Add(Me.gexEntityMembers)
        Me.ResumeLayout(False)
    End Sub

    Public Sub FillContactForm(ByVal entity As ZallaLix.clsAddressBookEntity)
        Dim list As New DataTable
        Dim mem As ZallaLix.clsAddressBookEntityMember
        Dim row As DataRow
        mEntity = entity
        mLoading = True
        mMembers = New DataTable
        mMembers.Columns.Add("Hidden_UC", GetType(Long))
        mMembers.Columns.Add("Name", GetType(String))
        mMembers.Columns.Add("% Ownership", GetType(Double))
        list.Columns.Add("Value")
        list.Columns.Add("Display")
        If Not entity.EntityMemberCollection Is Nothing Then
            For Each mem In entity.EntityMemberCollection
                row = mMembers.NewRow
                ' Val reads an empty or non-numeric key as 0, and FillContactObject drops such a
                ' row because it keeps only keys above 0.
                row("Hidden_UC") = CLng(Val(mem.MemberABookUC_FK))
                row("Name") = TalneVio.Global.Functions.Data.GetDataFromSql("SELECT ABookFileAs FROM tblAddressBook WHERE ABookUniqueCode=" & CLng(Val(mem.MemberABookUC_FK))) & ""
                row("% Ownership") = Val(mem.PercentOwnership)
                mMembers.Rows.Add(row)
                ' The combo list gets only members, never the total row, because RefreshTotalRow
                ' runs after this loop.
                list.Rows.Add(row("Hidden_UC"), row("Name"))
            Next
        End If
        ' Example: shares 60 and 30 total 90, so a Total row showing 90 is appended.
        RefreshTotalRow()
        gexEntityMembers.DataSource = mMembers
        cmbMainContact.FillComboboxWithDataTable(list, False, True)
        ' Set while mLoading is True, so selecting the saved main contact raises no change event.
        cmbMainContact.SetComboSelectionValue(entity.ABookMainContactUC_FK & "")
        mLoading = False
        RaiseEvent NewContactListDataTable(Me, list)
    End Sub

    ''' <summary>
    ''' The total row (Hidden_UC -1) stands in the grid only while the members' shares do not add
    ''' up to 100.
    ''' </summary>
    Private Sub RefreshTotalRow()
        Dim total As Double
        Dim totalrow As DataRow = Nothing
        ' The earlier flag is restored at the end, so a call made during FillContactForm leaves
        ' mLoading True.
        Dim wasLoading As Boolean = mLoading
        mLoading = True
        For Each r As DataRow In mMembers.Rows
            If r("Hidden_UC") = -1 Then
                totalrow = r
            Else
                ' The & "" turns DBNull into an empty string, which Val reads as 0.
                total += Val(r("% Ownership") & "")
            End If
        Next
        ' An empty table gets no total row; members at 40 and 60 total exactly 100, so an existing
        ' total row is removed.
        If mMembers.Rows.Count > 0 AndAlso total <> 100 Then
            If totalrow Is Nothing Then
                totalrow = mMembers.NewRow
                totalrow("Hidden_UC") = -1
                totalrow("Name") = "Total"
                mMembers.Rows.Add(totalrow)
            End If
            totalrow("% Ownership") = total
        ElseIf Not totalrow Is Nothing Then
            mMembers.Rows.Remove(totalrow)
        End If
        mLoading = wasLoading
    End Sub

    Private Sub mMembers_ColumnChanged(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) Handles mMembers.ColumnChanged
        ' Only ownership edits recompute the total; editing a name does not.
        If Not mLoading AndAlso e.Column.ColumnName = "% Ownership" Then RefreshTotalRow()
    End Sub

    Public Sub FillContactObject()
        Dim mem As ZallaLix.clsAddressBookEntityMember
        If mEntity Is Nothing Then Exit Sub
        mEntity.ABookMainContactUC_FK = cmbMainContact.GetComboSelectionValue()
        ' The collection is rebuilt from the grid, so members removed from the grid are dropped
        ' from the entity.
        mEntity.EntityMemberCollection.Clear()
        For Each r As DataRow In mMembers.Rows
            ' Skips the total row (-1) and any key read as 0.
            If r("Hidden_UC") > 0 Then
                mem = New ZallaLix.clsAddressBookEntityMember
                mem.EntityABookUC_FK = mEntity.UniqueCode
                mem.MemberABookUC_FK = r("Hidden_UC")
                mem.PercentOwnership = r("% Ownership") & ""
                mEntity.EntityMemberCollection.Add(mem)
            End If
        Next
    End Sub

    Private Sub cmbMainContact_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMainContact.SelectedIndexChanged
        If Not mLoading Then RaiseEvent ChangedEntityMainContact(Me, cmbMainContact.GetComboSelectionValue() & "")
    End Sub
End Class
