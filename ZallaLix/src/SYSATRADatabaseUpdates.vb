' Brings a SQL Server database's schema and data up to the running program's version.
' CheckForDatabaseUpdates reads the stored version and compares it with the program version
' through IsVersionLater. When the program is newer, it calls PerformUpdates, which runs numbered
' .sql files from a script folder, then a rebuild script, then in-code data conversions; each step
' is gated by IsVersionBetween on the stored and program versions, and the new version is stored
' only after all of them return. Every step reports progress with the same event sequence:
' BeginningUpdateSet, a run of ProcessingUpdateSet calls, then FinishedUpdateSet. Step captions
' read the shared fields currentstepversion, currentstepnumber and totalnumberstepsinversion,
' which must be set before each step, and scriptversionsdone stops the folder scan from running a
' script a second time.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports RalneTo
Imports ZallaLix.SYSATRABase

Public Class SYSATRADatabaseUpdates
    Inherits SYSATRABase

#Region "Declarations"

    ''' <summary>
    ''' Script file run by PerformUpdates on every upgrade, after all version scripts and the folder
    ''' scan. It is run with IgnoreErrorMessages set to False, so an error in its final batch stops
    ''' the update instead of being skipped.
    ''' </summary>
    Const REBUILD_FILE_NAME As String = "FVSRebuild.sql"
    ''' <summary>
    ''' Position of the running step within its version, shown as n in the caption "(n of m)".
    ''' PerformUpdates and the folder scan set it before each step, and every progress caption built
    ''' in this class reads it.
    ''' </summary>
    Dim currentstepnumber As Integer
    Dim totalnumberstepsinversion As Integer
    Dim currentstepversion As String
    ''' <summary>
    ''' Lowercased names of script files already run by this instance, joined by "*", for example
    ''' "update1.0.0.9.sql*update1.0.1.0.sql". PerformDatabaseScriptUpdates appends each name before
    ''' the script executes, and the folder scan searches this text to skip files already run. It is
    ''' never cleared, so a later CheckForDatabaseUpdates call on the same instance also skips those
    ''' names in its folder scan.
    ''' </summary>
    Dim scriptversionsdone As String

    ''' <summary>
    ''' Line count above which ExecuteSqlScriptFile stops raising progress for every line and raises
    ''' it only every IntModulusFactor lines.
    ''' </summary>
    Const MAX_INTERVALS As Integer = 100

    ''' <summary>
    ''' Kept along with Application so that the helper data objects built by the conversion steps
    ''' get the same constructor arguments as this instance.
    ''' </summary>
    Private Company As String
    Private Application As String

    ''' <summary>
    ''' Version passed in by the caller. It is the inclusive upper bound for every step, and it is
    ''' the value written back by UpdateVersionNumber.
    ''' </summary>
    Private ProgramVersionNumber As String
    ''' <summary>
    ''' Version read from tblProgramSettings when the check starts, and the exclusive lower bound
    ''' for every step. It is Nothing when no version can be read, and IsVersionLater then treats
    ''' every version as later, so every step up to the program version runs.
    ''' </summary>
    Private DatabaseVersionNumber As String

#End Region

#Region "Events"

    ''' <summary>
    ''' Raised once, after PerformUpdates has returned and UpdateVersionNumber has stored the
    ''' program version.
    ''' </summary>
    Public Event FinishedAllUpdates()
    ''' <summary>
    ''' Closes the progress set opened by the latest BeginningUpdateSet. Some steps raise it even
    ''' when they raised no BeginningUpdateSet, because their work was skipped.
    ''' </summary>
    Public Event FinishedUpdateSet()
    ''' <summary>
    ''' Progress inside the current set. Count goes up to TotalCount; for script files, Count is a
    ''' line number and TotalCount is the file's line count.
    ''' </summary>
    Public Event ProcessingUpdateSet(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String)
    ''' <summary>
    ''' Opens a progress set. TotalCount is the number of items the step expects to handle; script
    ''' files send 0 because their lines have not been counted yet at that point.
    ''' </summary>
    Public Event BeginningUpdateSet(ByVal TotalCount As Integer, ByVal StatusCaption As String)
    ''' <summary>
    ''' Raised just before PerformUpdates runs, with the stored version first and the program
    ''' version second.
    ''' </summary>
    Public Event InitializedUpdate(ByVal OldVersion As String, ByVal NewVersion As String)
    ''' <summary>
    ''' Raised when the stored version is later than the program version. In that case nothing is
    ''' run and nothing is written.
    ''' </summary>
    Public Event DatabaseVersionLaterThanProgam(ByVal DatabaseVersion As String, ByVal ProgramVersion As String)
    ''' <summary>
    ''' Raised when neither version is later than the other, so no step runs.
    ''' </summary>
    Public Event DatabaseVersionSameAsProgam()

#End Region

    ''' <summary>
    ''' Sends the company and application to the base class, which supplies the connection, SQL and
    ''' the command helpers, and keeps copies for the helper objects created later.
    ''' </summary>
    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)

        Me.Company = Company
        Me.Application = Application
    End Sub

    ''' <summary>
    ''' Because it is declared Shadows, only a call made through a reference typed as this class
    ''' reaches it; a call through a base-typed reference runs the base Dispose directly.
    ''' </summary>
    Public Shadows Sub Dispose()
        MyBase.Dispose()
    End Sub

#Region "Utility"

    ''' <summary>
    ''' Typed list of clsInsertInto built on CollectionBase, so callers can read col(i).TableName
    ''' without casting.
    ''' </summary>
    Private Class clsInsertIntoCollection
        Inherits CollectionBase

        Default Public Property Item(ByVal Index As Integer) As clsInsertInto
            Get
                Return CType(List(Index), clsInsertInto)
            End Get
            Set(ByVal Value As clsInsertInto)
                List(Index) = Value
            End Set
        End Property

        Public Function Add(ByVal Item As clsInsertInto) As Integer
            Return List.Add(Item)
        End Function

        Public Sub Remove(ByVal Item As clsInsertInto)
            List.Remove(Item)
        End Sub

        ''' <summary>
        ''' List.Contains returns a Boolean, which is returned here through an Integer. With Option
        ''' Strict Off, True becomes -1 and False becomes 0.
        ''' </summary>
        Public Function Contains(ByVal Item As clsInsertInto) As Integer
            Return List.Contains(Item)
        End Function
    End Class

    Private Class clsInsertInto
        Public InsertSQL As String
        Public TableName As String
        Public UCColumnname As String
        Public DataCheckFilter As String
    End Class

    ''' <summary>
    ''' Wraps the four strings in a clsInsertInto and appends it. The insert routines run their
    ''' entries in the order of these calls.
    ''' </summary>
    Private Sub AddToInsertCollection(ByVal itcol As clsInsertIntoCollection, ByVal insertsql As String, ByVal tablename As String, ByVal uccolumnname As String, ByVal datacheckfilter As String)
        Dim it As New clsInsertInto

        it.DataCheckFilter = datacheckfilter
        it.InsertSQL = insertsql
        it.TableName = tablename
        it.UCColumnname = uccolumnname
        itcol.Add(it)
    End Sub

    ''' <summary>
    ''' Same typed-list wrapper, for clsUpdate.
    ''' </summary>
    Private Class clsUpdateCollection
        Inherits CollectionBase

        Default Public Property Item(ByVal Index As Integer) As clsUpdate
            Get
                Return CType(List(Index), clsUpdate)
            End Get
            Set(ByVal Value As clsUpdate)
                List(Index) = Value
            End Set
        End Property

        Public Function Add(ByVal Item As clsUpdate) As Integer
            Return List.Add(Item)
        End Function

        Public Sub Remove(ByVal Item As clsUpdate)
            List.Remove(Item)
        End Sub

        ''' <summary>
        ''' As in the other wrapper, the Boolean from List.Contains comes back as -1 or 0.
        ''' </summary>
        Public Function Contains(ByVal Item As clsUpdate) As Integer
            Return List.Contains(Item)
        End Function
    End Class

    ''' <summary>
    ''' Holds one SQL statement. UpdateStatusOrder also reuses it to hold a bare status-type name
    ''' during its renumbering pass.
    ''' </summary>
    Private Class clsUpdate
        Public UpdateSQL As String
    End Class

    ''' <summary>
    ''' Appends one statement. Statements run in the order they were added, which matters where a
    ''' later statement matches values written by an earlier one.
    ''' </summary>
    Private Sub AddToUpdateCollection(ByVal itcol As clsUpdateCollection, ByVal Updatesql As String)
        Dim it As New clsUpdate

        it.UpdateSQL = Updatesql
        itcol.Add(it)
    End Sub

#End Region

    Public Sub CheckForDatabaseUpdates(ByVal VersionNumber As String, ByVal sqlscriptfolder As String)
        'initialize program version number
        Me.ProgramVersionNumber = VersionNumber

        'initialize database version number
        Me.DatabaseVersionNumber = GetDatabaseVersionNumber()

        'now compare versions
        If IsVersionLater(Me.ProgramVersionNumber, Me.DatabaseVersionNumber) Then
            ' Listeners hear about the update before any script or data step raises its own
            ' progress events.
            RaiseEvent InitializedUpdate(Me.DatabaseVersionNumber, Me.ProgramVersionNumber)

            ' The folder is passed through unchanged. Script paths are later built as folder & "\"
            ' & file name, so the folder should not end in a backslash.
            PerformUpdates(sqlscriptfolder)

            'now update the version number
            UpdateVersionNumber()

            'update status
            RaiseEvent FinishedAllUpdates()
        ElseIf IsVersionLater(Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            'warn that program needs to be upgraded
            RaiseEvent DatabaseVersionLaterThanProgam(Me.DatabaseVersionNumber, Me.ProgramVersionNumber)

        Else
            RaiseEvent DatabaseVersionSameAsProgam()

        End If
    End Sub

    Private Function IsVersionBetween(ByVal version As String, ByVal version1 As String, ByVal version2 As String) As Boolean
        ' The upper bound is checked first, so if both bounds are the same string, that version
        ' counts as inside the range.
        If version = version2 Then
            Return True
        ElseIf version = version1 Then
            Return False
        Else
            Return (IsVersionLater(version, version1) And IsVersionLater(version2, version))
        End If
    End Function

    ''' <summary>
    ''' Reads VersionNumber from the first row of tblProgramSettings. No row, a NULL value, or any
    ''' exception (all exceptions are caught and dropped) leaves the function without a Return, so
    ''' it yields Nothing. CheckForDatabaseUpdates then treats every step as pending.
    ''' </summary>
    Public Function GetDatabaseVersionNumber() As String
        Dim objDataSet As New DataSet()

        Try
            SQL = "SELECT [VersionNumber] FROM [tblProgramSettings]"

            InitializeCommand()

            ' The name passed to FillDataSet is the key used to read the result table back on the
            ' next lines. It is not used to run a procedure here; the query text is the SELECT
            ' placed in SQL above.
            FillDataSet(objDataSet, "usp_GetVersionNumber")

            If objDataSet.Tables("usp_GetVersionNumber").Rows.Count > 0 Then
                Dim objDataTable As DataTable = objDataSet.Tables("usp_GetVersionNumber")
                ' The IsDBNull test comes before the cast, so a NULL version also ends with
                ' Nothing rather than an exception.
                If Not IsDBNull(objDataTable.Rows(0)("VersionNumber")) Then
                    Return CType(objDataTable.Rows(0)("VersionNumber"), String)
                End If
            End If
        Catch ex As Exception
        Finally
            ' The dataset is released in Finally, so this runs on the early Return as well as on a
            ' swallowed exception.
            objDataSet = Nothing
        End Try
    End Function

    Public Function IsVersionLater(ByVal version1 As String, ByVal version2 As String) As Boolean
        Dim i As Integer
        Dim strFirstResult As Boolean
        Dim arrversion1 As String()

        ' An empty or Nothing second version makes any first version later. This is how a database
        ' with no stored version gets every step.
        If version2 = "" Then
            Return True
        End If

        ' The loop walks the parts of version2 and indexes version1 at the same positions, so
        ' version1 must have at least as many parts as version2.
        Dim arrversion2 As String() = Split(version2, ".")

        arrversion1 = Split(version1, ".")

        While i <> arrversion2.Length
            If (Val(arrversion1(i))) > Val(arrversion2(i)) Then
                strFirstResult = True
                Exit While
            ElseIf (Val(arrversion1(i))) < Val(arrversion2(i)) Then
                strFirstResult = False
                Exit While
            End If
            i += 1
        End While

        ' The result stays at its default False when every part is equal, so "later" is strict.
        Return strFirstResult
    End Function


    ''' <summary>
    ''' Runs each script in the folder whose file name contains a version with at least three
    ''' periods, that falls inside the update range, and that has not already run. Files are taken
    ''' in the order Directory.GetFiles returns them; nothing here sorts them. A missing folder
    ''' makes this step do nothing.
    ''' </summary>
    Private Sub PerformUpdateFolderOutstandingUpdates(ByVal sqlscriptfolder As String)
        If System.IO.Directory.Exists(sqlscriptfolder) Then
            ' Each file is handled independently. An exception from one script leaves the loop,
            ' and the files after it are not run.
            For Each upfilename As String In System.IO.Directory.GetFiles(sqlscriptfolder)
                Dim endversion As String
                Dim tempvariable As String
                Dim intFirstCharIsNumeric, intFirstCharIsPeriod As Boolean

                ' Gives Nothing for a path with no backslash; Len(Nothing) is 0, so the parse loop
                ' is then skipped and the file is ignored.
                Dim upfilenamewofolder As String = GetFileNameFromFullPath(upfilename)

                tempvariable = ""
                intFirstCharIsNumeric = False
                intFirstCharIsPeriod = False

                Dim i As Integer

                endversion = ""
                ' Collects the first run of characters that is made only of digits and periods and
                ' contains both. A run of only digits or only periods is discarded when a
                ' non-matching character follows. Example: in "v2_Update1.0.2.5.sql", the "2" is
                ' discarded at "_", then "1.0.2.5." is collected and the loop stops at "s". A run
                ' that reaches the end of the name is kept.
                For i = 1 To Len(upfilenamewofolder)
                    tempvariable = Mid(upfilenamewofolder, i, 1)
                    If IsNumeric(tempvariable) Or tempvariable = "." Then
                        If tempvariable = "." Then
                            intFirstCharIsPeriod = True
                        ElseIf IsNumeric(tempvariable) Then
                            intFirstCharIsNumeric = True
                        End If
                        endversion = endversion & tempvariable
                    Else
                        ' A run holding both digits and periods ends the scan, so a second version
                        ' later in the same name is never read.
                        If intFirstCharIsNumeric And intFirstCharIsPeriod Then
                            Exit For
                        ElseIf intFirstCharIsNumeric Or intFirstCharIsPeriod Then
                            endversion = ""
                            intFirstCharIsNumeric = False
                            intFirstCharIsPeriod = False
                        End If
                    End If
                Next

                'strip off all periods at the end of the string (e.g. for filename w.x.y.z., it will remove the last period)
                If endversion <> "" Then
                    Do While (Right(endversion, 1) = ".")
                        endversion = Left(endversion, Len(endversion) - 1)
                    Loop

                    'if it is a structural update file name and between the old database version and
                    'the current program version, then run it
                    If endversion Like "*[.]*[.]*[.]*" And InStr("*" & scriptversionsdone & "*", LCase(upfilenamewofolder)) = 0 Then
                        ' Set before the range test so that the caption raised by
                        ' ExecuteSqlScriptFile shows this file's version.
                        currentstepversion = endversion

                        ' The same range rule as the built-in versions applies. A file for the
                        ' stored version itself is skipped, and a file for the program version is
                        ' run.
                        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
                            totalnumberstepsinversion = 1
                            currentstepnumber = 1
                            PerformDatabaseScriptUpdates(sqlscriptfolder, currentstepversion, upfilenamewofolder)
                        End If
                    End If
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Returns the text after the last backslash, for example "Update1.0.1.0.sql" from
    ''' "C:\sql\Update1.0.1.0.sql". The length given to Mid is one more than what remains, and Mid
    ''' stops at the end of the string. With no backslash the function ends without a Return and
    ''' yields Nothing.
    ''' </summary>
    Public Shared Function GetFileNameFromFullPath(ByVal path As String) As String
        Dim idx As Integer
        idx = InStrRev(path, "\")

        If idx > 0 Then
            Return Mid(path, idx + 1, Len(path) - idx + 1)
        End If

    End Function

    ''' <summary>
    ''' Runs one script file. The default name is "Update" &amp; version &amp; ".sql", for example
    ''' "Update1.0.1.2.sql"; a specific name replaces it, and the rebuild call uses that with an
    ''' empty version. The String result is never assigned, so callers get Nothing.
    ''' </summary>
    Private Function PerformDatabaseScriptUpdates(ByVal sqlscriptfolder As String, _
                ByVal version As String, _
                Optional ByVal usespecificfilename As String = "", _
                Optional ByVal updatemessage As String = "", _
                Optional ByVal IgnoreErrorMessages As Boolean = True) As String


        ' The connection is opened here, not in ExecuteSqlScriptFile, and is passed down to every
        ' batch, so all batches of one file share it.
        OpenConnection()

        Dim filename As String
        If usespecificfilename = "" Then
            filename = "Update" & version & ".sql"
        Else
            filename = usespecificfilename
        End If

        ' The name is recorded before execution, so a file that throws part-way still counts as
        ' done for the folder scan on this instance. For the first file the IIf adds no "*", so
        ' the list never starts with a separator.
        scriptversionsdone = scriptversionsdone & IIf(scriptversionsdone = "", "", "*") & LCase(filename)

        Try
            ' Me.Connection is the base-class connection opened above. The updatemessage and
            ' IgnoreErrorMessages arguments only change the caption and the handling of errors in
            ' the last batch.
            ExecuteSqlScriptFile(sqlscriptfolder, filename, Me.Connection, updatemessage, IgnoreErrorMessages)
        Finally
            ' Runs even when the script throws, so a failed file does not leave the connection
            ' open before the exception reaches CheckForDatabaseUpdates.
            CloseConnection()
        End Try
    End Function

    ''' <summary>
    ''' Stores ProgramVersionNumber through usp_InsertElseUpdateVersionNumber. The name of the
    ''' procedure suggests it handles both an empty table and an existing row.
    ''' CheckForDatabaseUpdates calls it only after every step has returned.
    ''' </summary>
    Private Function UpdateVersionNumber()
        SQL = "usp_InsertElseUpdateVersionNumber"

        InitializeCommand()

        ' The value is sent as VarChar(50), so a version string longer than 50 characters would
        ' not fit this parameter.
        AddParameter("@VersionNumber", SqlDbType.VarChar, 50, ProgramVersionNumber)

        ExecuteStoredProcedure()
    End Function

#Region "Execution Utility Methods"

    ''' <summary>
    ''' Reads the file twice: once only to count its lines for the progress total, then again to
    ''' split it into batches at lines that hold only GO. Every batch ended by a GO runs with error
    ''' filtering on. Only the text after the last GO uses the caller's IgnoreErrorMessages, so the
    ''' rebuild script can stop the update only through an error in its final batch.
    ''' </summary>
    Private Sub ExecuteSqlScriptFile(ByVal SqlScriptFileFolder As String, ByVal SqlScriptFileName As String, ByVal SqlConnection As SqlConnection, Optional ByVal updatemessage As String = "", Optional ByVal IgnoreErrorMessages As Boolean = True)
        Dim IntCount As Integer
        Dim IntTotalLines As Integer
        Dim FileReader As New System.IO.StringWriter
        Dim SqlScriptFile As String
        Dim SqlScriptLine As String
        Dim Sfile As System.IO.StreamReader
        Dim IntModulusFactor As Integer

        RaiseEvent BeginningUpdateSet(0, IIf(updatemessage = "", currentstepversion & " Structure Script Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")", updatemessage))

        ' The path is joined with a literal backslash; GetFileNameFromFullPath splits on the same
        ' character.
        SqlScriptFile = SqlScriptFileFolder & "\" & SqlScriptFileName

        ' First pass: counts lines so progress can show "line x of y". The lines read here are
        ' discarded.
        Sfile = New System.IO.StreamReader(SqlScriptFile)
        While Sfile.Peek() > -1
            SqlScriptLine = Sfile.ReadLine()
            IntTotalLines += 1
        End While
        Sfile.Close()

        ' Sets how often progress is raised. With 250 lines, 250 / 100 = 2.5, and CType rounds
        ' half to even, giving 2, so progress is raised every 2nd line; with 350 lines, 3.5 rounds
        ' to 4. Files of 100 lines or fewer report every line.
        If IntTotalLines > MAX_INTERVALS Then
            IntModulusFactor = CType(IntTotalLines / 100, Integer)
        Else
            IntModulusFactor = 1
        End If

        ' Second pass on a fresh reader, because the first reader was closed at the end of the
        ' file.
        Sfile = New System.IO.StreamReader(SqlScriptFile)
        Try
        While Sfile.Peek() > -1
            SqlScriptLine = Sfile.ReadLine()
            IntCount += 1

            Dim mod1 As Integer
            mod1 = IntCount Mod IntModulusFactor

            If mod1 = 0 Then
                RaiseEvent ProcessingUpdateSet(IntCount, IntTotalLines, "Processing line " & IntCount & " of " & IntTotalLines & " in file: " & SqlScriptFileName)
            End If

            ' Trimmed and compared without case, so " go " and "Go" both end a batch. A line such
            ' as "GO -- note" does not match and stays in the batch text. The GO line itself is
            ' never sent to the server.
            If String.Compare(UCase(SqlScriptLine.Trim()), "GO", True) = 0 Then
                ExecuteSqlBatch(FileReader.ToString(), SqlConnection, SqlScriptFile, IntCount, True)
                ' A new writer starts the next batch empty, so text already run is not sent again.
                FileReader = New System.IO.StringWriter
            Else
                FileReader.WriteLine(SqlScriptLine)
            End If
        End While
        Finally
            ' Closes the reader even if a batch throws, so the file is not left locked when the
            ' exception leaves this method.
            Sfile.Close()
        End Try

        ' Runs whatever follows the last GO. If the file ends with GO this text is empty, and
        ' ExecuteSqlBatch returns at once.
        ExecuteSqlBatch(FileReader.ToString(), SqlConnection, SqlScriptFile, IntCount, IgnoreErrorMessages)

        ' Raised only when every batch has succeeded or had its error swallowed; an exception
        ' skips it.
        RaiseEvent FinishedUpdateSet()

    End Sub

    ''' <summary>
    ''' Runs one batch on the given open connection. Empty text is skipped, which covers a file that
    ''' ends in GO. The filtering applies only to SqlException; any other exception type passes
    ''' through unchanged.
    ''' </summary>
    Private Sub ExecuteSqlBatch(ByVal SqlBatch As String, ByVal sqlConnection As SqlConnection, ByVal updatefilename As String, ByVal updatefilelinenum As String, Optional ByVal IgnoreErrorMessages As Boolean = True)
        If SqlBatch = "" Then
            Exit Sub
        End If

        Try
            Dim SqlCommandExecuteSqlBatch As SqlCommand
            SqlCommandExecuteSqlBatch = New SqlCommand(SqlBatch, sqlConnection)
            ' A timeout of 0 means the client waits with no time limit, so a long structural batch
            ' is never cut off by the command.
            SqlCommandExecuteSqlBatch.CommandTimeout = 0

            SqlCommandExecuteSqlBatch.ExecuteNonQuery()
        Catch ex As SqlException
            If IgnoreErrorMessages Then

                ' Each empty Case swallows that error number and lets the script go on to its next
                ' batch. A number added here becomes non-fatal for every batch run with filtering
                ' on, including every batch before a GO in the rebuild script.
                Select Case ex.Number
                    Case 3728
                    Case 3701
                    Case 3726
                    Case 15225
                    Case 1779
                    Case 2714
                    Case 2705
                    Case 15248
                    Case 207
                    Case 15233
                    Case 4924
                    Case 2627
                    Case 1781
                    Case Else
                        Throw New Exception( _
                            "SQL Exception #" & CStr(ex.Number) & ": " & ex.ToString & "(Line #: " & CStr(ex.LineNumber) & ")" _
                            & ControlChars.NewLine & "Update File: " & updatefilename _
                            & ControlChars.NewLine & "Update File Line #: " & updatefilelinenum _
                            & ControlChars.NewLine & "SQL Batch: " & SqlBatch)
                End Select

            Else

                ' With filtering off, every SqlException is raised again as a plain Exception. Its
                ' message carries the server error number and line, the script path, the file line
                ' number reached, and the whole batch text, so the failing statement can be found
                ' in the file.
                Throw New Exception( _
                    "SQL Exception #" & CStr(ex.Number) & ": " & ex.ToString & "(Line #: " & CStr(ex.LineNumber) & ")" _
                    & ControlChars.NewLine & "Update File: " & updatefilename _
                    & ControlChars.NewLine & "Update File Line #: " & updatefilelinenum _
                    & ControlChars.NewLine & "SQL Batch: " & SqlBatch)

            End If

        End Try
    End Sub

#End Region

    '******************************************* Updates
    'project based updates
    '******************************************************* V1.0.0.9

    Private Function UpdateStatusOrder()
        Dim dtStatus As DataTable
        Dim i, j As Integer
        Dim somethingtodo As Boolean

        Dim updatecol As New clsUpdateCollection

        ' Each statement sets a value only where StatusOrder is NULL, so orders that already exist
        ' are kept. The statements run in the listed order.
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=4 WHERE StatusOrder IS NULL AND [StatusCode]='IA' AND [StatusType]='Contact'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=3 WHERE StatusOrder IS NULL AND [StatusCode]='HOT' AND [StatusType]='Contact'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=2 WHERE StatusOrder IS NULL AND [StatusCode]='AC' AND [StatusType]='Contact'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=2 WHERE StatusOrder IS NULL AND [StatusCode]='IP' AND [StatusType]='LeasingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=3 WHERE StatusOrder IS NULL AND [StatusCode]='LOI' AND [StatusType]='LeasingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=5 WHERE StatusOrder IS NULL AND [StatusCode]='CL' AND [StatusType]='LeasingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=3 WHERE StatusOrder IS NULL AND [StatusCode]='QR' AND [StatusType]='FinancingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=4 WHERE StatusOrder IS NULL AND [StatusCode]='SQ' AND [StatusType]='FinancingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=7 WHERE StatusOrder IS NULL AND [StatusCode]='CL' AND [StatusType]='FinancingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=2 WHERE StatusOrder IS NULL AND [StatusCode]='PW' AND [StatusType]='FinancingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=3 WHERE StatusOrder IS NULL AND [StatusCode]='LP' AND [StatusType]='BrokerageDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=5 WHERE StatusOrder IS NULL AND [StatusCode]='IC' AND [StatusType]='BrokerageDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=4 WHERE StatusOrder IS NULL AND [StatusCode]='SB' AND [StatusType]='BrokerageDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=6 WHERE StatusOrder IS NULL AND [StatusCode]='MH' AND [StatusType]='BrokerageDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=8 WHERE StatusOrder IS NULL AND [StatusCode]='IA' AND [StatusType]='BrokerageDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=8 WHERE StatusOrder IS NULL AND [StatusCode]='IA' AND [StatusType]='FinancingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=6 WHERE StatusOrder IS NULL AND [StatusCode]='IA' AND [StatusType]='LeasingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=6 WHERE StatusOrder IS NULL AND [StatusCode]='CMT' AND [StatusType]='FinancingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=5 WHERE StatusOrder IS NULL AND [StatusCode]='IP' AND [StatusType]='FinancingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=2 WHERE StatusOrder IS NULL AND [StatusCode]='PW' AND [StatusType]='BrokerageDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=4 WHERE StatusOrder IS NULL AND [StatusCode]='LSE' AND [StatusType]='LeasingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=1 WHERE StatusOrder IS NULL AND [StatusCode]='NEW' AND [StatusType]='Contact'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=1 WHERE StatusOrder IS NULL AND [StatusCode]='OP' AND [StatusType]='FinancingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=1 WHERE StatusOrder IS NULL AND [StatusCode]='OP' AND [StatusType]='BrokerageDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=1 WHERE StatusOrder IS NULL AND [StatusCode]='OP' AND [StatusType]='LeasingDeal'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblStatus] SET [StatusOrder]=7 WHERE StatusOrder IS NULL AND [StatusCode]='CL' AND [StatusType]='BrokerageDeal'")

        ' TotalCount is the number of queued statements, 26, and each one raises a
        ' ProcessingUpdateSet during the first loop.
        RaiseEvent BeginningUpdateSet(updatecol.Count, currentstepversion & " Status Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

        '******************** check if need to do any updates

        SQL = "SELECT * FROM tblStatus WHERE StatusOrder IS NULL"
        ' The check for NULL orders decides whether anything in this step runs at all; with none
        ' found, only FinishedUpdateSet is raised.
        InitializeCommand()
        dtStatus = GetDataTable()

        If dtStatus.Rows.Count > 0 Then
            somethingtodo = True
        End If

        ' The fill statements run one at a time through the base-class command, each with its own
        ' InitializeCommand.
        If somethingtodo Then
            For i = 0 To updatecol.Count - 1
                RaiseEvent ProcessingUpdateSet(i + 1, updatecol.Count, "Processing record updates")

                SQL = updatecol(i).UpdateSQL
                InitializeCommand()
                ExecuteStoredProcedure()
            Next

            ' The list is emptied and refilled with status-type names; the renumbering loop reads
            ' each name from the UpdateSQL field.
            updatecol.Clear()

            AddToUpdateCollection(updatecol, "Contact")
            AddToUpdateCollection(updatecol, "FinancingDeal")
            AddToUpdateCollection(updatecol, "BrokerageDeal")
            AddToUpdateCollection(updatecol, "LeasingDeal")

            ' Each status type is renumbered separately, so numbering starts again at 1 for
            ' Contact, FinancingDeal, BrokerageDeal and LeasingDeal.
            For j = 0 To updatecol.Count - 1
                ' The rows come back sorted by StatusOrder. SQL Server places NULLs first in
                ' ascending order, so any row still without an order gets the lowest numbers.
                SQL = "SELECT * FROM tblStatus WHERE StatusType='" & updatecol(j).UpdateSQL & "' ORDER BY StatusOrder"
                InitializeCommand()
                dtStatus = GetDataTable()

                If dtStatus.Rows.Count > 0 Then
                    For i = 0 To dtStatus.Rows.Count - 1
                        ' Val of a NULL read through & "" gives 0, which never equals i + 1, so
                        ' such a row is always rewritten. Example: Contact orders 1, 2, 4, 5
                        ' become 1, 2, 3, 4, and only the last two rows are written.
                        If Val(dtStatus.Rows(i).Item("StatusOrder") & "") <> (i + 1) Then
                            ' The row is addressed by its StatusUC key, so rows that share a code
                            ' are still updated one by one.
                            SQL = "UPDATE tblStatus SET StatusOrder=" & CStr(i + 1) & " WHERE StatusUC=" & dtStatus.Rows(i).Item("StatusUC")
                            InitializeCommand()
                            ExecuteStoredProcedure()
                        End If
                    Next
                End If
            Next
        End If

        ' Raised on both paths, so listeners always get a closing event for the set opened above.
        RaiseEvent FinishedUpdateSet()

    End Function

    ''' <summary>
    ''' Runs the single procedure usp_UpdatePriorityOrder as a one-item progress set. The progress
    ''' event is raised after the procedure returns, so a failure leaves the set at 0 of 1.
    ''' </summary>
    Private Function UpdatePriorityOrder()
        RaiseEvent BeginningUpdateSet(1, currentstepversion & " Priority Order Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

        SQL = "usp_UpdatePriorityOrder"

        InitializeCommand()

        ExecuteStoredProcedure()

        ' Progress is raised only after the procedure has finished.
        RaiseEvent ProcessingUpdateSet(1, 1, "Processing priority order updates")

        RaiseEvent FinishedUpdateSet()
    End Function

    ''' <summary>
    ''' Replaces the plain Demo values '1' and '0' with fixed stored strings, in that order. Neither
    ''' new value is '0' or '1', so the second statement cannot match rows the first one changed,
    ''' and a rerun finds no rows to change.
    ''' </summary>
    Private Function UpdateLicensing()
        RaiseEvent BeginningUpdateSet(2, currentstepversion & " Licensing Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

        ' Progress is reported as item 1 of 2 after this statement and item 2 of 2 after the next
        ' one.
        SQL = "UPDATE tblLicense SET Demo='RRvUBgzamNo=' WHERE Demo='1'"

        InitializeCommand()

        ExecuteStoredProcedure()

        RaiseEvent ProcessingUpdateSet(1, 2, "Processing licensing updates")

        SQL = "UPDATE tblLicense SET Demo='jQHDze99yDU=' WHERE Demo='0'"

        InitializeCommand()

        ExecuteStoredProcedure()

        RaiseEvent ProcessingUpdateSet(2, 2, "Processing licensing updates")

        RaiseEvent FinishedUpdateSet()
    End Function

    ''' <summary>
    ''' Copies nine numeric property columns into tblCustomAttributes rows, one row per property and
    ''' column. The query pairs each column with a fixed FieldUC, for example PropertyNumberBeds
    ''' with 8 and PropertyNumberRetailUnits with 1. The LEFT JOIN with the IS NULL test keeps only
    ''' pairs that have no attribute for table code 2, and NULL column values are skipped. A rerun
    ''' therefore adds nothing.
    ''' </summary>
    Private Sub InsertCustomPropertyFields()
        Dim i As Integer
        Dim dttable As DataTable
        Dim objCustAttr As SYSATRACustomAttribute
        Dim objCustomAttribute As clsCustomAttribute

        objCustAttr = New SYSATRACustomAttribute(Me.Company, Me.Application)

        objCustomAttribute = New clsCustomAttribute

        ' UNION also removes duplicate rows, which only matters if the same property, field and
        ' value appeared twice.
        SQL = "SELECT PropertyUC, 8 AS FieldUC, Cast(PropertyNumberBeds AS Varchar(4000)) AS Value FROM tblProperty LEFT OUTER JOIN tblCustomAttributes ON tblCustomAttributes.CustomAttributeFieldUC_FK = 8 AND tblCustomAttributes.CustomAttributeTableUC_FK = 2 AND tblProperty.PropertyUC = tblCustomAttributes.CustomAttributeRecordUC_FK WHERE tblCustomAttributes.CustomAttributeUC IS NULL AND NOT PropertyNumberBeds IS NULL UNION SELECT PropertyUC, 9 AS FieldUC, Cast(PropertyNumberBaths AS Varchar(4000)) AS Value FROM tblProperty LEFT OUTER JOIN tblCustomAttributes ON tblCustomAttributes.CustomAttributeFieldUC_FK = 9 AND tblCustomAttributes.CustomAttributeTableUC_FK = 2 AND tblProperty.PropertyUC = tblCustomAttributes.CustomAttributeRecordUC_FK WHERE tblCustomAttributes.CustomAttributeUC IS NULL AND NOT PropertyNumberBaths IS NULL UNION SELECT PropertyUC, 7 AS FieldUC, Cast(PropertyNumberRooms AS Varchar(4000)) AS Value FROM tblProperty LEFT OUTER JOIN tblCustomAttributes ON tblCustomAttributes.CustomAttributeFieldUC_FK = 7 AND tblCustomAttributes.CustomAttributeTableUC_FK = 2 AND tblProperty.PropertyUC = tblCustomAttributes.CustomAttributeRecordUC_FK WHERE tblCustomAttributes.CustomAttributeUC IS NULL AND NOT PropertyNumberRooms IS NULL UNION SELECT PropertyUC, 6 AS FieldUC, Cast(PropertyBuildingSize AS Varchar(4000)) AS Value FROM tblProperty LEFT OUTER JOIN tblCustomAttributes ON tblCustomAttributes.CustomAttributeFieldUC_FK = 6 AND tblCustomAttributes.CustomAttributeTableUC_FK = 2 AND tblProperty.PropertyUC = tblCustomAttributes.CustomAttributeRecordUC_FK WHERE tblCustomAttributes.CustomAttributeUC IS NULL AND NOT PropertyBuildingSize IS NULL UNION SELECT PropertyUC, 5 AS FieldUC, Cast(PropertyNumberBuildings AS Varchar(4000)) AS Value FROM tblProperty LEFT OUTER JOIN tblCustomAttributes ON tblCustomAttributes.CustomAttributeFieldUC_FK = 5 AND tblCustomAttributes.CustomAttributeTableUC_FK = 2 AND tblProperty.PropertyUC = tblCustomAttributes.CustomAttributeRecordUC_FK WHERE tblCustomAttributes.CustomAttributeUC IS NULL AND NOT PropertyNumberBuildings IS NULL UNION SELECT PropertyUC, 4 AS FieldUC, Cast(PropertyNumberTotalUnits AS Varchar(4000)) AS Value FROM tblProperty LEFT OUTER JOIN tblCustomAttributes ON tblCustomAttributes.CustomAttributeFieldUC_FK = 4 AND tblCustomAttributes.CustomAttributeTableUC_FK = 2 AND tblProperty.PropertyUC = tblCustomAttributes.CustomAttributeRecordUC_FK WHERE tblCustomAttributes.CustomAttributeUC IS NULL AND NOT PropertyNumberTotalUnits IS NULL UNION SELECT PropertyUC, 3 AS FieldUC, Cast(PropertyNumberCommercialUnits AS Varchar(4000)) AS Value FROM tblProperty LEFT OUTER JOIN tblCustomAttributes ON tblCustomAttributes.CustomAttributeFieldUC_FK = 3 AND tblCustomAttributes.CustomAttributeTableUC_FK = 2 AND tblProperty.PropertyUC = tblCustomAttributes.CustomAttributeRecordUC_FK WHERE tblCustomAttributes.CustomAttributeUC IS NULL AND NOT PropertyNumberCommercialUnits IS NULL UNION SELECT PropertyUC, 2 AS FieldUC, Cast(PropertyNumberResidentialUnits AS Varchar(4000)) AS Value FROM tblProperty LEFT OUTER JOIN tblCustomAttributes ON tblCustomAttributes.CustomAttributeFieldUC_FK = 2 AND tblCustomAttributes.CustomAttributeTableUC_FK = 2 AND tblProperty.PropertyUC = tblCustomAttributes.CustomAttributeRecordUC_FK WHERE tblCustomAttributes.CustomAttributeUC IS NULL  AND NOT PropertyNumberResidentialUnits IS NULL UNION SELECT PropertyUC, 1 AS FieldUC, Cast(PropertyNumberRetailUnits AS Varchar(4000)) AS Value FROM tblProperty LEFT OUTER JOIN tblCustomAttributes ON tblCustomAttributes.CustomAttributeFieldUC_FK = 1 AND tblCustomAttributes.CustomAttributeTableUC_FK = 2 AND tblProperty.PropertyUC = tblCustomAttributes.CustomAttributeRecordUC_FK WHERE tblCustomAttributes.CustomAttributeUC IS NULL AND NOT PropertyNumberRetailUnits IS NULL"
        InitializeCommand()
        dttable = GetDataTable()

        ' The progress set is opened only when there are rows, but FinishedUpdateSet at the end is
        ' raised on both paths.
        If dttable.Rows.Count > 0 Then
            RaiseEvent BeginningUpdateSet(dttable.Rows.Count, currentstepversion & " Custom Fields Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            For i = 0 To dttable.Rows.Count - 1
                RaiseEvent ProcessingUpdateSet(i + 1, dttable.Rows.Count, "Processing custom field updates")

                ' One clsCustomAttribute is reused for every row, so its key is cleared each time
                ' and nothing from the previous row's save carries into the next.
                objCustomAttribute.CustomAttributeUC = ""
                ' The table code comes from the eTables enumeration, while the query above tests
                ' the literal 2.
                objCustomAttribute.CustomAttributeTableUC_FK = CStr(FenriLio.Enums.eTables.ePropertyTable)
                objCustomAttribute.CustomAttributeRecordUC_FK = dttable.Rows(i).Item("PropertyUC") & ""
                objCustomAttribute.CustomAttributeFieldUC_FK = dttable.Rows(i).Item("FieldUC") & ""
                objCustomAttribute.CustomAttributeFieldValue = dttable.Rows(i).Item("Value") & ""
                objCustomAttribute.CustomAttributeFieldOrder = ""
                ' The entry time is sent as text in M/d/yyyy h:mm:ss tt form.
                objCustomAttribute.CustomAttributeDateTimeEntered = Format(Now, "M/d/yyyy h:mm:ss tt")

                objCustAttr.SaveCustomAttribute(objCustomAttribute)
            Next
        End If

        objCustAttr.Dispose()
        objCustAttr = Nothing
        objCustomAttribute = Nothing

        RaiseEvent FinishedUpdateSet()
    End Sub

    Private Sub InsertRecordsInTables1009()
        Dim i As Integer
        Dim dttable As DataTable
        Dim col As New clsInsertIntoCollection
        Dim uniquecode As Long

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblABookEntryType] ([ABookEntryTypeUC], [ABookEntryTypeDescription]) VALUES ('Buyer', 'Buyer')", "tblABookEntryType", "ABookEntryTypeUC", "ABookEntryTypeUC='Buyer'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblABookEntryType] ([ABookEntryTypeUC], [ABookEntryTypeDescription]) VALUES ('Other', 'Other')", "tblABookEntryType", "ABookEntryTypeUC", "ABookEntryTypeUC='Other'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblABookEntryType] ([ABookEntryTypeUC], [ABookEntryTypeDescription]) VALUES ('Owner', 'Owner')", "tblABookEntryType", "ABookEntryTypeUC", "ABookEntryTypeUC='Owner'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblABookEntryType] ([ABookEntryTypeUC], [ABookEntryTypeDescription]) VALUES ('Seller', 'Seller')", "tblABookEntryType", "ABookEntryTypeUC", "ABookEntryTypeUC='Seller'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblPropertyClassification] ([PropertyClassificationUC], [PropertyClassificationType], [PropertyClassificationIsUnit], [PropertyClassificationIsSingleFamily], [PropertyClassificationIsResidential]) VALUES (@NextUC, N'1-Family House', 0, 1, 1)", "tblPropertyClassification", "PropertyClassificationUC", "PropertyClassificationType='1-Family House'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblPropertyClassification] ([PropertyClassificationUC], [PropertyClassificationType], [PropertyClassificationIsUnit], [PropertyClassificationIsSingleFamily], [PropertyClassificationIsResidential]) VALUES (@NextUC, N'2-Family House', 0, 0, 1)", "tblPropertyClassification", "PropertyClassificationUC", "PropertyClassificationType='2-Family House'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblPropertyClassification] ([PropertyClassificationUC], [PropertyClassificationType], [PropertyClassificationIsUnit], [PropertyClassificationIsSingleFamily], [PropertyClassificationIsResidential]) VALUES (@NextUC, N'3-Family House', 0, 0, 1)", "tblPropertyClassification", "PropertyClassificationUC", "PropertyClassificationType='3-Family House'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblPropertyClassification] ([PropertyClassificationUC], [PropertyClassificationType], [PropertyClassificationIsUnit], [PropertyClassificationIsSingleFamily], [PropertyClassificationIsResidential]) VALUES (@NextUC, N'4-Family House', 0, 0, 1)", "tblPropertyClassification", "PropertyClassificationUC", "PropertyClassificationType='4-Family House'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblLoanTypes] ([LoanTypeUC], [LoanTypeDescription]) VALUES (@NextUC, 'Construction Loan')", "tblLoanTypes", "LoanTypeUC", "LoanTypeDescription='Construction Loan'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblLoanTypes] ([LoanTypeUC], [LoanTypeDescription]) VALUES (@NextUC, 'Second Mortgage')", "tblLoanTypes", "LoanTypeUC", "LoanTypeDescription='Second Mortgage'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblLoanTypes] ([LoanTypeUC], [LoanTypeDescription]) VALUES (@NextUC, 'Third Mortgage')", "tblLoanTypes", "LoanTypeUC", "LoanTypeDescription='Third Mortgage'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblAppointmentCategories] ([AppointmentCategoryUC], [CategoryName], [Description]) VALUES (@NextUC, N'Vacation', N'Vacation')", "tblAppointmentCategories", "AppointmentCategoryUC", "Description='Vacation'")

        ' These status rows are inserted with a NULL StatusOrder. UpdateStatusOrder, run as the
        ' next step, then gives OP the order 1 for each deal type and gives CL for BrokerageDeal
        ' the order 7.
        AddToInsertCollection(col, "INSERT INTO [dbo].[tblStatus] ([StatusCode], [StatusDescription], [StatusType], [StatusOrder]) VALUES ('OP', 'Open', 'FinancingDeal', NULL)", "tblStatus", "StatusUC", "StatusCode='OP' AND StatusType='FinancingDeal'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblStatus] ([StatusCode], [StatusDescription], [StatusType], [StatusOrder]) VALUES ('OP', 'Open', 'BrokerageDeal', NULL)", "tblStatus", "StatusUC", "StatusCode='OP' AND StatusType='BrokerageDeal'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblStatus] ([StatusCode], [StatusDescription], [StatusType], [StatusOrder]) VALUES ('OP', 'Open', 'LeasingDeal', NULL)", "tblStatus", "StatusUC", "StatusCode='OP' AND StatusType='LeasingDeal'")

        AddToInsertCollection(col, "INSERT INTO [dbo].[tblStatus] ([StatusCode], [StatusDescription], [StatusType], [StatusOrder]) VALUES ('CL', 'Closed', 'BrokerageDeal', NULL)", "tblStatus", "StatusUC", "StatusCode='CL' AND StatusType='BrokerageDeal'")

        ' One progress item is reported per entry, whether or not the entry ends up being
        ' inserted.
        RaiseEvent BeginningUpdateSet(col.Count, currentstepversion & " New Record Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

        For i = 0 To col.Count - 1
            RaiseEvent ProcessingUpdateSet(i + 1, col.Count, "Processing new record updates")

            ' The filter tests the human-readable value (type name or description), not the key,
            ' because keys from @NextUC are not known ahead of time.
            SQL = "SELECT * FROM " & col(i).TableName & " WHERE " & col(i).DataCheckFilter
            InitializeCommand()
            dttable = GetDataTable()
            If dttable.Rows.Count = 0 Then
                ' Example: if GetNextUniqueCode returns 42, "VALUES (@NextUC, N'Vacation', ...)"
                ' becomes "VALUES (42, N'Vacation', ...)". The key is fetched only for rows that
                ' are actually inserted.
                If InStr(col(i).InsertSQL, "@NextUC") > 0 Then
                    ' The empty string, 0 and False are passed through unchanged to the base-class
                    ' key generator.
                    uniquecode = GetNextUniqueCode(col(i).TableName, col(i).UCColumnname, "", 0, False)
                    col(i).InsertSQL = Replace(col(i).InsertSQL, "@NextUC", uniquecode)
                End If

                SQL = col(i).InsertSQL
                InitializeCommand()
                ExecuteStoredProcedure()
            End If
        Next

        RaiseEvent FinishedUpdateSet()
    End Sub

    ''' <summary>
    ''' Assigns PropertyClassTypeUC_FK to classifications that have none, by their type name. It
    ''' runs only while at least one row lacks a class type. Any row still unmatched after the named
    ''' statements gets class type 7, so afterwards no NULL remains and a rerun does nothing.
    ''' </summary>
    Private Function UpdatePropertyClassificationClassTypes()
        Dim i As Integer
        Dim dttable As DataTable
        Dim somethingtodo As Boolean

        Dim updatecol As New clsUpdateCollection

        ' These two renames run first, so the later statements that match 'Residential Condo' and
        ' 'Commercial Condo' also reach rows renamed from 'Condo' and 'Commercial Unit'. Moving
        ' them after those statements would leave such rows to the fallback value.
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassificationType]='Residential Condo' WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Condo'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassificationType]='Commercial Condo' WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Commercial Unit'")

        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=7 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Industrial'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=6 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Land'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=3 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Lodging & Hospitality'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=2 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Mult-Family'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=3 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Office Building'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=3 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Senior Housing'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=4 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Shopping Center'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=7 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Special Purpose'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=7 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Sports & Entertainment'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=4 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Retail'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=5 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Mixed-Use'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=3 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Commercial'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=1 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Loft'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=3 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Health Care'")

        ' These statements match new names, including the seed rows for 1- to 4-Family House that
        ' InsertRecordsInTables1009 adds as step 2, before this step (5) runs.
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=1 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Residential Condo'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=1 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='House'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=3 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Commercial Condo'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=7 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='Agricultural'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=1 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='1-Family House'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=1 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='2-Family House'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=1 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='3-Family House'")
        AddToUpdateCollection(updatecol, "UPDATE [dbo].[tblPropertyClassification] SET [PropertyClassTypeUC_FK]=1 WHERE PropertyClassTypeUC_FK IS NULL AND [PropertyClassificationType]='4-Family House'")


        ' TotalCount counts the queued statements; the fallback UPDATE below is not counted in the
        ' progress.
        RaiseEvent BeginningUpdateSet(updatecol.Count, currentstepversion & " Property Class Type Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

        '******************** check if need to do any updates

        SQL = "SELECT * FROM tblPropertyClassification WHERE PropertyClassTypeUC_FK IS NULL"
        ' If this finds no rows, neither the renames nor the assignments run, and only
        ' FinishedUpdateSet is raised.
        InitializeCommand()
        dttable = GetDataTable()

        If dttable.Rows.Count > 0 Then
            somethingtodo = True
        End If

        If somethingtodo Then

            For i = 0 To updatecol.Count - 1
                RaiseEvent ProcessingUpdateSet(i + 1, updatecol.Count, "Processing record updates")

                SQL = updatecol(i).UpdateSQL
                InitializeCommand()
                ExecuteStoredProcedure()
            Next

            ' Catches every classification not named above, including those renamed by users, so
            ' the gate query finds nothing on the next run.
            SQL = "UPDATE tblPropertyClassification SET PropertyClassTypeUC_FK=7 WHERE PropertyClassTypeUC_FK IS NULL"
            InitializeCommand()
            ExecuteStoredProcedure()
        End If

        RaiseEvent FinishedUpdateSet()
    End Function

    Private Sub InsertRecordsInTables1010()
        Dim i As Integer
        Dim dttable As DataTable
        Dim col As New clsInsertIntoCollection
        Dim uniquecode As Long

        ' The filter matches on IncomeTypeName, so an existing 'Insurance' row of any key blocks
        ' the insert.
        AddToInsertCollection(col, "INSERT INTO [dbo].[tblIncomeTypes] ([IncomeTypeUC], [IncomeTypeName]) VALUES (@NextUC, 'Insurance')", "tblIncomeTypes", "IncomeTypeUC", "IncomeTypeName='Insurance'")

        RaiseEvent BeginningUpdateSet(col.Count, currentstepversion & " New Record Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

        For i = 0 To col.Count - 1
            RaiseEvent ProcessingUpdateSet(i + 1, col.Count, "Processing new record updates")

            SQL = "SELECT * FROM " & col(i).TableName & " WHERE " & col(i).DataCheckFilter
            InitializeCommand()
            dttable = GetDataTable()
            If dttable.Rows.Count = 0 Then
                If InStr(col(i).InsertSQL, "@NextUC") > 0 Then
                    uniquecode = GetNextUniqueCode(col(i).TableName, col(i).UCColumnname, "", 0, False)
                    col(i).InsertSQL = Replace(col(i).InsertSQL, "@NextUC", uniquecode)
                End If

                SQL = col(i).InsertSQL
                InitializeCommand()
                ExecuteStoredProcedure()
            End If
        Next

        RaiseEvent FinishedUpdateSet()
    End Sub

    ''' <summary>
    ''' Rewrites tblDealProcSchedule from one wide row per deal into one row per scheduled event,
    ''' then drops the old columns. The first query is a probe: if it throws, for example because
    ''' DealProcScheduleDueDiligence no longer exists, the flag is set and the conversion is
    ''' skipped. Despite its name, somethingtodo True means skip.
    ''' </summary>
    Private Sub ProcScheduleUpdate()
        Dim due_diligence As String
        Dim dateenteredproc, userenteredproc As String
        Dim datemodifiedproc, usermodifiedproc As String
        Dim currentrecordtopaste_uc As String
        Dim dealtypeuc_fk As String
        Dim dtsched As DataTable
        Dim i As Integer
        Dim newproclistuc As Long
        Dim somethingtodo As Boolean

        Try
            ' Reset before the probe so that only a failed probe skips the conversion.
            somethingtodo = False

            SQL = "SELECT DealProcScheduleDueDiligence FROM tblDealProcSchedule"
            InitializeCommand()
            dtsched = GetDataTable()
        Catch
            somethingtodo = True
        End Try

        ' All work below runs only when the probe succeeded, so after the columns are dropped,
        ' later runs skip it.
        If Not somethingtodo Then
            ' All columns are read, because each event below reads a different group of old
            ' columns.
            SQL = "SELECT * FROM tblDealProcSchedule"
            InitializeCommand()
            dtsched = GetDataTable()

            RaiseEvent BeginningUpdateSet(dtsched.Rows.Count, currentstepversion & " Processing Schedule Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            ' SQL is built up into one script text that runs in a single call at the end.
            SQL = ""

            If dtsched.Rows.Count > 0 Then
                ' The DELETE comes first in the script, so every old row is read into dtsched
                ' before it is removed, and the new keys cannot collide with old ones.
                SQL = "DELETE FROM tblDealProcSchedule"

                ' New keys start at 1 and go up across all rows and events, so a table of two old
                ' rows with three and two events gets keys 1 to 5.
                newproclistuc = 1

                For i = 0 To dtsched.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtsched.Rows.Count, "Processing Schedule Updates")

                    dateenteredproc = dtsched.Rows(i).Item("DealProcScheduleDateTimeEntered") & ""
                    userenteredproc = dtsched.Rows(i).Item("DealProcScheduleWhoEnteredUserLogin_FK") & ""
                    datemodifiedproc = dtsched.Rows(i).Item("DealProcScheduleDateTimeModified") & ""
                    usermodifiedproc = dtsched.Rows(i).Item("DealProcScheduleWhoModifiedUserLogin_FK") & ""
                    dealtypeuc_fk = dtsched.Rows(i).Item("DealProcScheduleDealTypeUC_FK") & ""
                    currentrecordtopaste_uc = dtsched.Rows(i).Item("DealProcScheduleRecordUC_FK") & ""
                    ' The old comments of the row are copied onto every event created from that
                    ' row.
                    due_diligence = dtsched.Rows(i).Item("DealProcScheduleComments") & ""

                    '****DUE DILIGENCE
                    If GetBooleanFromString(dtsched.Rows(i).Item("DealProcScheduleDueDiligence") & "") = True Then
                        ' The three flag arguments are the text "NULL". GetBooleanFromString fails
                        ' to convert that text and returns False, so in SetupNewClause they become
                        ' 0. The empty date fails IsDate and becomes NULL.
                        SQL = SQL & vbNewLine & SetupNewClause(newproclistuc, dealtypeuc_fk, currentrecordtopaste_uc, "", "Due Diligence", "NULL", "NULL", "NULL", "NULL", due_diligence, dateenteredproc, userenteredproc, datemodifiedproc, usermodifiedproc, "NULL", "NULL")
                        newproclistuc = newproclistuc + 1
                    End If

                    '*** APPRAISAL
                    If Not dtsched.Rows(i).Item("DealProcScheduleAppraisalDate") & "" = "" _
                            Or Not dtsched.Rows(i).Item("DealProcScheduleAppraiserName") & "" = "" _
                            Or Not dtsched.Rows(i).Item("DealProcScheduleAppraisalDateApptUC_FK") & "" = "" _
                            Or GetBooleanFromString(dtsched.Rows(i).Item("DealProcScheduleAppraisalDone") & "") = True Then
                        ' The contact comes from GetContactUC, which finds or creates an
                        ' address-book entry from the appraiser name; an empty name gives Nothing,
                        ' which SetupNewClause turns into NULL. ExportAppt is 1 when an
                        ' appointment key exists, ExportToDo is False, and the appointment key is
                        ' passed through, with an empty key becoming NULL.
                        SQL = SQL & vbNewLine & SetupNewClause(newproclistuc, dealtypeuc_fk, currentrecordtopaste_uc, dtsched.Rows(i).Item("DealProcScheduleAppraisalDate") & "", "Appraisal Date", GetContactUC(dtsched.Rows(i).Item("DealProcScheduleAppraiserName") & "", userenteredproc), GetBooleanFromString(dtsched.Rows(i).Item("DealProcScheduleAppraisalDone") & ""), IIf(dtsched.Rows(i).Item("DealProcScheduleAppraisalDateApptUC_FK") & "" = "", 0, 1), False, due_diligence, dateenteredproc, userenteredproc, datemodifiedproc, usermodifiedproc, dtsched.Rows(i).Item("DealProcScheduleAppraisalDateApptUC_FK") & "", "NULL")
                        newproclistuc = newproclistuc + 1
                    End If

                    '**ENVIRO CHECK
                    If Not dtsched.Rows(i).Item("DealProcScheduleEnviroCheckDate") & "" = "" _
                            Or GetBooleanFromString(dtsched.Rows(i).Item("DealProcScheduleEnviroCheckRequired") & "") = True _
                            Or Not dtsched.Rows(i).Item("DealProcScheduleEnviroCheckDateApptUC_FK") & "" = "" _
                            Or GetBooleanFromString(dtsched.Rows(i).Item("DealProcScheduleEnviroCheckDone") & "") = True _
                            Or Not dtsched.Rows(i).Item("DealProcScheduleEnviroInspectorName") & "" = "" Then

                        ' Same pattern as the appraisal event, using the enviro inspector name and
                        ' the enviro done flag.
                        SQL = SQL & vbNewLine & SetupNewClause(newproclistuc, dealtypeuc_fk, currentrecordtopaste_uc, dtsched.Rows(i).Item("DealProcScheduleEnviroCheckDate") & "", "Enviromental Check Date", GetContactUC(dtsched.Rows(i).Item("DealProcScheduleEnviroInspectorName") & "", userenteredproc), GetBooleanFromString(dtsched.Rows(i).Item("DealProcScheduleEnviroCheckDone") & ""), IIf(dtsched.Rows(i).Item("DealProcScheduleEnviroCheckDateApptUC_FK") & "" = "", 0, 1), False, due_diligence, dateenteredproc, userenteredproc, datemodifiedproc, usermodifiedproc, dtsched.Rows(i).Item("DealProcScheduleEnviroCheckDateApptUC_FK") & "", "NULL")
                        newproclistuc = newproclistuc + 1
                    End If

                    '***** ENGINEERING CHECK
                    If GetBooleanFromString(dtsched.Rows(i).Item("DealProcScheduleEngineeringCheckRequired") & "") = True _
                            Or Not dtsched.Rows(i).Item("DealProcScheduleEngineeringCheckDate") & "" = "" _
                            Or GetBooleanFromString(dtsched.Rows(i).Item("DealProcScheduleEngineeringCheckDone") & "") = True _
                            Or Not dtsched.Rows(i).Item("DealProcScheduleEngineerName") & "" = "" _
                            Or Not dtsched.Rows(i).Item("DealProcScheduleEngineeringCheckDateApptUC_FK") & "" = "" Then

                        SQL = SQL & vbNewLine & SetupNewClause(newproclistuc, dealtypeuc_fk, currentrecordtopaste_uc, dtsched.Rows(i).Item("DealProcScheduleEngineeringCheckDate") & "", "Engineering Check Date", GetContactUC(dtsched.Rows(i).Item("DealProcScheduleEngineerName") & "", userenteredproc), GetBooleanFromString(dtsched.Rows(i).Item("DealProcScheduleEngineeringCheckDone") & ""), IIf(dtsched.Rows(i).Item("DealProcScheduleEngineeringCheckDateApptUC_FK") & "" = "", 0, 1), False, due_diligence, dateenteredproc, userenteredproc, datemodifiedproc, usermodifiedproc, dtsched.Rows(i).Item("DealProcScheduleEngineeringCheckDateApptUC_FK") & "", "NULL")
                        newproclistuc = newproclistuc + 1
                    End If

                    '***COMMITMENT EXPIRATION DATE
                    If (Not dtsched.Rows(i).Item("DealProcScheduleCommitmentExpDate") & "" = "" Or Not dtsched.Rows(i).Item("DealProcScheduleCommitmentNumber") & "" = "" Or Not dtsched.Rows(i).Item("DealProcScheduleCommitmentExpDateApptUC_FK") & "" = "") Then

                        ' The commitment number has no column of its own, so it is appended to the
                        ' comments on a new line, as "Commitment #:  " followed by the number, and
                        ' only when the number is present.
                        SQL = SQL & vbNewLine & SetupNewClause(newproclistuc, dealtypeuc_fk, currentrecordtopaste_uc, dtsched.Rows(i).Item("DealProcScheduleCommitmentExpDate") & "", "Commitment Expiration Date", "NULL", False, IIf(dtsched.Rows(i).Item("DealProcScheduleCommitmentExpDateApptUC_FK") & "" = "", 0, 1), False, due_diligence & IIf(dtsched.Rows(i).Item("DealProcScheduleCommitmentNumber") & "" = "", "", vbNewLine & "Commitment #:  " & dtsched.Rows(i).Item("DealProcScheduleCommitmentNumber") & ""), dateenteredproc, userenteredproc, datemodifiedproc, usermodifiedproc, dtsched.Rows(i).Item("DealProcScheduleCommitmentExpDateApptUC_FK") & "", "NULL")
                        newproclistuc = newproclistuc + 1
                    End If

                    '***** SCHEDULED CLOSING DATE
                    If Not dtsched.Rows(i).Item("DealProcScheduleClosingDate") & "" = "" Or Not dtsched.Rows(i).Item("DealProcScheduleClosingDateApptUC_FK") & "" = "" Then
                        ' The closing, contract-hard and rate-lock events pass no contact, and
                        ' their completed flag is always False.
                        SQL = SQL & vbNewLine & SetupNewClause(newproclistuc, dealtypeuc_fk, currentrecordtopaste_uc, dtsched.Rows(i).Item("DealProcScheduleClosingDate") & "", "Scheduled Closing Date", "NULL", False, IIf(dtsched.Rows(i).Item("DealProcScheduleClosingDateApptUC_FK") & "" = "", 0, 1), False, due_diligence, dateenteredproc, userenteredproc, datemodifiedproc, usermodifiedproc, dtsched.Rows(i).Item("DealProcScheduleClosingDateApptUC_FK") & "", "NULL")
                        newproclistuc = newproclistuc + 1
                    End If

                    '***** CONTRACT HARD DATE
                    If Not dtsched.Rows(i).Item("DealProcScheduleContractHardDate") & "" = "" Or Not dtsched.Rows(i).Item("DealProcScheduleContractHardDateApptUC_FK") & "" = "" Then
                        SQL = SQL & vbNewLine & SetupNewClause(newproclistuc, dealtypeuc_fk, currentrecordtopaste_uc, dtsched.Rows(i).Item("DealProcScheduleContractHardDate") & "", "Contract Hard Date", "NULL", False, IIf(dtsched.Rows(i).Item("DealProcScheduleContractHardDateApptUC_FK") & "" = "", 0, 1), False, due_diligence, dateenteredproc, userenteredproc, datemodifiedproc, usermodifiedproc, dtsched.Rows(i).Item("DealProcScheduleContractHardDateApptUC_FK") & "", "NULL")
                        newproclistuc = newproclistuc + 1
                    End If

                    '***** RATE LOCK EXPIRATION DATE
                    If Not dtsched.Rows(i).Item("DealProcScheduleRateLockExpDate") & "" = "" Or Not dtsched.Rows(i).Item("DealProcScheduleRateLockExpDateApptUC_FK") & "" = "" Then
                        SQL = SQL & vbNewLine & SetupNewClause(newproclistuc, dealtypeuc_fk, currentrecordtopaste_uc, dtsched.Rows(i).Item("DealProcScheduleRateLockExpDate") & "", "Rate Lock Expiration Date", "NULL", False, IIf(dtsched.Rows(i).Item("DealProcScheduleRateLockExpDateApptUC_FK") & "" = "", 0, 1), False, due_diligence, dateenteredproc, userenteredproc, datemodifiedproc, usermodifiedproc, dtsched.Rows(i).Item("DealProcScheduleRateLockExpDateApptUC_FK") & "", "NULL")
                        newproclistuc = newproclistuc + 1
                    End If
                Next
            End If

            '*** still need to drop all tables
            SQL = SQL & IIf(SQL = "", "", vbNewLine) & "ALTER TABLE [dbo].[tblDealProcSchedule] DROP COLUMN [DealProcScheduleDueDiligence], COLUMN [DealProcScheduleAppraisalDate], COLUMN [DealProcScheduleAppraiserName], COLUMN [DealProcScheduleEnviroCheckDate], COLUMN [DealProcScheduleEnviroCheckDone], COLUMN [DealProcScheduleEnviroInspectorName], COLUMN [DealProcScheduleEngineeringCheckRequired], COLUMN [DealProcScheduleEngineeringCheckDate], COLUMN [DealProcScheduleEngineeringCheckDone], COLUMN [DealProcScheduleEngineerName], COLUMN [DealProcScheduleCommitmentExpDate], COLUMN [DealProcScheduleCommitmentNumber], COLUMN [DealProcScheduleClosingDate], COLUMN [DealProcScheduleContractHardDateApptUC_FK], COLUMN [DealProcScheduleAppraisalDateApptUC_FK], COLUMN [DealProcScheduleEnviroCheckDateApptUC_FK], COLUMN [DealProcScheduleEngineeringCheckDateApptUC_FK], COLUMN [DealProcScheduleCommitmentExpDateApptUC_FK], COLUMN [DealProcScheduleClosingDateApptUC_FK], COLUMN [DealProcScheduleRateLockExpDate], COLUMN [DealProcScheduleRateLockExpDateApptUC_FK], COLUMN [DealProcScheduleContractHardDate], COLUMN [DealProcScheduleAppraisalDone], COLUMN [DealProcScheduleEnviroCheckRequired]"

            ' One call runs the DELETE, every INSERT and the ALTER TABLE together; with no old
            ' rows, only the ALTER TABLE runs. The probe column is among those dropped, which is
            ' what makes later runs skip this step.
            InitializeCommand()
            ExecuteStoredProcedure()
        End If

        ' Raised on both paths. When the probe fails, no BeginningUpdateSet was raised before it.
        RaiseEvent FinishedUpdateSet()
    End Sub

    ''' <summary>
    ''' Builds the text of one INSERT. The event, date, comments, entered and modified times and
    ''' logins are quoted. Empty event, comments, times or logins become NULL. A date that IsDate
    ''' rejects becomes NULL. The other values go into
    ''' the text exactly as passed, with an empty string becoming NULL.
    ''' </summary>
    Private Function SetupNewClause(ByVal DealProcScheduleUC As String, ByVal DealProcScheduleDealTypeUC_FK As String, ByVal DealProcScheduleRecordUC_FK As String, ByVal DealProcScheduleDate As String, ByVal DealProcScheduleEvent As String, Optional ByVal DealProcScheduleContactUC_FK As String = "NULL", Optional ByVal DealProcScheduleCompleted As String = "NULL", Optional ByVal DealProcScheduleExportAppt As String = "NULL", Optional ByVal DealProcScheduleExportToDo As String = "NULL", Optional ByVal DealProcScheduleComments As String = "NULL", Optional ByVal DealProcScheduleDateTimeEntered As String = "NULL", Optional ByVal DealProcScheduleWhoEnteredUserLogin_FK As String = "NULL", Optional ByVal DealProcScheduleDateTimeModified As String = "NULL", Optional ByVal DealProcScheduleWhoModifiedUserLogin_FK As String = "NULL", Optional ByVal DealProcScheduleApptUC_FK As String = "NULL", Optional ByVal DealProcScheduleToDoUC_FK As String = "NULL") As String
        ' The event name is put in quotes after Apostrophe has processed it, so text such as Due
        ' Diligence is stored as a string literal.
        DealProcScheduleEvent = IIf(DealProcScheduleEvent = "", "NULL", "'" & Apostrophe(DealProcScheduleEvent) & "'")
        ' The date is quoted exactly as it was read, without Apostrophe, whenever IsDate accepts
        ' it. Any text IsDate rejects, including an empty string, becomes NULL.
        DealProcScheduleDate = IIf(IsDate(DealProcScheduleDate), "'" & DealProcScheduleDate & "'", "NULL")

        ' The contact key is not quoted. Nothing or an empty result from GetContactUC compares
        ' equal to "" and becomes NULL.
        If DealProcScheduleContactUC_FK = "" Then
            DealProcScheduleContactUC_FK = "NULL"
        End If

        ' Each flag becomes 1 or 0 through GetBooleanFromString2. "True" and "1" give 1; "False",
        ' "0" and the default "NULL", which CBool cannot convert, give 0. The flags therefore
        ' never insert NULL.
        DealProcScheduleCompleted = GetBooleanFromString2(DealProcScheduleCompleted)
        DealProcScheduleExportAppt = GetBooleanFromString2(DealProcScheduleExportAppt)
        DealProcScheduleExportToDo = GetBooleanFromString2(DealProcScheduleExportToDo)

        ' An empty comment becomes NULL rather than an empty quoted string.
        DealProcScheduleComments = IIf(DealProcScheduleComments = "", "NULL", "'" & Apostrophe(DealProcScheduleComments) & "'")

        ' The entered and modified times and logins are quoted text, so the server parses the time
        ' strings in the form they were read from the old row.
        If DealProcScheduleDateTimeEntered = "" Then
            DealProcScheduleDateTimeEntered = "NULL"
        Else
            DealProcScheduleDateTimeEntered = "'" & Apostrophe(DealProcScheduleDateTimeEntered) & "'"
        End If

        If DealProcScheduleWhoEnteredUserLogin_FK = "" Then
            DealProcScheduleWhoEnteredUserLogin_FK = "NULL"
        Else
            DealProcScheduleWhoEnteredUserLogin_FK = "'" & Apostrophe(DealProcScheduleWhoEnteredUserLogin_FK) & "'"
        End If

        If DealProcScheduleDateTimeModified = "" Then
            DealProcScheduleDateTimeModified = "NULL"
        Else
            DealProcScheduleDateTimeModified = "'" & Apostrophe(DealProcScheduleDateTimeModified) & "'"
        End If

        If DealProcScheduleWhoModifiedUserLogin_FK = "" Then
            DealProcScheduleWhoModifiedUserLogin_FK = "NULL"
        Else
            DealProcScheduleWhoModifiedUserLogin_FK = "'" & Apostrophe(DealProcScheduleWhoModifiedUserLogin_FK) & "'"
        End If

        ' Appointment and to-do keys are not quoted; an empty value becomes NULL.
        If DealProcScheduleApptUC_FK = "" Then
            DealProcScheduleApptUC_FK = "NULL"
        End If

        If DealProcScheduleToDoUC_FK = "" Then
            DealProcScheduleToDoUC_FK = "NULL"
        End If


        ' The first three values are inserted unquoted and are not changed to NULL, so the caller
        ' must pass numeric text for them.
        SetupNewClause = "INSERT INTO tblDealProcSchedule(DealProcScheduleUC, DealProcScheduleDealTypeUC_FK, DealProcScheduleRecordUC_FK, DealProcScheduleDate, DealProcScheduleEvent, DealProcScheduleContactUC_FK, DealProcScheduleCompleted, DealProcScheduleExportAppt, DealProcScheduleExportToDo, DealProcScheduleComments, DealProcScheduleDateTimeEntered, DealProcScheduleWhoEnteredUserLogin_FK, DealProcScheduleDateTimeModified, DealProcScheduleWhoModifiedUserLogin_FK, DealProcScheduleApptUC_FK, DealProcScheduleToDoUC_FK) VALUES(" & DealProcScheduleUC & "," & DealProcScheduleDealTypeUC_FK & "," & DealProcScheduleRecordUC_FK & "," & DealProcScheduleDate & "," & DealProcScheduleEvent & "," & DealProcScheduleContactUC_FK & "," & DealProcScheduleCompleted & "," & DealProcScheduleExportAppt & "," & DealProcScheduleExportToDo & "," & DealProcScheduleComments & "," & DealProcScheduleDateTimeEntered & "," & DealProcScheduleWhoEnteredUserLogin_FK & "," & DealProcScheduleDateTimeModified & "," & DealProcScheduleWhoModifiedUserLogin_FK & "," & DealProcScheduleApptUC_FK & "," & DealProcScheduleToDoUC_FK & ")"

    End Function


    ''' <summary>
    ''' Creates a tblDeal record for every financing, brokerage and leasing row that has no deal
    ''' link yet, and writes the new deal key back into that row. Only rows still missing the link
    ''' are selected, so a rerun handles only rows added since. One clsDeal and one SYSATRADeal are
    ''' reused for all three passes and disposed at the end.
    ''' </summary>
    Private Sub DealUpdate()
        Dim objDeal As clsDeal
        Dim srdadeal As SYSATRADeal
        Dim propuc, dtprop As DataTable
        Dim i As Integer
        Dim numprops, propuc_fk, parentdealuc As Long

        ' The clsDeal is reused for every row; each row clears DealUC and sets every field used,
        ' so that nothing from the previous row leaks into the next.
        objDeal = New clsDeal
        srdadeal = New SYSATRADeal(Me.Company, Me.Application)

        '*******************************************************
        'DEAL FINANCING
        SQL = "SELECT * FROM tblDealFinancing INNER JOIN tblProperty ON tblDealFinancing.DealFinancingPropertyUC_FK=tblProperty.PropertyUC WHERE DealFinancingDealUC_FK IS NULL"
        ' The inner join on tblProperty selects only financing rows whose property exists, because
        ' the deal name and key come from the property.
        InitializeCommand()
        dtprop = GetDataTable()

        ' Each of the three passes opens its own progress set with the same caption.
        RaiseEvent BeginningUpdateSet(dtprop.Rows.Count, currentstepversion & " Processing Deal Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

        If dtprop.Rows.Count > 0 Then
            For i = 0 To dtprop.Rows.Count - 1
                RaiseEvent ProcessingUpdateSet(i + 1, dtprop.Rows.Count, "Processing Deal Updates")

                ' The key of the financing row, kept so that the UPDATE below can link this same
                ' row to the new deal.
                parentdealuc = Val(dtprop.Rows(i).Item("DealFinancingUC") & "")
                propuc_fk = Val(dtprop.Rows(i).Item("DealFinancingPropertyUC_FK") & "")

                objDeal.DealUC = ""
                objDeal.PropertyUC_FK = propuc_fk
                objDeal.DealType_FK = FenriLio.Enums.eDealTypes.eFinancingDeal
                ' The name is the property's file-as name, or its key when that is empty, followed
                ' by "-Financing".
                objDeal.DealName = dtprop.Rows(i).Item("PropertyFileAsName") & ""
                If objDeal.DealName = "" Then
                    objDeal.DealName = dtprop.Rows(i).Item("PropertyUC") & ""
                End If
                objDeal.DealName = objDeal.DealName & "-Financing"
                objDeal.DealWhoEntered = dtprop.Rows(i).Item("DealFinancingWhoEnteredUserLogin_FK") & ""

                ' Counts this property's existing type-1 deals before the save, so rows saved
                ' earlier in this loop are included in the count.
                SQL = "SELECT Count(*) AS Num FROM tblDeal WHERE PropertyUC_FK=" & propuc_fk & " AND DealType_FK=1"
                InitializeCommand()
                propuc = GetDataTable()

                ' COUNT(*) always returns exactly one row, so Rows(0) is safe to read.
                numprops = Val(propuc.Rows(0).Item("Num"))

                ' Example: if the property already has one such deal, the name becomes "Main
                ' Plaza-Financing 2". The first deal for a property gets no number.
                If numprops > 0 Then
                    objDeal.DealName = objDeal.DealName & " " & numprops + 1
                End If

                ' The UPDATE that follows reads objDeal.DealUC, so it depends on SaveDeal setting
                ' the key of the new deal.
                srdadeal.SaveDeal(objDeal)

                ' Links the source row to the new deal. This is what keeps the row out of the NULL
                ' filter the next time this step runs.
                SQL = "UPDATE tblDealFinancing SET DealFinancingDealUC_FK=" & objDeal.DealUC & " WHERE DealFinancingUC=" & parentdealuc
                InitializeCommand()
                ExecuteStoredProcedure()
            Next
        End If

        '**********************************************************
        'DEAL BROKERAGE
        SQL = "SELECT * FROM tblDealBrokerage INNER JOIN tblProperty ON tblDealBrokerage.DealBrokeragePropertyUC_FK=tblProperty.PropertyUC WHERE DealBrokerageDealUC_FK IS NULL"
        ' Same pass for brokerage rows, counting type-2 deals and using the "-Brokerage" suffix.
        InitializeCommand()
        dtprop = GetDataTable()

        RaiseEvent BeginningUpdateSet(dtprop.Rows.Count, currentstepversion & " Processing Deal Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

        If dtprop.Rows.Count > 0 Then
            For i = 0 To dtprop.Rows.Count - 1
                RaiseEvent ProcessingUpdateSet(i + 1, dtprop.Rows.Count, "Processing Deal Updates")

                parentdealuc = Val(dtprop.Rows(i).Item("DealBrokerageUC") & "")
                propuc_fk = Val(dtprop.Rows(i).Item("DealBrokeragePropertyUC_FK") & "")

                objDeal.DealUC = ""
                objDeal.PropertyUC_FK = propuc_fk
                objDeal.DealType_FK = FenriLio.Enums.eDealTypes.eBrokerageDeal
                objDeal.DealName = dtprop.Rows(i).Item("PropertyFileAsName") & ""
                If objDeal.DealName = "" Then
                    objDeal.DealName = dtprop.Rows(i).Item("PropertyUC") & ""
                End If
                objDeal.DealName = objDeal.DealName & "-Brokerage"
                objDeal.DealWhoEntered = dtprop.Rows(i).Item("DealBrokerageWhoEnteredUserLogin_FK") & ""

                SQL = "SELECT Count(*) AS Num FROM tblDeal WHERE PropertyUC_FK=" & propuc_fk & " AND DealType_FK=2"
                InitializeCommand()
                propuc = GetDataTable()

                numprops = Val(propuc.Rows(0).Item("Num"))

                If numprops > 0 Then
                    objDeal.DealName = objDeal.DealName & " " & numprops + 1
                End If

                srdadeal.SaveDeal(objDeal)

                SQL = "UPDATE tblDealBrokerage SET DealBrokerageDealUC_FK=" & objDeal.DealUC & " WHERE DealBrokerageUC=" & parentdealuc
                InitializeCommand()
                ExecuteStoredProcedure()
            Next
        End If

        'DEAL LEASING
        SQL = "SELECT * FROM tblDealLeasing INNER JOIN tblProperty ON tblDealLeasing.DealLeasingPropertyUC_FK=tblProperty.PropertyUC WHERE DealLeasingDealUC_FK IS NULL"
        ' Same pass for leasing rows, counting type-3 deals and using the "-Leasing" suffix.
        InitializeCommand()
        dtprop = GetDataTable()

        RaiseEvent BeginningUpdateSet(dtprop.Rows.Count, currentstepversion & " Processing Deal Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

        If dtprop.Rows.Count > 0 Then
            For i = 0 To dtprop.Rows.Count - 1
                RaiseEvent ProcessingUpdateSet(i + 1, dtprop.Rows.Count, "Processing Deal Updates")

                parentdealuc = Val(dtprop.Rows(i).Item("DealLeasingUC") & "")
                propuc_fk = Val(dtprop.Rows(i).Item("DealLeasingPropertyUC_FK") & "")

                objDeal.DealUC = ""
                objDeal.PropertyUC_FK = propuc_fk
                objDeal.DealType_FK = FenriLio.Enums.eDealTypes.eLeasingDeal
                objDeal.DealName = dtprop.Rows(i).Item("PropertyFileAsName") & ""
                If objDeal.DealName = "" Then
                    objDeal.DealName = dtprop.Rows(i).Item("PropertyUC") & ""
                End If
                objDeal.DealName = objDeal.DealName & "-Leasing"
                objDeal.DealWhoEntered = dtprop.Rows(i).Item("DealLeasingWhoEnteredUserLogin_FK") & ""

                SQL = "SELECT Count(*) AS Num FROM tblDeal WHERE PropertyUC_FK=" & propuc_fk & " AND DealType_FK=3"
                InitializeCommand()
                propuc = GetDataTable()

                numprops = Val(propuc.Rows(0).Item("Num"))

                If numprops > 0 Then
                    objDeal.DealName = objDeal.DealName & " " & numprops + 1
                End If

                srdadeal.SaveDeal(objDeal)

                SQL = "UPDATE tblDealLeasing SET DealLeasingDealUC_FK=" & objDeal.DealUC & " WHERE DealLeasingUC=" & parentdealuc
                InitializeCommand()
                ExecuteStoredProcedure()
            Next
        End If

        ' Both helper objects are disposed only if all three passes finish; an exception leaves
        ' them to the garbage collector.
        objDeal.Dispose()
        objDeal = Nothing

        srdadeal.Dispose()
        srdadeal = Nothing

        ' One closing event is raised for the three sets opened above.
        RaiseEvent FinishedUpdateSet()
    End Sub

    ''' <summary>
    ''' Moves each old tblContactProfile row into a buyer profile on its address-book contact, then
    ''' drops tblContactProfile and tblContactProfileResCalcs. The first query is a probe: if it
    ''' throws, for example because the table is gone, the step is skipped. Commercial and
    ''' Residential rows each become their own profile class, and other deal types are not
    ''' converted.
    ''' </summary>
    Private Sub ContactProfileUpdate()
        Dim objContactProfileBuyResi As clsAddressBookProfileBuyerResidential
        Dim objContactProfileBuyCom As clsAddressBookProfileBuyerCommercial
        Dim objContactProfile As clsAddressBookProfile
        Dim listcol As clsAddressBook
        Dim ABookUC As Long
        Dim dtContact As DataTable
        Dim i As Integer
        Dim additem As Boolean
        Dim contactprofileuctodelete As Long
        Dim srdaaddressbook As SYSATRAAddressBook
        Dim somethingtodo As Boolean

        ' somethingtodo is set only when the probe fails, and then it means skip.
        Try
            somethingtodo = False

            SQL = "SELECT * FROM tblContactProfile"
            InitializeCommand()
            dtContact = GetDataTable()
        Catch
            somethingtodo = True
        End Try

        If Not somethingtodo Then
            ' The LEFT JOIN keeps profiles that have no calculation row; their calculation fields
            ' read as DBNull and become empty strings through & "".
            SQL = "SELECT * FROM tblContactProfile LEFT JOIN tblContactProfileResCalcs ON tblContactProfile.ContactProfileUC=tblContactProfileResCalcs.ContactProfileUC_FK"
            InitializeCommand()
            dtContact = GetDataTable()

            RaiseEvent BeginningUpdateSet(dtContact.Rows.Count, currentstepversion & " Processing Contact Profile Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            SQL = ""

            ' The address-book helper is created only when there are rows to convert.
            If dtContact.Rows.Count > 0 Then
                '********** create a connection

                srdaaddressbook = New SYSATRAAddressBook(Me.Company, Me.Application)

                For i = 0 To dtContact.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtContact.Rows.Count, "Processing Contact Profile Updates")

                    additem = True
                    ' The deal-type text must match exactly, for example "Commercial";
                    ' objContactProfile then refers to the same object as the typed variable, so
                    ' the shared fields set below reach the new profile.
                    If dtContact.Rows(i).Item("ContactProfileDealType") & "" = "Commercial" Then
                        objContactProfileBuyCom = New clsAddressBookProfileBuyerCommercial
                        objContactProfile = objContactProfileBuyCom

                        objContactProfileBuyCom.PriceFrom = dtContact.Rows(i).Item("ContactProfilePriceMin") & ""
                        objContactProfileBuyCom.PriceTo = dtContact.Rows(i).Item("ContactProfilePriceMax") & ""
                        objContactProfileBuyCom.SqFtFrom = dtContact.Rows(i).Item("ContactProfileSqFtMin") & ""
                        objContactProfileBuyCom.SqFtTo = dtContact.Rows(i).Item("ContactProfileSqFtMax") & ""
                        objContactProfileBuyCom.MinCapRate = dtContact.Rows(i).Item("ContactProfileCapRateMin") & ""
                        objContactProfileBuyCom.UnitsFrom = dtContact.Rows(i).Item("ContactProfileTenantsMin") & ""
                        objContactProfileBuyCom.UnitsTo = dtContact.Rows(i).Item("ContactProfileTenantsMax") & ""
                    ElseIf dtContact.Rows(i).Item("ContactProfileDealType") & "" = "Residential" Then
                        objContactProfileBuyResi = New clsAddressBookProfileBuyerResidential
                        objContactProfile = objContactProfileBuyResi

                        objContactProfileBuyResi.PriceFrom = dtContact.Rows(i).Item("ContactProfilePriceMin") & ""
                        objContactProfileBuyResi.PriceTo = dtContact.Rows(i).Item("ContactProfilePriceMax") & ""
                        objContactProfileBuyResi.SqFtFrom = dtContact.Rows(i).Item("ContactProfileSqFtMin") & ""
                        objContactProfileBuyResi.SqFtTo = dtContact.Rows(i).Item("ContactProfileSqFtMax") & ""
                        objContactProfileBuyResi.BathroomsFrom = dtContact.Rows(i).Item("ContactProfileBathMin") & ""
                        objContactProfileBuyResi.BathroomsTo = dtContact.Rows(i).Item("ContactProfileBathMax") & ""
                        objContactProfileBuyResi.BedroomsFrom = dtContact.Rows(i).Item("ContactProfileBedsMin") & ""
                        objContactProfileBuyResi.BedroomsTo = dtContact.Rows(i).Item("ContactProfileBedsMax") & ""
                        objContactProfileBuyResi.StylesOfHome = dtContact.Rows(i).Item("ContactProfileHouseTypes") & ""

                        '********** We have PriceMortgageCalcsData table

                        objContactProfileBuyResi.Calcs.DownPayment = dtContact.Rows(i).Item("ContactProfileResCalcsDownPayment") & ""
                        ' The calculation values are copied as strings; conversion, if any, is
                        ' left to the properties being set.
                        objContactProfileBuyResi.Calcs.Income = dtContact.Rows(i).Item("ContactProfileResCalcsIncome") & ""
                        objContactProfileBuyResi.Calcs.TotalDebt = dtContact.Rows(i).Item("ContactProfileResCalcsTotalDebt") & ""
                        objContactProfileBuyResi.Calcs.DebtRatio = dtContact.Rows(i).Item("ContactProfileResCalcsDebtRatio") & ""
                        objContactProfileBuyResi.Calcs.LTV = dtContact.Rows(i).Item("ContactProfileResCalcsLTV") & ""
                        objContactProfileBuyResi.Calcs.Rate = dtContact.Rows(i).Item("ContactProfileResCalcsRate") & ""
                        objContactProfileBuyResi.Calcs.Amort = dtContact.Rows(i).Item("ContactProfileResCalcsAmort") & ""
                        objContactProfileBuyResi.Calcs.BasedOnMtgDown = dtContact.Rows(i).Item("ContactProfileResCalcsBasedOnMtgDown") & ""
                        objContactProfileBuyResi.Calcs.BasedOnDownLTV = dtContact.Rows(i).Item("ContactProfileResCalcsBasedOnDownLTV") & ""
                        objContactProfileBuyResi.Calcs.BasedOnMtgLTV = dtContact.Rows(i).Item("ContactProfileResCalcsBasedOnMtgLTV") & ""
                        objContactProfileBuyResi.Calcs.MonthlyIncome = dtContact.Rows(i).Item("ContactProfileResCalcsMonthlyIncome") & ""
                        objContactProfileBuyResi.Calcs.MonthlyCarPayment = dtContact.Rows(i).Item("ContactProfileResCalcsMonthlyCarPayment") & ""
                        objContactProfileBuyResi.Calcs.MonthlyCCPayment = dtContact.Rows(i).Item("ContactProfileResCalcsMonthlyCCPayment") & ""
                        objContactProfileBuyResi.Calcs.MonthlyOtherPayment = dtContact.Rows(i).Item("ContactProfileResCalcsMonthlyOtherPayment") & ""
                        objContactProfileBuyResi.Calcs.MarkToSave = True
                    Else
                        ' With additem False nothing is added to the contact.
                        additem = False
                    End If

                    ' The fields shared by both profile kinds are set here, after the branch has
                    ' created the right concrete object.
                    If additem Then
                        objContactProfile.ABookProfileClassTypeUC_FK = CStr(FenriLio.Enums.eABookProfileTypes.eBuyer)
                        objContactProfile.ABookProfileNotes = dtContact.Rows(i).Item("ContactProfileNotes") & ""
                        objContactProfile.ABookProfileDealStatusIsActive = dtContact.Rows(i).Item("ContactProfileIsActive") & ""
                        objContactProfile.ABookProfilePropertyTypes = dtContact.Rows(i).Item("ContactProfilePropTypes") & ""
                        objContactProfile.MarkToSave = True

                        ' The old key is kept for the DELETE below, and the contact key for
                        ' loading the contact.
                        contactprofileuctodelete = Val(dtContact.Rows(i).Item("ContactProfileUC") & "")
                        ABookUC = Val(dtContact.Rows(i).Item("ABookUC_FK") & "")

                        ' Loads the full contact with its current profiles. The CInt conversion
                        ' means the contact key must fit in an Integer.
                        listcol = srdaaddressbook.GetContactInfo(CInt(ABookUC))

                        ' The new profile is numbered after the existing ones; for example, a
                        ' contact with two profiles gets profile 3.
                        objContactProfile.ABookProfileNum = listcol.ProfileCollection.Count + 1
                        objContactProfile.ABookProfileWhoEnteredUserLogin_FK = listcol.WhoEntered
                        objContactProfile.ABookProfileDateTimeEntered = GlobalFunctions.GetNow("M/d/yyyy h:mm:ss tt")
                        listcol.ProfileCollection.Add(objContactProfile)

                        ' Saves the whole contact, with its new profile, under the contact's
                        ' original WhoEntered login.
                        srdaaddressbook.UpdateContactInfo(listcol.WhoEntered, listcol)
                    End If

                    ' Removes the old profile row and its calculation row together, in one call.
                    SQL = "DELETE FROM tblContactProfile WHERE ContactProfileUC=" & contactprofileuctodelete

                    SQL = SQL & vbNewLine & "DELETE FROM tblContactProfileResCalcs WHERE ContactProfileUC_FK=" & contactprofileuctodelete

                    InitializeCommand()
                    ExecuteStoredProcedure()
                Next

                '*************** need to close connection

                srdaaddressbook.Dispose()
                srdaaddressbook = Nothing
            End If

            ' Both old tables are dropped even when no rows were found, so the probe fails on any
            ' later run and the step is skipped.
            SQL = "DROP TABLE tblContactProfile"
            SQL = SQL & vbNewLine & "DROP TABLE tblContactProfileResCalcs"

            InitializeCommand()
            ExecuteStoredProcedure()
        End If

        RaiseEvent FinishedUpdateSet()
    End Sub

    ''' <summary>
    ''' Turns free-text name columns on financing quotes, brokerage bids, leasing offers and
    ''' brokerage deals into address-book keys in the matching _FK columns. Each pass selects rows
    ''' whose text is not empty, looks the name up or creates a contact through GetContactUC, and
    ''' writes the key. The text columns themselves are not cleared. A failing first query skips
    ''' every pass.
    ''' </summary>
    Private Sub DealContactsTextToUCUpdate()
        Dim ABookUC, dealfinquoteuc As Long
        Dim dtquote As DataTable
        Dim i As Integer
        Dim somethingtodo As Boolean

        ' The first pass's own query doubles as the probe; if it throws, none of the eight passes
        ' runs.
        Try
            somethingtodo = False

            ' IsNull(col, '') <> '' selects only rows whose text is neither NULL nor empty, so
            ' GetContactUC always gets a non-empty name here.
            SQL = "SELECT * FROM tblDealFinancingQuote WHERE IsNull(DealFinancingQuoteBroker, '')<>''"
            InitializeCommand()
            dtquote = GetDataTable()
        Catch
            somethingtodo = True
        End Try

        ' Every pass opens its own progress set with the same caption.
        If Not somethingtodo Then
            '*** DEAL FINANCING QUOTE - BROKER
            RaiseEvent BeginningUpdateSet(dtquote.Rows.Count, currentstepversion & " Processing Deal Contact Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            If dtquote.Rows.Count > 0 Then
                For i = 0 To dtquote.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtquote.Rows.Count, "Processing Deal Contact Updates")

                    dealfinquoteuc = Val(dtquote.Rows(i).Item("DealFinancingQuoteUC") & "")
                    ' GetContactUC returns the key as text; CLng turns it into a number for the
                    ' UPDATE. A new contact is recorded with the row's own WhoEntered login.
                    ABookUC = CLng(GetContactUC(dtquote.Rows(i).Item("DealFinancingQuoteBroker") & "", dtquote.Rows(i).Item("DealFinancingQuoteWhoEnteredUserLogin_FK") & ""))

                    ' Sets only the broker key. The text column stays, so the next run resolves
                    ' the same name again and finds the contact created this time.
                    SQL = "UPDATE tblDealFinancingQuote SET DealFinancingQuoteBrokerUC_FK=" & ABookUC & " WHERE DealFinancingQuoteUC=" & dealfinquoteuc
                    InitializeCommand()
                    ExecuteStoredProcedure()

                Next
            End If


            '********** DEAL FINANCING QUOTE - BANK NAME
            SQL = "SELECT * FROM tblDealFinancingQuote WHERE IsNull(DealFinancingQuoteBankName, '')<>''"
            ' Bank-name pass; it has the same shape as the broker pass and writes
            ' DealFinancingQuoteBankUC_FK.
            InitializeCommand()
            dtquote = GetDataTable()

            RaiseEvent BeginningUpdateSet(dtquote.Rows.Count, currentstepversion & " Processing Deal Contact Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            If dtquote.Rows.Count > 0 Then
                For i = 0 To dtquote.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtquote.Rows.Count, "Processing Deal Contact Updates")

                    dealfinquoteuc = Val(dtquote.Rows(i).Item("DealFinancingQuoteUC") & "")
                    ABookUC = CLng(GetContactUC(dtquote.Rows(i).Item("DealFinancingQuoteBankName") & "", dtquote.Rows(i).Item("DealFinancingQuoteWhoEnteredUserLogin_FK") & ""))

                    SQL = "UPDATE tblDealFinancingQuote SET DealFinancingQuoteBankUC_FK=" & ABookUC & " WHERE DealFinancingQuoteUC=" & dealfinquoteuc
                    InitializeCommand()
                    ExecuteStoredProcedure()
                Next
            End If

            '********************** DEAL FINANCING QUOTE - BANKER NAME
            SQL = "SELECT * FROM tblDealFinancingQuote WHERE IsNull(DealFinancingQuoteBankerName, '')<>''"
            InitializeCommand()
            dtquote = GetDataTable()

            RaiseEvent BeginningUpdateSet(dtquote.Rows.Count, currentstepversion & " Processing Deal Contact Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            If dtquote.Rows.Count > 0 Then
                For i = 0 To dtquote.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtquote.Rows.Count, "Processing Deal Contact Updates")

                    dealfinquoteuc = Val(dtquote.Rows(i).Item("DealFinancingQuoteUC") & "")
                    ABookUC = CLng(GetContactUC(dtquote.Rows(i).Item("DealFinancingQuoteBankerName") & "", dtquote.Rows(i).Item("DealFinancingQuoteWhoEnteredUserLogin_FK") & ""))

                    SQL = "UPDATE tblDealFinancingQuote SET DealFinancingQuoteBankerUC_FK=" & ABookUC & " WHERE DealFinancingQuoteUC=" & dealfinquoteuc
                    InitializeCommand()
                    ExecuteStoredProcedure()
                Next
            End If


            '*** BIDDER AND BROKER

            SQL = "SELECT * FROM tblDealBrokerageBid WHERE IsNull(DealBrokerageBidBroker, '')<>''"
            InitializeCommand()
            dtquote = GetDataTable()

            RaiseEvent BeginningUpdateSet(dtquote.Rows.Count, currentstepversion & " Processing Deal Contact Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            If dtquote.Rows.Count > 0 Then
                For i = 0 To dtquote.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtquote.Rows.Count, "Processing Deal Contact Updates")

                    dealfinquoteuc = Val(dtquote.Rows(i).Item("DealBrokerageBidUC") & "")
                    ABookUC = CLng(GetContactUC(dtquote.Rows(i).Item("DealBrokerageBidBroker") & "", dtquote.Rows(i).Item("DealBrokerageBidWhoEnteredUserLogin_FK") & ""))

                    SQL = "UPDATE tblDealBrokerageBid SET DealBrokerageBidBrokerUC_FK=" & ABookUC & " WHERE DealBrokerageBidUC=" & dealfinquoteuc
                    InitializeCommand()
                    ExecuteStoredProcedure()
                Next
            End If

            SQL = "SELECT * FROM tblDealBrokerageBid WHERE IsNull(DealBrokerageBidBidder, '')<>''"
            InitializeCommand()
            dtquote = GetDataTable()

            RaiseEvent BeginningUpdateSet(dtquote.Rows.Count, currentstepversion & " Processing Deal Contact Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            If dtquote.Rows.Count > 0 Then
                For i = 0 To dtquote.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtquote.Rows.Count, "Processing Deal Contact Updates")

                    dealfinquoteuc = Val(dtquote.Rows(i).Item("DealBrokerageBidUC") & "")
                    ABookUC = CLng(GetContactUC(dtquote.Rows(i).Item("DealBrokerageBidBidder") & "", dtquote.Rows(i).Item("DealBrokerageBidWhoEnteredUserLogin_FK") & ""))

                    SQL = "UPDATE tblDealBrokerageBid SET DealBrokerageBidBidderUC_FK=" & ABookUC & " WHERE DealBrokerageBidUC=" & dealfinquoteuc
                    InitializeCommand()
                    ExecuteStoredProcedure()
                Next
            End If


            '*********** DEAL LEASING OFFERS ****************

            '1. BROKER
            SQL = "SELECT * FROM tblDealLeasingOffer WHERE IsNull(DealLeasingOfferBroker, '')<>''"
            InitializeCommand()
            dtquote = GetDataTable()

            RaiseEvent BeginningUpdateSet(dtquote.Rows.Count, currentstepversion & " Processing Deal Contact Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            If dtquote.Rows.Count > 0 Then
                For i = 0 To dtquote.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtquote.Rows.Count, "Processing Deal Contact Updates")

                    dealfinquoteuc = Val(dtquote.Rows(i).Item("DealLeasingOfferUC") & "")
                    ABookUC = CLng(GetContactUC(dtquote.Rows(i).Item("DealLeasingOfferBroker") & "", dtquote.Rows(i).Item("DealLeasingOfferWhoEnteredUserLogin_FK") & ""))

                    SQL = "UPDATE tblDealLeasingOffer SET DealLeasingOfferBrokerUC_FK=" & ABookUC & " WHERE DealLeasingOfferUC=" & dealfinquoteuc
                    InitializeCommand()
                    ExecuteStoredProcedure()
                Next
            End If

            '2. ON BEHALF OF
            SQL = "SELECT * FROM tblDealLeasingOffer WHERE IsNull(DealLeasingOfferOnBehalfOf, '')<>''"
            InitializeCommand()
            dtquote = GetDataTable()

            RaiseEvent BeginningUpdateSet(dtquote.Rows.Count, currentstepversion & " Processing Deal Contact Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            If dtquote.Rows.Count > 0 Then
                For i = 0 To dtquote.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtquote.Rows.Count, "Processing Deal Contact Updates")

                    dealfinquoteuc = Val(dtquote.Rows(i).Item("DealLeasingOfferUC") & "")
                    ABookUC = CLng(GetContactUC(dtquote.Rows(i).Item("DealLeasingOfferOnBehalfOf") & "", dtquote.Rows(i).Item("DealLeasingOfferWhoEnteredUserLogin_FK") & ""))

                    SQL = "UPDATE tblDealLeasingOffer SET DealLeasingOfferOnBehalfOfUC_FK=" & ABookUC & " WHERE DealLeasingOfferUC=" & dealfinquoteuc
                    InitializeCommand()
                    ExecuteStoredProcedure()
                Next
            End If

            '3. OWNER
            SQL = "SELECT * FROM tblDealLeasingOffer WHERE IsNull(DealLeasingOfferOwner, '')<>''"
            InitializeCommand()
            dtquote = GetDataTable()

            RaiseEvent BeginningUpdateSet(dtquote.Rows.Count, currentstepversion & " Processing Deal Contact Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            If dtquote.Rows.Count > 0 Then
                For i = 0 To dtquote.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtquote.Rows.Count, "Processing Deal Contact Updates")

                    dealfinquoteuc = Val(dtquote.Rows(i).Item("DealLeasingOfferUC") & "")
                    ABookUC = CLng(GetContactUC(dtquote.Rows(i).Item("DealLeasingOfferOwner") & "", dtquote.Rows(i).Item("DealLeasingOfferWhoEnteredUserLogin_FK") & ""))

                    SQL = "UPDATE tblDealLeasingOffer SET DealLeasingOfferOwnerUC_FK=" & ABookUC & " WHERE DealLeasingOfferUC=" & dealfinquoteuc
                    InitializeCommand()
                    ExecuteStoredProcedure()
                Next
            End If

            '4. CO BROKER
            SQL = "SELECT * FROM tblDealLeasingOffer WHERE IsNull(DealLeasingOfferCoBroker, '')<>''"
            InitializeCommand()
            dtquote = GetDataTable()

            RaiseEvent BeginningUpdateSet(dtquote.Rows.Count, currentstepversion & " Processing Deal Contact Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            If dtquote.Rows.Count > 0 Then
                For i = 0 To dtquote.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtquote.Rows.Count, "Processing Deal Contact Updates")

                    dealfinquoteuc = Val(dtquote.Rows(i).Item("DealLeasingOfferUC") & "")
                    ABookUC = CLng(GetContactUC(dtquote.Rows(i).Item("DealLeasingOfferCoBroker") & "", dtquote.Rows(i).Item("DealLeasingOfferWhoEnteredUserLogin_FK") & ""))

                    SQL = "UPDATE tblDealLeasingOffer SET DealLeasingOfferCoBrokerUC_FK=" & ABookUC & " WHERE DealLeasingOfferUC=" & dealfinquoteuc
                    InitializeCommand()
                    ExecuteStoredProcedure()
                Next
            End If

            '***************** DEAL BROKERAGE ************
            '(only need to convert exclusive broker right now)

            SQL = "SELECT * FROM tblDealBrokerage WHERE IsNull(DealBrokerageExclusiveBroker, '')<>''"
            ' Only the exclusive broker of a brokerage deal is converted in this last pass.
            InitializeCommand()
            dtquote = GetDataTable()

            RaiseEvent BeginningUpdateSet(dtquote.Rows.Count, currentstepversion & " Processing Deal Contact Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            If dtquote.Rows.Count > 0 Then
                For i = 0 To dtquote.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtquote.Rows.Count, "Processing Deal Contact Updates")

                    dealfinquoteuc = Val(dtquote.Rows(i).Item("DealBrokerageUC") & "")
                    ABookUC = CLng(GetContactUC(dtquote.Rows(i).Item("DealBrokerageExclusiveBroker") & "", dtquote.Rows(i).Item("DealBrokerageWhoEnteredUserLogin_FK") & ""))

                    SQL = "UPDATE tblDealBrokerage SET DealBrokerageExclusiveBrokerUC_FK=" & ABookUC & " WHERE DealBrokerageUC=" & dealfinquoteuc
                    InitializeCommand()
                    ExecuteStoredProcedure()
                Next
            End If
        End If

        RaiseEvent FinishedUpdateSet()
    End Sub

    ''' <summary>
    ''' Gives every rent-roll unit its own unit property, built by copying the address and owner
    ''' fields of the unit's building, and points the rent-roll row at it. The classification comes
    ''' from the unit's space type through dealWithClassification, and the unit property records the
    ''' building as its single parent. A failing first query skips the step.
    ''' </summary>
    Private Sub RentRollToPropertyRentRollUpdate()
        Dim rtdt As DataTable
        Dim PropClassificiationdt As DataTable
        Dim i As Integer
        Dim Prop As SYSATRAProperty
        Dim dt As DataTable
        Dim refvalue As Double
        Dim RTProp As clsProperty
        Dim somethingtodo As Boolean

        ' The property helper is built with fixed constructor arguments, not with Me.Company and
        ' Me.Application.
        Prop = New SYSATRAProperty("TalneVio LLC", "TalneVio")
        ' The query also works as the probe: an exception sets the skip flag instead of stopping
        ' the update.
        Try
            somethingtodo = False

            ' Only rent rolls whose property is not already a child in tblPropertyHierarchy are
            ' selected.
            SQL = "SELECT * FROM tblRentRoll WHERE RentRollPropertyUC_FK NOT IN (Select ChildProperty from tblPropertyHierarchy)"
            InitializeCommand()
            rtdt = GetDataTable()
        Catch
            somethingtodo = True
        End Try

        ' somethingtodo True means the query failed, and the conversion is then skipped.
        If Not somethingtodo Then

            RaiseEvent BeginningUpdateSet(rtdt.Rows.Count, currentstepversion & " Processing Rent Roll Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            If rtdt.Rows.Count > 0 Then

                ' The classifications are loaded once and passed to each dealWithClassification
                ' call, which adds new rows to this same table so that later units reuse them.
                SQL = "SELECT * FROM tblPropertyClassification"
                InitializeCommand()
                PropClassificiationdt = GetDataTable()

                For i = 0 To rtdt.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, rtdt.Rows.Count, "Processing Rent Roll Updates")

                    ' The building is read again for each rent-roll row; rows whose property is
                    ' missing or marked deleted are left unchanged.
                    SQL = "SELECT * FROM tblProperty WHERE PropertyUC = " & rtdt.Rows(i).Item("RentRollPropertyUC_FK") & " AND PropertyDeleted = 0 "
                    InitializeCommand()
                    dt = GetDataTable()

                    If dt.Rows.Count > 0 Then
                        RTProp = New clsProperty

                        RTProp.AutoEntryFromRentRoll = "true"
                        ' The name joins the building name and the unit number, for example "Main
                        ' Plaza, 4B".
                        RTProp.PropertyFileAsName = dt.Rows(0).Item("PropertyFileAsName") & ", " & rtdt.Rows(i).Item("RentRollUnitNumber")
                        RTProp.PropertyStreetName = dt.Rows(0).Item("PropertyStreetName") & ""
                        RTProp.PropertyStreetNumber = dt.Rows(0).Item("PropertyStreetNumber") & ""
                        RTProp.PropertyBlock = dt.Rows(0).Item("PropertyBlock") & ""
                        RTProp.PropertyCity = dt.Rows(0).Item("PropertyCity") & ""
                        ' Val of an empty space type gives 0, which goes to the Else branch and is
                        ' classified as "Apartment", the same as type 4.
                        refvalue = Val(rtdt.Rows(i).Item("RentRollPropSpacetypeUC_FK") & "")
                        If refvalue = 1 Then
                            RTProp.PropertyClassificationUC_FK = dealWithClassification("Office Space", PropClassificiationdt)
                        ElseIf refvalue = 2 Then
                            RTProp.PropertyClassificationUC_FK = dealWithClassification("Retail Space", PropClassificiationdt)
                        ElseIf refvalue = 3 Then
                            RTProp.PropertyClassificationUC_FK = dealWithClassification("Industrial Space", PropClassificiationdt)
                        ElseIf refvalue = 4 Then
                            RTProp.PropertyClassificationUC_FK = dealWithClassification("Apartment", PropClassificiationdt)
                        Else
                            RTProp.PropertyClassificationUC_FK = dealWithClassification("Apartment", PropClassificiationdt)
                        End If
                        RTProp.PropertyHouseType = dt.Rows(0).Item("PropertyHouseType") & ""
                        RTProp.PropertyLocation = dt.Rows(0).Item("PropertyLocation") & ""
                        RTProp.PropertyLot = dt.Rows(0).Item("PropertyLot") & ""
                        RTProp.PropertyMainContactABookUC_FK = dt.Rows(0).Item("PropertyMainContactABookUC_FK") & ""
                        RTProp.PropertyMyOwn = dt.Rows(0).Item("PropertyMyOwn") & ""
                        RTProp.PropertyNeighborhoodUC_FK = dt.Rows(0).Item("PropertyNeighborhoodUC_FK") & ""
                        RTProp.PropertyOwningEntityABookUC_FK = dt.Rows(0).Item("PropertyOwningEntityABookUC_FK") & ""
                        RTProp.PropertyPrivate = dt.Rows(0).Item("PropertyPrivate") & ""
                        RTProp.PropertyState = dt.Rows(0).Item("PropertyState") & ""
                        RTProp.PropertyTypeUC_FK = dt.Rows(0).Item("PropertyTypeUC_FK") & ""
                        RTProp.PropertyZip = dt.Rows(0).Item("PropertyZip") & ""
                        RTProp.PropertyUnitNumber = rtdt.Rows(i).Item("RentRollUnitNumber") & ""
                        ' One parent, the building's key, ties the new unit property to its
                        ' building.
                        RTProp.PropertyParentCount = "1"
                        RTProp.PropertyParentUCs = dt.Rows(0).Item("PropertyUC") & ""

                        ' The UPDATE below reads RTProp.PropertyUC, so it depends on SaveProperty
                        ' setting the key of the new property.
                        Prop.SaveProperty(RTProp, False)

                        ' Moves the rent-roll row from the building to the new unit property.
                        SQL = "UPDATE tblRentRoll SET RentRollPropertyUC_FK = " & RTProp.PropertyUC & " WHERE rentrolluc = " & rtdt.Rows(i).Item("RentRollUC")

                        InitializeCommand()
                        ExecuteStoredProcedure()
                    End If
                Next
            End If
        End If

        Prop.Dispose()
        Prop = Nothing

        RaiseEvent FinishedUpdateSet()
    End Sub

    ''' <summary>
    ''' Returns the key of a unit classification whose trimmed name matches the given name without
    ''' case, creating the classification if none exists. The cached DataTable is both searched and
    ''' extended, so a name created once is found on every later call in the same step.
    ''' </summary>
    Private Function dealWithClassification(ByVal classification As String, ByVal dtPropertyClassification As DataTable) As Integer
        Dim i As Integer
        Dim rvalue As Integer
        Dim existsalready As Boolean
        Dim sqltouse As String
        Dim proptouse As Integer

        existsalready = False
        ' The loop does not exit on a match, so if several unit classifications share the name,
        ' the last one wins.
        For i = 0 To dtPropertyClassification.Rows.Count - 1
            ' Only rows marked as units match. A non-unit classification with the same name does
            ' not count, and a unit one is created beside it.
            If LCase(Trim(dtPropertyClassification.Rows(i).Item("PropertyClassificationType") & "")) = LCase(classification) And dtPropertyClassification.Rows(i).Item("PropertyClassificationIsUnit") = "1" Then
                rvalue = dtPropertyClassification.Rows(i).Item("PropertyClassificationUC")
                existsalready = True
            End If
        Next

        ' A new classification is inserted as a unit that is neither single-family nor
        ' residential, with class type 7.
        If Not existsalready Then
            sqltouse = "INSERT INTO [dbo].[tblPropertyClassification] ([PropertyClassificationUC], [PropertyClassificationType], [PropertyClassificationIsUnit], [PropertyClassificationIsSingleFamily], [PropertyClassificationIsResidential], [propertyClassTypeUC_FK]) VALUES (@NextUC, '" & classification & "', 1, 0, 0, 7)"
            ' The key is fetched just before the insert and then reused for the cache row and as
            ' the return value.
            proptouse = GetNextUniqueCode("tblPropertyClassification", "PropertyClassificationUC", "", 0, False)
            SQL = Replace(sqltouse, "@NextUC", proptouse)

            InitializeCommand()
            ExecuteStoredProcedure()

            rvalue = proptouse

            ' Only the columns needed for later lookups are filled in the cached row; the database
            ' row holds the full record.
            Dim newrow As DataRow = dtPropertyClassification.NewRow()
            newrow.Item("PropertyClassificationUC") = proptouse
            newrow.Item("PropertyClassificationType") = classification
            newrow.Item("PropertyClassificationIsUnit") = True
            dtPropertyClassification.Rows.Add(newrow)
        End If

        Return rvalue
    End Function


    ''' <summary>
    ''' Copies the option name linked through DealFinancingQuoteOptionUC_FK into the text column
    ''' DealFinancingQuoteOptions. The join query is also the probe, and a failure skips the step.
    ''' </summary>
    Private Sub DealFinancingQuoteFieldsUCToTextUpdate()
        Dim dtquotefield As DataTable
        Dim i As Integer
        Dim dealquoteuc As Long
        Dim somethingtodo As Boolean

        Try
            somethingtodo = False

            ' The inner join selects only quotes whose option key matches a row in tblOptions;
            ' other quotes keep their text column unchanged.
            SQL = "SELECT DealFinancingQuoteUC, tblOptions.OptionName AS TheText FROM tblDealFinancingQuote INNER JOIN tblOptions ON tblDealFinancingQuote.DealFinancingQuoteOptionUC_FK=tblOptions.OptionUC"
            InitializeCommand()
            dtquotefield = GetDataTable()
        Catch
            somethingtodo = True
        End Try

        ' Rerunning writes the same text again, so repeating this step gives the same result.
        If Not somethingtodo Then
            RaiseEvent BeginningUpdateSet(dtquotefield.Rows.Count, currentstepversion & " Processing Quote Field Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            If dtquotefield.Rows.Count > 0 Then
                For i = 0 To dtquotefield.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtquotefield.Rows.Count, "Processing Quote Field Updates")

                    dealquoteuc = Val(dtquotefield.Rows(i).Item("DealFinancingQuoteUC") & "")

                    ' The option name passes through Apostrophe before it is quoted into the
                    ' UPDATE.
                    SQL = "UPDATE tblDealFinancingQuote SET DealFinancingQuoteOptions='" & Apostrophe(dtquotefield.Rows(i).Item("TheText") & "") & "' WHERE DealFinancingQuoteUC=" & dealquoteuc
                    InitializeCommand()
                    ExecuteStoredProcedure()
                Next
            End If
        End If

        RaiseEvent FinishedUpdateSet()
    End Sub

    ''' <summary>
    ''' Moves the comments on financing quotes, brokerage bids and leasing offers into tblNotes rows
    ''' and sets the source comments to NULL. For each table, all INSERT and UPDATE statements are
    ''' joined into one script and run in a single call. The first query is a probe, and a failure
    ''' skips all three sections.
    ''' </summary>
    Private Sub CommentsToNotesUpdate()
        Dim dtcommgot As DataTable
        Dim commentguy As String
        Dim i As Integer
        Dim dealquoteuc As Long
        Dim somethingtodo As Boolean

        Try
            somethingtodo = False

            ' Coalesce(col, '') <> '' selects only non-empty comments. Because they are cleared
            ' below, a rerun finds nothing.
            SQL = "SELECT DealFinancingQuoteUC, DealFinancingQuoteComments AS Comments, DealFinancingQuoteDateTimeEntered AS DateTimeEntered, DealFinancingQuoteWhoEnteredUserLogin_FK AS WhoEntered FROM tblDealFinancingQuote WHERE Coalesce(DealFinancingQuoteComments, '')<>''"
            InitializeCommand()
            dtcommgot = GetDataTable()
        Catch
            somethingtodo = True
        End Try

        If Not somethingtodo Then
            'section for financing quote
            RaiseEvent BeginningUpdateSet(dtcommgot.Rows.Count, currentstepversion & " Processing Quote Comment To Notes Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")


            If dtcommgot.Rows.Count > 0 Then
                ' Cleared so that each table's script holds only its own statements.
                SQL = ""
                For i = 0 To dtcommgot.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtcommgot.Rows.Count, "Processing Quote Comment To Notes Updates")

                    dealquoteuc = Val(dtcommgot.Rows(i).Item("DealFinancingQuoteUC") & "")
                    ' The stored entry time is used when IsDate accepts it; otherwise the current
                    ' time is used, formatted as M/d/yyyy h:mm:ss tt.
                    commentguy = IIf(IsDate(dtcommgot.Rows(i).Item("DateTimeEntered") & ""), dtcommgot.Rows(i).Item("DateTimeEntered"), GlobalFunctions.GetNow("M/d/yyyy h:mm:ss tt"))
                    ' GetNextUniqueCode is called while the script text is being built, once per
                    ' row, before any of this script's inserts have run. The note is tied to the
                    ' source table through the eTables value and to the row through its key.
                    SQL = SQL & vbNewLine & "INSERT INTO tblNotes(NoteUC, NoteTableUC_FK, NoteRecordUC_FK, Note, NoteWhoEnteredUserLogin_FK, NoteDateTimeEntered) VALUES (" & GetNextUniqueCode("tblNotes", "NoteUC", "", 0, False) & ", " & CStr(FenriLio.Enums.eTables.eQuoteTable) & ", " & dealquoteuc & ", '" & Apostrophe(dtcommgot.Rows(i).Item("Comments") & "") & "', '" & Apostrophe(dtcommgot.Rows(i).Item("WhoEntered") & "") & "', '" & commentguy & "')"

                    ' Clearing the comment in the same script as the insert keeps the two changes
                    ' in one call.
                    SQL = SQL & vbNewLine & "UPDATE tblDealFinancingQuote SET DealFinancingQuoteComments=NULL WHERE DealFinancingQuoteUC=" & dealquoteuc
                Next

                ' Runs all notes and clears for the quote table in one call.
                InitializeCommand()
                ExecuteStoredProcedure()
            End If

            '********************************************************************
            'section for brokerage bid

            SQL = "SELECT DealBrokerageBidUC, DealBrokerageBidComments AS Comments, DealBrokerageBidDateTimeEntered AS DateTimeEntered, DealBrokerageBidWhoEnteredUserLogin_FK AS WhoEntered FROM tblDealBrokerageBid WHERE Coalesce(DealBrokerageBidComments, '')<>''"
            ' Bid comments use the same pattern. No new BeginningUpdateSet is raised here, so
            ' their progress is reported inside the set opened for quotes.
            InitializeCommand()
            dtcommgot = GetDataTable()

            If dtcommgot.Rows.Count > 0 Then
                SQL = ""
                For i = 0 To dtcommgot.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtcommgot.Rows.Count, "Processing Bid Comment To Notes Updates")

                    dealquoteuc = Val(dtcommgot.Rows(i).Item("DealBrokerageBidUC") & "")
                    commentguy = IIf(IsDate(dtcommgot.Rows(i).Item("DateTimeEntered") & ""), dtcommgot.Rows(i).Item("DateTimeEntered"), GlobalFunctions.GetNow("M/d/yyyy h:mm:ss tt"))
                    SQL = SQL & vbNewLine & "INSERT INTO tblNotes(NoteUC, NoteTableUC_FK, NoteRecordUC_FK, Note, NoteWhoEnteredUserLogin_FK, NoteDateTimeEntered) VALUES (" & GetNextUniqueCode("tblNotes", "NoteUC", "", 0, False) & ", " & CStr(FenriLio.Enums.eTables.eBidTable) & ", " & dealquoteuc & ", '" & Apostrophe(dtcommgot.Rows(i).Item("Comments") & "") & "', '" & Apostrophe(dtcommgot.Rows(i).Item("WhoEntered") & "") & "', '" & commentguy & "')"

                    SQL = SQL & vbNewLine & "UPDATE tblDealBrokerageBid SET DealBrokerageBidComments=NULL WHERE DealBrokerageBidUC=" & dealquoteuc

                Next

                InitializeCommand()
                ExecuteStoredProcedure()
            End If

            '***********************************************************
            'section for leasing offer

            SQL = "SELECT DealLeasingOfferUC, DealLeasingOfferComments AS Comments, DealLeasingOfferDateTimeEntered AS DateTimeEntered, DealLeasingOfferWhoEnteredUserLogin_FK AS WhoEntered FROM tblDealLeasingOffer WHERE Coalesce(DealLeasingOfferComments, '')<>''"
            ' Offer comments use the same pattern, with the eLeaseTable code.
            InitializeCommand()
            dtcommgot = GetDataTable()

            If dtcommgot.Rows.Count > 0 Then
                SQL = ""
                For i = 0 To dtcommgot.Rows.Count - 1
                    RaiseEvent ProcessingUpdateSet(i + 1, dtcommgot.Rows.Count, "Processing Offer Comment To Notes Updates")

                    dealquoteuc = Val(dtcommgot.Rows(i).Item("DealLeasingOfferUC") & "")
                    commentguy = IIf(IsDate(dtcommgot.Rows(i).Item("DateTimeEntered") & ""), dtcommgot.Rows(i).Item("DateTimeEntered"), GlobalFunctions.GetNow("M/d/yyyy h:mm:ss tt"))
                    SQL = SQL & vbNewLine & "INSERT INTO tblNotes(NoteUC, NoteTableUC_FK, NoteRecordUC_FK, Note, NoteWhoEnteredUserLogin_FK, NoteDateTimeEntered) VALUES (" & GetNextUniqueCode("tblNotes", "NoteUC", "", 0, False) & ", " & CStr(FenriLio.Enums.eTables.eLeaseTable) & ", " & dealquoteuc & ", '" & Apostrophe(dtcommgot.Rows(i).Item("Comments") & "") & "', '" & Apostrophe(dtcommgot.Rows(i).Item("WhoEntered") & "") & "', '" & commentguy & "')"

                    SQL = SQL & vbNewLine & "UPDATE tblDealLeasingOffer SET DealLeasingOfferComments=NULL WHERE DealLeasingOfferUC=" & dealquoteuc

                Next

                InitializeCommand()
                ExecuteStoredProcedure()
            End If
        End If

        RaiseEvent FinishedUpdateSet()
    End Sub

    ''' <summary>
    ''' Encrypts stored mail passwords that are still plain text, in tblAdminEmailSettings and then
    ''' in tblUserSecurity. A value counts as already encrypted when SRCCrypto.Decrypt succeeds on
    ''' it, and it is then left alone. A value whose decrypt throws is encrypted and written back. A
    ''' rerun therefore finds nothing to change.
    ''' </summary>
    Private Function EmailEncryptionUpdates()
        Dim dttable As DataTable
        Dim SRCEncrypt As New SRCCrypto
        Dim i As Integer
        Dim returnstr As String

        ' Only non-empty passwords are read.
        SQL = "SELECT UserName, UserPassword FROM dbo.tblAdminEmailSettings WHERE COALESCE (UserPassword, '') <> ''"
        InitializeCommand()
        dttable = GetDataTable()

        If dttable.Rows.Count > 0 Then
            RaiseEvent BeginningUpdateSet(dttable.Rows.Count, currentstepversion & " Processing Email Encryption Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            For i = 0 To dttable.Rows.Count - 1
                RaiseEvent ProcessingUpdateSet(i + 1, dttable.Rows.Count, "Processing Email Encryption Updates")
                ' The decrypted text is not used; the call only tests whether the stored value
                ' decrypts.
                Try
                    ' A stored value can decrypt without error and still be plain text; the test
                    ' treats such a value as already encrypted.
                    returnstr = SRCEncrypt.Decrypt((dttable.Rows(i).Item("UserPassword") & ""))
                Catch
                    ' The row is found by its user name; the encrypted text is passed through
                    ' Apostrophe before being quoted into the UPDATE.
                    SQL = "UPDATE tblAdminEmailSettings SET UserPassword='" & Apostrophe(SRCEncrypt.Encrypt(dttable.Rows(i).Item("UserPassword") & "")) & "' WHERE UserName='" & Apostrophe(dttable.Rows(i).Item("UserName") & "") & "'"

                    InitializeCommand()
                    ExecuteStoredProcedure()
                End Try
            Next
        End If


        ' Same test and rewrite for per-user mail passwords, keyed by UserID.
        SQL = "SELECT UserID, EmailPassword FROM dbo.tblUserSecurity WHERE COALESCE (EmailPassword, '') <> ''"
        InitializeCommand()
        dttable = GetDataTable()

        If dttable.Rows.Count > 0 Then
            RaiseEvent BeginningUpdateSet(dttable.Rows.Count, currentstepversion & " Processing Email Encryption Updates (" & currentstepnumber & " of " & totalnumberstepsinversion & ")")

            For i = 0 To dttable.Rows.Count - 1
                RaiseEvent ProcessingUpdateSet(i + 1, dttable.Rows.Count, "Processing Email Encryption Updates")

                Try
                    returnstr = SRCEncrypt.Decrypt((dttable.Rows(i).Item("EmailPassword") & ""))
                Catch
                    SQL = "UPDATE tblUserSecurity SET EmailPassword='" & Apostrophe(SRCEncrypt.Encrypt(dttable.Rows(i).Item("EmailPassword") & "")) & "' WHERE UserID='" & Apostrophe(dttable.Rows(i).Item("UserID") & "") & "'"

                    InitializeCommand()
                    ExecuteStoredProcedure()
                End Try
            Next
        End If

        RaiseEvent FinishedUpdateSet()
    End Function

    ''' <summary>
    ''' Replaces category-map entries whose entry-type column holds something that is not an
    ''' ABookEntryTypeUC with the key of the entry type whose description equals that value. Entries
    ''' that already hold a valid key are excluded by the NOT IN filter. It raises only
    ''' FinishedUpdateSet, with no BeginningUpdateSet.
    ''' </summary>
    Private Function OutlookCategoriesUpdate()
        Dim SRCEncrypt As New SRCCrypto
        ' For a row with no matching description, the subquery gives NULL and the column is set to
        ' NULL.
        SQL = "UPDATE dbo.tblOutlookCategoriesMap " & _
      "  SET OutlookCategoriesMapABookEntryTypeUC_FK = (SELECT ABookEntryTypeUC FROM dbo.tblABookEntryType " & _
      " WHERE OutlookCategoriesMapABookEntryTypeUC_FK = ABookEntryTypeDescription) " & _
      " WHERE OutlookCategoriesMapABookEntryTypeUC_FK NOT IN (SELECT ABookEntryTypeUC FROM dbo.tblABookEntryType) "


        InitializeCommand()
        ExecuteStoredProcedure()


        RaiseEvent FinishedUpdateSet()
    End Function

#Region "UC Lookup"
    ''' <summary>
    ''' Returns the address-book key, as text, for a free-text name. It searches contacts that are
    ''' not marked deleted by the parsed first and last names and takes the first match. With no
    ''' match, it creates an individual contact from the parsed name parts and returns its new key.
    ''' An empty name returns Nothing without touching the database.
    ''' </summary>
    Private Function GetContactUC(ByVal name As String, ByVal whoentered As String) As String
        Dim sqlname As String
        Dim dttable As DataTable
        Dim objABI As clsAddressBookIndividual
        Dim srdaaddressbook As SYSATRAAddressBook
        Dim thequery As String
        Dim fullname As FenriLio.Functions.Contact.clsFullName

        ' Nothing from an empty name compares equal to "", and callers such as SetupNewClause turn
        ' that into NULL.
        If name <> "" Then
            'checking for each piece of the name, only save if all match

            fullname = FenriLio.Functions.Contact.ParseName(name)

            ' The table is created here because FillDataTable fills the instance passed to it.
            dttable = New DataTable
            ' Only the first and last names are matched; the middle name, salutation and suffix
            ' are stored on a new contact but play no part in the match.
            If fullname.FirstName <> "" Then
                sqlname = sqlname & IIf(sqlname = "", "", " AND ") & "ABookFirstName='" & Apostrophe(fullname.FirstName) & "'"
            End If
            If fullname.LastName <> "" Then
                sqlname = sqlname & IIf(sqlname = "", "", " AND ") & "ABookLastName='" & Apostrophe(fullname.LastName) & "'"
            End If

            ' When the parsed name has neither a first nor a last name, the query keeps only the
            ' deleted test and returns the first contact that is not deleted.
            thequery = "SELECT ABookUniqueCode FROM tblAddressBook WHERE NOT ABookDeleted=1" & IIf(sqlname = "", "", " AND " & sqlname)

            SQL = thequery
            InitializeCommand()
            FillDataTable(dttable)

            ' If several contacts match, the first row returned is used.
            If dttable.Rows.Count > 0 Then
                GetContactUC = Val(dttable.Rows(0).Item("ABookUniqueCode"))
            Else '******** save, then get numbers
                '********** saving the name
                objABI = New clsAddressBookIndividual
                ' The contact is saved with every part ParseName produced, so a later lookup by
                ' the same first and last names finds it instead of creating another.
                objABI.FirstName = fullname.FirstName
                objABI.LastName = fullname.LastName
                objABI.MiddleName = fullname.MiddleName
                objABI.Salutation = fullname.Salutation
                objABI.Suffix = fullname.Suffix
                ' The file-as name is the first row of the choices from
                ' GetContactIndividualFileAsChoices.
                objABI.FileAs = FenriLio.Functions.Contact.GetContactIndividualFileAsChoices(fullname, "").Rows(0).Item("Name")
                ' Every contact created here gets the fixed status key 22.
                objABI.StatusUC_FK = 22
                objABI.DateTimeEntered = Format(Now, "M/d/yyyy h:mm:ss tt")


                ' A separate address-book helper is created and disposed for each new contact.
                srdaaddressbook = New SYSATRAAddressBook(Me.Company, Me.Application)

                srdaaddressbook.SaveContactInfo(whoentered, objABI)

                ' The key is read from objABI after the save, so this depends on SaveContactInfo
                ' setting UniqueCode.
                GetContactUC = CStr(objABI.UniqueCode)

                srdaaddressbook.Dispose()
                srdaaddressbook = Nothing
            End If
            dttable = Nothing
        End If
    End Function
#End Region

#Region "Generic Conversion Methods"

    ''' <summary>
    ''' Returns True only for text that CBool converts to True, such as "True" or "1". Empty text,
    ''' text that converts to False, and text that cannot be converted, such as "NULL", all give
    ''' False, because the function then ends on its default value and the exception is swallowed.
    ''' </summary>
    Private Function GetBooleanFromString(ByVal str As String) As Boolean
        Try
            ' The empty check avoids calling CBool on text that is known to fail.
            If str <> "" Then
                If CBool(str) Then
                    Return True
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Gives 1 or 0, the numeric form inserted for flag columns by SetupNewClause.
    ''' </summary>
    Private Function GetBooleanFromString2(ByVal str As String) As Long
        Return IIf(GetBooleanFromString(str), 1, 0)
    End Function

#End Region

#Region "Perform Updates"

    ''' <summary>
    ''' Runs all pending work in three fixed phases: structural scripts for the listed versions,
    ''' then any other numbered scripts in the folder followed by the rebuild script, then data
    ''' conversions for the listed versions. Every schema change therefore runs before any data
    ''' step, so each conversion sees the final table layout. Each block sets the three shared step
    ''' fields before its work so that captions show the right "(n of m)".
    ''' </summary>
    Private Function PerformUpdates(ByVal sqlscriptfolder As String)

        '***************** The following is a summary of all structural and basecode updates

        currentstepversion = "1.0.0.9"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            PerformDatabaseScriptUpdates(sqlscriptfolder, currentstepversion)
        End If

        currentstepversion = "1.0.1.0"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            PerformDatabaseScriptUpdates(sqlscriptfolder, currentstepversion)
        End If

        currentstepversion = "1.0.1.1"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            PerformDatabaseScriptUpdates(sqlscriptfolder, currentstepversion)
        End If

        currentstepversion = "1.0.1.2"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            PerformDatabaseScriptUpdates(sqlscriptfolder, currentstepversion)
        End If
        currentstepversion = "1.0.1.3"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            PerformDatabaseScriptUpdates(sqlscriptfolder, currentstepversion)
        End If

        currentstepversion = "1.0.1.4"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            PerformDatabaseScriptUpdates(sqlscriptfolder, currentstepversion)
        End If


        currentstepversion = "1.0.1.5"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            PerformDatabaseScriptUpdates(sqlscriptfolder, currentstepversion)
        End If

        currentstepversion = "1.0.1.6"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            PerformDatabaseScriptUpdates(sqlscriptfolder, currentstepversion)
        End If

        currentstepversion = "1.0.1.7"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            PerformDatabaseScriptUpdates(sqlscriptfolder, currentstepversion)
        End If


        currentstepversion = "1.0.1.8"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            PerformDatabaseScriptUpdates(sqlscriptfolder, currentstepversion)
        End If

        currentstepversion = "1.0.1.9"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            PerformDatabaseScriptUpdates(sqlscriptfolder, currentstepversion)
        End If

        currentstepversion = "1.0.3.0"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            PerformDatabaseScriptUpdates(sqlscriptfolder, currentstepversion)
        End If

        ' The folder scan comes after the listed versions, so the scripts already run are in
        ' scriptversionsdone and are skipped; only scripts for other in-range versions are run.
        PerformUpdateFolderOutstandingUpdates(sqlscriptfolder)

        ' The rebuild script runs on every update, whatever versions were crossed. Its last batch
        ' runs without error filtering, so an error there stops the update before the data steps
        ' and before the version is saved.
        PerformDatabaseScriptUpdates(sqlscriptfolder, "", REBUILD_FILE_NAME, "Rebuilding Database Objects - Functions, Views, Stored Procedures...", False)

#Region "version 1.0.0.9 Updates"

        'get all versions later than the database version number, but earlier than or equal to the current version number

        currentstepversion = "1.0.0.9"
        ' Data conversions use the same range test as the scripts, so a version's data steps run
        ' only in the same update that ran its script.
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            ' The order matters: the seed rows from InsertRecordsInTables1009 (step 2) must exist
            ' before UpdateStatusOrder (step 3) and UpdatePropertyClassificationClassTypes (step
            ' 5) assign values to them.
            totalnumberstepsinversion = 5
            currentstepnumber = 1
            UpdatePriorityOrder()

            currentstepnumber = 2
            InsertRecordsInTables1009()

            currentstepnumber = 3
            UpdateStatusOrder()

            currentstepnumber = 4
            UpdateLicensing()

            currentstepnumber = 5
            UpdatePropertyClassificationClassTypes()
        End If
#End Region

#Region "Version 1.0.1.0 Updates"

        ' Only the seed step belongs to this version.
        currentstepversion = "1.0.1.0"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            InsertRecordsInTables1010()
        End If

#End Region

#Region "Version 1.0.1.1 Updates"

        ' ProcScheduleUpdate depends on the old schedule columns still being present; once it has
        ' dropped them, its probe skips the step on any later run.
        currentstepversion = "1.0.1.1"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            ProcScheduleUpdate()
        End If
#End Region

#Region "Version 1.0.1.2 Updates"

        ' DealUpdate runs before ContactProfileUpdate; the two steps do not share data.
        currentstepversion = "1.0.1.2"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 2
            currentstepnumber = 1
            DealUpdate()
            currentstepnumber = 2
            ContactProfileUpdate()
        End If


#End Region

#Region "Version 1.0.1.3 Updates"

        ' Rent-roll units are split off before the name-to-key pass; the second step uses
        ' GetContactUC to create missing contacts.
        currentstepversion = "1.0.1.3"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 2
            currentstepnumber = 1
            RentRollToPropertyRentRollUpdate()
            currentstepnumber = 2
            DealContactsTextToUCUpdate()
        End If

#End Region

#Region "Version 1.0.1.5 Updates"

        ' The quote option text is filled first, then the comments on quotes, bids and offers are
        ' moved into notes.
        currentstepversion = "1.0.1.5"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 2
            currentstepnumber = 1
            DealFinancingQuoteFieldsUCToTextUpdate()
            currentstepnumber = 2
            CommentsToNotesUpdate()
        End If

#End Region

#Region "Version 1.0.1.8 Updates"

        ' Encrypts any mail passwords that are still plain text.
        currentstepversion = "1.0.1.8"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            EmailEncryptionUpdates()
        End If
#End Region

#Region "Version 1.0.3.0 Updates"

        ' The last data step repairs the entry-type keys in the category map.
        currentstepversion = "1.0.3.0"
        If IsVersionBetween(currentstepversion, Me.DatabaseVersionNumber, Me.ProgramVersionNumber) Then
            totalnumberstepsinversion = 1
            currentstepnumber = 1
            OutlookCategoriesUpdate()
        End If
#End Region

    End Function

#End Region

End Class
