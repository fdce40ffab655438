' Stores and loads property expense rows through command state inherited from SYSATRABase. Each
' data method sets the shared SQL field, calls InitializeCommand, adds any parameters, then runs
' ExecuteStoredProcedure, FillDataSet or GetDataTable, so that order must be kept inside every
' method. Saving a collection first deletes the property's stored rows that are absent from it,
' then sends each marked item through SaveExpenses. SaveExpenses picks insert or update by whether
' the item has a unique code, and both paths end in one procedure that also writes three year and
' amount detail pairs. Readers copy result rows into clsExpenses objects as strings, and the year
' helpers fall back to the current year and the two years before it.
Option Strict Off
Option Explicit On
Imports FenriLio.GlobalFunctions

Public Class SYSATRAExpenses : Inherits SYSATRABase

  Public Sub New(ByVal Company As String, ByVal Application As String)

    MyBase.New(Company, Application)

  End Sub

  Public Overloads Sub Dispose()
    MyBase.Dispose()
  End Sub

  ''' <summary>
  ''' Val returns 0 for a blank or non-numeric code, so "" takes the insert path and "17" takes the
  ''' update path. The new code is written back onto the caller's object before the insert, so the
  ''' row is stored under that key and the caller can see it afterwards.
  ''' </summary>
  Public Function SaveExpenses(ByVal Expenses As clsExpenses) As Boolean

    'if there's not an unique code then add 
    If Val(Expenses.ExpensesUC) = 0 Then
      Expenses.ExpensesUC = CStr(Me.GetNextUniqueCode("tblPropertyExpenses", "PropExpenseUC", "", 0, False))
      SaveExpenses = AddExpenses(Expenses)
    Else
      SaveExpenses = UpdateExpenses(Expenses)
    End If

  End Function


  ''' <summary>
  ''' Returns True whenever the call comes back; the Boolean from InsertElseUpdateExpenses is not
  ''' checked.
  ''' </summary>
  Private Function AddExpenses(ByVal Expenses As clsExpenses) As Boolean

    InsertElseUpdateExpenses(Expenses, True)
    AddExpenses = True

  End Function

  Private Function InsertElseUpdateExpenses(ByVal expenses As clsExpenses, ByVal addflag As Boolean) As Boolean

    SQL = "usp_InsertElseUpdateExpenses"
    InitializeCommand()

    If addflag Then
      AddParameter("@AddFlag", SqlDbType.Bit, 1, SqlFormatBooleanValue("1", False))
    Else
      AddParameter("@AddFlag", SqlDbType.Bit, 1, SqlFormatBooleanValue("0", False))
    End If
    AddParameter("@PropExpenseUC", SqlDbType.Int, 4, SqlFormatNumberValue(expenses.ExpensesUC, True, -1))
    AddParameter("@PropExpensePropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(expenses.ExpensesPropertyUC_FK, True, -1))
    AddParameter("@PropExpenseName", SqlDbType.VarChar, 100, SqlFormatCharValue(expenses.ExpensesName))
    AddParameter("@PropExpenseAmountCurr", SqlDbType.Money, 8, SqlFormatNumberValue(expenses.ExpensesAmountCurr, True, -1))
    AddParameter("@PropExpenseAmountColA", SqlDbType.Money, 8, SqlFormatNumberValue(expenses.ExpensesAmountColA, True, -1))
    AddParameter("@PropExpenseAmountColB", SqlDbType.Money, 8, SqlFormatNumberValue(expenses.ExpensesAmountColB, True, -1))
    AddParameter("@PropExpenseComments", SqlDbType.VarChar, 8000, SqlFormatCharValue(expenses.ExpensesComments))
    AddParameter("@PropExpenseDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(expenses.ExpensesDateTimeEntered))
    AddParameter("@PropExpenseWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(expenses.ExpensesWhoEnteredUserLogin_FK))
    AddParameter("@PropExpenseDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(expenses.ExpensesDateTimeModified))
    AddParameter("@PropExpenseWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(expenses.ExpensesWhoModifiedUserLogin_FK))
    ' Three detail pairs follow. Each year slot (Curr, A, B) goes with the amount for the same
    ' slot, so each amount is sent twice: once for the main row and once as a detail amount.
    AddParameter("@PropExpenseDetailYear1", SqlDbType.VarChar, 4, SqlFormatCharValue(expenses.ExpensesYearCurr))
    AddParameter("@PropExpenseDetailAmount1", SqlDbType.Money, 8, SqlFormatNumberValue(expenses.ExpensesAmountCurr, True, -1))
    AddParameter("@PropExpenseDetailYear2", SqlDbType.VarChar, 4, SqlFormatCharValue(expenses.ExpensesYearColA))
    AddParameter("@PropExpenseDetailAmount2", SqlDbType.Money, 8, SqlFormatNumberValue(expenses.ExpensesAmountColA, True, -1))
    AddParameter("@PropExpenseDetailYear3", SqlDbType.VarChar, 4, SqlFormatCharValue(expenses.ExpensesYearColB))
    AddParameter("@PropExpenseDetailAmount3", SqlDbType.Money, 8, SqlFormatNumberValue(expenses.ExpensesAmountColB, True, -1))
    ExecuteStoredProcedure()
    Return True

  End Function


  Private Function AddExpenseDetails(ByVal Expenses As clsExpenses) As Boolean


    AddExpenseDetails = True

  End Function

  Private Function UpdateExpenses(ByVal Expenses As clsExpenses) As Boolean


    InsertElseUpdateExpenses(Expenses, False)
    UpdateExpenses = True

  End Function

  Public Function UpdateExpenseDetails(ByVal Expenses As clsExpenses) As Boolean

  End Function

  ''' <summary>
  ''' Always returns a new clsExpenses, so a code that matches no row gives an object left at its
  ''' defaults rather than Nothing. Only the first row is read, and the year slots are not filled
  ''' here.
  ''' </summary>
  Public Function GetExpenses(ByVal UniqueCode As Long) As clsExpenses

    Dim myTable As DataTable
    Dim ds As New DataSet

    SQL = "usp_GetExpense"
    InitializeCommand()
    AddParameter("@PropExpenseUC", SqlDbType.Int, 4, UniqueCode)
    ' The table name given to FillDataSet is the name looked up in ds.Tables on the next lines, so
    ' the two strings must stay the same.
    FillDataSet(ds, "usp_GetExpense")

    GetExpenses = New clsExpenses
    myTable = ds.Tables("usp_GetExpense")

    If myTable.Rows.Count > 0 Then

      ' Appending "" turns a DBNull column into an empty string before CStr, so null columns come
      ' back as "" instead of raising an error.
      GetExpenses.ExpensesUC = CStr(myTable.Rows(0)("PropExpenseUC") & "")
      GetExpenses.ExpensesPropertyUC_FK = CStr(myTable.Rows(0)("PropExpensePropertyUC_FK") & "")
      GetExpenses.ExpensesName = CStr(myTable.Rows(0)("PropExpenseName") & "")
      GetExpenses.ExpensesAmountCurr = CStr(myTable.Rows(0)("PropExpenseAmountCurr") & "")
      GetExpenses.ExpensesAmountColA = CStr(myTable.Rows(0)("PropExpenseAmountColA") & "")
      GetExpenses.ExpensesAmountColB = CStr(myTable.Rows(0)("PropExpenseAmountColB") & "")
      GetExpenses.ExpensesComments = CStr(myTable.Rows(0)("PropExpenseComments") & "")
      GetExpenses.ExpensesDateTimeEntered = CStr(myTable.Rows(0)("PropExpenseDateTimeEntered") & "")
      GetExpenses.ExpensesWhoEnteredUserLogin_FK = CStr(myTable.Rows(0)("PropExpenseWhoEnteredUserLogin_FK") & "")
      GetExpenses.ExpensesDateTimeModified = CStr(myTable.Rows(0)("PropExpenseDateTimeModified") & "")
      GetExpenses.ExpensesWhoModifiedUserLogin_FK = CStr(myTable.Rows(0)("PropExpenseWhoModifiedUserLogin_FK") & "")

    End If

  End Function

  Public Function DeleteExpenses(ByVal UniqueCode As Long) As Boolean

    SQL = "usp_DeleteExpenses"
    InitializeCommand()
    AddParameter("@PropExpenseUC", SqlDbType.Int, 4, UniqueCode)

    ExecuteStoredProcedure()

    DeleteExpenses = True

  End Function

  ''' <summary>
  ''' SQL holds a full statement here rather than a procedure name, yet it runs through the same
  ''' InitializeCommand and ExecuteStoredProcedure pair. This removes only tblPropertyExpenses rows;
  ''' detail rows are handled by DeleteExpensesDetails.
  ''' </summary>
  Public Function DeleteExpensesOnProperty(ByVal Propertyuc As Long) As Boolean

    SQL = "DELETE FROM tblPropertyExpenses " & _
      "WHERE [PropExpensePropertyUC_FK] = " & CStr(Propertyuc)
    InitializeCommand()
    ExecuteStoredProcedure()

    DeleteExpensesOnProperty = True

  End Function

  Public Function DeleteExpensesDetails(ByVal Propertyuc As Long) As Boolean

    ' Detail rows are matched on their own property key column, so this works independently of the
    ' expense rows above.
    SQL = "DELETE FROM tblPropExpenseDetail " & _
      "WHERE [PropExpenseDetailPropertyUC_FK] = " & CStr(Propertyuc)
    InitializeCommand()
    ExecuteStoredProcedure()

    DeleteExpensesDetails = True

  End Function

  ''' <summary>
  ''' Builds a comma list from the codes in the collection. For codes "12", "" and "15", IsNumeric
  ''' skips the blank one and strInList becomes "12,15". When no code is numeric, for example when
  ''' every item is new, the first branch deletes every expense row on the property.
  ''' </summary>
  Public Function DeleteExpensesOnPropertyNotInCollection(ByVal Propertyuc As Long, ByVal Expensescol As clsExpensesCollection) As Boolean

    Dim myExpenses As clsExpenses
    Dim strInList As String
    strInList = ""

    For Each myExpenses In Expensescol
      If IsNumeric(myExpenses.ExpensesUC) Then
        strInList = strInList & CStr(IIf(strInList = "", "", ",")) & myExpenses.ExpensesUC
      End If
    Next
    If strInList = "" Then
      SQL = "DELETE FROM tblPropertyExpenses " & _
        "WHERE [PropExpensePropertyUC_FK] = " & CStr(Propertyuc)
    Else
      SQL = "DELETE FROM tblPropertyExpenses " & _
        "WHERE [PropExpensePropertyUC_FK] = " & CStr(Propertyuc) & _
        " AND [PropExpenseUC] NOT IN (" & strInList & ")"
    End If
    InitializeCommand()
    ExecuteStoredProcedure()

    DeleteExpensesOnPropertyNotInCollection = True
  End Function

  ''' <summary>
  ''' The delete runs before any saves, while new items still have blank codes. Rows kept by
  ''' unmarked items survive because their codes are still in the list, even though they are not
  ''' saved again. Every item is stamped with Propertyuc, including items that are not saved.
  ''' </summary>
  Public Function SaveExpensesCollection(ByVal Propertyuc As Long, ByVal Expensescol As clsExpensesCollection) As Boolean

    Dim myExpense As clsExpenses

    ' call function to delete all the expenses that are not in the collection for this property
    Me.DeleteExpensesOnPropertyNotInCollection(Propertyuc, Expensescol)

    'save each one
    For Each myExpense In Expensescol
      ' Overwrites whatever property key the item carried, so the whole collection is saved under
      ' this property.
      myExpense.ExpensesPropertyUC_FK = CStr(Propertyuc)
      If myExpense.MarkToSave Then
        Me.SaveExpenses(myExpense)
      End If
    Next
    SaveExpensesCollection = True
   
  End Function

  ''' <summary>
  ''' Reads the plain rows without the crosstab, so the year slots of each item stay unset.
  ''' </summary>
  Public Function GetExpensesStartupCollection(ByVal PropertyUC As Long) As clsExpensesCollection

    Dim myTable As DataTable
    Dim myExpense As clsExpenses
    Dim myExpensescollection As clsExpensesCollection
    Dim ds As New DataSet
    Dim intRow As Integer

    SQL = "usp_GetExpensesOnProperty"
    InitializeCommand()
    AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
    FillDataSet(ds, "usp_GetExpensesOnProperty")

    myExpensescollection = New clsExpensesCollection
    myTable = ds.Tables("usp_GetExpensesOnProperty")

    If myTable.Rows.Count > 0 Then
      For intRow = 0 To myTable.Rows.Count - 1

        myExpense = New clsExpenses
        myExpense.ExpensesUC = CStr(myTable.Rows(intRow)("PropExpenseUC") & "")
        myExpense.ExpensesPropertyUC_FK = CStr(myTable.Rows(intRow)("PropExpensePropertyUC_FK") & "")
        myExpense.ExpensesName = CStr(myTable.Rows(intRow)("PropExpenseName") & "")
        myExpense.ExpensesAmountCurr = CStr(myTable.Rows(intRow)("PropExpenseAmountCurr") & "")
        myExpense.ExpensesAmountColA = CStr(myTable.Rows(intRow)("PropExpenseAmountColA") & "")
        myExpense.ExpensesAmountColB = CStr(myTable.Rows(intRow)("PropExpenseAmountColB") & "")
        myExpense.ExpensesComments = CStr(myTable.Rows(intRow)("PropExpenseComments") & "")
        myExpense.ExpensesDateTimeEntered = CStr(myTable.Rows(intRow)("PropExpenseDateTimeEntered") & "")
        myExpense.ExpensesWhoEnteredUserLogin_FK = CStr(myTable.Rows(intRow)("PropExpenseWhoEnteredUserLogin_FK") & "")
        myExpense.ExpensesDateTimeModified = CStr(myTable.Rows(intRow)("PropExpenseDateTimeModified") & "")
        myExpense.ExpensesWhoModifiedUserLogin_FK = CStr(myTable.Rows(intRow)("PropExpenseWhoModifiedUserLogin_FK") & "")

        myExpensescollection.Add(myExpense)
      Next
    End If

    Return myExpensescollection


  End Function

  ''' <summary>
  ''' A blank MaxYear replaces both bounds, overwriting any MinYear that was passed. With MaxYear X,
  ''' column A is X-1, so the three slots are X, X-1 and MinYear. CInt raises an error if MaxYear is
  ''' not numeric.
  ''' </summary>
  Public Function GetExpensesCollection(ByVal PropertyUC As Long, ByVal MinYear As String, ByVal MaxYear As String) As clsExpensesCollection

    Dim myExpense As clsExpenses
    Dim myTable As DataTable
    Dim myExpensesCollection As clsExpensesCollection
    Dim ds As DataSet
    Dim intRow As Integer
    Dim strColAYear As String

    If MaxYear = "" Then
      MaxYear = CStr(Today.Year)
      MinYear = CStr(Today.Year - 2)
    End If

    ' derive the column A year from the max year
    strColAYear = CStr(CInt(MaxYear) - 1)
    ds = New DataSet
    SQL = "usp_GetExpenseDetail_Crosstab"
    InitializeCommand()
    AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
    AddParameter("@MinYear", SqlDbType.VarChar, 4, MinYear)
    AddParameter("@MaxYear", SqlDbType.VarChar, 4, MaxYear)
    FillDataSet(ds, "usp_GetExpenseDetail_Crosstab")

    myExpensesCollection = New clsExpensesCollection
    myTable = ds.Tables("usp_GetExpenseDetail_Crosstab")

    If myTable.Rows.Count > 0 Then
      For intRow = 0 To myTable.Rows.Count - 1

        myExpense = New clsExpenses
        myExpense.ExpensesUC = CStr(myTable.Rows(intRow)("PropExpenseUC") & "")
        myExpense.ExpensesPropertyUC_FK = CStr(myTable.Rows(intRow)("PropExpensePropertyUC_FK") & "")
        myExpense.ExpensesName = CStr(myTable.Rows(intRow)("PropExpenseName") & "")
        ' The crosstab names its amount columns by year. A year with no column gives an empty
        ' amount, but the slot still records that year.
        If myTable.Columns(MaxYear) Is Nothing Then
          myExpense.ExpensesAmountCurr = ""
        Else
          myExpense.ExpensesAmountCurr = CStr(myTable.Rows(intRow)(MaxYear) & "")
        End If
        myExpense.ExpensesYearCurr = MaxYear

        If myTable.Columns(strColAYear) Is Nothing Then
          myExpense.ExpensesAmountColA = ""
        Else
          myExpense.ExpensesAmountColA = CStr(myTable.Rows(intRow)(strColAYear) & "")
        End If
        myExpense.ExpensesYearColA = strColAYear

        If myTable.Columns(MinYear) Is Nothing Then
          myExpense.ExpensesAmountColB = ""
        Else
          myExpense.ExpensesAmountColB = CStr(myTable.Rows(intRow)(MinYear) & "")
        End If
        myExpense.ExpensesYearColB = MinYear

        myExpense.ExpensesComments = CStr(myTable.Rows(intRow)("PropExpenseComments") & "")
        myExpense.ExpensesDateTimeEntered = CStr(myTable.Rows(intRow)("PropExpenseDateTimeEntered") & "")
        myExpense.ExpensesWhoEnteredUserLogin_FK = CStr(myTable.Rows(intRow)("PropExpenseWhoEnteredUserLogin_FK") & "")
        myExpense.ExpensesDateTimeModified = CStr(myTable.Rows(intRow)("PropExpenseDateTimeModified") & "")
        myExpense.ExpensesWhoModifiedUserLogin_FK = CStr(myTable.Rows(intRow)("PropExpenseWhoModifiedUserLogin_FK") & "")

        myExpensesCollection.Add(myExpense)
      Next
    End If
    Return myExpensesCollection

  End Function

  ''' <summary>
  ''' An aggregate MAX returns one row even when nothing matches, so Rows(0) exists. When there is
  ''' no detail row its value is DBNull, and the result falls back to the current year.
  ''' </summary>
  Public Function GetExpensesCollectionMaxYear(ByVal PropertyUC As Long) As String

    SQL = "SELECT     MAX(PropExpenseDetailYear) AS MaxYear " & _
          "FROM tblPropExpenseDetail  " & _
          "WHERE PropExpenseDetailPropertyUC_FK = " & CStr(PropertyUC)
    Dim myDS As DataSet
    myDS = New DataSet
    Dim strMax As String
    Dim returnstring As String
    InitializeCommand()
    FillDataSet(myDS, "PropertyExpenseDetail")
    If Not IsDBNull(myDS.Tables(0).Rows(0)(0)) Then
      strMax = CStr(myDS.Tables(0).Rows(0)(0))
      returnstring = strMax
    End If
    ' An unassigned String compares equal to "" in Visual Basic, so this also catches the DBNull
    ' case.
    If returnstring = "" Then
      returnstring = CStr(Today.Year)
    End If
    Return returnstring
  End Function

  ''' <summary>
  ''' Same query as the max helper, but it returns two less than the highest detail year; a stored
  ''' max of X gives "X-2". With no detail rows it returns the current year minus 2.
  ''' </summary>
  Public Function GetExpensesCollectionMinYear(ByVal PropertyUC As Long) As String

    SQL = "SELECT     MAX(PropExpenseDetailYear) AS MaxYear " & _
          "FROM tblPropExpenseDetail  " & _
          "WHERE PropExpenseDetailPropertyUC_FK = " & CStr(PropertyUC)
    Dim myDS As DataSet
    myDS = New DataSet
    Dim strMax As String
    Dim returnstring As String
    Dim intyear As String
    Dim strMin As String
    InitializeCommand()
    FillDataSet(myDS, "PropertyExpenseDetail")
    If Not IsDBNull(myDS.Tables(0).Rows(0)(0)) Then
      strMax = CStr(myDS.Tables(0).Rows(0)(0))
      returnstring = strMax
      intyear = strMax
      strMin = CStr(CDbl(intyear) - 2)
    End If
    If returnstring = "" Then
      returnstring = CStr(Today.Year)
      strMin = CStr(Today.Year - 2)
    End If
    Return strMin
  End Function


  ''' <summary>
  ''' Writes the results onto myProperty.PropertyFinancial instead of returning them. The max is the
  ''' highest detail year or the current year, and the min is two less. Val turns a blank PropertyUC
  ''' into 0.
  ''' </summary>
  Public Function GetExpensesCollectionMaxandMinYear(ByVal myProperty As clsProperty)

    Dim myDS As DataSet
    Dim strMax As String
    Dim returnstring As String
    Dim intyear As String
    Dim strMin As String

    Try

      SQL = "SELECT     MAX(PropExpenseDetailYear) AS MaxYear " & _
            "FROM tblPropExpenseDetail  " & _
            "WHERE PropExpenseDetailPropertyUC_FK = " & CStr(Val(myProperty.PropertyUC))
      myDS = New DataSet
      InitializeCommand()
      FillDataSet(myDS, "PropertyExpenseDetail")
      If Not IsDBNull(myDS.Tables(0).Rows(0)(0)) Then
        strMax = CStr(myDS.Tables(0).Rows(0)(0))
        returnstring = strMax
        intyear = strMax
        strMin = CStr(CDbl(intyear) - 2)
      End If
      If returnstring = "" Then
        returnstring = CStr(Today.Year)
        strMin = CStr(Today.Year - 2)
      End If
      myProperty.PropertyFinancial.PropertyFinancialsExpensesYrMax = returnstring
      myProperty.PropertyFinancial.PropertyFinancialsExpensesYrMin = strMin
    Catch ex As Exception
      ' The rethrown exception keeps the original message and the original's inner exception.
      Throw New Exception(ex.Message, ex.InnerException)
    End Try

  End Function

  ''' <summary>
  ''' Inserts one blank-amount expense for each non-blank expense type name, in name order, then
  ''' flags the property as loaded. The slot years differ from those in GetExpensesCollection: with
  ''' MaxYear X and MinYear X-2, slot A gets X-2 and slot B gets X-1.
  ''' </summary>
  Public Function FillDefaultExpensesOnProperty(ByVal Propertyuc As Long, ByVal UserLogin As String, ByVal MinYear As String, ByVal MaxYear As String) As Boolean

    Dim myExpenses As clsExpenses
    Dim myTable As DataTable
    Dim intRow As Integer
    Dim strColBYear As String


    ' One object is reused for every type, so the following fields are reset on each pass.
    myExpenses = New clsExpenses
    strColBYear = CStr(CDbl(MaxYear) - 1)
    SQL = "SELECT ExpenseTypeName " & _
      "FROM tblExpenseTypes " & _
      "ORDER BY ExpenseTypeName"
    InitializeCommand()
    myTable = GetDataTable()
    If myTable.Rows.Count > 0 Then
      For intRow = 0 To myTable.Rows.Count - 1
        If CStr(myTable.Rows(intRow)("ExpenseTypeName") & "") <> "" Then
          ' SaveExpenses writes the newly assigned code back onto this object. Clearing it here
          ' makes each loop pass take the insert path, instead of updating the row created on the
          ' previous pass.
          myExpenses.ExpensesUC = ""
          myExpenses.ExpensesName = CStr(myTable.Rows(intRow)("ExpenseTypeName") & "")
          myExpenses.ExpensesPropertyUC_FK = CStr(Propertyuc)
          myExpenses.ExpensesDateTimeEntered = GetNow("M/d/yyyy h:mm:ss tt")
          myExpenses.ExpensesWhoEnteredUserLogin_FK = UserLogin
          myExpenses.ExpensesYearCurr = MaxYear
          myExpenses.ExpensesYearColA = MinYear
          myExpenses.ExpensesYearColB = strColBYear
          myExpenses.ExpensesAmountCurr = ""
          myExpenses.ExpensesAmountColA = ""
          myExpenses.ExpensesAmountColB = ""
          Me.SaveExpenses(myExpenses)
        End If
      Next
    End If
    ' Runs even when tblExpenseTypes has no rows, so the property is marked as loaded either way.
    SQL = "UPDATE tblProperty SET PropertyDefaultExpensesLoaded=1 " & _
      "WHERE PropertyUC=" & CStr(Propertyuc)
    InitializeCommand()
    ExecuteStoredProcedure()
    Return True

  End Function


End Class
