' Loads the current lender search profile into this screen's notes box, grids, check boxes, text
' boxes and combos. When there is no profile, the screen is cleared. Otherwise the state and
' property-type grids are filled first, then the profile's runtime type picks either the
' commercial short-term/permanent fields or the residential conforming/non-conforming fields. Each
' grid is filled from a SQL string whose id list comes from a comma-separated profile field.
' SafeIdList reduces that field to whole numbers, and an empty field becomes "= -1" instead of an
' empty IN list.
Imports ZallaLix

Partial Public Class CPReverseSearchLenderDataControl
	Inherits CPReverseSearchDataControl

#Region " Declarations "

#End Region

#Region " Public Methods "

	Public Overrides Sub FillProfileSearch()
		' Return straight after ClearInfo is required, because every later line dereferences
		' Profile.
		If (Profile Is Nothing) Then ClearInfo() : Return

		' Concatenating with "" turns a Nothing value into an empty string, so the text box never
		' receives Nothing; the same idiom is used for every field below.
		txtNotes.Text = Profile.ABookProfileNotes & ""

		Dim sSQL As String
		Dim cboDataBinder As SRCustomControls.SRUIComboBox

#Region " States "
		' The derived table counts, for each state, the profiles with class type 4 and the current
		' DealTypeViewUC whose ABookProfileStates list contains that state. Both sides are wrapped
		' in commas so only whole ids match: state 5 finds ",5," inside ",15,5,", but state 1 does
		' not. The LEFT JOIN keeps states with no match, leaving Num null. ORDER BY 2 sorts by the
		' Display text.
		sSQL = "SELECT StateUC AS HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') AS Display, TempCount.Num " & _
		  "FROM tblState LEFT OUTER JOIN (SELECT StateUC AS UC, COUNT(*) AS Num FROM tblState CROSS JOIN " & _
		  "tblABookProfile WHERE (CHARINDEX(',' + CAST(StateUC AS varchar(50)) + ',', ',' + " & _
		  "ABookProfileStates + ',') > 0  AND ABookProfileClassTypeUC_FK = " & 4 & " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & _
		  ") GROUP BY StateUC) TempCount ON StateUC = TempCount.UC WHERE StateUC " & _
		  IIf(Profile.ABookProfileStates = "", "= -1", "IN (" & SafeIdList(Profile.ABookProfileStates) & ")") & _
		  " ORDER BY 2"

		TalneVio.[Global].Functions.GridEx.FillGridExWithSql(gexStates, sSQL, False, True, True, False, True, False, False, False, False)

		' Columns are sized after the fill so their widths reflect the rows just loaded.
		gexStates.AutoSizeColumns()

#End Region

#Region " Property Types "

		' Uses the same comma-wrapped CHARINDEX count as the states query, applied to
		' ABookProfilePropertyTypes and property classifications.
		sSQL = "SELECT PropertyClassificationUC AS HiddenUC, PropertyClassificationType AS Display, TempCount.Num " & _
		   "FROM tblPropertyClassification LEFT OUTER JOIN (SELECT PropertyClassificationUC AS UC, COUNT(*) AS Num FROM " & _
		   "tblPropertyClassification CROSS JOIN tblABookProfile WHERE (CHARINDEX(',' + CAST(PropertyClassificationUC AS varchar(50)) + ',', ',' + " & _
		   "ABookProfilePropertyTypes + ',') > 0 AND ABookProfileClassTypeUC_FK = " & 4 & _
		   " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & _
		   ") GROUP BY PropertyClassificationUC) TempCount ON PropertyClassificationUC = TempCount.UC WHERE PropertyClassificationUC " & _
		   IIf(Profile.ABookProfilePropertyTypes = "", "= -1", "IN (" & SafeIdList(Profile.ABookProfilePropertyTypes) & ")") & _
		   " ORDER BY 2"

		TalneVio.[Global].Functions.GridEx.FillGridExWithSql(gexPropertyTypes, sSQL, False, True, True, False, True, False, False, False, False)

		gexPropertyTypes.AutoSizeColumns()

#End Region

#Region " Commercial "

		' A profile that is neither the commercial nor the residential subtype gets only the notes
		' and the two shared grids filled.
		If (TypeOf Profile Is clsAddressBookSearchProfileLenderCommercial) Then
			Dim oSearchProfile As clsAddressBookSearchProfileLenderCommercial = CType(Profile, clsAddressBookSearchProfileLenderCommercial)

			chkShortTerm.Checked = Global.TalneVio.[Global].Functions.Misc.GetBooleanFromString(oSearchProfile.DoesShortTerm)
			txtShortTermLoanAmount.Text = oSearchProfile.ShortTermLoanAmount & ""
			txtShortTermInterestRate.Text = oSearchProfile.ShortTermInterestRate & ""
			txtShortTermSpreadRate.Text = oSearchProfile.ShortTermSpreadRate & ""
			txtShortTermTerm.Text = oSearchProfile.ShortTermTerm & ""

			' A stored amortization of "0" is displayed as "I/O"; any other value is shown
			' unchanged.
			If (oSearchProfile.ShortTermAmortization = "0") Then
				cmbShortTermAmort.Text = "I/O"
			Else
				cmbShortTermAmort.Text = oSearchProfile.ShortTermAmortization & ""
			End If

			' Unlike the state and property-type grids, the index grids carry no usage count; they
			' simply list the chosen indexes by name.
			sSQL = "SELECT LookupLenderIndexUC as HiddenUC, LookupLenderIndexName as Display FROM tblLookupLenderIndex WHERE " & _
			  "LookupLenderIndexUC " & IIf(oSearchProfile.ShortTermIndexes = "", "= -1", " IN (" & SafeIdList(oSearchProfile.ShortTermIndexes) & ")") & _
			  " ORDER BY LookupLenderIndexName"

			TalneVio.[Global].Functions.GridEx.FillGridExWithSql(gexShortTermIndexes, sSQL, False, True, True, False, True, False, False, False, False)

			chkPermanent.Checked = Global.TalneVio.[Global].Functions.Misc.GetBooleanFromString(oSearchProfile.DoesPermanent)
			txtPermanentLoanAmount.Text = oSearchProfile.PermanentLoanAmount & ""
			txtPermanentInterestRate.Text = oSearchProfile.PermanentInterestRate & ""
			txtPermanentSpreadRate.Text = oSearchProfile.PermanentSpreadRate & ""
			txtPermanentTerm.Text = oSearchProfile.PermanentTerm & ""

			If (oSearchProfile.PermanentAmortization = "0") Then
				cmbPermanentAmort.Text = "I/O"
			Else
				cmbPermanentAmort.Text = oSearchProfile.PermanentAmortization & ""
			End If

			' This is the same query as the short-term indexes, but it reads the PermanentIndexes
			' list.
			sSQL = "SELECT LookupLenderIndexUC as HiddenUC, LookupLenderIndexName as Display FROM tblLookupLenderIndex WHERE " & _
			"LookupLenderIndexUC " & IIf(oSearchProfile.PermanentIndexes = "", "= -1", " IN (" & SafeIdList(oSearchProfile.PermanentIndexes) & ")") & _
			" ORDER BY LookupLenderIndexName"

			TalneVio.[Global].Functions.GridEx.FillGridExWithSql(gexPermanentIndexes, sSQL, False, True, True, False, True, False, False, False, False)

#End Region

		ElseIf (TypeOf Profile Is clsAddressBookSearchProfileLenderResidential) Then
			Dim oSearchProfile As clsAddressBookSearchProfileLenderResidential = CType(Profile, clsAddressBookSearchProfileLenderResidential)

#Region " Conforming "
			chkConforming.Checked = Global.TalneVio.[Global].Functions.Misc.GetBooleanFromString(oSearchProfile.DoesConforming)
			' The combo is copied into a local variable, passed to SetComboSelectionValue, and the
			' local is then assigned back to the control field.
			cboDataBinder = cmbConformingDocs
			Global.TalneVio.[Global].Functions.ComboBox.SetComboSelectionValue(cboDataBinder, oSearchProfile.ConformingDocsUC_FK & "")
			cmbConformingDocs = cboDataBinder
			txtConformingLTV.Text = oSearchProfile.ConformingLTV & ""
			txtConformingLTVCap.Text = oSearchProfile.ConformingLTVCap & ""
			txtConformingMaxCombinedLTV.Text = oSearchProfile.ConformingCombinedLTV & ""
			txtConformingMaxCombinedLTVCap.Text = oSearchProfile.ConformingCombinedLTVCap & ""
			txtConformingCreditScore.Text = oSearchProfile.ConformingCreditScore & ""
			txtConformingDebtToIncomeRatio.Text = oSearchProfile.ConformingDebtToIncomeRatio & ""

			' Loan terms are listed by name and filtered to the profile's ConformingLoanTerms ids.
			sSQL = "SELECT LookupLenderLoanTermUC as HiddenUC, LookupLenderLoanTermName as Display FROM tblLookupLenderLoanTerm WHERE " & _
		   "LookupLenderLoanTermUC " & IIf(oSearchProfile.ConformingLoanTerms = "", "= -1", " IN (" & SafeIdList(oSearchProfile.ConformingLoanTerms) & ")") & _
		   " ORDER BY LookupLenderLoanTermName"

			TalneVio.[Global].Functions.GridEx.FillGridExWithSql(gexConformingLoanTerms, sSQL, False, True, True, False, True, False, False, False, False)

#End Region

#Region " Non-Conforming "
			' This region mirrors the conforming section field for field, using the NonConforming
			' properties and controls.
			chkNonConforming.Checked = Global.TalneVio.[Global].Functions.Misc.GetBooleanFromString(oSearchProfile.DoesNonConforming)
			cboDataBinder = cmbNonConformingDocs
			Global.TalneVio.[Global].Functions.ComboBox.SetComboSelectionValue(cboDataBinder, oSearchProfile.NonConformingDocsUC_FK & "")
			cmbNonConformingDocs = cboDataBinder
			txtNonConformingLTV.Text = oSearchProfile.NonConformingLTV & ""
			txtNonConformingLTVCap.Text = oSearchProfile.NonConformingLTVCap & ""
			txtNonConformingMaxCombinedLTV.Text = oSearchProfile.NonConformingCombinedLTV & ""
			txtNonConformingMaxCombinedLTVCap.Text = oSearchProfile.NonConformingCombinedLTVCap & ""
			txtNonConformingCreditScore.Text = oSearchProfile.NonConformingCreditScore & ""
			txtNonConformingDebtToIncomeRatio.Text = oSearchProfile.NonConformingDebtToIncomeRatio & ""

			sSQL = "SELECT LookupLenderLoanTermUC as HiddenUC, LookupLenderLoanTermName as Display FROM tblLookupLenderLoanTerm WHERE " & _
		   "LookupLenderLoanTermUC " & IIf(oSearchProfile.NonConformingLoanTerms = "", "= -1", " IN (" & SafeIdList(oSearchProfile.NonConformingLoanTerms) & ")") & _
		   " ORDER BY LookupLenderLoanTermName"

			TalneVio.[Global].Functions.GridEx.FillGridExWithSql(gexNonConformingLoanTerms, sSQL, False, True, True, False, True, False, False, False, False)

#End Region

		End If
	End Sub

#End Region

#Region " Private Methods "

	' Rebuilds a comma-separated list of ids from whole numbers only.
	Private Shared Function SafeIdList(ByVal sList As String) As String
		Dim sIds As New List(Of String)
		Dim lId As Long

		' Appending "" makes a Nothing list split into one empty element, which then fails to
		' parse and is skipped.
		For Each sPart As String In (sList & "").Split(","c)
			' Invariant culture with NumberStyles.Integer accepts a surrounding-space-trimmed,
			' optionally signed whole number. Any other part is dropped, so " 3, x,7 " yields
			' "3,7".
			If Long.TryParse(sPart.Trim(), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, lId) Then
				' Re-formatting the parsed value normalizes its text, so "+07" is written as "7".
				sIds.Add(lId.ToString(Globalization.CultureInfo.InvariantCulture))
			End If
		Next

		' When no part parses, returning "-1" keeps the caller's "IN (...)" clause valid SQL
		' instead of an empty "IN ()".
		If sIds.Count = 0 Then Return "-1"
		Return String.Join(",", sIds)
	End Function

#End Region
End Class
