Option Strict Off

Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Management
Imports System.Threading
Imports System.ServiceProcess

Public Class SYSATRABase
    Implements IDisposable


#Region "  Declarations  "
    Public SQL As String
    Public Connection As SqlConnection
    Public Command As SqlCommand
    Public DataAdapter As SqlDataAdapter
    Public DataReader As SqlDataReader
    Public ComSQL As New SqlCommand
    Public FillSchema As Boolean
#End Region


#Region "  Dispose Function  "

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not DataReader Is Nothing Then
            DataReader.Close()
            DataReader = Nothing
        End If

        If Not DataAdapter Is Nothing Then
            DataAdapter.Dispose()
            DataAdapter = Nothing
        End If

        If Not Command Is Nothing Then
            Command.Dispose()
            Command = Nothing
        End If

        If Not Connection Is Nothing Then
            Connection.Close()
            Connection.Dispose()
            Connection = Nothing
        End If
    End Sub
#End Region


#Region "  Connection Functions  "
    Public Sub New(ByVal Company As String, ByVal Application As String)
        'Preset the connection string 
        Connection = New SqlConnection("Data Source=" & clsSYSATRAGlobal.DBServer & ";Database=" & clsSYSATRAGlobal.DBDatabase & ";User ID=" & clsSYSATRAGlobal.DBDecryptLogin & ";Password=" & clsSYSATRAGlobal.DBDecrytPassword & ";")
    End Sub

    Public Sub OpenConnection()
        'Open the connection for use
        Connection.Open()
    End Sub

    Public Function GetConnection() As SqlConnection
        'Get the connection
        GetConnection = Connection
    End Function

    Public Sub CloseConnection()
        'Close the connection
        Connection.Close()
    End Sub
#End Region

#Region "  Command Functions  "
    Public Sub InitializeCommand()
        If Command Is Nothing Then
            Command = New SqlCommand(SQL, Connection)
            Command.CommandTimeout = "180"
            Command.CommandTimeout = 0
            If Not Me.SQL.ToUpper.StartsWith("SELECT ") And Not Me.SQL.ToUpper.StartsWith("INSERT ") And _
                Not Me.SQL.ToUpper.StartsWith("UPDATE ") And Not Me.SQL.ToUpper.StartsWith("DELETE ") _
                  And InStr(Me.SQL, " ") = 0 Then
                Command.CommandType = CommandType.StoredProcedure
            End If
        End If
    End Sub

    Public Function AddOutParameter(ByVal Name As String, ByVal Type As SqlDbType, ByVal Size As Integer) As SqlParameter
        Dim oParameter As SqlParameter
        oParameter = Command.Parameters.Add(Name, Type, Size)
        oParameter.Direction = ParameterDirection.Output
        Return oParameter
    End Function

    Public Sub AddParameter(ByVal Name As String, ByVal Type As SqlDbType, ByVal Size As Integer, ByVal Value As Object)
        If UCase(Value & "") = "NULL" Then
            Command.Parameters.Add(Name, Type, Size).Value = System.DBNull.Value
        Else
            Command.Parameters.Add(Name, Type, Size).Value = Value & ""
        End If
    End Sub

#End Region

#Region "  DataAdapter Functions  "
    Public Sub InitializeDataAdapter()
        DataAdapter = New SqlDataAdapter
        DataAdapter.SelectCommand = Command
    End Sub

    Public Sub FillDataSet(ByRef oDataSet As DataSet, ByVal TableName As String)
        Try
            InitializeCommand()
            InitializeDataAdapter()

            If FillSchema Then
                DataAdapter.FillSchema(oDataSet, SchemaType.Source, TableName)
            End If

            DataAdapter.Fill(oDataSet, TableName)
        Catch e As SqlException
            Throw New Exception(e.Message, e.InnerException)
        Finally
            Command.Dispose()
            Command = Nothing
            DataAdapter.Dispose()
            DataAdapter = Nothing
        End Try
    End Sub

#End Region

#Region "  Execution Functions  "
    Public Function ExecuteScalarIntSP() As Integer
        'Used to execute procedure that returns only one value
        Try
            OpenConnection()
            Return Command.ExecuteScalar()
        Catch e As Exception
            Throw New Exception(e.Message, e.InnerException)
        Finally
            Command.Dispose()
            Command = Nothing
            CloseConnection()
        End Try
    End Function

    Public Function ExecuteStoredProcedure() As Integer
        Try
            OpenConnection()
            Dim scArith As SqlClient.SqlCommand
            scArith = New SqlClient.SqlCommand
            'Need to set the following in order to have indexes with keys and some functions work correctly
            scArith.Connection = Connection
            scArith.CommandText = "SET ARITHABORT ON"
            scArith.ExecuteNonQuery()
            scArith.Dispose()
            'now execute the actual stored procedure
            Return Command.ExecuteNonQuery()
        Catch e As Exception
            Throw New Exception(e.Message, e.InnerException)
        Finally
            Command.Dispose()
            Command = Nothing
            CloseConnection()
        End Try
    End Function

    Public Function ExecuteDatabaseRestore(ByVal DBName As String, ByVal path As String, ByVal password As String) As Integer
        Try
            'Restore database to 2002 database
            ComSQL = New SqlCommand
            OpenConnection()
            ComSQL.Connection = Connection
            Dim sDBName As String = "[" & Replace(DBName & "", "]", "]]") & "]"
            ComSQL.CommandText = "USE MASTER " & _
                                 "ALTER DATABASE " & sDBName & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE " & _
                                 "RESTORE DATABASE " & sDBName & " FROM DISK=@Path WITH PASSWORD=@Password " & _
                                 "ALTER DATABASE " & sDBName & " SET MULTI_USER"
            ComSQL.Parameters.Add("@Path", SqlDbType.NVarChar, 4000).Value = path & ""
            ComSQL.Parameters.Add("@Password", SqlDbType.NVarChar, 128).Value = password & ""
            Return ComSQL.ExecuteNonQuery
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        Finally
            ComSQL.Dispose()
            ComSQL = Nothing
            CloseConnection()
        End Try

    End Function

#End Region

#Region "  Get Unique Number Functions  "

    Public Function GetNextUniqueCode(ByVal tablename As String, ByVal columname As String, Optional ByVal criteria As String = "", Optional ByVal StartNumber As Long = 0, Optional ByVal DoNotReserve As Boolean = False) As Long
        Try
            'one by one nuber
            If criteria <> "" Then
                'before december 2004 we were trying to reserve ids on the table that already have orders trough deposits and new and existing orders
                'as a result because of network latency and concurrency issues most of our reservations per second were not successfull 
                'max reservations was on avg 3-4 per second (avg 1.5 tries to get required result)
                'version 3 grabs ids from a identity tables based on preview registration from the cleint accounts theses tables receive the data when anybodxy hits the register button on the web site
                'so that means that when a user hits reg button all sql servers have at least 1 id recorded (preview) based on this data we can reserve ids on y tought it with pretty much match higher success rate (more actual data and avoid big sql rollback traffic and server chaos)

                Dim n As Long = GetNextUniqueCode_PreviewReg(tablename, columname, criteria)
                If StartNumber > n Then
                    n = StartNumber
                End If
                Return n 'optimistic next number assuming nothing else will take it
            Else
                'one by one nuber
                'version 3.7 grabs next uid from the identity table without reservations (meaning still needs criteria but does not need even to touch target table
                'we also use 1 sequense/identity table per data structure (table design) so this way any anonimous sql user is less likely to cause locks on the collsion tables
                Return GetNextUniqueCode_ReserveFromTable(tablename, columname, StartNumber, DoNotReserve)
            End If

        Catch
            'just in case 
            'if anything goes wrong go back to original approach
            Return GetNextUniqueCode_OldBase(tablename, columname, criteria)
        End Try
    End Function


    Public Function GetNextUniqueCode_OldBase(ByVal tablename As String, ByVal columname As String, Optional ByVal criteria As String = "") As Long
        Dim oDataSet As New DataSet

        SQL = "SELECT Max(" & columname & ") AS LastUC" & _
              " FROM " & tablename & IIf(criteria = "", "", " WHERE " & criteria)

        InitializeCommand()
        FillDataSet(oDataSet, "LastUC")

        Dim ID As Long = Val(oDataSet.Tables("LastUC").Rows(0)("LastUC") & "") + 1

        'Make sure UniqueCode is not zero
        If ID = 0 Then ID += 1

        Return ID
    End Function

    Private Function GetNextUniqueCode_PreviewReg(ByVal tablename As String, ByVal columname As String, Optional ByVal criteria As String = "") As Long
        Dim dtb As New DataTable
        SQL = "usp_NextUniqueCode_PreviewReg"
        InitializeCommand()
        AddParameter("@TableName", SqlDbType.VarChar, 100, tablename)
        AddParameter("@ColumnName", SqlDbType.VarChar, 100, columname)
        AddParameter("@Criteria", SqlDbType.VarChar, 4000, criteria)
        FillDataTable(dtb)
        Dim ID As Long = Val(dtb.Rows(0)("NextUC") & "")
        'Make sure UniqueCode is not zero
        If ID = 0 Then ID += 1
        Return ID
    End Function
    Private Function GetNextUniqueCode_PreviewFromTable(ByVal tablename As String, ByVal columname As String) As Long
        'Preview next uid without reserving
        Dim dtb As New DataTable
        SQL = "usp_NextUniqueCode_PreviewFromTable"
        InitializeCommand()
        AddParameter("@TableName", SqlDbType.VarChar, 100, tablename)
        AddParameter("@ColumnName", SqlDbType.VarChar, 100, columname)
        FillDataTable(dtb)
        Return Val(dtb.Rows(0)("NextUC") & "")
    End Function
    Private Function GetNextUniqueCode_ReserveFromTable(ByVal tablename As String, ByVal columname As String, ByVal minnextuc As Long, Optional ByVal DoNotReserve As Boolean = False) As Long
        'we are calling stored proc with table/column because en every data struture change this will get complex and dynamic sql like structure will be easier to manage
        Dim dtb As New DataTable
        SQL = "usp_NextUniqueCode_ReserveFromTable"
        InitializeCommand()
        AddParameter("@TableName", SqlDbType.VarChar, 100, tablename)
        AddParameter("@ColumnName", SqlDbType.VarChar, 100, columname)
        AddParameter("@MinNextUC", SqlDbType.Int, 4, minnextuc)
        AddParameter("@DoNotReserve", SqlDbType.Bit, 2, DoNotReserve)
        FillDataTable(dtb)
        Return Val(dtb.Rows(0)(0) & "")
    End Function
#End Region

#Region "  Utility Functions  "
    Public Function Apostrophe(ByVal str As String) As String
        Apostrophe = Replace(str, "'", "''")
    End Function

    Public Function GetDataTable() As DataTable
        Dim oDataTable As DataTable
        Try
            oDataTable = New DataTable
            InitializeCommand()
            InitializeDataAdapter()

            If FillSchema Then
                DataAdapter.FillSchema(oDataTable, SchemaType.Source)
            End If

            DataAdapter.Fill(oDataTable)
        Catch e As SqlException
            Throw New Exception(e.Message, e.InnerException)
        Finally
            Command.Dispose()
            Command = Nothing
            DataAdapter.Dispose()
            DataAdapter = Nothing
        End Try

        Return oDataTable
    End Function

    Public Function GetDataTable(ByVal sql As String) As DataTable
        Me.SQL = sql
        InitializeCommand()
        GetDataTable = GetDataTable()
    End Function

    Public Function GetDataSet(ByVal TableName As String) As DataSet
        Dim oDataSet As DataSet
        Try
            oDataSet = New DataSet
            InitializeCommand()
            InitializeDataAdapter()

            If FillSchema Then
                DataAdapter.FillSchema(oDataSet, SchemaType.Source, TableName)
            End If

            DataAdapter.Fill(oDataSet, TableName)
        Catch e As SqlException
            Throw New Exception(e.Message, e.InnerException)
        Finally
            Command.Dispose()
            Command = Nothing
            DataAdapter.Dispose()
            DataAdapter = Nothing
        End Try

        Return oDataSet
    End Function

    Public Function CheckIfMSDEServiceIsRunning() As Boolean
        '******************************************************************************************************************
        'Purpose:   Cycles through all active services on the follow computer to check if MSDE is up and running.
        'Inputs:    none
        'Returns:   True for success and false for failure.
        '******************************************************************************************************************
        Dim service As ServiceController
        Try
            For Each service In ServiceController.GetServices
                If service.ServiceName = "MSSQL$TALNEVIO" Then
                    If service.Status = ServiceControllerStatus.Running Then 'anything else and something is not right
                        Return True
                    Else
                        Return False
                    End If
                End If
            Next
        Catch ex As Exception
            CheckIfMSDEServiceIsRunning = False
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function StartMSDEService() As Boolean
        '******************************************************************************************************************
        'Purpose:   Cycles through all active services on the follow computer and starts MSDE if it is stopped.
        'Inputs:    none
        'Returns:   True if the service was started.
        '******************************************************************************************************************
        Dim regedit As New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
        Dim service As ServiceController
        Try
            For Each service In ServiceController.GetServices
                If service.ServiceName = "MSSQL$TALNEVIO" Then
                    If service.Status = ServiceControllerStatus.Stopped Then
                        service.Start()
                        Return True
                    End If
                End If
            Next
        Catch ex As Exception
            StartMSDEService = False
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function StartServiceNT() As Boolean
        'made to try to start the service beacuse of a bug of the
        'service not starting, this WinNT service will retry to 
        'start the service with the code with ours, you need to
        'add a reference to activeds.dll to the project.
        Try
            Dim sService As String, osInfo As New ActiveDs.WinNTSystemInfo
            Dim ComputerName As String, objService As ActiveDs.IADsServiceOperations
            Dim objComputer As ActiveDs.IADsComputer

            sService = "MSSQL$TALNEVIO"
            ComputerName = "WinNT://" & osInfo.ComputerName & ",computer"
            objComputer = GetObject(ComputerName)
            objService = CType(objComputer, Object).GetObject("Service", sService)
            objService.Start()
            StartServiceNT = True
        Catch
            StartServiceNT = False
        End Try
    End Function

    Private Function GetConnectionString(ByVal server As String, ByVal database As String, ByVal login As String, ByVal password As String) As String
        Return "Data Source=" & server & ";Database=" & database & ";User ID=" & login & ";Password=" & password & ";" 'this will eventually be the function that returns the serialized connection string
    End Function

    Public Function UnpackDatabase() As Boolean
        '******************************************************************************************************************
        'Purpose:   Runs the database install program found in the Database folder of the application to create the database.
        'Inputs:    none 
        'Returns:   make true if the function succesful
        '******************************************************************************************************************
        'app will read the database parameters from the registry - where they are already set-up

        Dim sOptions As String
        Dim sInstallFilePath As String
        Dim sDataBase As String
        Dim sServer As String
        Dim sLogin As String
        Dim sPassword As String
        Dim MY_REGISTRY_CLASS As RalneTo.SRCRegEdit
        Dim RegistryString As String

        Try
            MY_REGISTRY_CLASS = New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
            UnpackDatabase = False

            'Get path to sql server unpack program
            RegistryString = System.AppDomain.CurrentDomain.BaseDirectory
            RegistryString = Left(RegistryString, InStr(RegistryString, "\bin\"))
            sInstallFilePath = RegistryString & "Database\SimpleDBinstFull.exe"
            If Not System.IO.File.Exists(sInstallFilePath) Then
                sInstallFilePath = RegistryString & "Database\SimpleDBinstDemo.exe"
                If Not System.IO.File.Exists(sInstallFilePath) Then
                    sInstallFilePath = ""
                End If
            End If

            'Only run these files if the path file exists.
            If sInstallFilePath <> "" Then

                sDataBase = "RealEstate2002"
                sServer = MY_REGISTRY_CLASS.RegistryReadKey("Database", "Server", False)
                sLogin = MY_REGISTRY_CLASS.RegistryReadKey("Database", "Login", True)
                sPassword = MY_REGISTRY_CLASS.RegistryReadKey("Database", "Password", True)

                If MY_REGISTRY_CLASS.RegistryReadOSKey = "Microsoft Windows 2000" Then
                    sOptions = " /server:" & _
                        sServer & " /username:" & _
                        sLogin & " /password:" & sPassword & _
                        " /makedatabase  /database:" & sDataBase
                Else
                    sOptions = " /server:" & _
                        sServer & " /username:" & _
                        sLogin & " /password:" & sPassword & _
                        " /makedatabase  /database:" & sDataBase & _
                        " /quiet"
                End If

                Shell(sInstallFilePath & sOptions, AppWinStyle.MinimizedFocus, True)
                UnpackDatabase = True
            End If

        Catch ex As Exception
            UnpackDatabase = False
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function

    Public Function CheckIFMSDEIsInstalled() As Boolean
        'This Function checks to see if there is an MSDE install.
        Dim MY_REGISTRY_CLASS As RalneTo.SRCRegEdit

        Try

            MY_REGISTRY_CLASS = New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
            If MY_REGISTRY_CLASS.RegistryReadMSDEKey = "" Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            CheckIFMSDEIsInstalled = False
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function CheckForMDACVersion() As Boolean
        'function checks to see if the MDAC installed is greater than 2.6 use this function to meet that requirement
        Dim LenMDAC As Integer
        Dim MDACString As String
        Dim MDACFound As Boolean
        Dim ExitFor As Boolean
        Dim MDACKey As String

        Dim OneKey As String
        Dim MY_REGISTRY_CLASS As RalneTo.SRCRegEdit

        MY_REGISTRY_CLASS = New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
        LenMDAC = 1
        MDACFound = False
        ExitFor = False

        MDACKey = MY_REGISTRY_CLASS.RegistryReadMDACKey
        Do Until LenMDAC > Len(MDACKey) Or ExitFor

            OneKey = Mid(MDACKey, LenMDAC, 1)

            If OneKey <> "." Then
                MDACString = MDACString & OneKey
            ElseIf OneKey = "." And MDACFound = False Then
                MDACString = MDACString & OneKey
                MDACFound = True
            Else
                ExitFor = True

            End If

            LenMDAC = LenMDAC + 1
        Loop

        If Convert.ToDouble(CDec(MDACString)) >= 2.6 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function CheckForWin2000SP4() As Boolean
        'this function checks to make sure the machine that is running SR either has XP or has Win2000 with Service Pack 4
        Dim OSkey As String
        Dim MY_REGISTRY_CLASS As RalneTo.SRCRegEdit
        MY_REGISTRY_CLASS = New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
        Try
            CheckForWin2000SP4 = False
            OSkey = MY_REGISTRY_CLASS.RegistryReadOSKey
            If OSkey <> "Microsoft Windows 2000" Then 'either xp or other windows
                CheckForWin2000SP4 = True
                Exit Function
            End If
            Dim SPkey As String
            SPkey = MY_REGISTRY_CLASS.RegistryReadSPKey
            If SPkey <> "Service Pack 4" Then
                Return False
            End If

            CheckForWin2000SP4 = True
        Catch
        Finally
            MY_REGISTRY_CLASS = Nothing
        End Try
    End Function

    Public Function CheckIfDataFileExists() As Boolean
        'This function checks to see if the datafile exists
        Dim sRegistryFilePath As String
        Dim MY_REGISTRY_CLASS As RalneTo.SRCRegEdit

        MY_REGISTRY_CLASS = New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
        Try

            CheckIfDataFileExists = False

            sRegistryFilePath = MY_REGISTRY_CLASS.RegistryReadMSDEKey
            If sRegistryFilePath = "" Then
                Exit Function
            End If

            sRegistryFilePath = sRegistryFilePath & "\Data\RealEstate2002_Data.mdf"

            If Not System.IO.File.Exists(sRegistryFilePath) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            CheckIfDataFileExists = False
            Throw New Exception(ex.Message, ex.InnerException)
        Finally
            MY_REGISTRY_CLASS = Nothing
        End Try
    End Function

#End Region

#Region "  Overloaded Functions  "
    Public Overloads Sub FillDataTable(ByRef oDataTable As DataTable)
        'fill the given data table
        Try
            InitializeCommand()
            InitializeDataAdapter()

            If FillSchema Then DataAdapter.FillSchema(oDataTable, SchemaType.Source)
            DataAdapter.Fill(oDataTable)

        Catch ex As SqlException
            Throw New Exception(ex.Message, ex.InnerException)
        Finally
            Command.Dispose()
            Command = Nothing
            DataAdapter.Dispose()
            DataAdapter = Nothing
        End Try
    End Sub
    'tests database connection
    Public Overloads Function TestDBConnection(Optional ByVal DoCatch As Boolean = True) As String
        Dim bRETRY_AFTER_CATCH As Boolean
        Dim bRETRY_SERVICE As Boolean
        Dim bRETRY_UNPACK As Boolean
        Dim iUnpack As Integer
        Dim iService As Integer

        Dim sServer As String


        iUnpack = 0
        iService = 0
        Dim intRetry As Integer = 0

        bRETRY_UNPACK = True
        bRETRY_SERVICE = True
        bRETRY_AFTER_CATCH = True
        While bRETRY_SERVICE Or bRETRY_UNPACK Or bRETRY_AFTER_CATCH

            Try
                bRETRY_SERVICE = False
                bRETRY_UNPACK = False
                bRETRY_AFTER_CATCH = False
                Connection.Open()
                TestDBConnection = ""
                Return TestDBConnection
            Catch ex As Exception
                If DoCatch Then

                    If IsNetworkVersion() Then
                        sServer = GetDBServerComputerName()
                        If FenriLio.Functions.Misc.Ping(sServer) Then
                            TestDBConnection = "Problem: Can ping the sql server '" & sServer & "', but can not connect to TalneVio database '" & _
                                       clsSYSATRAGlobal.DBDatabase & "' - please try running TalneVio on the sql server itself to further diagnose the issue."

                            Throw New Exception(ex.Message & vbCrLf & vbCrLf & TestDBConnection, ex.InnerException)
                        Else
                            TestDBConnection = "Problem: Can not ping the sql server '" & sServer & "'"
                            Throw New Exception(ex.Message & vbCrLf & vbCrLf & TestDBConnection, ex.InnerException)
                        End If

                    End If

                    If CheckForMDACVersion() Then
                        If CheckIFMSDEIsInstalled() Then

                            If CheckIfMSDEServiceIsRunning() Then
                                If CheckIfDataFileExists() Then
                                    iUnpack = iUnpack + 1
                                    If iUnpack <= 1 Then
                                        bRETRY_AFTER_CATCH = True
                                        Thread.Sleep(5000) 'Let's wait till operation is done
                                    Else
                                        TestDBConnection = "Problem: MSDE is installed, it's running, file exists, but program won't begin" & vbCrLf & "Unpack: " & CStr(intRetry) & _
                                                            "  Start Service: " & CStr(iService) & " All fine: " & CStr(iUnpack)

                                        Throw New Exception(ex.Message & vbCrLf & vbCrLf & TestDBConnection, ex.InnerException)
                                    End If
                                Else
                                    UnpackDatabase()
                                    intRetry = intRetry + 1
                                    If intRetry <= 1 Then
                                        bRETRY_UNPACK = True
                                    Else
                                        TestDBConnection = "Unpack: " & CStr(intRetry) & _
                                                            "  Start Service: " & CStr(iService) & " All fine: " & CStr(iUnpack)

                                        Throw New Exception(ex.Message & vbCrLf & vbCrLf & TestDBConnection, ex.InnerException)
                                    End If
                                End If
                            Else
                                StartMSDEService()
                                Thread.Sleep(5000) 'Let's wait till operation is done
                                iService = iService + 1
                                If iService <= 2 Then
                                    bRETRY_SERVICE = True
                                Else
                                    TestDBConnection = "Unpack: " & CStr(intRetry) & _
                                                         "  Start Service: " & CStr(iService) & " All fine: " & CStr(iUnpack)

                                    Throw New Exception(ex.Message & vbCrLf & vbCrLf & TestDBConnection, ex.InnerException)
                                End If
                            End If
                        Else

                            TestDBConnection = "Problem: MSDE is not istalled"
                            Throw New Exception(ex.Message & vbCrLf & vbCrLf & TestDBConnection, ex.InnerException)

                        End If
                    Else

                        TestDBConnection = "UPDATE MDAC"
                        Return TestDBConnection

                    End If
                Else

                    Return "Connection to database failed."

                End If


            End Try

        End While

    End Function
#End Region

#Region "IsNetwork"

    Private Function IsNetworkVersion() As Boolean
        Dim sDBServerComputer As String
        Dim sComputerName As String

        sDBServerComputer = LCase(GetDBServerComputerName())
        sComputerName = Trim(LCase(FenriLio.Functions.Misc.GetMyComputerName))
        If sDBServerComputer = sComputerName Or LCase(sDBServerComputer) = "(local)" Then
            IsNetworkVersion = False 'local access
        Else
            IsNetworkVersion = True
        End If
    End Function

    Private Function GetDBServerComputerName() As String 'as obained from the registry
        'NOTES:
        '1.  Uses the DBServer registry key to get the name of the computer on which the database resides
        '2.  Null return value indicates no database computer name.
        Dim sDBServer As String

        sDBServer = LCase(clsSYSATRAGlobal.DBServer)
        Try
            If InStr(sDBServer, "\") Then 'get rid of instance name if it was added by the user to the server name in the registry
                sDBServer = Mid(sDBServer, 1, InStr(sDBServer, "\") - 1)
            End If

            If InStr(sDBServer, "/") Then 'get rid of instance name if it was added by the user to the server name in the registry
                sDBServer = Mid(sDBServer, 1, InStr(sDBServer, "/") - 1)
            End If
        Catch
        End Try

        sDBServer = Trim(sDBServer) 'trim here in case the original data has a space infront of it

        Return sDBServer
    End Function

#End Region

End Class
