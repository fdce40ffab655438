' Copies lookup lists from a source database into the target system one list at a time, in a fixed
' sequence, and reports progress through the BeginningImportSet, ProcessingImportSet and
' FinishedImportSet events. Most lists are loaded with FillDataTable and handed row by row to
' GetUC, together with an eLogicalLookupTables value that selects the target list. Status-style
' lists are written directly instead. Each code is first looked up in tblStatus or
' tblLeadResponseStatus through one shared SRDBAccess object and inserted only when no match
' exists, so running the import again adds no duplicates. Every section reuses the class-level
' sql, totalcount and count values, and a CancelProcess check before each row can stop the whole
' method at once.
Option Strict Off
Option Explicit On

Imports ZallaLix
Imports SRBusinessLogic
Imports FenriLio

Partial Public Class SRVB6DataImport

    ''' <summary>
    ''' Runs nineteen sections in the order written, and each section raises BeginningImportSet once
    ''' before its rows. Every heading uses the same currentstepnumber and totalnumbersteps values,
    ''' because nothing in this method changes them, so all headings show the same "(x of y)" text.
    ''' </summary>
    Private Sub ImportLookups()
        ' Holds the upper-cased first five characters of a source status code. It is the key
        ' matched against StatusCode together with a StatusType.
        Dim CurrentStatusCodeString As String
        ' Holds the result of each existence query. Only its row count is read, to decide between
        ' inserting and skipping.
        Dim CodeExistsTable As DataTable
        ' One data-access object is created per call and reused for every status query and insert
        ' below. Each use sets SQL first and then calls InitializeCommand before running, so every
        ' statement replaces the previous one on the same object.
        Dim SRDBAccess As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        ' Receives the value from GetNextUniqueCode. It is written as StatusOrder for tblStatus
        ' rows and as LeadResponseStatusUC for lead response rows.
        Dim UniqueCode As Long
        ' Holds the source description, truncated to 25 characters for tblStatus rows and to 50
        ' characters for lead response rows.
        Dim CurrentStatusDescriptionString As String

        'Amort
        sql = "SELECT * FROM Amort"
        ' Each section follows the same pattern: load the source rows, then read them by column
        ' name. If a named column is absent, the first row read throws and the rest of the method
        ' does not run.
        FillDataTable(sql)
        ' The total drives the progress events. An empty source table gives zero, the loop body
        ' never runs, and the section raises only BeginningImportSet.
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Amort (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")

        ' The row loop runs from zero up to one less than the row count. With no rows, it runs
        ' zero times.
        For i = 0 To dt.Rows.Count - 1
            ' The flag is checked before every row in every section. Exiting here skips all later
            ' sections and also skips FinishedImportSet, so listeners receive no finish event
            ' after a cancel.
            If CancelProcess = True Then
                Exit Sub
            End If
            ' Converts to a one-based position for the progress text. For example, the third of
            ' ten rows reports "3 of 10".
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Amort " & count & " of " & totalcount)
            ' Concatenating with "" turns a DBNull column value into an empty string, so a null
            ' Amort reaches GetUC as "" rather than raising an error.
            Call GetUC(eLogicalLookupTables.etblAmort, dt.Rows(i)("Amort") & "")
        Next

        'BuildingType (Property Classification)
        sql = "SELECT * FROM Borough"
        sql = "SELECT * FROM BuildingType"
        ' BuildingType rows are imported into the property classification list, which matches the
        ' "Property Classification" wording in the progress text.
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Property Classification (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")

        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Property Classification " & count & " of " & totalcount)
            ' The value is read from the BuildingType column. An empty or null value is still
            ' passed on as "".
            Call GetUC(eLogicalLookupTables.etblPropertyClassification, dt.Rows(i)("BuildingType") & "")
        Next

        'ContactStatus (Status - Contact)
        sql = "SELECT * FROM ContactStatus"
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Status - Contact (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        ' Unlike the GetUC sections, this loop writes tblStatus directly under StatusType
        ' 'Contact', with its own existence check and insert.
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Status - Contact " & count & " of " & totalcount)
            ' Truncation happens before upper-casing. For example, "closed" becomes "CLOSE", and a
            ' null code becomes "", which is then matched and inserted like any other code.
            CurrentStatusCodeString = UCase(Left(dt.Rows(i)("Code") & "", 5))
            ' Contact statuses take their description from the Status column, while quote and deal
            ' statuses use Description. Anything beyond 25 characters is dropped.
            CurrentStatusDescriptionString = Left(dt.Rows(i)("Status") & "", 25)

            'if not a recurrnce, save
            SRDBAccess.SQL = "SELECT * FROM tblStatus WHERE StatusType='Contact' AND StatusCode='" & FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusCodeString) & "'"
            ' The code text is passed through SQLFormat.Apostrophe before being placed inside the
            ' quoted literal, as every text value in these hand-built statements is. The command
            ' is then re-initialised for the new SQL.
            SRDBAccess.InitializeCommand()

            ' The lookup is scoped to StatusType 'Contact', so the same code may already exist
            ' under another status type without blocking this insert.
            CodeExistsTable = SRDBAccess.GetDataTable()

            ' A row is inserted only when the lookup returns nothing. Because the check runs after
            ' each earlier insert, two source codes that truncate to the same key only add the
            ' first. For example, "CLOSED1" and "CLOSED2" both become "CLOSE", and the second is
            ' skipped.
            If CodeExistsTable.Rows.Count = 0 Then
                'does not exist yet, so get unique code, and insert
                UniqueCode = SRDBAccess.GetNextUniqueCode("tblStatus", "StatusOrder", "StatusType='Contact'", 0, False)
                ' Writes the code, the description, the literal type 'Contact' and the obtained
                ' order value. Only these four columns are supplied.
                SRDBAccess.SQL = "INSERT INTO tblStatus(StatusCode, StatusDescription, StatusType, StatusOrder) VALUES('" & _
                    FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusCodeString) & "', '" & _
                    FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusDescriptionString) & "', 'Contact'," & UniqueCode & ")"
                SRDBAccess.InitializeCommand()
                ' Executes the INSERT text that was just set. No result from it is read, and the
                ' loop moves straight on to the next source row.
                SRDBAccess.ExecuteStoredProcedure()
            Else
                'already exists.. do. nothing
            End If

        Next

        'ContactType (Contact Entry Types)
        sql = "SELECT * FROM ContactType"
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Contact Entry Types (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")

        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Contact Entry Types " & count & " of " & totalcount)
            ' ContactType rows go to the etblABookEntryType list, which the progress text labels
            ' as contact entry types.
            Call GetUC(eLogicalLookupTables.etblABookEntryType, dt.Rows(i)("ContactType") & "")
        Next

        'ExpenseTypes
        sql = "SELECT * FROM ExpenseTitles"
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Expense Types (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")

        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Expense Types " & count & " of " & totalcount)
            ' Expense types come from the Title column of ExpenseTitles. The rent expense section
            ' below also feeds this same list.
            Call GetUC(eLogicalLookupTables.etblExpenseTypes, dt.Rows(i)("Title") & "")
        Next

        'IncomeTypes
        sql = "SELECT * FROM IncomeTitles"
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Income Types (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Income Types " & count & " of " & totalcount)
            ' Income types also read a column named Title, but from IncomeTitles, and they go to
            ' the etblAddIncome list.
            Call GetUC(eLogicalLookupTables.etblAddIncome, dt.Rows(i)("Title") & "")
        Next

        'Industries (tenant)
        sql = "SELECT * FROM Industries"
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Industries (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Industries " & count & " of " & totalcount)
            ' Industry values go to the tenant industry lookup list.
            Call GetUC(eLogicalLookupTables.etblLookupTenantIndustry, dt.Rows(i)("Industry") & "")
        Next

        'LoanTypes
        sql = "SELECT * FROM LoanType"
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Loan Types (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Loan Types " & count & " of " & totalcount)
            ' Loan types are read from the LoanType column and passed to GetUC unchanged, apart
            ' from turning null into "".
            Call GetUC(eLogicalLookupTables.etblLoanTypes, dt.Rows(i)("LoanType") & "")
        Next

        'Options
        sql = "SELECT * FROM Options"
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Options (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Options " & count & " of " & totalcount)
            ' The Options column of the Options table goes to the etblOptions list.
            Call GetUC(eLogicalLookupTables.etblOptions, dt.Rows(i)("Options") & "")
        Next

        'PrepaymentPenalty
        sql = "SELECT * FROM PrepaymentPenalty"
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Prepayment Penalty (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Prepayment Penalty " & count & " of " & totalcount)
            ' Prepayment penalty text comes from the PrePaymentPenalty column.
            Call GetUC(eLogicalLookupTables.etblPrePaymentPenalty, dt.Rows(i)("PrePaymentPenalty") & "")
        Next

        'Priorities
        sql = "SELECT * FROM Priorities"
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Priorities (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Priorities " & count & " of " & totalcount)
            ' Priorities come from the Priority column, which is singular although the table name
            ' is plural.
            Call GetUC(eLogicalLookupTables.etblPriorities, dt.Rows(i)("Priority") & "")
        Next

        'QuoteStatuses (Status Quote)
        sql = "SELECT * FROM QuoteStatuses ORDER BY ListOrder"
        ' ORDER BY ListOrder makes the rows arrive in list order, so new quote statuses are
        ' inserted, and receive their StatusOrder values, in that sequence.
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Status - Quote (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Status - Quote " & count & " of " & totalcount)
            CurrentStatusCodeString = UCase(Left(dt.Rows(i)("Code") & "", 5))
            CurrentStatusDescriptionString = Left(dt.Rows(i)("Description") & "", 25)

            'if not a recurrnce, save
            SRDBAccess.SQL = "SELECT * FROM tblStatus WHERE StatusType='Quote' AND StatusCode='" & FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusCodeString) & "'"
            SRDBAccess.InitializeCommand()

            CodeExistsTable = SRDBAccess.GetDataTable()

            ' Same insert-if-absent rule as the contact statuses, but scoped to StatusType 'Quote'
            ' and using Description as the description source.
            If CodeExistsTable.Rows.Count = 0 Then
                'does not exist yet, so get unique code, and insert
                UniqueCode = SRDBAccess.GetNextUniqueCode("tblStatus", "StatusOrder", "StatusType='Quote'", 0, False)
                SRDBAccess.SQL = "INSERT INTO tblStatus(StatusCode, StatusDescription, StatusType, StatusOrder) VALUES('" & _
                    FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusCodeString) & "', '" & _
                    FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusDescriptionString) & "', 'Quote'," & UniqueCode & ")"
                SRDBAccess.InitializeCommand()
                SRDBAccess.ExecuteStoredProcedure()
            Else
                'already exists.. do. nothing
            End If

        Next

        'ExpenseTypes or RentExpenseTitles
        sql = "SELECT * FROM RentExpenseTitles"
        ' Rent expense titles go to etblExpenseTypes, the same list as ExpenseTitles. Any handling
        ' of a title that appears in both tables is left to GetUC.
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Rent Expense Types (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")

        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Rent Expense Types " & count & " of " & totalcount)
            Call GetUC(eLogicalLookupTables.etblExpenseTypes, dt.Rows(i)("Title") & "")
        Next

        'StatusFinancing
        sql = "SELECT * FROM Status WHERE NOT ReportOrderFinancing IS NULL ORDER BY ReportOrderFinancing"
        ' One source Status table feeds three status types. Each type takes only the rows whose
        ' matching ReportOrder column is not null, in that column's order, so a row with several
        ' such columns set is imported under each of those types.
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Status - Financing (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Status - Financing " & count & " of " & totalcount)
            CurrentStatusCodeString = UCase(Left(dt.Rows(i)("Code") & "", 5))
            CurrentStatusDescriptionString = Left(dt.Rows(i)("Description") & "", 25)

            'if not a recurrnce, save
            SRDBAccess.SQL = "SELECT * FROM tblStatus WHERE StatusType='FinancingDeal' AND StatusCode='" & FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusCodeString) & "'"
            SRDBAccess.InitializeCommand()

            CodeExistsTable = SRDBAccess.GetDataTable()

            ' Deal statuses are keyed by StatusType 'FinancingDeal' and the five-character code. A
            ' code already present for this type is left unchanged, including its description.
            If CodeExistsTable.Rows.Count = 0 Then
                'does not exist yet, so get unique code, and insert
                UniqueCode = SRDBAccess.GetNextUniqueCode("tblStatus", "StatusOrder", "StatusType='FinancingDeal'", 0, False)
                SRDBAccess.SQL = "INSERT INTO tblStatus(StatusCode, StatusDescription, StatusType, StatusOrder) VALUES('" & _
                    FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusCodeString) & "', '" & _
                    FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusDescriptionString) & "', 'FinancingDeal'," & UniqueCode & ")"
                SRDBAccess.InitializeCommand()
                SRDBAccess.ExecuteStoredProcedure()
            Else
                'already exists.. do. nothing
            End If

        Next

        'StatusBrokerage
        sql = "SELECT * FROM Status WHERE NOT ReportOrderSale IS NULL ORDER BY ReportOrderSale"
        ' The brokerage section filters the source Status rows on ReportOrderSale, which is
        ' different from the ReportOrderBrokerage name one might expect.
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Status - Brokerage (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Status - Brokerage " & count & " of " & totalcount)
            CurrentStatusCodeString = UCase(Left(dt.Rows(i)("Code") & "", 5))
            CurrentStatusDescriptionString = Left(dt.Rows(i)("Description") & "", 25)

            'if not a recurrnce, save
            SRDBAccess.SQL = "SELECT * FROM tblStatus WHERE StatusType='BrokerageDeal' AND StatusCode='" & FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusCodeString) & "'"
            SRDBAccess.InitializeCommand()

            CodeExistsTable = SRDBAccess.GetDataTable()

            ' Inserts under StatusType 'BrokerageDeal' only when that type has no row with this
            ' code yet.
            If CodeExistsTable.Rows.Count = 0 Then
                'does not exist yet, so get unique code, and insert
                UniqueCode = SRDBAccess.GetNextUniqueCode("tblStatus", "StatusOrder", "StatusType='BrokerageDeal'", 0, False)
                SRDBAccess.SQL = "INSERT INTO tblStatus(StatusCode, StatusDescription, StatusType, StatusOrder) VALUES('" & _
                    FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusCodeString) & "', '" & _
                    FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusDescriptionString) & "', 'BrokerageDeal'," & UniqueCode & ")"
                SRDBAccess.InitializeCommand()
                SRDBAccess.ExecuteStoredProcedure()
            Else
                'already exists.. do. nothing
            End If

        Next

        'StatusLeasing
        sql = "SELECT * FROM Status WHERE NOT ReportOrderLeasing IS NULL ORDER BY ReportOrderLeasing"
        ' Leasing statuses use the rows with a non-null ReportOrderLeasing, taken in that column's
        ' order.
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Status - Leasing (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Status - Leasing " & count & " of " & totalcount)
            CurrentStatusCodeString = UCase(Left(dt.Rows(i)("Code") & "", 5))
            CurrentStatusDescriptionString = Left(dt.Rows(i)("Description") & "", 25)

            'if not a recurrnce, save
            SRDBAccess.SQL = "SELECT * FROM tblStatus WHERE StatusType='LeasingDeal' AND StatusCode='" & FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusCodeString) & "'"
            SRDBAccess.InitializeCommand()

            CodeExistsTable = SRDBAccess.GetDataTable()

            ' Inserts under StatusType 'LeasingDeal' only when that type has no row with this code
            ' yet.
            If CodeExistsTable.Rows.Count = 0 Then
                'does not exist yet, so get unique code, and insert
                UniqueCode = SRDBAccess.GetNextUniqueCode("tblStatus", "StatusOrder", "StatusType='LeasingDeal'", 0, False)
                SRDBAccess.SQL = "INSERT INTO tblStatus(StatusCode, StatusDescription, StatusType, StatusOrder) VALUES('" & _
                    FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusCodeString) & "', '" & _
                    FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusDescriptionString) & "', 'LeasingDeal'," & UniqueCode & ")"
                SRDBAccess.InitializeCommand()
                SRDBAccess.ExecuteStoredProcedure()
            Else
                'already exists.. do. nothing
            End If

        Next

        'Terms
        sql = "SELECT * FROM Terms"
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Terms (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Terms " & count & " of " & totalcount)
            ' Terms values go to the etblTerm list through GetUC.
            Call GetUC(eLogicalLookupTables.etblTerm, dt.Rows(i)("Terms") & "")
        Next

        'LeadStatus (Status - Lead)
        sql = "SELECT * FROM LeadStatus ORDER BY Code"
        ' Lead statuses are taken in Code order, so they receive their StatusOrder values in that
        ' sequence.
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Status - Leads (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Status - Lead " & count & " of " & totalcount)
            CurrentStatusCodeString = UCase(Left(dt.Rows(i)("Code") & "", 5))
            ' As with contact statuses, the description comes from the Status column and is cut to
            ' 25 characters.
            CurrentStatusDescriptionString = Left(dt.Rows(i)("Status") & "", 25)

            'if not a recurrnce, save
            SRDBAccess.SQL = "SELECT * FROM tblStatus WHERE StatusType='Lead' AND StatusCode='" & FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusCodeString) & "'"
            SRDBAccess.InitializeCommand()

            CodeExistsTable = SRDBAccess.GetDataTable()

            ' Inserts under StatusType 'Lead' only when that type has no row with this code yet.
            If CodeExistsTable.Rows.Count = 0 Then
                'does not exist yet, so get unique code, and insert
                UniqueCode = SRDBAccess.GetNextUniqueCode("tblStatus", "StatusOrder", "StatusType='Lead'", 0, False)
                SRDBAccess.SQL = "INSERT INTO tblStatus(StatusCode, StatusDescription, StatusType, StatusOrder) VALUES('" & _
                    FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusCodeString) & "', '" & _
                    FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusDescriptionString) & "', 'Lead'," & UniqueCode & ")"
                SRDBAccess.InitializeCommand()
                SRDBAccess.ExecuteStoredProcedure()
            Else
                'already exists.. do. nothing
            End If
        Next

        'LeadResponseStatus
        sql = "SELECT * FROM LeadResponseStatus ORDER BY Code"
        FillDataTable(sql)
        totalcount = dt.Rows.Count
        'reset the progress bar to 1 of however many there are
        RaiseEvent BeginningImportSet(CInt(totalcount), "Importing Lookup - Status - Lead Responses (" & Me.currentstepnumber & " of " & Me.totalnumbersteps & ")")
        For i = 0 To dt.Rows.Count - 1
            If CancelProcess = True Then
                Exit Sub
            End If
            count = i + 1
            'update progress bar
            RaiseEvent ProcessingImportSet(CInt(count), CInt(totalcount), "Importing Lookup - Status - Lead Response " & count & " of " & totalcount)
            ' Lead response statuses carry no code here. The description itself, cut to 50
            ' characters, is both the match key and the stored value.
            CurrentStatusDescriptionString = Left(dt.Rows(i)("StatusDesc") & "", 50)

            'if not a recurrnce, save
            SRDBAccess.SQL = "SELECT * FROM tblLeadResponseStatus " & _
                "WHERE LeadResponseStatus='" & FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusDescriptionString) & "'"
            ' The existence check compares the truncated description against LeadResponseStatus.
            ' Two source descriptions that agree in their first 50 characters therefore produce
            ' only one row.
            SRDBAccess.InitializeCommand()

            CodeExistsTable = SRDBAccess.GetDataTable()

            ' Only absent descriptions are inserted. Existing rows keep their current flag values
            ' even when the source ReturnOnResponse value differs.
            If CodeExistsTable.Rows.Count = 0 Then
                'does not exist yet, so get unique code, and insert
                UniqueCode = SRDBAccess.GetNextUniqueCode("tblLeadResponseStatus", "LeadResponseStatusUC", "", 0, False)
                ' The two flags are always opposite, both derived from ReturnOnResponse. If it
                ' reads as true, ShowForFollowup is 0 and ShowForReturn is 1. If it reads as
                ' false, or is null and so becomes "", the values are 1 and 0, as far as
                ' GetBooleanFromString treats "" as false.
                SRDBAccess.SQL = "INSERT INTO tblLeadResponseStatus(LeadResponseStatusUC, LeadResponseStatus, " & _
                    "LeadResponseStatusShowForFollowup, LeadResponseStatusShowForReturn) " & _
                    "VALUES(" & UniqueCode & ", '" & FenriLio.Functions.SQLFormat.Apostrophe(CurrentStatusDescriptionString) & "', " & _
                    IIf(FenriLio.Functions.DataFormat.GetBooleanFromString(dt.Rows(CInt(i))("ReturnOnResponse") & ""), "0", "1") & ", " & _
                    IIf(FenriLio.Functions.DataFormat.GetBooleanFromString(dt.Rows(CInt(i))("ReturnOnResponse") & ""), "1", "0") & ")"

                SRDBAccess.InitializeCommand()
                ' Executes the INSERT text that was just built for tblLeadResponseStatus. No
                ' result from it is read.
                SRDBAccess.ExecuteStoredProcedure()
            Else
                'already exists.. do. nothing
            End If

        Next

        ' Raised only when all nineteen sections run to the end. A cancel exits earlier, so this
        ' event is not raised.
        RaiseEvent FinishedImportSet()

    End Sub


End Class
