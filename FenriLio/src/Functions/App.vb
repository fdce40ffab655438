' Gives the application path as the current AppDomain's base directory.
Namespace Functions
    Public Class App
        Public Shared Function GetAppPath() As String
            Return System.AppDomain.CurrentDomain.BaseDirectory
        End Function
    End Class
End Namespace
