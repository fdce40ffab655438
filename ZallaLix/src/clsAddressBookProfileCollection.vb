' Typed list of address book profiles built on CollectionBase, casting each item on read.
Option Explicit On 

Public Class clsAddressBookProfileCollection
    Inherits CollectionBase


#Region " Constructors "
    Sub New()
        MyBase.New()

    End Sub

#End Region

#Region "  Properties "
    Default Public Property Item(ByVal Index As Integer) As clsAddressBookProfile
        Get

            Return CType(List.Item(Index), clsAddressBookProfile)
        End Get
        Set(ByVal Value As clsAddressBookProfile)
            List.Item(Index) = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Returns the zero-based index of the added item.
    ''' </summary>
    Function Add(ByVal Item As clsAddressBookProfile) As Integer
        Return List.Add(Item)
    End Function

    Sub Remove(ByVal Item As clsAddressBookProfile)
        List.Remove(Item)
    End Sub

    ''' <summary>
    ''' List.Contains yields a Boolean, which is converted here to Integer: True becomes -1 and
    ''' False becomes 0, so test for nonzero.
    ''' </summary>
    Function Contains(ByVal Item As clsAddressBookProfile) As Integer
        Return List.Contains(Item)
    End Function

End Class
