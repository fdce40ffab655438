''' <summary>
''' Asks, for an occurrence of a recurring appointment, whether an action applies to this
''' occurrence only or to the whole series.
''' </summary>
Public Class RecurrenceOptionDialog

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' True when the user chose the series, False for this occurrence only.
    ''' </summary>
    Public ReadOnly Property ApplyToTheSeries() As Boolean
        Get
            Return optSeries.Checked
        End Get
    End Property

    ''' <summary>
    ''' Shows the question modally for the appointment named by text; deleting words it for a
    ''' delete, otherwise for opening the item. The answer is read from DialogResult and
    ''' ApplyToTheSeries.
    ''' </summary>
    Public Sub ShowRecurrenceOptionDialog(ByVal text As String, ByVal deleting As Boolean)
        If deleting Then
            Me.Text = "Confirm Delete"
            lblMessage.Text = """" & text & """ is a recurring appointment. Do you want to delete all occurrences of the series or just this one?"
            optOccurrence.Text = "Delete this &occurrence."
            optSeries.Text = "Delete the &series."
        Else
            Me.Text = "Open Recurring Item"
            lblMessage.Text = """" & text & """ is a recurring appointment. Do you want to open only this occurrence or the series?"
            optOccurrence.Text = "Open this &occurrence."
            optSeries.Text = "Open the &series."
        End If
        optOccurrence.Checked = True
        TalneVioApp.MainForm.DisplayDialogForm(Me)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
