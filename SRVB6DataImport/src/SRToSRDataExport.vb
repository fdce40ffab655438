' Moves one user's data from a local database into a network database, and can reverse such a move
' later. ExportRealEstate2002 prepares the network database, records an import row, runs eleven
' export steps in a fixed order, and then moves the local license key onto the target user.
' UndoImportFromRealEstate2002 reads the old-to-new key map kept for that import and deletes each
' mapped record, one table at a time. Both report progress through the events, using the shared
' step counters, and both reset and honor one cancel flag. Code that takes no explicit config uses
' the global connection that UseConfigInfo switches, so each switch must be undone afterwards.
Option Strict Off
Option Explicit On


Imports SRBusinessLogic
Imports System.Data.SqlClient
Imports FenriLio.Functions
Imports FenriLio.Enums
Imports ZallaLix
Imports System.Environment
Imports FenriLio.PublicVariables
Imports RalneTo
Imports System.Data
Imports SRVB6DataImport.Global.Functions
Imports SRVB6DataImport.Global.Functions.Config
Imports SRVB6DataImport.Global.Functions.Data


Partial Public Class SRToSRDataExport

    ''' <summary>
    ''' Event order: InitializedExport once per run, then BeginningExportSet, ProcessingExportSet
    ''' for each record and FinishedExportSet for each set, and finally FinishedAllExports, which is
    ''' raised even when the run was cancelled.
    ''' </summary>
    Public Event FinishedAllExports As FinishedAllExportsEventHandler
    Public Event InitializedExport As InitializedExportEventHandler
    Public Event FinishedExportSet As FinishedExportSetEventHandler
    Public Event BeginningExportSet As BeginningExportSetEventHandler
    Public Event ExportError As ExportErrorEventHandler
    Public Event ProcessingExportSet As ProcessingExportSetEventHandler

    ''' <summary>
    ''' Address-book key of the target user in the network database; Val turns a missing user into
    ''' 0.
    ''' </summary>
    Private NewUserABookUC As Long
    ''' <summary>
    ''' UndoItems reads these counters for its captions, so each public run must set both before
    ''' calling a step.
    ''' </summary>
    Private currentstepnumber, totalnumbersteps As Integer
    ''' <summary>
    ''' Holds both connection configs and the target login. PrepareDBForExport overwrites the login
    ''' with the value read back from the network database.
    ''' </summary>
    Private spec As clsSRExportSpecifications
    ''' <summary>
    ''' Key of the import row created by PrepareDBForExport. Every map read and write filters on it.
    ''' In UndoImportFromRealEstate2002 a parameter of the same name hides this field.
    ''' </summary>
    Private srimportuc As Long

    ''' <summary>
    ''' Set from outside through CancelProcessing and cleared at the start of each run; the work
    ''' stops only at the next point that checks it.
    ''' </summary>
    Private CancelProcess As Boolean

    Public Sub CancelProcessing()
        Me.CancelProcess = True
    End Sub

    Public Sub ResetProcessing()
        Me.CancelProcess = False
    End Sub

    ''' <summary>
    ''' Returns True only when the run was not cancelled; a cancelled run falls through and returns
    ''' False. An exception still runs the Finally block and then propagates.
    ''' </summary>
    Public Function ExportRealEstate2002(ByVal spec As clsSRExportSpecifications) As Boolean

        Try
            Me.spec = spec

            ' Clears a cancel left over from an earlier run, so a new run is not stopped at once.
            ResetProcessing()

            RaiseEvent InitializedExport()

            ' This global flag stays set for the whole run, and the Finally block clears it again
            ' even on an exception.
            DontDoTimerChecks = True

            ' Must come first: it creates the map tables and the import row, sets srimportuc,
            ' which the later steps write their key maps under, and switches the global connection
            ' to the network database.
            PrepareDBForExport()

            ' The steps run whatever the cancel flag says; only FinishExport below is skipped.
            ' currentstepnumber is updated before each step so its captions show, for example, "(3
            ' of 11)".
            Me.totalnumbersteps = 11
            Me.currentstepnumber = 1
            ExportContactsPhase1()
            Me.currentstepnumber = 2
            ExportPropertiesAndTransactionsPhase1()
            currentstepnumber = 3
            ExportAppointments()
            currentstepnumber = 4
            ExportToDos()
            currentstepnumber = 5
            ExportContactsPhase2()
            Me.currentstepnumber = 6
            ExportPropertiesAndTransactionsPhase2()
            currentstepnumber = 7
            ExportDocuments()
            currentstepnumber = 8
            ExportNotes()
            currentstepnumber = 9
            ExportCommissions() '* (Call ExportCommissions after ExportPropertyAndTransactionPhase2.) *
            currentstepnumber = 10
            ExportStatusHistory()
            currentstepnumber = 11
            ExportContactActivities()

            ' When cancelled, the local license stays active and the target user's row is left
            ' unchanged.
            If Not Me.CancelProcess Then
                FinishExport()
            End If

            RaiseEvent FinishedAllExports()

            If Not Me.CancelProcess Then Return True

        Finally
            DontDoTimerChecks = False

            ' Restores the global connection to the local database on every path, including
            ' exceptions.
            Call UseConfigInfo(spec.oldconfiginfo)
        End Try

    End Function

    ''' <summary>
    ''' Has no declared return type, so it returns Object: True when not cancelled, Nothing
    ''' otherwise. The tables are emptied in the fixed order listed, and the step counter gives
    ''' captions such as "(8 of 12)".
    ''' </summary>
    Public Function UndoImportFromRealEstate2002(ByVal srimportuc As Long)

        Me.ResetProcessing()

        RaiseEvent InitializedExport()

        Me.totalnumbersteps = 12
        Me.currentstepnumber = 1
        UndoTable(srimportuc, eTables.eContactTable)
        Me.currentstepnumber = 2
        UndoTable(srimportuc, eTables.eQuoteTable)
        Me.currentstepnumber = 3
        UndoTable(srimportuc, eTables.eDealFinancingTable)
        Me.currentstepnumber = 4
        UndoTable(srimportuc, eTables.eBidTable)
        Me.currentstepnumber = 5
        UndoTable(srimportuc, eTables.eDealBrokerageTable)
        Me.currentstepnumber = 6
        UndoTable(srimportuc, eTables.eLeaseTable)
        Me.currentstepnumber = 7
        UndoTable(srimportuc, eTables.eDealLeasingTable)
        Me.currentstepnumber = 8
        UndoTable(srimportuc, eTables.eDealTable)
        Me.currentstepnumber = 9
        UndoTable(srimportuc, eTables.ePropertyTable)
        Me.currentstepnumber = 10
        UndoTable(srimportuc, eTables.eAppointmentTable)
        Me.currentstepnumber = 11
        UndoTable(srimportuc, eTables.eTodoTable)
        Me.currentstepnumber = 12
        UndoTable(srimportuc, eTables.eDocumentTable)

        ' A cancelled undo keeps the import row, so srimportuc still identifies this import.
        If Not Me.CancelProcess Then
            FinishUndo(srimportuc)
        End If

        RaiseEvent FinishedAllExports()

        If Not Me.CancelProcess Then Return True

    End Function

    Private Sub FinishUndo(ByVal srimportuc As Long)
        Dim sub_srim As New SRBLSRImport

        sub_srim.DeleteSRImport(srimportuc)
    End Sub

    Private Sub UndoTable(ByVal srimportuc As Long, ByVal tableuc As FenriLio.Enums.eTables)
        Dim dt As DataTable
        Dim sql As String

        ' The table enum is stored as its integer value, matching what SaveNewUC writes for each
        ' table.
        sql = "SELECT NewRecordUC_FK AS UC FROM tblSRImportUCMaps WHERE SRImportUC_FK=" & srimportuc & " AND TableUC_FK=" & CInt(tableuc)

        dt = GetDataTable(sql, Nothing)

        UndoItems(dt, tableuc)
    End Sub

    ''' <summary>
    ''' Picks a caption for the table, announces the set, then deletes each listed new key through
    ''' the matching business object. Contacts, appointments and to-dos also pass CurrentUserID; the
    ''' other tables pass only the key. Properties go through DeletePropertyFake as it stands.
    ''' </summary>
    Private Sub UndoItems(ByVal dt As DataTable, ByVal tableuc As FenriLio.Enums.eTables)
        Dim i As Integer
        Dim currentIndex As Long
        Dim sub_app As New SRBLAppointment
        Dim sub_t As New SRBLToDos
        Dim sub_c As New SRBLAddressBook
        Dim sub_d As New SRBLDeal
        Dim sub_df As New SRBLDealFinancing
        Dim sub_db As New SRBLDealBrokerage
        Dim sub_dl As New SRBLDealLeasing
        Dim sub_q As New SRBLDealFinancingQuote
        Dim sub_b As New SRBLDealBrokerageBid
        Dim sub_o As New SRBLDealLeasingOffer
        Dim sub_p As New SRBLProperty
        Dim sub_doc As New SRBLDocuments
        Dim tablestring As String
        Dim alltablecount As Long

        ' eLeaseTable and eDealLeasingTable both get the caption "Deal Leasing". A table not
        ' listed here leaves tablestring as Nothing.
        Select Case tableuc
            Case eTables.eAppointmentTable
                tablestring = "Appointment"
            Case eTables.eTodoTable
                tablestring = "To Do"
            Case eTables.eContactTable
                tablestring = "Contact"
            Case eTables.eDealTable
                tablestring = "Deal"
            Case eTables.eDealFinancingTable
                tablestring = "Deal Financing"
            Case eTables.eDealBrokerageTable
                tablestring = "Deal Brokerage"
            Case eTables.eDealLeasingTable
                tablestring = "Deal Leasing"
            Case eTables.eQuoteTable
                tablestring = "Quote"
            Case eTables.eBidTable
                tablestring = "Bid"
            Case eTables.eLeaseTable
                tablestring = "Deal Leasing"
            Case eTables.ePropertyTable
                tablestring = "Property"
            Case eTables.eDocumentTable
                tablestring = "Document"
        End Select

        alltablecount = dt.Rows.Count()

        ' The plural comes from special-casing "Property" to "Properties" and appending "s" to
        ' everything else; for example, the to-do step of an undo shows "Deleting To Dos (11 of
        ' 12)".
        RaiseEvent BeginningExportSet(CInt(alltablecount), "Deleting " & IIf(tablestring = "Property", "Properties", tablestring & "s") & " (" & currentstepnumber & " of " & totalnumbersteps & ")")

        For i = 0 To dt.Rows.Count - 1

            ' A cancel leaves the loop without raising FinishedExportSet.
            If Me.CancelProcess Then Exit Sub

            ' Display index is 1-based: row 0 of 40 shows "Deleting Contact 1 of 40".
            currentIndex = i + 1

            RaiseEvent ProcessingExportSet(CInt(currentIndex), CInt(alltablecount), "Deleting " & tablestring & " " & currentIndex & " of " & alltablecount)

            Select Case tableuc
                Case eTables.eAppointmentTable
                    ' Appending "" turns a DBNull key into an empty string, which Val reads as 0
                    ' instead of throwing.
                    sub_app.DeleteAppointment(Val(dt.Rows(i).Item("UC") & ""), CurrentUserID)
                Case eTables.eTodoTable
                    sub_t.DeleteToDo(Val(dt.Rows(i).Item("UC") & ""), CurrentUserID)
                Case eTables.eContactTable
                    sub_c.DeleteContact(Val(dt.Rows(i).Item("UC") & ""), CurrentUserID)
                Case eTables.eDealTable
                    sub_d.DeleteDeal(Val(dt.Rows(i).Item("UC") & ""))
                Case eTables.eDealFinancingTable
                    sub_df.DeleteDealFinancing(Val(dt.Rows(i).Item("UC") & ""))
                Case eTables.eDealBrokerageTable
                    sub_db.DeleteDealBrokerage(Val(dt.Rows(i).Item("UC") & ""))
                Case eTables.eDealLeasingTable
                    sub_dl.DeleteDealLeasing(Val(dt.Rows(i).Item("UC") & ""))
                Case eTables.eQuoteTable
                    sub_q.DeleteDealFinancingQuote(Val(dt.Rows(i).Item("UC") & ""))
                Case eTables.eBidTable
                    sub_b.DeleteDealBrokerageBid(Val(dt.Rows(i).Item("UC") & ""))
                Case eTables.eLeaseTable
                    sub_o.DeleteDealLeasingOffer(Val(dt.Rows(i).Item("UC") & ""))
                Case eTables.ePropertyTable
                    sub_p.DeletePropertyFake(Val(dt.Rows(i).Item("UC") & ""))
                Case eTables.eDocumentTable
                    sub_doc.DeleteDocument(Val(dt.Rows(i).Item("UC") & ""))
            End Select

        Next i

        RaiseEvent FinishedExportSet()

    End Sub


    ''' <summary>
    ''' Returns False and shows a message when both configs name the same server and database,
    ''' compared case-insensitively. Otherwise it compares the VersionNumber text from each database
    ''' as exact strings, so "5.1" and "5.10" count as different.
    ''' </summary>
    Public Shared Function CheckDBVersion(ByVal oldconfiginfo As clsConfigInfo, ByVal newconfiginfo As clsConfigInfo) As Boolean
        Dim versionnumber_new, versionnumber_old As String
        Dim sql As String

        If LCase(oldconfiginfo.DBServer) = LCase(newconfiginfo.DBServer) And LCase(oldconfiginfo.DBDatabase) = LCase(newconfiginfo.DBDatabase) Then

            MsgBox("The network and local databases are the same.  Please correct!", MsgBoxStyle.Exclamation, "Can not export")

            Exit Function
        End If

        sql = "SELECT VersionNumber FROM tblProgramSettings"

        versionnumber_new = GetDataFromSql(sql, newconfiginfo)
        versionnumber_old = GetDataFromSql(sql, oldconfiginfo)

        If versionnumber_new = versionnumber_old Then
            Return True
        Else
            MsgBox("The network TalneVio is version " & versionnumber_new & " and the local TalneVio version is " & versionnumber_old & ".  Please correct!", MsgBoxStyle.Exclamation, "Can not export")
        End If

    End Function

    ''' <summary>
    ''' Authenticates against the network database by switching the global connection to it, and
    ''' switches back in Finally. Returns True only for a valid login that also passes the team
    ''' rules. When teams are enabled and filtered, the user must not be an admin of team 1 and must
    ''' belong to some other team.
    ''' </summary>
    Public Shared Function CheckUserCredentials(ByVal oldconfiginfo As clsConfigInfo, ByVal newconfiginfo As clsConfigInfo, ByVal username As String, ByVal password As String) As Boolean
        Dim usersec As SRBLUserSecurity
        Dim dt As DataTable
        Dim sql As String
        Dim teamenabled As Boolean
        Dim filterbyadminsteam As Boolean
        Dim teamuc As String

        UseConfigInfo(newconfiginfo)

        usersec = New SRBLUserSecurity

        ' Only the username/password mismatch exception is caught and shown as a message; any
        ' other exception propagates after the connection is restored.
        Try

            If usersec.AuthenticateUser(username, password) Then

                sql = "SELECT EnableTeams, FilterByTeams FROM tblAdminTeamSettings"

                dt = GetDataTable(sql, newconfiginfo)

                ' Reads only the first settings row; an empty tblAdminTeamSettings makes Rows(0)
                ' throw.
                teamenabled = GetBooleanFromString(dt.Rows(0).Item("EnableTeams") & "")
                filterbyadminsteam = GetBooleanFromString(dt.Rows(0).Item("FilterByTeams") & "")

                If teamenabled And filterbyadminsteam Then

                    sql = "SELECT UserID_FK FROM tblTeamMembers WHERE TeamUC_FK=1 AND IsAdmin=1 AND UserID_FK='" & SQLFormat.Apostrophe(username) & "'"

                    teamuc = GetDataFromSql(sql, newconfiginfo)

                    ' A non-empty result means the user is an admin member of team 1, which blocks
                    ' the export.
                    If teamuc <> "" Then

                        MsgBox(username & " is an IS Admin.  You can not export information to the user account of an IS Admin.  Please try again!", MsgBoxStyle.Exclamation, "Can not export")

                        Exit Function
                    End If

                    sql = "SELECT UserID_FK FROM tblTeamMembers WHERE TeamUC_FK<>1 AND UserID_FK='" & SQLFormat.Apostrophe(username) & "'"

                    teamuc = GetDataFromSql(sql, newconfiginfo)

                    'Check if the user is in a team
                    If teamuc = "" Then

                        MsgBox(username & " is not part of any team.  Since the network version is a team-enabled environment, you can only  export data to a user account that is part of a team.  Please try again!", MsgBoxStyle.Exclamation, "Can not export")

                        Exit Function
                    End If
                End If

                Return True

            Else
                Exit Function
            End If

        Catch excep As SRBusinessLogic.SRBLExceptionUserNameAndPasswordMismatch
            MsgBox("Username and/or password are invalid!", MsgBoxStyle.Exclamation, "Can not export")
        Finally
            UseConfigInfo(oldconfiginfo)
        End Try

    End Function

    ''' <summary>
    ''' Reads the local license key, marks every local license row inactive, then activates the
    ''' target user in the network database and stores the key on that user's row. Finally it writes
    ''' the network config folder to the registry.
    ''' </summary>
    Private Sub FinishExport()
        Dim sql, LicenseKey As String
        Dim writekeyex As SRCRegEdit

        sql = "SELECT LicenseKey FROM tblLicense"
        LicenseKey = GetDataFromSql(sql, spec.oldconfiginfo)

        sql = "UPDATE tblLicense SET Active=0"
        Call ExecuteSQL(sql, spec.oldconfiginfo)

        ' The ALTER fails when the column already exists. The error is swallowed, so repeated
        ' exports still reach the UPDATE below.
        Try
            sql = " ALTER TABLE tblUserSecurity ADD IndividualLicenseKey char(50)"
            Call ExecuteSQL(sql, spec.newconfiginfo)
        Catch exep As Exception

        End Try

        sql = "UPDATE tblUserSecurity SET Active=1, IndividualLicenseKey='" & SQLFormat.Apostrophe(LicenseKey) & "' WHERE UserID='" & SQLFormat.Apostrophe(spec.NewUserLogin) & "'"
        Call ExecuteSQL(sql, spec.newconfiginfo)

        writekeyex = New SRCRegEdit("TalneVio LLC", "TalneVio")
        ' Stores the directory part of the network config path with a trailing backslash added.
        writekeyex.RegistryWriteKey("Database", "NetworkServer", GetDirFromFullPath(spec.newconfiginfo.ConfigPath) & "\", False)
    End Sub

    Private Sub PrepareDBForExport()
        Dim sql As String
        Dim sub_srim As SRBLSRImport
        Dim sub_srimp As clsSRImport

        ' The "if not exists" guard makes this safe to repeat, so a second export reuses the
        ' existing table and its earlier rows.
        sql = "if not exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tblSRImports]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) CREATE TABLE [dbo].[tblSRImports] ( [SRImportUC] [int] NOT NULL , [SRImportDateTime] [datetime] NULL , [SRImportFromComputerName] [varchar] (100) COLLATE SQL_Latin1_General_CP1_CI_AS NULL , [SRImportUserName] [varchar] (100) COLLATE SQL_Latin1_General_CP1_CI_AS NULL) ON [PRIMARY]"

        Call ExecuteSQL(sql, spec.newconfiginfo)

        sql = "if not exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tblSRImportUCMaps]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) CREATE TABLE [dbo].[tblSRImportUCMaps] ( [SRImportUC_FK] [int] NULL , [TableUC_FK] [int] NULL , [OldRecordUC_FK] [int] NULL , [NewRecordUC_FK] [int] NULL) ON [PRIMARY]"

        Call ExecuteSQL(sql, spec.newconfiginfo)

        ' CREATE PROC fails when the procedure already exists. Because all four share one Try, the
        ' first failure also skips the procedures after it.
        Try
            sql = "CREATE PROC dbo.usp_AddSRImport(@SRImportUC int, @SRImportDateTime datetime, @SRImportFromComputerName varchar(100), @SRImportUserName varchar(100)) AS" & vbTab & "INSERT INTO dbo.tblSRImports (SRImportUC, SRImportDateTime, SRImportFromComputerName, SRImportUserName) VALUES(@SRImportUC, @SRImportDateTime, @SRImportFromComputerName, @SRImportUserName)"
            Call ExecuteSQL(sql, spec.newconfiginfo)
            sql = "CREATE PROC dbo.usp_DeleteSRImport(@SRImportUC int) AS DELETE FROM dbo.tblSRImports WHERE SRImportUC = @SRImportUC"
            Call ExecuteSQL(sql, spec.newconfiginfo)
            sql = "CREATE PROC dbo.usp_GetSRImport(@SRImportUC int) AS SELECT * FROM dbo.tblSRImports WHERE SRImportUC = @SRImportUC"
            Call ExecuteSQL(sql, spec.newconfiginfo)
            sql = "CREATE PROC dbo.usp_UpdateSRImport(@SRImportUC int, @SRImportDateTime datetime, @SRImportFromComputerName varchar(100), @SRImportUserName varchar(100)) AS UPDATE(dbo.tblSRImports) SET SRImportUC = @SRImportUC, SRImportDateTime = @SRImportDateTime, SRImportFromComputerName = @SRImportFromComputerName, SRImportUserName = @SRImportUserName WHERE SRImportUC = @SRImportUC"
            Call ExecuteSQL(sql, spec.newconfiginfo)
        Catch e As Exception
        End Try

        ' Replaces the login with the value stored in the network database; if no such user
        ' exists, it becomes whatever GetDataFromSql returns for no row.
        spec.NewUserLogin = GetDataFromSql("SELECT UserID FROM tblUserSecurity WHERE UserID='" & SQLFormat.Apostrophe(spec.NewUserLogin) & "'", spec.newconfiginfo)

        NewUserABookUC = Val(GetDataFromSql("SELECT ABookUniqueCode_FK FROM tblUserSecurity WHERE UserID='" & SQLFormat.Apostrophe(spec.NewUserLogin) & "'", spec.newconfiginfo))

        ' SaveSRImport below takes no config, so the global connection must already point at the
        ' network database.
        Call UseConfigInfo(spec.newconfiginfo)

        sub_srim = New SRBLSRImport
        sub_srimp = New clsSRImport

        sub_srimp.SRImportDateTime = GetNow("")
        sub_srimp.SRImportUserName = spec.NewUserLogin
        sub_srimp.SRImportFromComputerName = MachineName

        sub_srim.SaveSRImport(sub_srimp)

        ' The import key is read back from the saved object and scopes every later map row.
        srimportuc = CLng(sub_srimp.SRImportUC)

    End Sub

    ''' <summary>
    ''' Returns the new key that this import recorded for an old key of the given table, as the text
    ''' GetDataFromSql returns; exports use it to rewrite foreign keys in related records.
    ''' </summary>
    Private Function GetNewUC(ByVal tableuc As Long, ByVal oldrecorduc As Long) As String
        Dim sql As String

        sql = "SELECT NewRecordUC_FK FROM tblSRImportUCMaps WHERE SRImportUC_FK=" & srimportuc & " AND TableUC_FK=" & tableuc & " AND OldRecordUC_FK=" & oldrecorduc

        Return GetDataFromSql(sql, spec.newconfiginfo)
    End Function

    Private Sub SaveNewUC(ByVal tableuc As Long, ByVal oldrecorduc As Long, ByVal newrecorduc As Long)
        Dim sql As String

        ' Upsert: if a map row for (import, table, old key) already exists, its new key is
        ' overwritten; otherwise a row is inserted. For example, saving table 3 with old key 10
        ' and new key 55, and then again with new key 60, leaves one row pointing to 60.
        sql = "if exists (select * from tblSRImportUCMaps WHERE SRImportUC_FK=" & srimportuc & " AND TableUC_FK=" & tableuc & " AND OldRecordUC_FK=" & oldrecorduc & ") UPDATE tblSRImportUCMaps SET NewRecordUC_FK=" & newrecorduc & " WHERE SRImportUC_FK=" & srimportuc & " AND TableUC_FK=" & tableuc & " AND OldRecordUC_FK=" & oldrecorduc & " else INSERT INTO tblSRImportUCMaps(SRImportUC_FK, TableUC_FK, OldRecordUC_FK, NewRecordUC_FK) VALUES(" & srimportuc & "," & tableuc & "," & oldrecorduc & "," & newrecorduc & ")"

        Call ExecuteSQL(sql, spec.newconfiginfo)

        '*** Save New UC in the ImportMap table so that it can be used later to set the foreign key field
        '--- in the related table.

    End Sub

    ''' <summary>
    ''' Pairs the two comma lists by position: "3,7" with "12,15" saves the maps 3→12 and 7→15.
    ''' newrecorducs must have at least as many entries as oldrecorducs, or the indexing throws.
    ''' </summary>
    Private Sub SaveNewUCs(ByVal tableuc As Long, ByVal oldrecorducs As String, ByVal newrecorducs As String)
        Dim i As Integer
        Dim oldarr() As String
        Dim newarr() As String

        oldarr = Split(oldrecorducs, ",")
        newarr = Split(newrecorducs, ",")

        For i = LBound(oldarr) To UBound(oldarr)

            Call SaveNewUC(tableuc, Val(oldarr(i)), Val(newarr(i)))

        Next i

    End Sub

    ''' <summary>
    ''' Overwrites the four global connection fields, so every later call that takes no config goes
    ''' to this database until the next switch.
    ''' </summary>
    Private Shared Sub UseConfigInfo(ByVal configinfo As clsConfigInfo)
        ZallaLix.clsSYSATRAGlobal.DBDatabase = configinfo.DBDatabase
        ZallaLix.clsSYSATRAGlobal.DBDecryptLogin = configinfo.DBDecryptLogin
        ZallaLix.clsSYSATRAGlobal.DBDecrytPassword = configinfo.DBDecrytPassword
        ZallaLix.clsSYSATRAGlobal.DBServer = configinfo.DBServer
    End Sub

End Class
