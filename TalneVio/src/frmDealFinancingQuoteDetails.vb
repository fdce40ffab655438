''' <summary>
''' Every control is built in the designer half of this partial class.
''' </summary>
Public Class frmDealFinancingQuoteDetails
    Inherits SRCustomControls.SRForm

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Controls exist only after InitializeComponent runs, so any later setup must follow that
    ''' call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    Private Sub gbBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gbBackground.Click

    End Sub
End Class
