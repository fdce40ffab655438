' Stand-in for SRLicensing, the maker's licence service, which cannot be had. It always refuses:
' no licence is ever valid, no key validates, no activation can be put off and no time without
' activation is granted, so the program runs as an unregistered demo.
Public Class SRLicensing

    Public Class clsResults
        Public demoFlag As Boolean
        Public showLicenseStartupScreen As Boolean
        Public userMessage As String = ""
        Public messageBoxType As MsgBoxStyle = MsgBoxStyle.OkOnly
        Public endProgram As Boolean
        Public FirstTimeFlag As Boolean
        Public PaidInFullAttempt As Boolean
        Public showManualSetup As Boolean
    End Class

    Public Class clsVersionInfoResults
        Public versionOnline As String
        Public OnlineLink As String = ""
    End Class

    ' Every answer is a demo that is not licensed.
    Private Function Refused(ByVal message As String, ByVal endProgram As Boolean) As clsResults
        Dim res As New clsResults
        res.demoFlag = True
        res.userMessage = message
        res.messageBoxType = MsgBoxStyle.Critical
        res.endProgram = endProgram
        Return res
    End Function

    ' At the start: a demo, without the startup screen or a message.
    Public Function checkIfDemo() As clsResults
        Return Refused("", False)
    End Function

    Public Function getIfActive() As clsResults
        Return Refused("This copy is not licensed.", True)
    End Function

    Public Function checkIfActivateLater14Days() As clsResults
        Return Refused("This copy is not licensed, and activation can not be put off.", True)
    End Function

    Public Function validateNewLicense(ByVal companyName As String, ByVal lastName As String, ByVal firstName As String, ByVal licenseKey As String, ByVal mode As String, ByVal info As Object, ByVal numDays As Integer) As clsResults
        Return Refused("The license key " & licenseKey & " is not valid.", True)
    End Function

    ' The days used without activation; the callers allow 14, and none are granted.
    Public Function CanUseWithoutActivating(ByVal update As Boolean) As Integer
        Return 15
    End Function

    Public Function GetNewNumLicenses() As Integer
        Return 0
    End Function

    Public Function CheckForUpgradeToPro() As ZallaLix.clsLicense
        Return New ZallaLix.clsLicense
    End Function

    ' No newer version is known than the one running.
    Public Function GetVersionInfo(ByVal firstName As String, ByVal lastName As String, ByVal companyName As String, ByVal version As String) As clsVersionInfoResults
        Dim res As New clsVersionInfoResults
        res.versionOnline = version
        Return res
    End Function

    Public Function getLocalKeyFromDB() As String
        Return ""
    End Function

    Public Function UpdateLocalKey(ByVal key As String) As Boolean
        Return False
    End Function
End Class
