' Copies a Jet database to a unique name in a backup folder, opens that copy over OLE DB and
' checks its version. It then records the import on the network side and runs thirteen import
' stages in a fixed order, raising events for initialization, errors and completion. The stages
' share the connection cn and the scratch fields cmd, adapt, dt and sql, which each helper call
' overwrites; DisposeObjects releases them. A cancel flag is set by CancelProcessing and cleared
' at the start of every import. The result is True only if the version check passes and the flag
' is still clear after the last stage.
Option Strict Off
Option Explicit On 
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbParameter
Imports VB = Microsoft.VisualBasic


Partial Public Class SRVB6DataImport
    ''' <summary>
    ''' InitializedImport is raised once the connection to the copied database is open, before the
    ''' version check.
    ''' </summary>
    Public Event InitializedImport As InitializedImportEventHandler
    Public Event FinishedImportSet As FinishedImportSetEventHandler
    Public Event BeginningImportSet As BeginningImportSetEventHandler
    Public Event ProcessingImportSet As ProcessingImportSetEventHandler
    Public Event ImportError As ImportErrorEventHandler
    Public Event FinishedAllImports As FinishedAllImportsEventHandler

    Dim fieldnames As String
    Dim fieldtitles As String
    Dim fieldtypes As String
    ''' <summary>
    ''' Set by ImportRealEstateMDB before each stage, counting 1 to totalnumbersteps (13).
    ''' </summary>
    Dim currentstepnumber As Integer
    Dim totalnumbersteps As Integer
    ''' <summary>
    ''' Directory of the source database, not of the backup copy.
    ''' </summary>
    Dim TheDrive As String

    ''' <summary>
    ''' Each helper call replaces cmd, adapt and dt, so a caller must finish reading dt before it
    ''' calls another helper.
    ''' </summary>
    Private cn As OleDbConnection
    Private cmd As OleDbCommand
    Private adapt As OleDbDataAdapter
    Private spec As clsVB6ImportSpecifications
    Private dt As DataTable
    Private sql As String
    ''' <summary>
    ''' Counts the numeric suffix while the backup file name is being made unique.
    ''' </summary>
    Dim i As Long

    Private count As Long
    Private totalcount As Long

    Private Const MAX_INTERVALS As Integer = 100

    Private CancelProcess As Boolean


    ''' <summary>
    ''' Only sets the flag; ImportRealEstateMDB reads it after all stages to choose its return
    ''' value.
    ''' </summary>
    Public Sub CancelProcessing()
        CancelProcess = True
    End Sub

    'Reset after canceling
    Public Sub ResetProcessing()
        CancelProcess = False
    End Sub


    ''' <summary>
    ''' Returns False unless the copied database passes CheckDBVersion and no cancel was requested;
    ''' exceptions from the stages are not caught here.
    ''' </summary>
    Public Function ImportRealEstateMDB(ByVal spec As clsVB6ImportSpecifications) As Boolean
        Dim cnStr As String
        Dim NewFileName As String
        Dim docdir As String
        Dim docfull As String
        docdir = FenriLio.Functions.Document.GetDirFromFullPath(spec.DBPath)
        Dim dotpos As Integer
        Dim docbaseext As String
        docfull = FenriLio.Functions.Document.GetDocumentNameWExtFromPath(spec.DBPath)
        Dim docbase As String

        ' The backup name is always made unique, also when the backup folder is the source folder.


            dotpos = InStr(docfull, ".")

            ' InStr finds the first dot, so "data.mdb" gives dotpos 5, extension "mdb" and base
            ' "data", while "a.b.mdb" gives extension "b.mdb".
            docbaseext = Mid(docfull, dotpos + 1, Len(docfull) - dotpos + 1)

            docbase = Mid(docfull, 1, dotpos - 1)

            i = 0
            ' Tries "data.mdb", then "data-1.mdb", "data-2.mdb" and so on, until no file with that
            ' name exists in the backup folder.
            While FenriLio.Functions.Document.FileExists(spec.sourcefilebackuppath & "\" & docbase & IIf(i = 0, "", "-" & CStr(i)) & "." & docbaseext)
                i = i + 1
            End While

            'set the new file name
            docfull = docbase & IIf(i = 0, "", "-" & CStr(i)) & "." & docbaseext

        'Copy file to raw data storage
        NewFileName = spec.sourcefilebackuppath & "\" & docfull
        TheDrive = FenriLio.Functions.Document.GetDirFromFullPath(spec.DBPath)
        ' Overwrite is allowed, but the name was already checked to be free.
        FenriLio.Functions.Document.CopyFile(spec.DBPath, NewFileName, True)

        ' Opens the backup copy, not the original, so the ALTER TABLE statements and later changes
        ' touch only the copy.
        cnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & NewFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        Me.spec = spec
        ' Clears any cancel left over from an earlier run.
        ResetProcessing()
        cn = New OleDbConnection(cnStr)
        ' Finally closes the connection even when a stage throws; the exception still reaches the
        ' caller.
        Try
        cn.Open()
        RaiseEvent InitializedImport()

        ' Check for the correct version
        If CheckDBVersion() = True Then
            ' Records the import on the network side with the current time, the unique backup file
            ' name and the user's login.
            Dim imp As ZallaLix.clsRealEstateMDBImport
            imp = New ZallaLix.clsRealEstateMDBImport()
            Dim seq As New ZallaLix.SYSATRARealEstateMDBImport("TalneVio LLC", "TalneVio")
            imp.RealEstateMDBImportDateTime = VB.Format(Date.Now, "M/d/yyyy h:mm:ss tt")
            imp.RealEstateMDBImportSourceFileName = docfull
            imp.RealEstateMDBImportUserLogin_FK = spec.UserLogin
            seq.SaveRealEstateMDBImport(imp)

            totalnumbersteps = 13
            currentstepnumber = 1
            ' Runs first so that the SRNetID columns exist before any import stage runs.
            PrepareDBForImport()

            currentstepnumber = 2
            ImportLookups()

            currentstepnumber = 3
            ImportUsers()

            currentstepnumber = 4
            ImportContacts()

            currentstepnumber = 5
            ImportRelatedContacts()

            currentstepnumber = 6
            ImportBanks()

            currentstepnumber = 7
            ImportTenants()

            currentstepnumber = 8
            ImportOwningEntities()

            currentstepnumber = 9
            ImportOwningEntityMembers()

            currentstepnumber = 10
            ImportLeads()

            currentstepnumber = 11
            ImportMultiUnitBuildings()

            currentstepnumber = 12
            ImportProperties()

            'import docs before related objects are imported (contactdoc, bankdoc, etc)
            currentstepnumber = 13
            ' When documents are not imported, the step number is still set to 13.
            If spec.docimporttype <> eDocImportType.eDoNotImport Then
                ImportDocuments()
            End If

            RaiseEvent FinishedAllImports()

            cn.Close()

            ' The function value defaults to False, so a cancel leaves the result False even
            ' though every stage has run.
            If CancelProcess = False Then
                ImportRealEstateMDB = True
            End If
        End If
        Finally
            ' Closing an already closed OleDbConnection does not throw, so the second Close after
            ' the explicit one is harmless.
            cn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Reads the Version table; it passes only if the first row's Version equals "3.2.4". Appending
    ''' "" turns a DBNull into an empty string, so the comparison cannot throw. An empty table also
    ''' fails, and each failure raises ImportError.
    ''' </summary>
    Public Function CheckDBVersion() As Boolean
        Dim tOK As Boolean = True

        sql = "SELECT * FROM Version"
        FillDataTable(sql)
        If dt.Rows.Count > 0 Then
            If dt.Rows(0).Item("Version") & "" <> "3.2.4" Then
                RaiseEvent ImportError("To import, Realestate version must be '3.2.4'.  The database you're trying to import is: " & dt.Rows(0).Item("Version"))
                tOK = False
            End If
        Else
            RaiseEvent ImportError("To import, Realestate version must be '3.2.4'.")
            tOK = False
        End If
        DisposeObjects()
        Return tOK
    End Function

    ''' <summary>
    ''' Each ALTER TABLE has its own Try with an empty Catch, so an existing column or a missing
    ''' table skips only that statement and a second run adds nothing.
    ''' </summary>
    Private Sub PrepareDBForImport()


        'add extra columns srnetid to links to multiple objects
        Try
            sql = "ALTER TABLE Contacts ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE Users ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE Banks ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE Tenants ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE OwningEntities ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE Property ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE Documents ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE ContactDocuments ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE BankDocuments ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE TenantDocuments ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE LeaseDocuments ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try


        Try
            sql = "ALTER TABLE Photos ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE LeasePhotos ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try


        Try
            sql = "ALTER TABLE DocumentLinks ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE DocTemplates ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE MainDocsAndWebsites ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE Leases ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try



        Try
            sql = "ALTER TABLE MultiUnitBuildings ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try

        Try
            sql = "ALTER TABLE Leads ADD COLUMN SRNetID INTEGER"
            ExecuteSQL(sql)
        Catch
        End Try
        DisposeObjects()
    End Sub

    ''' <summary>
    ''' Leaves the result in the shared dt field, where later code reads it until DisposeObjects or
    ''' the next fill.
    ''' </summary>
    Private Sub FillDataTable(ByVal sql As String)
        cmd = New OleDbCommand(sql, cn)
        cmd.CommandType = CommandType.Text
        adapt = New OleDbDataAdapter
        adapt.SelectCommand = cmd
        dt = New DataTable()

        adapt.Fill(dt)
    End Sub

    ''' <summary>
    ''' Returns a new table to the caller, but still replaces the shared cmd and adapt.
    ''' </summary>
    Private Function GetDataTable(ByVal sql As String) As DataTable
        cmd = New OleDbCommand(sql, cn)
        cmd.CommandType = CommandType.Text
        adapt = New OleDbDataAdapter
        adapt.SelectCommand = cmd
        GetDataTable = New DataTable()
        adapt.Fill(GetDataTable)
    End Function

    ''' <summary>
    ''' Runs against the database behind ZallaLix.SYSATRABase, not the Jet connection cn.
    ''' </summary>
    Private Sub ExecuteSQLNet(ByVal sql As String)
        ' Builds a new base object on every call, so no command or connection state is kept
        ' between network-side statements.
        Dim sp As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        sp.SQL = sql
        sp.InitializeCommand()
        sp.ExecuteStoredProcedure()
    End Sub

    'gets data table from net server
    Private Function GetDataTableNet(ByVal sql As String) As DataTable
        Dim sp As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        sp.SQL = sql
        sp.InitializeCommand()
        GetDataTableNet = sp.GetDataTable()
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as a string, or Nothing when the query yields no
    ''' rows.
    ''' </summary>
    Private Function GetDataFromSqlNet(ByVal sql As String) As String
        Dim dta As DataTable
        dta = GetDataTableNet(sql)
        GetDataFromSqlNet = Nothing
        If dta.Rows.Count > 0 Then
            GetDataFromSqlNet = CStr(dta.Rows(0).Item(0))
        End If

    End Function

    Private Function GetDataFromSql(ByVal sql As String) As String
        Dim dta As DataTable
        dta = GetDataTable(sql)
        GetDataFromSql = Nothing
        If dta.Rows.Count > 0 Then
            GetDataFromSql = CStr(dta.Rows(0).Item(0))
        End If

    End Function

    ''' <summary>
    ''' OLE DB ignores parameter names, so values bind to the ? marks strictly by position;
    ''' ExecuteSQL("... WHERE a = ? AND b = ?", 1, 2) binds 1 to a and 2 to b.
    ''' </summary>
    Private Sub ExecuteSQL(ByVal sql As String, ByVal ParamArray values() As Object)
        cmd = New OleDbCommand(sql, cn)
        cmd.CommandType = CommandType.Text
        ' values are the sql's ? parameters, in order.
        For Each value As Object In values
            cmd.Parameters.AddWithValue("?", value)
        Next
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Disposes and clears each scratch object only if it is set, so a second call does nothing;
    ''' the connection cn is left open.
    ''' </summary>
    Private Sub DisposeObjects()
        If Not cmd Is Nothing Then
            cmd.Dispose()
            cmd = Nothing
        End If
        If Not adapt Is Nothing Then
            adapt.Dispose()
            adapt = Nothing
        End If
        If Not dt Is Nothing Then
            dt.Dispose()
            dt = Nothing
        End If
    End Sub
End Class   'class SRVB6DataImport
