''' <summary>
''' A small window with a message and a progress bar, shown while the program works (for example
''' while it creates the layout file on a first start and restarts).
''' </summary>
Public Class frmProgress

    ''' <summary>
    ''' Shows the message and a bar of maxValue steps standing at value. With modal False the
    ''' window stays up while the caller goes on working; with True the caller waits until it is
    ''' closed.
    ''' </summary>
    Public Shared Function OpenForm(ByVal message As String, ByVal maxValue As Long, ByVal value As Long, ByVal modal As Boolean) As frmProgress
        Dim f As New frmProgress
        f.lblMessage.Text = message
        f.ProgressBar1.Maximum = CInt(maxValue)
        f.ProgressBar1.Value = CInt(Math.Min(value, maxValue))
        If modal Then
            f.ShowDialog()
        Else
            f.Show()
            f.Refresh()
        End If
        Return f
    End Function

End Class
