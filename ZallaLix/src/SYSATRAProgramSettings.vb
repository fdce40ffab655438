' Saves the program's version number and software level through one insert-or-update procedure,
' and returns True once it has executed.
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Public Class SYSATRAProgramSettings : Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    Public Function updateProgramSettings(ByVal programSettings As clsProgramSettings) As Boolean

        SQL = "usp_InsertElseUpdateProgramSettings"
        Call InitializeCommand()

        AddParameter("@VersionNumber", SqlDbType.VarChar, 50, GlobalFunctions.SqlFormatCharValue(programSettings.VersionNumber))
        AddParameter("@SoftwareLevel", SqlDbType.Int, 4, GlobalFunctions.SqlFormatCharValue(programSettings.SoftwareLevel))

        ExecuteStoredProcedure()

        Return True

    End Function

End Class
