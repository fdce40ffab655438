''' <summary>
''' Modal dialog for the SQL Server settings that the advancedserver and manualsetup modes ask for.
''' OK hands the server, login and password to SRNetworkSetupApp.dbProperties, which Main writes to
''' SRConfig.xml after the dialog closes.
''' </summary>
Public Class frmSQLServerAdvanced

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shows the settings already held in the config file at configfilepath.
    ''' </summary>
    Public Sub setScreen(ByVal configfilepath As String)
        ConfigFunctions.m_ConfigFilePath = configfilepath
        txtServer.Text = ConfigFunctions.SRConfigReadKey("Server", True, True)
        txtLogin.Text = ConfigFunctions.SRConfigReadKey("Login", True, True)
        txtPassword.Text = ConfigFunctions.SRConfigReadKey("Password", True, True)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        SRNetworkSetupApp.dbProperties.Server = txtServer.Text
        SRNetworkSetupApp.dbProperties.Login = txtLogin.Text
        SRNetworkSetupApp.dbProperties.Password = txtPassword.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
