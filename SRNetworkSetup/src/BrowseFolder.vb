''' <summary>
''' Shows a modal dialog where the user picks a network folder, and returns the chosen path through
''' a shared field. OpenBrowseFolder clears m_browsedLocation, shows a new instance, and returns the
''' field only if the dialog closed with OK; otherwise it returns an empty string. Browse opens the
''' folder browser at the typed path, if any, and copies its selection into both the field and the
''' text box. OK stores the text box contents, so a typed path counts too. Cancel clears the field.
''' </summary>
Public Class BrowseFolder
    ''' <summary>
    ''' Shared so the value can still be read after the form has closed and been disposed.
    ''' </summary>
    Public Shared m_browsedLocation As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Shared Function OpenBrowseFolder()
        Try
            Dim frmBrowse As New BrowseFolder
            ' Cleared before showing so a path from an earlier run is never returned.
            m_browsedLocation = ""
            frmBrowse.ShowDialog()
            OpenBrowseFolder = If(frmBrowse.DialogResult = DialogResult.OK, m_browsedLocation, "")
            If frmBrowse.DialogResult = DialogResult.OK Or DialogResult.Cancel Then
                frmBrowse.Dispose()
                Exit Function
            End If
        Catch exc As Exception
            MsgBox("error in openbrowsefolder")
        End Try
    End Function

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try

            If Len(Me.txtNetworkLocation.Text) > 0 Then
                Try
                    ' If the folder browser rejects a typed path, the error is ignored and the
                    ' browser opens at its default location.
                    fbd.SelectedPath = Me.txtNetworkLocation.Text
                Catch exc As Exception

                End Try
            End If
            fbd.ShowDialog()
            ' The browser's result is not checked, so whatever SelectedPath holds after it closes
            ' is copied.
            m_browsedLocation = fbd.SelectedPath
            Me.txtNetworkLocation.Text = m_browsedLocation
        Catch exc As IO.IOException
            MsgBox("error in btnbrowse")
            Throw New System.IO.IOException(exc.Message)
        Catch exc As Exception
            MsgBox("error in btnbrowse2")
            Throw New System.Exception
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            ' An empty box keeps the dialog open and leaves the result unset.
            If Me.txtNetworkLocation.Text = "" Then
                MsgBox("Please browse for a network location.")
                Exit Sub
            Else
                m_browsedLocation = Me.txtNetworkLocation.Text
                Me.DialogResult = DialogResult.OK
                Me.Close()
                Me.Dispose()
            End If
        Catch exc As IO.IOException
            MsgBox("io error in ok click")
            Throw New System.IO.IOException(exc.Message)
        Catch exc As Exception
            MsgBox("system error in cmd ok click")
            Throw New System.Exception
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        m_browsedLocation = ""
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
        Me.Dispose()

    End Sub

End Class
