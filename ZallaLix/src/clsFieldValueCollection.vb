''' <summary>
''' Typed list of field-name and value pairs on CollectionBase; duplicate field names are allowed,
''' and lookup is only by position through the default Item property, which throws
''' ArgumentOutOfRangeException for an index outside 0 to Count - 1.
''' </summary>
Public Class clsFieldValueCollection
    Inherits System.Collections.CollectionBase

#Region "Constructors"
#End Region

#Region "Destructors"

#End Region

    Public Default Property Item(ByVal Index As Integer) As clsFieldValue
        Get
            Return List.Item(Index)
        End Get
        Set(ByVal Value As clsFieldValue)
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As clsFieldValue) As Integer
        Return List.Add(Item)
    End Function

    Public Sub Remove(ByVal Item As clsFieldValue)
        List.Remove(Item)
    End Sub


    Public Function Contains(ByVal Item As clsFieldValue) As Integer
        Contains = CType(List.Contains(Item), Integer)
    End Function
   
End Class
