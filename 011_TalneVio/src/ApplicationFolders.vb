''' <summary>
''' All contacts, of every entry type: the contacts list without an entry type filter.
''' </summary>
Public Class ContactsFolder
    Inherits ContactsSubFolder

    Private Const cFolderName As String = "Contacts"

    Public Sub New()
        MyBase.New(cFolderName, "")
    End Sub

End Class

''' <summary>
''' The user's appointments and to-do reminders in the schedule view.
''' </summary>
Public Class CalendarFolder
    Inherits ApplicationFolder

    Private Const cFolderName As String = "Calendar"
    Private Const cFolderEntity As String = "Appointment"

    Public Sub New()
        MyBase.New()
        mFolderName = cFolderName
        mFolderEntity = cFolderEntity
        mSupportedFeatures = FolderFeatures.NewItem
    End Sub

    Protected Overrides Function GetTypeOfView(ByVal viewType As ContentViewType) As System.Type
        Select Case viewType
            Case ContentViewType.ScheduleView
                Return GetType(AppointmentsView)
        End Select

        Return MyBase.GetTypeOfView(viewType)
    End Function

    ''' <summary>
    ''' Makes the schedule view on the first load, then reads the appointments again.
    ''' </summary>
    Public Overrides Sub Load()
        If mContentViewControl Is Nothing Then
            mContentViewControl = CreateContentViewControl(CurrentView.ContentViewType)
            mContentViewControl.LoadSettings()
        End If
        CType(mContentViewControl, AppointmentsView).Reload()
    End Sub

    ''' <summary>
    ''' A new half-hour appointment from the next full hour.
    ''' </summary>
    Public Overrides Sub AddNew()
        If mContentViewControl Is Nothing Then Load()
        Dim frm As New AppointmentsForm
        frm.CreateAppointmentForm(CType(mContentViewControl, ScheduleView).Schedule, Date.Today.AddHours(Date.Now.Hour + 1), TimeSpan.FromMinutes(30), Nothing, True)
    End Sub

End Class

''' <summary>
''' The real estate calculators.
''' </summary>
Public Class CalculatorFolder
    Inherits ApplicationFolder

    Private Const cFolderName As String = "Calculators"

    Public Sub New()
        MyBase.New()
        mFolderName = cFolderName
        mSupportedFeatures = FolderFeatures.None
    End Sub

    Protected Overrides Function GetTypeOfView(ByVal viewType As ContentViewType) As System.Type
        Select Case viewType
            Case ContentViewType.CalculatorView
                Return GetType(FullCalculatorView)
        End Select

        Return MyBase.GetTypeOfView(viewType)
    End Function

    Public Overrides Sub Load()
        If mContentViewControl Is Nothing Then
            mContentViewControl = CreateContentViewControl(CurrentView.ContentViewType)
            mContentViewControl.LoadSettings()
        End If
    End Sub

End Class
