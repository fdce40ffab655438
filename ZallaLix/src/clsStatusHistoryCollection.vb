' Typed CollectionBase wrapper for clsStatusHistory entries. Add returns the new entry's index,
' and the indexer throws for an index out of range.
Option Strict On

Public Class clsStatusHistoryCollection
    Inherits CollectionBase

    Default Public Property Item(ByVal Index As Integer) As clsStatusHistory
        Get
            Return CType(List(Index), clsStatusHistory)
        End Get
        Set(ByVal Value As clsStatusHistory)
            List(Index) = Value
        End Set
    End Property
    Public Function Add(ByVal Item As clsStatusHistory) As Integer
        Return List.Add(Item)
    End Function
    Public Sub Remove(ByVal Item As clsStatusHistory)
        List.Remove(Item)
    End Sub
    ''' <summary>
    ''' Gives -1 when found and 0 otherwise. Matching is by reference, so an equal-valued copy
    ''' counts as absent.
    ''' </summary>
    Public Function Contains(ByVal Item As clsStatusHistory) As Integer
        Return CInt(List.Contains(Item))
    End Function
End Class
