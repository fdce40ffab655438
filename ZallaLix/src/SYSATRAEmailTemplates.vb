''' <summary>
''' Saves and loads email templates through stored procedures. SaveEmailTemplate chooses between
''' insert and update from the template's key. When the key is the string "0" it asks the base class
''' for a fresh key, so the same object carries its new key back to the caller. GetEmailTemplate
''' turns the first returned row into a template object, or gives Nothing when no row matches.
''' </summary>
Public Class SYSATRAEmailTemplates
    Inherits SYSATRABase

#Region " Constructor / Destruct "

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Shadows Sub Dispose()
        MyBase.Dispose()
    End Sub

#End Region

    Public Function SaveEmailTemplate(ByVal myEmailTemplate As clsEmailTemplate) As Integer
        ' The key is kept as a string, so a new template is recognised by the text "0". Any other
        ' value goes to the update path, even one with no stored row.
        If myEmailTemplate.EmailTemplateUC = "0" Then
            ' The key is assigned before the insert, so the insert and the returned value use the
            ' same code. For example, a new template given 17 is added as 17, and 17 is returned.
            myEmailTemplate.EmailTemplateUC = GetNextUniqueCode("tblEmailTemplates", "EmailTemplateUC", "", 0, False)
            AddEmailTemplate(myEmailTemplate)
        Else
            UpdateEmailTemplate(myEmailTemplate)
        End If
        ' CInt fails if the key text is not numeric.
        SaveEmailTemplate = CInt(myEmailTemplate.EmailTemplateUC)

    End Function

    Private Function AddEmailTemplate(ByVal myEmailTemplate As clsEmailTemplate)
        SQL = "usp_AddEmailTemplate"

        InitializeCommand()
        AddParameter("@EmailTemplateUC", SqlDbType.Int, 4, myEmailTemplate.EmailTemplateUC)
        AddParameter("@EmailTemplateTableUC_FK", SqlDbType.Int, 4, myEmailTemplate.EmailTemplateTableUC_FK)
        AddParameter("@EmailTemplateDescription", SqlDbType.VarChar, 300, myEmailTemplate.EmailTemplateDescription)
        AddParameter("@EmailTemplateUseCodes", SqlDbType.Bit, 1, myEmailTemplate.EmailTemplateUseCodes)
        AddParameter("@EmailTemplateIsDeleted", SqlDbType.Bit, 1, myEmailTemplate.EmailTemplateDeleted)
        AddParameter("@EmailTemplateWhoEntered", SqlDbType.VarChar, 100, myEmailTemplate.EmailTemplateWhoEnteredUserLogin_FK)
        AddParameter("@EmailTemplateSubject", SqlDbType.VarChar, 500, myEmailTemplate.EmailTemplateSubject)
        ' The size is the message length, so an empty or Nothing message gives a size of 0.
        AddParameter("@EmailTemplateMessage", SqlDbType.NText, Len(myEmailTemplate.EmailTemplateMessage), myEmailTemplate.EmailTemplateMessage)
        ExecuteStoredProcedure()

    End Function

    Private Function UpdateEmailTemplate(ByVal myEmailTemplate As clsEmailTemplate)
        SQL = "usp_UpdateEmailTemplate"

        InitializeCommand()
        AddParameter("@EmailTemplateUC", SqlDbType.Int, 4, myEmailTemplate.EmailTemplateUC)
        AddParameter("@EmailTemplateTableUC_FK", SqlDbType.Int, 4, myEmailTemplate.EmailTemplateTableUC_FK)
        AddParameter("@EmailTemplateDescription", SqlDbType.VarChar, 300, myEmailTemplate.EmailTemplateDescription)
        AddParameter("@EmailTemplateUseCodes", SqlDbType.Bit, 1, myEmailTemplate.EmailTemplateUseCodes)
        AddParameter("@EmailTemplateIsDeleted", SqlDbType.Bit, 1, myEmailTemplate.EmailTemplateDeleted)
        AddParameter("@EmailTemplateWhoModified", SqlDbType.VarChar, 100, myEmailTemplate.EmailTemplateWhoEnteredUserLogin_FK)
        AddParameter("@EmailTemplateSubject", SqlDbType.VarChar, 500, myEmailTemplate.EmailTemplateSubject)
        AddParameter("@EmailTemplateMessage", SqlDbType.NText, Len(myEmailTemplate.EmailTemplateMessage), myEmailTemplate.EmailTemplateMessage)
        ExecuteStoredProcedure()
    End Function

    Public Function GetEmailTemplate(ByVal EmailTemplateUC As Integer) As clsEmailTemplate
        Dim ds As New DataSet
        Dim row As DataRow
        Dim emailtemplate As clsEmailTemplate

        SQL = "usp_GetEmailTemplate"

        InitializeCommand()
        AddParameter("@EmailTemplateUC", SqlDbType.Int, 4, EmailTemplateUC)
        ' The results go into a table named EmailTemplate inside the DataSet, and the lines below
        ' look it up by that name.
        FillDataSet(ds, "EmailTemplate")

        If ds.Tables("EmailTemplate").Rows.Count > 0 Then
            row = ds.Tables("EmailTemplate").Rows(0)
            emailtemplate = New clsEmailTemplate
            With emailtemplate
                ' The key comes from the argument, not from the row.
                .EmailTemplateUC = CStr(EmailTemplateUC)
                ' These three columns have no & "" guard, so they must be non-null, and a DBNull
                ' here raises a cast error. The guarded columns below turn DBNull into an empty
                ' string.
                .EmailTemplateTableUC_FK = CStr(row("EmailTemplateTableUC_FK"))
                .EmailTemplateDescription = CStr(row("EmailTemplateDescription") & "")
                .EmailTemplateUseCodes = CStr(row("EmailTemplateUseCodes"))
                .EmailTemplateDeleted = CStr(row("EmailTemplateIsDeleted"))
                .EmailTemplateDateTimeEntered = CStr(row("EmailTemplateDateTimeEntered") & "")
                .EmailTemplateDateTimeModified = CStr(row("EmailTemplateDateTimeModified") & "")
                .EmailTemplateWhoEnteredUserLogin_FK = CStr(row("EmailTemplateWhoEnteredUserLoginID_FK") & "")
                .EmailTemplateWhoModifiedUserLogin_FK = CStr(row("EmailTemplateWhoModifiedUserLoginID_FK") & "")
                .EmailTemplateSubject = CStr(row("EmailTemplateSubject") & "")
                .EmailTemplateMessage = CStr(row("EmailTemplateMessage") & "")
            End With
        Else
            emailtemplate = Nothing
        End If
        Return emailtemplate
    End Function

End Class
