Imports ZallaLix
Imports FenriLio


''' <summary>
''' Business-layer wrapper over SYSATRAAppointment. Each method hands its arguments to the data
''' layer and adds no checks of its own.
''' </summary>
Public Class SRBLAppointment

    ''' <summary>
    ''' One data-access object is created with each instance of this class, and every call on
    ''' that instance shares it.
    ''' </summary>
    Dim objAppointment As New SYSATRAAppointment("TalneVio LLC", "TalneVio")
    Dim objCrypto As New RalneTo.SRCCrypto

#Region "save update delete get methods"

    ''' <summary>
    ''' SaveRelated defaults to False, so a call that omits it passes False to the data layer.
    ''' </summary>
    Public Function SaveAppointment(ByVal Appointment As clsAppointment, Optional ByVal SaveRelated As Boolean = False) As Boolean
        Return objAppointment.SaveAppointment(Appointment, SaveRelated)
    End Function

    Public Function UpdateAppointment(ByVal Appointment As clsAppointment, Optional ByVal SaveRelated As Boolean = False) As Boolean
        Return objAppointment.UpdateAppointment(Appointment, SaveRelated)
    End Function

    Public Function DeleteAppointment(ByVal AppointmentsUC As Integer, ByVal UserID As String) As Boolean
        'Deletes an Appointment in the DB
        Return objAppointment.DeleteAppointment(AppointmentsUC, UserID)
    End Function

    Public Function GetAppointment(ByVal AppointmentsUC As Integer, ByVal UserID_FK As String) As clsAppointment
        Try
            ' The rethrow keeps only the message and inner exception of the caught error. Its
            ' type and stack trace are not passed up, so callers can only catch it as
            ' Exception.
            Return objAppointment.GetAppointment(AppointmentsUC, UserID_FK)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetAppointmentList() As TalneVioDataSet
        Try
            Dim myDataSet As DataSet
            ' The first table is renamed before the merge because Merge matches tables by
            ' name. Rows land in the TalneVioDataSet table with that name, and a name the
            ' typed dataset does not define is added as a new table.
            myDataSet = objAppointment.GetAppointmentList()
            ' Set the table name
            myDataSet.Tables(0).TableName = "usp_GetAppointments"

            ' Create an instance of our custom DataSet
            GetAppointmentList = New TalneVioDataSet
            ' Merge the data from the stored proc to our custom DataSet
            GetAppointmentList.Merge(myDataSet)

            ' Indexing Tables(0) throws if the data layer returns no tables, and that error is
            ' rethrown below.
            Return GetAppointmentList
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetCategoryList() As TalneVioDataSet
        Try
            Dim myDataSet As DataSet
            objAppointment.SQL = "usp_GetAppointmentCategories"
            myDataSet = objAppointment.GetDataSet("usp_GetAppointmentCategories")
            ' Set the table name
            myDataSet.Tables(0).TableName = "usp_GetAppointmentCategories"

            ' Create an instance of our custom DataSet
            GetCategoryList = New TalneVioDataSet
            ' Merge the data from the stored proc to our custom DataSet
            GetCategoryList.Merge(myDataSet)

            Return GetCategoryList
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Overload of UpdateAppointment that takes the key and a layout string instead of a
    ''' clsAppointment.
    ''' </summary>
    Public Function UpdateAppointment(ByVal AppointmentsUC As Integer, ByVal AppointmentLayout As String, ByVal UserID_FK As String) As Boolean
        Try
            Return objAppointment.UpdateAppointment(AppointmentsUC, AppointmentLayout, UserID_FK)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function UpdateAppointmentEmailReminder(ByVal AppointmentsUC As Integer, ByVal PopupEnabled As Boolean, ByVal CurrentUserID As String)
        Try
            objAppointment.UpdateAppointmentEmailReminder(AppointmentsUC, PopupEnabled, CurrentUserID)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function UpdateAppointmentSynchFlag(ByVal AppointmentsUC As Integer)
        Try
            objAppointment.UpdateAppointmentSynchFlag(AppointmentsUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function UpdateAppointmentSavedInOutlookFlag(ByVal AppointmentsUC As Integer)
        Try
            objAppointment.UpdateAppointmentSavedInOutlookFlag(AppointmentsUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function UpdateAppointmentsSynchFlag()
        Try
            objAppointment.UpdateAppointmentsSynchFlag()
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Declared with no access modifier, so as a class member it is Public.
    ''' </summary>
    Function IsAlreadySynched(ByVal AppointmentsUC As Integer) As Boolean
        'Returns TRUE if the appointment has already been synched, FALSE otherwise
        Try
            Return objAppointment.IsAppointmentSynched(AppointmentsUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Function IsAppointmentSavedInOutlook(ByVal AppointmentsUC As Integer) As Boolean
        'Returns TRUE if the appointment exists in outlook, FALSE otherwise
        Try
            Return objAppointment.IsAppointmentSavedInOutlook(AppointmentsUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Function DoesAppointmentExist(ByVal AppointmentsUC As Integer, ByVal UserID_FK As String) As Boolean
        'Returns TRUE if the appointment exists for the given user, FALSE otherwise
        Try
            Return objAppointment.DoesAppointmentExist(AppointmentsUC, UserID_FK)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' AppointmentLayout is passed along with the key and user so the data layer can store it.
    ''' </summary>
    Function UpdateAppointmentDismissReminder(ByVal AppointmentsUC As Integer, ByVal UserID As String, ByVal AppointmentLayout As String) As Boolean
        'Returns TRUE is the update was successful, FALSE otherwise
        Try
            Return objAppointment.UpdateAppointmentDismissReminder(AppointmentsUC, UserID, AppointmentLayout)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the lookups above, this method and the next do not wrap errors, so the data
    ''' layer's exception reaches the caller unchanged.
    ''' </summary>
    Function GetAppointmentOwner(ByVal AppointmentsUC As Integer) As String
        Return objAppointment.GetAppointmentOwner(AppointmentsUC)
    End Function

    Function IsAppointmentDeleted(ByVal AppointmentUC As Integer) As Boolean
        Return objAppointment.IsAppointmentDeleted(AppointmentUC)
    End Function
#End Region

End Class
