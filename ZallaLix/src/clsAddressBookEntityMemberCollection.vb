' Keeps clsAddressBookEntityMember objects on CollectionBase with a typed indexer, Add, Remove and
' Contains; clsAddressBookEntity owns one and clsAddressBookCompany reads its MemberABookUC_FK
' values.
Option Strict On
Public Class clsAddressBookEntityMemberCollection
    Inherits CollectionBase

    Public Default Property Item(ByVal Index As Integer) As clsAddressBookEntityMember
        Get
            Return CType(List(Index), clsAddressBookEntityMember)
        End Get

        Set(ByVal Value As clsAddressBookEntityMember)
            List(Index) = Value
        End Set
    End Property


    Public Function Add(ByVal Item As clsAddressBookEntityMember) As Integer
        Return List.Add(Item)

    End Function

    Public Sub Remove(ByVal Item As clsAddressBookEntityMember)
        List.Remove(Item)
    End Sub

    ''' <summary>
    ''' Gives -1 for a found item and 0 otherwise, since the Boolean is converted to Integer.
    ''' </summary>
    Public Function Contains(ByVal Item As clsAddressBookEntityMember) As Integer
        Return CInt(List.Contains(Item))
    End Function
End Class
