''' <summary>
''' Entry point of a setup tool that, depending on a command-line mode, writes the registry key for
''' the database location, writes or updates SRConfig.xml, and can run a bundled database installer.
''' Main reads the mode and builds the bin path under the startup folder. Server and advancedserver
''' modes install the database, client and manualsetup modes ask for a folder through BrowseFolder,
''' and writeconfig only writes a config file. mApplication supplies GetComputerName and
''' UnpackDatabase. The dbProperties fields are read only after frmSQLServerAdvanced closes, and
''' supply the login, password and server for the config file and the installer.
''' </summary>
Public Class SRNetworkSetupApp
    Inherits System.ComponentModel.Component
    ''' <summary>
    ''' Single instance created at the start of Main; the instance methods GetComputerName and
    ''' UnpackDatabase are called through it.
    ''' </summary>
    Private Shared mApplication As SRNetworkSetupApp

    ''' <summary>
    ''' Registers the component with the given container so that it is disposed along with it.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        'Required for Windows.Forms Class Composition Designer support

        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Contained components are released only when disposing is True; the base class cleans up
        ' in either case.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    ''' <summary>
    ''' A single-threaded apartment is needed for the modal forms and the folder browser that Main
    ''' shows.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main(ByVal CmdArgs() As String)
        Dim loc As String
        Dim configfilepath As String
        Dim config As New SRNetworkSetup.ConfigFunctions
        Dim crypto As New RalneTo.SRCCrypto
        Dim io_perm As New System.Security.Permissions.FileIOPermission(Security.Permissions.PermissionState.None)
        Dim s As String
        Dim X As Integer
        Dim blnnetwork As Boolean
        Dim reg As New SRNetworkSetup.RegistryFunctions

        mApplication = New SRNetworkSetupApp

        blnnetwork = False
        ' Only the last argument survives the loop, so "x server" runs server mode. With no
        ' arguments the loop body never runs, s holds no text, and no mode below matches.
        For X = 0 To UBound(CmdArgs)
            s = CmdArgs(X)
        Next


        Try
            Try
                ' Asserts path discovery for all files so the startup path can be read; if the
                ' assert is refused, only a message is shown and setup continues.
                io_perm.AllFiles = Security.Permissions.FileIOPermissionAccess.PathDiscovery
                io_perm.Assert()
            Catch exc As System.Security.SecurityException
                MessageBox.Show("security exception 1")

            End Try
            Try
                ' Example: started from C:\App, loc becomes C:\App\bin\ and configfilepath becomes
                ' C:\App\bin\SRConfig.xml.
                loc = System.Windows.Forms.Application.StartupPath & "\bin\"
            Catch exc As System.Security.SecurityException
                MessageBox.Show("security exception 22 here: " & exc.ToString)
                blnnetwork = True
            End Try
            configfilepath = loc & "SRConfig.xml"

            ' Lowercasing makes mode matching case-insensitive, so SERVER and Server both select
            ' server mode.
            s = LCase(s)
            ' Server mode points the registry at this machine's bin folder, writes a config naming
            ' this computer's instance, then runs the installer against the local instance with
            ' the same credentials.
            If s = "server" Then
                'write the reg key 
                reg.RegistryWriteKey("Database", "NetworkServer", loc, False)
                'write the xml file
                ConfigFunctions.m_ConfigFilePath = configfilepath
                ' The data source is this machine's name plus the instance the database is unpacked on
                ' below, for example PC1\TALNEVIO.
                config.writeXMLFile(configfilepath, "RealEstate2002", "sa", "YOUR_SA_PASSWORD", mApplication.GetComputerName() & "\" & "TALNEVIO")
                'unpack the database
                mApplication.UnpackDatabase(loc, "(local)\TALNEVIO", "sa", "YOUR_SA_PASSWORD")
            ElseIf s = "client" Then
                'write the reg key once a valid location is selected
                Dim blnSetupCompleted As Boolean
                ' Repeats until the chosen folder holds a loadable SRConfig.xml; cancelling the
                ' dialog leaves Main without writing the registry key.
                While (blnSetupCompleted = False)
                    Dim oFolderBrowser As BrowseFolder
                    oFolderBrowser = New BrowseFolder
                    loc = BrowseFolder.OpenBrowseFolder
                    If loc = "" Then
                        Exit Sub
                    End If
                    ' A path such as \\srv\share\App gets a trailing backslash so the file name
                    ' can be appended; a path already ending in a backslash is left unchanged.
                    If Right(loc, 1) <> "\" Then
                        loc = loc & "\"
                    End If
                    configfilepath = loc & "SRConfig.xml"
                    oFolderBrowser = Nothing
                    If Len(loc) > 0 Then
                        Try
                            Dim m_xmldoc As Xml.XmlDocument

                            'Create the XML Document
                            m_xmldoc = Nothing
                            m_xmldoc = New Xml.XmlDocument()
                            ' With no resolver, external references inside the file are not
                            ' fetched while it loads.
                            m_xmldoc.XmlResolver = Nothing
                            'Load the Xml file
                            m_xmldoc.Load(configfilepath)
                            ' A successful load is the only way out of the loop other than
                            ' cancelling. A file that is not well-formed XML raises an exception
                            ' that none of these handlers catch, so the outer handler reports it
                            ' and setup ends.
                            blnSetupCompleted = True
                            Exit While
                        Catch exc As System.IO.DirectoryNotFoundException
                            ' DirectoryNotFoundException and FileNotFoundException both derive
                            ' from IOException, so their handlers must stay ahead of the general
                            ' one; each failure shows a message and the folder prompt appears
                            ' again.
                            MsgBox("The directory you provided does not have a bin directory within it. Please select the correct Larkfield Desk directory.")
                        Catch exc As System.IO.FileNotFoundException
                            MsgBox("The directory you provided does not have a SRConfig.xml file within it. Please select the correct Larkfield Desk directory that contains the SRConfig.xml file.")
                        Catch exc As System.IO.IOException
                            MsgBox("We were unable to locate the Larkfield Desk configuration file. Please select the correct Larkfield Desk directory.")
                        End Try
                    End If
                End While
                'user selected the loc
                reg.RegistryWriteKey("Database", "NetworkServer", loc, False)
            ElseIf s = "advancedserver" Then
                ' Advanced mode uses the startup bin path for the registry and config, but takes
                ' server, login and password from dbProperties after the advanced SQL dialog
                ' closes.
                reg.RegistryWriteKey("Database", "NetworkServer", loc, False)
                Dim frmSQL As New frmSQLServerAdvanced
                frmSQL.ShowDialog()
                config.writeXMLFile(configfilepath, "RealEstate2002", SRNetworkSetupApp.dbProperties.Login, SRNetworkSetupApp.dbProperties.Password, SRNetworkSetupApp.dbProperties.Server)

                mApplication.UnpackDatabase(loc, SRNetworkSetupApp.dbProperties.Server, SRNetworkSetupApp.dbProperties.Login, SRNetworkSetupApp.dbProperties.Password)
            ElseIf s = "writeconfig" Then
                ' Writes only a default config file in the startup bin folder; no registry key is
                ' written and no database is installed.
                config.writeXMLFile(configfilepath, "RealEstate2002", "sa", "YOUR_SA_PASSWORD", "(local)\TalneVio")
            ElseIf s = "manualsetup" Then
                ' just write the config files and reg key
                Dim blnSetupCompleted As Boolean
                Dim blnDidNotSelectLocation As Boolean = False
                ' Unlike client mode, a missing file or any other I/O failure while loading it
                ' stops asking and falls through to writing a new config in the chosen folder; a
                ' folder that does not exist is said so and asked again.
                While blnSetupCompleted = False And blnDidNotSelectLocation = False
                    Dim oFolderBrowser As BrowseFolder
                    oFolderBrowser = New BrowseFolder
                    loc = BrowseFolder.OpenBrowseFolder
                    If loc = "" Then
                        Exit Sub
                    End If
                    If Right(loc, 1) <> "\" Then
                        loc = loc & "\"
                    End If
                    configfilepath = loc & "SRConfig.xml"
                    oFolderBrowser = Nothing
                    If Len(loc) > 0 Then
                        Try
                            Dim m_xmldoc As Xml.XmlDocument

                            'Create the XML Document
                            m_xmldoc = Nothing
                            m_xmldoc = New Xml.XmlDocument()
                            m_xmldoc.XmlResolver = Nothing
                            'Load the Xml file
                            m_xmldoc.Load(configfilepath)
                            blnSetupCompleted = True
                            Exit While
                        Catch exc As System.IO.DirectoryNotFoundException
                            MsgBox("The directory you provided was not found. Please select the correct Larkfield Desk directory.")
                        Catch exc As System.IO.FileNotFoundException
                            ' A missing SRConfig.xml ends the search but keeps the chosen folder,
                            ' so a new config file is written there below.
                            blnDidNotSelectLocation = True
                            Exit While
                        Catch exc As System.IO.IOException
                            ' There is no Exit While here, but the loop still ends because its
                            ' condition checks this flag.
                            blnDidNotSelectLocation = True
                        End Try
                    End If
                End While

                ' if user didnt select a folder just write the config file without the server unc
                If blnDidNotSelectLocation = True Then
                    ' New-config path: the dialog is shown with no prior file, then a fresh config
                    ' is written from the dbProperties values.
                    Dim frmSQL As New frmSQLServerAdvanced
                    frmSQL.ShowDialog()
                    frmSQL = Nothing
                    config.writeXMLFile(configfilepath, "RealEstate2002", SRNetworkSetupApp.dbProperties.Login, SRNetworkSetupApp.dbProperties.Password, SRNetworkSetupApp.dbProperties.Server)
                    reg.RegistryWriteKey("Database", "NetworkServer", loc, False)
                Else
                    ' Existing-config path: setScreen is given the found file's path before the
                    ' dialog is shown. Afterwards updateXMLFile rewrites the connection values,
                    ' passing an empty database name.
                    Dim frmSQL As New frmSQLServerAdvanced
                    frmSQL.setScreen(configfilepath)
                    frmSQL.ShowDialog()
                    frmSQL = Nothing
                    config.updateXMLFile(configfilepath, "", SRNetworkSetupApp.dbProperties.Login, SRNetworkSetupApp.dbProperties.Password, SRNetworkSetupApp.dbProperties.Server)
                    reg.RegistryWriteKey("Database", "NetworkServer", loc, False)
                End If


            End If
        Catch exc As Exception
            ' Any failure not handled inside a mode ends up here and is only reported; Main then
            ' returns normally.
            MessageBox.Show("General Catch here : " & exc.ToString)
        End Try
    End Sub

    Public Function GetComputerName() As String
        Dim strOSName As String
        ' The csname property of Win32_OperatingSystem holds the computer's name. If several
        ' instances are returned the last one wins, and if none are returned the result is
        ' Nothing.
        Dim computerObjSearch As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_OperatingSystem")
        Dim computerSysSearch As System.Management.ManagementObjectSearcher
        Dim compSystem As System.Management.ManagementObject

        computerSysSearch = New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_ComputerSystem")

        For Each compSystem In computerObjSearch.Get
            strOSName = Trim(compSystem("csname").ToString)
        Next

        GetComputerName = strOSName
        Return strOSName
    End Function

    Public Function UnpackDatabase(ByVal path As String, Optional ByVal server As String = "(local)\TALNEVIO", Optional ByVal login As String = "sa", Optional ByVal password As String = "YOUR_SA_PASSWORD") As Boolean
        Try
            Dim strShellCommand As String
            Dim strDatabaseName As String
            Dim reg As New RegistryFunctions
            Dim newPath As String

            UnpackDatabase = False
            ' Keeps everything up to the folder above bin. InStr returns the 1-based position of
            ' the leading backslash of "\bin\", so C:\App\bin\ (backslash at position 7) becomes
            ' C:\App\. If "\bin\" is absent, InStr returns 0 and path becomes empty.
            path = Left(path, InStr(path, "\bin\"))

            ' The full installer is preferred and the demo installer is the fallback; if neither
            ' exists, the method returns False without running anything.
            newPath = path & "Database\SimpleDBinstFull.exe"
            If Not IO.File.Exists(newPath) Then
                newPath = path & "Database\SimpleDBinstDemo.exe"
                If Not IO.File.Exists(newPath) Then
                    newPath = ""
                End If
            End If

            If newPath <> "" Then
                strDatabaseName = SRNetworkSetupApp.Constants.DEFAULTDATABASENAME

                ' On Windows 2000 the installer runs without /quiet; every other reported OS name
                ' gets the quiet switch.
                If reg.RegistryReadOSKey = "Microsoft Windows 2000" Then
                    strShellCommand = " /server:" & server & " /username:" & login & " /password:" & password & " /makedatabase  /database:" & strDatabaseName
                Else
                    strShellCommand = " /server:" & server & " /username:" & login & " /password:" & password & " /makedatabase  /database:" & strDatabaseName & " /quiet"
                End If

                ' Wait is True, so the caller blocks until the installer exits. The result becomes
                ' True once the installer has run, and its exit status is not examined.
                Shell(newPath & strShellCommand, AppWinStyle.MinimizedFocus, True)

                UnpackDatabase = True
            End If

        Catch exc As Exception
            UnpackDatabase = False
            ' The rethrown exception keeps the original message and inner exception, so the
            ' caller's handler receives it.
            Throw New System.Exception(exc.Message, exc.InnerException)
        End Try
    End Function


    ''' <summary>
    ''' Nested holder of shared string constants; DEFAULTDATABASENAME is what UnpackDatabase passes
    ''' to the installer as /database.
    ''' </summary>
    Public Class Constants
        Public Const COMPANYNAME As String = "Larkfield Desk LLC"
        Public Const APPLICATIONNAME As String = "TalneVio"
        Public Const APPLICATIONDISPLAYNAME As String = "Larkfield Desk"
        Public Const DEFAULTDATABASENAME As String = "RealEstate2002"
        ''' <summary>
        ''' The default connection string is just the database name, RealEstate2002.
        ''' </summary>
        Public Const DEFAULTCONNECTIONSTRING As String = DEFAULTDATABASENAME
        Public Const ERRORLOGNAME As String = "SRErrLog.log"
        Public Const IMPORTEDDOCUMENTFOLDERNAME As String = "ImportedDocs"
        Public Const SAVEDEMAILSDOCUMENTFOLDERNAME As String = "SavedEmails"
        Public Const SAVEDREPORTFOLDERNAME As String = "Reports"
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    ''' <summary>
    ''' One set of shared fields per process, read by Main after the advanced SQL dialog closes.
    ''' Nothing here assigns them, so they hold Nothing until some other code sets them.
    ''' </summary>
    Public Class dbProperties
        Public Shared Login As String
        Public Shared Password As String
        Public Shared Server As String

    End Class
End Class
