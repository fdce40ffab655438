''' <summary>
''' The program's name and version as its assembly gives them (shown on the splash windows, in
''' error reports and in version checks).
''' </summary>
Public Class AssemblyInfo

    Private mAssembly As System.Reflection.Assembly = GetType(AssemblyInfo).Assembly

    ''' <summary>
    ''' The assembly's name, which is also the file name of the program without ".exe".
    ''' </summary>
    Public ReadOnly Property AsmName() As String
        Get
            Return mAssembly.GetName.Name
        End Get
    End Property

    ''' <summary>
    ''' The version as major.minor.build.revision.
    ''' </summary>
    Public ReadOnly Property Version() As String
        Get
            Return mAssembly.GetName.Version.ToString
        End Get
    End Property

End Class
