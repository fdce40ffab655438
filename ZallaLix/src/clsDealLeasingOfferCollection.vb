' Typed CollectionBase list holding a leasing deal's offers; its indexer casts stored objects back
' with CType.
Option Strict Off
Option Explicit On

Imports System.Collections

Public Class clsDealLeasingOfferCollection
    Inherits CollectionBase

    Default Public Property Item(ByVal Index As Integer) As clsDealLeasingOffer
        Get
            Item = CType(List.Item(Index), clsDealLeasingOffer)
        End Get
        Set(ByVal Value As clsDealLeasingOffer)
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As clsDealLeasingOffer) As Integer
        Add = List.Add(Item)
    End Function

    Public Sub Remove(ByVal Item As clsDealLeasingOffer)
        List.Remove(Item)
    End Sub

    ''' <summary>
    ''' Contains matches by reference, since clsDealLeasingOffer defines no Equals, and its Boolean
    ''' comes back as -1 or 0.
    ''' </summary>
    Public Function Contains(ByVal Item As clsDealLeasingOffer) As Integer
        Contains = List.Contains(Item)
    End Function

End Class
