Imports System.IO
Imports Xunit

''' <summary>
''' A report as the report viewer makes and exports it, and a licence key refused on the
''' start's registration window.
''' </summary>
Public Class ReportAndLicenceTests

    ' The short property list (rptPropertyShort) e-mailed from the report wizard: the viewer's loader
    ' fills its data set from the database, exports it to PDF in the temp folder and hands the file
    ' to the e-mail window.
    <Fact>
    Public Sub PropertyListIsExportedToPdfWithItsRows()
        Dim user As String = WindowsOpenTests.LogIn()
        WindowsOpenTests.WithMainWindow()
        Dim name As String = "Report test " & Guid.NewGuid.ToString("N")
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(New ZallaLix.clsProperty With {.PropertyFileAsName = name}))
        Dim criteria As New ZallaLix.clsReportCriteria With {.ReportName = 10, .printOption = ZallaLix.clsReportCriteria.ePrintOptions.eEmail}
        Assert.True((New frmReportViewer).loadPropertyReportLongAndShort(criteria, Nothing))
        Dim email As Form = Application.OpenForms.OfType(Of frmEmailOptions).Single()
        email.Close()
        Assert.Contains(name, File.ReadAllText(FenriLio.PublicVariables.locations.Temp & "/PropertyShort" & user & ".pdf"))
    End Sub

    ' The registration window the start opens when the licence asks for it: the licence service
    ' refuses the key, the window shows its answer and stays open, and the licence is not activated.
    <Fact>
    Public Sub RegistrationRefusesTheKey()
        WindowsOpenTests.LogIn()
        Dim seen As New List(Of String)
        Dim f As New frmStartup("registernow")
        Dim result As DialogResult = StartTests.Play(f, seen,
            Sub()
                For Each box As String() In {({"txtLicenseKey1", "ABCD"}), ({"txtLicenseKey2", "EFGH"}), ({"txtLicenseKey3", "IJKL"})}
                    EventHandlerTests.Member(f, box(0)).Text = box(1)
                Next
                EventHandlerTests.Click(f, "cmdRegister")
            End Sub,
            Sub() f.Close())
        Assert.Equal(DialogResult.Cancel, result)
        Assert.Equal({"The license key ABCD-EFGH-IJKL is not valid."}, seen)
        Assert.NotEqual("True", CStr((New ZallaLix.SYSATRALicensing("TalneVio LLC", "TalneVio")).GetLicenseComplete.Active))
        f.Dispose()
    End Sub

End Class
