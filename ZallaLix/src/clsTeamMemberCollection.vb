' Typed CollectionBase wrapper for the members of a clsTeams instance. Add returns the new
' member's index.
Option Strict On

Public Class clsTeamMemberCollection
    Inherits CollectionBase

    Default Public Property Item(ByVal Index As Integer) As clsTeamMember
        Get
            Return CType(List(Index), clsTeamMember)
        End Get
        Set(ByVal Value As clsTeamMember)
            List(Index) = value
        End Set
    End Property
    Public Function Add(ByVal Item As clsTeamMember) As Integer
        Return List.Add(Item)
    End Function
    Public Sub Remove(ByVal Item As clsTeamMember)
        List.Remove(Item)
    End Sub
    ''' <summary>
    ''' Returns -1 or 0. clsTeamMember does not override Equals, so only the same object counts as
    ''' contained.
    ''' </summary>
    Public Function Contains(ByVal Item As clsTeamMember) As Integer
        Return CInt(List.Contains(Item))
    End Function
End Class
