Imports Xunit

Public Class SRLicensingTests
    <Fact>
    Public Sub ValidateNewLicenseRefusesAKey()
        Dim res = (New Global.SRLicensing.SRLicensing).validateNewLicense("Company", "Last", "First", "ABCD-EFGH-IJKL", "firsttime", Nothing, 0)
        Assert.True(res.demoFlag)
        Assert.True(res.endProgram)
        Assert.NotEqual(MsgBoxStyle.Exclamation, res.messageBoxType)
    End Sub
End Class
