' Wraps one data-layer object and returns its custom feature settings unchanged, without error
' handling.
Imports ZallaLix
Imports ZallaLix.Global

Public Class SRBLCustomFeatures

    Private objCustomFeatures As New ZallaLix.SYSATRACustomFeatures("TalneVio LLC", "TalneVio")

    Public Sub New()
    End Sub

    Public Function GetCustomFeatures() As clsCustomFeatures
        Return objCustomFeatures.GetCustomFeatures()
    End Function

End Class
