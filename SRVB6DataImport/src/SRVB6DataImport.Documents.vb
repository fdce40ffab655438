' Imports legacy document, photo and template records into the new document tables, one source
' table at a time, while copying, moving or only pointing at the files they describe. Each section
' fills the shared dt from one source table and builds a file name and paths for each row. It then
' handles the file according to spec.docimporttype, looks for an existing tblDocuments or
' tblDocTemplates row with the same stored path, creates one through the business-logic classes
' when none exists, and writes the resulting key back into the source row's SRNetID column. The
' sections share the class fields sql, dt, count and totalcount, so they run strictly one after
' another, and every loop checks CancelProcess before each row. Progress goes out through
' BeginningImportSet and ProcessingImportSet, and FinishedImportSet is raised only when every
' section runs to the end.
Imports FenriLio.Functions.Document

Partial Public Class SRVB6DataImport
    ''' <summary>
    ''' Runs eight import sections in a fixed order: property documents, contact, lease, bank and
    ''' tenant documents, property photos, lease photos, document templates, then main documents and
    ''' websites. Each section looks for an existing record by path before inserting one. A second
    ''' run after a partial import therefore reuses the earlier records instead of duplicating them,
    ''' as long as the import mode and folders are unchanged.
    ''' </summary>
    Private Sub ImportDocuments()
        ' Holds spec.docimportfolder plus a backslash in copy or move mode and is empty for hard
        ' links; it is both the subfolder under the destination root and the first part of the
        ' stored relative path.
        Dim theolddoclongdirpath As String 'used when moving the doc or making a copy of it
        ' Destination root for copies and moves; in hard-link mode it equals thetempdocdir, but no
        ' file operation uses it in that mode.
        Dim thedoclongdirpath As String
        Dim origdocdir As String
        Dim origdocext As String
        Dim origdocpath As String
        Dim origdocname As String
        Dim newdocname As String
        ' Path stored in DocumentPath and used for the duplicate lookup; it is absolute in
        ' hard-link mode and relative to spec.docpath in copy and move modes.
        Dim newdocpath As String
        ' Full destination file path for a copy or move, built from the root, the import folder,
        ' the row's Directory, the file name and Extension.
        Dim newdocextpath As String
        ' Key of the matched or newly created record; an empty string after the lookup is treated
        ' as no match.
        Dim newSRNetID As String
        Dim IsLinkToComputer As Boolean
        Dim thetempdocdir As String

        Dim BLDocument As New SRBusinessLogic.SRBLDocuments
        Dim BLDocTemplate As New SRBusinessLogic.SRBLDocTemplate
        Dim SRDoc As ZallaLix.clsDocuments
        Dim SRDocTemplate As ZallaLix.clsDocTemplate

        ' Source files are always read from the Documents folder under TheDrive, whatever the
        ' import mode.
        thetempdocdir = TheDrive & "\Documents\"

        ' Hard-link mode leaves files where they are and flags the records as links to the
        ' computer; copy and move modes relocate files under spec.docpath and set the flag to
        ' false.
        If spec.docimporttype = eDocImportType.eSystemHardLink Then
            thedoclongdirpath = TheDrive & "\Documents\"
            IsLinkToComputer = True
            theolddoclongdirpath = ""
        Else 'eSystemCopy, eSystemMove
            thedoclongdirpath = spec.docpath & "\" 'System path to folder where docs will be copied/moved to OR linked to
            IsLinkToComputer = False
            theolddoclongdirpath = spec.docimportfolder & "\" 'Name of folder with docs to import the documents from
        End If

        ' Holds either a numeric user key as text or, in the two photo sections, a whole WHERE
        ' condition on last and first name; empty means no creator is looked up.
        Dim UserWhoEntered As String

#Region "Documents"
        '******Import Documents******
        sql = "SELECT * FROM Documents WHERE UniqueCode>0"
        ' FillDataTable replaces the shared dt that the loop below reads, so each section must
        ' finish with its rows before the next section refills it.
        FillDataTable(sql)
        totalcount = dt.Rows.Count

        ' The row count is announced before any row is processed; every section opens with the
        ' same pattern.
        RaiseEvent BeginningImportSet(CType(totalcount, Integer), "Importing Documents " & "(" & currentstepnumber & " of " & totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            ' Cancelling leaves the method at once, which skips DisposeObjects and
            ' FinishedImportSet; rows already processed keep their SRNetID.
            If CancelProcess = True Then
                Exit Sub
            End If

            ' count is 1-based for progress messages, so the last row reports totalcount of
            ' totalcount.
            count = i + 1
            RaiseEvent ProcessingImportSet(count, totalcount, "Importing Document " & count & " of " & totalcount)

            origdocext = dt.Rows(i).Item("Extension") & ""
            origdocdir = dt.Rows(i).Item("Directory") & ""
            ' Rows without a PropertyID, or in the ImportedDocuments or Faxes folders, keep their
            ' Document value as the file name; others get the property id and copy number
            ' appended, e.g. Document "Inspection", PropertyID 45 and CopyNumber 2 give
            ' "Inspection45-2".
            If dt.Rows(i).Item("propertyid") & "" = "" Or origdocdir = "ImportedDocuments" Or origdocdir = "Faxes" Then
                origdocname = dt.Rows(i).Item("Document") & ""
            Else
                origdocname = dt.Rows(i).Item("Document") & dt.Rows(i).Item("PropertyID") & "-" & dt.Rows(i).Item("CopyNumber") & ""
            End If

            ' With spec.docpath "D:\Store", spec.docimportfolder "Imported", Directory "Props",
            ' name "Inspection45-2" and Extension ".doc", the target is
            ' D:\Store\Imported\Props\Inspection45-2.doc; in hard-link mode it reduces to the
            ' source path and is not used.
            newdocextpath = thedoclongdirpath & theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext
            ' The source file sits in the row's Directory under the Documents folder of TheDrive.
            origdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext

            ' Hard links store the full source path; copy and move store only the import folder,
            ' directory and file, e.g. Imported\Props\Inspection45-2.doc, relative to
            ' spec.docpath.
            If spec.docimporttype = eDocImportType.eSystemHardLink Then
                newdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext
            Else 'eSystemCopy, eSystemMove
                newdocpath = theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext
                If spec.docimporttype = eDocImportType.eSystemCopy Then
                    ' A failed copy is caught and ignored, so a missing source file still produces
                    ' a document record that points at the expected destination.
                    Try
                        CopyFile(origdocpath, newdocextpath, False)
                    Catch
                    End Try

                ElseIf spec.docimporttype = eDocImportType.eSystemMove Then
                    ' A failed move is ignored in the same way; after a successful move the source
                    ' is gone, so a later run in move mode cannot relocate it again but still
                    ' matches the record by its stored path.
                    Try
                        MoveFile(origdocpath, newdocextpath)
                    Catch
                    End Try
                Else
                End If
            End If

            ' Existing documents are matched on both the link flag and the stored path, with the
            ' path passed through Apostrophe for the SQL literal; a match reuses that key and
            ' skips creation.
            sql = "SELECT DocumentUC FROM tblDocuments WHERE DocumentIsLinkToComputer=" & IIf(IsLinkToComputer = True, "1", "0") & " AND DocumentPath='" & Apostrophe(newdocpath) & "'"
            newSRNetID = SqlGetDuplicateUCMSDE(sql)
            If newSRNetID = "" Then
                SRDoc = New ZallaLix.clsDocuments()
                SRDoc.DocumentDescription = dt.Rows(i).Item("Description") & ""
                SRDoc.DocumentPath = newdocpath
                ' Val turns a blank or non-numeric PropertyID into 0, which leaves the document
                ' unattached with both foreign keys set to 0.
                If Val(dt.Rows(i).Item("PropertyID") & "") = 0 Then
                    SRDoc.DocumentTableUC_FK = 0
                    SRDoc.DocumentRecordUC_FK = 0
                Else
                    SRDoc.DocumentTableUC_FK = eTables.ePropertyTable
                    ' Val over the GetSRNetID result turns a blank or non-numeric result into 0
                    ' instead of raising a conversion error.
                    SRDoc.DocumentRecordUC_FK = Val(GetSRNetID("Property", dt.Rows(i).Item("PropertyID") & "", "PropertyID"))
                End If
                SRDoc.DocumentType = eDocumentTypes.eDocument
                SRDoc.DocumentDeleted = dt.Rows(i).Item("Deleted") & ""
                SRDoc.DocumentDateTimeEntered = dt.Rows(i).Item("DateCreated") & ""

                ' Comes from the mode chosen before the loops, so it matches the flag used in the
                ' duplicate lookup above.
                SRDoc.DocumentIsLinkToComputer = IsLinkToComputer

                ' The creator comes from CreatedByUC when it is non-zero, else from UserUC, else
                ' there is none; Val reads "17" and "17abc" both as 17, and assigning that to the
                ' String gives "17".
                If Val(dt.Rows(i).Item("CreatedByUC") & "") <> 0 Then
                    UserWhoEntered = Val(dt.Rows(i).Item("CreatedByUC") & "")
                ElseIf (Val(dt.Rows(i).Item("UserUC") & "") <> 0) Then
                    UserWhoEntered = Val(dt.Rows(i).Item("UserUC") & "")
                Else
                    UserWhoEntered = ""
                End If
                If UserWhoEntered <> "" Then
                    ' Maps the source user key to a login id through the Users table; when no key
                    ' is known the property is left unset.
                    SRDoc.DocumentWhoEnteredUserLogin_FK = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & UserWhoEntered)
                End If
                ' DocumentUC is read from the object after SaveDocument returns, so the new key
                ' has to be on the object once the save completes.
                BLDocument.SaveDocument(SRDoc, Nothing, False)
                newSRNetID = SRDoc.DocumentUC
                ' Runs after the save because it needs DocumentUC; it writes DateCreated straight
                ' into tblDocuments over whatever the save stored, and it is skipped when the text
                ' is not a date.
                If IsDate(dt.Rows(i).Item("DateCreated") & "") = True Then
                    ExecuteSQLNet("UPDATE tblDocuments SET DocumentDateTimeEntered='" & dt.Rows(i).Item("DateCreated") & "' WHERE DocumentUC=" & SRDoc.DocumentUC)
                End If

            End If
            ' Runs for matched and new records alike, so every processed source row ends up linked
            ' to its record in the new tables.
            sql = "UPDATE Documents SET SRNetID=" & newSRNetID & " WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
            ExecuteSQL(sql)

        Next
#End Region

#Region "Contact Documents"
        ' Contact documents follow the same steps as property documents and attach each record to
        ' the contact table.
        sql = "SELECT * FROM ContactDocuments WHERE UniqueCode>0"
        FillDataTable(sql)
        totalcount = dt.Rows.Count

        RaiseEvent BeginningImportSet(CType(totalcount, Integer), "Importing Contact Documents " & "(" & currentstepnumber & " of " & totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If

            count = i + 1
            RaiseEvent ProcessingImportSet(count, totalcount, "Importing Contact Document " & count & " of " & totalcount)

            origdocext = dt.Rows(i).Item("Extension") & ""
            origdocdir = dt.Rows(i).Item("Directory") & ""
            ' Only ImportedContactDocs and Faxes keep the bare name; every other row appends
            ' ContactUC, "C-" and CopyNumber, e.g. "Letter", 88 and 1 give "Letter88C-1", and
            ' there is no blank-key test here.
            If origdocdir = "ImportedContactDocs" Or origdocdir = "Faxes" Then
                origdocname = dt.Rows(i).Item("Document") & ""
            Else
                origdocname = dt.Rows(i).Item("Document") & dt.Rows(i).Item("ContactUC") & "C-" & dt.Rows(i).Item("CopyNumber") & ""
            End If

            newdocextpath = thedoclongdirpath & theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext
            origdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext
            If spec.docimporttype = eDocImportType.eSystemHardLink Then
                newdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext
            Else 'eSystemCopy, eSystemMove
                newdocpath = theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext
                If spec.docimporttype = eDocImportType.eSystemCopy Then
                    Try
                        CopyFile(origdocpath, newdocextpath, False)
                    Catch
                    End Try

                ElseIf spec.docimporttype = eDocImportType.eSystemMove Then
                    Try
                        MoveFile(origdocpath, newdocextpath)
                    Catch
                    End Try
                Else
                End If
            End If

            sql = "SELECT DocumentUC FROM tblDocuments WHERE DocumentIsLinkToComputer=" & IIf(IsLinkToComputer = True, "1", "0") & " AND DocumentPath='" & Apostrophe(newdocpath) & "'"
            newSRNetID = SqlGetDuplicateUCMSDE(sql)
            If newSRNetID = "" Then
                SRDoc = New ZallaLix.clsDocuments()
                ' This choice and the later assignment from IsLinkToComputer both come from
                ' spec.docimporttype, so they always agree.
                If spec.docimporttype = eDocImportType.eSystemHardLink Then
                    SRDoc.DocumentIsLinkToComputer = True
                Else
                    SRDoc.DocumentIsLinkToComputer = False
                End If
                SRDoc.DocumentDescription = dt.Rows(i).Item("Description") & ""
                SRDoc.DocumentPath = newdocpath
                SRDoc.DocumentTableUC_FK = eTables.eContactTable
                ' Contact keys are mapped through the Contacts table's UniqueCode column rather
                ' than a named id column.
                SRDoc.DocumentRecordUC_FK = Val(GetSRNetID("Contacts", dt.Rows(i).Item("ContactUC") & "", "UniqueCode"))
                SRDoc.DocumentType = eDocumentTypes.eDocument
                SRDoc.DocumentDeleted = dt.Rows(i).Item("Deleted") & ""
                SRDoc.DocumentDateTimeEntered = dt.Rows(i).Item("DateCreated") & ""

                SRDoc.DocumentIsLinkToComputer = IsLinkToComputer

                ' Only CreatedByUC is checked in this section; there is no fallback to UserUC.
                If Val(dt.Rows(i).Item("CreatedByUC") & "") <> 0 Then
                    UserWhoEntered = Val(dt.Rows(i).Item("CreatedByUC") & "")
                Else
                    UserWhoEntered = ""
                End If

                If UserWhoEntered <> "" Then
                    SRDoc.DocumentWhoEnteredUserLogin_FK = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & UserWhoEntered)
                End If
                BLDocument.SaveDocument(SRDoc, Nothing, False)
                newSRNetID = SRDoc.DocumentUC
                If IsDate(dt.Rows(i).Item("DateCreated") & "") = True Then
                    ExecuteSQLNet("UPDATE tblDocuments SET DocumentDateTimeEntered='" & dt.Rows(i).Item("DateCreated") & "' WHERE DocumentUC=" & SRDoc.DocumentUC)
                End If
            End If
            sql = "UPDATE ContactDocuments SET SRNetID=" & newSRNetID & " WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
            ExecuteSQL(sql)

        Next
#End Region

#Region "Lease Documents"

        ' Lease documents reuse the same flow, with a name suffix of LeaseUC and "L-", e.g.
        ' "Lease", 12 and 3 give "Lease12L-3".
        sql = "SELECT * FROM LeaseDocuments WHERE UniqueCode>0"
        FillDataTable(sql)
        totalcount = dt.Rows.Count

        RaiseEvent BeginningImportSet(CType(totalcount, Integer), "Importing Lease Documents " & "(" & currentstepnumber & " of " & totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If

            count = i + 1
            RaiseEvent ProcessingImportSet(count, totalcount, "Importing Lease Document " & count & " of " & totalcount)

            origdocext = dt.Rows(i).Item("Extension") & ""
            origdocdir = dt.Rows(i).Item("Directory") & ""
            If origdocdir = "ImportedLeaseDocs" Or origdocdir = "Faxes" Then
                origdocname = dt.Rows(i).Item("Document") & ""
            Else
                origdocname = dt.Rows(i).Item("Document") & dt.Rows(i).Item("leaseuc") & "L-" & dt.Rows(i).Item("CopyNumber") & ""
            End If

            newdocextpath = thedoclongdirpath & theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext
            origdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext
            If spec.docimporttype = eDocImportType.eSystemHardLink Then
                newdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext
            Else 'eSystemCopy, eSystemMove
                newdocpath = theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext

                If spec.docimporttype = eDocImportType.eSystemCopy Then
                    Try
                        CopyFile(origdocpath, newdocextpath, False)
                    Catch
                    End Try

                ElseIf spec.docimporttype = eDocImportType.eSystemMove Then
                    Try
                        MoveFile(origdocpath, newdocextpath)
                    Catch
                    End Try
                Else
                End If
            End If

            sql = "SELECT DocumentUC FROM tblDocuments WHERE DocumentIsLinkToComputer=" & IIf(IsLinkToComputer = True, "1", "0") & " AND DocumentPath='" & Apostrophe(newdocpath) & "'"
            newSRNetID = SqlGetDuplicateUCMSDE(sql)
            If newSRNetID = "" Then
                SRDoc = New ZallaLix.clsDocuments()
                SRDoc.DocumentDescription = dt.Rows(i).Item("Description") & ""
                SRDoc.DocumentPath = newdocpath
                ' The record carries the property table key together with a record key mapped from
                ' Leases.
                SRDoc.DocumentTableUC_FK = eTables.ePropertyTable
                SRDoc.DocumentRecordUC_FK = Val(GetSRNetID("Leases", dt.Rows(i).Item("LeaseUC") & "", "UniqueCode"))
                SRDoc.DocumentType = eDocumentTypes.eDocument
                SRDoc.DocumentDeleted = dt.Rows(i).Item("Deleted") & ""
                SRDoc.DocumentDateTimeEntered = dt.Rows(i).Item("DateCreated") & ""

                SRDoc.DocumentIsLinkToComputer = IsLinkToComputer


                ' As with contact documents, the creator comes only from CreatedByUC.
                If Val(dt.Rows(i).Item("CreatedByUC") & "") <> 0 Then
                    UserWhoEntered = Val(dt.Rows(i).Item("CreatedByUC") & "")
                Else
                    UserWhoEntered = ""
                End If

                If UserWhoEntered <> "" Then
                    SRDoc.DocumentWhoEnteredUserLogin_FK = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & UserWhoEntered)
                End If
                BLDocument.SaveDocument(SRDoc, Nothing, False)
                newSRNetID = SRDoc.DocumentUC
                If IsDate(dt.Rows(i).Item("DateCreated") & "") = True Then
                    ExecuteSQLNet("UPDATE tblDocuments SET DocumentDateTimeEntered='" & dt.Rows(i).Item("DateCreated") & "' WHERE DocumentUC=" & SRDoc.DocumentUC)
                End If
            End If
            sql = "UPDATE LeaseDocuments SET SRNetID=" & newSRNetID & " WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
            ExecuteSQL(sql)

        Next
#End Region

#Region "Bank Documents"
        ' Bank documents take the file name straight from DocumentName, with no key or copy-number
        ' suffix and no folder-specific naming.
        sql = "SELECT * FROM BankDocuments WHERE UniqueCode>0"
        FillDataTable(sql)
        totalcount = dt.Rows.Count

        RaiseEvent BeginningImportSet(CType(totalcount, Integer), "Importing Bank Documents " & "(" & currentstepnumber & " of " & totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If

            count = i + 1
            RaiseEvent ProcessingImportSet(count, totalcount, "Importing Bank Document " & count & " of " & totalcount)

            origdocext = dt.Rows(i).Item("Extension") & ""
            origdocdir = dt.Rows(i).Item("Directory") & ""
            origdocname = dt.Rows(i).Item("DocumentName") & ""

            newdocextpath = thedoclongdirpath & theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext
            origdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext
            If spec.docimporttype = eDocImportType.eSystemHardLink Then
                newdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext
            Else 'eSystemCopy, eSystemMove
                newdocpath = theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext
                If spec.docimporttype = eDocImportType.eSystemCopy Then
                    Try
                        CopyFile(origdocpath, newdocextpath, False)
                    Catch
                    End Try

                ElseIf spec.docimporttype = eDocImportType.eSystemMove Then
                    Try
                        MoveFile(origdocpath, newdocextpath)
                    Catch
                    End Try
                Else
                End If
            End If

            sql = "SELECT DocumentUC FROM tblDocuments WHERE DocumentIsLinkToComputer=" & IIf(IsLinkToComputer = True, "1", "0") & " AND DocumentPath='" & Apostrophe(newdocpath) & "'"
            newSRNetID = SqlGetDuplicateUCMSDE(sql)
            If newSRNetID = "" Then
                SRDoc = New ZallaLix.clsDocuments()
                SRDoc.DocumentDescription = dt.Rows(i).Item("Description") & ""
                SRDoc.DocumentPath = newdocpath
                ' The record carries the contact table key together with a record key mapped from
                ' Banks.
                SRDoc.DocumentTableUC_FK = eTables.eContactTable
                SRDoc.DocumentRecordUC_FK = Val(GetSRNetID("Banks", dt.Rows(i).Item("BankUC") & "", "UniqueCode"))
                SRDoc.DocumentType = eDocumentTypes.eDocument
                SRDoc.DocumentDeleted = dt.Rows(i).Item("Deleted") & ""
                SRDoc.DocumentDateTimeEntered = dt.Rows(i).Item("DateCreated") & ""

                SRDoc.DocumentIsLinkToComputer = IsLinkToComputer


                ' Bank and tenant rows supply the creator only through UserUC.
                If Val(dt.Rows(i).Item("UserUC") & "") <> 0 Then
                    UserWhoEntered = Val(dt.Rows(i).Item("UserUC") & "")
                Else
                    UserWhoEntered = ""
                End If

                If UserWhoEntered <> "" Then
                    SRDoc.DocumentWhoEnteredUserLogin_FK = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & UserWhoEntered)
                End If
                BLDocument.SaveDocument(SRDoc, Nothing, False)
                newSRNetID = SRDoc.DocumentUC
                If IsDate(dt.Rows(i).Item("DateCreated") & "") = True Then
                    ExecuteSQLNet("UPDATE tblDocuments SET DocumentDateTimeEntered='" & dt.Rows(i).Item("DateCreated") & "' WHERE DocumentUC=" & SRDoc.DocumentUC)
                End If
            End If
            sql = "UPDATE BankDocuments SET SRNetID=" & newSRNetID & " WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
            ExecuteSQL(sql)

        Next
#End Region

#Region "Tenant Documents"
        ' Tenant documents are handled exactly like bank documents, with names from DocumentName
        ' alone.
        sql = "SELECT * FROM TenantDocuments WHERE UniqueCode>0"
        FillDataTable(sql)
        totalcount = dt.Rows.Count

        RaiseEvent BeginningImportSet(CType(totalcount, Integer), "Importing Tenant Documents " & "(" & currentstepnumber & " of " & totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If

            count = i + 1
            RaiseEvent ProcessingImportSet(count, totalcount, "Importing Tenant Document " & count & " of " & totalcount)

            origdocext = dt.Rows(i).Item("Extension") & ""
            origdocdir = dt.Rows(i).Item("Directory") & ""
            origdocname = dt.Rows(i).Item("DocumentName") & ""

            newdocextpath = thedoclongdirpath & theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext
            origdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext

            If spec.docimporttype = eDocImportType.eSystemHardLink Then
                newdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext
            Else 'eSystemCopy, eSystemMove
                newdocpath = theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext
                If spec.docimporttype = eDocImportType.eSystemCopy Then
                    Try
                        CopyFile(origdocpath, newdocextpath, False)
                    Catch
                    End Try

                ElseIf spec.docimporttype = eDocImportType.eSystemMove Then
                    Try
                        MoveFile(origdocpath, newdocextpath)
                    Catch
                    End Try
                Else
                End If
            End If

            sql = "SELECT DocumentUC FROM tblDocuments WHERE DocumentIsLinkToComputer=" & IIf(IsLinkToComputer = True, "1", "0") & " AND DocumentPath='" & Apostrophe(newdocpath) & "'"
            newSRNetID = SqlGetDuplicateUCMSDE(sql)
            If newSRNetID = "" Then
                SRDoc = New ZallaLix.clsDocuments()
                SRDoc.DocumentDescription = dt.Rows(i).Item("Description") & ""
                SRDoc.DocumentPath = newdocpath
                ' The record carries the contact table key together with a record key mapped from
                ' Tenants.
                SRDoc.DocumentTableUC_FK = eTables.eContactTable
                SRDoc.DocumentRecordUC_FK = Val(GetSRNetID("Tenants", dt.Rows(i).Item("TenantUC") & "", "UniqueCode"))
                SRDoc.DocumentType = eDocumentTypes.eDocument
                SRDoc.DocumentDeleted = dt.Rows(i).Item("Deleted") & ""
                SRDoc.DocumentDateTimeEntered = dt.Rows(i).Item("DateCreated") & ""

                SRDoc.DocumentIsLinkToComputer = IsLinkToComputer


                If Val(dt.Rows(i).Item("UserUC") & "") <> 0 Then
                    UserWhoEntered = Val(dt.Rows(i).Item("UserUC") & "")
                Else
                    UserWhoEntered = ""
                End If

                If UserWhoEntered <> "" Then
                    SRDoc.DocumentWhoEnteredUserLogin_FK = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & UserWhoEntered)
                End If
                BLDocument.SaveDocument(SRDoc, Nothing, False)
                newSRNetID = SRDoc.DocumentUC
                If IsDate(dt.Rows(i).Item("DateCreated") & "") = True Then
                    ExecuteSQLNet("UPDATE tblDocuments SET DocumentDateTimeEntered='" & dt.Rows(i).Item("DateCreated") & "' WHERE DocumentUC=" & SRDoc.DocumentUC)
                End If
            End If
            sql = "UPDATE TenantDocuments SET SRNetID=" & newSRNetID & " WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
            ExecuteSQL(sql)

        Next
#End Region

#Region "Photos"
        ' Property photos are saved as ePhoto records attached to a property, and the Photo column
        ' alone is the file name.
        sql = "SELECT * FROM Photos WHERE UniqueCode>0"
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        ' Split buffer for the WhoCreated text, reused by the lease photo section that follows.
        Dim AU() As String
        RaiseEvent BeginningImportSet(CType(totalcount, Integer), "Importing Photos " & "(" & currentstepnumber & " of " & totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If

            count = i + 1
            RaiseEvent ProcessingImportSet(count, totalcount, "Importing Photos " & count & " of " & totalcount)

            origdocext = dt.Rows(i).Item("Extension") & ""
            origdocdir = dt.Rows(i).Item("Directory") & ""
            origdocname = dt.Rows(i).Item("Photo") & ""

            newdocextpath = thedoclongdirpath & theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext
            origdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext
            If spec.docimporttype = eDocImportType.eSystemHardLink Then
                newdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext
            Else 'eSystemCopy, eSystemMove
                newdocpath = theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext
                If spec.docimporttype = eDocImportType.eSystemCopy Then
                    Try
                        CopyFile(origdocpath, newdocextpath, False)
                    Catch
                    End Try

                ElseIf spec.docimporttype = eDocImportType.eSystemMove Then
                    Try
                        MoveFile(origdocpath, newdocextpath)
                    Catch
                    End Try
                Else
                End If
            End If

            sql = "SELECT DocumentUC FROM tblDocuments WHERE DocumentIsLinkToComputer=" & IIf(IsLinkToComputer = True, "1", "0") & " AND DocumentPath='" & Apostrophe(newdocpath) & "'"
            newSRNetID = SqlGetDuplicateUCMSDE(sql)
            If newSRNetID = "" Then
                SRDoc = New ZallaLix.clsDocuments()
                SRDoc.DocumentDescription = dt.Rows(i).Item("Description") & ""
                SRDoc.DocumentPath = newdocpath
                SRDoc.DocumentTableUC_FK = eTables.ePropertyTable
                ' Every photo is attached to the property table, with its record key mapped from
                ' the PropertyID column.
                SRDoc.DocumentRecordUC_FK = Val(GetSRNetID("Property", dt.Rows(i).Item("PropertyID") & "", "PropertyID"))
                SRDoc.DocumentType = eDocumentTypes.ePhoto
                SRDoc.DocumentDeleted = dt.Rows(i).Item("Deleted") & ""
                SRDoc.DocumentDateTimeEntered = dt.Rows(i).Item("DateCreated") & ""

                SRDoc.DocumentIsLinkToComputer = IsLinkToComputer

                ' WhoCreated holds a "last, first" name: "Smith, John" splits into "Smith" and "
                ' John", which are trimmed into LName='Smith' AND Fname='John'. Text without a
                ' comma gives no creator, and any parts after the second are ignored.
                If InStr(dt.Rows(i).Item("WhoCreated") & "", ",") > 0 Then
                    AU = Split(dt.Rows(i).Item("WhoCreated") & "", ",") '"," delimiter
                    If UBound(AU) > 0 Then
                        UserWhoEntered = "LName='" & Apostrophe(Trim(AU(0))) & "' AND Fname='" & Apostrophe(Trim(AU(1))) & "'"
                    Else
                        UserWhoEntered = ""
                    End If
                Else
                    UserWhoEntered = ""
                End If

                If UserWhoEntered <> "" Then
                    ' Here UserWhoEntered is a complete condition rather than a key, so it goes
                    ' straight after WHERE.
                    SRDoc.DocumentWhoEnteredUserLogin_FK = GetDataFromSql("SELECT UserLoginID FROM Users WHERE " & UserWhoEntered)
                End If
                BLDocument.SaveDocument(SRDoc, Nothing, False)
                newSRNetID = SRDoc.DocumentUC
                If IsDate(dt.Rows(i).Item("DateCreated") & "") = True Then
                    ExecuteSQLNet("UPDATE tblDocuments SET DocumentDateTimeEntered='" & dt.Rows(i).Item("DateCreated") & "' WHERE DocumentUC=" & SRDoc.DocumentUC)
                End If
            End If
            sql = "UPDATE Photos SET SRNetID=" & newSRNetID & " WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
            ExecuteSQL(sql)

        Next
#End Region

#Region "Lease Photos"
        ' Lease photos use the same name-based creator lookup as property photos, and their file
        ' name is the LeasePhoto column.
        sql = "SELECT * FROM LeasePhotos WHERE UniqueCode>0"
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        RaiseEvent BeginningImportSet(CType(totalcount, Integer), "Importing Lease Photos " & "(" & currentstepnumber & " of " & totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If

            count = i + 1
            RaiseEvent ProcessingImportSet(count, totalcount, "Importing Lease Photo " & count & " of " & totalcount)

            origdocext = dt.Rows(i).Item("Extension") & ""
            origdocdir = dt.Rows(i).Item("Directory") & ""
            origdocname = dt.Rows(i).Item("LeasePhoto") & ""

            newdocextpath = thedoclongdirpath & theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext
            origdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext

            If spec.docimporttype = eDocImportType.eSystemHardLink Then
                newdocpath = thetempdocdir & origdocdir & "\" & origdocname & origdocext
            Else 'eSystemCopy, eSystemMove
                newdocpath = theolddoclongdirpath & origdocdir & "\" & origdocname & origdocext
                If spec.docimporttype = eDocImportType.eSystemCopy Then
                    Try
                        CopyFile(origdocpath, newdocextpath, False)
                    Catch
                    End Try

                ElseIf spec.docimporttype = eDocImportType.eSystemMove Then
                    Try
                        MoveFile(origdocpath, newdocextpath)
                    Catch
                    End Try
                Else
                End If
            End If

            sql = "SELECT DocumentUC FROM tblDocuments WHERE DocumentIsLinkToComputer=" & IIf(IsLinkToComputer = True, "1", "0") & " AND DocumentPath='" & Apostrophe(newdocpath) & "'"
            newSRNetID = SqlGetDuplicateUCMSDE(sql)
            If newSRNetID = "" Then
                SRDoc = New ZallaLix.clsDocuments()

                SRDoc.DocumentDescription = dt.Rows(i).Item("Description") & ""
                SRDoc.DocumentPath = newdocpath
                ' As with lease documents, the property table key is paired with a record key
                ' mapped from Leases.
                SRDoc.DocumentTableUC_FK = eTables.ePropertyTable
                SRDoc.DocumentRecordUC_FK = Val(GetSRNetID("Leases", dt.Rows(i).Item("LeaseUC") & "", "UniqueCode"))
                SRDoc.DocumentType = eDocumentTypes.ePhoto
                SRDoc.DocumentDeleted = dt.Rows(i).Item("Deleted") & ""
                SRDoc.DocumentDateTimeEntered = dt.Rows(i).Item("DateCreated") & ""

                SRDoc.DocumentIsLinkToComputer = IsLinkToComputer


                If InStr(dt.Rows(i).Item("WhoCreated") & "", ",") > 0 Then
                    AU = Split(dt.Rows(i).Item("WhoCreated") & "", ",") '"," delimiter
                    If UBound(AU) > 0 Then
                        UserWhoEntered = "LName='" & Apostrophe(Trim(AU(0))) & "' AND Fname='" & Apostrophe(Trim(AU(1))) & "'"
                    Else
                        UserWhoEntered = ""
                    End If
                Else
                    UserWhoEntered = ""
                End If

                If UserWhoEntered <> "" Then
                    SRDoc.DocumentWhoEnteredUserLogin_FK = GetDataFromSql("SELECT UserLoginID FROM Users WHERE " & UserWhoEntered)
                End If
                BLDocument.SaveDocument(SRDoc, Nothing, False)
                newSRNetID = SRDoc.DocumentUC
                If IsDate(dt.Rows(i).Item("DateCreated") & "") = True Then
                    ExecuteSQLNet("UPDATE tblDocuments SET DocumentDateTimeEntered='" & dt.Rows(i).Item("DateCreated") & "' WHERE DocumentUC=" & SRDoc.DocumentUC)
                End If
            End If
            sql = "UPDATE LeasePhotos SET SRNetID=" & newSRNetID & " WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
            ExecuteSQL(sql)

        Next
#End Region

#Region "DocTemplates"
        ' The join supplies each template's category name for GetUC; templates whose CategoryUC
        ' has no matching category row are left out by the inner join.
        sql = "SELECT DTC.Category, DT.* FROM DocTemplates DT INNER JOIN DocTemplateCategories DTC ON DT.CategoryUC=DTC.UniqueCode WHERE DT.UniqueCode>0"
        FillDataTable(sql)
        totalcount = dt.Rows.Count

        RaiseEvent BeginningImportSet(CType(totalcount, Integer), "Importing Document Templates " & "(" & currentstepnumber & " of " & totalnumbersteps & ")")

        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If

            count = i + 1
            RaiseEvent ProcessingImportSet(count, totalcount, "Importing Document Template " & count & " of " & totalcount)

            ' Only the file name with extension is kept from Path, so templates from subfolders
            ' all land directly in spec.doctemplatepath.
            newdocname = GetDocumentNameWExtFromPath(dt.Rows(i).Item("Path") & "")
            ' The source path is the Documents folder under TheDrive followed by the row's Path as
            ' stored.
            origdocpath = TheDrive & "\Documents\" & dt.Rows(i).Item("Path") & ""
            ' A failed copy is ignored and the template record is still created.
            Try
                CopyFile(origdocpath, spec.doctemplatepath & "\" & newdocname, False)
            Catch
            End Try

            ' Templates are matched by bare file name only, so two source templates with the same
            ' file name in different folders map to one record.
            sql = "SELECT DocTemplateUC FROM tblDocTemplates WHERE DocTemplatePath='" & Apostrophe(newdocname) & "'"
            newSRNetID = SqlGetDuplicateUCMSDE(sql)
            If newSRNetID = "" Then
                SRDocTemplate = New ZallaLix.clsDocTemplate()
                ' GetUC turns the category name from the join into the key of the matching
                ' category lookup row.
                SRDocTemplate.DocTemplateCategoryUC_FK = GetUC(eLogicalLookupTables.etblDocTemplateCategories, dt.Rows(i).Item("Category") & "")
                SRDocTemplate.DocTemplatePath = newdocname
                SRDocTemplate.DocTemplateDescription = dt.Rows(i).Item("Description") & ""
                SRDocTemplate.DocTemplateCreateDirectory = dt.Rows(i).Item("DirectoryToSave") & ""
                SRDocTemplate.DocTemplateCreateFileName = dt.Rows(i).Item("BasicFileNameToSave") & ""
                SRDocTemplate.DocTemplateCreateDescription = dt.Rows(i).Item("BasicDescriptionToSave") & ""

                ' Source flags are text and go through GetBooleanFromString before they are
                ' stored.
                SRDocTemplate.DocTemplateCreateAllowMoreThanOneCopy = GetBooleanFromString(dt.Rows(i).Item("AllowMoreThanOneCopy") & "")
                SRDocTemplate.DocTemplateCreateWarnIfAlreadyOneCopy = GetBooleanFromString(dt.Rows(i).Item("WarnIfAlreadyOneCopy") & "")
                SRDocTemplate.DocTemplateCreateUseCodes = GetBooleanFromString(dt.Rows(i).Item("UseCodes") & "")

                SRDocTemplate.DocTemplateCreateMergedLabelDocument = GetBooleanFromString(dt.Rows(i).Item("MergedLabelDocument") & "")

                SRDocTemplate.DocTemplateCreateNotesToUser = dt.Rows(i).Item("NotesToUser") & ""

                SRDocTemplate.DocTemplateDateTimeEntered = dt.Rows(i).Item("DateCreated") & ""

                If Val(dt.Rows(i).Item("UserUC") & "") <> 0 Then
                    SRDocTemplate.DocTemplateWhoEnteredUserLogin_FK = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & dt.Rows(i).Item("UserUC") & "")
                End If


                ' Imported templates are always stored as creatable files that are copied rather
                ' than linked, and are neither main company documents nor websites.
                SRDocTemplate.DocTemplateIsLinkToComputer = False
                SRDocTemplate.DocTemplateIsCreatable = True
                SRDocTemplate.DocTemplateIsMainCompanyDoc = False
                SRDocTemplate.DocTemplateIsWebsite = False


                ' Screen 1 attaches the template to the property table and 2 to the contact table;
                ' any other value, including a blank that Val makes 0, leaves the table key unset.
                Dim screentablename As Object = Val(dt.Rows(i).Item("Screen") & "")
                If screentablename = 1 Then
                    SRDocTemplate.DocTemplateTableUC_FK = eTables.ePropertyTable
                ElseIf screentablename = 2 Then
                    SRDocTemplate.DocTemplateTableUC_FK = eTables.eContactTable
                End If
                SRDocTemplate.DocTemplateDeleted = GetBooleanFromString(dt.Rows(i).Item("Deleted") & "")

                ' DocTemplateUC is read after the save in the same way as DocumentUC above.
                BLDocTemplate.SaveDocTemplate(SRDocTemplate)
                newSRNetID = SRDocTemplate.DocTemplateUC
            End If
            ' Written back for both matched and new templates so the source row is linked to its
            ' record.
            sql = "UPDATE DocTemplates SET SRNetID=" & newSRNetID & " WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
            ExecuteSQL(sql)

        Next

#End Region

#Region "Main Templates and Websites"
        '******Import MainDocsAndWebsites Import******
        sql = "SELECT * FROM MainDocsAndWebsites WHERE UniqueCode>0"
        ' Main documents and websites go into the same template table, with files read from the
        ' MainDocs subfolder.
        FillDataTable(sql)
        totalcount = dt.Rows.Count

        RaiseEvent BeginningImportSet(CType(totalcount, Integer), "Importing Main Documents and Websites " & "(" & currentstepnumber & " of " & totalnumbersteps & ")")

        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If

            count = i + 1
            RaiseEvent ProcessingImportSet(count, totalcount, "Importing Main Documents and Websites " & count & " of " & totalcount)

            ' Path is used whole as the stored name, unlike in the templates section, so a Path
            ' with a subfolder keeps it in both the copy target and the stored name.
            newdocname = dt.Rows(i).Item("Path") & ""
            origdocpath = TheDrive & "\Documents\MainDocs\" & dt.Rows(i).Item("Path") & ""
            Try
                CopyFile(origdocpath, spec.doctemplatepath & "\" & newdocname, False)
            Catch
            End Try


            ' The lookup shares tblDocTemplates with the templates section, so a main document
            ' with the same path as an imported template reuses that template's record.
            sql = "SELECT DocTemplateUC FROM tblDocTemplates WHERE DocTemplatePath='" & Apostrophe(newdocname) & "'"
            newSRNetID = SqlGetDuplicateUCMSDE(sql)
            If newSRNetID = "" Then
                SRDocTemplate = New ZallaLix.clsDocTemplate()
                SRDocTemplate.DocTemplateCategoryUC_FK = GetUC(eLogicalLookupTables.etblDocTemplateCategories, dt.Rows(i).Item("Category") & "")
                SRDocTemplate.DocTemplatePath = newdocname
                SRDocTemplate.DocTemplateDescription = dt.Rows(i).Item("Description") & ""

                ' This table supplies DateAdded rather than DateCreated, and no later update
                ' rewrites the date.
                SRDocTemplate.DocTemplateDateTimeEntered = dt.Rows(i).Item("DateAdded") & ""

                If Val(dt.Rows(i).Item("UserUC") & "") <> 0 Then
                    SRDocTemplate.DocTemplateWhoEnteredUserLogin_FK = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & dt.Rows(i).Item("UserUC") & "")
                End If

                ' Main documents are not creatable and are flagged as main company documents; only
                ' IsWebsite comes from the source row.
                SRDocTemplate.DocTemplateIsLinkToComputer = False
                SRDocTemplate.DocTemplateIsCreatable = False
                SRDocTemplate.DocTemplateIsMainCompanyDoc = True
                SRDocTemplate.DocTemplateIsWebsite = GetBooleanFromString(dt.Rows(i).Item("IsWebsite") & "")

                SRDocTemplate.DocTemplateDeleted = GetBooleanFromString(dt.Rows(i).Item("Deleted") & "")

                BLDocTemplate.SaveDocTemplate(SRDocTemplate)
                newSRNetID = SRDocTemplate.DocTemplateUC
            End If
            sql = "UPDATE MainDocsAndWebsites SET SRNetID=" & newSRNetID & " WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
            ExecuteSQL(sql)

        Next
#End Region

        ' Reached only when no section was cancelled; it releases the business-logic objects,
        ' calls DisposeObjects and then signals completion.
        BLDocTemplate = Nothing
        SRDocTemplate = Nothing
        BLDocument = Nothing
        SRDoc = Nothing
        DisposeObjects()
        RaiseEvent FinishedImportSet()
    End Sub
End Class
