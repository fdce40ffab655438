''' <summary>
''' Reads a list of email document rows for one user through a stored procedure, passing the user,
''' the document type and three on/off filters, and returns the rows as a DataTable.
''' </summary>
Public Class SYSATRAEmailDocProc
    Inherits SYSATRABase

#Region " Constructor / Destruct "

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Shadows Sub Dispose()
        MyBase.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' Each Boolean goes in as a bit parameter. The procedure decides how the filters combine, and
    ''' the table is returned as the procedure fills it.
    ''' </summary>
    Public Function GetEmailDocList(ByVal UserID As String, ByVal OnlyCompleted As Boolean, ByVal OnlyCurrent As Boolean, ByVal OnlyOverdue As Boolean, ByVal DocType As String) As DataTable
        Dim table As New DataTable

        SQL = "usp_GetEmailDocList"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        AddParameter("@OnlyCompleted", SqlDbType.Bit, 1, OnlyCompleted)
        AddParameter("@OnlyCurrent", SqlDbType.Bit, 1, OnlyCurrent)
        AddParameter("@OnlyOverdue", SqlDbType.Bit, 1, OnlyOverdue)
        AddParameter("@DocType", SqlDbType.VarChar, 50, DocType)
        FillDataTable(table)
        Return table
    End Function

End Class
