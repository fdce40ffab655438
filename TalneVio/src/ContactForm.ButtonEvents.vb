' Handles the button, grid and list events of the contact form, mostly for its action-plan grid.
' Picking a template copies its items into ActionColDataTable, which backs gexActionPlan. Deleting
' a plan group also removes the appointments and to-dos exported from its rows, then saves the
' contact. Other handlers print, export or verify the contact, or show a tooltip for a related
' property. Each handler that edits plan rows calls Refetch afterwards so the grid shows the
' table's current state.
Imports System.Data.SqlClient
Imports FenriLio.Enums
Imports FenriLio.PublicVariables
Imports ZallaLix
Imports VB = Microsoft.VisualBasic
Imports Janus.Windows.GridEX

Partial Public Class ContactForm
    Inherits SRCustomControls.SRForm

#Region " Member Variables "
#End Region

#Region " Controls "
#End Region

#Region " Enumerations "
    Enum DataFormEditMode
        Edit = 0
        AddNew = 1
        ViewOnly = 2
    End Enum
    Private Enum eTabPages
        eContactInfo = 0
        eCompanyContacts = 1
        eProfile = 2
        eDocuments = 3
    End Enum
#End Region

#Region " Button and other control events "

    ''' <summary>
    ''' Builds plan rows from the template chosen in cmbActionPlans. CInt throws if the selected
    ''' value is not numeric.
    ''' </summary>
    Private Sub GetActionPlansFromTemplate()
        Dim nRow As DataRow
        Dim dtPlan As DataTable
        Dim i As Int32
        Dim iTemplate As Integer
        Dim sPlan As String
        'get the selected combo item and pass to retrieval function
        sPlan = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbActionPlans)
        iTemplate = CInt(sPlan)

        dtPlan = objActionPlan.GetActionPlanTemplateItems(iTemplate)

        For i = 0 To dtPlan.Rows.Count - 1
            'add a row to the table for each template item
            nRow = ActionColDataTable.NewRow
            nRow("Event") = dtPlan.Rows(i)("Event")
            ' Only a real date is copied; otherwise the new row's Date stays DBNull.
            If IsDate(dtPlan.Rows(i)("Date")) Then
                nRow("Date") = dtPlan.Rows(i)("Date")
            End If
            nRow("Export Appt") = dtPlan.Rows(i)("Export Appt")
            nRow("Export To Do") = dtPlan.Rows(i)("Export To Do")
            ' The template's "Template" value becomes the row's "Plan", which is the value the
            ' group delete compares against the group caption.
            nRow("Plan") = dtPlan.Rows(i)("Template")
            nRow("Docs or Emails") = dtPlan.Rows(i)("Docs or Emails")
            nRow("Hidden_ABookActionPlanEMailDocUC_FK") = dtPlan.Rows(i)("Hidden_ActionPlanEMailDocUC_FK")
            nRow("Hidden_ABookActionPlanEMailDocName") = dtPlan.Rows(i)("Hidden_ActionPlanEMailDocName")
            ActionColDataTable.Rows.Add(nRow)
        Next i

        gexActionPlan.Refetch()

        ' Marks the contact as changed, because new rows have only been added to the table, not
        ' saved.
        ContactControl.DidDataChange = True
    End Sub
    Private Sub cmdActionPlan_Click(ByVal sender As Object, _
                                    ByVal e As System.EventArgs) Handles cmdActionPlan.Click
        cmbActionPlans.Visible = True
        cmbActionPlans.Enabled = True
    End Sub

    Private Sub cmdDeleteActionPlanGroup_Click(ByVal sender As Object, _
                                               ByVal e As System.EventArgs) Handles cmdDeleteActionPlanGroup.Click
        Dim iAnswer As MsgBoxResult
        Dim sGroup As String
        Dim i As Int32
        Dim j As Int32
        Dim dt As DataTable

        If gexActionPlan.SelectedItems.Count <> 0 Then
            sGroup = TalneVio.Global.Functions.GridEx.GetSelectedRow(gexActionPlan, True).GroupCaption
            iAnswer = TalneVio.Global.MsgBoxes.StandardQuestion( _
                      String.Concat("Are you sure you want to delete the group '" & sGroup, _
                          "'?" & vbCrLf & "(You will not be able to  undo this operation.)"), MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, _
                          "Delete?")
            ' Both No and Cancel leave the grid and the saved data untouched.
            If iAnswer <> MsgBoxResult.Yes Then Exit Sub
            ' Pushes any pending cell edit into the DataTable before its rows are read.
            gexActionPlan.UpdateData()
            dt = CType(gexActionPlan.DataSource, DataTable)
            ' A For loop fixes its upper bound on entry, so j is kept by hand and the Exit For
            ' below stops the loop at the current last index.
            j = dt.Rows.Count - 1
            For i = 0 To j
                ' A row with an empty Plan matches the "(none)" group caption.
                If IIf(dt.Rows(i)("Plan") & "" = "", "(none)", dt.Rows(i)("Plan")) = sGroup Then
                    RemoveActionPlanRow(dt, i)
                    ' Delete removes a newly added row from Rows at once but only marks an
                    ' existing row, so i steps back only when Count shrank. Example: two added
                    ' rows in the group, j=1. At i=0 the first is removed, i becomes -1 and j 0.
                    ' The next pass handles the second row at index 0, then j=-1 ends the loop.
                    If dt.Rows.Count - 1 < j Then i = i - 1
                    j = dt.Rows.Count - 1
                End If
                If i >= j Then Exit For
            Next i
        End If

        gexActionPlan.Refetch()
        ' With no rows left, printing and exporting are turned off.
        If gexActionPlan.RecordCount = 0 Then
            cmdExport.Enabled = False
            cmdExportExcel.Enabled = False
            cmdPrintPS.Enabled = False
        End If

        ' Runs even when nothing was selected.
        SaveContactInfo()
    End Sub

    ''' <summary>
    ''' Removes row i together with the appointment and to-do that were created from it.
    ''' </summary>
    Private Sub RemoveActionPlanRow(ByVal dt As DataTable, ByVal i As Int32)
        'if the action plan row has an appointment, delete it.
        If Not IsDBNull(dt.Rows(i)("Export Appt")) Then
            If dt.Rows(i)("Export Appt") = True Then
                Dim oAppt As New SRBusinessLogic.SRBLAppointment
                ' Val of a blank key gives 0, so a row flagged for export but never exported makes
                ' no delete call.
                If Val(dt.Rows(i)("Hidden_ABookActionPlanApptUC_FK") & "") > 0 Then
                    oAppt.DeleteAppointment(CInt(Val(dt.Rows(i)("Hidden_ABookActionPlanApptUC_FK"))), CurrentUserID)
                End If
            End If
        End If
        'if it's a todo, delete todo
        If Not IsDBNull(dt.Rows(i)("Export To Do")) Then
            If dt.Rows(i)("Export To Do") = True Then
                Dim oToDo As New SRBusinessLogic.SRBLToDos
                If Val(dt.Rows(i)("Hidden_ABookActionPlanToDoUC_FK") & "") > 0 Then
                    oToDo.DeleteToDo(CInt(Val(dt.Rows(i)("Hidden_ABookActionPlanToDoUC_FK"))), CurrentUserID)
                End If
            End If
        End If
        ' The row is deleted only after its linked records are removed.
        dt.Rows(i).Delete()
    End Sub


    ''' <summary>
    ''' Builds the drop-down for "Docs or Emails" each time an edit starts, based on the selected
    ''' row's Event. Other columns are left alone.
    ''' </summary>
    Private Sub gexActionPlan_EditingCell(ByVal sender As Object, _
                                          ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexActionPlan.EditingCell
        Dim sSQL As String
        Select Case e.Column.Key
            Case "Docs or Emails"
                Select Case TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexActionPlan, _
                      "Event", True, True)
                    Case "Send Email"
                        Dim oEMailTemp As New SRBusinessLogic.SRBLEmailTemplates
                        ' The SQL must return Value and Display columns, which FillGridExValueList
                        ' uses for the list.
                        sSQL = oEMailTemp.GetEmailTemplatesForUserSQL( _
                              "ET.EmailTemplateUC AS Value, ET.EmailTemplateDescription AS Display", _
                              "ET.EmailTemplateDescription", _
                              "", _
                              "EMailTemplateTableUC_FK = " & CStr(1), _
                              False, _
                              "")
                        TalneVio.Global.Functions.GridEx.FillGridExValueList(gexActionPlan, sSQL, "Docs or Emails", True)
                        gexActionPlan.RootTable.Columns(e.Column.Key).EditType = Janus.Windows.GridEX.EditType.DropDownList
                    Case "Create Document"
                        Dim oDocTemp As New SRBusinessLogic.SRBLDocTemplate
                        sSQL = oDocTemp.GetDocTemplatesForUserSQL( _
                              "DT.DocTemplateUC AS Value, DT.DocTemplateDescription AS Display", _
                              "DT.DocTemplateDescription", _
                              "", _
                              "DocTemplateTableUC_FK = " & CStr(1), _
                              False, _
                              "")
                        TalneVio.Global.Functions.GridEx.FillGridExValueList(gexActionPlan, sSQL, "Docs or Emails", True)
                        gexActionPlan.RootTable.Columns(e.Column.Key).EditType = Janus.Windows.GridEX.EditType.DropDownList
                    Case Else
                        ' Any other event makes the cell read-only, since only emails and
                        ' documents have templates to choose from.
                        e.Cancel = True
                End Select
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Sets up the shared printdocument on each click so the title, record count and print time are
    ''' current, then opens the preview owned by the main form.
    ''' </summary>
    Private Sub cmdPrintPS_Click(ByVal sender As Object, _
                      ByVal e As System.EventArgs) Handles cmdPrintPS.Click
        Dim f As New frmPrintPreview

        printdocument.GridEX = gexActionPlan
        printdocument.DocumentName = "Action Plan for " & mContact.FileAs
        ' Casts the current user's contact to clsAddressBook to show their FileAs as the printer.
        printdocument.PageFooterLeft = "Printed By: " & CType(ZallaLix.[Global].PublicVariables.CurrentUserContactInfo, clsAddressBook).FileAs
        printdocument.PageFooterRight = FenriLio.Functions.Dates.GetNow("")
        printdocument.PageHeaderCenter = "Action Plan for " & mContact.FileAs & vbCr & vbLf & gexActionPlan.RecordCount & " Record(s)"
        printdocument.PageHeaderFormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
        printdocument.PageHeaderFormatStyle.FontSize = 14
        printdocument.RepeatHeaders = True
        printdocument.FitColumns = Janus.Windows.GridEX.FitColumnsMode.SizingColumns
        f.Show(printdocument, TalneVioApp.MainForm, True)
    End Sub

    Private Sub cmdExportExcel_Click(ByVal sender As Object, _
                                     ByVal e As System.EventArgs) Handles cmdExportExcel.Click
        TalneVio.Global.MicrosoftOffice._Excel.ExportGridExToExcel(gexActionPlan, "", True, "", "", False)
    End Sub

    Private Sub cmdUpdateLastVerified_Click(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) Handles cmdUpdateLastVerified.Click
        ' Saves the verification first; the label then shows today's date from the client, not a
        ' value read back.
        objContact.UpdateLastVerified(mUniqueCode)
        lblLastVerified.Text = "Verified: " & FenriLio.Functions.Dates.GetDate("M/d/yyyy")
    End Sub

    Private Sub lvwRelatedProperties_SelectedIndexChanged(ByVal sender As System.Object, _
                                                          ByVal e As System.EventArgs) Handles lvwRelatedProperties.SelectedIndexChanged
        'Highlights item and shows tooltip
        If Not RelatedPropertiesTable Is Nothing Then
            ' Assumes the list's indexes match the rows of RelatedPropertiesTable. Appending ""
            ' turns a DBNull Display into an empty tooltip.
            ToolTip1.SetToolTip(lvwRelatedProperties, CStr( _
                        RelatedPropertiesTable.Rows(lvwRelatedProperties.SelectedIndex)("Display") & ""))
        End If
    End Sub

#End Region

End Class
