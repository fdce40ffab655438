' Loads, saves and deletes property financial records by calling SQL Server stored procedures
' through helpers from SYSATRABase and the imported FenriLio modules. Every database method keeps
' one order: it assigns the procedure name to the shared SQL member, calls InitializeCommand, adds
' parameters, and then runs FillDataSet or ExecuteStoredProcedure. SavePropertyFinancial is the
' public write path. It chooses AddPropertyFinancial or UpdatePropertyFinancial by whether the
' object's key is still zero, and both send the same full column set. The two GetPropertyFinancial
' overloads copy the first returned row onto a clsPropertyFinancial field by field, turning nulls
' into empty strings and filling in default expense years; Option Strict Off lets those string
' results be assigned without explicit conversions.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports FenriLio.GlobalFunctions
Imports FenriLio.DatabaseFunctions


''' <summary>
''' Each instance holds one command context inherited from SYSATRABase. Every method overwrites SQL
''' and re-initializes that command, so calls on one instance must run one after another, not
''' interleaved.
''' </summary>
Public Class SYSATRAPropertyFinancial

Inherits SYSATRABase


''' <summary>
''' Company and Application are passed unchanged to the base constructor, which sets up whatever the
''' database helpers need; this class adds no state of its own.
''' </summary>
Sub New(ByVal Company As String, ByVal Application As String)

MyBase.New(Company, Application)


End Sub
''' <summary>
''' Overloads hides the base Dispose by signature and only forwards to it, so all cleanup is done by
''' SYSATRABase.
''' </summary>
Overloads Sub Dispose()
    MyBase.Dispose()
End Sub


Public Enum eCalculatorType As Integer
    eCashOnCash = 1
    eFull = 2
    eNOI = 3
    eValueLoan = 4
End Enum


''' <summary>
''' Runs the list procedure with no parameters and returns every row it yields. The rows are not
''' mapped to objects, so callers read columns by name from the DataSet.
''' </summary>
Function GetPropertyFinancialList() As DataSet
    Dim PropertyFinancialDS As New DataSet

    ' SQL is set before InitializeCommand, as in every other method here, so the command is built
    ' for this procedure and not for whatever the previous call left in SQL.
    SQL = "usp_GetPropertyFinancials"
    InitializeCommand()
    ' The table inside the returned DataSet is named after the procedure, so callers look it up as
    ' "usp_GetPropertyFinancials".
    FillDataSet(PropertyFinancialDS, "usp_GetPropertyFinancials")

    Return PropertyFinancialDS
End Function


''' <summary>
''' Central write entry point. It returns the Add or Update result, or the Boolean default False
''' when nothing is saved. On an insert it also writes the newly assigned key back onto propfin, so
''' the same object can later be saved again as an update.
''' </summary>
Function SavePropertyFinancial(ByVal propfin As clsPropertyFinancial) As Boolean


    ' When MarkToSave is not True, neither branch runs and the function ends without a Return, so
    ' VB yields False and nothing reaches the database.
    If propfin.MarkToSave = True Then
        ' Val reads the key's leading numeric text, so "" and "0" both give 0 and lead to an
        ' insert, while "57" gives 57 and leads to an update. A key with no leading digits also
        ' counts as new.
        If Val(propfin.PropertyFinancialsUC) = 0 Then
            ' The new key is stored on propfin before AddPropertyFinancial runs, because the add
            ' procedure receives the key as a parameter instead of generating it. The arguments
            ' name the table and key column that GetNextUniqueCode works against.
            propfin.PropertyFinancialsUC = GetNextUniqueCode("tblPropertyFinancials", "PropertyFinancialsUC", "", 0L, False)
            Return AddPropertyFinancial(propfin)
        Else
            ' A non-zero key means the record already exists, so the existing row identified by
            ' that key is updated and no new key is drawn.
            Return UpdatePropertyFinancial(propfin)
        End If
    End If

End Function


''' <summary>
''' Sends every field of propfin to the add procedure. The parameter names must match that
''' procedure's declared parameters, and this list must stay in step with UpdatePropertyFinancial
''' and with both GetPropertyFinancial mappings whenever a column is added or renamed.
''' </summary>
Private Function AddPropertyFinancial(ByVal propfin As clsPropertyFinancial) As Boolean

    ' The procedure name is assigned before InitializeCommand so that AddParameter attaches the
    ' following values to this insert command.
    SQL = "usp_AddPropertyFinancial"
InitializeCommand()

' This key was just assigned by SavePropertyFinancial; AddPropertyFinancial is private and reached
' only through that path.
AddParameter("@PropertyFinancialsUC", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsUC, True, -1))
AddParameter("@PropertyFinancialsPropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsPropertyUC_FK, True, -1))
' Keys, the calculator type, term, amortization and the two type-selected fields are sent as
' 4-byte Int through SqlFormatNumberValue with the same True and -1 arguments each time, so every
' integer field is formatted by one rule.
AddParameter("@PropertyFinancialsCalculatorType", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsCalculatorType, True, -1))
' Money, percentage and similar figures travel as VarChar of length 20 through SqlFormatCharValue,
' so they are stored as text and any arithmetic on them happens outside this class.
AddParameter("@PropertyFinancialsEffectiveGrossIncome", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsEffectiveGrossIncome))
AddParameter("@PropertyFinancialsVacancyPercent", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsVacancyPercent))
AddParameter("@PropertyFinancialsVacancyDollars", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsVacancyDollars))
AddParameter("@PropertyFinancialsReserveExpenses", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsReserveExpenses))
AddParameter("@PropertyFinancialsLoanType", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLoanType))
AddParameter("@PropertyFinancialsCapRate", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsCapRate))
AddParameter("@PropertyFinancialsInterestRate", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsInterestRate))
AddParameter("@PropertyFinancialsLTV", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLTV))
AddParameter("@PropertyFinancialsPurchasePrice", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsPurchasePrice))
AddParameter("@PropertyFinancialsLoanAmount", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLoanAmount))
AddParameter("@PropertyFinancialsTerm", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsTerm, True, -1))
AddParameter("@PropertyFinancialsAmort", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsAmort, True, -1))
AddParameter("@PropertyFinancialsOtherIncome", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsOtherIncome))
AddParameter("@PropertyFinancialsRentalIncome", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsRentalIncome))
AddParameter("@PropertyFinancialsAdditionalRentalIncome", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsAdditionalRentalIncome))
AddParameter("@PropertyFinancialsManagementExpensePercent", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsManagementExpensePercent))
AddParameter("@PropertyFinancialsManagementExpenseDollars", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsManagementExpenseDollars))
AddParameter("@PropertyFinancialsOtherExpenses", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsOtherExpenses))
AddParameter("@PropertyFinancialsTotalExpenses", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsTotalExpenses))
' Both expense years are passed as they are, with no formatting helper, as 4-character VarChar.
' GetPropertyFinancial fills these with four-digit year strings when they were empty.
AddParameter("@PropertyFinancialsExpensesYrMin", SqlDbType.VarChar, 4, propfin.PropertyFinancialsExpensesYrMin)
AddParameter("@PropertyFinancialsExpensesYrMax", SqlDbType.VarChar, 4, propfin.PropertyFinancialsExpensesYrMax)
AddParameter("@PropertyFinancialsNOIBeforeRR", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsNOIBeforeRR))
AddParameter("@PropertyFinancialsNOIAfterRR", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsNOIAfterRR))
AddParameter("@PropertyFinancialsROI_PurchasePrice", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsROI_PurchasePrice))
AddParameter("@PropertyFinancialsROI_ClosingCostPercent", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsROI_ClosingCostPercent))
AddParameter("@PropertyFinancialsROI_ClosingCostDollars", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsROI_ClosingCostDollars))
AddParameter("@PropertyFinancialsROI_LoanAmount", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsROI_LoanAmount))
AddParameter("@PropertyFinancialsROI_NOI", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsROI_NOI))
AddParameter("@PropertyFinancialsROI_MonthlyPI", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsROI_MonthlyPI))
AddParameter("@PropertyFinancialsTIDollars", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsTIDollars))
AddParameter("@PropertyFinancialsTIDollarsPerSqFt", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsTIDollarsPerSqFt))
AddParameter("@PropertyFinancialsTISqFt", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsTISqFt))
AddParameter("@PropertyFinancialsTIDollarsPerUnit", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsTIDollarsPerUnit))
AddParameter("@PropertyFinancialsTIUnits", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsTIUnits))
AddParameter("@PropertyFinancialsLCDollars", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLCDollars))
AddParameter("@PropertyFinancialsLCDollarsPerSqFt", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLCDollarsPerSqFt))
AddParameter("@PropertyFinancialsLCSqFt", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLCSqFt))
AddParameter("@PropertyFinancialsLCDollarsPerUnit", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLCDollarsPerUnit))
AddParameter("@PropertyFinancialsLCUnits", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLCUnits))
' Comments use the Text type with Integer.MaxValue as size, so the length is not limited to the 20
' characters used for the numeric-text fields.
AddParameter("@PropertyFinancialsComments", SqlDbType.Text, Integer.MaxValue, SqlFormatCharValue(propfin.PropertyFinancialsComments))
AddParameter("@PropertyFinancialsTITypeSelected", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsTITypeSelected, True, -1))
AddParameter("@PropertyFinancialsLCTypeSelected", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsLCTypeSelected, True, -1))
AddParameter("@PropertyFinancialsDownPayment", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsDownPayment))
AddParameter("@PropertyFinancialsResTaxes", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsResTaxes))
AddParameter("@PropertyFinancialsResInsurance", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsResInsurance))

' The entered and modified timestamps go through SqlFormatDateValue as DateTime. The logins beside
' them are VarChar 100, the same size GetPropertyFinancial uses for @UserLogin.
AddParameter("@PropertyFinancialsDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(propfin.PropertyFinancialsDateTimeEntered))
AddParameter("@PropertyFinancialsWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(propfin.PropertyFinancialsWhoEnteredUserLogin_FK))
AddParameter("@PropertyFinancialsDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(propfin.PropertyFinancialsDateTimeModified))
AddParameter("@PropertyFinancialsWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(propfin.PropertyFinancialsWhoModifiedUserLogin_FK))

' Whatever row count the procedure yields is not read here; the method continues once
' ExecuteStoredProcedure returns.
ExecuteStoredProcedure()
' True is returned unconditionally once execution returns, so this result cannot tell callers
' whether a row was inserted.
Return True

End Function


''' <summary>
''' Sends the same parameters, in the same order, as AddPropertyFinancial, differing only in the
''' procedure name. A column added to one method must be added to the other, or the two procedures
''' will receive different field sets.
''' </summary>
Private Function UpdatePropertyFinancial(ByVal propfin As clsPropertyFinancial) As Boolean


    ' The procedure name is assigned before InitializeCommand so that the parameters below bind to
    ' the update command.
    SQL = "usp_UpdatePropertyFinancial"
InitializeCommand()

' A non-zero key here is what SavePropertyFinancial used to choose the update path, and it is
' passed so the procedure can locate the existing row.
AddParameter("@PropertyFinancialsUC", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsUC, True, -1))
AddParameter("@PropertyFinancialsPropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsPropertyUC_FK, True, -1))
AddParameter("@PropertyFinancialsCalculatorType", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsCalculatorType, True, -1))
AddParameter("@PropertyFinancialsEffectiveGrossIncome", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsEffectiveGrossIncome))
AddParameter("@PropertyFinancialsVacancyPercent", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsVacancyPercent))
AddParameter("@PropertyFinancialsVacancyDollars", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsVacancyDollars))
AddParameter("@PropertyFinancialsReserveExpenses", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsReserveExpenses))
AddParameter("@PropertyFinancialsLoanType", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLoanType))
AddParameter("@PropertyFinancialsCapRate", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsCapRate))
AddParameter("@PropertyFinancialsInterestRate", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsInterestRate))
AddParameter("@PropertyFinancialsLTV", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLTV))
AddParameter("@PropertyFinancialsPurchasePrice", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsPurchasePrice))
AddParameter("@PropertyFinancialsLoanAmount", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLoanAmount))
AddParameter("@PropertyFinancialsTerm", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsTerm, True, -1))
AddParameter("@PropertyFinancialsAmort", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsAmort, True, -1))
AddParameter("@PropertyFinancialsOtherIncome", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsOtherIncome))
AddParameter("@PropertyFinancialsRentalIncome", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsRentalIncome))
AddParameter("@PropertyFinancialsAdditionalRentalIncome", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsAdditionalRentalIncome))
AddParameter("@PropertyFinancialsManagementExpensePercent", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsManagementExpensePercent))
AddParameter("@PropertyFinancialsManagementExpenseDollars", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsManagementExpenseDollars))
AddParameter("@PropertyFinancialsOtherExpenses", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsOtherExpenses))
AddParameter("@PropertyFinancialsTotalExpenses", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsTotalExpenses))
AddParameter("@PropertyFinancialsExpensesYrMin", SqlDbType.VarChar, 4, propfin.PropertyFinancialsExpensesYrMin)
AddParameter("@PropertyFinancialsExpensesYrMax", SqlDbType.VarChar, 4, propfin.PropertyFinancialsExpensesYrMax)
AddParameter("@PropertyFinancialsNOIBeforeRR", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsNOIBeforeRR))
AddParameter("@PropertyFinancialsNOIAfterRR", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsNOIAfterRR))
AddParameter("@PropertyFinancialsROI_PurchasePrice", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsROI_PurchasePrice))
AddParameter("@PropertyFinancialsROI_ClosingCostPercent", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsROI_ClosingCostPercent))
AddParameter("@PropertyFinancialsROI_ClosingCostDollars", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsROI_ClosingCostDollars))
AddParameter("@PropertyFinancialsROI_LoanAmount", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsROI_LoanAmount))
AddParameter("@PropertyFinancialsROI_NOI", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsROI_NOI))
AddParameter("@PropertyFinancialsROI_MonthlyPI", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsROI_MonthlyPI))
AddParameter("@PropertyFinancialsTIDollars", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsTIDollars))
AddParameter("@PropertyFinancialsTIDollarsPerSqFt", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsTIDollarsPerSqFt))
AddParameter("@PropertyFinancialsTISqFt", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsTISqFt))
AddParameter("@PropertyFinancialsTIDollarsPerUnit", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsTIDollarsPerUnit))
AddParameter("@PropertyFinancialsTIUnits", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsTIUnits))
AddParameter("@PropertyFinancialsLCDollars", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLCDollars))
AddParameter("@PropertyFinancialsLCDollarsPerSqFt", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLCDollarsPerSqFt))
AddParameter("@PropertyFinancialsLCSqFt", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLCSqFt))
AddParameter("@PropertyFinancialsLCDollarsPerUnit", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLCDollarsPerUnit))
AddParameter("@PropertyFinancialsLCUnits", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsLCUnits))
AddParameter("@PropertyFinancialsComments", SqlDbType.Text, Integer.MaxValue, SqlFormatCharValue(propfin.PropertyFinancialsComments))
AddParameter("@PropertyFinancialsTITypeSelected", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsTITypeSelected, True, -1))
AddParameter("@PropertyFinancialsLCTypeSelected", SqlDbType.Int, 4, SqlFormatNumberValue(propfin.PropertyFinancialsLCTypeSelected, True, -1))
AddParameter("@PropertyFinancialsDownPayment", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsDownPayment))
AddParameter("@PropertyFinancialsResTaxes", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsResTaxes))
AddParameter("@PropertyFinancialsResInsurance", SqlDbType.VarChar, 20, SqlFormatCharValue(propfin.PropertyFinancialsResInsurance))

AddParameter("@PropertyFinancialsDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(propfin.PropertyFinancialsDateTimeEntered))
AddParameter("@PropertyFinancialsWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(propfin.PropertyFinancialsWhoEnteredUserLogin_FK))
AddParameter("@PropertyFinancialsDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(propfin.PropertyFinancialsDateTimeModified))
AddParameter("@PropertyFinancialsWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(propfin.PropertyFinancialsWhoModifiedUserLogin_FK))

' As in the add path, True comes back as soon as execution returns, whether or not any row matched
' the key.
ExecuteStoredProcedure()
Return True



End Function


''' <summary>
''' Loads the financial record for one property key. If the procedure returns no rows, it returns a
''' fresh, unfilled clsPropertyFinancial, never Nothing, so callers must check its key instead of
''' testing for Nothing.
''' </summary>
Function GetPropertyFinancial(ByVal PropertyUC As Long) As clsPropertyFinancial


    Dim ds As New DataSet


    SQL = "usp_GetPropertyFinancial"
    InitializeCommand()
    ' The Long argument is sent as a 4-byte Int parameter named @PropertyUC, the property key, not
    ' PropertyFinancialsUC.
    AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
    FillDataSet(ds, "usp_GetPropertyFinancial")

    Dim dt As DataTable
    Dim propfin As New clsPropertyFinancial
    ' FillDataSet stored the result under the name passed to it, so this lookup must use exactly
    ' the same string as the FillDataSet call above.
    dt = ds.Tables("usp_GetPropertyFinancial")
    ' Only the first row is read; any further rows returned by the procedure are ignored.
    If dt.Rows.Count > 0 Then
        With propfin
            ' Concatenating with "" turns a DBNull column into an empty string and any other value
            ' into its string form. Every field therefore arrives as text, and the later Val test
            ' in SavePropertyFinancial treats an empty key as zero.
            .PropertyFinancialsUC = dt.Rows(0).Item("PropertyFinancialsUC") & ""
            .PropertyFinancialsPropertyUC_FK = dt.Rows(0).Item("PropertyFinancialsPropertyUC_FK") & ""
            .PropertyFinancialsCalculatorType = dt.Rows(0).Item("PropertyFinancialsCalculatorType") & ""
            .PropertyFinancialsEffectiveGrossIncome = dt.Rows(0).Item("PropertyFinancialsEffectiveGrossIncome") & ""
            .PropertyFinancialsVacancyPercent = dt.Rows(0).Item("PropertyFinancialsVacancyPercent") & ""
            .PropertyFinancialsVacancyDollars = dt.Rows(0).Item("PropertyFinancialsVacancyDollars") & ""
            .PropertyFinancialsReserveExpenses = dt.Rows(0).Item("PropertyFinancialsReserveExpenses") & ""
            .PropertyFinancialsLoanType = dt.Rows(0).Item("PropertyFinancialsLoanType") & ""
            .PropertyFinancialsCapRate = dt.Rows(0).Item("PropertyFinancialsCapRate") & ""
            .PropertyFinancialsInterestRate = dt.Rows(0).Item("PropertyFinancialsInterestRate") & ""
            .PropertyFinancialsLTV = dt.Rows(0).Item("PropertyFinancialsLTV") & ""
            .PropertyFinancialsPurchasePrice = dt.Rows(0).Item("PropertyFinancialsPurchasePrice") & ""
            .PropertyFinancialsLoanAmount = dt.Rows(0).Item("PropertyFinancialsLoanAmount") & ""
            .PropertyFinancialsTerm = dt.Rows(0).Item("PropertyFinancialsTerm") & ""
            .PropertyFinancialsAmort = dt.Rows(0).Item("PropertyFinancialsAmort") & ""
            .PropertyFinancialsOtherIncome = dt.Rows(0).Item("PropertyFinancialsOtherIncome") & ""
            .PropertyFinancialsRentalIncome = dt.Rows(0).Item("PropertyFinancialsRentalIncome") & ""
            .PropertyFinancialsAdditionalRentalIncome = dt.Rows(0).Item("PropertyFinancialsAdditionalRentalIncome") & ""
            .PropertyFinancialsManagementExpensePercent = dt.Rows(0).Item("PropertyFinancialsManagementExpensePercent") & ""
            .PropertyFinancialsManagementExpenseDollars = dt.Rows(0).Item("PropertyFinancialsManagementExpenseDollars") & ""
            .PropertyFinancialsOtherExpenses = dt.Rows(0).Item("PropertyFinancialsOtherExpenses") & ""
            .PropertyFinancialsTotalExpenses = dt.Rows(0).Item("PropertyFinancialsTotalExpenses") & ""
            .PropertyFinancialsExpensesYrMin = dt.Rows(0).Item("PropertyFinancialsExpensesYrMin") & ""
            ' An empty minimum expense year defaults to two years before the current one, so with
            ' a current year Y the range starts at Y-2. A stored value is kept as it is.
            If .PropertyFinancialsExpensesYrMin = "" Then
                .PropertyFinancialsExpensesYrMin = CStr(Today.Year - 2)
            End If
            .PropertyFinancialsExpensesYrMax = dt.Rows(0).Item("PropertyFinancialsExpensesYrMax") & ""
            ' An empty maximum expense year defaults to the current year, which together with the
            ' line above gives the three-year span Y-2 to Y when both columns are null.
            If .PropertyFinancialsExpensesYrMax = "" Then
                .PropertyFinancialsExpensesYrMax = CStr(Today.Year)
            End If
            .PropertyFinancialsNOIBeforeRR = dt.Rows(0).Item("PropertyFinancialsNOIBeforeRR") & ""
            .PropertyFinancialsNOIAfterRR = dt.Rows(0).Item("PropertyFinancialsNOIAfterRR") & ""
            .PropertyFinancialsROI_PurchasePrice = dt.Rows(0).Item("PropertyFinancialsROI_PurchasePrice") & ""
            .PropertyFinancialsROI_ClosingCostPercent = dt.Rows(0).Item("PropertyFinancialsROI_ClosingCostPercent") & ""
            .PropertyFinancialsROI_ClosingCostDollars = dt.Rows(0).Item("PropertyFinancialsROI_ClosingCostDollars") & ""
            .PropertyFinancialsROI_LoanAmount = dt.Rows(0).Item("PropertyFinancialsROI_LoanAmount") & ""
            .PropertyFinancialsROI_NOI = dt.Rows(0).Item("PropertyFinancialsROI_NOI") & ""
            .PropertyFinancialsROI_MonthlyPI = dt.Rows(0).Item("PropertyFinancialsROI_MonthlyPI") & ""
            .PropertyFinancialsTIDollars = dt.Rows(0).Item("PropertyFinancialsTIDollars") & ""
            .PropertyFinancialsTIDollarsPerSqFt = dt.Rows(0).Item("PropertyFinancialsTIDollarsPerSqFt") & ""
            .PropertyFinancialsTISqFt = dt.Rows(0).Item("PropertyFinancialsTISqFt") & ""
            .PropertyFinancialsTIDollarsPerUnit = dt.Rows(0).Item("PropertyFinancialsTIDollarsPerUnit") & ""
            .PropertyFinancialsTIUnits = dt.Rows(0).Item("PropertyFinancialsTIUnits") & ""
            .PropertyFinancialsLCDollars = dt.Rows(0).Item("PropertyFinancialsLCDollars") & ""
            .PropertyFinancialsLCDollarsPerSqFt = dt.Rows(0).Item("PropertyFinancialsLCDollarsPerSqFt") & ""
            .PropertyFinancialsLCSqFt = dt.Rows(0).Item("PropertyFinancialsLCSqFt") & ""
            .PropertyFinancialsLCDollarsPerUnit = dt.Rows(0).Item("PropertyFinancialsLCDollarsPerUnit") & ""
            .PropertyFinancialsLCUnits = dt.Rows(0).Item("PropertyFinancialsLCUnits") & ""
            .PropertyFinancialsComments = dt.Rows(0).Item("PropertyFinancialsComments") & ""
            .PropertyFinancialsTITypeSelected = dt.Rows(0).Item("PropertyFinancialsTITypeSelected") & ""
            .PropertyFinancialsLCTypeSelected = dt.Rows(0).Item("PropertyFinancialsLCTypeSelected") & ""
            .PropertyFinancialsDownPayment = dt.Rows(0).Item("PropertyFinancialsDownPayment") & ""
            .PropertyFinancialsResTaxes = dt.Rows(0).Item("PropertyFinancialsResTaxes") & ""
            .PropertyFinancialsResInsurance = dt.Rows(0).Item("PropertyFinancialsResInsurance") & ""
            ' The stored dates also pass through & "", so they reach the object as strings in the
            ' current culture's format; AddPropertyFinancial and UpdatePropertyFinancial send them
            ' back through SqlFormatDateValue.
            .PropertyFinancialsDateTimeEntered = dt.Rows(0).Item("PropertyFinancialsDateTimeEntered") & ""
            .PropertyFinancialsWhoEnteredUserLogin_FK = dt.Rows(0).Item("PropertyFinancialsWhoEnteredUserLogin_FK") & ""
            .PropertyFinancialsDateTimeModified = dt.Rows(0).Item("PropertyFinancialsDateTimeModified") & ""
            .PropertyFinancialsWhoModifiedUserLogin_FK = dt.Rows(0).Item("PropertyFinancialsWhoModifiedUserLogin_FK") & ""


        End With
    End If
    ' This is either the filled object or the untouched new instance from the no-row case, so
    ' callers cannot tell the two apart from the return value alone.
    Return propfin

End Function


''' <summary>
''' Loads the record that matches a calculator type and a user login, with the same field mapping
''' and defaults as the overload keyed by property. When no row matches, the result is an unfilled
''' object whose key SavePropertyFinancial treats as new.
''' </summary>
Function GetPropertyFinancial(ByVal CalculatorType As eCalculatorType, ByVal UserLogin As String) As clsPropertyFinancial


    Dim ds As New DataSet


    SQL = "usp_GetPropertyFinancialForCalculator"
    InitializeCommand()
    ' The enum is sent as its integer value, for example eNOI as 3, which the procedure compares
    ' as a 4-byte Int.
    AddParameter("@CalculatorType", SqlDbType.Int, 4, CalculatorType)
    AddParameter("@UserLogin", SqlDbType.VarChar, 100, UserLogin)
    ' The DataSet table takes this procedure's name, which the Tables lookup below must repeat
    ' exactly.
    FillDataSet(ds, "usp_GetPropertyFinancialForCalculator")

    Dim dt As DataTable
    Dim propfin As New clsPropertyFinancial
    dt = ds.Tables("usp_GetPropertyFinancialForCalculator")
    ' If several rows match the type and login, only the first in the procedure's order is used.
    If dt.Rows.Count > 0 Then
        With propfin
            ' Each column is read with the same & "" conversion as the other overload, so nulls
            ' become empty strings here as well.
            .PropertyFinancialsUC = dt.Rows(0).Item("PropertyFinancialsUC") & ""
            .PropertyFinancialsPropertyUC_FK = dt.Rows(0).Item("PropertyFinancialsPropertyUC_FK") & ""
            .PropertyFinancialsCalculatorType = dt.Rows(0).Item("PropertyFinancialsCalculatorType") & ""
            .PropertyFinancialsEffectiveGrossIncome = dt.Rows(0).Item("PropertyFinancialsEffectiveGrossIncome") & ""
            .PropertyFinancialsVacancyPercent = dt.Rows(0).Item("PropertyFinancialsVacancyPercent") & ""
            .PropertyFinancialsVacancyDollars = dt.Rows(0).Item("PropertyFinancialsVacancyDollars") & ""
            .PropertyFinancialsReserveExpenses = dt.Rows(0).Item("PropertyFinancialsReserveExpenses") & ""
            .PropertyFinancialsLoanType = dt.Rows(0).Item("PropertyFinancialsLoanType") & ""
            .PropertyFinancialsCapRate = dt.Rows(0).Item("PropertyFinancialsCapRate") & ""
            .PropertyFinancialsInterestRate = dt.Rows(0).Item("PropertyFinancialsInterestRate") & ""
            .PropertyFinancialsLTV = dt.Rows(0).Item("PropertyFinancialsLTV") & ""
            .PropertyFinancialsPurchasePrice = dt.Rows(0).Item("PropertyFinancialsPurchasePrice") & ""
            .PropertyFinancialsLoanAmount = dt.Rows(0).Item("PropertyFinancialsLoanAmount") & ""
            .PropertyFinancialsTerm = dt.Rows(0).Item("PropertyFinancialsTerm") & ""
            .PropertyFinancialsAmort = dt.Rows(0).Item("PropertyFinancialsAmort") & ""
            .PropertyFinancialsOtherIncome = dt.Rows(0).Item("PropertyFinancialsOtherIncome") & ""
            .PropertyFinancialsRentalIncome = dt.Rows(0).Item("PropertyFinancialsRentalIncome") & ""
            .PropertyFinancialsAdditionalRentalIncome = dt.Rows(0).Item("PropertyFinancialsAdditionalRentalIncome") & ""
            .PropertyFinancialsManagementExpensePercent = dt.Rows(0).Item("PropertyFinancialsManagementExpensePercent") & ""
            .PropertyFinancialsManagementExpenseDollars = dt.Rows(0).Item("PropertyFinancialsManagementExpenseDollars") & ""
            .PropertyFinancialsOtherExpenses = dt.Rows(0).Item("PropertyFinancialsOtherExpenses") & ""
            .PropertyFinancialsTotalExpenses = dt.Rows(0).Item("PropertyFinancialsTotalExpenses") & ""
            .PropertyFinancialsExpensesYrMin = dt.Rows(0).Item("PropertyFinancialsExpensesYrMin") & ""
            ' Same defaults as the property-keyed overload: an empty minimum year becomes the
            ' current year minus two.
            If .PropertyFinancialsExpensesYrMin = "" Then
                .PropertyFinancialsExpensesYrMin = CStr(Today.Year - 2)
            End If
            .PropertyFinancialsExpensesYrMax = dt.Rows(0).Item("PropertyFinancialsExpensesYrMax") & ""
            ' An empty maximum year becomes the current year, matching the property-keyed
            ' overload.
            If .PropertyFinancialsExpensesYrMax = "" Then
                .PropertyFinancialsExpensesYrMax = CStr(Today.Year)
            End If
            .PropertyFinancialsNOIBeforeRR = dt.Rows(0).Item("PropertyFinancialsNOIBeforeRR") & ""
            .PropertyFinancialsNOIAfterRR = dt.Rows(0).Item("PropertyFinancialsNOIAfterRR") & ""
            .PropertyFinancialsROI_PurchasePrice = dt.Rows(0).Item("PropertyFinancialsROI_PurchasePrice") & ""
            .PropertyFinancialsROI_ClosingCostPercent = dt.Rows(0).Item("PropertyFinancialsROI_ClosingCostPercent") & ""
            .PropertyFinancialsROI_ClosingCostDollars = dt.Rows(0).Item("PropertyFinancialsROI_ClosingCostDollars") & ""
            .PropertyFinancialsROI_LoanAmount = dt.Rows(0).Item("PropertyFinancialsROI_LoanAmount") & ""
            .PropertyFinancialsROI_NOI = dt.Rows(0).Item("PropertyFinancialsROI_NOI") & ""
            .PropertyFinancialsROI_MonthlyPI = dt.Rows(0).Item("PropertyFinancialsROI_MonthlyPI") & ""
            .PropertyFinancialsTIDollars = dt.Rows(0).Item("PropertyFinancialsTIDollars") & ""
            .PropertyFinancialsTIDollarsPerSqFt = dt.Rows(0).Item("PropertyFinancialsTIDollarsPerSqFt") & ""
            .PropertyFinancialsTISqFt = dt.Rows(0).Item("PropertyFinancialsTISqFt") & ""
            .PropertyFinancialsTIDollarsPerUnit = dt.Rows(0).Item("PropertyFinancialsTIDollarsPerUnit") & ""
            .PropertyFinancialsTIUnits = dt.Rows(0).Item("PropertyFinancialsTIUnits") & ""
            .PropertyFinancialsLCDollars = dt.Rows(0).Item("PropertyFinancialsLCDollars") & ""
            .PropertyFinancialsLCDollarsPerSqFt = dt.Rows(0).Item("PropertyFinancialsLCDollarsPerSqFt") & ""
            .PropertyFinancialsLCSqFt = dt.Rows(0).Item("PropertyFinancialsLCSqFt") & ""
            .PropertyFinancialsLCDollarsPerUnit = dt.Rows(0).Item("PropertyFinancialsLCDollarsPerUnit") & ""
            .PropertyFinancialsLCUnits = dt.Rows(0).Item("PropertyFinancialsLCUnits") & ""
            .PropertyFinancialsComments = dt.Rows(0).Item("PropertyFinancialsComments") & ""
            .PropertyFinancialsTITypeSelected = dt.Rows(0).Item("PropertyFinancialsTITypeSelected") & ""
            .PropertyFinancialsLCTypeSelected = dt.Rows(0).Item("PropertyFinancialsLCTypeSelected") & ""
            .PropertyFinancialsDownPayment = dt.Rows(0).Item("PropertyFinancialsDownPayment") & ""
            .PropertyFinancialsResTaxes = dt.Rows(0).Item("PropertyFinancialsResTaxes") & ""
            .PropertyFinancialsResInsurance = dt.Rows(0).Item("PropertyFinancialsResInsurance") & ""
            .PropertyFinancialsDateTimeEntered = dt.Rows(0).Item("PropertyFinancialsDateTimeEntered") & ""
            .PropertyFinancialsWhoEnteredUserLogin_FK = dt.Rows(0).Item("PropertyFinancialsWhoEnteredUserLogin_FK") & ""
            .PropertyFinancialsDateTimeModified = dt.Rows(0).Item("PropertyFinancialsDateTimeModified") & ""
            .PropertyFinancialsWhoModifiedUserLogin_FK = dt.Rows(0).Item("PropertyFinancialsWhoModifiedUserLogin_FK") & ""


        End With
    End If
    ' The mapping above repeats the one in the property-keyed overload line for line, so a new
    ' column has to be read in both places.
    Return propfin

End Function


Function DeletePropertyFinancial(ByVal PropertyUC As Long) As Boolean

    SQL = "usp_DeletePropertyFinancial"
    InitializeCommand()

    ' The Long key is sent as a 4-byte Int, the same way the property-keyed GetPropertyFinancial
    ' sends it.
    AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
    ExecuteStoredProcedure()
    ' True is returned once the procedure call returns, whether or not any row was removed.
    Return True
End Function


End Class
