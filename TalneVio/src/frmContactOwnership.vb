''' <summary>
''' Who owns a contact and whether it is private to its owner. OpenForNew asks for a new contact
''' (the current user and private by default), OpenForEditOwnership lets the owner be changed,
''' OpenForViewOwnership only shows it. Cancel in the result tells that the dialog was cancelled.
''' </summary>
Public Class frmContactOwnership
    Inherits SRCustomControls.SRForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Shared Function ShowOwnership(ByVal info As ZallaLix.sContactOwnershipInfo, ByVal fileas As String, ByVal canedit As Boolean) As ZallaLix.sContactOwnershipInfo
        Dim f As New frmContactOwnership
        Dim users As DataTable = (New SRBusinessLogic.SRBLUserSecurity).GetUsersForUser(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams)
        f.cmbOwner.FillComboboxWithDataTable(users, False)
        f.cmbOwner.SetComboSelectionValue(info.OwnerID & "")
        f.chkPrivate.Checked = info.IsPrivate
        f.Text = "Contact Ownership" & IIf(fileas = "", "", " - " & fileas)
        f.cmbOwner.Enabled = canedit
        f.chkPrivate.Enabled = canedit
        f.cmdCancel.Visible = canedit
        If f.ShowDialog() = Windows.Forms.DialogResult.OK And canedit Then
            info.OwnerID = f.cmbOwner.GetComboSelectionValue()
            info.IsPrivate = f.chkPrivate.Checked
            info.Cancel = False
        Else
            info.Cancel = canedit
        End If
        f.Dispose()
        Return info
    End Function

    Public Shared Function OpenForNew() As ZallaLix.sContactOwnershipInfo
        Dim info As ZallaLix.sContactOwnershipInfo
        info.OwnerID = FenriLio.PublicVariables.CurrentUserID
        info.IsPrivate = True
        Return ShowOwnership(info, "", True)
    End Function

    Public Shared Function OpenForEditOwnership(ByVal info As ZallaLix.sContactOwnershipInfo, ByVal fileas As String) As ZallaLix.sContactOwnershipInfo
        Return ShowOwnership(info, fileas, True)
    End Function

    Public Shared Sub OpenForViewOwnership(ByVal info As ZallaLix.sContactOwnershipInfo, ByVal fileas As String)
        ShowOwnership(info, fileas, False)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
