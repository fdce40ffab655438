' Lists the application's user accounts in a grid and lets the user add, edit or delete accounts
' from a command bar. The shared OpenForm builds the form, fills it through InitializeControls and
' shows it as a dialog of the main form. InitializeControls picks the grid columns and widths from
' the software level and team settings, then calls EnableCommands. Command clicks and grid
' double-clicks route to NewUser, EditUser, DeleteUser or CloseForm. DeleteUser reruns
' InitializeControls so the list and the Delete command reflect the change.
Option Explicit On 

Partial Public Class UserAccountsForm
    Inherits System.Windows.Forms.Form

    Private Enum emode
        eISAdmin = 0
        eTeamAdmin = 1
    End Enum
    Private mode As emode

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Public Shared Members - Public methods"
    ''' <summary>
    ''' Controls must be filled before the dialog is shown, and the form is disposed once
    ''' DisplayDialogForm returns.
    ''' </summary>
    Public Shared Sub OpenForm()
        Dim UserForm As New UserAccountsForm()
        UserForm.InitializeControls()

        TalneVioApp.MainForm.DisplayDialogForm(UserForm)
        UserForm.Dispose()
    End Sub
#End Region

    ''' <summary>
    ''' Can run more than once: DeleteUser calls it again to rebuild the grid from fresh data.
    ''' </summary>
    Public Sub InitializeControls()
        Dim dtUsers As New DataTable
        Dim bstrColumns As String

        Dim bstrJoin As String

        ' The column list, form width and grid width are chosen together so the grid fits the
        ' form, e.g. 755 inside 800 or 855 inside 900.
        If ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Then
            bstrColumns = "UserID AS Username, Active as [Active User], isLoggedOn as [Logged In], LastLoginDate as [Last Login]"
            Me.Width = 800
            gexUsers.Width = 755
        ElseIf ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.AllowManyTeams = "False" Then
            ' Only in this case are the Team and Team Admin columns requested, which is why the
            ' form is widened.
            If FenriLio.PublicVariables.IAmISAdmin Then
                bstrColumns = "UserID AS Username, UserSecurityGroupID as [Security Group], Active as [Active User], isLoggedOn as [Logged In], LastLoginDate as [Last Login], TeamDescription AS [Team], IsAdmin as [Team Admin]"
                Me.Width = 900
                gexUsers.Width = 855
            Else
                bstrColumns = "UserID AS Username, UserSecurityGroupID as [Security Group], Active as [Active User], isLoggedOn as [Logged In], LastLoginDate as [Last Login]"
                Me.Width = 800
                gexUsers.Width = 755
            End If

            bstrJoin = "LEFT JOIN tblTeams T ON TM.TeamUC_FK=T.TeamUC"
        Else
            bstrColumns = "UserID AS Username, UserSecurityGroupID as [Security Group], Active as [Active User], isLoggedOn as [Logged In], LastLoginDate as [Last Login]"
            Me.Width = 800
            gexUsers.Width = 755
        End If

        ' The column list and the optional join are passed through to the business layer, which
        ' returns the rows that the grid shows.
        dtUsers = (New SRBusinessLogic.SRBLUserSecurity).GetUsersForUser(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "HiddenUC", "File As", "", "AB.ABookFileAs", "AB.ABookFileAs", bstrColumns, bstrJoin, "", "")

        ' Grid columns come from the DataTable, so their order follows the columns returned here.
        TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(gexUsers, dtUsers, True, False, True, False, False, False)

        ' Widths are set by column position, not by name. Adding or reordering columns in the
        ' lists above shifts which column gets which width.
        Select Case ZallaLix.clsSYSATRAGlobal.SoftwareLevel
            Case FenriLio.Enums.eSoftwareLevel.eBasic
                gexUsers.RootTable.Columns.Item(0).Width = 150
                gexUsers.RootTable.Columns.Item(1).Width = 240
                gexUsers.RootTable.Columns.Item(2).Width = 120
                gexUsers.RootTable.Columns.Item(3).Width = 121
                gexUsers.RootTable.Columns.Item(4).Width = 116
                gexUsers.RootTable.Columns.Item(5).Width = 137

            Case FenriLio.Enums.eSoftwareLevel.ePro
                gexUsers.RootTable.Columns.Item(0).Width = 150
                gexUsers.RootTable.Columns.Item(1).Width = 206
                gexUsers.RootTable.Columns.Item(2).Width = 120
                gexUsers.RootTable.Columns.Item(3).Width = 130
                gexUsers.RootTable.Columns.Item(4).Width = 74
                gexUsers.RootTable.Columns.Item(5).Width = 68
                gexUsers.RootTable.Columns.Item(6).Width = 137

            Case FenriLio.Enums.eSoftwareLevel.ePremier
                ' Repeats the team test from the branch above, so the nine-width layout applies
                ' only when the Team and Team Admin columns were requested.
                If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.AllowManyTeams = "False" And FenriLio.PublicVariables.IAmISAdmin Then
                    gexUsers.RootTable.Columns.Item(0).Width = 150
                    gexUsers.RootTable.Columns.Item(1).Width = 165
                    gexUsers.RootTable.Columns.Item(2).Width = 120
                    gexUsers.RootTable.Columns.Item(3).Width = 100
                    gexUsers.RootTable.Columns.Item(4).Width = 74
                    gexUsers.RootTable.Columns.Item(5).Width = 68
                    gexUsers.RootTable.Columns.Item(6).Width = 137
                    gexUsers.RootTable.Columns.Item(7).Width = 86
                    gexUsers.RootTable.Columns.Item(8).Width = 86
                Else
                    gexUsers.RootTable.Columns.Item(0).Width = 150
                    gexUsers.RootTable.Columns.Item(1).Width = 206
                    gexUsers.RootTable.Columns.Item(2).Width = 120
                    gexUsers.RootTable.Columns.Item(3).Width = 130
                    gexUsers.RootTable.Columns.Item(4).Width = 74
                    gexUsers.RootTable.Columns.Item(5).Width = 68
                    gexUsers.RootTable.Columns.Item(6).Width = 137
                End If
        End Select


        ' Looked up by its alias from the column list, so every list above must keep the "Last
        ' Login" alias.
        With gexUsers.RootTable.Columns.Item("Last Login")
            .FormatString = "g" 'This doesn't display the seconds
        End With

        ' Runs after each refresh so the Delete command follows the current active user count.
        EnableCommands()
    End Sub

    ''' <summary>
    ''' Delete is enabled only when there are two or more active users. With a single active user,
    ''' the last account cannot be deleted from this form.
    ''' </summary>
    Private Sub EnableCommands()
        Dim ManageLicenses As New SRBusinessLogic.SRBLUserSecurity

        If ManageLicenses.GetNumberActiveUsers() > 1 Then
            UiCommandBar1.Commands("cmdDelete").Enabled = Janus.Windows.UI.InheritableBoolean.True
        Else
            UiCommandBar1.Commands("cmdDelete").Enabled = Janus.Windows.UI.InheritableBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' Named licensing blocks a new user when no licence is free. Other licence schemas open the
    ''' blank user form directly.
    ''' </summary>
    Private Sub NewUser()

        Dim frm As New UserForm

        Dim ManageLicenses As New SRBusinessLogic.SRBLUserSecurity
        If ManageLicenses.GetLicenseSchema() = FenriLio.Enums.eLicenseSchema.eNamed Then
            ' For example, 5 licences and 5 active users fails this test and leads to frmAddUsers
            ' instead of the user form.
            If ManageLicenses.GetNumberLicenses() > ManageLicenses.GetNumberActiveUsers() Then
                frm.OpenToEdit(Me, "", False, False)
            Else
                ' The unused UserForm is disposed because this path opens frmAddUsers instead.
                frm.Dispose()
                Dim frmNewUsers As New frmAddUsers
                frmNewUsers.OpenFormForNewUser(Me)
            End If
        Else
            frm.OpenToEdit(Me, "", False, False)
        End If


    End Sub

    ''' <summary>
    ''' Opens the selected user in the user form; an inactive user opens as such.
    ''' </summary>
    Private Sub EditUser()
        ' Appending "" turns a missing cell value into an empty string, so the check below also
        ' covers the case where no row is selected.
        Dim username As String = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "Username", True, False) & ""
        If username = "" Then Exit Sub
        Dim frm As New UserForm
        ' The last argument is the negation of the Active User cell. It is True when the selected
        ' user is inactive.
        frm.OpenToEdit(Me, username, False, Not FenriLio.Functions.DataFormat.GetBooleanFromString(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "Active User", True, False) & ""))
    End Sub

    ''' <summary>
    ''' Deletes the selected user once confirmed, then lists the users again.
    ''' </summary>
    Private Sub DeleteUser()
        Dim username As String = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexUsers, "Username", True, False) & ""
        If username = "" Then Exit Sub
        ' Nothing is deleted unless the confirmation box returns Yes.
        If TalneVio.Global.MsgBoxes.Delete() = MsgBoxResult.Yes Then
            Call (New SRBusinessLogic.SRBLUserSecurity).DeleteUser(username)
            InitializeControls()
        End If
    End Sub

    Private Sub gexUsers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexUsers.DoubleClick
        ' Only double-clicks on a row, cell or row header open the editor. Clicks on column
        ' headers or empty grid space are ignored.
        Select Case gexUsers.HitTest()
            Case Janus.Windows.GridEX.GridArea.Row, Janus.Windows.GridEX.GridArea.Cell, Janus.Windows.GridEX.GridArea.RowHeader
                EditUser()

        End Select
    End Sub

    ''' <summary>
    ''' Dispatches on the clicked command's key. Keys that match none of the four cases do nothing.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Dim KeyCommand As String = e.Command.Key

        Select Case KeyCommand
            Case cmdNew.Key
                NewUser()
            Case cmdEdit.Key
                EditUser()
            Case cmdDelete.Key
                DeleteUser()
            Case cmdClose.Key
                CloseForm()
        End Select
    End Sub

    ''' <summary>
    ''' Tells the main form the dialog is closing before the form closes and disposes itself.
    ''' </summary>
    Private Sub CloseForm()
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub UserAccountsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TalneVio.Global.Functions.Display.CenterForm(Me)
    End Sub

    ''' <summary>
    ''' Also closing through the window's own close button notifies the main form, not only the
    ''' Close command.
    ''' </summary>
    Private Sub UserAccountsForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
    End Sub


End Class
