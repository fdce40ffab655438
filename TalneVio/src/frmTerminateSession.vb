' Shows a modal notice whose caption, title and message are picked by a mode string. OpenForm
' fills the labels and then blocks in ShowDialog, and a later Timer tick closes and disposes the
' form, which ends the dialog.
Option Explicit On 
Option Strict On

Imports SRCustomControls
Imports TalneVio.Global

Public Class frmTerminateSession
    Inherits System.Windows.Forms.Form

    Public Sub OpenForm(ByVal mode As String)

        'set text based on session currently being terminated
        If mode = "terminate session" Then
            Me.Text = "Terminating Session"
            lblTitle.Text = "WARNING"
            lblMsg.Text = "Your session has been terminated.  TalneVio will now shut down..."
            lblMsg.Width = 288

        ElseIf mode = "restart" Then
            Me.Text = "Restart"
            lblTitle.Text = "Please Wait..."
            lblMsg.Text = "TalneVio is now saving your settings and restarting..."
            lblMsg.Width = 288

        ElseIf mode = "databaseconnectionlost" Then
            Me.Text = "Closing TalneVio"
            lblTitle.Text = "Database Connection Lost"
            lblMsg.Text = "Reconnect limit (3) has been reached.  TalneVio will now shut down..."
            lblMsg.Width = 328

        End If

        ' ShowDialog blocks the caller until the form closes, for example through Timer_Tick.
        Me.ShowDialog()
    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        Me.Close()
        Me.Dispose()

    End Sub

    Private Sub frmTerminateSession_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TalneVio.Global.Functions.Display.CenterForm(Me)
    End Sub
End Class
