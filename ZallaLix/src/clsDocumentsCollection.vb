''' <summary>
''' Typed list of clsDocuments built on CollectionBase; the same instance can be added twice, and
''' Remove drops only the first match, throwing ArgumentException when there is no match.
''' </summary>
Public Class clsDocumentsCollection
    Inherits System.Collections.CollectionBase

#Region "Constructors"

#End Region

#Region "Destructors"

#End Region

    Public Default Property Item(ByVal Index As Integer) As clsDocuments
        Get
            Return List.Item(Index)
        End Get
        Set(ByVal Value As clsDocuments)
            List.Item(Index) = Value
        End Set
    End Property


    Public Function Add(ByVal Item As clsDocuments) As Integer
        Return List.Add(Item)
    End Function

    Public Sub Remove(ByVal Item As clsDocuments)
        List.Remove(Item)
    End Sub

    Public Function Contains(ByVal Item As clsDocuments) As Integer
        ' CType of a Boolean to Integer gives -1 for True and 0 for False, so test the result
        ' against 0, not against 1.
        Contains = CType(List.Contains(Item), Integer)
    End Function
   
End Class
