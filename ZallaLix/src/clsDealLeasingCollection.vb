' Typed CollectionBase list of clsDealLeasing deals; Add returns the new item's zero-based index,
' Item throws ArgumentOutOfRangeException for an index outside 0 to Count-1, and Nothing is
' rejected.
Option Strict Off
Option Explicit On

Imports System.Collections

Public Class clsDealLeasingCollection
	Inherits CollectionBase

	Default Public Property Item(ByVal Index As Integer) As clsDealLeasing
		Get
			Item = List.Item(Index)
		End Get
		Set(ByVal Value As clsDealLeasing)
			List.Item(Index) = Value
		End Set
	End Property

	Public Function Add(ByVal Item As clsDealLeasing) As Integer
		Add = List.Add(Item)
	End Function

	Public Sub Remove(ByVal Item As clsDealLeasing)
		List.Remove(Item)
	End Sub

	Public Function Contains(ByVal Item As clsDealLeasing) As Integer
		Contains = List.Contains(Item)
	End Function

   End Class
