' Typed CollectionBase wrapper holding clsRentRoll rows. Add returns the index of the new row.
Option Strict On

Public Class clsRentRollCollection
    Inherits CollectionBase

    Default Public Property Item(ByVal Index As Integer) As clsRentRoll
        Get
            Return CType(List(Index), clsRentRoll)
        End Get
        Set(ByVal Value As clsRentRoll)
            List(Index) = value
        End Set
    End Property
    Public Function Add(ByVal Item As clsRentRoll) As Integer
        Return List.Add(Item)
    End Function
    Public Sub Remove(ByVal Item As clsRentRoll)
        List.Remove(Item)
    End Sub
    ''' <summary>
    ''' Returns -1 or 0 rather than a Boolean. Matching is by reference, because clsRentRoll does
    ''' not override Equals.
    ''' </summary>
    Public Function Contains(ByVal Item As clsRentRoll) As Integer
        Return CInt(List.Contains(Item))
    End Function
End Class
