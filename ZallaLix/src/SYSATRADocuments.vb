' Data access for document records. Each method names a stored procedure in the inherited SQL
' field, calls InitializeCommand, adds parameters with AddParameter, and then either runs it with
' ExecuteStoredProcedure or reads its rows with FillDataSet. Every method overwrites that shared
' SQL field and rebuilds the command, so calls on one instance must not interleave. Reads turn
' result rows into clsDocuments objects through ConvertDocumentDataRowToClass, either singly or
' gathered into a clsDocumentsCollection. SaveDocument chooses between an insert and an update,
' and other methods delete a document or set its main and setup flags by its code.
Option Explicit On

Imports FenriLio
Imports System.Data.SqlClient

''' <summary>
''' Declares no fields of its own; all command and SQL state used here is inherited from
''' SYSATRABase.
''' </summary>
Public Class SYSATRADocuments
    Inherits SYSATRABase

    ''' <summary>
    ''' Company and Application go straight to the base constructor, and nothing else is set up
    ''' here.
    ''' </summary>
    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    ''' <summary>
    ''' Overloads hides the base Dispose by signature and only forwards to it, so disposal does
    ''' whatever SYSATRABase does.
    ''' </summary>
    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub


    ''' <summary>
    ''' Returns the DataSet filled from usp_GetDocuments, with one table named after the procedure
    ''' that callers must read by that name. The three Boolean rights default to True and are each
    ''' sent as a bit.
    ''' </summary>
    Public Function GetDocumentList(ByVal UserIDs As String, ByVal ABookUCs As String, Optional ByVal documentListToSelect As String = "", Optional ByVal hasPropertySecurityRight As Boolean = True _
                                , Optional ByVal hasContactSecurityRight As Boolean = True, Optional ByVal canApprove As Boolean = True, Optional ByVal PropertyName As String = "", Optional ByVal ContactName As String = "", Optional ByVal DocumentDescription As String = "") As DataSet
        Dim TheDataSet As New DataSet
        SQL = "usp_GetDocuments"
        InitializeCommand()
        AddParameter("@UserIDs", SqlDbType.NVarChar, 1000, UserIDs)
        ' The document list is left off the command entirely when empty, whereas the name and
        ' description filters below are always sent, as NULL when blank.
        If Len(documentListToSelect) > 0 Then AddParameter("@DocumentUCList", SqlDbType.NVarChar, 255, documentListToSelect)
        AddParameter("@ABookUCs", SqlDbType.NVarChar, 1000, ABookUCs)
        AddParameter("@HasContactRight", SqlDbType.Bit, 1, SqlFormatBooleanValue(hasContactSecurityRight, False))
        AddParameter("@HasPropertyRight", SqlDbType.Bit, 1, SqlFormatBooleanValue(hasPropertySecurityRight, False))
        AddParameter("@CanApprove", SqlDbType.Bit, 1, SqlFormatBooleanValue(canApprove, False))
        ' IIf turns a blank filter into DBNull.Value, so PropertyName "" sends NULL while
        ' "Harbour" sends that text.
        AddParameter("@PropertyName", SqlDbType.NVarChar, 255, IIf(PropertyName = "", DBNull.Value, PropertyName))
        AddParameter("@ContactName", SqlDbType.NVarChar, 255, IIf(ContactName = "", DBNull.Value, ContactName))
        AddParameter("@DocumentDescription", SqlDbType.NVarChar, 255, IIf(DocumentDescription = "", DBNull.Value, DocumentDescription))
        ' Builds @TeamString from the admin team settings. With teams disabled it is "0". With
        ' teams enabled and FilterByTeams on, it is MyTeams unchanged. With teams enabled and
        ' FilterByTeams off, "0" is put in front, so MyTeams "5,7" becomes "0,5,7".
        Dim strTeams As String
        If FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams) Then
            strTeams = FenriLio.PublicVariables.MyTeams
            If Not FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                ' The comma is added only when MyTeams is non-empty, so an empty MyTeams yields
                ' just "0" with no trailing comma.
                strTeams = "0" & IIf(strTeams = "", "", ",") & strTeams
            End If
        Else
            strTeams = "0"
        End If
        AddParameter("@TeamString", SqlDbType.NVarChar, 4000, strTeams)
        ' The table name given here is the one callers must use to find the rows in the returned
        ' DataSet.
        FillDataSet(TheDataSet, "usp_GetDocuments")
        Return TheDataSet
    End Function

    ''' <summary>
    ''' Inserts or updates a document and reports the outcome of whichever private method ran.
    ''' documentuc carries the code back to the caller only on the insert path.
    ''' </summary>
    Public Function SaveDocument(ByVal doc As clsDocuments, Optional ByRef documentuc As Long = 0, Optional ByVal LinkSameDocToMultipleRecords As Boolean = False) As Boolean
        Dim success As Boolean

        ' VB's Or evaluates both sides. The insert branch is taken for a new document (code 0) or
        ' when LinkSameDocToMultipleRecords is set, so an existing code is inserted again rather
        ' than updated.
        If doc.DocumentUC = 0 Or LinkSameDocToMultipleRecords = True Then
            If doc.DocumentUC = 0 Then
                ' A fresh code is fetched before the insert and written onto doc, so the same
                ' value is sent as @DocumentUC and handed back through documentuc.
                doc.DocumentUC = GetNextUniqueCode("tblDocuments", "DocumentUC", "", 0, False)
            End If

            success = AddDocument(doc)
            documentuc = doc.DocumentUC

        Else
            ' On the update path documentuc keeps whatever value the caller passed in.
            success = UpdateDocument(doc)

        End If

        Return success
    End Function

    ''' <summary>
    ''' Sends the stored fields, including the entering login, to usp_SaveDocument. It returns True
    ''' once ExecuteStoredProcedure returns, and nothing from the procedure is read back.
    ''' </summary>
    Private Function AddDocument(ByVal doc As clsDocuments) As Boolean
        SQL = "usp_SaveDocument"
        InitializeCommand()
        AddParameter("@DocumentUC", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentUC, True, -1))
        AddParameter("@DocumentTableUC_FK", SqlDbType.Int, 4, doc.DocumentTableUC_FK)
        AddParameter("@DocumentRecordUC_FK", SqlDbType.Int, 4, doc.DocumentRecordUC_FK)
        AddParameter("@DocumentType", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentType, True, -1))
        AddParameter("@DocumentPath", SqlDbType.NVarChar, 500, SqlFormatCharValue(doc.DocumentPath))
        AddParameter("@DocumentDescription", SqlDbType.NVarChar, 300, SqlFormatCharValue(doc.DocumentDescription))
        AddParameter("@DocumentIsWebsite", SqlDbType.Bit, 2, SqlFormatBooleanValue(doc.DocumentIsWebsite, False))
        AddParameter("@DocumentIsLinkToComputer", SqlDbType.Bit, 2, SqlFormatBooleanValue(doc.DocumentIsLinkToComputer, False))
        AddParameter("@DocumentLinkUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentLinkUC_FK, True, -1))
        AddParameter("@DocumentDeleted", SqlDbType.Bit, 2, SqlFormatBooleanValue(doc.DocumentDeleted, False))
        AddParameter("@DocumentWhoEnteredUserLogin_FK", SqlDbType.NVarChar, 100, SqlFormatCharValue(doc.DocumentWhoEnteredUserLogin_FK))
        AddParameter("@DocumentWhoModifiedUserLogin_FK", SqlDbType.NVarChar, 100, SqlFormatCharValue(doc.DocumentWhoModifiedUserLogin_FK))
        AddParameter("@DocumentDocTemplateUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentDocTemplateUC_FK, True, -1))
        AddParameter("@DocumentSystemType_FK", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentSystemType_FK, True, -1))
        AddParameter("@DocumentUseType_FK", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentUseType_FK, True, -1))
        AddParameter("@DocumentLocationChosenByUser", SqlDbType.Bit, 2, SqlFormatBooleanValue(doc.DocumentLocationChosenByUser, False))
        ExecuteStoredProcedure()
        Return True

    End Function

    ''' <summary>
    ''' Mirrors AddDocument against usp_UpdateDocument but leaves out the entering login, so only
    ''' the modifier login is sent on update. Neither method sends the entry or modified dates.
    ''' </summary>
    Private Function UpdateDocument(ByVal doc As clsDocuments) As Boolean
        SQL = "usp_UpdateDocument"
        InitializeCommand()
        AddParameter("@DocumentUC", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentUC, True, -1))
        AddParameter("@DocumentTableUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentTableUC_FK, True, -1))
        AddParameter("@DocumentRecordUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentRecordUC_FK, True, -1))
        AddParameter("@DocumentType", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentType, True, -1))
        AddParameter("@DocumentPath", SqlDbType.NVarChar, 500, SqlFormatCharValue(doc.DocumentPath))
        AddParameter("@DocumentDescription", SqlDbType.NVarChar, 300, SqlFormatCharValue(doc.DocumentDescription))
        AddParameter("@DocumentIsWebsite", SqlDbType.Bit, 2, SqlFormatBooleanValue(doc.DocumentIsWebsite, False))
        AddParameter("@DocumentIsLinkToComputer", SqlDbType.Bit, 2, SqlFormatBooleanValue(doc.DocumentIsLinkToComputer, False))
        AddParameter("@DocumentLinkUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentLinkUC_FK, True, -1))
        AddParameter("@DocumentDeleted", SqlDbType.Bit, 2, SqlFormatBooleanValue(doc.DocumentDeleted, False))
        AddParameter("@DocumentWhoModifiedUserLogin_FK", SqlDbType.NVarChar, 100, SqlFormatCharValue(doc.DocumentWhoModifiedUserLogin_FK))
        AddParameter("@DocumentDocTemplateUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentDocTemplateUC_FK, True, -1))
        AddParameter("@DocumentSystemType_FK", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentSystemType_FK, True, -1))
        AddParameter("@DocumentUseType_FK", SqlDbType.Int, 4, SqlFormatNumberValue(doc.DocumentUseType_FK, True, -1))
        AddParameter("@DocumentLocationChosenByUser", SqlDbType.Bit, 2, SqlFormatBooleanValue(doc.DocumentLocationChosenByUser, False))
        ExecuteStoredProcedure()
        Return True

    End Function


    Public Function GetDocument(ByVal DocumentUniqueCode As Long, ByVal UserIDs As String, ByVal ABookUCs As String, Optional ByVal documentListToSelect As String = "", Optional ByVal hasPropertySecurityRight As Boolean = True _
                                , Optional ByVal hasContactSecurityRight As Boolean = True, Optional ByVal canApprove As Boolean = True) As clsDocuments
        Dim TheDataSet As New DataSet
        SQL = "usp_GetDocuments"
        InitializeCommand()
        AddParameter("@DocumentUC", SqlDbType.Int, 4, DocumentUniqueCode)
        AddParameter("@UserIDs", SqlDbType.NVarChar, 1000, UserIDs)
        AddParameter("@ABookUCs", SqlDbType.NVarChar, 1000, ABookUCs)
        AddParameter("@HasContactRight", SqlDbType.Bit, 1, SqlFormatBooleanValue(hasContactSecurityRight, False))
        AddParameter("@HasPropertyRight", SqlDbType.Bit, 1, SqlFormatBooleanValue(hasPropertySecurityRight, False))
        AddParameter("@CanApprove", SqlDbType.Bit, 1, SqlFormatBooleanValue(canApprove, False))

        ' The table name passed here must match the one read back on the next line, or dt would
        ' not be found.
        FillDataSet(TheDataSet, "usp_GetDocument")

        Dim dt As DataTable = TheDataSet.Tables("usp_GetDocument")

        ' Only the first row is used. With no rows a new clsDocuments is returned rather than
        ' Nothing, so callers detect a miss from its fields, not with a null check.
        If dt.Rows.Count > 0 Then
            Return ConvertDocumentDataRowToClass(dt.Rows(0))
        Else
            Return New clsDocuments
        End If

    End Function


    ''' <summary>
    ''' Like the flag setters below, this sends only the code and returns True once the procedure
    ''' has run. It does not check whether any row matched.
    ''' </summary>
    Public Function DeleteDocument(ByVal UniqueCode As Long) As Boolean
        SQL = "usp_DeleteDocument"
        InitializeCommand()
        AddParameter("@DocumentUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        Return True

    End Function


    ''' <summary>
    ''' The Long code is sent as a 4-byte Int parameter, so it must fit in the Int32 range when the
    ''' command runs. SetDocumentAsNotMain below is the matching clear.
    ''' </summary>
    Public Function SetDocumentAsMain(ByVal UniqueCode As Long) As Boolean
        SQL = "usp_SetDocumentAsMain"
        InitializeCommand()
        AddParameter("@DocumentUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        Return True

    End Function


    Public Function SetDocumentAsNotMain(ByVal UniqueCode As Long) As Boolean
        SQL = "usp_SetDocumentAsNotMain"
        InitializeCommand()
        AddParameter("@DocumentUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        Return True

    End Function

    ''' <summary>
    ''' Looks up by the basic file name, sent as NVarChar(100), and fills the result under the table
    ''' name "Document".
    ''' </summary>
    Public Function getNextDocumentCopyNum(ByVal basicfilename As String) As DataSet
        SQL = "usp_GetNextCopyNum"
        InitializeCommand()
        AddParameter("@DocumentName", SqlDbType.NVarChar, 100, basicfilename)
        Dim MyDataSet As DataSet
        FillDataSet(MyDataSet, "Document")
        Return MyDataSet
    End Function

    ''' <summary>
    ''' Returns the DocumentUC from the first row of usp_GetSetupDocsByDeal for the given deal and
    ''' property codes, or 0 when there are no rows.
    ''' </summary>
    Public Function GetSetupDocsByDeal(ByVal dealuc As Long, ByVal propuc As Long) As Long
        Dim MyDataSet As New DataSet
        Dim MyDataTable As New DataTable
        SQL = "usp_GetSetupDocsByDeal"
        InitializeCommand()
        AddParameter("@dealuc", SqlDbType.Int, 4, dealuc)
        AddParameter("@propuc", SqlDbType.Int, 4, propuc)
        FillDataSet(MyDataSet, "usp_GetSetupDocsByDeal")
        MyDataTable = MyDataSet.Tables("usp_GetSetupDocsByDeal")
        Dim thereturn As Long
        If MyDataTable.Rows.Count > 0 Then
            ' Appending "" turns DBNull into an empty string and Val reads the leading number, so
            ' "42" gives 42 and NULL gives 0.
            thereturn = CLng(Val(MyDataTable.Rows(0)("DocumentUC") & ""))
        End If
        Return thereturn
    End Function

    ''' <summary>
    ''' Unlike the other flag setters, this one also sends a table code and a record code alongside
    ''' the document code.
    ''' </summary>
    Public Function SetDocumentAsSetup(ByVal UniqueCode As Long, ByVal DocumentTableUC_FK As Integer, ByVal DocumentRecordUC_FK As Integer) As Boolean
        SQL = "usp_SetDocumentAsSetup"
        InitializeCommand()
        AddParameter("@DocumentUC", SqlDbType.Int, 4, UniqueCode)
        AddParameter("@DocumentTableUC_FK", SqlDbType.Int, 4, DocumentTableUC_FK)
        AddParameter("@DocumentRecordUC_FK", SqlDbType.Int, 4, DocumentRecordUC_FK)
        ExecuteStoredProcedure()

        Return True

    End Function


    Public Function SetDocumentAsNotSetup(ByVal UniqueCode As Long) As Boolean
        SQL = "usp_SetDocumentAsNotSetup"
        InitializeCommand()
        AddParameter("@DocumentUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        Return True

    End Function


    ''' <summary>
    ''' Loads every document for one table and record pair, adding them in the order the procedure
    ''' returns the rows.
    ''' </summary>
    Public Function GetDocumentCollection(ByVal tableUC As Long, ByVal recordUC As Long) As clsDocumentsCollection
        Dim TheDataSet As New DataSet
        SQL = "usp_GetDocumentsOnTableAndRecord"
        InitializeCommand()
        AddParameter("@TableUC", SqlDbType.Int, 4, tableUC)
        AddParameter("@RecordUC", SqlDbType.Int, 4, recordUC)
        FillDataSet(TheDataSet, "usp_GetDocumentsOnTableAndRecord")

        Dim dt As DataTable
        Dim coll As New clsDocumentsCollection
        dt = TheDataSet.Tables("usp_GetDocumentsOnTableAndRecord")

        ' An empty result leaves coll empty, so callers always get a collection back and never
        ' Nothing from this path.
        If dt.Rows.Count > 0 Then
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                AddDocumentRowToCollection(dt.Rows(i), coll)
            Next
        End If


        Return coll

    End Function


    ''' <summary>
    ''' Maps one row by column name, so each column must be present or the DataRow indexer throws
    ''' ArgumentException. Appending "" makes a NULL column arrive as an empty string, and any
    ''' conversion to the property's own type happens on assignment.
    ''' </summary>
    Private Function ConvertDocumentDataRowToClass(ByVal row As DataRow) As clsDocuments
        Dim tbl As New clsDocuments

        tbl.DocumentUC = row("DocumentUC") & ""
        tbl.DocumentTableUC_FK = row("DocumentTableUC_FK") & ""
        tbl.DocumentRecordUC_FK = row("DocumentRecordUC_FK") & ""
        tbl.DocumentPath = row("DocumentPath") & ""
        tbl.DocumentType = row("DocumentType") & ""
        tbl.DocumentDescription = row("DocumentDescription") & ""
        tbl.DocumentIsWebsite = row("DocumentIsWebsite") & ""
        tbl.DocumentIsLinkToComputer = row("DocumentIsLinkToComputer") & ""
        tbl.DocumentLinkUC_FK = row("DocumentLinkUC_FK") & ""
        tbl.DocumentDeleted = row("DocumentDeleted") & ""
        tbl.DocumentDateTimeEntered = row("DocumentDateTimeEntered") & ""
        tbl.DocumentWhoEnteredUserLogin_FK = row("DocumentWhoEnteredUserLogin_FK") & ""
        tbl.DocumentDateTimeModified = row("DocumentDateTimeModified") & ""
        tbl.DocumentWhoModifiedUserLogin_FK = row("DocumentWhoModifiedUserLogin_FK") & ""
        tbl.DocumentDocTemplateUC_FK = row("DocumentDocTemplateUC_FK") & ""
        tbl.DocumentSystemType_FK = row("DocumentSystemType_FK") & ""
        tbl.DocumentUseType_FK = row("DocumentUseType_FK") & ""
        tbl.DocumentLocationChosenByUser = row("DocumentLocationChosenByUser") & ""
        Return tbl
    End Function
    ''' <summary>
    ''' Converts one row and appends it to the caller's collection in place, so rows accumulate in
    ''' coll across repeated calls.
    ''' </summary>
    Private Sub AddDocumentRowToCollection(ByVal row As DataRow, ByVal coll As clsDocumentsCollection)
        Dim doc As clsDocuments
        doc = ConvertDocumentDataRowToClass(row)
        coll.Add(doc)
    End Sub


End Class
