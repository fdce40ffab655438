' Passes zip code saves, lookups by numeric code or by text, and deletes straight through to one
' SYSATRAZipCode instance made in the constructor, rewrapping any exception.
Imports System
Imports ZallaLix

Public Class SRBLZipCode

    Private objZipCode As SYSATRAZipCode

    Public Sub New()
        ' Built once with fixed arguments, so all calls on this object share it.
        objZipCode = New SYSATRAZipCode("Example Organization", "ExampleUser")
    End Sub

    Public Function SaveZipCode(ByVal zipcode As clsZipCode) As Boolean
        Try
            Return objZipCode.SaveZipCode(zipcode)
        Catch ex As Exception
            ' The new exception keeps the caught message and its inner exception, but not the
            ' caught exception itself or its type; the other methods do the same.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function


    Public Function GetZipCode(ByVal UniqueCode As Long) As clsZipCode
        Try
            Return objZipCode.GetZipCode(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function


    Public Function GetZipCode(ByVal zipcode As String) As clsZipCode
        Try
            Return objZipCode.GetZipCode(zipcode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function DeleteZipCode(ByVal UniqueCode As Long) As Boolean
        Try
            Return objZipCode.DeleteZipCode(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

End Class
