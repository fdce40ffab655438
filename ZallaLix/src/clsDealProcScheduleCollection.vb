' Typed CollectionBase list of schedule steps held by a leasing deal; items keep insertion order,
' duplicates are allowed, and Remove deletes only the first reference-equal match, throwing
' ArgumentException when none exists.
Option Strict Off
Option Explicit On

Imports System.Collections

Public Class clsDealProcScheduleCollection
	Inherits CollectionBase

	Default Public Property Item(ByVal Index As Integer) As clsDealProcSchedule
		Get
			Item = List.Item(Index)
		End Get
		Set(ByVal Value As clsDealProcSchedule)
			List.Item(Index) = Value
		End Set
	End Property

	Public Function Add(ByVal Item As clsDealProcSchedule) As Integer
		Add = List.Add(Item)
	End Function

	Public Sub Remove(ByVal Item As clsDealProcSchedule)
		List.Remove(Item)
	End Sub

	Public Function Contains(ByVal Item As clsDealProcSchedule) As Integer
		Contains = List.Contains(Item)
	End Function

   End Class
