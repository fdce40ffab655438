' Copies undeleted appointments, to-dos and documents from the old database configuration into the
' new one, giving each copy a new unique code and rewriting its owner logins, lookup codes and
' links to other records. Each export method reads only the keys from the old database and loads
' each full record through a business-logic object made while the old configuration was active. It
' edits the record and saves it through a second object made after switching to the new
' configuration. SaveNewUC stores each old-to-new code pair so that GetNewUC can translate
' references during this run. Progress goes out through the BeginningExportSet,
' ProcessingExportSet and FinishedExportSet events, and CancelProcess is checked before each
' record. GetUC turns a lookup text into a code in the target lookup table, inserting a row when
' no match exists.
Imports ZallaLix
Imports System.Data.SqlClient
Imports SRBusinessLogic
Imports FenriLio
Imports ZallaLix.Global.Enums

Partial Public Class SRToSRDataExport

    Private Sub ExportAppointments()
        Dim SRREC As clsAppointment
        Dim RelatedTables() As String
        Dim strNewUC As String
        Dim DT As DataTable
        Dim lngMax As Long
        Dim lngStep As Long
        Dim i As Integer
        Dim j As Integer
        Dim SRBL As SRBLAppointment
        Dim SRBL1 As SRBLAppointment
        Dim DA As SYSATRABase

        ' SRBL1 is created while the old configuration is active and SRBL after switching to the
        ' new one. Reads below use SRBL1 and saves use SRBL, and the new configuration is left
        ' active afterwards.
        UseConfigInfo(spec.oldconfiginfo)
        SRBL1 = New SRBLAppointment
        UseConfigInfo(spec.newconfiginfo)
        SRBL = New SRBLAppointment
        ' DA is created under the new configuration and supplies the next AppointmentsUC for each
        ' copied record.
        DA = New SYSATRABase("TalneVio LLC", "TalneVio")

        Dim oldUC As Long
        ' Only the keys of rows with Deleted=0 are read here; each full record is fetched inside
        ' the loop.
        Dim sql As String = "SELECT AppointmentsUC AS UC FROM tblAppointments WHERE Deleted=0"
        DT = GetDataTable(sql, spec.oldconfiginfo)
        lngMax = DT.Rows.Count
        RaiseEvent BeginningExportSet(lngMax, "Exporting Appointments (" & currentstepnumber & " of " & totalnumbersteps & ")")
        For i = 0 To DT.Rows.Count - 1
            ' Cancelling leaves at once, so FinishedExportSet is not raised, and records already
            ' saved stay in the target.
            If CancelProcess Then
                Exit Sub
            End If
            lngStep = i + 1
            RaiseEvent ProcessingExportSet(lngStep, lngMax, "Exporting Appointment " & lngStep & " of " & lngMax)
            oldUC = CLng(DT.Rows.Item(i).Item("UC"))
            SRREC = SRBL1.GetAppointment(DT.Rows(i).Item("UC"), PublicVariables.CurrentUserID)
            SRREC.AppointmentsUC = DA.GetNextUniqueCode("tblAppointments", "AppointmentsUC", "", 0, False)
            SRREC.WhoEntered = spec.NewUserLogin
            ' WhoModified is overwritten only when it is already set, so records that were never
            ' modified keep it blank.
            If SRREC.WhoModified <> "" Then
                SRREC.WhoModified = spec.NewUserLogin
            End If
            ' Val of "" or "0" is 0, so an empty category is kept as is. Otherwise the old code
            ' becomes its lookup text under the old configuration, and then the matching code
            ' under the new one; GetUC creates that code if it is missing.
            If Val(SRREC.CategoryUC) <> 0 Then
                SRREC.CategoryUC = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblAppointmentCategories, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblAppointmentCategories, SRREC.CategoryUC))
            End If
            If Val(SRREC.PriorityUC) <> 0 Then
                SRREC.PriorityUC = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblPriorities, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblPriorities, SRREC.PriorityUC))
            End If
            ' RelatedContacts is a comma-separated list of old contact codes. Each code is
            ' translated with GetNewUC, and a code that translates to "" is dropped: if 12 maps to
            ' "40" and 15 to "", then "12,15" becomes "40".
            If SRREC.RelatedContacts <> "" Then
                RelatedTables = Split(SRREC.RelatedContacts, ",")
                SRREC.RelatedContacts = ""
                For j = LBound(RelatedTables) To UBound(RelatedTables)
                    strNewUC = GetNewUC(FenriLio.Enums.eTables.eContactTable, RelatedTables(j))
                    If strNewUC <> "" Then
                        ' A comma is added only once the list already holds an entry, so the
                        ' result never starts with a comma.
                        SRREC.RelatedContacts = SRREC.RelatedContacts & IIf(SRREC.RelatedContacts = "", "", ",") & strNewUC
                    End If
                Next
            End If
            If SRREC.RelatedProperties <> "" Then
                RelatedTables = Split(SRREC.RelatedProperties, ",")
                SRREC.RelatedProperties = ""
                For j = LBound(RelatedTables) To UBound(RelatedTables)
                    strNewUC = GetNewUC(FenriLio.Enums.eTables.ePropertyTable, RelatedTables(j))
                    If strNewUC <> "" Then
                        SRREC.RelatedProperties = SRREC.RelatedProperties & IIf(SRREC.RelatedProperties = "", "", ",") & strNewUC
                    End If
                Next
            End If
            ' All related users are replaced by the single new user login.
            SRREC.RelatedUsers = spec.NewUserLogin
            If SRREC.StartDateTime <> "" And SRREC.EndDateTime <> "" Then
                ' only export records that have a start and end date
                SRBL.SaveAppointment(SRREC, True)
                ' The old-to-new pair is stored only for saved appointments, so references to
                ' skipped ones find no mapping.
                SaveNewUC(FenriLio.Enums.eTables.eAppointmentTable, oldUC, SRREC.AppointmentsUC)
            End If

        Next
        SRBL1 = Nothing
        SRBL = Nothing
        SRREC = Nothing

        RaiseEvent FinishedExportSet()

    End Sub
    ''' <summary>
    ''' Follows the same pipeline as ExportAppointments. GetToDo takes only the key, and every to-do
    ''' is saved whatever its dates.
    ''' </summary>
    Private Sub ExportToDos()
        Dim SRREC As clsToDos
        Dim strNewUC As String
        Dim DT As DataTable
        Dim lngMax As Long
        Dim lngStep As Long
        Dim i As Integer
        Dim j As Integer
        Dim RelatedTables() As String
        Dim SRBL As SRBLToDos
        Dim SRBL1 As SRBLToDos
        Dim DA As SYSATRABase

        UseConfigInfo(spec.oldconfiginfo)
        SRBL1 = New SRBLToDos
        UseConfigInfo(spec.newconfiginfo)
        SRBL = New SRBLToDos
        DA = New SYSATRABase("TalneVio LLC", "TalneVio")

        Dim oldUC As Long
        Dim sql As String = "SELECT ToDoItemUC AS UC FROM tblToDoItems WHERE Deleted=0"
        DT = GetDataTable(sql, spec.oldconfiginfo)
        lngMax = DT.Rows.Count
        RaiseEvent BeginningExportSet(lngMax, "Exporting ToDos (" & currentstepnumber & " of " & totalnumbersteps & ")")
        For i = 0 To DT.Rows.Count - 1
            If CancelProcess Then
                Exit Sub
            End If
            lngStep = i + 1
            RaiseEvent ProcessingExportSet(lngStep, lngMax, "Exporting ToDo " & lngStep & " of " & lngMax)

            oldUC = CLng(DT.Rows.Item(i).Item("UC"))
            SRREC = SRBL1.GetToDo(DT.Rows(i).Item("UC"))
            SRREC.ToDoItemUC = DA.GetNextUniqueCode("tblToDoItems", "ToDoItemUC", "", 0, False)
            SRREC.WhoEntered = spec.NewUserLogin
            If SRREC.WhoModified <> "" Then
                SRREC.WhoModified = spec.NewUserLogin
            End If
            If Val(SRREC.CategoryUC) <> 0 Then
                ' To-do categories are translated through the appointment-category lookup table,
                ' as appointment categories are.
                SRREC.CategoryUC = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblAppointmentCategories, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblAppointmentCategories, SRREC.CategoryUC))
            End If
            If Val(SRREC.PriorityUC) <> 0 Then
                SRREC.PriorityUC = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblPriorities, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblPriorities, SRREC.PriorityUC))
            End If
            If SRREC.RelatedContacts <> "" Then
                RelatedTables = Split(SRREC.RelatedContacts, ",")
                SRREC.RelatedContacts = ""
                For j = LBound(RelatedTables) To UBound(RelatedTables)
                    strNewUC = GetNewUC(FenriLio.Enums.eTables.eContactTable, RelatedTables(j))
                    If strNewUC <> "" Then
                        SRREC.RelatedContacts = SRREC.RelatedContacts & IIf(SRREC.RelatedContacts = "", "", ",") & strNewUC
                    End If
                Next
            End If
            If SRREC.RelatedProperties <> "" Then
                RelatedTables = Split(SRREC.RelatedProperties, ",")
                SRREC.RelatedProperties = ""
                For j = LBound(RelatedTables) To UBound(RelatedTables)
                    strNewUC = GetNewUC(FenriLio.Enums.eTables.ePropertyTable, RelatedTables(j))
                    If strNewUC <> "" Then
                        SRREC.RelatedProperties = SRREC.RelatedProperties & IIf(SRREC.RelatedProperties = "", "", ",") & strNewUC
                    End If
                Next
            End If
            SRREC.RelatedUsers = spec.NewUserLogin
            SRBL.SaveTodo(SRREC, True)
            ' Storing this pair lets later lookups through GetNewUC with eTodoTable find the
            ' copied to-do.
            SaveNewUC(FenriLio.Enums.eTables.eTodoTable, oldUC, SRREC.ToDoItemUC)

        Next
        SRBL1 = Nothing
        SRBL = Nothing
        SRREC = Nothing

        RaiseEvent FinishedExportSet()

    End Sub
    ''' <summary>
    ''' Follows the pattern of the other exports but has no DA. The new key is left to SaveDocument,
    ''' and the linked record is remapped through whichever table the document names.
    ''' </summary>
    Private Sub ExportDocuments()
        Dim SRREC As clsDocuments
        Dim DT As DataTable
        Dim lngMax As Long
        Dim lngStep As Long
        Dim i As Integer
        Dim SRBL As SRBLDocuments
        Dim SRBL1 As SRBLDocuments

        UseConfigInfo(spec.oldconfiginfo)
        SRBL1 = New SRBLDocuments
        UseConfigInfo(spec.newconfiginfo)
        SRBL = New SRBLDocuments

        Dim oldUC As Long
        ' Documents are filtered on DocumentDeleted rather than Deleted.
        Dim sql As String = "SELECT DocumentUC AS UC FROM tblDocuments WHERE DocumentDeleted=0"
        DT = GetDataTable(sql, spec.oldconfiginfo)
        lngMax = DT.Rows.Count
        RaiseEvent BeginningExportSet(lngMax, "Exporting Documents (" & currentstepnumber & " of " & totalnumbersteps & ")")
        For i = 0 To DT.Rows.Count - 1
            If CancelProcess Then
                Exit Sub
            End If
            lngStep = i + 1
            RaiseEvent ProcessingExportSet(lngStep, lngMax, "Exporting Document " & lngStep & " of " & lngMax)
            oldUC = CLng(DT.Rows.Item(i).Item("UC"))
            ' The current user's contact info is cast to clsAddressBook to get its UniqueCode; the
            ' cast throws if that object is another type.
            SRREC = SRBL1.GetDocument(DT.Rows(i).Item("UC"), PublicVariables.CurrentUserID, CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, clsAddressBook).UniqueCode)

            ' DocumentUC is zeroed before the save, so the mapping stored below holds whatever
            ' value SaveDocument leaves in the field.
            SRREC.DocumentUC = 0
            SRREC.DocumentWhoEnteredUserLogin_FK = spec.NewUserLogin
            If SRREC.DocumentWhoModifiedUserLogin_FK <> "" Then
                SRREC.DocumentWhoModifiedUserLogin_FK = spec.NewUserLogin
            End If
            ' A document that is neither a computer link nor at a user-chosen location becomes a
            ' link under the documents folder: "Letters\a.doc" becomes the Documents location
            ' followed by "\Letters\a.doc".
            If Not SRREC.DocumentIsLinkToComputer And Not SRREC.DocumentLocationChosenByUser Then
                SRREC.DocumentIsLinkToComputer = True
                SRREC.DocumentPath = PublicVariables.locations.Documents & "\" & SRREC.DocumentPath
            End If
            SRREC.DocumentDocTemplateUC_FK = ""
            ' The owning record's code is translated through the table named in
            ' DocumentTableUC_FK. This needs that record's pair to have been saved by SaveNewUC
            ' earlier in the run.
            SRREC.DocumentRecordUC_FK = GetNewUC(SRREC.DocumentTableUC_FK, SRREC.DocumentRecordUC_FK)
            SRBL.SaveDocument(SRREC, 0, False)

            SaveNewUC(FenriLio.Enums.eTables.eDocumentTable, oldUC, SRREC.DocumentUC)
        Next
        SRBL1 = Nothing
        SRBL = Nothing
        SRREC = Nothing

        RaiseEvent FinishedExportSet()
    End Sub
    ''' <summary>
    ''' Returns the code of the row in lookup table tbl, under configinfo, that matches value. Each
    ''' configured field is tried in turn against a value typed for it, and the first hit wins. When
    ''' nothing matches, a row with value in every field is inserted and its code is returned.
    ''' </summary>
    Private Function GetUC(ByVal configinfo As Global.SRVB6DataImport.Global.Functions.Config.clsConfigInfo, ByVal tbl As eLogicalLookupTables, ByVal value As String) As String
        Dim SQL As String

        Try
            Dim SYSATRA As SYSATRABase
            Dim SQLFields As String
            Dim SQLValues As String
            Dim [RetURN] As String, RetUC As String
            Dim DT As DataTable
            Dim sRetdelim As String
            Dim Retby() As String
            Dim tmpstring As String
            Dim real_tblname As String
            Dim fieldnames() As String
            Dim ucfieldname As String
            Dim ucistext As Boolean
            Dim i As Integer
            Dim usesidentity As Boolean
            Dim WhereClause As String

            ' Arguments are evaluated before the call, so GetLookupValue has already run against
            ' the old configuration when this switches to configinfo, which stays active after
            ' return.
            UseConfigInfo(configinfo)

            SYSATRA = New SYSATRABase("TalneVio LLC", "TalneVio")

            ' GetUC has not been assigned yet, so an empty or "0" value returns Nothing.
            If value = "" Or value = "0" Then Exit Function

            ' let's just see if the information is already in the database and
            ' if it is, then leave it be, otherwise, create it in the new table.
            real_tblname = GetTableRealName(tbl)
            sRetdelim = GetTableFieldNames(tbl)
            fieldnames = Split(sRetdelim, ",")
            ucfieldname = GetTableUCName(tbl)
            ucistext = TableIsUCString(tbl)
            WhereClause = GetTableWhereClause(tbl)

            ' With FillSchema on, each column's MaxLength is filled from the schema. Text columns
            ' get their size and other columns keep -1, and these lengths decide truncation and
            ' quoting below.
            SYSATRA.FillSchema = True
            SYSATRA.SQL = "SELECT * FROM " & real_tblname
            SYSATRA.InitializeCommand()
            DT = SYSATRA.GetDataTable
            For i = LBound(fieldnames) To UBound(fieldnames)
                ' Retby collects lengths in field order: fields "Name,Code" of size 50 and numeric
                ' type give "50,-1". tmpstring starts as Nothing, which equals "" in VB, so no
                ' leading comma is added.
                tmpstring = tmpstring & IIf(tmpstring = "", "", ",") & DT.Columns.Item(fieldnames(i)).MaxLength
            Next
            SYSATRA.FillSchema = False
            Retby = Split(tmpstring, ",")
            For i = LBound(fieldnames) To UBound(fieldnames)
                ' A numeric code field is compared with the numeric value, or with -1 when value
                ' is not numeric: "High" gives WHERE UC=-1.
                If fieldnames(i) = ucfieldname And Not ucistext Then
                    If IsNumeric(value) Then
                        RetUC = Val(value)
                    Else
                        RetUC = -1
                    End If
                Else
                    ' A field with no length is compared unquoted using Val. A text field uses
                    ' value cut to the field size and quoted, so with size 5 "Urgent call" becomes
                    ' 'Urgen'.
                    If Val(Retby(i)) = -1 Then
                        RetUC = Val(value)
                    Else
                        RetUC = Microsoft.VisualBasic.Left(value, Val(Retby(i)))
                        RetUC = "'" & SYSATRA.Apostrophe(RetUC) & "'"
                    End If
                End If

                SQL = "SELECT " & ucfieldname & " AS UC FROM " & real_tblname & " WHERE " & fieldnames(i) & "=" & RetUC & IIf(WhereClause = "", "", " AND " & WhereClause)
                SYSATRA.SQL = SQL
                SYSATRA.InitializeCommand()
                DT = SYSATRA.GetDataTable
                ' The first matching field in fieldnames order decides the result, and the
                ' remaining fields are not queried.
                If DT.Rows.Count <> 0 Then
                    GetUC = DT.Rows.Item(0).Item("UC")
                    Exit Function
                End If
            Next
            usesidentity = TableUsesIdentity(tbl)
            For i = LBound(fieldnames) To UBound(fieldnames)
                ' An identity code column is left out of the insert so the database assigns it.
                If fieldnames(i) = ucfieldname And usesidentity Then
                Else
                    SQLFields = SQLFields & IIf(SQLFields = "", "", ",") & fieldnames(i)
                    ' Values for sized fields are cut to the field size; fields of length 0 or -1
                    ' get Val(value).
                    If Val(Retby(i)) > 0 Then
                        [RetURN] = Microsoft.VisualBasic.Left(value, Retby(i))
                    Else
                        [RetURN] = Val(value)
                    End If
                    ' check for this table/field having custom attributes
                    [RetURN] = GetTableFieldCustomFormatValue(tbl, fieldnames(i), [RetURN])
                    ' A text code uses the formatted value itself, while a numeric code without
                    ' identity takes the next unique code from the table.
                    If fieldnames(i) = ucfieldname Then
                        If ucistext Then
                            GetUC = [RetURN]
                            SQLValues = SQLValues & IIf(SQLValues = "", "", ",") & "'" & SYSATRA.Apostrophe([RetURN]) & "'"
                        Else
                            GetUC = SYSATRA.GetNextUniqueCode(real_tblname, ucfieldname, "", 0, False)
                            SQLValues = SQLValues & IIf(SQLValues = "", "", ",") & GetUC
                        End If
                    Else
                        SQLValues = SQLValues & IIf(SQLValues = "", "", ",") & "'" & SYSATRA.Apostrophe([RetURN]) & "'"
                    End If
                End If
            Next
            ' May add table-specific fields and values to both lists before the insert is built.
            TableAddSpecificFieldValueInfo(tbl, SQLFields, SQLValues)

            If usesidentity Then
                ' SELECT @@Identity runs in the same batch, so the returned row carries the code
                ' the database just assigned.
                SQL = "INSERT INTO " & real_tblname & "(" & SQLFields & ") VALUES(" & SQLValues & ");SELECT @@Identity"
                SYSATRA.SQL = SQL
                SYSATRA.InitializeCommand()
                DT = SYSATRA.GetDataTable
                If DT.Rows.Count > 0 Then
                    GetUC = DT.Rows(0).Item(0) & ""
                End If

            Else
                SQL = "INSERT INTO " & real_tblname & "(" & SQLFields & ") VALUES(" & SQLValues & ")"
                SYSATRA.SQL = SQL
                SYSATRA.InitializeCommand()
                ' GetUC was already set while the value list was built, so nothing needs to be
                ' read back here.
                SYSATRA.ExecuteStoredProcedure()
            End If
        Catch oex As Exception
            ' The original exception is folded into the message text along with the last SQL
            ' built, which is Nothing if no statement was built yet.
            Throw New Exception(oex.ToString & " --- SQL: " & SQL)
        End Try
    End Function

End Class
