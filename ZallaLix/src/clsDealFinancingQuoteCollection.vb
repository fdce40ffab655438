' Typed list of clsDealFinancingQuote objects built on CollectionBase, whose inner List keeps
' items in insertion order, allows duplicates and rejects Nothing.
Option Strict Off
Option Explicit On

Imports System.Collections

Public Class clsDealFinancingQuoteCollection
    Inherits CollectionBase
    
    Default Public Property Item(ByVal Index As Integer) As clsDealFinancingQuote
        Get
            Item = List.Item(Index)
        End Get
        Set(ByVal Value As clsDealFinancingQuote)
            List.Item(Index) = Value
        End Set
    End Property
    
    Public Function Add(ByVal Item As clsDealFinancingQuote) As Integer
        Add = List.Add(Item)
    End Function
    
    Public Sub Remove(ByVal Item As clsDealFinancingQuote)
        List.Remove(Item)
    End Sub 

    ''' <summary>
    ''' The Boolean from List.Contains is widened to Integer, so True arrives as -1 and False as 0.
    ''' </summary>
    Public Function Contains(ByVal Item As clsDealFinancingQuote) As Integer
        Contains = List.Contains(Item)
    End Function
    
End Class
