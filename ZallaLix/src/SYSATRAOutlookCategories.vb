' Keeps, per user, the mapping between the program's own categories and Outlook categories.
' SaveOutlookCategoriesMap deletes the user's rows through DeleteOutlookCategoriesMap, then
' inserts each pair with SaveIndividualCategoryMap. DoesMapExist and
' GetOutlookCategoryFromSimpleCategory read mappings back, each following the same set SQL,
' InitializeCommand, add parameters, execute sequence.
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Public Class SYSATRAOutlookCategories : Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' The delete always runs first, so an empty collection only clears the user's rows. Returns
    ''' True whenever the loop completes.
    ''' </summary>
    Public Function SaveOutlookCategoriesMap(ByVal myMapCollection As clsOutlookMap) As Boolean
        Dim i As Integer
        'Delete and Re-Insert
        Me.DeleteOutlookCategoriesMap(myMapCollection.UserID)
        For i = 0 To myMapCollection.GetMappedCategoryCount - 1

            Call SaveIndividualCategoryMap(myMapCollection.UserID, myMapCollection.GetMappedCategoryData(i))

        Next
        Return True


    End Function

    ''' <summary>
    ''' Called once per mapped pair from SaveOutlookCategoriesMap, after that method has deleted the
    ''' user's previous rows.
    ''' </summary>
    Public Function SaveIndividualCategoryMap(ByVal UserID As String, ByVal myFieldMap As clsOutlookFieldMap) As Boolean
        'Inserts a single row at a time:

        SQL = "usp_InsertOutlookCategoryMap"
        Call InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 20, UserID)
        AddParameter("@TalneVioCategory", SqlDbType.VarChar, 100, myFieldMap.SRField)
        AddParameter("@OutlookCategory", SqlDbType.VarChar, 100, myFieldMap.OutlookField)

        ExecuteStoredProcedure()
        Return True



    End Function

    Public Function GetOutlookCategoriesMap(ByVal CurrentUserID As String) As clsOutlookFieldMap

    End Function
    Private Function GetIndividualCategoryMap() As clsOutlookMap

    End Function
    Private Function DeleteOutlookCategoriesMap(ByVal UserID As String)
        SQL = "usp_DeleteOutlookCategoriesMap"
        Call InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 20, UserID)

        ExecuteStoredProcedure()

    End Function
    ''' <summary>
    ''' True as soon as the procedure returns at least one row for the user; the rows themselves are
    ''' not inspected.
    ''' </summary>
    Public Function DoesMapExist(ByVal UserID As String) As Boolean
        Dim myOutlookDataSet As New DataSet
        SQL = "usp_GetOutlookCategoriesMap"
        Call InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 20, UserID)

        FillDataSet(myOutlookDataSet, "Categories")
        If myOutlookDataSet.Tables("Categories").Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Uses the first matching row only, and returns an empty string both when nothing matches and
    ''' when the column is DBNull.
    ''' </summary>
    Public Function GetOutlookCategoryFromSimpleCategory(ByVal UserID As String, ByVal ABookUC_FK As Integer) As String
        'This method returns the one matching category, a single string:

        Dim Categories As New DataSet
        SQL = "usp_GetOutlookCategoryFromSimpleCategoryForSingleContacts"
        InitializeCommand()
        AddParameter("@ABookUC_FK", SqlDbType.Int, 4, ABookUC_FK)
        AddParameter("@UserID_FK", SqlDbType.VarChar, 20, UserID)

        FillDataSet(Categories, "Category")
        If Categories.Tables("Category").Rows.Count > 0 Then
            Return CStr(Categories.Tables("Category").Rows(0)("OutlookCategory") & "")
        Else
            Return ""
        End If

    End Function

End Class
