' Finishes the report wizard. FinishReport checks a newly named saved criteria against the current
' user's existing names, records the chosen output option, and calls the matching loader on a
' frmReportViewer instance for the report mode and type. It then saves or updates the named
' criteria and closes the wizard. PopulatePropertyStatusTable rebuilds the status grid from
' tblStatus, filtered by the ticked deal-type boxes, and keeps the rows the user had already
' checked. Both work on the wizard's shared myReportCriteria object and dtStatus table.
Imports ZallaLix
Imports SRBusinessLogic
Imports FenriLio.PublicVariables
Imports Microsoft.Office.Interop
Imports FenriLio.Enumerations
Imports SRCustomControls
Imports TalneVio.[Global]

Partial Public Class frmReportWizard
    Inherits SRCustomControls.SRForm

#Region "Private Global Variables"

#End Region

#Region " Private Functions "


    ''' <summary>
    ''' Stops early when the name is a duplicate. Otherwise it runs the full sequence in order:
    ''' generate, save the criteria, close the wizard.
    ''' </summary>
    Private Function FinishReport() As Boolean

        Dim dtReportCriteria As DataTable
        Dim strSql1 As String

        Dim blnRead As Boolean
        Dim r As Integer
        Dim blnTheSame As Boolean

        ' One viewer instance is created up front so that every mode and type branch below calls
        ' its loader on the same object.
        Dim frmHeader As New frmReportViewer

        ' The check runs only when a name is typed and ReportCriteriaUC is 0, meaning the criteria
        ' is not yet saved. VB's And does not short-circuit, so both sides are always evaluated.
        If Not txtReportCriteria.Text = "" And myReportCriteria.ReportCriteriaUC = 0 Then 'only check for duplicate names on new saved reports
            'First check that the report criteria name does not already exist:
            dtReportCriteria = New DataTable

            ' Single quotes are doubled so the user ID can sit inside the SQL string literal.
            strSql1 = "SELECT ReportCriteriaName FROM tblReportCriteria WHERE ReportUserID_FK='" & Replace(CStr(CurrentUserID), "'", "''") & "'"
            dtReportCriteria = Functions.Data.GetDataTable(strSql1, False)

            If dtReportCriteria.Rows.Count > 0 Then
                For r = 0 To dtReportCriteria.Rows.Count - 1
                    ' Both sides are trimmed, so a stored "Sales " matches a typed "Sales".
                    If Trim(dtReportCriteria.Rows(r)("ReportCriteriaName")) = Trim(txtReportCriteria.Text) Then
                        blnTheSame = True
                        Exit For
                    End If
                Next

                ' The box is cleared and focused so the user can retype. This exit happens before
                ' the buttons are disabled and the progress bar starts, so the wizard stays
                ' usable.
                If blnTheSame Then
                    MsgBoxes.DuplicateInfo("This report criteria name already exists.  Choose a different name to save the criteria.")
                    txtReportCriteria.Text = ""
                    txtReportCriteria.Focus()
                    'Do not continue to save; let the user modify the report name
                    Exit Function
                End If
            End If
        End If

        ' Navigation is disabled during generation so the user cannot change pages mid-run.
        cmdNext.Enabled = False
        cmdPrevious.Enabled = False
        StartProgressBar()
        lblStatus.Text = "Generating Report"


        ' If no option button is checked, printOption keeps whatever value it already held.
        If rdbDisplay.Checked Then
            myReportCriteria.printOption = clsReportCriteria.ePrintOptions.eDisplay
        ElseIf rdbPrint.Checked Then
            myReportCriteria.printOption = clsReportCriteria.ePrintOptions.ePrint
        ElseIf rdbEmail.Checked Then
            myReportCriteria.printOption = clsReportCriteria.ePrintOptions.eEmail
        ElseIf rdbSaveComputer.Checked Then
            myReportCriteria.printOption = clsReportCriteria.ePrintOptions.eSavetoComputer
        ElseIf rdbSaveSimple.Checked Then
            myReportCriteria.printOption = clsReportCriteria.ePrintOptions.eSavetoSimple
        End If

        ' ReportName is set on the criteria before each loader call, so the loader receives it
        ' together with the rest of the criteria.
        Select Case myReportCriteria.reportMode
            Case clsReportCriteria.eReportMode.eContact
                Select Case myReportCriteria.reportType
                    Case clsReportCriteria.eReportType.eLong
                        myReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactsLong
                        blnRead = frmHeader.loadContactsReportLongAndShort(myReportCriteria, Me)
                        frmHeader.Dispose()

                    Case clsReportCriteria.eReportType.eShort
                        myReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactsShort
                        blnRead = frmHeader.loadContactsReportLongAndShort(myReportCriteria, Me)
                        frmHeader.Dispose()

                    Case clsReportCriteria.eReportType.eList
                        myReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactInfo
                        blnRead = frmHeader.loadGenericReport(myReportCriteria, Me)
                        frmHeader.Dispose()
                End Select

            Case clsReportCriteria.eReportMode.eCalculator
                blnRead = frmHeader.loadCalculatorReport(myReportCriteria, Me)
                frmHeader.Dispose()

            Case clsReportCriteria.eReportMode.eProperty
                Select Case myReportCriteria.reportType
                    Case clsReportCriteria.eReportType.eLong
                        ' The residential option sends the report through the generic loader under
                        ' a residential name instead of the property loader.
                        If rdbPropResidReport.Checked Then
                            myReportCriteria.ReportName = clsReportCriteria.eReportNames.eResidentialPropertyLong
                            blnRead = frmHeader.loadGenericReport(myReportCriteria, Me)
                        Else
                            myReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyLong
                            blnRead = frmHeader.loadPropertyReportLongAndShort(myReportCriteria, Me)
                        End If
                        frmHeader.Dispose()
                    Case clsReportCriteria.eReportType.eShort
                        If rdbPropResidReport.Checked Then
                            myReportCriteria.ReportName = clsReportCriteria.eReportNames.eResidentialPropertyShort
                            blnRead = frmHeader.loadGenericReport(myReportCriteria, Me)
                        Else
                            myReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyShort
                            blnRead = frmHeader.loadPropertyReportLongAndShort(myReportCriteria, Me)

                        End If
                        frmHeader.Dispose()
                    Case clsReportCriteria.eReportType.eIndividual
                        ' A "RentRoll" style uses the generic loader with the eRentRoll name. Any
                        ' other style loads the fact sheet and leaves ReportName unchanged.
                        If myReportCriteria.reportStyle = "RentRoll" Then
                            myReportCriteria.ReportName = clsReportCriteria.eReportNames.eRentRoll
                            blnRead = frmHeader.loadGenericReport(myReportCriteria, Me)
                        Else
                            blnRead = frmHeader.loadPropFactSheet(myReportCriteria, Me)
                        End If
                        frmHeader.Dispose()
                    Case clsReportCriteria.eReportType.eResidentialFactSheet
                        ' When isResidential is False, no loader runs and blnRead stays False.
                        If myReportCriteria.isResidential Then
                            blnRead = frmHeader.loadPropResidentialFactSheet(myReportCriteria, Me)
                            frmHeader.Dispose()
                        End If
                End Select

            Case clsReportCriteria.eReportMode.eDeal
                Select Case myReportCriteria.reportType
                    Case clsReportCriteria.eReportType.eIndividual
                        blnRead = frmHeader.loadTransFactSheet(myReportCriteria, Me, UserIsSalesperson)
                        frmHeader.Dispose()
                    Case clsReportCriteria.eReportType.eShort
                        Dim bSeperateSheets As Boolean
                        myReportCriteria.ReportName = clsReportCriteria.eReportNames.eTransDealByDeal
                        ' The separate-sheets flag comes straight from the checkbox and is passed
                        ' to the short transaction loader.
                        If chkSeparateSheets.Checked Then
                            bSeperateSheets = True
                        Else
                            bSeperateSheets = False
                        End If
                        blnRead = frmHeader.LoadTransReportShort(myReportCriteria, Me, bSeperateSheets)

                    ' This case does not set ReportName, so the criteria keeps whatever name it
                    ' already had.
                    Case clsReportCriteria.eReportType.eAvailReportNonIncome
                        blnRead = frmHeader.LoadTransReportShort(myReportCriteria, Me, False)
                    Case clsReportCriteria.eReportType.eLong
                        myReportCriteria.ReportName = clsReportCriteria.eReportNames.eTransDealByDeal
                        blnRead = frmHeader.LoadTransReportShort(myReportCriteria, Me, False)
                End Select
        End Select

        ' Pending UI messages are processed before the progress bar is stopped.
        Application.DoEvents()
        EndProgressBar()

        ' A typed name causes the criteria to be stored after generation whatever blnRead holds. A
        ' UC of 0 inserts a new record; any other value updates the existing one.
        If Not txtReportCriteria.Text = "" Then

            myReportCriteria.ReportCriteriaName = txtReportCriteria.Text

            objReport = New SRBusinessLogic.SRBLReports
            If myReportCriteria.ReportCriteriaUC = 0 Then
                'Save the report criteria as a new record
                objReport.SaveReportCriteria(myReportCriteria)
            Else
                objReport.UpdateReportCriteria(myReportCriteria)
            End If
        End If

        ' The hosting dialog is closed first, then this form is closed and disposed.
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        frmHeader = Nothing
        Me.Close()
        Me.Dispose()

    End Function

    ''' <summary>
    ''' Rebuilds the status grid for the ticked deal types. It counts the ticked boxes to decide
    ''' whether to query at all and whether to show grouping.
    ''' </summary>
    Private Sub PopulatePropertyStatusTable()
        Dim strCheckedStatus As String

        Dim strSql As String
        Dim strOrder As String
        Dim strWhere As String
        Dim intArrayCount As Integer = 0

        'Store which one are checked before rebinding...
        strCheckedStatus = Functions.GridEx.GetGridExSelectedItemString(grdStatus, "HiddenUC", "Include?")

        ' The checked rows were captured just above, before rebinding. Every row here starts with
        ' Include? set to false, and HiddenUC carries the key used later to re-check rows.
        strSql = "SELECT CAST (0 AS bit) AS [Include?], StatusUC as HiddenUC, StatusDescription as Status, StatusType as Type FROM tblStatus"
        strWhere = ""
        If chkBrokerage.Checked Then
            strWhere += "StatusType = 'BrokerageDeal'"
            intArrayCount = intArrayCount + 1
        End If
        If chkFinancing.Checked Then
            ' IIf adds " OR " only after an earlier condition exists. With Brokerage and Leasing
            ' ticked, the clause becomes "StatusType = 'BrokerageDeal' OR  StatusType =
            ' 'LeasingDeal'".
            strWhere = strWhere & IIf(Not strWhere = "", " OR ", "") & " StatusType =  'FinancingDeal'"
            intArrayCount = intArrayCount + 1
        End If
        If chkLeasing.Checked Then
            strWhere = strWhere & IIf(Not strWhere = "", " OR ", "") & " StatusType =  'LeasingDeal'"
            intArrayCount = intArrayCount + 1
        End If
        strOrder = " ORDER BY StatusType, StatusOrder"
        ' The ORDER BY is appended only together with a WHERE clause.
        If Not strWhere = "" Then
            strSql = strSql & " WHERE  " & strWhere & strOrder
        End If

        ' With no boxes ticked, no query runs, and dtStatus keeps its previous contents for the
        ' binding below.
        If intArrayCount = 0 Then
            'No statuses were chosen so there is nothing to populate...
        Else
            dtStatus = Functions.Data.GetDataTable(strSql, False)
        End If

        grdStatus.SetDataBinding(dtStatus, "")
        grdStatus.Refetch()
        grdStatus.Refresh()

        ' The group-by box is shown only when rows of more than one status type can appear, for
        ' example when two boxes are ticked.
        If intArrayCount > 1 Then
            grdStatus.GroupByBoxVisible = True
        Else
            grdStatus.GroupByBoxVisible = False
        End If

        ' Rows whose HiddenUC appears in the captured string get Include? set again, so rebinding
        ' does not lose the user's choices.
        If strCheckedStatus <> "" Then
            Functions.Data.RecheckInDataTable(dtStatus, "Include?", strCheckedStatus, "HiddenUC")
        End If
    End Sub

#End Region

End Class
