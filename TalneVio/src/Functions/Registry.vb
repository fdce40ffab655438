' Thin pass-through functions that create a new RalneTo.SRCRegEdit on each call and forward
' folder, key, value and the encryption flag to it. When FenriLio.PublicVariables.DebugMode is
' set, each call shows a modal box before and after the registry access. Execution stops until the
' user dismisses each box.
Namespace [Global].Functions
''' <summary>
''' Wraps RalneTo.SRCRegEdit. It always uses the same two fixed names, so every read and write
''' shares one registry location.
''' </summary>
Public Class Registry

    ''' <summary>
    ''' Returns whatever Boolean the underlying write reports. Exceptions from it are not caught
    ''' here.
    ''' </summary>
    Public Shared Function RegistryWriteKey(ByVal folder As String, ByVal key As String, ByVal value As String, Optional ByVal encrypted As Boolean = False) As Boolean

        Dim reg As New RalneTo.SRCRegEdit("Example Software Co", "TalneVio")
        If FenriLio.PublicVariables.DebugMode Then MsgBox("GlobalFunctionsRegistry:RegistryWriteKey - before RegistryWriteKey", MsgBoxStyle.OkOnly)
        Dim tempstr As Boolean = reg.RegistryWriteKey(folder, key, value, encrypted)
        If FenriLio.PublicVariables.DebugMode Then MsgBox("GlobalFunctionsRegistry:RegistryWriteKey - After RegistryWriteKey", MsgBoxStyle.OkOnly)
        Return tempstr

    End Function

    Public Shared Function RegistryReadKey(ByVal folder As String, ByVal key As String, Optional ByVal encrypted As Boolean = False) As String

        Dim tempstr As String
        Try
            Dim reg As New RalneTo.SRCRegEdit("Example Software Co", "TalneVio")
            If FenriLio.PublicVariables.DebugMode Then MsgBox("GlobalFunctionsRegistry:RegistryReadKey - before RegistryReadKey", MsgBoxStyle.OkOnly)
            tempstr = reg.RegistryReadKey(folder, key, encrypted)
            If FenriLio.PublicVariables.DebugMode Then MsgBox("GlobalFunctionsRegistry:RegistryReadKey - After RegistryReadKey", MsgBoxStyle.OkOnly)

        Catch sec As System.Security.SecurityException
            Throw New System.Security.SecurityException
        End Try
        Return tempstr

    End Function

End Class
End Namespace
