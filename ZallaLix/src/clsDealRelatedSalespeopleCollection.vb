' Typed CollectionBase list of salesperson links; Add and the indexer setter reject Nothing
' through CollectionBase's validation, and reading an index outside 0 to Count-1 throws
' ArgumentOutOfRangeException.
Option Strict Off
Option Explicit On

Imports System.Collections

Public Class clsDealRelatedSalespeopleCollection
	Inherits CollectionBase

	Default Public Property Item(ByVal Index As Integer) As clsDealRelatedSalespeople
		Get
			Item = List.Item(Index)
		End Get
		Set(ByVal Value As clsDealRelatedSalespeople)
			List.Item(Index) = Value
		End Set
	End Property

	Public Function Add(ByVal Item As clsDealRelatedSalespeople) As Integer
		Add = List.Add(Item)
	End Function

	Public Sub Remove(ByVal Item As clsDealRelatedSalespeople)
		List.Remove(Item)
	End Sub

	Public Function Contains(ByVal Item As clsDealRelatedSalespeople) As Integer
		Contains = List.Contains(Item)
	End Function

End Class
