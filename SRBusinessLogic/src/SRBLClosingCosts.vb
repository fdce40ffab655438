Imports ZallaLix
Imports FenriLio

''' <summary>
''' Pass-through to SYSATRAClosingCosts. Every method rewraps data-layer errors, keeping only the
''' message and inner exception.
''' </summary>
Public Class SRBLClosingCosts

    Dim objClosingCosts As New SYSATRAClosingCosts("TalneVio LLC", "TalneVio")

#Region "methods"

    Public Function SaveClosingCosts(ByVal ClosingCosts As clsClosingCosts) As Boolean
        'Saves information about ClosingCosts
        Try
            SaveClosingCosts = objClosingCosts.SaveClosingCosts(ClosingCosts)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetClosingCost(ByVal UniqueCode As Long) As clsClosingCosts
        'Gets information about ClosingCosts
        Try
            Return objClosingCosts.GetClosingCost(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function DeleteClosingCosts(ByVal UniqueCode As Long) As Boolean
        Try
            Return objClosingCosts.DeleteClosingCosts(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetClosingCostsList() As TalneVioDataSet
        Try
            ' Retrieve the data that we want
            Dim myDataSet As DataSet
            ' The first table is renamed so Merge copies its rows into the TalneVioDataSet
            ' table with exactly that name. Any other name becomes a new table in the result.
            myDataSet = objClosingCosts.GetClosingCostsList()
            ' Set the table name
            myDataSet.Tables(0).TableName = "usp_GetClosingCostss"

            ' Create an instance of our custom DataSet
            GetClosingCostsList = New TalneVioDataSet
            ' Merge the data from the stored proc to our custom DataSet
            GetClosingCostsList.Merge(myDataSet)

            Return GetClosingCostsList
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Loads every closing cost stored under PropertyUC.
    ''' </summary>
    Public Function GetClosingCostsCollection(ByVal PropertyUC As Long) As clsClosingCostsCollection
        ' Gets a collection of Closing Costs
        Try
            Return objClosingCosts.GetClosingCostsCollection(PropertyUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Saves the whole collection under one PropertyUC, the same key GetClosingCostsCollection
    ''' reads.
    ''' </summary>
    Public Function SaveClosingCostsCollection(ByVal PropertyUC As Long, ByVal ClosingCostscol As clsClosingCostsCollection) As Boolean
        ' Saves a collection of Closing Costs
        Try
            Return objClosingCosts.SaveClosingCostsCollection(PropertyUC, ClosingCostscol)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

#End Region

End Class
