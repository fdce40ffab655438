' Wraps file-system and Windows shell work: existence checks, launching or printing files,
' creating folders, copying, moving and renaming, splitting paths into parts, and building
' file-dialog filter strings. CopyFile, RenameFile and MoveFile each first pass the directory part
' from GetDirFromFullPath to CreateFolder, so a missing destination folder exists before the
' System.IO call runs. GetUNCPath combines the path-splitting helpers with a WMI query of the
' local machine's shares. Most Boolean results here are True once the call finishes, and failures
' surface as exceptions rather than as False.
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Namespace Functions
Public Class Document
    Public Shared Function ViewDocument(ByVal path As String, Optional ByVal useshellexecute As Boolean = False) As Boolean
        'This will view or launch any file either on a disk, on a flashdrive, or on a network.

        If FileExists(path) Or DirExists(path) Then
            ' With useshellexecute the "open" verb makes the shell start whatever program is
            ' registered for the file type; otherwise Process.Start is given the path alone.
            ' Because DirExists also passes the check above, a folder path can be opened too.
            If useshellexecute Then
                Dim startInfo As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo()
                startInfo.Verb = "open"
                startInfo.FileName = path
                startInfo.UseShellExecute = True
                System.Diagnostics.Process.Start(startInfo)
            Else
                System.Diagnostics.Process.Start(path)
            End If
            Return True
        Else
            Return False
        End If

    End Function

    Public Shared Function CreateFolder(ByVal Path As String) As Boolean
        ' An empty or Nothing path is skipped instead of throwing, which covers a bare file name
        ' for which GetDirFromFullPath returns Nothing. CreateDirectory also builds any missing
        ' parent folders.
        If Not String.IsNullOrEmpty(Path) AndAlso Not DirExists(Path) Then
            System.IO.Directory.CreateDirectory(Path)
        End If
        Return True
    End Function

    Public Shared Function DirExists(ByVal Path As String) As Boolean
        Return System.IO.Directory.Exists(Path)
    End Function

    Public Shared Function FileExists(ByVal Path As String) As Boolean
        Return System.IO.File.Exists(Path)
    End Function

    Public Shared Function DeleteFile(ByVal Path As String)
        System.IO.File.Delete(Path)
    End Function

    Public Shared Function PrintDocument(ByVal path As String) As Boolean
        Dim startInfo As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo()
        ' The "print" verb hands the file to the shell's registered print handler in a hidden
        ' window, and the method returns without waiting for that process.
        startInfo.Verb = "print"
        startInfo.WindowStyle = ProcessWindowStyle.Hidden
        startInfo.FileName = path
        System.Diagnostics.Process.Start(startInfo)
        Return True
    End Function


    Public Shared Function CopyFile(ByVal SourcePath As String, ByVal DestinationPath As String, Optional ByVal overwrite As Boolean = False) As Boolean
        'Make Sub folders if they don't already exist
        CreateFolder(GetDirFromFullPath(DestinationPath))
        ' File.Copy throws if the destination already exists and overwrite is False.
        System.IO.File.Copy(SourcePath, DestinationPath, overwrite)
        Return True
    End Function

    Public Shared Function RenameFile(ByVal SourcePath As String, ByVal DestinationPath As String, Optional ByVal overwrite As Boolean = False) As Boolean
        'Make Sub folders if they don't already exist
        CreateFolder(GetDirFromFullPath(DestinationPath))
        ' The existing destination is deleted only when overwrite is requested and the two paths
        ' do not resolve to the same file, compared case-insensitively on their full paths.
        ' Otherwise a rename that only changes letter case would delete the source itself before
        ' the move.
        If overwrite AndAlso FileExists(DestinationPath) AndAlso Not String.Equals(System.IO.Path.GetFullPath(SourcePath), System.IO.Path.GetFullPath(DestinationPath), StringComparison.OrdinalIgnoreCase) Then
            System.IO.File.Delete(DestinationPath)
        End If
        System.IO.File.Move(SourcePath, DestinationPath)
        Return True
    End Function

    ''' <summary>
    ''' Builds "label|pattern" pairs joined by "|", the layout file dialog Filter properties expect.
    ''' The key comparison is case-sensitive, and any value other than "Document", "Photo" or "PDF"
    ''' gets the combined documents-and-pictures list.
    ''' </summary>
    Public Shared Function GetFileTypeFilterString(ByVal DocumentOrPhotoOrBoth As String) As String
        Dim outstring As String
        If DocumentOrPhotoOrBoth = "Document" Then
            outstring = "All Files (*.*)|*.*" & _
                              "|All Documents (*.doc;*.xls;*.pdf)|*.doc;*.xls;*.pdf" & _
                              "|Microsoft Word Document (*.doc)|*.doc" & _
                              "|Microsoft Excel Worksheet (*.xls)|*.xls" & _
                              "|Adobe Acrobat Document (*.pdf)|*.pdf"
        ElseIf DocumentOrPhotoOrBoth = "Photo" Then
            outstring = "All Picture Files (*.jpg;*.bmp;*.gif;*.tiff;*.dib;*.jpeg;*.jpe;*.jfif;*.tif;*.png) |*.jpg;*.bmp;*.gif;*.tiff;*.dib;*.jpeg;*.jpe;*.jfif;*.tif;*.png"
        ElseIf DocumentOrPhotoOrBoth = "PDF" Then
            outstring = "PDF Files (Adobe Acrobat Document (*.pdf)|*.pdf"
        Else
            outstring = "All Documents (*.doc;*.xls;*.pdf)|*.doc;*.xls;*.pdf" & _
                              "|All Picture Files (*.jpg;*.bmp;*.gif;*.tiff;*.dib;*.jpeg;*.jpe;*.jfif;*.tif;*.png)|*.jpg;*.bmp;*.gif;*.tiff;*.dib;*.jpeg;*.jpe;*.jfif;*.tif;*.png" & _
                              "|Microsoft Word Document (*.doc)|*.doc" & _
                              "|Microsoft Excel Worksheet (*.xls)|*.xls" & _
                              "|Adobe Acrobat Document (*.pdf)|*.pdf"
        End If
        Return outstring
    End Function

    Public Shared Function GetDirFromFullPath(ByVal path As String) As String
        'Get directory from path.
        Dim s As String, dl As Integer
        ' Returns everything before the last backslash (or the system's separator), e.g. "C:\a\b.txt"
        ' gives "C:\a". A path with neither returns Nothing.
        dl = Math.Max(InStrRev(path, "\"), InStrRev(path, System.IO.Path.DirectorySeparatorChar))
        If dl > 0 Then
            s = Mid(path, 1, dl - 1)
        End If
        Return s
    End Function
    Public Shared Function GetFileExtension(ByVal path As String) As String
        'Get file ext from path.
        Dim s As String, dl As Integer
        ' Takes the text after the last dot, or Nothing if there is none. Example: "C:\a\b.txt"
        ' gives dl = 7 and Mid(path, 8, 4), which stops at the end of the string and returns
        ' "txt".
        dl = InStrRev(path, ".")
        If dl > 0 Then
            s = Mid(path, dl + 1, Len(path) - dl + 1)
        End If
        Return s
    End Function
    Public Shared Function MoveFile(ByVal SourcePath As String, ByVal DestinationPath As String) As Boolean
        'Make Sub folders if they don't already exist
        CreateFolder(GetDirFromFullPath(DestinationPath))
        ' There is no overwrite option here, so File.Move throws if the destination already
        ' exists.
        System.IO.File.Move(SourcePath, DestinationPath)
        Return True
    End Function

    Public Shared Function IsDocOpen(ByVal path As String) As Boolean
        Dim j As FileStream

        Try
            If FileExists(path) Then
                ' Opening with read/write access fails while another process holds the file
                ' locked. Any exception, including access denied, is reported as open (True), and
                ' a missing file counts as not open (False).
                j = New FileStream(path, FileMode.Open, _
                    FileAccess.ReadWrite)
                j.Close()
            End If
            Return False
        Catch Exception As Exception
            Return True
        End Try

    End Function
    Public Shared Function GetUNCPath(ByVal path As String) As String
        'Get UNC path for path.
        Dim p As String
        Dim fs As String
        Dim objWMIService
        Dim objItem
        Dim colItems
        Dim strComputer As String
        Dim root As String

        ' Splits off the file name, then doubles backslashes and escapes single quotes in the
        ' directory so it can sit inside the WQL string literal below.
        p = Document.GetDocumentNameWExtFromPath(path)
        path = Document.GetDirFromFullPath(path)
        path = Replace(path, "\", "\\")
        path = Replace(path, "'", "\'")
        strComputer = "."
        ' Binds late to the local machine's ("." ) root\cimv2 WMI namespace through a moniker
        ' string, with impersonation so the query runs as the caller.
        root = ("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
        objWMIService = GetObject(root)
        colItems = objWMIService.ExecQuery("Select * from Win32_Share WHERE path = '" & path & "'")
        ' Only a share whose path equals the file's own folder matches, so a file in a subfolder
        ' of a shared folder yields "". Example: "C:\Data\x.doc" with share "Docs" on C:\Data
        ' gives "\\<machine>\Docs\x.doc", built from the first match.
        If colItems.Count > 0 Then
            For Each objItem In colItems
                fs = "\\" & Environment.MachineName & "\" & objItem.name & "\" & p
                Exit For
            Next
        Else
            fs = ""
        End If
        Return fs
    End Function
    Public Shared Function GetDocumentNameWExtFromPath(ByVal path As String) As String
        'Get document name with extension based upon the path.
        Dim nm As String
        Dim dl As Integer

        ' An empty path returns Nothing. A path with no backslash (nor the system's separator) is returned whole.
        If path <> "" Then
            dl = Math.Max(InStrRev(path, "\"), InStrRev(path, System.IO.Path.DirectorySeparatorChar))
            If dl > 0 Then
                ' Returns the text after the last separator. For "C:\a\b.txt", dl = 5, so this
                ' gives "b.txt".
                nm = Mid(path, dl + 1, Len(path) - dl + 1)
            Else
                nm = path
            End If
        End If
        Return nm
    End Function
    Public Shared Function GetDocumentNameWOExtFromPath(ByVal path As String) As String
        'Get document name without extension based upon the path.
        Dim dl As Integer
        Dim dl2 As Integer

        dl = Math.Max(InStrRev(path, "\"), InStrRev(path, System.IO.Path.DirectorySeparatorChar))
        dl2 = InStrRev(path, ".")
        ' With no dot in the file name, the name runs to the end of the string. Example: "C:\a\b.txt" gives dl = 5
        ' and dl2 = 7, so Mid(path, 6, 1) = "b".
        If dl2 = 0 Or dl2 < dl Then dl2 = Len(path) + 1
        Return Mid(path, dl + 1, dl2 - (dl + 1))
    End Function
End Class
End Namespace
