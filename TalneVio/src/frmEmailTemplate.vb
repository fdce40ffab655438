Imports ZallaLix
Imports System.ComponentModel

''' <summary>
''' The administrator's e-mail templates of one team: the list (deleted ones on request), and the
''' chosen template's description, screen, subject and message to edit, add, delete or recover.
''' </summary>
Public Class frmEmailTemplate

    ''' <summary>
    ''' The team whose templates are listed; passed to GetEmailTemplatesForUserSQL.
    ''' </summary>
    Private teamuc As String
    ''' <summary>
    ''' The template shown in the details; its code is "0" while a new one is being entered.
    ''' </summary>
    Private template As clsEmailTemplate
    Private loading As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Shared Sub OpenForm(ByVal teamuc As String)
        Dim f As New frmEmailTemplate
        f.teamuc = teamuc
        f.SetupScreenList()
        ' Before the list is filled, because filling it raises SelectionChanged, whose CheckSave
        ' would take an enabled Save for unsaved details.
        f.cmdSave.Enabled = False
        f.RefreshTemplateList()
        TalneVioApp.MainForm.DisplayDialogForm(f)
    End Sub

    ''' <summary>
    ''' The screens a template can be used from; All Screens offers it everywhere.
    ''' </summary>
    Private Sub SetupScreenList()
        Dim display As String = "All Screens,Contacts,Properties,Transactions,Financing,Brokerage,Leasing"
        Dim value As String = CInt(FenriLio.Enums.eTables.eAll) _
            & "," & CInt(FenriLio.Enums.eTables.eContactTable) _
            & "," & CInt(FenriLio.Enums.eTables.ePropertyTable) _
            & "," & CInt(FenriLio.Enums.eTables.eDealTable) _
            & "," & CInt(FenriLio.Enums.eTables.eDealFinancingTable) _
            & "," & CInt(FenriLio.Enums.eTables.eDealBrokerageTable) _
            & "," & CInt(FenriLio.Enums.eTables.eDealLeasingTable)

        Dim dt As DataTable = FenriLio.Functions.DataTableHelper.MakeIntoDataTable(Split(value, ","), Split(display, ","))
        cmbTable.SelectedValue = Nothing
        cmbTable.DataSource = dt
        cmbTable.DisplayMember = "Display"
        cmbTable.ValueMember = "Value"
    End Sub

    Private Sub RefreshTemplateList()
        Dim b As New SRBusinessLogic.SRBLEmailTemplates
        ' Hidden_UC and Hidden_Deleted are read back by name in this form.
        Dim sql As String = b.GetEmailTemplatesForUserSQL( _
            "ET.EmailTemplateIsDeleted AS Hidden_Deleted, ET.EmailTemplateUC AS Hidden_UC, ET.EmailTemplateDescription AS Description, ET.EmailTemplateSubject AS Subject", _
            "ET.EmailTemplateDescription", "", "", chkIncludeDeleted.Checked, teamuc)
        [Global].Functions.GridEx.FillGridExWithSql(gexTemplates, sql, True, True, True, False, True, False, False, False, False)

        Dim rd As New Janus.Windows.GridEX.GridEXFormatCondition(gexTemplates.RootTable.Columns("Hidden_Deleted"), _
                                                                 Janus.Windows.GridEX.ConditionOperator.Equal, True)
        rd.FormatStyle.ForeColor = Color.Red
        gexTemplates.RootTable.FormatConditions.Add(rd)

        lblCount.Text = gexTemplates.RecordCount & " Templates"
        If gexTemplates.RecordCount = 0 Then
            LoadTemplate(0)
            cmdDelete.Enabled = False
        Else
            LoadSelectedTemplate()
        End If
    End Sub

    Private Sub LoadSelectedTemplate()
        Dim sStatus As String = [Global].Functions.GridEx.GetSelectedCellValue(gexTemplates, "Hidden_Deleted", True, True) & ""
        ' The caption is what DeleteRecoverTemplate reads to choose its action.
        If sStatus = "" OrElse Not CType(sStatus, Boolean) Then
            cmdDelete.Text = "Delete"
        Else
            cmdDelete.Text = "Recover"
        End If
        Dim sUC As String = [Global].Functions.GridEx.GetSelectedCellValue(gexTemplates, "Hidden_UC", True, True) & ""
        LoadTemplate(CInt(Val(sUC)))
        cmdDelete.Enabled = Val(sUC) <> 0
    End Sub

    ''' <summary>
    ''' Shows a template's details; code 0 clears them for a new template.
    ''' </summary>
    Private Sub LoadTemplate(ByVal uc As Integer)
        loading = True
        template = Nothing
        If uc <> 0 Then template = (New SRBusinessLogic.SRBLEmailTemplates).GetEmailTemplate(uc)
        If template Is Nothing Then
            template = New clsEmailTemplate
            template.EmailTemplateUC = "0"
            template.EmailTemplateTableUC_FK = CStr(CInt(FenriLio.Enums.eTables.eAll))
            template.EmailTemplateDeleted = "False"
        End If
        txtDescription.Text = template.EmailTemplateDescription & ""
        [Global].Functions.ComboBox.SetComboSelectionValue(cmbTable, template.EmailTemplateTableUC_FK & "")
        chkUseCodes.Checked = FenriLio.Functions.DataFormat.GetBooleanFromString(template.EmailTemplateUseCodes & "")
        txtSubject.Text = template.EmailTemplateSubject & ""
        txtMessage.Text = template.EmailTemplateMessage & ""
        loading = False
        cmdSave.Enabled = False
    End Sub

    Private Function SaveTemplate() As Boolean
        If txtDescription.Text = "" Then
            [Global].MsgBoxes.StandardMissingInfo("You must enter a description of the template!")
            txtDescription.Focus()
            Return False
        End If
        If cmbTable.SelectedIndex = -1 Then
            [Global].MsgBoxes.StandardMissingInfo("You must choose the screen the template is used from!")
            cmbTable.Focus()
            Return False
        End If

        With template
            .EmailTemplateDescription = txtDescription.Text
            .EmailTemplateTableUC_FK = [Global].Functions.ComboBox.GetComboSelectionValue(cmbTable)
            .EmailTemplateUseCodes = CStr(chkUseCodes.Checked)
            .EmailTemplateSubject = txtSubject.Text
            .EmailTemplateMessage = txtMessage.Text
            .EmailTemplateWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        End With
        Dim b As New SRBusinessLogic.SRBLEmailTemplates
        b.SaveEmailTemplate(template)
        cmdSave.Enabled = False
        Return True
    End Function

    Private Sub Activate_Save(ByVal sender As Object, ByVal e As EventArgs) _
    Handles txtDescription.TextChanged, cmbTable.SelectedIndexChanged, chkUseCodes.CheckedChanged, _
    txtSubject.TextChanged, txtMessage.TextChanged
        If Not loading Then cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Unsaved details are offered for saving before they are replaced; False when the user
    ''' cancels or the save fails.
    ''' </summary>
    Private Function CheckSave() As Boolean
        If Not cmdSave.Enabled Then Return True
        Select Case TalneVio.Global.MsgBoxes.WouldYouLikeToSave()
            Case DialogResult.Yes
                Return SaveTemplate()
            Case DialogResult.No
                cmdSave.Enabled = False
                Return True
            Case Else
                Return False
        End Select
    End Function

    Private Sub gexTemplates_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexTemplates.SelectionChanged
        ' Cancelling the offer to save keeps the unsaved details on screen.
        If Not loading AndAlso CheckSave() Then LoadSelectedTemplate()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        If SaveTemplate() Then RefreshTemplateList()
    End Sub

    Private Sub cmdAddNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddNew.Click
        If CheckSave() Then
            LoadTemplate(0)
            cmdDelete.Enabled = False
            txtDescription.Focus()
        End If
    End Sub

    Private Sub chkIncludeDeleted_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkIncludeDeleted.CheckedChanged
        If CheckSave() Then RefreshTemplateList()
    End Sub

    ''' <summary>
    ''' Deleting marks the template deleted, after a question; recovering clears the mark.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click
        If template Is Nothing OrElse template.EmailTemplateUC = "0" Then Exit Sub
        If cmdDelete.Text = "Delete" Then
            If [Global].MsgBoxes.StandardQuestion("Are you sure you want to delete '" & template.EmailTemplateDescription & "'? ", _
                MsgBoxStyle.YesNo + MsgBoxStyle.Question, "TalneVio") <> MsgBoxResult.Yes Then Exit Sub
            template.EmailTemplateDeleted = "True"
        Else
            template.EmailTemplateDeleted = "False"
        End If
        template.EmailTemplateWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        Dim b As New SRBusinessLogic.SRBLEmailTemplates
        b.SaveEmailTemplate(template)
        cmdSave.Enabled = False
        RefreshTemplateList()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        If Not CheckSave() Then Exit Sub
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' This catches the title-bar close; cmdSave.Enabled serves as the unsaved-changes flag.
    ''' </summary>
    Private Sub frmEmailTemplate_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        If Not CheckSave() Then e.Cancel = True
    End Sub

    Private Sub frmEmailTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TalneVio.Global.Functions.Display.CenterForm(Me)
    End Sub

End Class
