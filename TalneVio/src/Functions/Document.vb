' Gathers the application's document actions: checking stored paths, opening, emailing and
' printing documents or templates found by their record code, and creating new Word and Excel
' files through late-bound automation. A stored path is used as it is when the record links to the
' computer or its location was chosen by the user; otherwise it is treated as relative to the
' shared documents or templates folder. New files take one of two routes, picked by the
' PromptToChooseLocation admin setting: a save dialog giving an absolute path (UNC where one is
' found), or an automatic unique name under ImportedDocs. Both routes then record the file through
' SaveDocumentToDatabase and reload the main form's current folder, while template-based creation
' runs through DocHandling, which relays its worker's progress events.
Imports FenriLio
Imports FenriLio.Functions.Document
Imports FenriLio.Functions.DataFormat

Namespace [Global].Functions
Public Class Document

    ''' <summary>
    ''' Counts tblDocuments rows whose DocumentPath equals the given path, with the value formatted
    ''' by SqlFormatCharValue before it is joined into the SQL text, and returns True for any
    ''' non-zero count.
    ''' </summary>
    Public Shared Function DocPathExists(ByVal path As String) As Boolean
        Dim dt As DataTable = Data.GetDataTable( _
            "SELECT Count(*) AS Num FROM tblDocuments WHERE DocumentPath=" & _
            SqlFormatCharValue(path), False)
        ' Appending "" turns a null count cell into an empty string, and Val of that is 0, so a
        ' missing value reads as no match.
        Return IIf(Val(dt.Rows(0).Item("Num") & "") = 0, False, True)
    End Function

    ''' <summary>
    ''' Loads the document record for this code and user, passing the current user's address-book
    ''' unique code, then opens the file without shell execute. The result is ViewDocument's result,
    ''' and a False result also shows an error box.
    ''' </summary>
    Public Shared Function ViewDocumentFromUC(ByVal DocumentUC As Long, _
        ByVal UserID As String) As Boolean

        Dim ds As New SRBusinessLogic.SRBLDocuments
        Dim cD As ZallaLix.clsDocuments

        cD = ds.GetDocument(DocumentUC, UserID, CType(ZallaLix.[Global].PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode)
        ' Records whose location the user chose, or that link to a file on the computer, hold an
        ' absolute path; any other path is relative, so "ImportedDocs\a.doc" becomes the documents
        ' folder plus "\ImportedDocs\a.doc".
        If cD.DocumentLocationChosenByUser Then
            ViewDocumentFromUC = ViewDocument(cD.DocumentPath, False)
        ElseIf cD.DocumentIsLinkToComputer Then
            ViewDocumentFromUC = ViewDocument(cD.DocumentPath, False)
        Else
            ViewDocumentFromUC = _
                ViewDocument(PublicVariables.locations.Documents & "\" & cD.DocumentPath, False)
        End If
        If ViewDocumentFromUC = False Then
            MsgBoxes.StandardError("The file can not be accessed.  It is stored in a location that you do not have permission to or is not available at this time.", "Can Not Access File")
        End If
    End Function

    ''' <summary>
    ''' Resolves the path with the same rule as ViewDocumentFromUC, here with both flags joined by
    ''' Or, and returns EmailDocument's result without showing any message on failure.
    ''' </summary>
    Public Shared Function EmailDocumentFromUC(ByVal DocumentUC As Long, _
        ByVal UserID As String) As Boolean

        Dim ds As New SRBusinessLogic.SRBLDocuments
        Dim cD As ZallaLix.clsDocuments

        cD = ds.GetDocument(DocumentUC, UserID, CType(ZallaLix.[Global].PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode)
        If cD.DocumentIsLinkToComputer Or cD.DocumentLocationChosenByUser Then
            EmailDocumentFromUC = EmailDocument(cD.DocumentPath)
        Else
            EmailDocumentFromUC = _
                EmailDocument(PublicVariables.locations.Documents & "\" & cD.DocumentPath)
        End If
    End Function

    ''' <summary>
    ''' Accepts either a file or a folder. When one exists, the path goes to Emails.SendEmail as its
    ''' sixth argument along with fixed "Emailing:" texts, and True is returned once that call
    ''' returns; a missing path gives False without calling it.
    ''' </summary>
    Public Shared Function EmailDocument(ByVal path As String) As Boolean
        If FileExists(path) Or DirExists(path) Then
            Emails.SendEmail("Emailing: ", "", "Emailing:", "", "", path, "", "", "", 0, "", "", False)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Finds a relative name not yet used in the documents folder by putting "-2", "-3" and so on
    ''' before the extension. Example: with ImportedDocs\a.doc and a-2.doc present, i = 1 and i = 2
    ''' are taken and "ImportedDocs\a-3.doc" is returned. The result stays relative, so callers add
    ''' the documents folder themselves.
    ''' </summary>
    Public Shared Function GetUniqueDocumentName(ByVal RelativeDocPath As String) As String
        Dim strStart As String
        Dim strEnd As String
        Dim i As Integer
        Dim strFinal As String
        ' Splits at the last dot so only the final extension moves: "a.b.doc" gives "a.b" and
        ' ".doc". A name with no dot gets the number at its end, so "notes" becomes "notes-2".
        If InStr(RelativeDocPath, ".") > 0 Then
            strStart = Left(RelativeDocPath, _
                InStrRev(RelativeDocPath, ".") - 1)
            strEnd = Mid(RelativeDocPath, _
                InStrRev(RelativeDocPath, "."))
        Else
            strStart = RelativeDocPath
            strEnd = ""
        End If
        i = 1
        Do
            ' Number 1 is left out, so the first name tried is the given name itself.
            strFinal = strStart & IIf(i = 1, "", "-" & i) & strEnd
            ' A FILE EXISTS
            If FileExists(PublicVariables.locations.Documents & "\" & strFinal) Then
                i = i + 1
            Else
                Exit Do
            End If
        Loop

        Return strFinal
    End Function

    ''' <summary>
    ''' Looks up a system type code by exact description. Single quotes are doubled so a name such
    ''' as O'Neil stays inside the SQL string literal. Returns -1 when no row matches; when several
    ''' rows match, the first row's code is used.
    ''' </summary>
    Public Shared Function GetSystemTypeUCFromName(ByVal SystemTypeName As String) As Integer
        Dim dTbl As New DataTable
        Dim DocumentSystemTypeUC As Integer = -1
        Dim strSelect As String = _
            "SELECT DocumentSystemTypeUC FROM dbo.tblDocumentSystemTypes WHERE DocumentSystemTypeDescription = '" & Replace(SystemTypeName & "", "'", "''") & "'"
        dTbl = Data.GetDataTable(strSelect, False)
        If dTbl.Rows.Count > 0 Then
            DocumentSystemTypeUC = CInt(dTbl.Rows(0).Item("DocumentSystemTypeUC") & "")
        End If
        Return DocumentSystemTypeUC
    End Function

    ''' <summary>
    ''' Starts Word through CreateTheObject on "localhost", then creates and saves a new document.
    ''' That goes through the save dialog when the admin setting is the string "True" and this is
    ''' not a template, and through SaveWordDocument otherwise. Returns the full chosen path on the
    ''' dialog route, the description plus ".doc" on the automatic route, and "" on cancel.
    ''' </summary>
    Public Shared Function NewWordDocument(Optional ByVal TableUC As Enums.eTables = Nothing, _
            Optional ByVal RecordUC As Long = Nothing, _
            Optional ByVal isTemplate As Boolean = False) As String
        Dim oWord As Object
        Dim objType As String
        Try

            objType = "Word.Application"
            ' The instance is typed Object, so Visible, Quit and the document calls below are
            ' bound at run time.
            oWord = SRBusinessLogic.[Global].Functions.Misc.CreateTheObject(objType, "localhost")
            If ZallaLix.[Global].PublicVariables.AdminSettings.DocumentSettings.PromptToChooseLocation = "True" And isTemplate = False Then

                ' Passes savetodb True, so the user is asked for a name first and the new file is
                ' recorded with its location marked as chosen by the user.
                NewWordDocument = SaveAsByUserWordDoc(oWord, TableUC, RecordUC, True, "")
            Else
                NewWordDocument = SaveWordDocument(oWord, TableUC, RecordUC, isTemplate)
            End If
            ' The application is made visible only when a file was created, so a cancelled
            ' creation closes it instead.
            If NewWordDocument <> "" Then
                oWord.Visible = True
            Else
                oWord.Quit(False)
            End If

            ' Any exception is reported, and callers then get Nothing, which compares equal to ""
            ' in VB.
            oWord = Nothing

        Catch oExcept As Exception
            ErrorHandling.HandleError(oExcept, "", False, False)
        End Try
    End Function

    ''' <summary>
    ''' With savetodb True, asks for a name and shows a save dialog, then creates a document in the
    ''' given Word instance, saves it at the chosen path and records it. With savetodb False it only
    ''' returns the chosen path and never touches Word, which is why callers may pass Nothing for
    ''' oWord. Returns "" on cancel, when the file is open, or when recording fails.
    ''' </summary>
    Public Shared Function SaveAsByUserWordDoc(Optional ByVal oWord As Object = Nothing, Optional ByVal TableUC As Enums.eTables = Nothing, _
            Optional ByVal RecordUC As Long = Nothing, _
            Optional ByVal savetodb As Boolean = True, Optional ByVal description As String = "") As String
        Dim b As SaveFileDialog = New SaveFileDialog
        Dim strFilePath As String
        Dim res As DialogResult
        Dim docdescription As String
        Dim tableuc_l As Long
        Dim lRec As Long
        Dim unc As String
        Dim path As String
        Dim oWord_loc As Object
        Try
            oWord_loc = oWord

            unc = ""
            tableuc_l = TableUC
            lRec = RecordUC
            path = ""
            ' With savetodb False the description comes from the caller and no prompt is shown; an
            ' empty description leaves ".doc" as the suggested file name.
            If savetodb Then
                docdescription = InputBox( _
                    "Please enter a name for the document you are creating." & vbNewLine & vbNewLine & _
                    "(Click on 'Cancel' to cancel the creation of this document.)", _
                    "Save as...", docdescription)
                ' A blank entry or Cancel (InputBox returns "") jumps to CancelSave while path is
                ' still "", so "" is returned.
                If Trim(docdescription) = "" Then GoTo CancelSave
            Else
                docdescription = description
            End If

            With b
                .Title = "Save As"
                .DefaultExt = ".doc"
                .Filter = FenriLio.Functions.Document.GetFileTypeFilterString("Document")
                .AddExtension = True
                ' The dialog suggests the description plus ".doc"; AddExtension adds DefaultExt
                ' when the user types a name with no extension.
                .FileName = docdescription & ".doc"
                res = .ShowDialog
                If .FileName = "" Or res = DialogResult.Cancel Then
                    GoTo CancelSave
                End If

                strFilePath = .FileName
                ' A path on a mapped drive is replaced by its UNC form when GetUNCPath returns
                ' one; an empty result keeps the path from the dialog.
                unc = FenriLio.Functions.Document.GetUNCPath(strFilePath)
                If unc <> "" Then strFilePath = unc

                ' IF WE'RE SAVING TO THE DATABASE THEN DO SOME CHECKS AND STUFF
                If savetodb = False Then
                    path = strFilePath
                ElseIf IsDocOpen(strFilePath) = True Then
                    MsgBoxes.StandardWarning("The file " & _
                        GetFileNameFromFullPath(strFilePath) & _
                        " is opened.  Close the file before saving or choose a different name.", "File Is Open")
                Else
                    ' The blank document is saved to disk before the database record is written,
                    ' so the stored path points to a file that exists.
                    oWord_loc.documents.Add()
                    oWord_loc.ActiveDocument.SaveAs(filename:=strFilePath)
                    If SaveDocumentToDatabase(tableuc_l, lRec, strFilePath, docdescription, True) = True Then
                        path = strFilePath
                        ' Reloads the folder shown on the main form so the new document appears;
                        ' this is skipped when no folder is open.
                        If Not (TalneVioApp.MainForm.CurrentFolder Is Nothing) Then
                            TalneVioApp.MainForm.CurrentFolder.Load()
                        End If
                    End If
                End If
            End With
        Catch oExcept As Exception
            ' Word's save-failure messages, matched by prefix after lowercasing, are shown to the
            ' user as they are; other exceptions go to the general handler. Either way control
            ' reaches CancelSave and returns whatever path held at that point.
            If LCase(oExcept.Message) Like "word cannot save or create this file*" Then
                MsgBoxes.StandardError(oExcept.Message, "Can Not Save")
            Else
                ErrorHandling.HandleError(oExcept, "", False, False)
            End If
        End Try
CancelSave:
        SaveAsByUserWordDoc = path
    End Function

    ''' <summary>
    ''' Excel counterpart of SaveAsByUserWordDoc, with ".xls" as default and a new workbook instead
    ''' of a document. It has no Try block, so exceptions from the dialog, Excel or the database
    ''' record reach the caller; NewExcel catches those on its route.
    ''' </summary>
    Public Shared Function SaveAsByUserExcel(Optional ByVal oExcel As Object = Nothing, Optional ByVal TableUC As Enums.eTables = Nothing, _
           Optional ByVal RecordUC As Long = Nothing, _
           Optional ByVal savetodb As Boolean = True, Optional ByVal description As String = "") As String
        Dim res As DialogResult
        Dim b As SaveFileDialog = New SaveFileDialog
        Dim strFilePath As String
        Dim docdescription As String
        Dim tableuc_l As Long
        Dim lRec As Long
        Dim unc As String
        Dim path As String
        Dim oExcel_loc As Object

        oExcel_loc = oExcel
        tableuc_l = TableUC
        lRec = RecordUC
        unc = ""
        path = ""
        If savetodb Then
            docdescription = InputBox( _
                "Please enter a name for the document you are creating." & vbNewLine & vbNewLine & _
                "(Click on 'Cancel' to cancel the creation of this document.)", "Save as...", docdescription)
            If Trim(docdescription) = "" Then GoTo cancelexcelsave
        Else
            docdescription = description
        End If

        With b
            .Title = "Save As"
            .DefaultExt = ".xls"
            .Filter = FenriLio.Functions.Document.GetFileTypeFilterString("Document")
            .FileName = docdescription & ".xls"
            .AddExtension = True
            res = .ShowDialog
            ' An empty name or Cancel jumps to cancelexcelsave while path is still "".
            If .FileName = "" Or res = DialogResult.Cancel Then GoTo cancelexcelsave

            strFilePath = .FileName
            ' SEE IF IT'S A NETWORK LOCATION
            unc = FenriLio.Functions.Document.GetUNCPath(strFilePath)
            If unc <> "" Then strFilePath = unc

            ' IF WE'RE SAVING TO THE DATABASE THEN DO SOME CHECKS AND STUFF
            If savetodb = True Then
                ' IF THE FILE ALREADY EXISTS WE NEED TO ENSURE THAT IT'S NOT CURRENTLY OPEN
                If IsDocOpen(strFilePath) = True Then
                    MsgBoxes.StandardWarning("The file " & _
                        GetFileNameFromFullPath(strFilePath) & _
                        " is opened.  Close the file before saving or choose a different name.", "File Is Open")

                ' NOW SAVE THE DOCUMENT TO THE DATABASE
                Else
                    ' As on the Word route, the blank workbook is saved at the chosen path first
                    ' and only then recorded with userChosePath True.
                    oExcel_loc.Workbooks.Add()
                    oExcel_loc.ActiveWorkbook.SaveAs(filename:=strFilePath)
                    If SaveDocumentToDatabase(tableuc_l, lRec, strFilePath, docdescription, True) = True Then
                        path = strFilePath
                        If Not (TalneVioApp.MainForm.CurrentFolder Is Nothing) Then
                            TalneVioApp.MainForm.CurrentFolder.Load()
                        End If
                    End If
                End If
            Else
                path = strFilePath
            End If
        End With

cancelexcelsave:
        SaveAsByUserExcel = path
    End Function

    ''' <summary>
    ''' Excel counterpart of NewWordDocument: the instance is shown when a file was created and quit
    ''' otherwise. An exception from either save routine goes to the handler, and the function then
    ''' returns Nothing, which compares equal to "".
    ''' </summary>
    Public Shared Function NewExcel(Optional ByVal TableUC As Enums.eTables = Nothing, _
            Optional ByVal RecordUC As Long = Nothing, _
            Optional ByVal isTemplate As Boolean = False) As String
        Dim oExcel As Object
        Dim objType As String
        Try
            objType = "Excel.Application"
            oExcel = SRBusinessLogic.[Global].Functions.Misc.CreateTheObject(objType, "localhost")

            If ZallaLix.[Global].PublicVariables.AdminSettings.DocumentSettings.PromptToChooseLocation = "True" And isTemplate = False Then
                NewExcel = SaveAsByUserExcel(oExcel, TableUC, RecordUC, True, "")
            Else
                NewExcel = SaveExcel(oExcel, TableUC, RecordUC, isTemplate)
            End If
            If NewExcel <> "" Then
                oExcel.Visible = True
            Else
                oExcel.Quit()
            End If

            oExcel = Nothing
        Catch oExcept As Exception
            ErrorHandling.HandleError(oExcept, "", False, False)
        End Try
    End Function

    ''' <summary>
    ''' Asks for a name and, when one is given, adds a document to the given Word instance and saves
    ''' it without a dialog. Templates are saved under the plain name in the templates folder and
    ''' get no database record. Other documents are saved under Documents\ImportedDocs with a unique
    ''' name and are recorded with userChosePath False. Returns the description plus ".doc", not the
    ''' numbered name used on disk, or "" on cancel or failed recording.
    ''' </summary>
    Public Shared Function SaveWordDocument(ByVal oWord As Object, _
            Optional ByVal TableUC As Enums.eTables = Nothing, _
            Optional ByVal RecordUC As Long = Nothing, _
            Optional ByVal isTemplate As Boolean = False) As String
        Dim description As String
        Dim filepath As String
        Dim lRec As Long
        Dim tableUC_loc As Enums.eTables
        Dim oWord_loc As Object

        oWord_loc = oWord
        tableUC_loc = TableUC
        lRec = RecordUC

        description = InputBox("Please enter a name for the document you are creating." & vbNewLine & vbNewLine & _
                               "(Click on 'Cancel' to cancel the creation of this document.)", _
                               "Save as...", description)
        If Trim(description) <> "" Then
            oWord_loc.documents.Add()
            If isTemplate = True Then
                ' The target folder is created before SaveAs so the save has a folder to write
                ' into.
                CreateFolder(PublicVariables.locations.DocTemplates)
                filepath = PublicVariables.locations.DocTemplates & "\" & description & ".doc"
                oWord_loc.ActiveDocument.SaveAs(filename:=filepath)
                SaveWordDocument = description & ".doc"
            Else
                CreateFolder(PublicVariables.locations.Documents & "\" & "ImportedDocs")
                ' Example: description "Memo" with ImportedDocs\Memo.doc already taken gives
                ' "ImportedDocs\Memo-2.doc". This relative value is what gets stored, while SaveAs
                ' gets it with the documents folder in front.
                filepath = GetUniqueDocumentName("ImportedDocs\" & description & ".doc")
                oWord_loc.ActiveDocument.SaveAs(filename:=PublicVariables.locations.Documents & "\" & filepath)

                If SaveDocumentToDatabase(tableUC_loc, lRec, filepath, description, False) = True Then
                    SaveWordDocument = description & ".doc"
                    If Not (TalneVioApp.MainForm.CurrentFolder Is Nothing) Then
                        TalneVioApp.MainForm.CurrentFolder.Load()
                    End If
                Else
                    SaveWordDocument = ""
                End If

            End If
        Else
            SaveWordDocument = ""
        End If
    End Function

    ''' <summary>
    ''' Workbook counterpart of SaveWordDocument using ".xls". The ImportedDocs folder is created
    ''' before the template check, so it also exists after a template save.
    ''' </summary>
    Public Shared Function SaveExcel(ByVal oExcel As Object, _
        Optional ByVal TableUC As Enums.eTables = Nothing, _
        Optional ByVal RecordUC As Long = Nothing, _
        Optional ByVal isTemplate As Boolean = False) As String
        Dim description As String
        Dim filepath As String
        Dim lRec As Long
        Dim tableUC_loc As Enums.eTables
        Dim oExcel_loc As Object

        oExcel_loc = oExcel
        tableUC_loc = TableUC
        lRec = RecordUC

        description = InputBox("Please enter a name for the spreadsheet you are creating." & vbNewLine & vbNewLine & _
                               "(Click on 'Cancel' to cancel the creation of this spreadsheet.)", _
                               "Save as...", description)
        If Trim(description) <> "" Then
            oExcel_loc.Workbooks.Add()
            CreateFolder(PublicVariables.locations.Documents & "\" & "ImportedDocs")
            If isTemplate = True Then
                CreateFolder(PublicVariables.locations.DocTemplates)
                filepath = PublicVariables.locations.DocTemplates & "\" & description & ".xls"
                oExcel_loc.ActiveWorkbook.SaveAs(filename:=filepath)
                SaveExcel = description & ".xls"
            Else
                filepath = GetUniqueDocumentName("ImportedDocs\" & description & ".xls")
                oExcel_loc.ActiveWorkbook.SaveAs(filename:=PublicVariables.locations.Documents & "\" & filepath)

                ' The relative name goes into the record with userChosePath False, so viewing and
                ' emailing later put the documents folder in front of it.
                If SaveDocumentToDatabase(tableUC_loc, lRec, filepath, description, False) = True Then
                    SaveExcel = description & ".xls"
                    If Not (TalneVioApp.MainForm.CurrentFolder Is Nothing) Then
                        TalneVioApp.MainForm.CurrentFolder.Load()
                    End If
                Else
                    SaveExcel = ""
                End If

            End If
        Else
            SaveExcel = ""
        End If
    End Function

    ''' <summary>
    ''' Builds a new document record for the given table and record: not a link, not a website, type
    ''' 1, stamped with GetNow and the current user ID. The path is stored as passed, absolute when
    ''' userChosePath is True and relative to the documents folder otherwise. Hands it to
    ''' SaveDocument with lDoc 0 and returns True once that call returns; an exception from it
    ''' reaches the caller.
    ''' </summary>
    Public Shared Function SaveDocumentToDatabase(Optional ByVal TableUC As Enums.eTables = Nothing, _
            Optional ByVal RecordUC As Long = Nothing, _
            Optional ByVal destinationpath As String = "", _
            Optional ByVal documentdescription As String = "", _
            Optional ByVal userChosePath As Boolean = False) As Boolean

        Dim cDoc As ZallaLix.clsDocuments
        Dim cDocs As SRBusinessLogic.SRBLDocuments
        Dim lDoc As Long = 0
        Dim blnReturn As Boolean

        cDocs = New SRBusinessLogic.SRBLDocuments
        cDoc = New ZallaLix.clsDocuments

        ' CREATE NEW DOCUMENT INSTANCE
        With cDoc
            .DocumentTableUC_FK = TableUC
            .DocumentRecordUC_FK = RecordUC
            .DocumentPath = destinationpath
            .DocumentIsLinkToComputer = False
            .DocumentDescription = documentdescription
            .DocumentIsWebsite = False
            .DocumentType = 1
            .DocumentDateTimeEntered = FenriLio.Functions.Dates.GetNow("")
            .DocumentWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
            ' This flag is what ViewDocumentFromUC and EmailDocumentFromUC read to decide whether
            ' to add the documents folder, so it must match the kind of path stored above.
            .DocumentLocationChosenByUser = userChosePath
        End With
        cDocs.SaveDocument(cDoc, lDoc, False)
        cDoc = Nothing
        cDocs = Nothing
        blnReturn = True

        SaveDocumentToDatabase = blnReturn
    End Function

    ''' <summary>
    ''' Shows a save dialog that suggests filenameandext and asks before overwriting, then copies
    ''' the file at filenameandpath to the chosen place unless the chosen path is the same string.
    ''' Returns the chosen path, or "" on cancel.
    ''' </summary>
    Public Shared Function ChooseLocation(ByVal filenameandpath As String, ByVal filenameandext As String) As String
        Dim oSaveFile As SaveFileDialog = New SaveFileDialog
        Dim res As DialogResult
        With oSaveFile
            .Title = "Save As"
            .Filter = FenriLio.Functions.Document.GetFileTypeFilterString("Document")
            .AddExtension = True
            .FileName = filenameandext
            .OverwritePrompt = True
            res = .ShowDialog

            'display the dialog box
            If .FileName = "" Or res = DialogResult.Cancel Then Return "" 'continue if a file was chosen
            Dim myfile As Object = .FileName 'assign filename

            ' The check is plain string equality, so the same file written with different case or
            ' as a UNC path is still copied onto itself.
            If filenameandpath <> myfile Then
                CopyFile(filenameandpath, CStr(myfile), True)
            End If
            ChooseLocation = CStr(myfile)
        End With
    End Function

    Public Shared Function GetFileNameFromFullPath(ByVal path As String) As String
        Dim i As Integer
        ' Takes the later of the backslash and the platform separator; where the separator is
        ' itself "\", both positions are the same.
        i = Math.Max(InStrRev(path, "\"), InStrRev(path, System.IO.Path.DirectorySeparatorChar))
        If i > 0 Then
            ' Example: "C:\Docs\a.doc" gives i = 8, so it reads from position 9 and returns
            ' "a.doc". The length asked for runs one past the end, which Mid clamps. Returns
            ' Nothing when the path has no backslash (nor the system's separator).
            GetFileNameFromFullPath = Mid(path, i + 1, Len(path) - i + 1)
        End If
    End Function

    Public Shared Function GetFileNameWithoutExtensionFromFullPath(ByVal path As String) As String
        Dim i As Integer
        i = InStrRev(path, "\")
        If i > 0 Then
            ' Cuts at the last dot after the last backslash. Example: "C:\Docs\report.doc" has
            ' i = 8 and the dot at 15, so it takes 15 - 8 - 1 = 6 characters, "report". Returns
            ' Nothing when the path has no backslash.
            Dim j As Integer = InStrRev(path, ".")
            ' When the last dot comes before the last backslash, as in "C:\my.dir\file", j moves
            ' one past the end so the whole name "file" is returned.
            If j <= i Then j = Len(path) + 1
            GetFileNameWithoutExtensionFromFullPath = Mid(path, i + 1, j - i - 1)
        End If
    End Function

    ''' <summary>
    ''' Loads the template record and opens it by its kind. A website template opens its address,
    ''' and any exception there shows an "Invalid Web Site" warning; in that branch the function
    ''' returns its default False. A link to the computer opens its stored path, and anything else
    ''' opens relative to the templates folder, with useshellexecute passed through.
    ''' </summary>
    Public Shared Function ViewDocTemplateFromUC(ByVal DocTemplateUC As Long, _
        Optional ByVal useshellexecute As Boolean = False) As Boolean
        Dim ds As New SRBusinessLogic.SRBLDocTemplate
        Dim cD As ZallaLix.clsDocTemplate
        cD = ds.GetDocTemplate(DocTemplateUC)
        If cD.DocTemplateIsWebsite Then
            Try
                Misc.OpenWebAddress(cD.DocTemplatePath, False)
            Catch ex As Exception
                MsgBoxes.StandardWarning("Invalid Web Site", "TalneVio")
            End Try
        ElseIf cD.DocTemplateIsLinkToComputer Then
            Return ViewDocument(cD.DocTemplatePath, useshellexecute)
        Else
            Return ViewDocument(PublicVariables.locations.DocTemplates & "\" & cD.DocTemplatePath, useshellexecute)
        End If
    End Function

    ''' <summary>
    ''' Picks the print path with the same rule as ViewDocTemplateFromUC. PrintDocument's result is
    ''' returned for the two file branches; the website branch passes the address and returns the
    ''' default False.
    ''' </summary>
    Public Shared Function PrintDocTemplateFromUC(ByVal DocTemplateUC As Long) As Boolean
        Dim ds As New SRBusinessLogic.SRBLDocTemplate
        Dim cD As ZallaLix.clsDocTemplate
        cD = ds.GetDocTemplate(DocTemplateUC)
        If cD.DocTemplateIsWebsite Then
            PrintDocument(cD.DocTemplatePath)
        ElseIf cD.DocTemplateIsLinkToComputer Then
            Return PrintDocument(cD.DocTemplatePath)
        Else
            Return PrintDocument(PublicVariables.locations.DocTemplates & "\" & cD.DocTemplatePath)
        End If
    End Function

    ''' <summary>
    ''' Owns one template-creation worker declared WithEvents, so the worker's ProcessingRecord and
    ''' FinishedProcessing events are raised again to this object's listeners, and cancel and reset
    ''' calls are passed to it. A caller that wants progress must subscribe to this instance before
    ''' calling NewDocumentFromTemplate.
    ''' </summary>
    Public Class DocHandling
        Private WithEvents objImportExport As SRBusinessLogic.SRBLDocumentFromTemplateCreation
        Public Sub New()
            objImportExport = New SRBusinessLogic.SRBLDocumentFromTemplateCreation
        End Sub

        ''' <summary>
        ''' Same arguments as the worker's event, so they are relayed without change.
        ''' </summary>
        Public Event ProcessingRecord(ByVal uc As Long, _
            ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String)
        Public Event FinishedProcessing()

        ''' <summary>
        ''' RecordUCs is a comma-separated list of record codes. In the foreground it shows the
        ''' template's notes, applies the one-copy rules when only one record is given, and asks for
        ''' a description before handing work to the worker on either the chosen-location route or
        ''' the default route. An early exit under the copy rules returns False; every run that
        ''' reaches the end returns True, even when nothing was created.
        ''' </summary>
        Public Function NewDocumentFromTemplate(ByVal doctemplateuc As Long, ByVal TableUC As Enums.eTables, _
                ByVal RecordUCs As String, Optional ByVal showcreateddocs As Boolean = True, _
                Optional ByVal background As Boolean = False, Optional ByVal merged As Boolean = False, _
                Optional ByVal saved As Boolean = True, Optional ByVal printcreateddocs As Boolean = False) As Boolean
            Dim ds As New SRBusinessLogic.SRBLDocTemplate
            Dim cD As ZallaLix.clsDocTemplate
            Dim doctemplatedescr As String
            Dim arrRecords() As String
            Dim ext As String
            Dim totalnumcopiesoftemplate As Long
            Dim answer As MsgBoxResult
            Dim path As String
            ' Example: "12,15" splits into two codes with UBound 1, while "12" gives UBound 0,
            ' which alone turns on the copy checks below.
            arrRecords = Split(RecordUCs, ",")
            cD = ds.GetDocTemplate(doctemplateuc)
            doctemplatedescr = cD.DocTemplateCreateDescription
            If background = False Then
                If cD.DocTemplateCreateNotesToUser <> "" Then
                    MsgBoxes.StandardInformation(cD.DocTemplateCreateNotesToUser, "Please Note:")
                End If
                ' Existing copies on the record are counted only when a rule needs the count: when
                ' one copy is the limit or a warning is wanted.
                If UBound(arrRecords) = 0 Then
                    If Misc.GetBooleanFromString(cD.DocTemplateCreateAllowMoreThanOneCopy) = False _
                        Or Misc.GetBooleanFromString(cD.DocTemplateCreateWarnIfAlreadyOneCopy) = True Then

                        totalnumcopiesoftemplate = _
                                    objImportExport.NumCopiesOfCreatedTemplateOnRecord(doctemplateuc, TableUC, CLng(arrRecords(UBound(arrRecords))))
                        ' Example: with only one copy allowed and 1 already made, a warning shows
                        ' and False is returned. With more allowed, a warning wanted and 2 made,
                        ' the question reads "You already created 2 copies", and any answer other
                        ' than Yes returns False.
                        If totalnumcopiesoftemplate >= 1 Then
                            If Misc.GetBooleanFromString(cD.DocTemplateCreateAllowMoreThanOneCopy) = False Then
                                MsgBoxes.StandardWarning("You can only create one copy of '" & _
                                    cD.DocTemplateDescription & "'!" & vbNewLine & "In order to be able to create it again, please delete the one you have currently first.", "TalneVio")
                                Exit Function
                            ElseIf Misc.GetBooleanFromString(cD.DocTemplateCreateWarnIfAlreadyOneCopy) = True Then
                                answer = MsgBoxes.StandardQuestion("You already created " & IIf(totalnumcopiesoftemplate = 1, "a copy", CStr(totalnumcopiesoftemplate) & " copies") & " of '" & cD.DocTemplateDescription & "'." & vbNewLine & _
                                    "Are you sure you want to create another copy?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "TalneVio")
                                If answer <> MsgBoxResult.Yes Then
                                    Exit Function
                                End If
                            End If
                        End If

                    End If
                End If

                ' The prompt starts from the template's create description. Cancel returns "",
                ' which skips creation below, and the extension is read in lowercase only when the
                ' admin setting asks for a location choice.
                If saved = True Then
                    doctemplatedescr = InputBox("Please enter a description for the new file to be created." & vbNewLine & _
                        "(You must enter it to create the document.)", "Description", doctemplatedescr)
                    If ZallaLix.[Global].PublicVariables.AdminSettings.DocumentSettings.PromptToChooseLocation = "True" Then
                        ext = LCase(FenriLio.Functions.Document.GetFileExtension(cD.DocTemplatePath))
                    End If
                End If
            End If
            ds = Nothing
            cD = Nothing
            ' In background mode, or with saved False, the template's create description is kept,
            ' so creation goes ahead with no prompt unless that description is empty.
            If doctemplatedescr <> "" Then
                ' Handles pending window messages, such as repaints after the closed dialogs,
                ' before the creation work starts.
                Application.DoEvents()
                If saved = True And background = False And ZallaLix.[Global].PublicVariables.AdminSettings.DocumentSettings.PromptToChooseLocation = "True" Then
                    ' Only these four extensions get a location dialog; for any other extension
                    ' path stays Nothing, which compares equal to "", so nothing is created.
                    Select Case ext
                        Case "dot", "doc"
                            ' Only the first record number is passed; with savetodb False it is
                            ' not stored.
                            path = Document.SaveAsByUserWordDoc(Nothing, TableUC, CLng(arrRecords(0)), False, doctemplatedescr)
                        Case "xlt", "xls"
                            path = Document.SaveAsByUserExcel(Nothing, TableUC, CLng(arrRecords(0)), False, doctemplatedescr)
                    End Select

                    If path <> "" Then
                        ' The chosen path is passed with the flag True, while the default route
                        ' below passes False and "".
                        objImportExport.NewDocumentFromTemplate( _
                            PublicVariables.CurrentUserID, PublicVariables.locations.DocTemplates, PublicVariables.locations.Documents, _
                            doctemplateuc, TableUC, RecordUCs, _
                            doctemplatedescr, saved, merged, showcreateddocs, printcreateddocs, True, path)

                    End If
                Else
                    objImportExport.NewDocumentFromTemplate( _
                        PublicVariables.CurrentUserID, PublicVariables.locations.DocTemplates, PublicVariables.locations.Documents, _
                        doctemplateuc, TableUC, RecordUCs, _
                        doctemplatedescr, saved, merged, showcreateddocs, printcreateddocs, False, "")
                End If

            End If
            Return True
        End Function

        ''' <summary>
        ''' Relays the worker's progress to this class's listeners with the same values.
        ''' </summary>
        Private Sub objImportExport_ProcessingRecord(ByVal uc As Long, _
            ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objImportExport.ProcessingRecord
            RaiseEvent ProcessingRecord(uc, Count, TotalCount, StatusCaption)
        End Sub

        Private Sub objImportExport_FinishedProcessing() Handles objImportExport.FinishedProcessing
            RaiseEvent FinishedProcessing()
        End Sub

        Public Sub CancelProcessing()
            objImportExport.CancelProcessing()
        End Sub

        Public Sub ResetProcessing()
            objImportExport.ResetProcessing()
        End Sub
    End Class

    ''' <summary>
    ''' Creates a fresh DocHandling for each call, so no caller can subscribe to its progress events
    ''' or cancel it; use DocHandling directly when those are needed.
    ''' </summary>
    Public Shared Function NewDocumentFromTemplate(ByVal doctemplateuc As Long, ByVal TableUC As Enums.eTables, _
            ByVal RecordUCs As String, Optional ByVal showcreateddocs As Boolean = True, _
            Optional ByVal background As Boolean = False, Optional ByVal merged As Boolean = False, _
            Optional ByVal saved As Boolean = True, _
            Optional ByVal printcreateddocs As Boolean = False) As Boolean
        Dim objNewDoc As New DocHandling
        Return objNewDoc.NewDocumentFromTemplate(doctemplateuc, TableUC, RecordUCs, showcreateddocs, _
            background, merged, saved, printcreateddocs)
    End Function

End Class
End Namespace
