''' <summary>
''' Keeps a UserID and an ordered list of clsOutlookFieldMap pairs. AddMappedCategory appends,
''' GetMappedCategoryCount gives the size, and GetMappedCategoryData reads by zero-based index from
''' 0 to count minus 1. Any other index makes ArrayList throw ArgumentOutOfRangeException.
''' </summary>
Public Class clsOutlookMap

    Private m_UserID As String
    Private arr_CategoryMaps As New ArrayList

    Public Sub New()

    End Sub

    Public Sub Dispose()

    End Sub

    Public Property UserID() As Object
        Get
            UserID = m_UserID
        End Get
        Set(ByVal Value As Object)
            m_UserID = Value
        End Set
    End Property

    Public Sub AddMappedCategory(ByVal pMap As clsOutlookFieldMap)
        arr_CategoryMaps.Add(pMap)
    End Sub

    Public Function GetMappedCategoryCount() As Integer
        GetMappedCategoryCount = arr_CategoryMaps.Count
    End Function
    Public Function GetMappedCategoryData(ByVal index As Integer) As clsOutlookFieldMap
        GetMappedCategoryData = arr_CategoryMaps.Item(index)
    End Function

End Class
