' Typed wrapper over CollectionBase for clsRelatedContact items. Add returns the new item's index,
' and the indexer throws for an index outside 0 to Count - 1.
Option Strict On

Public Class clsRelatedContactCollection
    Inherits CollectionBase

    Default Public Property Item(ByVal Index As Integer) As clsRelatedContact
        Get
            Return CType(List(Index), clsRelatedContact)
        End Get
        Set(ByVal Value As clsRelatedContact)
            List(Index) = Value
        End Set
    End Property
    Public Function Add(ByVal Item As clsRelatedContact) As Integer
        Return List.Add(Item)
    End Function
    Public Sub Remove(ByVal Item As clsRelatedContact)
        List.Remove(Item)
    End Sub
    ''' <summary>
    ''' Gives -1 when found and 0 otherwise. clsRelatedContact does not override Equals, so a
    ''' separate object with the same values is not found.
    ''' </summary>
    Public Function Contains(ByVal Item As clsRelatedContact) As Integer
        Return CInt(List.Contains(Item))
    End Function
End Class
