' Holds the shared settings, events, cancel flag and helper routines for the Excel import. The
' enums choose how duplicates, quick-adds, unmapped columns and property types are handled, and
' the events report progress. The helper tables chain together: GetXLDataPreviewDataTable reads up
' to five rows, GetXLColumnHeadersDataTable turns that preview into unique column labels, and
' GetMappingFieldGridDatatable pairs each label with a field. That mapping table, one row per
' sheet column, is the mappingdt the import methods read. UndoImportBatch removes what was saved
' under one batch key: properties, then contacts, then the batch record.
Imports ZallaLix

Partial Public Class SRBLExcel

#Region "ENUMS"

    ''' <summary>
    ''' Only eDoNotImport changes behaviour; it turns on duplicate lookups for contacts and
    ''' properties.
    ''' </summary>
    Public Enum eDuplicateSetting
        eDoNotImport = 1
        eImportAsNew = 2
    End Enum

    ''' <summary>
    ''' The rent roll import acts only on eImportToNotes; the record import handles all three
    ''' values.
    ''' </summary>
    Public Enum eUnmappedFieldsSetting
        eImportToNotes = 1
        eImportAsCustomFields = 2
        eDoNotImport = 3
    End Enum

    ''' <summary>
    ''' Stored on the batch record; eImportIncomplete means the run was cancelled.
    ''' </summary>
    Public Enum eBatchImportStatus
        eImportIncomplete = 1
        eImportComplete = 2
    End Enum

    'NOTE: Does not deal with Property Class or Unit as a Property...this is on purpose
    Public Enum ePropertyTypes
        eGroup = 1
        eBuilding = 2
        eUnit = 3
    End Enum

    Public Enum eQuickAddSetting
        eImportWithQuickAdd = 1
        eDoNotImport = 2
        eImportWithoutQuickAdd = 3
    End Enum

    ''' <summary>
    ''' eDoNotImport rejects a property row whose classification is blank after the sheet columns
    ''' are read.
    ''' </summary>
    Public Enum ePropertyTypeBlankSetting
        eUseDefault = 1
        eDoNotImport = 2
    End Enum

    ''' <summary>
    ''' Passed in place of the quick-add setting, and only for the property type field.
    ''' </summary>
    Public Enum ePropertyTypeUnmatchedSetting
        eImportWithQuickAdd = 1
        eDoNotImport = 2
        eUseDefault = 3
    End Enum

#End Region

#Region "EVENTS/DELEGATES"

    ''' <summary>
    ''' Count is 1-based within the current phase. InitializedProcess can fire more than once per
    ''' run, since the undo raises it separately for properties and for contacts.
    ''' </summary>
    Public Event ProcessedItem(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String)
    Public Event FinishedImporting(ByVal Success As Boolean, ByVal NumRecordsImported As Integer, ByVal NumRecordsRejected As Integer, ByVal logfile As String)
    Public Event InitializedProcess(ByVal TotalCount As Integer, ByVal StatusCaption As String)
    Public Event FinishedUndoing()

#End Region

#Region "MEMBER VARIABLES"

    ''' <summary>
    ''' Set by CancelProcessing and cleared by ResetProcessing at the start of each import. Loops
    ''' read it only after finishing an item, so a cancel never stops an item midway.
    ''' </summary>
    Private CancelProcess As Boolean
    ''' <summary>
    ''' One SRBLImportExportBase instance that fills contact fields, property fields and custom
    ''' attributes for every import run on this object.
    ''' </summary>
    Private ie As SRBLImportExportBase = New SRBLImportExportBase

#End Region

#Region "CONSTRUCTOR"

    Public Sub New()

    End Sub

#End Region

#Region "PUBLIC PROCEDURES"

    ''' <summary>
    ''' Only raises the flag; the running loop stops after its current row or item.
    ''' </summary>
    Public Sub CancelProcessing()
        CancelProcess = True
    End Sub

    Public Sub ResetProcessing()
        CancelProcess = False
    End Sub

#End Region

#Region "PRIVATE PROCEDURES"

    'Helper function to do a datatable row search on a specific column for a specific value with an optional row number to exclude
    Private Function IsInDataTable(ByVal dt As DataTable, ByVal columnkey As String, ByVal value As String, Optional ByVal excluderownum As Long = -1) As Boolean
        ' Compares case-insensitively and treats a null cell as empty text. It returns False, the
        ' default, when the table is empty or nothing matches. excluderownum skips one row index,
        ' and -1 skips none.
        Dim i As Integer
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                If i <> excluderownum Then
                    If LCase(dt.Rows(i)(columnkey) & "") = LCase(value) Then
                        IsInDataTable = True
                        Exit For
                    End If
                End If
            Next
        End If
    End Function

#End Region

#Region "FUNCTIONS"

    Public Function GetXLColumnHeadersDataTable(ByVal spreadsheetpreview As DataTable, ByVal HasColHeaders As Boolean) As DataTable
        Dim NewRow As DataRow
        Dim dt As New DataTable
        With dt
            .Columns.Add("Column")

        End With
        Dim i As Integer
        For i = 0 To spreadsheetpreview.Columns.Count - 1

            NewRow = dt.NewRow()

            If HasColHeaders Then
                ' A blank header cell gets the bracketed column letter, e.g. "[C]" for the third
                ' column.
                Dim texttoinsert As String = IIf((spreadsheetpreview.Rows(0)(i) & "") = "", "[" & GetExcelColNum(i + 1) & "]", spreadsheetpreview.Rows(0)(i) & "")
                Dim paramnum As Integer = 1
                'Make sure the text to insert is not already present...If so, tag on a sequence number to make it unique
                Do While IsInDataTable(dt, "Column", texttoinsert)
                    paramnum = paramnum + 1
                    texttoinsert = texttoinsert & " (" & paramnum & ")"
                Loop

                NewRow("Column") = texttoinsert
            Else
                ' Without headers, the preview's column names, which are sheet letters, label the
                ' columns.
                NewRow("Column") = spreadsheetpreview.Columns(i).ColumnName
            End If

            dt.Rows.Add(NewRow)

        Next

        Return dt
    End Function

    Public Function GetXLDataPreviewDataTable(ByVal PathToExcelFile As String) As DataTable
        Dim c As Integer
        Dim r As Integer
        Dim XL As Object
        Dim colname As String
        Dim nr As DataRow
        Dim copydt As DataTable
        XL = SRBusinessLogic.[Global].Functions.Misc.CreateTheObject("Excel.Application", "localhost")
        Try
        ' Opened read-only. Only the first five used rows are copied, as display text, into
        ' columns named by sheet letter.
        XL.Workbooks.Open(PathToExcelFile, , True)

        c = 1
        copydt = New DataTable
        Dim MyRange As Object = FenriLio.Functions.Misc.GetExcelRealUsedRange(XL.ActiveSheet)

        For c = 1 To MyRange.Columns.Count
            copydt.Columns.Add(GetExcelColNum(c))
        Next
        For r = 1 To MyRange.Rows.Count
            nr = copydt.NewRow()
            For c = 1 To MyRange.Columns.Count
                colname = GetExcelColNum(c)
                nr(colname) = XL.Range(colname & r).text & ""
            Next
            copydt.Rows.Add(nr)
            If r = 5 Then Exit For
        Next

        Finally
        XL.Workbooks.Close()
        XL.Quit()
        End Try
        XL = Nothing

        Return copydt
    End Function

    Private Function GetMappedSRField(ByVal map As clsExcelImportMap, ByVal excelcolumnname As String) As String
        Dim i As Integer
        If Not map Is Nothing Then
            For i = 0 To map.MapEntryCollection.Count - 1
                ' Matches on the trimmed, case-insensitive Excel column name and returns the first
                ' hit. With no map or no match it returns Nothing, which the caller's <> "" test
                ' treats as empty.
                If LCase(Trim(map.MapEntryCollection.Item(i).ExcelImportMapExcelColumnName)) = LCase(Trim(excelcolumnname)) Then
                    Return map.MapEntryCollection.Item(i).ExcelImportMapExcelSRFieldName
                End If
            Next
        End If
    End Function

    Public Function GetMappingFieldGridDatatable(ByVal xlcolumnheadersdt As DataTable, ByVal srfieldsdt As DataTable, Optional ByVal map As clsExcelImportMap = Nothing) As DataTable
        Dim dt As New DataTable
        With dt
            .Columns.Add("Excel Column Name")
            .Columns.Add("TalneVio Field")
        End With
        Dim i As Integer
        Dim newrow As DataRow
        ' Produces one row per header in sheet column order, which the imports rely on when they
        ' read row c-1 for column c. A saved map entry wins; otherwise a header exactly equal to a
        ' field code in srfieldsdt maps to itself; otherwise the field stays blank, meaning
        ' unmapped.
        For i = 0 To xlcolumnheadersdt.Rows.Count - 1
            newrow = dt.NewRow()
            newrow("Excel Column Name") = xlcolumnheadersdt.Rows(i)("Column")
            Dim targetexcelcolumnname As String = GetMappedSRField(map, xlcolumnheadersdt.Rows(i)("Column"))
            If targetexcelcolumnname <> "" Then
                newrow("TalneVio Field") = targetexcelcolumnname
            ElseIf FenriLio.Functions.DataTableHelper.FindInDataTableGetIndex(srfieldsdt, "Code", xlcolumnheadersdt.Rows(i)("Column"), -1) <> -1 Then
                newrow("TalneVio Field") = xlcolumnheadersdt.Rows(i)("Column")
            End If
            dt.Rows.Add(newrow)
        Next
        Return dt
    End Function

    Public Function GetRequiredFieldsDataTable(ByVal fieldlist As String, ByVal requiredlist As String) As DataTable
        Dim newrow As DataRow
        Dim fieldarray() As String
        Dim dt As New DataTable

        ' fieldlist and requiredlist are parallel comma lists. requiredlist needs at least as many
        ' entries as fieldlist, each readable by CBool, such as "True" or "False". Value starts
        ' empty, and the import skips extra-field rows whose field or value is blank.
        fieldarray = Split(fieldlist, ",")
        'NOTE: This does not deal with Property Class or Unit as a Property...this is on purpose
        Dim requiredarray() As String = Split(requiredlist, ",")

        Dim i As Integer

        dt.Columns.Add("Required")
        dt.Columns("Required").DataType = System.Type.GetType("System.Boolean")
        dt.Columns.Add("TalneVio Field")
        dt.Columns.Add("Value")

        For i = LBound(fieldarray) To UBound(fieldarray)
            newrow = dt.NewRow()
            newrow("Required") = CBool(requiredarray(i))
            newrow("TalneVio Field") = fieldarray(i)
            dt.Rows.Add(newrow)
        Next

        Return dt
    End Function

    Public Function GetExcelColNum(ByVal columnNumber As Integer) As String
        Dim quotient As Integer
        ' Turns a 1-based number into letters: 26 gives Z, 27 gives AA (quotient 1, remainder 0),
        ' and 52 gives AZ. At most two letters are built, which covers 1 through 702 (ZZ). An
        ' input of 0 returns Nothing.
        If columnNumber <> 0 Then
            columnNumber = columnNumber - 1
            Dim remainder As Integer = columnNumber Mod 26

            quotient = columnNumber \ 26
            GetExcelColNum = IIf(quotient > 0, Chr(Asc("A") + quotient - 1), "") & Chr(Asc("A") + remainder)
        End If
    End Function

    Public Function GetImportFieldCodeDataTable(ByVal t As Global.FenriLio.Enums.eTables) As DataTable
        Dim sqlexec As New SYSATRABase("TalneVio LLC", "TalneVio")
        Dim dt As New DataTable
        With sqlexec
            ' The field codes come from usp_GetImportFieldCodeList for the given table. An empty
            ' row is then added after them, giving a blank choice.
            .SQL = "usp_GetImportFieldCodeList"
            .InitializeCommand()
            .AddParameter("@TableContextUC", SqlDbType.Int, 4, t)
            .FillDataTable(dt)
        End With

        'create a blank first entry
        dt.Rows.Add(dt.NewRow())

        Return dt
    End Function


    ''' <summary>
    ''' Returns True when any of file-as, first, last or company name has text; the test runs before
    ''' any filling. A blank file-as takes the first choice built from the name parts and company. A
    ''' file-as whose name parts are all blank is parsed to fill them. The property import ignores
    ''' the return value but relies on this filling before it reads FileAs.
    ''' </summary>
    Private Function ConfirmContactFileAs(ByVal contact As clsAddressBookIndividual)
        Dim bln As Boolean
        Dim dt As DataTable
        Dim name As New FenriLio.Functions.Contact.clsFullName

        If Trim(contact.FileAs) = "" And Trim(contact.FirstName) = "" And Trim(contact.LastName) = "" And Trim(contact.CompanyName) = "" Then
            bln = False
        Else
            bln = True
        End If

        If contact.FileAs = "" Then

            name.FirstName = contact.FirstName
            name.LastName = contact.LastName
            name.MiddleName = contact.MiddleName
            name.Salutation = contact.Salutation
            name.Suffix = contact.Suffix

            'Reconstruct a multi-filing name/filing
            dt = FenriLio.Functions.Contact.GetContactIndividualFileAsChoices(name, contact.CompanyName)

            If dt.Rows.Count > 0 Then
                contact.FileAs = dt.Rows(0)("Name")
            End If

            'Try to fill name fields from file as
        ElseIf contact.FirstName = "" And contact.LastName = "" And contact.MiddleName = "" And contact.Salutation = "" And contact.Suffix = "" Then
            name = FenriLio.Functions.Contact.ParseName(contact.FileAs)
            contact.FirstName = name.FirstName
            contact.LastName = name.LastName
            contact.MiddleName = name.MiddleName
            contact.Salutation = name.Salutation
            contact.Suffix = name.Suffix
        End If

        Return bln
    End Function


    ''' <summary>
    ''' Returns True when the file-as, street number or street name has text. A blank file-as
    ''' becomes "number name", so "12" and "Oak St" give "12 Oak St". A file-as with both street
    ''' parts blank is split on spaces: "12 Oak St" gives number "12" and name "Oak St". A first
    ''' word that Val reads as 0, such as "Oak" in "Oak Plaza", leaves both parts blank.
    ''' </summary>
    Private Function ConfirmPropertyFileAs(ByVal prop As clsProperty) As Boolean
        Dim bln As Boolean
        Dim arr() As String


        If Trim(prop.PropertyFileAsName) = "" And Trim(prop.PropertyStreetNumber) = "" And Trim(prop.PropertyStreetName) = "" Then
            bln = False
        Else
            bln = True
        End If

        If prop.PropertyFileAsName = "" Then
            prop.PropertyFileAsName = Trim(prop.PropertyStreetNumber & " " & prop.PropertyStreetName)

            'Try to fill Street Number field from file as
        ElseIf prop.PropertyStreetNumber = "" And prop.PropertyStreetName = "" Then
            arr = Split(prop.PropertyFileAsName, " ")
            If arr.GetLength(0) > 1 Then
                'It is numeric
                If Val(arr(0)) <> 0 Then
                    prop.PropertyStreetNumber = arr(0)
                    'Set it to blank and join all the rest to stick in StreetName
                    arr(0) = ""
                    prop.PropertyStreetName = Trim(Join(arr, " "))
                End If
            End If
        End If

        Return bln
    End Function

    ''' <summary>
    ''' Deletes by batch key: properties first, then contacts, then the batch record, with progress
    ''' raised per item. A cancel returns at once, leaving the remaining records and the batch
    ''' record in place, and FinishedUndoing is not raised.
    ''' </summary>
    Public Sub UndoImportBatch(ByVal batchuc As Long, ByVal UserID As String)
        Dim cm As ZallaLix.SYSATRABase
        Dim dt As DataTable
        Dim i As Integer

        Dim ibbl As SRBLImportBatch = New SRBLImportBatch


        'Get all of the properties that the batch contained and delete them
        cm = New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        With cm
            .SQL = "SELECT PropertyUC FROM tblProperty WHERE PropertyImportBatchUC_FK=" & batchuc
            .InitializeCommand()
            dt = .GetDataTable
        End With

        If dt.Rows.Count > 0 Then

            RaiseEvent InitializedProcess(dt.Rows.Count, "Undoing Import...Deleting Properties...")


            Dim propbl As SRBLProperty = New SRBLProperty

            For i = 0 To dt.Rows.Count - 1

                propbl.DeleteProperty(dt.Rows(i)("PropertyUC"))

                RaiseEvent ProcessedItem(i + 1, dt.Rows.Count, "Deleting Property " & (i + 1) & " of " & dt.Rows.Count & "...")

                If CancelProcess Then Exit Sub

            Next
        End If

        'Get all of the contacts that the batch contained and delete them
        With cm
            ' This covers property main contacts, owning entities and related contacts as well,
            ' since the property import stamps the same batch key on them.
            .SQL = "SELECT ABookUniqueCode FROM tblAddressBook WHERE ABookImportBatchUC_FK=" & batchuc
            .InitializeCommand()
            dt = .GetDataTable
        End With

        If dt.Rows.Count > 0 Then

            RaiseEvent InitializedProcess(dt.Rows.Count, "Undoing Import...Deleting Contacts...")

            Dim abbl As SRBLAddressBook = New SRBLAddressBook
            For i = 0 To dt.Rows.Count - 1

                abbl.DeleteContact(dt.Rows(i)("ABookUniqueCode"), UserID)

                RaiseEvent ProcessedItem(i + 1, dt.Rows.Count, "Deleting Contact " & (i + 1) & " of " & dt.Rows.Count & "...")

                If CancelProcess Then Exit Sub

            Next
        End If


        'Delete the Import Batch Record
        With ibbl
            ' Reached only when no cancel stopped either deletion loop.
            .DeleteImportBatch(batchuc)
        End With


        RaiseEvent FinishedUndoing()
    End Sub

#End Region

End Class
