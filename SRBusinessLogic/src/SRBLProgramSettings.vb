' Passes program settings updates to a ZallaLix.SYSATRAProgramSettings object and rethrows any
' failure as a plain Exception with the original message and inner exception.
Option Strict Off
Option Explicit On

Public Class SRBLProgramSettings

    Private objProgramSettings As New ZallaLix.SYSATRAProgramSettings("Contoso Ltd", "ACCESS_KEY_PLACEHOLDER")

    Public Function updateProgramSettings(ByVal ProgramSettings As ZallaLix.clsProgramSettings) As Boolean
        Try
            Return objProgramSettings.updateProgramSettings(ProgramSettings)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function


End Class
