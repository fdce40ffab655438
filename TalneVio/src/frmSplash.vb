' Shows a splash window whose first timer tick tests the database connection and then runs
' database updates for the version read at load. Load stores that version and rounds the window
' corners. The tick handler hands the version and the updates location to the updates object. That
' object's events drive one group box and one progress bar. On success the form sets an OK dialog
' result and disposes itself.
Imports ZallaLix.SYSATRABase
Imports ZallaLix.SYSATRADatabaseUpdates
Imports FenriLio
Imports TalneVio.Global.Functions.Misc
Imports TalneVio.Global.ErrorHandling
Imports TalneVio.Global.MsgBoxes


Partial Public Class frmSplash

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Objects"
    ''' <summary>
    ''' Declared WithEvents so its update events reach the handlers below; a new one is created on
    ''' each tick that passes the connection test.
    ''' </summary>
    Dim WithEvents objDatabaseUpdates As ZallaLix.SYSATRADatabaseUpdates
#End Region
#Region "Variables"
    ''' <summary>
    ''' Set in Load from the assembly version and passed to CheckForDatabaseUpdates, so Load must
    ''' run before the first tick.
    ''' </summary>
    Dim version As String
    Private Const PROGRESSBAR_MAX As Integer = 100
#End Region

    Private Sub tmrTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTimer.Tick

        Dim TestResult As String = ""

        Dim objDBTest As ZallaLix.SYSATRABase

        ' Only the constructor on the next line can reach the outer Catch, because the inner Try
        ' catches everything after it; a failure there opens the data location setup instead of an
        ' error report.
        Try
            objDBTest = New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")

            Try
                ' Stopping the timer first keeps another tick from starting a second test while
                ' this one or its dialogs are running.
                tmrTimer.Enabled = False
                TestResult = objDBTest.TestDBConnection(True)

                ' An empty result means the test passed; any other text ends the program, after
                ' either opening a web page for the exact text "UPDATE MDAC" or reporting the text
                ' as an error.
                If TestResult <> "" Then
                    If TestResult = "UPDATE MDAC" Then
                        OpenWebAddress("www.microsoft.com/downloads/details.aspx?FamilyID=6c050fe3-c795-4b7d-b037-185d0506396c&displaylang=en", False)
                    Else
                        Dim ex As New Exception
                        TestResult = "Program Can't Be Started: " & TestResult
                        HandleError(ex, TestResult, True, False)
                    End If

                    EndProgram()
                End If

                objDatabaseUpdates = New ZallaLix.SYSATRADatabaseUpdates("TalneVio LLC", "TalneVio LLC")
                objDatabaseUpdates.CheckForDatabaseUpdates(version, PublicVariables.locations.Updates)
                tmrTimer.Enabled = True

            Catch ex As Exception
                StandardError("An error has occurred and TalneVio can not be updated.  Please send the error report that will come up to notify administrators of the issue.", "TalneVio")
                HandleError(ex, "Error Updating TalneVio.", False, False)
                EndProgram()
            End Try

        Catch exx As Exception
            'We can't connect to the server... unless its about that time of day something has happened or our client has reconfigured something!

            Dim objfrmSetupDataLocation As New frmSetupDataLocation
            tmrTimer.Enabled = False

            ' Anything but OK ends the process at once; after OK the timer restarts, so the next
            ' tick retries the connection with the new setup.
            If objfrmSetupDataLocation.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                End
            End If

            tmrTimer.Enabled = True
            Exit Sub
        End Try

        ' Reached only when the test and the updates finish without an exception.
        Me.Hide()

        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Dispose()

    End Sub

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Dim AssemblyInfo As New AssemblyInfo

            version = AssemblyInfo.Version
            lblVersion.Text = String.Format("Version {0}", AssemblyInfo.Version)

            RoundFormCorners()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub RoundFormCorners()
        ' Clips the window to a rounded rectangle of the form's current size, with corners cut by
        ' 25 by 25 pixel ellipses; True repaints it at once.
        SetWindowRgn(Me.Handle.ToInt32, CreateRoundRectRgn(0, 0, Me.Width, Me.Height, 25, 25), True)
    End Sub

#Region "Database Updates"
    ''' <summary>
    ''' Resets the bar to empty on a 0 to 100 scale; it runs both when an update starts and at each
    ''' new update set.
    ''' </summary>
    Public Sub StartProgressBar()
        progressBar.Minimum = 0
        progressBar.Maximum = PROGRESSBAR_MAX
        progressBar.Visible = True
        progressBar.Value = 0
    End Sub
    Public Sub EndProgressBar()
        progressBar.Value = progressBar.Maximum
        progressBar.Visible = False
    End Sub

    Private Sub objDatabaseUpdates_FinishedUpdateSet() Handles objDatabaseUpdates.FinishedUpdateSet
        'Finished updating the data - Reset the progress bar.
        EndProgressBar()
    End Sub

    Private Sub objDatabaseUpdates_BeginningUpdateSet(ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objDatabaseUpdates.BeginningUpdateSet
        'Running the update on the data - Start filling in the progress bar. 
        StartProgressBar()
        lblUpdateStatusTitle.Text = StatusCaption
        ' Update repaints the label at once instead of waiting for the next paint message.
        lblUpdateStatusTitle.Update()
    End Sub

    Private Sub objDatabaseUpdates_InitializedUpdate(ByVal OldVersion As String, ByVal NewVersion As String) Handles objDatabaseUpdates.InitializedUpdate
        ' An empty OldVersion gives only "Updating TalneVio to v." and the new version.
        lblUpdateVersionNumber.Text = "Updating TalneVio" & IIf(OldVersion = "", "", " from v." & OldVersion) & " to v." & NewVersion
        gbUpdating.Visible = True
        gbUpdating.Update()
        StartProgressBar()
    End Sub

    Private Sub objDatabaseUpdates_FinishedAllUpdates() Handles objDatabaseUpdates.FinishedAllUpdates
        ' Hides the whole group box once every set is done; FinishedUpdateSet has already hidden
        ' the bar.
        gbUpdating.Visible = False
    End Sub

    ''' <summary>
    ''' Maps Count out of TotalCount onto the bar; for example, 3 of 12 gives 0.25 times 100, which
    ''' is 25.
    ''' </summary>
    Private Sub objDatabaseUpdates_ProcessingUpdateSet(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objDatabaseUpdates.ProcessingUpdateSet
        'Processing the update.  Update the progress bar.
        progressBar.Value = (Count / TotalCount) * PROGRESSBAR_MAX
        lblUpdateStatus.Text = StatusCaption
        lblUpdateStatus.Update()
    End Sub

    ''' <summary>
    ''' A database newer than the program is fatal: the message names both versions, then the
    ''' program ends.
    ''' </summary>
    Private Sub objDatabaseUpdates_DatabaseVersionLaterThanProgam(ByVal DatabaseVersion As String, ByVal ProgramVersion As String) Handles objDatabaseUpdates.DatabaseVersionLaterThanProgam
        StandardError("The version of your TalneVio database (" & DatabaseVersion & ") is later than your program version (" & ProgramVersion & ")." & vbCrLf & "You will not be able to use TalneVio until you get a later program version." & vbCrLf & "Please contact your administrator.", "TalneVio")
        EndProgram()
    End Sub
#End Region

End Class
