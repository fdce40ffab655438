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
''' The real estate calculators: the full calculator, and each of its parts (NOI, value and loan,
''' cash on cash) in a sub-folder of its own; each calculator view defines one view.
''' </summary>
Public Class CalculatorFolder
    Inherits ApplicationFolder

    Private Const cFolderName As String = "Calculators"
    Private mViewType As System.Type = GetType(FullCalculatorView)

    Public Sub New()
        MyBase.New()
        mFolderName = cFolderName
        mSupportedFeatures = FolderFeatures.None
        AddChildFolder(New CalculatorFolder("NOI Calculator", GetType(NOICalculatorView)))
        AddChildFolder(New CalculatorFolder("Value and Loan Calculator", GetType(ValueLoanCalculatorView)))
        AddChildFolder(New CalculatorFolder("Cash on Cash Calculator", GetType(CashOnCashCalculatorView)))
    End Sub

    Private Sub New(ByVal folderName As String, ByVal viewType As System.Type)
        MyBase.New()
        mFolderName = folderName
        mSupportedFeatures = FolderFeatures.None
        mViewType = viewType
    End Sub

    Protected Overrides Function GetTypeOfView(ByVal viewType As ContentViewType) As System.Type
        Select Case viewType
            Case ContentViewType.CalculatorView
                Return mViewType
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
