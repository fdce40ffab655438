' Starts, configures and shuts down the desktop application. One shared TalneVioApp instance holds
' the main form, the root folder tree and a per-user layout settings data set, and the shared
' properties read through that instance. The entry point ErrorHandler.Main copies command-line
' values into SRcmdArgs and calls TheMain. TheMain loads the network path and database settings
' from the registry and config file, tests the database connection, and runs the splash,
' licensing, user-creation and login dialogs before it builds and runs the main form. Anything
' reached through ab, MainForm or RootFolder needs TheMain to have set mApplication first. If the
' per-user layout file is missing, the main form is shown once and the process then restarts
' itself for the same user.
Imports System.IO
Imports System.Reflection.Assembly
Imports ZallaLix
Imports SRLicensing
Imports Janus.Windows
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports FenriLio.Functions.DataFormat
Imports FenriLio.PublicVariables
Imports TalneVio.Global
Imports TalneVio.Global.ErrorHandling
Imports TalneVio.Global.Functions
Imports TalneVio.Global.Functions.Misc
Imports TalneVio.Global.Functions.Data


''' <summary>
''' The constructors are private, so TheMain creates the only instance. Shared members reach its
''' state through mApplication.
''' </summary>
Public Class TalneVioApp
    Inherits System.ComponentModel.Component
    Private SubFolderFlag As Boolean
    Dim m_demoFlag As Boolean
    Public SavingAppointment As Boolean = False
    Public SavingToDo As Boolean = False
    Public ReadyToGetReminders As Boolean = False
    Public ReloadingGridEx As Boolean = False
    ''' <summary>
    ''' New String(3) {} makes four slots, indexes 0 through 3, and each starts as Nothing.
    ''' </summary>
    Public CurrentGridExLayoutView() As String = New String(3) {} 'Needed to redraw Orders GirdEX after user clicks off to another tab. Needed to be the first layout retieved so it doesn't redraw it again
    Public AppMainForm As MainForm   'to be used instead of the getMainForm function called all the time, this variable is to help performance
    Private Shared ProSwitch As Boolean 'Switch that determines whether there is a PRO exe and the registry uses a PRO regFolder instead of TalneVio Folder
    Public LayoutAndXMLPath As String
#Region "Public Declarations"
#End Region

#Region " Windows Form Designer generated code "

    Private Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' Loads the per-user settings file into mConfigDS. When the file exists, mReadSettingFromDS is
    ''' True; otherwise it stays False, and TheMain later treats False as the cue to show the main
    ''' form once and restart.
    ''' </summary>
    Private Sub New()
        MyBase.New()

        'This call is required by the Component Designer.

        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        mConfigDS = New ConfigDataSet
        ' GetLayoutPath creates the per-user AppSettings folder if it is missing, so the FileInfo
        ' test below checks only the file.
        Dim FileName As String = GetLayoutPath(ConfigFileName)

        Dim Info As New FileInfo(FileName)
        If Info.Exists Then
            mReadSettingFromDS = True
            mConfigDS.ReadXml(FileName)
        Else
            mReadSettingFromDS = False
        End If

        'Otherwise, make sure the config data set has one row.
        If Not mReadSettingFromDS Then
            ' AppSettings always reads Rows(0), so a new data set gets one blank row. Without it,
            ' the first read of a setting would fail on an empty table.
            mConfigDS.ApplicationSettings.Rows.Add(mConfigDS.ApplicationSettings.NewRow)
        End If

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    Friend WithEvents TalneVioDataSet As SRBusinessLogic.TalneVioDataSet
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

#End Region

#Region "Configuration Settings"
    Private mConfigDS As ConfigDataSet
    Private mReadSettingFromDS As Boolean
    Private Const ConfigFileName As String = "SRApp.nws"

    ''' <summary>
    ''' Read through the shared instance, so this returns nothing useful until TheMain has assigned
    ''' mApplication.
    ''' </summary>
    Public Shared ReadOnly Property ConfigDataSet() As ConfigDataSet
        Get
            Return Ab.mConfigDS
        End Get
    End Property

    ''' <summary>
    ''' Settings live in the single first row of ApplicationSettings, which the constructor
    ''' guarantees exists.
    ''' </summary>
    Public Shared ReadOnly Property AppSettings() As ConfigDataSet.ApplicationSettingsRow
        Get
            Return CType(Ab.mConfigDS.ApplicationSettings.Rows(0), ConfigDataSet.ApplicationSettingsRow)
        End Get
    End Property

    ''' <summary>
    ''' False means no settings file existed at startup. TheMain then restarts the process after the
    ''' main form has been shown once.
    ''' </summary>
    Public Shared ReadOnly Property ReadSettingsFromDS() As Boolean
        Get
            Return Ab.mReadSettingFromDS
        End Get
    End Property

    ''' <summary>
    ''' The root folder first copies its list views into the FolderViews table, so those layouts are
    ''' written to the same file as the other settings. Calling WriteXml first would save stale
    ''' views.
    ''' </summary>
    Public Shared Sub SaveAppSettings()
        Dim Path As String = GetLayoutPath(ConfigFileName)

        'Save the list layouts
        RootFolder.SaveViewSettings(ConfigDataSet.FolderViews)

        Ab.mConfigDS.WriteXml(Path)
    End Sub

#End Region

#Region "Shared Properties and Methods"
    ''' <summary>
    ''' Returns Nothing when there is no main form or no folder selected, so callers must check for
    ''' Nothing.
    ''' </summary>
    Public Shared ReadOnly Property ActiveViewDataProvider() As DataSet
        Get
            If MainForm.CurrentFolder IsNot Nothing Then
                Return MainForm.CurrentFolder.DataProvider
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Shared ReadOnly Property ActiveFolder() As ApplicationFolder
        Get
            If MainForm.CurrentFolder IsNot Nothing Then
                Return MainForm.CurrentFolder
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reuses the active folder's data set only when its runtime type is exactly providerType,
    ''' because Is compares Type objects and a subclass does not match. In every other case it
    ''' builds a fresh instance through the type's parameterless constructor, which is unbound to
    ''' any view.
    ''' </summary>
    Public Shared Function GetDataProvider(ByVal providerType As Type) As DataSet
        If Not IsNothing(ActiveViewDataProvider) AndAlso ActiveViewDataProvider.GetType Is providerType Then
            Return ActiveViewDataProvider
        Else
            Return CType(Activator.CreateInstance(providerType), DataSet)
        End If
    End Function

    ''' <summary>
    ''' Searches for a folder named exactly "Data", first among the executable folder's own
    ''' subfolders and then one level up at a time. For an executable at C:\App\bin\x.exe it checks
    ''' C:\App\bin\Data, then C:\App\Data, then C:\Data. It returns an empty string if no match is
    ''' found up to the root.
    ''' </summary>
    Public Shared Function GetDBDirectory() As String
        'Get the parent directory 
        Dim UpDirectory As DirectoryInfo = New DirectoryInfo(Application.ExecutablePath).Parent
        While UpDirectory IsNot Nothing
            'Get the directories in the parent directory
            Dim ThisDirectory As DirectoryInfo
            For Each ThisDirectory In UpDirectory.GetDirectories

                If ThisDirectory.Name = "Data" Then
                    'Return the data directory
                    Return ThisDirectory.FullName
                End If
            Next
            UpDirectory = UpDirectory.Parent
        End While
        'Return "" if none found
        Return ""
    End Function

    ''' <summary>
    ''' Builds &lt;executable folder&gt;\AppSettings\&lt;Windows user name&gt;, so each user who
    ''' logs on to the machine gets a separate layout folder. Only when create is True is the folder
    ''' made.
    ''' </summary>
    Public Shared Function LayoutPath(ByVal create As Boolean) As String
        Dim Start As New FileInfo(Application.ExecutablePath)

        Dim DirectoryName As String = Environment.UserName

        Dim PathName = Path.Combine(Start.DirectoryName, "AppSettings\" & DirectoryName)


        If create Then
            Dim Info As New DirectoryInfo(PathName)
            If Not Info.Exists Then
                Info.Create()
            End If
        End If

        Return PathName
    End Function

    ''' <summary>
    ''' Always asks LayoutPath to create the folder, so any call that only builds a file name also
    ''' creates the per-user directory.
    ''' </summary>
    Public Shared Function GetLayoutPath(ByVal layoutName As String) As String
        Return Path.Combine(LayoutPath(True), layoutName)
    End Function

    ''' <summary>
    ''' Returns Nothing before TheMain has created the instance. Once it has, returns the form
    ''' stored there, which stays Nothing until login has finished.
    ''' </summary>
    Public Shared ReadOnly Property MainForm() As MainForm
        Get
            If mApplication Is Nothing Then
                Return Nothing
            Else
                Return mApplication.mMainForm
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike MainForm, there is no Nothing check here, so calling this before TheMain has created
    ''' the instance fails.
    ''' </summary>
    Public Shared ReadOnly Property RootFolder() As RootFolder
        Get
            Return mApplication.mRootFolder
        End Get
    End Property

    ''' <summary>
    ''' Fills the shared folder-location table from NetworkServer and the application path, creates
    ''' the working folders, and records the assembly version. NetworkServer must already end in a
    ''' separator, which loadGlobalDatabaseValues ensures before it calls this method.
    ''' </summary>
    Public Shared Sub PerformInitializationTasks()
        'Initialize the version

        Dim information As New AssemblyInfo()
        'Create folders if they dont exist
        Dim strAppPath As String = FenriLio.Functions.App.GetAppPath
        Dim NetworkPath As String = ZALLALIX.clsSYSATRAGlobal.NetworkServer 'This should come out of the app.nws file.

        FenriLio.PublicVariables.locations = New FenriLio.Classes.typFolderLocations
        ' Plain concatenation works because NetworkServer ends in "bin\". For example,
        ' \\srv\share\bin\ gives \\srv\share\bin\Documents.
        FenriLio.PublicVariables.locations.Documents = NetworkPath & "Documents"
        FenriLio.PublicVariables.locations.DocTemplates = NetworkPath & "DocTemplates"
        FenriLio.PublicVariables.locations.Backups = NetworkPath & "Backups"
        FenriLio.PublicVariables.locations.Logs = NetworkPath & "Logs"
        FenriLio.PublicVariables.locations.Temp = NetworkPath & "Temp"
        FenriLio.PublicVariables.locations.SourceFiles = NetworkPath & "SourceFiles"
        FenriLio.PublicVariables.locations.Updates = strAppPath & "Database\Updates"
        FenriLio.PublicVariables.locations.Help = strAppPath & "Help"
        Dim RepLocation As String = System.AppDomain.CurrentDomain.BaseDirectory
        ' Keeps everything up to and including the backslash in front of the first "\bin\".
        ' C:\App\bin\Debug\ becomes C:\App\, so reports resolve to C:\App\Reports. Without
        ' "\bin\", InStr gives 0, Left returns "", and the value becomes just "Reports".
        RepLocation = Left(RepLocation, InStr(RepLocation, "\bin\")) 'take out bin
        FenriLio.PublicVariables.locations.Reports = RepLocation & "Reports"

        ' Only these six folders are created. The DocTemplates, Updates and Reports paths are set
        ' but not created here.
        FenriLio.Functions.Document.CreateFolder(FenriLio.PublicVariables.locations.Documents)
        FenriLio.Functions.Document.CreateFolder(FenriLio.PublicVariables.locations.Backups)
        FenriLio.Functions.Document.CreateFolder(FenriLio.PublicVariables.locations.Logs)
        FenriLio.Functions.Document.CreateFolder(FenriLio.PublicVariables.locations.Temp)
        FenriLio.Functions.Document.CreateFolder(FenriLio.PublicVariables.locations.SourceFiles)
        FenriLio.Functions.Document.CreateFolder(FenriLio.PublicVariables.locations.Help)

        theversion = information.Version
    End Sub

#End Region

    ''' <summary>
    ''' Six slots, 0 through 5, filled by position: 0 is the mode ("pro" switches the registry
    ''' folder), 1 the user ID, 2 the password, 3 "debug", 4 the value set after ISAdminForm, and 5
    ''' the restart count. Missing arguments stay Nothing.
    ''' </summary>
    Private Shared SRcmdArgs(5) As String
    ' The environment variable a restart hands the password on in, so no command line shows it.
    Friend Const RestartPasswordVariable As String = "TALNEVIO_PASSWORD"

    Public Shared MessageCaption As String = "TalneVio"

    Public Shared CanViewPrivateProperties As Boolean
    Public Shared CanApprove As Boolean
    Public Shared NumberRestarts As Integer

    ''' <summary>
    ''' Runs the whole startup in order, and every dialog that does not return OK calls EndProgram.
    ''' If this first block fails, the database settings are unknown, so startup cannot continue.
    ''' </summary>
    Public Shared Sub TheMain()
        Try
            mApplication = New TalneVioApp

            If DebugMode Then MsgBox("TalneVioApp:TheMain - before loadGlobalDatabaseValues")
            loadGlobalDatabaseValues()
            If DebugMode Then MsgBox("TalneVioApp:TheMain - after loadGlobalDatabaseValues")

        Catch ex As Exception
            MsgBox("An error has occured and TalneVio can not be started.  Please see details below: " & vbNewLine & vbNewLine & ex.ToString, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
            EndProgram()
        End Try

        Try
            Dim Dab As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio LLC")
            Dim obj As String = ""
            ' An empty string means the connection test passed. Any other text is a problem
            ' description or the "UPDATE MDAC" marker.
            obj = Dab.TestDBConnection(True)
            If obj <> "" Then
                If Not Dab.CheckForWin2000SP4 Then
                    MsgBoxes.StandardError("You must install Windows 2000 Service Pack 4 in order to run TalneVio." & vbNewLine & "Install Service Pack 4 and then restart TalneVio.", "TalneVio")
                    OpenWebAddress("www.microsoft.com/windows2000/downloads/servicepacks/SP4/", False)
                    EndProgram()
                Else
                    If obj = "UPDATE MDAC" Then
                        OpenWebAddress("www.microsoft.com/downloads/details.aspx?FamilyID=6c050fe3-c795-4b7d-b037-185d0506396c&displaylang=en", False)
                    Else
                        Dim err As New Exception
                        obj = "Program Can't Be Started: " & obj
                        HandleError(err, obj, True, False)
                    End If
                End If
                ' Any failed connection test reaches EndProgram here, whichever branch ran above.
                EndProgram()
            End If

            Try
                Dim LDA As New ZallaLix.SYSATRALicensing("TalneVio LLC", "TalneVio")
                clsSYSATRAGlobal.SoftwareLevel = LDA.GetSoftwareLevel

            Catch
                ' If the licensing lookup fails, the software level falls back to 1, which selects
                ' the basic splash and the Basic Edition title.
                clsSYSATRAGlobal.SoftwareLevel = 1
            End Try

            Dim r2 As System.Windows.Forms.DialogResult
            Dim f As Form
            If clsSYSATRAGlobal.SoftwareLevel = 1 Then
                f = New frmSplash
                r2 = f.ShowDialog()
                f.Dispose()
                f = Nothing
            Else
                f = New frmSplashPro
                r2 = f.ShowDialog
                f.Dispose()
                f = Nothing
            End If
            ' The admin settings and custom features load before the splash result is checked, so
            ' they are read even when the user cancels the splash.
            Dim AdminManage As New SRBusinessLogic.SRBLAdmin
            ZallaLix.Global.PublicVariables.AdminSettings = AdminManage.GetAdminSettings()

            'adds custom settings
            Dim aCustomL As New SRBusinessLogic.SRBLCustomFeatures
            ZallaLix.Global.PublicVariables.CustomFeatures = aCustomL.GetCustomFeatures

            'Checks for the Splash Screen exiting
            If r2 <> DialogResult.OK Then
                EndProgram()
            End If

            'Check demo of pro/basic to make sure still linked to time bomb
            Dim Res As New SRLicensing.SRLicensing.clsResults

            Dim theLicense As New SRLicensing.SRLicensing
            Dim li As New SRBusinessLogic.SRBLUserSecurity  ' to get user info to check login
            Dim dsUser As DataSet  'When calling global DS, should use dim DS and call it ds otherwise VB has an error

            mApplication.demoFlag = False 'set a default value.
            Res = theLicense.checkIfDemo()
            mApplication.demoFlag = Res.demoFlag
            demo = mApplication.demoFlag
            ' The restart count comes from slot 5, so a process started by the layout-file restart
            ' below skips the demo and registration prompts that the first run already showed.
            If NumberRestarts = 0 Then  'this is to ensure none of the below checks are done on a restart.
                If mApplication.demoFlag AndAlso Res.showLicenseStartupScreen Then 'if demo, then present form to user's the demo message
                    mApplication.openfrmStartup("demo")
                End If

                ' The message shows only when the check returned text and this is not the first
                ' run. A YesNo answer of Yes opens registration, and Res.endProgram then decides
                ' whether startup stops.
                If Len(Res.userMessage) > 0 And Not Res.FirstTimeFlag = True Then
                    ' If a message was chosen in the database - always show that message to user when they start up the app
                    ' They are either too close to demo limit or they forgot to make their monthly payment

                    If Res.messageBoxType = MsgBoxStyle.YesNo Then

                        Dim response As Integer
                        response = MsgBox(Res.userMessage, Res.messageBoxType)

                        If response = vbYes Then
                            mApplication.openfrmStartup("registernow") 'this opens the registration form for the user if this combo is chosen in the database
                        End If

                    Else
                        MsgBox(Res.userMessage, Res.messageBoxType)
                    End If

                    If Res.endProgram = True Then
                        EndProgram()
                    End If

                End If

                Dim RegShown As Boolean = False
                ' demoFlag is a String property over a Boolean field, so a non-demo license reads
                ' back as "False". Only those licenses go on to the activity check.
                If CStr(mApplication.demoFlag) = "False" Then
                    Res = theLicense.getIfActive 'At this point it is only alive. Paid in full user never gets to here
                    If Len(Res.userMessage) > 0 Then
                        Dim response As Integer
                        response = MsgBox(Res.userMessage, Res.messageBoxType)

                        If response = vbYes Then
                            mApplication.openfrmStartup("manualRegistration") 'this opens the registration form for the user if this combo is chosen in the database
                        End If
                        If Res.endProgram = True Then
                            EndProgram()
                        End If
                        If Res.showLicenseStartupScreen Then                '  If the database requires that user register on startup
                            mApplication.openfrmStartup("registernow")
                            RegShown = True
                        End If
                    End If
                    ' RegShown stops a second registration dialog when one has already opened.
                    ' When showManualSetup is False the PaidInFullAttempt path opens the online
                    ' form; otherwise it opens the manual form.
                    If Res.showLicenseStartupScreen And Not RegShown Then
                        mApplication.openfrmStartup("")
                    End If
                    If Res.PaidInFullAttempt And Not RegShown Then
                        If Not Res.showManualSetup Then
                            mApplication.openfrmStartup("registernow", True)
                        ElseIf Res.showManualSetup Then
                            mApplication.openfrmStartup("manualRegistration", True)
                        End If
                    End If

                End If
            End If

            dsUser = li.GetUser
            'If no user record dilog box will pop up
            If dsUser.Tables("Users").Rows.Count = 0 Then
                mApplication.openfrmStartup("createuser")
            End If

            Dim r As DialogResult
            ' A user ID in slot 1 with no password shows the login dialog pre-filled with that
            ' user. A user ID with a password only constructs the form. With no user ID, the
            ' dialog shows only when no user is logged in yet.
            If SRcmdArgs(1) <> "" Then
                If SRcmdArgs(2) = "" Then
                    Dim frmLogin As New frmLogin(SRcmdArgs(1), "")
                    r = frmLogin.ShowDialog()
                    If r <> DialogResult.OK Then
                        EndProgram()
                    End If
                Else
                    Dim frmLogin As New frmLogin(SRcmdArgs(1), SRcmdArgs(2))
                End If
            ElseIf Len(CurrentUserID) = 0 Then
                Dim frmLogin As New frmLogin
                r = frmLogin.ShowDialog()
                If r <> DialogResult.OK Then
                    EndProgram()
                End If
            End If

            mApplication.mRootFolder = New RootFolder
            mApplication.mMainForm = My.Forms.MainForm
            mApplication.AppMainForm = mApplication.mMainForm
            Dim edition As String
            ' Both team switches must read true for the Team title, and that title overrides the
            ' level. A level other than 1, 2 or 3 leaves edition as Nothing, so the title ends
            ' with " - ".
            If Misc.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) And Misc.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                edition = "Team Edition"
            Else
                If clsSYSATRAGlobal.SoftwareLevel = 1 Then   'Basic
                    edition = "Basic Edition"
                ElseIf clsSYSATRAGlobal.SoftwareLevel = 2 Then 'Pro
                    edition = "Professional Edition"
                ElseIf clsSYSATRAGlobal.SoftwareLevel = 3 Then 'Classic/Premier
                    edition = "Premier Edition"
                End If
            End If

            mApplication.mMainForm.Text = "TalneVio - " & ZallaLix.Global.PublicVariables.CurrentUserContactInfo.FirstName & " " & ZallaLix.Global.PublicVariables.CurrentUserContactInfo.LastName & " - " & edition & IIf(demo, " (Demo)", "")

            'will open ISAdmin Form
            If IAmISAdmin And ((SRcmdArgs(4) = "0") Or (SRcmdArgs(4) & "" = "")) Then
                Dim i As New ISAdminForm
                SRcmdArgs(4) = i.OpenForm(True)
            End If

            If Not mApplication.mReadSettingFromDS Then
                ' Shown only when no settings file existed. It warns that the session will restart
                ' after the main form's first display.
                frmProgress.OpenForm("TalneVio is creating a file to save your layout preferences and will need to restart to complete that process.  Please wait...", 10L, 1L, False)
            End If
            mApplication.mMainForm.InitializeMainForm()
            mApplication.mMainForm.Show()

            mApplication.mMainForm.Update()

            If Not mApplication.mReadSettingFromDS Then
                Dim Dec2 As New RalneTo.SRCCrypto
                Dim pwd2 As String
                Dim Sql As String
                Dim dt As DataTable
                ' Reads the stored password for the current user so that the restarted process can
                ' log in without the dialog. Single quotes in the ID are doubled for the SQL
                ' literal.
                Sql = "SELECT Password FROM dbo.tblUserSecurity" & " WHERE UserID = " & "'" & Replace(CurrentUserID, "'", "''") & "'"
                dt = GetDataTable(Sql, False)
                pwd2 = Dec2.Decrypt(dt.Rows(0).Item(0))
                dt = Nothing
                MainForm.Close()

                NumberRestarts += 1
                ' The password goes to the new instance in its environment, not on its command line.
                Dim restart As New System.Diagnostics.ProcessStartInfo(FenriLio.Functions.App.GetAppPath & "TalneVio.exe", IIf(SRcmdArgs(0) <> "", SRcmdArgs(0), "0") & " " & CurrentUserID & " """" 0 " & IIf(SRcmdArgs(4) <> "", SRcmdArgs(4), "0") & " " & NumberRestarts)
                restart.UseShellExecute = False
                restart.EnvironmentVariables(RestartPasswordVariable) = pwd2
                System.Diagnostics.Process.Start(restart)
                ' EndApplication ends with End, so the lines after this block never run in the
                ' process that triggered the restart.
                ab.EndApplication()

            End If

            ab.CheckReminders()
            MainForm.sessionTimer.Start()
            ' Blocks here and runs the message loop until the main form closes.
            Application.Run(MainForm)

        Catch ex As Exception
            HandleError(ex, "", False, False)
            System.Windows.Forms.Application.Exit()
            End
        End Try

    End Sub

    ''' <summary>
    ''' Writes the logout to the login records, deletes the session row, and clears the temporary
    ''' team choice when teams are on. A failure in those steps is reported, but the form is still
    ''' disposed and End still stops the process.
    ''' </summary>
    Public Sub EndApplication()
        Try
            'This will update login date in tblLoginInfo if Log off = False otherwise set CurrentUserID = True in regards to Logged In =Return True
            Dim Li As New SRBusinessLogic.SRBLUserSecurity
            Li.UpdateLoginInfo(CurrentUserID, False, "")
            Li.DeleteSession(SessionID) 'Clean things up in the Sessions table so you can login immediatly even if youu just logged off.

            ' Compares with the exact text "True", unlike the Misc.GetBooleanFromString test used
            ' for the window title.
            If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then
                Dim t As New SRBusinessLogic.SRBLTeams
                t.SaveTempTeamUC(CurrentUserID, 0)
            End If
        Catch ex As Exception
            HandleError(ex, "", False, False)
        End Try

        MainForm.Dispose()
        End
    End Sub

    Public Sub LoadCalendar()
        mRootFolder.CalendarFolder.Load()
    End Sub

#Region "User Interface Manipulation"
    ''' <summary>
    ''' Only stores the flag. The code that reads it decides when command enabling is skipped, and
    ''' ResetSuppressVariables clears it.
    ''' </summary>
    Public Property SuppressMainForm_EnableCommands() As Boolean
        Get
            Return mSuppressMainForm_EnableCommands
        End Get
        Set(ByVal Value As Boolean)
            mSuppressMainForm_EnableCommands = Value
        End Set
    End Property

    Public Property SuppressMainForm_OnCurrentItemChanged() As Boolean
        Get
            Return mSuppressMainForm_OnCurrentItemChanged
        End Get
        Set(ByVal Value As Boolean)
            mSuppressMainForm_OnCurrentItemChanged = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by a Boolean field, so setting it converts the string to a Boolean and reading it
    ''' returns "True" or "False".
    ''' </summary>
    Public Property demoFlag() As String
        Get
            Return m_demoFlag
        End Get
        Set(ByVal Value As String)
            m_demoFlag = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the single instance that TheMain created. It is Nothing until then.
    ''' </summary>
    Public Shared ReadOnly Property ab() As TalneVioApp
        Get
            Return mApplication
        End Get
    End Property


    ''' <summary>
    ''' Builds a sentence describing a recurrence. A weekly pattern with Interval 2 on Monday and
    ''' Wednesday gives "Occurs every 2 weeks on Monday, Wednesday effective &lt;start date&gt; from
    ''' &lt;start&gt; to &lt;end&gt;". With Interval 1 the "2 weeks on" part is left out. A monthly
    ''' pattern with Interval 3 on day 15 gives "day 15 of every 3 months".
    ''' </summary>
    Public Shared Function GetRecurrenceInfoText(ByVal pattern As Janus.Windows.Schedule.RecurrencePattern) As String

        Dim info As String = "Occurs every "
        Select Case pattern.RecurrenceType
            Case Janus.Windows.Schedule.RecurrenceType.Daily
                Select Case pattern.DailyRecurrenceMode
                    Case Janus.Windows.Schedule.DailyRecurrenceMode.EveryDay
                        If pattern.Interval = 1 Then
                            info &= "day"
                        Else
                            info &= pattern.Interval & " days"
                        End If
                    Case Janus.Windows.Schedule.DailyRecurrenceMode.EveryWeekDay
                        info &= "weekday"
                    Case Janus.Windows.Schedule.DailyRecurrenceMode.EveryWeekendDay
                        info &= "weekend day"
                End Select
            Case Janus.Windows.Schedule.RecurrenceType.Weekly
                If pattern.Interval > 1 Then
                    info &= pattern.Interval & " weeks on "
                End If
                info &= GetDayOfWeekText(CType(pattern.DayOfWeek, Janus.Windows.Schedule.ScheduleDayOfWeek))
            Case Janus.Windows.Schedule.RecurrenceType.Monthly
                If pattern.Interval <= 1 Then
                    info &= "day " & pattern.DayOfMonth & " of every month"
                Else
                    info &= "day " & pattern.DayOfMonth & " of every " & pattern.Interval & " months"
                End If
            Case Janus.Windows.Schedule.RecurrenceType.MonthlyNth
                info &= pattern.OccurrenceInMonth & " " & GetDayOfWeekText(CType(pattern.DayOfWeek, Janus.Windows.Schedule.ScheduleDayOfWeek))
                If pattern.Interval <= 1 Then
                    info &= " of every month"
                Else
                    info &= " of every " & pattern.Interval & " months"
                End If
            Case Janus.Windows.Schedule.RecurrenceType.Yearly
                ' Month names come from the current culture's DateTimeFormatInfo, so the text
                ' follows the user's regional settings.
                info &= Globalization.DateTimeFormatInfo.CurrentInfo.GetMonthName(pattern.MonthOfYear) & " " & pattern.DayOfMonth
            Case Janus.Windows.Schedule.RecurrenceType.YearlyNth
                info &= pattern.OccurrenceInMonth & " " & GetDayOfWeekText(CType(pattern.DayOfWeek, Janus.Windows.Schedule.ScheduleDayOfWeek))
                info &= " of " & Globalization.DateTimeFormatInfo.CurrentInfo.GetMonthName(pattern.MonthOfYear)
        End Select
        info &= " effective " & pattern.PatternStartDate.ToShortDateString
        ' The start and end times are TimeSpans. Adding each to today's date turns it into a
        ' DateTime that ToShortTimeString can format in the local style.
        Dim startTime As DateTime = DateTime.Today.Add(pattern.StartTime)
        Dim endTime As DateTime = DateTime.Today.Add(pattern.EndTime)
        info &= " from " & startTime.ToShortTimeString & " to " & endTime.ToShortTimeString

        Return info
    End Function

    ''' <summary>
    ''' Tests each flag bit, so several days can be listed, always in Monday-to-Sunday order. Each
    ''' name gets ", " after it, and the trailing two characters are cut at the end.
    ''' </summary>
    Private Shared Function GetDayOfWeekText(ByVal daysOfWeek As Janus.Windows.Schedule.ScheduleDayOfWeek) As String

        Dim str As String = ""
        If CBool(daysOfWeek And Janus.Windows.Schedule.ScheduleDayOfWeek.Monday) Then
            str += "Monday, "
        End If
        If CBool(daysOfWeek And Janus.Windows.Schedule.ScheduleDayOfWeek.Tuesday) Then
            str += "Tuesday, "
        End If
        If CBool(daysOfWeek And Janus.Windows.Schedule.ScheduleDayOfWeek.Wednesday) Then
            str += "Wednesday, "
        End If
        If CBool(daysOfWeek And Janus.Windows.Schedule.ScheduleDayOfWeek.Thursday) Then
            str += "Thursday, "
        End If
        If CBool(daysOfWeek And Janus.Windows.Schedule.ScheduleDayOfWeek.Friday) Then
            str += "Friday, "
        End If
        If CBool(daysOfWeek And Janus.Windows.Schedule.ScheduleDayOfWeek.Saturday) Then
            str += "Saturday, "
        End If
        If CBool(daysOfWeek And Janus.Windows.Schedule.ScheduleDayOfWeek.Sunday) Then
            str += "Sunday, "
        End If

        str = str.Remove(str.Length - 2, 2)

        Return str
    End Function

    ''' <summary>
    ''' Shows the startup form modally for the given mode and disposes it afterwards. Any result
    ''' other than OK calls EndProgram, so declining a startup step ends the startup.
    ''' </summary>
    Public Function openfrmStartup(ByVal parameterToSend As String, Optional ByVal secondparameter As Boolean = False)
        'When you have a form that that be called multiple times Just put the open form here and add a new paramter for the Overloaded  _
        'New  Like this. frmStartup.OpenForm(demo) that way we can call it whenever we want and it will not lose it's pointer as to where  _
        'its opened if we want it to be able to show multiple time in the future. This way we can dose things like teams with a particular  _
        'team last used. This way would support that very well. This way also gets us away from doing shared data on a form.  _
        Dim r2 As System.Windows.Forms.DialogResult
        Dim f As Form
        f = New frmStartup(parameterToSend, secondparameter)
        r2 = f.ShowDialog()
        f.Dispose()
        f = Nothing

        If r2 <> DialogResult.OK Then
            EndProgram()
        End If
    End Function

    ''' <summary>
    ''' With logoff False, the login record is left unchanged, but the session row is still deleted
    ''' before the message loops are told to exit.
    ''' </summary>
    Public Sub UpDateLoginAndSessionInfo(Optional ByVal logoff As Boolean = True)
        Dim li As New SRBusinessLogic.SRBLUserSecurity
        If logoff Then li.UpdateLoginInfo(CurrentUserID, False, "")
        li.DeleteSession(SessionID)

        Application.Exit()
    End Sub

#End Region

    ''' <summary>
    ''' Sets the network path and the four database connection values in clsSYSATRAGlobal. The order
    ''' matters: registry, fallback setup, the bin folder suffix, folder creation, then the config
    ''' file. The config file is read from the final NetworkServer path.
    ''' </summary>
    Public Shared Function loadGlobalDatabaseValues()  'added this to centralize where these values are loaded
        Dim EndProgramBoolean As Boolean = False
        'SCREG Start RegEdit Object for Commands
        Dim Reg As RalneTo.SRCRegEdit
        ' In pro mode, the pro registry folder is used only if it exists; otherwise the standard
        ' folder is used.
        If TalneVioApp.ProSwitch Then
            Reg = New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVioPro")
            If Reg.TestForRegistryFolder = False Then
                Reg = Nothing
                Reg = New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
            End If
        Else
            Reg = New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
        End If

        Try
            clsSYSATRAGlobal.NetworkServer = Reg.RegistryReadNetworkServer()

            If Len(clsSYSATRAGlobal.NetworkServer) > 0 Then
                Dim Strg As String
                Strg = Right(clsSYSATRAGlobal.NetworkServer, 1)
                ' Adds a backslash when the value does not already end in "\" or "/", so later
                ' code can append folder names directly.
                If Strg <> "\" And Strg <> "/" Then
                    clsSYSATRAGlobal.NetworkServer = clsSYSATRAGlobal.NetworkServer & "\"
                End If

            End If
        Catch secex As System.Security.SecurityException
            MsgBox("There is an error reading your Registry. The program will now shut down. Please contact TalneVio customer support.")
            EndProgramBoolean = True
            EndProgram()
        Catch ex As Exception
            'There was an error updating the values
            If DebugMode Then MsgBox("TalneVioApp:loadGlobalDatabaseValues caught an exception on reading registry - RegistryReadNetworkServer")
        End Try

        ' An empty value, whether missing or left empty by a non-security read error, first copies
        ' the registry's database settings to a config file. The application folder then becomes
        ' the network path.
        If Len(clsSYSATRAGlobal.NetworkServer) = 0 Then
            mApplication.UpdateNetworSetupAndConfig()
            clsSYSATRAGlobal.NetworkServer = FenriLio.Functions.App.GetAppPath
        End If

        'check for circular references
        If InStr(Replace(clsSYSATRAGlobal.NetworkServer, "/", "\") & "\", "\bin\") = 0 Then
            If Right(clsSYSATRAGlobal.NetworkServer, 1) = "\" Or Right(clsSYSATRAGlobal.NetworkServer, 1) = "/" Then
                clsSYSATRAGlobal.NetworkServer = clsSYSATRAGlobal.NetworkServer & "bin\"
            Else
                clsSYSATRAGlobal.NetworkServer = clsSYSATRAGlobal.NetworkServer & "\bin\"
            End If

        End If
        PerformInitializationTasks() 'Location moved here so NetworkServer is filled before Array is filled

        If DebugMode Then MsgBox("TalneVioApp:loadGlobalDatabaseValues after PerformInitializationTasks")
        Config.m_ConfigFilePath = clsSYSATRAGlobal.NetworkServer

        ' If no config file is found at the network path, only a technician dialog answered OK
        ' lets startup continue.
        If Config.testConfigFileNotFound Then
            Dim r As DialogResult = frmChangeDBProperties.OpenForm(frmChangeDBProperties.Mode1.eTechSupport, "We were unable to locate your TalneVio Config file. Please get technical help to locate the SRConfig.xml file and set it up in the correct location.")
            If r <> DialogResult.OK Then
                EndProgram()
            End If
        End If

        If DebugMode Then MsgBox("TalneVioApp:loadGlobalDatabaseValues going to ReadKey from config file ")
        ' These four keys fill the connection values used by every later database call, replacing
        ' any values that UpdateNetworSetupAndConfig copied from the registry.
        clsSYSATRAGlobal.DBDecryptLogin = Config.SRConfigReadKey("Login", True, True)
        clsSYSATRAGlobal.DBServer = Config.SRConfigReadKey("Server", True, True)
        clsSYSATRAGlobal.DBDecrytPassword = Config.SRConfigReadKey("Password", True, True)
        clsSYSATRAGlobal.DBDatabase = Config.SRConfigReadKey("Database", True, True)

        'RELEASE COM OBJECTS
        Reg = Nothing
    End Function

    ''' <summary>
    ''' Runs only when the registry holds no network path. It reads the older registry data-source
    ''' values into the globals and, if any are present, writes them to SRconfig.xml in the base
    ''' directory. It then records that directory as the registry's NetworkServer.
    ''' </summary>
    Private Function UpdateNetworSetupAndConfig()  'Runs when the config and registry have no value.
        Dim Bl As Boolean
        Dim DirectoryName As String
        Dim ConfFileName As String
        Bl = False

        Dim Reg As RalneTo.SRCRegEdit
        If TalneVioApp.ProSwitch Then
            Reg = New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVioPro")
            If Reg.TestForRegistryFolder = False Then
                Reg = Nothing
                Reg = New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
            End If
        Else
            Reg = New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
        End If

        'CHANGE ALL OF THE CONFIG LOCATIONS
        DirectoryName = System.AppDomain.CurrentDomain.BaseDirectory
        ConfFileName = DirectoryName & "\SRconfig.xml"

        Try
            Reg.RegistryReadDataSource()
            clsSYSATRAGlobal.DBDatabase = Reg.DB_DB
            clsSYSATRAGlobal.DBServer = Reg.DB_Server
            clsSYSATRAGlobal.DBDecryptLogin = Reg.DB_User
            clsSYSATRAGlobal.DBDecrytPassword = Reg.DB_Pass

        Catch secex As System.Security.SecurityException
            Bl = True

        End Try

        ' Len(password) is used as a Boolean here, so any non-zero length counts as present. The
        ' server value is used but does not take part in the test.
        If Len(clsSYSATRAGlobal.DBDatabase) > 0 Or Len(clsSYSATRAGlobal.DBDecryptLogin) > 0 Or Len(clsSYSATRAGlobal.DBDecrytPassword) Then
            If InStr(LCase(clsSYSATRAGlobal.DBServer), "(local)") > 0 Then
                ' LCase applies to the whole server string, so the saved server name is lower case
                ' even when "(local)" is only part of it.
                clsSYSATRAGlobal.DBServer = Replace(LCase(clsSYSATRAGlobal.DBServer), "(local)", System.Windows.Forms.SystemInformation.ComputerName, 1)
            End If
            TalneVio.Global.Functions.Config.writeXMLFile(ConfFileName, clsSYSATRAGlobal.DBDatabase, clsSYSATRAGlobal.DBDecryptLogin, clsSYSATRAGlobal.DBDecrytPassword, clsSYSATRAGlobal.DBServer)
            Reg.RegistryWriteKey("Database", "NetworkServer", DirectoryName, False)   'registry will be used as the original starting point
        End If

        'RELEASE COM OBJECTS
        Reg = Nothing
    End Function
    ''' <summary>
    ''' Rebuilds the folder tree and the main form, then selects again the folder object that was
    ''' current before the rebuild. Because CurrentFolder is read first, it survives the reset of
    ''' mRootFolder.
    ''' </summary>
    Public Function RefreshFolders()
        Dim ActiveFolder As ApplicationFolder
        ActiveFolder = mMainForm.CurrentFolder
        mApplication.mRootFolder = Nothing
        mApplication.mRootFolder = New RootFolder
        MainForm.InitializeMainForm()
        mMainForm.CurrentFolder = ActiveFolder
    End Function

    ''' <summary>
    ''' Notification reminders run only when deal approval is switched on with the exact text
    ''' "True".
    ''' </summary>
    Public Function CheckReminders()
        If ZallaLix.Global.PublicVariables.AdminSettings.DealStatusAndApprovalSettings.EnableDealApproval = "True" Then _
            CheckNotificationReminders()
    End Function

    ''' <summary>
    ''' Checks notification types 1 through 7 in turn and opens a NotificationForm for each type
    ''' that has due rows. An exception ends the loop, so later types are skipped.
    ''' </summary>
    Private Function CheckNotificationReminders()
        Dim DsNotifications As DataSet
        Dim DtNotifications As DataTable
        Dim noticeType As Integer

        Dim nda As New ZallaLix.SYSATRANotifications("TalneVio LLC", "TalneVio")
        DsNotifications = New DataSet
        DtNotifications = New DataTable

        Try
            For noticeType = 1 To 7
                DsNotifications = nda.GetDueNotificationsByUserAndType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, noticeType)
                DtNotifications = DsNotifications.Tables(0)
                If DtNotifications.Rows.Count > 0 Then
                    Dim FrmN As New NotificationForm
                    FrmN.OpenForm(noticeType)
                End If
            Next
        Catch ex As Exception
            ' Lost connections are recognised by comparing the lowercased exception message text.
            ' In that case the user is told and the application exits; any other error is reported
            ' while the application keeps running.
            If LCase(ex.Message) = "sql server does not exist or access denied." Or LCase(ex.Message) = "general network error.  check your network documentation." Then
                MsgBoxes.StandardError("Connection to database has been lost.  TalneVio must shut down.", "TalneVio")
                System.Windows.Forms.Application.Exit()
            Else
                HandleError(ex, "", False, False)
            End If

        End Try
    End Function

    ''' <summary>
    ''' Clears both suppress flags at once, so that command enabling and item-change handling run
    ''' again.
    ''' </summary>
    Public Function ResetSuppressVariables()
        mSuppressMainForm_EnableCommands = False
        mSuppressMainForm_OnCurrentItemChanged = False
    End Function

#Region " Member Variables "
    Private mMainForm As MainForm
    Private mRootFolder As RootFolder

    ''' <summary>
    ''' The single instance that all shared properties read through. TheMain sets it.
    ''' </summary>
    Private Shared mApplication As TalneVioApp
    Private mSuppressMainForm_EnableCommands As Boolean = False
    Private mSuppressMainForm_OnCurrentItemChanged As Boolean = False

#End Region

    ''' <summary>
    ''' Holds the program's entry point. It inherits ApplicationContext so that Main can start a
    ''' message loop that has no form.
    ''' </summary>
    Public Class ErrorHandler
        Inherits ApplicationContext

        <STAThread()> _
        Public Shared Sub Main(ByVal CmdArgs() As String)
            Try
                Dim ExceptionHandler As New TalneVio.Global.ErrorHandling.CustomExceptionHandler
                AddHandler Application.ThreadException, _
                    AddressOf ExceptionHandler.OnThreadException
                ' -- To support the ability to pass values to main.
                For b As Integer = LBound(CmdArgs) To Math.Min(UBound(CmdArgs), UBound(TalneVioApp.SRcmdArgs)) Step 1
                    TalneVioApp.SRcmdArgs(b) = CmdArgs(b)
                Next
                ' A restart hands the password on in the environment.
                If TalneVioApp.SRcmdArgs(2) = "" Then TalneVioApp.SRcmdArgs(2) = Environment.GetEnvironmentVariable(TalneVioApp.RestartPasswordVariable)
                Environment.SetEnvironmentVariable(TalneVioApp.RestartPasswordVariable, Nothing)

                Dim cmdstring As String
                cmdstring = TalneVioApp.SRcmdArgs(0)    'grabs the first parm, not the application name in VB

                'support ability for pro to run with regular talnevio code without having 2 Dlls
                If LCase(cmdstring) = "pro" Then
                    TalneVioApp.ProSwitch = True
                End If

                ' A non-numeric or missing slot 5 counts as a first start, so the licensing
                ' prompts in TheMain run.
                If IsNumeric(TalneVioApp.SRcmdArgs(5)) Then
                    TalneVioApp.NumberRestarts = TalneVioApp.SRcmdArgs(5)
                Else
                    TalneVioApp.NumberRestarts = 0
                End If

                If LCase(TalneVioApp.SRcmdArgs(3)) = "debug" Then
                    DebugMode = True
                Else
                    DebugMode = False
                End If

                Try
                    TalneVioApp.TheMain()
                Catch ex As Exception
                    If DebugMode Then MsgBox("Got an error around TheMain: exception is : " & ex.Message)
                End Try

                Try
                    ' Starts a message loop with an empty ApplicationContext once TheMain has
                    ' returned. It keeps running until Application.Exit or ExitThread is called.
                    Application.Run(New ErrorHandler())
                Catch ex1 As Exception
                    If DebugMode Then MsgBox("Got an error around TheMain: exception is : " & ex1.Message)
                End Try

            Catch ex As Exception
                MsgBox("An error has occured.  Please see details below: " & vbNewLine & vbNewLine & ex.ToString, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Error")
            End Try

        End Sub

    End Class

End Class
