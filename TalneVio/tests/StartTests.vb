Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Xunit

''' <summary>
''' The program's start on a database the installer has just made: the first user asked
''' for by frmStartup, the login through frmLogin, a wrong password refused with the program's message.
''' </summary>
Public Class StartTests

    ' A fresh database installed by the installer (010), as start-talnevio.sh installs it; the
    ' program's settings point at it.
    Private Shared Sub FreshDatabase()
        Dim name As String = "StartTests" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim installer As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory,
            "../../../../../Package.SimpleDBInstDemo/src/bin/Debug/net48/Package.SimpleDBInstDemo.exe"))
        Dim start As New ProcessStartInfo("mono", String.Format("""{0}"" /quiet /server:127.0.0.1 /port:{1} /user:sa /password:sa /database:{2}",
            installer, Environment.GetEnvironmentVariable("SQLSTUB_PORT"), name)) With {.UseShellExecute = False}
        Using p As Process = Process.Start(start)
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
        ZallaLix.clsSYSATRAGlobal.DBServer = "127.0.0.1," & Environment.GetEnvironmentVariable("SQLSTUB_PORT")
        ZallaLix.clsSYSATRAGlobal.DBDatabase = name
        ZallaLix.clsSYSATRAGlobal.DBDecryptLogin = "sa"
        ZallaLix.clsSYSATRAGlobal.DBDecrytPassword = "sa"
        ZallaLix.Global.PublicVariables.AdminSettings = (New SRBusinessLogic.SRBLAdmin).GetAdminSettings()
    End Sub

    ' Shows a window modally as the start does and plays the user on it, one step per tick; a message
    ' box shown meanwhile is read and closed (its text is kept in seen).
    Friend Shared Function Play(ByVal f As Form, ByVal seen As List(Of String), ByVal ParamArray steps() As Action) As DialogResult
        Dim nextStep As Integer = 0
        Dim timer As New Timer With {.Interval = 100}, closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick,
            Sub()
                For Each open As Form In Application.OpenForms
                    If open.GetType.Name = "MessageBoxForm" Then
                        seen.Add(CStr(open.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open)))
                        open.DialogResult = DialogResult.OK
                        Exit Sub
                    End If
                Next
            End Sub
        AddHandler timer.Tick,
            Sub()
                If f.Visible AndAlso nextStep < steps.Length Then
                    nextStep += 1
                    steps(nextStep - 1)()
                End If
            End Sub
        timer.Start()
        closer.Start()
        Try
            Return f.ShowDialog()
        Finally
            timer.Dispose()
            closer.Dispose()
        End Try
    End Function

    ' The first user: frmStartup("createuser") on a database without users asks for the company and
    ' the user's name, then for a login, creates the user and logs in with it.
    Private Shared Function CreateFirstUser(ByVal seen As List(Of String), Optional ByVal login As String = "ann") As DialogResult
        Dim f As New frmStartup("createuser")
        Return Play(f, seen,
            Sub()
                ' The company panel's name boxes are mirrored into the user's on leaving them.
                For Each field As String() In {({"txtFirstName1", "Ann"}), ({"txtLastName1", "Baker"})}
                    EventHandlerTests.Member(f, field(0)).Text = field(1)
                    GetType(Control).GetMethod("OnLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(EventHandlerTests.Member(f, field(0)), {EventArgs.Empty})
                Next
                For Each field As String() In {({"txtCompany", "Acme Realty"}), ({"txtCoInitials", "AR"}),
                        ({"txtAddress", "1 Main St"}), ({"txtCity", "Springfield"}), ({"txtState", "IL"}), ({"txtZip", "62701"}), ({"txtEmail", "ann@acme.test"})}
                    EventHandlerTests.Member(f, field(0)).Text = field(1)
                Next
                EventHandlerTests.Click(f, "cmdCompanyNext")
            End Sub,
            Sub()
                EventHandlerTests.Member(f, "txtLogin").Text = login
                EventHandlerTests.Member(f, "txtPassword").Text = "secret"
                EventHandlerTests.Member(f, "txtConfirmPassword").Text = "secret"
                EventHandlerTests.Click(f, "cmdDone")
            End Sub)
    End Function

    <Fact>
    Public Sub FirstStartAsksForTheFirstUserAndLogsInWithIt()
        FreshDatabase()
        Assert.Equal(0, (New SRBusinessLogic.SRBLUserSecurity).GetUser.Tables("Users").Rows.Count)
        Dim seen As New List(Of String)
        Assert.Equal(DialogResult.OK, CreateFirstUser(seen))
        Assert.Empty(seen)
        Assert.Equal("ann", FenriLio.PublicVariables.CurrentUserID)
        Assert.Equal("Baker, Ann", ZallaLix.Global.PublicVariables.CurrentUserContactInfo.LastName & ", " & ZallaLix.Global.PublicVariables.CurrentUserContactInfo.FirstName)
        ' the first user is a contact of the type of class Salesperson
        Assert.Equal("'Salesperson'", ZallaLix.Global.PublicVariables.CurrentUserContactInfo.RelatedEntryTypes)
    End Sub

    ' The start after the first: the login window signs the user in (the restart hands the login on
    ' to its constructor); a wrong password is refused with the program's message and the window
    ' stays open for another try.
    <Fact>
    Public Sub LoginSignsTheUserInAndRefusesAWrongPassword()
        FreshDatabase()
        CreateFirstUser(New List(Of String))
        ' The first start ends its session as the program ends (TalneVioApp.EndApplication).
        Call (New SRBusinessLogic.SRBLUserSecurity).DeleteSession(FenriLio.PublicVariables.sessionID)
        FenriLio.PublicVariables.CurrentUserID = ""
        ZallaLix.Global.PublicVariables.CurrentUserContactInfo = Nothing

        Dim seen As New List(Of String)
        Dim login As New frmLogin
        Dim result As DialogResult = Play(login, seen,
            Sub()
                EventHandlerTests.Member(login, "txtUserID").Text = "ann"
                EventHandlerTests.Member(login, "txtPassword").Text = "wrong"
                EventHandlerTests.Click(login, "cmdLogin")
            End Sub,
            Sub() EventHandlerTests.Click(login, "cmdCancel"))
        Assert.Equal(DialogResult.Cancel, result)
        Assert.Equal({"Invalid Username and/or Password!"}, seen)
        Assert.Equal("", FenriLio.PublicVariables.CurrentUserID)

        Dim restart As New frmLogin("ann", "secret")
        Assert.Equal(DialogResult.OK, restart.DialogResult)
        Assert.Equal("ann", FenriLio.PublicVariables.CurrentUserID)
        Assert.Equal("Ann", ZallaLix.Global.PublicVariables.CurrentUserContactInfo.FirstName)
        login.Dispose()
        restart.Dispose()
    End Sub

    ' The names of the windows on the display (Xlib), as a user sees their titles.
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (ByVal display As IntPtr) As IntPtr
    Private Declare Function XQueryTree Lib "libX11.so.6" (ByVal display As IntPtr, ByVal w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef count As Integer) As Integer
    Private Declare Function XFetchName Lib "libX11.so.6" (ByVal display As IntPtr, ByVal w As IntPtr, ByRef name As IntPtr) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal display As IntPtr) As Integer

    Private Shared Sub WindowNames(ByVal display As IntPtr, ByVal w As IntPtr, ByVal names As List(Of String))
        Dim name As IntPtr, root As IntPtr, parent As IntPtr, children As IntPtr, count As Integer
        If XFetchName(display, w, name) <> 0 AndAlso name <> IntPtr.Zero Then names.Add(Marshal.PtrToStringAnsi(name))
        If XQueryTree(display, w, root, parent, children, count) = 0 Then Exit Sub
        For i As Integer = 0 To count - 1
            WindowNames(display, Marshal.ReadIntPtr(children, i * IntPtr.Size), names)
        Next
    End Sub

    ' The start as the README's command makes it: the settings written by the program's own writers
    ' (SRConfig.xml in the data folder, the registry's NetworkServer), TalneVio.exe started by mono
    ' with the login the first start hands on to its restart; the main window is titled with the
    ' user's name, the demo's edition (Basic) and (Demo). Without a layout file the program restarts to write it; the
    ' restart gets the password in its environment, so no command line shows it.
    <Fact>
    Public Sub TheStartOpensTheMainWindowTitledWithTheUserAndDemo()
        FreshDatabase()
        Dim layouts As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppSettings")
        If Directory.Exists(layouts) Then Directory.Delete(layouts, True)
        Dim login As String = "a" & New Random().Next(100000, 999999)
        CreateFirstUser(New List(Of String), login)
        Call (New SRBusinessLogic.SRBLUserSecurity).DeleteSession(FenriLio.PublicVariables.sessionID)
        Dim folder As String = Path.Combine(Path.GetTempPath(), ZallaLix.clsSYSATRAGlobal.DBDatabase, "bin") & "/"
        Directory.CreateDirectory(folder)
        TalneVio.Global.Functions.Config.writeXMLFile(folder & "SRConfig.xml", ZallaLix.clsSYSATRAGlobal.DBDatabase, "sa", "sa", ZallaLix.clsSYSATRAGlobal.DBServer)
        Dim reg As New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
        Dim before As Object = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\TalneVio LLC\TalneVio\Database", "NetworkServer", Nothing)
        reg.RegistryWriteKey("Database", "NetworkServer", folder, False)
        Dim start As New ProcessStartInfo("mono", String.Format("""{0}"" 0 {1} secret 0 0 1", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TalneVio.exe"), login)) With {.UseShellExecute = False}
        Dim names As New List(Of String)
        Dim restarts As New List(Of String)
        Try
            Process.Start(start).Dispose()
            Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
            For i As Integer = 1 To 120
                Threading.Thread.Sleep(500)
                names.Clear()
                WindowNames(display, XDefaultRootWindow(display), names)
                ' the restart, the second start
                restarts = CommandLines(login).Values.Where(Function(c) c.EndsWith(ChrW(0) & "2" & ChrW(0))).ToList()
                If names.Any(Function(n) n.StartsWith("TalneVio - ")) AndAlso restarts.Count > 0 Then Exit For
            Next
            XCloseDisplay(display)
        Finally
            If before IsNot Nothing Then
                reg.RegistryWriteKey("Database", "NetworkServer", CStr(before), False)
            Else
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\TalneVio LLC\TalneVio\Database", True).DeleteValue("NetworkServer")
            End If
            ' The program (and its restart) by the login it was started with.
            For Each id As Integer In CommandLines(login).Keys
                Try
                    Process.GetProcessById(id).Kill()
                Catch
                End Try
            Next
        End Try
        Assert.Contains("TalneVio - Ann Baker - Basic Edition (Demo)", names)
        Assert.DoesNotContain("secret", Assert.Single(restarts))
    End Sub

    ' The config file not found, the start asks for it over the main window; Test Again finds it now, and the
    ' dialog answers OK, so the start goes on.
    <Fact>
    Public Sub TheConfigDialogOverTheMainWindowAnswersOKOnceTheFileIsFound()
        WindowsOpenTests.LogIn()
        WindowsOpenTests.WithMainWindow()
        Dim server As String = ZallaLix.clsSYSATRAGlobal.NetworkServer
        Dim folder As String = Path.Combine(Path.GetTempPath(), "TalneVioTests" & Guid.NewGuid.ToString("N"), "bin") & "/"
        Directory.CreateDirectory(folder)
        TalneVio.Global.Functions.Config.writeXMLFile(folder & "SRConfig.xml", ZallaLix.clsSYSATRAGlobal.DBDatabase, "sa", "sa", ZallaLix.clsSYSATRAGlobal.DBServer)
        ZallaLix.clsSYSATRAGlobal.NetworkServer = folder
        Dim again As New Timer With {.Interval = 200}
        AddHandler again.Tick, Sub()
                                   For Each f As frmChangeDBProperties In Application.OpenForms.OfType(Of frmChangeDBProperties)().ToList()
                                       EventHandlerTests.Click(f, "cmdTestForConfigAgain")
                                   Next
                               End Sub
        again.Start()
        Try
            Assert.Equal(DialogResult.OK, frmChangeDBProperties.OpenForm(frmChangeDBProperties.Mode1.eTechSupport, "not found"))
        Finally
            again.Dispose()
            ZallaLix.clsSYSATRAGlobal.NetworkServer = server
        End Try
    End Sub

    ' The command lines (arguments NUL-separated) of the processes started with the login, by process ID.
    Private Shared Function CommandLines(ByVal login As String) As Dictionary(Of Integer, String)
        Dim found As New Dictionary(Of Integer, String)
        For Each folder As String In Directory.GetDirectories("/proc")
            Try
                Dim commandLine As String = File.ReadAllText(folder & "/cmdline")
                If commandLine.Contains(ChrW(0) & login & ChrW(0)) Then found.Add(CInt(Path.GetFileName(folder)), commandLine)
            Catch
            End Try
        Next
        Return found
    End Function
End Class
