' Turns figures typed into a property-analysis form (money amounts, percentages, loan terms) into
' numbers, runs one investment or loan formula on them, and returns the result as display text.
' Each text-based function follows the same path: GetOnlyNumbersAndDecimal strips symbols, Val
' turns what is left into a Double, the formula runs inside Try, and the Finally block formats the
' result, returning an empty string for a zero or non-finite value. Because the cleaner removes
' dollar signs, commas and percent signs, one function's formatted output can be fed straight into
' another, for example effective gross income into CalculateNOI, and that NOI into
' CalculateCapRate or CalculateDSCRfromValues. Option Strict Off is what allows results to move
' between String and Double without explicit conversion. The loan-entry functions at the end take
' and return Doubles directly and show no messages.
Option Strict Off
Imports System.Windows.Forms

''' <summary>
''' Holds only Shared functions and no fields, so callers need no instance and no call depends on an
''' earlier one.
''' </summary>
Public Class SRBLFinancialCalculations
#Region "FinancialCalculations"
    ''' <summary>
    ''' Takes the monthly principal-and-interest payment and the annual NOI as text and returns
    ''' their coverage ratio rounded to two decimals. For example, NOI "$120,000" with a payment of
    ''' "$8,000" gives 120000 / 96000 = 1.25, returned as "1.25".
    ''' </summary>
    Public Shared Function CalculateDSCRfromValues(ByVal strMonthlyPI As String, ByVal strNOI As String) As String
        Dim dblDSCR As Double
        Dim strDSCR As String
        Try

            Dim dblMonthlyPI As Double
            Dim dblNOI As Double

            ' The inputs go through GetOnlyNumbersAndDecimal before Val because Val stops at the
            ' first character it cannot read, so "$8,000" passed to Val directly would give 0
            ' rather than 8000.
            dblMonthlyPI = Val(GetOnlyNumbersAndDecimal(strMonthlyPI))
            dblNOI = Val(GetOnlyNumbersAndDecimal(strNOI))

            'DebtService&Coverage = AnnualNOI / AnnualPI
            If dblMonthlyPI <> 0 Then
                ' This line is reached only for a nonzero payment, and the divisor is the annual
                ' payment (monthly times 12). FormatNumber rounds to two decimals without digit
                ' grouping, and under Option Strict Off that text is converted back to a Double on
                ' assignment, so dblDSCR holds the rounded ratio.
                dblDSCR = FormatNumber(dblNOI / (dblMonthlyPI * 12), 2, TriState.True, TriState.True, TriState.False)
            End If

        Catch ex As Exception
            ' Inside a Catch block VB fills the Err object from the caught exception, so its
            ' Number can be tested. Only codes 6 (overflow) and 380 produce the "too large"
            ' message. Any other error is swallowed and leaves the result variable at whatever it
            ' held, usually zero, so an empty string is returned.
            If Err.Number = 6 Or Err.Number = 380 Then
                ' Style 16 is the Critical message box: a stop icon with an OK button.
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            ElseIf Err.Number = 11 Then
                MsgBox("Division by zero is not allowed.  Please enter new values", 16, "Error")
            End If
        Finally
            ' The Finally block runs on success, after a caught error and after Exit Try alike, so
            ' it is the one place the result text is built. A zero ratio, including the untouched
            ' default when the payment was zero, becomes an empty string, so the field shows blank
            ' rather than 0.
            If dblDSCR = 0 Then
                strDSCR = ""
            ElseIf Double.IsInfinity(dblDSCR) Then
                strDSCR = ""
            ElseIf InStr(CStr(dblDSCR), ".") <> 0 Then
                strDSCR = Format(dblDSCR, "#,##0.00")
            Else
                ' The Double is assigned straight to the String, which Option Strict Off allows,
                ' giving its plain default text, for example "2".
                strDSCR = dblDSCR
            End If
        End Try
        Return strDSCR
    End Function

    ''' <summary>
    ''' Computes the same ratio as the two-argument overload, except that the replacement reserves
    ''' are added back to NOI before dividing. NOI 100,000, reserves 20,000 and a payment of 8,000
    ''' give 120000 / 96000 = 1.25.
    ''' </summary>
    Public Shared Function CalculateDSCRfromValues(ByVal strMonthlyPI As String, ByVal strNOI As String, ByVal strReplacementReserves As String) As String
        Dim dblDSCR As Double
        Dim strDSCR As String
        Try
            Dim dblMonthlyPI As Double
            Dim dblNOI As Double
            Dim dblRR As Double

            dblMonthlyPI = Val(GetOnlyNumbersAndDecimal(strMonthlyPI))
            dblNOI = Val(GetOnlyNumbersAndDecimal(strNOI))
            dblRR = Val(GetOnlyNumbersAndDecimal(strReplacementReserves))
            dblNOI = dblNOI + dblRR

            ' There is no zero-payment guard here, so a zero payment makes the quotient
            ' non-finite. The result still ends as an empty string: either the conversion back to
            ' Double fails and the value stays 0, or the infinity/NaN test in the Finally block
            ' catches it.
            dblDSCR = FormatNumber(dblNOI / (dblMonthlyPI * 12), 2, TriState.True, TriState.True, TriState.False)

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblDSCR = 0 Then
                strDSCR = ""
            ElseIf Double.IsInfinity(dblDSCR) Or Double.IsNaN(dblDSCR) Then
                strDSCR = ""
            ElseIf InStr(CStr(dblDSCR), ".") <> 0 Then
                strDSCR = Format(dblDSCR, "#,##0.00")
            Else
                strDSCR = dblDSCR
            End If
        End Try
        Return strDSCR
    End Function

    ''' <summary>
    ''' Returns NOI as a percentage of the purchase price, as a plain number with no percent sign;
    ''' dividing by 0.01 scales the fraction to a percentage. NOI of 75,000 on a price of 1,000,000
    ''' gives about 7.5, returned as "7.50". A zero price yields an infinity or NaN, which the
    ''' Finally block blanks.
    ''' </summary>
    Public Shared Function CalculateCapRate(ByVal strPurchasePrice As String, ByVal strNOITotal As String) As String
        Dim dblCapRate As Double
        Dim strCapRate As String
        Try
            Dim dblNOITotal As Double

            Dim dblPurchasePrice As Double = Val(GetOnlyNumbersAndDecimal(strPurchasePrice))
            dblNOITotal = Val(GetOnlyNumbersAndDecimal(strNOITotal))
            dblCapRate = dblNOITotal / dblPurchasePrice / 0.01

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If Val(dblCapRate) = 0 Then
                strCapRate = ""
            ElseIf Double.IsInfinity(dblCapRate) Or Double.IsNaN(dblCapRate) Then
                strCapRate = ""
            ElseIf InStr(CStr(dblCapRate), ".") <> 0 Then
                strCapRate = Format(dblCapRate, "#,##0.00")
            Else
                strCapRate = dblCapRate
            End If
        End Try
        Return strCapRate
    End Function

    ''' <summary>
    ''' Subtracts vacancy dollars from gross potential income and returns whole dollars with "$" and
    ''' grouping, so 500,000 − 25,000 gives "$475,000".
    ''' </summary>
    Public Shared Function CalculateEffectiveGrossIncome(ByVal strVacancyDollars As String, ByVal strGrossPotentialIncome As String) As String
        Dim strEffectiveGrossIncome As String
        Dim dblEffectiveGrossIncome As Double
        Try
            Dim dblVacancyDollars As Double
            Dim dblGrossPotentialIncome As Double

            dblVacancyDollars = Val(GetOnlyNumbersAndDecimal(strVacancyDollars))
            dblGrossPotentialIncome = Val(GetOnlyNumbersAndDecimal(strGrossPotentialIncome))

            dblEffectiveGrossIncome = dblGrossPotentialIncome - dblVacancyDollars

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblEffectiveGrossIncome = 0 Then
                strEffectiveGrossIncome = ""
            Else
                ' "$#,##0" rounds to whole dollars, and a negative result keeps a leading minus
                ' sign, so −1234.6 becomes "-$1,235". The other dollar-formatted functions in this
                ' class behave the same way.
                strEffectiveGrossIncome = Format(dblEffectiveGrossIncome, "$#,##0")
            End If
        End Try
        Return strEffectiveGrossIncome
    End Function

    ''' <summary>
    ''' LTV arrives as a percentage number, so the product is scaled by 0.01: an LTV of 75 on a
    ''' price of 1,000,000 gives "$750,000".
    ''' </summary>
    Public Shared Function CalculateLoanAmount(ByVal strLTV As String, ByVal strPrice As String) As String
        Dim dblAmount As Double
        Dim strAmount As String
        Try
            Dim dblLTV As Double
            Dim dblPrice As Double

            dblLTV = Val(GetOnlyNumbersAndDecimal(strLTV))
            dblPrice = Val(GetOnlyNumbersAndDecimal(strPrice))

            dblAmount = dblLTV * dblPrice * 0.01

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblAmount = 0 Then
                strAmount = ""
            Else
                strAmount = Format(dblAmount, "$#,##0")
            End If
        End Try
        Return strAmount
    End Function

    ''' <summary>
    ''' NOI here is effective gross income minus total expenses, so 399,000 − 150,000 gives
    ''' "$249,000". A loss keeps its minus sign, and an exact break-even comes back empty.
    ''' </summary>
    Public Shared Function CalculateNOI(ByVal strTotalExpenses As String, ByVal strTotalEffectiveGrossIncome As String) As String
        Dim strNOI As String
        Dim dblNOI As Double
        Try
            Dim dblTotalExpenses As Double
            Dim dblTotalEGI As Double

            dblTotalExpenses = Val(GetOnlyNumbersAndDecimal(strTotalExpenses))
            dblTotalEGI = Val(GetOnlyNumbersAndDecimal(strTotalEffectiveGrossIncome))

            dblNOI = dblTotalEGI - dblTotalExpenses

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblNOI = 0 Then
                strNOI = ""
            Else
                strNOI = Format(dblNOI, "$#,##0")
            End If
        End Try
        Return strNOI
    End Function

    ''' <summary>
    ''' Reverses the cap-rate formula by dividing NOI by the cap rate expressed as a fraction. A cap
    ''' rate of 8 with NOI of 80,000 gives 80000 / 0.08, formatted "$1,000,000". A zero or blank cap
    ''' rate divides by zero and produces an infinity or NaN, which the Finally block turns into an
    ''' empty string.
    ''' </summary>
    Public Shared Function CalculateValuePrice(ByVal strCapRate As String, ByVal strNOITotal As String) As String
        Dim dblValuePrice As Double
        Dim strValuePrice As String
        Try
            Dim dblCapRate As Double
            Dim dblNOITotal As Double

            dblCapRate = Val(GetOnlyNumbersAndDecimal(strCapRate))
            dblNOITotal = Val(GetOnlyNumbersAndDecimal(strNOITotal))
            dblValuePrice = dblNOITotal / (dblCapRate * 0.01)

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            ElseIf Err.Number = 11 Then
                MsgBox("Division by zero is not allowed.  Please enter new values", 16, "Error")
            End If
        Finally
            If dblValuePrice = 0 Then
                strValuePrice = ""
            ElseIf Double.IsInfinity(dblValuePrice) Or Double.IsNaN(dblValuePrice) Then
                strValuePrice = ""
            Else
                strValuePrice = Format(dblValuePrice, "$#,##0")
            End If
        End Try
        Return strValuePrice
    End Function

    ''' <summary>
    ''' Recovers the price from a loan amount and an LTV percentage, working left to right: 750,000
    ''' / 75 × 100 gives "$1,000,000". A zero LTV gives a non-finite value, which is returned as an
    ''' empty string.
    ''' </summary>
    Public Shared Function CalculatePriceFromLTV(ByVal strLoanAmount As String, ByVal strLTV As String) As String
        Dim strPrice As String
        Dim dblPrice As Double
        Try
            Dim dblLoanAmount As Double
            Dim dblLTV As Double

            dblLoanAmount = Val(GetOnlyNumbersAndDecimal(strLoanAmount))
            dblLTV = Val(GetOnlyNumbersAndDecimal(strLTV))

            dblPrice = dblLoanAmount / dblLTV * 100

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If Val(dblPrice) = 0 Then
                strPrice = ""
            ElseIf Double.IsInfinity(dblPrice) Or Double.IsNaN(dblPrice) Then
                strPrice = ""
            Else
                strPrice = Format(dblPrice, "$#,##0")
            End If
        End Try
        Return strPrice
    End Function

    ''' <summary>
    ''' Returns the loan as a percentage of the price, without a percent sign. A loan of 750,000 on
    ''' 1,000,000 gives exactly 75, returned as "75" through the whole-number branch, while 800,000
    ''' on 1,200,000 gives 66.666…, returned as "66.67".
    ''' </summary>
    Public Shared Function CalculateLTV(ByVal strLoanAmount As String, ByVal strPrice As String) As String
        Dim strLTV As String
        Dim dblLTV As Double
        Try
            Dim dblLoanAmount As Double
            Dim dblPrice As Double

            dblLoanAmount = Val(GetOnlyNumbersAndDecimal(strLoanAmount))
            dblPrice = Val(GetOnlyNumbersAndDecimal(strPrice))

            dblLTV = dblLoanAmount / dblPrice * 100

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            ElseIf Err.Number = 11 Then
                MsgBox("Division by zero is not allowed.  Please enter new values", 16, "Error")
            End If
        Finally
            If dblLTV = 0 Then
                strLTV = ""
            ElseIf Double.IsInfinity(dblLTV) Or Double.IsNaN(dblLTV) Then
                strLTV = ""
            ElseIf InStr(CStr(dblLTV), ".") <> 0 Then
                strLTV = Format(dblLTV, "#,##0.00")
            Else
                strLTV = dblLTV
            End If
        End Try
        Return strLTV
    End Function

    ''' <summary>
    ''' Computes the cash needed at purchase as price minus loan plus closing costs, so 1,000,000 −
    ''' 750,000 + 30,000 gives "$280,000". A loan larger than price plus costs produces a negative
    ''' amount, returned with a minus sign.
    ''' </summary>
    Public Shared Function CalculateCashInvestment(ByVal strPurchasePrice As String, ByVal strLoanAmount As String, ByVal strClosingCosts As String) As String
        Dim dblCashInvestment As Double
        Dim strCashInvestment As String
        Try
            Dim dblPurchasePrice As Double
            Dim dblLoanAmount As Double
            Dim dblClosingCosts As Double

            dblPurchasePrice = Val(GetOnlyNumbersAndDecimal(strPurchasePrice))
            dblLoanAmount = Val(GetOnlyNumbersAndDecimal(strLoanAmount))
            dblClosingCosts = Val(GetOnlyNumbersAndDecimal(strClosingCosts))

            dblCashInvestment = dblPurchasePrice - dblLoanAmount + dblClosingCosts

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            ElseIf Err.Number = 11 Then
                MsgBox("Division by zero is not allowed.  Please enter new values", 16, "Error")
            End If
        Finally
            If dblCashInvestment = 0 Then
                strCashInvestment = ""
            Else
                strCashInvestment = Format(dblCashInvestment, "$#,##0")
            End If
        End Try
        Return strCashInvestment
    End Function

    ''' <summary>
    ''' Computes the annual cash left after debt service as annual NOI minus twelve monthly
    ''' payments, so 120,000 − 8,000 × 12 gives "$24,000". Multiplication binds first, so only the
    ''' payment is annualized.
    ''' </summary>
    Public Shared Function CalculateNetCashReturn(ByVal strNOI As String, ByVal strMonthlyPI As String) As String
        Dim dblNetCashReturn As Double
        Dim strNetCashReturn As String
        Try
            Dim dblNOI As Double
            Dim dblMonthlyPI As Double

            dblNOI = Val(GetOnlyNumbersAndDecimal(strNOI))
            dblMonthlyPI = Val(GetOnlyNumbersAndDecimal(strMonthlyPI))

            dblNetCashReturn = dblNOI - dblMonthlyPI * 12

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            ElseIf Err.Number = 11 Then
                MsgBox("Division by zero is not allowed.  Please enter new values", 16, "Error")
            End If
        Finally
            If dblNetCashReturn = 0 Then
                strNetCashReturn = ""
            Else
                strNetCashReturn = Format(dblNetCashReturn, "$#,##0")
            End If
        End Try
        Return strNetCashReturn
    End Function

    ''' <summary>
    ''' Divides an annual cash return by the cash invested and applies the named "Percent" format,
    ''' which multiplies by 100 and adds two decimals and a percent sign: 24,000 / 280,000 gives
    ''' "8.57%". A zero investment yields a non-finite value, returned as an empty string.
    ''' </summary>
    Public Shared Function CalculateCashOnCash(ByVal strTotalCashInvestment As String, ByVal strTotalCashReturn As String) As String
        Dim dblCashOnCash As Double
        Dim strCashOnCash As String
        Try
            Dim dblTotalCashInvestment As Double
            Dim dblTotalCashReturn As Double

            dblTotalCashInvestment = Val(GetOnlyNumbersAndDecimal(strTotalCashInvestment))
            dblTotalCashReturn = Val(GetOnlyNumbersAndDecimal(strTotalCashReturn))

            dblCashOnCash = dblTotalCashReturn / dblTotalCashInvestment

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            ElseIf Err.Number = 11 Then
                MsgBox("Division by zero is not allowed.  Please enter new values", 16, "Error")
            End If
        Finally
            If dblCashOnCash = 0 Then
                strCashOnCash = ""
            ElseIf Double.IsInfinity(dblCashOnCash) Or Double.IsNaN(dblCashOnCash) Then
                strCashOnCash = ""
            Else
                strCashOnCash = Format(dblCashOnCash, "Percent")
            End If
        End Try
        Return strCashOnCash
    End Function

    ''' <summary>
    ''' Runs the whole cash-on-cash chain in one call from raw deal figures, using the same
    ''' arithmetic as CalculateCashInvestment, CalculateNetCashReturn and the two-argument overload
    ''' in sequence. Price 1,000,000, closing costs 30,000, loan 750,000, NOI 120,000 and a payment
    ''' of 8,000 give 24,000 / 280,000, returned as "8.57%".
    ''' </summary>
    Public Shared Function CalculateCashOnCash(ByVal strPurchasePrice As String, ByVal strClosingcost As String, ByVal strLoanAmount As String, ByVal strNOI As String, ByVal strMonthlyPI As String) As String
        Dim dblCashOnCash As Double
        Dim strCashOnCash As String
        Try
            Dim dblPurchasePrice As Double
            Dim dblClosingCosts As Double
            Dim dblLoanAmount As Double
            Dim dblNOI As Double
            Dim dblPI As Double
            Dim dblTotalCashInvestment As Double
            Dim dblAnnualCashReturn As Double
            Dim dblTotalCashReturn As Double

            ' CDec round-trips each value through Decimal before it is stored as a Double. A value
            ' beyond the Decimal range raises an overflow, which the Catch reports with the "too
            ' large" message.
            dblPurchasePrice = CDec(Val(GetOnlyNumbersAndDecimal(strPurchasePrice)))
            dblClosingCosts = CDec(Val(GetOnlyNumbersAndDecimal(strClosingcost)))
            dblLoanAmount = CDec(Val(GetOnlyNumbersAndDecimal(strLoanAmount)))
            dblNOI = CDec(Val(GetOnlyNumbersAndDecimal(strNOI)))
            dblPI = CDec(Val(GetOnlyNumbersAndDecimal(strMonthlyPI)))

            dblTotalCashInvestment = dblPurchasePrice + dblClosingCosts - dblLoanAmount
            ' dblAnnualCashReturn holds the annual payment total (monthly payment × 12). It is
            ' subtracted from NOI on the next line to give the cash return that is actually
            ' divided.
            dblAnnualCashReturn = dblPI * 12
            dblTotalCashReturn = dblNOI - dblAnnualCashReturn

            dblCashOnCash = dblTotalCashReturn / dblTotalCashInvestment

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblCashOnCash = 0 Then
                strCashOnCash = ""
            ElseIf Double.IsInfinity(dblCashOnCash) Or Double.IsNaN(dblCashOnCash) Then
                strCashOnCash = ""
            Else
                strCashOnCash = Format(dblCashOnCash, "Percent")
            End If
        End Try
        Return strCashOnCash
    End Function

    ''' <summary>
    ''' Adds a cash return and a principal reduction, the same arithmetic as
    ''' CalculateTotalCashReturn, and returns whole dollars, so 24,000 + 9,210 gives "$33,210".
    ''' </summary>
    Public Shared Function CalculateCashReturnPrincipalReduction(ByVal strTotalCashReturn As String, ByVal strPrincipalReduction As String) As String
        Dim dblCashReturnPrincipalReduction As Double
        Dim strCashReturnPrincipalReduction As String
        Try
            Dim dblTotalCashReturn As Double
            Dim dblPrincipalReduction As Double

            dblTotalCashReturn = Val(GetOnlyNumbersAndDecimal(strTotalCashReturn))
            dblPrincipalReduction = Val(GetOnlyNumbersAndDecimal(strPrincipalReduction))

            dblCashReturnPrincipalReduction = dblTotalCashReturn + dblPrincipalReduction

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblCashReturnPrincipalReduction = 0 Then
                strCashReturnPrincipalReduction = ""
            Else
                strCashReturnPrincipalReduction = Format(dblCashReturnPrincipalReduction, "$#,##0")
            End If
        End Try
        Return strCashReturnPrincipalReduction
    End Function

    ''' <summary>
    ''' Divides a combined return, such as CalculateCashReturnPrincipalReduction produces, by the
    ''' cash invested and shows it as a percentage: 33,210 / 280,000 gives "11.86%". A zero
    ''' investment is returned as an empty string.
    ''' </summary>
    Public Shared Function CalculateROI(ByVal strCashInvestment As String, ByVal strCashReturnPrincipalReduction As String) As String
        Dim dblROI As Double
        Dim strROI As String
        Try
            Dim dblCashInvestment As Double
            Dim dblCashReturnPrincipalReduction As Double

            dblCashInvestment = Val(GetOnlyNumbersAndDecimal(strCashInvestment))
            dblCashReturnPrincipalReduction = Val(GetOnlyNumbersAndDecimal(strCashReturnPrincipalReduction))

            dblROI = dblCashReturnPrincipalReduction / dblCashInvestment

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblROI = 0 Then
                strROI = ""
            ElseIf Double.IsInfinity(dblROI) Or Double.IsNaN(dblROI) Then
                strROI = ""
            Else
                strROI = Format(dblROI, "Percent")
            End If
        End Try
        Return strROI
    End Function

    ''' <summary>
    ''' Sums the principal portion of the first twelve monthly payments, which is how much the
    ''' balance falls in year one. A loan of 100,000 at 6% over 360 months gives about "$1,228".
    ''' </summary>
    Public Shared Function CalculatePrincipalReduction(ByVal strInterestRate As String, ByVal strAmort As String, ByVal strLoanAmount As String) As String
        Dim dblPrincipalReduction As Double = 0
        Dim strPrincipalReduction As String
        Try
            Dim dblInterestRate As Double
            ' intAmort is declared Double here, so the later division by 12 keeps fractions, and
            ' multiplying by 12 in the PPmt call gives back the month count (300 becomes 25, then
            ' 300 again).
            Dim intAmort As Double
            Dim dblLoanAmount As Double
            Dim intMonth As Integer
            Dim dblPrincipal As Double = 0

            ' Converts the annual percentage to an annual fraction; the loop divides it by 12
            ' again to get the monthly rate.
            dblInterestRate = Val(GetOnlyNumbersAndDecimal(strInterestRate)) * 0.01
            ' CInt rounds the month count to a whole number, with halves going to the even
            ' neighbour.
            intAmort = CInt(Val(GetOnlyNumbersAndDecimal(strAmort)))
            intAmort = intAmort / 12
            dblLoanAmount = Val(GetOnlyNumbersAndDecimal(strLoanAmount))

            For intMonth = 1 To 12
                ' PPmt returns the principal part of payment intMonth as a negative amount when
                ' the loan is given as a positive present value, so it is negated before summing.
                ' PPmt rejects a period past the term, so with a term under 12 months the loop
                ' stops with an error at the first month beyond it. That error is swallowed and
                ' the months already summed are still formatted and returned; a zero term fails on
                ' month 1 and returns an empty string.
                dblPrincipal = -1 * PPmt(dblInterestRate / 12, intMonth, intAmort * 12, dblLoanAmount)
                dblPrincipalReduction = dblPrincipalReduction + dblPrincipal

            Next

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblPrincipalReduction = 0 Then
                strPrincipalReduction = ""
            ElseIf Double.IsInfinity(dblPrincipalReduction) Then
                strPrincipalReduction = ""
            Else
                strPrincipalReduction = Format(dblPrincipalReduction, "$#,##0")
            End If
        End Try
        Return strPrincipalReduction
    End Function

    ''' <summary>
    ''' Multiplies a per-square-foot amount by the square footage, so 12.50 × 8,000 gives
    ''' "$100,000".
    ''' </summary>
    Public Shared Function CalculateTotalFromSqFtAmount(ByVal strAmountPerSqFt As String, ByVal strSquareFootage As String) As String
        Dim dblTotal As Double
        Dim strTotal As String
        Try
            Dim dblAmountPerSqFt As Double
            Dim dblSquareFootage As Double

            dblAmountPerSqFt = Val(GetOnlyNumbersAndDecimal(strAmountPerSqFt))
            dblSquareFootage = Val(GetOnlyNumbersAndDecimal(strSquareFootage))
            dblTotal = dblAmountPerSqFt * dblSquareFootage

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblTotal = 0 Then
                strTotal = ""
            Else
                strTotal = Format(dblTotal, "$#,##0")
            End If
        End Try
        Return strTotal
    End Function

    ''' <summary>
    ''' Returns a percentage of a total in dollars. The percent is a number such as 5, so the total
    ''' is scaled by 0.01: 5 of 500,000 gives "$25,000".
    ''' </summary>
    Public Shared Function CalculateDollars(ByVal strTotal As String, ByVal strPercentage As String) As String
        Dim dblDollars As Double
        Dim strDollars As String
        Try
            Dim dblTotal As Double
            Dim dblPercentage As Double

            dblTotal = Val(GetOnlyNumbersAndDecimal(strTotal))
            dblPercentage = Val(GetOnlyNumbersAndDecimal(strPercentage))

            dblDollars = dblTotal * 0.01 * dblPercentage

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblDollars = 0 Then
                strDollars = ""
            Else
                strDollars = Format(dblDollars, "$#,##0")
            End If
        End Try
        Return strDollars
    End Function

    ''' <summary>
    ''' Reverses CalculateDollars but returns through the "Percent" format, so 25,000 of 500,000
    ''' gives "5.00%". When that text is passed into another calculation, the cleaner drops the "%"
    ''' and yields 5, the form CalculateDollars expects. A zero total blanks the result.
    ''' </summary>
    Public Shared Function CalculatePercent(ByVal strTotal As String, ByVal strPercentageDollar As String) As String
        Dim dblPercent As Double
        Dim strPercent As String
        Try
            Dim dblTotal As Double
            Dim dblPercentageDollar As Double


            dblTotal = Val(GetOnlyNumbersAndDecimal(strTotal))
            dblPercentageDollar = Val(GetOnlyNumbersAndDecimal(strPercentageDollar))

            dblPercent = dblPercentageDollar / dblTotal

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If

        Finally
            If dblPercent = 0 Then
                strPercent = ""
            ElseIf Double.IsInfinity(dblPercent) Or Double.IsNaN(dblPercent) Then
                strPercent = ""
            Else
                strPercent = Format(dblPercent, "Percent")
            End If
        End Try
        Return strPercent
    End Function

    ''' <summary>
    ''' Reduces free-form numeric text to characters Val can read: digits, the first decimal point,
    ''' and a leading minus sign, with an accounting-style "(" turned into a minus. For example, "
    ''' $(1,234.50) " becomes "-1234.50", "12.5%" becomes "12.5" and "1.2.3" becomes "1.23". A minus
    ''' sign or "(" that appears after a digit is dropped, so "5-3" becomes "53". When nothing is
    ''' kept the function returns Nothing, which the callers' Val reads as zero.
    ''' </summary>
    Public Shared Function GetOnlyNumbersAndDecimal(ByVal str As String) As String
        Dim intPtr As Integer
        Dim strDoubleCheck As String
        Dim blnDecimal As Boolean
        Dim blnNegative As Boolean
        ' numberstring will contain all the digits that we find in the original string.
        Dim strNumberString As String

        ' Remove any extra white spaces.
        str = Trim(str)

        ' Trim turns Nothing into an empty string, so for blank input the loop does not run at
        ' all.
        For intPtr = 1 To Len(str)
            ' Examine each character and throw away everything except the digits.
            strDoubleCheck = Mid$(str, intPtr, 1)
            If IsNumeric(strDoubleCheck) Then
                strNumberString = strNumberString & strDoubleCheck
            ElseIf strDoubleCheck = "." Then
                ' Only the first "." is appended. blnDecimal is set on every ".", so later points
                ' are skipped rather than ending the number.
                If Not blnDecimal Then
                    strNumberString = strNumberString & strDoubleCheck
                End If
                blnDecimal = True
            ElseIf strDoubleCheck = "-" And strNumberString = "" Then
                strNumberString = strNumberString & strDoubleCheck
            ElseIf strDoubleCheck = "(" And strNumberString = "" Then
                If Not blnNegative Then
                    strNumberString = strNumberString & "-"
                End If
                blnNegative = True
            End If
        Next intPtr

        ' Return the numeric string.
        Return strNumberString
    End Function

    ''' <summary>
    ''' Computes the vacancy loss in dollars by applying the percentage (a number such as 5) to
    ''' rental plus other income. 5% of 400,000 + 20,000 gives 21,000, returned as "$21,000".
    ''' </summary>
    Public Shared Function CalculateVacancyDollars(ByVal strVacancyPercent As String, ByVal strRentalIncome As String, ByVal strOtherIncome As String) As String
        Dim dblVacancyDollars As Double
        Dim strVacancyDollars As String
        Try
            Dim dblVacancyPercent As Double
            Dim dblRentalIncome As Double
            Dim dblOtherIncome As Double

            dblVacancyPercent = Val(GetOnlyNumbersAndDecimal(strVacancyPercent))
            If dblVacancyPercent <> 0 Then
                dblVacancyPercent = dblVacancyPercent / 100
            End If

            dblRentalIncome = Val(GetOnlyNumbersAndDecimal(strRentalIncome))
            dblOtherIncome = Val(GetOnlyNumbersAndDecimal(strOtherIncome))

            dblVacancyDollars = dblVacancyPercent * (dblRentalIncome + dblOtherIncome)

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblVacancyDollars = 0 Then
                strVacancyDollars = ""
            Else
                strVacancyDollars = Format(dblVacancyDollars, "$#,##0")
            End If
        End Try
        Return strVacancyDollars
    End Function

    ''' <summary>
    ''' Reverses CalculateVacancyDollars and returns a plain percentage number with no "%". A
    ''' vacancy of 10,000 on 420,000 of income gives 0.0238…, which the Finally block scales to 2.38
    ''' and returns as "2.38".
    ''' </summary>
    Public Shared Function CalculateVacancyPercent(ByVal strVacancyDollars As String, ByVal strRentalIncome As String, ByVal strOtherIncome As String) As String
        Dim dblVacancyPercent As Double
        Dim strVacancyPercent As String
        Try
            Dim dblVacancyDollars As Double
            Dim dblRentalIncome As Double
            Dim dblOtherIncome As Double

            dblVacancyDollars = Val(GetOnlyNumbersAndDecimal(strVacancyDollars))
            dblRentalIncome = Val(GetOnlyNumbersAndDecimal(strRentalIncome))
            dblOtherIncome = Val(GetOnlyNumbersAndDecimal(strOtherIncome))

            ' With no income there is nothing to divide by, so the percentage is forced to 0 and
            ' Exit Try jumps ahead; the Finally block still runs and returns an empty string.
            If dblRentalIncome + dblOtherIncome = 0 Then
                dblVacancyPercent = 0
                Exit Try
            End If

            dblVacancyPercent = dblVacancyDollars / (dblRentalIncome + dblOtherIncome)

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            ' The scaling to a percentage happens here rather than in the Try, so it applies on
            ' every path, including after Exit Try or a caught error, where 0 × 100 stays 0.
            dblVacancyPercent = dblVacancyPercent * 100
            If dblVacancyPercent = 0 Then
                strVacancyPercent = ""
            ElseIf InStr(CStr(dblVacancyPercent), ".") <> 0 Then
                ' "0.00" gives two decimals without digit grouping. A whole percentage such as 5
                ' skips this branch and is returned as "5".
                strVacancyPercent = Format(dblVacancyPercent, "0.00")
            Else
                strVacancyPercent = dblVacancyPercent
            End If
        End Try
        Return strVacancyPercent
    End Function

    ''' <summary>
    ''' Builds effective gross income from its income parts as rental plus other income minus
    ''' vacancy, so 400,000 + 20,000 − 21,000 gives "$399,000".
    ''' </summary>
    Public Shared Function CalculateEffectiveGrossIncome(ByVal strVacancyDollars As String, ByVal strRentalIncome As String, ByVal strOtherIncome As String) As String
        Dim strEffectiveGrossIncome As String
        Dim dblEffectiveGrossIncome As Double
        Try
            Dim dblVacancyDollars As Double
            Dim dblRentalIncome As Double
            Dim dblOtherIncome As Double

            dblVacancyDollars = Val(GetOnlyNumbersAndDecimal(strVacancyDollars))
            dblRentalIncome = Val(GetOnlyNumbersAndDecimal(strRentalIncome))
            dblOtherIncome = Val(GetOnlyNumbersAndDecimal(strOtherIncome))

            dblEffectiveGrossIncome = dblRentalIncome + dblOtherIncome - dblVacancyDollars

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblEffectiveGrossIncome = 0 Then
                strEffectiveGrossIncome = ""
            Else
                strEffectiveGrossIncome = Format(dblEffectiveGrossIncome, "$#,##0")
            End If
        End Try
        Return strEffectiveGrossIncome
    End Function

    ''' <summary>
    ''' Adds management expense, other expenses and the replacement reserve. Blank inputs are read
    ''' as zero, so any subset of the three can be filled in.
    ''' </summary>
    Public Shared Function CalculateTotalExpenses(ByVal strManagementExpense As String, ByVal strOtherExpenses As String, ByVal strReplacementReserve As String) As String
        Dim dblTotalExpenses As Double
        Dim strTotalExpenses As String
        Try
            Dim dblManagementExpense As Double
            Dim dblOtherExpenses As Double
            Dim dblReplacementReserve As Double

            dblManagementExpense = Val(GetOnlyNumbersAndDecimal(strManagementExpense))
            dblOtherExpenses = Val(GetOnlyNumbersAndDecimal(strOtherExpenses))
            dblReplacementReserve = Val(GetOnlyNumbersAndDecimal(strReplacementReserve))

            dblTotalExpenses = dblManagementExpense + dblOtherExpenses + dblReplacementReserve

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblTotalExpenses = 0 Then
                strTotalExpenses = ""
            Else
                strTotalExpenses = Format(dblTotalExpenses, "$#,##0")
            End If
        End Try
        Return strTotalExpenses
    End Function

    ''' <summary>
    ''' Adds the replacement reserve back after subtracting total expenses. When the reserve is part
    ''' of those expenses, as CalculateTotalExpenses builds them, the result excludes the reserve:
    ''' 399,000 − 150,000 + 20,000 gives "$269,000".
    ''' </summary>
    Public Shared Function CalculateNOIwithoutRR(ByVal strEffectiveGrossIncome As String, ByVal strTotalExpenses As String, ByVal strReplacementReserve As String) As String
        Dim dblNOI As Double
        Dim strNOI As String
        Try
            Dim dblEffectiveGrossIncome As Double
            Dim dblTotalExpenses As Double
            Dim dblReplacementReserve As Double

            dblEffectiveGrossIncome = Val(GetOnlyNumbersAndDecimal(strEffectiveGrossIncome))
            dblTotalExpenses = Val(GetOnlyNumbersAndDecimal(strTotalExpenses))
            dblReplacementReserve = Val(GetOnlyNumbersAndDecimal(strReplacementReserve))

            dblNOI = dblEffectiveGrossIncome - dblTotalExpenses + dblReplacementReserve

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblNOI = 0 Then
                strNOI = ""
            Else
                strNOI = Format(dblNOI, "$#,##0")
            End If
        End Try
        Return strNOI
    End Function

    ''' <summary>
    ''' Subtracts total expenses from EGI with the reserve left in, so 399,000 − 150,000 gives
    ''' "$249,000".
    ''' </summary>
    Public Shared Function CalculateNOIwithRR(ByVal strEffectiveGrossIncome As String, ByVal strTotalExpenses As String) As String
        Dim dblNOI As Double
        Dim strNOI As String
        Try
            Dim dblEffectiveGrossIncome As Double
            Dim dblTotalExpenses As Double

            dblEffectiveGrossIncome = Val(GetOnlyNumbersAndDecimal(strEffectiveGrossIncome))
            dblTotalExpenses = Val(GetOnlyNumbersAndDecimal(strTotalExpenses))

            dblNOI = dblEffectiveGrossIncome - dblTotalExpenses

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblNOI = 0 Then
                strNOI = ""
            Else
                strNOI = Format(dblNOI, "$#,##0")
            End If
        End Try
        Return strNOI
    End Function

    ''' <summary>
    ''' Computes the monthly payment on a loan sized from price and LTV. Rate 6, price 1,000,000,
    ''' LTV 75 and a 360-month term give a 750,000 loan, and Pmt yields about 4,496.63, returned as
    ''' "$4,496.63". The interest-only branch gives 0.06 × 750,000 / 12, returned as "$3,750.00".
    ''' </summary>
    Public Shared Function CalculateMonthlyPandI(ByVal strInterestRate As String, ByVal strPurchasePrice As String, ByVal strLTV As String, ByVal strAmort As String) As String
        Dim dblMonthlyPI As Double
        Dim strMonthlyPI As String
        Try
            Dim dblInterestRate As Double
            Dim intLTV As Integer
            Dim intAmort As Integer
            Dim dblPurchasePrice As Double

            dblInterestRate = Val(GetOnlyNumbersAndDecimal(strInterestRate))
            ' Assigning Val's Double to an Integer under Option Strict Off rounds to the nearest
            ' whole number, with ties going to the even one, so an LTV of 75.5 is used as 76.
            intLTV = Val(GetOnlyNumbersAndDecimal(strLTV))
            intAmort = Val(GetOnlyNumbersAndDecimal(strAmort))
            ' The term arrives in months and is converted to whole years. Integer rounding means
            ' 30 months becomes 2 years (2.5 rounds to even), and the payment is then computed
            ' over 24 months.
            intAmort = intAmort / 12
            dblPurchasePrice = Val(GetOnlyNumbersAndDecimal(strPurchasePrice))

            ' A payment is computed only when all four inputs are nonzero.
            If dblInterestRate <> 0 And dblPurchasePrice <> 0 And intLTV <> 0 And intAmort <> 0 Then
                ' A term that rounds to 1000 years after the division, about 12,000 months, is
                ' what selects this branch.
                If intAmort = 1000 Then 'interest only is represented as 1000 years... WEIRD!
                    ' The loan principal is rebuilt from the raw strPurchasePrice with CDbl, not
                    ' from the cleaned dblPurchasePrice. The price text must therefore be
                    ' something CDbl accepts; otherwise the error is swallowed and an empty string
                    ' is returned.
                    dblMonthlyPI = (dblInterestRate * 0.01 * (CDbl(strPurchasePrice) / 100 * intLTV)) / 12

                Else
                    ' Pmt takes the monthly rate and the term in months (years × 12) and returns a
                    ' negative amount for a positive principal, hence the multiplication by −1.
                    dblMonthlyPI = Pmt(dblInterestRate * 0.01 / 12, intAmort * 12, CDbl(strPurchasePrice) / 100 * intLTV) * -1
                End If
            Else
                dblMonthlyPI = ""
            End If

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If Val(dblMonthlyPI) = 0 Then
                strMonthlyPI = ""
            ElseIf Double.IsInfinity(dblMonthlyPI) Then
                strMonthlyPI = ""
            Else
                strMonthlyPI = Format(dblMonthlyPI, "$#,##0.00")
            End If
        End Try
        Return strMonthlyPI
    End Function

    ''' <summary>
    ''' Computes a monthly payment directly from a loan amount. Interest-only is recognised by the
    ''' exact text "Interest Only" or "I/O", which would otherwise clean to 0 months; for those, the
    ''' payment is the annual rate on the loan divided by 12. A loan of 750,000 at 6% over 360
    ''' months gives "$4,496.63".
    ''' </summary>
    Public Shared Function CalculateMonthlyPandI(ByVal strInterestRate As String, ByVal strAmort As String, ByVal strLoanAmount As String) As String
        Dim dblMonthlyPI As Double
        Dim strMonthlyPI As String
        Try
            Dim dblInterestRate As Double
            Dim intAmort As Integer
            Dim dblLoanAmount As Double

            dblInterestRate = Val(GetOnlyNumbersAndDecimal(strInterestRate))
            intAmort = Val(GetOnlyNumbersAndDecimal(strAmort))
            ' Months are rounded to whole years with the same Integer rounding as the
            ' four-argument overload, so a term that is not a multiple of 12 months is shifted to
            ' the nearest whole year.
            intAmort = intAmort / 12
            ' The CDec round-trip raises an overflow (error 6, with its message) for a loan amount
            ' beyond the Decimal range.
            dblLoanAmount = CDec(Val(GetOnlyNumbersAndDecimal(strLoanAmount)))
            Dim dblInterest As Double = dblInterestRate * 0.01

            If strAmort = "Interest Only" Or strAmort = "I/O" Then
                dblMonthlyPI = (dblInterest * dblLoanAmount) / 12
            Else
                ' A zero term, from blank or non-numeric text other than the two interest-only
                ' labels, makes Pmt raise an error. The error is swallowed and an empty string
                ' comes back.
                dblMonthlyPI = Pmt(dblInterest / 12, intAmort * 12, dblLoanAmount) * -1
            End If

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblMonthlyPI = 0 Then
                strMonthlyPI = ""
            ElseIf Double.IsInfinity(dblMonthlyPI) Then
                strMonthlyPI = ""
            Else
                strMonthlyPI = Format(dblMonthlyPI, "$#,##0.00")
            End If
        End Try
        Return strMonthlyPI
    End Function

    ''' <summary>
    ''' Divides an annual payment by 12 and returns the Double's plain text with no currency format
    ''' or rounding, so "$50,000" comes back as a long unrounded decimal beginning 4166.666.
    ''' </summary>
    Public Shared Function CalculateMonthlyPandI(ByVal strAnnualPI As String) As String
        Dim dblMonthlyPI As Double
        Dim strMonthlyPI As String
        Try
            Dim dblAnnualPI As Double

            dblAnnualPI = Val(GetOnlyNumbersAndDecimal(strAnnualPI))
            dblMonthlyPI = dblAnnualPI / 12

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblMonthlyPI = 0 Then
                strMonthlyPI = ""
            Else
                strMonthlyPI = dblMonthlyPI
            End If
        End Try
        Return strMonthlyPI
    End Function

    ''' <summary>
    ''' Multiplies a monthly payment by twelve and formats with cents, so 4,496.63 gives
    ''' "$53,959.56".
    ''' </summary>
    Public Shared Function CalculateAnnualPandI(ByVal strMonthlyPI As String) As String
        Dim dblAnnualPI As Double
        Dim strAnnualPI As String
        Try
            Dim dblMonthlyPI As Double

            dblMonthlyPI = Val(GetOnlyNumbersAndDecimal(strMonthlyPI))
            dblAnnualPI = dblMonthlyPI * 12

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblAnnualPI = 0 Then
                strAnnualPI = ""
            Else
                strAnnualPI = Format(dblAnnualPI, "$#,##0.00")
            End If
        End Try
        Return strAnnualPI
    End Function

    ''' <summary>
    ''' Annual counterpart of the four-argument CalculateMonthlyPandI, with the same rounding of LTV
    ''' and term. Interest-only gives the rate on the loan for a full year, such as 0.06 × 750,000 =
    ''' "$45,000.00". Otherwise the monthly Pmt result is multiplied by 12, roughly $53,960 for the
    ''' same loan over 360 months.
    ''' </summary>
    Public Shared Function CalculateAnnualPandI(ByVal strInterestRate As String, ByVal strPurchasePrice As String, ByVal strLTV As String, ByVal strAmort As String) As String
        Dim dblAnnualPI As Double
        Dim strAnnualPI As String
        Try
            Dim dblInterestRate As Double
            Dim intLTV As Integer
            Dim intAmort As Integer
            Dim dblPurchasePrice As Double

            dblInterestRate = Val(GetOnlyNumbersAndDecimal(strInterestRate))
            intLTV = Val(GetOnlyNumbersAndDecimal(strLTV))
            intAmort = Val(GetOnlyNumbersAndDecimal(strAmort))
            intAmort = intAmort / 12
            dblPurchasePrice = Val(GetOnlyNumbersAndDecimal(strPurchasePrice))

            If dblInterestRate <> 0 And dblPurchasePrice <> 0 And intLTV <> 0 And intAmort <> 0 Then
                If intAmort = 1000 Then 'interest only is represented as 1000 years... WEIRD!
                    ' As in the monthly version, the loan is rebuilt from the raw price text, here
                    ' through Decimal. Text that cannot be converted ends in an empty string.
                    dblAnnualPI = dblInterestRate * 0.01 * (CType(strPurchasePrice, Decimal) / 100 * intLTV)

                Else
                    dblAnnualPI = Pmt(dblInterestRate * 0.01 / 12, intAmort * 12, CDec(CDbl(strPurchasePrice) / 100 * intLTV)) * -1
                    dblAnnualPI = dblAnnualPI * 12
                End If
            Else
                ' A missing input leaves a zero result, which the Finally block turns into an
                ' empty string.
                dblAnnualPI = 0
            End If

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If Val(dblAnnualPI) = 0 Then
                strAnnualPI = ""
            ElseIf Double.IsInfinity(dblAnnualPI) Then
                strAnnualPI = ""
            Else
                strAnnualPI = Format(dblAnnualPI, "$#,##0.00")
            End If
        End Try
        Return strAnnualPI
    End Function

    ''' <summary>
    ''' Computes closing costs as a percentage of price, so 3 on 1,000,000 gives "$30,000".
    ''' </summary>
    Public Shared Function CalculateClosingCostDollars(ByVal strClosingCostPercent As String, ByVal strPurchasePrice As String) As String
        Dim dblClosingCostDollars As Double
        Dim strClosingCostDollars As String
        Try
            Dim dblClosingCostPercent As Double
            Dim dblPurchasePrice As Double

            dblClosingCostPercent = Val(GetOnlyNumbersAndDecimal(strClosingCostPercent))
            If dblClosingCostPercent <> 0 Then
                dblClosingCostPercent = dblClosingCostPercent / 100
            End If

            dblPurchasePrice = Val(GetOnlyNumbersAndDecimal(strPurchasePrice))

            dblClosingCostDollars = dblClosingCostPercent * dblPurchasePrice

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblClosingCostDollars = 0 Then
                strClosingCostDollars = ""
            Else
                strClosingCostDollars = Format(dblClosingCostDollars, "$#,##0")
            End If
        End Try
        Return strClosingCostDollars
    End Function

    ''' <summary>
    ''' Reverses CalculateClosingCostDollars and returns a plain percentage number. Costs of 25,000
    ''' on 1,000,000 give 0.025, which the Finally block scales to 2.5 and returns as "2.50" because
    ''' its text contains a decimal point. A zero price is forced to zero through Exit Try and
    ''' returns an empty string.
    ''' </summary>
    Public Shared Function CalculateClosingCostPercent(ByVal strClosingCostDollars As String, ByVal strPurchasePrice As String) As String
        Dim dblClosingCostPercent As Double
        Dim strClosingCostPercent As String
        Try
            Dim dblClosingCostDollars As Double
            Dim dblPurchasePrice As Double

            dblClosingCostDollars = Val(GetOnlyNumbersAndDecimal(strClosingCostDollars))
            dblPurchasePrice = Val(GetOnlyNumbersAndDecimal(strPurchasePrice))

            If dblPurchasePrice = 0 Then
                dblClosingCostPercent = 0
                Exit Try
            End If

            dblClosingCostPercent = dblClosingCostDollars / dblPurchasePrice

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            dblClosingCostPercent = dblClosingCostPercent * 100
            If dblClosingCostPercent = 0 Then
                strClosingCostPercent = ""
            ElseIf InStr(CStr(dblClosingCostPercent), ".") <> 0 Then
                strClosingCostPercent = Format(dblClosingCostPercent, "0.00")
            Else
                strClosingCostPercent = dblClosingCostPercent
            End If
        End Try
        Return strClosingCostPercent
    End Function

    ''' <summary>
    ''' Adds net cash return and a principal reduction, such as CalculatePrincipalReduction returns,
    ''' in whole dollars, so 24,000 + 1,228 gives "$25,228".
    ''' </summary>
    Public Shared Function CalculateTotalCashReturn(ByVal strNetCashReturn As String, ByVal strPrincipalReduction As String) As String
        Dim dblTotalCashReturn As Double
        Dim strTotalCashReturn As String
        Try
            Dim dblNetCashReturn As Double
            Dim dblPrincipalReduction As Double

            dblNetCashReturn = Val(GetOnlyNumbersAndDecimal(strNetCashReturn))
            dblPrincipalReduction = Val(GetOnlyNumbersAndDecimal(strPrincipalReduction))

            dblTotalCashReturn = dblNetCashReturn + dblPrincipalReduction

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblTotalCashReturn = 0 Then
                strTotalCashReturn = ""
            Else
                strTotalCashReturn = Format(dblTotalCashReturn, "$#,##0")
            End If
        End Try
        Return strTotalCashReturn
    End Function
#End Region

#Region "GeneralCalculationRoutines"
    ''' <summary>
    ''' These general helpers parse both texts the same way and return the raw Double as text
    ''' through Option Strict Off, with no currency symbol, grouping or rounding, in the current
    ''' culture's decimal format. Zero still comes back empty. For example, "$1,000" + "250.5" gives
    ''' "1250.5".
    ''' </summary>
    Public Shared Function CalculateAddition(ByVal strValue1 As String, ByVal strValue2 As String) As String
        Dim dblAddition As Double
        Dim strAddition As String
        Try
            Dim dblValue1 As Double
            Dim dblValue2 As Double

            dblValue1 = Val(GetOnlyNumbersAndDecimal(strValue1))
            dblValue2 = Val(GetOnlyNumbersAndDecimal(strValue2))

            dblAddition = dblValue1 + dblValue2

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblAddition = 0 Then
                strAddition = ""
            Else
                strAddition = dblAddition
            End If
        End Try
        Return strAddition
    End Function

    ''' <summary>
    ''' Returns the product of the two cleaned values, so "12.5" × "$8,000" gives "100000".
    ''' </summary>
    Public Shared Function CalculateMultiplication(ByVal strValue1 As String, ByVal strValue2 As String) As String
        Dim dblMultiplication As Double
        Dim strMultiplication As String
        Try
            Dim dblValue1 As Double
            Dim dblValue2 As Double

            dblValue1 = Val(GetOnlyNumbersAndDecimal(strValue1))
            dblValue2 = Val(GetOnlyNumbersAndDecimal(strValue2))

            dblMultiplication = dblValue1 * dblValue2

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblMultiplication = 0 Then
                strMultiplication = ""
            Else
                strMultiplication = dblMultiplication
            End If
        End Try
        Return strMultiplication
    End Function

    ''' <summary>
    ''' Divides the first value by the second, so "10" / "4" gives "2.5".
    ''' </summary>
    Public Shared Function CalculateDivision(ByVal strValue1 As String, ByVal strValue2 As String) As String
        Dim dblDivision As Double
        Dim strDivision As String
        Try
            Dim dblValue1 As Double
            Dim dblValue2 As Double

            dblValue1 = Val(GetOnlyNumbersAndDecimal(strValue1))
            dblValue2 = Val(GetOnlyNumbersAndDecimal(strValue2))

            ' A zero or blank divisor skips the division, so the result stays 0 and comes back as
            ' an empty string instead of an infinity.
            If dblValue2 <> 0 Then
                dblDivision = dblValue1 / dblValue2
            End If

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblDivision = 0 Then
                strDivision = ""
            Else
                strDivision = dblDivision
            End If
        End Try
        Return strDivision
    End Function

    ''' <summary>
    ''' Returns Value1 − Value2. Equal inputs give an empty string rather than "0".
    ''' </summary>
    Public Shared Function CalculateSubtraction(ByVal strValue1 As String, ByVal strValue2 As String) As String
        Dim dblSubtraction As Double
        Dim strSubtraction As String
        Try
            Dim dblValue1 As Double
            Dim dblValue2 As Double

            dblValue1 = Val(GetOnlyNumbersAndDecimal(strValue1))
            dblValue2 = Val(GetOnlyNumbersAndDecimal(strValue2))

            dblSubtraction = dblValue1 - dblValue2

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblSubtraction = 0 Then
                strSubtraction = ""
            Else
                strSubtraction = dblSubtraction
            End If
        End Try
        Return strSubtraction
    End Function

    ''' <summary>
    ''' Returns a percentage of a value as a plain number, so 15 of 200 gives "30".
    ''' </summary>
    Public Shared Function CalculatePercentOf(ByVal strPercent As String, ByVal strValue As String) As String
        Dim dblPercentOfValue As Double
        Dim strPercentOfValue As String
        Try
            Dim dblPercent As Double
            Dim dblValue As Double

            dblPercent = Val(GetOnlyNumbersAndDecimal(strPercent))

            If dblPercent <> 0 Then
                dblPercent = dblPercent / 100
            End If

            dblValue = Val(GetOnlyNumbersAndDecimal(strValue))

            dblPercentOfValue = dblPercent * dblValue

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblPercentOfValue = 0 Then
                strPercentOfValue = ""
            Else
                strPercentOfValue = dblPercentOfValue
            End If
        End Try
        Return strPercentOfValue
    End Function
#End Region

#Region "Property and Capital Items"
    ''' <summary>
    ''' Computes the management fee in dollars as a percentage of effective gross income, so 5 on
    ''' 399,000 gives "$19,950".
    ''' </summary>
    Public Shared Function CalculateManagementExpenseDollars(ByVal strManagementExpensePercent As String, ByVal strEffectiveGrossIncome As String) As String
        Dim dblManagementExpenseDollars As Double
        Dim strManagementExpenseDollars As String
        Try
            Dim dblManagementExpensePercent As Double
            Dim dblEffectiveGrossIncome As Double

            dblManagementExpensePercent = Val(GetOnlyNumbersAndDecimal(strManagementExpensePercent))
            If dblManagementExpensePercent <> 0 Then
                dblManagementExpensePercent = dblManagementExpensePercent / 100
            End If

            dblEffectiveGrossIncome = Val(GetOnlyNumbersAndDecimal(strEffectiveGrossIncome))

            dblManagementExpenseDollars = dblManagementExpensePercent * dblEffectiveGrossIncome

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            If dblManagementExpenseDollars = 0 Then
                strManagementExpenseDollars = ""
            Else
                strManagementExpenseDollars = Format(dblManagementExpenseDollars, "$#,##0")
            End If
        End Try
        Return strManagementExpenseDollars
    End Function

    ''' <summary>
    ''' Reverses CalculateManagementExpenseDollars and returns a plain percentage number. A fee of
    ''' 19,950 on EGI of 399,000 gives 0.05, which is scaled to 5 and returned as "5". A zero EGI
    ''' exits early and returns an empty string.
    ''' </summary>
    Public Shared Function CalculateManagementExpensePercent(ByVal strManagementExpenseDollars As String, ByVal strEffectiveGrossIncome As String) As String
        Dim dblManagementExpensePercent As Double
        Dim strManagementExpensePercent As String
        Try
            Dim dblManagementExpenseDollars As Double
            Dim dblEffectiveGrossIncome As Double

            dblManagementExpenseDollars = Val(GetOnlyNumbersAndDecimal(strManagementExpenseDollars))
            dblEffectiveGrossIncome = Val(GetOnlyNumbersAndDecimal(strEffectiveGrossIncome))

            If dblEffectiveGrossIncome = 0 Then
                dblManagementExpensePercent = 0
                Exit Try
            End If

            dblManagementExpensePercent = dblManagementExpenseDollars / dblEffectiveGrossIncome

        Catch ex As Exception
            If Err.Number = 6 Or Err.Number = 380 Then
                MsgBox("The numbers you have entered are too large to calculate! Please try a smaller number!", 16, "Error")
            End If
        Finally
            ' The scaling happens here so that it runs on every path; 0 × 100 stays 0 and is
            ' blanked below.
            dblManagementExpensePercent = dblManagementExpensePercent * 100
            If dblManagementExpensePercent = 0 Then
                strManagementExpensePercent = ""
            ElseIf InStr(CStr(dblManagementExpensePercent), ".") <> 0 Then
                strManagementExpensePercent = Format(dblManagementExpensePercent, "0.00")
            Else
                strManagementExpensePercent = dblManagementExpensePercent
            End If

        End Try
        Return strManagementExpensePercent
    End Function
#End Region

#Region "Loan Entries"
    ''' <summary>
    ''' Finds the largest loan a borrower's payment capacity supports: CalculatePaymentFromDebt
    ''' supplies the payment, and the three-argument overload turns it into a present value. Income
    ''' of 6,000, debt payments of 500 and a ratio of 36 give a payment of 1,660, which at 6% over
    ''' 360 months supports about 277,000.
    ''' </summary>
    Public Shared Function CalculatePrincipal(ByVal dblInterestRate As Double, ByVal intAmort As Integer, ByVal intIncome As Integer, ByVal intCurrentDebt As Integer, ByVal dblDebtRatio As Double) As Double
        Dim dblPayment As Double
        dblPayment = CalculatePaymentFromDebt(intIncome, intCurrentDebt, dblDebtRatio)
        Return CalculatePrincipal(dblPayment, dblInterestRate, intAmort)
    End Function
    ''' <summary>
    ''' Computes the present value of a level monthly payment. r is the annual percentage divided by
    ''' 12 and by 100, intAmort is the number of monthly payments, and the result is P × ((1+r)^n −
    ''' 1) / (r(1+r)^n). A payment of 599.55 at 6% over 360 months gives about 100,000. A zero rate
    ''' makes the denominator zero, and the function returns 0.
    ''' </summary>
    Public Shared Function CalculatePrincipal(ByVal dblPayment As Double, ByVal dblInterestRate As Double, ByVal intAmort As Integer) As Double
        Dim tmp As Double
        Dim tmp1 As Double

        dblInterestRate = dblInterestRate / 12 / 100
        tmp = (1 + dblInterestRate) ^ intAmort
        tmp1 = dblInterestRate * tmp

        If tmp1 <> 0 Then
            Return dblPayment * (tmp - 1) / tmp1
        Else
            Return 0
        End If

    End Function
    ''' <summary>
    ''' Returns the total value implied by a down payment and an LTV. The down payment covers (100 −
    ''' LTV)%, so 50,000 at an LTV of 80 gives 50,000 / 0.2 = 250,000. An LTV of 100 divides by zero
    ''' and returns infinity, since Double division raises no error and nothing here handles that
    ''' case.
    ''' </summary>
    Public Shared Function CalculatePrincipal(ByVal dblDownPayment As Double, ByVal dblLTV As Double) As Double
        Dim dblPercent As Double

        dblPercent = (100 - dblLTV) / 100

        Return dblDownPayment / dblPercent
    End Function

    ''' <summary>
    ''' Computes monthly payment capacity as the ratio (a percentage) of income minus existing debt
    ''' payments, so 6,000 × 0.36 − 500 = 1,660. A negative result means existing debt already
    ''' exceeds the ratio.
    ''' </summary>
    Public Shared Function CalculatePaymentFromDebt(ByVal intIncome As Integer, ByVal intCurrentDebt As Integer, ByVal dblDebtRatio As Double) As Double
        dblDebtRatio = dblDebtRatio / 100
        Return (intIncome * dblDebtRatio) - intCurrentDebt
    End Function


    Public Shared Function CalculateMaxHomeAfforded(ByVal dblMaxMortgage As Double, ByVal dblDownPayment As Double, ByVal intLTV As Integer) As Double
    End Function

#End Region

End Class
