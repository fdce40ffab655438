' Wraps CollectionBase so that typed Add, Remove, Contains and the default indexer handle
' clsPropertyRelatedSalespeople items without a cast at the caller. Add returns the new item's
' zero-based index.
Option Strict On

Public Class clsPropertyRelatedSalespeopleCollection
    Inherits CollectionBase

    Default Public Property Item(ByVal Index As Integer) As clsPropertyRelatedSalespeople
        Get
            Return CType(List(Index), clsPropertyRelatedSalespeople)
        End Get
        Set(ByVal Value As clsPropertyRelatedSalespeople)
            List(Index) = Value
        End Set
    End Property
    Public Function Add(ByVal Item As clsPropertyRelatedSalespeople) As Integer
        Return List.Add(Item)
    End Function
    Public Sub Remove(ByVal Item As clsPropertyRelatedSalespeople)
        List.Remove(Item)
    End Sub
    ''' <summary>
    ''' CInt of a Boolean gives -1 when the item is present and 0 when it is not, so callers get a
    ''' number rather than True or False.
    ''' </summary>
    Public Function Contains(ByVal Item As clsPropertyRelatedSalespeople) As Integer
        Return CInt(List.Contains(Item))
    End Function
End Class
