''' <summary>
''' Typed list of clsExpenses on CollectionBase; Contains and Remove match by reference, since
''' clsExpenses does not override Equals, so a separate object with identical fields is not found.
''' </summary>
Public Class clsExpensesCollection
    Inherits System.Collections.CollectionBase

#Region "Constructors"
#End Region

#Region "Destructors"

#End Region

    Public Default Property Item(ByVal Index As Integer) As clsExpenses
        Get
            Return List.Item(Index)
        End Get
        Set(ByVal Value As clsExpenses)
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As clsExpenses) As Integer
        Return List.Add(Item)
    End Function

    Public Sub Remove(ByVal Item As clsExpenses)
        List.Remove(Item)
    End Sub


    Public Function Contains(ByVal Item As clsExpenses) As Integer
        ' -1 means found, 0 means not found.
        Contains = CType(List.Contains(Item), Integer)
    End Function
   
End Class
