''' <summary>
''' A typed list of clsCustomAttribute built on CollectionBase and used as
''' clsDeal.CustomAttributeCollection. Remove and Contains match by reference, Remove throws
''' ArgumentException for an absent item, and Contains returns -1 or 0.
''' </summary>
Public Class clsCustomAttributeCollection
    Inherits CollectionBase

    Default Public Property Item(ByVal Index As Integer) As clsCustomAttribute
        Get
            Return CType(List.Item(Index), clsCustomAttribute)
        End Get
        Set(ByVal Value As clsCustomAttribute)
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As clsCustomAttribute) As Integer
        Return (List.Add(Item))
    End Function

    Public Sub Remove(ByVal Item As clsCustomAttribute)
        List.Remove(Item)
    End Sub

    Public Function Contains(ByVal Item As clsCustomAttribute) As Integer
        Return (List.Contains(Item))
    End Function

End Class
