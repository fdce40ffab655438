Imports ZallaLix
Imports FenriLio.Enums
Imports FenriLio.Functions.Document
Imports SRBusinessLogic.Global.Functions
Imports SRBusinessLogic.SRBLImportExportBase

Partial Public Class SRBLDocumentFromTemplateCreation

#Region "Variables"

#End Region

    '''<summary>
    ''' Creates a document from a given file template chosen by the user and saves it in the given path.
    '''</summary>
    '''<param name="doctemplatespath">Document Templates path.</param>
    '''<param name="docspath">Documents Path.</param>
    '''<param name="doctemplateuc">UniqueComplete-Key for the DocumentTemplate.</param>
    '''<param name="tableuc">Long containing the tableUC.</param>
    '''<param name="recorducs">String containing the unique key of the records for which the document is to be created.</param>
    '''<param name="description">String containing the description.</param>
    '''<param name="SaveDoc">Boolean stating whether to save the Document or show it to the users;True=Save;False=Show</param>
    '''<param name="merged">Boolean stating whether the Documents are to be merged into one single document or created seperately. </param>
    '''<param name="showdocaftercreation">Boolean stating whether to show the Documents after creation.</param>
    '''<param name="printdocaftercreation">Boolean stating whether to print the Documents after creation.</param>
    '''<remarks>Wrapper for the Document Creation from Template.</remarks>
    Public Function NewDocumentFromTemplate(ByVal userloginname As String, ByVal doctemplatespath As String, ByVal docspath As String, ByVal doctemplateuc As Long, ByVal tableuc As eTables, ByVal recorducs As String, Optional ByVal description As String = "", Optional ByVal SaveDoc As Boolean = True, Optional ByVal merged As Boolean = False, Optional ByVal showdocaftercreation As Boolean = True, Optional ByVal printdocaftercreation As Boolean = False, Optional ByVal userchosepath As Boolean = False, Optional ByVal pathchosen As String = "") As Boolean
        Dim objDOCTemplate As clsDocTemplate
        Dim DocTemplateType As String
        Dim objBLDocTemplate As New SRBLDocTemplate
        Dim appWord As Object
        Dim newdoc As Object
        Dim appWordHdr As Object
        Dim docExt As String
        Dim DocMergedUC As Long
        Me.userloginname = userloginname
        Me.DocsPath = docspath
        ResetProcessing()
        Dim recordids() As String = Split(recorducs, ",")
        ' A single record always becomes a separate document, but the label setting can still
        ' apply.
        If recordids.Length = 1 Then merged = False   'apparently there is only one record and the only one record has been chosen
        Dim DocumentName As String
        Dim DocumentFullPath As String
        objDOCTemplate = objBLDocTemplate.GetDocTemplate(doctemplateuc)
        Dim showlabels, usecodes, SAVEDOCS As Boolean
        ' The label template setting forces one combined document whatever the save or show
        ' options are.
        If Misc.GetBooleanFromString(objDOCTemplate.DocTemplateCreateMergedLabelDocument) Then showlabels = True 'we have to create a merged label document - no matter whether we show the document or save it
        'change the description if possible
        If description <> "" Then objDOCTemplate.DocTemplateCreateDescription = description

        ' The extension is lower-cased so "DOT" matches "dot". Any extension other than the four
        ' handled matches no Case, and no document is created.
        DocTemplateType = LCase$(GetFileExtension(objDOCTemplate.DocTemplatePath))
        Dim i As Integer
        Dim RowHeightWord, RowHeightExcel As Integer
        Dim ColWidthWord, ColWidthExcel As Integer
        ' Includes records later skipped for lacking values, so progress may end short of the
        ' total.
        Dim TotalRecs As Long = UBound(recordids) + 1
        Dim objMatchCollection As clsQualifierMatchCollection
        usecodes = FenriLio.Functions.DataFormat.GetBooleanFromString(objDOCTemplate.DocTemplateCreateUseCodes)
        For i = LBound(recordids) To UBound(recordids)
            If usecodes = True Then
                objMatchCollection = SetupMatchCollection(tableuc, recordids(i), doctemplatespath & "\" & objDOCTemplate.DocTemplatePath)
            End If
            ' A record whose codes found no values is blanked, so it is neither created nor
            ' registered after the loop.
            If objMatchCollection Is Nothing And usecodes = True Then
                'we had codes to replace but no values 
                'we do not create this document
                recordids(i) = ""
            Else
                If CancelProcess Then Exit For
                RaiseEvent ProcessingRecord(Val(recordids(i)), i + 1, TotalRecs, "Processing Record " & i + 1 & " of " & TotalRecs & "...")
                SAVEDOCS = SaveDoc
                ' In merged or label mode only the last record saves, so DocumentName and
                ' DocumentFullPath are only built on that pass, and the name registered after the
                ' loop is that one.
                If (merged Or showlabels) And i <> UBound(recordids) Then SAVEDOCS = False
                If SAVEDOCS Then
                    If userchosepath = True Then
                        DocumentName = pathchosen
                        DocumentFullPath = pathchosen
                    Else
                        'When one of the option CREATE ONE MERGED LABEL DOCUMENT or CREATE ONE MERGED DOCUMENT is choosen.
                        'Creates the filename in the proper form.
                        'P.E.
                        'Name: Batch-1234(Recorduc).doc   (This happen when merged documents)
                        'Name: Batch-1234(Recorduc)-2.doc (This happen when there is a document with the same name)
                        DocumentName = objDOCTemplate.DocTemplateCreateDirectory & "\" & GetDocumentNameWOExtFromPath(objDOCTemplate.DocTemplateCreateFileName) & IIf(merged Or showlabels, "-BATCH", recordids(i))
                        ' A template (.dot or .xlt) is saved as a plain document (.doc or .xls).
                        Select Case DocTemplateType
                            Case "dot", "doc"
                                docExt = "doc"
                            Case "xlt", "xls"
                                docExt = "xls"
                        End Select
                        Dim counter As Integer = 0
                        ' Appends -1, -2, ... until the name is unused. Example: if X-BATCH.doc
                        ' exists, X-BATCH-1.doc is tried next.
                        Do While FileExists(docspath & "\" & DocumentName & IIf(counter = 0, "", "-" & counter) & "." & docExt)
                            counter = counter + 1
                        Loop
                        DocumentName = DocumentName & IIf(counter = 0, "", "-" & counter) & "." & docExt
                        DocumentFullPath = docspath & "\" & DocumentName
                    End If
                End If
                'Word 
                'creates the new document
                'the DocumenName is the name under which the document is to be saved
                'newdocname is the new name of the Document
                Select Case DocTemplateType
                    Case "dot", "doc"
                        If appWord Is Nothing Then
                            ' Word starts when the first record is processed, and later records
                            ' reuse the same instance.
                            appWord = Misc.CreateTheObject("Word.Application", "localhost")
                            newdoc = appWord.Documents.Add(doctemplatespath & "\" & objDOCTemplate.DocTemplatePath)
                            ' Stays hidden until the last record, when it is shown if requested.
                            appWord.visible = False
                            If showlabels Then
                                ' The first label cell is copied into a scratch document, which
                                ' then serves as the source for every later label.
                                newdoc.Tables(1).Cell(1, 1).Select()
                                appWord.Selection.Copy()
                                appWordHdr = appWord.Documents.Add
                                appWordHdr.Activate()
                                appWord.Selection.Paste()
                                newdoc.Activate()
                                ' The first cell's size is the reference for the stopping test
                                ' below; RowHeightExcel and ColWidthExcel hold the current row and
                                ' column of the label table.
                                RowHeightWord = (CType(newdoc.Tables(1).Cell(1, 1).height, Integer))
                                ColWidthWord = (CType(newdoc.Tables(1).Cell(1, 1).Width, Integer))
                                RowHeightExcel = 1
                                ColWidthExcel = 1
                            End If
                        Else
                            If showlabels Then
                                newdoc.Activate()

                                ' Moves the cursor left to right, then top to bottom, adding a row
                                ' after the last cell of the last row. It stops at the first cell
                                ' more than half the size of the first label cell, so narrow
                                ' spacer cells are skipped.
                                Do
                                    If CType(newdoc.Tables(1).Columns.count, Object) = ColWidthExcel Then
                                        If CType(newdoc.Tables(1).Rows.count, Object) = RowHeightExcel Then
                                            newdoc.Tables(1).Rows.Add()
                                        End If
                                        RowHeightExcel = RowHeightExcel + 1
                                        ColWidthExcel = 1
                                    Else
                                        ColWidthExcel = ColWidthExcel + 1
                                    End If
                                Loop Until (newdoc.Tables(1).Cell(RowHeightExcel, ColWidthExcel).height > RowHeightWord / 2) And (newdoc.Tables(1).Cell(RowHeightExcel, ColWidthExcel).Width > ColWidthWord / 2)

                                newdoc.Tables(1).Cell(RowHeightExcel, ColWidthExcel).Select()
                                appWordHdr.Activate()
                                appWordHdr.Select()
                                appWord.Selection.Copy()
                                newdoc.Activate()
                                appWord.Selection.Paste()
                                ' The scratch document is closed without saving once the last
                                ' label is pasted.
                                If i = UBound(recordids) Then appWordHdr.Close(False)
                            ElseIf merged Then
                                ' Merged mode moves to the end of the document, adds a break, and
                                ' inserts the template again for the next record.
                                appWord.Selection.EndKey(Unit:=eOfficeEnums.wdStory, Extend:=eOfficeEnums.wdMove)
                                appWord.Selection.InsertBreak(eOfficeEnums.msoEmbeddedOLEObject)
                                appWord.Selection.InsertFile(doctemplatespath & "\" & objDOCTemplate.DocTemplatePath)
                            Else
                                newdoc = appWord.Documents.Add(doctemplatespath & "\" & objDOCTemplate.DocTemplatePath)
                            End If
                        End If
                        If usecodes Then ReplaceCodesInWord(appWord, newdoc, objMatchCollection, tableuc, recordids(i))
                        If SAVEDOCS And (Not (merged Or showlabels) Or i = UBound(recordids)) Then
                            'creates the folders, if not already existing
                            If userchosepath = False Then CreateFolder(docspath & "\" & objDOCTemplate.DocTemplateCreateDirectory)
                            newdoc.SaveAs(filename:=DocumentFullPath, FileFormat:=eOfficeEnums.wdMove)
                        End If

                        'shows the created document to the user ONLY IF GIVEN TRUE.
                        If showdocaftercreation And i = UBound(recordids) Then
                            appWord.visible = True
                        End If

                    Case "xlt", "xls"
                        If appWord Is Nothing Then
                            appWord = Misc.CreateTheObject("Excel.Application", "localhost")
                            newdoc = appWord.Workbooks.Add(doctemplatespath & "\" & objDOCTemplate.DocTemplatePath)
                            appWord.visible = False
                        Else
                            newdoc = appWord.Workbooks.Add(doctemplatespath & "\" & objDOCTemplate.DocTemplatePath)
                        End If
                        If usecodes Then ReplaceCodesInExcel(appWord, newdoc, objMatchCollection, tableuc, recordids(i))
                        If SAVEDOCS And (Not (merged Or showlabels) Or i = UBound(recordids)) Then
                            'creates the folders, if not already existing
                            If userchosepath = False Then CreateFolder(docspath & "\" & objDOCTemplate.DocTemplateCreateDirectory)
                            newdoc.SaveAs(filename:=DocumentFullPath, FileFormat:=eOfficeEnums.xlWorkbookNormal)
                        End If
                        If showdocaftercreation And i = UBound(recordids) Then appWord.visible = True
                End Select
                ' Separate documents are registered and printed one by one. Merged and label
                ' documents wait until after the loop.
                If Not (merged Or showlabels) Then         'creates a new document and saves it in the database
                    If SAVEDOCS Then SaveDocumentToDB(tableuc, recordids(i), doctemplateuc, DocumentName, objDOCTemplate.DocTemplateCreateDescription, userloginname, userchosepath:=userchosepath)
                    If printdocaftercreation Then newdoc.printout()
                End If
            End If
        Next
        ' After a cancel, nothing is registered for a merged run. Separate documents saved before
        ' the cancel keep their entries.
        If CancelProcess Then
            'canceled processing, do nothing
        ElseIf merged Or showlabels Then
            'if there is only one record, this document has not been saved yet, here we save the only one document that merges the others
            If SAVEDOCS Then
                'gets the ids that do not have any codes or results
                'and recreates the recordids properly
                Dim RemovedIDs As String
                ' Blanked ids leave empty entries in the list. Example: ids "", "7", "9" join to
                ' ",7,9", and the leading comma is dropped to give "7,9".
                RemovedIDs = Join$(recordids, ",")
                Do While InStr(RemovedIDs, ",,") > 0
                    RemovedIDs = Replace(RemovedIDs, ",,", ",")
                Loop
                If Left(RemovedIDs, 1) = "," Then RemovedIDs = Right(RemovedIDs, Len(RemovedIDs) - 1)
                If Right(RemovedIDs, 1) = "," Then RemovedIDs = Left(RemovedIDs, Len(RemovedIDs) - 1)
                recordids = Split(RemovedIDs, ",")
                ' The first remaining id gets its own database entry, and its key is passed as the
                ' link for the others. All entries share the one merged file name.
                For i = LBound(recordids) To UBound(recordids)
                    Dim objdocs As New SRBLDocuments
                    If i = LBound(recordids) Then
                        ' Passing objdocs means SaveDocumentToDB does not release it.
                        DocMergedUC = SaveDocumentToDB(tableuc, recordids(i), doctemplateuc, DocumentName, objDOCTemplate.DocTemplateCreateDescription, userloginname, objDocument:=objdocs)
                    Else
                        SaveDocumentToDB(tableuc, recordids(i), doctemplateuc, DocumentName, objDOCTemplate.DocTemplateCreateDescription, userloginname, DocMergedUC, objDocument:=objdocs)
                    End If
                Next  'saves a document for each id that was merged
            End If
            If printdocaftercreation Then newdoc.printout()
        End If
        ' No Quit is called, so Word or Excel keeps running with the documents open.
        appWord = Nothing       'terminates the automation object
        newdoc = Nothing
        objDOCTemplate = Nothing
        objBLDocTemplate = Nothing
        NewDocumentFromTemplate = True
        RaiseEvent FinishedProcessing()
    End Function


    '''<summary>
    ''' Cancels the processing of document creation.
    '''</summary>
    Public Sub CancelProcessing()
        Me.CancelProcess = True
    End Sub

    '''<summary>
    ''' Restarts processing on document creation.
    '''</summary>
    Public Sub ResetProcessing()
        Me.CancelProcess = False
    End Sub

    '''<summary>
    ''' Saves a processed document to the database and returns it's new UniqueComplete-Key.
    '''</summary>
    '''<param name="tableuc">tableuc of the Document to be saved.</param>
    '''<param name="recorduc">recorduc of the Document to be saved.</param>
    '''<param name="doctemplateuc">doctemplateuc of the Document to be saved.</param>
    '''<param name="newdocname">Name of the Document to be saved.</param>
    '''<param name="description">Description of the Document to be saved.</param>
    '''<param name="doclinkuc">doclinkuc of the Document to be saved.</param>
    '''<param name="objDocument">Object Document implementing the Documents BL.</param>
    Private Function SaveDocumentToDB(ByVal tableuc As Long, ByVal recorduc As Long, ByVal doctemplateuc As Long, ByVal newdocname As String, ByVal description As String, ByVal userloginname As String, Optional ByVal doclinkuc As Long = 0, Optional ByVal objDocument As SRBLDocuments = Nothing, Optional ByVal userchosepath As Boolean = False) As Long
        Dim objDBDocuments As New clsDocuments
        Dim objBLDocTemplate As New SRBLDocTemplate
        Dim MustDispose As Boolean
        ' The instance is only released here when this call created it.
        If objDocument Is Nothing Then
            MustDispose = True
            objDocument = New SRBLDocuments
        End If
        With objDBDocuments
            .DocumentTableUC_FK = tableuc
            .DocumentRecordUC_FK = recorduc
            .DocumentDocTemplateUC_FK = doctemplateuc
            .DocumentPath = newdocname
            .DocumentIsLinkToComputer = False
            .DocumentDescription = description
            .DocumentIsWebsite = False
            .DocumentType = 1
            ' A value of 0 means no link, and the field is left unset.
            If doclinkuc <> 0 Then .DocumentLinkUC_FK = doclinkuc
            ' Stored as month/day/year with a 12-hour clock and AM/PM, whatever the culture's date
            ' order.
            .DocumentDateTimeEntered = Format(Date.Now, "M/d/yyyy h:mm:ss tt")
            .DocumentWhoEnteredUserLogin_FK = userloginname
            ' The template is read again on every save to get its system type.
            .DocumentSystemType_FK = objBLDocTemplate.GetDocTemplate(doctemplateuc).DocTemplateSystemType_FK
            .DocumentLocationChosenByUser = userchosepath
            objDocument.SaveDocument(objDBDocuments, 0, False)
            ' The key returned is whatever DocumentUC holds after SaveDocument runs.
            Dim newDocumentuc As Long = CType(.DocumentUC, Long)
            If MustDispose Then objDocument = Nothing
            objDBDocuments = Nothing
            Return newDocumentuc
        End With
    End Function

End Class
