''' <summary>
''' Holds one ZallaLix.SYSATRAEmailDocProc, created in the constructor with fixed arguments, and
''' passes email document list requests with their filters straight to it.
''' </summary>
Public Class SRBLEmailDocProc

	Private objEMailDocProc As ZallaLix.SYSATRAEmailDocProc

	Public Sub New()
		objEMailDocProc = New ZallaLix.SYSATRAEmailDocProc("Northwind Tools Inc", "NorthwindTools")

	End Sub

    Public Function GetEmailDocList(ByVal UserID As String, ByVal OnlyCompleted As Boolean, ByVal OnlyCurrent As Boolean, ByVal OnlyOverdue As Boolean, ByVal DocType As String) As DataTable

        Return objEMailDocProc.GetEmailDocList(UserID, OnlyCompleted, OnlyCurrent, OnlyOverdue, DocType)

    End Function

End Class
