''' <summary>
''' Passes add-income saves, fetches, deletes and per-property collection calls straight through to
''' one ZallaLix.SYSATRAAddIncome instance that every method shares. Results come back unchanged,
''' except that the income list is first copied into a typed dataset. Any failure is rethrown as a
''' plain Exception with the original message and inner exception, so callers see neither the
''' original exception type nor its stack.
''' </summary>
Public Class SRBLAddIncome

    ''' <summary>
    ''' Built once for each SRBLAddIncome instance from two fixed strings, and every method below
    ''' calls through it.
    ''' </summary>
    Dim objAddIncome As New ZallaLix.SYSATRAAddIncome("TalneVio LLC", "TalneVio")

    Public Function SaveAddIncome(ByVal AddIncome As ZallaLix.clsAddIncome) As Boolean
        Try
            Return objAddIncome.SaveAddIncome(AddIncome)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetAddIncome(ByVal UniqueCode As Long) As ZallaLix.clsAddIncome
        Try
            Return objAddIncome.GetIncome(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function DeleteAddIncome(ByVal UniqueCode As Long) As Boolean
        Try
            Return objAddIncome.DeleteAddIncome(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetAddIncomeList() As TalneVioDataSet
        Try
            Dim ds As DataSet = objAddIncome.GetAddIncomeList()
            ' Renaming the first table lets Merge fill the typed dataset's usp_GetIncomes table
            ' rather than add a separate table. A DataSet with no tables fails here and surfaces
            ' through the Catch.
            ds.Tables(0).TableName = "usp_GetIncomes"
            Dim srds As New TalneVioDataSet()
            srds.Merge(ds)
            Return srds
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetAddIncomeCollection(ByVal PropertyUC As Long) As ZallaLix.clsAddIncomeCollection
        Try
            Return objAddIncome.GetAddIncomeCollection(PropertyUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function SaveAddIncomeCollection(ByVal PropertyUC As Long, ByVal AddIncomecol As ZallaLix.clsAddIncomeCollection) As Boolean
        Try
            Return objAddIncome.SaveAddIncomeCollection(PropertyUC, AddIncomecol)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
End Class
