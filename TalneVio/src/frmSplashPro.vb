' Splash form that tests the database connection, applies any pending database updates while
' showing their progress, and then closes with an OK result. Load stores the program version, and
' the timer tick passes it to the update object. That object's events drive the progress bar,
' status labels and group box. A failed connection test or update ends the program. A failure
' while building the base object opens a setup dialog, and the tick then runs again.
Imports TalneVio.Global.Functions
Imports TalneVio.Global.ErrorHandling
Imports TalneVio.Global
Imports ZallaLix
Imports SRCustomControls
Imports System.ComponentModel
Public Class frmSplashPro
    Inherits SRForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Declared WithEvents so the handlers in the progress region receive its events. It is created
    ''' anew on each tick that passes the connection test.
    ''' </summary>
    Private WithEvents objDatabaseUpdates As SYSATRADatabaseUpdates

    Private version As String
    ''' <summary>
    ''' Progress is shown as a percentage, so the bar always runs from 0 to this value.
    ''' </summary>
    Const PROGRESSBAR_MAX As Integer = 100

    Private Sub tmrTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTimer.Tick
        'set up a dummy object to test the connection to the database
        Dim strError As String = ""
        Dim objBase As SYSATRABase
        'after the form has been loaded, spend the next 3 seconds initializing
        'a database object and testing the connection that it can make.
        Dim objTalneVio As SYSATRABase
        Try
            objTalneVio = New SYSATRABase("TalneVio LLC", "TalneVio")
            objBase = objTalneVio
            Try
                ' Stopped before the blocking test and update work so the timer cannot start the
                ' same check again while it runs.
                tmrTimer.Enabled = False
                strError = objBase.TestDBConnection(True)
                ' An empty string means the connection works. The special "UPDATE MDAC" result
                ' opens a download page instead of reporting an error. Either branch then ends the
                ' program.
                If strError <> "" Then
                    'see if connect fails because of updating MDAC
                    If strError = "UPDATE MDAC" Then
                        OpenWebAddress("www.microsoft.com/downloads/details.aspx?FamilyID=6c050fe3-c795-4b7d-b037-185d0506396c&displaylang=en", False)
                    Else
                        ' HandleError takes an exception, so a blank one carries the message here.
                        Dim x As New Exception
                        strError = "Program Can't Be Started: " & strError
                        HandleError(x, strError, True, False)
                    End If
                    EndProgram()
                End If
                objDatabaseUpdates = New SYSATRADatabaseUpdates("TalneVio LLC", "TalneVio LLC")
                objDatabaseUpdates.CheckForDatabaseUpdates(version, FenriLio.PublicVariables.locations.Updates)
                tmrTimer.Enabled = True
            Catch ex As Exception
                ' Update failures are reported twice: a message box first, then the error report.
                MsgBoxes.StandardError("An error has occurred and TalneVio can not be updated.  Please send the error report that will come up to notify administrators of the issue.", "TalneVio")
                HandleError(ex, "Error Updating TalneVio.", False, False)
                EndProgram()
            End Try
        Catch ex As Exception
            'there is an error in the creation of the database or the databae is already in use.
            'open the setup dialog and start a new database.
            Dim objFrmSetupDataLocation As New frmSetupDataLocation
            Dim result As DialogResult
            ' Any exception from creating the base object lands here. The timer stays off while
            ' the setup dialog is modal, and any result other than OK ends the process at once.
            tmrTimer.Enabled = False
            result = objFrmSetupDataLocation.ShowDialog
            If result <> DialogResult.OK Then
                'end the program
                End
            End If
            ' The method returns without closing the splash, so the next tick retries the
            ' connection with the newly chosen data location.
            tmrTimer.Enabled = True
            Exit Sub
        End Try

        'close this splash form when done with our updates
        Me.Hide()
        ' Sets OK as the form's result for whoever shows it, then releases the form.
        Me.DialogResult = DialogResult.OK
        Me.Dispose()

    End Sub

    Private Sub frmSplashPro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim loadCon As New AssemblyInfo
            ' Kept in a field because the tick handler compares it against the database version.
            version = loadCon.Version
            lblVersion.Text = String.Format("Version {0}", loadCon.Version)
            RoundFormCorners()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#Region "round corners code"

    Public Sub RoundFormCorners()
        ' Clips the window to a rectangle with 25-pixel corner curves, using the size the form has
        ' at this moment.
        SetWindowRgn(Me.Handle.ToInt32, CreateRoundRectRgn(0, 0, Me.Width, Me.Height, 25, 25), True)
    End Sub

#End Region

#Region "Progress SYSATRADatabaseUpdates dialogs"
    ''' <summary>
    ''' Resets the bar to empty each time a new update or update set begins.
    ''' </summary>
    Public Sub StartProgressBar()
        progressBar.Minimum = 0
        progressBar.Maximum = PROGRESSBAR_MAX
        progressBar.Visible = True
        progressBar.Value = 0
    End Sub

    Public Sub EndProgressBar()
        ' Filled to the end before hiding, so the next StartProgressBar begins from a known state.
        progressBar.Value = progressBar.Maximum
        progressBar.Visible = False
    End Sub

    Private Sub objDatabaseUpdates_FinishedUpdateSet() Handles objDatabaseUpdates.FinishedUpdateSet
        EndProgressBar()
    End Sub

    Private Sub objDatabaseUpdates_BeginningUpdateSet(ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objDatabaseUpdates.BeginningUpdateSet
        StartProgressBar()
        lblUpdateStatusTitle.Text = StatusCaption
        ' Update repaints the label immediately, so the caption shows without waiting for a normal
        ' paint cycle.
        lblUpdateStatusTitle.Update()
    End Sub

    Private Sub objDatabaseUpdates_InitializedUpdate(ByVal OldVersion As String, ByVal NewVersion As String) Handles objDatabaseUpdates.InitializedUpdate
        ' With OldVersion "" and NewVersion "2.0" this reads "Updating TalneVio to v.2.0". With
        ' "1.0" it reads "Updating TalneVio from v.1.0 to v.2.0".
        lblUpdateVersionNumber.Text = "Updating TalneVio" & _
            IIf(OldVersion = "", "", " from v." & OldVersion) & " to v." & NewVersion
        gbUpdating.Visible = True
        gbUpdating.Update()
        StartProgressBar()
    End Sub

    Private Sub objDatabaseUpdates_FinishedAllUpdates() Handles objDatabaseUpdates.FinishedAllUpdates
        gbUpdating.Visible = False
    End Sub

    Private Sub objDatabaseUpdates_ProcessingUpdateSet(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objDatabaseUpdates.ProcessingUpdateSet
        ' Floating-point division: Count 1 of TotalCount 3 gives 33.33, which is rounded to 33
        ' when stored in the bar.
        progressBar.Value = (Count / TotalCount) * 100
        lblUpdateStatus.Text = StatusCaption
        lblUpdateStatus.Update()
    End Sub

    Private Sub objDatabaseUpdates_DatabaseVersionLaterThanProgam(ByVal DatabaseVersion As String, ByVal ProgramVersion As String) Handles objDatabaseUpdates.DatabaseVersionLaterThanProgam
        MsgBoxes.StandardError("The version of your TalneVio database (" & DatabaseVersion & _
        ") is later than your program version (" & ProgramVersion & _
        ")." & vbCrLf & "You will not be able to use TalneVio until you get a later program version." & _
        vbCrLf & "Please contact your administrator.", "TalneVio")
        ' The database is newer than the program, so the program ends instead of continuing.
        EndProgram()
    End Sub

#End Region

End Class
