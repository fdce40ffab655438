' Keeps clsAddressBook records, including derived types, on CollectionBase and casts each item
' back to clsAddressBook on read, giving callers a typed indexer, Add, Remove and Contains.
Option Strict On
Public Class clsAddressBookCollection
    Inherits CollectionBase

    ' Use for all collections of clsaddressbook (or derived classes)
    Public Default Property Item(ByVal Index As Integer) As clsAddressBook
        Get
            Return CType(List(Index), clsAddressBook)
        End Get

        Set(ByVal Value As clsAddressBook)
            List(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As clsAddressBook) As Integer
        Return List.Add(Item)

    End Function

    Public Sub Remove(ByVal Item As clsAddressBook)
        List.Remove(Item)
    End Sub

    ''' <summary>
    ''' The Boolean is converted to an Integer, so a found item gives -1 and a missing one gives 0,
    ''' not 1.
    ''' </summary>
    Public Function Contains(ByVal Item As clsAddressBook) As Integer
        Return CInt(List.Contains(Item))
    End Function
End Class
