' Supplies the import/export class with its enumerations, lookup column mappings, value checks and
' derived property and commission figures. Enum IDs are turned into display labels, export field
' codes are loaded through a stored procedure, and lookup codes are resolved to display text by a
' query assembled from a table's real name, key column and display column. ConfirmInt and
' ConfirmNumeric parse loose text into numbers and reject values outside a range, reporting
' failures through a ByRef message. The Calculate functions pass a property's financial fields to
' SRBLFinancialCalculations and strip the result to digits and decimals. Several of them write
' that result back onto the property, so a field holding the text CALCULATED is derived on demand,
' even from inside another Calculate function. Qualifier matches are kept in a collection that
' refuses a second entry with the same qualifier.
Option Explicit On

Imports SRBusinessLogic.Global
Imports SRBusinessLogic.Global.Functions
Imports ZallaLix
Imports SRBusinessLogic.SRBLFinancialCalculations
Imports FenriLio
Imports FenriLio.Enums
Imports FenriLio.Functions

Partial Public Class SRBLImportExportBase

#Region "ENUMs"

    ''' <summary>
    ''' Values come in blocks of four per deal kind: leasing 1 to 4, financing 5 to 8 and brokerage
    ''' 9 to 12.
    ''' </summary>
    Public Enum eDealCreators
        eLeasingDealBroker = 1
        eLeasingDealOwner = 2
        eLeasingDealTenant = 3
        eLeasingDealCoBroker = 4
        eFinancingDealBorrower = 5
        eFinancingDealBroker = 6
        eFinancingDealCoBroker = 7
        eFinancingDealLender = 8
        eBrokerageDealBroker = 9
        eBrokerageDealCoBroker = 10
        eBrokerageDealBuyer = 11
        eBrokerageDealSeller = 12
    End Enum

    Private Enum eValueFormats
        eUCase = 0
        eLCase = 1
        eProperCase = 2
    End Enum


    ''' <summary>
    ''' Numbering starts at 1, so 0 is not a member and GetDirectBrokerageStringFromID returns
    ''' Nothing for it.
    ''' </summary>
    Public Enum eDirectBrokerage
        eDirect = 1
        eDirectAndOrBrokerage = 2
        eOnBehalfOfTenant = 3
        eOnBehalfOfLandlord = 4
        eOnBehalfOfBuyer = 5
        eOnBehalfOfSeller = 6
    End Enum


    Private Enum eDataType
        eText = 0
        eDate = 1
        eInteger = 2
        eDecimal = 3
        eBoolean = 4
    End Enum

#End Region

#Region "Lookups"

    ''' <summary>
    ''' No values are given, so members number from 0 in declaration order, and inserting a member
    ''' renumbers every member after it.
    ''' </summary>
    Public Enum eLogicalLookupTables
        etblAppointmentCategories
        etblBorough
        etblBuildingCode
        etblABookEntryType
        etblABookLocationType
        etblExpenseTypes
        etblLoanTypes
        etblNeighborhood
        etblPriorities
        etblPropertyClassification
        etblContactStatus
        etblFinancingDealStatus
        etblBrokerageDealStatus
        etblLeasingDealStatus
        etblZipList
    End Enum

    ''' <summary>
    ''' Supplies the column that GetLookupValue selects as its Display value, and the four status
    ''' tables all share StatusDescription. A member without a case, such as etblZipList, leaves
    ''' dname unset, so the function returns Nothing.
    ''' </summary>
    Private Function GetTableDisplayFieldName(ByVal tbl As eLogicalLookupTables) As String
        'returns the table display name
        Dim dname As String
        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType
                dname = "ABookEntryTypeDescription"
            Case eLogicalLookupTables.etblABookLocationType
                dname = "ABookLocationTypeDescription"
            Case eLogicalLookupTables.etblAppointmentCategories
                dname = "CategoryName"
            Case eLogicalLookupTables.etblBorough
                dname = "BoroughDescription"
            Case eLogicalLookupTables.etblBuildingCode
                dname = "BuildingCodeDescription"
            Case eLogicalLookupTables.etblLoanTypes
                dname = "LoanTypeDescription"
            Case eLogicalLookupTables.etblNeighborhood
                dname = "Neighborhood"
            Case eLogicalLookupTables.etblPriorities
                dname = "Priority"
            Case eLogicalLookupTables.etblPropertyClassification
                dname = "PropertyClassificationType"
            Case eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus, eLogicalLookupTables.etblContactStatus
                dname = "StatusDescription"
            Case eLogicalLookupTables.etblExpenseTypes
                dname = "ExpenseTypeName"
        End Select
        Return dname
    End Function


#End Region

#Region "Setup Export Metadata"

    Public Function GetExportFieldCodeDataTable(ByVal t As eTables) As DataTable
        Dim da As New SYSATRABase("TalneVio LLC", "TalneVio")

        Dim dt As New DataTable
        da.SQL = "usp_GetExportFieldCodeList"
        ' SQL is assigned before InitializeCommand and the parameter is added after it, the same
        ' sequence GetLookupValue uses before running its query.
        da.InitializeCommand()

        da.AddParameter("@TableContextUC", SqlDbType.Int, 4, t)
        da.FillDataTable(dt)

        Return dt
    End Function

    ''' <summary>
    ''' Shared, so it can be called without an instance. Any eTables member other than the three
    ''' listed returns Nothing.
    ''' </summary>
    Public Shared Function GetTableName(ByVal t As eTables) As String
        Dim tblName As String
        Select Case t
            Case eTables.eContactTable
                tblName = "Contacts"
            Case eTables.ePropertyTable
                tblName = "Property"
            Case eTables.eDealTable
                tblName = "Deal"
        End Select
        Return tblName
    End Function


#End Region

#Region "Functions used by the Export process"

    ''' <summary>
    ''' Values outside the three deal types return Nothing.
    ''' </summary>
    Public Function GetDealTypeStringFromID(ByVal id As eDealTypes) As String
        Dim val As String
        Select Case id
            Case eDealTypes.eFinancingDeal
                val = "Financing"
            Case eDealTypes.eBrokerageDeal
                val = "Brokerage"
            Case eDealTypes.eLeasingDeal
                val = "Leasing"
        End Select

        Return val
    End Function

    ''' <summary>
    ''' Returns the role only, not the deal kind. For example, 1, 6 and 9 all give "Broker", and 4,
    ''' 7 and 10 all give "Co-Broker". Values outside 1 to 12 return Nothing.
    ''' </summary>
    Public Function GetDealCreatorStringFromID(ByVal id As eDealCreators) As String
        Dim val As String
        Select Case id
            Case eDealCreators.eBrokerageDealBroker
                val = "Broker"
            Case eDealCreators.eBrokerageDealBuyer
                val = "Buyer"
            Case eDealCreators.eBrokerageDealCoBroker
                val = "Co-Broker"
            Case eDealCreators.eBrokerageDealSeller
                val = "Seller"
            Case eDealCreators.eFinancingDealBorrower
                val = "Borrower"
            Case eDealCreators.eFinancingDealBroker
                val = "Broker"
            Case eDealCreators.eFinancingDealCoBroker
                val = "Co-Broker"
            Case eDealCreators.eFinancingDealLender
                val = "Lender"
            Case eDealCreators.eLeasingDealBroker
                val = "Broker"
            Case eDealCreators.eLeasingDealCoBroker
                val = "Co-Broker"
            Case eDealCreators.eLeasingDealOwner
                val = "Owner"
            Case eDealCreators.eLeasingDealTenant
                val = "Tenant"
        End Select
        Return val
    End Function

    Public Function GetDirectBrokerageStringFromID(ByVal id As eDirectBrokerage) As String
        Dim val As String
        Select Case id
            Case eDirectBrokerage.eDirect
                val = "Direct"
            Case eDirectBrokerage.eDirectAndOrBrokerage
                val = "Direct/Brokerage"
            Case eDirectBrokerage.eOnBehalfOfBuyer
                val = "On Behalf of Buyer"
            Case eDirectBrokerage.eOnBehalfOfLandlord
                val = "On Behalf of Landlord"
            Case eDirectBrokerage.eOnBehalfOfSeller
                val = "On Behalf of Seller"
            Case eDirectBrokerage.eOnBehalfOfTenant
                val = "On Behalf of Tenant"
        End Select
        Return val
    End Function

#End Region

#Region "Data Validation and format Helper Functions"

    ''' <summary>
    ''' Returns a whole number as text. Numeric text goes straight to Val, and any other text is
    ''' first passed through DataFormat.GetOnlyNumbersAndDecimal. A value out of range sets errmsg
    ''' and returns String.Empty, and errmsg is left untouched on success.
    ''' </summary>
    Private Function ConfirmInt(ByVal value As String, ByRef errmsg As String) As String
        Dim numvalue As Double
        If IsNumeric(value) Then
            numvalue = Val(value)
        Else
            numvalue = Val(DataFormat.GetOnlyNumbersAndDecimal(value))
        End If
        ' The range test runs on the Double before truncating, so values beyond the Int32 limits
        ' are reported rather than converted.
        If numvalue > Int32.MaxValue Then
            errmsg = "value is too large (more than " & Int32.MaxValue.ToString & ")"
            Return String.Empty
        ElseIf numvalue < Int32.MinValue Then
            errmsg = "value is too small (less than " & Int32.MinValue.ToString & ")"
            Return String.Empty
        Else
            ' Math.Floor rounds toward negative infinity, so "12.7" gives 12 but "-3.2" gives -4.
            ' The Double is converted to text for Val, and the result is converted back to String
            ' on return.
            Return Val(Math.Floor(numvalue))
        End If
    End Function

    ''' <summary>
    ''' Scale only narrows the allowed magnitude, and the returned value is not rounded to scale
    ''' digits.
    ''' </summary>
    Private Function ConfirmNumeric(ByVal value As String, ByRef errmsg As String, ByVal precision As Integer, ByVal scale As Integer) As String
        'precision is the number of digits
        'scale is the number of digits after the decimal

        Dim numvalue As Double
        ' Holds precision minus scale, the count of whole-number digits allowed. For example,
        ' precision 5 and scale 2 give 3, so maxnum is 999 and the accepted range is -999 to 999.
        ' Since the bound is whole nines, 999.5 is reported as too large.
        Dim digitsafterdecimal As Integer = (precision - scale)
        ' Keeps StrDup from receiving a negative count when scale exceeds precision.
        If digitsafterdecimal < 0 Then digitsafterdecimal = 0
        ' When the count is 0, StrDup returns an empty string and Val gives 0, so only zero passes
        ' the range test.
        Dim maxnum As Double = Val(StrDup(digitsafterdecimal, "9"))

        If IsNumeric(value) Then
            numvalue = Val(value)
        Else
            numvalue = Val(DataFormat.GetOnlyNumbersAndDecimal(value))
        End If
        If numvalue > maxnum Then
            errmsg = "value is too large (more than " & maxnum & ")"
            Return String.Empty
        ElseIf numvalue < (maxnum * (-1)) Then
            errmsg = "value is too small (less than -" & maxnum & ")"
            Return String.Empty
        Else
            ' Val of the Double returns the same number, which is then converted back to text for
            ' the String result.
            Return Val(numvalue)
        End If
    End Function

#End Region

#Region "Calculated fields"

    ''' <summary>
    ''' srfieldname must equal one of the four lowercase codes, and any other code sets errmsg and
    ''' returns Nothing. For example, a fee of 10000 with third-party splits of 2500 gives
    ''' "$7,500.00" for "fee after third party".
    ''' </summary>
    Private Function GetCommissionField(ByVal Commission As clsCommissions, ByVal srfieldname As String, ByRef errmsg As String) As String
        Select Case srfieldname
            Case "business amount"
                Return Format(Val(Commission.CommissionBusinessAmount), "$#,##0.00")
            Case "gross fee"
                Return Format(Val(Commission.CommissionFeeDollar), "$#,##0.00")
            Case "fee after third party"
                Return Format(Val(Commission.CommissionFeeDollar) - Val(Commission.TotalThirdPartySplits), "$#,##0.00")
            Case "gross fee percent"
                Return FormatNumber(Val(Commission.CommissionFeePercent)) & "%"
            Case Else
                errmsg = srfieldname & "-invalid code"
        End Select
    End Function

    ''' <summary>
    ''' Derives the price from the cap rate and NOI before RR, writes the number to PurchasePrice,
    ''' and returns it as currency with no decimals.
    ''' </summary>
    Private Function CalculatePurchasePrice(ByRef prop As clsProperty) As String
        ' Clearing the cap rate before calling CalculateCapRate ends the mutual calls.
        ' CalculateCapRate calls back here if the purchase price is also CALCULATED, and on that
        ' re-entry the empty cap rate no longer matches the marker.
        If prop.PropertyFinancial.PropertyFinancialsCapRate = "CALCULATED" Then
            prop.PropertyFinancial.PropertyFinancialsCapRate = String.Empty
            prop.PropertyFinancial.PropertyFinancialsCapRate = CalculateCapRate(prop)
        End If
        Dim calcValue As String = SRBLFinancialCalculations.CalculateValuePrice(prop.PropertyFinancial.PropertyFinancialsCapRate, prop.PropertyFinancial.PropertyFinancialsNOIBeforeRR)
        ' Val turns the stripped text into a number, so calcValue now holds its text form, which
        ' is "0" when nothing numeric remained.
        calcValue = Val(SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue))
        ' Stores the plain number. CalculateCapRate, CalculateLTV and CalculateLoanAmount then
        ' assign this function's formatted return to the same field.
        prop.PropertyFinancial.PropertyFinancialsPurchasePrice = Val(calcValue)
        Dim retval As String
        If Len(calcValue) > 0 Then
            retval = FormatCurrency(calcValue, 0)
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Derives the cap rate from purchase price and NOI before RR, stores the stripped text on
    ''' CapRate, and returns it as a number in text form. CalculatePurchasePrice puts that return
    ''' back into CapRate.
    ''' </summary>
    Private Function CalculateCapRate(ByRef prop As clsProperty) As String
        ' A purchase price marked CALCULATED is resolved first, and that call may itself recompute
        ' the cap rate.
        If prop.PropertyFinancial.PropertyFinancialsPurchasePrice = "CALCULATED" Then
            prop.PropertyFinancial.PropertyFinancialsPurchasePrice = CalculatePurchasePrice(prop)
        End If
        Dim calcValue As String = SRBLFinancialCalculations.CalculateCapRate(prop.PropertyFinancial.PropertyFinancialsPurchasePrice, prop.PropertyFinancial.PropertyFinancialsNOIBeforeRR)
        calcValue = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue)
        prop.PropertyFinancial.PropertyFinancialsCapRate = calcValue
        Return Val(calcValue)
    End Function

    ''' <summary>
    ''' Built from vacancy dollars, rental income and other income. The stripped text is stored on
    ''' EffectiveGrossIncome, while the caller receives it formatted as currency.
    ''' </summary>
    Private Function CalculateEffectiveGrossIncome(ByRef prop As clsProperty) As String
        Dim calcValue As String = SRBLFinancialCalculations.CalculateEffectiveGrossIncome(prop.PropertyFinancial.PropertyFinancialsVacancyDollars, prop.PropertyFinancial.PropertyFinancialsRentalIncome, prop.PropertyFinancial.PropertyFinancialsOtherIncome)
        calcValue = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue)
        prop.PropertyFinancial.PropertyFinancialsEffectiveGrossIncome = calcValue
        If Len(Val(calcValue)) > 0 Then
            Return FormatCurrency(Val(calcValue))
        End If
    End Function

    ''' <summary>
    ''' Built from management, other and reserve expenses. Unlike the income figure, the return is a
    ''' plain number rather than currency.
    ''' </summary>
    Private Function CalculateTotalExpenses(ByRef prop As clsProperty) As String
        Dim calcValue As String = SRBLFinancialCalculations.CalculateTotalExpenses(prop.PropertyFinancial.PropertyFinancialsManagementExpenseDollars, prop.PropertyFinancial.PropertyFinancialsOtherExpenses, prop.PropertyFinancial.PropertyFinancialsReserveExpenses)
        calcValue = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue)
        prop.PropertyFinancial.PropertyFinancialsTotalExpenses = calcValue
        If Len(Val(calcValue)) > 0 Then
            Return Val(calcValue)
        End If
    End Function

    ''' <summary>
    ''' The loan amount is resolved before the purchase price because CalculateLoanAmount may
    ''' resolve the purchase price itself, so the second check then finds no marker.
    ''' </summary>
    Private Function CalculateLTV(ByRef prop As clsProperty) As String
        If prop.PropertyFinancial.PropertyFinancialsLoanAmount = "CALCULATED" Then
            prop.PropertyFinancial.PropertyFinancialsLoanAmount = CalculateLoanAmount(prop)
        End If
        If prop.PropertyFinancial.PropertyFinancialsPurchasePrice = "CALCULATED" Then
            prop.PropertyFinancial.PropertyFinancialsPurchasePrice = CalculatePurchasePrice(prop)
        End If
        Dim calcValue As String = SRBLFinancialCalculations.CalculateLTV(prop.PropertyFinancial.PropertyFinancialsLoanAmount, prop.PropertyFinancial.PropertyFinancialsPurchasePrice)
        calcValue = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue)
        prop.PropertyFinancial.PropertyFinancialsLTV = calcValue
        Return Val(calcValue)
    End Function

    ''' <summary>
    ''' Clearing the LTV before calling CalculateLTV ends the mutual calls. CalculateLTV calls back
    ''' here while the loan amount is still CALCULATED, and the cleared LTV then skips this branch.
    ''' </summary>
    Private Function CalculateLoanAmount(ByRef prop As clsProperty) As String
        If prop.PropertyFinancial.PropertyFinancialsLTV = "CALCULATED" Then
            prop.PropertyFinancial.PropertyFinancialsLTV = String.Empty
            prop.PropertyFinancial.PropertyFinancialsLTV = CalculateLTV(prop)
        End If
        If prop.PropertyFinancial.PropertyFinancialsPurchasePrice = "CALCULATED" Then
            prop.PropertyFinancial.PropertyFinancialsPurchasePrice = CalculatePurchasePrice(prop)
        End If
        Dim calcValue As String = SRBLFinancialCalculations.CalculateLoanAmount(prop.PropertyFinancial.PropertyFinancialsLTV, prop.PropertyFinancial.PropertyFinancialsPurchasePrice)
        calcValue = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue)
        prop.PropertyFinancial.PropertyFinancialsLoanAmount = calcValue
        Return Val(calcValue)
    End Function

    ''' <summary>
    ''' Uses interest rate, amortization and loan amount. The payment is not stored on prop, and the
    ''' result is currency with two decimals, or Nothing when the stripped result is empty.
    ''' </summary>
    Private Function CalculateMonthlyPAndI(ByRef prop As clsProperty) As String
        If prop.PropertyFinancial.PropertyFinancialsLoanAmount = "CALCULATED" Then
            prop.PropertyFinancial.PropertyFinancialsLoanAmount = CalculateLoanAmount(prop)
        End If
        Dim calcValue As String = SRBLFinancialCalculations.CalculateMonthlyPandI(prop.PropertyFinancial.PropertyFinancialsInterestRate, prop.PropertyFinancial.PropertyFinancialsAmort, prop.PropertyFinancial.PropertyFinancialsLoanAmount)
        calcValue = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue)
        If Len(calcValue) > 0 Then
            Return FormatCurrency(Val(calcValue), 2)
        End If
    End Function

    ''' <summary>
    ''' Takes the monthly figure as text, such as CalculateMonthlyPAndI's formatted result, and
    ''' returns the annual figure in the same currency form or Nothing.
    ''' </summary>
    Private Function CalculateAnnualPAndI(ByVal monthlyPAndI As String) As String
        Dim calcValue As String = SRBLFinancialCalculations.CalculateAnnualPandI(monthlyPAndI)
        calcValue = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue)
        If Len(calcValue) > 0 Then
            Return FormatCurrency(Val(calcValue), 2)
        End If
    End Function

    ''' <summary>
    ''' Compares the monthly payment with NOI before RR and shows the ratio with two decimals and a
    ''' trailing percent sign. It returns Nothing when the stripped result is empty.
    ''' </summary>
    Private Function CalculateDSCRBeforeRR(ByVal monthlyPAndI As String, ByRef prop As clsProperty) As String
        Dim calcValue As String = SRBLFinancialCalculations.CalculateDSCRfromValues(monthlyPAndI, prop.PropertyFinancial.PropertyFinancialsNOIBeforeRR)
        calcValue = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue)
        If Len(calcValue) > 0 Then
            Return FormatNumber(Val(calcValue), 2) & "%"
        End If
    End Function

    ''' <summary>
    ''' Identical to CalculateDSCRBeforeRR except that it reads NOI after RR.
    ''' </summary>
    Private Function CalculateDSCRAfterRR(ByVal monthlyPAndI As String, ByRef prop As clsProperty) As String
        Dim calcValue As String = SRBLFinancialCalculations.CalculateDSCRfromValues(monthlyPAndI, prop.PropertyFinancial.PropertyFinancialsNOIAfterRR)
        calcValue = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue)
        If Len(calcValue) > 0 Then
            Return FormatNumber(Val(calcValue), 2) & "%"
        End If
    End Function

    ''' <summary>
    ''' Adds the ROI purchase price and ROI closing cost dollars and returns whole-dollar currency.
    ''' Nothing is written to prop.
    ''' </summary>
    Private Function CalculateTotalCost(ByRef prop As clsProperty) As String
        Dim calcValue As String = SRBLFinancialCalculations.CalculateAddition(prop.PropertyFinancial.PropertyFinancialsROI_PurchasePrice, prop.PropertyFinancial.PropertyFinancialsROI_ClosingCostDollars)
        calcValue = Val(SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue))
        If Len(calcValue) > 0 Then
            Return FormatCurrency(calcValue, 0)
        End If
    End Function

    Private Function CalculateTotalCashInvestment(ByRef prop As clsProperty) As String
        ' The currency text returned by CalculateTotalCost goes into CalculateSubtraction as is,
        ' with the ROI loan amount subtracted from it.
        Dim calcValue As String = CalculateTotalCost(prop)
        calcValue = SRBLFinancialCalculations.CalculateSubtraction(calcValue, prop.PropertyFinancial.PropertyFinancialsROI_LoanAmount)
        calcValue = Val(SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue))
        If Len(calcValue) > 0 Then
            Return FormatCurrency(calcValue, 0)
        End If
    End Function

    Private Function CalculateNetCashReturnFirstYear(ByRef prop As clsProperty) As String
        Dim calcValue As String = SRBLFinancialCalculations.CalculateNetCashReturn(prop.PropertyFinancial.PropertyFinancialsROI_NOI, prop.PropertyFinancial.PropertyFinancialsROI_MonthlyPI)
        calcValue = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue)
        If Len(calcValue) > 0 Then
            Return FormatCurrency(Val(calcValue), 0)
        End If
    End Function

    ''' <summary>
    ''' Mixes the general interest rate and amortization with the ROI loan amount.
    ''' </summary>
    Private Function CalculatePrincipalReduction(ByRef prop As clsProperty) As String
        Dim calcValue As String = SRBLFinancialCalculations.CalculatePrincipalReduction(prop.PropertyFinancial.PropertyFinancialsInterestRate, prop.PropertyFinancial.PropertyFinancialsAmort, prop.PropertyFinancial.PropertyFinancialsROI_LoanAmount)
        calcValue = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue)
        If Len(calcValue) > 0 Then
            Return FormatCurrency(Val(calcValue), 0)
        End If
    End Function

    ''' <summary>
    ''' Both inputs are recomputed from prop on every call and arrive as formatted currency text.
    ''' </summary>
    Private Function CalculateTotalCashReturnFirstYear(ByRef prop As clsProperty) As String
        Dim calcValue As String = SRBLFinancialCalculations.CalculateTotalCashReturn(CalculateNetCashReturnFirstYear(prop), CalculatePrincipalReduction(prop))
        calcValue = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue)
        calcValue = Val(calcValue)
        If Len(calcValue) > 0 Then
            Return FormatCurrency(calcValue, 0)
        End If
    End Function

    ''' <summary>
    ''' Every call recomputes total cost, cash investment, net cash return and principal reduction.
    ''' None of these write to prop, so the property is left unchanged. The result has two decimals
    ''' and a trailing percent sign.
    ''' </summary>
    Private Function CalculateROI(ByRef prop As clsProperty) As String
        Dim calcValue As String = SRBLFinancialCalculations.CalculateROI(CalculateTotalCashInvestment(prop), CalculateTotalCashReturnFirstYear(prop))
        calcValue = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(calcValue)
        If Len(calcValue) > 0 Then
            Return FormatNumber(Val(calcValue), 2) & "%"
        End If
    End Function

#End Region

#Region "Support Functions"

    ''' <summary>
    ''' Pairs qualifier text with a table and an arbitrary object, and the collection below uses the
    ''' qualifier as its key.
    ''' </summary>
    Public Class clsQualifierMatch
        Public qualifier As String
        Public table As eTables
        Public obj As Object
    End Class

    Public Class clsQualifierMatchCollection
        Inherits CollectionBase

        ''' <summary>
        ''' Scans every item without stopping early, so it returns the last item whose qualifier
        ''' matches, or Nothing when none does.
        ''' </summary>
        Public Function GetQualifierMatch(ByVal name As String) As clsQualifierMatch
            Dim i As Integer
            For i = 0 To Count - 1
                If Me(i).qualifier = name Then
                    GetQualifierMatch = Me(i)
                End If
            Next
        End Function

        ''' <summary>
        ''' An item whose qualifier is already present is skipped. The function returns the new
        ''' index, or the Integer default 0 when it skips.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As clsQualifierMatch) As Integer
            If GetQualifierMatch(Item.qualifier) Is Nothing Then
                Return (List.Add(Item))
            End If
        End Function

        Public Shadows Sub Remove(ByVal Item As clsQualifierMatch)
            List.Remove(Item)
        End Sub

        ''' <summary>
        ''' List.Contains gives a Boolean, which VB converts to -1 for True and 0 for False in this
        ''' Integer return.
        ''' </summary>
        Public Function Contains(ByVal Item As clsQualifierMatch) As Integer
            Return (List.Contains(Item))
        End Function

        ''' <summary>
        ''' The setter replaces an item without the duplicate-qualifier check that Add applies.
        ''' </summary>
        Default Public Shadows Property Item(ByVal Index As Integer) As clsQualifierMatch
            Get
                Return DirectCast(List.Item(Index), clsQualifierMatch)
            End Get
            Set(ByVal Value As clsQualifierMatch)
                List.Item(Index) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Resolves a stored code to its display text. An empty uc returns Nothing without running a
    ''' query, and so does a query that finds no row.
    ''' </summary>
    Public Function GetLookupValue(ByVal tbl As eLogicalLookupTables, ByVal uc As String) As String
        Dim dt As DataTable
        Dim da As New SYSATRABase("TalneVio LLC", "TalneVio")
        '----------------------------------------
        'GetLookupValue returns a string value that corresponds to a lookup's display value when given
        'the lookup table and the UC
        '----------------------------------------
        Dim dname As String
        Dim ucName As String
        Dim requiresApostrophes As Boolean

        If uc <> "" Then
            Dim realname As String = GetTableRealName(tbl)
            ucName = GetTableUCName(tbl)
            requiresApostrophes = TableIsUCString(tbl)
            dname = GetTableDisplayFieldName(tbl)
            ' The table, key column and display column all come from helper functions for the
            ' given lookup, and only the key value comes from the caller.
            Dim str As String = "SELECT " & dname & " AS Display FROM " & realname & " WHERE " & ucName & "="
            ' String keys are escaped with da.Apostrophe and quoted. Numeric keys go through Val,
            ' so "12abc" becomes 12 and text without a leading number becomes 0.
            If requiresApostrophes Then
                str &= "'" & da.Apostrophe(uc) & "'"
            Else
                str &= CStr(Val(uc))
            End If

            da.SQL = str
            da.InitializeCommand()
            dt = da.GetDataTable()
            ' Only the first returned row is used, even if several rows share the key.
            If dt.Rows.Count <> 0 Then
                Return CStr(dt.Rows(0).Item("Display"))
            End If
        End If
    End Function


#End Region

End Class
