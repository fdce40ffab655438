''' <summary>
''' Reads and saves one stored option value per user and option type through two stored procedures,
''' using the inherited command helpers. Each method sets SQL, calls InitializeCommand, adds its
''' parameters, and only then runs the procedure, so that order must be kept.
''' </summary>
Public Class SYSATRAUserOptions
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub


    ''' <summary>
    ''' Only the first returned row is used; when no row matches, an empty string is returned rather
    ''' than Nothing.
    ''' </summary>
    Public Function GetUserOptions(ByVal UserID_FK As String, ByVal UserOptionType As FenriLio.Enums.eUserOptions) As String
        Dim dsOptions As New DataSet
        SQL = "usp_GetUserOptions"
        InitializeCommand()
        AddParameter("@UserID_FK", SqlDbType.VarChar, 20, UserID_FK)
        ' The enum option type is sent as its integer value.
        AddParameter("@UserOptionsUC_FK", SqlDbType.Int, 4, UserOptionType)
        FillDataSet(dsOptions, "UserOptions")
        If dsOptions.Tables("UserOptions").Rows.Count > 0 Then
            Return dsOptions.Tables("UserOptions").Rows(0).Item("UserOptionsValue")
        Else
            Return ""
        End If
    End Function

    Public Function SaveUserOptions(ByVal UserID_FK As String, ByVal UserOptionType As FenriLio.Enums.eUserOptions, ByVal UserOptionValue As String)
        SQL = "usp_InsertElseUpdateUserOptions"
        InitializeCommand()
        AddParameter("@UserID_FK", SqlDbType.VarChar, 20, UserID_FK)
        AddParameter("@UserOptionsUC_FK", SqlDbType.Int, 4, UserOptionType)
        AddParameter("@UserOptionsValue", SqlDbType.VarChar, 2000, UserOptionValue)
        ExecuteStoredProcedure()
    End Function
End Class
