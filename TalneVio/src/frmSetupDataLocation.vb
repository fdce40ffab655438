Imports System.Security

Public Class frmSetupDataLocation

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' These names match the disabled txtCompany and txtApplication fields.
        Dim oSec As New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")

        ' Only an empty string is rejected; spaces pass.
        If txtDBServer.Text = "" Then
            MsgBox("You must enter a database server name.", MsgBoxStyle.Critical, "Missing Info")
            txtDBServer.Focus()
            Exit Sub
        End If

        Try
            oSec.RegistryWriteDataSource(txtDBServer.Text, txtDBName.Text, txtLogin.Text, txtPassword.Text) 'FYI: txtDBname.text will always be "RealEstate2002.

            'If successful:
            MessageBox.Show("Registry key successfully created.")
        Catch secEx As SecurityException ' If user doesn't have necessary perms to read/write from Registry.
            ' Only SecurityException is caught; any other exception leaves before DialogResult is
            ' set.
            MessageBox.Show(secEx.Message())
            Exit Sub
        Finally
            oSec = Nothing
        End Try

        ' Not reached after a caught SecurityException, so OK means the key was
        ' written.
        Me.DialogResult = DialogResult.OK

        ' Close the form with DialogResult.OK.
        Me.Dispose()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmSetupDataLocation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
