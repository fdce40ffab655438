Imports Xunit
Imports SRBusinessLogic

''' <summary>
''' With teams on, the administrator chooses the team first (ISAdminForm keeps it as the user's temporary team), then
''' the template and custom field windows list that team's templates and fields.
''' </summary>
Public Class TemplateTeamTests
    ' A new e-mail or document template, or custom field, belongs to the team chosen for it, so the team's list shows it.
    <Fact>
    Public Sub NewTemplatesAreListedForTheTeamChosenForThem()
        SRBLCommissionsTests.UseStandIn()
        Dim userID As String = "t" & New Random().Next(100000, 999999)
        Assert.True((New SRBLUserSecurity).CreateUser(userID, "secret", "Admin"))
        Dim team As String = CStr(New Random().Next(1000, 9999))
        Assert.True((New SRBLTeams).SaveTempTeamUC(userID, CInt(team)))
        Dim mail As New ZallaLix.clsEmailTemplate With {.EmailTemplateUC = "0", .EmailTemplateTableUC_FK = "1", .EmailTemplateDescription = "Welcome " & team,
            .EmailTemplateUseCodes = "False", .EmailTemplateDeleted = "False", .EmailTemplateWhoEnteredUserLogin_FK = userID}
        Dim mailUC As Integer = (New SRBLEmailTemplates).SaveEmailTemplate(mail)
        Dim doc As New ZallaLix.clsDocTemplate With {.DocTemplateUC = "0", .DocTemplateTableUC_FK = "1", .DocTemplatePath = "letters\welcome.dot",
            .DocTemplateDescription = "Welcome " & team, .DocTemplateWhoEnteredUserLogin_FK = userID}
        Call (New SRBLDocTemplate).SaveDocTemplate(doc)
        Dim field As New ZallaLix.clsCustomAttributeField With {.CustomAttributeFieldUC = "0", .CustomAttributeFieldName = "Field " & team,
            .CustomAttributeFieldDataTypeUC_FK = "1", .CustomAttributeFieldWhoEntered = userID}
        Assert.True((New SRBLCustomAttributeField).SaveCustomAttributeField(field))

        Dim settings As ZallaLix.clsAdmin = ZallaLix.Global.PublicVariables.AdminSettings, myTeams As String = FenriLio.PublicVariables.MyTeams
        FenriLio.PublicVariables.MyTeams = team
        ZallaLix.Global.PublicVariables.AdminSettings = New ZallaLix.clsAdmin With {
            .TeamSettings = New ZallaLix.clsAdmin.clsTeamSettings With {.EnableTeams = "True", .FilterByTeams = "True"}}
        Try
            Assert.Single((New SRBLEmailTemplates).GetEmailTemplatesForUser(myteams:=team).Select("Value = " & mailUC))
            Assert.Single((New SRBLDocTemplate).GetDocTemplatesForUser(myteams:=team).Select("Value = " & doc.DocTemplateUC))
            Assert.Single((New SRBLCustomAttributeField).GetCustomAttributeFieldsForUser().Select("Value = " & field.CustomAttributeFieldUC))
        Finally
            ZallaLix.Global.PublicVariables.AdminSettings = settings
            FenriLio.PublicVariables.MyTeams = myTeams
        End Try
    End Sub
End Class
