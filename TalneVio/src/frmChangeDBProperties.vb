' Runs a dialog with three panels for locating and editing the application's database settings.
' The server panel points the app at a network folder that must hold the config file, the database
' panel edits server and database names and optional credentials in that config file, and the
' tech-support panel shows an error and offers a retest or a switch to the server panel. OpenForm
' picks the panel and loads its values before showing the form. Every config read or test first
' sets Config.m_ConfigFilePath, usually to the shared NetworkServer value, because the config
' calls read from that path.
Imports RalneTo.SRCCrypto
Imports ZallaLix.clsSYSATRAGlobal
Imports ZallaLix.SYSATRA
Imports ZallaLix

Public Class frmChangeDBProperties
    Inherits SRCustomControls.SRForm
    ''' <summary>
    ''' Shared, so it keeps the last folder chosen in btnBrowse_Click after this form is disposed;
    ''' it is copied straight into txtNetworkLocation.
    ''' </summary>
    Public Shared m_browsedLocation As String

    ''' <summary>
    ''' Chooses which single panel OpenForm shows; the other two are hidden.
    ''' </summary>
    Public Enum Mode1 As Integer
        eServer = 0
        eDatabase = 1
        eTechSupport = 2
    End Enum

    ' make sure to call dispostion
    Public Shared Function OpenForm(ByVal openmode As Mode1, Optional ByVal errorMessage As String = "") As DialogResult
        Dim x As frmChangeDBProperties = New frmChangeDBProperties

        ' Server mode refreshes NetworkServer from the registry before the panel appears.
        If openmode = Mode1.eServer Then
            x.getConfigServer()
            x.pnServer.Show()
            x.pnTechnicalSupport.Hide()
            x.pnDatabaseConnectionInfo.Hide()
        ElseIf openmode = Mode1.eDatabase Then
            x.pnDatabaseConnectionInfo.Show()
            x.pnTechnicalSupport.Hide()
            x.pnServer.Hide()
            ' Runs after the panel is shown and fills the server and database boxes from the
            ' config file.
            x.GetDatabaseProperties()
        ElseIf openmode = Mode1.eTechSupport Then
            ' errorMessage is used only in tech-support mode; the other modes ignore it.
            x.lblMessageSentIn.Text = errorMessage
            x.pnTechnicalSupport.Show()
            x.pnServer.Hide()
            x.pnDatabaseConnectionInfo.Hide()
        End If

        ' With a main form present, the dialog is shown through DisplayDialogForm, which returns
        ' the same result.
        If TalneVioApp.MainForm Is Nothing Then
            ' The result is OK only when a save or test handler sets DialogResult before closing;
            ' closing any other way gives Cancel.
            OpenForm = x.ShowDialog()
        Else
            OpenForm = TalneVioApp.MainForm.DisplayDialogForm(x)
        End If

    End Function

    ' grabs the config file if there is one
    Public Sub GetDatabaseProperties()
        Dim srreg As RalneTo.SRCRegEdit = New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
        Dim bMoveMouse As Boolean = False
        ' A SecurityException leaves NetworkServer at its earlier value, and the config is still
        ' read from that value.
        Try
            NetworkServer = srreg.RegistryReadNetworkServer()
        Catch ex As Security.SecurityException
            bMoveMouse = True
        End Try

        ' This must come before the SRConfigReadKey calls, since they read from m_ConfigFilePath.
        TalneVio.Global.Functions.Config.m_ConfigFilePath = NetworkServer

        Me.txtServerName.Text = TalneVio.Global.Functions.Config.SRConfigReadKey("Server", True, True)
        Me.txtDatabaseName.Text = TalneVio.Global.Functions.Config.SRConfigReadKey("Database", True, True)


    End Sub

    ''' <summary>
    ''' Lists each empty required field and shows them all in one error. Login and password count
    ''' only while their boxes are visible. For example, a visible but empty login plus an empty
    ''' server name lists " Login " and " Server Name " on separate lines and returns False.
    ''' </summary>
    Public Function allFieldsFilledOut() As Boolean
        ' strMsg starts as Nothing, which concatenates as empty text and gives Len of 0, so no
        ' fields missing means True.
        Dim strMsg As String
        If Me.txtLogin.Visible = True Then
            If Len(Me.txtLogin.Text) = 0 Then
                strMsg = strMsg & " Login " & vbCrLf
            End If
        End If

        If Me.txtPassword.Visible = True Then
            If Len(Me.txtPassword.Text) = 0 Then
                strMsg = strMsg & " Password " & vbCrLf
            End If
        End If

        If Len(Me.txtDatabaseName.Text) = 0 Then
            strMsg = strMsg & " Database Name " & vbCrLf
        End If

        If Len(Me.txtServerName.Text) = 0 Then
            strMsg = strMsg & " Server Name " & vbCrLf
        End If

        If Len(strMsg) > 0 Then
            TalneVio.Global.MsgBoxes.StandardError("Please provide the following required information: " & vbCrLf & strMsg, "TalneVio")
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Saves only after validation passes. A hidden login or password is neither written nor copied
    ''' into the globals, so the earlier stored values stay in effect.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' dont allow user to save if everything is not filled out
        Try
            Dim srEncrypt As New RalneTo.SRCCrypto
            If allFieldsFilledOut() = True Then
                If Me.txtLogin.Visible = True Then
                    TalneVio.Global.Functions.Config.SRConfigWriteKey("Login", Me.txtLogin.Text, True, True)
                End If
                If Me.txtPassword.Visible = True Then
                    TalneVio.Global.Functions.Config.SRConfigWriteKey("Password", Me.txtPassword.Text, True, True)
                End If
                TalneVio.Global.Functions.Config.SRConfigWriteKey("Server", Me.txtServerName.Text, True, True)
                TalneVio.Global.Functions.Config.SRConfigWriteKey("Database", Me.txtDatabaseName.Text, True, True)
                If Me.txtLogin.Visible = True Then DBDecryptLogin = Me.txtLogin.Text
                DBServer = Me.txtServerName.Text
                If Me.txtPassword.Visible = True Then DBDecrytPassword = Me.txtPassword.Text
                DBDatabase = Me.txtDatabaseName.Text
                ' DialogResult is set before Close so that OpenForm returns OK.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                Me.Dispose()
            End If
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Showing the login box makes the login both required and saved; llCancelLogin_LinkClicked
    ''' undoes this.
    ''' </summary>
    Private Sub llLogin_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llLogin.LinkClicked
        Me.llLogin.Visible = False
        Me.txtLogin.Visible = True
        Me.llCancelLogin.Visible = True
    End Sub

    ''' <summary>
    ''' Works the same way for the password, paired with llCancelPwd_LinkClicked.
    ''' </summary>
    Private Sub llPassword_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llPassword.LinkClicked
        Me.llPassword.Visible = False
        Me.txtPassword.Visible = True
        Me.llCancelPwd.Visible = True
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub llCancelLogin_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llCancelLogin.LinkClicked
        Me.llLogin.Visible = True
        Me.txtLogin.Visible = False
        Me.llCancelLogin.Visible = False
    End Sub

    Private Sub llCancelPwd_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llCancelPwd.LinkClicked
        Me.llPassword.Visible = True
        Me.txtPassword.Visible = False
        Me.llCancelPwd.Visible = False
    End Sub

    Private Sub cmdSaveServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveServer.Click
        If Me.txtNetworkLocation.Text = "" Then
            MsgBox("Please browse for a network location.")
        Else
            ' The typed folder is tested as the config location, and the registry and
            ' NetworkServer are updated only when the file is found there.
            TalneVio.Global.Functions.Config.m_ConfigFilePath = Me.txtNetworkLocation.Text
            If TalneVio.Global.Functions.Config.testConfigFileNotFound() = False Then
                TalneVio.Global.Functions.Registry.RegistryWriteKey("Database", "NetworkServer", Me.txtNetworkLocation.Text, False)
                NetworkServer = Me.txtNetworkLocation.Text
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                Me.Dispose()
            Else
                ' The dialog stays open so the user can browse again.
                MsgBox("We were unable to locate the config file in the location you specified. Please browse again for a network location.")
            End If

        End If

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try
            ' set the default location to the location of the database server
            If Len(Me.txtNetworkLocation.Text) > 0 Then
                Try
                    fbd.SelectedPath = Me.txtNetworkLocation.Text
                Catch
                End Try

            End If
            ' The dialog result is not checked. On cancel, SelectedPath keeps its previous value,
            ' so the text box keeps that value too.
            fbd.ShowDialog()
            m_browsedLocation = fbd.SelectedPath
            Me.txtNetworkLocation.Text = m_browsedLocation

        Catch sysex As System.IO.IOException
            ' I/O errors are rethrown to the caller with the same message, while other errors are
            ' reported through HandleError.
            Throw (New System.IO.IOException(sysex.Message))
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes NetworkServer from the registry, and a SecurityException leaves the earlier value
    ''' in place.
    ''' </summary>
    Private Sub getConfigServer()
        Dim srreg As RalneTo.SRCRegEdit = New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")
        Try
            NetworkServer = srreg.RegistryReadNetworkServer()
        Catch ex As Security.SecurityException
        End Try
    End Sub

    ''' <summary>
    ''' Moves from the tech-support panel to the server panel, set up the same way as OpenForm's
    ''' server mode.
    ''' </summary>
    Private Sub cmdMovedApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMovedApp.Click
        getConfigServer()
        Me.pnServer.Show()
        Me.pnTechnicalSupport.Hide()
        Me.pnDatabaseConnectionInfo.Hide()

    End Sub

    ''' <summary>
    ''' Retests the config file at the current NetworkServer without changing it, so the user can
    ''' fix the network and try again.
    ''' </summary>
    Private Sub cmdTestForConfigAgain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestForConfigAgain.Click
        TalneVio.Global.Functions.Config.m_ConfigFilePath = NetworkServer
        If TalneVio.Global.Functions.Config.testConfigFileNotFound() = False Then 'if the file was found then close the form
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            Me.Dispose()
        Else
            MsgBox("The config file was not found. Please check the network and test again.")
        End If

    End Sub
End Class
