' Returns today's date, the current date-time or the current time as text through VB's Format;
' GetNow with no pattern falls back to the default Date-to-String conversion.
Namespace Functions
Public Class Dates
    Public Shared Function GetDate(Optional ByVal fmt As String = "M/d/yyyy") As String
        Return Format(Date.Today, fmt)
    End Function

    Public Shared Function GetNow(Optional ByVal fmt As String = "") As String
        If fmt = "" Then
            Return Date.Now
        Else
            Return Format(Date.Now, fmt)
        End If
    End Function

    Public Shared Function GetTime(Optional ByVal fmt As String = "h:mm tt") As String
        Return Format(Date.Now, fmt)
    End Function
End Class
End Namespace
