' Reads the active worksheet through Excel automation row by row. ImportFromExcel turns each row
' into a saved contact, lead or property. ImportRentRollFromExcelIntoDataTable instead turns each
' row into a new row of a caller's DataTable, with lookup columns translated into keys.
' ImportFromExcel first copies the source into the backup folder under a free name and saves an
' import batch record, because every saved record takes that batch's key. At the end it stores the
' batch again with totals and status. Both methods clear the cancel flag first, raise
' InitializedProcess, ProcessedItem per row and FinishedImporting, and append a text log.
Imports ZallaLix

Partial Public Class SRBLExcel

#Region "IMPORT FUNCTIONS"

    ''' <summary>
    ''' Imports every used row of the active sheet into contacts, leads or properties for table t.
    ''' mappingdt must hold one row per sheet column, in column order, with a "TalneVio Field"
    ''' column; a blank field means unmapped. Returns True only when the log text is empty, so one
    ''' rejected row or skipped field makes it False even though other rows were saved.
    ''' </summary>
    Public Function ImportFromExcel(ByVal t As Global.FenriLio.Enums.eTables, ByVal duplicatesetting As eDuplicateSetting, ByVal quickaddsetting As eQuickAddSetting, ByVal unmappedfieldssetting As eUnmappedFieldsSetting, ByVal hascolumnheaders As Boolean, ByVal batchname As String, ByVal userloginname As String, ByVal pathtoexcelfile As String, ByVal mappingdt As DataTable, ByVal logpath As String, ByVal sourcefilebackuppath As String, Optional ByVal dtextrafields As DataTable = Nothing, Optional ByVal ImportAsLeads As Boolean = False, Optional ByVal ImportContactPrivate As Boolean = True, Optional ByVal contactowner As String = "", Optional ByVal propertytypeblanksetting As ePropertyTypeBlankSetting = ePropertyTypeBlankSetting.eUseDefault, Optional ByVal propertytypeunmatchedsetting As ePropertyTypeUnmatchedSetting = ePropertyTypeUnmatchedSetting.eImportWithQuickAdd, Optional ByVal ImportPropertyPrivate As Boolean = True, Optional ByVal salespersonuc As Long = 0, Optional ByVal mapuc As Long = 0, Optional ByVal userchoosesdocloc As Boolean = False) As Boolean


        ' The batch record is saved twice: once before any row so its key exists, and again after
        ' the rows with the counts and completion status.
        Dim ib As New clsImportBatch
        Dim ibbl As New SRBLImportBatch

        ' True only for eDoNotImport. In that case every contact and property is looked up for an
        ' existing duplicate before saving. With eImportAsNew no lookup is made at all.
        Dim warnonduplicate As Boolean
        ' Only rows with at least one non-blank cell are counted; an all-blank row is neither
        ' imported nor rejected.
        Dim numrecordsimported As Integer = 0
        Dim numrecordsrejected As Integer = 0

        Dim success As Boolean
        Dim importsucceeded As Boolean
        Dim paraminapp As String
        Dim blankrecord As Boolean
        Dim paramvalue As String

        ' Collects one log line per rejected row or skipped field. Its emptiness at the end
        ' decides both the return value and whether the log says SUCCESS!!.
        Dim formaterror As String

        Dim abbl As SRBLAddressBook
        Dim ac As clsAddressBook

        Dim ql As ZallaLix.clsLead
        Dim manlead As New SRBLLeads

        Dim anbl As New SRBLNotes
        Dim nt As clsNotes
        '''''''''''''''''''''

        'First set variable to cancel the processing to false
        ResetProcessing()

        If duplicatesetting = eDuplicateSetting.eDoNotImport Then
            warnonduplicate = True
        Else
            warnonduplicate = False
        End If

        'Work out the source file name and the log file path
        Dim targetfilename As String
        ' When the user chose the document location, the file is read in place and the log is
        ' named after the source file. Otherwise the source is copied into sourcefilebackuppath
        ' and the log is named after that copy.
        If userchoosesdocloc Then
            targetfilename = pathtoexcelfile
            logpath = logpath & "\" & FenriLio.Functions.Document.GetDocumentNameWExtFromPath(pathtoexcelfile) & ".import.log.txt"
        Else
            targetfilename = FenriLio.Functions.Document.GetDocumentNameWExtFromPath(pathtoexcelfile)

            'Make sure the filename in the copy to location does not exist yet
            Dim copyfileto As String
            Dim frompath As String = FenriLio.Functions.Document.GetDirFromFullPath(pathtoexcelfile)
            ' When the backup folder is the source folder, the original file name is kept
            ' unchanged.
            If sourcefilebackuppath <> frompath Then
                ' Splits at the first dot, so "book.data.xlsx" yields the name "book" and the
                ' extension "data.xlsx".
                Dim pos As Integer = InStr(targetfilename, ".")
                Dim extension As String = Mid(targetfilename, pos + 1, Len(targetfilename) - pos + 1)
                targetfilename = Mid(targetfilename, 1, pos - 1)
                Dim ver As Integer = 0
                ' Adds a numeric suffix until the name is free. If "book.xlsx" and "book-1.xlsx"
                ' already exist in the backup folder, ver ends at 2 and the copy is named
                ' "book-2.xlsx".
                Do While FenriLio.Functions.Document.FileExists(sourcefilebackuppath & "\" & targetfilename & IIf(ver = 0, "", "-" & ver) & "." & extension)
                    ver = ver + 1
                Loop
                targetfilename = targetfilename & IIf(ver = 0, "", "-" & ver) & "." & extension
            End If
            copyfileto = sourcefilebackuppath & "\" & targetfilename
            logpath = logpath & "\" & targetfilename & ".import.log.txt"
            ' Skips copying when the computed target is the source itself.
            If pathtoexcelfile <> copyfileto Then
                FenriLio.Functions.Document.CopyFile(pathtoexcelfile, copyfileto, False)
            End If
        End If

        '''''''BEGIN CACHE BATCH UFAE'''''''
        ib.ImportBatchName = batchname
        ib.ImportBatchDuplicateSetting = duplicatesetting
        ib.ImportBatchQuickAddSetting = quickaddsetting
        ib.ImportBatchSourceFileName = targetfilename
        ' Contacts imported as leads are recorded against the leads table; every other table is
        ' recorded as passed in.
        ib.ImportBatchTableUC_FK = IIf(t = FenriLio.Enums.eTables.eContactTable, IIf(ImportAsLeads = True, FenriLio.Enums.eTables.eLeadsTable, t), t)
        ib.ImportBatchImportDateTime = Format(Date.Now, "M/d/yyyy h:mm:ss tt")
        ib.ImportBatchImportUserLogin_FK = userloginname
        ib.ImportBatchExcelImportMapUC_FK = mapuc
        ' Saved before any row is read, so ib.ImportBatchUC can be stamped on each saved record;
        ' UndoImportBatch later finds and deletes records by that key.
        ibbl.SaveImportBatch(ib)
        '''''''END CACHE BATCH UFAE'''''''


        'Create the Excel object
        Dim XL As Object = SRBusinessLogic.[Global].Functions.Misc.CreateTheObject("Excel.Application", "localhost")
        ' The Finally block closes the workbooks and quits Excel even when a row throws. The
        ' exception still propagates, so the batch totals and the log below are not written in
        ' that case.
        Try
        XL.Workbooks.Open(pathtoexcelfile, , False)

        Dim r As Integer
        Dim c As Integer
        Dim strface As String
        Dim dbcolname As String
        Dim targetfield As String
        Dim NumRows As Integer
        Dim NumCols As Integer
        Dim loopstart As Integer
        Dim currentcolindex As Integer

        numrecordsimported = 0
        numrecordsrejected = 0

        ' With headers, row 1 only names the columns, so data starts at row 2 and every count
        ' subtracts loopstart-1. For example, 101 used rows with headers give 100 records.
        If hascolumnheaders Then
            loopstart = 2
        Else
            loopstart = 1
        End If

        ' Cells are addressed by absolute letters starting at A1, so the counts taken from this
        ' range line up with sheet addresses only when the data begins at A1.
        Dim spreadsheetrange As Object = FenriLio.Functions.Misc.GetExcelRealUsedRange(XL.ActiveSheet)

        NumRows = spreadsheetrange.rows.count
        NumCols = spreadsheetrange.columns.count

        'Do start with whatever the table type is
        Select Case t
            ' Only the contact and property tables are handled. For any other table no rows are
            ' read, the batch is saved with zero counts, and the method returns True.
            Case FenriLio.Enums.eTables.eContactTable
                abbl = New SRBLAddressBook

                RaiseEvent InitializedProcess(NumRows - (loopstart - 1), IIf(ImportAsLeads, "Importing Leads...", "Importing Contacts..."))

                ' Each row builds a fresh contact, and success and blankrecord are reset per row.
                For r = loopstart To NumRows
                    ac = New clsAddressBookIndividual
                    success = True
                    blankrecord = True
                    For c = 1 To CInt(NumCols)
                        ' Turns the 1-based column number into its sheet letters, e.g. 1 gives A
                        ' and 27 gives AA.
                        strface = GetExcelColNum(c)

                        'get the name of the imported field
                        If hascolumnheaders Then
                            ' The header text, or the bare column letter when there are no
                            ' headers, labels the value in notes, in custom attributes and in log
                            ' lines.
                            dbcolname = XL.Range(strface & "1").text & ""
                        Else
                            dbcolname = strface
                        End If

                        'figure out which corresponding value to read in, then do so
                        currentcolindex = c - 1

                        ' .text returns the displayed text of the cell, so a formatted cell such
                        ' as "$1,200.00" reaches the field filler in that form.
                        paramvalue = Trim(XL.Range(strface & CStr(r)).text & "")

                        ' A blank cell skips mapping entirely, so it never overwrites a value or
                        ' fails a row.
                        If paramvalue = "" Then
                            GoTo skipthis
                        Else
                            blankrecord = False
                        End If

                        If currentcolindex = -1 Then
                            targetfield = ""
                        Else
                            ' Mapping row c-1 describes sheet column c, so mappingdt must have at
                            ' least NumCols rows, in sheet column order.
                            targetfield = mappingdt.Rows(currentcolindex)("TalneVio Field") & ""
                        End If

                        If targetfield = "" Then
                            ' An unmapped non-blank cell is appended to the notes as "Header:
                            ' value", stored as a custom attribute keyed by the header, or
                            ' dropped, depending on unmappedfieldssetting.
                            Select Case unmappedfieldssetting
                                Case eUnmappedFieldsSetting.eImportToNotes
                                    ac.Notes = ac.Notes & IIf(ac.Notes = "", "", vbCrLf) & dbcolname & ": " & paramvalue
                                Case eUnmappedFieldsSetting.eImportAsCustomFields
                                    ie.FillCustomAttributeValue(FenriLio.Enums.eTables.eContactTable, ac.CustomAttributeCollection, dbcolname, paramvalue)
                                Case eUnmappedFieldsSetting.eDoNotImport
                            End Select
                        Else
                            ' A False result rejects the whole row, and paraminapp may carry the
                            ' reason into the log. The first failing column ends the column loop,
                            ' so dbcolname and paramvalue still name that column when the
                            ' rejection is logged.
                            success = ie.FillContactField(ac, targetfield, paramvalue, userloginname, quickaddsetting, paraminapp)
                            If success = False Then Exit For
                        End If

skipthis:
                    Next

                    If blankrecord = False Then

                        If success = True Then

                            ' Extra fields are fixed values applied to every accepted row after
                            ' the sheet columns. Their fill results are not checked, so they can
                            ' never reject a row.
                            If Not dtextrafields Is Nothing Then
                                If dtextrafields.Rows.Count > 0 Then
                                    For c = 0 To dtextrafields.Rows.Count - 1
                                        'careful with this one, not set up to be mapped to NOTES
                                        If Not (dtextrafields.Rows(c)("TalneVio Field") & "" = "") And Not (dtextrafields.Rows(c)("Value") & "" = "") Then
                                            ie.FillContactField(ac, dtextrafields.Rows(c)("TalneVio Field") & "", dtextrafields.Rows(c)("Value") & "", userloginname, quickaddsetting, paraminapp)
                                        End If
                                    Next
                                End If
                            End If

                            'make sure this individual has the most correct file as name assigned before we import them
                            'done because someone may have decided to put the full name in a field and import...or just an FYI that there are multiple possibilities
                            If ConfirmContactFileAs(ac) Then
                                'If it is a duplicate and the setting says not to import duplicates, do not import it
                                If warnonduplicate = False OrElse abbl.GetABookDuplicate(ac) = 0 Then

                                    ''''''''''''''''PLACE ALL ENTRY DEFAULTS HERE'''''''
                                    'Leads get the starting lead status, everything else defaults to status 22 when none was mapped
                                    If ImportAsLeads Then
                                        ' Leads start at GetStartingLeadStatus. Other contacts
                                        ' keep a mapped status, and Val turns a blank or
                                        ' non-numeric status into 0, which triggers the default.
                                        ac.StatusUC_FK = manlead.GetStartingLeadStatus()
                                    Else
                                        If Val(ac.StatusUC_FK) = 0 Then 'this is for user mapped imports
                                            ac.StatusUC_FK = 22
                                        End If
                                    End If
                                    ac.DateTimeEntered = Format(Date.Now, "M/d/yyyy h:mm:ss tt")
                                    ' The batch key on the contact is what lets UndoImportBatch
                                    ' find and delete it.
                                    ac.ABookImportBatchUC_FK = ib.ImportBatchUC
                                    ac.IsPrivate = ImportContactPrivate
                                    ac.OwnerID = contactowner
                                    ' SaveContactInfo returns the new contact's key. A lead row is
                                    ' created only when that key is positive, and it links the
                                    ' lead to the contact as unassigned.
                                    Dim ContactUniqueCode As Integer = abbl.SaveContactInfo(userloginname, ac)


                                    If ContactUniqueCode > 0 And ImportAsLeads Then
                                        ql = New ZallaLix.clsLead
                                        ql.LeadABookUC_FK = ContactUniqueCode
                                        ql.LeadAssignmentStatusUC = FenriLio.Enums.eLeadAssignmentStatuses.eUnassigned
                                        manlead.SaveLead(ql)
                                        ql = Nothing
                                    End If
                                    '''''''''''''''''''''''''''''''''''''''''''''''''

                                    ac = Nothing

                                    ''''''''''''''''''
                                    If Err.Number <> 0 Then
                                        ' When the Err object holds an error number, the row is
                                        ' logged with the last column seen and counted as
                                        ' rejected. The error is then cleared so it does not carry
                                        ' into later rows.
                                        formaterror = formaterror & vbCrLf & "Error at Column: " & dbcolname & " and Row: " & r & ", Attempted Value=" & paramvalue & ", Invalid Entry! Record not imported"
                                        numrecordsrejected = numrecordsrejected + 1

                                        'reset the errors
                                        Err.Clear()
                                    Else
                                        numrecordsimported = numrecordsimported + 1
                                    End If

                                Else
                                    formaterror = formaterror & vbCrLf & "Duplicate Record Found on Row: " & r & " -- Record not imported"
                                    numrecordsrejected = numrecordsrejected + 1
                                End If
                            Else
                                formaterror = formaterror & vbCrLf & "Invalid Record Found on Row: " & r & " -- No file as, first, last or company name -- Record not imported"
                                numrecordsrejected = numrecordsrejected + 1
                            End If

                        Else
                            ' paraminapp holds the filler's reason for rejecting this row, if it
                            ' gave one.
                            formaterror = formaterror & vbCrLf & "Error at Column: " & dbcolname & " and Row: " & r & ", Attempted Value=" & paramvalue & "," & paraminapp & " Record not imported"
                            numrecordsrejected = numrecordsrejected + 1
                        End If
                    End If


                    ' Raised once per row, blank rows included, with positions relative to the
                    ' first data row; with headers, sheet row 2 reports 1.
                    RaiseEvent ProcessedItem(r - (loopstart - 1), NumRows - (loopstart - 1), "Importing " & IIf(ImportAsLeads, "Lead ", "Contact ") & (r - (loopstart - 1)) & " of " & NumRows - (loopstart - 1) & "...")


                    ' Cancel is checked only after a row is fully handled. Rows already saved
                    ' remain, and the batch is later marked incomplete.
                    If CancelProcess Then Exit For

                Next
            Case FenriLio.Enums.eTables.ePropertyTable
                Dim pbl As SRBLProperty = New SRBLProperty
                Dim prop As clsProperty
                Dim maincontact As clsAddressBook
                Dim owningentity As clsAddressBook
                Dim collectivecontact As clsAddressBookCollection
                Dim prscol As clsPropertyRelatedSalespeople
                abbl = New SRBLAddressBook


                RaiseEvent InitializedProcess(NumRows - (loopstart - 1), "Importing Properties...")


                For r = loopstart To NumRows
                    ' Each row fills four targets at once through FillPropertyField: the property,
                    ' its main contact, its owning entity and a collection of related contacts.
                    prop = New clsProperty
                    maincontact = New clsAddressBookIndividual
                    collectivecontact = New clsAddressBookCollection
                    owningentity = New clsAddressBookIndividual
                    ' paraminapp is cleared per row here and again after each field warning, so
                    ' each message is logged only once.
                    paraminapp = ""
                    success = True

                    blankrecord = True
                    For c = 1 To CInt(NumCols)
                        strface = GetExcelColNum(c)

                        'get the name of the imported field
                        If hascolumnheaders Then
                            dbcolname = XL.Range(strface & "1").text & ""
                        Else
                            dbcolname = strface
                        End If

                        'figure out which corresponding value to read in, then do so
                        currentcolindex = c - 1
                        paramvalue = Trim(XL.Range(strface & CStr(r)).text & "")

                        If paramvalue = "" Then
                            GoTo skipthis2
                        Else
                            blankrecord = False
                        End If

                        If currentcolindex = -1 Then
                            targetfield = ""
                        Else
                            targetfield = mappingdt.Rows(currentcolindex)("TalneVio Field") & ""
                        End If

                        If targetfield = "" Then
                            Select Case unmappedfieldssetting
                                Case eUnmappedFieldsSetting.eImportToNotes
                                    prop.PropertyComments = prop.PropertyComments & IIf(prop.PropertyComments = "", "", vbCrLf) & dbcolname & ": " & paramvalue
                                Case eUnmappedFieldsSetting.eImportAsCustomFields
                                    ie.FillCustomAttributeValue(FenriLio.Enums.eTables.ePropertyTable, prop.CustomAttributeCollection, dbcolname, paramvalue)
                                Case eUnmappedFieldsSetting.eDoNotImport

                            End Select
                        Else
                            ' Only the property type field uses propertytypeunmatchedsetting in
                            ' place of quickaddsetting; the comparison ignores case.
                            success = ie.FillPropertyField(prop, maincontact, owningentity, collectivecontact, targetfield, paramvalue, userloginname, IIf(LCase(targetfield) = "property type", propertytypeunmatchedsetting, quickaddsetting), paraminapp)
                            If success = False Then Exit For

                            ' A message with success still True is a field-level warning. It is
                            ' logged as "Field not imported" and the row goes on.
                            If paraminapp <> "" Then
                                'add the column error to the list
                                formaterror = formaterror & vbCrLf & "Error at Column: " & dbcolname & " and Row: " & r & ", Attempted Value=" & paramvalue & "," & paraminapp & " Field not imported"
                                paraminapp = ""
                            End If
                        End If

skipthis2:
                    Next

                    If blankrecord = False Then

                        ' A blank or non-numeric classification rejects the row only when the
                        ' blank setting is eDoNotImport. With eUseDefault the row continues, and
                        ' an extra "property type" field may still fill it below.
                        If success = True And Val(prop.PropertyClassificationUC_FK) = 0 And propertytypeblanksetting = ePropertyTypeBlankSetting.eDoNotImport Then
                            success = False
                            paraminapp = "blank entry not importable"
                        End If
                        If success = True Then

                            If Not dtextrafields Is Nothing Then
                                If dtextrafields.Rows.Count > 0 Then
                                    For c = 0 To dtextrafields.Rows.Count - 1
                                        'careful with this one, not set up to be mapped to NOTES
                                        If Not (dtextrafields.Rows(c)("TalneVio Field") & "" = "") And Not (dtextrafields.Rows(c)("Value") & "" = "") Then
                                            ' An extra "property type" value is applied only when
                                            ' the sheet left the classification empty, so a mapped
                                            ' type wins. Every other extra field is applied
                                            ' unconditionally.
                                            If Not (LCase(dtextrafields.Rows(c)("TalneVio Field") & "") = "property type") Or Val(prop.PropertyClassificationUC_FK & "") = 0 Then
                                                ie.FillPropertyField(prop, maincontact, owningentity, collectivecontact, dtextrafields.Rows(c)("TalneVio Field") & "", dtextrafields.Rows(c)("Value") & "", userloginname, IIf(LCase(dtextrafields.Rows(c)("TalneVio Field") & "") = "property type", propertytypeunmatchedsetting, quickaddsetting), paraminapp)
                                            End If
                                        End If
                                    Next
                                End If
                            End If

                            'make sure this property has the most correct file as name assigned before we import it
                            If ConfirmPropertyFileAs(prop) Then
                                ' Holds the key of an existing duplicate contact, or 0 meaning a
                                ' new contact is saved. It is reused in turn for the main contact,
                                ' the owning entity and each related contact.
                                Dim basicid As Integer

                                'If it is a duplicate and the setting says not to import duplicates, do not import it
                                If warnonduplicate = False OrElse pbl.GetPropertyDuplicate(prop) = 0 Then
                                    ConfirmContactFileAs(maincontact)
                                    ' A contact still without a file-as after ConfirmContactFileAs
                                    ' is neither saved nor linked to the property.
                                    If maincontact.FileAs <> "" Then
                                        If warnonduplicate Then
                                            ' When duplicates are not to be imported, an existing
                                            ' matching contact is linked instead of a new one
                                            ' being created. Otherwise a new contact is always
                                            ' saved.
                                            basicid = abbl.GetABookDuplicate(maincontact)
                                        Else
                                            basicid = 0
                                        End If

                                        If basicid = 0 Then
                                            If Val(maincontact.StatusUC_FK) = 0 Then
                                                maincontact.StatusUC_FK = 22
                                            End If
                                            maincontact.DateTimeEntered = Format(Date.Now, "M/d/yyyy h:mm:ss tt")
                                            maincontact.ABookImportBatchUC_FK = ib.ImportBatchUC
                                            maincontact.IsPrivate = ImportContactPrivate
                                            maincontact.OwnerID = contactowner
                                            abbl.SaveContactInfo(userloginname, maincontact)
                                            ' The link is read from the contact's UniqueCode after
                                            ' saving, not from SaveContactInfo's return value.
                                            prop.PropertyMainContactABookUC_FK = maincontact.UniqueCode
                                        Else
                                            prop.PropertyMainContactABookUC_FK = basicid
                                        End If
                                    End If

                                    ConfirmContactFileAs(owningentity)
                                    If owningentity.FileAs <> "" Then
                                        If warnonduplicate Then
                                            basicid = abbl.GetABookDuplicate(owningentity)
                                        Else
                                            basicid = 0
                                        End If

                                        If basicid = 0 Then
                                            If Val(owningentity.StatusUC_FK) = 0 Then
                                                owningentity.StatusUC_FK = 22
                                            End If
                                            owningentity.DateTimeEntered = Format(Date.Now, "M/d/yyyy h:mm:ss tt")
                                            owningentity.ABookImportBatchUC_FK = ib.ImportBatchUC
                                            owningentity.IsPrivate = ImportContactPrivate
                                            owningentity.OwnerID = contactowner
                                            'When we import owning entities, to make life easier on the user, assign the entity as an AGENT too becuz it should be one
                                            Dim defaultrelatedtypeforthistype As String = SRBusinessLogic.[Global].Functions.Misc.GetDefaultEntryTypeUCOnClassType(FenriLio.Enums.eABookClassTypes.eSalesperson)
                                            'Don't add it if there is no default entry type set at admin>entry types
                                            If defaultrelatedtypeforthistype <> "" Then
                                                ' RelatedEntryTypes is a comma-separated list. An
                                                ' empty list becomes just the default code; a
                                                ' non-empty one gets the code appended after a
                                                ' comma.
                                                owningentity.RelatedEntryTypes = owningentity.RelatedEntryTypes & IIf(owningentity.RelatedEntryTypes = "", "", ",") & defaultrelatedtypeforthistype
                                            End If
                                            abbl.SaveContactInfo(userloginname, owningentity)
                                            prop.PropertyOwningEntityABookUC_FK = owningentity.UniqueCode
                                        Else
                                            prop.PropertyOwningEntityABookUC_FK = basicid
                                        End If
                                    End If

                                    ' Each named related contact becomes a clsRelatedContact on
                                    ' the property. The sheet's role text becomes the link
                                    ' description whether the contact is new or a duplicate.
                                    For c = 0 To collectivecontact.Count - 1

                                        'make sure this individual has the most correct file as name assigned before we import them
                                        'done because someone may have decided to put the full name in a field and import...or just an FYI that there are multiple possibilities
                                        ConfirmContactFileAs(collectivecontact(c))
                                        If collectivecontact(c).FileAs <> "" Then
                                            If warnonduplicate Then
                                                basicid = abbl.GetABookDuplicate(collectivecontact(c))
                                            Else
                                                basicid = 0
                                            End If

                                            Dim rc As New clsRelatedContact
                                            If basicid = 0 Then
                                                If Val(collectivecontact(c).StatusUC_FK) = 0 Then
                                                    collectivecontact(c).StatusUC_FK = 22
                                                End If
                                                collectivecontact(c).DateTimeEntered = Format(Date.Now, "M/d/yyyy h:mm:ss tt")
                                                collectivecontact(c).ABookImportBatchUC_FK = ib.ImportBatchUC
                                                ' PropRole carries the relationship description
                                                ' from the sheet. It is copied to the link and then
                                                ' cleared on the contact.
                                                rc.ContactDescription = collectivecontact(c).PropRole
                                                collectivecontact(c).PropRole = ""
                                                collectivecontact(c).IsPrivate = ImportContactPrivate
                                                collectivecontact(c).OwnerID = contactowner
                                                abbl.SaveContactInfo(userloginname, collectivecontact(c))
                                                rc.ContactUniqueCode = collectivecontact(c).UniqueCode
                                            Else
                                                ' An existing duplicate is linked without being
                                                ' saved, so its PropRole is read but left as it is.
                                                rc.ContactUniqueCode = basicid
                                                rc.ContactDescription = collectivecontact(c).PropRole
                                            End If
                                            prop.RelatedContactCollection.Add(rc)
                                        End If
                                    Next

                                    ''''''''''''''''''''

                                    'Fill any necessary defaults
                                    If prop.PropertyFinancial.PropertyFinancialsEffectiveGrossIncome = "" Then
                                        ' Blank financial fields are marked "CALCULATED". A given
                                        ' purchase price makes the cap rate calculated, and a
                                        ' given loan amount with a blank LTV makes LTV calculated.
                                        prop.PropertyFinancial.PropertyFinancialsEffectiveGrossIncome = "CALCULATED"
                                    End If
                                    If prop.PropertyFinancial.PropertyFinancialsTotalExpenses = "" Then
                                        prop.PropertyFinancial.PropertyFinancialsTotalExpenses = "CALCULATED"
                                    End If

                                    If prop.PropertyFinancial.PropertyFinancialsPurchasePrice = "" Then
                                        prop.PropertyFinancial.PropertyFinancialsPurchasePrice = "CALCULATED"
                                    Else
                                        prop.PropertyFinancial.PropertyFinancialsCapRate = "CALCULATED"
                                    End If

                                    If prop.PropertyFinancial.PropertyFinancialsLoanAmount = "" Then
                                        prop.PropertyFinancial.PropertyFinancialsLoanAmount = "CALCULATED"
                                    ElseIf prop.PropertyFinancial.PropertyFinancialsLTV = "" Then
                                        prop.PropertyFinancial.PropertyFinancialsLTV = "CALCULATED"
                                    End If

                                    ' Any income part overrides an imported gross income. For
                                    ' example, rental income 50000 together with an imported gross
                                    ' income of 48000 leaves the gross income as CALCULATED.
                                    If prop.PropertyFinancial.PropertyFinancialsOtherIncome <> "" Or prop.PropertyFinancial.PropertyFinancialsRentalIncome <> "" Then
                                        prop.PropertyFinancial.PropertyFinancialsEffectiveGrossIncome = "CALCULATED"
                                    End If

                                    ' Runs after the loan and LTV defaults above and overrides
                                    ' them. Among down payment, LTV and loan amount, the first one
                                    ' holding a real value (not blank and not CALCULATED) is kept,
                                    ' and the other two become CALCULATED. For example, down
                                    ' payment 100000 with LTV 80 keeps the down payment and marks
                                    ' LTV and loan amount CALCULATED.
                                    If prop.PropertyFinancial.PropertyFinancialsDownPayment <> "" And prop.PropertyFinancial.PropertyFinancialsDownPayment <> "CALCULATED" Then
                                        prop.PropertyFinancial.PropertyFinancialsLTV = "CALCULATED"
                                        prop.PropertyFinancial.PropertyFinancialsLoanAmount = "CALCULATED"
                                    ElseIf prop.PropertyFinancial.PropertyFinancialsLTV <> "" And prop.PropertyFinancial.PropertyFinancialsLTV <> "CALCULATED" Then
                                        prop.PropertyFinancial.PropertyFinancialsDownPayment = "CALCULATED"
                                        prop.PropertyFinancial.PropertyFinancialsLoanAmount = "CALCULATED"
                                    ElseIf prop.PropertyFinancial.PropertyFinancialsLoanAmount <> "" And prop.PropertyFinancial.PropertyFinancialsLoanAmount <> "CALCULATED" Then
                                        prop.PropertyFinancial.PropertyFinancialsDownPayment = "CALCULATED"
                                        prop.PropertyFinancial.PropertyFinancialsLTV = "CALCULATED"
                                    End If

                                    ''''''''''''''''''''
                                    prop.PropertyFinancial.MarkToSave = True
                                    ' Imported properties are always saved as top-level buildings
                                    ' with no parent or child counts.
                                    prop.PropertyParentCount = "0"
                                    prop.PropertyChildCount = "0"
                                    prop.PropertyTypeUC_FK = CInt(FenriLio.Enums.ePropertyTypes.eBuilding) & ""
                                    prop.PropertyDateTimeEntered = Format(Date.Now, "M/d/yyyy h:mm:ss tt")
                                    prop.PropertyWhoEnteredUserLogin_FK = userloginname
                                    prop.PropertyImportBatchUC_FK = ib.ImportBatchUC
                                    prop.PropertyPrivate = ImportPropertyPrivate

                                    'insert the default relationship entry
                                    'this is done differently than the agent version, here we know for sure there will be one and it will be an agent
                                    If salespersonuc <> 0 Then
                                        ' A salespersonuc of 0 means no salesperson link is added.
                                        prscol = New clsPropertyRelatedSalespeople
                                        prscol.PropertyRelatedSalespeopleABookUC_FK = salespersonuc
                                        prop.PropertyRelatedSalespeopleCollection.Add(prscol)
                                    End If


                                    '''''''''''''''''''''''

                                    Dim holdpropertycomments As String
                                    ' Comments gathered from notes columns and unmapped cells are
                                    ' held back, and the property is saved without them. They are
                                    ' then stored as a separate note keyed to the property.
                                    holdpropertycomments = prop.PropertyComments
                                    prop.PropertyComments = ""
                                    pbl.SaveProperty(prop, False)

                                    If holdpropertycomments <> "" Then
                                        'STICK THE NOTES INTO THE OTHER TABLE
                                        nt = New ZallaLix.clsNotes
                                        nt.NoteTableUC_FK = FenriLio.Enums.eTables.ePropertyTable
                                        ' PropertyUC is read after SaveProperty, so the note can
                                        ' only be built once the property is saved.
                                        nt.NoteRecordUC_FK = prop.PropertyUC
                                        nt.NoteWhoEnteredUserLogin_FK = prop.PropertyWhoEnteredUserLogin_FK
                                        nt.NoteDateTimeEntered = prop.PropertyDateTimeEntered
                                        nt.Note = holdpropertycomments
                                        anbl = New SRBLNotes
                                        anbl.SaveNote(nt, nt.NoteWhoEnteredUserLogin_FK)

                                        nt.NoteDateTimeEntered = prop.PropertyDateTimeEntered
                                        anbl.SaveNote(nt, nt.NoteWhoEnteredUserLogin_FK)

                                        '''''''''''''''''''
                                    End If

                                    prop = Nothing

                                    ' Same Err handling as the contact branch, except the error is
                                    ' not cleared here.
                                    If Err.Number <> 0 Then
                                        formaterror = formaterror & vbCrLf & "Error at Column: " & dbcolname & " and Row: " & r & ", Attempted Value=" & paramvalue & ", Invalid Entry! Record not imported"
                                        numrecordsrejected = numrecordsrejected + 1
                                    Else
                                        numrecordsimported = numrecordsimported + 1
                                    End If
                                Else
                                    formaterror = formaterror & vbCrLf & "Duplicate Record Found on Row: " & r & " -- Record not imported"
                                    numrecordsrejected = numrecordsrejected + 1
                                End If
                            Else
                                formaterror = formaterror & vbCrLf & "Invalid Record Found on Row: " & r & " -- No file as or address -- Record not imported"
                                numrecordsrejected = numrecordsrejected + 1
                            End If
                        Else
                            formaterror = formaterror & vbCrLf & "Error at Column: " & dbcolname & " and Row: " & r & ", Attempted Value=" & paramvalue & "," & paraminapp & " Record not imported"
                            numrecordsrejected = numrecordsrejected + 1
                        End If
                    End If


                    RaiseEvent ProcessedItem(r - (loopstart - 1), NumRows - (loopstart - 1), "Importing Property " & r - (loopstart - 1) & " of " & NumRows - (loopstart - 1) & "...")


                    If CancelProcess Then Exit For

                Next

        End Select

        Finally
        XL.Workbooks.Close()
        XL.Quit()
        End Try
        XL = Nothing


        'Update the batch job totals 
        ib.ImportBatchNumRecordsImported = numrecordsimported
        ib.ImportBatchNumRecordsRejected = numrecordsrejected
        '''''''''''''BEGIN COMMIT BATCH TO DB'''''''''''''
        If CancelProcess Then
            ' A cancelled run keeps whatever it saved but marks the batch incomplete, and the
            ' totals cover only the rows handled before the cancel.
            ib.ImportBatchCompletionStatus = SRBusinessLogic.SRBLExcel.eBatchImportStatus.eImportIncomplete
        Else
            ib.ImportBatchCompletionStatus = SRBusinessLogic.SRBLExcel.eBatchImportStatus.eImportComplete
        End If
        ibbl.SaveImportBatch(ib)
        '''''''''''''END COMMIT BATCH TO DB'''''''''''''


        'If the formaterror is blank then it was SUCCESS
        If formaterror = "" Then
            ' importsucceeded starts False. Any logged line, even a field warning on a saved row,
            ' makes the method return False.
            importsucceeded = True
        End If

        ' The log consists of a header with the table, the source path and the time, then either
        ' SUCCESS!! or the collected lines, then the imported and rejected counts.
        formaterror = "Import From Excel To " & SRBusinessLogic.SRBLImportExportBase.GetTableName(t) & " Table From '" & pathtoexcelfile & "' Has Been Attempted on " & Format(Date.Now, "M/d/yyyy h:mm tt") & vbCrLf & "----------------------------------------------------------------------------------" & vbCrLf & IIf(formaterror = "", "SUCCESS!!", formaterror) & vbCrLf & vbCrLf & "**********" & vbCrLf & "# RECORDS IMPORTED: " & numrecordsimported & "      # RECORDS REJECTED: " & numrecordsrejected & vbCrLf & "**********" & vbCrLf

        ' Write out the errors that happened during the write S/SAVEFILE
        FenriLio.Functions.Files.SaveTextToFile(formaterror, logpath, "", True)
        ' FinishedImporting reports the same result and counts as the return value, plus the final
        ' log path.
        RaiseEvent FinishedImporting(importsucceeded, numrecordsimported, numrecordsrejected, logpath)

        Return importsucceeded
    End Function

    ''' <summary>
    ''' Fills new rows of dt from the sheet instead of saving records; each mapped field name must
    ''' be a column of dt. Lookup columns are matched against Value/Display tables and replaced by
    ''' their keys, and unknown tenants are quick-added as contacts. DidTenantQuickAdd is only ever
    ''' set to True here, so its starting value comes from the caller.
    ''' </summary>
    Public Function ImportRentRollFromExcelIntoDataTable(ByVal dt As DataTable, ByVal unmappedfieldssetting As eUnmappedFieldsSetting, ByVal hascolumnheaders As Boolean, ByVal pathtoexcelfile As String, ByVal mappingdt As DataTable, ByVal logpath As String, ByVal tenantdt As DataTable, ByRef DidTenantQuickAdd As Boolean, ByVal userloginname As String, ByVal idsforallcontactlists As String, ByVal usercontactuc As Long, ByVal ts As clsAdmin.clsTeamSettings, ByVal teamucs As String) As Boolean
        Dim i As Integer
        Dim c As Integer
        Dim r As Integer
        Dim numrecordsimported As Integer
        Dim numrecordsrejected As Integer
        Dim success As Boolean
        Dim importsucceeded As Boolean
        Dim formaterror As String
        Dim storecommentstring As String
        Dim strface As String
        Dim dbcolname As String
        Dim targetfield As String
        Dim paramvalue As String
        Dim strcompare As String
        Dim pathdomain As String
        '''''''''''''''''''''

        'First set variable to cancel the processing to false
        ResetProcessing()

        'create a space type datatable from the database space list
        Dim sqlcmd As String = "SELECT PropSpaceTypeUC as Value, PropSpaceType as Display FROM tblPropSpaceType"
        ' Each lookup table pairs a key (Value) with display text (Display). Sheet text is matched
        ' against Display and replaced by the Value of the matching row.
        Dim spacedt As DataTable = SRBusinessLogic.[Global].Functions.Misc.GetDataTable(sqlcmd)
        'create a unit type datatable
        sqlcmd = "SELECT PropertyClassificationUC as Value, PropertyClassificationType as Display FROM tblPropertyclassification WHERE PropertyClassificationIsUnit = 1"
        Dim unittypedt As DataTable = SRBusinessLogic.[Global].Functions.Misc.GetDataTable(sqlcmd)

        'work out the log file path
        pathdomain = FenriLio.Functions.Document.GetDirFromFullPath(pathtoexcelfile)
        ' This path makes no backup copy; the log is named after the source file.
        logpath = logpath & "\" & FenriLio.Functions.Document.GetDocumentNameWExtFromPath(pathtoexcelfile) & ".import.log.txt"


        'Create the Excel object
        Dim XL As Object = SRBusinessLogic.[Global].Functions.Misc.CreateTheObject("Excel.Application", "localhost")
        Try
        XL.Workbooks.Open(pathtoexcelfile, , False)


        Dim loopstart As Integer

        numrecordsimported = 0
        numrecordsrejected = 0

        If hascolumnheaders Then
            loopstart = 2
        Else
            loopstart = 1
        End If


        Dim spreadsheetrange As Object = FenriLio.Functions.Misc.GetExcelRealUsedRange(XL.ActiveSheet)

        Dim NumRows As Integer = spreadsheetrange.rows.count
        Dim NumCols As Integer = spreadsheetrange.columns.count


        RaiseEvent InitializedProcess(NumRows - (loopstart - 1), "Importing Records...")

        ' Unlike ImportFromExcel there is no blank-row check, so every row without an Err error is
        ' added to dt, even one whose cells are all blank.
        For r = loopstart To NumRows

            success = True
            storecommentstring = ""
            ' The new row joins dt only after all its columns are filled. The duplicate unit check
            ' therefore sees earlier rows but not this one.
            Dim nr As DataRow = dt.NewRow()



            For c = 1 To CInt(NumCols)
                strface = GetExcelColNum(c)

                'get the name of the imported field
                If hascolumnheaders Then
                    dbcolname = XL.Range(strface & "1").text & ""
                Else
                    dbcolname = strface
                End If

                'figure out which corresponding value to read in, then do so
                i = c - 1
                paramvalue = Trim(XL.Range(strface & CStr(r)).text & "")

                If paramvalue = "" Then
                    GoTo skipthis2
                End If

                If i <> -1 Then
                    targetfield = mappingdt.Rows(i)("TalneVio Field") & ""
                Else
                    targetfield = ""
                End If


                'Translate the values in some columns into SQL values, etc.
                If targetfield <> "" Then

                    Select Case targetfield
                        Case "Unit No"
                            'Check to make sure there isn't already a space with that unit num, else leave it blank
                            If FenriLio.Functions.DataTableHelper.FindInDataTableGetIndex(dt, targetfield, paramvalue, -1) <> -1 Then
                                formaterror = formaterror & vbCrLf & "Error at Column: " & dbcolname & " and Row: " & r & ", Attempted Value=" & paramvalue & ", Duplicate Unit No in the rent roll, left blank!"
                                paramvalue = ""
                            End If
                        Case "Space Type"
                            ' The lookup returns -1 when no Display matches. The index is kept as
                            ' text in strcompare and converted back for both the test and the row
                            ' access.
                            strcompare = FenriLio.Functions.DataTableHelper.FindInDataTableGetIndex(spacedt, "Display", paramvalue, -1)
                            If CDbl(strcompare) = -1 Then
                                'Don't quick add spaces, leave them blank
                                formaterror = formaterror & vbCrLf & "Error at Column: " & dbcolname & " and Row: " & r & ", Attempted Value=" & paramvalue & ", No Such Space Type, left blank!"
                                paramvalue = ""
                            Else
                                'get the value
                                paramvalue = spacedt.Rows(CInt(strcompare))("Value")
                            End If
                        Case "Unit Type"
                            strcompare = FenriLio.Functions.DataTableHelper.FindInDataTableGetIndex(unittypedt, "Display", paramvalue, -1)
                            If CDbl(strcompare) = -1 Then
                                formaterror = formaterror & vbCrLf & "Error at Column: " & dbcolname & " and Row: " & r & ", Attempted Value=" & paramvalue & ", No Such Unit Type, left blank!"
                                paramvalue = ""
                            Else
                                'get the value
                                paramvalue = unittypedt.Rows(CInt(strcompare))("Value")
                            End If
                        Case "Property Type"
                            strcompare = FenriLio.Functions.DataTableHelper.FindInDataTableGetIndex(unittypedt, "Display", paramvalue, -1)
                            If CDbl(strcompare) = -1 Then
                                formaterror = formaterror & vbCrLf & "Error at Column: " & dbcolname & " and Row: " & r & ", Attempted Value=" & paramvalue & ", No Such Property Type, left blank!"
                                paramvalue = ""
                            Else
                                'get the value
                                paramvalue = unittypedt.Rows(CInt(strcompare))("Value")
                            End If
                        Case "Tenant"
                            'This is a quick add for contact only
                            strcompare = FenriLio.Functions.DataTableHelper.FindInDataTableGetIndex(tenantdt, "Display", paramvalue, -1)
                            If CDbl(strcompare) = -1 Then
                                ' An unknown tenant name is quick-added as a miscellaneous
                                ' individual contact, and QuickAddContact's return value replaces
                                ' the name in the cell.
                                paramvalue = SRBusinessLogic.[Global].Functions.Misc.QuickAddContact(userloginname, usercontactuc, idsforallcontactlists, ts, teamucs, paramvalue, FenriLio.Enums.eABookClassTypes.eMiscellaneous, FenriLio.Enums.eABookEntityTypes.eIndividual)
                                'Show in the grid that a tenant quick add was forced
                                DidTenantQuickAdd = True
                            Else
                                'get the value
                                paramvalue = tenantdt.Rows(CInt(strcompare))("Value")
                            End If
                    End Select


                    'If it is money, convert from $43,305.00 to 43305
                    strcompare = IIf(dt.Columns(targetfield).DataType.Name = "Int32" Or dt.Columns(targetfield).DataType.Name = "Decimal", Replace(Replace(paramvalue, "$", ""), ",", ""), paramvalue)

                    'If it is a number format it to only numbers and the decimal
                    If dt.Columns(targetfield).DataType.Name = "Int32" Then
                        ' Int32 columns drop everything after the first dot before keeping digits.
                        ' For example, "$43,305.75" becomes "43305".
                        paramvalue = FenriLio.Functions.DataFormat.GetOnlyDigits(Split(paramvalue, ".")(0))
                    ElseIf dt.Columns(targetfield).DataType.Name = "Decimal" Then
                        paramvalue = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(paramvalue)
                        'Just clear out errant dates
                    ElseIf dt.Columns(targetfield).DataType.Name = "DateTime" Then
                        If Not IsDate(paramvalue) Then paramvalue = ""
                    End If

                    ' For numeric columns strcompare has only "$" and "," removed, so a log line
                    ' appears only when cleaning changed more than that. "43305.00" in an Int32
                    ' column is logged with Value Used 43305, while "$43,305" alone is not logged;
                    ' an invalid date is logged as blank.
                    If strcompare <> paramvalue Then
                        formaterror = formaterror & vbCrLf & "Error at Column: " & dbcolname & " and Row: " & r & ", Attempted Value=" & strcompare & ", Value Used=" & paramvalue
                    End If

                    ' A blank result is stored as DBNull so typed columns accept it.
                    If paramvalue = "" Then
                        nr(targetfield) = DBNull.Value
                    Else
                        nr(targetfield) = paramvalue
                    End If

                Else
                    'Collect unmapped fields to add to the comments
                    If unmappedfieldssetting = eUnmappedFieldsSetting.eImportToNotes Then
                        ' Only eImportToNotes is acted on here; with either other setting unmapped
                        ' cells are dropped. Collected text is appended after any mapped Comments
                        ' value, so dt needs a Comments column.
                        storecommentstring = storecommentstring & IIf(storecommentstring = "", "", vbCrLf) & dbcolname & ": " & paramvalue
                    End If
                End If

skipthis2:
            Next

            'Add the comments variable to the comments area of the UI
            If storecommentstring <> "" Then nr("Comments") = nr("Comments") & IIf((nr("Comments") & "") = "", "", vbCrLf) & storecommentstring

            ' A row with a nonzero Err number is logged and not added to dt, and the error is
            ' cleared for the next row.
            If Err.Number <> 0 Then
                formaterror = formaterror & vbCrLf & "Error at Column: " & dbcolname & " and Row: " & r & ", Attempted Value=" & paramvalue & ", Invalid Entry! Record not imported"
                numrecordsrejected = numrecordsrejected + 1

                'reset the errors
                Err.Clear()
            Else
                dt.Rows.Add(nr)
                numrecordsimported = numrecordsimported + 1
            End If


            RaiseEvent ProcessedItem(r - (loopstart - 1), NumRows - (loopstart - 1), "Importing Record " & (r - (loopstart - 1)) & " of " & NumRows - (loopstart - 1) & "...")


            ' Cancel takes effect after the current row has been added, leaving the rows collected
            ' so far in dt.
            If CancelProcess Then Exit For

        Next


        Finally
        XL.Workbooks.Close()
        XL.Quit()
        End Try
        XL = Nothing

        ' As in ImportFromExcel, any logged line, including a value that was only cleaned, makes
        ' the result False.
        If formaterror = "" Then
            importsucceeded = True
        End If

        formaterror = "Import From Excel '" & pathtoexcelfile & "' Has Been Attempted on " & Format(Date.Now, "M/d/yyyy h:mm tt") & vbCrLf & "----------------------------------------------------------------------------------" & vbCrLf & IIf(formaterror = "", "SUCCESS!!", formaterror) & vbCrLf & vbCrLf & "**********" & vbCrLf & "# RECORDS IMPORTED: " & numrecordsimported & "      # RECORDS REJECTED: " & numrecordsrejected & vbCrLf & "**********" & vbCrLf


        ' Write out the errors that happened during the write S/SAVEFILE
        FenriLio.Functions.Files.SaveTextToFile(formaterror, logpath, "", True)

        'Alert whether the import from the Excel worksheet was successful or not
        RaiseEvent FinishedImporting(importsucceeded, numrecordsimported, numrecordsrejected, logpath)

        Return importsucceeded
    End Function

#End Region

End Class
