''' <summary>
''' Shows the program's name, edition and version.
''' </summary>
Public Class frmAbout
    Inherits SRCustomControls.SRForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim info As New AssemblyInfo
        lblProduct.Text = TalneVioApp.MessageCaption
        lblVersion.Text = String.Format("Version {0}", info.Version)
        [Global].Functions.Display.CenterForm(Me)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

End Class
