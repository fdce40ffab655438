' Passes procedure-schedule calls for a deal to one SYSATRADealProcSchedule instance, rethrowing
' failures as a new Exception with the original message and inner exception. Schedules are read
' and deleted as a set by deal code plus deal type, and read singly by schedule code. Appointment
' and to-do keys are attached to a schedule by separate calls after it exists. The list method
' returns its rows merged into a typed TalneVioDataSet.
Imports ZallaLix

Public Class SRBLDealProcSchedule

    Dim objDealProcSchedule As New SYSATRADealProcSchedule("TalneVio LLC", "TalneVio")


    Public Function SaveDealProcSchedule(ByVal procschedule As clsDealProcSchedule) As Boolean
        Try

            Return objDealProcSchedule.SaveDealProcSchedule(procschedule)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function

    ''' <summary>
    ''' This method and the two key-saving ones take the schedule code as Integer, so codes above
    ''' Integer.MaxValue cannot be passed to them, unlike the Long codes used by
    ''' GetDealProcSchedule.
    ''' </summary>
    Public Function MarkDealProcScheduleComplete(ByVal SchedUC As Integer) As Boolean
        Try
            Return objDealProcSchedule.MarkDealProcScheduleComplete(SchedUC)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function


    ''' <summary>
    ''' Links one appointment code to a schedule; to-do links go through the next method.
    ''' </summary>
    Public Function SaveDealProcScheduleAppointmentKeys(ByVal SchedUC As Integer, ByVal SchedApptUC As Integer) As Boolean
        Try

            Return objDealProcSchedule.SaveDealProcScheduleAppointmentKeys(SchedUC, SchedApptUC)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function SaveDealProcScheduleToDoKeys(ByVal SchedUC As Integer, ByVal SchedToDoUC As Integer) As Boolean
        Try

            Return objDealProcSchedule.SaveDealProcScheduleToDoKeys(SchedUC, SchedToDoUC)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' The deal type is part of the key, so the same deal code under another type returns a
    ''' different set.
    ''' </summary>
    Public Function GetDealProcScheduleCollection(ByVal DealUC As Long, ByVal DealTypeUC As FenriLio.Enums.eDealTypes) As clsDealProcScheduleCollection
        Try
            Return objDealProcSchedule.GetDealProcScheduleCollection(DealUC, DealTypeUC)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function


    Public Function GetDealProcSchedule(ByVal ProcSchedUC As Long) As clsDealProcSchedule
        Try
            Return objDealProcSchedule.GetDealProcSchedule(ProcSchedUC)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Keyed by deal and deal type, matching GetDealProcScheduleCollection, not by a single
    ''' schedule code.
    ''' </summary>
    Public Function DeleteDealProcSchedule(ByVal DealUC As Long, ByVal DealTypeUC As FenriLio.Enums.eDealTypes) As Boolean
        Try
            Return objDealProcSchedule.DeleteDealProcSchedule(DealUC, DealTypeUC)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function


    Public Function GetDealProcScheduleList() As TalneVioDataSet
        Try
            Dim ds As DataSet = objDealProcSchedule.GetDealProcScheduleList()
            ' Merge pairs tables by TableName, so this name decides which table of
            ' TalneVioDataSet receives the rows; a name it lacks makes Merge add a new table.
            ' Tables(0) throws if the data layer returns no table.
            ds.Tables(0).TableName = "usp_GetDealProcSchedules"
            ' A new typed dataset is filled on each call, so callers never share rows between
            ' calls.
            Dim dataset As New TalneVioDataSet()
            dataset.Merge(ds)

            Return dataset

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

End Class
