' Saves, reads, deletes and recovers document-template records through stored procedures, using
' the inherited SYSATRABase pattern: set SQL, call InitializeCommand, add parameters, then execute
' the procedure or fill a DataSet. SaveDocTemplate is the public write path. It chooses between
' AddDocTemplate and UpdateDocTemplate by whether the template's code is zero, and it assigns a
' new code first when inserting. GetDocTemplate loads one template by code into a clsDocTemplate,
' setting each property from a column joined with an empty string. DeleteDocTemplate,
' DeleteDocTemplateFake and RecoverDocTemplate each call one procedure, passing only the template
' code.
Imports System.Data.SqlClient
Imports FenriLio

Public Class SYSATRADocTemplate

    Inherits SYSATRABase

    ''' <summary>
    ''' Company and Application are passed unchanged to the base constructor.
    ''' </summary>
    Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub


#Region "Add,Update,Retreive"

    ''' <summary>
    ''' A code of zero marks a new template. For example, a template whose DocTemplateUC is "0" gets
    ''' the next code for column DocTemplateUC of tblDocTemplates; that code is written back into
    ''' the object as a string, and the row is inserted. A template with code "57" goes to
    ''' UpdateDocTemplate unchanged. Because the new code is stored on the object passed in, the
    ''' caller holds the assigned code afterwards, and saving that same object again updates the row
    ''' instead of inserting a new one.
    ''' </summary>
    Public Function SaveDocTemplate(ByVal doctemplate As clsDocTemplate) As Boolean

        If CDbl(doctemplate.DocTemplateUC) = 0 Then
            ' The code is set on the object before AddDocTemplate runs, because usp_AddDocTemplate
            ' receives @DocTemplateUC as an input parameter and nothing is read back from it.
            doctemplate.DocTemplateUC = CStr(GetNextUniqueCode("tblDocTemplates", "DocTemplateUC", "", 0L, False))
            SaveDocTemplate = AddDocTemplate(doctemplate)
        Else
            SaveDocTemplate = UpdateDocTemplate(doctemplate)
        End If

    End Function
    ''' <summary>
    ''' This method is private, so inserts happen only through SaveDocTemplate, after a code has
    ''' been assigned. Its parameter list matches UpdateDocTemplate name for name and in the same
    ''' order. A new clsDocTemplate field must be added in both methods and also read in
    ''' GetDocTemplate.
    ''' </summary>
    Private Function AddDocTemplate(ByVal doctemplate As clsDocTemplate) As Boolean

        SQL = "usp_AddDocTemplate"

        InitializeCommand()
        ' The numeric codes are string properties on clsDocTemplate and go through
        ' SqlFormatNumberValue. Text goes through SqlFormatCharValue, flags through
        ' SqlFormatBooleanValue and timestamps through SqlFormatDateValue.
        AddParameter("@DocTemplateUC", SqlDbType.Int, 4, _
               SqlFormatNumberValue(doctemplate.DocTemplateUC, True, -1))
        AddParameter("@DocTemplateCategoryUC_FK", SqlDbType.Int, 4, _
               SqlFormatNumberValue(doctemplate.DocTemplateCategoryUC_FK, True, -1))
        AddParameter("@DocTemplateTableUC_FK", SqlDbType.Int, 4, _
             SqlFormatNumberValue(doctemplate.DocTemplateTableUC_FK, True, -1))
        AddParameter("@DocTemplatePath", SqlDbType.VarChar, 500, _
           SqlFormatCharValue(doctemplate.DocTemplatePath))
        AddParameter("@DocTemplateDescription", SqlDbType.VarChar, 300, _
         SqlFormatCharValue(doctemplate.DocTemplateDescription))
        AddParameter("@DocTemplateIsWebsite", SqlDbType.Bit, 2, _
            SqlFormatBooleanValue(doctemplate.DocTemplateIsWebsite, False))
        AddParameter("@DocTemplateIsLinkToComputer", SqlDbType.Bit, 2, _
               SqlFormatBooleanValue(doctemplate.DocTemplateIsLinkToComputer, False))
        AddParameter("@DocTemplateIsMainCompanyDoc", SqlDbType.Bit, 2, _
          SqlFormatBooleanValue(doctemplate.DocTemplateIsMainCompanyDoc, False))
        AddParameter("@DocTemplateIsCreatable", SqlDbType.Bit, 2, _
             SqlFormatBooleanValue(doctemplate.DocTemplateIsCreatable, False))
        AddParameter("@DocTemplateCreateDirectory", SqlDbType.VarChar, 300, _
            SqlFormatCharValue(doctemplate.DocTemplateCreateDirectory))
        AddParameter("@DocTemplateCreateFileName", SqlDbType.VarChar, 300, _
       SqlFormatCharValue(doctemplate.DocTemplateCreateFileName))
        AddParameter("@DocTemplateCreateDescription", SqlDbType.VarChar, 300, _
       SqlFormatCharValue(doctemplate.DocTemplateCreateDescription))
        AddParameter("@DocTemplateCreateAllowMoreThanOneCopy", SqlDbType.Bit, 2, _
             SqlFormatBooleanValue(doctemplate.DocTemplateCreateAllowMoreThanOneCopy, False))
        AddParameter("@DocTemplateCreateWarnIfAlreadyOneCopy", SqlDbType.Bit, 2, _
            SqlFormatBooleanValue(doctemplate.DocTemplateCreateWarnIfAlreadyOneCopy, False))
        AddParameter("@DocTemplateCreateUseCodes", SqlDbType.Bit, 2, _
            SqlFormatBooleanValue(doctemplate.DocTemplateCreateUseCodes, False))
        AddParameter("@DocTemplateCreateNotesToUser", SqlDbType.VarChar, 500, _
         SqlFormatCharValue(doctemplate.DocTemplateCreateNotesToUser))
        AddParameter("@DocTemplateCreateMergedLabelDocument", SqlDbType.Bit, 2, _
            SqlFormatBooleanValue(doctemplate.DocTemplateCreateMergedLabelDocument, False))
        AddParameter("@DocTemplateDeleted", SqlDbType.Bit, 2, _
             SqlFormatBooleanValue(doctemplate.DocTemplateDeleted, False))
        ' Both audit timestamps and both user logins are sent from the object as they are. Neither
        ' Add nor Update fills them in, so the caller must set them before saving.
        AddParameter("@DocTemplateDateTimeEntered", SqlDbType.DateTime, 16, _
         SqlFormatDateValue(doctemplate.DocTemplateDateTimeEntered))
        AddParameter("@DocTemplateWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, _
             SqlFormatCharValue(doctemplate.DocTemplateWhoEnteredUserLogin_FK))
        AddParameter("@DocTemplateDateTimeModified", SqlDbType.DateTime, 16, _
         SqlFormatDateValue(doctemplate.DocTemplateDateTimeModified))
        AddParameter("@DocTemplateWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, _
             SqlFormatCharValue(doctemplate.DocTemplateWhoModifiedUserLogin_FK))
        AddParameter("@DocTemplateSystemType_FK", SqlDbType.Int, 4, _
          SqlFormatNumberValue(doctemplate.DocTemplateSystemType_FK, True, -1))
        ExecuteStoredProcedure()

        AddDocTemplate = True


    End Function
    ''' <summary>
    ''' Sends every column, including the entered timestamp and the entered-by login. An object
    ''' built from scratch, rather than loaded with GetDocTemplate, therefore passes whatever those
    ''' properties hold to the procedure.
    ''' </summary>
    Private Function UpdateDocTemplate(ByVal doctemplate As clsDocTemplate) As Boolean

        SQL = "usp_UpdateDocTemplate"

        InitializeCommand()
        AddParameter("@DocTemplateUC", SqlDbType.Int, 4, _
               SqlFormatNumberValue(doctemplate.DocTemplateUC, True, -1))
        AddParameter("@DocTemplateCategoryUC_FK", SqlDbType.Int, 4, _
              SqlFormatNumberValue(doctemplate.DocTemplateCategoryUC_FK, True, -1))
        AddParameter("@DocTemplateTableUC_FK", SqlDbType.Int, 4, _
              SqlFormatNumberValue(doctemplate.DocTemplateTableUC_FK, True, -1))
        AddParameter("@DocTemplatePath", SqlDbType.VarChar, 500, _
          SqlFormatCharValue(doctemplate.DocTemplatePath))
        AddParameter("@DocTemplateDescription", SqlDbType.VarChar, 300, _
         SqlFormatCharValue(doctemplate.DocTemplateDescription))
        AddParameter("@DocTemplateIsWebsite", SqlDbType.Bit, 2, _
         SqlFormatBooleanValue(doctemplate.DocTemplateIsWebsite, False))
        AddParameter("@DocTemplateIsLinkToComputer", SqlDbType.Bit, 2, _
              SqlFormatBooleanValue(doctemplate.DocTemplateIsLinkToComputer, False))
        AddParameter("@DocTemplateIsMainCompanyDoc", SqlDbType.Bit, 2, _
         SqlFormatBooleanValue(doctemplate.DocTemplateIsMainCompanyDoc, False))
        AddParameter("@DocTemplateIsCreatable", SqlDbType.Bit, 2, _
            SqlFormatBooleanValue(doctemplate.DocTemplateIsCreatable, False))
        AddParameter("@DocTemplateCreateDirectory", SqlDbType.VarChar, 300, _
           SqlFormatCharValue(doctemplate.DocTemplateCreateDirectory))
        AddParameter("@DocTemplateCreateFileName", SqlDbType.VarChar, 300, _
      SqlFormatCharValue(doctemplate.DocTemplateCreateFileName))
        AddParameter("@DocTemplateCreateDescription", SqlDbType.VarChar, 300, _
     SqlFormatCharValue(doctemplate.DocTemplateCreateDescription))
        AddParameter("@DocTemplateCreateAllowMoreThanOneCopy", SqlDbType.Bit, 2, _
          SqlFormatBooleanValue(doctemplate.DocTemplateCreateAllowMoreThanOneCopy, False))
        AddParameter("@DocTemplateCreateWarnIfAlreadyOneCopy", SqlDbType.Bit, 2, _
           SqlFormatBooleanValue(doctemplate.DocTemplateCreateWarnIfAlreadyOneCopy, False))
        AddParameter("@DocTemplateCreateUseCodes", SqlDbType.Bit, 2, _
           SqlFormatBooleanValue(doctemplate.DocTemplateCreateUseCodes, False))
        AddParameter("@DocTemplateCreateNotesToUser", SqlDbType.VarChar, 500, _
        SqlFormatCharValue(doctemplate.DocTemplateCreateNotesToUser))
        AddParameter("@DocTemplateCreateMergedLabelDocument", SqlDbType.Bit, 2, _
           SqlFormatBooleanValue(doctemplate.DocTemplateCreateMergedLabelDocument, False))
        AddParameter("@DocTemplateDeleted", SqlDbType.Bit, 2, _
             SqlFormatBooleanValue(doctemplate.DocTemplateDeleted, False))
        AddParameter("@DocTemplateDateTimeEntered", SqlDbType.DateTime, 16, _
         SqlFormatDateValue(doctemplate.DocTemplateDateTimeEntered))
        AddParameter("@DocTemplateWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, _
             SqlFormatCharValue(doctemplate.DocTemplateWhoEnteredUserLogin_FK))
        AddParameter("@DocTemplateDateTimeModified", SqlDbType.DateTime, 16, _
         SqlFormatDateValue(doctemplate.DocTemplateDateTimeModified))
        AddParameter("@DocTemplateWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, _
          SqlFormatCharValue(doctemplate.DocTemplateWhoModifiedUserLogin_FK))
        AddParameter("@DocTemplateSystemType_FK", SqlDbType.Int, 4, _
         SqlFormatNumberValue(doctemplate.DocTemplateSystemType_FK, True, -1))

        ExecuteStoredProcedure()

        UpdateDocTemplate = True


    End Function
    ''' <summary>
    ''' When no row matches, returns a new blank clsDocTemplate rather than Nothing, so callers must
    ''' check a field such as DocTemplateUC to tell a miss from a hit. Only the first row is read.
    ''' </summary>
    Public Function GetDocTemplate(ByVal UniqueCode As Long) As clsDocTemplate

        Dim ds As New DataSet
        Dim dt As DataTable
        Dim doctemplate As New clsDocTemplate
        SQL = "usp_GetDocTemplate"
        InitializeCommand()
        AddParameter("@DocTemplateUC", SqlDbType.Int, 4, UniqueCode)
        FillDataSet(ds, "usp_GetDocTemplate")

        dt = ds.Tables("usp_GetDocTemplate")

        If dt.Rows.Count > 0 Then

            ' Joining each column with an empty string turns a database null into an empty string,
            ' and any other value into its string form, before the property is assigned.
            doctemplate.DocTemplateUC = dt.Rows(0).Item("DocTemplateUC") & ""
            doctemplate.DocTemplateCategoryUC_FK = dt.Rows(0).Item("DocTemplateCategoryUC_FK") & ""
            doctemplate.DocTemplateTableUC_FK = dt.Rows(0).Item("DocTemplateTableUC_FK") & ""
            doctemplate.DocTemplatePath = dt.Rows(0).Item("DocTemplatePath") & ""
            doctemplate.DocTemplateDescription = dt.Rows(0).Item("DocTemplateDescription") & ""
            doctemplate.DocTemplateIsWebsite = dt.Rows(0).Item("DocTemplateIsWebsite") & ""
            doctemplate.DocTemplateIsLinkToComputer = dt.Rows(0).Item("DocTemplateIsLinkToComputer") & ""
            doctemplate.DocTemplateIsMainCompanyDoc = dt.Rows(0).Item("DocTemplateIsMainCompanyDoc") & ""
            doctemplate.DocTemplateIsCreatable = dt.Rows(0).Item("DocTemplateIsCreatable") & ""
            doctemplate.DocTemplateCreateDirectory = dt.Rows(0).Item("DocTemplateCreateDirectory") & ""
            doctemplate.DocTemplateCreateFileName = dt.Rows(0).Item("DocTemplateCreateFileName") & ""
            doctemplate.DocTemplateCreateDescription = dt.Rows(0).Item("DocTemplateCreateDescription") & ""
            doctemplate.DocTemplateCreateAllowMoreThanOneCopy = dt.Rows(0).Item("DocTemplateCreateAllowMoreThanOneCopy") & ""
            doctemplate.DocTemplateCreateWarnIfAlreadyOneCopy = dt.Rows(0).Item("DocTemplateCreateWarnIfAlreadyOneCopy") & ""
            doctemplate.DocTemplateCreateUseCodes = dt.Rows(0).Item("DocTemplateCreateUseCodes") & ""
            doctemplate.DocTemplateCreateNotesToUser = dt.Rows(0).Item("DocTemplateCreateNotesToUser") & ""
            doctemplate.DocTemplateCreateMergedLabelDocument = dt.Rows(0).Item("DocTemplateCreateMergedLabelDocument") & ""
            doctemplate.DocTemplateDeleted = dt.Rows(0).Item("DocTemplateDeleted") & ""
            doctemplate.DocTemplateDateTimeEntered = dt.Rows(0).Item("DocTemplateDateTimeEntered") & ""
            doctemplate.DocTemplateWhoEnteredUserLogin_FK = dt.Rows(0).Item("DocTemplateWhoEnteredUserLogin_FK") & ""
            doctemplate.DocTemplateDateTimeModified = dt.Rows(0).Item("DocTemplateDateTimeModified") & ""
            doctemplate.DocTemplateWhoModifiedUserLogin_FK = dt.Rows(0).Item("DocTemplateWhoModifiedUserLogin_FK") & ""
            doctemplate.DocTemplateSystemType_FK = dt.Rows(0).Item("DocTemplateSystemType_FK") & ""

        End If

        GetDocTemplate = doctemplate

    End Function
    ''' <summary>
    ''' Unlike the save path, the code goes to the procedure as the raw Long, without
    ''' SqlFormatNumberValue. The method returns True whenever the procedure runs without throwing.
    ''' </summary>
    Public Overloads Function DeleteDocTemplate(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_DeleteDocTemplate"

        InitializeCommand()
        AddParameter("@DocTemplateUC", SqlDbType.Int, 4, UniqueCode)

        ExecuteStoredProcedure()

        DeleteDocTemplate = True

    End Function
    Public Overloads Function DeleteDocTemplateFake(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_DeleteDocTemplateFake"

        InitializeCommand()
        AddParameter("@DocTemplateUC", SqlDbType.Int, 4, UniqueCode)

        ExecuteStoredProcedure()

        DeleteDocTemplateFake = True

    End Function
    ''' <summary>
    ''' Returns True once usp_RecoverDocTemplate runs without an exception. Nothing is read back to
    ''' confirm that a row changed.
    ''' </summary>
    Public Function RecoverDocTemplate(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_RecoverDocTemplate"

        InitializeCommand()
        AddParameter("@DocTemplateUC", SqlDbType.Int, 4, UniqueCode)

        ExecuteStoredProcedure()

        RecoverDocTemplate = True

    End Function
#End Region


End Class
