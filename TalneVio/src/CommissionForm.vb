' Edits the commission for one business record, named by a table key and a record key. It holds a
' gross company fee, entered either as an amount or as a percent of the business amount, and two
' grids of splits: third-party rows taken off the top of the fee, and internal broker rows taken
' from what remains. OpenForm builds the grids, loads the stored commission and shows the dialog.
' Edits then flow through UpdateGridexAmounts and ValidateCommission, which refresh the totals and
' the warning label. The fee and each row remember which side the user typed, and recalculation
' keeps that side fixed.
Imports TalneVio.Global
Imports Janus.Windows.GridEX

Public Class CommissionForm

#Region "Variables"
    ''' <summary>
    ''' Key of the stored commission. It is 0 while none exists, is replaced by the key
    ''' SaveCommissions returns, and DeleteCommission tests it to decide whether anything needs
    ''' deleting.
    ''' </summary>
    Private CommissionUC As Integer
    ''' <summary>
    ''' Together with RecordUC, identifies the business record the commission belongs to; it also
    ''' picks the caption in SetupControls and the warning wording in SetErrorMessage.
    ''' </summary>
    Private TableUC As FenriLio.Enums.eTables
    Private RecordUC As Integer
    ''' <summary>
    ''' Replaced in SetupThirdPartyGridex by the table returned from the schema query, which is the
    ''' one handed to the grid; all later reads and writes use that replacement.
    ''' </summary>
    Private ThirdPartySplitsDataTable As New DataTable
    ''' <summary>
    ''' Replaced in SetupInternalGridex the same way as the third-party table, and bound to
    ''' gxInternalSplits.
    ''' </summary>
    Private InternalSplitsDataTable As New DataTable
    ''' <summary>
    ''' Set by Activate_Save after any user change and cleared after a save or a confirmed close;
    ''' CloseForm and the Closing handler prompt to save only while it is True.
    ''' </summary>
    Private SaveActivated As Boolean
    ''' <summary>
    ''' True while the form sets values itself, so the fee ValueChanged handlers don't treat those
    ''' changes as user entries; it starts True so set-up and loading count as code changes until
    ''' OpenForm clears it.
    ''' </summary>
    Private CodeCall As Boolean = True
    Private CalculatedThirdParty As Double

    ''' <summary>
    ''' Filled by GetDetailsCollection from the grid rows; SaveCommission builds its own separate
    ''' collection.
    ''' </summary>
    Private CommissionDetailsCollection As New ZallaLix.clsCommissionDetailsCollection

    ''' <summary>
    ''' Running totals rebuilt from zero by UpdateGridexAmounts and read by ValidateCommission and
    ''' ValidateGridex; they are current only right after UpdateGridexAmounts has run.
    ''' </summary>
    Private tempTotalThirdPartyAmount As Double
    Private tempTotalCompanyLessThirdPartyAmount As Double
    Private tempTotalThirdPartyPercents As Double
    Private tempTotalCompanyLessThirdPartyPercents As Double
    Private tempTotalCompanyLessThirdPartyAmountsAssigned As Double
    Private tempInternalGridexNeedsUpdating As Boolean
    Private tempThirdPartyGridexNeedsUpdating As Boolean
    ''' <summary>
    ''' Which gross fee box the user typed last. That box is treated as fixed and the other is
    ''' derived from it; SetModeTextBox bolds it, and it is saved as CommissionFeeEnteredValue.
    ''' </summary>
    Private UserEnteredFeeValue As eEnteredValueTypes
    ''' <summary>
    ''' The warning currently shown; cmdUpdate_Click reads it, and only the two values that show the
    ''' Update button lead to any work there.
    ''' </summary>
    Private ErrorMessage As eValidationErrors
    ''' <summary>
    ''' Stored per row in Hidden_EnteredValue and for the fee in UserEnteredFeeValue; the numbers 1
    ''' and 2 are what gets saved and compared against cell text, so they must stay as they are.
    ''' </summary>
    Private Enum eEnteredValueTypes
        eAmount = 1
        ePercent = 2
    End Enum
    ''' <summary>
    ''' One value per warning text in SetErrorMessage; eNone clears the label and hides the Update
    ''' button.
    ''' </summary>
    Private Enum eValidationErrors
        eNone
        eBusinessAmountChanged
        eThirdPartyPercentsExceeds100
        eThirdPartyAmountsExceedTotal
        eInternalPercentsExceed100
        eInternalAmountsExceedTotal
        eCommissionSplitsExceedFee
        eFeeAmountChanged
        eFeeAmountExceedsBusinessAmount
    End Enum
    ''' <summary>
    ''' ValidateCommissionDetailsRow clears it on entry and sets it again only when the row passes.
    ''' SaveCommission sets it, commits pending grid edits and then reads it back to learn whether a
    ''' row validation raised during the commit failed.
    ''' </summary>
    Private ValidationUponSaving As Boolean

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Open Form "

    ''' <summary>
    ''' Order matters. SetupControls replaces both split tables with schema-only tables bound to the
    ''' grids before PopulateForm fills them. CodeCall stays True across both, so the fee boxes'
    ''' ValueChanged handlers don't count the load as a user edit. Once DisplayDialogForm returns,
    ''' the caller's control is refilled so it reflects whatever was saved or deleted.
    ''' </summary>
    Public Shared Function OpenForm(ByVal TableUC As Integer, ByVal RecordUC As Integer, ByVal CallerControl As CommissionControl)
        Dim frm As CommissionForm

        frm = New CommissionForm

        frm.CodeCall = True

        frm.TableUC = TableUC
        frm.RecordUC = RecordUC
        frm.ErrorMessage = eValidationErrors.eNone

        frm.SetupControls()

        frm.PopulateForm()
        frm.SetModeGridex(frm.gxInternalSplits)
        frm.SetModeGridex(frm.gxThirdPartySplits)

        frm.CodeCall = False

        Global.TalneVio.TalneVioApp.MainForm.DisplayDialogForm(frm)

        CallerControl.FillControls()

    End Function

#End Region

#Region " Form Access Functions "

    ''' <summary>
    ''' Loads the stored commission into the boxes and grids, or prepares an empty form when none
    ''' exists. The business amount is read live from the business record and compared with the one
    ''' stored with the commission. When they differ, the stored amount is still shown and the
    ''' eBusinessAmountChanged warning offers the Update button: stored 500000 against a current
    ''' 550000 shows 500000 with the warning.
    ''' </summary>
    Private Function PopulateForm()

        Dim Comm As New ZallaLix.clsCommissions
        Dim Commissions As New SRBusinessLogic.SRBLCommissions
        Dim BusinessAmount As String
        Dim BusinessAmountSave As Boolean = False

        'Populate Commission table information
        Comm = Commissions.GetCommissions(TableUC, RecordUC)

        BusinessAmount = Commissions.GetBusinessAmount(TableUC, RecordUC)

        If Not Comm Is Nothing Then
            CommissionUC = Comm.CommissionUC

            ' Val compares numerically, so 500000 and 500000.00 count as equal; an empty live
            ' amount never raises the warning.
            If Val(BusinessAmount) <> Val(Comm.CommissionBusinessAmount) And BusinessAmount <> "" Then
                BusinessAmountSave = True
            End If

            txtBusinessAmount.Text = Comm.CommissionBusinessAmount
            txtGrossCompanyFeePercent.Value = Comm.CommissionFeePercent
            txtGrossCompanyFeeAmount.Value = Comm.CommissionFeeDollar
            ' Setting the fee boxes above raises their ValueChanged events, but CodeCall is still
            ' True, so only the grid enabling runs there; the entered side is restored from the
            ' stored commission here instead.
            UserEnteredFeeValue = Comm.CommissionFeeEnteredValue
            SetModeTextBox()

            PopulateGridex(Comm)
            ' Order matters: the third-party total must be in txtTotalThirdParty before
            ' CalculateCompanyLessThirdParty subtracts it from the fee.
            CalculateTotalThirdPartyFees()
            CalculateCompanyLessThirdParty()
            CalculateTotalAssignedBrokerFees()
        Else
            ' No commission yet. Without a business amount a percent can't be turned into a fee,
            ' so the business and percent boxes are blanked and disabled, leaving only the fee
            ' amount box.
            CommissionUC = 0

            If BusinessAmount = "" Then
                txtBusinessAmount.Text = ""
                txtBusinessAmount.Enabled = False
                txtGrossCompanyFeePercent.Text = ""
                txtGrossCompanyFeePercent.Enabled = False
            Else
                txtBusinessAmount.Text = BusinessAmount
            End If
        End If

        ' Splits need a fee to work from, so both grids stay disabled unless both fee boxes hold
        ' text; the fee ValueChanged handlers enable them again once a non-zero value is entered.
        If txtGrossCompanyFeeAmount.Text = "" Or txtGrossCompanyFeePercent.Text = "" Then
            DisableEnabledGridex(False)
        Else
            DisableEnabledGridex(True)
        End If

        ' Initial delete-button state only; the SelectionChanged handlers keep it current
        ' afterwards and also refuse restricted rows.
        If gxInternalSplits.SelectedItems(0).RowType = RowType.Record Then
            cmdDeleteInternal.Enabled = True
        Else
            cmdDeleteInternal.Enabled = False
        End If
        If gxThirdPartySplits.SelectedItems(0).RowType = RowType.Record Then
            cmdDeleteThirdParty.Enabled = True
        Else
            cmdDeleteThirdParty.Enabled = False
        End If

        If BusinessAmountSave = True Then
            SetErrorMessage(eValidationErrors.eBusinessAmountChanged)
        End If



    End Function

    ''' <summary>
    ''' Captions the business amount for bids and quotes. For leases it hides the business amount
    ''' and the fee percent, so the fee can only be typed as an amount. Any other table keeps the
    ''' designer caption. Both grids are then built, which replaces the two split DataTables.
    ''' </summary>
    Private Function SetupControls()
        'Setup form header information based upon TableUC
        If TableUC = FenriLio.Enums.eTables.eBidTable Then
            lblBusinessAmount.Text = "Bid Amount"
        ElseIf TableUC = FenriLio.Enums.eTables.eQuoteTable Then
            lblBusinessAmount.Text = "Loan Amount"
        ElseIf TableUC = FenriLio.Enums.eTables.eLeaseTable Then
            lblBusinessAmount.Text = "Offer Amount"
            lblBusinessAmount.Visible = False
            txtBusinessAmount.Visible = False
            txtGrossCompanyFeePercent.Visible = False
            lblOr.Visible = False
        End If

        SetupThirdPartyGridex()
        SetupInternalGridex()

    End Function

    ''' <summary>
    ''' Puts the commission's split details in the two grids laid out by the set-up: co-broker
    ''' rows in the third-party grid, internal broker rows in the internal grid, each with its
    ''' contact key in Name and HiddenContactUC, then masks the contacts the user may not see.
    ''' </summary>
    Private Sub PopulateGridex(ByVal Comm As ZallaLix.clsCommissions)
        Dim cd As ZallaLix.clsCommissionDetails
        Dim dt As DataTable
        Dim row As DataRow

        ' Both tables are cleared first so a reload doesn't duplicate rows.
        ThirdPartySplitsDataTable.Rows.Clear()
        InternalSplitsDataTable.Rows.Clear()
        For Each cd In Comm.CommissionDetailsCollection
            ' Details of any breakdown type other than internal broker land in the third-party
            ' grid.
            If Val(cd.CommissionDetailsCommissionBreakDownTypeUC_FK) = FenriLio.Enums.eCommissionBreakdownTypes.eInternalBroker Then
                dt = InternalSplitsDataTable
            Else
                dt = ThirdPartySplitsDataTable
            End If
            row = dt.NewRow
            ' Val turns the stored fields into numbers, so Percent and $ Amount start numeric for
            ' the totals computed right after loading.
            row("HiddenUC") = Val(cd.CommissionDetailsUC)
            row("Name") = cd.CommissionDetailsContactUC_FK & ""
            row("HiddenContactUC") = Val(cd.CommissionDetailsContactUC_FK)
            row("Percent") = Val(cd.CommissionDetailsFeePercent)
            row("$ Amount") = Val(cd.CommissionDetailsFeeAmount)
            row("Notes") = cd.CommissionDetailsNotes & ""
            ' Every row starts unrestricted; SetMaskedContactEntries below flags the ones whose
            ' contact the user may not view.
            row("Hidden_Restricted") = False
            row("Hidden_EnteredValue") = Val(cd.CommissionDetailsEnteredValue)
            dt.Rows.Add(row)
        Next
        ' Refetch makes the grids show the rows just added, since the masking below reads grid
        ' cells, not the tables.
        gxThirdPartySplits.Refetch()
        gxInternalSplits.Refetch()
        Me.SetMaskedContactEntries(Me.gxThirdPartySplits, "Name")
        Me.SetMaskedContactEntries(Me.gxInternalSplits, "Name")
    End Sub

    ''' <summary>
    ''' Builds the third-party grid from a query used for its column layout. The aliases become the
    ''' column keys every other method uses, and with the key filter on -1 the table is expected to
    ''' start empty until PopulateGridex fills it. Name is cast to text so it can hold either a
    ''' contact key or a shown name, while HiddenContactUC keeps the key even when Name is masked.
    ''' The Name value list is built from the contacts the current user may see, with no class
    ''' filter.
    ''' </summary>
    Private Function SetupThirdPartyGridex()
        Dim sql As String
        Dim dtForValueList As DataTable
        Dim gef As GridEXFormatCondition

        Dim addressbook As New SRBusinessLogic.SRBLAddressBook

        sql = "SELECT CommissionDetailsUC as HiddenUC, " & _
            "Cast(CommissionDetailsContactUC_FK as VARCHAR) as [Name], " & _
            " CommissionDetailsContactUC_FK as [HiddenContactUC], " & _
            " Cast(CommissionDetailsFeePercent as Decimal) as [Percent], " & _
            "CommissionDetailsFeeAmount as [$ Amount], " & _
            " CommissionDetailsNotes as Notes, " & _
            " Cast(0 AS Bit) AS [Hidden_Restricted], " & _
            "CommissionDetailsEnteredValue as [Hidden_EnteredValue] " & _
            " FROM tblCommissionDetails " & _
            " WHERE CommissionDetailsUC = -1"

        ThirdPartySplitsDataTable = Global.TalneVio.Global.Functions.Data.GetDataTable(sql, False)

        Global.TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(gxThirdPartySplits, ThirdPartySplitsDataTable, True, False, True, True, False, False)

        dtForValueList = addressbook.GetContactsForUser( _
                                                    Global.FenriLio.PublicVariables.IdsForAllContactsLists, _
                                                    Global.ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                                                    Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                                                    Global.FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", _
                                                    "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, _
                                                    0, "", "")

        Global.TalneVio.Global.Functions.GridEx.FillGridExValueListWithDataTable(gxThirdPartySplits, dtForValueList, "Name", True, False)

        ' With no rows loaded yet this pass has nothing to mask; PopulateGridex runs it again
        ' after loading.
        Me.SetMaskedContactEntries(Me.gxThirdPartySplits, "Name")

        gxThirdPartySplits.AllowEdit = InheritableBoolean.True
        gxThirdPartySplits.AllowAddNew = InheritableBoolean.True

        gxThirdPartySplits.RootTable.Columns("Name").Width = 170
        gxThirdPartySplits.RootTable.Columns("Percent").Width = 50
        gxThirdPartySplits.RootTable.Columns("Percent").FormatString = "0.00"
        gxThirdPartySplits.RootTable.Columns("$ Amount").Width = 100
        gxThirdPartySplits.RootTable.Columns("Notes").Width = 200

        ' Rows flagged Hidden_Restricted by SetMaskedContactEntries show in gray; the EditingCell
        ' handlers also refuse edits on them.
        gef = New GridEXFormatCondition(gxThirdPartySplits.RootTable.Columns("Hidden_Restricted"), ConditionOperator.Equal, True)
        gef.FormatStyle.ForeColor = Color.Gray
        gxThirdPartySplits.RootTable.FormatConditions.Add(gef)

    End Function

    ''' <summary>
    ''' Same layout as the third-party grid, except that the Name value list is limited to
    ''' salesperson contacts, so internal splits can only pick salespeople; QuickAddContact creates
    ''' new internal names as salespeople to match.
    ''' </summary>
    Private Function SetupInternalGridex()
        Dim sql As String
        Dim dtForValueList As DataTable
        Dim gef As GridEXFormatCondition

        Dim addressbook As New SRBusinessLogic.SRBLAddressBook

        sql = "SELECT CommissionDetailsUC as HiddenUC, " & _
                "Cast(CommissionDetailsContactUC_FK as VARCHAR) as [Name], " & _
                " CommissionDetailsContactUC_FK as [HiddenContactUC], " & _
                " Cast(CommissionDetailsFeePercent as Decimal) as [Percent], " & _
                "CommissionDetailsFeeAmount as [$ Amount], " & _
                "  CommissionDetailsNotes as Notes, " & _
                " Cast(0 AS Bit) AS [Hidden_Restricted] " & _
                ", CommissionDetailsEnteredValue as [Hidden_EnteredValue]" & _
                " FROM tblCommissionDetails " & _
                " WHERE CommissionDetailsUC = -1"

        InternalSplitsDataTable = Global.TalneVio.Global.Functions.Data.GetDataTable(sql, False)

        Global.TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(gxInternalSplits, InternalSplitsDataTable, True, False, True, True, False, False)

        dtForValueList = addressbook.GetContactsForUser( _
                                                    Global.FenriLio.PublicVariables.IdsForAllContactsLists, _
                                                    Global.ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                                                    Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                                                    Global.FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", _
                                                    "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, _
                                                    FenriLio.Enums.eABookClassTypes.eSalesperson, "", "")
        Global.TalneVio.Global.Functions.GridEx.FillGridExValueListWithDataTable(gxInternalSplits, dtForValueList, "Name", True, False)

        Me.SetMaskedContactEntries(Me.gxInternalSplits, "Name")

        gxInternalSplits.AllowEdit = InheritableBoolean.True
        gxInternalSplits.AllowAddNew = InheritableBoolean.True

        gxInternalSplits.RootTable.Columns("Name").Width = 170
        gxInternalSplits.RootTable.Columns("Percent").Width = 50
        gxInternalSplits.RootTable.Columns("Percent").FormatString = "0.00"
        gxInternalSplits.RootTable.Columns("$ Amount").Width = 100
        gxInternalSplits.RootTable.Columns("Notes").Width = 200

        gef = New GridEXFormatCondition(gxInternalSplits.RootTable.Columns("Hidden_Restricted"), ConditionOperator.Equal, True)
        gef.FormatStyle.ForeColor = Color.Gray
        gxInternalSplits.RootTable.FormatConditions.Add(gef)

    End Function

    'This function goes through all rows of a gridex and, if a contact number and not a full name is in the field, replaces the contact number in the gridex with a combined Contact Full Name.
    Private Sub SetMaskedContactEntries(ByVal gex As Janus.Windows.GridEX.GridEX, ByVal columnname As String, Optional ByVal cmdtodisable As Windows.Forms.Control = Nothing)

        Dim cUC As String
        Dim i As Integer
        Dim addressbook As New SRBusinessLogic.SRBLAddressBook

        ' A cell whose shown Text is still the same number as its Value was not resolved by the
        ' value list, so its contact is outside the list built for this user. Such a cell gets the
        ' contact's file-as name if the user may view it; otherwise it gets the marker
        ' <<Restricted Contact>> and the restricted flag. Cells the list resolved show a name in
        ' Text and are left alone. HiddenContactUC is never touched, which SaveCommission relies
        ' on for restricted rows.
        For i = 0 To gex.RowCount - 1

            cUC = gex.GetRow(i).Cells(columnname).Value & ""
            If IsNumeric(gex.GetRow(i).Cells(columnname).Text & "") Then
                If cUC = gex.GetRow(i).Cells(columnname).Text & "" Then
                    If IsNumeric(cUC) Then
                        If addressbook.CanUserViewContact(FenriLio.PublicVariables.CurrentUserID, Val(cUC), False) = True Then
                            gex.GetRow(i).BeginEdit()
                            gex.GetRow(i).Cells(columnname).Value = Global.TalneVio.Global.Functions.Contact.GetContactFileAsName(Val(cUC))
                            gex.GetRow(i).EndEdit()
                        Else
                            gex.GetRow(i).BeginEdit()
                            gex.GetRow(i).Cells(columnname).Value = "<<Restricted Contact>>"
                            gex.GetRow(i).Cells("Hidden_Restricted").Value = True
                            ' Optional control, such as a delete button, that must not act on a
                            ' restricted row.
                            If Not cmdtodisable Is Nothing Then
                                cmdtodisable.Enabled = False
                            End If
                            gex.GetRow(i).EndEdit()
                        End If
                    End If
                End If
            End If
        Next

        addressbook = Nothing

        gex.Refresh()

    End Sub

    ''' <summary>
    ''' Returns True only when the commission reached SaveCommissions. Each Exit Function leaves the
    ''' Boolean result at its default, False, which keeps Save-and-Close and the close prompts from
    ''' closing the form. The checks run in order: fee percent range, commit of pending grid edits,
    ''' then a check that every row names a numeric contact key. Warnings from ValidateCommission,
    ''' such as splits over 100%, are not checked here and don't stop a save.
    ''' </summary>
    Private Function SaveCommission() As Boolean

        Dim i As Integer

        Dim Comm As New ZallaLix.clsCommissions
        Dim tempCD As ZallaLix.clsCommissionDetails
        Dim Commissions As New SRBusinessLogic.SRBLCommissions

        Dim Success As Boolean = False

        If ValidateFeePercent() = False Then
            Exit Function
        End If

        'Validate gridex entries
        'End function if invalid, otherwise proceed
        ValidationUponSaving = True

        ' UpdateData commits a half-entered new row, which raises AddingRecord and
        ' ValidateCommissionDetailsRow; a failed row clears ValidationUponSaving, and the save
        ' stops before anything is written.
        Me.gxThirdPartySplits.UpdateData()
        If ValidationUponSaving = False Then Exit Function
        Me.gxInternalSplits.UpdateData()
        If ValidationUponSaving = False Then Exit Function

        ' A Name that isn't a numeric contact key, whether empty or free text, stops the save with
        ' the offending row selected.
        If ValidateAllEntered(Me.gxThirdPartySplits) = False Then Exit Function
        If ValidateAllEntered(Me.gxInternalSplits) = False Then Exit Function


        With Comm
            ' CommissionUC is 0 for a new commission; the key SaveCommissions returns replaces it
            ' below, so a second Save in the same session sends that key.
            .CommissionUC = CommissionUC
            .CommissionTableUC_FK = TableUC
            .CommissionRecordUC_FK = RecordUC
            .CommissionDealUC_FK = Commissions.GetDealUC(TableUC, RecordUC)
            .CommissionBusinessAmount = txtBusinessAmount.Value
            .CommissionFeePercent = Val(txtGrossCompanyFeePercent.Value & "")
            .CommissionFeeDollar = txtGrossCompanyFeeAmount.Value
            .CommissionFeeEnteredValue = UserEnteredFeeValue
            .CommissionDetailsCollection = New ZallaLix.clsCommissionDetailsCollection

            'Loop through ThirdParty Splits
            With ThirdPartySplitsDataTable
                If ThirdPartySplitsDataTable.Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1
                        ' Create new detail record
                        tempCD = New ZallaLix.clsCommissionDetails

                        ' For a new commission this is 0, matching the header key sent above.
                        tempCD.CommissionUC_FK = CommissionUC
                        ' Rows loaded from the database carry their detail key; rows added in the
                        ' grid have none and are sent without one.
                        If Not IsDBNull(.Rows(i)("HiddenUC")) Then
                            tempCD.CommissionDetailsUC = Val(.Rows(i)("HiddenUC") & "")
                        End If
                        ' A masked row shows the marker in Name, so the contact key comes from
                        ' HiddenContactUC; otherwise Name holds the key itself.
                        If CStr(.Rows(i)("Name") & "") = "<<Restricted Contact>>" Then
                            tempCD.CommissionDetailsContactUC_FK = .Rows(i)("HiddenContactUC")
                        Else
                            tempCD.CommissionDetailsContactUC_FK = .Rows(i)("Name")
                        End If
                        ' Third-party rows are stored as co-broker splits taken off the top, and
                        ' internal rows below as internal-broker splits taken after third parties;
                        ' PopulateGridex sorts them back into the grids by that breakdown type.
                        tempCD.CommissionDetailsCommissionBreakDownTypeUC_FK = FenriLio.Enums.eCommissionBreakdownTypes.eCobroker
                        tempCD.CommissionDetailsCommissionPercentTypeUC_FK = FenriLio.Enums.eCommissionPercentTypes.eOffTheTop
                        tempCD.CommissionDetailsFeeAmount = Val(.Rows(i)("$ Amount"))
                        tempCD.CommissionDetailsFeePercent = Val(.Rows(i)("Percent"))
                        tempCD.CommissionDetailsNotes = CStr(.Rows(i)("Notes") & "")
                        tempCD.CommissionDetailsEnteredValue = Val(.Rows(i)("Hidden_EnteredValue"))

                        'Add details record to details record collection
                        Comm.CommissionDetailsCollection.Add(tempCD)
                    Next
                End If
            End With

            'Loop through Internal Splits
            With InternalSplitsDataTable
                If InternalSplitsDataTable.Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1
                        ' Create new detail record
                        tempCD = New ZallaLix.clsCommissionDetails

                        tempCD.CommissionUC_FK = CommissionUC
                        If Not IsDBNull(.Rows(i)("HiddenUC")) Then
                            tempCD.CommissionDetailsUC = Val(.Rows(i)("HiddenUC") & "")
                        End If
                        If .Rows(i)("Name") = "<<Restricted Contact>>" Then
                            tempCD.CommissionDetailsContactUC_FK = .Rows(i)("HiddenContactUC")
                        Else
                            tempCD.CommissionDetailsContactUC_FK = .Rows(i)("Name")
                        End If
                        tempCD.CommissionDetailsCommissionBreakDownTypeUC_FK = FenriLio.Enums.eCommissionBreakdownTypes.eInternalBroker
                        tempCD.CommissionDetailsCommissionPercentTypeUC_FK = FenriLio.Enums.eCommissionPercentTypes.eAfterThirdParty
                        tempCD.CommissionDetailsFeeAmount = .Rows(i)("$ Amount")
                        tempCD.CommissionDetailsFeePercent = .Rows(i)("Percent")
                        tempCD.CommissionDetailsNotes = CStr(.Rows(i)("Notes") & "")
                        tempCD.CommissionDetailsEnteredValue = Val(.Rows(i)("Hidden_EnteredValue"))


                        'Add details record to details record collection
                        Comm.CommissionDetailsCollection.Add(tempCD)
                    Next
                End If
            End With

            'Save as Commission
            '********************************************************

            CommissionUC = Commissions.SaveCommissions(Comm)

            '********************************************************

            SaveActivated = False

            ' With SaveActivated cleared just above, the Closing handler won't ask again when
            ' Save-and-Close closes the form.
            Success = True

        End With

        Return Success

    End Function

    Private Sub Activate_Save()
        'This sub function is used to throw a flag wherever a value is changed.  It allows us to check whether or not a save is necessary during close functions.
        SaveActivated = True
    End Sub

    ''' <summary>
    ''' Yes saves, and closes only if the save succeeded; No closes and drops the changes; any other
    ''' answer keeps the form open. SaveActivated is cleared before Close so the Closing handler,
    ''' which asks the same question, stays silent.
    ''' </summary>
    Private Sub CloseForm()

        If SaveActivated = True Then
            Dim dr As DialogResult = Global.TalneVio.Global.MsgBoxes.WouldYouLikeToSave
            Select Case dr
                Case DialogResult.Yes
                    If Me.SaveCommission = False Then Exit Sub
                Case DialogResult.No
                Case Else
                    Exit Sub
            End Select
        End If

        SaveActivated = False

        '************************************************************************

        'Go ahead and close the form
        Me.Close()
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Catches closes that don't go through CloseForm, such as the window's close box or
    ''' Save-and-Close. Setting e.Cancel keeps the form open when the user cancels or the save
    ''' fails; a No answer lets it close unsaved.
    ''' </summary>
    Private Sub CommissionForm_Closing(ByVal sender As Object, _
                             ByVal e As System.ComponentModel.CancelEventArgs) _
                              Handles MyBase.Closing


        If SaveActivated = True Then
            Dim dr As DialogResult = Global.TalneVio.Global.MsgBoxes.WouldYouLikeToSave
            Select Case dr
                Case DialogResult.Yes
                    If Me.SaveCommission = False Then
                        e.Cancel = True
                        Exit Sub
                    End If
                Case DialogResult.No
                Case Else
                    e.Cancel = True
                    Exit Sub
            End Select
        End If

        ' Cleared only when the close goes ahead, so a cancelled close still prompts the next
        ' time.
        If e.Cancel = False Then SaveActivated = False

    End Sub
#End Region

#Region " Grid Procedures "

    Private Sub cmdDeleteInternal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteInternal.Click
        DeleteSplitEntry(Me.gxInternalSplits)
    End Sub

    ''' <summary>
    ''' Handles the Update button, which is shown only for the two warnings below. For a changed
    ''' business amount it reloads the live amount and recomputes the fee from the side the user
    ''' entered, keeping that side fixed: with 2% entered and a new amount of 550000 the fee becomes
    ''' 11000. CodeCall is raised around this so the fee box's ValueChanged handler doesn't take the
    ''' computed value as a user entry. ValidateGridex then recomputes every split from the new fee.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click

        Dim Commissions As New SRBusinessLogic.SRBLCommissions
        Dim BusinessAmountNew As String
        Select Case ErrorMessage
            Case eValidationErrors.eBusinessAmountChanged
                BusinessAmountNew = Commissions.GetBusinessAmount(TableUC, RecordUC)
                ' An empty live amount keeps the amount already shown, but the fee is still
                ' recomputed from it.
                If BusinessAmountNew <> "" Then
                    txtBusinessAmount.Text = BusinessAmountNew
                End If

                CodeCall = True
                If UserEnteredFeeValue = eEnteredValueTypes.eAmount Then
                    CalculateFeePercentFromAmount()
                ElseIf UserEnteredFeeValue = eEnteredValueTypes.ePercent Then
                    CalculateFeeAmountFromPercent()
                End If
                CodeCall = False
                Activate_Save()

                ValidateGridex()
            Case eValidationErrors.eFeeAmountChanged
                ValidateGridex()
        End Select

    End Sub

    Private Sub cmdDeleteThirdParty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteThirdParty.Click
        DeleteSplitEntry(Me.gxThirdPartySplits)
    End Sub

    ''' <summary>
    ''' Deleting is allowed only on a data row that isn't restricted; the flag is compared as
    ''' lowercase text, so True and true both count. With no split rows nothing runs and the button
    ''' keeps its state.
    ''' </summary>
    Private Sub gxInternalSplits_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gxInternalSplits.SelectionChanged
        If InternalSplitsDataTable.Rows.Count <> 0 Then
            Dim gxRowType = Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(gxInternalSplits)
            Dim SelectedIsRecord As Boolean = gxRowType = RowType.Record
            Dim Hidden_RestrictedValue As String = LCase(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gxInternalSplits, "Hidden_Restricted", True, True))
            If (SelectedIsRecord) And (Hidden_RestrictedValue <> "true") Then
                cmdDeleteInternal.Enabled = True
            Else
                cmdDeleteInternal.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the internal grid's handler, applied to the third-party delete button.
    ''' </summary>
    Private Sub gxThirdPartySplits_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gxThirdPartySplits.SelectionChanged
        If ThirdPartySplitsDataTable.Rows.Count <> 0 Then
            Dim gxRowType = Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(gxThirdPartySplits)
            Dim SelectedIsRecord As Boolean = gxRowType = RowType.Record
            Dim Hidden_RestrictedValue As String = LCase(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gxThirdPartySplits, "Hidden_Restricted", True, True))
            If (SelectedIsRecord) And (Hidden_RestrictedValue <> "true") Then
                cmdDeleteThirdParty.Enabled = True
            Else
                cmdDeleteThirdParty.Enabled = False
            End If
        End If
    End Sub


#End Region

#Region "Commission Code"

    ''' <summary>
    ''' A change counts as a user entry only when CodeCall is off and the percent box isn't the
    ''' active control. When typing in the percent box computes this amount, that box is still
    ''' active, which stops the two boxes from recalculating each other in a loop. A user entry
    ''' makes the amount the fixed side, derives the percent and flags the splits as stale. The
    ''' grids are enabled whenever the amount is non-zero, whoever changed it.
    ''' </summary>
    Private Sub txtGrossCompanyFeeAmount_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGrossCompanyFeeAmount.ValueChanged
        If Not Global.TalneVio.Global.Functions.Misc.GetActiveControl(Me) Is txtGrossCompanyFeePercent AndAlso Not CodeCall Then
            UserEnteredFeeValue = eEnteredValueTypes.eAmount
            SetModeTextBox()

            ' The percent box is disabled when the record had no business amount, and then no
            ' percent is derived.
            If txtGrossCompanyFeePercent.Enabled = True Then
                CalculateFeePercentFromAmount()
            End If
            FeeChangeRecalculations()
            Activate_Save()
        End If

        If txtGrossCompanyFeeAmount.Value <> 0 Then
            DisableEnabledGridex(True)
        Else
            DisableEnabledGridex(False)
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the amount handler with the roles swapped: a user entry makes the percent the
    ''' fixed side and derives the amount from the business amount.
    ''' </summary>
    Private Sub txtGrossCompanyFeePercent_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGrossCompanyFeePercent.ValueChanged
        If Not Global.TalneVio.Global.Functions.Misc.GetActiveControl(Me) Is txtGrossCompanyFeeAmount AndAlso Not CodeCall Then
            UserEnteredFeeValue = eEnteredValueTypes.ePercent
            SetModeTextBox()

            If txtGrossCompanyFeeAmount.Enabled = True Then
                CalculateFeeAmountFromPercent()
            End If
            FeeChangeRecalculations()
            Activate_Save()
        End If

        If txtGrossCompanyFeePercent.Value <> 0 Then
            DisableEnabledGridex(True)
        Else
            DisableEnabledGridex(False)
        End If
    End Sub

#End Region

#Region " Command Buttons "
    ''' <summary>
    ''' Save-and-Close closes only after a successful save, Save leaves the form open, Close goes
    ''' through CloseForm's prompt, and Delete asks before removing the whole commission.
    ''' </summary>
    Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandBar1.CommandClick

        Select Case e.Command.Key
            Case cmdClose.Key
                CloseForm()
            Case cmdSaveAndClose.Key
                If SaveCommission() Then
                    Me.Close()
                End If
            Case cmdSave.Key
                SaveCommission()
            Case cmdDelete.Key
                DeleteCommission()
        End Select

    End Sub
#End Region

#Region "Miscellaneous Functions"

    ''' <summary>
    ''' Both grids always share a single enabled state.
    ''' </summary>
    Private Sub DisableEnabledGridex(Optional ByVal SetEnabled As Boolean = True)
        gxInternalSplits.Enabled = SetEnabled
        gxThirdPartySplits.Enabled = SetEnabled
    End Sub

#End Region

#Region " Gridexes and Validation "
    ''' <summary>
    ''' Runs when a new row is committed. A row with nothing in its six data columns is discarded
    ''' without a message. Otherwise the row must name a contact and hold a percent or an amount, or
    ''' it is not added.
    ''' </summary>
    Private Sub gxThirdPartySplits_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gxThirdPartySplits.AddingRecord

        If IsRowEmpty(gxThirdPartySplits) = True Then
            e.Cancel = True
            gxThirdPartySplits.CancelCurrentEdit()
            Exit Sub
        End If

        If ValidateCommissionDetailsRow(gxThirdPartySplits) = False Then
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Restricted rows can't be edited in any cell, which keeps the masked contact and its hidden
    ''' key together.
    ''' </summary>
    Private Sub gxThirdPartySplits_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gxThirdPartySplits.EditingCell

        Dim Hidden_RestrictedValue As String
        'Don't allow edit if restricted contact
        Hidden_RestrictedValue = LCase(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gxThirdPartySplits, "Hidden_Restricted", True, True))
        If Hidden_RestrictedValue = "true" Then

            e.Cancel = True

        End If

    End Sub

    ''' <summary>
    ''' Fires before a cell's new value is committed. A non-zero percent fills the row's amount from
    ''' the gross fee (10% of 8000 gives 800), and a non-zero amount fills the percent; the row is
    ''' then marked with the side that was typed, so later recalculation keeps it fixed. A zero or
    ''' empty entry leaves the other column and the marker as they were. Any cell change, Name and
    ''' Notes included, flags the form as changed.
    ''' </summary>
    Private Sub gxThirdPartySplits_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles gxThirdPartySplits.UpdatingCell
        Static UpdatingCellLock As Boolean

        If UpdatingCellLock Then Exit Sub

        If e.Column.Key = "Percent" Then
            If IsDBNull(e.Value) = False Then
                If Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Val(e.Value))) <> 0 Then
                    Me.CalculateGridEXAmount(gxThirdPartySplits, e.Value)
                    Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gxThirdPartySplits, "Hidden_EnteredValue", CommissionForm.eEnteredValueTypes.ePercent, True, False)
                End If
            End If
        ElseIf e.Column.Key = "$ Amount" Then
            If IsDBNull(e.Value) = False Then
                If Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Val(e.Value))) <> 0 Then
                    Me.CalculateGridEXPercent(gxThirdPartySplits, e.Value)
                    Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gxThirdPartySplits, "Hidden_EnteredValue", CommissionForm.eEnteredValueTypes.eAmount, True, False)
                End If
            End If
        End If

        Activate_Save()

    End Sub

    ''' <summary>
    ''' Same empty-row and validation rules as the third-party grid's AddingRecord handler.
    ''' </summary>
    Private Sub gxInternalSplits_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gxInternalSplits.AddingRecord

        If IsRowEmpty(gxInternalSplits) = True Then
            e.Cancel = True
            gxInternalSplits.CancelCurrentEdit()
            Exit Sub
        End If

        If ValidateCommissionDetailsRow(gxInternalSplits) = False Then
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Same as the third-party handler, except that for this grid CalculateGridEXAmount and
    ''' CalculateGridEXPercent use the company-less-third-party total as the base: 25% of 9000 gives
    ''' 2250.
    ''' </summary>
    Private Sub gxInternalSplits_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles gxInternalSplits.UpdatingCell
        Static UpdatingCellLock As Boolean

        If UpdatingCellLock Then Exit Sub

        If e.Column.Key = "Percent" Then
            If IsDBNull(e.Value) = False Then
                If Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(e.Value)) <> 0 Then
                    Me.CalculateGridEXAmount(gxInternalSplits, e.Value)
                    Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gxInternalSplits, "Hidden_EnteredValue", CommissionForm.eEnteredValueTypes.ePercent, True, False)
                End If
            End If
        ElseIf e.Column.Key = "$ Amount" Then
            If IsDBNull(e.Value) = False Then
                If Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(e.Value)) <> 0 Then
                    Me.CalculateGridEXPercent(gxInternalSplits, e.Value)
                    Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gxInternalSplits, "Hidden_EnteredValue", CommissionForm.eEnteredValueTypes.eAmount, True, False)
                End If
            End If
        End If

        Activate_Save()

    End Sub

    ''' <summary>
    ''' A committed new row changes the totals, so all splits are recomputed and the entered side is
    ''' bolded again.
    ''' </summary>
    Private Sub gxInternalSplits_RecordAdded(ByVal sender As Object, ByVal e As System.EventArgs) Handles gxInternalSplits.RecordAdded
        ValidateGridex()
        SetModeGridex(gxInternalSplits)
    End Sub

    Private Sub gxThirdPartySplits_RecordAdded(ByVal sender As Object, ByVal e As System.EventArgs) Handles gxThirdPartySplits.RecordAdded
        ValidateGridex()
        SetModeGridex(gxThirdPartySplits)
    End Sub

    ''' <summary>
    ''' For Name, text that isn't a number means the user typed a name that isn't in the list. A
    ''' contact is created for it and the cell is set to the new key, with UpdateData committing
    ''' around the change when the row already exists. For Percent or $ Amount on an existing row,
    ''' the edit is committed and all totals are recomputed; a new row waits for RecordAdded, which
    ''' does the same.
    ''' </summary>
    Private Sub gxThirdPartySplits_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gxThirdPartySplits.CellUpdated

        Dim Column As String
        Dim ContactNumber As String
        Dim tempcontactnumber As Integer
        Dim RowType As Janus.Windows.GridEX.RowType

        If e.Column.Key = "Name" Then
            Column = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gxThirdPartySplits, "Name", True, False)
            ContactNumber = Column
            If Not IsNumeric(ContactNumber) Then
                If ContactNumber <> "" Then
                    tempcontactnumber = Me.QuickAddContact(ContactNumber)
                    RowType = Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(gxThirdPartySplits)
                    If RowType = Janus.Windows.GridEX.RowType.Record Then Me.gxThirdPartySplits.UpdateData()
                    Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gxThirdPartySplits, "Name", tempcontactnumber, True, False)
                    RowType = Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(gxThirdPartySplits)
                    If RowType = Janus.Windows.GridEX.RowType.Record Then Me.gxThirdPartySplits.UpdateData()
                End If
            End If
        End If

        RowType = Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(gxThirdPartySplits)
        If RowType <> Janus.Windows.GridEX.RowType.NewRecord Then
            If e.Column.Key = "Percent" Or e.Column.Key = "$ Amount" Then
                gxThirdPartySplits.UpdateData()
                ValidateGridex()
                SetModeGridex(gxThirdPartySplits)
            End If
        End If

    End Sub

    Private Sub gxInternalSplits_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gxInternalSplits.CellUpdated

        Dim Column As String
        Dim ContactNumber As String
        Dim tempcontactnumber As Integer
        Dim RowType As Janus.Windows.GridEX.RowType

        If e.Column.Key = "Name" Then
            Column = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gxInternalSplits, "Name", True, False)
            ContactNumber = Column
            If Not IsNumeric(ContactNumber) Then
                If ContactNumber <> "" Then
                    ' Internal contacts are created as salespeople so they appear in this grid's
                    ' salesperson-only value list.
                    tempcontactnumber = Me.QuickAddContact(ContactNumber, True)
                    'Validate gridex row type
                    'Update gridex data
                    RowType = Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(gxInternalSplits)
                    If RowType = Janus.Windows.GridEX.RowType.Record Then Me.gxInternalSplits.UpdateData()
                    Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gxInternalSplits, "Name", tempcontactnumber, True, False)
                    RowType = Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(gxInternalSplits)
                    If RowType = Janus.Windows.GridEX.RowType.Record Then Me.gxInternalSplits.UpdateData()
                End If
            End If
        End If

        RowType = Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(gxInternalSplits)
        If RowType <> Janus.Windows.GridEX.RowType.NewRecord Then
            If e.Column.Key = "Percent" Or e.Column.Key = "$ Amount" Then
                gxInternalSplits.UpdateData()
                ValidateGridex()
                SetModeGridex(gxInternalSplits)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same restricted-row rule as the third-party grid: no cell of a masked row can be edited.
    ''' </summary>
    Private Sub gxInternalSplits_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gxInternalSplits.EditingCell

        Dim Hidden_RestrictedValue As String
        'Don't allow edit if restricted contact
        Hidden_RestrictedValue = LCase(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gxInternalSplits, "Hidden_Restricted", True, True))
        If Hidden_RestrictedValue = "true" Then

            e.Cancel = True

        End If

    End Sub

    ''' <summary>
    ''' True only when all six data columns of the selected row are empty; the first non-empty one
    ''' decides False. Hidden_Restricted and Hidden_EnteredValue are not looked at, so values in
    ''' those two never make a row count as filled.
    ''' </summary>
    Public Function IsRowEmpty(ByVal gx As Janus.Windows.GridEX.GridEX) As Boolean
        Dim Success = False
        Dim CellValue As String

        CellValue = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "HiddenUC", True, True)
        If CellValue & "" <> "" Then
            Success = False
            Return Success
        Else
            CellValue = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "Name", True, True)
            If CellValue & "" <> "" Then
                Success = False
                Return Success
            Else
                CellValue = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "HiddenContactUC", True, True)
                If CellValue & "" <> "" Then
                    Success = False
                    Return Success
                Else
                    CellValue = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "Percent", True, True)
                    If CellValue & "" <> "" Then
                        Success = False
                        Return Success
                    Else
                        CellValue = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "$ Amount", True, True)
                        If CellValue & "" <> "" Then
                            Success = False
                            Return Success
                        Else
                            CellValue = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "Notes", True, True)
                            If CellValue & "" <> "" Then
                                Success = False
                                Return Success
                            Else
                                Success = True
                                Return Success
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Checks the selected row before it is added. A contact must be named, then at least one of
    ''' percent and amount must be given, and the missing one is computed from the other. On a
    ''' failure the user is told what is missing, the cursor moves to that column if the grid has
    ''' focus, and the result stays False. ValidationUponSaving mirrors the result so SaveCommission
    ''' can see failures raised during UpdateData.
    ''' </summary>
    Private Function ValidateCommissionDetailsRow(ByVal gx As Janus.Windows.GridEX.GridEX, Optional ByVal UpdateTheData As Boolean = False) As Boolean
        Dim Percent As String
        Dim Amount As String
        Dim Success As Boolean = False
        ValidationUponSaving = False

        ' The Name value is read into the variable Percent here; the same variable holds the
        ' percent further down.
        Percent = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "Name", True, True)
        If Percent = "" Then
            Global.TalneVio.Global.MsgBoxes.MissingInfo("contact name")
            If gx.Focused Then gx.Col = gx.RootTable.Columns("Name").Position
            Exit Function
        Else
            Percent = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "Percent", True, True)
            Amount = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "$ Amount", True, True)
            If Percent = "" And Amount = "" Then
                Global.TalneVio.Global.MsgBoxes.MissingInfo("split amount")
                If gx.Focused Then gx.Col = gx.RootTable.Columns("Percent").Position
                Exit Function
            Else

                If Percent = "" And Amount <> "" Then
                    CalculateGridEXPercent(gx)
                ElseIf Percent <> "" And Amount = "" Then
                    CalculateGridEXAmount(gx)
                End If

                Success = True
                ValidationUponSaving = True
            End If
        End If

        Return Success

    End Function

    ''' <summary>
    ''' Checks the totals left by UpdateGridexAmounts in a fixed order and shows only the first
    ''' failure: third-party percents over 100, internal percents over 100, splits over the fee,
    ''' then internal amounts over what remains after third parties. Passing clears the warning, and
    ''' with it any Update button left by an earlier fee change.
    ''' </summary>
    Private Function ValidateCommission() As Boolean

        If tempTotalThirdPartyPercents > 100 Then
            SetErrorMessage(eValidationErrors.eThirdPartyPercentsExceeds100)
            Return False
        ElseIf tempTotalCompanyLessThirdPartyPercents > 100 Then
            SetErrorMessage(eValidationErrors.eInternalPercentsExceed100)
            Return False
        ElseIf (tempTotalCompanyLessThirdPartyAmount + tempTotalThirdPartyAmount) > Val(txtGrossCompanyFeeAmount.Value) Then
            SetErrorMessage(eValidationErrors.eCommissionSplitsExceedFee)
            Return False
        ElseIf tempTotalCompanyLessThirdPartyAmountsAssigned > tempTotalCompanyLessThirdPartyAmount Then
            SetErrorMessage(eValidationErrors.eInternalAmountsExceedTotal)
            Return False
        Else
            SetErrorMessage(eValidationErrors.eNone)
            Return True
        End If

    End Function

    ''' <summary>
    ''' Recomputes every split from its entered side, checks the totals, copies them into the three
    ''' total boxes and bolds both grids again.
    ''' </summary>
    Private Function ValidateGridex(Optional ByVal PercentValue As Decimal = -1, Optional ByVal AmountValue As Decimal = -1, Optional ByVal SelectedGridexName As String = "") As Boolean
        Dim UpdateAmountSucceeded As Boolean = UpdateGridexAmounts()

        ValidateCommission()

        txtTotalThirdParty.Value = tempTotalThirdPartyAmount
        txtTotalCompanyLessThirdParty.Value = tempTotalCompanyLessThirdPartyAmount
        txtTotalBrokerFees.Value = tempTotalCompanyLessThirdPartyAmountsAssigned

        SetModeGridex(gxThirdPartySplits)
        SetModeGridex(gxInternalSplits)

    End Function

    ''' <summary>
    ''' Val of a contact key is non-zero, while an empty Name or free text gives 0; the message then
    ''' depends on which of the two it was. The first failing row is selected and ends the check,
    ''' and an empty grid passes.
    ''' </summary>
    Private Function ValidateAllEntered(ByVal gex As Janus.Windows.GridEX.GridEX) As Boolean

        Dim i As Integer

        If gex.RowCount <> 0 Then
            For i = 0 To gex.RowCount - 1
                If Val(gex.GetRow(i).Cells("Name").Value & "") = 0 Then
                    If gex.GetRow(i).Cells("Name").Value & "" = "" Then
                        Global.TalneVio.Global.MsgBoxes.MissingInfo("contact name")
                    Else
                        Global.TalneVio.Global.MsgBoxes.StandardWarning("Please select a valid contact name from the list", "TalneVio")
                    End If
                    gex.SelectedItems.Clear()
                    gex.SelectedItems.Add(i)
                    Return False
                End If
            Next
        End If

        Return True

    End Function

#End Region

#Region "Form Calculation"

    ''' <summary>
    ''' The percent is first formatted to four decimals, and anything above 214748.3647 is rejected
    ''' with an error; Exit Function leaves the Boolean result at False, which stops SaveCommission.
    ''' </summary>
    Private Function ValidateFeePercent() As Boolean

        If CDbl(ZallaLix.GlobalFunctions.SqlFormatNumberValue(Val(txtGrossCompanyFeePercent.Value & ""), True, 4)) > 214748.3647 Then
            Global.TalneVio.Global.MsgBoxes.StandardError("The Gross Company Fee Percent is too large.", "Invalid")
            Exit Function
        End If

        Return True

    End Function
    ''' <summary>
    ''' Called after a user changes either fee box. It refreshes the third-party total and the
    ''' remainder, but not the split rows. If any splits exist their amounts are now stale, so the
    ''' eFeeAmountChanged warning offers Update, which recomputes them through ValidateGridex. With
    ''' no splits, the fee is only compared with the business amount, and only when that box is in
    ''' use.
    ''' </summary>
    Private Function FeeChangeRecalculations()
        CalculateTotalThirdPartyFeesFromGridex()
        CalculateCompanyLessThirdParty()
        If InternalSplitsDataTable.Rows.Count > 0 Or ThirdPartySplitsDataTable.Rows.Count > 0 Then
            SetErrorMessage(eValidationErrors.eFeeAmountChanged)
        Else
            If txtBusinessAmount.Enabled = True And txtGrossCompanyFeeAmount.Value > txtBusinessAmount.Value Then
                SetErrorMessage(eValidationErrors.eFeeAmountExceedsBusinessAmount)
            Else
                SetErrorMessage(eValidationErrors.eNone)
            End If
        End If
    End Function

    ''' <summary>
    ''' Turns each percent-entered third-party row into an amount of the gross fee, so 15% of 8000
    ''' gives 1200. Amount-entered rows are left as they are, and any such row makes the result
    ''' False.
    ''' </summary>
    Private Function RecalculateThirdPartyDollarAmounts() As Boolean
        Dim Success As Boolean = True
        Dim row As DataRow
        Dim i As Integer

        For i = 0 To ThirdPartySplitsDataTable.Rows.Count - 1
            row = ThirdPartySplitsDataTable.Rows(i)
            If row("Hidden_EnteredValue") = eEnteredValueTypes.ePercent Then
                row("$ Amount") = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(row("Percent"))) * txtGrossCompanyFeeAmount.Value * 0.01
            Else
                Success = False
            End If
            row = Nothing
        Next

        Return Success

    End Function

    ''' <summary>
    ''' Same as the third-party version, but the base is the company-less-third-party total box, so
    ''' that box must already hold the current remainder.
    ''' </summary>
    Private Function RecalculateInternalDollarAmounts() As Boolean
        Dim Success As Boolean = True
        Dim row As DataRow
        Dim i As Integer

        For i = 0 To InternalSplitsDataTable.Rows.Count - 1
            row = InternalSplitsDataTable.Rows(i)
            If row("Hidden_EnteredValue") = eEnteredValueTypes.ePercent Then
                row("$ Amount") = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(row("Percent"))) * txtTotalCompanyLessThirdParty.Value * 0.01
            Else
                Success = False
            End If
            row = Nothing
        Next

        Return Success

    End Function
    ''' <summary>
    ''' Fee = percent × business amount / 100, so 2.5% of 400000 gives 10000. Writing Text raises
    ''' the amount box's ValueChanged, which skips user-entry handling while the percent box is
    ''' active or CodeCall is set.
    ''' </summary>
    Private Sub CalculateFeeAmountFromPercent()
        Dim tFeePercent As Double
        Dim tBusinessAmount As Double
        tFeePercent = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(txtGrossCompanyFeePercent.Value))
        tBusinessAmount = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(txtBusinessAmount.Value))
        txtGrossCompanyFeeAmount.Text = CStr((tFeePercent * tBusinessAmount) * 0.01)
    End Sub

    ''' <summary>
    ''' Percent = fee / business amount × 100, so 10000 of 400000 gives 2.5. With a business amount
    ''' of 0 the Double division gives infinity or NaN rather than raising an error.
    ''' </summary>
    Private Sub CalculateFeePercentFromAmount()
        Dim tFeeAmount As Double
        Dim tBusinessAmount As Double
        tFeeAmount = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(txtGrossCompanyFeeAmount.Value))
        tBusinessAmount = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(txtBusinessAmount.Value))
        txtGrossCompanyFeePercent.Text = CStr((tFeeAmount / tBusinessAmount) * 100)
    End Sub
    ''' <summary>
    ''' Sums the internal rows' $ Amount straight from the table into the broker-fee total. It runs
    ''' at load time, when PopulateGridex has given every row a number.
    ''' </summary>
    Private Sub CalculateTotalAssignedBrokerFees()
        Dim i As Integer
        Dim TotalAssignedBrokerFees As Double

        If InternalSplitsDataTable Is Nothing Then Exit Sub

        With InternalSplitsDataTable
            For i = 0 To InternalSplitsDataTable.Rows.Count - 1
                TotalAssignedBrokerFees = TotalAssignedBrokerFees + .Rows(i).Item("$ Amount")
            Next
        End With

        txtTotalBrokerFees.Text = TotalAssignedBrokerFees
    End Sub
    ''' <summary>
    ''' Same as the internal sum, for the third-party rows and the third-party total box.
    ''' </summary>
    Private Sub CalculateTotalThirdPartyFees()
        Dim i As Integer
        Dim TotalThirdPartyFees As Double

        If ThirdPartySplitsDataTable Is Nothing Then Exit Sub

        With ThirdPartySplitsDataTable
            For i = 0 To ThirdPartySplitsDataTable.Rows.Count - 1
                TotalThirdPartyFees = TotalThirdPartyFees + .Rows(i).Item("$ Amount")
            Next
        End With

        txtTotalThirdParty.Text = TotalThirdPartyFees
    End Sub

    ''' <summary>
    ''' Sums the third-party amounts as the grid displays them, so edits already shown in the grid
    ''' count. With no rows it exits early and the total box keeps its previous value.
    ''' </summary>
    Private Sub CalculateTotalThirdPartyFeesFromGridex()
        'Sum gridex column
        Dim i As Integer
        Dim TotalThirdPartyFees As Double

        'Exit if there are no rows
        If gxThirdPartySplits.RowCount <= 0 Then Exit Sub

        'Cycle through rows
        For i = 0 To gxThirdPartySplits.RowCount - 1
            'Sum totals
            TotalThirdPartyFees = TotalThirdPartyFees + Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(gxThirdPartySplits.GetRow(i).Cells("$ Amount").Text) & "")
        Next

        'Place result in Total field
        txtTotalThirdParty.Text = TotalThirdPartyFees
    End Sub

    'Function to calculate the subtotal available after third party splits are subtracted from Company fee
    Private Sub CalculateCompanyLessThirdParty()
        Dim CompanyFees As Double
        Dim ThirdPartyFeesAssigned As Double

        ' Relies on txtTotalThirdParty being current, so callers compute a third-party total
        ' first; a 10000 fee less 1500 gives 8500, the base for internal splits.
        CompanyFees = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(txtGrossCompanyFeeAmount.Value))
        ThirdPartyFeesAssigned = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(txtTotalThirdParty.Value))

        txtTotalCompanyLessThirdParty.Text = CompanyFees - ThirdPartyFeesAssigned
    End Sub

    'Function to calculate the gridex percent amount by dividing the given grid's row's $ amount value by a grid dependant base number
    Private Sub CalculateGridEXPercent(ByVal gx As Janus.Windows.GridEX.GridEX, Optional ByVal PercentAmount As Double = -1)
        Dim FeeAmount As Double
        Dim FeeBaseAmount As Double
        Dim Answer As Double

        'If the amount is not already provided, get the $ amount from the gridex
        If PercentAmount = -1 Then
            ' -1 means no value was supplied, so the selected row's own amount is read.
            FeeAmount = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "$ Amount", True, True)))
        Else
            FeeAmount = PercentAmount
        End If

        'Get the base fee amount we will divide by to calculate percent
        If gx.Name = "gxThirdPartySplits" Then
            FeeBaseAmount = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(txtGrossCompanyFeeAmount.Value))
        ElseIf gx.Name = "gxInternalSplits" Then
            FeeBaseAmount = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(txtTotalCompanyLessThirdParty.Text))
        End If

        'Calculate basic percentage
        Answer = (FeeAmount / FeeBaseAmount) * 100

        'Set gridex value
        Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gx, "Percent", Answer, True, False)
    End Sub

    ''' <summary>
    ''' Inverse of CalculateGridEXPercent with the same bases: amount = percent × base / 100, so 25%
    ''' of a 9000 remainder gives 2250 on an internal row. A second argument of -1 means the
    ''' selected row's percent is used.
    ''' </summary>
    Private Sub CalculateGridEXAmount(ByVal gx As Janus.Windows.GridEX.GridEX, Optional ByVal PercentAmount As Double = -1)
        Dim Percent As Double
        Dim FeeBaseAmount As Double
        Dim Answer As Double

        'If the percent is not already provided, get the percent from the gridex
        If PercentAmount = -1 Then
            Percent = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "Percent", True, True)))
        Else
            Percent = PercentAmount
        End If

        If gx.Name = "gxThirdPartySplits" Then
            FeeBaseAmount = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(txtGrossCompanyFeeAmount.Value))
        ElseIf gx.Name = "gxInternalSplits" Then
            FeeBaseAmount = Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(txtTotalCompanyLessThirdParty.Value))
        End If

        Answer = (Percent * FeeBaseAmount) * 0.01

        Global.TalneVio.Global.Functions.GridEx.SetSelectedCellValue(gx, "$ Amount", Answer, True, False)
    End Sub

    ''' <summary>
    ''' Recomputes every split from the side its row marks as entered, and rebuilds the five running
    ''' totals from zero. Third-party rows go first because their sum fixes the remainder the
    ''' internal rows are based on. Example: with a 10000 fee, a third-party row at 10% gets 1000,
    ''' leaving 9000, and an internal row entered as 4500 gets 50%.
    ''' </summary>
    Private Function UpdateGridexAmounts(Optional ByVal SelectedGridexName As String = "") As Boolean
        'Recalculate dollar amounts for gridex percents entered, and percents for gridex dollar amounts entered

        Dim Success As Boolean = True
        Dim i As Integer
        Dim AmoutToConsider As Decimal
        Dim PercentToConsider As Decimal

        tempTotalThirdPartyAmount = 0
        tempTotalThirdPartyPercents = 0
        tempTotalCompanyLessThirdPartyAmount = 0
        tempTotalCompanyLessThirdPartyAmountsAssigned = 0
        tempTotalCompanyLessThirdPartyPercents = 0

        'Cycle through gridex rows for Third Party grid
        For i = 0 To ThirdPartySplitsDataTable.Rows.Count - 1

            'If no value is entered in $ Amount, assume the percent was entered
            If IsDBNull(ThirdPartySplitsDataTable.Rows(i)("$ Amount")) And ThirdPartySplitsDataTable.Rows(i)("Hidden_EnteredValue") = eEnteredValueTypes.eAmount Then
                ' A marker pointing at an empty column is switched to the other side, so a row
                ' holding only a percent is treated as percent-entered. When both columns are
                ' empty the two checks switch it twice, ending on amount.
                ThirdPartySplitsDataTable.Rows(i)("Hidden_EnteredValue") = eEnteredValueTypes.ePercent
            End If
            'If no value is entered in Percent, assume the amount was entered
            If IsDBNull(ThirdPartySplitsDataTable.Rows(i)("Percent")) And ThirdPartySplitsDataTable.Rows(i)("Hidden_EnteredValue") = eEnteredValueTypes.ePercent Then
                ThirdPartySplitsDataTable.Rows(i)("Hidden_EnteredValue") = eEnteredValueTypes.eAmount
            End If

            'If percent-based entry, update dollar amounts from percent
            If ThirdPartySplitsDataTable.Rows(i)("Hidden_EnteredValue") = eEnteredValueTypes.ePercent Then
                PercentToConsider = Val(ThirdPartySplitsDataTable.Rows(i)("Percent") & "")
                ThirdPartySplitsDataTable.Rows(i)("$ Amount") = PercentToConsider * 0.01 * Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(txtGrossCompanyFeeAmount.Value))

            ElseIf ThirdPartySplitsDataTable.Rows(i)("Hidden_EnteredValue") = eEnteredValueTypes.eAmount Then
                'If amount-based entry, update percent amounts from dollar amount
                AmoutToConsider = Val(ThirdPartySplitsDataTable.Rows(i)("$ Amount") & "")
                ' A percent-entered 12% of a 10000 fee writes 1200, and an amount-entered 1200
                ' writes 12, so each row stays consistent with the fee.
                ThirdPartySplitsDataTable.Rows(i)("Percent") = (AmoutToConsider / txtGrossCompanyFeeAmount.Value) * 100
            End If

            'Increment the temporary total amounts and temporary total percents
            tempTotalThirdPartyAmount = tempTotalThirdPartyAmount + Val(ThirdPartySplitsDataTable.Rows(i)("$ Amount") & "")
            tempTotalThirdPartyPercents = tempTotalThirdPartyPercents + Val(ThirdPartySplitsDataTable.Rows(i)("Percent") & "")

        Next

        'Company fee less the third party fees; this is the base for the internal splits and is used to update the textboxes and test for validation errors
        tempTotalCompanyLessThirdPartyAmount = txtGrossCompanyFeeAmount.Value - tempTotalThirdPartyAmount

        'Cycle through gridex rows for Internal Splits grid
        For i = 0 To InternalSplitsDataTable.Rows.Count - 1

            'If no value is entered in $ Amount, assume the percent was entered
            If IsDBNull(InternalSplitsDataTable.Rows(i)("$ Amount")) And InternalSplitsDataTable.Rows(i)("Hidden_EnteredValue") = eEnteredValueTypes.eAmount Then
                InternalSplitsDataTable.Rows(i)("Hidden_EnteredValue") = eEnteredValueTypes.ePercent
            End If
            'If no value is entered in Percent, assume the amount was entered
            If IsDBNull(InternalSplitsDataTable.Rows(i)("Percent")) And InternalSplitsDataTable.Rows(i)("Hidden_EnteredValue") = eEnteredValueTypes.ePercent Then
                InternalSplitsDataTable.Rows(i)("Hidden_EnteredValue") = eEnteredValueTypes.eAmount
            End If

            'If percent-based entry, update dollar amounts from percent
            If InternalSplitsDataTable.Rows(i)("Hidden_EnteredValue") = eEnteredValueTypes.ePercent Then

                ' Internal shares are taken of the remainder computed just above from this pass's
                ' third-party amounts, not of the total box, so both grids agree within one call.
                PercentToConsider = Val(InternalSplitsDataTable.Rows(i)("Percent") & "")
                InternalSplitsDataTable.Rows(i)("$ Amount") = PercentToConsider * 0.01 * Val(Global.TalneVio.Global.Functions.DataFormat.GetOnlyNumbersAndDecimal(tempTotalCompanyLessThirdPartyAmount))

            ElseIf InternalSplitsDataTable.Rows(i)("Hidden_EnteredValue") = eEnteredValueTypes.eAmount Then
                'If amount-based entry, update percent amounts from dollar amount
                AmoutToConsider = Val(InternalSplitsDataTable.Rows(i)("$ Amount") & "")
                InternalSplitsDataTable.Rows(i)("Percent") = (AmoutToConsider / tempTotalCompanyLessThirdPartyAmount) * 100
            End If

            'Increment the temporary total amounts and temporary total percents
            tempTotalCompanyLessThirdPartyAmountsAssigned = tempTotalCompanyLessThirdPartyAmountsAssigned + Val(InternalSplitsDataTable.Rows(i)("$ Amount") & "")
            tempTotalCompanyLessThirdPartyPercents = tempTotalCompanyLessThirdPartyPercents + Val(InternalSplitsDataTable.Rows(i)("Percent") & "")

        Next


    End Function

#End Region


    ''' <summary>
    ''' Creates an individual contact from the typed text, trimmed and in proper case, and returns
    ''' its key; blank text returns 0 without creating anything. Both value lists are then reloaded,
    ''' the internal one again limited to salespeople, so the new key shows as a name. Both grids
    ''' are re-masked, and the caller writes the returned key into the Name cell.
    ''' </summary>
    Private Function QuickAddContact(ByVal ContactName As String, Optional ByVal MakeSalesperson As Boolean = False) As Integer

        Dim dt As DataTable
        Dim AddressBook As New SRBusinessLogic.SRBLAddressBook

        Dim NewContactUC As Integer

        ContactName = Trim(StrConv(ContactName, VbStrConv.ProperCase))

        If ContactName <> "" Then

            'Add Contact
            If MakeSalesperson = True Then
                NewContactUC = Global.TalneVio.Global.Functions.Contact.QuickAddContact( _
                                        ContactName, FenriLio.Enums.eABookClassTypes.eSalesperson, FenriLio.Enums.eABookEntityTypes.eIndividual)
            Else
                NewContactUC = Global.TalneVio.Global.Functions.Contact.QuickAddContact( _
                                        ContactName, FenriLio.Enums.eABookClassTypes.eNone, FenriLio.Enums.eABookEntityTypes.eIndividual)
            End If

            'Populate Data Table
            dt = AddressBook.GetContactsForUser( _
                                                    Global.FenriLio.PublicVariables.CurrentUserID, _
                                                    Global.ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                                                    Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                                                    Global.FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", _
                                                    "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, _
                                                    0, "", "")

            'Refresh the grid
            Global.TalneVio.Global.Functions.GridEx.FillGridExValueListWithDataTable(gxThirdPartySplits, dt, "Name", True, False)

            'Populate Data Table
            dt = AddressBook.GetContactsForUser( _
                                                    Global.FenriLio.PublicVariables.CurrentUserID, _
                                                    Global.ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                                                    Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                                                    Global.FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", _
                                                    "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, _
                                                    FenriLio.Enums.eABookClassTypes.eSalesperson, "", "")
            'Refresh the grid
            Global.TalneVio.Global.Functions.GridEx.FillGridExValueListWithDataTable(gxInternalSplits, dt, "Name", True, False)

            'Make sure Restricted contacts are displayed correctly
            Me.SetMaskedContactEntries(Me.gxThirdPartySplits, "Name")
            Me.SetMaskedContactEntries(Me.gxInternalSplits, "Name")

            gxInternalSplits.Refresh()
            gxThirdPartySplits.Refresh()

            Return NewContactUC
        End If
    End Function

#Region "Update Object Code"
    ''' <summary>
    ''' Rebuilds CommissionDetailsCollection from both grids, third-party rows first. Only the grid
    ''' named in SelectedGridExName gets the supplied percent or amount on its selected row, and
    ''' only that grid adds a detail for a pending new row.
    ''' </summary>
    Private Function GetDetailsCollection(Optional ByVal PercentValue As Decimal = -1, Optional ByVal AmountValue As Decimal = -1, Optional ByVal SelectedGridExName As String = "")

        CommissionDetailsCollection.Clear()

        GetDetailsCollectionFromGridex(gxThirdPartySplits, PercentValue, AmountValue, IIf(SelectedGridExName = "gxThirdPartySplits", True, False))

        GetDetailsCollectionFromGridex(gxInternalSplits, PercentValue, AmountValue, IIf(SelectedGridExName = "gxInternalSplits", True, False))

    End Function

    ''' <summary>
    ''' Builds one detail per grid row, with the breakdown and percent types fixed by the grid name,
    ''' and reads percent, amount, entered side and notes from the cell texts. On the selected row
    ''' of the selected grid, a PercentValue or AmountValue other than -1 replaces the cell. If that
    ''' grid's current row is new and uncommitted, it is added as an extra detail read from the
    ''' selected cells. Contact and detail keys are not filled in.
    ''' </summary>
    Private Function GetDetailsCollectionFromGridex(ByVal gx As Janus.Windows.GridEX.GridEX, Optional ByVal PercentValue As Decimal = -1, Optional ByVal AmountValue As Decimal = -1, Optional ByVal gxSelected As Boolean = False)

        Dim RowType As Janus.Windows.GridEX.RowType
        Dim SelectedRowNumber As Integer

        If gxSelected = True Then
            RowType = Global.TalneVio.Global.Functions.GridEx.GetSelectedRowType(gx)
            SelectedRowNumber = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellRowNum(gx)
        Else
            SelectedRowNumber = -1
        End If

        Dim i As Integer
        Dim tempdetailobj As ZallaLix.clsCommissionDetails
        For i = 0 To gx.RowCount - 1
            tempdetailobj = New ZallaLix.clsCommissionDetails
            With gx.GetRow(i)

                'Variables which have a one-to-one relationship with gridex
                If gx.Name = "gxThirdPartySplits" Then
                    tempdetailobj.CommissionDetailsCommissionBreakDownTypeUC_FK = Global.FenriLio.Enums.eCommissionBreakdownTypes.eCobroker
                    tempdetailobj.CommissionDetailsCommissionPercentTypeUC_FK = Global.FenriLio.Enums.eCommissionPercentTypes.eOffTheTop
                ElseIf gx.Name = "gxInternalSplits" Then
                    tempdetailobj.CommissionDetailsCommissionBreakDownTypeUC_FK = Global.FenriLio.Enums.eCommissionBreakdownTypes.eInternalBroker
                    tempdetailobj.CommissionDetailsCommissionPercentTypeUC_FK = Global.FenriLio.Enums.eCommissionPercentTypes.eAfterThirdParty
                End If

                'If param is sent that is not set at -1, and row matches selected row, use param
                If PercentValue <> -1 And SelectedRowNumber = i Then
                    tempdetailobj.CommissionDetailsFeePercent = PercentValue
                Else
                    tempdetailobj.CommissionDetailsFeePercent = .Cells("Percent").Text
                End If

                'If param is sent that is not set at -1, and row matches selected row, use param
                If AmountValue <> -1 And SelectedRowNumber = i Then
                    tempdetailobj.CommissionDetailsFeeAmount = AmountValue
                Else
                    tempdetailobj.CommissionDetailsFeeAmount = .Cells("$ Amount").Text
                End If

                tempdetailobj.CommissionDetailsEnteredValue = .Cells("Hidden_EnteredValue").Text

                tempdetailobj.CommissionDetailsNotes = .Cells("Notes").Text
            End With
            CommissionDetailsCollection.Add(tempdetailobj)
        Next

        'In case an added row is present
        If gxSelected = True And RowType = Janus.Windows.GridEX.RowType.NewRecord Then
            tempdetailobj = New ZallaLix.clsCommissionDetails
            If gx.Name = "gxThirdPartySplits" Then
                tempdetailobj.CommissionDetailsCommissionBreakDownTypeUC_FK = Global.FenriLio.Enums.eCommissionBreakdownTypes.eCobroker
                tempdetailobj.CommissionDetailsCommissionPercentTypeUC_FK = Global.FenriLio.Enums.eCommissionPercentTypes.eOffTheTop
            ElseIf gx.Name = "gxInternalSplits" Then
                tempdetailobj.CommissionDetailsCommissionBreakDownTypeUC_FK = Global.FenriLio.Enums.eCommissionBreakdownTypes.eInternalBroker
                tempdetailobj.CommissionDetailsCommissionPercentTypeUC_FK = Global.FenriLio.Enums.eCommissionPercentTypes.eAfterThirdParty
            End If

            'If param is sent that is not set at -1, use param
            If AmountValue = -1 Then
                tempdetailobj.CommissionDetailsFeeAmount = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "$ Amount", True, True)
            Else
                tempdetailobj.CommissionDetailsFeeAmount = AmountValue
            End If

            'If param is sent that is not set at -1, use param
            If PercentValue = -1 Then
                tempdetailobj.CommissionDetailsFeePercent = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "Percent", True, True)
            Else
                tempdetailobj.CommissionDetailsFeePercent = PercentValue
            End If

            tempdetailobj.CommissionDetailsEnteredValue = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "Hidden_EnteredValue", True, True)
            tempdetailobj.CommissionDetailsNotes = Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "Notes", True, True)

            CommissionDetailsCollection.Add(tempdetailobj)
        End If

    End Function

#End Region

#Region "Gridex MASK"

    ''' <summary>
    ''' Bolds the fee box that holds the user's entry and shows the derived one in regular weight;
    ''' any other value, such as the 0 a new form starts with, leaves both fonts unchanged.
    ''' </summary>
    Private Function SetModeTextBox() As Object
        If UserEnteredFeeValue = eEnteredValueTypes.eAmount Then
            txtGrossCompanyFeeAmount.Font = New Font(txtGrossCompanyFeeAmount.Font, FontStyle.Bold)
            txtGrossCompanyFeePercent.Font = New Font(txtGrossCompanyFeePercent.Font, FontStyle.Regular)
        ElseIf UserEnteredFeeValue = eEnteredValueTypes.ePercent Then
            txtGrossCompanyFeePercent.Font = New Font(txtGrossCompanyFeePercent.Font, FontStyle.Bold)
            txtGrossCompanyFeeAmount.Font = New Font(txtGrossCompanyFeePercent.Font, FontStyle.Regular)
        End If
    End Function

    ''' <summary>
    ''' Keeps ErrorMessage, the warning label and the Update button in step. Only
    ''' eBusinessAmountChanged and eFeeAmountChanged show the button, matching the two cases
    ''' cmdUpdate_Click handles. The business-amount wording follows TableUC, and for any other
    ''' table the label keeps its previous text.
    ''' </summary>
    Private Function SetErrorMessage(ByVal CurrentErrorMessage As eValidationErrors)

        ErrorMessage = CurrentErrorMessage
        Dim UpdateButtonVisibility As Boolean = False

        'Clear Error Message from label
        If ErrorMessage = eValidationErrors.eNone Then
            lblWarning.Text = ""
            lblWarning.Visible = False
            cmdUpdate.Visible = False
            cmdUpdate.Enabled = False
            Exit Function
        Else

            'Set Warning message and determine update button visibility
            Select Case ErrorMessage
                Case eValidationErrors.eBusinessAmountChanged
                    If TableUC = FenriLio.Enums.eTables.eBidTable Then
                        lblWarning.Text = "The bid amount has changed since you have entered this commission.  Press the button if you'd like to update the commission information."
                    ElseIf TableUC = FenriLio.Enums.eTables.eLeaseTable Then
                        lblWarning.Text = "The offer amount has changed since you have entered this commission.  Press the button if you'd like to update the commission information."
                    ElseIf TableUC = FenriLio.Enums.eTables.eQuoteTable Then
                        lblWarning.Text = "The quote amount has changed since you have entered this commission.  Press the button if you'd like to update the commission information."
                    End If
                    UpdateButtonVisibility = True
                Case eValidationErrors.eCommissionSplitsExceedFee
                    lblWarning.Text = "Total commission splits exceed the commission amount."
                Case eValidationErrors.eInternalAmountsExceedTotal
                    lblWarning.Text = "Broker commission splits exceed the commission remaining after third party splits."
                Case eValidationErrors.eInternalPercentsExceed100
                    lblWarning.Text = "Broker commission split percents exceed 100%."
                Case eValidationErrors.eThirdPartyAmountsExceedTotal
                    lblWarning.Text = "Total broker commission splits exceed the internal commission amount."
                Case eValidationErrors.eThirdPartyPercentsExceeds100
                    lblWarning.Text = "Third Party split percents exceed 100%."
                Case eValidationErrors.eFeeAmountChanged
                    lblWarning.Text = "Commission amounts not fully updated to reflect changes in commission information.  Click here to update."
                    UpdateButtonVisibility = True
                Case eValidationErrors.eFeeAmountExceedsBusinessAmount
                    If TableUC = FenriLio.Enums.eTables.eQuoteTable Then
                        lblWarning.Text = "Fee amount exceeds total loan amount"
                    ElseIf TableUC = FenriLio.Enums.eTables.eBidTable Then
                        lblWarning.Text = "Fee amount exceeds total bid amount"
                    ElseIf TableUC = FenriLio.Enums.eTables.eLeaseTable Then
                        lblWarning.Text = "Fee amount exceeds total business amount"
                    End If
            End Select

            'Set label visibility to true
            lblWarning.Visible = True
            If UpdateButtonVisibility = True Then

                cmdUpdate.Visible = True
                cmdUpdate.Enabled = True
            Else

                cmdUpdate.Visible = False
                cmdUpdate.Enabled = False
            End If

        End If

    End Function
#End Region

#Region "Delete Functions"
    ''' <summary>
    ''' After confirmation, a commission never saved (key 0 or less) is simply closed, and a stored
    ''' one is deleted through the business layer first. Closing still goes through the Closing
    ''' handler.
    ''' </summary>
    Private Function DeleteCommission()
        Dim Comm As New SRBusinessLogic.SRBLCommissions
        Dim Action As MsgBoxResult

        Action = Global.TalneVio.Global.MsgBoxes.Delete

        If Action = MsgBoxResult.Yes Then
            If CommissionUC <= 0 Then
                Me.Close()
                Me.Dispose()
            Else
                Comm.DeleteCommission(CommissionUC)
                Me.Close()
                Me.Dispose()
            End If
        End If

    End Function

    Private Sub DeleteSplitEntry(ByVal gx As Janus.Windows.GridEX.GridEX)
        Dim response As MsgBoxResult

        ' Asks first. After the delete, the grid is refetched and all splits are recomputed,
        ' because removing a third-party row raises the remainder the internal rows are based on;
        ' the form is then flagged as changed.
        response = Global.TalneVio.Global.MsgBoxes.Delete()
        If response <> MsgBoxResult.Yes Then Exit Sub

        Dim rowin As Janus.Windows.GridEX.GridEXRow
        rowin = Global.TalneVio.Global.Functions.GridEx.GetSelectedRow(gx, False)

        ' The grid row's bound data row is deleted, whatever its position in the table of
        ' either split grid.
        DirectCast(rowin.DataRow, DataRowView).Row.Delete()
        gx.Refetch()
        ValidateGridex()
        Activate_Save()

    End Sub
#End Region

#Region "Gridex Style Functions"
    ''' <summary>
    ''' Same bolding as SetModeGridex, but for the selected row only: the side marked in
    ''' Hidden_EnteredValue is bold and the derived side regular.
    ''' </summary>
    Private Function SetModeGridExCell(ByVal gx As Janus.Windows.GridEX.GridEX)

        If Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "Hidden_EnteredValue", True, True) = eEnteredValueTypes.eAmount Then
            Global.TalneVio.Global.Functions.GridEx.SetSelectedCellBold(gx, "$ Amount", True, True)
            Global.TalneVio.Global.Functions.GridEx.SetSelectedCellBold(gx, "Percent", True, False)
        ElseIf Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gx, "Hidden_EnteredValue", True, True) = eEnteredValueTypes.ePercent Then
            Global.TalneVio.Global.Functions.GridEx.SetSelectedCellBold(gx, "$ Amount", True, False)
            Global.TalneVio.Global.Functions.GridEx.SetSelectedCellBold(gx, "Percent", True, True)
        End If

    End Function

    ''' <summary>
    ''' For each row, bolds the column the user typed and unbolds the derived one, so the grid shows
    ''' which value is fixed. The cell text is compared with the enum as a number, so 1 means amount
    ''' and 2 means percent; rows with any other marker keep their style.
    ''' </summary>
    Private Function SetModeGridex(ByVal gx As Janus.Windows.GridEX.GridEX)
        Dim FormatStyle As Janus.Windows.GridEX.GridEXFormatStyle
        Dim i As Integer
        For i = 0 To gx.RowCount - 1
            If gx.GetRow(i).Cells("Hidden_EnteredValue").Text = eEnteredValueTypes.eAmount Then
                FormatStyle = New GridEXFormatStyle
                FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
                gx.GetRow(i).Cells("$ Amount").FormatStyle = FormatStyle
                FormatStyle = New GridEXFormatStyle
                FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
                gx.GetRow(i).Cells("Percent").FormatStyle = FormatStyle
            ElseIf gx.GetRow(i).Cells("Hidden_EnteredValue").Text = eEnteredValueTypes.ePercent Then
                FormatStyle = New GridEXFormatStyle
                FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
                gx.GetRow(i).Cells("$ Amount").FormatStyle = FormatStyle
                FormatStyle = New GridEXFormatStyle
                FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
                gx.GetRow(i).Cells("Percent").FormatStyle = FormatStyle
            End If
        Next
    End Function

#End Region

End Class
