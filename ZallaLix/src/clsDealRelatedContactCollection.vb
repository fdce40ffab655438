' Typed CollectionBase list of deal-contact links; Remove throws ArgumentException when the item
' is absent, and Contains returns -1 when found and 0 otherwise because its Boolean is converted
' to Integer.
Option Strict Off
Option Explicit On

Imports System.Collections

Public Class clsDealRelatedContactCollection
	Inherits CollectionBase

	Default Public Property Item(ByVal Index As Integer) As clsDealRelatedContact
		Get
			Item = List.Item(Index)
		End Get
		Set(ByVal Value As clsDealRelatedContact)
			List.Item(Index) = Value
		End Set
	End Property

	Public Function Add(ByVal Item As clsDealRelatedContact) As Integer
		Add = List.Add(Item)
	End Function

	Public Sub Remove(ByVal Item As clsDealRelatedContact)
		List.Remove(Item)
	End Sub

	Public Function Contains(ByVal Item As clsDealRelatedContact) As Integer
		Contains = List.Contains(Item)
	End Function

End Class
