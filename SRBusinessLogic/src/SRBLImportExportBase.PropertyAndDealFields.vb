' Turns a named export field into display text for one property or one deal. GetPropertyField and
' GetDealField each take a field name. A name starting with "**" is treated as a custom attribute
' and read through GetCustomAttributeValue against the property or deal table. Any other name is
' matched against a fixed Select Case list that reads a stored value, resolves a key through a
' lookup helper, or runs a Calculate helper. Financial values are formatted as currency or
' percentages here, and an unknown name fills errmsg and returns Nothing rather than throwing.
Imports FenriLio.Enums
Imports ZallaLix
Partial Public Class SRBLImportExportBase

#Region "Property Fields"

    ''' <summary>
    ''' Returns the text for one property field. The name is matched exactly as passed: GetDealField
    ''' lower-cases its name first, but this method does not. The financial cases read
    ''' prop.PropertyFinancial with no null check, so that object must be present before any of
    ''' those names is requested.
    ''' </summary>
    Private Function GetPropertyField(ByVal prop As clsProperty, ByVal srfieldname As String, ByRef errmsg As String) As String
        ' Left unassigned when a financial case finds an empty value, so those fields come back as
        ' Nothing rather than as a formatted zero.
        Dim ret As String

        ' If this is a custom field, get the info here
        If Left(srfieldname, 2) = "**" Then
            ' Drops the two-character marker, so "**Parking" becomes "Parking". A bare "**" passes
            ' an empty name to the attribute lookup.
            srfieldname = Right(srfieldname, Len(srfieldname) - 2)
            ' Custom attributes are keyed by the property table and this property's PropertyUC,
            ' not by any stored column.
            ret = GetCustomAttributeValue(FenriLio.Enums.eTables.ePropertyTable, prop.PropertyUC, srfieldname)
        Else

            ' Get the value here
            Select Case srfieldname
                Case "apn"
                    ret = prop.APN
                Case "block"
                    ret = prop.PropertyBlock
                Case "borough"
                    ' Lookup-backed fields hold a foreign key on the property, and GetLookupValue
                    ' turns it into display text from the named logical lookup table.
                    ret = GetLookupValue(eLogicalLookupTables.etblBorough, prop.PropertyBoroughCode_FK)
                Case "building code"
                    ret = GetLookupValue(eLogicalLookupTables.etblBuildingCode, prop.PropertyBuildingCode_FK)
                Case "building size"
                    ret = prop.PropertyBuildingSize
                Case "city"
                    ret = prop.PropertyCity
                Case "comments"
                    ret = prop.PropertyComments
                Case "county"
                    ret = prop.PropertyCounty
                Case "description"
                    ret = prop.PropertyDescription
                Case "environmental issues"
                    ret = prop.PropertyEnviroIssues
                Case "file as name"
                    ret = prop.PropertyFileAsName
                Case "location"
                    ret = prop.PropertyLocation
                Case "lot"
                    ret = prop.PropertyLot
                Case "lot size"
                    ret = prop.PropertyLotSize
                Case "neighborhood"
                    ret = GetLookupValue(eLogicalLookupTables.etblNeighborhood, prop.PropertyNeighborhoodUC_FK)
                Case "number baths"
                    ret = prop.PropertyNumberBaths
                Case "number bedrooms"
                    ret = prop.PropertyNumberBeds
                Case "number buildings"
                    ret = prop.PropertyNumberBuildings
                Case "number commercial units"
                    ret = prop.PropertyNumberCommercialUnits
                Case "number floors"
                    ret = prop.PropertyNumberFloors
                Case "number residential units"
                    ret = prop.PropertyNumberResidentialUnits
                Case "number retail units"
                    ret = prop.PropertyNumberRetailUnits
                Case "number rooms"
                    ret = prop.PropertyNumberRooms
                Case "number square feet"
                    ret = prop.PropertySqFeet
                Case "number total units"
                    ret = prop.PropertyNumberTotalUnits
                Case "owning entity name"
                    ' A new address book object is built on every request. The owning entity key
                    ' goes through Val, so an empty or non-numeric key becomes 0 before the
                    ' file-as name is fetched.
                    ret = (New SYSATRAAddressBook("TalneVio LLC", "TalneVio")).GetABookFileAsName(Val(prop.PropertyOwningEntityABookUC_FK))
                Case "property type"
                    ret = GetLookupValue(eLogicalLookupTables.etblPropertyClassification, prop.PropertyClassificationUC_FK)
                Case "room layout"
                    ret = prop.PropertyRoomLayout
                Case "state"
                    ret = prop.PropertyState
                Case "street name"
                    ret = prop.PropertyStreetName
                Case "street number"
                    ret = prop.PropertyStreetNumber
                Case "unit line"
                    ret = prop.PropertyUnitLine
                Case "unit number"
                    ret = prop.PropertyUnitNumber
                Case "zip"
                    ret = prop.PropertyZip

                ' Each stored financial figure is formatted only when it is non-empty. Len of
                ' Nothing is 0, so a missing value leaves ret as Nothing. Currency uses zero
                ' decimals: "1250000" gives "$1,250,000" under an en-US culture.
                Case "total rental income"
                    If Len(prop.PropertyFinancial.PropertyFinancialsRentalIncome) > 0 Then
                        ret = FormatCurrency(prop.PropertyFinancial.PropertyFinancialsRentalIncome, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                Case "total other income"
                    If Len(prop.PropertyFinancial.PropertyFinancialsOtherIncome) > 0 Then
                        ret = FormatCurrency(prop.PropertyFinancial.PropertyFinancialsOtherIncome, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                ' Percentages get two decimals and a literal "%" suffix. A stored "4.5" becomes
                ' "4.50%", since the stored text already holds the percent figure and is not
                ' multiplied by 100.
                Case "vacancy percent"
                    If Len(prop.PropertyFinancial.PropertyFinancialsVacancyPercent) > 0 Then
                        ret = FormatNumber(prop.PropertyFinancial.PropertyFinancialsVacancyPercent, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "%"
                    End If

                Case "vacancy dollars"
                    If Len(prop.PropertyFinancial.PropertyFinancialsVacancyDollars) > 0 Then
                        ret = FormatCurrency(prop.PropertyFinancial.PropertyFinancialsVacancyDollars, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                ' The literal "CALCULATED" in the stored field is a sentinel. It is replaced by
                ' the helper's result before the emptiness check, so a helper that returns empty
                ' text also yields Nothing.
                Case "effective gross income"
                    Dim txt As String = prop.PropertyFinancial.PropertyFinancialsEffectiveGrossIncome
                    If prop.PropertyFinancial.PropertyFinancialsEffectiveGrossIncome = "CALCULATED" Then txt = CalculateEffectiveGrossIncome(prop)
                    If Len(txt) > 0 Then
                        ret = FormatCurrency(txt, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                Case "management expense percent"
                    If Len(prop.PropertyFinancial.PropertyFinancialsManagementExpensePercent) > 0 Then
                        ret = FormatNumber(prop.PropertyFinancial.PropertyFinancialsManagementExpensePercent, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "%"
                    End If

                Case "management expense dollars"
                    If Len(prop.PropertyFinancial.PropertyFinancialsManagementExpenseDollars) > 0 Then
                        ret = FormatCurrency(prop.PropertyFinancial.PropertyFinancialsManagementExpenseDollars, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                Case "other expenses"
                    If Len(prop.PropertyFinancial.PropertyFinancialsOtherExpenses) > 0 Then
                        ret = FormatCurrency(prop.PropertyFinancial.PropertyFinancialsOtherExpenses, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                Case "total reserve & expenses"
                    ' Follows the same sentinel rule as effective gross income, with
                    ' CalculateTotalExpenses supplying the figure.
                    Dim txt As String = prop.PropertyFinancial.PropertyFinancialsTotalExpenses
                    If prop.PropertyFinancial.PropertyFinancialsTotalExpenses = "CALCULATED" Then txt = CalculateTotalExpenses(prop)
                    If Len(txt) > 0 Then
                        ret = FormatCurrency(txt, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                Case "noi before rr"
                    If Len(prop.PropertyFinancial.PropertyFinancialsNOIBeforeRR) > 0 Then
                        ret = FormatCurrency(prop.PropertyFinancial.PropertyFinancialsNOIBeforeRR, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                Case "noi after rr"
                    If Len(prop.PropertyFinancial.PropertyFinancialsNOIAfterRR) > 0 Then
                        ret = FormatCurrency(prop.PropertyFinancial.PropertyFinancialsNOIAfterRR, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                ' With a stored value of "6.25", the result is "6.25%". With "CALCULATED",
                ' CalculateCapRate's text is formatted the same way, so it must be numeric text
                ' that FormatNumber can convert.
                Case "cap rate"
                    Dim txt As String = prop.PropertyFinancial.PropertyFinancialsCapRate
                    If prop.PropertyFinancial.PropertyFinancialsCapRate = "CALCULATED" Then txt = CalculateCapRate(prop)
                    If Len(txt) > 0 Then
                        ret = FormatNumber(txt, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "%"
                    End If

                Case "price/value"
                    Dim txt As String = prop.PropertyFinancial.PropertyFinancialsPurchasePrice
                    If prop.PropertyFinancial.PropertyFinancialsPurchasePrice = "CALCULATED" Then txt = CalculatePurchasePrice(prop)
                    If Len(txt) > 0 Then
                        ret = FormatCurrency(txt, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                ' LTV is shown as a percentage and loan amount as whole-dollar currency. Both
                ' accept the "CALCULATED" sentinel.
                Case "ltv"
                    Dim txt As String = prop.PropertyFinancial.PropertyFinancialsLTV
                    If prop.PropertyFinancial.PropertyFinancialsLTV = "CALCULATED" Then txt = CalculateLTV(prop)
                    If Len(txt) > 0 Then
                        ret = FormatNumber(txt, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "%"
                    End If

                Case "loan amount"
                    Dim txt As String = prop.PropertyFinancial.PropertyFinancialsLoanAmount
                    If prop.PropertyFinancial.PropertyFinancialsLoanAmount = "CALCULATED" Then txt = CalculateLoanAmount(prop)
                    If Len(txt) > 0 Then
                        ret = FormatCurrency(txt, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                ' Term and amortization are returned raw, with no emptiness check or number
                ' formatting.
                Case "term (months)"
                    ret = prop.PropertyFinancial.PropertyFinancialsTerm

                Case "amortization (months)"
                    ret = prop.PropertyFinancial.PropertyFinancialsAmort

                Case "interest rate"
                    If Len(prop.PropertyFinancial.PropertyFinancialsInterestRate) > 0 Then
                        ret = FormatNumber(prop.PropertyFinancial.PropertyFinancialsInterestRate, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "%"
                    End If

                ' Returned exactly as CalculateMonthlyPAndI produces it, with no extra formatting
                ' in this method.
                Case "monthly p & i"
                    ret = CalculateMonthlyPAndI(prop)

                Case "annual p & i"
                    ' The monthly figure is recomputed here and passed through
                    ' GetOnlyNumbersAndDecimal. The cleaned text, not the display string, is what
                    ' CalculateAnnualPAndI receives.
                    Dim txt As String = CalculateMonthlyPAndI(prop)
                    txt = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(txt)
                    ret = CalculateAnnualPAndI(txt)

                Case "dscr before rr"
                    Dim txt As String = CalculateMonthlyPAndI(prop)
                    txt = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(txt)
                    ret = CalculateDSCRBeforeRR(txt, prop)

                Case "dscr after rr"
                    Dim txt As String = CalculateMonthlyPAndI(prop)
                    txt = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(txt)
                    ret = CalculateDSCRAfterRR(txt, prop)

                Case "closing cost percent"
                    If Len(prop.PropertyFinancial.PropertyFinancialsROI_ClosingCostPercent) > 0 Then
                        ret = FormatNumber(prop.PropertyFinancial.PropertyFinancialsROI_ClosingCostPercent, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "%"
                    End If

                Case "closing cost dollars"
                    If Len(prop.PropertyFinancial.PropertyFinancialsROI_ClosingCostDollars) > 0 Then
                        ret = FormatCurrency(prop.PropertyFinancial.PropertyFinancialsROI_ClosingCostDollars, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                Case "purchase price"
                    If Len(prop.PropertyFinancial.PropertyFinancialsROI_PurchasePrice) > 0 Then
                        ret = FormatCurrency(prop.PropertyFinancial.PropertyFinancialsROI_PurchasePrice, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                ' Total cost and total cash investment come straight from their helpers and are
                ' not reformatted here.
                Case "total cost"
                    ret = CalculateTotalCost(prop)

                Case "roi loan amount"
                    If Len(prop.PropertyFinancial.PropertyFinancialsROI_LoanAmount) > 0 Then
                        ret = FormatCurrency(prop.PropertyFinancial.PropertyFinancialsROI_LoanAmount, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                Case "total cash investment"
                    ret = CalculateTotalCashInvestment(prop)

                Case "cash on cash"
                    ' Cash on cash combines two helper results, total cash investment and
                    ' first-year net cash return. The cleaned text is converted with Val and shown
                    ' with two decimals and "%". If cleaning leaves nothing, ret stays Nothing.
                    Dim txt As String = SRBLFinancialCalculations.CalculateCashOnCash(CalculateTotalCashInvestment(prop), CalculateNetCashReturnFirstYear(prop))
                    txt = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(txt)
                    If Len(txt) > 0 Then
                        ret = FormatNumber(Val(txt), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "%"
                    End If

                Case "roi noi after rr"
                    ' This NOI is shown as a plain number with no decimals and no currency symbol,
                    ' unlike "noi after rr", which uses FormatCurrency.
                    If Len(prop.PropertyFinancial.PropertyFinancialsROI_NOI) > 0 Then
                        ret = FormatNumber(prop.PropertyFinancial.PropertyFinancialsROI_NOI, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                Case "net cash return 1st year"
                    ret = CalculateNetCashReturnFirstYear(prop)

                Case "principal reduction"
                    ret = CalculatePrincipalReduction(prop)


                Case "total return 1st year"
                    ret = CalculateTotalCashReturnFirstYear(prop)

                Case "roi"
                    ret = CalculateROI(prop)

                Case "replacement reserve"
                    If Len(prop.PropertyFinancial.PropertyFinancialsReserveExpenses) > 0 Then
                        ret = FormatCurrency(prop.PropertyFinancial.PropertyFinancialsReserveExpenses, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If
                Case "roi annual p & i"
                    Dim txt As String = SRBLFinancialCalculations.CalculateAnnualPandI(prop.PropertyFinancial.PropertyFinancialsROI_MonthlyPI)
                    txt = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(txt)
                    If Len(txt) > 0 Then
                        ret = FormatCurrency(Val(txt), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If

                Case "address"
                    ' Trim removes the joining space when either part is empty. Street number ""
                    ' with street name "Main St" gives "Main St".
                    ret = Trim(prop.PropertyStreetNumber & " " & prop.PropertyStreetName)

                Case "csz" ' city, state, zip
                    ret = Trim(prop.PropertyCity)
                    ' A comma separator is added only when something precedes it. City "Albany",
                    ' state "" and zip "12207" give "Albany, 12207". An empty city with state "NY"
                    ' gives just "NY".
                    If Trim(prop.PropertyState) <> "" Then ret = ret & IIf(ret = "", "", ", ") & Trim(prop.PropertyState)
                    If Trim(prop.PropertyZip) <> "" Then ret = ret & IIf(ret = "", "", ", ") & Trim(prop.PropertyZip)

                Case "number buildable square feet"
                    ret = prop.PropertySqFtBuildable
                Case "number commercial square feet"
                    ret = prop.PropertySqFtCommercial
                Case "number industrial square feet"
                    ret = prop.PropertySqFtIndustrial
                Case "number residential square feet"
                    ret = prop.PropertySqFtResidential
                Case "number retail square feet"
                    ret = prop.PropertySqFtRetail

                Case "number industrial units"
                    ret = prop.PropertyNumberIndustrialUnits
                Case "number acres"
                    ret = prop.PropertyNumAcres
                Case Else
                    ' Unknown names are reported through errmsg as the name followed by "-invalid
                    ' code". Exit Function returns the function's default value, which is Nothing,
                    ' rather than raising an error.
                    errmsg = srfieldname & "-invalid code"
                    Exit Function
            End Select
        End If

        ' Reached by the custom-attribute path and by every matched case, including those that
        ' left ret as Nothing.
        Return ret
    End Function

    ''' <summary>
    ''' Returns the text for one deal field. It follows the same custom-attribute and error
    ''' conventions as GetPropertyField, over a much shorter list of names.
    ''' </summary>
    Private Function GetDealField(ByVal deal As clsDeal, ByVal srfieldname As String, ByRef errmsg As String) As String
        Dim ret As String

        ' Lower-casing first makes the Select Case match regardless of the caller's casing. It
        ' also means a custom attribute name is looked up in lower case.
        srfieldname = LCase(srfieldname)

        ' If this is a custom field, get the info here
        If Left(srfieldname, 2) = "**" Then
            srfieldname = Right(srfieldname, Len(srfieldname) - 2)
            ' Deal custom attributes are keyed by the deal table and the deal's DealUC.
            ret = GetCustomAttributeValue(FenriLio.Enums.eTables.eDealTable, deal.DealUC, srfieldname)
        Else

            Select Case srfieldname

                Case "approval status"
                    ret = deal.ApprovalStatus
                Case "deal name"
                    ret = deal.DealName
                Case "deal type"
                    ' The stored deal type is a key, and GetDealTypeStringFromID converts it to
                    ' its display string.
                    ret = GetDealTypeStringFromID(deal.DealType_FK)
                Case "file number"
                    ret = deal.FileNumber

                Case Else
                    ' Same reporting as the property version: errmsg gets the lower-cased name
                    ' plus "-invalid code", and Nothing is returned.
                    errmsg = srfieldname & "-invalid code"
                    Exit Function
            End Select
        End If
        Return ret
    End Function

#End Region

End Class
