Namespace InfoClasses
''' <summary>
''' This computer as the login sessions and the error reports name it: its name, operating system
''' and hardware. A value the machine does not give is empty.
''' </summary>
Public Class ComputerUserInfo

    Public ReadOnly Property ComputerName() As String
        Get
            Return Environment.MachineName
        End Get
    End Property

    Public ReadOnly Property OsName() As String
        Get
            Try
                Return New Microsoft.VisualBasic.Devices.ComputerInfo().OSFullName
            Catch ex As Exception
                Return Environment.OSVersion.Platform.ToString()
            End Try
        End Get
    End Property

    Public ReadOnly Property OSVersion() As String
        Get
            Return Environment.OSVersion.Version.ToString()
        End Get
    End Property

    Public ReadOnly Property Manufacturer() As String
        Get
            Return ReadDmi("sys_vendor")
        End Get
    End Property

    Public ReadOnly Property Model() As String
        Get
            Return ReadDmi("product_name")
        End Get
    End Property

    Public ReadOnly Property SystemType() As String
        Get
            Return IIf(Environment.Is64BitOperatingSystem, "x64-based PC", "X86-based PC")
        End Get
    End Property

    Public ReadOnly Property TotalPhysicalMemory() As String
        Get
            Try
                Return CStr(New Microsoft.VisualBasic.Devices.ComputerInfo().TotalPhysicalMemory)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property WindowsDirectory() As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.Windows)
        End Get
    End Property

    ' The machine's record of itself in its firmware tables, as the system shows them
    ' (/sys/class/dmi/id); empty where the system shows none.
    Private Function ReadDmi(ByVal name As String) As String
        Try
            Return IO.File.ReadAllText("/sys/class/dmi/id/" & name).Trim()
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
End Namespace
