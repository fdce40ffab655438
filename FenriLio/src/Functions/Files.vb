' Reads file metadata and text, and writes text, turning failures into fallback results instead of
' exceptions: size 0, an empty timestamp string, or Nothing or False with the exception message
' passed back through ErrInfo. SaveTextToFile calls Document to create the destination folder
' before writing.
Imports System.io
Namespace Functions
Public Class Files
    Public Shared Function GetNumberBytesInFile(ByVal SourcePath As String) As Long
        'This returns the size of a file in BYTES.
        'Note divide by 1000 for kilobytes
        'Note divide by 1000000 for megabytes
        Try
            ' A missing or unreadable file makes FileInfo.Length throw, which is caught here, so
            ' an empty file and a missing one both return 0.
            Dim fi As New System.IO.FileInfo(SourcePath)
            Return fi.Length
        Catch
            Return 0
            'file doesn't exist
        End Try

    End Function
    Public Shared Function GetFileLastWriteTime(ByVal SourcePath As String) As String
        Try
            If FenriLio.Functions.Document.FileExists(SourcePath) Then
                Dim o As New FileInfo(SourcePath)
                ' The Date is converted implicitly to a String in the current culture's format.
                Return o.LastWriteTime
            Else
                Return ""
            End If
        Catch
            Return ""
        End Try
    End Function

    Public Shared Function GetFileContents(ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As String
        'Load text file and return contents as string.
        Dim strContents As String
        Dim objReader As StreamReader

        Try
            ' On failure the function returns Nothing and ErrInfo holds the exception message. On
            ' success ErrInfo is left unchanged.
            objReader = New StreamReader(FullPath)
            Using objReader
                strContents = objReader.ReadToEnd()
                objReader.Close()
            End Using
            Return strContents
        Catch Ex As Exception
            ErrInfo = Ex.Message
        End Try

    End Function
    Public Shared Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByRef ErrInfo As String = "", Optional ByVal append As Boolean = True) As Boolean
        'Save text string to a file.
        Dim bAns As Boolean = False
        Dim objReader As StreamWriter
        Try
            Document.CreateFolder(Global.FenriLio.Functions.Document.GetDirFromFullPath(FullPath))
            ' With append True, which is the default, text is added to the end of an existing
            ' file. StreamWriter creates the file if it is absent. bAns becomes True only after
            ' the write completes.
            objReader = New StreamWriter(FullPath, append)
            Using objReader
                objReader.Write(strData)
                objReader.Close()
            End Using
            bAns = True
        Catch Ex As Exception
            ErrInfo = Ex.Message
        End Try

        Return bAns
    End Function

End Class
End Namespace
